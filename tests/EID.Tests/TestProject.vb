Imports System.Data.Common

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Makes a new project as File > New Project does (Project.CreateNewProject on a path in a fresh
''' temporary folder), with the main window as FMain. The program's state is global, so the
''' tests run one at a time.
''' </summary>
Public Module TestProject

    Public Function Create(Optional ByVal Name As String = "Test") As String
        If EID.FMain Is Nothing Then
            ' Loading a project rewrites STARTUP.INI (recent projects, user); it is put back at the end.
            Dim StartupIni As String = EID.AppFilesPath() & "/STARTUP.INI"
            Dim Original As String = File.ReadAllText(StartupIni)
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() File.WriteAllText(StartupIni, Original)
        End If
        ' A fresh main window, with no tabs or facility window left from another test; it is not shown, since its Load
        ' would read the test host's command line.
        EID.FMain = New EID.Main
        EID.OpenedTabs = ""
        EID.FDEFacDataEntry = Nothing
        EID.LoadRecentProjects()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "eidtest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        EID.ProjectPath = Path.Combine(Folder, Name & ".eid")
        EID.CreateNewProject()
        Return EID.ProjectPath
    End Function
End Module

''' <summary>
''' Starts the stand-in web server (stubs/WebServer) on a free port of 127.0.0.1, serving Folder;
''' returns its base address.
''' </summary>
Public Module StandInServer

    Public Function Start(ByVal Folder As String, ByRef Server As Process) As String
        Dim Port As Integer = New Random().Next(20000, 30000)
        Server = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebServer.exe") & """ """ & Folder & """ " & Port)
        Threading.Thread.Sleep(1500)
        Return "http://127.0.0.1:" & Port & "/"
    End Function
End Module

''' <summary>
''' Runs SQL on a database file (an SQLite file here) through the program's own database stand-in, the ? marks
''' taking Values in order. The stand-in's OleDbConnection is compiled into EID, and can only be named here by
''' reflection: System.Data declares a class of the same name.
''' </summary>
Public Module TestDb

    ''' <summary>Runs a statement or a query; gives the first value of the first row (Nothing when there is none).</summary>
    Public Function Sql(ByVal Db As String, ByVal Text As String, ParamArray Values() As Object) As Object
        Return Run(Db, Text, Values, Function(Cmd) Cmd.ExecuteScalar())
    End Function

    ''' <summary>All the rows of a query.</summary>
    Public Function Query(ByVal Db As String, ByVal Text As String, ParamArray Values() As Object) As DataTable
        Return Run(Db, Text, Values, Function(Cmd)
                                         Dim Rows As New DataTable
                                         Rows.Load(Cmd.ExecuteReader())
                                         Return Rows
                                     End Function)
    End Function

    ''' <summary>The number of rows of From: a table, with a WHERE clause if wanted.</summary>
    Public Function Count(ByVal Db As String, ByVal From As String) As Integer
        Return CInt(Sql(Db, "SELECT COUNT(*) FROM " & From))
    End Function

    Private Function Run(Of T)(ByVal Db As String, ByVal Text As String, ByVal Values() As Object, ByVal Result As Func(Of DbCommand, T)) As T
        Dim Provider As Type = GetType(EID.Main).Assembly.GetType("System.Data.OleDb.OleDbConnection")
        Using Conn As DbConnection = Activator.CreateInstance(Provider, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db)
            Conn.Open()
            Dim Cmd As DbCommand = Conn.CreateCommand()
            Cmd.CommandText = Text
            For Each V In Values
                Dim P As DbParameter = Cmd.CreateParameter()
                P.Value = V
                Cmd.Parameters.Add(P)
            Next
            Return Result(Cmd)
        End Using
    End Function
End Module
