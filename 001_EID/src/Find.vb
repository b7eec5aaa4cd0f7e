Public Class Find

    Private Sub Find_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FFind = Me
    End Sub
End Class
