Imports System.Collections

''' <summary>
''' Orders ListView items by the text of one column. SortOrder.None leaves the order as it is.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Public Property SortColumn As Integer = 0
    Public Property Order As SortOrder = SortOrder.None

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim TextX As String = CType(x, ListViewItem).SubItems(SortColumn).Text
        Dim TextY As String = CType(y, ListViewItem).SubItems(SortColumn).Text
        Dim Result As Integer = String.Compare(TextX, TextY, StringComparison.CurrentCultureIgnoreCase)
        Select Case Order
            Case SortOrder.Ascending
                Return Result
            Case SortOrder.Descending
                Return -Result
            Case Else
                Return 0
        End Select
    End Function
End Class
