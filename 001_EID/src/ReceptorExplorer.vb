' Lists receptor records from the RECEP table of a Jet (Access) database in a grid, and lets the
' user search them, export the selected rows to a pipe-delimited list file or a CSV file, delete
' them, or open them in edit dialogs. GetAllRecords and SearchDatabase each build two matching
' queries from shared filter flags: an aliased one that feeds the grid, and a SELECT * one that is
' stored in rdeSQLstr. The export, delete and edit handlers read grid cells by position (0 ID, 1
' name, 2 type, 3 group, 4 county, 5 air basin, 6 district, 7 X, 8 Y), so the column order of the
' aliased SELECT must not change. Each query or delete opens its own connection and closes it
' before returning.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms
Public Class ReceptorExplorer
    Dim COABDISFlag As Boolean = False
    Dim COFlag As Boolean = False
    Dim ABFlag As Boolean = False
    Dim DISFlag As Boolean = False

    Private Sub ReceptorExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Publishes this instance through RReceptorExplorer before the first query, then fills the
        ' grid and shows the filter state.
        RReceptorExplorer = Me
        GetAllRecords()
        FilterStatus()
    End Sub

    Sub FilterStatus()
        ' Only the exact value "Y" counts as on; any other value, empty included, shows OFF.
        If rFilterON = "Y" Then
            FilterS.Text = "Filter is ON"
        Else
            FilterS.Text = "Filter is OFF"
        End If
    End Sub

    Sub GetAllRecords()
        'Open Database Connection and Loads RECID, RECNAME, RECTYPE, RECGROUP, CO, AB, DIS 

        Dim dbconn As OleDbConnection
        Dim da As OleDbDataAdapter
        Dim sql As String
        Dim sqllist As String
        Dim tsource As New BindingSource
        Dim dt As New DataTable
        '
        dbconn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        dbconn.Open()

        ' "WHERE 1=1" lets each optional condition below be added with a plain " AND ...",
        ' whichever of them apply.
        If rFilterON = "Y" Then
            'Get all records for filter

            sql = "SELECT RECID AS [Receptor ID], RECNAME AS [Record Name], RECTYPE AS [Record Type], RECGROUP AS [Record Group], CO AS County, AB AS [Air Basin], DIS AS District, XWORK AS X, YWORK AS Y FROM RECEP WHERE 1=1"
            sqllist = "SELECT * FROM RECEP WHERE 1=1"
            ' The county, air basin and district conditions apply only when rCOABDISON is "Y".
            ' Each field is then restricted only when its own flag is "N"; any other value leaves
            ' that field open.
            If rCOABDISON = "Y" Then
                If rCOON = "N" Then
                    ' CO goes in unquoted, so rCO must already be numeric text. AB and DIS are
                    ' quoted with embedded single quotes doubled, so A'B becomes 'A''B'.
                    sql = sql & " AND CO=" & rCO
                    sqllist = sqllist & " AND CO=" & rCO
                End If
                If rABON = "N" Then
                    sql = sql & " AND AB='" & Replace(rAB, "'", "''") & "'"
                    sqllist = sqllist & " AND AB='" & Replace(rAB, "'", "''") & "'"
                End If
                If rDISON = "N" Then
                    sql = sql & " AND DIS='" & Replace(rDIS, "'", "''") & "'"
                    sqllist = sqllist & " AND DIS='" & Replace(rDIS, "'", "''") & "'"
                End If
            End If
        Else
            'Get all records
            sql = "SELECT RECID AS [Receptor ID], RECNAME AS [Record Name], RECTYPE AS [Record Type], RECGROUP AS [Record Group], CO AS County, AB AS [Air Basin], DIS AS District, XWORK AS X, YWORK AS Y FROM RECEP"
            sqllist = "SELECT * FROM RECEP"
        End If

        ' The same ORDER BY goes on both strings, so the grid and any consumer of rdeSQLstr see
        ' the rows in the same order.
        sql = sql & " ORDER BY RECGROUP, RECID"
        sqllist = sqllist & " ORDER BY RECGROUP, RECID"
        ' rdeSQLstr keeps the unaliased SELECT * form with the same WHERE clause as the grid
        ' query.
        rdeSQLstr = sqllist


        ' A new DataTable and BindingSource are bound on every call, which replaces the previous
        ' binding outright. The connection is opened first and is closed only after Fill.
        da = New OleDbDataAdapter(sql, dbconn)
        da.Fill(dt)
        tsource.DataSource = dt
        DataGridView1.DataSource = tsource
        dbconn.Close()

        'Tell how many records were selected
        ListItemsCount()
        DataGridView1.AutoResizeColumns()

    End Sub
    Sub ListItemsCount()
        ' The count comes from the grid rows, so it reflects whatever is bound after the latest
        ' query or delete.
        StatusLabel.Text = "Number of Records: " & DataGridView1.Rows.Count
    End Sub
    ''' <summary>
    ''' Although the handler is named KeyDown, it is wired to KeyUp. The search therefore runs after
    ''' each key is released, when the text box already holds the new character.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyUp
        SearchDatabase()
    End Sub

    Sub SearchDatabase()
        Dim dbconn As OleDbConnection
        Dim da As OleDbDataAdapter
        Dim sql As String
        Dim sqllist As String
        Dim tsource As New BindingSource
        Dim dt As New DataTable
        ' Single quotes are doubled once here, because searchText is pasted into four literals in
        ' each query.
        Dim searchText As String = Replace(ToolStripTextBox1.Text, "'", "''")
        '
        dbconn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        dbconn.Open()

        If rFilterON = "Y" Then
            'Get all records for filter, then search cells for items

            sql = "SELECT RECID AS [Receptor ID], RECNAME AS [Record Name], RECTYPE AS [Record Type], RECGROUP AS [Record Group], CO AS County, AB AS [Air Basin], DIS AS District, XWORK AS X, YWORK AS Y FROM RECEP WHERE (RECID LIKE '" & searchText & "' OR RECNAME LIKE '%" & searchText & "%' OR RECTYPE LIKE '%" & searchText & "%' OR RECGROUP LIKE '%" & searchText & "%')"
            ' The OR group is in parentheses, so the AND conditions added below restrict the whole
            ' search rather than only its last term.
            sqllist = "SELECT * FROM RECEP WHERE (RECID LIKE '" & searchText & "' OR RECNAME LIKE '%" & searchText & "%' OR RECTYPE LIKE '%" & searchText & "%' OR RECGROUP LIKE '%" & searchText & "%')"
            If rCOABDISON = "Y" Then
                If rCOON = "N" Then
                    sql = sql & " AND CO=" & rCO
                    sqllist = sqllist & " AND CO=" & rCO
                End If
                If rABON = "N" Then
                    sql = sql & " AND AB='" & Replace(rAB, "'", "''") & "'"
                    sqllist = sqllist & " AND AB='" & Replace(rAB, "'", "''") & "'"
                End If
                If rDISON = "N" Then
                    sql = sql & " AND DIS='" & Replace(rDIS, "'", "''") & "'"
                    sqllist = sqllist & " AND DIS='" & Replace(rDIS, "'", "''") & "'"
                End If
            End If
        Else
            'Get all records and search
            sql = "SELECT RECID AS [Receptor ID], RECNAME AS [Record Name], RECTYPE AS [Record Type], RECGROUP AS [Record Group], CO AS County, AB AS [Air Basin], DIS AS District, XWORK AS X, YWORK AS Y FROM RECEP WHERE (RECID LIKE '" & searchText & "' OR RECNAME LIKE '%" & searchText & "%' OR RECTYPE LIKE '%" & searchText & "%' OR RECGROUP LIKE '%" & searchText & "%')"
            sqllist = "SELECT * FROM RECEP WHERE (RECID LIKE '" & searchText & "' OR RECNAME LIKE '%" & searchText & "%' OR RECTYPE LIKE '%" & searchText & "%' OR RECGROUP LIKE '%" & searchText & "%')"
        End If

        sql = sql & " ORDER BY RECGROUP, RECID"
        sqllist = sqllist & " ORDER BY RECGROUP, RECID"
        rdeSQLstr = sqllist


        da = New OleDbDataAdapter(sql, dbconn)
        da.Fill(dt)
        tsource.DataSource = dt
        DataGridView1.DataSource = tsource
        dbconn.Close()

        'Tell how many records were selected
        ListItemsCount()

        DataGridView1.AutoResizeColumns()

    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        GetAllRecords()
    End Sub
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        DataGridView1.SelectAll()
    End Sub


    Private Sub CreateAUserDefinedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateAUserDefinedListToolStripMenuItem.Click
' Answering No to the overwrite question jumps back here, which creates a new dialog and checks
' the selection again.
pick:
        Dim SaveFileAs As New SaveFileDialog

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("No records were selected.  Please select the records you want to export.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Records Selected")
        Else
            SaveFileAs.Filter = "HARP Receptor List (*.rec)|*.rec"
            SaveFileAs.DefaultExt = ".rec"
            SaveFileAs.Title = "Save List"
            ' The dialog's own overwrite prompt is off. Only files already in the project get a
            ' question, and any other existing file is overwritten by the StreamWriter without
            ' asking.
            SaveFileAs.OverwritePrompt = False
            SaveFileAs.InitialDirectory = System.IO.Path.GetDirectoryName(ProjectPath)
            SaveFileAs.ShowDialog()
            ' Cancelling leaves FileName empty, which skips to the end.
            If SaveFileAs.FileName = "" Then GoTo generr
            ' A file that is already in the project has its open tab closed before it is
            ' rewritten. No tree node is added for it, because one already exists.
            If ChkIfFileExistsInProject(SaveFileAs.FileName) = True Then
                Dim ans As MsgBoxResult = MsgBox("The file " & SaveFileAs.FileName & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning")
                If ans = vbYes Then
                    CloseOpenTab(SaveFileAs.FileName)
                    SaveListFile(SaveFileAs.FileName)
                Else
                    GoTo pick
                End If
            Else
                SaveListFile(SaveFileAs.FileName)
                ' A file saved outside the project directory is copied into the project folder
                ' before it gets a LIST node.
                If ChckIfFileSavedtoProjectDirectory(SaveFileAs.FileName) = True Then
                    AddNodeSaveAs("LIST", SaveFileAs.FileName, False)
                Else
                    FileCopyToProjectFolder(SaveFileAs.FileName)
                    AddNodeSaveAs("LIST", SaveFileAs.FileName, False)
                End If

            End If
        End If
generr:
    End Sub

    Sub SaveListFile(ByVal Filename As String)
        ' The StreamWriter constructor overwrites an existing file.
        Dim swERR As New System.IO.StreamWriter(Filename)
        ' Three header lines come first: the type marker, a note line and the field names. Each
        ' row written below follows the field order given in the third line.
        swERR.WriteLine("RECEPTOR")
        swERR.WriteLine("note about this receptor list")
        swERR.WriteLine("recid|co|ab|dis|recgroup|recname")
        ' Walks SelectedRows from the last index to the first. Fields are mapped from cells 0, 4,
        ' 5, 6, 3 and 1 to match the header order, and values are written without escaping.
        For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            Dim s As String = DataGridView1.SelectedRows(i).Cells(0).Value & "|" & DataGridView1.SelectedRows(i).Cells(4).Value & "|" & DataGridView1.SelectedRows(i).Cells(5).Value & "|" & DataGridView1.SelectedRows(i).Cells(6).Value & "|" & DataGridView1.SelectedRows(i).Cells(3).Value & "|" & DataGridView1.SelectedRows(i).Cells(1).Value
            swERR.WriteLine(s)
        Next

        swERR.Close()
    End Sub

    ''' <summary>
    ''' Same flow as the list export, except that the dialog keeps its default overwrite prompt for
    ''' files outside the project, and the new node is of type OUTPUT.
    ''' </summary>
    Private Sub CreateACSVFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateACSVFileToolStripMenuItem.Click
pick:
        Dim SaveFileAs As New SaveFileDialog

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("No records were selected.  Please select the records you want to export.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Records Selected")
        Else
            SaveFileAs.Filter = "Comma-Separated Values (*.csv)|*.csv"
            SaveFileAs.DefaultExt = ".csv"
            SaveFileAs.Title = "Save as CSV"
            SaveFileAs.InitialDirectory = System.IO.Path.GetDirectoryName(ProjectPath)
            SaveFileAs.ShowDialog()
            If SaveFileAs.FileName = "" Then GoTo generr
            If ChkIfFileExistsInProject(SaveFileAs.FileName) = True Then
                Dim ans As MsgBoxResult = MsgBox("The file " & SaveFileAs.FileName & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning")
                If ans = vbYes Then
                    CloseOpenTab(SaveFileAs.FileName)
                    SaveCSVFile(SaveFileAs.FileName)
                Else
                    GoTo pick
                End If
            Else
                SaveCSVFile(SaveFileAs.FileName)
                If ChckIfFileSavedtoProjectDirectory(SaveFileAs.FileName) = True Then
                    AddNodeSaveAs("OUTPUT", SaveFileAs.FileName, False)
                Else
                    FileCopyToProjectFolder(SaveFileAs.FileName)
                    AddNodeSaveAs("OUTPUT", SaveFileAs.FileName, False)
                End If

            End If
        End If
generr:
    End Sub

    Sub SaveCSVFile(ByVal Filename As String)
        Dim swERR As New System.IO.StreamWriter(Filename)
        swERR.WriteLine("RECID,RECNAME,RECTYPE,RECGROUP,CO,AB,DIS,XWORK,YWORK")
        For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            ' The text fields (name, type, group, air basin, district) are wrapped in double
            ' quotes after CsvText doubles any quotes inside them. ID, county, X and Y are written
            ' bare. A name such as say "hi" becomes "say ""hi""".
            Dim s As String = DataGridView1.SelectedRows(i).Cells(0).Value & "," & Chr(34) & CsvText(DataGridView1.SelectedRows(i).Cells(1).Value) & Chr(34) & "," & Chr(34) & CsvText(DataGridView1.SelectedRows(i).Cells(2).Value) & Chr(34) & "," & Chr(34) & CsvText(DataGridView1.SelectedRows(i).Cells(3).Value) & Chr(34) & "," & DataGridView1.SelectedRows(i).Cells(4).Value & "," & Chr(34) & CsvText(DataGridView1.SelectedRows(i).Cells(5).Value) & Chr(34) & "," & Chr(34) & CsvText(DataGridView1.SelectedRows(i).Cells(6).Value) & Chr(34) & "," & DataGridView1.SelectedRows(i).Cells(7).Value & "," & DataGridView1.SelectedRows(i).Cells(8).Value
            swERR.WriteLine(s)
        Next

        swERR.Close()

    End Sub

    Private Function CsvText(ByVal v As Object) As String
        ' Concatenating with "" turns a Nothing cell into an empty string before Replace is
        ' called.
        Return CStr(v & "").Replace(Chr(34), Chr(34) & Chr(34))
    End Function



    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' The filter form opens modeless, and nothing here reloads the grid after it closes.
        Dim fstatus As New ReceptorFilter
        fstatus.Show()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("No records were selected.  Please select the records to delete.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Records Selected")
        Else
            DeleteRecords()
            ' The count is refreshed after the delete, whether or not the user confirmed.
            ListItemsCount()
        End If
    End Sub
    ''' <summary>
    ''' Under Option Strict Off, inc is converted to the bar's Integer value, so it must stay within
    ''' the 0 to 100 range that DeleteRecords sets.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GProgress.ProgressBar1.Value = inc
        GProgress.Label1.Text = str
        GProgress.Refresh()
    End Sub

    Sub DeleteRecords()
        Dim sdSQL As String
        Dim ldtbConnection As OleDb.OleDbConnection
        Dim ldtbCommand As OleDbCommand
        Dim ProgressForm As New ProgressBar
        Dim counter As Integer = 1

        ' The selection size is taken before anything is removed, and it stays fixed in the
        ' confirmation and progress messages.
        Dim i As Integer = DataGridView1.SelectedRows.Count

        If MsgBox("You are about to delete " & i & " records.  Are you sure you want to proceed?", vbYesNo, "Warning") = MsgBoxResult.Yes Then

            ldtbConnection = New System.Data.OleDb.OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & ""))

            ldtbCommand = New OleDb.OleDbCommand
            ldtbCommand.Connection = ldtbConnection
            Try
            ' Opening inside Try means the Finally block closes the progress form and the
            ' connection even when a delete throws. The exception still propagates, which skips
            ' the tree reload and the Finished message.
            ldtbCommand.Connection.Open()
            ProgressForm.Show()
            GProgress.Text = "Deleting Status"

            GProgress.ProgressBar1.Maximum = 100
            GProgress.ProgressBar1.Minimum = 0
            GProgress.ProgressBar1.Value = 0
            ProgressForm.Refresh()

            ' Each pass removes its row from the grid, and removing a row changes the selection, so
            ' the selected rows are taken into a list first and each pass reads its row from there.
            Dim Selected As New List(Of DataGridViewRow)(DataGridView1.SelectedRows.Cast(Of DataGridViewRow))
            ' Indexes the snapshot from its end down to 0, and counter numbers each pass from 1.
            For j = Selected.Count - 1 To 0 Step -1

                ' The bar shows 0 before each row's delete and 100 after it, so it tracks a single
                ' record rather than the overall progress.
                ProgressUpdate(0, "Deleting " & counter & " of " & i & " Records")

                sdSQL = ""

                ' A row is matched on ID, group, county, air basin and district together, so only
                ' records agreeing on all five are removed. DELETE * is the Jet form of the
                ' statement.
                sdSQL = "DELETE * FROM RECEP WHERE"
                sdSQL = sdSQL & " RECID=?"

                sdSQL = sdSQL & " AND RECGROUP=?"

                sdSQL = sdSQL & " AND CO=?"

                sdSQL = sdSQL & " AND AB=?"

                sdSQL = sdSQL & " AND DIS=?"

                ldtbCommand.CommandText = sdSQL
                ' The command is reused, so its parameters are cleared on each pass. OLE DB binds
                ' ? markers by position, so the AddWithValue calls must stay in the same order as
                ' the markers; the names given are not used for matching.
                ldtbCommand.Parameters.Clear()
                ldtbCommand.Parameters.AddWithValue("RECID", Selected(j).Cells(0).Value)
                ldtbCommand.Parameters.AddWithValue("RECGROUP", Selected(j).Cells(3).Value)
                ldtbCommand.Parameters.AddWithValue("CO", Selected(j).Cells(4).Value)
                ldtbCommand.Parameters.AddWithValue("AB", Selected(j).Cells(5).Value)
                ldtbCommand.Parameters.AddWithValue("DIS", Selected(j).Cells(6).Value)
                ldtbCommand.ExecuteNonQuery()

                ProgressUpdate(100, "Deleting " & counter & " of " & i & " Records")

                ' Its data item is deleted, which the grid follows: under Mono, Rows.Remove on a
                ' bound grid leaves the data as it is and the rows shift onto others.
                CType(Selected(j).DataBoundItem, DataRowView).Delete()

                counter = counter + 1

            Next

            Finally
                ProgressForm.Close()
                ldtbConnection.Close()
            End Try
            ' The project tree is reloaded once, after all rows are done. If the user declines,
            ' nothing is deleted and no message is shown.
            LoadProjectTreeview()
            MsgBox("Finished", vbOKOnly + vbInformation, "Records Deleted")
        End If

    End Sub

    Private Sub CopyASingleReceptorRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyASingleReceptorRecordToolStripMenuItem.Click
        Dim DuplicateReceptor As New DuplicateReceptor
        ' The duplicate dialog opens only when at least one row is selected.
        If DataGridView1.SelectedRows.Count <> 0 Then
            DuplicateReceptor.ShowDialog()
        Else
            MsgBox("A record was not selected.  Please select a records to duplicate.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Record Selected")
        End If

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        SearchDatabase()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim Rewrite As New RecDataEntry
        Dim i As Integer

        ' The grid must have rows before CurrentRow is read. If rows are selected, the current row
        ' is edited; otherwise row 0 is used.
        If DataGridView1.Rows.Count <> 0 Then
            i = DataGridView1.CurrentRow.Index
            If DataGridView1.SelectedRows.Count <> 0 Then
                ' The record key is passed as ID, county, air basin, district and group, taken
                ' from cells 0, 4, 5, 6 and 3. SetNewRecord(False) marks the dialog as editing an
                ' existing record.
                Rewrite.SetAlphaRecord(DataGridView1.Item(0, i).Value, DataGridView1.Item(4, i).Value, DataGridView1.Item(5, i).Value, DataGridView1.Item(6, i).Value, DataGridView1.Item(3, i).Value)
                Rewrite.SetNewRecord(False)
                Rewrite.ShowDialog()
            Else
                Rewrite.SetAlphaRecord(DataGridView1.Item(0, 0).Value, DataGridView1.Item(4, 0).Value, DataGridView1.Item(5, 0).Value, DataGridView1.Item(6, 0).Value, DataGridView1.Item(3, 0).Value)
                Rewrite.SetNewRecord(False)
                Rewrite.ShowDialog()
            End If

        Else
            MsgBox("There are no receptors to edit.  Please click Add to create a new receptor record.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "No records detected")
        End If

    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Delete goes straight to DeleteRecords, which asks for confirmation with the current
        ' selection count.
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
            ListItemsCount()
        End If
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim NewReceptor As New RecDataEntry
        ' Both flags are set to True before the dialog is shown, and no key is passed, because no
        ' grid row is involved.
        NewReceptor.SetNewRecord(True)
        NewReceptor.NewRecordStarting(True)
        NewReceptor.ShowDialog()

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim EditRecord As New RecDataEntry
        Dim i As Integer

        ' Same lookup as the double-click handler: the current row if any row is selected,
        ' otherwise row 0.
        If DataGridView1.Rows.Count <> 0 Then
            i = DataGridView1.CurrentRow.Index
            If DataGridView1.SelectedRows.Count <> 0 Then
                EditRecord.SetAlphaRecord(DataGridView1.Item(0, i).Value, DataGridView1.Item(4, i).Value, DataGridView1.Item(5, i).Value, DataGridView1.Item(6, i).Value, DataGridView1.Item(3, i).Value)
                EditRecord.SetNewRecord(False)
                EditRecord.ShowDialog()
            Else
                EditRecord.SetAlphaRecord(DataGridView1.Item(0, 0).Value, DataGridView1.Item(4, 0).Value, DataGridView1.Item(5, 0).Value, DataGridView1.Item(6, 0).Value, DataGridView1.Item(3, 0).Value)
                EditRecord.SetNewRecord(False)
                EditRecord.ShowDialog()
            End If

        Else
            MsgBox("There are no receptors to edit.  Please click Add to create a new receptor record.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "No records detected")
        End If

    End Sub


    Private Sub ToolStripLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel2.Click
        ' Opens the searching topic in eim.chm, which is looked for in the folder returned by
        ' AppFilesPath.
        Help.ShowHelp(Me, AppFilesPath() + "\eim.chm", HelpNavigator.Topic, "searchingforarecord.htm")
    End Sub
End Class
