Public Class FacilitiesByRange

    Private Sub FacilitiesByRange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FfacByRange = Me
    End Sub
End Class
