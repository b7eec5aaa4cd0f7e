<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportDataViaHARPDatabase
    Inherits ExportDataToCEIDARSTraFile

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Visible = False
        '
        'Button9
        '
        Me.Button9.Location = Me.Button3.Location
        Me.Button9.Name = "Button9"
        Me.Button9.Size = Me.Button3.Size
        Me.Button9.TabIndex = 7
        Me.Button9.Text = "Export"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ExportDataViaHARPDatabase
        '
        Me.Controls.Add(Me.Button9)
        Me.Name = "ExportDataViaHARPDatabase"
        Me.Text = "Export Data to HARP Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button9 As System.Windows.Forms.Button
End Class
