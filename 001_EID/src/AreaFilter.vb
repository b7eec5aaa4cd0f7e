' Lets the user edit the shared filter settings for the areawide explorer. On load, the form
' stores itself in AAreawideFilter and fills the year list from the PROCESS table. It then copies
' the shared "Y"/"N" flags and text values into its controls. Button2 writes the controls back
' into those shared variables, calls WriteProjectHRP, re-queries the explorer, refreshes its
' filter status and closes the form.
Imports System.Data.OleDb
Public Class AreaFilter

    Private Sub AreaFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AAreawideFilter = Me
        ' The year list is filled first, so ComboBox1 already holds the years when
        ' PopulateFilterWindow applies the saved aYear text.
        PopulateYear()
        PopulateFilterWindow()
    End Sub

    Public Sub PopulateYear()
        Dim OleDbDataReader As OleDbDataReader = Nothing
        Dim OleDbConnection1 As OleDbConnection = Nothing
        Dim OleDbCommand2 As OleDbCommand
        Try
            OleDbConnection1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            OleDbCommand2 = New OleDbCommand()
            ' GROUP BY returns one row per distinct year among rows where FACID and DEV are both
            ' zero.
            OleDbCommand2.CommandText = "SELECT YEAR FROM PROCESS WHERE FACID=0 AND DEV=0 GROUP BY YEAR"
            OleDbCommand2.Connection = OleDbConnection1
            OleDbCommand2.Connection.Open()
            ComboBox1.Items.Clear()

            OleDbDataReader = OleDbCommand2.ExecuteReader
            Do While OleDbDataReader.Read = True
                ComboBox1.Items.Add(OleDbDataReader.Item("YEAR").ToString)
            Loop
            ' With no rows, setting index 0 throws. The empty Catch swallows the error and leaves
            ' the list empty.
            ComboBox1.SelectedIndex = 0
            OleDbDataReader.Close()
        Catch ex As Exception
        Finally
            ' These run whether or not an exception occurred, releasing the reader and the
            ' connection.
            If Not OleDbDataReader Is Nothing Then OleDbDataReader.Close()
            If Not OleDbConnection1 Is Nothing Then OleDbConnection1.Dispose()
        End Try
    End Sub
    Public Sub PopulateFilterWindow()
        ' The flags are strings, and any value other than "Y" is treated as off, including an
        ' empty one.
        If aFilterON = "Y" Then
            chkFilter.Checked = True
            GroupBox1.Enabled = True
        Else
            chkFilter.Checked = False
            GroupBox1.Enabled = False
        End If

        If aYearON = "Y" Then
            chkYEAR.Checked = True
        Else
            chkYEAR.Checked = False
        End If
        ' Setting Text replaces the first-year selection made by PopulateYear with the saved year
        ' string.
        ComboBox1.Text = aYear

        If aCOABDISON = "Y" Then
            chkCOABDIS.Checked = True
            GroupBox2.Enabled = True
        Else
            chkCOABDIS.Checked = False
            GroupBox2.Enabled = False
        End If

        txtCO.Text = aCO
        If aCOON = "Y" Then
            chkDCO.Checked = True
        Else
            chkDCO.Checked = False
        End If

        txtAB.Text = aAB
        If aABON = "Y" Then
            chkDAB.Checked = True
        Else
            chkDAB.Checked = False
        End If


        txtDIS.Text = aDIS
        If aDISON = "Y" Then
            chkDDIS.Checked = True
        Else
            chkDDIS.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Reverses PopulateFilterWindow: each checkbox becomes "Y" or "N", and each text box is copied
    ''' unchanged.
    ''' </summary>
    Public Sub AssignVariables()
        If chkFilter.Checked Then
            aFilterON = "Y"
        Else
            aFilterON = "N"
        End If

        If chkYEAR.Checked Then
            aYearON = "Y"
        Else
            aYearON = "N"
        End If
        ' The combo box text is taken as shown, even if it is not one of the listed years.
        aYear = ComboBox1.Text

        If chkCOABDIS.Checked Then
            aCOABDISON = "Y"
        Else
            aCOABDISON = "N"
        End If

        aCO = txtCO.Text
        If chkDCO.Checked Then
            aCOON = "Y"
        Else
            aCOON = "N"
        End If

        aAB = txtAB.Text
        If chkDAB.Checked Then
            aABON = "Y"
        Else
            aABON = "N"
        End If

        aDIS = txtDIS.Text
        If chkDDIS.Checked Then
            aDISON = "Y"
        Else
            aDISON = "N"
        End If
     
    End Sub

    ''' <summary>
    ''' Keeps GroupBox1 usable only while the main filter is checked, matching the state set on
    ''' load.
    ''' </summary>
    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked = True Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The shared variables are updated before WriteProjectHRP and the explorer calls run.
        AssignVariables()
        WriteProjectHRP()
        ' A non-empty explorer search box reruns that search; otherwise all records are loaded.
        If AAreawideExplorer.ToolStripTextBox1.Text <> "" Then
            AAreawideExplorer.SearchDatabase()
        Else
            AAreawideExplorer.GetAllRecords()
        End If
        AAreawideExplorer.FilterStatus()
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ASelectCOABDIS As SelectForm
        ASelectCOABDIS = New SelectForm
        ASelectCOABDIS.FormSettings(SelectForm.TrgtCntrl.AreawideFilterCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        ASelectCOABDIS.ShowDialog()
    End Sub

    ''' <summary>
    ''' Enables GroupBox2 only while the COABDIS option is checked, matching the state set on load.
    ''' </summary>
    Private Sub chkCOABDIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCOABDIS.CheckedChanged
        If Me.chkCOABDIS.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If
    End Sub
End Class
