' Sets up the options of an emission report dialog and keeps its controls in step with the user's
' choices. On load it calls PopulateAllYears, fills ComboBox3 with the names of the .pol
' templates, and fills ComboBox1 and ComboBox2 from the comma-separated CLists value, with .fac
' entries going to the first and .pol entries to the second. Both list drop-downs are filled
' before their SelectedIndex is set, because index 0 exists only after the "Select a List"
' placeholder has been added. RadioButton12 and RadioButton15 each enable or disable their own
' drop-down and buttons as they are checked or cleared. SelectPollutant shows a modal SelectForm
' set up for choosing a single pollutant.
Partial Public Class EmissionReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Protected WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As CheckBox

    'I --- OPEN POLLUTANT SELECTION---
    Private Sub SelectPollutant()
        Dim ReturnedList As SelectForm = New SelectForm
        ' The form is configured before it is shown, with the single-pollutant target, the
        ' pollutant-list type and both title strings.
        ReturnedList.FormSettings(SelectForm.TrgtCntrl.SinglePollutant, SelectForm.FormTyp.PollutantList, "Select Pollutant", "Select Pollutant", False, True)
        ' ShowDialog blocks until the selection form closes. A form shown this way is not disposed
        ' on close, so the Dispose call that follows is needed to free it.
        ReturnedList.ShowDialog()
        ReturnedList.Dispose()
    End Sub
    'F---OPEN TARGET POLLUTANT LIST---

    'I--- ENABLE/DISABLE OPTIONS---
    Private Sub RadioButton12_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton12.CheckedChanged
        ' ComboBox2, Button4 and Button5 follow this radio button's Checked state together, so
        ' they can be used only while RadioButton12 is selected.
        If RadioButton12.Checked = True Then
            ComboBox2.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        Else
            ComboBox2.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End If
    End Sub

    Private Sub RadioButton15_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked = True Then
            ComboBox1.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            RadioButton16.Enabled = True
            CheckBox3.Enabled = True

            ' If a list name is already shown, the selection moves to index 0 and then back to the
            ' saved name. This makes the selected item really change, so SelectedIndexChanged
            ' fires even though the same list ends up displayed. If only the placeholder is shown,
            ' the checked list is emptied instead.
            If ComboBox1.Text <> "Select a List" Then
                Dim lst As String
                lst = ComboBox1.Text
                ComboBox1.SelectedIndex = 0
                ComboBox1.Text = lst
            Else
                CheckedListBox1.Items.Clear()
            End If
        Else
            ComboBox1.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
            ' The check moves to RadioButton17 before RadioButton16 is disabled, so a disabled
            ' option never stays selected.
            If RadioButton16.Checked = True Then RadioButton17.Checked = True
            RadioButton16.Enabled = False
        End If
    End Sub
    
    Private Sub EmissionReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateAllYears()
        ' The pollutant templates are the .pol files in AppFiles\Templates, listed after the placeholder.
        pollutantListFiles = IO.Directory.GetFiles(AppFilesPath() & "\Templates", "*.pol").Select(Function(f) IO.Path.GetFileNameWithoutExtension(f)).ToArray()
        ComboBox3.Items.AddRange(pollutantListFiles)
        ComboBox3.SelectedIndex = 0
        'load list drop-down boxes
        loadCombobox1()
        loadCombobox2()
        ' Index 0 is the "Select a List" placeholder added by each loader, so both drop-downs
        ' start on it.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
    End Sub
    
    ''' <summary>
    ''' Splits CLists on commas and adds the placeholder, then each entry ending in ".fac". For
    ''' example "a.fac,b.pol,,c.fac" yields the placeholder, a.fac and c.fac. The match is
    ''' case-sensitive, so "A.FAC" is left out. Items are appended without clearing, so a second
    ''' call would duplicate them.
    ''' </summary>
    Private Sub loadCombobox1()

        Dim clistArr() As String
        clistArr = Split(CLists, ",")

        ComboBox1.Items.Add("Select a List")

        For Each Li As String In clistArr

            ' Doubled or trailing commas produce empty entries, and these are skipped.
            If Li <> "" Then
                If Li.EndsWith(".fac") Then
                    ComboBox1.Items.Add(Li)
                End If
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Works the same way as loadCombobox1 but keeps ".pol" entries. From "a.fac,b.pol,,c.fac" it
    ''' yields the placeholder and b.pol.
    ''' </summary>
    Private Sub loadCombobox2()

        Dim clistArr() As String
        clistArr = Split(CLists, ",")
        '''''final loop - go thru lists and check if file type is .pol (pollutants) if so add '''''''''''''''''''''''''''''''''''''''
        'to choose a list dropdown box
        ComboBox2.Items.Add("Select a List")

        For Each Li As String In clistArr

            If Li <> "" Then
                If Li.EndsWith(".pol") Then
                    ComboBox2.Items.Add(Li)
                End If
            End If
        Next
    End Sub
    
End Class
