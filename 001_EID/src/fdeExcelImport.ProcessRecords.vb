' Turns every row shown in DataGridView1 into a new row on SourceTEMP, copying the facility keys
' from FacDataEntry and the other fields from grid cells whose column names match entries in
' array. Each grid row gets its key fields first, then every import column is checked against
' array, and a Select Case writes the cell into a fixed position of the new row. Column index src
' is used on both DtImport and DataGridView1, so the two must list their columns in the same
' order. Once all rows are built, NullKeyFields decides whether the save menu item is enabled and
' SaveTEMPData runs. Any exception while rows are built shows the message, disables saving and
' ends the sub.
Imports ClosedXML.Excel
Imports NPlot

Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    Public Sub CreateProcessRecords()
        'Creates process records in eid_temp that are not currently in the database
        Try
            Dim CurrentColumnName As String

            Dim ColCount As Integer = DtImport.Columns.Count
            ' One new row is added for each grid row; an empty grid gives a range of 0 to -1, so
            ' no rows are added and only the key check runs.
            Dim LastrowIdx As Integer = DataGridView1.Rows.Count - 1

            For i = 0 To LastrowIdx
                ' AddNew appends a fresh row to SourceTEMP each pass, so the number of added rows
                ' equals the grid row count.
                Dim row = CType(SourceTEMP.AddNew(), DataRowView)
                'Assigns key fields
                row(0) = FacDataEntry.CO
                row(1) = FacDataEntry.FACID
                row(2) = FacDataEntry.AB
                row(3) = FacDataEntry.DIS
                ' With SubFlag set, the form-level DEV is used for every row. Val keeps only the
                ' leading number, so "12A" gives 12, and text with no leading digits gives 0.
                If SubFlag Then
                    row(4) = Val(DEV)
                End If
                ' Position 5 (PROID) is left for the column loop, while position 6 always takes
                ' the year.
                row(6) = FacDataEntry.YEAR

                ' Every import column is compared with every entry of array, so the work is
                ' columns times array entries per row. Columns whose names are not in array are
                ' skipped.
                For src = 0 To ColCount - 1 'dtImport root
                    For tar = 0 To UBound(array) 'root array
                        ' Only the import side is upper-cased, so the match ignores the case of
                        ' the spreadsheet header, but entries in array must already be upper case
                        ' to match.
                        CurrentColumnName = DtImport.Columns(src).ColumnName.ToUpper
                        'Assign the table data to MDR data, unless it is null
                        If CurrentColumnName = array(tar) AndAlso DataGridView1(src, i).Value.ToString <> "" Then
                            ' Each recognised name maps to one fixed ordinal of the temp row, and
                            ' these must line up with the column order of the table behind
                            ' SourceTEMP. A name found in array but not listed here matches and
                            ' writes nothing.
                            Select Case CurrentColumnName
                                Case Is = "DEV"
                                    ' With SubFlag set, an imported DEV column is ignored, so
                                    ' every row keeps the form's device ID.
                                    If SubFlag Then
                                        row(4) = Val(DEV)
                                    Else
                                        ' Without SubFlag, the device ID comes from the
                                        ' spreadsheet cell as text.
                                        row(4) = DataGridView1(src, i).Value.ToString
                                    End If

                                Case Is = "PROID"
                                    row(5) = DataGridView1(src, i).Value.ToString
                                Case Is = "SCC"
                                    row(7) = DataGridView1(src, i).Value.ToString
                                Case Is = "SIC"
                                    row(8) = DataGridView1(src, i).Value.ToString
                                Case Is = "NAICS"
                                    row(9) = DataGridView1(src, i).Value.ToString
                                Case Is = "STK"
                                    row(10) = DataGridView1(src, i).Value.ToString
                                Case Is = "JANT"
                                    row(11) = DataGridView1(src, i).Value.ToString
                                Case Is = "FEBT"
                                    row(12) = DataGridView1(src, i).Value.ToString
                                Case Is = "MART"
                                    row(13) = DataGridView1(src, i).Value.ToString
                                Case Is = "APRT"
                                    row(14) = DataGridView1(src, i).Value.ToString
                                Case Is = "MAYT"
                                    row(15) = DataGridView1(src, i).Value.ToString
                                Case Is = "JUNT"
                                    row(16) = DataGridView1(src, i).Value.ToString
                                Case Is = "JULT"
                                    row(17) = DataGridView1(src, i).Value.ToString
                                Case Is = "AUGT"
                                    row(18) = DataGridView1(src, i).Value.ToString
                                Case Is = "SEPT"
                                    row(19) = DataGridView1(src, i).Value.ToString
                                Case Is = "OCTT"
                                    row(20) = DataGridView1(src, i).Value.ToString
                                Case Is = "NOVT"
                                    row(21) = DataGridView1(src, i).Value.ToString
                                Case Is = "DECT"
                                    row(22) = DataGridView1(src, i).Value.ToString
                                Case Is = "DPWK"
                                    row(23) = DataGridView1(src, i).Value.ToString
                                Case Is = "HPDY"
                                    row(24) = DataGridView1(src, i).Value.ToString
                                Case Is = "WPYR"
                                    row(25) = DataGridView1(src, i).Value.ToString
                                Case Is = "PR"
                                    row(26) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRUNITS"
                                    row(27) = DataGridView1(src, i).Value.ToString
                                Case Is = "OUTPUT"
                                    row(28) = DataGridView1(src, i).Value.ToString
                                Case Is = "UPR"
                                    row(29) = DataGridView1(src, i).Value.ToString
                                Case Is = "MAXD"
                                    row(30) = DataGridView1(src, i).Value.ToString
                                Case Is = "HEAT"
                                    row(31) = DataGridView1(src, i).Value.ToString
                                Case Is = "ASH"
                                    row(32) = DataGridView1(src, i).Value.ToString
                                Case Is = "MAXHR_PR"
                                    row(33) = DataGridView1(src, i).Value.ToString
                                Case Is = "S"
                                    row(34) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRUP"
                                    row(35) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRUPID"
                                    row(36) = DataGridView1(src, i).Value.ToString
                                Case Is = "YREST"
                                    row(37) = DataGridView1(src, i).Value.ToString
                                Case Is = "SEST"
                                    row(38) = DataGridView1(src, i).Value.ToString
                                Case Is = "PROD1"
                                    row(39) = DataGridView1(src, i).Value.ToString
                                Case Is = "PROD2"
                                    row(40) = DataGridView1(src, i).Value.ToString
                                Case Is = "CONF"
                                    row(41) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRDESC"
                                    row(42) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRORIG"
                                    row(43) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRREL"
                                    row(44) = DataGridView1(src, i).Value.ToString
                                Case Is = "SPATIAL"
                                    row(45) = DataGridView1(src, i).Value.ToString
                                Case Is = "PR_FORECAST"
                                    row(46) = DataGridView1(src, i).Value.ToString
                                Case Is = "PRUP_D"
                                    row(47) = DataGridView1(src, i).Value.ToString
                                Case Is = "NOTE_PRO"
                                    row(48) = DataGridView1(src, i).Value.ToString
                                Case Is = "ISDEFAULT"
                                    row(49) = DataGridView1(src, i).Value.ToString
                            End Select

                        End If
                    Next
                Next
            Next
        Catch Ex As Exception
            ' After an error the import stops here and nothing is saved.
            MsgBox(Ex.ToString)
            ' Exit Sub skips the key check and SaveTEMPData, so the menu item stays disabled until
            ' a later successful run enables it.
            SaveToDatabaseToolStripMenuItem.Enabled = False
            Exit Sub
        End Try

        ' The key check runs once, after every row has been built, so a single bad row blocks
        ' saving for the whole import.
        If (NullKeyFields()) Then
            'Disable save button
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Process records must include a device (DEV) and process (PROID) IDs",
                   MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly,
                   "Invalid key fields detected")
        Else
            ' Saving is enabled before SaveTEMPData runs, and that call only happens when the key
            ' check finds no missing key fields.
            SaveToDatabaseToolStripMenuItem.Enabled = True
            SaveTEMPData()
        End If


    End Sub

End Class
