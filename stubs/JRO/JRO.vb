' Stand-in for the JRO (Jet Replication Objects) COM library: JetEngine.CompactDatabase compacts the SQLite file of the
' source Jet connection string into the destination's Data Source with VACUUM INTO.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace JRO

    Public Class JetEngine

        Public Sub CompactDatabase(source As String, destination As String)
            Dim src As New DbConnectionStringBuilder With {.ConnectionString = source}
            Dim dst As New DbConnectionStringBuilder With {.ConnectionString = destination}
            Dim target = Global.System.Data.OleDb.OleDbConnection.ResolvePath(CStr(dst("Data Source")))
            ' Connections the program dropped without closing let go of the file, as they do under COM.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Using c As New SqliteConnection("Data Source=" & Global.System.Data.OleDb.OleDbConnection.ResolvePath(CStr(src("Data Source"))) & ";FailIfMissing=True;Default Timeout=2")
                c.Open()
                Using cmd = c.CreateCommand()
                    ' Like Jet, refuse while any other connection has the file open ("database is locked").
                    For Each stmt In {"PRAGMA locking_mode=EXCLUSIVE", "BEGIN EXCLUSIVE", "COMMIT", "VACUUM INTO '" & target.Replace("'", "''") & "'"}
                        cmd.CommandText = stmt
                        cmd.ExecuteNonQuery()
                    Next
                End Using
            End Using
        End Sub

    End Class

End Namespace
