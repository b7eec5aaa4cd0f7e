''' <summary>
''' Areawide sources (PROCESS rows with FACID 0 and DEV 0, and their EMISSION rows) through the
''' explorer, the data entry form and its dialogs.
''' </summary>
Public Class AreawideTests
    Implements IDisposable

    ''' <summary>
    ''' Closes the forms a test opened, so none is left to the finalizer. A data entry grid is
    ''' unbound first: it stays bound to the shared SourcePROCESS and would move the shared key on
    ''' the next test's load.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because disposing a form takes it out of
        ' Application.OpenForms, and a loop over that collection itself would then break.
        For Each F As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
            If TypeOf F Is EID.AreaDataEntry Then CType(F, EID.AreaDataEntry).DataGridView1.DataSource = Nothing
            F.Dispose()
        Next
    End Sub

    ''' <summary>A new project with two 2019 areawide sources, one emission each, listed in the explorer.</summary>
    Private Shared Function NewExplorer() As EID.AreawideExplorer
        TestProject.Create()
        ' These are two sources with distinct keys, county 19 SC/SC and county 1 SF/BA, each GEOID
        ' written as YEAR_CO_AB_DIS_DEV. The tests below count on these keys, on DEGREASING being
        ' listed first, and on pollutants 71432 (1.5) and 50000 (2).
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO,FACID,AB,DIS,DEV,PROID,YEAR,PRDESC,GEOID) VALUES (19,0,'SC','SC',0,52040012000000,2019,'DEGREASING','2019_19_SC_SC_0')")
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO,FACID,AB,DIS,DEV,PROID,YEAR,PRDESC,GEOID) VALUES (1,0,'SF','BA',0,61060024000000,2019,'WOOD STOVES','2019_1_SF_BA_0')")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO,FACID,AB,DIS,DEV,PROID,POL,YEAR,UNREMS) VALUES (19,0,'SC','SC',0,52040012000000,71432,2019,1.5)")
        TestDb.Sql(EID.CDatabase, "INSERT INTO EMISSION (CO,FACID,AB,DIS,DEV,PROID,POL,YEAR,UNREMS) VALUES (1,0,'SF','BA',0,61060024000000,50000,2019,2)")
        ' The rows are inserted before the explorer is shown. A row added later needs
        ' GetAllRecords, as the delete test does.
        Dim Explorer As New EID.AreawideExplorer
        Explorer.Show()
        Return Explorer
    End Function

    ''' <summary>The data entry form on the explorer's first source (Edit Record).</summary>
    Private Shared Function NewDataEntry(Explorer As EID.AreawideExplorer) As EID.AreaDataEntry
        Dim Entry As New EID.AreaDataEntry
        Dim R As Windows.Forms.DataGridViewRow = Explorer.DataGridView1.Rows(0)
        ' Cells 0 and 2 to 5 of the first row are passed as text. Cell 1, the description, is not
        ' passed.
        Entry.SetAlphaRecord(R.Cells(0).Value.ToString, R.Cells(2).Value.ToString, R.Cells(3).Value.ToString, R.Cells(4).Value.ToString, R.Cells(5).Value.ToString)
        Entry.SetNewRecord(False)
        Entry.Show()
        ' SetCurrentRecord runs after Show, so it runs after the form's Load handler.
        Entry.SetCurrentRecord()
        Return Entry
    End Function

    <Fact>
    Public Sub ExplorerSearchesAndFiltersWithTheFilterSavedInTheProject()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        Assert.Equal(2, Explorer.DataGridView1.Rows.Count)
        Explorer.ToolStripTextBox1.Text = "wood"
        ' The search matches "wood" against WOOD STOVES regardless of case, which leaves one row.
        Explorer.ToolStripButton5.PerformClick()
        Assert.Equal("WOOD STOVES", Explorer.DataGridView1.Rows(0).Cells(1).Value)
        Assert.Equal(1, Explorer.DataGridView1.Rows.Count)
        ' The search text is cleared before the filter dialog is used, so the filter's result
        ' below is checked on its own.
        Explorer.ToolStripTextBox1.Text = ""

        Dim Filter As New EID.AreaFilter
        Filter.Show()
        Filter.chkFilter.Checked = True
        Filter.chkCOABDIS.Checked = True
        Filter.txtCO.Text = "19"
        Filter.chkDAB.Checked = True
        Filter.chkDDIS.Checked = True
        ' Button2 applies the filter to the explorer already open and saves it in the project
        ' file, which the last assertions read as INI text.
        Filter.Button2.PerformClick()
        Assert.Equal(1, Explorer.DataGridView1.Rows.Count)
        Assert.Equal("Filter is ON", Explorer.FilterS.Text)
        Dim Ini As String = File.ReadAllText(EID.ProjectPath)
        Assert.Contains("FilterON=Y", Ini)
        Assert.Contains("COON=N", Ini)
    End Sub

    <Fact>
    Public Sub ExplorerExportsCsvAndSummarisesEmissions()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        Explorer.ToolStripButton10.PerformClick()
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "area.csv")
        ' The export goes to a known file beside the project so its lines can be read back. The
        ' expected text quotes text fields, leaves numbers bare, and has one line per source in
        ' grid order.
        Explorer.SaveCSVFile(Csv)
        Assert.Equal({"PROID,PRDESC,CO,AB,DIS,YEAR", "52040012000000,""DEGREASING"",19,""SC"",""SC"",2019", "61060024000000,""WOOD STOVES"",1,""SF"",""BA"",2019"}, File.ReadAllLines(Csv))

        Explorer.ToolStripButton9.PerformClick()
        ' Last() takes the summary window opened most recently, which is the one this click made.
        Dim Summary As EID.EmissionSummary = Windows.Forms.Application.OpenForms.OfType(Of EID.EmissionSummary).Last()
        ' Each MDI child lists one pollutant. Subitems 1 and 2 of its first item give the name and
        ' the amount, joined as "name=amount".
        Dim Lists = Summary.MdiChildren.Cast(Of EID.EmissionSummaryForm)().Select(Function(F) F.ListView1.Items(0).SubItems(1).Text & "=" & F.ListView1.Items(0).SubItems(2).Text)
        ' Sorting keeps the check independent of the children's order. Pollutant 71432 at 1.5 is
        ' expected as BENZENE=1.5, and 50000 at 2 as FORMALDEHYDE=2.
        Assert.Equal({"BENZENE=1.5", "FORMALDEHYDE=2"}, Lists.OrderBy(Function(S) S))
    End Sub

    <Fact>
    Public Sub ExplorerDeleteRemovesTheSourceAndItsEmissionsOnly()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        ' This adds a second source under PROID 52040012000000, in county 30 and with no
        ' emissions, so two rows now share that PROID.
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO,FACID,AB,DIS,DEV,PROID,YEAR,PRDESC,GEOID) VALUES (30,0,'SC','SC',0,52040012000000,2019,'DEGREASING','2019_30_SC_SC_0')")
        Explorer.GetAllRecords()
        ' After the refresh, rows 0 and 1 must be the two 52040012000000 sources, as the zero
        ' count below requires. The WOOD STOVES source stays unselected.
        Explorer.DataGridView1.ClearSelection()
        Explorer.DataGridView1.Rows(0).Selected = True
        Explorer.DataGridView1.Rows(1).Selected = True
        ' The delete click's dialogs get the given answers in turn: Yes to confirm, then OK.
        Dialogs.Answer(Sub() Explorer.ToolStripButton3.PerformClick(), Dialogs.Press(Windows.Forms.DialogResult.Yes), Dialogs.Press(Windows.Forms.DialogResult.OK))
        Assert.Equal(0L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE PROID=52040012000000"))
        Assert.Equal(0L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE PROID=52040012000000"))
        ' The other source's emission survives, so only emissions of the deleted key are removed.
        Assert.Equal(1L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE PROID=61060024000000"))
        Assert.Equal({"61060024000000"}, Explorer.DataGridView1.Rows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
    End Sub

    <Fact>
    Public Sub CopyYearCopiesAllSourcesWithNewKeysAndReplacesTheTargetYear()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        Dim Copy As New EID.CopyYearAreawide
        Copy.Show()
        Copy.ComboBox1.Text = "2019"
        Copy.TextBox1.Text = "2020"
        Copy.Button1.PerformClick()
        Assert.Equal(2L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE YEAR=2020"))
        ' The copy rebuilds GEOID with the new year: 2019_19_SC_SC_0 becomes 2020_19_SC_SC_0.
        Assert.Equal("2020_19_SC_SC_0", TestDb.Sql(EID.CDatabase, "SELECT GEOID FROM PROCESS WHERE YEAR=2020 AND CO=19"))
        ' The explorer shows both years without a refresh call here: the 2 sources of 2019 plus
        ' their 2 copies.
        Assert.Equal(4, Explorer.DataGridView1.Rows.Count)

        ' A target year that already holds data is emptied first, so copying again adds no duplicates.
        TestDb.Sql(EID.CDatabase, "DELETE FROM EMISSION WHERE YEAR=2019 AND CO=1")
        Copy = New EID.CopyYearAreawide
        Copy.Show()
        Copy.ComboBox1.Text = "2019"
        Copy.TextBox1.Text = "2020"
        ' Yes answers the question raised because 2020 already holds sources.
        Dialogs.Answer(Sub() Copy.Button1.PerformClick(), Dialogs.Press(Windows.Forms.DialogResult.Yes))
        Assert.Equal(2L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE YEAR=2020"))
        ' Worked count: the first copy put 2 emissions in 2020. With county 1's 2019 emission
        ' deleted, emptying 2020 and copying again leaves exactly 1.
        Assert.Equal(1L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE YEAR=2020"))

        ' A year copied onto itself is refused and keeps its sources.
        Copy = New EID.CopyYearAreawide
        Copy.Show()
        Copy.ComboBox1.Text = "2019"
        Copy.TextBox1.Text = "2019"
        Dialogs.Answer(Sub() Copy.Button1.PerformClick(), Dialogs.Press(Windows.Forms.DialogResult.Yes))
        Assert.Equal(2L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE YEAR=2019"))
    End Sub

    <Fact>
    Public Sub DataEntryEditsPicksAndSavesTheProcessFields()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        Entry.txtPRDESC.Text = "VAPOR DEGREASING"
        Entry.Button1.PerformClick()
        Dim Picker As New EID.SelectForm
        Picker.FormSettings(EID.SelectForm.TrgtCntrl.adeProcessHPDY, EID.SelectForm.FormTyp.HPDY, "Select HPDY", "Select HPDY", False, True)
        Picker.Show()
        ' The picker's second row is chosen, and AddtoForm passes it to the target named in
        ' FormSettings, the data entry's HPDY field.
        Picker.DataGridView1.CurrentCell = Picker.DataGridView1.Rows(1).Cells(0)
        Picker.AddtoForm()
        Entry.btnSave.PerformClick()
        ' SQLite's || turns stored numbers into text, so the REAL value 16 reads as 16.0 in the
        ' expected string.
        Assert.Equal("VAPOR DEGREASING|8.33|16.0", TestDb.Sql(EID.CDatabase, "SELECT PRDESC || '|' || JANT || '|' || HPDY FROM PROCESS WHERE CO=19"))

        Entry.NextRecordToolStripMenuItem.PerformClick()
        ' Next record moves to the explorer's second source.
        Assert.Equal("WOOD STOVES", Entry.txtPRDESC.Text)
        Entry.txtPRDESC.Text = "CHANGED"
        Entry.UndoAllToolStripMenuItem.PerformClick()
        ' Undo all restores the loaded values, so the changed description no longer counts as a
        ' change.
        Assert.False(Entry.CheckIfRecordsChanged())
    End Sub

    <Fact>
    Public Sub ProcessWindowOfTheListViewSavesOnClose()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        Entry.SplitViewToolStripMenuItem.PerformClick()
        Dim Process As New EID.adeProcess
        Process.Show()
        Process.Button1.PerformClick()
        ' Close asks whether to save. Yes writes the window's values, checked here through DECT,
        ' and the window ends hidden.
        Dialogs.Answer(Sub() Process.Close(), Dialogs.Press(Windows.Forms.DialogResult.Yes))
        Assert.Equal(8.33, TestDb.Sql(EID.CDatabase, "SELECT DECT FROM PROCESS WHERE CO=19"))
        Assert.False(Process.Visible)
    End Sub

    <Fact>
    Public Sub WindowsCloseOverEmptyBoxesAndAskForAnEditLeftInItsBox()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        Dim Emissions As New EID.adeEmissionAll
        ' SetPROID takes the key from the shared fields of AreaDataEntry, which were filled when
        ' NewDataEntry loaded county 19's source.
        Emissions.SetPROID(EID.AreaDataEntry.CO, EID.AreaDataEntry.AB, EID.AreaDataEntry.DIS, EID.AreaDataEntry.PROID, EID.AreaDataEntry.YEAR)
        Emissions.Show()
        ' Closing validates every box, as here; the empty date boxes are no change.
        Emissions.ValidateChildren()
        Assert.False(Emissions.CheckIfRecordsChanged())
        Emissions.Close()
        Assert.False(Emissions.Visible)

        ' An empty number box ahead of the edited one fails the close-time validation.
        TestDb.Sql(EID.CDatabase, "UPDATE EMISSION SET UNREMS=NULL WHERE CO=19")
        Dialogs.Answer(Sub() Entry.Button2.PerformClick(),
            Sub(f)
                With CType(f, EID.adeEmissionAll)
                    .SplitViewToolStripMenuItem.PerformClick()
                    ' Focus goes to txtEMREL before its text changes, so the edit is still in its
                    ' box when Close runs, which is the case named in the test.
                    .txtEMREL.Focus()
                    .txtEMREL.Text = "2"
                    .Close()
                End With
            End Sub, Dialogs.Press(Windows.Forms.DialogResult.Yes))
        ' ToString lets the check pass whether EMREL comes back as a number or as text.
        Assert.Equal("2", TestDb.Sql(EID.CDatabase, "SELECT EMREL FROM EMISSION WHERE CO=19").ToString)

        Entry.txtPRDESC.Focus()
        Entry.txtPRDESC.Text = "VAPOR DEGREASING"
        ' Closing the data entry with the edit still in its box asks to save, and Yes stores the
        ' new description.
        Dialogs.Answer(Sub() Entry.Close(), Dialogs.Press(Windows.Forms.DialogResult.Yes))
        Assert.Equal("VAPOR DEGREASING", TestDb.Sql(EID.CDatabase, "SELECT PRDESC FROM PROCESS WHERE CO=19"))
        Assert.Equal(1L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE CO=19 AND PRUP IS NULL"))
    End Sub

    <Fact>
    Public Sub EditRecordAfterTheExplorerRefreshesOpensTheSelectedSource()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        Dim Shown As String = ""
        ' Each pass makes a different row current and opens Edit Record. The form shown must carry
        ' that row's source, which is read from its description box before it is closed.
        For Each Row As Integer In {0, 1}
            Explorer.DataGridView1.CurrentCell = Explorer.DataGridView1.Rows(Row).Cells(0)
            Dialogs.Answer(Sub() Explorer.ToolStripButton2.PerformClick(),
                Sub(f)
                    Shown &= CType(f, EID.AreaDataEntry).txtPRDESC.Text & "|"
                    f.Close()
                End Sub)
        Next
        ' Rows 0 and 1 are expected to open DEGREASING and WOOD STOVES, in that order.
        Assert.Equal("DEGREASING|WOOD STOVES|", Shown)
    End Sub

    ''' <summary>
    ''' Presses a "no records" notice's Exit, and tells whether the window it speaks of is still
    ''' open a moment later (then closing it, so the test goes on).
    ''' </summary>
    Private Shared Function ExitLeavesOpen(ExitButton As Windows.Forms.Button, Window As Func(Of Windows.Forms.Form)) As Func(Of Boolean)
        Dim StayedOpen As Boolean = False
        ' A Windows Forms timer ticks on the UI thread inside whatever message loop is running. So
        ' the check can run a second after Exit, even while a dialog's loop is active.
        Dim Later As New Windows.Forms.Timer With {.Interval = 1000}
        AddHandler Later.Tick, Sub()
                                   Later.Stop()
                                   StayedOpen = Window().Visible
                                   If StayedOpen Then Window().Close()
                               End Sub
        Later.Start()
        ExitButton.PerformClick()
        ' The result is returned as a function because StayedOpen is set only when the timer
        ' ticks, after this method has returned.
        Return Function() StayedOpen
    End Function

    <Fact>
    Public Sub ExitInTheNoRecordsNoticesClosesTheEmptyWindow()
        Dim Explorer As EID.AreawideExplorer = NewExplorer()
        ' With county 19's only emission gone, opening its emissions gives the no-records notice.
        TestDb.Sql(EID.CDatabase, "DELETE FROM EMISSION WHERE CO=19")
        Dim Entry As EID.AreaDataEntry = NewDataEntry(Explorer)
        Dim EmissionsLeft As Func(Of Boolean) = Nothing
        ' The handler presses Exit on that notice and keeps the function that later tells whether
        ' the emissions window stayed open.
        Dialogs.Answer(Sub() Entry.Button2.PerformClick(), Sub(f) EmissionsLeft = ExitLeavesOpen(CType(f, EID.adeNoRecordEmission).Button2, Function() EID.ADEAreaEmissionAll))
        Assert.False(EmissionsLeft())
        Entry.Close()

        ' With every PROCESS row gone, the new record dialog comes first and is closed without a
        ' source. The no-records notice for the data entry comes next and gets Exit.
        TestDb.Sql(EID.CDatabase, "DELETE FROM PROCESS")
        Dim AreaLeft As Func(Of Boolean) = Nothing
        Dialogs.Answer(Sub() Explorer.ToolStripButton8.PerformClick(),
            Sub(f) CType(f, EID.adeNewAreaRecord).Close(),
            Sub(f) AreaLeft = ExitLeavesOpen(CType(f, EID.adeNoRecordArea).Button2, Function() EID.ADEAreaDataEntry))
        Assert.False(AreaLeft())
    End Sub

    <Fact>
    Public Sub NewSourceTakesItsKeyFromTheDialogAndTheSavedDefaults()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        Dim Settings As New EID.adeSettings
        Settings.Show()
        Settings.CheckBox1.Checked = True
        Settings.txtCO.Text = "30"
        Settings.txtAB.Text = "SC"
        Settings.txtDIS.Text = "SC"
        Settings.TextBox5.Text = "2021"
        ' Button4 saves these defaults into the project file, which is then read back as INI text.
        Settings.Button4.PerformClick()
        Assert.Contains("DVCO=30", File.ReadAllText(EID.ProjectPath))
        ' Cancel closes the window over a year that is not a number, after its notice.
        Dim Cancelled As New EID.adeSettings
        Cancelled.Show()
        Cancelled.TextBox5.Text = "x"
        Dialogs.Answer(Sub() Cancelled.Button5.PerformClick(), Dialogs.Press(Windows.Forms.DialogResult.OK))
        Assert.False(Cancelled.Visible)

        Dim NewSource As New EID.adeNewAreaRecord
        NewSource.Show()
        ' The new source dialog starts from the saved default year, 2021.
        Assert.Equal("2021", NewSource.ComboBox2.Text)
        NewSource.TextBox5.Text = "62060011000000"
        NewSource.Button1.PerformClick()
        ' The source is stored with the default key county 30 SC/SC, the PROID typed here, and the
        ' description NEW AREAWIDE.
        Assert.Equal("NEW AREAWIDE|2021", TestDb.Sql(EID.CDatabase, "SELECT PRDESC || '|' || YEAR FROM PROCESS WHERE FACID=0 AND DEV=0 AND CO=30 AND AB='SC' AND DIS='SC' AND PROID=62060011000000"))
        ' The open data entry now lists 3 sources: the 2 from NewExplorer plus this one.
        Assert.Equal(3, Entry.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub FirstSourceOfANewProjectKeepsItsKeyAndTheWindowCloses()
        TestProject.Create()
        Dim Explorer As New EID.AreawideExplorer
        Explorer.Show()
        ' The dialogs opened by New Record get these handlers in turn. The first fills in and
        ' saves the new source's key, and the second closes the window that follows.
        Dialogs.Answer(Sub() Explorer.ToolStripButton8.PerformClick(),
            Sub(f)
                With CType(f, EID.adeNewAreaRecord)
                    .txtCO.Text = "30" : .txtAB.Text = "SC" : .txtDIS.Text = "SC" : .TextBox5.Text = "52040012000000" : .ComboBox2.Text = "2019"
                    .Button1.PerformClick()
                End With
            End Sub,
            Sub(f) f.Close())
        Assert.Equal("SC|SC|NEW AREAWIDE", TestDb.Sql(EID.CDatabase, "SELECT AB || '|' || DIS || '|' || PRDESC FROM PROCESS WHERE CO=30"))
        Assert.Equal(1, Explorer.DataGridView1.Rows.Count)
        EID.ADEAreaDataEntry.DataGridView1.DataSource = Nothing ' the closed window is not disposed, and Dispose above sees only open ones
    End Sub

    <Fact>
    Public Sub EmissionsOfASourceAreAddedEditedAndDeleted()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        Dim Emissions As New EID.adeEmissionAll
        Emissions.SetPROID(EID.AreaDataEntry.CO, EID.AreaDataEntry.AB, EID.AreaDataEntry.DIS, EID.AreaDataEntry.PROID, EID.AreaDataEntry.YEAR)
        Emissions.Show()
        Dim AddEmission As New EID.adeNewEmissionRecord
        AddEmission.Show()
        ' Pollutant 50000 is added beside county 19's 71432, which gives the source two emissions.
        AddEmission.TextBox1.Text = "50000"
        AddEmission.Button1.PerformClick()
        Dim Edit As New EID.adeEmission
        Edit.Show()
        Edit.txtUMREMS.Text = "3"
        Dim Picker As New EID.SelectForm
        Picker.FormSettings(EID.SelectForm.TrgtCntrl.adeEmsECalcSub, EID.SelectForm.FormTyp.DEFMETH, "Select Emission Calculation Method Code", "Select Code", False, True)
        Picker.Show()
        Picker.DataGridView1.CurrentCell = Picker.DataGridView1.Rows(1).Cells(0)
        Picker.AddtoForm()
        Edit.Button2.PerformClick()
        ' The value typed in txtUMREMS is expected in UNREMS, and the picker's second row gives
        ' METH 2. The || operator prints the REAL value 3 as 3.0.
        Assert.Equal("3.0|2", TestDb.Sql(EID.CDatabase, "SELECT UNREMS || '|' || METH FROM EMISSION WHERE CO=19 AND POL=50000"))
        Assert.NotNull(TestDb.Sql(EID.CDatabase, "SELECT EMSUP_D FROM EMISSION WHERE CO=19 AND POL=50000"))
        ' Saved, the window closes without a question.
        Edit.Close()
        Assert.False(Edit.Visible)

        Emissions.DeleteToolStripMenuItem.PerformClick()
        Emissions.SaveRecordToolStripMenuItem1.PerformClick()
        ' Worked count: two emissions, 71432 and 50000, less the deleted one, leaves 1.
        Assert.Equal(1L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM EMISSION WHERE CO=19"))
    End Sub

    <Fact>
    Public Sub DataEntryDeleteRemovesTheShownSource()
        Dim Entry As EID.AreaDataEntry = NewDataEntry(NewExplorer())
        ' Yes confirms the delete, and only county 19's source, the one shown, is removed.
        Dialogs.Answer(Sub() Entry.DeleteRecordToolStripMenuItem.PerformClick(), Dialogs.Press(Windows.Forms.DialogResult.Yes))
        Assert.Equal(0L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE CO=19"))
        Assert.Equal(1L, TestDb.Sql(EID.CDatabase, "SELECT COUNT(*) FROM PROCESS WHERE CO=1"))
    End Sub
End Class
