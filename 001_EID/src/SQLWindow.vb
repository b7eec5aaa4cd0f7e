' A query results window that runs the SQL in GlobalVariables.QuerySQL against one of two Jet
' database files and binds the rows to a grid. Loading the form runs RunQuery at once, so
' SetPrimaryDatabase must be called before the form is shown for its choice to take effect. The
' toolbar button writes the visible grid contents to a CSV file through WriteCSVFile. The Delete
' key removes selected rows from the grid only.
Imports System.Data.OleDb

Public Class SQLWindow
    ''' <summary>
    ''' Stays 0 unless SetPrimaryDatabase changes it, so by default the query reads CDatabase.
    ''' </summary>
    Dim Lookin As Integer

    Private Sub QueryWindow_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Setting window text to query name
        Me.Text = GlobalVariables.QueryName

        'Run query
        RunQuery()
    End Sub

    ''' <summary>
    ''' Only sets the choice; if called after Load, RunQuery must be called again to reload the
    ''' grid.
    ''' </summary>
    Public Sub SetPrimaryDatabase(Value As Integer)
        Lookin = Value
    End Sub

    Public Sub RunQuery()
        Try
            Dim dt As New DataTable
            Dim cnadodb As OleDbConnection
            Dim sourceConn As OleDbConnection
            Dim sql As Object

            Dim bs As New BindingSource
            If Lookin = 0 Then

                cnadodb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & (GlobalVariables.CDatabase) & "")
                sourceConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & (GlobalVariables.CCEIDARSUtilityTables) & "")

                ' Both files are opened, and Finally closes both even when Fill throws; the
                ' exception then reaches the outer Catch as a message box.
                Try
                sourceConn.Open()
                cnadodb.Open()
                sql = GlobalVariables.QuerySQL

                ' The adapter uses cnadodb, which in this branch points at CDatabase.
                Dim sqlA As New OleDbDataAdapter(CStr(sql), cnadodb)
                sqlA.Fill(dt)
                bs.DataSource = dt
                DataGridView1.DataSource = bs
                Finally
                sourceConn.Close()
                cnadodb.Close()
                End Try
            Else
                Dim sourceConn2 As OleDbConnection
                sourceConn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & (GlobalVariables.CDatabase) & "")

                cnadodb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & (GlobalVariables.CCEIDARSUtilityTables) & "")

                Try
                sourceConn2.Open()
                cnadodb.Open()
                sql = GlobalVariables.QuerySQL

                ' Here cnadodb points at the utility tables file, so any nonzero Lookin queries
                ' that file instead.
                Dim sqlA As New OleDbDataAdapter(CStr(sql), cnadodb)
                sqlA.Fill(dt)
                bs.DataSource = dt
                DataGridView1.DataSource = bs
                Finally
                sourceConn2.Close()
                cnadodb.Close()
                End Try
            End If

            ' If the grid allows adding rows, RowCount also counts the blank new row.
            StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        'Export query to *.CSV file 
        '-----------------------------------------------------------
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Comma-Separated Values (*.csv)|*.csv"
        sfd.DefaultExt = ".csv"
        sfd.Title = "Save as CSV"
        sfd.InitialDirectory = IO.Path.GetDirectoryName(GlobalVariables.ProjectPath) & "\Outputs"
        sfd.ShowDialog()

        ' A cancelled dialog leaves FileName empty, since the ShowDialog result is not checked.
        If sfd.FileName = "" Then
            Exit Sub
        End If

        ' Overwriting an existing file only rewrites it; the project node, ListFile and window text
        ' change only for a new file.
        If System.IO.File.Exists(sfd.FileName) Then
            Kill(sfd.FileName)
            WriteCSVFile(Me.DataGridView1, sfd.FileName)
        Else
            WriteCSVFile(Me.DataGridView1, sfd.FileName)
            'AddNodes
            Project.AddNodeSaveAs("QUERYOUT", sfd.FileName, False)
            GlobalVariables.ListFile = sfd.FileName

            'Set the results window's text to the file name
            Me.Text = IO.Path.GetFileName(sfd.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Each visible column or cell is prefixed with a comma and the leading comma is cut off, so
    ''' visible columns A and B give ",A,B", which becomes "A,B". Commas inside cell values are
    ''' removed rather than quoted, so "1,200" is written as 1200. Header text keeps its commas.
    ''' </summary>
    Public Sub WriteCSVFile(ByVal dgv As DataGridView, ByVal Filename As String)
        Dim myWriter As System.IO.StreamWriter = New System.IO.StreamWriter(Filename)
        Dim myHeader As String = ""
        Dim column As DataGridViewColumn
        Dim row As DataGridViewRow
        Dim cell As DataGridViewCell

        For Each column In dgv.Columns
            If column.Visible Then
                myHeader &= "," & column.HeaderText
            End If
        Next

        If myHeader.StartsWith(",") Then myHeader = myHeader.Substring(1, myHeader.Length - 1)

        myWriter.WriteLine(myHeader)

        Dim txtLine As String = ""
        For Each row In dgv.Rows
            For Each cell In row.Cells
                If cell.Visible Then
                    txtLine &= "," & cell.FormattedValue.ToString.Replace(",", "")
                End If
            Next
            If txtLine.StartsWith(",") Then txtLine = txtLine.Substring(1, txtLine.Length - 1)

            myWriter.WriteLine(txtLine)

            ' Reset so each row starts a fresh line.
            txtLine = ""
        Next

        myWriter.Close()
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' The count shown is the selected rows; only the grid's copy of the rows is removed.
            If MsgBox("You are about to delete " & DataGridView1.SelectedRows.Count & " records.  This will not delete the records in the database.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                DeleteSelectedRows(DataGridView1)

                ' Recounted because the deletion changes the row total shown at load.
                StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
            End If
        End If
    End Sub

End Class
