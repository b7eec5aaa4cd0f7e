Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ReceptorListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents CheckForUpdatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents AboutEmissionInventoryModuleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents AddProjectToZipArchiveToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents BackupDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangeDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CompactAndRepairDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DatabaseInformationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SQLViewerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UpgradeDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeoTranCalculatorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConvertDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportDataToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportFromCEIDARS25TransactionFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportFromHARPDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToCEIDARS25TransactionFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToHARPDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ImportFromExcelxlsFileToolStripMenuItem As ToolStripMenuItem
End Class
