''' <summary>
''' Copies the facility selected in the FFacilityExplorer grid, along with whichever related tables
''' the user ticks, either under a new FACID or into a new YEAR, in the database named by CDatabase,
''' through the Jet OLE DB provider. Load collapses the form and proposes a FACID (GetNextID) and a
''' year (PopulateYears, GetNextYear). Button1_Click checks that the target key is free, then calls
''' CopyRecord once per chosen table in a fixed order, with FACILITY first. Every query reads the
''' source key from the grid's current row, using columns 0, 2, 3, 4 and 5 as FACID, CO, AB, DIS and
''' YEAR. CheckBox3, CheckBox4 and CheckBox5 form a chain that DeviceChildChecks keeps in step, and
''' the copy loop honours both Checked and Enabled on them.
''' </summary>
Public Class DuplicateFacility
    '------------------------------------------------------------------------
    ' Purpose: Enables options for facility duplication if the create
    '          multiple duplicates check box has been checked.
    '------------------------------------------------------------------------
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The group's enabled state simply mirrors CheckBox1, so its options can only be set while
        ' multiple duplicates are requested.
        If CheckBox1.Checked = True Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Gets the next available Reporting Year
    '------------------------------------------------------------------------
    Function GetNextYear() As Integer
        Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim cmd As New OleDb.OleDbCommand
        ' Rows with FACID 0 are left out of the maximum. For example, if the remaining rows hold
        ' years 2010 and 2011, the result is 2012.
        Dim sql As String = "SELECT MAX(YEAR) FROM FACILITY WHERE FACID <> 0"
        Dim NextAvailYear As Integer

        cmd.CommandText = sql
        cmd.Connection = Conn
        cmd.Connection.Open()
        ' The query needs at least one row with a FACID other than 0 so that MAX yields a number
        ' to convert.
        NextAvailYear = CInt(cmd.ExecuteScalar) + 1
        ' Running this during Load sets the enabled state of the device-related check boxes before
        ' the form is first shown.
        DeviceChildChecks()
        Conn.Close()
        Return NextAvailYear
    End Function

    ''' <summary>
    ''' Keeps the chain CheckBox3 → CheckBox4 → CheckBox5. CheckBox4 is usable only while CheckBox3
    ''' is checked, and CheckBox5 only while CheckBox4 is both checked and enabled. For example,
    ''' with 3 unchecked and 4 still checked, 4 is disabled and so 5 is disabled too. Button1_Click
    ''' tests Enabled as well as Checked, so a checked but disabled box copies nothing.
    ''' </summary>
    Sub DeviceChildChecks()
        ' Both boxes are enabled first, so the tests below only ever disable and the state is
        ' rebuilt from scratch on each call.
        CheckBox4.Enabled = True
        CheckBox5.Enabled = True
        If CheckBox3.Checked = False Then
            CheckBox4.Enabled = False
        End If
        ' Testing Enabled here lets a disabled CheckBox4 cascade to CheckBox5 even though
        ' CheckBox4 may still show a check.
        If CheckBox4.Checked = False Or CheckBox4.Enabled = False Then
            CheckBox5.Enabled = False
        End If
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Gets the next available Facility ID.
    '------------------------------------------------------------------------
    Function GetNextID() As Integer
        ' The current grid row is the source facility and must exist. Its cells 2, 3 and 4 give
        ' CO, AB and DIS, and cell 5 gives YEAR, matching the parameter order below.
        Dim row As Integer = FFacilityExplorer.DataGridView1.CurrentRow.Index
        Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim cmd As New OleDb.OleDbCommand
        Dim sql As String
        Dim NextID As Integer

        ' Both branches run the same SQL and differ only in the YEAR value. Multiple duplicates
        ' into another year use the ComboBox1 year, while every other case uses the source row's
        ' year.
        If CheckBox1.Checked = True And RadioButton2.Checked = True Then
            sql = "SELECT MAX(FACID) FROM FACILITY WHERE FACID <> 0 AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            ' OLE DB parameters bind by position, so the AddWithValue calls must follow the order
            ' of the ? marks (CO, AB, DIS, YEAR). The "?" names play no part.
            cmd.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
            cmd.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
            cmd.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
            ' CDbl requires the combo text to be numeric at this point.
            cmd.Parameters.AddWithValue("?", CDbl(ComboBox1.Text))
        Else
            sql = "SELECT MAX(FACID) FROM FACILITY WHERE FACID <> 0 AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            cmd.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
            cmd.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
            cmd.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
            cmd.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(5, row).Value)
        End If

        cmd.CommandText = sql
        cmd.Connection = Conn
        cmd.Connection.Open()
        ' The scalar is null when no facility with FACID other than 0 matches CO, AB, DIS and the
        ' year, for instance when the target year holds none yet. For example, FACIDs 101 and 105
        ' matching gives 106.
        If IsDBNull(cmd.ExecuteScalar) Then
            ' With nothing to collide with in that year, the source FACID is proposed unchanged.
            NextID = CInt(FFacilityExplorer.DataGridView1.Item(0, row).Value)
        Else
            NextID = CInt(cmd.ExecuteScalar)
            NextID = NextID + 1
        End If
        'Close Connection
        Conn.Close()
        Return NextID
    End Function

    '------------------------------------------------------------------------
    ' Purpose: Collapses the form.
    '------------------------------------------------------------------------
    Private Sub DuplicateFacility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form starts collapsed with Panel2 hidden, which is the state Button3_Click treats as
        ' collapsed.
        Me.Height = Me.Height - 271
        Panel2.Visible = False
        ' GetNextID reads the radio and check box states as they stand at load. PopulateYears runs
        ' before the year text is set so that the list is filled first.
        TextBox2.Text = GetNextID.ToString
        PopulateYears()
        ComboBox1.Text = GetNextYear.ToString
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with each distinct YEAR once, as text, through GROUP BY. Any exception is
    ''' swallowed, leaving the list as far as it got.
    ''' </summary>
    Sub PopulateYears()
        Try
            Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            Dim cmd As New OleDb.OleDbCommand
            Dim MyDataReader As OleDb.OleDbDataReader
            cmd.CommandText = "SELECT YEAR FROM FACILITY GROUP BY YEAR"
            cmd.Connection = Conn
            cmd.Connection.Open()

            ' The list is cleared before reading so that a repeated call does not add duplicate
            ' entries.
            ComboBox1.Items.Clear()
            MyDataReader = cmd.ExecuteReader

            While MyDataReader.Read
                ComboBox1.Items.Add(MyDataReader.Item("YEAR").ToString)
            End While

            MyDataReader.Close()
            Conn.Close()
        Catch ex As Exception
        End Try
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Expands or collapses the form
    '------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Panel2 hidden means collapsed, and each click grows or shrinks the form by the same 300.
        ' (Under Mono, Panel2 set to height 0 gets its height back on layout, so it is hidden instead.)
        If Panel2.Visible = False Then
            Me.Height = Me.Height + 300
            Panel2.Height = 300
            Panel2.Visible = True
        Else
            Me.Height = Me.Height - 300
            Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The value is truncated to an integer and must lie between the bar's Minimum and Maximum,
    ''' which Button1_Click sets to 0 and 90; every call here stays inside that range. Refresh
    ''' repaints the progress form, because the copy runs on the UI thread between calls.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GProgress.ProgressBar1.Value = CInt(inc)
        GProgress.Label1.Text = str
        Call GProgress.Refresh()
    End Sub


    '------------------------------------------------------------------------
    ' Purpose: Executes the duplication routine
    '------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Progress text and values go to GProgress through ProgressUpdate, while NewDisplay is
        ' shown at the start and closed on both exits below.
        Dim NewDisplay As New ProgressBar()
        Dim i As Integer = 0
        ' All grid reads happen before GetAllRecords reloads the grid at the end, which can move
        ' the current row.
        Dim row As Integer = FFacilityExplorer.DataGridView1.CurrentRow.Index

        'Make sure that the record isn't already in the FACILITY DATABASE
        If RadioButton1.Checked = True Then
            If CheckIfFACExists(TextBox2.Text, _
                CStr(FFacilityExplorer.DataGridView1.Item(2, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(3, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(4, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(5, row).Value)) = True Then
                MsgBox("Operation stopped.  Copying this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If
        Else
            If CheckIfFACExists(CStr(FFacilityExplorer.DataGridView1.Item(0, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(2, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(3, row).Value), _
                CStr(FFacilityExplorer.DataGridView1.Item(4, row).Value), _
                ComboBox1.Text) = True Then
                MsgBox("Operation stopped.  Copying this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If
        End If

        'Start Process
        FMain.StatusLabel.Text = "Copying record..."
        FMain.Refresh()

        'Show Progress Bar
        NewDisplay.Show()
        'Initialize Progress Bar
        GProgress.Text = "Copying Status"
        GProgress.ProgressBar1.Maximum = 90
        GProgress.ProgressBar1.Minimum = 0
        GProgress.ProgressBar1.Value = 0
        NewDisplay.Refresh()
        ProgressUpdate(0, "Preparing records...")
        ' Runs against the source facility's EMISSION rows before any table is copied.
        UpdateEmissionRecords()

        'Copy the records
        If CheckBox1.Checked = True Then
            ' The count is validated only after the progress display is up, so the early exit
            ' closes it and restores the status text.
            If IsNumeric(TextBox1.Text) = False Then
                MsgBox("Please enter a numeric value for the number of time you want to duplicate the facility.", MsgBoxStyle.Exclamation, "Invalid Parameter")
                TextBox1.Focus()
                NewDisplay.Close()
                FMain.StatusLabel.Text = "Ready"
                FMain.Refresh()
                Exit Sub
            End If
            ' The count is compared as a Double, so "2.5" runs for i = 0, 1 and 2, making three
            ' copies. Each pass calls GetNextID again, and that sees the FACILITY row inserted by
            ' the previous pass. For example, a maximum of 105 yields 106, 107 and 108.
            While i < CDbl(TextBox1.Text)
                Dim newfacid As String = GetNextID.ToString
                Dim NewRYear As String
                If RadioButton2.Checked = True Then
                    NewRYear = ComboBox1.Text
                Else
                    ' In RadioButton1 mode CopyRecord neither reads nor converts Year, so the
                    ' empty value is not used.
                    NewRYear = ""
                End If
                ProgressUpdate(5, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                ' FACILITY is copied before the related tables, and the next pass's GetNextID
                ' depends on this row being present.
                CopyRecord("FACILITY", newfacid, NewRYear)
                If CheckBox2.Checked = True Then
                    ProgressUpdate(10, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("STACK", newfacid, NewRYear)
                End If
                ' Enabled is tested along with Checked so that the DeviceChildChecks chain decides
                ' what is copied.
                If CheckBox3.Checked = True And CheckBox3.Enabled = True Then
                    ProgressUpdate(20, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("DEVICE", newfacid, NewRYear)
                End If
                If CheckBox4.Checked = True And CheckBox4.Enabled = True Then
                    ProgressUpdate(30, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("PROCESS", newfacid, NewRYear)
                End If
                If CheckBox5.Checked = True And CheckBox5.Enabled = True Then
                    ProgressUpdate(40, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("EMISSION", newfacid, NewRYear)
                End If
                ' EXCESS follows the same check box as EMISSION.
                If CheckBox5.Checked = True And CheckBox5.Enabled = True Then
                    ProgressUpdate(50, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("EXCESS", newfacid, NewRYear)
                End If
                If CheckBox7.Checked = True Then
                    ProgressUpdate(60, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("S_UP", newfacid, NewRYear)
                End If
                If CheckBox8.Checked = True Then
                    ProgressUpdate(70, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    ' Building rows and their point rows are copied together under one check box,
                    ' and PROP with PROPPNTS works the same way below.
                    CopyRecord("BLDG", newfacid, NewRYear)
                    CopyRecord("BLDGPNTS", newfacid, NewRYear)
                End If
                If CheckBox9.Checked = True Then
                    ProgressUpdate(80, "Copying " & CStr(i + 1) & " of " & TextBox1.Text & " Records")
                    CopyRecord("PROP", newfacid, NewRYear)
                    CopyRecord("PROPPNTS", newfacid, NewRYear)
                End If
                i = i + 1
            End While
        Else
            Dim newfacid As String
            Dim NewRYear As String
            ' A single copy either keeps the year and uses the FACID typed in TextBox2, or keeps
            ' the source FACID and moves it to the ComboBox1 year.
            If RadioButton1.Checked = True Then
                newfacid = TextBox2.Text
                NewRYear = ""
            Else
                newfacid = CStr(FFacilityExplorer.DataGridView1.Item(0, row).Value)
                NewRYear = ComboBox1.Text
            End If

            ProgressUpdate(5, "Copying Facility Data...")
            CopyRecord("FACILITY", newfacid, NewRYear)
            If CheckBox2.Checked = True Then
                ProgressUpdate(10, "Copying RELEASE Data...")
                CopyRecord("STACK", newfacid, NewRYear)
            End If
            If CheckBox3.Checked = True And CheckBox3.Enabled = True Then
                ProgressUpdate(20, "Copying DEVICE Data...")
                CopyRecord("DEVICE", newfacid, NewRYear)
            End If
            If CheckBox4.Checked = True And CheckBox4.Enabled = True Then
                ProgressUpdate(30, "Copying PROCESS Data...")
                CopyRecord("PROCESS", newfacid, NewRYear)
            End If
            If CheckBox5.Checked = True And CheckBox5.Enabled = True Then
                ProgressUpdate(40, "Copying EMISSION Data...")
                CopyRecord("EMISSION", newfacid, NewRYear)
            End If
            If CheckBox5.Checked = True And CheckBox5.Enabled = True Then
                ProgressUpdate(50, "Copying EXCESS Data...")
                CopyRecord("EXCESS", newfacid, NewRYear)
            End If
            If CheckBox7.Checked = True Then
                ProgressUpdate(60, "Copying SUPPLEMENTAL Data...")
                CopyRecord("S_UP", newfacid, NewRYear)
            End If
            If CheckBox8.Checked = True Then
                ProgressUpdate(70, "Copying BUILDING Data...")
                CopyRecord("BLDG", newfacid, NewRYear)
                CopyRecord("BLDGPNTS", newfacid, NewRYear)
            End If
            If CheckBox9.Checked = True Then
                ProgressUpdate(80, "Copying PROPERTY Data...")
                CopyRecord("PROP", newfacid, NewRYear)
                CopyRecord("PROPPNTS", newfacid, NewRYear)
            End If
        End If

        ' 90 is the Maximum set above, so the bar ends full.
        ProgressUpdate(90, "Completed")

        NewDisplay.Close()
        ' Each status text is followed by a refresh, so "Finished" is painted briefly before
        ' "Ready" replaces it.
        FMain.StatusLabel.Text = "Finished"
        FMain.Refresh()
        FMain.StatusLabel.Text = "Ready"
        FMain.Refresh()

        ' Reloads the explorer grid and the project tree so the new rows appear, then closes this
        ' form.
        FFacilityExplorer.GetAllRecords()
        LoadProjectTreeview()
        Me.Close()
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Loads the EMISSION records of the selected facility and
    '          writes them back through a command builder.
    '------------------------------------------------------------------------
    Sub UpdateEmissionRecords()
        ' Fills a table with the EMISSION rows that match the source key from the grid's current
        ' row, then passes the table to Update with commands generated by an OleDbCommandBuilder.
        ' Update sends only rows whose RowState is Added, Modified or Deleted.
        Dim dt_record As New DataTable
        Dim da_record As OleDb.OleDbDataAdapter
        Dim new_conn As New OleDb.OleDbConnection()
        Dim sqlstr As String = ""

        new_conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        new_conn.Open()

        Dim row As Integer = FFacilityExplorer.DataGridView1.CurrentRow.Index

        ' Uses the same five-part filter as the source query in CopyRecord, so both select the
        ' same facility rows.
        sqlstr = "SELECT * FROM EMISSION WHERE " _
            & "FACID=?" _
            & " AND CO=?" _
            & " AND AB=?" _
            & " AND DIS=?" _
            & " AND YEAR=?"
        ' The parameter order below must follow the ? order: FACID, CO, AB, DIS, YEAR.
        da_record = New OleDb.OleDbDataAdapter(sqlstr, new_conn)
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(0, row).Value)
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
        da_record.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
        da_record.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(5, row).Value)
        dt_record.Clear()
        da_record.Fill(dt_record)


        'This is the command builder object which is used to update the data adapter
        Dim MyCB As New OleDb.OleDbCommandBuilder(da_record)
        'Use the Quote objects in case there are any spaces in the names of the database fields.
        MyCB.QuotePrefix = "["
        MyCB.QuoteSuffix = "]"

        ' The commands are generated after the quote characters are set, so the generated SQL
        ' brackets the column names. Generating update and delete commands requires the selected
        ' columns to include a primary key.
        da_record.UpdateCommand = MyCB.GetUpdateCommand()
        da_record.DeleteCommand = MyCB.GetDeleteCommand()
        da_record.InsertCommand = MyCB.GetInsertCommand()
        da_record.Update(dt_record)
        dt_record.AcceptChanges()

        new_conn.Close()
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Copies the facility table and any selected database tables.
    '          If only a single facility is to be copied the parameters inputted
    '          will be the FACIDs from the TextBox2 element.  If copying additional
    '          types of data then the FACID will be the old value.
    ' Input:
    ' Table: Records to be copied.
    ' FACID: For single facility copy, the numeric value; otherwise the
    '        FACID of the source record(s) that are to be copied.
    ' Year:  For single facility copy, null; otherwise the
    '        YEAR of the source record(s) that are to be copied and placed in
    '        the selected YEAR.
    '------------------------------------------------------------------------
    Sub CopyRecord(ByVal Table As String, ByVal FacID As String, ByVal Year As String)
        ' Reads the source rows of Table for the grid's current facility, then reads the rows that
        ' already hold the target key. If any exist, it shows a message and returns without
        ' writing. Otherwise it builds one new row per source row and inserts them through a
        ' command builder. Table is concatenated into the SQL, and every caller passes a literal
        ' table name. Year is used only when RadioButton1 is unchecked.
        Dim sqlstr As String = ""
        Dim ds_record As New DataSet
        Dim ds_record1 As New DataSet
        Dim da_record As OleDb.OleDbDataAdapter
        Dim da_record1 As OleDb.OleDbDataAdapter
        Dim conn As OleDb.OleDbConnection
        ' The source is always the grid's current row, so each copy in multiple mode is taken from
        ' the original and not from the previous copy.
        Dim row As Integer = FFacilityExplorer.DataGridView1.CurrentRow.Index

        'Collect the existing information from the table
        conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        sqlstr = ""
        sqlstr = "SELECT * FROM " & Table & " WHERE " _
            & "FACID=?" _
            & " AND CO=?" _
            & " AND AB=?" _
            & " AND DIS=?" _
            & " AND YEAR=?"
        da_record = New OleDb.OleDbDataAdapter(sqlstr, conn)
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(0, row).Value)
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
        da_record.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
        da_record.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
        da_record.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(5, row).Value)
        ' "" & 0 names the filled table "0"; the code later reads it as Tables(0) and updates it
        ' by that name.
        da_record.Fill(ds_record, "" & 0)

        'Check to see if a new record is alrady in the database table
        sqlstr = ""
        ' The two branches differ only in the YEAR value. RadioButton1 looks up the new FACID in
        ' the source year, and the other branch looks up FacID in the target year.
        If RadioButton1.Checked = True Then
            sqlstr = "SELECT * FROM " & Table & " WHERE " _
                & "FACID=?" _
                & " AND CO=?" _
                & " AND AB=?" _
                & " AND DIS=?" _
                & " AND YEAR=?"
            da_record1 = New OleDb.OleDbDataAdapter(sqlstr, conn)
            ' CDbl requires FacID to be numeric text.
            da_record1.SelectCommand.Parameters.AddWithValue("?", CDbl(FacID))
            da_record1.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
            da_record1.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
            da_record1.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
            da_record1.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(5, row).Value)
            ' ds_record1 serves as both the clash check and the container for the new rows, and
            ' its filled schema gives NewRow its columns.
            da_record1.Fill(ds_record1, "" & 0)
        Else
            sqlstr = "SELECT * FROM " & Table & " WHERE " _
                & "FACID=?" _
                & " AND CO=?" _
                & " AND AB=?" _
                & " AND DIS=?" _
                & " AND YEAR=?"
            da_record1 = New OleDb.OleDbDataAdapter(sqlstr, conn)
            da_record1.SelectCommand.Parameters.AddWithValue("?", CDbl(FacID))
            da_record1.SelectCommand.Parameters.AddWithValue("?", FFacilityExplorer.DataGridView1.Item(2, row).Value)
            da_record1.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(3, row).Value))
            da_record1.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(FFacilityExplorer.DataGridView1.Item(4, row).Value))
            da_record1.SelectCommand.Parameters.AddWithValue("?", CDbl(Year))
            da_record1.Fill(ds_record1, "" & 0)
        End If

        ' The check is made per table. A clash found in a later table leaves the tables already
        ' copied in place, and Button1_Click goes on to the remaining tables.
        If ds_record1.Tables(0).Rows.Count <> 0 Then
            'These are duplicate records and should not be copied.
            MsgBox("Operation stopped.  Copying this record will create a record with dupicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Exit Sub
        End If

        'Put the new facility information into a newly created record
        Dim i As Integer = 0
        Dim In_CO As String
        Dim In_AB As String
        Dim In_DIS As String
        Dim In_FACID As String
        Dim In_STK As String
        Dim In_GEOID As String
        Dim In_GEOID_stk As String
        ' Values are copied by column index, which works because both tables come from SELECT * on
        ' the same table and share their column order.
        For i = 0 To (ds_record.Tables(0).Rows.Count - 1)
            'Create the new row
            Dim new_record As DataRow
            new_record = ds_record1.Tables(0).NewRow()
            Dim j As Integer = 0
            In_CO = ""
            In_AB = ""
            In_DIS = ""
            In_FACID = ""
            In_STK = ""

            'Assign each column in the row the new properties
            For j = 0 To (ds_record.Tables(0).Columns.Count - 1)
                ' There are three modes. RadioButton1 replaces only FACID and copies the rest,
                ' GEOID included. RadioButton2 with a single copy replaces YEAR and rebuilds GEOID
                ' and GEOID_stk with the source FACID. RadioButton2 with multiple copies also
                ' replaces FACID and puts the new value into the rebuilt IDs.
                If RadioButton1.Checked = True Then
                    'Replace the FACID from the old facility ID with the new facility ID
                    If ds_record.Tables(0).Columns(j).ColumnName.ToString = "FACID" Then
                        ' FacID is a string, and the DataRow converts it to the column's type on
                        ' assignment.
                        new_record(j) = FacID
                    Else
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    End If
                ElseIf RadioButton2.Checked = True And CheckBox1.Checked = False Then
                    ' Both spellings are tested because the comparison is case-sensitive.
                    If ds_record.Tables(0).Columns(j).ColumnName.ToString = "YEAR" Or ds_record.Tables(0).Columns(j).ColumnName.ToString = "Year" Then
                        'Replace the year from the old year to the selected year
                        new_record(j) = Year
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "CO" Then
                        'Fields and values for CO, AB, DIS, FACID, STK, YEAR, and GEOID
                        'are populated to build GEOID.  GEOID is populated to build 
                        'GEOID_stk
                        In_CO = ds_record.Tables(0).Rows(i)(j).ToString()
                        ' The In_ values are captured as their columns are passed, so GEOID and
                        ' GEOID_stk can include only parts from columns earlier in the column
                        ' order; later columns contribute the empty string they were reset to.
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "AB" Then
                        In_AB = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "DIS" Then
                        In_DIS = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "FACID" Then
                        In_FACID = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "STK" Then
                        In_STK = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "GEOID" Then
                        Dim FYear As String
                        ' For example, Year "2011" gives zeros = 1 and Year "2011-2012" gives -4.
                        ' That count is passed to ADDZERO in both branches below.
                        Dim zeros As Integer = 5 - Len(Year)
                        If InStr(Year, "-") = 0 Then
                            FYear = ADDZERO(zeros) & Year  'If no dash is found add zeros to multiple
                        Else
                            FYear = Replace(Year, "-", "-" & ADDZERO(zeros)) 'If dash is found, place zeros to each side of dash
                        End If
                        ' For example, with CO "1", AB "X", DIS "Y" and FACID "101", this yields
                        ' FYear & "_1_X_Y_101". In this branch the FACID is the source value.
                        In_GEOID = FYear + "_" + In_CO + "_" + In_AB + "_" + In_DIS + "_" + In_FACID
                        new_record(j) = In_GEOID
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "GEOID_stk" Then
                        Dim FYear As String
                        Dim zeros As Integer = 5 - Len(Year)
                        If InStr(Year, "-") = 0 Then
                            FYear = ADDZERO(zeros) & Year  'If no dash is found add zeros to multiple
                        Else
                            FYear = Replace(Year, "-", "-" & ADDZERO(zeros)) 'If dash is found, place zeros to each side of dash
                        End If
                        ' GEOID_stk extends the same pattern with "_" and the STK value.
                        In_GEOID_stk = FYear + "_" + In_CO + "_" + In_AB + "_" + In_DIS + "_" + In_FACID + "_" + In_STK
                        new_record(j) = In_GEOID_stk
                    Else
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    End If
                ElseIf RadioButton2.Checked = True And CheckBox1.Checked = True Then
                    If ds_record.Tables(0).Columns(j).ColumnName.ToString = "YEAR" Or ds_record.Tables(0).Columns(j).ColumnName.ToString = "Year" Then
                        'Replace the year from the old year to the selected year
                        new_record(j) = Year
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "CO" Then
                        'Fields and values for CO, AB, DIS, FACID, STK, YEAR, and GEOID
                        'are populated to build GEOID.  GEOID is populated to build 
                        'GEOID_stk
                        In_CO = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "AB" Then
                        In_AB = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "DIS" Then
                        In_DIS = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "FACID" Then
                        new_record(j) = FacID
                        ' In_FACID takes the new FacID so that the rebuilt GEOID and GEOID_stk
                        ' carry the new id.
                        In_FACID = FacID
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "STK" Then
                        In_STK = ds_record.Tables(0).Rows(i)(j).ToString()
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "GEOID" Then
                        Dim FYear As String
                        Dim zeros As Integer = 5 - Len(Year)
                        If InStr(Year, "-") = 0 Then
                            FYear = ADDZERO(zeros) & Year  'If no dash is found add zeros to multiple
                        Else
                            FYear = Replace(Year, "-", "-" & ADDZERO(zeros)) 'If dash is found, place zeros to each side of dash
                        End If
                        In_GEOID = FYear + "_" + In_CO + "_" + In_AB + "_" + In_DIS + "_" + In_FACID
                        new_record(j) = In_GEOID
                    ElseIf ds_record.Tables(0).Columns(j).ColumnName.ToString = "GEOID_stk" Then
                        Dim FYear As String
                        Dim zeros As Integer = 5 - Len(Year)
                        If InStr(Year, "-") = 0 Then
                            FYear = ADDZERO(zeros) & Year  'If no dash is found add zeros to multiple
                        Else
                            FYear = Replace(Year, "-", "-" & ADDZERO(zeros)) 'If dash is found, place zeros to each side of dash
                        End If
                        In_GEOID_stk = FYear + "_" + In_CO + "_" + In_AB + "_" + In_DIS + "_" + In_FACID + "_" + In_STK
                        new_record(j) = In_GEOID_stk
                    Else
                        new_record(j) = ds_record.Tables(0).Rows(i)(j)
                    End If
                End If
            Next
            ' Rows added this way have RowState Added, which is what makes Update insert them.
            ds_record1.Tables(0).Rows.Add(new_record) 'Add the new record to the newly created set of records (ds_record1)
        Next

        'Read the new record data to make sure that it's being read into the dataset
        For i = 0 To (ds_record1.Tables(0).Rows.Count - 1)
            Dim j As Integer = 0
            For j = 0 To (ds_record1.Tables(0).Columns.Count - 1)
            Next
        Next

        'Update and close the recordset
        Dim MyCB As New OleDb.OleDbCommandBuilder(da_record1)
        MyCB.QuotePrefix = "["
        MyCB.QuoteSuffix = "]"
        da_record1.InsertCommand = MyCB.GetInsertCommand()
        da_record1.UpdateCommand = MyCB.GetUpdateCommand()
        ' The "0" table name matches the name used when the table was filled.
        da_record1.Update(ds_record1, "" & 0)
        ds_record1.Tables(0).AcceptChanges()
        ' Fill and Update open and close the connection themselves when it is closed, so this
        ' Close only ends the method's use of it.
        conn.Close()
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Close the form.
    '------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    '------------------------------------------------------------------------
    ' Purpose: Checks the selected radio buttons for new facility generation
    '          routine.
    '------------------------------------------------------------------------
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' RadioButton1's CheckedChanged fires both when it gains and when it loses the check, so
        ' this one handler follows a switch in either direction.
        RadioOptions()
    End Sub


    ''' <summary>
    ''' TextBox2 (the new FACID) is editable only in RadioButton1 mode, and ComboBox1 (the target
    ''' year) only in the other mode.
    ''' </summary>
    Sub RadioOptions()
        If RadioButton1.Checked = True Then
            TextBox2.Enabled = True
            ComboBox1.Enabled = False
        Else
            TextBox2.Enabled = False
            ComboBox1.Enabled = True
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' Each of the three chained boxes recomputes the whole chain whenever any of them changes.
        DeviceChildChecks()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        DeviceChildChecks()
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        DeviceChildChecks()
    End Sub

    ''' <summary>
    ''' This runs on every change; the empty text left after deleting all digits is not warned about.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' SelectAll highlights the bad text so that the next keystroke replaces it.
        If TextBox2.Text <> "" AndAlso IsNumeric(TextBox2.Text) = False Then
            MsgBox("Please enter a valid integer.", MsgBoxStyle.Exclamation, "Invalid Number")
            TextBox2.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' TextUpdate fires only on user typing, not when code sets Text, so the year assigned during
    ''' Load raises no check.
    ''' </summary>
    Private Sub ComboBox1_TextUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextUpdate
        If ComboBox1.Text <> "" AndAlso IsNumeric(ComboBox1.Text) = False Then
            MsgBox("Please enter a valid integer.", MsgBoxStyle.Exclamation, "Invalid Number")
            ComboBox1.SelectAll()
        End If
    End Sub

End Class
