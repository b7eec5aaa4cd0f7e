' Runs a staged import into the Jet database at CDatabase and keeps a running log of it in
' RichTextBox1. The Import click first copies risk columns from tempRSK onto matching tempFACILITY
' rows. It then calls the Update…Records routines on the temporary tables and one Save…Data method
' per permanent table. Last, it refreshes facility, areawide and receptor information from the
' database. Each Save method opens its own connection and, in one transaction, deletes the
' permanent rows whose key matches a temp row and then appends the temp rows. The started and
' cancelPressed fields are shared by the Import and Cancel handlers, and a cancel takes effect
' only at fixed checkpoints.
Imports System.Data.OleDb

Public Class ValidationLog

    ''' <summary>
    ''' Set by Cancel while an import is running and cleared by each Import click. It is read at
    ''' the checkpoints in btnImport_Click and inside the tempRSK loop, so it never stops a step
    ''' that is already running.
    ''' </summary>
    Private cancelPressed As Boolean

    ''' <summary>
    ''' Set at the start of an Import click and cleared only when that click reaches the end without
    ''' an exception. btnCancel_Click reads it to choose between closing the form and setting
    ''' cancelPressed.
    ''' </summary>
    Private started As Boolean


    ''' <summary>
    ''' Runs every step in a fixed order: risk fields, temporary-table updates, permanent-table
    ''' saves, then information refresh. The bar range is 0 to 130, and ProgressUpdate is called
    ''' with 10, 20 and so on up to 130, thirteen values in all. At 70, the first save step, the bar
    ''' is at about 54 percent. An exception from any step skips all later steps and is reported by
    ''' the Catch block.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnImport.Click
        ' Show and the Finally block act on this locally created form. The caption, bar range and
        ' label below are set through GlobalForms.GProgress.
        Dim GProgress As New ProgressBar
        ' From here on, Cancel requests a stop instead of closing the form, and a flag left over
        ' from an earlier run is cleared.
        btnCancel.Visible = True
        started = True
        cancelPressed = False
        Try
            GProgress.Show()
            GlobalForms.GProgress.Text = "Importing Status"
            ' 130 is the value of the final ProgressUpdate call below.
            GlobalForms.GProgress.ProgressBar1.Maximum = 130
            GlobalForms.GProgress.ProgressBar1.Minimum = 0
            GlobalForms.GProgress.ProgressBar1.Value = 0
            GlobalForms.GProgress.Label1.Text = _
            "Appending RSK fields to tempFACILITY table..."
            GProgress.Refresh()
            '
            'AppendRiskFields
            '
            Call AppendRiskFields()
            '
            'UpdateBLDGRecords
            '
            Call ProgressUpdate(10, "Populating fields in temporary tables...")
            ' AppendRiskFields has already run. If it saw a cancel it returned without raising an
            ' error, so control still reaches these updates. The cancel is then acted on at the
            ' first check after UpdateDEVICERecords.
            Call UpdateBLDGRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempBLDG table finished." & vbCrLf & vbCrLf

            Call UpdateBLDGPNTSRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update temBLDGPNTS table finished." & vbCrLf & vbCrLf
            '
            'UpdateDEVICERecords
            '
            Call ProgressUpdate(20, "Populating fields in temporary tables...")
            Call UpdateDEVICERecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempDEVICE table finished." & vbCrLf & vbCrLf
            ' This is the first of six checkpoints in this handler. Each one shows a message and
            ' leaves the sub, which skips every later step. Work done by earlier steps is left as
            ' it is.
            If cancelPressed = True Then
                MsgBox("Validation canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If
            '
            'UpdateEMSRecords
            '
            Call UpdateEMSRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempEMISSION table finished." & vbCrLf & vbCrLf

            '
            'UpdateEXCESSRecords
            '
            Call ProgressUpdate(30, "Populating fields in temporary tables...")
            Call UpdateEXCESSRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempEXCESS table finished." & vbCrLf & vbCrLf
            '
            'UpdateFACILITYRecords
            '
            Call UpdateFACILITYRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempFACILITY table finished." & vbCrLf & vbCrLf
            If cancelPressed = True Then
                MsgBox("Validation canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If
            '
            'UpdatePROCESSRecords
            '
            Call ProgressUpdate(40, "Populating fields in temporary tables...")
            Call UpdatePROCESSRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempPROCESS table finished." & vbCrLf & vbCrLf

            Call UpdatePROPRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempPROP tablesfinished." & vbCrLf & vbCrLf
            '
            'UpdatePROPPNTSRecords
            '
            Call ProgressUpdate(50, "Populating fields in temporary tables...")
            Call UpdatePROPPNTSRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempPROPPNTS table finished." & vbCrLf & vbCrLf
            If cancelPressed = True Then
                MsgBox("Validation canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If

            Call UpdateRECEPRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempRECEP table finished." & vbCrLf & vbCrLf
            '
            'UpdateRELEASERecords
            '
            Call ProgressUpdate(60, "Populating fields in temporary tables...")
            Call UpdateRELEASERecords(CDatabase, True)
            ' UpdateRELEASERecords is logged as the tempSTACK update. TempSTACK is the table
            ' SaveReleaseData later copies into STACK.
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempSTACK table finished." & vbCrLf & vbCrLf

            Call UpdateS_UPRecords(CDatabase, True)
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update tempS_UP table finished." & vbCrLf
            RichTextBox1.Text = RichTextBox1.Text & _
            "Update temporary tables finished successfully." & vbCrLf & vbCrLf

            ' Moves the caret to the end of the log text.
            RichTextBox1.SelectionStart = RichTextBox1.Text.Length

            ' From here on, each Save call commits its own transaction. A cancel or an exception
            ' partway through therefore leaves the permanent tables saved so far with their new
            ' rows, while the remaining tables keep their old ones.
            Call ProgressUpdate(70, "Importing data to permanent tables...")
            Call SaveFacData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to FACILITY table finished." & vbCrLf & vbCrLf

            Call SaveReleaseData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to STACK table finished." & vbCrLf & vbCrLf

            Call ProgressUpdate(80, "Importing data to permanent tables...")
            Call SaveDeviceData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to DEVICE table finished." & vbCrLf & vbCrLf
            ' By this checkpoint FACILITY, STACK and DEVICE have already been committed, so
            ' leaving here does not undo them.
            If cancelPressed = True Then
                MsgBox("Importing canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If

            Call SaveProcessData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to PROCESS table finished." & vbCrLf & vbCrLf

            Call ProgressUpdate(90, "Importing data to permanent tables...")
            Call SaveEmissionData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to EMISSION table finished." & vbCrLf & vbCrLf

            Call SaveExcessData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to EXCESS table finished." & vbCrLf & vbCrLf
            If cancelPressed = True Then
                MsgBox("Importing canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If

            Call ProgressUpdate(100, "Importing data to permanent tables...")
            Call SaveSUPData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to S_UP table finished." & vbCrLf & vbCrLf

            Call SaveBLDGData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to BLDG table finished." & vbCrLf & vbCrLf

            Call ProgressUpdate(110, "Importing data to permanent tables...")
            Call SaveBLDGPntsData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to BLDGPNTS table finished." & vbCrLf & vbCrLf
            ' Nine of the twelve permanent tables are committed at this last checkpoint. PROP,
            ' PROPPNTS and RECEP below are saved with no further cancel check.
            If cancelPressed = True Then
                MsgBox("Importing canceled by user.", _
                MsgBoxStyle.Information)
                Exit Sub
            End If

            RichTextBox1.SelectionStart = RichTextBox1.Text.Length

            Call SavePROPData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to PROP table finished." & vbCrLf & vbCrLf

            Call ProgressUpdate(120, "Importing data to permanent tables...")
            Call SavePROPPntsData()
            RichTextBox1.Text = RichTextBox1.Text & _
            "Import to PROPPNTS table finished." & vbCrLf & vbCrLf

            Call SaveRECEPData()

            RichTextBox1.Text = RichTextBox1.Text & _
                          "Import to RECEP table finished." & vbCrLf

            RichTextBox1.Text = RichTextBox1.Text & _
                          "Import to permanant tables finished." & vbCrLf & vbCrLf
            ' cancelPressed is not read again after this point, so Cancel is hidden before the
            ' refresh calls.
            btnCancel.Visible = False
            RichTextBox1.SelectionStart = RichTextBox1.Text.Length

            ' These three calls run only after all twelve saves have committed, so they read the
            ' permanent tables with the imported rows in place.
            Call UpdateGetFacilityDataInfoFromDatabase()
            Call UpdateGetAreawideDataInfoFromDatabase()
            Call UpdateGetReceptorDataInfoFromDatabase()

            Call ProgressUpdate(130, "Importing finished.")

            ' This closes the global progress form; the Finally block closes the local one.
            GlobalForms.GProgress.Close()

            MsgBox("Import from transaction file completed successfully.", _
            MsgBoxStyle.Information, "Finished")
            ' Hiding Import means the same transaction data cannot be imported a second time from
            ' this form. Clearing started makes Cancel close the form again.
            btnImport.Visible = False
            started = False

        Catch ex As Exception
            ' ex.ToString includes the exception type and stack trace. A failure inside
            ' AppendRiskFields has already shown its own message before being rethrown, so two
            ' message boxes appear for it. Exit Sub still runs the Finally block.
            MsgBox("Importing transaction file failed: " + ex.ToString, _
             MsgBoxStyle.OkOnly)
            Exit Sub
        Finally
            ' Runs after success, a checkpoint exit or a failure alike.
            GProgress.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Copies every tempRSK column except the skipped ones onto each tempFACILITY row with the same
    ''' FACID, CO, AB and DIS, then writes the changed rows back with one adapter Update. tempRSK is
    ''' streamed through a reader, while tempFACILITY is loaded whole into a DataTable. Each reader
    ''' row is compared with every table row, so the work grows as the product of the two row
    ''' counts. When several tempRSK rows match one facility row, the last one read wins. A tempRSK
    ''' row with no match changes nothing. Failures are shown here and rethrown to btnImport_Click.
    ''' </summary>
    Private Sub AppendRiskFields()
        Dim connetionString As String
        Dim tempConnection As OleDbConnection = Nothing
        Dim dbCommand As OleDbCommand
        Dim TransDataAdapter As OleDbDataAdapter
        Dim dataReader As OleDbDataReader
        Dim dbCommandTrans As String
        Dim valueString As String
        Dim col1 As Integer
        Dim TransDatacommandBuilder As OleDbCommandBuilder
        Dim TransData As DataTable
        Dim x As Integer
        Try
            connetionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
             CDatabase
            tempConnection = New OleDbConnection(connetionString)
            dbCommand = New OleDb.OleDbCommand
            dbCommand.Connection = tempConnection
            tempConnection.Open()

            dbCommandTrans = "Select * From tempRSK"
            dbCommand.CommandText = dbCommandTrans
            ' The reader stays open on this connection while the adapter below fills from the same
            ' connection.
            dataReader = dbCommand.ExecuteReader()
            dbCommandTrans = "SELECT * FROM tempFACILITY"

            TransDataAdapter = _
                New OleDbDataAdapter(dbCommandTrans, tempConnection)
            TransData = _
                New DataTable

            ' Fill uses the connection already opened above. The loaded rows start unchanged, so
            ' only rows edited in the loop are sent back by Update.
            TransDataAdapter.Fill(TransData)

            While dataReader.Read

                ' A cancel here returns before Update, so nothing is written to tempFACILITY. No
                ' error reaches the caller, which goes on to its next step.
                If cancelPressed = True Then
                    MsgBox("Validation canceled by user.", _
                    MsgBoxStyle.Information)
                    dataReader.Close()
                    Exit Sub
                End If

                ' Every facility row is checked, not just the first match, so duplicate key rows
                ' in tempFACILITY all receive the same values.
                For x = 0 To TransData.Rows.Count - 1

                    ' All four keys must be equal. For a tempRSK row with FACID 12 and CO 19, a
                    ' tempFACILITY row with FACID 12, CO 19 and the same AB is still skipped if
                    ' only its DIS differs. And is used rather than AndAlso, so all four
                    ' comparisons are evaluated for each row.
                    If dataReader("FACID") = TransData.Rows(x).Item("FACID") _
                        And dataReader("CO") = TransData.Rows(x).Item("CO") _
                        And dataReader("AB") = TransData.Rows(x).Item("AB") _
                        And dataReader("DIS") = TransData.Rows(x).Item("DIS") Then


                        TransData.Rows(x).BeginEdit()

                        ' Columns are matched by name. Every tempRSK column not skipped below must
                        ' also exist in tempFACILITY; otherwise Item throws, and the append fails
                        ' before anything is written back.
                        For col1 = 0 To dataReader.FieldCount - 1
                            valueString = dataReader.GetName(col1)
                            Select Case valueString
                                ' The empty cases skip TDATE, OPERATOR, ACTION, TRANS_ID and the
                                ' four match keys. The keys used for matching, and tempFACILITY's
                                ' own values in those columns, are never overwritten.
                                Case "TDATE"
                                Case "OPERATOR"
                                Case "ACTION"
                                Case "CO"
                                Case "FACID"
                                Case "AB"
                                Case "DIS"
                                Case "TRANS_ID"
                                Case Else
                                    TransData.Rows(x).Item(valueString) = _
                                        dataReader(valueString)
                            End Select
                        Next col1
                        ' EndEdit commits the proposed values and marks the row Modified, which is
                        ' what Update looks for.
                        TransData.Rows(x).EndEdit()
                    End If
                Next x
            End While

            ' The builder derives the UPDATE statement from the adapter's SELECT. It needs
            ' tempFACILITY to return a primary key or unique column to build the WHERE clause.
            TransDatacommandBuilder = _
                New OleDbCommandBuilder(TransDataAdapter)

            ' Brackets around generated column names let names that clash with reserved words or
            ' contain spaces still work in the UPDATE.
            TransDatacommandBuilder.QuotePrefix = "["
            TransDatacommandBuilder.QuoteSuffix = "]"

            TransDataAdapter.UpdateCommand = _
                TransDatacommandBuilder.GetUpdateCommand
            ' Sends one UPDATE per row marked Modified; rows not touched in the loop are not sent.
            TransDataAdapter.Update(TransData)

            dataReader.Close()
            RichTextBox1.Text = RichTextBox1.Text & _
             "Append Risk fields to tempFACILITY table finished." & vbCrLf & vbCrLf

        Catch ex As Exception
            MsgBox("Appending Risk fields to tempFACILITY tables failed: " + ex.ToString, _
             MsgBoxStyle.Critical)
            Throw
        Finally
            ' Runs on every exit, including the cancel return, so the connection opened above
            ' never stays open.
            If tempConnection IsNot Nothing Then tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the whole log to an RTF file the user picks. The dialog starts in the Outputs folder
    ''' beside the file named by ProjectPath: a ProjectPath of D:\Work\run.prj starts it in
    ''' D:\Work\Outputs.
    ''' </summary>
    Private Sub btnExportLog_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnExportLog.Click
        Dim Save As SaveFileDialog

        Save = New SaveFileDialog()
        Save.Filter = "Validate Log (*.rtf)|*.rtf"
        Save.DefaultExt = ".rtf"
        Save.Title = "Save Log"
        Save.InitialDirectory = System.IO.Path.GetDirectoryName(ProjectPath) & "\Outputs"
        Save.RestoreDirectory = True
        Save.ShowDialog()
        ' An empty FileName, as left when the dialog is cancelled, ends here without writing
        ' anything.
        If Save.FileName = "" Then Exit Sub
        ' SaveFile with only a path writes rich text, so the log's formatting is kept.
        RichTextBox1.SaveFile(Save.FileName)
    End Sub

    ''' <summary>
    ''' The same button has two roles. Before an import starts it closes the form. During an import
    ''' it only sets the flag that the checkpoints read.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not started Then
            Me.Close()
        Else
            cancelPressed = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces receptor rows, so its key has no FACID or YEAR. A TempRECEP row replaces every
    ''' RECEP row that shares its RECID, CO, AB, DIS and RECGROUP, and RECEP rows with other keys
    ''' are kept.
    ''' </summary>
    Public Sub SaveRECEPData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        ' Open happens before the Try. If it throws, nothing is open and the exception goes
        ' straight to the caller, the same as in every Save method below.
        DbCommand.Connection.Open()

        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' Keys are compared with SQL equality, so a key column that is Null in both tables does
        ' not match. The old RECEP row then stays, and the temp row is appended beside it.
        DbCommand.CommandText = _
        "DELETE * FROM RECEP WHERE EXISTS " & _
        "(SELECT * FROM TempRECEP WHERE " & _
        "(RECEP.RECID = TempRECEP.RECID) AND " & _
        "(RECEP.CO = TempRECEP.CO) AND " & _
        "(RECEP.AB = TempRECEP.AB) AND " & _
        "(RECEP.DIS = TempRECEP.DIS) AND " & _
        "( RECEP.RECGROUP = " & _
        "TempRECEP.RECGROUP))"
        ' Both statements run in one transaction, so if the INSERT fails, closing the connection
        ' rolls the DELETE back.
        DbCommand.ExecuteNonQuery()
        ' Only the columns named in this list are copied from TempRECEP into RECEP.
        DbCommand.CommandText = _
        "INSERT INTO RECEP " & _
        "SELECT " & _
        "RECID, " & _
        "CO, " & _
        "AB, " & _
        "DIS, " & _
        "RECGROUP, " & _
        "RECNAME, " & _
        "RECTYPE, " & _
        "UTMZONE, " & _
        "COORD_SYS, " & _
        "DATUM, " & _
        "SPHEROID, " & _
        "X_USERCOORD, " & _
        "Y_USERCOORD, " & _
        "UE_NAD27, " & _
        "UN_NAD27, " & _
        "UE_NAD83, " & _
        "UN_NAD83, " & _
        "LAT_NAD83, " & _
        "LON_NAD83, " & _
        "X_TA83, " & _
        "Y_TA83, " & _
        "XWORK, " & _
        "YWORK, " & _
        "ZONEWORK, " & _
        "ELEV, " & _
        "POPRES, " & _
         "POPWORK, " & _
         "LOC_METH, " & _
         "ARB_LOC_METH, " & _
         "LON_WGS84, " & _
         "LAT_WGS84, " & _
         "UE_WGS84, " & _
         "UN_WGS84 " & _
        "FROM TEMPRECEP"
        DbCommand.ExecuteNonQuery()
        ' Committing only after both statements succeed means RECEP never shows the deleted rows
        ' without their replacements.
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces building-point rows keyed by FACID, CO, AB, DIS, YEAR, ID and POINTID. Only points
    ''' present in the temp table are deleted. If PROPPNTS holds points 1 to 6 for ID 3 and
    ''' TempPROPPNTS holds points 1 to 4, points 1 to 4 are replaced and points 5 and 6 remain.
    ''' </summary>
    Public Sub SavePROPPntsData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
        CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()

        Try
        ' The DELETE and INSERT share this transaction, so a failed INSERT leaves the deleted
        ' points in place once the connection closes.
        DbCommand.Transaction = tempConnection.BeginTransaction()
        DbCommand.CommandText = _
        "DELETE * FROM PROPPNTS WHERE EXISTS " & _
        "(SELECT * FROM TempPROPPNTS WHERE " & _
        "(PROPPNTS.FACID = TempPROPPNTS.FACID) AND " & _
 "(PROPPNTS.CO = TempPROPPNTS.CO) AND " & _
 "(PROPPNTS.AB = TempPROPPNTS.AB) AND " & _
 "(PROPPNTS.DIS = TempPROPPNTS.DIS) AND " & _
"( PROPPNTS.YEAR = " & _
        "TempPROPPNTS.YEAR) AND (" & _
 "PROPPNTS.ID = TempPROPPNTS.ID) AND " & _
 "(PROPPNTS.POINTID = " & _
 "TempPROPPNTS.POINTID))"
        DbCommand.ExecuteNonQuery()
        ' Every TempPROPPNTS row is appended, including rows whose key had no match in PROPPNTS.
        DbCommand.CommandText = _
        "INSERT INTO PROPPNTS " & _
        "SELECT " & _
         "YEAR, " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "ID, " & _
         "POINTID, " & _
         "PLOTORDER, " & _
         "UTME, " & _
         "UTMN, " & _
         "ELEVATION, " & _
         "GEOID, " & _
         "UE_WGS84, " & _
         "UN_WGS84 " & _
        "FROM TEMPPROPPNTS"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Replaces PROP rows keyed by FACID, CO, AB, DIS, YEAR and ID. Point rows for the same ID live
    ''' in PROPPNTS and are handled only by SavePROPPntsData.
    ''' </summary>
    Public Sub SavePROPData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
        CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' A TempPROP row with ID 2 for a given facility and year deletes only the ID 2 row for
        ' that facility and year. Other IDs and other years stay.
        DbCommand.CommandText = _
        "DELETE * FROM PROP WHERE EXISTS " & _
        "(SELECT * FROM TempPROP WHERE " & _
        "(PROP.FACID = TempPROP.FACID) AND " & _
"(PROP.CO = TempPROP.CO) AND " & _
"(PROP.AB = TempPROP.AB) AND " & _
"(PROP.DIS = TempPROP.DIS) AND " & _
"( PROP.YEAR = " & _
"TempPROP.YEAR) AND (" & _
"PROP.ID = TempPROP.ID))"
        DbCommand.ExecuteNonQuery()
        ' Two TempPROP rows with the same key are both appended, unless PROP has a unique index
        ' that rejects one. In that case the INSERT throws and the transaction is not committed.
        DbCommand.CommandText = _
        "INSERT INTO PROP " & _
        "SELECT " & _
        "YEAR, " & _
        "CO, " & _
        "FACID, " & _
        "AB, " & _
        "DIS, " & _
        "ID, " & _
        "DESCRIPTION, " & _
        "NPTS, " & _
        "ISDEFAULT, " & _
        "GEOID " & _
        "FROM TEMPPROP"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same delete-then-append pattern, with TIER added to the key. Building points are replaced
    ''' one tier at a time: tier 1 points in TempBLDGPNTS leave the tier 2 points of the same
    ''' building untouched.
    ''' </summary>
    Public Sub SaveBLDGPntsData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' Only points present in the temp table are deleted. If BLDGPNTS holds points 1 to 5 of a
        ' tier and the temp table holds 1 to 3, points 4 and 5 stay.
        DbCommand.CommandText = _
        "DELETE * FROM BLDGPNTS WHERE EXISTS " & _
        "(SELECT * FROM TempBLDGPNTS WHERE " & _
        "(BLDGPNTS.FACID = TempBLDGPNTS.FACID) AND " & _
         "(BLDGPNTS.CO = TempBLDGPNTS.CO) AND " & _
         "(BLDGPNTS.AB = TempBLDGPNTS.AB) AND " & _
         "(BLDGPNTS.DIS = TempBLDGPNTS.DIS) AND " & _
        "( BLDGPNTS.YEAR = " & _
        "TempBLDGPNTS.YEAR) AND (" & _
         "BLDGPNTS.ID = TempBLDGPNTS.ID) AND " & _
         "(BLDGPNTS.TIER = " & _
         "TempBLDGPNTS.TIER) AND " & _
         "(BLDGPNTS.POINTID = " & _
         "TempBLDGPNTS.POINTID))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
        "INSERT INTO BLDGPNTS " & _
        "SELECT " & _
        "YEAR, " & _
        "CO, " & _
      "FACID, " & _
      "AB, " & _
      "DIS, " & _
      "ID, " & _
      "TIER, " & _
      "POINTID, " & _
       "PLOTORDER, " & _
       "UTME, " & _
       "UTMN, " & _
       "GEOID, " & _
       "UE_WGS84, " & _
       "UN_WGS84 " & _
       "FROM TEMPBLDGPNTS"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces BLDG rows keyed by FACID, CO, AB, DIS, YEAR, ID and TIER. Point rows are left to
    ''' SaveBLDGPntsData, which btnImport_Click calls right after this.
    ''' </summary>
    Public Sub SaveBLDGData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' Because TIER is in the key, importing one tier of a building keeps that building's other
        ' tiers from earlier imports.
        DbCommand.CommandText = _
        "DELETE * FROM BLDG WHERE EXISTS " & _
        "(SELECT * FROM TempBLDG WHERE " & _
        "(BLDG.FACID = TempBLDG.FACID) AND " & _
        "(BLDG.CO = TempBLDG.CO) AND " & _
        "(BLDG.AB = TempBLDG.AB) AND " & _
        "(BLDG.DIS = TempBLDG.DIS) AND " & _
        "( BLDG.YEAR = " & _
        "TempBLDG.YEAR) AND (" & _
        "BLDG.ID = TempBLDG.ID) AND " & _
        "(BLDG.TIER = TempBLDG.TIER))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
        "INSERT INTO BLDG " & _
        "SELECT " & _
         "YEAR, " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "ID, " & _
         "TIER, " & _
         "DESCRIPTION, " & _
         "HEIGHT, " & _
         "ELEVATION, " & _
         "NPTS, " & _
         "ISDEFAULT, " & _
         "GEOID " & _
         "FROM TEMPBLDG"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces S_UP rows keyed by FACID, CO, AB, DIS, YEAR and POL. There is one row per pollutant
    ''' per facility and year, so a TempS_UP row for one pollutant leaves that facility's other
    ''' pollutants alone.
    ''' </summary>
    Public Sub SaveSUPData()

        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' YEAR is part of the key, so rows for other years of the same facility and pollutant are
        ' kept.
        DbCommand.CommandText = _
        "DELETE * FROM S_UP WHERE EXISTS " & _
        "(SELECT * FROM TempS_UP WHERE " & _
        "(S_UP.FACID = TempS_UP.FACID) AND " & _
              "(S_UP.CO = TempS_UP.CO) AND " & _
              "(S_UP.AB = TempS_UP.AB) AND " & _
              "(S_UP.DIS = TempS_UP.DIS) AND " & _
              "(S_UP.YEAR = TempS_UP.YEAR) AND " & _
              "(S_UP.POL = TempS_UP.POL))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
        "INSERT INTO S_UP " & _
        "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "POL, " & _
         "TEMPNAME, " & _
         "YEAR, " & _
         "USED, " & _
         "PRODUCED, " & _
         "PRESENT, " & _
         "HOW_PRESENT, " & _
         "S_UPU, " & _
         "NOTE_SUP, " & _
         "GEOID " & _
         "FROM TEMPS_UP"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces EXCESS rows keyed by facility, YEAR, DEV, PROID and POL, the same key
    ''' SaveEmissionData uses for EMISSION.
    ''' </summary>
    Public Sub SaveExcessData()

        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' A temp row for device 4, process 2 and one pollutant replaces only that combination.
        ' Other pollutants of the same process stay.
        DbCommand.CommandText = _
        "DELETE * FROM EXCESS WHERE EXISTS " & _
        "(SELECT * FROM TempEXCESS WHERE " & _
        "(EXCESS.FACID = TempEXCESS.FACID) AND " & _
              "(EXCESS.CO = TempEXCESS.CO) AND " & _
              "(EXCESS.AB = TempEXCESS.AB) AND " & _
              "(EXCESS.DIS = TempEXCESS.DIS) AND " & _
              "( EXCESS.YEAR = " & _
              "TempEXCESS.YEAR) AND (" & _
              "EXCESS.DEV = TempEXCESS.DEV) AND (" & _
              "EXCESS.PROID = TempEXCESS.PROID) AND " & _
              "(EXCESS.POL = TempEXCESS.POL))"

        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
        "INSERT INTO EXCESS " & _
        "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "DEV, " & _
         "PROID, " & _
         "POL, " & _
         "YEAR, " & _
         "EXTYPE, " & _
         "EXQTR, " & _
         "EXYR, " & _
         "EXCESS, " & _
         "GEOID " & _
         "FROM TEMPEXCESS"

        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces FACILITY rows keyed by FACID, CO, AB, DIS and YEAR, so each facility has one row
    ''' per year. A temp row for one year leaves the facility's other years in place.
    ''' </summary>
    Public Sub SaveFacData()

        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        DbCommand.CommandText = _
        "DELETE * FROM FACILITY WHERE EXISTS " & _
        "(SELECT * FROM TempFACILITY WHERE " & _
        "(FACILITY.FACID = TempFACILITY.FACID) AND " & _
          "(FACILITY.CO = TempFACILITY.CO) AND " & _
          "(FACILITY.AB = TempFACILITY.AB) AND " & _
          "(FACILITY.DIS = TempFACILITY.DIS) AND " & _
          "( FACILITY.YEAR = " & _
          "TempFACILITY.YEAR))"
        DbCommand.ExecuteNonQuery()
        ' This list is how the columns AppendRiskFields copied into tempFACILITY reach FACILITY,
        ' but only the column names listed here are carried.
        DbCommand.CommandText = _
        "INSERT INTO FACILITY " & _
        "SELECT " & _
        "CO, " & _
        "FACID, " & _
        "AB, " & _
        "DIS, " & _
        "YEAR, " & _
        "FRS_ID, " & _
        "GEOID, " & _
        "FSIC, " & _
        "FNAICS, " & _
        "FZIP, " & _
        "FZIPEXT, " & _
        "FCC, " & _
        "AREAC, " & _
        "PHONE, " & _
        "NEMP, " & _
        "COORD_SYS, " & _
        "DATUM, " & _
        "SPHEROID, " & _
        "X_USERCOORD, " & _
        "Y_USERCOORD, " & _
        "LOC_METH, " & _
        "UTMZONE, " & _
        "UE_NAD27, " & _
        "UN_NAD27, " & _
        "UE_NAD83, " & _
        "UN_NAD83, " & _
        "LAT_NAD83, " & _
        "LON_NAD83, " & _
        "X_TA83, " & _
        "Y_TA83, " & _
        "XWORK, " & _
        "YWORK, " & _
        "ARB_LOC_METH, " & _
        "FACD1, " & _
        "FACD2, " & _
        "CODESIG, " & _
        "NO2DESIG, " & _
        "OZDESIG, " & _
        "PMDESIG, " & _
        "SO2DESIG, " & _
        "PCONTACT, " & _
        "FNAME, " & _
        "FSTREET, " & _
        "FCITY, " & _
        "MNAME, " & _
        "MSTREET, " & _
        "MCITY, " & _
        "MSTATE, " & _
        "MZIP, " & _
        "MZIPEXT, " & _
        "MCONTACT, " & _
        "AQCR, " & _
        "FACSUBCO, " & _
        "FAC_PHASE, " & _
        "FEE_CAT, " & _
        "FAC_FORECAST, " & _
        "PRIORITY, " & _
        "INDUSTRYWIDE, " & _
        "SMALL_COMM, " & _
        "FAC_LOC_ONLY, " & _
        "CERR_CODE, " & _
        "FAC_UPDATE, " & _
        "MAINTAINED, " & _
        "CHAPIS, " & _
        "VINTAGE_EMS, " & _
        "SIC_FEEREG, " & _
        "EXEMPT, " & _
        "SMALL_BUS, " & _
        "VINTAGE_RISK, " & _
        "VINTAGE_PS, " & _
        "NUM_SCC, " & _
        "PROXIMITY, " & _
        "CANCEREPP, " & _
       "NONCANCEREPP, " & _
       "ACUTEEPP, " & _
       "CHRONICEPP, " & _
       "CANCERDAP, " & _
       "NONCANCERDAP, " & _
       "ACUTEDAP, " & _
       "CHRONICDAP, " & _
       "TS, " & _
       "PRIORITYMULTIPLIER, " & _
       "HRA_CAN, " & _
       "CHRONIC_HI, " & _
       "ACUTE_HI, " & _
       "FACU_D, " & _
       "NOTE_FAC, " & _
       "PROXIMITYMETHOD, " & _
       "FSTATE, " & _
       "NAB2588REC, " & _
       "LON_WGS84, " & _
       "LAT_WGS84, " & _
       "UE_WGS84, " & _
       "UN_WGS84, " & _
        "USERID " & _
        "FROM TEMPFACILITY"


        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces STACK rows keyed by facility, YEAR and STK, reading from TempSTACK. The log in
    ''' btnImport_Click calls this the STACK import.
    ''' </summary>
    Public Sub SaveReleaseData()

        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' Stacks of the same facility and year that are not in TempSTACK are kept.
        DbCommand.CommandText = _
        "DELETE * FROM STACK WHERE EXISTS " & _
        "(SELECT * FROM TempSTACK WHERE " & _
        "(STACK.FACID = TempSTACK.FACID) AND " & _
        "(STACK.CO = TempSTACK.CO) AND " & _
        "(STACK.AB = TempSTACK.AB) AND " & _
        "(STACK.DIS = TempSTACK.DIS) AND " & _
        "(STACK.YEAR = TempSTACK.YEAR) AND " & _
        "(STACK.STK = TempSTACK.STK))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
        "INSERT INTO STACK " & _
        "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "STK, " & _
         "YEAR, " & _
         "STACKNAME, " & _
         "AIRS_STACK, " & _
         "STKHT, " & _
         "STKDIAM, " & _
         "GT, " & _
         "GF, " & _
         "GV, " & _
         "GEOID, " & _
         "GEOID_STK, " & _
         "COORD_SYS, " & _
         "DATUM, " & _
         "SPHEROID, " & _
         "X_USERCOORD, " & _
         "Y_USERCOORD, " & _
         "LOC_METH, " & _
         "UTMZONE, " & _
         "SUTME_NAD27, " & _
         "SUTMN_NAD27, " & _
         "SUTME_NAD83, " & _
         "SUTMN_NAD83, " & _
         "SLAT_NAD83, " & _
         "SLON_NAD83, " & _
         "XSTK_TA83, " & _
         "YSTK_TA83, " & _
         "XWORK, " & _
         "YWORK, " & _
         "ARB_LOC_METH, " & _
         "ELEV, " & _
         "SRCTYP, " & _
         "SYINIT, " & _
         "SZINIT, " & _
         "XINIT, " & _
         "YINIT, " & _
         "ANGLE, " & _
         "PITVOL, " & _
         "STKU_D, " & _
         "NOTE_STK, " & _
         "ISDEFAULT, " & _
         "LON_WGS84, " & _
         "LAT_WGS84, " & _
         "UE_WGS84, " & _
         "UN_WGS84 " & _
        "FROM TEMPSTACK"

        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces DEVICE rows keyed by facility, YEAR and DEV. Process and emission rows for the same
    ''' device are handled by SaveProcessData and SaveEmissionData, which are called after this.
    ''' </summary>
    Public Sub SaveDeviceData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' A device present in DEVICE but absent from TempDEVICE is not deleted, so devices are
        ' never removed through this import.
        DbCommand.CommandText = _
        "DELETE * FROM DEVICE WHERE EXISTS " & _
        "(SELECT * FROM TempDEVICE WHERE " & _
        "(DEVICE.FACID = TempDEVICE.FACID) AND " & _
        "(DEVICE.CO = TempDEVICE.CO) AND " & _
        "(DEVICE.AB = TempDEVICE.AB) AND " & _
        "(DEVICE.DIS = TempDEVICE.DIS) AND " & _
        "(DEVICE.YEAR = TempDEVICE.YEAR) AND " & _
        "(DEVICE.DEV = TempDEVICE.DEV))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
         "INSERT INTO DEVICE " & _
         "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "DEV, " & _
         "YEAR, " & _
         "AIRS_POINT, " & _
         "DEVNM, " & _
         "DEVCAP, " & _
         "NUMDEV, " & _
         "DEVSUBCO, " & _
         "SECT, " & _
         "TWNSHP, " & _
         "TWNSHPB, " & _
         "RANGE, " & _
         "RANGEB, " & _
         "DEVD1, " & _
         "DEVD2, " & _
         "PERID, " & _
         "EQSIZE, " & _
         "EQSIZE_CF, " & _
         "EQUNITC, " & _
         "EQTYPEC, " & _
         "CANCEREPP, " & _
         "NONCANCEREPP, " & _
         "ACUTEEPP, " & _
         "CHRONICEPP, " & _
         "CANCERDAP, " & _
         "NONCANCERDAP, " & _
         "ACUTEDAP, " & _
         "CHRONICDAP, " & _
         "DEVU_D, " & _
         "NOTE_DEV, " & _
         "GEOID " & _
         "FROM TEMPDEVICE"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces PROCESS rows keyed by facility, YEAR, DEV and PROID, one row per process of a
    ''' device per year.
    ''' </summary>
    Public Sub SaveProcessData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String

        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' Deleting a process row here leaves its EMISSION and EXCESS rows alone; those tables are
        ' replaced by their own save methods.
        DbCommand.CommandText = _
        "DELETE * FROM PROCESS WHERE EXISTS " & _
        "(SELECT * FROM TempPROCESS WHERE " & _
        "(PROCESS.FACID = TempPROCESS.FACID) AND " & _
        "(PROCESS.CO = TempPROCESS.CO) AND " & _
        "(PROCESS.AB = TempPROCESS.AB) AND " & _
        "(PROCESS.DIS = TempPROCESS.DIS) AND " & _
        "(PROCESS.YEAR = TempPROCESS.YEAR) AND " & _
        "(PROCESS.DEV = TempPROCESS.DEV) AND " & _
        "(PROCESS.PROID = TempPROCESS.PROID))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
         "INSERT INTO PROCESS " & _
         "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "DEV, " & _
         "PROID, " & _
         "YEAR, " & _
         "SCC, " & _
         "SIC, " & _
         "NAICS, " & _
         "STK, " & _
         "JANT, " & _
         "FEBT, " & _
         "MART, " & _
         "APRT, " & _
         "MAYT, " & _
         "JUNT, " & _
         "JULT, " & _
         "AUGT, " & _
         "SEPT, " & _
         "OCTT, " & _
         "NOVT, " & _
         "DECT, " & _
         "DPWK, " & _
         "HPDY, " & _
         "WPYR, " & _
         "PR, " & _
         "PRUNITS, " & _
         "OUTPUT, " & _
         "UPR, " & _
         "MAXD, " & _
         "HEAT, " & _
         "ASH, " & _
         "MAXHR_PR, " & _
         "S, " & _
         "PRUP, " & _
         "PRUPID, " & _
         "YREST, " & _
         "SEST, " & _
         "PROD1, " & _
         "PROD2, " & _
         "CONF, " & _
         "PRDESC, " & _
         "PRORIG, " & _
         "PRREL, " & _
         "SPATIAL, " & _
         "PR_FORECAST, " & _
         "PRUP_D, " & _
         "NOTE_PRO, " & _
         "ISDEFAULT, " & _
         "GEOID " & _
         "FROM TEMPPROCESS"
        DbCommand.ExecuteNonQuery()
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces EMISSION rows keyed by facility, YEAR, DEV, PROID and POL. This is the finest key
    ''' among the save methods apart from the point tables.
    ''' </summary>
    Public Sub SaveEmissionData()
        Dim DbCommand As OleDb.OleDbCommand
        Dim tempConnection As OleDb.OleDbConnection
        Dim connectionString As String
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
         CDatabase & ""
        tempConnection = New OleDb.OleDbConnection(connectionString)
        DbCommand = New OleDb.OleDbCommand
        DbCommand.Connection = tempConnection
        DbCommand.Connection.Open()
        Try
        DbCommand.Transaction = tempConnection.BeginTransaction()
        ' If TempEMISSION holds two rows with the same key, the DELETE removes the one old row and
        ' the INSERT appends both. A unique index on EMISSION would instead make the INSERT throw,
        ' and the transaction would not be committed.
        DbCommand.CommandText = _
        "DELETE * FROM EMISSION WHERE EXISTS " & _
        "(SELECT * FROM TempEMISSION WHERE " & _
        "(EMISSION.FACID = TempEMISSION.FACID) AND " & _
        "(EMISSION.CO = TempEMISSION.CO) AND " & _
        "(EMISSION.AB = TempEMISSION.AB) AND " & _
        "(EMISSION.DIS = TempEMISSION.DIS) AND " & _
        "(EMISSION.YEAR = TempEMISSION.YEAR) AND " & _
        "(EMISSION.DEV = TempEMISSION.DEV) AND " & _
        "(EMISSION.PROID = TempEMISSION.PROID) AND " & _
        "(EMISSION.POL = TempEMISSION.POL))"
        DbCommand.ExecuteNonQuery()
        DbCommand.CommandText = _
         "INSERT INTO EMISSION " & _
         "SELECT " & _
         "CO, " & _
         "FACID, " & _
         "AB, " & _
         "DIS, " & _
         "DEV, " & _
         "PROID, " & _
         "POL, " & _
         "YEAR, " & _
         "TEMPNAME, " & _
         "TEMPCATEGORY, " & _
         "CR_FLAG, " & _
         "FRAC_1, " & _
         "FRAC_2, " & _
         "FRAC_3, " & _
         "EMFACT, " & _
         "UEMFACT, " & _
         "EMS, " & _
         "EXEMS, " & _
         "UNREMS, " & _
         "EMORIG, " & _
         "EMREL, " & _
         "EMFACUP, " & _
         "EMFACUPID, " & _
         "EMSUP, " & _
         "EMSUPID, " & _
         "CNTL1, " & _
         "CNTL2, " & _
         "REASCH, " & _
         "METH, " & _
         "HRMAXEMS, " & _
         "CNTLEFF, " & _
         "EMS_FORECAST, " & _
         "POTENTIAL, " & _
         "MAINTAINED, " & _
         "ARBFR1, " & _
         "ARBFR2, " & _
         "EMSUP_D, " & _
         "NOTE_EMS, " & _
         "GEOID " & _
         "FROM TEMPEMISSION"
        DbCommand.ExecuteNonQuery()
        ' As in every save method, the commit happens only after both statements succeed, and the
        ' Finally block closes the connection either way.
        DbCommand.Transaction.Commit()
        Finally
            tempConnection.Close()
        End Try

    End Sub

End Class
