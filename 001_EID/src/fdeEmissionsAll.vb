Public Class fdeEmissionsAll

    Private Sub fdeEmissionsAll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacEmissionAll = Me
    End Sub

    Public Shared SourceEMISSION As New BindingSource

    Public Function CheckIfRecordsChanged() As Boolean
    End Function

    Public Sub SaveEMISSIONData()
    End Sub

    Public Sub GetEMISSIONTable()
    End Sub

    Public Sub LoadEmissions()
    End Sub
End Class
