Public Class fdeReleaseSub

    Private Sub fdeReleaseSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacReleaseSub = Me
    End Sub

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dSTK As String)
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
    End Sub
End Class
