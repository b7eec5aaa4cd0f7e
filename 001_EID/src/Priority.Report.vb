Imports System.Data.OleDb
Imports System.IO
Imports RichTextBoxPrintCtrl
Imports NPlot
Imports System.Drawing.Color
Imports ClosedXML.Excel
Partial Public Class Priority
    Inherits Form


    ''' <summary>
    ''' Builds the facility prioritization report from the current selections. With rbtText checked,
    ''' the report is built in a RichTextBox, saved to tempEMSrptFile, opened in a new report tab,
    ''' and the form closes. Otherwise it is written as CSV to a file the user picks and then
    ''' registered with the project. Sections always come in the same order: health values,
    ''' pollutants missing from both pollutant tables, multipathway factors, score summary, then
    ''' scores with pollutants.
    ''' </summary>
    Private Sub DoReport()


        ' selectSQL holds the query for whichever section runs next. Each section assigns it
        ' afresh before it is used.
        Dim selectSQL As String = ""
        ' sw stays Nothing on the text path and when the save dialog is cancelled. The Finally
        ' block tests for that before closing it.
        Dim sw As StreamWriter = Nothing

        Dim rsACCESSData As OleDbDataReader, cmdCoordinateACCESS As OleDbCommand
        ' All three connections start as Nothing so the Finally block can tell which ones were
        ' created before a failure.
        Dim cnADOX As OleDbConnection = Nothing, cnADOXRange As OleDbConnection = Nothing, cnMDB As OleDbConnection = Nothing

        ' isData is True only on the row that opens a new facility block. The device and process
        ' checks further down read it to force their own headings for that row.
        Dim isData As Boolean
        ' lFirstDev is True only on a row that wrote a device heading. The process check reads it
        ' so that every new device also starts a new process heading.
        Dim lFirstDev As Boolean
        ' The text is built in a RichTextBox rather than a string so the title can later get its
        ' own font and the whole report can be written out as RTF.
        Dim ReportTextBox As New RichTextBox '  we have to use rich text box as a trick for the bold title
        ' Together with OBJECTFACID, these hold the key of the last facility block written. Both
        ' the summary pass and the pollutant pass compare every row against them.
        Dim OBJECTCO As Integer = -1
        Dim OBJECTAB As String = ""
        Dim OBJECTDIS As String = ""
        ' The -1 and "" starting values are taken to never match a real key, so the first row read
        ' always opens a new facility, device and process block.
        Dim OBJECTFACID As Long = -1, OBJECTDEV As Long = -1, OBJECTPROID As Double = -1
        ' Retval receives the button chosen in the overwrite prompt on the CSV path.
        Dim Retval As Integer


        ' columnindex has two roles. On the text path it holds the character index of the title
        ' line. On the CSV path it is the loop counter over reader fields.
        Dim columnindex As Integer = 0

        ' The dialog is shown only on the CSV path. The text path saves to tempEMSrptFile without
        ' asking.
        Dim dlgSave As New SaveFileDialog


        Try

            'open connections

            cnADOX = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)

            ' All three connections are opened before any section runs. A bad path in any of the
            ' databases therefore fails the report before a line is built or a CSV file is
            ' created.
            cnADOXRange = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
            cnADOX.Open()
            cnADOXRange.Open()

            ' The health database opens with the password from GlobalVariables. The other two
            ' databases open without one.
            cnMDB = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
            ' The health connection is the only one used for the health-value query. The other
            ' sections run on the project connection.
            cnMDB.Open()


            cmdCoordinateACCESS = New OleDbCommand

            Dim ByEMPPERMITRB As Boolean
            Dim ByDPAPERMITRB As Boolean

            Dim ByFacRB As Boolean
            Dim ByDevRB As Boolean

            Dim ByProRB As Boolean
            Dim ByPolRB As Boolean
            Dim ByEMSRB As Boolean

            ' The selections are read once into locals, so the headers, the SQL builders and both
            ' output formats all use the same flags.
            If chkEPP.Checked Then ByEMPPERMITRB = True Else ByEMPPERMITRB = False
            If chkDPA.Checked Then ByDPAPERMITRB = True Else ByDPAPERMITRB = False
            ' ByDevRB and ByProRB add device and process headings to both score sections. ByFacRB
            ' only affects the pollutant section, where it chooses facility-level pollutant rows.
            If rbtByFac.Checked Then ByFacRB = True Else ByFacRB = False
            If rbtByDev.Checked Then ByDevRB = True Else ByDevRB = False
            If rbtByPro.Checked Then ByProRB = True Else ByProRB = False
            If chkByPol.Checked Then ByPolRB = True Else ByPolRB = False
            If chkEMS.Checked Then ByEMSRB = True Else ByEMSRB = False

            ' With rbtText checked, the report is built in memory and saved as RTF. Any other
            ' choice falls through to the CSV branch, which writes lines straight to a file.
            If rbtText.Checked = True Then


                'Printing a text file


                ReportTextBox.Text = Space(100) & vbCrLf

                ReportTextBox.Text += Space(100) & vbCrLf

                ReportTextBox.Text += Space(33) & "HARP Facility Prioritization Report" & vbCrLf
                ' Spaces are not trimmed anywhere, so the indent of 38 stays as written in the
                ' RTF.
                ReportTextBox.Text += Space(38) & "HARP EIM Version: " & GlobalVariables.HARPEIDVersion & vbCrLf
                ReportTextBox.Text += vbCrLf & vbCrLf

                ' The notes box counts as empty only while it still holds its prompt text. Any
                ' other content is written, and an empty box gives a blank line.
                If TextBox2.Text <> "Report notes typed here will be saved to the report." Then

                    ReportTextBox.Text += TextBox2.Text & vbCrLf

                End If

                ' ComboBox5 gives the reporting year only as printed text. The queries take the
                ' year from TEMPFACILITY2, which carries it for each facility.
                ReportTextBox.Text += "Reporting Year: " & ComboBox5.Text & vbCrLf

                ' ProjectPath is treated as a file path, and GetDirectoryName prints the folder
                ' that holds it.
                ReportTextBox.Text += "Project Path: " & Path.GetDirectoryName(GlobalVariables.ProjectPath) & vbCrLf
                ReportTextBox.Text += "Project Database: " & CDatabase & vbCrLf
                ReportTextBox.Text += "CEIDARS Utility Database: " & CCEIDARSUtilityTables & vbCrLf
                ' HealthOfficial picks which health source is named here. The same flag decides
                ' the asterisk rule and the notes throughout the report.
                If HealthOfficial Then
                    ReportTextBox.Text += "HARP Health Talbe: " & HealthTable & vbCrLf
                Else
                    ReportTextBox.Text += "User Defined Database: " & UDDatabase & vbCrLf
                End If

                ' The facility list name is printed only when RadioButton15 is checked. Otherwise
                ' the line is left out.
                If RadioButton15.Checked = True Then
                    ReportTextBox.Text += "Facility List: "
                    ReportTextBox.Text += ComboBox1.Text & vbCrLf
                End If


                ' The sorting line describes the order the score queries are expected to return.
                ' It is assembled from the same flags, not read back from the SQL.
                ReportTextBox.Text += "Sorting Order: "
                ReportTextBox.Text += "DIS, AB, CO, "

                ' TS is listed after the location keys only when sorting by score. The text report
                ' never lists SIC or SCC, unlike the CSV header.
                If rbtSortByScore.Checked = True Then ReportTextBox.Text += "TS, "

                ReportTextBox.Text += "FACID"

                ' DEV is part of the order for both device and process grouping, because process
                ' rows nest under devices.
                If (ByDevRB) Or (ByProRB) Then ReportTextBox.Text += ", DEV"

                If (ByProRB) Then ReportTextBox.Text += ", PROID"


                ' chkEMS.Checked and chkByPol.Checked hold the same values as ByEMSRB and ByPolRB.
                ' This is the same condition that later decides whether the pollutant section is
                ' written.
                If (chkEMS.Checked) Or (chkByPol.Checked) Then
                    ReportTextBox.Text += ", POLABBREV"

                End If

                ReportTextBox.Text += vbCrLf

                ' DateTime.Now.ToString uses the current culture's format, so the date text
                ' follows the machine's regional settings.
                ReportTextBox.Text += "Date Created: " & System.DateTime.Now.ToString & vbCrLf
                ReportTextBox.Text += "Operator: " & UserID & vbCrLf

                ' Every section ends with this full-width rule and four blank lines. The later
                ' sections repeat the same separator.
                ReportTextBox.Text += "********************************************************************************************************************************************"
                ReportTextBox.Text += vbCrLf & vbCrLf & vbCrLf & vbCrLf

                ReportTextBox.Text += "POLLUTANT HEALTH VALUES FROM "
                If HealthOfficial Then
                    ReportTextBox.Text += "HARP HEALTH DATABASE:" & vbCrLf
                Else
                    ReportTextBox.Text += "USER DEFINED HEALTH DATABASE:" & vbCrLf
                End If

                ReportTextBox.Text += "------------------------------------------------------" & vbCrLf

                ' The asterisk note is printed only for user-defined health data. This matches the
                ' condition tested on each row below.
                If Not HealthOfficial Then

                    ReportTextBox.Text += "Note: * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & vbCrLf

                    ' chkUDdb only changes which sentence is printed. This method applies no
                    ' filter based on it.
                    If chkUDdb.Checked = True Then
                        ReportTextBox.Text += "      These pollutants are included in the prioritization score calculation." & vbCrLf
                    Else
                        ReportTextBox.Text += "      These pollutants are not included in the prioritization score calculation." & vbCrLf
                    End If

                End If

                ReportTextBox.Text += vbCrLf

                ' Five 16-wide headings make an 80-character header. The rows below fill the same
                ' widths: two 15-wide text fields each followed by a space, then three 16-wide
                ' value fields.
                ReportTextBox.Text += FormatTextLeft("POLLUTANT ID", 16) &
                                     FormatTextLeft("POLLUTANT", 16) &
                                    FormatTextLeft("CANCERURF(INH)", 16) &
                                     FormatTextLeft("ACUTEREL", 16) &
                                          FormatTextLeft("CHRONICREL(INH)", 16) & vbCrLf

                ' The unit line is offset by 32 spaces, the width of the ID and name columns, so
                ' each unit sits under its value column.
                ReportTextBox.Text += Space(32) & FormatTextLeft("(ug/m^3)^-1", 16) &
                                     FormatTextLeft("ug/m^3", 16) &
                                     FormatTextLeft("ug/m^3", 16) & vbCrLf


                ReportTextBox.Text += vbCrLf

                ' Runs on the health-database connection, with project tables reached through the
                ' [path].TABLE prefix. The join to TEMPFACILITY2 on year and the facility key
                ' limits the list to pollutants emitted by facilities in that table. The GROUP BY
                ' leaves one line per pollutant and health-value set.
                selectSQL = "SELECT EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, inhalationcancerurf, acuterel, inhalationchronicrel "
                'added join with facility2 for performance 
                selectSQL = selectSQL & "FROM " & HealthTable & ", [" & CDatabase & "].EMISSION, [" & CDatabase & "].TEMPFACILITY2 "

                ' All five key columns must match, so a facility in TEMPFACILITY2 cannot pull in
                ' emissions of another year or location that share its FACID.
                selectSQL += "WHERE (EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.DIS = TempFACILITY2.DIS) AND (EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.FACID = TempFACILITY2.FACID) AND (EMISSION.CO = TempFACILITY2.CO) AND "

                ' HealthTable is used as a bare name on the health connection. EMISSION and
                ' TEMPFACILITY2 are reached through the bracketed project database path.
                selectSQL = selectSQL & HealthTable & ".pol = EMISSION.pol "

                selectSQL = selectSQL &
    "GROUP BY EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, inhalationcancerurf, acuterel, inhalationchronicrel "

                ' Ordering by abbreviation lists pollutants alphabetically by name rather than by
                ' ID.
                selectSQL = selectSQL & "Order by POLABBREV"

                ' One command object serves every query, so each reader is closed before the
                ' command is pointed at the next connection or text.
                cmdCoordinateACCESS.Connection = cnMDB
                cmdCoordinateACCESS.CommandText = selectSQL
                rsACCESSData = cmdCoordinateACCESS.ExecuteReader()


                ' With no health values the method returns here. The report is never formatted,
                ' saved or shown, and this form stays open.
                If rsACCESSData.HasRows = True Then

                    Do While rsACCESSData.Read

                        ' The asterisk is shown only with user-defined health data, and only when
                        ' the note begins with this exact text. StartsWith here is case-sensitive.
                        If Not HealthOfficial And rsACCESSData("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                            ' POL is written 15 wide plus a space, filling the 16 used for its
                            ' header.
                            ReportTextBox.Text += FormatTextLeft("*" & rsACCESSData("POL").ToString, 15) & " "
                        Else
                            ReportTextBox.Text += FormatTextLeft(rsACCESSData("POL").ToString, 15) & " "
                        End If

                        ' The abbreviation uses the same 15-plus-space pattern, so the health
                        ' values start at character 32, under the units line.
                        ReportTextBox.Text += FormatTextLeft(rsACCESSData("POLABBREV").ToString, 15) & " "
                        ' FormatScientificlLeft receives the reader and the column name rather
                        ' than the value itself. Each health value gets the full 16 width with no
                        ' extra separator.
                        ReportTextBox.Text += FormatScientificlLeft(rsACCESSData, "inhalationcancerurf", 16)
                        ReportTextBox.Text += FormatScientificlLeft(rsACCESSData, "acuterel", 16)
                        ReportTextBox.Text += FormatScientificlLeft(rsACCESSData, "inhalationchronicrel", 16) & vbCrLf

                    Loop
                Else
                    If HealthOfficial Then
                        ' MsgBox blocks until dismissed, so the reader stays open until the user
                        ' closes the message.
                        MsgBox("No health values found from HARP health database.", MsgBoxStyle.Information)

                    Else
                        MsgBox("No health values found from user defined health database.", MsgBoxStyle.Information)
                    End If
                    ReportTextBox.Text += "None." & vbCrLf
                    rsACCESSData.Close()
                    Exit Sub
                End If
                rsACCESSData.Close()

                ReportTextBox.Text += "********************************************************************************************************************************************"
                ReportTextBox.Text += vbCrLf & vbCrLf & vbCrLf & vbCrLf


                ' Lists emission rows whose POL is in neither the utility POLLUTANT table nor the
                ' user-defined one. It is not joined to TEMPFACILITY2, so it covers the whole
                ' EMISSION table, and a pollutant appears once per emission row.
                selectSQL = "SELECT * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM [" & CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL) " &
                                "and  NOT EXISTS (SELECT * FROM [" & UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL)"

                ' This query runs on the project connection. Both pollutant tables are reached
                ' through bracketed database paths, and a POL found in either one is excluded.
                cmdCoordinateACCESS.Connection = cnADOX
                cmdCoordinateACCESS.CommandText = selectSQL
                rsACCESSData = cmdCoordinateACCESS.ExecuteReader()
                ' When no pollutant is missing, the whole section, header included, is left out.
                ' Unlike the health section, it never prints "None.".
                If rsACCESSData.HasRows Then
                    ReportTextBox.Text += "THE FOLLOWING POLLUTANTS DON'T EXIST IN EITHER THE HARP POLLUTANT TABLE OR THE USER DEFINED POLLUTANT TABLE:" & vbCrLf
                    ReportTextBox.Text += "------------------------------------------------------------------------------------------------------------" & vbCrLf

                    ' This note is printed even with HARP health data, unlike the health-value
                    ' section, which prints it only for user-defined data.
                    ReportTextBox.Text += "Note: * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & vbCrLf

                    ReportTextBox.Text += vbCrLf

                    ' The IDs are separated only by a space, so they run on one line. The asterisk
                    ' here does not depend on HealthOfficial.
                    Do While rsACCESSData.Read
                        ' SELECT * supplies NOTE_EMS as well as POL, and those two columns are all
                        ' this loop reads.
                        If rsACCESSData("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                            ReportTextBox.Text += FormatTextLeft("*" & rsACCESSData("POL").ToString, 15) & " "
                        Else
                            ReportTextBox.Text += FormatTextLeft(rsACCESSData("POL").ToString, 15) & " "
                        End If
                    Loop

                    ReportTextBox.Text += "********************************************************************************************************************************************"
                    ReportTextBox.Text += vbCrLf & vbCrLf & vbCrLf & vbCrLf

                End If

                ' Both the empty and non-empty paths reach this Close, so the reader is released
                ' before the multipathway query.
                rsACCESSData.Close()


                ' This section appears only when both chkFactors and chkMPathway are checked.
                If (chkFactors.Checked = True) And chkMPathway.Checked Then

                    ReportTextBox.Text += "MULTIPATHWAY POLLUTANTS ADJUSTMENT FACTORS OTHER THAN 1:" & vbCrLf
                    ReportTextBox.Text += "--------------------------------------------------------" & vbCrLf


                    If Not HealthOfficial Then

                        ReportTextBox.Text += "Note: * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & vbCrLf

                        If chkUDdb.Checked = True Then
                            ReportTextBox.Text += "      These pollutants are included in the prioritization score calculation." & vbCrLf
                        Else
                            ReportTextBox.Text += "      These pollutants are not included in the prioritization score calculation." & vbCrLf
                        End If

                    End If

                    ReportTextBox.Text += vbCrLf


                    selectSQL = "SELECT EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, POLFACTOR, FLAG "
                    ' POLLUTANTFACTOR has no database prefix, so it is read from the project
                    ' database that cnADOX opens.
                    selectSQL += "FROM POLLUTANTFACTOR, EMISSION, TEMPFACILITY2 "
                    selectSQL += "WHERE (EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.DIS = TempFACILITY2.DIS) AND (EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.FACID = TempFACILITY2.FACID) AND (EMISSION.CO = TempFACILITY2.CO) AND "


                    ' The GROUP BY gives one row per pollutant and factor. A pollutant emitted by
                    ' several listed facilities is therefore shown once.
                    selectSQL = selectSQL & "POLLUTANTFACTOR.pol = EMISSION.pol "

                    selectSQL = selectSQL &
    "GROUP BY EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, POLFACTOR, FLAG "

                    selectSQL += "Order by POLABBREV"

                    cmdCoordinateACCESS.Connection = cnADOX
                    cmdCoordinateACCESS.CommandText = selectSQL
                    rsACCESSData = cmdCoordinateACCESS.ExecuteReader()
                    ' When the query returns nothing, the column header is skipped and only
                    ' "None." is printed under the section title.
                    If rsACCESSData.HasRows = False Then
                        ReportTextBox.Text += "None." & vbCrLf
                        rsACCESSData.Close()
                    Else
                        ReportTextBox.Text += FormatTextLeft("POLLUTANT ID", 16) &
                                       FormatTextLeft("POLLUTANT", 16) &
                                      FormatTextLeft("POLFACTOR", 16) & vbCrLf

                        ReportTextBox.Text += vbCrLf

                        Do While rsACCESSData.Read
                            ' Factors equal to 1 are dropped here rather than in the query, so
                            ' HasRows can be true even when nothing is printed under the header.
                            If rsACCESSData("POLFACTOR") <> 1 Then
                                ' The asterisk rule here matches the health-value section: it
                                ' needs user-defined health data and the exact note prefix.
                                If Not HealthOfficial And rsACCESSData("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    ReportTextBox.Text += FormatTextLeft("*" & rsACCESSData("POL").ToString, 15) & " "
                                Else
                                    ReportTextBox.Text += FormatTextLeft(rsACCESSData("POL").ToString, 15) & " "
                                End If


                                ReportTextBox.Text += FormatTextLeft(rsACCESSData("POLABBREV").ToString, 15) & " "
                                ' The factor is printed with plain ToString in a 16-wide field,
                                ' not in the scientific form used for health values.
                                ReportTextBox.Text += FormatTextLeft(rsACCESSData("POLFACTOR").ToString, 16) & vbCrLf
                            End If
                        Loop
                        rsACCESSData.Close()

                    End If
                    ' The separator is written whether or not factors were found, so the section
                    ' is closed in both cases.
                    ReportTextBox.Text += "********************************************************************************************************************************************"
                    ReportTextBox.Text += vbCrLf & vbCrLf & vbCrLf & vbCrLf


                End If

                ' On the text path, the summary section header is always written. Only its content
                ' depends on whether the query returns rows.
                ReportTextBox.Text += "PRIORITIZATION SCORE SUMMARY:" & vbCrLf
                ReportTextBox.Text += "-----------------------------" & vbCrLf

                If Not HealthOfficial Then

                    ReportTextBox.Text += "Note: 1. Health values from User defined health table are used for score calculation." & vbCrLf

                    If chkUDdb.Checked = True Then
                        ReportTextBox.Text += "      2. GHGs, non-regulatory pollutants, and user defined pollutants are included in the prioritization score calculation." & vbCrLf
                    Else
                        ReportTextBox.Text += "      2. GHGs, non-regulatory pollutants, and user defined pollutants are not included in the prioritization score calculation." & vbCrLf
                    End If

                End If

                ReportTextBox.Text += vbCrLf

                ' These legend lines mirror the lines each facility block prints before its
                ' scores, and they appear under the same check boxes.
                ReportTextBox.Text += "Facility Name" & vbCrLf

                If chkReceptorInfo.Checked = True Then
                    ReportTextBox.Text += "Proximity Method" & vbCrLf
                End If

                'add optional factors in report 
                If chkSchema.Checked = True And chkFactors.Checked = True Then
                    ReportTextBox.Text += "Optional Factors" & vbCrLf
                End If

                ' Pads past the key columns so the procedure titles sit over their score columns.
                ' That is 21 for FACID to DIS, plus 7 for DEVICE and another 7 for PROID when
                ' those levels are shown.
                ReportTextBox.Text += Space(21)
                If (ByDevRB) Or (ByProRB) Then
                    ReportTextBox.Text += Space(7)
                End If
                If ByProRB Then
                    ReportTextBox.Text += Space(7)
                End If

                If ByEMPPERMITRB = True Then
                    ' The title is 43 wide plus a space, 44 in all, which covers four score
                    ' columns of 10 plus a space each (4 × 11 = 44).
                    ReportTextBox.Text += FormatTextLeft("    Emission and Potency Procedure", 43) & " "
                End If

                ' The DPA title uses the same 44-character width. With both procedures checked,
                ' the two titles together span eight score columns.
                If ByDPAPERMITRB = True Then
                    ReportTextBox.Text += FormatTextLeft("    Dispersion Adjustment Procedure", 43) & " "
                End If


                ' The Highest title sits over the final Score column, which is printed whatever
                ' procedures are checked.
                ReportTextBox.Text += FormatTextRight("Highest", 10) & " "

                ReportTextBox.Text += vbCrLf

                ' This header is 21 characters: FACID block 10, CO 3, AB 4, DIS 4. Each row
                ' matches it: FACID 9 + 1, CO 2 + 1, AB 3 + 1, DIS 3 + 1 = 21. "DEVICE " and "
                ' PROID " add 7 each, which is why Space(7) is padded once per level.
                ReportTextBox.Text += "FACID     CO AB  DIS "

                If (ByDevRB) Or (ByProRB) Then
                    ReportTextBox.Text += "DEVICE "
                End If
                If ByProRB Then
                    ReportTextBox.Text += " PROID "
                End If


                ' The heading order Cancer, Acute, Chronic, NonCancer must match the order in
                ' which the fac, dev and pro fields are written in the rows below.
                If ByEMPPERMITRB = True Then
                    ReportTextBox.Text += FormatTextRight("Cancer", 10) & " "
                    ReportTextBox.Text += FormatTextRight("Acute", 10) & " "
                    ReportTextBox.Text += FormatTextRight("Chronic", 10) & " "
                    ReportTextBox.Text += FormatTextRight("NonCancer", 10) & " "
                End If


                If ByDPAPERMITRB = True Then
                    ReportTextBox.Text += FormatTextRight("Cancer", 10) & " "
                    ReportTextBox.Text += FormatTextRight("Acute", 10) & " "
                    ReportTextBox.Text += FormatTextRight("Chronic", 10) & " "
                    ReportTextBox.Text += FormatTextRight("NonCancer", 10) & " "
                End If
                ReportTextBox.Text += FormatTextRight("Score", 10) & " "
                ReportTextBox.Text += vbCrLf & vbCrLf

                ' BuildScoreSummarySQL takes the device, process and pollutant flags. Every column
                ' this loop reads, such as FNAME, ANNUALOPHOUR, the fac, dev and pro scores, ts
                ' and the factor columns, must be in its result whenever the matching flag makes
                ' the loop read it.
                selectSQL = BuildScoreSummarySQL(ByDevRB, ByProRB, ByPolRB)

                cmdCoordinateACCESS.Connection = cnADOX
                cmdCoordinateACCESS.CommandText = selectSQL
                rsACCESSData = cmdCoordinateACCESS.ExecuteReader()
                If rsACCESSData.HasRows Then
                    Do While rsACCESSData.Read
                        ' Each row is only compared with the row before it, so all rows of one
                        ' facility must arrive next to each other. If they do not, the facility
                        ' block prints again for each run. Because of the -1 and "" starting
                        ' values, the first row always counts as a new facility.
                        If (OBJECTFACID <> rsACCESSData("FACID")) Or (OBJECTCO <> rsACCESSData("CO")) Or (OBJECTAB <> rsACCESSData("AB")) Or (OBJECTDIS <> rsACCESSData("DIS")) Then
                            isData = True

                            ReportTextBox.Text += vbCrLf
                            ' FNAME is read only on the first row of a facility, so a different
                            ' name on later rows with the same key is never shown.
                            ReportTextBox.Text += rsACCESSData("FNAME").ToString & vbCrLf

                            If chkReceptorInfo.Checked = True Then
                                ReportTextBox.Text += "Proximity Method: " & rsACCESSData("PROXIMITYMETHOD").ToString & vbCrLf
                            End If


                            ' 8760 is 24 × 365, a full year of hours. It is printed whenever the
                            ' facility has no value or chkSchema is unchecked.
                            If IsDBNull(rsACCESSData("ANNUALOPHOUR")) Or chkSchema.Checked = False Then
                                ReportTextBox.Text += "Default Annual Operating Hours: 8760" & vbCrLf
                            Else
                                ' AnnualOpHour and ANNUALOPHOUR name the same column. Name lookup
                                ' on the reader falls back to a case-insensitive match.
                                ReportTextBox.Text += "     Annual Operating Hours " & FormatTextRight(rsACCESSData("AnnualOpHour").ToString, 6) & vbCrLf
                            End If


                            ' Each optional factor line appears only when its value is not null. A
                            ' missing OtherFactN name falls back to the generic label.
                            If (chkSchema.Checked = True) And (chkFactors.Checked = True) Then
                                'RPF50m real, CAN_PRI_MULT real, CHRONIC_PRI_MULT real

                                If Not IsDBNull(rsACCESSData("RPF50m")) Then
                                    ' Each factor line is a 27-wide right-aligned label, a space
                                    ' and a 6-wide value, so every value starts at character 28.
                                    ReportTextBox.Text += FormatTextRight("Within 50 m RPF", 27) & " " & FormatTextRight(rsACCESSData("RPF50m").ToString, 6) & vbCrLf
                                End If

                                If Not IsDBNull(rsACCESSData("CAN_PRI_MULT")) Then
                                    ReportTextBox.Text += FormatTextRight("Cancer Priority Multiplier", 27) & " " & FormatTextRight(rsACCESSData("CAN_PRI_MULT").ToString, 6) & vbCrLf
                                End If

                                If Not IsDBNull(rsACCESSData("CHRONIC_PRI_MULT")) Then
                                    ReportTextBox.Text += FormatTextRight("Chronic Priority Multiplier", 27) & " " & FormatTextRight(rsACCESSData("CHRONIC_PRI_MULT").ToString, 6) & vbCrLf
                                End If

                                If Not IsDBNull(rsACCESSData("PopDenFact")) Then
                                    ReportTextBox.Text += FormatTextRight("Population Factor", 27) & " " & FormatTextRight(rsACCESSData("PopDenFact").ToString, 6) & vbCrLf
                                End If

                                If Not IsDBNull(rsACCESSData("OtherFact1")) Then
                                    If IsDBNull(rsACCESSData("OtherFact1N")) Then
                                        ReportTextBox.Text += FormatTextRight("Other Factor1 Name", 27) & " "

                                    Else
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact1N").ToString, 27) & " "

                                    End If
                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact1").ToString, 6) & vbCrLf

                                End If

                                If Not IsDBNull(rsACCESSData("OtherFact2")) Then
                                    If IsDBNull(rsACCESSData("OtherFact2N")) Then
                                        ReportTextBox.Text += FormatTextRight("Other Factor2 Name", 27) & " "

                                    Else
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact2N").ToString, 27) & " "

                                    End If
                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact2").ToString, 6) & vbCrLf

                                End If

                                If Not IsDBNull(rsACCESSData("OtherFact3")) Then
                                    If IsDBNull(rsACCESSData("OtherFact3N")) Then
                                        ReportTextBox.Text += FormatTextRight("Other Factor3 Name", 27) & " "
                                    Else
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact3N").ToString, 27) & " "
                                    End If
                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("OtherFact3").ToString, 6) & vbCrLf
                                End If

                                ' prioritymultiplier and PriorityMultiplier differ only in case
                                ' and read the same column.
                                If Not IsDBNull(rsACCESSData("prioritymultiplier")) Then
                                    ReportTextBox.Text += FormatTextRight("Priority Multiplier", 27) & " " & FormatTextRight(rsACCESSData("PriorityMultiplier").ToString, 6) & vbCrLf
                                End If

                            End If

                            ReportTextBox.Text += FormatTextRight(rsACCESSData("FACID").ToString, 9) & " "
                            ReportTextBox.Text += FormatTextRight(rsACCESSData("CO").ToString, 2) & " "
                            ReportTextBox.Text += FormatTextLeft(rsACCESSData("AB").ToString, 3) & " "
                            ReportTextBox.Text += FormatTextLeft(rsACCESSData("DIS").ToString, 3) & " "

                            ' The facility line has no device or process of its own, so spaces
                            ' fill the DEVICE and PROID columns to keep the scores under their
                            ' headings.
                            If (ByDevRB) Or (ByProRB) Then
                                ReportTextBox.Text += Space(7)
                            End If
                            If ByProRB Then
                                ReportTextBox.Text += Space(7)
                            End If

                            'added forEPP Checklist
                            If ByEMPPERMITRB Then
                                ' Every score column passes the "0.00" pattern and width 10, so
                                ' all the score fields share one format and width under the
                                ' 10-wide headings.
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "faccancerepp", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facacuteepp", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facchronicepp", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facnoncancerepp", "0.00", 10) & " "
                            End If

                            If ByDPAPERMITRB Then
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "faccancerDAP", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facacuteDAP", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facchronicDAP", "0.00", 10) & " "
                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "facnoncancerDAP", "0.00", 10) & " "
                            End If


                            ' ts is written without a trailing space, so the line ends at the last
                            ' score column.
                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "ts", "0.00", 10)
                            ReportTextBox.Text += vbCrLf

                            ' The key is stored only after the block is written. Later rows of the
                            ' same facility then take the Else branch and print only their device
                            ' or process lines.
                            OBJECTFACID = rsACCESSData("FACID")
                            OBJECTCO = rsACCESSData("CO")
                            OBJECTAB = rsACCESSData("AB")
                            OBJECTDIS = rsACCESSData("DIS")
                        Else
                            isData = False
                        End If

                        If (ByDevRB) Or (ByProRB) Then

                            ' A device heading is written for the first row of every facility
                            ' (isData) as well as on a DEV change. OBJECTDEV is never reset
                            ' between facilities, so two facilities that start with the same
                            ' device number would otherwise share one heading.
                            If (isData = True) Or (OBJECTDEV <> rsACCESSData("DEV")) Then
                                lFirstDev = True

                                ' Space(11) plus "Device ID " is 21 characters. The 6-wide DEV
                                ' value plus its space then ends at 28, the end of the DEVICE
                                ' column (21 + 7).
                                ReportTextBox.Text += Space(11) & "Device ID "
                                ReportTextBox.Text += FormatTextRight(rsACCESSData("DEV").ToString, 6) & " "

                                ' On the device line, the PROID column is left blank so the device
                                ' scores line up with the facility scores.
                                If ByProRB Then
                                    ReportTextBox.Text += Space(7)
                                End If

                                ' The dev columns are written in the same order and format as the
                                ' facility columns above them.
                                If ByEMPPERMITRB Then
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devcancerepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devacuteepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devchronicepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devnoncancerepp", "0.00", 10) & " "
                                End If

                                If ByDPAPERMITRB Then
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devcancerDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devacuteDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devchronicDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "devnoncancerDAP", "0.00", 10) & " "
                                End If
                                ' The device line ends here. Any process heading that follows
                                ' starts on its own line.
                                ReportTextBox.Text += vbCrLf

                                ' OBJECTDEV changes only when a device heading is written.
                                OBJECTDEV = rsACCESSData("DEV")
                            Else
                                lFirstDev = False

                            End If

                        End If

                        If ByProRB Then
                            ' The process heading repeats whenever a new facility or a new device
                            ' starts, not only when PROID changes. The same process number under
                            ' two devices therefore gets two headings. lFirstDev is set in the
                            ' device block above, so this block must stay after it.
                            If (isData Or lFirstDev) Or (OBJECTPROID <> rsACCESSData("PROID")) Then

                                ' Space(21) plus "Process ID " is 32 characters. The 2-wide PROID
                                ' plus a space ends at 35, the end of the PROID column (21 + 7 +
                                ' 7).
                                ReportTextBox.Text += Space(21) & "Process ID "
                                ReportTextBox.Text += FormatTextRight(rsACCESSData("PROID").ToString, 2) & " "

                                If ByEMPPERMITRB Then
                                    ' The process line fills the same score columns as the device
                                    ' and facility lines. Its 35-character prefix equals the key
                                    ' block plus the DEVICE and PROID columns.
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "procancerepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "proacuteepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "prochronicepp", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "prononcancerepp", "0.00", 10) & " "
                                End If

                                If ByDPAPERMITRB Then
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "procancerDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "proacuteDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "prochronicDAP", "0.00", 10) & " "
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "prononcancerDAP", "0.00", 10) & " "
                                End If

                                ReportTextBox.Text += vbCrLf

                                ' OBJECTPROID changes only when a process heading is written.
                                OBJECTPROID = rsACCESSData("proid")

                            End If


                        End If


                    Loop

                    ' The summary reader is closed after every row has been read. The pollutant
                    ' pass then opens a new reader with a different set of columns.
                    rsACCESSData.Close()


                    ' This section sits inside the branch for a non-empty summary, so it is
                    ' skipped when the summary query returns no rows.
                    If (ByEMSRB = True) Or (ByPolRB = True) Then

                        ' Reset every previous-key value before the second pass. Otherwise the
                        ' first facility here would compare equal to the last facility of the
                        ' summary pass, and its name, hours and score line would be skipped.
                        OBJECTFACID = -1
                        OBJECTCO = -1
                        OBJECTAB = ""
                        OBJECTDIS = ""
                        OBJECTDEV = -1
                        OBJECTPROID = -1

                        ReportTextBox.Text += "********************************************************************************************************************************************"
                        ReportTextBox.Text += vbCrLf & vbCrLf & vbCrLf & vbCrLf
                        ReportTextBox.Text += "PRIORITIZATION SCORES AND POLLUTANTS:"

                        ' This pass prints only each facility's name and hours, not its proximity
                        ' method or factors, so the header points back to the summary section.
                        If (chkReceptorInfo.Checked = True) Or (chkFactors.Checked = True) Then
                            ReportTextBox.Text += "  (For proximity method or optional factors information, please see section above.)"
                        End If

                        ReportTextBox.Text += vbCrLf

                        ReportTextBox.Text += "-------------------------------------" & vbCrLf

                        ' The unit notes are always printed in this section, whatever the health
                        ' source.
                        ReportTextBox.Text += "Note: 1. Annual Emissions units: LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides." & vbCrLf

                        ReportTextBox.Text += "      2. Hourly Maximum Emissions units: LBS/HR for toxics, MILLICURIES/HR for radionuclides." & vbCrLf

                        ReportTextBox.Text += "      3. * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & vbCrLf

                        If chkUDdb.Checked = True Then
                            ReportTextBox.Text += "         These pollutants are included in the prioritization score calculation." & vbCrLf
                        Else
                            ReportTextBox.Text += "         These pollutants are not included in the prioritization score calculation." & vbCrLf
                        End If
                        ' Unlike note 3, note 4 appears only when HealthOfficial is False.
                        If Not HealthOfficial Then
                            ReportTextBox.Text += "      4. Health values from User defined health table are used for score calculation." & vbCrLf
                        End If

                        ReportTextBox.Text += vbCrLf


                        ' "Facility Name" (13) plus 8 spaces is 21, the width of the FACID to DIS
                        ' columns.
                        ReportTextBox.Text += "Facility Name" & Space(8)

                        ' The header padding follows the same rule as the summary: 7 spaces for
                        ' DEVICE and 7 more for PROID.
                        If (ByDevRB) Or (ByProRB) Then
                            ReportTextBox.Text += Space(7)
                        End If
                        If ByProRB Then
                            ReportTextBox.Text += Space(7)
                        End If

                        ' The pollutant ID and abbreviation take 10 plus a space each, 22 in all.
                        ' The two emission columns add another 22, giving 44 when chkEMS is also
                        ' checked.
                        If (ByPolRB = True) And (ByEMSRB = False) Then
                            ReportTextBox.Text += Space(22)
                        End If

                        ' With both chkByPol and chkEMS checked, the gap grows to 44 so the
                        ' emission columns fit before the scores.
                        If (ByPolRB = True) And (ByEMSRB = True) Then
                            ReportTextBox.Text += Space(44)
                        End If

                        If ByEMPPERMITRB = True Then
                            ReportTextBox.Text += FormatTextLeft("    Emission and Potency Procedure", 43) & " "
                        End If


                        If ByDPAPERMITRB = True Then
                            ReportTextBox.Text += FormatTextLeft("    Dispersion Adjustment Procedure", 43) & " "
                        End If


                        ReportTextBox.Text += FormatTextRight("Highest", 10) & " "

                        ReportTextBox.Text += vbCrLf

                        ' The key header is the same 21 characters as in the summary section, so
                        ' the rows use the same key widths.
                        ReportTextBox.Text += "FACID     CO AB  DIS "

                        If (ByDevRB) Or (ByProRB) Then
                            ReportTextBox.Text += "DEVICE "
                        End If
                        If ByProRB Then
                            ReportTextBox.Text += " PROID "
                        End If

                        If (ByPolRB = True) And (ByEMSRB = False) Then
                            ReportTextBox.Text += Space(22)
                        End If


                        If (ByPolRB = True) And (ByEMSRB = True) Then
                            ReportTextBox.Text += Space(44)
                        End If

                        If ByEMPPERMITRB = True Then
                            ReportTextBox.Text += FormatTextRight("Cancer", 10) & " "
                            ReportTextBox.Text += FormatTextRight("Acute", 10) & " "
                            ReportTextBox.Text += FormatTextRight("Chronic", 10) & " "
                            ReportTextBox.Text += FormatTextRight("NonCancer", 10) & " "
                        End If

                        If ByDPAPERMITRB = True Then
                            ReportTextBox.Text += FormatTextRight("Cancer", 10) & " "
                            ReportTextBox.Text += FormatTextRight("Acute", 10) & " "
                            ReportTextBox.Text += FormatTextRight("Chronic", 10) & " "
                            ReportTextBox.Text += FormatTextRight("NonCancer", 10) & " "
                        End If

                        ReportTextBox.Text += FormatTextRight("Score", 10) & " "
                        ReportTextBox.Text += vbCrLf

                        ' BuildScoreWithEMSSQL takes the facility, device and process flags, not
                        ' the pollutant flag. The same flags decide which of the fac, dev, pro,
                        ' ems, totalemission and maxems columns the loop reads.
                        selectSQL = BuildScoreWithEMSSQL(ByFacRB, ByDevRB, ByProRB)

                        cmdCoordinateACCESS.Connection = cnADOX
                        cmdCoordinateACCESS.CommandText = selectSQL
                        rsACCESSData = cmdCoordinateACCESS.ExecuteReader()

                        ' processIsHTML only marks a row for the asterisk. It is recomputed for
                        ' each row before anything is printed.
                        Dim processIsHTML As Boolean
                        If rsACCESSData.HasRows Then

                            Do While rsACCESSData.Read

                                ' By-process results are read through NOTE_EMS and the other
                                ' groupings through FIRSTOFNOTE_EMS, so BuildScoreWithEMSSQL must
                                ' keep those column names for each case. The flag is set before
                                ' the facility check because all three layouts below use it for
                                ' the asterisk.
                                If ByProRB Then
                                    If rsACCESSData("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                        processIsHTML = True
                                    Else
                                        processIsHTML = False
                                    End If
                                Else
                                    If rsACCESSData("FIRSTOFNOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                        processIsHTML = True
                                    Else
                                        processIsHTML = False
                                    End If
                                End If

                                ' The facility test repeats the summary pass, but here the block
                                ' prints only the name, the hours and the facility score line.
                                If (OBJECTFACID <> rsACCESSData("FACID")) Or (OBJECTCO <> rsACCESSData("CO")) Or (OBJECTAB <> rsACCESSData("AB")) Or (OBJECTDIS <> rsACCESSData("DIS")) Then

                                    isData = True
                                    ReportTextBox.Text += vbCrLf
                                    ReportTextBox.Text += rsACCESSData("FNAME").ToString & vbCrLf

                                    If IsDBNull(rsACCESSData("ANNUALOPHOUR")) Or chkSchema.Checked = False Then
                                        ReportTextBox.Text += "Default Annual Operating Hours: 8760" & vbCrLf
                                    Else
                                        ' Unlike the summary, the hours value here is printed
                                        ' without a fixed-width field.
                                        ReportTextBox.Text += "Annual Operating Hours: " & rsACCESSData("AnnualOpHour").ToString & vbCrLf
                                    End If

                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("FACID").ToString, 9) & " "
                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("CO").ToString, 2) & " "
                                    ReportTextBox.Text += FormatTextLeft(rsACCESSData("AB").ToString, 3) & " "
                                    ReportTextBox.Text += FormatTextLeft(rsACCESSData("DIS").ToString, 3) & " "

                                    If (ByDevRB) Or (ByProRB) Then
                                        ReportTextBox.Text += Space(7)
                                    End If
                                    If ByProRB Then
                                        ReportTextBox.Text += Space(7)
                                    End If

                                    ' The 22 or 44 spaces stand in for the pollutant ID, name and
                                    ' emission columns, so the facility scores sit under the score
                                    ' headings.
                                    If (ByPolRB = True) And (ByEMSRB = False) Then
                                        ReportTextBox.Text += Space(22)
                                    End If

                                    If (ByPolRB = True) And (ByEMSRB = True) Then
                                        ReportTextBox.Text += Space(44)
                                    End If

                                    'added forEPP Checklist
                                    If ByEMPPERMITRB Then
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "faccancerepp", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facacuteepp", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facchronicepp", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facnoncancerepp", "0.00", 10) & " "
                                    End If

                                    If ByDPAPERMITRB Then
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "faccancerDAP", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facacuteDAP", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facchronicDAP", "0.00", 10) & " "
                                        ReportTextBox.Text += FormatNumberField(rsACCESSData, "facnoncancerDAP", "0.00", 10) & " "
                                    End If


                                    ' The facility line ends with ts and no trailing space, as in
                                    ' the summary pass.
                                    ReportTextBox.Text += FormatNumberField(rsACCESSData, "ts", "0.00", 10)
                                    ReportTextBox.Text += vbCrLf

                                    If ByFacRB = True Then
                                        ' Space(11) plus "Pollutant " is 21, so POL ID starts
                                        ' where the pollutant rows below start after their
                                        ' Space(21).
                                        ReportTextBox.Text += vbCrLf & Space(11) & "Pollutant " &
                                            FormatTextRight("POL ID", 10) & " " &
                                            FormatTextRight("POLLUTANT", 10)

                                        ' The emission headings appear only when chkEMS is
                                        ' checked. They add ANNUAL EMS and HR MAX EMS after the
                                        ' name columns.
                                        If ByEMSRB = True Then
                                            ReportTextBox.Text += " " & FormatTextRight("ANNUAL EMS", 10) & " " &
                                                FormatTextRight("HR MAX EMS", 10)
                                        End If

                                        ReportTextBox.Text += vbCrLf
                                    End If

                                    ' As in the summary pass, the key is stored only after the
                                    ' facility block is written.
                                    OBJECTFACID = rsACCESSData("FACID")
                                    OBJECTCO = rsACCESSData("CO")
                                    OBJECTAB = rsACCESSData("AB")
                                    OBJECTDIS = rsACCESSData("DIS")
                                Else
                                    isData = False
                                End If


                                If ByFacRB = True Then

                                    ReportTextBox.Text += Space(21)
                                    ' The asterisk is added inside the 10-wide field, so a marked
                                    ' ID stays right-aligned with the unmarked ones.
                                    If processIsHTML Then
                                        ReportTextBox.Text += FormatTextRight("*" & rsACCESSData("POL").ToString, 10) & " "
                                    Else
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("POL").ToString, 10) & " "
                                    End If

                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("POLABBREV").ToString, 10) & " "

                                    If ByEMSRB = True Then
                                        ' DBNull.ToString returns an empty string, so a null
                                        ' emission is shown as N/A. Only non-empty values reach
                                        ' FormatEMSRight.
                                        If rsACCESSData("totalemission").ToString() = "" Then

                                            ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                        Else
                                            ' FormatEMSRight receives the raw field value, not its
                                            ' string, so its formatting decides how the number
                                            ' looks.
                                            ReportTextBox.Text += FormatEMSRight(rsACCESSData("totalemission"), 10) & " "

                                        End If

                                        If rsACCESSData("maxems").ToString() = "" Then
                                            ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                        Else
                                            ReportTextBox.Text += FormatEMSRight(rsACCESSData("maxems"), 10) & " "
                                        End If
                                    End If

                                    ' Per-pollutant scores appear only when chkByPol is checked.
                                    ' With only chkEMS checked, the rows show IDs and emissions
                                    ' without scores.
                                    If ByPolRB = True Then
                                        If ByEMPPERMITRB = True Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerepp", "0.00", 10) & " "
                                        End If

                                        If ByDPAPERMITRB = True Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerDAP", "0.00", 10) & " "
                                        End If
                                    End If
                                    ReportTextBox.Text += vbCrLf
                                End If

                                If (ByDevRB) Or (ByProRB) Then
                                    ' Same rule as the summary pass: a new facility always forces
                                    ' a device heading, because OBJECTDEV is not reset per
                                    ' facility.
                                    If (isData = True) Or (OBJECTDEV <> rsACCESSData("DEV")) Then
                                        lFirstDev = True

                                        ' A blank line separates device blocks only with device
                                        ' grouping. Under process grouping, the process heading
                                        ' adds its own blank line.
                                        If ByDevRB Then
                                            ReportTextBox.Text += vbCrLf
                                        End If

                                        ReportTextBox.Text += Space(11) & "Device ID "
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("DEV").ToString, 6) & " "

                                        If ByProRB Then
                                            ReportTextBox.Text += Space(7)
                                        End If

                                        ' Device lines leave the same pollutant gap, so the device
                                        ' scores line up with the score columns of the pollutant
                                        ' rows.
                                        If (ByPolRB = True) And (ByEMSRB = False) Then
                                            ReportTextBox.Text += Space(22)
                                        End If


                                        If (ByPolRB = True) And (ByEMSRB = True) Then
                                            ReportTextBox.Text += Space(44)
                                        End If


                                        If ByEMPPERMITRB Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devcancerepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devacuteepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devchronicepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devnoncancerepp", "0.00", 10) & " "
                                        End If

                                        If ByDPAPERMITRB Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devcancerDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devacuteDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devchronicDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "devnoncancerDAP", "0.00", 10) & " "
                                        End If
                                        ReportTextBox.Text += vbCrLf

                                        If (ByDevRB) Then
                                            ' 18 plus "Pollutant " puts POL ID at column 28,
                                            ' matching the Space(28) before device-level pollutant
                                            ' rows.
                                            ReportTextBox.Text += vbCrLf & Space(18) & "Pollutant " &
                                            FormatTextRight("POL ID", 10) & " " &
                                            FormatTextRight("POLLUTANT", 10)
                                        End If

                                        ' ByDevRB And ByEMSRB = True is read as ByDevRB And
                                        ' (ByEMSRB = True), so the emission headings appear only
                                        ' with device grouping.
                                        If ByDevRB And ByEMSRB = True Then
                                            ReportTextBox.Text += " " & FormatTextRight("ANNUAL EMS", 10) & " " &
                                                FormatTextRight("HR MAX EMS", 10)
                                        End If

                                        ' Under process grouping the device line has already
                                        ' ended, so this extra break leaves a blank line before
                                        ' the process heading.
                                        ReportTextBox.Text += vbCrLf


                                        OBJECTDEV = rsACCESSData("DEV")
                                    Else
                                        lFirstDev = False
                                    End If

                                    ' Device-level pollutant rows start at character 28, after the
                                    ' key block and the DEVICE column.
                                    If ByDevRB Then
                                        ReportTextBox.Text += Space(28)
                                        If processIsHTML Then
                                            ReportTextBox.Text += FormatTextRight("*" & rsACCESSData("POL").ToString, 10) & " "


                                        Else
                                            ReportTextBox.Text += FormatTextRight(rsACCESSData("POL").ToString, 10) & " "

                                        End If
                                        ' The abbreviation takes the next 10-wide field, matching
                                        ' the POLLUTANT heading written above.
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("POLABBREV").ToString, 10) & " "

                                        If ByEMSRB = True Then
                                            If rsACCESSData("totalemission").ToString() = "" Then

                                                ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                            Else
                                                ReportTextBox.Text += FormatEMSRight(rsACCESSData("totalemission"), 10) & " "

                                            End If

                                            If rsACCESSData("maxems").ToString() = "" Then
                                                ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                            Else
                                                ReportTextBox.Text += FormatEMSRight(rsACCESSData("maxems"), 10) & " "
                                            End If

                                        End If

                                        ' The ems score columns follow the emissions in the same
                                        ' order as the headings.
                                        If ByPolRB = True Then
                                            If ByEMPPERMITRB = True Then
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerepp", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteepp", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicepp", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerepp", "0.00", 10) & " "
                                            End If

                                            If ByDPAPERMITRB = True Then
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerDAP", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteDAP", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicDAP", "0.00", 10) & " "
                                                ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerDAP", "0.00", 10) & " "
                                            End If
                                        End If

                                        ReportTextBox.Text += vbCrLf
                                    End If
                                End If

                                If ByProRB Then
                                    ' Same rule as the summary pass: a new facility or device
                                    ' forces a process heading even when PROID has not changed.
                                    If (isData Or lFirstDev) Or (OBJECTPROID <> rsACCESSData("PROID")) Then

                                        ReportTextBox.Text += vbCrLf
                                        ' The same 32-character indent as the process heading in
                                        ' the summary pass keeps the process ID in the PROID
                                        ' column.
                                        ReportTextBox.Text += Space(21) & "Process ID "
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("PROID").ToString, 2) & " "

                                        ' Process lines leave the pollutant gap too, so the
                                        ' process scores line up with the pollutant rows below
                                        ' them.
                                        If (ByPolRB = True) And (ByEMSRB = False) Then
                                            ReportTextBox.Text += Space(22)
                                        End If

                                        If (ByPolRB = True) And (ByEMSRB = True) Then
                                            ReportTextBox.Text += Space(44)
                                        End If

                                        If ByEMPPERMITRB Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "procancerepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "proacuteepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "prochronicepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "prononcancerepp", "0.00", 10) & " "
                                        End If


                                        If ByDPAPERMITRB Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "procancerDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "proacuteDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "prochronicDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "prononcancerDAP", "0.00", 10) & " "
                                        End If

                                        ReportTextBox.Text += vbCrLf

                                        ' 25 plus "Pollutant " puts POL ID at column 35, matching
                                        ' the Space(35) before process-level pollutant rows.
                                        ReportTextBox.Text += vbCrLf & Space(25) & "Pollutant " &
                                         FormatTextRight("POL ID", 10) & " " &
                                         FormatTextRight("POLLUTANT", 10)

                                        If ByEMSRB = True Then
                                            ReportTextBox.Text += " " & FormatTextRight("ANNUAL EMS", 10) & " " &
                                                FormatTextRight("HR MAX EMS", 10)
                                        End If

                                        ReportTextBox.Text += vbCrLf

                                        ' As in the summary pass, OBJECTPROID changes only when a
                                        ' heading is written.
                                        OBJECTPROID = rsACCESSData("proid")

                                    End If


                                    ReportTextBox.Text += Space(35)

                                    If processIsHTML Then
                                        ReportTextBox.Text += FormatTextRight("*" & rsACCESSData("POL").ToString, 10) & " "
                                    Else
                                        ' Process-level pollutant rows use the same right-aligned
                                        ' 10-wide ID field as the facility and device layouts.
                                        ReportTextBox.Text += FormatTextRight(rsACCESSData("POL").ToString, 10) & " "
                                    End If

                                    ReportTextBox.Text += FormatTextRight(rsACCESSData("POLABBREV").ToString, 10) & " "

                                    If ByEMSRB = True Then
                                        ' At process level the row's own ems and hrmaxems are
                                        ' shown. The facility and device layouts use totalemission
                                        ' and maxems instead.
                                        If rsACCESSData("ems").ToString() = "" Then

                                            ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                        Else
                                            ' ems and hrmaxems come from the process row itself,
                                            ' so their values are not totals across processes.
                                            ReportTextBox.Text += FormatEMSRight(rsACCESSData("ems"), 10) & " "

                                        End If

                                        If rsACCESSData("hrmaxems").ToString() = "" Then
                                            ReportTextBox.Text += FormatTextRight("N/A", 10) & " "
                                        Else
                                            ReportTextBox.Text += FormatEMSRight(rsACCESSData("hrmaxems"), 10) & " "
                                        End If

                                    End If


                                    If ByPolRB = True Then
                                        If ByEMPPERMITRB = True Then
                                            ' Process-level pollutant scores use the same ems
                                            ' columns as the other layouts. The builder is
                                            ' expected to return them for process grouping too.
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicepp", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerepp", "0.00", 10) & " "
                                        End If

                                        If ByDPAPERMITRB = True Then
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emscancerDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsacuteDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emschronicDAP", "0.00", 10) & " "
                                            ReportTextBox.Text += FormatNumberField(rsACCESSData, "emsnoncancerDAP", "0.00", 10) & " "
                                        End If
                                    End If
                                    ReportTextBox.Text += vbCrLf

                                End If

                            Loop
                            ' After the last row the reader is closed, and the method goes on to
                            ' format and save the report.
                            rsACCESSData.Close()
                        Else
                            ' "None." goes under the section header, and the report is still
                            ' formatted, saved and shown.
                            MsgBox("No data found for prioritization scores with emissions.", MsgBoxStyle.Information)
                            ReportTextBox.Text += "None." & vbCrLf
                            rsACCESSData.Close()
                        End If
                    End If

                Else
                    ' An empty summary still produces a saved report with the earlier sections and
                    ' "None.". The pollutant section is left out entirely.
                    MsgBox("No data found for prioritization scores.", MsgBoxStyle.Information)
                    ReportTextBox.Text += "None." & vbCrLf
                    rsACCESSData.Close()

                End If

                'lets't re-format now 
                ReportTextBox.SelectAll()
                ' A monospaced font is needed because every column is aligned by counting
                ' characters. The size is in pixels because GraphicsUnit.Pixel is passed.
                ReportTextBox.SelectionFont = New Font(New FontFamily("Courier New"), 9, FontStyle.Regular, GraphicsUnit.Pixel)

                ' Locate the first character of the current paragraph in RTB.
                columnindex = ReportTextBox.GetFirstCharIndexFromLine(2)
                ' Select the title text and make it bold.
                ReportTextBox.Select(columnindex + 33, 50)
                ' The two padding lines put the title on line index 2, so the selection starts at
                ' its 33 leading spaces and covers the 35-character title. The 14-pixel bold font
                ' then replaces the 9-pixel font set on the whole text.
                ReportTextBox.SelectionFont = New Font(New FontFamily("Courier New"), 14, FontStyle.Bold, GraphicsUnit.Pixel)
                ' The RTF file is written before the tab is added and this form is closed.
                ReportTextBox.SaveFile(tempEMSrptFile)

                TabPages.AddReportTab("New")


                ' Only the text path closes the form. The CSV path leaves it open.
                Me.Close()

            Else
                'Printing a CSV file

                '********************************** CSV

                dlgSave.Filter = "Comma-Separated Values (*.csv)|*.csv"
                ' Because of DefaultExt, the dialog adds .csv when the user types a name without
                ' an extension.
                dlgSave.DefaultExt = ".csv"
                dlgSave.Title = "Save as CSV"
                ' The dialog opens in the project folder, which is the folder checked after saving
                ' to decide whether the file needs copying.
                dlgSave.InitialDirectory = Path.GetDirectoryName(GlobalVariables.ProjectPath)
                ' RestoreDirectory puts the process's current directory back after the dialog
                ' closes, so relative paths elsewhere are unaffected.
                dlgSave.RestoreDirectory = True
                dlgSave.ShowDialog()

                Dim SortingOrder As String = ""


                ' A cancelled dialog leaves FileName empty, so nothing is written and no message
                ' is shown.
                If dlgSave.FileName <> "" Then
                    ' Passing False overwrites any existing file at this path.
                    sw = New StreamWriter(dlgSave.FileName, False)

                    ' The file starts with its own full path. A copy in the project folder
                    ' therefore still records where it was first saved.
                    sw.WriteLine("File name: " & dlgSave.FileName)
                    sw.WriteLine("")
                    sw.WriteLine("HARP Facility Prioritization Report")
                    sw.WriteLine("HARP EIM Version: " & HARPEIDVersion)

                    sw.WriteLine("")
                    sw.WriteLine("")


                    ' The same prompt-text test as the text report decides whether the notes are
                    ' written.
                    If TextBox2.Text <> "Report notes typed here will be saved to the report." Then

                        sw.WriteLine(TextBox2.Text)

                    End If

                    sw.WriteLine("Reporting Year: " & ComboBox5.Text)

                    sw.WriteLine("Project Path: " & Path.GetDirectoryName(GlobalVariables.ProjectPath))
                    sw.WriteLine("Project Database: " & CDatabase)
                    sw.WriteLine("CEIDARS Utility Database: " & CCEIDARSUtilityTables)
                    ' Unlike the text header, this line names HealthDatabase rather than
                    ' HealthTable.
                    If HealthOfficial Then
                        sw.WriteLine("HARP Health Database: " & HealthDatabase)
                    Else
                        sw.WriteLine("User Defined Database: " & UDDatabase)
                    End If

                    If RadioButton15.Checked = True Then
                        sw.WriteLine("Facility List: " & ComboBox1.Text)
                    End If

                    ' The whole line is quoted so its commas stay in one CSV field. Unlike the
                    ' text report, it lists SIC and SCC when rbtSortByType is checked.
                    SortingOrder = """Sorting Order: DIS, AB, CO, "
                    ' With rbtSortByType checked and no other options, the line reads "Sorting
                    ' Order: DIS, AB, CO, SIC, SCC, FACID" inside quotes.
                    If rbtSortByType.Checked = True Then SortingOrder += "SIC, SCC, "
                    If rbtSortByScore.Checked = True Then SortingOrder += "TS, "

                    SortingOrder += "FACID"

                    If (ByDevRB) Or (ByProRB) Then SortingOrder += ", DEV"

                    If (ByProRB) Then SortingOrder += ", PROID"

                    ' ByEMSRB and ByPolRB are the same values the text report tests through the
                    ' check boxes.
                    If (ByEMSRB) Or (ByPolRB) Then SortingOrder += ", POLABBREV"

                    SortingOrder += """"

                    sw.WriteLine(SortingOrder)
                    sw.WriteLine("Date Created: " & System.DateTime.Now.ToString)
                    sw.WriteLine("Operator: " & UserID)
                    sw.WriteLine("********************************************************************************************************************************************")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")

                    If HealthOfficial Then
                        sw.WriteLine("POLLUTANT HEALTH VALUES FROM HARP HEALTH DATABASE:")
                    Else
                        sw.WriteLine("POLLUTANT HEALTH VALUES FROM USER DEFINED HEALTH DATABASE:")
                    End If


                    sw.WriteLine("------------------------------------------------------------------------------")

                    ' The health notes are quoted as whole lines because they contain commas.
                    If Not HealthOfficial Then
                        If chkUDdb.Checked = True Then
                            ' Quoted because the note contains commas.
                            sw.WriteLine("""Note: GHGs, non-regulatory pollutants, and user defined pollutants are included in the prioritization score calculation.""")
                        Else
                            sw.WriteLine("""Note: GHGs, non-regulatory pollutants, and user defined pollutants are not included in the prioritization score calculation.""")
                        End If

                    End If

                    sw.WriteLine("")

                    ' This is the same health query as the text report, run on the health
                    ' connection, so both formats list the same pollutants.
                    selectSQL = "SELECT EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, inhalationcancerurf, acuterel, inhalationchronicrel "
                    selectSQL += "FROM " & HealthTable & ", [" & CDatabase & "].EMISSION, [" & CDatabase & "].TEMPFACILITY2 "

                    selectSQL += "WHERE (EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.DIS = TempFACILITY2.DIS) AND (EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.FACID = TempFACILITY2.FACID) AND (EMISSION.CO = TempFACILITY2.CO) AND "

                    selectSQL = selectSQL & HealthTable & ".pol = EMISSION.pol "

                    selectSQL = selectSQL & "GROUP BY EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, inhalationcancerurf, acuterel, inhalationchronicrel "

                    selectSQL = selectSQL & "Order by POLABBREV"
                    cmdCoordinateACCESS.Connection = cnMDB
                    cmdCoordinateACCESS.CommandText = selectSQL
                    rsACCESSData = cmdCoordinateACCESS.ExecuteReader()

                    ' With no health values the file keeps only the header lines and "None." It is
                    ' closed here and not copied into the project.
                    If rsACCESSData.HasRows = False Then
                        If HealthOfficial Then
                            MsgBox("No health values found from HARP health database.", MsgBoxStyle.Information)
                        Else
                            MsgBox("No health values found from user defined health database.", MsgBoxStyle.Information)
                        End If
                        sw.WriteLine("None.")

                        rsACCESSData.Close()
                        ' Exit Sub still runs the Finally block, which closes the connections and
                        ' calls Close on sw again.
                        sw.Close()
                        Exit Sub


                    Else

                        ' From here on, SortingOrder is reused as the buffer for each CSV line.
                        SortingOrder = ""
                        ' The header row comes from the reader's column names. VisibleFieldCount
                        ' leaves out hidden key columns the provider may add.
                        For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                            ' Column names are written without quotes, and only data values are
                            ' quoted.
                            SortingOrder = SortingOrder & rsACCESSData.GetName(columnindex) & ","
                        Next
                        ' TrimEnd removes the comma after the last name. For example,
                        ' "POL,NOTE_EMS," becomes "POL,NOTE_EMS".
                        SortingOrder = SortingOrder.TrimEnd(","c)

                        sw.WriteLine(SortingOrder)


                        Do While rsACCESSData.Read

                            SortingOrder = ""
                            ' Inside each quoted value, embedded quotes are doubled. A value such
                            ' as 5" PIPE is written as "5"" PIPE".
                            For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                ' Every value is wrapped in quotes so commas inside names or notes
                                ' stay in one field. TrimEnd then drops the final separator.
                                SortingOrder = SortingOrder & """" & rsACCESSData.Item(columnindex).ToString().Replace("""", """""") & ""","
                            Next
                            ' Every value ends in a closing quote, so TrimEnd strips only the
                            ' final separator, even when the last value is empty.
                            SortingOrder = SortingOrder.TrimEnd(","c)
                            sw.WriteLine(SortingOrder)

                        Loop
                    End If
                    ' This Close is reached only after rows were written, because the empty case
                    ' exits earlier.
                    rsACCESSData.Close()

                    sw.WriteLine("********************************************************************************************************************************************")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")

                    ' Same test as the text report, but only POL and NOTE_EMS are exported.
                    selectSQL = "SELECT POL, NOTE_EMS FROM EMISSION WHERE NOT EXISTS (SELECT * FROM [" & CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL) " &
                            "and  NOT EXISTS (SELECT * FROM [" & UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL)"

                    cmdCoordinateACCESS.Connection = cnADOX
                    cmdCoordinateACCESS.CommandText = selectSQL
                    rsACCESSData = cmdCoordinateACCESS.ExecuteReader()
                    ' As in the text report, an empty result writes nothing for this section, not
                    ' even a header or "None.".
                    If rsACCESSData.HasRows = False Then
                        rsACCESSData.Close()
                    Else
                        '*************************************************************************
                        sw.WriteLine("POLLUTANTS DO NOT EXIST IN EITHER HARP POLLUTANT TABLE OR USER DEFINED POLLUTANT TABLE:")
                        sw.WriteLine("-----------------------------------------------------------------------------------------------------------------")
                        sw.WriteLine("")

                        SortingOrder = ""
                        ' The two columns named in the SELECT, POL and NOTE_EMS, become the header
                        ' of this block.
                        For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                            SortingOrder = SortingOrder & rsACCESSData.GetName(columnindex) & ","
                        Next
                        SortingOrder = SortingOrder.TrimEnd(","c)
                        sw.WriteLine(SortingOrder)


                        Do While rsACCESSData.Read
                            SortingOrder = ""
                            For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                SortingOrder = SortingOrder & """" & rsACCESSData.Item(columnindex).ToString().Replace("""", """""") & ""","
                            Next
                            SortingOrder = SortingOrder.TrimEnd(","c)
                            sw.WriteLine(SortingOrder)
                        Loop

                        '***************************************************************************************

                        sw.WriteLine("********************************************************************************************************************************************")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        rsACCESSData.Close()
                    End If

                    ' The multipathway section follows the same two check boxes as the text
                    ' report.
                    If (chkFactors.Checked = True) And chkMPathway.Checked Then

                        sw.WriteLine("MULTIPATHWAY POLLUTANTS ADJUSTMENT FACTORS OTHER THAN 1:")
                        sw.WriteLine("------------------------------------------------------------------------------------")

                        If Not HealthOfficial Then
                            If chkUDdb.Checked = True Then
                                sw.WriteLine("""Note: GHGs, non-regulatory pollutants, and user defined pollutants are included in the prioritization score calculation.""")
                            Else
                                sw.WriteLine("""Note: GHGs, non-regulatory pollutants, and user defined pollutants are not included in the prioritization score calculation.""")
                            End If
                        End If

                        sw.WriteLine("")

                        selectSQL = "SELECT EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, POLFACTOR "
                        selectSQL += "FROM POLLUTANTFACTOR, EMISSION, TEMPFACILITY2 "
                        selectSQL += "WHERE (EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.DIS = TempFACILITY2.DIS) AND (EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.FACID = TempFACILITY2.FACID) AND (EMISSION.CO = TempFACILITY2.CO) AND "

                        ' The CSV filters factors of 1 in SQL, so "None." appears when no factor
                        ' differs from 1.
                        selectSQL += "POLLUTANTFACTOR.pol = EMISSION.pol AND POLFACTOR <> 1 "

                        ' The grouping keeps one row per pollutant and factor, as in the text
                        ' report, although the SELECT list here is shorter.
                        selectSQL = selectSQL & "GROUP BY EMISSION.POL, EMISSION.NOTE_EMS, POLABBREV, POLFACTOR, FLAG "

                        selectSQL += "Order by POLABBREV"

                        cmdCoordinateACCESS.Connection = cnADOX
                        cmdCoordinateACCESS.CommandText = selectSQL
                        rsACCESSData = cmdCoordinateACCESS.ExecuteReader()

                        ' Because factors of 1 are removed in SQL, an empty reader here means no
                        ' factor differs from 1, and "None." is written.
                        If rsACCESSData.HasRows = False Then
                            sw.WriteLine("None.")

                            rsACCESSData.Close()

                        Else

                            SortingOrder = ""
                            For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                SortingOrder = SortingOrder & rsACCESSData.GetName(columnindex) & ","
                            Next
                            SortingOrder = SortingOrder.TrimEnd(","c)
                            sw.WriteLine(SortingOrder)

                            Do While rsACCESSData.Read


                                SortingOrder = ""
                                For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                    SortingOrder = SortingOrder & """" & rsACCESSData.Item(columnindex).ToString().Replace("""", """""") & ""","
                                Next
                                SortingOrder = SortingOrder.TrimEnd(","c)
                                sw.WriteLine(SortingOrder)

                            Loop


                            rsACCESSData.Close()

                        End If

                        sw.WriteLine("********************************************************************************************************************************************")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")

                    End If


                    ' The summary header is always written on the CSV path, like its text
                    ' counterpart.
                    sw.WriteLine("PRIORITIZATION SCORE SUMMARY:")
                    sw.WriteLine("--------------------------------------------")

                    If Not HealthOfficial Then
                        ' Each note line is quoted as a whole so its commas stay in one field.
                        sw.WriteLine("""Note: 1. Health values from User defined health table are used for score calculation.""")

                        If chkUDdb.Checked = True Then
                            sw.WriteLine("""      2. GHGs, non-regulatory pollutants, and user defined pollutants are included in the prioritization score calculation.""")
                        Else
                            sw.WriteLine("""      2. GHGs, non-regulatory pollutants, and user defined pollutants are not included in the prioritization score calculation.""")
                        End If

                    End If

                    sw.WriteLine("")

                    ' This uses the same builder and flags as the text report. The CSV receives
                    ' every column the query returns, including ones the text layout never prints.
                    selectSQL = BuildScoreSummarySQL(ByDevRB, ByProRB, ByPolRB)

                    cmdCoordinateACCESS.Connection = cnADOX
                    cmdCoordinateACCESS.CommandText = selectSQL
                    rsACCESSData = cmdCoordinateACCESS.ExecuteReader()

                    If rsACCESSData.HasRows = False Then
                        ' The message is shown while the file is still open, and the file is then
                        ' finished and registered with "None." in this section.
                        MsgBox("No data found for prioritization scores.", MsgBoxStyle.Information)
                        sw.WriteLine("None.")
                        rsACCESSData.Close()

                    Else

                        SortingOrder = ""
                        For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                            SortingOrder = SortingOrder & rsACCESSData.GetName(columnindex) & ","
                        Next
                        SortingOrder = SortingOrder.TrimEnd(","c)

                        sw.WriteLine(SortingOrder)


                        Do While rsACCESSData.Read

                            SortingOrder = ""
                            ' Summary rows are written in the order they arrive, with no facility,
                            ' device or process headings. The grouping shows only through the key
                            ' columns repeated on each row.
                            For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                SortingOrder = SortingOrder & """" & rsACCESSData.Item(columnindex).ToString().Replace("""", """""") & ""","
                            Next
                            SortingOrder = SortingOrder.TrimEnd(","c)
                            sw.WriteLine(SortingOrder)

                        Loop
                        ' As in the text report, the pollutant section is nested in the
                        ' non-empty-summary branch.
                        rsACCESSData.Close()
                        '***********************************************************************************
                        If (ByEMSRB = True) Or (ByPolRB = True) Then

                            ' As in the text report, the pollutant section is written only when
                            ' chkEMS or chkByPol is checked and the summary returned rows.
                            sw.WriteLine("********************************************************************************************************************************************")
                            sw.WriteLine("")
                            sw.WriteLine("")
                            sw.WriteLine("")
                            sw.WriteLine("PRIORITIZATION SCORES WITH POLLUTANTS:")
                            sw.WriteLine("----------------------------------------------------")
                            sw.WriteLine("")
                            ' The unit notes are quoted as whole lines because they contain
                            ' commas.
                            sw.WriteLine("""Note: 1. Annual Emissions units: LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides.""")
                            sw.WriteLine("""      2. Hourly Maximum Emissions units: LBS/HR for toxics, MILLICURIES/HR for radionuclides.""")

                            If chkUDdb.Checked = True Then
                                sw.WriteLine("""      3. GHGs, non-regulatory pollutants, and user defined pollutants are included in the prioritization score calculation.""")
                            Else
                                sw.WriteLine("""      3. GHGs, non-regulatory pollutants, and user defined pollutants are not included in the prioritization score calculation.""")
                            End If

                            If Not HealthOfficial Then
                                sw.WriteLine("      4. Health values from User defined health table are used for score calculation.")
                            End If


                            sw.WriteLine("")

                            ' The same builder and flags as the text report are used, so the CSV
                            ' holds every column the pollutant query returns at the chosen level.
                            selectSQL = BuildScoreWithEMSSQL(ByFacRB, ByDevRB, ByProRB)

                            cmdCoordinateACCESS.Connection = cnADOX
                            cmdCoordinateACCESS.CommandText = selectSQL
                            rsACCESSData = cmdCoordinateACCESS.ExecuteReader()

                            If rsACCESSData.HasRows = False Then
                                ' An empty pollutant query still leaves the file complete, and it
                                ' is registered with the project below.
                                MsgBox("No data found for prioritization scores with emissions.", MsgBoxStyle.Information)
                                sw.WriteLine("None.")
                                rsACCESSData.Close()

                            Else

                                SortingOrder = ""
                                For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                    SortingOrder = SortingOrder & rsACCESSData.GetName(columnindex) & ","
                                Next
                                SortingOrder = SortingOrder.TrimEnd(","c)

                                sw.WriteLine(SortingOrder)


                                Do While rsACCESSData.Read

                                    SortingOrder = ""
                                    For columnindex = 0 To rsACCESSData.VisibleFieldCount - 1
                                        ' Each pollutant row becomes one CSV line, quoted and
                                        ' escaped like every other data row.
                                        SortingOrder = SortingOrder & """" & rsACCESSData.Item(columnindex).ToString().Replace("""", """""") & ""","
                                    Next

                                    SortingOrder = SortingOrder.TrimEnd(","c)

                                    sw.WriteLine(SortingOrder)

                                Loop
                                rsACCESSData.Close()
                            End If
                        End If


                    End If
                    ' StreamWriter buffers its output, and Close flushes it. Closing here means
                    ' the file is complete on disk before it is copied into the project.
                    sw.Close()


                    ' A file saved outside the project folder is copied into it. If a file with
                    ' the same name is already there, the user decides whether to replace it, and
                    ' a REPORT node is added only for a new name. A file saved inside the folder
                    ' gets an OUTPUT node unless the project already lists it.
                    If ChckIfFileSavedtoProjectDirectory(dlgSave.FileName) = False Then
                        If ChkIfFileExistsInProject(dlgSave.FileName) Then
                            ' MsgBox returns the button pressed, so comparing with vbYes checks
                            ' for Yes.
                            Retval = MsgBox("The filename " & Path.GetFileName(dlgSave.FileName) & " already exists in the project folder.  Do you want to replace the existing file?", vbYesNo, "Overwrite Warning")
                            ' Choosing No leaves the project copy unchanged, and the file at the
                            ' chosen path stays in place.
                            If Retval = vbYes Then

                                FileCopyToProjectFolder(dlgSave.FileName)


                            End If
                        Else
                            FileCopyToProjectFolder(dlgSave.FileName)
                            ' A new name is both copied and given a REPORT node, so it shows up in
                            ' the project at once.
                            AddNodeSaveAs("REPORT", dlgSave.FileName, False)

                        End If
                    Else
                        If ChkIfFileExistsInProject(dlgSave.FileName) = False Then
                            ' A file saved inside the project folder is not copied. It only gets
                            ' an OUTPUT node when the project does not already list it.
                            AddNodeSaveAs("OUTPUT", dlgSave.FileName, False)
                        End If

                    End If

                End If


            End If


        Catch ex As Exception
            ' Any exception in either branch ends the report here with the full exception text. No
            ' step after the failing one runs.
            MsgBox("Failed creating prioritization report: " & ex.ToString)
        Finally
            ' sw may already have been closed on the normal and empty-health paths, and a second
            ' Close on a StreamWriter has no further effect.
            If sw IsNot Nothing Then sw.Close()
            ' Each connection is closed only if it was created. Close on a connection that is not
            ' open does not throw.
            If cnMDB IsNot Nothing Then cnMDB.Close()
            If cnADOXRange IsNot Nothing Then cnADOXRange.Close()
            If cnADOX IsNot Nothing Then cnADOX.Close()
        End Try

    End Sub

End Class
