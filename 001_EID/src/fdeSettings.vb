''' <summary>
''' Edits the facility default values held in GlobalVariables. On load it registers itself in
''' GlobalForms and copies the globals into the controls, mapping the "Y"/"N" flags to a checkbox
''' and a Yes/No combo. Button4 writes the controls back through AssignVariables, then calls
''' Project.WriteProjectHRP. Button5 closes without copying anything back. Every change to the three
''' code boxes reruns updateCOABDIS, which fills the matching name boxes. Button2 opens a SelectForm
''' aimed at this dialog to pick those codes.
''' </summary>
Public Class fdeSettings
    Private Sub fdeSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stored before the controls are filled, so code that reaches the dialog through
        ' GlobalForms gets this instance.
        GlobalForms.FDEFacSettings = Me

        LoadForm()
    End Sub
    Public Sub LoadForm()
        'FDE Facility form default settings
        If GlobalVariables.fdeEnabledDV = "Y" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        If GlobalVariables.fdeDVCEIDARS = "Y" Then
            ComboBox1.Text = "Yes"
        Else
            ComboBox1.Text = "No"
        End If

        ' Each code assignment below raises TextChanged only if the text actually changes, so
        ' updateCOABDIS is also called explicitly afterwards.
        TextBox5.Text = GlobalVariables.fdeDVYEAR
        txtCO.Text = GlobalVariables.fdeDVCO
        txtAB.Text = GlobalVariables.fdeDVAB
        txtDIS.Text = GlobalVariables.fdeDVDIS

        updateCOABDIS()
    End Sub

    Private Sub fdeSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The globals must be updated before WriteProjectHRP so the write uses the edited values.
        AssignVariables()
        Project.WriteProjectHRP()
        Me.Close()
    End Sub
    Public Sub AssignVariables()
        'Facility Default Values
        If CheckBox1.Checked = True Then
            GlobalVariables.fdeEnabledDV = "Y"
        Else
            GlobalVariables.fdeEnabledDV = "N"
        End If

        If ComboBox1.Text = "Yes" Then
            GlobalVariables.fdeDVCEIDARS = "Y"
        Else
            GlobalVariables.fdeDVCEIDARS = "N"
        End If

        ' The year is stored as raw text, with no conversion.
        GlobalVariables.fdeDVYEAR = TextBox5.Text
        GlobalVariables.fdeDVCO = txtCO.Text
        GlobalVariables.fdeDVAB = txtAB.Text
        GlobalVariables.fdeDVDIS = txtDIS.Text
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim CNT As New SelectForm
        CNT.FormSettings(SelectForm.TrgtCntrl.fdeSettingsCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        CNT.ShowDialog()
    End Sub
    Public Sub updateCOABDIS()
        ' Only the CO code is converted to an integer before lookup; the AB and DIS codes are
        ' passed as text, and an empty box just blanks its name.
        If txtCO.Text <> "" Then
            Me.TextBox1.Text = GlobalFunctions.GetCON(CInt(txtCO.Text))
        Else
            Me.TextBox1.Text = ""
        End If
        If txtAB.Text <> "" Then
            Me.TextBox2.Text = GlobalFunctions.GetABN(txtAB.Text)
        Else
            Me.TextBox2.Text = ""
        End If
        If txtDIS.Text <> "" Then
            Me.TextBox3.Text = GlobalFunctions.GetDISN(txtDIS.Text)
        Else
            Me.TextBox3.Text = ""
        End If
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

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Only the controls are reset; clearing the code boxes fires TextChanged, which empties
        ' the name boxes. The globals keep their values until Button4 saves.
        CheckBox1.Checked = False
        ComboBox1.Text = "No"
        TextBox5.Text = ""
        txtCO.Text = ""
        txtAB.Text = ""
        txtDIS.Text = ""
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Disabled controls keep their contents, and AssignVariables still saves them.
        If CheckBox1.Checked Then
            Label1.Enabled = True
            Label4.Enabled = True
            TextBox5.Enabled = True
            ComboBox1.Enabled = True
            GroupBox3.Enabled = True
        Else
            Label1.Enabled = False
            Label4.Enabled = False
            TextBox5.Enabled = False
            ComboBox1.Enabled = False
            GroupBox3.Enabled = False
        End If
    End Sub

    Private Sub TextBox5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox5.Validating
        ' Setting Cancel keeps focus in the box, so an empty year fails IsNumeric and must be
        ' filled before focus can move on.
        If Not IsNumeric(TextBox5.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox5.SelectionStart = 0
            TextBox5.SelectionLength = TextBox5.Text.Length()
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
End Class
