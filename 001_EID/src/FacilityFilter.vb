' Lets the user view and change the facility filter settings kept in GlobalVariables. On load the
' form registers itself in GlobalForms, fills the year list from the FACILITY table and then
' copies the stored flags into its controls. Applying copies the controls back into
' GlobalVariables, calls Project.WriteProjectHRP and refreshes the facility explorer before
' closing. The CheckedChanged handlers keep each dependent group box enabled only while its
' checkbox is ticked.
Imports System.Data.OleDb

Public Class FacilityFilter

    Private Sub FacilityFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stored so that code elsewhere can reach this open form through GlobalForms.
        GlobalForms.FFacilityFilter = Me
        ' PopulateYear must run before PopulateFilterWindow, because its SelectedIndex = 0 would
        ' otherwise replace the saved year that PopulateFilterWindow puts into ComboBox1.Text.
        PopulateYear()
        PopulateFilterWindow()
    End Sub
    Public Sub PopulateYear()
        Dim SearchConn As New OleDb.OleDbConnection
        Dim CurRec As OleDb.OleDbDataReader = Nothing
        Try

            Dim strConnection As String
            Dim strSQL As String
            Dim SearchCmd As New OleDb.OleDbCommand

            strConnection = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                    "Data Source=" + GlobalVariables.CDatabase & ""

            ' GROUP BY returns each YEAR once, and rows with FACID 0 are left out of the list.
            strSQL = "SELECT YEAR FROM FACILITY WHERE FACID <> 0 GROUP BY YEAR"
            SearchConn.ConnectionString = strConnection

            SearchCmd.CommandText = strSQL
            SearchCmd.Connection = SearchConn

            SearchCmd.Connection.Open()

            ComboBox1.Items.Clear()

            CurRec = SearchCmd.ExecuteReader

            Do While CurRec.Read = True

                ComboBox1.Items.Add(CurRec.Item("YEAR").ToString)

            Loop
            ' When the query returns no rows, this assignment raises an exception that the Catch
            ' below handles, so the list stays empty. The Finally block still closes the reader
            ' and disposes the connection.
            ComboBox1.SelectedIndex = 0

            CurRec.Close()

        Catch ex As Exception

        Finally
            If CurRec IsNot Nothing Then CurRec.Close()
            SearchConn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Each flag is a "Y"/"N" string, and any value other than "Y" leaves its checkbox unticked.
    ''' The text boxes are filled whatever state their checkbox is in.
    ''' </summary>
    Public Sub PopulateFilterWindow()
        'Check to see if filter is on
        If GlobalVariables.fFilterON = "Y" Then
            chkFilter.Checked = True
            GroupBox1.Enabled = True
        Else
            chkFilter.Checked = False
            GroupBox1.Enabled = False
        End If

        'Check to see if filter by reporting year is on
        If GlobalVariables.fYearON = "Y" Then
            chkYEAR.Checked = True
        Else
            chkYEAR.Checked = False
        End If
        ' Setting Text here shows the stored year even when the list is empty.
        ComboBox1.Text = GlobalVariables.fYear

        If GlobalVariables.fCEIDARSON = "Y" Then
            Me.chkCEIDARS.Checked = True
            Me.GroupBox3.Enabled = True
        Else
            Me.chkCEIDARS.Checked = False
            Me.GroupBox3.Enabled = False
        End If

        ' Only -1 selects RadioButton1, and any other stored value selects RadioButton2.
        If GlobalVariables.fCEIDARSOPT = -1 Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If

        'Check to see if the COABDIS filter is on
        If GlobalVariables.fCOABDISON = "Y" Then
            chkCOABDIS.Checked = True
            GroupBox2.Enabled = True
        Else
            chkCOABDIS.Checked = False
            GroupBox2.Enabled = False
        End If

        'Check to see if CO filter is on
        txtCO.Text = GlobalVariables.fCO
        If GlobalVariables.fCOON = "Y" Then
            chkDCO.Checked = True
        Else
            chkDCO.Checked = False
        End If

        'Check to see if AB filter is on
        txtAB.Text = GlobalVariables.fAB
        If GlobalVariables.fABON = "Y" Then
            chkDAB.Checked = True
        Else
            chkDAB.Checked = False
        End If

        'Check to see if DIS filter is on
        txtDIS.Text = GlobalVariables.fDIS
        If GlobalVariables.fDISON = "Y" Then
            chkDDIS.Checked = True
        Else
            chkDDIS.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Reverses PopulateFilterWindow, turning each checkbox into "Y" or "N". The text values are
    ''' saved even when their checkbox is off, so they are still there the next time the form opens.
    ''' </summary>
    Public Sub AssignVariables()
        If chkFilter.Checked = True Then
            GlobalVariables.fFilterON = "Y"
        Else
            GlobalVariables.fFilterON = "N"
        End If

        If chkYEAR.Checked = True Then
            GlobalVariables.fYearON = "Y"
        Else
            GlobalVariables.fYearON = "N"
        End If
        GlobalVariables.fYear = ComboBox1.Text

        If Me.chkCEIDARS.Checked = True Then
            GlobalVariables.fCEIDARSON = "Y"
        Else
            GlobalVariables.fCEIDARSON = "N"
        End If

        If Me.RadioButton1.Checked = True Then
            ' -1 and 0 are the integer values Visual Basic uses for True and False.
            GlobalVariables.fCEIDARSOPT = -1
        Else
            GlobalVariables.fCEIDARSOPT = 0
        End If

        If chkCOABDIS.Checked = True Then
            GlobalVariables.fCOABDISON = "Y"
        Else
            GlobalVariables.fCOABDISON = "N"
        End If

        GlobalVariables.fCO = txtCO.Text
        If chkDCO.Checked = True Then
            GlobalVariables.fCOON = "Y"
        Else
            GlobalVariables.fCOON = "N"
        End If

        GlobalVariables.fAB = txtAB.Text
        If chkDAB.Checked = True Then
            GlobalVariables.fABON = "Y"
        Else
            GlobalVariables.fABON = "N"
        End If

        GlobalVariables.fDIS = txtDIS.Text
        If chkDDIS.Checked = True Then
            GlobalVariables.fDISON = "Y"
        Else
            GlobalVariables.fDISON = "N"
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The globals must be updated before the explorer reloads, because the reload below runs
        ' after them.
        AssignVariables()

        Project.WriteProjectHRP()

        ' When the explorer's search box has text, the search is run again so that the new filter
        ' applies to those results; otherwise every record is reloaded.
        If GlobalForms.FFacilityExplorer.ToolStripTextBox1.Text <> "" Then
            GlobalForms.FFacilityExplorer.SearchDatabase()
        Else
            GlobalForms.FFacilityExplorer.GetAllRecords()
        End If

        GlobalForms.FFacilityExplorer.FilterStatus()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Matches the enabling rule in PopulateFilterWindow, so the group box follows the checkbox
    ''' while the user edits.
    ''' </summary>
    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked = True Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub

    Private Sub chkCOABDIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCOABDIS.CheckedChanged
        If chkCOABDIS.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim SelectForm As New SelectForm

        'This form will send the selected COABDIS back to this filter window
        SelectForm.FormSettings(SelectForm.TrgtCntrl.FacilityFilterCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)

        SelectForm.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        SelectForm.Dispose()

    End Sub

    ''' <summary>
    ''' Although named CheckBox1, this handler is wired to chkCEIDARS and enables GroupBox3, which
    ''' holds the CEIDARS option buttons.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCEIDARS.CheckedChanged

        If chkCEIDARS.Checked = True Then
            Me.GroupBox3.Enabled = True
        Else
            Me.GroupBox3.Enabled = False
        End If

    End Sub
End Class
