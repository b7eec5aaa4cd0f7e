<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeNewFacRecord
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblCO = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblAB = New System.Windows.Forms.Label()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.lblDIS = New System.Windows.Forms.Label()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFACID = New System.Windows.Forms.TextBox()
        Me.btnID = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFNAME = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFSIC = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.lblCO)
        Me.GroupBox1.Controls.Add(Me.txtCO)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.lblAB)
        Me.GroupBox1.Controls.Add(Me.txtAB)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.lblDIS)
        Me.GroupBox1.Controls.Add(Me.txtDIS)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "County, Air Basin, and District Information"
        Me.Button3.Location = New System.Drawing.Point(10, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(200, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Select County, Air Basin, District..."
        Me.lblCO.AutoSize = True
        Me.lblCO.Location = New System.Drawing.Point(10, 52)
        Me.lblCO.Name = "lblCO"
        Me.lblCO.Text = "County"
        Me.txtCO.Location = New System.Drawing.Point(80, 49)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(45, 20)
        Me.txtCO.TabIndex = 1
        Me.TextBox1.Location = New System.Drawing.Point(131, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(255, 20)
        Me.TextBox1.TabIndex = 2
        Me.lblAB.AutoSize = True
        Me.lblAB.Location = New System.Drawing.Point(10, 78)
        Me.lblAB.Name = "lblAB"
        Me.lblAB.Text = "Air Basin"
        Me.txtAB.Location = New System.Drawing.Point(80, 75)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.ReadOnly = True
        Me.txtAB.Size = New System.Drawing.Size(45, 20)
        Me.txtAB.TabIndex = 3
        Me.TextBox2.Location = New System.Drawing.Point(131, 75)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(255, 20)
        Me.TextBox2.TabIndex = 4
        Me.lblDIS.AutoSize = True
        Me.lblDIS.Location = New System.Drawing.Point(10, 104)
        Me.lblDIS.Name = "lblDIS"
        Me.lblDIS.Text = "District"
        Me.txtDIS.Location = New System.Drawing.Point(80, 101)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.ReadOnly = True
        Me.txtDIS.Size = New System.Drawing.Size(45, 20)
        Me.txtDIS.TabIndex = 5
        Me.TextBox3.Location = New System.Drawing.Point(131, 101)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(255, 20)
        Me.TextBox3.TabIndex = 6
        '
        'Facility fields
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Reporting Year"
        Me.ComboBox1.Location = New System.Drawing.Point(120, 152)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox1.TabIndex = 1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 182)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Facility ID"
        Me.txtFACID.Location = New System.Drawing.Point(120, 179)
        Me.txtFACID.MaxLength = 9
        Me.txtFACID.Name = "txtFACID"
        Me.txtFACID.Size = New System.Drawing.Size(80, 20)
        Me.txtFACID.TabIndex = 2
        Me.btnID.Location = New System.Drawing.Point(206, 177)
        Me.btnID.Name = "btnID"
        Me.btnID.Size = New System.Drawing.Size(120, 23)
        Me.btnID.TabIndex = 3
        Me.btnID.Text = "Next Available ID"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Facility Name"
        Me.txtFNAME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFNAME.Location = New System.Drawing.Point(120, 205)
        Me.txtFNAME.MaxLength = 40
        Me.txtFNAME.Name = "txtFNAME"
        Me.txtFNAME.Size = New System.Drawing.Size(278, 20)
        Me.txtFNAME.TabIndex = 4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 234)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "SIC"
        Me.txtFSIC.Location = New System.Drawing.Point(120, 231)
        Me.txtFSIC.MaxLength = 4
        Me.txtFSIC.Name = "txtFSIC"
        Me.txtFSIC.Size = New System.Drawing.Size(50, 20)
        Me.txtFSIC.TabIndex = 5
        Me.Button4.Location = New System.Drawing.Point(176, 229)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "SIC..."
        Me.TextBox4.Location = New System.Drawing.Point(120, 257)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(278, 20)
        Me.TextBox4.TabIndex = 7
        Me.Button1.Location = New System.Drawing.Point(242, 292)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "OK"
        Me.Button2.Location = New System.Drawing.Point(323, 292)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Cancel"
        '
        'fdeNewFacRecord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 327)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtFSIC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFNAME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnID)
        Me.Controls.Add(Me.txtFACID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fdeNewFacRecord"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Facility Record"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblCO As System.Windows.Forms.Label
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAB As System.Windows.Forms.Label
    Friend WithEvents txtAB As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents lblDIS As System.Windows.Forms.Label
    Friend WithEvents txtDIS As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFACID As System.Windows.Forms.TextBox
    Friend WithEvents btnID As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFSIC As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
