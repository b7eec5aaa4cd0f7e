<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeBuildingProp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeBuildingProp))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.PlotSurface2D1 = New NPlot.Windows.PlotSurface2D()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.YLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.BuildingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayBuildingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowFacilityOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayPropertyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayReleaseDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowLabelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportChartToAKMLFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Location = New System.Drawing.Point(25, 45)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.Controls.Add(Me.PlotSurface2D1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.SplitContainer2.Size = New System.Drawing.Size(826, 577)
        Me.SplitContainer2.SplitterDistance = 258
        Me.SplitContainer2.TabIndex = 42
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(258, 577)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(250, 551)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Building Data"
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
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(244, 545)
        Me.DataGridView1.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(250, 551)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Property Data"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(244, 545)
        Me.DataGridView2.TabIndex = 1
        '
        'PlotSurface2D1
        '
        Me.PlotSurface2D1.AutoScaleAutoGeneratedAxes = False
        Me.PlotSurface2D1.AutoScaleTitle = False
        Me.PlotSurface2D1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PlotSurface2D1.DateTimeToolTip = False
        Me.PlotSurface2D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlotSurface2D1.Legend = Nothing
        Me.PlotSurface2D1.LegendZOrder = -1
        Me.PlotSurface2D1.Location = New System.Drawing.Point(87, 0)
        Me.PlotSurface2D1.Name = "PlotSurface2D1"
        Me.PlotSurface2D1.RightMenu = Nothing
        Me.PlotSurface2D1.ShowCoordinates = True
        Me.PlotSurface2D1.Size = New System.Drawing.Size(477, 555)
        Me.PlotSurface2D1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.PlotSurface2D1.TabIndex = 261
        Me.PlotSurface2D1.Text = "PlotSurface2D1"
        Me.PlotSurface2D1.Title = ""
        Me.PlotSurface2D1.TitleFont = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.PlotSurface2D1.XAxis1 = Nothing
        Me.PlotSurface2D1.XAxis2 = Nothing
        Me.PlotSurface2D1.YAxis1 = Nothing
        Me.PlotSurface2D1.YAxis2 = Nothing
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.XLabel, Me.ToolStripStatusLabel3, Me.YLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(87, 555)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(477, 22)
        Me.StatusStrip1.TabIndex = 294
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(80, 17)
        Me.ToolStripStatusLabel1.Text = "Facility Origin"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel2.Text = "X:"
        '
        'XLabel
        '
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(10, 17)
        Me.XLabel.Tag = " "
        Me.XLabel.Text = " "
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel3.Text = "Y:"
        '
        'YLabel
        '
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(10, 17)
        Me.YLabel.Text = " "
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlowLayoutPanel1.Controls.Add(Me.Button5)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button6)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(87, 577)
        Me.FlowLayoutPanel1.TabIndex = 293
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(3, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(77, 23)
        Me.Button5.TabIndex = 267
        Me.Button5.Text = "Pan"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(3, 32)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(77, 23)
        Me.Button6.TabIndex = 268
        Me.Button6.Text = "Mouse Zoom"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(3, 61)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 23)
        Me.Button3.TabIndex = 271
        Me.Button3.Text = "Zoom Out"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(3, 90)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(77, 23)
        Me.Button7.TabIndex = 269
        Me.Button7.Text = "Resize Plot"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 119)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 23)
        Me.Button2.TabIndex = 270
        Me.Button2.Text = "Auto Size"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuildingDataToolStripMenuItem, Me.PropertyDataToolStripMenuItem, Me.ChartToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(826, 23)
        Me.MenuStrip1.TabIndex = 41
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'BuildingDataToolStripMenuItem
        '
        Me.BuildingDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRecordToolStripMenuItem, Me.DeleteRecordToolStripMenuItem})
        Me.BuildingDataToolStripMenuItem.Name = "BuildingDataToolStripMenuItem"
        Me.BuildingDataToolStripMenuItem.Size = New System.Drawing.Size(90, 19)
        Me.BuildingDataToolStripMenuItem.Text = "&Building Data"
        '
        'AddRecordToolStripMenuItem
        '
        Me.AddRecordToolStripMenuItem.Name = "AddRecordToolStripMenuItem"
        Me.AddRecordToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.AddRecordToolStripMenuItem.Text = "&Add Building"
        '
        'DeleteRecordToolStripMenuItem
        '
        Me.DeleteRecordToolStripMenuItem.Name = "DeleteRecordToolStripMenuItem"
        Me.DeleteRecordToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.DeleteRecordToolStripMenuItem.Text = "&Delete Record"
        '
        'PropertyDataToolStripMenuItem
        '
        Me.PropertyDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRecordToolStripMenuItem1, Me.DeleteRecordToolStripMenuItem1})
        Me.PropertyDataToolStripMenuItem.Name = "PropertyDataToolStripMenuItem"
        Me.PropertyDataToolStripMenuItem.Size = New System.Drawing.Size(91, 19)
        Me.PropertyDataToolStripMenuItem.Text = "&Property Data"
        '
        'AddRecordToolStripMenuItem1
        '
        Me.AddRecordToolStripMenuItem1.Name = "AddRecordToolStripMenuItem1"
        Me.AddRecordToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.AddRecordToolStripMenuItem1.Text = "&Add Property"
        '
        'DeleteRecordToolStripMenuItem1
        '
        Me.DeleteRecordToolStripMenuItem1.Name = "DeleteRecordToolStripMenuItem1"
        Me.DeleteRecordToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.DeleteRecordToolStripMenuItem1.Text = "&Delete Record"
        '
        'ChartToolStripMenuItem
        '
        Me.ChartToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem, Me.DisplayBuildingDataToolStripMenuItem, Me.ShowFacilityOriginToolStripMenuItem, Me.DisplayPropertyDataToolStripMenuItem, Me.DisplayReleaseDataToolStripMenuItem, Me.ShowLabelsToolStripMenuItem, Me.ToolStripSeparator1, Me.PrintChartToolStripMenuItem, Me.ToolStripSeparator2, Me.ExportChartToAKMLFileToolStripMenuItem})
        Me.ChartToolStripMenuItem.Name = "ChartToolStripMenuItem"
        Me.ChartToolStripMenuItem.Size = New System.Drawing.Size(93, 19)
        Me.ChartToolStripMenuItem.Text = "Chart Options"
        '
        'ShowCoordinatesInUTMWGS84ToolStripMenuItem
        '
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem.Name = "ShowCoordinatesInUTMWGS84ToolStripMenuItem"
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ShowCoordinatesInUTMWGS84ToolStripMenuItem.Text = "Show Coordinates in UTM WGS84"
        '
        'DisplayBuildingDataToolStripMenuItem
        '
        Me.DisplayBuildingDataToolStripMenuItem.Checked = True
        Me.DisplayBuildingDataToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayBuildingDataToolStripMenuItem.Name = "DisplayBuildingDataToolStripMenuItem"
        Me.DisplayBuildingDataToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.DisplayBuildingDataToolStripMenuItem.Text = "Show Building Data"
        '
        'ShowFacilityOriginToolStripMenuItem
        '
        Me.ShowFacilityOriginToolStripMenuItem.Checked = True
        Me.ShowFacilityOriginToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowFacilityOriginToolStripMenuItem.Name = "ShowFacilityOriginToolStripMenuItem"
        Me.ShowFacilityOriginToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ShowFacilityOriginToolStripMenuItem.Text = "Show Facility Origin"
        '
        'DisplayPropertyDataToolStripMenuItem
        '
        Me.DisplayPropertyDataToolStripMenuItem.Checked = True
        Me.DisplayPropertyDataToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayPropertyDataToolStripMenuItem.Name = "DisplayPropertyDataToolStripMenuItem"
        Me.DisplayPropertyDataToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.DisplayPropertyDataToolStripMenuItem.Text = "Show Property Data"
        '
        'DisplayReleaseDataToolStripMenuItem
        '
        Me.DisplayReleaseDataToolStripMenuItem.Checked = True
        Me.DisplayReleaseDataToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayReleaseDataToolStripMenuItem.Name = "DisplayReleaseDataToolStripMenuItem"
        Me.DisplayReleaseDataToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.DisplayReleaseDataToolStripMenuItem.Text = "Show Release Data"
        '
        'ShowLabelsToolStripMenuItem
        '
        Me.ShowLabelsToolStripMenuItem.Name = "ShowLabelsToolStripMenuItem"
        Me.ShowLabelsToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ShowLabelsToolStripMenuItem.Text = "Show Labels"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(249, 6)
        '
        'PrintChartToolStripMenuItem
        '
        Me.PrintChartToolStripMenuItem.Name = "PrintChartToolStripMenuItem"
        Me.PrintChartToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.PrintChartToolStripMenuItem.Text = "Print Chart"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(249, 6)
        '
        'ExportChartToAKMLFileToolStripMenuItem
        '
        Me.ExportChartToAKMLFileToolStripMenuItem.Name = "ExportChartToAKMLFileToolStripMenuItem"
        Me.ExportChartToAKMLFileToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ExportChartToAKMLFileToolStripMenuItem.Text = "&Export Chart to a KML file"
        '
        'fdeBuildingProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 600)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fdeBuildingProp"
        Me.Text = "fdeBuilding"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents PlotSurface2D1 As NPlot.Windows.PlotSurface2D
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCoordinatesInUTMWGS84ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayBuildingDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowFacilityOriginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayPropertyDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayReleaseDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowLabelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents XLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents YLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BuildingDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertyDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddRecordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRecordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportChartToAKMLFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
End Class
