''' <summary>
''' Log window that registers itself as the shared import log form on load.
''' </summary>
Public Class ImportLog

    Private Sub ImportLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.GLog = Me
    End Sub
End Class
