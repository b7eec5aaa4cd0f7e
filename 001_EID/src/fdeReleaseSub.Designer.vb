<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeReleaseSub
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
        Me.lblSTK = New System.Windows.Forms.Label()
        Me.txtSTK = New System.Windows.Forms.TextBox()
        Me.lblSTACKNAME = New System.Windows.Forms.Label()
        Me.txtSTACKNAME = New System.Windows.Forms.TextBox()
        Me.lblSTKHT = New System.Windows.Forms.Label()
        Me.txtSTKHT = New System.Windows.Forms.TextBox()
        Me.lblSTKDIAM = New System.Windows.Forms.Label()
        Me.txtSTKDIAM = New System.Windows.Forms.TextBox()
        Me.lblGT = New System.Windows.Forms.Label()
        Me.txtGT = New System.Windows.Forms.TextBox()
        Me.lblGV = New System.Windows.Forms.Label()
        Me.txtGV = New System.Windows.Forms.TextBox()
        Me.lblGF = New System.Windows.Forms.Label()
        Me.txtGF = New System.Windows.Forms.TextBox()
        Me.lblELEV = New System.Windows.Forms.Label()
        Me.txtELEV = New System.Windows.Forms.TextBox()
        Me.lblSRCTYP = New System.Windows.Forms.Label()
        Me.txtSRCTYP = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.lblLOC_METH = New System.Windows.Forms.Label()
        Me.txtLOC_METH = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.txtDefault = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblNOTE_STK = New System.Windows.Forms.Label()
        Me.txtNOTE_STK = New System.Windows.Forms.TextBox()
        Me.lblComboBox4 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.lblComboBox1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblComboBox2 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.lblX_USERCOORD = New System.Windows.Forms.Label()
        Me.txtX_USERCOORD = New System.Windows.Forms.TextBox()
        Me.lblY_USERCOORD = New System.Windows.Forms.Label()
        Me.txtY_USERCOORD = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.lblConverted = New System.Windows.Forms.Label()
        Me.lblTextBox1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.lblTextBox4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.lblTextBox6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.lblTextBox8 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.lblTextBox10 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.lblTextBox12 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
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
        'lblSTK
        '
        Me.lblSTK.AutoSize = True
        Me.lblSTK.Location = New System.Drawing.Point(12, 39)
        Me.lblSTK.Name = "lblSTK"
        Me.lblSTK.Size = New System.Drawing.Size(120, 13)
        Me.lblSTK.TabIndex = 6
        Me.lblSTK.Text = "Release ID"
        '
        'txtSTK
        '
        Me.txtSTK.Location = New System.Drawing.Point(132, 36)
        Me.txtSTK.Name = "txtSTK"
        Me.txtSTK.Size = New System.Drawing.Size(160, 20)
        Me.txtSTK.TabIndex = 7
        Me.txtSTK.ReadOnly = True
        '
        'lblSTACKNAME
        '
        Me.lblSTACKNAME.AutoSize = True
        Me.lblSTACKNAME.Location = New System.Drawing.Point(12, 65)
        Me.lblSTACKNAME.Name = "lblSTACKNAME"
        Me.lblSTACKNAME.Size = New System.Drawing.Size(120, 13)
        Me.lblSTACKNAME.TabIndex = 8
        Me.lblSTACKNAME.Text = "Release name"
        '
        'txtSTACKNAME
        '
        Me.txtSTACKNAME.Location = New System.Drawing.Point(132, 62)
        Me.txtSTACKNAME.Name = "txtSTACKNAME"
        Me.txtSTACKNAME.Size = New System.Drawing.Size(190, 20)
        Me.txtSTACKNAME.TabIndex = 9
        '
        'lblSTKHT
        '
        Me.lblSTKHT.AutoSize = True
        Me.lblSTKHT.Location = New System.Drawing.Point(12, 91)
        Me.lblSTKHT.Name = "lblSTKHT"
        Me.lblSTKHT.Size = New System.Drawing.Size(120, 13)
        Me.lblSTKHT.TabIndex = 10
        Me.lblSTKHT.Text = "Height (ft)"
        '
        'txtSTKHT
        '
        Me.txtSTKHT.Location = New System.Drawing.Point(132, 88)
        Me.txtSTKHT.Name = "txtSTKHT"
        Me.txtSTKHT.Size = New System.Drawing.Size(160, 20)
        Me.txtSTKHT.TabIndex = 11
        '
        'lblSTKDIAM
        '
        Me.lblSTKDIAM.AutoSize = True
        Me.lblSTKDIAM.Location = New System.Drawing.Point(12, 117)
        Me.lblSTKDIAM.Name = "lblSTKDIAM"
        Me.lblSTKDIAM.Size = New System.Drawing.Size(120, 13)
        Me.lblSTKDIAM.TabIndex = 12
        Me.lblSTKDIAM.Text = "Diameter (ft)"
        '
        'txtSTKDIAM
        '
        Me.txtSTKDIAM.Location = New System.Drawing.Point(132, 114)
        Me.txtSTKDIAM.Name = "txtSTKDIAM"
        Me.txtSTKDIAM.Size = New System.Drawing.Size(160, 20)
        Me.txtSTKDIAM.TabIndex = 13
        '
        'lblGT
        '
        Me.lblGT.AutoSize = True
        Me.lblGT.Location = New System.Drawing.Point(12, 143)
        Me.lblGT.Name = "lblGT"
        Me.lblGT.Size = New System.Drawing.Size(120, 13)
        Me.lblGT.TabIndex = 14
        Me.lblGT.Text = "Gas temperature (F)"
        '
        'txtGT
        '
        Me.txtGT.Location = New System.Drawing.Point(132, 140)
        Me.txtGT.Name = "txtGT"
        Me.txtGT.Size = New System.Drawing.Size(160, 20)
        Me.txtGT.TabIndex = 15
        '
        'lblGV
        '
        Me.lblGV.AutoSize = True
        Me.lblGV.Location = New System.Drawing.Point(12, 169)
        Me.lblGV.Name = "lblGV"
        Me.lblGV.Size = New System.Drawing.Size(120, 13)
        Me.lblGV.TabIndex = 16
        Me.lblGV.Text = "Gas velocity (ft/s)"
        '
        'txtGV
        '
        Me.txtGV.Location = New System.Drawing.Point(132, 166)
        Me.txtGV.Name = "txtGV"
        Me.txtGV.Size = New System.Drawing.Size(160, 20)
        Me.txtGV.TabIndex = 17
        '
        'lblGF
        '
        Me.lblGF.AutoSize = True
        Me.lblGF.Location = New System.Drawing.Point(12, 195)
        Me.lblGF.Name = "lblGF"
        Me.lblGF.Size = New System.Drawing.Size(120, 13)
        Me.lblGF.TabIndex = 18
        Me.lblGF.Text = "Gas flow (acfm)"
        '
        'txtGF
        '
        Me.txtGF.Location = New System.Drawing.Point(132, 192)
        Me.txtGF.Name = "txtGF"
        Me.txtGF.Size = New System.Drawing.Size(160, 20)
        Me.txtGF.TabIndex = 19
        '
        'lblELEV
        '
        Me.lblELEV.AutoSize = True
        Me.lblELEV.Location = New System.Drawing.Point(12, 221)
        Me.lblELEV.Name = "lblELEV"
        Me.lblELEV.Size = New System.Drawing.Size(120, 13)
        Me.lblELEV.TabIndex = 20
        Me.lblELEV.Text = "Elevation (m)"
        '
        'txtELEV
        '
        Me.txtELEV.Location = New System.Drawing.Point(132, 218)
        Me.txtELEV.Name = "txtELEV"
        Me.txtELEV.Size = New System.Drawing.Size(160, 20)
        Me.txtELEV.TabIndex = 21
        '
        'lblSRCTYP
        '
        Me.lblSRCTYP.AutoSize = True
        Me.lblSRCTYP.Location = New System.Drawing.Point(12, 247)
        Me.lblSRCTYP.Name = "lblSRCTYP"
        Me.lblSRCTYP.Size = New System.Drawing.Size(120, 13)
        Me.lblSRCTYP.TabIndex = 22
        Me.lblSRCTYP.Text = "Source type"
        '
        'txtSRCTYP
        '
        Me.txtSRCTYP.Location = New System.Drawing.Point(132, 244)
        Me.txtSRCTYP.Name = "txtSRCTYP"
        Me.txtSRCTYP.Size = New System.Drawing.Size(160, 20)
        Me.txtSRCTYP.TabIndex = 23
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(296, 243)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 22)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(12, 273)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(120, 13)
        Me.lblCategory.TabIndex = 25
        Me.lblCategory.Text = "Category"
        '
        'txtCategory
        '
        Me.txtCategory.Location = New System.Drawing.Point(132, 270)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(160, 20)
        Me.txtCategory.TabIndex = 26
        Me.txtCategory.ReadOnly = True
        '
        'lblLOC_METH
        '
        Me.lblLOC_METH.AutoSize = True
        Me.lblLOC_METH.Location = New System.Drawing.Point(12, 299)
        Me.lblLOC_METH.Name = "lblLOC_METH"
        Me.lblLOC_METH.Size = New System.Drawing.Size(120, 13)
        Me.lblLOC_METH.TabIndex = 27
        Me.lblLOC_METH.Text = "Location method"
        '
        'txtLOC_METH
        '
        Me.txtLOC_METH.Location = New System.Drawing.Point(132, 296)
        Me.txtLOC_METH.Name = "txtLOC_METH"
        Me.txtLOC_METH.Size = New System.Drawing.Size(160, 20)
        Me.txtLOC_METH.TabIndex = 28
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(296, 295)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 22)
        Me.Button2.TabIndex = 29
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblDefault
        '
        Me.lblDefault.AutoSize = True
        Me.lblDefault.Location = New System.Drawing.Point(12, 325)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(120, 13)
        Me.lblDefault.TabIndex = 30
        Me.lblDefault.Text = "Is default"
        '
        'txtDefault
        '
        Me.txtDefault.Location = New System.Drawing.Point(132, 322)
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.Size = New System.Drawing.Size(160, 20)
        Me.txtDefault.TabIndex = 31
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(296, 321)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(26, 22)
        Me.Button3.TabIndex = 32
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lblNOTE_STK
        '
        Me.lblNOTE_STK.AutoSize = True
        Me.lblNOTE_STK.Location = New System.Drawing.Point(12, 351)
        Me.lblNOTE_STK.Name = "lblNOTE_STK"
        Me.lblNOTE_STK.Size = New System.Drawing.Size(120, 13)
        Me.lblNOTE_STK.TabIndex = 33
        Me.lblNOTE_STK.Text = "Note"
        '
        'txtNOTE_STK
        '
        Me.txtNOTE_STK.Location = New System.Drawing.Point(132, 348)
        Me.txtNOTE_STK.Name = "txtNOTE_STK"
        Me.txtNOTE_STK.Size = New System.Drawing.Size(190, 48)
        Me.txtNOTE_STK.TabIndex = 34
        Me.txtNOTE_STK.Multiline = True
        '
        'lblComboBox4
        '
        Me.lblComboBox4.AutoSize = True
        Me.lblComboBox4.Location = New System.Drawing.Point(360, 39)
        Me.lblComboBox4.Name = "lblComboBox4"
        Me.lblComboBox4.Size = New System.Drawing.Size(120, 13)
        Me.lblComboBox4.TabIndex = 35
        Me.lblComboBox4.Text = "Coordinate system"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(480, 36)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox4.TabIndex = 36
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Lat and Long (decimal degrees)", "UTM 10 (kilometers)", "UTM 11 (kilometers)"})
        '
        'lblComboBox1
        '
        Me.lblComboBox1.AutoSize = True
        Me.lblComboBox1.Location = New System.Drawing.Point(360, 66)
        Me.lblComboBox1.Name = "lblComboBox1"
        Me.lblComboBox1.Size = New System.Drawing.Size(120, 13)
        Me.lblComboBox1.TabIndex = 37
        Me.lblComboBox1.Text = "Datum"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(480, 63)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox1.TabIndex = 38
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"NAD27 - North American Datum 1927", "NAD83 - North American Datum 1983", "WGS84 - World Geodetic System 1984"})
        '
        'lblComboBox2
        '
        Me.lblComboBox2.AutoSize = True
        Me.lblComboBox2.Location = New System.Drawing.Point(360, 93)
        Me.lblComboBox2.Name = "lblComboBox2"
        Me.lblComboBox2.Size = New System.Drawing.Size(120, 13)
        Me.lblComboBox2.TabIndex = 39
        Me.lblComboBox2.Text = "Zone"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(480, 90)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox2.TabIndex = 40
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"10", "11"})
        '
        'lblX_USERCOORD
        '
        Me.lblX_USERCOORD.AutoSize = True
        Me.lblX_USERCOORD.Location = New System.Drawing.Point(360, 120)
        Me.lblX_USERCOORD.Name = "lblX_USERCOORD"
        Me.lblX_USERCOORD.Size = New System.Drawing.Size(120, 13)
        Me.lblX_USERCOORD.TabIndex = 41
        Me.lblX_USERCOORD.Text = "X (longitude / easting)"
        '
        'txtX_USERCOORD
        '
        Me.txtX_USERCOORD.Location = New System.Drawing.Point(480, 117)
        Me.txtX_USERCOORD.Name = "txtX_USERCOORD"
        Me.txtX_USERCOORD.Size = New System.Drawing.Size(120, 20)
        Me.txtX_USERCOORD.TabIndex = 42
        '
        'lblY_USERCOORD
        '
        Me.lblY_USERCOORD.AutoSize = True
        Me.lblY_USERCOORD.Location = New System.Drawing.Point(360, 146)
        Me.lblY_USERCOORD.Name = "lblY_USERCOORD"
        Me.lblY_USERCOORD.Size = New System.Drawing.Size(120, 13)
        Me.lblY_USERCOORD.TabIndex = 43
        Me.lblY_USERCOORD.Text = "Y (latitude / northing)"
        '
        'txtY_USERCOORD
        '
        Me.txtY_USERCOORD.Location = New System.Drawing.Point(480, 143)
        Me.txtY_USERCOORD.Name = "txtY_USERCOORD"
        Me.txtY_USERCOORD.Size = New System.Drawing.Size(120, 20)
        Me.txtY_USERCOORD.TabIndex = 44
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(480, 169)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(220, 23)
        Me.Button4.TabIndex = 45
        Me.Button4.Text = "Pick location from a KML file"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lblConverted
        '
        Me.lblConverted.AutoSize = True
        Me.lblConverted.Location = New System.Drawing.Point(360, 199)
        Me.lblConverted.Name = "lblConverted"
        Me.lblConverted.Size = New System.Drawing.Size(200, 13)
        Me.lblConverted.TabIndex = 46
        Me.lblConverted.Text = "Converted locations (saved with the record):"
        '
        'lblTextBox1
        '
        Me.lblTextBox1.AutoSize = True
        Me.lblTextBox1.Location = New System.Drawing.Point(360, 222)
        Me.lblTextBox1.Name = "lblTextBox1"
        Me.lblTextBox1.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox1.TabIndex = 47
        Me.lblTextBox1.Text = "NAD27 UTM E / N (km)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(480, 219)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(108, 20)
        Me.TextBox1.TabIndex = 48
        Me.TextBox1.ReadOnly = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(592, 219)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(108, 20)
        Me.TextBox3.TabIndex = 49
        Me.TextBox3.ReadOnly = True
        '
        'lblTextBox4
        '
        Me.lblTextBox4.AutoSize = True
        Me.lblTextBox4.Location = New System.Drawing.Point(360, 248)
        Me.lblTextBox4.Name = "lblTextBox4"
        Me.lblTextBox4.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox4.TabIndex = 50
        Me.lblTextBox4.Text = "NAD83 UTM E / N (km)"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(480, 245)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(108, 20)
        Me.TextBox4.TabIndex = 51
        Me.TextBox4.ReadOnly = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(592, 245)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(108, 20)
        Me.TextBox5.TabIndex = 52
        Me.TextBox5.ReadOnly = True
        '
        'lblTextBox6
        '
        Me.lblTextBox6.AutoSize = True
        Me.lblTextBox6.Location = New System.Drawing.Point(360, 274)
        Me.lblTextBox6.Name = "lblTextBox6"
        Me.lblTextBox6.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox6.TabIndex = 53
        Me.lblTextBox6.Text = "NAD83 Lat / Long"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(480, 271)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(108, 20)
        Me.TextBox6.TabIndex = 54
        Me.TextBox6.ReadOnly = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(592, 271)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(108, 20)
        Me.TextBox7.TabIndex = 55
        Me.TextBox7.ReadOnly = True
        '
        'lblTextBox8
        '
        Me.lblTextBox8.AutoSize = True
        Me.lblTextBox8.Location = New System.Drawing.Point(360, 300)
        Me.lblTextBox8.Name = "lblTextBox8"
        Me.lblTextBox8.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox8.TabIndex = 56
        Me.lblTextBox8.Text = "NAD27 Lat / Long"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(480, 297)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(108, 20)
        Me.TextBox8.TabIndex = 57
        Me.TextBox8.ReadOnly = True
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(592, 297)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(108, 20)
        Me.TextBox9.TabIndex = 58
        Me.TextBox9.ReadOnly = True
        '
        'lblTextBox10
        '
        Me.lblTextBox10.AutoSize = True
        Me.lblTextBox10.Location = New System.Drawing.Point(360, 326)
        Me.lblTextBox10.Name = "lblTextBox10"
        Me.lblTextBox10.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox10.TabIndex = 59
        Me.lblTextBox10.Text = "WGS84 Long / Lat"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(480, 323)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(108, 20)
        Me.TextBox10.TabIndex = 60
        Me.TextBox10.ReadOnly = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(592, 323)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(108, 20)
        Me.TextBox11.TabIndex = 61
        Me.TextBox11.ReadOnly = True
        '
        'lblTextBox12
        '
        Me.lblTextBox12.AutoSize = True
        Me.lblTextBox12.Location = New System.Drawing.Point(360, 352)
        Me.lblTextBox12.Name = "lblTextBox12"
        Me.lblTextBox12.Size = New System.Drawing.Size(120, 13)
        Me.lblTextBox12.TabIndex = 62
        Me.lblTextBox12.Text = "WGS84 UTM E / N (km)"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(480, 349)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(108, 20)
        Me.TextBox12.TabIndex = 63
        Me.TextBox12.ReadOnly = True
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(592, 349)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(108, 20)
        Me.TextBox13.TabIndex = 64
        Me.TextBox13.ReadOnly = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 410)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(720, 22)
        Me.StatusStrip1.TabIndex = 65
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(100, 17)
        Me.StatusLabel1.Text = "Record 0 of 0"
        '
        'fdeReleaseSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 432)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.lblTextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.lblTextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.lblTextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.lblTextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.lblTextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblTextBox1)
        Me.Controls.Add(Me.lblConverted)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtY_USERCOORD)
        Me.Controls.Add(Me.lblY_USERCOORD)
        Me.Controls.Add(Me.txtX_USERCOORD)
        Me.Controls.Add(Me.lblX_USERCOORD)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.lblComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.lblComboBox1)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.lblComboBox4)
        Me.Controls.Add(Me.txtNOTE_STK)
        Me.Controls.Add(Me.lblNOTE_STK)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtDefault)
        Me.Controls.Add(Me.lblDefault)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtLOC_METH)
        Me.Controls.Add(Me.lblLOC_METH)
        Me.Controls.Add(Me.txtCategory)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtSRCTYP)
        Me.Controls.Add(Me.lblSRCTYP)
        Me.Controls.Add(Me.txtELEV)
        Me.Controls.Add(Me.lblELEV)
        Me.Controls.Add(Me.txtGF)
        Me.Controls.Add(Me.lblGF)
        Me.Controls.Add(Me.txtGV)
        Me.Controls.Add(Me.lblGV)
        Me.Controls.Add(Me.txtGT)
        Me.Controls.Add(Me.lblGT)
        Me.Controls.Add(Me.txtSTKDIAM)
        Me.Controls.Add(Me.lblSTKDIAM)
        Me.Controls.Add(Me.txtSTKHT)
        Me.Controls.Add(Me.lblSTKHT)
        Me.Controls.Add(Me.txtSTACKNAME)
        Me.Controls.Add(Me.lblSTACKNAME)
        Me.Controls.Add(Me.txtSTK)
        Me.Controls.Add(Me.lblSTK)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "fdeReleaseSub"
        Me.Text = "Release"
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
    Friend WithEvents lblSTK As System.Windows.Forms.Label
    Friend WithEvents txtSTK As System.Windows.Forms.TextBox
    Friend WithEvents lblSTACKNAME As System.Windows.Forms.Label
    Friend WithEvents txtSTACKNAME As System.Windows.Forms.TextBox
    Friend WithEvents lblSTKHT As System.Windows.Forms.Label
    Friend WithEvents txtSTKHT As System.Windows.Forms.TextBox
    Friend WithEvents lblSTKDIAM As System.Windows.Forms.Label
    Friend WithEvents txtSTKDIAM As System.Windows.Forms.TextBox
    Friend WithEvents lblGT As System.Windows.Forms.Label
    Friend WithEvents txtGT As System.Windows.Forms.TextBox
    Friend WithEvents lblGV As System.Windows.Forms.Label
    Friend WithEvents txtGV As System.Windows.Forms.TextBox
    Friend WithEvents lblGF As System.Windows.Forms.Label
    Friend WithEvents txtGF As System.Windows.Forms.TextBox
    Friend WithEvents lblELEV As System.Windows.Forms.Label
    Friend WithEvents txtELEV As System.Windows.Forms.TextBox
    Friend WithEvents lblSRCTYP As System.Windows.Forms.Label
    Friend WithEvents txtSRCTYP As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents lblLOC_METH As System.Windows.Forms.Label
    Friend WithEvents txtLOC_METH As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents txtDefault As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblNOTE_STK As System.Windows.Forms.Label
    Friend WithEvents txtNOTE_STK As System.Windows.Forms.TextBox
    Friend WithEvents lblComboBox4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblComboBox1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblComboBox2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblX_USERCOORD As System.Windows.Forms.Label
    Friend WithEvents txtX_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents lblY_USERCOORD As System.Windows.Forms.Label
    Friend WithEvents txtY_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lblConverted As System.Windows.Forms.Label
    Friend WithEvents lblTextBox1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents lblTextBox4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents lblTextBox6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents lblTextBox8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents lblTextBox10 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents lblTextBox12 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
