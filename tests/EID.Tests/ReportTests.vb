Imports System.Data
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' A project with three facilities (two in county 19, one in county 30), emissions in 2019 and 2020,
''' and an areawide source, entered with SQL through the database stand-in.
''' </summary>
Public Module ReportData
    ''' <summary>
    ''' Nine facility rows come first; the DEVICE, STACK and PROCESS rows are copied from FACILITY
    ''' by INSERT ... SELECT, so each of the five facility-years gets device 1, stack 1 and process
    ''' 1. The areawide rows use FACID 0 and DEV 0, with the long PROID shared by their PROCESS and
    ''' EMISSION rows.
    ''' </summary>
    Private ReadOnly Rows() As String = {
        "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, FSTREET, FCITY, FZIP, PROXIMITY) VALUES (19, 101, 'SC', 'SC', 2019, 'Acme Refinery', 2911, '1 Oil Rd', 'Carson', '90745', 300)",
        "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, FSTREET, FCITY, FZIP, PROXIMITY) VALUES (19, 101, 'SC', 'SC', 2020, 'Acme Refinery', 2911, '1 Oil Rd', 'Carson', '90745', 300)",
        "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, FSTREET, FCITY, FZIP, PROXIMITY) VALUES (19, 102, 'SC', 'SC', 2019, 'Bay Plating', 3471, '2 Metal St', 'Gardena', '90247', 80)",
        "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, FSTREET, FCITY, FZIP, PROXIMITY) VALUES (19, 102, 'SC', 'SC', 2020, 'Bay Plating', 3471, '2 Metal St', 'Gardena', '90247', 80)",
        "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, FSIC, FSTREET, FCITY, FZIP, PROXIMITY) VALUES (30, 103, 'SC', 'SC', 2020, 'Coast Power', 4911, '3 Grid Ave', 'Irvine', '92618', 1200)",
        "INSERT INTO DEVICE (CO, FACID, AB, DIS, DEV, YEAR, DEVNM) SELECT CO, FACID, AB, DIS, 1, YEAR, 'Boiler' FROM FACILITY",
        "INSERT INTO STACK (CO, FACID, AB, DIS, STK, YEAR, STKHT) SELECT CO, FACID, AB, DIS, 1, YEAR, 50 FROM FACILITY",
        "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, STK, PR) SELECT CO, FACID, AB, DIS, 1, 1, YEAR, 10200602, 2911, 1, 100 FROM FACILITY",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 101, 'SC', 'SC', 1, 1, 71432, 2019, 10, 0.5)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 101, 'SC', 'SC', 1, 1, 71432, 2020, 12, 0.6)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 101, 'SC', 'SC', 1, 1, 50000, 2019, 4, 0.2)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 101, 'SC', 'SC', 1, 1, 50000, 2020, 6, 0.3)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 102, 'SC', 'SC', 1, 1, 71432, 2019, 2, 0.1)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 102, 'SC', 'SC', 1, 1, 71432, 2020, 3, 0.1)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (30, 103, 'SC', 'SC', 1, 1, 42603, 2020, 5, 1)",
        "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR, PR) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 2019, 40)",
        "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR, PR) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 2020, 50)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, UNREMS) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 42603, 2019, 6.5, 6.5)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, UNREMS) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 42603, 2020, 7.5, 7.5)",
        "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, UNREMS) VALUES (19, 0, 'SC', 'SC', 0, 10005011000000, 71432, 2020, 0.25, 0.25)"}

    ''' <summary>
    ''' Builds a fresh project, then runs each statement against EID.CDatabase in array order and
    ''' returns the project file path. The order matters: the copying inserts take only the FACILITY
    ''' rows already present, so placing them before the facility rows would add no devices, stacks
    ''' or processes.
    ''' </summary>
    Public Function Create() As String
        Dim ProjectFile As String = TestProject.Create()
        For Each Sql As String In Rows
            TestDb.Sql(EID.CDatabase, Sql)
        Next
        Return ProjectFile
    End Function

    ' Runs a report, declining its "save the report now?", and returns the report the run wrote to
    ' tempEMSrptFile as plain text.
    Public Function Run(ByVal Button As Button) As String
        ' Deleting the temp file first means LoadFile below reads only what this run wrote; if the
        ' run writes nothing, LoadFile throws instead of returning an earlier report's text.
        File.Delete(EID.tempEMSrptFile)
        ' The click runs under Dialogs.Answer, so the save question the report raises is answered
        ' No and the test does not block on it.
        Dialogs.Answer(Sub() Button.PerformClick(), Dialogs.Press(DialogResult.No))
        ' The RichTextBox loads the file and gives its plain text through Text, which the regex
        ' asserts then match against.
        Using Report As New RichTextBox
            Report.LoadFile(EID.tempEMSrptFile)
            Return Report.Text
        End Using
    End Function
End Module

''' <summary>
''' Each test starts from ReportData.Create and drives the report windows through their own
''' controls, reading results from the report text or from the database.
''' </summary>
Public Class ReportTests

    <Fact>
    Public Sub FacilityEmissionsReportSumsEachCountyAndFacility()
        ReportData.Create()
        Dim Form As New EID.EmissionReport
        ' The form is stored in EID.FEmissionReport before Show, as every emission-report test
        ' here does.
        EID.FEmissionReport = Form
        Form.Show()
        Form.Button6.PerformClick()
        Form.CheckBox3.Checked = True
        Dim Text As String = ReportData.Run(Form.Button3)
        ' County 19 in 2020: benzene 12 (Acme Refinery) + 3 (Bay Plating); each facility keeps its own.
        Assert.Matches("19 SC  SC  A-I\s+Y\s+Benzene\s+71432\s+12.000 2019", Text)
        ' 2020 county total for benzene: Acme 12 + Bay 3 = 15. The 2019 line before it is Acme 10
        ' + Bay 2 = 12.
        Assert.Matches("A-I\s+Y\s+Benzene\s+71432\s+15.000 2020", Text)
        ' (.|\n)* lets the match span lines, from Bay Plating's heading down to its own 2020
        ' benzene line of 3.
        Assert.Matches("Bay Plating(.|\n)*Benzene\s+71432\s+3.000 2020", Text)
        Assert.DoesNotContain("ELECTRIC", Text)
        ' After the save is declined, the selected tab of the main window has a title beginning
        ' with *New Report.
        Assert.StartsWith("*New Report", EID.FMain.TabControl1.SelectedTab.Text)
    End Sub

    <Fact>
    Public Sub TwoYearReportKeepsTheFacilityWhenAPollutantOfOneYearOnlyComesFirst()
        ReportData.Create()
        ' This row exists for 2020 only, so in a 2019 versus 2020 comparison it has no pair. Bay
        ' Plating's other lines must still carry the facility's ID and name.
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EMS, HRMAXEMS) VALUES (19, 102, 'SC', 'SC', 1, 1, 75070, 2020, 1, 0.1)")
        Dim Form As New EID.EmissionReport
        EID.FEmissionReport = Form
        Form.Show()
        ' Controls.Find with True searches every nested container; (0) takes the first match and
        ' throws if there is none.
        CType(Form.Controls.Find("RadioButton7", True)(0), RadioButton).Checked = True
        Form.ComboBox5.Text = "2019"
        Form.ComboBox6.Text = "2020"
        Dim Text As String = ReportData.Run(Form.Button3)
        ' Acetaldehyde, in 2020 only, is left out; Bay Plating's benzene line still names it.
        Assert.Matches("102 Bay Plating\s+19 SC\s+SC\s+Benzene\s+71432\s+2.000\s+3.000", Text)
    End Sub

    <Fact>
    Public Sub FacilityEmissionsCsvRowsSumOneFacilityYearAndListedPollutants()
        ReportData.Create()
        Dim Form As New EID.EmissionReport
        EID.FEmissionReport = Form
        Form.Show()
        CType(Form.Controls.Find("RadioButton7", True)(0), RadioButton).Checked = True
        Form.ComboBox5.Text = "2019"
        Form.ComboBox6.Text = "2020"
        Form.RadioButton1.Checked = True
        Form.ComboBox3.Text = "Hazardous Air Pollutants"
        ' Loads the pollutant list from the template in the application folder. The test requires
        ' False back before it builds the comparison SQL.
        Assert.False(Form.LoadPollistTable(EID.AppFilesPath() & "\Templates\Hazardous Air Pollutants.pol"))
        ' The SQL the form builds is run directly, so the assertions check rows rather than report
        ' text.
        Dim Rows As DataTable = TestDb.Query(EID.CDatabase, Form.BuildCompareTwoYearsSQL())
        ' NOX (not in the template list) is left out; each facility, pollutant and year is one row.
        Assert.Equal(6, Rows.Rows.Count)
        ' 12 and 0.6 are the EMS and HRMAXEMS of Acme's 2020 benzene row, passed through
        ' unchanged.
        Assert.Equal(12.0, Rows.Select("facid = 101 AND pol = 71432 AND year = 2020")(0)("totalemission"))
        Assert.Equal(0.6, Rows.Select("facid = 101 AND pol = 71432 AND year = 2020")(0)("maxems"))
    End Sub

    <Fact>
    Public Sub AreawideReportComparesTwoYears()
        ReportData.Create()
        Dim Form As New EID.AreaSourcesEMSReport
        Form.Show()
        Form.btnCheckAll.PerformClick()
        CType(Form.Controls.Find("rbtTwoYears", True)(0), RadioButton).Checked = True
        Form.cboYear1.Text = "2019"
        Form.cboYear2.Text = "2020"
        ' The percent asserted next is (7.5 − 6.5) / 6.5 × 100 = 15.3846…, printed with three
        ' decimals as 15.385.
        Dim Text As String = ReportData.Run(Form.btnCreateReport)
        ' NOX 6.5 in 2019 and 7.5 in 2020: a change of 15.385 percent; benzene has no 2019 value.
        Assert.Matches("NOX\s+42603\s+6.500\s+7.500\s+15.385", Text)
        Assert.Matches("Benzene\s+71432\s+N/A\s+0.250", Text)
    End Sub

    <Fact>
    Public Sub QualityAssuranceReportRunsEverySection()
        ReportData.Create()
        ' Every process row points at stack 1, so this extra stack 2 for Coast Power in 2020 has
        ' no process and must show up in the stack section.
        TestDb.Sql(EID.CDatabase, "INSERT INTO STACK (CO, FACID, AB, DIS, STK, YEAR, STKHT) VALUES (30, 103, 'SC', 'SC', 2, 2020, 5)")
        EID.FQAReport = New EID.QAReport
        EID.FQAReport.Show()
        EID.FQAReport.ComboBox5.Text = "2020"
        EID.FQAReport.Button4.PerformClick()
        Dim Text As String = ReportData.Run(EID.FQAReport.Button3)
        Assert.Contains("FACILITY RECORDS THAT HAVE NO EMISSION RECORDS", Text)
        Assert.Matches("STACK RECORDS THAT HAVE NO PROCESS RECORDS(.|\n)*103\s+Coast Power", Text)
        Assert.Contains("Stack Data Q/A Report", Text)
    End Sub

    <Fact>
    Public Sub PriorityScoresMatchAHandComputation()
        ReportData.Create()
        EID.FPrioritization = New EID.Priority
        Dim Form As EID.Priority = EID.FPrioritization
        Form.Show()
        Form.ComboBox5.Text = "2019"
        ' The proximity window writes Acme Refinery's operating hours back to FACILITY.
        Dim Factors As New EID.ProximityAndFactors
        Form.sourceSchema.DataSource = TestDb.Query(EID.CDatabase, Form.BuildFacilityFactorSQL())
        Factors.DataGridView1.DataSource = Form.sourceSchema
        Factors.Show()
        Form.Dtschema = Form.sourceSchema.DataSource
        Form.Dtschema.Select("[Facility ID] = 101")(0)("Annual Operating Hours") = 4000
        Factors.Button1.PerformClick()
        Assert.Equal(4000.0, TestDb.Sql(EID.CDatabase, "SELECT ANNUALOPHOUR FROM FACILITY WHERE FACID = 101 AND YEAR = 2019"))

        ' Set directly so LoadTempFacTable and CalculateScores work on 2019 rows.
        Form.YEAR = 2019
        Assert.False(Form.LoadTempFacTable())
        Assert.False(Form.CalculateScores())
        ' Acme Refinery at 300 m (proximity factor 0.04): benzene 10 and formaldehyde 4 lb/yr,
        ' 0.5 and 0.2 lb/hr; URF 2.9E-5 / 6E-6, acute REL 27 / 55, chronic REL 3 / 9, 4000 h.
        Dim Cancer As Double = (10 * 0.000029 + 4 * 0.000006) * 0.04 * 7700
        ' Worked: (0.5 / 27 + 0.2 / 55) × 0.04 × 1500 = 0.022155 × 60 ≈ 1.329. The cancer score
        ' above is 0.000314 × 0.04 × 7700 ≈ 0.0967.
        Dim Acute As Double = (0.5 / 27 + 0.2 / 55) * 0.04 * 1500
        Dim Chronic As Double = (10 / 4000 / 3 + 4 / 4000 / 9) * 0.04 * 150
        Dim Scores As DataTable = TestDb.Query(EID.CDatabase, "SELECT CANCEREPP, ACUTEEPP, CHRONICEPP, NONCANCEREPP, TS FROM FACILITY WHERE FACID = 101 AND YEAR = 2019")
        Assert.Equal(Cancer, Scores.Rows(0)("CANCEREPP"), 9)
        Assert.Equal(Acute, Scores.Rows(0)("ACUTEEPP"), 9)
        Assert.Equal(Chronic, Scores.Rows(0)("CHRONICEPP"), 9)
        ' Here TS matches the acute score, which is also the largest of the three (1.329 against
        ' 0.0967 and 0.00567).
        Assert.Equal(Acute, Scores.Rows(0)("TS"), 9)
        ' Bay Plating is within 100 m: factor 1.
        Assert.Equal(2 * 0.000029 * 7700, TestDb.Sql(EID.CDatabase, "SELECT CANCEREPP FROM FACILITY WHERE FACID = 102 AND YEAR = 2019"), 9)

        Dim ByPollutant As New EID.PriScoreByPol
        ByPollutant.Show()
        Dim Benzene As DataRow = CType(ByPollutant.DataGridView1.DataSource, DataTable).Select("[Facility ID] = 101 AND [Pollutant ID] = 71432")(0)
        ' Benzene alone: 10 × 0.000029 × 0.04 × 7700 = 0.08932, a part of Acme's cancer total.
        Assert.Equal(10 * 0.000029 * 0.04 * 7700, Benzene("Cancer EPP"), 9)

        Dim Report As New Button
        ' DoReport is a non-public instance method, so it is invoked through reflection from a
        ' button's Click. ReportData.Run can then click that button like any other.
        AddHandler Report.Click, Sub() Form.GetType().GetMethod("DoReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, Nothing)
        ' 9.67E-02 is the cancer score 0.096712 and 1.33 is the acute score 1.3293, as computed
        ' above.
        Assert.Matches("101 19 SC  SC\s+9.67E-02\s+1.33", ReportData.Run(Report))

        ' A pollutant with no acute REL adds no acute score of its own.
        Dim Health As String = EID.HealthDatabase
        ' The health database is copied next to the project and pointed at, so setting benzene's
        ' acute REL to 0 touches only the copy. The Finally block restores the original path even
        ' if scoring throws.
        EID.HealthDatabase = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "health.mdb")
        File.Copy(Health, EID.HealthDatabase)
        TestDb.Sql(EID.HealthDatabase, "UPDATE HEALTHVALUES SET ACUTEREL = 0 WHERE POL = 71432")
        Try
            Assert.False(Form.CalculateScores())
        Finally
            EID.HealthDatabase = Health
        End Try
        ' Only formaldehyde now counts for acute: 0.2 / 55 × 0.04 × 1500 ≈ 0.218.
        Assert.Equal(0.2 / 55 * 0.04 * 1500, TestDb.Sql(EID.CDatabase, "SELECT ACUTEEPP FROM FACILITY WHERE FACID = 101 AND YEAR = 2019"), 9)
        Assert.Equal(0.0, TestDb.Sql(EID.CDatabase, "SELECT ACUTEEPP FROM EMISSION WHERE FACID = 101 AND YEAR = 2019 AND POL = 71432"))
    End Sub

    <Fact>
    Public Sub FacilityListChosenFirstFillsItsYears()
        ReportData.Create()
        ' The list file has a FACILITY header, two blank lines, then one pipe-separated entry: ID,
        ' name, county, AB, DIS, year.
        File.WriteAllLines(Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "one.fac"), {"FACILITY", "", "", "102|Bay Plating|19|SC|SC|2020"})
        EID.CLists = "one.fac,"
        Dim Form As New EID.EmissionReport
        EID.FEmissionReport = Form
        Form.Show()
        Form.RadioButton15.Checked = True
        Form.ComboBox1.SelectedIndex = 1
        ' Only 2020 appears, the year of the list's one entry, even though FACILITY also holds Bay
        ' Plating for 2019.
        Assert.Equal({"2020"}, Form.CheckedListBox1.Items.Cast(Of Object).Select(Function(y) y.ToString()))
    End Sub

    <Fact>
    Public Sub ReportTabFindsAFacilityAndPrintsItsPages()
        ReportData.Create()
        Dim Form As New EID.EmissionReport
        EID.FEmissionReport = Form
        Form.Show()
        Form.Button6.PerformClick()
        ReportData.Run(Form.Button3)
        ' The main window is not shown in tests, so the new report tab's panel is shown in a window of its own.
        Dim Host As New Form
        ' A control can have only one parent, so adding the tab's first control to Host takes it
        ' out of the tab.
        Host.Controls.Add(EID.FMain.TabControl1.SelectedTab.Controls(0))
        Host.Show()
        Dim Page As EID.ReportPage = EID.FReports
        Dim Finder As New EID.Find
        Finder.Show()
        ' The text is in lower case, yet the selection found is "Bay Plating", so the search
        ' ignores case.
        Finder.TextBox1.Text = "bay plating"
        Finder.Button2.PerformClick()
        Assert.Equal("Bay Plating", Page.RichTextBoxPrintCtrl1.SelectedText)
        Assert.True(Finder.Button1.Enabled)

        ' No printer is installed here (Print Preview needs one), so the tab's page handler draws the
        ' pages on bitmaps, as a preview would.
        Dim PrintPage As Reflection.MethodInfo = GetType(EID.ReportPage).GetMethod("PrintDocument1_PrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The lambda calls BeginPrint before the first page, as a print job raises it, then feeds
        ' pages to the page handler until HasMorePages is False. Both page counts come from this
        ' one routine.
        Dim PrintPages = Function() As Integer
                             Dim Pages As Integer = 0, More As Boolean = True
                             GetType(EID.ReportPage).GetMethod("PrintDocument1_BeginPrint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Page, {Nothing, Nothing})
                             ' The cap of 20 stops a handler that never clears HasMorePages from
                             ' looping forever; InRange then fails on a count of 20.
                             While More AndAlso Pages < 20
                                 Using Sheet As New Drawing.Bitmap(1100, 850), Canvas As Drawing.Graphics = Drawing.Graphics.FromImage(Sheet)
                                     ' The page bounds are 1100 × 850 in hundredths of an inch.
                                     ' The small 500 × 300 margin box makes the report run over
                                     ' several pages.
                                     Dim e As New PrintPageEventArgs(Canvas, New Drawing.Rectangle(100, 100, 500, 300), New Drawing.Rectangle(0, 0, 1100, 850), New PageSettings())
                                     PrintPage.Invoke(Page, {Page.PrintDocument1, e})
                                     More = e.HasMorePages
                                     Pages += 1
                                     ' Only the first page is kept as a PNG in the temp folder,
                                     ' where it can be looked at after the run.
                                     If Pages = 1 Then Sheet.Save(Path.Combine(Path.GetTempPath(), "eid_report_page1.png"))
                                 End Using
                             End While
                             Return Pages
                         End Function
        Dim Printed As Integer = PrintPages()
        Assert.InRange(Printed, 2, 19)

        ' Zoom In shows the text larger and Normal view gives back its size; neither changes the
        ' pages, and the lines are laid out to the page width with Word Wrap off too.
        Dim FontSize = Function() As Single
                           ' Selecting the single character at offset 300 needs a report longer
                           ' than 300 characters. SelectionFont then gives that character's size.
                           Page.RichTextBoxPrintCtrl1.Select(300, 1)
                           Return Page.RichTextBoxPrintCtrl1.SelectionFont.Size
                       End Function
        Dim Normal As Single = FontSize()
        Page.ToolStripButton1.PerformClick()
        Assert.True(FontSize() > Normal)
        Page.WordToolStripMenuItem.PerformClick()
        ' The page count after Zoom In and Word Wrap must equal the first run, so page layout does
        ' not depend on either view setting.
        Assert.Equal(Printed, PrintPages())
        Page.ToolStripButton3.PerformClick()
        Assert.Equal(Normal, FontSize())
    End Sub
End Class
