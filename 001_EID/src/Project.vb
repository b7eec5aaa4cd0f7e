' Manages a project made of an INI-style .hrp settings file, two Access (.mdb) databases beside
' it, the project explorer tree on FMain, and a four-slot recent-projects list kept in
' STARTUP.INI. Creating a project writes a blank .hrp, copies template databases, stamps their
' version rows and then hands off to LoadProject. LoadProject reads the .hrp into module globals
' (GetEIDInfo), checks database versions (GetDatabaseInfo, DatabaseCompat), builds the tree and
' writes the .hrp back. Adding or removing tree items keeps comma-separated name lists in step
' with the tree by position and saves them through WriteProjectHRP. All state is shared through
' globals declared elsewhere, chiefly ProjectPath, CDatabase and UDDatabase.
Imports System.IO
Imports System.IO.File
Imports System.Data.OleDb
''' <summary>
''' The tree roots are addressed by fixed index everywhere in this module: 0 project info, 1 Data
''' (children 0 facilities, 1 areawide, 2 receptors), 2 Queries, 3 Reports, 4 User-Defined Lists, 5
''' Output files. LoadProjectTreeview creates them in exactly this order, so adding or reordering a
''' root node means renumbering every Nodes(n) reference below.
''' </summary>
Module Project
    ''' <summary>
    ''' Returns the UI to its no-project state: the name is cleared before MainTitle so the title no
    ''' longer shows the old project, then the tree, open tabs and project menu items are cleared or
    ''' disabled. The .hrp is not saved here; callers that need the settings kept must call
    ''' WriteProjectHRP first.
    ''' </summary>
    Public Sub ProjectUnload()
        ProjectName = ""
        LoadProjectFlag = False
        FMain.MainTitle()
        FMain.TreeViewProjectView.Nodes.Clear()
        FMain.CloseAllTabs()
        FMain.MenuItemsONOFF("OFF")
    End Sub
    ''' <summary>
    ''' Entry point for a new project; ProjectPath must already hold the full path of the .hrp to
    ''' create. If the target folder is missing, the user is asked whether to create it, and
    ''' answering No abandons the whole operation before anything is written.
    ''' </summary>
    Public Sub CreateNewProject()
        Dim tempPath As String = ""
        tempPath = Path.GetDirectoryName(ProjectPath)
        If Not Directory.Exists(tempPath) Then
            If MessageBox.Show(tempPath & " does not exist." & (vbCr) & "Do you want to create this directory?", "Create Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Directory.CreateDirectory(tempPath)
            Else
                Exit Sub
            End If

        End If
        ' A BackupData subfolder is made for every new project, even when the project folder
        ' already existed.
        If Not Directory.Exists(tempPath & "\BackupData") Then
            Directory.CreateDirectory(tempPath & "\BackupData")
        End If
        ' From here WriteNewProjectHRP does the file and database work and finally loads the new
        ' project.
        WriteNewProjectHRP()
    End Sub
    ''' <summary>
    ''' Derives ProjectName from ProjectPath and refreshes the window title. For "C:\P\Site.hrp" the
    ''' name becomes "Site". When ProjectPath is empty or ends with a separator, GetFileName returns
    ''' "", so ProjectName keeps its previous value and only the title is redrawn.
    ''' </summary>
    Public Sub ProjectNameWorkspace()
        If Path.GetFileName(ProjectPath) = "" Then
            FMain.MainTitle()
            Exit Sub
        End If
        ProjectName = Path.GetFileNameWithoutExtension(ProjectPath)
        FMain.MainTitle()
    End Sub
    ''' <summary>
    ''' Fills the four recent-project menu entries from STARTUP.INI via GetRecentProjects. Any
    ''' exception, including a bad value in STARTUP.INI that GetRecentProjects fails to convert, is
    ''' swallowed, so the menu can silently keep its earlier state.
    ''' </summary>
    Public Sub LoadRecentProjects()
        Try
            GetRecentProjects()
            ' With all four slots empty the parent menu is disabled and the individual entries are
            ' left untouched; otherwise each slot is shown or hidden on its own.
            If RP1 = "" And RP2 = "" And RP3 = "" And RP4 = "" Then
                FMain.RecentProjectsToolStripMenuItem.Enabled = False
            Else
                FMain.RecentProjectsToolStripMenuItem.Enabled = True
                If RP1 <> "" Then
                    FMain.mnuRP1.Visible = True
                    ' The leading "&1" makes the digit the keyboard accelerator for the entry,
                    ' followed by the full project path as its text.
                    FMain.mnuRP1.Text = "&1  " & RP1
                Else
                    FMain.mnuRP1.Visible = False
                End If
                If RP2 <> "" Then
                    FMain.mnuRP2.Visible = True
                    FMain.mnuRP2.Text = "&2  " & RP2
                Else
                    FMain.mnuRP2.Visible = False
                End If
                If RP3 <> "" Then
                    FMain.mnuRP3.Visible = True
                    FMain.mnuRP3.Text = "&3  " & RP3
                Else
                    FMain.mnuRP3.Visible = False
                End If
                If RP4 <> "" Then
                    FMain.mnuRP4.Visible = True
                    FMain.mnuRP4.Text = "&4  " & RP4
                Else
                    FMain.mnuRP4.Visible = False
                End If

                ' The title is only refreshed when at least one recent project exists.
                FMain.MainTitle()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes a fresh .hrp for ProjectPath with every section present but mostly blank, creates the
    ''' two databases from templates, stamps the installed table versions into the main database and
    ''' then loads the project. Database names come from the project name: "C:\P\Site.hrp" gives
    ''' CDatabase "C:\P\Site.mdb" and UDDatabase "C:\P\UDSite.mdb". Any exception is shown to the
    ''' user and stops the sequence at that point.
    ''' </summary>
    Public Sub WriteNewProjectHRP()
        Dim newfilename As String
        Dim newProjectName As String
        Dim newDatabase As String
        Dim Foldername As String
        Dim Folder As String
        Dim TestForTrailingSlash As String
        Dim res As MsgBoxResult
        Try
            'Get Folder name from Project path
            newProjectName = Path.GetFileNameWithoutExtension(ProjectPath)
            Foldername = ""
            Folder = ""
            Folder = Path.GetDirectoryName(ProjectPath)
            ' Path.GetDirectoryName keeps the trailing separator only for a root folder, e.g.
            ' "C:\Site.hrp" gives "C:\"; trimming it to "C:" prevents a doubled separator when "\"
            ' is appended below.
            TestForTrailingSlash = Microsoft.VisualBasic.Right(Folder, "1")
            If TestForTrailingSlash = "\" Or TestForTrailingSlash = "/" Then
                Folder = Microsoft.VisualBasic.Left(Folder, Len(Folder) - 1)
            End If
            Foldername = newProjectName
            newfilename = Folder & "\" & newProjectName & ".mdb"
            newDatabase = Folder & "\" & "UD" & newProjectName & ".mdb"
            ' The globals are set before the INI writes because only the file names, not full
            ' paths, are stored in the .hrp and read back relative to the project folder.
            CDatabase = newfilename
            UDDatabase = newDatabase
            ' Declining to replace an existing .hrp exits before any key is written or any
            ' database is touched. Accepting reuses the file in place, so keys written below
            ' overwrite their old values while any other keys already in the file stay.
            If FileExists(ProjectPath) Then
                res = MsgBox(ProjectPath & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Save As")
                If res <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            Else
                ' Opening a StreamWriter in append mode just creates an empty file so the INI
                ' writes have a target.
                Dim fs As New StreamWriter(ProjectPath, True)
                fs.Close()
            End If
            ' Every section is laid down here so later reads find their keys; most values start
            ' empty, which GetEIDInfo reads back as empty strings.
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "INIVersion", ProjectINIVersion)
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Database", Path.GetFileName(CDatabase))
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "CEIDARS", InstalledVersionCEIDARSTables)
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "HEALTHTABLE", InstalledHealthTableVersion)
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Queries", "")
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Reports", "")
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Lists", "")
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Outputs", "")
            INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "LastUserID", "")
            INIWrite(ProjectPath, "USER DEFINED DATABASE", "Database", Path.GetFileName(UDDatabase))
            INIWrite(ProjectPath, "FACILITY", "FilterON", "")
            INIWrite(ProjectPath, "FACILITY", "YearON", "")
            INIWrite(ProjectPath, "FACILITY", "Year", "")
            INIWrite(ProjectPath, "FACILITY", "CEIDARSON", "")
            ' The facility CEIDARS option is the only facility setting seeded with a non-empty
            ' value.
            INIWrite(ProjectPath, "FACILITY", "CEIDARSOPT", -1)
            INIWrite(ProjectPath, "FACILITY", "COABDISON", "")
            INIWrite(ProjectPath, "FACILITY", "COON", "")
            INIWrite(ProjectPath, "FACILITY", "CO", "")
            INIWrite(ProjectPath, "FACILITY", "ABON", "")
            INIWrite(ProjectPath, "FACILITY", "AB", "")
            INIWrite(ProjectPath, "FACILITY", "DISON", "")
            INIWrite(ProjectPath, "FACILITY", "DIS", "")
            INIWrite(ProjectPath, "AREAWIDE", "Filter", "")
            INIWrite(ProjectPath, "AREAWIDE", "COABDIS", "")
            INIWrite(ProjectPath, "AREAWIDE", "Year", "")
            INIWrite(ProjectPath, "AREAWIDE", "CO", "")
            INIWrite(ProjectPath, "AREAWIDE", "AB", "")
            INIWrite(ProjectPath, "AREAWIDE", "DIS", "")
            INIWrite(ProjectPath, "RECEPTOR", "Filter", "")
            INIWrite(ProjectPath, "RECEPTOR", "COABDIS", "")
            INIWrite(ProjectPath, "RECEPTOR", "Year", "")
            INIWrite(ProjectPath, "RECEPTOR", "CO", "")
            INIWrite(ProjectPath, "RECEPTOR", "AB", "")
            INIWrite(ProjectPath, "RECEPTOR", "DIS", "")
            INIWrite(ProjectPath, "RECEPTOR", "Category", "")
            INIWrite(ProjectPath, "RECEPTOR", "Group", "")
            INIWrite(ProjectPath, "SCHEME", "File", "")
            INIWrite(ProjectPath, "FACDV", "DVENABLED", "")
            INIWrite(ProjectPath, "FACDV", "DVCEIDARSOPT", "")
            INIWrite(ProjectPath, "FACDV", "DVYear", "")
            INIWrite(ProjectPath, "FACDV", "DVCO", "")
            INIWrite(ProjectPath, "FACDV", "DVAB", "")
            INIWrite(ProjectPath, "FACDV", "DVDIS", "")
            INIWrite(ProjectPath, "AREADV", "DVENABLED", "")
            INIWrite(ProjectPath, "AREADV", "DVCO", "")
            INIWrite(ProjectPath, "AREADV", "DVAB", "")
            INIWrite(ProjectPath, "AREADV", "DVDIS", "")
            INIWrite(ProjectPath, "RECDV", "DVENABLED", "")
            INIWrite(ProjectPath, "RECDV", "DVYEAR", "")
            INIWrite(ProjectPath, "RECDV", "DVGROUP", "")
            INIWrite(ProjectPath, "RECDV", "DVCO", "")
            INIWrite(ProjectPath, "RECDV", "DVAB", "")
            INIWrite(ProjectPath, "RECDV", "DVDIS", "")

            ' If the user declines to replace an existing main database, that file is kept as is
            ' but is still version-stamped and used by the new project. The same applies to the
            ' user-defined database below.
            If FileExists(newfilename) Then
                res = MsgBox(newfilename & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Save As")
                If res = MsgBoxResult.Yes Then

                    ' The old file is deleted first because File.Copy without an overwrite flag
                    ' throws when the destination exists.
                    Kill(newfilename)
                    File.Copy(AppFilesPath() & "\Templates\USERDATABASE.mdb", newfilename)
                End If
            Else
                File.Copy(AppFilesPath() & "\Templates\USERDATABASE.mdb", newfilename)
            End If
            If FileExists(newDatabase) Then
                res = MsgBox(newDatabase & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Save As")
                If res = MsgBoxResult.Yes Then
                    Kill(newDatabase)
                    File.Copy(AppFilesPath() & "\Templates\UDDATABASE.mdb", newDatabase)
                End If
            Else
                File.Copy(AppFilesPath() & "\Templates\UDDATABASE.mdb", newDatabase)
            End If


            ' Stamps the installed CEIDARS and health table versions into the new main database's
            ' VERSION_INFO so GetDatabaseInfo, run during LoadProject, does not immediately offer
            ' an upgrade.
            ChangeVersionInfoinProjectDatabase(newfilename, InstalledHealthTableVersion, InstalledVersionCEIDARSTables)
            ' LoadProject reads back the .hrp just written, so the new project goes through the
            ' same path as opening an existing one.
            LoadProject(ProjectPath)
            ProjectNameWorkspace()
            LoadRecentProjects()
        Catch ex As Exception
            MsgBox("Error: " & ex.ToString)

        End Try


    End Sub
    ''' <summary>
    ''' Updates the CEIDARSVersion and HealthTable rows of VERSION_INFO in the given Access database
    ''' through the Jet 4.0 OLE DB provider. Only rows that already exist are changed; if a PARAM
    ''' row is absent the UPDATE affects nothing and no error is raised.
    ''' </summary>
    Public Sub ChangeVersionInfoinProjectDatabase(Filename As String, HEALTHVER As String, CEIDARSVER As String)
        ' Only the file name of the CEIDARS tables is stored, e.g. "C:\X\CEIDARS.mdb" is saved as
        ' "CEIDARS.mdb"; readers prepend CEIDARSPATH to rebuild the full path.
        CEIDARSVER = System.IO.Path.GetFileName(CEIDARSVER)
        Dim cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & "")
        Dim cm As New OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        ' OLE DB binds "?" placeholders by position, so the "@VALUE" name given below is only a
        ' label.
        cm.CommandText = "UPDATE VERSION_INFO SET [VALUE] = ? WHERE [PARAM] = 'CEIDARSVersion'"
        ' If(x, "") replaces Nothing with an empty string so the parameter always carries a value.
        cm.Parameters.AddWithValue("@VALUE", If(CEIDARSVER, ""))
        cm.ExecuteNonQuery()
        ' Parameters must be cleared before the second statement; otherwise the command would
        ' carry two values for its single placeholder.
        cm.Parameters.Clear()
        cm.CommandText = "UPDATE VERSION_INFO SET [VALUE] = ? WHERE [PARAM] = 'HealthTable'"
        cm.Parameters.AddWithValue("@VALUE", If(HEALTHVER, ""))
        cm.ExecuteNonQuery()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Writes the current HealthTable global into the HealthTable row of the project's main
    ''' database (CDatabase), used after the user accepts the newer health table in GetDatabaseInfo.
    ''' </summary>
    Public Sub ChangeHealthVersionInfoinProjectDatabase()
        Dim cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        cm.CommandText = "UPDATE VERSION_INFO SET [VALUE] = ? WHERE [PARAM] = 'HealthTable'"
        cm.Parameters.AddWithValue("@VALUE", If(HealthTable, ""))
        cm.ExecuteNonQuery()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Writes the file name of the current CCEIDARSUtilityTables path into the CEIDARSVersion row
    ''' of CDatabase; the directory part is dropped, matching what
    ''' ChangeVersionInfoinProjectDatabase stores.
    ''' </summary>
    Public Sub ChangeCEIDARSVersionInfoinProjectDatabase()
        Dim cn As OleDbConnection = Nothing
        Dim cm As New OleDbCommand
        Dim CEIDARSVER As String = System.IO.Path.GetFileName(CCEIDARSUtilityTables)
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm.Connection = cn
        cm.Connection.Open()
        cm.CommandText = "UPDATE VERSION_INFO SET [VALUE] = ? WHERE [PARAM] = 'CEIDARSVersion'"
        cm.Parameters.AddWithValue("@VALUE", If(CEIDARSVER, ""))
        cm.ExecuteNonQuery()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Saves all current project globals back into the .hrp at ProjectPath. It is called after
    ''' loading, after every tree list change (via FixArray) and after a database switch, so the
    ''' file always reflects the in-memory state. Database paths inside the project folder are
    ''' stored as bare file names, which GetEIDInfo resolves back against the project folder.
    ''' </summary>
    Public Sub WriteProjectHRP()
        ' The project file path (.hrp)
        Dim oldfilename As String

        'use this variable as temp to check to see if file is in the project folder
        Dim tempCDatabase As String

        oldfilename = ProjectPath
        'write versions
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "INIVersion", ProjectINIVersion)
        'write CDatabase
        'see if file is in the project folder
        If Path.GetDirectoryName(CDatabase) = Path.GetDirectoryName(oldfilename) Then
            ' Example: with the project at "C:\P\Site.hrp", CDatabase "C:\P\Site.mdb" is stored as
            ' "Site.mdb", while "D:\Other\X.mdb" is stored in full.
            tempCDatabase = Path.GetFileName(CDatabase)
        Else
            tempCDatabase = CDatabase
        End If
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "Database", tempCDatabase)
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "CEIDARS", Path.GetFileName(CCEIDARSUtilityTables))
        ' ProjectPath and oldfilename hold the same value here, so this key lands in the same file
        ' as the rest.
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "HEALTHTABLE", HealthTable)
        'write queries
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "Queries", CQueries)
        'write reports
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "Reports", CReports)
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "Lists", CLists)
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "Outputs", COutputs)
        INIWrite(oldfilename, "EMISSION INVENTORY DATABASE", "LastUserID", UserID)
        'write udCDatabase
        'see if file is in the project folder
        If Path.GetDirectoryName(UDDatabase) = Path.GetDirectoryName(oldfilename) Then
            ' Same relative-or-absolute rule as for CDatabase, applied to the user-defined
            ' database.
            tempCDatabase = Path.GetFileName(UDDatabase)
        Else
            tempCDatabase = UDDatabase
        End If
        INIWrite(oldfilename, "USER DEFINED DATABASE", "Database", tempCDatabase)

        'write facility filters
        INIWrite(oldfilename, "FACILITY", "FilterON", fFilterON)
        INIWrite(oldfilename, "FACILITY", "YearON", fYearON)
        INIWrite(oldfilename, "FACILITY", "Year", fYear)
        INIWrite(oldfilename, "FACILITY", "CEIDARSON", fCEIDARSON)
        INIWrite(oldfilename, "FACILITY", "CEIDARSOPT", fCEIDARSOPT)
        INIWrite(oldfilename, "FACILITY", "COABDISON", fCOABDISON)
        INIWrite(oldfilename, "FACILITY", "CO", fCO)
        INIWrite(oldfilename, "FACILITY", "COON", fCOON)
        INIWrite(oldfilename, "FACILITY", "AB", fAB)
        INIWrite(oldfilename, "FACILITY", "ABON", fABON)
        INIWrite(oldfilename, "FACILITY", "DIS", fDIS)
        INIWrite(oldfilename, "FACILITY", "DISON", fDISON)
        'write areawide filters
        INIWrite(oldfilename, "AREAWIDE", "FilterON", aFilterON)
        INIWrite(oldfilename, "AREAWIDE", "YearON", aYearON)
        INIWrite(oldfilename, "AREAWIDE", "Year", aYear)
        INIWrite(oldfilename, "AREAWIDE", "COABDISON", aCOABDISON)
        INIWrite(oldfilename, "AREAWIDE", "CO", aCO)
        INIWrite(oldfilename, "AREAWIDE", "COON", aCOON)
        INIWrite(oldfilename, "AREAWIDE", "AB", aAB)
        INIWrite(oldfilename, "AREAWIDE", "ABON", aABON)
        INIWrite(oldfilename, "AREAWIDE", "DIS", aDIS)
        INIWrite(oldfilename, "AREAWIDE", "DISON", aDISON)
        'write receptor filters
        INIWrite(oldfilename, "RECEPTOR", "FilterON", rFilterON)
        INIWrite(oldfilename, "RECEPTOR", "COABDISON", rCOABDISON)
        INIWrite(oldfilename, "RECEPTOR", "CO", rCO)
        INIWrite(oldfilename, "RECEPTOR", "COON", rCOON)
        INIWrite(oldfilename, "RECEPTOR", "AB", rAB)
        INIWrite(oldfilename, "RECEPTOR", "ABON", rABON)
        INIWrite(oldfilename, "RECEPTOR", "DIS", rDIS)
        INIWrite(oldfilename, "RECEPTOR", "DISON", rDISON)
        'write receptor emission scheme filter
        INIWrite(oldfilename, "SCHEME", "File", "")


        '' Facility data validator defaults...
        INIWrite(oldfilename, "FACDV", "DVENABLED", fdeEnabledDV)
        INIWrite(oldfilename, "FACDV", "DVCEIDARSOPT", fdeDVCEIDARS)
        INIWrite(oldfilename, "FACDV", "DVYear", fdeDVYEAR)
        INIWrite(oldfilename, "FACDV", "DVCO", fdeDVCO)
        INIWrite(oldfilename, "FACDV", "DVAB", fdeDVAB)
        INIWrite(oldfilename, "FACDV", "DVDIS", fdeDVDIS)
        INIWrite(oldfilename, "FACDV", "FWARN", fdeFWARN)

        'write areawide
        INIWrite(oldfilename, "AREADV", "DVENABLED", adeEnabledDV)
        INIWrite(oldfilename, "AREADV", "DVYEAR", adeDVYEAR)
        INIWrite(oldfilename, "AREADV", "DVCO", adeDVCO)
        INIWrite(oldfilename, "AREADV", "DVAB", adeDVAB)
        INIWrite(oldfilename, "AREADV", "DVDIS", adeDVDIS)

        'write receptor
        INIWrite(oldfilename, "RECDV", "DVENABLED", rdeEnabledDV)
        INIWrite(oldfilename, "RECDV", "DVGROUP", rdeDVGroup)
        INIWrite(oldfilename, "RECDV", "DVCO", rdeDVCO)
        INIWrite(oldfilename, "RECDV", "DVAB", rdeDVAB)
        INIWrite(oldfilename, "RECDV", "DVDIS", rdeDVDIS)


    End Sub
    ''' <summary>
    ''' Reads the machine-wide STARTUP.INI in the application files folder: the four recent
    ''' projects, the archiver path, the installed table and database versions and the last user. It
    ''' then derives the working database globals from those installed versions, so it must run
    ''' before any project is loaded.
    ''' </summary>
    Public Sub GetRecentProjects()
        Dim INIFile As String
        Dim LUser As String
        INIFile = AppFilesPath() & "\STARTUP.INI"
        RP1 = INIRead(INIFile, "RECENT PROJECTS", "RP1", "")
        RP2 = INIRead(INIFile, "RECENT PROJECTS", "RP2", "")
        RP3 = INIRead(INIFile, "RECENT PROJECTS", "RP3", "")
        RP4 = INIRead(INIFile, "RECENT PROJECTS", "RP4", "")

        'get latest zip program file paths
        ZipFilePath = INIRead(INIFile, "ZIPPROGRAM", "FILEPATH", "C:\Program Files\7-Zip\7z.exe")


        'get latest versions
        InstalledVersionCEIDARSTables = INIRead(INIFile, "VERSION", "CEIDARS", "")
        InstalledHealthTableVersion = INIRead(INIFile, "VERSION", "HEALTHTABLE", "")
        ' CSng converts the stored text to a number; an empty or non-numeric value raises an
        ' exception, which LoadRecentProjects catches, leaving the globals after this line unset.
        InstalledVersionUserDatabase = CSng(INIRead(INIFile, "VERSION", "UserDatabase", ""))
        CompatibleDataBaseVersion = INIRead(INIFile, "VERSION", "CompatibleUD", "")

        'get last user
        LUser = INIRead(INIFile, "VERSION", "LUser", "")
        ' An empty LUser leaves any CUserID already in memory unchanged.
        If LUser <> "" Then
            CUserID = LUser
        End If

        'set database variables
        CCEIDARSUtilityTables = CEIDARSPATH & InstalledVersionCEIDARSTables
        ' Until a project database is opened, the health table and database version globals assume
        ' the installed versions; GetDatabaseInfo later overwrites them with the values stored in
        ' the project database.
        HealthTable = InstalledHealthTableVersion
        HealthTableName = InstalledHealthTableVersion
        CDatabaseVersion = InstalledVersionUserDatabase
        HealthOfficial = True
        HealthDatabase = AppFilesPath() & "\Tables\HEALTH.mdb"
        HDBPassword = "<HEALTH_DATABASE_PASSWORD>"

        ' When the key was present but empty, the default install location is probed; if found it
        ' is saved back immediately through WriteRecentProjects, otherwise ZipFilePath holds a
        ' message text rather than a path.
        If ZipFilePath = "" Then
            If FileExists("C:\Program Files\7-Zip\7z.exe") = True Then
                ZipFilePath = "C:\Program Files\7-Zip\7z.exe"
                WriteRecentProjects()
            Else
                ZipFilePath = "7-Zip does not appear to be installed"

            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites every STARTUP.INI key from the current globals exactly as WriteRecentProjects does,
    ''' except that the last user is blanked. Values not loaded by GetRecentProjects beforehand
    ''' would be written out empty.
    ''' </summary>
    Public Sub ClearLUser()
        Dim INIFile As String
        INIFile = AppFilesPath() & "\STARTUP.INI"
        INIWrite(INIFile, "RECENT PROJECTS", "RP1", RP1)
        INIWrite(INIFile, "RECENT PROJECTS", "RP2", RP2)
        INIWrite(INIFile, "RECENT PROJECTS", "RP3", RP3)
        INIWrite(INIFile, "RECENT PROJECTS", "RP4", RP4)
        INIWrite(INIFile, "ZIPPROGRAM", "FILEPATH", ZipFilePath)
        INIWrite(INIFile, "VERSION", "CEIDARS", InstalledVersionCEIDARSTables)
        INIWrite(INIFile, "VERSION", "HEALTHTABLE", InstalledHealthTableVersion)
        INIWrite(INIFile, "VERSION", "UserDatabase", InstalledVersionUserDatabase)
        INIWrite(INIFile, "VERSION", "CompatibleUD", CompatibleDataBaseVersion)
        INIWrite(INIFile, "VERSION", "LUser", "")
    End Sub
    ''' <summary>
    ''' Persists the recent-project slots together with the archiver path, installed versions and
    ''' current user to STARTUP.INI. Every key is rewritten from globals, so GetRecentProjects must
    ''' have filled them first.
    ''' </summary>
    Public Sub WriteRecentProjects()
        Dim INIFile As String
        INIFile = AppFilesPath() & "\STARTUP.INI"
        INIWrite(INIFile, "RECENT PROJECTS", "RP1", RP1)
        INIWrite(INIFile, "RECENT PROJECTS", "RP2", RP2)
        INIWrite(INIFile, "RECENT PROJECTS", "RP3", RP3)
        INIWrite(INIFile, "RECENT PROJECTS", "RP4", RP4)
        INIWrite(INIFile, "ZIPPROGRAM", "FILEPATH", ZipFilePath)
        INIWrite(INIFile, "VERSION", "CEIDARS", InstalledVersionCEIDARSTables)
        INIWrite(INIFile, "VERSION", "HEALTHTABLE", InstalledHealthTableVersion)
        INIWrite(INIFile, "VERSION", "UserDatabase", InstalledVersionUserDatabase)
        INIWrite(INIFile, "VERSION", "CompatibleUD", CompatibleDataBaseVersion)
        INIWrite(INIFile, "VERSION", "LUser", CUserID)
    End Sub
    ''' <summary>
    ''' Loads every project setting from the .hrp at ProjectPath into module globals; it is the
    ''' reading counterpart of WriteProjectHRP. Missing keys come back as empty strings. Database
    ''' entries stored as bare file names are turned into full paths inside the project folder.
    ''' </summary>
    Public Sub GetEIDInfo()
        'get project ini file Path
        Dim oldfilename As String
        Dim newDatabase As String
        Dim Foldername As String
        Dim Folder As String
        Dim TestForTrailingSlash As String

        'Get the change filename Path
        oldfilename = ProjectPath

        'get versions
        ProjectINIVersion = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "INIVersion", "")

        'get database path
        CDatabase = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "Database", "")

        ''''''copy database fix
        If Path.GetDirectoryName(CDatabase) = "" Then
            'Get Folder name from Project path
            Foldername = ""
            Folder = ""
            TestForTrailingSlash = Microsoft.VisualBasic.Right(oldfilename, "1")
            Folder = Path.GetDirectoryName(oldfilename)
            If TestForTrailingSlash = "\" Or TestForTrailingSlash = "/" Then
                Folder = Microsoft.VisualBasic.Left(Folder, Len(Folder) - 1)
            End If

            ' Example: ProjectPath "C:\P\Site.hrp" and stored "Site.mdb" give CDatabase
            ' "C:\P\Site.mdb". A path that already names a folder is used unchanged.
            newDatabase = Folder & "\" & CDatabase
            CDatabase = newDatabase
        End If
        'get lists
        CQueries = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "Queries", "")
        CReports = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "Reports", "")
        CLists = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "Lists", "")
        COutputs = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "Outputs", "")

        ' The last user ID saved in the project is loaded here, but LoadProject later replaces
        ' UserID with CUserID.
        UserID = INIRead(oldfilename, "EMISSION INVENTORY DATABASE", "LastUserID", "")

        'get UDDatabase path
        UDDatabase = INIRead(oldfilename, "USER DEFINED DATABASE", "Database", "")

        ''''''copy database fix
        If Path.GetDirectoryName(UDDatabase) = "" Then
            'Get Folder name from Project path
            Foldername = ""
            Folder = ""
            TestForTrailingSlash = Microsoft.VisualBasic.Right(oldfilename, "1")
            Folder = Path.GetDirectoryName(oldfilename)
            If TestForTrailingSlash = "\" Or TestForTrailingSlash = "/" Then
                Folder = Microsoft.VisualBasic.Left(Folder, Len(Folder) - 1)
            End If

            ' Same resolution as above for the user-defined database, e.g. "UDSite.mdb" becomes
            ' "C:\P\UDSite.mdb".
            newDatabase = Folder & "\" & UDDatabase
            UDDatabase = newDatabase
        End If

        'get facility filter
        fFilterON = INIRead(oldfilename, "FACILITY", "FilterON", "")
        fYearON = INIRead(oldfilename, "FACILITY", "YEARON", "")
        fYear = INIRead(oldfilename, "FACILITY", "Year", "")
        fCEIDARSON = INIRead(oldfilename, "FACILITY", "CEIDARSON", "")
        fCEIDARSOPT = INIRead(oldfilename, "FACILITY", "CEIDARSOPT", "")
        fCOABDISON = INIRead(oldfilename, "FACILITY", "COABDISON", "")
        fCO = INIRead(oldfilename, "FACILITY", "CO", "")
        fCOON = INIRead(oldfilename, "FACILITY", "COON", "")
        fAB = INIRead(oldfilename, "FACILITY", "AB", "")
        fABON = INIRead(oldfilename, "FACILITY", "ABON", "")
        fDIS = INIRead(oldfilename, "FACILITY", "DIS", "")
        fDISON = INIRead(oldfilename, "FACILITY", "DISON", "")

        'get areawide filter
        aFilterON = INIRead(oldfilename, "AREAWIDE", "FilterON", "")
        aYearON = INIRead(oldfilename, "AREAWIDE", "YEARON", "")
        aYear = INIRead(oldfilename, "AREAWIDE", "Year", "")
        aCOABDISON = INIRead(oldfilename, "AREAWIDE", "COABDISON", "")
        aCO = INIRead(oldfilename, "AREAWIDE", "CO", "")
        aCOON = INIRead(oldfilename, "AREAWIDE", "COON", "")
        aAB = INIRead(oldfilename, "AREAWIDE", "AB", "")
        aABON = INIRead(oldfilename, "AREAWIDE", "ABON", "")
        aDIS = INIRead(oldfilename, "AREAWIDE", "DIS", "")
        aDISON = INIRead(oldfilename, "AREAWIDE", "DISON", "")

        'get receptor filter
        rFilterON = INIRead(oldfilename, "RECEPTOR", "FilterON", "")
        rCOABDISON = INIRead(oldfilename, "RECEPTOR", "COABDISON", "")
        rCO = INIRead(oldfilename, "RECEPTOR", "CO", "")
        rCOON = INIRead(oldfilename, "RECEPTOR", "COON", "")
        rAB = INIRead(oldfilename, "RECEPTOR", "AB", "")
        rABON = INIRead(oldfilename, "RECEPTOR", "ABON", "")
        rDIS = INIRead(oldfilename, "RECEPTOR", "DIS", "")
        rDISON = INIRead(oldfilename, "RECEPTOR", "DISON", "")

        'get data validation defaults
        '' Facility data validator defaults...
        fdeEnabledDV = INIRead(oldfilename, "FACDV", "DVENABLED", "")
        fdeDVCEIDARS = INIRead(oldfilename, "FACDV", "DVCEIDARSOPT", "")
        fdeDVYEAR = INIRead(oldfilename, "FACDV", "DVYear", "")
        fdeDVCO = INIRead(oldfilename, "FACDV", "DVCO", "")
        fdeDVAB = INIRead(oldfilename, "FACDV", "DVAB", "")
        fdeDVDIS = INIRead(oldfilename, "FACDV", "DVDIS", "")
        'get the current settings for facility warning...
        fdeFWARN = INIRead(oldfilename, "FACDV", "FWARN", "")

        'areawide
        adeEnabledDV = INIRead(oldfilename, "AREADV", "DVENABLED", "")
        adeDVYEAR = INIRead(oldfilename, "AREADV", "DVYear", "")
        adeDVCO = INIRead(oldfilename, "AREADV", "DVCO", "")
        adeDVAB = INIRead(oldfilename, "AREADV", "DVAB", "")
        adeDVDIS = INIRead(oldfilename, "AREADV", "DVDIS", "")

        'receptor
        rdeEnabledDV = INIRead(oldfilename, "RECDV", "DVENABLED", "")
        rdeDVGroup = INIRead(oldfilename, "RECDV", "DVGROUP", "")
        rdeDVCO = INIRead(oldfilename, "RECDV", "DVCO", "")
        rdeDVAB = INIRead(oldfilename, "RECDV", "DVAB", "")
        rdeDVDIS = INIRead(oldfilename, "RECDV", "DVDIS", "")
    End Sub
    ''' <summary>
    ''' Returns True when Version appears in the comma-separated CompatibleDataBaseVersion list read
    ''' from STARTUP.INI. Example: with the list "3,4,5" a Version of 4 returns True and 6 returns
    ''' False. Each element is compared as a number against Version, so an element that is not
    ''' numeric raises an exception.
    ''' </summary>
    Public Function DatabaseCompat(Version As Integer) As Boolean
        Dim tempCompat As Boolean
        Dim tempCount As Integer
        Dim TempArray() As String

        tempCompat = False
        tempCount = 0
        TempArray = Split(CompatibleDataBaseVersion, ",")
        ' Split of an empty string returns one empty element, so an empty list skips the loop and
        ' every version counts as incompatible.
        If TempArray(0) <> "" Then
            For Each item In TempArray
                If Version = TempArray(tempCount) Then
                    tempCompat = True
                End If
                tempCount = tempCount + 1
            Next
        End If
        Return tempCompat
    End Function
    ''' <summary>
    ''' Rebuilds the whole project explorer from the current globals: an info branch with paths, a
    ''' Data branch with record counts, then one branch per comma-separated file list. It also sets
    ''' DataBaseFlag and UDDataBaseFlag from whether the database files exist, which other features
    ''' check before running.
    ''' </summary>
    Public Sub LoadProjectTreeview()
        Dim Project As New TreeNode
        Dim Data As New TreeNode
        Dim Queries As New TreeNode
        Dim Reports As New TreeNode
        Dim User As New TreeNode
        Dim Output As New TreeNode
        'info nodes
        Dim InfoPath As New TreeNode
        Dim InfoCDatabase As New TreeNode
        Dim InfoUDDatabase As New TreeNode
        Dim TempArray() As String
        Dim i As Integer

        Project.Text = "Project: " & Path.GetFileNameWithoutExtension(ProjectPath)

        'add info nodes
        InfoPath.Text = "File path: " & ProjectPath
        ' A missing main database is reported but does not stop loading; the Data branch then
        ' shows zero counts and database-only features stay disabled through DataBaseFlag.
        If FileExists(CDatabase) Then
            If Path.GetDirectoryName(CDatabase) = Path.GetDirectoryName(ProjectPath) Then
                InfoCDatabase.Text = "User Database: " & Path.GetFileName(CDatabase)
            Else
                InfoCDatabase.Text = "User Database: " & CDatabase
            End If
            DataBaseFlag = True
        Else
            InfoCDatabase.Text = "User Database: Not connected"
            DataBaseFlag = False
            MsgBox("HARP cannot find the database associated with this project.  Browse to connect to a database.", MsgBoxStyle.Information, "Database not found")
        End If
        If FileExists(UDDatabase) Then
            If Path.GetDirectoryName(CDatabase) = Path.GetDirectoryName(ProjectPath) Then
                InfoUDDatabase.Text = "User-Defined Database: " & Path.GetFileName(UDDatabase)
            Else
                InfoUDDatabase.Text = "User-Defined Database: " & UDDatabase
            End If
            UDDataBaseFlag = True
        Else
            InfoUDDatabase.Text = "User-Defined Database: Not connected"
            UDDataBaseFlag = False
        End If

        Data.Text = "Data"
        Queries.Text = "Queries"
        Reports.Text = "Reports"
        User.Text = "User-Defined Lists"
        Output.Text = "Output & Additional Files"
        ' The tree is cleared before adding roots so the fixed indices 0 to 5 are valid
        ' afterwards.
        FMain.TreeViewProjectView.Nodes.Clear()

        FMain.TreeViewProjectView.Nodes.Add(Project)
        FMain.TreeViewProjectView.Nodes(0).Nodes.Add(InfoPath)
        FMain.TreeViewProjectView.Nodes(0).Nodes.Add(InfoCDatabase)
        FMain.TreeViewProjectView.Nodes(0).Nodes.Add(InfoUDDatabase)
        FMain.TreeViewProjectView.Nodes(0).Expand()

        FMain.TreeViewProjectView.Nodes.Add(Data)
        ' The three count methods each append one child to Data, so they must run in this order to
        ' give facilities index 0, areawide index 1 and receptors index 2, which the Update
        ' variants rely on.
        If DataBaseFlag = True Then
            GetFacilityDataInfoFromDatabase()
            GetAreawideDataInfoFromDatabase()
            GetReceptorDataInfoFromDatabase()
            FMain.TreeViewProjectView.Nodes(1).Expand()
        Else
            FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Facilities: " & "0")
            FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Areawide Sources: " & "0")
            FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Receptors: " & "0")
            FMain.TreeViewProjectView.Nodes(1).Expand()
        End If

        FMain.TreeViewProjectView.Nodes.Add(Queries)
        i = 0
        ReDim TempArray(0)
        ' Each stored name becomes a leaf in list order, e.g. "a.qry,b.qry" gives two children at
        ' indices 0 and 1. That order is what FixArray's index-based removal relies on. An empty
        ' list leaves the branch collapsed with no children.
        TempArray = Split(CQueries, ",")
        If TempArray(0) <> "" Then
            For Each item In TempArray
                FMain.TreeViewProjectView.Nodes(2).Nodes.Add(TempArray(i))
                i = i + 1

            Next
            FMain.TreeViewProjectView.Nodes(2).Expand()
        End If

        FMain.TreeViewProjectView.Nodes.Add(Reports)
        i = 0
        ReDim TempArray(0)
        TempArray = Split(CReports, ",")
        If TempArray(0) <> "" Then
            For Each item In TempArray
                FMain.TreeViewProjectView.Nodes(3).Nodes.Add(TempArray(i))
                i = i + 1

            Next
            FMain.TreeViewProjectView.Nodes(3).Expand()
        End If

        FMain.TreeViewProjectView.Nodes.Add(User)
        i = 0
        ReDim TempArray(0)
        TempArray = Split(CLists, ",")
        If TempArray(0) <> "" Then
            For Each item In TempArray
                FMain.TreeViewProjectView.Nodes(4).Nodes.Add(TempArray(i))
                i = i + 1

            Next
            FMain.TreeViewProjectView.Nodes(4).Expand()
        End If

        FMain.TreeViewProjectView.Nodes.Add(Output)
        i = 0
        ReDim TempArray(0)
        TempArray = Split(COutputs, ",")
        If TempArray(0) <> "" Then
            For Each item In TempArray
                FMain.TreeViewProjectView.Nodes(5).Nodes.Add(TempArray(i))
                i = i + 1

            Next
            FMain.TreeViewProjectView.Nodes(5).Expand()
        End If
        ReDim TempArray(0)
    End Sub
    ''' <summary>
    ''' Counts FACILITY rows with a non-zero FACID by reading every row, stores the count in
    ''' FacilityCount and appends the "Facilities" child under Data. It appends rather than updates,
    ''' so it must only run right after the Data node was freshly created.
    ''' </summary>
    Public Sub GetFacilityDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM FACILITY WHERE FACID <> 0"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        ' The reader is walked row by row only to count; each row is read once and discarded.
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        FacilityCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Facilities: " & RecordCount)
        FMain.TreeViewProjectView.Nodes(1).Nodes(0).ImageIndex = 0
        FMain.TreeViewProjectView.Nodes(1).Nodes(0).SelectedImageIndex = 0
        cm.Connection.Close()

    End Sub
    ''' <summary>
    ''' Recounts facilities and rewrites the text of the existing Data child 0 instead of appending,
    ''' so it requires the tree built by LoadProjectTreeview.
    ''' </summary>
    Public Sub UpdateGetFacilityDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM FACILITY WHERE FACID <> 0"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        FacilityCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes(0).Text = "Facilities: " & RecordCount
        cm.Connection.Close()
    End Sub
    ''' <summary>
    ''' Counts PROCESS rows whose FACID is 0, the rows that belong to no facility, stores the count
    ''' in AreawideCount and appends the "Areawide Sources" child under Data.
    ''' </summary>
    Public Sub GetAreawideDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM PROCESS WHERE FACID = 0"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        AreawideCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Areawide Sources: " & RecordCount)
        FMain.TreeViewProjectView.Nodes(1).Nodes(1).ImageIndex = 0
        FMain.TreeViewProjectView.Nodes(1).Nodes(1).SelectedImageIndex = 0
        cm.Connection.Close()

    End Sub
    ''' <summary>
    ''' Recounts the FACID = 0 process rows and rewrites the text of Data child 1 in place.
    ''' </summary>
    Public Sub UpdateGetAreawideDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM PROCESS WHERE FACID = 0"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        AreawideCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes(1).Text = "Areawide Sources: " & RecordCount
        cm.Connection.Close()
    End Sub
    ''' <summary>
    ''' Counts every RECEP row, stores the count in ReceptorCount and appends the "Receptors" child
    ''' under Data as its third child.
    ''' </summary>
    Public Sub GetReceptorDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM RECEP"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        ReceptorCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes.Add("Receptors: " & RecordCount)
        FMain.TreeViewProjectView.Nodes(1).Nodes(1).ImageIndex = 0
        FMain.TreeViewProjectView.Nodes(1).Nodes(1).SelectedImageIndex = 0
        cm.Connection.Close()

    End Sub
    ''' <summary>
    ''' Recounts RECEP rows and rewrites the text of Data child 2 in place.
    ''' </summary>
    Public Sub UpdateGetReceptorDataInfoFromDatabase()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim RecordCount As Integer
        RecordCount = 0
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cm.CommandText = "SELECT * FROM RECEP"
        cm.Connection = cn
        cm.Connection.Open()
        dr = cm.ExecuteReader
        Do While dr.Read()
            RecordCount = RecordCount + 1
        Loop
        ReceptorCount = RecordCount
        FMain.TreeViewProjectView.Nodes(1).Nodes(2).Text = "Receptors: " & RecordCount
        cm.Connection.Close()
    End Sub
    ''' <summary>
    ''' Fills the emission table's TempName and TempCategory columns from the CEIDARS pollutant
    ''' table, joined on the pollutant ID. Each pass only touches rows whose TempName is still NULL,
    ''' so the pass that runs first wins and rows already named are never reassigned. Rows with no
    ''' matching pollutant stay NULL.
    ''' </summary>
    Public Sub PopulateEMSTempCols()
        Dim cn As OleDbConnection
        Dim cn2 As OleDbConnection
        Dim cm As OleDbCommand
        Dim cm2 As OleDbCommand
        Dim SQLstr As String
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand
        cn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        cm2 = New OleDbCommand
        ' Jet SQL can name a table in another .mdb by putting the file path in brackets, which
        ' lets one UPDATE on the project connection join across both databases.
        SQLstr = "UPDATE emission as a, [" & CCEIDARSUtilityTables & "].pollutant as b " & _
                    "SET a.TempName=b.polabbrev, a.TempCategory='Criteria' " & _
                    "WHERE a.pol=b.pol and b.toxappen='CRIT' and a.TempName IS NULL"
        cm.CommandText = SQLstr
        cm.Connection = cn
        cm.Connection.Open()
        cm.ExecuteScalar()
        SQLstr = "UPDATE emission as a, [" & CCEIDARSUtilityTables & "].pollutant as b " & _
                    "SET a.TempName=b.polabbrev, a.TempCategory='GHG' " & _
                    "WHERE a.pol=b.pol and b.toxappen='G' and a.TempName IS NULL"
        cm.CommandText = SQLstr
        cm.ExecuteScalar()
        'populate the toxics last because they can be assigned in multiple categories
        '2/7/12
        SQLstr = "UPDATE emission as a, [" & CCEIDARSUtilityTables & "].pollutant as b " & _
                    "SET a.TempName=b.polabbrev, a.TempCategory='Toxics' " & _
                    "WHERE a.pol=b.pol and (b.toxappen<>'G' OR b.toxappen<>'CRIT') and a.TempName IS NULL"
        ' Because earlier passes already filled criteria and GHG rows, the TempName IS NULL test
        ' confines this last pass to rows still unnamed.
        cm.CommandText = SQLstr
        cm.ExecuteScalar()
        cn.Close()
        cn2.Close()
    End Sub
    ''' <summary>
    ''' Opens the project whose .hrp path is Filename. It sets ProjectPath first because GetEIDInfo
    ''' and everything after it read that global, then checks the database version and either
    ''' upgrades it or abandons the load. After that it builds the UI, rewrites the .hrp and runs
    ''' the pollutant checks. A missing .hrp instead removes that path from the recent list. Any
    ''' other exception ends up as text in the status bar.
    ''' </summary>
    Public Sub LoadProject(ByVal Filename As String)
        ' The project file path (.hrp)
        Dim TempStr As String
        Dim TempDatabase As String
        Dim res As MsgBoxResult
        Try
            FMain.StatusLabel.Text = "Loading Project... Please Wait"
            ProjectPath = Filename
            If FileExists(ProjectPath) Then
                'get project ini files
                GetEIDInfo()
                'check to see that database level is compatible
                If FileExists(CDatabase) Then
                    ' GetDatabaseInfo reads from CDatabase, which GetEIDInfo has just set, and may
                    ' itself offer upgrades.
                    GetDatabaseInfo(CDatabase)
                    ' Declining the upgrade leaves via Exit Sub, so the project is not marked
                    ' loaded and the tree and menus are not built.
                    If DatabaseCompat(CDatabaseVersion) = False Then
                        'show message asking if user wants to upgrade
                        TempStr = "Your project database is not fully compatible with this program version.  You should upgrade your database.  Do you want to upgrade your database now?"
                        res = MsgBox(TempStr, MsgBoxStyle.YesNo, "Exit Project")
                        If res = MsgBoxResult.Yes Then
                            Dim Upgrade As New UpgradeDatabase
                            Upgrade.ShowDialog()
                        Else
                            Exit Sub
                        End If
                    End If
                End If
                ' The user chosen at startup replaces the last user ID read from the .hrp.
                UserID = CUserID
                'turn on toolbar options
                FMain.MenuItemsONOFF("ON")
                'load treeview
                LoadProjectTreeview()

                ' The flag is set after the tree is built so code checking it sees a complete
                ' project view.
                LoadProjectFlag = True


                'create datagrid query list file
                CreateListFile()
                'write project hrp 
                WriteProjectHRP()

                'check database
                CheckDatabase2()

                'add project to most recent
                If ProjectPath <> RP1 Then
                    ' The recent list is only reordered and saved when this project is not already
                    ' in the first slot.
                    SortRecentProjects()
                    WriteRecentProjects()
                End If

                ' With no current user the start tab is shown and focus goes to its first input.
                If CUserID = "" Then
                    If FMain.TabControl2.Visible = False Then
                        FMain.TabControl2.Visible = True

                    End If
                    AddStartTab("Start Page")
                    FStart.ComboBox1.Focus()
                End If
            Else
                ' The recent list is compacted around the missing entry: if it sat in slot 2, 3 or
                ' 4 the later slots move up one and slot 4 is cleared. The final branch, taken for
                ' slot 1 or a path matching none of the later slots, shifts everything up and
                ' drops the first entry.
                MsgBox("This project does not appear to exist.  It will be removed from the list of recent projects.")
                LoadProjectFlag = False
                Try

                    If ProjectPath = RP2 Then
                        RP1 = RP1
                        RP2 = RP3
                        RP3 = RP4
                        RP4 = ""
                    ElseIf ProjectPath = RP3 Then
                        RP1 = RP1
                        RP2 = RP2
                        RP3 = RP4
                        RP4 = ""
                    ElseIf ProjectPath = RP4 Then
                        RP1 = RP1
                        RP2 = RP2
                        RP3 = RP3
                        RP4 = ""
                    Else
                        RP1 = RP2
                        RP2 = RP3
                        RP3 = RP4
                        RP4 = ""
                    End If
                    ' Saving and reloading the list updates both STARTUP.INI and the menu before
                    ' ProjectPath is cleared.
                    WriteRecentProjects()
                    LoadRecentProjects()
                    ProjectPath = ""
                    ProjectNameWorkspace()
                Catch ex As Exception

                End Try
            End If
            FMain.StatusLabel.Text = "Ready"
        Catch ex As Exception
            FMain.StatusLabel.Text = "Error: " & ex.ToString
        End Try

    End Sub
    ''' <summary>
    ''' Runs two pollutant checks on the project's emission records, showing a warning and a
    ''' correction dialog for each that finds records. It is identical to CheckDatabase2 except that
    ''' it passes True instead of False to the check functions and the dialogs. The count function
    ''' is called a second time to build the message, so the query runs twice.
    ''' </summary>
    Public Sub CheckDatabase()
        Dim FormNumberofOldPollRecords As OldPollutantCheck
        Dim FormNumberofInCompatiblePollRecords As CompareEmissionPollutantTable
        Dim OldPollCount As Integer
        Dim IncompatiblePollutantIDs As Integer
        Try

            'check emission pollutant id's
            'create form 
            OldPollCount = CheckforOldPollutants(True)
            If OldPollCount > 0 Then
                FormNumberofOldPollRecords = New OldPollutantCheck()
                MsgBox("HARP has detected " & CheckforOldPollutants(True) & " emission record(s) with obsolete pollutant IDs." & (vbCrLf) & "In order for the program to function properly, you should update the pollutant IDs using the window that will appear after you exit this warning message.", MsgBoxStyle.Exclamation, "Obsolete Pollutant IDs Detected")
                FormNumberofOldPollRecords.FormSettings(True)
                FormNumberofOldPollRecords.ShowDialog()
            End If

            IncompatiblePollutantIDs = CompareEmissionPollutantTables(True)
            If IncompatiblePollutantIDs > 0 Then
                FormNumberofInCompatiblePollRecords = New CompareEmissionPollutantTable()
                MsgBox("HARP has detected " & CompareEmissionPollutantTables(True) & " emission record(s) with pollutant IDs that are not found in the current pollutant table." & (vbCrLf) & "In order for the program to function properly, you should remove these pollutant IDs using the window that will appear after you exit this warning message." & (vbCrLf) & "If these emission records were created using an older version of the pollutant table and you need to preserve these records, please contact support@helpdesk.example for assistance.", MsgBoxStyle.Exclamation, "Incompatible Pollutant IDs Detected")
                FormNumberofInCompatiblePollRecords.FormSettings(True)
                FormNumberofInCompatiblePollRecords.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same two pollutant checks as CheckDatabase but passing False to each check and form; this
    ''' variant is the one LoadProject and GetDatabaseInfo call.
    ''' </summary>
    Public Sub CheckDatabase2()
        Dim FormNumberofOldPollRecords As OldPollutantCheck
        Dim FormNumberofInCompatiblePollRecords As CompareEmissionPollutantTable
        Dim OldPollCount As Integer
        Dim IncompatiblePollutantIDs As Integer
        Try

            'check emission pollutant id's
            'create form 
            OldPollCount = CheckforOldPollutants(False)
            If OldPollCount > 0 Then
                FormNumberofOldPollRecords = New OldPollutantCheck()
                MsgBox("HARP has detected " & CheckforOldPollutants(False) & " emission record(s) with obsolete pollutant IDs." & (vbCrLf) & "In order for the program to function properly, you should update the pollutant IDs using the window that will appear after you exit this warning message.", MsgBoxStyle.Exclamation, "Obsolete Pollutant IDs Detected")
                FormNumberofOldPollRecords.FormSettings(False)
                FormNumberofOldPollRecords.ShowDialog()
            End If

            IncompatiblePollutantIDs = CompareEmissionPollutantTables(False)
            If IncompatiblePollutantIDs > 0 Then
                FormNumberofInCompatiblePollRecords = New CompareEmissionPollutantTable()
                MsgBox("HARP has detected " & CompareEmissionPollutantTables(False) & " emission record(s) with pollutant IDs that are not found in the current pollutant table." & (vbCrLf) & "In order for the program to function properly, you should remove these pollutant IDs using the window that will appear after you exit this warning message." & (vbCrLf) & "If these emission records were created using an older version of the pollutant table and you need to preserve these records, please contact support@helpdesk.example for assistance.", MsgBoxStyle.Exclamation, "Incompatible Pollutant IDs Detected")
                FormNumberofInCompatiblePollRecords.FormSettings(False)
                FormNumberofInCompatiblePollRecords.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves ProjectPath to the front of the four-slot recent list, shifting the slots ahead of it
    ''' down by one. Example: A,B,C,D with C opened gives C,A,B,D. A path not in the list gives
    ''' E,A,B,C and D is dropped.
    ''' </summary>
    Public Sub SortRecentProjects()
        Try

            'check to see if project is already most recent project
            If ProjectPath = RP2 Then
                RP4 = RP4
                RP3 = RP3
                RP2 = RP1
                RP1 = ProjectPath
            ElseIf ProjectPath = RP3 Then
                RP4 = RP4
                RP3 = RP2
                RP2 = RP1
                RP1 = ProjectPath
            ElseIf ProjectPath = RP4 Then
                RP4 = RP3
                RP3 = RP2
                RP2 = RP1
                RP1 = ProjectPath
            Else
                RP4 = RP3
                RP3 = RP2
                RP2 = RP1
                RP1 = ProjectPath
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Compacts CDatabase with the Jet replication engine into a temporary file in the project
    ''' folder, then deletes the original and renames the compacted copy into its place. Any error
    ''' from that point on jumps to the handler, which reports the database as locked.
    ''' </summary>
    Public Sub CompactRepairDatabase()
        If DataBaseFlag = True Then
            Dim TestDatabase As String 
            Dim StrTitleMsg As String
            Dim resMsg As Integer
            StrTitleMsg = "Compact and Repair Database"
            ' The temporary file sits beside the .hrp and is deleted first because CompactDatabase
            ' will not write over an existing destination.
            TestDatabase = Path.GetDirectoryName(ProjectPath) & "\" & "tempDatabase.tmp"
            resMsg = MsgBox("This will compact and repair the Database.  Click Yes to proceed.", MsgBoxStyle.YesNo, StrTitleMsg)
            If resMsg = MsgBoxResult.Yes Then
                On Error GoTo errCantRepair
                Dim JRO As New JRO.JetEngine
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If File.Exists(TestDatabase) Then
                    Kill(TestDatabase)
                End If
                ' "Engine Type=5" makes the compacted copy a Jet 4.0 format database.
                JRO.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + CDatabase, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TestDatabase & ";Jet OLEDB:Engine Type=5")
                ' The original is removed only after compaction succeeds, so a failure during
                ' compaction leaves it untouched.
                Kill(CDatabase)
                File.Move(TestDatabase, CDatabase)
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Your database has been compacted and/or repaired.", MsgBoxStyle.Information, StrTitleMsg)
                Exit Sub
errCantRepair:
                MsgBox("Error - Cannot compact because it is locked. Please restart and try again.", MsgBoxStyle.Critical, StrTitleMsg)
                Exit Sub
            End If
            Exit Sub
        End If
        MsgBox("In order to use this feature, you must be connected to a database", MsgBoxStyle.Information, "Feature Disabled")
    End Sub
    ''' <summary>
    ''' Saves a copy of CDatabase under a name the user picks, suggested as the database name plus
    ''' "Backup" and today's short date with slashes removed. Cancelling the dialog exits without
    ''' copying.
    ''' </summary>
    Public Sub BackupDatabase()
        If DataBaseFlag = True Then
            Dim CBackupDatabase As String
            CBackupDatabase = Date.Today.ToShortDateString
            ' Removing "/" turns a slash-separated short date into a run of digits that is valid
            ' in a file name.
            CBackupDatabase = Microsoft.VisualBasic.Replace(CBackupDatabase, "/", "")
            Dim fd As SaveFileDialog = New SaveFileDialog()
            fd.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
            fd.Title = "Save Database"
            fd.InitialDirectory = Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileNameWithoutExtension(ProjectPath) & "BackupData"
            fd.FileName = Path.GetFileNameWithoutExtension(CDatabase) & "Backup" & CBackupDatabase
            If fd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Select Case fd.FileName
                Case Is <> ""
                    ' An existing file is deleted first because File.Copy without an overwrite
                    ' flag throws on an existing destination.
                    If FileExists(fd.FileName) Then
                        Kill(fd.FileName)
                        File.Copy(CDatabase, fd.FileName)
                    Else
                        File.Copy(CDatabase, fd.FileName)
                    End If
                    MsgBox("Backup database completed successfully.")

                Case Else

            End Select
            Exit Sub
        End If
        MsgBox("In order to use this feature, you must be connected to a database", MsgBoxStyle.Information, "Feature Disabled")

    End Sub
    ''' <summary>
    ''' Lets the user point the project at a different main database. All tabs are closed first. A
    ''' chosen file already listed in the project file list is rejected. Otherwise CDatabase, the
    ''' info node, the three counts and the version globals are refreshed and the .hrp is saved.
    ''' </summary>
    Public Sub ChangeDatabase()
        Dim myStream As Stream
        Dim openFileDialog1 As New OpenFileDialog()
        Dim TempLine As String
        ' The file list in the application folder holds one full path per line; it is opened for
        ' reading before the dialog and closed on every exit path.
        Dim infile As New StreamReader(AppFilesPath() & "\HARPEIDzlist.txt")
        Dim res As MsgBoxResult

        'show message telling the user that all tabs will be closed
        res = MsgBox("The program must close all tabs before changing database.  Click OK to continue.", MsgBoxStyle.ApplicationModal)
        FMain.CloseAllTabs()

        openFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
        openFileDialog1.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            myStream = openFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                ' Lines are compared with the chosen path until ReadLine returns Nothing at end of
                ' file.
                Do
                    TempLine = infile.ReadLine()
                    If TempLine = openFileDialog1.FileName Then
                        MsgBox("You cannot open this database " & openFileDialog1.FileName & " because the file already exists in the project.  Please remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate File Detected")
                        infile.Close()
                        Exit Sub
                    End If
                Loop Until TempLine Is Nothing
                ' CDatabase must be set before the count updates and GetDatabaseInfo, which all
                ' read the global rather than a parameter.
                CDatabase = openFileDialog1.FileName
                FMain.TreeViewProjectView.Nodes(0).Nodes(1).Text = "User Database: " & CDatabase
                UpdateGetFacilityDataInfoFromDatabase()
                UpdateGetAreawideDataInfoFromDatabase()
                UpdateGetReceptorDataInfoFromDatabase()
                myStream.Close()
                DataBaseFlag = True
                GetDatabaseInfo(openFileDialog1.FileName)
                WriteProjectHRP()
            End If
        End If
        infile.Close()
        ' The file list is regenerated even when the user cancels the dialog.
        CreateListFile()
    End Sub
    ''' <summary>
    ''' Reads the CEIDARS, database and health table versions from VERSION_INFO into globals,
    ''' offering an upgrade for each that differs from the installed one. All queries go against
    ''' CDatabase rather than Filename, so callers set CDatabase first. Each query opens and closes
    ''' the same connection in turn.
    ''' </summary>
    Public Sub GetDatabaseInfo(ByVal Filename As String)
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim SQLstr As String
        Dim res As MsgBoxResult
        'open user database
        cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cm = New OleDbCommand

        'get and upgrade ceidars version
        SQLstr = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='CEIDARSVersion'"
        cm.CommandText = SQLstr
        cm.Connection = cn
        cm.Connection.Open()
        ' The stored CEIDARS file name is joined with CEIDARSPATH to give the full path used by
        ' later cross-database queries.
        CCEIDARSUtilityTables = CEIDARSPATH & cm.ExecuteScalar
        cn.Close()
        'get and upgrade database version
        SQLstr = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='DatabaseVersion'"
        cm.CommandText = SQLstr
        cm.Connection = cn
        cm.Connection.Open()
        CDatabaseVersion = cm.ExecuteScalar
        cn.Close()
        'get and upgrade health table version
        SQLstr = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='HealthTable'"
        cm.CommandText = SQLstr
        cm.Connection = cn
        cm.Connection.Open()
        HealthTable = cm.ExecuteScalar
        cn.Close()

        ' Any difference from the installed version offers the upgrade form; declining leaves the
        ' database unchanged.
        If CDatabaseVersion <> InstalledVersionUserDatabase Then
            res = MsgBox("A newer database format is available.  Would you like to upgrade your database now?", MsgBoxStyle.YesNo, "Upgrade Database")
            If res = MsgBoxResult.Yes Then
                Dim Upgrade As New UpgradeDatabase
                Upgrade.ShowDialog()
            End If
        End If

        'check ceidars utility file in database with file specified in ini file
        If System.IO.Path.GetFileName(CCEIDARSUtilityTables) <> InstalledVersionCEIDARSTables Then
            ' Accepting points the globals at the installed CEIDARS tables, records that in the
            ' database and re-runs the pollutant checks, since pollutant IDs may differ between
            ' table versions.
            res = MsgBox("This database is currently associated with an older CEIDARS utility database.  Would you like to use the latest CEIDARS utility database?", MsgBoxStyle.YesNo, "Upgrade CEIDARS Utility Database")
            If res = MsgBoxResult.Yes Then
                CCEIDARSUtilityTables = CEIDARSPATH & InstalledVersionCEIDARSTables
                ChangeCEIDARSVersionInfoinProjectDatabase()
                CheckDatabase2()
            End If
        End If
        ' Accepting switches to the installed health table and writes its name into VERSION_INFO.
        If HealthTable <> InstalledHealthTableVersion Then
            res = MsgBox("This database is currently associated with an older health table.  Would you like to use the latest health table?", MsgBoxStyle.YesNo, "Upgrade Health Table")
            If res = MsgBoxResult.Yes Then
                HealthTable = InstalledHealthTableVersion
                ChangeHealthVersionInfoinProjectDatabase()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Removes the child at nodeIndex from the branch for Type and removes the same position from
    ''' the matching comma list through FixArray, which also saves the .hrp. This depends on the
    ''' tree children and the list entries being in the same order.
    ''' </summary>
    Public Sub RemoveNode(ByVal Type As String)
        Select Case Type
            Case "OUTPUT"
                FMain.TreeViewProjectView.Nodes(5).Nodes.RemoveAt(nodeIndex)
                FixArray("OUTPUT", False, "")
            Case "REPORT"
                FMain.TreeViewProjectView.Nodes(3).Nodes.RemoveAt(nodeIndex)
                FixArray("REPORT", False, "")
            Case "LIST"
                FMain.TreeViewProjectView.Nodes(4).Nodes.RemoveAt(nodeIndex)
                FixArray("LIST", False, "")
            Case "QUERY"
                FMain.TreeViewProjectView.Nodes(2).Nodes.RemoveAt(nodeIndex)
                FixArray("QUERY", False, "")
        End Select


        ' The file list is rebuilt so duplicate checks reflect the removal.
        CreateListFile()
    End Sub
    ''' <summary>
    ''' Adds an existing file to the Outputs, Reports, Lists or Queries branch. Each case follows
    ''' the same steps: pick a file, reject it if its full path is already in the file list, copy it
    ''' into the project folder when it is elsewhere, add a leaf with the type's icon, and append
    ''' its name to the stored list.
    ''' </summary>
    Public Sub AddNode(ByVal Type As String)
        Dim myStream As Stream
        Dim openFileDialog1 As New OpenFileDialog()
        Dim infile As New StreamReader(AppFilesPath() & "\HARPEIDzlist.txt")
        Dim TempLine As String
        Select Case Type
            Case "OUTPUT"
                openFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
                openFileDialog1.Filter = "All Files (*.*)|*.*"
                openFileDialog1.FilterIndex = 2
                openFileDialog1.RestoreDirectory = True

                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    myStream = openFileDialog1.OpenFile()
                    If (myStream IsNot Nothing) Then
                        ' Each case reads the shared file list from its start; the reader is only
                        ' used by one case per call.
                        Do
                            TempLine = infile.ReadLine()
                            If TempLine = openFileDialog1.FileName Then
                                MsgBox("The file " & openFileDialog1.FileName & " already exists in the project.  Please rename to file you are trying to add or remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate Filename Detected")
                                infile.Close()
                                Exit Sub
                            End If
                        Loop Until TempLine Is Nothing
                        ' Files outside the project folder are copied in, and an existing file of
                        ' the same name there is only replaced if the user agrees; declining
                        ' cancels the add.
                        If Not ChckIfFileSavedtoProjectDirectory(openFileDialog1.FileName) Then
                            MsgBox("A copy of the file will be placed in your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                            If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName)) Then
                                Dim res As MsgBoxResult
                                res = MsgBox(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName) & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File")
                                If res = MsgBoxResult.Yes Then
                                    Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                    File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                Else
                                    infile.Close()
                                    Exit Sub
                                End If
                            Else
                                File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                            End If
                        End If
                        ' Only the file name is shown and stored, so the project refers to the
                        ' copy in its own folder.
                        FMain.TreeViewProjectView.Nodes(5).Nodes.Add(Path.GetFileName(openFileDialog1.FileName))
                        ' GetNodeCount(True) minus one gives the index of the just-added leaf
                        ' because the children have no children of their own; e.g. with three
                        ' existing files the count becomes 4 and the new node is index 3.
                        FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).ImageIndex = 6
                        FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).SelectedImageIndex = 6
                        FMain.TreeViewProjectView.Nodes(5).Expand()
                        FixArray("OUTPUT", True, openFileDialog1.FileName)
                        myStream.Close()
                    End If
                End If
            ' Reports accept only .rtf files and use icon 3; otherwise identical to the Outputs
            ' case.
            Case "REPORT"
                openFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
                openFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf"
                openFileDialog1.FilterIndex = 2
                openFileDialog1.RestoreDirectory = True

                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    myStream = openFileDialog1.OpenFile()
                    If (myStream IsNot Nothing) Then
                        Do
                            TempLine = infile.ReadLine()
                            If TempLine = openFileDialog1.FileName Then
                                MsgBox("The file " & openFileDialog1.FileName & " already exists in the project.  Please rename to file you are trying to add or remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate Filename Detected")
                                infile.Close()
                                Exit Sub
                            End If
                        Loop Until TempLine Is Nothing
                        If Not ChckIfFileSavedtoProjectDirectory(openFileDialog1.FileName) Then
                            MsgBox("A copy of the file will be added to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                            If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName)) Then
                                Dim res As MsgBoxResult
                                res = MsgBox(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName) & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File")
                                If res = MsgBoxResult.Yes Then
                                    Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                    File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                Else
                                    infile.Close()
                                    Exit Sub
                                End If
                            Else
                                File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                            End If
                        End If
                        FMain.TreeViewProjectView.Nodes(3).Nodes.Add(Path.GetFileName(openFileDialog1.FileName))
                        FMain.TreeViewProjectView.Nodes(3).Nodes(FMain.TreeViewProjectView.Nodes(3).GetNodeCount(True) - 1).ImageIndex = 3
                        FMain.TreeViewProjectView.Nodes(3).Nodes(FMain.TreeViewProjectView.Nodes(3).GetNodeCount(True) - 1).SelectedImageIndex = 3
                        FMain.TreeViewProjectView.Nodes(3).Expand()
                        FixArray("REPORT", True, openFileDialog1.FileName)
                        myStream.Close()
                    End If
                End If
            ' Lists accept any file and use icon 4.
            Case "LIST"
                openFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
                openFileDialog1.Filter = "All Files (*.*)|*.*"
                openFileDialog1.FilterIndex = 2
                openFileDialog1.RestoreDirectory = True
                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    myStream = openFileDialog1.OpenFile()
                    If (myStream IsNot Nothing) Then
                        Do
                            TempLine = infile.ReadLine()
                            If TempLine = openFileDialog1.FileName Then
                                MsgBox("The file " & openFileDialog1.FileName & " already exists in the project.  Please rename to file you are trying to add or remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate Filename Detected")
                                infile.Close()
                                Exit Sub
                            End If
                        Loop Until TempLine Is Nothing
                        If Not ChckIfFileSavedtoProjectDirectory(openFileDialog1.FileName) Then
                            MsgBox("A copy of the file will be added to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                            If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName)) Then
                                Dim res As MsgBoxResult
                                res = MsgBox(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName) & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File")
                                If res = MsgBoxResult.Yes Then
                                    Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                    File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                Else
                                    infile.Close()
                                    Exit Sub
                                End If
                            Else
                                File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                            End If
                        End If
                        FMain.TreeViewProjectView.Nodes(4).Nodes.Add(Path.GetFileName(openFileDialog1.FileName))
                        FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                        FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                        FMain.TreeViewProjectView.Nodes(4).Expand()
                        FixArray("LIST", True, openFileDialog1.FileName)
                        myStream.Close()
                    End If
                End If
            ' Queries accept .qry files and use icon 4.
            Case "QUERY"
                openFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
                openFileDialog1.Filter = "Query (*.qry)|*.qry"
                openFileDialog1.FilterIndex = 2
                openFileDialog1.RestoreDirectory = True

                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    myStream = openFileDialog1.OpenFile()
                    If (myStream IsNot Nothing) Then
                        Do
                            TempLine = infile.ReadLine()
                            If TempLine = openFileDialog1.FileName Then
                                MsgBox("The file " & openFileDialog1.FileName & " already exists in the project.  Please rename to file you are trying to add or remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate Filename Detected")
                                infile.Close()
                                Exit Sub
                            End If
                        Loop Until TempLine Is Nothing
                        If Not ChckIfFileSavedtoProjectDirectory(openFileDialog1.FileName) Then
                            MsgBox("A copy of the file will be added to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                            If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName)) Then
                                Dim res As MsgBoxResult
                                res = MsgBox(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName) & " already exists." & (vbCr) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File")
                                If res = MsgBoxResult.Yes Then
                                    Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                    File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                                Else
                                    infile.Close()
                                    Exit Sub
                                End If
                            Else
                                File.Copy(openFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(openFileDialog1.FileName))
                            End If

                        End If
                        FMain.TreeViewProjectView.Nodes(2).Nodes.Add(Path.GetFileName(openFileDialog1.FileName))
                        FMain.TreeViewProjectView.Nodes(2).Nodes(FMain.TreeViewProjectView.Nodes(2).GetNodeCount(True) - 1).ImageIndex = 4
                        FMain.TreeViewProjectView.Nodes(2).Nodes(FMain.TreeViewProjectView.Nodes(2).GetNodeCount(True) - 1).SelectedImageIndex = 4
                        FMain.TreeViewProjectView.Nodes(2).Expand()
                        FixArray("QUERY", True, openFileDialog1.FileName)
                        myStream.Close()
                    End If
                End If
        End Select
        ' The file list is regenerated after any outcome that reaches here so it includes the new
        ' entry.
        infile.Close()
        CreateListFile()
    End Sub
    ''' <summary>
    ''' Copies Filename into the project folder, replacing any file of the same name there without
    ''' asking; failures are only reported in a message box.
    ''' </summary>
    Public Sub FileCopyToProjectFolder(Filename As String)
        MsgBox("A copy of the file will be saved to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
        Try
            If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(Filename)) Then
                Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(Filename))
            End If
            File.Copy(Filename, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(Filename))
        Catch ex As Exception
            MsgBox("Failed coping file to project folder: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Registers a file that was just saved from inside the program, so there is no dialog or
    ''' duplicate check. QUERYOUT puts a query result under the Outputs branch with icon 3. For a
    ''' saved list, OpenTabPage opens it in a tab chosen by the file's first line.
    ''' </summary>
    Public Sub AddNodeSaveAs(ByVal Type As String, ByVal Filename As String, ByVal OpenTabPage As Boolean)
        Select Case Type
            Case "OUTPUT"
                FMain.TreeViewProjectView.Nodes(5).Nodes.Add(Path.GetFileName(Filename))
                FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).ImageIndex = 6
                FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).SelectedImageIndex = 6
                FMain.TreeViewProjectView.Nodes(5).Expand()
                FixArray("OUTPUT", True, Filename)
            Case "REPORT"
                FMain.TreeViewProjectView.Nodes(3).Nodes.Add(Path.GetFileName(Filename))
                FMain.TreeViewProjectView.Nodes(3).Nodes(FMain.TreeViewProjectView.Nodes(3).GetNodeCount(True) - 1).ImageIndex = 3
                FMain.TreeViewProjectView.Nodes(3).Nodes(FMain.TreeViewProjectView.Nodes(3).GetNodeCount(True) - 1).SelectedImageIndex = 3
                FMain.TreeViewProjectView.Nodes(3).Expand()
                FixArray("REPORT", True, Filename)
            Case "QUERYOUT"
                FMain.TreeViewProjectView.Nodes(5).Nodes.Add(Path.GetFileName(Filename))
                FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).ImageIndex = 3
                FMain.TreeViewProjectView.Nodes(5).Nodes(FMain.TreeViewProjectView.Nodes(5).GetNodeCount(True) - 1).SelectedImageIndex = 3
                FMain.TreeViewProjectView.Nodes(5).Expand()
                FixArray("OUTPUT", True, Filename)
            Case "QUERY"
                FMain.TreeViewProjectView.Nodes(2).Nodes.Add(Path.GetFileName(Filename))
                FMain.TreeViewProjectView.Nodes(2).Nodes(FMain.TreeViewProjectView.Nodes(2).GetNodeCount(True) - 1).ImageIndex = 3
                FMain.TreeViewProjectView.Nodes(2).Nodes(FMain.TreeViewProjectView.Nodes(2).GetNodeCount(True) - 1).SelectedImageIndex = 3
                FMain.TreeViewProjectView.Nodes(2).Expand()
                FixArray("QUERY", True, Filename)
            Case "LIST"
                FMain.TreeViewProjectView.Nodes(4).Nodes.Add(Path.GetFileName(Filename))
                FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                FMain.TreeViewProjectView.Nodes(4).Expand()
                FixArray("LIST", True, Filename)
                'open tab page
                If OpenTabPage = True Then
                    ' The first line of a list file names its type; a type other than the three
                    ' handled opens no tab.
                    Dim newStreamReader As New StreamReader(Filename)
                    Dim TempListType As String
                    TempListType = newStreamReader.ReadLine()
                    newStreamReader.Close()
                    Select Case TempListType
                        Case "FACILITY"
                            ' No tab is opened while ListFile equals "New".
                            If ListFile <> "New" Then
                                FMain.AddTabPage("List", "FAC", Filename)
                            End If
                        Case "POLLUTANT"
                            If ListFile <> "New" Then
                                FMain.AddTabPage("List", "POL", Filename)
                            End If
                        Case "RECEPTOR"
                            If ListFile <> "New" Then
                                FMain.AddTabPage("List", "REC", Filename)
                            End If
                    End Select
                End If
        End Select
        CreateListFile()


    End Sub
    ''' <summary>
    ''' Keeps the comma-separated report, list, output and query strings in step with the tree, then
    ''' saves the .hrp. Adding appends the file name only, e.g. "" becomes "x.rtf" and "x.rtf"
    ''' becomes "x.rtf,y.rtf". Removing rebuilds the list without the entry at nodeIndex, e.g.
    ''' "a,b,c" with nodeIndex 1 becomes "a,c".
    ''' </summary>
    Public Sub FixArray(ByVal Type As String, ByVal ADD As Boolean, ByVal Name As String)
        Dim TempArray() As String
        Dim Indx As Integer
        Indx = 0
        If ADD = True Then
            Select Case Type
                Case "REPORT"
                    TempArray = Split(CReports, ",")
                    ' An empty list splits into one empty element, so the first name is stored
                    ' without a leading comma.
                    If TempArray(0) <> "" Then
                        CReports = CReports & "," & Path.GetFileName(Name)
                    Else
                        CReports = Path.GetFileName(Name)
                    End If
                Case "LIST"
                    TempArray = Split(CLists, ",")
                    If TempArray(0) <> "" Then
                        CLists = CLists & "," & Path.GetFileName(Name)
                    Else
                        CLists = Path.GetFileName(Name)
                    End If
                Case "OUTPUT"
                    TempArray = Split(COutputs, ",")
                    If TempArray(0) <> "" Then
                        COutputs = COutputs & "," & Path.GetFileName(Name)
                    Else
                        COutputs = Path.GetFileName(Name)
                    End If
                Case "QUERY"
                    TempArray = Split(CQueries, ",")
                    If TempArray(0) <> "" Then
                        CQueries = CQueries & "," & Path.GetFileName(Name)
                    Else
                        CQueries = Path.GetFileName(Name)
                    End If
            End Select
        Else
            'delete node from databse array
            Select Case Type
                Case "REPORT"
                    TempArray = Split(CReports, ",")
                    CReports = ""
                    ' Entries are kept by position, not by name, so two entries with the same name
                    ' are handled correctly as long as the order matches the tree.
                    For Each item In TempArray
                        If Indx <> nodeIndex Then
                            If CReports = "" Then
                                CReports = TempArray(Indx)
                            Else
                                CReports = CReports & "," & TempArray(Indx)
                            End If
                        End If
                        Indx = Indx + 1
                    Next
                Case "LIST"
                    TempArray = Split(CLists, ",")
                    CLists = ""
                    For Each item In TempArray
                        If Indx <> nodeIndex Then
                            If CLists = "" Then
                                CLists = TempArray(Indx)
                            Else
                                CLists = CLists & "," & TempArray(Indx)
                            End If
                        End If
                        Indx = Indx + 1
                    Next
                Case "OUTPUT"
                    TempArray = Split(COutputs, ",")
                    COutputs = ""
                    For Each item In TempArray
                        If Indx <> nodeIndex Then
                            If COutputs = "" Then
                                COutputs = TempArray(Indx)
                            Else
                                COutputs = COutputs & "," & TempArray(Indx)
                            End If
                        End If
                        Indx = Indx + 1
                    Next
                Case "QUERY"
                    TempArray = Split(CQueries, ",")
                    CQueries = ""
                    For Each item In TempArray
                        If Indx <> nodeIndex Then
                            If CQueries = "" Then
                                CQueries = TempArray(Indx)
                            Else
                                CQueries = CQueries & "," & TempArray(Indx)
                            End If
                        End If
                        Indx = Indx + 1
                    Next
            End Select
        End If
        ReDim TempArray(0)
        ' Saving immediately means a later crash does not lose the list change.
        WriteProjectHRP()
    End Sub
    ''' <summary>
    ''' Archives the project folder into a zip file chosen by the user via WinZipSub. Only available
    ''' when a main database is connected.
    ''' </summary>
    Public Sub ZipProject()
        If DataBaseFlag = True Then
            'open file dialog
            Dim fd As SaveFileDialog = New SaveFileDialog()
            fd.Filter = "Zip Archive (*.zip)|*.zip"
            fd.Title = "Save Project to Zip Archive"
            fd.InitialDirectory = Path.GetDirectoryName(ProjectPath)
            ' The dialog result is not checked; on Cancel the file name stays empty and the Case
            ' Else branch does nothing.
            fd.ShowDialog()
            Select Case fd.FileName
                Case Is <> ""
                    WinZipSub(Path.GetDirectoryName(ProjectPath), fd.FileName, True)

                Case Else

            End Select
            Exit Sub
        End If
        MsgBox("In order to use this feature, you must be connected to a database", MsgBoxStyle.Information, "Feature Disabled")
    End Sub

End Module
