Imports System.Windows.Forms

''' <summary>
''' The grids of FacDataEntry on facility 1 / 19 / SC / SC / 2019: criteria emissions with their
''' excess records, changing emission and process keys, and the edit forms the grids open.
''' </summary>
Public Class FacilityGridTests

    ''' <summary>
    ''' WHERE fragment for the 2019 rows of facility 1, added to the checking queries below.
    ''' </summary>
    Private Const Keys As String = "FACID=1 AND CO=19 AND AB='SC' AND DIS='SC' AND YEAR=2019"

    ''' <summary>The facility window of FacilitySubRecordTests, with device 5, process 1 (rate 100) and its CO and NOx.</summary>
    Private Shared Function Facility() As EID.FacDataEntry
        ' The device, process and emissions below go in after that window has built its tree.
        Dim fde = FacilitySubRecordTests.Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 5)")
        ' The rate PR 100 feeds the estimates checked later. For example, 100 × 0.2 / 2000 gives
        ' 0.01.
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 10200401, 100)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42101, 5)")
        ' Two emissions exist before each test. The add test therefore expects three rows once its
        ' new one is written.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42603, 7)")
        Return fde
    End Function

    <Fact>
    Public Sub CriteriaEmissionIsAddedEstimatedAndGetsItsExcessRecord()
        Dim fde = Facility()
        ' Saves take the facility keys back from the record boxes (SetCRecord).
        fde.TextBox1.Text = "1" : fde.TextBox3.Text = "19" : fde.TextBox4.Text = "SC" : fde.TextBox5.Text = "SC" : fde.TextBox6.Text = "2019"
        ' The Criteria node of the tree, as the user opens it before Add Emission.
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(1)
        Dim nr As New EID.fdeNewEmissionRecord
        nr.SetPolFormType("C", False)
        ' The keys are given in the order FACID, CO, AB, DIS, YEAR.
        nr.SetAlphaRecord("1", "19", "SC", "SC", "2019", "", "")
        nr.Show()
        nr.TextBox1.Text = "85101"
        nr.ComboBox2.SelectedIndex = 1
        ' ValidateChildren runs each box's validation, which writes the typed values into the
        ' excess record before Close.
        Dim Excess = Sub(f As Form)
                         Dim ex = CType(f, EID.fdeExcess)
                         ex.AddRecordToolStripMenuItem.PerformClick()
                         ex.txtEXTYPE.Text = "BRK" : ex.cbxEXQTR.SelectedIndex = 1 : ex.TextBox10.Text = "2019" : ex.txtEXCESS.Text = "0.004"
                         ex.ValidateChildren()
                         ex.Close()
                     End Sub
        ' Answers go to modal windows in the order they open, so this answer is listed before
        ' Excess. Answer arms a fresh timer before running each answer, so windows opened from
        ' inside this one are still answered.
        Dim Edit = Sub(f As Form)
                       Dim es = CType(f, EID.fdeEmissionsSub)
                       ' The new row is in the database before anything is typed.
                       Assert.Equal(3, TestDb.Count(EID.CDatabase, "EMISSION"))
                       es.txtEMFACT.Text = "0.2"
                       es.ValidateChildren()
                       ' The calculator is shown modeless. Answer's timers look only at modal
                       ' forms, so they leave it alone.
                       Dim calc As New EID.fdeAnnualEmsCalc
                       calc.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "85101", "0.2", "ANNUAL")
                       calc.Show()
                       calc.Button1.PerformClick()
                       calc.Close()
                       es.Button1.PerformClick()
                       es.Close()
                   End Sub
        Dialogs.Answer(Sub() nr.Button1.PerformClick(), Edit, Excess)
        ' PR x EF / 2000 = 100 x 0.2 / 2000 tons.
        Assert.Equal(0.01, CDbl(TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION WHERE POL=85101")), 6)
        ' Access's & joins the three values into one string: pollutant, excess type and amount.
        Assert.Equal("85101|BRK|0.004", TestDb.Sql(EID.CDatabase, "SELECT POL & '|' & EXTYPE & '|' & EXCESS FROM EXCESS WHERE " & Keys & " AND DEV=5 AND PROID=1"))
    End Sub

    <Fact>
    Public Sub TheCorrespondingLeadToxicsRecordIsMadeOnceInPounds()
        Facility()
        ' HRMAXEMS 1 is set here only to show that the copy does not take it.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS, HRMAXEMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 12128, 0.5, 1)")
        Dim es As New EID.fdeEmissionsSub
        es.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "12128")
        Dialogs.Answer(Sub() es.AutocompleteLeadToxicsRecord("5", "1", "12128", True), Dialogs.Press(DialogResult.OK))
        ' The copy holds 0.5 × 2000 = 1000, and its HRMAXEMS comes back empty after the bar.
        Assert.Equal("1000|", TestDb.Sql(EID.CDatabase, "SELECT EMS & '|' & HRMAXEMS FROM EMISSION WHERE POL=7439921"))
        ' The toxics record exists now, so a second copy is refused.
        Dialogs.Answer(Sub() es.AutocompleteLeadToxicsRecord("5", "1", "12128", True), Dialogs.Press(DialogResult.OK))
        ' Two seed rows, the 12128 row and one copy make four. The second call added nothing.
        Assert.Equal(4, TestDb.Count(EID.CDatabase, "EMISSION"))
    End Sub

    <Fact>
    Public Sub AnEmissionEditedInTheGridIsSaved()
        Dim fde = Facility()
        ' Every row gets HRMAXEMS 1, so the check can show that the grid save keeps it.
        TestDb.Sql(EID.CDatabase, "UPDATE EMISSION SET HRMAXEMS=1")
        fde.DataGridView4.BindingContext = fde.BindingContext ' the grid makes its columns once it is bound, as when shown
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(1)
        fde.EditGridCellsToolStripMenuItem.PerformClick()
        ' The cell AnnualEmissions of NOx, the second row (PollutantID, Name, AnnualEmissions, DevID, ProID, LastUpdated).
        CType(fde.DataGridView4.DataSource, BindingSource)(1)("AnnualEmissions") = 7.5
        fde.SaveToolStripMenuItem.PerformClick()
        ' The expected values are CO unchanged at 5, NOx at 7.5, HRMAXEMS kept at 1, and DEV / 5 =
        ' 1, meaning the row still belongs to device 5.
        Assert.Equal("5|7.5|1|1", TestDb.Sql(EID.CDatabase, "SELECT (SELECT EMS FROM EMISSION WHERE POL=42101) & '|' & (SELECT EMS FROM EMISSION WHERE POL=42603) & '|' & (SELECT HRMAXEMS FROM EMISSION WHERE POL=42603) & '|' & (SELECT DEV / 5 FROM EMISSION WHERE POL=42603)"))
        ' The saved row lists again: its update time reads back as a date.
        fde.EmsDataBind()
        Assert.Equal(Date.Today, CDate(CType(fde.DataGridView4.DataSource, BindingSource)(1)("LastUpdated")).Date)
    End Sub

    <Fact>
    Public Sub TheEstimateFollowsTheEmissionAddedInItsWindow()
        Dim fde = Facility()
        ' The sulphur value S = 0.5 appears only in the SOx estimate.
        TestDb.Sql(EID.CDatabase, "UPDATE PROCESS SET S=0.5")
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(1)
        Dim es As New EID.fdeEmissionsSub
        es.SetPolType("C")
        es.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "42603")
        es.Show()
        Dim AddSOx = Sub(f As Form)
                         Dim nr = CType(f, EID.fdeNewEmissionRecord)
                         nr.TextBox1.Text = "42401"
                         ' FindStringExact picks process 1 by its text, so its index need not be
                         ' known.
                         nr.ComboBox2.SelectedIndex = nr.ComboBox2.FindStringExact("1")
                         nr.Button1.PerformClick()
                     End Sub
        Dialogs.Answer(Sub() es.AddToolStripMenuItem.PerformClick(), AddSOx)
        ' After the add, the window moves to the new row, the third emission of the process.
        Assert.Equal("Record 3 of 3", es.StatusLabel1.Text)
        es.txtEMFACT.Text = "10"
        Dim UseEstimate = Sub(f As Form)
                              CType(f, EID.fdeAnnualEmsCalc).Button1.PerformClick()
                              f.Close()
                          End Sub
        Dialogs.Answer(Sub() es.Button8.PerformClick(), UseEstimate)
        ' SOx: PR x EF x S / 2000 = 100 x 10 x 0.5 / 2000 (the NOx formula PR x EF / 2000 gives 0.5).
        Assert.Equal(0.25, CDbl(es.txtEMS.Text), 6)
        es.Dispose()
    End Sub

    <Fact>
    Public Sub TheLeadToxicsWindowMakesItsCriteriaRecord()
        Facility()
        ' The 7439921 row holds 20, so the criteria record made from it should be 20 / 2000 =
        ' 0.01.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 7439921, 20)")
        Dim es As New EID.fdeEmissionsSub
        es.SetPolType("T")
        es.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1", "7439921")
        es.Show()
        ' Tab from EMS lands in the blank UNREMS box; a box that fails validation keeps the focus and the click.
        es.ActiveControl = es.txtUMREMS
        ' Leaving the blank box runs its validation. The assertion below shows that the blank box
        ' let the focus go.
        es.ActiveControl = es.Button16
        Assert.Same(es.Button16, es.ActiveControl)
        Dialogs.Answer(Sub() es.Button16.PerformClick(), Dialogs.Press(DialogResult.OK))
        Assert.Equal(0.01, CDbl(TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION WHERE POL=12128")), 6)
        es.Dispose()
    End Sub

    <Fact>
    Public Sub EmissionAndProcessReKeysTakeTheirExcessRows()
        Dim fde = Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO EXCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EXCESS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42101, 1)")
        ' Change Device and/or Process ID of one emission: only that pollutant moves.
        fde.UpdateEmissionandChildRecKeys(5, 5, 1, 2, 42101)
        ' Only the 42101 emission and its excess row move to PROID 2. The NOx emission stays under
        ' process 1.
        Assert.Equal("2|2|1", TestDb.Sql(EID.CDatabase, "SELECT (SELECT PROID FROM EMISSION WHERE POL=42101) & '|' & (SELECT PROID FROM EXCESS) & '|' & (SELECT PROID FROM EMISSION WHERE POL=42603)"))
        ' fdeChangeProcessID moves the process with all its emissions and excess rows.
        Dim cp As New EID.fdeChangeProcessID
        cp.UpdateProcessandChildRecKeys(5, 6, 1, 3)
        ' Process 5/1 becomes 6/3 and takes the NOx emission with it. The excess row stays at 5/2,
        ' because it had already left process 1 with its emission.
        Assert.Equal("6|3|6|3|5|2", TestDb.Sql(EID.CDatabase, "SELECT (SELECT DEV FROM PROCESS) & '|' & (SELECT PROID FROM PROCESS) & '|' & (SELECT DEV FROM EMISSION WHERE POL=42603) & '|' & (SELECT PROID FROM EMISSION WHERE POL=42603) & '|' & (SELECT DEV FROM EXCESS) & '|' & (SELECT PROID FROM EXCESS)"))
    End Sub

    <Fact>
    Public Sub ADuplicatedReleaseGetsItsOwnGeoidAndTime()
        Facility()
        ' The source release's GEOID ends in its STK. The copy as STK 2 should end in _2.
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK, STACKNAME, GEOID_stk, stku_d) VALUES (19, 1, 'SC', 'SC', 2019, 1, 'Boiler', '2019_19_SC_SC_1_1', #2001-01-01#)")
        Dim Explorer As EID.FacilityExplorer = Nothing
        ' OpenFacility returns the facility window and sets Explorer. Both are disposed at the end
        ' of the test.
        Dim fde = PriorityTests.OpenFacility(Explorer)
        fde.ReleaseDataBind()
        fde.DataGridView1.Rows(0).Selected = True
        fde.DuplicateRelease(1, 2)
        Assert.Equal("Boiler|2019_19_SC_SC_1_2", TestDb.Sql(EID.CDatabase, "SELECT STACKNAME & '|' & GEOID_stk FROM STACK WHERE " & Keys & " AND STK=2"))
        ' The copy gets a newer update time than the one written here for STK 1.
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "STACK WHERE STK=2 AND stku_d > #2001-01-01#"))
        fde.Dispose() : Explorer.Dispose()
    End Sub

    <Fact>
    Public Sub AddReleaseWritesTheNewReleaseAndOpensItsWindowOnIt()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK) VALUES (19, 1, 'SC', 'SC', 2019, 1)")
        Dim Explorer As EID.FacilityExplorer = Nothing
        Dim fde = PriorityTests.OpenFacility(Explorer)
        Dim Shown As String = ""
        For Each STK As String In {"2", "5"}
            ' Each add opens two modal windows in turn: the new-release dialog, then the release
            ' window. Each gets its own answer.
            Dialogs.Answer(Sub() fde.ToolStripMenuItem1.PerformClick(),
                Sub(f)
                    CType(f, EID.fdeNewRelease).TextBox1.Text = STK
                    CType(f, EID.fdeNewRelease).Button1.PerformClick()
                End Sub,
                Sub(f)
                    Shown &= CType(f, EID.fdeReleaseSub).StatusLabel1.Text & "|"
                    f.Close()
                End Sub)
        Next
        ' With STK 1, 2 and 5 present, the release window shows the new record as the last one
        ' each time.
        Assert.Equal("Record 2 of 2|Record 3 of 3|", Shown)
        ' Both new rows get the default name NEW RELEASE.
        Assert.Equal(2, TestDb.Count(EID.CDatabase, "STACK WHERE STACKNAME='NEW RELEASE' AND STK IN (2, 5)"))
        fde.Dispose() : Explorer.Dispose()
    End Sub

    <Fact>
    Public Sub EditFormsOpenedByDoubleClickHaveNothingToSaveWhenUnchanged()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK) VALUES (19, 1, 'SC', 'SC', 2019, 1)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO S_UP (CO, FACID, AB, DIS, YEAR, POL, USED) VALUES (19, 1, 'SC', 'SC', 2019, 71432, 'Y')")
        Dim rel As New EID.fdeReleaseSub
        rel.SetAlphaRecord("1", "19", "SC", "SC", "2019", "1")
        Dim dev As New EID.fdeDeviceSub
        dev.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5")
        Dim sup As New EID.fdeSupplementalSub
        sup.SetAlphaRecord("1", "19", "SC", "SC", "2019", "71432")
        ' Closing validates every box, which writes each one back into its record.
        rel.Show() : rel.ValidateChildren()
        dev.Show() : dev.ValidateChildren()
        sup.Show() : sup.ValidateChildren()
        ' A window opened on a record and validated without edits must report no change.
        Assert.False(rel.CheckIfRecordsChanged() OrElse dev.CheckIfRecordsChanged() OrElse sup.CheckIfRecordsChanged())
        rel.Dispose() : dev.Dispose() : sup.Dispose()
    End Sub
End Class
