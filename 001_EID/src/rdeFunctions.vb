Imports System.Data.OleDb
Module rdeFunctions
    ''' <summary>
    ''' Returns True when any RECEP row matches all five values.
    ''' </summary>
    Public Function CheckIfRECExists(RECID As String, CO As String, AB As String, DIS As String, RECGROUP As String) As Boolean
        Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDbCommand

        cmd.CommandText = "SELECT * FROM RECEP WHERE RECID=? AND CO=? AND AB=? AND DIS=? AND RECGROUP=?"
        ' OleDb binds ? by position, ignoring names, so keep this order. Nothing becomes "", which
        ' never matches a NULL column.
        cmd.Parameters.AddWithValue("@RECID", If(RECID, ""))
        cmd.Parameters.AddWithValue("@CO", If(CO, ""))
        cmd.Parameters.AddWithValue("@AB", If(AB, ""))
        cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
        cmd.Parameters.AddWithValue("@RECGROUP", If(RECGROUP, ""))
        cmd.Connection = Con
        cmd.Connection.Open()
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        If dr.HasRows = True Then
            cmd.Connection.Close()
            Con.Close()
            Return True
        Else
            cmd.Connection.Close()
            Con.Close()
            Return False
        End If
    End Function
End Module
