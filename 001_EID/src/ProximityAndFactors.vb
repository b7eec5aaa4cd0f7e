Imports System.Data.OleDb

Public Class ProximityAndFactors

    ' The FACILITY columns behind the grid's columns 6 and on, in the order BuildFacilityFactorSQL
    ' selects them after the six key columns (facid, name, co, ab, dis, year).
    Private ReadOnly FactorColumns() As String = {"AnnualOpHour", "Proximity", "ProximityMethod", "RPF50M", "CAN_PRI_MULT", "CHRONIC_PRI_MULT", "PopDenFact",
                                                  "OtherFact1N", "OtherFact1", "OtherFact2N", "OtherFact2", "OtherFact3N", "OtherFact3", "PriorityMultiplier"}

    Private Sub ProximityAndFactors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To Math.Min(5, DataGridView1.Columns.Count - 1)
            DataGridView1.Columns(i).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Writes the edited factors back to FACILITY, one UPDATE per changed row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim source As BindingSource = DataGridView1.DataSource
        Dim table As DataTable = source.DataSource
        DataGridView1.EndEdit()
        source.EndEdit()
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            For Each row As DataRow In table.Rows
                If row.RowState = DataRowState.Modified Then
                    Dim cmd As New OleDbCommand("UPDATE FACILITY SET " & String.Join(" = ?, ", FactorColumns) & " = ? WHERE FACID = ? AND CO = ? AND AB = ? AND DIS = ? AND YEAR = ?", cn)
                    For i As Integer = 0 To FactorColumns.Length - 1
                        cmd.Parameters.AddWithValue("?", row(6 + i))
                    Next
                    For Each key As Integer In {0, 2, 3, 4, 5}
                        cmd.Parameters.AddWithValue("?", row(key))
                    Next
                    cmd.ExecuteNonQuery()
                End If
            Next
        End Using
        table.AcceptChanges()
        Me.Close()
    End Sub
End Class
