Imports System.Data.OleDb

Module HelperFunctions

    Public Function GetDevName(ByVal YEAR As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal FACID As String, ByVal DEV As String) As String

        ' An empty or Nothing DEV returns "" before any database work, so CDbl below never sees an
        ' empty device number.
        If String.IsNullOrEmpty(DEV) Then
            Return ""
        End If

        Dim Name As String

        ' OleDb placeholders are positional, so the parameters must be added in the same order as
        ' the ? marks; the "@" names are ignored for matching.
        Dim SQL As String = "SELECT DEVNM FROM DEVICE 
                                    WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=?"

        Using Connection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
            Using SQLCommand As New System.Data.OleDb.OleDbCommand(SQL, Connection)
                ' CDbl throws InvalidCastException on non-numeric text, for example FACID "abc",
                ' so the numeric keys must hold numbers.
                SQLCommand.Parameters.AddWithValue("@FACID", CDbl(FACID))
                SQLCommand.Parameters.AddWithValue("@CO", CDbl(CO))
                ' Nothing is replaced with an empty string, so AB and DIS always carry a value.
                SQLCommand.Parameters.AddWithValue("@AB", If(AB, ""))
                SQLCommand.Parameters.AddWithValue("@DIS", If(DIS, ""))
                SQLCommand.Parameters.AddWithValue("@YEAR", CDbl(YEAR))
                SQLCommand.Parameters.AddWithValue("@DEV", CDbl(DEV))
                Connection.Open()
                ' ExecuteScalar returns the first column of the first row; Convert.ToString turns
                ' both "no row" (Nothing) and a null DEVNM (DBNull) into "".
                Name = Convert.ToString(SQLCommand.ExecuteScalar())
            End Using
        End Using

        Return Name

    End Function

    Public Function GetProcessDesc(ByVal YEAR As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal FACID As String, ByVal DEV As String, ByVal PROID As String) As String
        ' Only PROID is checked here, so an empty DEV with a non-empty PROID still reaches CDbl
        ' and throws.
        If String.IsNullOrEmpty(PROID) Then
            Return ""
        End If

        Dim ProcessDescription As String

        Dim SQL As String = "SELECT PRDESC FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"

        Using Connection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
            Using SQLCommand As New System.Data.OleDb.OleDbCommand(SQL, Connection)
                SQLCommand.Parameters.AddWithValue("@FACID", CDbl(FACID))
                SQLCommand.Parameters.AddWithValue("@CO", CDbl(CO))
                SQLCommand.Parameters.AddWithValue("@AB", If(AB, ""))
                SQLCommand.Parameters.AddWithValue("@DIS", If(DIS, ""))
                SQLCommand.Parameters.AddWithValue("@YEAR", CDbl(YEAR))
                SQLCommand.Parameters.AddWithValue("@DEV", CDbl(DEV))
                ' PROID is the seventh ? in the SQL, so it must stay the last parameter added.
                SQLCommand.Parameters.AddWithValue("@PROID", CDbl(PROID))
                Connection.Open()
                ProcessDescription = Convert.ToString(SQLCommand.ExecuteScalar())
            End Using
        End Using

        Return ProcessDescription

    End Function

End Module
