''' <summary>
''' Lists the priority scores CalculateScores wrote on each emission of the facility shown in the
''' facility window.
''' </summary>
Public Class PriScoreByPollutant

    Private Sub PriScoreByPollutant_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As New DataTable
        Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            ' OleDb matches ? placeholders by position, not by name. The parameters below must
            ' therefore be added in the same FACID, CO, AB, DIS, YEAR order as the WHERE clause.
            Dim da As New OleDb.OleDbDataAdapter("SELECT DEV AS [Device ID], PROID AS [Process ID], POL AS [Pollutant ID], TempName AS [Pollutant], EMS AS [Annual EMS], HRMAXEMS AS [Hourly Max EMS], " &
                "CANCEREPP AS [Cancer EPP], NONCANCEREPP AS [Non-cancer EPP], ACUTEEPP AS [Acute EPP], CHRONICEPP AS [Chronic EPP], " &
                "CANCERDAP AS [Cancer DAP], NONCANCERDAP AS [Non-cancer DAP], ACUTEDAP AS [Acute DAP], CHRONICDAP AS [Chronic DAP] " &
                "FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY DEV, PROID, POL", cn)
            da.SelectCommand.Parameters.AddWithValue("FACID", FacDataEntry.FACID)
            da.SelectCommand.Parameters.AddWithValue("CO", FacDataEntry.CO)
            ' Concatenating an empty string turns a Nothing AB or DIS into an empty string, so the
            ' parameter always gets a value. Such a row then matches only an empty AB or DIS.
            da.SelectCommand.Parameters.AddWithValue("AB", FacDataEntry.AB & "")
            da.SelectCommand.Parameters.AddWithValue("DIS", FacDataEntry.DIS & "")
            da.SelectCommand.Parameters.AddWithValue("YEAR", FacDataEntry.YEAR)
            da.Fill(dt)
        End Using
        ' Binding the filled table replaces whatever the grid showed before. The columns take the
        ' display names from the AS aliases.
        DataGridView1.DataSource = dt
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
