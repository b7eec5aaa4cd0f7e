''' <summary>
''' File > New Project: the project name and the folder that will hold it. The project file is
''' &lt;folder&gt;\&lt;name&gt;.eid; Project.CreateNewProject makes it with its two databases and loads it.
''' </summary>
Public Class NewProject

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        chkAsciiKeys(e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fd As New FolderBrowserDialog
        fd.SelectedPath = TextBox2.Text
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = fd.SelectedPath
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then
            MsgBox("Please enter a project name and a folder.", MsgBoxStyle.Exclamation, "New Project")
            Exit Sub
        End If
        ProjectPath = System.IO.Path.Combine(TextBox2.Text, Trim(TextBox1.Text) & ".eid")
        Me.Close()
        CreateNewProject()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
