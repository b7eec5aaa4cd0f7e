Public Class fdeNewSupplemental
End Class
