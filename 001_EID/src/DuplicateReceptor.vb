' Copies the receptor row selected in RReceptorExplorer's grid into a new RECEP row with a
' different RECID. On load, GetNextID proposes that ID from the database, and Button1_Click checks
' the typed value, drives the GProgress form and calls CopyRecord. CopyRecord records its outcome
' in the CopyStopped field, which the click handler reads to decide whether to refresh and close.
' Every method reads the grid's current row again, using columns 0, 3, 4, 5 and 6 as RECID,
' RECGROUP, CO, AB and DIS, so the selection must stay the same from load to copy.
Imports System.Data.OleDb

Public Class DuplicateReceptor
    ''' <summary>
    ''' CopyRecord resets this to False on entry and sets it to True only when the target key
    ''' already exists.
    ''' </summary>
    Private CopyStopped As Boolean

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub DuplicateReceptor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TextBox2.Text = GetNextID().ToString
    End Sub

    ''' <summary>
    ''' CInt rounds inc, and the result must fall inside ProgressBar1's Minimum to Maximum range,
    ''' which Button1_Click sets to 0 to 100; a value outside that range makes the assignment throw.
    ''' </summary>
    Public Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GProgress.ProgressBar1.Value = CInt(inc)
        GProgress.Label1.Text = str
        GProgress.Refresh()
    End Sub

    Public Function GetNextID() As Integer
        ' If the grid has no current row, CurrentRow is Nothing and this line throws.
        Dim row As Integer = RReceptorExplorer.DataGridView1.CurrentRow.Index
        Dim con As OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As OleDbCommand = New OleDbCommand()
        ' OleDb binds the ? markers by position, not by the @ names, so the parameters must be
        ' added in the order CO, AB, DIS, RECGROUP.
        Dim sql As String = "SELECT MAX(RECID) FROM RECEP " &
                    "WHERE CO=? " &
                    "AND AB=? " &
                    "AND DIS=? " &
                    "AND RECGROUP=?"
        Dim val As Integer
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@CO", RReceptorExplorer.DataGridView1.Item(4, row).Value)
        cmd.Parameters.AddWithValue("@AB", RReceptorExplorer.DataGridView1.Item(5, row).Value)
        cmd.Parameters.AddWithValue("@DIS", RReceptorExplorer.DataGridView1.Item(6, row).Value)
        cmd.Parameters.AddWithValue("@RECGROUP", RReceptorExplorer.DataGridView1.Item(3, row).Value)
        cmd.Connection = con
        cmd.Connection.Open()

        ' MAX over no matching rows gives DBNull, and then the selected row's own RECID is
        ' proposed. Otherwise the next number is used; for example, a group maximum of 7 gives 8.
        If IsDBNull(cmd.ExecuteScalar) Then
            val = CInt(RReceptorExplorer.DataGridView1.Item(0, row).Value)
        Else
            val = CInt(cmd.ExecuteScalar)
            val = val + 1
        End If
        con.Close()
        GetNextID = val
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not IsNumeric(Me.TextBox2.Text) Then
            MsgBox("Please enter a valid integer.", vbExclamation, "Invalid Number")
            Exit Sub
        End If
        ' The percentage and message go to GProgress through ProgressUpdate.
        Dim ProgBar As ProgressBar = New ProgressBar
        FMain.StatusLabel.Text = "Copying record..."
        FMain.Refresh()
        ProgBar.Show()
        GProgress.Text = "Copying Status"
        GProgress.ProgressBar1.Maximum = 100
        GProgress.ProgressBar1.Minimum = 0
        GProgress.ProgressBar1.Value = 0
        ProgBar.Refresh()
        ' The ID is passed as text, and CopyRecord converts it for the key check.
        Dim NewRecID As String = Me.TextBox2.Text

        ProgressUpdate(0, "Copying RECEPTOR Data...")
        CopyRecord("RECEP", NewRecID)
        If CopyStopped Then
            ProgBar.Close()
            FMain.StatusLabel.Text = "Ready"
            FMain.Refresh()
            Exit Sub
        End If

        ProgressUpdate(100, "Completed")
        FMain.StatusLabel.Text = "Finished"
        FMain.Refresh()
        FMain.StatusLabel.Text = "Ready"
        FMain.Refresh()
        ProgBar.Close()
        ' This runs only when CopyRecord did not stop on a duplicate key.
        RReceptorExplorer.GetAllRecords()
        LoadProjectTreeview()
        Close()
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        ' This fires on every edit, including the load-time fill; an empty box is not warned about. IsNumeric also
        ' accepts decimals such as 1.5.
        If TextBox2.Text <> "" AndAlso Not IsNumeric(TextBox2.Text) Then
            MsgBox("Please enter a valid integer.", vbExclamation, "Invalid Number")
            TextBox2.SelectAll()
        End If
    End Sub

    Sub CopyRecord(ByVal Table As String, ByVal RecID As String)
        Dim sql As String
        Dim myPrimDS As DataSet = New DataSet
        Dim myDS As DataSet = New DataSet
        Dim myAdapter As OleDbDataAdapter
        Dim I As Integer
        Dim x As Integer
        Dim myPrimAdapter As OleDbDataAdapter
        Dim mybuild As OleDbCommandBuilder
        Dim myRow As DataRow
        ' This has to be the same row GetNextID read, or the copy would use a different group.
        Dim row As Integer = RReceptorExplorer.DataGridView1.CurrentRow.Index
        Dim myConnection As OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        CopyStopped = False

        sql = ""
        sql = "SELECT * FROM " & Table & " " &
              "WHERE RECID=? " &
        "AND CO=? " &
        "AND AB=? " &
        "AND DIS=? " &
        "AND RECGROUP=?"

        ' This adapter selects the source rows, using the selected row's RECID and group values.
        myAdapter = New OleDbDataAdapter(sql, myConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@RECID", RReceptorExplorer.DataGridView1.Item(0, row).Value)
        myAdapter.SelectCommand.Parameters.AddWithValue("@CO", RReceptorExplorer.DataGridView1.Item(4, row).Value)
        myAdapter.SelectCommand.Parameters.AddWithValue("@AB", RReceptorExplorer.DataGridView1.Item(5, row).Value)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DIS", RReceptorExplorer.DataGridView1.Item(6, row).Value)
        myAdapter.SelectCommand.Parameters.AddWithValue("@RECGROUP", RReceptorExplorer.DataGridView1.Item(3, row).Value)
        myAdapter.Fill(myDS, 0)

        sql = ""
        sql = "SELECT * FROM " & Table & " " &
              "WHERE RECID=? " &
        "AND CO=? " &
        "AND AB=? " &
        "AND DIS=? " &
        "AND RECGROUP=?"

        ' This adapter selects the target key. An empty result means the new RECID is free, and
        ' its table then collects the copied rows for insertion.
        myPrimAdapter = New OleDbDataAdapter(sql, myConnection)
        ' Button1_Click refuses non-numeric text before calling, so CDbl does not throw here.
        myPrimAdapter.SelectCommand.Parameters.AddWithValue("@RECID", CDbl(RecID))
        myPrimAdapter.SelectCommand.Parameters.AddWithValue("@CO", RReceptorExplorer.DataGridView1.Item(4, row).Value)
        myPrimAdapter.SelectCommand.Parameters.AddWithValue("@AB", RReceptorExplorer.DataGridView1.Item(5, row).Value)
        myPrimAdapter.SelectCommand.Parameters.AddWithValue("@DIS", RReceptorExplorer.DataGridView1.Item(6, row).Value)
        myPrimAdapter.SelectCommand.Parameters.AddWithValue("@RECGROUP", RReceptorExplorer.DataGridView1.Item(3, row).Value)
        myPrimAdapter.Fill(myPrimDS, 0)

        ' Any row already holding the new RECID in this group aborts the copy before anything is
        ' written.
        If myPrimDS.Tables(0).Rows.Count <> 0 Then
            MsgBox("Operation stopped.  Copying this record will create a record with dupicate primary key fields.", vbExclamation, "Duplicate Primary Keys")
            CopyStopped = True
            Exit Sub
        End If

        ' Each source row is rebuilt column by column. For example, source RECID 5 with new ID 8
        ' gives a row with RECID 8 and the same CO, AB, DIS and RECGROUP.
        For I = 0 To myDS.Tables(0).Rows.Count - 1
            ' NewRow is taken from the target table. Both queries are SELECT * on the same table,
            ' so column index x matches in both tables.
            myRow = myPrimDS.Tables(0).NewRow()
            For x = 0 To myDS.Tables(0).Columns.Count - 1
                If myDS.Tables(0).Columns.Item(x).ColumnName.ToString = "RECID" Then
                    myRow(x) = RecID
                Else
                    myRow(x) = myDS.Tables(0).Rows(I)(x)
                End If
            Next
            myPrimDS.Tables(0).Rows.Add(myRow)
        Next I

        ' The builder derives the INSERT from myPrimAdapter's SELECT, and the brackets quote the
        ' column names. Update then sends each added row as an INSERT.
        mybuild = New OleDbCommandBuilder(myPrimAdapter)
        mybuild.QuotePrefix = "["
        mybuild.QuoteSuffix = "]"
        myPrimAdapter.InsertCommand = mybuild.GetInsertCommand
        myPrimAdapter.UpdateCommand = mybuild.GetUpdateCommand
        myPrimAdapter.Update(myPrimDS, 0)
        myPrimDS.Tables(0).AcceptChanges()
        myConnection.Close()
    End Sub

End Class
