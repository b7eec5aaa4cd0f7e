Public Class SQLMDI

    Private Sub SQLMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.SSQLMDI = Me
    End Sub
End Class
