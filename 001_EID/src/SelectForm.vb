''' <summary>
''' A lookup dialog driven by two settings. FormTyp picks the table and query, and TrgtCntrl picks
''' which fields on which form receive the chosen row. The two are not checked against each other,
''' so the caller must pair them so that the column positions read in AddtoForm exist in the chosen
''' query.
''' </summary>
Public Class SelectForm
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Kept as an Integer rather than the enum, so bare numbers such as 27 in the Select statements
    ''' compare directly.
    ''' </summary>
    Private FormType As Integer
    ''' <summary>
    ''' Also an Integer, which lets Case 35 match even though no TrgtCntrl member has that value.
    ''' </summary>
    Private TargetCtrl As Integer
    ''' <summary>
    ''' Applied to the grid on Load. Only the list-page targets use more than the current row.
    ''' </summary>
    Private MultiSelect As Boolean
    ''' <summary>
    ''' When True, the dialog closes after a transfer that completed without an exception.
    ''' </summary>
    Private ClsAuto As Boolean
    ''' <summary>
    ''' Set only for the two bridge types, where it holds the code passed as FormTitle.
    ''' </summary>
    Private SearchVar As String

    ''' <summary>
    ''' Values are compared as integers and are not contiguous: PollutantUser is 29 and PRUnits is
    ''' 60. Changing a value changes which query a caller gets.
    ''' </summary>
    Public Enum FormTyp
        FacilityList = 1
        PollutantList = 2
        ReceptorList = 3
        COABDIS = 4
        SIC = 5
        NAICS = 6
        NAICS2SIC = 7
        SIC2NAICS = 8
        LOCMETHOD = 9
        SCC = 10
        HPDY = 11
        DPWK = 12
        DEFPRORIG = 13
        CNTLDEV = 14
        PollutantToxics = 15
        PollutantCriteria = 16
        PollutantUser = 29
        DEFISDEFAULT = 17
        EQSIZEUNIT = 18
        EQSIZETYPE = 19
        RELEASEID = 20
        DEFREASCH = 21
        DEFEMORIG = 22
        DEFMETH = 23
        DEFEXTYPE = 24
        EIC = 25
        UDFRACTION = 26
        AreawideList = 28
        DEFSRCTYP = 30
        PRUnits = 60
    End Enum

    ''' <summary>
    ''' Each value selects one branch in AddtoForm. The numbers are not contiguous, and 35 is
    ''' handled by a bare Case with no name here.
    ''' </summary>
    Public Enum TrgtCntrl
        'types for use in Filter Forms
        FacilityFilterCOABDIS = 1
        AreawideFilterCOABDIS = 2
        ReceptorFilterCOABDIS = 3
        'types for use in List Page
        ListPageFAC = 4
        ListPagePOL = 5
        ListPageREC = 6
        'types for use in Facility Data Entry, for quality assurance report
        SingleFacilityForQAReport = 7
        'types for use in FDE Change Settings form
        fdeSettingsCOABDIS = 8
        'types for use in Facility Buildings
        SingleFacility = 9
        fdeFacIDSIC = 10
        fdeFacIDNAICS = 11
        fdeNewFacRecordCOABDIS = 12
        fdeFacAddressLocationLocMeth = 13
        fdeNewSUPRecord = 14
        facByCOABDIS = 15
        setOriginToFac = 16
        setOriginToRecep = 17
        'types for use in FDE new and modified pollutant lists (search pollutants)
        SinglePollutant = 18
        'for use with fdeNewEmissionRecord for setting EIC code
        fdeNewEmissionRecord = 25
        'types for use in Area Data Entry Change Settings form
        adeSettingsCOABDIS = 26
        'types for use in Receptor Data Entry Change Settings form
        rdeSettingsCOABDIS = 27
        'types for use in Receptor Data Entry New Record form
        rdeNewRecordCOABDIS = 28
        'types for use in Area Data Entry New Record form
        adeNewRecordCOABDIS = 29
        'type for use in Receptor Data Entry
        rdeReceptorLocMeth = 30
        rdeReceptorLocMethSub = 31
        'types for fdeRelease_New form
        fdeReleaseLocMeth = 32
        fdeReleaseLocMethSub = 33
        fdeReleaseDefaultParams = 34
        ''' <summary>
        ''' Numbered 111, outside the run of release values around it.
        ''' </summary>
        fdeReleaseSRCTYP = 111
        'types for fdeDevice_New form
        fdeDeviceEQSIZEUNIT = 36
        fdeDeviceEQSIZEUNITSub = 37
        fdeDeviceEQSIZETYPE = 38
        fdeDeviceEQSIZETYPESub = 39
        'types for fdeProcess_New form
        fdeProcessRID = 40
        fdeProcessRIDSub = 41
        fdeProcessNAICS = 42
        fdeProcessNAICSSub = 43
        fdeProcessSIC = 44
        fdeProcessSICSub = 45
        fdeProcessSCC = 46
        fdeProcessSCCSub = 47
        fdeProcessHPDY = 48
        fdeProcessHPDYSub = 49
        fdeProcessDPWK = 50
        fdeProcessDPWKSub = 51
        fdeProcessIsDefault = 52
        fdeProcessIsDefaultSub = 53
        fdeProcessPRORIG = 54
        fdeProcessPRORIGSub = 55
        fdeProcessPRUN = 110
        'types for adeProcess_New form
        adeProcessHPDY = 56
        adeProcessHPDYSub = 57
        adeProcessDPWK = 58
        adeProcessDPWKSub = 59
        'types for fdeEmissions_Toxics_New form
        fdeEmsToxicsCNTL1 = 60
        fdeEmsToxicsCNTL2 = 61
        fdeEmsToxicsVEMS = 62
        fdeEmsToxicsEOrig = 63
        fdeEmsToxicsECalc = 64
        fdeEmsToxicsCNTL1Sub = 65
        fdeEmsToxicsCNTL2Sub = 66
        fdeEmsToxicsVEMSSub = 67
        fdeEmsToxicsEOrigSub = 68
        fdeEmsToxicsECalcSub = 69
        fdeEmsCriteriaCNTL1 = 70
        fdeEmsCriteriaCNTL2 = 71
        fdeEmsCriteriaVEMS = 72
        fdeEmsCriteriaEOrig = 73
        fdeEmsCriteriaECalc = 74
        fdeEmsCriteriaCNTL1Sub = 75
        fdeEmsCriteriaCNTL2Sub = 76
        fdeEmsCriteriaVEMSSub = 77
        fdeEmsCriteriaEOrigSub = 78
        fdeEmsCriteriaECalcSub = 79
        fdeExcess = 80
        'types for adeEmissions_New form
        adeEmsVEMS = 81
        adeEmsECalc = 82
        adeEmsVEMSSub = 83
        adeEmsECalcSub = 84
        'types for fdeBLDGPROPISDEFAULT_New form
        fdeBLDGPROPISDEFAULT = 85
        'type for fdeChangeKeysByFACByFSIC_New and fdeChangeKeysByFACByPROID_New forms
        fdeChangeKeysAllCOABDIS = 86
        'type for adeNewRecord form
        adeEIC = 87
        'type for new pollutant in adeNewEmission form
        adeNewEmissionPol = 88
        'types for use in form FDE.UDEF_Criteria_New
        fdeUDEFCriteria = 89
        fdeUDEFCriteriaSub = 90
        fdeUDEFToxicsSub = 92
        'types for use in form FDE.UDFRACTION_Criteria_New
        fdeUDFracCriteria = 93
        fdeUDFracCriteriaSub = 94
        'facility & SIC select for the quality assurance report on facilities
        fdeFacReportSIC = 95
        'for new facility FSIC selection
        fdeNewFacRecordFSIC = 96
        'for new facility record SCC code selection
        fdeNewProcessRecordSCC = 97
        'types for use in receptor Data Entry Import KML form 
        rdeKMLImport = 98
        'type for use in receptor Data Entry Import KML File form (rdeKMLImport2 uses the one above)
        rdeKMLImportFile = 112
        'types for use in EXPORT_via_HARP_ver_2011
        ExportViaHARPDBFAC = 99
        ExportViaHARPDBArea = 100
        ExportViaHARPDBREC = 101
        ExportViaHARPSingleFac = 102
        ExportViaHARPSingleAREA = 103
        ExportViaTRAFAC = 104
        ExportViaTRAArea = 105
        ExportViaTRAREC = 106
        ExportViaTRASingleFac = 107
        ExportViaTRACSingleAREA = 108
        SingleFacilityForPrioritization = 109
    End Enum

    ''' <summary>
    ''' Must be called before the form is shown. Load reads FormType to fill the grid and
    ''' MultiSelect to set the grid. For the two bridge types, FormTitle doubles as the code to look
    ''' up and is not only the caption.
    ''' </summary>
    Public Sub FormSettings(TargetControl As TrgtCntrl, Form_Type As FormTyp, FormTitle As String, ButtonText As String, Multi_Select As Boolean, AutoCls As Boolean)
        TargetCtrl = TargetControl
        FormType = Form_Type
        Me.Text = FormTitle
        'for using the search bar and black list
        Select Case FormType
            Case FormTyp.NAICS2SIC
                SearchVar = FormTitle
                Me.Text = "NAICS to SIC Bridge Table for " & FormTitle
                ' The code is shown in the search box for reference only. The toolstrip is
                ' disabled, so neither search nor Show All Records can replace the bridge rows.
                ToolStripTextBox1.Text = FormTitle
                'disable toolstrip as is not needed
                ToolStrip1.Enabled = False
            Case FormTyp.SIC2NAICS
                SearchVar = FormTitle
                Me.Text = "SIC to NAICS Bridge Table for " & FormTitle
                ToolStripTextBox1.Text = FormTitle
                'disable toolstrip as is not needed
                ToolStrip1.Enabled = False
        End Select
        Button2.Text = ButtonText
        MultiSelect = Multi_Select
        ClsAuto = AutoCls
    End Sub

    Private Sub AddParameters(ADPT As OleDb.OleDbDataAdapter, ParamArray Values() As Object)
        For Each Value As Object In Values
            ' OLE DB binds parameters by position, not by name, so the "?" name is ignored. The
            ' order of Values must be the order of the placeholders in the SQL text, and the count
            ' must match.
            ADPT.SelectCommand.Parameters.AddWithValue("?", Value)
        Next
    End Sub

    ''' <summary>
    ''' Each case opens its own connection, fills a new DataTable and binds it through a new
    ''' BindingSource, so earlier results are replaced. Nothing here catches exceptions: a missing
    ''' file or wrong database password propagates to Load or the Show All click. A FormType with no
    ''' case leaves the grid as it was and only refreshes the count.
    ''' </summary>
    Public Sub GetAllRecords()
        DataGridView1.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        DataGridView1.RowHeadersVisible = False
        Dim DT = New DataTable
        Dim SQL As String = ""
        Dim CONN As OleDb.OleDbConnection = New OleDb.OleDbConnection("")
        Dim ADPT As OleDb.OleDbDataAdapter
        Dim SOURCE = New BindingSource
        Dim ConnUD As New OleDb.OleDbConnection("")
        Dim ConnDB As New OleDb.OleDbConnection("")
        DataGridView1.SuspendLayout()
        Select Case FormType
            Case FormTyp.FacilityList
                ' CDatabase holds the facility, receptor, stack and process tables.
                ' CCEIDARSUtilityTables holds the code lists.
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                ' IIF turns a null name into an empty string, so the grid and the joined record
                ' strings in AddtoForm carry "" rather than null.
                SQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, " &
                    "AB AS [Air Basin], DIS as District, Year " &
                    "FROM FACILITY " &
                    "WHERE FACID <> 0"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantList
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                ' HealthTable is spliced into the text as a table name because identifiers cannot
                ' be passed as parameters. It must name a table in the health database that has
                ' POL and every health column listed here.
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT, " & GlobalVariables.HealthTable & " " &
                    "WHERE (POLLUTANT.TOXAPPEN='A-I'OR POLLUTANT.TOXAPPEN='A-II'OR POLLUTANT.TOXAPPEN='A-III'OR POLLUTANT.TOXAPPEN='CRIT') " &
                    "AND POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL"
                ' The adapter runs on ConnDB, the health database. POLLUTANT is read from the
                ' utility database through the bracketed file path in the FROM clause, so that
                ' file must be reachable from the health connection. Fill opens ConnDB itself when
                ' it is closed and closes it again afterwards.
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                Try
                    ADPT.Fill(DT)
                Finally
                    ConnUD.Close()
                End Try
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.ReceptorList
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT RECID AS [Receptor ID], CO AS County, " &
                    "AB AS [Air Basin], DIS AS District, " &
                    "RECGROUP AS [Receptor Group], RECNAME AS [Receptor Name] " &
                    "FROM RECEP"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.COABDIS
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT CO AS County, CON AS [County Name], " &
                    "AB AS [Air Basin], ABN AS [Air Basin Name], " &
                    "DIS AS District, DISN AS [District Name] " &
                    "FROM COABDIS " &
                    "ORDER BY CO"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.SIC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT SIC.SIC, SIC.SICN, SIC.SIC2N, SIC.SIC3N, SIC.SIC4N " &
                    "FROM SIC " &
                    "WHERE (((SIC.SIC)<10000) AND ((SIC.DELSIC) Is Null)) " &
                    "ORDER BY SIC.SIC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.NAICS
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                ' With SELECT *, grid columns follow the table's field order. Targets that read
                ' column 0 rely on NAICS being the first field.
                SQL = "SELECT * " &
                    "FROM NAICS " &
                    "ORDER BY NAICS"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.NAICS2SIC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT E97B1.SIC, E97B1.NAICS, E97B1.TEXT " &
                    "FROM E97B1 " &
                    "WHERE (((E97B1.SIC) IS NOT NULL) AND ((E97B1.NAICS)=?))"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' Concatenating with "" turns a Nothing SearchVar into an empty string, so the
                ' parameter is always a string.
                AddParameters(ADPT, SearchVar & "")
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.SIC2NAICS
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT E97B2.NAICS, E97B2.SIC, E97B2.TEXT " &
                    "FROM E97B2 " &
                    "WHERE (((E97B2.NAICS) IS NOT NULL) AND ((E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=? OR (E97B2.SIC)=?))"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, "B" & SearchVar, "C" & SearchVar, "D" & SearchVar, "E" & SearchVar, "F" & SearchVar, "G" & SearchVar, "H" & SearchVar, "I" & SearchVar)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.LOCMETHOD
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT DEFLOCATION.LOC_METH AS Method, DEFLOCATION.LOC_METHN as Description " &
                    "FROM DEFLOCATION"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.SCC
                DataGridView1.RowHeadersVisible = False
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL += "SELECT SCC.SCC, SCC.SCC1N, SCC.SCC3N, SCC.SCC6N, SCC.SCC8N " &
                    "FROM SCC" &
                    " ORDER BY SCC.SCC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.HPDY
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                ' SELECT * again: column 0 is whatever field comes first in DEFHPDY, and that is
                ' what the HPDY targets copy.
                SQL = "SELECT * " &
                    "FROM DEFHPDY " &
                    "ORDER BY HPDY"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DPWK
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFDPWK " &
                    "ORDER BY DPWK"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFPRORIG
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFPRORIG " &
                    "ORDER BY PRORIG"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.CNTLDEV
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM CNTLDEV " &
                    "ORDER BY CNTL"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantToxics
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL_8HR, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT LEFT JOIN " & GlobalVariables.HealthTable & " ON POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL " &
                    "WHERE (POLLUTANT.POL_TYPE='T')"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.PollutantCriteria
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL_8HR, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT LEFT JOIN " & GlobalVariables.HealthTable & " ON POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL " &
                    "WHERE POLLUTANT.POL_TYPE='C'"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.DEFISDEFAULT
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT DEFISDEFAULT.ISDEFAULTN AS Description, DEFISDEFAULT.ISDEFAULT as Code " &
                    "FROM DEFISDEFAULT"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EQSIZEUNIT
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT EQSIZEUNIT.EQUNITC, EQSIZEUNIT.EQUNITS " &
                    "FROM EQSIZEUNIT"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EQSIZETYPE
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT EQTYPE.EQTYPEC, EQTYPE.EQTYPE " &
                    "FROM EQTYPE"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.RELEASEID
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT STACK.STK, STACK.STACKNAME"
                SQL += " FROM STACK"
                ' The placeholder order is CO, FACID, AB, DIS, YEAR, which is why the text boxes
                ' are passed as 3, 1, 4, 5, 6 and not in numeric order. The release list depends
                ' on the facility data entry form holding the current facility's keys when this
                ' runs.
                SQL += " WHERE(((STACK.CO) = ?) And ((STACK.FACID) = ?) And ((STACK.AB) = ?) And ((STACK.DIS) = ?) And ((STACK.YEAR) = ?))"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, GlobalForms.FDEFacDataEntry.TextBox3.Text, GlobalForms.FDEFacDataEntry.TextBox1.Text, GlobalForms.FDEFacDataEntry.TextBox4.Text, GlobalForms.FDEFacDataEntry.TextBox5.Text, GlobalForms.FDEFacDataEntry.TextBox6.Text)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFREASCH
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFREASCH " &
                    "ORDER BY REASCH"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFEMORIG
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFEMORIG " &
                    "ORDER BY EMORIG"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFMETH
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFMETH " &
                    "ORDER BY METH"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFEXTYPE
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFEXTYPE " &
                    "ORDER BY EXTYPE"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EIC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM EIC " &
                    "ORDER BY EIC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.UDFRACTION
                ' The fraction table is read from UDDatabase, not from the utility tables.
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.UDDatabase & "")
                CONN.Open()
                SQL = "SELECT SCC, YEAR, FRPM2_5, FRPM10, FROG, FRVOC " &
                    "FROM FRACTION " &
                    "ORDER BY SCC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.AreawideList
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT PROID AS [EIC], CO AS County, " &
                    "AB AS [Air Basin], DIS as District, Year " &
                    "FROM PROCESS " &
                    "WHERE FACID = 0 AND DEV = 0"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantUser
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL_8HR, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT LEFT JOIN " & GlobalVariables.HealthTable & " ON POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL " &
                    "WHERE (POLLUTANT.POL_TYPE<>'C' AND POLLUTANT.POL_TYPE<>'T')"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.DEFSRCTYP
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT SRCTYP, DESCRIPTION, CATEGORY FROM DEFSRCTYP " &
                    "ORDER BY SRCTYP"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PRUnits
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFPRUN " &
                    "ORDER BY PRUNITS"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.NAICS2SIC, FormTyp.SIC2NAICS, 27
        End Select
        RowCount()
        DataGridView1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Runs the same per-type query as GetAllRecords with a keyword filter added. It reads the
    ''' search box at call time and replaces the grid's data source. Like GetAllRecords it does not
    ''' catch database errors.
    ''' </summary>
    Public Sub SearchDatabase()
        DataGridView1.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        DataGridView1.RowHeadersVisible = False
        Dim DT As New DataTable
        Dim SQL As String = ""
        Dim CONN As New OleDb.OleDbConnection("")
        Dim ADPT As OleDb.OleDbDataAdapter
        Dim SOURCE As New BindingSource
        Dim ConnUD As New OleDb.OleDbConnection("")
        Dim ConnDB As New OleDb.OleDbConnection("")
        Dim SearchText As String = ToolStripTextBox1.Text
        ' SearchLike wraps the text in %, which is the wildcard under the Jet OLE DB provider, so
        ' it matches anywhere in a value. SearchText is passed bare, so LIKE against it matches
        ' only the whole value unless the user types % or _ themselves. With an empty box
        ' SearchLike is "%%", which matches every non-null value, while a bare empty SearchText
        ' matches only empty strings.
        Dim SearchLike As String = "%" & ToolStripTextBox1.Text & "%"
        DataGridView1.SuspendLayout()
        Select Case FormType
            Case FormTyp.FacilityList
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, " &
                    "AB AS [Air Basin], DIS as District, Year " &
                    "FROM FACILITY " &
                    "WHERE FACID <> 0 " &
                    "AND (FACID LIKE ? OR FNAME LIKE ? " &
                    "OR CO LIKE ? " &
                    "OR AB LIKE ? " &
                    "OR DIS LIKE ? " &
                    "OR YEAR LIKE ?)"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' FACID and FNAME are contains-matches; CO, AB, DIS and YEAR must equal the typed
                ' text. Typing 19 finds facilities whose ID or name contains 19, plus those whose
                ' county, basin, district or year is exactly 19.
                AddParameters(ADPT, SearchLike, SearchLike, SearchText, SearchText, SearchText, SearchText)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantList
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT, " & GlobalVariables.HealthTable & " " &
                    "WHERE (POLLUTANT.TOXAPPEN='A-I'OR POLLUTANT.TOXAPPEN='A-II'OR POLLUTANT.TOXAPPEN='A-III'OR POLLUTANT.TOXAPPEN='CRIT') " &
                    "AND POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL " &
                    "AND (POLLUTANT.POL LIKE ? OR POLLUTANT.POLN LIKE ? " &
                    "OR POLLUTANT.POLABBREV LIKE ? OR POLLUTANT.TOXAPPEN LIKE ?)"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                ' The ID, name and abbreviation use contains-matches, but TOXAPPEN must equal the
                ' text. Typing A-I therefore finds A-I rows without also pulling in A-II and
                ' A-III, which a contains-match on A-I would include.
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchText)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.PollutantCriteria
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL_8HR, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT LEFT JOIN " & GlobalVariables.HealthTable & " ON POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL  " &
                    "WHERE POLLUTANT.TOXAPPEN='CRIT' " &
                    "AND (POLLUTANT.POL LIKE ? OR POLLUTANT.POLN LIKE ? " &
                    "OR POLLUTANT.POLABBREV LIKE ? OR POLLUTANT.TOXAPPEN LIKE ?)"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchText)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.ReceptorList
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT RECID AS [Receptor ID], CO AS County, " &
                    "AB AS [Air Basin], DIS AS District, " &
                    "RECGROUP AS [Receptor Group], RECNAME AS [Receptor Name] " &
                    "FROM RECEP " &
                    "WHERE RECID LIKE ?" &
                    " OR CO LIKE ?" &
                    " OR AB LIKE ?" &
                    " OR DIS LIKE ?" &
                    " OR RECGROUP LIKE ?" &
                    " OR RECNAME LIKE ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' RECID, RECGROUP and RECNAME are contains-matches, while CO, AB and DIS must
                ' match exactly. There is no base condition, so any one match lists the receptor.
                AddParameters(ADPT, SearchLike, SearchText, SearchText, SearchText, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.COABDIS
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT CO AS County, CON AS [County Name], " &
                    "AB AS [Air Basin], ABN AS [Air Basin Name], " &
                    "DIS AS District, DISN AS [District Name] " &
                    "FROM COABDIS " &
                    "WHERE CO LIKE ?" &
                    " OR CON LIKE ?" &
                    " OR AB LIKE ?" &
                    " OR ABN LIKE ?" &
                    " OR DIS LIKE ?" &
                    " OR DISN LIKE ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' Codes must match exactly while names are contains-matches. Typing 19 finds
                ' county code 19 only, but any county, basin or district name containing 19.
                AddParameters(ADPT, SearchText, SearchLike, SearchText, SearchLike, SearchText, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.SIC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT SIC.SIC, SIC.SICN, SIC.SIC2N, SIC.SIC3N, SIC.SIC4N"
                SQL += " FROM SIC"
                SQL += " WHERE (((SIC.SIC)<10000) AND ((SIC.DELSIC) Is Null)) AND ((SIC.SIC) Like ?" &
                      " OR (SIC.SICN) Like ?" &
                      " OR (SIC.SIC2N) Like ?" &
                      " OR (SIC.SIC3N) Like ?" &
                      " OR (SIC.SIC4N) Like ?)"
                SQL += " ORDER BY SIC.SIC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' All five columns are contains-matches, still limited to codes below 10000.
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.NAICS
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT *"
                SQL += " FROM NAICS"
                SQL += " WHERE (NAICS.NAICS) Like ?" &
                    " OR (NAICS.NAICSN) Like ? " &
                    " OR (NAICS.NAICS3N) Like ?" &
                    " OR (NAICS.NAICS4N) Like ? " &
                    " OR (NAICS.NAICS5N) Like ?"
                SQL += " ORDER BY NAICS.NAICS"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.LOCMETHOD
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT DEFLOCATION.LOC_METH AS Method, DEFLOCATION.LOC_METHN as Description"
                SQL += " FROM DEFLOCATION"
                SQL += " WHERE (DEFLOCATION.LOC_METH) Like ?" &
                      " OR (DEFLOCATION.LOC_METHN) Like ?"
                SQL += " ORDER BY DEFLOCATION.LOC_METH"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.SCC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT SCC.SCC, SCC.SCC1N, SCC.SCC3N, SCC.SCC6N, SCC.SCC8N " &
                    "FROM SCC " &
                    "WHERE (SCC.SCC) Like ?" &
                    " OR (SCC.SCC1N) Like ?" &
                    " OR (SCC.SCC3N) Like ?" &
                    " OR (SCC.SCC6N) Like ?" &
                    " OR (SCC.SCC8N) Like ?" &
                    " ORDER BY SCC.SCC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.HPDY
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                ' Single-column searches drop rows whose searched column is null, even with an
                ' empty box. An empty search can therefore return fewer rows than Show All
                ' Records.
                SQL = "SELECT * " &
                    "FROM DEFHPDY " &
                    "WHERE (DEFHPDY.HPDYN) Like ?" &
                    " ORDER BY HPDY"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DPWK
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFDPWK " &
                    "WHERE (DEFDPWK.DPWKN) Like ? " &
                    "ORDER BY DPWK"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFPRORIG
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFPRORIG"
                SQL += " WHERE (DEFPRORIG.PRORIGN) Like ?"
                SQL += " ORDER BY PRORIG"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.CNTLDEV
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM CNTLDEV"
                SQL += " WHERE (CNTLDEV.CNTLN) Like ?"
                SQL += " ORDER BY CNTL"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantToxics
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], " &
                    "POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], " & GlobalVariables.HealthTable & ".INHALATIONCANCERURF, " & GlobalVariables.HealthTable & ".INHALATIONCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ORALCANCERSLOPEFACTOR, " & GlobalVariables.HealthTable & ".ACUTEREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL, " & GlobalVariables.HealthTable & ".ORALCHRONICREL, " & GlobalVariables.HealthTable & ".INHALATIONCHRONICREL_8HR, " & GlobalVariables.HealthTable & ".ISMULTIPATHWAY " &
                    "FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT LEFT JOIN " & GlobalVariables.HealthTable & " ON POLLUTANT.POL=" & GlobalVariables.HealthTable & ".POL " &
                    "WHERE (POLLUTANT.TOXAPPEN='A-I'OR POLLUTANT.TOXAPPEN='A-II'OR POLLUTANT.TOXAPPEN='A-III') " &
                    "AND (POLLUTANT.POL LIKE ? OR POLLUTANT.POLN LIKE ? " &
                    "OR POLLUTANT.POLABBREV LIKE ? OR POLLUTANT.TOXAPPEN LIKE ?)"
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnDB)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchText)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.DEFISDEFAULT
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT DEFISDEFAULT.ISDEFAULTN AS Description, DEFISDEFAULT.ISDEFAULT as CODE " &
                    "FROM DEFISDEFAULT"
                SQL += " WHERE (DEFISDEFAULT.ISDEFAULTN) Like ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EQSIZEUNIT
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT EQSIZEUNIT.EQUNITC, EQSIZEUNIT.EQUNITS " &
                    "FROM EQSIZEUNIT"
                SQL += " WHERE (EQSIZEUNIT.EQUNITS) Like ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EQSIZETYPE
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT EQTYPE.EQTYPEC, EQTYPE.EQTYPE " &
                    "FROM EQTYPE"
                SQL += " WHERE (EQTYPE.EQTYPE) Like ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.RELEASEID
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT STACK.STK, STACK.STACKNAME"
                SQL += " FROM STACK"
                SQL += " WHERE(((STACK.CO) = ?) And ((STACK.FACID) = ?) And ((STACK.AB) = ?) And ((STACK.DIS) = ?) And ((STACK.YEAR) = ?))"
                SQL += " AND (STACK.STACKNAME) Like ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                ' Same five key values in the same order as Show All, with the name pattern sixth
                ' to match the added LIKE.
                AddParameters(ADPT, GlobalForms.FDEFacDataEntry.TextBox3.Text, GlobalForms.FDEFacDataEntry.TextBox1.Text, GlobalForms.FDEFacDataEntry.TextBox4.Text, GlobalForms.FDEFacDataEntry.TextBox5.Text, GlobalForms.FDEFacDataEntry.TextBox6.Text, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFREASCH
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFREASCH"
                SQL += " WHERE (DEFREASCH.REASCHN) Like ?"
                SQL += " ORDER BY REASCH"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFEMORIG
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFEMORIG"
                SQL += " WHERE (DEFEMORIG.EMORIGN) Like ?"
                SQL += " ORDER BY EMORIG"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFMETH
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFMETH " &
                    "WHERE (DEFMETH.METHN) Like ? " &
                    "ORDER BY METH"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.DEFEXTYPE
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFEXTYPE"
                SQL += " WHERE (DEFEXTYPE.EXTYPEN) Like ?"
                SQL += " ORDER BY EXTYPE"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.EIC
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                ' The search names the EIC columns explicitly, while Show All uses SELECT *.
                ' Column 0 is EIC here, but under Show All it depends on the table's field order.
                SQL = "SELECT EIC.EIC, EIC.EICSUMN, EIC.EICSOUN, EIC.EICMATN, EIC.EICSUBN"
                SQL += " FROM EIC"
                SQL += " WHERE (EIC.EIC) Like ? OR (EIC.EICSUMN) Like ? OR (EIC.EICSOUN) Like ? OR (EIC.EICMATN) Like ? OR (EIC.EICSUBN) Like ?"
                SQL += " ORDER BY EIC.EIC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.UDFRACTION
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.UDDatabase & "")
                CONN.Open()
                SQL = "SELECT SCC, YEAR, FRPM2_5, FRPM10, FROG, FRVOC " &
                    "FROM FRACTION"
                SQL += " WHERE (FRACTION.SCC) Like ?"
                SQL += " ORDER BY SCC"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.AreawideList
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                CONN.Open()
                SQL = "SELECT PROID AS [EIC], CO AS County, " &
                    "AB AS [Air Basin], DIS as District, Year " &
                    "FROM PROCESS"
                ' Only PROID is searched; county, basin, district and year are not.
                SQL += " WHERE FACID = 0 AND DEV = 0 AND PROCESS.PROID LIKE ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PollutantUser
                ConnUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.UDDatabase & "")
                ConnDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.HealthDatabase & ";Jet OLEDB:Database Password=" & GlobalVariables.HDBPassword & ";")
                ConnUD.Open()
                SQL = "SELECT POLLUTANT.POL AS [Pollutant ID], POLLUTANT.POLN as [Pollutant Name], POLLUTANT.POLABBREV AS [Abbrevated Name], POLLUTANT.TOXAPPEN as [Reg Appendix List], health.INHALATIONCANCERURF, health.INHALATIONCANCERSLOPEFACTOR, health.ORALCANCERSLOPEFACTOR, health.ACUTEREL, health.INHALATIONCHRONICREL, health.ORALCHRONICREL, health.INHALATIONCHRONICREL_8HR, health.ISMULTIPATHWAY FROM POLLUTANT LEFT JOIN health ON POLLUTANT.POL=health.POL WHERE (POLLUTANT.POL LIKE ? OR POLLUTANT.POLN LIKE ? " &
                    "OR POLLUTANT.POLABBREV LIKE ? OR POLLUTANT.TOXAPPEN LIKE ?)"
                ' This search reads POLLUTANT and health from UDDatabase through ConnUD. Its rows
                ' come from a different source than Show All Records for this type.
                ADPT = New OleDb.OleDbDataAdapter(SQL, ConnUD)
                AddParameters(ADPT, SearchLike, SearchLike, SearchLike, SearchText)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                ConnUD.Close()
                ConnDB.Close()
            Case FormTyp.DEFSRCTYP
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT SRCTYP, DESCRIPTION, CATEGORY FROM DEFSRCTYP"
                SQL += " WHERE DEFSRCTYP.DESCRIPTION LIKE ? OR DEFSRCTYP.CATEGORY LIKE ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            Case FormTyp.PRUnits
                CONN = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                CONN.Open()
                SQL = "SELECT * " &
                    "FROM DEFPRUN "
                SQL += " WHERE (DEFPRUN.PRPUN) Like ?"
                ADPT = New OleDb.OleDbDataAdapter(SQL, CONN)
                AddParameters(ADPT, SearchLike)
                ADPT.Fill(DT)
                SOURCE.DataSource = DT
                DataGridView1.ResumeLayout()
                DataGridView1.DataSource = SOURCE
                CONN.Close()
            ' The bridge types have no search. The grid keeps its rows and only the record count
            ' is refreshed.
            Case FormTyp.NAICS2SIC, FormTyp.SIC2NAICS, 27
                'do nothing with search text
        End Select
        RowCount()
        DataGridView1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' AllowUserToAddRows is False, so RowCount has no blank new-row line and equals the number of
    ''' bound records.
    ''' </summary>
    Public Sub RowCount()
        StatusLabel1.Text = "Number of Records: " & DataGridView1.RowCount
    End Sub

    ''' <summary>
    ''' KeyDown runs the search on Enter for SCC, NAICS and SIC. For every other form type the
    ''' instant search runs from TextChanged, after the key has changed the text, so keys that do
    ''' not edit the text, such as arrows and Shift, run no query.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        Dim blacklist As Boolean = False
        ' For SCC, NAICS and SIC the query runs only when Enter is pressed. Any other form type
        ' searches from TextChanged whenever the text changes.
        If FormType = FormTyp.SCC Or FormType = FormTyp.NAICS Or FormType = FormTyp.SIC Then
            blacklist = True
        End If
        If blacklist = False Then
            ' TextChanged runs the search once the typed key has changed the text.
        Else
            If e.KeyCode = Keys.Enter Then
                SearchDatabase()
            End If
        End If

    End Sub

    Private Sub ToolStripTextBox1_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBox1.TextChanged
        If Not (FormType = FormTyp.SCC Or FormType = FormTyp.NAICS Or FormType = FormTyp.SIC) Then
            SearchDatabase()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        GetAllRecords()
    End Sub

    ''' <summary>
    ''' The button text comes from FormSettings; the action is always AddtoForm.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AddtoForm()
    End Sub

    Public Sub AddtoForm()
        ' Every branch copies values by column position, so the caller must pair each TrgtCntrl
        ' with the FormTyp whose SELECT puts the expected value at that index. Any exception is
        ' swallowed here, such as no current row, a null cell assigned to Text, or an unavailable
        ' target form. Fields set before the failure keep their new values, later ones are not
        ' changed, and the dialog does not close.
        Try
            Select Case TargetCtrl
                Case TrgtCntrl.FacilityFilterCOABDIS
                    With DataGridView1
                        Dim i1 As Integer
                        ' CurrentRow is Nothing when the grid has no rows. The exception that
                        ' follows is caught below, so nothing is filled in.
                        i1 = DataGridView1.CurrentRow.Index
                        ' In the COABDIS query, columns 0, 2 and 4 are the county, air basin and
                        ' district codes, and the odd columns hold their names. Reordering that
                        ' SELECT shifts every COABDIS target in this method.
                        GlobalForms.FFacilityFilter.txtCO.Text = DataGridView1.Item(0, i1).Value
                        GlobalForms.FFacilityFilter.txtAB.Text = DataGridView1.Item(2, i1).Value
                        GlobalForms.FFacilityFilter.txtDIS.Text = DataGridView1.Item(4, i1).Value
                    End With
                Case TrgtCntrl.ReceptorFilterCOABDIS
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.RReceptorFilter.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.RReceptorFilter.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.RReceptorFilter.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.AreawideFilterCOABDIS
                    With DataGridView1
                        Dim i2 As Integer
                        i2 = DataGridView1.CurrentRow.Index
                        GlobalForms.AAreawideFilter.txtCO.Text = DataGridView1.Item(0, i2).Value
                        GlobalForms.AAreawideFilter.txtAB.Text = DataGridView1.Item(2, i2).Value
                        GlobalForms.AAreawideFilter.txtDIS.Text = DataGridView1.Item(4, i2).Value
                    End With
                Case TrgtCntrl.ListPageFAC
                    Dim A, AA As String
                    ' Walks SelectedRows from the last index down to 0 and calls AddNewRecord once
                    ' per row. Each record is the first six cells joined by "|", in FacilityList
                    ' order: ID|Name|County|Air Basin|District|Year. With MultiSelect off at most
                    ' one row is sent.
                    For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                        A = ""
                        A = DataGridView1.SelectedRows(i).Cells(0).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(1).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(2).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(3).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(4).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(5).Value
                        AA = A
                        GlobalForms.FLists.AddNewRecord(AA)
                    Next

                Case TrgtCntrl.ListPagePOL
                    Dim A, AA As String
                    ' Only the first three pollutant columns are sent, as ID|Name|Abbreviated
                    ' Name, for example 123|name|abbrev.
                    For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                        A = ""
                        A = DataGridView1.SelectedRows(i).Cells(0).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(1).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(2).Value
                        AA = A
                        GlobalForms.FLists.AddNewRecord(AA)
                    Next
                Case TrgtCntrl.ListPageREC
                    Dim A, AA As String
                    ' Sends the six ReceptorList columns as Receptor ID|County|Air
                    ' Basin|District|Receptor Group|Receptor Name.
                    For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                        A = ""
                        A = DataGridView1.SelectedRows(i).Cells(0).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(1).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(2).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(3).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(4).Value
                        A = A & "|" & DataGridView1.SelectedRows(i).Cells(5).Value
                        AA = A
                        GlobalForms.FLists.AddNewRecord(AA)
                    Next
                Case TrgtCntrl.SingleFacilityForQAReport
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        ' Joins the six FacilityList columns with "|". A row with ID 12 and year
                        ' 2020 gives 12|name|county|basin|district|2020, and the receiving form
                        ' splits on the same separator.
                        Dim FacRec As String = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value & "|" & .Item(5, i3).Value
                        GlobalForms.FQAReport.TextBox3.Text = FacRec
                    End With
                Case TrgtCntrl.fdeSettingsCOABDIS
                    With DataGridView1
                        Dim i4 As Integer
                        i4 = DataGridView1.CurrentRow.Index
                        GlobalForms.FDEFacSettings.txtCO.Text = DataGridView1.Item(0, i4).Value
                        GlobalForms.FDEFacSettings.txtAB.Text = DataGridView1.Item(2, i4).Value
                        GlobalForms.FDEFacSettings.txtDIS.Text = DataGridView1.Item(4, i4).Value
                    End With
                Case TrgtCntrl.SingleFacility
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    With DataGridView1
                        Dim FacRec As String = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value & "|" & .Item(5, i3).Value
                        GlobalForms.FEmissionReport.TextBox3.Text = FacRec
                    End With
                Case TrgtCntrl.fdeFacIDSIC
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    If FormType = FormTyp.NAICS2SIC Then
                        ' Mid(value, 2, 4) drops the first character and keeps up to the next
                        ' four, so a bridge value of B2911 becomes 2911. Every other form type
                        ' passes column 0 unchanged.
                        GlobalForms.FDEFacDataEntry.txtFSIC.Text = Mid(DataGridView1.Item(0, i3).Value, 2, 4)
                    Else
                        GlobalForms.FDEFacDataEntry.txtFSIC.Text = DataGridView1.Item(0, i3).Value
                    End If
                Case TrgtCntrl.fdeFacIDNAICS
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacDataEntry.txtFNAICS.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeNewFacRecordCOABDIS
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.FDENewRecord.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.FDENewRecord.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.FDENewRecord.txtDIS.Text = DataGridView1.Item(4, i3).Value

                    End With
                Case TrgtCntrl.fdeFacAddressLocationLocMeth
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacDataEntry.txtMethodCdata.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeNewSUPRecord
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacNewSupRecord.TextBox1.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.facByCOABDIS
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' Columns 0, 2 and 4 are the county, air basin and district codes from the
                    ' COABDIS query.
                    GlobalForms.FfacByCOABDIS.TextBox4.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FfacByCOABDIS.TextBox5.Text = DataGridView1.Item(2, i3).Value
                    GlobalForms.FfacByCOABDIS.TextBox6.Text = DataGridView1.Item(4, i3).Value
                Case TrgtCntrl.setOriginToFac
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' Passes only the row index. setCoord2Fac reads the grid itself and expects
                    ' the FacilityList column layout.
                    setCoord2Fac(i3)
                Case TrgtCntrl.setOriginToRecep
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' setCoord2Recep expects the ReceptorList column layout and writes to the same
                    ' facility-by-range form.
                    setCoord2Recep(i3)
                Case TrgtCntrl.SinglePollutant
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' Column 2 of the pollutant queries is the abbreviated name, so the text is
                    ' ID|abbreviation rather than ID|full name.
                    GlobalForms.FEmissionReport.TextBox1.Text = DataGridView1.Item(0, i3).Value & "|" & DataGridView1.Item(2, i3).Value
                Case TrgtCntrl.fdeNewEmissionRecord
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacNewEmissionRecord.TextBox1.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeSettingsCOABDIS
                    With DataGridView1
                        Dim i4 As Integer
                        i4 = DataGridView1.CurrentRow.Index
                        GlobalForms.ASettings.txtCO.Text = DataGridView1.Item(0, i4).Value
                        GlobalForms.ASettings.txtAB.Text = DataGridView1.Item(2, i4).Value
                        GlobalForms.ASettings.txtDIS.Text = DataGridView1.Item(4, i4).Value
                    End With
                Case TrgtCntrl.rdeSettingsCOABDIS
                    With DataGridView1
                        Dim i4 As Integer
                        i4 = DataGridView1.CurrentRow.Index
                        GlobalForms.RSettings.txtCO.Text = DataGridView1.Item(0, i4).Value
                        GlobalForms.RSettings.txtAB.Text = DataGridView1.Item(2, i4).Value
                        GlobalForms.RSettings.txtDIS.Text = DataGridView1.Item(4, i4).Value
                    End With
                Case TrgtCntrl.rdeNewRecordCOABDIS
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.RDENewRecord.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.RDENewRecord.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.RDENewRecord.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.adeNewRecordCOABDIS
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.ADENewRecord.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.ADENewRecord.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.ADENewRecord.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.rdeReceptorLocMeth
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.RDERecDataEntry.TextBox4.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.rdeReceptorLocMethSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.RDERecDataEntrySub.TextBox4.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeReleaseLocMeth
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    'Removed per 2016v2 changes
                Case TrgtCntrl.fdeReleaseLocMethSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacReleaseSub.txtLOC_METH.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeReleaseDefaultParams
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacReleaseSub.txtDefault.Text = DataGridView1.Item(1, i3).Value
                ' The integer 35 is not named by any TrgtCntrl member. It fills the same field
                ' from the same column as fdeReleaseDefaultParams, and it can only match because
                ' TargetCtrl is held as an Integer.
                Case 35
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacReleaseSub.txtDefault.Text = DataGridView1.Item(1, i3).Value
                Case TrgtCntrl.fdeReleaseSRCTYP
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    'txtSRCTYP, txtCategory
                    GlobalForms.FDEFacReleaseSub.txtSRCTYP.Text = DataGridView1.Item(0, i3).Value
                    ' DEFSRCTYP selects SRCTYP, DESCRIPTION, CATEGORY in that order, so column 2
                    ' is the category.
                    GlobalForms.FDEFacReleaseSub.txtCategory.Text = DataGridView1.Item(2, i3).Value
                Case TrgtCntrl.fdeDeviceEQSIZEUNIT
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeDeviceEQSIZEUNITSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacDeviceSub.txtEQUNITC.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeDeviceEQSIZETYPE
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeDeviceEQSIZETYPESub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacDeviceSub.txtEQTYPEC.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessRIDSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtSTK.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessNAICSSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtNAICS.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessSICSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtSIC.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessSCCSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtSCC.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessHPDYSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtHPDY.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessDPWKSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtDPWK.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessIsDefaultSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' In the DEFISDEFAULT query Description comes first and Code second, so column
                    ' 1 is the code.
                    GlobalForms.FDEFacProcessSub.txtISDEFAULT.Text = DataGridView1.Item(1, i3).Value
                Case TrgtCntrl.fdeProcessPRORIGSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtPRORIG.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeProcessHPDY
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaDataEntry.txtHPDY.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeProcessHPDYSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaProcessSub.txtHPDY.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeProcessDPWK
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaDataEntry.txtDPWK.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeProcessDPWKSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaProcessSub.txtDPWK.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeProcessPRUN
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacProcessSub.txtPRUNIndex.Text = DataGridView1.Item(0, i3).Value
                    ' DEFPRUN is read with SELECT *, so columns 0 and 1 follow the table's own
                    ' field order. Changing that table's field order changes what lands in these
                    ' two boxes.
                    GlobalForms.FDEFacProcessSub.txtPRUNITSdescription.Text = DataGridView1.Item(1, i3).Value
                Case TrgtCntrl.fdeEmsToxicsCNTL1Sub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.txtCNTL1.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacEmissionSub.txtCNTL1.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.fdeEmsToxicsCNTL2Sub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.txtCNTL2.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacEmissionSub.txtCNTL2.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.fdeEmsToxicsVEMSSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.txtREASCH.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacEmissionSub.txtREASCH.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.fdeEmsToxicsEOrigSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.txtEMORIG.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacEmissionSub.txtEMORIG.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.fdeEmsToxicsECalcSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.TextBox9.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacEmissionSub.TextBox9.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.fdeEmsCriteriaCNTL1Sub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeEmsCriteriaCNTL2Sub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeEmsCriteriaVEMSSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeEmsCriteriaEOrigSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeEmsCriteriaECalcSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeExcess
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacExcess.txtEXTYPE.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacExcess.txtEXTYPE.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
                Case TrgtCntrl.adeEmsVEMS
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaEmissionAll.txtREASCH.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeEmsECalc
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaEmissionAll.TextBox1.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeEmsVEMSSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaEmissionSub.txtREASCH.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeEmsECalcSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADEAreaEmissionSub.TextBox1.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeBLDGPROPISDEFAULT
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    ' Column 1 again; with the DEFISDEFAULT query this is the code, not the
                    ' description.
                    GlobalForms.FDEFacBLDGPROPSub.txtISDEFAULT.Text = DataGridView1.Item(1, i3).Value
                Case TrgtCntrl.fdeChangeKeysAllCOABDIS
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacChangeKeysAll.txtCONew.Text = DataGridView1.Item(0, i3).Value
                    GlobalForms.FDEFacChangeKeysAll.txtABNew.Text = DataGridView1.Item(2, i3).Value
                    GlobalForms.FDEFacChangeKeysAll.txtDISNew.Text = DataGridView1.Item(4, i3).Value
                Case TrgtCntrl.adeEIC
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADENewRecord.TextBox5.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.adeNewEmissionPol
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.ADENewEmission.TextBox1.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.fdeUDEFCriteriaSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeUDEFToxicsSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDEFacEmissionSub.txtEMFACT.Text = DataGridView1.Item(11, i3).Value
                Case TrgtCntrl.fdeUDFracCriteriaSub
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                Case TrgtCntrl.fdeFacReportSIC
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    If FormType = FormTyp.NAICS2SIC Then
                        ' Same trimming as for txtFSIC: a NAICS-to-SIC bridge value loses its
                        ' first character and keeps up to four more, for example B2911 to 2911.
                        GlobalForms.FDEFacDataEntry.txtSIC_FEEREG.Text = Mid(DataGridView1.Item(0, i3).Value, 2, 4)
                    Else
                        GlobalForms.FDEFacDataEntry.txtSIC_FEEREG.Text = DataGridView1.Item(0, i3).Value
                    End If
                Case TrgtCntrl.fdeNewFacRecordFSIC
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    GlobalForms.FDENewRecord.txtFSIC.Text = DataGridView1.Item(0, i3).Value
                Case TrgtCntrl.rdeKMLImport
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.RDEImportKML2.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.RDEImportKML2.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.RDEImportKML2.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.rdeKMLImportFile
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.RDEImportKML.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.RDEImportKML.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.RDEImportKML.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaHARPDBFAC  'facility list
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.EXPORTtoHARPDB.txtCO2.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtAB2.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtDIS2.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaHARPDBArea   'Area list
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        ' The area export fields take the COABDIS codes from columns 0, 2 and 4,
                        ' not the names.
                        GlobalForms.EXPORTtoHARPDB.txtCO1.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtAB1.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtDIS1.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaHARPDBREC  'Receptor list
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.EXPORTtoHARPDB.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoHARPDB.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaHARPSingleFac
                    Dim FacRec As String
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    With DataGridView1
                        FacRec = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value & "|" & .Item(5, i3).Value
                    End With
                    GlobalForms.EXPORTtoHARPDB.TextBox3.Text = FacRec
                Case TrgtCntrl.ExportViaHARPSingleAREA
                    Dim AreaSup As String
                    Dim i3 As Integer
                    i3 = DataGridView1.CurrentRow.Index
                    With DataGridView1
                        ' Only five values are joined here, in AreawideList order: EIC|County|Air
                        ' Basin|District|Year.
                        AreaSup = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value
                    End With
                    GlobalForms.EXPORTtoHARPDB.TextBox5.Text = AreaSup
                Case TrgtCntrl.ExportViaTRAFAC
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.EXPORTtoTRA.txtCO2.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoTRA.txtAB2.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoTRA.txtDIS2.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaTRAArea
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.EXPORTtoTRA.txtCO1.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoTRA.txtAB1.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoTRA.txtDIS1.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaTRAREC
                    With DataGridView1
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        GlobalForms.EXPORTtoTRA.txtCO.Text = DataGridView1.Item(0, i3).Value
                        GlobalForms.EXPORTtoTRA.txtAB.Text = DataGridView1.Item(2, i3).Value
                        GlobalForms.EXPORTtoTRA.txtDIS.Text = DataGridView1.Item(4, i3).Value
                    End With
                Case TrgtCntrl.ExportViaTRASingleFac
                    With DataGridView1
                        Dim FacRec As String
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        ' Same six-column FacilityList record joined with "|" as for the HARP
                        ' export.
                        FacRec = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value & "|" & .Item(5, i3).Value
                        GlobalForms.EXPORTtoTRA.TextBox3.Text = FacRec
                    End With
                Case TrgtCntrl.ExportViaTRACSingleAREA
                    With DataGridView1
                        Dim AreaSup As String
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        AreaSup = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value
                        GlobalForms.EXPORTtoTRA.TextBox5.Text = AreaSup
                    End With
                Case TrgtCntrl.SingleFacilityForPrioritization
                    With DataGridView1
                        Dim StrF As String
                        Dim i3 As Integer
                        i3 = DataGridView1.CurrentRow.Index
                        ' Six FacilityList values joined with "|", the same layout the QA report
                        ' and export targets receive.
                        StrF = .Item(0, i3).Value & "|" & .Item(1, i3).Value & "|" & .Item(2, i3).Value & "|" & .Item(3, i3).Value & "|" & .Item(4, i3).Value & "|" & .Item(5, i3).Value
                        GlobalForms.FPrioritization.TextBox3.Text = StrF
                    End With
            End Select

            ' Closes only when the branch above finished without an exception. With AutoCls off
            ' the dialog stays open, so a list page can receive several batches from one dialog.
            If ClsAuto = True Then Close()
        Catch ex As Exception
            'don't display error
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the chosen facility's coordinate system, datum, coordinates and year, then copies
    ''' them to the facility-by-range form. The grid must hold the FacilityList layout. A failure,
    ''' including no matching row, is reported in a message box rather than thrown.
    ''' </summary>
    Public Sub setCoord2Fac(ByVal index As Integer)
        Try
            Dim read As OleDb.OleDbDataReader
            Using conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
            Dim search As New OleDb.OleDbCommand

            With DataGridView1
                search.CommandText = "SELECT COORD_SYS, DATUM, X_USERCOORD, Y_USERCOORD, YEAR FROM FACILITY WHERE FACID <> 0 AND FACID = ? AND CO = ? AND AB = ? AND DIS = ? AND YEAR = ?"
                ' The five values must follow the placeholder order FACID, CO, AB, DIS, YEAR. They
                ' come from grid columns 0, 2, 3, 4 and 5, skipping the name in column 1.
                search.Parameters.AddWithValue("?", .Item(0, index).Value)
                search.Parameters.AddWithValue("?", .Item(2, index).Value)
                search.Parameters.AddWithValue("?", .Item(3, index).Value)
                search.Parameters.AddWithValue("?", .Item(4, index).Value)
                search.Parameters.AddWithValue("?", .Item(5, index).Value)
            End With
            search.Connection = conn
            search.Connection.Open()
            read = search.ExecuteReader()
            ' The return value of Read is not checked. With no matching row, the first field
            ' access below throws and the Catch shows the message.
            read.Read()

            ' Only these four codes select a radio button. Any other value, or null, leaves the
            ' buttons as they were.
            Select Case read("COORD_SYS").ToString
                Case "DD"
                    GlobalForms.FfacByRange.RadioButton4.Checked = True
                Case "TA"
                    GlobalForms.FfacByRange.RadioButton3.Checked = True
                Case "U10"
                    GlobalForms.FfacByRange.RadioButton1.Checked = True
                Case "U11"
                    GlobalForms.FfacByRange.RadioButton2.Checked = True
            End Select
            ' Unlisted datum values leave the datum buttons unchanged.
            Select Case read("DATUM").ToString
                Case "NAD27"
                    GlobalForms.FfacByRange.RadioButton5.Checked = True
                Case "NAD83"
                    GlobalForms.FfacByRange.RadioButton6.Checked = True
                Case "WGS84"
                    GlobalForms.FfacByRange.RadioButton7.Checked = True
            End Select
            ' Y goes to TextBox7 and X to TextBox8. ToString turns a null coordinate into an empty
            ' string.
            GlobalForms.FfacByRange.TextBox7.Text = read("Y_USERCOORD").ToString
            GlobalForms.FfacByRange.TextBox8.Text = read("X_USERCOORD").ToString
            GlobalForms.FfacByRange.ComboBox1.Text = read("YEAR").ToString

            read.Close()
            End Using
        Catch ex As Exception
            ' ex.ToString puts the full exception text, including the stack trace, into the
            ' message.
            MsgBox("Failed setting origin to facility: " & ex.ToString)
        End Try
    End Sub

    Public Sub setCoord2Recep(ByVal index As Integer)
        Try
            Dim read As OleDb.OleDbDataReader
            Using conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
            Dim search As New OleDb.OleDbCommand

            With DataGridView1
                search.CommandText = "SELECT COORD_SYS, DATUM, X_USERCOORD, Y_USERCOORD FROM RECEP WHERE RECID = ? AND CO = ? AND AB = ? AND DIS = ? AND RECGROUP = ?"
                ' The values come from ReceptorList columns 0 to 4: Receptor ID, County, Air
                ' Basin, District, Receptor Group. They must keep the placeholder order RECID, CO,
                ' AB, DIS, RECGROUP.
                search.Parameters.AddWithValue("?", .Item(0, index).Value)
                search.Parameters.AddWithValue("?", .Item(1, index).Value)
                search.Parameters.AddWithValue("?", .Item(2, index).Value)
                search.Parameters.AddWithValue("?", .Item(3, index).Value)
                search.Parameters.AddWithValue("?", .Item(4, index).Value)
            End With
            search.Connection = conn
            search.Connection.Open()
            read = search.ExecuteReader()
            read.Read()

            Select Case read("COORD_SYS").ToString
                Case "DD"
                    GlobalForms.FfacByRange.RadioButton4.Checked = True
                Case "TA"
                    GlobalForms.FfacByRange.RadioButton3.Checked = True
                Case "U10"
                    GlobalForms.FfacByRange.RadioButton1.Checked = True
                Case "U11"
                    GlobalForms.FfacByRange.RadioButton2.Checked = True
            End Select
            Select Case read("DATUM").ToString
                Case "NAD27"
                    GlobalForms.FfacByRange.RadioButton5.Checked = True
                Case "NAD83"
                    GlobalForms.FfacByRange.RadioButton6.Checked = True
                Case "WGS84"
                    GlobalForms.FfacByRange.RadioButton7.Checked = True
            End Select
            GlobalForms.FfacByRange.TextBox7.Text = read("Y_USERCOORD").ToString
            GlobalForms.FfacByRange.TextBox8.Text = read("X_USERCOORD").ToString
            ' Receptors carry no YEAR here, so the target form's year box keeps whatever it held.
            read.Close()
            End Using
        Catch ex As Exception
            MsgBox("Failed setting origin to receptor: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid first, then applies the multi-select setting from FormSettings.
    ''' </summary>
    Private Sub SelectSIC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetAllRecords()
        TurnMultiselectONOFF()
    End Sub

    ''' <summary>
    ''' Copies the flag from FormSettings onto the grid. Only the list-page targets read more than
    ''' the current row.
    ''' </summary>
    Public Sub TurnMultiselectONOFF()
        If MultiSelect = True Then
            DataGridView1.MultiSelect = True
        Else
            DataGridView1.MultiSelect = False
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        SearchDatabase()
    End Sub

    ''' <summary>
    ''' Double-clicking any cell transfers the current row, just as the button does, and is subject
    ''' to the same AutoCls rule.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        AddtoForm()
    End Sub

    ''' <summary>
    ''' Row headers are hidden by GetAllRecords and SearchDatabase, so this path is reachable only
    ''' if they are shown again.
    ''' </summary>
    Private Sub DataGridView1_RowHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseDoubleClick
        AddtoForm()
    End Sub

    Private Sub SelectForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Select Case FormType
            Case FormTyp.NAICS2SIC
                ' Shown runs after Load has filled the grid. A bridge lookup with no rows reports
                ' this and closes instead of showing an empty list. Other form types simply show
                ' an empty grid.
                If DataGridView1.RowCount = 0 Then MsgBox("No matching records found", MsgBoxStyle.Information, "Record Search") : Me.Close()
            Case FormTyp.SIC2NAICS
                If DataGridView1.RowCount = 0 Then MsgBox("No matching records found", MsgBoxStyle.Information, "Record Search") : Me.Close()
        End Select
    End Sub
End Class
