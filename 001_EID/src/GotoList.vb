Public Class GotoList
End Class
