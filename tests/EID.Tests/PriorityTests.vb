''' <summary>
''' The priority calculation section of the facility window, on a facility of a new project with
''' one benzene emission, driven through the window's own handlers.
''' </summary>
Public Class PriorityTests

    <Fact>
    Public Sub OtherFactorSavedWithTheFacilityChangesItsScore()
        TestProject.Create()
        For Each Row As String In {"FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, PROXIMITY) VALUES (19, 1, 'SC', 'SC', 2019, 'Plant', 2911, 300)",
                                   "PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)",
                                   "EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 100)"}
            TestDb.Sql(EID.CDatabase, "INSERT INTO " & Row)
        Next
        ' Opened as the Facility Explorer's Edit opens it.
        Dim Explorer As New EID.FacilityExplorer
        Explorer.Show()
        Dim fde As New EID.FacDataEntry
        fde.SetAlphaRecord2("1", "", "19", "SC", "SC", "2019")
        fde.SetNewRecord(False)
        fde.Show()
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
End Class
