''' <summary>
''' Receptor data entry: the RECEP rows of the explorer's query (rdeSQLstr) in a grid, and the
''' current row's fields beside it. All fields bind to the shared SourceREC, which rdeNewReceptor
''' adds to and rdeReceptorSub also edits.
''' </summary>
Public Class RecDataEntry
    ''' <summary>
    ''' Shared flag that NewReceptorRecord clears before it opens the new-receptor dialog; being
    ''' Shared, one value serves every instance of this form.
    ''' </summary>
    Public Shared NewRecordStart As Boolean
    ''' <summary>
    ''' Shared binding source for the grid and every bound box on this form; other forms that edit
    ''' receptors work on the same rows through it.
    ''' </summary>
    Public Shared SourceREC As New BindingSource
    ''' <summary>
    ''' Key of the receptor to open (receptor ID, county, air basin, district, group).
    ''' SetAlphaRecord fills it and GetRecordPosition matches on all five.
    ''' </summary>
    Public Shared RECID, CO, AB, DIS, RECGROUP As String
    ''' <summary>
    ''' Read only in Load, so SetNewRecord must be called before the form is shown to open it in
    ''' new-record mode.
    ''' </summary>
    Private NewRecord As Boolean = False
    Private DtREC As New DataTable
    ''' <summary>
    ''' Replaced on every LoadData, so SaveRECData always builds its commands from the most recent
    ''' query text.
    ''' </summary>
    Public Shared DaREC As OleDb.OleDbDataAdapter
    Private NoRecordPrompt As rdeNewRecRecord

    Private Sub RecDataEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers this instance globally before anything else runs, so forms opened from here
        ' can reach it.
        GlobalForms.RDERecDataEntry = Me
        LoadData()
        ' The grid is bound after LoadData has filled the table, so its columns already exist when
        ' HideColumns indexes them.
        DataGridView1.DataSource = SourceREC
        HideColumns()
        ' The position is set before the boxes are bound, so they show the chosen receptor as soon
        ' as they appear.
        If NewRecord = False Then GetRecordPosition()
        ' Each pair is text box = column; the location field pairs in RECLocationFields are
        ' appended to the list.
        BindRECFields(Me, "txtRECID=RECID,txtCO=CO,txtAB=AB,txtDIS=DIS,txtRECGROUP=RECGROUP,txtRECNAME=RECNAME,txtRECTYPE=RECTYPE,txtPOPRES=POPRES,txtPOPWORK=POPWORK," & RECLocationFields)
        ' A new record is asked for once the fields are bound, so its row shows at once.
        If NewRecord = True Then AddNewRecord() Else NoRecords()
    End Sub

    ''' <summary>
    ''' With no receptor to show, the prompt offers to add one (NewReceptorRecord closes it).
    ''' </summary>
    Private Sub NoRecords()
        ' Counts rows in the shared source, so it is 0 when the query returned nothing or the last
        ' row was just deleted.
        If SourceREC.Count = 0 Then
            NoRecordPrompt = New rdeNewRecRecord
            NoRecordPrompt.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Stores the key in the shared fields; call it before the form loads so GetRecordPosition can
    ''' find the row.
    ''' </summary>
    Public Sub SetAlphaRecord(ByVal dRECID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dRECGROUP As String)
        RECID = dRECID
        CO = dCO
        AB = dAB
        DIS = dDIS
        RECGROUP = dRECGROUP
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
        NewRecord = iNew
    End Sub

    Public Sub NewRecordStarting(ByVal iNew As Boolean)
        NewRecordStart = iNew
    End Sub

    ''' <summary>
    ''' (Re)reads the explorer's receptor query; the imports call it after writing RECEP.
    ''' </summary>
    Public Sub LoadData()
        ' An empty query falls back to the whole RECEP table, sorted by group and then ID.
        If rdeSQLstr = "" Then rdeSQLstr = "SELECT * FROM RECEP ORDER BY RECGROUP, RECID"
        Dim Connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        DaREC = New OleDb.OleDbDataAdapter(rdeSQLstr, Connection)
        ' The table is cleared before it is filled, so a reload replaces the rows instead of
        ' adding a second copy, and any unsaved edits are dropped.
        DtREC.Clear()
        DaREC.Fill(DtREC)
        SourceREC.DataSource = DtREC
    End Sub

    Private Sub GetRecordPosition()
        For d As Integer = 0 To SourceREC.Count - 1
            Dim row As DataRowView = SourceREC(d)
            ' All five fields are compared as text. A row matches only when every one of them is
            ' equal.
            If row("RECID").ToString = RECID And row("CO").ToString = CO And row("AB").ToString = AB And row("DIS").ToString = DIS And row("RECGROUP").ToString = RECGROUP Then
                ' The loop does not stop at a match, so if several rows match, the last one
                ' becomes current; with no match the position is left as it was.
                SourceREC.Position = d
            End If
        Next
    End Sub

    ''' <summary>
    ''' The grid shows ID, group, name and type (RECEP columns 0, 4, 5 and 6).
    ''' </summary>
    Private Sub HideColumns()
        ' The indices are positions in the grid's generated columns, so they follow the column
        ' order the query returns.
        For c As Integer = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(c).Visible = (c = 0 Or c = 4 Or c = 5 Or c = 6)
        Next
        DataGridView1.Columns(0).HeaderText = "Receptor ID"
        DataGridView1.Columns(4).HeaderText = "Group"
        DataGridView1.Columns(5).HeaderText = "Name"
        DataGridView1.Columns(6).HeaderText = "Type"
        DataGridView1.AutoResizeColumns()
    End Sub

    Public Sub NewReceptorRecord()
        ' If there are unsaved edits, Yes saves them before the new record is added, and No leaves
        ' without adding anything.
        If CheckIfRecordsChanged() = True Then
            If MsgBox("You should save your changes before creating a new record.  Would you like to save your changes now?", MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                SaveRECData()
            Else
                Exit Sub
            End If
        End If
        NewRecordStart = False
        AddNewRecord()
        ' The empty-table prompt is closed only once a row exists, so cancelling the new-record
        ' dialog on an empty table leaves the prompt open.
        If NoRecordPrompt IsNot Nothing AndAlso SourceREC.Count > 0 Then NoRecordPrompt.Close()
    End Sub

    Public Sub AddNewRecord()
        Dim New_REC As New rdeNewReceptor
        New_REC.ShowDialog()
        ' Commits the row the dialog added through the shared source into DtREC, so the change
        ' check and the save can see it.
        SourceREC.EndEdit()
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        SourceREC.EndEdit()
        ' A row the bound boxes only wrote its own values back into, as shown (they do as the
        ' position moves), has not changed.
        AcceptUnchangedRows(DtREC)
        ' GetChanges returns Nothing when no row is added, modified or deleted, so a True result
        ' means something is still waiting to be saved.
        Return Not IsNothing(DtREC.GetChanges)
    End Function

    ''' <summary>
    ''' Converts the current location, then saves every pending row change.
    ''' </summary>
    Public Sub SaveAll()
        ' Runs before SaveRECData so the converted values are already in the row when it copies
        ' them into XWORK, YWORK and ZONEWORK.
        UpdateRECCoordinates(Me)
        SaveRECData()
    End Sub

    Public Sub SaveRECData()
        ' Commits the edit still open in the bound boxes, so that row carries its Modified state
        ' into the loop below.
        SourceREC.EndEdit()
        For Each oRow As DataRow In DtREC.Rows
            ' The working coordinates are NAD83 UTM in kilometres, as the imports store them.
            If oRow.RowState = DataRowState.Added Or oRow.RowState = DataRowState.Modified Then
                oRow("XWORK") = oRow("UE_NAD83")
                oRow("YWORK") = oRow("UN_NAD83")
                oRow("ZONEWORK") = oRow("UTMZONE")
            End If
        Next
        ' The command builder derives INSERT, UPDATE and DELETE from the adapter's SELECT; the
        ' brackets quote column names that Jet treats as reserved words.
        Dim builder As New OleDb.OleDbCommandBuilder(DaREC)
        builder.QuotePrefix = "["
        builder.QuoteSuffix = "]"
        DaREC.UpdateCommand = builder.GetUpdateCommand()
        DaREC.DeleteCommand = builder.GetDeleteCommand()
        DaREC.InsertCommand = builder.GetInsertCommand()
        ' Sends every pending insert, update and delete. If it throws, the AcceptChanges below is
        ' not reached and the changes stay pending.
        DaREC.Update(DtREC)
        DtREC.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Yes saves and closes, No closes, Cancel stays. The explorer then shows the saved rows.
    ''' </summary>
    Private Sub RecDataEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CheckIfRecordsChanged() = True Then
            Dim result As MsgBoxResult = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If result = MsgBoxResult.Yes Then
                ' SaveAll converts the coordinates and then writes; No closes without writing.
                SaveAll()
            ElseIf result = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' An empty search box reloads the whole receptor list; otherwise the current search runs
        ' again, so the saved rows show either way. This runs after Yes and after No.
        If RReceptorExplorer.ToolStripTextBox1.Text = "" Then
            RReceptorExplorer.GetAllRecords()
        Else
            RReceptorExplorer.SearchDatabase()
        End If
        LoadProjectTreeview()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click, btnSave.Click
        SaveAll()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub NewRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewRecordToolStripMenuItem.Click
        NewReceptorRecord()
    End Sub

    Private Sub DeleteRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRecordToolStripMenuItem.Click
        ' With no current row, RemoveCurrent would throw, so there is nothing to delete.
        If SourceREC.Count = 0 Then Exit Sub
        If MsgBox("You are about to delete this receptor record.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            ' The deletion is written at once. NoRecords then offers to add a receptor if this was
            ' the last one.
            SourceREC.RemoveCurrent()
            SaveRECData()
            NoRecords()
        End If
    End Sub

    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        ' CancelEdit drops the current row's uncommitted edit. RejectChanges then reverts every
        ' row to its state at the last load or save, removing added rows and restoring deleted
        ' ones.
        SourceREC.CancelEdit()
        DtREC.RejectChanges()
    End Sub

    Private Sub PreviousRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousRecordToolStripMenuItem.Click
        SourceREC.MovePrevious()
    End Sub

    Private Sub NextRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextRecordToolStripMenuItem.Click
        SourceREC.MoveNext()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim frm As New rdeSettings
        frm.ShowDialog()
    End Sub

    Private Sub ExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Excel Workbook (*.xls;*.xlsx)|*.xls;*.xlsx"
        ' Cancelling the file dialog opens no import and leaves rdeExcelFile unchanged.
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        rdeExcelFile = dlg.FileName
        Dim frm As New rdeExcelImport
        frm.ShowDialog()
    End Sub

    Private Sub KMLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KMLToolStripMenuItem.Click
        Dim frm As New rdeKMLImport
        frm.ShowDialog()
    End Sub

    Private Sub KMLFoldersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KMLFoldersToolStripMenuItem.Click
        Dim frm As New rdeKMLImport2
        frm.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New rdeKMLSelectLocation
        frm.FormSettings(rdeKMLSelectLocation.TrgtCntrl.mainform)
        frm.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frm As New SelectForm
        frm.FormSettings(SelectForm.TrgtCntrl.rdeReceptorLocMeth, SelectForm.FormTyp.LOCMETHOD, "Select Method of Collecting Data", "Select Method", False, True)
        frm.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        UpdateRECCoordinates(Me)
    End Sub

    ''' <summary>
    ''' The location window edits the same current row.
    ''' </summary>
    Private Sub LocationWindow(sender As Object, e As EventArgs) Handles Button4.Click, DataGridView1.DoubleClick
        If SourceREC.Count = 0 Then Exit Sub
        ' The dialog edits the current row of the shared SourceREC, so its changes show here once
        ' it closes. Using disposes it afterwards.
        Using frm As New rdeReceptorSub
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub txtCO_TextChanged(sender As Object, e As EventArgs) Handles txtCO.TextChanged, txtAB.TextChanged, txtDIS.TextChanged
        ' Any of the three key boxes refreshes all three names. CInt rounds a numeric county such
        ' as "6.4" to 6, and text that is not numeric clears the name.
        If IsNumeric(txtCO.Text) Then TextBox1.Text = GetCON(CInt(txtCO.Text)) Else TextBox1.Text = ""
        If txtAB.Text <> "" Then TextBox2.Text = GetABN(txtAB.Text) Else TextBox2.Text = ""
        If txtDIS.Text <> "" Then TextBox3.Text = GetDISN(txtDIS.Text) Else TextBox3.Text = ""
    End Sub
End Class
