Imports System.Data.OleDb

''' <summary>
''' Lists the EMISSION rows (TempEMISSION when TempRec is True) whose pollutant ID the CONVERSIONS
''' table of the utility database marks obsolete, and replaces those IDs by their REPLACEMENTID or
''' removes the rows. The rows are those CheckforOldPollutants counts.
''' </summary>
Public Class OldPollutantCheck

    Dim iTempRec As Boolean

    ''' <summary>
    ''' Call this before showing the form, because Load runs the query at once.
    ''' </summary>
    Public Sub FormSettings(ByVal TempRec As Boolean)
        iTempRec = TempRec
    End Sub

    Private Sub OldPollutantCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPollutants()
    End Sub

    Sub LoadPollutants()
        Dim dt As New DataTable
        Dim T As String = If(iTempRec, "TempEMISSION", "EMISSION")
        Dim strSQL As String = "SELECT " & T & ".YEAR, " & T & ".FACID, " & T & ".CO, " & T & ".AB, " & T & ".DIS, " & T & ".DEV, " & T & ".PROID, " & T & ".POL, CONVERSIONS.REPLACEMENTPOLABBREV, CONVERSIONS.REPLACEMENTID" & _
                               " FROM " & T & ", [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS WHERE CONVERSIONS.POL = " & T & ".POL"
        Dim cned As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim ds As New OleDbDataAdapter(strSQL, cned)
        ds.Fill(dt)
        DataGridView1.DataSource = dt
        DataGridView1.AutoResizeColumns()
        StatusLabel1.Text = "Records: " + DataGridView1.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Obsolete IDs that have a replacement take it; the others stay listed.
    ''' </summary>
    Private Sub ReplaceIDsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReplaceIDsToolStripMenuItem.Click
        Dim T As String = If(iTempRec, "TempEMISSION", "EMISSION")
        RunStatement("UPDATE " & T & " INNER JOIN [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS ON CONVERSIONS.POL = " & T & ".POL" & _
                     " SET " & T & ".POL = CONVERSIONS.REPLACEMENTID WHERE CONVERSIONS.REPLACEMENTID IS NOT NULL")
        LoadPollutants()
    End Sub

    Private Sub RemoveRecordsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveRecordsToolStripMenuItem.Click
        Dim T As String = If(iTempRec, "TempEMISSION", "EMISSION")
        RunStatement("DELETE * FROM " & T & " WHERE EXISTS (SELECT * FROM [" & GlobalVariables.CCEIDARSUtilityTables & "].CONVERSIONS WHERE CONVERSIONS.POL = " & T & ".POL)")
        LoadPollutants()
    End Sub

    Sub RunStatement(ByVal strSQL As String)
        Dim cned As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim cmd As New OleDbCommand(strSQL, cned)
        cned.Open()
        cmd.ExecuteNonQuery()
        cned.Close()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
