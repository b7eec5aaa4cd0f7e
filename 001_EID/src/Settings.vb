''' <summary>
''' Tools > Settings: the 7-Zip program that "Add Project to Zip Archive" runs, kept in STARTUP.INI
''' (ZIPPROGRAM FILEPATH), and the clearing of the last user and of the user access log.
''' </summary>
Public Class Settings

    Private Sub Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ZipFilePath
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "All Files (*.*)|*.*"
        fd.Title = "7-Zip Program"
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = fd.FileName
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CUserID = ""
        ClearLUser()
        Label2.Text = "Last user cleared."
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ClearUserLogFile()
        Label2.Text = "User access log cleared."
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ZipFilePath = Trim(TextBox1.Text)
        WriteRecentProjects()
        Me.Close()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
End Class
