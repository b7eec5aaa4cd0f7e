' Turns each row of the imported spreadsheet grid into a new record in SourceTEMP. Facility fields
' are filled from FacDataEntry, and grid cells are mapped to fixed record positions by matching
' DtImport column names against the names held in array. Grid cell (J, I) is read as column J of
' DtImport, so the grid's columns must be in the same order as DtImport's columns. After all rows
' are built, NullKeyFields decides whether the save menu item is enabled and whether SaveTEMPData
' runs. Any exception while building stops the import and leaves saving disabled.
Imports System.IO
Imports NPlot

Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one SourceTEMP row per grid row. A DtImport column whose upper-cased name is not in
    ''' array, or is in array but has no Case below, leaves its record position unset.
    ''' </summary>
    Public Sub CreateReleaseRecords()
        'bug FB38.  Legacy FDE utility left invalid entries in the geoid field, i.e., "WGS84".
        '           Thus, with this version the GEOID field (GEOID) is populated with its expected contents (WGS84).
        Dim STR As String
        Try
            Dim COLNUM As Integer
            ' COLNUM comes from DtImport rather than the grid, yet every J below is also used as a
            ' grid column index, so the grid needs at least this many columns.
            COLNUM = DtImport.Columns.Count
            ' Each grid row yields exactly one new record, even if none of its cells match a
            ' field. With zero rows nothing is added, and the key-field check below still runs.
            For I As Integer = 0 To DataGridView1.Rows.Count - 1
                'initialize new row to be added
                Dim BS As DataRowView = CType(SourceTEMP.AddNew, DataRowView)

                'add default values, compared to DBFs exported from EIDSS 4.1
                BS.Item(0) = FacDataEntry.CO
                BS.Item(1) = FacDataEntry.FACID
                BS.Item(2) = FacDataEntry.AB
                BS.Item(3) = FacDataEntry.DIS
                ' Position 4 is skipped here because the STK cell fills it below. Every position
                ' in this method is a fixed index, so these numbers must match the column order of
                ' the rows SourceTEMP creates.
                BS.Item(5) = FacDataEntry.YEAR

                'this for control ensures that only Sources template fields are accounted for
                For J As Integer = 0 To (COLNUM - 1)
                    'this for control ensures that only Sources template fields are accounted for
                    For K As Integer = 0 To UBound(array)
                        ' Upper-casing lets a header such as "stkht" in the file match an
                        ' upper-case entry in array.
                        STR = DtImport.Columns(J).ColumnName.ToUpper

                        ' Blank cells are skipped, so their positions keep whatever the new row
                        ' started with. A cell whose Value is Nothing raises an exception at
                        ' ToString, which ends the whole import through the Catch below.
                        If (STR = array(K)) AndAlso (DataGridView1(J, I).Value.ToString <> "") Then
                            'field found
                            Select Case STR
                                ' STK fills two positions. Position 4 gets the raw stack ID, and
                                ' position 14 gets FacDataEntry.GEOID combined with the cell text
                                ' by +, which joins them when both are strings.
                                Case "STK"
                                    'STK - fill with GeoID + a running counter
                                    BS.Item(4) = DataGridView1(J, I).Value.ToString
                                    'GEOID is present in the user file.  We need to populate a valid GEOID value here.  What we need
                                    'to do is to hard-code what we know the GEOID to be and use that as the value for the field
                                    BS.Item(14) = FacDataEntry.GEOID + DataGridView1(J, I).Value.ToString
                                ' From here each Case copies the cell text into one fixed
                                ' position, in name order from 6 to 47. Positions 13 and 14 are
                                ' reserved for the GEOID values.
                                Case "STACKNAME"
                                    BS.Item(6) = DataGridView1(J, I).Value.ToString
                                Case "AIRS_STACK"
                                    BS.Item(7) = DataGridView1(J, I).Value.ToString
                                Case "STKHT"
                                    BS.Item(8) = DataGridView1(J, I).Value.ToString
                                Case "STKDIAM"
                                    BS.Item(9) = DataGridView1(J, I).Value.ToString
                                Case "GT"
                                    BS.Item(10) = DataGridView1(J, I).Value.ToString
                                Case "GF"
                                    BS.Item(11) = DataGridView1(J, I).Value.ToString
                                Case "GV"
                                    BS.Item(12) = DataGridView1(J, I).Value.ToString
                                ' The file's own GEOID text is never copied. A non-blank GEOID
                                ' cell only triggers writing FacDataEntry.GEOID into position 13;
                                ' a blank one leaves position 13 unset.
                                Case "GEOID"
                                    'default GEOID value
                                    BS.Item(13) = FacDataEntry.GEOID
                                Case "COORD_SYS"
                                    BS.Item(15) = DataGridView1(J, I).Value.ToString
                                Case "DATUM"
                                    BS.Item(16) = DataGridView1(J, I).Value.ToString
                                Case "SPHEROID"
                                    BS.Item(17) = DataGridView1(J, I).Value.ToString
                                Case "X_USERCOORD"
                                    BS.Item(18) = DataGridView1(J, I).Value.ToString
                                Case "Y_USERCOORD"
                                    BS.Item(19) = DataGridView1(J, I).Value.ToString
                                Case "LOC_METH"
                                    BS.Item(20) = DataGridView1(J, I).Value.ToString
                                Case "UTMZONE"
                                    BS.Item(21) = DataGridView1(J, I).Value.ToString
                                Case "SUTME_NAD27"
                                    BS.Item(22) = DataGridView1(J, I).Value.ToString
                                Case "SUTMN_NAD27"
                                    BS.Item(23) = DataGridView1(J, I).Value.ToString
                                Case "SUTME_NAD83"
                                    BS.Item(24) = DataGridView1(J, I).Value.ToString
                                Case "SUTMN_NAD83"
                                    BS.Item(25) = DataGridView1(J, I).Value.ToString
                                Case "SLAT_NAD83"
                                    BS.Item(26) = DataGridView1(J, I).Value.ToString
                                Case "SLON_NAD83"
                                    BS.Item(27) = DataGridView1(J, I).Value.ToString
                                Case "XSTK_TA83"
                                    BS.Item(28) = DataGridView1(J, I).Value.ToString
                                Case "YSTK_TA83"
                                    BS.Item(29) = DataGridView1(J, I).Value.ToString
                                Case "XWORK"
                                    BS.Item(30) = DataGridView1(J, I).Value.ToString
                                Case "YWORK"
                                    BS.Item(31) = DataGridView1(J, I).Value.ToString
                                Case "ARB_LOC_METH"
                                    BS.Item(32) = DataGridView1(J, I).Value.ToString
                                Case "ELEV"
                                    BS.Item(33) = DataGridView1(J, I).Value.ToString
                                Case "SRCTYP"
                                    BS.Item(34) = DataGridView1(J, I).Value.ToString
                                Case "SYINIT"
                                    BS.Item(35) = DataGridView1(J, I).Value.ToString
                                Case "SZINIT"
                                    BS.Item(36) = DataGridView1(J, I).Value.ToString
                                Case "XINIT"
                                    BS.Item(37) = DataGridView1(J, I).Value.ToString
                                Case "YINIT"
                                    BS.Item(38) = DataGridView1(J, I).Value.ToString
                                Case "ANGLE"
                                    BS.Item(39) = DataGridView1(J, I).Value.ToString
                                Case "PITVOL"
                                    BS.Item(40) = DataGridView1(J, I).Value.ToString
                                Case "STKU_D"
                                    BS.Item(41) = DataGridView1(J, I).Value.ToString
                                Case "NOTE_STK"
                                    BS.Item(42) = DataGridView1(J, I).Value.ToString
                                Case "ISDEFAULT"
                                    BS.Item(43) = DataGridView1(J, I).Value.ToString
                                ' The WGS84 coordinate fields take the last positions, 44 to 47. A
                                ' new field needs both its name in array and a Case with a free
                                ' index, or its column is silently ignored.
                                Case "LON_WGS84"
                                    BS.Item(44) = DataGridView1(J, I).Value.ToString
                                Case "LAT_WGS84"
                                    BS.Item(45) = DataGridView1(J, I).Value.ToString
                                Case "UE_WGS84"
                                    BS.Item(46) = DataGridView1(J, I).Value.ToString
                                Case "UN_WGS84"
                                    BS.Item(47) = DataGridView1(J, I).Value.ToString
                            End Select
                        End If
                    Next K
                Next J
            Next I
        Catch ex As Exception
            ' After an error no further rows or columns are processed, saving is disabled and the
            ' key-field check below is skipped.
            MsgBox(ex.ToString)
            SaveToDatabaseToolStripMenuItem.Enabled = False
            Exit Sub
        End Try

        ' The check runs only when every row was read without an exception.
        If NullKeyFields() Then
            ' SaveTEMPData is not called on this path, so the records built above are not passed
            ' on to it.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Release records must include a stack ID (STK).", MsgBoxStyle.Exclamation, "Invalid key fields detected")
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = True
            ' SaveTEMPData runs only on this path, reached when every row was built without an
            ' exception and NullKeyFields reports no missing key field.
            SaveTEMPData()
        End If
    End Sub
End Class
