<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AreaDataEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AreaDataEntry))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.txtHPDY = New System.Windows.Forms.TextBox()
        Me.txtPROD2 = New System.Windows.Forms.TextBox()
        Me.txtPRORIG = New System.Windows.Forms.TextBox()
        Me.lblPRORIG = New System.Windows.Forms.Label()
        Me.lblPROD2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.txtSIC = New System.Windows.Forms.TextBox()
        Me.txtPROD1 = New System.Windows.Forms.TextBox()
        Me.txtYREST = New System.Windows.Forms.TextBox()
        Me.txtWPYR = New System.Windows.Forms.TextBox()
        Me.txtDPWK = New System.Windows.Forms.TextBox()
        Me.lblPROD1 = New System.Windows.Forms.Label()
        Me.lblYREST = New System.Windows.Forms.Label()
        Me.lblWPYR = New System.Windows.Forms.Label()
        Me.lblPRREL = New System.Windows.Forms.Label()
        Me.lblS = New System.Windows.Forms.Label()
        Me.txtPRREL = New System.Windows.Forms.TextBox()
        Me.txtS = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSEPT = New System.Windows.Forms.TextBox()
        Me.txtAUGT = New System.Windows.Forms.TextBox()
        Me.txtJULT = New System.Windows.Forms.TextBox()
        Me.txtJUNT = New System.Windows.Forms.TextBox()
        Me.txtNOVT = New System.Windows.Forms.TextBox()
        Me.txtOCTT = New System.Windows.Forms.TextBox()
        Me.txtDECT = New System.Windows.Forms.TextBox()
        Me.txtMAYT = New System.Windows.Forms.TextBox()
        Me.txtAPRT = New System.Windows.Forms.TextBox()
        Me.txtMART = New System.Windows.Forms.TextBox()
        Me.txtFEBT = New System.Windows.Forms.TextBox()
        Me.txtJANT = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPRUNITS = New System.Windows.Forms.TextBox()
        Me.lblPRUNITS = New System.Windows.Forms.Label()
        Me.txtPRUP = New System.Windows.Forms.TextBox()
        Me.lblPRUP = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtYEAR = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.lblCO = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.lblAB = New System.Windows.Forms.Label()
        Me.lblDIS = New System.Windows.Forms.Label()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtPRDESC = New System.Windows.Forms.TextBox()
        Me.txtPROID = New System.Windows.Forms.TextBox()
        Me.lblPRDESC = New System.Windows.Forms.Label()
        Me.lblPROID = New System.Windows.Forms.Label()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixedTabControl1 = New EID.FixedTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.FixedTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 938)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1245, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 33)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FixedTabControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1245, 905)
        Me.SplitContainer1.SplitterDistance = 285
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(681, 852)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(112, 35)
        Me.btnSave.TabIndex = 272
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.txtHPDY)
        Me.GroupBox3.Controls.Add(Me.txtPROD2)
        Me.GroupBox3.Controls.Add(Me.txtPRORIG)
        Me.GroupBox3.Controls.Add(Me.lblPRORIG)
        Me.GroupBox3.Controls.Add(Me.lblPROD2)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.txtPROD1)
        Me.GroupBox3.Controls.Add(Me.txtYREST)
        Me.GroupBox3.Controls.Add(Me.txtWPYR)
        Me.GroupBox3.Controls.Add(Me.txtDPWK)
        Me.GroupBox3.Controls.Add(Me.lblPROD1)
        Me.GroupBox3.Controls.Add(Me.lblYREST)
        Me.GroupBox3.Controls.Add(Me.lblWPYR)
        Me.GroupBox3.Controls.Add(Me.lblPRREL)
        Me.GroupBox3.Controls.Add(Me.lblS)
        Me.GroupBox3.Controls.Add(Me.txtPRREL)
        Me.GroupBox3.Controls.Add(Me.txtS)
        Me.GroupBox3.Location = New System.Drawing.Point(503, 31)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(433, 711)
        Me.GroupBox3.TabIndex = 271
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Description"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(264, 622)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox7.MaxLength = 4
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(118, 26)
        Me.TextBox7.TabIndex = 92
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(42, 628)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(218, 20)
        Me.Label18.TabIndex = 91
        Me.Label18.Text = "Agency making area estimate"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(46, 539)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(199, 35)
        Me.Button9.TabIndex = 90
        Me.Button9.Text = "Operating Days/Wk"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(46, 499)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(199, 35)
        Me.Button8.TabIndex = 89
        Me.Button8.Text = "Operating Hrs/Day"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'txtHPDY
        '
        Me.txtHPDY.Location = New System.Drawing.Point(264, 502)
        Me.txtHPDY.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtHPDY.MaxLength = 2
        Me.txtHPDY.Name = "txtHPDY"
        Me.txtHPDY.Size = New System.Drawing.Size(118, 26)
        Me.txtHPDY.TabIndex = 81
        '
        'txtPROD2
        '
        Me.txtPROD2.Location = New System.Drawing.Point(264, 462)
        Me.txtPROD2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPROD2.MaxLength = 40
        Me.txtPROD2.Name = "txtPROD2"
        Me.txtPROD2.Size = New System.Drawing.Size(118, 26)
        Me.txtPROD2.TabIndex = 79
        '
        'txtPRORIG
        '
        Me.txtPRORIG.Location = New System.Drawing.Point(264, 378)
        Me.txtPRORIG.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPRORIG.MaxLength = 3
        Me.txtPRORIG.Name = "txtPRORIG"
        Me.txtPRORIG.Size = New System.Drawing.Size(118, 26)
        Me.txtPRORIG.TabIndex = 45
        '
        'lblPRORIG
        '
        Me.lblPRORIG.AutoSize = True
        Me.lblPRORIG.Location = New System.Drawing.Point(42, 381)
        Me.lblPRORIG.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPRORIG.Name = "lblPRORIG"
        Me.lblPRORIG.Size = New System.Drawing.Size(220, 20)
        Me.lblPRORIG.TabIndex = 48
        Me.lblPRORIG.Text = "Spatial Distribution Parameter"
        '
        'lblPROD2
        '
        Me.lblPROD2.AutoSize = True
        Me.lblPROD2.Location = New System.Drawing.Point(42, 466)
        Me.lblPROD2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPROD2.Name = "lblPROD2"
        Me.lblPROD2.Size = New System.Drawing.Size(184, 20)
        Me.lblPROD2.TabIndex = 78
        Me.lblPROD2.Text = "PROP2 (district use only)"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.txtSIC)
        Me.Panel1.Location = New System.Drawing.Point(9, 29)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(417, 254)
        Me.Panel1.TabIndex = 88
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 178)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(82, 20)
        Me.Label23.TabIndex = 96
        Me.Label23.Text = "EICSOUN"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(111, 172)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox9.MaxLength = 14
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(282, 26)
        Me.TextBox9.TabIndex = 95
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 138)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 20)
        Me.Label22.TabIndex = 94
        Me.Label22.Text = "EICSUBN"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(111, 132)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox8.MaxLength = 14
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(282, 26)
        Me.TextBox8.TabIndex = 93
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 98)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 20)
        Me.Label21.TabIndex = 92
        Me.Label21.Text = "EICMATN"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(109, 92)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox4.MaxLength = 14
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(282, 26)
        Me.TextBox4.TabIndex = 91
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 58)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 20)
        Me.Label20.TabIndex = 90
        Me.Label20.Text = "EICSUMN"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(109, 52)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.MaxLength = 14
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(282, 26)
        Me.TextBox3.TabIndex = 89
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 18)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 20)
        Me.Label19.TabIndex = 88
        Me.Label19.Text = "EIC Code"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 218)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 20)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "REIC"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(109, 212)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(283, 26)
        Me.TextBox5.TabIndex = 86
        '
        'txtSIC
        '
        Me.txtSIC.Location = New System.Drawing.Point(109, 12)
        Me.txtSIC.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtSIC.MaxLength = 14
        Me.txtSIC.Name = "txtSIC"
        Me.txtSIC.ReadOnly = True
        Me.txtSIC.Size = New System.Drawing.Size(283, 26)
        Me.txtSIC.TabIndex = 35
        '
        'txtPROD1
        '
        Me.txtPROD1.Location = New System.Drawing.Point(264, 418)
        Me.txtPROD1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPROD1.MaxLength = 40
        Me.txtPROD1.Name = "txtPROD1"
        Me.txtPROD1.Size = New System.Drawing.Size(118, 26)
        Me.txtPROD1.TabIndex = 77
        '
        'txtYREST
        '
        Me.txtYREST.Location = New System.Drawing.Point(264, 662)
        Me.txtYREST.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtYREST.MaxLength = 4
        Me.txtYREST.Name = "txtYREST"
        Me.txtYREST.Size = New System.Drawing.Size(118, 26)
        Me.txtYREST.TabIndex = 76
        '
        'txtWPYR
        '
        Me.txtWPYR.Location = New System.Drawing.Point(264, 582)
        Me.txtWPYR.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtWPYR.MaxLength = 2
        Me.txtWPYR.Name = "txtWPYR"
        Me.txtWPYR.Size = New System.Drawing.Size(118, 26)
        Me.txtWPYR.TabIndex = 75
        '
        'txtDPWK
        '
        Me.txtDPWK.Location = New System.Drawing.Point(264, 542)
        Me.txtDPWK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDPWK.MaxLength = 2
        Me.txtDPWK.Name = "txtDPWK"
        Me.txtDPWK.Size = New System.Drawing.Size(118, 26)
        Me.txtDPWK.TabIndex = 74
        '
        'lblPROD1
        '
        Me.lblPROD1.AutoSize = True
        Me.lblPROD1.Location = New System.Drawing.Point(42, 421)
        Me.lblPROD1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPROD1.Name = "lblPROD1"
        Me.lblPROD1.Size = New System.Drawing.Size(186, 20)
        Me.lblPROD1.TabIndex = 73
        Me.lblPROD1.Text = "PROD1 (district use only)"
        '
        'lblYREST
        '
        Me.lblYREST.AutoSize = True
        Me.lblYREST.Location = New System.Drawing.Point(42, 668)
        Me.lblYREST.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYREST.Name = "lblYREST"
        Me.lblYREST.Size = New System.Drawing.Size(192, 20)
        Me.lblYREST.TabIndex = 72
        Me.lblYREST.Text = "Year of emission estimate"
        '
        'lblWPYR
        '
        Me.lblWPYR.AutoSize = True
        Me.lblWPYR.Location = New System.Drawing.Point(42, 588)
        Me.lblWPYR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWPYR.Name = "lblWPYR"
        Me.lblWPYR.Size = New System.Drawing.Size(197, 20)
        Me.lblWPYR.TabIndex = 71
        Me.lblWPYR.Text = "Operating Weeks per Year"
        '
        'lblPRREL
        '
        Me.lblPRREL.AutoSize = True
        Me.lblPRREL.Location = New System.Drawing.Point(42, 302)
        Me.lblPRREL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPRREL.Name = "lblPRREL"
        Me.lblPRREL.Size = New System.Drawing.Size(175, 20)
        Me.lblPRREL.TabIndex = 49
        Me.lblPRREL.Text = "Process Rate Reliability"
        '
        'lblS
        '
        Me.lblS.AutoSize = True
        Me.lblS.Location = New System.Drawing.Point(42, 342)
        Me.lblS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(138, 20)
        Me.lblS.TabIndex = 47
        Me.lblS.Text = "Sulfur Context (%)"
        '
        'txtPRREL
        '
        Me.txtPRREL.Location = New System.Drawing.Point(264, 299)
        Me.txtPRREL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPRREL.MaxLength = 3
        Me.txtPRREL.Name = "txtPRREL"
        Me.txtPRREL.Size = New System.Drawing.Size(118, 26)
        Me.txtPRREL.TabIndex = 46
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(264, 339)
        Me.txtS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtS.MaxLength = 3
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(118, 26)
        Me.txtS.TabIndex = 44
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.txtSEPT)
        Me.GroupBox5.Controls.Add(Me.txtAUGT)
        Me.GroupBox5.Controls.Add(Me.txtJULT)
        Me.GroupBox5.Controls.Add(Me.txtJUNT)
        Me.GroupBox5.Controls.Add(Me.txtNOVT)
        Me.GroupBox5.Controls.Add(Me.txtOCTT)
        Me.GroupBox5.Controls.Add(Me.txtDECT)
        Me.GroupBox5.Controls.Add(Me.txtMAYT)
        Me.GroupBox5.Controls.Add(Me.txtAPRT)
        Me.GroupBox5.Controls.Add(Me.txtMART)
        Me.GroupBox5.Controls.Add(Me.txtFEBT)
        Me.GroupBox5.Controls.Add(Me.txtJANT)
        Me.GroupBox5.Location = New System.Drawing.Point(18, 751)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Size = New System.Drawing.Size(918, 92)
        Me.GroupBox5.TabIndex = 270
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Percent annual throughput by month"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(33, 45)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 35)
        Me.Button1.TabIndex = 117
        Me.Button1.Text = "Uniform"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(846, 25)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 20)
        Me.Label13.TabIndex = 116
        Me.Label13.Text = "DEC"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(233, 25)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 20)
        Me.Label12.TabIndex = 115
        Me.Label12.Text = "FEB"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(291, 25)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 20)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "MAR"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(356, 25)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 20)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = "APR"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(415, 25)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 20)
        Me.Label9.TabIndex = 112
        Me.Label9.Text = "MAY"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(478, 25)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 20)
        Me.Label8.TabIndex = 111
        Me.Label8.Text = "JUN"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(543, 25)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 20)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "JUL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(598, 25)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 20)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "AUG"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(663, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 20)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "SEP"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(723, 25)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 20)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "OCT"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(783, 25)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 20)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "NOV"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(172, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 20)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "JAN"
        '
        'txtSEPT
        '
        Me.txtSEPT.Location = New System.Drawing.Point(652, 49)
        Me.txtSEPT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtSEPT.MaxLength = 4
        Me.txtSEPT.Name = "txtSEPT"
        Me.txtSEPT.Size = New System.Drawing.Size(50, 26)
        Me.txtSEPT.TabIndex = 104
        '
        'txtAUGT
        '
        Me.txtAUGT.Location = New System.Drawing.Point(591, 49)
        Me.txtAUGT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtAUGT.MaxLength = 4
        Me.txtAUGT.Name = "txtAUGT"
        Me.txtAUGT.Size = New System.Drawing.Size(50, 26)
        Me.txtAUGT.TabIndex = 103
        '
        'txtJULT
        '
        Me.txtJULT.Location = New System.Drawing.Point(530, 49)
        Me.txtJULT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtJULT.MaxLength = 4
        Me.txtJULT.Name = "txtJULT"
        Me.txtJULT.Size = New System.Drawing.Size(50, 26)
        Me.txtJULT.TabIndex = 102
        '
        'txtJUNT
        '
        Me.txtJUNT.Location = New System.Drawing.Point(468, 49)
        Me.txtJUNT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtJUNT.MaxLength = 4
        Me.txtJUNT.Name = "txtJUNT"
        Me.txtJUNT.Size = New System.Drawing.Size(50, 26)
        Me.txtJUNT.TabIndex = 101
        '
        'txtNOVT
        '
        Me.txtNOVT.Location = New System.Drawing.Point(775, 49)
        Me.txtNOVT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtNOVT.MaxLength = 4
        Me.txtNOVT.Name = "txtNOVT"
        Me.txtNOVT.Size = New System.Drawing.Size(50, 26)
        Me.txtNOVT.TabIndex = 100
        '
        'txtOCTT
        '
        Me.txtOCTT.Location = New System.Drawing.Point(714, 49)
        Me.txtOCTT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtOCTT.MaxLength = 4
        Me.txtOCTT.Name = "txtOCTT"
        Me.txtOCTT.Size = New System.Drawing.Size(50, 26)
        Me.txtOCTT.TabIndex = 99
        '
        'txtDECT
        '
        Me.txtDECT.Location = New System.Drawing.Point(837, 49)
        Me.txtDECT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDECT.MaxLength = 4
        Me.txtDECT.Name = "txtDECT"
        Me.txtDECT.Size = New System.Drawing.Size(50, 26)
        Me.txtDECT.TabIndex = 98
        '
        'txtMAYT
        '
        Me.txtMAYT.Location = New System.Drawing.Point(408, 49)
        Me.txtMAYT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtMAYT.MaxLength = 4
        Me.txtMAYT.Name = "txtMAYT"
        Me.txtMAYT.Size = New System.Drawing.Size(50, 26)
        Me.txtMAYT.TabIndex = 97
        '
        'txtAPRT
        '
        Me.txtAPRT.Location = New System.Drawing.Point(346, 49)
        Me.txtAPRT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtAPRT.MaxLength = 4
        Me.txtAPRT.Name = "txtAPRT"
        Me.txtAPRT.Size = New System.Drawing.Size(50, 26)
        Me.txtAPRT.TabIndex = 96
        '
        'txtMART
        '
        Me.txtMART.Location = New System.Drawing.Point(285, 49)
        Me.txtMART.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtMART.MaxLength = 4
        Me.txtMART.Name = "txtMART"
        Me.txtMART.Size = New System.Drawing.Size(50, 26)
        Me.txtMART.TabIndex = 95
        '
        'txtFEBT
        '
        Me.txtFEBT.Location = New System.Drawing.Point(220, 49)
        Me.txtFEBT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtFEBT.MaxLength = 4
        Me.txtFEBT.Name = "txtFEBT"
        Me.txtFEBT.Size = New System.Drawing.Size(50, 26)
        Me.txtFEBT.TabIndex = 94
        '
        'txtJANT
        '
        Me.txtJANT.Location = New System.Drawing.Point(161, 49)
        Me.txtJANT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtJANT.MaxLength = 4
        Me.txtJANT.Name = "txtJANT"
        Me.txtJANT.Size = New System.Drawing.Size(50, 26)
        Me.txtJANT.TabIndex = 93
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.TextBox6)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.TextBox2)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.txtPRUNITS)
        Me.GroupBox4.Controls.Add(Me.lblPRUNITS)
        Me.GroupBox4.Controls.Add(Me.txtPRUP)
        Me.GroupBox4.Controls.Add(Me.lblPRUP)
        Me.GroupBox4.Location = New System.Drawing.Point(18, 399)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(476, 342)
        Me.GroupBox4.TabIndex = 269
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rates"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(138, 245)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(199, 35)
        Me.Button2.TabIndex = 89
        Me.Button2.Text = "Emission Data"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(237, 69)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox6.MaxLength = 8
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(140, 26)
        Me.TextBox6.TabIndex = 111
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 78)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(202, 20)
        Me.Label17.TabIndex = 110
        Me.Label17.Text = "Unreconciled Process Rate"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(235, 152)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox2.MaxLength = 8
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(142, 26)
        Me.TextBox2.TabIndex = 109
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 158)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(205, 20)
        Me.Label15.TabIndex = 108
        Me.Label15.Text = "Changed by Agency/Person"
        '
        'txtPRUNITS
        '
        Me.txtPRUNITS.Location = New System.Drawing.Point(237, 29)
        Me.txtPRUNITS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPRUNITS.MaxLength = 4
        Me.txtPRUNITS.Name = "txtPRUNITS"
        Me.txtPRUNITS.ReadOnly = True
        Me.txtPRUNITS.Size = New System.Drawing.Size(228, 26)
        Me.txtPRUNITS.TabIndex = 104
        '
        'lblPRUNITS
        '
        Me.lblPRUNITS.AutoSize = True
        Me.lblPRUNITS.Location = New System.Drawing.Point(12, 34)
        Me.lblPRUNITS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPRUNITS.Name = "lblPRUNITS"
        Me.lblPRUNITS.Size = New System.Drawing.Size(83, 20)
        Me.lblPRUNITS.TabIndex = 99
        Me.lblPRUNITS.Text = "SCC Units"
        '
        'txtPRUP
        '
        Me.txtPRUP.Location = New System.Drawing.Point(235, 112)
        Me.txtPRUP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPRUP.MaxLength = 8
        Me.txtPRUP.Name = "txtPRUP"
        Me.txtPRUP.ReadOnly = True
        Me.txtPRUP.Size = New System.Drawing.Size(229, 26)
        Me.txtPRUP.TabIndex = 97
        '
        'lblPRUP
        '
        Me.lblPRUP.AutoSize = True
        Me.lblPRUP.Location = New System.Drawing.Point(15, 118)
        Me.lblPRUP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPRUP.Name = "lblPRUP"
        Me.lblPRUP.Size = New System.Drawing.Size(197, 20)
        Me.lblPRUP.TabIndex = 96
        Me.lblPRUP.Text = "Process Rate Last Update"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtYEAR)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        Me.GroupBox1.Controls.Add(Me.TextBox11)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.lblCO)
        Me.GroupBox1.Controls.Add(Me.txtCO)
        Me.GroupBox1.Controls.Add(Me.lblAB)
        Me.GroupBox1.Controls.Add(Me.lblDIS)
        Me.GroupBox1.Controls.Add(Me.txtAB)
        Me.GroupBox1.Controls.Add(Me.txtDIS)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.txtPRDESC)
        Me.GroupBox1.Controls.Add(Me.txtPROID)
        Me.GroupBox1.Controls.Add(Me.lblPRDESC)
        Me.GroupBox1.Controls.Add(Me.lblPROID)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 31)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(476, 348)
        Me.GroupBox1.TabIndex = 268
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Identification and Description"
        '
        'txtYEAR
        '
        Me.txtYEAR.Location = New System.Drawing.Point(184, 151)
        Me.txtYEAR.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtYEAR.Name = "txtYEAR"
        Me.txtYEAR.ReadOnly = True
        Me.txtYEAR.Size = New System.Drawing.Size(280, 26)
        Me.txtYEAR.TabIndex = 50
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(17, 155)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 20)
        Me.Label25.TabIndex = 49
        Me.Label25.Text = "Year"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(368, 199)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 20)
        Me.Label24.TabIndex = 48
        Me.Label24.Text = "ID"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(114, 222)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(226, 26)
        Me.TextBox10.TabIndex = 45
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(114, 262)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(226, 26)
        Me.TextBox11.TabIndex = 46
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(114, 302)
        Me.TextBox12.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(226, 26)
        Me.TextBox12.TabIndex = 47
        '
        'lblCO
        '
        Me.lblCO.AutoSize = True
        Me.lblCO.Location = New System.Drawing.Point(28, 228)
        Me.lblCO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCO.Name = "lblCO"
        Me.lblCO.Size = New System.Drawing.Size(59, 20)
        Me.lblCO.TabIndex = 39
        Me.lblCO.Text = "County"
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(351, 222)
        Me.txtCO.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(73, 26)
        Me.txtCO.TabIndex = 40
        '
        'lblAB
        '
        Me.lblAB.AutoSize = True
        Me.lblAB.Location = New System.Drawing.Point(28, 268)
        Me.lblAB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAB.Name = "lblAB"
        Me.lblAB.Size = New System.Drawing.Size(72, 20)
        Me.lblAB.TabIndex = 41
        Me.lblAB.Text = "Air Basin"
        '
        'lblDIS
        '
        Me.lblDIS.AutoSize = True
        Me.lblDIS.Location = New System.Drawing.Point(28, 308)
        Me.lblDIS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDIS.Name = "lblDIS"
        Me.lblDIS.Size = New System.Drawing.Size(58, 20)
        Me.lblDIS.TabIndex = 42
        Me.lblDIS.Text = "District"
        '
        'txtAB
        '
        Me.txtAB.Location = New System.Drawing.Point(351, 262)
        Me.txtAB.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.ReadOnly = True
        Me.txtAB.Size = New System.Drawing.Size(73, 26)
        Me.txtAB.TabIndex = 43
        '
        'txtDIS
        '
        Me.txtDIS.Location = New System.Drawing.Point(351, 302)
        Me.txtDIS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.ReadOnly = True
        Me.txtDIS.Size = New System.Drawing.Size(73, 26)
        Me.txtDIS.TabIndex = 44
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 34)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 20)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Last Updated"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(184, 29)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.MaxLength = 14
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(280, 26)
        Me.TextBox1.TabIndex = 37
        '
        'txtPRDESC
        '
        Me.txtPRDESC.Location = New System.Drawing.Point(184, 111)
        Me.txtPRDESC.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPRDESC.MaxLength = 60
        Me.txtPRDESC.Name = "txtPRDESC"
        Me.txtPRDESC.Size = New System.Drawing.Size(280, 26)
        Me.txtPRDESC.TabIndex = 33
        '
        'txtPROID
        '
        Me.txtPROID.Location = New System.Drawing.Point(184, 69)
        Me.txtPROID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPROID.MaxLength = 14
        Me.txtPROID.Name = "txtPROID"
        Me.txtPROID.ReadOnly = True
        Me.txtPROID.Size = New System.Drawing.Size(280, 26)
        Me.txtPROID.TabIndex = 32
        '
        'lblPRDESC
        '
        Me.lblPRDESC.AutoSize = True
        Me.lblPRDESC.Location = New System.Drawing.Point(12, 115)
        Me.lblPRDESC.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPRDESC.Name = "lblPRDESC"
        Me.lblPRDESC.Size = New System.Drawing.Size(150, 20)
        Me.lblPRDESC.TabIndex = 28
        Me.lblPRDESC.Text = "Process Description"
        '
        'lblPROID
        '
        Me.lblPROID.AutoSize = True
        Me.lblPROID.Location = New System.Drawing.Point(12, 74)
        Me.lblPROID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPROID.Name = "lblPROID"
        Me.lblPROID.Size = New System.Drawing.Size(36, 20)
        Me.lblPROID.TabIndex = 27
        Me.lblPROID.Text = "EIC"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.PreviousRecordToolStripMenuItem, Me.NextRecordToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(9, 2, 0, 2)
        Me.MenuStrip2.Size = New System.Drawing.Size(1245, 33)
        Me.MenuStrip2.TabIndex = 10
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewRecordToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(50, 29)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewRecordToolStripMenuItem
        '
        Me.NewRecordToolStripMenuItem.Name = "NewRecordToolStripMenuItem"
        Me.NewRecordToolStripMenuItem.Size = New System.Drawing.Size(255, 30)
        Me.NewRecordToolStripMenuItem.Text = "&Add Areawide Source"
        Me.NewRecordToolStripMenuItem.ToolTipText = "Only MIDEREX can create new areawide sources."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(255, 30)
        Me.SaveToolStripMenuItem.Text = "&Save Record"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.UndoAllToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteRecordToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(54, 29)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(195, 30)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'UndoAllToolStripMenuItem
        '
        Me.UndoAllToolStripMenuItem.Name = "UndoAllToolStripMenuItem"
        Me.UndoAllToolStripMenuItem.Size = New System.Drawing.Size(195, 30)
        Me.UndoAllToolStripMenuItem.Text = "Undo &All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(192, 6)
        '
        'DeleteRecordToolStripMenuItem
        '
        Me.DeleteRecordToolStripMenuItem.Name = "DeleteRecordToolStripMenuItem"
        Me.DeleteRecordToolStripMenuItem.Size = New System.Drawing.Size(195, 30)
        Me.DeleteRecordToolStripMenuItem.Text = "&Delete Record"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SplitViewToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(61, 29)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'SplitViewToolStripMenuItem
        '
        Me.SplitViewToolStripMenuItem.Checked = True
        Me.SplitViewToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SplitViewToolStripMenuItem.Name = "SplitViewToolStripMenuItem"
        Me.SplitViewToolStripMenuItem.Size = New System.Drawing.Size(161, 30)
        Me.SplitViewToolStripMenuItem.Text = "&Split View"
        '
        'PreviousRecordToolStripMenuItem
        '
        Me.PreviousRecordToolStripMenuItem.Name = "PreviousRecordToolStripMenuItem"
        Me.PreviousRecordToolStripMenuItem.Size = New System.Drawing.Size(91, 29)
        Me.PreviousRecordToolStripMenuItem.Text = "&Previous"
        '
        'NextRecordToolStripMenuItem
        '
        Me.NextRecordToolStripMenuItem.Name = "NextRecordToolStripMenuItem"
        Me.NextRecordToolStripMenuItem.Size = New System.Drawing.Size(60, 29)
        Me.NextRecordToolStripMenuItem.Text = "&Next"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(88, 29)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(61, 29)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'FixedTabControl1
        '
        Me.FixedTabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.FixedTabControl1.Controls.Add(Me.TabPage1)
        Me.FixedTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FixedTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.FixedTabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.FixedTabControl1.Name = "FixedTabControl1"
        Me.FixedTabControl1.SelectedIndex = 0
        Me.FixedTabControl1.Size = New System.Drawing.Size(285, 905)
        Me.FixedTabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Size = New System.Drawing.Size(277, 872)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Areawide Source List"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(4, 5)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(269, 862)
        Me.DataGridView1.TabIndex = 3
        '
        'AreaDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1245, 960)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "AreaDataEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Areawide (Regional) Data Entry Screen"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.FixedTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents FixedTabControl1 As FixedTabControl
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Button9 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents txtHPDY As TextBox
    Friend WithEvents txtPROD2 As TextBox
    Friend WithEvents lblPROD2 As Label
    Friend WithEvents txtPROD1 As TextBox
    Friend WithEvents txtYREST As TextBox
    Friend WithEvents txtWPYR As TextBox
    Friend WithEvents txtDPWK As TextBox
    Friend WithEvents lblPROD1 As Label
    Friend WithEvents lblYREST As Label
    Friend WithEvents lblWPYR As Label
    Friend WithEvents lblPRREL As Label
    Friend WithEvents lblPRORIG As Label
    Friend WithEvents lblS As Label
    Friend WithEvents txtPRREL As TextBox
    Friend WithEvents txtPRORIG As TextBox
    Friend WithEvents txtS As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSEPT As TextBox
    Friend WithEvents txtAUGT As TextBox
    Friend WithEvents txtJULT As TextBox
    Friend WithEvents txtJUNT As TextBox
    Friend WithEvents txtNOVT As TextBox
    Friend WithEvents txtOCTT As TextBox
    Friend WithEvents txtDECT As TextBox
    Friend WithEvents txtMAYT As TextBox
    Friend WithEvents txtAPRT As TextBox
    Friend WithEvents txtMART As TextBox
    Friend WithEvents txtFEBT As TextBox
    Friend WithEvents txtJANT As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtPRUNITS As TextBox
    Friend WithEvents lblPRUNITS As Label
    Friend WithEvents txtPRUP As TextBox
    Friend WithEvents lblPRUP As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents MenuStrip2 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewRecordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UndoAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents DeleteRecordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviousRecordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NextRecordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents txtSIC As TextBox
    Friend WithEvents txtPRDESC As TextBox
    Friend WithEvents txtPROID As TextBox
    Friend WithEvents lblPRDESC As Label
    Friend WithEvents lblPROID As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents lblCO As Label
    Friend WithEvents txtCO As TextBox
    Friend WithEvents lblAB As Label
    Friend WithEvents lblDIS As Label
    Friend WithEvents txtAB As TextBox
    Friend WithEvents txtDIS As TextBox
    Friend WithEvents txtYEAR As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnSave As Button
End Class
