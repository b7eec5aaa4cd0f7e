' Fills ListBox1 with details of the database file named in CDatabase, then appends three entries
' read from its VERSION_INFO table. The load handler calls the file-info method first because it
' clears the list, and the version lines are added after it. The version query builds its
' connection from CDatabase, not from its parameter.
Imports System.Data.OleDb
Imports System.IO

Public Class DatabaseVersion

    Private CEIDARSDatabase As String
    Private HealthTable As String
    Private af As String

    Private Sub DatabaseVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetGetDatabaseFileInfo(CDatabase)
        GetDatabaseVInfo(CDatabase)
    End Sub

    Public Sub GetGetDatabaseFileInfo(ByVal Filename As String)
        Dim info As New FileInfo(Filename)
        With ListBox1.Items
            Dim KBytes As Single
            Dim sizeSuffix As String

            .Clear()

            'Add information about the database.
            .Add("File Name: " & info.FullName)
            .Add("Creation Time: " & info.CreationTime)
            .Add("Last Access Time: " & info.LastAccessTime)
            .Add("Last Write Time: " & info.LastWriteTime)
            ' The size is scaled down by 1024 while it is at least 1024. For example, 3,145,728
            ' bytes gives 3072 KB, which is at least 1024, so it becomes 3 MB, which is below
            ' 1024, so the suffix stays MB.
            KBytes = CSng(info.Length / 1024)
            sizeSuffix = "KB"
            If KBytes > 1024 Or KBytes = 1024 Then
                KBytes = KBytes / 1024
                sizeSuffix = "MB"
                If KBytes > 1024 Or KBytes = 1024 Then
                    KBytes = KBytes / 1024
                    sizeSuffix = "GB"
                End If
            End If

            ' Formatting with "000.00" rounds to two decimals, and CSng turns the text back into a
            ' number. Leading zeros are therefore lost, so "003.00" is shown as 3.
            KBytes = CSng(Format(KBytes, "000.00"))
            .Add("Size: " & CStr(KBytes) & " " & sizeSuffix)
        End With
        info = Nothing
    End Sub

    Public Sub GetDatabaseVInfo(ByVal Filename As String)
        Dim SQL As String = ""
        ' Uses the Jet 4.0 OLE DB provider on the file at CDatabase. The same connection is opened
        ' and closed around each of the three queries.
        Dim c As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDbCommand()

        SQL = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='CEIDARSVersion'"
        cmd.CommandText = SQL
        cmd.Connection = c
        cmd.Connection.Open()
        ' ExecuteScalar returns the first column of the first row. When no row matches it returns
        ' Nothing, and CStr turns that into an empty string.
        CEIDARSDatabase = CStr(cmd.ExecuteScalar)
        c.Close()

        SQL = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='DatabaseVersion'"
        cmd.CommandText = SQL
        cmd.Connection = c
        cmd.Connection.Open()
        ' af holds the DatabaseVersion entry, which is listed before the other two values.
        af = CStr(cmd.ExecuteScalar)
        c.Close()

        SQL = "SELECT [VALUE] FROM VERSION_INFO WHERE PARAM='HealthTable'"
        cmd.CommandText = SQL
        cmd.Connection = c
        cmd.Connection.Open()
        HealthTable = CStr(cmd.ExecuteScalar)
        c.Close()

        With Me.ListBox1.Items
            .Add("Database Version: " & af)
            .Add("Using CEIDARS Utility Database: " & CEIDARSDatabase)
            .Add("Using Health Table: " & HealthTable)
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
