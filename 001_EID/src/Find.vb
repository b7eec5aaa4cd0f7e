''' <summary>
''' Search window that registers itself as the shared find form on load; Find runs FindSearch and
''' Find Again runs FindAgain on the shared reports form.
''' </summary>
Public Class Find

    Private Sub Find_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FFind = Me
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        GlobalForms.FReports.FindSearch()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        GlobalForms.FReports.FindAgain()
    End Sub
End Class
