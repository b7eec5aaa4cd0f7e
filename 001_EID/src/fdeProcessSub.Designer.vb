<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeProcessSub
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeProcessSub))
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtISDEFAULT = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.txtHPDY = New System.Windows.Forms.TextBox()
        Me.txtYREST = New System.Windows.Forms.TextBox()
        Me.txtWPYR = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.txtDPWK = New System.Windows.Forms.TextBox()
        Me.lblYREST = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.lblWPYR = New System.Windows.Forms.Label()
        Me.lblPRREL = New System.Windows.Forms.Label()
        Me.lblS = New System.Windows.Forms.Label()
        Me.txtPRREL = New System.Windows.Forms.TextBox()
        Me.txtPRORIG = New System.Windows.Forms.TextBox()
        Me.txtS = New System.Windows.Forms.TextBox()
        Me.txtASH = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHEAT = New System.Windows.Forms.TextBox()
        Me.txtPRUP = New System.Windows.Forms.TextBox()
        Me.lblASH = New System.Windows.Forms.Label()
        Me.lblPRUP = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblHEAT = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.descriptionSCC = New System.Windows.Forms.TextBox()
        Me.descriptionSIC = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtSIC = New System.Windows.Forms.TextBox()
        Me.txtSCC = New System.Windows.Forms.TextBox()
        Me.txtPROD2 = New System.Windows.Forms.TextBox()
        Me.lblPROD2 = New System.Windows.Forms.Label()
        Me.txtPROD1 = New System.Windows.Forms.TextBox()
        Me.lblPROD1 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtMEMO_PR = New System.Windows.Forms.TextBox()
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
        Me.Button13 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtPRUNITSdescription = New System.Windows.Forms.TextBox()
        Me.txtOUTPUT = New System.Windows.Forms.TextBox()
        Me.lblOUTPUT = New System.Windows.Forms.Label()
        Me.txtMAXD = New System.Windows.Forms.TextBox()
        Me.txtMAXHR_PR = New System.Windows.Forms.TextBox()
        Me.txtPR = New System.Windows.Forms.TextBox()
        Me.lblMAXD = New System.Windows.Forms.Label()
        Me.txtPRDESC = New System.Windows.Forms.TextBox()
        Me.lblPRDESC = New System.Windows.Forms.Label()
        Me.txtPRUNIndex = New System.Windows.Forms.TextBox()
        Me.lblMAXHR_PR = New System.Windows.Forms.Label()
        Me.lblPRUNITS = New System.Windows.Forms.Label()
        Me.lblPR = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDEV = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSTK = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtPROID = New System.Windows.Forms.TextBox()
        Me.lblPROID = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtNAICS = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateAllEmissionsWithProcessRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(187, 421)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 26
        Me.Button7.Text = "Is Default"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'txtISDEFAULT
        '
        Me.txtISDEFAULT.BackColor = System.Drawing.SystemColors.Control
        Me.txtISDEFAULT.Location = New System.Drawing.Point(272, 423)
        Me.txtISDEFAULT.MaxLength = 2
        Me.txtISDEFAULT.Name = "txtISDEFAULT"
        Me.txtISDEFAULT.ReadOnly = True
        Me.txtISDEFAULT.Size = New System.Drawing.Size(24, 20)
        Me.txtISDEFAULT.TabIndex = 27
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button12)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.txtISDEFAULT)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.TextBox8)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.txtHPDY)
        Me.GroupBox3.Controls.Add(Me.txtYREST)
        Me.GroupBox3.Controls.Add(Me.txtWPYR)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.Button11)
        Me.GroupBox3.Controls.Add(Me.txtDPWK)
        Me.GroupBox3.Controls.Add(Me.lblYREST)
        Me.GroupBox3.Controls.Add(Me.Button10)
        Me.GroupBox3.Controls.Add(Me.lblWPYR)
        Me.GroupBox3.Controls.Add(Me.lblPRREL)
        Me.GroupBox3.Controls.Add(Me.lblS)
        Me.GroupBox3.Controls.Add(Me.txtPRREL)
        Me.GroupBox3.Controls.Add(Me.txtPRORIG)
        Me.GroupBox3.Controls.Add(Me.txtS)
        Me.GroupBox3.Controls.Add(Me.txtASH)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtHEAT)
        Me.GroupBox3.Controls.Add(Me.txtPRUP)
        Me.GroupBox3.Controls.Add(Me.lblASH)
        Me.GroupBox3.Controls.Add(Me.lblPRUP)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.lblHEAT)
        Me.GroupBox3.Location = New System.Drawing.Point(359, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(304, 499)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other Info"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(8, 137)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(176, 23)
        Me.Button12.TabIndex = 8
        Me.Button12.Text = "PR origin code (PRORIG)"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(9, 212)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(173, 23)
        Me.Button9.TabIndex = 12
        Me.Button9.Text = "Operating days/week (DPWK)"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(9, 174)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(175, 23)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Operating hours/day (HPDY)"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox8.Location = New System.Drawing.Point(101, 424)
        Me.TextBox8.MaxLength = 6
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(22, 20)
        Me.TextBox8.TabIndex = 25
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(216, 354)
        Me.TextBox2.MaxLength = 8
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 21
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHPDY
        '
        Me.txtHPDY.Location = New System.Drawing.Point(216, 176)
        Me.txtHPDY.MaxLength = 2
        Me.txtHPDY.Name = "txtHPDY"
        Me.txtHPDY.Size = New System.Drawing.Size(80, 20)
        Me.txtHPDY.TabIndex = 11
        Me.txtHPDY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYREST
        '
        Me.txtYREST.Location = New System.Drawing.Point(217, 282)
        Me.txtYREST.MaxLength = 4
        Me.txtYREST.Name = "txtYREST"
        Me.txtYREST.Size = New System.Drawing.Size(80, 20)
        Me.txtYREST.TabIndex = 17
        Me.txtYREST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWPYR
        '
        Me.txtWPYR.Location = New System.Drawing.Point(217, 250)
        Me.txtWPYR.MaxLength = 2
        Me.txtWPYR.Name = "txtWPYR"
        Me.txtWPYR.Size = New System.Drawing.Size(80, 20)
        Me.txtWPYR.TabIndex = 15
        Me.txtWPYR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox7.Location = New System.Drawing.Point(101, 464)
        Me.TextBox7.MaxLength = 6
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(22, 20)
        Me.TextBox7.TabIndex = 29
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(8, 423)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(84, 23)
        Me.Button11.TabIndex = 24
        Me.Button11.Text = "Forecast"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'txtDPWK
        '
        Me.txtDPWK.Location = New System.Drawing.Point(216, 215)
        Me.txtDPWK.MaxLength = 2
        Me.txtDPWK.Name = "txtDPWK"
        Me.txtDPWK.Size = New System.Drawing.Size(80, 20)
        Me.txtDPWK.TabIndex = 13
        Me.txtDPWK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblYREST
        '
        Me.lblYREST.AutoSize = True
        Me.lblYREST.Location = New System.Drawing.Point(6, 282)
        Me.lblYREST.Name = "lblYREST"
        Me.lblYREST.Size = New System.Drawing.Size(171, 13)
        Me.lblYREST.TabIndex = 16
        Me.lblYREST.Text = "Year of emission estimate (YREST)"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(8, 463)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(84, 23)
        Me.Button10.TabIndex = 28
        Me.Button10.Text = "Confidential"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'lblWPYR
        '
        Me.lblWPYR.AutoSize = True
        Me.lblWPYR.Location = New System.Drawing.Point(6, 250)
        Me.lblWPYR.Name = "lblWPYR"
        Me.lblWPYR.Size = New System.Drawing.Size(154, 13)
        Me.lblWPYR.TabIndex = 14
        Me.lblWPYR.Text = "Operating weeks/year (WPYR)"
        '
        'lblPRREL
        '
        Me.lblPRREL.AutoSize = True
        Me.lblPRREL.Location = New System.Drawing.Point(6, 25)
        Me.lblPRREL.Name = "lblPRREL"
        Me.lblPRREL.Size = New System.Drawing.Size(163, 13)
        Me.lblPRREL.TabIndex = 0
        Me.lblPRREL.Text = "Process Rate Reliability (PRREL)"
        '
        'lblS
        '
        Me.lblS.AutoSize = True
        Me.lblS.Location = New System.Drawing.Point(6, 82)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(106, 13)
        Me.lblS.TabIndex = 4
        Me.lblS.Text = "Sulfur Context (S) (%)"
        '
        'txtPRREL
        '
        Me.txtPRREL.Location = New System.Drawing.Point(216, 19)
        Me.txtPRREL.MaxLength = 3
        Me.txtPRREL.Name = "txtPRREL"
        Me.txtPRREL.Size = New System.Drawing.Size(80, 20)
        Me.txtPRREL.TabIndex = 1
        Me.txtPRREL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPRORIG
        '
        Me.txtPRORIG.BackColor = System.Drawing.SystemColors.Control
        Me.txtPRORIG.Location = New System.Drawing.Point(216, 140)
        Me.txtPRORIG.MaxLength = 3
        Me.txtPRORIG.Name = "txtPRORIG"
        Me.txtPRORIG.ReadOnly = True
        Me.txtPRORIG.Size = New System.Drawing.Size(80, 20)
        Me.txtPRORIG.TabIndex = 9
        Me.txtPRORIG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(216, 77)
        Me.txtS.MaxLength = 3
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(80, 20)
        Me.txtS.TabIndex = 5
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtASH
        '
        Me.txtASH.Location = New System.Drawing.Point(216, 108)
        Me.txtASH.MaxLength = 4
        Me.txtASH.Name = "txtASH"
        Me.txtASH.Size = New System.Drawing.Size(80, 20)
        Me.txtASH.TabIndex = 7
        Me.txtASH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 355)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "PR updated by (PRUPID)"
        '
        'txtHEAT
        '
        Me.txtHEAT.Location = New System.Drawing.Point(216, 47)
        Me.txtHEAT.MaxLength = 3
        Me.txtHEAT.Name = "txtHEAT"
        Me.txtHEAT.Size = New System.Drawing.Size(80, 20)
        Me.txtHEAT.TabIndex = 3
        Me.txtHEAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPRUP
        '
        Me.txtPRUP.Location = New System.Drawing.Point(217, 316)
        Me.txtPRUP.MaxLength = 8
        Me.txtPRUP.Name = "txtPRUP"
        Me.txtPRUP.ReadOnly = True
        Me.txtPRUP.Size = New System.Drawing.Size(80, 20)
        Me.txtPRUP.TabIndex = 19
        Me.txtPRUP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblASH
        '
        Me.lblASH.AutoSize = True
        Me.lblASH.Location = New System.Drawing.Point(6, 110)
        Me.lblASH.Name = "lblASH"
        Me.lblASH.Size = New System.Drawing.Size(148, 13)
        Me.lblASH.TabIndex = 6
        Me.lblASH.Text = "Fuel ash content (ASH) (wt %)"
        '
        'lblPRUP
        '
        Me.lblPRUP.AutoSize = True
        Me.lblPRUP.Location = New System.Drawing.Point(6, 318)
        Me.lblPRUP.Name = "lblPRUP"
        Me.lblPRUP.Size = New System.Drawing.Size(171, 13)
        Me.lblPRUP.TabIndex = 18
        Me.lblPRUP.Text = "Last Process Rate Update (PRUP)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 390)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(124, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Last Updated (PRUP_D)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(145, 389)
        Me.TextBox1.MaxLength = 14
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(151, 20)
        Me.TextBox1.TabIndex = 23
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHEAT
        '
        Me.lblHEAT.AutoSize = True
        Me.lblHEAT.Location = New System.Drawing.Point(6, 52)
        Me.lblHEAT.Name = "lblHEAT"
        Me.lblHEAT.Size = New System.Drawing.Size(147, 13)
        Me.lblHEAT.TabIndex = 2
        Me.lblHEAT.Text = "Heat (HEAT) (MBtu/PR units)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 202)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "EIC"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(175, 202)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(147, 20)
        Me.TextBox9.TabIndex = 15
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(19, 173)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "REIC"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(175, 173)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(147, 20)
        Me.TextBox5.TabIndex = 13
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'descriptionSCC
        '
        Me.descriptionSCC.Location = New System.Drawing.Point(175, 136)
        Me.descriptionSCC.Name = "descriptionSCC"
        Me.descriptionSCC.ReadOnly = True
        Me.descriptionSCC.Size = New System.Drawing.Size(147, 20)
        Me.descriptionSCC.TabIndex = 11
        Me.descriptionSCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'descriptionSIC
        '
        Me.descriptionSIC.Location = New System.Drawing.Point(175, 108)
        Me.descriptionSIC.Name = "descriptionSIC"
        Me.descriptionSIC.ReadOnly = True
        Me.descriptionSIC.Size = New System.Drawing.Size(147, 20)
        Me.descriptionSIC.TabIndex = 8
        Me.descriptionSIC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(20, 133)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 23)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "SCC"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(20, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "SIC"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtSIC
        '
        Me.txtSIC.BackColor = System.Drawing.SystemColors.Info
        Me.txtSIC.Location = New System.Drawing.Point(90, 108)
        Me.txtSIC.MaxLength = 14
        Me.txtSIC.Name = "txtSIC"
        Me.txtSIC.Size = New System.Drawing.Size(75, 20)
        Me.txtSIC.TabIndex = 7
        Me.txtSIC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSCC
        '
        Me.txtSCC.BackColor = System.Drawing.SystemColors.Info
        Me.txtSCC.Location = New System.Drawing.Point(91, 135)
        Me.txtSCC.MaxLength = 14
        Me.txtSCC.Name = "txtSCC"
        Me.txtSCC.Size = New System.Drawing.Size(74, 20)
        Me.txtSCC.TabIndex = 10
        Me.txtSCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPROD2
        '
        Me.txtPROD2.Location = New System.Drawing.Point(463, 634)
        Me.txtPROD2.MaxLength = 40
        Me.txtPROD2.Name = "txtPROD2"
        Me.txtPROD2.Size = New System.Drawing.Size(119, 20)
        Me.txtPROD2.TabIndex = 10
        Me.txtPROD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPROD2
        '
        Me.lblPROD2.AutoSize = True
        Me.lblPROD2.Location = New System.Drawing.Point(411, 637)
        Me.lblPROD2.Name = "lblPROD2"
        Me.lblPROD2.Size = New System.Drawing.Size(44, 13)
        Me.lblPROD2.TabIndex = 9
        Me.lblPROD2.Text = "PROD2"
        '
        'txtPROD1
        '
        Me.txtPROD1.Location = New System.Drawing.Point(463, 604)
        Me.txtPROD1.MaxLength = 40
        Me.txtPROD1.Name = "txtPROD1"
        Me.txtPROD1.Size = New System.Drawing.Size(119, 20)
        Me.txtPROD1.TabIndex = 8
        Me.txtPROD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPROD1
        '
        Me.lblPROD1.AutoSize = True
        Me.lblPROD1.Location = New System.Drawing.Point(411, 608)
        Me.lblPROD1.Name = "lblPROD1"
        Me.lblPROD1.Size = New System.Drawing.Size(44, 13)
        Me.lblPROD1.TabIndex = 6
        Me.lblPROD1.Text = "PROD1"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtMEMO_PR)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 598)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(383, 46)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Additional Info (MEMO_PR)"
        '
        'txtMEMO_PR
        '
        Me.txtMEMO_PR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMEMO_PR.Location = New System.Drawing.Point(3, 16)
        Me.txtMEMO_PR.MaxLength = 80
        Me.txtMEMO_PR.Name = "txtMEMO_PR"
        Me.txtMEMO_PR.Size = New System.Drawing.Size(377, 20)
        Me.txtMEMO_PR.TabIndex = 0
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
        Me.GroupBox5.Location = New System.Drawing.Point(3, 532)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(579, 60)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Monthly Utilization"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(71, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Uniform"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(540, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "DEC"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(131, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "FEB"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(170, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "MAR"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(213, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "APR"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(253, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "MAY"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(295, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "JUN"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(338, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "JUL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(375, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "AUG"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(418, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "SEP"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(458, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "OCT"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(498, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "NOV"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(91, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "JAN"
        '
        'txtSEPT
        '
        Me.txtSEPT.Location = New System.Drawing.Point(411, 32)
        Me.txtSEPT.MaxLength = 4
        Me.txtSEPT.Name = "txtSEPT"
        Me.txtSEPT.Size = New System.Drawing.Size(35, 20)
        Me.txtSEPT.TabIndex = 18
        Me.txtSEPT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAUGT
        '
        Me.txtAUGT.Location = New System.Drawing.Point(370, 32)
        Me.txtAUGT.MaxLength = 4
        Me.txtAUGT.Name = "txtAUGT"
        Me.txtAUGT.Size = New System.Drawing.Size(35, 20)
        Me.txtAUGT.TabIndex = 16
        Me.txtAUGT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtJULT
        '
        Me.txtJULT.Location = New System.Drawing.Point(329, 32)
        Me.txtJULT.MaxLength = 4
        Me.txtJULT.Name = "txtJULT"
        Me.txtJULT.Size = New System.Drawing.Size(35, 20)
        Me.txtJULT.TabIndex = 14
        Me.txtJULT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtJUNT
        '
        Me.txtJUNT.Location = New System.Drawing.Point(288, 32)
        Me.txtJUNT.MaxLength = 4
        Me.txtJUNT.Name = "txtJUNT"
        Me.txtJUNT.Size = New System.Drawing.Size(35, 20)
        Me.txtJUNT.TabIndex = 12
        Me.txtJUNT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNOVT
        '
        Me.txtNOVT.Location = New System.Drawing.Point(493, 32)
        Me.txtNOVT.MaxLength = 4
        Me.txtNOVT.Name = "txtNOVT"
        Me.txtNOVT.Size = New System.Drawing.Size(35, 20)
        Me.txtNOVT.TabIndex = 22
        Me.txtNOVT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOCTT
        '
        Me.txtOCTT.Location = New System.Drawing.Point(452, 32)
        Me.txtOCTT.MaxLength = 4
        Me.txtOCTT.Name = "txtOCTT"
        Me.txtOCTT.Size = New System.Drawing.Size(35, 20)
        Me.txtOCTT.TabIndex = 20
        Me.txtOCTT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDECT
        '
        Me.txtDECT.Location = New System.Drawing.Point(534, 32)
        Me.txtDECT.MaxLength = 4
        Me.txtDECT.Name = "txtDECT"
        Me.txtDECT.Size = New System.Drawing.Size(35, 20)
        Me.txtDECT.TabIndex = 24
        Me.txtDECT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMAYT
        '
        Me.txtMAYT.Location = New System.Drawing.Point(248, 32)
        Me.txtMAYT.MaxLength = 4
        Me.txtMAYT.Name = "txtMAYT"
        Me.txtMAYT.Size = New System.Drawing.Size(35, 20)
        Me.txtMAYT.TabIndex = 10
        Me.txtMAYT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAPRT
        '
        Me.txtAPRT.Location = New System.Drawing.Point(207, 32)
        Me.txtAPRT.MaxLength = 4
        Me.txtAPRT.Name = "txtAPRT"
        Me.txtAPRT.Size = New System.Drawing.Size(35, 20)
        Me.txtAPRT.TabIndex = 8
        Me.txtAPRT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMART
        '
        Me.txtMART.Location = New System.Drawing.Point(166, 32)
        Me.txtMART.MaxLength = 4
        Me.txtMART.Name = "txtMART"
        Me.txtMART.Size = New System.Drawing.Size(35, 20)
        Me.txtMART.TabIndex = 6
        Me.txtMART.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFEBT
        '
        Me.txtFEBT.Location = New System.Drawing.Point(123, 32)
        Me.txtFEBT.MaxLength = 4
        Me.txtFEBT.Name = "txtFEBT"
        Me.txtFEBT.Size = New System.Drawing.Size(35, 20)
        Me.txtFEBT.TabIndex = 4
        Me.txtFEBT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtJANT
        '
        Me.txtJANT.Location = New System.Drawing.Point(83, 32)
        Me.txtJANT.MaxLength = 4
        Me.txtJANT.Name = "txtJANT"
        Me.txtJANT.Size = New System.Drawing.Size(35, 20)
        Me.txtJANT.TabIndex = 2
        Me.txtJANT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button13)
        Me.GroupBox4.Controls.Add(Me.txtPRUNITSdescription)
        Me.GroupBox4.Controls.Add(Me.txtOUTPUT)
        Me.GroupBox4.Controls.Add(Me.lblOUTPUT)
        Me.GroupBox4.Controls.Add(Me.txtMAXD)
        Me.GroupBox4.Controls.Add(Me.txtMAXHR_PR)
        Me.GroupBox4.Controls.Add(Me.txtPR)
        Me.GroupBox4.Controls.Add(Me.lblMAXD)
        Me.GroupBox4.Controls.Add(Me.txtPRDESC)
        Me.GroupBox4.Controls.Add(Me.lblPRDESC)
        Me.GroupBox4.Controls.Add(Me.txtPRUNIndex)
        Me.GroupBox4.Controls.Add(Me.lblMAXHR_PR)
        Me.GroupBox4.Controls.Add(Me.lblPRUNITS)
        Me.GroupBox4.Controls.Add(Me.lblPR)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 323)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(350, 202)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rates"
        '
        'Button13
        '
        Me.Button13.ImageIndex = 0
        Me.Button13.ImageList = Me.ImageList1
        Me.Button13.Location = New System.Drawing.Point(102, 17)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(28, 23)
        Me.Button13.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Button13, "Select a user-defined unit")
        Me.Button13.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Calculator.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Revert.png")
        '
        'txtPRUNITSdescription
        '
        Me.txtPRUNITSdescription.BackColor = System.Drawing.SystemColors.Info
        Me.txtPRUNITSdescription.Location = New System.Drawing.Point(207, 20)
        Me.txtPRUNITSdescription.MaxLength = 4
        Me.txtPRUNITSdescription.Name = "txtPRUNITSdescription"
        Me.txtPRUNITSdescription.ReadOnly = True
        Me.txtPRUNITSdescription.Size = New System.Drawing.Size(128, 20)
        Me.txtPRUNITSdescription.TabIndex = 3
        Me.txtPRUNITSdescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOUTPUT
        '
        Me.txtOUTPUT.Location = New System.Drawing.Point(265, 141)
        Me.txtOUTPUT.MaxLength = 10
        Me.txtOUTPUT.Name = "txtOUTPUT"
        Me.txtOUTPUT.Size = New System.Drawing.Size(70, 20)
        Me.txtOUTPUT.TabIndex = 11
        Me.txtOUTPUT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOUTPUT
        '
        Me.lblOUTPUT.AutoSize = True
        Me.lblOUTPUT.Location = New System.Drawing.Point(13, 143)
        Me.lblOUTPUT.Name = "lblOUTPUT"
        Me.lblOUTPUT.Size = New System.Drawing.Size(195, 13)
        Me.lblOUTPUT.TabIndex = 10
        Me.lblOUTPUT.Text = "MW-hr Process Rate Output (OUTPUT)"
        '
        'txtMAXD
        '
        Me.txtMAXD.Location = New System.Drawing.Point(265, 170)
        Me.txtMAXD.MaxLength = 9
        Me.txtMAXD.Name = "txtMAXD"
        Me.txtMAXD.Size = New System.Drawing.Size(70, 20)
        Me.txtMAXD.TabIndex = 13
        Me.txtMAXD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMAXHR_PR
        '
        Me.txtMAXHR_PR.Location = New System.Drawing.Point(265, 109)
        Me.txtMAXHR_PR.Name = "txtMAXHR_PR"
        Me.txtMAXHR_PR.Size = New System.Drawing.Size(70, 20)
        Me.txtMAXHR_PR.TabIndex = 9
        Me.txtMAXHR_PR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPR
        '
        Me.txtPR.Location = New System.Drawing.Point(265, 51)
        Me.txtPR.MaxLength = 13
        Me.txtPR.Name = "txtPR"
        Me.txtPR.Size = New System.Drawing.Size(70, 20)
        Me.txtPR.TabIndex = 5
        Me.txtPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMAXD
        '
        Me.lblMAXD.AutoSize = True
        Me.lblMAXD.Location = New System.Drawing.Point(12, 171)
        Me.lblMAXD.Name = "lblMAXD"
        Me.lblMAXD.Size = New System.Drawing.Size(153, 13)
        Me.lblMAXD.TabIndex = 12
        Me.lblMAXD.Text = "Maximum Design Rate (MAXD)"
        '
        'txtPRDESC
        '
        Me.txtPRDESC.Location = New System.Drawing.Point(171, 77)
        Me.txtPRDESC.MaxLength = 60
        Me.txtPRDESC.Name = "txtPRDESC"
        Me.txtPRDESC.Size = New System.Drawing.Size(164, 20)
        Me.txtPRDESC.TabIndex = 7
        Me.txtPRDESC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPRDESC
        '
        Me.lblPRDESC.AutoSize = True
        Me.lblPRDESC.Location = New System.Drawing.Point(14, 80)
        Me.lblPRDESC.Name = "lblPRDESC"
        Me.lblPRDESC.Size = New System.Drawing.Size(154, 13)
        Me.lblPRDESC.TabIndex = 6
        Me.lblPRDESC.Text = "Process Description (PRDESC)"
        '
        'txtPRUNIndex
        '
        Me.txtPRUNIndex.Location = New System.Drawing.Point(166, 20)
        Me.txtPRUNIndex.MaxLength = 4
        Me.txtPRUNIndex.Name = "txtPRUNIndex"
        Me.txtPRUNIndex.ReadOnly = True
        Me.txtPRUNIndex.Size = New System.Drawing.Size(33, 20)
        Me.txtPRUNIndex.TabIndex = 2
        '
        'lblMAXHR_PR
        '
        Me.lblMAXHR_PR.AutoSize = True
        Me.lblMAXHR_PR.Location = New System.Drawing.Point(13, 111)
        Me.lblMAXHR_PR.Name = "lblMAXHR_PR"
        Me.lblMAXHR_PR.Size = New System.Drawing.Size(196, 13)
        Me.lblMAXHR_PR.TabIndex = 8
        Me.lblMAXHR_PR.Text = "Max Hourly Process Rate (MAXHR_PR)"
        '
        'lblPRUNITS
        '
        Me.lblPRUNITS.AutoSize = True
        Me.lblPRUNITS.Location = New System.Drawing.Point(13, 22)
        Me.lblPRUNITS.Name = "lblPRUNITS"
        Me.lblPRUNITS.Size = New System.Drawing.Size(88, 13)
        Me.lblPRUNITS.TabIndex = 0
        Me.lblPRUNITS.Text = "Units (PRUNITS)"
        '
        'lblPR
        '
        Me.lblPR.AutoSize = True
        Me.lblPR.Location = New System.Drawing.Point(13, 53)
        Me.lblPR.Name = "lblPR"
        Me.lblPR.Size = New System.Drawing.Size(95, 13)
        Me.lblPR.TabIndex = 4
        Me.lblPR.Text = "Process Rate (PR)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDEV)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TextBox9)
        Me.GroupBox1.Controls.Add(Me.txtSTK)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtPROID)
        Me.GroupBox1.Controls.Add(Me.lblPROID)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.txtNAICS)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.txtSCC)
        Me.GroupBox1.Controls.Add(Me.descriptionSCC)
        Me.GroupBox1.Controls.Add(Me.txtSIC)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.descriptionSIC)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(342, 290)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Key Fields"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(19, 266)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "NAICS description"
        '
        'txtDEV
        '
        Me.txtDEV.BackColor = System.Drawing.SystemColors.Control
        Me.txtDEV.Location = New System.Drawing.Point(237, 18)
        Me.txtDEV.MaxLength = 14
        Me.txtDEV.Name = "txtDEV"
        Me.txtDEV.ReadOnly = True
        Me.txtDEV.Size = New System.Drawing.Size(85, 20)
        Me.txtDEV.TabIndex = 1
        Me.txtDEV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(17, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Device ID (DEV)"
        '
        'txtSTK
        '
        Me.txtSTK.BackColor = System.Drawing.SystemColors.Info
        Me.txtSTK.Location = New System.Drawing.Point(237, 75)
        Me.txtSTK.MaxLength = 6
        Me.txtSTK.Name = "txtSTK"
        Me.txtSTK.Size = New System.Drawing.Size(85, 20)
        Me.txtSTK.TabIndex = 5
        Me.txtSTK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(19, 73)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Release ID (STK)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtPROID
        '
        Me.txtPROID.Location = New System.Drawing.Point(237, 46)
        Me.txtPROID.MaxLength = 14
        Me.txtPROID.Name = "txtPROID"
        Me.txtPROID.ReadOnly = True
        Me.txtPROID.Size = New System.Drawing.Size(85, 20)
        Me.txtPROID.TabIndex = 3
        Me.txtPROID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPROID
        '
        Me.lblPROID.AutoSize = True
        Me.lblPROID.Location = New System.Drawing.Point(17, 46)
        Me.lblPROID.Name = "lblPROID"
        Me.lblPROID.Size = New System.Drawing.Size(102, 13)
        Me.lblPROID.TabIndex = 2
        Me.lblPROID.Text = "Process ID (PROID)"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(20, 230)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(79, 23)
        Me.Button5.TabIndex = 16
        Me.Button5.Text = "NAICS"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtNAICS
        '
        Me.txtNAICS.Location = New System.Drawing.Point(244, 232)
        Me.txtNAICS.MaxLength = 6
        Me.txtNAICS.Name = "txtNAICS"
        Me.txtNAICS.Size = New System.Drawing.Size(80, 20)
        Me.txtNAICS.TabIndex = 18
        Me.txtNAICS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(125, 263)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(199, 20)
        Me.TextBox6.TabIndex = 20
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(105, 230)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(79, 23)
        Me.Button6.TabIndex = 17
        Me.Button6.Text = "SIC to NAICS"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.SaveToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(672, 24)
        Me.MenuStrip1.TabIndex = 275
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
        Me.NextToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.NextToolStripMenuItem.Text = "&Next"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateAllEmissionsWithProcessRateToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'UpdateAllEmissionsWithProcessRateToolStripMenuItem
        '
        Me.UpdateAllEmissionsWithProcessRateToolStripMenuItem.Name = "UpdateAllEmissionsWithProcessRateToolStripMenuItem"
        Me.UpdateAllEmissionsWithProcessRateToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.UpdateAllEmissionsWithProcessRateToolStripMenuItem.Text = "&Update All Annual Emissions With Process Rate"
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
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 666)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(672, 22)
        Me.StatusStrip1.TabIndex = 276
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
        Me.LinkLabel1.Location = New System.Drawing.Point(3, 648)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(188, 13)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "See CEIDARS Data Field Descriptions"
        '
        'fdeProcessSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(672, 688)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtPROD2)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblPROD2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.txtPROD1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblPROD1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fdeProcessSub"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Information"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtISDEFAULT As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents descriptionSCC As System.Windows.Forms.TextBox
    Friend WithEvents descriptionSIC As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtSIC As System.Windows.Forms.TextBox
    Friend WithEvents txtSCC As System.Windows.Forms.TextBox
    Friend WithEvents txtHPDY As System.Windows.Forms.TextBox
    Friend WithEvents txtPROD2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPROD2 As System.Windows.Forms.Label
    Friend WithEvents txtPROD1 As System.Windows.Forms.TextBox
    Friend WithEvents txtYREST As System.Windows.Forms.TextBox
    Friend WithEvents txtWPYR As System.Windows.Forms.TextBox
    Friend WithEvents txtDPWK As System.Windows.Forms.TextBox
    Friend WithEvents lblPROD1 As System.Windows.Forms.Label
    Friend WithEvents lblYREST As System.Windows.Forms.Label
    Friend WithEvents lblWPYR As System.Windows.Forms.Label
    Friend WithEvents lblPRREL As System.Windows.Forms.Label
    Friend WithEvents lblS As System.Windows.Forms.Label
    Friend WithEvents txtPRREL As System.Windows.Forms.TextBox
    Friend WithEvents txtPRORIG As System.Windows.Forms.TextBox
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents txtASH As System.Windows.Forms.TextBox
    Friend WithEvents txtHEAT As System.Windows.Forms.TextBox
    Friend WithEvents lblASH As System.Windows.Forms.Label
    Friend WithEvents lblHEAT As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMEMO_PR As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSEPT As System.Windows.Forms.TextBox
    Friend WithEvents txtAUGT As System.Windows.Forms.TextBox
    Friend WithEvents txtJULT As System.Windows.Forms.TextBox
    Friend WithEvents txtJUNT As System.Windows.Forms.TextBox
    Friend WithEvents txtNOVT As System.Windows.Forms.TextBox
    Friend WithEvents txtOCTT As System.Windows.Forms.TextBox
    Friend WithEvents txtDECT As System.Windows.Forms.TextBox
    Friend WithEvents txtMAYT As System.Windows.Forms.TextBox
    Friend WithEvents txtAPRT As System.Windows.Forms.TextBox
    Friend WithEvents txtMART As System.Windows.Forms.TextBox
    Friend WithEvents txtFEBT As System.Windows.Forms.TextBox
    Friend WithEvents txtJANT As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtOUTPUT As System.Windows.Forms.TextBox
    Friend WithEvents lblOUTPUT As System.Windows.Forms.Label
    Friend WithEvents txtMAXD As System.Windows.Forms.TextBox
    Friend WithEvents txtMAXHR_PR As System.Windows.Forms.TextBox
    Friend WithEvents txtPR As System.Windows.Forms.TextBox
    Friend WithEvents lblMAXD As System.Windows.Forms.Label
    Friend WithEvents lblMAXHR_PR As System.Windows.Forms.Label
    Friend WithEvents lblPRUNITS As System.Windows.Forms.Label
    Friend WithEvents lblPR As System.Windows.Forms.Label
    Friend WithEvents txtPRUP As System.Windows.Forms.TextBox
    Friend WithEvents lblPRUP As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents txtSTK As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNAICS As System.Windows.Forms.TextBox
    Friend WithEvents txtPRDESC As System.Windows.Forms.TextBox
    Friend WithEvents txtPROID As System.Windows.Forms.TextBox
    Friend WithEvents lblPRDESC As System.Windows.Forms.Label
    Friend WithEvents lblPROID As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents txtDEV As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviousToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents StatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UpdateAllEmissionsWithProcessRateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents txtPRUNITSdescription As TextBox
    Friend WithEvents Button13 As Button
    Friend WithEvents txtPRUNIndex As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label18 As Label
End Class
