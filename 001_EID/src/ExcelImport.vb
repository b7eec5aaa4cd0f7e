Public Class ExcelImport
End Class
