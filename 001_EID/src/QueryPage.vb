Imports System.IO
Imports System.Data.OleDb
Public Class QueryPage
    Dim SetFile As String
    Private NewQuery As Boolean
    Private Sub QueryPage_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        GlobalForms.FQueries = Me


        StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount

        If NewQuery = True Then
            ComboBox1.SelectedIndex = 0
            Exit Sub
        End If
        LoadFile(QueryFile)
        If SetFile <> QueryFile Then
            Exit Sub
        End If
        GlobalVariables.QuerySQL = Trim(RichTextBox1.Text)
        RunQuery()
    End Sub

    Public Sub SetNewQuery(ByVal Value As Boolean)
        NewQuery = Value
    End Sub
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        If RichTextBox1.Text = "" Then
            Exit Sub
        End If

        If Microsoft.VisualBasic.Left(Trim(RichTextBox1.Text), 6).ToUpper <> "SELECT" Then
            MsgBox("You cannot execute a nonquery statement from this window.  Please use the SQL Viewer under Tools\Database Utilities to run nonquery statements.", MsgBoxStyle.Information, "Nonquery Statement Detected")
            Exit Sub
        End If

        '***********************************************
        'Allow user to preview the number
        'of records pulled without needing to return
        'the results to the datagrid
        Dim NewConn As OleDbConnection = Nothing
        Dim NewConn2 As OleDbConnection = Nothing
        Dim MyReader As OleDbDataReader = Nothing
        Try

            Dim CNT As Integer = 0
            If ComboBox1.Text = "Project Database" Then
                NewConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & GlobalVariables.CDatabase & "")
                NewConn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                NewConn2.Open()
                Dim NewCmd = New OleDbCommand
                NewCmd.CommandText = RichTextBox1.Text
                NewCmd.Connection = NewConn
                NewCmd.Connection.Open()
                MyReader = NewCmd.ExecuteReader
                NewConn2.Close()
                Do While (MyReader.Read() = True)
                    CNT = CNT + 1
                Loop
            Else
                NewConn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & GlobalVariables.CDatabase & "")
                NewConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                NewConn2.Open()
                Dim NewCmd = New OleDbCommand
                NewCmd.CommandText = RichTextBox1.Text
                NewCmd.Connection = NewConn
                NewCmd.Connection.Open()
                MyReader = NewCmd.ExecuteReader
                NewConn2.Close()
                Do While (MyReader.Read() = True)
                    CNT = CNT + 1
                Loop
            End If

            If CNT = 0 Then
                MsgBox("The following query will result in 0 records.  Please check the SQL statement", MsgBoxStyle.Information, "Information")
                MyReader.Close()
                NewConn.Close()
                Exit Sub
            End If

            NewConn.Close()
        Catch ex As Exception
            If MyReader IsNot Nothing Then MyReader.Close()
            If NewConn IsNot Nothing Then NewConn.Close()
            If NewConn2 IsNot Nothing Then NewConn2.Close()
            MsgBox("The following query will result in an error.  Please check the SQL statement", MsgBoxStyle.Critical, "SQL Error")
            Exit Sub
        End Try

        GlobalVariables.QuerySQL = Trim(RichTextBox1.Text)
        RunQuery()
    End Sub

    Sub RunQuery()
        Dim NewConn As OleDbConnection = Nothing
        Dim NewConn2 As OleDbConnection = Nothing
        Dim NewConn3 As OleDbConnection = Nothing
        Try
            Dim Datatab As New DataTable
            Dim SQL As Object
            Dim BindingSrc As BindingSource
            Dim Dataadapter As OleDbDataAdapter
            Dim Dataset As DataSet
            BindingSrc = New BindingSource

            If ComboBox1.SelectedIndex = 0 Then 'Project Database
                NewConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & CDatabase & "")
                NewConn3 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & CCEIDARSUtilityTables & "")
                NewConn3.Open()
                NewConn.Open()
                SQL = QuerySQL


                Dataadapter = New OleDbDataAdapter(CStr(SQL), NewConn)

                Dataadapter.Fill(Datatab)
                BindingSrc.DataSource = Datatab
                DataGridView1.DataSource = BindingSrc
                NewConn3.Close()
                NewConn.Close()
            Else
                NewConn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & CDatabase & "")
                NewConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & CCEIDARSUtilityTables & "")
                NewConn2.Open()
                NewConn.Open()
                SQL = QuerySQL


                Dataadapter = New OleDbDataAdapter(CStr(SQL), NewConn)

                Dataadapter.Fill(Datatab)
                BindingSrc.DataSource = Datatab
                DataGridView1.DataSource = BindingSrc
                NewConn2.Close()
                NewConn.Close()


            End If

            StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
        Catch ex As Exception
            If NewConn3 IsNot Nothing Then NewConn3.Close()
            If NewConn2 IsNot Nothing Then NewConn2.Close()
            If NewConn IsNot Nothing Then NewConn.Close()
            DataGridView1.DataSource = Nothing
            StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
            MsgBox("The query could not be run.  Please check the SQL statement and the database." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "SQL Error")
        End Try
    End Sub

    Public Sub WriteCSVFile(ByVal dgv As DataGridView, ByVal Filename As String)
        Dim sw As StreamWriter = New StreamWriter(Filename)
        Dim s As String = ""
        For Each column As DataGridViewColumn In dgv.Columns
            If column.Visible Then
                s += "," & column.HeaderText
            End If
        Next
        If s.StartsWith(",") Then
            s = s.Substring(1, s.Length - 1)
        End If
        sw.WriteLine(s)
        s = ""

        For Each row As DataGridViewRow In dgv.Rows
            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then
                    s += "," & cell.FormattedValue.ToString().Replace(",", "")
                End If
            Next
            If s.StartsWith(",") Then
                s = s.Substring(1, s.Length - 1)
            End If
            sw.WriteLine(s)
            s = ""
        Next

        sw.Close()
    End Sub

    Public Sub SaveListFile(ByVal Filename As String)
        Dim SaveList As New StreamWriter(Filename)
        If ComboBox1.SelectedIndex = 0 Then
            SaveList.WriteLine("0")
        Else
            SaveList.WriteLine("1")
        End If
        SaveList.WriteLine(RichTextBox1.Text)
        SaveList.Close()
    End Sub

    Private Sub ExportToACSVFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToACSVFileToolStripMenuItem.Click
        Dim CSVDialog As New SaveFileDialog
        CSVDialog.Filter = "Comma-Separated Values (*.csv)|*.csv"
        CSVDialog.DefaultExt = ".csv"
        CSVDialog.Title = "Save as CSV"
        CSVDialog.InitialDirectory = (Path.GetDirectoryName(ProjectPath)) & "\Outputs"
        CSVDialog.ShowDialog()
        If CSVDialog.FileName = "" Then
            Exit Sub
        End If

        If IO.File.Exists(CSVDialog.FileName) Then
            Kill(CSVDialog.FileName)
            WriteCSVFile(DataGridView1, CSVDialog.FileName)
        Else
            WriteCSVFile(DataGridView1, CSVDialog.FileName)
        End If

        If GlobalVariables.QueryFile = "New" Then
            SaveToolStripMenuItem.Enabled = True
            AddNodeSaveAs("QUERYOUT", CSVDialog.FileName, False)
            ListFile = CSVDialog.FileName
            FMain.TabControl1.TabPages(FMain.TabControl1.SelectedIndex).Text = Path.GetFileName(CSVDialog.FileName)
            UpdateTabList("CHANGE", Path.GetFileName(CSVDialog.FileName))
        Else
            AddNodeSaveAs("QUERYOUT", CSVDialog.FileName, False)
        End If
    End Sub

    Private Sub LoadQueryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LoadQueryToolStripMenuItem.Click
        GlobalForms.FQueries = Me
        If GlobalForms.FPreQueries Is Nothing Then
            GlobalForms.FPreQueries = New QueryBrowser
            FPreQueries.ShowDialog()
        Else
            FPreQueries.ShowDialog()
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem1.Click
QueryAgain:
        Dim QueryDialog As New SaveFileDialog
        QueryDialog.Filter = "HARP Query (*.qry)|*.qry"
        QueryDialog.DefaultExt = ".qry"
        QueryDialog.Title = "Save Query"
        QueryDialog.OverwritePrompt = False
        QueryDialog.InitialDirectory = (Path.GetDirectoryName(ProjectPath)) & "\Outputs"
        QueryDialog.ShowDialog()

        If QueryDialog.FileName = "" Then
            Exit Sub
        End If

        If ChkIfFileExistsInProject(QueryDialog.FileName) = True Then
            If (MsgBox("The filename " & Path.GetFileName(QueryDialog.FileName) & " already exists in the project.  Do you want to replace the existing file?", _
                       MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes) Then
                CloseOpenTab(QueryDialog.FileName)
                If NewQuery = True Then
                    FMain.TabControl1.TabPages(FMain.TabControl1.SelectedIndex).Text = Path.GetFileName(QueryDialog.FileName)
                    UpdateTabList("CHANGE", Path.GetFileName(QueryDialog.FileName))
                End If
                SaveListFile(QueryDialog.FileName)
                If ChckIfFileSavedtoProjectDirectory(QueryDialog.FileName) = False Then
                    FileCopyToProjectFolder(QueryDialog.FileName)
                End If
            Else
                GoTo QueryAgain
            End If
        Else
            If NewQuery = True Then
                FMain.TabControl1.TabPages(FMain.TabControl1.SelectedIndex).Text = Path.GetFileName(QueryDialog.FileName)
                UpdateTabList("CHANGE", Path.GetFileName(QueryDialog.FileName))
            End If
            SaveListFile(QueryDialog.FileName)
            If ChckIfFileSavedtoProjectDirectory(QueryDialog.FileName) = False Then
                FileCopyToProjectFolder(QueryDialog.FileName)
            End If
            AddNodeSaveAs("QUERY", QueryDialog.FileName, False)
        End If

        SaveToolStripMenuItem.Enabled = True
        SetFile = QueryDialog.FileName
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If String.IsNullOrEmpty(SetFile) Then
            SaveAsToolStripMenuItem1_Click(sender, e)
            Exit Sub
        End If
        SaveListFile(SetFile)
    End Sub

    Private Sub RestoreQueryStatementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreQueryStatementToolStripMenuItem.Click
        LoadFile(SetFile)
    End Sub

    Public Sub LoadFile(ByVal Filename As String)
        Dim LoadList As StreamReader = Nothing
        Try

            LoadList = New StreamReader(Filename)
            Dim Line As String = LoadList.ReadLine
            GlobalVariables.PrimeDatabase = CInt(Line)
            If GlobalVariables.PrimeDatabase = 0 Then
                ComboBox1.SelectedIndex = 0
            Else
                ComboBox1.SelectedIndex = 1
            End If

            Line = LoadList.ReadToEnd

            RichTextBox1.Text = Line
            SetFile = Filename
            LoadList.Close()
        Catch ex As Exception
            If LoadList IsNot Nothing Then LoadList.Close()
            MsgBox("The query file could not be loaded." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Load Error")
        End Try

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        GlobalForms.FQueries = Me
        tfvType = 0
        If IsNothing(GlobalForms.FTableFields) = False Then
            If GlobalForms.FTableFields.IsDisposed = False Then
                GlobalForms.FTableFields.WindowState = FormWindowState.Normal
                GlobalForms.FTableFields.BringToFront()
            Else
                GlobalForms.FTableFields = New TableFieldViewer
                GlobalForms.FTableFields.Show()
            End If
        Else
            GlobalForms.FTableFields = New TableFieldViewer
            GlobalForms.FTableFields.Show()
        End If
    End Sub

    Private Sub CEIDARSDatabaseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ComboBox1.SelectedIndex = 0
        GlobalVariables.PrimeDatabase = 1
    End Sub

    Private Sub ProjectDatabaseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ComboBox1.SelectedIndex = 1
        GlobalVariables.PrimeDatabase = 0
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("You are about to delete " & DataGridView1.SelectedRows.Count & " records.  This will not delete the records in the database.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                DeleteSelectedRows(DataGridView1)

                StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
            End If
        End If

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "queries.htm")
    End Sub
End Class
