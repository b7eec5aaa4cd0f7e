' Lists, filters, edits, saves and deletes the criteria-pollutant emission rows for the facility,
' county, air basin, district and year held on FacDataEntry. GetEMISSIONTable fills DtEMISSION
' through DaEMISSION and binds it to the shared SourceEMISSION, which feeds the grid.
' SaveEMISSIONData builds its insert, update and delete commands from that same adapter, so a load
' must happen before any save. Columns are reached by position throughout (4, 5, 6, 8, 9, 16, 23,
' 29, 36, 38). Those positions depend on the column reordering done right after the fill.
Option Strict On

Imports System.ComponentModel

Public Class fdeEmissionsCriteria
    ''' <summary>
    ''' Shared by every instance of the form; GetEMISSIONTable replaces it on each load and closes
    ''' it when the fill ends.
    ''' </summary>
    Public Shared fdeConnection As OleDb.OleDbConnection
    Dim DtEMISSION As New DataTable
    ''' <summary>
    ''' Built by GetEMISSIONTable; SaveEMISSIONData and NewRecord rely on it carrying the last
    ''' SELECT and its parameters.
    ''' </summary>
    Public Shared DaEMISSION As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Shared, so any other code reaching the class sees the same current position and filter as
    ''' this form's grid.
    ''' </summary>
    Public Shared SourceEMISSION As New BindingSource
    Private WithEvents CR_FLAG As System.Windows.Forms.Binding
    Dim PM As Single
    Dim PM25 As Single
    Dim PM10 As Single
    Dim TOG As Single
    Dim VOC As Single
    Dim ROG As Single
    'Functions for monitoring if there are any changes pending to be saved in the database.
    Function CheckIfRecordsChanged() As Boolean


        ' Commits an edit still open in the grid so GetChanges can see it; GetChanges returns
        ' Nothing when no row is added, modified or deleted.
        SourceEMISSION.EndEdit()
        If IsNothing(DtEMISSION.GetChanges) Then
            Return False
        Else
            Return True
        End If
    End Function


    'Creates a new row in the Emission datatable and sets the Dev, Pro, and Pol IDs.
    'Must have default values set for the datarow.  Otherwise, the values show up asDBNull and never show on the datagrid.
    'Then, it will save the data to the database.
    'Currently does not check for duplicates.
    Sub NewRecord(ByVal DEV As String, ByVal PROID As String, ByVal POL As String)
        Dim dRowView As DataRowView

        ' Column indices below refer to the layout after GetEMISSIONTable moves columns, so that
        ' method must have run first.
        dRowView = CType(SourceEMISSION.AddNew(), DataRowView)
        dRowView.Item(0) = FacDataEntry.CO
        dRowView.Item(1) = FacDataEntry.FACID
        dRowView.Item(2) = FacDataEntry.AB
        dRowView.Item(3) = FacDataEntry.DIS
        dRowView.Item(4) = DEV
        dRowView.Item(5) = PROID
        dRowView.Item(6) = POL
        dRowView.Item(7) = FacDataEntry.YEAR
        dRowView.Item(8) = fdeAddFormPanels.GetPollutantABBREVName(POL)
        dRowView.Item(9) = fdeAddFormPanels.GetPollutantCategory(POL)
        dRowView.Item(16) = 0  'EMS set to (0) by deault
        dRowView.Item(38) = FacDataEntry.GEOID

        ' Saves at once so the new row is stored before the detail dialog opens. The move to the
        ' last row then makes the new row current.
        SaveEMISSIONData()
        SourceEMISSION.MoveLast()
        SourceEMISSION.MoveLast()

        Dim frmCriteria As New fdeEmissionsSub
        frmCriteria.SetPolType("Criteria")
        frmCriteria.ShowDialog()

    End Sub


    Sub GetEMISSIONTable()
        ' With an empty FACID nothing is queried and the table keeps whatever it held before.
        If Not FacDataEntry.FACID = "" Then
            Dim strProvider As String
            Dim strSQL As String = ""
            strProvider = _
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    GlobalVariables.CDatabase & ""
            fdeConnection = New OleDb.OleDbConnection(strProvider)
            fdeConnection.Open()
            Try
            ' OLE DB matches ? placeholders by position, not name, so the AddWithValue calls must
            ' stay in this order.
            strSQL = _
             "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND TempCategory='Criteria'"

            DaEMISSION = New OleDb.OleDbDataAdapter(strSQL, fdeConnection)
            DaEMISSION.SelectCommand.Parameters.AddWithValue("@FACID", FacDataEntry.FACID)
            DaEMISSION.SelectCommand.Parameters.AddWithValue("@CO", FacDataEntry.CO)
            ' Appending "" turns a Nothing value into an empty string, so the parameter is never
            ' null.
            DaEMISSION.SelectCommand.Parameters.AddWithValue("@AB", FacDataEntry.AB & "")
            DaEMISSION.SelectCommand.Parameters.AddWithValue("@DIS", FacDataEntry.DIS & "")
            DaEMISSION.SelectCommand.Parameters.AddWithValue("@YEAR", FacDataEntry.YEAR)
            ' Clearing first keeps rows of a previously loaded facility from staying in the table.
            DtEMISSION.Clear()
            DaEMISSION.Fill(DtEMISSION)

            ' Each SetOrdinal(8) takes whatever sits at position 38 at that moment. For columns
            ' c0..c38, the first call gives c0..c7, c38, c8..c37. The second moves c37 in front,
            ' leaving c37 at 8 and TempCategory (c38) at 9. The grid then labels these positions
            ' Name and Category.
            If DtEMISSION.Columns.Item(38).ColumnName = "TempCategory" Then
                DtEMISSION.Columns.Item(38).SetOrdinal(8)
                DtEMISSION.Columns.Item(38).SetOrdinal(8)
            End If

            DebugEMSColumns()

            SourceEMISSION.DataSource = DtEMISSION
            SourceEMISSION.Filter = "TempCategory<>'GHG'"
            Finally
                fdeConnection.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a listing such as " (8) NAME  (9) TEMPCATEGORY " from each column's position and
    ''' upper-cased name.
    ''' </summary>
    Sub DebugEMSColumns()
        Dim i As Integer
        Dim msg As String = ""

        For i = 0 To DtEMISSION.Columns.Count - 1
            msg = msg & " (" & i.ToString & ") " & DtEMISSION.Columns(i).ColumnName.ToUpper & " "
        Next


    End Sub
    'Saves Emission Table.
    Sub SaveEMISSIONData()
        ' Ends any pending edit so its row state is Modified or Added before the timestamp loop.
        SourceEMISSION.EndEdit()
        Dim i As Date = DateTime.Now
        Dim r As DataRow

        ' Stamps column 36 on added and modified rows only; a deleted row's values cannot be
        ' written.
        For Each r In DtEMISSION.Rows
            Select Case r.RowState
                Case DataRowState.Modified, DataRowState.Added
                    r.Item(36) = i
            End Select
        Next

        Dim sqlCMDBuilder As OleDb.OleDbCommandBuilder
        ' The builder derives insert, update and delete statements from the adapter's SELECT; the
        ' brackets quote names such as YEAR. Update and delete generation needs key columns in
        ' that result.
        sqlCMDBuilder = New OleDb.OleDbCommandBuilder(DaEMISSION)
        sqlCMDBuilder.QuotePrefix = "["
        sqlCMDBuilder.QuoteSuffix = "]"
        DaEMISSION.UpdateCommand = sqlCMDBuilder.GetUpdateCommand()
        DaEMISSION.DeleteCommand = sqlCMDBuilder.GetDeleteCommand()
        DaEMISSION.InsertCommand = sqlCMDBuilder.GetInsertCommand()
        ' If Update throws, the lines after it do not run and the changes stay pending in the
        ' table.
        DaEMISSION.Update(DtEMISSION)
        DtEMISSION.AcceptChanges()

        'Code sets the CR Flag if records from this form are saved.
        GlobalForms.FDEFacDataEntry.SetCRecord()

    End Sub

    ''' <summary>
    ''' Discards every unsaved change, including rows removed by delete before a save. EXCESS rows
    ''' that delete already removed are not restored.
    ''' </summary>
    Sub EmissionDataUNDOALL()
        SourceEMISSION.CancelEdit()
        DtEMISSION.RejectChanges()
    End Sub


    ''' <summary>
    ''' Registers this instance globally, then loads, binds and hides columns, in that order.
    ''' </summary>
    Private Sub fdeEmissionsCriteria_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacEmissionCriteria = Me
        GetEMISSIONTable()
        LoadEmissions()
        HideColumns()
    End Sub

    Public Sub LoadEmissions()
        ' Narrows the view to 'Criteria' rows before the grid is bound; ClearFilter only empties
        ' the two filter boxes.
        SourceEMISSION.Filter = "TempCategory='Criteria'"
        ClearFilter()
        DataGridView1.DataSource = SourceEMISSION
        HideColumns()

    End Sub

    Sub ClearFilter()
        ToolStripTextBox2.Text = ""
        ToolStripTextBox3.Text = ""
    End Sub


    ''' <summary>
    ''' Only positions 4, 5, 6, 8, 9, 16, 23 and 29 stay visible; headers are assigned by position,
    ''' so any change to the column order must also change these numbers.
    ''' </summary>
    Sub HideColumns()
        Dim I As Integer
        For I = 0 To DataGridView1.ColumnCount - 1
            If I <> 4 And I <> 5 And I <> 6 And I <> 8 And I <> 9 And I <> 16 And I <> 29 And I <> 23 Then
                DataGridView1.Columns(I).Visible = False
            End If
        Next I
        DataGridView1.Columns(4).HeaderText = "Device ID"
        DataGridView1.Columns(5).HeaderText = "Process ID"
        DataGridView1.Columns(6).HeaderText = "Pollutant ID"
        DataGridView1.Columns(8).HeaderText = "Name"
        DataGridView1.Columns(9).HeaderText = "Category"
        DataGridView1.Columns(16).HeaderText = "Annual EMS"
        DataGridView1.Columns(23).HeaderText = "EMS Last Updated"
        DataGridView1.Columns(29).HeaderText = "Hourly Max EMS"

        DataGridView1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' The event arguments are not checked, so a double click on a header cell opens the dialog
    ''' too.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim frmCriteria As New fdeEmissionsSub
        frmCriteria.SetPolType("Criteria")
        frmCriteria.ShowDialog()
    End Sub

    Private Sub AddNewSupplementalRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewSupplementalRecordToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Resets to every non-GHG row and empties the boxes.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ClearFilter()
        SourceEMISSION.Filter = "TempCategory<>'GHG'"
    End Sub

    ''' <summary>
    ''' An empty box counts as valid. "12" and "-3.5" pass, while "1,000" and "1e3" fail, because
    ''' only a sign and a decimal point are allowed under the invariant culture.
    ''' </summary>
    Private Function IsFilterNumber(ByVal s As String) As Boolean
        Dim d As Double
        Return s = "" OrElse Double.TryParse(s, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, d)
    End Function

    ''' <summary>
    ''' With both boxes empty the current filter is left as it is.
    ''' </summary>
    Sub FilterRecords()
        'Filters Records based on entries in the toolstrip.
        If Not IsFilterNumber(ToolStripTextBox2.Text) Or Not IsFilterNumber(ToolStripTextBox3.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            Exit Sub
        End If
        If ToolStripTextBox2.Text = "" And ToolStripTextBox3.Text = "" Then
        ElseIf ToolStripTextBox2.Text = "" And ToolStripTextBox3.Text <> "" Then
            ' IDs are put into the filter unquoted, so they are compared as numbers. The
            ' checks above let only plain numbers through.
            SourceEMISSION.Filter = "TempCategory<>'GHG' AND PROID=" & ToolStripTextBox3.Text
        ElseIf ToolStripTextBox2.Text <> "" And ToolStripTextBox3.Text = "" Then
            ' Device-only filter, e.g. "TempCategory<>'GHG' AND DEV=12".
            SourceEMISSION.Filter = "TempCategory<>'GHG' AND DEV=" & ToolStripTextBox2.Text
        ElseIf ToolStripTextBox2.Text <> "" And ToolStripTextBox3.Text <> "" Then
            SourceEMISSION.Filter = "TempCategory<>'GHG' AND DEV=" & ToolStripTextBox2.Text & " AND PROID=" & ToolStripTextBox3.Text
        End If

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        FilterRecords()

    End Sub

    Private Sub ToolStripTextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            FilterRecords()
        End If
    End Sub

    Private Sub ToolStripTextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            FilterRecords()

        End If
    End Sub

    Private Sub NextRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextRecordToolStripMenuItem.Click
        SourceEMISSION.MoveNext()
    End Sub

    Private Sub PreviousRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousRecordToolStripMenuItem.Click
        SourceEMISSION.MovePrevious()
    End Sub

    ''' <summary>
    ''' Removes each selected grid row, immediately deletes its EXCESS child rows in the database,
    ''' and then saves all the removals in one call.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim i As Integer
        Dim DevID, ProID, PID As String

        Me.Focus()
        If MsgBox("You are about to delete " & DataGridView1.SelectedRows.Count.ToString & " emission record(s) and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            ' The loop runs once per selected row but always takes SelectedRows(0), because
            ' removing the current row drops it from the selection. With three rows selected, each
            ' pass takes the first row still selected.
            For i = DataGridView1.SelectedRows.Count - 1 To 0 Step -1

                ' Grid row index and binding position line up because the grid is bound to
                ' SourceEMISSION.
                SourceEMISSION.Position = DataGridView1.SelectedRows.Item(0).Index
                ' The IDs are read before RemoveCurrent, since the row leaves the grid after it.
                DevID = CStr(DataGridView1.SelectedRows.Item(0).Cells(4).Value)
                ProID = CStr(DataGridView1.SelectedRows.Item(0).Cells(5).Value)
                PID = CStr(DataGridView1.SelectedRows.Item(0).Cells(6).Value)
                ' This only marks the row deleted in the table; the database delete happens in
                ' SaveEMISSIONData after the loop.
                SourceEMISSION.RemoveCurrent()
                Dim strProvider As String
                strProvider = _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    GlobalVariables.CDatabase & ""
                Dim strSQL As String

                Dim sqlConnection As OleDb.OleDbConnection
                Dim sqlCommand As OleDb.OleDbCommand
                sqlConnection = New OleDb.OleDbConnection(strProvider)
                sqlCommand = New OleDb.OleDbCommand
                sqlCommand.Connection = sqlConnection
                sqlCommand.Connection.Open()
                strSQL = ""
                ' This runs against the database immediately, outside the adapter, so
                ' EmissionDataUNDOALL cannot bring these rows back.
                strSQL = "DELETE * FROM EXCESS WHERE"
                strSQL = strSQL & " FACID=?"
                strSQL = strSQL & " AND CO=?"
                strSQL = strSQL & " AND AB=?"
                strSQL = strSQL & " AND DIS=?"
                strSQL = strSQL & " AND YEAR=?"
                strSQL = strSQL & " AND DEV=?"
                strSQL = strSQL & " AND PROID=?"
                strSQL = strSQL & " AND POL=?"
                sqlCommand.CommandText = strSQL
                sqlCommand.Parameters.AddWithValue("@FACID", FacDataEntry.FACID)
                sqlCommand.Parameters.AddWithValue("@CO", FacDataEntry.CO)
                sqlCommand.Parameters.AddWithValue("@AB", FacDataEntry.AB & "")
                sqlCommand.Parameters.AddWithValue("@DIS", FacDataEntry.DIS & "")
                sqlCommand.Parameters.AddWithValue("@YEAR", FacDataEntry.YEAR)
                sqlCommand.Parameters.AddWithValue("@DEV", DevID)
                sqlCommand.Parameters.AddWithValue("@PROID", ProID)
                sqlCommand.Parameters.AddWithValue("@POL", PID)
                Try
                    sqlCommand.ExecuteNonQuery()
                Finally
                    sqlConnection.Close()
                End Try
            Next

            SaveEMISSIONData()
        End If

    End Sub

    ''' <summary>
    ''' Saves, then refreshes the tree on the main entry form so it shows the saved records.
    ''' </summary>
    Private Sub SaveRecordToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRecordToolStripMenuItem1.Click
        Me.Focus()
        SaveEMISSIONData()

        GlobalForms.FDEFacDataEntry.LoadTreeview()
    End Sub

    ''' <summary>
    ''' Passes the current row's device and process IDs to the ID-change dialog with type "C".
    ''' </summary>
    Private Sub ChangeDeviceAndorProcessIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeDeviceAndorProcessIDToolStripMenuItem.Click
        Me.Focus()
        Dim frmChangeEmissionID As New fdeChangeEmissionID
        Dim intRow As Integer
        intRow = DataGridView1.CurrentRow.Index
        frmChangeEmissionID.SetType("C")
        frmChangeEmissionID.SetDEVID(CInt(DataGridView1.Item(4, intRow).Value))
        frmChangeEmissionID.SetPROID(CInt(DataGridView1.Item(5, intRow).Value))
        frmChangeEmissionID.ShowDialog()

    End Sub

    ''' <summary>
    ''' IsNumeric accepts more forms than IsFilterNumber, so FilterRecords checks again. Cancelling
    ''' keeps focus in the box with its text selected.
    ''' </summary>
    Private Sub ToolStripTextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ToolStripTextBox2.Validating
        If ToolStripTextBox2.Text <> "" Then
            If Not IsNumeric(ToolStripTextBox2.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                ToolStripTextBox2.SelectionStart = 0
                ToolStripTextBox2.SelectionLength = ToolStripTextBox2.Text.Length

                e.Cancel = True
            Else
                e.Cancel = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check as for the device box, applied to the process ID box.
    ''' </summary>
    Private Sub ToolStripTextBox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ToolStripTextBox3.Validating
        If ToolStripTextBox3.Text <> "" Then
            If Not IsNumeric(ToolStripTextBox3.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                ToolStripTextBox3.SelectionStart = 0
                ToolStripTextBox3.SelectionLength = ToolStripTextBox3.Text.Length

                e.Cancel = True
            Else
                e.Cancel = False

            End If
        End If
    End Sub
End Class
