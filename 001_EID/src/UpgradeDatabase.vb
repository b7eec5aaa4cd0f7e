''' <summary>
''' Upgrades the current user database by copying a blank template database to a new file and
''' filling it with the rows of the old one. On load, the form records the current database path as
''' the source and shows its name and version. The button checks the new name and builds the
''' destination path next to the project file. It then runs the transfer, switches the project to
''' the new file and closes. TransferData needs SrcFile and DestFile set first, and ChangeDatabase2
''' needs the new file to exist already.
''' </summary>
Public Class UpgradeDatabase

    ''' <summary>
    ''' Full path of the database being upgraded. It is used both as the connection's data source
    ''' and as the bracketed external-database prefix in every INSERT.
    ''' </summary>
    Dim SrcFile As String
    ''' <summary>
    ''' Set only in Button1_Click, as the folder of ProjectPath plus the entered name plus ".mdb".
    ''' </summary>
    Dim DestFile As String
    Private Sub UpgradeDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox2.Text = System.IO.Path.GetFileNameWithoutExtension(CDatabase)
        TextBox3.Text = CDatabaseVersion
        ' Captured at load, so the change that ChangeDatabase2 later makes to CDatabase does not
        ' alter the source.
        SrcFile = CDatabase
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The comparison ignores letter case, and only the names are compared, not the
        ' folders.
        If String.Equals(TextBox1.Text, TextBox2.Text, StringComparison.OrdinalIgnoreCase) Then
            MsgBox("You must enter a filename that is different from the old filename.", MsgBoxStyle.Exclamation, "Filename Error")
            Exit Sub
        End If

        If TextBox1.Text = "" Then
            MsgBox("You must enter a filename.")
            Exit Sub
        End If
        ' For example, a project file in C:\Work and the name NewData give C:\Work\NewData.mdb.
        ' The text is used as typed, so an extension or folder separator in it becomes part of the
        ' path.
        DestFile = System.IO.Path.GetDirectoryName(ProjectPath) & "\" & TextBox1.Text & ".mdb"


        ' If TransferData throws, the exception leaves this handler, so the database switch and
        ' Close below do not run and the form stays open.
        TransferData()

        ChangeDatabase2()

        Me.Close()

    End Sub
    ''' <summary>
    ''' Reads the list file one line at a time. If any line equals DestFile exactly, with letter
    ''' case counting, it warns and returns with CDatabase unchanged. Otherwise it points the
    ''' project at the new database, reloads its data, saves the project and rebuilds the list file.
    ''' </summary>
    Sub ChangeDatabase2()
        Dim templine As String

        Dim sr As New System.IO.StreamReader((AppFilesPath()) & "\HARPEIDzlist.txt")

        ' The loop stops once ReadLine returns Nothing at the end of the file.
        Do
            templine = sr.ReadLine()
            If templine = DestFile Then
                MsgBox("You cannot open this database " & DestFile & " because the file already exists in the project.  Please remove the duplicate filename from the project explorer.", MsgBoxStyle.Exclamation, "Duplicate File Detected")
                sr.Close()
                Exit Sub
            End If
        Loop Until templine Is Nothing

        LoadProjectTreeview()
        ' CDatabase must change before the tree label and the Update calls below, which read it.
        CDatabase = DestFile
        FMain.TreeViewProjectView.Nodes(0).Nodes(1).Text = "User Database: " & CDatabase
        UpdateGetFacilityDataInfoFromDatabase()
        UpdateGetAreawideDataInfoFromDatabase()
        UpdateGetReceptorDataInfoFromDatabase()

        DataBaseFlag = True
        GetDatabaseInfo(DestFile)
        WriteProjectHRP()

        ' On the duplicate path the reader is closed inside the loop. Here it stays open through
        ' the updates and is closed before CreateListFile runs.
        sr.Close()
        CreateListFile()
    End Sub

    ''' <summary>
    ''' Setting Value throws if inc lies outside the bar's Minimum to Maximum range, which
    ''' TransferData sets to 0 through 130. Refresh repaints right away, because the copy work runs
    ''' on the form's thread between calls.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GProgress.ProgressBar1.Value = inc
        GProgress.Label1.Text = str
        GProgress.Refresh()
    End Sub


    ''' <summary>
    ''' Copies each of the twelve tables with one INSERT ... SELECT run on the destination
    ''' connection. Both files are named by bracketed path, so Jet moves the rows without them
    ''' passing through this code. The INSERT gives no target column list, so values fill the
    ''' template's columns by position, and each template table must list its columns in the same
    ''' order as its SELECT.
    ''' </summary>
    Sub TransferData()
        Dim oConn As New OleDb.OleDbConnection
        Dim oDataAdapter As Object
        Dim DsExcel As Object
        Dim oleCmd As New OleDb.OleDbCommand
        Dim TargetConnection As OleDb.OleDbConnection
        Dim TargetCommand As OleDb.OleDbCommand

        Dim ProgressWindow As New ProgressBar

        ProgressWindow.Show()

        GProgress.Text = "Conversion Status"

        ' 130 covers twelve steps of 10 (0 through 110), then 120 for the update step and 130 for
        ' the finish.
        GProgress.ProgressBar1.Maximum = 130
        GProgress.ProgressBar1.Minimum = 0
        GProgress.ProgressBar1.Value = 0
        GProgress.Label1.Text = "Please wait..."
        ProgressWindow.Refresh()
        Refresh()

        Dim TemplateFile As String = AppFilesPath() & "\Templates\USERDATABASE.mdb"

        ' File.Copy throws when the target exists, so any earlier file at that path is deleted
        ' first.
        If FileExists(DestFile) Then Kill(DestFile)
        System.IO.File.Copy(TemplateFile, DestFile)

        oConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SrcFile & ""
        oleCmd.Connection = oConn
        Try
        ' Opening happens inside Try, so if either file fails to open, the progress window is
        ' closed before the error is rethrown.
        oleCmd.Connection.Open()

        TargetConnection = New OleDb.OleDbConnection
        TargetConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DestFile & ""

        TargetCommand = New OleDb.OleDbCommand()
        TargetCommand.Connection = TargetConnection
        TargetCommand.Connection.Open()

        ' Each step reports the value for the table about to be copied, so the bar shows 0 while
        ' the first table is running.
        ProgressUpdate(0, "Transferring data 1 of 12")

        ' With DestFile C:\Work\New.mdb this becomes INSERT INTO [C:\Work\New.mdb].BLDG SELECT ...
        ' FROM [old path].BLDG. A path containing a closing bracket would break the statement.
        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDG SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT FROM [" & SrcFile & "].BLDG"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(10, "Transferring data 2 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDGPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN FROM [" & SrcFile & "].BLDGPNTS"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(20, "Transferring data 3 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].DEVICE SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO, SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF, EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV FROM [" & SrcFile & "].DEVICE"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(30, "Transferring data 4 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].EMISSION SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3, EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID, CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED, ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS FROM [" & SrcFile & "].EMISSION"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(40, "Transferring data 5 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].EXCESS SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS FROM [" & SrcFile & "].EXCESS"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(50, "Transferring data 6 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].FACILITY SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT, FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH, FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG, PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT, AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM, FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG, EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD, FSTATE, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84, USERID, RPF50M, POPDENFACT, OTHERFACT1N, OTHERFACT1, OTHERFACT2N, OTHERFACT2, OTHERFACT3N, OTHERFACT3, ANNUALOPHOUR FROM [" & SrcFile & "].FACILITY"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(60, "Transferring data 7 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].PROCESS SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT, FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK, HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S, PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL, PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT FROM [" & SrcFile & "].PROCESS"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(70, "Transferring data 8 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].PROP SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT FROM [" & SrcFile & "].PROP"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(80, "Transferring data 9 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].PROPPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER, UTME, UTMN, ELEVATION FROM [" & SrcFile & "].PROPPNTS"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(90, "Transferring data 10 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH FROM [" & SrcFile & "].RECEP"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(100, "Transferring data 11 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].STACK SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK, STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83, SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH, ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT FROM [" & SrcFile & "].STACK"
        TargetCommand.ExecuteNonQuery()

        ProgressUpdate(110, "Transferring data 12 of 12")

        TargetCommand.CommandText = "INSERT INTO [" & DestFile & "].S_UP SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT, HOW_PRESENT, S_UPU, NOTE_SUP FROM [" & SrcFile & "].S_UP"
        TargetCommand.ExecuteNonQuery()

        Catch
            ProgressWindow.Close()
            Throw
        Finally
            ' TargetConnection is still Nothing when the source connection failed to open, because
            ' it is created after that open.
            If TargetConnection IsNot Nothing Then TargetConnection.Close()
            oConn.Close()
        End Try

        ProgressUpdate(120, "Updating Data...")

        ' Runs only after all twelve copies have succeeded and both connections are closed.
        CheckDatabase2()


        ProgressUpdate(130, "Finished")

        ProgressWindow.Close()

        ' Shown before the project is switched, so the duplicate check in ChangeDatabase2 can
        ' still refuse the new file after this message.
        MsgBox("The database upgrade has been completed.", MsgBoxStyle.Information, "Finished")

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the named topic of the compiled help file in the application's files folder.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "upgradingadatabase.htm")
    End Sub

End Class
