Public Class fdeDeviceSub

    Private Sub fdeDeviceSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacDeviceSub = Me
    End Sub

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dDEV As String)
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
    End Sub

    Public Sub SetNewPol(ByVal iPol As String)
    End Sub

    Public Sub NewRecord()
    End Sub
End Class
