' Builds one facility record from the form's fields and passes it on to be saved only when its key
' fields are present. GetFormData clears the temporary data and adds a single new row through
' SourceTEMP. It then walks DtFormScheme and, for each field name it recognizes, asks GetValue for
' that field and writes the result into a fixed column position of the row. Once the row is
' filled, NullKeyFields chooses the outcome: either the save menu item is disabled and a warning
' shown, or it is enabled and SaveTEMPData runs. ReadOnlyCols runs in both outcomes, before the
' warning or the save.
Imports ClosedXML.Excel
Imports System.Data.OleDb
Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DtFormScheme must already hold one row per field, with the field name in its first column.
    ''' </summary>
    Sub GetFormData()

        ' DeleteRecords and the clearing of DtTEMP both come before the new row is added, so
        ' whatever an earlier call left there is gone before this record is built.
        DeleteRecords()
        DtTEMP.Clear()

        Dim strHeaderText As String
        ' Holds the row returned by SourceTEMP.AddNew; every value below is written by column
        ' position, not by column name.
        Dim FrsRecord As DataRowView

        'Add new record to temp table
        FrsRecord = CType(SourceTEMP.AddNew, DataRowView)

        ' One pass per scheme row. A field name that appears in more than one row is written
        ' again, so the last one wins. Names that match no Case leave their column unset.
        For rowIndex As Integer = 0 To DtFormScheme.Rows.Count - 1

            ' The first column holds the field name, and upper-casing it makes the match
            ' case-insensitive: a scheme name "facid" becomes "FACID" and its value lands in
            ' column 1.
            strHeaderText = DtFormScheme.Rows(rowIndex).Item(0).ToString.ToUpper

            If Not IsDBNull(strHeaderText) Then

                ' Each Case index is that field's position in the temp record, so the numbering
                ' must follow the record's column order; inserting, removing or reordering a
                ' column there means renumbering every Case after it.
                Select Case strHeaderText

                    ' The warning below names CO, FACID, AB, DIS and YEAR as the key fields; they
                    ' take positions 0 to 4 here.
                    Case "CO"
                        FrsRecord.Item(0) = GetValue(strHeaderText)

                    Case "FACID"
                        FrsRecord.Item(1) = GetValue(strHeaderText)

                    Case "AB"
                        FrsRecord.Item(2) = GetValue(strHeaderText)

                    Case "DIS"
                        FrsRecord.Item(3) = GetValue(strHeaderText)

                    Case "YEAR"
                        FrsRecord.Item(4) = GetValue(strHeaderText)

                    ' FRS_ID takes position 5, between YEAR and GEOID, because positions follow
                    ' the record's layout rather than any grouping of the key fields.
                    Case "FRS_ID"
                        FrsRecord.Item(5) = GetValue(strHeaderText)

                    Case "GEOID"
                        FrsRecord.Item(6) = GetValue(strHeaderText)

                    Case "FSIC"
                        FrsRecord.Item(7) = GetValue(strHeaderText)

                    Case "FNAICS"
                        FrsRecord.Item(8) = GetValue(strHeaderText)

                    Case "FZIP"
                        FrsRecord.Item(9) = GetValue(strHeaderText)

                    Case "FZIPEXT"
                        FrsRecord.Item(10) = GetValue(strHeaderText)

                    Case "FCC"
                        FrsRecord.Item(11) = GetValue(strHeaderText)

                    Case "AREAC"
                        FrsRecord.Item(12) = GetValue(strHeaderText)

                    Case "PHONE"
                        FrsRecord.Item(13) = GetValue(strHeaderText)

                    Case "NEMP"
                        FrsRecord.Item(14) = GetValue(strHeaderText)

                    Case "COORD_SYS"
                        FrsRecord.Item(15) = GetValue(strHeaderText)

                    Case "DATUM"
                        FrsRecord.Item(16) = GetValue(strHeaderText)

                    Case "SPHEROID"
                        FrsRecord.Item(17) = GetValue(strHeaderText)

                    Case "X_USERCOORD"
                        FrsRecord.Item(18) = GetValue(strHeaderText)

                    Case "Y_USERCOORD"
                        FrsRecord.Item(19) = GetValue(strHeaderText)

                    Case "LOC_METH"
                        FrsRecord.Item(20) = GetValue(strHeaderText)

                    Case "UTMZONE"
                        FrsRecord.Item(21) = GetValue(strHeaderText)

                    Case "UE_NAD27"
                        FrsRecord.Item(22) = GetValue(strHeaderText)

                    Case "UN_NAD27"
                        FrsRecord.Item(23) = GetValue(strHeaderText)

                    Case "UE_NAD83"
                        FrsRecord.Item(24) = GetValue(strHeaderText)

                    Case "UN_NAD83"
                        FrsRecord.Item(25) = GetValue(strHeaderText)

                    Case "LAT_NAD83"
                        FrsRecord.Item(26) = GetValue(strHeaderText)

                    Case "LON_NAD83"
                        FrsRecord.Item(27) = GetValue(strHeaderText)

                    Case "X_TA83"
                        FrsRecord.Item(28) = GetValue(strHeaderText)

                    Case "Y_TA83"
                        FrsRecord.Item(29) = GetValue(strHeaderText)

                    Case "XWORK"
                        FrsRecord.Item(30) = GetValue(strHeaderText)

                    Case "YWORK"
                        FrsRecord.Item(31) = GetValue(strHeaderText)

                    Case "ARB_LOC_METH"
                        FrsRecord.Item(32) = GetValue(strHeaderText)

                    Case "FACD1"
                        FrsRecord.Item(33) = GetValue(strHeaderText)

                    Case "FACD2"
                        FrsRecord.Item(34) = GetValue(strHeaderText)

                    Case "CODESIG"
                        FrsRecord.Item(35) = GetValue(strHeaderText)

                    Case "NO2DESIG"
                        FrsRecord.Item(36) = GetValue(strHeaderText)

                    Case "OZDESIG"
                        FrsRecord.Item(37) = GetValue(strHeaderText)

                    Case "PMDESIG"
                        FrsRecord.Item(38) = GetValue(strHeaderText)

                    Case "SO2DESIG"
                        FrsRecord.Item(39) = GetValue(strHeaderText)

                    Case "PCONTACT"
                        FrsRecord.Item(40) = GetValue(strHeaderText)

                    Case "FNAME"
                        FrsRecord.Item(41) = GetValue(strHeaderText)

                    Case "FSTREET"
                        FrsRecord.Item(42) = GetValue(strHeaderText)

                    Case "FCITY"
                        FrsRecord.Item(43) = GetValue(strHeaderText)

                    Case "MNAME"
                        FrsRecord.Item(44) = GetValue(strHeaderText)

                    Case "MSTREET"
                        FrsRecord.Item(45) = GetValue(strHeaderText)

                    Case "MCITY"
                        FrsRecord.Item(46) = GetValue(strHeaderText)

                    Case "MSTATE"
                        FrsRecord.Item(47) = GetValue(strHeaderText)

                    Case "MZIP"
                        FrsRecord.Item(48) = GetValue(strHeaderText)

                    Case "MZIPEXT"
                        FrsRecord.Item(49) = GetValue(strHeaderText)

                    Case "MCONTACT"
                        FrsRecord.Item(50) = GetValue(strHeaderText)

                    Case "AQCR"
                        FrsRecord.Item(51) = GetValue(strHeaderText)

                    Case "FACSUBCO"
                        FrsRecord.Item(52) = GetValue(strHeaderText)

                    Case "FAC_PHASE"
                        FrsRecord.Item(53) = GetValue(strHeaderText)

                    Case "FEE_CAT"
                        FrsRecord.Item(54) = GetValue(strHeaderText)

                    Case "FAC_FORECAST"
                        FrsRecord.Item(55) = GetValue(strHeaderText)

                    Case "PRIORITY"
                        FrsRecord.Item(56) = GetValue(strHeaderText)

                    Case "INDUSTRYWIDE"
                        FrsRecord.Item(57) = GetValue(strHeaderText)

                    Case "SMALL_COMM"
                        FrsRecord.Item(58) = GetValue(strHeaderText)

                    Case "FAC_LOC_ONLY"
                        FrsRecord.Item(59) = GetValue(strHeaderText)

                    Case "CERR_CODE"
                        FrsRecord.Item(60) = GetValue(strHeaderText)

                    Case "FAC_UPDATE"
                        FrsRecord.Item(61) = GetValue(strHeaderText)

                    Case "MAINTAINED"
                        FrsRecord.Item(62) = GetValue(strHeaderText)

                    Case "CHAPIS"
                        FrsRecord.Item(63) = GetValue(strHeaderText)

                    Case "VINTAGE_EMS"
                        FrsRecord.Item(64) = GetValue(strHeaderText)

                    Case "SIC_FEEREG"
                        FrsRecord.Item(65) = GetValue(strHeaderText)

                    Case "EXEMPT"
                        FrsRecord.Item(66) = GetValue(strHeaderText)

                    Case "SMALL_BUS"
                        FrsRecord.Item(67) = GetValue(strHeaderText)

                    Case "VINTAGE_RISK"
                        FrsRecord.Item(68) = GetValue(strHeaderText)

                    Case "VINTAGE_PS"
                        FrsRecord.Item(69) = GetValue(strHeaderText)

                    Case "NUM_SCC"
                        FrsRecord.Item(70) = GetValue(strHeaderText)

                    Case "PROXIMITY"
                        FrsRecord.Item(71) = GetValue(strHeaderText)

                    Case "CANCEREPP"
                        FrsRecord.Item(72) = GetValue(strHeaderText)

                    Case "NONCANCEREPP"
                        FrsRecord.Item(73) = GetValue(strHeaderText)

                    Case "ACUTEEPP"
                        FrsRecord.Item(74) = GetValue(strHeaderText)

                    Case "CHRONICEPP"
                        FrsRecord.Item(75) = GetValue(strHeaderText)

                    Case "CANCERDAP"
                        FrsRecord.Item(76) = GetValue(strHeaderText)

                    Case "NONCANCERDAP"
                        FrsRecord.Item(77) = GetValue(strHeaderText)

                    Case "ACUTEDAP"
                        FrsRecord.Item(78) = GetValue(strHeaderText)

                    Case "CHRONICDAP"
                        FrsRecord.Item(79) = GetValue(strHeaderText)

                    Case "TS"
                        FrsRecord.Item(80) = GetValue(strHeaderText)

                    Case "PRIORITYMULTIPLIER"
                        FrsRecord.Item(81) = GetValue(strHeaderText)

                    Case "HRA_CAN"
                        FrsRecord.Item(82) = GetValue(strHeaderText)

                    Case "CHRONIC_HI"
                        FrsRecord.Item(83) = GetValue(strHeaderText)

                    Case "ACUTE_HI"
                        FrsRecord.Item(84) = GetValue(strHeaderText)

                    Case "FACU_D"
                        FrsRecord.Item(85) = GetValue(strHeaderText)

                    Case "NOTE_FAC"
                        FrsRecord.Item(86) = GetValue(strHeaderText)

                    Case "PROXIMITYMETHOD"
                        FrsRecord.Item(87) = GetValue(strHeaderText)

                    ' FSTATE sits at 88, far from FCITY at 43, again because position follows the
                    ' record layout; a scheme name "fstate" ends up in column 88.
                    Case "FSTATE"
                        FrsRecord.Item(88) = GetValue(strHeaderText)

                    Case "LON_WGS84"
                        FrsRecord.Item(89) = GetValue(strHeaderText)

                    Case "LAT_WGS84"
                        FrsRecord.Item(90) = GetValue(strHeaderText)

                    Case "UE_WGS84"
                        FrsRecord.Item(91) = GetValue(strHeaderText)

                    Case "UN_WGS84"
                        FrsRecord.Item(92) = GetValue(strHeaderText)

                    ' USERID is the last mapped position, 93, so positions 0 to 93 give 94 mapped
                    ' columns in all.
                    Case "USERID"
                        FrsRecord.Item(93) = GetValue(strHeaderText)


                End Select

            End If


        Next

        ' Runs only after every scheme row has been copied, so the check sees the finished record
        ' rather than a partly filled one.
        If NullKeyFields() = True Then
            ' With the save item disabled, the record cannot be saved from the menu. When the
            ' workbook import clicks save afterwards, this is what leaves a record without keys
            ' unsaved and the form open.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            ReadOnlyCols()
            MsgBox("One or more key fields are missing.  Facility records must include a FACID, CO, AB, DIS, and YEAR", MsgBoxStyle.Exclamation, "Invalid key fields detected")
            Exit Sub
        Else
            ' Re-enabled here because an earlier call on this form may have disabled it for a
            ' record with missing keys.
            SaveToDatabaseToolStripMenuItem.Enabled = True
            ReadOnlyCols()
            ' Reached only when NullKeyFields returned False, and only after ReadOnlyCols has run.
            SaveTEMPData()
        End If

    End Sub
End Class
