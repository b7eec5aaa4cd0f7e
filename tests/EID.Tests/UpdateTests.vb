''' <summary>
''' Help > Check for Updates against the stand-in update server (stubs/WebServer), pointed at by
''' STARTUP.INI [UPDATE] URL.
''' </summary>
Public Class UpdateTests

    ''' <summary>
    ''' Replaces the update URL in STARTUP.INI with a local server that serves a version XML and a
    ''' table file, then drives the update window through a download and checks the file and the
    ''' recorded version.
    ''' </summary>
    <Fact>
    Public Sub NewerCeidarsTablesAreListedDownloadedAndRecorded()
        Dim StartupIni As String = EID.AppFilesPath() & "/STARTUP.INI"
        ' The original text is kept so that the Finally block can restore it, even when an
        ' assertion fails.
        Dim Original As String = File.ReadAllText(StartupIni)
        Dim Served As String = Path.Combine(Path.GetTempPath(), "eidupd_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Served)
        Dim Server As Process = Nothing
        Dim Url As String = StandInServer.Start(Served, Server)
        ' The HARP and health table values repeat what the program already has, which leaves
        ' CEIDARSNEW.mdb as the expected first row. Its URL points back at the same server.
        File.WriteAllText(Path.Combine(Served, "harpcversion.xml"),
            "<?xml version=""1.0""?><V><HARP>" & EID.HARPEIDVersion & "</HARP><HARPUpgradeInstructions/>" &
            "<HealthTable>" & EID.INIRead(StartupIni, "VERSION", "HEALTHTABLE", "") & "</HealthTable><HealthURL/><HealthFileSize/><HealthDesc/>" &
            "<CEIDARS>CEIDARSNEW.mdb</CEIDARS><CEIDARSURL>" & Url & "CEIDARSNEW.mdb</CEIDARSURL><CEIDARSFileSize>1 KB</CEIDARSFileSize>" &
            "<CEIDARSDesc>New tables</CEIDARSDesc><UserDatabase/><UserDatabaseURL/><UserDatabaseFileSize/><UserDatabaseDesc/></V>")
        ' Only the body "tables" is checked after the download, so the served file does not have
        ' to be a real database.
        File.WriteAllText(Path.Combine(Served, "CEIDARSNEW.mdb"), "tables")
        Dim Downloaded As String = EID.AppFilesPath() & "/Tables/CEIDARSNEW.mdb"
        Try
            EID.INIWrite(StartupIni, "UPDATE", "URL", Url & "harpcversion.xml")
            EID.LoadRecentProjects()

            EID.GetCurrentVersionFromXMLonURL()

            ' Single throws unless exactly one update window is open.
            Dim Window As EID.UpdateWindow = Application.OpenForms.OfType(Of EID.UpdateWindow)().Single()
            Assert.Equal("CEIDARSNEW.mdb", Window.ListView1.Items(0).Text)
            Window.btnDownload.PerformClick()
            ' Application.DoEvents lets the download finish while the test waits. The loop polls
            ' column 3 of the first row for up to 20 seconds. If that time runs out, the assertion
            ' on the file reports the failure.
            Dim Until As Date = Now.AddSeconds(20)
            Do While Window.ListView1.Items(0).SubItems(3).Text <> "Successfully Installed" AndAlso Now < Until
                Application.DoEvents()
            Loop
            Assert.Equal("tables", File.ReadAllText(Downloaded))
            Assert.Equal("CEIDARSNEW.mdb", EID.INIRead(StartupIni, "VERSION", "CEIDARS", ""))
            Window.Close()
        Finally
            ' File.Delete does not throw when the download never arrived.
            Server.Kill()
            File.WriteAllText(StartupIni, Original)
            File.Delete(Downloaded)
        End Try
    End Sub
End Class
