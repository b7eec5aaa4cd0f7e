Public Class PriScoreByPollutant
End Class
