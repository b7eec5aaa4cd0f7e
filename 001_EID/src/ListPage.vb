''' <summary>
''' A Windows Forms page that shows one pipe-delimited list, of facilities, pollutants or receptors
''' as chosen by ListTypeForm, in DataGridView1 through the BindingSource Source over the DataTable
''' dt. Callers must call SetListType, SetListName and SetNewList before the form loads, because
''' Load uses them either to build an empty table or to read the saved file. The editing commands
''' (import, AddNewRecord, move up/down, delete, remove duplicates, clear) all act on dt or on the
''' grid bound to it. SaveListFile writes the grid back with the same three header lines that the
''' readers skip. Load and several handlers point the global FLists at this page before other
''' dialogs are shown.
''' </summary>
Public Class ListPage
    ''' <summary>
    ''' Path of the list file on disk. Load, Restore and Save read it, and Save As replaces it with
    ''' the chosen file name.
    ''' </summary>
    Private SetFile As String
    ''' <summary>
    ''' Expected to be "FAC", "POL" or "REC". It picks the columns, the header lines, the file
    ''' filter and the menu items shown. Any other value gives a table with no columns.
    ''' </summary>
    Private ListTypeForm As String
    ''' <summary>
    ''' When True, Load builds an empty table instead of reading SetFile, and Save As renames the
    ''' current tab.
    ''' </summary>
    Private NewList As Boolean

    ''' <summary>
    ''' Sits between dt and the grid. Every rebind points its DataSource at the current dt.
    ''' </summary>
    Private Source As New BindingSource
    ''' <summary>
    ''' Load, Restore and Move Up/Down replace this table wholesale, so code must not keep a
    ''' reference to an older dt.
    ''' </summary>
    Private dt As DataTable

    Public Sub SetListType(ByVal Value As String)
        ListTypeForm = Value
    End Sub

    Public Sub SetListName(ByVal Value As String)
        SetFile = Value
    End Sub

    Public Sub SetNewList(ByVal Value As Boolean)
        NewList = Value
    End Sub

    ''' <summary>
    ''' Fills a new row from a "|"-separated record; for a facility list, "F1|Plant|CO|AB|DIS|2020"
    ''' fills all six columns in order. The record needs at least as many fields as the list type
    ''' has columns, or indexing pos throws, and any extra fields are ignored. Requires dt to exist,
    ''' so it can only run after Load.
    ''' </summary>
    Sub AddNewRecord(ByVal Record As String)
        Dim pos() As String = Split(Record, "|")
        Dim rw As DataRow = dt.NewRow
        Select Case ListTypeForm
            Case "FAC"
                rw(0) = pos(0)
                rw(1) = pos(1)
                rw(2) = pos(2)
                rw(3) = pos(3)
                rw(4) = pos(4)
                rw(5) = pos(5)
            Case "POL"
                rw(0) = pos(0)
                rw(1) = pos(1)
                rw(2) = pos(2)
            Case "REC"
                rw(0) = pos(0)
                rw(1) = pos(1)
                rw(2) = pos(2)
                rw(3) = pos(3)
                rw(4) = pos(4)
                rw(5) = pos(5)
        End Select
        dt.Rows.Add(rw)
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Returns a row-less table with the column set for the list type. If building fails, it shows
    ''' a message and returns a table named "Empty" that has no columns.
    ''' </summary>
    Private Function BuildDefaultDataTable() As DataTable
        Dim dt As New DataTable("List")
        Try
            Select Case ListTypeForm
                Case "FAC"
                    dt.Columns.Add(New DataColumn("Facility ID"))
                    dt.Columns.Add(New DataColumn("Facility Name"))
                    dt.Columns.Add(New DataColumn("County"))
                    dt.Columns.Add(New DataColumn("Air Basin"))
                    dt.Columns.Add(New DataColumn("District"))
                    dt.Columns.Add(New DataColumn("Year"))
                Case "POL"
                    dt.Columns.Add(New DataColumn("Pollutant ID"))
                    dt.Columns.Add(New DataColumn("Pollutant Name"))
                    dt.Columns.Add(New DataColumn("Abbrevated Name"))
                Case "REC"
                    dt.Columns.Add(New DataColumn("Receptor ID"))
                    dt.Columns.Add(New DataColumn("County"))
                    dt.Columns.Add(New DataColumn("Air Basin"))
                    dt.Columns.Add(New DataColumn("District"))
                    dt.Columns.Add(New DataColumn("Record Group"))
                    dt.Columns.Add(New DataColumn("Record Name"))
            End Select
            Return dt
        Catch ex As Exception
            MsgBox("Error building list: " & ex.Message)
            Return New DataTable("Empty")
        End Try
    End Function

    ''' <summary>
    ''' Reads a saved list into a new table with the list type's columns. Each data line is split on
    ''' seperator and fills columns left to right. A line with more fields than columns throws; a
    ''' line with fewer leaves the trailing cells empty.
    ''' </summary>
    Private Function BuildDataTable(ByVal fileFullPath As String, ByVal seperator As Char) As DataTable
        Dim dt As New DataTable("List")

        Dim rw As DataRow
        Dim pos() As String

        Dim rdr As New IO.StreamReader(fileFullPath)

        Select Case ListTypeForm
            Case "FAC"
                dt.Columns.Add(New DataColumn("Facility ID"))
                dt.Columns.Add(New DataColumn("Facility Name"))
                dt.Columns.Add(New DataColumn("County"))
                dt.Columns.Add(New DataColumn("Air Basin"))
                dt.Columns.Add(New DataColumn("District"))
                dt.Columns.Add(New DataColumn("Year"))
            Case "POL"
                dt.Columns.Add(New DataColumn("Pollutant ID"))
                dt.Columns.Add(New DataColumn("Pollutant Name"))
                dt.Columns.Add(New DataColumn("Abbrevated Name"))
            Case "REC"
                dt.Columns.Add(New DataColumn("Receptor ID"))
                dt.Columns.Add(New DataColumn("County"))
                dt.Columns.Add(New DataColumn("Air Basin"))
                dt.Columns.Add(New DataColumn("District"))
                dt.Columns.Add(New DataColumn("Receptor Group"))
                dt.Columns.Add(New DataColumn("Receptor Name"))
        End Select
        ' The three header lines (type keyword, note, field names) match what SaveListFile writes
        ' and are not data.
        Dim strLine As String = rdr.ReadLine 'skip first line
        strLine = rdr.ReadLine 'skip second line
        strLine = rdr.ReadLine 'skip third line
        ' The test comes after the body, so the Nothing returned at end of file passes through one
        ' more pass. The blank-line check skips it, because in VB Nothing compares equal to "".
        Do
            strLine = rdr.ReadLine
            If strLine <> "" Then 'skip blank lines
                pos = Split(strLine, seperator)
                rw = dt.NewRow
                For i As Integer = 0 To pos.Length - 1
                    rw(i) = pos(i).ToString
                Next
                dt.Rows.Add(rw)
            End If
        Loop While strLine IsNot Nothing
        rdr.Close()
        Return dt
    End Function

    Private Sub ListPage_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        FLists = Me 'Set Global
        If NewList = True Then
            ' The new-list and saved-list branches differ only in where the table comes from; both
            ' rebind the grid the same way.
            dt = BuildDefaultDataTable()
            Source.DataSource = dt
            DataGridView1.DataSource = Source
            DataGridView1.AutoResizeColumns()
        Else 'open saved list
            dt = BuildDataTable(SetFile, "|"c)
            Source.DataSource = dt
            DataGridView1.DataSource = Source
            DataGridView1.AutoResizeColumns()
        End If

        ' The two facility-selection menu items are made visible here only, and only for facility
        ' lists.
        If ListTypeForm = "FAC" Then
            SelectByCOABDISToolStripMenuItem.Visible = True
            SelectByRadiusToolStripMenuItem.Visible = True
        End If

        UpdateStatusBar()
    End Sub
    ''' <summary>
    ''' Setting every column to NotSortable stops a header click from reordering the rows shown, so
    ''' the display order stays the list's own order.
    ''' </summary>
    Public Sub DisableSort()
        For i = 0 To DataGridView1.Columns.Count - 1 'prevent sorting of the datagridview
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Counts the grid's rows, not dt's, so the label shows what the grid currently displays.
    ''' </summary>
    Public Sub UpdateStatusBar()
        Dim rowCount As Integer
        rowCount = DataGridView1.Rows.Count
        StatusLabel1.Text = "List Count: " & rowCount
    End Sub


    ''' <summary>
    ''' Writes three header lines, then one line per grid row with the cells joined by "|", in grid
    ''' order. A facility row F1, Plant, CO, AB, DIS, 2020 becomes "F1|Plant|CO|AB|DIS|2020". The
    ''' first header line is the keyword that Import checks, and BuildDataTable and ImportList skip
    ''' all three.
    ''' </summary>
    Public Sub SaveListFile(ByVal Filename As String)
        Dim writer As New IO.StreamWriter(Filename)
        Dim str As String
        Select Case ListTypeForm
            Case "FAC"
                writer.WriteLine("FACILITY")
                writer.WriteLine("note about this facility list")
                writer.WriteLine("facid|fname|co|ab|dis|year")

                ' The writer is closed inside each list-type branch once all rows are written.
                For i = 0 To DataGridView1.Rows.Count - 1
                    str = DataGridView1.Rows(i).Cells(0).Value & "|" & DataGridView1.Rows(i).Cells(1).Value _
                  & "|" & DataGridView1.Rows(i).Cells(2).Value & "|" & DataGridView1.Rows(i).Cells(3).Value _
                  & "|" & DataGridView1.Rows(i).Cells(4).Value & "|" & DataGridView1.Rows(i).Cells(5).Value & ""
                    writer.WriteLine(str)
                Next
                writer.Close()
            Case "POL"
                writer.WriteLine("POLLUTANT")
                writer.WriteLine("note about this pollutant list")
                writer.WriteLine("pol|poln|polabbrev")

                For i = 0 To DataGridView1.Rows.Count - 1
                    str = DataGridView1.Rows(i).Cells(0).Value & "|" & DataGridView1.Rows(i).Cells(1).Value _
                  & "|" & DataGridView1.Rows(i).Cells(2).Value
                    writer.WriteLine(str)
                Next
                writer.Close()
            Case "REC"
                writer.WriteLine("RECEPTOR")
                writer.WriteLine("note about this receptor list")
                writer.WriteLine("recid|co|ab|dis|recgroup|rename")
                For i = 0 To DataGridView1.Rows.Count - 1
                    str = DataGridView1.Rows(i).Cells(0).Value & "|" & DataGridView1.Rows(i).Cells(1).Value _
                 & "|" & DataGridView1.Rows(i).Cells(2).Value & "|" & DataGridView1.Rows(i).Cells(3).Value _
                    & "|" & DataGridView1.Rows(i).Cells(4).Value & "|" & DataGridView1.Rows(i).Cells(5).Value
                    writer.WriteLine(str)
                Next
                writer.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Throws away unsaved edits by re-reading SetFile and rebinding, the same way Load opens a
    ''' saved list.
    ''' </summary>
    Private Sub RestoreListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestoreListToolStripMenuItem.Click
        FLists = Me 'Set Global
        dt = BuildDataTable(SetFile, "|"c)
        Source.DataSource = dt
        DataGridView1.DataSource = Source
        DataGridView1.AutoResizeColumns()
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Copies every grid cell into a fresh table with the same columns, placed by position: z is
    ''' the row index and x the column index. After this, row i of dt is grid row i. ReOrderGridRows
    ''' relies on that, because it takes grid row indices but moves dt rows.
    ''' </summary>
    Private Function ReBuildDataTable() As DataTable
        Dim dt As New DataTable("List")

        Dim x As Integer
        Dim z As Integer = 0
        Dim rw As DataRow

        Select Case ListTypeForm
            Case "FAC"
                dt.Columns.Add(New DataColumn("Facility ID"))
                dt.Columns.Add(New DataColumn("Facility Name"))
                dt.Columns.Add(New DataColumn("County"))
                dt.Columns.Add(New DataColumn("Air Basin"))
                dt.Columns.Add(New DataColumn("District"))
                dt.Columns.Add(New DataColumn("Year"))
            Case "POL"
                dt.Columns.Add(New DataColumn("Pollutant ID"))
                dt.Columns.Add(New DataColumn("Pollutant Name"))
                dt.Columns.Add(New DataColumn("Abbrevated Name"))
            Case "REC"
                dt.Columns.Add(New DataColumn("Receptor ID"))
                dt.Columns.Add(New DataColumn("County"))
                dt.Columns.Add(New DataColumn("Air Basin"))
                dt.Columns.Add(New DataColumn("District"))
                dt.Columns.Add(New DataColumn("Receptor Group"))
                dt.Columns.Add(New DataColumn("Receptor Name"))
        End Select

        For Each r As DataGridViewRow In DataGridView1.Rows
            rw = dt.NewRow
            x = 0
            For Each c As DataGridViewCell In r.Cells
                rw(x) = DataGridView1.Rows(z).Cells(x).Value
                x += 1
            Next
            dt.Rows.Add(rw)
            z += 1
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Moves the current row down one place. It remembers the current row index, rebuilds dt from
    ''' the grid and rebinds, which drops the selection, then restores the current cell and
    ''' selection at the same index. If that row is not last, dt row i is moved to i+1 and the
    ''' selection follows it. Example: rows A, B, C with B current become A, C, B, with row 2
    ''' selected.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        Dim cur As Integer = -1
        If DataGridView1.CurrentCell IsNot Nothing Then cur = DataGridView1.CurrentCell.RowIndex
        ' Rebuilding first makes dt's row order match the grid before rows are moved by index.
        dt = ReBuildDataTable()
        Source.DataSource = dt
        DataGridView1.DataSource = Source
        DataGridView1.AutoResizeColumns()
        If cur >= 0 AndAlso cur < DataGridView1.Rows.Count Then
            DataGridView1.CurrentCell = DataGridView1.Rows(cur).Cells(0)
            DataGridView1.Rows(cur).Selected = True
        End If
        If DataGridView1.SelectedRows.Count > 0 Then
            If DataGridView1.SelectedRows(0).Index < (DataGridView1.Rows.Count - 1) Then 'make sure we are not at the bottom of the list
                Dim i As Integer = DataGridView1.CurrentCell.RowIndex
                ReOrderGridRows(i, i + 1)
                'deselect all rows and make i+1 selected
                For x As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                    ' Clearing a row's Selected flag removes it from SelectedRows, so counting
                    ' down from the end keeps the remaining indices valid.
                    DataGridView1.SelectedRows(x).Selected = False
                Next
                DataGridView1.Rows(i + 1).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(i + 1).Cells(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the move-down handler, moving the current row up one place. Example: rows A, B, C
    ''' with B current become B, A, C, with row 0 selected. The row-0 check stops a move above the
    ''' top.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        Dim cur As Integer = -1
        If DataGridView1.CurrentCell IsNot Nothing Then cur = DataGridView1.CurrentCell.RowIndex
        dt = ReBuildDataTable()
        Source.DataSource = dt
        DataGridView1.DataSource = Source
        DataGridView1.AutoResizeColumns()
        If cur >= 0 AndAlso cur < DataGridView1.Rows.Count Then
            DataGridView1.CurrentCell = DataGridView1.Rows(cur).Cells(0)
            DataGridView1.Rows(cur).Selected = True
        End If
        If DataGridView1.SelectedRows.Count > 0 Then
            If DataGridView1.SelectedRows(0).Index > 0 Then 'make sure we are not at the top of the list
                Dim i As Integer = DataGridView1.CurrentCell.RowIndex
                ReOrderGridRows(i, i - 1)
                'deselect all rows and make i-1 selected
                For x As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                    ' Counting down from the end keeps SelectedRows indices valid while entries
                    ' drop out of it.
                    DataGridView1.SelectedRows(x).Selected = False
                Next
                DataGridView1.Rows(i - 1).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(i - 1).Cells(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the source row's values into a new row, removes the original, then inserts the copy.
    ''' Because the removal comes first, DestinationIndex counts positions after the removal. Moving
    ''' 1 to 2 in A, B, C gives A, C, then A, C, B; moving 1 to 0 gives A, C, then B, A, C. Negative
    ''' indices and indices past the grid's row count return without changes.
    ''' </summary>
    Private Sub ReOrderGridRows(ByVal SourceIndex As Integer, ByVal DestinationIndex As Integer)
        If SourceIndex < 0 OrElse DestinationIndex < 0 OrElse SourceIndex > DataGridView1.Rows.Count OrElse DestinationIndex > DataGridView1.Rows.Count Then
            Exit Sub
        End If
        Dim rw As DataRow
        rw = dt.NewRow
        Select Case ListTypeForm
            Case "FAC"
                rw(0) = dt.Rows(SourceIndex)(0)
                rw(1) = dt.Rows(SourceIndex)(1)
                rw(2) = dt.Rows(SourceIndex)(2)
                rw(3) = dt.Rows(SourceIndex)(3)
                rw(4) = dt.Rows(SourceIndex)(4)
                rw(5) = dt.Rows(SourceIndex)(5)
            Case "POL"
                rw(0) = dt.Rows(SourceIndex)(0)
                rw(1) = dt.Rows(SourceIndex)(1)
                rw(2) = dt.Rows(SourceIndex)(2)
            Case "REC"
                rw(0) = dt.Rows(SourceIndex)(0)
                rw(1) = dt.Rows(SourceIndex)(1)
                rw(2) = dt.Rows(SourceIndex)(2)
                rw(3) = dt.Rows(SourceIndex)(3)
                rw(4) = dt.Rows(SourceIndex)(4)
                rw(5) = dt.Rows(SourceIndex)(5)
        End Select
        dt.Rows.RemoveAt(SourceIndex)
        dt.Rows.InsertAt(rw, DestinationIndex)
    End Sub

    ''' <summary>
    ''' Removes all rows but keeps the columns, so the list can be refilled with the same layout;
    ''' the grid empties through the binding.
    ''' </summary>
    Private Sub ClearListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClearListToolStripMenuItem.Click
        dt.Clear()
        UpdateStatusBar()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
' Declining to overwrite jumps back here and shows a fresh dialog, so the user can keep choosing
' until they accept a name or cancel.
Tryagian:
        Dim SaveFile As New SaveFileDialog
        Select Case ListTypeForm
            Case "FAC"
                SaveFile.Filter = "HARP Facility List (*.fac)|*.fac"
                SaveFile.DefaultExt = ".fac"
            Case "REC"
                SaveFile.Filter = "HARP Receptor List (*.rec)|*.rec"
                SaveFile.DefaultExt = ".rec"
            Case "POL"
                SaveFile.Filter = "HARP Pollutant List (*.pol)|*.pol"
                SaveFile.DefaultExt = ".pol"
        End Select
        SaveFile.Title = "Save List"
        ' The dialog's own overwrite prompt is off; the only overwrite question is the project
        ' check below.
        SaveFile.OverwritePrompt = False
        SaveFile.InitialDirectory = IO.Path.GetDirectoryName(ProjectPath)
        SaveFile.ShowDialog()
        ' Cancelling leaves FileName empty, and nothing is saved or changed.
        If SaveFile.FileName = "" Then
            Exit Sub
        End If
        ' A name already in the project closes any tab open on that file, then saves and copies
        ' the file into the project folder if needed. Unlike the branch for a new name, this path
        ' makes no AddNodeSaveAs call.
        If ChkIfFileExistsInProject(SaveFile.FileName) = True Then 'file exists in project, ask to overwrite
            Dim Answer As MsgBoxResult = MsgBox("The filename " & IO.Path.GetFileName(SaveFile.FileName) & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning")
            If Answer = MsgBoxResult.Yes Then
                CloseOpenTab(SaveFile.FileName)
                If NewList = True Then
                    FMain.TabControl1.TabPages.Item(FMain.TabControl1.SelectedIndex).Text = System.IO.Path.GetFileName(SaveFile.FileName) 'update tab name
                    UpdateTabList("CHANGE", IO.Path.GetFileName(SaveFile.FileName))
                End If
                SaveListFile(SaveFile.FileName)
                If ChckIfFileSavedtoProjectDirectory(SaveFile.FileName) = False Then
                    FileCopyToProjectFolder(SaveFile.FileName)
                End If
            Else
                GoTo Tryagian
            End If
        Else
            If NewList = True Then
                FMain.TabControl1.TabPages.Item(FMain.TabControl1.SelectedIndex).Text = System.IO.Path.GetFileName(SaveFile.FileName) 'update tab name
                UpdateTabList("CHANGE", IO.Path.GetFileName(SaveFile.FileName))
            End If
            SaveListFile(SaveFile.FileName)
            If ChckIfFileSavedtoProjectDirectory(SaveFile.FileName) = False Then
                FileCopyToProjectFolder(SaveFile.FileName)
            End If
            AddNodeSaveAs("LIST", SaveFile.FileName, False)
        End If
        ' The form caption becomes the bare file name. For facility and pollutant lists, that name
        ' is also pushed into the matching combo box of the emission report form when it is open.
        Text = System.IO.Path.GetFileName(SaveFile.FileName)

        If Not FEmissionReport Is Nothing Then
            If ListTypeForm = "FAC" Then
                FEmissionReport.ComboBox1.Text = Me.Text
            ElseIf ListTypeForm = "POL" Then
                FEmissionReport.ComboBox2.Text = Me.Text
            End If
        End If

        ' Later Save and Restore commands use the new path, so Save is enabled only once a path
        ' exists.
        SetFile = SaveFile.FileName
        SaveToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes to SetFile without a dialog, then pushes the caption to the emission report form as
    ''' Save As does.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveListFile(SetFile)
        If Not FEmissionReport Is Nothing Then
            If ListTypeForm = "FAC" Then
                FEmissionReport.ComboBox1.Text = Me.Text
            ElseIf ListTypeForm = "POL" Then
                FEmissionReport.ComboBox2.Text = Me.Text
            End If
        End If
    End Sub


    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Accepts the chosen file only if its first line, upper-cased, equals the keyword SaveListFile
    ''' writes for this list type. An empty file yields "" through If(...) and is rejected. The
    ''' checking reader is closed before ImportList reopens the file by name.
    ''' </summary>
    Private Sub ImportAListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportAListToolStripMenuItem.Click
        Dim ListName As String = ""
        Select Case ListTypeForm
            Case "FAC"
                ListName = "FACILITY"
            Case "POL"
                ListName = "POLLUTANT"
            Case "REC"
                ListName = "RECEPTOR"
        End Select
        Dim Openfile As New OpenFileDialog
        Openfile.InitialDirectory = IO.Path.GetDirectoryName(ProjectPath)
        Openfile.Filter = "All Files (*.*)|*.*"
        Openfile.FilterIndex = 2
        Openfile.RestoreDirectory = True
        If Openfile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim st As IO.Stream = Openfile.OpenFile()
            If st IsNot Nothing Then
                Dim rdr As New System.IO.StreamReader(st)
                Dim strType As String = If(rdr.ReadLine, "").ToUpper 'Read first line
                If strType <> ListName Then
                    MsgBox("This list you have choosen does not match your list format.  Please select a list in the correct format.", MsgBoxStyle.Information, "Import Stopped")
                    rdr.Close()
                    Exit Sub
                End If
                rdr.Close()
                ImportList(Openfile.FileName, "|"c)
                UpdateStatusBar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses the file as BuildDataTable does, but appends rows to the existing dt instead of
    ''' building a new table. If a line fails, rows added before it stay in dt and the error is
    ''' shown as a message.
    ''' </summary>
    Private Sub ImportList(ByVal fileFullPath As String, ByVal seperator As Char)
        Try
            Dim rw As DataRow
            Dim pos() As String

            Using rdr As New IO.StreamReader(fileFullPath)
            Dim strLine As String = rdr.ReadLine 'skip first line
            strLine = rdr.ReadLine 'skip second line
            strLine = rdr.ReadLine 'skip third line
            Do
                strLine = rdr.ReadLine
                If strLine <> "" Then 'skip blank lines
                    pos = Split(strLine, seperator)
                    rw = dt.NewRow
                    For i As Integer = 0 To pos.Length - 1
                        rw(i) = pos(i).ToString
                    Next
                    dt.Rows.Add(rw)
                End If
            Loop While strLine IsNot Nothing
            rdr.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error building list: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes repeated rows from the bound dt in place, so the grid updates without a rebind.
    ''' </summary>
    Private Sub RemoveDuplicatesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveDuplicatesToolStripMenuItem.Click
        RemoveDuplicates(dt)
        UpdateStatusBar()
    End Sub


    ''' <summary>
    ''' The clone has dt's columns and no rows. Making every column part of its primary key means
    ''' Contains(ItemArray) finds a match only when all of a row's values are equal. The first copy
    ''' of each row is kept and later copies are removed: rows (F1,A), (F2,B), (F1,A) lose the
    ''' third. An empty table gives a zero-length array, and the loop does nothing.
    ''' </summary>
    Private Sub RemoveDuplicates(dataTable As DataTable)
        Dim dt As DataTable = dataTable.Clone()
        ' create new DataTable that is identical to dataTable in columns & constraints but contains no rows


        'set the PrimaryKey

        Dim clms As DataColumn() =
            New DataColumn(dt.Columns.Count - 1) {}
        dt.Columns.CopyTo(clms, 0)
        dt.PrimaryKey = clms

        Dim rws As DataRow() =
            New DataRow(dataTable.Rows.Count - 1) {}
        ' The rows are copied into an array first, because removing rows from dataTable while
        ' looping over its own Rows collection would disturb the loop.
        dataTable.Rows.CopyTo(rws, 0)

        For Each rw In rws
            If dt.Rows.Contains(rw.ItemArray) Then
                dataTable.Rows.Remove(rw)
            Else
                dt.Rows.Add(rw.ItemArray)
            End If
        Next
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, giving the number of selected rows, before deleting them from the
    ''' grid, then refreshes the count label from the grid's RowCount.
    ''' </summary>
    Public Sub DeleteRows()
        Dim Answer As MsgBoxResult = MsgBox("You are about to delete " & DataGridView1.SelectedRows.Count & " records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning")
        If Answer = MsgBoxResult.Yes Then
            DeleteSelectedRows(DataGridView1)
            ' Mono leaves Source.Position a row past the grid's current row, and Move Up/Down, which
            ' rebind, would move that row; the two are set in step again.
            Source.Position = DataGridView1.Rows.IndexOf(DataGridView1.CurrentRow)
            StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteRows()
    End Sub

    ''' <summary>
    ''' The Delete key goes through the same confirmation as the menu command.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteRows()
        End If
    End Sub

    ''' <summary>
    ''' In every list type, FSelectForm is created only when it is Nothing, so one instance is
    ''' reused. Each branch differs only in the target, the form type and the captions passed to
    ''' FormSettings before the modal ShowDialog.
    ''' </summary>
    Private Sub SelectFromAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectFromAllToolStripMenuItem.Click
        FLists = Me
        Select Case ListTypeForm
            Case "FAC"
                If FSelectForm Is Nothing Then
                    FSelectForm = New SelectForm()
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPageFAC, SelectForm.FormTyp.FacilityList, "Add Facility", "Select Facility", True, False)
                    FSelectForm.ShowDialog()
                Else
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPageFAC, SelectForm.FormTyp.FacilityList, "Add Facility", "Select Facility", True, False)
                    FSelectForm.ShowDialog()
                End If
            Case "POL"
                If FSelectForm Is Nothing Then
                    FSelectForm = New SelectForm()
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPagePOL, SelectForm.FormTyp.PollutantList, "Add Pollutant", "Select Pollutant", True, False)
                    FSelectForm.ShowDialog()
                Else
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPagePOL, SelectForm.FormTyp.PollutantList, "Add Pollutant", "Select Pollutant", True, False)
                    FSelectForm.ShowDialog()
                End If
            Case "REC"
                If FSelectForm Is Nothing Then
                    FSelectForm = New SelectForm()
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPageREC, SelectForm.FormTyp.ReceptorList, "Add Receptor", "Select Receptor", True, False)
                    FSelectForm.ShowDialog()
                Else
                    FSelectForm.FormSettings(SelectForm.TrgtCntrl.ListPageREC, SelectForm.FormTyp.ReceptorList, "Add Receptor", "Select Receptor", True, False)
                    FSelectForm.ShowDialog()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' A new dialog is created each time, with FLists pointing at this page before it is shown
    ''' modally.
    ''' </summary>
    Private Sub SelectByCOABDISToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectByCOABDISToolStripMenuItem.Click
        Dim FacilitiesByCOABDIS As New FacilitiesByCOABDIS
        FLists = Me
        FacilitiesByCOABDIS.ShowDialog()
    End Sub

    ''' <summary>
    ''' Like the county/basin/district selection, this creates a new dialog, sets FLists to this
    ''' page and shows it modally.
    ''' </summary>
    Private Sub SelectByRadiusToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectByRadiusToolStripMenuItem.Click
        Dim FacilitiesByRange As New FacilitiesByRange
        FLists = Me
        FacilitiesByRange.ShowDialog()
    End Sub

End Class
