<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportDataViaHARPDatabase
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
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.txtAB = New System.Windows.Forms.TextBox()
        Me.txtDIS = New System.Windows.Forms.TextBox()
        Me.txtCO1 = New System.Windows.Forms.TextBox()
        Me.txtAB1 = New System.Windows.Forms.TextBox()
        Me.txtDIS1 = New System.Windows.Forms.TextBox()
        Me.txtCO2 = New System.Windows.Forms.TextBox()
        Me.txtAB2 = New System.Windows.Forms.TextBox()
        Me.txtDIS2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(12, 12)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.TabIndex = 0
        '
        'txtAB
        '
        Me.txtAB.Location = New System.Drawing.Point(12, 40)
        Me.txtAB.Name = "txtAB"
        Me.txtAB.TabIndex = 1
        '
        'txtDIS
        '
        Me.txtDIS.Location = New System.Drawing.Point(12, 68)
        Me.txtDIS.Name = "txtDIS"
        Me.txtDIS.TabIndex = 2
        '
        'txtCO1
        '
        Me.txtCO1.Location = New System.Drawing.Point(12, 96)
        Me.txtCO1.Name = "txtCO1"
        Me.txtCO1.TabIndex = 3
        '
        'txtAB1
        '
        Me.txtAB1.Location = New System.Drawing.Point(12, 124)
        Me.txtAB1.Name = "txtAB1"
        Me.txtAB1.TabIndex = 4
        '
        'txtDIS1
        '
        Me.txtDIS1.Location = New System.Drawing.Point(12, 152)
        Me.txtDIS1.Name = "txtDIS1"
        Me.txtDIS1.TabIndex = 5
        '
        'txtCO2
        '
        Me.txtCO2.Location = New System.Drawing.Point(12, 180)
        Me.txtCO2.Name = "txtCO2"
        Me.txtCO2.TabIndex = 6
        '
        'txtAB2
        '
        Me.txtAB2.Location = New System.Drawing.Point(12, 208)
        Me.txtAB2.Name = "txtAB2"
        Me.txtAB2.TabIndex = 7
        '
        'txtDIS2
        '
        Me.txtDIS2.Location = New System.Drawing.Point(12, 236)
        Me.txtDIS2.Name = "txtDIS2"
        Me.txtDIS2.TabIndex = 8
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 264)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 9
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(12, 292)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 10
        '
        'ExportDataViaHARPDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 332)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.txtDIS2)
        Me.Controls.Add(Me.txtAB2)
        Me.Controls.Add(Me.txtCO2)
        Me.Controls.Add(Me.txtDIS1)
        Me.Controls.Add(Me.txtAB1)
        Me.Controls.Add(Me.txtCO1)
        Me.Controls.Add(Me.txtDIS)
        Me.Controls.Add(Me.txtAB)
        Me.Controls.Add(Me.txtCO)
        Me.Name = "ExportDataViaHARPDatabase"
        Me.Text = "Export Data to HARP Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents txtAB As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS As System.Windows.Forms.TextBox
    Friend WithEvents txtCO1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAB2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
End Class
