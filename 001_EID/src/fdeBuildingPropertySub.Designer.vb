<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeBuildingPropertySub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeBuildingPropertySub))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtISDEFAULT = New System.Windows.Forms.TextBox()
        Me.txtELEVATION = New System.Windows.Forms.TextBox()
        Me.txtDESCRIPTION = New System.Windows.Forms.TextBox()
        Me.txtTIER = New System.Windows.Forms.TextBox()
        Me.lblELEVATION = New System.Windows.Forms.Label()
        Me.lblHEIGHT = New System.Windows.Forms.Label()
        Me.lblDESCRIPTION = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.PlotSurface2D1 = New NPlot.Windows.PlotSurface2D()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(379, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 306
        Me.Label1.Text = "Tier ID"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(487, 55)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox3.MaxLength = 7
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(122, 26)
        Me.TextBox3.TabIndex = 1
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(27, 94)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 35)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Is default"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtISDEFAULT
        '
        Me.txtISDEFAULT.BackColor = System.Drawing.SystemColors.Control
        Me.txtISDEFAULT.Location = New System.Drawing.Point(140, 98)
        Me.txtISDEFAULT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtISDEFAULT.MaxLength = 2
        Me.txtISDEFAULT.Name = "txtISDEFAULT"
        Me.txtISDEFAULT.ReadOnly = True
        Me.txtISDEFAULT.Size = New System.Drawing.Size(109, 26)
        Me.txtISDEFAULT.TabIndex = 302
        '
        'txtELEVATION
        '
        Me.txtELEVATION.Location = New System.Drawing.Point(487, 94)
        Me.txtELEVATION.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtELEVATION.MaxLength = 7
        Me.txtELEVATION.Name = "txtELEVATION"
        Me.txtELEVATION.Size = New System.Drawing.Size(122, 26)
        Me.txtELEVATION.TabIndex = 2
        Me.txtELEVATION.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDESCRIPTION
        '
        Me.txtDESCRIPTION.Location = New System.Drawing.Point(140, 55)
        Me.txtDESCRIPTION.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDESCRIPTION.MaxLength = 80
        Me.txtDESCRIPTION.Name = "txtDESCRIPTION"
        Me.txtDESCRIPTION.Size = New System.Drawing.Size(220, 26)
        Me.txtDESCRIPTION.TabIndex = 0
        '
        'txtTIER
        '
        Me.txtTIER.Location = New System.Drawing.Point(487, 15)
        Me.txtTIER.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtTIER.MaxLength = 5
        Me.txtTIER.Name = "txtTIER"
        Me.txtTIER.ReadOnly = True
        Me.txtTIER.Size = New System.Drawing.Size(122, 26)
        Me.txtTIER.TabIndex = 299
        Me.txtTIER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblELEVATION
        '
        Me.lblELEVATION.AutoSize = True
        Me.lblELEVATION.Location = New System.Drawing.Point(379, 99)
        Me.lblELEVATION.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblELEVATION.Name = "lblELEVATION"
        Me.lblELEVATION.Size = New System.Drawing.Size(98, 20)
        Me.lblELEVATION.TabIndex = 298
        Me.lblELEVATION.Text = "Elevation (ft)"
        '
        'lblHEIGHT
        '
        Me.lblHEIGHT.AutoSize = True
        Me.lblHEIGHT.Location = New System.Drawing.Point(379, 60)
        Me.lblHEIGHT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHEIGHT.Name = "lblHEIGHT"
        Me.lblHEIGHT.Size = New System.Drawing.Size(83, 20)
        Me.lblHEIGHT.TabIndex = 297
        Me.lblHEIGHT.Text = "Height (m)"
        '
        'lblDESCRIPTION
        '
        Me.lblDESCRIPTION.AutoSize = True
        Me.lblDESCRIPTION.Location = New System.Drawing.Point(32, 60)
        Me.lblDESCRIPTION.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDESCRIPTION.Name = "lblDESCRIPTION"
        Me.lblDESCRIPTION.Size = New System.Drawing.Size(89, 20)
        Me.lblDESCRIPTION.TabIndex = 296
        Me.lblDESCRIPTION.Text = "Description"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(140, 15)
        Me.txtID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtID.MaxLength = 5
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(109, 26)
        Me.txtID.TabIndex = 295
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(32, 20)
        Me.lblID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(26, 20)
        Me.lblID.TabIndex = 294
        Me.lblID.Text = "ID"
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
        Me.PlotSurface2D1.Location = New System.Drawing.Point(4, 24)
        Me.PlotSurface2D1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PlotSurface2D1.Name = "PlotSurface2D1"
        Me.PlotSurface2D1.RightMenu = Nothing
        Me.PlotSurface2D1.ShowCoordinates = True
        Me.PlotSurface2D1.Size = New System.Drawing.Size(535, 576)
        Me.PlotSurface2D1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.PlotSurface2D1.TabIndex = 292
        Me.PlotSurface2D1.Text = "PlotSurface2D1"
        Me.PlotSurface2D1.Title = ""
        Me.PlotSurface2D1.TitleFont = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.PlotSurface2D1.XAxis1 = Nothing
        Me.PlotSurface2D1.XAxis2 = Nothing
        Me.PlotSurface2D1.YAxis1 = Nothing
        Me.PlotSurface2D1.YAxis2 = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 291)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(603, 334)
        Me.GroupBox1.TabIndex = 308
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Polygon Coordinates"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(4, 24)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(595, 305)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PlotSurface2D1)
        Me.GroupBox2.Location = New System.Drawing.Point(630, 15)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Size = New System.Drawing.Size(543, 605)
        Me.GroupBox2.TabIndex = 309
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Polygon Plot"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(516, 632)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(156, 35)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Save and Exit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(681, 632)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(112, 35)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Cancel"
        Me.Button3.CausesValidation = False
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(172, 138)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.MaxLength = 7
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(122, 26)
        Me.TextBox1.TabIndex = 313
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 145)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 20)
        Me.Label2.TabIndex = 312
        Me.Label2.Text = "Number of Points"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(27, 246)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(112, 35)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Add Record"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(148, 246)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(148, 35)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Delete Record"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(306, 246)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(172, 35)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Import CSV File"
        Me.ToolTip1.SetToolTip(Me.Button6, "Import lat and lon coordinates from a CSV file.  (File format: Lat, Lon)")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(487, 254)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(0, 20)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.Text = "Import KML File"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(27, 186)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(585, 55)
        Me.Label3.TabIndex = 314
        Me.Label3.Text = "Please note that building and property boundaries are relative coordinates based " &
    "on the facility origin."
        '
        'fdeBuildingPropertySub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1191, 682)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtISDEFAULT)
        Me.Controls.Add(Me.txtELEVATION)
        Me.Controls.Add(Me.txtDESCRIPTION)
        Me.Controls.Add(Me.txtTIER)
        Me.Controls.Add(Me.lblELEVATION)
        Me.Controls.Add(Me.lblHEIGHT)
        Me.Controls.Add(Me.lblDESCRIPTION)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "fdeBuildingPropertySub"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Polygon"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents txtISDEFAULT As TextBox
    Friend WithEvents txtELEVATION As TextBox
    Friend WithEvents txtDESCRIPTION As TextBox
    Friend WithEvents txtTIER As TextBox
    Friend WithEvents lblELEVATION As Label
    Friend WithEvents lblHEIGHT As Label
    Friend WithEvents lblDESCRIPTION As Label
    Friend WithEvents txtID As TextBox
    Friend WithEvents lblID As Label
    Friend WithEvents PlotSurface2D1 As NPlot.Windows.PlotSurface2D
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
