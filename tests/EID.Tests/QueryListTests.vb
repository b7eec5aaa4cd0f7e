''' <summary>
''' The query tab, prebuilt queries and facility lists built by radius, on a new project.
''' </summary>
Public Class QueryListTests

    ''' <summary>
    ''' Every facility goes into county 19, SC/SC, year 2020, with a NAD83 datum; the ? placeholders
    ''' take FACID, name, coordinate system and the X and Y user coordinates in that order.
    ''' </summary>
    Private Sub AddFacility(ByVal FACID As Integer, ByVal Name As String, ByVal CoordSys As String, ByVal X As Double, ByVal Y As Double)
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, COORD_SYS, DATUM, X_USERCOORD, Y_USERCOORD) VALUES (19, ?, 'SC', 'SC', 2020, ?, ?, 'NAD83', ?, ?)",
                   FACID, Name, CoordSys, X, Y)
    End Sub

    <Fact>
    Public Sub QueryRunsAndItsFileReloads()
        TestProject.Create()
        AddFacility(1, "Plant A", "DD", -118.25, 34.05)
        AddFacility(2, "Plant B", "DD", -118.2, 34.0)
        Dim Query As New EID.QueryPage
        Query.SetNewQuery(True)
        Query.Show()
        Query.RichTextBox1.Text = "SELECT FACID, FNAME FROM FACILITY ORDER BY FACID"
        ' ToolStripButton3 runs the SQL into the grid; ORDER BY FACID puts Plant B in row 1.
        Query.ToolStripButton3.PerformClick()
        Assert.Equal(2, Query.DataGridView1.RowCount)
        Assert.Equal("Plant B", Query.DataGridView1.Rows(1).Cells(1).Value)
        Query.DataGridView1.Rows(0).Selected = True
        ' The simulated Delete key on the selected row, confirmed with Yes, removes Plant A from
        ' the grid, so the CSV written from the grid holds the header and Plant B only.
        Dialogs.Answer(Sub() PressDelete(Query.DataGridView1), Press(DialogResult.Yes))
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "b.csv")
        Query.WriteCSVFile(Query.DataGridView1, Csv)
        Assert.Equal({"FACID,FNAME", "2,Plant B"}, File.ReadAllLines(Csv))

        Dim QueryFile As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "facilities.qry")
        ' The query is saved to a .qry file and loaded into a new page; the loaded text is trimmed
        ' because the round trip may add surrounding whitespace.
        Query.SaveListFile(QueryFile)
        Dim Reloaded As New EID.QueryPage
        Reloaded.LoadFile(QueryFile)
        Assert.Equal(Query.RichTextBox1.Text, Reloaded.RichTextBox1.Text.Trim())
        Assert.Equal(0, EID.PrimeDatabase)
    End Sub

    <Fact>
    Public Sub NewQuerySavedAfterACsvExportAsksForItsFile()
        TestProject.Create()
        AddFacility(1, "Plant A", "DD", -118.25, 34.05)
        ' The tab a new query opens in; the main window is not shown in tests, so the page is shown on its own.
        EID.FMain.TabControl1.TabPages.Add("*New Query 1")
        EID.UpdateTabList("ADD", "*New Query 1")
        EID.QueryFile = "New"
        Dim Query As New EID.QueryPage
        Query.SetNewQuery(True)
        Query.Show()
        Query.RichTextBox1.Text = "SELECT FACID FROM FACILITY"
        Query.ToolStripButton3.PerformClick()
        Dim Folder As String = Path.GetDirectoryName(EID.ProjectPath)
        ' The export picks a.csv; the Save that follows must still open a file dialog, answered
        ' with a.qry, rather than write over the CSV it just exported.
        Dialogs.Answer(Sub() Query.ExportToACSVFileToolStripMenuItem.PerformClick(), PickFile(Path.Combine(Folder, "a.csv")))
        Dialogs.Answer(Sub() Query.SaveToolStripMenuItem.PerformClick(), PickFile(Path.Combine(Folder, "a.qry")))
        Assert.Contains("SELECT FACID FROM FACILITY", File.ReadAllText(Path.Combine(Folder, "a.qry")))
        ' That file opened, saved over itself, then as a new one, which rewrites the project's file list.
        EID.QueryFile = Path.Combine(Folder, "a.qry")
        Dim Other As New EID.QueryPage
        Other.Show()
        ' Save As onto the file the page came from asks before overwriting and is answered Yes;
        ' the second Save As, to b.qry, must add b.qry to the HARPEIDzlist.txt file under the
        ' application files folder.
        Dialogs.Answer(Sub() Other.SaveAsToolStripMenuItem1.PerformClick(), PickFile(Path.Combine(Folder, "a.qry")), Press(DialogResult.Yes))
        Dialogs.Answer(Sub() Other.SaveAsToolStripMenuItem1.PerformClick(), PickFile(Path.Combine(Folder, "b.qry")))
        Assert.Contains("b.qry", File.ReadAllText(Path.Combine(EID.AppFilesPath(), "HARPEIDzlist.txt")))
    End Sub

    <Fact>
    Public Sub PrebuiltQueryGoesIntoTheQueryTab()
        TestProject.Create()
        ' The saved query's last column is 1, and after the transfer the query page's ComboBox1 is
        ' expected at index 1.
        TestDb.Sql(EID.CDatabase, "INSERT INTO QUERIES VALUES (?, ?, ?, 1)", "Pollutants", "Every pollutant", "SELECT * FROM POLLUTANT")
        Dim Query As New EID.QueryPage
        Query.SetNewQuery(True)
        Query.Show()
        Dim Browser As New EID.QueryBrowser
        Browser.Show()
        Assert.Equal("Every pollutant", Browser.RichTextBox1.Text)
        ' Button1 copies the selected prebuilt query's SQL into the query page opened before it.
        Browser.Button1.PerformClick()
        Assert.Equal("SELECT * FROM POLLUTANT", Query.RichTextBox1.Text)
        Assert.Equal(1, Query.ComboBox1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub RadiusListHoldsOnlyTheFacilitiesWithinItInTheListFileFormat()
        TestProject.Create()
        AddFacility(1, "Plant A", "DD", -118.25, 34.05)
        ' Plant B is given in UTM zone 11 kilometres, so the radius search has to convert it
        ' before measuring; the other two are in decimal degrees.
        AddFacility(2, "Plant B", "U11", 387.6, 3768.4)
        AddFacility(3, "Plant C", "DD", -118.0, 34.3)
        Dim List As New EID.ListPage
        List.SetListType("FAC")
        List.SetNewList(True)
        List.Show()
        Dim ByRange As New EID.FacilitiesByRange
        ByRange.Show()
        ByRange.TextBox8.Text = "-118.25"
        ByRange.TextBox7.Text = "34.05"
        ByRange.TextBox1.Text = "5"
        ' Plant B lies about 3.0 km east of the origin, Plant C about 37 km away.
        Dim Found As List(Of String) = ByRange.FacilitiesWithinRadius()
        ' Each match comes back as facid|fname|co|ab|dis|year, the same record format the list
        ' file uses; with a 5 km radius both Plant A, at the centre, and Plant B, about 3.0 km
        ' away, fall inside.
        Assert.Equal({"1|Plant A|19|SC|SC|2020", "2|Plant B|19|SC|SC|2020"}, Found)
        ' At 2.5 km Plant B's roughly 3.0 km is too far, leaving only Plant A.
        ByRange.TextBox1.Text = "2.5"
        Assert.Equal({"1|Plant A|19|SC|SC|2020"}, ByRange.FacilitiesWithinRadius())

        For Each Facility As String In Found
            List.AddNewRecord(Facility)
        Next
        Assert.Equal("List Count: 2", List.StatusLabel1.Text)
        Dim ListFile As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "near.fac")
        List.SaveListFile(ListFile)
        ' The list file format is the list type, a note line, the field header and then one record
        ' per line.
        Assert.Equal({"FACILITY", "note about this facility list", "facid|fname|co|ab|dis|year", "1|Plant A|19|SC|SC|2020", "2|Plant B|19|SC|SC|2020"}, File.ReadAllLines(ListFile))
    End Sub

    Private Sub PressDelete(ByVal Grid As DataGridView)
        ' OnKeyDown is protected, so it is called through reflection; this raises the grid's
        ' KeyDown event as a real Delete key would.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grid, {New KeyEventArgs(Keys.Delete)})
    End Sub

    <Fact>
    Public Sub ListDeleteRemovesTheSelectedRowsFromTheSavedList()
        TestProject.Create()
        Dim ListFile As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "p1.pol")
        File.WriteAllLines(ListFile, {"POLLUTANT", "note about this pollutant list", "pol|poln|polabbrev", "7446095|Sulfur Oxides|SOX", "42101|Carbon Monoxide|CO", "42603|Nitrogen Oxides|NOX", "71432|Benzene|Benzene"})
        Dim List As New EID.ListPage
        List.SetListName(ListFile)
        List.SetListType("POL")
        List.Show()
        List.DataGridView1.CurrentCell = List.DataGridView1.Rows(0).Cells(0)
        List.DataGridView1.Rows(2).Selected = True
        ' Both the current row (SOX) and the selected row (NOX) are deleted, leaving CO then
        ' Benzene.
        Dialogs.Answer(Sub() List.DeleteToolStripMenuItem.PerformClick(), Press(DialogResult.Yes))
        ' Move Down then moves the row left selected, CO.
        List.ToolStripButton6.PerformClick()
        List.SaveToolStripMenuItem.PerformClick()
        ' Skip(3) passes over the type, note and header lines to reach the records.
        Assert.Equal({"71432|Benzene|Benzene", "42101|Carbon Monoxide|CO"}, File.ReadAllLines(ListFile).Skip(3))
    End Sub

    <Fact>
    Public Sub SqlViewerDeleteKeyRemovesTheSelectedRows()
        TestProject.Create()
        AddFacility(1, "Plant A", "DD", -118.25, 34.05)
        AddFacility(2, "Plant B", "DD", -118.2, 34.0)
        TestDb.Sql(EID.CDatabase, "INSERT INTO QUERIES VALUES ('All', 'every facility', 'SELECT FACID, FNAME FROM FACILITY ORDER BY FACID', 0)")
        Dim Viewer As New EID.SQLMDI
        Viewer.Show()
        Viewer.MdiChildren.OfType(Of EID.SQLBrowser).Single().ToolStripButton3.PerformClick()
        Dim Result = Viewer.MdiChildren.OfType(Of EID.SQLWindow).Single()
        Result.DataGridView1.Rows(0).Selected = True
        ' The same Delete key handling as the query page, here in the SQL viewer's results window;
        ' the CSV export then shows what remains in the grid after the delete.
        Dialogs.Answer(Sub() PressDelete(Result.DataGridView1), Press(DialogResult.Yes))
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "b.csv")
        Dialogs.Answer(Sub() Result.ToolStripButton1.PerformClick(), PickFile(Csv))
        Assert.Equal({"FACID,FNAME", "2,Plant B"}, File.ReadAllLines(Csv))
        Viewer.Close()
    End Sub

    <Fact>
    Public Sub FieldNamesOfEachTableAreListed()
        TestProject.Create()
        Dim f As New EID.TableFieldViewer
        f.Show()
        ' The node three levels down is expected to be a table that has an ELEVATION field;
        ' selecting it fills ListBox1 with that table's field names.
        f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(4).Nodes(0)
        Assert.Contains("ELEVATION", f.ListBox1.Items.Cast(Of String))
        f.Close()
    End Sub
End Class
