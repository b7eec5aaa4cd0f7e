Imports System.Windows.Forms

''' <summary>
''' Add/Edit Data > Receptor Data: the receptor explorer, the receptor data entry window and what
''' it opens (new receptor, settings, location window, KML point, KML and workbook imports).
''' </summary>
Public Class ReceptorTests
    Implements IDisposable

    ''' <summary>The windows a test left open go with it (left to the finalizer, they fail at unload).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied into a list first, because disposing a form removes it from
        ' Application.OpenForms while the loop runs.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>A new project with the given receptors (RECID, name) in CO 19/SC/SC, group SCHOOLS, and the explorer open.</summary>
    Private Function Explorer(ByVal ParamArray Receptors() As String) As EID.ReceptorExplorer
        TestProject.Create()
        For Each r In Receptors
            ' Each argument is "RECID|name", split on the bar into the two placeholders.
            TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECGROUP, RECNAME) VALUES (?, 19, 'SC', 'SC', 'SCHOOLS', ?)", r.Split("|"c)(0), r.Split("|"c)(1))
        Next
        Dim Frm As New EID.ReceptorExplorer
        Frm.Show()
        Return Frm
    End Function

    Private Function Kml() As String
        Dim FileName = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "points.kml")
        ' The two placemarks sit in the folder Schools, in the order OAK, then PINE; each
        ' coordinate triple is longitude, latitude, elevation.
        File.WriteAllText(FileName, "<?xml version=""1.0"" encoding=""UTF-8""?><kml xmlns=""http://www.opengis.net/kml/2.2""><Document><Folder><name>Schools</name>" &
            "<Placemark><name>OAK SCHOOL</name><Point><coordinates>-118.3,34.1,75</coordinates></Point></Placemark>" &
            "<Placemark><name>PINE SCHOOL</name><Point><coordinates>-118.2,34.2,90</coordinates></Point></Placemark></Folder></Document></kml>")
        Return FileName
    End Function

    <Fact>
    Public Sub TypedReceptorGetsTheDefaultsTheNextIdAndItsCoordinates()
        Dim Frm = Explorer("1|ELM SCHOOL")
        ' The answers go to the windows in the order they open, including those opened from inside
        ' the data entry handler: rdeSettings from Settings, then from Delete Record a Yes
        ' confirmation, the no-record prompt and the new-receptor window.
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                ' Tools > Settings, then delete the only receptor: the no-record prompt adds one.
                With CType(f, EID.RecDataEntry)
                    .SettingsToolStripMenuItem.PerformClick()
                    .DeleteRecordToolStripMenuItem.PerformClick()
                    .txtRECNAME.Text = "ELM SCHOOL" : .txtPOPRES.Text = "450"
                    .ComboBox4.Text = "Lat and Long (decimal degrees)" : .ComboBox1.Text = "WGS84 - World Geodetic System 1984"
                    ' Under decimal degrees, TextBox6 takes the longitude and txtY_USERCOORD the
                    ' latitude.
                    .TextBox6.Text = "-118.25" : .txtY_USERCOORD.Text = "34.05"
                    .btnSave.PerformClick()
                    .Close()
                End With
            End Sub,
            Sub(f)
                With CType(f, EID.rdeSettings)
                    .CheckBox1.Checked = True
                    .ComboBox2.Text = "SCHOOLS" : .txtCO.Text = "19" : .txtAB.Text = "SC" : .txtDIS.Text = "SC"
                    ' These settings supply the group and the county, air basin and district that
                    ' the new receptor is expected to carry.
                    .Button4.PerformClick()
                End With
            End Sub,
            Dialogs.Press(DialogResult.Yes),
            Sub(f) CType(f, EID.rdeNewRecRecord).Button1.PerformClick(),
            Sub(f)
                With CType(f, EID.rdeNewReceptor)
                    ' btnID fills in the next free RECID; the only receptor was deleted, so it is
                    ' 1.
                    .btnID.PerformClick()
                    .Button2.PerformClick()
                End With
            End Sub)

        Dim r = TestDb.Query(EID.CDatabase, "SELECT * FROM RECEP").Rows(0)
        ' The saved record has the short codes DD and WGS84 for the chosen combo entries, and zone
        ' 11 worked out from the longitude -118.25.
        Assert.Equal({"1", "19", "SC", "SC", "SCHOOLS", "ELM SCHOOL", "DD", "WGS84", "11", "450"}, {r("RECID"), r("CO"), r("AB"), r("DIS"), r("RECGROUP"), r("RECNAME"), r("COORD_SYS"), r("DATUM"), r("UTMZONE"), r("POPRES")}.Select(Function(v) v.ToString))
        Assert.Equal(34.05, CDbl(r("LAT_WGS84")), 6)
        Assert.Equal(r("UE_NAD83"), r("XWORK"))
        ' XWORK must equal the NAD83 easting, which for -118.25, 34.05 lies near 385 km.
        Assert.InRange(CDbl(r("UE_NAD83")), 384, 386)
        Assert.Equal(1, Frm.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub NextFreeIdIsOneAboveTheHighestOfTheSameKeysAndGroup()
        Explorer("41|ELM", "7|OAK").Close()
        ' A HOMES receptor in the same county, basin and district shows that the next free id is
        ' worked out per group.
        TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECGROUP) VALUES (77, 19, 'SC', 'SC', 'HOMES')")
        Dim Frm As New EID.rdeNewReceptor
        Frm.Show()
        Frm.txtCO.Text = "19" : Frm.txtAB.Text = "SC" : Frm.txtDIS.Text = "SC"
        Dim Ids As New List(Of String)
        For Each Group In {"SCHOOLS", "HOMES", "PARKS"}
            Frm.ComboBox2.Text = Group
            Frm.btnID.PerformClick()
            Ids.Add(Frm.txtRECID.Text)
        Next
        Frm.Dispose()
        ' Each id is the highest RECID for the same keys and group plus 1: SCHOOLS has 41 and 7,
        ' giving 42; HOMES has 77, giving 78; PARKS has none, giving 1.
        Assert.Equal({"42", "78", "1"}, Ids)
    End Sub

    <Fact>
    Public Sub LocationsConvertBackToThemselvesFromEachCoordinateSystem()
        Dim Zone As Integer
        ' For NAD27, NAD83, WGS84: UTM east, north (km), latitude, longitude, Albers x, y (m).
        Dim FromDD = EID.ConvertRECLocation("DD", "NAD83", -118.25, 34.05, Zone)
        Assert.Equal(11, Zone)
        ' Indices 6 and 7, the NAD83 UTM easting and northing, go back in as U11 and must give the
        ' starting latitude and longitude at indices 8 and 9.
        Dim FromUTM = EID.ConvertRECLocation("U11", "NAD83", FromDD(6), FromDD(7), Zone)
        Assert.Equal({34.05, -118.25}, {Math.Round(FromUTM(8), 6), Math.Round(FromUTM(9), 6)})
        ' The NAD83 Albers x and y at indices 10 and 11, fed back as TA, must give the same UTM
        ' easting.
        Dim FromTA = EID.ConvertRECLocation("TA", "NAD83", FromDD(10), FromDD(11), Zone)
        Assert.Equal(FromDD(6), FromTA(6), 6)
        ' WGS84 is taken as NAD83; NAD27 is shifted by tens of metres.
        Assert.Equal(FromDD(6), FromDD(12), 6)
        ' The NAD27 easting must differ from the NAD83 one by 0.03 to 0.2 km, that is 30 to 200 m.
        Assert.InRange(Math.Abs(FromDD(0) - FromDD(6)), 0.03, 0.2)
        ' A UTM 10 location keeps its zone.
        EID.ConvertRECLocation("U10", "NAD27", 400, 3800, Zone)
        Assert.Equal(10, Zone)
    End Sub

    <Fact>
    Public Sub EditedReceptorTakesItsLocationFromAKmlPointAndIsSaved()
        Dim Frm = Explorer("3|ELM SCHOOL")
        Dim FileName = Kml()
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                With CType(f, EID.RecDataEntry)
                    .txtRECTYPE.Text = "SCHOOL"
                    ' Button1 opens the KML location window, whose Open menu raises the file
                    ' dialog answered last in the list.
                    .Button1.PerformClick()
                    .btnSave.PerformClick()
                    .Close()
                End With
            End Sub,
            Sub(f)
                With CType(f, EID.rdeKMLSelectLocation)
                    .OpenKMLFileToolStripMenuItem.PerformClick()
                    ' Below the file and folder nodes, the second placemark node is PINE SCHOOL,
                    ' at -118.2, 34.2, elevation 90.
                    .TreeView1.SelectedNode = .TreeView1.Nodes(0).Nodes(0).Nodes(1)
                    .Button1.PerformClick()
                    .Close()
                End With
            End Sub,
            Dialogs.PickFile(FileName))

        Dim r = TestDb.Query(EID.CDatabase, "SELECT * FROM RECEP").Rows(0)
        ' The point's third coordinate becomes ELEV, the datum is stored as WGS84, and the zone,
        ' 11, is worked out from the longitude.
        Assert.Equal({"SCHOOL", "DD", "WGS84", "-118.2", "34.2", "90", "11"}, {r("RECTYPE"), r("COORD_SYS"), r("DATUM"), r("X_USERCOORD"), r("Y_USERCOORD"), r("ELEV"), r("UTMZONE")}.Select(Function(v) v.ToString))
        Assert.Equal(34.2, CDbl(r("LAT_NAD83")), 6)
    End Sub

    <Fact>
    Public Sub LocationWindowConvertsAUtmLocationOfTheCurrentReceptor()
        Dim Frm = Explorer("3|ELM SCHOOL", "4|OAK SCHOOL")
        Dim Latitude As String = Nothing
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                With CType(f, EID.RecDataEntry)
                    ' Button4 opens the location window for the current receptor, 3; after that
                    ' window saves, TextBox11 must show the latitude that was stored, which is
                    ' read here before moving on.
                    .Button4.PerformClick()
                    Latitude = .TextBox11.Text
                    .NextRecordToolStripMenuItem.PerformClick()
                    .Close()
                End With
            End Sub,
            Sub(f)
                With CType(f, EID.rdeReceptorSub)
                    .ComboBox4.Text = "UTM 11 (kilometers)" : .ComboBox1.Text = "NAD83 - North American Datum 1983"
                    ' UTM values are in kilometres: 385 km east, 3768 km north, in zone 11.
                    .TextBox6.Text = "385" : .txtY_USERCOORD.Text = "3768"
                    .btnSave.PerformClick()
                    .btnClose.PerformClick()
                End With
            End Sub)

        Dim Rows = TestDb.Query(EID.CDatabase, "SELECT RECID, UTMZONE, UE_WGS84, LAT_NAD83 FROM RECEP ORDER BY RECID").Rows
        Assert.Equal({"3", "11"}, {Rows(0)(0), Rows(0)(1)}.Select(Function(v) v.ToString))
        ' With NAD83 entered, the WGS84 easting must equal the 385 km that was typed in.
        Assert.Equal(385, CDbl(Rows(0)(2)), 6)
        Assert.Equal(Rows(0)(3).ToString, Latitude)
    End Sub

    <Fact>
    Public Sub KmlImportCreatesAReceptorPerPlacemark()
        Dim Frm = Explorer("1|ELM SCHOOL")
        Dim FileName = Kml()
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                With CType(f, EID.RecDataEntry)
                    .KMLToolStripMenuItem.PerformClick()
                    .Close()
                End With
            End Sub,
            Sub(f)
                With CType(f, EID.rdeKMLImport)
                    .Button1.PerformClick()
                    .Button2.PerformClick()
                    .txtRECGROUP.Text = "SCHOOLS"
                    ' Button3 opens a county selection form, answered further down, before the
                    ' file dialog and the review window.
                    .Button3.PerformClick()
                End With
            End Sub,
            Dialogs.PickFile(FileName),
            Sub(f)
                With CType(f, EID.SelectForm)
                    ' The row chosen is the one whose first and third cells join to "19SC".
                    .DataGridView1.CurrentCell = .DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value & r.Cells(2).Value = "19SC").Cells(0)
                    .Button2.PerformClick()
                End With
            End Sub,
            Sub(f) CType(f, EID.rdeKmlImportViewEditRec).SaveToDatabaseToolStripMenuItem.PerformClick(),
            Dialogs.Press(DialogResult.OK))

        Dim Rows = TestDb.Query(EID.CDatabase, "SELECT RECID, RECNAME, LON_WGS84, UE_NAD83, X_USERCOORD FROM RECEP ORDER BY RECID").Rows
        ' The new receptors take ids 2 and 3 after the existing 1, in placemark order.
        Assert.Equal({"1 ELM SCHOOL", "2 OAK SCHOOL", "3 PINE SCHOOL"}, Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
        ' OAK SCHOOL, at longitude -118.3, has a NAD83 easting near 380 km.
        Assert.InRange(CDbl(Rows(1)("UE_NAD83")), 379, 381)
        ' Decimal degrees: X is the longitude.
        Assert.InRange(CDbl(Rows(1)("X_USERCOORD")), -118.31, -118.29)
        Assert.Equal(3, TestDb.Count(EID.CDatabase, "RECEP WHERE CO=19 AND AB='SC' AND DIS='SC'"))
    End Sub

    <Fact>
    Public Sub KmlFolderImportCreatesReceptorsFromThePoints()
        Dim Frm = Explorer("1|ELM SCHOOL")
        Dim FileName = Kml()
        ' A polygon placemark ahead of the points, and a name with an ampersand.
        File.WriteAllText(FileName, File.ReadAllText(FileName).Replace("<Placemark><name>OAK SCHOOL", "<Placemark><name>FIELD</name><Polygon><outerBoundaryIs><LinearRing><coordinates>" &
            "-118.3,34.1,0 -118.2,34.1,0 -118.3,34.1,0</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark><Placemark><name>OAK &amp; ELM SCHOOL"))
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                With CType(f, EID.RecDataEntry)
                    .KMLFoldersToolStripMenuItem.PerformClick()
                    .Close()
                End With
            End Sub,
            Sub(f)
                With CType(f, EID.rdeKMLImport2)
                    .OpenKMLFileToolStripMenuItem1.PerformClick()
                    .txtCO.Text = "19" : .txtAB.Text = "SC" : .txtDIS.Text = "SC" : .txtRECGROUP.Text = "SCHOOLS"
                    .Button2.PerformClick()
                    .Button1.PerformClick()
                    .Close()
                End With
            End Sub,
            Dialogs.PickFile(FileName),
            Dialogs.Press(DialogResult.OK),
            Dialogs.Press(DialogResult.OK))

        Dim Rows = TestDb.Query(EID.CDatabase, "SELECT RECID, RECNAME, X_USERCOORD, ELEV FROM RECEP ORDER BY RECID").Rows
        ' ELM SCHOOL has no X or elevation, so its joined text ends in spaces that Trim removes.
        Assert.Equal({"1 ELM SCHOOL", "2 OAK & ELM SCHOOL -118.3 75", "3 PINE SCHOOL -118.2 90"}, Rows.Cast(Of DataRow).Select(Function(r) (r(0) & " " & r(1) & " " & r(2) & " " & r(3)).Trim()))
        ' Decimal degrees need no zone to be converted.
        Assert.InRange(CDbl(TestDb.Sql(EID.CDatabase, "SELECT UE_NAD83 FROM RECEP WHERE RECID = 2")), 379, 381)
    End Sub

    <Fact>
    Public Sub WorkbookImportAddsItsReceptors()
        Dim Frm = Explorer("1|ELM SCHOOL")
        Dim Book = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "receptors.xlsx")
        Dim Wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim Sheet = Wb.CreateSheet("Sheet1")
        Dim Cells = {"RECID,CO,AB,DIS,RECGROUP,RECNAME,COORD_SYS,DATUM,UTMZONE,X_USERCOORD,Y_USERCOORD", "5,19,SC,SC,HOMES,BIRCH HOME,DD,NAD83,0,-118.4,34.2"}
        For i = 0 To 1
            Dim Row = Sheet.CreateRow(i)
            ' Each header text is paired with its column index so every cell lands in its own
            ' column.
            For Each v In Cells(i).Split(","c).Select(Function(s, j) New With {s, j})
                ' In the data row, numbers go in as numeric cells and text such as SC as string
                ' cells; the header row is all text.
                If i = 1 AndAlso IsNumeric(v.s) Then Row.CreateCell(v.j).SetCellValue(CDbl(v.s)) Else Row.CreateCell(v.j).SetCellValue(v.s)
            Next
        Next
        Using Out = File.Create(Book)
            Wb.Write(Out)
        End Using
        Dialogs.Answer(Sub() Frm.ToolStripButton2.PerformClick(),
            Sub(f)
                With CType(f, EID.RecDataEntry)
                    .ExcelToolStripMenuItem.PerformClick()
                    .Close()
                End With
            End Sub,
            Dialogs.PickFile(Book),
            Sub(f) CType(f, EID.rdeExcelImport).SaveToDatabaseToolStripMenuItem.PerformClick(),
            Dialogs.Press(DialogResult.OK))

        Dim r = TestDb.Query(EID.CDatabase, "SELECT * FROM RECEP WHERE RECID = 5").Rows(0)
        Assert.Equal({"HOMES", "BIRCH HOME", "DD"}, {r("RECGROUP"), r("RECNAME"), r("COORD_SYS")}.Select(Function(v) v.ToString))
        ' The latitude is worked out even though UTMZONE is 0, since decimal degrees need no zone.
        Assert.Equal(34.2, CDbl(r("LAT_NAD83")), 6)
        Assert.Equal(2, Frm.DataGridView1.Rows.Count)

        ' A last row without its group is reported, and Save to Database stays off.
        Sheet.GetRow(1).RemoveCell(Sheet.GetRow(1).GetCell(4))
        Using Out = File.Create(Book)
            Wb.Write(Out)
        End Using
        ' rdeExcelFile names the workbook directly, so showing the import window reads it with no
        ' file dialog; the OK answers the message reporting the row without a group.
        EID.rdeExcelFile = Book
        Dim Import As New EID.rdeExcelImport
        Dialogs.Answer(Sub() Import.Show(), Dialogs.Press(DialogResult.OK))
        Assert.False(Import.SaveToDatabaseToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ExplorerSearchesShowsAllAndFilters()
        Dim Frm = Explorer("1|ELM SCHOOL", "2|OAK SCHOOL")
        ' A receptor with the same RECID 1 in county 30 shows that the search and Show All span
        ' every county.
        TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECGROUP, RECNAME) VALUES (1, 30, 'SC', 'SC', 'SCHOOLS', 'ELM ACADEMY')")
        Frm.ToolStripTextBox1.Text = "ELM"
        Frm.ToolStripButton5.PerformClick()
        ' Searching for ELM matches ELM SCHOOL and ELM ACADEMY, so 2 rows.
        Assert.Equal(2, Frm.DataGridView1.Rows.Count)
        Frm.ToolStripTextBox1.Text = ""
        Frm.ToolStripButton4.PerformClick()
        Assert.Equal(3, Frm.DataGridView1.Rows.Count)
        ' Filter: county 19 only, any air basin and district.
        Frm.ToolStripButton7.PerformClick()
        ' RReceptorFilter is the filter window that ToolStripButton7 opened.
        With EID.RReceptorFilter
            .chkFilter.Checked = True : .chkCOABDIS.Checked = True
            .txtCO.Text = "19" : .chkDCO.Checked = False : .chkDAB.Checked = True : .chkDDIS.Checked = True
            .Button2.PerformClick()
        End With
        Assert.Equal({"Filter is ON", "2"}, {Frm.FilterS.Text, Frm.DataGridView1.Rows.Count.ToString})
    End Sub

    <Fact>
    Public Sub ExplorerWritesAListAndCsvDuplicatesAndDeletes()
        Dim Frm = Explorer("1|ELM SCHOOL", "2|OAK SCHOOL")
        Dim Folder = Path.GetDirectoryName(EID.ProjectPath)
        Frm.ToolStripButton10.PerformClick()
        ' The list file has the receptor list header lines, then records in no fixed order, which
        ' is why the records are sorted before the comparison below.
        Dialogs.Answer(Sub() Frm.CreateAUserDefinedListToolStripMenuItem.PerformClick(), Dialogs.PickFile(Path.Combine(Folder, "schools.rec")))
        Dialogs.Answer(Sub() Frm.CreateACSVFileToolStripMenuItem.PerformClick(), Dialogs.PickFile(Path.Combine(Folder, "schools.csv")))
        Dim List = File.ReadAllLines(Path.Combine(Folder, "schools.rec"))
        Assert.Equal({"RECEPTOR", "note about this receptor list", "recid|co|ab|dis|recgroup|recname", "1|19|SC|SC|SCHOOLS|ELM SCHOOL", "2|19|SC|SC|SCHOOLS|OAK SCHOOL"}, List.Take(3).Concat(List.Skip(3).OrderBy(Function(l) l)))
        ' In the CSV line, RECID and CO are unquoted numbers, the text fields are quoted, and the
        ' trailing fields are empty.
        Assert.Contains("2,""OAK SCHOOL"","""",""SCHOOLS"",19,""SC"",""SC"",,", File.ReadAllLines(Path.Combine(Folder, "schools.csv")))

        Frm.DataGridView1.ClearSelection()
        Frm.DataGridView1.CurrentCell = Frm.DataGridView1.Rows(1).Cells(0)
        Frm.DataGridView1.Rows(1).Selected = True
        ' The duplicate of OAK SCHOOL, the current and selected row, takes the next free id, 3,
        ' and keeps its name.
        Dialogs.Answer(Sub() Frm.CopyASingleReceptorRecordToolStripMenuItem.PerformClick(), Sub(f) CType(f, EID.DuplicateReceptor).Button1.PerformClick())
        Assert.Equal({"1 ELM SCHOOL", "2 OAK SCHOOL", "3 OAK SCHOOL"}, TestDb.Query(EID.CDatabase, "SELECT RECID, RECNAME FROM RECEP ORDER BY RECID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))

        Frm.DataGridView1.ClearSelection()
        Frm.DataGridView1.Rows(0).Selected = True
        Frm.DataGridView1.Rows(1).Selected = True
        ' Both selected rows are deleted after the Yes confirmation and an OK message, leaving
        ' only receptor 3 in the database and in the grid.
        Dialogs.Answer(Sub() Frm.ToolStripButton3.PerformClick(), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))
        Assert.Equal({"3"}, TestDb.Query(EID.CDatabase, "SELECT RECID FROM RECEP ORDER BY RECID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Equal({"3"}, Frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
    End Sub
End Class
