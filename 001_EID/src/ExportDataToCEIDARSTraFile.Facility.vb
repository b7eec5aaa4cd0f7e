' Copies facility records and their dependent stack, device, process, emission, excess, S_UP,
' building, property and point rows from the source tables into matching Temp tables of the Jet
' database, as the staging step of an export. ExportFacility first builds one INSERT ... SELECT
' string per table. It then narrows every string with a filter chosen by the checked form option:
' a reporting year, one picked facility, a CO/AB/DIS triple, or a loaded facility list joined in.
' An optional date limits facilities by FACU_D, and a checkbox limits emissions by CR_FLAG. The
' statements then run in a fixed order on one open connection, with TempRSK filled from
' TempFACILITY after that table is loaded, followed by cleanup deletes.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class ExportDataToCEIDARSTraFile
    Inherits Form

#Region "Facility Export Functions"

    ''' <summary>
    ''' Runs the whole staging pass and returns nothing; bad input is reported only through a
    ''' message box followed by Exit Sub. Every early exit happens inside the Try, so the Finally
    ''' block still closes the connection that was opened just before it.
    ''' </summary>
    Sub ExportFacility()
        ' Each of these variables holds SQL text, not a query object. The text is built in two
        ' stages, a base INSERT INTO Temp... SELECT and then a filter suffix, and it runs only at
        ' the end of the method; RSKQ is built after all filters are settled.
        Dim FacQ As Object
        Dim StackQ As Object
        Dim DeviceQ As Object
        Dim ProcessQ As Object
        Dim EmissionQ As Object
        Dim ExcessQ As Object
        Dim S_UpQ As Object
        Dim RSKQ As Object
        Dim BLDGQ As Object
        Dim BLDGPNTSQ As Object
        Dim PROPQ As Object
        Dim PROPPNTSQ As Object
        Dim DateField As String
        ' ufDate is set only when txtDate holds text, and every later use is guarded by the same
        ' txtDate test, so its default value never reaches a query.
        Dim ufDate As Date

        If Not txtDate.Text = "" Then
            DateField = txtDate.Text
            ' DateValue parses the text under the current culture and raises an error on text it
            ' cannot read; this happens before the connection is opened, so that failure needs no
            ' cleanup.
            ufDate = DateValue(DateField)
        End If

        ' Source tables, Temp tables and faclist are all reached through this one connection to
        ' the file named by GlobalVariables.CDatabase, which is why a single command object can
        ' run every statement.
        Dim cnA As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim cmdA As OleDbCommand
        cmdA = New OleDbCommand
        cmdA.Connection = cnA

        cmdA.Connection.Open()
        Try

        ' Base facility copy with an explicit column list. The list branch further down rebuilds
        ' this same list from scratch, so a column added or removed here has to be changed there
        ' too, or the two selection paths will load TempFACILITY differently.
        FacQ = "INSERT INTO TempFACILITY" _
              & " SELECT FACILITY.CO, FACILITY.FACID, FACILITY.AB, FACILITY.DIS, " _
              & "FACILITY.YEAR, FACILITY.FRS_ID, FACILITY.GEOID, FACILITY.FSIC, " _
              & "FACILITY.FNAICS, FACILITY.FZIP, FACILITY.FZIPEXT, FACILITY.FCC, " _
              & "FACILITY.AREAC, FACILITY.PHONE, FACILITY.NEMP, FACILITY.COORD_SYS, " _
              & "FACILITY.DATUM, FACILITY.SPHEROID, FACILITY.X_USERCOORD, FACILITY.Y_USERCOORD, " _
              & "FACILITY.LOC_METH, FACILITY.UTMZONE, FACILITY.UE_NAD27, FACILITY.UN_NAD27, " _
              & "FACILITY.UE_NAD83, FACILITY.UN_NAD83, FACILITY.LAT_NAD83, FACILITY.LON_NAD83, " _
              & "FACILITY.X_TA83, FACILITY.Y_TA83, FACILITY.XWORK, FACILITY.YWORK, " _
              & "FACILITY.ARB_LOC_METH, FACILITY.FACD1, FACILITY.FACD2, FACILITY.CODESIG, " _
              & "FACILITY.NO2DESIG, FACILITY.OZDESIG, FACILITY.PMDESIG, FACILITY.SO2DESIG, " _
              & "FACILITY.PCONTACT, FACILITY.FNAME, FACILITY.FSTREET, FACILITY.FCITY, " _
              & "FACILITY.MNAME, FACILITY.MSTREET, FACILITY.MCITY, FACILITY.MSTATE, " _
              & "FACILITY.MZIP, FACILITY.MZIPEXT, FACILITY.MCONTACT, FACILITY.AQCR, " _
              & "FACILITY.FACSUBCO, FACILITY.FAC_PHASE, FACILITY.FEE_CAT, FACILITY.FAC_FORECAST, " _
              & "FACILITY.PRIORITY, FACILITY.INDUSTRYWIDE, FACILITY.SMALL_COMM, FACILITY.FAC_LOC_ONLY, " _
              & "FACILITY.CERR_CODE, FACILITY.FAC_UPDATE, FACILITY.MAINTAINED, FACILITY.CHAPIS, " _
              & "FACILITY.VINTAGE_EMS, FACILITY.SIC_FEEREG, FACILITY.EXEMPT, FACILITY.SMALL_BUS, " _
              & "FACILITY.VINTAGE_RISK, FACILITY.VINTAGE_PS, FACILITY.NUM_SCC, FACILITY.PROXIMITY, " _
              & "FACILITY.CANCEREPP, FACILITY.NONCANCEREPP, FACILITY.ACUTEEPP, FACILITY.CHRONICEPP, " _
              & "FACILITY.CANCERDAP, FACILITY.NONCANCERDAP, FACILITY.ACUTEDAP, FACILITY.CHRONICDAP, " _
              & "FACILITY.TS, FACILITY.PRIORITYMULTIPLIER, FACILITY.HRA_CAN, FACILITY.CHRONIC_HI, " _
              & "FACILITY.ACUTE_HI, FACILITY.FACU_D, FACILITY.NOTE_FAC, FACILITY.PROXIMITYMETHOD, " _
              & "FACILITY.FSTATE, FACILITY.LON_WGS84, FACILITY.LAT_WGS84, FACILITY.UE_WGS84, FACILITY.UN_WGS84, " _
              & "FACILITY.USERID " _
              & "FROM FACILITY"

        ' Stack, device, process and emission copies follow the same pattern, and each list is
        ' written out again in the list branch, so both copies of a list must stay in step.
        StackQ = "INSERT INTO TempSTACK" _
              & " SELECT STACK.CO, STACK.FACID, STACK.AB, STACK.DIS, STACK.STK, STACK.YEAR, " _
              & "STACK.STACKNAME, STACK.AIRS_STACK, STACK.STKHT, STACK.STKDIAM, " _
              & "STACK.GT, STACK.GF, STACK.GV, STACK.GEOID, STACK.GEOID_STK, " _
              & "STACK.COORD_SYS, STACK.DATUM, STACK.SPHEROID, STACK.X_USERCOORD, STACK.Y_USERCOORD, " _
              & "STACK.LOC_METH, STACK.UTMZONE, STACK.SUTME_NAD27, STACK.SUTMN_NAD27, " _
              & "STACK.SUTME_NAD83, STACK.SUTMN_NAD83, STACK.SLAT_NAD83, STACK.SLON_NAD83, " _
              & "STACK.XSTK_TA83, STACK.YSTK_TA83, STACK.XWORK, STACK.YWORK, " _
              & "STACK.ARB_LOC_METH, STACK.ELEV, STACK.SRCTYP, STACK.SYINIT, " _
              & "STACK.SZINIT, STACK.XINIT, STACK.YINIT, STACK.ANGLE, STACK.PITVOL, " _
              & "STACK.STKU_D, STACK.NOTE_STK, STACK.ISDEFAULT, STACK.LON_WGS84, STACK.LAT_WGS84, STACK.UE_WGS84, STACK.UN_WGS84 " _
              & "FROM STACK"

        DeviceQ = "INSERT INTO TempDEVICE " _
              & "SELECT DEVICE.CO, DEVICE.FACID, DEVICE.AB, DEVICE.DIS, DEVICE.DEV, " _
              & "DEVICE.YEAR, DEVICE.AIRS_POINT, DEVICE.DEVNM, DEVICE.DEVCAP, " _
              & "DEVICE.NUMDEV, DEVICE.DEVSUBCO, DEVICE.SECT, DEVICE.TWNSHP, DEVICE.TWNSHPB, " _
              & "DEVICE.RANGE, DEVICE.RANGEB, DEVICE.DEVD1, DEVICE.DEVD2, " _
              & "DEVICE.PERID, DEVICE.EQSIZE, DEVICE.EQSIZE_CF, DEVICE.EQUNITC, " _
              & "DEVICE.EQTYPEC, DEVICE.CANCEREPP, DEVICE.NONCANCEREPP, DEVICE.ACUTEEPP, " _
              & "DEVICE.CHRONICEPP, DEVICE.CANCERDAP, DEVICE.NONCANCERDAP, " _
              & "DEVICE.ACUTEDAP, DEVICE.CHRONICDAP, " _
              & "DEVICE.DEVU_D, DEVICE.NOTE_DEV " _
              & "FROM DEVICE"

        ProcessQ = "INSERT INTO TempPROCESS " _
              & "SELECT PROCESS.CO, PROCESS.FACID, PROCESS.AB, PROCESS.DIS, " _
              & "PROCESS.DEV, PROCESS.PROID, PROCESS.YEAR, PROCESS.SCC, " _
              & "PROCESS.SIC, PROCESS.NAICS, PROCESS.STK, " _
              & "PROCESS.JANT, PROCESS.FEBT, PROCESS.MART, PROCESS.APRT, PROCESS.MAYT, " _
              & "PROCESS.JUNT, PROCESS.JULT, PROCESS.AUGT, PROCESS.SEPT, PROCESS.OCTT, " _
              & "PROCESS.NOVT, PROCESS.DECT, " _
              & "PROCESS.DPWK, PROCESS.HPDY, PROCESS.WPYR, PROCESS.PR, PROCESS.PRUNITS, " _
              & "PROCESS.OUTPUT, PROCESS.UPR, PROCESS.MAXD, PROCESS.HEAT, PROCESS.ASH, " _
              & "PROCESS.MAXHR_PR, PROCESS.S, PROCESS.PRUP, PROCESS.PRUPID, " _
              & "PROCESS.YREST, PROCESS.SEST, PROCESS.PROD1, PROCESS.PROD2, PROCESS.CONF, " _
              & "PROCESS.PRDESC, PROCESS.PRORIG, PROCESS.PRREL, PROCESS.SPATIAL, PROCESS.PR_FORECAST, " _
              & "PROCESS.PRUP_D, PROCESS.NOTE_PRO, PROCESS.ISDEFAULT " _
              & "FROM PROCESS"

        ' Emission rows carry CR_FLAG and Note_ems, which later steps filter on: CR_FLAG through
        ' CheckBox2, and Note_ems through the delete that runs after all inserts.
        EmissionQ = "INSERT INTO TempEMISSION " _
              & "SELECT EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, " _
              & "EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.YEAR, " _
              & "EMISSION.CR_FLAG, EMISSION.FRAC_1, EMISSION.FRAC_2, EMISSION.FRAC_3, " _
              & "EMISSION.EMFACT, EMISSION.UEMFACT, " _
              & "EMISSION.EMS, EMISSION.EXEMS, EMISSION.UNREMS, " _
              & "EMISSION.EMORIG, EMISSION.EMREL, " _
              & "EMISSION.EMFACUP, EMISSION.EMFACUPID, " _
              & "EMISSION.EMSUP, EMISSION.EMSUPID, " _
              & "EMISSION.CNTL1, EMISSION.CNTL2, " _
              & "EMISSION.REASCH, EMISSION.METH, " _
              & "EMISSION.HRMAXEMS, EMISSION.CNTLEFF, " _
              & "EMISSION.EMS_FORECAST, EMISSION.POTENTIAL, " _
              & "EMISSION.MAINTAINED, EMISSION.ARBFR1, EMISSION.ARBFR2, EMISSION.EMSUP_D, " _
              & "EMISSION.Note_ems " _
              & "FROM EMISSION"

        ' These six copies use SELECT *, so each Temp table must carry the same columns as its
        ' source. That works only while the query reads a single table; the list branch below
        ' switches to explicit column lists because its FROM also names faclist, and * would then
        ' pull in faclist's columns as well.
        ExcessQ = "INSERT INTO TempEXCESS " _
                  & "SELECT * FROM EXCESS"

        S_UpQ = "INSERT INTO TempS_UP " _
              & "SELECT * FROM S_UP"

        BLDGQ = "INSERT INTO TempBLDG " _
                & "SELECT * FROM BLDG"

        BLDGPNTSQ = "INSERT INTO TempBLDGPNTS " _
                    & "SELECT * FROM BLDGPNTS"

        PROPQ = "INSERT INTO TempPROP " _
                & "SELECT * FROM PROP"

        PROPPNTSQ = "INSERT INTO TempPROPPNTS " _
                    & "SELECT * FROM PROPPNTS"

        'User defines facilities with the selected reporting year means they want 
        'all records for that facility reporting year
        If RadioButton5.Checked Then

            ' The year is pasted unquoted into every WHERE clause, so it is checked for being
            ' numeric first; text such as 2019a stops the export before any SQL is built from it.
            If Not IsNumeric(ComboBox4.Text) Then
                MsgBox("The reporting year is not valid.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If

            ' Year mode keeps every facility of the chosen year except rows whose FACID is 0. For
            ' year 2019 each statement gains ' WHERE FACID <> 0 AND YEAR =2019'.
            FacQ = FacQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            StackQ = StackQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            DeviceQ = DeviceQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            ProcessQ = ProcessQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            EmissionQ = EmissionQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            If CheckBox2.Checked Then
                ' When CheckBox2 is ticked, emissions keep only rows whose CR_FLAG is 0 or empty.
                ' This extra condition is added in every selection mode, and only to the emission
                ' statement.
                EmissionQ = EmissionQ + " AND (CR_FLAG=0 OR CR_FLAG IS NULL)"
            End If
            ExcessQ = ExcessQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            S_UpQ = S_UpQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            BLDGQ = BLDGQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            BLDGPNTSQ = BLDGPNTSQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            PROPQ = PROPQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text
            PROPPNTSQ = PROPPNTSQ + " WHERE FACID <> 0 AND YEAR =" & ComboBox4.Text

        End If
        ' Selecting one facility filters on all five key fields, so only that facility-year's rows
        ' are copied from each table.
        If RadioButton18.Checked Then 'Select Facilities

            If TextBox3.Text = "" Then
                MsgBox("A facility was not selected.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If

            Dim Arr As String()

            ' TextBox3 holds a pipe-separated facility description. Positions 0, 2, 3, 4 and 5 are
            ' read as FACID, CO, AB, DIS and YEAR, and position 1 is not used, so the text needs
            ' at least six fields for the index reads below.
            Arr = Split(TextBox3.Text, "|")

            ' The numeric parts go into the SQL unquoted, so they are checked here. And does not
            ' short-circuit, so all three tests run and all three indexes must exist.
            If Not (IsNumeric(Arr(0)) And IsNumeric(Arr(2)) And IsNumeric(Arr(5))) Then
                MsgBox("The selected facility is not valid.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If
            ' AB and DIS are placed inside single quotes, so each quote in them is doubled; a
            ' value A'B becomes 'A''B' in the SQL and stays one literal.
            Arr(3) = Replace(Arr(3), "'", "''")
            Arr(4) = Replace(Arr(4), "'", "''")

            ' Worked example: the text 12|x|19|AA|BB|2019 gives ' WHERE FACID = 12 AND CO = 19 AND
            ' AB = 'AA' AND DIS = 'BB' AND YEAR = 2019', and the same five-key filter is appended
            ' to every table's statement.
            FacQ = FacQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            StackQ = StackQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            DeviceQ = DeviceQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            ProcessQ = ProcessQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            EmissionQ = EmissionQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            If CheckBox2.Checked Then
                EmissionQ = EmissionQ + " AND (CR_FLAG=0 OR CR_FLAG IS NULL)"
            End If
            ExcessQ = ExcessQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            S_UpQ = S_UpQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            BLDGQ = BLDGQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            BLDGPNTSQ = BLDGPNTSQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            PROPQ = PROPQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)
            PROPPNTSQ = PROPPNTSQ + " WHERE FACID = " + Arr(0) + " AND CO = " + Arr(2) + " AND AB = '" + Arr(3) + "'" + " AND DIS = '" + Arr(4) + "'" + " AND YEAR = " + Arr(5)

        End If
        If RadioButton10.Checked Then
            ' CO/AB/DIS mode needs all three boxes filled. Or evaluates every test, so any one
            ' empty box stops the export.
            If txtCO2.Text = "" Or txtAB2.Text = "" Or txtDIS2.Text = "" Then
                MsgBox("COABDIS is incomplete.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If
            ' Only CO is inserted unquoted, so only it needs the numeric check; AB and DIS are
            ' protected by quote doubling instead.
            If Not IsNumeric(txtCO2.Text) Then
                MsgBox("The county code is not valid.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If
            Dim AB2 As String = Replace(txtAB2.Text, "'", "''")
            Dim DIS2 As String = Replace(txtDIS2.Text, "'", "''")
            ' Unlike the other two modes this filter has no YEAR condition, so every reporting
            ' year of the matching facilities is copied. With CO 19, AB AA and DIS BB the suffix
            ' is ' WHERE CO=19 AND AB='AA' AND DIS='BB''.
            FacQ = FacQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            StackQ = StackQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            DeviceQ = DeviceQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            ProcessQ = ProcessQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            EmissionQ = EmissionQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            If CheckBox2.Checked Then
                EmissionQ = EmissionQ + " AND (CR_FLAG=0 OR CR_FLAG IS NULL)"
            End If
            ExcessQ = ExcessQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            S_UpQ = S_UpQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            BLDGQ = BLDGQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            BLDGPNTSQ = BLDGPNTSQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            PROPQ = PROPQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
            PROPPNTSQ = PROPPNTSQ + " WHERE CO=" & txtCO2.Text & " AND AB='" & AB2 & "' AND DIS='" & DIS2 & "'"
        End If
        'End User Defined

        'Add selector dates
        If Not txtDate.Text = "" Then

            ' The date condition starts with AND, so it relies on one of the modes above having
            ' already given FacQ a WHERE clause, and it narrows only the facility statement. Jet
            ' reads #...# as a date literal, and the invariant culture format always yields
            ' month/day/year; for example, March 5 2021 becomes #3/5/2021#.
            FacQ = FacQ + (" AND FACU_D > #" & ufDate.ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")

        End If

        ' List mode discards every statement built so far and writes each one again as a join
        ' against faclist, so any filter text added above no longer applies when this option is
        ' checked.
        If RadioButton15.Checked Then
            If ComboBox1.Text = "" Or ComboBox1.Text = "Select a List" Then
                MsgBox("List not selected", vbExclamation, "Operation Stopped")
                Exit Sub
            End If

            ' Create faclist table	
            If GlobalFunctions.LoadFaclistTable(Path.GetDirectoryName(GlobalVariables.ProjectPath) & "\" & ComboBox1.Text) = True Then
                ' LoadFaclistTable is given the chosen list name inside the project folder. A True
                ' result ends the export before any INSERT runs, and the Finally block still
                ' closes the connection.
                Exit Sub
            End If

            ' A facility that appears with more than one YEAR in the list stops the export,
            ' because the message states the output format allows a single reporting year per
            ' facility.
            If CheckforMultiYearFacilities() = True Then
                MsgBox("The CEIDARS 2.5 transaction format does not support multiple reporting years for a single facility.  Please adjust your export list.", vbExclamation, "Operation Stopped")
                Exit Sub
            End If

            ' FacQ is rebuilt here rather than extended, because the base text above selects FROM
            ' FACILITY alone and leaves no place for the join.
            FacQ = "INSERT INTO TempFACILITY"
            FacQ = FacQ + (" SELECT FACILITY.CO, FACILITY.FACID, FACILITY.AB, FACILITY.DIS, " _
                        & "FACILITY.YEAR, FACILITY.FRS_ID, FACILITY.GEOID, FACILITY.FSIC, " _
                        & "FACILITY.FNAICS, FACILITY.FZIP, FACILITY.FZIPEXT, FACILITY.FCC, " _
                        & "FACILITY.AREAC, FACILITY.PHONE, FACILITY.NEMP, FACILITY.COORD_SYS, " _
                        & "FACILITY.DATUM, FACILITY.SPHEROID, FACILITY.X_USERCOORD, FACILITY.Y_USERCOORD, " _
                        & "FACILITY.LOC_METH, FACILITY.UTMZONE, FACILITY.UE_NAD27, FACILITY.UN_NAD27, " _
                        & "FACILITY.UE_NAD83, FACILITY.UN_NAD83, FACILITY.LAT_NAD83, FACILITY.LON_NAD83, " _
                        & "FACILITY.X_TA83, FACILITY.Y_TA83, FACILITY.XWORK, FACILITY.YWORK, " _
                        & "FACILITY.ARB_LOC_METH, FACILITY.FACD1, FACILITY.FACD2, FACILITY.CODESIG, " _
                        & "FACILITY.NO2DESIG, FACILITY.OZDESIG, FACILITY.PMDESIG, FACILITY.SO2DESIG, " _
                        & "FACILITY.PCONTACT, FACILITY.FNAME, FACILITY.FSTREET, FACILITY.FCITY, " _
                        & "FACILITY.MNAME, FACILITY.MSTREET, FACILITY.MCITY, FACILITY.MSTATE, " _
                        & "FACILITY.MZIP, FACILITY.MZIPEXT, FACILITY.MCONTACT, FACILITY.AQCR, " _
                        & "FACILITY.FACSUBCO, FACILITY.FAC_PHASE, FACILITY.FEE_CAT, FACILITY.FAC_FORECAST, " _
                        & "FACILITY.PRIORITY, FACILITY.INDUSTRYWIDE, FACILITY.SMALL_COMM, FACILITY.FAC_LOC_ONLY, " _
                        & "FACILITY.CERR_CODE, FACILITY.FAC_UPDATE, FACILITY.MAINTAINED, FACILITY.CHAPIS, " _
                        & "FACILITY.VINTAGE_EMS, FACILITY.SIC_FEEREG, FACILITY.EXEMPT, FACILITY.SMALL_BUS, " _
                        & "FACILITY.VINTAGE_RISK, FACILITY.VINTAGE_PS, FACILITY.NUM_SCC, FACILITY.PROXIMITY, " _
                        & "FACILITY.CANCEREPP, FACILITY.NONCANCEREPP, FACILITY.ACUTEEPP, FACILITY.CHRONICEPP, " _
                        & "FACILITY.CANCERDAP, FACILITY.NONCANCERDAP, FACILITY.ACUTEDAP, FACILITY.CHRONICDAP, " _
                        & "FACILITY.TS, FACILITY.PRIORITYMULTIPLIER, FACILITY.HRA_CAN, FACILITY.CHRONIC_HI, " _
                        & "FACILITY.ACUTE_HI, FACILITY.FACU_D, FACILITY.NOTE_FAC, FACILITY.PROXIMITYMETHOD, " _
                        & "FACILITY.FSTATE, FACILITY.LON_WGS84, FACILITY.LAT_WGS84, FACILITY.UE_WGS84, FACILITY.UN_WGS84, " _
                        & "FACILITY.USERID")
            ' Naming both tables and putting the key equalities in WHERE forms an inner join. A
            ' facility is copied only if CO, FACID, AB, DIS and YEAR all match a faclist row, and
            ' list rows without a facility add nothing.
            FacQ = FacQ + " FROM FACILITY, faclist"
            FacQ = FacQ + " WHERE"
            FacQ = FacQ + " FACILITY.FACID = faclist.FACID AND"
            FacQ = FacQ + " FACILITY.CO = faclist.CO AND"
            FacQ = FacQ + " FACILITY.AB = faclist.AB AND"
            FacQ = FacQ + " FACILITY.DIS = faclist.DIS AND"
            FacQ = FacQ + " FACILITY.YEAR = faclist.YEAR"
            ' Because FacQ was rebuilt, the optional FACU_D date condition added earlier is gone,
            ' so it is appended again here, before ORDER BY, where the SQL requires it.
            If Not txtDate.Text = "" Then

                FacQ = FacQ + (" AND FACU_D > #" & ufDate.ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#")

            End If
            ' ORDER BY faclist.ordern makes the rows go into the Temp table in the order the list
            ' gives rather than the source table's order; the same ordering is repeated for every
            ' table below.
            FacQ = FacQ + " ORDER BY faclist.ordern"

            StackQ = "INSERT INTO TempSTACK"
            StackQ = StackQ + (" SELECT STACK.CO, STACK.FACID, STACK.AB, STACK.DIS, STACK.STK, STACK.YEAR, " _
                        & "STACK.STACKNAME, STACK.AIRS_STACK, STACK.STKHT, STACK.STKDIAM, " _
                        & "STACK.GT, STACK.GF, STACK.GV, STACK.GEOID, STACK.GEOID_STK, " _
                        & "STACK.COORD_SYS, STACK.DATUM, STACK.SPHEROID, STACK.X_USERCOORD, STACK.Y_USERCOORD, " _
                        & "STACK.LOC_METH, STACK.UTMZONE, STACK.SUTME_NAD27, STACK.SUTMN_NAD27, " _
                        & "STACK.SUTME_NAD83, STACK.SUTMN_NAD83, STACK.SLAT_NAD83, STACK.SLON_NAD83, " _
                        & "STACK.XSTK_TA83, STACK.YSTK_TA83, STACK.XWORK, STACK.YWORK, " _
                        & "STACK.ARB_LOC_METH, STACK.ELEV, STACK.SRCTYP, STACK.SYINIT, " _
                        & "STACK.SZINIT, STACK.XINIT, STACK.YINIT, STACK.ANGLE, STACK.PITVOL, " _
                        & "STACK.STKU_D, STACK.NOTE_STK, STACK.ISDEFAULT, STACK.LON_WGS84, STACK.LAT_WGS84, STACK.UE_WGS84, STACK.UN_WGS84")
            StackQ = StackQ + " FROM STACK, faclist"
            StackQ = StackQ + " WHERE"
            StackQ = StackQ + " STACK.FACID = faclist.FACID AND"
            StackQ = StackQ + " STACK.CO = faclist.CO AND"
            StackQ = StackQ + " STACK.AB = faclist.AB AND"
            StackQ = StackQ + " STACK.DIS = faclist.DIS AND"
            StackQ = StackQ + " STACK.YEAR = faclist.YEAR"
            StackQ = StackQ + " ORDER BY faclist.ordern"

            DeviceQ = "INSERT INTO TempDEVICE"
            DeviceQ = DeviceQ + (" SELECT DEVICE.CO, DEVICE.FACID, DEVICE.AB, DEVICE.DIS, DEVICE.DEV, " _
                        & "DEVICE.YEAR, DEVICE.AIRS_POINT, DEVICE.DEVNM, DEVICE.DEVCAP, " _
                        & "DEVICE.NUMDEV, DEVICE.DEVSUBCO, DEVICE.SECT, DEVICE.TWNSHP, DEVICE.TWNSHPB, " _
                        & "DEVICE.RANGE, DEVICE.RANGEB, DEVICE.DEVD1, DEVICE.DEVD2, " _
                        & "DEVICE.PERID, DEVICE.EQSIZE, DEVICE.EQSIZE_CF, DEVICE.EQUNITC, " _
                        & "DEVICE.EQTYPEC, DEVICE.CANCEREPP, DEVICE.NONCANCEREPP, " _
                        & "DEVICE.ACUTEEPP, DEVICE.CHRONICEPP, DEVICE.CANCERDAP, " _
                        & "DEVICE.NONCANCERDAP, DEVICE.ACUTEDAP, DEVICE.CHRONICDAP, " _
                        & "DEVICE.DEVU_D, DEVICE.NOTE_DEV")
            DeviceQ = DeviceQ + " FROM DEVICE, faclist"
            DeviceQ = DeviceQ + " WHERE"
            DeviceQ = DeviceQ + " DEVICE.FACID = faclist.FACID AND"
            DeviceQ = DeviceQ + " DEVICE.CO = faclist.CO AND"
            DeviceQ = DeviceQ + " DEVICE.AB = faclist.AB AND"
            DeviceQ = DeviceQ + " DEVICE.DIS = faclist.DIS AND"
            DeviceQ = DeviceQ + " DEVICE.YEAR = faclist.YEAR"
            DeviceQ = DeviceQ + " ORDER BY faclist.ordern"

            ProcessQ = "INSERT INTO TempPROCESS"
            ProcessQ = ProcessQ + (" SELECT PROCESS.CO, PROCESS.FACID, PROCESS.AB, PROCESS.DIS, " _
                        & "PROCESS.DEV, PROCESS.PROID, PROCESS.YEAR, PROCESS.SCC, " _
                        & "PROCESS.SIC, PROCESS.NAICS, PROCESS.STK, " _
                        & "PROCESS.JANT, PROCESS.FEBT, PROCESS.MART, PROCESS.APRT, PROCESS.MAYT, " _
                        & "PROCESS.JUNT, PROCESS.JULT, PROCESS.AUGT, PROCESS.SEPT, PROCESS.OCTT, " _
                        & "PROCESS.NOVT, PROCESS.DECT, " _
                        & "PROCESS.DPWK, PROCESS.HPDY, PROCESS.WPYR, PROCESS.PR, PROCESS.PRUNITS, " _
                        & "PROCESS.OUTPUT, PROCESS.UPR, PROCESS.MAXD, PROCESS.HEAT, PROCESS.ASH, " _
                        & "PROCESS.MAXHR_PR, PROCESS.S, PROCESS.PRUP, PROCESS.PRUPID, " _
                        & "PROCESS.YREST, PROCESS.SEST, PROCESS.PROD1, PROCESS.PROD2, PROCESS.CONF, " _
                        & "PROCESS.PRDESC, PROCESS.PRORIG, PROCESS.PRREL, PROCESS.SPATIAL, PROCESS.PR_FORECAST, " _
                        & "PROCESS.PRUP_D, PROCESS.NOTE_PRO, PROCESS.ISDEFAULT")
            ProcessQ = ProcessQ + " FROM PROCESS, faclist"
            ProcessQ = ProcessQ + " WHERE"
            ProcessQ = ProcessQ + " PROCESS.FACID = faclist.FACID AND"
            ProcessQ = ProcessQ + " PROCESS.CO = faclist.CO AND"
            ProcessQ = ProcessQ + " PROCESS.AB = faclist.AB AND"
            ProcessQ = ProcessQ + " PROCESS.DIS = faclist.DIS AND"
            ProcessQ = ProcessQ + " PROCESS.YEAR = faclist.YEAR"
            ProcessQ = ProcessQ + " ORDER BY faclist.ordern"

            EmissionQ = "INSERT INTO TempEMISSION"
            EmissionQ = EmissionQ + (" SELECT EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, " _
                        & "EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.YEAR, " _
                        & "EMISSION.CR_FLAG, EMISSION.FRAC_1, EMISSION.FRAC_2, EMISSION.FRAC_3, " _
                        & "EMISSION.EMFACT, EMISSION.UEMFACT, " _
                        & "EMISSION.EMS, EMISSION.EXEMS, EMISSION.UNREMS, " _
                        & "EMISSION.EMORIG, EMISSION.EMREL, " _
                        & "EMISSION.EMFACUP, EMISSION.EMFACUPID, " _
                        & "EMISSION.EMSUP, EMISSION.EMSUPID, " _
                        & "EMISSION.CNTL1, EMISSION.CNTL2, " _
                        & "EMISSION.REASCH, EMISSION.METH, " _
                        & "EMISSION.HRMAXEMS, EMISSION.CNTLEFF, " _
                        & "EMISSION.EMS_FORECAST, EMISSION.POTENTIAL, " _
                        & "EMISSION.MAINTAINED, EMISSION.ARBFR1, EMISSION.ARBFR2, EMISSION.EMSUP_D, " _
                        & "EMISSION.Note_ems")
            EmissionQ = EmissionQ + " FROM EMISSION, faclist"
            EmissionQ = EmissionQ + " WHERE"
            EmissionQ = EmissionQ + " EMISSION.FACID = faclist.FACID AND"
            EmissionQ = EmissionQ + " EMISSION.CO = faclist.CO AND"
            EmissionQ = EmissionQ + " EMISSION.AB = faclist.AB AND"
            EmissionQ = EmissionQ + " EMISSION.DIS = faclist.DIS AND"
            EmissionQ = EmissionQ + " EMISSION.YEAR = faclist.YEAR"
            If CheckBox2.Checked Then
                EmissionQ = EmissionQ + " AND (CR_FLAG=0 OR CR_FLAG IS NULL)"
            End If
            EmissionQ = EmissionQ + " ORDER BY faclist.ordern"

            ExcessQ = "INSERT INTO TempEXCESS"
            ' Excess, S_UP, building and property statements used SELECT * in the other modes;
            ' here the columns are named with the table prefix, so the joined faclist columns are
            ' left out.
            ExcessQ = ExcessQ + (" SELECT EXCESS.CO, EXCESS.FACID, EXCESS.AB, EXCESS.DIS, EXCESS.DEV, " _
                              & "EXCESS.PROID, EXCESS.POL, EXCESS.YEAR, EXCESS.EXTYPE, EXCESS.EXQTR, " _
                              & "EXCESS.EXYR, EXCESS.EXCESS")
            ExcessQ = ExcessQ + " FROM EXCESS, faclist"
            ExcessQ = ExcessQ + " WHERE"
            ExcessQ = ExcessQ + " EXCESS.FACID = faclist.FACID AND"
            ExcessQ = ExcessQ + " EXCESS.CO = faclist.CO AND"
            ExcessQ = ExcessQ + " EXCESS.AB = faclist.AB AND"
            ExcessQ = ExcessQ + " EXCESS.DIS = faclist.DIS AND"
            ExcessQ = ExcessQ + " EXCESS.YEAR = faclist.YEAR"
            ExcessQ = ExcessQ + " ORDER BY faclist.ordern"

            S_UpQ = "INSERT INTO TempS_UP"
            S_UpQ = S_UpQ + (" SELECT S_UP.CO,	S_UP.FACID, S_UP.AB, S_UP.DIS, S_UP.POL, S_UP.YEAR, S_UP.USED, S_UP.PRODUCED, " _
                                & "S_UP.PRESENT, S_UP.HOW_PRESENT, S_UP.S_UPU, S_UP.note_sup")
            S_UpQ = S_UpQ + " FROM S_UP, faclist"
            S_UpQ = S_UpQ + " WHERE"
            S_UpQ = S_UpQ + " S_UP.FACID = faclist.FACID AND"
            S_UpQ = S_UpQ + " S_UP.CO = faclist.CO AND"
            S_UpQ = S_UpQ + " S_UP.AB = faclist.AB AND"
            S_UpQ = S_UpQ + " S_UP.DIS = faclist.DIS AND"
            S_UpQ = S_UpQ + " S_UP.YEAR = faclist.YEAR"
            S_UpQ = S_UpQ + " ORDER BY faclist.ordern"

            BLDGQ = "INSERT INTO TempBLDG"
            BLDGQ = BLDGQ + (" SELECT BLDG.YEAR, BLDG.CO, BLDG.FACID, BLDG.AB, BLDG.DIS, " _
                                & "BLDG.ID, BLDG.TIER, BLDG.DESCRIPTION, BLDG.HEIGHT, " _
                                & "BLDG.ELEVATION, BLDG.NPTS, BLDG.ISDEFAULT")
            BLDGQ = BLDGQ + " FROM BLDG, faclist"
            BLDGQ = BLDGQ + " WHERE"
            BLDGQ = BLDGQ + " BLDG.FACID = faclist.FACID AND"
            BLDGQ = BLDGQ + " BLDG.CO = faclist.CO AND"
            BLDGQ = BLDGQ + " BLDG.AB = faclist.AB AND"
            BLDGQ = BLDGQ + " BLDG.DIS = faclist.DIS AND"
            BLDGQ = BLDGQ + " BLDG.YEAR = faclist.YEAR"
            BLDGQ = BLDGQ + " ORDER BY faclist.ordern"

            PROPQ = "INSERT INTO TempPROP"
            PROPQ = PROPQ + (" SELECT PROP.YEAR, PROP.CO, PROP.FACID, PROP.AB, PROP.DIS, " _
                                & "PROP.ID, PROP.DESCRIPTION, PROP.NPTS, PROP.ISDEFAULT")
            PROPQ = PROPQ + " FROM PROP, faclist"
            PROPQ = PROPQ + " WHERE"
            PROPQ = PROPQ + " PROP.FACID = faclist.FACID AND"
            PROPQ = PROPQ + " PROP.CO = faclist.CO AND"
            PROPQ = PROPQ + " PROP.AB = faclist.AB AND"
            PROPQ = PROPQ + " PROP.DIS = faclist.DIS AND"
            PROPQ = PROPQ + " PROP.YEAR = faclist.YEAR"
            PROPQ = PROPQ + " ORDER BY faclist.ordern"

            BLDGPNTSQ = "INSERT INTO TempBLDGPNTS"
            BLDGPNTSQ = BLDGPNTSQ + (" SELECT BLDGPNTS.YEAR, BLDGPNTS.CO, BLDGPNTS.FACID, BLDGPNTS.AB, BLDGPNTS.DIS, " _
                                & "BLDGPNTS.ID, BLDGPNTS.TIER, BLDGPNTS.POINTID, BLDGPNTS.PLOTORDER, BLDGPNTS.UTME, BLDGPNTS.UTMN, BLDGPNTS.UE_WGS84, BLDGPNTS.UN_WGS84")
            BLDGPNTSQ = BLDGPNTSQ + " FROM BLDGPNTS, faclist"
            BLDGPNTSQ = BLDGPNTSQ + " WHERE"
            BLDGPNTSQ = BLDGPNTSQ + " BLDGPNTS.FACID = faclist.FACID AND"
            BLDGPNTSQ = BLDGPNTSQ + " BLDGPNTS.CO = faclist.CO AND"
            BLDGPNTSQ = BLDGPNTSQ + " BLDGPNTS.AB = faclist.AB AND"
            BLDGPNTSQ = BLDGPNTSQ + " BLDGPNTS.DIS = faclist.DIS AND"
            BLDGPNTSQ = BLDGPNTSQ + " BLDGPNTS.YEAR = faclist.YEAR"
            BLDGPNTSQ = BLDGPNTSQ + " ORDER BY faclist.ordern"

            PROPPNTSQ = "INSERT INTO TempPROPPNTS"
            PROPPNTSQ = PROPPNTSQ + (" SELECT PROPPNTS.YEAR, PROPPNTS.CO, PROPPNTS.FACID, PROPPNTS.AB, PROPPNTS.DIS, " _
                                & "PROPPNTS.ID, PROPPNTS.POINTID, PROPPNTS.PLOTORDER, PROPPNTS.UTME, PROPPNTS.UTMN, PROPPNTS.ELEVATION, PROPPNTS.UE_WGS84, PROPPNTS.UN_WGS84")
            PROPPNTSQ = PROPPNTSQ + " FROM PROPPNTS, [" & GlobalVariables.CDatabase & "].faclist"
            PROPPNTSQ = PROPPNTSQ + " WHERE"
            PROPPNTSQ = PROPPNTSQ + " PROPPNTS.FACID = faclist.FACID AND"
            PROPPNTSQ = PROPPNTSQ + " PROPPNTS.CO = faclist.CO AND"
            PROPPNTSQ = PROPPNTSQ + " PROPPNTS.AB = faclist.AB AND"
            PROPPNTSQ = PROPPNTSQ + " PROPPNTS.DIS = faclist.DIS AND"
            PROPPNTSQ = PROPPNTSQ + " PROPPNTS.YEAR = faclist.YEAR"
            PROPPNTSQ = PROPPNTSQ + " ORDER BY faclist.ordern"

        End If

        ' TempRSK is filled from TempFACILITY rather than from FACILITY, so it takes whatever
        ' facility rows the chosen mode and date filter put there, with no filter of its own;
        ' every row then in TempFACILITY is copied.
        RSKQ = "INSERT INTO TempRSK"
        RSKQ = RSKQ + (" SELECT tempFACILITY.CO, tempFACILITY.FACID, tempFACILITY.AB, " _
                        & "tempFACILITY.DIS, tempFACILITY.FEE_CAT, tempFACILITY.PRIORITY,	" _
                        & "tempFACILITY.CHAPIS, tempFACILITY.SIC_FEEREG, " _
                        & "tempFACILITY.EXEMPT, tempFACILITY.SMALL_BUS, " _
                        & "tempFACILITY.VINTAGE_RISK, tempFACILITY.VINTAGE_PS, " _
                        & "tempFACILITY.NUM_SCC, tempFACILITY.PROXIMITY, tempFACILITY.CANCEREPP, tempFACILITY.NONCANCEREPP, " _
                        & "tempFACILITY.ACUTEEPP, tempFACILITY.CHRONICEPP, tempFACILITY.CANCERDAP, tempFACILITY.NONCANCERDAP, " _
                        & "tempFACILITY.ACUTEDAP, tempFACILITY.CHRONICDAP, tempFACILITY.TS, tempFACILITY.PriorityMultiplier, " _
                        & "tempFACILITY.HRA_CAN, tempFACILITY.CHRONIC_HI, tempFACILITY.ACUTE_HI")
        RSKQ = RSKQ + " FROM tempFACILITY"

        ' Order matters for the first two statements: FacQ must fill TempFACILITY before RSKQ
        ' reads it, or TempRSK would miss this run's facilities. No transaction is used, so if a
        ' later statement fails, the earlier inserts stay in place while the exception passes
        ' through Finally.
        cmdA.CommandText = FacQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = RSKQ
        cmdA.ExecuteNonQuery()

        ' Each child statement is filtered by the same mode as the facility statement, but none of
        ' them carries the FACU_D date. These tables may therefore hold rows for facilities that
        ' TempFACILITY lacks.
        cmdA.CommandText = StackQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = DeviceQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = ProcessQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = EmissionQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = ExcessQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = S_UpQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = BLDGQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = BLDGPNTSQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = PROPQ
        cmdA.ExecuteNonQuery()

        cmdA.CommandText = PROPPNTSQ
        cmdA.ExecuteNonQuery()

        ' Runs after the emission copy, so rows whose Note_ems reads USER-DEFINED POLLUTANT are
        ' removed whichever mode selected them; DELETE * is the Jet spelling of a plain delete.
        cmdA.CommandText = "DELETE * FROM tempEMISSION WHERE Note_ems = 'USER-DEFINED POLLUTANT'"
        cmdA.ExecuteNonQuery()

        'Delete temp tables with no facilities
        If Not txtDate.Text = "" Then
            ' Only the facility statement is limited by the date, so when a date is given the
            ' other Temp tables can keep rows whose facility was filtered out. Without a date
            ' every statement shares one filter, so this cleanup is skipped.
            ImportData.DeleteOrphanData()
        End If

        Finally
            ' Close runs on every path out of the Try, including the Exit Sub after each
            ' validation message and any exception from ExecuteNonQuery.
            cnA.Close()
        End Try
    End Sub

#End Region

End Class
