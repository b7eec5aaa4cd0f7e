<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceptorFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceptorFilter))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDDIS = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.chkDAB = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.chkDCO = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkCOABDIS = New System.Windows.Forms.CheckBox()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.chkCOABDIS)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(237, 179)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filter Criteria"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkDDIS)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.txtDIS)
        Me.GroupBox2.Controls.Add(Me.chkDAB)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtAB)
        Me.GroupBox2.Controls.Add(Me.chkDCO)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtCO)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 122)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "COABDIS"
        '
        'chkDDIS
        '
        Me.chkDDIS.AutoSize = True
        Me.chkDDIS.Location = New System.Drawing.Point(105, 100)
        Me.chkDDIS.Name = "chkDDIS"
        Me.chkDDIS.Size = New System.Drawing.Size(92, 17)
        Me.chkDDIS.TabIndex = 5
        Me.chkDDIS.Text = "DIS Filter OFF"
        Me.chkDDIS.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "DIS:"
        '
        'txtDIS
        '
        Me.txtDIS.Location = New System.Drawing.Point(49, 98)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.ReadOnly = True
        Me.txtDIS.Size = New System.Drawing.Size(49, 20)
        Me.txtDIS.TabIndex = 4
        '
        'chkDAB
        '
        Me.chkDAB.AutoSize = True
        Me.chkDAB.Location = New System.Drawing.Point(105, 75)
        Me.chkDAB.Name = "chkDAB"
        Me.chkDAB.Size = New System.Drawing.Size(88, 17)
        Me.chkDAB.TabIndex = 3
        Me.chkDAB.Text = "AB Filter OFF"
        Me.chkDAB.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "AB:"
        '
        'txtAB
        '
        Me.txtAB.Location = New System.Drawing.Point(49, 74)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.ReadOnly = True
        Me.txtAB.Size = New System.Drawing.Size(49, 20)
        Me.txtAB.TabIndex = 2
        '
        'chkDCO
        '
        Me.chkDCO.AutoSize = True
        Me.chkDCO.Location = New System.Drawing.Point(105, 50)
        Me.chkDCO.Name = "chkDCO"
        Me.chkDCO.Size = New System.Drawing.Size(89, 17)
        Me.chkDCO.TabIndex = 1
        Me.chkDCO.Text = "CO Filter OFF"
        Me.chkDCO.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "CO:"
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(49, 48)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(49, 20)
        Me.txtCO.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.ImageIndex = 0
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(74, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkCOABDIS
        '
        Me.chkCOABDIS.AutoSize = True
        Me.chkCOABDIS.Location = New System.Drawing.Point(9, 19)
        Me.chkCOABDIS.Name = "chkCOABDIS"
        Me.chkCOABDIS.Size = New System.Drawing.Size(112, 17)
        Me.chkCOABDIS.TabIndex = 5
        Me.chkCOABDIS.Text = "Filter by COABDIS"
        Me.chkCOABDIS.UseVisualStyleBackColor = True
        '
        'chkFilter
        '
        Me.chkFilter.AutoSize = True
        Me.chkFilter.Location = New System.Drawing.Point(9, 5)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Size = New System.Drawing.Size(84, 17)
        Me.chkFilter.TabIndex = 5
        Me.chkFilter.Text = "Enable Filter"
        Me.chkFilter.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 206)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(237, 40)
        Me.Panel1.TabIndex = 7
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(72, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Accept Changes"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Find.bmp")
        '
        'ReceptorFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(237, 246)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkFilter)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReceptorFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Receptor Filter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkDDIS As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDIS As TextBox
    Friend WithEvents chkDAB As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtAB As TextBox
    Friend WithEvents chkDCO As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCO As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents chkCOABDIS As CheckBox
    Friend WithEvents chkFilter As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents ImageList1 As ImageList
End Class
