Public Class ProjectTests

    <Fact>
    Public Sub NewProjectLoadsItsDatabases()
        Dim ProjectFile As String = TestProject.Create()
        Assert.True(EID.LoadProjectFlag)
        Assert.True(File.Exists(EID.CDatabase))
        Assert.Equal(Path.Combine(Path.GetDirectoryName(ProjectFile), "Test.mdb"), EID.CDatabase.Replace("\", "/"))
    End Sub
End Class
