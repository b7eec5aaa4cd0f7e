' Imports an Excel worksheet into a temporary database table. ListExcelTablesNET fills ComboBox1
' with the workbook's sheet names, and Button1_Click loads the chosen sheet into DtImport (shown
' in DataGridView1), then builds rows in DtTEMP through SourceTEMP for the record kind chosen by
' TargetCtrl. For emissions, CreateEmissionRecords copies facility fields from FacDataEntry and
' maps sheet columns by header name. NullKeyFields then checks the key columns, and SaveTEMPData
' writes DtTEMP through DaTEMP only when no key is empty. TargetCtrl values 0 to 4 select 5, 6, 6,
' 7 and 8 leading key columns in both NullKeyFields and ReadOnlyCols, so the two must change
' together.
Imports System.Data.OleDb
Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one DtTEMP row through SourceTEMP for each DataGridView1 row. It then validates the
    ''' rows and saves them: the Save menu item is enabled on success and disabled when the build
    ''' fails or a key field is empty.
    ''' </summary>
    Public Sub CreateEmissionRecords()
        Try
            Dim ColCount As Integer
            Dim RowCount As Integer
            Dim ColHeader As String
            ' Column count comes from DtImport while cells are read from DataGridView1. LoadSheet
            ' binds the grid to DtImport, so index n names the same column in both.
            ColCount = DtImport.Columns.Count
            ' Create a loop for the rows
            For RowCount = 0 To DataGridView1.Rows.Count - 1
                ' For each row, add a record to the table
                Dim drv As DataRowView = CType(SourceTEMP.AddNew(), DataRowView)
                ' Columns 0 to 3 and 7 always come from FacDataEntry, so a sheet column cannot
                ' supply them. When SubFlag is set, DEV and PROID are fixed here as well.
                drv(0) = FacDataEntry.CO
                drv(1) = FacDataEntry.FACID
                drv(2) = FacDataEntry.AB
                drv(3) = FacDataEntry.DIS
                drv(7) = FacDataEntry.YEAR
                If SubFlag = True Then
                    drv(4) = DEV
                    drv(5) = PROID
                End If

                ' For each row, create a loop for the cols
                For n = 0 To ColCount - 1
                    ' For each column, look for a specific column
                    For k = 0 To UBound(array)
                        ' Upper-casing lets headers such as "pol" or "Pol" match "POL". Entries in
                        ' array only match if they are themselves upper-case.
                        ColHeader = DtImport.Columns(n).ColumnName.ToUpper
                        If ColHeader = array(k) Then
                            If DataGridView1(n, RowCount).Value.ToString <> "" Then ' Empty cells cannot overwrite existing data
                                Select Case ColHeader
                                    Case "DEV"
                                        ' With SubFlag set, a DEV value in the sheet is ignored
                                        ' and the fixed DEV stays.
                                        If SubFlag = True Then
                                            drv(4) = DEV
                                        Else
                                            drv(4) = DataGridView1(n, RowCount).Value.ToString
                                        End If
                                    Case "PROID"
                                        If SubFlag = True Then
                                            drv(5) = PROID
                                        Else
                                            drv(5) = DataGridView1(n, RowCount).Value.ToString
                                        End If
                                    Case "POL"
                                        ' Cell values are stored as text. Any conversion to the
                                        ' target column's type is left to the DataRowView
                                        ' assignment, and a failure there lands in the Catch
                                        ' below.
                                        drv(6) = DataGridView1(n, RowCount).Value.ToString

                                    Case "CR_FLAG"
                                        drv(8) = DataGridView1(n, RowCount).Value.ToString

                                    Case "FRAC_1"
                                        drv(9) = DataGridView1(n, RowCount).Value.ToString

                                    Case "FRAC_2"
                                        drv(10) = DataGridView1(n, RowCount).Value.ToString

                                    Case "FRAC_3"
                                        drv(11) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMFACT"
                                        drv(12) = DataGridView1(n, RowCount).Value.ToString

                                    Case "UEMFACT"
                                        drv(13) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMS"
                                        drv(14) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EXEMS"
                                        drv(15) = DataGridView1(n, RowCount).Value.ToString

                                    Case "UNREMS"
                                        drv(16) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMORIG"
                                        drv(17) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMREL"
                                        drv(18) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMFACUP"
                                        drv(19) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMFACUPID"
                                        drv(20) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMSUP"
                                        drv(21) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMSUPID"
                                        drv(22) = DataGridView1(n, RowCount).Value.ToString

                                    Case "CNTL1"
                                        drv(23) = DataGridView1(n, RowCount).Value.ToString

                                    Case "CNTL2"
                                        drv(24) = DataGridView1(n, RowCount).Value.ToString

                                    Case "REASCH"
                                        drv(25) = DataGridView1(n, RowCount).Value.ToString

                                    Case "METH"
                                        drv(26) = DataGridView1(n, RowCount).Value.ToString

                                    Case "HRMAXEMS"
                                        drv(27) = DataGridView1(n, RowCount).Value.ToString

                                    Case "CNTLEFF"
                                        drv(28) = DataGridView1(n, RowCount).Value.ToString

                                    Case "EMS_FORECAST"
                                        drv(29) = DataGridView1(n, RowCount).Value.ToString

                                    Case "POTENTIAL"
                                        drv(30) = DataGridView1(n, RowCount).Value.ToString

                                    Case "MAINTAINED"
                                        drv(31) = DataGridView1(n, RowCount).Value.ToString

                                    Case "ARBFR1"
                                        drv(32) = DataGridView1(n, RowCount).Value.ToString

                                    Case "ARBFR2"
                                        drv(33) = DataGridView1(n, RowCount).Value.ToString
                                    Case "EMSUP_D"
                                        drv(34) = DataGridView1(n, RowCount).Value.ToString
                                    Case "NOTE_EMS"
                                        drv(35) = DataGridView1(n, RowCount).Value.ToString
                                End Select
                            End If
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
            ' Rows added before the failure stay in the table. The key check and save below are
            ' skipped for them.
            MsgBox(ex.ToString)
            SaveToDatabaseToolStripMenuItem.Enabled = False
            Exit Sub
        End Try
        ' Example: SubFlag is False and the sheet has no DEV column. Then drv(4) stays DBNull and
        ' this branch reports missing keys, although the message names only PROID and POL. The
        ' check covers columns 0 to 7.
        If NullKeyFields() = True Then
            SaveToDatabaseToolStripMenuItem.Enabled = False
            MsgBox("One or more key fields are missing.  Emission records must include a process ID (PROID) and a pollutant ID (POL)", MsgBoxStyle.Exclamation, "Invalid key fields detected")
        Else
            SaveToDatabaseToolStripMenuItem.Enabled = True
            SaveTEMPData()
        End If

    End Sub

    ''' <summary>
    ''' Returns True if any DtTEMP row has DBNull in one of the leading key columns for the current
    ''' TargetCtrl. The column count (5, 6, 6, 7 or 8) matches the columns ReadOnlyCols locks. A
    ''' TargetCtrl outside 0 to 4 checks nothing and returns False.
    ''' </summary>
    Public Function NullKeyFields() As Boolean
        Dim MsgFlag As Boolean = False
        ' The row still pending from the last AddNew is committed first, as in SaveTEMPData, so its
        ' key fields are checked too.
        SourceTEMP.MoveLast()
        SourceTEMP.EndEdit()
        ' The loop does not stop at the first bad row. One flagged row is enough to return True,
        ' and an empty DtTEMP returns False.
        For Each row As DataRow In DtTEMP.Rows()
            Select Case TargetCtrl
                Case 0 ' FAC
                    If (IsDBNull(row(0)) = False And _
                        IsDBNull(row(1)) = False And _
                        IsDBNull(row(2)) = False And _
                        IsDBNull(row(3)) = False And _
                        IsDBNull(row(4)) = False) = False Then
                        MsgFlag = True
                    End If
                Case 1 ' Release Point
                    If (IsDBNull(row(0)) = False And _
                        IsDBNull(row(1)) = False And _
                        IsDBNull(row(2)) = False And _
                        IsDBNull(row(3)) = False And _
                        IsDBNull(row(4)) = False And _
                        IsDBNull(row(5)) = False) = False Then
                        MsgFlag = True
                    End If
                Case 2 ' Device
                    If (IsDBNull(row(0)) = False And _
                        IsDBNull(row(1)) = False And _
                        IsDBNull(row(2)) = False And _
                        IsDBNull(row(3)) = False And _
                        IsDBNull(row(4)) = False And _
                        IsDBNull(row(5)) = False) = False Then
                        MsgFlag = True
                    End If
                Case 3 ' Process
                    If (IsDBNull(row(0)) = False And _
                        IsDBNull(row(1)) = False And _
                        IsDBNull(row(2)) = False And _
                        IsDBNull(row(3)) = False And _
                        IsDBNull(row(4)) = False And _
                        IsDBNull(row(5)) = False And _
                        IsDBNull(row(6)) = False) = False Then
                        MsgFlag = True
                    End If
                Case 4 ' Emission
                    If (IsDBNull(row(0)) = False And _
                        IsDBNull(row(1)) = False And _
                        IsDBNull(row(2)) = False And _
                        IsDBNull(row(3)) = False And _
                        IsDBNull(row(4)) = False And _
                        IsDBNull(row(5)) = False And _
                        IsDBNull(row(6)) = False And _
                        IsDBNull(row(7)) = False) = False Then
                        MsgFlag = True
                    End If
            End Select
        Next
        If MsgFlag = True Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Writes DtTEMP back through DaTEMP. Rows added by the Create methods are sent as inserts, and
    ''' edited or deleted rows as updates or deletes.
    ''' </summary>
    Public Sub SaveTEMPData()
        ' Commits the row still pending from the last AddNew. Without this, that row would not be
        ' written by Update. Mono's AddNew leaves Position where it was, so move to that row first.
        SourceTEMP.MoveLast()
        SourceTEMP.EndEdit()

        'build insert,update and delete commands for update query .
        Dim cbuilder As New OleDbCommandBuilder(DaTEMP)
        ' Brackets quote table and column names in the generated SQL, so names with spaces or
        ' reserved words still work.
        cbuilder.QuotePrefix = "["
        cbuilder.QuoteSuffix = "]"
        ' The command builder derives these commands from DaTEMP's select command. Update and
        ' delete commands can only be built when that select returns a primary key or unique
        ' column; otherwise GetUpdateCommand throws and nothing is saved.
        DaTEMP.UpdateCommand = cbuilder.GetUpdateCommand()
        DaTEMP.DeleteCommand = cbuilder.GetDeleteCommand()
        DaTEMP.InsertCommand = cbuilder.GetInsertCommand()

        'update the database table .
        DaTEMP.Update(DtTEMP)
        ' Marks every row Unchanged after the save, so a later call to Update sends nothing again
        ' for these rows.
        DtTEMP.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with the worksheet names of the workbook at Filename, read through the Jet
    ''' OLE DB Excel 8.0 driver. Errors are shown by message only, and ComboBox1 keeps its previous
    ''' contents.
    ''' </summary>
    Public Sub ListExcelTablesNET()
        Try
            Dim ExcelConnection As OleDbConnection
            ExcelConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=Excel 8.0;")
            ExcelConnection.Open()
            ' The restriction array filters on catalog, schema, table name and table type, in that
            ' order. Only the fourth slot is set, so every object of type "TABLE" is returned,
            ' including worksheets and named ranges.
            Dim SchemaTable As DataTable = ExcelConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New [Object]() {Nothing, Nothing, Nothing, "TABLE"})
            ComboBox1.DataSource = SchemaTable
            ' The schema table's TABLE_NAME column supplies the text that LoadSheet later places
            ' inside its query.
            ComboBox1.DisplayMember = "table_name"
            ExcelConnection.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces DtImport with every row of the sheet named in ComboBox1 and shows it in
    ''' DataGridView1.
    ''' </summary>
    Public Sub LoadSheet()
        Dim BindSource As New BindingSource
        ' Errors here are passed on to the caller, which then stops before using DtImport.
        Try
            Using ExcelConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=Excel 8.0;")
            ExcelConnection.Open()
            Dim SQLString As String
            ' Square brackets let sheet names with spaces or the trailing "$" used by the Excel
            ' driver pass as one identifier.
            SQLString = "select * from [" & ComboBox1.Text & "]"
            ' Columns are cleared as well as rows. Otherwise, the columns of a previously loaded
            ' sheet would stay and Fill would add the new headers beside them.
            DtImport.Columns.Clear()
            DtImport.Clear()
            Dim DA As New OleDbDataAdapter(SQLString, ExcelConnection)
            ' The connection string sets no HDR option, so the driver's default makes the sheet's
            ' first row the column names. CreateEmissionRecords matches on these names.
            DA.Fill(DtImport)
            BindSource.DataSource = DtImport
            DataGridView1.DataSource = BindSource
            ExcelConnection.Close()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The sheet must load first, because the Create methods read DataGridView1.
    ''' DtTEMP is emptied next, so the key check and the save see only rows built from this sheet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            LoadSheet()
            DeleteRecords()
            DtTEMP.Clear()
            ' Each TargetCtrl value pairs one Create method with ReadOnlyCols. ReadOnlyCols runs
            ' even when the key check found missing fields, so the grid is still locked and shaded
            ' for correction.
            Select Case TargetCtrl
                Case 0
                    CreateFACRecords()
                    ReadOnlyCols()
                Case 1
                    CreateReleaseRecords()
                    ReadOnlyCols()
                Case 2
                    CreateDeviceRecords()
                    ReadOnlyCols()
                Case 3
                    CreateProcessRecords()
                    ReadOnlyCols()
                Case 4
                    ' CreateEmissionRecords catches errors from its own row loop and shows them
                    ' itself. Only failures in LoadSheet, DeleteRecords, the key check, the save
                    ' or ReadOnlyCols reach the Catch below.
                    CreateEmissionRecords()
                    ReadOnlyCols()
            End Select
        Catch ex As Exception
            ' Any exception from loading, building, validating or saving ends up here with this
            ' general message.
            MsgBox("Unable to load the data.  Please make sure the worksheet is in the right format and contains data for the required fields.", MsgBoxStyle.Exclamation, "Operation Stopped")
        End Try


    End Sub
    ''' <summary>
    ''' Makes the leading key columns of DataGridView2 read-only and shades them silver. These are
    ''' the same 5, 6, 6, 7 or 8 columns that NullKeyFields checks for each TargetCtrl. If the grid
    ''' has fewer columns, the index throws and Button1_Click shows its general message.
    ''' </summary>
    Public Sub ReadOnlyCols()
        Select Case TargetCtrl
            Case 0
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
            Case 1
                DataGridView2.Columns(0).ReadOnly = True
                DataGridView2.Columns(1).ReadOnly = True
                DataGridView2.Columns(2).ReadOnly = True
                DataGridView2.Columns(3).ReadOnly = True
                DataGridView2.Columns(4).ReadOnly = True
                DataGridView2.Columns(5).ReadOnly = True
                DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(2).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(3).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(4).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(5).DefaultCellStyle.BackColor = Color.Silver
            Case 2
                DataGridView2.Columns(0).ReadOnly = True
                DataGridView2.Columns(1).ReadOnly = True
                DataGridView2.Columns(2).ReadOnly = True
                DataGridView2.Columns(3).ReadOnly = True
                DataGridView2.Columns(4).ReadOnly = True
                DataGridView2.Columns(5).ReadOnly = True
                DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(2).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(3).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(4).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(5).DefaultCellStyle.BackColor = Color.Silver
            Case 3
                DataGridView2.Columns(0).ReadOnly = True
                DataGridView2.Columns(1).ReadOnly = True
                DataGridView2.Columns(2).ReadOnly = True
                DataGridView2.Columns(3).ReadOnly = True
                DataGridView2.Columns(4).ReadOnly = True
                DataGridView2.Columns(5).ReadOnly = True
                DataGridView2.Columns(6).ReadOnly = True
                DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(2).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(3).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(4).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(5).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(6).DefaultCellStyle.BackColor = Color.Silver
            Case 4
                DataGridView2.Columns(0).ReadOnly = True
                DataGridView2.Columns(1).ReadOnly = True
                DataGridView2.Columns(2).ReadOnly = True
                DataGridView2.Columns(3).ReadOnly = True
                DataGridView2.Columns(4).ReadOnly = True
                DataGridView2.Columns(5).ReadOnly = True
                DataGridView2.Columns(6).ReadOnly = True
                DataGridView2.Columns(7).ReadOnly = True
                DataGridView2.Columns(0).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(1).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(2).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(3).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(4).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(5).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(6).DefaultCellStyle.BackColor = Color.Silver
                DataGridView2.Columns(7).DefaultCellStyle.BackColor = Color.Silver

        End Select
    End Sub
    ''' <summary>
    ''' Closes the form without further action. Rows already written by SaveTEMPData stay in the
    ''' database.
    ''' </summary>
    Private Sub CancelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        Me.Close()
    End Sub


End Class
