''' <summary>
''' Displays a rich-text report that can be zoomed, searched, printed and saved, loading it on form
''' load from either a temporary file or the current report file, depending on a flag that
''' SetNewReport must set beforehand. Printing depends on BeginPrint resetting a character offset
''' and page counter, which PrintPage then advances one page at a time. Search runs through a
''' separate Find window, whose text box, case checkbox and button this form reads and enables.
''' Saving first rewrites the report's first line to name the target file, then updates tabs,
''' project folder and project tree as needed.
''' </summary>
Public Class ReportPage
    Dim checkPrint As Integer
    ''' <summary>
    ''' Mirrors the control's wrap state and the menu check; starts True, so the first toggle turns
    ''' wrapping off.
    ''' </summary>
    Dim wordWRAP As Boolean = True
    Dim zoom As Double
    ''' <summary>
    ''' Read only during Load to pick the source file, so it must be set before the form is shown.
    ''' </summary>
    Dim NewReport As Boolean
    Private WithEvents FindWin As Find
    Dim pagenumber As Integer
    Dim reportFilename As String


    Private Sub ReportPage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registers this form in the shared FReports reference, which FindAgain reads the
        ' selection from.
        FReports = Me
        If NewReport = True Then
            RichTextBoxPrintCtrl1.LoadFile(tempEMSrptFile, RichTextBoxStreamType.RichText)
        Else
            RichTextBoxPrintCtrl1.LoadFile(ReportFile, RichTextBoxStreamType.RichText)
        End If
        ' Pages default to landscape; the page setup dialog can change this later.
        PrintDocument1.DefaultPageSettings.Landscape = True
    End Sub

    Public Sub SetNewReport(Value As Boolean)
        NewReport = Value
    End Sub

    ''' <summary>
    ''' Flips the control, the field and the menu check together so the three never disagree.
    ''' </summary>
    Public Sub WordWrapSwitch()
        If wordWRAP = True Then
            RichTextBoxPrintCtrl1.WordWrap = False
            wordWRAP = False
            WordToolStripMenuItem.Checked = False
        Else
            RichTextBoxPrintCtrl1.WordWrap = True
            wordWRAP = True
            WordToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Resets per print or preview run; without this a second run would start at the character
        ' where the previous one ended and keep counting pages from there.
        checkPrint = 0
        pagenumber = 0
    End Sub

    ''' <summary>
    ''' Print returns the index of the first character that did not fit, which becomes the start for
    ''' the next page; for example with 5000 characters and 1800 fitting on page one, checkPrint
    ''' becomes 1800, which is below 5000, so another page follows.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Print each page of the RichTextBox.
        checkPrint = RichTextBoxPrintCtrl1.Print(checkPrint, RichTextBoxPrintCtrl1.TextLength, e)
        ' Check for more pages.
        If (checkPrint < RichTextBoxPrintCtrl1.TextLength) Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        pagenumber += 1
        ' The footer uses fixed coordinates measured from the bottom of the page bounds, not the
        ' margins: a rule 70 units up, the file name at x 100 and the page number at x 900.
        e.Graphics.DrawLine(Pens.Gray, 100, e.PageBounds.Height - 70, 985, e.PageBounds.Height - 70)
        Using footerFont As New Font("Courier New", 9, FontStyle.Regular)
            e.Graphics.DrawString(ReportFile, footerFont, Brushes.Black, 100, e.PageBounds.Height - 65)
            e.Graphics.DrawString("Page " & pagenumber, footerFont, Brushes.Black, 900, e.PageBounds.Height - 65)
        End Using
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' Returns to 100 percent zoom.
        RichTextBoxPrintCtrl1.ZoomFactor = 1.0F
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        zoom = RichTextBoxPrintCtrl1.ZoomFactor
        ' Divides by 1.5 only if the result stays at or above 1/64; at 0.02 the result 0.0133
        ' would fall below, so the zoom stays unchanged.
        If zoom / 1.5 >= ((1) / Math.Pow(2, (6))) Then
            RichTextBoxPrintCtrl1.ZoomFactor = zoom / 1.5
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        zoom = RichTextBoxPrintCtrl1.ZoomFactor
        ' Multiplies by 1.5 only if the result stays at or below 64; at 50 the result 75 exceeds
        ' it, so the zoom stays at 50.
        If zoom * 1.5 <= ((1) * Math.Pow(2, (6))) Then
            RichTextBoxPrintCtrl1.ZoomFactor = zoom * 1.5
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            ' Mono's Print Preview leaves its preview controller on the document.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PageSetupToolStripMenuItem.Click
        ' The dialog edits a copy of the current defaults, which are written back only when the
        ' user confirms.
        PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
        Try
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub WordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WordToolStripMenuItem.Click
        WordWrapSwitch()
    End Sub

    Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindToolStripMenuItem.Click
        FReports = Me
        ' Reuses the existing Find window when it is still alive; a closed, disposed window is
        ' replaced with a new one.
        If Not IsNothing(FindWin) Then
            If FindWin.IsDisposed = False Then
                FindWin.WindowState = FormWindowState.Normal
                FindWin.BringToFront()
            Else
                FindWin = New Find
                FindWin.Show()
            End If
        Else
            FindWin = New Find
            FindWin.Show()
        End If
    End Sub

    Public Sub FindSearch()
        Dim StringToFox, strText As String
        Dim locationFound As Integer
        Dim CheckCase As Microsoft.VisualBasic.CompareMethod

        ' A checked box means case-sensitive binary comparison; otherwise text comparison ignores
        ' case.
        If FFind.CheckBox1.Checked = True Then
            CheckCase = CompareMethod.Binary
        Else
            CheckCase = CompareMethod.Text
        End If

        strText = RichTextBoxPrintCtrl1.Text
        StringToFox = FFind.TextBox1.Text
        ' InStr is 1-based and returns 0 when nothing matches; searching "abc xyz" for "xyz"
        ' returns 5, so the selection below starts at index 4.
        locationFound = InStr(1, strText, StringToFox, CheckCase)
        If locationFound = 0 Then
            Dim message As String
            Dim title As String
            message = "String: '" & FFind.TextBox1.Text.ToString & "' not found"
            title = "No Matches"
            MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The Find window's button is enabled only after a successful first search, so repeat
            ' searches follow a known match.
            FFind.Button1.Enabled = False
        Else
            RichTextBoxPrintCtrl1.Select(locationFound - 1, FFind.TextBox1.Text.Length)
            RichTextBoxPrintCtrl1.ScrollToCaret()
            RichTextBoxPrintCtrl1.Focus()
            FFind.Button1.Enabled = True
        End If
    End Sub

    Public Sub FindAgain()
        Dim StringToFox As String
        Dim locationFound As Integer
        Dim CheckCase As Microsoft.VisualBasic.CompareMethod

        ' SelectionStart is 0-based, so adding 2 gives the 1-based position one past the current
        ' match start; a match at index 4 resumes searching at index 5 and is not found again.
        locationFound = FReports.RichTextBoxPrintCtrl1.SelectionStart + 2

        If FFind.CheckBox1.Checked = True Then
            CheckCase = CompareMethod.Binary
        Else
            CheckCase = CompareMethod.Text
        End If

        StringToFox = FFind.TextBox1.Text
        locationFound = InStr(locationFound, RichTextBoxPrintCtrl1.Text, StringToFox, CheckCase)
        If locationFound = 0 Then
            Dim message As String
            Dim title As String
            message = "String: '" & FFind.TextBox1.Text.ToString & "' not found"
            title = "No Matches"
            MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            RichTextBoxPrintCtrl1.Select(locationFound - 1, FFind.TextBox1.Text.Length)
            RichTextBoxPrintCtrl1.ScrollToCaret()
            RichTextBoxPrintCtrl1.Focus()
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveReport()
    End Sub

    Public Sub SaveReport()
        Dim ReportSaveAs As Windows.Forms.SaveFileDialog
' Declining an overwrite jumps back here, so the dialog is shown again until the user saves or
' cancels.
dialog:
        ReportSaveAs = New SaveFileDialog()
        ReportSaveAs.Filter = "HARP Report (*.rtf)|*.rtf"
        ReportSaveAs.DefaultExt = ".rtf"
        ReportSaveAs.Title = "Save Report"
        ' The system prompt is off because the checks below ask their own overwrite
        ' question.
        ReportSaveAs.OverwritePrompt = False
        ReportSaveAs.InitialDirectory = IO.Path.GetDirectoryName(ProjectPath)
        ReportSaveAs.ShowDialog()

        ' An empty name means the dialog was cancelled; its result is not checked otherwise.
        If ReportSaveAs.FileName = "" Then
        Else
            ' A file already in the project has its open tab closed, is saved and copied if
            ' needed, then the method returns without adding another project node.
            If ChkIfFileExistsInProject(ReportSaveAs.FileName) = True Then
                If MsgBox("The filename " + IO.Path.GetFileName(ReportSaveAs.FileName) + " already exists in the project.  Do you want to replace the existing file?", vbYesNo, "Overwrite Warning") = vbYes Then
                    ReportFile = ReportSaveAs.FileName
                    CloseOpenTab(ReportSaveAs.FileName)
                    ' Only a new report renames the currently selected main tab and its tab list
                    ' entry.
                    If NewReport = True Then
                        FMain.TabControl1.TabPages.Item(FMain.TabControl1.SelectedIndex).Text = IO.Path.GetFileName(ReportSaveAs.FileName)
                        UpdateTabList("CHANGE", IO.Path.GetFileName(ReportSaveAs.FileName))
                    End If
                    SaveListFile(ReportSaveAs.FileName)
                    If ChckIfFileSavedtoProjectDirectory(ReportSaveAs.FileName) = False Then
                        Project.FileCopyToProjectFolder(ReportSaveAs.FileName)
                    End If
                    Exit Sub
                Else
                    GoTo dialog
                End If
            Else
                ' For files outside the project, only an existing file on disk triggers the
                ' overwrite question.
                If IO.File.Exists(ReportSaveAs.FileName) Then
                    If MsgBox("The file " + IO.Path.GetFileName(ReportSaveAs.FileName) + " already exists.  Do you want to replace the existing file?", vbYesNo, "Overwrite Warning") <> vbYes Then
                        GoTo dialog
                    End If
                End If
                ReportFile = ReportSaveAs.FileName
                If NewReport = True Then
                    FMain.TabControl1.TabPages.Item(FMain.TabControl1.SelectedIndex).Text = IO.Path.GetFileName(ReportSaveAs.FileName)
                    UpdateTabList("CHANGE", IO.Path.GetFileName(ReportSaveAs.FileName))
                End If
                SaveListFile(ReportSaveAs.FileName)
                If ChckIfFileSavedtoProjectDirectory(ReportSaveAs.FileName) = False Then
                    Project.FileCopyToProjectFolder(ReportSaveAs.FileName)
                End If
                ' Adds the saved file to the project tree as a report; this runs only in the
                ' branch for files not yet in the project.
                Project.AddNodeSaveAs("REPORT", ReportSaveAs.FileName, False)
            End If
        End If
    End Sub

    Public Sub SaveListFile(Filename As String)
        ' This replaces the first line with the file name line, both in the view
        ' and in the saved file.
        Dim headerLength As Integer = RichTextBoxPrintCtrl1.Text.IndexOf(vbLf)
        If headerLength < 0 Then headerLength = RichTextBoxPrintCtrl1.TextLength
        RichTextBoxPrintCtrl1.Select(0, headerLength)
        RichTextBoxPrintCtrl1.SelectedText = "File name: " + Filename
        ' The saved file includes the rewritten header line, which also stays in the view.
        RichTextBoxPrintCtrl1.SaveFile(Filename, RichTextBoxStreamType.RichText)
    End Sub

    ''' <summary>
    ''' Export writes a copy without rewriting the header or changing ReportFile, tabs or the
    ''' project.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        Dim ReportSaveAs As Windows.Forms.SaveFileDialog
        ReportSaveAs = New SaveFileDialog()
        ReportSaveAs.Filter = "HARP Report (*.rtf)|*.rtf"
        ReportSaveAs.DefaultExt = ".rtf"
        ReportSaveAs.Title = "Save Report"
        ReportSaveAs.InitialDirectory = IO.Path.GetDirectoryName(ProjectPath)
        ReportSaveAs.RestoreDirectory = True
        ReportSaveAs.ShowDialog()
        If Not ReportSaveAs.FileName = "" Then
            RichTextBoxPrintCtrl1.SaveFile(ReportSaveAs.FileName)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' Opens the reports topic of the compiled help file in the application files folder.
        Help.ShowHelp(Me, AppFilesPath() + "\" + "eim.chm", HelpNavigator.Topic, "reports.htm")
    End Sub

End Class
