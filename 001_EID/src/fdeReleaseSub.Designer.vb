<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fdeReleaseSub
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
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.txtX_USERCOORD = New System.Windows.Forms.TextBox()
        Me.txtY_USERCOORD = New System.Windows.Forms.TextBox()
        Me.txtELEV = New System.Windows.Forms.TextBox()
        Me.txtLOC_METH = New System.Windows.Forms.TextBox()
        Me.txtDefault = New System.Windows.Forms.TextBox()
        Me.txtSRCTYP = New System.Windows.Forms.TextBox()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 40)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabIndex = 1
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(12, 68)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 96)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 3
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 124)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 4
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 152)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 5
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(12, 180)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 6
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 208)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 7
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 236)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 8
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(12, 264)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 9
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 292)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.TabIndex = 10
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(12, 320)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 11
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(12, 348)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.TabIndex = 12
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(12, 376)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.TabIndex = 13
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(12, 404)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.TabIndex = 14
        '
        'txtX_USERCOORD
        '
        Me.txtX_USERCOORD.Location = New System.Drawing.Point(12, 432)
        Me.txtX_USERCOORD.Name = "txtX_USERCOORD"
        Me.txtX_USERCOORD.TabIndex = 15
        '
        'txtY_USERCOORD
        '
        Me.txtY_USERCOORD.Location = New System.Drawing.Point(12, 460)
        Me.txtY_USERCOORD.Name = "txtY_USERCOORD"
        Me.txtY_USERCOORD.TabIndex = 16
        '
        'txtELEV
        '
        Me.txtELEV.Location = New System.Drawing.Point(12, 488)
        Me.txtELEV.Name = "txtELEV"
        Me.txtELEV.TabIndex = 17
        '
        'txtLOC_METH
        '
        Me.txtLOC_METH.Location = New System.Drawing.Point(12, 516)
        Me.txtLOC_METH.Name = "txtLOC_METH"
        Me.txtLOC_METH.TabIndex = 18
        '
        'txtDefault
        '
        Me.txtDefault.Location = New System.Drawing.Point(12, 544)
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.TabIndex = 19
        '
        'txtSRCTYP
        '
        Me.txtSRCTYP.Location = New System.Drawing.Point(12, 572)
        Me.txtSRCTYP.Name = "txtSRCTYP"
        Me.txtSRCTYP.TabIndex = 20
        '
        'txtCategory
        '
        Me.txtCategory.Location = New System.Drawing.Point(12, 600)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.TabIndex = 21
        '
        'fdeReleaseSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 640)
        Me.Controls.Add(Me.txtCategory)
        Me.Controls.Add(Me.txtSRCTYP)
        Me.Controls.Add(Me.txtDefault)
        Me.Controls.Add(Me.txtLOC_METH)
        Me.Controls.Add(Me.txtELEV)
        Me.Controls.Add(Me.txtY_USERCOORD)
        Me.Controls.Add(Me.txtX_USERCOORD)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Name = "fdeReleaseSub"
        Me.Text = "Release"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents txtX_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents txtY_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents txtELEV As System.Windows.Forms.TextBox
    Friend WithEvents txtLOC_METH As System.Windows.Forms.TextBox
    Friend WithEvents txtDefault As System.Windows.Forms.TextBox
    Friend WithEvents txtSRCTYP As System.Windows.Forms.TextBox
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
End Class
