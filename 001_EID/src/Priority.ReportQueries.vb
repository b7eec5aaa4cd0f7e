' Runs the prioritization report steps on the Priority form: choosing one facility or a facility
' list, filling the year list, confirming and running the report, and building the SQL that
' selects facility, device, process and emission values. A single facility is carried as a
' pipe-separated key in TextBox3, and its fields feed both the year lookup and the year selection.
' The create-report handler runs its steps in a fixed order. Each helper returns True on failure,
' which stops the chain, and LoadTempFacTable fills TEMPFACILITY2 before scores are calculated.
' Both query builders join FACILITY to TEMPFACILITY2 on year and the four key fields, so they
' return rows only for the facility-years loaded there.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Priority
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the single-facility option is clicked. If it is checked, the handler takes the
    ''' facility key from TextBox3, optionally after the facility dialog, refills the year list for
    ''' that facility and selects the year stored in the key. If it is unchecked, TextBox3 is only
    ''' disabled and keeps its text.
    ''' </summary>
    Private Sub RadioButton18_Click(sender As Object, e As EventArgs) Handles RadioButton18.Click

        Dim P As String()
        Dim frm As New SelectForm

        If RadioButton18.Checked = True Then
            TextBox3.Enabled = True

            If noreport = False Then 'if priority is being called as part of create report
                ' Open form to select facility
                frm.FormSettings(SelectForm.TrgtCntrl.SingleFacilityForPrioritization, SelectForm.FormTyp.FacilityList, "Select Facility", "Select Facility", False, True)
                ' ShowDialog blocks until the selection form closes, so the TextBox3 check below
                ' sees whatever is there once the dialog is gone.
                frm.ShowDialog()
            End If

            ' With no facility key there is nothing to query, so the year list keeps its old items
            ' and TextBox3 stays enabled.
            If TextBox3.Text = "" Then Exit Sub

            ' Get all the years for this facility
            If PopulateYear2() = True Then Exit Sub

            ' Built array of strings from text in text box
            P = Split(TextBox3.Text, "|")

            ' Loop through the combobox to look for the matching year
            For I As Integer = 0 To ComboBox5.Items.Count - 1
                ' P holds the pipe-separated key fields, and index 5 is the year, so for a key
                ' like 101|x|15|A|B|2018 the loop looks for the item 2018. A key with fewer than
                ' six fields makes P(5) throw here. If no item matches, the selection stays at
                ' index 0, the earliest year, as set by PopulateYear2.
                If ComboBox5.Items(I) = P(5) Then
                    ' Set the year to the active year
                    ComboBox5.SelectedIndex = I
                    Exit Sub
                End If
            Next
        Else
            TextBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refills ComboBox5 with the distinct years found for the current scope and selects the first
    ''' one. Returns False on success and True after showing an error, which is the same convention
    ''' the report chain uses to stop early.
    ''' </summary>
    Public Function PopulateYear2() As Boolean

        ' Fill Year Field for ALL 

        Dim newsql As String
        Dim FacVals As String()
        Dim newreader As OleDbDataReader = Nothing
        Dim newconnection As OleDbConnection = Nothing

        Try
            'initialize
            ' The Jet 4.0 OLE DB provider exists only as a 32-bit component, so this needs a
            ' 32-bit process.
            newconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            Dim newcommand As New OleDbCommand

            ' The table comes from the scope option: the facility list table in list mode and the
            ' facility table in single-facility mode.
            newsql = "SELECT YEAR FROM "
            If RadioButton15.Checked = True Then newsql = newsql & "faclist "
            If RadioButton18.Checked = True Then newsql = newsql & "facility "
            newsql = newsql & "Where "
            ' Excludes rows whose facid is 0 and gives the WHERE clause a base condition, so each
            ' single-facility filter can start with "and".
            newsql = newsql & "facid <> 0 "

            If RadioButton18.Checked = True Then
                ' Key fields read here are 0 facid, 2 co, 3 ab and 4 dis; field 1 is not read.
                FacVals = Split(TextBox3.Text, "|")
                ' OleDb binds "?" placeholders by position, not by the names given to
                ' AddWithValue, so the four parameters must be added in the same order as these
                ' clauses.
                newsql = newsql & "and facid = ? and "
                newsql = newsql & "co = ? and "
                newsql = newsql & "ab = ? and "
                newsql = newsql & "dis = ? "
                ' Val reads only leading digits, so "15x" gives 15 and text with no leading digits
                ' gives 0; facid and co are bound as numbers, ab and dis as strings.
                newcommand.Parameters.AddWithValue("@facid", Val(FacVals(0)))
                newcommand.Parameters.AddWithValue("@co", Val(FacVals(2)))
                newcommand.Parameters.AddWithValue("@ab", FacVals(3))
                newcommand.Parameters.AddWithValue("@dis", FacVals(4))
            End If

            ' Grouping on YEAR gives one row per distinct year in ascending order, so index 0
            ' below is the earliest year.
            newsql = newsql & "GROUP BY YEAR ORDER BY YEAR"

            newcommand.CommandText = newsql
            newcommand.Connection = newconnection
            newcommand.Connection.Open()

            'add existing values to picklist
            ComboBox5.Items.Clear()

            newreader = newcommand.ExecuteReader()

            While newreader.Read()
                Dim yearText As String = newreader("YEAR").ToString()
                ComboBox5.Items.Add(yearText)
            End While
            ' If the query finds no years, setting index 0 throws, and the Catch shows the message
            ' and returns True.
            ComboBox5.SelectedIndex = 0

            newreader.Close()

            Return False

        Catch ex As Exception
            MsgBox("Failed retrieving years: " & ex.ToString)
            Return True
        Finally
            ' Runs on both success and failure, so the connection is released even when the query
            ' or the list update throws.
            If newreader IsNot Nothing Then newreader.Close()
            If newconnection IsNot Nothing Then newconnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns False only when the active scope has nothing chosen: an empty facility key in
    ''' single-facility mode, or the placeholder text still showing in the list picker in list mode.
    ''' With neither option checked it returns True.
    ''' </summary>
    Function FacilitySelected() As Boolean
        'Determine if any facilities were selected.  Text boxes in the priotization report should not be blank

        If RadioButton18.Checked = True Then
            If TextBox3.Text = "" Then
                Return False
            End If
        ElseIf RadioButton15.Checked = True Then
            If ComboBox1.Text = "Select a List" Then
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs the whole report in order: confirmation, selection check, version warning, list
    ''' loading, year, temporary facility table, score calculation and then the report. The first
    ''' helper that returns True ends the handler, so scores are not calculated when TEMPFACILITY2
    ''' failed to load.
    ''' </summary>
    Private Sub btnCreateReport_Click(sender As Object, e As EventArgs) Handles btnCreateReport.Click

        Dim msg As String

        msg = "Please make sure receptor proximity is calculated or entered for all selected facilities in ""Proximity and Adjustment Factors"" window.  If no proximity is found or calculated, then HARP assumes it is zero and the receptor proximity factor will be 1.  "

        If chkDPA.Checked = True Then
            msg = msg & "When a release or release height is not associated with a process, a zero release height is assumed in the prioritization score calculation for the Dispersion Adjustment Procedure."
        End If

        msg = msg & vbNewLine & vbNewLine
        msg = msg & "This will recalculate the prioritization scores for all selected facilities and premanently overwrite previous scores in the database for these facilities."
        msg = msg & vbNewLine & vbNewLine & "Are you sure you want to proceed?"
        ' The confirmation comes before the selection check, so answering No leaves the database
        ' untouched.
        If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        If FacilitySelected() = False Then
            MsgBox("Please select facilities for the prioritization report.")
            Exit Sub
        End If

        ' Compares only the file name of the utility tables path with the installed version name.
        ' A mismatch shows a warning, but the report still runs.
        If Path.GetFileName(GlobalVariables.CCEIDARSUtilityTables) <> GlobalVariables.InstalledVersionCEIDARSTables Then
            MsgBox("This report is based on CEIDARS database version " & Path.GetFileName(GlobalVariables.CCEIDARSUtilityTables) & ", which is not the installed version " & GlobalVariables.InstalledVersionCEIDARSTables & ".")
        End If

        If RadioButton15.Checked = True Then
            ' In list mode the chosen list file is looked up in the folder that holds the project
            ' file and loaded by LoadFaclistTable; a True result stops the report.
            If GlobalFunctions.LoadFaclistTable(Path.GetDirectoryName(GlobalVariables.ProjectPath) & "\" & ComboBox1.Text) = True Then Exit Sub
        End If

        ' YEAR takes the chosen year as a number, so "2018" gives 2018, and Val gives 0 for an
        ' empty box.
        YEAR = Val(ComboBox5.Text)

        If LoadTempFacTable() = True Then Exit Sub

        ' CALCULATE SCORES 
        If CalculateScores() = True Then Exit Sub

        ' Report the results
        Threading.Thread.Sleep(1000)
        ' The one-second sleep runs on the UI thread, so the form does not respond during that
        ' pause before DoReport runs.
        DoReport()

    End Sub

    ''' <summary>
    ''' Replaces the contents of TEMPFACILITY2 with the facility-years chosen for this run, using
    ''' the SELECT returned by BuildTempFacSQL. Both statements run on one connection without a
    ''' transaction, so if the insert fails the table is left empty and the method returns True
    ''' after a message.
    ''' </summary>
    Public Function LoadTempFacTable() As Boolean

        Dim tempsql As String
        Dim tempconnection As OleDbConnection = Nothing
        Try
            'initialize
            tempconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            Dim tempcommand As New OleDbCommand

            ' Clearing the table first keeps facilities from an earlier run out of the joins in
            ' the report queries.
            tempsql = "DELETE * FROM TEMPFACILITY2"
            tempcommand.CommandText = tempsql
            tempcommand.Connection = tempconnection
            tempconnection.Open()
            tempcommand.ExecuteNonQuery()

            tempsql = "INSERT INTO TEMPFACILITY2 "
            tempsql = tempsql & BuildTempFacSQL()

            tempcommand.CommandText = tempsql
            tempcommand.ExecuteNonQuery()

            tempconnection.Close()
            Return False

        Catch ex As Exception

            MsgBox("Populating Tempfacility2 table failed: " & ex.ToString)
            Return True
        Finally
            If tempconnection IsNot Nothing Then tempconnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds a detail query with no grouping. With all flags False it selects facility columns
    ''' only. DevTrue adds device columns, tables and joins. ProTrue or PolTrue adds those plus the
    ''' process columns and the SIC and SCC lookups, so PolTrue builds the same query as ProTrue
    ''' here.
    ''' </summary>
    Private Function BuildScoreSummarySQL(ByVal DevTrue As Boolean, ByVal ProTrue As Boolean, ByVal PolTrue As Boolean) As String

        Dim tempsql As String

        ' GET THE RIGHT EEP AND DAP NUMBERS

        tempsql = "SELECT facility.DIS, facility.AB, facility.CO, facility.FACID, facility.FNAME, facility.Proximity, facility.ProximityMethod, facility.CANCEREPP AS FACCANCEREPP, facility.NONCANCEREPP AS FACNONCANCEREPP, facility.ACUTEEPP AS FACACUTEEPP, facility.CHRONICEPP AS FACCHRONICEPP, "
        tempsql = tempsql & "facility.CANCERDAP AS FACCANCERDAP, facility.NONCANCERDAP AS FACNONCANCERDAP, facility.ACUTEDAP AS FACACUTEDAP, facility.CHRONICDAP AS FACCHRONICDAP, facility.TS"
        tempsql = tempsql & ", facility.AnnualOpHour, facility.RPF50m, facility.PriorityMultiplier, facility.PopDenFact, "
        tempsql = tempsql & "facility.OtherFact1N, facility.OtherFact1, facility.OtherFact2N, facility.OtherFact2, facility.OtherFact3N, facility.OtherFact3, facility.CAN_PRI_MULT, facility.CHRONIC_PRI_MULT"

        If DevTrue = True Or ProTrue = True Or PolTrue = True Then
            tempsql = tempsql & ", DEVICE.DEV, DEVICE.CANCEREPP AS DEVCANCEREPP, DEVICE.NONCANCEREPP AS DEVNONCANCEREPP, DEVICE.ACUTEEPP AS DEVACUTEEPP, DEVICE.CHRONICEPP AS DEVCHRONICEPP, DEVICE.CANCERDAP AS DEVCANCERDAP, DEVICE.NONCANCERDAP AS DEVNONCANCERDAP, DEVICE.ACUTEDAP AS DEVACUTEDAP, DEVICE.CHRONICDAP AS DEVCHRONICDAP"
        End If

        If ProTrue = True Or PolTrue = True Then
            tempsql = tempsql & ", PROCESS.PROID, PROCESS.SIC, SIC.SICN, PROCESS.SCC, SCC.SCC1N, PROCESS.CANCEREPP AS PROCANCEREPP, PROCESS.NONCANCEREPP AS PRONONCANCEREPP, PROCESS.ACUTEEPP AS PROACUTEEPP, PROCESS.CHRONICEPP AS PROCHRONICEPP, PROCESS.CANCERDAP AS PROCANCERDAP, PROCESS.NONCANCERDAP AS PRONONCANCERDAP, PROCESS.ACUTEDAP AS PROACUTEDAP, PROCESS.CHRONICDAP AS PROCHRONICDAP"
        End If

        ' The tables are comma-joined and tied together in WHERE, which makes inner joins, so a
        ' facility without any EMISSION row for its year drops out. Because nothing is grouped,
        ' even the facility-level query returns one row per matching emission row.
        tempsql = tempsql & " FROM FACILITY, TEMPFACILITY2, EMISSION"

        If DevTrue = True Or ProTrue = True Or PolTrue = True Then tempsql = tempsql & ", DEVICE"

        If ProTrue = True Or PolTrue = True Then
            tempsql = tempsql & ", PROCESS, "
            ' The bracketed path makes Jet read SIC and SCC from the separate utility tables
            ' database instead of the project database.
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].SIC, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].SCC "
        End If

        ' Matching TEMPFACILITY2 on year and all four key fields limits the output to the
        ' facility-years loaded for this run.
        tempsql = tempsql & " WHERE (FACILITY.YEAR = TempFACILITY2.YEAR) AND (FACILITY.DIS = TempFACILITY2.DIS) AND (FACILITY.AB = TempFACILITY2.AB) AND (FACILITY.FACID = TempFACILITY2.FACID) AND (FACILITY.CO = TempFACILITY2.CO) "

        tempsql = tempsql & "and facility.facid = emission.facid and "
        tempsql = tempsql & "facility.co = emission.co and "
        tempsql = tempsql & "facility.ab = emission.ab and "
        tempsql = tempsql & "facility.dis = emission.dis and "
        tempsql = tempsql & "facility.year = emission.year "

        If DevTrue = True Or ProTrue = True Or PolTrue = True Then
            tempsql = tempsql & "and device.facid=facility.facid and "
            tempsql = tempsql & "device.co=facility.co and "
            tempsql = tempsql & "device.ab=facility.ab and "
            tempsql = tempsql & "device.dis=facility.dis and "
            tempsql = tempsql & "device.year=facility.year "
            tempsql = tempsql & "and DEVICE.facid = emission.facid and "
            tempsql = tempsql & "DEVICE.co = emission.co and "
            tempsql = tempsql & "DEVICE.ab = emission.ab and "
            tempsql = tempsql & "DEVICE.dis = emission.dis and "
            tempsql = tempsql & "DEVICE.year = emission.year and "
            ' Linking devices to emissions by DEV as well as the facility key gives one row per
            ' emission of each device, not every device crossed with every emission.
            tempsql = tempsql & "device.DEV = EMISSION.DEV "
        End If

        If ProTrue = True Or PolTrue = True Then
            tempsql = tempsql & "and device.facid=process.facid and "
            tempsql = tempsql & "device.co=process.co and "
            tempsql = tempsql & "device.ab=process.ab and "
            tempsql = tempsql & "device.dis=process.dis and "
            tempsql = tempsql & "device.dev=process.dev and "
            tempsql = tempsql & "device.year=process.year AND "

            tempsql = tempsql & "device.DEV=process.DEV AND "

            tempsql = tempsql & "emission.facid=process.facid and "
            tempsql = tempsql & "emission.co=process.co and "
            tempsql = tempsql & "emission.ab=process.ab and "
            tempsql = tempsql & "emission.dis=process.dis and "
            tempsql = tempsql & "emission.dev=process.dev and "
            tempsql = tempsql & "emission.proid=process.proid and "
            tempsql = tempsql & "emission.year=process.year and "
            ' These lookup joins are also inner joins, so a process whose SCC or SIC code is
            ' missing from the utility tables is left out.
            tempsql = tempsql & "process.scc=scc.scc and "
            tempsql = tempsql & "process.sic=sic.sic "
        End If

        ' Sorting always starts with dis, ab, co. For example, no flags with score sort gives
        ' ORDER BY facility.dis, facility.ab, facility.co, FACILITY.TS DESC, facility.facid.
        ' ProTrue with type sort gives dis, ab, co, SIC, SCC, facid, DEV, PROID.
        tempsql = tempsql & "ORDER BY "
        tempsql = tempsql & "facility.dis, facility.ab, facility.co, "
        ' Type sorting needs the process columns, so it is skipped at the facility and device
        ' levels.
        If Me.rbtSortByType.Checked = True And (ProTrue = True Or PolTrue = True) Then tempsql = tempsql & "PROCESS.SIC, PROCESS.SCC, "
        If Me.rbtSortByScore.Checked = True Then tempsql = tempsql & "FACILITY.TS DESC, "
        tempsql = tempsql & "facility.facid"
        If DevTrue = True Or ProTrue = True Or PolTrue = True Then tempsql = tempsql & " , DEVICE.DEV"
        If ProTrue = True Or PolTrue = True Then tempsql = tempsql & " , PROCESS.PROID"

        Return tempsql

    End Function

    ''' <summary>
    ''' Builds an emission-level query at one of three levels, with one flag meant to be True per
    ''' call. Each block appends its own columns, FROM, WHERE and ORDER BY after the shared facility
    ''' column list. With no flag set, the result is only the column list and has no FROM.
    ''' </summary>
    Private Function BuildScoreWithEMSSQL(ByVal FacTrue As Boolean, ByVal DevTrue As Boolean, ByVal ProTrue As Boolean) As String
        Dim tempsql As String

        ' GET THE RIGHT EEP AND DAP NUMBERS

        tempsql = "SELECT facility.DIS, facility.AB, facility.CO, facility.FACID, facility.FNAME, facility.Proximity, facility.ProximityMethod, facility.CANCEREPP AS FACCANCEREPP, facility.NONCANCEREPP AS FACNONCANCEREPP, facility.ACUTEEPP AS FACACUTEEPP, facility.CHRONICEPP AS FACCHRONICEPP, "
        tempsql = tempsql & "facility.CANCERDAP AS FACCANCERDAP, facility.NONCANCERDAP AS FACNONCANCERDAP, facility.ACUTEDAP AS FACACUTEDAP, facility.CHRONICDAP AS FACCHRONICDAP, facility.TS"
        tempsql = tempsql & ", facility.AnnualOpHour, facility.RPF50m, facility.PriorityMultiplier, facility.PopDenFact, "
        tempsql = tempsql & "facility.OtherFact1N, facility.OtherFact1, facility.OtherFact2N, facility.OtherFact2, facility.OtherFact3N, facility.OtherFact3"

        If FacTrue = True Then
            ' At facility level there is one row per facility and pollutant. Emissions and score
            ' values are summed over the emission rows, the highest hourly value is kept, and
            ' First picks one NOTE_EMS from the group. For example, two rows of one pollutant with
            ' EMS 1.5 and 2.5 give a totalemission of 4.0.
            tempsql = tempsql & ", emission.pol, First(emission.NOTE_EMS) AS FirstOfNOTE_EMS, pollutant.polabbrev, SUM(EMS) AS totalemission, max(hrmaxems) as maxems"
            tempsql = tempsql & ", SUM(emission.CANCEREPP) AS EMSCANCEREPP, SUM(emission.NONCANCEREPP) AS EMSNONCANCEREPP, SUM(emission.ACUTEEPP) AS EMSACUTEEPP, SUM(emission.CHRONICEPP) AS EMSCHRONICEPP, SUM(emission.CANCERDAP) AS EMSCANCERDAP, SUM(emission.NONCANCERDAP) AS EMSNONCANCERDAP, SUM(emission.ACUTEDAP) AS EMSACUTEDAP, SUM(emission.CHRONICDAP) AS EMSCHRONICDAP"

            tempsql = tempsql & " FROM FACILITY, TEMPFACILITY2, EMISSION, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].pollutant "

            tempsql = tempsql & "WHERE (FACILITY.YEAR = TempFACILITY2.YEAR) AND (FACILITY.DIS = TempFACILITY2.DIS) AND (FACILITY.AB = TempFACILITY2.AB) AND (FACILITY.FACID = TempFACILITY2.FACID) AND (FACILITY.CO = TempFACILITY2.CO) "
            tempsql = tempsql & "and facility.facid = emission.facid and "
            tempsql = tempsql & "facility.co = emission.co and "
            tempsql = tempsql & "facility.ab = emission.ab and "
            tempsql = tempsql & "facility.dis = emission.dis and "
            tempsql = tempsql & "facility.year = emission.year and "
            tempsql = tempsql & "emission.pol = pollutant.pol "
            ' Jet requires every selected column that is not aggregated to appear in GROUP BY.
            ' Swapping the places of TS and FACID does not change the groups; only ORDER BY sets
            ' the row order.
            tempsql = tempsql & "GROUP BY facility.DIS, facility.AB, facility.CO, "
            If Me.rbtSortByScore.Checked = True Then
                tempsql = tempsql & "FACILITY.TS, facility.FACID, "
            Else
                tempsql = tempsql & "FACILITY.FACID, facility.TS, "
            End If
            tempsql = tempsql & "facility.FNAME, facility.Proximity, facility.ProximityMethod, facility.CANCEREPP, facility.NONCANCEREPP, facility.ACUTEEPP, facility.CHRONICEPP, "
            tempsql = tempsql & "facility.CANCERDAP, facility.NONCANCERDAP, facility.ACUTEDAP, facility.CHRONICDAP"

            tempsql = tempsql & ", facility.PriorityMultiplier, facility.RPF50m, facility.PopDenFact, facility.AnnualOpHour, "
            tempsql = tempsql & "facility.OtherFact1N, facility.OtherFact1, facility.OtherFact2N, facility.OtherFact2, facility.OtherFact3N, facility.OtherFact3"
            tempsql = tempsql & ", emission.pol, pollutant.polabbrev "
            ' Pollutants are listed by abbreviation within each facility. With score sort,
            ' facilities with a higher TS come first within each dis, ab, co group.
            tempsql = tempsql & "ORDER BY facility.dis, facility.ab, facility.co, "
            If Me.rbtSortByScore.Checked = True Then
                tempsql = tempsql & "FACILITY.TS DESC, "
            End If
            tempsql = tempsql & "facility.facid, pollutant.polabbrev"
        End If

        If DevTrue = True Then
            ' At device level the sums are the same, but they are grouped per facility, device and
            ' pollutant, so each device gets its own pollutant totals.
            tempsql = tempsql & ", DEVICE.DEV, DEVICE.CANCEREPP AS DEVCANCEREPP, DEVICE.NONCANCEREPP AS DEVNONCANCEREPP, DEVICE.ACUTEEPP AS DEVACUTEEPP, DEVICE.CHRONICEPP AS DEVCHRONICEPP, DEVICE.CANCERDAP AS DEVCANCERDAP, DEVICE.NONCANCERDAP AS DEVNONCANCERDAP, DEVICE.ACUTEDAP AS DEVACUTEDAP, DEVICE.CHRONICDAP AS DEVCHRONICDAP"

            tempsql = tempsql & ", emission.pol, First(emission.NOTE_EMS) AS FirstOfNOTE_EMS, pollutant.polabbrev, SUM(EMS) AS totalemission, max(hrmaxems) as maxems"
            tempsql = tempsql & ", SUM(emission.CANCEREPP) AS EMSCANCEREPP, SUM(emission.NONCANCEREPP) AS EMSNONCANCEREPP, SUM(emission.ACUTEEPP) AS EMSACUTEEPP, SUM(emission.CHRONICEPP) AS EMSCHRONICEPP, SUM(emission.CANCERDAP) AS EMSCANCERDAP, SUM(emission.NONCANCERDAP) AS EMSNONCANCERDAP, SUM(emission.ACUTEDAP) AS EMSACUTEDAP, SUM(emission.CHRONICDAP) AS EMSCHRONICDAP"

            tempsql = tempsql & " FROM FACILITY, TEMPFACILITY2, DEVICE, EMISSION, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].pollutant "


            tempsql = tempsql & "WHERE (FACILITY.YEAR = TempFACILITY2.YEAR) AND (FACILITY.DIS = TempFACILITY2.DIS) AND (FACILITY.AB = TempFACILITY2.AB) AND (FACILITY.FACID = TempFACILITY2.FACID) AND (FACILITY.CO = TempFACILITY2.CO) "
            tempsql = tempsql & "and device.facid=facility.facid and "
            tempsql = tempsql & "device.co=facility.co and "
            tempsql = tempsql & "device.ab=facility.ab and "
            tempsql = tempsql & "device.dis=facility.dis and "
            tempsql = tempsql & "device.year=facility.year AND "
            tempsql = tempsql & "DEVICE.facid = emission.facid and "
            tempsql = tempsql & "DEVICE.co = emission.co and "
            tempsql = tempsql & "DEVICE.ab = emission.ab and "
            tempsql = tempsql & "DEVICE.dis = emission.dis and "
            tempsql = tempsql & "DEVICE.year = emission.year and "
            tempsql = tempsql & "device.DEV = EMISSION.DEV AND "
            tempsql = tempsql & "emission.pol = pollutant.pol "

            tempsql = tempsql & "GROUP BY facility.DIS, facility.AB, facility.CO, "
            If Me.rbtSortByScore.Checked = True Then
                tempsql = tempsql & "FACILITY.TS, facility.FACID, "
            Else
                tempsql = tempsql & "FACILITY.FACID, facility.TS, "
            End If
            tempsql = tempsql & "facility.FNAME, facility.Proximity, facility.ProximityMethod, facility.CANCEREPP, facility.NONCANCEREPP, facility.ACUTEEPP, facility.CHRONICEPP, "
            tempsql = tempsql & "facility.CANCERDAP, facility.NONCANCERDAP, facility.ACUTEDAP, facility.CHRONICDAP"
            tempsql = tempsql & ", facility.PriorityMultiplier, facility.RPF50m, facility.PopDenFact, facility.AnnualOpHour, "
            tempsql = tempsql & "facility.OtherFact1N, facility.OtherFact1, facility.OtherFact2N, facility.OtherFact2, facility.OtherFact3N, facility.OtherFact3"
            ' GROUP BY names the device columns by table and column, not by the DEV aliases used
            ' in the SELECT list.
            tempsql = tempsql & ", DEVICE.DEV, DEVICE.CANCEREPP, DEVICE.NONCANCEREPP, DEVICE.ACUTEEPP, DEVICE.CHRONICEPP, DEVICE.CANCERDAP, DEVICE.NONCANCERDAP, DEVICE.ACUTEDAP, DEVICE.CHRONICDAP"

            tempsql = tempsql & ", emission.pol, pollutant.polabbrev "
            tempsql = tempsql & "ORDER BY facility.dis, facility.ab, facility.co, "
            If Me.rbtSortByScore.Checked = True Then
                tempsql = tempsql & "FACILITY.TS DESC, "
            End If
            tempsql = tempsql & "facility.facid, device.DEV, pollutant.polabbrev"
        End If

        If ProTrue = True Then
            ' At process level nothing is grouped, so each emission row comes out on its own with
            ' its raw ems, hrmaxems and score values. Each row sits next to its device and process
            ' columns and the SIC and SCC descriptions.
            tempsql = tempsql & ", DEVICE.DEV, DEVICE.CANCEREPP AS DEVCANCEREPP, DEVICE.NONCANCEREPP AS DEVNONCANCEREPP, DEVICE.ACUTEEPP AS DEVACUTEEPP, DEVICE.CHRONICEPP AS DEVCHRONICEPP, DEVICE.CANCERDAP AS DEVCANCERDAP, DEVICE.NONCANCERDAP AS DEVNONCANCERDAP, DEVICE.ACUTEDAP AS DEVACUTEDAP, DEVICE.CHRONICDAP AS DEVCHRONICDAP"

            tempsql = tempsql & ", PROCESS.PROID, PROCESS.SIC, SIC.SICN, PROCESS.SCC, SCC.SCC1N, PROCESS.CANCEREPP AS PROCANCEREPP, PROCESS.NONCANCEREPP AS PRONONCANCEREPP, PROCESS.ACUTEEPP AS PROACUTEEPP, PROCESS.CHRONICEPP AS PROCHRONICEPP, PROCESS.CANCERDAP AS PROCANCERDAP, PROCESS.NONCANCERDAP AS PRONONCANCERDAP, PROCESS.ACUTEDAP AS PROACUTEDAP, PROCESS.CHRONICDAP AS PROCHRONICDAP"

            tempsql = tempsql & ", emission.pol, emission.NOTE_EMS, pollutant.polabbrev"
            tempsql = tempsql & ", ems, hrmaxems"
            tempsql = tempsql & ", emission.CANCEREPP AS EMSCANCEREPP, emission.NONCANCEREPP AS EMSNONCANCEREPP, emission.ACUTEEPP AS EMSACUTEEPP, emission.CHRONICEPP AS EMSCHRONICEPP, emission.CANCERDAP AS EMSCANCERDAP, emission.NONCANCERDAP AS EMSNONCANCERDAP, emission.ACUTEDAP AS EMSACUTEDAP, emission.CHRONICDAP AS EMSCHRONICDAP"

            tempsql = tempsql & " FROM FACILITY, TEMPFACILITY2, DEVICE, PROCESS, EMISSION, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].SIC, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].SCC, "
            tempsql = tempsql & "[" & GlobalVariables.CCEIDARSUtilityTables & "].pollutant "

            tempsql = tempsql & "WHERE (FACILITY.YEAR = TempFACILITY2.YEAR) AND (FACILITY.DIS = TempFACILITY2.DIS) AND (FACILITY.AB = TempFACILITY2.AB) AND (FACILITY.FACID = TempFACILITY2.FACID) AND (FACILITY.CO = TempFACILITY2.CO) "
            tempsql = tempsql & "and device.facid=facility.facid and "
            tempsql = tempsql & "device.co=facility.co and "
            tempsql = tempsql & "device.ab=facility.ab and "
            tempsql = tempsql & "device.dis=facility.dis and "
            tempsql = tempsql & "device.year=facility.year AND "
            tempsql = tempsql & "device.facid=process.facid and "
            tempsql = tempsql & "device.co=process.co and "
            tempsql = tempsql & "device.ab=process.ab and "
            tempsql = tempsql & "device.dis=process.dis and "
            tempsql = tempsql & "device.dev=process.dev and "
            tempsql = tempsql & "device.year=process.year and "
            tempsql = tempsql & "process.scc=scc.scc and "
            tempsql = tempsql & "process.sic=sic.sic and "
            tempsql = tempsql & "emission.facid=process.facid and "
            tempsql = tempsql & "emission.co=process.co and "
            tempsql = tempsql & "emission.ab=process.ab and "
            tempsql = tempsql & "emission.dis=process.dis and "
            tempsql = tempsql & "emission.dev=process.dev and "
            tempsql = tempsql & "emission.proid=process.proid and "
            tempsql = tempsql & "emission.year=process.year and "
            tempsql = tempsql & "emission.pol = pollutant.pol "

            tempsql = tempsql & "ORDER BY facility.dis, facility.ab, facility.co, "
            ' Only this level can sort by type, because it is the only block in this function that
            ' selects SIC and SCC.
            If Me.rbtSortByType.Checked = True Then
                tempsql = tempsql & "PROCESS.SIC, PROCESS.SCC, "
            End If
            If Me.rbtSortByScore.Checked = True Then
                tempsql = tempsql & "FACILITY.TS DESC, "
            End If
            ' Rows run from facility to device to process, and pollutants are ordered by
            ' abbreviation within each process.
            tempsql = tempsql & "facility.facid, device.DEV, PROCESS.PROID, pollutant.polabbrev"
        End If

        Return tempsql

    End Function

End Class
