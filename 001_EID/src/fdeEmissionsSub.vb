' Declares the state of a Windows form that works with emission records through OLE DB. Shared
' members hold the connections, one binding source, a data adapter and string keys, so every open
' instance of the form reads and writes the same values. Per-instance fields hold a data table,
' single-precision numbers, integer counters and a flag. The constructor builds the designer
' controls, and Dispose releases the designer components before the base form.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    '--  Database Connection string
    Public Shared fdeConnectionEMISSION As OleDbConnection
    Public Shared fdeConnectionEMISSION2 As OleDbConnection
    Public Shared fdeConnectionEMISSION3 As OleDbConnection


    ''' <summary>
    ''' This is created once when the type initializes, so all instances bind through this one
    ''' BindingSource; the adapter below is only declared and stays Nothing until assigned.
    ''' </summary>
    Public Shared SourceEMISSION As BindingSource = New BindingSource
    ''' <summary>
    ''' Each form instance gets its own empty DataTable, unlike the shared binding source and
    ''' adapter.
    ''' </summary>
    Dim DtEMISSION As DataTable = New DataTable
    Public Shared DaEMISSION As OleDbDataAdapter
    Dim EMSType As String
    ''' <summary>
    ''' These Shared strings start as Nothing, and a second open form overwrites the values the
    ''' first one sees.
    ''' </summary>
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String

    Public Shared YEAR As String
    Public Shared DEV As String
    Public Shared PROID As String
    Public Shared POL As String


    ''' <summary>
    ''' These default to 0 for each new form.
    ''' </summary>
    Dim PM As Single
    Dim PM25 As Single
    Dim PM10 As Single
    Dim TOG As Single
    Dim VOC As Single
    Dim ROG As Single

    ''' <summary>
    ''' The counters default to 0 and NewEMS to False.
    ''' </summary>
    Dim NewPROID As Integer
    Dim NewDEV As Integer
    Dim NewPOL As Integer
    Dim NewEMS As Boolean

    ''' <summary>
    ''' InitializeComponent creates the controls, so code that touches them must run after this
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and the check covers a form with no
        ' designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call releases the form's own controls and window handle.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses wire event handlers to these controls, and assigning a new
    ''' control to one of these fields moves its handlers to that control.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFRAC_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRAC_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRAC_3 As System.Windows.Forms.Label
    Friend WithEvents lblFRAC_2 As System.Windows.Forms.Label
    Friend WithEvents txtFRAC_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRAC_1 As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

End Class
