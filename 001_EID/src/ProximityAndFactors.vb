Public Class ProximityAndFactors
End Class
