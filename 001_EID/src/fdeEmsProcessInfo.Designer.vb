<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeEmsProcessInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeEmsProcessInfo))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.txtSIC = New System.Windows.Forms.TextBox()
        Me.txtSCC = New System.Windows.Forms.TextBox()
        Me.txtPRUNITS = New System.Windows.Forms.TextBox()
        Me.txtPR = New System.Windows.Forms.TextBox()
        Me.lblPRUNITS = New System.Windows.Forms.Label()
        Me.lblPR = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.txtSIC)
        Me.Panel1.Controls.Add(Me.txtSCC)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(265, 148)
        Me.Panel1.TabIndex = 89
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = "SCC"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "SIC"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 125)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 13)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "REIC"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(40, 122)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(216, 20)
        Me.TextBox5.TabIndex = 86
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(9, 96)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(246, 20)
        Me.TextBox4.TabIndex = 85
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(10, 36)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(245, 20)
        Me.TextBox3.TabIndex = 84
        '
        'txtSIC
        '
        Me.txtSIC.Location = New System.Drawing.Point(36, 8)
        Me.txtSIC.MaxLength = 14
        Me.txtSIC.Name = "txtSIC"
        Me.txtSIC.ReadOnly = True
        Me.txtSIC.Size = New System.Drawing.Size(219, 20)
        Me.txtSIC.TabIndex = 35
        '
        'txtSCC
        '
        Me.txtSCC.Location = New System.Drawing.Point(40, 69)
        Me.txtSCC.MaxLength = 14
        Me.txtSCC.Name = "txtSCC"
        Me.txtSCC.ReadOnly = True
        Me.txtSCC.Size = New System.Drawing.Size(215, 20)
        Me.txtSCC.TabIndex = 34
        '
        'txtPRUNITS
        '
        Me.txtPRUNITS.Location = New System.Drawing.Point(113, 171)
        Me.txtPRUNITS.MaxLength = 4
        Me.txtPRUNITS.Name = "txtPRUNITS"
        Me.txtPRUNITS.ReadOnly = True
        Me.txtPRUNITS.Size = New System.Drawing.Size(155, 20)
        Me.txtPRUNITS.TabIndex = 108
        '
        'txtPR
        '
        Me.txtPR.Location = New System.Drawing.Point(158, 197)
        Me.txtPR.MaxLength = 4
        Me.txtPR.Name = "txtPR"
        Me.txtPR.ReadOnly = True
        Me.txtPR.Size = New System.Drawing.Size(110, 20)
        Me.txtPR.TabIndex = 107
        '
        'lblPRUNITS
        '
        Me.lblPRUNITS.AutoSize = True
        Me.lblPRUNITS.Location = New System.Drawing.Point(9, 174)
        Me.lblPRUNITS.Name = "lblPRUNITS"
        Me.lblPRUNITS.Size = New System.Drawing.Size(98, 13)
        Me.lblPRUNITS.TabIndex = 106
        Me.lblPRUNITS.Text = "Process Rate Units"
        '
        'lblPR
        '
        Me.lblPR.AutoSize = True
        Me.lblPR.Location = New System.Drawing.Point(9, 200)
        Me.lblPR.Name = "lblPR"
        Me.lblPR.Size = New System.Drawing.Size(71, 13)
        Me.lblPR.TabIndex = 105
        Me.lblPR.Text = "Process Rate"
        '
        'fdeEmsProcessInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(288, 228)
        Me.Controls.Add(Me.txtPRUNITS)
        Me.Controls.Add(Me.txtPR)
        Me.Controls.Add(Me.lblPRUNITS)
        Me.Controls.Add(Me.lblPR)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fdeEmsProcessInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Information"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label16 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents txtSIC As TextBox
    Friend WithEvents txtSCC As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPRUNITS As TextBox
    Friend WithEvents txtPR As TextBox
    Friend WithEvents lblPRUNITS As Label
    Friend WithEvents lblPR As Label
End Class
