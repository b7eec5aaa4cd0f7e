''' <summary>
''' Dialog for editing a group of shared settings: an enabled flag ("Y"/"N") and CO, AB, DIS and
''' year values. On load it registers itself in ASettings, copies the shared values into its
''' controls, and fills three read-only name boxes by looking up each code. The lookups rerun
''' whenever a code box changes. Button4 copies the controls back into the shared variables and
''' saves them through Project.WriteProjectHRP. Button5 and the X close the dialog without copying
''' anything back.
''' </summary>
Public Class adeSettings
    Private Sub adeSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Only the controls are reset; the shared values stay unchanged until Button4 is pressed.
        ' Blanking the code boxes raises their TextChanged events, which also clear the name
        ' boxes.
        CheckBox1.Checked = False
        TextBox5.Text = ""
        txtCO.Text = ""
        txtAB.Text = ""
        txtDIS.Text = ""
    End Sub

    Private Sub txtAB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAB.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtCO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCO.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtDIS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDIS.TextChanged
        updateCOABDIS()
    End Sub


    ''' <summary>
    ''' Each code box feeds its own name box, and an empty code blanks that name. The CO text is
    ''' converted to an integer before the lookup, so "07" is passed as 7.
    ''' </summary>
    Sub updateCOABDIS()
        If txtCO.Text <> "" Then
            TextBox1.Text = GetCON(CInt(txtCO.Text))
        Else
            TextBox1.Text = ""
        End If

        If txtAB.Text <> "" Then
            TextBox2.Text = GetABN(txtAB.Text)
        Else
            TextBox2.Text = ""
        End If

        If txtDIS.Text <> "" Then
            TextBox3.Text = GetDISN(txtDIS.Text)
        Else
            TextBox3.Text = ""
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim nForm As New SelectForm
        nForm.FormSettings(SelectForm.TrgtCntrl.adeSettingsCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        nForm.ShowDialog()
    End Sub

    Private Sub adeSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ASettings = Me
        ' Mono skips validation only when both the button and the panel holding it skip it.
        Button5.CausesValidation = False
        Panel1.CausesValidation = False
        ' LoadForm runs after ASettings is set and after validation is switched off for Button5
        ' and Panel1.
        LoadForm()
    End Sub

    Sub LoadForm()
        If adeEnabledDV = "Y" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        ' Set directly because assigning Checked its current value raises no CheckedChanged event.
        GroupBox3.Enabled = CheckBox1.Checked
        txtCO.Text = adeDVCO
        txtAB.Text = adeDVAB
        txtDIS.Text = adeDVDIS
        TextBox5.Text = adeDVYEAR

        ' Needed because assigning a box the text it already holds, such as "" into an empty box,
        ' raises no TextChanged event.
        updateCOABDIS()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            GroupBox3.Enabled = True
        Else
            GroupBox3.Enabled = False
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The shared variables must be updated first so that the write saves the edited values.
        AssignVariables()
        Project.WriteProjectHRP()
        Me.Close()
    End Sub

    Sub AssignVariables()
        If CheckBox1.Checked = True Then
            adeEnabledDV = "Y"
        Else
            adeEnabledDV = "N"
        End If
        adeDVCO = txtCO.Text
        adeDVAB = txtAB.Text
        adeDVDIS = txtDIS.Text
        adeDVYEAR = TextBox5.Text
    End Sub

    Private Sub TextBox5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox5.Validating
        If Not IsNumeric(TextBox5.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox5.SelectionStart = 0
            TextBox5.SelectionLength = TextBox5.Text.Length
            ' Cancelling keeps focus in the box. An empty entry also fails IsNumeric.
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
End Class
