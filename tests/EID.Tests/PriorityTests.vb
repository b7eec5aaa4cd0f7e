''' <summary>
''' The priority calculation section of the facility window, on a facility of a new project with
''' one benzene emission, driven through the window's own handlers.
''' </summary>
Public Class PriorityTests

    ''' <summary>Facility 1 / 19 / SC / SC / 2019 opened as the Facility Explorer's Edit opens it, the explorer given back in Explorer.</summary>
    Friend Shared Function OpenFacility(ByRef Explorer As EID.FacilityExplorer) As EID.FacDataEntry
        Explorer = New EID.FacilityExplorer
        Explorer.Show()
        Dim fde As New EID.FacDataEntry
        fde.SetAlphaRecord2("1", "", "19", "SC", "SC", "2019")
        fde.SetNewRecord(False)
        fde.Show()
        Return fde
    End Function

    <Fact>
    Public Sub OtherFactorSavedWithTheFacilityChangesItsScore()
        TestProject.Create()
        For Each Row As String In {"FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, PROXIMITY) VALUES (19, 1, 'SC', 'SC', 2019, 'Plant', 2911, 300)",
                                   "PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)",
                                   "EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 100)"}
            TestDb.Sql(EID.CDatabase, "INSERT INTO " & Row)
        Next
        Dim Explorer As EID.FacilityExplorer = Nothing
        Dim fde = OpenFacility(Explorer)
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(8)
        fde.chkDPA.Checked = False : fde.chkSchema.Checked = True
        Dim opf As New EID.OtherPriorityFactors
        opf.Show()
        opf.txtCAN_PRI_MULT.Text = "2"
        opf.Button1.PerformClick()
        fde.Button10.PerformClick()
        fde.SaveFACData()
        ' Benzene at 300 m: 100 x 2.9E-05 x 0.04 x 7700, times the cancer multiplier 2; it is the
        ' larger score, so the total.
        Dim Fac As DataRow = TestDb.Query(EID.CDatabase, "SELECT CAN_PRI_MULT, CANCEREPP, TS FROM FACILITY").Rows(0)
        Assert.Equal({2.0, 1.7864, 1.7864}, {CDbl(Fac(0)), CDbl(Fac(1)), CDbl(Fac(2))})
        fde.Dispose() : Explorer.Dispose()
    End Sub

    <Fact>
    Public Sub NearestReceptorIsFoundFromAStackSavedInTheReleaseWindow()
        TestProject.Create()
        ' The facility's origin is at 34.05 N, 118.25 W (Teale Albers NAD83 metres), its property a square 100 m each
        ' way around it (metres from the origin), a receptor 300 m east of the origin.
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, X_TA83, Y_TA83, UTMZONE) VALUES (19, 1, 'SC', 'SC', 2019, 'Plant', 161561.83, -439129.58, 11)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROP (YEAR, CO, FACID, AB, DIS, ID, NPTS) VALUES (2019, 19, 1, 'SC', 'SC', 1, 4)")
        For i = 0 To 3
            TestDb.Sql(EID.CDatabase, "INSERT INTO PROPPNTS (YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER, UTME, UTMN) VALUES (2019, 19, 1, 'SC', 'SC', 1, ?, ?, ?, ?)", i + 1, i + 1, {-100, 100, 100, -100}(i), {-100, -100, 100, 100}(i))
        Next
        TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECNAME, X_TA83, Y_TA83) VALUES (7, 19, 'SC', 'SC', 'School', 161861.83, -439129.58)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK) VALUES (19, 1, 'SC', 'SC', 2019, 1)")
        Dim Explorer As EID.FacilityExplorer = Nothing
        Dim fde = OpenFacility(Explorer)
        ' The stack at the origin, entered in the release window as NAD83 latitude and longitude.
        Dim Release As New EID.fdeReleaseSub
        Release.SetAlphaRecord("1", "19", "SC", "SC", "2019", "1")
        Release.Show()
        Release.ComboBox4.SelectedIndex = 0 : Release.ComboBox1.SelectedIndex = 1 : Release.ComboBox2.Text = "11"
        Release.txtX_USERCOORD.Text = "-118.25" : Release.txtY_USERCOORD.Text = "34.05"
        Release.SaveToolStripMenuItem.PerformClick()
        Release.Dispose()
        fde.TreeView1.SelectedNode = fde.TreeView1.Nodes(8)
        fde.Button9.PerformClick()
        ' 100 m from the stack to the property line, and 200 m from there to the receptor.
        Assert.InRange(CDbl(fde.txtPROXIMITY.Text), 299.9, 300.1)
        fde.Dispose() : Explorer.Dispose()
        ' The edge angles come from arcsin, which gives plus or minus a right angle at 1 and -1.
        Assert.Equal({Math.PI / 2, -Math.PI / 2}, {CDbl(EID.arcsin(1)), CDbl(EID.arcsin(-1))})
    End Sub
End Class
