<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QueryBrowser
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Size = New System.Drawing.Size(200, 18)
        Me.Label1.Text = "Saved queries:"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(12, 28)
        Me.ListBox1.Size = New System.Drawing.Size(200, 290)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(224, 9)
        Me.Label2.Size = New System.Drawing.Size(300, 18)
        Me.Label2.Text = "Description:"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(224, 28)
        Me.RichTextBox1.Size = New System.Drawing.Size(380, 80)
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(224, 116)
        Me.Label3.Size = New System.Drawing.Size(300, 18)
        Me.Label3.Text = "SQL statement:"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(224, 135)
        Me.RichTextBox2.Size = New System.Drawing.Size(380, 183)
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(424, 328)
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.Text = "Load Query"
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 6
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(520, 328)
        Me.Button2.Size = New System.Drawing.Size(84, 23)
        Me.Button2.Text = "Cancel"
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 7
        '
        'QueryBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 363)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "QueryBrowser"
        Me.Text = "Load Prebuilt Query"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
