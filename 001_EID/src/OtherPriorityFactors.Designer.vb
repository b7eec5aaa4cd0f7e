<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OtherPriorityFactors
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
        Me.lblANNUALOPHOUR = New System.Windows.Forms.Label()
        Me.txtANNUALOPHOUR = New System.Windows.Forms.TextBox()
        Me.lblRPF50M = New System.Windows.Forms.Label()
        Me.txtRPF50M = New System.Windows.Forms.TextBox()
        Me.lblCAN_PRI_MULT = New System.Windows.Forms.Label()
        Me.txtCAN_PRI_MULT = New System.Windows.Forms.TextBox()
        Me.lblCHRONIC_PRI_MULT = New System.Windows.Forms.Label()
        Me.txtCHRONIC_PRI_MULT = New System.Windows.Forms.TextBox()
        Me.lblPRIORITYMULTIPLIER = New System.Windows.Forms.Label()
        Me.txtPRIORITYMULTIPLIER = New System.Windows.Forms.TextBox()
        Me.lblPOPDENFACT = New System.Windows.Forms.Label()
        Me.txtPOPDENFACT = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT1N = New System.Windows.Forms.Label()
        Me.txtOTHERFACT1N = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT1 = New System.Windows.Forms.Label()
        Me.txtOTHERFACT1 = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT2N = New System.Windows.Forms.Label()
        Me.txtOTHERFACT2N = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT2 = New System.Windows.Forms.Label()
        Me.txtOTHERFACT2 = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT3N = New System.Windows.Forms.Label()
        Me.txtOTHERFACT3N = New System.Windows.Forms.TextBox()
        Me.lblOTHERFACT3 = New System.Windows.Forms.Label()
        Me.txtOTHERFACT3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblANNUALOPHOUR
        '
        Me.lblANNUALOPHOUR.AutoSize = True
        Me.lblANNUALOPHOUR.Location = New System.Drawing.Point(12, 15)
        Me.lblANNUALOPHOUR.Name = "lblANNUALOPHOUR"
        Me.lblANNUALOPHOUR.Size = New System.Drawing.Size(160, 13)
        Me.lblANNUALOPHOUR.TabIndex = 0
        Me.lblANNUALOPHOUR.Text = "Annual operating hours"
        '
        'txtANNUALOPHOUR
        '
        Me.txtANNUALOPHOUR.Location = New System.Drawing.Point(172, 12)
        Me.txtANNUALOPHOUR.Name = "txtANNUALOPHOUR"
        Me.txtANNUALOPHOUR.Size = New System.Drawing.Size(100, 20)
        Me.txtANNUALOPHOUR.TabIndex = 1
        '
        'lblRPF50M
        '
        Me.lblRPF50M.AutoSize = True
        Me.lblRPF50M.Location = New System.Drawing.Point(12, 41)
        Me.lblRPF50M.Name = "lblRPF50M"
        Me.lblRPF50M.Size = New System.Drawing.Size(160, 13)
        Me.lblRPF50M.TabIndex = 2
        Me.lblRPF50M.Text = "Within 50 m RPF"
        '
        'txtRPF50M
        '
        Me.txtRPF50M.Location = New System.Drawing.Point(172, 38)
        Me.txtRPF50M.Name = "txtRPF50M"
        Me.txtRPF50M.Size = New System.Drawing.Size(100, 20)
        Me.txtRPF50M.TabIndex = 3
        '
        'lblCAN_PRI_MULT
        '
        Me.lblCAN_PRI_MULT.AutoSize = True
        Me.lblCAN_PRI_MULT.Location = New System.Drawing.Point(12, 67)
        Me.lblCAN_PRI_MULT.Name = "lblCAN_PRI_MULT"
        Me.lblCAN_PRI_MULT.Size = New System.Drawing.Size(160, 13)
        Me.lblCAN_PRI_MULT.TabIndex = 4
        Me.lblCAN_PRI_MULT.Text = "Cancer priority multiplier"
        '
        'txtCAN_PRI_MULT
        '
        Me.txtCAN_PRI_MULT.Location = New System.Drawing.Point(172, 64)
        Me.txtCAN_PRI_MULT.Name = "txtCAN_PRI_MULT"
        Me.txtCAN_PRI_MULT.Size = New System.Drawing.Size(100, 20)
        Me.txtCAN_PRI_MULT.TabIndex = 5
        '
        'lblCHRONIC_PRI_MULT
        '
        Me.lblCHRONIC_PRI_MULT.AutoSize = True
        Me.lblCHRONIC_PRI_MULT.Location = New System.Drawing.Point(12, 93)
        Me.lblCHRONIC_PRI_MULT.Name = "lblCHRONIC_PRI_MULT"
        Me.lblCHRONIC_PRI_MULT.Size = New System.Drawing.Size(160, 13)
        Me.lblCHRONIC_PRI_MULT.TabIndex = 6
        Me.lblCHRONIC_PRI_MULT.Text = "Chronic priority multiplier"
        '
        'txtCHRONIC_PRI_MULT
        '
        Me.txtCHRONIC_PRI_MULT.Location = New System.Drawing.Point(172, 90)
        Me.txtCHRONIC_PRI_MULT.Name = "txtCHRONIC_PRI_MULT"
        Me.txtCHRONIC_PRI_MULT.Size = New System.Drawing.Size(100, 20)
        Me.txtCHRONIC_PRI_MULT.TabIndex = 7
        '
        'lblPRIORITYMULTIPLIER
        '
        Me.lblPRIORITYMULTIPLIER.AutoSize = True
        Me.lblPRIORITYMULTIPLIER.Location = New System.Drawing.Point(12, 119)
        Me.lblPRIORITYMULTIPLIER.Name = "lblPRIORITYMULTIPLIER"
        Me.lblPRIORITYMULTIPLIER.Size = New System.Drawing.Size(160, 13)
        Me.lblPRIORITYMULTIPLIER.TabIndex = 8
        Me.lblPRIORITYMULTIPLIER.Text = "Priority multiplier"
        '
        'txtPRIORITYMULTIPLIER
        '
        Me.txtPRIORITYMULTIPLIER.Location = New System.Drawing.Point(172, 116)
        Me.txtPRIORITYMULTIPLIER.Name = "txtPRIORITYMULTIPLIER"
        Me.txtPRIORITYMULTIPLIER.Size = New System.Drawing.Size(100, 20)
        Me.txtPRIORITYMULTIPLIER.TabIndex = 9
        '
        'lblPOPDENFACT
        '
        Me.lblPOPDENFACT.AutoSize = True
        Me.lblPOPDENFACT.Location = New System.Drawing.Point(12, 145)
        Me.lblPOPDENFACT.Name = "lblPOPDENFACT"
        Me.lblPOPDENFACT.Size = New System.Drawing.Size(160, 13)
        Me.lblPOPDENFACT.TabIndex = 10
        Me.lblPOPDENFACT.Text = "Population density factor"
        '
        'txtPOPDENFACT
        '
        Me.txtPOPDENFACT.Location = New System.Drawing.Point(172, 142)
        Me.txtPOPDENFACT.Name = "txtPOPDENFACT"
        Me.txtPOPDENFACT.Size = New System.Drawing.Size(100, 20)
        Me.txtPOPDENFACT.TabIndex = 11
        '
        'lblOTHERFACT1N
        '
        Me.lblOTHERFACT1N.AutoSize = True
        Me.lblOTHERFACT1N.Location = New System.Drawing.Point(12, 171)
        Me.lblOTHERFACT1N.Name = "lblOTHERFACT1N"
        Me.lblOTHERFACT1N.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT1N.TabIndex = 12
        Me.lblOTHERFACT1N.Text = "Other factor 1 name"
        '
        'txtOTHERFACT1N
        '
        Me.txtOTHERFACT1N.Location = New System.Drawing.Point(172, 168)
        Me.txtOTHERFACT1N.Name = "txtOTHERFACT1N"
        Me.txtOTHERFACT1N.Size = New System.Drawing.Size(200, 20)
        Me.txtOTHERFACT1N.TabIndex = 13
        '
        'lblOTHERFACT1
        '
        Me.lblOTHERFACT1.AutoSize = True
        Me.lblOTHERFACT1.Location = New System.Drawing.Point(12, 197)
        Me.lblOTHERFACT1.Name = "lblOTHERFACT1"
        Me.lblOTHERFACT1.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT1.TabIndex = 14
        Me.lblOTHERFACT1.Text = "Other factor 1"
        '
        'txtOTHERFACT1
        '
        Me.txtOTHERFACT1.Location = New System.Drawing.Point(172, 194)
        Me.txtOTHERFACT1.Name = "txtOTHERFACT1"
        Me.txtOTHERFACT1.Size = New System.Drawing.Size(100, 20)
        Me.txtOTHERFACT1.TabIndex = 15
        '
        'lblOTHERFACT2N
        '
        Me.lblOTHERFACT2N.AutoSize = True
        Me.lblOTHERFACT2N.Location = New System.Drawing.Point(12, 223)
        Me.lblOTHERFACT2N.Name = "lblOTHERFACT2N"
        Me.lblOTHERFACT2N.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT2N.TabIndex = 16
        Me.lblOTHERFACT2N.Text = "Other factor 2 name"
        '
        'txtOTHERFACT2N
        '
        Me.txtOTHERFACT2N.Location = New System.Drawing.Point(172, 220)
        Me.txtOTHERFACT2N.Name = "txtOTHERFACT2N"
        Me.txtOTHERFACT2N.Size = New System.Drawing.Size(200, 20)
        Me.txtOTHERFACT2N.TabIndex = 17
        '
        'lblOTHERFACT2
        '
        Me.lblOTHERFACT2.AutoSize = True
        Me.lblOTHERFACT2.Location = New System.Drawing.Point(12, 249)
        Me.lblOTHERFACT2.Name = "lblOTHERFACT2"
        Me.lblOTHERFACT2.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT2.TabIndex = 18
        Me.lblOTHERFACT2.Text = "Other factor 2"
        '
        'txtOTHERFACT2
        '
        Me.txtOTHERFACT2.Location = New System.Drawing.Point(172, 246)
        Me.txtOTHERFACT2.Name = "txtOTHERFACT2"
        Me.txtOTHERFACT2.Size = New System.Drawing.Size(100, 20)
        Me.txtOTHERFACT2.TabIndex = 19
        '
        'lblOTHERFACT3N
        '
        Me.lblOTHERFACT3N.AutoSize = True
        Me.lblOTHERFACT3N.Location = New System.Drawing.Point(12, 275)
        Me.lblOTHERFACT3N.Name = "lblOTHERFACT3N"
        Me.lblOTHERFACT3N.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT3N.TabIndex = 20
        Me.lblOTHERFACT3N.Text = "Other factor 3 name"
        '
        'txtOTHERFACT3N
        '
        Me.txtOTHERFACT3N.Location = New System.Drawing.Point(172, 272)
        Me.txtOTHERFACT3N.Name = "txtOTHERFACT3N"
        Me.txtOTHERFACT3N.Size = New System.Drawing.Size(200, 20)
        Me.txtOTHERFACT3N.TabIndex = 21
        '
        'lblOTHERFACT3
        '
        Me.lblOTHERFACT3.AutoSize = True
        Me.lblOTHERFACT3.Location = New System.Drawing.Point(12, 301)
        Me.lblOTHERFACT3.Name = "lblOTHERFACT3"
        Me.lblOTHERFACT3.Size = New System.Drawing.Size(160, 13)
        Me.lblOTHERFACT3.TabIndex = 22
        Me.lblOTHERFACT3.Text = "Other factor 3"
        '
        'txtOTHERFACT3
        '
        Me.txtOTHERFACT3.Location = New System.Drawing.Point(172, 298)
        Me.txtOTHERFACT3.Name = "txtOTHERFACT3"
        Me.txtOTHERFACT3.Size = New System.Drawing.Size(100, 20)
        Me.txtOTHERFACT3.TabIndex = 23
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(150, 332)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(231, 332)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 25
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'OtherPriorityFactors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 366)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtOTHERFACT3)
        Me.Controls.Add(Me.lblOTHERFACT3)
        Me.Controls.Add(Me.txtOTHERFACT3N)
        Me.Controls.Add(Me.lblOTHERFACT3N)
        Me.Controls.Add(Me.txtOTHERFACT2)
        Me.Controls.Add(Me.lblOTHERFACT2)
        Me.Controls.Add(Me.txtOTHERFACT2N)
        Me.Controls.Add(Me.lblOTHERFACT2N)
        Me.Controls.Add(Me.txtOTHERFACT1)
        Me.Controls.Add(Me.lblOTHERFACT1)
        Me.Controls.Add(Me.txtOTHERFACT1N)
        Me.Controls.Add(Me.lblOTHERFACT1N)
        Me.Controls.Add(Me.txtPOPDENFACT)
        Me.Controls.Add(Me.lblPOPDENFACT)
        Me.Controls.Add(Me.txtPRIORITYMULTIPLIER)
        Me.Controls.Add(Me.lblPRIORITYMULTIPLIER)
        Me.Controls.Add(Me.txtCHRONIC_PRI_MULT)
        Me.Controls.Add(Me.lblCHRONIC_PRI_MULT)
        Me.Controls.Add(Me.txtCAN_PRI_MULT)
        Me.Controls.Add(Me.lblCAN_PRI_MULT)
        Me.Controls.Add(Me.txtRPF50M)
        Me.Controls.Add(Me.lblRPF50M)
        Me.Controls.Add(Me.txtANNUALOPHOUR)
        Me.Controls.Add(Me.lblANNUALOPHOUR)
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "OtherPriorityFactors"
        Me.Text = "Other Priority Adjustment Factors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblANNUALOPHOUR As System.Windows.Forms.Label
    Friend WithEvents txtANNUALOPHOUR As System.Windows.Forms.TextBox
    Friend WithEvents lblRPF50M As System.Windows.Forms.Label
    Friend WithEvents txtRPF50M As System.Windows.Forms.TextBox
    Friend WithEvents lblCAN_PRI_MULT As System.Windows.Forms.Label
    Friend WithEvents txtCAN_PRI_MULT As System.Windows.Forms.TextBox
    Friend WithEvents lblCHRONIC_PRI_MULT As System.Windows.Forms.Label
    Friend WithEvents txtCHRONIC_PRI_MULT As System.Windows.Forms.TextBox
    Friend WithEvents lblPRIORITYMULTIPLIER As System.Windows.Forms.Label
    Friend WithEvents txtPRIORITYMULTIPLIER As System.Windows.Forms.TextBox
    Friend WithEvents lblPOPDENFACT As System.Windows.Forms.Label
    Friend WithEvents txtPOPDENFACT As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT1N As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT1N As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT1 As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT2N As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT2N As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT2 As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT2 As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT3N As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT3N As System.Windows.Forms.TextBox
    Friend WithEvents lblOTHERFACT3 As System.Windows.Forms.Label
    Friend WithEvents txtOTHERFACT3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
