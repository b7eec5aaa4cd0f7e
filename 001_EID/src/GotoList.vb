''' <summary>
''' Lists the facilities loaded in the data entry form. Go To makes the chosen one the shared key
''' and lets FDEFacDataEntry.SetfromGoTo find and show it.
''' </summary>
Public Class GotoList

    Private Sub GotoList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each r As DataRowView In FacDataEntry.SourceFAC.List
            ListBox1.Items.Add(r("FACID").ToString & " | " & r("FNAME").ToString & " | " & r("CO").ToString & " | " & r("AB").ToString & " | " & r("DIS").ToString & " | " & r("YEAR").ToString)
        Next
        If FacDataEntry.SourceFAC.Position < ListBox1.Items.Count Then ListBox1.SelectedIndex = FacDataEntry.SourceFAC.Position
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim r As DataRowView = CType(FacDataEntry.SourceFAC.List(ListBox1.SelectedIndex), DataRowView)
        FacDataEntry.FACID = r("FACID").ToString
        FacDataEntry.CO = r("CO").ToString
        FacDataEntry.AB = r("AB").ToString
        FacDataEntry.DIS = r("DIS").ToString
        FacDataEntry.YEAR = r("YEAR").ToString
        FDEFacDataEntry.SetfromGoTo(ListBox1.SelectedIndex)
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
