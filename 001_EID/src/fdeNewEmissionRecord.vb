' A dialog that adds an emission record: the caller supplies the facility keys and pollutant type,
' the user picks a device, a process and a pollutant ID, and the record is handed to an emissions
' sub-form. Load fills the device list from the DEVICE table. Picking a device fills the process
' list, and picking a process shows its description. When OK passes its checks, the keys go either
' to the emissions sub-form already open in GlobalForms or to a new modal one, depending on the
' flag set by SetPolFormType. SetAlphaRecord and SetPolFormType must run before the form loads,
' since every query and branch reads the values they store.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class fdeNewEmissionRecord

    ''' <summary>
    ''' These key fields are Shared, so they belong to the class, not to one dialog, and the last
    ''' SetAlphaRecord call wins for every instance.
    ''' </summary>
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    Public Shared DEV As String
    Public Shared PROID As String
    Public Shared POL As String

    ''' <summary>
    ''' Holds "C", "T" or "U". Every Select Case here ignores any other value, so with another value
    ''' no lookup, picker setup or hand-off happens.
    ''' </summary>
    Private PolType As String
    ''' <summary>
    ''' True hands the new record to the emissions sub-form already held in GlobalForms; False opens
    ''' a fresh fdeEmissionsSub dialog.
    ''' </summary>
    Private sType As Boolean

    ''' <summary>
    ''' Sets the facility key values that the device and process queries filter on.
    ''' </summary>
    Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, _
                      ByVal dDEV As String, ByVal dPROID As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        DEV = dDEV
        PROID = dPROID
    End Sub

    Sub SetPolFormType(ByVal dPolType As String, ByVal FormType As Boolean)
        PolType = dPolType
        sType = FormType
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim g As New SelectForm
        ' Only C, T and U configure the picker, so any other type shows it unconfigured.
        Select Case PolType
            Case "C"
                g.FormSettings(SelectForm.TrgtCntrl.fdeNewEmissionRecord, SelectForm.FormTyp.PollutantCriteria, "Add Pollutant", "Select Pollutant", False, True)
            Case "T"
                g.FormSettings(SelectForm.TrgtCntrl.fdeNewEmissionRecord, SelectForm.FormTyp.PollutantToxics, "Add Pollutant", "Select Pollutant", False, True)
            Case "U"
                g.FormSettings(SelectForm.TrgtCntrl.fdeNewEmissionRecord, SelectForm.FormTyp.PollutantUser, "Add Pollutant", "Select Pollutant", False, True)
        End Select
        g.ShowDialog()
    End Sub

    Private Sub fdeNewEmissionRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form registers itself globally before filling the device list.
        GlobalForms.FDEFacNewEmissionRecord = Me
        PopulateDeviceCombo()
    End Sub

    Public Sub PopulateDeviceCombo()
        Try
            ' OLE DB parameters bind by position, not by name, so the order of the AddWithValue
            ' calls must match the order of the ? markers.
            Dim Cn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim Cm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
            Dim Dr As System.Data.OleDb.OleDbDataReader
            ' GROUP BY DEV returns each device once, even if it appears in several DEVICE rows.
            Cm.CommandText = "SELECT DEV FROM DEVICE WHERE FACID=? AND CO=? AND AB=?" & _
                             " AND DIS=? AND YEAR=? GROUP BY DEV"
            Cm.Parameters.AddWithValue("FACID", FACID)
            Cm.Parameters.AddWithValue("CO", CO)
            Cm.Parameters.AddWithValue("AB", AB)
            Cm.Parameters.AddWithValue("DIS", DIS)
            Cm.Parameters.AddWithValue("YEAR", YEAR)
            Cm.Connection = Cn
            Cm.Connection.Open()
            ComboBox1.Items.Clear()
            Dr = Cm.ExecuteReader
            Do While Dr.Read
                ComboBox1.Items.Add(Dr.Item("DEV").ToString)
            Loop
            ' Selecting index 0 raises SelectedIndexChanged, which fills the process list. When no
            ' device matches, this line throws, and the empty Catch leaves the list empty.
            ComboBox1.SelectedIndex = 0
            Dr.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each keystroke looks up the pollutant name for the ID in the table matching PolType. OK
    ''' later rejects the name "UNKNOWN POLLUTANT".
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Select Case PolType
            Case "C"
                TextBox2.Text = fdeAddFormPanels.GetPollutantNameCriteria(TextBox1.Text)

            Case "T"
                TextBox2.Text = fdeAddFormPanels.GetPollutantNameToxics(TextBox1.Text)

            Case "U"
                TextBox2.Text = fdeAddFormPanels.GetPollutantNameUD(TextBox1.Text)
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Uses Or, not OrElse, so both tests always run; the result is the same either way.
        If TextBox1.Text = "" Or TextBox2.Text = "UNKNOWN POLLUTANT" Then
            MsgBox("The pollutant ID is invalid.  Please enter a valid pollutant ID.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Invalid Pollutant ID")
            Exit Sub
        End If
        ' The process list starts with a blank entry, so this test fails until the user picks an
        ' actual process.
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
            MsgBox("The pollutant must be tied to a device and process.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Missing Information")
            Exit Sub
        End If

        ' Checks device, process, pollutant and the five facility keys together against the
        ' records that already exist, before any form is opened.
        If fdeAddFormPanels.CheckIfEMSExists(ComboBox1.Text, ComboBox2.Text, TextBox1.Text, FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Duplicate Primary Keys")
            Exit Sub
        End If

        Dim g As fdeEmissionsSub
        Select Case PolType
            Case "C"
                ' Reuse path: the existing sub-form gets the new-record flag, the type and the
                ' three new keys, and NewRecord runs only after they are set.
                If sType Then
                    GlobalForms.FDEFacEmissionSub.SetNewRecord(True)
                    GlobalForms.FDEFacEmissionSub.SetPolType("C")
                    GlobalForms.FDEFacEmissionSub.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    GlobalForms.FDEFacEmissionSub.NewRecord()
                Else
                    ' New path: the facility keys are passed in along with the same new-record
                    ' settings, and ShowDialog blocks until that form closes.
                    g = New fdeEmissionsSub
                    g.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    g.SetNewRecord(True)
                    g.SetPolType("C")
                    g.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)

                    g.ShowDialog()
                End If
            Case "T"
                If sType Then
                    GlobalForms.FDEFacEmissionSub.SetNewRecord(True)
                    GlobalForms.FDEFacEmissionSub.SetPolType("T")
                    GlobalForms.FDEFacEmissionSub.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    GlobalForms.FDEFacEmissionSub.NewRecord()
                Else
                    g = New fdeEmissionsSub
                    g.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    g.SetNewRecord(True)
                    g.SetPolType("T")
                    g.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)

                    g.ShowDialog()
                End If
            Case "U"
                If sType Then
                    GlobalForms.FDEFacEmissionSub.SetNewRecord(True)
                    GlobalForms.FDEFacEmissionSub.SetPolType("U")
                    GlobalForms.FDEFacEmissionSub.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    GlobalForms.FDEFacEmissionSub.NewRecord()
                Else
                    g = New fdeEmissionsSub
                    g.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, ComboBox1.Text, ComboBox2.Text, TextBox1.Text)
                    g.SetNewRecord(True)
                    g.SetPolType("U")
                    g.SetNewDEVPROIDPOL(ComboBox1.Text, ComboBox2.Text, TextBox1.Text)

                    g.ShowDialog()
                End If
        End Select
        ' The dialog closes after either path, and does so only after a modal sub-form has been
        ' dismissed.
        Me.Close()
    End Sub

    Private Sub fdeNewEmissionRecord_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        ' An empty box passes, so focus can leave it. Button1 then rejects the empty ID.
        If (TextBox1.Text = "") Then Exit Sub
        If Not IsNumeric(TextBox1.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = TextBox1.Text.Length
            ' Cancelling keeps focus in the box; input such as "12a" gets this message and the
            ' whole entry is selected for retyping.
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged


        ' Shows the device name from GetDevName, which takes the year first and the device last.
        If ComboBox1.Text <> "" Then
            devName.Text = GetDevName(YEAR, CO, AB, DIS, FACID, ComboBox1.Text)
        End If


        ' With no selected device, the process list and description are cleared so no stale
        ' process stays tied to an earlier device.
        If (ComboBox1.SelectedIndex <> -1) Then
            PopulateProcessCombo()
        Else
            ComboBox2.Items.Clear()
            ComboBox2.Text = ""
            processDesc.Text = ""
        End If
    End Sub

    Public Sub PopulateProcessCombo()
        Try
            Dim Cn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim Cm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
            Dim Dr As System.Data.OleDb.OleDbDataReader
            ' Lists each process of the chosen device once, under the same facility keys as the
            ' device query.
            Cm.CommandText = "SELECT PROID FROM PROCESS WHERE FACID=? AND CO=? AND AB=?" & _
                             " AND DIS=? AND YEAR=? AND DEV = ? GROUP BY PROID"
            Cm.Parameters.AddWithValue("FACID", FACID)
            Cm.Parameters.AddWithValue("CO", CO)
            Cm.Parameters.AddWithValue("AB", AB)
            Cm.Parameters.AddWithValue("DIS", DIS)
            Cm.Parameters.AddWithValue("YEAR", YEAR)
            Cm.Parameters.AddWithValue("DEV", ComboBox1.Text)
            Cm.Connection = Cn
            Cm.Connection.Open()
            ComboBox2.Items.Clear()
            ' The blank first entry leaves no process chosen until the user picks one.
            ComboBox2.Items.Add("")
            Dr = Cm.ExecuteReader
            Do While Dr.Read
                ComboBox2.Items.Add(Dr.Item("PROID").ToString)
            Loop
            ' Selecting the blank entry raises ComboBox2's change event, which skips the
            ' description lookup because the text is empty.
            ComboBox2.SelectedIndex = 0
            Dr.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox2.Text <> "" Then
            processDesc.Text = GetPRDESC(ComboBox2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns the description for one process of the current device; an empty PROID returns ""
    ''' without a query.
    ''' </summary>
    Public Function GetPRDESC(PROID As String) As String
        If PROID = "" Then Return ""
        Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim Cm As New OleDbCommand
        Dim strSQL As String = "SELECT PRDESC FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID =?"
        Cm.CommandText = strSQL
        Cm.Parameters.AddWithValue("FACID", FACID)
        Cm.Parameters.AddWithValue("CO", CO)
        Cm.Parameters.AddWithValue("AB", AB)
        Cm.Parameters.AddWithValue("DIS", DIS)
        Cm.Parameters.AddWithValue("YEAR", YEAR)
        Cm.Parameters.AddWithValue("DEV", ComboBox1.Text)
        Cm.Parameters.AddWithValue("PROID", PROID)
        Cm.Connection = Cn
        Cm.Connection.Open()
        ' Concatenating with "" turns a missing row (Nothing) into an empty string.
        Dim devName As String = Cm.ExecuteScalar & ""
        Cn.Close()
        Return devName
    End Function
End Class
