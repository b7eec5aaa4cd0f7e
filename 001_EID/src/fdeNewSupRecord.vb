Public Class fdeNewSupRecord

    Private Sub fdeNewSupRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacNewSupRecord = Me
    End Sub

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String)
    End Sub

    Public Sub SetForm(ByVal itype As Boolean)
    End Sub
End Class
