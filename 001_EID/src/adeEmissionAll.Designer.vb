<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class adeEmissionAll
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(adeEmissionAll))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtEMSUP = New System.Windows.Forms.TextBox()
        Me.lblEMSUP = New System.Windows.Forms.Label()
        Me.txtEMSUPID = New System.Windows.Forms.TextBox()
        Me.lblEMSUPID = New System.Windows.Forms.Label()
        Me.txtEMSUP_D = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPOL = New System.Windows.Forms.TextBox()
        Me.lblEMFACUP = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtREASCH = New System.Windows.Forms.TextBox()
        Me.txtEMFACUPID = New System.Windows.Forms.TextBox()
        Me.lblEMFACUPID = New System.Windows.Forms.Label()
        Me.txtEMREL = New System.Windows.Forms.TextBox()
        Me.lblEMREL = New System.Windows.Forms.Label()
        Me.txtEMFACUP = New System.Windows.Forms.TextBox()
        Me.txtEMFACT = New System.Windows.Forms.TextBox()
        Me.txtUEMFACT = New System.Windows.Forms.TextBox()
        Me.lblUEMFACT = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.lblPOL = New System.Windows.Forms.Label()
        Me.CVSFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewSupplementalRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveRecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtUMREMS = New System.Windows.Forms.TextBox()
        Me.lblUMREMS = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.txtEMSUP)
        Me.GroupBox4.Controls.Add(Me.lblEMSUP)
        Me.GroupBox4.Controls.Add(Me.txtEMSUPID)
        Me.GroupBox4.Controls.Add(Me.lblEMSUPID)
        Me.GroupBox4.Location = New System.Drawing.Point(414, 206)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(326, 205)
        Me.GroupBox4.TabIndex = 276
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "History"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.Location = New System.Drawing.Point(190, 31)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(121, 26)
        Me.TextBox1.TabIndex = 75
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 28)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(168, 35)
        Me.Button1.TabIndex = 74
        Me.Button1.Text = "EMS Calc. Method"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtEMSUP
        '
        Me.txtEMSUP.Location = New System.Drawing.Point(190, 75)
        Me.txtEMSUP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUP.MaxLength = 8
        Me.txtEMSUP.Name = "txtEMSUP"
        Me.txtEMSUP.ReadOnly = True
        Me.txtEMSUP.Size = New System.Drawing.Size(121, 26)
        Me.txtEMSUP.TabIndex = 70
        '
        'lblEMSUP
        '
        Me.lblEMSUP.AutoSize = True
        Me.lblEMSUP.Location = New System.Drawing.Point(10, 80)
        Me.lblEMSUP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMSUP.Name = "lblEMSUP"
        Me.lblEMSUP.Size = New System.Drawing.Size(136, 20)
        Me.lblEMSUP.TabIndex = 69
        Me.lblEMSUP.Text = "Last EMS Update"
        '
        'txtEMSUPID
        '
        Me.txtEMSUPID.Location = New System.Drawing.Point(190, 115)
        Me.txtEMSUPID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUPID.MaxLength = 10
        Me.txtEMSUPID.Name = "txtEMSUPID"
        Me.txtEMSUPID.ReadOnly = True
        Me.txtEMSUPID.Size = New System.Drawing.Size(121, 26)
        Me.txtEMSUPID.TabIndex = 68
        '
        'lblEMSUPID
        '
        Me.lblEMSUPID.AutoSize = True
        Me.lblEMSUPID.Location = New System.Drawing.Point(10, 120)
        Me.lblEMSUPID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMSUPID.Name = "lblEMSUPID"
        Me.lblEMSUPID.Size = New System.Drawing.Size(128, 20)
        Me.lblEMSUPID.TabIndex = 67
        Me.lblEMSUPID.Text = "Person changing"
        '
        'txtEMSUP_D
        '
        Me.txtEMSUP_D.Location = New System.Drawing.Point(520, 78)
        Me.txtEMSUP_D.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMSUP_D.MaxLength = 8
        Me.txtEMSUP_D.Name = "txtEMSUP_D"
        Me.txtEMSUP_D.ReadOnly = True
        Me.txtEMSUP_D.Size = New System.Drawing.Size(217, 26)
        Me.txtEMSUP_D.TabIndex = 277
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(393, 83)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 20)
        Me.Label3.TabIndex = 274
        Me.Label3.Text = "Last Updated"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(146, 78)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.MaxLength = 9
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(236, 26)
        Me.TextBox3.TabIndex = 273
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 83)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 20)
        Me.Label2.TabIndex = 272
        Me.Label2.Text = "Pollutant Name"
        '
        'txtPOL
        '
        Me.txtPOL.Location = New System.Drawing.Point(146, 38)
        Me.txtPOL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPOL.MaxLength = 9
        Me.txtPOL.Name = "txtPOL"
        Me.txtPOL.ReadOnly = True
        Me.txtPOL.Size = New System.Drawing.Size(112, 26)
        Me.txtPOL.TabIndex = 271
        '
        'lblEMFACUP
        '
        Me.lblEMFACUP.AutoSize = True
        Me.lblEMFACUP.Location = New System.Drawing.Point(9, 122)
        Me.lblEMFACUP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMFACUP.Name = "lblEMFACUP"
        Me.lblEMFACUP.Size = New System.Drawing.Size(186, 20)
        Me.lblEMFACUP.TabIndex = 36
        Me.lblEMFACUP.Text = "EMS Factor Last Update"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.txtREASCH)
        Me.GroupBox3.Controls.Add(Me.txtEMFACUPID)
        Me.GroupBox3.Controls.Add(Me.lblEMFACUPID)
        Me.GroupBox3.Controls.Add(Me.txtEMREL)
        Me.GroupBox3.Controls.Add(Me.lblEMREL)
        Me.GroupBox3.Controls.Add(Me.txtEMFACUP)
        Me.GroupBox3.Controls.Add(Me.lblEMFACUP)
        Me.GroupBox3.Controls.Add(Me.txtEMFACT)
        Me.GroupBox3.Controls.Add(Me.txtUEMFACT)
        Me.GroupBox3.Controls.Add(Me.lblUEMFACT)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 128)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(345, 283)
        Me.GroupBox3.TabIndex = 263
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Emission Factors"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 80)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 20)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "EMS Factor"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(14, 154)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(172, 35)
        Me.Button5.TabIndex = 72
        Me.Button5.Text = "Reason for Change"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtREASCH
        '
        Me.txtREASCH.BackColor = System.Drawing.SystemColors.Control
        Me.txtREASCH.Location = New System.Drawing.Point(207, 157)
        Me.txtREASCH.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtREASCH.MaxLength = 4
        Me.txtREASCH.Name = "txtREASCH"
        Me.txtREASCH.ReadOnly = True
        Me.txtREASCH.Size = New System.Drawing.Size(121, 26)
        Me.txtREASCH.TabIndex = 71
        '
        'txtEMFACUPID
        '
        Me.txtEMFACUPID.Location = New System.Drawing.Point(207, 197)
        Me.txtEMFACUPID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACUPID.MaxLength = 10
        Me.txtEMFACUPID.Name = "txtEMFACUPID"
        Me.txtEMFACUPID.ReadOnly = True
        Me.txtEMFACUPID.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACUPID.TabIndex = 70
        '
        'lblEMFACUPID
        '
        Me.lblEMFACUPID.AutoSize = True
        Me.lblEMFACUPID.Location = New System.Drawing.Point(9, 202)
        Me.lblEMFACUPID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMFACUPID.Name = "lblEMFACUPID"
        Me.lblEMFACUPID.Size = New System.Drawing.Size(128, 20)
        Me.lblEMFACUPID.TabIndex = 69
        Me.lblEMFACUPID.Text = "Person changing"
        '
        'txtEMREL
        '
        Me.txtEMREL.Location = New System.Drawing.Point(207, 237)
        Me.txtEMREL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMREL.MaxLength = 3
        Me.txtEMREL.Name = "txtEMREL"
        Me.txtEMREL.Size = New System.Drawing.Size(121, 26)
        Me.txtEMREL.TabIndex = 41
        '
        'lblEMREL
        '
        Me.lblEMREL.AutoSize = True
        Me.lblEMREL.Location = New System.Drawing.Point(9, 248)
        Me.lblEMREL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEMREL.Name = "lblEMREL"
        Me.lblEMREL.Size = New System.Drawing.Size(168, 20)
        Me.lblEMREL.TabIndex = 39
        Me.lblEMREL.Text = "EMS Factor Reliability "
        '
        'txtEMFACUP
        '
        Me.txtEMFACUP.Location = New System.Drawing.Point(207, 117)
        Me.txtEMFACUP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACUP.MaxLength = 8
        Me.txtEMFACUP.Name = "txtEMFACUP"
        Me.txtEMFACUP.ReadOnly = True
        Me.txtEMFACUP.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACUP.TabIndex = 37
        '
        'txtEMFACT
        '
        Me.txtEMFACT.Location = New System.Drawing.Point(207, 75)
        Me.txtEMFACT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEMFACT.Name = "txtEMFACT"
        Me.txtEMFACT.Size = New System.Drawing.Size(121, 26)
        Me.txtEMFACT.TabIndex = 30
        '
        'txtUEMFACT
        '
        Me.txtUEMFACT.Location = New System.Drawing.Point(207, 35)
        Me.txtUEMFACT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtUEMFACT.MaxLength = 10
        Me.txtUEMFACT.Name = "txtUEMFACT"
        Me.txtUEMFACT.Size = New System.Drawing.Size(121, 26)
        Me.txtUEMFACT.TabIndex = 26
        '
        'lblUEMFACT
        '
        Me.lblUEMFACT.AutoSize = True
        Me.lblUEMFACT.Location = New System.Drawing.Point(9, 40)
        Me.lblUEMFACT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUEMFACT.Name = "lblUEMFACT"
        Me.lblUEMFACT.Size = New System.Drawing.Size(188, 20)
        Me.lblUEMFACT.TabIndex = 25
        Me.lblUEMFACT.Text = "Uncontrolled EMS Factor"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(462, 38)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox2.MaxLength = 14
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(276, 26)
        Me.TextBox2.TabIndex = 270
        '
        'lblPOL
        '
        Me.lblPOL.AutoSize = True
        Me.lblPOL.Location = New System.Drawing.Point(18, 43)
        Me.lblPOL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPOL.Name = "lblPOL"
        Me.lblPOL.Size = New System.Drawing.Size(92, 20)
        Me.lblPOL.TabIndex = 268
        Me.lblPOL.Text = "Pollutant ID"
        '
        'CVSFileToolStripMenuItem
        '
        Me.CVSFileToolStripMenuItem.Name = "CVSFileToolStripMenuItem"
        Me.CVSFileToolStripMenuItem.Size = New System.Drawing.Size(171, 30)
        Me.CVSFileToolStripMenuItem.Text = "CVS File"
        '
        'ExcelFormToolStripMenuItem
        '
        Me.ExcelFormToolStripMenuItem.Name = "ExcelFormToolStripMenuItem"
        Me.ExcelFormToolStripMenuItem.Size = New System.Drawing.Size(171, 30)
        Me.ExcelFormToolStripMenuItem.Text = "Excel &Form"
        '
        'ExcelSheetToolStripMenuItem
        '
        Me.ExcelSheetToolStripMenuItem.Name = "ExcelSheetToolStripMenuItem"
        Me.ExcelSheetToolStripMenuItem.Size = New System.Drawing.Size(171, 30)
        Me.ExcelSheetToolStripMenuItem.Text = "Excel &Sheet"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.PreviousRecordToolStripMenuItem, Me.NextRecordToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(926, 35)
        Me.MenuStrip1.TabIndex = 293
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewSupplementalRecordToolStripMenuItem, Me.SaveRecordToolStripMenuItem1, Me.ToolStripSeparator2, Me.ImportDataToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(50, 29)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'AddNewSupplementalRecordToolStripMenuItem
        '
        Me.AddNewSupplementalRecordToolStripMenuItem.Name = "AddNewSupplementalRecordToolStripMenuItem"
        Me.AddNewSupplementalRecordToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.AddNewSupplementalRecordToolStripMenuItem.Text = "&Add Emission"
        '
        'SaveRecordToolStripMenuItem1
        '
        Me.SaveRecordToolStripMenuItem1.Name = "SaveRecordToolStripMenuItem1"
        Me.SaveRecordToolStripMenuItem1.Size = New System.Drawing.Size(193, 30)
        Me.SaveRecordToolStripMenuItem1.Text = "&Save Record"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(190, 6)
        '
        'ImportDataToolStripMenuItem
        '
        Me.ImportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelFormToolStripMenuItem, Me.ExcelSheetToolStripMenuItem, Me.CVSFileToolStripMenuItem})
        Me.ImportDataToolStripMenuItem.Enabled = False
        Me.ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        Me.ImportDataToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.ImportDataToolStripMenuItem.Text = "&Import Data"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem1, Me.UndoAllToolStripMenuItem1, Me.ToolStripSeparator1, Me.DeleteToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(54, 29)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem1
        '
        Me.UndoToolStripMenuItem1.Name = "UndoToolStripMenuItem1"
        Me.UndoToolStripMenuItem1.Size = New System.Drawing.Size(195, 30)
        Me.UndoToolStripMenuItem1.Text = "&Undo"
        '
        'UndoAllToolStripMenuItem1
        '
        Me.UndoAllToolStripMenuItem1.Name = "UndoAllToolStripMenuItem1"
        Me.UndoAllToolStripMenuItem1.Size = New System.Drawing.Size(195, 30)
        Me.UndoAllToolStripMenuItem1.Text = "Undo &All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(192, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(195, 30)
        Me.DeleteToolStripMenuItem.Text = "&Delete Record"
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
        Me.SplitViewToolStripMenuItem.Name = "SplitViewToolStripMenuItem"
        Me.SplitViewToolStripMenuItem.Size = New System.Drawing.Size(161, 30)
        Me.SplitViewToolStripMenuItem.Text = "&Split View"
        '
        'PreviousRecordToolStripMenuItem
        '
        Me.PreviousRecordToolStripMenuItem.Name = "PreviousRecordToolStripMenuItem"
        Me.PreviousRecordToolStripMenuItem.Size = New System.Drawing.Size(91, 29)
        Me.PreviousRecordToolStripMenuItem.Text = "Previous"
        '
        'NextRecordToolStripMenuItem
        '
        Me.NextRecordToolStripMenuItem.Name = "NextRecordToolStripMenuItem"
        Me.NextRecordToolStripMenuItem.Size = New System.Drawing.Size(60, 29)
        Me.NextRecordToolStripMenuItem.Text = "Next"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtUMREMS)
        Me.GroupBox5.Controls.Add(Me.lblUMREMS)
        Me.GroupBox5.Location = New System.Drawing.Point(414, 118)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Size = New System.Drawing.Size(326, 75)
        Me.GroupBox5.TabIndex = 278
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Emissions"
        '
        'txtUMREMS
        '
        Me.txtUMREMS.Location = New System.Drawing.Point(192, 29)
        Me.txtUMREMS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtUMREMS.MaxLength = 9
        Me.txtUMREMS.Name = "txtUMREMS"
        Me.txtUMREMS.Size = New System.Drawing.Size(120, 26)
        Me.txtUMREMS.TabIndex = 65
        '
        'lblUMREMS
        '
        Me.lblUMREMS.AutoSize = True
        Me.lblUMREMS.Location = New System.Drawing.Point(8, 34)
        Me.lblUMREMS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUMREMS.Name = "lblUMREMS"
        Me.lblUMREMS.Size = New System.Drawing.Size(173, 20)
        Me.lblUMREMS.TabIndex = 64
        Me.lblUMREMS.Text = "UnRec. EMS (area tpy)"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 35)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtEMSUP_D)
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TextBox3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtPOL)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TextBox2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblPOL)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer2.Size = New System.Drawing.Size(926, 425)
        Me.SplitContainer2.SplitterDistance = 162
        Me.SplitContainer2.SplitterWidth = 6
        Me.SplitContainer2.TabIndex = 294
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Size = New System.Drawing.Size(162, 425)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pollutant List"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(4, 24)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(154, 396)
        Me.DataGridView1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(393, 43)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 20)
        Me.Label4.TabIndex = 279
        Me.Label4.Text = "EIC"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(212, 25)
        Me.Label5.TabIndex = 260
        Me.Label5.Text = "Emission Information"
        '
        'adeEmissionAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 460)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "adeEmissionAll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Emissions"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtEMSUP As System.Windows.Forms.TextBox
    Friend WithEvents lblEMSUP As System.Windows.Forms.Label
    Friend WithEvents txtEMSUPID As System.Windows.Forms.TextBox
    Friend WithEvents lblEMSUPID As System.Windows.Forms.Label
    Friend WithEvents txtEMSUP_D As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPOL As System.Windows.Forms.TextBox
    Friend WithEvents lblEMFACUP As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents txtREASCH As System.Windows.Forms.TextBox
    Friend WithEvents txtEMFACUPID As System.Windows.Forms.TextBox
    Friend WithEvents lblEMFACUPID As System.Windows.Forms.Label
    Friend WithEvents txtEMREL As System.Windows.Forms.TextBox
    Friend WithEvents lblEMREL As System.Windows.Forms.Label
    Friend WithEvents txtEMFACUP As System.Windows.Forms.TextBox
    Friend WithEvents txtEMFACT As System.Windows.Forms.TextBox
    Friend WithEvents txtUEMFACT As System.Windows.Forms.TextBox
    Friend WithEvents lblUEMFACT As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPOL As System.Windows.Forms.Label
    Friend WithEvents CVSFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewSupplementalRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveRecordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoAllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUMREMS As System.Windows.Forms.TextBox
    Friend WithEvents lblUMREMS As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
