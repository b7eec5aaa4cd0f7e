Partial Class Priority
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Priority))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDPA = New System.Windows.Forms.CheckBox()
        Me.chkEPP = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPAFedit = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.chkUDdb = New System.Windows.Forms.CheckBox()
        Me.chkMPathway = New System.Windows.Forms.CheckBox()
        Me.chkSchema = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.gbxInclude = New System.Windows.Forms.GroupBox()
        Me.chkByPol = New System.Windows.Forms.CheckBox()
        Me.chkEMS = New System.Windows.Forms.CheckBox()
        Me.chkReceptorInfo = New System.Windows.Forms.CheckBox()
        Me.chkFactors = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbtByPoll = New System.Windows.Forms.RadioButton()
        Me.rbtByPro = New System.Windows.Forms.RadioButton()
        Me.rbtByDev = New System.Windows.Forms.RadioButton()
        Me.rbtByFac = New System.Windows.Forms.RadioButton()
        Me.btnCreateReport = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rbtCSV = New System.Windows.Forms.RadioButton()
        Me.rbtText = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbtSortByScore = New System.Windows.Forms.RadioButton()
        Me.rbtSortByType = New System.Windows.Forms.RadioButton()
        Me.rbtSortByFacID = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnScoreByPol = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gbxInclude.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.RadioButton18)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.RadioButton15)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.GroupBox2.Size = New System.Drawing.Size(432, 268)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Step 1: Choose Facilities to Report"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(24, 34)
        Me.RadioButton5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(125, 24)
        Me.RadioButton5.TabIndex = 30
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "All Facilities"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(226, 214)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(154, 35)
        Me.Button2.TabIndex = 29
        Me.Button2.Text = "&Edit / Create"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(50, 214)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 35)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "&Browse"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(50, 172)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(361, 28)
        Me.ComboBox1.TabIndex = 27
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton18.Location = New System.Drawing.Point(24, 62)
        Me.RadioButton18.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(175, 24)
        Me.RadioButton18.TabIndex = 25
        Me.RadioButton18.Text = "Select One Facility"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(50, 99)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(363, 26)
        Me.TextBox3.TabIndex = 4
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton15.Location = New System.Drawing.Point(24, 139)
        Me.RadioButton15.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(224, 24)
        Me.RadioButton15.TabIndex = 2
        Me.RadioButton15.Text = "User Defined Facility List"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.ComboBox5)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 291)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(432, 135)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Step 2: Select Reporting Year"
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(50, 82)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(148, 35)
        Me.Button9.TabIndex = 47
        Me.Button9.Text = "Check &Facilities"
        Me.ToolTip1.SetToolTip(Me.Button9, "Display all selected facilities.")
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ComboBox5
        '
        Me.ComboBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(161, 41)
        Me.ComboBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(115, 28)
        Me.ComboBox5.TabIndex = 48
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(45, 46)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 20)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Select a Year"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDPA)
        Me.GroupBox1.Controls.Add(Me.chkEPP)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 435)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(432, 115)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Step 3: Choose Procedure"
        '
        'chkDPA
        '
        Me.chkDPA.AutoSize = True
        Me.chkDPA.Checked = True
        Me.chkDPA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDPA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDPA.Location = New System.Drawing.Point(24, 72)
        Me.chkDPA.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkDPA.Name = "chkDPA"
        Me.chkDPA.Size = New System.Drawing.Size(287, 24)
        Me.chkDPA.TabIndex = 1
        Me.chkDPA.Text = "Dispersion Adjustment Procedure"
        Me.chkDPA.UseVisualStyleBackColor = True
        '
        'chkEPP
        '
        Me.chkEPP.AutoSize = True
        Me.chkEPP.Checked = True
        Me.chkEPP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEPP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEPP.Location = New System.Drawing.Point(24, 38)
        Me.chkEPP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkEPP.Name = "chkEPP"
        Me.chkEPP.Size = New System.Drawing.Size(292, 24)
        Me.chkEPP.TabIndex = 0
        Me.chkEPP.Text = "Emissions and Potency Procedure"
        Me.chkEPP.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPAFedit)
        Me.GroupBox3.Controls.Add(Me.btnEdit)
        Me.GroupBox3.Controls.Add(Me.chkUDdb)
        Me.GroupBox3.Controls.Add(Me.chkMPathway)
        Me.GroupBox3.Controls.Add(Me.chkSchema)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(456, 11)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(584, 154)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step 4: Adjustments for Calculation"
        '
        'btnPAFedit
        '
        Me.btnPAFedit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPAFedit.Location = New System.Drawing.Point(494, 30)
        Me.btnPAFedit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnPAFedit.Name = "btnPAFedit"
        Me.btnPAFedit.Size = New System.Drawing.Size(82, 32)
        Me.btnPAFedit.TabIndex = 11
        Me.btnPAFedit.Text = "E&dit"
        Me.ToolTip1.SetToolTip(Me.btnPAFedit, "Optiontal factors will be used as multipliers in calculation.")
        Me.btnPAFedit.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(494, 67)
        Me.btnEdit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(82, 32)
        Me.btnEdit.TabIndex = 10
        Me.btnEdit.Text = "Edi&t"
        Me.ToolTip1.SetToolTip(Me.btnEdit, "Optiontal pollutant factors will be used as multipliers in calculation")
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'chkUDdb
        '
        Me.chkUDdb.AutoSize = True
        Me.chkUDdb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUDdb.Location = New System.Drawing.Point(26, 111)
        Me.chkUDdb.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkUDdb.Name = "chkUDdb"
        Me.chkUDdb.Size = New System.Drawing.Size(473, 24)
        Me.chkUDdb.TabIndex = 8
        Me.chkUDdb.Text = "Include Other Pollutants (* Using user defined health table)"
        Me.ToolTip1.SetToolTip(Me.chkUDdb, "Other pollutants include GHGs, non-regulatory pollutants, and user defined pollut" &
        "ants, etc.")
        Me.chkUDdb.UseVisualStyleBackColor = True
        '
        'chkMPathway
        '
        Me.chkMPathway.AutoSize = True
        Me.chkMPathway.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMPathway.Location = New System.Drawing.Point(26, 75)
        Me.chkMPathway.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkMPathway.Name = "chkMPathway"
        Me.chkMPathway.Size = New System.Drawing.Size(473, 24)
        Me.chkMPathway.TabIndex = 1
        Me.chkMPathway.Text = "Apply Noninhalation Adjustments (Multipathway Pollutants)"
        Me.ToolTip1.SetToolTip(Me.chkMPathway, "Optiontal pollutant factors could be used as multipliers in calculation")
        Me.chkMPathway.UseVisualStyleBackColor = True
        '
        'chkSchema
        '
        Me.chkSchema.AutoSize = True
        Me.chkSchema.Checked = True
        Me.chkSchema.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSchema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSchema.Location = New System.Drawing.Point(26, 40)
        Me.chkSchema.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSchema.Name = "chkSchema"
        Me.chkSchema.Size = New System.Drawing.Size(432, 24)
        Me.chkSchema.TabIndex = 0
        Me.chkSchema.Text = "Apply Priority, Proximity, and Noncancer Adjustments"
        Me.ToolTip1.SetToolTip(Me.chkSchema, "Optiontal factors could be used in calculation")
        Me.chkSchema.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.gbxInclude)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(456, 174)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Size = New System.Drawing.Size(494, 221)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Step 5: Report Display Options"
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkByPol)
        Me.gbxInclude.Controls.Add(Me.chkEMS)
        Me.gbxInclude.Controls.Add(Me.chkReceptorInfo)
        Me.gbxInclude.Controls.Add(Me.chkFactors)
        Me.gbxInclude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxInclude.Location = New System.Drawing.Point(224, 38)
        Me.gbxInclude.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxInclude.Size = New System.Drawing.Size(238, 169)
        Me.gbxInclude.TabIndex = 19
        Me.gbxInclude.TabStop = False
        Me.gbxInclude.Text = "Include"
        '
        'chkByPol
        '
        Me.chkByPol.AutoSize = True
        Me.chkByPol.Location = New System.Drawing.Point(27, 138)
        Me.chkByPol.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkByPol.Name = "chkByPol"
        Me.chkByPol.Size = New System.Drawing.Size(213, 24)
        Me.chkByPol.TabIndex = 12
        Me.chkByPol.Text = "Breakdown By Pollutant"
        Me.ToolTip1.SetToolTip(Me.chkByPol, "Display score breakdown by pollutant at the slected breakdown level.")
        Me.chkByPol.UseVisualStyleBackColor = True
        '
        'chkEMS
        '
        Me.chkEMS.AutoSize = True
        Me.chkEMS.Location = New System.Drawing.Point(27, 29)
        Me.chkEMS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkEMS.Name = "chkEMS"
        Me.chkEMS.Size = New System.Drawing.Size(113, 24)
        Me.chkEMS.TabIndex = 9
        Me.chkEMS.Text = "Emissions"
        Me.chkEMS.UseVisualStyleBackColor = True
        '
        'chkReceptorInfo
        '
        Me.chkReceptorInfo.AutoSize = True
        Me.chkReceptorInfo.Checked = True
        Me.chkReceptorInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReceptorInfo.Location = New System.Drawing.Point(27, 65)
        Me.chkReceptorInfo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkReceptorInfo.Name = "chkReceptorInfo"
        Me.chkReceptorInfo.Size = New System.Drawing.Size(177, 24)
        Me.chkReceptorInfo.TabIndex = 10
        Me.chkReceptorInfo.Text = "Receptor Proximity"
        Me.chkReceptorInfo.UseVisualStyleBackColor = True
        '
        'chkFactors
        '
        Me.chkFactors.AutoSize = True
        Me.chkFactors.Checked = True
        Me.chkFactors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactors.Location = New System.Drawing.Point(27, 100)
        Me.chkFactors.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkFactors.Name = "chkFactors"
        Me.chkFactors.Size = New System.Drawing.Size(159, 24)
        Me.chkFactors.TabIndex = 11
        Me.chkFactors.Text = "Optional Factors"
        Me.chkFactors.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rbtByPoll)
        Me.GroupBox6.Controls.Add(Me.rbtByPro)
        Me.GroupBox6.Controls.Add(Me.rbtByDev)
        Me.GroupBox6.Controls.Add(Me.rbtByFac)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(26, 38)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox6.Size = New System.Drawing.Size(189, 169)
        Me.GroupBox6.TabIndex = 18
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Breakdown"
        '
        'rbtByPoll
        '
        Me.rbtByPoll.AutoSize = True
        Me.rbtByPoll.Enabled = False
        Me.rbtByPoll.Location = New System.Drawing.Point(26, 131)
        Me.rbtByPoll.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtByPoll.Name = "rbtByPoll"
        Me.rbtByPoll.Size = New System.Drawing.Size(124, 24)
        Me.rbtByPoll.TabIndex = 3
        Me.rbtByPoll.TabStop = True
        Me.rbtByPoll.Text = "By Pollutant"
        Me.ToolTip1.SetToolTip(Me.rbtByPoll, "Display score breakdown by facility, device, process, and pollutant.")
        Me.rbtByPoll.UseVisualStyleBackColor = True
        Me.rbtByPoll.Visible = False
        '
        'rbtByPro
        '
        Me.rbtByPro.AutoSize = True
        Me.rbtByPro.Location = New System.Drawing.Point(26, 95)
        Me.rbtByPro.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtByPro.Name = "rbtByPro"
        Me.rbtByPro.Size = New System.Drawing.Size(121, 24)
        Me.rbtByPro.TabIndex = 2
        Me.rbtByPro.Text = "By Process"
        Me.ToolTip1.SetToolTip(Me.rbtByPro, "Display score breakdown by facility, device and process.")
        Me.rbtByPro.UseVisualStyleBackColor = True
        '
        'rbtByDev
        '
        Me.rbtByDev.AutoSize = True
        Me.rbtByDev.Location = New System.Drawing.Point(26, 61)
        Me.rbtByDev.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtByDev.Name = "rbtByDev"
        Me.rbtByDev.Size = New System.Drawing.Size(111, 24)
        Me.rbtByDev.TabIndex = 1
        Me.rbtByDev.Text = "By Device"
        Me.ToolTip1.SetToolTip(Me.rbtByDev, "Display score breakdown by facility and device.")
        Me.rbtByDev.UseVisualStyleBackColor = True
        '
        'rbtByFac
        '
        Me.rbtByFac.AutoSize = True
        Me.rbtByFac.Checked = True
        Me.rbtByFac.Location = New System.Drawing.Point(26, 29)
        Me.rbtByFac.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtByFac.Name = "rbtByFac"
        Me.rbtByFac.Size = New System.Drawing.Size(112, 24)
        Me.rbtByFac.TabIndex = 0
        Me.rbtByFac.TabStop = True
        Me.rbtByFac.Text = "By Facility"
        Me.ToolTip1.SetToolTip(Me.rbtByFac, "Display score breakdown by facility.")
        Me.rbtByFac.UseVisualStyleBackColor = True
        '
        'btnCreateReport
        '
        Me.btnCreateReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateReport.Location = New System.Drawing.Point(174, 649)
        Me.btnCreateReport.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnCreateReport.Name = "btnCreateReport"
        Me.btnCreateReport.Size = New System.Drawing.Size(270, 42)
        Me.btnCreateReport.TabIndex = 10
        Me.btnCreateReport.Text = "&Calculate and Create Report"
        Me.btnCreateReport.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TextBox2.Location = New System.Drawing.Point(12, 568)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox2.Size = New System.Drawing.Size(936, 72)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "Report notes typed here will be saved to the report."
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rbtCSV)
        Me.GroupBox8.Controls.Add(Me.rbtText)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(456, 406)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox8.Size = New System.Drawing.Size(215, 145)
        Me.GroupBox8.TabIndex = 19
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Step 6: Report Format"
        '
        'rbtCSV
        '
        Me.rbtCSV.AutoSize = True
        Me.rbtCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtCSV.Location = New System.Drawing.Point(26, 71)
        Me.rbtCSV.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtCSV.Name = "rbtCSV"
        Me.rbtCSV.Size = New System.Drawing.Size(100, 24)
        Me.rbtCSV.TabIndex = 1
        Me.rbtCSV.Text = "CSV File"
        Me.rbtCSV.UseVisualStyleBackColor = True
        '
        'rbtText
        '
        Me.rbtText.AutoSize = True
        Me.rbtText.Checked = True
        Me.rbtText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtText.Location = New System.Drawing.Point(26, 35)
        Me.rbtText.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtText.Name = "rbtText"
        Me.rbtText.Size = New System.Drawing.Size(105, 24)
        Me.rbtText.TabIndex = 0
        Me.rbtText.TabStop = True
        Me.rbtText.Text = "Rich Text"
        Me.rbtText.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rbtSortByScore)
        Me.GroupBox7.Controls.Add(Me.rbtSortByType)
        Me.GroupBox7.Controls.Add(Me.rbtSortByFacID)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(680, 406)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox7.Size = New System.Drawing.Size(270, 145)
        Me.GroupBox7.TabIndex = 20
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Step 7: Sort Report By"
        '
        'rbtSortByScore
        '
        Me.rbtSortByScore.AutoSize = True
        Me.rbtSortByScore.Checked = True
        Me.rbtSortByScore.Location = New System.Drawing.Point(27, 35)
        Me.rbtSortByScore.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtSortByScore.Name = "rbtSortByScore"
        Me.rbtSortByScore.Size = New System.Drawing.Size(209, 26)
        Me.rbtSortByScore.TabIndex = 2
        Me.rbtSortByScore.TabStop = True
        Me.rbtSortByScore.Text = "Facility Highest Score"
        Me.rbtSortByScore.UseVisualStyleBackColor = True
        '
        'rbtSortByType
        '
        Me.rbtSortByType.AutoSize = True
        Me.rbtSortByType.Enabled = False
        Me.rbtSortByType.Location = New System.Drawing.Point(27, 101)
        Me.rbtSortByType.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtSortByType.Name = "rbtSortByType"
        Me.rbtSortByType.Size = New System.Drawing.Size(138, 26)
        Me.rbtSortByType.TabIndex = 1
        Me.rbtSortByType.Text = "Source Type"
        Me.rbtSortByType.UseVisualStyleBackColor = True
        '
        'rbtSortByFacID
        '
        Me.rbtSortByFacID.AutoSize = True
        Me.rbtSortByFacID.Location = New System.Drawing.Point(27, 68)
        Me.rbtSortByFacID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbtSortByFacID.Name = "rbtSortByFacID"
        Me.rbtSortByFacID.Size = New System.Drawing.Size(113, 26)
        Me.rbtSortByFacID.TabIndex = 0
        Me.rbtSortByFacID.Text = "Facility ID"
        Me.rbtSortByFacID.UseVisualStyleBackColor = True
        '
        'btnScoreByPol
        '
        Me.btnScoreByPol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScoreByPol.Location = New System.Drawing.Point(453, 649)
        Me.btnScoreByPol.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnScoreByPol.Name = "btnScoreByPol"
        Me.btnScoreByPol.Size = New System.Drawing.Size(442, 42)
        Me.btnScoreByPol.TabIndex = 21
        Me.btnScoreByPol.Text = "Calculate and Display Detailed Score Breakdown"
        Me.ToolTip1.SetToolTip(Me.btnScoreByPol, "Calculate and display score breakdown by facility device, process, and pollutant." &
        "")
        Me.btnScoreByPol.UseVisualStyleBackColor = True
        '
        'Priority
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1058, 699)
        Me.Controls.Add(Me.btnScoreByPol)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.btnCreateReport)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Priority"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prioritization"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.gbxInclude.ResumeLayout(False)
        Me.gbxInclude.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
