''' <summary>
''' Edits the PROCESS records for one facility key (FACID, CO, AB, DIS, YEAR) in a bound data-entry
''' form and writes changes back to the table. The caller sets the shared key fields and the
''' new-record flag before the form loads. Load then fills DtPROCESS through the shared adapter,
''' binds every box to SourcePROCESS, and either adds a row or moves to the requested DEV/PROID row.
''' Saves, deletes and the emission recalculation all reuse that adapter and table, then ask the
''' main entry form to rebind and redraw its tree. SIC, SCC, NAICS, unit and EIC descriptions are
''' looked up whenever the bound code boxes change or are hovered.
''' </summary>
Public Class fdeProcessSub

    ''' <summary>
    ''' These are Shared, so every instance of the form and any code reading fdeProcessSub.FACID and
    ''' the rest see one set of values. SetAlphaRecord fills them before Load. The Next and Previous
    ''' handlers later overwrite DEV and PROID with the values of the row then shown.
    ''' </summary>
    Public Shared FACID, CO, AB, DIS, YEAR, DEV, PROID As String
    ''' <summary>
    ''' This shared connection is rebuilt on each GetPROCESSTable call and closed once Fill is done.
    ''' The adapter keeps a reference to it for the saves that follow.
    ''' </summary>
    Public Shared fdeConnectionPROCESS As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Holds only the rows for the current facility key. The change check, both saves and the
    ''' stamping loops all work on this table, so GetPROCESSTable must fill it before any of them
    ''' run.
    ''' </summary>
    Dim DtPROCESS As New System.Data.DataTable
    ''' <summary>
    ''' Kept after the fill because each save builds its INSERT, UPDATE and DELETE commands from
    ''' this adapter's SELECT through a command builder.
    ''' </summary>
    Public Shared DaPROCESS As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Every bound box reads and writes through this source. Its Position selects the row the boxes
    ''' show, the row RemoveCurrent deletes and the row the status bar reports.
    ''' </summary>
    Public Shared SourcePROCESS As New BindingSource
    Public SIC As String
    Public SCC As String
    ''' <summary>
    ''' Int32 values taken from SetNewDEVPROID and written into the DEV and PROID columns of a row
    ''' created by NewRecord.
    ''' </summary>
    Dim NewPROID As Int32
    Dim NewDEV As Int32
    ''' <summary>
    ''' Read once, in Load, to choose between creating a row and moving to an existing one.
    ''' </summary>
    Dim NewPROCESS As Boolean

    ''' <summary>
    ''' Must be called before the form loads, because only Load reads the flag and setting it later
    ''' changes nothing.
    ''' </summary>
    Public Sub SetNewRecord(iNew As Boolean)
        NewPROCESS = iNew
    End Sub
    ''' <summary>
    ''' Val reads the leading number and stops at the first character it cannot use, so "12A" gives
    ''' 12 and "" gives 0. The Double is then rounded into Int32 with banker's rounding, so "3.5"
    ''' becomes 4 and "2.5" becomes 2.
    ''' </summary>
    Public Sub SetNewDEVPROID(iDEV As String, iPROID As String)

        NewDEV = Val(iDEV)
        NewPROID = Val(iPROID)

    End Sub
    ''' <summary>
    ''' Stores all seven key parts in the shared fields. The five facility parts filter the SELECT
    ''' in GetPROCESSTable and the child deletes. DEV and PROID are used to find the starting row
    ''' and to pick the emissions to recalculate.
    ''' </summary>
    Public Sub SetAlphaRecord(dFACID As String, dCO As String, dAB As String, dDIS As String, dYEAR As String, dDEV As String, dPROID As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        DEV = dDEV
        PROID = dPROID
    End Sub


    ''' <summary>
    ''' Scans every row and sets Position on each match, so when several rows share the seven key
    ''' values the last one wins. With no match, Position stays where the binding left it, normally
    ''' the first row.
    ''' </summary>
    Private Sub GetRecordPosition()
        Dim rowview As DataRowView
        Dim I As Integer
        I = 0
        For I = 0 To SourcePROCESS.Count - 1
            rowview = SourcePROCESS.Item(I)
            If rowview("FACID") = FACID And rowview("CO") = CO And rowview("AB") = AB And rowview("DIS") = DIS And rowview("YEAR") = YEAR And rowview("DEV") = DEV And rowview("PROID") = PROID Then
                SourcePROCESS.Position = I
            Else
            End If
        Next I

    End Sub
    Public Function CheckIfRecordsChanged() As Boolean

        ' EndEdit commits any edit still open on the current row; GetChanges would not see such an
        ' edit otherwise.
        SourcePROCESS.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtPROCESS)

        ' GetChanges returns Nothing rather than an empty table when no row has a pending change,
        ' so IsNothing is the test for no changes.
        If IsNothing(DtPROCESS.GetChanges) Then
            CheckIfRecordsChanged = False
        Else

            CheckIfRecordsChanged = True
        End If


    End Function

    ''' <summary>
    ''' Adds a row for the current facility key, fills its key columns by index, and saves it at
    ''' once so the row exists in the database before the user edits it. The indexes must match the
    ''' column order that SELECT * returns for PROCESS; if the table's columns are reordered, these
    ''' values land in the wrong fields.
    ''' </summary>
    Public Sub NewRecord()

        Dim CurrentTime As DateTime = DateTime.Now
        Dim rowview As DataRowView
        rowview = SourcePROCESS.AddNew

        ' CO goes in column 0 and FACID in column 1, the reverse of the order AddKeyParameters
        ' binds them.
        rowview(0) = CO
        rowview(1) = FACID
        rowview(2) = AB
        rowview(3) = DIS
        ' DEV and PROID come from SetNewDEVPROID, not from the shared DEV and PROID strings.
        rowview(4) = NewDEV
        rowview(6) = YEAR

        rowview(5) = NewPROID

        rowview(42) = "New Process"

        ' Column 47 is the column both save methods restamp for added or modified rows, so the
        ' save below writes the current time into it again.
        rowview(47) = CurrentTime

        SourcePROCESS.MoveLast() ' Mono's AddNew leaves Position where it was, so the save would not commit the new row.
        ' Uses the save without the SIC and SCC checks, since a fresh row has neither code yet.
        initialSavePROCESSData()
        ' Repeated after the save so that the added row, appended last, is again the current row
        ' before the main form refreshes.
        SourcePROCESS.MoveLast()
        GlobalForms.FDEFacDataEntry.DeviceDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub

    ' Adds the facility key values (FACID, CO, AB, DIS, YEAR) as positional parameters
    Private Sub AddKeyParameters(cmd As OleDb.OleDbCommand)
        ' OleDb ignores parameter names and binds by position, so these five must be added in the
        ' same order as the ? marks. Every query that uses this helper starts its filter with
        ' FACID, CO, AB, DIS, YEAR. Val turns "" into 0, and & "" turns a Nothing AB or DIS into
        ' an empty string.
        cmd.Parameters.AddWithValue("FACID", Val(FACID))
        cmd.Parameters.AddWithValue("CO", Val(CO))
        cmd.Parameters.AddWithValue("AB", AB & "")
        cmd.Parameters.AddWithValue("DIS", DIS & "")
        cmd.Parameters.AddWithValue("YEAR", Val(YEAR))
    End Sub

    ''' <summary>
    ''' Loads every PROCESS row for the five facility key parts and makes the table the source's
    ''' data. The key fields must be set first. With blank keys, Val gives 0 for the numeric parts
    ''' and the query matches only rows holding those values.
    ''' </summary>
    Public Sub GetPROCESSTable()

        Dim SCommand As String = ""
        fdeConnectionPROCESS = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        ' The connection is opened here and closed after the fill. Later Update calls on the
        ' adapter open and close it on their own.
        fdeConnectionPROCESS.Open()
        SCommand = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DaPROCESS = New System.Data.OleDb.OleDbDataAdapter(SCommand, fdeConnectionPROCESS)
        AddKeyParameters(DaPROCESS.SelectCommand)
        ' Clearing before Fill makes a second call replace the rows instead of appending to them.
        DtPROCESS.Clear()
        DaPROCESS.Fill(DtPROCESS)
        ' Rebinding the source resets which row is current, so Load positions the source only
        ' after this call.
        SourcePROCESS.DataSource = DtPROCESS
        fdeConnectionPROCESS.Close()

    End Sub

    ''' <summary>
    ''' Deletes the current process row, then the EMISSION and EXCESS rows that match the same
    ''' facility key plus the DEV and PRO values passed in. Nothing happens unless the user answers
    ''' Yes. The process row goes through the adapter first; the child rows are deleted afterward on
    ''' a separate connection.
    ''' </summary>
    Public Sub DeleteProcess(DEV As Integer, PRO As Integer)

        If MsgBox("You are about to delete this process record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = vbYes Then
            ' RemoveCurrent only marks the row Deleted. The DELETE reaches the database in
            ' initialSavePROCESSData.
            SourcePROCESS.RemoveCurrent()
            ' This save also makes the main form rebind and redraw its tree before the child rows
            ' are gone, which is why both calls are repeated at the end.
            initialSavePROCESSData()
            ' The current row has changed after the removal, so the SIC and SCC descriptions and
            ' both derived codes are redrawn for the row now shown.
            updateSIC()
            updateSCC()

            ' Delete associated emissions
            Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim cmd As New OleDb.OleDbCommand
            cmd.Connection = cn
            cmd.Connection.Open()

            Dim strsql As String = ""
            ' The Jet provider accepts DELETE *. The integer DEV and PRO values are appended to
            ' the SQL as text after the five ? marks, so only the key parameters are bound.
            strsql = "DELETE * FROM EMISSION WHERE"
            strsql &= " FACID=?"
            strsql &= " AND CO=?"
            strsql &= " AND AB=?"
            strsql &= " AND DIS=?"
            strsql &= " AND YEAR=?"
            strsql &= " AND DEV=" & DEV
            strsql &= " AND PROID=" & PRO

            cmd.CommandText = strsql
            cmd.Parameters.Clear()
            AddKeyParameters(cmd)
            cmd.ExecuteNonQuery()

            strsql = ""
            ' Uses the same filter as the EMISSION delete, applied to EXCESS.
            strsql = "DELETE * FROM EXCESS WHERE"
            strsql &= " FACID=?"
            strsql &= " AND CO=?"
            strsql &= " AND AB=?"
            strsql &= " AND DIS=?"
            strsql &= " AND YEAR=?"
            strsql &= " AND DEV=" & DEV
            strsql &= " AND PROID=" & PRO
            cmd.CommandText = strsql
            ' The command object is reused from the first delete; without this Clear it would
            ' carry ten parameters for five ? marks.
            cmd.Parameters.Clear()
            AddKeyParameters(cmd)
            cmd.ExecuteNonQuery()

            cn.Close()

            GlobalForms.FDEFacDataEntry.ProcessDataBind()
            GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        End If

    End Sub

    ''' <summary>
    ''' Saves every pending change in DtPROCESS without the SIC, SCC and release checks of
    ''' SavePROCESSData. NewRecord and DeleteProcess call it so that a row can be inserted or
    ''' removed before its codes are filled in. It also clears both description boxes after the
    ''' refresh.
    ''' </summary>
    Public Sub initialSavePROCESSData()

        ' Mono pushes a binding only when its box validates; the pickers write the boxes from code.
        PushBoundValues(SourcePROCESS)
        ' The pushed values are written into the row first and EndEdit then commits them, so the
        ' stamping loop below sees the row as Modified.
        SourcePROCESS.EndEdit()
        Dim CurrentTime As DateTime = DateTime.Now
        Dim changedRecord As DataRow
        ' Stamps column 47 of every added or modified row with one time value, so all rows saved
        ' together carry the same time. Deleted and unchanged rows keep their stamp.
        For Each changedRecord In DtPROCESS.Rows
            If changedRecord.RowState = DataRowState.Added Or changedRecord.RowState = DataRowState.Modified Then
                changedRecord(47) = CurrentTime
            End If
        Next

        ' The builder derives the three commands from the adapter's SELECT; for update and delete
        ' it needs that SELECT to return a primary key or unique column. Brackets quote every
        ' table and column name it generates.
        Dim objcb As New System.Data.OleDb.OleDbCommandBuilder(DaPROCESS)
        objcb.QuotePrefix = "["
        objcb.QuoteSuffix = "]"
        DaPROCESS.UpdateCommand = objcb.GetUpdateCommand()
        DaPROCESS.DeleteCommand = objcb.GetDeleteCommand()
        DaPROCESS.InsertCommand = objcb.GetInsertCommand()
        ' An error from Update is not caught here and rises to the caller.
        DaPROCESS.Update(DtPROCESS)

        ' After this call every row is Unchanged, so CheckIfRecordsChanged returns False until the
        ' next edit.
        DtPROCESS.AcceptChanges()

        GlobalForms.FDEFacDataEntry.ProcessDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        descriptionSIC.Clear()
        descriptionSCC.Clear()
    End Sub
    ''' <summary>
    ''' This is the save used by the Save menu, the close prompt and the emission recalculation. It
    ''' refuses to write when either the SIC or the SCC box is empty, and only warns when the
    ''' release box is empty.
    ''' </summary>
    Public Sub SavePROCESSData()
        ' Mono pushes a binding only when its box validates; the pickers write the boxes from code.
        PushBoundValues(SourcePROCESS)
        SourcePROCESS.EndEdit()
        Dim CurrentTime As DateTime = DateTime.Now
        Dim changedRecord As DataRow

        ' The bound values were already pushed above, so an edit stays in the table even when the
        ' save is refused here.
        If txtSCC.Text = "" Or txtSIC.Text = "" Then
            MsgBox("Process SIC and SCC must be completed before save your data.", MsgBoxStyle.Exclamation, "SIC and/or SCC are Missing")
            Exit Sub
        End If

        ' This is only a warning; the save continues.
        If txtSTK.Text = "" Then
            MsgBox("This process is not associated with a release. When a release is missing, a fugitive release with height 0 is assumed.", MsgBoxStyle.Exclamation, "Warning")
        End If

        For Each changedRecord In DtPROCESS.Rows
            If changedRecord.RowState = DataRowState.Added Or changedRecord.RowState = DataRowState.Modified Then
                changedRecord(47) = CurrentTime
            End If
        Next

        Dim objcb As New System.Data.OleDb.OleDbCommandBuilder(DaPROCESS)
        objcb.QuotePrefix = "["
        objcb.QuoteSuffix = "]"
        DaPROCESS.UpdateCommand = objcb.GetUpdateCommand()
        DaPROCESS.DeleteCommand = objcb.GetDeleteCommand()
        DaPROCESS.InsertCommand = objcb.GetInsertCommand()
        DaPROCESS.Update(DtPROCESS)

        DtPROCESS.AcceptChanges()

        GlobalForms.FDEFacDataEntry.ProcessDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
    End Sub

    ''' <summary>
    ''' Decides whether the form may close. An empty SIC or SCC keeps it open, and pending changes
    ''' bring up a Yes/No/Cancel prompt. Yes saves, No leaves Cancel as it stands, and Cancel keeps
    ''' the form open.
    ''' </summary>
    Private Sub fdeProcessSub_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates every bound box on close and fails on the empty numeric ones.
        e.Cancel = False
        ' Mono pushes a binding only when its box validates, so an edit still in its box is pushed here.
        PushBoundValues(SourcePROCESS)

        ' Cancel is set here, but the method does not return, so the change prompt below still
        ' runs.
        If txtSIC.Text = "" Or txtSCC.Text = "" Then
            MsgBox("SIC and SCC must be completed before exiting.", MsgBoxStyle.Exclamation, "Error")
            e.Cancel = True

        End If

        If CheckIfRecordsChanged() = True Then
            Dim myResponse As MsgBoxResult
            myResponse = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If myResponse = MsgBoxResult.Yes Then
                SavePROCESSData()
            Else
                If myResponse = MsgBoxResult.No Then
                Else
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs when the form is shown. It registers the form, loads the rows, sets upper-case entry,
    ''' rebinds every box, then picks the starting row. The order matters: the table must be loaded
    ''' before binding, and the bindings must exist before NewRecord saves or GetRecordPosition
    ''' moves the source.
    ''' </summary>
    Private Sub fdeProcessSub_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Registered first so that code reaching this form through GlobalForms finds this instance
        ' for the rest of Load.
        GlobalForms.FDEFacProcessSub = Me

        Call GetPROCESSTable()

        Me.txtPROID.CharacterCasing = CharacterCasing.Upper
        Me.txtPRDESC.CharacterCasing = CharacterCasing.Upper
        Me.TextBox1.CharacterCasing = CharacterCasing.Upper
        Me.TextBox7.CharacterCasing = CharacterCasing.Upper
        Me.TextBox8.CharacterCasing = CharacterCasing.Upper
        Me.txtSTK.CharacterCasing = CharacterCasing.Upper
        Me.txtNAICS.CharacterCasing = CharacterCasing.Upper
        Me.txtPR.CharacterCasing = CharacterCasing.Upper
        Me.txtMAXD.CharacterCasing = CharacterCasing.Upper
        Me.txtPRUP.CharacterCasing = CharacterCasing.Upper
        Me.TextBox2.CharacterCasing = CharacterCasing.Upper
        Me.txtMAXHR_PR.CharacterCasing = CharacterCasing.Upper
        Me.txtOUTPUT.CharacterCasing = CharacterCasing.Upper
        Me.txtSIC.CharacterCasing = CharacterCasing.Upper
        Me.txtSCC.CharacterCasing = CharacterCasing.Upper
        Me.txtPRORIG.CharacterCasing = CharacterCasing.Upper
        Me.txtPRREL.CharacterCasing = CharacterCasing.Upper
        Me.txtS.CharacterCasing = CharacterCasing.Upper
        Me.txtPROD1.CharacterCasing = CharacterCasing.Upper
        Me.txtPROD2.CharacterCasing = CharacterCasing.Upper
        Me.txtHPDY.CharacterCasing = CharacterCasing.Upper
        Me.txtDPWK.CharacterCasing = CharacterCasing.Upper
        Me.txtWPYR.CharacterCasing = CharacterCasing.Upper
        Me.txtYREST.CharacterCasing = CharacterCasing.Upper
        Me.txtHEAT.CharacterCasing = CharacterCasing.Upper
        Me.txtASH.CharacterCasing = CharacterCasing.Upper
        Me.txtJANT.CharacterCasing = CharacterCasing.Upper
        Me.txtFEBT.CharacterCasing = CharacterCasing.Upper
        Me.txtMART.CharacterCasing = CharacterCasing.Upper
        Me.txtAPRT.CharacterCasing = CharacterCasing.Upper
        Me.txtMAYT.CharacterCasing = CharacterCasing.Upper
        Me.txtJUNT.CharacterCasing = CharacterCasing.Upper
        Me.txtJULT.CharacterCasing = CharacterCasing.Upper
        Me.txtAUGT.CharacterCasing = CharacterCasing.Upper
        Me.txtSEPT.CharacterCasing = CharacterCasing.Upper
        Me.txtOCTT.CharacterCasing = CharacterCasing.Upper
        Me.txtNOVT.CharacterCasing = CharacterCasing.Upper
        Me.txtDECT.CharacterCasing = CharacterCasing.Upper
        Me.txtMEMO_PR.CharacterCasing = CharacterCasing.Upper
        Me.txtISDEFAULT.CharacterCasing = CharacterCasing.Upper
        Me.txtDEV.CharacterCasing = CharacterCasing.Upper
        Me.txtPRUNIndex.CharacterCasing = CharacterCasing.Upper

        ' The bindings are cleared before being added, so loading the form again does not add a
        ' second binding to the same Text property, which Windows Forms rejects.
        txtPROID.DataBindings.Clear()
        txtPRDESC.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        txtSTK.DataBindings.Clear()
        txtNAICS.DataBindings.Clear()
        txtPR.DataBindings.Clear()
        txtMAXD.DataBindings.Clear()
        txtPRUP.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtMAXHR_PR.DataBindings.Clear()
        txtOUTPUT.DataBindings.Clear()
        txtSIC.DataBindings.Clear()
        txtSCC.DataBindings.Clear()
        txtPRORIG.DataBindings.Clear()
        txtPRREL.DataBindings.Clear()
        txtS.DataBindings.Clear()
        txtPROD1.DataBindings.Clear()
        txtPROD2.DataBindings.Clear()
        txtHPDY.DataBindings.Clear()
        txtDPWK.DataBindings.Clear()
        txtWPYR.DataBindings.Clear()
        txtYREST.DataBindings.Clear()
        txtHEAT.DataBindings.Clear()
        txtASH.DataBindings.Clear()
        txtJANT.DataBindings.Clear()
        txtFEBT.DataBindings.Clear()
        txtMART.DataBindings.Clear()
        txtAPRT.DataBindings.Clear()
        txtMAYT.DataBindings.Clear()
        txtJUNT.DataBindings.Clear()
        txtJULT.DataBindings.Clear()
        txtAUGT.DataBindings.Clear()
        txtSEPT.DataBindings.Clear()
        txtOCTT.DataBindings.Clear()
        txtNOVT.DataBindings.Clear()
        txtDECT.DataBindings.Clear()
        txtMEMO_PR.DataBindings.Clear()
        txtISDEFAULT.DataBindings.Clear()
        txtDEV.DataBindings.Clear()
        txtPRUNIndex.DataBindings.Clear()

        ' The units index box holds the PRUNITS code; its TextChanged handler keeps the unit
        ' description in step as rows change.
        txtPRUNIndex.DataBindings.Add("Text", SourcePROCESS, "PRUNITS")
        txtPROID.DataBindings.Add("Text", SourcePROCESS, "PROID")
        txtPRDESC.DataBindings.Add("Text", SourcePROCESS, "PRDESC")
        TextBox1.DataBindings.Add("Text", SourcePROCESS, "PRUP_D")
        TextBox7.DataBindings.Add("Text", SourcePROCESS, "CONF")
        TextBox8.DataBindings.Add("Text", SourcePROCESS, "PR_FORECAST")
        ' With formatting on and "" as the null value, DBNull shows as an empty box and an empty
        ' box is written back as DBNull. This lets numeric columns be left blank. These boxes
        ' update the row on validation, as the plain bindings do by default.
        txtSTK.DataBindings.Add("Text", SourcePROCESS, "STK", True, DataSourceUpdateMode.OnValidation, "")
        txtNAICS.DataBindings.Add("Text", SourcePROCESS, "NAICS")
        txtPR.DataBindings.Add("Text", SourcePROCESS, "PR", True, DataSourceUpdateMode.OnValidation, "")
        txtMAXD.DataBindings.Add("Text", SourcePROCESS, "MAXD", True, DataSourceUpdateMode.OnValidation, "")
        txtPRUP.DataBindings.Add("Text", SourcePROCESS, "PRUP")
        TextBox2.DataBindings.Add("Text", SourcePROCESS, "PRUPID")
        txtMAXHR_PR.DataBindings.Add("Text", SourcePROCESS, "MAXHR_PR", True, DataSourceUpdateMode.OnValidation, "")
        txtOUTPUT.DataBindings.Add("Text", SourcePROCESS, "OUTPUT", True, DataSourceUpdateMode.OnValidation, "")
        txtSIC.DataBindings.Add("Text", SourcePROCESS, "SIC")
        txtSCC.DataBindings.Add("Text", SourcePROCESS, "SCC")
        txtPRORIG.DataBindings.Add("Text", SourcePROCESS, "PRORIG")
        txtPRREL.DataBindings.Add("Text", SourcePROCESS, "PRREL", True, DataSourceUpdateMode.OnValidation, "")
        txtS.DataBindings.Add("Text", SourcePROCESS, "S", True, DataSourceUpdateMode.OnValidation, "")
        txtPROD1.DataBindings.Add("Text", SourcePROCESS, "PROD1")
        txtPROD2.DataBindings.Add("Text", SourcePROCESS, "PROD2")
        txtHPDY.DataBindings.Add("Text", SourcePROCESS, "HPDY", True, DataSourceUpdateMode.OnValidation, "")
        txtDPWK.DataBindings.Add("Text", SourcePROCESS, "DPWK", True, DataSourceUpdateMode.OnValidation, "")
        txtWPYR.DataBindings.Add("Text", SourcePROCESS, "WPYR", True, DataSourceUpdateMode.OnValidation, "")
        txtYREST.DataBindings.Add("Text", SourcePROCESS, "YREST", True, DataSourceUpdateMode.OnValidation, "")
        txtHEAT.DataBindings.Add("Text", SourcePROCESS, "HEAT", True, DataSourceUpdateMode.OnValidation, "")
        txtASH.DataBindings.Add("Text", SourcePROCESS, "ASH", True, DataSourceUpdateMode.OnValidation, "")
        txtJANT.DataBindings.Add("Text", SourcePROCESS, "JANT", True, DataSourceUpdateMode.OnValidation, "")
        txtFEBT.DataBindings.Add("Text", SourcePROCESS, "FEBT", True, DataSourceUpdateMode.OnValidation, "")
        txtMART.DataBindings.Add("Text", SourcePROCESS, "MART", True, DataSourceUpdateMode.OnValidation, "")
        txtAPRT.DataBindings.Add("Text", SourcePROCESS, "APRT", True, DataSourceUpdateMode.OnValidation, "")
        txtMAYT.DataBindings.Add("Text", SourcePROCESS, "MAYT", True, DataSourceUpdateMode.OnValidation, "")
        txtJUNT.DataBindings.Add("Text", SourcePROCESS, "JUNT", True, DataSourceUpdateMode.OnValidation, "")
        txtJULT.DataBindings.Add("Text", SourcePROCESS, "JULT", True, DataSourceUpdateMode.OnValidation, "")
        txtAUGT.DataBindings.Add("Text", SourcePROCESS, "AUGT", True, DataSourceUpdateMode.OnValidation, "")
        txtSEPT.DataBindings.Add("Text", SourcePROCESS, "SEPT", True, DataSourceUpdateMode.OnValidation, "")
        txtOCTT.DataBindings.Add("Text", SourcePROCESS, "OCTT", True, DataSourceUpdateMode.OnValidation, "")
        txtNOVT.DataBindings.Add("Text", SourcePROCESS, "NOVT", True, DataSourceUpdateMode.OnValidation, "")
        txtDECT.DataBindings.Add("Text", SourcePROCESS, "DECT", True, DataSourceUpdateMode.OnValidation, "")
        txtMEMO_PR.DataBindings.Add("Text", SourcePROCESS, "note_pro")
        txtISDEFAULT.DataBindings.Add("Text", SourcePROCESS, "ISDEFAULT")
        txtDEV.DataBindings.Add("Text", SourcePROCESS, "DEV")


        ' For a new record, a row is added and saved here. Otherwise the source moves to the row
        ' that matches the shared DEV and PROID.
        If NewPROCESS = True Then
            NewRecord()
        Else
            GetRecordPosition()
        End If

        UPDATEStatusbar()
        updatePRUNITS()
    End Sub

    ''' <summary>
    ''' Position is zero-based and is -1 when the source is empty, so an empty table shows "Record 0
    ''' of 0" and the third of five rows shows "Record 3 of 5".
    ''' </summary>
    Public Sub UPDATEStatusbar()

        StatusLabel1.Text = "Record " & SourcePROCESS.Position + 1 & " of " & SourcePROCESS.Count

    End Sub

    ''' <summary>
    ''' Flips the bound box between Y and N; any other value, including an empty box, becomes Y. The
    ''' change reaches the row only when the box is pushed, as happens in the saves and on close.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If Me.TextBox7.Text = "Y" Then
            Me.TextBox7.Text = "N"
        Else
            Me.TextBox7.Text = "Y"
        End If

    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If Me.TextBox8.Text = "Y" Then
            Me.TextBox8.Text = "N"
        Else
            Me.TextBox8.Text = "Y"
        End If
    End Sub


    ''' <summary>
    ''' The picker is modal, so nothing after ShowDialog runs until it closes. The TrgtCntrl value
    ''' tells it where its choice goes.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessRIDSub, SelectForm.FormTyp.RELEASEID, "Select Release ID", "Select ID", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessNAICSSub, SelectForm.FormTyp.NAICS, "Select NAICS", "Select NAICS", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub txtNAICS_TextChanged(sender As Object, e As EventArgs) Handles txtNAICS.TextChanged
        updateNAICS()
    End Sub

    ''' <summary>
    ''' An empty NAICS box leaves the old description in TextBox6.
    ''' </summary>
    Public Sub updateNAICS()
        If txtNAICS.Text <> "" Then
            TextBox6.Text = GetNAICSN(txtNAICS.Text)
        End If

    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        Dim StForm As SelectForm = New SelectForm
        ' Unlike the other pickers, this one receives the current SIC text in the third argument,
        ' where the others receive a caption.
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessNAICSSub, SelectForm.FormTyp.SIC2NAICS, txtSIC.Text, "Select NAICS", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessSICSub, SelectForm.FormTyp.SIC, "Select SIC", "Select SIC", False, True)
        StForm.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessSCCSub, SelectForm.FormTyp.SCC, "Select SCC", "Select SCC", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub txtSIC_TextChanged(sender As Object, e As EventArgs) Handles txtSIC.TextChanged
        updateSIC()
    End Sub

    ''' <summary>
    ''' Rebuilds the SIC description and both derived codes from the two boxes. GetREIC and GetEIC
    ''' are called even when one of the codes is empty. This runs on every change to txtSIC,
    ''' including the changes binding makes when the row moves.
    ''' </summary>
    Public Sub updateSIC()
        If txtSIC.Text <> "" Then
            descriptionSIC.Text = GetSICN(txtSIC.Text)
        Else
            descriptionSIC.Clear()
        End If
        TextBox5.Text = GetREIC(txtSIC.Text, txtSCC.Text)
        TextBox9.Text = GetEIC(txtSIC.Text, txtSCC.Text)

    End Sub

    Private Sub txtSCC_TextChanged(sender As Object, e As EventArgs) Handles txtSCC.TextChanged

        updateSCC()

    End Sub

    ''' <summary>
    ''' An empty SCC leaves the previous SCC description in place; initialSavePROCESSData is what
    ''' clears it.
    ''' </summary>
    Public Sub updateSCC()

        If txtSCC.Text <> "" Then
            descriptionSCC.Text = GetSCCN(txtSCC.Text)
        End If
        TextBox5.Text = GetREIC(txtSIC.Text, txtSCC.Text)
        TextBox9.Text = GetEIC(txtSIC.Text, txtSCC.Text)

    End Sub

    ''' <summary>
    ''' Treats "" and "0" as no unit chosen. And evaluates both tests, and the description lookup
    ''' runs only for any other value.
    ''' </summary>
    Public Sub updatePRUNITS()
        If txtPRUNIndex.Text <> "" And txtPRUNIndex.Text <> "0" Then
            txtPRUNITSdescription.Text = GetProcessRateUnitDescription(txtPRUNIndex.Text)
        Else
            txtPRUNITSdescription.Text = "*Please select units*"
        End If

    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessHPDYSub, SelectForm.FormTyp.HPDY, "Select HPDY", "Select HPDY", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click

        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessDPWKSub, SelectForm.FormTyp.DPWK, "Select DPWK", "Select DPWK", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessIsDefaultSub, SelectForm.FormTyp.DEFISDEFAULT, "Select Default Code", "Select Code", False, True)
        StForm.ShowDialog()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        CalcUniform()

    End Sub

    ''' <summary>
    ''' Fills all twelve monthly boxes with one value. Format rounds 8.333333 to the text "8.33",
    ''' which converts back to the Single 8.33. The twelve boxes therefore add up to 99.96, not the
    ''' 99.999996 of the unrounded value.
    ''' </summary>
    Public Sub CalcUniform()
        Dim Uni As Single = 8.333333
        Uni = Format(Uni, "0.00")
        Me.txtJANT.Text = Uni
        Me.txtFEBT.Text = Uni
        Me.txtMART.Text = Uni
        Me.txtAPRT.Text = Uni
        Me.txtMAYT.Text = Uni
        Me.txtJUNT.Text = Uni
        Me.txtJULT.Text = Uni
        Me.txtAUGT.Text = Uni
        Me.txtSEPT.Text = Uni
        Me.txtOCTT.Text = Uni
        Me.txtNOVT.Text = Uni
        Me.txtDECT.Text = Uni
    End Sub

    ''' <summary>
    ''' Every key press in the process rate box stamps PRUP with the local time and PRUPID with
    ''' UserID, even a key that changes nothing or is later rejected. Both boxes are bound, so the
    ''' stamps are saved with the row.
    ''' </summary>
    Private Sub txtPR_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPR.KeyPress

        Dim localTime As DateTime = DateTime.Now
        txtPRUP.Text = localTime.ToString()
        TextBox2.Text = UserID
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessPRORIGSub, SelectForm.FormTyp.DEFPRORIG, "Select Process Rate Origin Code", "Select Code", False, True)
        StForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Each Validating handler follows one rule. An empty box passes, and so does a value IsNumeric
    ''' accepts. Anything else shows a message, selects the whole text for retyping, and cancels;
    ''' cancelling keeps focus in the box and stops its binding from writing the value.
    ''' </summary>
    Private Sub txtNAICS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNAICS.Validating

        If txtNAICS.Text <> "" Then
            If Not IsNumeric(txtNAICS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtNAICS.SelectionStart = 0
                txtNAICS.SelectionLength = txtNAICS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The value this box accepts is also the rate the emission recalculation multiplies by.
    ''' </summary>
    Private Sub txtPR_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPR.Validating

        If txtPR.Text <> "" Then
            If Not IsNumeric(txtPR.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtPR.SelectionStart = 0
                txtPR.SelectionLength = txtPR.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtMAXD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMAXD.Validating

        If txtMAXD.Text <> "" Then
            If Not IsNumeric(txtMAXD.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMAXD.SelectionStart = 0
                txtMAXD.SelectionLength = txtMAXD.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub


    Private Sub txtMAXHR_PR_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMAXHR_PR.Validating

        If txtMAXHR_PR.Text <> "" Then
            If Not IsNumeric(txtMAXHR_PR.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMAXHR_PR.SelectionStart = 0
                txtMAXHR_PR.SelectionLength = txtMAXHR_PR.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub


    Private Sub txtOUTPUT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOUTPUT.Validating

        If txtOUTPUT.Text <> "" Then
            If Not IsNumeric(txtOUTPUT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtOUTPUT.SelectionStart = 0
                txtOUTPUT.SelectionLength = txtOUTPUT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtASH_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtASH.Validating

        If txtASH.Text <> "" Then
            If Not IsNumeric(txtASH.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtASH.SelectionStart = 0
                txtASH.SelectionLength = txtASH.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtHEAT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHEAT.Validating

        If txtHEAT.Text <> "" Then
            If Not IsNumeric(txtHEAT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtHEAT.SelectionStart = 0
                txtHEAT.SelectionLength = txtHEAT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtYREST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtYREST.Validating

        If txtYREST.Text <> "" Then
            If Not IsNumeric(txtYREST.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtYREST.SelectionStart = 0
                txtYREST.SelectionLength = txtYREST.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtWPYR_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtWPYR.Validating

        If txtWPYR.Text <> "" Then
            If Not IsNumeric(txtWPYR.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtWPYR.SelectionStart = 0
                txtWPYR.SelectionLength = txtWPYR.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The emission recalculation also reads this box as the multiplier for POL 42401.
    ''' </summary>
    Private Sub txtS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtS.Validating

        If txtS.Text <> "" Then
            If Not IsNumeric(txtS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtS.SelectionStart = 0
                txtS.SelectionLength = txtS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtHPDY_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHPDY.Validating

        If txtHPDY.Text <> "" Then
            If Not IsNumeric(txtHPDY.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtHPDY.SelectionStart = 0
                txtHPDY.SelectionLength = txtHPDY.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtDPWK_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDPWK.Validating

        If txtDPWK.Text <> "" Then
            If Not IsNumeric(txtDPWK.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtDPWK.SelectionStart = 0
                txtDPWK.SelectionLength = txtDPWK.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtDECT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDECT.Validating

        If txtDECT.Text <> "" Then
            If Not IsNumeric(txtDECT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtDECT.SelectionStart = 0
                txtDECT.SelectionLength = txtDECT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtJANT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtJANT.Validating

        If txtJANT.Text <> "" Then
            If Not IsNumeric(txtJANT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJANT.SelectionStart = 0
                txtJANT.SelectionLength = txtJANT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtOCTT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOCTT.Validating

        If txtOCTT.Text <> "" Then
            If Not IsNumeric(txtOCTT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtOCTT.SelectionStart = 0
                txtOCTT.SelectionLength = txtOCTT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtSEPT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSEPT.Validating

        If txtSEPT.Text <> "" Then
            If Not IsNumeric(txtSEPT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtSEPT.SelectionStart = 0
                txtSEPT.SelectionLength = txtSEPT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtAUGT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAUGT.Validating

        If txtAUGT.Text <> "" Then
            If Not IsNumeric(txtAUGT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtAUGT.SelectionStart = 0
                txtAUGT.SelectionLength = txtAUGT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub

    Private Sub txtJULT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtJULT.Validating

        If txtJULT.Text <> "" Then
            If Not IsNumeric(txtJULT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJULT.SelectionStart = 0
                txtJULT.SelectionLength = txtJULT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtJUNT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtJUNT.Validating

        If txtJUNT.Text <> "" Then
            If Not IsNumeric(txtJUNT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtJUNT.SelectionStart = 0
                txtJUNT.SelectionLength = txtJUNT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtMAYT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMAYT.Validating

        If txtMAYT.Text <> "" Then
            If Not IsNumeric(txtMAYT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMAYT.SelectionStart = 0
                txtMAYT.SelectionLength = txtMAYT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtAPRT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAPRT.Validating

        If txtAPRT.Text <> "" Then
            If Not IsNumeric(txtAPRT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtAPRT.SelectionStart = 0
                txtAPRT.SelectionLength = txtAPRT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtMART_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMART.Validating

        If txtMART.Text <> "" Then
            If Not IsNumeric(txtMART.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtMART.SelectionStart = 0
                txtMART.SelectionLength = txtMART.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtFEBT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFEBT.Validating

        If txtFEBT.Text <> "" Then
            If Not IsNumeric(txtFEBT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtFEBT.SelectionStart = 0
                txtFEBT.SelectionLength = txtFEBT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub txtNOVT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNOVT.Validating

        If txtNOVT.Text <> "" Then
            If Not IsNumeric(txtNOVT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtNOVT.SelectionStart = 0
                txtNOVT.SelectionLength = txtNOVT.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks about unsaved changes before closing. Cancel returns without closing. Yes and No go on
    ''' to Me.Close, which raises FormClosing and its own checks.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click

        If CheckIfRecordsChanged() = True Then
            Dim myResponse As MsgBoxResult
            myResponse = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If myResponse = MsgBoxResult.Yes Then
                SavePROCESSData()
            Else
                If myResponse = MsgBoxResult.No Then

                Else
                    Exit Sub
                End If
            End If
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' MoveNext on the last row leaves Position where it is. DEV and PROID are read back from the
    ''' boxes through Val, so a PROID of "007" is stored as "7" and one starting with a letter
    ''' becomes "0".
    ''' </summary>
    Private Sub NextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextToolStripMenuItem.Click

        SourcePROCESS.MoveNext()
        UPDATEStatusbar()
        DEV = Val(txtDEV.Text)
        PROID = Val(txtPROID.Text)

    End Sub

    Private Sub PreviousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousToolStripMenuItem.Click
        SourcePROCESS.MovePrevious()
        UPDATEStatusbar()
        DEV = Val(txtDEV.Text)
        PROID = Val(txtPROID.Text)
    End Sub

    ''' <summary>
    ''' Returns early on an empty source because there is no current row to remove. Val turns the
    ''' DEV and PROID text into Doubles, which are rounded into the Integer parameters.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        If SourcePROCESS.Count = 0 Then Exit Sub
        DeleteProcess(Val(txtDEV.Text), Val(txtPROID.Text))
        UPDATEStatusbar()
    End Sub

    ''' <summary>
    ''' Checks SIC and SCC here as well, so the success message is not shown when SavePROCESSData
    ''' would refuse the save.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        If txtSIC.Text = "" Or txtSCC.Text = "" Then
            MsgBox("SIC and SCC must be completed before exiting.", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        SavePROCESSData()
        UPDATEStatusbar()
        MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Passes the five facility key parts to fdeNewProcessRecord and shows it modally. Afterward
    ''' the status bar is redrawn from the source's current position and count.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Dim PRO As New fdeNewProcessRecord
        PRO.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        PRO.SetForm(True)
        PRO.ShowDialog()
        descriptionSIC.Clear()
        descriptionSCC.Clear()
        UPDATEStatusbar()
    End Sub

    ''' <summary>
    ''' Recomputes EMS for every EMISSION row of the current process from its EMFACT and the rate in
    ''' txtPR, writes the update, then saves the process row as well. Rows with a null EMFACT are
    ''' skipped and not counted.
    ''' </summary>
    Private Sub UpdateAllEmissionsWithProcessRateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateAllEmissionsWithProcessRateToolStripMenuItem.Click

        If txtPR.Text = "" Then
            MsgBox("In order to use this feature, you must first supply a process rate in the form below.", MsgBoxStyle.Information)
            Exit Sub

        End If

        Dim DtEmission As New System.Data.DataTable
        Dim DaEmission As System.Data.OleDb.OleDbDataAdapter
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cn.Open()

        Dim CurrentDate As Date = Date.Now
        Dim counter As Integer = 0

        Dim SCommand As String = ""
        SCommand = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        DaEmission = New System.Data.OleDb.OleDbDataAdapter(SCommand, cn)
        ' Seven positional parameters follow: the five facility parts, then DEV and PROID, in the
        ' same order as the ? marks.
        AddKeyParameters(DaEmission.SelectCommand)
        ' DEV and PROID here are the shared strings set at load or by Next and Previous, not the
        ' text in txtDEV and txtPROID.
        DaEmission.SelectCommand.Parameters.AddWithValue("DEV", Val(DEV))
        DaEmission.SelectCommand.Parameters.AddWithValue("PROID", Val(PROID))
        DtEmission.Clear()
        DaEmission.Fill(DtEmission)

        ' With no emission rows, nothing is asked or written.
        If DtEmission.Rows.Count = 0 Then

        Else

            Dim response = MsgBox("This option will autocalculate emissions associated with this process.  Do you really want to update all annual emissions associated this process?", MsgBoxStyle.YesNo, "Update Annual Emissions")
            If response = MsgBoxResult.Yes Then
                Dim I As Integer = 0

                For I = 0 To DtEmission.Rows.Count - 1
                    ' For the thirteen POL codes listed, EMS is EMFACT times the rate divided by
                    ' 2000. With EMFACT 0.5 and a rate of 4000, that gives 1.
                    If DtEmission.Rows(I).Item("POL") = "12128" Or DtEmission.Rows(I).Item("POL") = "42604" Or DtEmission.Rows(I).Item("POL") = "11101" Or DtEmission.Rows(I).Item("POL") = "11105" Or DtEmission.Rows(I).Item("POL") = "16113" Or DtEmission.Rows(I).Item("POL") = "42101" Or DtEmission.Rows(I).Item("POL") = "42603" Or DtEmission.Rows(I).Item("POL") = "43101" Or DtEmission.Rows(I).Item("POL") = "43104" Or DtEmission.Rows(I).Item("POL") = "85101" Or DtEmission.Rows(I).Item("POL") = "88101" Or DtEmission.Rows(I).Item("POL") = "85105" Or DtEmission.Rows(I).Item("POL") = "88105" Then
                        If Not IsDBNull(DtEmission.Rows(I).Item("EMFACT")) Then
                            ' Val returns a Double, narrowed to Single here, so results keep about
                            ' seven significant digits.
                            Dim emfact, pr As Single
                            emfact = Val(DtEmission.Rows(I).Item("EMFACT"))
                            pr = Val(txtPR.Text)
                            DtEmission.Rows(I).Item("EMS") = (emfact * pr) / 2000
                            DtEmission.Rows(I).Item("EMSUP") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUP_D") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUPID") = UserID
                            counter = counter + 1

                        Else
                        End If
                    ElseIf DtEmission.Rows(I).Item("POL") = "42401" Then
                        ' For POL 42401 the same formula is also multiplied by the S value, and an
                        ' empty or zero S counts as 1. With EMFACT 0.5, a rate of 4000 and S of 2,
                        ' the result is 2.
                        If Not IsDBNull(DtEmission.Rows(I).Item("EMFACT")) Then
                            Dim emfact, pr, sulf As Single
                            emfact = Val(DtEmission.Rows(I).Item("EMFACT"))
                            pr = Val(txtPR.Text)

                            If txtS.Text = "" Or Val(txtS.Text) = 0 Then
                                sulf = 1
                            Else
                                sulf = Val(txtS.Text)
                            End If


                            DtEmission.Rows(I).Item("EMS") = (emfact * pr * sulf) / 2000
                            DtEmission.Rows(I).Item("EMSUP") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUP_D") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUPID") = UserID
                            counter = counter + 1

                        Else
                        End If
                    Else
                        ' Any other POL gets EMFACT times the rate with no division, so EMFACT 0.5
                        ' and a rate of 4000 give 2000.
                        If Not IsDBNull(DtEmission.Rows(I).Item("EMFACT")) Then
                            Dim emfact, pr As Single
                            emfact = Val(DtEmission.Rows(I).Item("EMFACT"))
                            pr = Val(txtPR.Text)
                            DtEmission.Rows(I).Item("EMS") = (emfact * pr)
                            DtEmission.Rows(I).Item("EMSUP") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUP_D") = CurrentDate
                            DtEmission.Rows(I).Item("EMSUPID") = UserID

                            counter = counter + 1
                        Else
                        End If
                    End If
                Next I
                ' Only an update command is built, because the loop only modifies existing rows.
                Dim objcb As New System.Data.OleDb.OleDbCommandBuilder(DaEmission)


                objcb.QuotePrefix = "["
                objcb.QuoteSuffix = "]"

                DaEmission.UpdateCommand = objcb.GetUpdateCommand()

                DaEmission.Update(DtEmission)
                DtEmission.AcceptChanges()
                ' Also saves the process row, which repeats the SIC and SCC check and can show its
                ' messages after the emissions are already written.
                SavePROCESSData()
                GlobalForms.FDEFacDataEntry.SetCRecord()
                MsgBox("Finished.  " & counter.ToString() & " emission records have been updated.", MsgBoxStyle.Information, "Emission Records Updated")
            Else
            End If
        End If
        ' Reached on every path that does not throw, including when no rows were found or the user
        ' answered No.
        cn.Close()

    End Sub


    ''' <summary>
    ''' An empty release box is allowed here and only draws the warning in SavePROCESSData.
    ''' </summary>
    Private Sub txtSTK_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSTK.Validating

        If txtSTK.Text <> "" Then
            If Not IsNumeric(txtSTK.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtSTK.SelectionStart = 0
                txtSTK.SelectionLength = txtSTK.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "processdatafielddescriptions.htm")
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim StForm As SelectForm = New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeProcessPRUN, SelectForm.FormTyp.PRUnits, "Select process rate units", "Select", False, True)
        StForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Keeps the unit description in step with the index whether the index changes through binding,
    ''' a picker or typing.
    ''' </summary>
    Private Sub txtPRUNIndex_TextChanged(sender As Object, e As EventArgs) Handles txtPRUNIndex.TextChanged
        updatePRUNITS()
    End Sub

    ''' <summary>
    ''' Builds the tooltip for the derived code in TextBox5 from the EIC table of the utility tables
    ''' database on each hover. "N/A" skips the query. Val turns the text into a number, so text
    ''' that does not start with digits searches for 0.
    ''' </summary>
    Private Sub TextBox5_MouseHover(sender As Object, e As EventArgs) Handles TextBox5.MouseHover
        Dim dr As OleDb.OleDbDataReader

        Dim cm As OleDb.OleDbCommand ' command object
        Dim cn As OleDb.OleDbConnection ' connection object
        Dim S1 As String = "Not available"


        If TextBox5.Text <> "N/A" Then
            'Open Data Connection
            cn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

            ' Define the SQL query we are going to execute
            cm = New OleDb.OleDbCommand
            cm.CommandText = "SELECT * FROM EIC WHERE EIC=?"
            cm.Parameters.AddWithValue("EIC", Val(TextBox5.Text))

            cm.Connection = cn
            cm.Connection.Open()

            ' Execute the SQL statement
            dr = cm.ExecuteReader

            ' Start recovering data
            Do While dr.Read

                ' If several rows match, the tooltip shows the last one; with no match it keeps
                ' "Not available". Chr(13) & Chr(10) puts each field on its own line.
                S1 = "EIC: " & dr("EIC").ToString & Chr(13) & Chr(10) & "Sum Cat Code: " & dr("EICSUM").ToString & Chr(13) & Chr(10) & "Sum Cat Name: " & dr("EICSUMN").ToString &
                Chr(13) & Chr(10) & "Source Cat Code: " & dr("EICSOU").ToString & Chr(13) & Chr(10) & "Source Cat Name: " & dr("EICSOUN").ToString &
                Chr(13) & Chr(10) & "Material Desc Code: " & dr("EICMAT").ToString & Chr(13) & Chr(10) & "Name of Material: " & dr("EICMATN").ToString &
                Chr(13) & Chr(10) & "Ems Sub Code: " & dr("EICSUB").ToString & Chr(13) & Chr(10) & "Ems Sub Name: " & dr("EICSUBN").ToString & Chr(13) & Chr(10) & "EICN: " & dr("EICN").ToString
            Loop
            cm.Connection.Close()
            cn.Close()
        Else
            S1 = "Not available"
        End If
        Me.ToolTip1.SetToolTip(Me.TextBox5, S1)


    End Sub

    ''' <summary>
    ''' Performs the same lookup as the TextBox5 hover, for the code in TextBox9.
    ''' </summary>
    Private Sub TextBox9_MouseHover(sender As Object, e As EventArgs) Handles TextBox9.MouseHover

        Dim dr As OleDb.OleDbDataReader

        Dim cm As OleDb.OleDbCommand ' command object
        Dim cn As OleDb.OleDbConnection ' connection object
        Dim S1 As String = "Not available"


        If TextBox9.Text <> "N/A" Then
            'Open Data Connection
            cn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

            ' Define the SQL query we are going to execute
            cm = New OleDb.OleDbCommand
            cm.CommandText = "SELECT * FROM EIC WHERE EIC=?"
            cm.Parameters.AddWithValue("EIC", Val(TextBox9.Text))

            cm.Connection = cn
            cm.Connection.Open()

            ' Execute the SQL statement
            dr = cm.ExecuteReader

            ' Start recovering data
            Do While dr.Read

                S1 = "EIC: " & dr("EIC").ToString & Chr(13) & Chr(10) & "Sum Cat Code: " & dr("EICSUM").ToString & Chr(13) & Chr(10) & "Sum Cat Name: " & dr("EICSUMN").ToString &
                Chr(13) & Chr(10) & "Source Cat Code: " & dr("EICSOU").ToString & Chr(13) & Chr(10) & "Source Cat Name: " & dr("EICSOUN").ToString &
                Chr(13) & Chr(10) & "Material Desc Code: " & dr("EICMAT").ToString & Chr(13) & Chr(10) & "Name of Material: " & dr("EICMATN").ToString &
                Chr(13) & Chr(10) & "Ems Sub Code: " & dr("EICSUB").ToString & Chr(13) & Chr(10) & "Ems Sub Name: " & dr("EICSUBN").ToString & Chr(13) & Chr(10) & "EICN: " & dr("EICN").ToString
            Loop
            cm.Connection.Close()
            cn.Close()
        Else
            S1 = "Not available"
        End If
        Me.ToolTip1.SetToolTip(Me.TextBox9, S1)

    End Sub
End Class
