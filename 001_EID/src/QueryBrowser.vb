Public Class QueryBrowser
End Class
