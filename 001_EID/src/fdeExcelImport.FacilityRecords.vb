' Turns each row shown in DataGridView1 into a new facility record in SourceTEMP. A cell is copied
' only when its DtImport column header, upper-cased, appears in array; it then goes to a fixed
' column position of the new record. When CheckBox1 is checked, the CO, AB, DIS and YEAR slots are
' first seeded from the fdeDV values, and any nonblank cell for those fields overwrites the seed.
' After all rows are built, NullKeyFields decides whether the save menu item is enabled, and
' SaveTEMPData runs only when no key field is missing. An exception during the copy stops the
' import and leaves saving disabled.
Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DtImport, DataGridView1 and array must already be filled before this runs. Nothing here
    ''' clears SourceTEMP, so each call appends one record per grid row to whatever it already
    ''' holds.
    ''' </summary>
    Sub CreateFACRecords()

        Dim fldname As String
        Dim i As Integer, j As Integer
        ' Holds the record being built for the current grid row, and every field write goes
        ' through it by ordinal position.
        Dim dtrow As DataRowView        'added 8/19/10

        Try
            ' The column count and headers come from DtImport, but cell values are read from the
            ' grid at the same index j. The grid's column order must therefore line up with
            ' DtImport's columns.
            Dim colCount As Integer = DtImport.Columns.Count

            ' One new record is added per grid row, even when all of that row's cells are blank;
            ' such a row ends up holding only the seeded defaults, if any.
            For i = 0 To DataGridView1.Rows.Count - 1
                ' AddNew hands back the fresh row as an object, and the cast gives indexed access
                ' to its fields by ordinal.
                dtrow = CType(SourceTEMP.AddNew, DataRowView)       'added 8/19/10 'replaced SourceTEMP.AddNew()

                ' Seeding happens before the column loop, so a nonblank spreadsheet value for the
                ' same field replaces the default, while an empty cell leaves it in place.
                If CheckBox1.Checked = True Then
                    ' Ordinals 0, 2, 3 and 4 are the same slots the CO, AB, DIS and YEAR cases
                    ' below write. FACID at ordinal 1 gets no default and must come from the
                    ' spreadsheet.
                    dtrow(0) = fdeDVCO
                    dtrow(2) = fdeDVAB
                    dtrow(3) = fdeDVDIS
                    dtrow(4) = fdeDVYEAR
                End If

                ' For each source column, array is scanned for its header. Headers not listed in
                ' array are ignored entirely, even if a Case below would handle them.
                For j = 0 To colCount - 1
                    For ctr As Integer = 0 To UBound(array)
                        ' Upper-casing makes the header comparison case-insensitive, provided the
                        ' entries in array are themselves upper case; a header "fname" becomes
                        ' "FNAME".
                        fldname = DtImport.Columns.Item(j).ColumnName.ToUpper

                        If fldname = array(ctr) Then
                            ' Blank cells are skipped rather than written, so a field left empty
                            ' keeps whatever the record already holds, including a seeded default.
                            If DataGridView1.Item(j, i).Value.ToString <> "" Then
                                ' Maps each accepted header to a fixed ordinal in the SourceTEMP
                                ' record. A name present in array with no Case here matches and is
                                ' then dropped. If two source columns share a header, the one
                                ' further right is written last and wins. Every value is written
                                ' as text whatever the target field.
                                Select Case fldname
                                    ' Example: a header "Co" with cell value "7" upper-cases to
                                    ' "CO", matches an array entry "CO", and stores "7" at ordinal
                                    ' 0, replacing any seeded fdeDVCO.
                                    Case "CO" : dtrow(0) = DataGridView1.Item(j, i).Value.ToString      'replaced SourceTEMP.Item(i)(0)
                                    Case "FACID" : dtrow(1) = DataGridView1.Item(j, i).Value.ToString
                                    Case "AB" : dtrow(2) = DataGridView1.Item(j, i).Value.ToString
                                    Case "DIS" : dtrow(3) = DataGridView1.Item(j, i).Value.ToString
                                    Case "YEAR" : dtrow(4) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FRS_ID" : dtrow(5) = DataGridView1.Item(j, i).Value.ToString
                                    Case "GEOID" : dtrow(6) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FSIC" : dtrow(7) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FNAICS" : dtrow(8) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FZIP" : dtrow(9) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FZIPEXT" : dtrow(10) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FCC" : dtrow(11) = DataGridView1.Item(j, i).Value.ToString
                                    Case "AREAC" : dtrow(12) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PHONE" : dtrow(13) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NEMP" : dtrow(14) = DataGridView1.Item(j, i).Value.ToString
                                    Case "COORD_SYS" : dtrow(15) = DataGridView1.Item(j, i).Value.ToString
                                    Case "DATUM" : dtrow(16) = DataGridView1.Item(j, i).Value.ToString
                                    Case "SPHEROID" : dtrow(17) = DataGridView1.Item(j, i).Value.ToString
                                    Case "X_USERCOORD" : dtrow(18) = DataGridView1.Item(j, i).Value.ToString
                                    Case "Y_USERCOORD" : dtrow(19) = DataGridView1.Item(j, i).Value.ToString
                                    Case "LOC_METH" : dtrow(20) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UTMZONE" : dtrow(21) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UE_NAD27" : dtrow(22) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UN_NAD27" : dtrow(23) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UE_NAD83" : dtrow(24) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UN_NAD83" : dtrow(25) = DataGridView1.Item(j, i).Value.ToString
                                    Case "LAT_NAD83" : dtrow(26) = DataGridView1.Item(j, i).Value.ToString
                                    Case "LON_NAD83" : dtrow(27) = DataGridView1.Item(j, i).Value.ToString
                                    Case "X_TA83" : dtrow(28) = DataGridView1.Item(j, i).Value.ToString
                                    Case "Y_TA83" : dtrow(29) = DataGridView1.Item(j, i).Value.ToString
                                    Case "XWORK" : dtrow(30) = DataGridView1.Item(j, i).Value.ToString
                                    Case "YWORK" : dtrow(31) = DataGridView1.Item(j, i).Value.ToString
                                    Case "ARB_LOC_METH" : dtrow(32) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FACD1" : dtrow(33) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FACD2" : dtrow(34) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CODESIG" : dtrow(35) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NO2DESIG" : dtrow(36) = DataGridView1.Item(j, i).Value.ToString
                                    Case "OZDESIG" : dtrow(37) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PMDESIG" : dtrow(38) = DataGridView1.Item(j, i).Value.ToString
                                    Case "SO2DESIG" : dtrow(39) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PCONTACT" : dtrow(40) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FNAME" : dtrow(41) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FSTREET" : dtrow(42) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FCITY" : dtrow(43) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MNAME" : dtrow(44) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MSTREET" : dtrow(45) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MCITY" : dtrow(46) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MSTATE" : dtrow(47) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MZIP" : dtrow(48) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MZIPEXT" : dtrow(49) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MCONTACT" : dtrow(50) = DataGridView1.Item(j, i).Value.ToString
                                    Case "AQCR" : dtrow(51) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FACSUBCO" : dtrow(52) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FAC_PHASE" : dtrow(53) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FEE_CAT" : dtrow(54) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FAC_FORECAST" : dtrow(55) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PRIORITY" : dtrow(56) = DataGridView1.Item(j, i).Value.ToString
                                    Case "INDUSTRYWIDE" : dtrow(57) = DataGridView1.Item(j, i).Value.ToString
                                    Case "SMALL_COMM" : dtrow(58) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FAC_LOC_ONLY" : dtrow(59) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CERR_CODE" : dtrow(60) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FAC_UPDATE" : dtrow(61) = DataGridView1.Item(j, i).Value.ToString
                                    Case "MAINTAINED" : dtrow(62) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CHAPIS" : dtrow(63) = DataGridView1.Item(j, i).Value.ToString
                                    Case "VINTAGE_EMS" : dtrow(64) = DataGridView1.Item(j, i).Value.ToString
                                    Case "SIC_FEEREG" : dtrow(65) = DataGridView1.Item(j, i).Value.ToString
                                    Case "EXEMPT" : dtrow(66) = DataGridView1.Item(j, i).Value.ToString
                                    Case "SMALL_BUS" : dtrow(67) = DataGridView1.Item(j, i).Value.ToString
                                    Case "VINTAGE_RISK" : dtrow(68) = DataGridView1.Item(j, i).Value.ToString
                                    Case "VINTAGE_PS" : dtrow(69) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NUM_SCC" : dtrow(70) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PROXIMITY" : dtrow(71) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CANCEREPP" : dtrow(72) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NONCANCEREPP" : dtrow(73) = DataGridView1.Item(j, i).Value.ToString
                                    Case "ACUTEEPP" : dtrow(74) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CHRONICEPP" : dtrow(75) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CANCERDAP" : dtrow(76) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NONCANCERDAP" : dtrow(77) = DataGridView1.Item(j, i).Value.ToString
                                    Case "ACUTEDAP" : dtrow(78) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CHRONICDAP" : dtrow(79) = DataGridView1.Item(j, i).Value.ToString
                                    Case "TS" : dtrow(80) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PRIORITYMULTIPLIER" : dtrow(81) = DataGridView1.Item(j, i).Value.ToString
                                    Case "HRA_CAN" : dtrow(82) = DataGridView1.Item(j, i).Value.ToString
                                    Case "CHRONIC_HI" : dtrow(83) = DataGridView1.Item(j, i).Value.ToString
                                    Case "ACUTE_HI" : dtrow(84) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FACU_D" : dtrow(85) = DataGridView1.Item(j, i).Value.ToString
                                    Case "NOTE_FAC" : dtrow(86) = DataGridView1.Item(j, i).Value.ToString
                                    Case "PROXIMITYMETHOD" : dtrow(87) = DataGridView1.Item(j, i).Value.ToString
                                    Case "FSTATE" : dtrow(88) = DataGridView1.Item(j, i).Value.ToString
                                    Case "LON_WGS84" : dtrow(89) = DataGridView1.Item(j, i).Value.ToString
                                    Case "LAT_WGS84" : dtrow(90) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UE_WGS84" : dtrow(91) = DataGridView1.Item(j, i).Value.ToString
                                    Case "UN_WGS84" : dtrow(92) = DataGridView1.Item(j, i).Value.ToString
                                    ' USERID at ordinal 93 is the highest slot written, so the
                                    ' SourceTEMP record needs at least 94 fields for every case to
                                    ' succeed. A lower ordinal count raises an exception that
                                    ' lands in the Catch below.
                                    Case "USERID" : dtrow(93) = DataGridView1.Item(j, i).Value.ToString
                                End Select

                            End If
                        End If
                    Next ctr
                Next j
            Next i

        Catch ex As Exception
            ' The error ends the import of the remaining rows. Saving is disabled and the key-field
            ' check below is skipped.
            MsgBox(ex.ToString)
            ' Records already added to SourceTEMP before the failing row are not removed here.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            Exit Sub
        End Try

        ' The check covers every record in the temporary data. A single record missing a key field
        ' blocks saving for the whole import.
        If NullKeyFields() = True Then
            ' Returns before SaveTEMPData, so an import with any missing key field goes no
            ' further. The message names the five fields the check requires.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Facility records must include a FACID, CO, AB, DIS, and YEAR", MsgBoxStyle.Exclamation, "Invalid key fields detected")
            Exit Sub
        Else
            ' Enabling here lets a clean import restore the menu item after an earlier failed or
            ' incomplete import turned it off.
            SaveToDatabaseToolStripMenuItem.Enabled = True
        End If

        ' Reached only when the copy finished without an exception and NullKeyFields found every
        ' key field present.
        SaveTEMPData()

    End Sub


End Class
