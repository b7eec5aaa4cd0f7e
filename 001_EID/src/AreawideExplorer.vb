''' <summary>
''' Lists areawide process records (rows of PROCESS with FACID=0 and DEV=0) in a grid and lets the
''' user search, filter, export, edit, add and delete them. GetAllRecords and SearchDatabase build
''' the same query from the shared filter globals (aFilterON, aYearON, aCOABDISON and the per-field
''' flags), bind the result through a fresh BindingSource, and store a SELECT * twin of the query in
''' adeSQLstr. The CSV export, emission summary, edit and delete actions all work on the grid's
''' current selection. Deletion removes matching PROCESS and EMISSION rows, then drops the bound
''' data rows and reloads the project tree.
''' </summary>
Public Class AreawideExplorer
    Private COABDISFlag As Boolean = False
    Private COFlag As Boolean = False
    Private ABFlag As Boolean = False
    Private DISFlag As Boolean = False

    ''' <summary>
    ''' Registers this instance in GlobalForms first, then fills the grid and sets the filter label
    ''' so the label matches the globals the query just used.
    ''' </summary>
    Private Sub AreawideExplorer_Load(sender As Object, e As EventArgs) Handles Me.Load
        GlobalForms.AAreawideExplorer = Me

        GetAllRecords()
        FilterStatus()

    End Sub
    ''' <summary>
    ''' Builds two parallel queries: the aliased one feeds the grid, and the SELECT * one goes to
    ''' adeSQLstr. Example: aFilterON="Y", aYearON="Y", aYear=2015, aCOABDISON="Y", aCOON="N",
    ''' aCO=19 gives "... WHERE FACID=0 and DEV=0 AND YEAR=2015 AND CO=19 ORDER BY YEAR, PROID".
    ''' </summary>
    Sub GetAllRecords()
        Try
            Dim AllRecords As New DataTable
            Dim SQLString As String
            Dim RecordSQLString As String
            Dim conhit As OleDb.OleDbConnection
            Dim AreawideExplorerBindingSource As New Windows.Forms.BindingSource

            conhit = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            conhit.Open()

            If aFilterON = "Y" Then
                SQLString = "SELECT PROID AS [Process ID], PRDESC AS Description, CO AS County, AB AS [Air Basin], DIS AS District, Year FROM PROCESS WHERE FACID=0 and DEV=0"
                RecordSQLString = "SELECT * FROM PROCESS WHERE FACID=0 and DEV=0"

                ' YEAR and CO are appended unquoted as numbers, while AB and DIS are wrapped in
                ' single quotes as text.
                If aYearON = "Y" Then
                    SQLString = SQLString & " AND YEAR=" & aYear
                    RecordSQLString = RecordSQLString & " AND YEAR=" & aYear
                End If

                If aCOABDISON = "Y" Then

                    ' A per-field flag of "N" narrows the list to that one value; any other value
                    ' leaves the field unrestricted.
                    If aCOON = "N" Then
                        SQLString = SQLString & " AND CO=" & aCO
                        RecordSQLString = RecordSQLString & " AND CO=" & aCO
                    End If

                    If aABON = "N" Then
                        SQLString = SQLString & " AND AB='" & aAB & "'"
                        RecordSQLString = RecordSQLString & " AND AB='" & aAB & "'"
                    End If

                    If aDISON = "N" Then
                        SQLString = SQLString & " AND DIS='" & aDIS & "'"
                        RecordSQLString = RecordSQLString & " AND DIS='" & aDIS & "'"
                    End If

                End If
            Else
                ' Even with the filter off, only rows with FACID=0 and DEV=0 are listed.
                SQLString = "SELECT PROID AS [Process ID], PRDESC AS Description, CO AS County, AB AS [Air Basin], DIS AS District, Year FROM PROCESS WHERE FACID=0 AND DEV=0"
                RecordSQLString = "SELECT * FROM PROCESS WHERE FACID=0 AND DEV=0"
            End If

            ' ORDER BY is appended only after every WHERE condition, since conditions cannot
            ' follow it.
            SQLString = SQLString & " ORDER BY YEAR, PROID"
            RecordSQLString = RecordSQLString & " ORDER BY YEAR, PROID"
            ' adeSQLstr keeps the all-columns form of the same row set, so it matches what the
            ' grid shows.
            adeSQLstr = RecordSQLString

            Dim APIDAdapter As New OleDb.OleDbDataAdapter(SQLString, conhit)

            APIDAdapter.Fill(AllRecords)

            ' A new BindingSource replaces the grid's previous source on every load.
            AreawideExplorerBindingSource.DataSource = AllRecords
            DataGridView1.DataSource = AreawideExplorerBindingSource
            conhit.Close()

            ListItemsCount()

            DataGridView1.AutoResizeColumns()
        Catch ex As Exception

        End Try
    End Sub
    Sub ListItemsCount()

        StatusLabel.Text = "Number of Records: " & DataGridView1.Rows.Count
    End Sub
    ''' <summary>
    ''' Wired to KeyUp, so the search reruns after each keystroke has already changed the text.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyUp
        SearchDatabase()
    End Sub

    ''' <summary>
    ''' Same query flow as GetAllRecords, plus a LIKE match on PROID or PRDESC. Single quotes are
    ''' doubled so that, for example, O'Neil becomes O''Neil inside the literal. Empty text gives
    ''' '%%', which matches any non-null value.
    ''' </summary>
    Sub SearchDatabase()
        Dim AllRecords As New DataTable
        Dim SQLString As String
        Dim RecordSQLString As String
        Dim conhit As OleDb.OleDbConnection
        Dim AreawideExplorerBindingSource As New Windows.Forms.BindingSource
        Dim SearchText As String = Replace(ToolStripTextBox1.Text, "'", "''")

        conhit = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        conhit.Open()

        If aFilterON = "Y" Then
            ' The OR pair is parenthesised so that the filter conditions ANDed after it apply to
            ' both alternatives.
            SQLString = "SELECT PROID AS [Process ID], PRDESC AS Description, CO AS County, AB AS [Air Basin], DIS AS District, Year FROM PROCESS WHERE FACID=0 AND DEV=0 AND (PROID LIKE '%" & SearchText & "%' OR PRDESC LIKE '%" & SearchText & "%')"
            RecordSQLString = "SELECT * FROM PROCESS WHERE FACID=0 AND DEV=0 AND (PROID LIKE '%" & SearchText & "%' OR PRDESC LIKE '%" & SearchText & "%')"

            If aYearON = "Y" Then
                SQLString = SQLString & " AND YEAR=" & aYear
                RecordSQLString = RecordSQLString & " AND YEAR=" & aYear
            End If
            If aCOABDISON = "Y" Then

                If aCOON = "N" Then
                    SQLString = SQLString & " AND CO=" & aCO
                    RecordSQLString = RecordSQLString & " AND CO=" & aCO
                End If

                If aABON = "N" Then
                    SQLString = SQLString & " AND AB='" & aAB & "'"
                    RecordSQLString = RecordSQLString & " AND AB='" & aAB & "'"
                End If

                If aDISON = "N" Then
                    SQLString = SQLString & " AND DIS='" & aDIS & "'"
                    RecordSQLString = RecordSQLString & " AND DIS='" & aDIS & "'"
                End If

            End If
        Else
            SQLString = "SELECT PROID AS [Process ID], PRDESC AS Description, CO AS County, AB AS [Air Basin], DIS AS District, Year FROM PROCESS WHERE FACID=0 AND DEV=0 AND (PROID LIKE '%" & SearchText & "%' OR PRDESC LIKE '%" & SearchText & "%')"
            RecordSQLString = "SELECT * FROM PROCESS WHERE FACID=0 AND DEV=0 AND (PROID LIKE '%" & SearchText & "%' OR PRDESC LIKE '%" & SearchText & "%')"
        End If

        SQLString = SQLString & " ORDER BY YEAR, PROID"
        RecordSQLString = RecordSQLString & " ORDER BY YEAR, PROID"
        ' Updated on every search, so adeSQLstr follows the latest search rather than the last
        ' full load.
        adeSQLstr = RecordSQLString

        Dim APIDAdapter As New OleDb.OleDbDataAdapter(SQLString, conhit)

        APIDAdapter.Fill(AllRecords)

        AreawideExplorerBindingSource.DataSource = AllRecords
        DataGridView1.DataSource = AreawideExplorerBindingSource
        conhit.Close()

        ListItemsCount()

        DataGridView1.AutoResizeColumns()
        ListItemsCount()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        GetAllRecords()
    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Exports the selected rows to CSV. A blank FileName means the dialog was cancelled. Declining
    ''' an overwrite jumps back to Step1 with a fresh dialog. A replaced project file has its open
    ''' tab closed before it is rewritten. A new file is registered under OUTPUT, after being copied
    ''' into the project folder if it was saved elsewhere.
    ''' </summary>
    Private Sub CreateACSVFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateACSVFileToolStripMenuItem.Click
        Dim FilePathSelect As SaveFileDialog

Step1:  FilePathSelect = New SaveFileDialog

        If DataGridView1.SelectedRows.Count <> 0 Then

            FilePathSelect.Filter = "Comma-Separated Values (*.csv)|*.csv"
            FilePathSelect.DefaultExt = ".csv"
            FilePathSelect.Title = "Save as CSV"

            FilePathSelect.InitialDirectory = System.IO.Path.GetDirectoryName(ProjectPath)
            FilePathSelect.ShowDialog()

            If FilePathSelect.FileName = "" Then

            Else
                If ChkIfFileExistsInProject(FilePathSelect.FileName) = True Then
                    Select Case MsgBox("The file " & FilePathSelect.FileName & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning")
                        Case MsgBoxResult.Yes
                            TabPages.CloseOpenTab(FilePathSelect.FileName)
                            SaveCSVFile(FilePathSelect.FileName)

                        Case MsgBoxResult.No
                            GoTo Step1
                    End Select
                Else
                    SaveCSVFile(FilePathSelect.FileName)

                    If ChckIfFileSavedtoProjectDirectory(FilePathSelect.FileName) = True Then
                        AddNodeSaveAs("OUTPUT", FilePathSelect.FileName, False)
                    Else
                        FileCopyToProjectFolder(FilePathSelect.FileName)
                        AddNodeSaveAs("OUTPUT", FilePathSelect.FileName, False)
                    End If
                End If
            End If
        Else
            MsgBox("No records were selected.  Please select the records you want to export.", MsgBoxStyle.Information, "No Records Selected")
        End If
    End Sub

    ''' <summary>
    ''' Writes a header, then one line per selected row, walking SelectedRows from its last index to
    ''' 0. Columns 1, 3 and 4 are quoted. Example: 101, Dry cleaning, 19, SC, SC, 2015 becomes
    ''' 101,"Dry cleaning",19,"SC","SC",2015. StreamWriter(path) replaces any existing content.
    ''' </summary>
    Sub SaveCSVFile(ByVal Filename As String)
        Dim sline As String
        Dim FileWriter As System.IO.StreamWriter = New System.IO.StreamWriter(Filename)

        FileWriter.WriteLine("PROID,PRDESC,CO,AB,DIS,YEAR")

        For count As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            sline = DataGridView1.SelectedRows(count).Cells(0).Value & "," & Chr(34) & DataGridView1.SelectedRows(count).Cells(1).Value & Chr(34) & "," & DataGridView1.SelectedRows(count).Cells(2).Value & "," & Chr(34) & DataGridView1.SelectedRows(count).Cells(3).Value & Chr(34) & "," & Chr(34) & DataGridView1.SelectedRows(count).Cells(4).Value & Chr(34) & "," & DataGridView1.SelectedRows(count).Cells(5).Value
            FileWriter.WriteLine(sline)
        Next
        FileWriter.Close()
    End Sub

    ''' <summary>
    ''' The summary form opens modelessly with the "AREA" setting, and only when at least one row is
    ''' selected.
    ''' </summary>
    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        Dim NewEmissionSummary As New EmissionSummary

        If DataGridView1.SelectedRows.Count <> 0 Then
            NewEmissionSummary.WinSettings("AREA")
            NewEmissionSummary.Show()

        Else
            MsgBox("No records were selected.  Please select the records to display.", MsgBoxStyle.Information, "No Records Selected")
        End If

    End Sub

    ''' <summary>
    ''' Opens the filter form modelessly; this handler does not reload the grid itself.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Dim aFilter As New AreaFilter
        aFilter.Show()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If Me.DataGridView1.SelectedRows.Count <> 0 Then
            DeleteRecords()
            ListItemsCount()
        Else
            MsgBox("No records were selected.  Please select the records to delete.", MsgBoxStyle.Information, "No Records Selected")
        End If
    End Sub

    ''' <summary>
    ''' inc is rounded to an Integer and must lie in the bar's 0 to 100 range set in DeleteRecords,
    ''' or assigning Value throws.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GlobalForms.GProgress.ProgressBar1.Value = CInt(inc)
        GlobalForms.GProgress.Label1.Text = str
        GlobalForms.GProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then deletes each selected record through one connection and one
    ''' reused command. The delete runs first from PROCESS and then from EMISSION, keyed on PROID,
    ''' CO, AB, DIS and YEAR. The bound data row goes last, so the grid stays in step. Choosing No
    ''' changes nothing.
    ''' </summary>
    Sub DeleteRecords()
        Dim SQLString As String
        Dim myCommand As OleDb.OleDbCommand
        Dim conhit As OleDb.OleDbConnection
        Dim GProgress As ProgressBar = New ProgressBar
        Dim CurrentDelRecordCnt As Integer = 1
        Dim NumberOfDelRecords As Integer

        NumberOfDelRecords = Me.DataGridView1.SelectedRows.Count

        Select Case MsgBox("You are about to delete " & NumberOfDelRecords & " records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
            Case MsgBoxResult.Yes
                conhit = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
                myCommand = New OleDb.OleDbCommand
                myCommand.Connection = conhit
                myCommand.Connection.Open()

                GProgress.Show()
                GlobalForms.GProgress.Text = "Deleting Status"
                GlobalForms.GProgress.ProgressBar1.Maximum = 100
                GlobalForms.GProgress.ProgressBar1.Minimum = 0
                GlobalForms.GProgress.ProgressBar1.Value = 0
                GProgress.Refresh()

                ' Removing a row changes the selection, so the selected rows are taken into a list first.
                Dim Selected As New List(Of DataGridViewRow)(DataGridView1.SelectedRows.Cast(Of DataGridViewRow))
                ' Walks the list from the end so that deleting bound rows does not disturb the
                ' indexes still to visit.
                For count As Integer = Selected.Count - 1 To 0 Step -1
                    ' The bar restarts for each record and steps 0, 50 and 100 across its two
                    ' deletes, while the label carries the running count.
                    ProgressUpdate(0, "Deleting " & CurrentDelRecordCnt & " of " & NumberOfDelRecords & " Records")

                    SQLString = ""
                    ' OleDb binds ? placeholders by position, not by name, so the parameters must
                    ' be added in the order PROID, CO, AB, DIS, YEAR.
                    SQLString = "DELETE * FROM PROCESS WHERE"
                    SQLString = SQLString & " PROID=?"
                    SQLString = SQLString & " AND CO=?"
                    SQLString = SQLString & " AND AB=?"
                    SQLString = SQLString & " AND DIS=?"
                    SQLString = SQLString & " AND YEAR=?"

                    myCommand.CommandText = SQLString
                    SetDeleteParameters(myCommand, Selected(count))
                    myCommand.ExecuteNonQuery()

                    ProgressUpdate(50, "Deleting " & CurrentDelRecordCnt & " of " & NumberOfDelRecords & " Records")

                    SQLString = ""
                    ' The same five-part key removes the process's EMISSION rows, so no emissions
                    ' are left pointing at a deleted process.
                    SQLString = "DELETE * FROM EMISSION WHERE"
                    SQLString = SQLString & " PROID=?"
                    SQLString = SQLString & " AND CO=?"
                    SQLString = SQLString & " AND AB=?"
                    SQLString = SQLString & " AND DIS=?"
                    SQLString = SQLString & " AND YEAR=?"

                    myCommand.CommandText = SQLString
                    SetDeleteParameters(myCommand, Selected(count))
                    myCommand.ExecuteNonQuery()

                    ProgressUpdate(100, "Deleting " & CurrentDelRecordCnt & " of " & NumberOfDelRecords & " Records")

                    ' Its data item is deleted, which the grid follows: under Mono, Rows.Remove on a
                    ' bound grid leaves the data as it is and the rows shift onto others.
                    CType(Selected(count).DataBoundItem, DataRowView).Delete()

                    ' Counts from 1, so the label reads "Deleting 1 of N" for the first record.
                    CurrentDelRecordCnt = CurrentDelRecordCnt + 1
                Next

                GProgress.Close()

                conhit.Close()

                ' Reloads the project tree once, after all rows are gone, rather than once per
                ' record.
                LoadProjectTreeview()

                MsgBox("Finished", MsgBoxStyle.Information, "Records Deleted")

            Case MsgBoxResult.No

        End Select


    End Sub

    ''' <summary>
    ''' Clears the earlier values first, because one command is reused for both statements and every
    ''' row. Grid columns 0, 2, 3, 4 and 5 map to PROID, CO, AB, DIS and YEAR; the description
    ''' column 1 is not part of the key.
    ''' </summary>
    Private Sub SetDeleteParameters(ByVal cmd As OleDb.OleDbCommand, ByVal row As DataGridViewRow)
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@PROID", row.Cells(0).Value)
        cmd.Parameters.AddWithValue("@CO", row.Cells(2).Value)
        cmd.Parameters.AddWithValue("@AB", row.Cells(3).Value)
        cmd.Parameters.AddWithValue("@DIS", row.Cells(4).Value)
        cmd.Parameters.AddWithValue("@YEAR", row.Cells(5).Value)
    End Sub

    ''' <summary>
    ''' Any aFilterON value other than "Y" is reported as OFF, which matches how the queries treat
    ''' it.
    ''' </summary>
    Sub FilterStatus()
        If aFilterON = "Y" Then
            FilterS.Text = "Filter is ON"
        Else
            FilterS.Text = "Filter is OFF"
        End If
    End Sub

    ''' <summary>
    ''' Opens modally, so this form waits until the year copy dialog closes.
    ''' </summary>
    Private Sub CopyAllRecordsFromOneYearToAnotherToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyAllRecordsFromOneYearToAnotherToolStripMenuItem.Click
        Dim copyYear As New CopyYearAreawide

        copyYear.ShowDialog()
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        SearchDatabase()
    End Sub

    ''' <summary>
    ''' Opens the editor modally for CurrentRow when any row is selected, and for row 0 otherwise.
    ''' It passes the same five key columns, as strings, that SetDeleteParameters uses.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim AreaDataEntry As New AreaDataEntry
        Dim SelectedRow As Integer

        ' Returns early on an empty grid, since reading row 0 would otherwise fail.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("There are no areawide sources to edit.  Please click Add to create a new facility record.", MsgBoxStyle.Information, "No records detected")
            Exit Sub
        End If

        SelectedRow = DataGridView1.CurrentRow.Index

        If DataGridView1.SelectedRows.Count <> 0 Then
            AreaDataEntry.SetAlphaRecord(CStr(DataGridView1.Item(0, SelectedRow).Value), CStr(DataGridView1.Item(2, SelectedRow).Value), CStr(DataGridView1.Item(3, SelectedRow).Value), CStr(DataGridView1.Item(4, SelectedRow).Value), CStr(DataGridView1.Item(5, SelectedRow).Value))
            AreaDataEntry.SetNewRecord(False)
            AreaDataEntry.ShowDialog()
        Else
            AreaDataEntry.SetAlphaRecord(CStr(DataGridView1.Item(0, 0).Value), CStr(DataGridView1.Item(2, 0).Value), CStr(DataGridView1.Item(3, 0).Value), CStr(DataGridView1.Item(4, 0).Value), CStr(DataGridView1.Item(5, 0).Value))
            AreaDataEntry.SetNewRecord(False)
            AreaDataEntry.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The Delete key reaches the same confirmation prompt as the delete button.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
            ListItemsCount()
        End If
    End Sub

    ''' <summary>
    ''' Edit button: same row choice and editor call as the double-click handler.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim AreaDataEntry As New AreaDataEntry
        Dim SelectedRow As Integer

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("There are no areawide sources to edit.  Please click Add to create a new facility record.", MsgBoxStyle.Information, "No records detected")
            Exit Sub
        End If

        SelectedRow = DataGridView1.CurrentRow.Index

        If DataGridView1.SelectedRows.Count <> 0 Then
            AreaDataEntry.SetAlphaRecord(CStr(DataGridView1.Item(0, SelectedRow).Value), CStr(DataGridView1.Item(2, SelectedRow).Value), CStr(DataGridView1.Item(3, SelectedRow).Value), CStr(DataGridView1.Item(4, SelectedRow).Value), CStr(DataGridView1.Item(5, SelectedRow).Value))
            AreaDataEntry.SetNewRecord(False)
            AreaDataEntry.ShowDialog()
        Else
            AreaDataEntry.SetAlphaRecord(CStr(DataGridView1.Item(0, 0).Value), CStr(DataGridView1.Item(2, 0).Value), CStr(DataGridView1.Item(3, 0).Value), CStr(DataGridView1.Item(4, 0).Value), CStr(DataGridView1.Item(5, 0).Value))
            AreaDataEntry.SetNewRecord(False)
            AreaDataEntry.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Flags the editor for a new record before ShowDialog, so it opens without loading an existing
    ''' key.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        Dim AreaDataEntry As New AreaDataEntry

        AreaDataEntry.SetNewRecord(True)
        AreaDataEntry.NewRecordStarting(True)
        AreaDataEntry.ShowDialog()
    End Sub

    Private Sub CreateAUserDefinedListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateAUserDefinedListToolStripMenuItem.Click

    End Sub

    Private Sub ToolStripLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click
        ' Opens the searching topic from eim.chm in the application files folder.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "searchingforarecord.htm")
    End Sub
End Class
