''' <summary>
''' Emission grid panel of the facility window for every pollutant; the all-pollutant sibling of
''' fdeEmissionsCriteria, with its table members.
''' </summary>
Public Class fdeEmissionsAll
    ''' <summary>
    ''' Shared, so code outside this panel reaches the emission rows it shows through this source.
    ''' </summary>
    Public Shared SourceEMISSION As New BindingSource
    Public Shared DaEMISSION As OleDb.OleDbDataAdapter
    Dim DtEMISSION As New DataTable

    Private Sub fdeEmissionsAll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacEmissionAll = Me
        GetEMISSIONTable()
        LoadEmissions()
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        SourceEMISSION.EndEdit()
        ' Commits the open grid edit first, then reports whether any row is still added, modified
        ' or deleted.
        Return DtEMISSION.GetChanges IsNot Nothing
    End Function

    Public Sub SaveEMISSIONData()
        SourceEMISSION.EndEdit()
        For Each r As DataRow In DtEMISSION.Rows
            ' Only added or modified rows are stamped with the current time before the write.
            If r.RowState = DataRowState.Added Or r.RowState = DataRowState.Modified Then r("EMSUP_D") = Date.Now
        Next
        Dim cb As New OleDb.OleDbCommandBuilder(DaEMISSION)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaEMISSION.UpdateCommand = cb.GetUpdateCommand()
        DaEMISSION.DeleteCommand = cb.GetDeleteCommand()
        DaEMISSION.InsertCommand = cb.GetInsertCommand()
        ' Sends every pending insert, update and delete through the commands just built.
        DaEMISSION.Update(DtEMISSION)
        DtEMISSION.AcceptChanges()
    End Sub

    Public Sub GetEMISSIONTable()
        ' With no facility chosen, no query runs: the adapter and the rows stay as they were, and
        ' LoadEmissions still binds the grid.
        If FacDataEntry.FACID = "" Then Exit Sub
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        ' The ? markers are filled by position, so the five Adds follow the WHERE order.
        DaEMISSION = New OleDb.OleDbDataAdapter("SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY DEV, PROID, POL", cn)
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@FACID", FacDataEntry.FACID)
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@CO", FacDataEntry.CO)
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@AB", FacDataEntry.AB & "")
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@DIS", FacDataEntry.DIS & "")
        DaEMISSION.SelectCommand.Parameters.AddWithValue("@YEAR", FacDataEntry.YEAR)
        ' Cleared first so switching facilities replaces the rows instead of adding to them.
        DtEMISSION.Clear()
        DaEMISSION.Fill(DtEMISSION)
        SourceEMISSION.DataSource = DtEMISSION
    End Sub

    ''' <summary>
    ''' Shows device, process, pollutant, name, annual and hourly maximum emissions.
    ''' </summary>
    Public Sub LoadEmissions()
        DataGridView1.DataSource = SourceEMISSION
        For Each col As DataGridViewColumn In DataGridView1.Columns
            ' A column stays visible only when its data property is one of the six names; all the
            ' others are hidden. The display order follows the query's column order.
            col.Visible = Array.IndexOf(New String() {"DEV", "PROID", "POL", "TempName", "EMS", "HRMAXEMS"}, col.DataPropertyName) >= 0
        Next
    End Sub
End Class
