' Builds area-source emission reports (processes with FACID = 0) from a Jet project database,
' joining tables from a second utility database by naming its file path in brackets inside the
' same SQL. On load, each area process becomes a pipe-delimited YEAR|PROID|EICN|CO|AB|DIS entry in
' the area list, and the distinct years fill the year list and both year combos. Creating a report
' checks the selections and rewrites the AREALIST table from the checked entries. It then runs one
' of two queries that join on AREALIST, so the table must be rewritten before each query. The rows
' become either a fixed-width rich-text report opened in a new tab or a CSV file that is copied
' into the project.
Imports System.IO

Imports Microsoft
Imports NPlot
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Public Class AreaSourcesEMSReport
    Private Sub AreaSourcesEMSReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both connections point at Jet database files. The utility tables are also reached
            ' from the project connection, because the SQL names the utility file in brackets, for
            ' example [path].EIC.
            Dim conEMS As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim conCEIDARS As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
            Dim cmdEMS As New OleDbCommand
            Dim dtrEMS As OleDbDataReader

            Dim strSQL As String
            Dim strValue As String

            conEMS.Open()
            conCEIDARS.Open()
            cmdEMS = New OleDbCommand()
            cmdEMS.Connection = conEMS

            ' Lists every area-source process with its EIC name. PROID is joined to the utility
            ' EIC code, so a process whose PROID has no EIC row is left out of the list.
            strSQL = "Select YEAR, PROID, EICN, CO, AB, DIS "
            strSQL &= "From PROCESS, [" & CCEIDARSUtilityTables & "].EIC "
            strSQL &= "Where PROID = EIC and FACID = 0 "
            strSQL &= "Order by YEAR, CO, AB, DIS, PROID"

            cmdEMS.CommandText = strSQL

            dtrEMS = cmdEMS.ExecuteReader

            cboYear1.Items.Clear()
            cboYear2.Items.Clear()
            CheckedListBox1.Items.Clear()
            ' Populate ListBox
            Do While dtrEMS.Read

                strValue = ""
                ' The field order YEAR|PROID|EICN|CO|AB|DIS is a contract: LoadArealistTable
                ' splits on "|" and reads the fields back by position 0 to 5.
                strValue = dtrEMS.Item("YEAR").ToString
                strValue &= "|" & dtrEMS.Item("PROID").ToString
                strValue &= "|" & dtrEMS.Item("EICN").ToString
                strValue &= "|" & dtrEMS.Item("CO").ToString
                strValue &= "|" & dtrEMS.Item("AB").ToString
                strValue &= "|" & dtrEMS.Item("DIS").ToString

                clbAreaList.Items.Add(strValue, False)
            Loop
            dtrEMS.Close()

            ' Grouping by YEAR returns each year once, in ascending order. These distinct years
            ' feed the summary year list and both comparison combos.
            strSQL = "SELECT YEAR FROM PROCESS WHERE FACID = 0 GROUP BY YEAR ORDER BY YEAR"

            ' Populate ListBox
            cmdEMS.CommandText = strSQL
            dtrEMS = cmdEMS.ExecuteReader
            Do While dtrEMS.Read
                CheckedListBox1.Items.Add(dtrEMS.Item("YEAR").ToString, False)

                cboYear1.Items.Add(dtrEMS.Item("YEAR").ToString)
                cboYear2.Items.Add(dtrEMS.Item("YEAR").ToString)

            Loop
            dtrEMS.Close()
            conEMS.Close()
            conCEIDARS.Close()

            ' Both combos hold the same items, so checking one count covers both. Selecting index
            ' 0 in each starts them on the same year, so a two-year report needs one of them
            ' changed before it passes the check in btnCreateReport_Click.
            If cboYear1.Items.Count > 0 Then
                cboYear1.SelectedIndex = 0
                cboYear2.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox("Failed retrieving area sources: " + ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Checks the user's choices, rewrites AREALIST, then builds the report. Every failed check
    ''' shows a message and stops before any database write.
    ''' </summary>
    Private Sub btnCreateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateReport.Click
        Dim isArealistLoadError As Boolean


        ' With no area source checked, AREALIST would be emptied and both report queries would
        ' return no rows.
        If clbAreaList.CheckedIndices.Count = 0 Then
            MsgBox("Please select area sources for the emission report.")
            Exit Sub
        End If
        ' Summary mode needs at least one checked year, because GetYears would otherwise yield an
        ' empty IN () list.
        If rbtEMSSummary.Checked = True Then
            If CheckedListBox1.CheckedIndices.Count = 0 Then
                MsgBox("Please select year(s) for the emission report.")
                Exit Sub
            End If
        End If
        ' Equal years would make the comparison pair a year with itself. The combos' Text is
        ' compared as strings.
        If rbtTwoYears.Checked = True Then
            If cboYear1.Text = cboYear2.Text Then
                MsgBox("You selected the same year for Year 1 and Year 2.  Please select different years for compare two years emission report.")
                Exit Sub
            End If
        End If

        ' Check database version
        If Not Path.GetFileName(CCEIDARSUtilityTables) = InstalledVersionCEIDARSTables Then
            ' A mismatch between the utility file name and the installed name only warns; the
            ' report is still produced.
            MsgBox("This report is based on CEIDARS database version " & Path.GetFileName(CCEIDARSUtilityTables) & ", which is not the installed version " & InstalledVersionCEIDARSTables & ".")
        End If

        ' LoadArealistTable returns True on failure, so True here aborts the report.
        isArealistLoadError = LoadArealistTable()
        If isArealistLoadError = True Then
            Exit Sub
        End If

        DoEmissionReport()

    End Sub
    ''' <summary>
    ''' Replaces the contents of AREALIST with the checked area entries, which later act as a join
    ''' filter in both report queries. Returns True when any step throws, after showing the error,
    ''' and False on success.
    ''' </summary>
    Function LoadArealistTable() As Boolean

        Try

            ' A failure after Open jumps to the Catch, which does not close this connection.
            Dim conHARP As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim cmd As New OleDbCommand
            Dim strSQL As String


            Dim strValue As String
            Dim arrValues() As String

            ' Run DELETE
            strSQL = "DELETE * FROM AREALIST"

            ' Deletes every existing row first, so only the current selection remains. With no
            ' rows checked, the table would be left empty.
            cmd.CommandText = strSQL
            cmd.Connection = conHARP
            conHARP.Open()
            cmd.ExecuteNonQuery()

            ' Run INSERT
            For Each strValue In Me.clbAreaList.CheckedItems()
                ' Entries come from the load query as YEAR|PROID|EICN|CO|AB|DIS. For example, a
                ' "2019|10|NAME|1|SC|SC" entry gives arrValues(0) = "2019" and arrValues(5) =
                ' "SC".
                arrValues = Split(strValue, "|")

                ' The VALUES list has no column names, so values fill AREALIST in its own column
                ' order.
                strSQL = "INSERT INTO AREALIST VALUES (?, ?, ?, ?, ?, ?)"

                cmd.CommandText = strSQL
                cmd.Parameters.Clear()
                ' OleDb binds "?" placeholders by position, not by the @names. The six parameters
                ' are therefore inserted in the order PROID, EICN, CO, AB, DIS, YEAR, with the
                ' year taken from field 0 and added last.
                cmd.Parameters.AddWithValue("@PROID", arrValues(1))
                cmd.Parameters.AddWithValue("@EICN", arrValues(2))
                cmd.Parameters.AddWithValue("@CO", arrValues(3))
                cmd.Parameters.AddWithValue("@AB", arrValues(4))
                cmd.Parameters.AddWithValue("@DIS", arrValues(5))
                cmd.Parameters.AddWithValue("@YEAR", arrValues(0))
                cmd.ExecuteNonQuery()

            Next
            conHARP.Close()

            Return False
        Catch ex As Exception
            MsgBox("Populating arealist table failed: " + ex.ToString)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Runs the query for the selected mode and formats the rows into one of two outputs. The
    ''' rich-text option produces a fixed-width report saved to tempEMSrptFile and opened as a new
    ''' tab. Otherwise a CSV file is written and registered with the project. The rows read depend
    ''' on AREALIST, which LoadArealistTable must have filled just before.
    ''' </summary>
    Private Sub DoEmissionReport()

        Dim stReport As StreamWriter = Nothing

        Dim strSQL As String = ""

        Dim dtrEMS As OleDbDataReader = Nothing
        Dim cmdEMS As OleDbCommand
        Dim conEMS As OleDbConnection

        Dim rtbSummary As New RichTextBox
        ' The -1 and empty-string starting values never match a real row, so the first row read
        ' always starts a new group in both layouts.
        Dim intYear As Integer = -1
        Dim strDIS As String = ""
        Dim strAB As String = ""
        Dim intCO As Integer = -1
        Dim strEICSUMN As String = ""
        Dim dblPROID As Double = -1
        Dim strEICN As String = ""
        Dim intIns As Integer

        Dim strCSV As String = ""
        Dim X As Integer = 0
        Dim dlgSaveFile As New SaveFileDialog

        Dim intYear1, intYear2 As Integer
        Dim dblEMS1, dblEMS2, dblPercentEMS As Double
        ' In the two-year loop, the pollutant fields are copied into locals before the reader
        ' advances. Printing therefore uses the values of the row pair just consumed, not the row
        ' the reader now sits on.
        Dim longPollutantID As Long = -1
        Dim strPollutantAbbrev As String = ""

        ' Open the Emissions Inventory Database
        conEMS = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)

        Dim conCEIDARS As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
        conEMS.Open()
        conCEIDARS.Open()

        ' Open the SQL Connection to the DataBase
        cmdEMS = New OleDbCommand()
        cmdEMS.Connection = conEMS

        ' If neither mode button is checked, strSQL stays empty.
        If rbtEMSSummary.Checked = True Then
            strSQL = BuildAreaSourceSQL()
        ElseIf rbtTwoYears.Checked = True Then
            strSQL = BuildAreaCompareTwoYearsSQL()
        End If

        cmdEMS.CommandText = strSQL

        Try

            dtrEMS = cmdEMS.ExecuteReader
            ' HasRows does not move the reader, so the first Read in either layout still returns
            ' the first row. The Exit Sub runs inside the Try, so the Finally still closes the
            ' connections.
            If dtrEMS.HasRows = False Then
                MsgBox("No data found for this report", MsgBoxStyle.Information)
                dtrEMS.Close()
                Exit Sub
            End If

            'Local Initializations
            Dim blnNewFacility As Boolean
            Dim blnNewProcess As Boolean
            Dim blnNewPollutant As Boolean

            ' The two lines of 100 spaces make the title land on line index 2. The font step near
            ' the end relies on this to find the title.
            rtbSummary.Text = Space(100) & vbCrLf
            rtbSummary.Text += Space(100) & vbCrLf
            If rbtEMSSummary.Checked = True Then
                rtbSummary.Text += Space(33) & "HARP Area Sources Emission Summary" & vbCrLf
            ElseIf rbtTwoYears.Checked = True Then
                rtbSummary.Text += Space(33) & "HARP Area Sources Compare Two Emission Inventory Years Report" & vbCrLf
            End If
            rtbSummary.Text += Space(38) & "HARP EIM Version: " & HARPEIDVersion & vbCrLf
            rtbSummary.Text += vbCrLf

            ' The notes box keeps its placeholder text until TextBox2_Click clears it. Unchanged
            ' placeholder text is left out of the report.
            If TextBox2.Text <> "Report notes typed here will be saved to the report." Then rtbSummary.Text += TextBox2.Text & vbCrLf
            rtbSummary.Text += "Project Path: " + System.IO.Path.GetDirectoryName(ProjectPath) + vbCrLf
            rtbSummary.Text += "Project Database: " + CDatabase + vbCrLf
            rtbSummary.Text += "CEIDARS Utility Database: " + CCEIDARSUtilityTables + vbCrLf
            ' This header block in rtbSummary is also written at the top of the CSV file, so both
            ' outputs share it.
            If rbtEMSSummary.Checked = True Then
                rtbSummary.Text += """Sorting Order: YEAR, DIS, AB, CO, PROID, POLABBREV""" & vbCrLf
            Else
                rtbSummary.Text += """Sorting Order: DIS, AB, CO, PROID, POLABBREV""" & vbCrLf

            End If
            rtbSummary.Text += "Date Created: " & Date.Now.ToString & vbCrLf
            rtbSummary.Text += "Operator: " + UserID & vbCrLf

            rtbSummary.Text += vbCrLf
            If rbtEMSSummary.Checked = True Then
                rtbSummary.Text += "(Note: Emissions in LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides.  * User defined pollutants are marked by an asterisk with the pollutant ID.)" & vbCrLf
            ElseIf rbtTwoYears.Checked = True Then
                rtbSummary.Text += "Note: 1. Annual Emissions units: LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides." & vbCrLf

                rtbSummary.Text += "      2. Hourly Maximum Emissions units: LBS/HR for toxics, MILLICURIES/HR for radionuclides." & vbCrLf

                If rbtRichtxt.Checked Then
                    rtbSummary.Text += "      3. * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & vbCrLf
                End If


            End If

            rtbSummary.Text += vbCrLf

            ' When the rich-text option is off, the Else branch writes a CSV file instead.
            If rbtRichtxt.Checked Then

                If rbtEMSSummary.Checked = True Then
                    ' The column widths below must match the padding widths in the loop. For
                    ' example, YEAR, CO, CO NAME, AB and DIS take 4+1+2+1+10+1+3+1+3+1 = 27
                    ' characters, which is why an unchanged county prints Space(27).
                    rtbSummary.Text += "YEAR CO CO NAME    AB  DIS EICSUMN                       EIC EICN            SEST   PROCESS RATE POLLUTANT       POLLUTANT ID       UNREMS" & vbCrLf
                    rtbSummary.Text += "---- -- ---------- --- --- --------------- ----------------- --------------- ------ ------------ --------------- ------------ ------------" & vbCrLf

                    ' The query sorts by YEAR, DIS, AB, CO, EICSUMN, PROID, POLABBREV. Each break
                    ' test below compares only with the previous row, so this order is what makes
                    ' repeated values blank.
                    Do While dtrEMS.Read = True
                        ' A change in any of YEAR, CO, AB or DIS starts a new area block, and the
                        ' block prints its identifying columns once. Later rows of the same block
                        ' get blanks of equal width, so columns stay aligned.
                        If intYear <> dtrEMS.Item("YEAR") Or intCO <> dtrEMS.Item("CO") Or strAB <> dtrEMS.Item("AB") Or strDIS <> dtrEMS.Item("DIS") Then
                            ' New Facility
                            blnNewFacility = True
                            rtbSummary.Text += FormatTextRight(dtrEMS.Item("YEAR").ToString, 4) & " "
                            rtbSummary.Text += FormatTextRight(dtrEMS.Item("CO").ToString, 2) & " "
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("CON").ToString, 10) & " "
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("AB").ToString, 3) & " "
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("DIS").ToString, 3) & " "
                            intYear = dtrEMS.Item("YEAR")
                            intCO = dtrEMS.Item("CO")
                            strAB = dtrEMS.Item("AB")
                            strDIS = dtrEMS.Item("DIS")
                        Else
                            blnNewFacility = False
                            rtbSummary.Text += Space(27)
                        End If

                        ' A new area block always prints EICSUMN, even when it matches the
                        ' previous block's value, because blnNewFacility alone is enough in the
                        ' test below.
                        If CStr(strEICSUMN) <> dtrEMS.Item("EICSUMN") Then
                            blnNewProcess = True
                            strEICSUMN = dtrEMS.Item("EICSUMN")
                        Else
                            blnNewProcess = False
                        End If
                        If blnNewFacility Or blnNewProcess Then
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("EICSUMN").ToString, 15) & " "
                        Else
                            rtbSummary.Text += Space(16)
                        End If

                        ' PROID is compared as a number. The EIC, EICN, SEST and process-rate
                        ' columns print when the area, the EICSUMN or the PROID changes:
                        ' 17+1+15+1+6+1+12+1 = 54 characters, which are blanked otherwise.
                        If CDbl(dblPROID) <> dtrEMS.Item("PROID") Then
                            blnNewPollutant = True
                            dblPROID = dtrEMS.Item("PROID")
                        Else
                            blnNewPollutant = False
                        End If
                        If blnNewFacility Or blnNewProcess Or blnNewPollutant Then
                            rtbSummary.Text += FormatTextRight(dtrEMS.Item("PROID").ToString, 17) & " "
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("EICN").ToString, 15) & " "
                            rtbSummary.Text += FormatTextLeft(dtrEMS.Item("SEST").ToString, 6) & " "
                            rtbSummary.Text += FormatTextRight(dtrEMS.Item("PR").ToString, 12) & " "
                        Else
                            rtbSummary.Text += Space(54)
                        End If
                        rtbSummary.Text += FormatTextLeft(dtrEMS.Item("POLABBREV").ToString, 15) & " "
                        ' A NOTE_EMS starting with this phrase marks a user-defined pollutant,
                        ' shown by an asterisk before its ID as the header note explains.
                        If dtrEMS.Item("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                            rtbSummary.Text += FormatTextRight("*" & dtrEMS.Item("POL").ToString, 12) & " "
                        Else
                            rtbSummary.Text += FormatTextRight(dtrEMS.Item("POL").ToString, 12) & " "
                        End If
                        rtbSummary.Text += FormatEMSRight(dtrEMS.Item("UNREMS"), 12) & vbCrLf
                    Loop
                End If


                ' Each output line pairs a pollutant's Year 1 and Year 2 emissions for one area
                ' process. The reader is kept one row ahead (readRecord), and each pass consumes
                ' either one row or two.
                If rbtTwoYears.Checked Then
                    ' Val reads the leading number of the combo text, and these values are
                    ' compared with each row's YEAR.
                    intYear1 = Val(cboYear1.Text)
                    intYear2 = Val(cboYear2.Text)

                    rtbSummary.Text += "CO AB  DIS               EIC EICN                 POLLUTANT            POLLUTANT ID  ANNUAL UNREMS  ANNUAL UNREMS    PERCENT" & vbCrLf
                    rtbSummary.Text += "-- --- --- ----------------- -------------------- -------------------- ------------ -------------- -------------- ----------" & vbCrLf

                    ' 84 columns is the width of CO through POLLUTANT ID: 3+4+4+18+21+21+13. That
                    ' puts the two year labels over the two emission columns.
                    rtbSummary.Text += Space(84) & FormatTextRight(cboYear1.Text, 14) & " " & FormatTextRight(cboYear2.Text, 14) & "     CHANGE" & vbCrLf
                    rtbSummary.Text += vbCrLf
                    ' readRecord holds whether the reader is on a valid row. Each inner step that
                    ' consumes a row reads the next one into it.
                    Dim readRecord = dtrEMS.Read
                    Do While readRecord = True
                        ' COUNTY
                        If intCO <> dtrEMS.Item("CO") Or strAB <> dtrEMS.Item("AB") Or strDIS <> dtrEMS.Item("DIS") Then
                            ' New county
                            blnNewFacility = True
                            ' Only CO, AB and DIS define a county group here, because both years'
                            ' rows for one pollutant must fall in the same group.
                            intCO = dtrEMS.Item("CO")
                            strAB = dtrEMS.Item("AB")
                            strDIS = dtrEMS.Item("DIS")
                        Else
                            blnNewFacility = False
                        End If
                        ' Area name

                        If CDbl(dblPROID) <> dtrEMS.Item("PROID") Then
                            ' strEICN is captured only when PROID changes, so a repeated process
                            ' reuses the name from its first row.
                            blnNewPollutant = True
                            dblPROID = dtrEMS.Item("PROID")
                            strEICN = dtrEMS.Item("EICN").ToString
                        Else
                            blnNewPollutant = False
                        End If

                        ' These values come from the first row of the pair, before any Read below
                        ' can move the reader.
                        longPollutantID = dtrEMS.Item("POL")
                        Dim strNoteEMS As String = dtrEMS.Item("NOTE_EMS").ToString
                        strPollutantAbbrev = dtrEMS.Item("POLABBREV")

                        ' EMS 1
                        If dtrEMS.Item("YEAR") = intYear1 Then
                            ' The query sorts YEAR last, descending when Year 1 is the later year,
                            ' so a Year 1 row always comes before its Year 2 partner. A NULL
                            ' emission is stored as -1, which later prints as N/A.
                            If IsDBNull(dtrEMS.Item("UNREMS")) Then
                                dblEMS1 = -1
                            Else
                                dblEMS1 = dtrEMS.Item("UNREMS")
                            End If

                            ' The Year 1 row is consumed, so the reader moves to the candidate
                            ' Year 2 row.
                            readRecord = dtrEMS.Read
                        Else
                            ' The current row is not Year 1, so it is left unread here and tested
                            ' as the Year 2 value below.
                            dblEMS1 = -1
                        End If

                        ' EMS 2
                        If Not readRecord = True Then
                            ' Running out of rows after a Year 1 row means there is no Year 2
                            ' partner.
                            dblEMS2 = -1
                        ElseIf dtrEMS.Item("year") = intYear2 And dtrEMS.Item("pol") = longPollutantID And dtrEMS.Item("PROID") = dblPROID And intCO = dtrEMS.Item("CO") And strAB = dtrEMS.Item("AB") And strDIS = dtrEMS.Item("DIS") Then
                            If IsDBNull(dtrEMS.Item("UNREMS")) Then
                                dblEMS2 = -1
                            Else
                                dblEMS2 = dtrEMS.Item("UNREMS")
                            End If
                            ' The Year 2 row counts only when POL, PROID, CO, AB and DIS all match
                            ' the pair. Otherwise the row is left for the next pass and Year 2
                            ' shows N/A.
                            readRecord = dtrEMS.Read


                        Else
                            dblEMS2 = -1

                        End If
                        ' The county columns take 2+1+3+1+3+1 = 11 characters, matching the blank
                        ' Space(11) used when the county is unchanged.
                        If blnNewFacility Then
                            rtbSummary.Text += FormatTextRight(intCO.ToString, 2) & " "
                            rtbSummary.Text += FormatTextLeft(strAB, 3) & " "
                            rtbSummary.Text += FormatTextLeft(strDIS, 3) & " "
                        Else
                            rtbSummary.Text += Space(11)
                        End If

                        ' EIC and EICN take 17+1+20+1 = 39 characters and reprint when the county
                        ' or the PROID changes.
                        If blnNewFacility Or blnNewPollutant Then
                            rtbSummary.Text += FormatTextRight(dblPROID.ToString, 17) & " "
                            rtbSummary.Text += FormatTextLeft(strEICN, 20) & " "
                        Else
                            rtbSummary.Text += Space(39)
                        End If
                        rtbSummary.Text += FormatTextLeft(strPollutantAbbrev, 20) & " "
                        If strNoteEMS.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                            rtbSummary.Text += FormatTextRight("*" & longPollutantID.ToString, 12) & " "
                        Else
                            rtbSummary.Text += FormatTextRight(longPollutantID.ToString, 12) & " "
                        End If
                        ' -1 is the missing-value marker set above, whether the row was absent or
                        ' its UNREMS was NULL.
                        If dblEMS1 = -1 Then
                            rtbSummary.Text += FormatTextRight("N/A", 14) & " "
                        Else
                            rtbSummary.Text += FormatDoubleRight(dblEMS1, 14, "0.000") & " "
                        End If
                        If dblEMS2 = -1 Then
                            rtbSummary.Text += FormatTextRight("N/A", 14) & " "
                        Else
                            rtbSummary.Text += FormatDoubleRight(dblEMS2, 14, "0.000") & " "
                        End If

                        ' With a positive Year 1 emission, the change is (EMS2 - EMS1) / EMS1 *
                        ' 100. For example, 2.000 going to 3.000 gives (3 - 2) / 2 * 100 = 50.000.
                        ' A Year 2 of 0 gives -100.000.
                        If dblEMS1 > 0 Then

                            If dblEMS2 >= 0 Then
                                dblPercentEMS = (dblEMS2 - dblEMS1) / dblEMS1 * 100
                                rtbSummary.Text += FormatDoubleRight(dblPercentEMS, 10, "0.000") & " "
                            Else
                                rtbSummary.Text += FormatTextRight("N/A", 10) & " "
                            End If
                        ElseIf dblEMS1 = -1 Then
                            ' Without a Year 1 value there is no base, so the change is N/A.
                            rtbSummary.Text += FormatTextRight("N/A", 10) & " "
                        Else
                            ' A Year 1 emission of exactly zero cannot be divided by. A positive
                            ' Year 2 shows INF, a missing Year 2 shows N/A, and zero in both years
                            ' shows 0.000.
                            If dblEMS2 > 0 Then
                                rtbSummary.Text += FormatTextRight("INF", 10) & " "
                            ElseIf dblEMS2 = -1 Then
                                rtbSummary.Text += FormatTextRight("N/A", 10) & " "
                            Else
                                rtbSummary.Text += FormatTextRight("0.000", 10) & " "
                            End If
                        End If
                        rtbSummary.Text += vbCrLf
                    Loop
                End If

                ' The reader is closed here so the report can be saved. The Finally block closes
                ' it again.
                dtrEMS.Close()


                ' The whole text uses a monospaced font so the padded columns line up. Sizes are
                ' in pixels.
                rtbSummary.SelectAll()
                rtbSummary.SelectionFont = New Font(New FontFamily("Courier New"), 9, FontStyle.Regular, GraphicsUnit.Pixel)
                ' Line index 2 is the title line, after the two leading blank lines.
                intIns = rtbSummary.GetFirstCharIndexFromLine(2)
                ' Skips the 33-space indent and enlarges 50 characters from there, enough to cover
                ' the 34-character summary title.
                rtbSummary.Select(intIns + 33, 50)
                rtbSummary.SelectionFont = New Font(New FontFamily("Courier New"), 14, FontStyle.Bold, GraphicsUnit.Pixel)

                ' The rich text is saved to tempEMSrptFile, and the new report tab is then added.
                ' The form closes afterwards, and the Finally block still runs.
                rtbSummary.SaveFile(tempEMSrptFile)

                TabPages.AddReportTab("New")
                Me.Close()

            Else
                'SET FILE TYPE TO CSV

                dlgSaveFile.Filter = "Comma-Separated Values (*.csv)|*.csv"
                ' The dialog's result is not checked. An empty FileName afterwards is treated as a
                ' cancel.
                dlgSaveFile.DefaultExt = ".csv"
                dlgSaveFile.Title = "Save as CSV"
                dlgSaveFile.InitialDirectory = System.IO.Path.GetDirectoryName(ProjectPath)
                dlgSaveFile.RestoreDirectory = True
                dlgSaveFile.ShowDialog()

                If Not dlgSaveFile.FileName = "" Then
                    ' Any existing file is deleted, and the writer below is opened with append set
                    ' to False, so the new report replaces it.
                    If File.Exists(dlgSaveFile.FileName) Then File.Delete(dlgSaveFile.FileName)

                    stReport = New StreamWriter(dlgSaveFile.FileName, False)

                    ' The file starts with a line naming itself, then the plain-text header block,
                    ' then the column names and the data rows.
                    stReport.WriteLine("File name: " & dlgSaveFile.FileName)
                    stReport.WriteLine(rtbSummary.Text)

                    'Write postion header
                    For X = 0 To dtrEMS.VisibleFieldCount - 1
                        ' The column names are written as they are, without quotes. The trailing
                        ' comma is trimmed below.
                        strCSV &= dtrEMS.GetName(X) & ","
                    Next
                    strCSV = strCSV.TrimEnd(CChar(","))
                    stReport.WriteLine(strCSV)

                    'Write data
                    Do While dtrEMS.Read = True
                        ' Each value is quoted, with inner quotes doubled. For example, the value
                        ' 5"x is written as "5""x". Rows are written in query order, without the
                        ' blanking used in the rich-text layout.
                        strCSV = ""
                        For X = 0 To dtrEMS.VisibleFieldCount - 1
                            strCSV &= """" & dtrEMS(X).ToString.Replace("""", """""") & ""","
                        Next
                        strCSV = strCSV.TrimEnd(CChar(","))
                        stReport.WriteLine(strCSV)
                    Loop
                    stReport.Close()
                    dtrEMS.Close()

                    ' When ChckIfFileSavedtoProjectDirectory returns False, the file is copied
                    ' into the project folder. The user is asked first if ChkIfFileExistsInProject
                    ' reports that the name already exists there.
                    If ChckIfFileSavedtoProjectDirectory(dlgSaveFile.FileName) = False Then
                        If ChkIfFileExistsInProject(dlgSaveFile.FileName) = True Then
                            If MsgBox("The filename " & Path.GetFileName(dlgSaveFile.FileName) & " already exists in the project folder.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
                                ' Overwriting an existing project file adds no new tree node. A
                                ' node is added only in the branch below, where no file of that
                                ' name exists yet.
                                Project.FileCopyToProjectFolder(dlgSaveFile.FileName)
                            End If
                        Else

                            'Copy file to project folder
                            Project.FileCopyToProjectFolder(dlgSaveFile.FileName)
                            'Add to Project tree
                            Project.AddNodeSaveAs("OUTPUT", dlgSaveFile.FileName, False)
                        End If
                    Else
                        ' A file saved inside the project directory is not copied, only added to
                        ' the OUTPUT tree when the project does not already list it.
                        If ChkIfFileExistsInProject(dlgSaveFile.FileName) = False Then
                            'Add to project tree
                            Project.AddNodeSaveAs("OUTPUT", dlgSaveFile.FileName, False)
                        End If
                    End If
                Else
                    'Cancel, then do nothing
                End If
            End If

        Catch ex As Exception
            MsgBox("Failed creating emission summary report: " + ex.ToString)
        Finally
            ' Runs on every exit from the Try, including the no-data Exit Sub and errors. It
            ' closes whatever was opened.
            If dtrEMS IsNot Nothing Then dtrEMS.Close()
            If stReport IsNot Nothing Then stReport.Close()
            conEMS.Close()
            conCEIDARS.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Query for the summary layout. It joins PROCESS to EMISSION on the full key CO, AB, DIS,
    ''' PROID, YEAR, FACID and DEV, then adds pollutant, EIC and county names from the utility file.
    ''' It keeps only processes listed in AREALIST and years from GetYears. The ORDER BY must match
    ''' the break tests in the summary loop.
    ''' </summary>
    Function BuildAreaSourceSQL() As String
        BuildAreaSourceSQL = "SELECT PROCESS.YEAR, PROCESS.DIS, PROCESS.AB, PROCESS.CO, COABDIS.CON, EIC.EICSUMN, PROCESS.PROID, EIC.EICN, PROCESS.SEST, PROCESS.PR, EMISSION.POL, POLLUTANT.POLABBREV, EMISSION.EMS, EMISSION.UNREMS, emission.NOTE_EMS " &
                                "FROM PROCESS, EMISSION, arealist, " &
                                "[" & CCEIDARSUtilityTables & "].POLLUTANT, " &
                                "[" & CCEIDARSUtilityTables & "].EIC, " &
                                "[" & CCEIDARSUtilityTables & "].COABDIS " &
                                "WHERE (PROCESS.FACID = 0) AND " &
                                "(PROCESS.CO = EMISSION.CO) AND (PROCESS.AB = EMISSION.AB) AND (PROCESS.DIS = EMISSION.DIS) AND (PROCESS.PROID = EMISSION.PROID) AND (PROCESS.YEAR = EMISSION.YEAR) AND (PROCESS.FACID = EMISSION.FACID) AND (PROCESS.DEV = EMISSION.DEV) AND " &
                                "(EMISSION.POL = POLLUTANT.POL) AND " &
                                "(PROCESS.PROID = EIC.EIC) AND " &
                                "(PROCESS.CO = COABDIS.CO) AND (PROCESS.AB = COABDIS.AB) AND (PROCESS.DIS = COABDIS.DIS) AND " &
                                "(PROCESS.YEAR = arealist.YEAR) AND (PROCESS.DIS = arealist.DIS) AND (PROCESS.AB = arealist.AB) AND (PROCESS.CO = arealist.CO) AND (PROCESS.PROID = arealist.PROID) AND " &
                                "(PROCESS.YEAR IN (" & GetYears() & ")) " &
                                "ORDER BY PROCESS.YEAR, PROCESS.DIS, PROCESS.AB, PROCESS.CO, EIC.EICSUMN, PROCESS.PROID, POLLUTANT.POLABBREV"
    End Function
    ''' <summary>
    ''' Query for the comparison layout. It uses the same joins and filters as BuildAreaSourceSQL
    ''' but no county-name table. It sorts by DIS, AB, CO, PROID and POLABBREV, with YEAR last, so
    ''' each pollutant's rows for the two years are next to each other.
    ''' </summary>
    Function BuildAreaCompareTwoYearsSQL() As String
        Dim strSQL As String = ""
        strSQL = "SELECT PROCESS.YEAR, PROCESS.DIS, PROCESS.AB, PROCESS.CO, PROCESS.PROID, EIC.EICN, EMISSION.POL, POLLUTANT.POLABBREV, EMISSION.EMS, EMISSION.UNREMS, emission.NOTE_EMS "
        strSQL &= "FROM PROCESS, EMISSION, arealist, "
        strSQL &= "[" & CCEIDARSUtilityTables & "].POLLUTANT, "
        strSQL &= "[" & CCEIDARSUtilityTables & "].EIC "
        strSQL &= "WHERE (PROCESS.FACID = 0) AND "
        strSQL &= "(PROCESS.CO = EMISSION.CO) AND (PROCESS.AB = EMISSION.AB) AND (PROCESS.DIS = EMISSION.DIS) AND (PROCESS.PROID = EMISSION.PROID) AND (PROCESS.YEAR = EMISSION.YEAR) AND (PROCESS.FACID = EMISSION.FACID) AND (PROCESS.DEV = EMISSION.DEV) AND "
        strSQL &= "(EMISSION.POL = POLLUTANT.POL) AND "
        strSQL &= "(PROCESS.PROID = EIC.EIC) AND "
        ' The AREALIST join limits the rows to the checked area entries written by
        ' LoadArealistTable.
        strSQL &= "(PROCESS.YEAR = arealist.YEAR) AND (PROCESS.DIS = arealist.DIS) AND (PROCESS.AB = arealist.AB) AND (PROCESS.CO = arealist.CO) AND (PROCESS.PROID = arealist.PROID) AND "
        ' In this mode GetYears returns only the two combo years, so each pollutant group has at
        ' most two rows.
        strSQL &= "(PROCESS.YEAR IN (" & GetYears() & ")) "
        strSQL &= "ORDER BY PROCESS.DIS, PROCESS.AB, PROCESS.CO, PROCESS.PROID, POLLUTANT.POLABBREV, PROCESS.YEAR"
        ' DESC applies only to the last key, PROCESS.YEAR. When Year 1 is later than Year 2, for
        ' example 2020 vs 2018, the 2020 row sorts first, which is the order the pairing loop
        ' expects.
        If Val(cboYear1.Text) > Val(cboYear2.Text) Then strSQL &= " DESC"

        Return strSQL
    End Function

    ''' <summary>
    ''' The year combos and their group box are only usable while the two-year mode is selected.
    ''' </summary>
    Private Sub rbtTwoYears_CheckedChanged(sender As Object, e As EventArgs) Handles rbtTwoYears.CheckedChanged
        If rbtTwoYears.Checked = True Then
            gpbTwoYears.Enabled = True
            cboYear1.Enabled = True
            cboYear2.Enabled = True
        Else
            gpbTwoYears.Enabled = False
            cboYear1.Enabled = False
            cboYear2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The year checklist group is only usable while the summary mode is selected.
    ''' </summary>
    Private Sub rbtEMSSummary_CheckedChanged(sender As Object, e As EventArgs) Handles rbtEMSSummary.CheckedChanged
        If rbtEMSSummary.Checked = True Then
            gpbEMSSummary.Enabled = True
        Else
            gpbEMSSummary.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refills the year controls from the project database. cboYear1 is filled from the query, then
    ''' copied into cboYear2 and the checklist, so all three hold the same years.
    ''' </summary>
    Public Sub PopulateAllYears()
        ' Populate All Years

        Dim conHARP As OleDbConnection = Nothing
        Dim cmdHARP As OleDbCommand
        Dim dtrHARP As OleDbDataReader
        Dim intCount As Integer


        Try

            ' Activate OLE DB Provider
            conHARP = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            cmdHARP = New OleDbCommand

            ' This is the same distinct-year query as the load handler, returning area-source
            ' years ascending.
            cmdHARP.CommandText = "SELECT YEAR FROM PROCESS WHERE FACID = 0 GROUP BY YEAR ORDER BY YEAR"
            cmdHARP.Connection = conHARP
            cmdHARP.Connection.Open()

            ' Populate All Years
            cboYear1.Items.Clear()
            dtrHARP = cmdHARP.ExecuteReader
            Do While dtrHARP.Read
                cboYear1.Items.Add(dtrHARP.Item("YEAR").ToString)
            Loop
            ' The first year is selected only when at least one exists, because SelectedIndex 0 on
            ' an empty list would throw.
            If cboYear1.Items.Count > 0 Then cboYear1.SelectedIndex = 0
            dtrHARP.Close()

        Catch ex As Exception
            MsgBox("Failed retrieving years: " + ex.ToString)
        Finally
            If conHARP IsNot Nothing Then conHARP.Close()
        End Try
        ' Runs after the Try, so even after a failed query the other two controls are rebuilt from
        ' whatever cboYear1 now holds.
        cboYear2.Items.Clear()
        CheckedListBox1.Items.Clear()


        For intCount = 0 To cboYear1.Items.Count - 1
            cboYear2.Items.Add(cboYear1.Items(intCount))
            CheckedListBox1.Items.Add(cboYear1.Items(intCount), False)

        Next
        If cboYear2.Items.Count > 0 Then cboYear2.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Checks every year in the summary year list.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim X As Integer
        For X = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(X, True)
        Next X
    End Sub

    ''' <summary>
    ''' Clears every check in the summary year list.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim X As Integer
        For X = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(X, False)
        Next X
    End Sub

    ''' <summary>
    ''' Builds the contents of the SQL IN (...) year filter. Summary mode joins the checked years,
    ''' as in "2017, 2018". Two-year mode gives the two combo years. With neither mode selected it
    ''' returns an empty string.
    ''' </summary>
    Public Function GetYears() As String


        Dim objItemChecked As Object
        Dim Years As String = ""

        If rbtEMSSummary.Checked = True Then
            For Each objItemChecked In CheckedListBox1.CheckedItems
                Years = Years & objItemChecked.ToString & ", "
            Next
            ' Removes the trailing ", " left by the loop. With nothing checked the result is
            ' empty, which btnCreateReport_Click prevents.
            Years = Years.TrimEnd(","c, " "c)


        ElseIf rbtTwoYears.Checked Then
            ' The combo text goes into the SQL as typed.
            Years = cboYear1.Text & ", " & cboYear2.Text

        End If


        Return Years

    End Function
    ''' <summary>
    ''' Checks every entry in the area source list.
    ''' </summary>
    Private Sub btnCheckAll_Click(sender As Object, e As EventArgs) Handles btnCheckAll.Click
        Dim intCount As Integer
        For intCount = 0 To clbAreaList.Items.Count - 1
            clbAreaList.SetItemChecked(intCount, True)
        Next intCount

    End Sub

    ''' <summary>
    ''' Clears every check in the area source list.
    ''' </summary>
    Private Sub btnUncheckAll_Click(sender As Object, e As EventArgs) Handles btnUncheckAll.Click
        Dim intCount As Integer
        For intCount = 0 To clbAreaList.Items.Count - 1
            clbAreaList.SetItemChecked(intCount, False)
        Next intCount
    End Sub

    ''' <summary>
    ''' Clears the placeholder note on the first click and switches to black text. Once changed, the
    ''' text no longer matches the placeholder, so DoEmissionReport adds it to the report.
    ''' </summary>
    Private Sub TextBox2_Click(sender As Object, e As EventArgs) Handles TextBox2.Click
        If TextBox2.Text = "Report notes typed here will be saved to the report." Then
            TextBox2.Text = ""
            TextBox2.ForeColor = Color.Black
        End If

    End Sub


End Class
