''' <summary>
''' Tab control that calls SetWindowTheme on its handle once the handle is created.
''' </summary>
Public Class FixedTabControl
    Inherits TabControl
    Private Sub Initialize(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        SetWindowTheme(Handle, "", "")
    End Sub
    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)
    End Sub
End Class
