Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports ClosedXML.Excel

Partial Public Class Priority
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a change to checked reloads the years. Unchecking leaves ComboBox5 as PopulateYear last
    ''' filled it.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            PopulateAllYears()
        End If
    End Sub

    ''' <summary>
    ''' This is public so other code can refresh the year choices. It only passes ComboBox5 to
    ''' PopulateYear, and every SQL builder below reads that control through GetYears.
    ''' </summary>
    Public Sub PopulateAllYears()
        Call PopulateYear(ComboBox5)
    End Sub

    ''' <summary>
    ''' This runs on every text change, including the placeholder reset in
    ''' RadioButton15_CheckedChanged and the text restore after Button2_Click rebuilds the items. It
    ''' acts only in list mode and only when item 0 (the placeholder) is not selected. An index of
    ''' -1, such as after text is set to a name that is not in the items, also passes the check.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Dim FoundFlag As Boolean
        If RadioButton15.Checked = True Then
            If ComboBox1.SelectedIndex <> 0 Then
                ' The list name is resolved against the project folder, as Button2_Click does.
                ' PopulateYear2 runs only when LoadFaclistTable returns False.
                FoundFlag = LoadFaclistTable(IO.Path.GetDirectoryName(ProjectPath) + "\" & ComboBox1.Text)
                If FoundFlag = False Then
                    PopulateYear2()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The raw combo text is spliced between "IN (" and ")" by every query builder here, so it must
    ''' read as an SQL value list. For example, "2019, 2020" becomes "Year IN (2019, 2020)".
    ''' </summary>
    Function GetYears() As String
        GetYears = ComboBox5.Text
    End Function

    ''' <summary>
    ''' This builds the facility-check query for Button9_Click. In list mode it returns FACILITY
    ''' rows that match a FACLIST row on all six key fields, with a constant 'V' Flag column.
    ''' Otherwise it returns FACILITY rows alone, optionally narrowed to one facility. Both branches
    ''' share the year filter and the ordering.
    ''' </summary>
    Function BuildCheckFacSQL() As String
        Dim strSQL As String
        Dim arrData() As String

        If RadioButton15.Checked = True Then
            ' The comma FROM with equality on facid, fname, co, ab, dis and year is an inner join.
            ' A list row whose name differs from the database is therefore absent here and is
            ' added later by Button9_Click as 'N'.
            strSQL = "SELECT facility.facid AS [Facility ID], facility.fname AS [Facility Name], facility.co AS County, facility.ab AS [Air Basin], facility.dis as District, facility.year, 'V' as Flag FROM FACILITY, FACLIST WHERE facility.FACID <> 0 and "
            strSQL = strSQL & "facility.facid = faclist.facid and "
            strSQL = strSQL & "facility.fname = faclist.fname and "
            strSQL = strSQL & "facility.co = faclist.co and "
            strSQL = strSQL & "facility.ab = faclist.ab and "
            strSQL = strSQL & "facility.dis = faclist.dis and "
            strSQL = strSQL & "facility.year = faclist.year"
            strSQL = strSQL & " AND facility.Year IN ("
            strSQL = strSQL & GetYears()
            strSQL = strSQL & ")"
        Else
            ' This branch has no Flag column. The resulting table then has six columns, and
            ' Button9_Click appends no extra rows in this mode.
            strSQL = "SELECT FACID AS [Facility ID], FNAME AS [Facility Name], CO AS County, AB AS [Air Basin], DIS as District, Year FROM FACILITY WHERE FACID <> 0"
            strSQL = strSQL & " AND Year IN ("
            strSQL = strSQL & GetYears()
            strSQL = strSQL & ")"
            ' TextBox3 holds pipe-separated fields. Element 0 is the facid, 2 is the county, 3 is
            ' the air basin and 4 is the district; element 1 is not used. For example,
            ' "12|X|5|B1|D1" adds "facid = 12 and co = 5 and ab = 'B1' and dis = 'D1'". facid and
            ' co are unquoted, so they must be numeric text. Fewer than five fields throws
            ' IndexOutOfRangeException.
            If RadioButton18.Checked = True Then
                arrData = Split(TextBox3.Text, "|")
                strSQL = strSQL & " and facid = " & arrData(0) & " and "
                strSQL = strSQL & "co = " & arrData(2) & " and "
                strSQL = strSQL & "ab = '" & arrData(3) & "' and "
                strSQL = strSQL & "dis = '" & arrData(4) & "'"
            End If
        End If
        ' The "facility." prefixes are valid in both branches because FACILITY is always in the
        ' FROM clause.
        strSQL = strSQL & " Order by "
        strSQL = strSQL & "facility.facid, "
        strSQL = strSQL & "facility.co, "
        strSQL = strSQL & "facility.ab, "
        strSQL = strSQL & "facility.dis, "
        strSQL = strSQL & "facility.year"
        BuildCheckFacSQL = strSQL
    End Function

    ''' <summary>
    ''' This selects the key columns and every factor column without aliases, so result columns keep
    ''' their FACILITY names. It uses the same list or single-facility filtering as
    ''' BuildCheckFacSQL. Year is not in the ORDER BY, so rows for one facility across several years
    ''' have no set order among themselves.
    ''' </summary>
    Function BuildTempFacSQL() As String
        Dim strSQL As String
        Dim arrData() As String

        strSQL = ""

        strSQL = "SELECT facility.facid, facility.fname, facility.co, facility.ab, facility.dis, facility.Year, "
        strSQL = strSQL & "PriorityMultiplier, Proximity, ProximityMethod, RPF50m, PopDenFact, "
        strSQL = strSQL & "OtherFact1N, OtherFact1, OtherFact2N, OtherFact2, OtherFact3N, OtherFact3, "
        strSQL = strSQL & "AnnualOpHour, CAN_PRI_MULT, CHRONIC_PRI_MULT FROM FACILITY "

        ' FACLIST is added to FROM here, but its join conditions are appended only after the year
        ' filter below. Both steps test RadioButton15, so they stay paired.
        If RadioButton15.Checked = True Then
            strSQL = strSQL & ", FACLIST "
        End If

        strSQL = strSQL & "WHERE facility.FACID <> 0"

        strSQL = strSQL & " AND facility.Year IN ("
        strSQL = strSQL & GetYears()
        strSQL = strSQL & ")"

        If RadioButton15.Checked = True Then
            strSQL = strSQL & " and facility.facid = faclist.facid and "
            strSQL = strSQL & "facility.fname = faclist.fname and "
            strSQL = strSQL & "facility.co = faclist.co and "
            strSQL = strSQL & "facility.ab = faclist.ab and "
            strSQL = strSQL & "facility.dis = faclist.dis and "
            strSQL = strSQL & "facility.year = faclist.year"
        ElseIf RadioButton18.Checked = True Then
            arrData = Split(TextBox3.Text, "|")
            strSQL = strSQL & " and facid = " & arrData(0) & " and "
            strSQL = strSQL & "co = " & arrData(2) & " and "
            strSQL = strSQL & "ab = '" & arrData(3) & "' and "
            strSQL = strSQL & "dis = '" & arrData(4) & "'"
        End If

        strSQL = strSQL & " Order by "
        strSQL = strSQL & "facility.facid, "
        strSQL = strSQL & "facility.co, "
        strSQL = strSQL & "facility.ab, "
        strSQL = strSQL & "facility.dis"

        BuildTempFacSQL = strSQL
    End Function

    ''' <summary>
    ''' This uses the same filtering as BuildTempFacSQL, with display aliases. The column order (six
    ''' keys, then AnnualOpHour through PriorityMultiplier) is what ProximityAndFactors maps by
    ''' position through FactorColumns and row(6 + i). Reordering or adding columns here must be
    ''' matched there.
    ''' </summary>
    Function BuildFacilityFactorSQL() As String
        Dim strSQL As String
        Dim arrData() As String

        strSQL = ""

        strSQL = "SELECT facility.facid AS [Facility ID], facility.fname AS [Facility Name], facility.co AS County, facility.ab AS [Air Basin], facility.dis as District, facility.Year, "
        strSQL = strSQL & "AnnualOpHour as [Annual Operating Hours], Proximity as [Proximity (m)], ProximityMethod as [Proximity Method], RPF50m as [RPF Winthin 50 m], CAN_PRI_MULT as [Cancer Priority Multiplier], CHRONIC_PRI_MULT as [Chronic Priority Multiplier], PopDenFact as [Population Density Factor], "
        strSQL = strSQL & "OtherFact1N as [Other Factor1 Name], OtherFact1 as [Other Factor1], OtherFact2N as [Other Factor2 Name], OtherFact2 as [Other Factor2], OtherFact3N as [Other Factor3 Name], OtherFact3 as [Other Factor3], "
        strSQL = strSQL & "PriorityMultiplier as [Priority Multiplier] FROM FACILITY "

        If RadioButton15.Checked = True Then
            strSQL = strSQL & ", FACLIST "
        End If

        strSQL = strSQL & "WHERE facility.FACID <> 0"

        strSQL = strSQL & " AND facility.Year IN ("
        strSQL = strSQL & GetYears()
        strSQL = strSQL & ")"

        If RadioButton15.Checked = True Then
            strSQL = strSQL & " and facility.facid = faclist.facid and "
            strSQL = strSQL & "facility.fname = faclist.fname and "
            strSQL = strSQL & "facility.co = faclist.co and "
            strSQL = strSQL & "facility.ab = faclist.ab and "
            strSQL = strSQL & "facility.dis = faclist.dis and "
            strSQL = strSQL & "facility.year = faclist.year"
        ElseIf RadioButton18.Checked = True Then
            arrData = Split(TextBox3.Text, "|")
            strSQL = strSQL & " and facid = " & arrData(0) & " and "
            strSQL = strSQL & "co = " & arrData(2) & " and "
            strSQL = strSQL & "ab = '" & arrData(3) & "' and "
            strSQL = strSQL & "dis = '" & arrData(4) & "'"
        End If

        strSQL = strSQL & " Order by "
        strSQL = strSQL & "facility.facid, "
        strSQL = strSQL & "facility.co, "
        strSQL = strSQL & "facility.ab, "
        strSQL = strSQL & "facility.dis"
        BuildFacilityFactorSQL = strSQL
    End Function

    ''' <summary>
    ''' This runs the check query. In list mode it appends two more kinds of list rows: 'N' where
    ''' every key but the name matches, and 'M' where no FACILITY row matches the keys. The combined
    ''' table is shown in DisplayForm.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim myDisplay As New DisplayForm
        Dim OleDbReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim mySQLCmd As System.Data.OleDb.OleDbCommand
        Dim myConnection As System.Data.OleDb.OleDbConnection = Nothing
        Dim DeletedCount As Integer
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Dim dr As DataRow
        Dim bs As New BindingSource
        Dim adp As OleDb.OleDbDataAdapter

        ' Nothing is queried until FacilitySelected reports a selection.
        If FacilitySelected() = False Then
            MsgBox("Please select facilities for the prioritization report.")
            Exit Sub
        End If

        Try
            myConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            myConnection.Open()

            strSQL = BuildCheckFacSQL()

            adp = New OleDb.OleDbDataAdapter(strSQL, myConnection)
            ' Fill creates dt's columns from the first query's aliases. The rows added later are
            ' written by position into columns 0 to 6, which in list mode are facid, name, county,
            ' basin, district, year and Flag.
            adp.Fill(dt)

            If RadioButton15.Checked = True Then
                strSQL = ""
                ' This has the same join as the 'V' query except fname uses <>. It finds list rows
                ' whose keys exist in FACILITY under a different name.
                strSQL = "SELECT faclist.facid, faclist.fname, faclist.co, faclist.ab, faclist.dis, faclist.year, 'N' as Flag FROM FACILITY, FACLIST WHERE faclist.FACID <> 0 and "
                strSQL = strSQL & "facility.facid = faclist.facid and "
                strSQL = strSQL & "facility.fname <> faclist.fname and "
                strSQL = strSQL & "facility.co = faclist.co and "
                strSQL = strSQL & "facility.ab = faclist.ab and "
                strSQL = strSQL & "facility.dis = faclist.dis and "
                strSQL = strSQL & "facility.year = faclist.year"
                strSQL = strSQL & " AND facility.Year IN ("
                strSQL = strSQL & GetYears()
                strSQL = strSQL & ")"

                mySQLCmd = New System.Data.OleDb.OleDbCommand
                mySQLCmd.CommandText = strSQL
                mySQLCmd.Connection = myConnection
                ' This reader is closed before the same command object runs the 'M' query, so only
                ' one reader is open on the connection at a time.
                OleDbReader = mySQLCmd.ExecuteReader

                ' DeletedCount counts only the rows appended for the following message; nothing is
                ' deleted.
                DeletedCount = 0

                While OleDbReader.Read
                    dr = dt.NewRow
                    dr.Item(0) = OleDbReader("FACID").ToString
                    dr.Item(1) = OleDbReader("FNAME").ToString
                    dr.Item(2) = OleDbReader("CO").ToString
                    dr.Item(3) = OleDbReader("AB").ToString
                    dr.Item(4) = OleDbReader("DIS").ToString
                    dr.Item(5) = OleDbReader("YEAR").ToString
                    dr.Item(6) = OleDbReader("FLAG").ToString
                    dt.Rows.Add(dr)
                    DeletedCount = DeletedCount + 1
                End While

                If DeletedCount > 0 Then
                    MsgBox("There are " & DeletedCount & " record(s) in the selected facility list with different facility name(s) other than the facility name(s) in the database. These records are marked as 'N' in the Flag column.", , "Emission Report")
                End If
                OleDbReader.Close()

                strSQL = ""
                ' The NOT EXISTS subquery compares facid, co, ab, dis and year but not the name. A
                ' row flagged 'N' above therefore always has a matching FACILITY row and cannot
                ' also appear as 'M'. Columns are read by name, so FACLIST must have FACID, FNAME,
                ' CO, AB, DIS and YEAR.
                strSQL = "SELECT *, 'M' as Flag FROM FACLIST WHERE (FACID <> 0) and "
                strSQL = strSQL & "(NOT EXISTS (SELECT facility.facid, facility.co, facility.ab, facility.dis, facility.year FROM FACILITY WHERE faclist.FACID <> 0 and "
                strSQL = strSQL & "facility.facid = faclist.facid and "
                strSQL = strSQL & "facility.co = faclist.co and "
                strSQL = strSQL & "facility.ab = faclist.ab and "
                strSQL = strSQL & "facility.dis = faclist.dis and "
                strSQL = strSQL & "facility.year = faclist.year))"
                ' Here the year filter applies to FACLIST's Year, because these rows have no
                ' FACILITY match.
                strSQL = strSQL & " AND Year IN ("
                strSQL = strSQL & GetYears()
                strSQL = strSQL & ")"

                mySQLCmd.CommandText = strSQL
                OleDbReader = mySQLCmd.ExecuteReader
                DeletedCount = 0
                While OleDbReader.Read
                    dr = dt.NewRow
                    dr.Item(0) = OleDbReader("FACID").ToString
                    dr.Item(1) = OleDbReader("FNAME").ToString
                    dr.Item(2) = OleDbReader("CO").ToString
                    dr.Item(3) = OleDbReader("AB").ToString
                    dr.Item(4) = OleDbReader("DIS").ToString
                    dr.Item(5) = OleDbReader("YEAR").ToString
                    dr.Item(6) = OleDbReader("FLAG").ToString
                    dt.Rows.Add(dr)
                    DeletedCount = DeletedCount + 1
                End While

                If DeletedCount > 0 Then
                    MsgBox("There are " & DeletedCount & " record(s) in the selected facility list that do not exist in the project database. These records are marked as 'M' in the Flag column.", , "Emission Report")
                End If
            End If

            ' The grid binds through a BindingSource over dt rather than to the table directly.
            bs.DataSource = dt
            myDisplay.DataGridView1.DataSource = bs

            ' The connection is closed before the modal dialog, so it is not held while the user
            ' reads the grid. The Finally block still disposes it.
            myConnection.Close()
            myDisplay.ShowDialog()
        Catch ex As Exception
            ' ex.ToString shows the full exception text, including the stack trace.
            MsgBox("Failed checking facilities: " & ex.ToString)
        Finally
            ' The reader is Nothing if the failure happened before list mode opened one.
            If OleDbReader IsNot Nothing Then OleDbReader.Close()
            If myConnection IsNot Nothing Then myConnection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Years are filled before the list combo. Setting SelectedIndex to 0 picks the placeholder,
    ''' and any TextChanged it raises is ignored by the index-0 check in ComboBox1_TextChanged.
    ''' </summary>
    Private Sub Prioritization_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateAllYears()
        loadCombobox1()
        ComboBox1.SelectedIndex = 0
        ' When HealthOfficial is set, chkUDdb is hidden.
        If HealthOfficial = True Then
            chkUDdb.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Checking chkSchema forces chkFactors on. Unchecking it turns chkFactors off only while
    ''' chkMPathway is also unchecked, so factors stay available while either option is on.
    ''' </summary>
    Private Sub chkSchema_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchema.CheckedChanged
        If chkSchema.Checked = True Then
            chkFactors.Enabled = True
            chkFactors.Checked = True
        Else
            If chkMPathway.Checked = False Then
                chkFactors.Checked = False
                chkFactors.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The factor editor opens modally, and this handler waits until it closes.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim PollutantFactors As New PollutantFactors
        PollutantFactors.ShowDialog()
    End Sub

    ''' <summary>
    ''' TempFACILITY2 is inner-joined to EMISSION on five keys and PROCESS on seven. STACK is a left
    ''' join, so emissions whose process has no stack row stay in the result with a null STKHT.
    ''' HealthTable is also a left join on POL, so pollutants missing from it keep null health
    ''' factors.
    ''' </summary>
    Function BuildCalculationFactorSQL() As String
        Dim strSQL As String
        strSQL = "SELECT TempFACILITY2.FACID, TempFACILITY2.CO, TempFACILITY2.AB, TempFACILITY2.DIS, TempFACILITY2.PriorityMultiplier, TempFACILITY2.PROXIMITY, TempFACILITY2.RPF50M, TempFACILITY2.POPDENFACT, TempFACILITY2.OTHERFACT1, TempFACILITY2.OTHERFACT2, TempFACILITY2.OTHERFACT3, TempFACILITY2.ANNUALOPHOUR, TempFACILITY2.CAN_PRI_MULT, TempFACILITY2.CHRONIC_PRI_MULT, EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.EMS, EMISSION.HRMAXEMS, EMISSION.NOTE_EMS, PROCESS.STK, STACK.STKHT, "
        strSQL = strSQL & HealthTable & ".IsMultipathway, " & HealthTable & ".MolWtCorrection, " & HealthTable & ".inhalationcancerurf, " & HealthTable & ".acuterel, " & HealthTable & ".inhalationchronicrel "
        ' Tables prefixed with [CDatabase] are read from that database file. HealthTable has no
        ' prefix, so it resolves in the database of whatever connection runs this query.
        strSQL = strSQL & "FROM ((([" & CDatabase & "].EMISSION INNER JOIN [" & CDatabase & "].TempFACILITY2 ON (EMISSION.FACID = TempFACILITY2.FACID) AND (EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.DIS = TempFACILITY2.DIS) AND (EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.CO = TempFACILITY2.CO)) "
        strSQL = strSQL & "INNER JOIN [" & CDatabase & "].PROCESS ON (EMISSION.CO = PROCESS.CO) AND (EMISSION.FACID = PROCESS.FACID) AND (EMISSION.AB = PROCESS.AB) AND (EMISSION.DIS = PROCESS.DIS) AND (EMISSION.DEV = PROCESS.DEV) AND (EMISSION.PROID = PROCESS.PROID) AND (EMISSION.YEAR = PROCESS.YEAR)) "
        strSQL = strSQL & "LEFT JOIN [" & CDatabase & "].STACK ON (PROCESS.STK = STACK.STK) AND (PROCESS.CO = STACK.CO) AND (PROCESS.FACID = STACK.FACID) AND (PROCESS.AB = STACK.AB) AND (PROCESS.DIS = STACK.DIS) AND (PROCESS.YEAR = STACK.YEAR)) "
        strSQL = strSQL & "LEFT JOIN " & HealthTable & " ON (" & HealthTable & ".POL = EMISSION.POL) "
        ' Rows come grouped by facility keys, then device, process and pollutant.
        strSQL = strSQL & "ORDER BY TempFACILITY2.FACID, TempFACILITY2.CO, TempFACILITY2.AB, TempFACILITY2.DIS, EMISSION.DEV, EMISSION.PROID, EMISSION.POL"

        BuildCalculationFactorSQL = strSQL
    End Function

End Class
