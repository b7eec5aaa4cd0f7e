<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeDeviceSub
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtEQUNITC = New System.Windows.Forms.TextBox()
        Me.txtEQTYPEC = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtEQUNITC
        '
        Me.txtEQUNITC.Location = New System.Drawing.Point(12, 12)
        Me.txtEQUNITC.Name = "txtEQUNITC"
        Me.txtEQUNITC.TabIndex = 0
        '
        'txtEQTYPEC
        '
        Me.txtEQTYPEC.Location = New System.Drawing.Point(12, 40)
        Me.txtEQTYPEC.Name = "txtEQTYPEC"
        Me.txtEQTYPEC.TabIndex = 1
        '
        'fdeDeviceSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 100)
        Me.Controls.Add(Me.txtEQTYPEC)
        Me.Controls.Add(Me.txtEQUNITC)
        Me.Name = "fdeDeviceSub"
        Me.Text = "Device"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEQUNITC As System.Windows.Forms.TextBox
    Friend WithEvents txtEQTYPEC As System.Windows.Forms.TextBox
End Class
