' Stand-in for System.Data.OleDb.OleDbConnection with the Jet 4.0 provider: an ".mdb" is an SQLite file opened
' through Mono.Data.Sqlite; a workbook ("Extended Properties=Excel 8.0") is read into an in-memory SQLite database.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Private ReadOnly _attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Inner As SqliteConnection
        Friend ReadOnly Readers As New List(Of OleDbDataReader)
        Friend FilePath As String

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetFormat))
            SqliteFunction.RegisterFunction(GetType(JetText))
            SqliteFunction.RegisterFunction(GetType(JetFirst))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Setting("Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Private Function Setting(key As String) As String
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = _connectionString}
            Dim v As Object = Nothing
            Return If(b.TryGetValue(key, v), CStr(v), "")
        End Function

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim props = Setting("Extended Properties")
            Dim file = ResolvePath(Setting("Data Source"))
            If Not IO.File.Exists(file) Then Throw New OleDbException("Could not find file '" & Setting("Data Source") & "'.")
            Try
                If props.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Inner = New SqliteConnection("Data Source=:memory:")
                    Inner.Open()
                    ExcelWorkbook.Load(Inner, file, props.IndexOf("HDR=NO", StringComparison.OrdinalIgnoreCase) < 0)
                Else
                    FilePath = file
                    Inner = New SqliteConnection("Data Source=" & file & ";Journal Mode=WAL;Default Timeout=10")
                    Inner.Open()
                    Run("PRAGMA busy_timeout=10000")
                End If
            Catch ex As SqliteException
                Close()
                Throw New OleDbException(ex.Message, ex)
            End Try
            _state = ConnectionState.Open
        End Sub

        Public Overrides Sub Close()
            For Each r In Readers.ToArray()
                r.Close()
            Next
            If Inner IsNot Nothing Then
                ' Leave the file itself current for File.Copy / compaction while other connections stay open.
                If FilePath IsNot Nothing Then Try : Run("PRAGMA wal_checkpoint(PASSIVE)") : Catch : End Try
                Inner.Dispose()
            End If
            Inner = Nothing
            FilePath = Nothing
            _attached.Clear()
            _state = ConnectionState.Closed
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Friend Sub Run(sql As String)
            Using c = Inner.CreateCommand()
                c.CommandText = sql
                c.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>Schema name for a "[path].TABLE" qualifier: main for this connection's own file, else an ATTACHed file.</summary>
        Friend Function AliasFor(pathText As String) As String
            Dim file = ResolvePath(pathText)
            If FilePath IsNot Nothing AndAlso String.Equals(file, FilePath, StringComparison.OrdinalIgnoreCase) Then Return "main"
            Dim name As String = Nothing
            If _attached.TryGetValue(file, name) Then Return name
            If Not IO.File.Exists(file) Then Throw New OleDbException("Could not find file '" & pathText & "'.")
            name = "db" & (_attached.Count + 1)
            Run("ATTACH DATABASE '" & file.Replace("'", "''") & "' AS " & name)
            _attached(file) = name
            Return name
        End Function

        ''' <summary>A Windows-style path as it is on this disk: "\" as "/", each part matched regardless of case.</summary>
        Friend Shared Function ResolvePath(p As String) As String
            p = Path.GetFullPath(p.Trim().Replace("\"c, "/"c))
            Dim cur = "/"
            For Each part In p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim found As String = Nothing
                If Directory.Exists(cur) Then
                    For Each e In Directory.GetFileSystemEntries(cur)
                        Dim n = Path.GetFileName(e)
                        If n = part Then found = n : Exit For
                        If found Is Nothing AndAlso String.Equals(n, part, StringComparison.OrdinalIgnoreCase) Then found = n
                    Next
                End If
                cur = Path.Combine(cur, If(found, part))
            Next
            Return cur
        End Function

        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Dim r = Function(i As Integer) If(restrictions IsNot Nothing AndAlso restrictions.Length > i, TryCast(restrictions(i), String), Nothing)
            ' Only the Tables and Columns schema GUIDs are answered, with few columns. The real
            ' method answers more rowsets, such as Indexes, Procedures and Views, and gives each
            ' more columns, such as TABLE_GUID and DESCRIPTION for Tables.
            Dim dt As New DataTable()
            For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME"}
                dt.Columns.Add(c, GetType(String))
            Next
            Dim tables As New List(Of String())
            ' On a closed connection Inner is Nothing, so this fails with a
            ' NullReferenceException; the real method throws InvalidOperationException when the
            ' connection is not open.
            Using c = Inner.CreateCommand()
                c.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' ORDER BY name"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        tables.Add({rd.GetString(0), If(rd.GetString(1) = "view", "VIEW", "TABLE")})
                    End While
                End Using
            End Using
            If schema = OleDbSchemaGuid.Tables Then
                dt.Columns.Add("TABLE_TYPE", GetType(String))
                For Each t In tables
                    If (r(2) Is Nothing OrElse String.Equals(r(2), t(0), StringComparison.OrdinalIgnoreCase)) AndAlso
                       (r(3) Is Nothing OrElse r(3) = t(1)) Then dt.Rows.Add(Nothing, Nothing, t(0), t(1))
                Next
            ElseIf schema = OleDbSchemaGuid.Columns Then
                dt.Columns.Add("COLUMN_NAME", GetType(String))
                dt.Columns.Add("ORDINAL_POSITION", GetType(Long))
                dt.Columns.Add("IS_NULLABLE", GetType(Boolean))
                dt.Columns.Add("DATA_TYPE", GetType(Integer))
                For Each t In tables
                    If r(2) IsNot Nothing AndAlso Not String.Equals(r(2), t(0), StringComparison.OrdinalIgnoreCase) Then Continue For
                    Using c = Inner.CreateCommand()
                        c.CommandText = "PRAGMA table_info([" & t(0) & "])"
                        Using rd = c.ExecuteReader()
                            While rd.Read()
                                If r(3) IsNot Nothing AndAlso Not String.Equals(r(3), rd.GetString(1), StringComparison.OrdinalIgnoreCase) Then Continue While
                                dt.Rows.Add(Nothing, Nothing, t(0), rd.GetString(1), rd.GetInt64(0) + 1, rd.GetInt64(3) = 0, JetType(rd.GetString(2)))
                            End While
                        End Using
                    End Using
                Next
            Else
                Throw New ArgumentException("Unsupported schema " & schema.ToString())
            End If
            Return dt
        End Function

        Private Shared Function JetType(declared As String) As OleDbType
            Select Case declared.Split(" "c)(0).ToUpperInvariant()
                Case "INT", "INTEGER" : Return OleDbType.Integer
                Case "SMALLINT" : Return OleDbType.SmallInt
                Case "DOUBLE", "REAL", "FLOAT" : Return OleDbType.Double
                Case "DATETIME" : Return OleDbType.Date
                Case "BIT" : Return OleDbType.Boolean
                Case "CURRENCY" : Return OleDbType.Currency
                Case Else : Return OleDbType.WChar
            End Select
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand() With {.Connection = Me}
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The isolationLevel argument is ignored here, while the real class passes it to the
            ' provider. A closed connection gives a NullReferenceException here rather than the
            ' real InvalidOperationException.
            Return New OleDbTransaction(Me, Inner.BeginTransaction())
        End Function

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub
    End Class

    ''' <summary>
    ''' Stand-in for OleDbTransaction: an SQLite transaction on the connection. Every command on the connection
    ''' runs inside it until Commit or Rollback; closing the connection first rolls it back.
    ''' </summary>
    Public Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As OleDbConnection
        Private ReadOnly _inner As SqliteTransaction

        Friend Sub New(connection As OleDbConnection, inner As SqliteTransaction)
            _connection = connection
            _inner = inner
        End Sub

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _inner.IsolationLevel
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides Sub Commit()
            _inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            _inner.Rollback()
        End Sub
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

End Namespace
