Public Class OldPollutantCheck

    Public Sub FormSettings(ByVal TempRec As Boolean)
    End Sub
End Class
