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
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() File.WriteAllText(StartupIni, Original)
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
