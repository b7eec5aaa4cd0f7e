' Handles the selection half of the emission report form: picking or editing facility and
' pollutant list files, loading the years available for a single facility, validating the choices
' and staging pollutant IDs in the POLLIST table before the report runs. List files reach
' ComboBox1 and ComboBox2 either through SelectList, which browses and copies the file into the
' project folder, or through a ListPage editor, after which the combo is rebuilt and its text
' restored. Button3 is the entry point: it checks facility, pollutant and year choices, loads the
' list tables, and calls DoEmissionReport only when every load succeeds. PopulateYear2 and the
' table loaders return True on failure and False on success, so callers stop on True.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

Partial Public Class EmissionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexed with ComboBox3.SelectedIndex - 1, so array entry 0 belongs to combo item 1, and
    ''' combo item 0 is the placeholder that PollutantSelected rejects.
    ''' </summary>
    Private pollutantListFiles() As String

    ''' <summary>
    ''' SelectList returns "None" when the user cancels or declines to use a file, so the combo is
    ''' left untouched in that case.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim newText As String

        newText = SelectList()

        If newText <> "None" Then
            ' The DropDown style lets Text hold a file name that is not yet among the combo's
            ' items.
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
            ComboBox1.Text = newText
        End If

    End Sub

    ''' <summary>
    ''' Opens the list editor for facility lists; both placeholder texts start an unsaved new list
    ''' with Save disabled, while any other text is treated as a file name in the project folder.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim ListForm As New ListPage

        Dim cbItem As String

        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown

        If ComboBox1.Text = "Select a List" Or ComboBox1.Text = "NewList" Then
            ListForm.SetListName("NewList")
            ListForm.Text = "NewList"
            ListForm.SetNewList(True)
            ListForm.SaveToolStripMenuItem.Enabled = False
        Else
            ListForm.SetListName(Path.GetDirectoryName(ProjectPath) & "\" & ComboBox1.Text)
            ListForm.Text = ComboBox1.Text
            ListForm.SetNewList(False)
        End If
        ComboBox1.Text = ListForm.Text

        ListForm.SetListType("FAC")
        ListForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        ListForm.StartPosition = FormStartPosition.CenterScreen

        ' If the dialog throws, the handler leaves before the combo is rebuilt, so its items stay
        ' as they were.
        Try
            ListForm.ShowDialog()
        Catch ex As Exception
            MsgBox("Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP.", MsgBoxStyle.Critical, "Fatal Error")
            Exit Sub
        End Try

        ' The text is saved before the items are cleared and reloaded, then put back so the user's
        ' choice survives the rebuild.
        cbItem = ComboBox1.Text

        ComboBox1.Items.Clear()
        loadCombobox1()

        ComboBox1.Text = cbItem

    End Sub

    ''' <summary>
    ''' Same flow as Button2_Click but for pollutant lists, with list type "POL" and ComboBox2.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim ListForm As New ListPage

        Dim cbItem As String

        ComboBox2.DropDownStyle = ComboBoxStyle.DropDown

        If ComboBox2.Text = "Select a List" Or ComboBox2.Text = "NewList" Then
            ListForm.SetListName("NewList")
            ListForm.Text = "NewList"
            ListForm.SetNewList(True)
            ListForm.SaveToolStripMenuItem.Enabled = False
        Else
            ListForm.SetListName(Path.GetDirectoryName(ProjectPath) & "\" & ComboBox2.Text)
            ListForm.Text = ComboBox2.Text
            ListForm.SetNewList(False)
        End If
        ComboBox2.Text = ListForm.Text

        ListForm.SetListType("POL")

        ListForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        ListForm.StartPosition = FormStartPosition.CenterScreen

        Try
            ListForm.ShowDialog()
        Catch ex As Exception
            MsgBox("Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP.", MsgBoxStyle.Critical, "Fatal Error")
            Exit Sub
        End Try

        cbItem = ComboBox2.Text

        ComboBox2.Items.Clear()
        loadCombobox2()

        ComboBox2.Text = cbItem

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim newText As String

        newText = SelectList()

        If newText <> "None" Then
            ComboBox2.DropDownStyle = ComboBoxStyle.DropDown
            ComboBox2.Text = newText
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a list file and returns its bare file name, or "None" when nothing is
    ''' chosen. A path that matches a line of HARPEIDzlist.txt exactly is returned at once without
    ''' copying or registering. Any other file is copied into the project folder if it is not
    ''' already saved there, then added to the project tree, FixArray and CreateListFile unless the
    ''' project already holds it.
    ''' </summary>
    Function SelectList() As String

        Dim FilesStream As Stream
        Dim ZListFile As StreamReader 'zlist.txt
        Dim tempx As String

        Dim OpenDialog As New OpenFileDialog

        ' The reader is opened before the dialog, so each return path below closes it first.
        ZListFile = New StreamReader(AppFilesPath() & "\HARPEIDzlist.txt")

        OpenDialog.InitialDirectory = Path.GetDirectoryName(ProjectPath)
        OpenDialog.Filter = "All Files (*.*)|*.*"
        OpenDialog.FilterIndex = 2
        OpenDialog.RestoreDirectory = True

        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            FilesStream = OpenDialog.OpenFile()

            If (FilesStream IsNot Nothing) Then
                ' Reads until ReadLine yields Nothing; a match on any line ends the search early.
                Do

                    tempx = ZListFile.ReadLine
                    If tempx = OpenDialog.FileName Then
                        FilesStream.Close()
                        ZListFile.Close()
                        Return Path.GetFileName(OpenDialog.FileName)
                    End If
                Loop While tempx IsNot Nothing

                'check if the file is in project folder 
                If Not ChckIfFileSavedtoProjectDirectory(OpenDialog.FileName) Then
                    MsgBox("A copy of the file will be added to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                    If FileExists(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName)) Then
                        If MsgBox(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName) & _
                                  " already exists." & vbCr & "Do you want to replace it?", _
                                  MsgBoxStyle.YesNo, "Copy File") = MsgBoxResult.Yes Then
                            ' File.Copy without an overwrite flag throws when the target exists,
                            ' so the old copy is deleted first.
                            Kill(Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName))
                            File.Copy(OpenDialog.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName))
                        Else
                            ' Answering Yes here skips the copy and continues with the copy
                            ' already in the project folder.
                            If MsgBox("Select the list already in the project folder: " & _
                                      Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName) & "?", _
                                      MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                FilesStream.Close()
                                ZListFile.Close()
                                Return "None"
                            End If
                        End If
                    Else
                        File.Copy(OpenDialog.FileName, Path.GetDirectoryName(ProjectPath) & "\" & Path.GetFileName(OpenDialog.FileName))
                    End If
                End If

                ' The tree node and project entries are added only once per file; an already
                ' registered file just has its streams closed.
                If ChkIfFileExistsInProject(OpenDialog.FileName) = False Then         'Only Adds the Node if the file is not already in the project
                    FMain.TreeViewProjectView.Nodes(4).Nodes.Add(Path.GetFileName(OpenDialog.FileName))
                    ' The new node is looked up by count minus one, and both image indexes are set
                    ' so its icon stays the same when it is selected.
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Nodes(FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                    FMain.TreeViewProjectView.Nodes(4).Expand()

                    FixArray("LIST", True, OpenDialog.FileName)
                    FilesStream.Close()
                    ZListFile.Close()
                    CreateListFile()
                Else
                    FilesStream.Close()
                    ZListFile.Close()
                End If
                Return Path.GetFileName(OpenDialog.FileName)
            End If
        End If
        ZListFile.Close()
        Return "None"

    End Function

    ''' <summary>
    ''' In single-facility mode SelectForm writes a pipe-delimited record into TextBox3, and field 5
    ''' of that record is a year. After the year lists are rebuilt, that year is selected in
    ''' ComboBox6 and checked in CheckedListBox1 at the same index, which works because
    ''' PopulateYear2 fills both lists in the same order.
    ''' </summary>
    Private Sub RadioButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.Click
        Dim tempArray() As String

        Dim FrmSelect As New SelectForm

        If RadioButton18.Checked Then
            TextBox3.Enabled = True
            CheckBox3.Enabled = False

            FrmSelect.FormSettings(SelectForm.TrgtCntrl.SingleFacility, SelectForm.FormTyp.FacilityList, "Select Facility", "Select Facility", False, True)

            FrmSelect.ShowDialog()
            'populate year from the selected facilities 
            If TextBox3.Text <> "" Then
                tempArray = Split(TextBox3.Text, "|")
                If PopulateYear2() = False Then
                    ' If the year is not found, the lists keep the first-item selection
                    ' PopulateYear2 set.
                    For li3 As Integer = 0 To ComboBox6.Items.Count - 1

                        If ComboBox6.Items(li3) = tempArray(5) Then

                            ComboBox6.SelectedIndex = li3
                            CheckedListBox1.SelectedIndex = li3

                            CheckedListBox1.SetItemChecked(li3, True)

                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            TextBox3.Enabled = False
            CheckBox3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Queries the distinct years, grouped and sorted ascending, from faclist in list mode or
    ''' facility in single-facility mode, always skipping facid 0. It fills ComboBox5, ComboBox6 and
    ''' CheckedListBox1 with the same years and selects the first. It returns False on success and
    ''' True after showing the error.
    ''' </summary>
    Public Function PopulateYear2() As Boolean
        Dim CnCmbYr As OleDbConnection = Nothing
        Try

            CnCmbYr = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim CmCmbYr As New OleDbCommand
            Dim DtrCmbYr As OleDbDataReader
            Dim newYear As String
            Dim tempArray() As String
            Dim cmdStr As String

            cmdStr = "SELECT YEAR FROM "

            If RadioButton15.Checked Then cmdStr = cmdStr + "faclist "
            If RadioButton18.Checked Then
                cmdStr = cmdStr + "facility "
            End If
            cmdStr = cmdStr + "Where "
            cmdStr = cmdStr + "facid <> 0 "

            If RadioButton18.Checked Then
                tempArray = Split(TextBox3.Text, "|")
                cmdStr = cmdStr + "and facid = ? and "
                cmdStr = cmdStr + "co = ? and "
                cmdStr = cmdStr + "ab = ? and "
                cmdStr = cmdStr + "dis = ? "
                ' OleDb binds "?" placeholders by position, so the parameters are added in the
                ' order facid, co, ab, dis, using fields 0, 2, 3 and 4 of the TextBox3 record;
                ' fields 0 and 2 must parse as numbers or CDbl throws into the catch.
                CmCmbYr.Parameters.AddWithValue("?", CDbl(tempArray(0)))
                CmCmbYr.Parameters.AddWithValue("?", CDbl(tempArray(2)))
                CmCmbYr.Parameters.AddWithValue("?", tempArray(3))
                CmCmbYr.Parameters.AddWithValue("?", tempArray(4))

            End If

            cmdStr = cmdStr + "GROUP BY YEAR ORDER BY YEAR"

            CmCmbYr.CommandText = cmdStr

            CmCmbYr.Connection = CnCmbYr
            CmCmbYr.Connection.Open()
            ComboBox5.Items.Clear()
            ComboBox6.Items.Clear()
            CheckedListBox1.Items.Clear()
            DtrCmbYr = CmCmbYr.ExecuteReader()

            While DtrCmbYr.Read()
                newYear = DtrCmbYr("YEAR").ToString
                ComboBox6.Items.Add(newYear)
                ComboBox5.Items.Add(newYear)
                CheckedListBox1.Items.Add(newYear, False)

            End While
            ' When the query returns no rows, setting index 0 throws, so an empty result is
            ' reported through the catch and returns True.
            ComboBox5.SelectedIndex = 0
            ComboBox6.SelectedIndex = 0
            DtrCmbYr.Close()
            Return False
        Catch ex As Exception
            MsgBox("Failed retrieving years: " & ex.ToString)
            Return True
        Finally
            ' The connection is closed on both the success and failure paths.
            If CnCmbYr IsNot Nothing Then CnCmbYr.Close()
        End Try
    End Function

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            ComboBox3.Enabled = True
        Else
            ComboBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the active facility mode still holds its empty or placeholder value;
    ''' any other radio state counts as selected.
    ''' </summary>
    Public Function FacilitySelected() As Boolean
        If RadioButton18.Checked Then
            If TextBox3.Text = "" Then
                Return False
            End If
        ElseIf RadioButton15.Checked Then
            If ComboBox1.Text = "Select a List" Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Item 0 of ComboBox3 is the placeholder, so a template pollutant list needs index 1 or
    ''' higher.
    ''' </summary>
    Public Function PollutantSelected() As Boolean

        If RadioButton1.Checked Then
            If ComboBox3.SelectedIndex = 0 Then
                Return False
            End If
        ElseIf RadioButton12.Checked Then
            If ComboBox2.Text = "Select a List" Then
                Return False
            End If
        ElseIf RadioButton4.Checked Then
            If TextBox1.Text = "" Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validation runs first, then the list tables are loaded, and the report is built only if no
    ''' loader returned True.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim listFile As String

        If Not FacilitySelected() Then
            MsgBox("Please select facilities for the emission report.")
            Exit Sub
        End If

        If Not PollutantSelected() Then
            MsgBox("Please select Pollutants for the emission report.")
            Exit Sub
        End If

        If RadioButton6.Checked = True Then
            If CheckedListBox1.CheckedIndices.Count = 0 Then
                MsgBox("Please select year(s) for the emission report.")
                Exit Sub
            End If
        End If

        If RadioButton7.Checked = True Then
            ' The two-year comparison compares the combo texts, so equal years stop the report.
            If ComboBox5.Text = ComboBox6.Text Then
                MsgBox("You selected the same year for Year 1 and Year 2.  Please select different years for compare two years emission report.")
                Exit Sub
            End If
        End If
        ' A CEIDARS table version mismatch only warns, and the report still goes ahead.
        If Path.GetFileName(CCEIDARSUtilityTables) <> InstalledVersionCEIDARSTables Then
            MsgBox("This report is based on CEIDARS database version " & Path.GetFileName(CCEIDARSUtilityTables) & _
            ", which is not the installed version " & InstalledVersionCEIDARSTables & ".")

        End If

        If RadioButton15.Checked Then
            listFile = Path.GetDirectoryName(ProjectPath) & "\" & ComboBox1.Text
            If LoadFaclistTable(listFile) Then Exit Sub
        End If

        If RadioButton1.Checked Then
            ' Example: ComboBox3 index 3 reads pollutantListFiles(2) plus ".pol" from the
            ' Templates folder under the application files.
            listFile = AppFilesPath() & "\Templates\" & pollutantListFiles(ComboBox3.SelectedIndex - 1) & ".pol"
            If LoadPollistTable(listFile) Then Exit Sub
        End If

        If RadioButton12.Checked Then
            listFile = Path.GetDirectoryName(ProjectPath) & "\" & ComboBox2.Text
            If LoadPollistTable(listFile) Then Exit Sub
        End If

        DoEmissionReport()

    End Sub

    ''' <summary>
    ''' Rebuilds POLLIST from a pollutant list file whose first line must be "POLLUTANT" and whose
    ''' next two lines are skipped. Each remaining line adds one row holding a sequential id and the
    ''' numeric first pipe field. It returns False on success and True on a bad header or any
    ''' exception.
    ''' </summary>
    Public Function LoadPollistTable(ByVal filename As String) As Boolean

        Dim pollistfile As StreamReader = Nothing
        Dim cn As OleDbConnection = Nothing
        Try
            pollistfile = New StreamReader(filename)
            Dim tmpstr As String
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim cmd As OleDbCommand
            Dim CmdStr As String
            Dim tempArray() As String
            Dim pid As Integer

            tmpstr = pollistfile.ReadLine
            If tmpstr <> "POLLUTANT" Then
                MsgBox("The pollutant list file " & filename & " you chose does not have a valid list type.", MsgBoxStyle.Exclamation, Nothing)
                ' The connection has not been opened yet, so only the reader needs closing here.
                pollistfile.Close()
                Return True
            End If

            pollistfile.ReadLine()
            pollistfile.ReadLine()
            cmd = New OleDbCommand
            ' The table is emptied before any data row is read, so a failure partway through the
            ' file leaves only the rows inserted so far.
            CmdStr = "DELETE * FROM POLLIST"
            cmd.CommandText = CmdStr
            cmd.Connection = cn
            cn.Open()
            cmd.ExecuteNonQuery()

            tmpstr = pollistfile.ReadLine
            pid = 1
            Do While tmpstr IsNot Nothing
                tempArray = Split(tmpstr, "|")
                CmdStr = "INSERT INTO POLLIST VALUES ("
                ' Example: data lines "101|…" and "205|…" insert (1, 101) and (2, 205); the id is
                ' written into the SQL text and the pollutant number is bound as a parameter.
                CmdStr = CmdStr + pid.ToString + ", "
                CmdStr = CmdStr + "?)"
                cmd.CommandText = CmdStr
                ' The command is reused for every row, so the previous row's parameter is cleared
                ' before the new one is added.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", CDbl(tempArray(0)))
                cmd.ExecuteNonQuery()
                tmpstr = pollistfile.ReadLine
                pid = pid + 1
            Loop
            pollistfile.Close()
            cn.Close()
            Return False
        Catch ex As Exception
            MsgBox("Populating pollist table failed: " & ex.ToString)
            If pollistfile IsNot Nothing Then pollistfile.Close()
            If cn IsNot Nothing Then cn.Close()
            Return True
        End Try

    End Function

End Class
