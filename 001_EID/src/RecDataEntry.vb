Public Class RecDataEntry

    Private Sub RecDataEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.RDERecDataEntry = Me
    End Sub

    Public Shared NewRecordStart As Boolean
    Public Shared SourceREC As New BindingSource

    Public Sub SetAlphaRecord(ByVal dRECID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dRECGROUP As String)
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
    End Sub

    Public Sub NewRecordStarting(ByVal iNew As Boolean)
    End Sub

    Public Sub LoadData()
    End Sub

    Public Sub NewReceptorRecord()
    End Sub
End Class
