<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FacilitiesByRange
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
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Size = New System.Drawing.Size(220, 120)
        Me.GroupBox1.Text = "Origin Coordinate System"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 0
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton1.Text = "UTM Zone 10 (kilometers)"
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 1
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(10, 44)
        Me.RadioButton2.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton2.Text = "UTM Zone 11 (kilometers)"
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 2
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(10, 68)
        Me.RadioButton3.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton3.Text = "Teale Albers (meters)"
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 3
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(10, 92)
        Me.RadioButton4.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Text = "Lat and Long (decimal degrees)"
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton7)
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Location = New System.Drawing.Point(244, 12)
        Me.GroupBox2.Size = New System.Drawing.Size(140, 120)
        Me.GroupBox2.Text = "Datum"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 5
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton5.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton5.Text = "NAD27"
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 6
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(10, 44)
        Me.RadioButton6.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Text = "NAD83"
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 7
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(10, 68)
        Me.RadioButton7.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton7.Text = "WGS84"
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 146)
        Me.Label1.Size = New System.Drawing.Size(170, 20)
        Me.Label1.Text = "X (Easting / Longitude):"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 9
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(184, 143)
        Me.TextBox8.Size = New System.Drawing.Size(120, 20)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 172)
        Me.Label2.Size = New System.Drawing.Size(170, 20)
        Me.Label2.Text = "Y (Northing / Latitude):"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 11
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(184, 169)
        Me.TextBox7.Size = New System.Drawing.Size(120, 20)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 198)
        Me.Label3.Size = New System.Drawing.Size(170, 20)
        Me.Label3.Text = "Radius (kilometers):"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 13
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(184, 195)
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 224)
        Me.Label4.Size = New System.Drawing.Size(170, 20)
        Me.Label4.Text = "Reporting Year (blank = all):"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 15
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(184, 221)
        Me.ComboBox1.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 256)
        Me.Button1.Size = New System.Drawing.Size(120, 23)
        Me.Button1.Text = "Origin from Facility"
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 17
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(138, 256)
        Me.Button2.Size = New System.Drawing.Size(120, 23)
        Me.Button2.Text = "Origin from Receptor"
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 18
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(264, 256)
        Me.Button3.Size = New System.Drawing.Size(120, 23)
        Me.Button3.Text = "Origin from Address"
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 19
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(138, 292)
        Me.Button4.Size = New System.Drawing.Size(120, 23)
        Me.Button4.Text = "Add Facilities"
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 20
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(264, 292)
        Me.Button5.Size = New System.Drawing.Size(120, 23)
        Me.Button5.Text = "Close"
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 21
        '
        'FacilitiesByRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 327)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "FacilitiesByRange"
        Me.Text = "Select Facilities by Radius"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
