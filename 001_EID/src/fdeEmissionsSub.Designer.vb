Partial Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeEmissionsSub))
        Me.txtMEMO_EMS = New System.Windows.Forms.TextBox()
        Me.lblMEMO_EMS = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.txtHRMAXEMS = New System.Windows.Forms.TextBox()
        Me.lblHRMAXEMS = New System.Windows.Forms.Label()
        Me.txtEMS = New System.Windows.Forms.TextBox()
        Me.lblEMS = New System.Windows.Forms.Label()
        Me.txtUMREMS = New System.Windows.Forms.TextBox()
        Me.lblUMREMS = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.txtPOTENTIAL = New System.Windows.Forms.TextBox()
        Me.lblPOTENTIAL = New System.Windows.Forms.Label()
        Me.txtEXEMS = New System.Windows.Forms.TextBox()
        Me.lblEXEMS = New System.Windows.Forms.Label()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFRAC_3 = New System.Windows.Forms.TextBox()
        Me.txtFRAC_2 = New System.Windows.Forms.TextBox()
        Me.lblFRAC_3 = New System.Windows.Forms.Label()
        Me.lblFRAC_2 = New System.Windows.Forms.Label()
        Me.txtFRAC_1 = New System.Windows.Forms.TextBox()
        Me.lblFRAC_1 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.txtEMSUP = New System.Windows.Forms.TextBox()
        Me.lblEMSUP = New System.Windows.Forms.Label()
        Me.txtEMSUPID = New System.Windows.Forms.TextBox()
        Me.lblEMSUPID = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LastUpdated = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtEMREL = New System.Windows.Forms.TextBox()
        Me.txtEMORIG = New System.Windows.Forms.TextBox()
        Me.lblEMREL = New System.Windows.Forms.Label()
        Me.txtEMFACT = New System.Windows.Forms.TextBox()
        Me.txtUEMFACT = New System.Windows.Forms.TextBox()
        Me.lblUEMFACT = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtREASCH = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtEMFACUPID = New System.Windows.Forms.TextBox()
        Me.lblEMFACUPID = New System.Windows.Forms.Label()
        Me.txtEMFACUP = New System.Windows.Forms.TextBox()
        Me.lblEMFACUP = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPOL = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.txtDIV = New System.Windows.Forms.TextBox()
        Me.lblPOL = New System.Windows.Forms.Label()
        Me.lblDEV = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCNTLEFF = New System.Windows.Forms.TextBox()
        Me.lblCNTLEFF = New System.Windows.Forms.Label()
        Me.txtCNTL2 = New System.Windows.Forms.TextBox()
        Me.txtCNTL1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMEMO_EMS
        '
        Me.txtMEMO_EMS.Location = New System.Drawing.Point(168, 487)
        Me.txtMEMO_EMS.MaxLength = 80
        Me.txtMEMO_EMS.Name = "txtMEMO_EMS"
        Me.txtMEMO_EMS.Size = New System.Drawing.Size(390, 20)
        Me.txtMEMO_EMS.TabIndex = 6
        Me.txtMEMO_EMS.Text = "`"
        '
        'lblMEMO_EMS
        '
        Me.lblMEMO_EMS.AutoSize = True
        Me.lblMEMO_EMS.Location = New System.Drawing.Point(20, 490)
        Me.lblMEMO_EMS.Name = "lblMEMO_EMS"
        Me.lblMEMO_EMS.Size = New System.Drawing.Size(145, 13)
        Me.lblMEMO_EMS.TabIndex = 5
        Me.lblMEMO_EMS.Text = "Additional Info (MEMO_EMS)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button9)
        Me.GroupBox5.Controls.Add(Me.Button8)
        Me.GroupBox5.Controls.Add(Me.Button12)
        Me.GroupBox5.Controls.Add(Me.TextBox9)
        Me.GroupBox5.Controls.Add(Me.txtHRMAXEMS)
        Me.GroupBox5.Controls.Add(Me.lblHRMAXEMS)
        Me.GroupBox5.Controls.Add(Me.txtEMS)
        Me.GroupBox5.Controls.Add(Me.lblEMS)
        Me.GroupBox5.Controls.Add(Me.txtUMREMS)
        Me.GroupBox5.Controls.Add(Me.lblUMREMS)
        Me.GroupBox5.Location = New System.Drawing.Point(293, 34)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(283, 160)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Emissions"
        '
        'Button9
        '
        Me.Button9.ImageIndex = 1
        Me.Button9.ImageList = Me.ImageList2
        Me.Button9.Location = New System.Drawing.Point(181, 20)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(30, 25)
        Me.Button9.TabIndex = 1
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Find.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Calculator.bmp")
        '
        'Button8
        '
        Me.Button8.ImageIndex = 1
        Me.Button8.ImageList = Me.ImageList2
        Me.Button8.Location = New System.Drawing.Point(181, 58)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(30, 25)
        Me.Button8.TabIndex = 4
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(10, 126)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(149, 26)
        Me.Button12.TabIndex = 8
        Me.Button12.Text = "Calculation Method (METH)"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox9.Location = New System.Drawing.Point(218, 131)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(56, 20)
        Me.TextBox9.TabIndex = 9
        '
        'txtHRMAXEMS
        '
        Me.txtHRMAXEMS.BackColor = System.Drawing.SystemColors.Info
        Me.txtHRMAXEMS.Location = New System.Drawing.Point(218, 23)
        Me.txtHRMAXEMS.Name = "txtHRMAXEMS"
        Me.txtHRMAXEMS.Size = New System.Drawing.Size(56, 20)
        Me.txtHRMAXEMS.TabIndex = 2
        Me.txtHRMAXEMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHRMAXEMS
        '
        Me.lblHRMAXEMS.AutoSize = True
        Me.lblHRMAXEMS.Location = New System.Drawing.Point(7, 25)
        Me.lblHRMAXEMS.Name = "lblHRMAXEMS"
        Me.lblHRMAXEMS.Size = New System.Drawing.Size(167, 13)
        Me.lblHRMAXEMS.TabIndex = 0
        Me.lblHRMAXEMS.Text = "Hourly Max - lbs/hr (HRMAXEMS)"
        '
        'txtEMS
        '
        Me.txtEMS.BackColor = System.Drawing.SystemColors.Info
        Me.txtEMS.Location = New System.Drawing.Point(218, 61)
        Me.txtEMS.Name = "txtEMS"
        Me.txtEMS.Size = New System.Drawing.Size(56, 20)
        Me.txtEMS.TabIndex = 5
        Me.txtEMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEMS
        '
        Me.lblEMS.AutoSize = True
        Me.lblEMS.Location = New System.Drawing.Point(7, 63)
        Me.lblEMS.Name = "lblEMS"
        Me.lblEMS.Size = New System.Drawing.Size(107, 13)
        Me.lblEMS.TabIndex = 3
        Me.lblEMS.Text = "Annual - lbs/yr (EMS)"
        '
        'txtUMREMS
        '
        Me.txtUMREMS.Location = New System.Drawing.Point(218, 98)
        Me.txtUMREMS.MaxLength = 9
        Me.txtUMREMS.Name = "txtUMREMS"
        Me.txtUMREMS.ReadOnly = True
        Me.txtUMREMS.Size = New System.Drawing.Size(56, 20)
        Me.txtUMREMS.TabIndex = 7
        Me.txtUMREMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUMREMS
        '
        Me.lblUMREMS.AutoSize = True
        Me.lblUMREMS.Location = New System.Drawing.Point(7, 101)
        Me.lblUMREMS.Name = "lblUMREMS"
        Me.lblUMREMS.Size = New System.Drawing.Size(168, 13)
        Me.lblUMREMS.TabIndex = 6
        Me.lblUMREMS.Text = "Unreconciled - tons/yr (UNREMS)"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(6, 124)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(123, 23)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "Maintained by District"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox10.Location = New System.Drawing.Point(217, 127)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(56, 20)
        Me.TextBox10.TabIndex = 7
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOTENTIAL
        '
        Me.txtPOTENTIAL.Location = New System.Drawing.Point(216, 22)
        Me.txtPOTENTIAL.Name = "txtPOTENTIAL"
        Me.txtPOTENTIAL.Size = New System.Drawing.Size(57, 20)
        Me.txtPOTENTIAL.TabIndex = 1
        Me.txtPOTENTIAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPOTENTIAL
        '
        Me.lblPOTENTIAL.AutoSize = True
        Me.lblPOTENTIAL.Location = New System.Drawing.Point(7, 24)
        Me.lblPOTENTIAL.Name = "lblPOTENTIAL"
        Me.lblPOTENTIAL.Size = New System.Drawing.Size(48, 13)
        Me.lblPOTENTIAL.TabIndex = 0
        Me.lblPOTENTIAL.Text = "Potential"
        '
        'txtEXEMS
        '
        Me.txtEXEMS.Location = New System.Drawing.Point(217, 54)
        Me.txtEXEMS.Name = "txtEXEMS"
        Me.txtEXEMS.Size = New System.Drawing.Size(57, 20)
        Me.txtEXEMS.TabIndex = 3
        Me.txtEXEMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEXEMS
        '
        Me.lblEXEMS.AutoSize = True
        Me.lblEXEMS.Location = New System.Drawing.Point(8, 57)
        Me.lblEXEMS.Name = "lblEXEMS"
        Me.lblEXEMS.Size = New System.Drawing.Size(87, 13)
        Me.lblEXEMS.TabIndex = 2
        Me.lblEXEMS.Text = "Excess (EXEMS)"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(149, 207)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(124, 41)
        Me.Button16.TabIndex = 11
        Me.Button16.Text = "Create CT Record for POL"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Excess Information"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button15)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.TextBox4)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.txtFRAC_3)
        Me.GroupBox6.Controls.Add(Me.txtFRAC_2)
        Me.GroupBox6.Controls.Add(Me.lblFRAC_3)
        Me.GroupBox6.Controls.Add(Me.lblFRAC_2)
        Me.GroupBox6.Controls.Add(Me.txtFRAC_1)
        Me.GroupBox6.Controls.Add(Me.lblFRAC_1)
        Me.GroupBox6.Location = New System.Drawing.Point(582, 261)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(240, 65)
        Me.GroupBox6.TabIndex = 17
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Fraction"
        Me.GroupBox6.Visible = False
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(29, 140)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(158, 23)
        Me.Button15.TabIndex = 5
        Me.Button15.Text = "Load User-Defined Fractions"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(147, 12)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(55, 20)
        Me.TextBox7.TabIndex = 0
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 13)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Calc. Frac. ROG, PM10"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(147, 64)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(55, 20)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 13)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Calc. Frac.VOC, PM 2.5"
        '
        'txtFRAC_3
        '
        Me.txtFRAC_3.Location = New System.Drawing.Point(147, 116)
        Me.txtFRAC_3.MaxLength = 5
        Me.txtFRAC_3.Name = "txtFRAC_3"
        Me.txtFRAC_3.Size = New System.Drawing.Size(55, 20)
        Me.txtFRAC_3.TabIndex = 4
        Me.txtFRAC_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFRAC_2
        '
        Me.txtFRAC_2.Location = New System.Drawing.Point(147, 90)
        Me.txtFRAC_2.MaxLength = 5
        Me.txtFRAC_2.Name = "txtFRAC_2"
        Me.txtFRAC_2.ReadOnly = True
        Me.txtFRAC_2.Size = New System.Drawing.Size(55, 20)
        Me.txtFRAC_2.TabIndex = 3
        Me.txtFRAC_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFRAC_3
        '
        Me.lblFRAC_3.AutoSize = True
        Me.lblFRAC_3.Location = New System.Drawing.Point(6, 118)
        Me.lblFRAC_3.Name = "lblFRAC_3"
        Me.lblFRAC_3.Size = New System.Drawing.Size(89, 13)
        Me.lblFRAC_3.TabIndex = 53
        Me.lblFRAC_3.Text = "Dis. Frac. PM 1.0"
        '
        'lblFRAC_2
        '
        Me.lblFRAC_2.AutoSize = True
        Me.lblFRAC_2.Location = New System.Drawing.Point(6, 92)
        Me.lblFRAC_2.Name = "lblFRAC_2"
        Me.lblFRAC_2.Size = New System.Drawing.Size(93, 13)
        Me.lblFRAC_2.TabIndex = 52
        Me.lblFRAC_2.Text = "Frac.VOC, PM 2.5"
        '
        'txtFRAC_1
        '
        Me.txtFRAC_1.Location = New System.Drawing.Point(147, 38)
        Me.txtFRAC_1.MaxLength = 5
        Me.txtFRAC_1.Name = "txtFRAC_1"
        Me.txtFRAC_1.ReadOnly = True
        Me.txtFRAC_1.Size = New System.Drawing.Size(55, 20)
        Me.txtFRAC_1.TabIndex = 1
        Me.txtFRAC_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFRAC_1
        '
        Me.lblFRAC_1.AutoSize = True
        Me.lblFRAC_1.Location = New System.Drawing.Point(6, 42)
        Me.lblFRAC_1.Name = "lblFRAC_1"
        Me.lblFRAC_1.Size = New System.Drawing.Size(92, 13)
        Me.lblFRAC_1.TabIndex = 50
        Me.lblFRAC_1.Text = "Frac. ROG, PM10"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TextBox11)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.Button10)
        Me.GroupBox7.Controls.Add(Me.Button14)
        Me.GroupBox7.Location = New System.Drawing.Point(582, 347)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(240, 131)
        Me.GroupBox7.TabIndex = 18
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Speciate"
        Me.GroupBox7.Visible = False
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(11, 94)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(176, 20)
        Me.TextBox11.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Estimation status (CR_FLAG)"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(102, 19)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(85, 40)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Calculate EMS from PM10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(11, 19)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(85, 40)
        Me.Button14.TabIndex = 0
        Me.Button14.Text = "Calculate EMS from PM"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'txtEMSUP
        '
        Me.txtEMSUP.BackColor = System.Drawing.SystemColors.Control
        Me.txtEMSUP.Location = New System.Drawing.Point(753, 51)
        Me.txtEMSUP.MaxLength = 8
        Me.txtEMSUP.Name = "txtEMSUP"
        Me.txtEMSUP.ReadOnly = True
        Me.txtEMSUP.Size = New System.Drawing.Size(98, 20)
        Me.txtEMSUP.TabIndex = 70
        Me.txtEMSUP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEMSUP.Visible = False
        '
        'lblEMSUP
        '
        Me.lblEMSUP.AutoSize = True
        Me.lblEMSUP.Location = New System.Drawing.Point(590, 54)
        Me.lblEMSUP.Name = "lblEMSUP"
        Me.lblEMSUP.Size = New System.Drawing.Size(131, 13)
        Me.lblEMSUP.TabIndex = 69
        Me.lblEMSUP.Text = "Last EMS Update (EMSU)"
        Me.lblEMSUP.Visible = False
        '
        'txtEMSUPID
        '
        Me.txtEMSUPID.BackColor = System.Drawing.SystemColors.Control
        Me.txtEMSUPID.Location = New System.Drawing.Point(753, 81)
        Me.txtEMSUPID.MaxLength = 10
        Me.txtEMSUPID.Name = "txtEMSUPID"
        Me.txtEMSUPID.ReadOnly = True
        Me.txtEMSUPID.Size = New System.Drawing.Size(98, 20)
        Me.txtEMSUPID.TabIndex = 68
        Me.txtEMSUPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEMSUPID.Visible = False
        '
        'lblEMSUPID
        '
        Me.lblEMSUPID.AutoSize = True
        Me.lblEMSUPID.Location = New System.Drawing.Point(590, 83)
        Me.lblEMSUPID.Name = "lblEMSUPID"
        Me.lblEMSUPID.Size = New System.Drawing.Size(121, 13)
        Me.lblEMSUPID.TabIndex = 67
        Me.lblEMSUPID.Text = "Updated By (EMSUPID)"
        Me.lblEMSUPID.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 130)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(118, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Last Updated (EMSUP)"
        '
        'LastUpdated
        '
        Me.LastUpdated.BackColor = System.Drawing.SystemColors.Control
        Me.LastUpdated.Location = New System.Drawing.Point(170, 127)
        Me.LastUpdated.MaxLength = 14
        Me.LastUpdated.Name = "LastUpdated"
        Me.LastUpdated.ReadOnly = True
        Me.LastUpdated.Size = New System.Drawing.Size(98, 20)
        Me.LastUpdated.TabIndex = 8
        Me.LastUpdated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.txtEMREL)
        Me.GroupBox3.Controls.Add(Me.txtEMORIG)
        Me.GroupBox3.Controls.Add(Me.lblEMREL)
        Me.GroupBox3.Controls.Add(Me.txtEMFACT)
        Me.GroupBox3.Controls.Add(Me.txtUEMFACT)
        Me.GroupBox3.Controls.Add(Me.lblUEMFACT)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(275, 155)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Emission Factors"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "EMS Factor (EMFACT)"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(11, 84)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(125, 23)
        Me.Button7.TabIndex = 4
        Me.Button7.Text = "Origin Code (EMORIG)"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'txtEMREL
        '
        Me.txtEMREL.Location = New System.Drawing.Point(171, 118)
        Me.txtEMREL.MaxLength = 3
        Me.txtEMREL.Name = "txtEMREL"
        Me.txtEMREL.Size = New System.Drawing.Size(97, 20)
        Me.txtEMREL.TabIndex = 7
        Me.txtEMREL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEMORIG
        '
        Me.txtEMORIG.BackColor = System.Drawing.SystemColors.Control
        Me.txtEMORIG.Location = New System.Drawing.Point(171, 86)
        Me.txtEMORIG.MaxLength = 3
        Me.txtEMORIG.Name = "txtEMORIG"
        Me.txtEMORIG.ReadOnly = True
        Me.txtEMORIG.Size = New System.Drawing.Size(97, 20)
        Me.txtEMORIG.TabIndex = 5
        Me.txtEMORIG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEMREL
        '
        Me.lblEMREL.AutoSize = True
        Me.lblEMREL.Location = New System.Drawing.Point(8, 125)
        Me.lblEMREL.Name = "lblEMREL"
        Me.lblEMREL.Size = New System.Drawing.Size(100, 13)
        Me.lblEMREL.TabIndex = 6
        Me.lblEMREL.Text = "Reliability  (EMREL)"
        '
        'txtEMFACT
        '
        Me.txtEMFACT.Location = New System.Drawing.Point(200, 53)
        Me.txtEMFACT.Name = "txtEMFACT"
        Me.txtEMFACT.Size = New System.Drawing.Size(68, 20)
        Me.txtEMFACT.TabIndex = 3
        Me.txtEMFACT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUEMFACT
        '
        Me.txtUEMFACT.Location = New System.Drawing.Point(200, 25)
        Me.txtUEMFACT.MaxLength = 10
        Me.txtUEMFACT.Name = "txtUEMFACT"
        Me.txtUEMFACT.Size = New System.Drawing.Size(69, 20)
        Me.txtUEMFACT.TabIndex = 1
        Me.txtUEMFACT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUEMFACT
        '
        Me.lblUEMFACT.AutoSize = True
        Me.lblUEMFACT.Location = New System.Drawing.Point(8, 28)
        Me.lblUEMFACT.Name = "lblUEMFACT"
        Me.lblUEMFACT.Size = New System.Drawing.Size(186, 13)
        Me.lblUEMFACT.TabIndex = 0
        Me.lblUEMFACT.Text = "Uncontrolled EMS Factor (UEMFACT)"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Calculator.bmp")
        '
        'txtREASCH
        '
        Me.txtREASCH.BackColor = System.Drawing.SystemColors.Control
        Me.txtREASCH.Location = New System.Drawing.Point(175, 164)
        Me.txtREASCH.MaxLength = 4
        Me.txtREASCH.Name = "txtREASCH"
        Me.txtREASCH.ReadOnly = True
        Me.txtREASCH.Size = New System.Drawing.Size(98, 20)
        Me.txtREASCH.TabIndex = 9
        Me.txtREASCH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(5, 164)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(123, 20)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Reason for Change"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtEMFACUPID
        '
        Me.txtEMFACUPID.BackColor = System.Drawing.SystemColors.Control
        Me.txtEMFACUPID.Location = New System.Drawing.Point(753, 149)
        Me.txtEMFACUPID.MaxLength = 10
        Me.txtEMFACUPID.Name = "txtEMFACUPID"
        Me.txtEMFACUPID.ReadOnly = True
        Me.txtEMFACUPID.Size = New System.Drawing.Size(97, 20)
        Me.txtEMFACUPID.TabIndex = 6
        Me.txtEMFACUPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEMFACUPID.Visible = False
        '
        'lblEMFACUPID
        '
        Me.lblEMFACUPID.AutoSize = True
        Me.lblEMFACUPID.Location = New System.Drawing.Point(590, 153)
        Me.lblEMFACUPID.Name = "lblEMFACUPID"
        Me.lblEMFACUPID.Size = New System.Drawing.Size(134, 13)
        Me.lblEMFACUPID.TabIndex = 69
        Me.lblEMFACUPID.Text = "Updated By (EMFACUPID)"
        Me.lblEMFACUPID.Visible = False
        '
        'txtEMFACUP
        '
        Me.txtEMFACUP.BackColor = System.Drawing.SystemColors.Control
        Me.txtEMFACUP.Location = New System.Drawing.Point(752, 116)
        Me.txtEMFACUP.MaxLength = 8
        Me.txtEMFACUP.Name = "txtEMFACUP"
        Me.txtEMFACUP.ReadOnly = True
        Me.txtEMFACUP.Size = New System.Drawing.Size(98, 20)
        Me.txtEMFACUP.TabIndex = 3
        Me.txtEMFACUP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEMFACUP.Visible = False
        '
        'lblEMFACUP
        '
        Me.lblEMFACUP.AutoSize = True
        Me.lblEMFACUP.Location = New System.Drawing.Point(590, 120)
        Me.lblEMFACUP.Name = "lblEMFACUP"
        Me.lblEMFACUP.Size = New System.Drawing.Size(131, 13)
        Me.lblEMFACUP.TabIndex = 36
        Me.lblEMFACUP.Text = "Last Updated (EMFACUP)"
        Me.lblEMFACUP.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox3.Location = New System.Drawing.Point(62, 91)
        Me.TextBox3.MaxLength = 9
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(138, 20)
        Me.TextBox3.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 289
        '
        'txtPOL
        '
        Me.txtPOL.BackColor = System.Drawing.SystemColors.Control
        Me.txtPOL.Location = New System.Drawing.Point(209, 91)
        Me.txtPOL.MaxLength = 9
        Me.txtPOL.Name = "txtPOL"
        Me.txtPOL.ReadOnly = True
        Me.txtPOL.Size = New System.Drawing.Size(59, 20)
        Me.txtPOL.TabIndex = 6
        Me.txtPOL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.Location = New System.Drawing.Point(208, 54)
        Me.TextBox2.MaxLength = 14
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDIV
        '
        Me.txtDIV.BackColor = System.Drawing.SystemColors.Control
        Me.txtDIV.Location = New System.Drawing.Point(208, 22)
        Me.txtDIV.MaxLength = 6
        Me.txtDIV.Name = "txtDIV"
        Me.txtDIV.ReadOnly = True
        Me.txtDIV.Size = New System.Drawing.Size(60, 20)
        Me.txtDIV.TabIndex = 1
        Me.txtDIV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPOL
        '
        Me.lblPOL.AutoSize = True
        Me.lblPOL.Location = New System.Drawing.Point(8, 94)
        Me.lblPOL.Name = "lblPOL"
        Me.lblPOL.Size = New System.Drawing.Size(48, 13)
        Me.lblPOL.TabIndex = 4
        Me.lblPOL.Text = "Pollutant"
        '
        'lblDEV
        '
        Me.lblDEV.AutoSize = True
        Me.lblDEV.Location = New System.Drawing.Point(8, 25)
        Me.lblDEV.Name = "lblDEV"
        Me.lblDEV.Size = New System.Drawing.Size(86, 13)
        Me.lblDEV.TabIndex = 0
        Me.lblDEV.Text = "Device ID (DEV)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCNTLEFF)
        Me.GroupBox1.Controls.Add(Me.lblCNTLEFF)
        Me.GroupBox1.Controls.Add(Me.txtCNTL2)
        Me.GroupBox1.Controls.Add(Me.txtCNTL1)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 359)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(275, 114)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Control Devices"
        '
        'txtCNTLEFF
        '
        Me.txtCNTLEFF.Location = New System.Drawing.Point(213, 84)
        Me.txtCNTLEFF.MaxLength = 4
        Me.txtCNTLEFF.Name = "txtCNTLEFF"
        Me.txtCNTLEFF.Size = New System.Drawing.Size(56, 20)
        Me.txtCNTLEFF.TabIndex = 5
        Me.txtCNTLEFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCNTLEFF
        '
        Me.lblCNTLEFF.AutoSize = True
        Me.lblCNTLEFF.Location = New System.Drawing.Point(8, 90)
        Me.lblCNTLEFF.Name = "lblCNTLEFF"
        Me.lblCNTLEFF.Size = New System.Drawing.Size(112, 13)
        Me.lblCNTLEFF.TabIndex = 4
        Me.lblCNTLEFF.Text = "% Efficient (CNTLEFF)"
        '
        'txtCNTL2
        '
        Me.txtCNTL2.BackColor = System.Drawing.SystemColors.Control
        Me.txtCNTL2.Location = New System.Drawing.Point(213, 53)
        Me.txtCNTL2.MaxLength = 3
        Me.txtCNTL2.Name = "txtCNTL2"
        Me.txtCNTL2.ReadOnly = True
        Me.txtCNTL2.Size = New System.Drawing.Size(56, 20)
        Me.txtCNTL2.TabIndex = 3
        Me.txtCNTL2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCNTL1
        '
        Me.txtCNTL1.BackColor = System.Drawing.SystemColors.Control
        Me.txtCNTL1.Location = New System.Drawing.Point(213, 22)
        Me.txtCNTL1.MaxLength = 3
        Me.txtCNTL1.Name = "txtCNTL1"
        Me.txtCNTL1.ReadOnly = True
        Me.txtCNTL1.Size = New System.Drawing.Size(56, 20)
        Me.txtCNTL1.TabIndex = 1
        Me.txtCNTL1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(11, 55)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(141, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Second Control (CNTL2)"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(11, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(141, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Primary Control (CNTL1)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.Location = New System.Drawing.Point(217, 89)
        Me.TextBox1.MaxLength = 4
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(56, 20)
        Me.TextBox1.TabIndex = 5
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 89)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(123, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Forecasted (EMS_FORECAST)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(11, 53)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(111, 23)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "Process ID (PROID)"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.SaveToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(6, 1, 0, 1)
        Me.MenuStrip1.Size = New System.Drawing.Size(589, 24)
        Me.MenuStrip1.TabIndex = 304
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(41, 22)
        Me.AddToolStripMenuItem.Text = "&Add"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(43, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(52, 22)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'PreviousToolStripMenuItem
        '
        Me.PreviousToolStripMenuItem.Name = "PreviousToolStripMenuItem"
        Me.PreviousToolStripMenuItem.Size = New System.Drawing.Size(64, 22)
        Me.PreviousToolStripMenuItem.Text = "&Previous"
        '
        'NextToolStripMenuItem
        '
        Me.NextToolStripMenuItem.Name = "NextToolStripMenuItem"
        Me.NextToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.NextToolStripMenuItem.Text = "&Next"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(48, 22)
        Me.CloseToolStripMenuItem.Text = "&Close"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(589, 22)
        Me.StatusStrip1.TabIndex = 305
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
        Me.LinkLabel1.Location = New System.Drawing.Point(20, 520)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(188, 13)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "See CEIDARS Data Field Descriptions"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.LastUpdated)
        Me.GroupBox2.Controls.Add(Me.txtDIV)
        Me.GroupBox2.Controls.Add(Me.lblDEV)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.lblPOL)
        Me.GroupBox2.Controls.Add(Me.txtPOL)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 160)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Key Fields"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button5)
        Me.GroupBox4.Controls.Add(Me.Button16)
        Me.GroupBox4.Controls.Add(Me.txtREASCH)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.lblPOTENTIAL)
        Me.GroupBox4.Controls.Add(Me.Button13)
        Me.GroupBox4.Controls.Add(Me.TextBox10)
        Me.GroupBox4.Controls.Add(Me.lblEXEMS)
        Me.GroupBox4.Controls.Add(Me.txtEXEMS)
        Me.GroupBox4.Controls.Add(Me.txtPOTENTIAL)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Location = New System.Drawing.Point(293, 200)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(283, 273)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Other"
        '
        'BackgroundWorker1
        '
        '
        'fdeEmissionsSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 560)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.txtEMSUP)
        Me.Controls.Add(Me.lblEMSUP)
        Me.Controls.Add(Me.txtEMSUPID)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblEMSUPID)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.txtEMFACUPID)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.txtMEMO_EMS)
        Me.Controls.Add(Me.lblEMFACUPID)
        Me.Controls.Add(Me.lblMEMO_EMS)
        Me.Controls.Add(Me.txtEMFACUP)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblEMFACUP)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fdeEmissionsSub"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Emission Information"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
