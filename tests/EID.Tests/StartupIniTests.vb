''' <summary>
''' STARTUP.INI and the project file are Windows-style INI files read and written through
''' INIRead and INIWrite, as Project.vb does.
''' </summary>
Public Class StartupIniTests

    <Fact>
    Public Sub RecentProjectsRoundTripThroughStartupIni()
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".INI")
        File.WriteAllLines(ini, {"[RECENT PROJECTS]", "RP1=C:\a.eid", "", "[VERSION]", "UserDatabase=2"})
        Try
            EID.INIWrite(ini, "RECENT PROJECTS", "RP2", "C:\b.eid")
            EID.INIWrite(ini, "version", "userdatabase", "2.1")
            EID.INIWrite(ini, "ZIPPROGRAM", "FILEPATH", "/usr/bin/7z")

            Assert.Equal("C:\a.eid", EID.INIRead(ini, "RECENT PROJECTS", "RP1", ""))
            Assert.Equal("C:\b.eid", EID.INIRead(ini, "Recent Projects", "rp2", ""))
            Assert.Equal("2.1", EID.INIRead(ini, "VERSION", "UserDatabase", ""))
            Assert.Equal("/usr/bin/7z", EID.INIRead(ini, "ZIPPROGRAM", "FILEPATH", ""))
            Assert.Equal("none", EID.INIRead(ini, "VERSION", "LUser", "none"))
            ' The new key lands inside its section, before the blank line that ends it.
            Assert.Equal("RP2=C:\b.eid", File.ReadAllLines(ini)(2))
        Finally
            File.Delete(ini)
        End Try
    End Sub
End Class
