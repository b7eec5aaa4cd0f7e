Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Imports a CEIDARS 2.5 transaction file. The file is optionally checked for structure, loaded
''' into TEMP tables, validated, stripped of orphans, given derived coordinates, and then replaces
''' matching permanent rows. All work runs on the UI thread, called directly from the click handler.
''' </summary>
Public Class ImportData
    ''' <summary>
    ''' Set by the Cancel button. Loops check it once per file line or risk row. A cancel during
    ''' loading leaves the TEMP tables emptied and nothing written.
    ''' </summary>
    Private cancelPressed As Boolean
    ''' <summary>
    ''' Set by StripField when the field it just returned was the last on the line. Callers keep
    ''' calling StripField until it is True.
    ''' </summary>
    Private endLine As Boolean
    ''' <summary>
    ''' Parallel to tempTableNames and indexed by RecType. Entry n is the template file name for the
    ''' record type that maps to n in the Select Case, so inserting or reordering an entry needs the
    ''' same change in both arrays and both Select Case blocks.
    ''' </summary>
    Dim tempFNames() As String = New String() {"FAC", "DEV", "PRO", "EMS", "STK", "SUP", "RSK", "REC", "BLDG", "BLDGPNTS", "PROP", "PROPPNTS", "EXCESS"}
    ''' <summary>
    ''' TEMP table suffixes, in the same order as tempFNames. For example, index 7 pairs the RCP
    ''' transaction with the template REC.tem and the table TEMPRECEP.
    ''' </summary>
    Dim tempTableNames() As String = New String() {"FACILITY", "DEVICE", "PROCESS", "EMISSION", "STACK", "S_UP", "RSK", "RECEP", "BLDG", "BLDGPNTS", "PROP", "PROPPNTS", "EXCESS"}
    ''' <summary>
    ''' Template field names whose values arrive as yyyymmdd. Matching is exact and case-sensitive,
    ''' and a repeated entry changes nothing.
    ''' </summary>
    Dim dateFields() As String = New String() {"FACU_D", "STKU_D", "DEVU_D", "PRUP", "PRUP", "EMSUP"}
    ''' <summary>
    ''' Holds the validation-log window that opens when the user declines the obsolete-pollutant
    ''' prompt. Nothing else in this class assigns it. Each such run replaces it with a new window
    ''' that carries a copy of the shared log text as it stood at that moment.
    ''' </summary>
    Private fmvlog As ValidationLog
    ''' <summary>
    ''' CheckFileStructure, ImportDatatoTempTables and ImporttoPermTables each set this to True when
    ''' they start. Nothing in this class sets it back to False, so once any stage has run it stays
    ''' True for the life of the form.
    ''' </summary>
    Private started As Boolean = False
    ''' <summary>
    ''' Set only by chkOrphaned, and cleared at the start of each import.
    ''' </summary>
    Private errorF2 As Boolean = False
    ''' <summary>
    ''' Set only by chkOldPollutants. While set, ImportDatatoTempTables asks before going on to the
    ''' permanent tables.
    ''' </summary>
    Private errorF3 As Boolean = False


    ''' <summary>
    ''' Runs once when the form first loads, so the year list is filled before either import button
    ''' can be clicked. Button2_Click will not start while the combo text is still empty.
    ''' </summary>
    Private Sub ImportData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The chosen year is stamped into YEAR on every imported row except RSK and RECEP.
        GlobalFunctions.PopulateYear(ComboBox1)
    End Sub

    ''' <summary>
    ''' Removes the first comma-separated field from s (passed ByRef) and returns it trimmed and
    ''' uppercased. A quoted field runs to the next quote and may contain commas, but quotes inside
    ''' a field are not supported. endLine is set when no comma follows. For example, `"abc" , 12,x`
    ''' returns ABC and leaves s as ` 12,x`.
    ''' </summary>
    Function StripField(ByRef s As String) As String
        ' Both branches below assign retStr, so the function never returns Nothing, even for an
        ' empty or Nothing line.
        Dim retStr As String
        Dim pos As Integer
        Dim x As String

        ' Cleared on entry so that a True left over from the previous call cannot end the caller's
        ' field loop early. Each branch below then sets the flag for this field alone, depending
        ' on whether a comma remains.
        endLine = False
        ' Trimming first lets a quote after leading spaces still be recognised. Trim of Nothing
        ' gives "", so a Nothing line returns "" with endLine set.
        s = Trim(s)

        ' Quoted branch. The opening quote is dropped and the value runs to the next quote, so
        ' commas inside it stay part of the value. Tracing "a,b",c: dropping the quote leaves
        ' a,b",c; the next quote is at 4, so x is a,b; s becomes ,c; the comma is at 1, so s ends
        ' as c. The call returns A,B with endLine False.
        If Strings.Left(s, 1) = Chr(34) Then
            s = Mid(s, 2)
            ' An opening quote with no closing quote gives pos 0, and Left then receives -1 and
            ' throws. The callers' Catch blocks handle it.
            pos = InStr(s, Chr(34))
            x = Strings.Left(s, pos - 1)
            ' Skips past the closing quote. Any text between it and the next comma, not only
            ' spaces, is dropped by the Mid below. For example, "ab"xy,1 returns AB and leaves s
            ' as 1.
            s = Mid(s, pos + 1)
            pos = InStr(s, ",")
            ' Nothing follows the closing quote except, at most, spaces, so this was the last
            ' field.
            If pos = 0 Then
                endLine = True
            End If
            ' When a comma is found, this drops everything up to and including it. When there is
            ' none, pos is 0 and Mid(s, 1) returns s unchanged, which the caller never reads again
            ' because endLine is now True.
            s = Mid(s, pos + 1)
            ' The value is trimmed again after the quotes are removed, so spaces inside the quotes
            ' are lost as well. A quoted field of " ab " returns AB.
            retStr = UCase(Trim(x))
        Else
            ' Unquoted branch. The value is everything before the first comma. A quote character
            ' that appears later in the value is kept as an ordinary character.
            pos = InStr(s, ",")
            If pos > 0 Then
                ' A comma in first position gives pos 1 and Left(s, 0), so an empty field, such as
                ' the middle one in A,,B, returns an empty string. endLine stays False, so the
                ' caller keeps reading.
                x = Strings.Left(s, pos - 1)
            Else
                x = s
                endLine = True
            End If
            ' With pos 0, Mid(s, 1) leaves s unchanged. That is harmless because endLine stops the
            ' caller from reading s again.
            s = Mid(s, pos + 1)
            retStr = UCase(Trim(x))
        End If

        ' Every value is uppercased, not just transaction IDs and the header. Text fields are
        ' therefore stored upper case in the TEMP tables, and comparisons with codes such as FAC,
        ' DD, NAD83 or CEIDARS25 ignore how the file cased them.
        Return retStr

    End Function

    ''' <summary>
    ''' Browse button. It only copies the chosen path into TextBox1. Neither stage reads the file
    ''' until an import button is pressed, and both stages take the path from this text box each
    ''' time they open the file.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dlg As New OpenFileDialog
        ' GetDirectoryName treats ProjectPath as a file path, so the dialog opens in the folder
        ' that contains the project file.
        dlg.InitialDirectory = System.IO.Path.GetDirectoryName(GlobalVariables.ProjectPath)
        dlg.Filter = "Comma delimited (*.csv; *.tra; *.rec)|*.csv; *.tra; *.rec|All files (*.*)|*.*"
        ' Restores the process's current directory after the dialog closes, so browsing to another
        ' folder does not change how relative paths resolve later.
        dlg.RestoreDirectory = True
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = dlg.FileName
        End If
    End Sub

    ''' <summary>
    ''' Cancel button. Besides setting the flag, it closes the form at once, so when no import is
    ''' running it simply dismisses the dialog.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Long loops check this flag between records. Closing the form does not undo anything
        ' already written.
        cancelPressed = True
        ' The flag is set before Close, so any loop that checks it afterwards still sees True
        ' while the form goes away.
        Close()
    End Sub

    ''' <summary>
    ''' Membership test against dateFields only. The value itself is not checked.
    ''' </summary>
    Private Function IsDateField(s As String) As Boolean
        Dim i As Integer
        ' A linear scan over the short list. It runs once for each non-empty template field of
        ' every record during the load, so its cost grows with the file, not with the list.
        For i = 0 To UBound(dateFields)
            If s = dateFields(i) Then
                Return True
            End If
        Next i
        Return False
    End Function
    ''' <summary>
    ''' With Skip Validation checked, the structure check and all data checks are bypassed. Without
    ''' it, CheckFileStructure runs first and starts the temp-table load only when it finds no
    ''' errors.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' A log window used only on the skip-validation path. The validation path creates its own
        ' ImportLog inside CheckFileStructure.
        Dim a As ImportLog
        ' Required because the year is written into every dated record.
        If ComboBox1.Text = "" Then
            MsgBox("Please select a reporting year.")
            Exit Sub
        End If
        ' The log window is created and hidden so it can be reopened at the end if the user asks.
        ' Messages go to GlobalForms.GLog.
        If CheckBox1.Checked = True Then
            ' Shown and then hidden almost at once, so its purpose is to be shown again by the
            ' closing prompt, not to be watched while the import runs.
            a = New ImportLog
            a.Show()
            ' Resets the bar to the 0 to 100 range. The ProgressUpdate values on this path (35,
            ' 95, 100) then stay inside it, and the Value setter does not throw.
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ' Appended with &=, so text from earlier runs in the same session stays above this
            ' line in the shared log.
            GlobalForms.GLog.RichTextBox1.Text &= "Validation skipped" & vbCr & vbLf
            ' Brings this form back in front of the newly shown log window before the long load
            ' begins.
            Me.Activate()
            a.Hide()
            ' Goes straight to the load without CheckFileStructure. Field counts are never
            ' compared with templates, and a missing template shows up as an exception from the
            ' load.
            ImportDatatoTempTables()
            ' Asked only after ImportDatatoTempTables has returned, whether it finished, stopped
            ' on an error, was cancelled or left data in the TEMP tables.
            If MsgBox("Would you like to check the import log to see any possible errors?", MsgBoxStyle.YesNo, "Import") = MsgBoxResult.Yes Then
                a.Show()
            End If
        Else

            ' Validation path. CheckFileStructure calls ImportDatatoTempTables itself when the
            ' structure is clean, so nothing else runs from here.
            CheckFileStructure()

        End If
    End Sub

    ''' <summary>
    ''' First pass. This checks every record's field count against its template and writes nothing
    ''' to the database. Any error stops before the TEMP tables are touched.
    ''' </summary>
    Public Sub CheckFileStructure()
        Dim nRead As StreamReader
        Dim tFile As StreamReader

        Dim TempLine As String
        Dim RecType As Integer
        Dim TempFile As String
        Dim TemplateFile As String
        Dim tName As String
        Dim tLine As String
        Dim foundmatch As Boolean

        Dim i, j As Integer
        Dim b(100) As String
        Dim tempCount As Integer
        Dim ErrFound As Boolean = False
        Dim Linenum As Integer
        Dim atable(UBound(tempTableNames)) As DataTable
        Dim da(UBound(tempTableNames)) As OleDbDataAdapter

        ' A new log window on every run. It is shown only after the header line passes, so
        ' choosing the wrong file opens no log window.
        Dim a As New ImportLog


        ' Reset on every run, so a cancel from an earlier run does not stop this one.
        cancelPressed = False
        started = True

        ' An empty path stops here, before any reader is created. The flags reset above stay
        ' reset.
        If TextBox1.Text = "" Then
            MsgBox("Please select a CEIDARS 2.5 transaction file.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            ' The file is read one line at a time. Only the current line and its parsed fields are
            ' held in memory, so file size affects time, not memory.
            nRead = New StreamReader(TextBox1.Text)
            TempLine = nRead.ReadLine()
            tName = StripField(TempLine) 'read first line to make sure it is A CEIDARS tra file

            ' Only the first field of the header is compared. StripField uppercases it, so a
            ' header of ceidars25 also passes. Any further fields on the header line are ignored.
            If tName <> "CEIDARS25" Then
                MsgBox("The file you selected: " & TextBox1.Text & " is not a CEIDARS 2.5 transaction file." & vbCrLf & vbCrLf &
                           "Please select a CEIDARS 2.5 transaction file.", MsgBoxStyle.Critical, "Invalid File Format")
                nRead.Close()
                Exit Sub
            End If

            a.Show()
            ' Returns focus to this form after the log window opens, so the progress bar and
            ' status label stay in view during the scan.
            Activate()
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0

            StatusLabel1.Text = "Checking file structure...This may take a while."

            ' Templates are looked up as this folder plus the tempFNames entry plus ".tem".
            TempFile = GlobalFunctions.AppFilesPath() & "\Templates\templates_version_1901\Ceidars25\"

            ' Progress stays at 10 for the whole scan. The next update happens only after the file
            ' has been read to the end.
            ProgressUpdate(10, "Reading transaction file...This may take a while.")

            GlobalForms.GLog.RichTextBox1.Text &= "Checking transaction file structure" & vbCr & vbLf
            Linenum = 2
            TempLine = nRead.ReadLine()

            ' Ends when ReadLine returns Nothing at the end of the file. A file with only a header
            ' runs no iterations and goes straight to the load with ErrFound False.
            Do While TempLine IsNot Nothing
                ' Blank or space-only lines are skipped but still counted, so logged line numbers
                ' match the file.
                If Trim(TempLine) <> "" Then
                    ' Reset for each line. The transaction ID takes slot 0, and the field loop
                    ' below starts from 1.
                    tempCount = 0
                    tName = StripField(TempLine)

                    ' Holds at most 101 fields (indices 0–100). A longer line throws, and the
                    ' Catch below logs it.
                    Dim tempVals(100) As String
                    ' The template's first non-blank line corresponds to this slot. Both passes
                    ' count it in tCount, but the load writes columns only from index 1, so the ID
                    ' itself is never stored.
                    tempVals(tempCount) = tName

                    ' Maps the transaction ID to the index used for both tempFNames and
                    ' tempTableNames.
                    Select Case tName
                        Case "FAC"
                            RecType = 0
                        Case "DEV"
                            RecType = 1
                        Case "PRO"
                            RecType = 2
                        Case "EMS"
                            RecType = 3
                        Case "STK"
                            RecType = 4
                        Case "SUP"
                            RecType = 5
                        Case "RSK"
                            RecType = 6
                        Case "RCP"
                            RecType = 7
                        Case "BLD"
                            RecType = 8
                        Case "BLP"
                            RecType = 9
                        Case "PRT"
                            RecType = 10
                        Case "PRP"
                            RecType = 11
                        Case "EXC"
                            RecType = 12
                        ' RecType keeps its previous value (0 on the first line), so the rest of
                        ' this line is still counted against that template. ErrFound already
                        ' blocks the import.
                        Case Else
                            ' This message goes to the ImportLog window opened above. The other
                            ' messages here go to GlobalForms.GLog.
                            a.RichTextBox1.Text &= "Error: Invalid transaction ID: " & tName & " found on line " & Linenum & vbCr & vbLf
                            ' Marks the run as failed but keeps scanning, so every bad line in the
                            ' file is reported in one pass.
                            ErrFound = True
                    End Select

                    ' The template name comes from tempFNames through the same RecType index. For
                    ' example, an EMS line gives RecType 3 and reads EMS.tem from the folder
                    ' above.
                    TemplateFile = TempFile & tempFNames(RecType) & ".tem"

                    ' A missing template ends the whole check immediately, and nothing is
                    ' imported.
                    If Dir(TemplateFile) = "" Then
                        GlobalForms.GLog.RichTextBox1.Text &= "Validating transaction file failed. Transaction file template is not found for transaction ID: " & tName & " on line " & Linenum & vbCr & vbLf
                        nRead.Close()
                        Exit Sub
                    End If
                    ' The template is reopened and reread for every record line, not cached. A
                    ' file of 10,000 lines therefore opens 10,000 template readers in turn, one at
                    ' a time.
                    tFile = New StreamReader(TemplateFile)

                    ' Sized like tempVals, so a template with more than 101 non-blank lines
                    ' throws, and the Catch logs the failure.
                    Dim tVals(100) As String
                    Dim tCount As Integer = 0

                    tLine = tFile.ReadLine

                    ' Each non-blank line is one field name, in file order. Blank lines are
                    ' skipped, so they neither count toward tCount nor shift the position of later
                    ' names.
                    Do While tLine IsNot Nothing
                        If Trim(tLine) = "" Then
                            tLine = tFile.ReadLine()
                        Else
                            ' Stored as read, without trimming. The load uses the same text as a
                            ' column name and compares it with names such as TDATE, so the exact
                            ' spelling and spacing of each template line matter.
                            tVals(tCount) = tLine
                            tLine = tFile.ReadLine()
                            tCount += 1
                        End If

                    Loop

                    ' Closed before the next record, so only one template reader is open at a
                    ' time.
                    tFile.Close()

                    ' Index 0 holds the transaction ID, so data fields start at 1.
                    tempCount = 1

                    ' Index 0 already holds the transaction ID, so the count includes it. For
                    ' example, "FAC,A,B" gives FAC, then A, then B with endLine set, so tempCount
                    ' is 3 and the template needs exactly 3 non-blank lines. A trailing comma adds
                    ' one more empty field.
                    Do While endLine = False
                        ' Each call consumes one field from TempLine, and the final call sets
                        ' endLine. tempCount ends one past the last slot filled, which is the
                        ' number of fields including the ID.
                        tempVals(tempCount) = StripField(TempLine)
                        tempCount += 1
                    Loop

                    ' A mismatch does not stop the scan, so every bad line is reported in one run.
                    If tempCount <> tCount Then
                        GlobalForms.GLog.RichTextBox1.Text &= "Error: Line " & Linenum & " - The number of fields do not match the transaction file template." & vbCr & vbLf
                        ' Puts the caret after the newest text in the shared log after each
                        ' mismatch message.
                        GlobalForms.GLog.RichTextBox1.SelectionStart = GlobalForms.GLog.RichTextBox1.Text.Length
                        ErrFound = True
                    Else

                        For tempCount = 1 To tCount - 1
                            Select Case tVals(tempCount)
                                Case "ACTION"
                                    'ignore
                                Case "FSIC"
                                    'ignore?
                                Case "SIC"
                                Case "SCC"
                                Case "SRCTYP"
                                Case "STK"

                            End Select
                        Next tempCount
                    End If
                    ' Checked once per non-blank line, after its count has been compared.
                    ' Cancelling here ends the run before the TEMP tables are touched, so the
                    ' database is unchanged.
                    If cancelPressed = True Then
                        MsgBox("Validation canceled by user.", MsgBoxStyle.Information)
                        nRead.Close()
                        Exit Sub
                    End If

' Reads the next line. Blank and non-blank lines both advance Linenum by one, which keeps logged
' line numbers aligned with the file.
KickOut:            TempLine = nRead.ReadLine()
                    Linenum += 1
                Else
                    TempLine = nRead.ReadLine()
                    Linenum += 1

                End If


            Loop
            ' The reader is closed before the outcome is decided, so the load below can reopen the
            ' same file.
            nRead.Close()

            ' Any structure error ends here, before the TEMP tables are emptied or loaded.
            If ErrFound = True Then
                ' Sets the bar back to 0 to show that nothing was imported.
                ProgressUpdate(0, "Validation stopped")
                GlobalForms.GLog.RichTextBox1.Text &= "Validation stopped: File structure errors detected.  You must correct the issues identified above before the transaction file can be checked." & vbCr & vbLf
                GlobalForms.GLog.RichTextBox1.SelectionStart = GlobalForms.GLog.RichTextBox1.Text.Length
                ' Brings the shared log forward so the errors listed during the scan are visible.
                GlobalForms.GLog.Activate()
                Return
            Else
                ProgressUpdate(30, "Importing to temporary tables...")
                ' The load reopens the file and parses it again from the top. Nothing parsed in
                ' this pass is handed on, so both passes must agree on how lines are split.
                ImportDatatoTempTables()
            End If
        Catch ex As Exception
            ' Logged only, with no message box. Typical causes are an unreadable file, a line with
            ' more than 101 fields, a template with too many lines, or an unclosed quote that made
            ' StripField throw.
            GlobalForms.GLog.RichTextBox1.Text &= "Validating transaction file failed: " & ex.ToString() & vbCr & vbLf
        End Try

    End Sub
    ''' <summary>
    ''' Second pass. This empties and reloads all TEMP tables from the file, optionally validates
    ''' them, deletes orphans, and then replaces permanent rows. When validation is skipped it is
    ''' called directly, without the structure check.
    ''' </summary>
    Public Sub ImportDatatoTempTables()
        Dim nRead As StreamReader
        Dim tFile As StreamReader

        Dim TempLine As String
        Dim RecType As Integer
        Dim TempFile As String
        Dim TemplateFile As String
        Dim tName As String
        Dim tLine As String
        Dim foundmatch As Boolean

        Dim s As String
        Dim i, j As Integer
        Dim b(100) As String
        Dim tempCount As Integer
        Dim ErrF As Boolean
        Dim Linenum As Integer
        Dim field As String
        Dim found As Boolean

        Dim atable(UBound(tempTableNames)) As DataTable
        Dim da(UBound(tempTableNames)) As OleDbDataAdapter
        Dim tempCount2 As Integer
        Dim r As DataRow
        Dim procFields As Boolean = True

        Dim strValue As String
        Dim datadate As String
        Dim datamonth As String
        Dim dataday As String
        Dim dateConverted As String


        ' Reset so an earlier cancel does not end this run.
        cancelPressed = False
        ' Both flags are cleared so that only this run's checks can trigger the orphan delete or
        ' the pollutant prompt. On the skip path no check runs, so both stay False.
        errorF2 = False
        errorF3 = False
        started = True

        Try
            ' Opened separately from CheckFileStructure, so the file is read again from its first
            ' line.
            nRead = New StreamReader(TextBox1.Text)
            TempLine = nRead.ReadLine()
            tName = StripField(TempLine) 'read first line to make sure it is A CEIDARS tra file

            ' Repeated here because the skip-validation path arrives without CheckFileStructure
            ' having looked at the header.
            If tName <> "CEIDARS25" Then
                MsgBox("The file you selected: " & TextBox1.Text & " is not a CEIDARS 2.5 transaction file." & vbCrLf & vbCrLf &
                           "Please select a CEIDARS 2.5 transaction file.", MsgBoxStyle.Critical, "Invalid File Format")
                nRead.Close()
                Exit Sub
            End If

            Me.Activate()

            ' One connection serves the TEMP deletes, the schema fills and the adapters' inserts.
            ' It is closed after the Update loop, before the checks open their own connections.
            Dim myConn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                                "Data Source=" & GlobalVariables.CDatabase)
            Dim myCommand As New OleDbCommand
            myCommand.Connection = myConn

            myConn.Open()

            ' Emptying every TEMP table first means they hold only this file's rows. The Save
            ' routines delete permanent rows that match any TEMP key, so leftover rows from an
            ' earlier import would replace data again.
            For j = 0 To UBound(tempTableNames)
                ' Jet's DELETE * form empties the whole table. It runs before any line is parsed,
                ' so a run that later aborts leaves all thirteen TEMP tables empty.
                s = "DELETE * FROM TEMP" & tempTableNames(j)
                myCommand.CommandText = s
                myCommand.ExecuteNonQuery()
                s = "SELECT * FROM TEMP" & tempTableNames(j)
                ' The adapter keeps this SELECT. The command builder attached later derives its
                ' INSERT from the columns this SELECT returns.
                da(j) = New OleDbDataAdapter(s, myConn)
                atable(j) = New DataTable
                ' The table is empty after the DELETE. Fill still loads its column schema, which
                ' NewRow needs in order to build rows with the right columns and types.
                da(j).Fill(atable(j))
            Next j

            ' Must be the same folder that CheckFileStructure uses. Otherwise the two passes would
            ' count and load fields against different templates.
            TempFile = GlobalFunctions.AppFilesPath() & "\Templates\templates_version_1901\Ceidars25\"

            ProgressUpdate(35, "Reading transaction file 2...This may take a while.")
            ' Forces a repaint before the loop, since the loop runs on the UI thread and the form
            ' would not otherwise redraw.
            Me.Refresh()
            GlobalForms.GLog.RichTextBox1.Text &= "Importing to temporary tables..." & vbCr & vbLf
            Linenum = 2
            TempLine = nRead.ReadLine()

            Do While TempLine IsNot Nothing
                If Trim(TempLine) <> "" Then
                    tempCount = 0
                    tName = StripField(TempLine)

                    ' A new array for every line, so values from a longer earlier line cannot leak
                    ' into the unread slots of a shorter one.
                    Dim tempVals(100) As String
                    tempVals(tempCount) = tName

                    Select Case tName
                        Case "FAC"
                            RecType = 0
                        Case "DEV"
                            RecType = 1
                        Case "PRO"
                            RecType = 2
                        Case "EMS"
                            RecType = 3
                        Case "STK"
                            RecType = 4
                        Case "SUP"
                            RecType = 5
                        Case "RSK"
                            RecType = 6
                        Case "RCP"
                            RecType = 7
                        Case "BLD"
                            RecType = 8
                        Case "BLP"
                            RecType = 9
                        Case "PRT"
                            RecType = 10
                        Case "PRP"
                            RecType = 11
                        Case "EXC"
                            RecType = 12
                        Case Else
                            ' Unlike the structure check, an unknown ID aborts the load. Rows read
                            ' so far exist only in memory and are not written, and the TEMP tables
                            ' stay empty.
                            GlobalForms.GLog.RichTextBox1.Text &= "Validating transaction file failed. Invalid transaction ID: " & tName & " found on line " & Linenum & vbCr & vbLf
                            MsgBox("Error: Invalid transaction ID: " & tName & " found on line " & Linenum, MsgBoxStyle.Critical, "HARP EID")
                            nRead.Close()
                            myConn.Close()
                            Exit Sub

                    End Select

                    ' RecType always belongs to this line here, because an unknown ID has already
                    ' ended the method above.
                    TemplateFile = TempFile & tempFNames(RecType) & ".tem"
                    ' When validation was skipped, a missing template throws here, and the Catch
                    ' below reports it.
                    tFile = New StreamReader(TemplateFile)

                    ' Rebuilt per line as in CheckFileStructure. tVals(n) names the TEMP column
                    ' that receives tempVals(n), so the template's line order must match the
                    ' file's field order.
                    Dim tVals(100) As String
                    Dim tCount As Integer = 0

                    tLine = tFile.ReadLine

                    Do While tLine IsNot Nothing
                        If Trim(tLine) = "" Then
                            tLine = tFile.ReadLine()
                        Else
                            tVals(tCount) = tLine
                            tLine = tFile.ReadLine()
                            tCount += 1
                        End If

                    Loop

                    tFile.Close()

                    tempCount = 1

                    ' Reads every field on the line, even beyond the template's count. A line with
                    ' more than 101 fields therefore throws into the Catch.
                    Do While endLine = False
                        tempVals(tempCount) = StripField(TempLine)
                        tempCount += 1
                    Loop
                    ' The row takes the schema of the TEMP table for this record type.
                    Dim nrow As DataRow = atable(RecType).NewRow
                    ' Starts True, and nothing in this loop clears it, so every line with a known
                    ' ID produces exactly one row.
                    Dim myFlag As Boolean = True

                    ' When validation is skipped, a line can have fewer fields than its template.
                    ' The unread slots of tempVals are Nothing, and in VB Nothing compares equal
                    ' to "", so those columns stay null. Fields beyond the template's count are
                    ' ignored.
                    For tempCount = 1 To tCount - 1
                        Select Case tVals(tempCount)
                            Case "ACTION"
                                'ignore
                            Case "FSIC"
                                'ignore?
                            Case "SIC"
                            Case "SCC"
                            Case "SRCTYP"
                            Case "STK"

                        End Select

                        ' These transaction columns are never stored.
                        Select Case tVals(tempCount)
                            Case "TDATE", "ACTION", "OPERATOR"
                                'ignore
                            Case Else
                                'first check for ""
                                If tempVals(tempCount) <> "" And myFlag = True Then
                                    ' Input is yyyymmdd. The first four characters go to
                                    ' datamonth, characters 5–6 to dataday and 7–8 to datadate, so
                                    ' 20190315 becomes 03/15/2019.
                                    If IsDateField(tVals(tempCount)) = True Then
                                        'convert to db format mm/dd/yyyy
                                        datamonth = Microsoft.VisualBasic.Left(tempVals(tempCount), 4)
                                        dataday = Microsoft.VisualBasic.Mid(tempVals(tempCount), 5, 2)
                                        datadate = Microsoft.VisualBasic.Mid(tempVals(tempCount), 7, 2)
                                        ' Positions are fixed, and nothing checks length or
                                        ' digits. A seven-character value such as 2019315 splits
                                        ' into 2019, 31 and 5 and becomes 31/5/2019. The column's
                                        ' type then decides whether that text converts or throws.
                                        dateConverted = dataday & "/" & datadate & "/" & datamonth
                                        ' The template line is used as the column name, so a
                                        ' template entry with no matching TEMP column throws and
                                        ' aborts the whole import.
                                        nrow.Item(tVals(tempCount)) = dateConverted

                                    Else
                                        strValue = tempVals(tempCount)
                                        field = tVals(tempCount)
                                        ' The TEMP column's type decides the conversion. A value
                                        ' that cannot be converted throws and ends the whole
                                        ' import through the Catch below.
                                        nrow.Item(tVals(tempCount)) = tempVals(tempCount)
                                    End If
                                End If
                        End Select
                    Next tempCount
                    If myFlag = True Then
                        ' Only facility rows (RecType 0) carry USERID.
                        If RecType = 0 Then
                            ' The signed-in user's ID is written whatever the file holds in
                            ' USERID. SaveFacData later copies it into FACILITY with the rest of
                            ' the row.
                            nrow.Item("USERID") = GlobalVariables.UserID
                        End If
                        ' Every record type except RSK (6) and RCP (7) gets YEAR from the combo,
                        ' overwriting any YEAR from the file. The RSK and RECEP keys used by the
                        ' orphan checks and SaveRECEPData contain no YEAR.
                        If RecType <> 6 And RecType <> 7 Then
                            ' The combo text is assigned as a string, and the YEAR column's type
                            ' converts it. Every row of the file gets the same year, so a file
                            ' spanning several years is stored under one.
                            nrow.Item("YEAR") = ComboBox1.Text
                        End If

                        ' Rows collect in memory. Nothing is written until the Update loop after
                        ' the whole file is read.
                        atable(RecType).Rows.Add(nrow)
                    End If

                    ' Leaving here writes no rows. The TEMP tables were already emptied at the
                    ' start.
                    If cancelPressed = True Then
                        MsgBox("Validation canceled by user.", MsgBoxStyle.Information)
                        nRead.Close()
                        myConn.Close()
                        Exit Sub
                    End If

' Same line advance and count as in CheckFileStructure.
KickOut:            TempLine = nRead.ReadLine()
                    Linenum += 1
                Else
                    TempLine = nRead.ReadLine()
                    Linenum += 1

                End If


            Loop
            ' The file is closed before any database write, so it is not held open during the
            ' inserts, the checks or the permanent import.
            nRead.Close()

            'now write all the dataadapterrows to respective databases
            If CheckBox1.Checked = False Then
                ' Skipped on the skip path, where the bar goes from 35 straight to 95.
                ProgressUpdate(40, "Checking records...This may take a while.")
            End If

            Me.Refresh()

            ' Writes all thirteen tables in one go after the file is fully read. Only newly added
            ' rows are inserted.
            For j = 0 To UBound(tempTableNames)

                ' A new builder for each table. It attaches itself to the adapter and supplies the
                ' INSERT that Update needs for Added rows. Without it, Update would have no insert
                ' command and would throw.
                Dim cb As New OleDbCommandBuilder(da(j))

                ' Brackets let the generated INSERT accept column names that are Jet keywords.
                cb.QuotePrefix = "["
                cb.QuoteSuffix = "]"

                ' Any insert failure throws into the Catch. Tables earlier in this loop keep the
                ' rows already inserted, because no transaction spans the loop.
                da(j).Update(atable(j))
            Next

            ' Closed before the checks, each of which opens its own connection to the same
            ' database.
            myConn.Close()
            ' Validation runs as SQL against the TEMP tables, so it must follow the Update loop
            ' above.
            If CheckBox1.Checked = False Then
                ' Skipped when validation is skipped. That also leaves errorF2 and errorF3 False,
                ' so neither the orphan delete nor the pollutant prompt can happen on that path.
                ChecksOptions()
            End If

            ' Orphans are deleted before the permanent import, so they never reach the permanent
            ' tables.
            If errorF2 Then
                GlobalForms.GLog.RichTextBox1.Text &= "Orphaned data will not be imported." & vbCr & vbLf & vbCr & vbLf
                GlobalForms.GLog.RichTextBox1.Text &= "Deleting orphaned data..." & vbCr & vbLf & vbCr & vbLf
                ProgressUpdate(100, "Deleting orphaned data")
                ' Deletes the orphans from the TEMP tables in place. ImporttoPermTables below then
                ' copies only the rows that remain.
                DeleteOrphanData()
            End If

            ' Yes opens the pollutant editor modally and then continues to the permanent import.
            ' No ends the run with the data left only in the TEMP tables, shown in the validation log,
            ' which can import them later or export the log.
            If errorF3 Then
                If MsgBox("There are obsolete or unknown pollutant IDs in the transaction file." & _
                          "  The import cannot continue until the data is updated or deleted." & _
                          "  Do you wish to update or delete this data now?", MsgBoxStyle.YesNo, "Update Pollutants") = MsgBoxResult.Yes Then
                    Dim pCheck As New OldPollutantCheck
                    ' ShowDialog blocks until the pollutant editor closes. The import then
                    ' continues to the permanent tables whatever the user did in the editor.
                    pCheck.FormSettings(True)
                    pCheck.ShowDialog()
                Else
                    fmvlog = New ValidationLog
                    ' A snapshot of the shared log. Messages added after this point do not appear
                    ' in this window.
                    fmvlog.RichTextBox1.Text = GlobalForms.GLog.RichTextBox1.Text
                    fmvlog.btnImport.Visible = True
                    fmvlog.Show()
                    ' Returns before ImporttoPermTables, so the permanent tables are untouched and
                    ' the checked rows stay in the TEMP tables for the validation log to use.
                    Exit Sub
                End If
            End If
            ' Jumps to 95. Progress then stays there through all the coordinate updates and saves
            ' until Finished.
            ProgressUpdate(95, "Importing to permanent tables...This may take a while.")
            ' The permanent import runs even when code-list or required-field checks logged
            ' problems. Only orphans and obsolete pollutants affect the flow.
            ImporttoPermTables()
            ' Logged after ImporttoPermTables returns. That method catches its own errors, so
            ' these lines and Finished appear even when a save failed part-way.
            GlobalForms.GLog.RichTextBox1.Text &= "Importing to permanent tables..." & vbCr & vbLf
            ProgressUpdate(100, "Finished")
            GlobalForms.GLog.RichTextBox1.Text &= "Finished" & vbCr & vbLf
            GlobalForms.GLog.Activate()
            ' Keeps the selection visible while the log lacks focus, so setting SelectionStart on
            ' the next line shows where the newest text is.
            GlobalForms.GLog.RichTextBox1.HideSelection = False
            GlobalForms.GLog.RichTextBox1.SelectionStart = GlobalForms.GLog.RichTextBox1.Text.Length
        Catch ex As Exception
            ' Any exception from the load, the Update loop, the checks or the orphan delete ends
            ' up here. Rows already inserted into TEMP tables stay there, and the permanent tables
            ' are not touched.
            MsgBox("Validating transaction file failed: " & ex.ToString())

            GlobalForms.GLog.RichTextBox1.Text &= "Validating transaction file failed: " & ex.ToString() & vbCr & vbLf
        End Try
    End Sub

    ''' <summary>
    ''' Fills the derived coordinate columns of TempRECEP from each row's user coordinates,
    ''' coordinate system and datum.
    ''' </summary>
    Public Sub UpdateRECEPRecords()
        Dim tablename As String
        Dim zoneOut As Integer
        Dim utmzone As Integer
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Dim sqlstr As String = ""
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim tempCoordSys As String
        Dim tempDatum As String
        Dim tempX As Double
        Dim tempY As Double
        Dim xutm83 As Double = 0, yutm83 As Double = 0, xutm27 As Double = 0, yutm27 As Double = 0, xutmwgs84 As Double = 0,
            yutmwgs84 As Double = 0
        Dim xalb83 As Double = 0, yalb83 As Double = 0, xalb27 As Double = 0, yalb27 As Double = 0, xalbwgs84 As Double = 0,
            yalbwgs84 As Double = 0
        Dim xgeod83 As Double = 0, ygeod83 As Double = 0, xgeod27 As Double = 0, ygeod27 As Double = 0, xgeodwgs84 As Double = 0,
            ygeodwgs84 As Double = 0
        Dim tempZone As Integer
        Dim Prime As Boolean = False

        ' Opened once, for the fill and for the write-back at the end of this method.
        pconn.Open()
        Dim mydata As New DataTable
        Dim myadapter As OleDb.OleDbDataAdapter
        sqlstr = "SELECT * FROM TempRECEP"
        myadapter = New OleDb.OleDbDataAdapter(sqlstr, pconn)
        mydata.Clear()
        ' Loads every TempRECEP row. All conversions happen in memory, and the results reach the
        ' database through one adapter Update after the loop.
        myadapter.Fill(mydata)

        Dim r As Integer
        Dim cb As OleDbCommandBuilder
        ' The per-row logic below is repeated branch for branch in UpdateFACILITYRecords and
        ' UpdateRELEASERecords. A change to one normally needs the same change in the other two.
        For r = 0 To mydata.Rows.Count - 1
            ' Rows missing any of X, Y, COORD_SYS or DATUM are left exactly as loaded from the
            ' file.
            If Not IsDBNull(mydata.Rows(r).Item("X_USERCOORD")) And Not IsDBNull(mydata.Rows(r).Item("Y_USERCOORD")) And
                Not IsDBNull(mydata.Rows(r).Item("COORD_SYS")) And Not IsDBNull(mydata.Rows(r).Item("DATUM")) Then
                ' Called once per converted row, before any datum is set.
                GeoInitialize()
                ' These values are upper case because StripField uppercased them during the load,
                ' which is why the case labels and datum names compared below are upper case.
                ' Conversion is implicit, so a non-numeric X_USERCOORD throws out of this method.
                ' ImporttoPermTables' Catch then skips SaveReleaseData and every save after it,
                ' while FACILITY is already saved.
                tempCoordSys = mydata.Rows(r).Item("COORD_SYS")
                tempDatum = mydata.Rows(r).Item("DATUM")
                tempX = mydata.Rows(r).Item("X_USERCOORD")
                tempY = mydata.Rows(r).Item("Y_USERCOORD")

                ' Geodetic calls take and return Y before X. Albers and UTM calls take X before Y.
                ' A COORD_SYS value other than DD, TA, U10 or U11 leaves the row as loaded.
                Select Case tempCoordSys
                    Case "DD"
                        ' Prime is False throughout this method. DD input therefore passes utmzone
                        ' 0, and U10/U11 keep their own zone.
                        If Prime Then
                            If tempX > -120 Then
                                utmzone = 10
                            Else
                                utmzone = 11
                            End If
                        Else
                            utmzone = 0
                        End If


                        ' SetDatumInputOutput sets the datum pair for the conversion call that
                        ' directly follows it. Every conversion needs its own call just before it
                        ' with the right output datum, or it uses the previous pair.
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ' zoneOut receives a value from each call, but it is not written to the
                        ' row. Only utmzone goes to ZoneWork.
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm83, yutm83, zoneOut)
                        ' The converters work in metres, and the UTM columns store kilometres. For
                        ' example, 550250 m is stored as 550.25.
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000

                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ' The Albers results for all three datums are computed in turn, each after
                        ' its own SetDatumInputOutput call.
                        ConvertGeodeticToAlbers(tempY, tempX, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToAlbers(tempY, tempX, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToAlbers(tempY, tempX, xalbwgs84, yalbwgs84)
                        ' When the input datum already equals the target, the input is copied
                        ' unchanged instead of being converted.
                        If tempDatum = "NAD83" Then
                            ygeod83 = tempY
                            xgeod83 = tempX
                        Else
                            ' Converted only when the input datum differs from NAD83. The datum
                            ' pair is set only on this path, because the copy path above needs
                            ' none.
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod83, xgeod83)
                        End If
                        If tempDatum = "NAD27" Then
                            ygeod27 = tempY
                            xgeod27 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod27, xgeod27)
                        End If
                        If tempDatum = "WGS84" Then
                            ygeodwgs84 = tempY
                            xgeodwgs84 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeodwgs84, xgeodwgs84)
                        End If
                    ' TA input is Albers and is passed to the converters unchanged. The UTM
                    ' results are still divided by 1000, as in the other branches, while the
                    ' Albers and geodetic results are kept as returned.
                    Case "TA"
                        utmzone = 0
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm83, yutm83, zoneOut)
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ' ConvertAlbersToAlbers uses the datum pair set on the line just above
                        ' each If, so those calls must stay paired with their If.
                        If tempDatum = "NAD83" Then
                            xalb83 = tempX
                            yalb83 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb83, yalb83)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD27")
                        If tempDatum = "NAD27" Then
                            xalb27 = tempX
                            yalb27 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb27, yalb27)
                        End If
                        SetDatumInputOutput(tempDatum, "WGS84")
                        If tempDatum = "WGS84" Then
                            xalbwgs84 = tempX
                            yalbwgs84 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalbwgs84, yalbwgs84)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD83")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeodwgs84, xgeodwgs84)
                    ' Both UTM codes share one branch. The zone comes from the code itself,
                    ' because the input carries only X and Y.
                    Case "U10", "U11"

                        If tempCoordSys = "U10" Then
                            tempZone = 10
                        Else
                            tempZone = 11
                        End If
                        If Prime Then
                            If tempZone = 10 Then
                                utmzone = 11
                            Else
                                utmzone = 10
                            End If
                        Else
                            utmzone = tempZone
                        End If
                        ' NAD83 input in its own zone is copied as-is, already in kilometres. Any
                        ' other datum is converted into the target zone.
                        If tempDatum = "NAD83" And Not Prime Then
                            xutm83 = tempX
                            yutm83 = tempY
                            ' zoneOut is also set before each ConvertUTMToUTM call. With Prime
                            ' False, utmzone equals tempZone, so every path here uses the input
                            ' zone.
                            zoneOut = tempZone
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ' User UTM input is in kilometres and is scaled to metres for the
                            ' converter. For example, 550.25 is passed as 550250. Albers (TA)
                            ' input is passed and stored without scaling.
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm83, yutm83, zoneOut)
                            xutm83 = xutm83 / 1000
                            yutm83 = yutm83 / 1000
                        End If
                        ' At most one of the three target datums can equal tempDatum, so at most
                        ' one UTM pair is copied, and the other two go through ConvertUTMToUTM.
                        If tempDatum = "NAD27" And Not Prime Then
                            xutm27 = tempX
                            yutm27 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm27, yutm27, zoneOut)
                            xutm27 = xutm27 / 1000
                            yutm27 = yutm27 / 1000
                        End If
                        If tempDatum = "WGS84" And Not Prime Then
                            xutmwgs84 = tempX
                            yutmwgs84 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutmwgs84, yutmwgs84, zoneOut)
                            xutmwgs84 = xutmwgs84 / 1000
                            yutmwgs84 = yutmwgs84 / 1000
                        End If

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ' Albers and geodetic results use the input zone tempZone, not utmzone.
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalbwgs84, yalbwgs84)

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ' Geodetic results use the input zone and the input scaled to metres, as
                        ' with the Albers calls above.
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeodwgs84, xgeodwgs84)
                    Case Else
                        Continue For
                End Select

                ' Only the WGS84 and NAD83 geodetic values, the three UTM pairs and the NAD83
                ' Albers pair are stored. The working coordinates are NAD83 UTM in kilometres.
                mydata.Rows(r).Item("LON_WGS84") = xgeodwgs84
                mydata.Rows(r).Item("LAT_WGS84") = ygeodwgs84
                mydata.Rows(r).Item("LON_NAD83") = xgeod83
                mydata.Rows(r).Item("LAT_NAD83") = ygeod83
                mydata.Rows(r).Item("UE_WGS84") = xutmwgs84
                mydata.Rows(r).Item("UN_WGS84") = yutmwgs84
                mydata.Rows(r).Item("UE_NAD83") = xutm83
                mydata.Rows(r).Item("UN_NAD83") = yutm83
                mydata.Rows(r).Item("UE_NAD27") = xutm27
                mydata.Rows(r).Item("UN_NAD27") = yutm27
                mydata.Rows(r).Item("X_TA83") = xalb83
                mydata.Rows(r).Item("Y_TA83") = yalb83
                mydata.Rows(r).Item("Xwork") = xutm83
                mydata.Rows(r).Item("Ywork") = yutm83
                ' ZoneWork gets utmzone, which is 0 for DD and TA rows and the input zone for
                ' U10/U11.
                mydata.Rows(r).Item("ZoneWork") = utmzone
            End If
        Next

        ' Update, delete and insert commands are all generated, but the loop only modifies rows,
        ' so only the UPDATE runs.
        cb = New OleDbCommandBuilder(myadapter)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        ' The builder needs a primary key or unique column among the SELECT * columns. Without
        ' one, GetUpdateCommand throws.
        myadapter.UpdateCommand = cb.GetUpdateCommand
        myadapter.DeleteCommand = cb.GetDeleteCommand
        myadapter.InsertCommand = cb.GetInsertCommand
        ' Only rows whose values were assigned are sent. Rows skipped for missing inputs or an
        ' unknown COORD_SYS stay exactly as loaded.
        myadapter.Update(mydata)
        mydata.AcceptChanges()


        ' This method has no Try, so any exception passes straight up to ImporttoPermTables.
        pconn.Close()
    End Sub

    ''' <summary>
    ''' Derives facility coordinates, builds GEOID, sets UTMZONE, merges RSK fields into matching
    ''' facilities, and then saves FACILITY.
    ''' </summary>
    Public Sub UpdateFACILITYRecords()
        Dim tablename As String
        Dim facid As Integer
        Dim fcounty As Integer
        Dim faqcr As Integer
        Dim fact As String
        Dim fafc As String
        Dim faqsr As String
        Dim zoneOut As Integer
        Dim utmzone As Integer
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Dim sqlstr As String = ""
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim tempCoordSys As String
        Dim tempDatum As String
        Dim tempX As Double
        Dim tempY As Double
        Dim xutm83 As Double = 0, yutm83 As Double = 0, xutm27 As Double = 0, yutm27 As Double = 0, xutmwgs84 As Double = 0,
            yutmwgs84 As Double = 0
        Dim xalb83 As Double = 0, yalb83 As Double = 0, xalb27 As Double = 0, yalb27 As Double = 0, xalbwgs84 As Double = 0,
            yalbwgs84 As Double = 0
        Dim xgeod83 As Double = 0, ygeod83 As Double = 0, xgeod27 As Double = 0, ygeod27 As Double = 0, xgeodwgs84 As Double = 0,
            ygeodwgs84 As Double = 0
        Dim tempZone As Integer
        Dim Prime As Boolean = False
        Dim mycolArray As Integer

        Dim gip As String = ""

        pconn.Open()
        Dim mydata As New DataTable
        Dim myadapter As OleDb.OleDbDataAdapter
        ' The key columns must stay in this list. OleDbCommandBuilder builds the UPDATE from a key
        ' returned by the SELECT.
        sqlstr = "SELECT FACID, CO, AB, DIS, YEAR, X_USERCOORD, Y_USERCOORD, COORD_SYS, DATUM, lon_wgs84, lat_wgs84, lon_nad83, lat_nad83, ue_wgs84, un_wgs84, ue_nad27, un_nad27, ue_nad83, un_nad83, x_ta83, y_ta83, Xwork, Ywork, UTMZONE FROM TempFACILITY"
        myadapter = New OleDb.OleDbDataAdapter(sqlstr, pconn)
        mydata.Clear()
        ' Fills only the listed columns, so the write-back below cannot change any other
        ' TempFACILITY column.
        myadapter.Fill(mydata)

        Dim r As Integer
        Dim cb As OleDbCommandBuilder
        ' The per-row conversion is identical to UpdateRECEPRecords. Only the columns written
        ' differ, with UTMZONE here in place of ZoneWork.
        For r = 0 To mydata.Rows.Count - 1
            If Not IsDBNull(mydata.Rows(r).Item("X_USERCOORD")) And Not IsDBNull(mydata.Rows(r).Item("Y_USERCOORD")) And
                Not IsDBNull(mydata.Rows(r).Item("COORD_SYS")) And Not IsDBNull(mydata.Rows(r).Item("DATUM")) Then
                GeoInitialize()
                tempCoordSys = mydata.Rows(r).Item("COORD_SYS")
                tempDatum = mydata.Rows(r).Item("DATUM")
                tempX = mydata.Rows(r).Item("X_USERCOORD")
                tempY = mydata.Rows(r).Item("Y_USERCOORD")

                Select Case tempCoordSys
                    ' Prime is False throughout this method as well, so DD rows pass utmzone 0 and
                    ' store 0 in UTMZONE.
                    Case "DD"
                        If Prime Then
                            If tempX > -120 Then
                                utmzone = 10
                            Else
                                utmzone = 11
                            End If
                        Else
                            utmzone = 0
                        End If


                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm83, yutm83, zoneOut)
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000

                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertGeodeticToAlbers(tempY, tempX, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToAlbers(tempY, tempX, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToAlbers(tempY, tempX, xalbwgs84, yalbwgs84)
                        If tempDatum = "NAD83" Then
                            ygeod83 = tempY
                            xgeod83 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod83, xgeod83)
                        End If
                        If tempDatum = "NAD27" Then
                            ygeod27 = tempY
                            xgeod27 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod27, xgeod27)
                        End If
                        If tempDatum = "WGS84" Then
                            ygeodwgs84 = tempY
                            xgeodwgs84 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeodwgs84, xgeodwgs84)
                        End If
                    Case "TA"
                        utmzone = 0
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm83, yutm83, zoneOut)
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        If tempDatum = "NAD83" Then
                            xalb83 = tempX
                            yalb83 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb83, yalb83)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD27")
                        If tempDatum = "NAD27" Then
                            xalb27 = tempX
                            yalb27 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb27, yalb27)
                        End If
                        SetDatumInputOutput(tempDatum, "WGS84")
                        If tempDatum = "WGS84" Then
                            xalbwgs84 = tempX
                            yalbwgs84 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalbwgs84, yalbwgs84)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD83")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")

                        ConvertAlbersToGeodetic(tempX, tempY, ygeodwgs84, xgeodwgs84)
                    Case "U10", "U11"

                        If tempCoordSys = "U10" Then
                            tempZone = 10
                        Else
                            tempZone = 11
                        End If
                        If Prime Then
                            If tempZone = 10 Then
                                utmzone = 11
                            Else
                                utmzone = 10
                            End If
                        Else
                            utmzone = tempZone
                        End If
                        If tempDatum = "NAD83" And Not Prime Then
                            xutm83 = tempX
                            yutm83 = tempY
                            zoneOut = tempZone
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm83, yutm83, zoneOut)
                            xutm83 = xutm83 / 1000
                            yutm83 = yutm83 / 1000
                        End If
                        If tempDatum = "NAD27" And Not Prime Then
                            xutm27 = tempX
                            yutm27 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm27, yutm27, zoneOut)
                            xutm27 = xutm27 / 1000
                            yutm27 = yutm27 / 1000
                        End If
                        If tempDatum = "WGS84" And Not Prime Then
                            xutmwgs84 = tempX
                            yutmwgs84 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutmwgs84, yutmwgs84, zoneOut)
                            xutmwgs84 = xutmwgs84 / 1000
                            yutmwgs84 = yutmwgs84 / 1000
                        End If

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalbwgs84, yalbwgs84)

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeodwgs84, xgeodwgs84)
                    Case Else
                        Continue For
                End Select
                ' Every column assigned here must appear in the SELECT above, because Item throws
                ' on a name the table lacks. A new derived column therefore needs both changes.
                mydata.Rows(r).Item("LON_WGS84") = xgeodwgs84
                mydata.Rows(r).Item("LAT_WGS84") = ygeodwgs84
                mydata.Rows(r).Item("LON_NAD83") = xgeod83
                mydata.Rows(r).Item("LAT_NAD83") = ygeod83
                mydata.Rows(r).Item("UE_WGS84") = xutmwgs84
                mydata.Rows(r).Item("UN_WGS84") = yutmwgs84
                mydata.Rows(r).Item("UE_NAD27") = xutm27
                mydata.Rows(r).Item("UN_NAD27") = yutm27
                mydata.Rows(r).Item("UE_NAD83") = xutm83
                mydata.Rows(r).Item("UN_NAD83") = yutm83
                mydata.Rows(r).Item("X_TA83") = xalb83
                mydata.Rows(r).Item("Y_TA83") = yalb83
                mydata.Rows(r).Item("Xwork") = xutm83
                mydata.Rows(r).Item("Ywork") = yutm83
                ' For U10/U11 rows, this value is overwritten by the UPDATE statements below,
                ' which set UTMZONE from COORD_SYS alone.
                mydata.Rows(r).Item("UTMZONE") = utmzone
            End If
        Next

        ' Only an UpdateCommand is needed, because rows are only modified here, never added or
        ' removed.
        cb = New OleDbCommandBuilder(myadapter)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        myadapter.UpdateCommand = cb.GetUpdateCommand

        ' Only rows edited in the loop are sent. Rows skipped for missing coordinates keep
        ' whatever derived values the file gave them.
        myadapter.Update(mydata)
        mydata.AcceptChanges()

        gip = ""
        ' One command object serves the three UPDATE statements below, on the connection that is
        ' still open.
        Dim gisc As OleDb.OleDbCommand = New OleDb.OleDbCommand()
        gisc.Connection = pconn
        ' gip names the table for the three UPDATE statements, so all of them target TempFACILITY.
        gip = gip & "TempFACILITY"

        sqlstr = ""
        ' Jet's Format pads YEAR to four digits. YEAR 987, CO 1, AB X, DIS Y, FACID 5 gives
        ' 0987_1_X_Y_5. The same expression builds TempSTACK.GEOID, so the two must stay
        ' identical.
        sqlstr = "UPDATE " & gip & " SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"
        gisc.CommandText = sqlstr
        ' Runs for every row, converted or not. Jet's & treats a null part as empty, so YEAR 2019,
        ' CO 1, a null AB, DIS Y and FACID 5 give 2019_1__Y_5.
        gisc.ExecuteNonQuery()

        sqlstr = ""
        ' Applies to every U10/U11 row, including rows skipped above for missing coordinates or
        ' datum.
        sqlstr = "UPDATE " & gip & " SET UTMZONE=10 WHERE COORD_SYS='U10'"
        gisc.CommandText = sqlstr
        gisc.ExecuteNonQuery()

        sqlstr = ""
        sqlstr = "UPDATE " & gip & " SET UTMZONE=11 WHERE COORD_SYS='U11'"
        gisc.CommandText = sqlstr
        gisc.ExecuteNonQuery()

        ' The risk merge below opens its own connection, so this one is closed first.
        pconn.Close()
        'append risk fields

        Dim myRiskConn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                          "Data Source=" & GlobalVariables.CDatabase)
        ' This Try rethrows after its message, so a merge failure stops ImporttoPermTables before
        ' SaveFacData and every later save. Finally still closes the connection.
        Try
            Dim myRiskCommand As New OleDb.OleDbCommand
            myRiskCommand.Connection = myRiskConn
            myRiskConn.Open()
            Dim rlrdr As OleDb.OleDbDataReader
            ' Every column named here except the keys must also appear in the TempFACILITY SELECT
            ' below, or Item(fld) throws.
            sqlstr = "Select CO,FACID,AB,DIS,FEE_CAT,EXEMPT,VINTAGE_RISK,VINTAGE_PS,SMALL_BUS,SIC_FEEREG,NUM_SCC,PROXIMITY," &
                "CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PRIORITYMULTIPLIER," &
                "HRA_CAN,CHRONIC_HI,ACUTE_HI From tempRSK"
            myRiskCommand.CommandText = sqlstr
            ' The reader streams RSK rows one at a time. Each row is compared against every
            ' facility row loaded below.
            rlrdr = myRiskCommand.ExecuteReader()

            sqlstr = ""
            sqlstr = "SELECT FACID, CO, AB, DIS, YEAR, FEE_CAT, CHAPIS, EXEMPT, VINTAGE_RISK, VINTAGE_PS, SMALL_BUS, SIC_FEEREG, NUM_SCC, PROXIMITY, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI FROM tempFACILITY"
            Dim tempFLrdr As OleDb.OleDbDataAdapter
            tempFLrdr = New OleDb.OleDbDataAdapter(sqlstr, myRiskConn)
            Dim tempFLtable As New DataTable
            Dim tempFLbuilder As OleDb.OleDbCommandBuilder
            tempFLtable.Clear()
            ' All facility rows are loaded into memory. Edits are made there and written back by
            ' one Update after the loop.
            tempFLrdr.Fill(tempFLtable)
            Dim fi As Integer
            Dim fld As String
            Dim firstLoop As Boolean
            Dim ii As Integer
            Dim facFlag As Boolean = False

            Do While rlrdr.Read()
                ' A cancel returns before the Update, so no risk values are written and
                ' SaveFacData is skipped. Finally still closes the connection, and
                ' ImporttoPermTables continues with the other updates and saves.
                If cancelPressed Then
                    MsgBox("Validation canceled by user.", MsgBoxStyle.Information)
                    rlrdr.Close()
                    Exit Sub
                End If
                For fi = 0 To tempFLtable.Rows.Count - 1
                    ' The match uses FACID, CO, AB and DIS but not YEAR. A risk row is therefore
                    ' copied into every year of that facility present in TempFACILITY. The scan is
                    ' every RSK row against every facility row.
                    If rlrdr("FACID") = tempFLtable.Rows(fi).Item("FACID") And rlrdr("CO") = tempFLtable.Rows(fi).Item("CO") _
                        And rlrdr("AB") = tempFLtable.Rows(fi).Item("AB") _
                        And rlrdr("DIS") = tempFLtable.Rows(fi).Item("DIS") Then
                        tempFLtable.Rows(fi).BeginEdit()

                        For j = 0 To rlrdr.FieldCount - 1
                            fld = rlrdr.GetName(j)

                            Select Case fld
                                ' Key and transaction columns are never copied. Only the
                                ' facility's own keys identify the row being edited.
                                Case "TDATE", "OPERATOR", "ACTION", "CO", "FACID", "AB", "DIS", "TRANS_ID"
                                Case Else
                                    ' Copies each value as it is, DBNull included, so an empty RSK
                                    ' field clears the facility's value.
                                    tempFLtable.Rows(fi).Item(fld) = rlrdr(fld)

                            End Select
                        Next

                        tempFLtable.Rows(fi).EndEdit()
                    End If
                Next
            Loop

            tempFLbuilder = New OleDb.OleDbCommandBuilder(tempFLrdr)
            tempFLbuilder.QuotePrefix = "["
            tempFLbuilder.QuoteSuffix = "]"
            tempFLrdr.UpdateCommand = tempFLbuilder.GetUpdateCommand
            ' Writes all edited facility rows at once. A facility matched by several RSK rows
            ' keeps the values from the last one read.
            tempFLrdr.Update(tempFLtable)
            rlrdr.Close()
        Catch ex As Exception
            MsgBox("Appending Risk fields to tempFACILITY tables failed: " & ex.ToString(), MsgBoxStyle.Critical)
            Throw
        Finally
            myRiskConn.Close()
        End Try

        ' Pauses the UI thread for 1000 milliseconds before the facility save. The form does not
        ' repaint during the pause.
        Threading.Thread.Sleep(1000)
        ' Facility rows reach the permanent FACILITY table from here. ImporttoPermTables has no
        ' separate facility save, so this call must stay after the GEOID, UTMZONE and risk updates
        ' above.
        SaveFacData()


    End Sub
    ''' <summary>
    ''' Derives TempSTACK coordinates into the S-prefixed columns and builds GEOID and GEOID_STK.
    ''' SaveReleaseData depends on all of these.
    ''' </summary>
    Public Sub UpdateRELEASERecords()
        Dim STK As String
        Dim zoneOut As Integer
        Dim utmzone As Integer
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Dim sqlstr As String = ""
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand
        Dim tempCoordSys As String
        Dim tempDatum As String
        Dim tempX As Double
        Dim tempY As Double
        Dim xutm83 As Double = 0, yutm83 As Double = 0, xutm27 As Double = 0, yutm27 As Double = 0, xutmwgs84 As Double = 0,
            yutmwgs84 As Double = 0
        Dim xalb83 As Double = 0, yalb83 As Double = 0, xalb27 As Double = 0, yalb27 As Double = 0, xalbwgs84 As Double = 0,
            yalbwgs84 As Double = 0
        Dim xgeod83 As Double = 0, ygeod83 As Double = 0, xgeod27 As Double = 0, ygeod27 As Double = 0, xgeodwgs84 As Double = 0,
            ygeodwgs84 As Double = 0
        Dim tempZone As Integer
        Dim Prime As Boolean = False

        pconn.Open()

        pcmd = New OleDb.OleDbCommand
        ' This command is used only for the two GEOID updates at the end, on the same open
        ' connection.
        pcmd.Connection = pconn
        Dim mydata As New DataTable
        Dim myadapter As OleDb.OleDbDataAdapter
        sqlstr = "SELECT * FROM TempSTACK"
        myadapter = New OleDb.OleDbDataAdapter(sqlstr, pconn)
        mydata.Clear()
        ' Loads every TempSTACK row. The derived values are written back in one Update after the
        ' loop.
        myadapter.Fill(mydata)

        ' The branches are the same as in UpdateRECEPRecords. The differences are the target
        ' columns below, whose NAD83, NAD27 and Albers names carry S or STK prefixes.
        For r = 0 To mydata.Rows.Count - 1
            If Not IsDBNull(mydata.Rows(r).Item("X_USERCOORD")) And Not IsDBNull(mydata.Rows(r).Item("Y_USERCOORD")) And
               Not IsDBNull(mydata.Rows(r).Item("COORD_SYS")) And Not IsDBNull(mydata.Rows(r).Item("DATUM")) Then
                GeoInitialize()
                tempCoordSys = mydata.Rows(r).Item("COORD_SYS")
                tempDatum = mydata.Rows(r).Item("DATUM")
                tempX = mydata.Rows(r).Item("X_USERCOORD")
                tempY = mydata.Rows(r).Item("Y_USERCOORD")

                Select Case tempCoordSys
                    Case "DD"
                        If Prime Then
                            If tempX > -120 Then
                                utmzone = 10
                            Else
                                utmzone = 11
                            End If
                        Else
                            utmzone = 0
                        End If

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm83, yutm83, zoneOut)
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000

                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToUTM(tempY, tempX, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertGeodeticToAlbers(tempY, tempX, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertGeodeticToAlbers(tempY, tempX, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertGeodeticToAlbers(tempY, tempX, xalbwgs84, yalbwgs84)
                        If tempDatum = "NAD83" Then
                            ygeod83 = tempY
                            xgeod83 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod83, xgeod83)
                        End If
                        If tempDatum = "NAD27" Then
                            ygeod27 = tempY
                            xgeod27 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeod27, xgeod27)
                        End If
                        If tempDatum = "WGS84" Then
                            ygeodwgs84 = tempY
                            xgeodwgs84 = tempX
                        Else
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertGeodeticToGeodetic(tempY, tempX, ygeodwgs84, xgeodwgs84)
                        End If
                    Case "TA"
                        utmzone = 0
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm83, yutm83, zoneOut)
                        xutm83 = xutm83 / 1000
                        yutm83 = yutm83 / 1000

                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutm27, yutm27, zoneOut)
                        xutm27 = xutm27 / 1000
                        yutm27 = yutm27 / 1000
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertAlbersToUTM(tempX, tempY, utmzone, xutmwgs84, yutmwgs84, zoneOut)
                        xutmwgs84 = xutmwgs84 / 1000
                        yutmwgs84 = yutmwgs84 / 1000
                        SetDatumInputOutput(tempDatum, "NAD83")
                        If tempDatum = "NAD83" Then
                            xalb83 = tempX
                            yalb83 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb83, yalb83)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD27")
                        If tempDatum = "NAD27" Then
                            xalb27 = tempX
                            yalb27 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalb27, yalb27)
                        End If
                        SetDatumInputOutput(tempDatum, "WGS84")
                        If tempDatum = "WGS84" Then
                            xalbwgs84 = tempX
                            yalbwgs84 = tempY
                        Else
                            ConvertAlbersToAlbers(tempX, tempY, xalbwgs84, yalbwgs84)
                        End If
                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertAlbersToGeodetic(tempX, tempY, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertAlbersToGeodetic(tempX, tempY, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertAlbersToGeodetic(tempX, tempY, ygeodwgs84, xgeodwgs84)
                    Case "U10", "U11"

                        If tempCoordSys = "U10" Then
                            tempZone = 10
                        Else
                            tempZone = 11
                        End If
                        If Prime Then
                            If tempZone = 10 Then
                                utmzone = 11
                            Else
                                utmzone = 10
                            End If
                        Else
                            utmzone = tempZone
                        End If
                        If tempDatum = "NAD83" And Not Prime Then
                            xutm83 = tempX
                            yutm83 = tempY
                            zoneOut = tempZone
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD83")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm83, yutm83, zoneOut)
                            xutm83 = xutm83 / 1000
                            yutm83 = yutm83 / 1000
                        End If
                        If tempDatum = "NAD27" And Not Prime Then
                            xutm27 = tempX
                            yutm27 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "NAD27")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutm27, yutm27, zoneOut)
                            xutm27 = xutm27 / 1000
                            yutm27 = yutm27 / 1000
                        End If
                        If tempDatum = "WGS84" And Not Prime Then
                            xutmwgs84 = tempX
                            yutmwgs84 = tempY
                        Else
                            zoneOut = utmzone
                            SetDatumInputOutput(tempDatum, "WGS84")
                            ConvertUTMToUTM(tempX * 1000, tempY * 1000, tempZone, xutmwgs84, yutmwgs84, zoneOut)
                            xutmwgs84 = xutmwgs84 / 1000
                            yutmwgs84 = yutmwgs84 / 1000
                        End If

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb83, yalb83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalb27, yalb27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToAlbers(tempX * 1000, tempY * 1000, tempZone, xalbwgs84, yalbwgs84)

                        SetDatumInputOutput(tempDatum, "NAD83")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod83, xgeod83)
                        SetDatumInputOutput(tempDatum, "NAD27")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeod27, xgeod27)
                        SetDatumInputOutput(tempDatum, "WGS84")
                        ConvertUTMToGeodetic(tempX * 1000, tempY * 1000, tempZone, ygeodwgs84, xgeodwgs84)
                    Case Else
                        Continue For
                End Select
                ' These names must match the INSERT list in SaveReleaseData, which copies them
                ' into STACK.
                mydata.Rows(r).Item("LON_WGS84") = xgeodwgs84
                mydata.Rows(r).Item("LAT_WGS84") = ygeodwgs84
                mydata.Rows(r).Item("SLON_NAD83") = xgeod83
                mydata.Rows(r).Item("SLAT_NAD83") = ygeod83
                mydata.Rows(r).Item("UE_WGS84") = xutmwgs84
                mydata.Rows(r).Item("UN_WGS84") = yutmwgs84
                mydata.Rows(r).Item("SUTME_NAD83") = xutm83
                mydata.Rows(r).Item("SUTMN_NAD83") = yutm83
                mydata.Rows(r).Item("SUTME_NAD27") = xutm27
                mydata.Rows(r).Item("SUTMN_NAD27") = yutm27
                mydata.Rows(r).Item("XSTK_TA83") = xalb83
                mydata.Rows(r).Item("YSTK_TA83") = yalb83
                mydata.Rows(r).Item("Xwork") = xutm83
                mydata.Rows(r).Item("Ywork") = yutm83
                ' Stores 0 for DD and TA rows and the zone from the code for U10/U11 rows. Unlike
                ' UpdateFACILITYRecords, no SQL afterwards sets UTMZONE on rows that were skipped.
                mydata.Rows(r).Item("UTMZONE") = utmzone
            End If
        Next

        Dim cb As OleDbCommandBuilder
        cb = New OleDbCommandBuilder(myadapter)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        ' Needs key information from the SELECT * columns, as in UpdateRECEPRecords.
        myadapter.UpdateCommand = cb.GetUpdateCommand
        myadapter.DeleteCommand = cb.GetDeleteCommand
        myadapter.InsertCommand = cb.GetInsertCommand
        myadapter.Update(mydata)
        mydata.AcceptChanges()

        sqlstr = ""
        sqlstr = "UPDATE TempSTACK SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"
        pcmd.CommandText = sqlstr
        ' Applies to every TempSTACK row, whether or not its coordinates were converted.
        pcmd.ExecuteNonQuery()

        sqlstr = ""
        ' The facility GEOID with the stack ID appended. Using the values above with STK 2, it
        ' gives 0987_1_X_Y_5_2.
        sqlstr = "UPDATE TempSTACK SET GEOID_STK = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID & ""_"" & STK"
        pcmd.CommandText = sqlstr
        ' The stack ID is appended after the facility key, so two stacks of one facility share
        ' GEOID and differ only in GEOID_STK.
        pcmd.ExecuteNonQuery()

        pconn.Close()
    End Sub
    ''' <summary>
    ''' Only null CR_FLAG values become 0. Existing values are left as they are.
    ''' </summary>
    Public Sub UpdateEmissionRecords()
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection
        Dim sqlstr As String = ""
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                   "Data Source=" & GlobalVariables.CDatabase & "")

        pconn.Open()
        pcmd = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        ' Rows that already have a CR_FLAG, including 0, are left alone, so running this twice
        ' changes nothing.
        sqlstr = "UPDATE TempEmission SET CR_FLAG = 0 WHERE CR_FLAG IS NULL"
        pcmd.CommandText = sqlstr
        pcmd.ExecuteNonQuery()
        pconn.Close()
    End Sub

    ''' <summary>
    ''' Order matters. The facility update also saves facilities, and each coordinate update must
    ''' run before its Save copies the derived columns and GEOIDs. Each Save opens its own
    ''' connection with no transaction, so an exception part-way leaves earlier tables replaced and
    ''' later ones untouched.
    ''' </summary>
    Public Sub ImporttoPermTables()
        Dim Plog As New ProgressBar
        ' Shows Cancel for this stage. From here on, only the risk merge inside
        ' UpdateFACILITYRecords checks the flag.
        btnCancel.Visible = True
        started = True

        Try
            ' Also saves FACILITY at its end.
            UpdateFACILITYRecords()

            ' Runs after the facility save. Stack GEOIDs are built from TempSTACK's own key
            ' columns and do not read the facility rows.
            UpdateRELEASERecords()
            ' Receptor rows carry no YEAR and are converted independently of facilities and
            ' stacks.
            UpdateRECEPRecords()
            ' Must follow UpdateRELEASERecords, which fills the columns this save copies.
            SaveReleaseData()
            ' Each save commits its own delete and insert. If one throws, the Catch below reports
            ' it and skips the remaining saves and the project refreshes.
            SaveDeviceData()
            SaveProcessData()
            SaveEmissionData()
            SaveExcessData()
            SaveSUPData()
            SaveBLDGData()
            SaveBLDGPntsData()
            SavePROPData()
            SavePROPPntsData()
            ' Must follow UpdateRECEPRecords.
            SaveRECEPData()
            ' Refreshes the project's cached facility, areawide and receptor data after every
            ' table is saved.
            Project.UpdateGetFacilityDataInfoFromDatabase()
            Project.UpdateGetAreawideDataInfoFromDatabase()
            Project.UpdateGetReceptorDataInfoFromDatabase()
        Catch ex As Exception
            ' Reports the error and swallows it, so ImportDatatoTempTables still logs Finished
            ' afterwards.
            MsgBox("Importing transaction file failed: " & ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Same merge as in UpdateFACILITYRecords, but with SELECT * on both tables. Every RSK column
    ''' outside the excluded list must therefore exist in TempFACILITY, or the assignment throws and
    ''' the Catch reports it.
    ''' </summary>
    Private Sub AppendRiskFields()
        Try
            Dim myRiskConn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase)
            Dim myRiskCommand As New OleDb.OleDbCommand
            myRiskCommand.Connection = myRiskConn
            myRiskConn.Open()
            Dim rlrdr As OleDb.OleDbDataReader
            Dim sqlstr As String = "Select * From tempRSK"
            myRiskCommand.CommandText = sqlstr
            rlrdr = myRiskCommand.ExecuteReader()
            sqlstr = "SELECT * FROM tempFACILITY"
            Dim tempFLrdr As OleDb.OleDbDataAdapter
            tempFLrdr = New OleDb.OleDbDataAdapter(sqlstr, myRiskConn)
            Dim tempFLtable As New DataTable
            Dim tempFLbuilder As OleDb.OleDbCommandBuilder
            tempFLrdr.Fill(tempFLtable)
            Dim fi As Integer
            Dim fld As String

            ' The same nested scan as in UpdateFACILITYRecords. Each RSK row is compared with
            ' every facility row on FACID, CO, AB and DIS, without YEAR.
            Do While rlrdr.Read()
                ' A cancel returns before the Update, so no risk values are written.
                If cancelPressed Then
                    MsgBox("Validation canceled by user.", MsgBoxStyle.Information)
                    rlrdr.Close()
                    Exit Sub
                End If
                For fi = 0 To tempFLtable.Rows.Count - 1
                    If rlrdr("FACID") = tempFLtable.Rows(fi).Item("FACID") And rlrdr("CO") = tempFLtable.Rows(fi).Item("CO") _
                        And rlrdr("AB") = tempFLtable.Rows(fi).Item("AB") And rlrdr("DIS") = tempFLtable.Rows(fi).Item("DIS") Then
                        tempFLtable.Rows(fi).BeginEdit()

                        For j = 0 To rlrdr.FieldCount - 1
                            fld = rlrdr.GetName(j)

                            Select Case fld
                                Case "TDATE", "OPERATOR", "ACTION", "CO", "FACID", "AB", "DIS", "TRANS_ID"
                                Case Else
                                    tempFLtable.Rows(fi).Item(fld) = rlrdr(fld)

                            End Select
                        Next

                        tempFLtable.Rows(fi).EndEdit()
                    End If
                Next
            Loop

            tempFLbuilder = New OleDb.OleDbCommandBuilder(tempFLrdr)
            tempFLbuilder.QuotePrefix = "["
            tempFLbuilder.QuoteSuffix = "]"
            tempFLrdr.UpdateCommand = tempFLbuilder.GetUpdateCommand
            ' One Update writes every edited row. When several RSK rows match, the last one read
            ' wins.
            tempFLrdr.Update(tempFLtable)
            rlrdr.Close()
        Catch ex As Exception
            ' Unlike the merge in UpdateFACILITYRecords, this one does not rethrow, so a caller
            ' continues as if it had succeeded.
            MsgBox("Appending Risk fields to tempFACILITY tables failed: " & ex.ToString(), MsgBoxStyle.Critical)
        End Try


    End Sub
    ''' <summary>
    ''' Replaces permanent rows using the pattern shared by every Save routine: delete rows whose
    ''' key matches any TEMP row, then insert all TEMP rows. The two statements are in one
    ''' transaction, so a failed insert brings back the deleted rows.
    ''' </summary>
    Public Sub SaveRECEPData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        ' Opened before the Try, so Finally runs only for a connection that actually opened.
        pcmd.Connection.Open()
        Try
        ' The command must carry this transaction. An OleDb command on a connection with a pending
        ' local transaction throws unless its Transaction property is set.
        pcmd.Transaction = pconn.BeginTransaction()

        ' The receptor key has no YEAR, so a receptor row replaces the matching receptor for all
        ' years.
        pcmd.CommandText = "DELETE * FROM RECEP WHERE EXISTS (SELECT * FROM TempRECEP WHERE " &
                "(RECEP.RECID = TempRECEP.RECID) AND (RECEP.CO = TempRECEP.CO) AND " &
                "(RECEP.AB = TempRECEP.AB) AND (RECEP.DIS = TempRECEP.DIS) AND ( RECEP.RECGROUP = TempRECEP.RECGROUP))"
        ' Inside the transaction, other connections do not see this delete until Commit.
        pcmd.ExecuteNonQuery()
        ' The columns listed here are the only ones that reach the permanent table. A column
        ' loaded into TEMP but missing from this list is dropped.
        pcmd.CommandText =
            "INSERT INTO RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ZONEWORK, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM TEMPRECEP"
        ' Inserts every TempRECEP row, including new receptors that matched nothing in the delete.
        pcmd.ExecuteNonQuery()
        ' If either statement throws, Commit is never reached. The exception passes through
        ' Finally to ImporttoPermTables, which skips the remaining saves.
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Property points are saved as loaded. UE_WGS84 and UN_WGS84 come straight from the file,
    ''' because no step in this class derives coordinates for points.
    ''' </summary>
    Public Sub SavePROPPntsData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' PROPPNTS rows are keyed down to POINTID. Any TEMP point replaces only the same point.
        pcmd.CommandText = "DELETE * FROM PROPPNTS WHERE EXISTS (SELECT * FROM TempPROPPNTS WHERE " &
                "(PROPPNTS.FACID = TempPROPPNTS.FACID) AND (PROPPNTS.CO = TempPROPPNTS.CO) AND " &
                "(PROPPNTS.AB = TempPROPPNTS.AB) AND (PROPPNTS.DIS = TempPROPPNTS.DIS) AND ( PROPPNTS.YEAR = TempPROPPNTS.YEAR) AND " &
                "(PROPPNTS.ID = TempPROPPNTS.ID) AND (PROPPNTS.POINTID = TempPROPPNTS.POINTID))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO PROPPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER, UTME, UTMN, ELEVATION, UE_WGS84, UN_WGS84 FROM TEMPPROPPNTS"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Property outlines are keyed by ID within a facility and year. Their points go through
    ''' SavePROPPntsData, which ImporttoPermTables runs straight after this.
    ''' </summary>
    Public Sub SavePROPData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        pcmd.CommandText = "DELETE * FROM PROP WHERE EXISTS (SELECT * FROM TempPROP WHERE " &
                "(PROP.FACID = TempPROP.FACID) AND (PROP.CO = TempPROP.CO) AND " &
                "(PROP.AB = TempPROP.AB) AND (PROP.DIS = TempPROP.DIS) AND ( PROP.YEAR = TempPROP.YEAR) AND " &
                "(PROP.ID = TempPROP.ID))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO PROP SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT FROM TEMPPROP"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Building points are copied as loaded, with the same transaction pattern as SaveRECEPData.
    ''' ImporttoPermTables runs this after SaveBLDGData.
    ''' </summary>
    Public Sub SaveBLDGPntsData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Building points are keyed by ID, TIER and POINTID within a facility and year.
        pcmd.CommandText = "DELETE * FROM BLDGPNTS WHERE EXISTS (SELECT * FROM TempBLDGPNTS WHERE " &
                "(BLDGPNTS.FACID = TempBLDGPNTS.FACID) AND (BLDGPNTS.CO = TempBLDGPNTS.CO) AND " &
                "(BLDGPNTS.AB = TempBLDGPNTS.AB) AND (BLDGPNTS.DIS = TempBLDGPNTS.DIS) AND ( BLDGPNTS.YEAR = TempBLDGPNTS.YEAR) AND " &
                "(BLDGPNTS.ID = TempBLDGPNTS.ID) AND (BLDGPNTS.TIER = TempBLDGPNTS.TIER) AND (BLDGPNTS.POINTID = TempBLDGPNTS.POINTID))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO BLDGPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN, UE_WGS84, UN_WGS84 FROM TEMPBLDGPNTS"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Buildings are keyed by ID and TIER, so each tier of one building is a separate row and is
    ''' replaced on its own.
    ''' </summary>
    Public Sub SaveBLDGData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        pcmd.CommandText = "DELETE * FROM BLDG WHERE EXISTS (SELECT * FROM TempBLDG WHERE " &
                "(BLDG.FACID = TempBLDG.FACID) AND (BLDG.CO = TempBLDG.CO) AND " &
                "(BLDG.AB = TempBLDG.AB) AND (BLDG.DIS = TempBLDG.DIS) AND ( BLDG.YEAR = TempBLDG.YEAR) AND " &
                "(BLDG.ID = TempBLDG.ID) AND (BLDG.TIER = TempBLDG.TIER))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO BLDG SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT FROM TEMPBLDG"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Supplemental rows are replaced per pollutant. The twelve columns listed here are the only
    ''' ones copied from TEMPS_UP.
    ''' </summary>
    Public Sub SaveSUPData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Supplemental rows are keyed per pollutant within a facility and year.
        pcmd.CommandText = "DELETE * FROM S_UP WHERE EXISTS (SELECT * FROM TempS_UP WHERE " &
                "(S_UP.FACID = TempS_UP.FACID) AND (S_UP.CO = TempS_UP.CO) AND " &
                "(S_UP.AB = TempS_UP.AB) AND (S_UP.DIS = TempS_UP.DIS) AND (S_UP.YEAR = TempS_UP.YEAR) AND " &
                "(S_UP.POL = TempS_UP.POL))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO S_UP SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT, HOW_PRESENT, S_UPU, NOTE_SUP FROM TEMPS_UP"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' When errorF2 was set, the orphan delete has already removed excess rows whose emission was
    ''' missing, so only the remaining rows reach EXCESS.
    ''' </summary>
    Public Sub SaveExcessData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Excess rows are keyed per device, process and pollutant.
        pcmd.CommandText = "DELETE * FROM EXCESS WHERE EXISTS (SELECT * FROM TempEXCESS WHERE " &
                "(EXCESS.FACID = TempEXCESS.FACID) AND (EXCESS.CO = TempEXCESS.CO) AND " &
                "(EXCESS.AB = TempEXCESS.AB) AND (EXCESS.DIS = TempEXCESS.DIS) AND ( EXCESS.YEAR = TempEXCESS.YEAR) AND " &
                "(EXCESS.DEV = TempEXCESS.DEV) AND (EXCESS.PROID = TempEXCESS.PROID) AND (EXCESS.POL = TempEXCESS.POL))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO EXCESS SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS FROM TEMPEXCESS"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same transaction pattern as SaveRECEPData. A failure here propagates out of
    ''' UpdateFACILITYRecords, so ImporttoPermTables skips every other save.
    ''' </summary>
    Public Sub SaveFacData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                              "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' The key includes YEAR, so other years of the same facility stay in FACILITY.
        pcmd.CommandText = "DELETE * FROM FACILITY WHERE EXISTS (SELECT * FROM TempFACILITY WHERE " &
                           "(FACILITY.FACID = TempFACILITY.FACID) AND (FACILITY.CO = TempFACILITY.CO) AND " &
                           "(FACILITY.AB = TempFACILITY.AB) AND (FACILITY.DIS = TempFACILITY.DIS) AND ( FACILITY.YEAR = TempFACILITY.YEAR))"
        pcmd.ExecuteNonQuery()
        ' Includes GEOID and the derived coordinate columns, which must already be filled by
        ' UpdateFACILITYRecords.
        pcmd.CommandText =
            "INSERT INTO FACILITY SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT, FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH, FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG, PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT, AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM, FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG, EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD, FSTATE, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84, USERID FROM TEMPFACILITY"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Stacks are replaced per STK within a facility and year. A failure here stops every save
    ''' after it in ImporttoPermTables.
    ''' </summary>
    Public Sub SaveReleaseData()

        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        pcmd.CommandText = "DELETE * FROM STACK WHERE EXISTS (SELECT * FROM TempSTACK WHERE " &
                   "(STACK.FACID = TempSTACK.FACID) AND (STACK.CO = TempSTACK.CO) AND " &
                   "(STACK.AB = TempSTACK.AB) AND (STACK.DIS = TempSTACK.DIS) AND (STACK.YEAR = TempSTACK.YEAR) AND " &
                   "(STACK.STK = TempSTACK.STK))"
        pcmd.ExecuteNonQuery()
        ' Copies GEOID, GEOID_STK and the S-prefixed coordinate columns filled by
        ' UpdateRELEASERecords. This save must run after that update.
        pcmd.CommandText =
            "INSERT INTO STACK SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK, STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83, SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH, ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM TEMPSTACK"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Devices are copied as loaded. DEVU_D was already converted from yyyymmdd to mm/dd/yyyy text
    ''' during the load.
    ''' </summary>
    Public Sub SaveDeviceData()

        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                 "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Device rows are keyed by DEV within a facility and year.
        pcmd.CommandText = "DELETE * FROM DEVICE WHERE EXISTS (SELECT * FROM TempDEVICE WHERE " &
               "(DEVICE.FACID = TempDEVICE.FACID) AND (DEVICE.CO = TempDEVICE.CO) AND " &
               "(DEVICE.AB = TempDEVICE.AB) AND (DEVICE.DIS = TempDEVICE.DIS) AND (DEVICE.YEAR = TempDEVICE.YEAR) AND " &
               "(DEVICE.DEV = TempDEVICE.DEV))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO DEVICE SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO, SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF, EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV FROM TEMPDEVICE"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Process rows carry PRUP, one of the date fields converted during the load, and STK, the link
    ''' that chkReleaseWoPro and chkReleaseWoEms follow.
    ''' </summary>
    Public Sub SaveProcessData()
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Process rows are keyed by DEV and PROID within a facility and year.
        pcmd.CommandText = "DELETE * FROM PROCESS WHERE EXISTS (SELECT * FROM TempPROCESS WHERE " &
                "(PROCESS.FACID = TempPROCESS.FACID) AND (PROCESS.CO = TempPROCESS.CO) AND " &
                "(PROCESS.AB = TempPROCESS.AB) AND (PROCESS.DIS = TempPROCESS.DIS) AND (PROCESS.YEAR = TempPROCESS.YEAR) AND " &
                "(PROCESS.DEV = TempPROCESS.DEV) AND (PROCESS.PROID = TempPROCESS.PROID))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO PROCESS SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT, FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK, HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S, PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL, PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT FROM TEMPPROCESS"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Emission rows carry EMSUP, converted from yyyymmdd during the load, and CR_FLAG exactly as
    ''' it stands in TempEMISSION.
    ''' </summary>
    Public Sub SaveEmissionData()

        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")
        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        Try
        pcmd.Transaction = pconn.BeginTransaction()

        ' Emission rows are keyed by DEV, PROID and POL within a facility and year.
        pcmd.CommandText = "DELETE * FROM EMISSION WHERE EXISTS (SELECT * FROM TempEMISSION WHERE " &
                "(EMISSION.FACID = TempEMISSION.FACID) AND (EMISSION.CO = TempEMISSION.CO) AND " &
                "(EMISSION.AB = TempEMISSION.AB) AND (EMISSION.DIS = TempEMISSION.DIS) AND (EMISSION.YEAR = TempEMISSION.YEAR) AND " &
                "(EMISSION.DEV = TempEMISSION.DEV) AND (EMISSION.PROID = TempEMISSION.PROID) AND (EMISSION.POL = TempEMISSION.POL))"
        pcmd.ExecuteNonQuery()
        pcmd.CommandText =
            "INSERT INTO EMISSION SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3, EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID, CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED, ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS FROM TEMPEMISSION"
        pcmd.ExecuteNonQuery()
        pcmd.Transaction.Commit()
        Finally
            pconn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Runs the data checks in order. Only chkOrphaned and chkOldPollutants set flags that change
    ''' the import. The other checks only write to the log.
    ''' </summary>
    Public Sub ChecksOptions()

        ' The bar moves from 50 to 85 in steps of five as each check starts.
        ProgressUpdate(50, "Checking for orphan records...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for orphan records" & vbCr & vbLf
        ' Runs first so errorF2 is set before anything else reads it.
        Call chkOrphaned()
        ProgressUpdate(55, "Checking for valid code entries...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for valid code entries" & vbCr & vbLf
        chkCodeEntries()
        ProgressUpdate(60, "Checking for obsolete pollutants...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for obsolete pollutants" & vbCr & vbLf
        ' Sets errorF3, which ImportDatatoTempTables reads after ChecksOptions returns to decide
        ' whether to show the pollutant prompt.
        chkOldPollutants()
        ProgressUpdate(65, "Checking for required fields...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for required fields" & vbCr & vbLf
        chkRequiredFields()
        ProgressUpdate(70, "Checking for facilities without emissions...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for facilities without emissions" & vbCr & vbLf
        chkFacWoEms()
        ProgressUpdate(75, "Checking for releases without emissions...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for releases without emissions" & vbCr & vbLf
        chkReleaseWoEms()
        ProgressUpdate(80, "Checking for processes without emissions...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for processes without emissions" & vbCr & vbLf
        chkProcessWoEms()
        ProgressUpdate(85, "Checking for releases without processes...This may take a while.")
        GlobalForms.GLog.RichTextBox1.Text &= "Checking for releases without processes" & vbCr & vbLf

        ' The last check. Nothing after it in this method reads the log or the flags.
        chkReleaseWoPro()


    End Sub

    ''' <summary>
    ''' Logs TEMP rows whose CO/AB/DIS combination or SIC/SCC code is not in the utility tables. It
    ''' sets no flag, so these rows are still imported.
    ''' </summary>
    Public Sub chkCodeEntries()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection
        Dim mconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        mconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")

        pconn.Open()
        mconn.Open()

        pconn.Close()
        ' Each query below gets a new connection object on the project database. The bracketed
        ' path in its SQL reaches the utility tables.
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' The bracketed path lets Jet read the utility database's COABDIS table through the
        ' project connection.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis " &
                 "FROM tempfacility as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        ' The reader is used only to write log lines. Nothing is flagged or deleted by this
        ' method.
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Facility Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & ")" & vbCr & vbLf

        Loop

        ' Closing the connection ends this query. A new connection is created for the next one.
        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' RSK rows are checked against COABDIS in the same way as facilities, on CO, AB and DIS
        ' only.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis " &
                 "FROM temprsk as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Facility RSK Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Stacks, devices, processes and emissions below each repeat the same test, adding their
        ' own key columns to the log text.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.stk " &
                 "FROM tempstack as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Release Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|STK:" & myReader.Item("stk").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev " &
                 "FROM tempdevice as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Device Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid " &
                 "FROM tempprocess as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Process Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & ")" & vbCr & vbLf
        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempemission as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()

        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Emission Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop
        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
         "FROM tempexcess as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
         "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Release Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Supplemental rows are checked on CO, AB and DIS like the others, with POL added to the
        ' log line.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.pol " &
                 "FROM temps_up as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Supplemental Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.tier " &
                 "FROM tempbldg as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Building Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|TIER:" & myReader.Item("tier").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.tier, a.pointid " &
                 "FROM tempbldgpnts as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Building Point Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|TIER:" & myReader.Item("tier").ToString & "|POINTID:" & myReader.Item("pointid").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id " &
                 "FROM tempprop as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Property Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.pointid " &
                 "FROM tempproppnts as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].COABDIS as b " &
                 "where a.co=b.co and a.ab=b.ab and a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid COABDIS combination - Type: Property Point Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|POINTID:" & myReader.Item("pointid").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' A null FSIC never matches in the subquery, so facilities without FSIC are reported here
        ' as invalid as well as by chkRequiredFields.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.fsic " &
                 "FROM tempfacility as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].SIC as b " &
                 "where a.fsic=b.sic)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid SIC - Type: Facility Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|SIC:" & myReader.Item("fsic").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.fsic " &
                 "FROM tempfacility as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].SIC as b " &
                 "where a.fsic=b.sic)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid SIC - Type: Facility Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|SIC:" & myReader.Item("fsic").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' A null SIC also fails this test, so processes missing SIC are listed here as well as by
        ' chkRequiredFields.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.sic " &
                 "FROM tempprocess as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].SIC as b " &
                 "where a.sic=b.sic)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid SIC - Type: Process Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|SIC:" & myReader.Item("sic").ToString & ")" & vbCr & vbLf
        Loop

        pcmd.Connection.Close()

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                  "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' The same test for SCC. A process with both codes unknown gets two log lines.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.scc " &
                 "FROM tempprocess as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].SCC as b " &
                 "where a.scc=b.scc)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Invalid SCC - Type: Process Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|SCC:" & myReader.Item("scc").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()


        pconn.Close()
        mconn.Close()

    End Sub
    ''' <summary>
    ''' Any emission, excess or supplemental row whose POL is missing from POLLUTANT sets errorF3. A
    ''' null POL counts as missing.
    ''' </summary>
    Public Sub chkOldPollutants()

        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection
        Dim mconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        mconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")

        pconn.Open()
        mconn.Open()

        pconn.Close()
        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Matched on POL alone, against the POLLUTANT table in the utility database.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempemission as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT as b " &
                 "where a.pol=b.pol)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        ' HasRows is read before the loop so the flag is set even if logging fails part-way.
        If myReader.HasRows Then
            errorF3 = True
        End If

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Obsolete Pollutant ID Detected - Type: Emission Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop
        ' Closing the connection ends the reader, so the same pcmd and pconn can be reused. A
        ' closed OleDbConnection can be opened again.
        pcmd.Connection.Close()

        ' Excess rows use the same test. Any hit keeps errorF3 True, and nothing in this method
        ' sets it back to False.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
         "FROM tempexcess as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT as b " &
         "where a.pol=b.pol)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF3 = True
        End If

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Obsolete Pollutant ID Detected - Type: Excess Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()


        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.pol " &
                 "FROM temps_up as a WHERE not exists (select null from [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT as b " &
                 "where a.pol=b.pol)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF3 = True
        End If

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Obsolete Pollutant ID Detected - Type: Supplemental Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()
        mconn.Close()

    End Sub

    ''' <summary>
    ''' Reports null required fields. Values left empty in the file arrive as null, because blanks
    ''' are never written during the load.
    ''' </summary>
    Public Sub chkRequiredFields()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Each query tests only for null. StripField trims values and the load skips empty
        ' results, so a blank field always arrives as null, never as spaces.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis " &
                 "FROM tempfacility as a WHERE a.fsic is null"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Required Field (FSIC) Not Completed - Type: Facility Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.stk " &
                 "FROM tempstack as a WHERE a.srctyp is null"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Required Field (SRCTYPE) Not Completed - Type: Release Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|STK:" & myReader.Item("stk").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid " &
                 "FROM tempprocess as a WHERE a.scc is null OR a.sic is null"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Required Field (SCC or SIC) Not Completed - Type: PROCESS Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & ")" & vbCr & vbLf
        Loop

        pcmd.Connection.Close()


        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempemission as a WHERE a.ems is null"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()

        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Required Field (EMS) Not Completed - Type: Emission Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop
        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempexcess as a WHERE a.extype is null or a.exqtr is null or a.exyr is null"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Required Field (EXTYPE or EXQTR or EXYR) Not Completed - Type: Excess Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()

    End Sub

    ''' <summary>
    ''' Reports stacks whose processes (matched by STK) have no emissions.
    ''' </summary>
    Public Sub chkReleaseWoEms()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' A stack with no process gets nulls from the LEFT JOIN, which matches no emission, so it
        ' is reported here and again by chkReleaseWoPro. A stack with several processes lacking
        ' emissions is listed once per process.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.stk " &
                 "FROM tempstack as a LEFT JOIN tempprocess as c on c.year=a.year and c.facid=a.facid and c.co=a.co and c.dis=a.dis " &
                 "and c.ab=a.ab and c.stk=a.stk WHERE not exists (select null from tempemission as b " &
                 "where b.facid=c.facid AND b.co=c.co AND b.ab=c.ab AND b.dis=c.dis and b.year=c.year and b.dev=c.dev and b.proid=c.proid)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Release w/o Emissions Record Detected (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|REL:" & myReader.Item("stk").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()

    End Sub
    ''' <summary>
    ''' Reports stacks that no process points to through STK, within the same facility and year.
    ''' </summary>
    Public Sub chkReleaseWoPro()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Logging only. DeleteOrphanData tests stacks against facilities alone, so a stack with no
        ' process is still imported.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.stk " &
                 "FROM tempstack as a WHERE not exists (select null from tempprocess as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.stk=b.stk)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Release w/o a Process Record Detected (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|REL:" & myReader.Item("stk").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()

    End Sub


    ''' <summary>
    ''' Reports processes with no emission row for the same DEV and PROID in the same year.
    ''' </summary>
    Public Sub chkProcessWoEms()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' Logging only. The orphan delete works in the other direction, removing emissions that
        ' have no process, so these processes are kept.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid " &
                 "FROM tempprocess as a WHERE not exists (select null from tempemission as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev and a.proid=b.proid)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Process w/o Emissions Record Detected (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()

    End Sub
    ''' <summary>
    ''' Reports facilities with no emission row for the same year.
    ''' </summary>
    Public Sub chkFacWoEms()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0
        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand
        ' YEAR is part of the match, so a facility whose only emissions are in another year is
        ' still listed.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis " &
                 "FROM tempfacility as a WHERE not exists (select null from tempemission as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Facility w/o Emissions Record Detected (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        pconn.Close()

    End Sub
    ''' <summary>
    ''' Deletes run parent-first. A device removed here leaves its processes unmatched, and the
    ''' process delete below then removes them. Emissions and excess rows follow the same chain, so
    ''' one missing facility clears its whole tree in one pass. Moving a child delete above its
    ''' parent's would leave rows that only became orphans during this run.
    ''' </summary>
    Public Sub DeleteOrphanData()

        Dim pcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Dim pconn As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                                      "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd.Connection = pconn
        ' No transaction is used. Each DELETE takes effect as it runs, so an exception part-way
        ' leaves the earlier deletions in place.
        pcmd.Connection.Open()

        ' Risk rows match facilities without YEAR, because RSK rows carry no YEAR.
        pcmd.CommandText = "DELETE * FROM temprsk as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis)"
        pcmd.ExecuteNonQuery()

        ' Stacks are tested against facilities only. A process that names a deleted stack keeps
        ' its STK value.
        pcmd.CommandText = "DELETE * FROM tempstack as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.ExecuteNonQuery()

        ' Runs before the process delete, so that delete also catches the processes of devices
        ' removed here.
        pcmd.CommandText = "DELETE * FROM tempdevice as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.ExecuteNonQuery()

        ' Rows with FACID 0 are never deleted by this or the next two statements. The orphan
        ' checks exempt them in the same way.
        pcmd.CommandText = "DELETE * FROM tempprocess as a WHERE a.facid<>0 and not exists (select * from tempDEVICE as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev)"
        pcmd.ExecuteNonQuery()

        ' Must follow the process delete so emissions of processes removed just above are also
        ' removed.
        pcmd.CommandText = "DELETE * FROM tempemission as a WHERE a.facid<>0 and not exists (select * from tempprocess as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev and a.proid=b.proid)"
        pcmd.ExecuteNonQuery()

        pcmd.CommandText = "DELETE * FROM tempexcess as a WHERE a.facid<>0 and not exists (select * from tempemission as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev and a.proid=b.proid and a.pol=b.pol)"
        pcmd.ExecuteNonQuery()

        ' Supplemental rows depend on the facility alone and have no FACID 0 exemption.
        pcmd.CommandText = "DELETE * FROM temps_up as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.ExecuteNonQuery()

        pcmd.CommandText = "DELETE * FROM tempBLDG as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.ExecuteNonQuery()

        ' Must follow the building delete, so points of buildings removed just above are removed
        ' as well.
        pcmd.CommandText =
            "DELETE * FROM tempBLDGPNTS as a WHERE not exists (select * from tempbldg as b where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.id=b.id and a.tier=b.tier)"
        pcmd.ExecuteNonQuery()

        pcmd.CommandText = "DELETE * FROM tempPROP as a WHERE not exists (select * from tempfacility as b " &
                "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.ExecuteNonQuery()

        ' Must follow the property delete, for the same reason as the building points.
        pcmd.CommandText = "DELETE * FROM tempPROPPNTS as a WHERE not exists " &
                           "(select * from tempprop as b where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.id=b.id)"
        pcmd.ExecuteNonQuery()

        pconn.Close()

    End Sub
    ''' <summary>
    ''' Runs before any deletion and looks only one level up. A process whose device exists but is
    ''' itself orphaned is not listed here, yet DeleteOrphanData removes it after removing the
    ''' device. More rows can therefore be deleted than this log reports. The queries here and in
    ''' DeleteOrphanData must be changed together.
    ''' </summary>
    Public Sub chkOrphaned()
        Dim pcmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim sqlstr As String
        Dim count As Integer = 0

        Dim pconn As OleDb.OleDbConnection

        pconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                          "Data Source=" & GlobalVariables.CDatabase & "")

        pcmd = New OleDb.OleDbCommand()
        ' Each query mirrors one DELETE in DeleteOrphanData and lists the rows that the DELETE
        ' would remove at its first level.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis " &
                 "FROM temprsk as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader

        ' Any single orphan of any type sets errorF2. That flag makes ImportDatatoTempTables
        ' delete orphans from every TEMP table before the permanent import.
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Facility Risk Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        ' Stacks, devices and the other direct children of facilities are matched on the facility
        ' key plus YEAR.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.stk " &
                 "FROM tempstack as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Release Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|STK:" & myReader.Item("stk").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev " &
                 "FROM tempdevice as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Device Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        ' FACID 0 rows are exempt, matching the same condition in DeleteOrphanData.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid " &
                 "FROM tempprocess as a WHERE a.facid<>0 and not exists (select * from tempDEVICE as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: PROCESS Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & ")" & vbCr & vbLf

        Loop

        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempemission as a WHERE a.facid<>0 and not exists (select * from tempprocess as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev and a.proid=b.proid)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Emission Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.dev, a.proid, a.pol " &
                 "FROM tempexcess as a WHERE a.facid<>0 and not exists (select * from tempemission as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.dev=b.dev and a.proid=b.proid and a.pol=b.pol)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Excess Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|DEV:" & myReader.Item("dev").ToString & "|PROID:" & myReader.Item("proid").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()

        ' No FACID 0 exemption here, matching the supplemental delete.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.pol " &
                 "FROM temps_up as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True

        End If

        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Supplemental Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|POL:" & myReader.Item("pol").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.tier " &
                 "FROM tempBLDG as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Building Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|TIER:" & myReader.Item("tier").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()

        ' Building points are tested against TEMP buildings, one level up, not against facilities.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.tier, a.pointid " &
                 "FROM tempBLDGPNTS as a WHERE not exists (select * from tempbldg as b where " &
                 "a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.id=b.id and a.tier=b.tier)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Building Point Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|TIER:" & myReader.Item("tier").ToString & "|POINTID:" & myReader.Item("pointid").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()

        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id " &
                 "FROM tempPROP as a WHERE not exists (select * from tempfacility as b " &
                 "where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Property Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & ")" & vbCr & vbLf

        Loop


        pcmd.Connection.Close()


        ' Property points are tested against TEMP properties, one level up.
        sqlstr = "SELECT a.facid, a.co, a.ab, a.dis, a.id, a.pointid " &
                 "FROM tempPROPPNTS as a WHERE not exists " &
                 "(select * from tempprop as b where a.facid=b.facid AND a.co=b.co AND a.ab=b.ab AND a.dis=b.dis and a.year=b.year and a.id=b.id)"
        pcmd.CommandText = sqlstr
        pcmd.Connection = pconn
        pcmd.Connection.Open()
        myReader = pcmd.ExecuteReader
        If myReader.HasRows Then
            errorF2 = True
        End If
        Do While myReader.Read()
            count = count + 1
            GlobalForms.GLog.RichTextBox1.Text &= "Orphan Record Detected - Type: Property Point Record (FACID:" & myReader.Item("facid").ToString & "|CO:" & myReader.Item("co").ToString & "|AB:" & myReader.Item("ab").ToString & "|DIS:" & myReader.Item("dis").ToString & "|ID:" & myReader.Item("id").ToString & "|POINTID:" & myReader.Item("pointid").ToString & ")" & vbCr & vbLf

        Loop
        pcmd.Connection.Close()

        pconn.Close()

    End Sub

    ''' <summary>
    ''' Progress values must stay between the bar's Minimum and Maximum (0–100 here). A value
    ''' outside that range makes the Value setter throw.
    ''' </summary>
    Public Sub ProgressUpdate(inc As Single, str As String)
        ' The Single is converted to the Integer Value with round-half-to-even, so 42.5 would
        ' become 42. Every caller here passes whole numbers.
        ProgressBar1.Value = inc
        StatusLabel1.Text = str
        ' The work runs on the UI thread, so an explicit repaint is needed for the bar and the
        ' label to change while it runs.
        Refresh()
    End Sub

    ''' <summary>
    ''' Works whether or not an import has run, using the same application files root as the
    ''' templates.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the help topic for importing a transaction file from the application's help file.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "importingatransactionfile.htm")
    End Sub
End Class
