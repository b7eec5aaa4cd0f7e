' Builds an emission report from a Jet database in one of two shapes, chosen by the form's
' controls. DoEmissionReport picks SQL from the process, facility, county-summary or
' two-year-comparison builders and runs the main query. It then assembles a text header in an
' off-screen RichTextBox. With RadioButton19 checked, it appends fixed-width tables, saves the box
' as rich text to GlobalVariables.tempEMSrptFile, opens a report tab and closes the form.
' Otherwise it writes the header and the raw query rows as quoted CSV to a file the user picks,
' then registers that file with the project. One command on one connection runs every query, so
' each open reader is closed before the next query executes.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class EmissionReport
    Inherits System.Windows.Forms.Form

#Region "Project Settings: Create Emission Report"

    ''' <summary>
    ''' Reads every option straight from the form's controls when called and returns nothing. Each
    ''' outcome is a message box, a saved file plus a new report tab, or a CSV file. The locals
    ''' below are shared by all report layouts, so their starting values matter.
    ''' </summary>
    Private Sub DoEmissionReport()
        Dim objWriter As StreamWriter = Nothing
        Dim SQLstmt As String = ""
        Dim SQLstmt_Summary As String = ""
        Dim reader As OleDbDataReader = Nothing
        Dim cmd As OleDbCommand
        Dim Conn As OleDbConnection
        Dim UtilConn As OleDbConnection
        Dim crptBoxHeader As New RichTextBox
        ' The EMSPrev* values hold the key of the last row printed with its full key. Their
        ' starting values of -1 and empty string are chosen so the first row read normally differs
        ' and prints its key columns.
        Dim EMSPrevCO As Integer = -1
        Dim EMSPrevAB As String = ""
        Dim EMSPrevDIS As String = ""
        Dim EMSPrevFACID As Long = -1
        Dim EMSPrevFNAME As String = ""
        Dim EMSPrevDEV As Long = -1
        Dim EMSPrevPROID As Double = -1
        ' EXCELlineStr is the line being built for the CSV output and CHRCTRSinLineHdr is the
        ' column index used to build it; both are used only in the CSV branch.
        Dim EXCELlineStr As String = ""
        Dim CHRCTRSinLineHdr As Integer = 0
        Dim EMSsaveDialog As New SaveFileDialog
        ' Beginning and ending years for the comparison layout; each row's YEAR column is tested
        ' against these two values.
        Dim EMSBegYear As Integer
        Dim EMSEndYear As Integer
        ' Per-pollutant values for the comparison layout, where -1 means no value exists for that
        ' year and the column prints N/A.
        Dim EmsYr1 As Double
        Dim EmsYr2 As Double
        Dim EmsPctChg As Double
        Dim AnnualPolExists As Boolean
        Dim HourMaxPolExists As Boolean
        Dim EMSPrevPollID As Long = -1
        Dim EMSPrevPollName As String = ""
        ' FirstFacPol is True while the reader sits on a row the comparison loop has not yet
        ' consumed. ReadNext is True when the current row opens a new facility and location group.
        Dim FirstFacPol As Boolean
        Dim ReadNext As Boolean
        ' Holds the note of the pollutant being compared, captured before the reader moves to the
        ' next row.
        Dim EMSNOTES As String = ""
        Dim EmsYr1Max As Double
        Dim EmsYr2Max As Double

        ' Both connections are opened before the Try block. A failure here reaches the caller and
        ' is not shown by this method's message box.
        Conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        UtilConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables)
        Conn.Open()
        UtilConn.Open()

        ' This single command serves every query in the method; only CommandText changes between
        ' executions.
        cmd = New OleDbCommand
        cmd.Connection = Conn

        'build sql statement 
        If RadioButton6.Checked Then
            'EMS sql statement
            If CheckBox1.Enabled And CheckBox1.Checked Then
                ' The process query must supply the columns read below, including NOTE_EMS and
                ' EMS. The facility and summary queries are read through FirstOfNOTE_EMS and
                ' totalemission instead.
                SQLstmt = BuildProcessSQL()

            Else
                SQLstmt = BuildFacilitySQL()
            End If
            'County emissions summary sql statement
            If CheckBox3.Enabled And CheckBox3.Checked Then
                ' The county summary SQL is only built in the RadioButton6 path, and it is
                ' executed later only while CheckBox3 is enabled and checked.
                SQLstmt_Summary = BuildCountySummarySQL()
            End If
        ElseIf RadioButton7.Checked Then
            'Compare two EI years sql statement
            SQLstmt = BuildCompareTwoYearsSQL()

        End If
        cmd.CommandText = SQLstmt

        Try
            ' The main query runs first only to test for data. HasRows does not advance the
            ' reader, so the loops below still start at the first row.
            reader = cmd.ExecuteReader()
            If Not reader.HasRows Then
                ' With no rows the method returns here. The Finally block still runs and closes
                ' the connections, and the form stays open.
                MsgBox("No data found for this report", MsgBoxStyle.Information)
                reader.Close()
                Exit Sub
            End If
            ' Two padding lines come before the title, so the title sits on line index 2 with 33
            ' leading spaces. The font step near the end relies on that position.
            crptBoxHeader.Text = Space(100) + ControlChars.CrLf
            crptBoxHeader.Text += Space(100) + ControlChars.CrLf
            If RadioButton6.Checked Then
                If CheckBox1.Enabled And CheckBox1.Checked Then
                    crptBoxHeader.Text += Space(33) & "HARP Process Emission Summary" & ControlChars.CrLf
                Else
                    crptBoxHeader.Text += Space(33) & "HARP Facility Emission Summary" & ControlChars.CrLf
                End If
            ElseIf RadioButton7.Checked Then
                crptBoxHeader.Text += Space(33) & "HARP Compare Two Emission Inventory Years Report" & ControlChars.CrLf
            End If
            crptBoxHeader.Text += Space(38) & "HARP EIM Version: " & GlobalVariables.HARPEIDVersion & ControlChars.CrLf
            crptBoxHeader.Text += ControlChars.CrLf
            ' The notes box is compared with its placeholder text, so the notes are copied into
            ' the header only when the user has typed something else.
            If TextBox2.Text <> "Report notes typed here will be saved to the report." Then
                crptBoxHeader.Text += TextBox2.Text & ControlChars.CrLf
            End If
            ' Only the folder part of ProjectPath is shown. The same folder becomes the starting
            ' directory of the CSV save dialog.
            crptBoxHeader.Text += "Project Path: " & IO.Path.GetDirectoryName(GlobalVariables.ProjectPath) & ControlChars.CrLf
            crptBoxHeader.Text += "Project Database: " & GlobalVariables.CDatabase & ControlChars.CrLf
            crptBoxHeader.Text += "CEIDARS Utility Database: " & GlobalVariables.CCEIDARSUtilityTables & ControlChars.CrLf
            crptBoxHeader.Text += "Facility List: "
            ' The facility list name appears only when RadioButton15 is checked. The pollutant
            ' list comes from ComboBox3 or ComboBox2, depending on which radio button is checked.
            If RadioButton15.Checked = True Then
                crptBoxHeader.Text += ComboBox1.Text & ControlChars.CrLf
            Else
                crptBoxHeader.Text += "N/A" & ControlChars.CrLf
            End If
            crptBoxHeader.Text += "Pollutant List: "
            If RadioButton1.Checked Then
                crptBoxHeader.Text += ComboBox3.Text & ControlChars.CrLf
            ElseIf RadioButton12.Checked Then
                crptBoxHeader.Text += ComboBox2.Text & ControlChars.CrLf
            Else
                crptBoxHeader.Text += "N/A" & ControlChars.CrLf
            End If

            ' RadioButton19 selects the formatted on-screen report. Its Else branch writes CSV
            ' instead, and the header lines built above are shared by both outputs.
            If RadioButton19.Checked Then
                crptBoxHeader.Text += "Sorting Order: "

                ' This only describes the sort keys for the chosen options as text. The row order
                ' itself comes from the SQL builders.
                If RadioButton17.Checked Then
                    crptBoxHeader.Text += "FACID, CO, AB, DIS, "
                    If RadioButton6.Checked Then
                        crptBoxHeader.Text += "YEAR, "
                    End If
                ElseIf RadioButton15.Checked And RadioButton16.Checked Then
                    crptBoxHeader.Text += "Facility List, "
                End If
                If CheckBox1.Checked Then
                    crptBoxHeader.Text += "DEV, PROID, "
                End If
                If RadioButton1.Checked Or RadioButton12.Checked Then
                    crptBoxHeader.Text += "Pollutant List"
                ElseIf RadioButton7.Checked Then
                    crptBoxHeader.Text += "POLABBREV"
                Else
                    crptBoxHeader.Text += "TOXAPPEN, POLABBREV"
                End If
                crptBoxHeader.Text += ControlChars.CrLf

                ' The timestamp uses DateTime.ToString with the current culture's default format.
                crptBoxHeader.Text += "Date Created: " & DateTime.Now.ToString & ControlChars.CrLf

                ' The confidential-data line appears only in the process layout, reporting whether
                ' CheckBox2 is enabled and checked.
                If CheckBox1.Enabled And CheckBox1.Checked Then
                    crptBoxHeader.Text += "Confidential Data Included: "
                    If CheckBox2.Enabled And CheckBox2.Checked Then
                        crptBoxHeader.Text += "Yes" & ControlChars.CrLf
                    Else
                        crptBoxHeader.Text += "No" & ControlChars.CrLf
                    End If
                End If
                crptBoxHeader.Text += "Operator: " & GlobalVariables.UserID + ControlChars.CrLf

                crptBoxHeader.Text += ControlChars.CrLf

                If RadioButton6.Checked Then
                    crptBoxHeader.Text += "(Note: Emissions in LBS/YR for toxics, TONS/YR for criteria pollutants, CURRIES/YR for radio nuclides. * User defined pollutants are marked by an asterisk with the pollutant ID.)" & ControlChars.CrLf
                ElseIf RadioButton7.Checked Then
                    crptBoxHeader.Text += "Note: 1. Annual Emissions units: LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides." & ControlChars.CrLf
                    crptBoxHeader.Text += "      2. Hourly Maximum Emissions units: LBS/HR for toxics, MILLICURIES/HR for radionuclides." & ControlChars.CrLf
                    crptBoxHeader.Text += "      3. * GHGs, non-regulatory pollutants, and user defined pollutants are marked by an asterisk with the pollutant ID." & ControlChars.CrLf
                End If

                crptBoxHeader.Text += ControlChars.CrLf

                ' When requested, the county summary is printed above the main table and uses its
                ' own query.
                If CheckBox3.Enabled And CheckBox3.Checked Then
                    '**county emission summary fields: co, ab, dis, toxics name, hap (Y/N), pollutant name, pollutant ID, Annual Emissions
                    'read and format county emission summary report
                    reader.Close()
                    'add county sql stmt
                    cmd.CommandText = SQLstmt_Summary
                    ' The first reader is closed just before this, because the shared command
                    ' cannot execute again while that reader is open.
                    reader = cmd.ExecuteReader

                    ' The summary's left indent depends on CheckBox1 so that its CO column lines
                    ' up with the table that follows. For the process table that is 72 + 11 = 83,
                    ' and for the facility table 37 + 11 = 48. The 11 is CO, AB and DIS at widths
                    ' 2, 3 and 3, each followed by a space.
                    If CheckBox1.Checked Then
                        crptBoxHeader.Text += "COUNTY EMISSION SUMMARY" & Space(49) & "CO AB  DIS CATEGORY HAP POLLUTANT            POLLUTANT ID    EMISSIONS YEAR" & ControlChars.CrLf
                        crptBoxHeader.Text += Space(72) & "-- --- --- -------- --- -------------------- ------------ ------------ ----" & ControlChars.CrLf
                    Else
                        crptBoxHeader.Text += "COUNTY EMISSION SUMMARY" & Space(14) & "CO AB  DIS CATEGORY HAP POLLUTANT                 POLLUTANT ID    EMISSIONS YEAR" & ControlChars.CrLf
                        crptBoxHeader.Text += Space(37) & "-- --- --- -------- --- ------------------------- ------------ ------------ ----" & ControlChars.CrLf
                    End If

                    ' Summary rows are grouped by CO, AB and DIS. The first row of each location
                    ' prints the location, and later rows are indented past it.
                    Do While reader.Read()
                        ' EMSPrevCO, EMSPrevAB and EMSPrevDIS keep the last summary location after
                        ' this loop. The detail loops also compare FACID, which is still -1, so
                        ' their first row still prints its full key.
                        If EMSPrevCO <> reader("CO") Or EMSPrevAB <> reader("AB") Or EMSPrevDIS <> reader("DIS") Then
                            If CheckBox1.Checked Then
                                crptBoxHeader.Text += Space(72)
                            Else
                                crptBoxHeader.Text += Space(37)
                            End If
                            ' Each value goes into a fixed column whose width matches the dash run
                            ' under its heading, for example CO at 2 and AB at 3.
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("CO").ToString, 2) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("AB").ToString, 3) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("DIS").ToString, 3) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                            If CheckBox1.Checked Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 20) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 25) & " "
                            End If
                            ' A pollutant whose note starts with this phrase gets an asterisk
                            ' before its ID, matching the note in the header. For example, ID 1234
                            ' is printed as *1234, right-aligned in 12 characters.
                            If reader("FirstOfNOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                            End If
                            ' A null total turns into an empty string through ToString, so missing
                            ' emissions print as N/A instead of being passed to FormatEMSRight.
                            If reader("totalemission").ToString = "" Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("totalemission"), 12) & " "
                            End If

                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                            ' Only the location key is stored, so following rows with the same CO,
                            ' AB and DIS take the indented branch.
                            EMSPrevCO = reader("CO")
                            EMSPrevAB = reader("AB")
                            EMSPrevDIS = reader("DIS")
                        Else
                            If CheckBox1.Checked Then
                                ' 83 and 48 are the same indents as in the heading, plus the 11
                                ' characters of CO, AB and DIS, so the category column stays
                                ' aligned.
                                crptBoxHeader.Text += Space(83)
                            Else
                                crptBoxHeader.Text += Space(48)
                            End If
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                            If CheckBox1.Checked Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 20) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 25) & " "
                            End If
                            If reader("FirstOfNOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                            End If
                            If reader("totalemission").ToString = "" Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("totalemission"), 12) & " "
                            End If

                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                        End If
                    Loop
                    ' The closing rule is wider for the process layout because its table is wider.
                    If CheckBox1.Enabled And CheckBox1.Checked Then
                        crptBoxHeader.Text += "-----------------------------------------------------------------------------------------------------------------------------------------------" & ControlChars.CrLf
                    Else
                        crptBoxHeader.Text += "-----------------------------------------------------------------------------------------------------------------" & ControlChars.CrLf
                    End If

                End If

                If CheckBox3.Enabled And CheckBox3.Checked Then
                    ' The summary reader has been read to the end, so the main query is executed
                    ' again to start from its first row.
                    reader.Close()
                    'add emissions sql stmt
                    cmd.CommandText = SQLstmt
                    reader = cmd.ExecuteReader
                End If

                If RadioButton6.Checked Then 'Emissions Summary
                    '** PROCESS ***************
                    If CheckBox1.Enabled And CheckBox1.Checked Then
                        'process report
                        '********* loop to add list of facilities to the report
                        crptBoxHeader.Text += "FACILITY  NAME                      ADDRESS              CITY           ZIP FSIC" & ControlChars.CrLf
                        ' Each process group prints as a four-line block matching these four
                        ' heading pairs: facility, device and SCC codes, SCC names, then process
                        ' and pollutant.
                        crptBoxHeader.Text += "--------- ------------------------- -------------------- ------------ ----- ----" & ControlChars.CrLf
                        crptBoxHeader.Text += "DEVICE PROID  SCC            SIC      SHORT SIC NAME           " & ControlChars.CrLf
                        crptBoxHeader.Text += "------ ------ -------------- -------- -------------------------" & ControlChars.CrLf
                        crptBoxHeader.Text += "SCC NAME 1           SCC NAME 3           SCC NAME 6           SCC NAME 8          " & ControlChars.CrLf
                        crptBoxHeader.Text += "-------------------- -------------------- -------------------- --------------------" & ControlChars.CrLf
                        crptBoxHeader.Text += "CONF PROCESS UNIT NAME         PROCESS RATE PROCESS DESCRIPTION         CO AB  DIS CATEGORY HAP POLLUTANT            POLLUTANT ID    EMISSIONS YEAR" & ControlChars.CrLf
                        crptBoxHeader.Text += "---- ------------------------- ------------ --------------------------- -- --- --- -------- --- -------------------- ------------ ------------ ----" & ControlChars.CrLf
                        ' Each row falls into one of three cases: a new facility or location
                        ' prints the whole block, a new device or process prints the last three
                        ' lines, and anything else prints only the pollutant columns.
                        Do While reader.Read()
                            ' Comparing FACID together with CO, AB and DIS means the same facility
                            ' in a different location also starts a new block.
                            If EMSPrevFACID <> reader("FACID") Or EMSPrevCO <> reader("CO") Or EMSPrevAB <> reader("AB") Or EMSPrevDIS <> reader("DIS") Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FACID").ToString, 9) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("FNAME").ToString, 25) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("FSTREET").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("FCITY").ToString, 12) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FZIP").ToString, 5) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FSIC").ToString, 4) & ControlChars.CrLf
                                'device, proid
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("DEV").ToString, 6) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("PROID").ToString, 6) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("SCC").ToString, 14) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("SIC").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SICN").ToString, 25) & ControlChars.CrLf
                                'scc names
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC1N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC3N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC6N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC8N").ToString, 20) & ControlChars.CrLf
                                'process
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("CONF").ToString, 4) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCCUN").ToString, 25) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("PR").ToString, 12) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("PRDESC").ToString, 27) & " "
                                '********* Add CO AB DIS CATEGORY HAP POLLUTANT POLLUTANT ID EMISSIONS YEAR *************
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("CO").ToString, 2) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("AB").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("DIS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 20) & " "
                                ' In this layout the note column is NOTE_EMS and the emission
                                ' column is EMS, because the process query is not aggregated like
                                ' the facility one.
                                If reader("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                                End If
                                If reader("EMS").ToString = "" Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("EMS"), 12) & " "
                                End If
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                                ' DEV and PROID are stored as well, so the next row of the same
                                ' process falls through to the pollutant-only branch rather than
                                ' the device branch.
                                EMSPrevFACID = reader("FACID")
                                EMSPrevCO = reader("CO")
                                EMSPrevAB = reader("AB")
                                EMSPrevDIS = reader("DIS")
                                EMSPrevDEV = reader("DEV")
                                EMSPrevPROID = reader("PROID")
                            ElseIf EMSPrevDEV <> reader("DEV") Or EMSPrevPROID <> reader("PROID") Then
                                'device, proid
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("DEV").ToString, 6) & " "
                                ' A new device or process within the same facility and location
                                ' skips the facility line. It repeats the device, SCC and process
                                ' lines and prints the location columns again.
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("PROID").ToString, 6) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("SCC").ToString, 14) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("SIC").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SICN").ToString, 25) & ControlChars.CrLf
                                'scc names
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC1N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC3N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC6N").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCC8N").ToString, 20) & ControlChars.CrLf
                                'process
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("CONF").ToString, 4) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("SCCUN").ToString, 25) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("PR").ToString, 12) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("PRDESC").ToString, 27) & " "
                                '********* Add CO AB DIS CATEGORY HAP POLLUTANT POLLUTANT ID EMISSIONS YEAR *************
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("CO").ToString, 2) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("AB").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("DIS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 20) & " "
                                If reader("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                                End If
                                If reader("EMS").ToString = "" Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("EMS"), 12) & " "
                                End If
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                                ' Only DEV and PROID change here; the facility and location key
                                ' stays as stored by the first branch.
                                EMSPrevDEV = reader("DEV")
                                EMSPrevPROID = reader("PROID")
                            Else
                                ' 83 is the width of the CONF, SCCUN, PR, PRDESC, CO, AB and DIS
                                ' columns plus their spaces: 5 + 26 + 13 + 28 + 3 + 4 + 4 = 83.
                                ' This lines the category up under its heading.
                                crptBoxHeader.Text += Space(83)
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 20) & " "
                                If reader("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                                End If
                                If reader("EMS").ToString = "" Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("EMS"), 12) & " "
                                End If
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                            End If
                        Loop

                    Else 'Facility report
                        '** FACILITY ********************************************
                        crptBoxHeader.Text += "FACILITY  NAME                          FSIC" & ControlChars.CrLf
                        ' The facility layout spreads each group over three lines: ID, name and
                        ' FSIC; then the address; then city, ZIP and the first pollutant.
                        crptBoxHeader.Text += "--------- ----------------------------- ----" & ControlChars.CrLf
                        crptBoxHeader.Text += "          ADDRESS" & ControlChars.CrLf
                        crptBoxHeader.Text += "          -----------------------------" & ControlChars.CrLf
                        crptBoxHeader.Text += "          CITY                   ZIP CO AB  DIS CATEGORY HAP POLLUTANT                 POLLUTANT ID    EMISSIONS YEAR" & ControlChars.CrLf
                        crptBoxHeader.Text += "          -------------------- ----- -- --- --- -------- --- ------------------------- ------------ ------------ ----" & ControlChars.CrLf
                        ' Rows are grouped by FACID, CO, AB and DIS. Only the first row of a group
                        ' prints the facility lines, and later rows print the pollutant columns
                        ' alone.
                        Do While reader.Read()
                            If EMSPrevFACID <> reader("FACID") Or EMSPrevCO <> reader("CO") Or EMSPrevAB <> reader("AB") Or EMSPrevDIS <> reader("DIS") Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FACID").ToString, 9) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("FNAME").ToString, 29) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FSIC").ToString, 4) & ControlChars.CrLf
                                ' The 10-space indent puts the address and city under the NAME
                                ' column, after the 9-character facility ID and its space.
                                crptBoxHeader.Text += Space(10) & GlobalFunctions.FormatTextLeft(reader("FSTREET").ToString, 29) & ControlChars.CrLf
                                crptBoxHeader.Text += Space(10) & GlobalFunctions.FormatTextLeft(reader("FCITY").ToString, 20) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("FZIP").ToString, 5) & " "
                                '********* Add CO AB DIS CATEGORY HAP POLLUTANT POLLUTANT ID EMISSIONS YEAR *************
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("CO").ToString, 2) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("AB").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("DIS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 25) & " "
                                If reader("FirstOfNOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                                End If
                                If reader("totalemission").ToString = "" Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("totalemission"), 12) & " "
                                End If
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                                ' The stored key makes the next rows of the same facility and
                                ' location take the indented branch below.
                                EMSPrevFACID = reader("FACID")
                                EMSPrevCO = reader("CO")
                                EMSPrevAB = reader("AB")
                                EMSPrevDIS = reader("DIS")
                            Else
                                ' 48 covers the indent plus city, ZIP, CO, AB and DIS with their
                                ' spaces: 10 + 21 + 6 + 3 + 4 + 4 = 48.
                                crptBoxHeader.Text += Space(48)
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("TOXAPPEN").ToString, 8) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("HAPS").ToString, 3) & " "
                                crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(reader("POLABBREV").ToString, 25) & " "
                                If reader("FirstOfNOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + reader("POL").ToString, 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("POL").ToString, 12) & " "
                                End If
                                If reader("totalemission").ToString = "" Then
                                    crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 12) & " "
                                Else
                                    crptBoxHeader.Text += GlobalFunctions.FormatEMSRight(reader("totalemission"), 12) & " "
                                End If

                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight(reader("YEAR").ToString, 4) & ControlChars.CrLf
                            End If
                        Loop
                    End If
                End If


                If RadioButton7.Checked Then 'Compare EI Years
                    '** FACILITY Pollutant********************************************
                    EMSBegYear = Val(ComboBox5.Text)
                    ' Val reads the leading number of each combo box's text and gives 0 when there
                    ' is none, so a non-numeric year matches no YEAR value.
                    EMSEndYear = Val(ComboBox6.Text)
                    'most sorting need to be done in sql statement
                    crptBoxHeader.Text += "FACILITY  NAME                 CO AB  DIS POLLUTANT            POLLUTANT ID     ANNUAL EMS     ANNUAL EMS PERCENT  HOUR MAX. EMS  HOUR MAX. EMS PERCENT" & ControlChars.CrLf
                    crptBoxHeader.Text += "--------- -------------------- -- --- --- -------------------- ------------ -------------- -------------- ------- -------------- -------------- -------" & ControlChars.CrLf
                    ' The 76-space indent spans the facility, name, location, pollutant and ID
                    ' columns: 10 + 21 + 3 + 4 + 4 + 21 + 13 = 76. This puts each year label over
                    ' its 14-wide emissions column.
                    crptBoxHeader.Text += Space(76) & GlobalFunctions.FormatTextRight(ComboBox5.Text, 14) & " " & GlobalFunctions.FormatTextRight(ComboBox6.Text, 14) & "  CHANGE " & GlobalFunctions.FormatTextRight(ComboBox5.Text, 14) & " " & GlobalFunctions.FormatTextRight(ComboBox6.Text, 14) & "  CHANGE" & ControlChars.CrLf
                    crptBoxHeader.Text += ControlChars.CrLf  ' skip one line after column headings

                    ' The first Read primes the loop. From here on, reader.Read is called only
                    ' after a row's values have been taken, so the reader can run one row ahead of
                    ' the line being printed.
                    FirstFacPol = reader.Read()
                    Do While FirstFacPol
                        AnnualPolExists = False
                        HourMaxPolExists = False
                        ' On a new facility or location, the key and the name are saved. They are
                        ' printed from these saved values because the reader may already have
                        ' moved past the row they came from.
                        If EMSPrevFACID <> reader("FACID") Or EMSPrevCO <> reader("CO") Or EMSPrevAB <> reader("AB") Or EMSPrevDIS <> reader("DIS") Then
                            ReadNext = True
                            EMSPrevFACID = reader("FACID")
                            EMSPrevFNAME = reader("FNAME")
                            EMSPrevCO = reader("CO")
                            EMSPrevAB = reader("AB")
                            EMSPrevDIS = reader("DIS")
                        Else
                            ReadNext = False
                        End If

                        ' The pollutant ID, note and name are captured now because the reads below
                        ' move the reader past this row.
                        EMSPrevPollID = reader("POL")
                        EMSNOTES = reader("FirstOfNOTE_EMS").ToString

                        EMSPrevPollName = reader("POLABBREV")

                        ' A beginning-year row fills the first-year values and is consumed.
                        ' FirstFacPol becomes False when it was the last row.
                        If reader("YEAR") = EMSBegYear Then 'if first record
                            AnnualPolExists = True
                            ' A null total or maximum becomes -1, so it prints as N/A and is
                            ' excluded from the percent change.
                            If IsDBNull(reader("totalemission")) Then
                                EmsYr1 = -1
                            Else
                                EmsYr1 = reader("totalemission")
                            End If
                            If IsDBNull(reader("maxems")) Then
                                EmsYr1Max = -1
                            Else
                                EmsYr1Max = reader("maxems")
                            End If
                            ' Read next line 
                            FirstFacPol = reader.Read()
                        Else
                            ' With no beginning-year row, the current row is left unconsumed so
                            ' the ending-year test below can use it.
                            EmsYr1 = -1
                            EmsYr1Max = -1
                        End If

                        ' When the reader is exhausted, the second year has no values.
                        If FirstFacPol = False Then
                            EmsYr2 = -1
                            EmsYr2Max = -1
                        Else
                            ' The row counts as this pollutant's ending-year value only if year,
                            ' pollutant and location all match. For example, if pollutant A's
                            ' beginning row is followed by pollutant B's beginning row, the test
                            ' fails: A prints N/A for the second year and B's row is left for the
                            ' next pass.
                            If (reader("year") = EMSEndYear) And (reader("pol") = EMSPrevPollID) And (reader("facid") = EMSPrevFACID) And (EMSPrevCO = reader("CO")) And (EMSPrevAB = reader("AB")) And (EMSPrevDIS = reader("DIS")) Then
                                HourMaxPolExists = True
                                If IsDBNull(reader("totalemission")) Then
                                    EmsYr2 = -1
                                Else
                                    EmsYr2 = reader("totalemission")
                                End If
                                If IsDBNull(reader("maxems")) Then
                                    EmsYr2Max = -1
                                Else
                                    EmsYr2Max = reader("maxems")
                                End If
                                ' Read next line 
                                FirstFacPol = reader.Read()
                            Else
                                EmsYr2 = -1
                                EmsYr2Max = -1
                            End If
                        End If
                        ' AnnualPolExists is set only when a beginning-year row was found, and
                        ' HourMaxPolExists only when a matching end-year row was found. With
                        ' RadioButton21 checked, pollutants missing either year are left out. They
                        ' add no line, and the next printed line of the group shows the facility.
                        If RadioButton21.Checked And ((AnnualPolExists = False) Or (HourMaxPolExists = False)) Then
                            If ReadNext Then EMSPrevFACID = -1
                            Continue Do
                        End If

                        ' The facility and location columns print only on the first line of a
                        ' group, from the saved values.
                        If ReadNext = True Then
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(EMSPrevFACID.ToString, 9) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(EMSPrevFNAME, 20) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(EMSPrevCO.ToString, 2) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(EMSPrevAB, 3) & " "
                            crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(EMSPrevDIS, 3) & " "
                        Else
                            ' 42 spaces cover the facility ID, name, CO, AB and DIS columns with
                            ' their spaces: 10 + 21 + 3 + 4 + 4 = 42.
                            crptBoxHeader.Text += Space(42)
                        End If

                        crptBoxHeader.Text += GlobalFunctions.FormatTextLeft(EMSPrevPollName, 20) & " "
                        If EMSNOTES.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") Then
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight("*" + EMSPrevPollID.ToString, 12) & " "
                        Else
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight(EMSPrevPollID.ToString, 12) & " "
                        End If

                        ' -1 is the marker for a missing year, so it prints as N/A rather than a
                        ' number.
                        If EmsYr1 = -1 Then
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 14) & " "
                        Else
                            crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsYr1, 14, "0.000") & " "
                        End If
                        If EmsYr2 = -1 Then
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 14) & " "
                        Else
                            crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsYr2, 14, "0.000") & " "
                        End If
                        ' The percent change is relative to the first year. For example, 2.0 going
                        ' to 3.0 gives (3 - 2) / 2 * 100 = 50, and a second year of 0 gives -100.
                        If EmsYr1 > 0 Then
                            If EmsYr2 >= 0 Then       ' allow Yr2 emissions to be zero
                                EmsPctChg = (EmsYr2 - EmsYr1) / EmsYr1 * 100
                                crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsPctChg, 7, "0.000") & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            End If
                        Else
                            ' Reached when the first year is zero or missing. A zero first year
                            ' with a positive second year shows INF, a missing second year shows
                            ' N/A, and zero in both years shows 0.000.
                            If EmsYr1 = -1 Then ' do not have any yr1 emission
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            ElseIf EmsYr2 > 0 Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("INF", 7) & " "
                            ElseIf EmsYr2 = -1 Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            Else                  'Emis Year2 = 0 : both 2 years = 0 emissions 
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("0.000", 7) & " "
                            End If
                        End If

                        ' -- max ems -----
                        If EmsYr1Max = -1 Then
                            ' The hourly maximum columns follow the same N/A, percent, INF and
                            ' 0.000 rules using the maxems values.
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 14) & " "
                        Else
                            crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsYr1Max, 14, "0.000") & " "
                        End If
                        If EmsYr2Max = -1 Then
                            crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 14) & " "
                        Else
                            crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsYr2Max, 14, "0.000") & " "
                        End If
                        If EmsYr1Max > 0 Then
                            If EmsYr2Max >= 0 Then       ' allow Yr2 emissions to be zero
                                EmsPctChg = (EmsYr2Max - EmsYr1Max) / EmsYr1Max * 100
                                crptBoxHeader.Text += GlobalFunctions.FormatDoubleRight(EmsPctChg, 7, "0.000") & " "
                            Else
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            End If
                        Else
                            If EmsYr1Max = -1 Then ' do not have any yr1 emission
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            ElseIf EmsYr2Max > 0 Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("INF", 7) & " "
                            ElseIf EmsYr2Max = -1 Then
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("N/A", 7) & " "
                            Else                  'Emis Year2 = 0 : both 2 years = 0 emissions 
                                crptBoxHeader.Text += GlobalFunctions.FormatTextRight("0.000", 7) & " "
                            End If
                        End If

checkNextFacPol:
                        crptBoxHeader.Text += ControlChars.CrLf
                    Loop
                End If

                ' The reader is closed before the box is formatted and saved; the Finally block
                ' closes it again harmlessly.
                reader.Close()
                'setfonts
                crptBoxHeader.SelectAll()
                ' The whole box uses a 9-pixel monospaced font so the space-padded columns line
                ' up.
                crptBoxHeader.SelectionFont = New System.Drawing.Font(New Drawing.FontFamily("Courier New"), 9, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
                ' Line index 2 is the title line and its first 33 characters are padding. The
                ' selection therefore starts at the title, and 50 characters cover the longest
                ' title, which is 48 characters.
                Dim CharIndex As Integer = crptBoxHeader.GetFirstCharIndexFromLine(2)
                crptBoxHeader.Select(CharIndex + 33, 50)
                crptBoxHeader.SelectionFont = New System.Drawing.Font(New Drawing.FontFamily("Courier New"), 14, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Pixel)
                'insure that only 1 tempRpt is opened at a time
                crptBoxHeader.SaveFile(GlobalVariables.tempEMSrptFile)
                ' The report tab is opened before the form closes. The Finally block still runs
                ' afterwards and closes the connections.
                TabPages.AddReportTab("New")
                Me.Close()
            Else
                ' In the CSV branch the header has no sort-order line, and the comparison note
                ' lists only the two units lines.
                crptBoxHeader.Text += "Date Created: " & DateTime.Now.ToString & ControlChars.CrLf

                If CheckBox1.Enabled And CheckBox1.Checked Then
                    crptBoxHeader.Text += "Confidential Data Included: "
                    If CheckBox2.Enabled And CheckBox2.Checked Then
                        crptBoxHeader.Text += "Yes" & ControlChars.CrLf
                    Else
                        crptBoxHeader.Text += "No" & ControlChars.CrLf
                    End If
                End If
                crptBoxHeader.Text += "Operator: " & GlobalVariables.UserID + ControlChars.CrLf

                crptBoxHeader.Text += ControlChars.CrLf

                If RadioButton6.Checked Then
                    crptBoxHeader.Text += "(Note: Emissions in LBS/YR for toxics, TONS/YR for criteria pollutants, CURRIES/YR for radio nuclides. * User defined pollutants are marked by an asterisk with the pollutant ID.)" & ControlChars.CrLf
                ElseIf RadioButton7.Checked Then
                    crptBoxHeader.Text += "Note: 1. Annual Emissions units: LBS/YR for toxics, TONS/YR for criteria pollutants, CURIES/YR for radionuclides." & ControlChars.CrLf
                    crptBoxHeader.Text += "      2. Hourly Maximum Emissions units: LBS/HR for toxics, MILLICURIES/HR for radionuclides." & ControlChars.CrLf
                End If

                crptBoxHeader.Text += ControlChars.CrLf

                'save the report as a comma-delimited (CSV) file
                EMSsaveDialog.Filter = "Comma-Separated Values (*.csv)|*.csv"
                ' The dialog starts in the project folder. RestoreDirectory puts the current
                ' directory back after the dialog closes.
                EMSsaveDialog.DefaultExt = ".csv"
                EMSsaveDialog.Title = "Save as CSV"
                EMSsaveDialog.InitialDirectory = IO.Path.GetDirectoryName(GlobalVariables.ProjectPath)
                EMSsaveDialog.RestoreDirectory = True
                ' Whether a file was chosen is judged only by FileName being non-empty. If it is
                ' empty, nothing is written and the method goes on to the Finally block.
                EMSsaveDialog.ShowDialog()
                If EMSsaveDialog.FileName <> "" Then
                    If File.Exists(EMSsaveDialog.FileName) Then
                        File.Delete(EMSsaveDialog.FileName)
                    End If
                    ' Any existing file is deleted first, and append False creates the file fresh.
                    objWriter = New StreamWriter(EMSsaveDialog.FileName, False)
                    ' The file starts with plain text: its own name and the report header. The
                    ' comma-separated rows follow after these lines.
                    objWriter.WriteLine("File name: " & EMSsaveDialog.FileName)
                    objWriter.WriteLine(crptBoxHeader.Text)

                    If CheckBox3.Enabled And CheckBox3.Checked Then
                        'county emission summary
                        reader.Close()
                        ' The main reader is still open from the data check, so it is closed
                        ' before the summary query runs on the shared command.
                        cmd.CommandText = SQLstmt_Summary
                        reader = cmd.ExecuteReader
                        ' The header row is the query's column names joined by commas, without
                        ' quotes.
                        For CHRCTRSinLineHdr = 0 To reader.VisibleFieldCount - 1
                            EXCELlineStr = EXCELlineStr & reader.GetName(CHRCTRSinLineHdr) & ","
                        Next
                        EXCELlineStr = EXCELlineStr.TrimEnd(","c)
                        objWriter.WriteLine(EXCELlineStr)
                        Do While reader.Read()
                            EXCELlineStr = ""
                            For CHRCTRSinLineHdr = 0 To reader.VisibleFieldCount - 1
                                ' Every value is wrapped in double quotes with inner quotes
                                ' doubled, so commas inside values stay in one field. For example,
                                ' A"B becomes "A""B", and a null becomes "".
                                EXCELlineStr = EXCELlineStr & """" & reader(CHRCTRSinLineHdr).ToString.Replace("""", """""") & ""","
                            Next
                            ' The loop leaves a trailing comma after the last field, and TrimEnd
                            ' removes it.
                            EXCELlineStr = EXCELlineStr.TrimEnd(","c)
                            objWriter.WriteLine(EXCELlineStr)
                        Loop
                        ' Two empty lines separate the summary block from the main rows.
                        objWriter.WriteLine("")
                        objWriter.WriteLine("")
                    End If

                    If CheckBox3.Enabled And CheckBox3.Checked Then
                        'add emissions sql stmt
                        reader.Close()
                        cmd.CommandText = SQLstmt
                        ' The main query is executed again because the reader from the data check
                        ' was closed above.
                        reader = cmd.ExecuteReader
                        ' The buffer still holds the last summary row, so it is cleared before the
                        ' main header row is built.
                        EXCELlineStr = ""
                    End If

                    ' Without the summary, this is still the reader from the data check,
                    ' positioned before its first row, and the buffer is still empty from its
                    ' declaration.
                    For CHRCTRSinLineHdr = 0 To reader.VisibleFieldCount - 1
                        EXCELlineStr = EXCELlineStr & reader.GetName(CHRCTRSinLineHdr) & ","
                    Next
                    EXCELlineStr = EXCELlineStr.TrimEnd(","c)
                    objWriter.WriteLine(EXCELlineStr)
                    Do While reader.Read()
                        EXCELlineStr = ""
                        For CHRCTRSinLineHdr = 0 To reader.VisibleFieldCount - 1
                            EXCELlineStr = EXCELlineStr & """" & reader(CHRCTRSinLineHdr).ToString.Replace("""", """""") & ""","
                        Next
                        EXCELlineStr = EXCELlineStr.TrimEnd(","c)
                        objWriter.WriteLine(EXCELlineStr)
                    Loop
                    objWriter.Close()
                    reader.Close()

                    ' A file saved outside the project folder is copied into it. If a file of that
                    ' name is already in the project, the user is asked before it is replaced, and
                    ' no new node is added. A file saved inside the folder is only added as an
                    ' OUTPUT node when not already present.
                    If Not GlobalFunctions.ChckIfFileSavedtoProjectDirectory(EMSsaveDialog.FileName) Then
                        If GlobalFunctions.ChkIfFileExistsInProject(EMSsaveDialog.FileName) Then
                            ' If the user answers No, the CSV stays only where it was saved.
                            If MsgBox("The filename " & IO.Path.GetFileName(EMSsaveDialog.FileName) & " already exists in the project folder.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
                                Project.FileCopyToProjectFolder(EMSsaveDialog.FileName)
                            End If
                        Else
                            Project.FileCopyToProjectFolder(EMSsaveDialog.FileName)
                            Project.AddNodeSaveAs("OUTPUT", EMSsaveDialog.FileName, False)
                        End If
                    ElseIf Not GlobalFunctions.ChkIfFileExistsInProject(EMSsaveDialog.FileName) Then
                        ' The file is already in the project folder but not yet listed, so only
                        ' the node is added.
                        Project.AddNodeSaveAs("OUTPUT", EMSsaveDialog.FileName, False)
                    End If
                    ' The success message names the chosen path whether or not the copy into the
                    ' project folder was made.
                    MsgBox("Emission report is successfully created to the CSV file: " & EMSsaveDialog.FileName)
                End If
            End If
        Catch e As Exception
            ' Any failure after the connections open ends here. Exception.ToString includes the
            ' stack trace in the message.
            MsgBox("Failed creating emission summary report: " & e.ToString)
        Finally
            ' The Finally block runs on success, on the early Exit Sub when no data is found, and
            ' after a caught exception, so the writer, reader and both connections are closed in
            ' each case.
            If objWriter IsNot Nothing Then objWriter.Close()
            If reader IsNot Nothing Then reader.Close()
            Conn.Close()
            UtilConn.Close()
        End Try
    End Sub
#End Region

End Class
