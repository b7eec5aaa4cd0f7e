' Declares the controls, shared data fields and cleanup of a Windows Form named Priority. Controls
' are held in Friend WithEvents fields, so event handlers declared with Handles clauses on this
' class attach to them whenever a field is assigned. Public fields let other code read or set a
' data table with its OleDb adapter, a year value, a report flag and a binding source. The
' constructor runs InitializeComponent, and Dispose releases the components container before the
' base form cleans itself up.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports NPlot.Windows


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Priority
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control field is WithEvents, assigning a different control to it detaches the
    ''' Handles-based handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDPA As System.Windows.Forms.CheckBox
    Friend WithEvents chkEPP As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreateReport As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkMPathway As System.Windows.Forms.CheckBox
    Friend WithEvents chkSchema As System.Windows.Forms.CheckBox
    Friend WithEvents chkUDdb As System.Windows.Forms.CheckBox
    Friend WithEvents rbtByPro As System.Windows.Forms.RadioButton
    Friend WithEvents rbtByDev As System.Windows.Forms.RadioButton
    Friend WithEvents rbtByFac As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkFactors As System.Windows.Forms.CheckBox
    Friend WithEvents chkReceptorInfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkEMS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents gbxInclude As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtText As System.Windows.Forms.RadioButton
    Friend WithEvents rbtCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rbtByPoll As System.Windows.Forms.RadioButton
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnPAFedit As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtSortByType As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSortByFacID As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbtSortByScore As System.Windows.Forms.RadioButton
    Friend WithEvents btnScoreByPol As System.Windows.Forms.Button
    Friend WithEvents chkByPol As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dtschema starts as an empty table, but Daschema stays Nothing until some code assigns an
    ''' adapter, so any fill or update through it must come after that assignment.
    ''' </summary>
    Public Dtschema As New DataTable, Daschema As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' YEAR holds zero until some code assigns it.
    ''' </summary>
    Public YEAR As Integer
    ''' <summary>
    ''' noreport starts as False and changes only where code assigns it.
    ''' </summary>
    Public noreport As Boolean = False
    Public sourceSchema As New BindingSource

    ''' <summary>
    ''' InitializeComponent runs first so the control fields hold controls before any handler or
    ''' caller touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the components container
        ' throws.
        Try
            ' AndAlso skips the container when Dispose is reached with disposing set to False, or
            ' when no components container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
