' Handles the save, delete and new-record menu actions for facility rows that sit in DtFAC behind
' the binding source SourceFAC, with DaFAC writing them back to the Jet database at CDatabase. A
' delete first empties ten child tables of every row that matches the facility key (FACID, CO, AB,
' DIS, YEAR) held by the form, then removes the facility row and pushes DtFAC. A save stamps
' changed rows with the time and UserID. Where the location fields are filled, the save also gets
' UTM, latitude/longitude and Albers coordinates in several datums through GeoTrans before pushing
' DtFAC. Both paths rebuild DaFAC's commands with a fresh OleDbCommandBuilder each time, and they
' call AcceptChanges only after Update returns.
Imports System.Data.OleDb
Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds the five key values in the same order as the five ? placeholders in the SELECTs below.
    ''' OLE DB matches positional parameters by order, not by name, so reordering these lines or the
    ''' WHERE clauses would filter on the wrong columns. Numeric keys are bound as Double, and AB
    ''' and DIS fall back to an empty string when they are Nothing, so a value is always bound.
    ''' </summary>
    Private Sub AddFacilityKeyParameters(ByVal cmd As OleDb.OleDbCommand)
        cmd.Parameters.AddWithValue("FACID", CDbl(FACID))
        cmd.Parameters.AddWithValue("CO", CDbl(CO))
        cmd.Parameters.AddWithValue("AB", If(AB, ""))
        cmd.Parameters.AddWithValue("DIS", If(DIS, ""))
        cmd.Parameters.AddWithValue("YEAR", CDbl(YEAR))
    End Sub

    ''' <summary>
    ''' Runs only after a Yes in the confirmation box. Each child table is cleared with the same
    ''' steps: open a fresh connection, fill a DataTable with the rows matching the facility key,
    ''' mark every row deleted, and let Update send the deletes. Each table's deletes are written
    ''' before the next table is read, so the tables do not roll back together. The facility row
    ''' itself goes last.
    ''' </summary>
    Private Sub DeleteRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordToolStripMenuItem.Click

        If MsgBox("You are about to delete this facility record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then


            Dim Criteria As String = ""

            Dim DtS As New DataTable
            ' fdeConnection is a form-level field that is reassigned for every table. Opening it
            ' before Fill keeps it open through Fill and Update, because Fill leaves an already
            ' open connection open, until the Close at the end of the block.
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM S_UP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaS As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaS.SelectCommand)
            DtS.Clear()
            DaS.Fill(DtS)
            ' Select() with no filter returns an array snapshot of all rows, so Delete marks each
            ' row while iterating a copy rather than the live Rows collection. An empty result
            ' deletes nothing, and the Update that follows sends no statements.
            Array.ForEach(DtS.Select(), Sub(r) r.Delete())
            ' The builder generates the DELETE for the marked rows when Update runs, and it can
            ' only do that if the SELECT returns a primary key or unique column. The bracket
            ' prefix and suffix quote the table and column names in the generated SQL.
            Dim VDb As New OleDb.OleDbCommandBuilder(DaS)
            VDb.QuotePrefix = "["
            VDb.QuoteSuffix = "]"
            DaS.UpdateCommand = VDb.GetUpdateCommand
            DaS.Update(DtS)
            DtS.AcceptChanges()
            fdeConnection.Close()

            ' Each of the following blocks repeats the S_UP steps, in turn for DEVICE, STACK,
            ' PROCESS, EMISSION, BLDG, BLDGPNTS, PROP, PROPPNTS and EXCESS. A further child table
            ' needs another such block placed before the facility row is removed.
            Dim DtDv As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaDv As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaDv.SelectCommand)
            DtDv.Clear()
            DaDv.Fill(DtDv)
            Array.ForEach(DtDv.Select(), Sub(r) r.Delete())
            Dim VDbD As New OleDb.OleDbCommandBuilder(DaDv)
            VDbD.QuotePrefix = "["
            VDbD.QuoteSuffix = "]"
            DaDv.UpdateCommand = VDbD.GetUpdateCommand
            DaDv.Update(DtDv)
            DtDv.AcceptChanges()
            fdeConnection.Close()

            Dim DtSt As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaSt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaSt.SelectCommand)
            DtSt.Clear()
            DaSt.Fill(DtSt)
            Array.ForEach(DtSt.Select(), Sub(r) r.Delete())
            Dim VDbS As New OleDb.OleDbCommandBuilder(DaSt)
            VDbS.QuotePrefix = "["
            VDbS.QuoteSuffix = "]"
            DaSt.UpdateCommand = VDbS.GetUpdateCommand
            DaSt.Update(DtSt)
            DtSt.AcceptChanges()
            fdeConnection.Close()

            Dim DtPr As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaPr As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaPr.SelectCommand)
            DtPr.Clear()
            DaPr.Fill(DtPr)
            Array.ForEach(DtPr.Select(), Sub(r) r.Delete())
            Dim VDbP As New OleDb.OleDbCommandBuilder(DaPr)
            VDbP.QuotePrefix = "["
            VDbP.QuoteSuffix = "]"
            DaPr.UpdateCommand = VDbP.GetUpdateCommand
            DaPr.Update(DtPr)
            DtPr.AcceptChanges()
            fdeConnection.Close()

            Dim DtEm As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM EMISSION  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaEm As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaEm.SelectCommand)
            DtEm.Clear()
            DaEm.Fill(DtEm)
            Array.ForEach(DtEm.Select(), Sub(r) r.Delete())
            Dim VDbEm As New OleDb.OleDbCommandBuilder(DaEm)
            VDbEm.QuotePrefix = "["
            VDbEm.QuoteSuffix = "]"
            DaEm.UpdateCommand = VDbEm.GetUpdateCommand
            DaEm.Update(DtEm)
            DtEm.AcceptChanges()
            fdeConnection.Close()


            Dim DtB As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM BLDG  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaB As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaB.SelectCommand)
            DtB.Clear()
            DaB.Fill(DtB)
            Array.ForEach(DtB.Select(), Sub(r) r.Delete())
            Dim VDbB As New OleDb.OleDbCommandBuilder(DaB)
            VDbB.QuotePrefix = "["
            VDbB.QuoteSuffix = "]"
            DaB.UpdateCommand = VDbB.GetUpdateCommand
            DaB.Update(DtB)
            DtB.AcceptChanges()
            fdeConnection.Close()


            Dim DtBp As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM BLDGPNTS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaBp As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaBp.SelectCommand)
            DtBp.Clear()
            DaBp.Fill(DtBp)
            Array.ForEach(DtBp.Select(), Sub(r) r.Delete())
            Dim VDbBp As New OleDb.OleDbCommandBuilder(DaBp)
            VDbBp.QuotePrefix = "["
            VDbBp.QuoteSuffix = "]"
            DaBp.UpdateCommand = VDbBp.GetUpdateCommand
            DaBp.Update(DtBp)
            DtBp.AcceptChanges()
            fdeConnection.Close()


            Dim DtP As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM PROP  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaP As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaP.SelectCommand)
            DtP.Clear()
            DaP.Fill(DtP)
            Array.ForEach(DtP.Select(), Sub(r) r.Delete())
            Dim VDbP2 As New OleDb.OleDbCommandBuilder(DaP)
            VDbP2.QuotePrefix = "["
            VDbP2.QuoteSuffix = "]"
            DaP.UpdateCommand = VDbP2.GetUpdateCommand
            DaP.Update(DtP)
            DtP.AcceptChanges()
            fdeConnection.Close()

            Dim DtPp As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM PROPPNTS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaPp As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaPp.SelectCommand)
            DtPp.Clear()
            DaPp.Fill(DtPp)
            Array.ForEach(DtPp.Select(), Sub(r) r.Delete())
            Dim VDbPp As New OleDb.OleDbCommandBuilder(DaPp)
            VDbPp.QuotePrefix = "["
            VDbPp.QuoteSuffix = "]"
            DaPp.UpdateCommand = VDbPp.GetUpdateCommand
            DaPp.Update(DtPp)
            DtPp.AcceptChanges()
            fdeConnection.Close()


            Dim DtEx As New DataTable
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

            fdeConnection.Open()
            Criteria = "SELECT * FROM EXCESS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            Dim DaEx As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Criteria, fdeConnection)
            AddFacilityKeyParameters(DaEx.SelectCommand)
            DtEx.Clear()
            DaEx.Fill(DtEx)
            Array.ForEach(DtEx.Select(), Sub(r) r.Delete())
            Dim VDbEx As New OleDb.OleDbCommandBuilder(DaEx)
            VDbEx.QuotePrefix = "["
            VDbEx.QuoteSuffix = "]"
            DaEx.UpdateCommand = VDbEx.GetUpdateCommand
            DaEx.Update(DtEx)
            DtEx.AcceptChanges()
            fdeConnection.Close()

            ' RemoveCurrent takes the current facility out of the binding source, which deletes
            ' its DataRow in DtFAC. A saved row is only marked deleted, while a never-saved Added
            ' row is dropped outright. EndEdit then commits any edit still pending on the bound
            ' row.
            SourceFAC.RemoveCurrent()
            SourceFAC.EndEdit()

            ' OverwriteChanges makes the generated UPDATE and DELETE match rows by primary key
            ' only, not by every original column value, so a row changed elsewhere since loading
            ' is still overwritten or deleted. Update(DtFAC) sends every pending change in the
            ' table, not just this delete.
            Dim CB As New OleDb.OleDbCommandBuilder(DaFAC)
            CB.ConflictOption = ConflictOption.OverwriteChanges
            CB.QuotePrefix = "["
            CB.QuoteSuffix = "]"

            DaFAC.UpdateCommand = CB.GetUpdateCommand
            DaFAC.DeleteCommand = CB.GetDeleteCommand()
            DaFAC.InsertCommand = CB.GetInsertCommand()
            DaFAC.Update(DtFAC)
            DtFAC.AcceptChanges()

            ' When no facility is left, the form switches to the new-facility view and locks the
            ' tree. Otherwise it clears the new-record flag and refreshes the title, current
            ' record and tree after moving one step forward from the position RemoveCurrent left.
            If SourceFAC.Count = 0 Then
                LoadForm(fdeNewFacility, DockStyle.Fill)
                TreeView1.Enabled = False
            Else
                NewRecord = False
                LoadTitle()
                SourceFAC.MoveNext()
                SetCRecord()
                UpdateTreeView1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' SaveFACData shows its own message and returns normally when the SIC field is empty, so the
    ''' steps after it still run in that case. Any exception from the save or the refresh steps is
    ''' shown with its full text, and NewRecord keeps its value if SaveFACData throws.
    ''' </summary>
    Private Sub SaveRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRecordToolStripMenuItem.Click
        Try
            SaveFACData()
            NewRecord = False
            LoadTitle()
            UpdateTreeView1()
        Catch ex As Exception
            MsgBox("Failed saving record: " & ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Lets callers outside the form move the binding source to its last row.
    ''' </summary>
    Public Sub SourceFACMoveLast()
        SourceFAC.MoveLast()
    End Sub


    ''' <summary>
    ''' Runs for each added or modified row when the input-format code (15), input datum (16), zone
    ''' (21), X (18) and Y (19) are all present. It stamps the time and UserID on the row and fills
    ''' the derived coordinate columns. Unchanged rows that have those five fields but no WGS84 X in
    ''' column 91 are backfilled with WGS84 values. Nothing is converted or saved unless TextBox11
    ''' has text.
    ''' </summary>
    Public Sub SaveFACData()
        'EDITED FOR SIC CODES 9/8/13
        Dim rowCntr As DataRow, PNR As Integer, PR As Integer, PDATES As DateTime, PDATUM As String, PZONE As String
        Dim PX, PY As Double
        Dim ZONE, UZONE As Integer
        Dim PYNAD27, LATd83, LONGd83, LATd27, LONGd27, LATWGS84, LONGWGS84, PXNAD27, PXd27 As Double
        Dim PYd27, PXd83, PYd83, PXWGS84, PYWGS84 As Double
        ' When True, the DD path picks zone 10 for PX above -120 and zone 11 otherwise. The
        ' U10/U11 path then converts into the other of the two zones instead of copying same-datum
        ' values.
        Dim ExtendedZone As Boolean = False

        ' Calls EndEdit first so values typed into bound controls reach DtFAC before RowState is
        ' checked; otherwise the row being edited could still read as unchanged.
        SourceFAC.EndEdit()

        ' The message in the Else branch treats TextBox11 as the facility's SIC. An empty box
        ' stops the whole save without touching DtFAC.
        If TextBox11.Text <> "" Then

            ' Takes one timestamp before the loop so every row written in this pass gets the same
            ' value in column 85.
            PDATES = Date.Now

            For Each rowCntr In DtFAC.Rows
                If rowCntr.RowState = DataRowState.Added Or rowCntr.RowState = DataRowState.Modified Then
                    'EDITED FOR SIC CODES 9/8/13
                    If Not IsDBNull(rowCntr.Item(15)) And Not IsDBNull(rowCntr.Item(16)) And Not IsDBNull(rowCntr.Item(21)) And Not IsDBNull(rowCntr.Item(18)) And Not IsDBNull(rowCntr.Item(19)) Then
                        ' Each conversion below is preceded by its own SetDatumInputOutput call,
                        ' which pairs the row's input datum with one output datum. Moving a
                        ' conversion away from its Set call would convert with the wrong datum
                        ' pair.
                        GeoTrans.GeoInitialize()

                        'This section converts from all other datums to NAD83
                        PDATUM = CStr(rowCntr.Item(15))
                        PZONE = CStr(rowCntr.Item(16))
                        ZONE = CInt(rowCntr.Item(21))
                        PX = CDbl(rowCntr.Item(18))
                        PY = CDbl(rowCntr.Item(19))
                        ' For DD the code treats PY as latitude and PX as longitude. PY is passed
                        ' first to each Geodetic call, and when the input datum already equals a
                        ' target datum, PY and PX are copied straight into that datum's LAT and
                        ' LONG variables.
                        If PDATUM = "DD" Then
                            If ExtendedZone Then
                                ' For example, PX = -118.5 is greater than -120, so ZONE becomes
                                ' 10, while PX = -121 gives 11.
                                If PX > -120 Then
                                    ZONE = 10
                                Else
                                    ZONE = 11
                                End If
                            Else
                                ZONE = 0
                            End If
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            ' Despite their names, PXNAD27 and PYNAD27 receive the NAD83 UTM
                            ' result here, and they are later written to both columns 24-25 and
                            ' 30-31. GeoTrans results are divided by 1000 because the U10/U11 path
                            ' multiplies stored values by 1000 before calling GeoTrans. A result
                            ' of 385000 is therefore stored as 385.
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXNAD27, PYNAD27, PNR)
                            PXNAD27 = PXNAD27 / 1000
                            PYNAD27 = PYNAD27 / 1000
                            ' PR keeps the zone returned in PNR by the last conversion whose
                            ' output datum differs from the input datum. With NAD83 input, the
                            ' NAD27 and WGS84 calls both set PR, so the WGS84 call's zone ends in
                            ' column 21. With WGS84 input, the NAD27 call's zone does.
                            If PZONE <> "NAD83" Then PR = PNR
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXd27, PYd27, PNR)
                            PXd27 = PXd27 / 1000
                            PYd27 = PYd27 / 1000

                            If PZONE <> "NAD27" Then PR = PNR
                            GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXWGS84, PYWGS84, PNR)
                            PXWGS84 = PXWGS84 / 1000
                            PYWGS84 = PYWGS84 / 1000

                            If PZONE <> "WGS84" Then PR = PNR
                            PNR = PR
                            If PZONE = "NAD83" Then
                                LATd83 = PY
                                LONGd83 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATd83, LONGd83)
                            End If
                            If PZONE = "NAD27" Then
                                LATd27 = PY
                                LONGd27 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATd27, LONGd27)
                            End If
                            If PZONE = "WGS84" Then
                                LATWGS84 = PY
                                LONGWGS84 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATWGS84, LONGWGS84)
                            End If
                            'Teale Albers NAD83 (X_TA83, Y_TA83), in meters as the imports store it
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            ' The Albers results go into PXd83 and PYd83 (columns 28-29) and,
                            ' unlike the UTM results, are not divided by 1000.
                            GeoTrans.ConvertGeodeticToAlbers(PY, PX, PXd83, PYd83)
                        ElseIf PDATUM = "U10" OrElse PDATUM = "U11" Then

                            ' Any code other than U10 in this branch means U11, so UZONE is always
                            ' 10 or 11 here.
                            If PDATUM = "U10" Then UZONE = 10 Else UZONE = 11

                            If ExtendedZone Then
                                If UZONE = 10 Then
                                    ZONE = 11
                                Else
                                    ZONE = 10
                                End If
                            Else
                                ZONE = UZONE
                            End If

                            ' When the input datum already is the target datum, the stored X/Y are
                            ' copied unchanged, since they are already at the table's scale.
                            ' Otherwise ConvertUTMToUTM converts the ×1000 values from UZONE into
                            ' the zone passed in PNR, and the result is scaled back down. While
                            ' ExtendedZone is False, ZONE equals UZONE, so U11 input leaves 11 in
                            ' PNR.
                            If PZONE = "NAD83" And Not ExtendedZone Then
                                PXNAD27 = PX
                                PYNAD27 = PY
                                PNR = UZONE
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXNAD27, PYNAD27, PNR)
                                PXNAD27 = PXNAD27 / 1000
                                PYNAD27 = PYNAD27 / 1000
                            End If

                            If PZONE = "NAD27" And Not ExtendedZone Then
                                PXd27 = PX
                                PYd27 = PY
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXd27, PYd27, PNR)
                                PXd27 = PXd27 / 1000
                                PYd27 = PYd27 / 1000
                            End If

                            If PZONE = "WGS84" And Not ExtendedZone Then
                                PXWGS84 = PX
                                PYWGS84 = PY
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXWGS84, PYWGS84, PNR)
                                PXWGS84 = PXWGS84 / 1000
                                PYWGS84 = PYWGS84 / 1000
                            End If

                            'This section converts UTM to geodetic
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATd83, LONGd83)
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATd27, LONGd27)
                            GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATWGS84, _
                                        LONGWGS84)
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            GeoTrans.ConvertUTMToAlbers(PX * 1000, PY * 1000, UZONE, PXd83, PYd83)
                        End If


                        'This section saves the values
                        rowCntr.Item(21) = PNR
                        rowCntr.Item(22) = PXd27
                        rowCntr.Item(23) = PYd27
                        rowCntr.Item(24) = PXNAD27
                        rowCntr.Item(25) = PYNAD27
                        rowCntr.Item(26) = LATd83
                        rowCntr.Item(27) = LONGd83
                        rowCntr.Item(28) = PXd83
                        rowCntr.Item(29) = PYd83
                        rowCntr.Item(30) = PXNAD27
                        rowCntr.Item(31) = PYNAD27
                        rowCntr.Item(85) = PDATES
                        rowCntr.Item(89) = LONGWGS84
                        rowCntr.Item(90) = LATWGS84
                        rowCntr.Item(91) = PXWGS84
                        rowCntr.Item(92) = PYWGS84
                        rowCntr.Item(93) = UserID
                    Else
                        rowCntr.Item(85) = PDATES
                        'record id for audit
                        rowCntr.Item(93) = UserID
                    End If

                Else
                    ' Rows that are not added or modified reach this branch. The extra
                    ' IsDBNull(91) test limits it to rows with complete location fields but no
                    ' stored WGS84 X, so each such row is converted only once. Writing to the row
                    ' marks it Modified, so the Update below saves it.
                    If Not IsDBNull(rowCntr.Item(15)) And Not IsDBNull(rowCntr.Item(16)) And Not IsDBNull(rowCntr.Item(21)) And Not IsDBNull(rowCntr.Item(18)) And Not IsDBNull(rowCntr.Item(19)) And IsDBNull(rowCntr.Item(91)) Then
                        GeoTrans.GeoInitialize()

                        'This section converts from all other datums to NAD83
                        PDATUM = CStr(rowCntr.Item(15))
                        PZONE = CStr(rowCntr.Item(16))
                        ZONE = CInt(rowCntr.Item(21))
                        PX = CDbl(rowCntr.Item(18))
                        PY = CDbl(rowCntr.Item(19))


                        ' This DD path matches the one above but without the PR bookkeeping, so
                        ' PNR ends as the zone returned by the WGS84 call. No NAD27, NAD83 or
                        ' Albers columns are written for these rows.
                        If PDATUM = "DD" Then
                            If ExtendedZone Then
                                If PX > -120 Then
                                    ZONE = 10
                                Else
                                    ZONE = 11
                                End If
                            Else
                                ZONE = 0
                            End If
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXNAD27, PYNAD27, PNR)
                            PXNAD27 = PXNAD27 / 1000
                            PYNAD27 = PYNAD27 / 1000
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXd27, PYd27, PNR)
                            PXd27 = PXd27 / 1000
                            PYd27 = PYd27 / 1000
                            GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                            GeoTrans.ConvertGeodeticToUTM(PY, PX, ZONE, PXWGS84, PYWGS84, PNR)
                            PXWGS84 = PXWGS84 / 1000
                            PYWGS84 = PYWGS84 / 1000
                            If PZONE = "NAD83" Then
                                LATd83 = PY
                                LONGd83 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATd83, LONGd83)
                            End If
                            If PZONE = "NAD27" Then
                                LATd27 = PY
                                LONGd27 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATd27, LONGd27)
                            End If
                            If PZONE = "WGS84" Then
                                LATWGS84 = PY
                                LONGWGS84 = PX
                            Else
                                GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                                GeoTrans.ConvertGeodeticToGeodetic(PY, PX, LATWGS84, LONGWGS84)
                            End If
                        ElseIf PDATUM = "U10" OrElse PDATUM = "U11" Then
                            If PDATUM = "U10" Then UZONE = 10 Else UZONE = 11
                            If ExtendedZone Then
                                If UZONE = 10 Then
                                    ZONE = 11
                                Else
                                    ZONE = 10
                                End If
                            Else
                                ZONE = UZONE
                            End If
                            If PZONE = "NAD83" And Not ExtendedZone Then
                                PXNAD27 = PX
                                PYNAD27 = PY
                                PNR = UZONE
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXNAD27, PYNAD27, PNR)
                                PXNAD27 = PXNAD27 / 1000
                                PYNAD27 = PYNAD27 / 1000
                            End If

                            If PZONE = "NAD27" And Not ExtendedZone Then
                                PXd27 = PX
                                PYd27 = PY
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXd27, PYd27, PNR)
                                PXd27 = PXd27 / 1000
                                PYd27 = PYd27 / 1000
                            End If

                            If PZONE = "WGS84" And Not ExtendedZone Then
                                PXWGS84 = PX
                                PYWGS84 = PY
                            Else
                                PNR = ZONE
                                GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                                GeoTrans.ConvertUTMToUTM(PX * 1000, PY * 1000, UZONE, PXWGS84, PYWGS84, PNR)
                                PXWGS84 = PXWGS84 / 1000
                                PYWGS84 = PYWGS84 / 1000
                            End If
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD83")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATd83, LONGd83)
                            GeoTrans.SetDatumInputOutput(PZONE, "NAD27")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATd27, LONGd27)
                            GeoTrans.SetDatumInputOutput(PZONE, "WGS84")
                            GeoTrans.ConvertUTMToGeodetic(PX * 1000, PY * 1000, UZONE, LATWGS84, _
                                        LONGWGS84)

                        End If
                        ' Only the zone, timestamp, WGS84 and UserID columns are filled here. The
                        ' other coordinate columns keep their stored values.
                        rowCntr.Item(21) = PNR
                        rowCntr.Item(85) = PDATES
                        rowCntr.Item(89) = LONGWGS84
                        rowCntr.Item(90) = LATWGS84
                        rowCntr.Item(91) = PXWGS84
                        rowCntr.Item(92) = PYWGS84
                        rowCntr.Item(93) = UserID
                    End If


                End If

            Next
            SourceFAC.EndEdit()


            ' Uses the same builder setup as the delete path: key-only matching through
            ' OverwriteChanges, bracketed identifiers, and one Update that sends every pending
            ' insert, update and delete in DtFAC. AcceptChanges then resets the row states, so the
            ' next save sees only new edits.
            Dim CB As New OleDb.OleDbCommandBuilder(DaFAC)
            CB.ConflictOption = ConflictOption.OverwriteChanges
            CB.QuotePrefix = "["
            CB.QuoteSuffix = "]"
            DaFAC.UpdateCommand = CB.GetUpdateCommand
            DaFAC.DeleteCommand = CB.GetDeleteCommand
            DaFAC.InsertCommand = CB.GetInsertCommand
            DaFAC.Update(DtFAC)
            DtFAC.AcceptChanges()
        Else
            ' Exit Sub returns without an exception, so callers carry on as they would after a
            ' successful save.
            MsgBox("The facility's SIC must be completed before you can save your data.", MsgBoxStyle.Exclamation, "SIC Missing")
            Exit Sub
        End If

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub NewRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewRecordToolStripMenuItem.Click

        NewFacilityRecord()


    End Sub

    ''' <summary>
    ''' Offers to save when CheckIfRecordsChanged reports edits. Answering No cancels creating the
    ''' new record rather than discarding the edits. After AddNewRecord, the tree is enabled and
    ''' refreshed, and the tab control is left holding TabPage3 alone.
    ''' </summary>
    Public Sub NewFacilityRecord()
        If CheckIfRecordsChanged() = True Then
            If MsgBox("You should save your changes before creating a new record.  Would you like to save your changes now?", MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then

                SaveFACData()
                NewRecord = False
                LoadTitle()
            Else
                Exit Sub
            End If
        End If

        NewRecordStart = False
        AddNewRecord()

        TreeView1.Enabled = True

        LoadTitle()
        SetCRecord()
        TreeView1.Select()
        ' Selecting Nodes(0) expects the tree to hold at least one node at this point.
        TreeView1.SelectedNode = TreeView1.Nodes(0)

        'update reporting period record
        TabControl1.TabPages.Clear()
        TabControl1.TabPages.Add(TabPage3)
        UpdateTreeView1()

        Exit Sub




    End Sub
    ''' <summary>
    ''' Stamps column 85 on added or modified rows with one shared time. It does not set UserID or
    ''' write anything to the database, so a separate save must follow.
    ''' </summary>
    Public Sub UpdateDateForSavedRecords()
        Dim rowCntr As DataRow
        SourceFAC.EndEdit()

        'EDITED FOR SIC CODES 9/8/13
        Dim PDATES As Date = Date.Now
        For Each rowCntr In DtFAC.Rows

            If rowCntr.RowState = DataRowState.Added Or rowCntr.RowState = DataRowState.Modified Then
                rowCntr.Item(85) = PDATES
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally, so this form waits until the dialog closes.
    ''' </summary>
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim fdeSettings As New fdeSettings
        fdeSettings.ShowDialog()
    End Sub

    Public Sub UPDATEStatusbar()
        ' Position is zero-based, so the first of five rows reads "Record 1 of 5". With no rows,
        ' Position is -1 and the label reads "Record 0 of 0".
        StatusLabel1.Text = "Record " & CStr(SourceFAC.Position + 1) & " of " & SourceFAC.Count

    End Sub
End Class
