' Builds a plain-text quality-assurance report over the project's Jet database, and a facility
' check grid, from the choices on one form. The user picks a scope: a facility list file, one
' facility, or one year. The user then ticks any of eight report sections. DoQAReport writes a
' preamble into the form-level RichTextBox rtb and calls each ticked Report method in a fixed
' order. Each Report method builds its SQL from the same scope controls, runs it once to count
' rows for the progress bar, then runs it again to write padded lines through Outtext. The
' finished buffer is saved to a temporary report file, and scope text is passed through SqlNumber
' or SqlText before it goes into any SQL.
Imports System.IO
Imports System.Data.OleDb
Imports System.Globalization

Public Class QAReport
    ''' <summary>
    ''' Off-screen text buffer for the whole report. Outtext and DashedLine append to it, and
    ''' DoQAReport resets, formats and saves it on each run.
    ''' </summary>
    Dim rtb As New RichTextBox
    ''' <summary>
    ''' Turns list mode on or off by enabling or disabling the list combo and both list buttons. The
    ''' year combo is disabled first in every case, so only RadioButton5_CheckedChanged turns it
    ''' back on.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton15.CheckedChanged
        Dim ss As String
        ComboBox5.Enabled = False

        If RadioButton15.Checked = True Then
            ComboBox1.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True

            ' When a real list is already named, the text goes to the placeholder at index 0 and
            ' then back. Assigning the same Text again would not raise TextChanged, so this detour
            ' makes ComboBox1_TextChanged run again now that list mode is on, reloading the list's
            ' table and years.
            If ComboBox1.Text <> "Select a List" Then
                ss = ComboBox1.Text
                ComboBox1.SelectedIndex = 0
                ComboBox1.Text = ss
            End If
        Else
            ComboBox1.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Years are loaded first. loadCombobox1 must run before SelectedIndex is set to 0, because the
    ''' placeholder it adds is the only item that index can refer to.
    ''' </summary>
    Private Sub QAReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateAllYears()
        loadCombobox1()
        ComboBox1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills ComboBox1 from the comma-separated CLists value, with the placeholder always at index
    ''' 0; the rest of the form treats index 0 as no list chosen. Items are appended, so a caller
    ''' that reloads must clear the combo first, as Button2_Click does.
    ''' </summary>
    Private Sub loadCombobox1()
        Dim ii As Integer

        ' An empty CLists splits into one empty item, which the check below skips. EndsWith is
        ' case-sensitive here, so 'a.fac,,b.txt,c.FAC' adds only 'a.fac'.
        Dim s() As String = Split(GlobalVariables.CLists, ",")
        Dim a As String
        ComboBox1.Items.Add("Select a List") 'Add as first item

        For ii = 0 To s.Length - 1
            a = s(ii)
            If a <> "" Then
                If a.EndsWith(".fac") Then
                    ComboBox1.Items.Add(a)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lets the user browse for a list through SelectList. The sentinel 'None' means the dialog was
    ''' cancelled or the copy was declined, and the combo is left untouched. DropDown style lets the
    ''' combo show a name that is not yet among its items.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ss As String
        ss = SelectList()
        If ss <> "None" Then
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
            ComboBox1.Text = ss
        End If
    End Sub

    ''' <summary>
    ''' Opens the list editor, either for a new list or for the file named in the combo, resolved
    ''' against the project folder. After the editor closes, the items are rebuilt from CLists so a
    ''' list saved in the editor can appear. The typed text is saved and put back because
    ''' Items.Clear wipes it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ListForm As New ListPage
        Dim ss As String

        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown

        ' Both the placeholder and the literal 'NewList' start a blank list, and the editor's save
        ' menu item is disabled for that case.
        If ComboBox1.Text = "Select a List" Or ComboBox1.Text = "NewList" Then
            ListForm.SetListName("NewList")
            ListForm.Text = "NewList"
            ListForm.SetNewList(True)
            ListForm.SaveToolStripMenuItem.Enabled = False
        Else
            ListForm.SetListName(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + ComboBox1.Text)
            ListForm.Text = ComboBox1.Text
            ListForm.SetNewList(False)
        End If

        ' The combo takes the editor's caption before the dialog opens, so for a new list it reads
        ' 'NewList' while the editor is up.
        ComboBox1.Text = ListForm.Text
        ListForm.SetListType("FAC")
        ListForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        ListForm.StartPosition = FormStartPosition.CenterScreen
        ' If showing the editor throws, the message is shown and the method returns before the
        ' combo is rebuilt, so its items stay as they were.
        Try
            ListForm.ShowDialog()
        Catch ex As Exception
            Dim errStr As String

            errStr = "Can't load the chosen list file.  Make sure the file format is compatible with the current version of HARP."

            MsgBox(errStr, MsgBoxStyle.Critical, "Fatal Error")
            Return
        End Try

        ss = ComboBox1.Text
        ComboBox1.Items.Clear()
        loadCombobox1()
        ComboBox1.Text = ss
    End Sub

    ''' <summary>
    ''' Returns the bare file name of the chosen list. It returns 'None' when the dialog is
    ''' cancelled, the file cannot be opened, or the user declines both the overwrite prompt and the
    ''' reuse prompt. The opened-files text under AppFilesPath is opened before the dialog appears,
    ''' so that file must exist even when the user cancels; every exit path closes it.
    ''' </summary>
    Public Function SelectList() As String
        Dim strmReader As System.IO.Stream
        Dim openFileDiag1 As New OpenFileDialog
        Dim TextLine1 As String
        Dim FileReader2 As New StreamReader(GlobalFunctions.AppFilesPath + "\HARPEIDzlist.txt")
        openFileDiag1.InitialDirectory = Path.GetDirectoryName(GlobalVariables.ProjectPath)
        openFileDiag1.Filter = "All Files (*.*)|*.*"

        openFileDiag1.FilterIndex = 2
        openFileDiag1.RestoreDirectory = True

        If openFileDiag1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            strmReader = openFileDiag1.OpenFile()
            If strmReader IsNot Nothing Then

                ' Each line is compared with the full path of the chosen file. A match returns at
                ' once, with no copy and no change to the project tree. The loop ends when
                ' ReadLine returns Nothing at end of file.
                Do
                    TextLine1 = FileReader2.ReadLine()
                    If TextLine1 = openFileDiag1.FileName Then 'file selected is in the list of opened files
                        FileReader2.Close()
                        strmReader.Close()
                        SelectList = Path.GetFileName(openFileDiag1.FileName)
                        Return SelectList
                    End If
                Loop Until TextLine1 Is Nothing

                'make a copy of the file to the project directory
                If Not ChckIfFileSavedtoProjectDirectory(openFileDiag1.FileName) Then
                    ' The chosen file is copied into the project folder under its own name. If a
                    ' file of that name is already there, Yes deletes and replaces it. No leads to
                    ' a second prompt about using the existing copy, and a second No abandons the
                    ' selection with 'None'.
                    MsgBox("A copy of the file will be added to your project directory", MsgBoxStyle.OkOnly, "Copying File to Project Folder")
                    If FileExists(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName)) Then
                        If MsgBox(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName) + " already exists." + vbCr + "Do you want to replace it?", MsgBoxStyle.YesNo, "Copy File") = MsgBoxResult.Yes Then
                            FileSystem.Kill(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName))
                            File.Copy(openFileDiag1.FileName, Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName))
                        Else
                            If MsgBox("Select the list already in the project folder: " + Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName) + "?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then
                                FileReader2.Close()
                                strmReader.Close()
                                SelectList = "None"
                                Return SelectList
                            End If
                        End If
                    Else
                        File.Copy(openFileDiag1.FileName, Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + Path.GetFileName(openFileDiag1.FileName))
                    End If
                End If

                ' A file not yet registered in the project gets a child node under the fifth root
                ' node of the main tree view, with image index 4 for both states. The node just
                ' added is addressed by the node count minus one. FixArray and CreateListFile then
                ' record the new list, after both readers are closed.
                If ChkIfFileExistsInProject(openFileDiag1.FileName) = False Then
                    GlobalForms.FMain.TreeViewProjectView.Nodes(4).Nodes.Add(Path.GetFileName(openFileDiag1.FileName))
                    GlobalForms.FMain.TreeViewProjectView.Nodes(4).Nodes(GlobalForms.FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).ImageIndex = 4
                    GlobalForms.FMain.TreeViewProjectView.Nodes(4).Nodes(GlobalForms.FMain.TreeViewProjectView.Nodes(4).GetNodeCount(True) - 1).SelectedImageIndex = 4
                    GlobalForms.FMain.TreeViewProjectView.Nodes(4).Expand()
                    FixArray("LIST", True, openFileDiag1.FileName)
                    strmReader.Close()
                    FileReader2.Close()
                    CreateListFile()

                End If
                strmReader.Close()
                FileReader2.Close()

                ' Only the name is returned. Button1_Click shows it in the combo, and later code
                ' joins it onto the project folder when the list is loaded.
                SelectList = Path.GetFileName(openFileDiag1.FileName)
                Return SelectList
            Else
                FileReader2.Close()
                SelectList = "None"
                Return SelectList
            End If
        Else
            FileReader2.Close()
            SelectList = "None"
            Return SelectList
        End If
    End Function

    ''' <summary>
    ''' In single-facility mode the selection dialog is set up for this report's single-facility
    ''' target and shown modally. A non-empty TextBox3 afterwards is taken as a chosen facility, and
    ''' the year combo is filled from that facility's rows. Unchecking disables the box.
    ''' </summary>
    Private Sub RadioButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.Click
        Dim CTRLForm As New SelectForm
        If RadioButton18.Checked = True Then
            TextBox3.Enabled = True

            CTRLForm.FormSettings(SelectForm.TrgtCntrl.SingleFacilityForQAReport, SelectForm.FormTyp.FacilityList, "Select Facility", "Select Facility", False, True)
            CTRLForm.ShowDialog()

            If TextBox3.Text <> "" Then 'The user has selected a facility
                PopulateYear2()
            End If
        Else
            TextBox3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with the distinct years found in faclist (list mode) or facility
    ''' (single-facility mode), excluding facid 0. The result is inverted relative to success: False
    ''' when the combo was filled, True after an error was shown. Callers such as
    ''' ComboBox1_TextChanged ignore it.
    ''' </summary>
    Function PopulateYear2() As Boolean
        Try
            Dim Reader As OleDbDataReader
            'Create the Connection and Command objects.
            Dim conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            Dim comm = New OleDbCommand
            Dim s() As String
            Dim sqlstr As String

            sqlstr = "SELECT YEAR FROM "
            If RadioButton15.Checked Then
                sqlstr &= "faclist "
            End If
            If RadioButton18.Checked Then
                sqlstr &= "facility "
            End If

            sqlstr &= "Where "
            sqlstr &= "facid <> 0 "
            If RadioButton18.Checked Then
                ' TextBox3 holds pipe-separated fields. Fields 0, 2, 3 and 4 supply facid, co, ab
                ' and dis here; numbers pass through SqlNumber and text through SqlText so each
                ' value stays inside its literal.
                s = Split(TextBox3.Text, "|")
                sqlstr &= "and facid = " & SqlNumber(s(0)) & " and "
                sqlstr &= "co = " & SqlNumber(s(2)) & " and "
                sqlstr &= "ab = '" & SqlText(s(3)) & "' and "
                sqlstr &= "dis = '" & SqlText(s(4)) & "'"
            End If
            ' GROUP BY collapses repeated years and ORDER BY sorts them, so rows for 2019, 2018
            ' and 2019 give the items 2018 and 2019.
            sqlstr &= "GROUP BY YEAR ORDER BY YEAR"
            comm.CommandText = sqlstr
            comm.Connection = conn

            ' Open the data connection.
            comm.Connection.Open()

            ComboBox5.Items.Clear()
            'Get an OleDbDataReader by executing the command.
            Reader = comm.ExecuteReader
            While Reader.Read
                Dim YearField As String
                'Get field values using the Reader.Item("field_name") syntax. 
                YearField = Reader("YEAR").ToString
                'Add the current year to the list box.
                ComboBox5.Items.Add(YearField)
            End While
            Reader.Close()
            conn.Close()
            ' With no rows this assignment throws, and the Catch turns that into the error message
            ' and a True result.
            ComboBox5.SelectedIndex = 0

            Return False

        Catch ex As Exception
            MsgBox("Failed retrieving years: " & ex.ToString)
            Return True
        End Try

    End Function


    ''' <summary>
    ''' Returns False only when the chosen scope has nothing picked: single-facility mode with an
    ''' empty TextBox3, or list mode still showing the placeholder. Year mode and any other state
    ''' return True, so the year itself is checked separately by Button3_Click.
    ''' </summary>
    Function FacilitySelected() As Boolean
        If RadioButton18.Checked = True Then
            If TextBox3.Text = "" Then
                Return False
            End If
        Else
            If RadioButton15.Checked = True Then
                If ComboBox1.Text = "Select a List" Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Checks run in order, and the first failure stops the run: a year in year mode, then a
    ''' facility scope. The utility-database name check only warns, and the report continues. In
    ''' list mode the list file is loaded into the faclist table first, and a True result from
    ''' LoadFaclistTable stops the run before any output is built.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '---Make sure parameters are set correctly---
        If (RadioButton5.Checked And ComboBox5.Text = "") Then
            MsgBox("A year must be selected.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If (FacilitySelected() = False) Then
            MsgBox("Please select facilities for the Q/A report.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If (Path.GetFileName(GlobalVariables.CCEIDARSUtilityTables) <> GlobalVariables.InstalledVersionCEIDARSTables) Then
            MsgBox("This report is based on CEIDARS database version " + Path.GetFileName(GlobalVariables.CCEIDARSUtilityTables) + ", which is not the installed version " + GlobalVariables.InstalledVersionCEIDARSTables + ".", MsgBoxStyle.OkOnly)
        End If

        If (RadioButton15.Checked) Then
            If (LoadFaclistTable(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + ComboBox1.Text) = True) Then
                Exit Sub
            End If
        End If

        DoQAReport()
    End Sub

    ''' <summary>
    ''' Every report line goes through here and is appended to rtb with a CRLF. An empty argument
    ''' gives a blank line.
    ''' </summary>
    Sub Outtext(ByVal x As String)
        rtb.Text &= x + vbCrLf
    End Sub

    ''' <summary>
    ''' The loop runs from 0 to 144, so the rule is 145 dashes long, wide enough for the widest
    ''' section's columns.
    ''' </summary>
    Sub DashedLine()
        Dim i As Integer
        Dim s As String

        s = ""
        For i = 0 To 144
            s &= "-"
        Next
        rtb.Text &= s + vbCrLf
    End Sub

    ''' <summary>
    ''' Relies on VB's implicit String-to-Single conversion, which uses the current culture and
    ''' throws on text that is not a number. Callers pass database values, which are converted to
    ''' String on the way in.
    ''' </summary>
    Function GetNumberField(ByVal x As String) As Single
        Return x
    End Function

    ''' <summary>
    ''' Turns text into a number that can go straight into SQL. Val keeps only the leading numeric
    ''' part and gives 0 when there is none. The invariant culture forces '.' as the decimal point.
    ''' For example, '12abc' gives '12', '' gives '0', and '3.5' gives '3.5' under any locale.
    ''' </summary>
    Private Function SqlNumber(ByVal x As String) As String
        Return Val(x).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal; O'Hara becomes
    ''' O''Hara.
    ''' </summary>
    Private Function SqlText(ByVal x As String) As String
        Return Replace(x, "'", "''")
    End Function

    ''' <summary>
    ''' Applies SqlNumber to each comma-separated item. '2018, 2019x' gives '2018,2019', and an
    ''' empty string gives '0', so the IN list built from it is never empty.
    ''' </summary>
    Private Function SqlNumberList(ByVal x As String) As String
        Dim parts() As String = Split(x, ",")
        For k As Integer = 0 To parts.Length - 1
            parts(k) = SqlNumber(parts(k))
        Next
        Return Join(parts, ",")
    End Function

    ''' <summary>
    ''' Writes the process and temporal section. Each process row in scope is checked against eight
    ''' rules, and only rows failing at least one rule are printed, grouped under a facility block.
    ''' The query joins facility, process and the scc table of the utility database, which Jet
    ''' reaches through the bracketed file path. The rows are read twice: once to size the progress
    ''' bar, once to check and print.
    ''' </summary>
    Sub ReportProcessCheck()
        ' Column widths by position, used by FormatTextRight to right-align each cell; index 0 is
        ' not used.
        Dim RepFields(16) As Integer
        Dim i As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim SQL1 As String
        Dim FL() As String
        Dim HDR1, HDR2, RepHDR, hdr3 As String
        Dim icount As Integer
        Dim utmzone As Single
        Dim ProcErr As Integer
        Dim ckval As Single = 2.0
        Dim hpdy, dpwk, wpyr As Integer
        Dim sumemis As Double
        Dim progcount2 As Integer

        RepFields(1) = 8 'Facility ID
        RepFields(2) = 15 'Facility Name
        RepFields(3) = 10 'UTM E
        RepFields(4) = 10 'UTM N
        RepFields(5) = 8 'UTM zone
        RepFields(6) = 6 'Device
        RepFields(7) = 6 'Process
        RepFields(8) = 8 'Release
        RepFields(9) = 15 'Process
        RepFields(10) = 15 'Process
        RepFields(11) = 10 'Process
        RepFields(12) = 10 'Process
        RepFields(13) = 6 'Process
        RepFields(14) = 6 'Process
        RepFields(15) = 6 'Process
        RepFields(16) = 10 'Process

        ' HDR1 heads each facility block and is printed with that facility's first flagged row.
        ' HDR2, hdr3 and RepHDR are the three stacked headings printed once above all rows, and
        ' RepHDR is then reused as the row buffer.
        HDR1 = "  " & FormatTextRight("FAC ID", RepFields(1))
        HDR1 &= "  " & FormatTextRight("FAC NAME", RepFields(2))
        HDR1 &= "  " & FormatTextRight("UTM EAST", RepFields(3))
        HDR1 &= "  " & FormatTextRight("UTM NORTH", RepFields(4))
        HDR1 &= "  " & FormatTextRight("UTM ZONE", RepFields(5))
        HDR1 &= "  " & FormatTextRight("COUNTY", 15)
        HDR1 &= "  " & FormatTextRight("AIR BASIN", 15)
        HDR1 &= "  " & FormatTextRight("DISTRICT", 15)

        HDR2 = "  " & FormatTextRight("", RepFields(6))
        HDR2 &= "  " & FormatTextRight("", RepFields(6))
        HDR2 &= "  " & FormatTextRight("", RepFields(7))
        HDR2 &= "  " & FormatTextRight("", RepFields(8))
        HDR2 &= "  " & FormatTextRight("", RepFields(9))
        HDR2 &= "  " & FormatTextRight("", RepFields(10))
        HDR2 &= "  " & FormatTextRight("ANNUAL", RepFields(11))
        HDR2 &= "  " & FormatTextRight("MAX HRLY", RepFields(12))
        HDR2 &= "  " & FormatTextRight("HRS", RepFields(13))
        HDR2 &= "  " & FormatTextRight("DAYS", RepFields(14))
        HDR2 &= "  " & FormatTextRight("WKS", RepFields(15))
        HDR2 &= "  " & FormatTextRight("SUM OF", RepFields(16))

        hdr3 = "  " & FormatTextRight("DEVICE", RepFields(6))
        hdr3 &= "  " & FormatTextRight("PROC", RepFields(6))
        hdr3 &= "  " & FormatTextRight("RLS", RepFields(7))
        hdr3 &= "  " & FormatTextRight("", RepFields(8))
        hdr3 &= "  " & FormatTextRight("PROCESS", RepFields(9))
        hdr3 &= "  " & FormatTextRight("SCC", RepFields(10))
        hdr3 &= "  " & FormatTextRight("PROCESS", RepFields(11))
        hdr3 &= "  " & FormatTextRight("PROCESS", RepFields(12))
        hdr3 &= "  " & FormatTextRight("PER", RepFields(13))
        hdr3 &= "  " & FormatTextRight("PER", RepFields(14))
        hdr3 &= "  " & FormatTextRight("PER", RepFields(15))
        hdr3 &= "  " & FormatTextRight("MONTHLY", RepFields(16))

        RepHDR = "  " & FormatTextRight("ID", RepFields(6))
        RepHDR &= "  " & FormatTextRight("ID", RepFields(6))
        RepHDR &= "  " & FormatTextRight("ID", RepFields(7))
        RepHDR &= "  " & FormatTextRight("SCC", RepFields(8))
        RepHDR &= "  " & FormatTextRight("DESCRIPTION", RepFields(9))
        RepHDR &= "  " & FormatTextRight("UNITS", RepFields(10))
        RepHDR &= "  " & FormatTextRight("RATE", RepFields(11))
        RepHDR &= "  " & FormatTextRight("RATE", RepFields(12))
        RepHDR &= "  " & FormatTextRight("DAY", RepFields(13))
        RepHDR &= "  " & FormatTextRight("WEEK", RepFields(14))
        RepHDR &= "  " & FormatTextRight("YEAR", RepFields(15))
        RepHDR &= "  " & FormatTextRight("ACTIVITY", RepFields(16))
        RepHDR &= "  ERRORS"
        progcount2 = 0

        SQL1 = "select * from facility,process,[" + GlobalVariables.CCEIDARSUtilityTables + "].scc "
        ' Each scope branch opens the WHERE clause and leaves a trailing 'and ' so the fixed join
        ' conditions below can complete it. List mode adds faclist and matches all five key
        ' columns. Single-facility mode matches TextBox3 fields 0, 2, 3, 4 and 5. Year mode
        ' filters on ComboBox5.
        If RadioButton15.Checked = True Then
            SQL1 &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            FL = Split(TextBox3.Text, "|")
            SQL1 &= " where "
            SQL1 &= "facility.facid = " & SqlNumber(FL(0)) & " and "
            SQL1 &= "facility.co = " & SqlNumber(FL(2)) & " and "
            SQL1 &= "facility.ab = '" & SqlText(FL(3)) & "' and "
            SQL1 &= "facility.dis = '" & SqlText(FL(4)) & "' and "
            SQL1 &= "facility.year = " & SqlNumber(FL(5)) & " and "
        End If
        If RadioButton15.Checked = True Then
            SQL1 &= " Where "
            SQL1 &= "facility.facid=faclist.facid and "
            SQL1 &= "facility.co=faclist.co and "
            SQL1 &= "facility.ab=faclist.ab and "
            SQL1 &= "facility.dis = faclist.dis and "
            SQL1 &= "facility.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            SQL1 &= " where "
            SQL1 &= " facility.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        SQL1 &= " facility.facid<>0 and "
        SQL1 &= " facility.facid=process.facid "
        SQL1 &= " and facility.co=process.co "
        SQL1 &= " and facility.ab=process.ab "
        SQL1 &= " and facility.dis=process.dis "
        SQL1 &= " and facility.year=process.year "
        SQL1 &= " and process.scc=scc.scc "
        ' Rows are ordered by location, facility, device and process so each facility's rows
        ' arrive together for the block logic below. RadioButton17 or RadioButton16 adds a leading
        ' sort by facid or by name.
        SQL1 &= "Order By "
        If RadioButton17.Checked = True Then
            SQL1 &= "facility.facid, "
        End If
        If RadioButton16.Checked = True Then
            SQL1 &= "facility.fname, "
        End If
        SQL1 &= "process.co,"
        SQL1 &= "process.ab,"
        SQL1 &= "process.dis,"
        SQL1 &= "process.facid,"
        SQL1 &= "process.dev,"
        SQL1 &= "process.proid"


        Dim conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        Dim conn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables)
        conn.Open()
        conn2.Open()

        Command = New OleDbCommand
        Command.Connection = conn

        Command.CommandText = SQL1

        Dim CurrentFacid As Long = 0
        Dim FacilityPC As Long
        Dim CurrentProcessPC As Long = -1
        Dim errcount As Integer
        ' err is indexed 1 to 8 to match the printed error codes; element 0 is not used.
        Dim err(8)

        errcount = 0

        ' The legend numbers match the err indexes set in the loop and the digits printed in the
        ' ERRORS column.
        Outtext("Process and Temporal Data Q/A Report")
        Outtext(Date.Now.ToString())
        Outtext("")
        DashedLine()
        Outtext("Error Codes:")
        Outtext("1 - Facility UTM or UTM zone may be missing or out of range")
        Outtext("2 - Annual process rate blank or zero")
        Outtext("3 - Max. hourly process rate blank or zero")
        Outtext("4 - Hours per day may be invalid")
        Outtext("5 - Days per week may be invalid")
        Outtext("6 - Weeks per year may be invalid")
        Outtext("7 - Max hourly process rate may be inconsistent with operating cycle")
        Outtext("8 - Monthly throughput may be incorrect or missing")
        DashedLine()
        Outtext("")
        Outtext("")
        Outtext(HDR2)

        Outtext(hdr3)
        Outtext(RepHDR)
        DashedLine()
        Reader = Command.ExecuteReader
        ' An empty result still produces a complete section: a message, blank lines and a form
        ' feed, after which both connections are closed.
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            conn2.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If

        ' This first pass only counts rows, so the progress bar maximum is known before the second
        ' ExecuteReader repeats the same query.
        icount = 0
        Do While Reader.Read
            icount += 1
        Loop
        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Process and Temporal Data Q/A Report..."
        Me.Refresh()

        Reader = Command.ExecuteReader
        Do While Reader.Read
            ' The bar is set before the counter grows, so it runs from 0 to one less than the row
            ' count and never exceeds Maximum.
            ProgressBar1.Value = progcount2
            progcount2 += 1
            ProcErr = 0
            ' Flags are cleared for each row. ProcErr becomes -1 when any rule fails, and that
            ' decides whether the row is printed.
            For i = 1 To 8
                err(i) = False
            Next
            errcount += 1 'count the records, not just the errors
            ' Columns present in more than one joined table are read by table-qualified name, such
            ' as process.facid. When facid changes, the block counter resets, so the next flagged
            ' row opens a new facility block. A row with the same facid in another location
            ' continues the current block.
            FacilityPC = Reader("process.facid")
            If FacilityPC <> CurrentProcessPC Then
                CurrentProcessPC = FacilityPC
                CurrentFacid = 0
            End If


            ' Code 1 fails on a missing X, Y or zone value. Otherwise both coordinates must lie
            ' within the bounds looked up for the facility's co, ab, dis and zone. With easting
            ' bounds of 300000 to 400000, for example, an Xwork of 450000 fails.
            If IsDBNull(Reader("Xwork")) Or IsDBNull(Reader("Ywork")) Or IsDBNull(Reader("UTMZONE")) Then
                err(1) = True
                ProcErr = -1
            Else
                If IsDBNull(Reader("utmzone")) Then
                    utmzone = 0
                Else
                    utmzone = CSng(Reader("utmzone"))
                End If
                Dim curfaccty As Single = Reader("facility.co")
                Dim curfacdis As String = Reader("facility.dis")
                Dim curfacab As String = Reader("facility.ab")
                Dim UTME1 As Single = GetUTMEMin(curfaccty, curfacab, curfacdis, utmzone)
                Dim UTME2 As Single = GetUTMEMax(curfaccty, curfacab, curfacdis, utmzone)
                Dim UTMN1 As Single = GetUTMNMin(curfaccty, curfacab, curfacdis, utmzone)
                Dim UTMN2 As Single = GetUTMNMax(curfaccty, curfacab, curfacdis, utmzone)
                If (Reader("xwork") > UTME2 Or Reader("xwork") < UTME1) Then
                    err(1) = True
                    ProcErr = -1
                End If
                If (Reader("ywork") > UTMN2 Or Reader("ywork") < UTMN1) Then
                    err(1) = True
                    ProcErr = -1
                End If
            End If
            ' Codes 2 and 3 require the annual rate and the maximum hourly rate to be present and
            ' above zero.
            If IsDBNull(Reader("pr")) Then
                err(2) = True
                ProcErr = -1
            ElseIf Reader("pr") <= 0 Then
                err(2) = True
                ProcErr = -1
            End If

            If IsDBNull(Reader("maxhr_pr")) Then
                err(3) = True
                ProcErr = -1
            ElseIf Reader("maxhr_pr") <= 0 Then
                err(3) = True
                ProcErr = -1
            End If

            'check temporal data
            If Not IsDBNull(Reader("pr")) Then 'we have an annual throughput
                ' With a nonzero annual rate, hpdy must be 1 to 55, wpyr must be 1 to 52, and dpwk
                ' must be 1 to 7 or 20 to 23. A dpwk of 10 sets code 5, while 21 passes. A
                ' negative rate also takes this branch, because only zero is excluded.
                If Reader("pr") <> 0 Then 'make sure we aren't dividing by zero
                    If IsDBNull(Reader("hpdy")) Then
                        ProcErr = -1
                        err(4) = True
                    Else
                        hpdy = Reader("hpdy")
                        If hpdy < 1 Or hpdy > 55 Then
                            ProcErr = -1
                            err(4) = True
                        End If
                    End If
                    If IsDBNull(Reader("dpwk")) Then
                        ProcErr = -1
                        err(5) = True
                    Else
                        dpwk = Reader("dpwk")
                        If dpwk < 1 Or dpwk > 23 Or (dpwk > 7 And dpwk < 20) Then
                            ProcErr = -1
                            err(5) = True
                        End If
                    End If
                    If IsDBNull(Reader("wpyr")) Then
                        ProcErr = -1
                        err(6) = True
                    Else
                        wpyr = Reader("wpyr")
                        If wpyr < 1 Or wpyr > 52 Then
                            ProcErr = -1
                            err(6) = True
                        End If
                    End If
                End If
            Else 'no annual throughput
                ' Without an annual rate, the temporal fields only need to be present and nonzero,
                ' so any nonzero value passes, negatives included.
                If IsDBNull(Reader("hpdy")) Then
                    ProcErr = -1
                    err(4) = True
                ElseIf Reader("hpdy") = 0 Then
                    ProcErr = -1
                    err(4) = True
                End If
                If IsDBNull(Reader("dpwk")) Then
                    ProcErr = -1
                    err(5) = True
                ElseIf Reader("dpwk") = 0 Then
                    ProcErr = -1
                    err(5) = True
                End If
                If IsDBNull(Reader("wpyr")) Then
                    ProcErr = -1
                    err(6) = True
                ElseIf Reader("wpyr") = 0 Then
                    ProcErr = -1
                    err(6) = True
                End If
            End If

            'check yearly vs hourly rates
            If Not IsDBNull(Reader("maxhr_pr")) And Not IsDBNull(Reader("pr")) Then
                ' Code 7 compares the hourly maximum with ckval (2.0) times the annual rate. An
                ' annual rate of 100 with an hourly maximum of 250 fails, because 250 > 200.
                If Reader("maxhr_pr") > (ckval * Reader("pr")) Then
                    ProcErr = -1
                    err(7) = True
                End If
            End If
            'check monthly data
            sumemis = 0
            ' The twelve monthly values are summed, with missing months counted as 0. Code 8 fails
            ' when the total is more than 1 away from 100, so a sum of 98.5 fails and 99.2 passes.
            If Not IsDBNull(Reader("JANT")) Then sumemis += GetNumberField(Reader("JANT"))
            If Not IsDBNull(Reader("FEBT")) Then sumemis += GetNumberField(Reader("FEBT"))
            If Not IsDBNull(Reader("MART")) Then sumemis += GetNumberField(Reader("MART"))
            If Not IsDBNull(Reader("APRT")) Then sumemis += GetNumberField(Reader("APRT"))
            If Not IsDBNull(Reader("MAYT")) Then sumemis += GetNumberField(Reader("MAYT"))
            If Not IsDBNull(Reader("JUNT")) Then sumemis += GetNumberField(Reader("JUNT"))
            If Not IsDBNull(Reader("JULT")) Then sumemis += GetNumberField(Reader("JULT"))
            If Not IsDBNull(Reader("AUGT")) Then sumemis += GetNumberField(Reader("AUGT"))
            If Not IsDBNull(Reader("SEPT")) Then sumemis += GetNumberField(Reader("SEPT"))
            If Not IsDBNull(Reader("OCTT")) Then sumemis += GetNumberField(Reader("OCTT"))
            If Not IsDBNull(Reader("NOVT")) Then sumemis += GetNumberField(Reader("NOVT"))
            If Not IsDBNull(Reader("DECT")) Then sumemis += GetNumberField(Reader("DECT"))

            If Math.Abs(sumemis - 100) > 1 Then
                ProcErr = -1
                err(8) = True
            End If

            'Write the error
            If ProcErr <> 0 Then
                ' CurrentFacid counts flagged rows within the current facility, so the facility
                ' block appears only above its first flagged row.
                icount += 1
                CurrentFacid += 1
                If CurrentFacid = 1 Then
                    SQL1 = "co=" & Reader("facility.co") & " and ab='" & Reader("facility.ab") & "' and dis='" & Reader("facility.dis") & "'"

                    ' The name comes from faclist in list mode and from the joined row's fname
                    ' otherwise. GetCON, GetABN and GetDISN turn the co, ab and dis codes into the
                    ' names shown.
                    RepHDR = "  " & FormatTextRight("" & Reader("facility.facid"), RepFields(1))
                    If RadioButton15.Checked Then
                        RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
                    Else
                        RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
                    End If

                    Dim f_CO As String = GetCON(CInt(Reader("facility.co")))
                    Dim f_AB As String = GetABN(Reader("facility.ab"))
                    Dim f_DIS As String = GetDISN(Reader("facility.dis"))

                    RepHDR &= "  " & FormatTextRight("" & f_CO, 15)
                    RepHDR &= "  " & FormatTextRight("" & f_AB, 15)
                    RepHDR &= "  " & FormatTextRight("" & f_DIS, 15)
                    Outtext("")

                    Outtext(HDR1)
                    Outtext(RepHDR)
                    Outtext("")

                End If
                ' Each flagged row lists device, process, release, SCC, description and units. A
                ' missing rate or temporal value prints as ***.
                RepHDR = "  " & FormatTextRight("" & Reader("dev"), RepFields(6))
                RepHDR &= "  " & FormatTextRight("" & Reader("proid"), RepFields(6))
                RepHDR &= "  " & FormatTextRight("" & Reader("STK"), RepFields(7))
                RepHDR &= "  " & FormatTextRight("" & Reader("scc.scc"), RepFields(8))
                RepHDR &= "  " & FormatTextRight("" & Reader("prdesc"), RepFields(9))
                RepHDR &= "  " & FormatTextRight("" & Reader("sccun"), RepFields(10))
                If IsDBNull(Reader("pr")) Then
                    RepHDR &= "  " & FormatTextRight("***", RepFields(11))
                Else
                    RepHDR &= "  " & FormatEMSRight(Reader("pr"), RepFields(11))
                End If
                If IsDBNull(Reader("maxhr_pr")) Then
                    RepHDR &= "  " & FormatTextRight("***", RepFields(12))
                Else
                    RepHDR &= "  " & FormatEMSRight(Reader("maxhr_pr"), RepFields(12))
                End If
                If IsDBNull(Reader("HPDY")) Then
                    RepHDR &= "  " & FormatTextRight("***", RepFields(13))
                Else
                    RepHDR &= "  " & FormatDoubleRight(Reader("HPDY"), RepFields(13), "0")
                End If
                If IsDBNull(Reader("DPWK")) Then
                    RepHDR &= "  " & FormatTextRight("***", RepFields(14))
                Else
                    RepHDR &= "  " & FormatDoubleRight(Reader("DPWK"), RepFields(14), "0")
                End If
                If IsDBNull(Reader("WPYR")) Then
                    RepHDR &= "  " & FormatTextRight("***", RepFields(15))
                Else
                    RepHDR &= "  " & FormatDoubleRight(Reader("WPYR"), RepFields(15), "0")
                End If
                ' The monthly sum is shown divided by 100 to three places, so a sum of 98.5 prints
                ' as 0.985.
                RepHDR &= "  " & FormatTextRight(Format((sumemis / 100), "0.000"), RepFields(16))
                ' The ERRORS column shows the code digit for each failed rule and a dot otherwise.
                ' If codes 2 and 5 fail, the column reads . 2 . . 5 . . . with single spaces
                ' between the marks.
                RepHDR &= " "
                For i = 1 To 8
                    If err(i) = True Then
                        RepHDR &= Format(i, " 0")
                    Else
                        RepHDR &= " ."
                    End If
                Next

                Outtext(RepHDR)
            End If

        Loop

        ' This section runs last in DoQAReport, and its normal end writes two blank lines before
        ' both connections are closed.
        Outtext("")
        Outtext("")
        Reader.Close()
        conn.Close()
        conn2.Close()

    End Sub

    ''' <summary>
    ''' Writes the stack section. Each stack row in scope, joined with its facility, is checked
    ''' against nine rules, and only failing rows are printed under a per-facility block. Like the
    ''' process section, it reads the result twice, the first time only to size the progress bar.
    ''' </summary>
    Sub ReportStackCheck()
        Dim RepFields(15) As Integer
        Dim i As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim SQL1 As String
        Dim FL() As String
        Dim HDR1, HDR2, RepHDR As String
        Dim icount As Integer
        Dim stkht, stkdiam, gv, gt, gf, qcalc As Double
        Dim StkErr As Integer
        Dim progcount2 As Integer

        RepFields(1) = 8 'Facility ID
        RepFields(2) = 15 'Facility Name
        RepFields(3) = 10 'UTM E
        RepFields(4) = 10 'UTM N
        RepFields(5) = 8 'UTM zone
        RepFields(6) = 6 'Device
        RepFields(7) = 6 'Stack
        RepFields(8) = 8 'UTME
        RepFields(9) = 8 'UTMN
        RepFields(10) = 10 'Stkdiam
        RepFields(11) = 10 'Stkwtd
        RepFields(12) = 10 'GV
        RepFields(13) = 10 'GT
        RepFields(14) = 10 'GF
        RepFields(15) = 10 'Calculated flow

        HDR1 = "  " & FormatTextRight("FAC ID", RepFields(1))
        HDR1 &= "  " & FormatTextRight("FAC NAME", RepFields(2))
        HDR1 &= "  " & FormatTextRight("UTM EAST", RepFields(3))
        HDR1 &= "  " & FormatTextRight("UTM NORTH", RepFields(4))
        HDR1 &= "  " & FormatTextRight("UTM ZONE", RepFields(5))
        HDR1 &= "  " & FormatTextRight("COUNTY", 15)
        HDR1 &= "  " & FormatTextRight("AIR BASIN", 15)
        HDR1 &= "  " & FormatTextRight("DISTRICT", 15)

        ' HDR2, RepHDR and RepHDR2 are the three heading lines printed once at the top, and HDR1
        ' is repeated above each facility block.
        HDR2 = "  " & FormatTextRight("", RepFields(6))
        HDR2 &= "  " & FormatTextRight("", RepFields(6))
        HDR2 &= "  " & FormatTextRight("", RepFields(7))
        HDR2 &= "  " & FormatTextRight("RELEASE", RepFields(8))
        HDR2 &= "  " & FormatTextRight("RELEASE", RepFields(9))
        HDR2 &= "  " & FormatTextRight("RELEASE", RepFields(10))
        HDR2 &= "  " & FormatTextRight("RELEASE", RepFields(11))
        HDR2 &= "  " & FormatTextRight("GAS", RepFields(12))
        HDR2 &= "  " & FormatTextRight("GAS", RepFields(13))
        HDR2 &= "  " & FormatTextRight("GAS FLOW", RepFields(14))
        HDR2 &= "  " & FormatTextRight("CALC. FLOW", RepFields(15))

        RepHDR = "  " & FormatTextRight("DEVICE", RepFields(6))
        RepHDR &= "  " & FormatTextRight("PROC", RepFields(6))
        RepHDR &= "  " & FormatTextRight("RLS", RepFields(7))
        RepHDR &= "  " & FormatTextRight("UTM", RepFields(8))
        RepHDR &= "  " & FormatTextRight("UTM", RepFields(9))
        RepHDR &= "  " & FormatTextRight("HEIGHT", RepFields(10))
        RepHDR &= "  " & FormatTextRight("DIAM", RepFields(11))
        RepHDR &= "  " & FormatTextRight("VEL", RepFields(12))
        RepHDR &= "  " & FormatTextRight("TEMP", RepFields(13))
        RepHDR &= "  " & FormatTextRight("RATE", RepFields(14))
        RepHDR &= "  " & FormatTextRight("RATE", RepFields(15))


        Dim RepHDR2 As String

        RepHDR2 = "  " & FormatTextRight("ID", RepFields(6))
        RepHDR2 &= "  " & FormatTextRight("ID", RepFields(6))
        RepHDR2 &= "  " & FormatTextRight("ID", RepFields(7))
        RepHDR2 &= "  " & FormatTextRight("EAST", RepFields(8))
        RepHDR2 &= "  " & FormatTextRight("NORTH", RepFields(9))
        RepHDR2 &= "  " & FormatTextRight("(FT)", RepFields(10))
        RepHDR2 &= "  " & FormatTextRight("(FT)", RepFields(11))
        RepHDR2 &= "  " & FormatTextRight("(FT/MIN)", RepFields(12))
        RepHDR2 &= "  " & FormatTextRight("(F)", RepFields(13))
        RepHDR2 &= "  " & FormatTextRight("(CU FT/MIN)", RepFields(14))
        RepHDR2 &= "  " & FormatTextRight("(CU FT/MIN)", RepFields(15))
        RepHDR2 &= "  ERRORS"

        SQL1 = "select * from facility,stack "
        ' Same scope pattern as the process section: each branch opens WHERE and leaves 'and ' for
        ' the join on facid, co, ab, dis and year. The order is fixed by location, facility and
        ' stack, with no facid or name option.
        If RadioButton15.Checked = True Then
            SQL1 &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            FL = Split(TextBox3.Text, "|")
            SQL1 &= "where "
            SQL1 &= "facility.facid = " & SqlNumber(FL(0)) & " and "
            SQL1 &= "facility.co = " & SqlNumber(FL(2)) & " and "
            SQL1 &= "facility.ab = '" & SqlText(FL(3)) & "' and "
            SQL1 &= "facility.dis = '" & SqlText(FL(4)) & "' and "
            SQL1 &= "facility.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            SQL1 &= " Where "
            SQL1 &= "facility.facid=faclist.facid and "
            SQL1 &= "facility.co=faclist.co and "
            SQL1 &= "facility.ab=faclist.ab and "
            SQL1 &= "facility.dis = faclist.dis and "
            SQL1 &= "facility.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            SQL1 &= " where "
            SQL1 &= " facility.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If

        SQL1 &= "  facility.facid=stack.facid "
        SQL1 &= " and facility.co=stack.co "
        SQL1 &= " and facility.ab=stack.ab "
        SQL1 &= " and facility.dis=stack.dis "
        SQL1 &= " and facility.year=stack.year "
        SQL1 &= " and facility.facid<>0 "
        SQL1 &= " Order By "
        SQL1 &= "stack.co,"
        SQL1 &= "stack.ab,"
        SQL1 &= "stack.dis,"
        SQL1 &= "stack.facid,"
        SQL1 &= "stack.stk"
        progcount2 = 0

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()

        Command = New OleDbCommand
        Command.Connection = conn

        Command.CommandText = SQL1

        Dim CurrentFacid As Long = 0
        Dim FacilityPC As Long
        Dim CurrentProcessPC As Long = -1
        Dim errcount As Integer
        ' err covers codes 1 to 9; element 0 is not used.
        Dim err(9)

        errcount = 0

        Outtext("Stack Data Q/A Report")
        Outtext(Date.Now)
        Outtext("")
        DashedLine()
        Outtext("Error/Warning Codes:")
        Outtext("1 - UTM coordinates are incomplete for stack and/or facility")
        Outtext("2 - Stack UTM coordinates fall outside of expected range for county/air basin/district indicated")
        Outtext("3 - Stack height (ft.) is greater than 1000 or less than 10")
        Outtext("4 - Stack diameter (ft.) is greater than 50 or less than 1")
        Outtext("5 - Stack diameter exceeds 0.4 times the stack height")
        Outtext("6 - Stack gas velocity (ft/min) is less than 30 or greater than 6000")
        Outtext("7 - Stack temperature (F) is less than 50 or greater than 2000")
        Outtext("8 - Calculated stack flow rate does not equal reported flow rate with 10% (or parameters are missing)")
        Outtext("9 - Stack is not attached to any process")
        DashedLine()
        Outtext("")
        Outtext("")
        Outtext(HDR2)

        Outtext(RepHDR)
        Outtext(RepHDR2)
        Outtext("")
        DashedLine()

        'get the number of records in this report
        icount = 0
        Reader = Command.ExecuteReader
        ' An empty result still closes the section with a message, blank lines and a form feed.
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If

        Do While Reader.Read
            icount += 1
        Loop
        Reader.Close()

        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Stack Data Q/A Report..."
        Me.Refresh()

        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            StkErr = 0
            For i = 1 To 9
                err(i) = False
            Next
            errcount += 1 'count the records, not just the errors
            ' Block grouping keys on stack.facid alone, as in the process section.
            FacilityPC = Reader("stack.facid")
            If FacilityPC <> CurrentProcessPC Then
                CurrentProcessPC = FacilityPC
                CurrentFacid = 0
            End If


            'first, count the errors
            'stack UTM zero or blank
            If IsDBNull(Reader("STACK.UTMZONE")) Or IsDBNull(Reader("sutme_NAD83")) Or IsDBNull(Reader("sutmn_NAD83")) Then
                ' Code 1 fails when the stack zone or either NAD83 coordinate is missing.
                err(1) = True
                StkErr = -1
            End If
            'stack UTM out of range for county/air basin/district
            If IsDBNull(Reader("sutme_nad83")) Or IsDBNull(Reader("sutmn_nad83")) Then
                ' Code 2 also fails on a missing coordinate. When both coordinates are present,
                ' they must fall within the bounds looked up for the stack's own co, ab, dis and
                ' zone.
                err(2) = True
                StkErr = -1
            Else 'only check UTM range if there's something there to check

                Dim lmeUTME1 As Single = GetUTMEMin(Reader("stack.co"), Reader("stack.ab"), Reader("stack.dis"), Reader("stack.utmzone"))
                Dim lmeUTME2 As Single = GetUTMEMax(Reader("stack.co"), Reader("stack.ab"), Reader("stack.dis"), Reader("stack.utmzone"))
                Dim lmeUTMN1 As Single = GetUTMNMin(Reader("stack.co"), Reader("stack.ab"), Reader("stack.dis"), Reader("stack.utmzone"))
                Dim lmeUTMN2 As Single = GetUTMNMax(Reader("stack.co"), Reader("stack.ab"), Reader("stack.dis"), Reader("stack.utmzone"))

                If (Reader("sutme_nad83") > lmeUTME2 Or Reader("sutme_nad83") < lmeUTME1) Then
                    err(2) = True
                    StkErr = -1
                End If
                If (Reader("sutmn_nad83") > lmeUTMN2 Or Reader("sutmn_nad83") < lmeUTMN1) Then
                    err(2) = True
                    StkErr = -1
                End If
            End If

            'stack height
            If IsDBNull(Reader("stkht")) Then
                ' Code 3 accepts heights from 10 to 1000 inclusive, and a missing height also
                ' fails.
                StkErr = -1
                err(3) = True
            Else
                stkht = Reader("stkht")
                If stkht > 1000 Or stkht < 10 Then
                    StkErr = -1
                    err(3) = True
                End If
            End If

            'stack diameter
            If IsDBNull(Reader("stkdiam")) Then
                ' Code 4 accepts diameters from 1 to 50 inclusive, and a missing diameter also
                ' fails.
                StkErr = -1
                err(4) = True
            Else
                stkdiam = Reader("stkdiam")
                If stkdiam > 50 Or stkdiam < 1 Then
                    StkErr = -1
                    err(4) = True
                End If
            End If

            ' Code 5 runs only when both values are present, so stkht and stkdiam hold this row's
            ' values. A height of 20 with a diameter of 9 fails, because 9 > 0.4 × 20 = 8.
            If Not IsDBNull(Reader("stkht")) And Not IsDBNull(Reader("stkdiam")) Then
                If stkdiam > (0.4 * stkht) Then
                    StkErr = -1
                    err(5) = True
                End If
            End If

            'stack gas velocity
            If IsDBNull(Reader("gv")) Then
                ' Code 6 accepts velocities from 30 to 6000 inclusive, and a missing velocity also
                ' fails.
                StkErr = -1
                err(6) = True
            Else
                gv = Reader("gv")
                If gv > 6000 Or gv < 30 Then
                    StkErr = -1
                    err(6) = True
                End If
            End If

            'stack temperature
            If IsDBNull(Reader("gt")) Then
                ' Code 7 accepts temperatures from 50 to 2000 inclusive, and a missing temperature
                ' also fails.
                StkErr = -1
                err(7) = True
            Else
                gt = Reader("gt")
                If gt > 2000 Or gt < 50 Then
                    StkErr = -1
                    err(7) = True
                End If
            End If

            'flow rate
            If Not IsDBNull(Reader("gv")) And Not IsDBNull(Reader("stkdiam")) And Not IsDBNull(Reader("gf")) Then
                ' Code 8 compares the reported flow with velocity times circular area, qcalc = gv
                ' × pi × d² / 4, with pi taken as 3.1416. For a gv of 1000 and a diameter of 2,
                ' qcalc is 3141.6. A reported 3000 differs by about 4.5% and passes, while 2500
                ' differs by about 20% and fails. A negative value fails outright, and when qcalc
                ' is 0 only a nonzero reported flow fails.
                gf = Reader("gf")
                qcalc = gv * 3.1416 * stkdiam * stkdiam / 4.0
                If gf < 0 Or qcalc < 0 Then
                    StkErr = -1
                    err(8) = True
                Else
                    If qcalc > 0 Then
                        If Math.Abs(gf - qcalc) / qcalc > 0.1 Then
                            StkErr = -1
                            err(8) = True
                        End If
                    Else
                        If gf <> 0 Then
                            StkErr = -1
                            err(8) = True
                        End If
                    End If
                End If
            Else
                ' A qcalc of -1 marks a flow that could not be computed; it prints as *** and sets
                ' no code.
                qcalc = -1
            End If

            'Write the error
            If StkErr <> 0 Then
                icount += 1
                CurrentFacid += 1
                If CurrentFacid = 1 Then
                    ' SQL1 is reused as a text buffer for the facility line. That line shows the
                    ' coordinates and zone of the facility's first flagged stack, or * for each
                    ' missing one.
                    SQL1 = "  " & FormatTextRight("" & Reader("facility.facid"), RepFields(1))
                    If RadioButton15.Checked Then
                        SQL1 &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
                    Else
                        SQL1 &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
                    End If
                    If IsDBNull(Reader("stack.xwork")) Then
                        SQL1 &= "  " & FormatTextRight("*", RepFields(3))
                    Else
                        SQL1 &= "  " & FormatTextRight("" & Reader("stack.xwork"), RepFields(3))
                    End If
                    If IsDBNull(Reader("stack.ywork")) Then
                        SQL1 &= "  " & FormatTextRight("*", RepFields(4))
                    Else
                        SQL1 &= "  " & FormatTextRight("" & Reader("stack.ywork"), RepFields(4))
                    End If
                    If IsDBNull(Reader("stack.UTMZONE")) Then
                        SQL1 &= "  " & FormatTextRight("*", RepFields(5))
                    Else
                        SQL1 &= "  " & FormatTextRight("" & Reader("stack.utmzone"), RepFields(5))
                    End If

                    Dim s_CO As String = GetCON(CInt(Reader("facility.co")))
                    Dim s_AB As String = GetABN(Reader("facility.ab"))
                    Dim s_DIS As String = GetDISN(Reader("facility.dis"))
                    SQL1 &= "  " & FormatTextRight("" & s_CO, 15)
                    SQL1 &= "  " & FormatTextRight("" & s_AB, 15)
                    SQL1 &= "  " & FormatTextRight("" & s_DIS, 15)
                    Outtext("")
                    Outtext(HDR1)
                    Outtext(SQL1)
                    Outtext("")

                End If

                ' The device and process attached to this stack are looked up by its key and stk,
                ' and a process id of *** sets code 9. This happens inside the printing branch, so
                ' code 9 shows only on rows that another rule has already flagged.
                Dim SProID As String = GetPROID(Reader.Item("stack.facid"), Reader.Item("stack.co"), Reader.Item("stack.ab"), Reader.Item("stack.dis"), Reader.Item("stack.year"), Reader.Item("stk"))

                Dim sDevId As String = GetDEVID(Reader.Item("stack.facid"), Reader.Item("stack.co"), Reader.Item("stack.ab"), Reader.Item("stack.dis"), Reader.Item("stack.year"), Reader.Item("stk"))

                SQL1 = "  " & FormatTextRight(sDevId, RepFields(6))
                SQL1 &= "  " & FormatTextRight(SProID, RepFields(6))
                If SProID = "***" Then err(9) = True
                SQL1 &= "  " & FormatTextRight("" & Reader("STK"), RepFields(7))
                If IsDBNull(Reader("sutme_NAD83")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(8))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("sutme_NAD83"), RepFields(8))
                End If

                If IsDBNull(Reader("sutmn_NAD83")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(8))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("sutmn_NAD83"), RepFields(8))
                End If

                If IsDBNull(Reader("stkht")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(10))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("stkht"), RepFields(10))
                End If
                If IsDBNull(Reader("stkdiam")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(11))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("stkdiam"), RepFields(11))
                End If
                If IsDBNull(Reader("gv")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(12))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("gv"), RepFields(12))
                End If
                If IsDBNull(Reader("gt")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(13))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("gt"), RepFields(13))
                End If
                If IsDBNull(Reader("gf")) Then
                    SQL1 &= "  " & FormatTextRight("*", RepFields(14))
                Else
                    SQL1 &= "  " & FormatTextRight("" & Reader("gf"), RepFields(14))
                End If
                ' Any qcalc of 0 or more was computed from present values and is printed
                ' unrounded.
                If (qcalc >= 0) Then
                    SQL1 &= "  " & FormatTextRight("" & qcalc, RepFields(15))
                Else
                    SQL1 &= "  " & FormatTextRight("***", RepFields(15))
                End If
                ' Same error column as the process section, with nine places.
                SQL1 = SQL1 & " "
                For i = 1 To 9
                    If err(i) = True Then
                        SQL1 &= Format(i, " 0")
                    Else
                        SQL1 &= " ."
                    End If
                Next

                Outtext(SQL1)



            End If

        Loop

        Outtext("")
        Outtext("")
        Outtext(Chr(12))
        Reader.Close()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Lists facilities in scope for which NOT EXISTS finds no emission row with the same facid,
    ''' co, ab, dis and year. It follows the same count-then-print pattern as the other sections.
    ''' </summary>
    Sub ReportFacEms()
        '****************************************************************************
        ' Reporting module to list facilities that have no emission records.
        '****************************************************************************
        Dim s As String
        Dim RepFields(5) As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim RepHDR As String
        Dim icount, progcount2 As Integer

        RepFields(1) = 10 'FACID
        RepFields(2) = 20 'FNAME
        RepFields(3) = 20 'County
        RepFields(4) = 20 'Air Basin
        RepFields(5) = 20 'District

        Outtext("FACILITY RECORDS THAT HAVE NO EMISSION RECORDS")
        Outtext(Date.Now())
        Outtext("")

        DashedLine()
        RepHDR = "  " & FormatTextRight("FAC ID", RepFields(1))
        RepHDR &= "  " & FormatTextRight("FACILITY NAME", RepFields(2))
        RepHDR &= "  " & FormatTextRight("COUNTY", RepFields(3))
        RepHDR &= "  " & FormatTextRight("AIR BASIN", RepFields(4))
        RepHDR &= "  " & FormatTextRight("DISTRICT", RepFields(5))
        Outtext(RepHDR)

        s = ""
        DashedLine()
        Outtext("")

        ' The facility table is aliased f so the correlated subquery can refer to it. The sort is
        ' by facid or by name alone, depending on the sort buttons.
        s = "select * from facility as f"


        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "f.facid = " & SqlNumber(FL(0)) & " and "
            s &= "f.co = " & SqlNumber(FL(2)) & " and "
            s &= "f.ab = '" & SqlText(FL(3)) & "' and "
            s &= "f.dis = '" & SqlText(FL(4)) & "' and "
            s &= "f.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "f.facid=faclist.facid and "
            s &= "f.co=faclist.co and "
            s &= "f.ab=faclist.ab and "
            s &= "f.dis = faclist.dis and "
            s &= "f.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= " f.facid<>0 and "
        s &= " not exists"
        s &= " (select * from emission as e where"
        s &= "  f.facid=e.facid and"
        s &= "  f.co=e.co and"
        s &= "  f.ab=e.ab and"
        s &= "  f.year=e.year and"
        s &= "  f.dis = e.dis and f.year=e.year)"
        If RadioButton17.Checked = True Then s &= " ORDER BY f.facid"
        If RadioButton16.Checked = True Then s &= " ORDER BY f.fname"

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()
        Command = New OleDbCommand
        Command.Connection = conn
        Command.CommandText = s
        icount = 0
        'first, get the count
        Reader = Command.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If
        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Facilities w/o Emissions Report..."
        Me.Refresh()

        RepHDR = ""
        progcount2 = 0
        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            Dim f_AB As String
            Dim f_DIS As String
            ' In list mode the columns are table-qualified because faclist and f share column
            ' names; otherwise the plain names resolve to the facility columns. The location names
            ' are padded to RepFields(2), which at 20 matches RepFields(3) to (5).
            If RadioButton15.Checked = True Then
                RepHDR = "  " & FormatTextRight("" & Reader("faclist.facid"), RepFields(1))
                RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
                s = GetCON(CInt(Reader("f.co")))
                f_AB = GetABN(Reader("f.ab"))
                f_DIS = GetDISN(Reader("f.dis"))
            Else
                RepHDR = "  " & FormatTextRight("" & Reader("facid"), RepFields(1))
                RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
                s = GetCON(CInt(Reader("co")))
                f_AB = GetABN(Reader("ab"))
                f_DIS = GetDISN(Reader("dis"))

            End If
            RepHDR &= "  " & FormatTextRight("" & s, RepFields(2))
            RepHDR &= "  " & FormatTextRight("" & f_AB, RepFields(2))
            RepHDR &= "  " & FormatTextRight("" & f_DIS, RepFields(2))
            Outtext(RepHDR)
        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))
    End Sub

    ''' <summary>
    ''' Lists process rows whose stack exists but which have no emission row with the same facid,
    ''' co, ab, dis, dev, proid and year, together with the stack's physical data. A stack used by
    ''' several such processes appears once per process.
    ''' </summary>
    Sub ReportStkEms()
        '****************************************************************************
        ' Reporting module to list releases that have no emission records.
        '****************************************************************************
        Dim s As String
        Dim RepFields(13) As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim RepHDR As String
        Dim icount, progcount2 As Integer


        Outtext("STACKS RECORDS THAT HAVE PROCESS RECORDS BUT NO EMISSION RECORDS")
        Outtext(Date.Now)
        Outtext("")

        DashedLine()
        RepFields(1) = 8 'FACID
        RepFields(2) = 15 'FNAME
        RepFields(3) = 15 'County
        RepFields(4) = 15 'Air Basin
        RepFields(5) = 8 'District
        RepFields(6) = 8 'Stack
        RepFields(7) = 8 'Device
        RepFields(8) = 8 'Process
        RepFields(9) = 8 'Ht
        RepFields(10) = 8 'Diam
        RepFields(11) = 8 'Veloocity
        RepFields(12) = 8 'Temp
        RepFields(13) = 8 'Flow

        RepHDR = "  " & FormatTextRight("FAC ID", RepFields(1))
        RepHDR &= "  " & FormatTextRight("FACILITY NAME", RepFields(2))
        RepHDR &= "  " & FormatTextRight("COUNTY", RepFields(3))
        RepHDR &= "  " & FormatTextRight("AIR BASIN", RepFields(4))
        RepHDR &= "  " & FormatTextRight("DISTRICT", RepFields(5))
        RepHDR &= "  " & FormatTextRight("STACK", RepFields(6))
        RepHDR &= "  " & FormatTextRight("DEVICE", RepFields(7))
        RepHDR &= "  " & FormatTextRight("PROCESS", RepFields(8))
        RepHDR &= "  " & FormatTextRight("STK HT", RepFields(9))
        RepHDR &= "  " & FormatTextRight("DIAM", RepFields(10))
        RepHDR &= "  " & FormatTextRight("VEL", RepFields(11))
        RepHDR &= "  " & FormatTextRight("TEMP", RepFields(12))
        RepHDR &= "  " & FormatTextRight("FLOW", RepFields(13))
        Outtext(RepHDR)

        DashedLine()
        Outtext("")

        ' The process table is the correlated outer table outr. It is joined to the stack on stk
        ' plus the key, and to the facility on the five key columns.
        s = "select * from facility as f,stack as s,process as outr"


        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "f.facid = " & SqlNumber(FL(0)) & " and "
            s &= "f.co = " & SqlNumber(FL(2)) & " and "
            s &= "f.ab = '" & SqlText(FL(3)) & "' and "
            s &= "f.dis = '" & SqlText(FL(4)) & "' and "
            s &= "f.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "f.facid=faclist.facid and "
            s &= "f.co=faclist.co and "
            s &= "f.ab=faclist.ab and "
            s &= "f.dis = faclist.dis and "
            s &= "f.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= " f.facid<>0 and "
        s &= " s.facid=outr.facid and "
        s &= " s.co=outr.co and "
        s &= " s.ab=outr.ab and "
        s &= " s.dis=outr.dis and "
        s &= " s.stk=outr.stk and "
        s &= " s.year=outr.year and "
        s &= " f.facid=outr.facid and "
        s &= " f.co=outr.co and "
        s &= " f.ab=outr.ab and "
        s &= " f.dis=outr.dis and "
        s &= " f.year=outr.year and "
        s &= " not exists"
        s &= " (select * from emission as inr where"
        s &= " outr.facid=inr.facid and"
        s &= " outr.co=inr.co and"
        s &= " outr.ab=inr.ab and"
        s &= " outr.dis=inr.dis and"
        s &= " outr.dev=inr.dev and"
        s &= " outr.proid=inr.proid and outr.year=inr.year)"
        If RadioButton17.Checked = True Then s &= " ORDER BY f.facid"
        If RadioButton16.Checked = True Then s &= " ORDER BY f.fname"

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()
        Command = New OleDbCommand
        Command.Connection = conn
        Command.CommandText = s
        icount = 0
        'first, get the count
        Reader = Command.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If

        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Releases w/o Emissions Report..."
        Me.Refresh()

        RepHDR = ""
        progcount2 = 0
        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            ' Missing stack values print as *. The process id is padded with the device width
            ' RepFields(7), which at 8 equals RepFields(8).
            RepHDR = "  " & FormatTextRight("" & Reader("f.facid"), RepFields(1))
            If RadioButton15.Checked = True Then
                RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
            End If
            Dim f_CO As String = GetCON(CInt(Reader("f.co")))
            Dim f_AB As String = GetABN(Reader("f.ab"))
            Dim f_DIS As String = GetDISN(Reader("f.dis"))
            RepHDR &= "  " & FormatTextRight("" & f_CO, RepFields(3))
            RepHDR &= "  " & FormatTextRight("" & f_AB, RepFields(4))
            RepHDR &= "  " & FormatTextRight("" & f_DIS, RepFields(5))
            RepHDR &= "  " & FormatTextRight("" & Reader("s.stk"), RepFields(6))
            RepHDR &= "  " & FormatTextRight("" & Reader("dev"), RepFields(7))
            RepHDR &= "  " & FormatTextRight("" & Reader("proid"), RepFields(7))

            If IsDBNull(Reader("STKHT")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(9))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("STKHT"), RepFields(9))
            End If
            If IsDBNull(Reader("stkDIAM")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(10))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("stkDIAM"), RepFields(10))
            End If
            If IsDBNull(Reader("GV")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(11))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GV"), RepFields(11))
            End If
            If IsDBNull(Reader("GT")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(12))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GT"), RepFields(12))
            End If
            If IsDBNull(Reader("GF")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(13))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GF"), RepFields(13))
            End If


            Outtext(RepHDR)

        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))
    End Sub

    ''' <summary>
    ''' Lists device rows in scope with no emission row for the same facid, co, ab, dis, year and
    ''' dev.
    ''' </summary>
    Sub ReportDevEms()
        '****************************************************************************
        ' Reporting module to list devices that have no emission records.
        '****************************************************************************
        Dim s As String
        Dim RepFields(7) As Integer
        Dim Command As OleDbCommand
        Dim RepHDR As String

        Dim Reader As OleDbDataReader
        Dim icount, progcount2 As Integer

        RepFields(1) = 10 'FACID
        RepFields(2) = 20 'FNAME
        RepFields(3) = 20 'County
        RepFields(4) = 20 'Air Basin
        RepFields(5) = 20 'District
        RepFields(6) = 10 'Device
        RepFields(7) = 20 'Device Name

        Outtext("DEVICE RECORDS THAT HAVE NO EMISSION RECORDS")
        Outtext(Date.Now())
        Outtext("")

        DashedLine()
        RepHDR = "  " & FormatTextRight("FAC ID", RepFields(1))
        RepHDR &= "  " & FormatTextRight("FACILITY NAME", RepFields(2))
        RepHDR &= "  " & FormatTextRight("COUNTY", RepFields(3))
        RepHDR &= "  " & FormatTextRight("AIR BASIN", RepFields(4))
        RepHDR &= "  " & FormatTextRight("DISTRICT", RepFields(5))
        RepHDR &= "  " & FormatTextRight("DEVICE", RepFields(6))
        RepHDR &= "  " & FormatTextRight("DEV NAME", RepFields(7))
        Outtext(RepHDR)

        DashedLine()
        Outtext("")

        ' The device table is the correlated outer table outr, so the subquery below matches its
        ' key and dev against the emission alias inr.
        s = "select * from facility as f,device as outr"


        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "f.facid = " & SqlNumber(FL(0)) & " and "
            s &= "f.co = " & SqlNumber(FL(2)) & " and "
            s &= "f.ab = '" & SqlText(FL(3)) & "' and "
            s &= "f.dis = '" & SqlText(FL(4)) & "' and "
            s &= "f.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "f.facid=faclist.facid and "
            s &= "f.co=faclist.co and "
            s &= "f.ab=faclist.ab and "
            s &= "f.dis = faclist.dis and "
            s &= "f.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= " f.facid<>0 and "
        s &= " f.facid=outr.facid and "
        s &= " f.co=outr.co and "
        s &= " f.ab=outr.ab and "
        s &= " f.dis=outr.dis and "
        s &= " f.year=outr.year and "
        s &= " not exists"
        s &= " (select * from emission as inr where"
        s &= " outr.facid=inr.facid and"
        s &= " outr.co=inr.co and"
        s &= " outr.ab=inr.ab and"
        s &= " outr.year=inr.year and"
        s &= " outr.dis = inr.dis and"
        s &= " outr.dev=inr.dev and outr.year=inr.year)"
        If RadioButton17.Checked = True Then s &= " ORDER BY f.facid"
        If RadioButton16.Checked = True Then s &= " ORDER BY f.fname"

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()
        Command = New OleDbCommand
        Command.Connection = conn
        Command.CommandText = s
        icount = 0
        'first, get the count
        Reader = Command.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If

        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Devices w/o Emissions Report..."
        Me.Refresh()

        RepHDR = ""
        progcount2 = 0
        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            RepHDR = "  " & FormatTextRight("" & Reader("f.facid"), RepFields(1))
            If RadioButton15.Checked = True Then
                RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
            End If
            Dim f_CO As String = GetCON(CInt(Reader("f.co")))
            Dim f_AB As String = GetABN(Reader("f.ab"))
            Dim f_DIS As String = GetDISN(Reader("f.dis"))
            RepHDR &= "  " & FormatTextRight("" & f_CO, RepFields(3))
            RepHDR &= "  " & FormatTextRight("" & f_AB, RepFields(4))
            RepHDR &= "  " & FormatTextRight("" & f_DIS, RepFields(5))
            RepHDR &= "  " & FormatTextRight("" & Reader("dev"), RepFields(6))
            RepHDR &= "  " & FormatTextRight("" & Reader("devnm"), RepFields(7))
            Outtext(RepHDR)

        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))
    End Sub

    ''' <summary>
    ''' Lists process rows in scope with no emission row for the same dev and proid within the
    ''' facility key and year. The SCC column comes from the process row.
    ''' </summary>
    Sub ReportProEms()
        '****************************************************************************
        ' Reporting module to list processes that have no emission records.
        '****************************************************************************
        Dim s As String
        Dim RepFields(8) As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim icount, progcount2 As Integer
        Dim RepHDR As String

        RepFields(1) = 10 'FACID
        RepFields(2) = 20 'FNAME
        RepFields(3) = 20 'County
        RepFields(4) = 20 'Air Basin
        RepFields(5) = 20 'District
        RepFields(6) = 10 'Device
        RepFields(7) = 10 'Proid
        RepFields(8) = 10 'SCC

        Outtext("PROCESS RECORDS THAT HAVE NO EMISSION RECORDS")
        Outtext(Date.Now())
        Outtext("")

        DashedLine()
        RepHDR = "  " & FormatTextRight("FAC ID", RepFields(1))
        RepHDR &= "  " & FormatTextRight("FACILITY NAME", RepFields(2))
        RepHDR &= "  " & FormatTextRight("COUNTY", RepFields(3))
        RepHDR &= "  " & FormatTextRight("AIR BASIN", RepFields(4))
        RepHDR &= "  " & FormatTextRight("DISTRICT", RepFields(5))
        RepHDR &= "  " & FormatTextRight("DEVICE", RepFields(6))
        RepHDR &= "  " & FormatTextRight("PROCESS", RepFields(7))
        RepHDR &= "  " & FormatTextRight("SCC", RepFields(8))
        Outtext(RepHDR)

        DashedLine()
        Outtext("")

        ' The process table is the correlated outer table outr. In year mode the year condition is
        ' appended once in the scope branch and again after the joins.
        s = "select * from facility as f,process as outr"


        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "f.facid = " & SqlNumber(FL(0)) & " and "
            s &= "f.co = " & SqlNumber(FL(2)) & " and "
            s &= "f.ab = '" & SqlText(FL(3)) & "' and "
            s &= "f.dis = '" & SqlText(FL(4)) & "' and "
            s &= "f.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "f.facid=faclist.facid and "
            s &= "f.co=faclist.co and "
            s &= "f.ab=faclist.ab and "
            s &= "f.dis = faclist.dis and "
            s &= "f.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= " f.facid<>0 and "
        s &= " f.facid=outr.facid and "
        s &= " f.co=outr.co and "
        s &= " f.ab=outr.ab and "
        s &= " f.dis=outr.dis and "
        s &= " f.year=outr.year and "
        If RadioButton5.Checked = True Then s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        s &= " not exists"
        s &= " (select * from emission as inr where"
        s &= " outr.facid=inr.facid and"
        s &= " outr.co=inr.co and"
        s &= " outr.ab=inr.ab and"
        s &= " outr.dis = inr.dis and"
        s &= " outr.dev=inr.dev and"
        s &= " outr.proid=inr.proid and outr.year=inr.year)"
        If RadioButton17.Checked = True Then s &= " ORDER BY f.facid"
        If RadioButton16.Checked = True Then s &= " ORDER BY f.fname"

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()
        Command = New OleDbCommand
        Command.Connection = conn
        Command.CommandText = s
        icount = 0
        'first, get the count
        Reader = Command.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If
        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Processes w/o Emissions Report..."
        Me.Refresh()

        RepHDR = ""
        progcount2 = 0
        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            RepHDR = "  " & FormatTextRight("" & Reader("f.facid"), RepFields(1))
            If RadioButton15.Checked = True Then
                RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
            End If
            Dim f_CO As String = GetCON(CInt(Reader("f.co")))
            Dim f_AB As String = GetABN(Reader("f.ab"))
            Dim f_DIS As String = GetDISN(Reader("f.dis"))
            RepHDR &= "  " & FormatTextRight("" & f_CO, RepFields(3))
            RepHDR &= "  " & FormatTextRight("" & f_AB, RepFields(4))
            RepHDR &= "  " & FormatTextRight("" & f_DIS, RepFields(5))
            RepHDR &= "  " & FormatTextRight("" & Reader("dev"), RepFields(6))
            RepHDR &= "  " & FormatTextRight("" & Reader("proid"), RepFields(7))
            RepHDR &= "  " & FormatTextRight("" & Reader("SCC"), RepFields(8))
            Outtext(RepHDR)

        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))
    End Sub

    ''' <summary>
    ''' Lists stacks in scope that no process row refers to through the same facility key, year and
    ''' stk, with their coordinates and physical values. Each value column after the location names
    ''' uses width RepFields(6), which is 8.
    ''' </summary>
    Sub ReportStkPro()
        Dim s As String
        Dim RepFields(13) As Integer
        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim icount, progcount2 As Integer
        Dim RepHDR As String
        RepFields(1) = 8 'FACID
        RepFields(2) = 15 'FNAME
        RepFields(3) = 15 'County
        RepFields(4) = 15 'Air Basin
        RepFields(5) = 8 'District
        RepFields(6) = 8 'Stack
        RepFields(7) = 8 'UTME
        RepFields(8) = 8 'UTMN
        RepFields(9) = 8 'Ht
        RepFields(10) = 8 'Diam
        RepFields(11) = 8 'Veloocity
        RepFields(12) = 8 'Temp
        RepFields(13) = 8 'Flow

        Outtext("STACK RECORDS THAT HAVE NO PROCESS RECORDS")
        Outtext(Date.Now())
        Outtext("")

        DashedLine()
        RepHDR = "  " & FormatTextRight("FAC ID", RepFields(1))
        RepHDR &= "  " & FormatTextRight("FACILITY NAME", RepFields(2))
        RepHDR &= "  " & FormatTextRight("COUNTY", RepFields(3))
        RepHDR &= "  " & FormatTextRight("AIR BASIN", RepFields(4))
        RepHDR &= "  " & FormatTextRight("DISTRICT", RepFields(5))
        RepHDR &= "  " & FormatTextRight("STACK", RepFields(6))
        RepHDR &= "  " & FormatTextRight("UTME", RepFields(6))
        RepHDR &= "  " & FormatTextRight("UTMN", RepFields(6))
        RepHDR &= "  " & FormatTextRight("STK HT", RepFields(6))
        RepHDR &= "  " & FormatTextRight("DIAM", RepFields(6))
        RepHDR &= "  " & FormatTextRight("VEL", RepFields(6))
        RepHDR &= "  " & FormatTextRight("TEMP", RepFields(6))
        RepHDR &= "  " & FormatTextRight("FLOW", RepFields(6))
        Outtext(RepHDR)
        DashedLine()
        Outtext("")

        ' The stack table is the correlated outer table outr, and the subquery looks for a process
        ' row with the same key, stk and year.
        s = "select * from facility as f,stack as outr"


        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "f.facid = " & SqlNumber(FL(0)) & " and "
            s &= "f.co = " & SqlNumber(FL(2)) & " and "
            s &= "f.ab = '" & SqlText(FL(3)) & "' and "
            s &= "f.dis = '" & SqlText(FL(4)) & "' and "
            s &= "f.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "f.facid=faclist.facid and "
            s &= "f.co=faclist.co and "
            s &= "f.ab=faclist.ab and "
            s &= "f.dis = faclist.dis and "
            s &= "f.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " f.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= " f.facid<>0 and "
        s &= " f.facid=outr.facid and "
        s &= " f.co=outr.co and "
        s &= " f.ab=outr.ab and "
        s &= " f.dis=outr.dis and "
        s &= " f.year=outr.year and "
        s &= " not exists"
        s &= " (select * from process as inr where"
        s &= " outr.facid=inr.facid and"
        s &= " outr.co=inr.co and"
        s &= " outr.ab=inr.ab and"
        s &= " outr.dis=inr.dis and"
        s &= " outr.stk=inr.stk and outr.year=inr.year)"
        If RadioButton17.Checked = True Then s &= " ORDER BY f.facid"
        If RadioButton16.Checked = True Then s &= " ORDER BY f.fname"

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        conn.Open()
        Command = New OleDbCommand
        Command.Connection = conn
        Command.CommandText = s
        icount = 0
        'first, get the count
        Reader = Command.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If

        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Releases w/o Processes Report..."
        Me.Refresh()

        RepHDR = ""
        progcount2 = 0
        Reader = Command.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            RepHDR = "  " & FormatTextRight("" & Reader("f.facid"), RepFields(1))
            If RadioButton15.Checked = True Then
                RepHDR &= "  " & FormatTextRight("" & Reader("faclist.fname"), RepFields(2))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("fname"), RepFields(2))
            End If
            Dim f_CO As String = GetCON(CInt(Reader("f.co")))
            Dim f_AB As String = GetABN(Reader("f.ab"))
            Dim f_DIS As String = GetDISN(Reader("f.dis"))
            RepHDR &= "  " & FormatTextRight("" & f_CO, RepFields(3))
            RepHDR &= "  " & FormatTextRight("" & f_AB, RepFields(4))
            RepHDR &= "  " & FormatTextRight("" & f_DIS, RepFields(5))
            RepHDR &= "  " & FormatTextRight("" & Reader("stk"), RepFields(6))
            ' Coordinates are read from the stack row through its alias outr; missing values print
            ' as *.
            If IsDBNull(Reader("outr.xwork")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("outr.xwork"), RepFields(6))
            End If
            If IsDBNull(Reader("outr.ywork")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("outr.ywork"), RepFields(6))
            End If
            If IsDBNull(Reader("STKHT")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("STKHT"), RepFields(6))
            End If
            If IsDBNull(Reader("stkDIAM")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("stkDIAM"), RepFields(6))
            End If
            If IsDBNull(Reader("GV")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GV"), RepFields(6))
            End If
            If IsDBNull(Reader("GT")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GT"), RepFields(6))
            End If
            If IsDBNull(Reader("GF")) Then
                RepHDR &= "  " & FormatTextRight("*", RepFields(6))
            Else
                RepHDR &= "  " & FormatTextRight("" & Reader("GF"), RepFields(6))
            End If

            Outtext(RepHDR)

        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))

    End Sub
    ''' <summary>
    ''' Checks each emission row in scope, joined to its process, facility, SCC and pollutant rows,
    ''' against five rules, and prints only failing rows under a per-facility block. Rows are
    ''' ordered so each facility's devices, processes and pollutants arrive together. The query is
    ''' read twice, first to size the progress bar.
    ''' </summary>
    Sub ReportEmissionCheck()
        '****************************************************************************
        ' Reporting module to list emission records that have no facility level
        ' emission calculation method information.
        '****************************************************************************
        Dim RepFields(10) As Integer
        Dim i As Integer
        Dim rss As OleDbCommand
        Dim s As String
        Dim HDR1, HDR2 As String
        Dim Reader As OleDbDataReader
        Dim icount, progcount2 As Integer
        Dim CurrentFacid As Long = 0
        Dim FacilityPC As Long
        Dim CurrentProcessPC As Long = -1
        Dim errcount As Integer
        Dim err(5)

        RepFields(1) = 6
        RepFields(2) = 10
        RepFields(3) = 6
        RepFields(4) = 10
        RepFields(5) = 20
        RepFields(6) = 10
        RepFields(7) = 20
        RepFields(8) = 10
        RepFields(9) = 10
        RepFields(10) = 10

        HDR1 = "  " & FormatTextRight("", RepFields(1))
        HDR1 &= "  " & FormatTextRight("", 5)
        HDR1 &= "  " & FormatTextRight("", RepFields(2))
        HDR1 &= "  " & FormatTextRight("", RepFields(3))
        HDR1 &= "  " & FormatTextRight("", RepFields(4))
        HDR1 &= "  " & FormatTextRight("", RepFields(5))
        HDR1 &= "  " & FormatTextRight("PROCESS", RepFields(6))
        HDR1 &= "  " & FormatTextRight("PROCESS", RepFields(7))
        HDR1 &= "  " & FormatTextRight("EMISSION", RepFields(8))
        HDR1 &= "  " & FormatTextRight("REPORTED", RepFields(9))
        HDR1 &= "  " & FormatTextRight("CALC", RepFields(10))

        HDR2 = "  " & FormatTextRight("DEVICE", RepFields(1))
        HDR2 &= "  " & FormatTextRight("PROC", 5)
        HDR2 &= "  " & FormatTextRight("SCC", RepFields(2))
        HDR2 &= "  " & FormatTextRight("SIC", RepFields(3))
        HDR2 &= "  " & FormatTextRight("EMITTENT", RepFields(4))
        HDR2 &= "  " & FormatTextRight("EMIT. NAME", RepFields(5))
        HDR2 &= "  " & FormatTextRight("RATE", RepFields(6))
        HDR2 &= "  " & FormatTextRight("UNITS", RepFields(7))
        HDR2 &= "  " & FormatTextRight("FACTOR", RepFields(8))
        HDR2 &= "  " & FormatTextRight("EMS", RepFields(9))
        HDR2 &= "  " & FormatTextRight("EMS", RepFields(10))
        HDR2 = HDR2 & "  ERRORS"

        s = "select "
        ' Columns are listed explicitly, and the Reader lookups below use these names, so a column
        ' dropped here would fail at its Reader call.
        s &= "emission.facid,cntleff,cntl1,emission.pol,pr,hpdy,dpwk,wpyr,ems,emfact,s,delscc,facility.fname,facility.facid,facility.co,facility.ab,facility.dis,process.dev,process.proid,scc.scc,sic,polABBREV,sccun "
        ' The scc and pollutant tables are read from the utility database through its bracketed
        ' path.
        s &= " from facility,process,emission,[" + GlobalVariables.CCEIDARSUtilityTables + "].scc,[" + GlobalVariables.CCEIDARSUtilityTables + "].pollutant "
        If RadioButton15.Checked = True Then
            s &= ",faclist "
        End If
        If RadioButton18.Checked = True Then
            Dim FL() As String
            FL = Split(TextBox3.Text, "|")
            s &= " where "
            s &= "facility.facid = " & SqlNumber(FL(0)) & " and "
            s &= "facility.co = " & SqlNumber(FL(2)) & " and "
            s &= "facility.ab = '" & SqlText(FL(3)) & "' and "
            s &= "facility.dis = '" & SqlText(FL(4)) & "' and "
            s &= "facility.year = " & SqlNumber(FL(5)) & " and "
        End If

        If RadioButton15.Checked = True Then
            s &= " Where "
            s &= "facility.facid=faclist.facid and "
            s &= "facility.co=faclist.co and "
            s &= "facility.ab=faclist.ab and "
            s &= "facility.dis = faclist.dis and "
            s &= "facility.year = faclist.year and "
        End If
        If RadioButton5.Checked = True Then
            s &= " where "
            s &= " facility.year=" & SqlNumber(ComboBox5.Text) & " and "
        End If
        s &= "  facility.facid=process.facid "
        s &= " and facility.co=process.co "
        s &= " and facility.ab=process.ab "
        s &= " and facility.dis=process.dis "
        s &= " and facility.year=process.year "
        If RadioButton5.Checked = True Then s &= " and facility.year= " & SqlNumber(ComboBox5.Text)
        s &= " and facility.facid=emission.facid "
        s &= " and facility.co=emission.co "
        s &= " and facility.ab=emission.ab "
        s &= " and facility.dis=emission.dis "
        s &= " and facility.year=emission.year "
        s &= " and process.dev=emission.dev "
        s &= " and process.proid=emission.proid "
        s &= " and process.scc=scc.scc "
        s &= " and emission.pol=pollutant.pol "
        s &= " and facility.facid<>0 "
        ' The optional facid or name sort comes first, followed by location, facility, device,
        ' process and pollutant.
        If RadioButton17.Checked = True Then s &= " ORDER BY facility.facid,"
        If RadioButton16.Checked = True Then s &= " ORDER BY facility.fname,"
        s &= "emission.co,"
        s &= "emission.ab,"
        s &= "emission.dis,"
        s &= "emission.facid,"
        s &= "emission.dev,"
        s &= "emission.proid,"
        s &= "emission.pol"
        errcount = 0
        progcount2 = 0

        Dim pccPol As Object
        Dim pccCntrl1 As Integer
        Dim ProcPol As Long
        Dim EmsError As Integer
        Dim curems, newems, emfact1 As Double
        Dim errtotal As Integer = 0

        Outtext("Emissions Data Q/A Report")
        Outtext(Date.Now())
        Outtext("")
        DashedLine()
        Outtext("Error Codes:")
        Outtext("1 - Control efficiency is higher than expected for the indicated equipment and substance")
        Outtext("2 - Process rate shown, but Hours/Days/Weeks of production = 0 (or vice versa)")
        Outtext("3 - Annual emissions = 0 and yearly process rate is not equal to zero (or vice versa)")
        Outtext("4 - Computer calculated annual emissions do not equal reported annual emissions within 10%")
        Outtext("5 - SCC has been deleted by EPA; choose a valid replacement SCC")
        DashedLine()
        Outtext("(REPORTED EMS IS IN LBS/YR FOR TOXICS AND TONS/YR FOR NON-TOXICS.)")

        'Create the Connection and Command objects.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        Dim conn2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables)
        conn.Open()
        rss = New OleDbCommand
        rss.Connection = conn
        rss.CommandText = s
        icount = 0
        Reader = rss.ExecuteReader
        If Not Reader.HasRows Then
            Outtext("No data found for this report")
            Reader.Close()
            conn.Close()
            Outtext("")
            Outtext("")
            Outtext(Chr(12))
            Exit Sub
        End If
        Do While Reader.Read
            icount += 1
        Loop

        Reader.Close()
        ProgressBar1.Maximum = icount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        StatusLabel1.Text = "Creating Emissions Data Q/A Report..."
        Me.Refresh()
        Reader = rss.ExecuteReader
        Do While Reader.Read
            ProgressBar1.Value = progcount2
            progcount2 += 1
            EmsError = 0
            For i = 1 To 5
                err(i) = False
            Next
            errcount += 1 'count the records, not just the errors
            ' When facid changes, a line is printed with the running total of flagged rows so far.
            ' That total covers all earlier facilities, not only the one just finished, so the
            ' first such line shows 0.
            FacilityPC = Reader("emission.facid")
            If FacilityPC <> CurrentProcessPC Then
                Outtext("Facility " & FacilityPC & "    Total errors found: " & errtotal)
                CurrentProcessPC = FacilityPC
                CurrentFacid = 0
            End If

            'first check control information
            'check cntleff
            If Not IsDBNull(Reader("cntleff")) And Not IsDBNull(Reader("cntl1")) Then
                ' Code 1 fires when the control efficiency exceeds the maximum looked up for the
                ' control and pollutant; a maximum of 0 means no check is made. With a maximum of
                ' 90, an efficiency of 95 fails and 90 passes.
                pccPol = Reader("cntleff")
                pccCntrl1 = Reader("cntl1")
                ProcPol = Reader("pol")
                Dim CEFFMAX As Single = GetCNTLEFFMax(CStr(pccCntrl1), CStr(ProcPol))
                If (CEFFMAX <> 0) Then
                    If pccPol > CEFFMAX Then
                        err(1) = True
                        EmsError = -1
                    End If
                End If
            End If

            'next, check annual and temporal data
            If Not IsDBNull(Reader("pr")) Then 'is the process rate non-empty?
                ' Code 2 when an annual rate is present: any of the three temporal fields missing
                ' or zero fails.
                If IsDBNull(Reader("hpdy")) Or IsDBNull(Reader("dpwk")) Or IsDBNull(Reader("wpyr")) Then 'one or more of the temporal factors are empty when the annual rate is present
                    EmsError = -1
                    err(2) = True
                ElseIf Reader("hpdy") = 0 Or Reader("dpwk") = 0 Or Reader("wpyr") = 0 Then 'one or more of the temporal factors are zero when the annual rate is present
                    EmsError = -1
                    err(2) = True
                End If
            Else
                ' Code 2 when the annual rate is missing: any temporal field that is present and
                ' nonzero fails, so missing or zero values all pass.
                If Not IsDBNull(Reader("hpdy")) Then
                    If Reader("hpdy") <> 0 Then
                        EmsError = -1
                        err(2) = True
                    End If
                End If
                If Not IsDBNull(Reader("dpwk")) Then
                    If Reader("dpwk") <> 0 Then
                        EmsError = -1
                        err(2) = True
                    End If
                End If
                If Not IsDBNull(Reader("wpyr")) Then
                    If Reader("wpyr") <> 0 Then
                        EmsError = -1
                        err(2) = True
                    End If
                End If
            End If

            'next, compare annual rates
            If IsDBNull(Reader("ems")) Then
                ' A missing reported value is treated as 0 here and is also printed as 0 below.
                curems = 0
            Else
                curems = Reader("ems")
            End If
            ' Code 3 fails when exactly one side is empty: no emissions but a positive rate, or
            ' emissions with a rate that is missing or zero.
            If curems = 0 Then
                If Not IsDBNull(Reader("pr")) Then
                    If Val(Reader("pr").ToString) > 0 Then 'one is tempted to just do "CSng(Reader("pr"))" here, but that gives an error
                        EmsError = -1
                        err(3) = True
                    End If
                End If
            Else
                If IsDBNull(Reader("pr")) Then
                    EmsError = -1
                    err(3) = True
                ElseIf Val(Reader("pr").ToString) = 0 Then 'one is tempted to just do "CSng(Reader("pr"))" here, but that gives an error
                    EmsError = -1
                    err(3) = True
                End If
            End If

            'last, compute emissions from throughput if possible and compare
            If Not IsDBNull(Reader("pr")) And Not IsDBNull(Reader("emfact")) Then
                ' Code 4 starts from pr times emfact. For the codes in the first Case list the
                ' product is divided by 2000. For 42401 it is also multiplied by s, or by 1 when s
                ' is missing. Other codes use it as is. For example, pr 1000 with emfact 4 gives
                ' 4000, then 2 for a listed code; a reported 2.1 differs by about 4.8% and passes.
                newems = Reader("pr") * Reader("emfact")
                Dim CurrentPollutant As Long = CLng(Reader("pol"))
                Select Case CurrentPollutant
                    Case "11101", "85101", "88101", "42101", "42603", "43101", "16113", "43104", "11105", "85105", "88105", "12128", "42604"
                        newems = newems / 2000.0
                    Case "42401" 'speciation code missing for HCL, assume that HCL has a specification code of 1
                        If IsDBNull(Reader("s")) Then emfact1 = 1 Else emfact1 = Reader("S")
                        newems = emfact1 * newems / 2000.0
                End Select
                'test to find out if pollutant is a toxic.
                'A more selective test would be to see if pollutant has
                'a one hour reference dose in database.
                If curems = 0 Then
                    ' With nothing reported, any nonzero computed value fails. Otherwise the
                    ' difference relative to the reported value must be at most 10%.
                    If newems <> 0 Then
                        err(4) = True
                        EmsError = -1
                    End If
                Else
                    'accuracy of 10 percent
                    If Math.Abs(newems - curems) / curems > 0.1 Then
                        err(4) = True
                        EmsError = -1
                    End If
                End If
            Else
                ' A value of -1 marks emissions that could not be computed; it prints as *** and
                ' skips code 4.
                newems = -1
            End If

            'finally, check the SCC code
            If Not IsDBNull(Reader("delscc")) Then
                ' Code 5 fails when delscc holds D.
                If Reader("delscc") = "D" Then
                    err(5) = True
                    EmsError = -1
                End If
            End If

            'if it's an error, print it
            If EmsError <> 0 Then
                ' errtotal counts every flagged row and feeds the running-total line printed on
                ' each facility change.
                errtotal += 1
                CurrentFacid += 1
                If CurrentFacid = 1 Then

                    'If this is the first error for this facility, we need to print the facility header block
                    If RadioButton15.Checked Then
                        ' The header line carries the facility id and name, then the co, ab and
                        ' dis names twice: once padded to 15 characters and once with labels.
                        s = "Facility: " & Reader("facility.facid") & "   Facility Name: " & Reader("fname")
                    Else
                        s = "Facility: " & Reader("facility.facid") & "   Facility Name: " & Reader("fname")
                    End If

                    Dim f_CO As String = GetCON(Reader.Item("co"))
                    Dim f_AB As String = GetABN(Reader.Item("ab"))
                    Dim f_DIS As String = GetDISN(Reader.Item("dis"))
                    s &= "  " & FormatTextRight("" & f_CO, 15)
                    s &= "  " & FormatTextRight("" & f_AB, 15)
                    s &= "  " & FormatTextRight("" & f_DIS, 15)
                    s &= "   County: " & f_CO & "   Air Basin: " & f_AB
                    s &= "   District: " & f_DIS

                    Outtext("")
                    Outtext("")
                    Outtext("")

                    Outtext(s)
                    Outtext("")

                    Outtext(HDR1)

                    Outtext(HDR2)
                    Outtext("")
                End If
                ' The row shows device, process, SCC, SIC, pollutant code and abbreviation, rate
                ' and units, factor, reported value and computed value, followed by the five-place
                ' error column.
                s = "  " & FormatTextRight("" & Reader("dev"), RepFields(1))
                s &= "  " & FormatTextRight("" & Reader("proid"), 5)
                s &= "  " & FormatTextRight("" & Reader("scc"), RepFields(2))
                s &= "  " & FormatTextRight("" & Reader("sic"), RepFields(3))
                s &= "  " & FormatTextRight("" & Reader("pol"), RepFields(4))
                s &= "  " & FormatTextRight("" & Reader("polABBREV"), RepFields(5))
                If IsDBNull(Reader("pr")) Then
                    s &= "  " & FormatTextRight("***", RepFields(6))
                Else
                    s &= "  " & FormatEMSRight(Reader("pr"), RepFields(6))
                End If
                s &= "  " & FormatTextRight("" & Reader("sccun"), RepFields(7))
                If IsDBNull(Reader("emfact")) Then
                    s &= "  " & FormatTextRight("***", RepFields(8))
                Else
                    s &= "  " & FormatEMSRight(Reader("emfact"), RepFields(8))
                End If
                s &= "  " & FormatEMSRight(curems, RepFields(9))
                If newems < 0 Then
                    s &= "  " & FormatTextRight("***", RepFields(10))
                Else
                    s &= "  " & FormatEMSRight(newems, RepFields(10))
                End If
                ' The error column uses the same digit-or-dot layout as the other sections, with
                ' five places.
                s = s & " "
                For i = 1 To 5
                    If err(i) = True Then
                        s &= Format(i, " 0")
                    Else
                        s &= " ."
                    End If
                Next
                Outtext(s)

            End If

        Loop
        Reader.Close()
        conn.Close()
        Outtext("")
        Outtext("")
        Outtext(Chr(12))

    End Sub

    ''' <summary>
    ''' Runs a whole report. It writes the preamble into rtb, which also discards any earlier run's
    ''' text, then calls each ticked section in a fixed order. It applies Courier New to everything,
    ''' saves the buffer to the temporary report file, adds a report tab and closes the form. An
    ''' exception from any section stops the run and shows the message; nothing is saved and the
    ''' form stays open.
    ''' </summary>
    Private Sub DoQAReport()

        Dim ss As SaveFileDialog
        ss = New SaveFileDialog
        Try


            ' The first assignment replaces the whole buffer, and every later write appends to it.
            rtb.Text = Space(100) & vbCrLf
            rtb.Text &= Space(100) & vbCrLf
            rtb.Text &= "HARP Q/A Report" & vbCrLf
            rtb.Text &= "HARP EIM Version: " & GlobalVariables.HARPEIDVersion & vbCrLf
            rtb.Text &= vbCrLf
            rtb.Text &= "Project Path: " & Path.GetDirectoryName(GlobalVariables.ProjectPath) & vbCrLf
            rtb.Text &= "Project Database: " & GlobalVariables.CDatabase & vbCrLf
            rtb.Text &= "CEIDARS Utility Database: " & GlobalVariables.CCEIDARSUtilityTables & vbCrLf
            rtb.Text &= "Facility List: "
            If RadioButton15.Checked Then
                rtb.Text &= ComboBox1.Text & vbCrLf
            Else
                rtb.Text &= "N/A" & vbCrLf
            End If
            rtb.Text &= "Sorting Order: "
            ' With RadioButton17 the sort keys are listed, and list mode with RadioButton16 notes
            ' the list order. Any other state writes nothing after the label.
            If RadioButton17.Checked Then
                rtb.Text &= "FACID, CO, AB, DIS, "
            ElseIf RadioButton15.Checked And RadioButton16.Checked Then
                rtb.Text &= "Facility List, "
            End If
            rtb.Text &= "Date Created: " & Date.Now.ToString & vbCrLf
            rtb.Text &= "Operator: " & GlobalVariables.UserID & vbCrLf
            rtb.Text &= vbCrLf

            ' Sections run in the order of the eight check boxes. Each ends with its own blank
            ' lines, and most add a form feed that starts a new page when the text is printed.
            If CheckBox1.Checked Then
                ReportFacEms()
            End If
            If CheckBox2.Checked Then
                ReportStkEms()
            End If
            If CheckBox3.Checked Then
                ReportDevEms()
            End If
            If CheckBox4.Checked Then
                ReportProEms()
            End If
            If CheckBox5.Checked Then
                ReportStkPro()
            End If
            If CheckBox6.Checked Then
                ReportEmissionCheck()
            End If
            If CheckBox7.Checked Then
                ReportStackCheck()
            End If
            If CheckBox8.Checked Then
                ReportProcessCheck()
            End If
            rtb.SelectAll()

            ' A fixed-pitch font is applied to all the text because every column is aligned by
            ' padding to character counts; the size is 9 pixels.
            rtb.SelectionFont = New Drawing.Font(New FontFamily("Courier New"), 9, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

            rtb.GetFirstCharIndexFromLine(1)
            ' SaveFile given only a path writes RTF, so the font applied above is kept in the
            ' saved file.
            rtb.SaveFile(GlobalVariables.tempEMSrptFile)
            TabPages.AddReportTab("New")
            Me.Close()

        Catch ex As Exception
            MsgBox("Failed creating Q/A report: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Year mode enables the year combo and refills it with all years from PopulateYear. Leaving
    ''' year mode does nothing here, because the other modes' handlers disable the combo.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        If (RadioButton5.Checked = True) Then
            ComboBox5.Enabled = True
            PopulateAllYears()

        End If
    End Sub

    ''' <summary>
    ''' Passes the year combo to the shared PopulateYear to be filled.
    ''' </summary>
    Sub PopulateAllYears()
        PopulateYear(ComboBox5)
    End Sub
    ''' <summary>
    ''' In list mode, any text change that does not select the placeholder reloads the faclist table
    ''' from the named file in the project folder. When that load returns False, the year combo is
    ''' refilled from the list. RadioButton15_CheckedChanged relies on this handler to refresh a
    ''' list that is already named.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged
        If (RadioButton15.Checked = True) Then
            If ComboBox1.SelectedIndex <> 0 Then
                If LoadFaclistTable(Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + ComboBox1.Text) = False Then
                    PopulateYear2()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the year combo text. BuildCheckFacSQL passes it through SqlNumberList, so it may
    ''' hold one year or several separated by commas.
    ''' </summary>
    Function GetYears() As String
        Return ComboBox5.Text
    End Function
    ''' <summary>
    ''' Builds the query for the facility check grid. In list mode it returns facility rows whose
    ''' facid, fname, co, ab, dis and year all match a faclist row, flagged V. Otherwise it returns
    ''' facility rows, optionally narrowed to the facility in TextBox3. Both forms keep only the
    ''' years from GetYears, exclude facid 0, and sort by facility key and year.
    ''' </summary>
    Function BuildCheckFacSQL() As String
        Dim s As String
        Dim p() As String

        If (RadioButton15.Checked = True) Then
            s = "SELECT facility.facid AS [Facility ID], facility.fname AS [Facility Name], facility.co AS County, facility.ab AS [Air Basin], facility.dis as District, facility.year, 'V' as Flag FROM FACILITY, FACLIST WHERE facility.FACID <> 0 and "
            s = s & "facility.facid = faclist.facid and "
            s = s & "facility.fname = faclist.fname and "
            s = s & "facility.co = faclist.co and "
            s = s & "facility.ab = faclist.ab and "
            s = s & "facility.dis = faclist.dis and "
            s = s & "facility.year = faclist.year"
            s = s & " AND facility.Year IN ("
            s = s & SqlNumberList(GetYears())
            s = s & ")"

        Else
            s = "SELECT FACID AS [Facility ID], FNAME AS [Facility Name], CO AS County, AB AS [Air Basin], DIS as District, Year FROM FACILITY WHERE FACID <> 0"
            s = s & " AND Year IN ("
            s = s & SqlNumberList(GetYears())
            s = s & ")"
            If RadioButton18.Checked = True Then

                p = Split(TextBox3.Text, "|")
                s = s & " and facid = " & SqlNumber(p(0)) & " and "
                s = s & "co = " & SqlNumber(p(2)) & " and "
                s = s & "ab = '" & SqlText(p(3)) & "' and "
                s = s & "dis = '" & SqlText(p(4)) & "'"
            End If
        End If

        s = s & " Order by "
        s = s & "facility.facid, "
        s = s & "facility.co, "
        s = s & "facility.ab, "
        s = s & "facility.dis, "
        s = s & "facility.year"

        Return s

    End Function
    ''' <summary>
    ''' Shows the facility check grid. After the base rows fill the table, list mode appends two
    ''' more groups: list rows whose key matches a facility row but whose name differs (flag N), and
    ''' list rows with no facility row at all (flag M). Each group is announced with its count.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim p As New DisplayForm
        Dim da As OleDbDataAdapter
        Dim dr As DataRow
        Dim dt As New DataTable
        Dim reader As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim cnt As Integer
        Dim SQL As String = ""

        'create and populate datagridview
        Dim bindingSource As New BindingSource()

        If (FacilitySelected() = False) Then
            MsgBox("Please select facilities for the Q/A report.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Try
            conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
            conn.Open()
            SQL = BuildCheckFacSQL()
            da = New OleDbDataAdapter(SQL, conn)
            da.Fill(dt)

            If RadioButton15.Checked = True Then
                SQL = ""
                SQL = "SELECT faclist.facid, faclist.fname, faclist.co, faclist.ab, faclist.dis, faclist.year, 'N' as Flag FROM FACILITY, FACLIST WHERE faclist.FACID <> 0 and "
                SQL = SQL & "facility.facid = faclist.facid and "
                SQL = SQL & "facility.fname <> faclist.fname and "
                SQL = SQL & "facility.co = faclist.co and "
                SQL = SQL & "facility.ab = faclist.ab and "
                SQL = SQL & "facility.dis = faclist.dis and "
                SQL = SQL & "facility.year = faclist.year"
                SQL = SQL & " AND facility.Year IN ("
                SQL = SQL & SqlNumberList(GetYears())
                SQL = SQL & ")"

                cmd = New OleDbCommand
                cmd.CommandText = SQL
                cmd.Connection = conn

                reader = cmd.ExecuteReader
                cnt = 0
                While reader.Read
                    ' Rows are filled by position, which relies on the list-mode base query
                    ' producing these seven columns in this order, with Flag last.
                    dr = dt.NewRow
                    dr.Item(0) = reader("FACID").ToString
                    dr.Item(1) = reader("FNAME").ToString
                    dr.Item(2) = reader("CO").ToString
                    dr.Item(3) = reader("AB").ToString
                    dr.Item(4) = reader("DIS").ToString
                    dr.Item(5) = reader("YEAR").ToString
                    dr.Item(6) = reader("FLAG").ToString
                    dt.Rows.Add(dr)
                    cnt = cnt + 1
                End While
                If (cnt > 0) Then
                    MsgBox("There are " & cnt & "record(s) in the selected facility list with different facility name(s) other than the facility name(s) in the database. These records are marked as 'N' in the Flag column.", MsgBoxStyle.OkOnly, "Emission Report")
                End If

                reader.Close()

                SQL = ""
                ' The NOT EXISTS subquery matches only the five key columns, so a list row that
                ' exists under another name was counted in the N group above rather than here.
                SQL = "SELECT *, 'M' as Flag FROM FACLIST WHERE (FACID <> 0) and "
                SQL = SQL & "(NOT EXISTS (SELECT facility.facid, facility.co, facility.ab, facility.dis, facility.year FROM FACILITY WHERE faclist.FACID <> 0 and "
                SQL = SQL & "facility.facid = faclist.facid and "
                SQL = SQL & "facility.co = faclist.co and "
                SQL = SQL & "facility.ab = faclist.ab and "
                SQL = SQL & "facility.dis = faclist.dis and "
                SQL = SQL & "facility.year = faclist.year))"
                SQL = SQL & " AND Year IN ("
                SQL = SQL & SqlNumberList(GetYears())
                SQL = SQL & ")"

                ' The first reader is closed before the same command runs again on the same
                ' connection.
                cmd.CommandText = SQL
                reader = cmd.ExecuteReader
                cnt = 0
                While reader.Read
                    dr = dt.NewRow
                    dr.Item(0) = reader("FACID").ToString
                    dr.Item(1) = reader("FNAME").ToString
                    dr.Item(2) = reader("CO").ToString
                    dr.Item(3) = reader("AB").ToString
                    dr.Item(4) = reader("DIS").ToString
                    dr.Item(5) = reader("YEAR").ToString
                    dr.Item(6) = reader("FLAG").ToString
                    dt.Rows.Add(dr)
                    cnt = cnt + 1
                End While
                If (cnt > 0) Then
                    MsgBox("There are " & cnt & "record(s) in the selected facility list that do not exist in the project database. These records are marked as 'M' in the Flag column.", MsgBoxStyle.OkOnly, "Emission Report")
                End If

            End If

            ' The grid is bound through a BindingSource. The connection is closed before the
            ' dialog opens, because the table already holds every row.
            bindingSource.DataSource = dt
            p.DataGridView1.DataSource = bindingSource
            conn.Close()
            p.ShowDialog()

        Catch ex As Exception
            ' On failure, the reader and the connection are closed if they were created.
            MsgBox("Failed checking facilities: " & ex.ToString)
            If reader IsNot Nothing Then reader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Single-facility mode takes its year from the chosen facility's fifth TextBox3 field, so the
    ''' year combo is disabled.
    ''' </summary>
    Private Sub RadioButton18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.CheckedChanged
        ComboBox5.Enabled = False
    End Sub

    ''' <summary>
    ''' Ticks all eight section boxes; Button5 clears them.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        CheckBox1.Checked = True
        CheckBox2.Checked = True
        CheckBox3.Checked = True
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        CheckBox7.Checked = True
        CheckBox8.Checked = True

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False

    End Sub
End Class
