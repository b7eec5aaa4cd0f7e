' Handles the menu commands and grid events that change release, supplemental and device records
' for the facility whose key (FACID, CO, AB, DIS, YEAR) is held on the form. Renaming a release or
' device asks for a new ID and stops on non-numeric text or when the CheckIf...Exists call returns
' True. Otherwise it rewrites the row and its child rows through OleDbDataAdapter and
' OleDbCommandBuilder inside one transaction. Deletes build parameterised DELETE statements on one
' reused command, with AddFacilityKeyParameters adding the key parameters ahead of the row's own
' ID. Edit and add commands open modal dialogs primed with the same key, and after a change the
' handlers rebind the affected grid and refresh the status bar or tree view.
Imports System.Data.OleDb
Imports Microsoft.Win32.Registry
Imports EID.GlobalVariables

Partial Public Class FacDataEntry
        Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renames the release in the current row: the old ID is column 0 of DataGridView1 and the new
    ''' one comes from an InputBox. Cancel and an empty entry both return "", which skips straight
    ''' to the rebind, while a non-numeric or flagged entry exits without rebinding.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click
        Dim intselrowIndex As Integer
        Dim strNew As String

        ' CurrentRow is read on the next line, so an empty grid has to leave first.
        If Me.DataGridView1.RowCount = 0 Then Exit Sub
        intselrowIndex = Me.DataGridView1.CurrentRow.Index  'Get current table row index

        strNew = InputBox(Prompt:="Enter a New unique release ID", Title:="Change Release ID")
        If strNew <> "" Then
            Dim intNew As Integer
            ' TryParse with default styles accepts surrounding spaces and a leading sign: " 12"
            ' gives 12 and "-3" gives -3, while "12a" fails and ends the handler.
            If Not Integer.TryParse(strNew, intNew) Then
                MsgBox("The release ID must be a number.", MsgBoxStyle.Exclamation, "Change Release ID")
                Exit Sub
            End If

            StatusLabel1.Text = "Check for duplicate records..."
            ' The check receives the typed text with the five facility key values, and a True
            ' result ends the handler before anything is written.
            If fdeAddFormPanels.CheckIfReleaseExists(strNew, FACID, CO, AB, DIS, YEAR) = True Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If

            StatusLabel1.Text = "Updating records..."
            ' The parameter is Integer; the typed text was converted above, so a non-numeric entry
            ' is rejected before any record is touched.
            Call UpdateReleaseandChildRecKeys(Me.DataGridView1.Item(0, intselrowIndex).Value, intNew)
            Call UPDATEStatusbar()
        End If
        ' Sits outside the If, so the release grid is reloaded after Cancel too, even though
        ' nothing changed.
        Call ReleaseDataBind()
    End Sub

    ''' <summary>
    ''' Renumbers the STACK row and then its PROCESS rows, under the current facility key. Both
    ''' adapter Updates share one transaction, so if the PROCESS step fails the STACK rows are
    ''' not renumbered either.
    ''' </summary>
    Public Sub UpdateReleaseandChildRecKeys(oldRSLID As Integer, newRSLID As Integer)
        Dim i As Integer
        Dim conn As OleDbConnection

        Dim dba As OleDbDataAdapter
        Dim dbb As OleDbDataAdapter

        Dim objdt As New DataTable
        Dim objdt2 As New DataTable

        ' Taken once so that every STACK and PROCESS row touched by this call receives the same
        ' stku_d and PRUP_D stamp.
        Dim mystkdupdate As Date = Date.Now
        Dim updatecmd As String = ""

        'open database connection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        ' Open runs before Try, so a failed Open throws without reaching Finally. Once the
        ' connection is open, Finally closes it on every path, and closing with the transaction
        ' still pending rolls that transaction back.
        conn.Open()
        Try
        Dim tx As OleDbTransaction = conn.BeginTransaction()

        ' update stack_d
        updatecmd = "SELECT * FROM STACK WHERE FACID=? And CO=? And AB=? AND DIS=? AND YEAR=? AND STK=?"

        dba = New OleDbDataAdapter(updatecmd, conn)
        ' The connection holds a pending transaction, so OleDb requires every command run on it to
        ' carry that transaction, and Fill would throw without this line.
        dba.SelectCommand.Transaction = tx
        ' OleDb binds ? placeholders by position, not by name, so the STK value must be added
        ' after the facility key parameters to land on the last ?.
        AddFacilityKeyParameters(dba.SelectCommand)
        dba.SelectCommand.Parameters.AddWithValue("@STK", oldRSLID)
        objdt.Clear()
        dba.Fill(objdt)
        i = 0
        ' Only rows stored with the old STK were filled. With no match the loop does nothing and
        ' Update sends no statement. For example, renaming 3 to 7 fills the STK=3 rows and sets
        ' STK to 7 in memory only.
        For i = 0 To objdt.Rows.Count - 1
            objdt.Rows(i).Item("STK") = newRSLID
            objdt.Rows(i).Item("stku_d") = mystkdupdate
        Next i

        Dim cb2 As OleDbCommandBuilder = New OleDbCommandBuilder(dba)
        cb2.QuotePrefix = "["
        cb2.QuoteSuffix = "]"
        ' The builder writes an UPDATE whose WHERE clause uses each row's original values, so the
        ' 7 reaches the row still stored as 3. Bracket quoting keeps column names such as YEAR
        ' from clashing with Jet SQL words.
        dba.UpdateCommand = cb2.GetUpdateCommand()

        dba.Update(objdt)
        objdt.AcceptChanges()

        ' PROCESS rows that point at the old STK get the same new value, which keeps them attached
        ' to the renamed STACK row.
        updatecmd = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND STK=?"

        dbb = New OleDbDataAdapter(updatecmd, conn)
        dbb.SelectCommand.Transaction = tx
        AddFacilityKeyParameters(dbb.SelectCommand)
        dbb.SelectCommand.Parameters.AddWithValue("@STK", oldRSLID)
        objdt2.Clear()
        dbb.Fill(objdt2)
        i = 0

        For i = 0 To objdt2.Rows.Count - 1
            objdt2.Rows(i).Item("STK") = newRSLID
            objdt2.Rows(i).Item("PRUP_D") = mystkdupdate

        Next i

        Dim cb1 As OleDbCommandBuilder = New OleDbCommandBuilder(dbb)
        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"
        dbb.UpdateCommand = cb1.GetUpdateCommand()

        dbb.Update(objdt2)
        objdt2.AcceptChanges()

        ' Both tables change together only here. An exception before this point leaves the
        ' transaction uncommitted, and the Close in Finally discards it.
        tx.Commit()
        Finally
            conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Opens the release edit dialog. When any row is selected it uses column 0 of the current row,
    ''' otherwise the first row. The empty-grid exit comes first because Item(0, 0) would fail on no
    ''' rows, and nothing is rebound after the dialog closes.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim NewForm As New fdeReleaseSub
        Dim intselrowIndex As Integer

        If Me.DataGridView1.RowCount = 0 Then Exit Sub
        intselrowIndex = Me.DataGridView1.CurrentRow.Index  'Get current table row index
        If Me.DataGridView1.SelectedRows.Count <> 0 Then
            NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView1.Item(0, intselrowIndex).Value)
        Else
            NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView1.Item(0, 0).Value)
        End If

        NewForm.SetNewRecord(False)
        NewForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the current release to a new ID through DuplicateRelease. Unlike the rename, it
    ''' requires a selected row rather than just a non-empty grid, and it refreshes both the release
    ''' grid and the tree view after Cancel as well as after a copy.
    ''' </summary>
    Private Sub ToolStripMenuItem28_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click
        Dim intselrowIndex As Integer
        Dim strNew As String

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("You must select a release first.", MsgBoxStyle.Exclamation, "Select a Release")
            Exit Sub
        End If


        intselrowIndex = Me.DataGridView1.CurrentRow.Index  'Get current table row index

        strNew = InputBox(Prompt:="Enter a new unique release ID", Title:="Duplicate Release")
        If strNew <> "" Then
            Dim intNew As Integer
            If Not Integer.TryParse(strNew, intNew) Then
                MsgBox("The release ID must be a number.", MsgBoxStyle.Exclamation, "Duplicate Release")
                Exit Sub
            End If

            StatusLabel1.Text = "Saving record..."
            ' This status text goes to the form held in GlobalForms.FDEFacDataEntry, while the
            ' line above writes to this instance's label.
            GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."
            ' A True result exits before the copy, skipping the grid and tree refresh below.
            If fdeAddFormPanels.CheckIfReleaseExists(strNew, FACID, CO, AB, DIS, YEAR) = True Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If

            GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Updating records..."
            DuplicateRelease(Me.DataGridView1.Item(0, intselrowIndex).Value, intNew)
            Call UPDATEStatusbar()

        End If

        Call ReleaseDataBind()
        UpdateTreeView1()

    End Sub

    ''' <summary>
    ''' Hands the five facility key values to the new-release dialog and shows it modally, and no
    ''' grid is reloaded here afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim NewRec As New fdeNewRelease

        NewRec.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        NewRec.SetForm(False)
        NewRec.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same pattern as the new-release command, for the supplemental record dialog.
    ''' </summary>
    Private Sub ToolStripMenuItem23_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click
        Dim NewForm As New fdeNewSupRecord

        NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        NewForm.SetForm(False)
        NewForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes each selected supplemental row from S_UP for the current facility, matched by the
    ''' POL value in column 0 of that row. The confirmation message counts the selected rows.
    ''' </summary>
    Private Sub ToolStripMenuItem25_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click

        Dim objcmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim strSQL As String
        Dim i As Integer

        Dim response As MsgBoxResult = MsgBox("You are about to delete " & Me.DataGridView6.SelectedRows.Count & " record(s).  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If response = MsgBoxResult.Yes Then

            conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            objcmd = New OleDbCommand
            objcmd.Connection = conn

            objcmd.Connection.Open()
            Try

            ' The DELETE statements leave the grid's rows in place, so the SelectedRows indexes
            ' stay valid for the whole loop, and SupDataBind reloads the grid afterwards.
            For i = Me.DataGridView6.SelectedRows.Count - 1 To 0 Step -1

                strSQL = ""
                strSQL = "DELETE * FROM S_UP WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND POL=?"

                objcmd.CommandText = strSQL
                ' The single command is reused for every row, so the previous row's parameters are
                ' cleared before the key and POL are added again in placeholder order.
                objcmd.Parameters.Clear()
                AddFacilityKeyParameters(objcmd)
                objcmd.Parameters.AddWithValue("@POL", Me.DataGridView6.SelectedRows(i).Cells(0).Value)
                objcmd.ExecuteNonQuery()

            Next i

            Catch ex As OleDbException
                ' Each DELETE runs on its own with no transaction, so rows deleted before a
                ' failing one stay deleted. The remaining rows are not tried, and the grid and
                ' tree are still refreshed below. Other exception types propagate after Finally
                ' closes the connection, skipping the refresh.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Delete Failed")
            Finally
                conn.Close()
            End Try
            Call SupDataBind()
            Call UpdateTreeView1()

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens the supplemental edit dialog for the current row's POL when any row is selected, or
    ''' for the first row otherwise. An empty grid does nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem24_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem24.Click
        Dim NewForm As New fdeSupplementalSub
        Dim intselrowIndex As Integer

        If Me.DataGridView6.RowCount <> 0 Then
            intselrowIndex = Me.DataGridView6.CurrentRow.Index  'Get current table row index
            If Me.DataGridView6.SelectedRows.Count <> 0 Then
                NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView6.Item(0, intselrowIndex).Value)
            Else
                NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView6.Item(0, 0).Value)
            End If

            NewForm.SetNewRecord(False)
            NewForm.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same row choice and dialog as the supplemental edit menu, but does not call
    ''' SetNewRecord before ShowDialog.
    ''' </summary>
    Private Sub DataGridView6_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView6.DoubleClick
        Dim NewForm As New fdeSupplementalSub
        Dim intselrowIndex As Integer

        If Me.DataGridView6.RowCount <> 0 Then
            intselrowIndex = Me.DataGridView6.CurrentRow.Index  'Get current table row index

            If Me.DataGridView6.SelectedRows.Count <> 0 Then
                NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView6.Item(0, intselrowIndex).Value)
            Else
                NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView6.Item(0, 0).Value)
            End If

            NewForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the new-release command, for the new-device dialog.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim NewRec As New fdeNewDevice

        NewRec.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        NewRec.SetForm(False)
        NewRec.ShowDialog()
    End Sub

    ''' <summary>
    ''' Device counterpart of the release edit command, reading the DEV from column 0 of
    ''' DataGridView2.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Dim NewForm As New fdeDeviceSub
        Dim intselrowIndex As Integer

        If Me.DataGridView2.RowCount = 0 Then Exit Sub
        intselrowIndex = Me.DataGridView2.CurrentRow.Index  'Get current table row index

        If Me.DataGridView2.SelectedRows.Count <> 0 Then
            NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView2.Item(0, intselrowIndex).Value)
        Else
            NewForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, Me.DataGridView2.Item(0, 0).Value)
        End If


        NewForm.SetNewRecord(False)
        NewForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes each selected device and, for the same DEV under the current facility key, its rows
    ''' in PROCESS, EMISSION and EXCESS.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Dim objcmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim strSQL As String
        Dim i As Integer


        ' The count shown is the number of selected devices. Each one also removes its PROCESS and
        ' EMISSION and EXCESS rows.
        Dim response As MsgBoxResult = MsgBox("You are about to delete " & Me.DataGridView2.SelectedRows.Count & " record(s) and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If response = MsgBoxResult.Yes Then

            conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            objcmd = New OleDbCommand
            objcmd.Connection = conn

            'delete all child tables
            objcmd.Connection.Open()
            Try
            ' Every statement for every selected device runs in this transaction. If any statement
            ' throws, Commit is skipped, the Close in Finally rolls back all of them, and the
            ' exception leaves the handler before DeviceDataBind.
            objcmd.Transaction = conn.BeginTransaction()

            ' All four deletes for a device use the same DEV value from the selected row, taken
            ' from column 0.
            For i = Me.DataGridView2.SelectedRows.Count - 1 To 0 Step -1

                strSQL = ""
                strSQL = "DELETE * FROM DEVICE WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND DEV=?"

                objcmd.CommandText = strSQL
                objcmd.Parameters.Clear()
                AddFacilityKeyParameters(objcmd)
                objcmd.Parameters.AddWithValue("@DEV", Me.DataGridView2.SelectedRows(i).Cells(0).Value)
                objcmd.ExecuteNonQuery()

                'now delete from PROCESS where same keys
                strSQL = ""
                strSQL = "DELETE * FROM PROCESS WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND DEV=?"

                objcmd.CommandText = strSQL
                ' Cleared before each statement because the same command object carries all four
                ' deletes.
                objcmd.Parameters.Clear()
                AddFacilityKeyParameters(objcmd)
                objcmd.Parameters.AddWithValue("@DEV", Me.DataGridView2.SelectedRows(i).Cells(0).Value)
                objcmd.ExecuteNonQuery()

                'now delete from EMISSION where same key
                strSQL = ""
                strSQL = "DELETE * FROM EMISSION WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND DEV=?"

                objcmd.CommandText = strSQL
                objcmd.Parameters.Clear()
                AddFacilityKeyParameters(objcmd)
                objcmd.Parameters.AddWithValue("@DEV", Me.DataGridView2.SelectedRows(i).Cells(0).Value)
                objcmd.ExecuteNonQuery()

                'now delete from EXCESS where same key
                strSQL = ""
                strSQL = "DELETE * FROM EXCESS WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND DEV=?"

                objcmd.CommandText = strSQL
                objcmd.Parameters.Clear()
                AddFacilityKeyParameters(objcmd)
                objcmd.Parameters.AddWithValue("@DEV", Me.DataGridView2.SelectedRows(i).Cells(0).Value)
                objcmd.ExecuteNonQuery()

            Next i

            ' Reached only after all four deletes succeeded for every selected device.
            objcmd.Transaction.Commit()
            Finally
                conn.Close()
            End Try
            Call DeviceDataBind()
        Else
            ' Leaving here also skips UpdateTreeView1 below, so the tree is refreshed only after a
            ' confirmed delete.
            Exit Sub
        End If

        Call UpdateTreeView1()
    End Sub

    ''' <summary>
    ''' Renames the device in the current row through UpdateDeviceandChildRecKeys, after the same
    ''' numeric check and an existence check through CheckIfDEVICEExists. Unlike the release rename,
    ''' it does not call UPDATEStatusbar and reloads the device grid only when an ID was accepted.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Dim intselrowIndex As Integer
        Dim strNew As String

        If Me.DataGridView2.RowCount = 0 Then Exit Sub
        intselrowIndex = Me.DataGridView2.CurrentRow.Index  'Get current table row index

        strNew = InputBox(Prompt:="Enter a new unique device ID", Title:="Change Device ID")
        If strNew <> "" Then
            Dim intNew As Integer
            If Not Integer.TryParse(strNew, intNew) Then
                MsgBox("The device ID must be a number.", MsgBoxStyle.Exclamation, "Change Device ID")
                Exit Sub
            End If

            ' This status text is written to the form held in GlobalForms, while the update
            ' message below goes to this instance.
            GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."
            If fdeAddFormPanels.CheckIfDEVICEExists(strNew, FACID, CO, AB, DIS, YEAR) = True Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If

            StatusLabel1.Text = "Updating records..."
            ' The parameter is Integer; non-numeric text was rejected above before any
            ' row changes.
            Call UpdateDeviceandChildRecKeys(Me.DataGridView2.Item(0, intselrowIndex).Value, intNew)
            Call DeviceDataBind()
        End If

    End Sub

    ''' <summary>
    ''' Moves one device and its PROCESS, EMISSION and EXCESS rows to a new DEV within the current
    ''' facility key. Each table is updated in this order, inside one transaction. A failure partway
    ''' leaves no table changed.
    ''' </summary>
    Public Sub UpdateDeviceandChildRecKeys(oldDEVID As Integer, newDEVID As Integer)
        Dim i As Integer
        Dim conn As OleDbConnection

        Dim dba As OleDbDataAdapter
        Dim dbb As OleDbDataAdapter
        Dim dbc As OleDbDataAdapter
        Dim dbe As OleDbDataAdapter

        Dim objdt As New DataTable
        Dim objdt2 As New DataTable
        Dim objdt3 As New DataTable
        Dim objdt5 As New DataTable

        ' Taken once so that DEVU_D, PRUP_D and EMSUP_D all receive the same stamp across the
        ' three tables.
        Dim mydevudate As Date = Date.Now
        Dim updatecmd As String = ""

        'open database connection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        conn.Open()
        Try
        ' Each adapter's SelectCommand is tied to this transaction below. OleDb rejects commands
        ' on a connection with a pending transaction unless they carry it.
        Dim tx As OleDbTransaction = conn.BeginTransaction()

        ' update device DEVU_D
        updatecmd = "SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?"

        dba = New OleDbDataAdapter(updatecmd, conn)
        dba.SelectCommand.Transaction = tx
        AddFacilityKeyParameters(dba.SelectCommand)
        ' Added after the key parameters so that it fills the last positional ?.
        dba.SelectCommand.Parameters.AddWithValue("@DEV", oldDEVID)
        objdt.Clear()
        dba.Fill(objdt)
        i = 0
        ' Example: moving device 4 to 9 fills the DEVICE rows stored with DEV=4 and sets DEV to 9
        ' and DEVU_D to the shared stamp in memory.
        For i = 0 To objdt.Rows.Count - 1
            objdt.Rows(i).Item("DEV") = newDEVID
            objdt.Rows(i).Item("DEVU_D") = mydevudate
        Next i

        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(dba)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        ' As in the release rename, the generated UPDATE finds each row by its original values,
        ' and the brackets quote names such as YEAR.
        dba.UpdateCommand = cb.GetUpdateCommand()

        dba.Update(objdt)
        objdt.AcceptChanges()

        ' update process PRUP_D
        updatecmd = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?"

        dbb = New OleDbDataAdapter(updatecmd, conn)
        dbb.SelectCommand.Transaction = tx
        AddFacilityKeyParameters(dbb.SelectCommand)
        dbb.SelectCommand.Parameters.AddWithValue("@DEV", oldDEVID)
        objdt2.Clear()
        dbb.Fill(objdt2)
        i = 0

        For i = 0 To objdt2.Rows.Count - 1
            objdt2.Rows(i).Item("DEV") = newDEVID
            objdt2.Rows(i).Item("PRUP_D") = mydevudate

        Next i

        Dim cb1 As OleDbCommandBuilder = New OleDbCommandBuilder(dbb)
        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"
        dbb.UpdateCommand = cb1.GetUpdateCommand()

        dbb.Update(objdt2)
        objdt2.AcceptChanges()

        'update EMISSION EMSUP_D
        updatecmd = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?"

        dbc = New OleDbDataAdapter(updatecmd, conn)
        dbc.SelectCommand.Transaction = tx
        AddFacilityKeyParameters(dbc.SelectCommand)
        dbc.SelectCommand.Parameters.AddWithValue("@DEV", oldDEVID)
        objdt3.Clear()
        dbc.Fill(objdt3)
        i = 0

        For i = 0 To objdt3.Rows.Count - 1
            objdt3.Rows(i).Item("DEV") = newDEVID
            objdt3.Rows(i).Item("EMSUP_D") = mydevudate
        Next i

        Dim cb2 As OleDbCommandBuilder = New OleDbCommandBuilder(dbc)
        cb2.QuotePrefix = "["
        cb2.QuoteSuffix = "]"
        dbc.UpdateCommand = cb2.GetUpdateCommand()

        dbc.Update(objdt3)
        objdt3.AcceptChanges()

        'update EXCESS
        updatecmd = "SELECT * FROM EXCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?"

        dbe = New OleDbDataAdapter(updatecmd, conn)
        dbe.SelectCommand.Transaction = tx
        AddFacilityKeyParameters(dbe.SelectCommand)
        dbe.SelectCommand.Parameters.AddWithValue("@DEV", oldDEVID)
        objdt5.Clear()
        dbe.Fill(objdt5)
        i = 0

        ' EXCESS rows get only the new DEV, and no date column is stamped for this table.
        For i = 0 To objdt5.Rows.Count - 1
            objdt5.Rows(i).Item("DEV") = newDEVID
        Next i

        Dim cb3 As OleDbCommandBuilder = New OleDbCommandBuilder(dbe)
        cb3.QuotePrefix = "["
        cb3.QuoteSuffix = "]"
        dbe.UpdateCommand = cb3.GetUpdateCommand()

        dbe.Update(objdt5)
        objdt5.AcceptChanges()

        ' All four tables change together here. Any earlier exception leaves the transaction
        ' pending, and Finally's Close rolls it back.
        tx.Commit()
        Finally
            conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Copies the current device to a new ID through DuplicateDevice, using the same selection
    ''' check, numeric check and CheckIfDEVICEExists guard as the other device commands. Cancel
    ''' still reaches the grid and tree refresh, while the numeric and duplicate checks exit without
    ''' it.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click

        Dim intselrowIndex As Integer
        Dim strNew As String

        If Me.DataGridView2.SelectedRows.Count = 0 Then
            MsgBox("You must select a device first.", MsgBoxStyle.Exclamation, "Select a Device")
            Exit Sub
        End If

        intselrowIndex = Me.DataGridView2.CurrentRow.Index  'Get current table row index

        strNew = InputBox(Prompt:="Enter a new unique device ID", Title:="Duplicate Device")
        If strNew <> "" Then
            Dim intNew As Integer
            If Not Integer.TryParse(strNew, intNew) Then
                MsgBox("The device ID must be a number.", MsgBoxStyle.Exclamation, "Duplicate Device")
                Exit Sub
            End If

            StatusLabel1.Text = "Check for duplicate records..."
            If fdeAddFormPanels.CheckIfDEVICEExists(strNew, FACID, CO, AB, DIS, YEAR) = True Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If

            StatusLabel1.Text = "Updating records..."
            Call DuplicateDevice(Me.DataGridView2.Item(0, intselrowIndex).Value, intNew)
            ' Called only after DuplicateDevice returns, so an exception from it leaves the status
            ' bar, grid and tree as they were.
            Call UPDATEStatusbar()

        End If

        Call DeviceDataBind()
        Call UpdateTreeView1()

    End Sub


End Class
