Public Class adeNoRecordArea

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Exit closes the data entry form as well as this notice. The close is posted, because Mono
        ' ignores Close on a form whose Load shows this notice and that is not shown yet.
        GlobalForms.ADEAreaDataEntry.BeginInvoke(New MethodInvoker(AddressOf GlobalForms.ADEAreaDataEntry.Close))
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GlobalForms.ADEAreaDataEntry.NewAreaRecord()
    End Sub
End Class
