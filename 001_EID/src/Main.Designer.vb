Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentProjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRP1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRP2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRP3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRP4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InputEditDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacilityAndEmissionDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AreawideRegionalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceptorsegSchoolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFromCEIDARS25TransactionFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFromHARPDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFromExcelxlsFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QueryDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmissionSummariesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AreaSourcesEmissionReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.QualityAssuranceReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrioritizationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToCEIDARS25TransactionFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToHARPDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddProjectToZipArchiveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeoTranCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseUtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompactAndRepairDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SQLViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpgradeDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateAUserDefinedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacilityListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PollutantListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceptorListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutEmissionInventoryModuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TreeViewProjectView = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 496)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 14, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(700, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(120, 17)
        Me.StatusLabel.Text = "ToolStripStatusLabel1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.InputEditDataToolStripMenuItem, Me.QueryDataToolStripMenuItem, Me.CreateReportsToolStripMenuItem, Me.OutputDataToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(3, 1, 0, 1)
        Me.MenuStrip1.Size = New System.Drawing.Size(700, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectToolStripMenuItem, Me.OpenProjectToolStripMenuItem, Me.CloseProjectToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseTabToolStripMenuItem, Me.CloseAllTabsToolStripMenuItem, Me.ToolStripSeparator2, Me.RecentProjectsToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 22)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewProjectToolStripMenuItem
        '
        Me.NewProjectToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewProjectToolStripMenuItem.Name = "NewProjectToolStripMenuItem"
        Me.NewProjectToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.NewProjectToolStripMenuItem.Text = "&New Project"
        '
        'OpenProjectToolStripMenuItem
        '
        Me.OpenProjectToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenProjectToolStripMenuItem.Name = "OpenProjectToolStripMenuItem"
        Me.OpenProjectToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.OpenProjectToolStripMenuItem.Text = "&Open Project"
        '
        'CloseProjectToolStripMenuItem
        '
        Me.CloseProjectToolStripMenuItem.Name = "CloseProjectToolStripMenuItem"
        Me.CloseProjectToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CloseProjectToolStripMenuItem.Text = "&Close Project"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(152, 6)
        '
        'CloseTabToolStripMenuItem
        '
        Me.CloseTabToolStripMenuItem.Name = "CloseTabToolStripMenuItem"
        Me.CloseTabToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CloseTabToolStripMenuItem.Text = "Close &Tab"
        '
        'CloseAllTabsToolStripMenuItem
        '
        Me.CloseAllTabsToolStripMenuItem.Name = "CloseAllTabsToolStripMenuItem"
        Me.CloseAllTabsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CloseAllTabsToolStripMenuItem.Text = "Close &All Tabs"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        '
        'RecentProjectsToolStripMenuItem
        '
        Me.RecentProjectsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRP1, Me.mnuRP2, Me.mnuRP3, Me.mnuRP4})
        Me.RecentProjectsToolStripMenuItem.Name = "RecentProjectsToolStripMenuItem"
        Me.RecentProjectsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.RecentProjectsToolStripMenuItem.Text = "&Recent Projects"
        '
        'mnuRP1
        '
        Me.mnuRP1.Name = "mnuRP1"
        Me.mnuRP1.Size = New System.Drawing.Size(80, 22)
        Me.mnuRP1.Text = "&1"
        '
        'mnuRP2
        '
        Me.mnuRP2.Name = "mnuRP2"
        Me.mnuRP2.Size = New System.Drawing.Size(80, 22)
        Me.mnuRP2.Text = "&2"
        '
        'mnuRP3
        '
        Me.mnuRP3.Name = "mnuRP3"
        Me.mnuRP3.Size = New System.Drawing.Size(80, 22)
        Me.mnuRP3.Text = "&3"
        '
        'mnuRP4
        '
        Me.mnuRP4.Name = "mnuRP4"
        Me.mnuRP4.Size = New System.Drawing.Size(80, 22)
        Me.mnuRP4.Text = "&4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(152, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProjectViewToolStripMenuItem, Me.StartPageToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'ProjectViewToolStripMenuItem
        '
        Me.ProjectViewToolStripMenuItem.Checked = True
        Me.ProjectViewToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ProjectViewToolStripMenuItem.Name = "ProjectViewToolStripMenuItem"
        Me.ProjectViewToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ProjectViewToolStripMenuItem.Text = "&Project View"
        '
        'StartPageToolStripMenuItem
        '
        Me.StartPageToolStripMenuItem.Name = "StartPageToolStripMenuItem"
        Me.StartPageToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.StartPageToolStripMenuItem.Text = "&Start Page"
        '
        'InputEditDataToolStripMenuItem
        '
        Me.InputEditDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacilityAndEmissionDataToolStripMenuItem, Me.AreawideRegionalToolStripMenuItem, Me.ReceptorsegSchoolsToolStripMenuItem, Me.ToolStripSeparator4, Me.ImportDataToolStripMenuItem})
        Me.InputEditDataToolStripMenuItem.Name = "InputEditDataToolStripMenuItem"
        Me.InputEditDataToolStripMenuItem.Size = New System.Drawing.Size(93, 22)
        Me.InputEditDataToolStripMenuItem.Text = "&Add/Edit Data"
        '
        'FacilityAndEmissionDataToolStripMenuItem
        '
        Me.FacilityAndEmissionDataToolStripMenuItem.Name = "FacilityAndEmissionDataToolStripMenuItem"
        Me.FacilityAndEmissionDataToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.FacilityAndEmissionDataToolStripMenuItem.Text = "&Facility and Emission Data"
        '
        'AreawideRegionalToolStripMenuItem
        '
        Me.AreawideRegionalToolStripMenuItem.Name = "AreawideRegionalToolStripMenuItem"
        Me.AreawideRegionalToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.AreawideRegionalToolStripMenuItem.Text = "&Areawide (Regional) Source Data"
        '
        'ReceptorsegSchoolsToolStripMenuItem
        '
        Me.ReceptorsegSchoolsToolStripMenuItem.Name = "ReceptorsegSchoolsToolStripMenuItem"
        Me.ReceptorsegSchoolsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ReceptorsegSchoolsToolStripMenuItem.Text = "Receptor Data (e.g., Schools)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(243, 6)
        '
        'ImportDataToolStripMenuItem
        '
        Me.ImportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFromCEIDARS25TransactionFileToolStripMenuItem, Me.ImportFromHARPDatabaseToolStripMenuItem, Me.ImportFromExcelxlsFileToolStripMenuItem})
        Me.ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        Me.ImportDataToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ImportDataToolStripMenuItem.Text = "&Import Data"
        '
        'ImportFromCEIDARS25TransactionFileToolStripMenuItem
        '
        Me.ImportFromCEIDARS25TransactionFileToolStripMenuItem.Name = "ImportFromCEIDARS25TransactionFileToolStripMenuItem"
        Me.ImportFromCEIDARS25TransactionFileToolStripMenuItem.Size = New System.Drawing.Size(325, 22)
        Me.ImportFromCEIDARS25TransactionFileToolStripMenuItem.Text = "Import from HARP CEIDARS 2.5 Transaction File"
        '
        'ImportFromHARPDatabaseToolStripMenuItem
        '
        Me.ImportFromHARPDatabaseToolStripMenuItem.Name = "ImportFromHARPDatabaseToolStripMenuItem"
        Me.ImportFromHARPDatabaseToolStripMenuItem.Size = New System.Drawing.Size(325, 22)
        Me.ImportFromHARPDatabaseToolStripMenuItem.Text = "Import from HARP Database"
        '
        'ImportFromExcelxlsFileToolStripMenuItem
        '
        Me.ImportFromExcelxlsFileToolStripMenuItem.Name = "ImportFromExcelxlsFileToolStripMenuItem"
        Me.ImportFromExcelxlsFileToolStripMenuItem.Size = New System.Drawing.Size(325, 22)
        Me.ImportFromExcelxlsFileToolStripMenuItem.Text = "Import from Excel file"
        Me.ImportFromExcelxlsFileToolStripMenuItem.ToolTipText = ".xls & .xlsx files can be imported"
        '
        'QueryDataToolStripMenuItem
        '
        Me.QueryDataToolStripMenuItem.Name = "QueryDataToolStripMenuItem"
        Me.QueryDataToolStripMenuItem.Size = New System.Drawing.Size(78, 22)
        Me.QueryDataToolStripMenuItem.Text = "&Query Data"
        '
        'CreateReportsToolStripMenuItem
        '
        Me.CreateReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmissionSummariesToolStripMenuItem, Me.AreaSourcesEmissionReportToolStripMenuItem, Me.ToolStripSeparator9, Me.QualityAssuranceReportToolStripMenuItem, Me.ToolStripSeparator8, Me.PrioritizationToolStripMenuItem})
        Me.CreateReportsToolStripMenuItem.Name = "CreateReportsToolStripMenuItem"
        Me.CreateReportsToolStripMenuItem.Size = New System.Drawing.Size(96, 22)
        Me.CreateReportsToolStripMenuItem.Text = "&Create Reports"
        '
        'EmissionSummariesToolStripMenuItem
        '
        Me.EmissionSummariesToolStripMenuItem.Name = "EmissionSummariesToolStripMenuItem"
        Me.EmissionSummariesToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.EmissionSummariesToolStripMenuItem.Text = "&Facility Emissions Report"
        Me.EmissionSummariesToolStripMenuItem.ToolTipText = "Facility, Process, and Compare Two Years report"
        '
        'AreaSourcesEmissionReportToolStripMenuItem
        '
        Me.AreaSourcesEmissionReportToolStripMenuItem.Name = "AreaSourcesEmissionReportToolStripMenuItem"
        Me.AreaSourcesEmissionReportToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.AreaSourcesEmissionReportToolStripMenuItem.Text = "&Areawide Source Emissions Report"
        Me.AreaSourcesEmissionReportToolStripMenuItem.ToolTipText = "Area Sources Emission and Compare Two Years report"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(252, 6)
        '
        'QualityAssuranceReportToolStripMenuItem
        '
        Me.QualityAssuranceReportToolStripMenuItem.Name = "QualityAssuranceReportToolStripMenuItem"
        Me.QualityAssuranceReportToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.QualityAssuranceReportToolStripMenuItem.Text = "&Quality Assurance Report"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(252, 6)
        '
        'PrioritizationToolStripMenuItem
        '
        Me.PrioritizationToolStripMenuItem.Name = "PrioritizationToolStripMenuItem"
        Me.PrioritizationToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.PrioritizationToolStripMenuItem.Text = "&Prioritization"
        Me.PrioritizationToolStripMenuItem.ToolTipText = "Calculate prioritization scores, save to database, and generate reports."
        '
        'OutputDataToolStripMenuItem
        '
        Me.OutputDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToCEIDARS25TransactionFileToolStripMenuItem, Me.ExportToHARPDatabaseToolStripMenuItem, Me.ExportDataForAirDispersionAnalysisToolStripMenuItem})
        Me.OutputDataToolStripMenuItem.Name = "OutputDataToolStripMenuItem"
        Me.OutputDataToolStripMenuItem.Size = New System.Drawing.Size(79, 22)
        Me.OutputDataToolStripMenuItem.Text = "&Export Data"
        '
        'ExportToCEIDARS25TransactionFileToolStripMenuItem
        '
        Me.ExportToCEIDARS25TransactionFileToolStripMenuItem.Name = "ExportToCEIDARS25TransactionFileToolStripMenuItem"
        Me.ExportToCEIDARS25TransactionFileToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ExportToCEIDARS25TransactionFileToolStripMenuItem.Text = "Export Data to HARP CEIDARS 2.5 Transaction File"
        '
        'ExportToHARPDatabaseToolStripMenuItem
        '
        Me.ExportToHARPDatabaseToolStripMenuItem.Name = "ExportToHARPDatabaseToolStripMenuItem"
        Me.ExportToHARPDatabaseToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ExportToHARPDatabaseToolStripMenuItem.Text = "Export Data to HARP Database"
        '
        'ExportDataForAirDispersionAnalysisToolStripMenuItem
        '
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem.Enabled = False
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem.Name = "ExportDataForAirDispersionAnalysisToolStripMenuItem"
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem.Size = New System.Drawing.Size(334, 22)
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem.Text = "Export Data for &Air Dispersion Analysis"
        Me.ExportDataForAirDispersionAnalysisToolStripMenuItem.Visible = False
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddProjectToZipArchiveToolStripMenuItem1, Me.GeoTranCalculatorToolStripMenuItem, Me.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1, Me.DatabaseUtilitiesToolStripMenuItem, Me.CreateAUserDefinedListToolStripMenuItem, Me.ToolStripSeparator5, Me.SettingsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(47, 22)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'AddProjectToZipArchiveToolStripMenuItem1
        '
        Me.AddProjectToZipArchiveToolStripMenuItem1.Name = "AddProjectToZipArchiveToolStripMenuItem1"
        Me.AddProjectToZipArchiveToolStripMenuItem1.Size = New System.Drawing.Size(310, 22)
        Me.AddProjectToZipArchiveToolStripMenuItem1.Text = "Add Project to Zip Archive"
        '
        'GeoTranCalculatorToolStripMenuItem
        '
        Me.GeoTranCalculatorToolStripMenuItem.Name = "GeoTranCalculatorToolStripMenuItem"
        Me.GeoTranCalculatorToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.GeoTranCalculatorToolStripMenuItem.Text = "GeoTranslator"
        '
        'ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1
        '
        Me.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1.Name = "ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1"
        Me.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1.Size = New System.Drawing.Size(310, 22)
        Me.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1.Text = "Validate a HARP CEIDARS 2.5 Transaction File"
        '
        'DatabaseUtilitiesToolStripMenuItem
        '
        Me.DatabaseUtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupDatabaseToolStripMenuItem, Me.ChangeDatabaseToolStripMenuItem, Me.CompactAndRepairDatabaseToolStripMenuItem, Me.SQLViewerToolStripMenuItem, Me.DatabaseInformationToolStripMenuItem, Me.UpgradeDatabaseToolStripMenuItem, Me.ConvertDatabaseToolStripMenuItem})
        Me.DatabaseUtilitiesToolStripMenuItem.Name = "DatabaseUtilitiesToolStripMenuItem"
        Me.DatabaseUtilitiesToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.DatabaseUtilitiesToolStripMenuItem.Text = "Database Utilities"
        '
        'BackupDatabaseToolStripMenuItem
        '
        Me.BackupDatabaseToolStripMenuItem.Name = "BackupDatabaseToolStripMenuItem"
        Me.BackupDatabaseToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.BackupDatabaseToolStripMenuItem.Text = "&Backup Database"
        '
        'ChangeDatabaseToolStripMenuItem
        '
        Me.ChangeDatabaseToolStripMenuItem.Name = "ChangeDatabaseToolStripMenuItem"
        Me.ChangeDatabaseToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ChangeDatabaseToolStripMenuItem.Text = "&Change Database"
        '
        'CompactAndRepairDatabaseToolStripMenuItem
        '
        Me.CompactAndRepairDatabaseToolStripMenuItem.Name = "CompactAndRepairDatabaseToolStripMenuItem"
        Me.CompactAndRepairDatabaseToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.CompactAndRepairDatabaseToolStripMenuItem.Text = "Compact and &Repair Database"
        '
        'SQLViewerToolStripMenuItem
        '
        Me.SQLViewerToolStripMenuItem.Name = "SQLViewerToolStripMenuItem"
        Me.SQLViewerToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.SQLViewerToolStripMenuItem.Text = "&SQL Viewer"
        '
        'DatabaseInformationToolStripMenuItem
        '
        Me.DatabaseInformationToolStripMenuItem.Name = "DatabaseInformationToolStripMenuItem"
        Me.DatabaseInformationToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.DatabaseInformationToolStripMenuItem.Text = "Get Database &Information"
        '
        'UpgradeDatabaseToolStripMenuItem
        '
        Me.UpgradeDatabaseToolStripMenuItem.Name = "UpgradeDatabaseToolStripMenuItem"
        Me.UpgradeDatabaseToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.UpgradeDatabaseToolStripMenuItem.Text = "&Upgrade Database"
        '
        'ConvertDatabaseToolStripMenuItem
        '
        Me.ConvertDatabaseToolStripMenuItem.Name = "ConvertDatabaseToolStripMenuItem"
        Me.ConvertDatabaseToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.ConvertDatabaseToolStripMenuItem.Text = "C&onvert Database to and from HARP 1.4"
        '
        'CreateAUserDefinedListToolStripMenuItem
        '
        Me.CreateAUserDefinedListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacilityListToolStripMenuItem, Me.PollutantListToolStripMenuItem, Me.ReceptorListToolStripMenuItem})
        Me.CreateAUserDefinedListToolStripMenuItem.Name = "CreateAUserDefinedListToolStripMenuItem"
        Me.CreateAUserDefinedListToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.CreateAUserDefinedListToolStripMenuItem.Text = "Create a User-Defined List"
        '
        'FacilityListToolStripMenuItem
        '
        Me.FacilityListToolStripMenuItem.Name = "FacilityListToolStripMenuItem"
        Me.FacilityListToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.FacilityListToolStripMenuItem.Text = "Create a &Facility List"
        '
        'PollutantListToolStripMenuItem
        '
        Me.PollutantListToolStripMenuItem.Name = "PollutantListToolStripMenuItem"
        Me.PollutantListToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.PollutantListToolStripMenuItem.Text = "Create a &Pollutant List"
        '
        'ReceptorListToolStripMenuItem
        '
        Me.ReceptorListToolStripMenuItem.Name = "ReceptorListToolStripMenuItem"
        Me.ReceptorListToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ReceptorListToolStripMenuItem.Text = "Create a &Receptor List"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(307, 6)
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(310, 22)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.ToolStripSeparator7, Me.CheckForUpdatesToolStripMenuItem, Me.ToolStripSeparator6, Me.AboutEmissionInventoryModuleToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(288, 22)
        Me.HelpToolStripMenuItem1.Text = "&Help"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(285, 6)
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for &Updates"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(285, 6)
        '
        'AboutEmissionInventoryModuleToolStripMenuItem
        '
        Me.AboutEmissionInventoryModuleToolStripMenuItem.Name = "AboutEmissionInventoryModuleToolStripMenuItem"
        Me.AboutEmissionInventoryModuleToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.AboutEmissionInventoryModuleToolStripMenuItem.Text = "&About HARP Emission Inventory Module"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowItemReorder = True
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(14, 14)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(700, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "New Project"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Open Project"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Checked = True
        Me.ToolStripButton3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Shows or Hides Project View"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(1, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(2, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(3, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(4, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(5, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(6, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(7, "CLSDFOLD.BMP")
        Me.ImageList1.Images.SetKeyName(8, "database.bmp")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(700, 447)
        Me.SplitContainer1.SplitterDistance = 132
        Me.SplitContainer1.TabIndex = 3
        '
        'TabControl2
        '
        Me.TabControl2.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(132, 447)
        Me.TabControl2.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TreeViewProjectView)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage1.Size = New System.Drawing.Size(124, 421)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Project View"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TreeViewProjectView
        '
        Me.TreeViewProjectView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewProjectView.Location = New System.Drawing.Point(2, 3)
        Me.TreeViewProjectView.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TreeViewProjectView.Name = "TreeViewProjectView"
        Me.TreeViewProjectView.Size = New System.Drawing.Size(120, 415)
        Me.TreeViewProjectView.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(564, 447)
        Me.Panel1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(564, 447)
        Me.TabControl1.TabIndex = 0
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 518)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HARP - Emission Inventory Module"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
