Partial Public Class fdeExcelImport
    Inherits Form

    Private Sub SaveToDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToDatabaseToolStripMenuItem.Click
        ' Answering No returns before any table is read or written.
        If MsgBox("WARNING! The imported data will overwrite the existing data " &
                  "that contain the same primary keys (e.g., YEAR, FACID, CO, " &
                  "AB, DIS).  And orphaned data will not be imported.  " &
                  "Do you wish to proceed?", vbYesNo, "Overwrite Warning") = vbNo Then Exit Sub
        SaveTEMPData()
        StatusLabel1.Text = "Transferring data in progress..."
        Me.Cursor = Cursors.WaitCursor
        ' The transfer runs on the UI thread, so the status text and wait cursor are painted here
        ' or not at all until it ends.
        Me.Refresh()

        ' Each Update* call stamps the staging rows (and for stacks fills the converted
        ' coordinates) and writes them back to the Temp table. The matching Save* call then copies
        ' the Temp table into the real one, so reversing the two would copy unstamped rows.
        Try
        Select Case TargetCtrl
            Case 0
                UpdateFACILITYRecords()
                SaveFacData()
            Case 1
                UpdateRELEASERecords()
                SaveReleaseData()
            Case 2
                UpdateDEVICERecords()
                SaveDeviceData()
            Case 3
                UpdatePROCESSRecords()
                SaveProcessData()
                ' This count is taken after SaveProcessData, so it excludes the orphan rows that
                ' step removed from TempPROCESS.
                PROCESSRecordsCount()
            Case 4
                ' DtTEMP is refilled through the shared DaTEMP after CheckDatabase, so the grid
                ' shows the rows as they stand before the emission rows are stamped.
                CheckDatabase()
                DtTEMP.Clear()
                DaTEMP.Fill(DtTEMP)
                SourceTEMP.DataSource = DtTEMP
                DataGridView2.DataSource = SourceTEMP
                DataGridView2.AutoResizeColumns()
                UpdateEMSRecords()
                InsertUDPollutantTags()
                SaveEmissionData()
                ' The count reads TempEMISSION after SaveEmissionData has run, so it reflects the
                ' staging table as that step left it.
                EmissionRecordCount()
        End Select
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Save Failed")
            Exit Sub
        Finally
            StatusLabel1.Text = "Ready"
            Me.Cursor = Cursors.Arrow
        End Try

        ' The project-level Excel import (ExcelImport) runs with no facility data entry window.
        If FDEFacDataEntry IsNot Nothing AndAlso Not FDEFacDataEntry.IsDisposed Then
        Select Case TargetCtrl
            Case 0
                ' FACILITY rows were replaced under the open data entry form, so that form is
                ' closed instead of rebound like the other cases.
                MsgBox("You have made changes directly to the facility table.  " &
                       "You will need to restart the Facility Data Entry window.  " &
                       "Click OK to close the form.", vbInformation, "Closing Facility Data Entry")
                FDEFacDataEntry.DialogResult = DialogResult.Cancel ' Mono ignores Close() on a form behind an open modal dialog; this ends its ShowDialog.
            Case 1
                FDEFacDataEntry.UpdateTreeView1()
                FDEFacDataEntry.ReleaseDataBind()
            Case 2
                FDEFacDataEntry.UpdateTreeView1()
                FDEFacDataEntry.DeviceDataBind()
            Case 3
                FDEFacDataEntry.UpdateTreeView1()
                FDEFacDataEntry.ProcessDataBind()
            Case 4
                FDEFacDataEntry.UpdateTreeView1()
                FDEFacDataEntry.EmsDataBind()
        End Select
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads TempFACILITY through a command builder and reports how many staging rows it holds.
    ''' Nothing in the rows is changed.
    ''' </summary>
    Public Sub UpdateFACILITYRecords()
        Dim FACAffectedRows As Integer
        Dim FACConnection As New OleDb.OleDbConnection  'database connection object
        Dim FACSQLString As String = ""          'SQL Strings!
        Dim FACTimeStamp As Date = Now

        FACConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                  & "Data Source=" & CDatabase & "")


        'Open DB connection:
        FACConnection.Open()
        Dim FACTempTable As New DataTable

        FACSQLString = "SELECT * FROM TempFACILITY"

        Dim FACDataAdapter As New OleDb.OleDbDataAdapter(FACSQLString, FACConnection)

        'Clear the table because we want all of the data fresh from the DB.
        FACTempTable.Clear()

        'Fill the table with the DA's SQL select query
        FACDataAdapter.Fill(FACTempTable)
        ' The builder derives UPDATE and DELETE from the SELECT, so the staging table must expose
        ' a primary key or unique column, or GetUpdateCommand throws.
        Dim FACCommandBuilder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(FACDataAdapter)
        ' The brackets are set before the Get*Command calls, so column names such as YEAR are
        ' quoted in the generated SQL.
        FACCommandBuilder.QuotePrefix = "["
        FACCommandBuilder.QuoteSuffix = "]"
        FACDataAdapter.UpdateCommand = FACCommandBuilder.GetUpdateCommand()
        FACDataAdapter.DeleteCommand = FACCommandBuilder.GetDeleteCommand()
        FACDataAdapter.InsertCommand = FACCommandBuilder.GetInsertCommand()
        ' Fill leaves every row Unchanged and none are edited here, so Update sends no statements.
        ' The count shown below is the number of rows read, not the number written.
        FACAffectedRows = FACDataAdapter.Update(FACTempTable)

        FACTempTable.AcceptChanges()

        'Close DB connection
        FACConnection.Close()

        MsgBox(FACTempTable.Rows.Count.ToString + " records have been saved to your database.  Use the Data Entry Form to edit the records.", vbInformation, "Data Saved")

    End Sub

    ''' <summary>
    ''' Replaces FACILITY rows that share a key with TempFACILITY, then appends every staging row.
    ''' </summary>
    Public Sub SaveFacData()
        Dim FACConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                        & "Data Source=" & CDatabase & "")
        Dim FACCommand As New OleDb.OleDbCommand With {
            .Connection = FACConnection
        }

        FACCommand.Connection.Open()
        FACCommand.Transaction = FACConnection.BeginTransaction()
        Try

        ' Overwrite is delete-then-insert. Every FACILITY row whose full key (FACID, CO, AB, DIS,
        ' YEAR) appears in TempFACILITY is removed first. A staging row with a NULL key field
        ' matches nothing, since NULL = NULL is not true, but it is still inserted below.
        FACCommand.CommandText = "DELETE * FROM FACILITY WHERE EXISTS " &
            "(SELECT * FROM TempFACILITY WHERE " &
            "(FACILITY.FACID = TempFACILITY.FACID) AND " &
            "(FACILITY.CO = TempFACILITY.CO) AND " &
            "(FACILITY.AB = TempFACILITY.AB) AND " &
            "(FACILITY.DIS = TempFACILITY.DIS) AND " &
            "( FACILITY.YEAR = TempFACILITY.YEAR))"

        FACCommand.ExecuteNonQuery()

        ' SELECT * with no target column list maps by position, so TempFACILITY must have
        ' FACILITY's columns in the same order and number. The two statements share one
        ' transaction, so if this INSERT fails the delete is rolled back when the connection closes.
        FACCommand.CommandText = "INSERT INTO FACILITY SELECT * FROM TEMPFACILITY"
        FACCommand.ExecuteNonQuery()
        FACCommand.Transaction.Commit()
        Finally
            FACConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' For each staging stack row with a full user coordinate, derives the UTM, Albers and geodetic
    ''' coordinates in NAD27, NAD83 and WGS84. It stamps every row and writes the rows back to
    ''' TempSTACK.
    ''' </summary>
    Public Sub UpdateRELEASERecords()
        Dim releaseAffectedRows As Integer
        Dim CommitPoint As Integer
        Dim ZoneOut As Integer
        Dim releaseConnection As New OleDb.OleDbConnection  'database connection object
        Dim releaseSQLString As String = ""      'SQL Strings!
        Dim NAD83_X, NAD83_Y As Double
        Dim NAD27_X, NAD27_Y As Double
        Dim WGS84_X, WGS84_Y As Double
        Dim XSTK_TA83, YSTK_TA83 As Double
        Dim XSTK_TA27, YSTK_TA27 As Double
        Dim XSTK_TA_WGS84, YSTK_TA_WGS84 As Double
        Dim NAD83_Lon, NAD83_Lat As Double
        Dim NAD27_Lon, NAD27_Lat As Double
        Dim WGS84_Lon, WGS84_Lat As Double
        Dim InitialDatum, ZoneNo As String
        Dim InitialX, InitialY As Double
        Dim UTMZONE As Integer
        ' Now is taken once, so every row in this batch gets the same update time.
        Dim releaseTimeStamp As Date = Now

        Dim DiffZone As Boolean = False

        releaseConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                      & "Data Source=" & CDatabase & "")

        releaseConnection.Open()

        Dim releaseRecord As DataRow
        Dim releaseTempTable As New DataTable
        Try
        releaseSQLString = "SELECT * FROM TempSTACK"
        Dim releaseDataAdapter As New OleDb.OleDbDataAdapter(releaseSQLString, releaseConnection)
        'Clear the table because we want all of the data fresh from the DB.
        releaseTempTable.Clear()
        'Fill the table with the DA's SQL select query
        releaseDataAdapter.Fill(releaseTempTable)
        ' Only rows with items 15, 16, 18, 19 and 21 all present are converted. Any other row
        ' keeps its coordinates and only gets the time stamp at item 41.
        For Each releaseRecord In releaseTempTable.Rows
            If Not IsDBNull(releaseRecord.Item(15)) _
            And Not IsDBNull(releaseRecord.Item(16)) _
            And Not IsDBNull(releaseRecord.Item(21)) _
            And Not IsDBNull(releaseRecord.Item(18)) _
            And Not IsDBNull(releaseRecord.Item(19)) Then
                GeoInitialize()
                InitialDatum = releaseRecord.Item(15)
                ZoneNo = releaseRecord.Item(16)
                ' Item 21 is converted to Integer here, so a non-numeric zone throws. Every branch
                ' below overwrites CommitPoint before it is used.
                CommitPoint = releaseRecord.Item(21)
                InitialX = releaseRecord.Item(18)
                InitialY = releaseRecord.Item(19)
                ' ZoneNo is compared with "NAD83", "NAD27" and "WGS84" below, so item 16 carries
                ' the input datum name. SetDatumInputOutput must run before every Convert call,
                ' because each call pairs that input datum with the output datum the next
                ' conversion uses.
                Select Case InitialDatum
                    Case "DD" 'Initial datum is in Geodetic Decimal Degrees, convert to UTM zone 10 & 11 and geodetic.
                        'Change UTM zone information if user converted within DD
                        If DiffZone Then
                            If InitialX > -120 Then
                                CommitPoint = 10
                            Else
                                CommitPoint = 11
                            End If
                        Else
                            CommitPoint = 0
                        End If

                        SetDatumInputOutput(ZoneNo, "NAD83")
                        'Set output to UTM zone 10 & 11 NAD 83 (North American Datum of 1983).
                        ConvertGeodeticToUTM(InitialY, InitialX, CommitPoint, NAD83_X, NAD83_Y, ZoneOut)
                        ' UTM results come back in meters and are stored in kilometers, e.g.
                        ' 412345.6 m is stored as 412.3456. Albers results are kept in meters.
                        NAD83_X = NAD83_X / 1000
                        NAD83_Y = NAD83_Y / 1000

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        'Set output to UTM zone 10 & 11 NAD 27 (North American Datum of 1927).
                        ConvertGeodeticToUTM(InitialY, InitialX, CommitPoint, NAD27_X, NAD27_Y, ZoneOut)
                        NAD27_X = NAD27_X / 1000
                        NAD27_Y = NAD27_Y / 1000

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        'Set output to UTM zone 10 & 11 WGS 84 (World Geodetic System 1984)
                        ConvertGeodeticToUTM(InitialY, InitialX, CommitPoint, WGS84_X, WGS84_Y, ZoneOut)
                        WGS84_X = WGS84_X / 1000
                        WGS84_Y = WGS84_Y / 1000

                        'Albers equivalent area projection
                        SetDatumInputOutput(ZoneNo, "NAD83")
                        ConvertGeodeticToAlbers(InitialY, InitialX, XSTK_TA83, YSTK_TA83)

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        ConvertGeodeticToAlbers(InitialY, InitialX, XSTK_TA27, YSTK_TA27)

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        ConvertGeodeticToAlbers(InitialY, InitialX, XSTK_TA_WGS84, YSTK_TA_WGS84)

                        'Convert lat/lon coordinates to NAD 27 and NAD 83.
                        If ZoneNo = "NAD83" Then
                            'Input coords are NAD83 lat/lons, clone them rather than running a transform
                            NAD83_Lon = InitialY
                            NAD83_Lat = InitialX
                        Else
                            SetDatumInputOutput(ZoneNo, "NAD83")
                            'input datum = other, output datum = NAD83
                            ConvertGeodeticToGeodetic(InitialY, InitialX, NAD83_Lon, NAD83_Lat)
                        End If

                        If ZoneNo = "NAD27" Then
                            NAD27_Lon = InitialY
                            NAD27_Lat = InitialX
                        Else
                            SetDatumInputOutput(ZoneNo, "NAD27")
                            'input datum = other, output datum = NAD27
                            ConvertGeodeticToGeodetic(InitialY, InitialX, NAD27_Lon, NAD27_Lat)
                        End If

                        If ZoneNo = "WGS84" Then
                            WGS84_Lon = InitialY
                            WGS84_Lat = InitialX
                        Else
                            SetDatumInputOutput(ZoneNo, "WGS84")
                            'input datum = other, output datum = WGS84
                            ConvertGeodeticToGeodetic(InitialY, InitialX, WGS84_Lon, WGS84_Lat)
                        End If

                    Case "TA" 'Initial datum is in Albers, convert to UTM zone 10 & 11 and geodetic.
                        CommitPoint = 0

                        SetDatumInputOutput(ZoneNo, "NAD83")
                        ConvertAlbersToUTM(InitialX, InitialY, CommitPoint, NAD83_X, NAD83_Y, ZoneOut)
                        NAD83_X = NAD83_X / 1000
                        NAD83_Y = NAD83_Y / 1000

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        ConvertAlbersToUTM(InitialX, InitialY, CommitPoint, NAD27_X, NAD27_Y, ZoneOut)
                        NAD27_X = NAD27_X / 1000
                        NAD27_Y = NAD27_Y / 1000

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        ConvertAlbersToUTM(InitialX, InitialY, CommitPoint, WGS84_X, WGS84_Y, ZoneOut)
                        WGS84_X = WGS84_X / 1000
                        WGS84_Y = WGS84_Y / 1000

                        SetDatumInputOutput(ZoneNo, "NAD83")
                        If ZoneNo = "NAD83" Then
                            XSTK_TA83 = InitialX
                            YSTK_TA83 = InitialY
                        Else
                            ConvertAlbersToAlbers(InitialX, InitialY, XSTK_TA83, YSTK_TA83)
                        End If

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        If ZoneNo = "NAD27" Then
                            XSTK_TA27 = InitialX
                            YSTK_TA27 = InitialY
                        Else
                            ConvertAlbersToAlbers(InitialX, InitialY, XSTK_TA27, YSTK_TA27)
                        End If

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        If ZoneNo = "WGS84" Then
                            XSTK_TA_WGS84 = InitialX
                            YSTK_TA_WGS84 = InitialY
                        Else
                            ConvertAlbersToAlbers(InitialX, InitialY, XSTK_TA_WGS84, YSTK_TA_WGS84)
                        End If

                        'Convert lat/lon coordinates to NAD 27 and NAD 83
                        SetDatumInputOutput(ZoneNo, "NAD83")
                        ConvertAlbersToGeodetic(InitialX, InitialY, NAD83_Lon, NAD83_Lat)
                        SetDatumInputOutput(ZoneNo, "NAD27")
                        ConvertAlbersToGeodetic(InitialX, InitialY, NAD27_Lon, NAD27_Lat)
                        SetDatumInputOutput(ZoneNo, "WGS84")
                        ConvertAlbersToGeodetic(InitialX, InitialY, WGS84_Lon, WGS84_Lat)

                    Case "U10", "U11" 'Initial datum is in UTM zone 10 or 11, convert to each other and geodetic.
                        ' UTMZONE holds the number of the original UTM zone.
                        If InitialDatum = "U10" Then UTMZONE = 10 Else UTMZONE = 11
                        ' CommitPoint holds the number of the target UTM zone.
                        If DiffZone = True Then
                            If UTMZONE = 10 Then
                                CommitPoint = 11
                            Else
                                CommitPoint = 10
                            End If
                        Else
                            CommitPoint = UTMZONE
                        End If

                        ' With no zone change and NAD83 input, the stored kilometers are copied
                        ' unchanged and ZoneOut keeps the original zone.
                        If ZoneNo = "NAD83" And DiffZone = False Then
                            'input datum = NAD83, just update the coordinates (do not need to run a transform)
                            NAD83_X = InitialX
                            NAD83_Y = InitialY
                            ZoneOut = UTMZONE
                        Else
                            'transform input coordinates to the target zone (zone number saved in ZoneOut)
                            ZoneOut = CommitPoint
                            SetDatumInputOutput(ZoneNo, "NAD83")
                            ' Stored UTM values are kilometers, so they are scaled to meters for
                            ' the transform, e.g. 412.3456 becomes 412345.6, and divided back
                            ' afterwards.
                            ConvertUTMToUTM(InitialX * 1000, InitialY * 1000, UTMZONE, NAD83_X, NAD83_Y, ZoneOut)
                            NAD83_X = NAD83_X / 1000
                            NAD83_Y = NAD83_Y / 1000
                        End If

                        If ZoneNo = "NAD27" And DiffZone = False Then
                            'input datum = NAD27, just update the coordinates (do not need to run a transform)
                            NAD27_X = InitialX
                            NAD27_Y = InitialY
                        Else
                            'transform input coordinates to the target zone (zone number saved in ZoneOut)
                            ZoneOut = CommitPoint
                            SetDatumInputOutput(ZoneNo, "NAD27")
                            ConvertUTMToUTM(InitialX * 1000, InitialY * 1000, UTMZONE, NAD27_X, NAD27_Y, ZoneOut)
                            NAD27_X = NAD27_X / 1000
                            NAD27_Y = NAD27_Y / 1000

                        End If

                        If ZoneNo = "WGS84" And DiffZone = False Then
                            WGS84_X = InitialX
                            WGS84_Y = InitialY
                        Else
                            'transform input coordinates to the target zone (zone number saved in ZoneOut)
                            ZoneOut = CommitPoint
                            SetDatumInputOutput(ZoneNo, "WGS84")
                            ConvertUTMToUTM(InitialX * 1000, InitialY * 1000, UTMZONE, WGS84_X, WGS84_Y, ZoneOut)
                            WGS84_X = WGS84_X / 1000
                            WGS84_Y = WGS84_Y / 1000
                        End If

                        'UTM zone conversion done, convert respective coordinates to albers and geodetic.
                        'Output is in albers (meters), geodetic (decimal degrees).
                        SetDatumInputOutput(ZoneNo, "NAD83")
                        ' Albers and geodetic outputs are always computed from the original zone
                        ' UTMZONE, not from the target zone in CommitPoint.
                        ConvertUTMToAlbers(InitialX * 1000, InitialY * 1000, UTMZONE, XSTK_TA83, YSTK_TA83)

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        ConvertUTMToAlbers(InitialX * 1000, InitialY * 1000, UTMZONE, XSTK_TA27, YSTK_TA27)

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        ConvertUTMToAlbers(InitialX * 1000, InitialY * 1000, UTMZONE, XSTK_TA_WGS84, YSTK_TA_WGS84)

                        SetDatumInputOutput(ZoneNo, "NAD83")
                        ConvertUTMToGeodetic(InitialX * 1000, InitialY * 1000, UTMZONE, NAD83_Lon, NAD83_Lat)

                        SetDatumInputOutput(ZoneNo, "NAD27")
                        ConvertUTMToGeodetic(InitialX * 1000, InitialY * 1000, UTMZONE, NAD27_Lon, NAD27_Lat)

                        SetDatumInputOutput(ZoneNo, "WGS84")
                        ConvertUTMToGeodetic(InitialX * 1000, InitialY * 1000, UTMZONE, WGS84_Lon, WGS84_Lat)

                    Case Else
                        releaseRecord.Item(41) = releaseTimeStamp
                        Continue For
                End Select
                ' The coordinate variables are declared outside the loop. An InitialDatum other
                ' than DD, TA, U10 or U11 goes to Case Else, which only stamps the row and keeps
                ' its coordinates. The zone
                ' written is whatever ZoneOut held after the last UTM step of the branch.
                releaseRecord.Item(21) = ZoneOut
                releaseRecord.Item(22) = NAD27_X
                releaseRecord.Item(23) = NAD27_Y
                releaseRecord.Item(24) = NAD83_X
                releaseRecord.Item(25) = NAD83_Y
                releaseRecord.Item(26) = NAD83_Lon
                releaseRecord.Item(27) = NAD83_Lat
                releaseRecord.Item(28) = XSTK_TA83
                releaseRecord.Item(29) = YSTK_TA83
                ' The stamp is set by ordinal; 41 lines up with STKU_D in SaveReleaseData's INSERT
                ' list. Reordering TempSTACK's columns would shift every ordinal here.
                releaseRecord.Item(41) = releaseTimeStamp
                releaseRecord.Item(44) = WGS84_Lat
                releaseRecord.Item(45) = WGS84_Lon
                releaseRecord.Item(46) = WGS84_X
                releaseRecord.Item(47) = WGS84_Y

            Else
                releaseRecord.Item(41) = releaseTimeStamp
            End If

        Next   'Next record in release

        'Save Modified Fields for STACK Table
        Dim releaseCommandBuilder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(releaseDataAdapter)
        releaseCommandBuilder.QuotePrefix = "["
        releaseCommandBuilder.QuoteSuffix = "]"
        releaseDataAdapter.UpdateCommand = releaseCommandBuilder.GetUpdateCommand()
        releaseDataAdapter.DeleteCommand = releaseCommandBuilder.GetDeleteCommand()
        releaseDataAdapter.InsertCommand = releaseCommandBuilder.GetInsertCommand()
        ' Every row was given a time stamp in the loop, so every row is sent back to TempSTACK.
        releaseAffectedRows = releaseDataAdapter.Update(releaseTempTable)

        releaseTempTable.AcceptChanges()

        'Close DB connection
        Finally
            releaseConnection.Close()
        End Try

        ' The count is the number of rows read from TempSTACK, not releaseAffectedRows.
        MsgBox(releaseTempTable.Rows.Count.ToString + " records have been saved to your database.  Use the Data Entry Form to edit the records.", vbInformation, "Data Saved")

    End Sub

    ''' <summary>
    ''' Replaces STACK rows whose key appears in TempSTACK, then appends every staging row.
    ''' </summary>
    Public Sub SaveReleaseData()
        Dim releaseConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                            & "Data Source=" & CDatabase & "")
        Dim releaseCommand As New OleDb.OleDbCommand With {
            .Connection = releaseConnection
        }

        releaseCommand.Connection.Open()
        releaseCommand.Transaction = releaseConnection.BeginTransaction()
        Try

        ' The STACK key is the facility key plus STK.
        releaseCommand.CommandText = "DELETE * FROM STACK WHERE EXISTS " &
            "(SELECT * FROM TempSTACK WHERE " &
            "(STACK.FACID = TempSTACK.FACID) AND " &
            "(STACK.CO = TempSTACK.CO) AND " &
            "(STACK.AB = TempSTACK.AB) AND " &
            "(STACK.DIS = TempSTACK.DIS) AND " &
            "(STACK.YEAR = TempSTACK.YEAR) AND " &
            "(STACK.STK = TempSTACK.STK))"


        releaseCommand.ExecuteNonQuery()

        ' No target column list is given, so this list must follow STACK's column order exactly. A
        ' column added to STACK needs an entry here at the same position.
        releaseCommand.CommandText = "INSERT INTO STACK SELECT CO, FACID, AB, DIS, STK, YEAR, STACKNAME, AIRS_STACK, STKHT, STKDIAM, GT, GF, " _
                & "GV, GEOID, GEOID_STK, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, LOC_METH, UTMZONE, SUTME_NAD27, SUTMN_NAD27, " _
                & "SUTME_NAD83, SUTMN_NAD83, SLAT_NAD83, SLON_NAD83, XSTK_TA83, YSTK_TA83, XWORK, YWORK, ARB_LOC_METH, ELEV, SRCTYP, SYINIT, " _
                & "SZINIT, XINIT, YINIT, ANGLE, PITVOL, STKU_D, NOTE_STK, ISDEFAULT, LON_WGS84, LAT_WGS84, UE_WGS84, UN_WGS84 FROM TEMPSTACK"
        releaseCommand.ExecuteNonQuery()
        releaseCommand.Transaction.Commit()
        Finally
            releaseConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Stamps every TempDEVICE row with the update time and writes the rows back to the staging
    ''' table.
    ''' </summary>
    Public Sub UpdateDEVICERecords()
        Dim deviceAffectedRows As Integer
        Dim deviceConnection As New OleDb.OleDbConnection  'database connection object
        Dim deviceSQLString As String = ""          'SQL Strings!
        ' Taken once, so all rows in the batch share one time stamp.
        Dim deviceTimeStamp As Date = Now

        deviceConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                     & "Data Source=" & CDatabase & "")


        'Open DB connection:
        deviceConnection.Open()

        Dim deviceTempTable As New DataTable

        deviceSQLString = "SELECT * FROM TempDEVICE"

        Dim deviceDataAdapter As New OleDb.OleDbDataAdapter(deviceSQLString, deviceConnection)

        'Clear the table because we want all of the data fresh from the DB.
        deviceTempTable.Clear()

        'Fill the table with the DA's SQL select query
        deviceDataAdapter.Fill(deviceTempTable)

        'Stamp each record in the temp table with the update time
        Dim deviceRecord As DataRow
        For Each deviceRecord In deviceTempTable.Rows
            ' Ordinal 31 lines up with DEVU_D in SaveDeviceData's INSERT list, so reordering
            ' TempDEVICE's columns moves the stamp to another field.
            deviceRecord.Item(31) = deviceTimeStamp
        Next

        'Save Modified Fields for DEVICE Table
        Dim deviceCommandBuilder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(deviceDataAdapter)
        deviceCommandBuilder.QuotePrefix = "["
        deviceCommandBuilder.QuoteSuffix = "]"
        deviceDataAdapter.UpdateCommand = deviceCommandBuilder.GetUpdateCommand()
        deviceDataAdapter.DeleteCommand = deviceCommandBuilder.GetDeleteCommand()
        deviceDataAdapter.InsertCommand = deviceCommandBuilder.GetInsertCommand()
        deviceAffectedRows = deviceDataAdapter.Update(deviceTempTable)

        deviceTempTable.AcceptChanges()

        'Close DB connection
        deviceConnection.Close()

        MsgBox(deviceTempTable.Rows.Count.ToString + " records have been saved to your database.  Use the Data Entry Form to edit the records.", vbInformation, "Data Saved")

    End Sub

    ''' <summary>
    ''' Replaces DEVICE rows whose key appears in TempDEVICE, then appends every staging row.
    ''' </summary>
    Public Sub SaveDeviceData()
        Dim deviceConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                          & "Data Source=" & CDatabase & "")
        Dim deviceCommand As New OleDb.OleDbCommand With {
            .Connection = deviceConnection
        }

        deviceCommand.Connection.Open()
        deviceCommand.Transaction = deviceConnection.BeginTransaction()
        Try

        ' The DEVICE key is the facility key plus DEV.
        deviceCommand.CommandText = "DELETE * FROM DEVICE WHERE EXISTS " &
            "(SELECT * FROM TempDEVICE WHERE " &
            "(DEVICE.FACID = TempDEVICE.FACID) AND " &
            "(DEVICE.CO = TempDEVICE.CO) AND " &
            "(DEVICE.AB = TempDEVICE.AB) AND " &
            "(DEVICE.DIS = TempDEVICE.DIS) AND " &
            "(DEVICE.YEAR = TempDEVICE.YEAR) AND " &
            "(DEVICE.DEV = TempDEVICE.DEV))"

        deviceCommand.ExecuteNonQuery()
        ' The values map by position onto DEVICE's columns, so this list must keep DEVICE's column
        ' order.
        deviceCommand.CommandText = "INSERT INTO DEVICE SELECT CO, FACID, AB, DIS, DEV, YEAR, AIRS_POINT, DEVNM, DEVCAP, NUMDEV, DEVSUBCO, SECT, " _
                & "TWNSHP, TWNSHPB, RANGE, RANGEB, DEVD1, DEVD2, PERID, EQSIZE, EQSIZE_CF, EQUNITC, EQTYPEC, CANCEREPP, NONCANCEREPP, ACUTEEPP, CHRONICEPP, " _
                & "CANCERDAP, NONCANCERDAP, ACUTEDAP, CHRONICDAP, DEVU_D, NOTE_DEV FROM TEMPDEVICE"
        deviceCommand.ExecuteNonQuery()
        deviceCommand.Transaction.Commit()
        Finally
            deviceConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Stamps every TempPROCESS row with the update time and writes the rows back to the staging
    ''' table.
    ''' </summary>
    Public Sub UpdatePROCESSRecords()
        Dim processAffectedRows As Integer
        Dim processConnection As New OleDb.OleDbConnection  'database connection object
        Dim processSQLString As String = ""          'SQL Strings!
        Dim processTimeStamp As Date = Now

        processConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                      & "Data Source=" & CDatabase & "")


        'Open DB connection:
        processConnection.Open()

        Dim processTempTable As New DataTable

        processSQLString = "SELECT * FROM TempPROCESS"

        Dim processDataAdapter As New OleDb.OleDbDataAdapter(processSQLString, processConnection)

        'Clear the table because we want all of the data fresh from the DB.
        processTempTable.Clear()

        'Fill the table with the DA's SQL select query
        processDataAdapter.Fill(processTempTable)

        'Stamp each record in the temp table with the update time
        Dim processRecord As DataRow
        For Each processRecord In processTempTable.Rows
            ' Ordinal 47 lines up with PRUP_D in SaveProcessData's INSERT list, so TempPROCESS's
            ' column order must stay fixed.
            processRecord.Item(47) = processTimeStamp
        Next

        'Save Modified Fields for PROCESS Table
        Dim processCommandBuilder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(processDataAdapter)
        processCommandBuilder.QuotePrefix = "["
        processCommandBuilder.QuoteSuffix = "]"
        processDataAdapter.UpdateCommand = processCommandBuilder.GetUpdateCommand()
        processDataAdapter.DeleteCommand = processCommandBuilder.GetDeleteCommand()
        processDataAdapter.InsertCommand = processCommandBuilder.GetInsertCommand()
        ' No count is shown here. PROCESSRecordsCount reports it later, after orphan rows are
        ' removed.
        processAffectedRows = processDataAdapter.Update(processTempTable)

        processTempTable.AcceptChanges()

        'Close DB connection
        processConnection.Close()

    End Sub

    ''' <summary>
    ''' Reads TempPROCESS only to report its row count; nothing is written.
    ''' </summary>
    Public Sub PROCESSRecordsCount()
        Dim processConnection As New OleDb.OleDbConnection  'database connection object
        Dim processSQLString As String = ""          'SQL Strings!

        processConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                      & "Data Source=" & CDatabase & "")


        'Open DB connection:
        processConnection.Open()
        Dim processTempTable As New DataTable


        processSQLString = "SELECT * FROM TempPROCESS"

        Dim processDataAdapter As New OleDb.OleDbDataAdapter(processSQLString, processConnection)


        'Clear the table because we want all of the data fresh from the DB.
        processTempTable.Clear()


        'Fill the table with the DA's SQL select query
        processDataAdapter.Fill(processTempTable)

        'Close DB connection
        processConnection.Close()

        MsgBox(processTempTable.Rows.Count.ToString + " records have been saved to your database.  Use the Data Entry Form to edit the records.", vbInformation, "Data Saved")
    End Sub

    ''' <summary>
    ''' Deletes matching PROCESS rows, drops staging rows without a parent DEVICE, then appends what
    ''' remains.
    ''' </summary>
    Public Sub SaveProcessData()
        Dim processConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                           & "Data Source=" & CDatabase & "")
        Dim processCommand As New OleDb.OleDbCommand With {
            .Connection = processConnection
        }

        'Open DB connection:
        processCommand.Connection.Open()
        processCommand.Transaction = processConnection.BeginTransaction()
        Try

        ' The PROCESS key is the facility key plus DEV and PROID.
        processCommand.CommandText = "DELETE * FROM PROCESS WHERE EXISTS " &
            "(SELECT * FROM TempPROCESS WHERE " &
            "(PROCESS.FACID = TempPROCESS.FACID) AND " &
            "(PROCESS.CO = TempPROCESS.CO) AND " &
            "(PROCESS.AB = TempPROCESS.AB) AND " &
            "(PROCESS.DIS = TempPROCESS.DIS) AND " &
            "(PROCESS.YEAR = TempPROCESS.YEAR) AND " &
            "(PROCESS.DEV = TempPROCESS.DEV) AND " &
            "(PROCESS.PROID = TempPROCESS.PROID))"

        processCommand.ExecuteNonQuery()

        ' Staging rows with no DEVICE row of the same key are deleted from TempPROCESS itself.
        ' They are neither inserted below nor counted by PROCESSRecordsCount.
        processCommand.CommandText = "DELETE * FROM TempPROCESS WHERE NOT EXISTS " &
            "(SELECT * FROM DEVICE WHERE " &
            "(DEVICE.FACID = TempPROCESS.FACID) AND " &
            "(DEVICE.CO = TempPROCESS.CO) AND " &
            "(DEVICE.AB = TempPROCESS.AB) AND " &
            "(DEVICE.DIS = TempPROCESS.DIS) AND " &
            "(DEVICE.YEAR = TempPROCESS.YEAR) AND " &
            "(DEVICE.DEV = TempPROCESS.DEV))"

        processCommand.ExecuteNonQuery()

        ' The values map by position onto PROCESS's columns, so this list must keep PROCESS's
        ' column order.
        processCommand.CommandText = "INSERT INTO PROCESS SELECT CO, FACID, AB, DIS, DEV, PROID, YEAR, SCC, SIC, NAICS, STK, JANT, FEBT, " _
                & "MART, APRT, MAYT, JUNT, JULT, AUGT, SEPT, OCTT, NOVT, DECT, DPWK, HPDY, WPYR, PR, PRUNITS, OUTPUT, UPR, MAXD, HEAT, ASH, " _
                & "MAXHR_PR, S, PRUP, PRUPID, YREST, SEST, PROD1, PROD2, CONF, PRDESC, PRORIG, PRREL, SPATIAL, PR_FORECAST, PRUP_D, NOTE_PRO, ISDEFAULT FROM TEMPPROCESS"
        processCommand.ExecuteNonQuery()
        processCommand.Transaction.Commit()
        Finally
            processConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Stamps every TempEMISSION row with the update time and writes the rows back to the staging
    ''' table.
    ''' </summary>
    Public Sub UpdateEMSRecords()
        Dim emissionAffectedRows As Integer
        Dim emissionConnection As New OleDb.OleDbConnection  'database connection object
        Dim emissionSQLString As String = ""          'SQL Strings!
        Dim emissionTimeStamp As Date = Now

        emissionConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                       & "Data Source=" & CDatabase & "")


        'Open DB connection:
        emissionConnection.Open()

        Dim emissionTempTable As New DataTable

        emissionSQLString = "SELECT * FROM TempEMISSION"

        Dim emissionDataAdapter As New OleDb.OleDbDataAdapter(emissionSQLString, emissionConnection)

        'Clear the table because we want all of the data fresh from the DB.
        emissionTempTable.Clear()

        'Fill the table with the DA's SQL select query
        emissionDataAdapter.Fill(emissionTempTable)

        'Modify the UpdateTime field in the temp table to today's date (in case later crosschecks are made)
        Dim emissionRecord As DataRow
        For Each emissionRecord In emissionTempTable.Rows
            ' The stamp is written by ordinal 34, so TempEMISSION's column order must stay fixed.
            emissionRecord.Item(34) = emissionTimeStamp
        Next


        'Save Modified Fields for Emission Table
        Dim emissionCommandBuilder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(emissionDataAdapter)
        emissionCommandBuilder.QuotePrefix = "["
        emissionCommandBuilder.QuoteSuffix = "]"
        emissionDataAdapter.UpdateCommand = emissionCommandBuilder.GetUpdateCommand()
        emissionDataAdapter.DeleteCommand = emissionCommandBuilder.GetDeleteCommand()
        emissionDataAdapter.InsertCommand = emissionCommandBuilder.GetInsertCommand()
        emissionAffectedRows = emissionDataAdapter.Update(emissionTempTable)

        emissionTempTable.AcceptChanges()

        'Close DB connection
        emissionConnection.Close()

    End Sub

    ''' <summary>
    ''' Reads TempEMISSION only to report its row count; nothing is written.
    ''' </summary>
    Public Sub EmissionRecordCount()
        Dim emissionConnection As New OleDb.OleDbConnection  'database connection object
        Dim emissionSQLString As String = ""          'SQL Strings!

        emissionConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                       & "Data Source=" & CDatabase & "")


        'Open DB connection:
        emissionConnection.Open()
        Dim emissionTempTable As New DataTable


        emissionSQLString = "SELECT * FROM TempEMISSION"

        Dim emissionDataAdapter As New OleDb.OleDbDataAdapter(emissionSQLString, emissionConnection)


        'Clear the table because we want all of the data fresh from the DB.
        emissionTempTable.Clear()


        'Fill the table with the DA's SQL select query
        emissionDataAdapter.Fill(emissionTempTable)


        'Close DB connection
        emissionConnection.Close()

        MsgBox(emissionTempTable.Rows.Count.ToString + " records have been saved to your database.  Use the Data Entry Form to edit the records.", vbInformation, "Data Saved")
    End Sub

End Class
