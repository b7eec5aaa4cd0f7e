''' <summary>
''' Location window for the current receptor of RecDataEntry. Its boxes bind to the same row of
''' RecDataEntry.SourceREC, and RDERecDataEntry saves it.
''' </summary>
Public Class rdeReceptorSub

    Private Sub rdeReceptorSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every load, so GlobalForms always points at the most recently opened location
        ' window.
        GlobalForms.RDERecDataEntrySub = Me
        BindRECFields(Me, RECLocationFields)
        ' The receptor name is read once, at load, so renaming the receptor in RecDataEntry
        ' afterwards does not change this title.
        Me.Text = "Receptor Location - " & GlobalForms.RDERecDataEntry.txtRECNAME.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New rdeKMLSelectLocation
        frm.FormSettings(rdeKMLSelectLocation.TrgtCntrl.subform)
        ' Modal, so this window waits until the map selection closes.
        frm.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frm As New SelectForm
        frm.FormSettings(SelectForm.TrgtCntrl.rdeReceptorLocMethSub, SelectForm.FormTyp.LOCMETHOD, "Select Method of Collecting Data", "Select Method", False, True)
        frm.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        UpdateRECCoordinates(Me)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The coordinates are updated before saving so that the save sees whatever
        ' UpdateRECCoordinates sets; Button3 runs the same update without saving.
        UpdateRECCoordinates(Me)
        GlobalForms.RDERecDataEntry.SaveRECData()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
