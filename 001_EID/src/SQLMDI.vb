''' <summary>
''' Database Utilities > SQL Viewer: the window that holds the SQL Browser and the result windows
''' (SQLWindow) that its Run SQL Statement opens.
''' </summary>
Public Class SQLMDI

    Private Sub SQLMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.SSQLMDI = Me
        Dim Browser As New SQLBrowser
        Browser.MdiParent = Me
        Browser.Show()
    End Sub
End Class
