' Loads, edits and saves the EMISSION rows of one facility key (FACID, CO, AB, DIS, YEAR) on this
' form, filtered by the pollutant type given to SetPolType. Callers set the key with
' SetAlphaRecord and the type with SetPolType, then GetEMISSIONTable fills DtEMISSION through
' DaEMISSION and binds it to SourceEMISSION; NewRecord also needs SetNewDEVPROIDPOL first. Each
' save pushes box values into the binding, stamps column 34 on added or modified rows and writes
' through commands that OleDbCommandBuilder builds from DaEMISSION's select, so GetEMISSIONTable
' must already have run. AutocompleteCOCriteriaToxicsRecord copies a record to its paired
' pollutant code through its own connection, and the close handler offers to save pending changes.
Imports System.Data.OleDb

Partial Public Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    Public Sub UpdateCalcButtons()
        ' Both buttons are disabled before the Select so that a code outside the six cases leaves
        ' them disabled, though their captions stay as they were.
        Button14.Enabled = False
        Button10.Enabled = False
        ' The codes form two groups of three, 11101/85101/88101 and 43101/16113/43104. Each case
        ' captions the two buttons after the other two members of its group and enables a button
        ' only when a record for that member already exists, so a calculation is offered only when
        ' it has a source.
        Select Case txtPOL.Text
            Case "11101"
                Button14.Text = "Calculate EMS from PM2.5"
                Button10.Text = "Calculate EMS from PM10"
                ' The check is made for the same DEV (txtDIV) and PROID (TextBox2) as the shown
                ' record, under the facility key fields set by SetAlphaRecord.
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "88101", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "85101", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
            ' Example: with txtPOL "85101", Button14 is enabled only if an 88101 record exists and
            ' Button10 only if an 11101 record exists.
            Case "85101"
                Button14.Text = "Calculate EMS from PM2.5"
                Button10.Text = "Calculate EMS from PM"
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "88101", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "11101", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
            Case "88101"
                Button14.Text = "Calculate EMS from PM10"
                Button10.Text = "Calculate EMS from PM"
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "85101", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "11101", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
            Case "43101"
                Button14.Text = "Calculate EMS from ROG"
                Button10.Text = "Calculate EMS from VOC"
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "16113", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "43104", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
            Case "16113"
                Button14.Text = "Calculate EMS from VOC"
                Button10.Text = "Calculate EMS from TOG"
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "43104", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "43101", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
            Case "43104"
                Button14.Text = "Calculate EMS from ROG"
                Button10.Text = "Calculate EMS from TOG"
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "16113", FACID, CO, AB, DIS, YEAR) Then
                    Button14.Enabled = True
                End If
                If fdeAddFormPanels.CheckIfEmissionPOLEXISTS(txtDIV.Text, TextBox2.Text, "43101", FACID, CO, AB, DIS, YEAR) Then
                    Button10.Enabled = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' EMSType chooses the pollutant filter in GetEMISSIONTable, the name lookup in
    ''' txtPOL_TextChanged and the note that NewRecord writes; it must be set before
    ''' GetEMISSIONTable runs.
    ''' </summary>
    Public Sub SetPolType(Value As String)
        EMSType = Value
    End Sub
    Public Sub SetNewRecord(iNew As Boolean)
        NewEMS = iNew
    End Sub
    ''' <summary>
    ''' Val reads only the leading number in the text and gives 0 when there is none, so "12"
    ''' becomes 12, "12ab" becomes 12 and "" becomes 0; CInt then rounds any fraction. These values
    ''' become the DEV, PROID and POL of the row NewRecord adds.
    ''' </summary>
    Public Sub SetNewDEVPROIDPOL(iDEV As String, iPROID As String, iPOL As String)
        NewDEV = CInt(Val(iDEV))
        NewPROID = CInt(Val(iPROID))
        NewPOL = CInt(Val(iPOL))
    End Sub
    ''' <summary>
    ''' The stored strings are the key used by every query and parameter list here, and DEV, PROID
    ''' and POL are the values GetRecordPosition looks for.
    ''' </summary>
    Public Sub SetAlphaRecord(dFACID As String, dCO As String, dAB As String, dDIS As String, dYEAR As String, dDEV As String, dPROID As String, dPOL As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        DEV = dDEV
        PROID = dPROID
        POL = dPOL
    End Sub
    ''' <summary>
    ''' OleDb with Jet matches "?" placeholders by position and ignores these names, so the order
    ''' FACID, CO, AB, DIS, YEAR must stay the same as the order of the WHERE conditions in every
    ''' query that uses this method.
    ''' </summary>
    Private Sub AddEmissionKeyParameters(cmd As OleDb.OleDbCommand)
        cmd.Parameters.AddWithValue("@FACID", FACID)
        cmd.Parameters.AddWithValue("@CO", CO)
        cmd.Parameters.AddWithValue("@AB", AB)
        cmd.Parameters.AddWithValue("@DIS", DIS)
        cmd.Parameters.AddWithValue("@YEAR", YEAR)
    End Sub
    ''' <summary>
    ''' Returns True when DtEMISSION still holds added, modified or deleted rows after the pending
    ''' binding edit is committed; GetChanges returns Nothing when there are none.
    ''' </summary>
    Public Function CheckIfRecordsChanged() As Boolean
        Dim err As Boolean
        ' Commits the current row's edit so a change still in progress counts in GetChanges.
        SourceEMISSION.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtEMISSION)
        If IsNothing(DtEMISSION.GetChanges) Then
            err = False
        Else
            err = True
        End If
        CheckIfRecordsChanged = err
    End Function
    ''' <summary>
    ''' Adds a row with the stored key and the new DEV, PROID and POL, saves it at once and then
    ''' refreshes this form and the parent entry form.
    ''' </summary>
    Public Sub NewRecord()
        Dim DateCr As DateTime = DateTime.Now
        ' Item indexes follow the column order of the SELECT in GetEMISSIONTable: 0 CO, 1 FACID, 2
        ' AB, 3 DIS, 4 DEV, 5 PROID, 6 POL, 7 YEAR, 34 EMSUP_D and 35 Note_ems.
        Dim NewRow As DataRowView = SourceEMISSION.AddNew
        NewRow.Item(0) = CO
        NewRow.Item(1) = FACID
        NewRow.Item(2) = AB
        NewRow.Item(3) = DIS
        NewRow.Item(4) = NewDEV
        NewRow.Item(5) = NewPROID
        NewRow.Item(6) = NewPOL
        NewRow.Item(7) = YEAR
        ' EMSUP_D gets the creation time here; the save loop sets it to its own current time again
        ' because the row is Added.
        NewRow.Item(34) = DateCr
        If EMSType = "U" Then
            NewRow.Item(35) = "THIS POLLUTANT IS NOT OFFICIALLY LISTED AS A TOXICS OR CRITERIA POLLUTANT"
        End If
        SourceEMISSION.MoveLast() ' Mono's AddNew leaves Position where it was, so the save would not commit the new row.
        ' The initial save is used because it skips the empty EMS check, which a row that has just
        ' been created could not pass.
        initialSaveEMISSIONData()
        ' The save commits and accepts the rows, so the new row is selected again as the last
        ' record before the status bar and calculations read the position.
        SourceEMISSION.MoveLast()
        UPDATEStatusbar()
        UpdateEmsCalc()
        GlobalForms.FDEFacDataEntry.EmsDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub
    ''' <summary>
    ''' Rebuilds the query for the current EMSType, fills DtEMISSION with the rows of the stored key
    ''' and binds it to SourceEMISSION. The adapter made here is the one the save methods later use
    ''' to generate commands.
    ''' </summary>
    Public Sub GetEMISSIONTable()
        Dim EmsString As String = ""
        ' GlobalVariables.CDatabase holds the EMISSION table; the utility tables path is also
        ' written into the query as [path].POLLUTANT, a Jet form that reads a table from another
        ' database file.
        fdeConnectionEMISSION = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalVariables.CDatabase & "")
        fdeConnectionEMISSION2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + (GlobalVariables.CCEIDARSUtilityTables) & "")
        fdeConnectionEMISSION.Open()
        fdeConnectionEMISSION2.Open()
        ' This base string stays in use when EMSType is none of "T", "C" or "U", and it has no
        ' condition joining EMISSION to b.
        EmsString = "SELECT EMISSION.[CO], " &
              "EMISSION.[FACID], " &
              "EMISSION.[AB], " &
              "EMISSION.[DIS], " &
              "EMISSION.[DEV], " &
              "EMISSION.[PROID], " &
              "EMISSION.[POL], " &
              "EMISSION.[YEAR], " &
              "EMISSION.[CR_FLAG], " &
              "EMISSION.[FRAC_1], " &
              "EMISSION.[FRAC_2], " &
              "EMISSION.[FRAC_3], " &
              "EMISSION.[EMFACT], " &
              "EMISSION.[UEMFACT], " &
              "EMISSION.[EMS], " &
              "EMISSION.[EXEMS], " &
              "EMISSION.[UNREMS], " &
              "EMISSION.[EMORIG], " &
              "EMISSION.[EMREL], " &
              "EMISSION.[EMFACUP], " &
              "EMISSION.[EMFACUPID], " &
              "EMISSION.[EMSUP], " &
              "EMISSION.[EMSUPID], " &
              "EMISSION.[CNTL1], " &
              "EMISSION.[CNTL2], " &
              "EMISSION.[REASCH], " &
              "EMISSION.[METH], " &
              "EMISSION.[HRMAXEMS], " &
              "EMISSION.[CNTLEFF], " &
              "EMISSION.[EMS_FORECAST], " &
              "EMISSION.[POTENTIAL], " &
              "EMISSION.[MAINTAINED], " &
              "EMISSION.[ARBFR1], " &
              "EMISSION.[ARBFR2], " &
              "EMISSION.[EMSUP_D], " &
              "EMISSION.[Note_ems] FROM EMISSION, [" &
              GlobalVariables.CCEIDARSUtilityTables &
              "].POLLUTANT as b WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=?"

        Select Case EMSType
            Case "T"
                EmsString = "SELECT EMISSION.[CO], " &
                      "EMISSION.[FACID], " &
                      "EMISSION.[AB], " &
                      "EMISSION.[DIS], " &
                      "EMISSION.[DEV], " &
                      "EMISSION.[PROID], " &
                      "EMISSION.[POL], " &
                      "EMISSION.[YEAR], " &
                      "EMISSION.[CR_FLAG], " &
                      "EMISSION.[FRAC_1], " &
                      "EMISSION.[FRAC_2], " &
                      "EMISSION.[FRAC_3], " &
                      "EMISSION.[EMFACT], " &
                      "EMISSION.[UEMFACT], " &
                      "EMISSION.[EMS], " &
                      "EMISSION.[EXEMS], " &
                      "EMISSION.[UNREMS], " &
                      "EMISSION.[EMORIG], " &
                      "EMISSION.[EMREL], " &
                      "EMISSION.[EMFACUP], " &
                      "EMISSION.[EMFACUPID], " &
                      "EMISSION.[EMSUP], " &
                      "EMISSION.[EMSUPID], " &
                      "EMISSION.[CNTL1], " &
                      "EMISSION.[CNTL2], " &
                      "EMISSION.[REASCH], " &
                      "EMISSION.[METH], " &
                      "EMISSION.[HRMAXEMS], " &
                      "EMISSION.[CNTLEFF], " &
                      "EMISSION.[EMS_FORECAST], " &
                      "EMISSION.[POTENTIAL], " &
                      "EMISSION.[MAINTAINED], " &
                      "EMISSION.[ARBFR1], " &
                      "EMISSION.[ARBFR2], " &
                      "EMISSION.[EMSUP_D], " &
                      "EMISSION.[Note_ems] FROM EMISSION, [" &
                      GlobalVariables.CCEIDARSUtilityTables &
                      "].POLLUTANT as b WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=?"
                ' Keeps only rows whose POL has pol_type 'T' in POLLUTANT, sorted by pollutant
                ' code.
                EmsString += " AND EMISSION.POL=b.POL AND b.pol_type='T' ORDER BY EMISSION.pol"

            Case "C"
                EmsString = "SELECT EMISSION.[CO], " &
                      "EMISSION.[FACID], " &
                      "EMISSION.[AB], " &
                      "EMISSION.[DIS], " &
                      "EMISSION.[DEV], " &
                      "EMISSION.[PROID], " &
                      "EMISSION.[POL], " &
                      "EMISSION.[YEAR], " &
                      "EMISSION.[CR_FLAG], " &
                      "EMISSION.[FRAC_1], " &
                      "EMISSION.[FRAC_2], " &
                      "EMISSION.[FRAC_3], " &
                      "EMISSION.[EMFACT], " &
                      "EMISSION.[UEMFACT], " &
                      "EMISSION.[EMS], " &
                      "EMISSION.[EXEMS], " &
                      "EMISSION.[UNREMS], " &
                      "EMISSION.[EMORIG], " &
                      "EMISSION.[EMREL], " &
                      "EMISSION.[EMFACUP], " &
                      "EMISSION.[EMFACUPID], " &
                      "EMISSION.[EMSUP], " &
                      "EMISSION.[EMSUPID], " &
                      "EMISSION.[CNTL1], " &
                      "EMISSION.[CNTL2], " &
                      "EMISSION.[REASCH], " &
                      "EMISSION.[METH], " &
                      "EMISSION.[HRMAXEMS], " &
                      "EMISSION.[CNTLEFF], " &
                      "EMISSION.[EMS_FORECAST], " &
                      "EMISSION.[POTENTIAL], " &
                      "EMISSION.[MAINTAINED], " &
                      "EMISSION.[ARBFR1], " &
                      "EMISSION.[ARBFR2], " &
                      "EMISSION.[EMSUP_D], " &
                      "EMISSION.[Note_ems] FROM EMISSION, [" &
                      GlobalVariables.CCEIDARSUtilityTables &
                      "].POLLUTANT as b WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=?"
                ' Keeps only rows whose POL has pol_type 'C' in POLLUTANT.
                EmsString += " AND EMISSION.POL=b.POL AND b.pol_type='C' ORDER BY EMISSION.pol"
            Case "U"
                EmsString = "SELECT EMISSION.[CO], " &
                      "EMISSION.[FACID], " &
                      "EMISSION.[AB], " &
                      "EMISSION.[DIS], " &
                      "EMISSION.[DEV], " &
                      "EMISSION.[PROID], " &
                      "EMISSION.[POL], " &
                      "EMISSION.[YEAR], " &
                      "EMISSION.[CR_FLAG], " &
                      "EMISSION.[FRAC_1], " &
                      "EMISSION.[FRAC_2], " &
                      "EMISSION.[FRAC_3], " &
                      "EMISSION.[EMFACT], " &
                      "EMISSION.[UEMFACT], " &
                      "EMISSION.[EMS], " &
                      "EMISSION.[EXEMS], " &
                      "EMISSION.[UNREMS], " &
                      "EMISSION.[EMORIG], " &
                      "EMISSION.[EMREL], " &
                      "EMISSION.[EMFACUP], " &
                      "EMISSION.[EMFACUPID], " &
                      "EMISSION.[EMSUP], " &
                      "EMISSION.[EMSUPID], " &
                      "EMISSION.[CNTL1], " &
                      "EMISSION.[CNTL2], " &
                      "EMISSION.[REASCH], " &
                      "EMISSION.[METH], " &
                      "EMISSION.[HRMAXEMS], " &
                      "EMISSION.[CNTLEFF], " &
                      "EMISSION.[EMS_FORECAST], " &
                      "EMISSION.[POTENTIAL], " &
                      "EMISSION.[MAINTAINED], " &
                      "EMISSION.[ARBFR1], " &
                      "EMISSION.[ARBFR2], " &
                      "EMISSION.[EMSUP_D], " &
                      "EMISSION.[Note_ems] FROM EMISSION, [" &
                      GlobalVariables.CCEIDARSUtilityTables &
                      "].POLLUTANT as b WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=?"
                ' Keeps rows whose pollutant type is neither 'C' nor 'T'. A POL with no match in
                ' POLLUTANT fails the join and is left out of all three filters.
                EmsString += " AND EMISSION.POL=b.POL AND (b.POL_TYPE<>'C' AND b.POL_TYPE<>'T') ORDER BY EMISSION.pol"
        End Select
        DaEMISSION = New OleDb.OleDbDataAdapter(EmsString, fdeConnectionEMISSION)
        AddEmissionKeyParameters(DaEMISSION.SelectCommand)
        ' Clears old rows so a reload does not add the new rows to those from an earlier key or
        ' type.
        DtEMISSION.Clear()
        DaEMISSION.Fill(DtEMISSION)
        SourceEMISSION.DataSource = DtEMISSION
        fdeConnectionEMISSION.Close()
        fdeConnectionEMISSION2.Close()
    End Sub
    ''' <summary>
    ''' The same as SaveEMISSIONData without the empty EMS check. NewRecord calls it for a row that
    ''' has no EMS yet.
    ''' </summary>
    Public Sub initialSaveEMISSIONData()
        ' Mono pushes a binding only when its box validates; the form and its pickers write boxes from code.
        PushBoundValues(SourceEMISSION)
        SourceEMISSION.EndEdit()
        Dim DateCr As DateTime = DateTime.Now

        ' Only added or modified rows get the new time in EMSUP_D (column 34); unchanged and
        ' deleted rows keep their values.
        For Each Row As DataRow In DtEMISSION.Rows()
            If Row.RowState = DataRowState.Added Or Row.RowState = DataRowState.Modified Then
                Row.Item(34) = DateCr
            End If
        Next
        Dim cb As OleDb.OleDbCommandBuilder

        cb = New OleDb.OleDbCommandBuilder(DaEMISSION)
        ' Brackets quote the column names in the generated SQL, as the SELECT quotes names such as
        ' [YEAR].
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        'Generate the UPDATE command
        DaEMISSION.UpdateCommand = cb.GetUpdateCommand
        DaEMISSION.DeleteCommand = cb.GetDeleteCommand
        DaEMISSION.InsertCommand = cb.GetInsertCommand
        ' Inserts, updates and deletes each changed row with the generated commands, which take
        ' their table and columns from DaEMISSION's current select.
        DaEMISSION.Update(DtEMISSION)
        'Accept all the changes made
        DtEMISSION.AcceptChanges()
        GlobalForms.FDEFacDataEntry.SetCRecord()
    End Sub
    ''' <summary>
    ''' Stops with a message and writes nothing when txtEMS is empty; the binding edit has already
    ''' been pushed and committed by then, so the change stays pending in DtEMISSION.
    ''' </summary>
    Public Sub SaveEMISSIONData()
        ' Mono pushes a binding only when its box validates; the form and its pickers write boxes from code.
        PushBoundValues(SourceEMISSION)
        SourceEMISSION.EndEdit()
        If txtEMS.Text = "" Then
            MsgBox("Annual emissions must be submitted before saving. Please submit a value of 0 or more.", MsgBoxStyle.Exclamation, "Annual emissions")
            Exit Sub
        End If
        Dim DateCr As DateTime = DateTime.Now

        ' As in the initial save, every added or modified row gets the same time in EMSUP_D.
        For Each Row As DataRow In DtEMISSION.Rows()
            If Row.RowState = DataRowState.Added Or Row.RowState = DataRowState.Modified Then
                Row.Item(34) = DateCr
            End If
        Next
        Dim cb As OleDb.OleDbCommandBuilder

        cb = New OleDb.OleDbCommandBuilder(DaEMISSION)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        'Generate the UPDATE command
        DaEMISSION.UpdateCommand = cb.GetUpdateCommand
        DaEMISSION.DeleteCommand = cb.GetDeleteCommand
        DaEMISSION.InsertCommand = cb.GetInsertCommand
        DaEMISSION.Update(DtEMISSION)
        'Accept all the changes made
        DtEMISSION.AcceptChanges()
        GlobalForms.FDEFacDataEntry.SetCRecord()
    End Sub
    ''' <summary>
    ''' Copies the record at dDEV/dPRO/dPOL under the stored key to the paired code: 630080 goes to
    ''' 42101, and any other code goes to 630080. It stops with a message if the target record
    ''' already exists.
    ''' </summary>
    Public Sub AutocompleteCOCriteriaToxicsRecord(dDEV As String, dPRO As String, dPOL As String, isToxics As Boolean)
        Dim DtEMISSIONTMP As New DataTable
        Dim DtEMISSIONCO As New DataTable
        Dim DaEMISSIONCO As OleDb.OleDbDataAdapter

        Dim counter, counter2 As Integer
        Dim DateCr As DateTime = DateTime.Now

        Dim sSql As String = ""
        Dim fdeConnectionEMISSIONCO As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalVariables.CDatabase & "")
        fdeConnectionEMISSIONCO.Open()

        ' Check if new CO exists
        Dim sNewCo As String
        ' Example: dPOL "630080" gives sNewCo "42101"; dPOL "42101" or any other code gives
        ' "630080".
        If dPOL = "630080" Then sNewCo = "42101" Else sNewCo = "630080"
        If fdeAddFormPanels.CheckIfEMSExists(dDEV, dPRO, sNewCo, FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding CO - " + sNewCo + " will create a duplicate record.", MsgBoxStyle.Exclamation, "Duplicate CO Record")
            Exit Sub
        End If

        ' Grab complementing CO record
        sSql = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=? AND POL=?"

        ' GET CO EMISSION TABLE AGAIN
        Dim DaEMISSIONTMP = New OleDb.OleDbDataAdapter(sSql, fdeConnectionEMISSIONCO)
        ' Key parameters go first, then DEV, PROID and POL, in the same order as the "?" marks in
        ' sSql.
        AddEmissionKeyParameters(DaEMISSIONTMP.SelectCommand)
        DaEMISSIONTMP.SelectCommand.Parameters.AddWithValue("@DEV", dDEV)
        DaEMISSIONTMP.SelectCommand.Parameters.AddWithValue("@PROID", dPRO)
        DaEMISSIONTMP.SelectCommand.Parameters.AddWithValue("@POL", dPOL)
        DtEMISSIONTMP.Clear()
        ' DtEMISSIONTMP takes the source row and becomes the copy that is changed; it is never
        ' written back itself.
        DaEMISSIONTMP.Fill(DtEMISSIONTMP)

        ' Prepare new CO record
        sSql = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=? AND POL=?"
        ' GET CO EMISSION TABLE AGAIN
        DaEMISSIONCO = New OleDb.OleDbDataAdapter(sSql, fdeConnectionEMISSIONCO)
        ' This adapter runs the same select into DtEMISSIONCO, so the table starts with the source
        ' row and the copies are added to it; its generated commands write the copies.
        AddEmissionKeyParameters(DaEMISSIONCO.SelectCommand)
        DaEMISSIONCO.SelectCommand.Parameters.AddWithValue("@DEV", dDEV)
        DaEMISSIONCO.SelectCommand.Parameters.AddWithValue("@PROID", dPRO)
        DaEMISSIONCO.SelectCommand.Parameters.AddWithValue("@POL", dPOL)
        DtEMISSIONCO.Clear()
        DaEMISSIONCO.Fill(DtEMISSIONCO)

        ' Get new CO source
        Dim SourceEMISSIONCO As New BindingSource
        SourceEMISSIONCO.DataSource = DtEMISSIONCO

        ' Connect to new CO source
        If DtEMISSIONTMP.Rows.Count <> 0 Then
            For counter = 0 To DtEMISSIONTMP.Rows.Count - 1
                ' The POL is changed first, then EMS is converted: for 630080 the value is divided
                ' by 2000, otherwise it is multiplied by 2000. Example: EMS 4000 becomes 2 on the
                ' 42101 copy, and EMS 3 becomes 6000 on the 630080 copy. A null EMS stays null.
                If (dPOL = "630080") Then
                    DtEMISSIONTMP.Rows(counter)("POL") = "42101"
                    If Not IsDBNull(DtEMISSIONTMP.Rows(counter)("EMS")) Then
                        Dim emsTons As Double = CDbl(DtEMISSIONTMP.Rows(counter)("EMS"))
                        emsTons = emsTons / 2000
                        DtEMISSIONTMP.Rows(counter)("EMS") = emsTons
                    End If

                Else
                    DtEMISSIONTMP.Rows(counter)("POL") = "630080"
                    'Calculate Emissions
                    If Not IsDBNull(DtEMISSIONTMP.Rows(counter)("EMS")) Then
                        Dim emsPounds As Double = CDbl(DtEMISSIONTMP.Rows(counter)("EMS"))
                        emsPounds = emsPounds * 2000
                        DtEMISSIONTMP.Rows(counter)("EMS") = emsPounds
                    End If

                End If
                ' Each copy gets the current time in EMSUP_D, whether or not EMS was converted.
                DtEMISSIONTMP.Rows(counter)("EMSUP_D") = DateCr
            Next
            counter = 0
            counter2 = 0
            ' Each changed row is copied column by column into a new row of DtEMISSIONCO, which
            ' works because both tables come from the same SELECT * and have the same column
            ' order.
            For counter = 0 To DtEMISSIONTMP.Rows.Count - 1
                Dim NewRow As DataRowView = SourceEMISSIONCO.AddNew
                For counter2 = 0 To DtEMISSIONTMP.Columns.Count - 1
                    NewRow.Item(counter2) = DtEMISSIONTMP.Rows(counter).Item(counter2)
                Next
            Next

        End If

        ' Commits the last AddNew; without it that row would stay a pending edit and would not be
        ' inserted.
        SourceEMISSIONCO.EndEdit()
        Dim cb As OleDb.OleDbCommandBuilder

        cb = New OleDb.OleDbCommandBuilder(DaEMISSIONCO)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        'Generate the UPDATE command
        DaEMISSIONCO.UpdateCommand = cb.GetUpdateCommand
        ' Only UpdateCommand is assigned, but the command builder is attached to the adapter and
        ' also supplies the insert command the added rows need.
        DaEMISSIONCO.Update(DtEMISSIONCO)
        'Accept all the changes made
        DtEMISSIONCO.AcceptChanges()

        fdeConnectionEMISSIONCO.Close()
    End Sub
    ''' <summary>
    ''' Pushes pending box values, warns about an empty EMS, then offers to save if rows changed.
    ''' Yes saves and closes, No closes without saving and without refreshing the parent form, and
    ''' Cancel keeps the form open.
    ''' </summary>
    Private Sub fdeEmissionsSub_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim eButtonSelected As MsgBoxResult
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        ' Mono pushes a binding only when its box validates, so an edit still in its box is pushed here.
        PushBoundValues(SourceEMISSION)

        ' An empty EMS keeps the form open but the save prompt still follows; answering No then
        ' closes the form anyway, because Exit Sub leaves Cancel as True only when it was set, and
        ' Yes calls a save that refuses again.
        If txtEMS.Text = "" Then
            MsgBox("Annual emissions must be submitted before saving. Please submit a value of 0 or more.", MsgBoxStyle.Exclamation, "Annual emissions")
            e.Cancel = True
        End If
        If CheckIfRecordsChanged() Then
            eButtonSelected = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If eButtonSelected = MsgBoxResult.Yes Then
                SaveEMISSIONData()
            ElseIf eButtonSelected = MsgBoxResult.No Then
                Exit Sub
            Else
                e.Cancel = True
            End If
        End If

        ' The parent entry form reloads its emission binding and tree so they show what was saved.
        GlobalForms.FDEFacDataEntry.EmsDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub
    Public Sub UPDATEStatusbar()
        ' Position counts from 0, so one is added; with no rows Position is -1 and the label reads
        ' "Record 0 of 0".
        StatusLabel1.Text = "Record " + CStr(SourceEMISSION.Position + 1) + " of " + CStr(SourceEMISSION.Count)
    End Sub
    Private Sub GetRecordPosition()
        Dim counter As Integer = 0
        Dim drv As DataRowView

        ' Every row is checked and the last match sets the position; if no row matches the stored
        ' key and DEV, PROID and POL, the position does not change.
        For counter = 0 To SourceEMISSION.Count - 1
            drv = CType(SourceEMISSION.Item(counter), DataRowView)
            If drv.Item("FACID") = FACID And drv.Item("CO") = CO And drv.Item("AB") = AB And drv.Item("DIS") = DIS And drv.Item("YEAR") = YEAR And drv.Item("DEV") = DEV And drv.Item("PROID") = PROID And drv.Item("POL") = POL Then
                SourceEMISSION.Position = counter
            End If
        Next
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' Toggles the box between "Y" and "N"; any other text, including an empty box, becomes
        ' "Y".
        If TextBox10.Text = "Y" Then
            TextBox10.Text = "N"
        Else
            TextBox10.Text = "Y"
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Same toggle as Button13 for TextBox1.
        If TextBox1.Text = "Y" Then
            TextBox1.Text = "N"
        Else
            TextBox1.Text = "Y"
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The picker is told which target control gets the chosen code; nothing is read back here
        ' after the dialog closes.
        Dim emsCNTLDEV As New SelectForm
        emsCNTLDEV.FormSettings(SelectForm.TrgtCntrl.fdeEmsToxicsCNTL1Sub, SelectForm.FormTyp.CNTLDEV, "Select CNTLDEV", "Select CNTLDEV", False, True)
        emsCNTLDEV.ShowDialog()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim emsCNTLDEV As New SelectForm
        emsCNTLDEV.FormSettings(SelectForm.TrgtCntrl.fdeEmsToxicsCNTL2Sub, SelectForm.FormTyp.CNTLDEV, "Select CNTLDEV", "Select CNTLDEV", False, True)
        emsCNTLDEV.ShowDialog()
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim emsDEFREASCH As New SelectForm
        emsDEFREASCH.FormSettings(SelectForm.TrgtCntrl.fdeEmsToxicsVEMSSub, SelectForm.FormTyp.DEFREASCH, "Select Reason for Change", "Select Code", False, True)
        emsDEFREASCH.ShowDialog()
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim emsDEFEMORIG As New SelectForm
        emsDEFEMORIG.FormSettings(SelectForm.TrgtCntrl.fdeEmsToxicsEOrigSub, SelectForm.FormTyp.DEFEMORIG, "Select Emission Factor Origin Code", "Select Code", False, True)
        emsDEFEMORIG.ShowDialog()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim emsDEFMETH As New SelectForm
        emsDEFMETH.FormSettings(SelectForm.TrgtCntrl.fdeEmsToxicsECalcSub, SelectForm.FormTyp.DEFMETH, "Select Emission Calculation Method Code", "Select Code", False, True)
        emsDEFMETH.ShowDialog()
    End Sub

    ''' <summary>
    ''' The pending edits are saved before the excess dialog opens, and the record shown stays the
    ''' current one. The dialog opens even when the save was refused for an empty EMS.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim rePosition As Integer = SourceEMISSION.Position
        SaveEMISSIONData()
        SourceEMISSION.Position = rePosition

        Dim EXC As New fdeExcess
        ' The excess dialog receives DEV, PROID and POL from the boxes of the current record.
        EXC.SetDEVPROPOL(txtDIV.Text, TextBox2.Text, txtPOL.Text)
        EXC.ShowDialog()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' The process information dialog receives the stored facility key with the DEV and PROID
        ' shown in the boxes.
        Dim PI As New fdeEmsProcessInfo
        PI.SetDEVPRO(FACID, CO, AB, DIS, txtDIV.Text, TextBox2.Text, YEAR)
        PI.ShowDialog()
    End Sub

    Private Sub txtPOL_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPOL.TextChanged
        ' Toxic and criteria types use the same name lookup, and the "U" type uses its own; for
        ' any other EMSType the name box is left unchanged.
        If EMSType = "T" Then
            TextBox3.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
        End If
        If EMSType = "C" Then
            TextBox3.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
        End If
        If EMSType = "U" Then
            TextBox3.Text = fdeAddFormPanels.GetPollutantNameUD(txtPOL.Text)
        End If
    End Sub

End Class
