' Adds companion emission records and recomputes derived fields for the record shown on this form.
' Button16 first saves the form, then picks one of four Autocomplete methods by pollutant code.
' Each of those reads the EMISSION rows keyed by the form's FACID, CO, AB, DIS and YEAR plus the
' device, process and pollutant passed in, rewrites them under a paired pollutant code with EMS
' scaled by 2000, and inserts them through a command builder. AddEmissionKeyParameters supplies
' the eight key values to every one of those queries in the same order. Other handlers recompute
' EMS from the fraction boxes, stamp factor edits, and open the calculator, selection and help
' windows.
Imports System.Data.OleDb
Partial Public Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Derives EMS from one stored total and the two fraction boxes, chosen by the pollutant code
    ''' typed in txtPOL; any other code leaves every box unchanged. Each branch returns early when
    ''' its own divisor box reads as 0, and TextBox11 records which calculation produced the value.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Select Case txtPOL.Text
            Case "11101"
                ' Val returns 0 for an empty or non-numeric fraction, which is not divided by.
                If Val(txtFRAC_1.Text) = 0 Then Return
                txtEMS.Text = PM10 / Val(txtFRAC_1.Text)
                TextBox11.Text = "3 - Calculation from PM2.5/VOC"
            Case "85101"
                If Val(txtFRAC_2.Text) = 0 Then Return
                ' Example: PM 10, txtFRAC_2 0.5 and txtFRAC_1 0.2 give 10 / 0.5 * 0.2 = 4. Here
                ' txtFRAC_2 is the divisor, so only it is guarded.
                txtEMS.Text = (PM / Val(txtFRAC_2.Text)) * Val(txtFRAC_1.Text)
                TextBox11.Text = "3 - Calculation from PM2.5/VOC"
            Case "88101"
                If Val(txtFRAC_1.Text) = 0 Then Return
                ' Unlike 85101, this divides by txtFRAC_1 and multiplies by txtFRAC_2, so with PM
                ' 10 the same boxes give 10 / 0.2 * 0.5 = 25.
                txtEMS.Text = PM / Val(txtFRAC_1.Text) * Val(txtFRAC_2.Text)
                TextBox11.Text = "2 - Calculation from PM10/ROG"
            Case "43101"
                If Val(txtFRAC_1.Text) = 0 Then Return
                txtEMS.Text = ROG / Val(txtFRAC_1.Text)
                TextBox11.Text = "2 - Calculation from PM10/ROG"
            Case "16113"
                If Val(txtFRAC_2.Text) = 0 Then Return
                txtEMS.Text = (TOG / Val(txtFRAC_2.Text)) * Val(txtFRAC_1.Text)
                TextBox11.Text = "3 - Calculation from PM2.5/VOC"
            Case "43104"
                If Val(txtFRAC_1.Text) = 0 Then Return
                txtEMS.Text = (TOG / Val(txtFRAC_1.Text)) * Val(txtFRAC_2.Text)
                TextBox11.Text = "2 - Calculation from PM10/ROG"
        End Select
    End Sub

    ''' <summary>
    ''' Opens the fraction selection window modally; the call blocks until the user closes it, and
    ''' this handler reads nothing back from it.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim sf As New SelectForm
        sf.FormSettings(
            SelectForm.TrgtCntrl.fdeUDEFToxicsSub,
            SelectForm.FormTyp.UDFRACTION,
            "Select Fractions",
            "Select Fractions",
            False,
            True)
        sf.ShowDialog()
    End Sub

    ''' <summary>
    ''' TextChanged fires on each keystroke and on programmatic changes to the text. So the update
    ''' time and user ID are restamped, and the emissions recalculated, every time the factor text
    ''' changes.
    ''' </summary>
    Private Sub txtEMFACT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEMFACT.TextChanged
        Dim now As DateTime = DateTime.Now
        txtEMFACUP.Text = now.ToString
        txtEMFACUPID.Text = UserID
        UpdateEmsCalc()
    End Sub

    ''' <summary>
    ''' Passes the factor as currently typed, even if it has not been saved, and the keys of the record
    ''' shown. This calculator runs in "ANNUAL" mode; Button9 opens the same form in "MAXHR" mode.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim f As New fdeAnnualEmsCalc
        f.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, txtDIV.Text, TextBox2.Text, txtPOL.Text, txtEMFACT.Text, "ANNUAL")
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks this form until the calculator closes, so the record shown cannot be
    ''' edited while it is open.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim f As New fdeAnnualEmsCalc
        f.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, txtDIV.Text, TextBox2.Text, txtPOL.Text, txtEMFACT.Text, "MAXHR")
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens eim.chm from the application files folder at the emission field description topic,
    ''' with this form as the help owner.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.ShowHelp(Me, AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "emissiondatafielddescriptions.htm")
    End Sub

    ''' <summary>
    ''' Saving runs before the copy because the Autocomplete methods read the source row from the
    ''' database, not from the form's boxes. Any code not listed below only saves.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        SaveEMISSIONData()
        ' 42604 adds 7664417 and 12128 adds 7439921, both with EMS times 2000. 7664417 adds 42604,
        ' and 7439921 or 1128 add 12128, both with EMS divided by 2000.
        Select Case txtPOL.text
            Case "42604"
                Call AutocompleteAmmoniaToxicsRecord(txtDIV.Text, TextBox2.Text, txtPOL.Text, True)
            Case "12128"
                Call AutocompleteLeadToxicsRecord(txtDIV.Text, TextBox2.Text, txtPOL.Text, True)
            Case "7664417"
                Call AutocompleteAmmoniaCriteriaRecord(txtDIV.Text, TextBox2.Text, txtPOL.Text, True)
            Case "7439921", "1128"
                Call AutocompleteLeadCriteriaRecord(txtDIV.Text, TextBox2.Text, txtPOL.Text, True)
        End Select
    End Sub

    ''' <summary>
    ''' OleDb binds ? placeholders by position and ignores these names, so they must be added in the
    ''' WHERE clause order FACID, CO, AB, DIS, YEAR, DEV, PROID, POL. CDbl throws
    ''' InvalidCastException on an empty or non-numeric string, such as a blank txtDIV, before any
    ''' query runs.
    ''' </summary>
    Private Sub AddEmissionKeyParameters(ByVal cmd As OleDbCommand, ByVal dDEV As String, ByVal dPRO As String, ByVal dPOL As String)
        cmd.Parameters.Add("@FACID", OleDbType.Double).Value = CDbl(FACID)
        cmd.Parameters.Add("@CO", OleDbType.Double).Value = CDbl(CO)
        ' A Nothing AB or DIS is sent as an empty string, so it matches only rows whose text in
        ' that column is empty.
        cmd.Parameters.Add("@AB", OleDbType.VarWChar).Value = If(AB, "")
        cmd.Parameters.Add("@DIS", OleDbType.VarWChar).Value = If(DIS, "")
        cmd.Parameters.Add("@YEAR", OleDbType.Double).Value = CDbl(YEAR)
        cmd.Parameters.Add("@DEV", OleDbType.Double).Value = CDbl(dDEV)
        cmd.Parameters.Add("@PROID", OleDbType.Double).Value = CDbl(dPRO)
        cmd.Parameters.Add("@POL", OleDbType.Double).Value = CDbl(dPOL)
    End Sub

    ''' <summary>
    ''' Copies the matched EMISSION rows of dPOL into new rows under 7439921 in the same device and
    ''' process. The copies get EMS times 2000, HRMAXEMS cleared, and EMSUP_D set to this call's
    ''' start time. The connection opens before Try, so a failure to open skips Finally; after that,
    ''' every exit, including the duplicate stop and any exception, closes it.
    ''' </summary>
    Sub AutocompleteLeadToxicsRecord(ByVal dDEV As String, ByVal dPRO As String, _
                               ByVal dPOL As String, isToxics As Boolean)
        Dim dsFSource As New DataTable
        Dim dsEMSource As New DataTable
        Dim dsFDestination As New DataTable
        Dim dsEMDestination As New DataTable
        Dim biEMDestination As BindingSource
        Dim daEMDestination As OleDbDataAdapter
        Dim a As Integer
        Dim col As Integer
        Dim now As DateTime = DateTime.Now
        Dim DBConnection As OleDbConnection
        Dim sSQL As String = ""

        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDatabase & "")
        DBConnection.Open()
        Try
        ' Stops when the target code already exists for these keys. Exit Sub inside Try still runs
        ' Finally, and the success message is skipped.
        If fdeAddFormPanels.CheckIfEMSExists(dDEV, dPRO, "7439921", FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding Pb (7439921) will create a duplicate record.", MsgBoxStyle.Exclamation, "Duplicate Record")
            Exit Sub
        End If

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"

        ' Source and destination run the same query, so both tables share one schema. The source
        ' rows are edited in memory only, and daEMSource is never updated, which leaves the
        ' original record as it was.
        Dim daEMSource As New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMSource.SelectCommand, dDEV, dPRO, dPOL)
        dsEMSource.Clear()
        daEMSource.Fill(dsEMSource)

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        daEMDestination = New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMDestination.SelectCommand, dDEV, dPRO, dPOL)
        dsEMDestination.Clear()
        daEMDestination.Fill(dsEMDestination)

        ' The BindingSource lets AddNew create rows on dsEMDestination that stay pending until
        ' EndEdit below.
        biEMDestination = New BindingSource
        biEMDestination.DataSource = dsEMDestination

        ' Count is used as a Boolean, so any non-zero count enters the block. With no match,
        ' nothing is added and Update below has no changes to send.
        If dsEMSource.Rows.Count Then
            For a = 0 To dsEMSource.Rows.Count - 1
                dsEMSource.Rows(a)("POL") = "7439921"
                If Not IsDBNull(dsEMSource.Rows(a)("EMS")) Then
                    Dim raw As Double
                    raw = dsEMSource.Rows(a)("EMS")
                    ' Example: EMS 0.5 becomes 1000; a null EMS stays null.
                    raw = raw * 2000
                    dsEMSource.Rows(a)("EMS") = raw
                End If
                dsEMSource.Rows(a)("HRMAXEMS") = DBNull.Value
                dsEMSource.Rows(a)("EMSUP_D") = now
            Next a
            a = 0
            ' Each source row becomes a new destination row, copied by column index, which relies
            ' on both tables coming from the same SELECT *.
            For a = 0 To dsEMSource.Rows.Count - 1
                Dim newRow As DataRowView = _
                  CType(biEMDestination.AddNew, DataRowView)
                For col = 0 To (dsEMSource.Columns.Count - 1)
                    newRow(col) = dsEMSource.Rows(a)(col)
                Next
            Next a
        End If

        biEMDestination.MoveLast() ' Mono's AddNew leaves Position where it was, so EndEdit would not commit the new row.
        biEMDestination.EndEdit()
        Dim emcbDESTINATION As OleDbCommandBuilder = New OleDbCommandBuilder(daEMDestination)
        emcbDESTINATION.QuotePrefix = "["
        emcbDESTINATION.QuoteSuffix = "]"
        ' Only UpdateCommand is set explicitly; the builder also generates the INSERT that Update
        ' needs for the added rows, and the brackets quote column names such as YEAR in that SQL.
        daEMDestination.UpdateCommand = emcbDESTINATION.GetUpdateCommand
        ' Update sends only the Added rows as inserts. The fetched original rows are Unchanged, so
        ' nothing else is written.
        daEMDestination.Update(dsEMDestination)
        dsEMDestination.AcceptChanges()
        Finally
            DBConnection.Close()
        End Try
        ' Reached after Finally whenever no duplicate stop or exception occurred, including the
        ' case where no source row matched.
        MsgBox("Pb toxics record has been successfully created.", MsgBoxStyle.Information, "Record Created")
    End Sub

    ''' <summary>
    ''' Same steps as AutocompleteLeadToxicsRecord, with 7664417 as the target code and EMS times
    ''' 2000.
    ''' </summary>
    Sub AutocompleteAmmoniaToxicsRecord(ByVal dDEV As String, ByVal dPRO As String, _
                                     ByVal dPOL As String, isToxics As Boolean)
        Dim dsFSource As New DataTable
        Dim dsEMSource As New DataTable
        Dim dsFDestination As New DataTable
        Dim dsEMDestination As New DataTable
        Dim biEMDestination As BindingSource
        Dim daEMDestination As OleDbDataAdapter
        Dim a As Integer
        Dim col As Integer
        Dim now As DateTime = DateTime.Now
        Dim DBConnection As OleDbConnection
        Dim sSQL As String = ""

        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDatabase & "")
        DBConnection.Open()
        Try

        ' The duplicate check is for 7664417, the code written into the copies below, not for
        ' dPOL.
        If fdeAddFormPanels.CheckIfEMSExists(dDEV, dPRO, "7664417", FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding NH3 (7664417) will create a duplicate record.", MsgBoxStyle.Exclamation, "Duplicate Record")
            Exit Sub
        End If

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        Dim daEMSource As New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMSource.SelectCommand, dDEV, dPRO, dPOL)
        dsEMSource.Clear()
        daEMSource.Fill(dsEMSource)

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        daEMDestination = New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMDestination.SelectCommand, dDEV, dPRO, dPOL)
        dsEMDestination.Clear()
        daEMDestination.Fill(dsEMDestination)

        biEMDestination = New BindingSource
        biEMDestination.DataSource = dsEMDestination

        If dsEMSource.Rows.Count Then
            For a = 0 To dsEMSource.Rows.Count - 1
                dsEMSource.Rows(a)("POL") = "7664417"
                If Not IsDBNull(dsEMSource.Rows(a)("EMS")) Then
                    Dim raw As Double
                    raw = dsEMSource.Rows(a)("EMS")
                    ' Example: EMS 0.25 becomes 500.
                    raw = raw * 2000
                    dsEMSource.Rows(a)("EMS") = raw
                End If
                dsEMSource.Rows(a)("HRMAXEMS") = DBNull.Value
                dsEMSource.Rows(a)("EMSUP_D") = now
            Next a
            a = 0
            For a = 0 To dsEMSource.Rows.Count - 1
                Dim newRow As DataRowView = _
                  CType(biEMDestination.AddNew, DataRowView)
                For col = 0 To (dsEMSource.Columns.Count - 1)
                    newRow(col) = dsEMSource.Rows(a)(col)
                Next
            Next a
        End If

        biEMDestination.MoveLast() ' Mono's AddNew leaves Position where it was, so EndEdit would not commit the new row.
        biEMDestination.EndEdit()
        Dim emcbDESTINATION As OleDbCommandBuilder = New OleDbCommandBuilder(daEMDestination)
        emcbDESTINATION.QuotePrefix = "["
        emcbDESTINATION.QuoteSuffix = "]"
        daEMDestination.UpdateCommand = emcbDESTINATION.GetUpdateCommand
        daEMDestination.Update(dsEMDestination)
        dsEMDestination.AcceptChanges()
        Finally
            DBConnection.Close()
        End Try
        MsgBox("NH3 toxics record has been successfully created.", MsgBoxStyle.Information, "Record Created")
    End Sub

    ''' <summary>
    ''' Same steps as AutocompleteLeadToxicsRecord but in the other direction: copies go to 12128
    ''' and EMS is divided by 2000.
    ''' </summary>
    Sub AutocompleteLeadCriteriaRecord(ByVal dDEV As String, ByVal dPRO As String, _
                                       ByVal dPOL As String, isToxics As Boolean)
        Dim dsFSource As New DataTable
        Dim dsEMSource As New DataTable
        Dim dsFDestination As New DataTable
        Dim dsEMDestination As New DataTable
        Dim biEMDestination As BindingSource
        Dim daEMDestination As OleDbDataAdapter
        Dim a As Integer
        Dim col As Integer
        Dim now As DateTime = DateTime.Now
        Dim DBConnection As OleDbConnection
        Dim sSQL As String = ""

        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDatabase & "")
        DBConnection.Open()
        Try

        ' Checks 12128, the target code, so a second click after a successful run stops here
        ' instead of adding another copy.
        If fdeAddFormPanels.CheckIfEMSExists(dDEV, dPRO, "12128", FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding Pb (12128) will create a duplicate record.", MsgBoxStyle.Exclamation, "Duplicate Record")
            Exit Sub
        End If

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        Dim daEMSource As New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMSource.SelectCommand, dDEV, dPRO, dPOL)
        dsEMSource.Clear()
        daEMSource.Fill(dsEMSource)

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        daEMDestination = New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMDestination.SelectCommand, dDEV, dPRO, dPOL)
        dsEMDestination.Clear()
        daEMDestination.Fill(dsEMDestination)

        biEMDestination = New BindingSource
        biEMDestination.DataSource = dsEMDestination

        If dsEMSource.Rows.Count Then
            For a = 0 To dsEMSource.Rows.Count - 1
                dsEMSource.Rows(a)("POL") = "12128"
                If Not IsDBNull(dsEMSource.Rows(a)("EMS")) Then
                    Dim raw As Double
                    raw = dsEMSource.Rows(a)("EMS")
                    ' Example: EMS 3000 becomes 1.5; a null EMS stays null.
                    raw = raw / 2000
                    dsEMSource.Rows(a)("EMS") = raw
                End If
                dsEMSource.Rows(a)("HRMAXEMS") = DBNull.Value
                dsEMSource.Rows(a)("EMSUP_D") = now
            Next a
            a = 0
            For a = 0 To dsEMSource.Rows.Count - 1
                Dim newRow As DataRowView = _
                  CType(biEMDestination.AddNew, DataRowView)
                For col = 0 To (dsEMSource.Columns.Count - 1)
                    newRow(col) = dsEMSource.Rows(a)(col)
                Next
            Next a
        End If

        biEMDestination.MoveLast() ' Mono's AddNew leaves Position where it was, so EndEdit would not commit the new row.
        biEMDestination.EndEdit()
        Dim emcbDESTINATION As OleDbCommandBuilder = New OleDbCommandBuilder(daEMDestination)
        emcbDESTINATION.QuotePrefix = "["
        emcbDESTINATION.QuoteSuffix = "]"
        daEMDestination.UpdateCommand = emcbDESTINATION.GetUpdateCommand
        daEMDestination.Update(dsEMDestination)
        dsEMDestination.AcceptChanges()
        Finally
            DBConnection.Close()
        End Try
        MsgBox("Pb criteria record has been successfully created.", MsgBoxStyle.Information, "Record Created")
    End Sub

    ''' <summary>
    ''' Mirror of AutocompleteAmmoniaToxicsRecord: copies go to 42604 and EMS is divided by 2000.
    ''' </summary>
    Sub AutocompleteAmmoniaCriteriaRecord(ByVal dDEV As String, ByVal dPRO As String, _
                                           ByVal dPOL As String, isToxics As Boolean)
        Dim dsFSource As New DataTable
        Dim dsEMSource As New DataTable
        Dim dsFDestination As New DataTable
        Dim dsEMDestination As New DataTable
        Dim biEMDestination As BindingSource
        Dim daEMDestination As OleDbDataAdapter
        Dim a As Integer
        Dim col As Integer
        Dim now As DateTime = DateTime.Now
        Dim DBConnection As OleDbConnection
        Dim sSQL As String = ""

        DBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDatabase & "")
        DBConnection.Open()
        Try

        ' Checks 42604 for these keys. Exit Sub skips the insert and the message, but Finally
        ' still closes the connection.
        If fdeAddFormPanels.CheckIfEMSExists(dDEV, dPRO, "42604", FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding NH3 (42604) will create a duplicate record.", MsgBoxStyle.Exclamation, "Duplicate Record")
            Exit Sub
        End If

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        Dim daEMSource As New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMSource.SelectCommand, dDEV, dPRO, dPOL)
        dsEMSource.Clear()
        daEMSource.Fill(dsEMSource)

        sSQL = "SELECT * FROM EMISSION " &
               "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?" & _
               " AND PROID=? AND POL=?"


        daEMDestination = New OleDbDataAdapter(sSQL, DBConnection)
        AddEmissionKeyParameters(daEMDestination.SelectCommand, dDEV, dPRO, dPOL)
        dsEMDestination.Clear()
        daEMDestination.Fill(dsEMDestination)

        biEMDestination = New BindingSource
        biEMDestination.DataSource = dsEMDestination

        If dsEMSource.Rows.Count Then
            For a = 0 To dsEMSource.Rows.Count - 1
                dsEMSource.Rows(a)("POL") = "42604"
                If Not IsDBNull(dsEMSource.Rows(a)("EMS")) Then
                    Dim raw As Double
                    raw = dsEMSource.Rows(a)("EMS")
                    ' Example: EMS 1000 becomes 0.5, the value AutocompleteAmmoniaToxicsRecord
                    ' would turn back into 1000.
                    raw = raw / 2000
                    dsEMSource.Rows(a)("EMS") = raw
                End If
                dsEMSource.Rows(a)("HRMAXEMS") = DBNull.Value
                dsEMSource.Rows(a)("EMSUP_D") = now
            Next a
            a = 0
            For a = 0 To dsEMSource.Rows.Count - 1
                Dim newRow As DataRowView = _
                  CType(biEMDestination.AddNew, DataRowView)
                For col = 0 To (dsEMSource.Columns.Count - 1)
                    newRow(col) = dsEMSource.Rows(a)(col)
                Next
            Next a
        End If

        biEMDestination.MoveLast() ' Mono's AddNew leaves Position where it was, so EndEdit would not commit the new row.
        biEMDestination.EndEdit()
        ' Built after the pending rows are committed, so the generated commands come from the same
        ' SELECT and key parameters used to fill the table.
        Dim emcbDESTINATION As OleDbCommandBuilder = New OleDbCommandBuilder(daEMDestination)
        emcbDESTINATION.QuotePrefix = "["
        emcbDESTINATION.QuoteSuffix = "]"
        daEMDestination.UpdateCommand = emcbDESTINATION.GetUpdateCommand
        daEMDestination.Update(dsEMDestination)
        dsEMDestination.AcceptChanges()
        Finally
            DBConnection.Close()
        End Try
        ' Shown only after the connection closes. An exception from Fill or Update skips it and
        ' propagates to Button16_Click.
        MsgBox("Nh3 criteria record has been successfully created.", MsgBoxStyle.Information, "Record Created")
    End Sub
End Class
