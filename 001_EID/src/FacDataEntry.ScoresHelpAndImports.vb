' Handles the facility data entry form's buttons and menus for priority scores, saving, help and
' Excel imports, and builds the SQL that reads one facility's score summary. Before any dialog
' that depends on stored data, such as the advanced adjustment factors or the score-by-pollutant
' screen, the handlers call SaveFACData so that dialog sees the user's current edits. The handlers
' rely on form state set elsewhere: YEAR, FACID, CO, AB and DIS form the query key, EMSType
' chooses the emission ID branch, and the import handlers store the chosen path in fdeExcelFile
' before opening fdeExcelImport. Every help handler opens a topic in eim.chm under AppFilesPath().
Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take values from zero in declaration order, so CEIDARSR is 0 and NEWBLDG is 28.
    ''' Inserting a member shifts every later value, which matters anywhere these values are stored
    ''' or compared as integers.
    ''' </summary>
    Public Enum FormName
        CEIDARSR
        FACID
        ADDRESSLOC
        CONTACT
        ADDINFO
        AREADESIG
        DEVICE
        FEEREPORT
        LASTUPDATED
        PRIORITY
        PROCESS
        RELEASE
        SUPPLEMENTAL
        EMISSION
        BLDG
        BLDGPNTS
        PROP
        PROPPNTS
        EXCESS
        EMISSIONT
        EMISSIONC
        NEWEMISSION
        NEWEMISSIONT
        NEWEMISSIONC
        NEWRELEASE
        NEWDEVICE
        NEWPROCESS
        NEWSUP
        NEWBLDG
    End Enum
    ''' <summary>
    ''' Each of these four delegates takes no arguments and returns nothing, so any parameterless
    ''' Sub can be bound to it.
    ''' </summary>
    Public Delegate Sub DrawBLDGSafe()
    Public Delegate Sub DrawPROPSafe()
    Public Delegate Sub ChangeTextsSafe()
    Public Delegate Sub RecWarnSafe()

#Region "Calculate Emissions"

    ''' <summary>
    ''' Returns the query by assigning to the function name. The three numeric key parts go through
    ''' SqlInteger, which throws on text that is not a whole number, so bad input never reaches the
    ''' SQL text. AB and DIS are quoted with each single quote doubled, so a value of A'B is written
    ''' as 'A''B'.
    ''' </summary>
    Private Function BuildScoreSummarySQL() As String
        BuildScoreSummarySQL = "SELECT Proximity, PriorityMultiplier, ProximityMethod, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, " &
                "CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS" &
                " FROM FACILITY " &
                "WHERE year = " & SqlInteger(YEAR) & " and facid = " & SqlInteger(FACID) & " and " &
                "co = " & SqlInteger(CO) & " and " &
                "ab = '" & Replace(AB, "'", "''") & "' and " &
                "dis = '" & Replace(DIS, "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Integer, which allows surrounding white
    ''' space and a leading sign but no separators or decimals. For example, " +07 " becomes "7",
    ''' while "1,000" throws FormatException. A value outside Long's range throws OverflowException.
    ''' The result is always plain digits, with a minus sign if negative.
    ''' </summary>
    Private Shared Function SqlInteger(ByVal value As String) As String
        Return Long.Parse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#Region "ScoreSummary"

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' The Try covers both creating and showing the dialog, and any failure is reported with
        ' the exception's full ToString text.
        Try
            'Call up Multipathway Pollutant Factors edit form
            Dim EditPollFactors As New PollutantFactors()
            EditPollFactors.ShowDialog()
        Catch ex As Exception
            MsgBox("Failed displaying multipathway pollutant factors: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs SaveFACData and opens the advanced factors editor only when the user chooses OK; Cancel
    ''' leaves the edits unsaved and opens nothing. There is no Try here, so an exception from
    ''' SaveFACData leaves the click handler before the editor is created.
    ''' </summary>
    Private Sub btnPAFedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPAFedit.Click
        'Call up OtherPriorityFactors edit form
        If MsgBox("You must save your data first before editing the advanced adjustment factors.  Would you like to save your changes now?", MsgBoxStyle.OkCancel, "Save Changes") = MsgBoxResult.Ok Then
            SaveFACData()
            Dim EditPriorityFactors As New OtherPriorityFactors
            EditPriorityFactors.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Each node's Tag is used as that node's tooltip text. The tooltip is reset only when the text
    ''' changes, because setting it on every mouse move would restart the tooltip again and again.
    ''' Moving over empty space clears it.
    ''' </summary>
    Private Sub TreeView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        Dim node As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)

        If node IsNot Nothing Then
            If node.Tag <> ToolTip1.GetToolTip(TreeView1) Then
                ToolTip1.SetToolTip(TreeView1, node.Tag)
            End If
        Else
            ToolTip1.SetToolTip(TreeView1, "")
        End If
    End Sub

    ''' <summary>
    ''' The screen is created before the save but shown only when LoadTempFacTable returns False and
    ''' CalculateScores then returns 0. Any other result ends the click without showing it, and
    ''' CalculateScores is not called at all if LoadTempFacTable returns True.
    ''' </summary>
    Private Sub btnScoreByPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScoreByPol.Click
        'Call up score by pollutant screen
        Dim ScoreByPol As New PriScoreByPollutant
        SaveFACData()
        If LoadTempFacTable() = False Then
            If CalculateScores() = 0 Then
                ScoreByPol.ShowDialog()

            End If
        End If

    End Sub
#End Region

#Region "Emission Right Click"
    ''' <summary>
    ''' Passes the current row's columns 3 and 4 to the ID change dialog as the device and process
    ''' IDs. The three cases differ only in the type letter they pass. If EMSType is any other
    ''' value, nothing is shown.
    ''' </summary>
    Private Sub ChangeDeviceAndorProcessIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeDeviceAndorProcessIDToolStripMenuItem.Click
        Dim frmDeviceProcess As New fdeChangeEmissionID
        ' Stops when no grid row is selected, which also keeps CurrentRow from being used with
        ' nothing chosen.
        If Me.DataGridView4.SelectedRows.Count = 0 Then Exit Sub
        Dim CurrentIndex As Integer = Me.DataGridView4.CurrentRow.Index
        Select Case EMSType
            Case "T"
                frmDeviceProcess.SetType("T")
                frmDeviceProcess.SetDEVID(Me.DataGridView4.Item(3, CurrentIndex).Value)
                frmDeviceProcess.SetPROID(Me.DataGridView4.Item(4, CurrentIndex).Value)
                frmDeviceProcess.ShowDialog()
            Case "C"
                frmDeviceProcess.SetType("C")
                frmDeviceProcess.SetDEVID(Me.DataGridView4.Item(3, CurrentIndex).Value)
                frmDeviceProcess.SetPROID(Me.DataGridView4.Item(4, CurrentIndex).Value)
                frmDeviceProcess.ShowDialog()
            Case "U"
                frmDeviceProcess.SetType("U")
                frmDeviceProcess.SetDEVID(Me.DataGridView4.Item(3, CurrentIndex).Value)
                frmDeviceProcess.SetPROID(Me.DataGridView4.Item(4, CurrentIndex).Value)
                frmDeviceProcess.ShowDialog()
        End Select

    End Sub

#End Region

#Region "Save Data"
    ''' <summary>
    ''' Saves, clears NewRecord, refreshes the title and tree, then confirms. NewRecord is cleared
    ''' only after SaveFACData returns, so a failed save jumps to the Catch with the record still
    ''' marked as new.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The handlers for Button18 through Button23 repeat Button17_Click step for step, so any
    ''' change to the save sequence has to be made in all seven.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub


    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
            MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try
    End Sub


#End Region

#Region "Help"
    ''' <summary>
    ''' Help.ShowHelp opens the named topic inside the compiled help file. The file path is
    ''' AppFilesPath() followed by a backslash and eim.chm.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydataentryscreen.htm")
    End Sub

    ''' <summary>
    ''' LinkLabel1 through LinkLabel6 all open the same field descriptions topic.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "facilitydatafielddescriptions.htm")
    End Sub

    ''' <summary>
    ''' Opens the building topic, unlike the facility topics above.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "building.htm")
    End Sub
#End Region

#Region "ImportFromExcel"
    ''' <summary>
    ''' A cancelled dialog or an empty file name does nothing. Otherwise the chosen path is stored
    ''' in fdeExcelFile before the import form is created and set up. This handler and the three
    ''' below differ only in the TrgtCntrl target they pass; the other FormSettings arguments are
    ''' the same in all four.
    ''' </summary>
    Private Sub StackImportExcel_Click(sender As Object, e As EventArgs) Handles StackImportExcel.Click
        Try
            Dim CmDlg As New OpenFileDialog
            ' The filter shows only .xls files.
            CmDlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            If CmDlg.ShowDialog = DialogResult.OK Then
                If CmDlg.FileName <> "" Then
                    fdeExcelFile = CmDlg.FileName
                    Dim frm As New fdeExcelImport
                    ' Release is the import target for this handler.
                    frm.FormSettings(fdeExcelImport.TrgtCntrl.Release, "", "", False, True)
                    frm.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed importing excel file: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the release import, with Device as the import target.
    ''' </summary>
    Private Sub DeviceImportExcel_Click(sender As Object, e As EventArgs) Handles DeviceImportExcel.Click
        Try
            Dim CmDlg As New OpenFileDialog
            CmDlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            If CmDlg.ShowDialog = DialogResult.OK Then
                If CmDlg.FileName <> "" Then
                    fdeExcelFile = CmDlg.FileName
                    Dim frm As New fdeExcelImport
                    frm.FormSettings(fdeExcelImport.TrgtCntrl.Device, "", "", False, True)
                    frm.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed importing excel file: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the release import, with Process as the import target.
    ''' </summary>
    Private Sub ProcessImportExcel_Click(sender As Object, e As EventArgs) Handles ProcessImportExcel.Click
        Try
            Dim CmDlg As New OpenFileDialog
            ' The pattern after the bar lists both *.xls and *.xlsx, so this dialog alone also
            ' shows .xlsx workbooks.
            CmDlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls; *.xlsx"
            If CmDlg.ShowDialog = DialogResult.OK Then
                If CmDlg.FileName <> "" Then
                    fdeExcelFile = CmDlg.FileName
                    Dim frm As New fdeExcelImport
                    frm.FormSettings(fdeExcelImport.TrgtCntrl.Process, "", "", False, True)
                    frm.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed importing excel file: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the release import, with Emission as the import target and only .xls shown.
    ''' </summary>
    Private Sub EmissionImportExcel_Click(sender As Object, e As EventArgs) Handles EmissionImportExcel.Click
        Try
            Dim CmDlg As New OpenFileDialog
            CmDlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            If CmDlg.ShowDialog = DialogResult.OK Then
                If CmDlg.FileName <> "" Then
                    fdeExcelFile = CmDlg.FileName
                    Dim frm As New fdeExcelImport
                    frm.FormSettings(fdeExcelImport.TrgtCntrl.Emission, "", "", False, True)
                    frm.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed importing excel file: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' These five menu items open the help topics for the release, device, process, emission and
    ''' supplemental sections, one topic each.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem1.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "releasedata.htm")
    End Sub
    Private Sub HelpToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem2.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "devicedata.htm")
    End Sub
    Private Sub HelpToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem3.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "processdata.htm")
    End Sub
    Private Sub HelpToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem4.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "emissiondata.htm")
    End Sub
    Private Sub HelpToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem5.Click
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "supplementaldata.htm")
    End Sub
#End Region

#Region "Links to Help"


    ''' <summary>
    ''' The three prioritization links each open their own topic: general, near-receptor and
    ''' non-inhalation.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "prioritization.htm")
    End Sub
    Private Sub LinkLabel8_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "prioritizationnearreceptor.htm")
    End Sub
    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "prioritizationnoninhalation.htm")
    End Sub
#End Region


End Class
