''' <summary>
''' A dialog that mirrors a set of shared filter settings, held as "Y"/"N" flags and text values, in
''' its checkboxes and text boxes. On load it registers itself in GlobalForms and copies the shared
''' values into the controls through PopulateFilterWindow, while AssignVariables copies them back
''' the other way. Button2 applies the changes: it stores the values, calls WriteProjectHRP,
''' refreshes RReceptorExplorer and closes the form. Each group box is enabled only while its
''' matching checkbox is checked.
''' </summary>
Public Class ReceptorFilter
    Private Sub ReceptorFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Stored before the controls are filled, so the open instance can be reached through this
        ' shared slot.
        GlobalForms.RReceptorFilter = Me
        Call PopulateFilterWindow()
    End Sub
    Public Sub PopulateFilterWindow()
        '-------------
        'Set Filter On/Off
        '-------------
        If rFilterON = "Y" Then
            chkFilter.Checked = True
            GroupBox1.Enabled = True
        Else
            chkFilter.Checked = False
            GroupBox1.Enabled = False
        End If
        '-------------
        'Set COABDIS On/Off
        '-------------
        If rCOABDISON = "Y" Then
            chkCOABDIS.Checked = True
            GroupBox2.Enabled = True
        Else
            chkCOABDIS.Checked = False
            GroupBox2.Enabled = False
        End If
        txtCO.Text = rCO
        '-------------
        'Set CO ON/OFF
        '-------------
        If rCOON = "Y" Then
            chkDCO.Checked = True
        Else
            chkDCO.Checked = False
        End If

        txtAB.Text = rAB

        If rABON = "Y" Then
            chkDAB.Checked = True
        Else
            chkDAB.Checked = False
        End If

        txtDIS.Text = rDIS
        If rDISON = "Y" Then
            chkDDIS.Checked = True
        Else
            chkDDIS.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Only "Y" or "N" is written back, so opening and applying the form turns any other stored
    ''' flag value into "N".
    ''' </summary>
    Public Sub AssignVariables()
        '-------------
        'Set Filter On/Off
        '-------------
        If chkFilter.Checked = True Then
            rFilterON = "Y"
        Else
            rFilterON = "N"
        End If
        '-------------
        'Set COABDIS On/Off
        '-------------
        If chkCOABDIS.Checked = True Then
            rCOABDISON = "Y"
        Else
            rCOABDISON = "N"
        End If
        ' The text is copied as typed, with no checking.
        rCO = txtCO.Text
        '-------------
        'Set CO ON/OFF
        '-------------
        If chkDCO.Checked = True Then
            rCOON = "Y"
        Else
            rCOON = "N"
        End If

        rAB = txtAB.Text

        If chkDAB.Checked = True Then
            rABON = "Y"
        Else
            rABON = "N"
        End If

        rDIS = txtDIS.Text

        If chkDDIS.Checked = True Then
            rDISON = "Y"
        Else
            rDISON = "N"
        End If

    End Sub
    ''' <summary>
    ''' Matches the state PopulateFilterWindow sets on load, so GroupBox1 stays in step when the
    ''' user toggles the box.
    ''' </summary>
    Private Sub chkFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked = True Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New SelectForm
        frm.FormSettings(SelectForm.TrgtCntrl.ReceptorFilterCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        frm.ShowDialog()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' AssignVariables must run before WriteProjectHRP, or the previous values would be written
        ' instead of the ones on screen.
        Call AssignVariables()
        Call WriteProjectHRP()
        ' With text in the explorer's search box, the search runs again under the new filter; with
        ' an empty box, every record is reloaded.
        If RReceptorExplorer.ToolStripTextBox1.Text <> "" Then
            RReceptorExplorer.SearchDatabase()
        Else
            RReceptorExplorer.GetAllRecords()
        End If
        RReceptorExplorer.FilterStatus()
        Me.Close()
    End Sub
    Private Sub chkCOABDIS_CheckedChanged(sender As Object, e As EventArgs) Handles chkCOABDIS.CheckedChanged
        If chkCOABDIS.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If
    End Sub
End Class
