' Copies staged rows from the Temp tables into their main tables in the Jet database at CDatabase,
' and fills two display columns of TempEMISSION from a pollutant reference table. Each of the
' twelve save subs opens its own connection and starts a transaction. It then deletes every
' main-table row whose key columns equal those of some staging row, appends all staging rows and
' commits, so a save replaces or adds rows by key. The subs share no state beyond the CDatabase
' path and the staging tables, which must hold the rows to keep before a save runs.
' UpdateEMSRecords writes only TempName and TempCategory, which SaveEmissionData never copies, so
' its order relative to that save does not change EMISSION.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "SAVE METHODS"

    ''' <summary>
    ''' Replaces RECEP rows keyed by RECID, CO, AB, DIS and RECGROUP. For example, if RECEP holds
    ''' keys K1 and K2 and TempRECEP holds K2 and K3, the DELETE removes K2 and the INSERT adds K2
    ''' and K3. RECEP ends with the old K1, the staged K2 and the new K3. An empty TempRECEP leaves
    ''' RECEP unchanged.
    ''' </summary>
    Sub SaveRECEPData()
        '*----------------------------------------------*
        '| This sub saves RECEP data from grid to table |
        '*----------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        ' Open sits outside the Try, so a failed open throws before any transaction exists and the
        ' Finally never runs on an unopened connection.
        cm.Connection.Open()
        Try
        ' OleDb requires a command on a connection with a pending transaction to carry that
        ' transaction, or ExecuteNonQuery throws, so this must be set before either statement
        ' runs.
        cm.Transaction = cn.BeginTransaction()
        ' The key match uses plain equality, so a key column that is Null on both sides does not
        ' match. That RECEP row survives, and the INSERT still adds the staged copy, leaving two
        ' rows for that key.
        cm.CommandText = "DELETE * FROM RECEP WHERE EXISTS (SELECT * FROM TempRECEP WHERE (RECEP.RECID = TempRECEP.RECID) AND (RECEP.CO = TempRECEP.CO) AND (RECEP.AB = TempRECEP.AB) AND (RECEP.DIS = TempRECEP.DIS) AND ( RECEP.RECGROUP = TempRECEP.RECGROUP))"
        cm.ExecuteNonQuery()
        ' Keep this column list in step with both RECEP and TempRECEP, since a column added to
        ' either table is not copied until it is listed here. The two statements share one
        ' transaction, so if this INSERT throws, closing the connection brings back the rows deleted
        ' above. Nothing here drops duplicate keys within the staging table.
        cm.CommandText = "INSERT INTO RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ZONEWORK, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM TEMPRECEP"
        cm.ExecuteNonQuery()
        ' Only after this commit do the deleted and inserted rows become permanent. The Finally
        ' then closes the connection whether the commit ran or an exception skipped it.
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces PROPPNTS rows keyed by FACID, CO, AB, DIS, YEAR, ID and POINTID, so each staged
    ''' point overwrites only the point with the same POINTID. Other points of the same property
    ''' that are absent from the staging table are left in place.
    ''' </summary>
    Sub SavePROPPntsData()
        '*----------------------------------------------------------------*
        '| This sub saves PROPERTY POINT data from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM PROPPNTS WHERE EXISTS (SELECT * FROM TempPROPPNTS WHERE (PROPPNTS.FACID = TempPROPPNTS.FACID) AND (PROPPNTS.CO = TempPROPPNTS.CO) AND (PROPPNTS.AB = TempPROPPNTS.AB) AND (PROPPNTS.DIS = TempPROPPNTS.DIS) AND ( PROPPNTS.YEAR = TempPROPPNTS.YEAR) AND (PROPPNTS.ID = TempPROPPNTS.ID) AND (PROPPNTS.POINTID = TempPROPPNTS.POINTID))"
        cm.ExecuteNonQuery()
        ' Unlike BLDGPNTS, this row carries an ELEVATION column and has no TIER column.
        cm.CommandText = "INSERT INTO PROPPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, POINTID, PLOTORDER, UTME, UTMN, ELEVATION, UE_WGS84, UN_WGS84 FROM TEMPPROPPNTS"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces PROP rows keyed by FACID, CO, AB, DIS, YEAR and ID. Point rows in PROPPNTS are not
    ''' touched here; they change only through SavePROPPntsData.
    ''' </summary>
    Sub SavePROPData()
        '*--------------------------------------------------*
        '| This sub saves PROPERTY data from grid to table |
        '*--------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM PROP WHERE EXISTS (SELECT * FROM TempPROP WHERE (PROP.FACID = TempPROP.FACID) AND (PROP.CO = TempPROP.CO) AND (PROP.AB = TempPROP.AB) AND (PROP.DIS = TempPROP.DIS) AND ( PROP.YEAR = TempPROP.YEAR) AND (PROP.ID = TempPROP.ID))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO PROP SELECT YEAR, CO, FACID, AB, DIS, ID, DESCRIPTION, NPTS, ISDEFAULT FROM TEMPPROP"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces BLDGPNTS rows keyed by FACID, CO, AB, DIS, YEAR, ID, TIER and POINTID. The same
    ''' POINTID under two TIER values counts as two separate points.
    ''' </summary>
    Sub SaveBLDGPntsData()
        '*----------------------------------------------------------------*
        '| This sub saves BUILDING POINT data from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM BLDGPNTS WHERE EXISTS (SELECT * FROM TempBLDGPNTS WHERE (BLDGPNTS.FACID = TempBLDGPNTS.FACID) AND (BLDGPNTS.CO = TempBLDGPNTS.CO) AND (BLDGPNTS.AB = TempBLDGPNTS.AB) AND (BLDGPNTS.DIS = TempBLDGPNTS.DIS) AND ( BLDGPNTS.YEAR = TempBLDGPNTS.YEAR) AND (BLDGPNTS.ID = TempBLDGPNTS.ID) AND (BLDGPNTS.TIER = TempBLDGPNTS.TIER) AND (BLDGPNTS.POINTID = TempBLDGPNTS.POINTID))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO BLDGPNTS SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, POINTID, PLOTORDER, UTME, UTMN, UE_WGS84, UN_WGS84 FROM TEMPBLDGPNTS"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces BLDG rows keyed by FACID, CO, AB, DIS, YEAR, ID and TIER, one row per tier,
    ''' matching the tier-level part of the BLDGPNTS key.
    ''' </summary>
    Sub SaveBLDGData()
        '*--------------------------------------------------*
        '| This sub saves BUILDING data from grid to table |
        '*--------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM BLDG WHERE EXISTS (SELECT * FROM TempBLDG WHERE (BLDG.FACID = TempBLDG.FACID) AND (BLDG.CO = TempBLDG.CO) AND (BLDG.AB = TempBLDG.AB) AND (BLDG.DIS = TempBLDG.DIS) AND ( BLDG.YEAR = TempBLDG.YEAR) AND (BLDG.ID = TempBLDG.ID) AND (BLDG.TIER = TempBLDG.TIER))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO BLDG SELECT YEAR, CO, FACID, AB, DIS, ID, TIER, DESCRIPTION, HEIGHT, ELEVATION, NPTS, ISDEFAULT FROM TEMPBLDG"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces S_UP rows keyed by FACID, CO, AB, DIS, YEAR and POL, one row per pollutant per
    ''' facility-year. Staged pollutants are replaced, and pollutants not staged keep their stored
    ''' rows.
    ''' </summary>
    Sub SaveSUPData()
        '*----------------------------------------------------------------*
        '| This sub saves USE/PRODUCE/PRESENT-STATE INFORMATION from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM S_UP WHERE EXISTS (SELECT * FROM TempS_UP WHERE (S_UP.FACID = TempS_UP.FACID) AND (S_UP.CO = TempS_UP.CO) AND (S_UP.AB = TempS_UP.AB) AND (S_UP.DIS = TempS_UP.DIS) AND (S_UP.YEAR = TempS_UP.YEAR) AND (S_UP.POL = TempS_UP.POL))"
        cm.ExecuteNonQuery()
        ' YEAR comes after POL in this column list, unlike the PROP and BLDG saves where YEAR
        ' comes first, so each list follows its own table rather than a shared order.
        cm.CommandText = "INSERT INTO S_UP SELECT CO, FACID, AB, DIS, POL, YEAR, USED, PRODUCED, PRESENT, HOW_PRESENT, S_UPU, NOTE_SUP FROM TEMPS_UP"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces EXCESS rows keyed by FACID, CO, AB, DIS, YEAR, DEV, PROID and POL, the same eight
    ''' key columns that SaveEmissionData uses.
    ''' </summary>
    Sub SaveExcessData()
        '*----------------------------------------------------------------*
        '| This sub saves EXCESS EMISSIONS from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM EXCESS WHERE EXISTS (SELECT * FROM TempEXCESS WHERE (EXCESS.FACID = TempEXCESS.FACID) AND (EXCESS.CO = TempEXCESS.CO) AND (EXCESS.AB = TempEXCESS.AB) AND (EXCESS.DIS = TempEXCESS.DIS) AND ( EXCESS.YEAR = TempEXCESS.YEAR) AND (EXCESS.DEV = TempEXCESS.DEV) AND (EXCESS.PROID = TempEXCESS.PROID) AND (EXCESS.POL = TempEXCESS.POL))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO EXCESS SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, EXTYPE, EXQTR, EXYR, EXCESS FROM TEMPEXCESS"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces FACILITY rows keyed by FACID, CO, AB, DIS and YEAR. Every non-key column of a
    ''' matched row is overwritten from the staging row, including any the staging row leaves Null.
    ''' </summary>
    Sub SaveFacData()
        '*----------------------------------------------------------------*
        '| This sub saves FACILITY information from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM FACILITY WHERE EXISTS (SELECT * FROM TempFACILITY WHERE (FACILITY.FACID = TempFACILITY.FACID) AND (FACILITY.CO = TempFACILITY.CO) AND (FACILITY.AB = TempFACILITY.AB) AND (FACILITY.DIS = TempFACILITY.DIS) AND ( FACILITY.YEAR = TempFACILITY.YEAR))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO FACILITY SELECT CO, FACID, AB, DIS, YEAR, FRS_ID, GEOID, FSIC, FNAICS, FZIP, FZIPEXT, FCC, AREAC, PHONE, NEMP, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, XWORK, YWORK, ARB_LOC_METH, FACD1, FACD2, CODESIG, NO2DESIG, OZDESIG, PMDESIG, SO2DESIG, PCONTACT, FNAME, FSTREET, FCITY, MNAME, MSTREET, MCITY, MSTATE, MZIP, MZIPEXT, MCONTACT, AQCR, FACSUBCO, FAC_PHASE, FEE_CAT, FAC_FORECAST, PRIORITY, INDUSTRYWIDE, SMALL_COMM, FAC_LOC_ONLY, CERR_CODE, FAC_UPDATE, MAINTAINED, CHAPIS, VINTAGE_EMS, SIC_FEEREG, EXEMPT, SMALL_BUS, VINTAGE_RISK, VINTAGE_PS, NUM_SCC, PROXIMITY, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, TS, PRIORITYMULTIPLIER, HRA_CAN, CHRONIC_HI, ACUTE_HI, FACU_D, NOTE_FAC, PROXIMITYMETHOD, FSTATE, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84, USERID, RPF50M, POPDENFACT, OTHERFACT1N, OTHERFACT1, OTHERFACT2N, OTHERFACT2, OTHERFACT3N, OTHERFACT3, ANNUALOPHOUR, CAN_PRI_MULT, CHRONIC_PRI_MULT FROM TEMPFACILITY"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces STACK rows keyed by FACID, CO, AB, DIS, YEAR and STK, so each release point is
    ''' matched by its STK value within a facility-year.
    ''' </summary>
    Sub SaveReleaseData()
        '*----------------------------------------------------------------*
        '| This sub saves RELEASE POINT information from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM STACK WHERE EXISTS (SELECT * FROM TempSTACK WHERE (STACK.FACID = TempSTACK.FACID) AND (STACK.CO = TempSTACK.CO) AND (STACK.AB = TempSTACK.AB) AND (STACK.DIS = TempSTACK.DIS) AND (STACK.YEAR = TempSTACK.YEAR) AND (STACK.STK = TempSTACK.STK))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO STACK SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK, STKHT, STKDIAM, GT, GF, GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, SUTME_NAD83, SUTMN_NAD83, SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH, ELEV, SRCTYP, SYINIT, SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM TEMPSTACK"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces DEVICE rows keyed by FACID, CO, AB, DIS, YEAR and DEV. Processes and emissions
    ''' under a device are saved only by their own subs.
    ''' </summary>
    Sub SaveDeviceData()
        '*-----------------------------------------------------------*
        '| This sub saves DEVICE information from grid to table |
        '*-----------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM DEVICE WHERE EXISTS (SELECT * FROM TempDEVICE WHERE (DEVICE.FACID = TempDEVICE.FACID) AND (DEVICE.CO = TempDEVICE.CO) AND (DEVICE.AB = TempDEVICE.AB) AND (DEVICE.DIS = TempDEVICE.DIS) AND (DEVICE.YEAR = TempDEVICE.YEAR) AND (DEVICE.DEV = TempDEVICE.DEV))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO DEVICE SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO, SECT, TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF, EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV FROM TEMPDEVICE"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces PROCESS rows keyed by FACID, CO, AB, DIS, YEAR, DEV and PROID. STK is a plain
    ''' copied column here, not part of the key.
    ''' </summary>
    Sub SaveProcessData()
        '*----------------------------------------------------*
        '| This sub saves PROCESS data from grid to table |
        '*----------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM PROCESS WHERE EXISTS (SELECT * FROM TempPROCESS WHERE (PROCESS.FACID = TempPROCESS.FACID) AND (PROCESS.CO = TempPROCESS.CO) AND (PROCESS.AB = TempPROCESS.AB) AND (PROCESS.DIS = TempPROCESS.DIS) AND (PROCESS.YEAR = TempPROCESS.YEAR) AND (PROCESS.DEV = TempPROCESS.DEV) AND (PROCESS.PROID = TempPROCESS.PROID))"
        cm.ExecuteNonQuery()
        cm.CommandText = "INSERT INTO PROCESS SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT, FEBT, MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK, HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, MAXHR_PR, S, PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL, PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT FROM TEMPPROCESS"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces EMISSION rows keyed by FACID, CO, AB, DIS, YEAR, DEV, PROID and POL, one row per
    ''' pollutant per process.
    ''' </summary>
    Sub SaveEmissionData()
        '*----------------------------------------------------------------*
        '| This sub saves EMISSION/CONTROL information from grid to table |
        '*----------------------------------------------------------------*
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cm As New OleDb.OleDbCommand
        cm.Connection = cn
        cm.Connection.Open()
        Try
        cm.Transaction = cn.BeginTransaction()
        cm.CommandText = "DELETE * FROM EMISSION WHERE EXISTS (SELECT * FROM TempEMISSION WHERE (EMISSION.FACID = TempEMISSION.FACID) AND (EMISSION.CO = TempEMISSION.CO) AND (EMISSION.AB = TempEMISSION.AB) AND (EMISSION.DIS = TempEMISSION.DIS) AND (EMISSION.YEAR = TempEMISSION.YEAR) AND (EMISSION.DEV = TempEMISSION.DEV) AND (EMISSION.PROID = TempEMISSION.PROID) AND (EMISSION.POL = TempEMISSION.POL))"
        cm.ExecuteNonQuery()
        ' TempName and TempCategory, set in TempEMISSION by UpdateEMSRecords, are not in this
        ' list, so they stay in the staging table and never reach EMISSION.
        cm.CommandText = "INSERT INTO EMISSION SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3, EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID, CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED, ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS FROM TEMPEMISSION"
        cm.ExecuteNonQuery()
        cm.Transaction.Commit()
        Finally
            cn.Close()
        End Try

    End Sub

#End Region

#Region "UPDATE METHODS"

    ''' <summary>
    ''' Fills TempName and TempCategory on each TempEMISSION row whose POL matches a POLLUTANT row
    ''' in the utility database. The work is a single joined UPDATE run outside any transaction.
    ''' </summary>
    Sub UpdateEMSRecords()
        '*------------------------------------------------------------------------*
        '| This sub updates any field in the Emissions grid required to be synch- |
        '| -ed as per the reference tables. i.e. populates Pollutant Category     |
        '*------------------------------------------------------------------------*
        Dim con As New System.Data.OleDb.OleDbConnection
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim strTemp1 As String = ""
        con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        con.Open()
        Dim con1 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
        con1.Open()
        cmd = New System.Data.OleDb.OleDbCommand
        cmd.Connection = con
        ' The bracketed path lets Jet read POLLUTANT straight from the utility database file
        ' inside a statement run on con. TOXAPPEN 'CRIT' gives Criteria, 'G' gives GHG, and any
        ' other value, including Null, gives Toxics. POLABBREV '' gives UNKNOWN POLLUTANT, while a
        ' Null POLABBREV fails the comparison and is copied as Null.
        strTemp1 = "UPDATE TempEMISSION, [" & CCEIDARSUtilityTables & "].POLLUTANT SET TempName = IIf(POLLUTANT.POLABBREV = '', 'UNKNOWN POLLUTANT', POLLUTANT.POLABBREV), TempCategory = IIf(POLLUTANT.TOXAPPEN = 'CRIT', 'Criteria', IIf(POLLUTANT.TOXAPPEN = 'G', 'GHG', 'Toxics')) WHERE TempEMISSION.POL = POLLUTANT.POL"
        cmd.CommandText = strTemp1
        ' TempEMISSION rows whose POL has no match in POLLUTANT are left with whatever TempName
        ' and TempCategory they already held.
        cmd.ExecuteNonQuery()
        con.Close()
        con1.Close()
    End Sub

#End Region

End Class
