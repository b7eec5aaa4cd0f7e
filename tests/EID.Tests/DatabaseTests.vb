Imports System.Data
Imports System.Reflection

''' <summary>
''' The Jet SQL the program sends, run through the database stand-in on project databases made
''' from the templates, and workbooks read as the Excel import reads them.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Writes a private instance field through reflection, so a form can be given state that
    ''' normally comes from a dialog. GetField returns Nothing for an unknown name, so a misspelt
    ''' field fails here with a NullReferenceException.
    ''' </summary>
    Private Shared Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Target, Value)
    End Sub

    <Fact>
    Public Sub HarpVersionConversionsCopyEveryTableByNameBetweenFiles()
        TestProject.Create()
        ' A located facility given in decimal degrees, then an unnamed facility row with FACID 0
        ' and one process under it. The conversions below are judged by what happens to these
        ' rows.
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, COORD_SYS, DATUM, X_USERCOORD, Y_USERCOORD, UTMZONE) VALUES (19, 1001, 'SC', 'SC', 2019, 'PLANT', 'DD', 'NAD83', -118.25, 34.05, 11)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR) VALUES (19, 0, 'SC', 'SC', 2019)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 2019)")
        Dim Folder = Path.GetDirectoryName(EID.ProjectPath)
        ' Both converted files are written next to the project database, so they are created fresh
        ' for each test project.
        Dim V1 = Path.Combine(Folder, "v1.mdb"), V2 = Path.Combine(Folder, "v2.mdb")
        Dim Frm As New EID.ConvertDatabase
        Frm.Show()
        ' To HARP 1.x, where the areawide facility row is named.
        Frm.TextBox3.Text = V1
        ' Button3 converts the project database to the file in TextBox3. Dialogs.Answer runs the
        ' click and presses OK on the message that follows, so the test does not block on it.
        Dialogs.Answer(Sub() Frm.Button3.PerformClick(), Dialogs.Press(DialogResult.OK))
        Assert.Equal("AREA WIDE", TestDb.Sql(V1, "SELECT FNAME FROM FACILITY WHERE FACID = 0 AND YEAR = 2019"))
        ' Its device comes from the project's areawide processes.
        Assert.Equal("AREA WIDE", TestDb.Sql(V1, "SELECT DEVNM FROM DEVICE WHERE FACID = 0 AND DEV = 0 AND YEAR = 2019"))
        ' And back: that row goes; the facility gets its GEOID and WGS84 location.
        ' Each button reads the paths shown in its own boxes.
        Frm.TextBox1.Text = V1 : Frm.TextBox2.Text = V2
        ' Button4 converts the v1 file named in TextBox1 into the file named in TextBox2, so both
        ' boxes must be filled before the click.
        Dialogs.Answer(Sub() Frm.Button4.PerformClick(), Dialogs.Press(DialogResult.OK))
        ' Only facility 1001 survives, because the FACID 0 row is dropped going back.
        Assert.Equal(1, TestDb.Count(V2, "FACILITY"))
        ' The process under FACID 0 is still copied, even though its facility row is not.
        Assert.Equal(1, TestDb.Count(V2, "PROCESS WHERE FACID = 0"))
        ' GEOID joins YEAR, CO, AB, DIS and FACID with underscores: 2019, 19, SC, SC and 1001 give
        ' 2019_19_SC_SC_1001.
        Assert.Equal("2019_19_SC_SC_1001", TestDb.Sql(V2, "SELECT GEOID FROM FACILITY"))
        ' The last argument rounds both values to three decimals, so a small shift from NAD83 to
        ' WGS84 still passes.
        Assert.Equal(34.05, CDbl(TestDb.Sql(V2, "SELECT LAT_WGS84 FROM FACILITY")), 3)
        Frm.Close()
    End Sub

    <Fact>
    Public Sub StagedEmissionsTakeTheirCategoriesAndReplaceTheSavedOnes()
        TestProject.Create()
        ' The saved row for 42101 has EMS 1. The staged rows below carry EMS 2, so the value read
        ' after saving shows which row won.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS) VALUES (19, 1001, 'SC', 'SC', 1, 1, 42101, 2019, 1)")
        For Each Pol In {42101, 71432, 124389, 99999}
            TestDb.Sql(EID.CDatabase, "INSERT INTO TempEMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS) VALUES (19, 1001, 'SC', 'SC', 1, 1, ?, 2019, 2)", Pol)
        Next
        ' Here DIS is Null and EMS is missing. The GEOID below shows a Null part joining as an
        ' empty segment: 2019_19_SC__1002.
        TestDb.Sql(EID.CDatabase, "INSERT INTO TempEMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR) VALUES (19, 1002, 'SC', NULL, 1, 1, 42101, 2019)")

        EID.GlobalFunctions.UpdateEMSRecords(EID.CDatabase, True)
        ' Categories from the utility tables; a pollutant not there keeps Nulls, which & joins as empty.
        Dim Named As DataTable = TestDb.Query(EID.CDatabase, "SELECT POL, TempName & ' ' & TempCategory AS Shown FROM TempEMISSION WHERE FACID = 1001 ORDER BY POL")
        ' The rows are ordered by POL: 42101, 71432, 99999, 124389. That puts the unknown
        ' pollutant third, where both Null parts leave just the space between them.
        Assert.Equal({"CO Criteria", "Benzene Toxics", " ", "CO2 GHG"}, Named.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Shown"))))
        Assert.Equal("2019_19_SC__1002", TestDb.Sql(EID.CDatabase, "SELECT GEOID FROM TempEMISSION WHERE FACID = 1002"))

        ' Five rows result: the four staged rows for 1001 replace the single saved one, and the
        ' staged row for 1002 adds one more.
        EID.FMain.SaveEmissionData()
        Assert.Equal(5, TestDb.Count(EID.CDatabase, "EMISSION"))
        Assert.Equal(2.0, TestDb.Sql(EID.CDatabase, "SELECT EMS FROM EMISSION WHERE FACID = 1001 AND POL = 42101"))
        ' ClearTempTables empties the staging table once the save has copied its rows.
        EID.ClearTempTables()
        Assert.Equal(0, TestDb.Count(EID.CDatabase, "TempEMISSION"))
    End Sub

    <Fact>
    Public Sub ReportQueriesGiveJetResults()
        ReportData.Create()
        ' First(): the note of the first emission row of the group.
        TestDb.Sql(EID.CDatabase, "UPDATE EMISSION SET NOTE_EMS = 'first' WHERE FACID = 101 AND POL = 71432 AND YEAR = 2019")
        ' Same group as the updated row but PROID 2, with EMS 1. First() must still return the
        ' note of the earlier row, while the total of 11 includes this row's 1.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, NOTE_EMS) VALUES (19, 101, 'SC', 'SC', 1, 2, 71432, 2019, 1, 'second')")
        Dim Report As New EID.EmissionReport
        ' The report is stored in the shared field before Show, so code that reaches the report
        ' through that field sees this instance.
        EID.FEmissionReport = Report
        Report.Show()
        ' The facility SQL is built after the click, from whatever state the click leaves on the
        ' form.
        Report.Button6.PerformClick()
        ' The filter must match a row, or the (0) index throws.
        Dim Benzene = TestDb.Query(EID.CDatabase, Report.BuildFacilitySQL()).Select("facid = 101 AND pol = 71432 AND year = 2019")(0)
        Assert.Equal("first", Benzene("FirstOfNOTE_EMS"))
        Assert.Equal(11.0, Benzene("totalemission"))

        ' Yes/No: "IsMultipathway = true" keeps the pollutants stored as -1.
        Dim Factors As New EID.PollutantFactors
        Factors.Show()
        ' Exactly these two pollutants, in this order, must appear in the first grid column.
        Assert.Equal({7440439.0, 18540299.0}, Factors.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDbl(r.Cells(0).Value)))

        ' TEMPFACILITY2 is filled by a select list in another order than its columns.
        TestDb.Sql(EID.CDatabase, "UPDATE FACILITY SET CAN_PRI_MULT = 2, ANNUALOPHOUR = 4000 WHERE FACID = 101")
        Dim Priority As New EID.Priority
        EID.FPrioritization = Priority
        Priority.Show()
        Priority.ComboBox5.Text = "2019"
        ' The combo text and the YEAR field are both set, so the load sees 2019 whichever one it
        ' reads.
        Priority.YEAR = 2019
        ' The test expects False here and then checks that the values were copied anyway.
        Assert.False(Priority.LoadTempFacTable())
        Assert.Equal(2.0, TestDb.Sql(EID.CDatabase, "SELECT CAN_PRI_MULT FROM TEMPFACILITY2 WHERE FACID = 101"))
        ' Each value lands in its own column even though the select list names the columns in a
        ' different order.
        Assert.Equal(4000.0, TestDb.Sql(EID.CDatabase, "SELECT ANNUALOPHOUR FROM TEMPFACILITY2 WHERE FACID = 101"))

        ' SELECT * over a join names a column several tables share table.col (QAReport's stack query for one year).
        Dim Joined As DataTable = TestDb.Query(EID.CDatabase, "select * from facility as f,stack as s,process as outr where  f.year=2020 and  f.facid<>0 and  s.facid=outr.facid and  s.co=outr.co and  s.ab=outr.ab and  s.dis=outr.dis and  s.stk=outr.stk and  s.year=outr.year and  f.facid=outr.facid and  f.co=outr.co and  f.ab=outr.ab and  f.dis=outr.dis and  f.year=outr.year ORDER BY f.facid")
        ' Three facility, stack and process rows match for 2020.
        Assert.Equal(3, Joined.Rows.Count)
        ' A shared column is read by its table alias; DataTable lookup ignores case, so outr.STK
        ' works. stkht is unqualified because only one table has it.
        Assert.Equal("101 1 1 50", String.Join(" ", Joined.Rows(0)("f.facid"), Joined.Rows(0)("s.stk"), Joined.Rows(0)("outr.STK"), Joined.Rows(0)("stkht")))
    End Sub

    <Fact>
    Public Sub WorkbooksAreReadBySheetAndByDefinedName()
        TestProject.Create()
        ' The same workbook is built twice, first as .xls (HSSF) and then as .xlsx (XSSF).
        For Each Xlsx In {False, True}
            Dim Book As NPOI.SS.UserModel.IWorkbook = If(Xlsx, CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), NPOI.SS.UserModel.IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Dim Sheet = Book.CreateSheet("Sheet1")
            Sheet.CreateRow(0).CreateCell(0).SetCellValue("FIELD") : Sheet.GetRow(0).CreateCell(1).SetCellValue("VALUE")
            Sheet.CreateRow(1).CreateCell(0).SetCellValue("FACID") : Sheet.GetRow(1).CreateCell(1).SetCellValue(1001)
            Sheet.CreateRow(2).CreateCell(0).SetCellValue("FNAME") : Sheet.GetRow(2).CreateCell(1).SetCellValue("PLANT")
            ' FormScheme covers the field names, FACID is the single value cell, and Fields covers
            ' the whole table including its header row. Each entry splits on its one '='.
            For Each Name In {"FormScheme=Sheet1!$A$2:$A$3", "FACID=Sheet1!$B$2", "Fields=Sheet1!$A$1:$B$3"}
                Dim N = Book.CreateName()
                N.NameName = Name.Split("="c)(0)
                N.RefersToFormula = Name.Split("="c)(1)
            Next
            ' The import reads a copy named EXCELIMPORT.tmp: the format is told by the content.
            Dim Copy = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), If(Xlsx, "x", "s") & ".tmp")
            Using Out = File.Create(Copy)
                Book.Write(Out)
            End Using

            Dim Frm As New EID.fdeExcelImport
            ' The workbook path is set directly, which skips the open-file dialog.
            SetField(Frm, "Filename", Copy)
            ' This fills ComboBox1 with TABLE_NAME rows. Sheets appear with a trailing '$';
            ' defined names appear bare.
            Frm.ListExcelTablesNET()
            Dim Tables = CType(Frm.ComboBox1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TABLE_NAME")))
            Assert.Contains("Sheet1$", Tables)
            Assert.Contains("FormScheme", Tables)
            ' HDR=YES: the first row names the columns, by sheet and by name.
            For Each Table In {"Sheet1$", "Fields"}
                Frm.ComboBox1.Text = Table
                Frm.LoadSheet()
                Dim Rows = CType(CType(Frm.DataGridView1.DataSource, BindingSource).DataSource, DataTable)
                ' Two rows, because the header row becomes the column names. The lookup by "value"
                ' works because column names ignore case.
                Assert.Equal(2, Rows.Rows.Count)
                Assert.Equal(1001.0, Rows.Rows(0)("VALUE"))
                Assert.Equal("PLANT", Rows.Rows(1)("value"))
            Next
            ' HDR=NO: the first row is data.
            Assert.Equal("FIELD", Frm.GetValue("Sheet1$"))
            Assert.Equal("1001", Frm.GetValue("FACID"))
            Assert.True(Frm.GetFormScheme())
        Next
    End Sub

    <Fact>
    Public Sub HandMadeProjectOnTemplateCopiesLoadsWithoutAPrompt()
        TestProject.Create()
        ' A unique folder outside the test project, so the project is built only from the files
        ' written here.
        Dim Folder = Path.Combine(Path.GetTempPath(), "eidtest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(EID.AppFilesPath(), "Templates", "USERDATABASE.mdb"), Path.Combine(Folder, "Site.mdb"))
        File.Copy(Path.Combine(EID.AppFilesPath(), "Templates", "UDDATABASE.mdb"), Path.Combine(Folder, "UDSite.mdb"))
        Dim ProjectFile = Path.Combine(Folder, "Site.eid")
        ' The table versions are written equal to the installed ones. The two database entries
        ' give file names only, relative to the .eid file.
        File.WriteAllLines(ProjectFile, {"[EMISSION INVENTORY DATABASE]", "INIVersion=", "Database=Site.mdb", "CEIDARS=" & EID.InstalledVersionCEIDARSTables,
                                         "HEALTHTABLE=" & EID.InstalledHealthTableVersion, "Queries=", "Reports=", "Lists=", "Outputs=", "LastUserID=",
                                         "[USER DEFINED DATABASE]", "Database=UDSite.mdb", "[FACILITY]", "CEIDARSOPT=-1"})
        ' CDatabase is pointed at the new copy so the inserts land there before the project is
        ' loaded.
        EID.CDatabase = Path.Combine(Folder, "Site.mdb")
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR) VALUES (19, 1001, 'SC', 'SC', 2019), (19, 1002, 'SC', 'SC', 2019)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECGROUP) VALUES (1, 19, 'SC', 'SC', 'R')")

        Dim Prompts As New List(Of String)
        ' A modal dialog runs its own message loop, so this timer still ticks during the load.
        ' Every 100 ms it records the title of each modal form and closes it.
        Using Watch As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
            AddHandler Watch.Tick, Sub()
                                       For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           Prompts.Add(F.Text)
                                           F.Close()
                                       Next
                                   End Sub
            EID.LoadProject(ProjectFile)
        End Using
        ' No modal form opened while the project loaded.
        Assert.Empty(Prompts)
        Dim Data = EID.FMain.TreeViewProjectView.Nodes(1).Nodes
        ' The summary nodes count the inserted rows: two facilities, no areawide sources, and one
        ' receptor.
        Assert.Equal({"Facilities: 2", "Areawide Sources: 0", "Receptors: 1"}, {Data(0).Text, Data(1).Text, Data(2).Text})
    End Sub
End Class
