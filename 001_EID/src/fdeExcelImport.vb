' Prepares an Excel import for one of five record kinds (facility, stack, device, process or
' emission), chosen by the target control value that FormSettings stores. On load it copies the
' workbook to a temporary file, sets the expected column list for that kind, runs DeleteRecords,
' and shows the matching Temp table from the application database in the second grid. It then
' either lists the workbook's tables for multi-sheet data, or reads the FormScheme sheet and the
' form data from the copy. FormSettings must run before the form loads, because Load reads
' TargetCtrl and TabularData.
Imports System.IO
Partial Public Class fdeExcelImport

    ''' <summary>
    ''' Comma-separated names of the columns expected for the chosen record kind, set in Load.
    ''' </summary>
    Private ColID As String
    Private Filename As String
    ''' <summary>
    ''' ColID split into single names, e.g. "CO,FACID,AB" becomes {"CO","FACID","AB"}.
    ''' </summary>
    Private array As String()
    ''' <summary>
    ''' GetFormScheme fills this without clearing it first, so a second call adds to the rows
    ''' already there.
    ''' </summary>
    Private DtFormScheme As New DataTable          'Copy of form scheme
    Private DtImport As New DataTable              'Copy of source data
    Private DtImportForm As New DataTable          'Active form (active worksheet)
    ''' <summary>
    ''' Load handles only the values 0 to 4: facility, stack, device, process and emission.
    ''' </summary>
    Private TargetCtrl As Integer
    Private TabularData As Boolean
    ''' <summary>
    ''' Shared by all instances; Load opens it just long enough to fill DtTEMP, then closes it.
    ''' </summary>
    Public Shared fdeConnection As OleDb.OleDbConnection
    Private DEV As String
    Private PROID As String
    Private SubFlag As Boolean = False               'If we are going through batch sub-worksheets
    Private DtTEMP As New DataTable
    ''' <summary>
    ''' Shared adapter that keeps the Temp-table query from the last Load.
    ''' </summary>
    Public Shared DaTEMP As OleDb.OleDbDataAdapter
    Public Shared SourceTEMP As New BindingSource

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the caller's choices for Load to read; the TrgtCntrl value is kept as an Integer.
    ''' </summary>
    Public Sub FormSettings(ByVal TargetControl As TrgtCntrl, ByVal iDEV As String, ByVal iPROID As String, ByVal iFlag As Boolean, ByVal iTabularData As Boolean)
        TargetCtrl = TargetControl
        DEV = iDEV
        PROID = iPROID
        SubFlag = iFlag
        TabularData = iTabularData
    End Sub

    Private Sub fdeExcelImport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub fdeExcelImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Import Excel File " + fdeExcelFile

        ' The OLE DB reads work on this copy instead of the user's file; an earlier copy is
        ' deleted first because File.Copy fails when the target already exists.
        Filename = AppFilesPath() + "\EXCELIMPORT.tmp"
        If FileExists(Filename) Then Kill(Filename)

        File.Copy(fdeExcelFile, Filename)

        'Setup Validation Table
        Select Case TargetCtrl
            Case 0
                MsgBox("Note that only facility data can be imported" + vbCrLf + vbCrLf +
                       "To simultaneously import facility, stack, device, process, emission data, use the batch excel import feature under 'Add/Edit Data -> Import Data' at the top of the application.", vbInformation, "Note")

                ' Only the facility import shows CheckBox1.
                ColID = "CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,XWORK,YWORK,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PRIORITYMULTIPLIER,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,NOTE_FAC,PROXIMITYMETHOD,FSTATE,NAB2588REC,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID"
                CheckBox1.Visible = True

            Case 1
                MsgBox("You are importing stacks/releases for the facility that is currently open", vbInformation, "Note")
                ColID = "CO,FACID,AB,DIS,STK,YEAR,STACKNAME,AIRS_STACK,STKHT,STKDIAM,GT,GF,GV,GEOID,GEOID_STK,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,SUTME_NAD27,SUTMN_NAD27,SUTME_NAD83,SUTMN_NAD83,SLAT_NAD83,SLON_NAD83,XSTK_TA83,YSTK_TA83,XWORK,YWORK,ARB_LOC_METH,ELEV,SRCTYP,SYINIT,SZINIT,XINIT,YINIT,ANGLE,PITVOL,STKU_D,NOTE_STK,ISDEFAULT,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84"
            Case 2
                MsgBox("You are importing devices for the facility that is currently open", vbInformation, "Note")
                ColID = "CO,FACID,AB,DIS,DEV,YEAR,AIRS_POINT,DEVNM,DEVCAP,NUMDEV,DEVSUBCO,SECT,TWNSHP,TWNSHPB,RANGE,RANGEB,DEVD1,DEVD2,PERID,EQSIZE,EQSIZE_CF,EQUNITC,EQTYPEC,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,DEVU_D,NOTE_DEV"
            Case 3
                MsgBox("You are importing processes for the facility that is currently open" + vbCrLf + vbCrLf + "Any process that does not match an existing device will not be imported", vbInformation, "Note")
                ColID = "CO,FACID,AB,DIS,DEV,PROID,YEAR,SCC,SIC,NAICS,STK,JANT,FEBT,MART,APRT,MAYT,JUNT,JULT,AUGT,SEPT,OCTT,NOVT,DECT,DPWK,HPDY,WPYR,PR,PRUNITS,OUTPUT,UPR,MAXD,HEAT,ASH,MAXHR_PR,S,PRUP,PRUPID,YREST,SEST,PROD1,PROD2,CONF,PRDESC,PRORIG,PRREL,SPATIAL,PR_FORECAST,PRUP_D,NOTE_PRO,ISDEFAULT"
            Case 4
                MsgBox("You are importing emissions for the facility that is currently open" + vbCrLf + vbCrLf + "Any emission that does not match an existing device and existing process will not be imported", vbInformation, "Note")
                ColID = "CO,FACID,AB,DIS,DEV,PROID,POL,YEAR,CR_FLAG,FRAC_1,FRAC_2,FRAC_3,EMFACT,UEMFACT,EMS,EXEMS,UNREMS,EMORIG,EMREL,EMFACUP,EMFACUPID,EMSUP,EMSUPID,CNTL1,CNTL2,REASCH,METH,HRMAXEMS,CNTLEFF,EMS_FORECAST,POTENTIAL,MAINTAINED,ARBFR1,ARBFR2,EMSUP_D,NOTE_EMS"

        End Select

        ' ToUpper makes every name uppercase, and a limit of -1 keeps every field.
        array = Split(Me.ColID.ToUpper, ",", -1)

        DeleteRecords()

        ' Jet 4.0 connection to the application database at CDatabase, not to the workbook.
        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        'Create a reader for the temp table
        Dim sql As String = ""
        ' Each target value reads the Temp table of its own record kind, matching the ColID chosen
        ' above.
        Select Case TargetCtrl
            Case 0
                sql = "SELECT * FROM TempFACILITY"
            Case 1
                sql = "SELECT * FROM TempSTACK"
            Case 2
                sql = "SELECT * FROM TempDEVICE"
            Case 3
                sql = "SELECT * FROM TempPROCESS"
            Case 4
                sql = "SELECT * FROM TempEMISSION"
        End Select

        DaTEMP = New OleDb.OleDbDataAdapter(sql, fdeConnection)
        DtTEMP.Clear()
        ' Fill loads the rows into DtTEMP in memory, so the grid keeps showing them after the
        ' connection closes.
        DaTEMP.Fill(DtTEMP)
        SourceTEMP.DataSource = DtTEMP
        DataGridView2.DataSource = SourceTEMP
        DataGridView2.AutoResizeColumns()

        fdeConnection.Close()

        If TabularData = True Then
            'Import table from multi-sheet spreadsheet
            ListExcelTablesNET()
        Else
            'Only data can be imported from files with batch enabled (file with one worksheet)
            Panel1.Visible = False  'Hide selection worksheet panel since there is only one in this excel file -- The exception is for the batch excel import which can have tabular data or no tabular data
            ' If the scheme sheet can't be read or has no rows, the form closes and Load returns
            ' before ONOFFSaveData runs.
            If Not GetFormScheme() Then
                MsgBox("The form scheme is missing from the excel file", vbCritical, "Operation Stopped")
                Me.Close()
                Exit Sub
            End If

            GetFormData()
        End If

        ' Runs after both branches, once the sheet list or the single sheet's data is loaded.
        ONOFFSaveData()   'Turn on if only one worksheet

    End Sub

    ''' <summary>
    ''' Returns True only when the FormScheme sheet of the temporary copy yields at least one row.
    ''' Any exception, such as a missing sheet or an unreadable file, is caught and gives False.
    ''' </summary>
    Function GetFormScheme() As Boolean
        Try
            Dim Source As New BindingSource

            'Open a new instance of the excel file
            Dim iConnect As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=""Excel 8.0;HDR=NO"";")
            Dim sql As String
            iConnect.Open()

            sql = "SELECT * FROM [FormScheme]"

            ' Empties the active-form table, columns included, before a new scheme is read.
            DtImportForm.Columns.Clear()
            DtImportForm.Clear()

            Dim dataAdapter As New OleDb.OleDbDataAdapter(sql, iConnect)
            Try
                dataAdapter.Fill(DtFormScheme)
            Finally
                iConnect.Close()
            End Try

            If DtFormScheme.Rows.Count > 0 Then
                GetFormScheme = True
            Else
                GetFormScheme = False
            End If

        Catch ex As System.Exception
            GetFormScheme = False
        End Try

    End Function

End Class
