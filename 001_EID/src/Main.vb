<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Accepts no arguments, a single project file path, or the keyword "PROJECT" followed by a
    ''' path. Any other count or keyword shows an error and closes the main window. Every exception
    ''' is swallowed, so a failing LoadProject leaves the window open with no message.
    ''' </summary>
    Sub GetCommandLineParam()

        Dim CmdLine() As String = Environment.GetCommandLineArgs()
        Dim n As Integer
        Dim ProjectType As String
        Dim ProjectPath As String
        Dim ErrorMessage As String = "Command line error"
        'Exe     project  filename
        '0          1       2

        Try
            ' CmdLine(0) is the executable path, so n counts only the user arguments. For example,
            ' "app.exe a.eid" gives n = 1 and "app.exe PROJECT a.eid" gives n = 2.
            n = UBound(CmdLine, 1)

            ' With two arguments, the first must equal "PROJECT" exactly.
            If n = 2 Then
                ProjectType = CmdLine(1)
                ProjectPath = CmdLine(2)

                If ProjectType = "PROJECT" Then
                    ProjectGFlag = True
                    MsgBox("everything is ok " + ProjectType + " " + ProjectPath)
                Else
                    MsgBox("Please check your input parameters.  They appear to be invalid.", , ErrorMessage)
                    Me.Close() 'close the main
                End If
            ElseIf n = 0 Then
                'do nothing
            ElseIf n = 1 Then
                ' This runs the same three steps in the same order that MainOpenProject runs after
                ' a file is chosen.
                LoadProject(CmdLine(1))
                ProjectNameWorkspace() ' load the path to the workspace
                LoadRecentProjects()
            Else
                MsgBox("Please check your input parameters.  They appear to be invalid.", , ErrorMessage)
                Me.Close() 'close the main
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' The order matters here. FMain is set first, and the flags are reset before
    ''' GetCommandLineParam, so a project loaded from the command line is not overwritten
    ''' afterwards. MainTitle runs after that so the title can show the loaded project name.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set the main form pointer
        FMain = Me

        'Log the start up
        UserLogFile(1) ' start up

        'Load Context Menus
        LoadContextMenus()

        'Load Recent Projects
        LoadRecentProjects()

        'Turn off the menu options
        MenuItemsONOFF("OFF")

        'Set the LoadProject flag to false
        LoadProjectFlag = False
        ' ProjectGFlag is set to True only by the two-argument "PROJECT" form of the command line.
        ProjectGFlag = False

        'Test for command line
        GetCommandLineParam()

        'Set the Main title
        MainTitle()

        'Load the Start page
        AddStartTab("Start Page")
        ' Focus can only be set after AddStartTab, once the start tab exists.
        FStart.ComboBox1.Focus()

    End Sub


    Private Sub ProjectViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectViewToolStripMenuItem.Click
        ProjectViewOnOff()
    End Sub

    ''' <summary>
    ''' Called once from Main_Load, before any project or tab is opened.
    ''' </summary>
    Sub LoadContextMenus()

        'Load Parent UD Context Menu
        UDParentContextMenuLoad()

        'Load Parent DB Context Menu
        DatabaseContextMenuLoad()

        'Load Output Context Menu
        OutputContextMenuLoad()

        'Load Parent Query Menu
        QueryParentContextMenuLoad()

        'Load Query Context Menu
        QueryContextMenuLoad()

        'Load Parent Report Context Menu
        ReportParentContextMenuLoad()

        'Load the Report Context Menu
        ReportContextMenuLoad()

        'Load the UD List Context Menu
        UDContextMenuLoad()

        'Load the Project Context Menu
        ProjectContextMenuLoad()

        'Load Parent Output Menu
        OutputParentContextMenuLoad()

        'Load Close Tab Menu
        CloseTabLoad()

    End Sub

    ''' <summary>
    ''' With ProjectName "" the title is "HARP - Emission Inventory Module v" plus HARPEIDVersion.
    ''' With ProjectName "Site1" the text " - [Site1]" is appended.
    ''' </summary>
    Sub MainTitle()
        If ProjectName = "" Then
            Me.Text = "HARP - Emission Inventory Module v" & HARPEIDVersion & ""
        Else
            Me.Text = "HARP - Emission Inventory Module v" & HARPEIDVersion & " - " & "[" & ProjectName & "]"
        End If
    End Sub

    ''' <summary>
    ''' Type must match one of the listed strings exactly. An unknown Type adds no tab but still
    ''' makes TabControl1 visible. SubType is used only for "List". The explorer types ignore
    ''' Filename and use fixed tab titles.
    ''' </summary>
    Sub AddTabPage(ByVal Type As String, ByVal SubType As String, ByVal Filename As String)
        Select Case Type
            Case "Query"
                AddQueryTab(Filename)
            Case "Report"
                AddReportTab(Filename)
            Case "List"
                AddListTab(Filename, SubType)
            Case "Facility"
                AddFacilityExplorerTab("Facility Explorer")
            Case "Areawide"
                AddAreawideExplorerTab("Areawide Source Explorer")
            Case "Receptor"
                AddReceptorExplorerTab("Receptor Explorer")
        End Select
        TabControl1.Visible = True
    End Sub

    ''' <summary>
    ''' Only "OFF" and "ON" do anything. Any other value leaves the menus unchanged. Only "OFF" sets
    ''' the status text. Both branches switch the same ten items, so a menu added to one branch must
    ''' be added to the other.
    ''' </summary>
    Sub MenuItemsONOFF(ByVal switch As String)
        Select Case switch
            Case "OFF"
                CloseProjectToolStripMenuItem.Enabled = False
                InputEditDataToolStripMenuItem.Enabled = False
                QueryDataToolStripMenuItem.Enabled = False
                CreateReportsToolStripMenuItem.Enabled = False
                OutputDataToolStripMenuItem.Enabled = False
                DatabaseUtilitiesToolStripMenuItem.Enabled = False
                AddProjectToZipArchiveToolStripMenuItem1.Enabled = False
                CreateAUserDefinedListToolStripMenuItem.Enabled = False
                GeoTranCalculatorToolStripMenuItem.Enabled = False
                SettingsToolStripMenuItem.Enabled = False
                StatusLabel.Text = "To begin, start a new project or open an existing project."
            Case "ON"
                CloseProjectToolStripMenuItem.Enabled = True
                InputEditDataToolStripMenuItem.Enabled = True
                QueryDataToolStripMenuItem.Enabled = True
                CreateReportsToolStripMenuItem.Enabled = True
                OutputDataToolStripMenuItem.Enabled = True
                DatabaseUtilitiesToolStripMenuItem.Enabled = True
                AddProjectToZipArchiveToolStripMenuItem1.Enabled = True
                CreateAUserDefinedListToolStripMenuItem.Enabled = True
                GeoTranCalculatorToolStripMenuItem.Enabled = True
                SettingsToolStripMenuItem.Enabled = True
        End Select
    End Sub

    Private Sub StartPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartPageToolStripMenuItem.Click
        ' TabControl1 is hidden when its last tab closes, so it must be shown again before the
        ' start tab is added.
        If TabControl1.Visible = False Then
            TabControl1.Visible = True
        End If
        AddStartTab("Start Page")
        FStart.ComboBox1.Focus()
    End Sub

    Private Sub NewProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewProjectToolStripMenuItem.Click
        MainNewProject()
    End Sub

    ''' <summary>
    ''' The current project is unloaded before the dialog opens. If the user answers No, the current
    ''' project stays loaded and no dialog is shown.
    ''' </summary>
    Sub MainNewProject()
        Using f As New NewProject
        If LoadProjectFlag = True Then 'If a project is loaded, ask if it should be unloaded first.
            If MsgBox("Are you sure you want to exit out of your current project " & ProjectPath & "?", _
            MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes Then
                ProjectUnload() ''end current project
                f.ShowDialog()
            Else 'user does not want to unload current project
                Exit Sub
            End If
        Else
            f.ShowDialog()
        End If
        End Using
    End Sub

    Private Sub OpenProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProjectToolStripMenuItem.Click
        MainOpenProject()
    End Sub

    ''' <summary>
    ''' The current project is unloaded only after a file is chosen and the user confirms.
    ''' Cancelling at either step keeps it loaded.
    ''' </summary>
    Sub MainOpenProject()
        Try
            Dim f As New OpenFileDialog
            f.Filter = "Emission Inventory Project File *.eid|*.eid"
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' An OK result with an empty file name skips loading.
                If f.FileName = "" Then
                    'back to main application
                Else
                    If LoadProjectFlag = True Then 'If a project is loaded, ask if it should be unloaded first.
                        If MsgBox("Are you sure you want to exit out of your current project " & ProjectPath & "?", _
                        MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes Then
                            ProjectUnload() ''end current project
                        Else 'user does not want to unload current project
                            Exit Sub
                        End If
                    End If
                    Me.Cursor = Cursors.WaitCursor
                    'open project file (*.eid)
                    LoadProject(f.FileName.ToString)
                    Me.Cursor = Cursors.Default
                End If
            End If

            ' These two calls run even when the dialog was cancelled or nothing was loaded.
            ProjectNameWorkspace() ' load the path to the workspace
            LoadRecentProjects()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CloseProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseProjectToolStripMenuItem.Click
        ProjectUnload() 'close and unload project
    End Sub

    Private Sub CloseTabToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseTabToolStripMenuItem.Click
        'close tab
        Try
            ' With no tab open, SelectedTab is Nothing, and the resulting exception ends the
            ' handler in the Catch. The label is read before the tab is removed because
            ' UpdateTabList needs it afterwards.
            Dim TabLabel As String = TabControl1.SelectedTab.Text
            ' A leading "*" in the tab text marks unsaved changes. The warning defaults to No, so
            ' pressing Enter keeps the tab.
            If TabLabel.StartsWith("*") Then
                'tab is not saved
                If MsgBox("File in this tab has not been saved.  Continue to close?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Warning") = MsgBoxResult.No Then
                    'continue to show file
                    Exit Sub
                End If
            End If
            FMain.TabControl1.Focus() ' Mono's TabControl fails to remove a page that holds the focused control.
            TabControl1.Controls.Remove(TabControl1.SelectedTab)

            If TabControl1.TabPages.Count = 0 Then
                ' With no pages left the control is hidden. AddTabPage and the Start Page menu
                ' make it visible again.
                TabControl1.Visible = False
            End If


            ' The tab list entry is matched by the tab's label text.
            UpdateTabList("DELETE", TabLabel)

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub CloseAllTabsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllTabsToolStripMenuItem.Click
        CloseAllTabs()
    End Sub

    Sub CloseAllTabs()
        ' The tabs are hidden only when CheckSaveCloseTab returns True. Otherwise TabControl1
        ' stays as it is.
        Dim f As Boolean = CheckSaveCloseTab()
        If f = True Then
            TabControl1.Visible = False
        End If
    End Sub

End Class
