' Holds the Main form's disposal, one database routine and its menu handlers. UpdateRELEASERecords
' loads every TempSTACK row and reads its user coordinate pair, system code and datum. It routes
' each row through a decimal-degree, Albers or UTM conversion block, then writes the WGS84
' longitude, latitude and UTM values back through a command-built adapter. The menu handlers
' mostly open a dialog modally. The Excel import handler first closes the open tabs and afterwards
' refreshes facility data.
Imports System.Data.OleDb
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The `components` container is Nothing when the designer added no components, so it is
        ' checked before disposing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "DATABASE FUNCTIONS"

    ''' <summary>
    ''' Rows missing any of the five required columns are left untouched. Rows with a coordinate
    ''' system code other than DD, U10, U11 or TA are also left untouched. Every other row has its
    ''' four WGS84 columns overwritten.
    ''' </summary>
    Public Sub UpdateRELEASERecords()
        'Reads TempSTACK, recalculates the WGS84 coordinates of each record and writes the changes back
        Dim ue_83, un_83, ue_94, un_94 As Double
        Dim tempZ As Integer
        Dim x_WGS84, y_WGS84, y_83, x_83, y_94, x_94, ue_Aw, un_Aw As Double
        Dim ax_83, ay_83, ax_94, ay_94, ax_WGS84, ay_WGS84 As Double
        Dim coord_sys, datum As String
        Dim ueA, unA As Double
        Dim manualZ As Integer
        Dim zone_value As Integer
        Dim testZone As Boolean = False
        Dim ccRelease As New OleDbConnection
        Dim relSQL As String = ""
        ' The Jet 4.0 provider opens the database path held in GlobalVariables.CDatabase. The
        ' connection is opened before the Try, so the Finally only closes a connection that did
        ' open.
        ccRelease = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        ccRelease.Open()
        Try
        Dim da As OleDbDataAdapter

        'Load TempSTACK into a data table
        Dim dtRELEASE As New DataTable
        relSQL = "SELECT * FROM TempSTACK"
        da = New OleDbDataAdapter(relSQL, ccRelease)
        dtRELEASE.Clear()
        ' Fill also gives the table the TempSTACK schema, which the command builder below needs to
        ' generate update statements.
        da.Fill(dtRELEASE)

        Dim x As Integer
        Dim cb As OleDbCommandBuilder
        For x = 0 To dtRELEASE.Rows.Count - 1
            ' The checks use `And`, not `AndAlso`, so all five IsDBNull tests run for every row.
            ' The row is processed only when none of the fields is null.
            If Not IsDBNull(dtRELEASE.Rows(x).Item("X_USERCOORD")) And Not IsDBNull(dtRELEASE.Rows(x).Item("Y_USERCOORD")) _
                And Not IsDBNull(dtRELEASE.Rows(x).Item("UTMZONE")) And Not IsDBNull(dtRELEASE.Rows(x).Item("COORD_SYS")) _
                And Not IsDBNull(dtRELEASE.Rows(x).Item("DATUM")) Then
                ' GeoInitialize runs once per qualifying row, before any SetDatumInputOutput or
                ' Convert call for that row.
                GeoInitialize()
                coord_sys = dtRELEASE.Rows(x).Item("COORD_SYS")
                datum = dtRELEASE.Rows(x).Item("DATUM")
                manualZ = dtRELEASE.Rows(x).Item("UTMZONE")
                ueA = dtRELEASE.Rows(x).Item("X_USERCOORD")
                unA = dtRELEASE.Rows(x).Item("Y_USERCOORD")
                ' DD, U10, U11 and TA are the only codes acted on; for DD input, Y_USERCOORD is
                ' passed first as the latitude and X_USERCOORD as the longitude.
                Select Case coord_sys
                    Case "DD"
                        ' testZone is declared False and is not changed in this method, so manualZ
                        ' becomes 0 here. With testZone True, a longitude of -118 would give zone
                        ' 10 and -121 would give zone 11.
                        If testZone = True Then
                            If ueA > -120 Then
                                manualZ = 10
                            Else
                                manualZ = 11
                            End If
                        Else
                            manualZ = 0
                        End If
                        'convert geodetic to UTM
                        SetDatumInputOutput(datum, "NAD83")
                        ConvertGeodeticToUTM(unA, ueA, manualZ, ue_83, un_83, zone_value)
                        ' The UTM results are divided by 1000, so the stored UE and UN values are
                        ' in kilometres. For example, 450500 becomes 450.5.
                        ue_83 = ue_83 / 1000
                        un_83 = un_83 / 1000
                        SetDatumInputOutput(datum, "NAD27")
                        ConvertGeodeticToUTM(unA, ueA, manualZ, ue_94, un_94, zone_value)
                        ue_94 = ue_94 / 1000
                        un_94 = un_94 / 1000
                        SetDatumInputOutput(datum, "WGS84")
                        ConvertGeodeticToUTM(unA, ueA, manualZ, ue_Aw, un_Aw, zone_value)
                        ue_Aw = ue_Aw / 1000
                        un_Aw = un_Aw / 1000
                        'Find projection
                        SetDatumInputOutput(datum, "NAD83")
                        ConvertGeodeticToAlbers(unA, ueA, ax_83, ay_83)
                        SetDatumInputOutput(datum, "NAD27")
                        ConvertGeodeticToAlbers(unA, ueA, ax_94, ay_94)
                        SetDatumInputOutput(datum, "WGS84")
                        ConvertGeodeticToAlbers(unA, ueA, ax_WGS84, ay_WGS84)
                        'Convert Geodetic to Geodetic
                        If datum = "NAD83" Then
                            ' When the row's datum already equals the target datum, the input
                            ' latitude and longitude are copied unchanged instead of being
                            ' converted.
                            y_83 = unA
                            x_83 = ueA
                        Else
                            SetDatumInputOutput(datum, "NAD83")
                            ConvertGeodeticToGeodetic(unA, ueA, y_83, x_83)
                        End If
                        If datum = "NAD27" Then
                            y_94 = unA
                            x_94 = ueA
                        Else
                            SetDatumInputOutput(datum, "NAD27")
                            ConvertGeodeticToGeodetic(unA, ueA, y_94, x_94)
                        End If
                        If datum = "WGS84" Then
                            y_WGS84 = unA
                            x_WGS84 = ueA
                        Else
                            SetDatumInputOutput(datum, "WGS84")
                            ConvertGeodeticToGeodetic(unA, ueA, y_WGS84, x_WGS84)
                        End If
                        ' The DD branch has already filled every output, so it jumps past the
                        ' Albers and UTM blocks straight to the write-back.
                        GoTo labelWGS84
                    Case "U10"
                        GoTo labelUTM
                    Case "U11"
                        GoTo labelUTM
                    ' TA has no GoTo, so after the Select it falls through into the Albers block
                    ' at labelAlbers.
                    Case "TA"
                        manualZ = 0
                    Case Else
                        ' Unknown codes jump past the write-back, leaving the row's existing WGS84
                        ' values as they were.
                        GoTo labelNextRow
                End Select
labelAlbers:
                'FROM ALBERS
                'Convert Projection to UTM
                SetDatumInputOutput(datum, "NAD83")
                ' For Albers input, X_USERCOORD is passed as the easting and Y_USERCOORD as the
                ' northing. This is the opposite order from the DD geodetic calls.
                ConvertAlbersToUTM(ueA, unA, manualZ, ue_83, un_83, zone_value)
                ue_83 = ue_83 / 1000
                un_83 = un_83 / 1000
                SetDatumInputOutput(datum, "NAD27")
                ConvertAlbersToUTM(ueA, unA, manualZ, ue_94, un_94, zone_value)
                ue_94 = ue_94 / 1000
                un_94 = un_94 / 1000
                SetDatumInputOutput(datum, "WGS84")
                ConvertAlbersToUTM(ueA, unA, manualZ, ue_Aw, un_Aw, zone_value)
                ue_Aw = ue_Aw / 1000
                un_Aw = un_Aw / 1000
                'Convert projection to an alternate projection- NAD27 and WGS84
                SetDatumInputOutput(datum, "NAD83")
                ' Each ConvertAlbersToAlbers call sits right after a SetDatumInputOutput naming
                ' the same target. When the datums match, the input pair is copied instead.
                If datum = "NAD83" Then
                    ax_83 = ueA
                    ay_83 = unA
                Else
                    ConvertAlbersToAlbers(ueA, unA, ax_83, ay_83)
                End If
                SetDatumInputOutput(datum, "NAD27")
                If datum = "NAD27" Then
                    ax_94 = ueA
                    ay_94 = unA
                Else
                    ConvertAlbersToAlbers(ueA, unA, ax_94, ay_94)
                End If
                SetDatumInputOutput(datum, "WGS84")
                If datum = "WGS84" Then
                    ax_WGS84 = ueA
                    ay_WGS84 = unA
                Else
                    ConvertAlbersToAlbers(ueA, unA, ax_WGS84, ay_WGS84)
                End If
                'Conversions to Geodetic
                SetDatumInputOutput(datum, "NAD83")
                ConvertAlbersToGeodetic(ueA, unA, y_83, x_83)
                SetDatumInputOutput(datum, "NAD27")
                ConvertAlbersToGeodetic(ueA, unA, y_94, x_94)
                SetDatumInputOutput(datum, "WGS84")
                ConvertAlbersToGeodetic(ueA, unA, y_WGS84, x_WGS84)
                ' This jump keeps Albers rows from running on into the UTM block.
                GoTo labelWGS84
labelUTM:
                'CONVERT UTM COORDINATES
                If coord_sys = "U10" Then
                    ' U10 selects zone 10; U11 is the only other code that reaches this label, so
                    ' it selects zone 11.
                    tempZ = 10
                Else
                    tempZ = 11
                End If
                ' With testZone False, manualZ equals tempZ, so the target zone matches the source
                ' zone.
                If testZone = True Then
                    If tempZ = 10 Then
                        manualZ = 11
                    Else
                        manualZ = 10
                    End If
                Else
                    manualZ = tempZ
                End If
                'firstly UTM to UTM
                If datum = "NAD83" And testZone = False Then
                    ue_83 = ueA
                    un_83 = unA
                    zone_value = tempZ
                Else
                    zone_value = manualZ
                    SetDatumInputOutput(datum, "NAD83")
                    ' The stored UTM values are in kilometres, so they are multiplied by 1000
                    ' before each UTM conversion. For example, 450.5 becomes 450500.
                    ConvertUTMToUTM(ueA * 1000, unA * 1000, tempZ, ue_83, un_83, zone_value)
                    ue_83 = ue_83 / 1000
                    un_83 = un_83 / 1000
                End If
                If datum = "NAD27" And testZone = False Then
                    ue_94 = ueA
                    un_94 = unA
                Else
                    zone_value = manualZ
                    SetDatumInputOutput(datum, "NAD27")
                    ConvertUTMToUTM(ueA * 1000, unA * 1000, tempZ, ue_94, un_94, zone_value)
                    ue_94 = ue_94 / 1000
                    un_94 = un_94 / 1000
                End If
                If datum = "WGS84" And testZone = False Then
                    ue_Aw = ueA
                    un_Aw = unA
                Else
                    zone_value = manualZ
                    SetDatumInputOutput(datum, "WGS84")
                    ConvertUTMToUTM(ueA * 1000, unA * 1000, tempZ, ue_Aw, un_Aw, zone_value)
                    ue_Aw = ue_Aw / 1000
                    un_Aw = un_Aw / 1000
                End If
                'UTM to projection
                SetDatumInputOutput(datum, "NAD83")
                ' The Albers and geodetic results from UTM input are calculated at each datum.
                ConvertUTMToAlbers(ueA * 1000, unA * 1000, tempZ, ax_83, ay_83)
                SetDatumInputOutput(datum, "NAD27")
                ConvertUTMToAlbers(ueA * 1000, unA * 1000, tempZ, ax_94, ay_94)
                SetDatumInputOutput(datum, "WGS84")
                ConvertUTMToAlbers(ueA * 1000, unA * 1000, tempZ, ax_WGS84, ay_WGS84)
                'UTM to Geo
                SetDatumInputOutput(datum, "NAD83")
                ConvertUTMToGeodetic(ueA * 1000, unA * 1000, tempZ, y_83, x_83)
                SetDatumInputOutput(datum, "NAD27")
                ConvertUTMToGeodetic(ueA * 1000, unA * 1000, tempZ, y_94, x_94)
                SetDatumInputOutput(datum, "WGS84")
                ConvertUTMToGeodetic(ueA * 1000, unA * 1000, tempZ, y_WGS84, x_WGS84)
labelWGS84:
                ' Only the WGS84 values from whichever branch ran are stored in the row:
                ' longitude, latitude and kilometre UTM coordinates.
                dtRELEASE.Rows(x).Item("LON_WGS84") = x_WGS84
                dtRELEASE.Rows(x).Item("LAT_WGS84") = y_WGS84
                dtRELEASE.Rows(x).Item("UE_WGS84") = ue_Aw
                dtRELEASE.Rows(x).Item("UN_WGS84") = un_Aw
labelNextRow:
            End If

        Next
        ' The command builder creates SQL from the SELECT * schema. Square-bracket quoting lets
        ' column or table names that clash with Jet keywords or contain spaces still be used.
        cb = New OleDbCommandBuilder(da)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        ' Generating update and delete commands needs TempSTACK to return a primary key or unique
        ' column; otherwise the builder throws.
        da.UpdateCommand = cb.GetUpdateCommand
        da.DeleteCommand = cb.GetDeleteCommand
        da.InsertCommand = cb.GetInsertCommand
        ' Update sends only the rows whose WGS84 columns were changed. AcceptChanges then marks
        ' all rows of the in-memory table unchanged.
        da.Update(dtRELEASE)
        dtRELEASE.AcceptChanges()
        Finally
            ' The connection is closed whether the loop or the update succeeds or throws.
            ccRelease.Close()
        End Try
    End Sub
#End Region

#Region "MAIN TOOLBAR"

    ''' <summary>
    ''' Opens a new HARP export dialog modally on each click.
    ''' </summary>
    Private Sub ExportToHARPDatabaseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToHARPDatabaseToolStripMenuItem.Click
        Dim export_data As New ExportDataViaHARPDatabase
        export_data.ShowDialog()
    End Sub

    Private Sub UpgradeDatabaseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UpgradeDatabaseToolStripMenuItem.Click
        ' The upgrade dialog is modal, so the main form is blocked until it closes.
        Dim upgrade_db As New UpgradeDatabase
        upgrade_db.ShowDialog()
    End Sub

    Private Sub ExportToCEIDARS25TransactionFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToCEIDARS25TransactionFileToolStripMenuItem.Click
        ' Each click creates a new CEIDARS transaction-file export form and shows it modally.
        Dim ceidars25transaction As New ExportDataToCEIDARSTraFile
        ceidars25transaction.ShowDialog()
    End Sub

    Private Sub ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidateAHARPCEIDARS25TransactionFileToolStripMenuItem1.Click
        'validate AHARP CEIDARS2.5 transaction file
        OpenCEIDARSTransValidator()
    End Sub

    ''' <summary>
    ''' Opens a new area sources emissions report dialog modally.
    ''' </summary>
    Private Sub AreaSourcesEmissionReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AreaSourcesEmissionReportToolStripMenuItem.Click
        Dim asemissions As New AreaSourcesEMSReport
        asemissions.ShowDialog()
    End Sub

#End Region

#Region "DATA ENTRY TOOLBAR"

    Private Sub QualityAssuranceReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QualityAssuranceReportToolStripMenuItem.Click
        ' A new QAReport is stored in the FQAReport field on every click, replacing any earlier
        ' instance it referenced.
        FQAReport = New QAReport
        FQAReport.ShowDialog()
    End Sub

    Private Sub PrioritizationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrioritizationToolStripMenuItem.Click
        ' The FPrioritization field is likewise replaced with a new Priority form before it is
        ' shown modally.
        FPrioritization = New Priority
        FPrioritization.ShowDialog()
    End Sub

#End Region

#Region "HELP TOOLBAR"

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        ' Opens eim.chm from the application files folder at the overview.htm topic, with this
        ' form as the help owner.
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "overview.htm")
    End Sub
#End Region

#Region "IMPORT MENU"

    Private Sub ImportFromExcelxlsFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromExcelxlsFileToolStripMenuItem.Click
        Try
            ' Tabs are closed only after the user confirms with Yes. Any exception from closing
            ' tabs or from the import dialog is shown as an error message instead of propagating.
            If MsgBox("Importing will close any open tabs. Do you wish to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                CloseAllTabs()
                Dim ImportForm As New ExcelImport
                ImportForm.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show("Error opening Excel Import form: " & ex.Message, "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This call sits outside the Try and the Yes check, so facility data is reloaded even when
        ' the user answers No or the import fails.
        UpdateGetFacilityDataInfoFromDatabase()
    End Sub
#End Region

End Class
