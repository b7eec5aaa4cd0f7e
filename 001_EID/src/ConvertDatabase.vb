' Copies a user's Access database into a new .mdb built from a template, in two directions. The
' first section reads any chosen source file into a copy of USERDATABASE.mdb, and the second
' writes the database held in CDatabase into a copy of HARPV1X.mdb. The Browse buttons fill the
' text boxes. Each convert button reads its paths from those boxes, deletes any file already at
' the destination and copies the template there. It then runs one INSERT ... SELECT per table over
' a Jet connection to the destination, while ProgressUpdate moves the GProgress bar in steps of 10
' out of 130. The upgrade then removes the default FACID 0 rows and calls three record-update
' routines on the new file, while the downgrade instead adds 'AREA WIDE' rows with FACID 0 built
' from PROCESS rows.
Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Holds both conversions; its handlers run synchronously on the UI thread, so between the forced
''' repaints the form does not respond until a conversion ends.
''' </summary>
Public Class ConvertDatabase

#Region " Data Members "

    ''' <summary>
    ''' Both sections share these paths. Button1 and Button2 set them for the upgrade, and Button5
    ''' sets both for the downgrade. Each convert button reloads the paths it uses from its own
    ''' section, so the last Browse clicked does not decide what the other button reads and writes.
    ''' </summary>
    Private SrcFile As String
    Private DestFile As String
    ''' <summary>
    ''' Each convert button sets this to its own template just before the copy, and no other handler
    ''' reads it.
    ''' </summary>
    Private TemplateFile As String

#End Region


#Region " Convert HARP 1.4 Forms "

    ''' <summary>
    ''' Lets the user pick an existing .mdb as the upgrade source; on OK the path goes to SrcFile
    ''' and TextBox1, and on Cancel nothing changes. Button4 later reads TextBox1, not SrcFile.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog
        OpenFileDialog1.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
        OpenFileDialog1.FilterIndex = 2
        ' RestoreDirectory puts the current directory back after the dialog closes, so browsing
        ' here does not change it for the rest of the program.
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            SrcFile = OpenFileDialog1.FileName
            TextBox1.Text = SrcFile
        End If

    End Sub

    ''' <summary>
    ''' Asks for the upgrade destination name, which need not exist yet; the dialog's default
    ''' overwrite prompt is the only warning before Button4 deletes an existing file at that path.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog

        SaveFileDialog1.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.Title = "Save As"
        ' DefaultExt lets a typed name such as report be saved as report.mdb.
        SaveFileDialog1.DefaultExt = ".mdb"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

            ' The chosen path goes to TextBox2, which is what Button4 reads; DestFile itself is
            ' reloaded from the box there.
            DestFile = SaveFileDialog1.FileName
            TextBox2.Text = DestFile

        End If

    End Sub

    ''' <summary>
    ''' Moves the shared GProgress bar and caption, and repaints them at once. The conversion runs
    ''' inside a click handler on the UI thread, so without Refresh the window would not redraw
    ''' until the handler returned. The convert buttons call this only with 0 to 130 in steps of 10,
    ''' matching the range they set; CInt rounds any fraction, so 10.5 would show as 10.
    ''' </summary>
    Public Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)

        GlobalForms.GProgress.ProgressBar1.Value = CInt(inc)
        GlobalForms.GProgress.Label1.Text = str
        GlobalForms.GProgress.Refresh()

    End Sub

    ''' <summary>
    ''' Runs the upgrade: checks that both boxes hold a path, shows the progress window and rebuilds
    ''' the destination from the USERDATABASE template. It then copies twelve tables from the
    ''' source, removes the FACID 0 facility and device rows, and runs the three master-table
    ''' updates on the finished file.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim SrcConnection As OleDbConnection
        Dim DestConnection As OleDbConnection
        Dim AccessCommand As OleDbCommand

        ' inspect user input
        If TextBox1.Text = "" Then
            ' An empty box stops the handler before any file is touched or the progress window is
            ' shown.
            MsgBox("Please select a source database.")
            Exit Sub
        ElseIf TextBox2.Text = "" Then
            MsgBox("Please enter the destination database name.")
            Exit Sub
        End If


        ' P is shown before the work starts; because every step runs on this thread, the explicit
        ' Refresh calls below are what make it and this form paint before the first query blocks.
        Dim P As New ProgressBar
        StatusLabel1.Text = "Conversion in progress..."
        P.Show()

        GProgress.Text = "Conversion Status"
        ' A range of 0 to 130 leaves room for twelve table steps of 10 (0 to 110), one update step
        ' at 120 and the final 130.
        GProgress.ProgressBar1.Maximum = 130
        GProgress.ProgressBar1.Minimum = 0
        GProgress.ProgressBar1.Value = 0
        GProgress.Label1.Text = "Please wait..."

        P.Refresh()
        Me.Refresh()

        If (TextBox1.Text <> "" And TextBox2.Text <> "") Then

            ' For example, after Button5 has set SrcFile to CDatabase, these lines put TextBox1's
            ' path back before any file is opened.
            TemplateFile = AppFilesPath() & "\Templates\USERDATABASE.mdb"
            SrcFile = TextBox1.Text
            DestFile = TextBox2.Text

            ' remove existing database if it is present on the path
            If FileExists(DestFile) Then

                ' The old file is deleted first because File.Copy without its overwrite argument
                ' throws when the target exists; if the file is held open elsewhere, Kill itself
                ' throws and nothing below runs.
                Kill(DestFile)

            End If

            ' A failing statement below closes the connections and the progress window, then stops
            ' the method and leaves the destination partly filled.
            File.Copy(TemplateFile, DestFile)
            Try

            ' The Jet 4.0 OLE DB provider opens the .mdb files; opening the source here makes a
            ' missing or unreadable source fail before any row is written.
            SrcConnection = New System.Data.OleDb.OleDbConnection _
              ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SrcFile & "")

            AccessCommand = New OleDbCommand()
            AccessCommand.Connection = SrcConnection
            AccessCommand.Connection.Open()

            DestConnection = New System.Data.OleDb.OleDbConnection _
              ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DestFile & "")

            ' The command is recreated on the destination connection, and every statement below
            ' runs there. Each statement reaches the source by writing its full path in brackets
            ' before the table name, which Jet reads as a table in another database file.
            AccessCommand = New OleDb.OleDbCommand

            AccessCommand.Connection = DestConnection
            AccessCommand.Connection.Open()
            ' Each step shows 'n of 12' with the bar at 10 × (n − 1) before that table's copy
            ' runs, so the caption names the table still in progress; for example, step 4
            ' (EMISSION) shows 30 of 130.
            ProgressUpdate(0, "Transferring data 1 of 12")

            ' Only the listed columns are read from the source table, and the same holds for every
            ' table below; a column not named in a list is never copied.
            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDG" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT" _
              & " FROM [" & SrcFile & "].BLDG"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(10, "Transferring data 2 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDGPNTS" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN" _
              & " FROM [" & SrcFile & "].BLDGPNTS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(20, "Transferring data 3 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].DEVICE" _
              & " SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO," _
              & " SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF," _
              & " EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP," _
              & " CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV" _
              & " FROM [" & SrcFile & "].DEVICE"
            AccessCommand.ExecuteNonQuery()

            ProgressUpdate(30, "Transferring data 4 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].EMISSION" & _
              " SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3," & _
                " EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID," & _
              " CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED," & _
              " ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS" & _
              " FROM [" & SrcFile & "].EMISSION"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(40, "Transferring data 5 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].EXCESS" _
              & " SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS" _
              & " FROM [" & SrcFile & "].EXCESS"

            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(50, "Transferring data 6 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].FACILITY" _
              & " SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT," _
              & " FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID," _
              & " X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83," _
              & " UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH," _
              & " FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG," _
              & " PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT," _
              & " AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM," _
              & " FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG," _
              & " EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY," _
              & " CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP," _
              & " TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD" _
              & " FROM [" & SrcFile & "].FACILITY"

            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(60, "Transferring data 7 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROCESS" _
              & " SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT," _
              & " FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK," _
              & " HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S," _
              & " PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL," _
              & " PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT" _
              & " FROM [" & SrcFile & "].PROCESS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(70, "Transferring data 8 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROP" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT" _
              & " FROM [" & SrcFile & "].PROP"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(80, "Transferring data 9 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROPPNTS" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER," _
              & " UTME, UTMN, ELEVATION" _
              & " FROM [" & SrcFile & "].PROPPNTS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(90, "Transferring data 10 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].RECEP" _
              & " SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID," _
              & " X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83," _
              & " LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES," _
              & " POPWORK, LOC_METH, ARB_LOC_METH" _
              & " FROM [" & SrcFile & "].RECEP"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(100, "Transferring data 11 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].STACK" & _
              " SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK," & _
              " STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID," & _
              " X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83," & _
              " SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH," & _
              " ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT" & _
              " FROM [" & SrcFile & "].STACK"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(110, "Transferring data 12 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].S_UP" & _
              " SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT," & _
              " HOW_PRESENT, S_UPU, NOTE_SUP" & _
              " FROM [" & SrcFile & "].S_UP"
            AccessCommand.ExecuteNonQuery()

            ' 'Delete' default facility and device.
            AccessCommand.CommandText = "DELETE * FROM [" & DestFile & "].Facility WHERE Facid=0"
            ' Both deletes run after all twelve copies, so any FACID 0 facility or device read
            ' from the source is dropped from the new file, while PROCESS, EMISSION, STACK and
            ' other rows with FACID 0 stay.
            AccessCommand.ExecuteNonQuery()
            AccessCommand.CommandText = "DELETE * FROM [" & DestFile & "].device WHERE facid=0"
            AccessCommand.ExecuteNonQuery()

            ' The Finally block closes these connections again after this; a second Close on an
            ' OleDbConnection does nothing.
            DestConnection.Close()
            SrcConnection.Close()
            Catch
                ' The bare Throw passes on the original exception with its stack trace;
                ' StatusLabel1 keeps 'Conversion in progress...' because the lines that reset it
                ' are skipped.
                P.Close()
                Throw
            Finally
                ' A connection stays Nothing until its New line runs, so these checks let Finally
                ' complete even when the failure came from creating the source connection.
                If DestConnection IsNot Nothing Then DestConnection.Close()
                If SrcConnection IsNot Nothing Then SrcConnection.Close()
            End Try

            ' The update routines receive only the destination path, and they run after Finally
            ' has closed both connections, so this method no longer holds the new file open.
            ProgressUpdate(120, "Updating Data...")
            ' ------------- update master tables -------------
            Call UpdateFACILITYRecords(DestFile, False)
            Call UpdateRECEPRecords(DestFile, False)
            ' we have to updatereleases last else UpdateFacilityColumns function is skipped in UpdateReleaseColumns see GLOBALSUBS.vb
            Call UpdateRELEASERecords(DestFile, False)
            '-------------------------------------------------

            ProgressUpdate(130, "Finished")
            ' P is closed before the message box so the progress window does not stay on screen
            ' behind it.
            P.Close()

            MsgBox("Finished", MsgBoxStyle.Information, "Conversion")
            StatusLabel1.Text = "Ready"

        Else
            StatusLabel1.Text = "Operation stopped.  Please check the input and output parameters."
        End If

    End Sub

#End Region

#Region " Convert HARP 2.x Forms "

    ''' <summary>
    ''' Runs the downgrade from the database named by CDatabase into a fresh copy of the HARPV1X
    ''' template. It makes the same twelve table copies as the upgrade, but it removes EMISSION rows
    ''' noted as user-defined pollutants and adds AREA WIDE facility and device rows with FACID 0.
    ''' No master-table updates run afterwards.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim SrcConnection As OleDbConnection
        Dim DestConnection As OleDbConnection
        Dim AccessCommand As OleDbCommand

        ' inspect user input
        If TextBox3.Text = "" Then
            ' Only the destination is checked; the source is whatever CDatabase holds when the
            ' button is clicked.
            MsgBox("Please enter the destination database name.")
            Exit Sub
        End If

        ' The progress setup matches the upgrade, including the maximum of 130, although this path
        ' has no step at 120.
        Dim P As New ProgressBar
        StatusLabel1.Text = "Conversion in progress..."
        P.Show()

        GProgress.Text = "Conversion Status"
        GProgress.ProgressBar1.Maximum = 130
        GProgress.ProgressBar1.Minimum = 0
        GProgress.ProgressBar1.Value = 0
        GProgress.Label1.Text = "Please wait..."

        P.Refresh()
        Me.Refresh()

        ' TextBox3 is filled only by Button5, so a non-empty box means a destination was chosen.
        If (TextBox3.Text <> "") Then
            ' SrcFile is set from CDatabase again here rather than from any box, so the current
            ' database at click time is read even if it changed after Button5 was used.
            SrcFile = CDatabase
            DestFile = TextBox3.Text

            ' remove existing database if it is present on the path
            If FileExists(DestFile) Then

                Kill(DestFile)
            End If

            TemplateFile = AppFilesPath() & "\Templates\HARPV1X.mdb"
            ' Copying the HARPV1X template gives the destination the tables that the INSERTs below
            ' fill.
            File.Copy(TemplateFile, DestFile)
            Try

            SrcConnection = New System.Data.OleDb.OleDbConnection _
              ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SrcFile & "")

            AccessCommand = New OleDbCommand()
            AccessCommand.Connection = SrcConnection
            AccessCommand.Connection.Open()

            DestConnection = New System.Data.OleDb.OleDbConnection _
              ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DestFile & "")

            AccessCommand = New OleDb.OleDbCommand

            AccessCommand.Connection = DestConnection
            AccessCommand.Connection.Open()
            ' The captions and values follow the same 0 to 110 steps as the upgrade; step 4 keeps
            ' its caption while the EMISSION delete also runs.
            ProgressUpdate(0, "Transferring data 1 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDG" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT" _
              & " FROM [" & SrcFile & "].BLDG"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(10, "Transferring data 2 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].BLDGPNTS" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN" _
              & " FROM [" & SrcFile & "].BLDGPNTS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(20, "Transferring data 3 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].DEVICE" _
              & " SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO," _
              & " SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF," _
              & " EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP," _
              & " CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV" _
              & " FROM [" & SrcFile & "].DEVICE"
            AccessCommand.ExecuteNonQuery()

            ProgressUpdate(30, "Transferring data 4 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].EMISSION" & _
              " SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3," & _
                " EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID," & _
              " CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED," & _
              " ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS" & _
              " FROM [" & SrcFile & "].EMISSION"
            AccessCommand.ExecuteNonQuery()

            ' delete DEFAULT pollutant record
            AccessCommand.CommandText = "DELETE * FROM [" & DestFile & "].EMISSION WHERE Note_ems = 'USER-DEFINED POLLUTANT'"

            ' This delete runs on the destination right after EMISSION is filled, so the matching
            ' rows stay in the source; it matches on the note text rather than on a key.
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(40, "Transferring data 5 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].EXCESS" _
              & " SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS" _
              & " FROM [" & SrcFile & "].EXCESS"

            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(50, "Transferring data 6 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].FACILITY" _
              & " SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT," _
              & " FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID," _
              & " X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83," _
              & " UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH," _
              & " FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG," _
              & " PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT," _
              & " AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM," _
              & " FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG," _
              & " EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY," _
              & " CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP," _
              & " TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD" _
              & " FROM [" & SrcFile & "].FACILITY"
            AccessCommand.ExecuteNonQuery()

            ' Copy "HARP V2 NON-EXHAUSTIVE FACILITIES" to HARPV1X.

            ' Copy a "Special" facility to Facility table
            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].FACILITY" _
                & " SELECT PROCESS.CO, PROCESS.FACID, PROCESS.AB, PROCESS.DIS, PROCESS.YEAR FROM [" & _
                SrcFile & "].PROCESS WHERE PROCESS.FACID=0 AND PROCESS.DEV=0"
            ' One FACILITY row is added for each CO, AB, DIS and YEAR among the PROCESS rows with
            ' FACID 0 and DEV 0; repeats break the key and are left out. Only CO, FACID, AB, DIS and
            ' YEAR are set; the other columns get the table's defaults or NULL.
            AccessCommand.ExecuteNonQuery()
            ' This names every FACID 0 facility 'AREA WIDE': both the rows just built from PROCESS
            ' and any FACID 0 row copied from the source FACILITY table.
            AccessCommand.CommandText = "UPDATE [" & DestFile & "].FACILITY SET FNAME='AREA WIDE' WHERE FACID=0"
            AccessCommand.ExecuteNonQuery()
            ' Copy "Special" devices to the Device Table.
            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].DEVICE" _
                & " SELECT PROCESS.CO, PROCESS.FACID, PROCESS.AB, PROCESS.DIS, PROCESS.DEV, PROCESS.YEAR FROM [" & _
                SrcFile & "].PROCESS WHERE PROCESS.FACID=0 AND PROCESS.DEV=0"
            ' This mirrors the FACILITY insert with DEV added, so it draws on the same PROCESS
            ' rows with FACID 0 and DEV 0 and sets only CO, FACID, AB, DIS, DEV and YEAR.
            AccessCommand.ExecuteNonQuery()
            ' As with FACILITY, the name is set on every FACID 0 device, whatever its DEV.
            AccessCommand.CommandText = "UPDATE [" & DestFile & "].DEVICE SET DEVNM='AREA WIDE' WHERE FACID=0"
            AccessCommand.ExecuteNonQuery()

            ' PROCESS is copied after the AREA WIDE rows are built, so the FACID 0 processes land
            ' in a file that already has a facility and device with FACID 0.
            ProgressUpdate(60, "Transferring data 7 of 12")
            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROCESS" _
              & " SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT," _
              & " FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK," _
              & " HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S," _
              & " PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL," _
              & " PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT" _
              & " FROM [" & SrcFile & "].PROCESS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(70, "Transferring data 8 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROP" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT" _
              & " FROM [" & SrcFile & "].PROP"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(80, "Transferring data 9 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].PROPPNTS" _
              & " SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER," _
              & " UTME, UTMN, ELEVATION" _
              & " FROM [" & SrcFile & "].PROPPNTS"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(90, "Transferring data 10 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].RECEP" _
              & " SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID," _
              & " X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83," _
              & " LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES," _
              & " POPWORK, LOC_METH, ARB_LOC_METH" _
              & " FROM [" & SrcFile & "].RECEP"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(100, "Transferring data 11 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].STACK" & _
              " SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK," & _
              " STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID," & _
              " X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83," & _
              " SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH," & _
              " ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT" & _
              " FROM [" & SrcFile & "].STACK"
            AccessCommand.ExecuteNonQuery()
            ProgressUpdate(110, "Transferring data 12 of 12")

            AccessCommand.CommandText = "INSERT INTO [" & DestFile & "].S_UP" & _
              " SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT," & _
              " HOW_PRESENT, S_UPU, NOTE_SUP" & _
              " FROM [" & SrcFile & "].S_UP"
            AccessCommand.ExecuteNonQuery()

            DestConnection.Close()
            SrcConnection.Close()
            Catch
                P.Close()
                Throw
            Finally
                If DestConnection IsNot Nothing Then DestConnection.Close()
                If SrcConnection IsNot Nothing Then SrcConnection.Close()
            End Try

            ' No update step follows the copies here, so the bar goes from 110 straight to 130.
            ProgressUpdate(130, "Finished")
            P.Close()

            MsgBox("Finished", MsgBoxStyle.Information, "Conversion")
            StatusLabel1.Text = "Ready"

        Else

            StatusLabel1.Text = "Operation stopped.  Please check the input and output parameters."

        End If

    End Sub

    ''' <summary>
    ''' Picks the downgrade destination and shows it in TextBox3, which is what Button3 reads;
    ''' Button3 overwrites the SrcFile and DestFile values set here before any file is opened.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog

        SaveFileDialog1.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.Title = "Save As"
        SaveFileDialog1.DefaultExt = ".mdb"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            SrcFile = CDatabase
            DestFile = SaveFileDialog1.FileName
            TextBox3.Text = DestFile
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sets the status text shown before any conversion; each successful conversion sets it back to
    ''' the same value.
    ''' </summary>
    Private Sub ConvertDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StatusLabel1.Text = "Ready"
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the compiled HTML help file eim.chm in the application files folder at its
        ' convertingadatabase.htm topic.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "convertingadatabase.htm")
    End Sub
End Class
