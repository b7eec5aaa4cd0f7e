Imports System.Data.OleDb

''' <summary>
''' Imports a workbook's Facility, Release, Device, Process and Emission sheets, in that order,
''' through fdeExcelImport. The sheets after Facility belong to the first facility of the
''' Facility sheet, which becomes the current facility as in facility data entry.
''' </summary>
Public Class ExcelImport

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Microsoft Office Excel Workbook (*.xls; *.xlsx)|*.xls;*.xlsx"
        dlg.RestoreDirectory = True
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then TextBox1.Text = dlg.FileName
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Then
            MsgBox("Please select an Excel workbook.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        fdeExcelFile = TextBox1.Text
        For Each Target As fdeExcelImport.TrgtCntrl In [Enum].GetValues(GetType(fdeExcelImport.TrgtCntrl))
            Dim frm As New fdeExcelImport
            frm.FormSettings(Target, "", "", False, True)
            frm.Show()
            ' The sheet is the one named after the record type (Facility$, Release$ ...).
            For i = 0 To frm.ComboBox1.Items.Count - 1
                If frm.ComboBox1.GetItemText(frm.ComboBox1.Items(i)).Trim("'"c).StartsWith(Target.ToString, StringComparison.OrdinalIgnoreCase) Then frm.ComboBox1.SelectedIndex = i
            Next
            If frm.ComboBox1.Text.Trim("'"c).StartsWith(Target.ToString, StringComparison.OrdinalIgnoreCase) Then
                frm.Button1.PerformClick()
                frm.SaveToDatabaseToolStripMenuItem.PerformClick()
            End If
            ' Saving closes the form; one still open was not saved (no such sheet, a missing key or No).
            If Not frm.IsDisposed Then
                frm.Close()
            ElseIf Target = fdeExcelImport.TrgtCntrl.Facility Then
                Dim dt As New DataTable
                Dim da As New OleDbDataAdapter("SELECT CO, FACID, AB, DIS, YEAR, GEOID FROM TempFACILITY", New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & ""))
                da.Fill(dt)
                FacDataEntry.CO = dt.Rows(0).Item("CO").ToString
                FacDataEntry.FACID = dt.Rows(0).Item("FACID").ToString
                FacDataEntry.AB = dt.Rows(0).Item("AB").ToString
                FacDataEntry.DIS = dt.Rows(0).Item("DIS").ToString
                FacDataEntry.YEAR = dt.Rows(0).Item("YEAR").ToString
                FacDataEntry.GEOID = dt.Rows(0).Item("GEOID").ToString
            End If
        Next
        Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Close()
    End Sub
End Class
