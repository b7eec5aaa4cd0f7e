Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Building & Property Dimensions of a facility whose origin is UTM 10 WGS84 631.6 / 4271.2 km
''' (longitude -121.4891655, latitude 38.5795264), driven through the forms' own handlers.
''' </summary>
Public Class BuildingPropertyTests

    ''' <summary>A new project with the facility, its record open at Building & Property Dimensions.</summary>
    Private Shared Function OpenBuildings() As EID.FacDataEntry
        TestProject.Create()
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, COORD_SYS, DATUM, UTMZONE, X_USERCOORD, Y_USERCOORD) VALUES (34, 4, 'SV', 'SAC', 2020, 'SAC WORKS', 2911, 'U10', 'WGS84', 10, 631.6, 4271.2)")
        ' The explorer makes the facility list the record window loads.
        Dim Explorer As New EID.FacilityExplorer
        Explorer.Show()
        Dim Entry As New EID.FacDataEntry
        Entry.SetAlphaRecord2("4", "", "34", "SV", "SAC", "2020")
        Entry.SetNewRecord(False)
        Entry.Show()
        Explorer.Dispose()
        Entry.TreeView1.SelectedNode = Entry.TreeView1.Nodes(3)
        Return Entry
    End Function

    <Fact>
    Public Sub BuildingIsAddedWithItsPointsAndExportedToKml()
        Dim Entry = OpenBuildings()
        Dim NewBuilding As New EID.fdeNewBldgRecord
        NewBuilding.SetAlphaRecord("4", "34", "SV", "SAC", "2020")
        NewBuilding.Show()
        NewBuilding.TextBox1.Text = "1" : NewBuilding.TextBox2.Text = "1"
        ' OK opens the point editor; points go in as absolute UTM metres, as the CSV and KML imports add them.
        Dialogs.Answer(Sub() NewBuilding.Button1.PerformClick(),
                       Sub(f)
                           Dim Points = CType(f, EID.fdeBuildingPropertySub)
                           Dim X = {0, 30, 30, 0}, Y = {0, 0, 20, 20}
                           For i = 0 To 3
                               Points.AddBLDGPNTS(631600 + X(i), 4271200 + Y(i))
                           Next
                           Points.Button1.PerformClick()
                       End Sub)
        Assert.Equal("0|0 30|0 30|20 0|20", String.Join(" ", TestDb.Query(EID.CDatabase, "SELECT UTME & '|' & UTMN FROM BLDGPNTS WHERE FACID=4 AND ID=1 AND TIER=1 ORDER BY PLOTORDER").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Assert.Equal(4.0, CDbl(TestDb.Sql(EID.CDatabase, "SELECT NPTS FROM BLDG WHERE FACID=4 AND ID=1")))

        ' A release without its location gets no placemark; a name with an ampersand stays readable XML.
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK, STACKNAME, SRCTYP, LON_WGS84, LAT_WGS84) VALUES (34, 4, 'SV', 'SAC', 2020, 1, 'VENT & FLUE', 'P', -121.49, 38.58)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, YEAR, STK, STACKNAME, SRCTYP) VALUES (34, 4, 'SV', 'SAC', 2020, 2, 'UNPLACED', 'P')")
        ' Saved over an earlier file outside the project folder (the file dialog asks to overwrite it): the project
        ' folder gets a copy of the chart written, not of the earlier file.
        Dim Kml As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".kml")
        File.WriteAllText(Kml, "<kml/>")
        Dialogs.Answer(Sub() Entry.ExportChartToAKMLFileToolStripMenuItem.PerformClick(), PickFile(Kml), Press(DialogResult.OK), Press(DialogResult.OK), Press(DialogResult.OK))
        Dim Placemarks = XDocument.Load(Path.Combine(Path.GetDirectoryName(EID.ProjectPath), Path.GetFileName(Kml))).Descendants.Where(Function(x) x.Name.LocalName = "Placemark")
        Assert.Equal({"VENT & FLUE (P)"}, Placemarks.Select(Function(x) x.Elements.First.Value).Where(Function(n) n.EndsWith("(P)")))
        Dim Building = Placemarks.First(Function(x) x.Elements.First.Value = "New Building")
        Dim Corners = Building.Descendants.First(Function(x) x.Name.LocalName = "coordinates").Value.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        ' Four corners and the first again to close the ring; the first corner is the origin.
        Assert.Equal(5, Corners.Length)
        Assert.InRange(CDbl(Corners(0).Split(","c)(0)), -121.48917, -121.48916)
        Assert.InRange(CDbl(Corners(0).Split(","c)(1)), 38.57952, 38.57953)
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub KmlPolygonBecomesPointsRelativeToTheOrigin()
        Dim Entry = OpenBuildings()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROP (YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS) VALUES (2020, 34, 4, 'SV', 'SAC', 1, 'FENCE', 0)")
        Dim Kml As String = Path.Combine(Path.GetDirectoryName(EID.CDatabase), "fence.kml")
        ' Tuples on lines of their own, as exported KML files write them.
        File.WriteAllText(Kml, "<kml><Document><Folder><name>Site</name><Placemark><name>Fence</name><Polygon><outerBoundaryIs><LinearRing><coordinates>" & vbLf & vbTab &
                          Join({"-121.4891655,38.5795264,4", "-121.4880155,38.5795264,5", "-121.4880155,38.5804264,6", "-121.4891655,38.5795264,4"}, vbLf & vbTab) &
                          vbLf & "</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark></Folder></Document></kml>")
        Dim Points As New EID.fdeBuildingPropertySub
        Points.SetType(False, False)
        Points.SetAlphaRecord("4", "34", "SV", "SAC", "2020")
        Points.SetIDParamPROP(1)
        Points.Show()
        Dim Picker As New EID.fdeKMLGetPolygon
        Picker.FormSettings(EID.fdeKMLGetPolygon.TrgtCntrl.PROPNTS)
        Picker.Show()
        Dialogs.Answer(Sub() Picker.OpenKMLFileToolStripMenuItem.PerformClick(), PickFile(Kml))
        Picker.TreeView1.SelectedNode = Picker.TreeView1.Nodes(0).Nodes(0).Nodes(0)
        Picker.Button1.PerformClick()
        ' The ring's closing point is dropped; 0.00115 degrees east is about 100 m there, 0.0009 north about 100 m.
        Assert.Equal(3, Points.DataGridView1.Rows.Count)
        Dim Cell = Function(r As Integer, c As Integer) CDbl(Points.DataGridView1.Rows(r).Cells(c).Value)
        Assert.InRange(Cell(0, 8), -0.5, 0.5) : Assert.InRange(Cell(0, 9), -0.5, 0.5)
        Assert.InRange(Cell(1, 8), 99, 101) : Assert.InRange(Cell(2, 9), 99, 103)
        Assert.Equal(6.0, Cell(2, 10))
        Points.Dispose() : Entry.Dispose()
    End Sub
End Class
