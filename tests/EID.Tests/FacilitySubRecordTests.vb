Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The facility sub-records (releases, devices, processes, emissions, supplemental, priority) on
''' facility 1 / 19 / SC / SC / 2019 of a new project, driven through the forms' own handlers.
''' </summary>
Public Class FacilitySubRecordTests

    ''' <summary>
    ''' A command of the program's database stand-in (its OleDb names clash with System.Data's here).
    ''' </summary>
    Private Shared Function Command(ByVal sql As String) As Object
        Dim Db As Assembly = GetType(EID.FacDataEntry).Assembly
        Dim cn As Object = Activator.CreateInstance(Db.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & EID.CDatabase)
        cn.Open()
        Return Activator.CreateInstance(Db.GetType("System.Data.OleDb.OleDbCommand"), sql, cn)
    End Function

    Private Shared Sub Exec(ByVal sql As String)
        Dim cmd As Object = Command(sql)
        cmd.ExecuteNonQuery()
        cmd.Connection.Close()
    End Sub

    Private Shared Function Scalar(ByVal sql As String) As Object
        Dim cmd As Object = Command(sql)
        Scalar = cmd.ExecuteScalar()
        cmd.Connection.Close()
    End Function

    Private Const Keys As String = "FACID=1 AND CO=19 AND AB='SC' AND DIS='SC' AND YEAR=2019"

    ''' <summary>
    ''' A new project with one facility, and the facility window (not shown) as FDEFacDataEntry, as
    ''' the sub-record forms expect. Controls its layout does not make yet are made here, so its
    ''' list refreshes run.
    ''' </summary>
    Private Shared Function Facility() As EID.FacDataEntry
        TestProject.Create()
        Exec("INSERT INTO FACILITY (CO, FACID, AB, DIS, YEAR, FNAME, GEOID, PROXIMITY) VALUES (19, 1, 'SC', 'SC', 2019, 'Plant', '2019_19_SC_SC_1', 300)")
        EID.FacDataEntry.FACID = "1" : EID.FacDataEntry.CO = "19" : EID.FacDataEntry.AB = "SC"
        EID.FacDataEntry.DIS = "SC" : EID.FacDataEntry.YEAR = "2019" : EID.FacDataEntry.GEOID = "2019_19_SC_SC_1"
        Dim fde As EID.FacDataEntry
        Try
            fde = New EID.FacDataEntry
        Catch ex As NullReferenceException
            ' Its layout is not written yet: the controls the code uses are made below.
            fde = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(EID.FacDataEntry)), EID.FacDataEntry)
        End Try
        For Each f As FieldInfo In GetType(EID.FacDataEntry).GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            Dim t As Type = f.FieldType
            If (GetType(System.ComponentModel.Component).IsAssignableFrom(t) OrElse t Is GetType(DataTable)) AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso f.GetValue(fde) Is Nothing Then
                f.SetValue(fde, Activator.CreateInstance(t))
            End If
        Next
        fde.LoadTreeview()
        EID.GlobalForms.FDEFacDataEntry = fde
        Return fde
    End Function

    ''' <summary>
    ''' Runs action while a timer answers the first button (Yes / OK) of each message box it shows.
    ''' </summary>
    Private Shared Sub Answering(ByVal action As Action)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       Dim b = f.Controls.OfType(Of Button).OrderBy(Function(x) x.Left).FirstOrDefault()
                                       If b IsNot Nothing Then b.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ReleaseIsAddedEditedAndItsLocationConverted()
        Facility()
        Dim sub1 As New EID.fdeReleaseSub
        sub1.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sub1.Show()
        Dim nr As New EID.fdeNewRelease
        nr.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        nr.SetForm(True)
        nr.Show()
        nr.TextBox1.Text = "3"
        nr.Button1.PerformClick()
        Assert.Equal("NEW RELEASE", Scalar("SELECT STACKNAME FROM STACK WHERE " & Keys & " AND STK=3"))

        sub1.txtSTACKNAME.Text = "Boiler stack"
        sub1.ComboBox4.SelectedIndex = 0
        sub1.ComboBox1.SelectedIndex = 2
        sub1.ComboBox2.Text = "11"
        sub1.txtX_USERCOORD.Text = "-118.25"
        sub1.txtY_USERCOORD.Text = "34.05"
        sub1.SaveAndConvert()
        Assert.Equal("Boiler stack", Scalar("SELECT STACKNAME FROM STACK WHERE " & Keys & " AND STK=3"))
        Assert.Equal("DD|WGS84", Scalar("SELECT COORD_SYS & '|' & DATUM FROM STACK WHERE " & Keys & " AND STK=3"))
        ' -118.25 is in UTM zone 11, about 385 km east.
        Assert.InRange(CDbl(Scalar("SELECT SUTME_NAD83 FROM STACK WHERE " & Keys & " AND STK=3")), 384, 386)
        Assert.InRange(CDbl(sub1.TextBox8.Text), 34.04, 34.06)
        sub1.Dispose()
    End Sub

    <Fact>
    Public Sub DeviceIsAddedAndEdited()
        Facility()
        Dim sub1 As New EID.fdeDeviceSub
        sub1.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sub1.Show()
        Dim nd As New EID.fdeNewDevice
        nd.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        nd.SetForm(True)
        nd.Show()
        nd.TextBox1.Text = "5"
        nd.Button1.PerformClick()
        Assert.Equal("Record 1 of 1", sub1.StatusLabel1.Text)
        sub1.txtDEVNM.Text = "Boiler"
        sub1.txtEQUNITC.Text = "MMBTU/HR"
        sub1.SaveDEVICEData()
        Assert.Equal("Boiler|MMBTU/HR", Scalar("SELECT DEVNM & '|' & EQUNITC FROM DEVICE WHERE " & Keys & " AND DEV=5"))
        sub1.Dispose()
    End Sub

    <Fact>
    Public Sub DeviceReKeyMovesItsChildRows()
        Dim fde = Facility()
        Exec("INSERT INTO DEVICE (CO, FACID, AB, DIS, YEAR, DEV) VALUES (19, 1, 'SC', 'SC', 2019, 5)")
        Exec("INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        Exec("INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432)")
        fde.UpdateDeviceandChildRecKeys(5, 7)
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM PROCESS WHERE DEV=5") + Scalar("SELECT COUNT(*) FROM EMISSION WHERE DEV=5")))
        Assert.Equal(3L, CLng(Scalar("SELECT COUNT(*) FROM DEVICE WHERE DEV=7") + Scalar("SELECT COUNT(*) FROM PROCESS WHERE DEV=7") + Scalar("SELECT COUNT(*) FROM EMISSION WHERE DEV=7")))
    End Sub

    <Fact>
    Public Sub ProcessDeleteRemovesItsEmissionsAndRateUpdatesAnnualEmissions()
        Facility()
        Exec("INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 2911, 10200401, 200)")
        Exec("INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, SIC, SCC, PR) VALUES (19, 1, 'SC', 'SC', 2019, 5, 2, 2911, 10200401, 1)")
        Exec("INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMFACT) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 0.5)")
        Exec("INSERT INTO EXCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432)")
        Dim ps As New EID.fdeProcessSub
        ps.SetAlphaRecord("1", "19", "SC", "SC", "2019", "5", "1")
        ps.Show()
        ' A toxic pollutant: EMS = EMFACT x PR.
        Answering(Sub() ps.UpdateAllEmissionsWithProcessRateToolStripMenuItem.PerformClick())
        Assert.Equal(100.0, CDbl(Scalar("SELECT EMS FROM EMISSION WHERE " & Keys & " AND DEV=5")))
        Answering(Sub() ps.DeleteProcess(5, 1))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM PROCESS WHERE PROID=1") + Scalar("SELECT COUNT(*) FROM EMISSION") + Scalar("SELECT COUNT(*) FROM EXCESS")))
        ps.Dispose()
    End Sub

    <Fact>
    Public Sub ToxicsPanelListsAndSavesToxicEmissions()
        Facility()
        Exec("INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, TempName, TempCategory, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 'Benzene', 'Toxics', 1)")
        Exec("INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, TempName, TempCategory, EMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 42101, 'CO', 'Criteria', 1)")
        Dim tox As New EID.fdeEmissionsToxics
        tox.Show()
        Assert.Equal(1, EID.fdeEmissionsToxics.SourceEMISSION.Count)
        EID.fdeEmissionsToxics.SourceEMISSION.Current("EMS") = 2.5
        Assert.True(tox.CheckIfRecordsChanged())
        tox.SaveEMISSIONData()
        Assert.Equal(2.5, CDbl(Scalar("SELECT EMS FROM EMISSION WHERE POL=71432")))
        Dim all As New EID.fdeEmissionsAll
        all.Show()
        Assert.Equal(2, EID.fdeEmissionsAll.SourceEMISSION.Count)
        tox.Close() : all.Close()
    End Sub

    <Fact>
    Public Sub SupplementalRecordIsAdded()
        Facility()
        Dim sup As New EID.fdeSupplementalSub
        sup.SetAlphaRecord("1", "19", "SC", "SC", "2019", "")
        sup.Show()
        Dim ns As New EID.fdeNewSupRecord
        ns.SetAlphaRecord("1", "19", "SC", "SC", "2019")
        ns.SetForm(True)
        ns.Show()
        ns.TextBox1.Text = "71432"
        ns.Button1.PerformClick()
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM S_UP WHERE " & Keys & " AND POL=71432")))
        sup.Dispose()
    End Sub

    <Fact>
    Public Sub PriorityScoresFollowTheScreeningFormulas()
        Dim fde = Facility()
        Exec("INSERT INTO PROCESS (CO, FACID, AB, DIS, YEAR, DEV, PROID) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1)")
        Exec("INSERT INTO EMISSION (CO, FACID, AB, DIS, YEAR, DEV, PROID, POL, EMS, HRMAXEMS) VALUES (19, 1, 'SC', 'SC', 2019, 5, 1, 71432, 100, 1)")
        Using dt As New DataTable
            Dim cmd As Object = Command("SELECT * FROM FACILITY")
            dt.Load(cmd.ExecuteReader())
            cmd.Connection.Close()
            EID.FacDataEntry.SourceFAC.DataSource = dt
            Dim opf As New EID.OtherPriorityFactors
            opf.Show()
            opf.txtANNUALOPHOUR.Text = "4380"
            Assert.Equal(4380.0, CDbl(dt.Rows(0)("ANNUALOPHOUR")))
            opf.Close()
        End Using
        fde.chkEPP.Checked = True : fde.chkDPA.Checked = False : fde.chkSchema.Checked = False : fde.chkMPathway.Checked = False
        Assert.False(fde.LoadTempFacTable())
        Assert.False(fde.CalculateScores())
        ' Proximity 300 m gives 0.04. Benzene: cancer 100 x 2.9E-05 x 0.04 x 7700; acute 1 / 27 x 0.04 x
        ' 1500; chronic 100 / 8760 / 3 x 0.04 x 150. The total is the larger of cancer and non-cancer.
        Assert.Equal(0.8932, CDbl(Scalar("SELECT CANCEREPP FROM EMISSION")), 4)
        Assert.Equal(2.2222, CDbl(Scalar("SELECT NONCANCEREPP FROM EMISSION")), 4)
        Assert.Equal("2.2222", fde.txtTS.Text)
        Dim byPol As New EID.PriScoreByPollutant
        byPol.Show()
        Assert.Equal(0.8932, CDbl(CType(byPol.DataGridView1.DataSource, DataTable).Rows(0)("Cancer EPP")), 4)
        byPol.Close()
    End Sub
End Class
