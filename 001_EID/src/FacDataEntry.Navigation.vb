Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Controls"
#End Region

    'Loads Existing Record or New Record
    Public Sub LoadNewOrExistingForm(ByVal i As Integer)

        ' Each branch stores the old FormType in LastForm before setting the new one, so LastForm
        ' always holds the code that was current before this call. Codes 21 to 28 are the "no
        ' records yet" forms of 13, 19, 20, 11, 6, 10, 12 and 14. Once records exist they resolve
        ' back to those codes, for example 25 becomes 6 and 26 becomes 10. A value with no
        ' matching Case leaves both variables unchanged.
        Select Case i

            'Device
            Case 6

                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    ' Only the codes change in this branch; the panel on screen is left as it is.
                    FormType = 6

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                End If

            'Process
            Case 10
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    'Check if record exists in database for form type
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 10

                        'Loads form
                        fdeAddFormPanels.LoadForm(fdeProcess, DockStyle.Fill)

                    Else

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        ' A device exists but no process, so only the code moves to 26. No panel
                        ' is loaded and no message is shown.
                        FormType = 26

                    End If

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    ' Processes need a device, so the new-device panel is shown first, before the
                    ' message box.
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device record before you can add a process record.", vbExclamation, "No Device Record Found")

                End If

            'Release
            Case 11

                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfReleaseHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 11

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 24

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewRelease, DockStyle.Fill)

                End If

            'Supplemental
            Case 12
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfSUPHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 12
                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 27

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewSupplemental, DockStyle.Fill)

                End If

            'AllEmissions
            Case 13

                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    ' The checks run device, then process, then emission, so the message names the
                    ' first missing prerequisite.
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 13

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsAll, DockStyle.Fill)
                            ' The emissions are loaded after LoadForm, so they fill the panel that
                            ' is now placed.
                            fdeEmissionsAll.LoadEmissions()

                        Else

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Only the code moves to 21 here; no panel is loaded for an empty
                            ' emission list.
                            FormType = 21

                        End If

                    Else
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        ' The message is shown, but no process panel is loaded here.
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")
                    End If
                Else
                    ' Any text other than exactly "False" takes the release branch, including an
                    ' empty box or "false" in lower case, so this compare decides which
                    ' prerequisite the user is sent to create.
                    If TextBox7.Text = "False" Then
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 25

                        'Loads form
                        fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                        'Display Message
                        MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                    Else
                        'Display Message
                        MsgBox("In this mode, all emission data needs to be associated with a release.  You need to create a release before adding emission data.  Please add a release before continuing.", vbExclamation, "No Emission Record Found")

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 24

                        'Loads form
                        fdeAddFormPanels.LoadForm(fdeNewRelease, DockStyle.Fill)

                    End If

                End If

            'Bldg Dim
            Case 14

                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfBLDGHasRecords(FACID, CO, AB, DIS, YEAR) = True Or fdeAddFormPanels.CheckIfPROPHasRecords(FACID, CO, AB, DIS, YEAR) = True Or fdeAddFormPanels.CheckIfReleaseHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    ' Release records alone are enough to reach code 14.
                    FormType = 14

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeBuildingProp, DockStyle.Fill)

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    ' This loads the same panel as the code 14 branch; only FormType tells the two
                    ' apart.
                    FormType = 28

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeBuildingProp, DockStyle.Fill)

                End If

            'Toxics
            Case 19
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionToxicsHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 19

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsToxics, DockStyle.Fill)
                            fdeEmissionsToxics.LoadEmissions()

                        Else
                            ' Pending edits are checked before Panel2 is cleared, since clearing
                            ' removes the panel that holds them.
                            fdeAddFormPanels.CheckSave()

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 22

                            ' After the clear Panel2 stays empty, because no panel is loaded for
                            ' code 22.
                            SplitContainer1.Panel2.Controls.Clear()
                            ' This reads LastForm through FDEFacDataEntry, not through this
                            ' instance, so it sees the value just assigned above only when that
                            ' reference is this same form. The emission table is refetched only
                            ' when the previous code was 19.
                            Select Case FDEFacDataEntry.LastForm
                                Case 19
                                    FDEFacEmission.GetEMISSIONTable()
                            End Select
                        End If

                    Else
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")

                    End If

                Else
                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                End If

            'Criteria
            Case 20
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionCriteriaHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 20

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsCriteria, DockStyle.Fill)
                            fdeEmissionsCriteria.LoadEmissions()

                        Else
                            fdeAddFormPanels.CheckSave()

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 23

                            ' After the clear Panel2 stays empty, because no panel is loaded for
                            ' code 23.
                            SplitContainer1.Panel2.Controls.Clear()
                            ' Same lookup as in the toxics branch: the emission table is refetched
                            ' only when LastForm read through FDEFacDataEntry is 19.
                            Select Case FDEFacDataEntry.LastForm
                                Case 19
                                    FDEFacEmission.GetEMISSIONTable()
                            End Select
                        End If
                    Else
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")

                    End If

                Else
                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                End If
            'AllEms
            Case 21

                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Case 21 resolves exactly as case 13 does.
                            FormType = 13

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsAll, DockStyle.Fill)
                            fdeEmissionsAll.LoadEmissions()

                        Else

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            FormType = 21

                        End If
                    Else

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")

                    End If

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                End If

            'Toxics
            Case 22
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionToxicsHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Case 22 resolves to 19 once toxic emission records exist.
                            FormType = 19

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsToxics, DockStyle.Fill)
                            fdeEmissionsToxics.LoadEmissions()

                        Else

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Unlike case 19, the panel is not cleared or swapped here.
                            ' LoadEmissions runs on fdeEmissionsToxics wherever it currently sits.
                            FormType = 22

                            'Loads emissions
                            fdeEmissionsToxics.LoadEmissions()

                        End If
                    Else
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")

                    End If

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                End If

            'Criteria
            Case 23
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                        If fdeAddFormPanels.CheckIfEmissionCriteriaHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Case 23 resolves to 20 once criteria emission records exist.
                            FormType = 20

                            'Loads form
                            fdeAddFormPanels.LoadForm(fdeEmissionsCriteria, DockStyle.Fill)
                            fdeEmissionsCriteria.LoadEmissions()

                        Else

                            'Sets LastForm and Form Type Variables
                            LastForm = FormType
                            ' Unlike case 20, the panel is not cleared or swapped here.
                            ' LoadEmissions runs on fdeEmissionsCriteria wherever it currently
                            ' sits.
                            FormType = 23

                            'Loads emissions
                            fdeEmissionsCriteria.LoadEmissions()

                        End If
                    Else
                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                        'Display Message
                        MsgBox("You must add a process record before you can add an emission record.", vbExclamation, "No Emission Record Found")

                    End If

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device and process before you can add an emission record.", vbExclamation, "No Emission Record Found")
                End If

            'New Release
            Case 24
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfReleaseHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    ' A new-release request becomes 11 once a release exists, without loading a
                    ' panel.
                    FormType = 11

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 24

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewRelease, DockStyle.Fill)

                End If

            'New Device
            Case 25
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 6

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                End If

            'New Process
            Case 26
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 10

                        'Loads form
                        fdeAddFormPanels.LoadForm(fdeProcess, DockStyle.Fill)

                    Else

                        'Sets LastForm and Form Type Variables
                        LastForm = FormType
                        FormType = 26

                    End If
                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 25

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewDevice, DockStyle.Fill)

                    'Display Message
                    MsgBox("You must add a device record before you can add a process record.", vbExclamation, "No Device Record Found")
                End If

            'New Supplemental
            Case 27
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfSUPHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 12

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 27

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeNewSupplemental, DockStyle.Fill)

                End If

            'New Bldg Dim
            Case 28
                'Check if record exists in database for form type
                If fdeAddFormPanels.CheckIfBLDGHasRecords(FACID, CO, AB, DIS, YEAR) = True Or fdeAddFormPanels.CheckIfPROPHasRecords(FACID, CO, AB, DIS, YEAR) = True Or fdeAddFormPanels.CheckIfReleaseHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    ' Both outcomes load fdeBuildingProp, as in case 14.
                    FormType = 14

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeBuildingProp, DockStyle.Fill)

                Else

                    'Sets LastForm and Form Type Variables
                    LastForm = FormType
                    FormType = 28

                    'Loads form
                    fdeAddFormPanels.LoadForm(fdeBuildingProp, DockStyle.Fill)

                End If

        End Select
    End Sub

#Region "Toolstrip Menu Items"

    'Previous Record Menu Item
    Private Sub PreviousRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousRecordToolStripMenuItem.Click

        Try
            ' Both save steps run before MovePrevious, while the binding source is still on the
            ' record being left. On the first record MovePrevious keeps the position at 0, and the
            ' save and rebind still run.
            fdeAddFormPanels.CheckSave()

            'Attempts to save record
            SaveFACData()

            'Set NewRecord equal to static value
            NewRecord = False

            'Loads title
            LoadTitle()

            'Moves to the previous record
            SourceFAC.MovePrevious()

            'Sets the current record number
            SetCRecord()

            'Updates column id
            updateFACSUB(CInt(CO))

            'Updates treeview text in node
            UpdateTreeView1()

            'Updates fields with new binding
            UpdateBind()

        Catch ex As Exception
            ' Steps that ran before the failure are not undone. For example, a record may be saved
            ' and moved without being rebound. ToString includes the stack trace in the message.
            MsgBox("Failed retrieving previous record: " & ex.ToString)

        End Try

    End Sub

    'Updates Binding With Routing Table Information
    Public Sub UpdateBind()

        'Determine Which PanelText to display
        If TabControl1.SelectedTab.Text = "Release Data" Then
            ' Tabs are matched by their caption text, so renaming a tab silently skips its bind.
            ' The tests are separate Ifs and re-read SelectedTab each time, so if one branch
            ' changes the selected tab, a later branch can also run.
            ReleaseDataBind()
        End If

        If TabControl1.SelectedTab.Text = "Device Data" Then
            DeviceDataBind()
        End If

        If TabControl1.SelectedTab.Text = "Process Data" Then
            ' The process tab needs only a device record; the emission tabs below need both a
            ' device and a process record.
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                ProcessDataBind()
            Else
                ' With a prerequisite missing, TabPage3 is added and the first tree node is
                ' selected instead of binding.
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
        End If


        If TabControl1.SelectedTab.Text = "Supplemental Data" Then
            SupDataBind()
        End If

        If TabControl1.SelectedTab.Text = "Emission Data (Toxics)" Then
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    ' Each emission tab sets its own EMSType letter just before EmsDataBind: T for
                    ' toxics, C for criteria, U for other.
                    EMSType = "T"
                    EmsDataBind()
                Else
                    TabControl1.TabPages.Add(TabPage3)
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                End If
            Else
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If

        End If

        If TabControl1.SelectedTab.Text = "Emission Data (Criteria)" Then
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    EMSType = "C"
                    EmsDataBind()
                Else
                    TabControl1.TabPages.Add(TabPage3)
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                End If
            Else
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If

        End If

        If TabControl1.SelectedTab.Text = "Emission Data (Other)" Then
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    EMSType = "U"
                    EmsDataBind()
                Else
                    TabControl1.TabPages.Add(TabPage3)
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                End If
            Else
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
        End If

        If TabControl1.SelectedTab.Text = "Emission Summary" Then
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                    ' The summary needs the same device and process records as the emission tabs.
                    EMSSUMPopulateListView()
                Else
                    TabControl1.TabPages.Add(TabPage3)
                    TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                End If
            Else
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            End If
        End If

        If TabControl1.SelectedTab.Text = "Building & Property Dimensions" Then
            ' The building panel is bound when either count is non-zero.
            ' LoadNewOrExistingForm shows it when any one of building, property or release records
            ' exists. The match depends on the exact caption text, so a change in the count format
            ' makes this test always false.
            If GetNumberBLDGDIM(FACID, CO, AB, DIS, YEAR) = "Building Data (0)" And GetNumberPROPDIM(FACID, CO, AB, DIS, YEAR) = "Property Data (0)" Then
                TabControl1.TabPages.Add(TabPage3)
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            Else
                BOUNDDataBind()
            End If
        End If

    End Sub

    'Next Record Menu Item
    Private Sub NextRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextRecordToolStripMenuItem.Click

        ' The steps run in the same order as for the previous record, so saving happens before
        ' MoveNext.
        Try
            'Checks if data needs saving
            fdeAddFormPanels.CheckSave()

            'Attempts to save record
            SaveFACData()

            'Set NewRecord equal to static value
            NewRecord = False

            'Loads title
            LoadTitle()

            'Moves to the next record
            SourceFAC.MoveNext()

            'Sets the current record number
            SetCRecord()

            'Updates column id
            updateFACSUB(CInt(CO))

            'Updates treeview text in node
            UpdateTreeView1()

            'Updates fields with new binding
            UpdateBind()

        Catch ex As Exception
            ' As with the previous record, a failure midway keeps whatever steps already ran.
            MsgBox("Failed retrieving next record: " & ex.ToString)

        End Try

    End Sub

    'Add New Record
    Public Sub AddNewRecord()
        ' A new dialog instance is created on each call, and ShowDialog blocks until it closes.
        Dim fdeNewFacRecord As New fdeNewFacRecord

        'Show Form
        fdeNewFacRecord.ShowDialog()
        fdeNewFacRecord.Dispose()

        'Ends pending edits
        SourceFAC.EndEdit()
    End Sub

#End Region

End Class
