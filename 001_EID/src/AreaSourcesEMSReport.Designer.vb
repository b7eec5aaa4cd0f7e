<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AreaSourcesEMSReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AreaSourcesEMSReport))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.clbAreaList = New System.Windows.Forms.CheckedListBox()
        Me.btnUncheckAll = New System.Windows.Forms.Button()
        Me.btnCheckAll = New System.Windows.Forms.Button()
        Me.btnCreateReport = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.gpbTwoYears = New System.Windows.Forms.GroupBox()
        Me.cboYear1 = New System.Windows.Forms.ComboBox()
        Me.cboYear2 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbtTwoYears = New System.Windows.Forms.RadioButton()
        Me.rbtEMSSummary = New System.Windows.Forms.RadioButton()
        Me.gpbEMSSummary = New System.Windows.Forms.GroupBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbtCSV = New System.Windows.Forms.RadioButton()
        Me.rbtRichtxt = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gpbTwoYears.SuspendLayout()
        Me.gpbEMSSummary.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.clbAreaList)
        Me.GroupBox2.Controls.Add(Me.btnUncheckAll)
        Me.GroupBox2.Controls.Add(Me.btnCheckAll)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 12)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox2.Size = New System.Drawing.Size(418, 347)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Step 1: Choose Areawide Sources to Report"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(33, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(215, 20)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "YEAR|EIC|EICN|CO|AB|DIS"
        '
        'clbAreaList
        '
        Me.clbAreaList.CheckOnClick = True
        Me.clbAreaList.FormattingEnabled = True
        Me.clbAreaList.HorizontalScrollbar = True
        Me.clbAreaList.Location = New System.Drawing.Point(21, 49)
        Me.clbAreaList.Name = "clbAreaList"
        Me.clbAreaList.Size = New System.Drawing.Size(389, 257)
        Me.clbAreaList.TabIndex = 45
        '
        'btnUncheckAll
        '
        Me.btnUncheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUncheckAll.Location = New System.Drawing.Point(187, 312)
        Me.btnUncheckAll.Name = "btnUncheckAll"
        Me.btnUncheckAll.Size = New System.Drawing.Size(124, 27)
        Me.btnUncheckAll.TabIndex = 44
        Me.btnUncheckAll.Text = "U&ncheck All Sources"
        Me.btnUncheckAll.UseVisualStyleBackColor = True
        '
        'btnCheckAll
        '
        Me.btnCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckAll.Location = New System.Drawing.Point(37, 313)
        Me.btnCheckAll.Name = "btnCheckAll"
        Me.btnCheckAll.Size = New System.Drawing.Size(124, 27)
        Me.btnCheckAll.TabIndex = 42
        Me.btnCheckAll.Text = "&Check All Sources"
        Me.btnCheckAll.UseVisualStyleBackColor = True
        '
        'btnCreateReport
        '
        Me.btnCreateReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateReport.Location = New System.Drawing.Point(367, 413)
        Me.btnCreateReport.Name = "btnCreateReport"
        Me.btnCreateReport.Size = New System.Drawing.Size(124, 26)
        Me.btnCreateReport.TabIndex = 3
        Me.btnCreateReport.Text = "Create &Report"
        Me.btnCreateReport.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.gpbTwoYears)
        Me.GroupBox4.Controls.Add(Me.rbtTwoYears)
        Me.GroupBox4.Controls.Add(Me.rbtEMSSummary)
        Me.GroupBox4.Controls.Add(Me.gpbEMSSummary)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(430, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(431, 258)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Step 2: Select Report Type and Year "
        '
        'gpbTwoYears
        '
        Me.gpbTwoYears.Controls.Add(Me.cboYear1)
        Me.gpbTwoYears.Controls.Add(Me.cboYear2)
        Me.gpbTwoYears.Controls.Add(Me.Label1)
        Me.gpbTwoYears.Controls.Add(Me.Label2)
        Me.gpbTwoYears.Enabled = False
        Me.gpbTwoYears.Location = New System.Drawing.Point(36, 183)
        Me.gpbTwoYears.Name = "gpbTwoYears"
        Me.gpbTwoYears.Size = New System.Drawing.Size(355, 60)
        Me.gpbTwoYears.TabIndex = 43
        Me.gpbTwoYears.TabStop = False
        '
        'cboYear1
        '
        Me.cboYear1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboYear1.FormattingEnabled = True
        Me.cboYear1.Location = New System.Drawing.Point(73, 21)
        Me.cboYear1.Name = "cboYear1"
        Me.cboYear1.Size = New System.Drawing.Size(78, 28)
        Me.cboYear1.TabIndex = 33
        '
        'cboYear2
        '
        Me.cboYear2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboYear2.FormattingEnabled = True
        Me.cboYear2.Location = New System.Drawing.Point(256, 21)
        Me.cboYear2.Name = "cboYear2"
        Me.cboYear2.Size = New System.Drawing.Size(78, 28)
        Me.cboYear2.TabIndex = 37
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 20)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Year 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(181, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 20)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Year 2"
        '
        'rbtTwoYears
        '
        Me.rbtTwoYears.AutoSize = True
        Me.rbtTwoYears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtTwoYears.Location = New System.Drawing.Point(15, 163)
        Me.rbtTwoYears.Name = "rbtTwoYears"
        Me.rbtTwoYears.Size = New System.Drawing.Size(410, 24)
        Me.rbtTwoYears.TabIndex = 1
        Me.rbtTwoYears.Text = "Compare Two Years Areawide Sources Emissions"
        Me.rbtTwoYears.UseVisualStyleBackColor = True
        '
        'rbtEMSSummary
        '
        Me.rbtEMSSummary.AutoSize = True
        Me.rbtEMSSummary.Checked = True
        Me.rbtEMSSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtEMSSummary.Location = New System.Drawing.Point(15, 26)
        Me.rbtEMSSummary.Name = "rbtEMSSummary"
        Me.rbtEMSSummary.Size = New System.Drawing.Size(320, 24)
        Me.rbtEMSSummary.TabIndex = 0
        Me.rbtEMSSummary.TabStop = True
        Me.rbtEMSSummary.Text = "Areawide Sources Emission Summary"
        Me.rbtEMSSummary.UseVisualStyleBackColor = True
        '
        'gpbEMSSummary
        '
        Me.gpbEMSSummary.Controls.Add(Me.Button8)
        Me.gpbEMSSummary.Controls.Add(Me.CheckedListBox1)
        Me.gpbEMSSummary.Controls.Add(Me.Label3)
        Me.gpbEMSSummary.Controls.Add(Me.Button6)
        Me.gpbEMSSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbEMSSummary.Location = New System.Drawing.Point(36, 43)
        Me.gpbEMSSummary.Name = "gpbEMSSummary"
        Me.gpbEMSSummary.Size = New System.Drawing.Size(355, 114)
        Me.gpbEMSSummary.TabIndex = 2
        Me.gpbEMSSummary.TabStop = False
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(141, 76)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(124, 28)
        Me.Button8.TabIndex = 43
        Me.Button8.Text = "&Un-Check All Years"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(14, 37)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(105, 67)
        Me.CheckedListBox1.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Select Years"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(141, 37)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(124, 28)
        Me.Button6.TabIndex = 41
        Me.Button6.Text = "Check &All Years"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rbtCSV)
        Me.GroupBox6.Controls.Add(Me.rbtRichtxt)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(430, 276)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(431, 83)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Step 3: Report Format"
        '
        'rbtCSV
        '
        Me.rbtCSV.AutoSize = True
        Me.rbtCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtCSV.Location = New System.Drawing.Point(15, 54)
        Me.rbtCSV.Name = "rbtCSV"
        Me.rbtCSV.Size = New System.Drawing.Size(100, 24)
        Me.rbtCSV.TabIndex = 1
        Me.rbtCSV.Text = "CSV File"
        Me.rbtCSV.UseVisualStyleBackColor = True
        '
        'rbtRichtxt
        '
        Me.rbtRichtxt.AutoSize = True
        Me.rbtRichtxt.Checked = True
        Me.rbtRichtxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtRichtxt.Location = New System.Drawing.Point(15, 29)
        Me.rbtRichtxt.Name = "rbtRichtxt"
        Me.rbtRichtxt.Size = New System.Drawing.Size(105, 24)
        Me.rbtRichtxt.TabIndex = 0
        Me.rbtRichtxt.TabStop = True
        Me.rbtRichtxt.Text = "Rich Text"
        Me.rbtRichtxt.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TextBox2.Location = New System.Drawing.Point(4, 367)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(787, 40)
        Me.TextBox2.TabIndex = 13
        Me.TextBox2.Text = "Report notes typed here will be saved to the report."
        '
        'AreaSourcesEMSReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(15.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 445)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnCreateReport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "AreaSourcesEMSReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Areawide Sources Emission Report               "
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gpbTwoYears.ResumeLayout(False)
        Me.gpbTwoYears.PerformLayout()
        Me.gpbEMSSummary.ResumeLayout(False)
        Me.gpbEMSSummary.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreateReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents gpbEMSSummary As System.Windows.Forms.GroupBox
    Friend WithEvents rbtEMSSummary As System.Windows.Forms.RadioButton
    Friend WithEvents cboYear2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboYear1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rbtRichtxt As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gpbTwoYears As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents rbtTwoYears As System.Windows.Forms.RadioButton
    Friend WithEvents btnUncheckAll As System.Windows.Forms.Button
    Friend WithEvents btnCheckAll As System.Windows.Forms.Button
    Friend WithEvents clbAreaList As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As Windows.Forms.Label
End Class
