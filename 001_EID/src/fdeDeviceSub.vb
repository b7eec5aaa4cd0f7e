''' <summary>
''' Edits the DEVICE rows of one facility and year, one at a time, as fdeProcessSub does for
''' PROCESS. SetAlphaRecord picks the device shown; SetNewRecord/SetNewPol add a new one on Load.
''' </summary>
Public Class fdeDeviceSub

    ''' <summary>
    ''' Shared key of the facility year and of the device to show, kept as text and converted with
    ''' Val when the query runs.
    ''' </summary>
    Public Shared FACID, CO, AB, DIS, YEAR, DEV As String
    Dim DtDEVICE As New DataTable
    Public Shared DaDEVICE As OleDb.OleDbDataAdapter
    Public Shared SourceDEVICE As New BindingSource
    Private NewDevice As Boolean
    ''' <summary>
    ''' Val keeps the leading number of the text box, for example "12" gives 12, "12a" gives 12 and
    ''' "" gives 0.
    ''' </summary>
    Private NewDEV As Integer

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dDEV As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        DEV = dDEV
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
        NewDevice = iNew
    End Sub

    ''' <summary>
    ''' The new device ID (fdeNewDevice passes its text box).
    ''' </summary>
    Public Sub SetNewPol(ByVal iPol As String)
        NewDEV = Val(iPol)
    End Sub

    Public Sub GetDEVICETable()
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        ' OLE DB fills the ? markers by position, so the parameter Adds below follow the WHERE
        ' order FACID, CO, AB, DIS, YEAR.
        DaDEVICE = New OleDb.OleDbDataAdapter("SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY DEV", cn)
        ' Val turns an empty or non-numeric key into 0 instead of throwing, so the query then
        ' finds only rows keyed 0.
        DaDEVICE.SelectCommand.Parameters.AddWithValue("FACID", Val(FACID))
        DaDEVICE.SelectCommand.Parameters.AddWithValue("CO", Val(CO))
        ' Appending "" turns a Nothing code into an empty string, so the parameter always has a
        ' value.
        DaDEVICE.SelectCommand.Parameters.AddWithValue("AB", AB & "")
        DaDEVICE.SelectCommand.Parameters.AddWithValue("DIS", DIS & "")
        DaDEVICE.SelectCommand.Parameters.AddWithValue("YEAR", Val(YEAR))
        ' Cleared first so a reload replaces the rows rather than appending them.
        DtDEVICE.Clear()
        DaDEVICE.Fill(DtDEVICE)
        SourceDEVICE.DataSource = DtDEVICE
    End Sub

    Private Sub fdeDeviceSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacDeviceSub = Me
        GetDEVICETable()
        For Each tb As TextBox In New TextBox() {txtDEV, txtDEVNM, txtPERID, txtDEVCAP, txtNUMDEV, txtEQSIZE, txtEQUNITC, txtEQTYPEC, txtDEVD1, txtDEVD2, txtNOTE_DEV}
            ' Removes any earlier binding before adding one; binding the same property twice would
            ' throw.
            tb.DataBindings.Clear()
            ' The text box names are txt & column name.
            tb.DataBindings.Add("Text", SourceDEVICE, tb.Name.Substring(3), True, DataSourceUpdateMode.OnPropertyChanged, "")
        Next
        If NewDevice Then
            NewRecord()
        Else
            GetRecordPosition()
        End If
        UPDATEStatusbar()
    End Sub

    Private Sub GetRecordPosition()
        For i As Integer = 0 To SourceDEVICE.Count - 1
            ' CStr makes the stored number comparable with the text key, for example 5 gives "5".
            ' The last match wins, and with no match the first row stays current.
            If CStr(SourceDEVICE.Item(i)("DEV")) = CStr(DEV) Then SourceDEVICE.Position = i
        Next
    End Sub

    ''' <summary>
    ''' Adds the device NewDEV under the current key and writes it at once, as fdeProcessSub does.
    ''' </summary>
    Public Sub NewRecord()
        ' AddNew appends a row to the shared source; its key columns are then filled from the
        ' shared fields, and the strings are converted to the column types.
        Dim rowView As DataRowView = SourceDEVICE.AddNew
        rowView("CO") = CO
        rowView("FACID") = FACID
        rowView("AB") = AB
        rowView("DIS") = DIS
        rowView("DEV") = NewDEV
        rowView("YEAR") = YEAR
        rowView("DEVNM") = "NEW DEVICE"
        rowView("GEOID") = FacDataEntry.GEOID
        ' The new row is appended at the end, so MoveLast makes it the current one before it is
        ' saved.
        SourceDEVICE.MoveLast()
        ' The new device is written at once, so it already exists in the database and in the
        ' facility window's list even if the user closes without saving.
        SaveDEVICEData()
        UPDATEStatusbar()
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        SourceDEVICE.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtDEVICE)
        Return DtDEVICE.GetChanges IsNot Nothing
    End Function

    Public Sub SaveDEVICEData()
        SourceDEVICE.EndEdit()
        For Each r As DataRow In DtDEVICE.Rows
            ' Only added or modified rows get a new update time; unchanged rows keep their stored
            ' time.
            If r.RowState = DataRowState.Added Or r.RowState = DataRowState.Modified Then r("DEVU_D") = Date.Now
        Next
        Dim cb As New OleDb.OleDbCommandBuilder(DaDEVICE)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaDEVICE.UpdateCommand = cb.GetUpdateCommand()
        DaDEVICE.DeleteCommand = cb.GetDeleteCommand()
        DaDEVICE.InsertCommand = cb.GetInsertCommand()
        DaDEVICE.Update(DtDEVICE)
        ' Marks every row as unchanged, so the next CheckIfRecordsChanged reports only edits made
        ' after this save.
        DtDEVICE.AcceptChanges()
        ' Opened from the facility window, which lists the devices; refresh its list.
        If GlobalForms.FDEFacDataEntry IsNot Nothing Then
            GlobalForms.FDEFacDataEntry.DeviceDataBind()
            GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        End If
    End Sub

    Public Sub UPDATEStatusbar()
        ' Position is zero-based, hence the +1. With no rows the position is -1, which shows
        ' "Record 0 of 0".
        StatusLabel1.Text = "Record " & SourceDEVICE.Position + 1 & " of " & SourceDEVICE.Count
    End Sub

    Private Sub fdeDeviceSub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CheckIfRecordsChanged() Then
            ' Yes saves and closes, Cancel keeps the window open, and No closes and drops the
            ' edits.
            Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
                Case MsgBoxResult.Yes
                    SaveDEVICEData()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub PreviousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousToolStripMenuItem.Click
        SourceDEVICE.MovePrevious()
        UPDATEStatusbar()
    End Sub

    Private Sub NextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextToolStripMenuItem.Click
        SourceDEVICE.MoveNext()
        UPDATEStatusbar()
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Dim NewRec As New fdeNewDevice
        ' The dialog gets the current facility-year key so the new device is created under it.
        NewRec.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        NewRec.SetForm(True)
        NewRec.ShowDialog()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        SaveDEVICEData()
        UPDATEStatusbar()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim StForm As New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeDeviceEQSIZEUNITSub, SelectForm.FormTyp.EQSIZEUNIT, "Select Equipment Size Unit", "Select Code", False, True)
        StForm.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim StForm As New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeDeviceEQSIZETYPESub, SelectForm.FormTyp.EQSIZETYPE, "Select Equipment Type", "Select Code", False, True)
        StForm.ShowDialog()
    End Sub
End Class
