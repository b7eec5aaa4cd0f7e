''' <summary>
''' The start tab. The user ID typed here is the one the project records: it becomes CUserID and
''' UserID, is kept in STARTUP.INI as LUser and is written to the user access log.
''' </summary>
Public Class StartPage

    Private Sub StartPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FStart = Me
        ComboBox1.Text = CUserID
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SetUserID()
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyCode = Keys.Enter Then SetUserID()
    End Sub

    Private Sub SetUserID()
        If Trim(ComboBox1.Text) = "" Then Exit Sub
        CUserID = Trim(ComboBox1.Text)
        UserID = CUserID
        WriteRecentProjects()
        UserLogFile(2)
        FMain.StatusLabel.Text = "User ID set to " & UserID
    End Sub
End Class
