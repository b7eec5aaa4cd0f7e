<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeSupplementalSub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeSupplementalSub))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cbxPRODUCED = New System.Windows.Forms.ComboBox()
        Me.lblPOL = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtHOW_PRESENT = New System.Windows.Forms.TextBox()
        Me.txtS_UPU = New System.Windows.Forms.TextBox()
        Me.cbxPRESENT = New System.Windows.Forms.ComboBox()
        Me.lblPRODUCED = New System.Windows.Forms.Label()
        Me.lblUSED = New System.Windows.Forms.Label()
        Me.txtPOL = New System.Windows.Forms.TextBox()
        Me.cbxUSED = New System.Windows.Forms.ComboBox()
        Me.lblS_UPU = New System.Windows.Forms.Label()
        Me.lblPRESENT = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 277
        Me.Label1.Text = "Pollutant Name"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(103, 87)
        Me.TextBox1.MaxLength = 9
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(224, 20)
        Me.TextBox1.TabIndex = 278
        '
        'cbxPRODUCED
        '
        Me.cbxPRODUCED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPRODUCED.FormattingEnabled = True
        Me.cbxPRODUCED.Items.AddRange(New Object() {"", "Yes", "No"})
        Me.cbxPRODUCED.Location = New System.Drawing.Point(158, 140)
        Me.cbxPRODUCED.Name = "cbxPRODUCED"
        Me.cbxPRODUCED.Size = New System.Drawing.Size(78, 21)
        Me.cbxPRODUCED.TabIndex = 275
        '
        'lblPOL
        '
        Me.lblPOL.AutoSize = True
        Me.lblPOL.Location = New System.Drawing.Point(12, 64)
        Me.lblPOL.Name = "lblPOL"
        Me.lblPOL.Size = New System.Drawing.Size(62, 13)
        Me.lblPOL.TabIndex = 266
        Me.lblPOL.Text = "Pollutant ID"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtHOW_PRESENT)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 203)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 85)
        Me.GroupBox1.TabIndex = 271
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "How substance is otherwise present?"
        '
        'txtHOW_PRESENT
        '
        Me.txtHOW_PRESENT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHOW_PRESENT.Location = New System.Drawing.Point(3, 16)
        Me.txtHOW_PRESENT.MaxLength = 39
        Me.txtHOW_PRESENT.Multiline = True
        Me.txtHOW_PRESENT.Name = "txtHOW_PRESENT"
        Me.txtHOW_PRESENT.Size = New System.Drawing.Size(316, 66)
        Me.txtHOW_PRESENT.TabIndex = 31
        '
        'txtS_UPU
        '
        Me.txtS_UPU.Location = New System.Drawing.Point(103, 33)
        Me.txtS_UPU.Name = "txtS_UPU"
        Me.txtS_UPU.ReadOnly = True
        Me.txtS_UPU.Size = New System.Drawing.Size(111, 20)
        Me.txtS_UPU.TabIndex = 273
        '
        'cbxPRESENT
        '
        Me.cbxPRESENT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPRESENT.FormattingEnabled = True
        Me.cbxPRESENT.Items.AddRange(New Object() {"", "Yes", "No"})
        Me.cbxPRESENT.Location = New System.Drawing.Point(196, 167)
        Me.cbxPRESENT.Name = "cbxPRESENT"
        Me.cbxPRESENT.Size = New System.Drawing.Size(78, 21)
        Me.cbxPRESENT.TabIndex = 276
        '
        'lblPRODUCED
        '
        Me.lblPRODUCED.AutoSize = True
        Me.lblPRODUCED.Location = New System.Drawing.Point(12, 143)
        Me.lblPRODUCED.Name = "lblPRODUCED"
        Me.lblPRODUCED.Size = New System.Drawing.Size(140, 13)
        Me.lblPRODUCED.TabIndex = 268
        Me.lblPRODUCED.Text = "Is this substance produced?"
        '
        'lblUSED
        '
        Me.lblUSED.AutoSize = True
        Me.lblUSED.Location = New System.Drawing.Point(12, 116)
        Me.lblUSED.Name = "lblUSED"
        Me.lblUSED.Size = New System.Drawing.Size(118, 13)
        Me.lblUSED.TabIndex = 267
        Me.lblUSED.Text = "Is this substance used?"
        '
        'txtPOL
        '
        Me.txtPOL.Location = New System.Drawing.Point(103, 61)
        Me.txtPOL.MaxLength = 9
        Me.txtPOL.Name = "txtPOL"
        Me.txtPOL.ReadOnly = True
        Me.txtPOL.Size = New System.Drawing.Size(111, 20)
        Me.txtPOL.TabIndex = 270
        '
        'cbxUSED
        '
        Me.cbxUSED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUSED.FormattingEnabled = True
        Me.cbxUSED.Items.AddRange(New Object() {"", "Yes", "No"})
        Me.cbxUSED.Location = New System.Drawing.Point(136, 113)
        Me.cbxUSED.Name = "cbxUSED"
        Me.cbxUSED.Size = New System.Drawing.Size(78, 21)
        Me.cbxUSED.TabIndex = 274
        '
        'lblS_UPU
        '
        Me.lblS_UPU.AutoSize = True
        Me.lblS_UPU.Location = New System.Drawing.Point(12, 36)
        Me.lblS_UPU.Name = "lblS_UPU"
        Me.lblS_UPU.Size = New System.Drawing.Size(71, 13)
        Me.lblS_UPU.TabIndex = 272
        Me.lblS_UPU.Text = "Last Updated"
        '
        'lblPRESENT
        '
        Me.lblPRESENT.AutoSize = True
        Me.lblPRESENT.Location = New System.Drawing.Point(12, 170)
        Me.lblPRESENT.Name = "lblPRESENT"
        Me.lblPRESENT.Size = New System.Drawing.Size(178, 13)
        Me.lblPRESENT.TabIndex = 269
        Me.lblPRESENT.Text = "Is this substance otherwise present?"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.SaveToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(338, 24)
        Me.MenuStrip1.TabIndex = 279
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.AddToolStripMenuItem.Text = "&Add"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'PreviousToolStripMenuItem
        '
        Me.PreviousToolStripMenuItem.Name = "PreviousToolStripMenuItem"
        Me.PreviousToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.PreviousToolStripMenuItem.Text = "&Previous"
        '
        'NextToolStripMenuItem
        '
        Me.NextToolStripMenuItem.Name = "NextToolStripMenuItem"
        Me.NextToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.NextToolStripMenuItem.Text = "&Next"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.CloseToolStripMenuItem.Text = "&Close"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 322)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(338, 22)
        Me.StatusStrip1.TabIndex = 280
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(11, 295)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(183, 13)
        Me.LinkLabel1.TabIndex = 281
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "See CEIDARS Data Field Decriptions"
        '
        'fdeSupplementalSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(338, 344)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cbxPRODUCED)
        Me.Controls.Add(Me.lblPOL)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtS_UPU)
        Me.Controls.Add(Me.cbxPRESENT)
        Me.Controls.Add(Me.lblPRODUCED)
        Me.Controls.Add(Me.lblUSED)
        Me.Controls.Add(Me.txtPOL)
        Me.Controls.Add(Me.cbxUSED)
        Me.Controls.Add(Me.lblS_UPU)
        Me.Controls.Add(Me.lblPRESENT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fdeSupplementalSub"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Supplemental Information"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxPRODUCED As System.Windows.Forms.ComboBox
    Friend WithEvents lblPOL As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHOW_PRESENT As System.Windows.Forms.TextBox
    Friend WithEvents txtS_UPU As System.Windows.Forms.TextBox
    Friend WithEvents cbxPRESENT As System.Windows.Forms.ComboBox
    Friend WithEvents lblPRODUCED As System.Windows.Forms.Label
    Friend WithEvents lblUSED As System.Windows.Forms.Label
    Friend WithEvents txtPOL As System.Windows.Forms.TextBox
    Friend WithEvents cbxUSED As System.Windows.Forms.ComboBox
    Friend WithEvents lblS_UPU As System.Windows.Forms.Label
    Friend WithEvents lblPRESENT As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
