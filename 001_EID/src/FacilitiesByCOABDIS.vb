' Adds FACILITY records chosen by CO, AB, DIS and year to the facility list held in
' GlobalForms.FLists. Loading registers the form in GlobalForms.FfacByCOABDIS and fills the year
' combo. Button1 opens a SelectForm set up for this form to pick CO/AB/DIS. Button2 builds a
' filtered query, counts the matches and asks for confirmation. It then sends each row as a
' pipe-separated string to AddNewRecord.
Imports System.Data.OleDb

Public Class FacilitiesByCOABDIS
    Private Sub FacilitiesByCOABDIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Storing the instance lets code that holds GlobalForms reach this form.
        GlobalForms.FfacByCOABDIS = Me
        PopulateYear(ComboBox1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FacSelect As New SelectForm
        FacSelect.FormSettings(SelectForm.TrgtCntrl.facByCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        FacSelect.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' If any of the CO, AB or DIS filters is checked, all three boxes must be filled, even for
        ' filters left unchecked.
        If (CheckBox1.Checked Or CheckBox2.Checked Or CheckBox3.Checked) AndAlso (Trim(TextBox4.Text) = "" Or Trim(TextBox5.Text) = "" Or Trim(TextBox6.Text) = "") Then
            MsgBox("Please select CO/AB/DIS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim conn As OleDb.OleDbConnection = Nothing
        Dim dr As OleDb.OleDbDataReader = Nothing
        Try

            Dim cmd As New OleDb.OleDbCommand
            Dim SelectStatement As String
            Dim IntCount As Integer
            Dim FacStr As String

            conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalVariables.CDatabase)
            ' Placeholders are positional, so each AddWithValue must follow its clause in the same
            ' order. Example: with CO 19 and year 2020 checked, the text becomes "... FACID <> 0
            ' AND CO = ? AND YEAR = ? ORDER BY FACID" with parameters 19 and 2020. CO and year
            ' pass through Val as numbers, while AB and DIS stay text.
            SelectStatement = "SELECT FACID, FNAME, CO, AB, DIS, YEAR FROM FACILITY WHERE FACID <> " & 0
            If CheckBox1.Checked Then
                SelectStatement = SelectStatement & " AND CO = ?"
                cmd.Parameters.AddWithValue("?", Val(TextBox4.Text))
            End If
            If CheckBox2.Checked Then
                SelectStatement = SelectStatement & " AND AB = ?"
                cmd.Parameters.AddWithValue("?", TextBox5.Text)
            End If
            If CheckBox3.Checked Then
                SelectStatement = SelectStatement & " AND DIS = ?"
                cmd.Parameters.AddWithValue("?", TextBox6.Text)
            End If
            If CheckBox4.Checked Then
                SelectStatement = SelectStatement & " AND YEAR = ?"
                cmd.Parameters.AddWithValue("?", Val(ComboBox1.Text))
            End If
            SelectStatement = SelectStatement & " ORDER BY FACID"
            cmd.CommandText = SelectStatement
            cmd.Connection = conn
            cmd.Connection.Open()

            ' The first pass only counts rows for the confirmation prompt. The query then runs
            ' again to read them.
            dr = cmd.ExecuteReader()
            IntCount = 0
            While dr.Read()
                IntCount = IntCount + 1
            End While
            If MsgBox(IntCount & " records will be added to the list.  Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                ' Answering No leaves the reader open here. The Finally block closes it and
                ' disposes the connection.
                Exit Sub
            End If
            dr.Close()
            IntCount = 0
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' Each record becomes FACID|FNAME|CO|AB|DIS|YEAR, in that order.
                FacStr = ""
                FacStr = dr.Item("FACID").ToString()
                FacStr = FacStr & "|" & dr.Item("FNAME").ToString()
                FacStr = FacStr & "|" & dr.Item("CO").ToString()
                FacStr = FacStr & "|" & dr.Item("AB").ToString()
                FacStr = FacStr & "|" & dr.Item("DIS").ToString()
                FacStr = FacStr & "|" & dr.Item("YEAR").ToString()
                GlobalForms.FLists.AddNewRecord(FacStr)
                IntCount = IntCount + 1
            End While
            ' ALWAYS call Close when done reading.
            dr.Close()

        Catch ex As Exception
            ' Any failure is reported with the full exception text. Rows added to the list before
            ' the failure stay there.
            MsgBox("Failed adding to facility list by COABDIS: " & ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            If conn IsNot Nothing Then conn.Dispose()
        End Try
    End Sub

End Class
