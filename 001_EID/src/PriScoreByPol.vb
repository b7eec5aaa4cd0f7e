Public Class PriScoreByPol
End Class
