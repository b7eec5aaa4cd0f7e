''' <summary>
''' Edits one emission record in a form whose text boxes are bound to the shared
''' adeEmissionAll.SourceEMISSION binding source. Load forces typed input to upper case and rebinds
''' each box to a column, so the boxes follow the source's current row. Leaving the emission factor
''' or the UMREMS box stamps the current time and UserID into that field's update boxes. Four
''' numeric boxes reject non-numeric text, two buttons open SelectForm pickers, and saving runs
''' through ADEAreaEmissionAll, either from the save button or from the prompt shown on close.
''' </summary>
Public Class adeEmission
    ''' <summary>
    ''' Closing goes ahead unless there are changes and the user picks Cancel or dismisses the
    ''' prompt, which MsgBox reports as Cancel; No closes and drops the edits.
    ''' </summary>
    Private Sub adeEmission_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        If ADEAreaEmissionAll.CheckIfRecordsChanged() Then
            Dim ans As MsgBoxResult

            ans = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")

            If ans = MsgBoxResult.Yes Then
                ADEAreaEmissionAll.SaveEMISSIONData()
            ElseIf ans = MsgBoxResult.No Then

            Else
                ' Keeping the form open leaves the unsaved edits in place so the user can go on
                ' editing.
                e.Cancel = True

            End If

        End If

    End Sub
    Private Sub adeEmission_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stores this instance in the shared ADEAreaEmissionSub variable, so code holding that
        ' variable reaches this open form.
        ADEAreaEmissionSub = Me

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

        ' A control cannot hold two bindings for "Text", so the old ones are cleared first and a
        ' repeat Load does not throw on Add.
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


        ' Each Add ties Text to one column of the binding source. Every column name must exist in
        ' the source's data, or Add fails.
        txtPOL.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "POL")
        TextBox2.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "PROID")
        txtEMSUP_D.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMSUP_D")
        TextBox1.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "METH")
        txtUEMFACT.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "UEMFACT")
        txtEMFACT.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMFACT")
        txtEMFACUP.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMFACUP")
        txtREASCH.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "REASCH")
        txtEMFACUPID.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMFACUPID")
        txtEMREL.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMREL")
        txtEMSUP.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMSUP")
        txtEMSUPID.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "EMSUPID")
        ' The box is named UMREMS but binds the column spelled UNREMS, so renaming either one must
        ' keep the two in step.
        txtUMREMS.DataBindings.Add("Text", adeEmissionAll.SourceEMISSION, "UNREMS")

    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim selfrm As SelectForm = New SelectForm

        ' The picker is modal and nothing is read back after ShowDialog returns; the target and
        ' type values passed here pick the reason-for-change code list.
        selfrm.FormSettings(SelectForm.TrgtCntrl.adeEmsVEMSSub, SelectForm.FormTyp.DEFREASCH, "Select Reason for Change", "Select Code", False, True)

        selfrm.ShowDialog()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim selfrm As SelectForm = New SelectForm

        ' Same modal pattern as the reason picker, set up with the calculation method code list.
        selfrm.FormSettings(SelectForm.TrgtCntrl.adeEmsECalcSub, SelectForm.FormTyp.DEFMETH, "Select Emission Calculation Method Code", "Select Code", False, True)

        selfrm.ShowDialog()

    End Sub

    Private Sub txtPOL_TextChanged(sender As Object, e As EventArgs) Handles txtPOL.TextChanged
        ' Runs on every text change, including values pushed in by the binding when the row
        ' changes, so the name box always matches the shown code.
        TextBox3.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
    End Sub
    Private Sub txtEMFACT_Leave(sender As Object, e As EventArgs) Handles txtEMFACT.Leave
        ' Runs on every exit from the box, even with no edit, so just tabbing through restamps the
        ' time and user.
        Dim userDateTime As DateTime = DateTime.Now

        ' ToString uses the current culture's date format, so the stored text varies with the
        ' machine's settings.
        txtEMFACUP.Text = userDateTime.ToString()

        txtEMFACUPID.Text = UserID


    End Sub
    Private Sub txtUMREMS_Leave(sender As Object, e As EventArgs) Handles txtUMREMS.Leave
        ' Same stamping as for the emission factor, written into the EMSUP and EMSUPID boxes.
        Dim userDateTime As DateTime = DateTime.Now

        txtEMSUP.Text = userDateTime.ToString()

        txtEMSUPID.Text = UserID


    End Sub
    Private Sub txtEMREL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMREL.Validating

        ' An empty box is allowed. Other text must pass IsNumeric: "12.5" passes and "12a" fails,
        ' which shows the message, selects all text so typing replaces it, and cancels so focus
        ' stays in the box.
        If txtEMREL.Text = "" Then

        Else
            If Not IsNumeric(txtEMREL.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEMREL.SelectionStart = 0
                txtEMREL.SelectionLength = txtEMREL.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub
    Private Sub txtEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMFACT.Validating

        ' Same numeric rule as for EMREL.
        If txtEMFACT.Text = "" Then

        Else
            If Not IsNumeric(txtEMFACT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEMFACT.SelectionStart = 0
                txtEMFACT.SelectionLength = txtEMFACT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub
    Private Sub txtUEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUEMFACT.Validating

        ' Same numeric rule as for EMREL.
        If txtUEMFACT.Text = "" Then

        Else
            If Not IsNumeric(txtUEMFACT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtUEMFACT.SelectionStart = 0
                txtUEMFACT.SelectionLength = txtUEMFACT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub
    Private Sub txtUMREMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUMREMS.Validating

        ' Same numeric rule as for EMREL, so the time stamp from Leave follows only valid or empty
        ' input.
        If txtUMREMS.Text = "" Then

        Else
            If Not IsNumeric(txtUMREMS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtUMREMS.SelectionStart = 0
                txtUMREMS.SelectionLength = txtUMREMS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Saves at once, with no changed-records check and no prompt.
        ADEAreaEmissionAll.SaveEMISSIONData()

    End Sub


End Class
