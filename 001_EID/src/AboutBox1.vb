''' <summary>
''' Sets the about dialog's caption from the application title, shows a fixed module name and the
''' HARPEIDVersion value on load, and closes when OK is clicked.
''' </summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        Label1.Text = "HARP - Emission Inventory Module"
        Label2.Text = "Version " & HARPEIDVersion
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
