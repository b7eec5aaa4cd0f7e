Imports System.Windows.Forms

''' <summary>
''' The facility sub-records (releases, devices, processes, emissions, supplemental, priority) on
''' facility 1 / 19 / SC / SC / 2019 of a new project, driven through the forms' own handlers.
''' </summary>
Public Class FacilitySubRecordTests

    ''' <summary>
    ''' WHERE fragment for the 2019 rows of facility 1.
    ''' </summary>
    Private Const Keys As String = "FACID=1 AND CO=19 AND AB='SC' AND DIS='SC' AND YEAR=2019"

    ''' <summary>A new project with one facility, and the facility window (not shown) as FDEFacDataEntry, as the sub-record forms expect.</summary>
    Friend Shared Function Facility() As EID.FacDataEntry
        TestProject.Create()
        ' PROXIMITY 300 is the distance the priority test turns into the factor 0.04.
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, GEOID, PROXIMITY) VALUES (19, 1, 'SC', 'SC', 2019, 'Plant', '2019_19_SC_SC_1', 300)")
        ' These keys are shared fields of FacDataEntry. They are set before the window is made and
        ' its tree loaded, and each call of Facility overwrites them.
        EID.FacDataEntry.FACID = "1" : EID.FacDataEntry.CO = "19" : EID.FacDataEntry.AB = "SC"
        EID.FacDataEntry.DIS = "SC" : EID.FacDataEntry.YEAR = "2019" : EID.FacDataEntry.GEOID = "2019_19_SC_SC_1"
        Dim fde As New EID.FacDataEntry
        ' The window is never shown, so its tree is loaded here by a direct call.
        fde.LoadTreeview()
        EID.GlobalForms.FDEFacDataEntry = fde
        Return fde
    End Function

    <Fact>
    Public Sub ReleaseIsAddedEditedAndItsLocationConverted()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK) VALUES (19, 1, 'SC', 'SC', 2019, 1)")
        Dim sub1 As New EID.fdeReleaseSub
        sub1.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sub1.Show()
        Dim nr As New EID.fdeNewRelease
        nr.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        ' SetForm(True) is the mode in which the new release is written straight into STACK, as
        ' the check below shows.
        nr.SetForm(True)
        nr.Show()
        nr.TextBox1.Text = "3"
        nr.Button1.PerformClick()
        ' A new release is stored under the default name NEW RELEASE.
        Assert.Equal("NEW RELEASE", TestDb.Sql(EID.CDatabase, "SELECT STACKNAME FROM STACK WHERE " & Keys & " AND STK=3"))

        sub1.txtSTACKNAME.Text = "Boiler stack"
        sub1.ComboBox4.SelectedIndex = 0
        ' These picks store COORD_SYS DD and DATUM WGS84, as checked below.
        sub1.ComboBox1.SelectedIndex = 2
        ' ComboBox2 holds the UTM zone.
        sub1.ComboBox2.Text = "11"
        sub1.txtX_USERCOORD.Text = "-118.25"
        sub1.txtY_USERCOORD.Text = "34.05"
        sub1.SaveAndConvert()
        Assert.Equal("Boiler stack", TestDb.Sql(EID.CDatabase, "SELECT STACKNAME FROM STACK WHERE " & Keys & " AND STK=3"))
        Assert.Equal("DD|WGS84", TestDb.Sql(EID.CDatabase, "SELECT COORD_SYS & '|' & DATUM FROM STACK WHERE " & Keys & " AND STK=3"))
        ' -118.25 is in UTM zone 11, about 385 km east.
        Assert.InRange(CDbl(TestDb.Sql(EID.CDatabase, "SELECT SUTME_NAD83 FROM STACK WHERE " & Keys & " AND STK=3")), 384, 386)
        ' TextBox8 shows the converted latitude, which stays within 0.01 of the 34.05 typed.
        Assert.InRange(CDbl(sub1.TextBox8.Text), 34.04, 34.06)
        ' Teale Albers NAD83 metres, as an import stores them (Find Nearest Receptor reads them).
        Dim TA83 As DataRow = TestDb.Query(EID.CDatabase, "SELECT XSTK_TA83, YSTK_TA83 FROM STACK WHERE " & Keys & " AND STK=3").Rows(0)
        Assert.Equal({161562.0, -439130.0}, {Math.Round(CDbl(TA83(0))), Math.Round(CDbl(TA83(1)))})
        ' A release added next, given by mouse the items the last one had (a pick sets the index).
        Dialogs.Answer(Sub() sub1.AddToolStripMenuItem.PerformClick(), Sub(f)
                                                                           CType(f, EID.fdeNewRelease).TextBox1.Text = "4"
                                                                           CType(f, EID.fdeNewRelease).Button1.PerformClick()
                                                                       End Sub)
        ' The check below expects UTMZONE 11, so the item at index 1 of ComboBox2 is zone 11.
        sub1.ComboBox4.SelectedIndex = 0 : sub1.ComboBox1.SelectedIndex = 2 : sub1.ComboBox2.SelectedIndex = 1
        sub1.txtX_USERCOORD.Text = "-118.25" : sub1.txtY_USERCOORD.Text = "34.05"
        sub1.SaveAndConvert()
        ' ROUND keeps the check to whole metres, the same easting as release 3.
        Assert.Equal("DD|WGS84|11|161562", TestDb.Sql(EID.CDatabase, "SELECT COORD_SYS & '|' & DATUM & '|' & UTMZONE & '|' & ROUND(XSTK_TA83) FROM STACK WHERE " & Keys & " AND STK=4"))
        ' The NAD27 boxes are stored nowhere: the other record shows none.
        sub1.PreviousToolStripMenuItem.PerformClick()
        Assert.Equal("", sub1.TextBox8.Text)
        sub1.Dispose()
    End Sub

    <Fact>
    Public Sub DeviceIsAddedAndEdited()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 1)")
        Dim sub1 As New EID.fdeDeviceSub
        sub1.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sub1.Show()
        Dim nd As New EID.fdeNewDevice
        nd.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        nd.SetForm(True)
        nd.Show()
        nd.TextBox1.Text = "5"
        nd.Button1.PerformClick()
        ' After the add, the device window has moved to the new device, the second of two.
        Assert.Equal("Record 2 of 2", sub1.StatusLabel1.Text)
        Assert.Equal("NEW DEVICE", TestDb.Sql(EID.CDatabase, "SELECT DEVNM FROM DEVICE WHERE " & Keys & " AND DEV=5"))
        sub1.txtDEVNM.Text = "Boiler"
        sub1.txtEQUNITC.Text = "MMBTU/HR"
        ' SaveDEVICEData writes the edited boxes to the current record, device 5.
        sub1.SaveDEVICEData()
        Assert.Equal("Boiler|MMBTU/HR", TestDb.Sql(EID.CDatabase, "SELECT DEVNM & '|' & EQUNITC FROM DEVICE WHERE " & Keys & " AND DEV=5"))
        sub1.Dispose()
    End Sub

    <Fact>
    Public Sub DeviceReKeyMovesItsChildRowsAndDeleteRemovesThem()
        Dim fde = Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 5)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432)")
        fde.UpdateDeviceandChildRecKeys(5, 7)
        ' No PROCESS or EMISSION row may be left with DEV 5 after the rekey.
        Assert.Equal(0L, CLng(TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE DEV=5") + TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE DEV=5")))
        ' The three rows with DEV 7 are one device, one process and one emission.
        Assert.Equal(3L, CLng(TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM DEVICE WHERE DEV=7") + TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE DEV=7") + TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE DEV=7")))
        ' Deleting the device takes its child rows with it, excess emissions included.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EXCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 7, 1, 71432)")
        Dim Explorer As New EID.FacilityExplorer
        Explorer.Show()
        Dim Entry As New EID.FacDataEntry
        ' Opens the saved facility 1 of 2019 as an existing record, not a new one.
        Entry.SetAlphaRecord2("1", "", "19", "SC", "SC", "2019")
        Entry.SetNewRecord(False)
        Entry.Show()
        ' The explorer is open while Entry is shown, and is disposed before the delete runs.
        Explorer.Dispose()
        Entry.TreeView1.SelectedNode = Entry.TreeView1.Nodes(5)
        Entry.DataGridView2.Rows(0).Selected = True
        ' The menu deletes the selected device, and only one confirmation is answered.
        Dialogs.Answer(Sub() Entry.ToolStripMenuItem5.PerformClick(), Dialogs.Press(DialogResult.Yes))
        ' All four tables are empty, so the excess row inserted for device 7 went with its device.
        Assert.Equal({0, 0, 0, 0}, {"DEVICE", "PROCESS", "EMISSION", "EXCESS"}.Select(Function(t) TestDb.Count(EID.CDatabase, t)).ToArray())
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub ProcessDeleteRemovesItsEmissionsAndRateUpdatesAnnualEmissions()
        Facility()
        ' Process 1 has rate PR 200. Process 2 has no emissions and is used only by the second
        ' delete.
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 2911, 10200401, 200)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 2, 2911, 10200401, 1)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMFACT) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 0.5)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EXCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432)")
        Dim ps As New EID.fdeProcessSub
        ps.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1")
        ps.Show()
        ' A toxic pollutant: EMS = EMFACT x PR.
        Dialogs.Answer(Sub() ps.UpdateAllEmissionsWithProcessRateToolStripMenuItem.PerformClick(), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK), Dialogs.Press(DialogResult.OK))
        Assert.Equal(100.0, CDbl(TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION WHERE " & Keys & " AND DEV=5")))
        ' Deleting process 1 needs one Yes, and takes its emission and excess rows with it.
        Dialogs.Answer(Sub() ps.DeleteProcess(5, 1), Dialogs.Press(DialogResult.Yes))
        Assert.Equal(0L, CLng(TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE PROID=1") + TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION") + TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EXCESS")))
        ' The last process goes too, and Delete on the emptied window does nothing.
        Dialogs.Answer(Sub() ps.DeleteProcess(5, 2), Dialogs.Press(DialogResult.Yes))
        Assert.Equal(0, TestDb.Count(EID.CDatabase, "PROCESS"))
        ' With no answers given, Answer expects no modal window at all. One would be left
        ' unanswered.
        Dialogs.Answer(Sub() ps.DeleteToolStripMenuItem.PerformClick())
        ps.Dispose()
    End Sub

    <Fact>
    Public Sub ProcessPanelRateUpdatesItsEmissionsAndItsLastProcessIsDeleted()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 2911, 10200401, 200)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMFACT, TempCategory) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 0.5, 'Toxics')")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMFACT, TempCategory) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42101, 4, 'Criteria')")
        Dim Explorer As EID.FacilityExplorer = Nothing
        Dim fde = PriorityTests.OpenFacility(Explorer)
        Dim p As New EID.fdeProcess
        p.Show()
        ' Loads the panel's process rows before the rate update works on them.
        p.GetPROCESSTable()
        ' Toxics: EMS = EMFACT x PR; criteria: EMFACT x PR / 2000.
        Dialogs.Answer(Sub() p.UpdateEMSPRbyEF("5", "1"), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))
        Dim Ems = TestDb.Query(EID.CDatabase, "SELECT EMS FROM EMISSION ORDER BY POL").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray()
        Assert.Equal(0.4, Ems(0), 5) : Assert.Equal(100.0, Ems(1), 5)
        ' Deleting the only process saves with no row left, and Delete on the emptied panel does nothing.
        Dialogs.Answer(Sub() p.DeleteToolStripMenuItem.PerformClick(), Dialogs.Press(DialogResult.Yes))
        Assert.Equal(0, TestDb.Count(EID.CDatabase, "PROCESS") + TestDb.Count(EID.CDatabase, "EMISSION"))
        Dialogs.Answer(Sub() p.DeleteToolStripMenuItem.PerformClick())
        p.Dispose() : fde.Dispose() : Explorer.Dispose()
    End Sub

    <Fact>
    Public Sub ValuesThePickersWriteIntoAProcessAreSaved()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        Dim ps As New EID.fdeProcessSub
        ps.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1")
        ps.Show()
        ' The boxes are filled directly, as the pickers would fill them.
        ps.txtHPDY.Text = "12" : ps.txtSCC.Text = "10200401"
        ps.initialSavePROCESSData()
        Assert.Equal("12|10200401", TestDb.Sql(EID.CDatabase, "SELECT HPDY & '|' & SCC FROM PROCESS"))
        ps.Dispose()
    End Sub

    <Fact>
    Public Sub ProcessAndEmissionWindowsAskForAnEditLeftInItsBoxOnClose()
        Dim fde = Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 5)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 2911, 10200401)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432)")
        Dim ps As New EID.fdeProcessSub
        ps.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1")
        ps.Show()
        ' Focusing first leaves the edit in the active box when Close runs.
        ps.txtPRDESC.Focus()
        ps.txtPRDESC.Text = "HEATER"
        ' Yes answers the save question on close, and OK answers the message that follows it.
        Dialogs.Answer(Sub() ps.Close(), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))
        Assert.Equal("HEATER", TestDb.Sql(EID.CDatabase, "SELECT PRDESC FROM PROCESS"))

        ' The Toxics node is selected, as the user opens it before the emission window.
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(0)
        Dim es As New EID.fdeEmissionsSub
        es.SetPolType("T")
        es.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "71432")
        es.Show()
        es.txtEMS.Focus()
        es.txtEMS.Text = "5"
        ' Here closing needs only the Yes.
        Dialogs.Answer(Sub() es.Close(), Dialogs.Press(DialogResult.Yes))
        Assert.Equal(5.0, CDbl(TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION")))
    End Sub

    <Fact>
    Public Sub ToxicsPanelListsAndSavesToxicEmissions()
        Facility()
        ' One toxics and one criteria emission, told apart by TempCategory.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, TempName, TempCategory, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 'Benzene', 'Toxics', 1)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, TempName, TempCategory, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42101, 'CO', 'Criteria', 1)")
        Dim tox As New EID.fdeEmissionsToxics
        tox.Show()
        ' SourceEMISSION is shared and read through the type. The toxics panel lists only the
        ' Toxics row.
        Assert.Equal(1, EID.fdeEmissionsToxics.SourceEMISSION.Count)
        EID.fdeEmissionsToxics.SourceEMISSION.Current("EMS") = 2.5
        ' Changing the current row's EMS through the binding source counts as a change to save.
        Assert.True(tox.CheckIfRecordsChanged())
        tox.SaveEMISSIONData()
        Assert.Equal(2.5, CDbl(TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION WHERE POL=71432")))
        Dim all As New EID.fdeEmissionsAll
        all.Show()
        ' The all-emissions panel lists both rows.
        Assert.Equal(2, EID.fdeEmissionsAll.SourceEMISSION.Count)
        tox.Close() : all.Close()
    End Sub

    <Fact>
    Public Sub TheEmissionWindowOffersTheCounterpartOfTheAddedPollutant()
        Dim fde = Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 5)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 7439921, 20)")
        ' The Toxics node of the tree, as the user opens it before the emission window.
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(0)
        Dim es As New EID.fdeEmissionsSub
        es.SetPolType("T")
        es.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "7439921")
        es.Show()
        Dialogs.Answer(Sub() es.AddToolStripMenuItem.PerformClick(),
                       Sub(f)
                           Dim nr = CType(f, EID.fdeNewEmissionRecord)
                           nr.TextBox1.Text = "7664417"
                           nr.ComboBox2.SelectedIndex = nr.ComboBox2.FindStringExact("1")
                           nr.Button1.PerformClick()
                       End Sub)
        ' After the add, the window moves to 7664417, and Button16 offers the matching criteria
        ' record.
        Assert.Equal("7664417|Create Criteria Record for Ammonia", es.txtPOL.Text & "|" & es.Button16.Text)
        es.Dispose()
    End Sub

    <Fact>
    Public Sub SupplementalRecordIsAdded()
        Facility()
        Dim sup As New EID.fdeSupplementalSub
        sup.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sup.Show()
        Dim ns As New EID.fdeNewSupRecord
        ns.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        ns.SetForm(True)
        ns.Show()
        ns.TextBox1.Text = "71432"
        ns.Button1.PerformClick()
        ' SetForm(True) makes Button1 write the new S_UP row at once.
        Assert.Equal(1L, CLng(TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM S_UP WHERE " & Keys & " AND POL=71432")))
        ' A Used pick followed straight by the Save menu.
        sup.cbxUSED.SelectedItem = "Yes"
        sup.SaveToolStripMenuItem.PerformClick()
        ' The Yes picked in the box is stored as Y.
        Assert.Equal("Y", TestDb.Sql(EID.CDatabase, "SELECT USED FROM S_UP WHERE POL=71432"))
        sup.Dispose()
    End Sub

    <Fact>
    Public Sub PriorityScoresFollowTheScreeningFormulas()
        Dim fde = Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        ' EMS 100 and HRMAXEMS 1 are the two emission figures in the score formulas below.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS, HRMAXEMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 100, 1)")
        Using dt As DataTable = TestDb.Query(EID.CDatabase, "SELECT * FROM FACILITY")
            ' The facility table is bound to the shared SourceFAC, so the box below edits its row
            ' directly.
            EID.FacDataEntry.SourceFAC.DataSource = dt
            Dim opf As New EID.OtherPriorityFactors
            opf.Show()
            opf.txtANNUALOPHOUR.Text = "4380"
            ' The typed hours reach the bound row without a save.
            Assert.Equal(4380.0, CDbl(dt.Rows(0)("ANNUALOPHOUR")))
            opf.Close()
        End Using
        ' Only the EPP option is on for the score run.
        fde.chkEPP.Checked = True : fde.chkDPA.Checked = False : fde.chkSchema.Checked = False : fde.chkMPathway.Checked = False
        Assert.False(fde.LoadTempFacTable())
        Assert.False(fde.CalculateScores())
        ' Proximity 300 m gives 0.04. Benzene: cancer 100 x 2.9E-05 x 0.04 x 7700; acute 1 / 27 x 0.04 x
        ' 1500; chronic 100 / 8760 / 3 x 0.04 x 150. The total is the larger of cancer and non-cancer.
        Assert.Equal(0.8932, CDbl(TestDb.Sql(EID.CDatabase, "SELECT CANCEREPP FROM EMISSION")), 4)
        ' NONCANCEREPP equals the acute term alone (2.2222). The chronic term is about 0.0228, so
        ' their sum would be 2.2450.
        Assert.Equal(2.2222, CDbl(TestDb.Sql(EID.CDatabase, "SELECT NONCANCEREPP FROM EMISSION")), 4)
        Assert.Equal("2.2222", fde.txtTS.Text)
        Dim byPol As New EID.PriScoreByPollutant
        byPol.Show()
        ' The by-pollutant window lists Benzene with the same cancer EPP stored on its emission.
        Assert.Equal(0.8932, CDbl(CType(byPol.DataGridView1.DataSource, DataTable).Rows(0)("Cancer EPP")), 4)
        byPol.Close()
    End Sub
End Class
