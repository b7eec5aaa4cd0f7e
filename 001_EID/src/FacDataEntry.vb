' Declares the fields of a Windows Forms data-entry form: the controls laid out on it (tab pages,
' group boxes, text and combo boxes, data grids, menu and tool strips, link labels and a status
' strip) and the state its logic keeps between events. Each control is a Friend WithEvents field,
' so any method in the class with a Handles clause naming it is attached to whichever object the
' field holds. Shared string fields hold one set of identifiers for the whole application, and
' shared OleDb connection and adapter fields come in named groups. Instance fields keep per-window
' state. No field has an initializer, so each reference starts as Nothing and each Integer or
' Boolean as 0 or False.
Imports ClosedXML.Excel
Imports RichTextBoxPrintCtrl
Imports System.ComponentModel
Imports NPlot
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Tab pages are declared first, but tab order on screen follows the order they are added to
    ''' their tab control, not the order of these fields.
    ''' </summary>
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one, so replacing a control at run
    ''' time keeps its event wiring.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNAICSName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can supply tips for many controls, so one field is enough however
    ''' many controls show tips.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtFNAICS As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' An ImageList holds images by index or key, and controls that use it look images up in it
    ''' rather than keeping their own copies.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSICName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txtFSIC As System.Windows.Forms.TextBox
    Friend WithEvents lblFACSUBCO As System.Windows.Forms.Label
    Friend WithEvents txtFNAME As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ComboBox field holds only the control, and the list items it shows are filled separately.
    ''' </summary>
    Friend WithEvents cbxFACSUBCO As System.Windows.Forms.ComboBox
    Friend WithEvents txtFRS_ID As System.Windows.Forms.TextBox
    Friend WithEvents txtGEOID As System.Windows.Forms.TextBox
    Friend WithEvents lblFNAME As System.Windows.Forms.Label
    Friend WithEvents lblGEOID As System.Windows.Forms.Label
    Friend WithEvents lblFRS_ID As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCountyName As System.Windows.Forms.TextBox
    Friend WithEvents txtAirBasinName As System.Windows.Forms.TextBox
    Friend WithEvents txtDistrictName As System.Windows.Forms.TextBox
    Friend WithEvents lblCO As System.Windows.Forms.Label
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents lblAB As System.Windows.Forms.Label
    Friend WithEvents txtFACID As System.Windows.Forms.TextBox
    Friend WithEvents lblDIS As System.Windows.Forms.Label
    Friend WithEvents txtAB As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS As System.Windows.Forms.TextBox
    Friend WithEvents lblFACID As System.Windows.Forms.Label
    ''' <summary>
    ''' Text boxes and combo boxes in this group are paired with unit labels declared just below, so
    ''' renaming one control means checking its neighbouring label declarations too.
    ''' </summary>
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtMethodCdata As System.Windows.Forms.TextBox
    Friend WithEvents txtSpheroid As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblYUnits As System.Windows.Forms.Label
    Friend WithEvents lblXUnits As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents txtY_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents txtXEast As System.Windows.Forms.TextBox
    Friend WithEvents lblDATUM As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFSTREET As System.Windows.Forms.TextBox
    Friend WithEvents lblFSTREET As System.Windows.Forms.Label
    Friend WithEvents lblFCITY As System.Windows.Forms.Label
    ''' <summary>
    ''' Menu items and separators are separate fields, so removing an item from a menu does not
    ''' remove its field and any Handles clause that names it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' GroupBox18, DataGridView4 and MenuStrip6 with its items repeat a pattern seen again below
    ''' with GroupBox20, DataGridView6 and MenuStrip7: a group, a grid and a menu of item fields.
    ''' </summary>
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip6 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip7 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip3 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' TabPage23 is declared apart from the tab pages at the top, with GroupBox15, DataGridView1
    ''' and MenuStrip2 following it in the same group, grid and menu pattern.
    ''' </summary>
    Friend WithEvents TabPage23 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStrip2 carries two label and combo box pairs plus two buttons, each a separate field so
    ''' each can have its own handler.
    ''' </summary>
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip5 As System.Windows.Forms.MenuStrip
    Friend WithEvents BuildingDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelUD As System.Windows.Forms.Label
    Friend WithEvents chkUDdb As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Twelve text boxes, TextBox24 down to TextBox13, are declared in descending order, and their
    ''' numbering gives no clue to their layout on the form.
    ''' </summary>
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents btnScoreByPol As System.Windows.Forms.Button
    ''' <summary>
    ''' This menu item sits among the buttons rather than with the other menu items, but declaration
    ''' order has no effect on where it appears.
    ''' </summary>
    Friend WithEvents ChangeDeviceAndorProcessIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Seven numbered buttons, Button17 to Button23, each need their own Handles clause, or a
    ''' shared handler naming several of them, to respond to clicks.
    ''' </summary>
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' LinkLabel1 to LinkLabel6 and the six help menu items after them come in equal counts, and
    ''' LinkLabel7 to LinkLabel9 follow.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A StatusStrip shows text only through items such as the status label declared next to it, so
    ''' status messages are written to ToolStripStatusLabel4 rather than to the strip.
    ''' </summary>
    Friend WithEvents StatusStrip4 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Four import menu items follow in pairs, each preceded by a plain numbered ToolStripMenuItem
    ''' field.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StackImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeviceImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmissionImportExcel As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' ErrorCode is False for each new form until code sets it.
    ''' </summary>
    Private ErrorCode As Boolean
    Private ProximityMethod As String
    Private nostack As Boolean
    ''' <summary>
    ''' The sorter field is Nothing until an instance is assigned, so any use before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter
    ''' <summary>
    ''' A single As clause covers every name on this line, so all eight are Strings. Being Shared,
    ''' there is one copy per application that outlives any form instance, and other classes can
    ''' read it as FacDataEntry.FACID and so on.
    ''' </summary>
    Public Shared FACID, FNAME, CO, AB, DIS, YEAR, GEOID, SIC As String
    ''' <summary>
    ''' FormType and LastForm are instance fields, so unlike the shared strings above each open form
    ''' keeps its own values, starting at 0.
    ''' </summary>
    Public FormType As Integer
    Public LastForm As Integer
    ''' <summary>
    ''' These three Integers start at 0 on each new instance, so 0 cannot be told apart from a value
    ''' that was never set.
    ''' </summary>
    Private nodeLevel As Integer
    Private nodeIndex As Integer
    Private treeLevelNode As Integer

    ''' <summary>
    ''' Connections and adapters are Shared, so every instance of the form sees the same objects:
    ''' opening, closing or disposing one through any instance affects all of them.
    ''' </summary>
    Public Shared fdeConnection As OleDb.OleDbConnection
    Public Shared DaFAC As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Each connection here is a separate OleDbConnection object, so their open and closed states
    ''' are independent even if they use the same connection string.
    ''' </summary>
    Public Shared fdeConnectionRELEASE As OleDb.OleDbConnection
    Public Shared DaRELEASE1 As OleDb.OleDbDataAdapter

    Public Shared fdeConnectionDEVICE As OleDb.OleDbConnection
    Public Shared DaDEVICE As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' An OleDbDataAdapter runs its Select, Insert, Update and Delete commands on the connections
    ''' those commands hold, not on the connection field declared beside it.
    ''' </summary>
    Public Shared fdeConnectionPROCESS As OleDb.OleDbConnection
    Public Shared DaPROCESS As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Three connections share one adapter in this group, so an adapter command can use at most one
    ''' of them at a time.
    ''' </summary>
    Public Shared fdeConnectionEms As OleDb.OleDbConnection
    Public Shared fdeConnectionEms2 As OleDb.OleDbConnection
    Public Shared fdeConnectionEms3 As OleDb.OleDbConnection
    Public Shared DaEms As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' EMSType is per-instance, unlike the shared connections above it, so two open forms may hold
    ''' different values while using the same connections.
    ''' </summary>
    Private EMSType As String

    ''' <summary>
    ''' Two connections share one adapter in this group, following the same pattern as the three
    ''' above.
    ''' </summary>
    Public Shared fdeConnectionSUP As OleDb.OleDbConnection
    Public Shared fdeConnectionSUP2 As OleDb.OleDbConnection
    Public Shared DaSUP As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' The adapter paired with this connection is named DaBLDG, so its name does not match the
    ''' connection name.
    ''' </summary>
    Public Shared fdeConnectionBound As OleDb.OleDbConnection
    Public Shared DaBLDG As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' DaPROP has no connection field declared beside it, so the connection its commands use must
    ''' come from another field.
    ''' </summary>
    Public Shared DaPROP As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' LocalReceptorsOnly is an Integer rather than a Boolean, so code reading it may test for
    ''' values other than 0 and 1.
    ''' </summary>
    Private LocalReceptorsOnly As Integer

#Region "Pollutant Profile variables"

#End Region

#Region " Data bindings"

#Region " Lists "
#End Region

#End Region

End Class
