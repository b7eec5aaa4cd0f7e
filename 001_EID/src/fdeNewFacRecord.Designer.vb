<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeNewFacRecord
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
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.txtFSIC = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(12, 12)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.TabIndex = 0
        '
        'txtAB
        '
        Me.txtAB.Location = New System.Drawing.Point(12, 40)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.TabIndex = 1
        '
        'txtDIS
        '
        Me.txtDIS.Location = New System.Drawing.Point(12, 68)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.TabIndex = 2
        '
        'txtFSIC
        '
        Me.txtFSIC.Location = New System.Drawing.Point(12, 96)
        Me.txtFSIC.Name = "txtFSIC"
        Me.txtFSIC.TabIndex = 3
        '
        'fdeNewFacRecord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 136)
        Me.Controls.Add(Me.txtFSIC)
        Me.Controls.Add(Me.txtDIS)
        Me.Controls.Add(Me.txtAB)
        Me.Controls.Add(Me.txtCO)
        Me.Name = "fdeNewFacRecord"
        Me.Text = "New Facility Record"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents txtAB As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS As System.Windows.Forms.TextBox
    Friend WithEvents txtFSIC As System.Windows.Forms.TextBox
End Class
