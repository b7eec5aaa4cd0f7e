' Edits one PROCESS record through text boxes bound to AreaDataEntry.SourcePROCESS, and asks
' whether to save when the form closes. Load registers the form in GlobalForms, sets upper case
' and rebinds each data box. Buttons fill the twelve monthly boxes with one value, open SelectForm
' pickers for HPDY and DPWK, or open adeEmissionAll modally. Changes to the CO, AB, DIS and SIC
' boxes look up names into neighbouring boxes, and Validating handlers reject non-numeric text
' while allowing empty boxes. On close, bound values are pushed before the change check, so values
' written from code are counted.
Imports System.ComponentModel

Public Class adeProcess
    ''' <summary>
    ''' Decides through e.Cancel whether the close goes ahead.
    ''' </summary>
    Private Sub adeProcess_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Yes saves and then lets the form close, and No closes without saving. Cancel, or
        ' dismissing the box with its close button (which returns Cancel under YesNoCancel), keeps
        ' the form open.
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        ' Mono pushes a binding only when its box validates; CalcUniform and the pickers write the boxes from code.
        PushBoundValues(AreaDataEntry.SourcePROCESS)
        ' The check runs only after the push, so edits that never passed through validation are
        ' part of the comparison. When it finds no change, the form closes with no prompt at all.
        If GlobalForms.ADEAreaDataEntry.CheckIfRecordsChanged = True Then
            Dim saveAnswer As MsgBoxResult

            saveAnswer = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")

            If saveAnswer = MsgBoxResult.Yes Then
                ' After this returns, e.Cancel is still False, so the close goes ahead.
                GlobalForms.ADEAreaDataEntry.SavePROCESSData()
            ElseIf saveAnswer <> MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs before the form is first shown. It registers the instance, applies upper-case casing
    ''' and binds every data box to the current row of SourcePROCESS.
    ''' </summary>
    Private Sub adeProcess_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stores this instance where other code reaches the process form through
        ' GlobalForms.ADEAreaProcessSub. Opening a second instance replaces the reference with the
        ' newer form.
        GlobalForms.ADEAreaProcessSub = Me

        'Setup the character casing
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

        ' The twelve monthly boxes, the CO, AB and DIS boxes, and the year box get the same
        ' casing. In boxes that take only digits, the casing changes nothing.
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

        'Bind the PROCESS-related textboxes to the BS
        txtPROID.DataBindings.Clear()
        ' Each Clear call removes any earlier binding on that box. DataBindings.Add throws if the
        ' Text property is already bound, so running this setup a second time without clearing
        ' would fail.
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

        ' Each box's Text follows one column of the current row of SourcePROCESS. Moving the
        ' source's position changes what every box shows, and edits reach the row only when a
        ' binding pushes its value.
        txtPROID.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PROID")
        txtPRDESC.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRDESC")
        ' The designer names do not match the columns: TextBox1, TextBox7, TextBox8 and TextBox2
        ' carry PRUP_D, CONF, PR_FORECAST and PRUPID.
        TextBox1.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRUP_D")
        TextBox7.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "CONF")
        TextBox8.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PR_FORECAST")
        txtPRUNITS.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRUNITS")
        txtPRUP.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRUP")
        TextBox2.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRUPID")
        txtSIC.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "SIC")
        txtPRORIG.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRORIG")
        txtPRREL.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PRREL")
        txtS.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "S")
        txtPROD1.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PROD1")
        txtPROD2.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "PROD2")
        txtHPDY.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "HPDY")
        txtDPWK.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "DPWK")
        txtWPYR.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "WPYR")
        txtYREST.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "YREST")

        ' These twelve monthly columns are the ones CalcUniform overwrites, and each of their
        ' boxes has its own numeric check further down.
        txtJANT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "JANT")
        txtFEBT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "FEBT")
        txtMART.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "MART")
        txtAPRT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "APRT")
        txtMAYT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "MAYT")
        txtJUNT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "JUNT")
        txtJULT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "JULT")
        txtAUGT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "AUGT")
        txtSEPT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "SEPT")
        txtOCTT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "OCTT")
        txtNOVT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "NOVT")
        txtDECT.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "DECT")
        txtCO.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "CO")
        txtAB.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "AB")
        txtDIS.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "DIS")

        ' YEAR is bound like the rest, although the emission button reads its year from
        ' AreaDataEntry.YEAR and not from this box.
        txtYEAR.DataBindings.Add("Text", AreaDataEntry.SourcePROCESS, "YEAR")
    End Sub

    ''' <summary>
    ''' Public, so it can be called from other code as well as from Button1. Every monthly box gets
    ''' the same value, and any text already typed in them is replaced.
    ''' </summary>
    Public Sub CalcUniform()
        Dim UNIFORMThroughput As Single

        UNIFORMThroughput = 8.333333
        ' Format returns the string "8.33", and that string is converted back into the Single.
        ' Each box therefore gets 8.33, not the unrounded 8.333333.
        UNIFORMThroughput = Format(UNIFORMThroughput, "0.00")

        ' Assigning a Single to Text converts it with the current culture, so a culture with a
        ' comma decimal separator shows 8,33. Setting Text from code raises TextChanged but not
        ' Validating.
        txtJANT.Text = UNIFORMThroughput
        txtFEBT.Text = UNIFORMThroughput
        txtMART.Text = UNIFORMThroughput
        txtAPRT.Text = UNIFORMThroughput
        txtMAYT.Text = UNIFORMThroughput
        txtJUNT.Text = UNIFORMThroughput
        txtJULT.Text = UNIFORMThroughput
        txtAUGT.Text = UNIFORMThroughput
        txtSEPT.Text = UNIFORMThroughput
        txtOCTT.Text = UNIFORMThroughput
        txtNOVT.Text = UNIFORMThroughput
        txtDECT.Text = UNIFORMThroughput
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Overwrites all twelve monthly values with no confirmation.
        CalcUniform()
    End Sub

    'Select HPDY
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim SelectFormHPDY As New SelectForm

        ' The target code tells SelectForm which box on this form gets the chosen entry. The other
        ' arguments are the two titles and two flags, passed as False and True.
        SelectFormHPDY.FormSettings(SelectForm.TrgtCntrl.adeProcessHPDYSub, SelectForm.FormTyp.HPDY, "Select HPDY", "Select HPDY", False, True)
        ' ShowDialog is modal, so this form cannot be edited while the picker is open.
        SelectFormHPDY.ShowDialog()
    End Sub

    'Select DPWK
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim SelectFormDPWK As New SelectForm

        ' Same pattern as the HPDY picker, using the target code adeProcessDPWKSub.
        SelectFormDPWK.FormSettings(SelectForm.TrgtCntrl.adeProcessDPWKSub, SelectForm.FormTyp.DPWK, "Select DPWK", "Select DPWK", False, True)
        SelectFormDPWK.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim emissionForm As New adeEmissionAll

        ' The five keys come from AreaDataEntry's shared members, not from this form's text boxes.
        emissionForm.SetPROID(AreaDataEntry.CO, AreaDataEntry.AB, AreaDataEntry.DIS, AreaDataEntry.PROID, AreaDataEntry.YEAR)
        ' Modal, so control returns here only after the emission form closes.
        emissionForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each of the three code boxes refreshes all three names, so a change to one code also reruns
    ''' the other two lookups.
    ''' </summary>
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
    ''' Public, so it can be called from outside this form. Each non-empty code is looked up and its
    ''' name written into the box beside it. An empty code leaves its name box unchanged, so the
    ''' previous name stays visible after the code is cleared.
    ''' </summary>
    Public Sub updateCOABDIS()
        If txtCO.Text <> "" Then
            ' The CO code goes through CInt before the lookup, so "07" is passed as 7. AB and DIS
            ' reach their lookups as text.
            TextBox10.Text = GetCON(CInt(txtCO.Text))
        End If

        If txtAB.Text <> "" Then
            TextBox11.Text = GetABN(txtAB.Text)
        End If

        If txtDIS.Text <> "" Then
            TextBox12.Text = GetDISN(txtDIS.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every exit from TextBox6, whether or not its text changed. It stamps the time into
    ''' the bound PRUP box and the current user into the bound PRUPID box (TextBox2).
    ''' </summary>
    Private Sub TextBox6_Leave(sender As Object, e As EventArgs) Handles TextBox6.Leave
        Dim currentTime As DateTime = DateTime.Now()
        ' DateTime.ToString with no format uses the current culture's short date and long time
        ' pattern, so the stored text depends on the machine's regional settings.
        txtPRUP.Text = currentTime.ToString

        TextBox2.Text = UserID
    End Sub

    'Update the target and related fields when the EIC is changed
    Private Sub txtSIC_TextChanged(sender As Object, e As EventArgs) Handles txtSIC.TextChanged
        'Set all of the related fields
        If txtSIC.Text <> "" Then
            ' TextChanged fires on every keystroke and whenever the binding loads a row, so each
            ' partial code is looked up as it is typed. An empty code skips all five lookups, and
            ' the five boxes keep whatever they showed for the previous code.
            TextBox3.Text = GetEICSUMN(txtSIC.Text)
        End If

        If txtSIC.Text <> "" Then
            TextBox4.Text = GetEICMATN(txtSIC.Text)
        End If

        If txtSIC.Text <> "" Then
            TextBox8.Text = GetEICSUBN(txtSIC.Text)
        End If

        If txtSIC.Text <> "" Then
            TextBox9.Text = GetEICSOUN(txtSIC.Text)
        End If

        If txtSIC.Text <> "" Then
            TextBox5.Text = GetREIC2(txtSIC.Text)
        End If
    End Sub

    ''' <summary>
    ''' Validating runs when focus leaves the box for a control that causes validation. Setting
    ''' Cancel keeps focus in the box until the text is fixed or cleared.
    ''' </summary>
    Private Sub txtYREST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtYREST.Validating
        ' An empty box passes: Exit Sub leaves e.Cancel at its incoming False, so a blank field is
        ' accepted.
        If txtYREST.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtYREST.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            ' Selecting the whole entry lets the user type straight over the rejected text.
            txtYREST.SelectionStart = 0
            txtYREST.SelectionLength = txtYREST.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox7 is the box bound to CONF, so this keeps that column's text numeric in the same way.
    ''' </summary>
    Private Sub TextBox7_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox7.Validating
        If TextBox7.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(TextBox7.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox7.SelectionStart = 0
            TextBox7.SelectionLength = TextBox7.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for WPYR: empty passes, non-numeric text keeps focus here.
    ''' </summary>
    Private Sub txtWPYR_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtWPYR.Validating
        If txtWPYR.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtWPYR.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtWPYR.SelectionStart = 0
            txtWPYR.SelectionLength = txtWPYR.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' A value placed in this box by the DPWK picker is written from code, so it is checked only
    ''' once focus later passes through the box.
    ''' </summary>
    Private Sub txtDPWK_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDPWK.Validating
        If txtDPWK.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtDPWK.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtDPWK.SelectionStart = 0
            txtDPWK.SelectionLength = txtDPWK.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same as DPWK: an HPDY value set by the picker skips this check until the user enters and
    ''' leaves the box.
    ''' </summary>
    Private Sub txtHPDY_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHPDY.Validating
        If txtHPDY.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtHPDY.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtHPDY.SelectionStart = 0
            txtHPDY.SelectionLength = txtHPDY.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' PRORIG follows the same empty-or-numeric rule as the other numeric fields.
    ''' </summary>
    Private Sub txtPRORIG_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPRORIG.Validating
        If txtPRORIG.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtPRORIG.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtPRORIG.SelectionStart = 0
            txtPRORIG.SelectionLength = txtPRORIG.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' The S box follows the same empty-or-numeric rule.
    ''' </summary>
    Private Sub txtS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtS.Validating
        If txtS.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtS.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtS.SelectionStart = 0
            txtS.SelectionLength = txtS.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox6 is not bound in Load, so this check affects only its own text. Its Leave handler
    ''' runs before Validating, so the update stamp is written even when this check then rejects the
    ''' entry.
    ''' </summary>
    Private Sub TextBox6_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox6.Validating
        If TextBox6.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(TextBox6.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox6.SelectionStart = 0
            TextBox6.SelectionLength = TextBox6.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' PRREL follows the same empty-or-numeric rule.
    ''' </summary>
    Private Sub txtPRREL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPRREL.Validating
        If txtPRREL.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtPRREL.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtPRREL.SelectionStart = 0
            txtPRREL.SelectionLength = txtPRREL.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' All twelve monthly boxes have a handler of this form. Text written by CalcUniform skips
    ''' them, because Validating fires only when focus leaves a box.
    ''' </summary>
    Private Sub txtDECT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDECT.Validating
        If txtDECT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtDECT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtDECT.SelectionStart = 0
            txtDECT.SelectionLength = txtDECT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for November.
    ''' </summary>
    Private Sub txtNOVT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNOVT.Validating
        If txtNOVT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtNOVT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtNOVT.SelectionStart = 0
            txtNOVT.SelectionLength = txtNOVT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for January. A value typed as "8.33" passes, matching what CalcUniform
    ''' writes.
    ''' </summary>
    Private Sub txtJANT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtJANT.Validating
        If txtJANT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtJANT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtJANT.SelectionStart = 0
            txtJANT.SelectionLength = txtJANT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' Same monthly check for September.
    ''' </summary>
    Private Sub txtSEPT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSEPT.Validating
        If txtSEPT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtSEPT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtSEPT.SelectionStart = 0
            txtSEPT.SelectionLength = txtSEPT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for August.
    ''' </summary>
    Private Sub txtAUGT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAUGT.Validating
        If txtAUGT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtAUGT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtAUGT.SelectionStart = 0
            txtAUGT.SelectionLength = txtAUGT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for July.
    ''' </summary>
    Private Sub txtJULT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtJULT.Validating
        If txtJULT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtJULT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtJULT.SelectionStart = 0
            txtJULT.SelectionLength = txtJULT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for June.
    ''' </summary>
    Private Sub txtJUNT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtJUNT.Validating
        If txtJUNT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtJUNT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtJUNT.SelectionStart = 0
            txtJUNT.SelectionLength = txtJUNT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for May.
    ''' </summary>
    Private Sub txtMAYT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMAYT.Validating
        If txtMAYT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtMAYT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtMAYT.SelectionStart = 0
            txtMAYT.SelectionLength = txtMAYT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for April.
    ''' </summary>
    Private Sub txtAPRT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAPRT.Validating
        If txtAPRT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtAPRT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtAPRT.SelectionStart = 0
            txtAPRT.SelectionLength = txtAPRT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for March.
    ''' </summary>
    Private Sub txtMART_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMART.Validating
        If txtMART.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtMART.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtMART.SelectionStart = 0
            txtMART.SelectionLength = txtMART.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same monthly check for February.
    ''' </summary>
    Private Sub txtFEBT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFEBT.Validating
        If txtFEBT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtFEBT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtFEBT.SelectionStart = 0
            txtFEBT.SelectionLength = txtFEBT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' October's check closes the set. The handlers share no code, so a change to the message text
    ''' or to the selection behaviour has to be repeated in every one of them.
    ''' </summary>
    Private Sub txtOCTT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOCTT.Validating
        If txtOCTT.Text = "" Then
            Exit Sub
        ElseIf Not IsNumeric(txtOCTT.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtOCTT.SelectionStart = 0
            txtOCTT.SelectionLength = txtOCTT.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
End Class
