' Reads column-list template files into shared string arrays, fills the form's combo boxes with
' list file names, data years and receptor groups, and turns controls on or off as radio buttons
' change. Each PopTem routine reads one .tem file from the CEIDARS25 template folder under
' AppFilesPath and stores its entries, split on semicolons, in the array field with the same
' prefix. On load the form fills ComboBox4 and ComboBox5 with years and ComboBox3 with receptor
' groups from the Jet database at CDatabase, then disables each section whose query returns no
' rows. List choices go through SelectList, which may copy a file into the project folder and
' register it in the main form's tree, or through ListPage, after which the list combo is rebuilt
' from CLists.
Imports System.IO

Partial Public Class ExportDataToCEIDARSTraFile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds RSKArray from rsk.tem, one element per line, keeping only the text after the last
    ''' path separator; for the lines "X\A" and "B" the joined string is "A;B" and the array is
    ''' {"A", "B"}. When the file is absent the routine does nothing and RSKArray keeps whatever it
    ''' held before.
    ''' </summary>
    Public Sub PopTemRSK()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\rsk.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\rsk.tem", True)
            Dim NextLine$ = ""
            ' The first line is taken without the blank check the loop applies, so an empty first
            ' line becomes an empty first element of the array.
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                ' At end of file ReadLine returns Nothing and GetFileName passes Nothing through,
                ' which is what ends the loop below.
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                ' Blank lines after the first are skipped; Nothing also compares equal to "" in VB
                ' string comparison, so the final end-of-file read adds nothing.
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            ' Semicolons are the only separator, so a semicolon inside a line would split that
            ' line into two array elements.
            RSKArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same read, join and split steps as PopTemRSK, filling STKArray from stk.tem; a missing file
    ''' leaves STKArray unchanged.
    ''' </summary>
    Public Sub PopTemSTK()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\stk.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\stk.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            STKArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling DEVArray from dev.tem; a missing file leaves DEVArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemDEV()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\dev.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\dev.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            DEVArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling PROArray from pro.tem; a missing file leaves PROArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemPRO()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\pro.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\pro.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            PROArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling EMSArray from ems.tem; a missing file leaves EMSArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemEMS()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\ems.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\ems.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            EMSArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling EXCESSArray from excess.tem; a missing file leaves
    ''' EXCESSArray unchanged.
    ''' </summary>
    Public Sub PopTemEXCESS()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\excess.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\excess.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            EXCESSArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling SUPArray from sup.tem; a missing file leaves SUPArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemSUP()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\sup.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\sup.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            SUPArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling BLDGArray from Bldg.tem; a missing file leaves BLDGArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemBLDG()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Bldg.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Bldg.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            BLDGArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling BLDGPNTSArray from Bldgpnts.tem; a missing file leaves
    ''' BLDGPNTSArray unchanged.
    ''' </summary>
    Public Sub PopTemBLDGPNTS()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Bldgpnts.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Bldgpnts.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            BLDGPNTSArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling PROPArray from Prop.tem; a missing file leaves PROPArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemPROP()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Prop.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Prop.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            PROPArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling PROPPNTSArray from Proppnts.tem; a missing file leaves
    ''' PROPPNTSArray unchanged.
    ''' </summary>
    Public Sub PopTemPROPPNTS()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Proppnts.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\Proppnts.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            PROPPNTSArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Same steps as PopTemRSK, filling RECEPArray from rec.tem; a missing file leaves RECEPArray
    ''' unchanged.
    ''' </summary>
    Public Sub PopTemRECEP()
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\rec.tem") Then
            Dim TemFile As New System.IO.StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\rec.tem", True)
            Dim NextLine$ = ""
            NextLine$ = Path.GetFileName(TemFile.ReadLine())
            Dim sLine$
            Do
                sLine$ = Path.GetFileName(TemFile.ReadLine())
                If Not sLine$ = "" Then
                    NextLine$ &= ";" & sLine$
                End If
            Loop Until sLine$ Is Nothing
            TemFile.Close()
            RECEPArray = Split(NextLine$, ";")
        End If
    End Sub
    ''' <summary>
    ''' Appends to ComboBox1 without clearing it, so a caller that reloads must clear Items first,
    ''' as Button2_Click does. When Items starts empty, "Select a List" lands at index 0, followed
    ''' by each name in the comma-separated CLists that ends in ".fac"; the test is case-sensitive,
    ''' so "A.FAC" is left out.
    ''' </summary>
    Private Sub loadCombobox1()
        Dim clist() As String = Split(CLists, ",")
        Dim buff As String
        ComboBox1.Items.Add("Select a List")
        For Each file As String In clist
            buff = file
            If Not buff = "" Then
                If buff.EndsWith(".fac") Then
                    ComboBox1.Items.Add(buff)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as loadCombobox1 for ComboBox2, keeping the names in CLists that end in ".rec".
    ''' </summary>
    Private Sub loadCombobox2()
        Dim clist() As String = Split(CLists, ",")
        Dim buff As String
        ComboBox2.Items.Add("Select a List")
        For Each file As String In clist
            buff = file
            If Not buff = "" Then
                If buff.EndsWith(".rec") Then
                    ComboBox2.Items.Add(buff)
                End If
            End If
        Next
    End Sub
    Private Sub ExportDataToCEIDARSTraFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Assigned before any loader runs, so EXPORTtoTRA already refers to this form while its
        ' controls are being filled.
        EXPORTtoTRA = Me

        'Populate combobox with years

        PopulateYear4Fac()
        PopulateYear4Area()

        loadCombobox1()
        loadCombobox2()
        loadComboBox3()
        ' Index 0 is the "Select a List" placeholder, which Button2_Click and Button5_Click treat
        ' as a request for a new list.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0

        ' Each check opens its own connection, so the combined test below runs all three queries
        ' again.
        ' A section with no rows is not exported: its year list is empty, so its year choice
        ' could not be read.
        If CheckIfFacilityHasRecords() = False Then
            GroupBox2.Enabled = False
            RadioButton2.Checked = True
        End If

        If CheckIfAreaWideHasRecords() = False Then
            GroupBox4.Enabled = False
            RadioButton6.Checked = True
        End If

        If CheckIfReceptorsHasRecords() = False Then
            GroupBox1.Enabled = False
        End If
        ' Button3 is disabled only in this one combination: no facility years, no area-wide years,
        ' and at least one receptor group.
        If CheckIfFacilityHasRecords() = False And CheckIfAreaWideHasRecords() = False And CheckIfReceptorsHasRecords() = True Then
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Runs the same query as PopulateYear4Fac, so the result matches whether ComboBox4 received
    ''' any years. A new connection is opened on each call, and a database error reaches the caller,
    ''' unlike in the loaders, which absorb it.
    ''' </summary>
    Public Function CheckIfFacilityHasRecords() As Boolean
        Dim conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cnt As New OleDb.OleDbCommand
        cnt.CommandText = "SELECT YEAR FROM FACILITY WHERE FACID <> 0 GROUP BY YEAR"
        cnt.Connection = conn
        cnt.Connection.Open() 'Open connection, reader needs this
        Dim rdr As OleDb.OleDbDataReader = cnt.ExecuteReader 'Create reader and pass command to it

        If rdr.HasRows = True Then
            cnt.Connection.Close()
            conn.Close()
            Return True
        Else
            cnt.Connection.Close()
            conn.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same check on PROCESS rows with FACID = 0, using the query of PopulateYear4Area, so it
    ''' matches whether ComboBox5 has items.
    ''' </summary>
    Public Function CheckIfAreaWideHasRecords() As Boolean
        Dim conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cnt As New OleDb.OleDbCommand
        cnt.CommandText = "SELECT YEAR FROM PROCESS WHERE FACID = 0 GROUP BY YEAR"
        cnt.Connection = conn
        cnt.Connection.Open() 'Open connection, reader needs this
        Dim rdr As OleDb.OleDbDataReader = cnt.ExecuteReader 'Create reader and pass command to it
        If rdr.HasRows = True Then
            cnt.Connection.Close()
            conn.Close()
            Return True
        Else
            cnt.Connection.Close()
            conn.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when RECEP holds at least one RECGROUP value, using the same query that loadComboBox3
    ''' uses to fill ComboBox3.
    ''' </summary>
    Public Function CheckIfReceptorsHasRecords() As Boolean
        Dim conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cnt As New OleDb.OleDbCommand
        cnt.CommandText = "SELECT RECGROUP FROM RECEP GROUP BY RECGROUP"
        cnt.Connection = conn
        cnt.Connection.Open() 'Open connection, reader needs this
        Dim rdr As OleDb.OleDbDataReader = cnt.ExecuteReader 'Create reader and pass command to it
        If rdr.HasRows = True Then
            cnt.Connection.Close()
            conn.Close()
            Return True
        Else
            cnt.Connection.Close()
            conn.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fills ComboBox3 with each distinct RECGROUP and selects the first one. With no rows, setting
    ''' SelectedIndex to 0 throws, the empty Catch absorbs it, and the combo stays empty; a database
    ''' error is absorbed the same way, with no message shown.
    ''' </summary>
    Public Sub loadComboBox3()
        Dim conn As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        Try
            conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            cmd = New OleDb.OleDbCommand
            cmd.CommandText = "SELECT RECGROUP FROM RECEP GROUP BY RECGROUP"
            cmd.Connection = conn
            cmd.Connection.Open()
            ComboBox3.Items.Clear()
            rs = cmd.ExecuteReader
            While rs.Read
                ComboBox3.Items.Add(rs("RECGROUP").ToString)
            End While
            ComboBox3.SelectedIndex = 0
            rs.Close()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lists each distinct YEAR of the FACILITY rows with a nonzero FACID in ComboBox4 and selects
    ''' the first one; as in loadComboBox3, an empty result or a database error leaves the combo
    ''' empty without a message.
    ''' </summary>
    Public Sub PopulateYear4Fac()
        Dim conn As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        Try
            conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            cmd = New OleDb.OleDbCommand
            cmd.CommandText = "SELECT YEAR FROM FACILITY WHERE FACID <> 0 GROUP BY YEAR"
            cmd.Connection = conn
            cmd.Connection.Open()
            ComboBox4.Items.Clear()
            rs = cmd.ExecuteReader
            While rs.Read
                ComboBox4.Items.Add(rs("YEAR").ToString)
            End While
            ComboBox4.SelectedIndex = 0
            rs.Close()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same as PopulateYear4Fac for PROCESS rows with FACID = 0, filling ComboBox5.
    ''' </summary>
    Public Sub PopulateYear4Area()
        Dim conn As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        Try
            conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            cmd = New OleDb.OleDbCommand
            cmd.CommandText = "SELECT YEAR FROM PROCESS WHERE FACID = 0 GROUP BY YEAR"
            cmd.Connection = conn
            cmd.Connection.Open()
            ComboBox5.Items.Clear()
            rs = cmd.ExecuteReader
            While rs.Read
                ComboBox5.Items.Add(rs("YEAR").ToString)
            End While
            ComboBox5.SelectedIndex = 0
            rs.Close()

        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim file As String
        file = SelectList()
        ' SelectList returns "None" when the dialog is cancelled or the copy is declined, so the
        ' combo keeps its current text.
        If file = "None" Then
            Exit Sub
        End If
        ' DropDown style lets Text hold a name that is not yet among the Items, which is the case
        ' for a file that CLists does not list.
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        ComboBox1.Text = file
    End Sub
    ''' <summary>
    ''' Lets the user pick a file and returns only its name, or "None". A file whose full path is a
    ''' line of HARPEIDzlist.txt is returned at once. Otherwise, when
    ''' ChckIfFileSavedtoProjectDirectory returns False, the file is copied into the folder of
    ''' ProjectPath, and when ChkIfFileExistsInProject returns False, it is added to the project.
    ''' Callers rebuild the full path from the project folder, as Button2_Click does, so a returned
    ''' name must refer to a file there.
    ''' </summary>
    Public Function SelectList() As String
        Dim f As New OpenFileDialog  ' creates an OpenFileDialog object
        Dim zlist As New IO.StreamReader(AppFilesPath() & "\HARPEIDzlist.txt")  'zbatch file list
        Dim fstream As IO.Stream
        ' Opens in the folder that holds the project file.
        f.InitialDirectory = Path.GetDirectoryName(ProjectPath)

        f.Filter = "All Files (*.*)|*.*"
        f.FilterIndex = 2
        f.RestoreDirectory = True

        If f.ShowDialog() = DialogResult.OK Then
            ' OpenFile throws if the chosen file cannot be opened, so an unreadable choice fails
            ' here before anything is copied.
            fstream = f.OpenFile()
            If Not fstream Is Nothing Then
                fstream.Close()
                Dim nextLine As String
                ' Compares the full chosen path with each line; the final ReadLine gives Nothing,
                ' which matches no nonempty path and ends the loop.
                Do
                    nextLine = zlist.ReadLine
                    If nextLine = f.FileName Then
                        zlist.Close()
                        Return System.IO.Path.GetFileName(f.FileName)
                    End If
                Loop Until nextLine Is Nothing
                'if the file exist but it's not in the zpath file it will add a copy of it in the project directory
                If Not ChckIfFileSavedtoProjectDirectory(f.FileName) Then 'If The file is already in the Project Dir don't copy it
                    MsgBox("A copy of the file will be added to your project directory", , "Copying File to Project Folder")
                    If FileExists(System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName)) Then
                        ' If the user declines to replace the file, the copy already in the
                        ' project folder is kept, and a second prompt decides whether to use that
                        ' copy or to return "None".
                        If MsgBox((System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName)) & " already exists." & Chr(13) & "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File") = MsgBoxResult.Yes Then
                            Kill(System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName))
                            System.IO.File.Copy(f.FileName, System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName))
                        Else
                            If MsgBox("Select the list already in the project folder: " & System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName) & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                zlist.Close()
                                Return "None"
                            End If
                        End If
                    Else
                        System.IO.File.Copy(f.FileName, System.IO.Path.GetDirectoryName(ProjectPath) & "\" & System.IO.Path.GetFileName(f.FileName))
                    End If
                End If

                ' The name is added under root node index 4 of FMain's project tree with image 4.
                ' FixArray then receives "LIST" and the original full path rather than the copied
                ' one, and CreateListFile runs after both readers are closed.
                If ChkIfFileExistsInProject(f.FileName) = False Then
                    FMain.TreeViewProjectView.Nodes(4).Nodes.Add(System.IO.Path.GetFileName(f.FileName))
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Expand()
                    FixArray("LIST", True, f.FileName)
                    fstream.Close()
                    zlist.Close()
                    CreateListFile()
                End If
                zlist.Close()
                ' Only the file name is returned, whether or not a copy was made.
                Return System.IO.Path.GetFileName(f.FileName)
            End If
        End If
        zlist.Close()
        Return "None"
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Opens the ListPage editor for the facility list named in ComboBox1, with list type
        ' "FAC".
        Dim FList As New ListPage

        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown

        ' The placeholder and "NewList" both start an unsaved list named "NewList" with its Save
        ' menu item disabled; any other text is treated as a file name inside the project folder.
        If ComboBox1.Text = "Select a List" Or ComboBox1.Text = "NewList" Then
            FList.SetListName("NewList")

            FList.Text = "NewList"
            FList.SetNewList(True)
            FList.SaveToolStripMenuItem.Enabled = False
        Else
            FList.SetListName(IO.Path.GetDirectoryName(ProjectPath) & "\" & ComboBox1.Text)
            FList.Text = ComboBox1.Text
            FList.SetNewList(False)
        End If

        ComboBox1.Text = FList.Text
        FList.SetListType("FAC")
        FList.FormBorderStyle = FormBorderStyle.SizableToolWindow
        FList.StartPosition = FormStartPosition.CenterScreen

        ' If the editor fails while loading or running, a message is shown and the reload below is
        ' skipped, so ComboBox1 keeps its old items.
        Try
            FList.ShowDialog()
        Catch ex As Exception
            MsgBox("Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP.", MsgBoxStyle.Critical, "Fatal Error")
            Exit Sub
        End Try
        ' Text is saved before Clear, which can reset it, and restored after the items are rebuilt
        ' from CLists; DropDown style lets it keep a name that is not among the rebuilt items.
        Dim sFile As String = ComboBox1.Text

        ComboBox1.Items.Clear()
        loadCombobox1()
        ComboBox1.Text = sFile
    End Sub
    ''' <summary>
    ''' Receptor-list counterpart of Button1_Click, which puts the chosen name into ComboBox2.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim file As String
        file = SelectList()
        If file = "None" Then
            Exit Sub
        End If
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDown
        ComboBox2.Text = file
    End Sub
    ''' <summary>
    ''' Receptor-list counterpart of Button2_Click: the same new-list rule for the placeholder and
    ''' "NewList", list type "REC", and a rebuild of ComboBox2 from the ".rec" names afterwards.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim FList As New ListPage

        ComboBox2.DropDownStyle = ComboBoxStyle.DropDown

        If ComboBox2.Text = "Select a List" Or ComboBox2.Text = "NewList" Then
            FList.SetListName("NewList")
            FList.Text = "NewList"
            FList.SetNewList(True)
            FList.SaveToolStripMenuItem.Enabled = False
        Else
            FList.SetListName(IO.Path.GetDirectoryName(ProjectPath) & "\" & ComboBox2.Text)
            FList.Text = ComboBox2.Text
            FList.SetNewList(False)
        End If


        ComboBox2.Text = FList.Text
        FList.SetListType("REC")
        FList.FormBorderStyle = FormBorderStyle.SizableToolWindow
        FList.StartPosition = FormStartPosition.CenterScreen

        Try
            FList.ShowDialog()
        Catch ex As Exception
            MsgBox("Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP.", MsgBoxStyle.Critical, "Fatal Error")
            Exit Sub
        End Try
        Dim sFile As String = ComboBox2.Text

        ComboBox2.Items.Clear()
        loadCombobox2()
        ComboBox2.Text = sFile
    End Sub
    ''' <summary>
    ''' ComboBox1 and its two buttons can be used only while RadioButton15 is checked; unchecking it
    ''' disables all three.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked = True Then
            ComboBox1.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
        Else
            ComboBox1.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule for ComboBox2, Button4 and Button5 under RadioButton12.
    ''' </summary>
    Private Sub RadioButton12_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton12.CheckedChanged
        If RadioButton12.Checked = True Then
            ComboBox2.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        Else
            ComboBox2.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End If
    End Sub
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            ComboBox4.Enabled = True
        Else
            ComboBox4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Click is handled rather than CheckedChanged, so the dialog opens on every click, including
    ''' on a button that is already checked; an auto-check radio button is already Checked when
    ''' Click is raised.
    ''' </summary>
    Private Sub RadioButton18_Click(sender As Object, e As EventArgs) Handles RadioButton18.Click
        SelectFacility()
    End Sub
    ''' <summary>
    ''' SelectForm is set up with target ExportViaTRASingleFac and the facility list type, then
    ''' shown modally; TextBox3 is enabled before it opens.
    ''' </summary>
    Private Sub SelectFacility()
        Dim sf As New SelectForm
        If RadioButton18.Checked = True Then
            TextBox3.Enabled = True
            sf.FormSettings(SelectForm.TrgtCntrl.ExportViaTRASingleFac, SelectForm.FormTyp.FacilityList, "Select Facility", "Select Facility", False, True)
            sf.ShowDialog()
        Else
            TextBox3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Area-wide counterpart of SelectFacility, driven by RadioButton8 and TextBox5, with target
    ''' ExportViaTRACSingleAREA and the area-wide list type.
    ''' </summary>
    Private Sub SelectAreawide()
        Dim sf As New SelectForm
        If RadioButton8.Checked = True Then
            TextBox5.Enabled = True
            sf.FormSettings(SelectForm.TrgtCntrl.ExportViaTRACSingleAREA, SelectForm.FormTyp.AreawideList, "Select Areawude Regional Source", "Select Source", False, True)
            sf.ShowDialog()
        Else
            TextBox5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Button6, Button7 and Button8 open the same COABDIS selection form and differ only in the
    ''' target passed: ExportViaTRAREC, ExportViaTRAArea and ExportViaTRAFAC.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim sf As New SelectForm
        sf.FormSettings(SelectForm.TrgtCntrl.ExportViaTRAFAC, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        sf.ShowDialog()
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim sf As New SelectForm
        sf.FormSettings(SelectForm.TrgtCntrl.ExportViaTRAArea, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        sf.ShowDialog()
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim sf As New SelectForm
        sf.FormSettings(SelectForm.TrgtCntrl.ExportViaTRAREC, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        sf.ShowDialog()
    End Sub
    Private Sub RadioButton8_Click(sender As Object, e As EventArgs) Handles RadioButton8.Click
        SelectAreawide()
    End Sub
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            ComboBox3.Enabled = True
        Else
            ComboBox3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' RadioButton3, RadioButton9 and RadioButton10 each enable one group box together with the
    ''' COABDIS button for that section: Button6, Button7 and Button8.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            GroupBox3.Enabled = True
            Button6.Enabled = True
        Else
            GroupBox3.Enabled = False
            Button6.Enabled = False
        End If
    End Sub
    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            GroupBox5.Enabled = True
            Button7.Enabled = True
        Else
            GroupBox5.Enabled = False
            Button7.Enabled = False
        End If
    End Sub
    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            GroupBox6.Enabled = True
            Button8.Enabled = True
        Else
            GroupBox6.Enabled = False
            Button8.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps TextBox5 in step with RadioButton8 when another choice unchecks it, which the Click
    ''' handler alone would not catch.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            TextBox5.Enabled = True
        Else
            TextBox5.Enabled = False
        End If
    End Sub
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            ComboBox5.Enabled = True
        Else
            ComboBox5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same for TextBox3 and RadioButton18, whose Click handler runs only when that button is
    ''' clicked.
    ''' </summary>
    Private Sub RadioButton18_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton18.CheckedChanged
        If RadioButton18.Checked = True Then
            TextBox3.Enabled = True
        Else
            TextBox3.Enabled = False
        End If
    End Sub
End Class
