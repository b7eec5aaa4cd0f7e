' Stand-in for System.Data.OleDb.OleDbDataReader (Jet 4.0 provider) over an SQLite reader: field lookup ignores case,
' and a column name that several tables of the query share comes back as "table.col" / "alias.col", as Jet names it.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _r As SqliteDataReader
        Private ReadOnly _names As String()

        Private ReadOnly _connection As OleDbConnection

        Friend Sub New(connection As OleDbConnection, command As SqliteCommand, reader As SqliteDataReader)
            _connection = connection
            _command = command
            _r = reader
            connection.Readers.Add(Me)
            _names = New String(reader.FieldCount - 1) {}
            For i = 0 To _names.Length - 1
                _names(i) = reader.GetName(i)
            Next
            Dim dups = _names.GroupBy(Function(n) n, StringComparer.OrdinalIgnoreCase).Where(Function(g) g.Count() > 1).Select(Function(g) g.Key).ToList()
            If dups.Count = 0 Then Return
            ' Table -> alias as written after FROM / JOIN / "," ("facility as f", "stack s", "db1.scc").
            Dim aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim sql = command.CommandText
            Dim from = Regex.Match(sql, "\bFROM\b", RegexOptions.IgnoreCase).Index
            For Each m As Match In Regex.Matches(sql.Substring(from), "(?:\bFROM|\bJOIN|,)[\s(]*(?:\w+\.)?(\w+)(?:\s+AS)?\s+(?!(?:ON|WHERE|INNER|LEFT|RIGHT|JOIN|GROUP|ORDER|HAVING|AS)\b)(\w+)", RegexOptions.IgnoreCase)
                If Not aliases.ContainsKey(m.Groups(1).Value) Then aliases(m.Groups(1).Value) = m.Groups(2).Value
            Next
            Dim schema = reader.GetSchemaTable()
            For i = 0 To _names.Length - 1
                Dim table = TryCast(schema.Rows(i)("BaseTableName"), String)
                If String.IsNullOrEmpty(table) OrElse Not dups.Contains(_names(i), StringComparer.OrdinalIgnoreCase) Then Continue For
                Dim a As String = Nothing
                _names(i) = If(aliases.TryGetValue(table, a), a, table) & "." & _names(i)
            Next
        End Sub

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _names(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Dim i = Array.FindIndex(_names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetSchemaTable() As DataTable
            Dim t = _r.GetSchemaTable()
            For i = 0 To _names.Length - 1
                t.Rows(i)("ColumnName") = _names(i)
            Next
            Return t
        End Function

        Public Overrides Sub Close()
            _r.Close()
            _command.Dispose()
            _connection.Readers.Remove(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n = Math.Min(values.Length, _names.Length)
            For i = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _names.Length
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _r.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _r.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _r.RecordsAffected
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return _r.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return _r.NextResult()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return _r.GetValue(ordinal)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return _r.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _r.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _r.GetDataTypeName(ordinal)
        End Function

        ''' <summary>
        ''' This getter converts the value with CBool, as the getters below convert with CByte,
        ''' CInt, CDate and the like. The real OleDbDataReader getters do no conversion and throw
        ''' InvalidCastException when the column is not already of that type.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return CBool(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return CByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return _r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return CChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return _r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return CDate(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return CDec(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return CDbl(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return CSng(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return _r.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return CShort(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return CInt(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return CLng(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return CStr(GetValue(ordinal))
        End Function
    End Class

End Namespace
