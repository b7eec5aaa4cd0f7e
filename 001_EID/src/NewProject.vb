Public Class NewProject
End Class
