Imports System.Data.OleDb
''' <summary>
''' Every field except DtEMISSION is Shared, so all open copies of this form share the key values,
''' the adapter, the connection and the BindingSource; a second form's GetEMISSIONTable points
''' SourceEMISSION at that form's own table.
''' </summary>
Public Class adeEmissionAll
    ''' <summary>
    ''' PROID, CO, AB, DIS and YEAR are the record key that SetPROID fills; GetEMISSIONTable reads
    ''' them to filter its query, so SetPROID has to run before the form loads.
    ''' </summary>
    Public Shared PROID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    Public Shared SourceEMISSION As New BindingSource
    Public Shared Connection As OleDbConnection
    ''' <summary>
    ''' The DataTable belongs to this form, while the adapter that fills and saves it is shared, so
    ''' both must come from the same GetEMISSIONTable call.
    ''' </summary>
    Private DtEMISSION As New DataTable
    Public Shared DaEMISSION As OleDbDataAdapter
    ''' <summary>
    ''' Indexes 8 and 9 assume the reordered column layout. The key values come from this class's
    ''' shared fields set by SetPROID. The new row stays pending until EndEdit.
    ''' </summary>
    Public Sub NewRecord(PROID As String, POL As String)
        ' AddNew makes the new row current, so the bound boxes show it at once. PROID here is the
        ' parameter, which shadows the shared field, so column 5 gets the argument and not the
        ' value stored by SetPROID.
        Dim drv As DataRowView = SourceEMISSION.AddNew
        drv.Item(0) = CO
        drv.Item(1) = 0
        drv.Item(2) = AB
        drv.Item(3) = DIS
        drv.Item(4) = 0
        drv.Item(5) = PROID
        drv.Item(6) = POL
        drv.Item(7) = YEAR
        ' Columns 8 and 9 are filled from lookups on POL, so a pollutant the lookups do not know
        ' still gets a row, with whatever they return.
        drv.Item(8) = fdeAddFormPanels.GetPollutantABBREVName(POL)
        drv.Item(9) = fdeAddFormPanels.GetPollutantCategory(POL)
    End Sub

    ''' <summary>
    ''' Only stores values; nothing is reloaded, so a call after load changes what NewRecord writes
    ''' but not the rows already shown.
    ''' </summary>
    Public Sub SetPROID(dCO As String, dAB As String, dDIS As String, dPROID As String, dYear As String)
        CO = dCO
        AB = dAB
        DIS = dDIS
        PROID = dPROID
        YEAR = dYear
    End Sub

    Private Sub adeEmissionAll_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        ' Mono pushes a binding only when its box validates, so an edit still in its box is pushed here.
        PushBoundValues(SourceEMISSION)
        ' On Yes the form saves and closes, on No it closes and drops the edits, and any other
        ' answer, such as Cancel or the title bar's close button, keeps the form open.
        If CheckIfRecordsChanged() Then
            Dim Response As MsgBoxResult
            Response = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If Response = vbYes Then
                SaveEMISSIONData()
            ElseIf Response = vbNo Then
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub adeEmissionAll_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Publishes this instance through ADEAreaEmissionAll so other forms can call its methods,
        ' such as NewRecord or SaveEMISSIONData.
        ADEAreaEmissionAll = Me
        GetEMISSIONTable()
        DataGridView1.DataSource = SourceEMISSION


        ' Upper casing changes text as it is typed, so values typed here reach the table in
        ' capitals.
        txtPOL.CharacterCasing = CharacterCasing.Upper
        TextBox2.CharacterCasing = CharacterCasing.Upper
        txtEMSUP_D.CharacterCasing = CharacterCasing.Upper
        TextBox1.CharacterCasing = CharacterCasing.Upper
        txtUEMFACT.CharacterCasing = CharacterCasing.Upper
        txtEMFACT.CharacterCasing = CharacterCasing.Upper
        txtEMFACUP.CharacterCasing = CharacterCasing.Upper
        txtREASCH.CharacterCasing = CharacterCasing.Upper
        txtEMFACUPID.CharacterCasing = CharacterCasing.Upper
        txtEMREL.CharacterCasing = CharacterCasing.Upper
        txtEMSUP.CharacterCasing = CharacterCasing.Upper
        txtEMSUPID.CharacterCasing = CharacterCasing.Upper
        txtUMREMS.CharacterCasing = CharacterCasing.Upper
        ' Each box is cleared before its binding is added, because binding the same Text property
        ' twice throws ArgumentException if the load runs again.
        txtPOL.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtEMSUP_D.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        txtUEMFACT.DataBindings.Clear()
        txtEMFACT.DataBindings.Clear()
        txtEMFACUP.DataBindings.Clear()
        txtREASCH.DataBindings.Clear()
        txtEMFACUPID.DataBindings.Clear()
        txtEMREL.DataBindings.Clear()
        txtEMSUP.DataBindings.Clear()
        txtEMSUPID.DataBindings.Clear()
        txtUMREMS.DataBindings.Clear()

        txtPOL.DataBindings.Add(New Binding("Text", SourceEMISSION, "POL"))
        TextBox2.DataBindings.Add(New Binding("Text", SourceEMISSION, "PROID"))
        txtEMSUP_D.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMSUP_D"))
        TextBox1.DataBindings.Add(New Binding("Text", SourceEMISSION, "METH"))
        txtUEMFACT.DataBindings.Add(New Binding("Text", SourceEMISSION, "UEMFACT"))
        txtEMFACT.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMFACT"))
        txtEMFACUP.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMFACUP"))
        txtREASCH.DataBindings.Add(New Binding("Text", SourceEMISSION, "REASCH"))
        txtEMFACUPID.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMFACUPID"))
        txtEMREL.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMREL"))
        txtEMSUP.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMSUP"))
        txtEMSUPID.DataBindings.Add(New Binding("Text", SourceEMISSION, "EMSUPID"))
        txtUMREMS.DataBindings.Add(New Binding("Text", SourceEMISSION, "UNREMS"))
        ' Starts with the detail panel hidden, matching the unchecked Split View item that
        ' SplitViewOnOff tests.
        SplitContainer2.Panel2Collapsed = True
        ' HideColumns must run after DataSource is set, since the grid creates its columns from
        ' the table at that point.
        HideColumns()
        If SourceEMISSION.Count = 0 Then
            Dim Form113 As New adeNoRecordEmission
            Form113.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' CancelEdit first drops the pending edit or unfinished AddNew row, then RejectChanges
    ''' restores every edited and deleted row and removes added rows.
    ''' </summary>
    Public Sub EmissionDataUNDOALL()
        SourceEMISSION.CancelEdit()
        DtEMISSION.RejectChanges()
    End Sub

    Public Sub SaveEMISSIONData()
        Dim dt As DateTime
        PushBoundValues(SourceEMISSION)
        ' EndEdit commits the pending row before the stamping loop, or the row being edited would
        ' still look unchanged and miss its timestamp.
        SourceEMISSION.EndEdit()
        dt = DateTime.Now
        Dim row As DataRow
        For Each row In DtEMISSION.Rows
            If row.RowState = DataRowState.Added Or row.RowState = DataRowState.Modified Then
                ' Every saved row gets the same timestamp. Deleted rows are not stamped. Index 36
                ' counts from the column order set in GetEMISSIONTable.
                row(36) = dt
            End If
        Next
        ' The builder writes update, delete and insert SQL from the select, which needs a primary
        ' key in the selected columns for updates and deletes; brackets quote column names such as
        ' YEAR that Jet treats as reserved.
        Dim MyCB As New OleDbCommandBuilder(DaEMISSION)
        MyCB.QuotePrefix = "["
        MyCB.QuoteSuffix = "]"
        DaEMISSION.UpdateCommand = MyCB.GetUpdateCommand
        DaEMISSION.DeleteCommand = MyCB.GetDeleteCommand()
        DaEMISSION.InsertCommand = MyCB.GetInsertCommand
        ' Update opens and closes the connection that GetEMISSIONTable left closed, and it runs in
        ' row order, so an error partway through leaves earlier rows already written.
        DaEMISSION.Update(DtEMISSION)
        DtEMISSION.AcceptChanges()
    End Sub

    Public Sub GetEMISSIONTable()
        ' Each call builds a new connection over the database path held in
        ' GlobalVariables.CDatabase and keeps it in the shared field.
        Connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Connection.Open()
        Dim myEMISSIONstring As String = "SELECT * FROM EMISSION WHERE FACID=0 AND DEV=0 AND CO=? AND AB=? AND DIS=? AND YEAR=? AND PROID=?"
        DaEMISSION = New OleDbDataAdapter(myEMISSIONstring, Connection)
        ' OleDb ignores parameter names and binds by position, so these five lines must stay in
        ' the order of the ? marks in the query. Null AB or DIS becomes an empty string.
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@CO", CDbl(CO))
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@AB", If(AB, ""))
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@DIS", If(DIS, ""))
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@YEAR", CDbl(YEAR))
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@PROID", CDbl(PROID))

        ' Clear stops a repeated load from adding the same rows a second time.
        DtEMISSION.Clear()
        DaEMISSION.Fill(DtEMISSION)
        ' The table must have at least 39 columns here. The first SetOrdinal moves TempCategory
        ' from 38 to 8 and shifts columns 8 to 37 up by one, so the old column 37 now sits at 38;
        ' the second call moves that one to 8, leaving TempCategory at 9. NewRecord and
        ' HideColumns count from this order.
        If DtEMISSION.Columns(38).ColumnName = "TempCategory" Then
            DtEMISSION.Columns(38).SetOrdinal(8)
            DtEMISSION.Columns(38).SetOrdinal(8)
        End If
        SourceEMISSION.DataSource = DtEMISSION
        Connection.Close()
    End Sub

    Public Sub HideColumns()
        Dim Column As Integer
        For Column = 0 To DataGridView1.ColumnCount - 1 Step 1
            ' Seven columns stay visible: 5, 6, 8, 9, 16, 29 and 36. Column 29 gets no header text
            ' below, so it keeps its column name.
            If Column <> 5 And Column <> 6 And Column <> 8 And Column <> 9 And Column <> 16 And Column <> 29 And Column <> 36 Then
                DataGridView1.Columns(Column).Visible = False
            End If
        Next
        DataGridView1.Columns(5).HeaderText = "EIC"
        DataGridView1.Columns(6).HeaderText = "Pollutant ID"
        DataGridView1.Columns(8).HeaderText = "Name"
        DataGridView1.Columns(9).HeaderText = "Category"
        DataGridView1.Columns(16).HeaderText = "Annual EMS"
        DataGridView1.Columns(36).HeaderText = "Last Updated"
        DataGridView1.AutoResizeColumns()
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        ' EndEdit commits the current edit first, so a change still pending in the bound boxes
        ' counts.
        SourceEMISSION.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtEMISSION)
        ' GetChanges returns Nothing when no row is added, modified or deleted.
        If IsNothing(DtEMISSION.GetChanges) Then
            CheckIfRecordsChanged = False
        Else
            CheckIfRecordsChanged = True
        End If
    End Function

    Private Sub SplitViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SplitViewToolStripMenuItem.Click
        SplitViewOnOff()
    End Sub

    Public Sub SplitViewOnOff()
        ' The menu item's check mark holds the state: checked means the detail panel is showing.
        If SplitViewToolStripMenuItem.Checked Then
            SplitContainer2.Panel2Collapsed = True
            SplitViewToolStripMenuItem.Checked = False
        Else
            SplitContainer2.Panel2Collapsed = False
            SplitViewToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub NextRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextRecordToolStripMenuItem.Click
        SourceEMISSION.MoveNext()
    End Sub

    Private Sub PreviousRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousRecordToolStripMenuItem.Click
        SourceEMISSION.MovePrevious()
    End Sub

    Private Sub UndoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem1.Click
        SourceEMISSION.CancelEdit()
    End Sub

    Private Sub UndoAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UndoAllToolStripMenuItem1.Click
        EmissionDataUNDOALL()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        ' RemoveCurrent marks a loaded row Deleted and drops a row added since the last save
        ' outright; the database changes only at SaveEMISSIONData.
        If SourceEMISSION.Count > 0 Then SourceEMISSION.RemoveCurrent()
        ' After the last row goes, the same no-record dialog as at load opens.
        If SourceEMISSION.Count = 0 Then
            Dim Form113 As New adeNoRecordEmission
            Form113.ShowDialog()
        End If
    End Sub

    Private Sub SaveRecordToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SaveRecordToolStripMenuItem1.Click
        SaveEMISSIONData()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Form1086 As New SelectForm
        ' The picker opens modally and is told its target through SelectForm.TrgtCntrl; this form
        ' reads no result back.
        Form1086.FormSettings(SelectForm.TrgtCntrl.adeEmsVEMS, SelectForm.FormTyp.DEFREASCH, "Select Reason for Change", "Select Code", False, True)
        Form1086.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Form1087 As New SelectForm
        Form1087.FormSettings(SelectForm.TrgtCntrl.adeEmsECalc, SelectForm.FormTyp.DEFMETH, "Select Emission Calculation Method Code", "Select Code", False, True)
        Form1087.ShowDialog()
    End Sub

    Private Sub txtPOL_TextChanged(sender As Object, e As EventArgs) Handles txtPOL.TextChanged
        TextBox3.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs)
        Dim Form1081 As New fdeEmsProcessInfo()
        ' Takes its key values from AreaDataEntry and not from this form's shared fields, except
        ' the PROID, which comes from the bound TextBox2.
        Form1081.SetDEVPRO("0", AreaDataEntry.CO, AreaDataEntry.AB, AreaDataEntry.DIS, "0", TextBox2.Text, AreaDataEntry.YEAR)
        Form1081.ShowDialog()
    End Sub

    Private Sub AddNewSupplementalRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewSupplementalRecordToolStripMenuItem.Click
        Dim Form = New adeNewEmissionRecord
        Form.ShowDialog()
    End Sub

    ''' <summary>
    ''' With split view on, the details already show in the panel, so no separate form opens.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim Form As New adeEmission
        If Not SplitViewToolStripMenuItem.Checked Then
            Form.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box stamps the current time and UserID into the bound update boxes, even when
    ''' the value did not change, so tabbing through marks the record as edited.
    ''' </summary>
    Private Sub txtUMREMS_Leave(sender As Object, e As EventArgs) Handles txtUMREMS.Leave
        Dim fupdate As DateTime = DateTime.Now
        txtEMSUP.Text = fupdate.ToString
        txtEMSUPID.Text = UserID
    End Sub

    Private Sub txtEMFACT_Leave(sender As Object, e As EventArgs) Handles txtEMFACT.Leave
        Dim fupdate As DateTime = DateTime.Now
        txtEMFACUP.Text = fupdate.ToString
        txtEMFACUPID.Text = UserID
    End Sub

    Private Sub txtEMREL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMREL.Validating
        ' Blank is allowed, so a field can be cleared. IsNumeric takes anything Visual Basic can
        ' read as a number, such as "1,000" or "1E3".
        If txtEMREL.Text = "" Then Exit Sub 'blank is OK
        If IsNumeric(txtEMREL.Text) = False Then ' entry is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtEMREL.SelectionStart = 0 ' selects all for easy retype
            txtEMREL.SelectionLength = txtEMREL.Text.Length
            e.Cancel = True 'prevents moving to next control
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same check as txtEMREL, for the value that txtEMFACT_Leave stamps.
    ''' </summary>
    Private Sub txtEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMFACT.Validating
        If txtEMFACT.Text = "" Then Exit Sub 'blank is OK
        If IsNumeric(txtEMFACT.Text) = False Then ' entry is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtEMFACT.SelectionStart = 0 ' selects all for easy retype
            txtEMFACT.SelectionLength = txtEMFACT.Text.Length
            e.Cancel = True 'prevents moving to next control
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check as the boxes above.
    ''' </summary>
    Private Sub txtUEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUEMFACT.Validating
        If txtUEMFACT.Text = "" Then Exit Sub 'blank is OK
        If IsNumeric(txtUEMFACT.Text) = False Then ' entry is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtUEMFACT.SelectionStart = 0 ' selects all for easy retype
            txtUEMFACT.SelectionLength = txtUEMFACT.Text.Length
            e.Cancel = True 'prevents moving to next control
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check; it runs before txtUMREMS_Leave, so a rejected value keeps focus and no
    ''' stamp is written.
    ''' </summary>
    Private Sub txtUMREMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUMREMS.Validating
        If txtUMREMS.Text = "" Then Exit Sub 'blank is OK
        If IsNumeric(txtUMREMS.Text) = False Then ' entry is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtUMREMS.SelectionStart = 0 ' selects all for easy retype
            txtUMREMS.SelectionLength = txtUMREMS.Text.Length
            e.Cancel = True 'prevents moving to next control
        Else
            e.Cancel = False
        End If
    End Sub



End Class
