Imports System.Windows.Forms

''' <summary>
''' The Import Excel items of facility data entry: the rows of one table read from a workbook
''' through fdeExcelImport into the open facility (tabular mode) or into FACILITY (form mode).
''' </summary>
Public Class TableImportTests

    ''' <summary>A new project with facility 1 / 19 / SC / SC / 2020 as the open facility, and device 1.</summary>
    Private Shared Sub Facility()
        TestProject.Create()
        TestDb.Sql(EID.CDatabase, "INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME) VALUES (19, 1, 'SC', 'SC', 2020, 'Plant')")
        TestDb.Sql(EID.CDatabase, "INSERT INTO DEVICE (CO, FACID, AB, DIS, DEV, YEAR, DEVNM) VALUES (19, 1, 'SC', 'SC', 1, 2020, 'BOILER')")
        EID.FacDataEntry.CO = "19" : EID.FacDataEntry.FACID = "1" : EID.FacDataEntry.AB = "SC"
        EID.FacDataEntry.DIS = "SC" : EID.FacDataEntry.YEAR = "2020" : EID.FacDataEntry.GEOID = ""
    End Sub

    ''' <summary>
    ''' An .xls workbook beside the project with one sheet of rows (the header first); gives its path. A Form
    ''' workbook names each row's second cell after its first, and its first column FormScheme.
    ''' </summary>
    Private Shared Function Workbook(ByVal Sheet As String, ByVal Form As Boolean, ParamArray Rows()() As String) As String
        Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim S = Book.CreateSheet(Sheet)
        For r = 0 To Rows.Length - 1
            Dim Row = S.CreateRow(r)
            For c = 0 To Rows(r).Length - 1
                Row.CreateCell(c).SetCellValue(Rows(r)(c))
            Next
            If Form Then Book.CreateName().RefersToFormula = Sheet & "!$B$" & (r + 1) : Book.GetNameAt(r).NameName = Rows(r)(0)
        Next
        If Form Then Book.CreateName().RefersToFormula = Sheet & "!$A$1:$A$" & Rows.Length : Book.GetNameAt(Rows.Length).NameName = "FormScheme"
        Dim Xls = Path.Combine(Path.GetDirectoryName(EID.ProjectPath), Sheet & ".xls")
        Using Out = File.Create(Xls)
            Book.Write(Out)
        End Using
        Return Xls
    End Function

    ''' <summary>
    ''' Imports the workbook into Target as the user does: the note, Load (tabular only), Save to Database, Yes, OK.
    ''' A Deleted row of the loaded records is selected and taken out with the Delete key first.
    ''' </summary>
    Private Shared Sub Import(ByVal Target As EID.fdeExcelImport.TrgtCntrl, ByVal Xls As String, Optional ByVal Tabular As Boolean = True, Optional ByVal Deleted As Integer = -1)
        EID.fdeExcelFile = Xls
        Dim Frm As New EID.fdeExcelImport
        Frm.FormSettings(Target, "", "", False, Tabular)
        Dialogs.Answer(Sub() Frm.Show(), Dialogs.Press(DialogResult.OK))
        If Tabular Then Frm.Button1.PerformClick()
        If Deleted >= 0 Then
            Frm.DataGridView2.ClearSelection()
            Frm.DataGridView2.Rows(Deleted).Selected = True
            Frm.DeleteRows()
        End If
        Dialogs.Answer(Sub() Frm.SaveToDatabaseToolStripMenuItem.PerformClick(), Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))
    End Sub

    <Fact>
    Public Sub DevicesOfAWorkbookAreImportedIntoTheOpenFacility()
        Facility()
        Dim Xls = Workbook("Device", False, {"DEV", "DEVNM", "NUMDEV"}, {"2", "HEATER", "3"}, {"3", "DRYER", ""})
        Dim Fde As New EID.FacDataEntry
        ' Devices > Import: the file, the note, then Load and Save to Database in the import window, Yes, OK.
        Dialogs.Answer(Sub() Fde.DeviceImportExcel.PerformClick(), Dialogs.PickFile(Xls), Dialogs.Press(DialogResult.OK),
            Sub(f)
                CType(f, EID.fdeExcelImport).Button1.PerformClick()
                CType(f, EID.fdeExcelImport).SaveToDatabaseToolStripMenuItem.PerformClick()
            End Sub, Dialogs.Press(DialogResult.Yes), Dialogs.Press(DialogResult.OK))

        Assert.Equal("BOILER|HEATER|DRYER", String.Join("|", TestDb.Query(EID.CDatabase, "SELECT DEVNM FROM DEVICE WHERE FACID = 1 AND YEAR = 2020 ORDER BY DEV").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "DEVICE WHERE DEV = 2 AND NUMDEV = 3 AND DEVU_D IS NOT NULL"))
    End Sub

    <Fact>
    Public Sub AProcessWithoutItsDeviceIsLeftOut()
        Facility()
        Import(EID.fdeExcelImport.TrgtCntrl.Process, Workbook("Process", False, {"DEV", "PROID", "SCC"}, {"1", "1", "10200602"}, {"9", "1", "10200601"}))

        Assert.Equal(1, TestDb.Count(EID.CDatabase, "PROCESS"))
        Assert.Equal(1, TestDb.Count(EID.CDatabase, "PROCESS WHERE DEV = 1 AND PROID = 1 AND SCC = 10200602"))
    End Sub

    <Fact>
    Public Sub ARowWhoseKeyIsStoredReplacesThatRow()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC) VALUES (19, 1, 'SC', 'SC', 1, 1, 2020, 10200602)")
        Import(EID.fdeExcelImport.TrgtCntrl.Process, Workbook("Process", False, {"DEV", "PROID", "SCC"}, {"1", "1", "10200603"}, {"1", "2", "10200604"}, {"1", "3", "10200605"}), Deleted:=2)

        Assert.Equal("10200603|10200604", String.Join("|", TestDb.Query(EID.CDatabase, "SELECT SCC FROM PROCESS ORDER BY PROID").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
    End Sub

    <Fact>
    Public Sub AWorkbookWhoseLastRowLacksItsKeyIsNotSaved()
        Facility()
        TestDb.Sql(EID.CDatabase, "INSERT INTO PROCESS (CO, FACID, AB, DIS, DEV, PROID, YEAR) VALUES (19, 1, 'SC', 'SC', 1, 1, 2020)")
        EID.fdeExcelFile = Workbook("Emission", False, {"DEV", "PROID", "POL", "EMS"}, {"1", "1", "71432", "5"}, {"1", "1", "", "7"})
        Dim Frm As New EID.fdeExcelImport
        Frm.FormSettings(EID.fdeExcelImport.TrgtCntrl.Emission, "", "", False, True)
        Dialogs.Answer(Sub() Frm.Show(), Dialogs.Press(DialogResult.OK))
        ' Load: the missing pollutant ID is reported, and Save to Database stays off.
        Dialogs.Answer(Sub() Frm.Button1.PerformClick(), Dialogs.Press(DialogResult.OK))
        Assert.False(Frm.SaveToDatabaseToolStripMenuItem.Enabled)
        Assert.Equal(0, TestDb.Count(EID.CDatabase, "TempEMISSION"))
        Frm.Dispose()
    End Sub

    <Fact>
    Public Sub AFormWorkbookAddsTheFacilityOfItsNamedCells()
        Facility()
        Import(EID.fdeExcelImport.TrgtCntrl.Facility, Workbook("Form", True, {"CO", "19"}, {"FACID", "6"}, {"AB", "SC"}, {"DIS", "SC"}, {"YEAR", "2020"}, {"FNAME", "Form Plant"}, {"FSIC", "2911"}), False)

        Assert.Equal("Form Plant|2911", TestDb.Sql(EID.CDatabase, "SELECT FNAME & '|' & FSIC FROM FACILITY WHERE FACID = 6 AND CO = 19 AND AB = 'SC' AND DIS = 'SC' AND YEAR = 2020"))
        Assert.Equal(2, TestDb.Count(EID.CDatabase, "FACILITY"))
    End Sub
End Class
