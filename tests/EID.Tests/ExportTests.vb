Imports System.Reflection

''' <summary>
''' Tests of the CEIDARS transaction-file export, the HARP database export and the export filters.
''' Each test first makes a project with TestProject.Create, then fills it with the rows it checks.
''' </summary>
Public Class ExportTests

    ' Facilities 1 (updated 2021-06-01) and 2 (updated 2019-01-01) of 2020, each with one row in
    ' every child table; an areawide source (FACID 0, DEV 0) with its emission; a receptor.
    Private Sub AddRows()
        ' Facility 1's update date is later than facility 2's. DateKeepsFacilitiesUpdatedAfterIt
        ' needs this so that a cut-off between the two dates keeps only facility 1.
        For Each Id As Integer In {1, 2}
            Insert("FACILITY", "FNAME, FACU_D", Id, "Fac " & Id, If(Id = 1, #6/1/2021#, #1/1/2019#))
            Insert("STACK", "STK", Id, 1)
            Insert("DEVICE", "DEV", Id, 1)
            Insert("PROCESS", "DEV, PROID, STK", Id, 1, 1, 1)
            Insert("EMISSION", "DEV, PROID, POL, EMS", Id, 1, 1, 42101, 1.5)
            Insert("EXCESS", "DEV, PROID, POL", Id, 1, 1, 42101)
            Insert("S_UP", "POL", Id, 42101)
            Insert("BLDG", "ID, TIER", Id, 1, 1)
            Insert("BLDGPNTS", "ID, TIER, POINTID", Id, 1, 1, 1)
            Insert("PROP", "ID", Id, 1)
            Insert("PROPPNTS", "ID, POINTID", Id, 1, 1)
        Next
        ' FacId 0 with DEV 0 and PROID 12345 is the areawide process, and the emission below has
        ' the same keys. The export test's counts of three PROCESS and three EMISSION rows include
        ' this pair with the two facilities' rows.
        Insert("PROCESS", "DEV, PROID", 0, 0, 12345)
        Insert("EMISSION", "DEV, PROID, POL, EMS", 0, 0, 12345, 42101, 2.5)
        ' This row is written by hand rather than through Insert, so it gets no FACID or YEAR
        ' value.
        TestDb.Sql(EID.CDatabase, "INSERT INTO RECEP (RECID, CO, AB, DIS, RECGROUP, RECNAME) VALUES (?, ?, ?, ?, ?, ?)", 1, 19, "SC", "SC", "G1", "R1")
    End Sub

    ' A row of county 19, basin and district SC, year 2020.
    Private Sub Insert(Table As String, Columns As String, FacId As Integer, ParamArray Values() As Object)
        ' The five fixed columns get five placeholders, and each extra value adds ", ?". For
        ' example, Insert("STACK", "STK", 1, 1) runs INSERT INTO STACK (CO, FACID, AB, DIS, YEAR,
        ' STK) VALUES (?, ?, ?, ?, ?, ?) with {19, 1, "SC", "SC", 2020, 1}. Columns must name
        ' exactly as many columns as Values holds.
        TestDb.Sql(EID.CDatabase, "INSERT INTO " & Table & " (CO, FACID, AB, DIS, YEAR, " & Columns & ") VALUES (?, ?, ?, ?, ?" & String.Concat(Values.Select(Function(v) ", ?")) & ")",
            {19, FacId, "SC", "SC", 2020}.Concat(Values).ToArray())
    End Sub

    ''' <summary>
    ''' The rows go in before the form is made and shown. The date test then finds the year box
    ''' already reading 2020, the year of those rows.
    ''' </summary>
    Private Function NewForm() As EID.ExportDataToCEIDARSTraFile
        TestProject.Create()
        AddRows()
        Dim Frm As New EID.ExportDataToCEIDARSTraFile
        Frm.Show()
        Return Frm
    End Function

    <Fact>
    Public Sub ExportWritesEveryRecordInItsLayout()
        Dim Frm = NewForm()
        ' The file is written next to the project file, with the .tra extension.
        Dim Tra As String = Path.ChangeExtension(EID.ProjectPath, ".tra")
        ' What Export does after its save dialog (Export2TraFile), without its closing message.
        GetType(EID.ExportDataToCEIDARSTraFile).GetField("DestFile", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Frm, Tra)
        ' DeleteOldData runs before ExportFacility here, as in every filter test below, which then
        ' read the Temp tables ExportFacility fills.
        Frm.DeleteOldData()
        Frm.ExportFacility()
        Frm.ExportAreawide()
        Frm.ExportReceptors()
        ' GetMethods returns methods in no fixed order, so each public PopTem method is simply
        ' invoked once with no arguments. A PopTem method that takes parameters would make Invoke
        ' throw.
        For Each PopTem In GetType(EID.ExportDataToCEIDARSTraFile).GetMethods().Where(Function(m) m.Name.StartsWith("PopTem"))
            PopTem.Invoke(Frm, Nothing)
        Next
        Frm.WriteCSVFile()

        ' Maps the record kind in a line's first field to its template file name. A kind missing
        ' from this map throws KeyNotFoundException and fails the test.
        Dim Layouts As New Dictionary(Of String, String) From {
            {"FAC", "fac"}, {"RSK", "rsk"}, {"STK", "stk"}, {"DEV", "dev"}, {"PRO", "pro"}, {"EMS", "ems"}, {"EXC", "excess"},
            {"SUP", "sup"}, {"BLD", "Bldg"}, {"BLP", "Bldgpnts"}, {"PRT", "Prop"}, {"PRP", "Proppnts"}, {"RCP", "rec"}}
        Dim Kinds As New List(Of String)
        ' Quoted fields come back without their quotes. The record kinds compared below are
        ' therefore bare, such as FAC.
        Using Parser As New FileIO.TextFieldParser(Tra) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}
            Assert.Equal("CEIDARS25", Parser.ReadFields()(0))
            While Not Parser.EndOfData
                Dim Fields() As String = Parser.ReadFields()
                ' Each non-blank template line stands for one field. For example, a template with
                ' 12 non-blank lines requires exactly 12 fields in each record of that kind.
                Dim Tem As String = EID.AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\" & Layouts(Fields(0)) & ".tem"
                Assert.Equal(File.ReadAllLines(Tem).Count(Function(l) l <> ""), Fields.Length)
                Kinds.Add(Fields(0))
            End While
        End Using
        ' Two of each facility record, the areawide process and emission with them, one receptor.
        Assert.Equal("FAC FAC RSK RSK STK STK DEV DEV PRO PRO PRO EMS EMS EMS EXC EXC SUP SUP BLD BLD BLP BLP PRT PRT PRP PRP RCP", String.Join(" ", Kinds))

        ' Imported into a new project, the file gives back the same rows.
        Dim Exported As String = Tra & ".copy"
        File.Copy(Tra, Exported)
        ' From here on, EID.CDatabase is the database of the project just created, and the import
        ' writes into it.
        TestProject.Create("Reimport")
        Dim Import As New EID.ImportData
        Import.Show()
        Import.TextBox1.Text = Exported
        ' The year typed must match the YEAR of the exported rows, 2020.
        Import.ComboBox1.Text = "2020"
        Import.CheckBox1.Checked = False
        Import.Button2.PerformClick()
        Import.Close()
        ' The expected counts are two each of FACILITY, STACK and DEVICE, and three PROCESS and
        ' EMISSION rows (two facilities plus the areawide pair). There are two EXCESS rows and the
        ' single receptor.
        Assert.Equal({2, 2, 2, 3, 3, 2, 1}, {"FACILITY", "STACK", "DEVICE", "PROCESS", "EMISSION", "EXCESS", "RECEP"}.Select(Function(t) TestDb.Count(EID.CDatabase, t)).ToArray())
    End Sub

    <Fact>
    Public Sub ProjectWithoutReceptorsOrAreawideExportsWithoutAskingForThem()
        TestProject.Create()
        AddRows()
        TestDb.Sql(EID.CDatabase, "DELETE FROM RECEP")
        ' Only the areawide process is removed. Its EMISSION row stays, and the export must still
        ' finish without a prompt.
        TestDb.Sql(EID.CDatabase, "DELETE FROM PROCESS WHERE FACID = 0")
        Dim Frm As New EID.ExportDataToCEIDARSTraFile
        Frm.Show()
        Dim Tra As String = Path.ChangeExtension(EID.ProjectPath, ".tra")
        ' Only the save dialog and the closing message are answered. A third modal window, such as
        ' a question about receptors or areawide sources, would get no answer.
        Dialogs.Answer(Sub() Frm.Button3.PerformClick(), Dialogs.PickFile(Tra), Dialogs.Press(DialogResult.OK))
        ' The doubled quotes search for FAC with its quotes, as a written field appears in the
        ' file.
        Assert.Contains("""FAC""", File.ReadAllText(Tra))
    End Sub

    <Fact>
    Public Sub HarpDatabaseGetsTheChosenRows()
        TestProject.Create()
        AddRows()
        Dim Frm As New EID.ExportDataViaHARPDatabase
        Frm.Show()
        Frm.RadioButton1.Checked = True ' no receptors
        Dim Db As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "Harp.mdb")
        ' The HARP database is written into the project's folder.
        Frm.ExportToHARPDatabase(Db)
        Assert.Equal(2, TestDb.Count(Db, "FACILITY"))
        Assert.Equal(3, TestDb.Count(Db, "PROCESS"))
        Assert.Equal(3, TestDb.Count(Db, "EMISSION"))
        Assert.Equal(2, TestDb.Count(Db, "PROPPNTS"))
        Assert.Equal(0, TestDb.Count(Db, "RECEP"))
        ' The version row read back must be "2".
        Assert.Equal("2", TestDb.Sql(Db, "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM = ?", "DatabaseVersion"))
    End Sub

    <Fact>
    Public Sub OneFacilityExportsOnlyItsRecords()
        Dim Frm = NewForm()
        Frm.RadioButton18.Checked = True
        ' The key line is FACID|FNAME|CO|AB|DIS|YEAR, matching facility 2 as AddRows writes it.
        Frm.TextBox3.Text = "2|Fac 2|19|SC|SC|2020"
        Frm.DeleteOldData()
        Frm.ExportFacility()
        ' TestDb.Sql returns the single value the query selects.
        Assert.Equal(2, CInt(TestDb.Sql(EID.CDatabase, "SELECT FACID FROM TempFACILITY")))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempFACILITY"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempSTACK"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempPROCESS"))
    End Sub

    <Fact>
    Public Sub FacilityListExportsTheListedFacilities()
        Dim Frm = NewForm()
        ' The list file has a FACILITY line and two blank lines, followed by one key line per
        ' facility in the same pipe-separated form as TextBox3.
        File.WriteAllLines(Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "one.fac"), {"FACILITY", "", "", "1|Fac 1|19|SC|SC|2020"})
        Frm.RadioButton15.Checked = True
        ' The DropDown style lets Text take a name that is not among the combo's items.
        Frm.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Frm.ComboBox1.Text = "one.fac"
        Frm.DeleteOldData()
        Frm.ExportFacility()
        Assert.Equal(1, CInt(TestDb.Sql(EID.CDatabase, "SELECT FACID FROM TempFACILITY")))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempFACILITY"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempEMISSION"))
    End Sub

    <Fact>
    Public Sub DateKeepsFacilitiesUpdatedAfterIt()
        Dim Frm = NewForm()
        Assert.Equal("2020", Frm.ComboBox4.Text)
        ' Only facility 1 was updated after the date typed here.
        Frm.txtDate.Text = "2020-01-01"
        Frm.DeleteOldData()
        Frm.ExportFacility()
        Assert.Equal(1, CInt(TestDb.Sql(EID.CDatabase, "SELECT FACID FROM TempFACILITY")))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempFACILITY"))
        ' The child rows of the facility left out go too.
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempSTACK"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "TempBLDGPNTS"))
    End Sub

    <Fact>
    Public Sub ValidateMenuStartsTheValidator()
        TestProject.Create()
        ' The validator processes already running are noted first, so only those started by the
        ' click are counted and killed.
        Dim Before = ValidatorIds()
        EID.FMain.ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1.PerformClick()
        Dim Started As New List(Of Integer)
        ' Polls up to 100 times at 100 ms, about ten seconds in all.
        For i = 1 To 100
            Started = ValidatorIds().Except(Before).ToList()
            If Started.Count > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The started processes are killed before the assertion, so none outlives the test.
        For Each Id In Started
            Process.GetProcessById(Id).Kill()
        Next
        Assert.NotEmpty(Started)
    End Sub

    Private Function ValidatorIds() As List(Of Integer)
        Dim Ids As New List(Of Integer)
        ' Processes are found by listing /proc, so this works only where /proc lists running
        ' processes.
        For Each Folder In Directory.GetDirectories("/proc")
            Dim Id As Integer
            If Integer.TryParse(Path.GetFileName(Folder), Id) Then
                Try
                    ' A process that ends between the listing and this read makes the read throw
                    ' an IOException. That process is then skipped.
                    If File.ReadAllText(Folder & "/cmdline").Contains("CEIDARSVTool.exe") Then Ids.Add(Id)
                Catch ex As IOException
                End Try
            End If
        Next
        Return Ids
    End Function
End Class
