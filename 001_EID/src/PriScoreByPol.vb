Imports System.Data.OleDb

''' <summary>
''' The form keeps no state of its own. All of its work happens in Load, so each time it opens the
''' query runs again against whatever EMISSION and TEMPFACILITY2 hold at that moment.
''' </summary>
Public Class PriScoreByPol

    ''' <summary>
    ''' Shows the scores CalculateScores wrote to EMISSION for the facilities in TEMPFACILITY2,
    ''' summed over devices and processes for each pollutant.
    ''' </summary>
    Private Sub PriScoreByPol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String
        Dim dt As New DataTable
        ' All five key columns must match TEMPFACILITY2, so only the listed facilities appear.
        ' Grouping by the key plus POL folds every device and process row of a pollutant into one
        ' line. For example, two device rows for one pollutant, with Cancer EPP 1.5 and 2.0, show
        ' as a single row with 3.5.
        SQL = "SELECT EMISSION.FACID AS [Facility ID], EMISSION.CO AS County, EMISSION.AB AS [Air Basin], EMISSION.DIS AS District, EMISSION.YEAR AS [Year], EMISSION.POL AS [Pollutant ID], " &
              "Sum(EMISSION.CANCEREPP) AS [Cancer EPP], Sum(EMISSION.NONCANCEREPP) AS [Non-cancer EPP], Sum(EMISSION.ACUTEEPP) AS [Acute EPP], Sum(EMISSION.CHRONICEPP) AS [Chronic EPP], " &
              "Sum(EMISSION.CANCERDAP) AS [Cancer DAP], Sum(EMISSION.NONCANCERDAP) AS [Non-cancer DAP], Sum(EMISSION.ACUTEDAP) AS [Acute DAP], Sum(EMISSION.CHRONICDAP) AS [Chronic DAP] " &
              "FROM EMISSION, TEMPFACILITY2 WHERE EMISSION.FACID = TEMPFACILITY2.FACID AND EMISSION.CO = TEMPFACILITY2.CO AND EMISSION.AB = TEMPFACILITY2.AB " &
              "AND EMISSION.DIS = TEMPFACILITY2.DIS AND EMISSION.YEAR = TEMPFACILITY2.YEAR " &
              "GROUP BY EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR, EMISSION.POL " &
              "ORDER BY EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.POL"
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            Dim da As New OleDbDataAdapter(SQL, cn)
            ' Fill runs while the Using block still holds the connection open. The DataTable keeps
            ' the rows after the connection is disposed, which is why the grid is bound after End
            ' Using.
            da.Fill(dt)
        End Using
        DataGridView1.DataSource = dt
    End Sub
End Class
