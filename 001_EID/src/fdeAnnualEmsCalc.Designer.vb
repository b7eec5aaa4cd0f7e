<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeAnnualEmsCalc
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeAnnualEmsCalc))
    Me.TextBox3 = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtPOL = New System.Windows.Forms.TextBox()
    Me.lblPOL = New System.Windows.Forms.Label()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TextBox2 = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.TextBox4 = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.TextBox6 = New System.Windows.Forms.TextBox()
    Me.TextBox5 = New System.Windows.Forms.TextBox()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TextBox3
    '
    Me.TextBox3.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox3.Location = New System.Drawing.Point(101, 38)
    Me.TextBox3.MaxLength = 9
    Me.TextBox3.Name = "TextBox3"
    Me.TextBox3.ReadOnly = True
    Me.TextBox3.Size = New System.Drawing.Size(336, 20)
    Me.TextBox3.TabIndex = 294
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(16, 41)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(79, 13)
    Me.Label2.TabIndex = 293
    Me.Label2.Text = "Pollutant Name"
    '
    'txtPOL
    '
    Me.txtPOL.BackColor = System.Drawing.SystemColors.Control
    Me.txtPOL.Location = New System.Drawing.Point(101, 12)
    Me.txtPOL.MaxLength = 9
    Me.txtPOL.Name = "txtPOL"
    Me.txtPOL.ReadOnly = True
    Me.txtPOL.Size = New System.Drawing.Size(76, 20)
    Me.txtPOL.TabIndex = 292
    '
    'lblPOL
    '
    Me.lblPOL.AutoSize = True
    Me.lblPOL.Location = New System.Drawing.Point(16, 15)
    Me.lblPOL.Name = "lblPOL"
    Me.lblPOL.Size = New System.Drawing.Size(62, 13)
    Me.lblPOL.TabIndex = 291
    Me.lblPOL.Text = "Pollutant ID"
    '
    'TextBox1
    '
    Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox1.Location = New System.Drawing.Point(246, 68)
    Me.TextBox1.MaxLength = 9
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.ReadOnly = True
    Me.TextBox1.Size = New System.Drawing.Size(96, 20)
    Me.TextBox1.TabIndex = 296
    Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(16, 71)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(110, 13)
    Me.Label1.TabIndex = 295
    Me.Label1.Text = "MaxHR Process Rate"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(348, 71)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(31, 13)
    Me.Label3.TabIndex = 297
    Me.Label3.Text = "Units"
    '
    'TextBox2
    '
    Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox2.Location = New System.Drawing.Point(246, 97)
    Me.TextBox2.MaxLength = 9
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.ReadOnly = True
    Me.TextBox2.Size = New System.Drawing.Size(96, 20)
    Me.TextBox2.TabIndex = 299
    Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(16, 100)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(103, 13)
    Me.Label4.TabIndex = 298
    Me.Label4.Text = "Emission Factor (EF)"
    '
    'TextBox4
    '
    Me.TextBox4.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox4.Location = New System.Drawing.Point(246, 126)
    Me.TextBox4.MaxLength = 9
    Me.TextBox4.Name = "TextBox4"
    Me.TextBox4.ReadOnly = True
    Me.TextBox4.Size = New System.Drawing.Size(96, 20)
    Me.TextBox4.TabIndex = 301
    Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TextBox4.Visible = False
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(16, 129)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(90, 13)
    Me.Label5.TabIndex = 300
    Me.Label5.Text = "Percent Sulfur (S)"
    Me.Label5.Visible = False
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.TextBox6)
    Me.GroupBox1.Controls.Add(Me.TextBox5)
    Me.GroupBox1.Controls.Add(Me.Button1)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 160)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(425, 90)
    Me.GroupBox1.TabIndex = 302
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Estimated Annual Emissions"
    '
    'TextBox6
    '
    Me.TextBox6.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox6.Location = New System.Drawing.Point(98, 30)
    Me.TextBox6.MaxLength = 9
    Me.TextBox6.Name = "TextBox6"
    Me.TextBox6.ReadOnly = True
    Me.TextBox6.Size = New System.Drawing.Size(133, 13)
    Me.TextBox6.TabIndex = 303
    Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'TextBox5
    '
    Me.TextBox5.BackColor = System.Drawing.SystemColors.Info
    Me.TextBox5.Location = New System.Drawing.Point(237, 27)
    Me.TextBox5.MaxLength = 9
    Me.TextBox5.Name = "TextBox5"
    Me.TextBox5.ReadOnly = True
    Me.TextBox5.Size = New System.Drawing.Size(82, 20)
    Me.TextBox5.TabIndex = 302
    Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(162, 61)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(99, 23)
    Me.Button1.TabIndex = 0
    Me.Button1.Text = "Use estimate"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'fdeAnnualEmsCalc
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(449, 260)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.TextBox4)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.TextBox2)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.TextBox1)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.TextBox3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtPOL)
    Me.Controls.Add(Me.lblPOL)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "fdeAnnualEmsCalc"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Estimated Annual Emissions"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtPOL As System.Windows.Forms.TextBox
  Friend WithEvents lblPOL As System.Windows.Forms.Label
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

End Class
