<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeExcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeExcess))
        Me.txtEXCESS = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.txtEXTYPE = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPOL = New System.Windows.Forms.TextBox()
        Me.lblPOL = New System.Windows.Forms.Label()
        Me.cbxEXQTR = New System.Windows.Forms.ComboBox()
        Me.lblEXCESS = New System.Windows.Forms.Label()
        Me.lblEXYR = New System.Windows.Forms.Label()
        Me.lblEXQTR = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AddRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtEXCESS
        '
        Me.txtEXCESS.Location = New System.Drawing.Point(181, 150)
        Me.txtEXCESS.Name = "txtEXCESS"
        Me.txtEXCESS.Size = New System.Drawing.Size(121, 20)
        Me.txtEXCESS.TabIndex = 26
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(181, 124)
        Me.TextBox10.MaxLength = 4
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(121, 20)
        Me.TextBox10.TabIndex = 25
        '
        'txtEXTYPE
        '
        Me.txtEXTYPE.Location = New System.Drawing.Point(181, 71)
        Me.txtEXTYPE.MaxLength = 3
        Me.txtEXTYPE.Name = "txtEXTYPE"
        Me.txtEXTYPE.ReadOnly = True
        Me.txtEXTYPE.Size = New System.Drawing.Size(121, 20)
        Me.txtEXTYPE.TabIndex = 23
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(88, 33)
        Me.TextBox3.MaxLength = 9
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(214, 20)
        Me.TextBox3.TabIndex = 277
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 276
        Me.Label2.Text = "Pollutant Name"
        '
        'txtPOL
        '
        Me.txtPOL.Location = New System.Drawing.Point(88, 7)
        Me.txtPOL.MaxLength = 9
        Me.txtPOL.Name = "txtPOL"
        Me.txtPOL.ReadOnly = True
        Me.txtPOL.Size = New System.Drawing.Size(76, 20)
        Me.txtPOL.TabIndex = 275
        '
        'lblPOL
        '
        Me.lblPOL.AutoSize = True
        Me.lblPOL.Location = New System.Drawing.Point(3, 10)
        Me.lblPOL.Name = "lblPOL"
        Me.lblPOL.Size = New System.Drawing.Size(62, 13)
        Me.lblPOL.TabIndex = 274
        Me.lblPOL.Text = "Pollutant ID"
        '
        'cbxEXQTR
        '
        Me.cbxEXQTR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEXQTR.FormattingEnabled = True
        Me.cbxEXQTR.Items.AddRange(New Object() {"1 - 1st Quarter", "2 - 2nd Quarter", "3 - 3rd Quarter", "4 - 4th Quarter"})
        Me.cbxEXQTR.Location = New System.Drawing.Point(181, 97)
        Me.cbxEXQTR.Name = "cbxEXQTR"
        Me.cbxEXQTR.Size = New System.Drawing.Size(121, 21)
        Me.cbxEXQTR.TabIndex = 278
        '
        'lblEXCESS
        '
        Me.lblEXCESS.AutoSize = True
        Me.lblEXCESS.Location = New System.Drawing.Point(3, 153)
        Me.lblEXCESS.Name = "lblEXCESS"
        Me.lblEXCESS.Size = New System.Drawing.Size(149, 39)
        Me.lblEXCESS.TabIndex = 282
        Me.lblEXCESS.Text = "Excess Emissions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Tons/yr for Criteria" &
    " Pollutants" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Lbs/yr for Toxics" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblEXYR
        '
        Me.lblEXYR.AutoSize = True
        Me.lblEXYR.Location = New System.Drawing.Point(3, 127)
        Me.lblEXYR.Name = "lblEXYR"
        Me.lblEXYR.Size = New System.Drawing.Size(172, 13)
        Me.lblEXYR.TabIndex = 281
        Me.lblEXYR.Text = "Calendar Year of Excess Emissions"
        '
        'lblEXQTR
        '
        Me.lblEXQTR.AutoSize = True
        Me.lblEXQTR.Location = New System.Drawing.Point(3, 100)
        Me.lblEXQTR.Name = "lblEXQTR"
        Me.lblEXQTR.Size = New System.Drawing.Size(177, 13)
        Me.lblEXQTR.TabIndex = 280
        Me.lblEXQTR.Text = "Quarter of Year of Excess Emissions"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(2, 69)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(173, 23)
        Me.Button1.TabIndex = 283
        Me.Button1.Text = "Excess Emission Code"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.lblEXCESS)
        Me.Panel1.Controls.Add(Me.lblEXYR)
        Me.Panel1.Controls.Add(Me.lblEXQTR)
        Me.Panel1.Controls.Add(Me.cbxEXQTR)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtPOL)
        Me.Panel1.Controls.Add(Me.lblPOL)
        Me.Panel1.Controls.Add(Me.txtEXCESS)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.txtEXTYPE)
        Me.Panel1.Location = New System.Drawing.Point(12, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 197)
        Me.Panel1.TabIndex = 284
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRecordToolStripMenuItem, Me.DeleteRecordToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(331, 24)
        Me.MenuStrip1.TabIndex = 285
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AddRecordToolStripMenuItem
        '
        Me.AddRecordToolStripMenuItem.Name = "AddRecordToolStripMenuItem"
        Me.AddRecordToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.AddRecordToolStripMenuItem.Text = "&Add Record"
        '
        'DeleteRecordToolStripMenuItem
        '
        Me.DeleteRecordToolStripMenuItem.Name = "DeleteRecordToolStripMenuItem"
        Me.DeleteRecordToolStripMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.DeleteRecordToolStripMenuItem.Text = "&Delete Record"
        '
        'fdeExcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 237)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "fdeExcess"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Excess Information"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEXCESS As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents txtEXTYPE As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPOL As System.Windows.Forms.TextBox
    Friend WithEvents lblPOL As System.Windows.Forms.Label
    Friend WithEvents cbxEXQTR As System.Windows.Forms.ComboBox
    Friend WithEvents lblEXCESS As System.Windows.Forms.Label
    Friend WithEvents lblEXYR As System.Windows.Forms.Label
    Friend WithEvents lblEXQTR As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AddRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
