<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeDeviceSub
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.PreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblDEV = New System.Windows.Forms.Label()
        Me.txtDEV = New System.Windows.Forms.TextBox()
        Me.lblDEVNM = New System.Windows.Forms.Label()
        Me.txtDEVNM = New System.Windows.Forms.TextBox()
        Me.lblPERID = New System.Windows.Forms.Label()
        Me.txtPERID = New System.Windows.Forms.TextBox()
        Me.lblDEVCAP = New System.Windows.Forms.Label()
        Me.txtDEVCAP = New System.Windows.Forms.TextBox()
        Me.lblNUMDEV = New System.Windows.Forms.Label()
        Me.txtNUMDEV = New System.Windows.Forms.TextBox()
        Me.lblEQSIZE = New System.Windows.Forms.Label()
        Me.txtEQSIZE = New System.Windows.Forms.TextBox()
        Me.lblEQUNITC = New System.Windows.Forms.Label()
        Me.txtEQUNITC = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblEQTYPEC = New System.Windows.Forms.Label()
        Me.txtEQTYPEC = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblDEVD1 = New System.Windows.Forms.Label()
        Me.txtDEVD1 = New System.Windows.Forms.TextBox()
        Me.lblDEVD2 = New System.Windows.Forms.Label()
        Me.txtDEVD2 = New System.Windows.Forms.TextBox()
        Me.lblNOTE_DEV = New System.Windows.Forms.Label()
        Me.txtNOTE_DEV = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.AddToolStripMenuItem, Me.SaveToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(10, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Top
        '
        'PreviousToolStripMenuItem
        '
        Me.PreviousToolStripMenuItem.Name = "PreviousToolStripMenuItem"
        Me.PreviousToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.PreviousToolStripMenuItem.Text = "Previous"
        '
        'NextToolStripMenuItem
        '
        Me.NextToolStripMenuItem.Name = "NextToolStripMenuItem"
        Me.NextToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.NextToolStripMenuItem.Text = "Next"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'lblDEV
        '
        Me.lblDEV.AutoSize = True
        Me.lblDEV.Location = New System.Drawing.Point(12, 39)
        Me.lblDEV.Name = "lblDEV"
        Me.lblDEV.Size = New System.Drawing.Size(150, 13)
        Me.lblDEV.TabIndex = 6
        Me.lblDEV.Text = "Device ID"
        '
        'txtDEV
        '
        Me.txtDEV.Location = New System.Drawing.Point(162, 36)
        Me.txtDEV.Name = "txtDEV"
        Me.txtDEV.Size = New System.Drawing.Size(160, 20)
        Me.txtDEV.TabIndex = 7
        Me.txtDEV.ReadOnly = True
        '
        'lblDEVNM
        '
        Me.lblDEVNM.AutoSize = True
        Me.lblDEVNM.Location = New System.Drawing.Point(12, 65)
        Me.lblDEVNM.Name = "lblDEVNM"
        Me.lblDEVNM.Size = New System.Drawing.Size(150, 13)
        Me.lblDEVNM.TabIndex = 8
        Me.lblDEVNM.Text = "Device name"
        '
        'txtDEVNM
        '
        Me.txtDEVNM.Location = New System.Drawing.Point(162, 62)
        Me.txtDEVNM.Name = "txtDEVNM"
        Me.txtDEVNM.Size = New System.Drawing.Size(260, 20)
        Me.txtDEVNM.TabIndex = 9
        '
        'lblPERID
        '
        Me.lblPERID.AutoSize = True
        Me.lblPERID.Location = New System.Drawing.Point(12, 91)
        Me.lblPERID.Name = "lblPERID"
        Me.lblPERID.Size = New System.Drawing.Size(150, 13)
        Me.lblPERID.TabIndex = 10
        Me.lblPERID.Text = "Permit ID"
        '
        'txtPERID
        '
        Me.txtPERID.Location = New System.Drawing.Point(162, 88)
        Me.txtPERID.Name = "txtPERID"
        Me.txtPERID.Size = New System.Drawing.Size(160, 20)
        Me.txtPERID.TabIndex = 11
        '
        'lblDEVCAP
        '
        Me.lblDEVCAP.AutoSize = True
        Me.lblDEVCAP.Location = New System.Drawing.Point(12, 117)
        Me.lblDEVCAP.Name = "lblDEVCAP"
        Me.lblDEVCAP.Size = New System.Drawing.Size(150, 13)
        Me.lblDEVCAP.TabIndex = 12
        Me.lblDEVCAP.Text = "Device capacity"
        '
        'txtDEVCAP
        '
        Me.txtDEVCAP.Location = New System.Drawing.Point(162, 114)
        Me.txtDEVCAP.Name = "txtDEVCAP"
        Me.txtDEVCAP.Size = New System.Drawing.Size(160, 20)
        Me.txtDEVCAP.TabIndex = 13
        '
        'lblNUMDEV
        '
        Me.lblNUMDEV.AutoSize = True
        Me.lblNUMDEV.Location = New System.Drawing.Point(12, 143)
        Me.lblNUMDEV.Name = "lblNUMDEV"
        Me.lblNUMDEV.Size = New System.Drawing.Size(150, 13)
        Me.lblNUMDEV.TabIndex = 14
        Me.lblNUMDEV.Text = "Number of devices"
        '
        'txtNUMDEV
        '
        Me.txtNUMDEV.Location = New System.Drawing.Point(162, 140)
        Me.txtNUMDEV.Name = "txtNUMDEV"
        Me.txtNUMDEV.Size = New System.Drawing.Size(160, 20)
        Me.txtNUMDEV.TabIndex = 15
        '
        'lblEQSIZE
        '
        Me.lblEQSIZE.AutoSize = True
        Me.lblEQSIZE.Location = New System.Drawing.Point(12, 169)
        Me.lblEQSIZE.Name = "lblEQSIZE"
        Me.lblEQSIZE.Size = New System.Drawing.Size(150, 13)
        Me.lblEQSIZE.TabIndex = 16
        Me.lblEQSIZE.Text = "Equipment size"
        '
        'txtEQSIZE
        '
        Me.txtEQSIZE.Location = New System.Drawing.Point(162, 166)
        Me.txtEQSIZE.Name = "txtEQSIZE"
        Me.txtEQSIZE.Size = New System.Drawing.Size(160, 20)
        Me.txtEQSIZE.TabIndex = 17
        '
        'lblEQUNITC
        '
        Me.lblEQUNITC.AutoSize = True
        Me.lblEQUNITC.Location = New System.Drawing.Point(12, 195)
        Me.lblEQUNITC.Name = "lblEQUNITC"
        Me.lblEQUNITC.Size = New System.Drawing.Size(150, 13)
        Me.lblEQUNITC.TabIndex = 18
        Me.lblEQUNITC.Text = "Equipment size units"
        '
        'txtEQUNITC
        '
        Me.txtEQUNITC.Location = New System.Drawing.Point(162, 192)
        Me.txtEQUNITC.Name = "txtEQUNITC"
        Me.txtEQUNITC.Size = New System.Drawing.Size(160, 20)
        Me.txtEQUNITC.TabIndex = 19
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(326, 191)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 22)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblEQTYPEC
        '
        Me.lblEQTYPEC.AutoSize = True
        Me.lblEQTYPEC.Location = New System.Drawing.Point(12, 221)
        Me.lblEQTYPEC.Name = "lblEQTYPEC"
        Me.lblEQTYPEC.Size = New System.Drawing.Size(150, 13)
        Me.lblEQTYPEC.TabIndex = 21
        Me.lblEQTYPEC.Text = "Equipment type"
        '
        'txtEQTYPEC
        '
        Me.txtEQTYPEC.Location = New System.Drawing.Point(162, 218)
        Me.txtEQTYPEC.Name = "txtEQTYPEC"
        Me.txtEQTYPEC.Size = New System.Drawing.Size(160, 20)
        Me.txtEQTYPEC.TabIndex = 22
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(326, 217)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 22)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblDEVD1
        '
        Me.lblDEVD1.AutoSize = True
        Me.lblDEVD1.Location = New System.Drawing.Point(12, 247)
        Me.lblDEVD1.Name = "lblDEVD1"
        Me.lblDEVD1.Size = New System.Drawing.Size(150, 13)
        Me.lblDEVD1.TabIndex = 24
        Me.lblDEVD1.Text = "Description 1"
        '
        'txtDEVD1
        '
        Me.txtDEVD1.Location = New System.Drawing.Point(162, 244)
        Me.txtDEVD1.Name = "txtDEVD1"
        Me.txtDEVD1.Size = New System.Drawing.Size(260, 20)
        Me.txtDEVD1.TabIndex = 25
        '
        'lblDEVD2
        '
        Me.lblDEVD2.AutoSize = True
        Me.lblDEVD2.Location = New System.Drawing.Point(12, 273)
        Me.lblDEVD2.Name = "lblDEVD2"
        Me.lblDEVD2.Size = New System.Drawing.Size(150, 13)
        Me.lblDEVD2.TabIndex = 26
        Me.lblDEVD2.Text = "Description 2"
        '
        'txtDEVD2
        '
        Me.txtDEVD2.Location = New System.Drawing.Point(162, 270)
        Me.txtDEVD2.Name = "txtDEVD2"
        Me.txtDEVD2.Size = New System.Drawing.Size(260, 20)
        Me.txtDEVD2.TabIndex = 27
        '
        'lblNOTE_DEV
        '
        Me.lblNOTE_DEV.AutoSize = True
        Me.lblNOTE_DEV.Location = New System.Drawing.Point(12, 299)
        Me.lblNOTE_DEV.Name = "lblNOTE_DEV"
        Me.lblNOTE_DEV.Size = New System.Drawing.Size(150, 13)
        Me.lblNOTE_DEV.TabIndex = 28
        Me.lblNOTE_DEV.Text = "Note"
        '
        'txtNOTE_DEV
        '
        Me.txtNOTE_DEV.Location = New System.Drawing.Point(162, 296)
        Me.txtNOTE_DEV.Name = "txtNOTE_DEV"
        Me.txtNOTE_DEV.Size = New System.Drawing.Size(260, 48)
        Me.txtNOTE_DEV.TabIndex = 29
        Me.txtNOTE_DEV.Multiline = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 358)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(440, 22)
        Me.StatusStrip1.TabIndex = 30
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(100, 17)
        Me.StatusLabel1.Text = "Record 0 of 0"
        '
        'fdeDeviceSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 380)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtNOTE_DEV)
        Me.Controls.Add(Me.lblNOTE_DEV)
        Me.Controls.Add(Me.txtDEVD2)
        Me.Controls.Add(Me.lblDEVD2)
        Me.Controls.Add(Me.txtDEVD1)
        Me.Controls.Add(Me.lblDEVD1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtEQTYPEC)
        Me.Controls.Add(Me.lblEQTYPEC)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtEQUNITC)
        Me.Controls.Add(Me.lblEQUNITC)
        Me.Controls.Add(Me.txtEQSIZE)
        Me.Controls.Add(Me.lblEQSIZE)
        Me.Controls.Add(Me.txtNUMDEV)
        Me.Controls.Add(Me.lblNUMDEV)
        Me.Controls.Add(Me.txtDEVCAP)
        Me.Controls.Add(Me.lblDEVCAP)
        Me.Controls.Add(Me.txtPERID)
        Me.Controls.Add(Me.lblPERID)
        Me.Controls.Add(Me.txtDEVNM)
        Me.Controls.Add(Me.lblDEVNM)
        Me.Controls.Add(Me.txtDEV)
        Me.Controls.Add(Me.lblDEV)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "fdeDeviceSub"
        Me.Text = "Device"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents PreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDEV As System.Windows.Forms.Label
    Friend WithEvents txtDEV As System.Windows.Forms.TextBox
    Friend WithEvents lblDEVNM As System.Windows.Forms.Label
    Friend WithEvents txtDEVNM As System.Windows.Forms.TextBox
    Friend WithEvents lblPERID As System.Windows.Forms.Label
    Friend WithEvents txtPERID As System.Windows.Forms.TextBox
    Friend WithEvents lblDEVCAP As System.Windows.Forms.Label
    Friend WithEvents txtDEVCAP As System.Windows.Forms.TextBox
    Friend WithEvents lblNUMDEV As System.Windows.Forms.Label
    Friend WithEvents txtNUMDEV As System.Windows.Forms.TextBox
    Friend WithEvents lblEQSIZE As System.Windows.Forms.Label
    Friend WithEvents txtEQSIZE As System.Windows.Forms.TextBox
    Friend WithEvents lblEQUNITC As System.Windows.Forms.Label
    Friend WithEvents txtEQUNITC As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblEQTYPEC As System.Windows.Forms.Label
    Friend WithEvents txtEQTYPEC As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblDEVD1 As System.Windows.Forms.Label
    Friend WithEvents txtDEVD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDEVD2 As System.Windows.Forms.Label
    Friend WithEvents txtDEVD2 As System.Windows.Forms.TextBox
    Friend WithEvents lblNOTE_DEV As System.Windows.Forms.Label
    Friend WithEvents txtNOTE_DEV As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
