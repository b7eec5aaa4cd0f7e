Public Class OtherPriorityFactors
End Class
