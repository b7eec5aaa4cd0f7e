''' <summary>
''' Checks project-level behaviour by driving the shared EID module state and the application's
''' windows directly: creating, unloading and reloading a project, the new-project dialog, database
''' backup, the recent-project list, database version checks, query files in the project tree,
''' closing tabs, settings, the SQL viewer and replacing obsolete pollutant ids. Most tests start
''' with TestProject.Create, which returns the project file path and leaves that project loaded with
''' its database path in EID.CDatabase. Rows are then seeded with TestDb.Sql, and results are read
''' back from the database, the project's INI file or the main window's project tree. Dialogs.Answer
''' runs an action and takes one answer for each dialog it opens, given in the order the dialogs
''' appear. The state lives in shared members, so a test that changes one, such as the
''' compatible-version list, sets it back.
''' </summary>
Public Class ProjectTests

    <Fact>
    Public Sub NewProjectLoadsItsDatabases()
        Dim ProjectFile As String = TestProject.Create()
        Assert.True(EID.LoadProjectFlag)
        Assert.True(File.Exists(EID.CDatabase))
        ' CDatabase is held with backslash separators, so they are turned into forward slashes
        ' before it is compared with the Path.Combine result; the database is expected beside the
        ' project file under the name Test.mdb.
        Assert.Equal(Path.Combine(Path.GetDirectoryName(ProjectFile), "Test.mdb"), EID.CDatabase.Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub NewProjectDialogWritesTheProjectFileAndStampsTheDatabase()
        TestProject.Create()
        ' A GUID-named folder gives each run its own empty target, so the dialog never meets files
        ' left over from an earlier run.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "eidtest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim f As New EID.NewProject
        f.Show()
        f.TextBox1.Text = "Site"
        f.TextBox2.Text = Folder
        ' Button2 accepts the dialog; the assertions below expect Site.eid in the chosen folder,
        ' both database names and the CEIDARS marker in its INI sections, a BackupData folder, and
        ' the project tree root renamed to the new project.
        f.Button2.PerformClick()
        Dim SiteFile As String = Path.Combine(Folder, "Site.eid")
        Assert.Equal(SiteFile, EID.ProjectPath)
        Assert.Equal("Site.mdb", EID.INIRead(SiteFile, "EMISSION INVENTORY DATABASE", "Database", ""))
        Assert.Equal("UDSite.mdb", EID.INIRead(SiteFile, "USER DEFINED DATABASE", "Database", ""))
        Assert.Equal(EID.InstalledVersionCEIDARSTables, EID.INIRead(SiteFile, "EMISSION INVENTORY DATABASE", "CEIDARS", "?"))
        Assert.Equal("-1", EID.INIRead(SiteFile, "FACILITY", "CEIDARSOPT", ""))
        Assert.True(Directory.Exists(Path.Combine(Folder, "BackupData")))
        ' The new database must carry the installed health table version in VERSION_INFO;
        ' TestDb.Sql here returns the single value the SELECT yields.
        Assert.Equal(EID.InstalledHealthTableVersion, TestDb.Sql(Path.Combine(Folder, "Site.mdb"), "SELECT VALUE FROM VERSION_INFO WHERE PARAM='HealthTable'"))
        Assert.Equal("Project: Site", EID.FMain.TreeViewProjectView.Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub BackupCopiesTheDatabaseAndACancelledBackupCopiesNothing()
        TestProject.Create()
        Dim Backup As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "Saved.mdb")
        ' The file dialog is answered with Saved.mdb and the following message with OK; the backup
        ' must be a byte-for-byte copy of the live database.
        Dialogs.Answer(Sub() EID.BackupDatabase(), Dialogs.PickFile(Backup), Dialogs.Press(DialogResult.OK))
        Assert.Equal(File.ReadAllBytes(EID.CDatabase), File.ReadAllBytes(Backup))
        ' Cancel copies nothing under the suggested name and reports nothing.
        Dialogs.Answer(Sub() EID.BackupDatabase(), Dialogs.Press(DialogResult.Cancel))
        ' The checked name has no folder or extension, so it is looked up relative to the working
        ' directory.
        Assert.False(File.Exists(Path.GetFileNameWithoutExtension(EID.CDatabase) & "Backup" & Date.Today.ToShortDateString.Replace("/", "")))
    End Sub

    <Fact>
    Public Sub ReopenedProjectShowsItsCounts()
        Dim ProjectFile As String = TestProject.Create()
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR) VALUES (1, 100, 'SF', 'BA', 2020)")
        ' A PROCESS row whose FACID is 0 is counted in the tree as an areawide source, so this one
        ' row gives the "Areawide Sources: 1" asserted after the reload.
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR) VALUES (1, 0, 'SF', 'BA', 0, 1, 2020)")
        ' After the unload the flag is clear, and LoadProject has to rebuild the tree counts from
        ' the database; reopening also puts the project file into the first recent-project slot,
        ' RP1.
        EID.ProjectUnload()
        Assert.False(EID.LoadProjectFlag)
        EID.LoadProject(ProjectFile)
        Dim Data = EID.FMain.TreeViewProjectView.Nodes(1).Nodes
        Assert.Equal({"Facilities: 1", "Areawide Sources: 1", "Receptors: 0"}, {Data(0).Text, Data(1).Text, Data(2).Text})
        Assert.Equal(ProjectFile, EID.RP1)
    End Sub

    <Fact>
    Public Sub RecentProjectsMoveTheOpenedOneFirst()
        EID.RP1 = "A" : EID.RP2 = "B" : EID.RP3 = "C" : EID.RP4 = "D"
        EID.ProjectPath = "C"
        ' Opening C, which is already in the list, moves it to the front and keeps the others in
        ' order: A,B,C,D becomes C,A,B,D.
        EID.SortRecentProjects()
        Assert.Equal({"C", "A", "B", "D"}, {EID.RP1, EID.RP2, EID.RP3, EID.RP4})
        EID.ProjectPath = "E"
        ' Opening E, which is not in the list, pushes everything down one slot, so the last entry,
        ' D, drops out: C,A,B,D becomes E,C,A,B.
        EID.SortRecentProjects()
        Assert.Equal({"E", "C", "A", "B"}, {EID.RP1, EID.RP2, EID.RP3, EID.RP4})
    End Sub

    <Fact>
    Public Sub DatabaseVersionIsCheckedAgainstTheCompatibleList()
        Dim Saved As String = EID.CompatibleDataBaseVersion
        ' The compatible versions are a comma-separated list; 3 is in "2,3" and 4 is not, and an
        ' empty list accepts no version at all.
        EID.CompatibleDataBaseVersion = "2,3"
        Assert.True(EID.DatabaseCompat(3))
        Assert.False(EID.DatabaseCompat(4))
        EID.CompatibleDataBaseVersion = ""
        Assert.False(EID.DatabaseCompat(2))
        EID.CompatibleDataBaseVersion = Saved
    End Sub

    <Fact>
    Public Sub QueryFileIsAddedToAndRemovedFromTheProject()
        Dim ProjectFile As String = TestProject.Create()
        Dim Query As String = Path.Combine(Path.GetDirectoryName(ProjectFile), "q1.qry")
        File.WriteAllText(Query, "SELECT * FROM FACILITY")
        ' Only the file name, not its full path, is written to the Queries key, and it appears as
        ' the first child of tree node 2.
        EID.AddNodeSaveAs("QUERY", Query, False)
        Assert.Equal("q1.qry", EID.INIRead(ProjectFile, "EMISSION INVENTORY DATABASE", "Queries", ""))
        Assert.Equal("q1.qry", EID.FMain.TreeViewProjectView.Nodes(2).Nodes(0).Text)
        ' RemoveNode acts on the entry at nodeIndex; it clears the INI key and the tree node but
        ' leaves the .qry file on disk.
        EID.nodeIndex = 0
        EID.RemoveNode("QUERY")
        Assert.Equal("", EID.INIRead(ProjectFile, "EMISSION INVENTORY DATABASE", "Queries", "?"))
        Assert.Equal(0, EID.FMain.TreeViewProjectView.Nodes(2).Nodes.Count)
        Assert.True(File.Exists(Query))
    End Sub

    <Fact>
    Public Sub QueryAlreadyInTheProjectIsRefused()
        Dim ProjectFile As String = TestProject.Create()
        Dim Query As String = Path.Combine(Path.GetDirectoryName(ProjectFile), "q1.qry")
        File.WriteAllText(Query, "SELECT * FROM FACILITY")
        Dialogs.Answer(Sub() EID.AddNode("QUERY"), PickFile(Query))
        Dim Refusal As String = Nothing
        ' Adding the same file a second time must raise a dialog titled "Duplicate Filename
        ' Detected"; its title is captured and the dialog is closed with OK, leaving one entry in
        ' the INI and in the tree.
        Dialogs.Answer(Sub() EID.AddNode("QUERY"), PickFile(Query), Sub(f)
                                                                        Refusal = f.Text
                                                                        f.DialogResult = DialogResult.OK
                                                                    End Sub)
        Assert.Equal("Duplicate Filename Detected", Refusal)
        Assert.Equal("q1.qry", EID.INIRead(ProjectFile, "EMISSION INVENTORY DATABASE", "Queries", ""))
        Assert.Equal(1, EID.FMain.TreeViewProjectView.Nodes(2).Nodes.Count)
    End Sub

    <Fact>
    Public Sub CloseAllTabsEmptiesTheTabs()
        TestProject.Create()
        EID.AddStartTab("Start Page")
        Assert.NotEqual(0, EID.FMain.TabControl1.TabPages.Count)
        EID.FMain.CloseAllTabs()
        Assert.Equal(0, EID.FMain.TabControl1.TabPages.Count)
        ' OpenedTabs is a comma-separated record of open tabs; separators may remain, so it is
        ' trimmed of commas before being compared with empty.
        Assert.Equal("", EID.OpenedTabs.Trim(","c))
    End Sub

    <Fact>
    Public Sub SettingsSaveTheZipProgramToStartupIni()
        Dim f As New EID.Settings
        f.Show()
        f.TextBox1.Text = "/usr/bin/7z"
        ' Button4 must both set ZipFilePath in memory and persist it in STARTUP.INI under the
        ' application files folder.
        f.Button4.PerformClick()
        Assert.Equal("/usr/bin/7z", EID.ZipFilePath)
        Assert.Equal("/usr/bin/7z", EID.INIRead(EID.AppFilesPath() & "\STARTUP.INI", "ZIPPROGRAM", "FILEPATH", ""))
    End Sub

    <Fact>
    Public Sub SqlViewerRunsASavedSelectIntoAResultWindow()
        TestProject.Create()
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR) VALUES (1, 100, 'SF', 'BA', 2020), (1, 101, 'SF', 'BA', 2020)")
        ' The QUERIES row holds a name, a description, the SQL and a trailing 0; when the viewer
        ' opens, its browser child must show that SQL.
        TestDb.Sql(EID.CDatabase, "INSERT INTO QUERIES VALUES ('All', 'every facility', 'SELECT * FROM FACILITY', 0)")
        Dim Viewer As New EID.SQLMDI
        Viewer.Show()
        Dim Browser = Viewer.MdiChildren.OfType(Of EID.SQLBrowser).Single()
        Assert.Same(Viewer, EID.SSQLMDI)
        Assert.Equal("SELECT * FROM FACILITY", Browser.RichTextBox2.Text)
        ' ToolStripButton3 runs the browser's SQL and opens a single SQLWindow child showing both
        ' facilities.
        Browser.ToolStripButton3.PerformClick()
        Dim Result = Viewer.MdiChildren.OfType(Of EID.SQLWindow).Single()
        Assert.Equal(2, Result.DataGridView1.RowCount)
        ' Export to CSV names the results window, not the main window's tab.
        Dim Tabs As String = String.Join(",", EID.FMain.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "all.csv")
        Dialogs.Answer(Sub() Result.ToolStripButton1.PerformClick(), PickFile(Csv))
        ' The CSV holds a header line and one line per grid row: 1 + 2 = 3 lines.
        Assert.Equal(3, File.ReadAllLines(Csv).Length)
        Assert.Equal("all.csv", Result.Text)
        Assert.Equal(Tabs, String.Join(",", EID.FMain.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text)))
        Viewer.Close()
    End Sub

    <Fact>
    Public Sub ObsoletePollutantIdsAreReplacedAtLoad()
        TestProject.Create()
        Dim Tables As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "CEIDARSTABLES.mdb")
        ' The utility tables are copied into the project folder so the added conversion row
        ' changes only this copy; the stored path uses backslashes, so they are converted before
        ' the copy.
        File.Copy(EID.CCEIDARSUtilityTables.Replace("\", "/"), Tables)
        TestDb.Sql(Tables, "INSERT INTO CONVERSIONS VALUES (1111, 'CO', 42101)")
        EID.CCEIDARSUtilityTables = Tables
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR) VALUES (1, 100, 'SF', 'BA', 1, 1, 1111, 2020)")
        ' The CONVERSIONS row maps pollutant 1111 to 42101, and CheckforOldPollutants counts the
        ' emission rows still using an old id: 1 before the update and 0 after it.
        Assert.Equal(1, EID.CheckforOldPollutants(False))
        Dim f As New EID.OldPollutantCheck
        f.FormSettings(False)
        f.Show()
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        ' The update must rewrite the emission's POL to the replacement id, 42101.
        f.UpdatePollutantsToolStripMenuItem.PerformClick()
        Assert.Equal(0, EID.CheckforOldPollutants(False))
        Assert.Equal(42101.0, TestDb.Sql(EID.CDatabase, "SELECT POL FROM EMISSION WHERE FACID = 100"))
        f.Close()
    End Sub
End Class
