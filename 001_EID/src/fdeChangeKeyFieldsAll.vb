''' <summary>
''' A dialog that edits the key fields of the current facility record: ID, year, CO, AB and DIS. It
''' binds one set of boxes to the current record in FacDataEntry.SourceFAC and fills a second,
''' editable set with copies of those values. When a CO, AB or DIS box in either set changes, the
''' matching name box beside it is refreshed. On confirm, Button1 checks the new keys, then has the
''' main data entry form save, rewrite the record keys, save again and refresh its navigation.
''' </summary>
Public Class fdeChangeKeyFieldsAll

    Private Sub fdeChangeKeyFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Publishes this instance through GlobalForms.FDEFacChangeKeysAll so that other forms can
        ' reach the open dialog.
        GlobalForms.FDEFacChangeKeysAll = Me

        txtFACID.CharacterCasing = CharacterCasing.Upper
        TextBox6.CharacterCasing = CharacterCasing.Upper
        txtCO.CharacterCasing = CharacterCasing.Upper
        txtAB.CharacterCasing = CharacterCasing.Upper
        txtDIS.CharacterCasing = CharacterCasing.Upper

        txtFACID.CharacterCasing = CharacterCasing.Upper
        TextBox6.CharacterCasing = CharacterCasing.Upper
        txtCO.CharacterCasing = CharacterCasing.Upper
        txtAB.CharacterCasing = CharacterCasing.Upper
        txtDIS.CharacterCasing = CharacterCasing.Upper
        ' Each box may hold only one binding for Text, and adding a second would throw, so
        ' existing bindings are cleared before the current record's fields are bound.
        txtFACID.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        txtCO.DataBindings.Clear()
        txtAB.DataBindings.Clear()
        txtDIS.DataBindings.Clear()
        txtFACID.DataBindings.Add("Text", FacDataEntry.SourceFAC, "FACID")
        TextBox6.DataBindings.Add("Text", FacDataEntry.SourceFAC, "YEAR")
        txtCO.DataBindings.Add("Text", FacDataEntry.SourceFAC, "CO")
        txtAB.DataBindings.Add("Text", FacDataEntry.SourceFAC, "AB")
        txtDIS.DataBindings.Add("Text", FacDataEntry.SourceFAC, "DIS")
        ' This must run after the bindings are added, because until then the current-value boxes
        ' are empty and the new-value boxes would copy nothing.
        CopyOldInfotoNew()
        TextBox4.Focus()
    End Sub

    Public Sub CopyOldInfotoNew()
        'Copies the current record's information to the new record information
        TextBox4.Text = TextBox6.Text
        txtFACIDNew.Text = txtFACID.Text
        txtCONew.Text = txtCO.Text
        txtABNew.Text = txtAB.Text
        txtDISNew.Text = txtDIS.Text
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

    Public Sub updateCOABDIS()

        If txtCO.Text <> "" Then
            ' A code box that is emptied leaves its name box showing the previous name. CO is
            ' looked up as an integer, while AB and DIS are passed as text.
            TextBox1.Text = GetCON(CInt(txtCO.Text))
        End If
        If txtAB.Text <> "" Then
            TextBox2.Text = GetABN(txtAB.Text)
        End If
        If txtDIS.Text <> "" Then
            TextBox3.Text = GetDISN(txtDIS.Text)
        End If

    End Sub

    Private Sub txtCONew_TextChanged(sender As Object, e As EventArgs) Handles txtCONew.TextChanged
        updateCOABDISNew()
    End Sub

    Private Sub txtABNew_TextChanged(sender As Object, e As EventArgs) Handles txtABNew.TextChanged
        updateCOABDISNew()
    End Sub

    Private Sub txtDISNew_TextChanged(sender As Object, e As EventArgs) Handles txtDISNew.TextChanged
        updateCOABDISNew()
    End Sub

    Public Sub updateCOABDISNew()
        ' Same lookups as updateCOABDIS, but for the new-value set, filling TextBox5, TextBox7 and
        ' TextBox8.
        If txtCONew.Text <> "" Then
            TextBox5.Text = GetCON(CInt(txtCONew.Text))
        End If
        If txtABNew.Text <> "" Then
            TextBox7.Text = GetABN(txtABNew.Text)
        End If
        If txtDISNew.Text <> "" Then
            TextBox8.Text = GetDISN(txtDISNew.Text)
        End If

    End Sub

    Private Sub fdeChangeKeyFieldsAll_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim BoolReset As Boolean
        ' The three checks run before anything is saved: unchanged keys, then empty ID or year,
        ' then a duplicate of an existing key combination.
        If NoChange() Then
            MsgBox("There were no changes made to the key fields. The update operation has stopped.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No Changes Made")
            Exit Sub
        End If

        If txtFACIDNew.Text = "" Or TextBox4.Text = "" Then
            MsgBox("The new facility ID and year fields cannot be empty. The update operation has stopped.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Missing Key Fields")
            Exit Sub
        End If

        'Check and see if the combination already exists
        If fdeAddFormPanels.CheckIfFACExists(txtFACIDNew.Text, txtCONew.Text, txtABNew.Text, txtDISNew.Text, TextBox4.Text) Then MsgBox("Operation stopped.  Copying this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Duplicate Primary Keys") : Exit Sub

        ' Pending edits are saved before the key rewrite and saved again after it.
        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Saving record..."
        GlobalForms.FDEFacDataEntry.SaveFACData()
        If CheckBox1.Checked Then
            BoolReset = True
        Else
            BoolReset = False
        End If
        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Updating record..."
        ' The old keys come from FacDataEntry's shared fields, not from the bound boxes. The new
        ' ID, CO and year are converted with CInt, so they must hold integer text. The checkbox
        ' state is passed as the final argument.
        GlobalForms.FDEFacDataEntry.UpdateAllRecKeys(FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR, CInt(txtFACIDNew.Text), CInt(txtCONew.Text), txtABNew.Text, txtDISNew.Text, CInt(TextBox4.Text), BoolReset)
        GlobalForms.FDEFacDataEntry.SaveFACData()
        ' Once the rewritten keys are stored, the main form's current record, go-to list and
        ' status bar are refreshed.
        GlobalForms.FDEFacDataEntry.SetCRecord()
        GlobalForms.FDEFacDataEntry.UpdateGoTo()
        GlobalForms.FDEFacDataEntry.UPDATEStatusbar()
        Me.Close()
    End Sub

    Public Function NoChange() As Boolean
        ' Compares all five pairs as text. For example, year "2020"/"2020" with only AB changed
        ' from "X" to "Y" gives False, so the update goes ahead.
        Return If(TextBox4.Text = TextBox6.Text And
             txtFACIDNew.Text = txtFACID.Text And
             txtCONew.Text = txtCO.Text And
             txtABNew.Text = txtAB.Text And
             txtDISNew.Text = txtDIS.Text, True, False)
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim SelectForm As New SelectForm
        ' Opens a modal picker targeted at this dialog's CO/AB/DIS selection.
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeChangeKeysAllCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        SelectForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' An empty year passes here and is caught on confirm. Non-numeric text such as "20a" is
    ''' selected and keeps focus.
    ''' </summary>
    Private Sub TextBox4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating
        If TextBox4.Text <> "" Then
            If Not IsNumeric(TextBox4.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                TextBox4.SelectionStart = 0
                TextBox4.SelectionLength = TextBox4.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtFACIDNew_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFACIDNew.Validating
        If txtFACIDNew.Text <> "" Then
            ' Val also rejects zero, so "0" and "000" fail even though IsNumeric accepts them.
            If Not IsNumeric(txtFACIDNew.Text) Or Val(txtFACIDNew.Text) = 0 Then
                MessageBox.Show("This field only accepts numeric values (1-999999999).", "Input Error")
                txtFACIDNew.SelectionStart = 0
                txtFACIDNew.SelectionLength = txtFACIDNew.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub


End Class
