''' <summary>
''' Hosts the data entry subforms inside the right-hand panel of the main data entry form, and
''' supplies the shared database lookups those subforms call. LoadForm first calls CheckSave, which
''' offers to save unsaved edits on the subform named by FDEFacDataEntry.LastForm. It then swaps the
''' passed form into SplitContainer1.Panel2 and tells the subform chosen by FDEFacDataEntry.FormType
''' to load its tables. The CheckIf functions each open their own Jet OLE DB connection to the
''' CDatabase file, run a positional-parameter SELECT keyed on FACID, CO, AB, DIS and YEAR plus
''' optional record keys, and report only whether a row came back. The Get functions read a single
''' value with ExecuteScalar, from CDatabase or from the CCEIDARSUtilityTables file, and turn empty
''' input, missing rows, empty fields and errors into fixed fallback strings or zero rather than
''' throwing.
''' </summary>
Module fdeAddFormPanels
    ''' <summary>
    ''' Name of the form most recently placed in the panel by LoadForm, copied from that form's Name
    ''' property each time LoadForm runs.
    ''' </summary>
    Public CurrentForm As String
    ''' <summary>
    ''' Runs before the panel is cleared, so edits on the outgoing subform are offered for saving
    ''' before that subform leaves the screen. The branch is picked by LastForm. For each listed
    ''' form type it asks that subform whether its records changed, and on Yes calls its save
    ''' routines. Any exception from a check or a save is shown as its full text in a message box
    ''' and then swallowed, so LoadForm goes on with the switch even when a save failed.
    ''' </summary>
    Public Sub CheckSave() 'global function used to verify if user wants to save the data entered in the data entry form before moving from one to another
        Try
            ' A LastForm value with no case below falls to Case Else, so no prompt is shown and
            ' nothing is saved for it.
            Select Case GlobalForms.FDEFacDataEntry.LastForm
                Case FormType.FormType_Process '10 ' frmDataEntryPROCESS
                    ' The prompt appears only when the subform reports changes; an unchanged form
                    ' is left without any question.
                    If GlobalForms.FDEFacProcess.CheckIfRecordsChanged = True Then 'prompt user to save information here
                        ' YesNo offers no Cancel, so the user can save or discard but has no way
                        ' to stay on the current form; LoadForm replaces it either way.
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                GlobalForms.FDEFacProcess.SavePROCESSData()
                            Case MsgBoxResult.No
                                ' Exit Sub ends CheckSave at once. In this branch it has the same
                                ' effect as falling through to End Select, because nothing follows
                                ' the inner If here.
                                Exit Sub
                        End Select
                    End If
                Case FormType.FormType_S_UP '12 ' frmDataEntrySUP
                    ' Same pattern as the PROCESS branch: check for changes, prompt, then save on
                    ' Yes.
                    If GlobalForms.FDEFacSUP.CheckIfRecordsChanged = True Then 'prompt user to save information here
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                GlobalForms.FDEFacSUP.SaveSUPData()
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End If
                ' Unlike the other branches, this one also reloads the EMISSION table after the
                ' prompt.
                Case FormType.FormType_EmissionAll '13 ' frmDataEntryEMISSIONall
                    If GlobalForms.FDEFacEmissionAll.CheckIfRecordsChanged = True Then
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                GlobalForms.FDEFacEmissionAll.SaveEMISSIONData()
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End If
                    ' Reached when the form had no changes or the user chose Yes, so the grid is
                    ' refilled from the database after any save. Choosing No exits above and skips
                    ' this reload.
                    GlobalForms.FDEFacEmissionAll.GetEMISSIONTable()
                Case FormType.FormType_BLDGPROP '14 ' frmDataEntryBLDGPROP 'prompt user to save information here
                    If GlobalForms.FDEFacBLDGPROP.CheckIfRecordsChanged = True Then
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                ' Yes saves all three tables this form shows, in the order BLDG,
                                ' PROP, then release data. If one save throws, the later ones are
                                ' skipped and the Catch below reports the error.
                                GlobalForms.FDEFacBLDGPROP.SaveBLDGData()
                                GlobalForms.FDEFacBLDGPROP.SavePROPData()
                                GlobalForms.FDEFacBLDGPROP.SaveRELEASEData()
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End If
                Case FormType.FormType_Emissions '19 ' frmDataEntryEMISSION 'prompt user to save information here
                    ' Same change check and prompt, against the emission subform.
                    If GlobalForms.FDEFacEmission.CheckIfRecordsChanged = True Then
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                GlobalForms.FDEFacEmission.SaveEMISSIONData()
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End If
                Case FormType.FormType_EmissionsCriteria '20 ' frmDataEntryEMISSIONcriteria
                    ' Same change check and prompt, against the criteria emission subform.
                    If GlobalForms.FDEFacEmissionCriteria.CheckIfRecordsChanged = True Then
                        Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Save Changes")
                            Case MsgBoxResult.Yes
                                GlobalForms.FDEFacEmissionCriteria.SaveEMISSIONData()
                            Case MsgBoxResult.No
                                Exit Sub
                        End Select
                    End If
                ' Any other LastForm value ends here with no prompt and no save.
                Case Else
                    'do nothing
            End Select
        Catch ex As Exception
            ' ex.ToString gives the exception type, message and stack trace. The error is not
            ' rethrown, so the caller cannot tell that a save failed.
            MsgBox(ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Replaces whatever is in Panel2 with the passed form and fills its grid. The order matters:
    ''' CheckSave must run while the outgoing subform is still in place, before Controls.Clear
    ''' detaches it. The table load at the end is chosen from FDEFacDataEntry.FormType, not from the
    ''' passed form, so that property must already name the form being shown when LoadForm is
    ''' called.
    ''' </summary>
    Public Sub LoadForm(ByVal FormType As System.Windows.Forms.Form, ByVal DockSty As System.Windows.Forms.DockStyle) 'global function used to create instance of form to the data entry form
        CheckSave()
        ' Removes every control now in the right-hand panel. After the Add below, the panel holds
        ' exactly one hosted form.
        GlobalForms.FDEFacDataEntry.SplitContainer1.Panel2.Controls.Clear()
        Dim frm As New Form
        frm = FormType
        ' A Form must have TopLevel set to False before it can be added to another control's
        ' Controls collection; WinForms raises an ArgumentException when a top-level form is
        ' added.
        frm.TopLevel = False
        ' The dock style decides how the hosted form is laid out inside Panel2. For example,
        ' DockStyle.Fill stretches it over the whole panel.
        frm.Dock = DockSty
        ' Keeps a reference to the hosted form in shared state alongside CurrentForm.
        GlobalVariables.LForm = FormType
        GlobalForms.FDEFacDataEntry.SplitContainer1.Panel2.Controls.Add(frm)
        ' FormType here is the Form parameter, so this stores the hosted form's Name, not an
        ' enumeration value.
        CurrentForm = FormType.Name.ToString
        frm.Show()
        frm.Focus()
        ' The parameter named FormType hides the FormType enumeration inside this Sub. That is why
        ' the cases below spell it out as Global.EID.FormType. The value tested is the
        ' FDEFacDataEntry property, not the parameter.
        Select Case GlobalForms.FDEFacDataEntry.FormType
            Case Global.EID.FormType.FormType_Process
                'if form type is for Process then load appropriate form into the pnls subform
                GlobalForms.FDEFacProcess.GetPROCESSTable()
            ' Each case calls the loader of the subform that matches the form type.
            Case Global.EID.FormType.FormType_S_UP
                GlobalForms.FDEFacSUP.GetS_UPTable()
            Case Global.EID.FormType.FormType_EmissionAll
                GlobalForms.FDEFacEmissionAll.GetEMISSIONTable()
            ' The building/property form shows three tables, so all three are loaded, in the same
            ' order CheckSave saves them.
            Case Global.EID.FormType.FormType_BLDGPROP
                GlobalForms.FDEFacBLDGPROP.GetBLDGTable()
                GlobalForms.FDEFacBLDGPROP.GetPROPTable()
                GlobalForms.FDEFacBLDGPROP.GetRELEASETable()
            Case Global.EID.FormType.FormType_Emissions
                GlobalForms.FDEFacEmission.GetEMISSIONTable()
            Case Global.EID.FormType.FormType_EmissionsCriteria
                'load records from EMS into form
                GlobalForms.FDEFacEmissionCriteria.GetEMISSIONTable()
            ' Form types without a case get no table load, so their grid stays as the form itself
            ' leaves it.
            Case Else
                'do nothing
        End Select
    End Sub
    ''' <summary>
    ''' Reports whether PROCESS holds any row for the given FACID, CO, AB, DIS and YEAR. The OLE DB
    ''' provider binds each ? placeholder by position, not by name, so the AddWithValue calls must
    ''' stay in the same order as the placeholders; the names passed are only labels. Every key is
    ''' sent as a String parameter. There is no Try, so a missing database file or a failed query
    ''' raises to the caller.
    ''' </summary>
    Public Function CheckIfProcessHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        ' Each call opens and closes its own connection to the file path held in CDatabase; no
        ' connection object is shared between the functions in this module.
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' SELECT * serves only the existence test; no column of the returned rows is ever read.
        sQry = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        ' oAdptr.Connection and oDs are the same object, so the two Close calls below act on one
        ' connection, and the second has no further effect.
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        ' HasRows is True as soon as the filter matches at least one row. For example, a facility
        ' with two PROCESS rows for that YEAR gives True, and a key set with no rows gives False.
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Besides the four keys its own comment names, the query also matches DEV, PROID, POL and DIS.
    ''' True therefore means this exact device, process and pollutant combination already has an
    ''' EXCESS row.
    ''' </summary>
    Public Function CheckIfExcessExists(ByVal DEV As String, ByVal PRO As String, ByVal POL As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the EXCESS table already has an entry for the current FACID, CO, AB, YEAR
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM EXCESS WHERE DEV=? AND PROID=? AND POL=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("DEV", DEV)
        ' The PRO argument is bound to the PROID column. Position, not this label, ties it to the
        ' second placeholder, so it must stay second.
        oAdptr.Parameters.AddWithValue("PROID", PRO)
        oAdptr.Parameters.AddWithValue("POL", POL)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        ' Same open, HasRows and Close sequence as CheckIfProcessHasRecords.
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same existence test as CheckIfProcessHasRecords, run against BLDG. It is True when any
    ''' building row exists for these five keys, whatever its ID or TIER, unlike CheckIfBLDGExists
    ''' further down.
    ''' </summary>
    Public Function CheckIfBLDGHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the BUILDING table already has an entry for the current FACID, CO, AB, YEAR - used by frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' The five placeholders run FACID, CO, AB, DIS, YEAR, matching the order of the
        ' AddWithValue calls.
        sQry = "SELECT * FROM BLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when any PROP row exists for the five keys, whatever its ID; CheckIfPROPExists narrows
    ''' the test to one ID.
    ''' </summary>
    Public Function CheckIfPROPHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the PROP (Property) table already has an entry for the current FACID, CO, AB, YEAR -  used by frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' Same five positional keys as the other whole-facility checks.
        sQry = "SELECT * FROM PROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when any DEVICE row exists for the five keys; CheckIfDEVICEExists narrows the test to
    ''' one DEV.
    ''' </summary>
    Public Function CheckIfDeviceHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the DEVICE table already has an entry for the current FACID, CO, AB, YEAR - used in frmDataentryEMISSION and frmDataEntryEMISSIONcriteria
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' The placeholder order matches the parameter order added below.
        sQry = "SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' The release records are read from the STACK table, so this answers whether any STACK row
    ''' exists for the five keys.
    ''' </summary>
    Public Function CheckIfReleaseHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the STACK table already has an entry for the current FACID, CO, AB, YEAR - used in frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' No STK filter, so any stack for the facility and year counts.
        sQry = "SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when any S_UP row exists for the five keys, whatever its POL; CheckIfSUPExists narrows
    ''' the test to one pollutant.
    ''' </summary>
    Public Function CheckIfSUPHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the S_UP table already has an entry for the current FACID, CO, AB, YEAR - used by frmDataEntrySUP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM S_UP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' This test ignores TempCategory. It is True whenever the Toxics or Criteria variants below
    ''' would be, and also when only rows of some other category exist.
    ''' </summary>
    Public Function CheckIfEmissionHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the EMISSION table already has an entry for the current FACID, CO, AB, YEAR - used in frmDataEntryEMISSIONall
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' An empty FACID returns False at once, without opening the database. The category filter is
    ''' the literal 'Toxics' in the SQL text, so only five placeholders are bound, and a row counts
    ''' only when its stored TempCategory equals that text.
    ''' </summary>
    Public Function CheckIfEmissionToxicsHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the EMISSION table already has an entry for the current FACID, CO, AB, YEAR, TempCategory of Toxics - used in frmDataEntryEMISSIONtoxics
        If FACID <> "" Then
            Dim oAdptr As OleDb.OleDbCommand
            Dim oDs As OleDb.OleDbConnection
            oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim sQry As String
            oAdptr = New OleDb.OleDbCommand
            ' Only POL is selected, because the result is used for HasRows and nothing else.
            sQry = "SELECT EMISSION.POL " _
                    & "FROM EMISSION " _
                    & "WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=? AND EMISSION.TempCategory='Toxics'"
            oAdptr.CommandText = sQry
            oAdptr.Parameters.AddWithValue("FACID", FACID)
            oAdptr.Parameters.AddWithValue("CO", CO)
            oAdptr.Parameters.AddWithValue("AB", AB)
            oAdptr.Parameters.AddWithValue("DIS", DIS)
            oAdptr.Parameters.AddWithValue("YEAR", YEAR)
            oAdptr.Connection = oDs
            oAdptr.Connection.Open()
            ' A True here says at least one toxic pollutant row exists; it does not say which one.
            If oAdptr.ExecuteReader.HasRows = True Then
                oAdptr.Connection.Close()
                oDs.Close()
                Return True
            Else
                oAdptr.Connection.Close()
                oDs.Close()
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same as the Toxics check with the literal 'Criteria'. An empty FACID again returns False
    ''' without a query.
    ''' </summary>
    Public Function CheckIfEmissionCriteriaHasRecords(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the EMISSION table already has an entry for the current FACID, CO, AB, YEAR, TempCategory of Criteria - used in frmDataEntryEMISSIONcriteria
        If FACID <> "" Then
            Dim oAdptr As OleDb.OleDbCommand
            Dim oDs As OleDb.OleDbConnection
            oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim sQry As String
            oAdptr = New OleDb.OleDbCommand
            sQry = "SELECT EMISSION.POL " _
                    & "FROM EMISSION " _
                    & "WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=? AND EMISSION.DIS=? AND EMISSION.YEAR=? AND EMISSION.TempCategory='Criteria'"
            oAdptr.CommandText = sQry
            oAdptr.Parameters.AddWithValue("FACID", FACID)
            oAdptr.Parameters.AddWithValue("CO", CO)
            oAdptr.Parameters.AddWithValue("AB", AB)
            oAdptr.Parameters.AddWithValue("DIS", DIS)
            oAdptr.Parameters.AddWithValue("YEAR", YEAR)
            oAdptr.Connection = oDs
            oAdptr.Connection.Open()
            ' True when at least one Criteria row exists for the five keys.
            If oAdptr.ExecuteReader.HasRows = True Then
                oAdptr.Connection.Close()
                oDs.Close()
                Return True
            Else
                oAdptr.Connection.Close()
                oDs.Close()
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same existence test against FACILITY. It is True when a facility row already exists for this
    ''' FACID in that CO, AB, DIS and YEAR.
    ''' </summary>
    Public Function CheckIfFACExists(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the FACILITY table already has an entry for the current  FACID, CO, AB, YEAR
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' The five placeholders line up with the five AddWithValue calls below, in order.
        sQry = "SELECT * FROM FACILITY WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds DEV in front of the five facility keys. DEV is the first placeholder, so it is added
    ''' first.
    ''' </summary>
    Public Function CheckIfDEVICEExists(ByVal DEV As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed DEVID already has an entry for the current FACID, CO, AB, YEAR in the DEVICE table - used in frmDataEntryEMISSION and frmDataEntryEMISSIONcriteria
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' True only when this DEV is already recorded for the same facility and year.
        sQry = "SELECT * FROM DEVICE WHERE DEV=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("DEV", DEV)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds DEV and PROID in front of the five facility keys. True only when that device and
    ''' process pair already has a PROCESS row.
    ''' </summary>
    Public Function CheckIfProcessExists(ByVal DEV As String, ByVal PRO As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed DEVID/PROID already has an entry for the current FACID, CO, AB, YEAR in the PROCESS table  - used in frmDataEntryEMISSION and frmDataEntryEMISSIONcriteria
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' Placeholder order is DEV, PROID, FACID, CO, AB, DIS, YEAR, matching the parameter order
        ' below.
        sQry = "SELECT * FROM PROCESS WHERE DEV=? AND PROID=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("DEV", DEV)
        oAdptr.Parameters.AddWithValue("PROID", PRO)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds DEV, PROID and POL in front of the five facility keys. True only when that exact
    ''' device, process and pollutant combination already has an EMISSION row for the facility and
    ''' year.
    ''' </summary>
    Public Function CheckIfEMSExists(ByVal DEV As String, ByVal PRO As String, ByVal POL As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed DEVID/PROID/POLID already has an entry for the current FACID, CO, AB, YEAR in the EMISSION table  - used in frmDataEntryEMISSION
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' Eight placeholders; the eight AddWithValue calls below follow the same order.
        sQry = "SELECT * FROM EMISSION WHERE DEV=? AND PROID=? AND POL=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("DEV", DEV)
        oAdptr.Parameters.AddWithValue("PROID", PRO)
        oAdptr.Parameters.AddWithValue("POL", POL)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' The RLSID argument is matched against the STK column of STACK, so a release ID is looked up
    ''' as a stack number.
    ''' </summary>
    Public Function CheckIfReleaseExists(ByVal RLSID As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed RLSID already has an entry for the current FACID, CO, AB, YEAR in the STACK table   - used in frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM STACK WHERE STK=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        ' STK is the first placeholder, so RLSID is added first.
        oAdptr.Parameters.AddWithValue("STK", RLSID)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds POL in front of the five facility keys. True only when that pollutant already has an
    ''' S_UP row for the facility and year.
    ''' </summary>
    Public Function CheckIfSUPExists(ByVal POL As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed POLID already has an entry for the current FACID, CO, AB, YEAR in the S_UP table   - used in frmDataEntrySUP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM S_UP WHERE POL=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("POL", POL)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Both ID and TIER must match, so the same ID on another TIER gives False.
    ''' </summary>
    Public Function CheckIfBLDGExists(ByVal ID As String, ByVal TIER As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed ID and TIER  already has an entry for the current FACID, CO, AB, YEAR in the BLDG table   - used in frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' Seven placeholders, bound in the order ID, TIER, FACID, CO, AB, DIS, YEAR.
        sQry = "SELECT * FROM BLDG WHERE ID=? AND TIER=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("ID", ID)
        oAdptr.Parameters.AddWithValue("TIER", TIER)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds ID in front of the five facility keys. True only when a PROP row with that ID exists
    ''' for the facility and year.
    ''' </summary>
    Public Function CheckIfPROPExists(ByVal ID As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        'checks if the passed ID (not the actual ID from PROP table, but it the DEVID/PROID/POLID PK value translated to an ID number) already has an entry for the current FACID, CO, AB, YEAR in the PROP table   - used in frmDataEntryBLDGPROP
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        sQry = "SELECT * FROM PROP WHERE ID=? AND FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("ID", ID)
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads POLN for one POL from the POLLUTANT table in the CCEIDARSUtilityTables database, not
    ''' from CDatabase. When no row matches, ExecuteScalar returns Nothing and result.ToString
    ''' throws, which the Catch turns into "UNKNOWN POLLUTANT". A DBNull name converts to an empty
    ''' string and takes the Else branch. Callers cannot tell a bad id, a missing row and a database
    ''' error apart, because all three give the same text.
    ''' </summary>
    Public Function GetPollutantName(ByVal POL As String) As String
        'gets the name of the pollutan provide the POLID ignoring if it is a name change or not, et al, this name will show up in the reports and the datagrids forms
        Try
            ' Empty or non-numeric input never reaches the database; for example, "12A" fails
            ' IsNumeric and returns "UNKNOWN POLLUTANT". A Nothing POL compares equal to "" in VB
            ' string comparison, so it also takes the Else branch.
            If POL <> "" And IsNumeric(POL) Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT POLN FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                ' ExecuteScalar returns the first column of the first row: Nothing when no row
                ' matches, or DBNull when the field is empty.
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sNum As String = result.ToString
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the name in the POLLUTANT table is an empty field, highly unlikely
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Same lookup pattern as GetPollutantName, but it reads POL_TYPE. The fallback is still the
    ''' text "UNKNOWN POLLUTANT", so code that compares the result against real type codes must
    ''' expect that string too.
    ''' </summary>
    Public Function GetPollutantType(ByVal POL As String) As String
        'gets the pollutant type provide the POLID
        Try
            ' A non-numeric or empty POL returns the fallback without opening the database.
            If POL <> "" And IsNumeric(POL) Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT POL_TYPE FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                Dim sNum As String = result.ToString
                oDs.Close()
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the type in the POLLUTANT table is an empty field
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Runs the same POLN query with the same checks as GetPollutantName, so it returns the same
    ''' text for any input.
    ''' </summary>
    Public Function GetPollutantNameUD(ByVal POL As String) As String
        'gets the name of the pollutan provide the POLID ignoring if it is a name change or not, et al, this name will show up in the reports and the datagrids forms - used in frmDataEntryEMISSION
        Try
            ' Empty or non-numeric POL goes straight to the fallback.
            If POL <> "" And IsNumeric(POL) Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT POLN FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sNum As String = result.ToString
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the name in the POLLUTANT table is an empty field
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Identical steps and results to GetPollutantName; only the entry point differs.
    ''' </summary>
    Public Function GetPollutantNameCriteria(ByVal POL As String) As String
        'gets the name of the pollutan provide the POLID ignoring if it is a name change or not, et al, this name will show up in the reports and the datagrids forms   - used in frmDataEntryEMISSIONcriteria
        Try
            If POL <> "" And IsNumeric(POL) Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT POLN FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sNum As String = result.ToString
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the name in the POLLUTANT table is an empty field
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Identical steps and results to GetPollutantName; only the entry point differs.
    ''' </summary>
    Public Function GetPollutantNameToxics(ByVal POL As String) As String
        'gets the name of the pollutan provide the POLID ignoring if it is a name change or not, et al, this name will show up in the reports and the datagrids forms  - used in frmDataEntryEMISSIONtoxics
        Try
            If POL <> "" And IsNumeric(POL) Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT POLN FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sNum As String = result.ToString
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the name in the POLLUTANT table is an empty field
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Unlike the name lookups, this one skips the IsNumeric test, so any non-empty POL is sent to
    ''' the query. A non-numeric POL either matches no row or makes the query fail, and both end in
    ''' "UNKNOWN POLLUTANT".
    ''' </summary>
    Public Function GetPollutantABBREVName(ByVal POL As String) As String
        'gets the ABBREV name of the pollutan provide the POLID
        Try
            If POL <> "" Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                ' Reads the POLABBREV column; an empty field takes the Else branch below.
                Dim sQry As String = "SELECT POLABBREV FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sNum As String = result.ToString
                If sNum <> "" Then
                    Return sNum
                Else
                    Return "UNKNOWN POLLUTANT"
                    'the name in the POLLUTANT table is an empty field
                End If
            Else
                Return "UNKNOWN POLLUTANT"
                'an invalid pollutant id was passed
            End If
        Catch ex As Exception
            Return "UNKNOWN POLLUTANT"
        End Try
    End Function
    ''' <summary>
    ''' Maps TOXAPPEN to one of three labels. "CRIT" gives "Criteria", "G" gives "GHG", and every
    ''' other stored value, including an empty or DBNull field, gives "Toxics". An empty POL, a POL
    ''' with no row (Nothing.ToString throws) or a database error all return an empty string, which
    ''' is distinct from the three labels.
    ''' </summary>
    Public Function GetPollutantCategory(ByVal POL As String) As String
        'gets the category of the pollutan provide the POLID ignoring if it is a name change or not, et al, this name will show up in the reports and the datagrids forms
        Try
            If POL <> "" Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                Dim sQry As String = "SELECT TOXAPPEN FROM POLLUTANT WHERE POL=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                oDs.Close()
                Dim sCat As String = result.ToString
                ' The codes are compared as whole strings, so a value with a trailing space such
                ' as "CRIT " does not match and falls through to "Toxics". "Criteria" and "Toxics"
                ' are the same texts that the TempCategory filters in the emission record checks
                ' above look for.
                If sCat = "CRIT" Then
                    Return "Criteria"
                ElseIf sCat = "G" Then
                    Return "GHG"
                Else
                    Return "Toxics"
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads REIC for the SIC and SCC pair from CATEGORY in the utility tables database, and
    ''' returns it as a whole-number string or "N/A". The value passes through CLng, so leading
    ''' zeros are dropped: a stored "0045" comes back as "45", and a stored 0 becomes "N/A". An
    ''' empty field gives CLng(""), which throws, and a missing row makes value Nothing, so ToString
    ''' throws; both land in the Catch and return "N/A".
    ''' </summary>
    Function GetREIC(ByVal SIC As String, ByVal SCC As String) As String
        'looks up the REIC for the passed SIC and SCC in the CATEGORY table
        Try
            ' Both codes must be non-empty; an empty SIC or an empty SCC returns "N/A" without a
            ' query.
            If SIC <> "" And SCC <> "" Then
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                Dim oDs As System.Data.OleDb.OleDbConnection
                Dim sQry As String
                ' Starts at 0, but is overwritten by CLng before the test below on every path that
                ' reaches it.
                Dim result As Long = 0
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                oAdptr = New OleDb.OleDbCommand
                sQry = "SELECT REIC FROM CATEGORY WHERE SIC=? AND SCC=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("SIC", SIC)
                oAdptr.Parameters.AddWithValue("SCC", SCC)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim value = oAdptr.ExecuteScalar
                oDs.Close()
                ' CLng rounds a fractional value, sending halves to the even neighbour: 12.5 gives
                ' 12 and 13.5 gives 14. A non-numeric text makes CLng throw and ends in "N/A".
                result = CLng(value.ToString)
                If result = 0 Then
                    Return "N/A"
                Else
                    Return result.ToString
                End If
            Else
                Return "N/A"
            End If
        Catch ex As Exception
            Return "N/A"
        End Try
    End Function
    ''' <summary>
    ''' Same steps as GetREIC but reads the EIC column, with the same "N/A" results for empty input,
    ''' zero, an empty field, a missing row and errors.
    ''' </summary>
    Public Function GetEIC(ByVal SIC As String, ByVal SCC As String) As String
        'looks up the EIC for the passed SIC and SCC in the CATEGORY table
        Try
            If SIC <> "" And SCC <> "" Then
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                Dim oDs As System.Data.OleDb.OleDbConnection
                Dim sQry As String
                Dim result As Long = 0
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                oAdptr = New OleDb.OleDbCommand
                sQry = "SELECT EIC FROM CATEGORY WHERE SIC=? AND SCC=?"
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("SIC", SIC)
                oAdptr.Parameters.AddWithValue("SCC", SCC)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim value = oAdptr.ExecuteScalar
                oDs.Close()
                ' As in GetREIC, leading zeros are lost and fractions are rounded, so "0071" is
                ' returned as "71".
                result = CLng(value.ToString)
                If result = 0 Then
                    Return "N/A"
                Else
                    Return result.ToString
                End If
            Else
                Return "N/A"
            End If
        Catch ex As Exception
            Return "N/A"
        End Try
    End Function
    ''' <summary>
    ''' Returns the PR field of the matching PROCESS row as text, unchanged. An empty DEV or PROID
    ''' returns "0" without a query. A missing row makes result Nothing, ToString throws, and the
    ''' Catch returns "0". An empty PR field converts to "" and is returned as an empty string, not
    ''' "0". When several rows match, ExecuteScalar takes the first one the provider returns.
    ''' </summary>
    Public Function GetPROCESSRATE(ByVal DEV As String, ByVal PROID As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String
        'gets the process rate from the PROCESS table for the passed device/process, et al
        Try
            If DEV <> "" And PROID <> "" Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                ' Here the facility keys come first and DEV, PROID last, unlike the Exists checks;
                ' the AddWithValue calls below follow this same order.
                Dim sQry As String = ("SELECT PR FROM PROCESS " _
                                   & "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?" &
                                   " AND DEV=? AND PROID=?")
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("FACID", FACID)
                oAdptr.Parameters.AddWithValue("CO", CO)
                oAdptr.Parameters.AddWithValue("AB", AB)
                oAdptr.Parameters.AddWithValue("DIS", DIS)
                oAdptr.Parameters.AddWithValue("YEAR", YEAR)
                oAdptr.Parameters.AddWithValue("DEV", DEV)
                oAdptr.Parameters.AddWithValue("PROID", PROID)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                Dim sNum As String = result.ToString
                oDs.Close()
                Return sNum
            Else
                Return "0"
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as GetPROCESSRATE but reads SCC, and every fallback is an empty string rather
    ''' than "0". An empty DEV or PROID, a missing row, an empty field and a database error all look
    ''' the same to the caller.
    ''' </summary>
    Public Function GetPROCESSSCC(ByVal DEV As String, ByVal PROID As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String
        'gets the process SCC from the PROCESS table for the passed device/process, et al
        Try
            If DEV <> "" And PROID <> "" Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                ' Placeholder order is FACID, CO, AB, DIS, YEAR, DEV, PROID, and it must stay in
                ' step with the parameters below.
                Dim sQry As String = ("SELECT SCC FROM PROCESS " _
                                   & "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?" &
                                   " AND DEV=? AND PROID=?")
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("FACID", FACID)
                oAdptr.Parameters.AddWithValue("CO", CO)
                oAdptr.Parameters.AddWithValue("AB", AB)
                oAdptr.Parameters.AddWithValue("DIS", DIS)
                oAdptr.Parameters.AddWithValue("YEAR", YEAR)
                oAdptr.Parameters.AddWithValue("DEV", DEV)
                oAdptr.Parameters.AddWithValue("PROID", PROID)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim result = oAdptr.ExecuteScalar
                Dim sNum As String = result.ToString
                oDs.Close()
                Return sNum
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reports whether any EMISSION row for the five facility keys carries this POL. DEV and PROID
    ''' are accepted but take no part in the query, so a pollutant recorded under any device or
    ''' process counts. CheckIfEMSExists is the variant that also matches DEV and PROID. There is no
    ''' Try, so connection or query errors reach the caller.
    ''' </summary>
    Public Function CheckIfEmissionPOLEXISTS(ByVal DEV As String, ByVal PROID As String, ByVal POL As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Boolean
        Dim oAdptr As System.Data.OleDb.OleDbCommand
        Dim oDs As System.Data.OleDb.OleDbConnection
        oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim sQry As String
        oAdptr = New OleDb.OleDbCommand
        ' Six placeholders, ending with POL, bound by the six AddWithValue calls below in the same
        ' order.
        sQry = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND POL=?"
        oAdptr.CommandText = sQry
        oAdptr.Parameters.AddWithValue("FACID", FACID)
        oAdptr.Parameters.AddWithValue("CO", CO)
        oAdptr.Parameters.AddWithValue("AB", AB)
        oAdptr.Parameters.AddWithValue("DIS", DIS)
        oAdptr.Parameters.AddWithValue("YEAR", YEAR)
        oAdptr.Parameters.AddWithValue("POL", POL)
        oAdptr.Connection = oDs
        oAdptr.Connection.Open()
        If oAdptr.ExecuteReader.HasRows = True Then
            oAdptr.Connection.Close()
            oDs.Close()
            Return True
        Else
            oAdptr.Connection.Close()
            oDs.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the EMS value of the EMISSION row matching all eight keys, as a Single. If DEV or
    ''' PROID is empty, the If is skipped and the function ends without a Return, so VB returns the
    ''' Single default of 0. A missing row gives Nothing, which CSng converts to 0. An empty EMS
    ''' field is DBNull, so CSng throws and the Catch returns 0. A result of 0 can therefore mean no
    ''' value as well as a stored zero.
    ''' </summary>
    Public Function GetPOLEMS(ByVal DEV As String, ByVal PROID As String, ByVal POL As String, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As Single
        Try
            Dim result As Single = 0
            If DEV <> "" And PROID <> "" Then
                Dim oDs As System.Data.OleDb.OleDbConnection
                oDs = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
                Dim oAdptr As System.Data.OleDb.OleDbCommand
                oAdptr = New OleDb.OleDbCommand
                ' The eight placeholders run FACID, CO, AB, DIS, YEAR, DEV, PROID, POL, and the
                ' parameters below are added in exactly that order.
                Dim sQry As String = ("SELECT EMS FROM EMISSION " _
                                   & "WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?" &
                                   " AND DEV=? AND PROID=? AND POL=?")
                oAdptr.CommandText = sQry
                oAdptr.Parameters.AddWithValue("FACID", FACID)
                oAdptr.Parameters.AddWithValue("CO", CO)
                oAdptr.Parameters.AddWithValue("AB", AB)
                oAdptr.Parameters.AddWithValue("DIS", DIS)
                oAdptr.Parameters.AddWithValue("YEAR", YEAR)
                oAdptr.Parameters.AddWithValue("DEV", DEV)
                oAdptr.Parameters.AddWithValue("PROID", PROID)
                oAdptr.Parameters.AddWithValue("POL", POL)
                oAdptr.Connection = oDs
                oAdptr.Connection.Open()
                Dim value = oAdptr.ExecuteScalar
                oDs.Close()
                ' Whatever numeric type EMS has, the value is narrowed to Single here, which keeps
                ' about seven significant digits; a stored 3.25 comes back as 3.25.
                result = CSng(value)
                ' Both branches return the same number: a zero result returns the literal 0, and
                ' any other value is returned as read.
                If result = 0 Then
                    Return 0
                Else
                    Return result
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Module
