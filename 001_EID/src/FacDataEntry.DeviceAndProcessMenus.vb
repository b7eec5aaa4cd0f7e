' Handles the device and process menus of the facility data-entry form: opening detail dialogs,
' deleting processes, changing a process ID, and copying a device or a process together with its
' child rows. Every query goes to the Jet database named by CDatabase and is filtered by the
' form's FACID, CO, AB, DIS and YEAR values. AddKeyParameters binds those values by position,
' ahead of the device and process IDs. A copy reads the source rows into one DataSet and builds
' new rows in a second DataSet with the ID and date columns replaced. A command builder then
' inserts those rows table by table, parent table first. After a delete or a process copy, the
' form rebinds the process grid and the tree view.
Imports System
Imports System.Windows.Forms
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    '-------Bind the facility key values and record IDs to a command in placeholder order
    Private Sub AddKeyParameters(ByVal cmd As OleDbCommand, ByVal ParamArray ids() As Object)
        ' OleDb ignores parameter names and binds by position, so these five must be added in the
        ' same order as the FACID, CO, AB, DIS and YEAR placeholders in every query below. A
        ' Nothing AB or DIS is bound as an empty string instead.
        cmd.Parameters.AddWithValue("FACID", FACID)
        cmd.Parameters.AddWithValue("CO", CO)
        cmd.Parameters.AddWithValue("AB", If(AB, String.Empty))
        cmd.Parameters.AddWithValue("DIS", If(DIS, String.Empty))
        cmd.Parameters.AddWithValue("YEAR", YEAR)
        ' Each extra argument becomes one more positional parameter, and the shared name ID
        ' doesn't matter because only position counts. Device queries pass one id (DEV); process
        ' queries pass two (DEV, then PROID).
        For Each id As Object In ids
            cmd.Parameters.AddWithValue("ID", id)
        Next
    End Sub

    '-------Duplicate Device---------------------------
    Public Sub DuplicateDevice(ByVal sourceRslID As Integer, ByVal newRslID As Integer)
        '//set up variables
        Dim DB2Conn As OleDbConnection
        ' Copies one device and all its PROCESS, EMISSION and EXCESS rows from sourceRslID to
        ' newRslID under the current facility keys. It runs only while DataGridView2 has a
        ' selected row; otherwise it returns without doing anything. newRslID is not checked for
        ' clashes here.
        Dim da As OleDbDataAdapter
        Dim SQLstr As String
        Dim CmdBuilderObj As OleDbCommandBuilder
        Dim i As Integer
        Dim rRow As DataRow
        '//set the create date
        Dim createDate As DateTime
        ' One timestamp is taken up front, so every row copied across all four tables carries the
        ' same update date.
        createDate = DateTime.Now

        '///////////////////////////////////////////////////////////
        '// copy device record
        '///////////////////////////////////////////////////////////
        If DataGridView2.SelectedRows.Count <> 0 Then
            Dim i2 As Integer = DataGridView2.CurrentRow.Index
            Try
                Dim dsSource As New DataSet
                Dim dsDest As New DataSet

                '//db connection
                DB2Conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                '//select the device record 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "DEVICE" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"

                ' Fill opens and closes a closed connection by itself, which is why these adapters
                ' work without an explicit Open.
                Dim cm As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cm.SelectCommand, sourceRslID)
                ' Each Fill appends a new table to the DataSet, so the four fills must stay in
                ' this order for Tables(0) to Tables(3) to mean DEVICE, PROCESS, EMISSION and
                ' EXCESS.
                cm.Fill(dsSource, 0)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "DEVICE" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                ' The destination adapter runs the same source query, so dsDest starts with the
                ' source rows in the Unchanged state. Update later sends only the rows added
                ' below, and this SELECT also gives the command builder the table and columns to
                ' build the INSERT from.
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceRslID)
                da.Fill(dsDest, 0)
                '//loop through the source records
                For i = 0 To dsSource.Tables(0).Rows.Count - 1
                    ' Columns are copied by index, which works because both tables come from the
                    ' same SELECT * and share one column order. For example, a source row with DEV
                    ' 5 copied to 9 keeps every other value, gets DEV 9, and gets createDate in
                    ' DEVU_D.
                    rRow = dsDest.Tables(0).NewRow()
                    For j As Integer = 0 To dsSource.Tables(0).Columns.Count - 1
                        If dsSource.Tables(0).Columns(j).ColumnName.ToString = "DEV" Then
                            rRow(j) = newRslID
                        ElseIf dsSource.Tables(0).Columns(j).ColumnName.ToString = "DEVU_D" Then
                            rRow(j) = createDate
                        Else
                            rRow(j) = dsSource.Tables(0).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(0).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                ' The builder puts brackets around every table and column name in the statements
                ' it generates.
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                ' Update writes the added rows at once, and each table is written on its own. An
                ' error in a later table therefore leaves the earlier copies in the database.
                da.Update(dsDest, 0)
                ' AcceptChanges marks the inserted rows Unchanged, so a later Update on this table
                ' would not insert them again.
                dsDest.Tables(0).AcceptChanges()

                '///////////////////////////////////////////////////////////////////////
                '// copy process records
                '///////////////////////////////////////////////////////////////////////
                '//select the process record 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "PROCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                Dim cn As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cn.SelectCommand, sourceRslID)
                ' PROCESS rows are selected by DEV only, so every process of the device is copied
                ' with its PROID kept; only DEV and PRUP_D change.
                cn.Fill(dsSource, 1)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "PROCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceRslID)
                da.Fill(dsDest, 1)
                '//loop through the source records
                For i = 0 To dsSource.Tables(1).Rows.Count - 1
                    rRow = dsDest.Tables(1).NewRow()
                    For j As Integer = 0 To dsSource.Tables(1).Columns.Count - 1
                        If dsSource.Tables(1).Columns(j).ColumnName.ToString = "DEV" Then
                            rRow(j) = newRslID
                        ElseIf dsSource.Tables(1).Columns(j).ColumnName.ToString = "PRUP_D" Then
                            rRow(j) = createDate
                        Else
                            rRow(j) = dsSource.Tables(1).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(1).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                da.Update(dsDest, 1)
                dsDest.Tables(1).AcceptChanges()

                '///////////////////////////////////////////////////////////////////
                '// copy emission records
                '///////////////////////////////////////////////////////////////////
                '//select the emission records 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EMISSION" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                Dim cp As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cp.SelectCommand, sourceRslID)
                ' Emission rows also keep their PROID, so they stay attached to the copied
                ' processes under the new DEV; EMSUP_D gets createDate.
                cp.Fill(dsSource, 2)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EMISSION" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceRslID)
                da.Fill(dsDest, 2)
                '//loop through the source records
                For i = 0 To dsSource.Tables(2).Rows.Count - 1
                    rRow = dsDest.Tables(2).NewRow()
                    For j As Integer = 0 To dsSource.Tables(2).Columns.Count - 1
                        If dsSource.Tables(2).Columns(j).ColumnName.ToString = "DEV" Then
                            rRow(j) = newRslID
                        ElseIf dsSource.Tables(2).Columns(j).ColumnName.ToString = "EMSUP_D" Then
                            rRow(j) = createDate
                        Else
                            rRow(j) = dsSource.Tables(2).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(2).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                da.Update(dsDest, 2)
                dsDest.Tables(2).AcceptChanges()

                '///////////////////////////////////////////////////////////////////
                '// copy excess records
                '///////////////////////////////////////////////////////////////////
                '//select the excess records 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EXCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                Dim cq As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cq.SelectCommand, sourceRslID)
                ' The EXCESS fill creates Tables(3), which the loop and Update below address by
                ' that index.
                cq.Fill(dsSource, 3)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EXCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceRslID)
                da.Fill(dsDest, 3)
                '//loop through the source records
                For i = 0 To dsSource.Tables(3).Rows.Count - 1
                    rRow = dsDest.Tables(3).NewRow()
                    For j As Integer = 0 To dsSource.Tables(3).Columns.Count - 1
                        ' EXCESS rows only have DEV replaced; every other value, including any
                        ' date column, is copied as is.
                        If dsSource.Tables(3).Columns(j).ColumnName.ToString = "DEV" Then
                            rRow(j) = newRslID
                        Else
                            rRow(j) = dsSource.Tables(3).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(3).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                da.Update(dsDest, 3)
                dsDest.Tables(3).AcceptChanges()

                '//Close connection.
                DB2Conn.Close()
            Catch ex As Exception
                ' Any exception shows its full text and then a generic message. The method still
                ' returns normally, so a caller can't tell that the copy failed.
                MsgBox(ex.ToString)
                MsgBox("An error occured while duplicating this device.", MsgBoxStyle.Critical, "Operation Stopped")
            End Try
        End If
    End Sub

    '--Purpose: redirect to the info button
    Private Sub DataGridView2_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView2.DoubleClick
        Dim ViewDevice As New fdeDeviceSub
        Dim i2 As Integer
        ' Opens the device detail dialog for the current row, using column 0 as the device ID.
        ' Both branches do the same thing, so a double-click works whether or not a whole row is
        ' selected.
        If DataGridView2.RowCount <> 0 Then
            If DataGridView2.SelectedRows.Count <> 0 Then
                i2 = DataGridView2.CurrentRow.Index
                ViewDevice.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView2.Item(0, i2).Value)
                ViewDevice.ShowDialog()
            Else
                Dim x As Integer = DataGridView2.CurrentRow.Index
                ViewDevice.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView2.Item(0, x).Value)
                ViewDevice.ShowDialog()
            End If
        End If
    End Sub

    '---purpose: delete selected rows
    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        'check to be sure user wants to delete
        Dim iResult As Integer
        ' The prompt counts SelectedRows, so the number shown matches the rows the loop deletes.
        ' With nothing selected it says 0 and the loop does nothing, but the grid is still
        ' rebound.
        iResult = MsgBox("You are about to delete " & DataGridView3.SelectedRows.Count & " record(s)" & " and all associated" & " child records." & "  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If iResult = MsgBoxResult.Yes Then
            Dim sqlstr As String
            Dim MyConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            Dim CmdDB As OleDbCommand = New OleDbCommand
            CmdDB.Connection = MyConnection
            '// ----------------------------------------------------------------------------------
            '//Delete records from the PROCESS table
            '//go backwards through the selected rows collection
            Try
            ' One connection serves all the deletes and is closed in Finally. With no Catch, an
            ' error goes to the caller and the rebind below is skipped.
            CmdDB.Connection.Open()
            ' For each selected row, column 0 is the DEV value and column 1 the PROID. The grid is
            ' rebound only after the loop, so SelectedRows stays the same while the deletes run.
            For i3 As Integer = (DataGridView3.SelectedRows.Count - 1) To 0 Step -1
                sqlstr = ""
                sqlstr = "DELETE * FROM " & "PROCESS" & " " & "WHERE"
                sqlstr = sqlstr & " FACID=?"
                sqlstr = sqlstr & " AND CO=?"
                sqlstr = sqlstr & " AND AB=?"
                sqlstr = sqlstr & " AND DIS=?"
                sqlstr = sqlstr & " AND YEAR=?"
                sqlstr = sqlstr & " AND DEV=?"
                sqlstr = sqlstr & " AND PROID=?"
                CmdDB.CommandText = sqlstr
                ' The command object is reused for each statement. Its old parameters must be
                ' cleared before binding, or the previous values would fill the first
                ' placeholders.
                CmdDB.Parameters.Clear()
                AddKeyParameters(CmdDB, DataGridView3.SelectedRows(i3).Cells(0).Value, DataGridView3.SelectedRows(i3).Cells(1).Value)
                CmdDB.ExecuteNonQuery()

                '//Delete records from the EMISSION table - delete all records that match the dev ID and the process ID
                sqlstr = ""
                ' EXCESS rows for the process are removed after the EMISSION rows.
                sqlstr = "DELETE * FROM " & "EMISSION" & " " & "WHERE"
                sqlstr = sqlstr & " FACID=?"
                sqlstr = sqlstr & " AND CO=?"
                sqlstr = sqlstr & " AND AB=?"
                sqlstr = sqlstr & " AND DIS=?"
                sqlstr = sqlstr & " AND YEAR=?"
                sqlstr = sqlstr & " AND DEV=?"
                sqlstr = sqlstr & " AND PROID=?"
                CmdDB.CommandText = sqlstr
                CmdDB.Parameters.Clear()
                AddKeyParameters(CmdDB, DataGridView3.SelectedRows(i3).Cells(0).Value, DataGridView3.SelectedRows(i3).Cells(1).Value)
                CmdDB.ExecuteNonQuery()

                '//Delete records from the EXCESS table - delete all records that match the dev ID and the process ID
                sqlstr = ""
                sqlstr = "DELETE * FROM " & "EXCESS" & " " & "WHERE"
                sqlstr = sqlstr & " FACID=?"
                sqlstr = sqlstr & " AND CO=?"
                sqlstr = sqlstr & " AND AB=?"
                sqlstr = sqlstr & " AND DIS=?"
                sqlstr = sqlstr & " AND YEAR=?"
                sqlstr = sqlstr & " AND DEV=?"
                sqlstr = sqlstr & " AND PROID=?"
                CmdDB.CommandText = sqlstr
                CmdDB.Parameters.Clear()
                AddKeyParameters(CmdDB, DataGridView3.SelectedRows(i3).Cells(0).Value, DataGridView3.SelectedRows(i3).Cells(1).Value)
                CmdDB.ExecuteNonQuery()
            Next
            Finally
                ' The connection closes whether or not every delete succeeded; rows already
                ' deleted stay deleted.
                MyConnection.Close()
            End Try
            '//rebind the grid
            ProcessDataBind()
            UpdateTreeView1()
        End If
    End Sub

    '-------Change unique ID 
    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        '//get the current record info
        If DataGridView3.CurrentRow Is Nothing Then Exit Sub
        ' Passes the current row's DEV (column 0) and PROID (column 1) to the change-ID dialog;
        ' the grid is not rebound here afterwards.
        Dim x As Integer = DataGridView3.CurrentRow.Index
        Dim cpid As New fdeChangeProcessID
        cpid.SetDEVID(DataGridView3.Item(0, x).Value)
        cpid.SetPROID(DataGridView3.Item(1, x).Value)
        cpid.ShowDialog()
    End Sub

    '-------Duplicate Process 
    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        Dim curRowIndex As Integer = DataGridView3.CurrentRow.Index
        ' InputBox returns an empty string when the user cancels or enters nothing, and the If
        ' below treats that as no request.
        Dim newProID As String = InputBox("Enter a new unique process ID", "Duplicate process")
        '//check to see if the new ID is a duplicate
        If newProID <> "" Then
            Dim parsedProID As Integer
            ' The ID must parse as an Integer. For example, 42 passes while 4a or 4.5 is rejected,
            ' so the later conversion to DuplicateProcess's Integer parameter cannot fail.
            If Not Integer.TryParse(newProID, parsedProID) Then
                MsgBox("The process ID must be a whole number.", MsgBoxStyle.Exclamation, "Duplicate process")
                Exit Sub
            End If
            StatusLabel1.Text = "Check for duplicate records..."
            '//check the parent table
            If CheckIfProcessExists(DataGridView3.Item(0, curRowIndex).Value, newProID, FACID, CO, AB, DIS, YEAR) = True Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If
            ' This status goes to FDEFacDataEntry's label, not to the StatusLabel1 used above.
            FDEFacDataEntry.StatusLabel1.Text = "Updating records..."
            ' newProID is still a String here and is converted to the Integer parameter on the
            ' call. If DataGridView3 has no selected row, DuplicateProcess copies nothing, but the
            ' grid is rebound anyway.
            DuplicateProcess(DataGridView3.Item(0, curRowIndex).Value, DataGridView3.Item(1, curRowIndex).Value, newProID)
            '//rebind the grid
            ProcessDataBind()
            UpdateTreeView1()
        End If
    End Sub

    '-------Duplicate Process 
    Public Sub DuplicateProcess(ByVal sourceDEVID As Integer, sourcePROID As Integer, ByVal newPROID As Integer)
        '//set up variables
        Dim DB2Conn As OleDbConnection
        ' Copies one process, with its EMISSION and EXCESS rows, to newPROID under the same device
        ' and facility keys. DEV stays sourceDEVID; only PROID and the update dates change. It
        ' runs only while DataGridView3 has a selected row.
        Dim SQLstr As String
        Dim da As OleDbDataAdapter
        Dim CmdBuilderObj As OleDbCommandBuilder
        Dim i As Integer
        Dim rRow As DataRow
        '//set the create date
        Dim createDate As DateTime
        ' A single timestamp is shared, so the process and emission copies get the same update
        ' date.
        createDate = DateTime.Now

        If DataGridView3.SelectedRows.Count <> 0 Then
            Dim i2 As Integer = DataGridView3.CurrentRow.Index
            Try
                Dim dsSource As New DataSet
                Dim dsDest As New DataSet
                '//db connection
                DB2Conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                '//select the process record 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "PROCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                Dim cm As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cm.SelectCommand, sourceDEVID, sourcePROID)
                ' Fill order fixes the table indexes: 0 is PROCESS, 1 is EMISSION, 2 is EXCESS.
                cm.Fill(dsSource, 0)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "PROCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                ' Unlike the device copy, the destination query uses the new PROID. dsDest
                ' therefore normally starts empty and only supplies the table structure and the
                ' SELECT the command builder needs.
                AddKeyParameters(da.SelectCommand, sourceDEVID, newPROID)
                da.Fill(dsDest, 0)
                '//loop through the source records
                For i = 0 To dsSource.Tables(0).Rows.Count - 1
                    rRow = dsDest.Tables(0).NewRow()
                    For j As Integer = 0 To dsSource.Tables(0).Columns.Count - 1
                        ' For example, process 3 copied to 7 under DEV 5 yields a row with DEV 5,
                        ' PROID 7, createDate in PRUP_D, and every other value from process 3.
                        If dsSource.Tables(0).Columns(j).ColumnName.ToString = "PROID" Then
                            rRow(j) = newPROID
                        ElseIf dsSource.Tables(0).Columns(j).ColumnName.ToString = "PRUP_D" Then
                            rRow(j) = createDate
                        Else
                            rRow(j) = dsSource.Tables(0).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(0).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                da.Update(dsDest, 0)
                dsDest.Tables(0).AcceptChanges()

                '////////////////////////////////////////////////////////////////
                '//copy the emission records
                '////////////////////////////////////////////////////////////////
                '//select the emission records 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EMISSION" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                Dim cm2 As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cm2.SelectCommand, sourceDEVID, sourcePROID)
                ' Emission rows are selected by both DEV and PROID, so only the children of the
                ' copied process are read.
                cm2.Fill(dsSource, 1)
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EMISSION" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceDEVID, newPROID)
                da.Fill(dsDest, 1)
                ' With no emission rows the emission copy is skipped and the excess rows are still
                ' copied. The filled table keeps the excess table at index 2 either way.
                If dsSource.Tables(1).Rows.Count > 0 Then
                '//loop through the source records
                For i = 0 To dsSource.Tables(1).Rows.Count - 1
                    rRow = dsDest.Tables(1).NewRow()
                    For j As Integer = 0 To dsSource.Tables(1).Columns.Count - 1
                        If dsSource.Tables(1).Columns(j).ColumnName.ToString = "PROID" Then
                            ' Each emission copy gets the new PROID and createDate in EMSUP_D; its
                            ' other values, including DEV, come from the source.
                            rRow(j) = newPROID
                        ElseIf dsSource.Tables(1).Columns(j).ColumnName.ToString = "EMSUP_D" Then
                            rRow(j) = createDate
                        Else
                            rRow(j) = dsSource.Tables(1).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(1).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                ' This Update runs only when there were emission rows; otherwise the emission
                ' table is left untouched.
                da.Update(dsDest, 1)
                dsDest.Tables(1).AcceptChanges()
                End If

                '////////////////////////////////////////////////////////////////
                '//copy the excess records
                '////////////////////////////////////////////////////////////////
                '//select the excess records 
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EXCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                Dim cm3 As New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(cm3.SelectCommand, sourceDEVID, sourcePROID)
                cm3.Fill(dsSource, 2)
                ' With no EXCESS rows the method returns here, after the process row and any
                ' emission rows have already been written.
                If dsSource.Tables(2).Rows.Count = 0 Then Exit Sub
                '//create a blank record in the dest dataset to get the structure - then duplicate the original values
                SQLstr = ""
                SQLstr = "SELECT * FROM " & "EXCESS" & " " & "WHERE" & " " & "FACID=?" & " AND " & _
                "CO=?" & " AND " & "AB=?" & " AND " & "DIS=?" & " AND " & "YEAR=?" & " AND " & _
                "DEV=?" & " AND " & "PROID=?"
                da = New OleDbDataAdapter(SQLstr, DB2Conn)
                AddKeyParameters(da.SelectCommand, sourceDEVID, newPROID)
                da.Fill(dsDest, 2)
                '//loop through the source records
                For i = 0 To dsSource.Tables(2).Rows.Count - 1
                    rRow = dsDest.Tables(2).NewRow()
                    For j As Integer = 0 To dsSource.Tables(2).Columns.Count - 1
                        ' EXCESS copies change only PROID; no date column is replaced.
                        If dsSource.Tables(2).Columns(j).ColumnName.ToString = "PROID" Then
                            rRow(j) = newPROID
                        Else
                            rRow(j) = dsSource.Tables(2).Rows(i).Item(j)
                        End If
                    Next
                    '//add the row to the dataset table
                    dsDest.Tables(2).Rows.Add(rRow)
                Next
                '//fire the command to insert the new row
                CmdBuilderObj = New OleDbCommandBuilder(da)
                CmdBuilderObj.QuotePrefix = "["
                CmdBuilderObj.QuoteSuffix = "]"
                da.InsertCommand = CmdBuilderObj.GetInsertCommand
                da.UpdateCommand = CmdBuilderObj.GetUpdateCommand
                da.Update(dsDest, 2)
                dsDest.Tables(2).AcceptChanges()

                '//Close connection.
                DB2Conn.Close()
            Catch ex As Exception
                ' Errors are reported the same way as in the device copy. Tables written before
                ' the failure keep their new rows.
                MsgBox(ex.ToString)
                MsgBox("An error occured while duplicating this process.", MsgBoxStyle.Critical, "Operation Stopped")
            End Try
        End If
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        ' Opens the process dialog in edit mode for the current row's DEV and PROID. An empty grid
        ' does nothing, and an unselected row shows a warning instead.
        If DataGridView3.RowCount <> 0 Then
            Dim x As Integer
            Dim pf As New fdeProcessSub
            pf.SetNewRecord(False)
            If DataGridView3.SelectedRows.Count <> 0 Then
                x = DataGridView3.CurrentRow.Index
                pf.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView3.Item(0, x).Value, DataGridView3.Item(1, x).Value)
            Else
                MessageBox.Show("Please select a row to edit.", "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            pf.ShowDialog()
        End If
    End Sub

    Private Sub DataGridView3_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView3.DoubleClick
        Dim pf As New fdeProcessSub
        Dim i As Integer
        ' Opens the same process dialog as the edit item, but without calling SetNewRecord. Column
        ' 0 is used as DEV and column 1 as PROID, and both branches read the current row.
        If DataGridView3.RowCount <> 0 Then
            If DataGridView3.SelectedRows.Count <> 0 Then
                i = DataGridView3.CurrentRow.Index
                pf.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView3.Item(0, i).Value, DataGridView3.Item(1, i).Value)
                pf.ShowDialog()
            Else
                Dim x As Integer = DataGridView3.CurrentRow.Index
                pf.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView3.Item(0, x).Value, DataGridView3.Item(1, x).Value)
                pf.ShowDialog()
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        ' Opens the new-process dialog with only the facility keys and SetForm(False); no device
        ' or process ID is passed in.
        Dim npd As New fdeNewProcessRecord
        npd.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        npd.SetForm(False)
        npd.ShowDialog()
    End Sub
End Class
