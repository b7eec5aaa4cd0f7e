<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class adeEmission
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
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtUMREMS = New System.Windows.Forms.TextBox()
        Me.lblUMREMS = New System.Windows.Forms.Label()
        Me.txtEMSUP_D = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtEMSUP = New System.Windows.Forms.TextBox()
        Me.lblEMSUP = New System.Windows.Forms.Label()
        Me.txtEMSUPID = New System.Windows.Forms.TextBox()
        Me.lblEMSUPID = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtREASCH = New System.Windows.Forms.TextBox()
        Me.txtEMFACUPID = New System.Windows.Forms.TextBox()
        Me.lblEMFACUPID = New System.Windows.Forms.Label()
        Me.txtEMREL = New System.Windows.Forms.TextBox()
        Me.lblEMREL = New System.Windows.Forms.Label()
        Me.txtEMFACUP = New System.Windows.Forms.TextBox()
        Me.lblEMFACUP = New System.Windows.Forms.Label()
        Me.txtEMFACT = New System.Windows.Forms.TextBox()
        Me.txtUEMFACT = New System.Windows.Forms.TextBox()
        Me.lblUEMFACT = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPOL = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.lblPOL = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtUMREMS)
        Me.GroupBox5.Controls.Add(Me.lblUMREMS)
        Me.GroupBox5.Location = New System.Drawing.Point(405, 98)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Size = New System.Drawing.Size(326, 75)
        Me.GroupBox5.TabIndex = 310
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Emissions"
        '
        'txtUMREMS
        '
        Me.txtUMREMS.Location = New System.Drawing.Point(192, 29)
        Me.txtUMREMS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtUMREMS.MaxLength = 9
        Me.txtUMREMS.Name = "txtUMREMS"
        Me.txtUMREMS.Size = New System.Drawing.Size(120, 26)
        Me.txtUMREMS.TabIndex = 65
        '
        'lblUMREMS
        '
        Me.lblUMREMS.AutoSize = True
        Me.lblUMREMS.Location = New System.Drawing.Point(8, 34)
        Me.lblUMREMS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUMREMS.Name = "lblUMREMS"
        Me.lblUMREMS.Size = New System.Drawing.Size(173, 20)
        Me.lblUMREMS.TabIndex = 64
        Me.lblUMREMS.Text = "UnRec. EMS (area tpy)"
        '
        'txtEMSUP_D
        '
        Me.txtEMSUP_D.Location = New System.Drawing.Point(519, 58)
        Me.txtEMSUP_D.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUP_D.MaxLength = 8
        Me.txtEMSUP_D.Name = "txtEMSUP_D"
        Me.txtEMSUP_D.ReadOnly = True
        Me.txtEMSUP_D.Size = New System.Drawing.Size(210, 26)
        Me.txtEMSUP_D.TabIndex = 309
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.txtEMSUP)
        Me.GroupBox4.Controls.Add(Me.lblEMSUP)
        Me.GroupBox4.Controls.Add(Me.txtEMSUPID)
        Me.GroupBox4.Controls.Add(Me.lblEMSUPID)
        Me.GroupBox4.Location = New System.Drawing.Point(405, 186)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(326, 160)
        Me.GroupBox4.TabIndex = 308
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "History"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.Location = New System.Drawing.Point(190, 31)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(121, 26)
        Me.TextBox1.TabIndex = 75
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 28)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(168, 35)
        Me.Button1.TabIndex = 74
        Me.Button1.Text = "EMS Calc. Method"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtEMSUP
        '
        Me.txtEMSUP.Location = New System.Drawing.Point(190, 75)
        Me.txtEMSUP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUP.MaxLength = 8
        Me.txtEMSUP.Name = "txtEMSUP"
        Me.txtEMSUP.ReadOnly = True
        Me.txtEMSUP.Size = New System.Drawing.Size(121, 26)
        Me.txtEMSUP.TabIndex = 70
        '
        'lblEMSUP
        '
        Me.lblEMSUP.AutoSize = True
        Me.lblEMSUP.Location = New System.Drawing.Point(10, 80)
        Me.lblEMSUP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMSUP.Name = "lblEMSUP"
        Me.lblEMSUP.Size = New System.Drawing.Size(136, 20)
        Me.lblEMSUP.TabIndex = 69
        Me.lblEMSUP.Text = "Last EMS Update"
        '
        'txtEMSUPID
        '
        Me.txtEMSUPID.Location = New System.Drawing.Point(190, 115)
        Me.txtEMSUPID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUPID.MaxLength = 10
        Me.txtEMSUPID.Name = "txtEMSUPID"
        Me.txtEMSUPID.ReadOnly = True
        Me.txtEMSUPID.Size = New System.Drawing.Size(121, 26)
        Me.txtEMSUPID.TabIndex = 68
        '
        'lblEMSUPID
        '
        Me.lblEMSUPID.AutoSize = True
        Me.lblEMSUPID.Location = New System.Drawing.Point(10, 120)
        Me.lblEMSUPID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMSUPID.Name = "lblEMSUPID"
        Me.lblEMSUPID.Size = New System.Drawing.Size(128, 20)
        Me.lblEMSUPID.TabIndex = 67
        Me.lblEMSUPID.Text = "Person changing"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.txtREASCH)
        Me.GroupBox3.Controls.Add(Me.txtEMFACUPID)
        Me.GroupBox3.Controls.Add(Me.lblEMFACUPID)
        Me.GroupBox3.Controls.Add(Me.txtEMREL)
        Me.GroupBox3.Controls.Add(Me.lblEMREL)
        Me.GroupBox3.Controls.Add(Me.txtEMFACUP)
        Me.GroupBox3.Controls.Add(Me.lblEMFACUP)
        Me.GroupBox3.Controls.Add(Me.txtEMFACT)
        Me.GroupBox3.Controls.Add(Me.txtUEMFACT)
        Me.GroupBox3.Controls.Add(Me.lblUEMFACT)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 108)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(345, 283)
        Me.GroupBox3.TabIndex = 301
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Emission Factors"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 80)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 20)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "EMS Factor"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(14, 154)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(172, 35)
        Me.Button5.TabIndex = 72
        Me.Button5.Text = "Reason for Change"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtREASCH
        '
        Me.txtREASCH.BackColor = System.Drawing.SystemColors.Control
        Me.txtREASCH.Location = New System.Drawing.Point(207, 157)
        Me.txtREASCH.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtREASCH.MaxLength = 4
        Me.txtREASCH.Name = "txtREASCH"
        Me.txtREASCH.ReadOnly = True
        Me.txtREASCH.Size = New System.Drawing.Size(121, 26)
        Me.txtREASCH.TabIndex = 71
        '
        'txtEMFACUPID
        '
        Me.txtEMFACUPID.Location = New System.Drawing.Point(207, 197)
        Me.txtEMFACUPID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACUPID.MaxLength = 10
        Me.txtEMFACUPID.Name = "txtEMFACUPID"
        Me.txtEMFACUPID.ReadOnly = True
        Me.txtEMFACUPID.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACUPID.TabIndex = 70
        '
        'lblEMFACUPID
        '
        Me.lblEMFACUPID.AutoSize = True
        Me.lblEMFACUPID.Location = New System.Drawing.Point(9, 202)
        Me.lblEMFACUPID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMFACUPID.Name = "lblEMFACUPID"
        Me.lblEMFACUPID.Size = New System.Drawing.Size(128, 20)
        Me.lblEMFACUPID.TabIndex = 69
        Me.lblEMFACUPID.Text = "Person changing"
        '
        'txtEMREL
        '
        Me.txtEMREL.Location = New System.Drawing.Point(207, 237)
        Me.txtEMREL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMREL.MaxLength = 3
        Me.txtEMREL.Name = "txtEMREL"
        Me.txtEMREL.Size = New System.Drawing.Size(121, 26)
        Me.txtEMREL.TabIndex = 41
        '
        'lblEMREL
        '
        Me.lblEMREL.AutoSize = True
        Me.lblEMREL.Location = New System.Drawing.Point(9, 248)
        Me.lblEMREL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMREL.Name = "lblEMREL"
        Me.lblEMREL.Size = New System.Drawing.Size(168, 20)
        Me.lblEMREL.TabIndex = 39
        Me.lblEMREL.Text = "EMS Factor Reliability "
        '
        'txtEMFACUP
        '
        Me.txtEMFACUP.Location = New System.Drawing.Point(207, 117)
        Me.txtEMFACUP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACUP.MaxLength = 8
        Me.txtEMFACUP.Name = "txtEMFACUP"
        Me.txtEMFACUP.ReadOnly = True
        Me.txtEMFACUP.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACUP.TabIndex = 37
        '
        'lblEMFACUP
        '
        Me.lblEMFACUP.AutoSize = True
        Me.lblEMFACUP.Location = New System.Drawing.Point(9, 122)
        Me.lblEMFACUP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMFACUP.Name = "lblEMFACUP"
        Me.lblEMFACUP.Size = New System.Drawing.Size(186, 20)
        Me.lblEMFACUP.TabIndex = 36
        Me.lblEMFACUP.Text = "EMS Factor Last Update"
        '
        'txtEMFACT
        '
        Me.txtEMFACT.Location = New System.Drawing.Point(207, 75)
        Me.txtEMFACT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACT.Name = "txtEMFACT"
        Me.txtEMFACT.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACT.TabIndex = 30
        '
        'txtUEMFACT
        '
        Me.txtUEMFACT.Location = New System.Drawing.Point(207, 35)
        Me.txtUEMFACT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtUEMFACT.MaxLength = 10
        Me.txtUEMFACT.Name = "txtUEMFACT"
        Me.txtUEMFACT.Size = New System.Drawing.Size(121, 26)
        Me.txtUEMFACT.TabIndex = 26
        '
        'lblUEMFACT
        '
        Me.lblUEMFACT.AutoSize = True
        Me.lblUEMFACT.Location = New System.Drawing.Point(9, 40)
        Me.lblUEMFACT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUEMFACT.Name = "lblUEMFACT"
        Me.lblUEMFACT.Size = New System.Drawing.Size(188, 20)
        Me.lblUEMFACT.TabIndex = 25
        Me.lblUEMFACT.Text = "Uncontrolled EMS Factor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(392, 63)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 20)
        Me.Label3.TabIndex = 307
        Me.Label3.Text = "Last Updated"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(144, 58)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.MaxLength = 9
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(236, 26)
        Me.TextBox3.TabIndex = 306
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 63)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 20)
        Me.Label2.TabIndex = 305
        Me.Label2.Text = "Pollutant Name"
        '
        'txtPOL
        '
        Me.txtPOL.Location = New System.Drawing.Point(144, 18)
        Me.txtPOL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPOL.MaxLength = 9
        Me.txtPOL.Name = "txtPOL"
        Me.txtPOL.ReadOnly = True
        Me.txtPOL.Size = New System.Drawing.Size(112, 26)
        Me.txtPOL.TabIndex = 304
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(519, 18)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox2.MaxLength = 14
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(210, 26)
        Me.TextBox2.TabIndex = 303
        '
        'lblPOL
        '
        Me.lblPOL.AutoSize = True
        Me.lblPOL.Location = New System.Drawing.Point(16, 23)
        Me.lblPOL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPOL.Name = "lblPOL"
        Me.lblPOL.Size = New System.Drawing.Size(92, 20)
        Me.lblPOL.TabIndex = 302
        Me.lblPOL.Text = "Pollutant ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(392, 23)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 20)
        Me.Label4.TabIndex = 311
        Me.Label4.Text = "EIC"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(519, 356)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 35)
        Me.Button2.TabIndex = 312
        Me.Button2.Text = "Save"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'adeEmission
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 405)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.txtEMSUP_D)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPOL)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.lblPOL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "adeEmission"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Emission Information"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtUMREMS As TextBox
    Friend WithEvents lblUMREMS As Label
    Friend WithEvents txtEMSUP_D As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents txtEMSUP As TextBox
    Friend WithEvents lblEMSUP As Label
    Friend WithEvents txtEMSUPID As TextBox
    Friend WithEvents lblEMSUPID As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents txtREASCH As TextBox
    Friend WithEvents txtEMFACUPID As TextBox
    Friend WithEvents lblEMFACUPID As Label
    Friend WithEvents txtEMREL As TextBox
    Friend WithEvents lblEMREL As Label
    Friend WithEvents txtEMFACUP As TextBox
    Friend WithEvents lblEMFACUP As Label
    Friend WithEvents txtEMFACT As TextBox
    Friend WithEvents txtUEMFACT As TextBox
    Friend WithEvents lblUEMFACT As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPOL As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents lblPOL As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Button2 As Button
End Class
