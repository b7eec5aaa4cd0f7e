Imports System.Data.OleDb
Imports System.IO
Imports System.Math

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Dialog Forms"
#Region "Check Closed Tab"
    Function CheckSaveCloseTab() As Boolean
        'this function checks if there are still tabs open with active changes in the textboxes
        Dim i As Integer = 0
        Dim tmp As String
        Dim s() As String
        ' OpenedTabs is a "/"-separated list of tab names, and a leading "*" marks unsaved
        ' changes.
        tmp = GlobalVariables.OpenedTabs
        s = Split(tmp, "/")
        For i = 0 To UBound(s)
            ' An empty entry ends the function with False. Splitting an empty list gives one empty
            ' entry, so this includes the case of no open tabs.
            If (s(i) <> "") Then
                If s(i).StartsWith("*") Then
                    ' Answering No stops here. Tabs earlier in the list have already been closed
                    ' and removed from the list.
                    If MsgBox("File " + s(i) + " has not been saved.  Continue to close?", vbCritical + vbYesNo + vbDefaultButton2, "Warning") = MsgBoxResult.No Then
                        Return False
                    End If
                End If
                ' This always removes the first tab page. It relies on OpenedTabs listing tabs in
                ' the same order as TabControl1.
                FMain.TabControl1.Focus() ' Mono's TabControl fails to remove a page that holds the focused control.
                FMain.TabControl1.Controls.RemoveAt(0)
                ' The list entry is removed along with its page, so both stay in step.
                UpdateTabList("DELETE", s(i))
            Else
                CheckSaveCloseTab = False
                Exit Function
            End If
        Next
        CheckSaveCloseTab = True
    End Function
#End Region

    '################################################################
    ' Menu 
    '################################################################

#Region "File Menu"
    '################################################################
    ' Recent used projects with number
    '################################################################
    Private Sub mnuRP1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRP1.Click
        ' Declining keeps the current project loaded and loads nothing.
        If (GlobalVariables.LoadProjectFlag = True) Then
            If (MsgBox("Are you sure you want to exit out of your current project " + GlobalVariables.ProjectPath + "?", MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes) Then
                ProjectUnload()
            Else
                Exit Sub
            End If
        End If
        LoadProject(GlobalVariables.RP1)
        ProjectNameWorkspace()
        ' The recent-project list is rebuilt after the load, so the menu reflects the project just
        ' opened.
        LoadRecentProjects()
    End Sub

    Private Sub mnuRP2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRP2.Click
        If (GlobalVariables.LoadProjectFlag = True) Then
            If (MsgBox("Are you sure you want to exit out of your current project " + GlobalVariables.ProjectPath + "?", MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes) Then
                ProjectUnload()
            Else
                Exit Sub
            End If
        End If
        LoadProject(GlobalVariables.RP2)
        ProjectNameWorkspace()
        LoadRecentProjects()
    End Sub

    Private Sub mnuRP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRP3.Click
        If (GlobalVariables.LoadProjectFlag = True) Then
            If (MsgBox("Are you sure you want to exit out of your current project " + GlobalVariables.ProjectPath + "?", MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes) Then
                ProjectUnload()
            Else
                Exit Sub
            End If
        End If
        LoadProject(GlobalVariables.RP3)
        ProjectNameWorkspace()
        LoadRecentProjects()
    End Sub

    Private Sub mnuRP4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRP4.Click
        If (GlobalVariables.LoadProjectFlag = True) Then
            If (MsgBox("Are you sure you want to exit out of your current project " + GlobalVariables.ProjectPath + "?", MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes) Then
                ProjectUnload()
            Else
                Exit Sub
            End If
        End If
        LoadProject(GlobalVariables.RP4)
        ProjectNameWorkspace()
        LoadRecentProjects()
    End Sub

    '################################################################
    ' Exit button
    '################################################################
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Tabs are closed before the form closes.
        CloseAllTabs()
        Me.Close()
    End Sub

    Private Sub AddProjectToZipArchiveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddProjectToZipArchiveToolStripMenuItem1.Click
        ZipProject()
    End Sub

    Private Sub BackupDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupDatabaseToolStripMenuItem.Click
        BackupDatabase()
    End Sub

    Private Sub ChangeDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeDatabaseToolStripMenuItem.Click
        ChangeDatabase()
    End Sub

    Private Sub CompactAndRepairDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompactAndRepairDatabaseToolStripMenuItem.Click
        CompactRepairDatabase()
    End Sub
#End Region

#Region "Input Menu"
    '################################################################
    ' Input menu items: facility list 
    '################################################################

    Private Sub FacilityListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacilityListToolStripMenuItem.Click
        AddTabPage("List", "FAC", "New")
    End Sub

    '################################################################
    ' Input menu items: Pollutant list file
    '################################################################
    Private Sub PollutantListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PollutantListToolStripMenuItem.Click
        AddTabPage("List", "POL", "New")
    End Sub

    '################################################################
    ' Input menu items: Receptor list file
    '################################################################
    Private Sub ReceptorListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceptorListToolStripMenuItem.Click
        AddTabPage("List", "REC", "New")
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim Fsetting As New Settings
        Fsetting.ShowDialog()

    End Sub
#End Region

#Region "Tool Bar Button"
    '################################################################
    ' Tool bar buttons: new and open project
    '################################################################
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        MainNewProject()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        MainOpenProject()
    End Sub

    '################################################################
    ' Tool bar buttons: On/Off Project View
    '################################################################
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ProjectViewOnOff()
    End Sub

    Sub ProjectViewOnOff()
        ' The menu item's check state is the on/off flag. The toolbar button only mirrors it.
        If (ProjectViewToolStripMenuItem.Checked = True) Then
            SplitContainer1.Panel1Collapsed = True
            ProjectViewToolStripMenuItem.Checked = False
            ToolStripButton3.Checked = False
        Else
            SplitContainer1.Panel1Collapsed = False
            ProjectViewToolStripMenuItem.Checked = True
            ToolStripButton3.Checked = True
        End If
    End Sub
#End Region

#Region "Help Menu"
    Private Sub AboutEmissionInventoryModuleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutEmissionInventoryModuleToolStripMenuItem.Click
        Dim Faboutbox As New AboutBox1
        Faboutbox.ShowDialog()
    End Sub
#End Region
#End Region

#Region "Main Tree Views Controls"
    Private Sub FacilityAndEmissionDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacilityAndEmissionDataToolStripMenuItem.Click
        AddTabPage("Facility", "", "")
    End Sub

    Private Sub TreeViewProjectView_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewProjectView.AfterSelect
        If Not e.Node.Parent Is Nothing AndAlso e.Node.Parent.GetType Is GetType(TreeNode) Then
            ' This stores the parent's index as a string, for example "2" for a child of the third
            ' root node. Selecting a root node leaves the previous value in place. That is why
            ' every reader also checks TreeLevelNode = 1.
            GlobalVariables.nodeLevel = e.Node.Parent.Index.ToString()
        End If
    End Sub

    Private Sub TreeViewProjectView_DoubleClick(sender As Object, e As EventArgs) Handles TreeViewProjectView.DoubleClick
        Dim NodeFile As String = ""
        Try
            NodeFile = TreeViewProjectView.SelectedNode.Text
            GlobalVariables.nodeIndex = TreeViewProjectView.SelectedNode.Index
            GlobalVariables.TreeLevelNode = GetNodeNestingLevel(TreeViewProjectView.SelectedNode)

            ' These checks rely on nodeLevel set by AfterSelect, which runs before the double
            ' click is handled. A double click with no selected node throws on SelectedNode.Text
            ' and is ignored by the catch.
            If GlobalVariables.nodeLevel = "1" And GlobalVariables.nodeIndex = 0 And GlobalVariables.TreeLevelNode = 1 Then
                AddTabPage("Facility", "", "")
            ElseIf GlobalVariables.nodeLevel = "1" And GlobalVariables.nodeIndex = 1 And GlobalVariables.TreeLevelNode = 1 Then
                AddTabPage("Areawide", "", "")
            ElseIf GlobalVariables.nodeLevel = "1" And GlobalVariables.nodeIndex = 2 And GlobalVariables.TreeLevelNode = 1 Then
                AddTabPage("Receptor", "", "")
            ElseIf GlobalVariables.nodeLevel = "2" And GlobalVariables.TreeLevelNode = 1 Then
                ' The node text is treated as a file name relative to the project folder. For a
                ' project at C:\P\a.prj and a node "q1.qry", this gives C:\P\q1.qry.
                NodeFile = Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + TreeViewProjectView.SelectedNode.Text
                AddTabPage("Query", "", NodeFile)

            ElseIf GlobalVariables.nodeLevel = "3" And GlobalVariables.TreeLevelNode = 1 Then
                NodeFile = Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + TreeViewProjectView.SelectedNode.Text
                AddTabPage("Report", "", NodeFile)

            ElseIf GlobalVariables.nodeLevel = "4" And GlobalVariables.TreeLevelNode = 1 Then
                NodeFile = Path.GetDirectoryName(GlobalVariables.ProjectPath) + "\" + TreeViewProjectView.SelectedNode.Text
                ' The extension is upper-cased, so .fac and .FAC both match. Any other extension
                ' opens nothing.
                Select Case (Path.GetExtension(NodeFile).ToUpper)
                    Case ".FAC"
                        AddTabPage("List", "FAC", NodeFile)
                    Case ".POL"
                        AddTabPage("List", "POL", NodeFile)
                    Case ".REC"
                        AddTabPage("List", "REC", NodeFile)
                End Select
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A root node returns 0 and its direct child returns 1. For example, a node two steps below a
    ''' root returns 2.
    ''' </summary>
    Function GetNodeNestingLevel(node As TreeNode) As Integer
        Dim objNode As TreeNode = node
        Dim nNestingLevel As Integer = 0

        Do Until objNode.Parent Is Nothing
            objNode = objNode.Parent
            nNestingLevel += 1
        Loop

        Return nNestingLevel

    End Function

    ' mouse action on the treeview control
    Private Sub TreeViewProjectView_MouseDown(sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewProjectView.MouseDown
        Try
            TreeViewProjectView.ContextMenuStrip = Nothing
            ' Setting SelectedNode to a different node raises AfterSelect, which refreshes
            ' nodeLevel before the checks below read it. On empty space GetNodeAt returns Nothing,
            ' the next line throws, and the catch leaves no menu. This works because the menu was
            ' already cleared on the line above.
            TreeViewProjectView.SelectedNode = TreeViewProjectView.GetNodeAt(e.X, e.Y)
            GlobalVariables.nodeIndex = TreeViewProjectView.SelectedNode.Index  ' the index of the selected node
            GlobalVariables.TreeLevelNode = GetNodeNestingLevel(TreeViewProjectView.SelectedNode)

            If e.Button = System.Windows.Forms.MouseButtons.Left Then

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The first matching branch wins. Child nodes (TreeLevelNode 1) are told apart by
                ' their parent's index in nodeLevel. Root nodes (TreeLevelNode 0) are told apart
                ' by their own nodeIndex.
                If GlobalVariables.nodeLevel = "4" And GlobalVariables.TreeLevelNode = 1 Then 'user data node
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuUDContextMenu

                ElseIf GlobalVariables.nodeLevel = "2" And GlobalVariables.TreeLevelNode = 1 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuQueryContextMenu

                ElseIf GlobalVariables.nodeLevel = "3" And GlobalVariables.TreeLevelNode = 1 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuReportContextMenu

                ElseIf GlobalVariables.nodeLevel = "5" And GlobalVariables.TreeLevelNode = 1 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuOutputContextMenu

                ElseIf GlobalVariables.nodeIndex = 4 And GlobalVariables.TreeLevelNode = 0 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuUDParentContextMenu

                ElseIf GlobalVariables.nodeLevel = "0" And GlobalVariables.TreeLevelNode = 1 And GlobalVariables.nodeIndex = 1 Then  ' Databases
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuDatabaseContextMenu

                ElseIf GlobalVariables.nodeIndex = 2 And GlobalVariables.TreeLevelNode = 0 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuQueryParentContextMenu

                ElseIf GlobalVariables.nodeIndex = 3 And GlobalVariables.TreeLevelNode = 0 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuReportParentContextMenu

                ElseIf GlobalVariables.nodeIndex = 0 And GlobalVariables.TreeLevelNode = 0 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuProjectParentContextMenu

                ElseIf GlobalVariables.nodeIndex = 5 And GlobalVariables.TreeLevelNode = 0 Then
                    TreeViewProjectView.ContextMenuStrip = GlobalVariables.mnuOutputParentContextMenu

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Emission Menu"
    Private Sub AreawideRegionalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AreawideRegionalToolStripMenuItem.Click

        AddTabPage("Areawide", "", "")

    End Sub
    Private Sub ReceptorsegSchoolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceptorsegSchoolsToolStripMenuItem.Click

        AddTabPage("Receptor", "", "")

    End Sub
#End Region

#Region "Query Menu"
    Private Sub QueryDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QueryDataToolStripMenuItem.Click
        AddTabPage("Query", "", "New")
    End Sub
#End Region

#Region "Report Menu"

    Private Sub SQLViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLViewerToolStripMenuItem.Click
        Dim FSQL As New SQLMDI
        FSQL.ShowDialog()
    End Sub

    Private Sub EmissionSummariesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmissionSummariesToolStripMenuItem.Click
        FEmissionReport = New EmissionReport
        FEmissionReport.ShowDialog()
    End Sub

#End Region
#Region "Tab Control"
    'for right-click on a tab control
    Private Sub TabControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles TabControl1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            For i As Integer = 0 To TabControl1.TabCount - 1
                Dim r As Rectangle = TabControl1.GetTabRect(i)
                If r.Contains(e.X, e.Y) Then
                    ' TabIndex records which tab was right-clicked, for the close-tab menu handler
                    ' to act on.
                    GlobalVariables.TabIndex = i
                    ' The menu is attached only when the click falls on a tab header. A right
                    ' click elsewhere on the control shows no menu.
                    TabControl1.ContextMenuStrip = GlobalVariables.mnuCloseTabContextMenu
                    Exit Sub
                End If
            Next
        End If
    End Sub
    Private Sub TabControl1_MouseUp(sender As Object, e As MouseEventArgs) Handles TabControl1.MouseUp
        ' The menu is detached again so that it only applies to the tab found on mouse down.
        TabControl1.ContextMenuStrip = Nothing
    End Sub
#End Region
#Region "Update Menu"
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        Try
            ' The update check needs an open connection and a closed project. Any exception from
            ' the check is swallowed here.
            If (IsConnectedToInternet()) = True Then
                If (GlobalVariables.LoadProjectFlag) = True Then
                    If MsgBox("You must close your current project before you checking for updates. Do you want to close your project now?", MsgBoxStyle.YesNo, "Exit Project") = MsgBoxResult.Yes Then
                        ' The project is unloaded before the version check, never after it.
                        ProjectUnload()
                        GetCurrentVersionFromXMLonURL()
                    Else
                        Exit Sub
                    End If
                Else
                    GetCurrentVersionFromXMLonURL()
                End If
            Else
                MsgBox("No internet connection detected.  You must have an internet connection in order to use this feature.", MsgBoxStyle.Information, "Internet connection not detected")
            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Data and Import Menu"
    Private Sub DatabaseInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseInformationToolStripMenuItem.Click
        Dim DB As New DatabaseVersion
        DB.ShowDialog()
    End Sub
    Private Sub GeoTranCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoTranCalculatorToolStripMenuItem.Click
        OpenGeoTrans()
    End Sub
    Private Sub ConvertDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertDatabaseToolStripMenuItem.Click
        Dim Faccess As New ConvertDatabase
        Faccess.ShowDialog()
    End Sub
    Private Sub ImportFromCEIDARS25TransactionFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromCEIDARS25TransactionFileToolStripMenuItem.Click
        If MsgBox("WARNING! The imported data will overwrite (not merge with) " +
                  "the existing data that contain the same primary keys (e.g., YEAR, FACID, CO, AB, DIS)." +
                  "  And orphaned records will not be imported.  Do you wish to proceed?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
            ' All tabs close before the import dialog opens, so no tab shows data that the import
            ' replaces. Answering No at the warning leaves both tabs and data untouched.
            MsgBox("The program must close all tab windows during the import process.  Click OK to continue.")
            CloseAllTabs()
            Dim FDataMerge As New ImportData
            FDataMerge.ShowDialog()
        Else
            Exit Sub
        End If
    End Sub

    Public Sub ProgressUpdate(inc As Single, str As String)
        ' Value is an Integer, so inc is rounded when assigned. It must lie between the bar's
        ' Minimum and Maximum, or the assignment throws.
        GProgress.ProgressBar1.Value = inc
        GProgress.Label1.Text = str
        GProgress.Refresh()

    End Sub

    'Import from access database.
    Private Sub ImportFromHARPDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromHARPDatabaseToolStripMenuItem.Click
        Dim MSDBName As String
        Dim fd As New OpenFileDialog

        If MsgBox("WARNING! The imported data will overwrite the existing data that contain the same primary keys (e.g., YEAR, FACID, CO, AB, DIS).  Do you wish to proceed?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
            ' Tabs close before the file dialog opens. Cancelling the dialog afterwards still
            ' leaves them closed.
            MsgBox("The program must close all tab windows during the import process.  Click OK to continue.")
            CloseAllTabs()
            fd.Filter = "Microsoft Office Access (*.mdb)|*.mdb"
            fd.FilterIndex = 2 'open with access database only
            fd.RestoreDirectory = True
            If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                MSDBName = fd.FileName 'This will be the name of the HARP Access Database
                ' The status label stays on this text until the import finishes.
                StatusLabel.Text = "Conversion in progress..."

                My.Forms.ProgressBar.Show()
                GProgress.Text = "Conversion Status"
                GProgress.ProgressBar1.Maximum = 130
                GProgress.ProgressBar1.Minimum = 0
                GProgress.ProgressBar1.Value = 0
                GProgress.Label1.Text = "Please wait..."
                My.Forms.ProgressBar.Refresh()
                ' This runs before the twelve copies, which only append rows to the Temp tables.
                ClearTempTables()
                Refresh()

                ' Jet lets a query in this connection read a table from another .mdb by naming its
                ' path in brackets, as in [C:\x.mdb].BLDG. So all twelve copies below run on
                ' objconnection alone. Opening the source here makes a file that Jet cannot open
                ' fail before any row is written. The Jet 4.0 provider reads only .mdb files and
                ' only loads in a 32-bit process.
                Dim objXConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MSDBName & "")
                Dim objXComm As New OleDbCommand
                Dim objconnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                Try
                objXComm.Connection = objXConn
                objXComm.Connection.Open()

                Dim objX As New OleDbCommand
                objX.Connection = objconnection
                objX.Connection.Open()
                ' The bar runs 0 to 130. The twelve copies step by 10 from 0 to 110, then 120 and
                ' 125 cover the save phase and 130 marks the end. A new step must stay inside 0 to
                ' 130, or assigning ProgressBar1.Value throws.
                ProgressUpdate(0, "Transferring data to temporary table 1 of 12")
                ' INSERT INTO without a column list fills the target columns by position. The
                ' order of each SELECT list must therefore match the column order of its Temp
                ' table. Every listed column must also exist in the source table, or the statement
                ' throws and the steps after it do not run.
                objX.CommandText = "INSERT INTO TempBLDG SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT FROM [" & MSDBName & "].BLDG"
                objX.ExecuteNonQuery()

                ProgressUpdate(10, "Transferring data to temporary table 2 of 12")
                objX.CommandText = "INSERT INTO TempBLDGPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN FROM [" & MSDBName & "].BLDGPNTS"
                objX.ExecuteNonQuery()

                ProgressUpdate(20, "Transferring data to temporary table 3 of 12")
                objX.CommandText = "INSERT INTO TempDEVICE SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO, SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF, EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV FROM [" & MSDBName & "].DEVICE"
                objX.ExecuteNonQuery()

                ProgressUpdate(30, "Transferring data to temporary table 4 of 12")
                objX.CommandText = "INSERT INTO TempEMISSION SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3, EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID, CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED, ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS FROM [" & MSDBName & "].EMISSION"
                objX.ExecuteNonQuery()

                ProgressUpdate(40, "Transferring data to temporary table 5 of 12")
                objX.CommandText = "INSERT INTO TempEXCESS SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS FROM [" & MSDBName & "].EXCESS"

                objX.ExecuteNonQuery()

                CheckDatabase()

                ' The caption and the 0 to 130 range are set again after CheckDatabase, before the
                ' next ProgressUpdate uses values up to 130.
                GProgress.Text = "Conversion Status"
                GProgress.ProgressBar1.Maximum = 130
                GProgress.ProgressBar1.Minimum = 0
                ProgressUpdate(50, "Transferring data to temporary table 6 of 12")
                objX.CommandText = "INSERT INTO TempFACILITY SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT, FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH, FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG, PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT, AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM, FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG, EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD, FSTATE, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84, USERID, RPF50M, POPDENFACT, OTHERFACT1N, OTHERFACT1, OTHERFACT2N, OTHERFACT2, OTHERFACT3N, OTHERFACT3, ANNUALOPHOUR, CAN_PRI_MULT, CHRONIC_PRI_MULT FROM [" & MSDBName & "].FACILITY"
                objX.ExecuteNonQuery()

                ProgressUpdate(60, "Transferring data to temporary table 7 of 12")
                objX.CommandText = "INSERT INTO TempPROCESS SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT, FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK, HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S, PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL, PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT FROM [" & MSDBName & "].PROCESS"
                objX.ExecuteNonQuery()

                ProgressUpdate(70, "Transferring data to temporary table 8 of 12")
                objX.CommandText = "INSERT INTO TempPROP SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT FROM [" & MSDBName & "].PROP"
                objX.ExecuteNonQuery()

                ProgressUpdate(80, "Transferring data to temporary table 9 of 12")
                objX.CommandText = "INSERT INTO TempPROPPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER, UTME, UTMN, ELEVATION FROM [" & MSDBName & "].PROPPNTS"
                objX.ExecuteNonQuery()

                ProgressUpdate(90, "Transferring data to temporary table 10 of 12")
                objX.CommandText = "INSERT INTO TempRECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM [" & MSDBName & "].RECEP"

                objX.ExecuteNonQuery()

                ProgressUpdate(100, "Transferring data to temporary table 11 of 12")
                objX.CommandText = "INSERT INTO TempSTACK SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK, STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83, SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH, ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM [" & MSDBName & "].STACK"
                objX.ExecuteNonQuery()

                ProgressUpdate(110, "Transferring data to temporary table 12 of 12")
                objX.CommandText = "INSERT INTO TempS_UP SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT, HOW_PRESENT, S_UPU, NOTE_SUP FROM [" & MSDBName & "].S_UP"

                objX.ExecuteNonQuery()
                Catch
                    objconnection.Close()
                    objXConn.Close()
                    My.Forms.ProgressBar.Close()
                    StatusLabel.Text = "Operation stopped.  The database might not be a valid HARP database."
                    Throw
                End Try

                ' Both connections close before the Save calls, so the Save steps do not share
                ' this connection.
                objconnection.Close()
                objXConn.Close()
                ProgressUpdate(120, "Updating Data...")

                ProgressUpdate(125, "Tranferring data to the user's database...")
                ' Facility data is saved first, then the tables that carry the same CO, FACID, AB,
                ' DIS key columns.
                SaveFacData()
                SaveReleaseData()
                SaveDeviceData()
                SaveProcessData()
                SaveEmissionData()
                SaveExcessData()
                SaveSUPData()
                SaveBLDGData()
                SaveBLDGPntsData()

                SavePROPData()
                SavePROPPntsData()
                SaveRECEPData()
                ProgressUpdate(130, "Finished")
                My.Forms.ProgressBar.Close()
                ' The view info is refreshed only after every Save step, so it shows the merged
                ' data.
                UpdateGetFacilityDataInfoFromDatabase()
                UpdateGetAreawideDataInfoFromDatabase()
                UpdateGetReceptorDataInfoFromDatabase()
                MsgBox("Import Completed", MsgBoxStyle.Information, "HARP")
                StatusLabel.Text = "Ready"
            Else
                StatusLabel.Text = "Operation stopped.  The database might not be a valid HARP database."
            End If
        End If
    End Sub
#End Region

End Class
