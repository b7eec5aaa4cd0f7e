''' <summary>
''' A Windows form that lists the PROCESS rows for the facility and year currently held in
''' FacDataEntry's shared key fields (FACID, CO, AB, DIS, YEAR), and lets the user edit, add,
''' delete, duplicate and re-key them in a Jet database along with their EMISSION and EXCESS child
''' rows. GetPROCESSTable fills DtPROCESS through the shared adapter DaPROCESS and exposes it to the
''' grid through the shared SourcePROCESS binding source. Other methods add or remove rows through
''' that binding source and then call SavePROCESSData, which validates the current row, stamps
''' column 47 and writes the changes with command-builder commands. GetPROCESSTable must therefore
''' have run, as the Load handler ensures, before any save. Child rows are never kept in memory:
''' each operation builds its own adapter or command, filtered by the five key fields plus DEV and
''' PROID.
''' </summary>
Public Class fdeProcess
    ''' <summary>
    ''' Shared connection that is replaced each time a method opens a new one, so it only ever
    ''' refers to the most recently created connection.
    ''' </summary>
    Public Shared fdeConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' In-memory copy of the PROCESS rows for the current facility key. SourcePROCESS wraps it, and
    ''' SavePROCESSData writes its pending changes back through DaPROCESS.
    ''' </summary>
    Private DtPROCESS As New DataTable
    ''' <summary>
    ''' Adapter whose SELECT defines the columns the command builder in SavePROCESSData uses for its
    ''' UPDATE, INSERT and DELETE statements. It is set only by GetPROCESSTable.
    ''' </summary>
    Public Shared DaPROCESS As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Set by NewRecord and by SavePROCESSData from the grid's current row. SavePROCESSData refuses
    ''' to save while either this field or SCC is blank.
    ''' </summary>
    Public SIC As String
    Public SCC As String

    ''' <summary>
    ''' Shared binding source. It is repointed at the DtPROCESS of whichever instance last ran
    ''' GetPROCESSTable, so every user of fdeProcess.SourcePROCESS sees that table and its current
    ''' position.
    ''' </summary>
    Public Shared SourcePROCESS As New BindingSource

    Public Function CheckIfRecordsChanged() As Boolean
        ' EndEdit commits any row still being edited in the grid, so that GetChanges also counts
        ' it. GetChanges returns Nothing when no row is added, modified or deleted, which gives
        ' False here.
        SourcePROCESS.EndEdit()
        If IsNothing(DtPROCESS.GetChanges()) Then
            CheckIfRecordsChanged = False
        Else
            CheckIfRecordsChanged = True
        End If
    End Function

    Public Sub NewRecord(ByVal DEV As String, ByVal PROID As String, ByVal dSCC As String)
        Dim drv As DataRowView

        ' AddNew appends a row to DtPROCESS through the binding source and makes it the current
        ' row. The values below are written by column position, so they depend on the column order
        ' of the PROCESS SELECT * result.
        drv = SourcePROCESS.AddNew()
        drv.Item(0) = FacDataEntry.CO
        drv.Item(1) = FacDataEntry.FACID
        drv.Item(2) = FacDataEntry.AB
        drv.Item(3) = FacDataEntry.DIS
        drv.Item(4) = DEV
        drv.Item(6) = FacDataEntry.YEAR
        drv.Item(5) = PROID
        drv.Item(7) = dSCC
        drv.Item(8) = FacDataEntry.SIC
        ' Column 42 is the one HideColumns labels "Process Description", so the new row appears in
        ' the grid with this placeholder text.
        drv.Item(42) = "New Process"
        drv.Item(50) = FacDataEntry.GEOID

        SIC = FacDataEntry.SIC
        SCC = dSCC

        ' The new row is written to the database at once. SavePROCESSData then reads SIC and SCC
        ' from the grid's current row, and if either is blank it shows a message and leaves the
        ' row unsaved.
        SavePROCESSData()
        SourcePROCESS.MoveLast()

        FDEFacDataEntry.SetCRecord()

        ' The cursor is moved to the last row again after SetCRecord before the detail dialog
        ' opens, so the dialog works with the newly added row.
        SourcePROCESS.MoveLast()
        Dim x As New fdeProcessSub
        x.ShowDialog()

    End Sub

    ''' <summary>
    ''' Rewrites DEV and PROID from the old pair to the new pair in PROCESS, EMISSION and EXCESS, in
    ''' that order. Each table is handled the same way: fill the matching rows, change the key
    ''' columns, and send UPDATE statements. The builder locates each row by its original values, so
    ''' the old keys find the row and the new keys are written. The in-memory DtPROCESS is not
    ''' changed here, so the grid keeps showing the old keys until it is reloaded.
    ''' </summary>
    Public Sub UpdateProcessandChildRecKeys(ByVal oldDEVID As Integer, ByVal newDEVID As Integer, ByVal oldPROID As Integer, ByVal newPROID As Integer)
        Dim newDT As New DataTable
        ' This local adapter hides the shared SourcePROCESS binding source inside this method.
        Dim SourcePROCESS As OleDb.OleDbDataAdapter
        Dim newDT2 As New DataTable
        Dim SourceEMISSION As OleDb.OleDbDataAdapter
        Dim newDT3 As New DataTable
        Dim SourceEXCESS As OleDb.OleDbDataAdapter

        Dim lRow As Integer
        Dim UpdateTime As DateTime
        UpdateTime = DateTime.Now
        Dim strSQL As String = ""

        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        strSQL = "SELECT * FROM PROCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        SourcePROCESS = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        newDT.Clear()
        SourcePROCESS.Fill(newDT)
        lRow = 0
        For lRow = 0 To newDT.Rows.Count - 1
            newDT.Rows(lRow).Item("DEV") = newDEVID
            newDT.Rows(lRow).Item("PROID") = newPROID
            ' PROCESS rows get PRUP_D and EMISSION rows get EMSUP_D. EXCESS rows below only have
            ' their keys changed and receive no timestamp.
            newDT.Rows(lRow).Item("PRUP_D") = UpdateTime
        Next lRow
        Dim cbPROCESS As New OleDb.OleDbCommandBuilder(SourcePROCESS)
        cbPROCESS.QuotePrefix = "["
        cbPROCESS.QuoteSuffix = "]"
        ' The rows were only modified, never added or deleted, so the UPDATE command is all the
        ' adapter needs. If no rows matched the old keys, the Update call has nothing to send.
        SourcePROCESS.UpdateCommand = cbPROCESS.GetUpdateCommand()
        SourcePROCESS.Update(newDT)
        newDT.AcceptChanges()

        strSQL = "SELECT * FROM EMISSION WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        SourceEMISSION = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        newDT2.Clear()
        SourceEMISSION.Fill(newDT2)
        lRow = 0
        For lRow = 0 To newDT2.Rows.Count - 1
            newDT2.Rows(lRow).Item("DEV") = newDEVID
            newDT2.Rows(lRow).Item("PROID") = newPROID
            newDT2.Rows(lRow).Item("EMSUP_D") = UpdateTime
        Next lRow
        Dim cbEMISSION As New OleDb.OleDbCommandBuilder(SourceEMISSION)
        cbEMISSION.QuotePrefix = "["
        cbEMISSION.QuoteSuffix = "]"
        SourceEMISSION.UpdateCommand = cbEMISSION.GetUpdateCommand()
        SourceEMISSION.Update(newDT2)
        newDT2.AcceptChanges()

        strSQL = "SELECT * FROM EXCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        SourceEXCESS = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        newDT3.Clear()
        SourceEXCESS.Fill(newDT3)
        lRow = 0
        For lRow = 0 To newDT3.Rows.Count - 1
            newDT3.Rows(lRow).Item("DEV") = newDEVID
            newDT3.Rows(lRow).Item("PROID") = newPROID
        Next lRow
        Dim cbEXCESS As New OleDb.OleDbCommandBuilder(SourceEXCESS)
        cbEXCESS.QuotePrefix = "["
        cbEXCESS.QuoteSuffix = "]"
        SourceEXCESS.UpdateCommand = cbEXCESS.GetUpdateCommand()
        SourceEXCESS.Update(newDT3)
        newDT3.AcceptChanges()

        fdeConnection.Close()
    End Sub

    Public Sub GetPROCESSTable()
        ' With no facility selected the method returns early, leaving DtPROCESS and the binding
        ' source as they were.
        If FacDataEntry.FACID = "" Then Exit Sub
        Dim strSQL As String = ""
        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()
        strSQL = "SELECT * FROM PROCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR
        DaPROCESS = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        ' Clear empties the existing table rather than creating a new one, so the binding source
        ' and grid keep pointing at the same DtPROCESS object.
        DtPROCESS.Clear()
        DaPROCESS.Fill(DtPROCESS)
        DebugProcessColumns()
        SourcePROCESS.DataSource = DtPROCESS
        ' The connection is closed straight after the fill. A later DaPROCESS.Update in
        ' SavePROCESSData opens and closes it again by itself.
        fdeConnection.Close()

    End Sub

    Public Sub DeleteProcess(ByVal DEV As Integer, ByVal PRO As Integer)
        Dim fdeConnection As OleDb.OleDbConnection
        Dim Com As OleDb.OleDbCommand
        Dim strSQL As String = ""

        ' Nothing happens unless the user answers Yes. The DEV and PRO arguments come from grid
        ' columns 4 and 5 of the current row in the Delete menu handler.
        Dim answer As MsgBoxResult = MsgBox("You are about to delete this process record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If answer = vbYes Then
            ' RemoveCurrent marks the current PROCESS row as deleted, and SavePROCESSData sends
            ' the matching DELETE. The child rows are then deleted directly with SQL filtered by
            ' the same key fields plus the given DEV and PROID.
            SourcePROCESS.RemoveCurrent()
            SavePROCESSData()

            fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Com = New OleDb.OleDbCommand
            Com.Connection = fdeConnection
            Com.Connection.Open()
            strSQL = ""
            ' The statement is built as the facility key filter plus DEV and PROID, giving for
            ' example "... AND DEV=3 AND PROID=7" for DEV 3 and PRO 7. The EXCESS delete below
            ' uses the identical filter.
            strSQL = "DELETE * FROM EMISSION WHERE"
            strSQL = strSQL & " FACID=" & FacDataEntry.FACID
            strSQL = strSQL & " AND CO=" & FacDataEntry.CO
            strSQL = strSQL & " AND AB='" & FacDataEntry.AB & "'"
            strSQL = strSQL & " AND DIS='" & FacDataEntry.DIS & "'"
            strSQL = strSQL & " AND YEAR=" & FacDataEntry.YEAR
            strSQL = strSQL & " AND DEV=" & DEV
            strSQL = strSQL & " AND PROID=" & PRO
            Com.CommandText = strSQL
            Com.ExecuteNonQuery()

            strSQL = ""
            strSQL = "DELETE * FROM EXCESS WHERE"
            strSQL = strSQL & " FACID=" & FacDataEntry.FACID
            strSQL = strSQL & " AND CO=" & FacDataEntry.CO
            strSQL = strSQL & " AND AB='" & FacDataEntry.AB & "'"
            strSQL = strSQL & " AND DIS='" & FacDataEntry.DIS & "'"
            strSQL = strSQL & " AND YEAR=" & FacDataEntry.YEAR
            strSQL = strSQL & " AND DEV=" & DEV
            strSQL = strSQL & " AND PROID=" & PRO
            Com.CommandText = strSQL
            Com.ExecuteNonQuery()

            fdeConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies a process, together with its EMISSION and EXCESS rows, from sourceProID to newProID
    ''' under the same device. The process copy goes through SourcePROCESS and SavePROCESSData. Each
    ''' child table is copied by loading the source rows, loading the (normally empty) target rows,
    ''' appending copies through a BindingSource, and calling Update.
    ''' </summary>
    Public Sub DuplicateProcess(ByVal sourceDEVID As Integer, ByVal sourceProID As Integer, ByVal newProID As Integer)
        Dim TmpPROCESS As New DataTable
        Dim TmpEMISSION As New DataTable
        Dim TmpEXCESS As New DataTable

        Dim NewEMISSIONSource As BindingSource
        Dim NewEXCESSSource As BindingSource

        Dim SourcePROCESSAdapter As OleDb.OleDbDataAdapter
        Dim SourceEMISSION As OleDb.OleDbDataAdapter
        Dim SourceEXCESS As OleDb.OleDbDataAdapter

        Dim newDT2 As New DataTable
        Dim SourceEMISSION2 As OleDb.OleDbDataAdapter
        Dim newDT3 As New DataTable
        Dim SourceEXCESS2 As OleDb.OleDbDataAdapter
        Dim drv As DataRowView

        Dim i As Integer
        Dim x As Integer

        Dim UpdateTime As DateTime
        UpdateTime = DateTime.Now
        Dim strSQL As String = ""

        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        strSQL = "SELECT * FROM PROCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & sourceDEVID & " AND PROID=" & sourceProID
        SourcePROCESSAdapter = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        TmpPROCESS.Clear()
        SourcePROCESSAdapter.Fill(TmpPROCESS)

        ' The PROID and timestamp are changed in the temporary table first, so the copy into the
        ' new row already carries the new key.
        If TmpPROCESS.Rows.Count <> 0 Then
            i = 0
            For i = 0 To TmpPROCESS.Rows.Count - 1
                TmpPROCESS.Rows(i).Item("PROID") = newProID
                TmpPROCESS.Rows(i).Item("PRUP_D") = UpdateTime
            Next i

            i = 0
            x = 0

            ' The new row is filled column by column by position. This relies on DtPROCESS and
            ' TmpPROCESS having the same column order, which holds because both come from SELECT *
            ' on PROCESS.
            drv = SourcePROCESS.AddNew

            For i = 0 To TmpPROCESS.Rows.Count - 1
                For x = 0 To TmpPROCESS.Columns.Count - 1
                    drv.Item(x) = TmpPROCESS.Rows(i).Item(x)
                Next x
            Next i
        End If

        ' Saving here writes the new PROCESS row before the child rows that refer to its PROID are
        ' inserted.
        SavePROCESSData()
        strSQL = "SELECT * FROM EMISSION WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & sourceDEVID & " AND PROID=" & sourceProID
        SourceEMISSION = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        TmpEMISSION.Clear()
        SourceEMISSION.Fill(TmpEMISSION)
        ' The same column move is applied to the source table and to the target table below, so
        ' the position-by-position copy still pairs matching columns.
        If TmpEMISSION.Columns(38).ColumnName = "TempCategory" Then
            TmpEMISSION.Columns(38).SetOrdinal(8)
            TmpEMISSION.Columns(38).SetOrdinal(8)
        End If

        ' This loads the rows that already exist under the new PROID. The result gives an empty
        ' table with the right schema to bind to, and an adapter whose builder can insert the
        ' copies.
        strSQL = "SELECT * FROM EMISSION WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & sourceDEVID & " AND PROID=" & newProID
        SourceEMISSION2 = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        newDT2.Clear()
        SourceEMISSION2.Fill(newDT2)
        If newDT2.Columns(38).ColumnName = "TempCategory" Then
            newDT2.Columns(38).SetOrdinal(8)
            newDT2.Columns(38).SetOrdinal(8)
        End If

        NewEMISSIONSource = New BindingSource
        NewEMISSIONSource.DataSource = newDT2

        If TmpEMISSION.Rows.Count <> 0 Then
            i = 0
            For i = 0 To TmpEMISSION.Rows.Count - 1
                TmpEMISSION.Rows(i).Item("PROID") = newProID
                TmpEMISSION.Rows(i).Item("EMSUP_D") = UpdateTime
            Next i

            i = 0
            x = 0
            For i = 0 To TmpEMISSION.Rows.Count - 1
                ' Each source row gets its own AddNew. Starting a new AddNew commits the previous
                ' one, and the EndEdit after the loop commits the last.
                drv = NewEMISSIONSource.AddNew
                For x = 0 To TmpEMISSION.Columns.Count - 1
                    drv.Item(x) = TmpEMISSION.Rows(i).Item(x)
                Next x
            Next i
        End If

        NewEMISSIONSource.EndEdit()
        Dim cbEMISSION As New OleDb.OleDbCommandBuilder(SourceEMISSION2)
        cbEMISSION.QuotePrefix = "["
        cbEMISSION.QuoteSuffix = "]"
        ' Only the UPDATE command is assigned, but once the builder is attached to the adapter it
        ' also supplies the INSERT command for the rows added above.
        SourceEMISSION2.UpdateCommand = cbEMISSION.GetUpdateCommand()
        SourceEMISSION2.Update(newDT2)
        newDT2.AcceptChanges()

        strSQL = "SELECT * FROM EXCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & sourceDEVID & " AND PROID=" & sourceProID
        ' Both EXCESS adapters use the connection held by FacDataEntry, not the one opened at the
        ' top of this method.
        SourceEXCESS = New OleDb.OleDbDataAdapter(strSQL, FacDataEntry.fdeConnection)
        TmpEXCESS.Clear()
        SourceEXCESS.Fill(TmpEXCESS)

        strSQL = "SELECT * FROM EXCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & sourceDEVID & " AND PROID=" & newProID
        SourceEXCESS2 = New OleDb.OleDbDataAdapter(strSQL, FacDataEntry.fdeConnection)
        newDT3.Clear()
        SourceEXCESS2.Fill(newDT3)

        NewEXCESSSource = New BindingSource
        NewEXCESSSource.DataSource = newDT3

        ' EXCESS copies only get the new PROID. They have no timestamp column set, unlike PROCESS
        ' and EMISSION.
        If TmpEXCESS.Rows.Count <> 0 Then
            i = 0
            For i = 0 To TmpEXCESS.Rows.Count - 1
                TmpEXCESS.Rows(i).Item("PROID") = newProID
            Next i

            i = 0
            x = 0
            For i = 0 To TmpEXCESS.Rows.Count - 1
                drv = NewEXCESSSource.AddNew
                For x = 0 To TmpEXCESS.Columns.Count - 1
                    drv.Item(x) = TmpEXCESS.Rows(i).Item(x)
                Next x
            Next i
        End If

        NewEXCESSSource.EndEdit()
        Dim cbEXCESS As New OleDb.OleDbCommandBuilder(SourceEXCESS2)
        cbEXCESS.QuotePrefix = "["
        cbEXCESS.QuoteSuffix = "]"
        SourceEXCESS2.UpdateCommand = cbEXCESS.GetUpdateCommand()

        SourceEXCESS2.Update(newDT3)
        newDT3.AcceptChanges()

        fdeConnection.Close()

    End Sub

    ''' <summary>
    ''' CancelEdit discards the row being edited, and RejectChanges rolls every unsaved addition,
    ''' edit and deletion in DtPROCESS back to the last AcceptChanges, which is the last load or
    ''' save.
    ''' </summary>
    Public Sub ProcessDataUNDOALL()
        SourcePROCESS.CancelEdit()
        DtPROCESS.RejectChanges()
    End Sub

    Public Sub SavePROCESSData()
        SourcePROCESS.EndEdit()

        ' Grid cell 7 goes into SIC and cell 8 into SCC. These are checked against blank values
        ' just below.
        If DataGridView1.CurrentRow IsNot Nothing Then
        Dim lRow As Integer = DataGridView1.CurrentRow.Index
        SIC = DataGridView1.Rows(lRow).Cells(7).Value.ToString
        SCC = DataGridView1.Rows(lRow).Cells(8).Value.ToString
        End If

        Dim UpdateTime As DateTime
        UpdateTime = DateTime.Now

        ' The check applies only when the grid has a current row. On failure the method returns
        ' before anything is written, but the EndEdit above has already committed the grid edit
        ' into DtPROCESS.
        If DataGridView1.CurrentRow IsNot Nothing AndAlso (SIC = "" Or SCC = "") Then
            MsgBox("The process SIC and/or SCC must be completed before you can save your data.", MsgBoxStyle.Exclamation, "SIC and/or SCC are Missing")
            Exit Sub
        End If

        Dim newrow As DataRow
        ' Column 47, shown as "Last Updated", is stamped only on added or modified rows. Unchanged
        ' and deleted rows keep their value.
        For Each newrow In DtPROCESS.Rows
            If newrow.RowState = DataRowState.Added Or newrow.RowState = DataRowState.Modified Then
                newrow.Item(47) = UpdateTime
            End If
        Next newrow

        Dim cbPROCESS As New OleDb.OleDbCommandBuilder(DaPROCESS)

        cbPROCESS.QuotePrefix = "["
        cbPROCESS.QuoteSuffix = "]"
        ' All three commands are generated from DaPROCESS's SELECT, so DaPROCESS must have been
        ' created by GetPROCESSTable. The bracket quoting wraps table and column names in the
        ' generated SQL.
        DaPROCESS.UpdateCommand = cbPROCESS.GetUpdateCommand()
        DaPROCESS.DeleteCommand = cbPROCESS.GetDeleteCommand()
        DaPROCESS.InsertCommand = cbPROCESS.GetInsertCommand()

        DaPROCESS.Update(DtPROCESS)
        ' AcceptChanges resets every row state, so a second save without further edits sends
        ' nothing and CheckIfRecordsChanged returns False.
        DtPROCESS.AcceptChanges()
        FDEFacDataEntry.SetCRecord()
    End Sub

    Public Sub DebugProcessColumns()
        Dim strColumns As String = ""
        Dim X As Integer
        For X = 0 To DtPROCESS.Columns.Count - 1
            strColumns = strColumns & DtPROCESS.Columns(X).ColumnName.ToUpper & ","
        Next X
    End Sub

    Private Sub fdeProcess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub fdeProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers this instance in FDEFacProcess before loading, so code that reaches the form
        ' through that variable finds it.
        FDEFacProcess = Me
        GetPROCESSTable()
        DataGridView1.DataSource = SourcePROCESS
        ' HideColumns runs after the data source is set because the grid creates its columns from
        ' the bound table.
        HideColumns()
    End Sub

    Public Sub HideColumns()
        Dim lColumn As Integer
        For lColumn = 0 To DataGridView1.ColumnCount - 1
            ' Only columns 4, 5, 10, 42 and 47 stay visible. Because the indexes are fixed
            ' positions, a change in the PROCESS column order would show and label different
            ' fields.
            If lColumn <> 4 And lColumn <> 5 And lColumn <> 10 And lColumn <> 42 And lColumn <> 47 Then
                DataGridView1.Columns(lColumn).Visible = False
            End If
        Next

        DataGridView1.Columns(4).HeaderText = "Device ID"
        DataGridView1.Columns(5).HeaderText = "Process ID"
        DataGridView1.Columns(10).HeaderText = "Set to Release ID"
        DataGridView1.Columns(42).HeaderText = "Process Description"
        DataGridView1.Columns(47).HeaderText = "Last Updated"
        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim x As New fdeProcessSub
        x.ShowDialog()
    End Sub

    Private Sub NextRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextRecordToolStripMenuItem.Click
        SourcePROCESS.MoveNext()
    End Sub

    Private Sub PreviousRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousRecordToolStripMenuItem.Click
        SourcePROCESS.MovePrevious()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SourcePROCESS.CancelEdit()
    End Sub

    Private Sub UndoAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ProcessDataUNDOALL()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Columns 4 and 5 of the current row, which HideColumns labels Device ID and Process ID,
        ' are converted to Integer and passed to DeleteProcess.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Me.Focus()
        Dim lRow As Integer
        lRow = DataGridView1.CurrentRow.Index
        DeleteProcess(CType(DataGridView1.Item(4, lRow).Value, Integer), CType(DataGridView1.Item(5, lRow).Value, Integer))
    End Sub

    Private Sub ChangeRecordKeyFieldsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeRecordKeyFieldsToolStripMenuItem.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim PPID As New fdeChangeProcessID
        Dim lRow As Integer
        lRow = DataGridView1.CurrentRow.Index
        ' The dialog is given the current row's device and process IDs as the starting point for
        ' the key change.
        PPID.SetDEVID(CType(DataGridView1.Item(4, lRow).Value, Integer))
        PPID.SetPROID(CType(DataGridView1.Item(5, lRow).Value, Integer))
        PPID.ShowDialog()
    End Sub

    Private Sub DuplicateProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateProcessToolStripMenuItem.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        'Duplicate Emission and Excess records
        Me.Focus()
        Dim i As Integer
        i = DataGridView1.CurrentRow.Index
        ' InputBox returns an empty string when the user cancels or enters nothing, and in that
        ' case nothing is done.
        Dim dPROID As String = InputBox("Enter a new unique process ID", "Duplicate process")
        If dPROID <> "" Then
            FDEFacDataEntry.StatusLabel1.Text = "Saving record..."
            ' Pending edits are saved first so that the duplicate reads the current values from
            ' the database.
            SavePROCESSData()
            FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."
            ' The existence check uses the current device and the entered ID together with the
            ' facility key. A match stops the copy so that no second row is created with the same
            ' primary key.
            If fdeAddFormPanels.CheckIfProcessExists(DataGridView1.Item(4, i).Value, dPROID, FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR) Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Else
                FDEFacDataEntry.StatusLabel1.Text = "Updating records..."
                ' Arguments are the current row's device ID, its process ID, and the entered ID as
                ' the new process ID.
                DuplicateProcess(DataGridView1.Item(4, i).Value, DataGridView1.Item(5, i).Value, dPROID)
                SavePROCESSData()
                FDEFacDataEntry.SetCRecord()
                FDEFacDataEntry.UPDATEStatusbar()
            End If
        End If
    End Sub

    Private Sub AddNewProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewProcessToolStripMenuItem.Click
        Me.Focus()
        Dim X As New fdeNewProcessRecord
        ' Current edits are saved before the new-process dialog opens.
        SavePROCESSData()
        X.ShowDialog()
    End Sub

    Private Sub SaveRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRecordToolStripMenuItem.Click
        Me.Focus()
        SavePROCESSData()
        ' After saving, the main form's tree view is reloaded.
        FDEFacDataEntry.LoadTreeview()

    End Sub

    ''' <summary>
    ''' Opens a SelectForm configured with a target control and a form type, shown modally. The
    ''' other ButtonN_Click handlers below follow the same pattern with different settings. These
    ''' handlers have no Handles clause.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessRID, SelectForm.FormTyp.RELEASEID, "Select Release ID", "Select ID", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessNAICS, SelectForm.FormTyp.NAICS, "Select NAICS", "Select NAICS", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessSIC, SelectForm.FormTyp.SIC, "Select SIC", "Select SIC", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessSCC, SelectForm.FormTyp.SCC, "Select SCC", "Select SCC", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessHPDY, SelectForm.FormTyp.HPDY, "Select HPDY", "Select HPDY", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessDPWK, SelectForm.FormTyp.DPWK, "Select DPWK", "Select DPWK", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessIsDefault, SelectForm.FormTyp.DEFISDEFAULT, "Select Default Code", "Select Code", False, True)
        x.ShowDialog()
    End Sub

    ''' <summary>
    ''' Recalculates the EMS value of the non-GHG EMISSION rows for the given device and process
    ''' from each row's EMFACT and the process rate column PR. The rate is taken from the in-memory
    ''' DtPROCESS, so an unsaved rate change is used. Nothing is done when dDEV is empty or no rows
    ''' match, and the user must confirm before any row changes.
    ''' </summary>
    Public Sub UpdateEMSPRbyEF(ByVal dDEV As String, ByVal dPROID As String)
        Dim fdeConnection As OleDb.OleDbConnection
        Dim newDT2 As New DataTable
        Dim SourceEMISSION2 As OleDb.OleDbDataAdapter

        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        Dim UpdateTime As DateTime
        UpdateTime = DateTime.Now
        Dim EMSPRver As Integer = 0
        Dim strSQL As String
        Dim Answer As MsgBoxResult
        Dim i As Integer

        If dDEV <> "" Then
            strSQL = ""
            ' Rows whose TempCategory is 'GHG' are excluded in the SQL itself. Rows of other
            ' categories are loaded but left unchanged by the loop, apart from Toxics and
            ' Criteria.
            strSQL = "SELECT * FROM EMISSION WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB='" & FacDataEntry.AB & "' AND DIS='" & FacDataEntry.DIS & "' AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & dDEV & " AND PROID=" & dPROID & " AND TempCategory<>'GHG'"
            SourceEMISSION2 = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
            newDT2.Clear()
            SourceEMISSION2.Fill(newDT2)
            If newDT2.Rows.Count <> 0 Then
                Answer = MsgBox("Your process rate has changed.  You can automatically update all associated emission records that have a emission factor.  Would you like to update all emission data associated with this process?", _
                            MsgBoxStyle.YesNo, "Update Annual Emissions")
                If Answer = vbYes Then
                    i = 0
                    For i = 0 To newDT2.Rows.Count - 1
                        If newDT2.Rows(i).Item("TempCategory") = "Toxics" Then
                            If Not IsDBNull(newDT2.Rows(i).Item("EMFACT")) Then
                                ' Val reads the leading number and yields 0 for non-numeric text.
                                ' The rate comes from the first DtPROCESS row matching DEV and
                                ' PROID. For example, EMFACT 0.5 and PR 100 give EMS 50.
                                Dim dEMFACT As Single = CType(Val(newDT2.Rows(i).Item("EMFACT")), Single)
                                Dim dEMSPR As Single = CType(Val(DtPROCESS.Select("DEV=" & dDEV & " AND PROID=" & dPROID)(0).Item("PR").ToString), Single)
                                Dim Eacem As Single
                                Eacem = dEMFACT * dEMSPR
                                newDT2.Rows(i).Item("EMS") = Eacem
                                newDT2.Rows(i).Item("EMSUP") = UpdateTime
                                newDT2.Rows(i).Item("EMSUPID") = UserID
                                ' Counts only rows actually recalculated. Rows with a null EMFACT
                                ' are skipped and not counted.
                                EMSPRver = EMSPRver + 1
                            End If
                            'Criteria Emissions Calculations
                        ElseIf newDT2.Rows(i).Item("TempCategory") = "Criteria" Then
                            If Not IsDBNull(newDT2.Rows(i).Item("EMFACT")) Then
                                Dim dEMFACT As Single = CType(Val(newDT2.Rows(i).Item("EMFACT")), Single)
                                Dim dEMSPR As Single = CType(Val(DtPROCESS.Select("DEV=" & dDEV & " AND PROID=" & dPROID)(0).Item("PR").ToString), Single)
                                Dim Ecem As Single

                                ' Criteria rows divide the product by 2000. For example, EMFACT 4
                                ' and PR 1000 give 4000 / 2000 = 2.
                                Ecem = ((dEMFACT * dEMSPR) / 2000)   'EMFACT is user input tons per ACTIVITY, thus EMS is tons.  EACT is activity rate that corresponds with EMFACT
                                newDT2.Rows(i).Item("EMS") = Ecem
                                newDT2.Rows(i).Item("EMSUP") = UpdateTime
                                newDT2.Rows(i).Item("EMSUPID") = UserID
                                EMSPRver = EMSPRver + 1
                            End If
                        End If
                    Next i
                    Dim cbEMISSION As New OleDb.OleDbCommandBuilder(SourceEMISSION2)
                    cbEMISSION.QuotePrefix = "["
                    cbEMISSION.QuoteSuffix = "]"
                    SourceEMISSION2.UpdateCommand = cbEMISSION.GetUpdateCommand()
                    SourceEMISSION2.Update(newDT2)
                    newDT2.AcceptChanges()
                    ' The process row is saved after the emission rows, so the rate used in the
                    ' calculation is also written. The final message reports the recalculated
                    ' count against the number of rows loaded.
                    SavePROCESSData()
                    FDEFacDataEntry.SetCRecord()
                    MsgBox("Finished.  " & EMSPRver.ToString & " of " & newDT2.Rows.Count.ToString & " emission records have been updated.", MsgBoxStyle.Information, "Emission Records Updated")
                End If
            End If
        End If
        ' The connection opened at the top is closed on every path, including when dDEV is empty
        ' or the user declines.
        fdeConnection.Close()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As New SelectForm
        x.FormSettings(SelectForm.TrgtCntrl.fdeProcessPRORIG, SelectForm.FormTyp.DEFPRORIG, "Select Process Rate Origin Code", "Select Code", False, True)
        x.ShowDialog()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ImportProcessDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportProcessDataToolStripMenuItem.Click

        Try
            Dim fdeFileDialog As OpenFileDialog
            Dim fdeImportForm As fdeExcelImport
            Dim fdeMyResult As DialogResult

            fdeFileDialog = New OpenFileDialog
            ' The dialog accepts .xls files. The chosen path is stored in fdeExcelFile before the
            ' import form opens. Any exception raised by the dialog or the import is caught and
            ' discarded without a message.
            fdeFileDialog.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            fdeMyResult = fdeFileDialog.ShowDialog()
            If fdeMyResult = Windows.Forms.DialogResult.OK Then

                If fdeFileDialog.FileName <> "" Then

                    fdeExcelFile = fdeFileDialog.FileName

                    fdeImportForm = New fdeExcelImport
                    fdeImportForm.FormSettings(fdeExcelImport.TrgtCntrl.Process, "", "", False, True)
                    fdeImportForm.ShowDialog()

                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub ImportEmissionDataForTheCurrentProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportEmissionDataForTheCurrentProcessToolStripMenuItem.Click

        Try
            Dim fdeFileDialog As OpenFileDialog
            Dim fdeImportForm As fdeExcelImport
            Dim fdeMyResult As DialogResult

            fdeFileDialog = New OpenFileDialog
            fdeFileDialog.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            fdeMyResult = fdeFileDialog.ShowDialog()
            If fdeMyResult = Windows.Forms.DialogResult.OK Then

                If fdeFileDialog.FileName <> "" Then

                    fdeExcelFile = fdeFileDialog.FileName

                    fdeImportForm = New fdeExcelImport
                    ' Unlike the other two import handlers, this one opens fdeExcelImport without
                    ' calling FormSettings.
                    fdeImportForm.ShowDialog()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportDataToolStripMenuItem.Click

        Try
            Dim fdeFileDialog As OpenFileDialog
            Dim fdeImportForm As fdeExcelImport
            Dim fdeMyResult As DialogResult

            fdeFileDialog = New OpenFileDialog
            fdeFileDialog.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            fdeMyResult = fdeFileDialog.ShowDialog()
            If fdeMyResult = Windows.Forms.DialogResult.OK Then

                If fdeFileDialog.FileName <> "" Then

                    fdeExcelFile = fdeFileDialog.FileName

                    fdeImportForm = New fdeExcelImport
                    ' Same sequence as the Import Process Data handler: pick an .xls file, store
                    ' its path, and open the import form set to the Process target.
                    fdeImportForm.FormSettings(fdeExcelImport.TrgtCntrl.Process, "", "", False, True)
                    fdeImportForm.ShowDialog()

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
