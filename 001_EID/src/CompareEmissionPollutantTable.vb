' Lists, and can delete, emission rows whose POL value is found in neither the POLLUTANT table of
' the utility tables database nor that of the user database. FormSettings must be called before
' the form loads, because the flag it sets decides whether TEMPEMISSION or EMISSION is read and
' deleted from. The load handler fills the grid, and the Remove Records menu runs a DELETE with
' the same condition on the same table. Both statements run on the CDatabase connection and reach
' the other two database files by bracketed path.
Imports System.Data.OleDb

Public Class CompareEmissionPollutantTable

    ''' <summary>
    ''' Set only by FormSettings; True selects TEMPEMISSION and the default False selects EMISSION.
    ''' </summary>
    Dim iTempRec As Boolean

    Sub FormSettings(ByVal TempRec As Boolean)
        iTempRec = TempRec
    End Sub
    Private Sub CompareEmissionPollutantTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPollutants()
    End Sub
    Sub LoadPollutants()
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Dim vann As OleDbConnection
        Dim cnasr As OleDbConnection
        Dim cned As OleDbConnection
        Dim ds As OleDbDataAdapter
        Dim bs As New BindingSource

        'open tables    
        vann = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.UDDatabase & "")
        cnasr = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
        cned = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        cnasr.Open()
        Try

        ' Jet treats [path].POLLUTANT as a table in another database file, so a row is listed only
        ' when its POL is missing from both pollutant tables; a POL present only in the user
        ' database is not listed.
        If iTempRec Then
            'look for pollids in tempemissiontable and not in pollutant table
            strSQL = "SELECT * FROM TEMPEMISSION WHERE NOT EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL) and NOT EXISTS (SELECT * FROM [" & GlobalVariables.UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL)"
        Else
            'look for pollids in emissiontable and not in pollutant table
            strSQL = "SELECT * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL) and NOT EXISTS (SELECT * FROM [" & GlobalVariables.UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL)"
        End If
        ' The adapter opens the closed cned connection for Fill and closes it again afterwards.
        ds = New OleDbDataAdapter(strSQL, cned)
        ds.Fill(dt)

        bs.DataSource = dt
        DataGridView1.DataSource = bs

        Finally
        'close tables
        vann.Close()
        cnasr.Close()
        cned.Close()
        End Try

        DataGridView1.AutoResizeColumns()
        ' The count is read after binding, so it reflects the rows the query returned.
        StatusLabel1.Text = "Records: " + DataGridView1.Rows.Count.ToString
    End Sub
    ''' <summary>
    ''' The value must lie within the progress bar's Minimum and Maximum, or the assignment throws;
    ''' CInt rounds the fraction.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GProgress.ProgressBar1.Value = CInt(inc)
        GProgress.Label1.Text = str
        GProgress.Refresh()
    End Sub


    Private Sub RemoveRecordsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveRecordsToolStripMenuItem.Click
        Dim vann As OleDbConnection
        Dim cnasr As OleDbConnection
        Dim cned As OleDbConnection
        Dim strSQL As String
        Dim cmd As OleDbCommand

        'open tables    
        vann = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.UDDatabase & "")
        cnasr = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
        cned = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        cnasr.Open()
        Try

        cmd = New OleDbCommand()
        cmd.Connection = cned
        ' Unlike the adapter, a command needs an already open connection; the Finally block closes
        ' it.
        cmd.Connection.Open()
        If iTempRec Then
            strSQL = "DELETE * FROM TEMPEMISSION WHERE NOT EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL) and NOT EXISTS (SELECT * FROM [" & GlobalVariables.UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL)"
        Else
            strSQL = "DELETE * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL) and NOT EXISTS (SELECT * FROM [" & GlobalVariables.UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL)"
        End If
        cmd.CommandText = strSQL
        ' The DELETE condition is evaluated again when it runs, so it removes what matches now,
        ' which can differ from the grid if the data changed since loading.
        cmd.ExecuteNonQuery()

        Finally
        'close tables
        vann.Close()
        cnasr.Close()
        cned.Close()
        End Try
        ' Reached only when the DELETE did not throw.
        MsgBox("Records have been removed.")
        Me.Close()

    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
