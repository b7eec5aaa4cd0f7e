''' <summary>
''' Builds the right-click menus for the project explorer and the tab strip, and handles their
''' clicks. Each Load routine clears one of the shared menus held in GlobalVariables, refills it
''' with newly created items, and attaches Click handlers from this module. The handlers do no work
''' of their own. They pass a tab kind, type code and mode to FMain.AddTabPage, or a category string
''' to Project.AddNode or Project.RemoveNode, or call Project's zip, backup and database routines.
''' Closing a tab depends on GlobalVariables.TabIndex already pointing at the chosen tab when its
''' menu item is clicked.
''' </summary>
Module ContextMenu

    ''' <summary>
    ''' Fills the UD parent menu with three "create list" entries and one "add existing list" entry.
    ''' The three create entries differ only in the type code their handlers pass on.
    ''' </summary>
    Public Sub UDParentContextMenuLoad()

        Dim FACLISTCreateFile As New ToolStripMenuItem
        Dim POLLISTCreateFile As New ToolStripMenuItem
        Dim RECLISTCreateFile As New ToolStripMenuItem
        Dim LISTAddFile As New ToolStripMenuItem

        FACLISTCreateFile.Text = "Create a Facility List"
        POLLISTCreateFile.Text = "Create a Pollutant List"
        RECLISTCreateFile.Text = "Create a Receptor List"
        LISTAddFile.Text = "Add Existing List"

        ' Clearing first lets this routine run any number of times; without it, each call would
        ' append another set of four items, each still wired to its handler.
        GlobalVariables.mnuUDParentContextMenu.Items.Clear()
        GlobalVariables.mnuUDParentContextMenu.Items.Add(FACLISTCreateFile)
        GlobalVariables.mnuUDParentContextMenu.Items.Add(POLLISTCreateFile)
        GlobalVariables.mnuUDParentContextMenu.Items.Add(RECLISTCreateFile)
        GlobalVariables.mnuUDParentContextMenu.Items.Add(LISTAddFile)

        'EVENT HANDLERS FOR SUB MENUS IN THE SECTION LIST OF THE PROJECT EXPLORER
        AddHandler FACLISTCreateFile.Click, AddressOf FACLISTmnuNewFile_Click
        AddHandler POLLISTCreateFile.Click, AddressOf POLLISTmnuNewFile_Click
        AddHandler RECLISTCreateFile.Click, AddressOf RECLISTmnuNewFile_Click
        AddHandler LISTAddFile.Click, AddressOf LISTmnuAddFile_Click

    End Sub

    ''' <summary>
    ''' Opens a new tab of kind "List" in "New" mode with type code "FAC"; the POL and REC handlers
    ''' below differ only in that code.
    ''' </summary>
    Public Sub FACLISTmnuNewFile_Click(sender As Object, e As EventArgs)

        GlobalForms.FMain.AddTabPage("List", "FAC", "New")

    End Sub

    Public Sub POLLISTmnuNewFile_Click(sender As Object, e As EventArgs)

        GlobalForms.FMain.AddTabPage("List", "POL", "New")

    End Sub

    Public Sub RECLISTmnuNewFile_Click(sender As Object, e As EventArgs)

        GlobalForms.FMain.AddTabPage("List", "REC", "New")

    End Sub

    ''' <summary>
    ''' Hands the category "LIST" to Project.AddNode, the same call the Output, Report and Query
    ''' "add existing" handlers make with their own category strings.
    ''' </summary>
    Public Sub LISTmnuAddFile_Click(sender As Object, e As EventArgs)

        Project.AddNode("LIST")

    End Sub

    ''' <summary>
    ''' Shared by the project menu and the per-file output menu; it ignores sender, so every item
    ''' wired to it opens the same folder.
    ''' </summary>
    Public Sub OpenWinExplorer(sender As Object, e As EventArgs)

        Dim ProjectDirectory As String

        ' GetDirectoryName drops the file name from ProjectPath, so the folder containing the
        ' project file is opened, not the file itself.
        ProjectDirectory = System.IO.Path.GetDirectoryName(GlobalVariables.ProjectPath)

        ' Each "" inside the literal yields one quote mark, so the folder reaches explorer.exe as
        ' one quoted argument; C:\My Projects becomes explorer.exe "C:\My Projects", which keeps a
        ' path with spaces from splitting.
        Shell("explorer.exe """ & ProjectDirectory & """", AppWinStyle.MaximizedFocus)

    End Sub

    ''' <summary>
    ''' Project root menu: zip the project, or open its folder in Windows Explorer.
    ''' </summary>
    Public Sub ProjectContextMenuLoad()

        Dim mnuPackageProject As New ToolStripMenuItem
        Dim mnuOpenWinExplorer As New ToolStripMenuItem

        mnuPackageProject.Text = "Add Project to Zip Archive"
        mnuOpenWinExplorer.Text = "Open Project Folder"

        GlobalVariables.mnuProjectParentContextMenu.Items.Clear()
        GlobalVariables.mnuProjectParentContextMenu.Items.Add(mnuPackageProject)
        GlobalVariables.mnuProjectParentContextMenu.Items.Add(mnuOpenWinExplorer)

        AddHandler mnuPackageProject.Click, AddressOf mnuPackageProject_Click
        ' The same handler is attached here and in OutputContextMenuLoad; each menu owns a
        ' separate item object, so removing one does not affect the other.
        AddHandler mnuOpenWinExplorer.Click, AddressOf OpenWinExplorer

    End Sub

    Public Sub mnuPackageProject_Click(sender As Object, e As EventArgs)

        Project.ZipProject()
    End Sub

    ''' <summary>
    ''' Database menu built with the same clear-then-add pattern as the others.
    ''' </summary>
    Public Sub DatabaseContextMenuLoad()

        Dim mnuBackUpDatabase As New ToolStripMenuItem
        Dim mnuChangeDatabase As New ToolStripMenuItem
        Dim mnuRestoreDatabase As New ToolStripMenuItem

        mnuBackUpDatabase.Text = "Backup Database"
        mnuChangeDatabase.Text = "Change Database"

        GlobalVariables.mnuDatabaseContextMenu.Items.Clear()
        ' Items appear in the order they are added, so Change Database shows above Backup Database
        ' regardless of declaration order.
        GlobalVariables.mnuDatabaseContextMenu.Items.Add(mnuChangeDatabase)
        GlobalVariables.mnuDatabaseContextMenu.Items.Add(mnuBackUpDatabase)


        AddHandler mnuBackUpDatabase.Click, AddressOf mnuBackUpDatabase_Click
        AddHandler mnuChangeDatabase.Click, AddressOf mnuChangeDatabase_Click

    End Sub

    Public Sub mnuBackUpDatabase_Click(sender As Object, e As EventArgs)

        Project.BackupDatabase()
    End Sub

    Public Sub mnuChangeDatabase_Click(sender As Object, e As EventArgs)

        Project.ChangeDatabase()
    End Sub

    ''' <summary>
    ''' Output parent menu with a single entry that adds an existing file under the "OUTPUT"
    ''' category.
    ''' </summary>
    Public Sub OutputParentContextMenuLoad()

        Dim mnuOutputAddFile As New ToolStripMenuItem


        mnuOutputAddFile.Text = "Add Existing File"

        GlobalVariables.mnuOutputParentContextMenu.Items.Clear()
        GlobalVariables.mnuOutputParentContextMenu.Items.Add(mnuOutputAddFile)

        AddHandler mnuOutputAddFile.Click, AddressOf OUTPUTmnuAddFile_Click

    End Sub

    Public Sub OUTPUTmnuAddFile_Click(sender As Object, e As EventArgs)

        Project.AddNode("OUTPUT")
    End Sub

    ''' <summary>
    ''' Per-file output menu: remove the file from the project, or open the project folder.
    ''' </summary>
    Public Sub OutputContextMenuLoad()
        Dim OUTPUTDeleteFile As New ToolStripMenuItem
        Dim mnuOpenWinExplorer As New ToolStripMenuItem

        OUTPUTDeleteFile.Text = "Remove File from Project"
        mnuOpenWinExplorer.Text = "Open Project Folder"

        GlobalVariables.mnuOutputContextMenu.Items.Clear()
        GlobalVariables.mnuOutputContextMenu.Items.Add(OUTPUTDeleteFile)
        GlobalVariables.mnuOutputContextMenu.Items.Add(mnuOpenWinExplorer)

        AddHandler OUTPUTDeleteFile.Click, AddressOf OUTPUTmnuDelete_Click
        AddHandler mnuOpenWinExplorer.Click, AddressOf OpenWinExplorer

    End Sub

    ''' <summary>
    ''' Only the category string is passed, not the clicked item, so the choice of which node to
    ''' remove is left to Project.RemoveNode.
    ''' </summary>
    Public Sub OUTPUTmnuDelete_Click(sender As Object, e As EventArgs)

        Project.RemoveNode("OUTPUT")
    End Sub

    ''' <summary>
    ''' Report parent menu with a create entry and an add-existing entry.
    ''' </summary>
    Public Sub ReportParentContextMenuLoad()

        Dim REPORTCreateFile As New ToolStripMenuItem
        Dim REPORTAddFile As New ToolStripMenuItem

        REPORTCreateFile.Text = "Create a New Report"
        REPORTAddFile.Text = "Add Existing Report"

        GlobalVariables.mnuReportParentContextMenu.Items.Clear()
        GlobalVariables.mnuReportParentContextMenu.Items.Add(REPORTCreateFile)
        GlobalVariables.mnuReportParentContextMenu.Items.Add(REPORTAddFile)

        AddHandler REPORTAddFile.Click, AddressOf REPORTmnuAddFile_Click

    End Sub

    Public Sub REPORTmnuAddFile_Click(sender As Object, e As EventArgs)

        Project.AddNode("REPORT")
    End Sub

    Public Sub QueryParentContextMenuLoad()

        Dim QueryCreateFile As New ToolStripMenuItem
        Dim QueryAddFile As New ToolStripMenuItem

        QueryCreateFile.Text = "Create a New Query"
        QueryAddFile.Text = "Add Existing Query"

        GlobalVariables.mnuQueryParentContextMenu.Items.Clear()
        GlobalVariables.mnuQueryParentContextMenu.Items.Add(QueryCreateFile)
        GlobalVariables.mnuQueryParentContextMenu.Items.Add(QueryAddFile)

        AddHandler QueryAddFile.Click, AddressOf QuerymnuAddFile_Click
        AddHandler QueryCreateFile.Click, AddressOf QuerymnuCreate_Click

    End Sub

    Public Sub QuerymnuAddFile_Click(sender As Object, e As EventArgs)

        Project.AddNode("QUERY")
    End Sub

    ''' <summary>
    ''' Query tabs are opened with an empty type code, whereas list tabs need FAC, POL or REC to
    ''' pick their kind.
    ''' </summary>
    Public Sub QuerymnuCreate_Click(sender As Object, e As EventArgs)

        GlobalForms.FMain.AddTabPage("Query", "", "New")
    End Sub

    Public Sub QueryContextMenuLoad()
        Dim QueryDeleteFile As New ToolStripMenuItem

        QueryDeleteFile.Text = "Remove Query from Project"

        GlobalVariables.mnuQueryContextMenu.Items.Clear()
        GlobalVariables.mnuQueryContextMenu.Items.Add(QueryDeleteFile)

        AddHandler QueryDeleteFile.Click, AddressOf QuerymnuDelete_Click

    End Sub

    Public Sub QuerymnuDelete_Click(sender As Object, e As EventArgs)

        Project.RemoveNode("QUERY")
    End Sub

    ''' <summary>
    ''' Per-report menu whose visible entry removes the report from the project under the "REPORT"
    ''' category.
    ''' </summary>
    Public Sub ReportContextMenuLoad()
        Dim REPORTPrintFile As New ToolStripMenuItem
        Dim REPORTDeleteFile As New ToolStripMenuItem

        REPORTPrintFile.Text = "Print Report"
        REPORTDeleteFile.Text = "Remove Report from Project"

        GlobalVariables.mnuReportContextMenu.Items.Clear()
        GlobalVariables.mnuReportContextMenu.Items.Add(REPORTDeleteFile)

        AddHandler REPORTDeleteFile.Click, AddressOf REPORTmnuDelete_Click

    End Sub

    Public Sub REPORTmnuDelete_Click(sender As Object, e As EventArgs)

        Project.RemoveNode("REPORT")
    End Sub

    ''' <summary>
    ''' Per-list menu whose visible entry removes the list from the project under the "LIST"
    ''' category.
    ''' </summary>
    Public Sub UDContextMenuLoad()

        Dim UDCMSaveToFileCSV As New ToolStripMenuItem
        Dim UDCMEmissionSummaryReportFacility As New ToolStripMenuItem
        Dim UDCMEmissionSummaryReportProcess As New ToolStripMenuItem
        Dim UDCMEmissionSummaryReportDrilldown As New ToolStripMenuItem
        Dim UDCMQualityAssuranceReport As New ToolStripMenuItem
        Dim UDCMOutputSourcesReceptors As New ToolStripMenuItem
        Dim LISTDeleteFile As New ToolStripMenuItem

        UDCMSaveToFileCSV.Text = "Export Data to File"
        UDCMEmissionSummaryReportFacility.Text = "Generate Emission Summary Report by Facility"
        UDCMEmissionSummaryReportProcess.Text = "Generate Emission Summary Report by Process"
        UDCMEmissionSummaryReportDrilldown.Text = "Generate Prioritization Report"
        UDCMQualityAssuranceReport.Text = "Generate Quality Assurance Report"
        UDCMOutputSourcesReceptors.Text = "Output Sources and Receptors to Air Dispersion Analysis"
        LISTDeleteFile.Text = "Remove List from Project"

        GlobalVariables.mnuUDContextMenu.Items.Clear()
        GlobalVariables.mnuUDContextMenu.Items.Add(LISTDeleteFile)


        AddHandler LISTDeleteFile.Click, AddressOf LISTmnuDelete_Click

    End Sub

    Public Sub LISTmnuDelete_Click(sender As Object, e As EventArgs)

        Project.RemoveNode("LIST")


    End Sub

    ''' <summary>
    ''' Tab-strip menu with one "Close Tab" entry.
    ''' </summary>
    Public Sub CloseTabLoad()
        Dim mnuCloseTab As New ToolStripMenuItem

        mnuCloseTab.Text = "Close Tab"

        GlobalVariables.mnuCloseTabContextMenu.Items.Clear()
        GlobalVariables.mnuCloseTabContextMenu.Items.Add(mnuCloseTab)

        AddHandler mnuCloseTab.Click, AddressOf MnuCloseTab_Click

    End Sub

    ''' <summary>
    ''' Acts on the tab at GlobalVariables.TabIndex, so that index must be set to the right-clicked
    ''' tab before this menu opens; otherwise a different tab closes.
    ''' </summary>
    Public Sub MnuCloseTab_Click(sender As Object, e As EventArgs)
        Try
            ' The title is read before the page is removed because the tab-history update at the
            ' end needs the name after the page is gone.
            Dim TabName As String = GlobalForms.FMain.TabControl1.TabPages.Item(GlobalVariables.TabIndex).Text
            ' A title such as "*Report1" triggers the prompt, while "Report1" closes at once.
            ' DefaultButton2 makes No the default, so pressing Enter keeps the tab.
            If TabName.StartsWith("*") Then
                'if not saved
                If MsgBox("File in this tab has not been saved.  Continue to close?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Warning") = MsgBoxResult.No Then Return

            End If

            FMain.TabControl1.Focus() ' Mono's TabControl fails to remove a page that holds the focused control.
            ' Removing by index from Controls drops the TabPage itself; the tab history is then
            ' updated with the name captured earlier.
            GlobalForms.FMain.TabControl1.Controls.RemoveAt(GlobalVariables.TabIndex)
            ' With no pages left, the empty control is hidden rather than shown blank.
            If GlobalForms.FMain.TabControl1.TabPages.Count = 0 Then
                GlobalForms.FMain.TabControl1.Visible = False
            End If

            'remove from tab history
            GlobalFunctions.UpdateTabList("DELETE", TabName)

        Catch ex As Exception
            'An error occures during under when user close tab. It's have to be cause of a bug and may lost data in other tabs
        End Try

    End Sub

End Module
