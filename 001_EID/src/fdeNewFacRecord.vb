Public Class fdeNewFacRecord

    Private Sub fdeNewFacRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDENewRecord = Me
    End Sub
End Class
