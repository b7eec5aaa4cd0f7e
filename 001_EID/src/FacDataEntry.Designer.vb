Partial Class FacDataEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Shared NewRecordStart As Boolean = False
    Public Shared SourceFAC As New BindingSource
    Public Shared SourceRELEASE1 As New BindingSource
    Public Shared SourceDEVICE As New BindingSource
    Public Shared SourcePROCESS As New BindingSource
    Public Shared SourceEms As New BindingSource
    Public Shared SourceSUP As New BindingSource
    Public Shared SourceBLDG As New BindingSource
    Public Shared SourcePROP As New BindingSource
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        Me.Name = "FacDataEntry"
        Me.Text = "Facility Data Entry"
        Me.ResumeLayout(False)
    End Sub
End Class
