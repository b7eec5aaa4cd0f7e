''' <summary>
''' Modal dialog whose DataGridView1 the report buttons bind to their result table.
''' </summary>
Public Class DisplayForm
End Class
