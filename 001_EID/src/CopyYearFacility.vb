' Copies every row with a nonzero FACID from a source reporting year into a target year across
' eleven tables of the Jet database named by CDatabase. The source year is picked from a combo box
' listing the FACILITY table's years, and the target year is typed into a text box. GoButton
' validates the input and asks before DeleteRecords wipes an existing target year. It then calls
' CopyRecord once per table in a fixed order, moving the shared GProgress form forward after each
' call. Every database method opens and closes its own connection built from the same connection
' string.
Imports System.Data.OleDb

Public Class CopyYearFacility
	Private Sub CopyYearFacility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		PopulateYears()
	End Sub
	Public Sub PopulateYears()
		Try
			Dim sqlConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
			Dim Reader As OleDbDataReader
			' GROUP BY YEAR yields one row per distinct year, so each year appears once in the
			' list.
			Dim Command As New OleDbCommand With {.CommandText = "SELECT YEAR FROM FACILITY GROUP BY YEAR", .Connection = sqlConnection}
			Command.Connection.Open()
			ComboBox1.Items.Clear()
			Reader = Command.ExecuteReader
			Do While Reader.Read = True
				ComboBox1.Items.Add(Reader("YEAR").ToString)
			Loop
			Reader.Close()
			sqlConnection.Close()
			' Selects the first year listed; when FACILITY has no rows this raises, and the empty
			' Catch leaves the list empty.
			ComboBox1.SelectedIndex = 0
		Catch ex As Exception
		End Try
	End Sub
	Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
		' Enter in the target box runs the same path as Button1.
		If e.KeyCode = Keys.Enter Then
			GoButton()
		End If
	End Sub

	Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
		' A lone minus sign is let through so a negative year can be typed a character at a time;
		' any other non-numeric text, including an emptied box, shows the warning.
		If Not (IsNumeric(TextBox1.Text) Or TextBox1.Text = "-") Then
			MsgBox("Please enter a valid integer.", MsgBoxStyle.Exclamation, "Invalid Number")
			TextBox1.SelectAll()
		End If
	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		Me.Close()
	End Sub
	Public Sub GoButton()
		Dim GPBar As New ProgressBar
		If TextBox1.Text = "" Then
			MsgBox("Please enter the target Reporting Year", MsgBoxStyle.Exclamation, "Invalid Reporting Year")
			Exit Sub
		End If
		If Not IsNumeric(TextBox1.Text) Then
			MsgBox("Please enter a valid integer.", MsgBoxStyle.Exclamation, "Invalid Number")
			Exit Sub
		End If
		' Both sides are compared as Double, so "2010" and "2010.0" count as the same year.
		If IsNumeric(ComboBox1.Text) AndAlso CDbl(ComboBox1.Text) = CDbl(TextBox1.Text) Then
			MsgBox("The target Reporting Year must differ from the source Reporting Year.", MsgBoxStyle.Exclamation, "Invalid Reporting Year")
			Exit Sub
		End If
		' ChkYear returns the target year when FACILITY holds it and 0 otherwise, so for target
		' 2012 the match is "2012" = "2012", while an absent year gives "0" and skips the warning.
		If TextBox1.Text = ChkYear().ToString Then
			Dim ReplaceRec = MsgBox("The target Reporting Year " & TextBox1.Text & " already contains data.  Any existing data in this year " _
				& "will be deleted before the records are copied over.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
			Select Case ReplaceRec
				Case MsgBoxResult.Yes
					FMain.StatusLabel.Text = "Deleting existing data..."
					FMain.Refresh()
					' Old rows must go first, because CopyRecord only inserts and would otherwise
					' add duplicates beside them.
					DeleteRecords()
				Case Else
					Exit Sub
			End Select
		End If

		GPBar.Show()
		GProgress.Text = "Copying Status"
		' Eleven tables advance the bar by 10 each, and the final "Completed" step lands on 110.
		GProgress.ProgressBar1.Maximum = 110
		GProgress.ProgressBar1.Minimum = 0

		GPBar.Refresh()
		FMain.StatusLabel.Text = "Copying records"
		FMain.Refresh()

		ProgressUpdate(0, "Copying FACILITY Data...")
		CopyRecord("FACILITY", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(10, "Copying RELEASE Data...")
		CopyRecord("STACK", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(20, "Copying DEVICE Data...")
		CopyRecord("DEVICE", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(30, "Copying PROCESS Data...")
		CopyRecord("PROCESS", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(40, "Copying EMISSION Data...")
		CopyRecord("EMISSION", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(50, "Copying EXCESS Data...")
		CopyRecord("EXCESS", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(60, "Copying SUPPLEMENTAL Data...")
		CopyRecord("S_UP", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(70, "Copying BUILDING Data...")
		CopyRecord("BLDG", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(80, "Copying BUILDING Data...")
		CopyRecord("BLDGPNTS", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(90, "Copying PROPERTY Data...")
		CopyRecord("PROP", ComboBox1.Text, TextBox1.Text)
		ProgressUpdate(100, "Copying PROPERTY Data...")
		CopyRecord("PROPPNTS", ComboBox1.Text, TextBox1.Text)

		ProgressUpdate(110, "Completed")

		FMain.StatusLabel.Text = "Ready"
		FMain.Refresh()

		'Added a routine to populate the facility treeview since facilities are only added at the
		'treeview level if they are not already present.  
		FFacilityExplorer.GetAllRecords()
		' Reloads the project tree after the facility explorer so new facilities show up in both.
		Project.LoadProjectTreeview()
		GPBar.Close()
		Me.Close()
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		GoButton()
	End Sub
	Public Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
		' The value must lie within the 0 to 110 range set in GoButton, or the progress bar
		' raises.
		GProgress.ProgressBar1.Value = CInt(inc)
		GProgress.Label1.Text = str
		GProgress.Refresh()
	End Sub
	Public Function ChkYear() As Integer
		' Purpose of this function is to check to make sure that the year selected is not the entire
		' FACILITY table.  This could have drastic results if the entire database was erased.
		'
		Dim sqlConnection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
		Dim Command As New OleDbCommand
		Dim SQL As String
		' OleDb parameters are positional, so the single "?" takes the one value added below.
		SQL = "SELECT YEAR FROM FACILITY" & " WHERE YEAR=?" & " GROUP BY YEAR"
		Command.CommandText = SQL
		Command.Parameters.AddWithValue("?", CDbl(TextBox1.Text))
		Command.Connection = sqlConnection1
		Command.Connection.Open()
		' ExecuteScalar returns Nothing when no row matches, and assigning it to an Integer gives
		' 0.
		Dim R5 As Integer = Command.ExecuteScalar
		sqlConnection1.Close()
		Return R5
	End Function

	Public Sub CopyRecord(ByVal Table As String, ByVal SourceYr As String, ByVal TargetYr As String)
		'Copies records between two year datasets
		Dim SQL As String
		Dim DS As New DataSet            'Dataset to copy from
		Dim DS2 As New DataSet            'Dataset to copy to
		Dim DA As OleDbDataAdapter        'Adapter for dataset
		Dim sqlConnection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
		SQL = ""
		' The table name is spliced into the SQL text, so only the fixed names passed by GoButton
		' reach here.
		SQL = ("SELECT * " & "FROM " & Table & " WHERE FACID <> 0 AND YEAR=?")
		Dim DA2 As New OleDbDataAdapter(SQL, sqlConnection1)
		DA2.SelectCommand.Parameters.AddWithValue("?", CDbl(SourceYr))
		' DS receives the source-year rows that will be duplicated.
		DA2.Fill(DS, 0)

		SQL = ""
		SQL = ("SELECT * " & "FROM " & Table & " WHERE FACID <> 0 AND YEAR=?")
		DA = New OleDbDataAdapter(SQL, sqlConnection1)
		DA.SelectCommand.Parameters.AddWithValue("?", CDbl(TargetYr))
		' The target-year fill gives DS2 the table's schema and gives DA a select for the command
		' builder to work from.
		DA.Fill(DS2, 0)
		' Rows.Clear removes the loaded rows without marking them Deleted, so the later Update
		' issues no DELETEs for them.
		DS2.Tables(0).Rows.Clear()
		' Columns are copied by index; both selects are SELECT * on the same table, so their
		' column order matches.
		For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
			Dim DR As DataRow = DS2.Tables(0).NewRow
			Dim intz As Integer = 0
			Dim cFac As String = ""                     'FIPS Code (convert double to string)
			Dim cFS As String = ""                         'Facility Sub ID (convert double to string)
			Dim cBase As String = ""                     'Base MH
			Dim cYear As String = ""                     'Year
			Dim cFacid As String = ""                     'FACID
			For s As Integer = 0 To DS.Tables(0).Columns.Count - 1
				If DS.Tables(0).Columns(s).ColumnName.ToString() = "YEAR" Or DS.Tables(0).Columns(s).ColumnName.ToString() = "Year" Then
					' The target year is stored as a string and converted to the column's type by
					' the DataRow.
					DR(s) = (TargetYr)
				ElseIf DS.Tables(0).Columns(s).ColumnName.ToString() = "CO" Then
					' CO, AB, DIS and FACID are captured as text for the GEOID; they must come
					' before GEOID in column order, or they are still empty when it is built.
					cFac = (DS.Tables(0).Rows(i)(s).ToString())
					DR(s) = DS.Tables(0).Rows(i)(s)
				ElseIf DS.Tables(0).Columns(s).ColumnName.ToString() = "AB" Then
					cFS = (DS.Tables(0).Rows(i)(s).ToString())
					DR(s) = DS.Tables(0).Rows(i)(s)
				ElseIf DS.Tables(0).Columns(s).ColumnName.ToString() = "DIS" Then
					cBase = (DS.Tables(0).Rows(i)(s).ToString())
					DR(s) = DS.Tables(0).Rows(i)(s)
				ElseIf DS.Tables(0).Columns(s).ColumnName.ToString() = "FACID" Then
					cFacid = (DS.Tables(0).Rows(i)(s).ToString())
					DR(s) = DS.Tables(0).Rows(i)(s)
				ElseIf DS.Tables(0).Columns(s).ColumnName.ToString() = "GEOID" Then
					' The ldif count pads the year toward five characters: "2012" gives ldif 1,
					' and "-5" gives ldif 3.
					Dim ldif = 5 - Len(TargetYr)

					If InStr(TargetYr, "-") = 0 Then
						cYear = ADDZERO(ldif) & TargetYr

					Else
						' For a negative year the ADDZERO result goes after the minus sign,
						' keeping the sign first.
						cYear = Replace(TargetYr, "-", "-" & ADDZERO(ldif), 1, , CompareMethod.Binary)
					End If
					' The rebuilt GEOID has the form year_CO_AB_DIS_FACID, so it carries the new
					' year rather than the copied one.
					Dim xFACID As String = cYear & "_" & cFac & "_" & cFS & "_" & cBase & "_" & cFacid
					DR(s) = xFACID

				Else
					DR(s) = (DS.Tables(0).Rows(i)(s))
				End If
			Next
			DS2.Tables(0).Rows.Add(DR)

		Next

		' The builder derives the INSERT from DA's select; the brackets quote column names such as
		' YEAR.
		Dim DAComm As New OleDbCommandBuilder(DA)
		DAComm.QuotePrefix = "["
		DAComm.QuoteSuffix = "]"

		DA.InsertCommand = DAComm.GetInsertCommand()
		DA.UpdateCommand = DAComm.GetUpdateCommand()
		' Every row in DS2 is in the Added state, so Update sends only INSERTs for the copied
		' rows.
		DA.Update(DS2, 0)
		DS2.Tables(0).AcceptChanges()
		sqlConnection1.Close()
	End Sub
	Public Sub DeleteRecords()
		' Added in 2.2.2 from InventoryFunctions to catch copy year bug.
		' This simply deletes selected entries from the datbase if they exist. Apperently this is
		' necessary to kick-over a bug in ADO.
		Dim SQL As String
		Dim sqlConnection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
		' One command is reused for all eleven deletes, and its single parameter stays bound while
		' only CommandText changes.
		Dim Command As New OleDbCommand With {.Connection = sqlConnection1}
		Command.Parameters.AddWithValue("?", CDbl(TextBox1.Text))
		Command.Connection.Open()
		SQL = ""
		SQL = "DELETE * FROM FACILITY WHERE"
		' The FACID <> 0 filter matches the one CopyRecord reads with, so rows with FACID 0 in the
		' target year survive.
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM STACK WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM DEVICE WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM PROCESS WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM EMISSION WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM EXCESS WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM S_UP WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM BLDG WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM BLDGPNTS WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM PROP WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		SQL = ""
		SQL = "DELETE * FROM PROPPNTS WHERE"
		SQL = (SQL) & " FACID <> 0"
		SQL = (SQL) & " AND" & " YEAR=?"
		Command.CommandText = SQL
		Command.ExecuteNonQuery()
		' The eleven tables are the same ones GoButton copies, in the same order.
		sqlConnection1.Close()
	End Sub

End Class
