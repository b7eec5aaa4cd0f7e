' Shows the multipathway pollutants from the health table with any factor saved in the
' PollutantFactor table, and lets only the factor column be edited. Load fills a DataTable through
' a BindingSource into the grid. DataChanged looks at the row states of that table to decide
' whether Save2DB should run. Save2DB is called on close, before export and from the menu, and
' rewrites the whole PollutantFactor table from the grid. Export writes the grid rows to a
' pipe-delimited .plf file and registers it in the project.
Imports System.Data.OleDb
Imports System.IO

Public Class PollutantFactors
    ''' <summary>
    ''' Holds the query result; the grid edits these rows, so their RowState tracks unsaved changes.
    ''' </summary>
    Dim Dtpolfact As New DataTable
    Dim sourcePolfact As New BindingSource

    Public Sub UpdateStatusBar()
        ' Counts grid rows, not table rows.
        Dim cnt As Integer = DataGridView1.Rows.Count()
        StatusLabel1.Text = "Record Count: " & cnt
    End Sub

    Private Sub PollutantFactors_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DataChanged() Then
            If MsgBox("Data has been modified.  Do you want to save your changes to the database before closing?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                Save2DB()
            End If
        End If
    End Sub
    Private Sub PollutantFactors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cnAccess As OleDbConnection
        Dim cnAccess2 As OleDbConnection
        Dim sql As String = ""

        Try
            Dtpolfact.Clear()
            cnAccess2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cnAccess2.Open()
            ' The query runs on the health database connection but joins the PollutantFactor table
            ' by naming the CDatabase file inside brackets in the SQL.
            cnAccess = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HealthDatabase + ";Jet OLEDB:Database Password=" + HDBPassword + ";")
            cnAccess.Open()
            sql = BuildPollutantFactorSQL()
            Dim DA As New OleDbDataAdapter(sql, cnAccess)
            DA.Fill(Dtpolfact)
            sourcePolfact.DataSource = Dtpolfact
            DataGridView1.DataSource = sourcePolfact
            cnAccess.Close()
            cnAccess2.Close()
        Catch ex As Exception
            MsgBox("Failed displaying multipathway pollutant factors: " & ex.ToString)
            UpdateStatusBar()
            Exit Sub
        End Try
        UpdateStatusBar()
        ' Only column 2 (Pollutant Factor) stays editable; the Flag column is hidden but still
        ' saved and exported.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Visible = False


    End Sub
    Public Function BuildPollutantFactorSQL() As String
        Dim sql As String = ""
        sql = "SELECT " & HealthTable & ".POL AS [Pollutant ID], "
        sql &= HealthTable & ".POLABBREV AS [Abbrevated Name], "
        ' Flag is a literal blank column, so it is a single space unless edited elsewhere.
        sql &= "PollutantFactor.polfactor AS [Pollutant Factor], ' ' AS Flag "
        ' The left join keeps every multipathway pollutant even when no factor has been saved, in
        ' which case Pollutant Factor is null.
        sql &= "From " & HealthTable & " Left Join [" & CDatabase & "].PollutantFactor on "
        sql &= HealthTable & ".pol = PollutantFactor.pol "
        sql &= "Where " & HealthTable & ".IsMultipathway = true "
        sql &= "Order by " & HealthTable & ".POL"

        Return sql
    End Function
    Private Sub ExportToAFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToAFileToolStripMenuItem.Click
        Dim SFD As New SaveFileDialog
        ' Offers to save edits to the database first; declining still exports the grid as it
        ' stands.
        CheckSave()
        SFD.Filter = "HARP Pollutant Factor List (*.plf)|*.plf"
        SFD.DefaultExt = ".plf"
        SFD.Title = "Save List"
        SFD.InitialDirectory = Path.GetDirectoryName(ProjectPath)
        SFD.RestoreDirectory = True
        SFD.ShowDialog()
        ' An empty FileName means the dialog was cancelled, so nothing is written.
        If SFD.FileName <> "" Then
            If File.Exists(SFD.FileName) Then File.Delete(SFD.FileName)
            ExportList(SFD.FileName)
            ' A file outside the project directory is copied in. On a name clash, the user is
            ' asked before replacing, and no new node is added because one already exists. A file
            ' inside the directory only gets a node if it isn't already listed.
            If Not ChckIfFileSavedtoProjectDirectory(SFD.FileName) Then
                If ChkIfFileExistsInProject(SFD.FileName) Then
                    If MsgBox("The filename " & Path.GetFileName(SFD.FileName) & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
                        FileCopyToProjectFolder(SFD.FileName)
                    End If
                Else
                    FileCopyToProjectFolder(SFD.FileName)
                    AddNodeSaveAs("LIST", SFD.FileName, False)
                End If
            Else
                If Not ChkIfFileExistsInProject(SFD.FileName) Then
                    AddNodeSaveAs("LIST", SFD.FileName, False)
                End If
            End If

        End If
    End Sub
    Private Sub CheckSave()
        If DataChanged() Then
            If MsgBox("Data has been modified.  You need to save the data first if you want to use it.  Save now?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                Save2DB()
            End If
        End If
    End Sub
    Private Sub ExportList(Filename As String)
        Dim pol As String
        Dim sw As New StreamWriter(Filename)
        ' Three header lines come before the rows, and each row's four cells are joined with "|",
        ' for example "pol|abbrev|factor|flag".
        sw.WriteLine("POLLUTANT FACTOR")
        sw.WriteLine("Note about this pollutant factor list")
        sw.WriteLine("pol|polabbrev|polfactor|flag")
        For i = 0 To DataGridView1.Rows.Count() - 1
            pol = DataGridView1.Rows(i).Cells(0).Value & "|" & DataGridView1.Rows(i).Cells(1).Value & "|" & DataGridView1.Rows(i).Cells(2).Value & "|" & DataGridView1.Rows(i).Cells(3).Value
            sw.WriteLine(pol)
        Next
        sw.Close()
    End Sub
    Private Sub SaveToDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToDatabaseToolStripMenuItem.Click
        If DataChanged() Then
            Save2DB()
        End If
    End Sub

    'Function to check if there is any changed data in the datagridview
    Private Function DataChanged() As Boolean
        ' Commits any in-progress cell edit so that it shows up in the row states below.
        DataGridView1.EndEdit()
        sourcePolfact.EndEdit()
        For Each r As DataRow In Dtpolfact.Rows
            ' Only modified rows count; added or deleted rows are not checked.
            If r.RowState = DataRowState.Modified Then Return True
        Next
        Return False
    End Function

    Private Sub Save2DB()
        Dim ocmd As New OleDbCommand
        Dim cnAccess As OleDbConnection
        Dim sql As String
        Try
            cnAccess = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cnAccess.Open()
            ocmd.Connection = cnAccess
            ' Every existing row is removed, and the grid contents then become the whole table.
            ocmd.CommandText = "DELETE * FROM POLLUTANTFACTOR"
            ocmd.ExecuteNonQuery()
            For i As Integer = 0 To DataGridView1.Rows.Count() - 1
                ' OleDb placeholders are positional, so the parameters must be added in the
                ' table's column order: pol, polabbrev, polfactor, flag.
                sql = "INSERT INTO POllUTANTFACTOR VALUES (?, ?, ?, ?) "
                ocmd.Parameters.Clear()
                ocmd.Parameters.AddWithValue("@pol", DataGridView1.Rows(i).Cells(0).Value)
                ocmd.Parameters.AddWithValue("@polabbrev", DataGridView1.Rows(i).Cells(1).Value.ToString)
                ' A blank factor, such as a pollutant from the left join with no saved value, is
                ' stored as 1.
                If DataGridView1.Rows(i).Cells(2).Value.ToString = "" Then
                    ocmd.Parameters.AddWithValue("@polfactor", 1)
                Else
                    ocmd.Parameters.AddWithValue("@polfactor", DataGridView1.Rows(i).Cells(2).Value)
                End If
                ocmd.Parameters.AddWithValue("@flag", DataGridView1.Rows(i).Cells(3).Value.ToString)
                ocmd.CommandText = sql
                ocmd.ExecuteNonQuery()
            Next
            cnAccess.Close()
            MsgBox("Data saved to PollutantFactor table successfully.")
            ' Resets all row states to Unchanged, so DataChanged returns False until the next
            ' edit.
            Dtpolfact.AcceptChanges()
        Catch ex As Exception
            MsgBox("Failed saving pollutant factors to PollutantFactor table: " & ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        Dim strHeaderName As String = DataGridView1.Columns(e.ColumnIndex).HeaderText
        ' Empty input passes validation and is later saved as 1.
        If e.FormattedValue.ToString <> "" Then
            If strHeaderName.Equals("Pollutant Factor") Then
                If Not IsNumeric(e.FormattedValue.ToString) Then
                    MessageBox.Show("This field only accepts numeric values.", "Input Error")
                    ' Non-numeric input resets the cell to "1", and cancelling keeps the user in
                    ' the cell.
                    DataGridView1.CurrentCell.Value = "1"
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
End Class
