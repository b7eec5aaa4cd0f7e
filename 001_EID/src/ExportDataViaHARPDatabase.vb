Public Class ExportDataViaHARPDatabase

    Private Sub ExportDataViaHARPDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.EXPORTtoHARPDB = Me
    End Sub
End Class
