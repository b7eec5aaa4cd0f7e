''' <summary>
''' Registers this form in GlobalForms.GProgress on load, so other code can reach it.
''' </summary>
Public Class ProgressBar

    Private Sub ProgressBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.GProgress = Me
    End Sub
End Class
