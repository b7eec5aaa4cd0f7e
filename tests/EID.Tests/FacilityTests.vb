Imports System.Windows.Forms

''' <summary>
''' The facility record (FacDataEntry and its dialogs) and the Facility Explorer, driven through
''' their own handlers on a new project. Values written from code stand for the pickers (SelectForm,
''' the KML picker), which write the boxes the same way.
''' </summary>
Public Class FacilityTests

    ''' <summary>A new project with the explorer open and facility 1 (19/SC/SC, 2023) added through the New Facility dialog.</summary>
    Private Shared Function NewProjectWithFacility() As EID.FacilityExplorer
        TestProject.Create()
        Dim Explorer As New EID.FacilityExplorer
        Explorer.Show()
        AddFacility("1", "ACME PLATING", "3471")
        Return Explorer
    End Function

    Private Shared Sub AddFacility(FACID As String, FNAME As String, FSIC As String)
        Dim Entry As New EID.FacDataEntry
        EID.FDEFacDataEntry = Entry
        ' The key is passed as FACID, an empty second argument, CO, AB, DIS and YEAR. OpenFacility
        ' uses the same order.
        Entry.SetAlphaRecord2("1", "", "19", "SC", "SC", "2023")
        ' Marks the record as existing before LoadData, the same order OpenFacility uses before
        ' showing the form.
        Entry.SetNewRecord(False)
        Entry.LoadData()
        Dim Dialog As New EID.fdeNewFacRecord
        Dialog.Show()
        Dialog.txtCO.Text = "19" : Dialog.txtAB.Text = "SC" : Dialog.txtDIS.Text = "SC"
        Dialog.ComboBox1.Text = "2023"
        Dialog.txtFACID.Text = FACID : Dialog.txtFNAME.Text = FNAME : Dialog.txtFSIC.Text = FSIC
        ' Button1 commits the facility from the values typed into the dialog's boxes, so the
        ' dialog's own insert runs just as it does from the menu.
        Dialog.Button1.PerformClick()
        ' The entry form is disposed once the dialog has written the row.
        Entry.Dispose()
    End Sub

    ''' <summary>Opens the record as Edit does and picks the section in the tree (0 ID, 1 address, 2 contact, 6 area designation).</summary>
    Private Shared Function OpenFacility(FACID As String, Optional Section As Integer = 0) As EID.FacDataEntry
        Dim Entry As New EID.FacDataEntry
        Entry.SetAlphaRecord2(FACID, "", "19", "SC", "SC", "2023")
        Entry.SetNewRecord(False)
        Entry.Show()
        ' Nodes(Section) indexes the tree's top-level nodes, so the section numbers in the summary
        ' must follow the tree's order. Setting SelectedNode raises the tree's selection events
        ' just as a click does.
        Entry.TreeView1.SelectedNode = Entry.TreeView1.Nodes(Section)
        Return Entry
    End Function

    <Fact>
    Public Sub NewFacilityDialogAddsTheRecordWithProjectDefaults()
        NewProjectWithFacility()
        ' The row is found by FACID, CO and year, so the dialog stored the key typed into its
        ' boxes.
        Assert.Equal("ACME PLATING", TestDb.Sql(EID.CDatabase, "SELECT FNAME FROM FACILITY WHERE FACID=1 AND CO=19 AND YEAR=2023"))
        ' With default values enabled, the dialog fills CO, AB, DIS and year from these shared
        ' settings. They are global, so they are switched off again at the end to keep them out of
        ' later tests.
        EID.fdeEnabledDV = "Y" : EID.fdeDVCO = "34" : EID.fdeDVAB = "SV" : EID.fdeDVDIS = "SAC" : EID.fdeDVYEAR = "2024"
        Dim Dialog As New EID.fdeNewFacRecord
        Dialog.Show()
        ' TextBox1 shows the county name found for CO 34.
        Assert.Equal({"34", "SV", "SAC", "2024", "SACRAMENTO"}, {Dialog.txtCO.Text, Dialog.txtAB.Text, Dialog.txtDIS.Text, Dialog.ComboBox1.Text, Dialog.TextBox1.Text})
        ' btnID fills txtFACID. With CO 34 in the boxes it proposes 1, although facility 1 already
        ' exists under CO 19.
        Dialog.btnID.PerformClick()
        Assert.Equal("1", Dialog.txtFACID.Text)
        EID.fdeEnabledDV = "N"
        Dialog.Dispose()
    End Sub

    <Fact>
    Public Sub AddressAndLocationSaveCodesAndConvertedCoordinates()
        NewProjectWithFacility()
        Dim Entry = OpenFacility("1", 1)
        ' Opening the record fills the looked-up names: county 19 reads LOS ANGELES and SIC 3471
        ' reads PLATING AND POLISHING.
        Assert.Equal("LOS ANGELES", Entry.txtCountyName.Text)
        Assert.Equal("PLATING AND POLISHING", Entry.txtSICName.Text)
        ' As the KML picker and the coordinate pickers write them.
        Entry.ComboBox4.Text = "UTM 11 (kilometers)"
        Entry.ComboBox1.Text = "NAD83 - North American Datum 1983"
        Entry.ComboBox2.Text = "11"
        ' The values are in kilometres, 385.512 east and 3770.233 north in zone 11. The save
        ' converts them to a stored latitude between 34.06 and 34.07 and to the Teale Albers
        ' metres checked below.
        Entry.txtXEast.Text = "385.512"
        Entry.txtY_USERCOORD.Text = "3770.233"
        ' The save stores codes rather than display texts: the system text becomes U11 and the
        ' datum text becomes NAD83.
        Entry.SaveRecordToolStripMenuItem.PerformClick()
        Assert.Equal("U11", TestDb.Sql(EID.CDatabase, "SELECT COORD_SYS FROM FACILITY WHERE FACID=1"))
        Assert.Equal("NAD83", TestDb.Sql(EID.CDatabase, "SELECT DATUM FROM FACILITY WHERE FACID=1"))
        Assert.InRange(CDbl(TestDb.Sql(EID.CDatabase, "SELECT LAT_WGS84 FROM FACILITY WHERE FACID=1")), 34.06, 34.07)
        ' Teale Albers NAD83, in metres, as Find Nearest Receptor reads it.
        Assert.Equal("162388|-437274", TestDb.Sql(EID.CDatabase, "SELECT ROUND(X_TA83) & '|' & ROUND(Y_TA83) FROM FACILITY WHERE FACID=1"))
        ' After the save, TextBox18 shows the converted longitude, between -118.25 and -118.23.
        Assert.InRange(CDbl(Entry.TextBox18.Text), -118.25, -118.23)
        ' The combo keeps its display text after the save, while the table holds only the code.
        Assert.Equal("UTM 11 (kilometers)", Entry.ComboBox4.Text)
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub SicPickedForAFacilityWithoutOneIsSaved()
        NewProjectWithFacility()
        ' Clearing FSIC on every row gives the facility the missing SIC that this test needs.
        TestDb.Sql(EID.CDatabase, "UPDATE FACILITY SET FSIC=NULL")
        Dim Entry = OpenFacility("1")
        ' Picked through the NAICS to SIC bridge.
        Entry.txtFNAICS.Text = "324110"
        ' Dialogs.Answer clicks Button4 and then presses Button2 on the SelectForm that opens. The
        ' assert below shows that this puts SIC 2911 for NAICS 324110 into the record.
        Dialogs.Answer(Sub() Entry.Button4.PerformClick(), Sub(f) CType(f, EID.SelectForm).Button2.PerformClick())
        ' Without the SIC the save stops at a message box.
        Entry.SaveRecordToolStripMenuItem.PerformClick()
        Assert.Equal("2911", TestDb.Sql(EID.CDatabase, "SELECT FSIC FROM FACILITY WHERE FACID=1"))
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub AreaDesignationStoresCodesAndShowsTexts()
        NewProjectWithFacility()
        Dim Entry = OpenFacility("1", 6)
        Entry.cbxPMDESIG.Text = "T - Non-attainment - Transitional"
        ' WriteValue pushes the combo text into the bound row at once. The binding would otherwise
        ' wait for validation, and no focus change happens in the test.
        Entry.cbxPMDESIG.DataBindings("Text").WriteValue()
        Entry.cbxSO2DESIG.Text = "N - Non-attainment"
        Entry.cbxSO2DESIG.DataBindings("Text").WriteValue()
        Entry.SaveRecordToolStripMenuItem.PerformClick()
        ' Only the leading code letter is stored: T for the transitional text and N for
        ' non-attainment.
        Assert.Equal("T", TestDb.Sql(EID.CDatabase, "SELECT PMDESIG FROM FACILITY WHERE FACID=1"))
        Assert.Equal("N", TestDb.Sql(EID.CDatabase, "SELECT SO2DESIG FROM FACILITY WHERE FACID=1"))
        ' ReadValue pulls the stored N back through the binding, and the combo then shows the full
        ' text, so the mapping works both ways.
        Entry.cbxSO2DESIG.DataBindings("Text").ReadValue()
        Assert.Equal("N - Non-attainment", Entry.cbxSO2DESIG.Text)
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub ContactCopiesTheFacilityAddressToTheMailingAddress()
        NewProjectWithFacility()
        Dim Entry = OpenFacility("1", 1)
        Entry.txtFSTREET.Text = "100 MAIN ST"
        Entry.txtFSTREET.DataBindings("Text").WriteValue()
        ' The street is saved before the section changes, so the copy in the contact section runs
        ' against a stored address.
        Entry.SaveRecordToolStripMenuItem.PerformClick()
        Entry.TreeView1.SelectedNode = Entry.TreeView1.Nodes(2)
        ' Button8 fills the mailing fields. The asserts show MSTREET taking FSTREET and MNAME
        ' taking FNAME.
        Entry.Button8.PerformClick()
        Entry.SaveRecordToolStripMenuItem.PerformClick()
        Assert.Equal("100 MAIN ST", TestDb.Sql(EID.CDatabase, "SELECT MSTREET FROM FACILITY WHERE FACID=1"))
        Assert.Equal("ACME PLATING", TestDb.Sql(EID.CDatabase, "SELECT MNAME FROM FACILITY WHERE FACID=1"))
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub NumericBoxesRefuseLettersAndAcceptBlank()
        NewProjectWithFacility()
        Dim Entry = OpenFacility("1", 1)
        ' Check returns True when the box refuses Text, which means its Validating handlers set
        ' e.Cancel.
        Dim Check = Function(Box As TextBox, Text As String) As Boolean
                        Box.Text = Text
                        Dim e As New System.ComponentModel.CancelEventArgs
                        ' Validating through the control, as leaving it does; a refusal shows a message.
                        Dim Closer As New Timer With {.Interval = 300}
                        ' The timer closes any form titled Input Error, so the modal message of a
                        ' refusal does not block the Invoke below forever.
                        AddHandler Closer.Tick, Sub()
                                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                        If f.Text = "Input Error" Then f.Close()
                                                    Next
                                                End Sub
                        Closer.Start()
                        ' OnValidating is protected, so it is reached by reflection. It raises the
                        ' box's Validating handlers with e.
                        GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {e})
                        Closer.Stop()
                        Return e.Cancel
                    End Function
        ' A letter in the ZIP is refused, five digits pass, and an empty ZIP extension is also
        ' accepted.
        Assert.True(Check(Entry.txtFZIP, "90A12"))
        Assert.False(Check(Entry.txtFZIP, "90012"))
        Assert.False(Check(Entry.txtZIPEXT, ""))
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub GoToNextAndKeyChangeMoveBetweenFacilities()
        NewProjectWithFacility()
        AddFacility("2", "BRIGHT CLEANERS", "7216")
        Dim Entry = OpenFacility("1")
        ' Next moves from facility 1 to facility 2, the following record.
        Entry.NextRecordToolStripMenuItem.PerformClick()
        Assert.Equal("2", Entry.txtFACID.Text)
        Dim GoTo1 As New EID.GotoList
        GoTo1.Show()
        ' Index 0 of the list is facility 1, so Button1 returns the entry to it and reloads its
        ' name.
        GoTo1.ListBox1.SelectedIndex = 0
        GoTo1.Button1.PerformClick()
        Assert.Equal("1", Entry.txtFACID.Text)
        Assert.Equal("ACME PLATING", Entry.txtFNAME.Text)
        ' The key dialog acts on the record the entry currently shows. Giving 7 as the new FACID
        ' moves the row to FACID 7, and the entry follows it.
        Dim Keys As New EID.fdeChangeKeyFieldsAll
        Keys.Show()
        Keys.txtFACIDNew.Text = "7"
        Keys.Button1.PerformClick()
        Assert.Equal("ACME PLATING", TestDb.Sql(EID.CDatabase, "SELECT FNAME FROM FACILITY WHERE FACID=7"))
        Assert.Equal("7", Entry.txtFACID.Text)
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub ExplorerSearchesAndWritesListAndCsv()
        Dim Explorer = NewProjectWithFacility()
        AddFacility("2", "BRIGHT CLEANERS", "7216")
        Explorer.ToolStripTextBox1.Text = "BRIGHT"
        ' SearchDatabase filters by the toolbar text, and BRIGHT matches only facility 2, which
        ' leaves one grid row.
        Explorer.SearchDatabase()
        Assert.Equal(1, Explorer.DataGridView1.Rows.Count)
        Explorer.DataGridView1.SelectAll()
        Dim ListFile As String = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), "one.fac")
        Explorer.SaveListFile(ListFile)
        ' Index 3 is the first record, so three lines come before the records. Fields are pipe
        ' separated in the order FACID, name, CO, AB, DIS, year.
        Assert.Equal("2|BRIGHT CLEANERS|19|SC|SC|2023", File.ReadAllLines(ListFile)(3))
        Dim CsvFile As String = Path.ChangeExtension(ListFile, ".csv")
        Explorer.SaveCSVFile(CsvFile)
        ' Index 1 follows a header line. Text fields are quoted and numeric fields are not.
        Assert.Equal("2,""BRIGHT CLEANERS"",19,""SC"",""SC"",2023", File.ReadAllLines(CsvFile)(1))
    End Sub

    ''' <summary>The child tables of a facility, each with the rest of its key.</summary>
    Private Shared ReadOnly Children As String() = {"STACK STK", "DEVICE DEV", "PROCESS DEV PROID", "EMISSION DEV PROID POL", "EXCESS DEV PROID POL", "S_UP POL", "BLDG ID TIER", "BLDGPNTS ID TIER POINTID", "PROP ID", "PROPPNTS ID POINTID"}
    ''' <summary>
    ''' FACILITY followed by the first word of each Children entry, which is its table name: eleven
    ''' tables in all.
    ''' </summary>
    Private Shared ReadOnly Tables As String() = {"FACILITY"}.Concat(Children.Select(Function(c) c.Split(" "c)(0))).ToArray()

    ''' <summary>Facilities 1 to 6 in the explorer, each with a row in every child table.</summary>
    Private Shared Function SixFacilities() As EID.FacilityExplorer
        Dim Explorer = NewProjectWithFacility()
        For f = 2 To 6
            ' The ? parameter takes f, so facilities 2 to 6 share facility 1's CO, AB, DIS and
            ' year.
            TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME) VALUES (19, ?, 'SC', 'SC', 2023, 'PLANT')", f)
        Next
        For Each c In Children.Select(Function(k) k.Split(" "c))
            ' For "PROCESS DEV PROID" this builds INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR,
            ' DEV, PROID) SELECT CO, FACID, AB, DIS, YEAR, 1, 1 FROM FACILITY. That gives every
            ' facility one child row with each remaining key set to 1.
            TestDb.Sql(EID.CDatabase, "INSERT INTO " & c(0) & " (CO, FACID, AB, DIS, YEAR" & String.Concat(c.Skip(1).Select(Function(k) ", " & k)) & ") SELECT CO, FACID, AB, DIS, YEAR" & String.Concat(c.Skip(1).Select(Function(k) ", 1")) & " FROM FACILITY")
        Next
        ' Reloads the grid with all six facilities, rows 0 to 5 in FACID order.
        Explorer.GetAllRecords()
        Return Explorer
    End Function

    <Fact>
    Public Sub ExplorerDeletesEverySelectedFacilityWithItsChildRows()
        Dim Explorer = SixFacilities()
        ' ClearSelection drops any selection already in the grid, so only rows 1 to 3 are
        ' selected, which are facilities 2, 3 and 4.
        Explorer.DataGridView1.ClearSelection()
        For r = 1 To 3
            Explorer.DataGridView1.Rows(r).Selected = True
        Next
        ' Clicks Delete and answers the confirmation with Yes and the completion message with OK.
        Dialogs.Answer(Sub() Explorer.ToolStripButton3.PerformClick(), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))
        For Each t In Tables
            ' All eleven tables must keep only FACIDs 1, 5 and 6, so each child row is removed
            ' along with its facility.
            Assert.Equal("1 5 6", String.Join(" ", TestDb.Query(EID.CDatabase, "SELECT FACID FROM " & t & " ORDER BY FACID").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Next
        Assert.Equal({"1", "5", "6"}, Explorer.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
    End Sub

    <Fact>
    Public Sub DataEntryDeleteRemovesTheFacilityFromEveryTable()
        SixFacilities()
        Dim Entry = OpenFacility("2")
        ' The data entry Delete asks once, and Yes removes facility 2.
        Dialogs.Answer(Sub() Entry.DeleteRecordToolStripMenuItem.PerformClick(), Dialogs.Press(DialogResult.Yes))
        For Each t In Tables
            ' Each table held one row per facility, six in all, so five remain and none of them
            ' has FACID 2.
            Assert.Equal(5, TestDb.Count(EID.CDatabase, t))
            Assert.Equal(0, TestDb.Count(EID.CDatabase, t & " WHERE FACID=2"))
        Next
        Entry.Dispose()
    End Sub

    <Fact>
    Public Sub EditOpensTheFacilityAfterTheListShrankBelowTheLastRecordsPosition()
        Dim Explorer = SixFacilities()
        ' Opening and closing facility 6, the sixth row, leaves a last record position that the
        ' one-row search result below cannot reach.
        OpenFacility("6").CloseToolStripMenuItem.PerformClick()
        Explorer.ToolStripTextBox1.Text = "ACME"
        Explorer.SearchDatabase()
        Dim Shown As String = ""
        ' Edit must open facility 1, the only row left, rather than the remembered position. The
        ' handler records the FACID shown and closes the form.
        Dialogs.Answer(Sub() Explorer.ToolStripButton2.PerformClick(),
                       Sub(f)
                           Shown = CType(f, EID.FacDataEntry).txtFACID.Text
                           CType(f, EID.FacDataEntry).CloseToolStripMenuItem.PerformClick()
                       End Sub)
        Assert.Equal("1", Shown)
    End Sub

    <Fact>
    Public Sub CopyWithMoreOptionsLeavesOutUncheckedProcesses()
        Dim Explorer = SixFacilities()
        ' Row 0, facility 1, becomes the current cell, and that is the facility Duplicate copies.
        Explorer.DataGridView1.CurrentCell = Explorer.DataGridView1.Rows(0).Cells(0)
        Dialogs.Answer(Sub() Explorer.DuplicateASingleFacilityRecordToolStripMenuItem.PerformClick(),
                       Sub(f)
                           Dim Copy = CType(f, EID.DuplicateFacility)
                           Dim Collapsed As Integer = Copy.Height
                           ' More Options shows the child-table options and hides them again.
                           Copy.Button3.PerformClick()
                           ' DoEvents lets the form handle the resize before Height and
                           ' Panel2.Visible are read.
                           Application.DoEvents()
                           ' Expanding adds exactly 300 to the height, and collapsing returns it
                           ' to Collapsed.
                           Assert.True(Copy.Panel2.Visible AndAlso Copy.Height = Collapsed + 300)
                           Copy.Button3.PerformClick()
                           Application.DoEvents()
                           Assert.Equal(Collapsed, Copy.Height)
                           ' A third click opens the options again so that CheckBox4 can be
                           ' unticked before Button1 copies.
                           Copy.Button3.PerformClick()
                           Copy.CheckBox4.Checked = False
                           Copy.Button1.PerformClick()
                       End Sub)
        ' The copy takes FACID 7, the next after 6. FACILITY and DEVICE each get one row, while
        ' PROCESS and EMISSION get none, so the emissions are left out along with the unticked
        ' processes.
        Assert.Equal({1, 1, 0, 0}, {"FACILITY", "DEVICE", "PROCESS", "EMISSION"}.Select(Function(t) TestDb.Count(EID.CDatabase, t & " WHERE FACID=7")))
    End Sub

    <Fact>
    Public Sub MultipleDuplicatesTakeTheNextIdsWithTheirReleases()
        Dim Explorer = SixFacilities()
        Explorer.DataGridView1.CurrentCell = Explorer.DataGridView1.Rows(0).Cells(0)
        Dialogs.Answer(Sub() Explorer.DuplicateASingleFacilityRecordToolStripMenuItem.PerformClick(),
                       Sub(f)
                           Dim Copy = CType(f, EID.DuplicateFacility)
                           ' CheckBox1 asks for several copies, and TextBox1 gives how many: here
                           ' 2.
                           Copy.CheckBox1.Checked = True
                           Copy.TextBox1.Text = "2"
                           Copy.Button1.PerformClick()
                       End Sub)
        ' The left join pairs each new facility with its STACK row. "7 7" and "8 8" show that each
        ' copy took the next ID and its release was copied under that ID.
        Assert.Equal({"7 7", "8 8"}, TestDb.Query(EID.CDatabase, "SELECT FACILITY.FACID & ' ' & STACK.FACID FROM FACILITY LEFT JOIN STACK ON STACK.FACID = FACILITY.FACID WHERE FACILITY.FACID > 6 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub
End Class
