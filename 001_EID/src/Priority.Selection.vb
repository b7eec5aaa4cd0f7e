' Handles the list-selection part of the Priority form: a radio button enables a combo box of list
' files and two buttons, one to pick a list file from disk and one to open it in a ListPage
' editor. SelectList copies a chosen file into the project directory and registers it, and it
' returns only the bare file name. Button2 later rebuilds the full path from the project directory
' and the combo box text, so it depends on that copy having been made.
Imports System.IO

Partial Public Class Priority
    Inherits System.Windows.Forms.Form

    Private Sub RadioButton15_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton15.CheckedChanged
        ' When re-enabled with a name showing, the selection is reset to the placeholder at index
        ' 0 and the name is put back. This needs at least one item in ComboBox1, or setting
        ' SelectedIndex to 0 throws.
        If RadioButton15.Checked Then
            ComboBox1.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            If ComboBox1.Text <> "Select a List" Then
                Dim listname As String
                listname = ComboBox1.Text
                ComboBox1.SelectedIndex = 0
                ComboBox1.Text = listname
            End If
        Else
            ComboBox1.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
        End If
    End Sub 'RadioButton15_CheckedChanged
    ''' <summary>
    ''' Appends items without clearing first, so callers must clear ComboBox1 before reloading. Only
    ''' names ending in ".fac" are kept, and the match is case-sensitive. For example, CLists
    ''' "a.fac,,b.txt,c.fac" gives "Select a List", "a.fac", "c.fac".
    ''' </summary>
    Private Sub loadCombobox1()
        Dim clist() As String = Split(CLists, ",")
        Dim listname As String
        Dim i As Integer

        ComboBox1.Items.Add("Select a List")

        For i = 0 To (clist.Length - 1)
            listname = clist(i)
            If listname = "" Then Continue For
            If listname.EndsWith(".fac") Then ComboBox1.Items.Add(listname)
        Next
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim listname As String
        listname = SelectList()
        If listname = "None" Then Exit Sub
        ' DropDown style lets Text hold a name that is not yet among the items.
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        ComboBox1.Text = listname


    End Sub 'Button1_Click

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim list As New ListPage
        Dim saveListName As String

        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        ' The placeholder or "NewList" opens an unsaved new list with Save disabled. Any other
        ' text is taken as a file name in the project directory.
        If ComboBox1.Text = "Select a List" Or ComboBox1.Text = "NewList" Then
            list.SetListName("NewList")
            list.Text = "NewList"
            list.SetNewList(True)
            list.SaveToolStripMenuItem.Enabled = False
        Else
            list.SetListName(Path.GetDirectoryName(ProjectPath) + "\" + ComboBox1.Text)
            list.Text = ComboBox1.Text
            list.SetNewList(False)
        End If

        ComboBox1.Text = list.Text
        list.SetListType("FAC")
        list.FormBorderStyle = FormBorderStyle.SizableToolWindow
        list.StartPosition = FormStartPosition.CenterScreen
        Try
            list.ShowDialog()
        Catch ex As Exception
            MsgBox("Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP.", MsgBoxStyle.Critical, "Fatal Error")
            Exit Sub
        Finally
            list.Dispose()
        End Try
        ' Items.Clear resets the text, so the name is saved first and restored after the reload.
        saveListName = ComboBox1.Text
        ComboBox1.Items.Clear()
        loadCombobox1()
        ComboBox1.Text = saveListName

    End Sub 'Button2_Click

    Public Function SelectList() As String
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim readListFile As StreamReader
        Dim s As String
        ' Opened before the dialog is shown, so a missing index file throws before the user can
        ' choose anything.
        readListFile = New StreamReader(AppFilesPath() + "\" + "HARPEIDzlist.txt")
        OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(ProjectPath)
        OpenFileDialog1.Filter = "All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim Fileloaded As System.IO.Stream
            ' The opened stream is only tested for Nothing and then closed; the file is never read
            ' through it.
            Fileloaded = OpenFileDialog1.OpenFile()
            If (Not (Fileloaded Is Nothing)) Then
                ' Each line of the index file is compared with the full chosen path, exactly and
                ' case-sensitively. A match means the list is already known, so its name is
                ' returned with no copying or registration.
                Do
                    s = readListFile.ReadLine()
                    If (s = OpenFileDialog1.FileName) Then
                        readListFile.Close()
                        Fileloaded.Close()
                        Return (Path.GetFileName(OpenFileDialog1.FileName))
                    End If
                Loop Until (s Is Nothing)
                If Not ChckIfFileSavedtoProjectDirectory(OpenFileDialog1.FileName) Then
                    MsgBox("A copy of the file will be added to your project directory", , "Copying File to Project Folder")
                    If (FileExists(Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName))) Then
                        ' Answering Yes deletes the existing copy and replaces it. Answering No
                        ' and then declining to use the existing copy returns "None", so the
                        ' caller changes nothing.
                        If (MsgBox((Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName) + " already exists." + Chr(13) + "Do you want to replace it?"), MsgBoxStyle.YesNo, "Copy File")) = MsgBoxResult.Yes Then
                            Kill(Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName))
                            System.IO.File.Copy(OpenFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName))
                        Else
                            If (MsgBox("Select the list already in the project folder: " + Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName) + "?", MsgBoxStyle.YesNo)) = MsgBoxResult.No Then
                                readListFile.Close()
                                Fileloaded.Close()
                                Return ("None")
                            End If
                        End If

                    Else
                        System.IO.File.Copy(OpenFileDialog1.FileName, Path.GetDirectoryName(ProjectPath) + "\" + Path.GetFileName(OpenFileDialog1.FileName))
                    End If
                End If
                ' A list not yet in the project gets a node under the fifth root node of the
                ' project tree, using image index 4. It is also added to the project's arrays, and
                ' CreateListFile is called.
                If Not ChkIfFileExistsInProject(OpenFileDialog1.FileName) Then
                    FMain.TreeViewProjectView.Nodes(4).Nodes.Add(Path.GetFileName(OpenFileDialog1.FileName))
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Expand()
                    Project.FixArray("LIST", True, OpenFileDialog1.FileName)
                    Fileloaded.Close()
                    readListFile.Close()
                    CreateListFile()
                End If
                Fileloaded.Close()
                readListFile.Close()
                Return (Path.GetFileName(OpenFileDialog1.FileName))
            End If
        End If
        ' Reached when the dialog is cancelled or no stream could be opened.
        readListFile.Close()
        Return ("None")

    End Function 'SelectList

End Class
