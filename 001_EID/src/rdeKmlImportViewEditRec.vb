' Loads the TempRECEP staging table into a grid for review and editing, then copies it into RECEP.
' Load builds the shared adapter, table and binding source, so it must run before any save or
' delete. Saving writes grid edits back to TempRECEP first. It then replaces RECEP rows whose five
' key fields match a staged row, in one transaction. Afterwards it reloads the receptor data entry
' form and closes.
Imports System.Data.OleDb

Public Class rdeKmlImportViewEditRec

    Public Shared fdeConnection As OleDb.OleDbConnection
    Dim DtRECEP As New DataTable
    Public Shared SourceRECEP As New BindingSource
    Public Shared DaRECEP As OleDb.OleDbDataAdapter

    Private Sub rdeKmlImportViewEditRec_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strSQL As String = ""
        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()
        strSQL = "SELECT * FROM TempRECEP"
        DaRECEP = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        ' Clearing before Fill keeps rows from doubling if the load runs again on the same table.
        DtRECEP.Clear()
        DaRECEP.Fill(DtRECEP)
        SourceRECEP.DataSource = DtRECEP
        fdeConnection.Close()
        DataGridView1.DataSource = SourceRECEP
        DataGridView1.AutoResizeColumns()
        HideColumns()
        ReadOnlyCols()
        If DataGridView1.Rows.Count <> 0 Then
            SaveToDatabaseToolStripMenuItem.Enabled = True
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = False
        End If
    End Sub

    Public Sub HideColumns()
        For i As Integer = 0 To DataGridView1.ColumnCount - 1
            ' Only indexes 0–12 and 24–28 stay visible. With 29 columns, indexes 13 through 23 are
            ' hidden, leaving 18 shown.
            If i <> 0 And i <> 1 And i <> 2 And i <> 3 And i <> 4 And i <> 5 And i <> 6 And i <> 7 And i <> 8 And i <> 9 And i <> 10 And i <> 11 And i <> 12 And i <> 24 And i <> 25 And i <> 26 And i <> 27 And i <> 28 Then
                DataGridView1.Columns(i).Visible = False
            End If
        Next
    End Sub
    Public Sub ReadOnlyCols()
        ' The first five grid columns are locked and shaded silver so they cannot be edited.
        DataGridView1.Columns.Item(0).ReadOnly = True
        DataGridView1.Columns.Item(1).ReadOnly = True
        DataGridView1.Columns.Item(2).ReadOnly = True
        DataGridView1.Columns.Item(3).ReadOnly = True
        DataGridView1.Columns.Item(4).ReadOnly = True
        DataGridView1.Columns.Item(0).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns.Item(1).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns.Item(2).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns.Item(3).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns.Item(4).DefaultCellStyle.BackColor = Color.Silver
    End Sub
    ' Turn ON/OFF "Save Data" menu Item depending on number of rows in dataset
    Public Sub ONOFFSaveData()
        If DataGridView1.Rows.Count <> 0 Then
            SaveToDatabaseToolStripMenuItem.Enabled = True
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = False
        End If
    End Sub


    Private Sub SaveToDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToDatabaseToolStripMenuItem.Click
        StatusLabel1.Text = "Transferring data in progress..."
        ' This runs before the copy so that edits made in the grid are already in TempRECEP when
        ' the SQL reads it.
        SaveRECEPData()
        Cursor = Cursors.WaitCursor
        Refresh()
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand
        cmd.Connection = cn
        Try
            cmd.Connection.Open()
            ' The delete and insert share this transaction. If either throws, Finally closes the
            ' connection without a commit, so neither is kept. The exception then skips the reload
            ' and the message.
            cmd.Transaction = cn.BeginTransaction()
            ' Removes RECEP rows whose RECID, CO, AB, DIS and RECGROUP all match a staged row, so
            ' the insert replaces them instead of adding duplicates.
            cmd.CommandText = "DELETE * FROM RECEP WHERE EXISTS (SELECT * FROM TempRECEP WHERE (RECEP.RECID = TempRECEP.RECID) AND (RECEP.CO = TempRECEP.CO) AND (RECEP.AB = TempRECEP.AB) AND (RECEP.DIS = TempRECEP.DIS) AND( RECEP.RECGROUP = TempRECEP.RECGROUP))"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH FROM TEMPRECEP"
            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
        Finally
            cn.Close()
            StatusLabel1.Text = "Ready"
            Cursor = Cursors.Arrow
        End Try
        RDERecDataEntry.LoadData()
        ' The count comes from the grid's rows, which were loaded from TempRECEP.
        MsgBox(DataGridView1.Rows.Count.ToString & " records have been saved to your database.  Use the Receptor Data Entry Form to edit the records.", MsgBoxStyle.Information, "Records Saved")
        Me.Close()
    End Sub

    Private Sub CancelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelToolStripMenuItem.Click
        Me.Close()
    End Sub


    ' This function saves data into TempRECEP Table.
    Public Sub SaveRECEPData()
        SourceRECEP.EndEdit()
        ' The builder derives update, delete and insert statements from the adapter's SELECT.
        ' Update and delete need a key column in TempRECEP. The brackets quote column names.
        Dim cb = New OleDb.OleDbCommandBuilder(DaRECEP)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaRECEP.UpdateCommand = cb.GetUpdateCommand()
        DaRECEP.DeleteCommand = cb.GetDeleteCommand()
        DaRECEP.InsertCommand = cb.GetInsertCommand()
        ' Added, changed and removed rows are written to TempRECEP. AcceptChanges then marks every
        ' row unchanged.
        DaRECEP.Update(DtRECEP)
        DtRECEP.AcceptChanges()
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
        End If
    End Sub
    Public Sub DeleteRecords()
        'This is the DATAGRIDVIEW
        For i As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            'This is the BINDINGSOURCE
            SourceRECEP.Position = DataGridView1.SelectedRows.Item(0).Index.ToString
            SourceRECEP.RemoveCurrent()
        Next
        ' For example, removing the last remaining row disables the save item.
        ONOFFSaveData()
    End Sub

End Class
