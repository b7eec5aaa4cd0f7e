Public Class adeNoRecordEmission

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The close is posted, because Mono ignores Close on a form whose Load shows this notice
        ' and that is not shown yet.
        GlobalForms.ADEAreaEmissionAll.BeginInvoke(New MethodInvoker(AddressOf GlobalForms.ADEAreaEmissionAll.Close))
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The notice closes after the add dialog returns, whether it was confirmed or cancelled.
        Dim AEMF As New adeNewEmissionRecord
        AEMF.ShowDialog()
        Me.Close()
    End Sub
End Class
