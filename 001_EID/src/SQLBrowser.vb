' A Windows form that keeps named SQL statements in the QUERIES table of the Jet database at
' CDatabase, and lets the user browse, edit, save, delete and run them. On load the list box is
' filled with every SQLNAME in name order. Selecting a name copies its Description, sqlsmt and
' Type into the two rich text boxes and the combo box, and those three controls are what Save,
' Save As and Run read back. Type 0 runs a statement against CDatabase and any other Type against
' CCEIDARSUtilityTables. A SELECT is test-run for a row count and then handed to an SQLWindow
' through the shared QueryName and QuerySQL values; any other statement is executed directly after
' a confirmation.
Imports System.Data.OleDb

Public Class SQLBrowser

    ''' <summary>
    ''' Index of the list entry selected most recently, recorded after each selection change.
    ''' </summary>
    Private ListIndx As Integer

    ''' <summary>
    ''' Menus are attached first, then the list is filled. Filling it selects the first name, and
    ''' the GetQueryInfo call afterwards loads the details for whatever is selected, even if the
    ''' selection event did not fire.
    ''' </summary>
    Private Sub QueryBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ContextMenu1()
        ContextMenu2()
        PopulateQueryList()
        GetQueryInfo()
    End Sub

    ''' <summary>
    ''' Gives the description box its own Copy/Paste menu, whose items call that box's clipboard
    ''' methods through the two handlers below.
    ''' </summary>
    Sub ContextMenu1()
        Dim ctxMenuBottun As New ContextMenuStrip
        Dim oCopy1x As New ToolStripMenuItem
        Dim oPaste1x As New ToolStripMenuItem

        oCopy1x.Text = "Copy"
        oPaste1x.Text = "Paste"

        ctxMenuBottun.Items.Clear()
        ctxMenuBottun.Items.Add(oCopy1x)
        ctxMenuBottun.Items.Add(oPaste1x)
        RichTextBox1.ContextMenuStrip = ctxMenuBottun
        AddHandler oCopy1x.Click, AddressOf mnuCopy1_Click
        AddHandler oPaste1x.Click, AddressOf mnuPaste1_Click
    End Sub
    Public Sub mnuCopy1_Click(sender As Object, e As EventArgs)
        RichTextBox1.Copy()
    End Sub
    Public Sub mnuPaste1_Click(sender As Object, e As EventArgs)
        RichTextBox1.Paste()
    End Sub
    ''' <summary>
    ''' Same arrangement as ContextMenu1, but for the SQL statement box.
    ''' </summary>
    Sub ContextMenu2()
        Dim ctxMenuBottun As New ContextMenuStrip
        Dim oCopy2x As New ToolStripMenuItem
        Dim oPaste2x As New ToolStripMenuItem

        oCopy2x.Text = "Copy"
        oPaste2x.Text = "Paste"

        ctxMenuBottun.Items.Clear()
        ctxMenuBottun.Items.Add(oCopy2x)
        ctxMenuBottun.Items.Add(oPaste2x)
        RichTextBox2.ContextMenuStrip = ctxMenuBottun
        AddHandler oCopy2x.Click, AddressOf mnuCopy2_Click
        AddHandler oPaste2x.Click, AddressOf mnuPaste2_Click
    End Sub
    Public Sub mnuCopy2_Click(sender As Object, e As EventArgs)
        RichTextBox2.Copy()
    End Sub
    Public Sub mnuPaste2_Click(sender As Object, e As EventArgs)
        RichTextBox2.Paste()
    End Sub
    ''' <summary>
    ''' Reloads the list from QUERIES, shows the row count in the status bar and selects the first
    ''' entry.
    ''' </summary>
    Sub PopulateQueryList()

        Dim dataread As OleDbDataReader = Nothing
        Dim dbConnect As OleDbConnection = Nothing

        Try

            ' Counts the rows read, for the status label.
            Dim three As Integer = 0
            dbConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)


            Dim dbCommand2 As New OleDbCommand
            dbCommand2.Connection = dbConnect
            dbCommand2.CommandText = "SELECT * FROM QUERIES ORDER BY SQLNAME"

            dbCommand2.Connection.Open()

            ListBox1.Items.Clear()

            dataread = dbCommand2.ExecuteReader

            While dataread.Read

                ListBox1.Items.Add(dataread("sqlname").ToString)
                three = three + 1

            End While

            StatusLabel1.Text = "Number of Records:  " & three.ToString

            ' On an empty table, setting index 0 throws, and the Catch then reports zero records.
            ' On a filled table, the selection change raises SelectedIndexChanged, which loads the
            ' first query.
            ListBox1.SelectedIndex = 0

            dataread.Close()
            dbConnect.Close()

        Catch ex As Exception
            ' Any failure, not only an empty table, ends up here and is reported as no records.
            If dataread IsNot Nothing Then dataread.Close()
            If dbConnect IsNot Nothing Then dbConnect.Close()
            StatusLabel1.Text = "Number of Records:  0"
            MsgBox("No records found.", MsgBoxStyle.Information, "No Records Found")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the selected name with a bound parameter and copies its columns into the editors.
    ''' When nothing is selected, ListBox1.Text is empty and nothing is read.
    ''' </summary>
    Sub GetQueryInfo()

        ' Any read error is reported, and the boxes keep showing the previously loaded query.
        Dim dbConnect As OleDbConnection = Nothing
        Try

            If ListBox1.Text <> "" Then

                dbConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                Dim dbCommand As New OleDbCommand
                dbCommand.CommandText = "SELECT * FROM QUERIES WHERE SQLNAME=?"
                dbCommand.Parameters.AddWithValue("@SQLNAME", ListBox1.Text)
                dbCommand.Connection = dbConnect
                dbCommand.Connection.Open()
                Dim dataread As OleDbDataReader = dbCommand.ExecuteReader
                ' If several rows share the name, the values from the last row read are the ones
                ' left showing.
                While dataread.Read

                    RichTextBox1.Text = dataread("Description").ToString
                    RichTextBox2.Text = dataread("sqlsmt").ToString
                    ' A Type stored as "0" selects the first combo entry; any other value,
                    ' including an empty one, selects the second.
                    If dataread("Type").ToString = "0" Then
                        ComboBox1.SelectedIndex = 0
                    Else
                        ComboBox1.SelectedIndex = 1
                    End If

                End While
                dataread.Close()
                dbConnect.Close()

            End If


        Catch ex As Exception
            If dbConnect IsNot Nothing Then dbConnect.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        'Calls the GetQueryInfo subroutine to display the SQL information
        'for the selected object.
        GetQueryInfo()

        ListIndx = ListBox1.SelectedIndex

    End Sub

    Private Sub NewQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewQueryToolStripMenuItem.Click

        QueryInput()

    End Sub
    ''' <summary>
    ''' An empty answer, which is also what Cancel returns, ends without creating anything.
    ''' </summary>
    Sub QueryInput()

        Dim QueryName As String

        QueryName = InputBox("Enter a name for the new query", "New Query")

        If QueryName = "" Then
            Exit Sub
        Else
            CreateNewQuery(QueryName)
        End If

    End Sub
    ''' <summary>
    ''' Inserts a placeholder record under a new, unused name, then selects it and puts the cursor
    ''' in the description for editing.
    ''' </summary>
    Sub CreateNewQuery(ByVal QueryName As String)

        Dim dbConnect As OleDbConnection
        Dim dbCommand As OleDbCommand
        Dim dataread As OleDbDataReader
        Dim num As Integer = 0

        dbConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        dbCommand = New OleDbCommand
        dbCommand.Connection = dbConnect
        dbCommand.Connection.Open()

        dbCommand.CommandText = "SELECT * FROM QUERIES WHERE SQLNAME=?"
        dbCommand.Parameters.AddWithValue("@SQLNAME", QueryName)
        dbCommand.Connection = dbConnect

        dataread = dbCommand.ExecuteReader()

        While dataread.Read

            num = num + 1

        End While

        ' A duplicate name closes the lookup and re-prompts through QueryInput, which calls back
        ' here. The cycle repeats until the user gives a unique name or an empty answer.
        If num <> 0 Then
            MsgBox("The query name " & QueryName & " already exists.  Please enter a unique name.", MsgBoxStyle.Exclamation, "Duplicate Query Name")
            dataread.Close()
            dbConnect.Close()
            QueryInput()
            Exit Sub
        End If

        dataread.Close()

        ' The @SQLNAME parameter added for the lookup is still on the command, so the ? here
        ' receives QueryName. The values are positional: name, placeholder description,
        ' placeholder statement, then Type 0.
        dbCommand.CommandText = "INSERT INTO QUERIES VALUES (?,'Enter a description for the SQL statement here','Enter the SQL statement here',0)"
        dbCommand.ExecuteNonQuery()
        dbConnect.Close()

        ' Reloads the list so the new name appears, selects it by text and shows its placeholders;
        ' selecting all the description text lets typing replace it.
        PopulateQueryList()
        ListBox1.Text = QueryName
        GetQueryInfo()

        RichTextBox1.SelectAll()
        RichTextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Runs the statement in the SQL box against the database chosen in the combo box.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        Dim SQLOut As New SQLWindow

        If ListBox1.Text <> "" Then
            ' The first six characters after trimming decide the path, ignoring case; for example
            ' "  select * from t" becomes "SELECT" and is previewed.
            If Microsoft.VisualBasic.Left(Trim(RichTextBox2.Text), 6).ToUpper = "SELECT" Then
                Dim mydb As OleDbConnection = Nothing
                Dim dbCEIDARSUtility As OleDbConnection = Nothing
                Try

                    Dim dataread As OleDbDataReader
                    Dim num As Integer = 0

                    ' Index 0 runs the command on CDatabase. Both connections are opened, but the
                    ' command uses only mydb.
                    If ComboBox1.SelectedIndex = 0 Then
                        mydb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                        dbCEIDARSUtility = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
                        dbCEIDARSUtility.Open()

                        Dim dbCommand1 As New OleDbCommand
                        dbCommand1.CommandText = RichTextBox2.Text
                        dbCommand1.Connection = mydb

                        dbCommand1.Connection.Open()

                        dataread = dbCommand1.ExecuteReader()

                        ' Rows are only counted to prove that the statement returns data.
                        While dataread.Read

                            num = num + 1

                        End While

                        ' Exit Sub still passes through Finally, which closes both connections.
                        If num = 0 Then
                            MsgBox("The following query will result in 0 records.  Please check the SQL statement", MsgBoxStyle.Information, "Information")
                            Exit Sub
                        Else

                            dbCEIDARSUtility.Close()
                            mydb.Close()
                        End If
                    Else
                        ' In this branch the roles swap: mydb points at CCEIDARSUtilityTables, so
                        ' the command runs there.
                        dbCEIDARSUtility = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                        mydb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
                        dbCEIDARSUtility.Open()
                        Dim dbCommand1 As New OleDbCommand
                        dbCommand1.CommandText = RichTextBox2.Text
                        dbCommand1.Connection = mydb

                        dbCommand1.Connection.Open()

                        dataread = dbCommand1.ExecuteReader()

                        While dataread.Read

                            num = num + 1

                        End While

                        If num = 0 Then
                            MsgBox("The following query will result in 0 records.  Please check the SQL statement", MsgBoxStyle.Information, "Information")
                            Exit Sub
                        Else

                            dbCEIDARSUtility.Close()
                            mydb.Close()
                        End If
                    End If

                Catch ex As Exception
                    ' Any failure in the test run, such as a syntax error or an unknown table,
                    ' stops here without opening the result window.
                    MsgBox("The following query will result in an error.  Please check the SQL statement", MsgBoxStyle.Critical, "SQL Error")
                    Exit Sub
                Finally
                    If dbCEIDARSUtility IsNot Nothing Then dbCEIDARSUtility.Close()
                    If mydb IsNot Nothing Then mydb.Close()
                End Try

                ' Reached only after a test run that returned at least one row. The name and the
                ' trimmed statement go into the shared values, and the combo index is passed to
                ' SetPrimaryDatabase.
                QueryName = ListBox1.Text
                QuerySQL = Trim(RichTextBox2.Text)

                SQLOut.SetPrimaryDatabase(ComboBox1.SelectedIndex)

                SQLOut.MdiParent = SSQLMDI
                SQLOut.Show()
            Else
                ' Statements that do not start with SELECT, such as UPDATE or DELETE, are executed
                ' without a preview once the user confirms.
                Dim mydb As OleDbConnection = Nothing
                Dim myCeidarsUtility As OleDbConnection = Nothing
                Try
                    If MsgBox("Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                        ' The database choice follows the same rule as the SELECT path: index 0
                        ' runs on CDatabase, otherwise on CCEIDARSUtilityTables.
                        If ComboBox1.SelectedIndex = 0 Then
                            mydb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                            myCeidarsUtility = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
                            myCeidarsUtility.Open()
                            Dim mycommand As New OleDbCommand
                            mycommand.Connection = mydb
                            mycommand.Connection.Open()
                            mycommand.CommandText = Trim(RichTextBox2.Text)
                            mycommand.ExecuteNonQuery()
                            myCeidarsUtility.Close()
                            mydb.Close()

                        Else
                            myCeidarsUtility = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                            mydb = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
                            myCeidarsUtility.Open()
                            Dim mycommand As New OleDbCommand
                            mycommand.Connection = mydb
                            mycommand.Connection.Open()
                            mycommand.CommandText = Trim(RichTextBox2.Text)
                            mycommand.ExecuteNonQuery()
                            myCeidarsUtility.Close()
                            mydb.Close()

                        End If
                        MsgBox("Finished", MsgBoxStyle.Information, "SQL Executed")
                    End If

                Catch ex As Exception
                    If myCeidarsUtility IsNot Nothing Then myCeidarsUtility.Close()
                    If mydb IsNot Nothing Then mydb.Close()
                    ' Shows the full exception text rather than a generic message.
                    MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Overwrites the selected query's description, statement and Type in place.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click

        Dim dbConnect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim dbCommand As New OleDbCommand
        dbCommand.Connection = dbConnect
        dbCommand.Connection.Open()

        Dim LookDesc As String
        Dim LookSQLstmt As String

        ' Single quotes are doubled so the text can sit inside SQL literals; for example O'Brien
        ' becomes O''Brien.
        LookDesc = Replace(RichTextBox1.Text, "'", "''")
        LookSQLstmt = Replace(RichTextBox2.Text, "'", "''")

        ' Type is embedded as the combo index, 0 or 1; only the name in the WHERE clause is bound
        ' as a parameter.
        dbCommand.CommandText = "update queries set description=" & "'" & LookDesc & "', sqlsmt=" & "'" & LookSQLstmt & "', Type=" & ComboBox1.SelectedIndex & " where sqlname=?"
        dbCommand.Parameters.AddWithValue("@SQLNAME", ListBox1.Text)
        dbCommand.ExecuteNonQuery()
        dbConnect.Close()

    End Sub

    ''' <summary>
    ''' Saves the current editor contents under a name the user enters, either overwriting a record
    ''' with that name or inserting a new one.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click

        Dim queryname As String = ""
        Dim dbConnect As OleDbConnection
        Dim dbCommand As OleDbCommand
        Dim dbread As OleDbDataReader
        Dim recordexists As Boolean

        queryname = InputBox("Enter a name", "Save As")

        If queryname = "" Then
            Exit Sub
        End If

        dbConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        dbCommand = New OleDbCommand
        dbCommand.Connection = dbConnect
        dbCommand.Connection.Open()

        dbCommand.CommandText = "Select * FROM QUERIES WHERE SQLNAME=?"
        dbCommand.Parameters.AddWithValue("@SQLNAME", queryname)
        dbread = dbCommand.ExecuteReader

        ' recordexists starts False and becomes True if any row matches the entered name.
        While dbread.Read
            recordexists = True
        End While

        dbread.Close()

        Dim querydesc As String
        Dim querysql As String

        If recordexists Then
            If MsgBox("Record name already exists.  Overwrite the record?", MsgBoxStyle.YesNo, "Save As") = MsgBoxResult.Yes Then
                querydesc = Replace(RichTextBox1.Text, "'", "''")
                querysql = Replace(RichTextBox2.Text, "'", "''")
                ' The @SQLNAME parameter from the lookup is still bound to the entered name, so
                ' this overwrites that record rather than the one selected in the list.
                dbCommand.CommandText = "update queries set description=" & "'" & querydesc & "', sqlsmt=" & "'" & querysql & "', Type=" & ComboBox1.SelectedIndex & " where sqlname=?"
                dbCommand.ExecuteNonQuery()
                dbConnect.Close()
                ' The name is already in the list, so setting Text selects it without reloading.
                ListBox1.Text = queryname
            Else
                dbConnect.Close()
            End If
        Else
            querydesc = Replace(RichTextBox1.Text, "'", "''")
            querysql = Replace(RichTextBox2.Text, "'", "''")
            ' The ? takes the entered name from the still-bound parameter, and the other values
            ' are quoted the same way as in Save.
            dbCommand.CommandText = "insert into queries values(?,'" & querydesc & "','" & querysql & "'," & ComboBox1.SelectedIndex & ")"
            dbCommand.ExecuteNonQuery()
            dbConnect.Close()
            ' The list is reloaded so the new name can be selected and its details shown.
            PopulateQueryList()
            ListBox1.Text = queryname
            GetQueryInfo()
        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        'This button showes the Table/Field Name viewer form
        SSQLBrowser = Me

        'Displays the table and field name viewer form to view the 
        'names of the tables and fields.  Identifies which form called
        'the form for subsequent insert of the text when the table or
        'field name is double clicked.
        tfvType = 1
        ' An existing viewer that has not been closed is restored and brought forward; a disposed
        ' or never-created viewer is replaced with a new one.
        If IsNothing(FTableFields) = False Then
            If FTableFields.IsDisposed = False Then
                FTableFields.WindowState = FormWindowState.Normal
                FTableFields.BringToFront()
            Else
                FTableFields = New TableFieldViewer
                FTableFields.Show()
            End If
        Else
            FTableFields = New TableFieldViewer
            FTableFields.Show()
        End If

    End Sub

    Private Sub DeleteQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteQueryToolStripMenuItem.Click

        ' Deleting requires a selected entry; otherwise the user is told and nothing happens.
        If ListBox1.SelectedItems.Count = 0 Then
            MsgBox("Query not selected.  Please select a query to delete.", MsgBoxStyle.Information, "Query Not Selected")
            Exit Sub
        Else
            DeleteRecords()
        End If

    End Sub
    Sub DeleteRecords()

        Dim listindex As Integer
        Dim deletesmt As String
        Dim dbConnect As OleDbConnection

        ' The index is captured before deleting so the same entry can be removed from the list
        ' afterwards without rereading the table.
        listindex = ListBox1.SelectedIndex

        If MsgBox("You are about to delete this query " & """" & ListBox1.Text & """" & ".  Are you sure you want to proceed?", _
                  MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then

            dbConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)


            Dim dbCommand As New OleDbCommand
            dbCommand.Connection = dbConnect
            dbCommand.Connection.Open()

            deletesmt = ""
            ' DELETE * FROM is Jet syntax; the name is bound as a parameter.
            deletesmt = "DELETE * FROM QUERIES WHERE"
            deletesmt = deletesmt & " SQLNAME=?"
            dbCommand.CommandText = deletesmt
            dbCommand.Parameters.AddWithValue("@SQLNAME", ListBox1.Text)
            dbCommand.ExecuteNonQuery()
            dbConnect.Close()


            ListBox1.Items.RemoveAt(listindex)
            ListBox1.Refresh()
            ' Refreshes the editors for whatever is selected after the removal.
            GetQueryInfo()

            MsgBox("Finished", MsgBoxStyle.Information, "Record Deleted")

        End If

    End Sub
End Class
