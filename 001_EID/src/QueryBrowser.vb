Imports System.Data.OleDb

''' <summary>
''' Lists the statements saved in the project database's QUERIES table (the ones SQL Viewer keeps)
''' and puts the chosen one, with its database, into the query tab (GlobalForms.FQueries).
''' </summary>
Public Class QueryBrowser
    Private Queries As New DataTable

    ''' <summary>
    ''' The same instance is shown again for each load, so the list is read each time it shows.
    ''' </summary>
    Private Sub QueryBrowser_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        Queries.Clear()
        Dim da As New OleDbDataAdapter("SELECT * FROM QUERIES ORDER BY SQLNAME", New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase))
        da.Fill(Queries)
        ListBox1.Items.Clear()
        For Each Row As DataRow In Queries.Rows
            ListBox1.Items.Add(Row("SQLNAME").ToString)
        Next
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        RichTextBox1.Text = Queries.Rows(ListBox1.SelectedIndex)("DESCRIPTION").ToString
        RichTextBox2.Text = Queries.Rows(ListBox1.SelectedIndex)("SQLSMT").ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ' TYPE holds the database choice as SQL Viewer saves it: 0 the project database, else the CEIDARS tables.
        GlobalForms.FQueries.ComboBox1.SelectedIndex = If(Queries.Rows(ListBox1.SelectedIndex)("TYPE").ToString = "0", 0, 1)
        GlobalForms.FQueries.RichTextBox1.Text = RichTextBox2.Text
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class
