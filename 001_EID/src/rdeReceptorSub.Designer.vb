<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rdeReceptorSub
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
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.txtY_USERCOORD = New System.Windows.Forms.TextBox()
        Me.txtELEVATION = New System.Windows.Forms.TextBox()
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
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 96)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 3
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 124)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 4
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 152)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 5
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(12, 180)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 6
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.TabIndex = 7
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(12, 236)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 8
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(12, 264)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.TabIndex = 9
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(12, 292)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.TabIndex = 10
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(12, 320)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.TabIndex = 11
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 348)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.TabIndex = 12
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(12, 376)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.TabIndex = 13
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(12, 404)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.TabIndex = 14
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(12, 432)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.TabIndex = 15
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(12, 460)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.TabIndex = 16
        '
        'txtY_USERCOORD
        '
        Me.txtY_USERCOORD.Location = New System.Drawing.Point(12, 488)
        Me.txtY_USERCOORD.Name = "txtY_USERCOORD"
        Me.txtY_USERCOORD.TabIndex = 17
        '
        'txtELEVATION
        '
        Me.txtELEVATION.Location = New System.Drawing.Point(12, 516)
        Me.txtELEVATION.Name = "txtELEVATION"
        Me.txtELEVATION.TabIndex = 18
        '
        'rdeReceptorSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 556)
        Me.Controls.Add(Me.txtELEVATION)
        Me.Controls.Add(Me.txtY_USERCOORD)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Name = "rdeReceptorSub"
        Me.Text = "Receptor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents txtY_USERCOORD As System.Windows.Forms.TextBox
    Friend WithEvents txtELEVATION As System.Windows.Forms.TextBox
End Class
