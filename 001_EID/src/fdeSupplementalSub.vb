''' <summary>
''' Edits the S_UP rows that share one set of FACID, CO, AB, DIS and YEAR values. SetAlphaRecord,
''' SetNewRecord and SetNewPOL must be called before the form loads, because Load reads those
''' fields. Load fills DtSUP through the shared adapter DaSUP and binds the boxes to SourceSUP. It
''' then either appends and saves a row for NewPol or moves to the row whose POL matches. Saving
''' stamps column 10, builds write commands from the select with a command builder, writes back, and
''' has FDEFacDataEntry rebind and refresh its tree.
''' </summary>
Public Class fdeSupplementalSub

    ''' <summary>
    ''' These key fields are Shared, so every instance of the form reads the same values and the
    ''' last SetAlphaRecord call wins.
    ''' </summary>
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    Public Shared POL As String
    Public Shared fdeConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' DtSUP belongs to each instance while DaSUP and SourceSUP are Shared, so SourceSUP shows
    ''' whichever table was filled last.
    ''' </summary>
    Dim DtSUP As New DataTable
    Public Shared DaSUP As OleDb.OleDbDataAdapter
    Public Shared SourceSUP As New BindingSource

    ''' <summary>
    ''' The Binding fields are declared WithEvents so the Format and Parse handlers below can attach
    ''' with Handles clauses.
    ''' </summary>
    Private WithEvents S_UPUFormat As Binding
    Private WithEvents POLFormat As Binding
    Private WithEvents USEDFormat As Binding
    Private WithEvents PRODUCEDFormat As Binding
    Private WithEvents PRESENTFormat As Binding
    Private WithEvents HOW_PRESENTFormat As Binding

    Private NewRecord As Boolean
    Private NewPol As Integer

    Public Sub SetNewRecord(ByVal iNew As Boolean)
        NewRecord = iNew
    End Sub

    Public Sub SetNewPOL(ByVal iPol As String)
        ' Val reads leading digits and gives 0 for non-numeric text: "12abc" becomes 12 and "abc"
        ' becomes 0.
        NewPol = Val(iPol)
    End Sub

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dPOL As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        POL = dPOL
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        ' EndEdit commits the edit pending in the bound boxes so GetChanges can see it; GetChanges
        ' returns Nothing when no row is Added, Modified or Deleted.
        SourceSUP.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtSUP)
        If IsNothing(DtSUP.GetChanges) Then
            CheckIfRecordsChanged = False
        Else
            CheckIfRecordsChanged = True
        End If
    End Function


    Private Sub fdeSupplementalSub_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves and No closes with the edits left in DtSUP. Cancel sets e.Cancel, which keeps
        ' the form open.
        If CheckIfRecordsChanged() = True Then
            Dim response As MsgBoxResult = MsgBox("Would you like to save your changes?", vbYesNoCancel, "Save Changes")
            If response = vbYes Then
                SaveSUPData()
            ElseIf response = vbNo Then

            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Public Sub GetS_UPTable()
        ' The guard tests FacDataEntry.FACID, while the query parameters use this class's shared
        ' fields.
        If FacDataEntry.FACID <> "" Then
            Dim ssub As String = ""
            ' The connection is opened for the fill and closed in Finally. Open sits outside the
            ' Try, so if opening fails the exception propagates before the Finally is entered.
            fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            fdeConnection.Open()
            Try
            ' OleDb binds ? placeholders by position, not name, so the AddWithValue calls must
            ' stay in the order FACID, CO, AB, DIS, YEAR; a field that is Nothing is sent as "".
            ssub = "SELECT * FROM S_UP WHERE" _
            & " FACID=?" _
            & " AND CO=?" _
            & " AND AB=?" _
            & " AND DIS=?" _
            & " AND YEAR=?"
            DaSUP = New OleDb.OleDbDataAdapter(ssub, fdeConnection)
            DaSUP.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
            DaSUP.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
            DaSUP.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
            DaSUP.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
            DaSUP.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))
            ' Clearing first means a repeat call replaces the rows from an earlier fill instead of
            ' adding to them.
            DtSUP.Clear()
            DaSUP.Fill(DtSUP)
            SourceSUP.DataSource = DtSUP
            Finally
                fdeConnection.Close()
            End Try
        End If
    End Sub

    Private Sub fdeSupplementalSub_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Registers this instance so other forms can reach it through GlobalForms.
        GlobalForms.FDEFacSUP = Me
        GetS_UPTable()
        txtS_UPU.CharacterCasing = CharacterCasing.Upper
        txtPOL.CharacterCasing = CharacterCasing.Upper
        txtHOW_PRESENT.CharacterCasing = CharacterCasing.Upper

        ' Existing bindings are cleared because adding a second binding for the same control
        ' property throws.
        Me.DataBindings.Clear()
        txtPOL.DataBindings.Clear()
        cbxUSED.DataBindings.Clear()
        cbxPRODUCED.DataBindings.Clear()
        cbxPRESENT.DataBindings.Clear()
        txtHOW_PRESENT.DataBindings.Clear()

        txtS_UPU.DataBindings.Add("Text", SourceSUP, "S_UPU")
        ' Mono writes a blank date box back as 0001-01-01; blank stays null.
        AddHandler txtS_UPU.DataBindings("Text").Parse, Sub(b, p) If CStr(p.Value) = "" Then p.Value = DBNull.Value
        txtPOL.DataBindings.Add("Text", SourceSUP, "POL")
        ' The three combo boxes use Binding objects held in WithEvents fields so their Format and
        ' Parse handlers translate between stored Y/N and displayed Yes/No.
        USEDFormat = New Binding("Text", SourceSUP, "USED")
        cbxUSED.DataBindings.Add(USEDFormat)
        PRODUCEDFormat = New Binding("Text", SourceSUP, "PRODUCED")
        cbxPRODUCED.DataBindings.Add(PRODUCEDFormat)
        PRESENTFormat = New Binding("Text", SourceSUP, "PRESENT")
        cbxPRESENT.DataBindings.Add(PRESENTFormat)
        txtHOW_PRESENT.DataBindings.Add("Text", SourceSUP, "HOW_PRESENT")

        If NewRecord = True Then
            NewSupRecord()
        Else
            GetRecordPosition()
        End If

        UPDATEStatusbar()

    End Sub

    Public Sub NewSupRecord()

        Dim dateUpdated As Date = Date.Now
        Dim rowView As DataRowView
        rowView = SourceSUP.AddNew
        ' Columns are set by ordinal against SELECT *, so this depends on the S_UP column order: 0
        ' CO, 1 FACID, 2 AB, 3 DIS, 4 POL, 5 YEAR, 10 the update time.
        rowView.Item(0) = CO
        rowView.Item(1) = FACID
        rowView.Item(2) = AB
        rowView.Item(3) = DIS
        rowView.Item(4) = NewPol
        rowView.Item(5) = YEAR
        rowView.Item(10) = dateUpdated

        SourceSUP.MoveLast() ' Mono's AddNew leaves Position where it was, so the save would not commit the new row.
        ' The new row is written to the database at once, before the user fills the other fields;
        ' the second MoveLast keeps it current after the save.
        SaveSUPData()
        SourceSUP.MoveLast()
        GlobalForms.FDEFacDataEntry.SupDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub
    Private Sub USEDFormat_Format(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles USEDFormat.Format
        ' Case-insensitive mapping: "y" or "Y" shows "Yes", "n" shows "No", and DBNull or any
        ' other value shows blank.
        If IsDBNull(e.Value) = False Then
            Dim test As String = CStr(e.Value)
            If test.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf test.ToUpper = "N" Then
                e.Value = "No"
            Else
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    Private Sub USEDFormat_Parse(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles USEDFormat.Parse
        ' Reads the combo text directly rather than e.Value; "yes" stores "Y", "No" stores "N",
        ' and anything else stores an empty string, not DBNull.
        Dim stest As String = cbxUSED.Text
        If stest.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf stest.ToUpper = "NO" Then
            e.Value = "N"
        Else
            e.Value = ""
        End If
    End Sub

    Private Sub PRODUCEDFormat_Format(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles PRODUCEDFormat.Format
        ' Same Y/N to Yes/No display mapping as USEDFormat_Format.
        If IsDBNull(e.Value) = False Then
            Dim test As String = CStr(e.Value)
            If test.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf test.ToUpper = "N" Then
                e.Value = "No"
            Else
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    Private Sub PRODUCEDFormat_Parse(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles PRODUCEDFormat.Parse
        ' Same Yes/No to Y/N mapping as USEDFormat_Parse, reading cbxPRODUCED.
        Dim stest As String = cbxPRODUCED.Text
        If stest.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf stest.ToUpper = "NO" Then
            e.Value = "N"
        Else
            e.Value = ""
        End If
    End Sub


    Private Sub PRESENTFormat_Format(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles PRESENTFormat.Format
        ' Same Y/N to Yes/No display mapping as USEDFormat_Format.
        If IsDBNull(e.Value) = False Then
            Dim test As String = CStr(e.Value)
            If test.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf test.ToUpper = "N" Then
                e.Value = "No"
            Else
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    Private Sub PRESENTFormat_Parse(sender As Object, e As System.Windows.Forms.ConvertEventArgs) Handles PRESENTFormat.Parse
        ' Same Yes/No to Y/N mapping as USEDFormat_Parse, reading cbxPRESENT.
        Dim stest As String = cbxPRESENT.Text
        If stest.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf stest.ToUpper = "NO" Then
            e.Value = "N"
        Else
            e.Value = ""
        End If
    End Sub

    Private Sub txtPOL_TextChanged(sender As Object, e As EventArgs) Handles txtPOL.TextChanged
        ' Runs on every text change, including those caused by moving between records, so TextBox1
        ' always shows the name for the current POL.
        TextBox1.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
    End Sub

    Private Sub PreviousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousToolStripMenuItem.Click
        ' At the first row MovePrevious leaves Position unchanged, so only the status label is
        ' refreshed.
        SourceSUP.MovePrevious()
        UPDATEStatusbar()
    End Sub

    Public Sub UPDATEStatusbar()
        ' Position is zero-based, so position 0 of three rows shows "Record 1 of 3".
        StatusLabel1.Text = "Record " & SourceSUP.Position + 1 & " of " & SourceSUP.Count
    End Sub

    Private Sub NextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextToolStripMenuItem.Click
        SourceSUP.MoveNext()
        UPDATEStatusbar()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteSUP()
        UPDATEStatusbar()
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        ' The dialog gets the five shared keys but no POL, and the status label is refreshed only
        ' after it closes.
        Dim newRP As New fdeNewSupRecord
        newRP.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        newRP.SetForm(True)
        newRP.ShowDialog()
        UPDATEStatusbar()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        SaveSUPData()
        UPDATEStatusbar()
    End Sub

    Public Sub DeleteSUP()
        Dim response As MsgBoxResult = MsgBox("You are about to delete this record.  Are you sure you want to proceed?", vbYesNo, "Warning")
        If response = vbYes Then
            ' Removing a row loaded from the database marks it Deleted, and the save that follows
            ' sends the DELETE.
            SourceSUP.RemoveCurrent()
            SaveSUPData()
            GlobalForms.FDEFacDataEntry.SupDataBind()
            GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        End If
    End Sub

    Public Sub SaveSUPData()
        ' Mono pushes a binding only when its box validates; a pick the Save menu follows has not validated.
        PushBoundValues(SourceSUP)
        SourceSUP.EndEdit()
        Dim dateUpdated As Date = Date.Now
        ' Only Added and Modified rows are stamped; reading or writing an item of a Deleted row
        ' throws.
        For Each drm As DataRow In DtSUP.Rows
            If drm.RowState = DataRowState.Added Or drm.RowState = DataRowState.Modified Then
                drm.Item(10) = dateUpdated
            End If
        Next
        ' The builder derives UPDATE, DELETE and INSERT from DaSUP's select, and the brackets
        ' quote column names in the generated SQL. The adapter opens and closes the connection
        ' itself for Update.
        Dim cmd As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(DaSUP)
        cmd.QuotePrefix = "["
        cmd.QuoteSuffix = "]"
        DaSUP.UpdateCommand = cmd.GetUpdateCommand()
        DaSUP.DeleteCommand = cmd.GetDeleteCommand()
        DaSUP.InsertCommand = cmd.GetInsertCommand()
        DaSUP.Update(DtSUP)
        ' Leaves every row Unchanged, so CheckIfRecordsChanged reports False until the next edit.
        DtSUP.AcceptChanges()
        GlobalForms.FDEFacDataEntry.SupDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub

    Private Sub GetRecordPosition()
        ' If several rows match, the last one becomes current. If none match, Position stays where
        ' the fill left it.
        For ipos As Integer = 0 To SourceSUP.Count - 1
            Dim rowView As DataRowView = DirectCast(SourceSUP.Item(ipos), DataRowView)
            If rowView.Item("FACID") = FACID And rowView.Item("CO") = CO And rowView.Item("AB") = AB And rowView.Item("DIS") = DIS And rowView.Item("YEAR") = YEAR And rowView.Item("POL") = POL Then
                SourceSUP.Position = ipos
            End If
        Next
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        If CheckIfRecordsChanged() = True Then
            Dim response As MsgBoxResult = MsgBox("Would you like to save your changes?", vbYesNoCancel, "Save Changes")
            If response = vbYes Then
                SaveSUPData()
            ElseIf response = vbNo Then

                ' Discarding the edits means the FormClosing raised by Me.Close finds no changes
                ' and does not prompt a second time.
                DtSUP.RejectChanges()
            Else
                ' Cancel returns without closing, so the form and its edits stay as they were.
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the field descriptions topic in the compiled help file under AppFilesPath.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "supdatafielddescriptions.htm")
    End Sub

End Class
