''' <summary>
''' Panel shown in the facility window while it has no supplemental record; its button adds one.
''' </summary>
Public Class fdeNewSupplemental

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim NewForm As New fdeNewSupRecord
        NewForm.SetAlphaRecord(FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR)
        NewForm.SetForm(False)
        NewForm.ShowDialog()
    End Sub
End Class
