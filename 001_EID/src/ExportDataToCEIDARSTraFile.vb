' Loads a list of names from a template file into an array that the rest of this Windows Forms
' dialog class can read, and declares the dialog's controls. PopTemFAC reads the template line by
' line and keeps only the file-name part of each line. It joins the kept names with semicolons and
' then splits them back into FACArray. FACArray holds nothing until PopTemFAC has run and found
' the template, so callers must invoke it first.
Imports System.IO
Partial Public Class ExportDataToCEIDARSTraFile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are declared WithEvents so that methods of this class can handle their events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAB2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS2 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents lblCO As System.Windows.Forms.Label
    Friend WithEvents lblAB As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCO1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAB As System.Windows.Forms.TextBox
    Friend WithEvents txtDIS As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDIS As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Stays Nothing until PopTemFAC finds the template. After that it holds the first line's name,
    ''' even if that is empty, followed by one entry for each later non-empty line.
    ''' </summary>
    Dim FACArray() As String

    Sub PopTemFAC()
        ' If the template is missing, the method does nothing and FACArray keeps whatever value it
        ' had before.
        If FileExists(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\fac.tem") Then
            ' The True argument lets the reader detect the file's encoding from a byte order mark.
            Dim mySR As New StreamReader(AppFilesPath() & "\Templates\templates_version_1901\CEIDARS25\fac.tem", True)
            Dim stringholder As String = ""
            ' The first line is taken without the empty check, so a blank first line becomes an
            ' empty first element.
            stringholder = IO.Path.GetFileName(mySR.ReadLine)
            Dim temline As String
            Do
                ' GetFileName drops any directory part, so "dir\sub\a.tem" becomes "a.tem". At end
                ' of file ReadLine returns Nothing, and GetFileName passes Nothing through.
                ' Because VB treats Nothing as equal to "", that value is not appended, and the
                ' loop then stops.
                temline = IO.Path.GetFileName(mySR.ReadLine)
                If temline <> "" Then
                    ' For example, the lines "x\A", "", "B" build "A;B", because the blank line is
                    ' skipped.
                    stringholder = stringholder & ";" & temline
                End If
            Loop While temline IsNot Nothing

            mySR.Close()
            ' Splitting on ";" means a name that itself contains a semicolon ends up as two
            ' entries.
            Me.FACArray = Split(stringholder, ";")
        End If
    End Sub


End Class
