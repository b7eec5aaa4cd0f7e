<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeChangeKeyFieldsAll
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fdeChangeKeyFieldsAll))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.lblCO = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.lblAB = New System.Windows.Forms.Label()
        Me.txtFACID = New System.Windows.Forms.TextBox()
        Me.lblDIS = New System.Windows.Forms.Label()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.lblFACID = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCONew = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFACIDNew = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtABNew = New System.Windows.Forms.TextBox()
        Me.txtDISNew = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.lblCO)
        Me.GroupBox2.Controls.Add(Me.txtCO)
        Me.GroupBox2.Controls.Add(Me.lblAB)
        Me.GroupBox2.Controls.Add(Me.txtFACID)
        Me.GroupBox2.Controls.Add(Me.lblDIS)
        Me.GroupBox2.Controls.Add(Me.txtAB)
        Me.GroupBox2.Controls.Add(Me.txtDIS)
        Me.GroupBox2.Controls.Add(Me.lblFACID)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(398, 158)
        Me.GroupBox2.TabIndex = 209
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Current Record Key Fields"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(91, 22)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(95, 20)
        Me.TextBox6.TabIndex = 284
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(332, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "ID"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 283
        Me.Label6.Text = "Reporting Year"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(91, 76)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(219, 20)
        Me.TextBox1.TabIndex = 26
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(91, 102)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(219, 20)
        Me.TextBox2.TabIndex = 27
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(91, 128)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(219, 20)
        Me.TextBox3.TabIndex = 28
        '
        'lblCO
        '
        Me.lblCO.AutoSize = True
        Me.lblCO.Location = New System.Drawing.Point(7, 79)
        Me.lblCO.Name = "lblCO"
        Me.lblCO.Size = New System.Drawing.Size(40, 13)
        Me.lblCO.TabIndex = 15
        Me.lblCO.Text = "County"
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(321, 76)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(50, 20)
        Me.txtCO.TabIndex = 16
        '
        'lblAB
        '
        Me.lblAB.AutoSize = True
        Me.lblAB.Location = New System.Drawing.Point(7, 105)
        Me.lblAB.Name = "lblAB"
        Me.lblAB.Size = New System.Drawing.Size(48, 13)
        Me.lblAB.TabIndex = 18
        Me.lblAB.Text = "Air Basin"
        '
        'txtFACID
        '
        Me.txtFACID.Location = New System.Drawing.Point(91, 48)
        Me.txtFACID.MaxLength = 9
        Me.txtFACID.Name = "txtFACID"
        Me.txtFACID.ReadOnly = True
        Me.txtFACID.Size = New System.Drawing.Size(95, 20)
        Me.txtFACID.TabIndex = 23
        '
        'lblDIS
        '
        Me.lblDIS.AutoSize = True
        Me.lblDIS.Location = New System.Drawing.Point(7, 131)
        Me.lblDIS.Name = "lblDIS"
        Me.lblDIS.Size = New System.Drawing.Size(39, 13)
        Me.lblDIS.TabIndex = 19
        Me.lblDIS.Text = "District"
        '
        'txtAB
        '
        Me.txtAB.Location = New System.Drawing.Point(321, 102)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.ReadOnly = True
        Me.txtAB.Size = New System.Drawing.Size(50, 20)
        Me.txtAB.TabIndex = 24
        '
        'txtDIS
        '
        Me.txtDIS.Location = New System.Drawing.Point(321, 128)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.ReadOnly = True
        Me.txtDIS.Size = New System.Drawing.Size(50, 20)
        Me.txtDIS.TabIndex = 25
        '
        'lblFACID
        '
        Me.lblFACID.AutoSize = True
        Me.lblFACID.Location = New System.Drawing.Point(7, 51)
        Me.lblFACID.Name = "lblFACID"
        Me.lblFACID.Size = New System.Drawing.Size(53, 13)
        Me.lblFACID.TabIndex = 17
        Me.lblFACID.Text = "Facility ID"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCONew)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFACIDNew)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtABNew)
        Me.GroupBox1.Controls.Add(Me.txtDISNew)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(398, 179)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "New Record Key Fields"
        '
        'Button3
        '
        Me.Button3.ImageIndex = 0
        Me.Button3.ImageList = Me.ImageList1
        Me.Button3.Location = New System.Drawing.Point(285, 65)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 23)
        Me.Button3.TabIndex = 7
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(91, 22)
        Me.TextBox4.MaxLength = 4
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(95, 20)
        Me.TextBox4.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(332, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "ID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 283
        Me.Label3.Text = "Reporting Year"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox5.Location = New System.Drawing.Point(91, 98)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(219, 20)
        Me.TextBox5.TabIndex = 26
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox7.Location = New System.Drawing.Point(91, 124)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(219, 20)
        Me.TextBox7.TabIndex = 27
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox8.Location = New System.Drawing.Point(91, 150)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(219, 20)
        Me.TextBox8.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "County"
        '
        'txtCONew
        '
        Me.txtCONew.BackColor = System.Drawing.SystemColors.Control
        Me.txtCONew.Location = New System.Drawing.Point(321, 98)
        Me.txtCONew.Name = "txtCONew"
        Me.txtCONew.ReadOnly = True
        Me.txtCONew.Size = New System.Drawing.Size(50, 20)
        Me.txtCONew.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Air Basin"
        '
        'txtFACIDNew
        '
        Me.txtFACIDNew.Location = New System.Drawing.Point(91, 48)
        Me.txtFACIDNew.MaxLength = 9
        Me.txtFACIDNew.Name = "txtFACIDNew"
        Me.txtFACIDNew.Size = New System.Drawing.Size(95, 20)
        Me.txtFACIDNew.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "District"
        '
        'txtABNew
        '
        Me.txtABNew.BackColor = System.Drawing.SystemColors.Control
        Me.txtABNew.Location = New System.Drawing.Point(321, 124)
        Me.txtABNew.Name = "txtABNew"
        Me.txtABNew.ReadOnly = True
        Me.txtABNew.Size = New System.Drawing.Size(50, 20)
        Me.txtABNew.TabIndex = 24
        '
        'txtDISNew
        '
        Me.txtDISNew.BackColor = System.Drawing.SystemColors.Control
        Me.txtDISNew.Location = New System.Drawing.Point(321, 150)
        Me.txtDISNew.Name = "txtDISNew"
        Me.txtDISNew.ReadOnly = True
        Me.txtDISNew.Size = New System.Drawing.Size(50, 20)
        Me.txtDISNew.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Facility ID"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(133, 398)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(22, 370)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Reset GEOID"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(215, 398)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Cancel"
        Me.Button2.CausesValidation = False
        Me.Button2.UseVisualStyleBackColor = True
        '
        'fdeChangeKeyFieldsAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 430)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fdeChangeKeyFieldsAll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Record Key Fields"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents lblCO As Label
    Friend WithEvents txtCO As TextBox
    Friend WithEvents lblAB As Label
    Friend WithEvents txtFACID As TextBox
    Friend WithEvents lblDIS As Label
    Friend WithEvents txtAB As TextBox
    Friend WithEvents txtDIS As TextBox
    Friend WithEvents lblFACID As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCONew As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtFACIDNew As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtABNew As TextBox
    Friend WithEvents txtDISNew As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button2 As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Button3 As Button
End Class
