' Copies every PROCESS and EMISSION row with FACID 0 from one reporting year, chosen in ComboBox1,
' into a target year typed in TextBox1. On load the combo is filled with the distinct years that
' have FACID 0 rows. GoButton validates the target year, and when ChkYear finds that year already
' present it asks for confirmation and DeleteRecords clears it first. CopyRecord then duplicates
' rows table by table, rewriting YEAR and rebuilding GEOID, while ProgressUpdate advances the
' GProgress bar and FMain's status label. Each database method opens its own Jet connection to
' CDatabase.
Imports System.Data.OleDb

Public Class CopyYearAreawide

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Any exception is swallowed without a message, so the list keeps whatever it held when the
    ''' failure happened and the source year may be blank.
    ''' </summary>
    Public Sub PopulateYears()
        Dim DBReader As OleDbDataReader
        Dim DBConnection As OleDbConnection
        Dim DBCmd As OleDbCommand
        Dim SQL As String

        Try


            DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            DBCmd = New OleDbCommand
            ' GROUP BY makes each year appear once in the list.
            DBCmd.CommandText = "SELECT YEAR FROM PROCESS WHERE FACID=0 GROUP BY YEAR"
            DBCmd.Connection = DBConnection
            DBCmd.Connection.Open()
            ComboBox1.Items.Clear()
            DBReader = DBCmd.ExecuteReader()
            Do While DBReader.Read()
                ComboBox1.Items.Add(DBReader.Item("YEAR").ToString)
            Loop

            ' Selecting the first entry gives ComboBox1.Text a source year that GoButton can
            ' compare and copy without the user picking one.
            If ComboBox1.Items.Count > 0 Then
                ComboBox1.SelectedIndex = 0
            End If

            DBReader.Close()
            DBConnection.Close()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopyYearAreawide_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateYears()
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            GoButton()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every edit, so deleting the last character also raises the message, because
    ''' IsNumeric of an empty string is False.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If Not IsNumeric(TextBox1.Text) Then
            MsgBox("Please enter a valid integer.", vbExclamation, "Invalid Number")
            TextBox1.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and the first match wins. The year comparisons are on text, so a
    ''' target typed as "02020" does not equal a stored "2020".
    ''' </summary>
    Public Sub GoButton()
        Dim Progress As New ProgressBar

        If TextBox1.Text = "" Then
            MsgBox("Please enter the target Reporting Year", vbExclamation, "Invalid Reporting Year")
        ElseIf Not IsNumeric(TextBox1.Text) Then
            MsgBox("Please enter a valid integer.", vbExclamation, "Invalid Number")
        ElseIf TextBox1.Text = ComboBox1.Text Then
            MsgBox("The target Reporting Year must be different from the source year.", vbExclamation, "Invalid Reporting Year")
        ElseIf TextBox1.Text = ChkYear.ToString Then
            If MsgBox("The target Reporting Year " & TextBox1.Text & " already contains data.  Any existing data in this year will be deleted before the records are copied over.  Are you sure you want to proceed?", vbYesNo, "Warning") = MsgBoxResult.Yes Then

                FMain.StatusLabel.Text = "Deleting existing data..."
                FMain.Refresh()

                ' Deletion is committed before any copying starts, so the target year is already
                ' empty if a later CopyRecord call throws.
                DeleteRecords()


                Progress.Show()
                GProgress.Text = "Copying Status"
                ' A maximum of 30 matches the three steps of 10, 20 and 30 passed to
                ' ProgressUpdate.
                GProgress.ProgressBar1.Maximum = 30
                GProgress.ProgressBar1.Minimum = 0
                Progress.Refresh()

                FMain.StatusLabel.Text = "Copying records"
                FMain.Refresh()

                ProgressUpdate(10.0, "Copying PROCESS Data...")
                CopyRecord("PROCESS", ComboBox1.Text, TextBox1.Text)
                ProgressUpdate(20.0, "Copying EMISSION Data...")
                CopyRecord("EMISSION", ComboBox1.Text, TextBox1.Text)

                ProgressUpdate(30.0, "Completed")

                FMain.StatusLabel.Text = "Ready"
                FMain.Refresh()

                ' Reloads the explorer records and the project tree so they show the new year
                ' before the dialog closes.
                AAreawideExplorer.GetAllRecords()

                LoadProjectTreeview()
                Progress.Close()
                Me.Close()
            End If
        Else
            ' The target year has no FACID 0 rows in PROCESS, so the copy runs without
            ' confirmation or deletion.
            Progress.Show()
            GProgress.Text = "Copying Status"
            GProgress.ProgressBar1.Maximum = 30
            GProgress.ProgressBar1.Minimum = 0
            Progress.Refresh()

            FMain.StatusLabel.Text = "Copying records"
            FMain.Refresh()

            ProgressUpdate(10.0, "Copying PROCESS Data...")
            CopyRecord("PROCESS", ComboBox1.Text, TextBox1.Text)
            ProgressUpdate(20.0, "Copying EMISSION Data...")
            CopyRecord("EMISSION", ComboBox1.Text, TextBox1.Text)

            ProgressUpdate(30.0, "Completed")

            FMain.StatusLabel.Text = "Ready"
            FMain.Refresh()

            AAreawideExplorer.GetAllRecords()

            LoadProjectTreeview()
            Progress.Close()
            Me.Close()
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GoButton()
    End Sub

    Public Sub ProgressUpdate(inc As Single, str As String)
        ' The Single is converted implicitly to the Integer Value. It must stay within the 0 to 30
        ' range set by GoButton, or the ProgressBar throws.
        GProgress.ProgressBar1.Value = inc
        GProgress.Label1.Text = str
        GProgress.Refresh()
    End Sub

    Public Function ChkYear() As Integer
        Dim DBConnection As OleDbConnection
        Dim DBCmd As OleDbCommand
        Dim SQL As String
        Dim rs As Integer

        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        DBCmd = New OleDbCommand
        SQL = "SELECT YEAR FROM PROCESS WHERE FACID=0 AND YEAR=? GROUP BY YEAR"
        DBCmd.CommandText = SQL
        DBCmd.Parameters.AddWithValue("?", TextBox1.Text)

        DBCmd.Connection = DBConnection

        DBCmd.Connection.Open()
        ' ExecuteScalar returns Nothing when no row matches, and assigning that to an Integer
        ' yields 0.
        rs = DBCmd.ExecuteScalar()
        DBConnection.Close()
        'Clean up
        ChkYear = rs
    End Function

    ''' <summary>
    ''' Table is concatenated into the SQL text, so it must be a literal table name, as GoButton
    ''' passes. Only the years are parameters.
    ''' </summary>
    Public Sub CopyRecord(Table As String, SourceYr As String, TargetYr As String)
        Dim SQL As String
        Dim DS1 As New DataSet, DS2 As New DataSet
        Dim DA As OleDbDataAdapter
        Dim DBConnection As OleDbConnection
        Dim oRow As DataRow

        'Establish connection
        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

        'Open database and build dataset table
        SQL = ""
        SQL = "SELECT * FROM " & Table & " WHERE FACID=0 AND YEAR=?"

        Dim DA1 As OleDbDataAdapter
        DA1 = New OleDbDataAdapter(SQL, DBConnection)
        DA1.SelectCommand.Parameters.AddWithValue("?", SourceYr)
        ' DS1 holds the source rows that will be duplicated.
        DA1.Fill(DS1, 0)

        'Open database and build dataset 2
        SQL = ""
        SQL = "SELECT * FROM " & Table & " WHERE FACID=0 AND YEAR=?"

        DA = New OleDbDataAdapter(SQL, DBConnection)
        DA.SelectCommand.Parameters.AddWithValue("?", TargetYr)
        ' The target query is used only for its schema and for the command builder. Rows.Clear
        ' removes the fetched rows outright instead of marking them deleted, so Update issues no
        ' DELETEs, and existing target rows stay unless DeleteRecords ran.
        DA.Fill(DS2, 0)
        'clear rows from DS2
        DS2.Tables(0).Rows.Clear()

        For r As Integer = 0 To DS1.Tables(0).Rows.Count - 1 'loop through and do the replacement
            'adding a new row
            oRow = DS2.Tables(0).NewRow

            'add existing values
            Dim i As Integer
            Dim CO As String = ""
            Dim AB As String = ""
            Dim DIS As String = ""
            Dim FACIDL As String = ""

            ' CO, AB, DIS and FACID are captured as they are copied. They must come before GEOID
            ' in column order, or GEOID is built with empty parts.
            For i = 0 To DS1.Tables(0).Columns.Count - 1
                ' The string comparison is case-sensitive, so both spellings of the year column
                ' are accepted.
                If DS1.Tables(0).Columns(i).ColumnName.ToString = "YEAR" Or DS1.Tables(0).Columns(i).ColumnName.ToString = "Year" Then
                    oRow.Item(i) = TargetYr
                ElseIf DS1.Tables(0).Columns(i).ColumnName.ToString = "CO" Then
                    CO = DS1.Tables(0).Rows(r).Item(i).ToString
                    oRow.Item(i) = DS1.Tables(0).Rows(r).Item(i)
                ElseIf DS1.Tables(0).Columns(i).ColumnName.ToString = "AB" Then
                    AB = DS1.Tables(0).Rows(r).Item(i).ToString
                    oRow.Item(i) = DS1.Tables(0).Rows(r).Item(i)
                ElseIf DS1.Tables(0).Columns(i).ColumnName.ToString = "DIS" Then
                    DIS = DS1.Tables(0).Rows(r).Item(i).ToString
                    oRow.Item(i) = DS1.Tables(0).Rows(r).Item(i)
                ElseIf DS1.Tables(0).Columns(i).ColumnName.ToString = "FACID" Then
                    FACIDL = DS1.Tables(0).Rows(r).Item(i).ToString
                    oRow.Item(i) = DS1.Tables(0).Rows(r).Item(i)
                ElseIf DS1.Tables(0).Columns(i).ColumnName.ToString = "GEOID" Then
                    'create new GEOID
                    Dim z As Integer = 5 - Len(TargetYr)
                    Dim FIPS As String
                    ' For TargetYr "2020", z is 1, ADDZERO(1) is empty and FIPS is "2020". For
                    ' "20", z is 3, which gives "00" and FIPS "0020".
                    If InStr(TargetYr, "-") = 0 Then
                        FIPS = ADDZERO(z) & TargetYr

                    Else
                        FIPS = Replace(TargetYr, "-", "-" & ADDZERO(z), 1, 1)

                    End If
                    ' With CO "19", AB "SC", DIS "0" and FACID "0", the target "2020" gives GEOID
                    ' "2020_19_SC_0_0".
                    Dim GEOID As String = FIPS & "_" & CO & "_" & AB & "_" & DIS & "_" & FACIDL
                    oRow.Item(i) = GEOID
                Else
                    oRow.Item(i) = DS1.Tables(0).Rows(r).Item(i)
                End If
            Next

            DS2.Tables(0).Rows.Add(oRow)
        Next

        'Save the copy
        Dim cb As New OleDbCommandBuilder(DA)
        ' Brackets quote column names such as YEAR in the generated SQL.
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        DA.InsertCommand = cb.GetInsertCommand
        DA.UpdateCommand = cb.GetUpdateCommand

        ' Every row added in the loop is sent as an INSERT built from the target SELECT.
        DA.Update(DS2, 0)
        DS2.Tables(0).AcceptChanges()

        'Clean Up
        DBConnection.Close()
    End Sub
    ''' <summary>
    ''' Returns Needed - 1 zeros, not Needed: ADDZERO(1) is empty and ADDZERO(3) is "00". Needed
    ''' below 1 gives an empty string.
    ''' </summary>
    Public Function ADDZERO(Needed As Integer)
        ' Because it is typed Object, the + below performs late-bound string concatenation. The
        ' function also returns Object, since it declares no return type.
        Dim myinteger As Object = ""

        Dim x As Integer = 1
        Do While x < Needed
            myinteger = myinteger + "0"
            x += 1
        Loop

        ADDZERO = myinteger

    End Function

    ''' <summary>
    ''' Removes the FACID 0 rows of the typed target year from PROCESS and then EMISSION, over one
    ''' open connection.
    ''' </summary>
    Public Sub DeleteRecords()
        Dim SQL As String
        Dim DBConnection As OleDb.OleDbConnection
        Dim DBCmd As OleDbCommand

        'Establish and open a connection
        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        DBCmd = New OleDbCommand
        DBCmd.Connection = DBConnection

        DBCmd.Connection.Open()
        SQL = ""

        SQL = "DELETE * FROM PROCESS WHERE"
        SQL = SQL & " FACID=0"
        SQL = SQL & " AND YEAR=?"
        DBCmd.CommandText = SQL
        ' The parameter is added once and stays on the command, so the EMISSION delete below
        ' reuses the same year value.
        DBCmd.Parameters.AddWithValue("?", TextBox1.Text)
        DBCmd.ExecuteNonQuery()

        SQL = ""
        SQL = "DELETE * FROM EMISSION WHERE"
        SQL = SQL & " FACID=0"
        SQL = SQL & " AND YEAR=?"
        DBCmd.CommandText = SQL
        DBCmd.ExecuteNonQuery()

        DBConnection.Close()
    End Sub


End Class
