''' <summary>
''' Imports receptor records from an Excel worksheet into a staging table, computes their
''' coordinates in other datums and projections, and then replaces matching rows in the RECEP table.
''' On load, the workbook is copied to a temporary file and its sheets are listed. The chosen sheet
''' is read into DtImport and shown in DataGridView1, and the TempRECEP staging table is emptied.
''' CreateRecords then maps sheet columns by header name into new rows of DtRECEP, which is bound to
''' DataGridView2 through SourceRECEP. Those rows are checked for key fields, converted by
''' UpdateRECEPRecords and written to TempRECEP by SaveRECEPData. The save menu then moves TempRECEP
''' into RECEP in one transaction, and the Delete key lets the user drop rows from the staged set
''' before saving.
''' </summary>
Public Class rdeExcelImport
    ''' <summary>
    ''' Sheet headers this form recognises, comma separated. The position of each name (RECID is 0,
    ''' UN_WGS84 is 32) is also the TempRECEP column index that CreateRecords writes it to, so
    ''' TempRECEP's columns must follow this order. Matching ignores case, because both this list
    ''' and the sheet headers are uppercased before comparison.
    ''' </summary>
    Private ColID As String = "RECID,CO,AB,DIS,RECGROUP,RECNAME,RECTYPE,UTMZONE,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,XWORK,YWORK,ZONEWORK,ELEV,POPRES,POPWORK,LOC_METH,ARB_LOC_METH,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84"
    ''' <summary>
    ''' Path of the temporary copy of the workbook; ListExcelTablesNET and LoadSheet open this copy
    ''' rather than rdeExcelFile.
    ''' </summary>
    Dim Filename As String
    ''' <summary>
    ''' ColID split into its individual header names; set once on load and scanned by CreateRecords
    ''' for each sheet column.
    ''' </summary>
    Dim array As String()
    ''' <summary>
    ''' Raw rows of the selected sheet. Its columns are rebuilt on every LoadSheet call, so they
    ''' always reflect the last sheet read.
    ''' </summary>
    Dim DtImport As New DataTable
    Public Shared fdeConnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Staged receptor rows with the TempRECEP schema. Rows added here have state Added until
    ''' SaveRECEPData accepts them.
    ''' </summary>
    Dim DtRECEP As New DataTable
    ''' <summary>
    ''' Adapter over SELECT * FROM TempRECEP. SaveRECEPData builds its insert, update and delete
    ''' commands from this query.
    ''' </summary>
    Public Shared DaRECEP As OleDb.OleDbDataAdapter
    Public Shared SourceRECEP As New BindingSource

    Private Sub rdeExcelImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strSQL As String = ""

        ' rdeExcelFile and AppFilesPath are used as given: the workbook path and the folder for
        ' the temporary copy.
        Me.Text = ("Import Excel File " & rdeExcelFile)
        Filename = String.Concat(AppFilesPath, "\EXCELIMPORT.tmp")
        ' Any earlier copy is removed first, because File.Copy without the overwrite flag throws
        ' when the target already exists.
        If FileExists(Filename) Then FileSystem.Kill(Filename)
        System.IO.File.Copy(rdeExcelFile, Filename)
        array = Split(ColID.ToUpper, ",")
        ' This must run before LoadSheet, because LoadSheet reads the sheet named by
        ' ComboBox1.Text, which is the first table this call binds.
        ListExcelTablesNET()
        LoadSheet()
        ' TempRECEP is emptied before it is read, so the Fill below gives DtRECEP the column
        ' schema and no rows, and every row CreateRecords adds is new.
        DeleteRecords()
        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()
        strSQL = "SELECT * FROM TempRECEP"
        DaRECEP = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
        DtRECEP.Clear()
        DaRECEP.Fill(DtRECEP)
        SourceRECEP.DataSource = DtRECEP
        fdeConnection.Close()
        ' CreateRecords needs DataGridView1 filled by LoadSheet and DtRECEP bound to SourceRECEP,
        ' both done above.
        CreateRecords()
        DataGridView2.DataSource = SourceRECEP
        DataGridView2.AutoResizeColumns()
        HideColumns()
        ReadOnlyCols()
        ' CreateRecords has already enabled or disabled saving. This call additionally disables it
        ' when the grid ended up empty.
        ONOFFSaveData()


    End Sub
    ''' <summary>
    ''' Shows columns 0 to 12 and 24 to 28 (keys, names, zone, user coordinates, ELEV, population
    ''' and location methods) and hides every other column. For example, column 13 (UE_NAD27) and
    ''' column 29 (LON_WGS84) are hidden. The numbers follow ColID's order.
    ''' </summary>
    Sub HideColumns()
        For i = 0 To DataGridView2.ColumnCount - 1
            If i = 0 Then
            ElseIf i = 1 Then
            ElseIf i = 2 Then
            ElseIf i = 3 Then
            ElseIf i = 4 Then
            ElseIf i = 5 Then
            ElseIf i = 6 Then
            ElseIf i = 7 Then
            ElseIf i = 8 Then
            ElseIf i = 9 Then
            ElseIf i = 10 Then
            ElseIf i = 11 Then
            ElseIf i = 12 Then
            ElseIf i = 24 Then
            ElseIf i = 25 Then
            ElseIf i = 26 Then
            ElseIf i = 27 Then
            ElseIf i = 28 Then
            Else
                DataGridView2.Columns(i).Visible = False
            End If

        Next i
    End Sub
    ''' <summary>
    ''' Empties the TempRECEP staging table, so the later RECEP replacement only sees rows from the
    ''' current import. It opens its own short-lived connection to CDatabase.
    ''' </summary>
    Sub DeleteRecords()
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New System.Data.OleDb.OleDbCommand With {
            .Connection = cn
        }
        Dim SQL As String

        cmd.Connection.Open()
        SQL = ""
        SQL = "DELETE * FROM TempRECEP"
        cmd.CommandText = SQL
        cmd.ExecuteNonQuery()

        cn.Close()
    End Sub

    ''' <summary>
    ''' Builds one DtRECEP row per row of DataGridView1, copying each sheet cell whose header
    ''' appears in ColID. Any exception aborts the whole import into an empty, unsavable state. On
    ''' success it checks the key fields, then converts coordinates and writes the rows to
    ''' TempRECEP.
    ''' </summary>
    Sub CreateRecords()
        Try

            Dim ColNames As String
            ' DtImport's columns line up with DataGridView1's, so X indexes both the header in
            ' DtImport and the cell in DataGridView1.
            Dim ColCount As Integer = DtImport.Columns.Count
            Dim I As Integer
            Dim X As Integer

            ' Each SourceRECEP.AddNew commits the row still pending from the previous iteration,
            ' so only the last new row needs the explicit EndEdit after the loop.
            For I = 0 To DataGridView1.Rows.Count - 1 ' Records
                'Add a new row to the Datasource of DtRECEP
                Dim NewRow As DataRowView = SourceRECEP.AddNew

                ' For each sheet column, every ColID name is compared, and at most one can match.
                ' For example, a header "recname" uppercases to RECNAME and is written to
                ' NewRow(5). A header not in ColID is ignored.
                For X = 0 To ColCount - 1 ' Columns
                    For Y As Integer = 0 To UBound(array) 'find matching columns
                        ColNames = DtImport.Columns(X).ColumnName.ToUpper
                        If ColNames = array(Y) Then
                            ' Blank cells, including DBNull ones whose ToString is "", are
                            ' skipped, which leaves that field DBNull in the new row.
                            ' NullKeyFields then rejects the row if the field is one of the five
                            ' keys.
                            If DataGridView1(X, I).Value.ToString <> "" Then
                                Select Case ColNames
                                    Case "RECID"
                                        NewRow(0) = DataGridView1(X, I).Value.ToString
                                    Case "CO"
                                        ' When CheckBox1 is checked, the rdeDVCO value replaces
                                        ' the sheet's CO. This happens only if the sheet has a CO
                                        ' column with a non-empty cell in this row; otherwise the
                                        ' field stays DBNull. The same applies to AB, DIS and
                                        ' RECGROUP below.
                                        If CheckBox1.Checked Then
                                            NewRow(1) = rdeDVCO
                                        Else
                                            NewRow(1) = DataGridView1(X, I).Value.ToString
                                        End If

                                    Case "AB"
                                        If CheckBox1.Checked Then
                                            NewRow(2) = rdeDVAB
                                        Else
                                            NewRow(2) = DataGridView1(X, I).Value.ToString
                                        End If

                                    Case "DIS"
                                        If CheckBox1.Checked Then
                                            NewRow(3) = rdeDVDIS
                                        Else
                                            NewRow(3) = DataGridView1(X, I).Value.ToString
                                        End If

                                    Case "RECGROUP"
                                        If CheckBox1.Checked Then
                                            NewRow(4) = rdeDVGroup
                                        Else
                                            NewRow(4) = DataGridView1(X, I).Value.ToString
                                        End If

                                    Case "RECNAME"
                                        NewRow(5) = DataGridView1(X, I).Value.ToString
                                    Case "RECTYPE"
                                        NewRow(6) = DataGridView1(X, I).Value.ToString
                                    Case "UTMZONE"
                                        NewRow(7) = DataGridView1(X, I).Value.ToString
                                    Case "COORD_SYS"
                                        NewRow(8) = DataGridView1(X, I).Value.ToString
                                    Case "DATUM"
                                        NewRow(9) = DataGridView1(X, I).Value.ToString
                                    Case "SPHEROID"
                                        NewRow(10) = DataGridView1(X, I).Value.ToString
                                    Case "X_USERCOORD"
                                        NewRow(11) = DataGridView1(X, I).Value.ToString
                                    Case "Y_USERCOORD"
                                        NewRow(12) = DataGridView1(X, I).Value.ToString
                                    Case "UE_NAD27"
                                        NewRow(13) = DataGridView1(X, I).Value.ToString
                                    Case "UN_NAD27"
                                        NewRow(14) = DataGridView1(X, I).Value.ToString
                                    Case "UE_NAD83"
                                        NewRow(15) = DataGridView1(X, I).Value.ToString
                                    Case "UN_NAD83"
                                        NewRow(16) = DataGridView1(X, I).Value.ToString
                                    Case "LAT_NAD83"
                                        NewRow(17) = DataGridView1(X, I).Value.ToString
                                    Case "LON_NAD83"
                                        NewRow(18) = DataGridView1(X, I).Value.ToString
                                    Case "X_TA83"
                                        NewRow(19) = DataGridView1(X, I).Value.ToString
                                    Case "Y_TA83"
                                        NewRow(20) = DataGridView1(X, I).Value.ToString
                                    Case "XWORK"
                                        NewRow(21) = DataGridView1(X, I).Value.ToString
                                    Case "YWORK"
                                        NewRow(22) = DataGridView1(X, I).Value.ToString
                                    Case "ZONEWORK"
                                        NewRow(23) = DataGridView1(X, I).Value.ToString
                                    Case "ELEV"
                                        NewRow(24) = DataGridView1(X, I).Value.ToString
                                    Case "POPRES"
                                        NewRow(25) = DataGridView1(X, I).Value.ToString
                                    Case "POPWORK"
                                        NewRow(26) = DataGridView1(X, I).Value.ToString
                                    Case "LOC_METH"
                                        NewRow(27) = DataGridView1(X, I).Value.ToString
                                    Case "ARB_LOC_METH"
                                        NewRow(28) = DataGridView1(X, I).Value.ToString
                                    Case "LON_WGS84"
                                        NewRow(29) = DataGridView1(X, I).Value.ToString
                                    Case "LAT_WGS84"
                                        NewRow(30) = DataGridView1(X, I).Value.ToString
                                    Case "UE_WGS84"
                                        NewRow(31) = DataGridView1(X, I).Value.ToString
                                    Case "UN_WGS84"
                                        NewRow(32) = DataGridView1(X, I).Value.ToString
                                End Select

                            End If
                        End If
                    Next
                Next

            Next
        Catch ex As Exception
            ' The full exception text is shown, and then the partial import is discarded.
            MsgBox(ex.ToString)
            ' CancelEdit drops the pending new row and Clear removes the rows already committed,
            ' so DataGridView2 ends up empty.
            SourceRECEP.CancelEdit()
            DtRECEP.Clear()
            SaveToDatabaseToolStripMenuItem.Enabled = False
            Exit Sub
        End Try
        ' This commits the row still pending from the last SourceRECEP.AddNew (the view's last item;
        ' EndEdit alone ends only the current row's edit), so it appears in DtRECEP with state Added,
        ' has its key fields checked and gets converted.
        If SourceRECEP.Count > 0 Then CType(SourceRECEP(SourceRECEP.Count - 1), DataRowView).EndEdit()
        ' This check runs only when every row was built without an exception.
        If NullKeyFields() Then
            ' Saving is blocked, and nothing is converted or written to TempRECEP, until the user
            ' fixes the sheet and reloads it with Button1.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Receptor records must include a RECID, CO, AB, DIS, and RECGROUP", MsgBoxStyle.Exclamation, "Invalid key fields detected")

            Exit Sub
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = True
        End If
        ' Conversion runs before the save, so TempRECEP, which the menu save copies into RECEP,
        ' holds the derived coordinates.
        UpdateRECEPRecords()
        SaveRECEPData()
    End Sub

    ''' <summary>
    ''' Returns True if any DtRECEP row has a DBNull in one of the first five columns (RECID, CO,
    ''' AB, DIS, RECGROUP). For example, a row whose DIS cell was blank in the sheet gives True.
    ''' With no rows it returns False.
    ''' </summary>
    Function NullKeyFields() As Boolean
        Dim RowChk As System.Data.DataRow
        Dim Flag As Boolean = False
        For Each RowChk In DtRECEP.Rows
            ' The five tests use And, not AndAlso, so all of them are evaluated. Once Flag is set
            ' it is never reset, so one bad row is enough.
            If Not (Not IsDBNull(RowChk(0)) And Not IsDBNull(RowChk(1)) And Not IsDBNull(RowChk(2)) And Not IsDBNull(RowChk(3)) And Not IsDBNull(RowChk(4))) Then Flag = True
        Next
        If Flag = True Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Computes derived coordinates for each new or edited DtRECEP row from its COORD_SYS, DATUM,
    ''' UTMZONE, X_USERCOORD and Y_USERCOORD, and writes them back into columns 7, 13 to 20 and 29
    ''' to 32. The conversion calls take no datum argument, so each must come directly after the
    ''' SetDatumInputOutput call that names its target datum.
    ''' </summary>
    Sub UpdateRECEPRecords()
        SourceRECEP.EndEdit()
        Dim row As System.Data.DataRow
        Dim DatumIn As String, CoordIn As String, UTMZoneIn As Integer, UE83In As Double, UN83In As Double
        Dim ZoneOutput As Integer
        ' These results are declared once, outside the row loop, so a value a branch does not
        ' assign keeps whatever an earlier row left in it.
        Dim NAD27Easting As Double = 0.0F, NAD27Northing As Double = 0.0F, NAD83Easting As Double = 0.0F, NAD83Northing As Double = 0.0F, WGS84Easting As Double = 0.0F, WGS84Northing As Double = 0.0F
        Dim ALBERSNAD83X As Double = 0.0F, ALBERSNAD83Y As Double = 0.0F, ALBERSNAD27X As Double = 0.0F, ALBERSNAD27Y As Double = 0.0F, ALBERSWGS84X As Double = 0.0F, ALBERSWGS84Y As Double = 0.0F
        Dim GEONAD83Lon As Double = 0.0F, GEONAD83Lat As Double = 0.0F, GEONAD27Lon As Double = 0.0F, GEONAD27Lat As Double = 0.0F, GEOWGS84Lon As Double = 0.0F, GEOWGS84Lat As Double = 0.0F
        Dim UTMZone As Integer
        Dim ConvertNZ As Boolean = False
        For Each row In DtRECEP.Rows
            ' Unchanged rows, which SaveRECEPData has already accepted, are skipped, so calling
            ' this again converts only rows added or edited since.
            If row.RowState = DataRowState.Added Or row.RowState = DataRowState.Modified Then
                ' A row with any of these five fields missing is left exactly as imported.
                If Not IsDBNull(row(8)) And Not IsDBNull(row(9)) And Not IsDBNull(row(7)) And Not IsDBNull(row(11)) And Not IsDBNull(row(12)) Then
                    ' GeoInitialize runs again for every converted row, before that row's first
                    ' SetDatumInputOutput call.
                    GeoInitialize()
                    CoordIn = row(8)    'Coordinate system of given location.  Must be DD, U5, U10, U11.
                    DatumIn = row(9)      'Datum for X, Y.
                    UTMZone = row(7)
                    UE83In = row(11)
                    UN83In = row(12)
                    Select Case CoordIn
                        Case "DD"
                            'X = X (user) coordinate is in utm corrdinate system; X = LAT (deg)
                            'Y = X (user) coordinate is in utm corrdinate system; Y = LON (deg)
                            If ConvertNZ = True Then
                                ' For example, UE83In of -118.5 gives zone 10 and -121 gives zone
                                ' 11.
                                If UE83In > -120.0F Then
                                    UTMZone = 10
                                Else
                                    UTMZone = 11
                                End If
                            Else
                                UTMZone = 0
                            End If


                            'X = X (user) coordinate is in Albers; X = LAT (deg)
                            'Y = Y (user) coordinate is in Albers; Y = LON (deg)

                            'Convert LAT / LON to NAD83 E / N
                            SetDatumInputOutput(DatumIn, "NAD83")
                            ' In the DD case the user coordinates are passed on as given. They are
                            ' not scaled by 1000 as in the UTM case, but the easting and northing
                            ' produced are still divided by 1000.
                            ConvertGeodeticToUTM(UN83In, UE83In, UTMZone, NAD83Easting, NAD83Northing, ZoneOutput)
                            NAD83Easting = NAD83Easting / 1000
                            NAD83Northing = NAD83Northing / 1000
                            'Convert to NAD27
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertGeodeticToUTM(UN83In, UE83In, UTMZone, NAD27Easting, NAD27Northing, ZoneOutput)
                            NAD27Easting = NAD27Easting / 1000
                            NAD27Northing = NAD27Northing / 1000
                            'Convert to WGS84
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertGeodeticToUTM(UN83In, UE83In, UTMZone, WGS84Easting, WGS84Northing, ZoneOutput)
                            WGS84Easting = WGS84Easting / 1000
                            WGS84Northing = WGS84Northing / 1000
                            'Convert to NAD83 albers
                            SetDatumInputOutput(DatumIn, "NAD83")
                            ConvertGeodeticToAlbers(UN83In, UE83In, ALBERSNAD83X, ALBERSNAD83Y)
                            'Convert to NAD27 albers
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertGeodeticToAlbers(UN83In, UE83In, ALBERSNAD27X, ALBERSNAD27Y)
                            'Convert to WGS84 albers
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertGeodeticToAlbers(UN83In, UE83In, ALBERSWGS84X, ALBERSWGS84Y)

                            ' NAD 83
                            If DatumIn = "NAD83" Then
                                GEONAD83Lon = UN83In
                                GEONAD83Lat = UE83In
                            Else
                                SetDatumInputOutput(DatumIn, "NAD83")
                                ConvertGeodeticToGeodetic(UN83In, UE83In, GEONAD83Lon, GEONAD83Lat)
                            End If
                            'NAD 27
                            If DatumIn = "NAD27" Then
                                GEONAD27Lon = UN83In
                                GEONAD27Lat = UE83In
                            Else
                                SetDatumInputOutput(DatumIn, "NAD27")
                                ConvertGeodeticToGeodetic(UN83In, UE83In, GEONAD27Lon, GEONAD27Lat)
                            End If
                            'WGS 84
                            If DatumIn = "WGS84" Then
                                GEOWGS84Lon = UN83In
                                GEOWGS84Lat = UE83In

                            Else
                                SetDatumInputOutput(DatumIn, "WGS84")
                                ConvertGeodeticToGeodetic(UN83In, UE83In, GEOWGS84Lon, GEOWGS84Lat)
                            End If


                        Case "TA"
                            'X = X (user) coordinate is in utm corrdinate system; X = LAT (deg)
                            'Y = X (user) coordinate is in utm corrdinate system; Y = LON (deg)
                            UTMZone = 0

                            'X = X (user) coordinate is in Albers; X = LAT (deg)
                            'Y = Y (user) coordinate is in Albers; Y = LON (deg)

                            'Convert to NAD83 E / N
                            SetDatumInputOutput(DatumIn, "NAD83")
                            ConvertAlbersToUTM(UE83In, UN83In, UTMZone, NAD83Easting, NAD83Northing, ZoneOutput)
                            NAD83Easting = NAD83Easting / 1000
                            NAD83Northing = NAD83Northing / 1000
                            'Convert to NAD27
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertAlbersToUTM(UE83In, UN83In, UTMZone, NAD27Easting, NAD27Northing, ZoneOutput)
                            NAD27Easting = NAD27Easting / 1000
                            NAD27Northing = NAD27Northing / 1000
                            'Convert to WGS84
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertAlbersToUTM(UE83In, UN83In, UTMZone, WGS84Easting, WGS84Northing, ZoneOutput)
                            WGS84Easting = WGS84Easting / 1000
                            WGS84Northing = WGS84Northing / 1000

                            ' Albers-to-Albers conversion runs only when the datums differ; for a
                            ' matching datum the user values are copied.
                            SetDatumInputOutput(DatumIn, "NAD83")
                            'Convert to NAD83 albers
                            If DatumIn = "NAD83" Then
                                ALBERSNAD83X = UE83In
                                ALBERSNAD83Y = UN83In
                            Else
                                ConvertAlbersToAlbers(UE83In, UN83In, ALBERSNAD83X, ALBERSNAD83Y)
                            End If
                            'Convert to NAD27 albers
                            SetDatumInputOutput(DatumIn, "NAD27")
                            If DatumIn = "NAD27" Then
                                ALBERSNAD27X = UE83In
                                ALBERSNAD27Y = UN83In
                            Else
                                ConvertAlbersToAlbers(UE83In, UN83In, ALBERSNAD27X, ALBERSNAD27Y)
                            End If
                            'Convert to WGS84 albers
                            SetDatumInputOutput(DatumIn, "WGS84")
                            If DatumIn = "WGS84" Then
                                ALBERSWGS84X = UE83In
                                ALBERSWGS84Y = UN83In
                            Else
                                ConvertAlbersToAlbers(UE83In, UN83In, ALBERSWGS84X, ALBERSWGS84Y)
                            End If

                            SetDatumInputOutput(DatumIn, "NAD83")
                            ConvertAlbersToGeodetic(UE83In, UN83In, GEONAD83Lon, GEONAD83Lat)
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertAlbersToGeodetic(UE83In, UN83In, GEONAD27Lon, GEONAD27Lat)
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertAlbersToGeodetic(UE83In, UN83In, GEOWGS84Lon, GEOWGS84Lat)

                        ' U10 and U11 give the input zone directly, so the UTMZONE column read
                        ' earlier is not used for the input in this case.
                        Case "U10", "U11"
                            'X = Easting (m)
                            'Y = Northing (m)
                            If CoordIn = "U10" Then
                                UTMZoneIn = 10
                            Else
                                UTMZoneIn = 11
                            End If
                            If ConvertNZ = True Then
                                If UTMZoneIn = 10 Then
                                    UTMZone = 11
                                Else
                                    UTMZone = 10
                                End If
                            Else
                                UTMZone = UTMZoneIn
                            End If

                            'Convert to NAD83 E / N
                            If DatumIn = "NAD83" And ConvertNZ = False Then
                                'NO convert required
                                NAD83Easting = UE83In
                                NAD83Northing = UN83In
                                ZoneOutput = UTMZoneIn
                            Else
                                ZoneOutput = UTMZone
                                SetDatumInputOutput(DatumIn, "NAD83")
                                ' User UTM values are in kilometres. They are multiplied by 1000
                                ' for the conversion and the results divided back, so 612.3 goes
                                ' in as 612300 m and comes back as 612.3 km.
                                ConvertUTMToUTM(UE83In * 1000, UN83In * 1000, UTMZoneIn, NAD83Easting, NAD83Northing, ZoneOutput)

                                NAD83Easting = NAD83Easting / 1000
                                NAD83Northing = NAD83Northing / 1000

                            End If
                            'Convert to NAD27
                            If DatumIn = "NAD27" And ConvertNZ = False Then
                                'NO convert required
                                NAD27Easting = UE83In
                                NAD27Northing = UN83In

                            Else
                                ' ZoneOutput is reset to the target zone before each conversion,
                                ' because the NAD83 branch above may have left it at the input
                                ' zone.
                                ZoneOutput = UTMZone
                                SetDatumInputOutput(DatumIn, "NAD27")
                                ConvertUTMToUTM(UE83In * 1000, UN83In * 1000, UTMZoneIn, NAD27Easting, NAD27Northing, ZoneOutput)
                                NAD27Easting = NAD27Easting / 1000
                                NAD27Northing = NAD27Northing / 1000

                            End If

                            If DatumIn = "WGS84" And ConvertNZ = False Then
                                'NO convert required
                                WGS84Easting = UE83In
                                WGS84Northing = UN83In

                            Else
                                ZoneOutput = UTMZone
                                SetDatumInputOutput(DatumIn, "WGS84")
                                ConvertUTMToUTM(UE83In * 1000, UN83In * 1000, UTMZoneIn, WGS84Easting, WGS84Northing, ZoneOutput)
                                WGS84Easting = WGS84Easting / 1000
                                WGS84Northing = WGS84Northing / 1000
                            End If

                            SetDatumInputOutput(DatumIn, "NAD83")
                            ConvertUTMToAlbers(UE83In * 1000, UN83In * 1000, UTMZoneIn, ALBERSNAD83X, ALBERSNAD83Y)
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertUTMToAlbers(UE83In * 1000, UN83In * 1000, UTMZoneIn, ALBERSNAD27X, ALBERSNAD27Y)
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertUTMToAlbers(UE83In * 1000, UN83In * 1000, UTMZoneIn, ALBERSWGS84X, ALBERSWGS84Y)
                            SetDatumInputOutput(DatumIn, "NAD83")
                            ConvertUTMToGeodetic(UE83In * 1000, UN83In * 1000, UTMZoneIn, GEONAD83Lon, GEONAD83Lat)
                            SetDatumInputOutput(DatumIn, "NAD27")
                            ConvertUTMToGeodetic(UE83In * 1000, UN83In * 1000, UTMZoneIn, GEONAD27Lon, GEONAD27Lat)
                            SetDatumInputOutput(DatumIn, "WGS84")
                            ConvertUTMToGeodetic(UE83In * 1000, UN83In * 1000, UTMZoneIn, GEOWGS84Lon, GEOWGS84Lat)
                        Case Else
                            ' A COORD_SYS code not handled above leaves the row as imported.
                            Continue For
                    End Select
                    ' UTMZONE is overwritten with the zone the branch produced. The remaining
                    ' columns receive the values computed for this row.
                    row(7) = ZoneOutput
                    row(13) = NAD27Easting
                    row(14) = NAD27Northing
                    row(15) = NAD83Easting
                    row(16) = NAD83Northing
                    row(17) = GEONAD83Lon
                    row(18) = GEONAD83Lat
                    row(19) = ALBERSNAD83X
                    row(20) = ALBERSNAD83Y
                    row(29) = GEOWGS84Lat
                    row(30) = GEOWGS84Lon
                    row(31) = WGS84Easting
                    row(32) = WGS84Northing


                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pushes every pending change in DtRECEP (new rows, grid edits and rows removed by DeleteRows)
    ''' to TempRECEP through DaRECEP.
    ''' </summary>
    Sub SaveRECEPData()
        SourceRECEP.EndEdit()
        ' The command builder derives its statements from DaRECEP's SELECT. Generating update and
        ' delete commands requires TempRECEP to expose a primary key or unique column.
        Dim cmdBuilder As New OleDb.OleDbCommandBuilder(DaRECEP)

        ' Brackets quote each column and table name in the generated SQL, so names that are
        ' reserved words in Jet still work.
        cmdBuilder.QuotePrefix = "["
        cmdBuilder.QuoteSuffix = "]"

        DaRECEP.UpdateCommand = cmdBuilder.GetUpdateCommand()
        DaRECEP.DeleteCommand = cmdBuilder.GetDeleteCommand()
        DaRECEP.InsertCommand = cmdBuilder.GetInsertCommand()
        DaRECEP.Update(DtRECEP)
        ' This leaves every row Unchanged. Later UpdateRECEPRecords calls then skip these rows,
        ' and the next Update sends only edits made after this point.
        DtRECEP.AcceptChanges()

    End Sub
    ''' <summary>
    ''' The five key columns are locked and shaded, because the menu save matches RECEP rows on
    ''' exactly these fields.
    ''' </summary>
    Sub ReadOnlyCols()
        DataGridView2.Columns(0).ReadOnly = True
        DataGridView2.Columns(1).ReadOnly = True
        DataGridView2.Columns(2).ReadOnly = True
        DataGridView2.Columns(3).ReadOnly = True
        DataGridView2.Columns(4).ReadOnly = True
        DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.Silver
        DataGridView2.Columns(1).DefaultCellStyle.BackColor = Color.Silver
        DataGridView2.Columns(2).DefaultCellStyle.BackColor = Color.Silver
        DataGridView2.Columns(3).DefaultCellStyle.BackColor = Color.Silver
        DataGridView2.Columns(4).DefaultCellStyle.BackColor = Color.Silver
    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with the workbook's worksheets and named ranges, read from the OLE DB schema
    ''' of the temporary copy. Any error is shown and the list stays unfilled.
    ''' </summary>
    Sub ListExcelTablesNET()
        ' Excel 8.0 opens the file as an .xls workbook. By default Jet treats the first sheet row
        ' as column headers, which is where CreateRecords finds its names.
        Dim strFileName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=Excel 8.0;"

        Try
            Dim oleExCon As New OleDb.OleDbConnection(strFileName)
            ' The restriction array filters on the fourth schema column, TABLE_TYPE, keeping only
            ' entries of type TABLE.
            Dim dtParams() As Object = {Nothing, Nothing, Nothing, "TABLE"}

            oleExCon.Open()

            Dim oleTable As DataTable = oleExCon.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, dtParams)

            ComboBox1.DataSource = oleTable
            ComboBox1.DisplayMember = "table_name"

            oleExCon.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the sheet named by ComboBox1.Text into DtImport and binds it to DataGridView1. On
    ''' error the message is shown and DtImport keeps whatever it held after being cleared.
    ''' </summary>
    Sub LoadSheet()
        Dim strFileName As String
        Dim bindingSourceMDB As New BindingSource
        Try

            strFileName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=Excel 8.0;"
            Using oleExCon As New OleDb.OleDbConnection(strFileName)

            oleExCon.Open()
            Dim strSQL As String
            ' Any "]" is removed from the name so it cannot close the bracketed identifier early;
            ' sheet names from the schema usually end in "$".
            strSQL = "select * from [" & ComboBox1.Text.Replace("]", "") & "]"
            ' Columns are cleared as well as rows, so headers from a previously loaded sheet do
            ' not remain in DtImport.
            DtImport.Columns.Clear()
            DtImport.Clear()
            Dim WQSAdapter As OleDb.OleDbDataAdapter
            WQSAdapter = New OleDb.OleDbDataAdapter(strSQL, oleExCon)
            WQSAdapter.Fill(DtImport)
            bindingSourceMDB.DataSource = DtImport
            Me.DataGridView1.DataSource = bindingSourceMDB
            oleExCon.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the sheet now selected in ComboBox1 and rebuilds the staged set from scratch:
    ''' TempRECEP and DtRECEP are emptied before CreateRecords runs.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LoadSheet()
        DeleteRecords()
        ' Clear removes the rows outright rather than marking them Deleted, so a later
        ' SaveRECEPData sends no deletes for them; TempRECEP was already emptied by DeleteRecords.
        DtRECEP.Clear()
        CreateRecords()
    End Sub

    ''' <summary>
    ''' Closing leaves RECEP untouched, while TempRECEP keeps the staged rows until the next import
    ''' empties it.
    ''' </summary>
    Private Sub CancelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces RECEP rows that share all five key fields with a TempRECEP row, then inserts every
    ''' TempRECEP row. For example, a RECEP row with the same RECID, CO, AB, DIS and RECGROUP as an
    ''' imported row is deleted and the imported version inserted in its place.
    ''' </summary>
    Private Sub SaveToDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToDatabaseToolStripMenuItem.Click
        Dim SQL As String

        StatusLabel1.Text = "Transferring data in progress..."


        ' This comes first so edits and deletions made in DataGridView2 reach TempRECEP before the
        ' SQL below reads it.
        SaveRECEPData()

        Cursor = Cursors.WaitCursor
        Me.Refresh()

        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New System.Data.OleDb.OleDbCommand With {
            .Connection = cn
        }

        cmd.Connection.Open()
        Try
            ' The delete and insert share one transaction: if either fails, RECEP is rolled back
            ' unchanged and the exception is rethrown to the caller.
            cmd.Transaction = cn.BeginTransaction()
            SQL = "DELETE * FROM RECEP WHERE EXISTS (SELECT * FROM TempRECEP WHERE (RECEP.RECID = TempRECEP.RECID) AND (RECEP.CO = TempRECEP.CO) AND (RECEP.AB = TempRECEP.AB) AND (RECEP.DIS = TempRECEP.DIS) AND( RECEP.RECGROUP = TempRECEP.RECGROUP))"
            cmd.CommandText = SQL

            cmd.ExecuteNonQuery()
            ' The INSERT gives no target column list, so the 29 selected columns must match
            ' RECEP's column order. The list ends at ARB_LOC_METH, so the WGS84 columns of
            ' TempRECEP are not copied.
            SQL = "INSERT INTO RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH FROM TEMPRECEP"
            cmd.CommandText = SQL

            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
        Catch
            If cmd.Transaction IsNot Nothing Then cmd.Transaction.Rollback()
            Throw
        Finally
            cn.Close()
            Cursor = Cursors.Arrow
        End Try

        StatusLabel1.Text = "Ready"

        Cursor = Cursors.Arrow

        RDERecDataEntry.LoadData()


        ' The reported count is the number of rows in DtRECEP, which is the staged set just
        ' copied.
        MsgBox((DtRECEP.Rows.Count.ToString & " " & "records have been saved to your database.  Use the Receptor Data Entry Form to edit the records."), MsgBoxStyle.Information, ("Records Saved"))
        Me.Close()
    End Sub

    Private Sub DataGridView2_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView2.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteRows()
        End If
    End Sub

    Sub DeleteRows()
        ' The loop runs once per selected row, and each pass removes the first row still selected,
        ' because removing a row also drops it from SelectedRows. For example, three selected rows
        ' give three removals. The row index is converted to a string and back to Integer by the
        ' Position assignment.
        For I As Integer = Me.DataGridView2.SelectedRows.Count - 1 To 0 Step -1
            SourceRECEP.Position = Me.DataGridView2.SelectedRows(0).Index.ToString
            ' A removed row that was already saved becomes Deleted, and SaveRECEPData then deletes
            ' it from TempRECEP; a row still in the Added state simply disappears.
            SourceRECEP.RemoveCurrent()

        Next
        ONOFFSaveData()

    End Sub
    ''' <summary>
    ''' Saving stays enabled only while rows remain and CreateRecords left it enabled. With no
    ''' rows, saving is disabled.
    ''' </summary>
    Sub ONOFFSaveData()
        ' Once saving is disabled this method cannot turn it back on, so after every row is
        ' deleted only a fresh CreateRecords can re-enable it.
        If DataGridView2.Rows.Count > 0 AndAlso SaveToDatabaseToolStripMenuItem.Enabled Then
            SaveToDatabaseToolStripMenuItem.Enabled = True
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = False
        End If
    End Sub
End Class
