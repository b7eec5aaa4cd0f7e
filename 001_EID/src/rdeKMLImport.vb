' Imports point placemarks from a KML file into the TempRECEP table of the Access database named
' by CDatabase, as new receptor rows keyed by the CO, AB and DIS values on the form. Loading the
' form empties TempRECEP and binds the now-empty table through DtRECEP, DaRECEP and SourceRECEP,
' which the later steps share. Button3 is enabled only once a file, CO, AB, DIS and RECGROUP are
' all filled in. It reads the file, numbers new rows after the highest matching RECID in RECEP and
' adds one row per placemark. It then fills projected coordinates through GeoTrans, writes the
' rows back and opens the record viewer.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileSystem
Imports ClosedXML.Excel

Public Class rdeKMLImport
    ''' <summary>
    ''' Highest RECID used so far; GetNextID seeds it from RECEP and the Button3 loop increments it
    ''' before each new row, so imported IDs run on consecutively.
    ''' </summary>
    Dim MaxRecID As Integer = 0
    ''' <summary>
    ''' Path chosen in Button1_Click; LoadData reads it with DataSet.ReadXml.
    ''' </summary>
    Private filename As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TextBox1 mirrors the chosen path so that its TextChanged handler rechecks whether
        ' Button3 may be enabled.
        Using dlg As New OpenFileDialog
            With dlg
                .ShowDialog()
                filename = .FileName
                TextBox1.Text = .FileName
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Shows the looked-up names for the CO, AB and DIS codes in TextBox2 to TextBox4, clearing
    ''' each one whose code box is empty. CO goes through CInt, so a non-numeric CO entry throws
    ''' here.
    ''' </summary>
    Sub updateCOABDIS()
        If Not txtCO.Text = "" Then
            TextBox2.Text = GetCON(CInt(txtCO.Text))
        Else
            TextBox2.Text = ""
        End If
        If Not txtAB.Text = "" Then
            TextBox3.Text = GetABN(txtAB.Text)
        Else
            TextBox3.Text = ""
        End If

        If Not txtDIS.Text = "" Then
            TextBox4.Text = GetDISN(txtDIS.Text)
        Else
            TextBox4.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Parses the file as XML and binds its inferred Placemark and Point tables to the two preview
    ''' grids, and the receptor rows to DataGridView1. The Button3 loop later reads placemark names
    ''' and coordinate strings out of these grids by row index, so this must run first and the file
    ''' must yield tables with those names.
    ''' </summary>
    Sub LoadData()
        Dim DS As New DataSet
        Dim kmlDS As New DataSet
        DS.ReadXml(filename)
        DataGridView2.DataMember = "Placemark"
        DataGridView2.DataSource = DS
        DataGridView2.AutoResizeColumns()
        DataGridView3.DataMember = "Point"
        DataGridView3.DataSource = DS
        DataGridView3.AutoResizeColumns()
        DataGridView1.DataSource = SourceRECEP
        DataGridView1.AutoResizeColumns()
        HideColumns()
    End Sub
    ''' <summary>
    ''' Matches the column by header text, so it only finds it after the Placemark table has been
    ''' bound.
    ''' </summary>
    Sub HideColumns()
        For colrows As Integer = 0 To DataGridView2.ColumnCount - 1
            If DataGridView2.Columns(colrows).HeaderText = "styleUrl" Then
                DataGridView2.Columns(colrows).Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Registers this instance in GlobalForms so code elsewhere can reach it, empties TempRECEP,
    ''' then loads the empty table into DtRECEP so only rows added by this import are later written
    ''' back.
    ''' </summary>
    Private Sub rdeKMLImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.RDEImportKML = Me  '--set global form
        DeleteRecords()
        Dim strSQL As String
        strSQL = ""
        ' This is the shared fdeConnection field, not the locals DeleteRecords and GetNextID
        ' declare under the same name.
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        fdeConnection.Open()
        strSQL = "SELECT * FROM TempRECEP"
        DaRECEP = New OleDbDataAdapter(strSQL, fdeConnection)
        ' Fill appends to rows already present, so the table is cleared first.
        DtRECEP.Clear()
        DaRECEP.Fill(DtRECEP)
        SourceRECEP.DataSource = DtRECEP
        fdeConnection.Close()
    End Sub
    ''' <summary>
    ''' Removes every row from TEMPRECEP using Access's DELETE * syntax.
    ''' </summary>
    Sub DeleteRecords()
        Dim fdeConnection As OleDbConnection
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim MyCmd As New OleDbCommand
        MyCmd.Connection = fdeConnection
        MyCmd.Connection.Open()
        Dim strSQL As String
        strSQL = ""
        strSQL = "DELETE * FROM TEMPRECEP"
        MyCmd.CommandText = strSQL
        MyCmd.ExecuteNonQuery()
        fdeConnection.Close()
    End Sub

    ''' <summary>
    ''' Sets MaxRecID to the largest nonzero RECID in RECEP for the current CO, AB and DIS, or 0
    ''' when none match because MAX then returns NULL. Example: if the largest matching RECID is 57,
    ''' the first imported placemark gets 58, the next 59.
    ''' </summary>
    Sub GetNextID()
        Dim fdeConnection As OleDbConnection
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim MyCmd As New OleDbCommand
        Dim strSQL As String
        strSQL = "SELECT MAX(RECID) FROM RECEP WHERE RECID <> 0 AND CO=? AND AB=? AND DIS=?"
        MyCmd.CommandText = strSQL
        ' OleDb binds ? placeholders by position, so these must be added in the order CO, AB, DIS
        ' used in the query.
        MyCmd.Parameters.AddWithValue("?", CInt(txtCO.Text))
        MyCmd.Parameters.AddWithValue("?", txtAB.Text)
        MyCmd.Parameters.AddWithValue("?", txtDIS.Text)
        MyCmd.Connection = fdeConnection
        MyCmd.Connection.Open()
        ' The query is executed twice: once to test for NULL and once to read the value.
        If IsDBNull(MyCmd.ExecuteScalar) Then
            MaxRecID = 0
        Else
            MaxRecID = MyCmd.ExecuteScalar
        End If
        fdeConnection.Close()
    End Sub

    ''' <summary>
    ''' Used by the Load handler; DaRECEP's select command is built on it, and SaveRECEPData's
    ''' command builder works from that adapter.
    ''' </summary>
    Public Shared fdeConnection As OleDbConnection
    ''' <summary>
    ''' Receptor rows for this import: loaded empty in Load, filled by the Button3 loop, converted
    ''' by UpdateRECEPRecords and saved by SaveRECEPData.
    ''' </summary>
    Dim DtRECEP As New DataTable
    Public Shared DaRECEP As OleDbDataAdapter
    ''' <summary>
    ''' Binds DtRECEP to DataGridView1; new rows are added through it with AddNew.
    ''' </summary>
    Public Shared SourceRECEP As New BindingSource
    ''' <summary>
    ''' Runs the whole import in order: load the file, seed IDs, add rows, compute coordinates,
    ''' save, then show the created records and close this form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        LoadData()
        GetNextID()
        StatusLabel1.Text = "Creating receptor records..."
        ' Stops one row short of the row count, leaving out the trailing new-row placeholder a
        ' grid shows when users may add rows. Row n of the Placemark grid is paired with row n of
        ' the Point grid.
        For rowct As Integer = 0 To Me.DataGridView2.Rows.Count - 2
            Dim LatLng() As String
            ' KML coordinates read "lon,lat,alt". A point written without an altitude leaves the
            ' elevation empty.
            LatLng = Split(DataGridView3(0, rowct).Value, ",")
            MaxRecID += 1
            ' AddNew returns the pending row as a DataRowView; its columns are set by position in
            ' TempRECEP's column order.
            With CType(SourceRECEP.AddNew, DataRowView)
                .Item(0) = MaxRecID
                .Item(1) = txtCO.Text
                .Item(2) = txtAB.Text
                .Item(3) = txtDIS.Text
                .Item(4) = txtRECGROUP.Text
                .Item(5) = Me.DataGridView2.Item(0, rowct).Value
                .Item(6) = txtRECTYPE.Text
                ' Example: "-121.5,38.6,0" splits into three parts, so column 24 gets "0", column
                ' 29 "-121.5" and column 30 "38.6"; with only two parts column 24 stays unset.
                If LatLng.Length > 2 Then .Item(24) = LatLng(2)
                .Item(29) = LatLng(0)
                .Item(30) = LatLng(1)
            End With
        Next
        StatusLabel1.Text = "Updating spatial data..."
        ' Conversion must come before saving so the projected columns are part of each INSERT.
        UpdateRECEPRecords()
        SaveRECEPData()
        StatusLabel1.Text = "Ready"
        Dim CreatedRecs As New rdeKmlImportViewEditRec
        CreatedRecs.ShowDialog()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only shows the COABDIS selector modally; this handler itself writes none of txtCO, txtAB or
    ''' txtDIS, whose TextChanged handlers react to any change.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim KeyFieldsForm As New SelectForm
        KeyFieldsForm.FormSettings(SelectForm.TrgtCntrl.rdeKMLImportFile, SelectForm.FormTyp.COABDIS, _
        "Select COABDIS", "Select COABDIS", False, True)
        KeyFieldsForm.ShowDialog()
    End Sub
    ''' <summary>
    ''' RECTYPE is not among the required boxes, so rows can be created with an empty txtRECTYPE
    ''' value.
    ''' </summary>
    Sub ONOFFCreate()
        If Not TextBox1.Text = "" And _
        Not txtCO.Text = "" And _
        Not txtAB.Text = "" And _
        Not txtDIS.Text = "" And _
        Not txtRECGROUP.Text = "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Writes DtRECEP's pending changes to TempRECEP, since DaRECEP was built from SELECT * FROM
    ''' TempRECEP; added rows become INSERTs.
    ''' </summary>
    Sub SaveRECEPData()

        SourceRECEP.EndEdit()
        Dim cmb As OleDbCommandBuilder = New OleDbCommandBuilder(DaRECEP)
        ' Brackets are Access's identifier quotes, so generated SQL works with column names that
        ' are reserved words or contain spaces.
        cmb.QuotePrefix = "["
        cmb.QuoteSuffix = "]"

        DaRECEP.UpdateCommand = cmb.GetUpdateCommand
        DaRECEP.DeleteCommand = cmb.GetDeleteCommand
        DaRECEP.InsertCommand = cmb.GetInsertCommand
        DaRECEP.Update(DtRECEP)
        ' Marks all rows Unchanged so a later pass of UpdateRECEPRecords or a second save does not
        ' treat them as new again.
        DtRECEP.AcceptChanges()

    End Sub
    ''' <summary>
    ''' For each added or modified row that has both longitude (column 29) and latitude (column 30),
    ''' projects the point with GeoTrans into UTM and Albers under several datums and writes the
    ''' results into columns 7 to 23, 31 and 32. Rows missing either coordinate keep their projected
    ''' columns empty.
    ''' </summary>
    Sub UpdateRECEPRecords()
        Dim CTPROJ As String
        Dim DATUM As String
        Dim DD1 As Double '-- Decimal degrees involving velocity conversions
        Dim DD2 As Double '-- Decimal degrees involving velocity conversions
        Dim CF1 As Double '-- Conversion factor for velocity conversions
        Dim CF2 As Double '-- Conversion factor for velocity conversions
        Dim ZONE As Integer '-- UTM Zone
        Dim TUZN As Integer
        Dim MF As Integer '-- 1 if northing multiplication factor is to be applied; 0 otherwise
        Dim ELLPSD As String
        Dim LON27 As Double = 0
        Dim LAT27 As Double = 0
        Dim LON83 As Double = 0
        Dim LAT83 As Double = 0
        Dim X27 As Double = 0
        Dim Y27 As Double = 0
        Dim X84 As Double = 0
        Dim Y84 As Double = 0
        Dim X83 As Double = 0
        Dim Y83 As Double = 0
        Dim XAL83 As Double = 0
        Dim YAL83 As Double = 0
        Dim XAL27 As Double = 0
        Dim YAL27 As Double = 0
        Dim XAL84 As Double = 0
        Dim YAL84 As Double = 0
        Dim LAT84 As Double = 0
        Dim LON84 As Double = 0
        Dim LAT As Double = 0
        Dim LON As Double = 0
        Dim perr As Boolean = False
        Dim TmpZone As Integer = 0
        ' Commits the row still pending from the last AddNew (the view's last item; EndEdit alone
        ' ends only the current row's edit). Until then it is not in DtRECEP.Rows and would get no
        ' converted coordinates.
        If SourceRECEP.Count > 0 Then CType(SourceRECEP(SourceRECEP.Count - 1), DataRowView).EndEdit()
        SourceRECEP.EndEdit()
        For Each row As DataRow In DtRECEP.Rows
            ' Or evaluates both state tests; AndAlso then skips the null checks for rows that are
            ' neither added nor modified.
            If (row.RowState = DataRowState.Added Or _
            row.RowState = DataRowState.Modified) AndAlso _
            (Not IsDBNull(row(29)) And Not IsDBNull(row(30))) Then
                ' GeoTrans is initialized again for each qualifying row.
                GeoTrans.GeoInitialize()

                ' The input is fixed as decimal degrees on WGS84, which is how KML states
                ' coordinates, so the DD case handles these rows.
                CTPROJ = "DD"
                DATUM = "WGS84"
                ZONE = 0
                LON = row(29)
                LAT = row(30)
                Select Case CTPROJ

                    Case "DD"
                        ' With perr False, ZONE stays 0 going into the UTM conversions; the zone
                        ' later saved is TmpZone, the last argument of those calls.
                        If perr Then
                            If LON > -120 Then
                                ZONE = 10
                            Else
                                ZONE = 11
                            End If
                        Else
                            ZONE = 0
                        End If

                        ' Each conversion is preceded by a SetDatumInputOutput call naming DATUM
                        ' and the target datum; reordering or dropping one would make the next
                        ' conversion use the previous target.
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertGeodeticToUTM(LAT, LON, ZONE, X83, Y83, TmpZone)
                        ' UTM results are divided by 1000 before storing, e.g. an easting of
                        ' 612345 becomes 612.345; the U10/U11 case multiplies stored-scale values
                        ' by 1000 when passing them in.
                        X83 = X83 / 1000.0
                        Y83 = Y83 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertGeodeticToUTM(LAT, LON, ZONE, X27, Y27, TmpZone)
                        X27 = X27 / 1000.0
                        Y27 = Y27 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertGeodeticToUTM(LAT, LON, ZONE, X84, Y84, TmpZone)
                        X84 = X84 / 1000.0
                        Y84 = Y84 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertGeodeticToAlbers(LAT, LON, XAL83, YAL83)
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertGeodeticToAlbers(LAT, LON, XAL27, YAL27)
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertGeodeticToAlbers(LAT, LON, XAL84, YAL84)
                        ' With DATUM set to WGS84, the NAD83 and NAD27 latitude and longitude go
                        ' through a datum conversion while the WGS84 pair is copied.
                        If DATUM = "NAD83" Then
                            LAT83 = LAT
                            LON83 = LON
                        Else
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            GeoTrans.ConvertGeodeticToGeodetic(LAT, LON, LAT83, LON83)
                        End If

                        If DATUM = "NAD27" Then
                            LAT27 = LAT
                            LON27 = LON
                        Else
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertGeodeticToGeodetic(LAT, LON, LAT27, LON27)
                        End If

                        If DATUM = "WGS84" Then
                            LAT84 = LAT
                            LON84 = LON
                        Else
                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertGeodeticToGeodetic(LAT, LON, LAT84, LON84)
                        End If

                    ' Albers input arrives in LON and LAT, is projected to UTM for each datum at
                    ' the same 1/1000 scale, and is converted or copied for the Albers and
                    ' geodetic outputs.
                    Case "TA"
                        ZONE = 0
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertAlbersToUTM(LON, LAT, ZONE, X83, Y83, TmpZone)
                        X83 = X83 / 1000.0
                        Y83 = Y83 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertAlbersToUTM(LON, LAT, ZONE, X27, Y27, TmpZone)
                        X27 = X27 / 1000.0
                        Y27 = Y27 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertAlbersToUTM(LON, LAT, ZONE, X84, Y84, TmpZone)
                        X84 = X84 / 1000.0
                        Y84 = Y84 / 1000.0
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        If DATUM = "NAD83" Then
                            XAL83 = LON
                            YAL83 = LAT
                        Else
                            GeoTrans.ConvertAlbersToAlbers(LON, LAT, XAL83, YAL83)
                        End If
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        If DATUM = "NAD27" Then
                            XAL27 = LON
                            YAL27 = LAT
                        Else
                            GeoTrans.ConvertAlbersToAlbers(LON, LAT, XAL27, YAL27)
                        End If

                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        If DATUM = "WGS84" Then
                            XAL84 = LON
                            YAL84 = LAT
                        Else
                            GeoTrans.ConvertAlbersToAlbers(LON, LAT, XAL84, YAL84)
                        End If
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertAlbersToGeodetic(LON, LAT, LAT83, LON83)
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertAlbersToGeodetic(LON, LAT, LAT27, LON27)
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertAlbersToGeodetic(LON, LAT, LAT84, LON84)

                    ' UTM input in the stored 1/1000 scale: TUZN is the source zone, ZONE the
                    ' target (swapped between 10 and 11 when perr is set), and values are
                    ' multiplied by 1000 before each conversion.
                    Case "U10", "U11"
                        If CTPROJ = "U10" Then
                            TUZN = 10
                        Else
                            TUZN = 11
                        End If
                        If perr Then
                            If TUZN = 10 Then
                                ZONE = 11
                            Else
                                ZONE = 10
                            End If
                        Else
                            ZONE = TUZN
                        End If

                        ' A NAD83 source without perr is copied unchanged and keeps its own zone.
                        If DATUM = "NAD83" And Not perr Then
                            X83 = LON
                            Y83 = LAT
                            TmpZone = TUZN
                        Else
                            TmpZone = ZONE
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            GeoTrans.ConvertUTMToUTM((LON * 1000), (LAT * 1000), TUZN, X83, Y83, TmpZone)
                            X83 = X83 / 1000.0
                            Y83 = Y83 / 1000.0
                        End If

                        If DATUM = "NAD27" And Not perr Then
                            X27 = LON
                            Y27 = LAT
                        Else
                            TmpZone = ZONE
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertUTMToUTM((LON * 1000), (LAT * 1000), TUZN, X27, Y27, TmpZone)
                            X27 = X27 / 1000.0
                            Y27 = Y27 / 1000.0
                        End If

                        If DATUM = "WGS84" And Not perr Then
                            X84 = LON
                            Y84 = LAT
                        Else
                            TmpZone = ZONE
                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertUTMToUTM((LON * 1000), (LAT * 1000), TUZN, X84, Y84, TmpZone)
                            X84 = X84 / 1000.0
                            Y84 = Y84 / 1000.0
                        End If
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertUTMToAlbers((LON * 1000), (LAT * 1000), TUZN, XAL83, YAL83)
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertUTMToAlbers((LON * 1000), (LAT * 1000), TUZN, XAL27, YAL27)
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertUTMToAlbers((LON * 1000), (LAT * 1000), TUZN, XAL84, YAL84)
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                        GeoTrans.ConvertUTMToGeodetic((LON * 1000), (LAT * 1000), TUZN, LAT83, LON83)
                        GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                        GeoTrans.ConvertUTMToGeodetic((LON * 1000), (LAT * 1000), TUZN, LAT27, LON27)
                        GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                        GeoTrans.ConvertUTMToGeodetic((LON * 1000), (LAT * 1000), TUZN, LAT84, LON84)

                End Select

                ' The same zone goes to columns 7 and 23, and the NAD83 pair is written three
                ' times: column 11 holds longitude before latitude in 12, whereas 17/18 and 21/22
                ' hold latitude first.
                row(7) = TmpZone
                ' Columns 8 to 10 get the fixed labels DD, NAD83 and GRS80 whichever case ran.
                row(8) = "DD"
                row(9) = "NAD83"
                row(10) = "GRS80"
                row(11) = LON83
                row(12) = LAT83
                row(13) = X27
                row(14) = Y27
                row(15) = X83
                row(16) = Y83
                row(17) = LAT83
                row(18) = LON83
                row(19) = XAL83
                row(20) = YAL83
                row(21) = LAT83
                row(22) = LON83
                row(23) = TmpZone
                ' Only the UTM pair is written for WGS84; columns 13 to 16 hold NAD27 and NAD83
                ' UTM and 19/20 the NAD83 Albers pair.
                row(31) = X84
                row(32) = Y84
            End If
        Next row
    End Sub


    ''' <summary>
    ''' Each key box refreshes the name displays and the Button3 state on every change.
    ''' </summary>
    Private Sub txtCO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCO.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub
    Private Sub txtAB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAB.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub
    Private Sub txtDIS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDIS.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub
    ''' <summary>
    ''' Path and RECGROUP changes only affect whether Button3 is enabled.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ONOFFCreate()
    End Sub
    Private Sub txtRECGROUP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRECGROUP.TextChanged
        ONOFFCreate()
    End Sub
End Class
