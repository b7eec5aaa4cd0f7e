' Drives an emissions sub-form whose text boxes are bound to the current row of SourceEMISSION. On
' load it binds the boxes to the row's columns, moves to a new or existing record, and calls
' UpdateEmsCalc, which enables and relabels controls according to the pollutant code in txtPOL and
' the form's EMSType. Three lookup functions each read one column of the PROCESS row that matches
' the facility keys plus the form's DEV and PROID, opening a new Jet OLE DB connection every time.
' Menu handlers move, add, delete, save and close records; after a delete, save or close they ask
' the main data-entry form in GlobalForms to rebind and rebuild its tree. Validating handlers keep
' non-numeric text out of the numeric boxes, and Button10 derives annual emissions from module
' values and the fraction boxes.
Imports System.Data.OleDb

Partial Public Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets which buttons, group boxes and labels are active for the current record, and is rerun
    ''' after load, navigation and delete so the controls follow the bound txtPOL. Later assignments
    ''' override earlier ones, so the last branch that touches Button8, Button9, GroupBox6,
    ''' GroupBox7 or Button16 decides its final state. Anyone changing one rule must check every
    ''' block below it.
    ''' </summary>
    Public Sub UpdateEmsCalc()

        Dim PercentS As Single
        Dim EMFACT As Single

        ' Val turns the returned text into a number without throwing and keeps only a leading
        ' numeric part, so "1.5x" gives 1.5 and a failed lookup ends as 0.
        PercentS = Val(GetPercentS(DEV, PROID, FACID, CO, AB, DIS, YEAR))
        EMFACT = Val(txtEMFACT.Text)

        ' Defaults: both buttons and the hourly-max box are on and both fraction group boxes are
        ' off. The blocks below adjust these per pollutant.
        Button8.Enabled = True
        Button9.Enabled = True
        GroupBox6.Enabled = False
        GroupBox7.Enabled = False
        txtHRMAXEMS.Enabled = True

        ' These six codes are exactly the ones Button10_Click_1 can compute from, so their
        ' fraction groups are opened here. For a non-criteria type this is undone further down.
        If txtPOL.Text = "11101" Or txtPOL.Text = "85101" Or txtPOL.Text = "88101" Or txtPOL.Text = "43101" Or txtPOL.Text = "16113" Or txtPOL.Text = "43104" Then
            GroupBox6.Enabled = True
            GroupBox7.Enabled = True

        End If

        Button16.Visible = False
        ' Button16 offers a companion record for four codes, and its wording depends on which pair
        ' the code belongs to. The non-criteria branch below may replace both its visibility and
        ' its text.
        If txtPOL.Text = "7664417" Or txtPOL.Text = "42604" Or txtPOL.Text = "12128" Or txtPOL.Text = "7439921" Then
            Button16.Visible = True
            If txtPOL.Text = "7664417" Or txtPOL.Text = "7439921" Then
                Button16.Text = "Create corresponding criteria record"
            ElseIf txtPOL.Text = "42604" Or txtPOL.Text = "12128" Then
                Button16.Text = "Create corresponding toxic record"
            End If

        End If

        ' Only a GetPollutantType result of "C" keeps the Button16 settings made above. Every
        ' other result goes through the Select below, which resets them.
        If fdeAddFormPanels.GetPollutantType(txtPOL.Text) = "C" Then
            Button9.Enabled = True
        Else
            Button16.Visible = False
            ' Covers the same four codes as above plus "1128", but with different captions. For
            ' example, a non-criteria "42604" ends with "Create Toxics Record for Ammonia" instead
            ' of the text set earlier.
            Select Case txtPOL.Text
                Case "42604" 'AMMONIA TOX
                    Button16.Visible = True
                    Button16.Text = "Create Toxics Record for Ammonia"
                Case "12128" 'LEAD TOX
                    Button16.Visible = True
                    Button16.Text = "Create Toxics Record for Lead"
                Case "7664417" 'AMMONIA CRT
                    Button16.Visible = True
                    Button16.Text = "Create Criteria Record for Ammonia"
                Case "7439921", "1128" 'LEAD CRT
                    Button16.Visible = True
                    Button16.Text = "Create Criteria Record for Lead"
            End Select
            '*************** POLLUTANT TYPE U
            'called "Unique" - these are the ONLY polls that can be manually entered without a fraction table

            If txtPOL.Text = "42401" Then
                Button9.Enabled = False
            ElseIf EMSType = "U" Then ' These are exceptions.. 
                Button8.Enabled = False
                Button9.Enabled = False
            Else
                ' These three codes get the unit labels shown here in place of those set by the
                ' Load handler.
                If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
                    lblEMS.Text = "Annual EMS (curies/yr)"
                    lblHRMAXEMS.Text = "Max EMS (millicuries/hr)"
                End If
                ' Closes the fraction groups again, undoing the enable at the top for any of the
                ' six calculable codes whose pollutant type is not "C".
                GroupBox6.Enabled = False
                GroupBox7.Enabled = False
            End If
        End If
        ' Only EMSType "C" acts here; "T" and "U" keep the state reached above.
        Select Case EMSType
            Case "T" 'Toxic Emissions
            Case "C" 'Criteria Emissions
                ' For these two codes the fraction and related boxes are blanked instead of
                ' loaded. They are the same two codes that got a toxic-record caption on Button16
                ' above.
                If txtPOL.Text = "12128" Or txtPOL.Text = "42604" Then
                    TextBox7.Text = ""
                    TextBox4.Text = ""
                    txtFRAC_1.Text = ""
                    txtFRAC_2.Text = ""
                    txtFRAC_3.Text = ""
                Else
                    GroupBox6.Enabled = True
                    GroupBox7.Enabled = True
                    ' For a criteria record, fractions are fetched first, then UpdateCalcButtons
                    ' and UpdateFractionTables run, in that order, on every call.
                    GetFractions()
                    UpdateCalcButtons()

                    UpdateFractionTables()
                End If
            Case "U"
        End Select


    End Sub
    ''' <summary>
    ''' Returns the S column of the matching PROCESS row as text. It returns "" when DEV or PROID is
    ''' blank or when anything throws. If no row matches, ExecuteScalar returns Nothing, the
    ''' ToString call raises, and the Catch also returns "", so a missing row and a failed
    ''' connection give the same result.
    ''' </summary>
    Public Function GetPercentS(ByVal dDEV As String, ByVal dPROID As String, ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String) As String

        Try
            'Looks up PERCENT_S in PROCESS table of database
            Dim PERCENTS As String
            If DEV <> "" And PROID <> "" Then
                Dim conString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & ""

                ' The Using block closes and disposes the connection on every exit, including the
                ' exception path that ends in the Catch.
                Using dbcon As New OleDbConnection(conString)
                Dim cmd As New OleDbCommand()
                Dim SQLClause As String
                ' OleDb ignores parameter names and binds each ? by position. The AddWithValue
                ' calls below must therefore stay in the same order as the columns in this WHERE
                ' clause.
                SQLClause = "SELECT S FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
                cmd.CommandText = SQLClause
                cmd.Parameters.AddWithValue("?", dFACID)
                cmd.Parameters.AddWithValue("?", dCO)
                cmd.Parameters.AddWithValue("?", dAB)
                cmd.Parameters.AddWithValue("?", dDIS)
                cmd.Parameters.AddWithValue("?", dYEAR)
                cmd.Parameters.AddWithValue("?", dDEV)
                cmd.Parameters.AddWithValue("?", dPROID)
                cmd.Connection = dbcon

                cmd.Connection.Open()
                PERCENTS = cmd.ExecuteScalar().ToString()
                dbcon.Close()
                Return PERCENTS
                End Using

            Else
                Return ""

            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same lookup and failure rules as GetPercentS, but reads MAXHR_PR instead of S. It gives ""
    ''' when DEV or PROID is blank, when no row matches, or when the query fails.
    ''' </summary>
    Public Function GetPercentMAXPRORATE(ByVal dDEV As String, ByVal dPROID As String, ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String) As String
        Try
            'Looks up MAXHR_PR in PROCESS table of database
            Dim MAXPRORATE As String
            If DEV <> "" And PROID <> "" Then

                Dim conString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & ""

                Using dbcon As New OleDbConnection(conString)
                Dim cmd As New OleDbCommand()
                Dim SQLClause As String
                SQLClause = "SELECT MAXHR_PR FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
                cmd.CommandText = SQLClause
                cmd.Parameters.AddWithValue("?", dFACID)
                cmd.Parameters.AddWithValue("?", dCO)
                cmd.Parameters.AddWithValue("?", dAB)
                cmd.Parameters.AddWithValue("?", dDIS)
                cmd.Parameters.AddWithValue("?", dYEAR)
                cmd.Parameters.AddWithValue("?", dDEV)
                cmd.Parameters.AddWithValue("?", dPROID)
                cmd.Connection = dbcon

                cmd.Connection.Open()
                MAXPRORATE = cmd.ExecuteScalar().ToString()


                dbcon.Close()
                Return MAXPRORATE
                End Using

            Else

                Return ""

            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Each character keypress in txtEMS stamps the current local time and user ID into the bound
    ''' EMSUP and EMSUPID boxes. The audit columns therefore mark the row as edited even before the
    ''' new value is validated.
    ''' </summary>
    Private Sub txtEMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEMS.KeyPress

        Dim d As DateTime = DateTime.Now
        txtEMSUP.Text = d.ToString()
        txtEMSUPID.Text = GlobalVariables.UserID

    End Sub

    Private Sub txtEMFACT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEMFACT.KeyPress

    End Sub

    ''' <summary>
    ''' Empty text is accepted, and the binding's "" null value turns it into a null column. Text
    ''' that IsNumeric rejects (IsNumeric does accept forms such as "1E3") shows a message, selects
    ''' the whole text for retyping, and cancels validation. That keeps focus in the box and stops
    ''' the binding from writing the column.
    ''' </summary>
    Private Sub txtCNTLEFF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCNTLEFF.Validating
        If Not txtCNTLEFF.Text = "" Then
            If Not IsNumeric(txtCNTLEFF.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtCNTLEFF.SelectionStart = 0
                txtCNTLEFF.SelectionLength = txtCNTLEFF.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check as txtCNTLEFF_Validating, guarding the UEMFACT column.
    ''' </summary>
    Private Sub txtUEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUEMFACT.Validating
        If Not txtUEMFACT.Text = "" Then
            If Not IsNumeric(txtUEMFACT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtUEMFACT.SelectionStart = 0
                txtUEMFACT.SelectionLength = txtUEMFACT.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check, guarding EMFACT; UpdateEmsCalc reads this box through Val.
    ''' </summary>
    Private Sub txtEMFACT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMFACT.Validating
        If Not txtEMFACT.Text = "" Then
            If Not IsNumeric(txtEMFACT.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEMFACT.SelectionStart = 0
                txtEMFACT.SelectionLength = txtEMFACT.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check, guarding the EMREL column.
    ''' </summary>
    Private Sub txtEMREL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMREL.Validating
        If Not txtEMREL.Text = "" Then
            If Not IsNumeric(txtEMREL.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEMREL.SelectionStart = 0
                txtEMREL.SelectionLength = txtEMREL.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' txtEMS is bound without formatting, so unlike the other numeric boxes its binding has no ""
    ''' null value. This handler still lets empty text pass, and SaveToolStripMenuItem_Click is the
    ''' step that refuses to save a blank annual value.
    ''' </summary>
    Private Sub txtEMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMS.Validating
        If Not txtEMS.Text = "" Then
            If Not IsNumeric(txtEMS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEMS.SelectionStart = 0
                txtEMS.SelectionLength = txtEMS.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check, guarding HRMAXEMS.
    ''' </summary>
    Private Sub txtHRMAXEMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHRMAXEMS.Validating
        If Not txtHRMAXEMS.Text = "" Then
            If Not IsNumeric(txtHRMAXEMS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtHRMAXEMS.SelectionStart = 0
                txtHRMAXEMS.SelectionLength = txtHRMAXEMS.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check, guarding the EXEMS column.
    ''' </summary>
    Private Sub txtEXEMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEXEMS.Validating
        If Not txtEXEMS.Text = "" Then
            If Not IsNumeric(txtEXEMS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEXEMS.SelectionStart = 0
                txtEXEMS.SelectionLength = txtEXEMS.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Same numeric check, guarding the POTENTIAL column.
    ''' </summary>
    Private Sub txtPOTENTIAL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPOTENTIAL.Validating
        If Not txtPOTENTIAL.Text = "" Then
            If Not IsNumeric(txtPOTENTIAL.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtPOTENTIAL.SelectionStart = 0
                txtPOTENTIAL.SelectionLength = txtPOTENTIAL.Text.Length
                e.Cancel = True
                Return
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Registers this form in GlobalForms first so other forms can reach it, then loads the
    ''' emission table, sets unit labels by EMSType and binds the boxes. Only after that does it
    ''' position on a new or existing record and refresh the computed controls and status bar.
    ''' </summary>
    Private Sub fdeEmissionsSub_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Setup where subform is accessable under GlobalForms
        GlobalForms.FDEFacEmissionSub = Me
        GetEMISSIONTable()

        ' Label units depend on type: "C" shows annual emissions in tons per year, while "T" and
        ' "U" use pounds. UpdateEmsCalc may relabel them later for particular codes. Type "U" also
        ' makes the memo box read-only.
        Select Case EMSType
            Case "T"
                lblEMS.Text = "Annual - lbs/yr (EMS)"
                lblHRMAXEMS.Text = "Hourly Max - lbs/hr (HRMAXEMS)"
            Case "C"
                lblEMS.Text = "Annual - tons/yr (EMS)"
                lblHRMAXEMS.Text = "Hourly Max - lbs/hr (HRMAXEMS)"
            Case "U"
                lblEMS.Text = "Annual EMS (lbs/yr)"
                lblHRMAXEMS.Text = "Hr Max EMS (lbs/hr)"
                txtMEMO_EMS.ReadOnly = True

        End Select

        'Force values into upper case
        txtPOL.CharacterCasing = CharacterCasing.Upper
        txtDIV.CharacterCasing = CharacterCasing.Upper
        TextBox2.CharacterCasing = CharacterCasing.Upper
        txtCNTL1.CharacterCasing = CharacterCasing.Upper
        txtCNTL2.CharacterCasing = CharacterCasing.Upper
        txtCNTLEFF.CharacterCasing = CharacterCasing.Upper
        TextBox1.CharacterCasing = CharacterCasing.Upper
        txtUEMFACT.CharacterCasing = CharacterCasing.Upper
        txtEMFACT.CharacterCasing = CharacterCasing.Upper
        txtEMFACUP.CharacterCasing = CharacterCasing.Upper
        txtREASCH.CharacterCasing = CharacterCasing.Upper
        txtEMFACUPID.CharacterCasing = CharacterCasing.Upper
        txtEMORIG.CharacterCasing = CharacterCasing.Upper
        txtEMREL.CharacterCasing = CharacterCasing.Upper
        txtEMSUP.CharacterCasing = CharacterCasing.Upper
        txtEMSUPID.CharacterCasing = CharacterCasing.Upper
        TextBox10.CharacterCasing = CharacterCasing.Upper
        txtUMREMS.CharacterCasing = CharacterCasing.Upper
        txtEMS.CharacterCasing = CharacterCasing.Upper
        txtHRMAXEMS.CharacterCasing = CharacterCasing.Upper
        txtEXEMS.CharacterCasing = CharacterCasing.Upper
        txtPOTENTIAL.CharacterCasing = CharacterCasing.Upper
        TextBox9.CharacterCasing = CharacterCasing.Upper
        txtMEMO_EMS.CharacterCasing = CharacterCasing.Upper
        txtFRAC_3.CharacterCasing = CharacterCasing.Upper

        ' Clearing first stops a repeated load from adding a second Text binding to the same
        ' control, which WinForms rejects with an exception.
        txtPOL.DataBindings.Clear()
        txtDIV.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtCNTL1.DataBindings.Clear()
        txtCNTL2.DataBindings.Clear()
        txtCNTLEFF.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        txtUEMFACT.DataBindings.Clear()
        txtEMFACT.DataBindings.Clear()
        txtEMFACUP.DataBindings.Clear()
        txtREASCH.DataBindings.Clear()
        txtEMFACUPID.DataBindings.Clear()
        txtEMORIG.DataBindings.Clear()
        txtEMREL.DataBindings.Clear()
        txtEMSUP.DataBindings.Clear()
        txtEMSUPID.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        txtUMREMS.DataBindings.Clear()
        txtEMS.DataBindings.Clear()
        txtHRMAXEMS.DataBindings.Clear()
        txtEXEMS.DataBindings.Clear()
        txtPOTENTIAL.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        txtMEMO_EMS.DataBindings.Clear()
        txtFRAC_3.DataBindings.Clear()
        LastUpdated.DataBindings.Clear()

        txtPOL.DataBindings.Add("Text", SourceEMISSION, "POL")
        txtDIV.DataBindings.Add("Text", SourceEMISSION, "DEV")
        TextBox2.DataBindings.Add("Text", SourceEMISSION, "PROID")
        txtCNTL1.DataBindings.Add("Text", SourceEMISSION, "CNTL1")
        txtCNTL2.DataBindings.Add("Text", SourceEMISSION, "CNTL2")
        ' Bindings that enable formatting with "" as the null value store the column's null when
        ' the box is cleared. They pair with the Validating handlers, which run first and cancel
        ' on non-numeric text.
        txtCNTLEFF.DataBindings.Add("Text", SourceEMISSION, "CNTLEFF", True, DataSourceUpdateMode.OnValidation, "")
        TextBox1.DataBindings.Add("Text", SourceEMISSION, "EMS_FORECAST")
        txtUEMFACT.DataBindings.Add("Text", SourceEMISSION, "UEMFACT", True, DataSourceUpdateMode.OnValidation, "")
        txtEMFACT.DataBindings.Add("Text", SourceEMISSION, "EMFACT", True, DataSourceUpdateMode.OnValidation, "")
        txtEMFACUP.DataBindings.Add("Text", SourceEMISSION, "EMFACUP")
        txtREASCH.DataBindings.Add("Text", SourceEMISSION, "REASCH")
        txtEMFACUPID.DataBindings.Add("Text", SourceEMISSION, "EMFACUPID")
        txtEMORIG.DataBindings.Add("Text", SourceEMISSION, "EMORIG")
        txtEMREL.DataBindings.Add("Text", SourceEMISSION, "EMREL", True, DataSourceUpdateMode.OnValidation, "")
        txtEMSUP.DataBindings.Add("Text", SourceEMISSION, "EMSUP")
        txtEMSUPID.DataBindings.Add("Text", SourceEMISSION, "EMSUPID")
        TextBox10.DataBindings.Add("Text", SourceEMISSION, "MAINTAINED")
        txtUMREMS.DataBindings.Add("Text", SourceEMISSION, "UNREMS")
        ' Mono cannot parse a blank box into a number: Tab from EMS into this empty box would keep the focus there and swallow every button's click.
        AddHandler txtUMREMS.DataBindings("Text").Parse, Sub(b, p) If CStr(p.Value) = "" Then p.Value = DBNull.Value
        txtEMS.DataBindings.Add("Text", SourceEMISSION, "EMS")
        txtHRMAXEMS.DataBindings.Add("Text", SourceEMISSION, "HRMAXEMS", True, DataSourceUpdateMode.OnValidation, "")
        txtEXEMS.DataBindings.Add("Text", SourceEMISSION, "EXEMS", True, DataSourceUpdateMode.OnValidation, "")
        txtPOTENTIAL.DataBindings.Add("Text", SourceEMISSION, "POTENTIAL", True, DataSourceUpdateMode.OnValidation, "")
        TextBox9.DataBindings.Add("Text", SourceEMISSION, "METH")
        txtMEMO_EMS.DataBindings.Add("Text", SourceEMISSION, "note_ems")
        txtFRAC_3.DataBindings.Add("Text", SourceEMISSION, "FRAC_3", True, DataSourceUpdateMode.OnValidation, "")
        LastUpdated.DataBindings.Add("Text", SourceEMISSION, "EMSUP_D")
        ' Check if the subform was loaded as a new concept or was just selected from the treeview
        If NewEMS Then
            NewRecord()
        Else
            GetRecordPosition()
        End If

        UpdateEmsCalc()

        UPDATEStatusbar()

    End Sub
    ''' <summary>
    ''' Reads PR from the matching PROCESS row. Unlike the other two lookups, it answers "0" for a
    ''' blank DEV or PROID, a missing row or any error, so a numeric caller sees zero. The keys come
    ''' from the arguments, except DEV and PROID, which are the form's fields.
    ''' </summary>
    Public Function GetPROCESSRATE2(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String
        'Looks up PR in PROCESS table of database
        Dim PR As String

        Try
            If DEV <> "" And PROID <> "" Then

                Dim conString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & ""


                Using dbcon As New OleDbConnection(conString)
                Dim cmd As New OleDbCommand()
                Dim SQLClause As String
                SQLClause = "SELECT PR FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
                cmd.CommandText = SQLClause
                cmd.Parameters.AddWithValue("?", FACID)
                cmd.Parameters.AddWithValue("?", CO)
                cmd.Parameters.AddWithValue("?", AB)
                cmd.Parameters.AddWithValue("?", DIS)
                cmd.Parameters.AddWithValue("?", YEAR)
                cmd.Parameters.AddWithValue("?", DEV)
                cmd.Parameters.AddWithValue("?", PROID)
                cmd.Connection = dbcon

                cmd.Connection.Open()
                PR = cmd.ExecuteScalar().ToString()

                dbcon.Close()
                Return PR
                End Using

            Else
                Return "0"
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Opens the new-record dialog modally with the current emission type and the full key of the
    ''' current process. Execution resumes here only after the dialog closes.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Dim newForm = New fdeNewEmissionRecord
        newForm.SetPolFormType(EMSType, True)
        newForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DEV, PROID)
        newForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' MovePrevious does nothing on the first row. Afterwards DEV and PROID are reloaded from the
    ''' newly bound boxes through Val, which keeps only a leading number, so "12A" becomes 12.
    ''' </summary>
    Private Sub PreviousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousToolStripMenuItem.Click

        SourceEMISSION.MovePrevious()
        DEV = Val(txtDIV.Text)
        PROID = Val(TextBox2.Text)
        UPDATEStatusbar()
        UpdateEmsCalc()
    End Sub

    ''' <summary>
    ''' MoveNext does nothing on the last row, so on the last row the calls below redraw the same
    ''' record.
    ''' </summary>
    Private Sub NextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextToolStripMenuItem.Click

        SourceEMISSION.MoveNext()
        UPDATEStatusbar()
        UpdateEmsCalc()
        DEV = Val(txtDIV.Text)
        PROID = Val(TextBox2.Text)
    End Sub

    ''' <summary>
    ''' Keys are copied from the bound boxes before RemoveCurrent, because after removal the boxes
    ''' show another row; the facility-level keys come from form fields. The row leaves the binding
    ''' source, its EXCESS rows are deleted directly in the database, and SaveEMISSIONData writes
    ''' the removal before this form and the main tree are refreshed.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        'Delete current record row
        Dim MsgWin As Integer
        Dim dDEV As String
        Dim dPROID As String
        Dim dPOL As String

        dDEV = txtDIV.Text
        dPROID = TextBox2.Text
        dPOL = txtPOL.Text


        MsgWin = MsgBox("You are about to delete this record and all associated child records.  Are you sure you want to proceed?", _
          MsgBoxStyle.YesNo, "Warning")
        ' Any answer other than Yes leaves the binding source and database untouched.
        If MsgWin = MsgBoxResult.Yes Then
            SourceEMISSION.RemoveCurrent()

            Dim dbcon As OleDbConnection
            Dim cmd As OleDbCommand

            dbcon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            cmd = New OleDbCommand
            cmd.Connection = dbcon
            cmd.Connection.Open()
            Dim strsql As String
            strsql = ""
            ' The eight ? markers are bound by position, in the order the parameters are added
            ' below, ending with the pollutant code.
            strsql = "DELETE * FROM EXCESS WHERE"
            strsql = strsql & " FACID=?"
            strsql = strsql & " AND CO=?"
            strsql = strsql & " AND AB=?"
            strsql = strsql & " AND DIS=?"
            strsql = strsql & " AND YEAR=?"
            strsql = strsql & " AND DEV=?"
            strsql = strsql & " AND PROID=?"
            strsql = strsql & " AND POL=?"
            cmd.CommandText = strsql
            cmd.Parameters.AddWithValue("?", FACID)
            cmd.Parameters.AddWithValue("?", CO)
            cmd.Parameters.AddWithValue("?", AB)
            cmd.Parameters.AddWithValue("?", DIS)
            cmd.Parameters.AddWithValue("?", YEAR)
            cmd.Parameters.AddWithValue("?", dDEV)
            cmd.Parameters.AddWithValue("?", dPROID)
            cmd.Parameters.AddWithValue("?", dPOL)
            cmd.ExecuteNonQuery()
            dbcon.Close()

            SaveEMISSIONData()

            UpdateEmsCalc()
            UPDATEStatusbar()
            GlobalForms.FDEFacDataEntry.EmsDataBind()
            GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        End If


    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        ' A blank annual value blocks the save with a prompt; a value of zero is accepted.
        If (txtEMS.Text = "") Then
            MsgBox("Annual emissions must be submitted before saving. Please submit a value of 0 or more.", MsgBoxStyle.Exclamation, "Annual emissions")
            Return
        End If
        Me.Focus()
        SaveEMISSIONData()
        GlobalForms.FDEFacDataEntry.EmsDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        MessageBox.Show("Saved successfully", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        ' Asks only when CheckIfRecordsChanged reports edits. Yes saves, No closes without saving,
        ' and Cancel returns with the form still open. In every case except Cancel, the main form
        ' is rebound and its tree rebuilt before this form closes.
        If CheckIfRecordsChanged() Then
            'Form is dirty. Do you want to save the information?  
            Dim result As MsgBoxResult = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If result = MsgBoxResult.Yes Then
                SaveEMISSIONData()
            ElseIf result = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        GlobalForms.FDEFacDataEntry.EmsDataBind()
        GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills annual emissions for the six calculable codes from the module values PM10, PM, VOC and
    ''' TOG and the fraction boxes. Two codes divide: a PM10 of 10 with FRAC_1 of 0.5 gives 20. The
    ''' others multiply: a PM of 10 with FRAC_1 of 0.2 gives 2. TextBox11 records which method was
    ''' used, and any other code leaves txtEMS unchanged.
    ''' </summary>
    Private Sub Button10_Click_1(sender As Object, e As EventArgs) Handles Button10.Click
        Select Case txtPOL.Text
            Case "11101"
                ' The dividing cases return early when the fraction is zero or non-numeric, since
                ' Val gives 0 for both. txtEMS keeps its value and no division by zero occurs.
                If Val(txtFRAC_1.Text) = 0 Then Return
                txtEMS.Text = PM10 / Val(txtFRAC_1.Text)
                TextBox11.Text = "2 - Calculation from PM10/ROG"
            Case "85101"
                ' The multiplying cases need no guard: a zero fraction simply yields 0. The
                ' numeric result is converted implicitly to text for the box.
                txtEMS.Text = PM * Val(txtFRAC_1.Text)
                TextBox11.Text = "1 - Calculation from PM/TOG"
            Case "88101"
                txtEMS.Text = PM * Val(txtFRAC_2.Text)
                TextBox11.Text = "1 - Calculation from PM/TOG"
            Case "43101"
                If Val(txtFRAC_2.Text) = 0 Then Return
                txtEMS.Text = VOC / Val(txtFRAC_2.Text)
                TextBox11.Text = "3 - Calculation from PM2.5/VOC"
            Case "16113"
                txtEMS.Text = TOG * Val(txtFRAC_1.Text)
                TextBox11.Text = "1 - Calculation from PM/TOG"
            Case "43104"
                txtEMS.Text = TOG * Val(txtFRAC_2.Text)
                TextBox11.Text = "1 - Calculation from PM/TOG"

        End Select


    End Sub

End Class
