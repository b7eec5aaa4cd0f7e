' Moves imported emission rows from the TempEMISSION staging table into EMISSION, and manages the
' import grid's row deletion and save-menu state. SaveEmissionData replaces matching EMISSION rows
' inside one transaction. InsertUDPollutantTags tags staged rows whose pollutant appears in the
' user-defined database, then closes the form. Deleting rows from DataGridView2 or removing rows
' from DataGridView1 leads to ONOFFSaveData, which can only switch the save menu item off.
' NonmatchingFields colors a DataGridView1 column red when its DtImport column name has no
' uppercase match in array.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

#Region "Decalarations"
    ''' <summary>
    ''' Facility is 0 and Emission is 4 here, while fdeExcelOrphanRecords declares its own TrgtCntrl
    ''' starting at Release = 0, so the same integer names different members in the two enums.
    ''' </summary>
    Enum TrgtCntrl
        Facility
        Release
        Device
        Process
        Emission
    End Enum

#End Region

#Region "Subroutines"
    Sub SaveEmissionData()
        Dim fdeConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim SQLCmd As New OleDb.OleDbCommand
        Dim selectCommandText As String
        SQLCmd.Connection = fdeConnection
        Try
        SQLCmd.Connection.Open()
        ' All three statements below share this transaction; if any of them throws before Commit,
        ' Close in the Finally block rolls the pending work back, so EMISSION is not left with
        ' rows deleted but not reinserted.
        SQLCmd.Transaction = fdeConnection.BeginTransaction()
        ' The match key is eight columns including POL, and this runs before the orphan prune
        ' below, so an EMISSION row matching a staged row that has no PROCESS parent is deleted as
        ' well.
        selectCommandText = "DELETE * FROM EMISSION WHERE EXISTS (SELECT * FROM TempEMISSION WHERE (EMISSION.FACID = TempEMISSION.FACID) AND (EMISSION.CO = TempEMISSION.CO) AND (EMISSION.AB = TempEMISSION.AB) AND (EMISSION.DIS = TempEMISSION.DIS) AND (EMISSION.YEAR = TempEMISSION.YEAR) AND (EMISSION.DEV = TempEMISSION.DEV) AND (EMISSION.PROID = TempEMISSION.PROID) AND (EMISSION.POL = TempEMISSION.POL))"
        'Deletes existing rows in EMISSION that match the new (TempEMISSION)
        SQLCmd.CommandText = selectCommandText
        SQLCmd.ExecuteNonQuery()
        ' The process key is seven columns without POL, so one PROCESS row keeps every pollutant
        ' staged under it.
        selectCommandText = "DELETE * FROM TempEMISSION WHERE NOT EXISTS (SELECT * FROM PROCESS WHERE (PROCESS.FACID = TempEMISSION.FACID) AND (PROCESS.CO = TempEMISSION.CO) AND (PROCESS.AB = TempEMISSION.AB) AND (PROCESS.DIS = TempEMISSION.DIS) AND (PROCESS.YEAR = TempEMISSION.YEAR) AND (PROCESS.DEV = TempEMISSION.DEV) AND (PROCESS.PROID = TempEMISSION.PROID))"
        'Deletes rows in TempEMISSION that don't have a matching process.
        SQLCmd.CommandText = selectCommandText
        SQLCmd.ExecuteNonQuery()
        ' INSERT INTO with no target column list fills EMISSION by position, so this SELECT order
        ' must follow the column order of EMISSION.
        selectCommandText = "INSERT INTO EMISSION SELECT CO, FACID, AB, DIS, DEV, PROID, POL, YEAR, CR_FLAG, FRAC_1, FRAC_2, FRAC_3, EMFACT, UEMFACT, EMS, EXEMS, UNREMS, EMORIG, EMREL, EMFACUP, EMFACUPID, EMSUP, EMSUPID, CNTL1, CNTL2, REASCH, METH, HRMAXEMS, CNTLEFF, EMS_FORECAST, POTENTIAL, MAINTAINED, ARBFR1, ARBFR2, EMSUP_D, NOTE_EMS FROM TEMPEMISSION"
        SQLCmd.CommandText = selectCommandText
        SQLCmd.ExecuteNonQuery()
        SQLCmd.Transaction.Commit()
        Finally
        fdeConnection.Close()
        SQLCmd.Dispose()
        End Try
    End Sub

    Private Sub InsertUDPollutantTags()

        Dim fdeConnectionUD As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & "")
        Dim updateCommandText As String
        Dim fdeConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

        Dim SQLCmd As New OleDb.OleDbCommand
        Try
        fdeConnectionUD.Open()
        SQLCmd.Connection = fdeConnection
        SQLCmd.Connection.Open()

        ' Chr(39) and Chr(91) are the single quote and opening bracket; the [path].POLLUTANT form
        ' lets Jet read the user-defined database's table through the CDatabase connection, so a
        ' staged row whose POL appears in that table gets its Note_ems set.
        updateCommandText = "UPDATE TempEMISSION SET Note_ems=" & Chr(39) & "USER-DEFINED POLLUTANT" & Chr(39) & " WHERE EXISTS (SELECT * FROM " & Chr(91) & UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL)"
        SQLCmd.CommandText = updateCommandText
        SQLCmd.ExecuteNonQuery()
        Finally
        fdeConnectionUD.Close()
        fdeConnection.Close()
        SQLCmd.Dispose()
        End Try
        ' Reached only when the update succeeds; an exception leaves the form open after the
        ' connections are closed.
        Me.Close()
    End Sub
    'Implemented deleting rows using the Delete key
    Private Sub DataGridView2_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles DataGridView2.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteRows()
        End If
    End Sub

    Public Sub DeleteRows()
        ' Each pass removes the first still-selected row, so the selection shrinks by one and
        ' SelectedRows(0) moves to the next; counter only sets the number of passes, and grid row
        ' index is taken as the SourceTEMP position.
        For counter = DataGridView2.SelectedRows.Count - 1 To 0 Step -1
            ' The string from Index.ToString is converted back to an integer when assigned to
            ' Position.
            SourceTEMP.Position = DataGridView2.SelectedRows(0).Index.ToString
            Call SourceTEMP.RemoveCurrent()
        Next
        ONOFFSaveData()
    End Sub

    ''' <summary>
    ''' Saving stays offered only while DataGridView2 has rows and the import left it enabled.
    ''' </summary>
    Public Sub ONOFFSaveData()
        ' Because the current Enabled state is part of the test, this can turn the item off but
        ' never back on, and zero rows always disables it.
        If DataGridView2.Rows.Count <> 0 AndAlso SaveToDatabaseToolStripMenuItem.Enabled Then
            SaveToDatabaseToolStripMenuItem.Enabled = True
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = False
        End If
    End Sub

    Public Sub NonmatchingFields()
        Dim j As Integer
        Dim i As Integer
        Try
            For i = 0 To DtImport.Columns.Count - 1
                Dim matched As Boolean = False
                ' Matching is exact against the uppercased name, so a sheet column named facid
                ' matches only if array holds FACID.
                For j = 0 To UBound(array)
                    If DtImport.Columns(i).ColumnName.ToUpper = array(j) Then
                        matched = True
                    End If
                Next
                If Not matched Then
                    ' DataGridView1 columns are taken to line up with DtImport columns by index.
                    DataGridView1.Columns(i).DefaultCellStyle.BackColor = Color.Red
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' Shown after every run, including right after an exception message.
        MsgBox("Columns highlighted in red do not match any table field names.  The data in these columns will not be imported.")
    End Sub
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Tests DataGridView2's row count, not that of DataGridView1, whose removal raised this
        ' event.
        ONOFFSaveData()
    End Sub
#End Region


End Class
