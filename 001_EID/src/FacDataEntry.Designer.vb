Partial Class FacDataEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Shared NewRecordStart As Boolean = False
    Public Shared SourceFAC As New BindingSource
    Public Shared SourceRELEASE1 As New BindingSource
    Public Shared SourceDEVICE As New BindingSource
    Public Shared SourcePROCESS As New BindingSource
    Public Shared SourceEms As New BindingSource
    Public Shared SourceSUP As New BindingSource
    Public Shared SourceBLDG As New BindingSource
    Public Shared SourcePROP As New BindingSource
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NewRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExcelFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelFileWithFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeFacilityKeyFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.FixedTabControl1 = New EID.FixedTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblFACID = New System.Windows.Forms.Label()
        Me.txtFACID = New System.Windows.Forms.TextBox()
        Me.lblFNAME = New System.Windows.Forms.Label()
        Me.txtFNAME = New System.Windows.Forms.TextBox()
        Me.lblCO = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.txtCountyName = New System.Windows.Forms.TextBox()
        Me.lblAB = New System.Windows.Forms.Label()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.txtAirBasinName = New System.Windows.Forms.TextBox()
        Me.lblDIS = New System.Windows.Forms.Label()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.txtDistrictName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.lblFRS_ID = New System.Windows.Forms.Label()
        Me.txtFRS_ID = New System.Windows.Forms.TextBox()
        Me.lblGEOID = New System.Windows.Forms.Label()
        Me.txtGEOID = New System.Windows.Forms.TextBox()
        Me.lblFACSUBCO = New System.Windows.Forms.Label()
        Me.cbxFACSUBCO = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFSIC = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSICName = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFNAICS = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNAICSName = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblFSTREET = New System.Windows.Forms.Label()
        Me.txtFSTREET = New System.Windows.Forms.TextBox()
        Me.lblFCITY = New System.Windows.Forms.Label()
        Me.txtFCITY = New System.Windows.Forms.TextBox()
        Me.lblFZIP = New System.Windows.Forms.Label()
        Me.txtFZIP = New System.Windows.Forms.TextBox()
        Me.txtZIPEXT = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.lblDATUM = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.lblX = New System.Windows.Forms.Label()
        Me.txtXEast = New System.Windows.Forms.TextBox()
        Me.lblXUnits = New System.Windows.Forms.Label()
        Me.lblY = New System.Windows.Forms.Label()
        Me.txtY_USERCOORD = New System.Windows.Forms.TextBox()
        Me.lblYUnits = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSpheroid = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMethodCdata = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.lblConvNAD27UTM = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.lblConvNAD83UTM = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.lblConvNAD83LL = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.lblConvNAD27LL = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.lblConvWGS84LL = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.lblConvWGS84UTM = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblPCONTACT = New System.Windows.Forms.Label()
        Me.txtPCONTACT = New System.Windows.Forms.TextBox()
        Me.lblAREAC = New System.Windows.Forms.Label()
        Me.txtAREAC = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblPHONE = New System.Windows.Forms.Label()
        Me.txtPHONE = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNumEmployees = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lblMNAME = New System.Windows.Forms.Label()
        Me.txtMNAME = New System.Windows.Forms.TextBox()
        Me.lblMCONTACT = New System.Windows.Forms.Label()
        Me.txtMCONTACT = New System.Windows.Forms.TextBox()
        Me.lblMSTREET = New System.Windows.Forms.Label()
        Me.txtMSTREET = New System.Windows.Forms.TextBox()
        Me.lblMCITY = New System.Windows.Forms.Label()
        Me.txtMCITY = New System.Windows.Forms.TextBox()
        Me.lblMSTATE = New System.Windows.Forms.Label()
        Me.txtMSTATE = New System.Windows.Forms.TextBox()
        Me.lblMZIP = New System.Windows.Forms.Label()
        Me.txtMZIP = New System.Windows.Forms.TextBox()
        Me.lblMZIPEXT = New System.Windows.Forms.Label()
        Me.txtMZIPEXT = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.AddRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayBuildingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowFacilityOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayPropertyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowLabelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportChartToAKMLFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.MenuStrip5 = New System.Windows.Forms.MenuStrip()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridView7 = New System.Windows.Forms.DataGridView()
        Me.PlotSurface2D1 = New NPlot.Windows.PlotSurface2D()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.YLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StackImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeviceImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip3 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip4 = New System.Windows.Forms.MenuStrip()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeDeviceAndorProcessIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditGridCellsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissionImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip6 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip4 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip7 = New System.Windows.Forms.MenuStrip()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.lblCODESIG = New System.Windows.Forms.Label()
        Me.cbxCODESIG = New System.Windows.Forms.ComboBox()
        Me.lblNO2DESIG = New System.Windows.Forms.Label()
        Me.cbxNO2DESIG = New System.Windows.Forms.ComboBox()
        Me.lblOZDESIG = New System.Windows.Forms.Label()
        Me.cbxOZDESIG = New System.Windows.Forms.ComboBox()
        Me.lblPMDESIG = New System.Windows.Forms.Label()
        Me.cbxPMDESIG = New System.Windows.Forms.ComboBox()
        Me.lblSO2DESIG = New System.Windows.Forms.Label()
        Me.cbxSO2DESIG = New System.Windows.Forms.ComboBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.lblPROXIMITY = New System.Windows.Forms.Label()
        Me.txtPROXIMITY = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtProximityMethod = New System.Windows.Forms.TextBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.chkEPP = New System.Windows.Forms.CheckBox()
        Me.chkDPA = New System.Windows.Forms.CheckBox()
        Me.chkMPathway = New System.Windows.Forms.CheckBox()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.chkSchema = New System.Windows.Forms.CheckBox()
        Me.btnPAFedit = New System.Windows.Forms.Button()
        Me.chkUDdb = New System.Windows.Forms.CheckBox()
        Me.LabelUD = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCANCEREPP = New System.Windows.Forms.Label()
        Me.txtCANCEREPP = New System.Windows.Forms.TextBox()
        Me.lblCANCERDAP = New System.Windows.Forms.Label()
        Me.txtCANCERDAP = New System.Windows.Forms.TextBox()
        Me.lblNONCANCEREPP = New System.Windows.Forms.Label()
        Me.txtNONCANCEREPP = New System.Windows.Forms.TextBox()
        Me.lblNONCANCERDAP = New System.Windows.Forms.Label()
        Me.txtNONCANCERDAP = New System.Windows.Forms.TextBox()
        Me.lblACUTEEPP = New System.Windows.Forms.Label()
        Me.txtACUTEEPP = New System.Windows.Forms.TextBox()
        Me.lblACUTEDAP = New System.Windows.Forms.Label()
        Me.txtACUTEDAP = New System.Windows.Forms.TextBox()
        Me.lblCHRONICEPP = New System.Windows.Forms.Label()
        Me.txtCHRONICEPP = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtCHRONICDAP = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTS = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.btnScoreByPol = New System.Windows.Forms.Button()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.lblFAC_PHASE = New System.Windows.Forms.Label()
        Me.cbxFAC_PHASE = New System.Windows.Forms.ComboBox()
        Me.lblFEE_CAT = New System.Windows.Forms.Label()
        Me.cbxFEE_CAT = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cbxFAC_FORECAST = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbxPRIORITY = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbxINDUSTRYWIDE = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cbxSMALL_COMM = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cbxFAC_LOC_ONLY = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbxMAINTAINED = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbxCHAPIS = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbxSMALL_BUS = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtEXEMPT = New System.Windows.Forms.TextBox()
        Me.lblCERR_CODE = New System.Windows.Forms.Label()
        Me.cbxCERR_CODE = New System.Windows.Forms.ComboBox()
        Me.lblFAC_UPDATE = New System.Windows.Forms.Label()
        Me.cbxFAC_UPDATE = New System.Windows.Forms.ComboBox()
        Me.lblVINTAGE_EMS = New System.Windows.Forms.Label()
        Me.txtVINTAGE_EMS = New System.Windows.Forms.TextBox()
        Me.lblVINTAGE_RISK = New System.Windows.Forms.Label()
        Me.txtVINTAGE_RISK = New System.Windows.Forms.TextBox()
        Me.lblVINTAGE_PS = New System.Windows.Forms.Label()
        Me.txtVINTAGE_PS = New System.Windows.Forms.TextBox()
        Me.lblNUM_SCC = New System.Windows.Forms.Label()
        Me.txtNUM_SCC = New System.Windows.Forms.TextBox()
        Me.lblSIC_FEEREG = New System.Windows.Forms.Label()
        Me.txtSIC_FEEREG = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtHRA_CAN = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCHRONIC_HI = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtACUTE_HI = New System.Windows.Forms.TextBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.lblFACD1 = New System.Windows.Forms.Label()
        Me.txtFACD1 = New System.Windows.Forms.TextBox()
        Me.lblFACD2 = New System.Windows.Forms.Label()
        Me.txtFACD2 = New System.Windows.Forms.TextBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.txtMEMO_FAC = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtFACU_D = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtByUser = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.PreviousRecordToolStripMenuItem, Me.NextRecordToolStripMenuItem, Me.GoToToolStripMenuItem, Me.ToolStripMenuItem16})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewRecordToolStripMenuItem, Me.SaveRecordToolStripMenuItem, Me.DeleteRecordToolStripMenuItem, Me.ToolStripSeparator1, Me.ImportDataToolStripMenuItem, Me.ToolStripSeparator2, Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        Me.NewRecordToolStripMenuItem.Name = "NewRecordToolStripMenuItem"
        Me.NewRecordToolStripMenuItem.Text = "&New Facility Record..."
        Me.SaveRecordToolStripMenuItem.Name = "SaveRecordToolStripMenuItem"
        Me.SaveRecordToolStripMenuItem.Text = "&Save Record"
        Me.DeleteRecordToolStripMenuItem.Name = "DeleteRecordToolStripMenuItem"
        Me.DeleteRecordToolStripMenuItem.Text = "&Delete Record"
        Me.ImportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelFileToolStripMenuItem, Me.ExcelFileWithFormToolStripMenuItem})
        Me.ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        Me.ImportDataToolStripMenuItem.Text = "&Import Facility Data"
        Me.ExcelFileToolStripMenuItem.Name = "ExcelFileToolStripMenuItem"
        Me.ExcelFileToolStripMenuItem.Text = "From an &Excel File (.xls)..."
        Me.ExcelFileWithFormToolStripMenuItem.Name = "ExcelFileWithFormToolStripMenuItem"
        Me.ExcelFileWithFormToolStripMenuItem.Text = "From an Excel File with a &Form (.xls)..."
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Text = "&Close"
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeFacilityKeyFieldsToolStripMenuItem, Me.ToolStripSeparator3, Me.SettingsToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Text = "&Edit"
        Me.ChangeFacilityKeyFieldsToolStripMenuItem.Name = "ChangeFacilityKeyFieldsToolStripMenuItem"
        Me.ChangeFacilityKeyFieldsToolStripMenuItem.Text = "&Change Facility Key Fields..."
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Text = "&Settings..."
        Me.PreviousRecordToolStripMenuItem.Name = "PreviousRecordToolStripMenuItem"
        Me.PreviousRecordToolStripMenuItem.Text = "&Previous"
        Me.NextRecordToolStripMenuItem.Name = "NextRecordToolStripMenuItem"
        Me.NextRecordToolStripMenuItem.Text = "&Next"
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Text = "&Go To..."
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Text = "&Help"
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Editing Facility"
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Text = "Record"
        Me.SplitContainer1.Panel1.Controls.Add(Me.FixedTabControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 629)
        Me.SplitContainer1.SplitterDistance = 240
        Me.SplitContainer1.TabIndex = 3
        Me.FixedTabControl1.Controls.Add(Me.TabPage1)
        Me.FixedTabControl1.Controls.Add(Me.TabPage2)
        Me.FixedTabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.FixedTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FixedTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.FixedTabControl1.Name = "FixedTabControl1"
        Me.FixedTabControl1.SelectedIndex = 0
        Me.FixedTabControl1.Size = New System.Drawing.Size(240, 629)
        Me.FixedTabControl1.TabIndex = 0
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(232, 603)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Facility Record"
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(232, 603)
        Me.TreeView1.TabIndex = 0
        Me.TabPage2.Controls.Add(Me.ListView1)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(232, 603)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Warnings"
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Location = New System.Drawing.Point(0, 24)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(232, 579)
        Me.ListView1.TabIndex = 1
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox1.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(232, 24)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Show record warnings"
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage23)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Controls.Add(Me.TabPage16)
        Me.TabControl1.Controls.Add(Me.TabPage17)
        Me.TabControl1.Controls.Add(Me.TabPage18)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(756, 629)
        Me.TabControl1.TabIndex = 0
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.Button17)
        Me.TabPage3.Controls.Add(Me.LinkLabel1)
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(748, 603)
        Me.TabPage3.Text = "Facility ID"
        Me.GroupBox2.Controls.Add(Me.lblFACID)
        Me.GroupBox2.Controls.Add(Me.txtFACID)
        Me.GroupBox2.Controls.Add(Me.lblFNAME)
        Me.GroupBox2.Controls.Add(Me.txtFNAME)
        Me.GroupBox2.Controls.Add(Me.lblCO)
        Me.GroupBox2.Controls.Add(Me.txtCO)
        Me.GroupBox2.Controls.Add(Me.txtCountyName)
        Me.GroupBox2.Controls.Add(Me.lblAB)
        Me.GroupBox2.Controls.Add(Me.txtAB)
        Me.GroupBox2.Controls.Add(Me.txtAirBasinName)
        Me.GroupBox2.Controls.Add(Me.lblDIS)
        Me.GroupBox2.Controls.Add(Me.txtDIS)
        Me.GroupBox2.Controls.Add(Me.txtDistrictName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtYear)
        Me.GroupBox2.Controls.Add(Me.lblFRS_ID)
        Me.GroupBox2.Controls.Add(Me.txtFRS_ID)
        Me.GroupBox2.Controls.Add(Me.lblGEOID)
        Me.GroupBox2.Controls.Add(Me.txtGEOID)
        Me.GroupBox2.Controls.Add(Me.lblFACSUBCO)
        Me.GroupBox2.Controls.Add(Me.cbxFACSUBCO)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(600, 292)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.Text = "Facility"
        Me.lblFACID.AutoSize = True
        Me.lblFACID.Location = New System.Drawing.Point(10, 25)
        Me.lblFACID.Name = "lblFACID"
        Me.lblFACID.Text = "Facility ID"
        Me.txtFACID.Location = New System.Drawing.Point(150, 22)
        Me.txtFACID.Name = "txtFACID"
        Me.txtFACID.ReadOnly = True
        Me.txtFACID.Size = New System.Drawing.Size(90, 20)
        Me.txtFACID.TabIndex = 1
        Me.lblFNAME.AutoSize = True
        Me.lblFNAME.Location = New System.Drawing.Point(10, 52)
        Me.lblFNAME.Name = "lblFNAME"
        Me.lblFNAME.Text = "Facility Name"
        Me.txtFNAME.Location = New System.Drawing.Point(150, 49)
        Me.txtFNAME.MaxLength = 40
        Me.txtFNAME.Name = "txtFNAME"
        Me.txtFNAME.Size = New System.Drawing.Size(330, 20)
        Me.txtFNAME.TabIndex = 3
        Me.lblCO.AutoSize = True
        Me.lblCO.Location = New System.Drawing.Point(10, 79)
        Me.lblCO.Name = "lblCO"
        Me.lblCO.Text = "County"
        Me.txtCO.Location = New System.Drawing.Point(150, 76)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(40, 20)
        Me.txtCO.TabIndex = 5
        Me.txtCountyName.Location = New System.Drawing.Point(196, 76)
        Me.txtCountyName.Name = "txtCountyName"
        Me.txtCountyName.ReadOnly = True
        Me.txtCountyName.Size = New System.Drawing.Size(280, 20)
        Me.txtCountyName.TabIndex = 6
        Me.lblAB.AutoSize = True
        Me.lblAB.Location = New System.Drawing.Point(10, 106)
        Me.lblAB.Name = "lblAB"
        Me.lblAB.Text = "Air Basin"
        Me.txtAB.Location = New System.Drawing.Point(150, 103)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.ReadOnly = True
        Me.txtAB.Size = New System.Drawing.Size(40, 20)
        Me.txtAB.TabIndex = 8
        Me.txtAirBasinName.Location = New System.Drawing.Point(196, 103)
        Me.txtAirBasinName.Name = "txtAirBasinName"
        Me.txtAirBasinName.ReadOnly = True
        Me.txtAirBasinName.Size = New System.Drawing.Size(280, 20)
        Me.txtAirBasinName.TabIndex = 9
        Me.lblDIS.AutoSize = True
        Me.lblDIS.Location = New System.Drawing.Point(10, 133)
        Me.lblDIS.Name = "lblDIS"
        Me.lblDIS.Text = "District"
        Me.txtDIS.Location = New System.Drawing.Point(150, 130)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.ReadOnly = True
        Me.txtDIS.Size = New System.Drawing.Size(40, 20)
        Me.txtDIS.TabIndex = 11
        Me.txtDistrictName.Location = New System.Drawing.Point(196, 130)
        Me.txtDistrictName.Name = "txtDistrictName"
        Me.txtDistrictName.ReadOnly = True
        Me.txtDistrictName.Size = New System.Drawing.Size(280, 20)
        Me.txtDistrictName.TabIndex = 12
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Reporting Year"
        Me.txtYear.Location = New System.Drawing.Point(150, 157)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(60, 20)
        Me.txtYear.TabIndex = 14
        Me.lblFRS_ID.AutoSize = True
        Me.lblFRS_ID.Location = New System.Drawing.Point(10, 187)
        Me.lblFRS_ID.Name = "lblFRS_ID"
        Me.lblFRS_ID.Text = "FRS ID"
        Me.txtFRS_ID.Location = New System.Drawing.Point(150, 184)
        Me.txtFRS_ID.Name = "txtFRS_ID"
        Me.txtFRS_ID.Size = New System.Drawing.Size(140, 20)
        Me.txtFRS_ID.TabIndex = 16
        Me.lblGEOID.AutoSize = True
        Me.lblGEOID.Location = New System.Drawing.Point(10, 214)
        Me.lblGEOID.Name = "lblGEOID"
        Me.lblGEOID.Text = "GEOID"
        Me.txtGEOID.Location = New System.Drawing.Point(150, 211)
        Me.txtGEOID.Name = "txtGEOID"
        Me.txtGEOID.Size = New System.Drawing.Size(140, 20)
        Me.txtGEOID.TabIndex = 18
        Me.lblFACSUBCO.AutoSize = True
        Me.lblFACSUBCO.Location = New System.Drawing.Point(10, 241)
        Me.lblFACSUBCO.Name = "lblFACSUBCO"
        Me.lblFACSUBCO.Text = "Sub-county Code"
        Me.cbxFACSUBCO.Location = New System.Drawing.Point(150, 238)
        Me.cbxFACSUBCO.Name = "cbxFACSUBCO"
        Me.cbxFACSUBCO.Size = New System.Drawing.Size(80, 20)
        Me.cbxFACSUBCO.TabIndex = 20
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 268)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "The key fields are changed under Edit > Change Facility Key Fields."
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFSIC)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtSICName)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 306)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 80)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.Text = "Standard Industrial Classification (SIC)"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "SIC"
        Me.txtFSIC.Location = New System.Drawing.Point(150, 22)
        Me.txtFSIC.MaxLength = 4
        Me.txtFSIC.Name = "txtFSIC"
        Me.txtFSIC.Size = New System.Drawing.Size(60, 20)
        Me.txtFSIC.TabIndex = 1
        Me.Button1.Location = New System.Drawing.Point(216, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Select SIC..."
        Me.Button4.Location = New System.Drawing.Point(332, 21)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(150, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "SIC from NAICS..."
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "SIC Name"
        Me.txtSICName.Location = New System.Drawing.Point(150, 49)
        Me.txtSICName.Name = "txtSICName"
        Me.txtSICName.ReadOnly = True
        Me.txtSICName.Size = New System.Drawing.Size(420, 20)
        Me.txtSICName.TabIndex = 5
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtFNAICS)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtNAICSName)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 392)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(600, 80)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.Text = "North American Industry Classification System (NAICS)"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "NAICS"
        Me.txtFNAICS.Location = New System.Drawing.Point(150, 22)
        Me.txtFNAICS.MaxLength = 6
        Me.txtFNAICS.Name = "txtFNAICS"
        Me.txtFNAICS.Size = New System.Drawing.Size(60, 20)
        Me.txtFNAICS.TabIndex = 1
        Me.Button2.Location = New System.Drawing.Point(216, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Select NAICS..."
        Me.Button3.Location = New System.Drawing.Point(332, 21)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 23)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "NAICS from SIC..."
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "NAICS Name"
        Me.txtNAICSName.Location = New System.Drawing.Point(150, 49)
        Me.txtNAICSName.Name = "txtNAICSName"
        Me.txtNAICSName.ReadOnly = True
        Me.txtNAICSName.Size = New System.Drawing.Size(420, 20)
        Me.txtNAICSName.TabIndex = 5
        Me.Button17.Location = New System.Drawing.Point(10, 484)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(90, 23)
        Me.Button17.TabIndex = 3
        Me.Button17.Text = "Save"
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(115, 489)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.Text = "Field descriptions"
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox21)
        Me.TabPage4.Controls.Add(Me.Button18)
        Me.TabPage4.Controls.Add(Me.LinkLabel2)
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(748, 603)
        Me.TabPage4.Text = "Facility Address & Location"
        Me.GroupBox5.Controls.Add(Me.lblFSTREET)
        Me.GroupBox5.Controls.Add(Me.txtFSTREET)
        Me.GroupBox5.Controls.Add(Me.lblFCITY)
        Me.GroupBox5.Controls.Add(Me.txtFCITY)
        Me.GroupBox5.Controls.Add(Me.lblFZIP)
        Me.GroupBox5.Controls.Add(Me.txtFZIP)
        Me.GroupBox5.Controls.Add(Me.txtZIPEXT)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(600, 110)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.Text = "Facility Address"
        Me.lblFSTREET.AutoSize = True
        Me.lblFSTREET.Location = New System.Drawing.Point(10, 25)
        Me.lblFSTREET.Name = "lblFSTREET"
        Me.lblFSTREET.Text = "Street"
        Me.txtFSTREET.Location = New System.Drawing.Point(150, 22)
        Me.txtFSTREET.MaxLength = 40
        Me.txtFSTREET.Name = "txtFSTREET"
        Me.txtFSTREET.Size = New System.Drawing.Size(330, 20)
        Me.txtFSTREET.TabIndex = 1
        Me.lblFCITY.AutoSize = True
        Me.lblFCITY.Location = New System.Drawing.Point(10, 52)
        Me.lblFCITY.Name = "lblFCITY"
        Me.lblFCITY.Text = "City"
        Me.txtFCITY.Location = New System.Drawing.Point(150, 49)
        Me.txtFCITY.MaxLength = 20
        Me.txtFCITY.Name = "txtFCITY"
        Me.txtFCITY.Size = New System.Drawing.Size(200, 20)
        Me.txtFCITY.TabIndex = 3
        Me.lblFZIP.AutoSize = True
        Me.lblFZIP.Location = New System.Drawing.Point(10, 79)
        Me.lblFZIP.Name = "lblFZIP"
        Me.lblFZIP.Text = "ZIP Code"
        Me.txtFZIP.Location = New System.Drawing.Point(150, 76)
        Me.txtFZIP.MaxLength = 5
        Me.txtFZIP.Name = "txtFZIP"
        Me.txtFZIP.Size = New System.Drawing.Size(60, 20)
        Me.txtFZIP.TabIndex = 5
        Me.txtZIPEXT.Location = New System.Drawing.Point(216, 76)
        Me.txtZIPEXT.MaxLength = 4
        Me.txtZIPEXT.Name = "txtZIPEXT"
        Me.txtZIPEXT.Size = New System.Drawing.Size(50, 20)
        Me.txtZIPEXT.TabIndex = 6
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(272, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "(5 digits, extension 4 digits)"
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.ComboBox4)
        Me.GroupBox4.Controls.Add(Me.lblDATUM)
        Me.GroupBox4.Controls.Add(Me.ComboBox1)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.ComboBox2)
        Me.GroupBox4.Controls.Add(Me.lblX)
        Me.GroupBox4.Controls.Add(Me.txtXEast)
        Me.GroupBox4.Controls.Add(Me.lblXUnits)
        Me.GroupBox4.Controls.Add(Me.lblY)
        Me.GroupBox4.Controls.Add(Me.txtY_USERCOORD)
        Me.GroupBox4.Controls.Add(Me.lblYUnits)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtSpheroid)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtMethodCdata)
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.GroupBox4.Controls.Add(Me.Button5)
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 124)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(600, 256)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.Text = "Facility Location (origin)"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Coordinate System"
        Me.ComboBox4.Items.AddRange(New Object() {"Lat and Long (decimal degrees)", "UTM 10 (kilometers)", "UTM 11 (kilometers)"})
        Me.ComboBox4.Location = New System.Drawing.Point(160, 22)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(220, 20)
        Me.ComboBox4.TabIndex = 1
        Me.lblDATUM.AutoSize = True
        Me.lblDATUM.Location = New System.Drawing.Point(10, 52)
        Me.lblDATUM.Name = "lblDATUM"
        Me.lblDATUM.Text = "Datum"
        Me.ComboBox1.Items.AddRange(New Object() {"NAD27 - North American Datum 1927", "NAD83 - North American Datum 1983", "WGS84 - World Geodetic System 1984"})
        Me.ComboBox1.Location = New System.Drawing.Point(160, 49)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(260, 20)
        Me.ComboBox1.TabIndex = 3
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "UTM Zone"
        Me.ComboBox2.Items.AddRange(New Object() {"10", "11"})
        Me.ComboBox2.Location = New System.Drawing.Point(160, 76)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(60, 20)
        Me.ComboBox2.TabIndex = 5
        Me.lblX.AutoSize = True
        Me.lblX.Location = New System.Drawing.Point(10, 106)
        Me.lblX.Name = "lblX"
        Me.lblX.Text = "X (easting or longitude)"
        Me.txtXEast.Location = New System.Drawing.Point(160, 103)
        Me.txtXEast.Name = "txtXEast"
        Me.txtXEast.Size = New System.Drawing.Size(120, 20)
        Me.txtXEast.TabIndex = 7
        Me.lblXUnits.AutoSize = True
        Me.lblXUnits.Location = New System.Drawing.Point(286, 106)
        Me.lblXUnits.Name = "lblXUnits"
        Me.lblXUnits.Text = "km, or decimal degrees"
        Me.lblY.AutoSize = True
        Me.lblY.Location = New System.Drawing.Point(10, 133)
        Me.lblY.Name = "lblY"
        Me.lblY.Text = "Y (northing or latitude)"
        Me.txtY_USERCOORD.Location = New System.Drawing.Point(160, 130)
        Me.txtY_USERCOORD.Name = "txtY_USERCOORD"
        Me.txtY_USERCOORD.Size = New System.Drawing.Size(120, 20)
        Me.txtY_USERCOORD.TabIndex = 10
        Me.lblYUnits.AutoSize = True
        Me.lblYUnits.Location = New System.Drawing.Point(286, 133)
        Me.lblYUnits.Name = "lblYUnits"
        Me.lblYUnits.Text = "km, or decimal degrees"
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Spheroid"
        Me.txtSpheroid.Location = New System.Drawing.Point(160, 157)
        Me.txtSpheroid.MaxLength = 10
        Me.txtSpheroid.Name = "txtSpheroid"
        Me.txtSpheroid.Size = New System.Drawing.Size(120, 20)
        Me.txtSpheroid.TabIndex = 13
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 187)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Location Method"
        Me.txtMethodCdata.Location = New System.Drawing.Point(160, 184)
        Me.txtMethodCdata.MaxLength = 3
        Me.txtMethodCdata.Name = "txtMethodCdata"
        Me.txtMethodCdata.Size = New System.Drawing.Size(60, 20)
        Me.txtMethodCdata.TabIndex = 15
        Me.Button7.Location = New System.Drawing.Point(226, 183)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(90, 23)
        Me.Button7.TabIndex = 16
        Me.Button7.Text = "Select..."
        Me.Button5.Location = New System.Drawing.Point(10, 210)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(210, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Pick location from a KML file..."
        Me.Button6.Location = New System.Drawing.Point(226, 210)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 23)
        Me.Button6.TabIndex = 18
        Me.Button6.Text = "View on Google Maps"
        Me.GroupBox21.Controls.Add(Me.lblConvNAD27UTM)
        Me.GroupBox21.Controls.Add(Me.TextBox13)
        Me.GroupBox21.Controls.Add(Me.TextBox14)
        Me.GroupBox21.Controls.Add(Me.lblConvNAD83UTM)
        Me.GroupBox21.Controls.Add(Me.TextBox15)
        Me.GroupBox21.Controls.Add(Me.TextBox16)
        Me.GroupBox21.Controls.Add(Me.lblConvNAD83LL)
        Me.GroupBox21.Controls.Add(Me.TextBox17)
        Me.GroupBox21.Controls.Add(Me.TextBox18)
        Me.GroupBox21.Controls.Add(Me.lblConvNAD27LL)
        Me.GroupBox21.Controls.Add(Me.TextBox19)
        Me.GroupBox21.Controls.Add(Me.TextBox20)
        Me.GroupBox21.Controls.Add(Me.lblConvWGS84LL)
        Me.GroupBox21.Controls.Add(Me.TextBox21)
        Me.GroupBox21.Controls.Add(Me.TextBox22)
        Me.GroupBox21.Controls.Add(Me.lblConvWGS84UTM)
        Me.GroupBox21.Controls.Add(Me.TextBox23)
        Me.GroupBox21.Controls.Add(Me.TextBox24)
        Me.GroupBox21.Controls.Add(Me.Label35)
        Me.GroupBox21.Location = New System.Drawing.Point(8, 386)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(600, 150)
        Me.GroupBox21.TabIndex = 2
        Me.GroupBox21.Text = "Converted Coordinates"
        Me.lblConvNAD27UTM.AutoSize = True
        Me.lblConvNAD27UTM.Location = New System.Drawing.Point(10, 25)
        Me.lblConvNAD27UTM.Name = "lblConvNAD27UTM"
        Me.lblConvNAD27UTM.Text = "NAD27 UTM E / N (km)"
        Me.TextBox13.Location = New System.Drawing.Point(140, 22)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(75, 20)
        Me.TextBox13.TabIndex = 1
        Me.TextBox14.Location = New System.Drawing.Point(220, 22)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(75, 20)
        Me.TextBox14.TabIndex = 2
        Me.lblConvNAD83UTM.AutoSize = True
        Me.lblConvNAD83UTM.Location = New System.Drawing.Point(10, 52)
        Me.lblConvNAD83UTM.Name = "lblConvNAD83UTM"
        Me.lblConvNAD83UTM.Text = "NAD83 UTM E / N (km)"
        Me.TextBox15.Location = New System.Drawing.Point(140, 49)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(75, 20)
        Me.TextBox15.TabIndex = 4
        Me.TextBox16.Location = New System.Drawing.Point(220, 49)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(75, 20)
        Me.TextBox16.TabIndex = 5
        Me.lblConvNAD83LL.AutoSize = True
        Me.lblConvNAD83LL.Location = New System.Drawing.Point(10, 79)
        Me.lblConvNAD83LL.Name = "lblConvNAD83LL"
        Me.lblConvNAD83LL.Text = "NAD83 Lat / Long"
        Me.TextBox17.Location = New System.Drawing.Point(140, 76)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(75, 20)
        Me.TextBox17.TabIndex = 7
        Me.TextBox18.Location = New System.Drawing.Point(220, 76)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.Size = New System.Drawing.Size(75, 20)
        Me.TextBox18.TabIndex = 8
        Me.lblConvNAD27LL.AutoSize = True
        Me.lblConvNAD27LL.Location = New System.Drawing.Point(305, 25)
        Me.lblConvNAD27LL.Name = "lblConvNAD27LL"
        Me.lblConvNAD27LL.Text = "NAD27 Lat / Long"
        Me.TextBox19.Location = New System.Drawing.Point(435, 22)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.ReadOnly = True
        Me.TextBox19.Size = New System.Drawing.Size(75, 20)
        Me.TextBox19.TabIndex = 10
        Me.TextBox20.Location = New System.Drawing.Point(515, 22)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.ReadOnly = True
        Me.TextBox20.Size = New System.Drawing.Size(75, 20)
        Me.TextBox20.TabIndex = 11
        Me.lblConvWGS84LL.AutoSize = True
        Me.lblConvWGS84LL.Location = New System.Drawing.Point(305, 52)
        Me.lblConvWGS84LL.Name = "lblConvWGS84LL"
        Me.lblConvWGS84LL.Text = "WGS84 Long / Lat"
        Me.TextBox21.Location = New System.Drawing.Point(435, 49)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(75, 20)
        Me.TextBox21.TabIndex = 13
        Me.TextBox22.Location = New System.Drawing.Point(515, 49)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.ReadOnly = True
        Me.TextBox22.Size = New System.Drawing.Size(75, 20)
        Me.TextBox22.TabIndex = 14
        Me.lblConvWGS84UTM.AutoSize = True
        Me.lblConvWGS84UTM.Location = New System.Drawing.Point(305, 79)
        Me.lblConvWGS84UTM.Name = "lblConvWGS84UTM"
        Me.lblConvWGS84UTM.Text = "WGS84 UTM E / N (km)"
        Me.TextBox23.Location = New System.Drawing.Point(435, 76)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.ReadOnly = True
        Me.TextBox23.Size = New System.Drawing.Size(75, 20)
        Me.TextBox23.TabIndex = 16
        Me.TextBox24.Location = New System.Drawing.Point(515, 76)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.ReadOnly = True
        Me.TextBox24.Size = New System.Drawing.Size(75, 20)
        Me.TextBox24.TabIndex = 17
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 110)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Filled when the record is saved or a location is picked from a KML file."
        Me.Button18.Location = New System.Drawing.Point(10, 548)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(90, 23)
        Me.Button18.TabIndex = 3
        Me.Button18.Text = "Save"
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(115, 553)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabIndex = 4
        Me.LinkLabel2.Text = "Field descriptions"
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Controls.Add(Me.GroupBox6)
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Controls.Add(Me.Button19)
        Me.TabPage5.Controls.Add(Me.LinkLabel3)
        Me.TabPage5.AutoScroll = True
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(748, 603)
        Me.TabPage5.Text = "Contact & Employee Info"
        Me.GroupBox7.Controls.Add(Me.lblPCONTACT)
        Me.GroupBox7.Controls.Add(Me.txtPCONTACT)
        Me.GroupBox7.Controls.Add(Me.lblAREAC)
        Me.GroupBox7.Controls.Add(Me.txtAREAC)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.lblPHONE)
        Me.GroupBox7.Controls.Add(Me.txtPHONE)
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(600, 110)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.Text = "Facility Contact"
        Me.lblPCONTACT.AutoSize = True
        Me.lblPCONTACT.Location = New System.Drawing.Point(10, 25)
        Me.lblPCONTACT.Name = "lblPCONTACT"
        Me.lblPCONTACT.Text = "Contact Name"
        Me.txtPCONTACT.Location = New System.Drawing.Point(150, 22)
        Me.txtPCONTACT.MaxLength = 40
        Me.txtPCONTACT.Name = "txtPCONTACT"
        Me.txtPCONTACT.Size = New System.Drawing.Size(260, 20)
        Me.txtPCONTACT.TabIndex = 1
        Me.lblAREAC.AutoSize = True
        Me.lblAREAC.Location = New System.Drawing.Point(10, 52)
        Me.lblAREAC.Name = "lblAREAC"
        Me.lblAREAC.Text = "Area Code"
        Me.txtAREAC.Location = New System.Drawing.Point(150, 49)
        Me.txtAREAC.MaxLength = 3
        Me.txtAREAC.Name = "txtAREAC"
        Me.txtAREAC.Size = New System.Drawing.Size(40, 20)
        Me.txtAREAC.TabIndex = 3
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(196, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "(3 digits)"
        Me.lblPHONE.AutoSize = True
        Me.lblPHONE.Location = New System.Drawing.Point(10, 79)
        Me.lblPHONE.Name = "lblPHONE"
        Me.lblPHONE.Text = "Phone Number"
        Me.txtPHONE.Location = New System.Drawing.Point(150, 76)
        Me.txtPHONE.MaxLength = 7
        Me.txtPHONE.Name = "txtPHONE"
        Me.txtPHONE.Size = New System.Drawing.Size(80, 20)
        Me.txtPHONE.TabIndex = 6
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(236, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "(7 digits, no dash)"
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.txtNumEmployees)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 124)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.Text = "Employees"
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Number of Employees"
        Me.txtNumEmployees.Location = New System.Drawing.Point(150, 22)
        Me.txtNumEmployees.Name = "txtNumEmployees"
        Me.txtNumEmployees.Size = New System.Drawing.Size(80, 20)
        Me.txtNumEmployees.TabIndex = 1
        Me.GroupBox8.Controls.Add(Me.lblMNAME)
        Me.GroupBox8.Controls.Add(Me.txtMNAME)
        Me.GroupBox8.Controls.Add(Me.lblMCONTACT)
        Me.GroupBox8.Controls.Add(Me.txtMCONTACT)
        Me.GroupBox8.Controls.Add(Me.lblMSTREET)
        Me.GroupBox8.Controls.Add(Me.txtMSTREET)
        Me.GroupBox8.Controls.Add(Me.lblMCITY)
        Me.GroupBox8.Controls.Add(Me.txtMCITY)
        Me.GroupBox8.Controls.Add(Me.lblMSTATE)
        Me.GroupBox8.Controls.Add(Me.txtMSTATE)
        Me.GroupBox8.Controls.Add(Me.lblMZIP)
        Me.GroupBox8.Controls.Add(Me.txtMZIP)
        Me.GroupBox8.Controls.Add(Me.lblMZIPEXT)
        Me.GroupBox8.Controls.Add(Me.txtMZIPEXT)
        Me.GroupBox8.Controls.Add(Me.Button8)
        Me.GroupBox8.Controls.Add(Me.Label16)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 186)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(600, 250)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.Text = "Mailing Address"
        Me.lblMNAME.AutoSize = True
        Me.lblMNAME.Location = New System.Drawing.Point(10, 25)
        Me.lblMNAME.Name = "lblMNAME"
        Me.lblMNAME.Text = "Name"
        Me.txtMNAME.Location = New System.Drawing.Point(150, 22)
        Me.txtMNAME.MaxLength = 40
        Me.txtMNAME.Name = "txtMNAME"
        Me.txtMNAME.Size = New System.Drawing.Size(330, 20)
        Me.txtMNAME.TabIndex = 1
        Me.lblMCONTACT.AutoSize = True
        Me.lblMCONTACT.Location = New System.Drawing.Point(10, 52)
        Me.lblMCONTACT.Name = "lblMCONTACT"
        Me.lblMCONTACT.Text = "Contact"
        Me.txtMCONTACT.Location = New System.Drawing.Point(150, 49)
        Me.txtMCONTACT.MaxLength = 40
        Me.txtMCONTACT.Name = "txtMCONTACT"
        Me.txtMCONTACT.Size = New System.Drawing.Size(260, 20)
        Me.txtMCONTACT.TabIndex = 3
        Me.lblMSTREET.AutoSize = True
        Me.lblMSTREET.Location = New System.Drawing.Point(10, 79)
        Me.lblMSTREET.Name = "lblMSTREET"
        Me.lblMSTREET.Text = "Street"
        Me.txtMSTREET.Location = New System.Drawing.Point(150, 76)
        Me.txtMSTREET.MaxLength = 40
        Me.txtMSTREET.Name = "txtMSTREET"
        Me.txtMSTREET.Size = New System.Drawing.Size(330, 20)
        Me.txtMSTREET.TabIndex = 5
        Me.lblMCITY.AutoSize = True
        Me.lblMCITY.Location = New System.Drawing.Point(10, 106)
        Me.lblMCITY.Name = "lblMCITY"
        Me.lblMCITY.Text = "City"
        Me.txtMCITY.Location = New System.Drawing.Point(150, 103)
        Me.txtMCITY.MaxLength = 20
        Me.txtMCITY.Name = "txtMCITY"
        Me.txtMCITY.Size = New System.Drawing.Size(200, 20)
        Me.txtMCITY.TabIndex = 7
        Me.lblMSTATE.AutoSize = True
        Me.lblMSTATE.Location = New System.Drawing.Point(10, 133)
        Me.lblMSTATE.Name = "lblMSTATE"
        Me.lblMSTATE.Text = "State"
        Me.txtMSTATE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMSTATE.Location = New System.Drawing.Point(150, 130)
        Me.txtMSTATE.MaxLength = 2
        Me.txtMSTATE.Name = "txtMSTATE"
        Me.txtMSTATE.Size = New System.Drawing.Size(30, 20)
        Me.txtMSTATE.TabIndex = 9
        Me.lblMZIP.AutoSize = True
        Me.lblMZIP.Location = New System.Drawing.Point(10, 160)
        Me.lblMZIP.Name = "lblMZIP"
        Me.lblMZIP.Text = "ZIP Code"
        Me.txtMZIP.Location = New System.Drawing.Point(150, 157)
        Me.txtMZIP.MaxLength = 5
        Me.txtMZIP.Name = "txtMZIP"
        Me.txtMZIP.Size = New System.Drawing.Size(60, 20)
        Me.txtMZIP.TabIndex = 11
        Me.lblMZIPEXT.AutoSize = True
        Me.lblMZIPEXT.Location = New System.Drawing.Point(10, 187)
        Me.lblMZIPEXT.Name = "lblMZIPEXT"
        Me.lblMZIPEXT.Text = "ZIP Extension"
        Me.txtMZIPEXT.Location = New System.Drawing.Point(150, 184)
        Me.txtMZIPEXT.MaxLength = 4
        Me.txtMZIPEXT.Name = "txtMZIPEXT"
        Me.txtMZIPEXT.Size = New System.Drawing.Size(50, 20)
        Me.txtMZIPEXT.TabIndex = 13
        Me.Button8.Location = New System.Drawing.Point(10, 210)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(280, 23)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "Copy facility address to mailing address"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(296, 214)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Name, street, city and ZIP"
        Me.Button19.Location = New System.Drawing.Point(10, 448)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(90, 23)
        Me.Button19.TabIndex = 3
        Me.Button19.Text = "Save"
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(115, 453)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabIndex = 4
        Me.LinkLabel3.Text = "Field descriptions"
        Me.TabPage6.Controls.Add(Me.SplitContainer2)
        Me.TabPage6.Controls.Add(Me.MenuStrip5)
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(748, 603)
        Me.TabPage6.Text = "Building & Property Dimensions"
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.PlotSurface2D1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.StatusStrip2)
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 27)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Size = New System.Drawing.Size(742, 573)
        Me.SplitContainer2.SplitterDistance = 250
        Me.SplitContainer2.TabIndex = 1
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(250, 573)
        Me.TabControl2.TabIndex = 0
        Me.TabPage7.Controls.Add(Me.DataGridView5)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(242, 547)
        Me.TabPage7.Text = "Buildings"
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView5.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView5.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView5.TabIndex = 0
        Me.TabPage12.Controls.Add(Me.DataGridView7)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(242, 547)
        Me.TabPage12.Text = "Property"
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.AllowUserToDeleteRows = False
        Me.DataGridView7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView7.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.ReadOnly = True
        Me.DataGridView7.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView7.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView7.TabIndex = 0
        Me.PlotSurface2D1.BackColor = System.Drawing.Color.White
        Me.PlotSurface2D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlotSurface2D1.Location = New System.Drawing.Point(0, 29)
        Me.PlotSurface2D1.Name = "PlotSurface2D1"
        Me.PlotSurface2D1.Size = New System.Drawing.Size(488, 522)
        Me.PlotSurface2D1.TabIndex = 1
        Me.FlowLayoutPanel1.Controls.Add(Me.Button12)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button13)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button15)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button14)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button16)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(488, 29)
        Me.FlowLayoutPanel1.TabIndex = 0
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 0
        Me.Button12.Text = "Pan"
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 1
        Me.Button13.Text = "Zoom"
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 2
        Me.Button15.Text = "Axis Zoom"
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 3
        Me.Button14.Text = "Zoom Out"
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 4
        Me.Button16.Text = "Auto Size"
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.XLabel, Me.ToolStripStatusLabel3, Me.YLabel})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 551)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(488, 22)
        Me.StatusStrip2.TabIndex = 2
        Me.StatusStrip2.Text = "StatusStrip2"
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Facility origin"
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Text = "X:"
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Text = "0"
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = "Y:"
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Text = "0"
        Me.MenuStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuildingDataToolStripMenuItem, Me.PropertyDataToolStripMenuItem, Me.ChartToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip5.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip5.Name = "MenuStrip5"
        Me.MenuStrip5.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip5.TabIndex = 0
        Me.MenuStrip5.Text = "MenuStrip5"
        Me.BuildingDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRecordToolStripMenuItem, Me.EditToolStripMenuItem1, Me.ToolStripMenuItem15})
        Me.BuildingDataToolStripMenuItem.Name = "BuildingDataToolStripMenuItem"
        Me.BuildingDataToolStripMenuItem.Text = "&Building Data"
        Me.AddRecordToolStripMenuItem.Name = "AddRecordToolStripMenuItem"
        Me.AddRecordToolStripMenuItem.Text = "&Add Building..."
        Me.EditToolStripMenuItem1.Name = "EditToolStripMenuItem1"
        Me.EditToolStripMenuItem1.Text = "&Edit Building..."
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Text = "&Delete Building"
        Me.PropertyDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRecordToolStripMenuItem1, Me.EditToolStripMenuItem2, Me.DeleteRecordToolStripMenuItem1})
        Me.PropertyDataToolStripMenuItem.Name = "PropertyDataToolStripMenuItem"
        Me.PropertyDataToolStripMenuItem.Text = "&Property Data"
        Me.PropertyDataToolStripMenuItem.Visible = False
        Me.AddRecordToolStripMenuItem1.Name = "AddRecordToolStripMenuItem1"
        Me.AddRecordToolStripMenuItem1.Text = "&Add Property..."
        Me.EditToolStripMenuItem2.Name = "EditToolStripMenuItem2"
        Me.EditToolStripMenuItem2.Text = "&Edit Property..."
        Me.DeleteRecordToolStripMenuItem1.Name = "DeleteRecordToolStripMenuItem1"
        Me.DeleteRecordToolStripMenuItem1.Text = "&Delete Property"
        Me.ChartToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem, Me.DisplayBuildingDataToolStripMenuItem, Me.ShowFacilityOriginToolStripMenuItem, Me.DisplayPropertyDataToolStripMenuItem, Me.ShowLabelsToolStripMenuItem, Me.ToolStripSeparator8, Me.PrintChartToolStripMenuItem, Me.ToolStripSeparator11, Me.ExportChartToAKMLFileToolStripMenuItem})
        Me.ChartToolStripMenuItem.Name = "ChartToolStripMenuItem"
        Me.ChartToolStripMenuItem.Text = "&Chart"
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem.Name = "ShowCoordinatesInUTMWGS84ToolStripMenuItem"
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem.Text = "Show Coordinates in UTM WGS84"
        Me.DisplayBuildingDataToolStripMenuItem.Checked = True
        Me.DisplayBuildingDataToolStripMenuItem.Name = "DisplayBuildingDataToolStripMenuItem"
        Me.DisplayBuildingDataToolStripMenuItem.Text = "Display Building Data"
        Me.ShowFacilityOriginToolStripMenuItem.Checked = True
        Me.ShowFacilityOriginToolStripMenuItem.Name = "ShowFacilityOriginToolStripMenuItem"
        Me.ShowFacilityOriginToolStripMenuItem.Text = "Show Facility Origin"
        Me.DisplayPropertyDataToolStripMenuItem.Checked = True
        Me.DisplayPropertyDataToolStripMenuItem.Name = "DisplayPropertyDataToolStripMenuItem"
        Me.DisplayPropertyDataToolStripMenuItem.Text = "Display Property Data"
        Me.ShowLabelsToolStripMenuItem.Checked = True
        Me.ShowLabelsToolStripMenuItem.Name = "ShowLabelsToolStripMenuItem"
        Me.ShowLabelsToolStripMenuItem.Text = "Show Labels"
        Me.PrintChartToolStripMenuItem.Name = "PrintChartToolStripMenuItem"
        Me.PrintChartToolStripMenuItem.Text = "&Print Chart..."
        Me.ExportChartToAKMLFileToolStripMenuItem.Name = "ExportChartToAKMLFileToolStripMenuItem"
        Me.ExportChartToAKMLFileToolStripMenuItem.Text = "&Export Chart to a KML File..."
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        Me.TabPage23.Controls.Add(Me.GroupBox15)
        Me.TabPage23.Controls.Add(Me.MenuStrip2)
        Me.TabPage23.AutoScroll = True
        Me.TabPage23.Location = New System.Drawing.Point(4, 22)
        Me.TabPage23.Name = "TabPage23"
        Me.TabPage23.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage23.Size = New System.Drawing.Size(748, 603)
        Me.TabPage23.Text = "Release Data"
        Me.GroupBox15.Controls.Add(Me.DataGridView1)
        Me.GroupBox15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox15.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(742, 573)
        Me.GroupBox15.TabIndex = 1
        Me.GroupBox15.Text = "Releases"
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView1.TabIndex = 0
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator5, Me.ToolStripMenuItem3, Me.ToolStripMenuItem28, Me.ToolStripMenuItem29, Me.ToolStripMenuItem26, Me.ToolStripMenuItem6, Me.HelpToolStripMenuItem1})
        Me.MenuStrip2.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip2.TabIndex = 0
        Me.MenuStrip2.Text = "MenuStrip2"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "&Add Release..."
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "&Edit..."
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Text = "D&uplicate..."
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Text = "&Change Release ID..."
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Text = "&Delete"
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StackImportExcel})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Text = "&Import"
        Me.StackImportExcel.Name = "StackImportExcel"
        Me.StackImportExcel.Text = "Releases from an &Excel File (.xls)..."
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Text = "&Help"
        Me.TabPage8.Controls.Add(Me.GroupBox16)
        Me.TabPage8.Controls.Add(Me.MenuStrip3)
        Me.TabPage8.AutoScroll = True
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(748, 603)
        Me.TabPage8.Text = "Device Data"
        Me.GroupBox16.Controls.Add(Me.DataGridView2)
        Me.GroupBox16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox16.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(742, 573)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.Text = "Devices"
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView2.TabIndex = 0
        Me.MenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator6, Me.ToolStripMenuItem4, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem5, Me.ToolStripMenuItem12, Me.HelpToolStripMenuItem2})
        Me.MenuStrip3.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip3.Name = "MenuStrip3"
        Me.MenuStrip3.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip3.TabIndex = 0
        Me.MenuStrip3.Text = "MenuStrip3"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "&Add Device..."
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Text = "&Edit..."
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Text = "D&uplicate..."
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Text = "&Change Device ID..."
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Text = "&Delete"
        Me.ToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeviceImportExcel})
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Text = "&Import"
        Me.DeviceImportExcel.Name = "DeviceImportExcel"
        Me.DeviceImportExcel.Text = "Devices from an &Excel File (.xls)..."
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Text = "&Help"
        Me.TabPage9.Controls.Add(Me.GroupBox17)
        Me.TabPage9.Controls.Add(Me.MenuStrip4)
        Me.TabPage9.AutoScroll = True
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(748, 603)
        Me.TabPage9.Text = "Process Data"
        Me.GroupBox17.Controls.Add(Me.DataGridView3)
        Me.GroupBox17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox17.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(742, 573)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.Text = "Processes"
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView3.TabIndex = 0
        Me.MenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripSeparator7, Me.ToolStripMenuItem10, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem11, Me.ToolStripMenuItem17, Me.HelpToolStripMenuItem3})
        Me.MenuStrip4.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip4.Name = "MenuStrip4"
        Me.MenuStrip4.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip4.TabIndex = 0
        Me.MenuStrip4.Text = "MenuStrip4"
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Text = "&Add Process..."
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Text = "&Edit..."
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Text = "D&uplicate..."
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Text = "&Change Device and/or Process ID..."
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Text = "&Delete"
        Me.ToolStripMenuItem17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessImportExcel})
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Text = "&Import"
        Me.ProcessImportExcel.Name = "ProcessImportExcel"
        Me.ProcessImportExcel.Text = "Processes from an &Excel File (.xls)..."
        Me.HelpToolStripMenuItem3.Name = "HelpToolStripMenuItem3"
        Me.HelpToolStripMenuItem3.Text = "&Help"
        Me.TabPage10.Controls.Add(Me.ListView2)
        Me.TabPage10.Controls.Add(Me.Label17)
        Me.TabPage10.AutoScroll = True
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(748, 603)
        Me.TabPage10.Text = "Emission Summary"
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.Location = New System.Drawing.Point(3, 23)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(742, 577)
        Me.ListView2.TabIndex = 1
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(3, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(742, 20)
        Me.Label17.Text = "Annual emissions of this facility by pollutant (click a column to sort)"
        Me.TabPage11.Controls.Add(Me.GroupBox18)
        Me.TabPage11.Controls.Add(Me.ToolStrip2)
        Me.TabPage11.Controls.Add(Me.MenuStrip6)
        Me.TabPage11.Controls.Add(Me.StatusStrip4)
        Me.TabPage11.AutoScroll = True
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(748, 603)
        Me.TabPage11.Text = "Emission Data"
        Me.GroupBox18.Controls.Add(Me.DataGridView4)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox18.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(742, 573)
        Me.GroupBox18.TabIndex = 1
        Me.GroupBox18.Text = "Emissions"
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView4.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView4.TabIndex = 0
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripComboBox1, Me.ToolStripLabel3, Me.ToolStripComboBox2, Me.ToolStripButton1, Me.ToolStripButton3})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 27)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(742, 25)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip2"
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "Device ID"
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(80, 25)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Text = "Process ID"
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(80, 25)
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "Filter"
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "Clear Filter"
        Me.MenuStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem19, Me.ToolStripSeparator9, Me.ToolStripMenuItem20, Me.ChangeDeviceAndorProcessIDToolStripMenuItem, Me.ToolStripMenuItem21, Me.ToolsToolStripMenuItem, Me.ToolStripMenuItem18, Me.HelpToolStripMenuItem4})
        Me.MenuStrip6.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip6.Name = "MenuStrip6"
        Me.MenuStrip6.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip6.TabIndex = 0
        Me.MenuStrip6.Text = "MenuStrip6"
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Text = "&Add Emission..."
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Text = "&Edit..."
        Me.ChangeDeviceAndorProcessIDToolStripMenuItem.Name = "ChangeDeviceAndorProcessIDToolStripMenuItem"
        Me.ChangeDeviceAndorProcessIDToolStripMenuItem.Text = "&Change Device and/or Process ID..."
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Text = "&Delete"
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditGridCellsToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        Me.EditGridCellsToolStripMenuItem.Name = "EditGridCellsToolStripMenuItem"
        Me.EditGridCellsToolStripMenuItem.Text = "&Edit Grid Cells"
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Text = "&Save Grid Changes"
        Me.ToolStripMenuItem18.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmissionImportExcel})
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Text = "&Import"
        Me.EmissionImportExcel.Name = "EmissionImportExcel"
        Me.EmissionImportExcel.Text = "Emissions from an &Excel File (.xls)..."
        Me.HelpToolStripMenuItem4.Name = "HelpToolStripMenuItem4"
        Me.HelpToolStripMenuItem4.Text = "&Help"
        Me.StatusStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4})
        Me.StatusStrip4.Location = New System.Drawing.Point(3, 578)
        Me.StatusStrip4.Name = "StatusStrip4"
        Me.StatusStrip4.Size = New System.Drawing.Size(742, 22)
        Me.StatusStrip4.TabIndex = 3
        Me.StatusStrip4.Text = "StatusStrip4"
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Text = "Pollutant Count: 0"
        Me.TabPage13.Controls.Add(Me.GroupBox9)
        Me.TabPage13.Controls.Add(Me.Button20)
        Me.TabPage13.Controls.Add(Me.LinkLabel4)
        Me.TabPage13.AutoScroll = True
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(748, 603)
        Me.TabPage13.Text = "Area Designation"
        Me.GroupBox9.Controls.Add(Me.lblCODESIG)
        Me.GroupBox9.Controls.Add(Me.cbxCODESIG)
        Me.GroupBox9.Controls.Add(Me.lblNO2DESIG)
        Me.GroupBox9.Controls.Add(Me.cbxNO2DESIG)
        Me.GroupBox9.Controls.Add(Me.lblOZDESIG)
        Me.GroupBox9.Controls.Add(Me.cbxOZDESIG)
        Me.GroupBox9.Controls.Add(Me.lblPMDESIG)
        Me.GroupBox9.Controls.Add(Me.cbxPMDESIG)
        Me.GroupBox9.Controls.Add(Me.lblSO2DESIG)
        Me.GroupBox9.Controls.Add(Me.cbxSO2DESIG)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(600, 165)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.Text = "Attainment Designation"
        Me.lblCODESIG.AutoSize = True
        Me.lblCODESIG.Location = New System.Drawing.Point(10, 25)
        Me.lblCODESIG.Name = "lblCODESIG"
        Me.lblCODESIG.Text = "Carbon Monoxide (CO)"
        Me.cbxCODESIG.Items.AddRange(New Object() {"A - Attainment", "N - Non-attainment", "T - Non-attainment - Transitional", "U - Unclassified"})
        Me.cbxCODESIG.Location = New System.Drawing.Point(170, 22)
        Me.cbxCODESIG.Name = "cbxCODESIG"
        Me.cbxCODESIG.Size = New System.Drawing.Size(260, 20)
        Me.cbxCODESIG.TabIndex = 1
        Me.lblNO2DESIG.AutoSize = True
        Me.lblNO2DESIG.Location = New System.Drawing.Point(10, 52)
        Me.lblNO2DESIG.Name = "lblNO2DESIG"
        Me.lblNO2DESIG.Text = "Nitrogen Dioxide (NO2)"
        Me.cbxNO2DESIG.Items.AddRange(New Object() {"A - Attainment", "N - Non-attainment", "T - Non-attainment - Transitional", "U - Unclassified"})
        Me.cbxNO2DESIG.Location = New System.Drawing.Point(170, 49)
        Me.cbxNO2DESIG.Name = "cbxNO2DESIG"
        Me.cbxNO2DESIG.Size = New System.Drawing.Size(260, 20)
        Me.cbxNO2DESIG.TabIndex = 3
        Me.lblOZDESIG.AutoSize = True
        Me.lblOZDESIG.Location = New System.Drawing.Point(10, 79)
        Me.lblOZDESIG.Name = "lblOZDESIG"
        Me.lblOZDESIG.Text = "Ozone"
        Me.cbxOZDESIG.Items.AddRange(New Object() {"A - Attainment", "N - Non-attainment", "T - Non-attainment - Transitional", "U - Unclassified"})
        Me.cbxOZDESIG.Location = New System.Drawing.Point(170, 76)
        Me.cbxOZDESIG.Name = "cbxOZDESIG"
        Me.cbxOZDESIG.Size = New System.Drawing.Size(260, 20)
        Me.cbxOZDESIG.TabIndex = 5
        Me.lblPMDESIG.AutoSize = True
        Me.lblPMDESIG.Location = New System.Drawing.Point(10, 106)
        Me.lblPMDESIG.Name = "lblPMDESIG"
        Me.lblPMDESIG.Text = "Particulate Matter (PM10)"
        Me.cbxPMDESIG.Items.AddRange(New Object() {"A - Attainment", "N - Non-attainment", "T - Non-attainment - Transitional", "U - Unclassified"})
        Me.cbxPMDESIG.Location = New System.Drawing.Point(170, 103)
        Me.cbxPMDESIG.Name = "cbxPMDESIG"
        Me.cbxPMDESIG.Size = New System.Drawing.Size(260, 20)
        Me.cbxPMDESIG.TabIndex = 7
        Me.lblSO2DESIG.AutoSize = True
        Me.lblSO2DESIG.Location = New System.Drawing.Point(10, 133)
        Me.lblSO2DESIG.Name = "lblSO2DESIG"
        Me.lblSO2DESIG.Text = "Sulfur Dioxide (SO2)"
        Me.cbxSO2DESIG.Items.AddRange(New Object() {"A - Attainment", "N - Non-attainment", "T - Non-attainment - Transitional", "U - Unclassified"})
        Me.cbxSO2DESIG.Location = New System.Drawing.Point(170, 130)
        Me.cbxSO2DESIG.Name = "cbxSO2DESIG"
        Me.cbxSO2DESIG.Size = New System.Drawing.Size(260, 20)
        Me.cbxSO2DESIG.TabIndex = 9
        Me.Button20.Location = New System.Drawing.Point(10, 185)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(90, 23)
        Me.Button20.TabIndex = 1
        Me.Button20.Text = "Save"
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(115, 190)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.TabIndex = 2
        Me.LinkLabel4.Text = "Field descriptions"
        Me.TabPage14.Controls.Add(Me.GroupBox20)
        Me.TabPage14.Controls.Add(Me.MenuStrip7)
        Me.TabPage14.AutoScroll = True
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(748, 603)
        Me.TabPage14.Text = "Supplemental Data"
        Me.GroupBox20.Controls.Add(Me.DataGridView6)
        Me.GroupBox20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox20.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(742, 573)
        Me.GroupBox20.TabIndex = 1
        Me.GroupBox20.Text = "Supplemental (pollutants used, produced or present)"
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.AllowUserToDeleteRows = False
        Me.DataGridView6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView6.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.ReadOnly = True
        Me.DataGridView6.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView6.Size = New System.Drawing.Size(240, 400)
        Me.DataGridView6.TabIndex = 0
        Me.MenuStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem23, Me.ToolStripSeparator10, Me.ToolStripMenuItem24, Me.ToolStripMenuItem25, Me.HelpToolStripMenuItem5})
        Me.MenuStrip7.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip7.Name = "MenuStrip7"
        Me.MenuStrip7.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip7.TabIndex = 0
        Me.MenuStrip7.Text = "MenuStrip7"
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Text = "&Add Supplemental Record..."
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Text = "&Edit..."
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Text = "&Delete"
        Me.HelpToolStripMenuItem5.Name = "HelpToolStripMenuItem5"
        Me.HelpToolStripMenuItem5.Text = "&Help"
        Me.TabPage15.Controls.Add(Me.GroupBox10)
        Me.TabPage15.Controls.Add(Me.GroupBox19)
        Me.TabPage15.Controls.Add(Me.GroupBox11)
        Me.TabPage15.Controls.Add(Me.LinkLabel7)
        Me.TabPage15.Controls.Add(Me.Button23)
        Me.TabPage15.AutoScroll = True
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(748, 603)
        Me.TabPage15.Text = "Priority Calculation"
        Me.GroupBox10.Controls.Add(Me.lblPROXIMITY)
        Me.GroupBox10.Controls.Add(Me.txtPROXIMITY)
        Me.GroupBox10.Controls.Add(Me.Button9)
        Me.GroupBox10.Controls.Add(Me.LinkLabel8)
        Me.GroupBox10.Controls.Add(Me.Label18)
        Me.GroupBox10.Controls.Add(Me.txtProximityMethod)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(600, 90)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.Text = "Receptor Proximity"
        Me.lblPROXIMITY.AutoSize = True
        Me.lblPROXIMITY.Location = New System.Drawing.Point(10, 25)
        Me.lblPROXIMITY.Name = "lblPROXIMITY"
        Me.lblPROXIMITY.Text = "Proximity (meters)"
        Me.txtPROXIMITY.Location = New System.Drawing.Point(150, 22)
        Me.txtPROXIMITY.Name = "txtPROXIMITY"
        Me.txtPROXIMITY.Size = New System.Drawing.Size(90, 20)
        Me.txtPROXIMITY.TabIndex = 1
        Me.Button9.Location = New System.Drawing.Point(246, 21)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(200, 23)
        Me.Button9.TabIndex = 2
        Me.Button9.Text = "Find Nearest Receptor"
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(452, 25)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.TabIndex = 3
        Me.LinkLabel8.Text = "Help"
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Proximity Method"
        Me.txtProximityMethod.Location = New System.Drawing.Point(150, 49)
        Me.txtProximityMethod.Name = "txtProximityMethod"
        Me.txtProximityMethod.ReadOnly = True
        Me.txtProximityMethod.Size = New System.Drawing.Size(260, 20)
        Me.txtProximityMethod.TabIndex = 5
        Me.GroupBox19.Controls.Add(Me.chkEPP)
        Me.GroupBox19.Controls.Add(Me.chkDPA)
        Me.GroupBox19.Controls.Add(Me.chkMPathway)
        Me.GroupBox19.Controls.Add(Me.btnEdit)
        Me.GroupBox19.Controls.Add(Me.LinkLabel9)
        Me.GroupBox19.Controls.Add(Me.chkSchema)
        Me.GroupBox19.Controls.Add(Me.btnPAFedit)
        Me.GroupBox19.Controls.Add(Me.chkUDdb)
        Me.GroupBox19.Controls.Add(Me.LabelUD)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(600, 130)
        Me.GroupBox19.TabIndex = 1
        Me.GroupBox19.Text = "Calculation Options"
        Me.chkEPP.AutoSize = True
        Me.chkEPP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEPP.Checked = True
        Me.chkEPP.Location = New System.Drawing.Point(10, 22)
        Me.chkEPP.Name = "chkEPP"
        Me.chkEPP.TabIndex = 0
        Me.chkEPP.Text = "Emissions and Potency Procedure (EPP)"
        Me.chkDPA.AutoSize = True
        Me.chkDPA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDPA.Checked = True
        Me.chkDPA.Location = New System.Drawing.Point(10, 49)
        Me.chkDPA.Name = "chkDPA"
        Me.chkDPA.TabIndex = 1
        Me.chkDPA.Text = "Dispersion Adjusted Procedure (DAP)"
        Me.chkMPathway.AutoSize = True
        Me.chkMPathway.Location = New System.Drawing.Point(10, 76)
        Me.chkMPathway.Name = "chkMPathway"
        Me.chkMPathway.TabIndex = 2
        Me.chkMPathway.Text = "Apply multipathway factors"
        Me.btnEdit.Location = New System.Drawing.Point(290, 75)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(170, 23)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "Multipathway Factors..."
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(466, 79)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.TabIndex = 4
        Me.LinkLabel9.Text = "Help"
        Me.chkSchema.AutoSize = True
        Me.chkSchema.Location = New System.Drawing.Point(10, 103)
        Me.chkSchema.Name = "chkSchema"
        Me.chkSchema.TabIndex = 5
        Me.chkSchema.Text = "Apply other priority factors"
        Me.btnPAFedit.Location = New System.Drawing.Point(290, 102)
        Me.btnPAFedit.Name = "btnPAFedit"
        Me.btnPAFedit.Size = New System.Drawing.Size(170, 23)
        Me.btnPAFedit.TabIndex = 6
        Me.btnPAFedit.Text = "Other Priority Factors..."
        Me.chkUDdb.AutoSize = True
        Me.chkUDdb.Location = New System.Drawing.Point(420, 22)
        Me.chkUDdb.Name = "chkUDdb"
        Me.chkUDdb.TabIndex = 7
        Me.chkUDdb.Text = "Include user-defined pollutants"
        Me.LabelUD.AutoSize = True
        Me.LabelUD.Location = New System.Drawing.Point(420, 44)
        Me.LabelUD.Name = "LabelUD"
        Me.LabelUD.Text = "(from the user-defined database)"
        Me.GroupBox11.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox11.Controls.Add(Me.Label19)
        Me.GroupBox11.Controls.Add(Me.txtTS)
        Me.GroupBox11.Controls.Add(Me.Button10)
        Me.GroupBox11.Controls.Add(Me.btnScoreByPol)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 240)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(600, 175)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.Text = "Priority Scores"
        Me.TableLayoutPanel1.Controls.Add(Me.lblCANCEREPP, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCANCEREPP, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCANCERDAP, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCANCERDAP, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNONCANCEREPP, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNONCANCEREPP, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNONCANCERDAP, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNONCANCERDAP, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblACUTEEPP, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtACUTEEPP, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblACUTEDAP, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtACUTEDAP, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCHRONICEPP, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCHRONICEPP, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCHRONICDAP, 3, 3)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 20)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(560, 110)
        Me.TableLayoutPanel1.TabIndex = 0
        Me.lblCANCEREPP.AutoSize = True
        Me.lblCANCEREPP.Name = "lblCANCEREPP"
        Me.lblCANCEREPP.Text = "Cancer (EPP)"
        Me.txtCANCEREPP.Name = "txtCANCEREPP"
        Me.txtCANCEREPP.ReadOnly = True
        Me.txtCANCEREPP.Size = New System.Drawing.Size(110, 20)
        Me.lblCANCERDAP.AutoSize = True
        Me.lblCANCERDAP.Name = "lblCANCERDAP"
        Me.lblCANCERDAP.Text = "Cancer (DAP)"
        Me.txtCANCERDAP.Name = "txtCANCERDAP"
        Me.txtCANCERDAP.ReadOnly = True
        Me.txtCANCERDAP.Size = New System.Drawing.Size(110, 20)
        Me.lblNONCANCEREPP.AutoSize = True
        Me.lblNONCANCEREPP.Name = "lblNONCANCEREPP"
        Me.lblNONCANCEREPP.Text = "Noncancer (EPP)"
        Me.txtNONCANCEREPP.Name = "txtNONCANCEREPP"
        Me.txtNONCANCEREPP.ReadOnly = True
        Me.txtNONCANCEREPP.Size = New System.Drawing.Size(110, 20)
        Me.lblNONCANCERDAP.AutoSize = True
        Me.lblNONCANCERDAP.Name = "lblNONCANCERDAP"
        Me.lblNONCANCERDAP.Text = "Noncancer (DAP)"
        Me.txtNONCANCERDAP.Name = "txtNONCANCERDAP"
        Me.txtNONCANCERDAP.ReadOnly = True
        Me.txtNONCANCERDAP.Size = New System.Drawing.Size(110, 20)
        Me.lblACUTEEPP.AutoSize = True
        Me.lblACUTEEPP.Name = "lblACUTEEPP"
        Me.lblACUTEEPP.Text = "Acute (EPP)"
        Me.txtACUTEEPP.Name = "txtACUTEEPP"
        Me.txtACUTEEPP.ReadOnly = True
        Me.txtACUTEEPP.Size = New System.Drawing.Size(110, 20)
        Me.lblACUTEDAP.AutoSize = True
        Me.lblACUTEDAP.Name = "lblACUTEDAP"
        Me.lblACUTEDAP.Text = "Acute (DAP)"
        Me.txtACUTEDAP.Name = "txtACUTEDAP"
        Me.txtACUTEDAP.ReadOnly = True
        Me.txtACUTEDAP.Size = New System.Drawing.Size(110, 20)
        Me.lblCHRONICEPP.AutoSize = True
        Me.lblCHRONICEPP.Name = "lblCHRONICEPP"
        Me.lblCHRONICEPP.Text = "Chronic (EPP)"
        Me.txtCHRONICEPP.Name = "txtCHRONICEPP"
        Me.txtCHRONICEPP.ReadOnly = True
        Me.txtCHRONICEPP.Size = New System.Drawing.Size(110, 20)
        Me.Label20.AutoSize = True
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Chronic (DAP)"
        Me.txtCHRONICDAP.Name = "txtCHRONICDAP"
        Me.txtCHRONICDAP.ReadOnly = True
        Me.txtCHRONICDAP.Size = New System.Drawing.Size(110, 20)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 140)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Total Score"
        Me.txtTS.Location = New System.Drawing.Point(160, 137)
        Me.txtTS.Name = "txtTS"
        Me.txtTS.ReadOnly = True
        Me.txtTS.Size = New System.Drawing.Size(110, 20)
        Me.txtTS.TabIndex = 2
        Me.Button10.Location = New System.Drawing.Point(290, 136)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(150, 23)
        Me.Button10.TabIndex = 3
        Me.Button10.Text = "Calculate Scores"
        Me.btnScoreByPol.Location = New System.Drawing.Point(446, 136)
        Me.btnScoreByPol.Name = "btnScoreByPol"
        Me.btnScoreByPol.Size = New System.Drawing.Size(130, 23)
        Me.btnScoreByPol.TabIndex = 4
        Me.btnScoreByPol.Text = "Score by Pollutant..."
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(115, 432)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.TabIndex = 3
        Me.LinkLabel7.Text = "About prioritization"
        Me.Button23.Location = New System.Drawing.Point(10, 427)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(90, 23)
        Me.Button23.TabIndex = 4
        Me.Button23.Text = "Save"
        Me.TabPage16.Controls.Add(Me.lblFAC_PHASE)
        Me.TabPage16.Controls.Add(Me.cbxFAC_PHASE)
        Me.TabPage16.Controls.Add(Me.lblFEE_CAT)
        Me.TabPage16.Controls.Add(Me.cbxFEE_CAT)
        Me.TabPage16.Controls.Add(Me.Label24)
        Me.TabPage16.Controls.Add(Me.cbxFAC_FORECAST)
        Me.TabPage16.Controls.Add(Me.Label25)
        Me.TabPage16.Controls.Add(Me.cbxPRIORITY)
        Me.TabPage16.Controls.Add(Me.Label26)
        Me.TabPage16.Controls.Add(Me.cbxINDUSTRYWIDE)
        Me.TabPage16.Controls.Add(Me.Label27)
        Me.TabPage16.Controls.Add(Me.cbxSMALL_COMM)
        Me.TabPage16.Controls.Add(Me.Label28)
        Me.TabPage16.Controls.Add(Me.cbxFAC_LOC_ONLY)
        Me.TabPage16.Controls.Add(Me.Label29)
        Me.TabPage16.Controls.Add(Me.cbxMAINTAINED)
        Me.TabPage16.Controls.Add(Me.Label30)
        Me.TabPage16.Controls.Add(Me.cbxCHAPIS)
        Me.TabPage16.Controls.Add(Me.Label31)
        Me.TabPage16.Controls.Add(Me.cbxSMALL_BUS)
        Me.TabPage16.Controls.Add(Me.Label32)
        Me.TabPage16.Controls.Add(Me.txtEXEMPT)
        Me.TabPage16.Controls.Add(Me.lblCERR_CODE)
        Me.TabPage16.Controls.Add(Me.cbxCERR_CODE)
        Me.TabPage16.Controls.Add(Me.lblFAC_UPDATE)
        Me.TabPage16.Controls.Add(Me.cbxFAC_UPDATE)
        Me.TabPage16.Controls.Add(Me.lblVINTAGE_EMS)
        Me.TabPage16.Controls.Add(Me.txtVINTAGE_EMS)
        Me.TabPage16.Controls.Add(Me.lblVINTAGE_RISK)
        Me.TabPage16.Controls.Add(Me.txtVINTAGE_RISK)
        Me.TabPage16.Controls.Add(Me.lblVINTAGE_PS)
        Me.TabPage16.Controls.Add(Me.txtVINTAGE_PS)
        Me.TabPage16.Controls.Add(Me.lblNUM_SCC)
        Me.TabPage16.Controls.Add(Me.txtNUM_SCC)
        Me.TabPage16.Controls.Add(Me.lblSIC_FEEREG)
        Me.TabPage16.Controls.Add(Me.txtSIC_FEEREG)
        Me.TabPage16.Controls.Add(Me.Button11)
        Me.TabPage16.Controls.Add(Me.GroupBox12)
        Me.TabPage16.Controls.Add(Me.Button21)
        Me.TabPage16.Controls.Add(Me.LinkLabel5)
        Me.TabPage16.AutoScroll = True
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(748, 603)
        Me.TabPage16.Text = "Fees & Reporting"
        Me.lblFAC_PHASE.AutoSize = True
        Me.lblFAC_PHASE.Location = New System.Drawing.Point(18, 15)
        Me.lblFAC_PHASE.Name = "lblFAC_PHASE"
        Me.lblFAC_PHASE.Text = "Facility Phase"
        Me.cbxFAC_PHASE.Items.AddRange(New Object() {"P1 - 1st Phase, >=25 TPY or Tox. Inv. Fac.", "P2 - 2nd Phase, >=10 TPY & <25TPY Fac.", "P3 - 3rd Phase, <10 TPY"})
        Me.cbxFAC_PHASE.Location = New System.Drawing.Point(168, 12)
        Me.cbxFAC_PHASE.Name = "cbxFAC_PHASE"
        Me.cbxFAC_PHASE.Size = New System.Drawing.Size(300, 20)
        Me.cbxFAC_PHASE.TabIndex = 1
        Me.lblFEE_CAT.AutoSize = True
        Me.lblFEE_CAT.Location = New System.Drawing.Point(18, 42)
        Me.lblFEE_CAT.Name = "lblFEE_CAT"
        Me.lblFEE_CAT.Text = "Fee Category"
        Me.cbxFEE_CAT.Items.AddRange(New Object() {"A  Prioritization score >10.0", "B  HRA >= 10 and less than 50", "C  HRA>= 50 and less than 100", "D  HRA >= 100", "E  Unprioritized (new facility)", "F  HRA >= 1 and less than 10", "G  Exempt", "H  Exempt, HRA < 1", "I  Industrywide facility", "M  Out, de minimus", "O  Out of business", "P  Exempt, prioritization score <1.0", "U  District updat facility - Prioritization Score greater than 1 and <=10"})
        Me.cbxFEE_CAT.Location = New System.Drawing.Point(168, 39)
        Me.cbxFEE_CAT.Name = "cbxFEE_CAT"
        Me.cbxFEE_CAT.Size = New System.Drawing.Size(430, 20)
        Me.cbxFEE_CAT.TabIndex = 3
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(18, 69)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Forecast"
        Me.cbxFAC_FORECAST.Items.AddRange(New Object() {"N - NSR Facility"})
        Me.cbxFAC_FORECAST.Location = New System.Drawing.Point(168, 66)
        Me.cbxFAC_FORECAST.Name = "cbxFAC_FORECAST"
        Me.cbxFAC_FORECAST.Size = New System.Drawing.Size(150, 20)
        Me.cbxFAC_FORECAST.TabIndex = 5
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(18, 96)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Priority"
        Me.cbxPRIORITY.Items.AddRange(New Object() {"H - High", "I - Intermediate", "L - Low"})
        Me.cbxPRIORITY.Location = New System.Drawing.Point(168, 93)
        Me.cbxPRIORITY.Name = "cbxPRIORITY"
        Me.cbxPRIORITY.Size = New System.Drawing.Size(150, 20)
        Me.cbxPRIORITY.TabIndex = 7
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(18, 123)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Industrywide"
        Me.cbxINDUSTRYWIDE.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxINDUSTRYWIDE.Location = New System.Drawing.Point(168, 120)
        Me.cbxINDUSTRYWIDE.Name = "cbxINDUSTRYWIDE"
        Me.cbxINDUSTRYWIDE.Size = New System.Drawing.Size(70, 20)
        Me.cbxINDUSTRYWIDE.TabIndex = 9
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(18, 150)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Small Community"
        Me.cbxSMALL_COMM.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxSMALL_COMM.Location = New System.Drawing.Point(168, 147)
        Me.cbxSMALL_COMM.Name = "cbxSMALL_COMM"
        Me.cbxSMALL_COMM.Size = New System.Drawing.Size(70, 20)
        Me.cbxSMALL_COMM.TabIndex = 11
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(18, 177)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Facility Location Only"
        Me.cbxFAC_LOC_ONLY.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxFAC_LOC_ONLY.Location = New System.Drawing.Point(168, 174)
        Me.cbxFAC_LOC_ONLY.Name = "cbxFAC_LOC_ONLY"
        Me.cbxFAC_LOC_ONLY.Size = New System.Drawing.Size(70, 20)
        Me.cbxFAC_LOC_ONLY.TabIndex = 13
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(18, 204)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Maintained"
        Me.cbxMAINTAINED.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxMAINTAINED.Location = New System.Drawing.Point(168, 201)
        Me.cbxMAINTAINED.Name = "cbxMAINTAINED"
        Me.cbxMAINTAINED.Size = New System.Drawing.Size(70, 20)
        Me.cbxMAINTAINED.TabIndex = 15
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(18, 231)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "CHAPIS"
        Me.cbxCHAPIS.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxCHAPIS.Location = New System.Drawing.Point(168, 228)
        Me.cbxCHAPIS.Name = "cbxCHAPIS"
        Me.cbxCHAPIS.Size = New System.Drawing.Size(70, 20)
        Me.cbxCHAPIS.TabIndex = 17
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(18, 258)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "Small Business"
        Me.cbxSMALL_BUS.Items.AddRange(New Object() {"Yes", "No"})
        Me.cbxSMALL_BUS.Location = New System.Drawing.Point(168, 255)
        Me.cbxSMALL_BUS.Name = "cbxSMALL_BUS"
        Me.cbxSMALL_BUS.Size = New System.Drawing.Size(70, 20)
        Me.cbxSMALL_BUS.TabIndex = 19
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(18, 285)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Exempt"
        Me.txtEXEMPT.Location = New System.Drawing.Point(168, 282)
        Me.txtEXEMPT.MaxLength = 1
        Me.txtEXEMPT.Name = "txtEXEMPT"
        Me.txtEXEMPT.Size = New System.Drawing.Size(70, 20)
        Me.txtEXEMPT.TabIndex = 21
        Me.lblCERR_CODE.AutoSize = True
        Me.lblCERR_CODE.Location = New System.Drawing.Point(18, 312)
        Me.lblCERR_CODE.Name = "lblCERR_CODE"
        Me.lblCERR_CODE.Text = "Error Code"
        Me.cbxCERR_CODE.Items.AddRange(New Object() {"A", "B"})
        Me.cbxCERR_CODE.Location = New System.Drawing.Point(168, 309)
        Me.cbxCERR_CODE.Name = "cbxCERR_CODE"
        Me.cbxCERR_CODE.Size = New System.Drawing.Size(70, 20)
        Me.cbxCERR_CODE.TabIndex = 23
        Me.lblFAC_UPDATE.AutoSize = True
        Me.lblFAC_UPDATE.Location = New System.Drawing.Point(18, 339)
        Me.lblFAC_UPDATE.Name = "lblFAC_UPDATE"
        Me.lblFAC_UPDATE.Text = "Update Type"
        Me.cbxFAC_UPDATE.Items.AddRange(New Object() {"SIP: SIP facility", "ANN: Annual Update", "AB2588: AB2588 Update", "CHS: CHAPIS Update", "ALM: Almanac Update"})
        Me.cbxFAC_UPDATE.Location = New System.Drawing.Point(168, 336)
        Me.cbxFAC_UPDATE.Name = "cbxFAC_UPDATE"
        Me.cbxFAC_UPDATE.Size = New System.Drawing.Size(200, 20)
        Me.cbxFAC_UPDATE.TabIndex = 25
        Me.lblVINTAGE_EMS.AutoSize = True
        Me.lblVINTAGE_EMS.Location = New System.Drawing.Point(18, 366)
        Me.lblVINTAGE_EMS.Name = "lblVINTAGE_EMS"
        Me.lblVINTAGE_EMS.Text = "Emissions Vintage"
        Me.txtVINTAGE_EMS.Location = New System.Drawing.Point(168, 363)
        Me.txtVINTAGE_EMS.Name = "txtVINTAGE_EMS"
        Me.txtVINTAGE_EMS.Size = New System.Drawing.Size(70, 20)
        Me.txtVINTAGE_EMS.TabIndex = 27
        Me.lblVINTAGE_RISK.AutoSize = True
        Me.lblVINTAGE_RISK.Location = New System.Drawing.Point(18, 393)
        Me.lblVINTAGE_RISK.Name = "lblVINTAGE_RISK"
        Me.lblVINTAGE_RISK.Text = "Risk Vintage"
        Me.txtVINTAGE_RISK.Location = New System.Drawing.Point(168, 390)
        Me.txtVINTAGE_RISK.Name = "txtVINTAGE_RISK"
        Me.txtVINTAGE_RISK.Size = New System.Drawing.Size(70, 20)
        Me.txtVINTAGE_RISK.TabIndex = 29
        Me.lblVINTAGE_PS.AutoSize = True
        Me.lblVINTAGE_PS.Location = New System.Drawing.Point(18, 420)
        Me.lblVINTAGE_PS.Name = "lblVINTAGE_PS"
        Me.lblVINTAGE_PS.Text = "Priority Score Vintage"
        Me.txtVINTAGE_PS.Location = New System.Drawing.Point(168, 417)
        Me.txtVINTAGE_PS.Name = "txtVINTAGE_PS"
        Me.txtVINTAGE_PS.Size = New System.Drawing.Size(70, 20)
        Me.txtVINTAGE_PS.TabIndex = 31
        Me.lblNUM_SCC.AutoSize = True
        Me.lblNUM_SCC.Location = New System.Drawing.Point(18, 447)
        Me.lblNUM_SCC.Name = "lblNUM_SCC"
        Me.lblNUM_SCC.Text = "Number of SCCs"
        Me.txtNUM_SCC.Location = New System.Drawing.Point(168, 444)
        Me.txtNUM_SCC.Name = "txtNUM_SCC"
        Me.txtNUM_SCC.Size = New System.Drawing.Size(70, 20)
        Me.txtNUM_SCC.TabIndex = 33
        Me.lblSIC_FEEREG.AutoSize = True
        Me.lblSIC_FEEREG.Location = New System.Drawing.Point(18, 474)
        Me.lblSIC_FEEREG.Name = "lblSIC_FEEREG"
        Me.lblSIC_FEEREG.Text = "SIC for Fee Regulation"
        Me.txtSIC_FEEREG.Location = New System.Drawing.Point(168, 471)
        Me.txtSIC_FEEREG.Name = "txtSIC_FEEREG"
        Me.txtSIC_FEEREG.Size = New System.Drawing.Size(70, 20)
        Me.txtSIC_FEEREG.TabIndex = 35
        Me.Button11.Location = New System.Drawing.Point(244, 470)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(110, 23)
        Me.Button11.TabIndex = 36
        Me.Button11.Text = "Select SIC..."
        Me.GroupBox12.Controls.Add(Me.Label21)
        Me.GroupBox12.Controls.Add(Me.txtHRA_CAN)
        Me.GroupBox12.Controls.Add(Me.Label22)
        Me.GroupBox12.Controls.Add(Me.txtCHRONIC_HI)
        Me.GroupBox12.Controls.Add(Me.Label23)
        Me.GroupBox12.Controls.Add(Me.txtACUTE_HI)
        Me.GroupBox12.Location = New System.Drawing.Point(470, 100)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(260, 110)
        Me.GroupBox12.TabIndex = 37
        Me.GroupBox12.Text = "Health Risk Assessment"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 25)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Cancer Risk (per million)"
        Me.txtHRA_CAN.Location = New System.Drawing.Point(160, 22)
        Me.txtHRA_CAN.Name = "txtHRA_CAN"
        Me.txtHRA_CAN.Size = New System.Drawing.Size(80, 20)
        Me.txtHRA_CAN.TabIndex = 1
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 52)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Chronic Hazard Index"
        Me.txtCHRONIC_HI.Location = New System.Drawing.Point(160, 49)
        Me.txtCHRONIC_HI.Name = "txtCHRONIC_HI"
        Me.txtCHRONIC_HI.Size = New System.Drawing.Size(80, 20)
        Me.txtCHRONIC_HI.TabIndex = 3
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 79)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Acute Hazard Index"
        Me.txtACUTE_HI.Location = New System.Drawing.Point(160, 76)
        Me.txtACUTE_HI.Name = "txtACUTE_HI"
        Me.txtACUTE_HI.Size = New System.Drawing.Size(80, 20)
        Me.txtACUTE_HI.TabIndex = 5
        Me.Button21.Location = New System.Drawing.Point(10, 506)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(90, 23)
        Me.Button21.TabIndex = 38
        Me.Button21.Text = "Save"
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(115, 511)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.TabIndex = 39
        Me.LinkLabel5.Text = "Field descriptions"
        Me.TabPage17.Controls.Add(Me.GroupBox13)
        Me.TabPage17.Controls.Add(Me.GroupBox14)
        Me.TabPage17.Controls.Add(Me.Button22)
        Me.TabPage17.Controls.Add(Me.LinkLabel6)
        Me.TabPage17.AutoScroll = True
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(748, 603)
        Me.TabPage17.Text = "Additional Info"
        Me.GroupBox13.Controls.Add(Me.lblFACD1)
        Me.GroupBox13.Controls.Add(Me.txtFACD1)
        Me.GroupBox13.Controls.Add(Me.lblFACD2)
        Me.GroupBox13.Controls.Add(Me.txtFACD2)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(600, 85)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.Text = "Facility Descriptions"
        Me.lblFACD1.AutoSize = True
        Me.lblFACD1.Location = New System.Drawing.Point(10, 25)
        Me.lblFACD1.Name = "lblFACD1"
        Me.lblFACD1.Text = "Description 1"
        Me.txtFACD1.Location = New System.Drawing.Point(150, 22)
        Me.txtFACD1.MaxLength = 40
        Me.txtFACD1.Name = "txtFACD1"
        Me.txtFACD1.Size = New System.Drawing.Size(400, 20)
        Me.txtFACD1.TabIndex = 1
        Me.lblFACD2.AutoSize = True
        Me.lblFACD2.Location = New System.Drawing.Point(10, 52)
        Me.lblFACD2.Name = "lblFACD2"
        Me.lblFACD2.Text = "Description 2"
        Me.txtFACD2.Location = New System.Drawing.Point(150, 49)
        Me.txtFACD2.MaxLength = 40
        Me.txtFACD2.Name = "txtFACD2"
        Me.txtFACD2.Size = New System.Drawing.Size(400, 20)
        Me.txtFACD2.TabIndex = 3
        Me.GroupBox14.Controls.Add(Me.txtMEMO_FAC)
        Me.GroupBox14.Location = New System.Drawing.Point(8, 99)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(600, 150)
        Me.GroupBox14.TabIndex = 1
        Me.GroupBox14.Text = "Notes"
        Me.txtMEMO_FAC.Location = New System.Drawing.Point(10, 20)
        Me.txtMEMO_FAC.Multiline = True
        Me.txtMEMO_FAC.Name = "txtMEMO_FAC"
        Me.txtMEMO_FAC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMEMO_FAC.Size = New System.Drawing.Size(580, 120)
        Me.txtMEMO_FAC.TabIndex = 0
        Me.Button22.Location = New System.Drawing.Point(10, 262)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(90, 23)
        Me.Button22.TabIndex = 2
        Me.Button22.Text = "Save"
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(115, 267)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.TabIndex = 3
        Me.LinkLabel6.Text = "Field descriptions"
        Me.TabPage18.Controls.Add(Me.Label33)
        Me.TabPage18.Controls.Add(Me.txtFACU_D)
        Me.TabPage18.Controls.Add(Me.Label34)
        Me.TabPage18.Controls.Add(Me.txtByUser)
        Me.TabPage18.AutoScroll = True
        Me.TabPage18.Location = New System.Drawing.Point(4, 22)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(748, 603)
        Me.TabPage18.Text = "Last Updated"
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(18, 18)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Last Updated"
        Me.txtFACU_D.Location = New System.Drawing.Point(158, 15)
        Me.txtFACU_D.Name = "txtFACU_D"
        Me.txtFACU_D.ReadOnly = True
        Me.txtFACU_D.Size = New System.Drawing.Size(160, 20)
        Me.txtFACU_D.TabIndex = 1
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(18, 45)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Updated By"
        Me.txtByUser.Location = New System.Drawing.Point(158, 42)
        Me.txtByUser.Name = "txtByUser"
        Me.txtByUser.ReadOnly = True
        Me.txtByUser.Size = New System.Drawing.Size(160, 20)
        Me.txtByUser.TabIndex = 3
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.TextBox11)
        Me.Panel1.Controls.Add(Me.TextBox12)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 10)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(10, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox2.Location = New System.Drawing.Point(0, 0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(10, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox3.Location = New System.Drawing.Point(0, 0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(10, 20)
        Me.TextBox3.TabIndex = 2
        Me.TextBox4.Location = New System.Drawing.Point(0, 0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(10, 20)
        Me.TextBox4.TabIndex = 3
        Me.TextBox5.Location = New System.Drawing.Point(0, 0)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(10, 20)
        Me.TextBox5.TabIndex = 4
        Me.TextBox6.Location = New System.Drawing.Point(0, 0)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(10, 20)
        Me.TextBox6.TabIndex = 5
        Me.TextBox7.Location = New System.Drawing.Point(0, 0)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(10, 20)
        Me.TextBox7.TabIndex = 6
        Me.TextBox8.Location = New System.Drawing.Point(0, 0)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(10, 20)
        Me.TextBox8.TabIndex = 7
        Me.TextBox9.Location = New System.Drawing.Point(0, 0)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(10, 20)
        Me.TextBox9.TabIndex = 8
        Me.TextBox10.Location = New System.Drawing.Point(0, 0)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(10, 20)
        Me.TextBox10.TabIndex = 9
        Me.TextBox11.Location = New System.Drawing.Point(0, 0)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(10, 20)
        Me.TextBox11.TabIndex = 10
        Me.TextBox12.Location = New System.Drawing.Point(0, 0)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(10, 20)
        Me.TextBox12.TabIndex = 11
        '
        'FacDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FacDataEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Facility Data Entry"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblConvNAD27UTM As System.Windows.Forms.Label
    Friend WithEvents lblConvNAD83UTM As System.Windows.Forms.Label
    Friend WithEvents lblConvNAD83LL As System.Windows.Forms.Label
    Friend WithEvents lblConvNAD27LL As System.Windows.Forms.Label
    Friend WithEvents lblConvWGS84LL As System.Windows.Forms.Label
    Friend WithEvents lblConvWGS84UTM As System.Windows.Forms.Label
End Class
