Public Class FixedTabControl
    Inherits TabControl
    ''' <summary>
    ''' Runs on every handle creation, because a recreated window handle starts again with the
    ''' default theme.
    ''' </summary>
    Private Sub Initialize(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        SetWindowTheme(Handle, "", "")
    End Sub
    Private Declare Function SetWindowTheme Lib "uxtheme.dll" (hWnd As IntPtr, Optional ByRef pszSubAppName As String = "", Optional ByRef pszSubIdList As String = "") As Integer
    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)
    End Sub
End Class
