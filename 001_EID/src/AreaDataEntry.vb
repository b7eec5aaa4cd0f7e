' Runs a data-entry window for one table of process records, read from a Jet database into a
' DataTable and edited through a shared BindingSource that drives both the grid and every bound
' text box. A record key of five shared strings (PROID, CO, AB, DIS, YEAR) links it to other
' windows: callers set it, or ask for a new record, before the form loads, and Load uses it to
' choose the starting row. Grid selection and the navigation menus write the current row back into
' the key. Edits stay in the DataTable until SavePROCESSData stamps the changed rows and writes
' them through a command builder. Closing offers to save and then refreshes the explorer window
' and the project tree.
Imports System.ComponentModel

Public Class AreaDataEntry
    ''' <summary>
    ''' Shared, so it is one value for every open window of this form; NewRecordStarting sets it and
    ''' NewAreaRecord clears it before opening the new-record dialog.
    ''' </summary>
    Public Shared NewRecordStart As Boolean = False
    ''' <summary>
    ''' One BindingSource for all instances; each Load points it at that window's own table, so the
    ''' most recently loaded window owns it.
    ''' </summary>
    Public Shared SourcePROCESS As New BindingSource
    ''' <summary>
    ''' Key of the selected record, shared so other windows can read or set it. SetAlphaRecord fills
    ''' it from outside, SetCurrentRecord from the grid, and GetAreaRecordPosition and Button2 read
    ''' it.
    ''' </summary>
    Public Shared PROID, CO, AB, DIS, YEAR As String
    ''' <summary>
    ''' Must be set through SetNewRecord before Load runs: True skips positioning on the key and
    ''' opens the new-record dialog once the boxes are bound.
    ''' </summary>
    Private NewRecord As Boolean = False
    Public Shared adeConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' Each window gets its own table, filled once in Load; edits, additions and removals pile up
    ''' here until a save or an undo.
    ''' </summary>
    Private DtPROCESS As New DataTable
    ''' <summary>
    ''' Shared adapter built from adeSQLstr; SavePROCESSData derives its insert, update and delete
    ''' commands from this select, so the query decides which columns can be written.
    ''' </summary>
    Public Shared DaPROCESS As OleDb.OleDbDataAdapter
    Public Sub SetNewRecord(Value As Boolean)
        NewRecord = Value
    End Sub
    Public Sub NewRecordStarting(Value As Boolean)
        NewRecordStart = Value
    End Sub
    ''' <summary>
    ''' Call before the form loads: Load matches all five values against the rows to pick the
    ''' starting position, and a key with no match leaves the first row current.
    ''' </summary>
    Public Sub SetAlphaRecord(dPROID As String, dCO As String, dAB As String, dDIS As String, dYEAR As String)
        PROID = dPROID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
    End Sub
    Public Sub SetCurrentRecord()
        ' Skips when nothing is selected or the Process ID cell is empty, as on a fresh or new
        ' row, so the shared key keeps its last value instead of taking blanks.
        If DataGridView1.SelectedRows.Count = 0 OrElse DataGridView1.CurrentRow.Cells(5).Value Is Nothing Then Exit Sub
        Dim RowIndex As Integer = DataGridView1.CurrentRow.Index
        ' Reads the grid's cells, not the table row: cell 5 is the Process ID column and cell 6
        ' the Year column that HideColumns labels, while cells 0, 2 and 3 are hidden columns
        ' holding CO, AB and DIS.
        PROID = DataGridView1.Rows(RowIndex).Cells(5).Value.ToString
        CO = DataGridView1.Rows(RowIndex).Cells(0).Value.ToString
        AB = DataGridView1.Rows(RowIndex).Cells(2).Value.ToString
        DIS = DataGridView1.Rows(RowIndex).Cells(3).Value.ToString
        YEAR = DataGridView1.Rows(RowIndex).Cells(6).Value.ToString
    End Sub

    Private Sub AreaDataEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        ' Mono pushes a binding only when its box validates, so an edit still in its box is pushed here.
        PushBoundValues(SourcePROCESS)
        ' Only a real difference counts here, since CheckIfRecordsChanged first discards rows that
        ' merely got their own values back from the bound boxes.
        If CheckIfRecordsChanged() = True Then
            Dim result As MsgBoxResult = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If result = MsgBoxResult.Yes Then
                SavePROCESSData()
            ElseIf result = MsgBoxResult.No Then
                ' Choosing No closes without saving and also returns before the explorer and tree
                ' refresh below.
                Exit Sub
            Else
                ' Cancel keeps the window open, yet the explorer and tree are still refreshed
                ' because the code below runs either way.
                e.Cancel = True
            End If

        End If
        ' Reloads the explorer the way it was filled: every record when its search box is empty,
        ' otherwise the same search again, so a saved change shows up there.
        If AAreawideExplorer.ToolStripTextBox1.Text = "" Then
            AAreawideExplorer.GetAllRecords()
        Else
            AAreawideExplorer.SearchDatabase()
        End If
        LoadProjectTreeview()
    End Sub

    ''' <summary>
    ''' SourcePROCESS is Shared: a closed window's grid would follow the next window's load and
    ''' write its own current row into the Shared key, so it is unbound.
    ''' </summary>
    Private Sub AreaDataEntry_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        DataGridView1.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Order matters here: load the table, position on the key, then bind grid and boxes, then add
    ''' a new record if asked. Binding before positioning would let the grid's first selection
    ''' overwrite the shared key.
    ''' </summary>
    Private Sub AreaDataEntry_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Publishes this instance through the global that other forms use to reach the open
        ' data-entry window.
        ADEAreaDataEntry = Me
        SplitContainer1.Panel2Collapsed = False
        ' Uses the Jet 4.0 OLE DB provider on the database file named by CDatabase.
        adeConnection = New OleDb.OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase))
        adeConnection.Open()
        DaPROCESS = New OleDb.OleDbDataAdapter(adeSQLstr, adeConnection)
        DaPROCESS.Fill(DtPROCESS)
        SourcePROCESS.DataSource = DtPROCESS
        ' The table is disconnected after the fill; a later Update on the adapter opens and closes
        ' this connection itself, so it need not stay open.
        adeConnection.Close()
        ' Positioning happens before the grid and text boxes are bound, so they show the selected
        ' record from the start and the grid's selection keeps its key. A new record skips this and
        ' is created below instead.
        If NewRecord = False Then GetAreaRecordPosition()
        DataGridView1.DataSource = SourcePROCESS
        HideColumns()

        ' Typed letters are upper-cased in every edit box, including the numeric ones where it has
        ' no effect on digits.
        txtPROID.CharacterCasing = CharacterCasing.Upper
        txtPRDESC.CharacterCasing = CharacterCasing.Upper
        TextBox1.CharacterCasing = CharacterCasing.Upper
        TextBox7.CharacterCasing = CharacterCasing.Upper
        TextBox8.CharacterCasing = CharacterCasing.Upper
        txtPRUNITS.CharacterCasing = CharacterCasing.Upper
        txtPRUP.CharacterCasing = CharacterCasing.Upper
        TextBox2.CharacterCasing = CharacterCasing.Upper
        txtSIC.CharacterCasing = CharacterCasing.Upper
        txtPRORIG.CharacterCasing = CharacterCasing.Upper
        txtPRREL.CharacterCasing = CharacterCasing.Upper
        txtS.CharacterCasing = CharacterCasing.Upper
        txtPROD1.CharacterCasing = CharacterCasing.Upper
        txtPROD2.CharacterCasing = CharacterCasing.Upper
        txtHPDY.CharacterCasing = CharacterCasing.Upper
        txtDPWK.CharacterCasing = CharacterCasing.Upper
        txtWPYR.CharacterCasing = CharacterCasing.Upper
        txtYREST.CharacterCasing = CharacterCasing.Upper
        txtJANT.CharacterCasing = CharacterCasing.Upper
        txtFEBT.CharacterCasing = CharacterCasing.Upper
        txtMART.CharacterCasing = CharacterCasing.Upper
        txtAPRT.CharacterCasing = CharacterCasing.Upper
        txtMAYT.CharacterCasing = CharacterCasing.Upper
        txtJUNT.CharacterCasing = CharacterCasing.Upper
        txtJULT.CharacterCasing = CharacterCasing.Upper
        txtAUGT.CharacterCasing = CharacterCasing.Upper
        txtSEPT.CharacterCasing = CharacterCasing.Upper
        txtOCTT.CharacterCasing = CharacterCasing.Upper
        txtNOVT.CharacterCasing = CharacterCasing.Upper
        txtDECT.CharacterCasing = CharacterCasing.Upper
        txtCO.CharacterCasing = CharacterCasing.Upper
        txtAB.CharacterCasing = CharacterCasing.Upper
        txtDIS.CharacterCasing = CharacterCasing.Upper
        txtYEAR.CharacterCasing = CharacterCasing.Upper
        ' Adding a second binding to a control's Text property raises an error, so any existing
        ' bindings are removed before the fresh ones are added.
        txtPROID.DataBindings.Clear()
        txtPRDESC.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        txtPRUNITS.DataBindings.Clear()
        txtPRUP.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtSIC.DataBindings.Clear()
        txtPRORIG.DataBindings.Clear()
        txtPRREL.DataBindings.Clear()
        txtS.DataBindings.Clear()
        txtPROD1.DataBindings.Clear()
        txtPROD2.DataBindings.Clear()
        txtHPDY.DataBindings.Clear()
        txtDPWK.DataBindings.Clear()
        txtWPYR.DataBindings.Clear()
        txtYREST.DataBindings.Clear()
        txtJANT.DataBindings.Clear()
        txtFEBT.DataBindings.Clear()
        txtMART.DataBindings.Clear()
        txtAPRT.DataBindings.Clear()
        txtMAYT.DataBindings.Clear()
        txtJUNT.DataBindings.Clear()
        txtJULT.DataBindings.Clear()
        txtAUGT.DataBindings.Clear()
        txtSEPT.DataBindings.Clear()
        txtOCTT.DataBindings.Clear()
        txtNOVT.DataBindings.Clear()
        txtDECT.DataBindings.Clear()
        txtCO.DataBindings.Clear()
        txtAB.DataBindings.Clear()
        txtDIS.DataBindings.Clear()
        txtYEAR.DataBindings.Clear()
        ' Each box follows the current row of SourcePROCESS by column name, so moving the position
        ' in the grid or menus refills every box.
        txtPROID.DataBindings.Add("Text", SourcePROCESS, "PROID")
        txtPRDESC.DataBindings.Add("Text", SourcePROCESS, "PRDESC")
        TextBox1.DataBindings.Add("Text", SourcePROCESS, "PRUP_D")
        TextBox7.DataBindings.Add("Text", SourcePROCESS, "CONF")
        TextBox8.DataBindings.Add("Text", SourcePROCESS, "PR_FORECAST")
        txtPRUNITS.DataBindings.Add("Text", SourcePROCESS, "PRUNITS")
        txtPRUP.DataBindings.Add("Text", SourcePROCESS, "PRUP")
        TextBox2.DataBindings.Add("Text", SourcePROCESS, "PRUPID")
        txtSIC.DataBindings.Add("Text", SourcePROCESS, "SIC")
        txtPRORIG.DataBindings.Add("Text", SourcePROCESS, "PRORIG")
        txtPRREL.DataBindings.Add("Text", SourcePROCESS, "PRREL")
        txtS.DataBindings.Add("Text", SourcePROCESS, "S")
        txtPROD1.DataBindings.Add("Text", SourcePROCESS, "PROD1")
        txtPROD2.DataBindings.Add("Text", SourcePROCESS, "PROD2")
        txtHPDY.DataBindings.Add("Text", SourcePROCESS, "HPDY")
        txtDPWK.DataBindings.Add("Text", SourcePROCESS, "DPWK")
        txtWPYR.DataBindings.Add("Text", SourcePROCESS, "WPYR")
        txtYREST.DataBindings.Add("Text", SourcePROCESS, "YREST")
        txtJANT.DataBindings.Add("Text", SourcePROCESS, "JANT")
        txtFEBT.DataBindings.Add("Text", SourcePROCESS, "FEBT")
        txtMART.DataBindings.Add("Text", SourcePROCESS, "MART")
        txtAPRT.DataBindings.Add("Text", SourcePROCESS, "APRT")
        txtMAYT.DataBindings.Add("Text", SourcePROCESS, "MAYT")
        txtJUNT.DataBindings.Add("Text", SourcePROCESS, "JUNT")
        txtJULT.DataBindings.Add("Text", SourcePROCESS, "JULT")
        txtAUGT.DataBindings.Add("Text", SourcePROCESS, "AUGT")
        txtSEPT.DataBindings.Add("Text", SourcePROCESS, "SEPT")
        txtOCTT.DataBindings.Add("Text", SourcePROCESS, "OCTT")
        txtNOVT.DataBindings.Add("Text", SourcePROCESS, "NOVT")
        txtDECT.DataBindings.Add("Text", SourcePROCESS, "DECT")
        txtCO.DataBindings.Add("Text", SourcePROCESS, "CO")
        txtAB.DataBindings.Add("Text", SourcePROCESS, "AB")
        txtDIS.DataBindings.Add("Text", SourcePROCESS, "DIS")
        txtYEAR.DataBindings.Add("Text", SourcePROCESS, "YEAR")

        ' Runs after binding so whatever the new-record dialog adds to SourcePROCESS appears in
        ' the grid and the boxes at once.
        If NewRecord = True Then AddNewRecord()
        ' An empty result, or a new-record dialog that added nothing to an empty table, brings up
        ' the no-record dialog.
        If SourcePROCESS.Count = 0 Then
            Dim adeNoRecordArea As New adeNoRecordArea()
            adeNoRecordArea.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Scans every row for one whose five key columns equal the shared key and moves the source
    ''' there. For example, with rows keyed 10/A, 11/A and 10/B and a key of 11/A, the position
    ''' becomes 1.
    ''' </summary>
    Private Sub GetAreaRecordPosition()
        For d As Integer = 0 To SourcePROCESS.Count - 1 Step 1
            Dim currentrow As DataRowView = SourcePROCESS(d)
            ' The loop has no early exit, so if two rows share the key the later one becomes
            ' current; with no match the position stays where the fill left it.
            If currentrow("PROID") = PROID And currentrow("CO") = CO And currentrow("AB") = AB And currentrow("DIS") = DIS And currentrow("YEAR") = YEAR Then
                SourcePROCESS.Position = d
            End If
        Next
    End Sub
    Public Function GetIndex() As Integer
        Dim counter As Integer = 0
        For Each row As DataRow In DtPROCESS.Rows
            If row("PROID").ToString = PROID And row("CO").ToString = CO And row("AB").ToString = AB And row("DIS").ToString = DIS Then
                Dim YRz As String = row("YEAR").ToString
                If YRz = YEAR Then

                End If
            End If
            counter = counter + 1
        Next
    End Function
    ''' <summary>
    ''' Shows only columns 5, 6, 42 and 47 by index, so the grid needs at least 48 columns from
    ''' adeSQLstr, and reordering that query changes what these headers sit over.
    ''' </summary>
    Public Sub HideColumns()
        For c As Integer = 0 To DataGridView1.ColumnCount - 1 Step 1
            If c <> 5 And c <> 6 And c <> 42 And c <> 47 Then
                DataGridView1.Columns(c).Visible = False
            End If
        Next
        DataGridView1.Columns(5).HeaderText = "Process ID"
        DataGridView1.Columns(6).HeaderText = "Year"
        DataGridView1.Columns(42).HeaderText = "Process Description"
        DataGridView1.Columns(47).HeaderText = "Last Updated"
        ' Sized after hiding so only the four visible columns are measured.
        DataGridView1.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Guards against losing edits when starting a new record: pending changes must be saved first,
    ''' and declining leaves the form as it was with no new record.
    ''' </summary>
    Public Sub NewAreaRecord()
        If CheckIfRecordsChanged() = True Then
            Dim result As MsgBoxResult = MsgBox("You should save your changes before creating a new record.  Would you like to save your changes now?", MsgBoxStyle.YesNo, "Save Changes")
            If result = MsgBoxResult.Yes Then
                SaveAll()
                NewRecord = False
            Else
                Exit Sub
            End If

        End If

        ' Clears the shared flag before the dialog opens.
        NewRecordStart = False
        AddNewRecord()

    End Sub
    Public Sub SaveAll()
        SavePROCESSData()
    End Sub
    ''' <summary>
    ''' Opens the new-record dialog modally; the EndEdit afterwards commits whatever edit is pending
    ''' on SourcePROCESS so that it counts as a change for the next save check.
    ''' </summary>
    Public Sub AddNewRecord()
        Dim New_REC As New adeNewAreaRecord
        New_REC.ShowDialog()
        SourcePROCESS.EndEdit()
    End Sub
    Public Function CheckIfRecordsChanged() As Boolean
        ' Commits the edit in progress on the current row first; without it, text just typed would
        ' not appear in GetChanges.
        SourcePROCESS.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtPROCESS)
        ' GetChanges returns Nothing when no row is added, modified or deleted, which is the only
        ' case reported as unchanged.
        If IsNothing(DtPROCESS.GetChanges) Then
            CheckIfRecordsChanged = False
        Else
            CheckIfRecordsChanged = True
        End If
    End Function
    ''' <summary>
    ''' Writes every pending change in the table to the database in one Update, after stamping added
    ''' and modified rows with the save time.
    ''' </summary>
    Public Sub SavePROCESSData()
        ' The last edit may still sit only in its box, so it is pushed and committed before the
        ' row states are read.
        PushBoundValues(SourcePROCESS)
        SourcePROCESS.EndEdit()
        ' Taken once so all rows in one save share an identical time; three edited rows saved
        ' together get the same Last Updated value.
        Dim timeStamp As Date = Date.Now
        Dim oRow As DataRow
        For Each oRow In DtPROCESS.Rows
            ' Deleted rows are left alone, since their values can no longer be set, and unchanged
            ' rows keep their old stamp.
            If oRow.RowState = DataRowState.Added Or oRow.RowState = DataRowState.Modified Then
                ' Item 47 is the column HideColumns shows as Last Updated; the stamp is set before
                ' Update so it is written with the row.
                oRow.Item(47) = timeStamp
            End If
        Next
        ' The builder generates commands from the adapter's select; it needs a key column in that
        ' result to build update and delete commands, and Update fails for those rows without one.
        Dim builder As New OleDb.OleDbCommandBuilder(DaPROCESS)
        ' Brackets let column names that are Jet reserved words or contain spaces, such as YEAR,
        ' appear in the generated SQL.
        builder.QuotePrefix = "["
        builder.QuoteSuffix = "]"
        DaPROCESS.UpdateCommand = builder.GetUpdateCommand()
        DaPROCESS.DeleteCommand = builder.GetDeleteCommand()
        DaPROCESS.InsertCommand = builder.GetInsertCommand()
        ' Sends inserts, updates and deletes for every changed row; if it throws, the call below
        ' is skipped and the changes stay pending in the table.
        DaPROCESS.Update(DtPROCESS)
        DtPROCESS.AcceptChanges()
    End Sub

    ''' <summary>
    ''' At the last row MoveNext leaves the position unchanged, so the key is simply read again from
    ''' the same row.
    ''' </summary>
    Private Sub NextRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextRecordToolStripMenuItem.Click
        SourcePROCESS.MoveNext()
        SetCurrentRecord()
    End Sub

    Private Sub PreviousRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousRecordToolStripMenuItem.Click
        SourcePROCESS.MovePrevious()
        SetCurrentRecord()
    End Sub

    Private Sub SplitViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SplitViewToolStripMenuItem.Click
        SplitViewOnOff()
    End Sub

    ''' <summary>
    ''' Toggles the lower panel and the menu tick together; opening it refreshes the lookup boxes
    ''' from the current SIC code, and an empty SIC leaves their previous text.
    ''' </summary>
    Public Sub SplitViewOnOff()
        If SplitViewToolStripMenuItem.Checked = True Then
            SplitContainer1.Panel2Collapsed = True
            SplitViewToolStripMenuItem.Checked = False
        Else
            SplitContainer1.Panel2Collapsed = False
            SplitViewToolStripMenuItem.Checked = True
            If txtSIC.Text <> "" Then TextBox3.Text = GetEICSUMN(txtSIC.Text)
            If txtSIC.Text <> "" Then TextBox4.Text = GetEICMATN(txtSIC.Text)
            If txtSIC.Text <> "" Then TextBox8.Text = GetEICSUBN(txtSIC.Text)
            If txtSIC.Text <> "" Then TextBox9.Text = GetEICSOUN(txtSIC.Text)
            If txtSIC.Text <> "" Then TextBox5.Text = GetREIC2(txtSIC.Text)
        End If

    End Sub

    Private Sub DeleteRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRecordToolStripMenuItem.Click
        ' Without a current row there is nothing to delete, as when the table is empty.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim RowIndex As Integer = DataGridView1.CurrentRow.Index
        ' Cells 4 and 5 of the grid's current row are passed as the process values; the grid row
        ' and the SourcePROCESS current item are the same row because the grid is bound to it.
        DeleteProcess(DataGridView1.Item(4, RowIndex).Value, DataGridView1.Item(5, RowIndex).Value)
        If SourcePROCESS.Count = 0 Then
            Dim adeNoRecordArea As New adeNoRecordArea()
            adeNoRecordArea.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' After a Yes it removes the current row and saves straight away, so the delete reaches the
    ''' database without waiting for the Save menu; No changes nothing.
    ''' </summary>
    Public Sub DeleteProcess(DEV As Integer, PRO As Double)
        Dim result As MsgBoxResult = MsgBox("You are about to delete this process record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If result = MsgBoxResult.Yes Then
            SourcePROCESS.RemoveCurrent()
            SaveAll()
        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs)
        Dim aePROC As New adeProcess
        If SplitViewToolStripMenuItem.Checked = True Then
            'do nothing
        Else
            aePROC.ShowDialog()
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        SaveAll()
    End Sub

    ''' <summary>
    ''' Reverts only the edit in progress on the current row; once EndEdit has run, as in
    ''' CheckIfRecordsChanged or a save, there is nothing left for it to undo.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        SourcePROCESS.CancelEdit()
    End Sub

    Private Sub UndoAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoAllToolStripMenuItem.Click
        ' The pending edit is cancelled first, then RejectChanges returns every row to its state
        ' at the last fill or save, removing added rows and restoring removed ones.
        SourcePROCESS.CancelEdit()
        DtPROCESS.RejectChanges()
    End Sub

    Private Sub NewRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewRecordToolStripMenuItem.Click
        NewAreaRecord()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim adeSettings As New adeSettings
        adeSettings.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CalcUniform()
    End Sub
    ''' <summary>
    ''' Spreads 100 evenly over the twelve month boxes: 100 / 12 gives 8.333…, formatting keeps
    ''' "8.33", and each month gets 8.33, so the months total 99.96 rather than 100.
    ''' </summary>
    Public Sub CalcUniform()
        Dim Jan As Single
        Dim tstr As String
        Jan = 100 / 12
        Jan = Format(Jan, "0.00")
        ' Converting the rounded Single back to a string yields the text written to all twelve
        ' boxes; the boxes are bound, so the values reach the row when the bindings push them.
        tstr = Jan
        txtJANT.Text = tstr
        txtFEBT.Text = tstr
        txtMART.Text = tstr
        txtAPRT.Text = tstr
        txtMAYT.Text = tstr
        txtJUNT.Text = tstr
        txtJULT.Text = tstr
        txtAUGT.Text = tstr
        txtSEPT.Text = tstr
        txtOCTT.Text = tstr
        txtNOVT.Text = tstr
        txtDECT.Text = tstr
    End Sub

    ''' <summary>
    ''' Opens the selection dialog set up for the HPDY field of this window.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim nform As New SelectForm
        nform.FormSettings(SelectForm.TrgtCntrl.adeProcessHPDY, SelectForm.FormTyp.HPDY, "Select HPDY", "Select HPDY", False, True)
        nform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same dialog, set up for the DPWK field.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim nform As New SelectForm
        nform.FormSettings(SelectForm.TrgtCntrl.adeProcessDPWK, SelectForm.FormTyp.DPWK, "Select DPWK", "Select DPWK", False, True)
        nform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Passes the shared key in the order CO, AB, DIS, PROID, YEAR, which differs from
    ''' SetAlphaRecord's order, then opens the emissions dialog modally.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim adeEmissionAll As New adeEmissionAll
        adeEmissionAll.SetPROID(CO, AB, DIS, PROID, YEAR)
        adeEmissionAll.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the process dialog only while the split view is off; with the lower panel showing, a
    ''' double-click does nothing.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick1(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim aePROC As New adeProcess
        If SplitViewToolStripMenuItem.Checked = True Then
            'do nothing
        Else
            aePROC.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the shared key in step with the grid; during loading or clearing no row is selected
    ''' and the key is left as it was.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        SetCurrentRecord()
    End Sub

    Private Sub txtCO_TextChanged(sender As Object, e As EventArgs) Handles txtCO.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtAB_TextChanged(sender As Object, e As EventArgs) Handles txtAB.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtDIS_TextChanged(sender As Object, e As EventArgs) Handles txtDIS.TextChanged
        updateCOABDIS()
    End Sub
    ''' <summary>
    ''' Any change to one of the three code boxes redoes all three name lookups; an empty code
    ''' leaves its name box showing the previous text.
    ''' </summary>
    Sub updateCOABDIS()
        If txtCO.Text <> "" Then TextBox10.Text = GetCON(txtCO.Text)
        If txtAB.Text <> "" Then TextBox11.Text = GetABN(txtAB.Text)
        If txtDIS.Text <> "" Then TextBox12.Text = GetDISN(txtDIS.Text)
    End Sub

    ''' <summary>
    ''' Leaving this box, whether or not its text changed, stamps the bound update time and user
    ''' boxes with the current local time and UserID, and this happens before its own numeric check
    ''' below.
    ''' </summary>
    Private Sub TextBox6_Leave(sender As Object, e As EventArgs) Handles TextBox6.Leave
        Dim timeStamp As Date = Date.Now
        Dim dte_time As String = timeStamp.ToString
        txtPRUP.Text = dte_time
        TextBox2.Text = UserID
    End Sub

    ''' <summary>
    ''' Same check in every numeric box: empty text passes, anything IsNumeric rejects shows a
    ''' message, selects the whole entry and cancels so focus stays in the box.
    ''' </summary>
    Private Sub txtYREST_Validating(sender As Object, e As CancelEventArgs) Handles txtYREST.Validating
        If txtYREST.Text <> "" Then
            If Not IsNumeric(txtYREST.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtYREST.SelectionStart = 0
                txtYREST.SelectionLength = txtYREST.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Guards the box bound to the CONF column.
    ''' </summary>
    Private Sub TextBox7_Validating(sender As Object, e As CancelEventArgs) Handles TextBox7.Validating
        If TextBox7.Text <> "" Then
            If Not IsNumeric(TextBox7.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                TextBox7.SelectionStart = 0
                TextBox7.SelectionLength = TextBox7.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtWPYR_Validating(sender As Object, e As CancelEventArgs) Handles txtWPYR.Validating
        If txtWPYR.Text <> "" Then
            If Not IsNumeric(txtWPYR.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtWPYR.SelectionStart = 0
                txtWPYR.SelectionLength = txtWPYR.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtDPWK_Validating(sender As Object, e As CancelEventArgs) Handles txtDPWK.Validating
        If txtDPWK.Text <> "" Then
            If Not IsNumeric(txtDPWK.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtDPWK.SelectionStart = 0
                txtDPWK.SelectionLength = txtDPWK.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtHPDY_Validating(sender As Object, e As CancelEventArgs) Handles txtHPDY.Validating
        If txtHPDY.Text <> "" Then
            If Not IsNumeric(txtHPDY.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtHPDY.SelectionStart = 0
                txtHPDY.SelectionLength = txtHPDY.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtPRORIG_Validating(sender As Object, e As CancelEventArgs) Handles txtPRORIG.Validating
        If txtPRORIG.Text <> "" Then
            If Not IsNumeric(txtPRORIG.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtPRORIG.SelectionStart = 0
                txtPRORIG.SelectionLength = txtPRORIG.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtS_Validating(sender As Object, e As CancelEventArgs) Handles txtS.Validating
        If txtS.Text <> "" Then
            If Not IsNumeric(txtS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtS.SelectionStart = 0
                txtS.SelectionLength = txtS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This box has no binding set up in Load, so the check only affects what the Leave handler
    ''' above is allowed to follow.
    ''' </summary>
    Private Sub TextBox6_Validating(sender As Object, e As CancelEventArgs) Handles TextBox6.Validating
        If TextBox6.Text <> "" Then
            If Not IsNumeric(TextBox6.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                TextBox6.SelectionStart = 0
                TextBox6.SelectionLength = TextBox6.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtPRREL_Validating(sender As Object, e As CancelEventArgs) Handles txtPRREL.Validating
        If txtPRREL.Text <> "" Then
            If Not IsNumeric(txtPRREL.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtPRREL.SelectionStart = 0
                txtPRREL.SelectionLength = txtPRREL.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtDECT_Validating(sender As Object, e As CancelEventArgs) Handles txtDECT.Validating
        If txtDECT.Text <> "" Then
            If Not IsNumeric(txtDECT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtDECT.SelectionStart = 0
                txtDECT.SelectionLength = txtDECT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtNOVT_Validating(sender As Object, e As CancelEventArgs) Handles txtNOVT.Validating
        If txtNOVT.Text <> "" Then
            If Not IsNumeric(txtNOVT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtNOVT.SelectionStart = 0
                txtNOVT.SelectionLength = txtNOVT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The twelve month boxes each run this check; the "8.33" written by CalcUniform passes it.
    ''' </summary>
    Private Sub txtJANT_Validating(sender As Object, e As CancelEventArgs) Handles txtJANT.Validating
        If txtJANT.Text <> "" Then
            If Not IsNumeric(txtJANT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJANT.SelectionStart = 0
                txtJANT.SelectionLength = txtJANT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtSEPT_Validating(sender As Object, e As CancelEventArgs) Handles txtSEPT.Validating
        If txtSEPT.Text <> "" Then
            If Not IsNumeric(txtSEPT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtSEPT.SelectionStart = 0
                txtSEPT.SelectionLength = txtSEPT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtAUGT_Validating(sender As Object, e As CancelEventArgs) Handles txtAUGT.Validating
        If txtAUGT.Text <> "" Then
            If Not IsNumeric(txtAUGT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtAUGT.SelectionStart = 0
                txtAUGT.SelectionLength = txtAUGT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtJULT_Validating(sender As Object, e As CancelEventArgs) Handles txtJULT.Validating
        If txtJULT.Text <> "" Then
            If Not IsNumeric(txtJULT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJULT.SelectionStart = 0
                txtJULT.SelectionLength = txtJULT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtJUNT_Validating(sender As Object, e As CancelEventArgs) Handles txtJUNT.Validating
        If txtJUNT.Text <> "" Then
            If Not IsNumeric(txtJUNT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJUNT.SelectionStart = 0
                txtJUNT.SelectionLength = txtJUNT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtMAYT_Validating(sender As Object, e As CancelEventArgs) Handles txtMAYT.Validating
        If txtMAYT.Text <> "" Then
            If Not IsNumeric(txtMAYT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMAYT.SelectionStart = 0
                txtMAYT.SelectionLength = txtMAYT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtAPRT_Validating(sender As Object, e As CancelEventArgs) Handles txtAPRT.Validating
        If txtAPRT.Text <> "" Then
            If Not IsNumeric(txtAPRT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtAPRT.SelectionStart = 0
                txtAPRT.SelectionLength = txtAPRT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtMART_Validating(sender As Object, e As CancelEventArgs) Handles txtMART.Validating
        If txtMART.Text <> "" Then
            If Not IsNumeric(txtMART.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMART.SelectionStart = 0
                txtMART.SelectionLength = txtMART.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtFEBT_Validating(sender As Object, e As CancelEventArgs) Handles txtFEBT.Validating
        If txtFEBT.Text <> "" Then
            If Not IsNumeric(txtFEBT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtFEBT.SelectionStart = 0
                txtFEBT.SelectionLength = txtFEBT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last of the month checks; the form's closing handler clears any cancel these set so the
    ''' window can still close.
    ''' </summary>
    Private Sub txtOCTT_Validating(sender As Object, e As CancelEventArgs) Handles txtOCTT.Validating
        If txtOCTT.Text <> "" Then
            If Not IsNumeric(txtOCTT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtOCTT.SelectionStart = 0
                txtOCTT.SelectionLength = txtOCTT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the areawide data screen topic in the compiled help file found under the
        ' application files path.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "areawidedatascreen.htm")
    End Sub

    ''' <summary>
    ''' Saves all pending changes the same way as the Save menu.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveAll()
    End Sub
End Class
