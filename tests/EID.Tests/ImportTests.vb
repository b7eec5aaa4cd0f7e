''' <summary>
''' Add/Edit Data > Import Data: a CEIDARS 2.5 transaction file, another project's database and
''' an Excel workbook, each replacing the matching rows of the project database.
''' </summary>
Public Class ImportTests

    ''' <summary>One transaction file line: the fields of the record's .tem layout, named values filled in.</summary>
    Private Function Rec(ByVal Tem As String, ByVal Id As String, ByVal ParamArray Pairs() As String) As String
        ' The .tem layout lists one field name per line, and blank lines are ignored.
        Dim Layout = File.ReadAllLines(Path.Combine(EID.AppFilesPath(), "Templates", "templates_version_1901", "CEIDARS25", Tem & ".tem"))
        ' Pairs are NAME=value. ToDictionary throws if a name is given twice.
        Dim Vals = Pairs.ToDictionary(Function(p) p.Split("="c)(0), Function(p) p.Split("="c)(1))
        ' Fields follow the layout order: TRANS_ID takes Id, named fields take their value, and
        ' every other field stays empty. Each line therefore has exactly as many fields as its
        ' layout.
        Return String.Join(",", Layout.Where(Function(l) l.Trim() <> "").Select(Function(l) If(l.Trim() = "TRANS_ID", Id, If(Vals.ContainsKey(l.Trim()), Vals(l.Trim()), ""))))
    End Function

    ''' <summary>Facilities, each with a release, device, process and emission (Ems), and a receptor.</summary>
    Private Function TransactionFile(ByVal Ems As String, ByVal Facids() As String, ByVal ParamArray Extra() As String) As String
        ' The file opens with the header line CEIDARS25.
        Dim Lines As New List(Of String) From {"CEIDARS25"}
        For Each f In Facids
            Dim Key = {"CO=19", "FACID=" & f, "AB=SC", "DIS=SC"}
            Lines.Add(Rec("fac", "FAC", Key.Concat({"FNAME=PLANT " & f, "FSIC=2911", "COORD_SYS=DD", "DATUM=NAD83", "X_USERCOORD=-118.25", "Y_USERCOORD=34.05"}).ToArray()))
            Lines.Add(Rec("stk", "STK", Key.Concat({"STK=1", "SRCTYP=P", "STKHT=20", "COORD_SYS=DD", "DATUM=NAD83", "X_USERCOORD=-118.25", "Y_USERCOORD=34.05"}).ToArray()))
            Lines.Add(Rec("dev", "DEV", Key.Concat({"DEV=1", "DEVNM=BOILER"}).ToArray()))
            Lines.Add(Rec("pro", "PRO", Key.Concat({"DEV=1", "PROID=1", "STK=1", "SCC=10200602", "SIC=2911"}).ToArray()))
            ' Ems sets the emission amount, so a later import can carry a different value under
            ' the same key.
            Lines.Add(Rec("ems", "EMS", Key.Concat({"DEV=1", "PROID=1", "POL=71432", "EMS=" & Ems}).ToArray()))
        Next
        ' The receptor is written once, after all the facilities.
        Lines.Add(Rec("rec", "RCP", "RECID=1", "CO=19", "AB=SC", "DIS=SC", "RECGROUP=R", "RECNAME=SCHOOL", "COORD_SYS=DD", "DATUM=NAD83", "X_USERCOORD=-118.2", "Y_USERCOORD=34.1"))
        Lines.AddRange(Extra)
        Dim Tra = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "data.tra")
        File.WriteAllLines(Tra, Lines)
        Return Tra
    End Function

    ''' <summary>Imports the file as the user does with Skip Validation unticked; returns the import log.</summary>
    Private Function ImportTransactionFile(ByVal Tra As String) As String
        Dim Frm As New EID.ImportData
        Frm.Show()
        Frm.TextBox1.Text = Tra
        ' The rows are imported with YEAR 2019, as the Rows checks below rely on.
        Frm.ComboBox1.Text = "2019"
        ' Unticking CheckBox1 leaves validation on.
        Frm.CheckBox1.Checked = False
        Frm.Button2.PerformClick()
        Frm.Close()
        ' The import reports into the shared log form, and its whole text is returned.
        Return EID.GLog.RichTextBox1.Text
    End Function

    ''' <summary>The row counts of FACILITY, STACK, DEVICE, PROCESS and EMISSION.</summary>
    Private Function Rows(ByVal Where As String) As String
        ' The counts are joined by commas, so "2,2,2,2,2" means two rows in each of the five
        ' tables.
        Return String.Join(",", {"FACILITY", "STACK", "DEVICE", "PROCESS", "EMISSION"}.Select(Function(t) TestDb.Count(EID.CDatabase, t & Where)))
    End Function

    <Fact>
    Public Sub TransactionFileImportLandsInThePermanentTables()
        TestProject.Create()
        ' An emission whose process is not in the file is an orphan: reported, not imported.
        ' A property with its point is not an orphan.
        Dim Log = ImportTransactionFile(TransactionFile("1.5", {"1001", "1002"}, Rec("ems", "EMS", "CO=19", "FACID=1001", "AB=SC", "DIS=SC", "DEV=1", "PROID=9", "POL=71432", "EMS=2"),
            Rec("Prop", "PRT", "CO=19", "FACID=1001", "AB=SC", "DIS=SC", "ID=1"), Rec("Proppnts", "PRP", "CO=19", "FACID=1001", "AB=SC", "DIS=SC", "ID=1", "POINTID=1")))

        ' The extra EMS line points at process 9, which has no PRO line, so it is reported as an
        ' orphan.
        Assert.Contains("Orphan Record Detected - Type: Emission Record (FACID:1001", Log)
        Assert.Contains("Finished", Log)
        ' Two emissions remain, one per facility, without the orphan.
        Assert.Equal("2,2,2,2,2", Rows(" WHERE YEAR = 2019"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "RECEP"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "PROPPNTS"))
        ' The WGS84 recompute filled the derived coordinates.
        Assert.Equal(2, TestDb.Count(EID.CDatabase, "FACILITY WHERE LAT_WGS84 > 34"))
    End Sub

    <Fact>
    Public Sub StructureCheckStopsAFileWhoseLineDoesNotFitItsLayout()
        TestProject.Create()
        Dim Log = ImportTransactionFile(TransactionFile("1.5", {"1001"}, "FAC,A,19,1003"))

        Assert.Contains("Error: Line 8 - The number of fields do not match the transaction file template.", Log)
        Assert.Contains("Validation stopped", Log)
        Assert.Equal(0, TestDb.Count(EID.CDatabase, "TempFACILITY") + TestDb.Count(EID.CDatabase, "FACILITY"))
    End Sub

    <Fact>
    Public Sub ImportReplacesOnlyTheRowsWithMatchingKeys()
        TestProject.Create()
        ImportTransactionFile(TransactionFile("1.5", {"1001", "1002"}))
        ' The second file holds only facility 1001 with EMS 9. Its rows are replaced, facility
        ' 1002 keeps EMS 1.5, and no duplicates appear.
        ImportTransactionFile(TransactionFile("9", {"1001"}))

        Assert.Equal(2, TestDb.Count(EID.CDatabase, "FACILITY"))
        Assert.Equal(2, TestDb.Count(EID.CDatabase, "EMISSION"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "EMISSION WHERE FACID = 1001 AND EMS = 9"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "EMISSION WHERE FACID = 1002 AND EMS = 1.5"))
    End Sub

    <Fact>
    Public Sub HarpDatabaseImportLandsInThePermanentTables()
        TestProject.Create("Other")
        ImportTransactionFile(TransactionFile("1.5", {"1001", "1002"}))
        ' The first project's database path is kept before the second Create replaces
        ' EID.CDatabase.
        Dim Other = EID.CDatabase
        TestProject.Create()
        ' Answers in order: Yes, OK, the file picker choosing the other database, then OK.
        Dialogs.Answer(Sub() EID.FMain.ImportFromHARPDatabaseToolStripMenuItem.PerformClick(),
            Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK), Dialogs.PickFile(Other), Dialogs.Press(DialogResult.OK))

        Assert.Equal("2,2,2,2,2", Rows(" WHERE YEAR = 2019"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "RECEP"))
    End Sub

    <Fact>
    Public Sub ExcelWorkbookImportLandsInThePermanentTables()
        TestProject.Create()
        Dim Book As New NPOI.XSSF.UserModel.XSSFWorkbook()
        ' Only the Facility sheet carries the key columns. The asserts show the other sheets' rows
        ' landing under 2001, the first facility row.
        Dim Sheets = New Dictionary(Of String, String()()) From {
            {"Facility", {New String() {"CO", "FACID", "AB", "DIS", "YEAR", "FNAME"}, New String() {"19", "2001", "SC", "SC", "2019", "PLANT A"}, New String() {"19", "2002", "SC", "SC", "2019", "PLANT B"}}},
            {"Release", {New String() {"STK", "STACKNAME", "STKHT"}, New String() {"1", "MAIN", "20"}}},
            {"Device", {New String() {"DEV", "DEVNM"}, New String() {"1", "BOILER"}}},
            {"Process", {New String() {"DEV", "PROID", "SCC"}, New String() {"1", "1", "10200602"}}},
            {"Emission", {New String() {"DEV", "PROID", "POL", "EMS"}, New String() {"1", "1", "71432", "1.5"}}}}
        For Each Sheet In Sheets
            Dim S = Book.CreateSheet(Sheet.Key)
            For r = 0 To Sheet.Value.Length - 1
                Dim Row = S.CreateRow(r)
                For c = 0 To Sheet.Value(r).Length - 1
                    ' Every cell is written as text, numbers included.
                    Row.CreateCell(c).SetCellValue(Sheet.Value(r)(c))
                Next
            Next
        Next
        Dim Xlsx = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "data.xlsx")
        Using Out = File.Create(Xlsx)
            Book.Write(Out)
        End Using

        Dim Frm As New EID.ExcelImport
        Frm.Show()
        Frm.TextBox1.Text = Xlsx
        ' Each sheet: a note, the overwrite warning, the saved message.
        Dialogs.Answer(Sub() Frm.Button2.PerformClick(),
            Enumerable.Repeat({Dialogs.Press(DialogResult.OK), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK)}, 5).SelectMany(Function(a) a).ToArray())

        Assert.Equal(2, TestDb.Count(EID.CDatabase, "FACILITY WHERE YEAR = 2019"))
        ' Facility 2001 gets exactly one row in each of the five tables.
        Assert.Equal("1,1,1,1,1", Rows(" WHERE FACID = 2001"))
    End Sub
End Class
