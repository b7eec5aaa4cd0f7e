Imports System.Data.OleDb

''' <summary>
''' Lists the emission records whose pollutant ID is obsolete (listed in CONVERSIONS, shown with its
''' replacement) or unknown (in neither pollutant table), and updates or removes them.
''' </summary>
Public Class OldPollutantCheck

    Dim iTempRec As Boolean

    ''' <summary>
    ''' True works on TempEMISSION (an import in progress), False on EMISSION. Call before showing
    ''' the form, because Load runs the query.
    ''' </summary>
    Public Sub FormSettings(ByVal TempRec As Boolean)
        iTempRec = TempRec
    End Sub

    Private Sub OldPollutantCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPollutants()
    End Sub

    Private Function EmsTable() As String
        Return If(iTempRec, "TempEMISSION", "EMISSION")
    End Function

    Private Function OldPollutants() As String
        Return "(" & EmsTable() & ".POL IN (SELECT POL FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS) OR " &
            "(NOT EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = " & EmsTable() & ".POL) AND " &
            "NOT EXISTS (SELECT * FROM [" & GlobalVariables.UDDatabase & "].POLLUTANT WHERE POLLUTANT.POL = " & EmsTable() & ".POL)))"
    End Function

    Sub LoadPollutants()
        Dim dt As New DataTable
        Dim cned As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim ds As New OleDbDataAdapter("SELECT " & EmsTable() & ".YEAR, FACID, CO, AB, DIS, DEV, PROID, " & EmsTable() & ".POL, REPLACEMENTPOLABBREV, REPLACEMENTID FROM " &
            EmsTable() & " LEFT JOIN [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS ON CONVERSIONS.POL = " & EmsTable() & ".POL WHERE " & OldPollutants(), cned)
        ds.Fill(dt)
        DataGridView1.DataSource = dt
        DataGridView1.AutoResizeColumns()
        StatusLabel1.Text = "Records: " & dt.Rows.Count
    End Sub

    Private Sub Execute(ByVal strSQL As String)
        Dim cmd As New OleDbCommand(strSQL, New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & ""))
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        cmd.Connection.Close()
        LoadPollutants()
    End Sub

    ''' <summary>
    ''' Obsolete IDs take their replacement ID; unknown IDs have none and stay listed.
    ''' </summary>
    Private Sub UpdatePollutantsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdatePollutantsToolStripMenuItem.Click
        Execute("UPDATE " & EmsTable() & " INNER JOIN [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS ON CONVERSIONS.POL = " & EmsTable() &
                ".POL SET " & EmsTable() & ".POL = CONVERSIONS.REPLACEMENTID")
    End Sub

    Private Sub RemoveRecordsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveRecordsToolStripMenuItem.Click
        Execute("DELETE * FROM " & EmsTable() & " WHERE " & OldPollutants())
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
