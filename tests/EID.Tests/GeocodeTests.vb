''' <summary>
''' GlobalFunctions.gCodeLat / gCodeLong through the MSXML stand-ins against the stand-in geocoding
''' service, pointed at by STARTUP.INI [GEOCODE] URL.
''' </summary>
Public Class GeocodeTests

    <Fact>
    Public Sub AddressGivesItsLatitudeAndLongitude()
        Dim StartupIni As String = EID.AppFilesPath() & "/STARTUP.INI"
        ' The whole file is kept so that the Finally block restores it whatever the asserts do.
        Dim Original As String = File.ReadAllText(StartupIni)
        Dim Served As String = Path.Combine(Path.GetTempPath(), "eidgeo_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Served)
        File.WriteAllText(Path.Combine(Served, "addresses.csv"), "1001 I Street,Sacramento,CA,38.5803,-121.4953" & vbLf)
        Dim Server As Process = Nothing
        ' Returns the server's base URL and passes back the process through Server so that it can
        ' be killed.
        Dim Url As String = StandInServer.Start(Served, Server)
        Try
            EID.INIWrite(StartupIni, "GEOCODE", "URL", Url & "MapsService/V1/geocode")
            Assert.Equal("38.5803", EID.gCodeLat("1001 I Street", "Sacramento", "CA", ""))
            ' The lookup still matches when the address is given in different letter case.
            Assert.Equal("-121.4953", EID.gCodeLong("1001 i street", "SACRAMENTO", "CA", ""))
        Finally
            Server.Kill()
            File.WriteAllText(StartupIni, Original)
        End Try
    End Sub
End Class
