' Turns each row of the import grid into a new device record in SourceTEMP, then decides whether
' the batch may be saved. Each new row takes its facility values (CO, FACID, AB, DIS, YEAR) from
' FacDataEntry. Its other fields come from grid cells whose DtImport column name, upper-cased,
' appears in array. Rows are collected in addedRows so an exception anywhere in the loop deletes
' them again, and only after a clean pass does NullKeyFields choose between disabling the save
' menu and calling SaveTEMPData.
Imports System.Data.OleDb
Imports System.Collections.Generic


Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    Public Sub CreateDeviceRecords()
        ' Holds only the rows added by this call, so the Catch block undoes exactly this batch and
        ' leaves rows already in SourceTEMP alone.
        Dim addedRows As New List(Of DataRowView)
        Try
            Dim colname As String
            Dim icolmax As Integer
            icolmax = DtImport.Columns.Count

            For I As Integer = 0 To DataGridView1.Rows.Count - 1
                Dim Newrow As DataRowView = CType(SourceTEMP.AddNew(), DataRowView)
                addedRows.Add(Newrow)
                ' Items 0 to 3 and 5 are filled for every record whatever the spreadsheet holds,
                ' while item 4 (DEV) and items 6 to 32 depend on the imported columns.
                Newrow.Item(0) = FacDataEntry.CO
                Newrow.Item(1) = FacDataEntry.FACID
                Newrow.Item(2) = FacDataEntry.AB
                Newrow.Item(3) = FacDataEntry.DIS
                Newrow.Item(5) = FacDataEntry.YEAR
                ' The same index intcol names both the DtImport column and the grid cell, so the
                ' grid's column order must match DtImport's for values to land in the right
                ' fields.
                For intcol As Integer = 0 To icolmax - 1
                    For intloop As Integer = 0 To UBound(array)

                        ' Names are compared in upper case, so a header "devcap" matches an array
                        ' entry "DEVCAP", and a column not listed in array is ignored even if the
                        ' Select below handles that name.
                        colname = DtImport.Columns.Item(intcol).ColumnName.ToUpper
                        If colname = array(intloop) Then

                            ' Empty cells are skipped and leave that field as the new row holds
                            ' it. A cell whose Value is Nothing makes ToString throw, which sends
                            ' control to the Catch block and discards the whole batch.
                            If DataGridView1.Item(intcol, I).Value.ToString <> "" Then
                                ' Each recognised name maps to a fixed position in the SourceTEMP
                                ' row, for example DEVCAP to item 8 and NOTE_DEV to item 32, and
                                ' every value is stored as text.
                                Select Case colname
                                    Case "DEV"
                                        Newrow.Item(4) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "AIRS_POINT"
                                        Newrow.Item(6) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVNM"
                                        Newrow.Item(7) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVCAP"
                                        Newrow.Item(8) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "NUMDEV"
                                        Newrow.Item(9) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVSUBCO"
                                        Newrow.Item(10) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "SECT"
                                        Newrow.Item(11) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "TWNSHP"
                                        Newrow.Item(12) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "TWNSHPB"
                                        Newrow.Item(13) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "RANGE"
                                        Newrow.Item(14) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "RANGEB"
                                        Newrow.Item(15) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVD1"
                                        Newrow.Item(16) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVD2"
                                        Newrow.Item(17) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "PERID"
                                        Newrow.Item(18) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "EQSIZE"
                                        Newrow.Item(19) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "EQSIZE_CF"
                                        Newrow.Item(20) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "EQUNITC"
                                        Newrow.Item(21) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "EQTYPEC"
                                        Newrow.Item(22) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "CANCEREPP"
                                        Newrow.Item(23) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "NONCANCEREPP"
                                        Newrow.Item(24) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "ACUTEEPP"
                                        Newrow.Item(25) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "CHRONICEPP"
                                        Newrow.Item(26) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "CANCERDAP"
                                        Newrow.Item(27) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "NONCANCERDAP"
                                        Newrow.Item(28) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "ACUTEDAP"
                                        Newrow.Item(29) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "CHRONICDAP"
                                        Newrow.Item(30) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "DEVU_D"
                                        Newrow.Item(31) = DataGridView1.Item(intcol, I).Value.ToString

                                    Case "NOTE_DEV"
                                        Newrow.Item(32) = DataGridView1.Item(intcol, I).Value.ToString
                                End Select
                            End If
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
            ' After an error the rows added so far are removed, and the key check below is skipped.
            For Each addedRow As DataRowView In addedRows
                addedRow.Delete()
            Next
            MsgBox(ex.ToString)
            Exit Sub
        End Try

        ' Reached only when every grid row was added; if a key field is missing, the save menu
        ' item is disabled and nothing is written.
        If NullKeyFields() = True Then
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Device records must include a device id (DEV).",
                   MsgBoxStyle.Exclamation, "Invalid key fields detected")
        Else
            ' With valid keys the save menu item is re-enabled and the batch is written at once
            ' through SaveTEMPData.
            SaveToDatabaseToolStripMenuItem.Enabled = True
            SaveTEMPData()
        End If

    End Sub
End Class
