Public Class rdeReceptorSub

    Private Sub rdeReceptorSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.RDERecDataEntrySub = Me
    End Sub
End Class
