' Collects a device number and a new process ID for the current facility key, checks them and
' hands the pair to a process form. The shared key fields must be filled through SetAlphaRecord
' before the form loads, because Load calls PopulateDevice and both queries build their filters
' from those fields. Picking a device in ComboBox1 looks up its name for TextBox2. On OK, the
' entry is checked for blanks, a numeric ID and an existing process with the same key. SetForm
' then decides which process form receives the new DEV and PROID.
Imports System.Data.OleDb

Public Class fdeNewProcessRecord
    ''' <summary>
    ''' Shared fields, so every instance and any caller see the same key values as the last
    ''' SetAlphaRecord call.
    ''' </summary>
    Public Shared FACID, CO, AB, DIS, YEAR As String
    ''' <summary>
    ''' True sends the new record to the already open process form in GlobalForms, and False opens a
    ''' new one; an unset flag means False.
    ''' </summary>
    Private sType As Boolean
    Public Sub SetAlphaRecord(ByVal dFACID As String, dCO As String, dAB As String, dDIS As String, dYEAR As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
    End Sub
    Public Sub SetForm(ByVal itype As Boolean)
        sType = itype
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Check for nulls in the fields.
        If TextBox1.Text = "" Or ComboBox1.Text = "" Then
            MsgBox("One or more of the fields are blank.  All fields should be completed", 64, "Missing Parameters")
            Exit Sub
        End If

        'Check if value is numeric
        If Not IsNumeric(TextBox1.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            Exit Sub
        End If

        ' Runs only after the blank and numeric checks, so the existence query always gets a
        ' numeric process ID.
        If fdeAddFormPanels.CheckIfProcessExists(ComboBox1.Text, TextBox1.Text, FACID, CO, AB, DIS, YEAR) = True Then
            'Duplicate value confirmed; do not store records
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", 48 + 0, "Duplicate Primary Keys")
            Exit Sub
        End If

        ' The shared form is reused and only switched into new-record mode, while the other path
        ' passes the full key along with the DEV and PROID.
        If sType = True Then
            GlobalForms.FDEFacProcessSub.SetNewRecord(True)
            GlobalForms.FDEFacProcessSub.SetNewDEVPROID(ComboBox1.Text, TextBox1.Text)
            GlobalForms.FDEFacProcessSub.NewRecord()
        Else
            Dim forms As New fdeProcessSub
            forms.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, ComboBox1.Text, TextBox1.Text)
            forms.SetNewRecord(True)
            forms.SetNewDEVPROID(ComboBox1.Text, TextBox1.Text)   'Pass the DEV and PROID value to the form and sets the text fields on the form.  Also sets this new record flag to true
            ' Modal, so Me.Close below runs only after the new process form has been closed.
            forms.ShowDialog()
        End If
        Me.Close()
    End Sub

    Private Sub fdeNewProcessRecord_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Public Sub PopulateDevice()
        Dim ECnn As OleDbConnection = Nothing
        Try
            ECnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim ECmd As OleDbCommand = New OleDbCommand
            ' FACID, CO and YEAR are joined straight into the text, while AB and DIS are bound to
            ' the two ? markers by position, so the two AddWithValue calls must stay in this
            ' order. GROUP BY gives one combo entry per distinct DEV.
            ECmd.CommandText = "SELECT DEV FROM DEVICE WHERE FACID=" & FACID & " AND CO=" & CO & " AND AB=? AND DIS=? AND YEAR=" & YEAR & " GROUP BY DEV"
            ECmd.Parameters.AddWithValue("@AB", "" & AB)
            ECmd.Parameters.AddWithValue("@DIS", "" & DIS)
            ECmd.Connection = ECnn
            ECmd.Connection.Open()
            ComboBox1.Items.Clear()
            Dim ed1 As OleDbDataReader = ECmd.ExecuteReader
            'Data Record Display
            Do While ed1.Read
                ComboBox1.Items.Add(ed1.Item("DEV").ToString())
            Loop
            ed1.Close()
            ' Selecting the first item raises SelectedIndexChanged, which fills TextBox2 with that
            ' device's name.
            ComboBox1.SelectedIndex = 0
        Catch ex As Exception
        Finally
            If ECnn IsNot Nothing Then ECnn.Close()
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "" Then
            TextBox2.Text = GetDEVICEN(ComboBox1.Text)
        End If
    End Sub

    Public Function GetDEVICEN(DEV As String) As String
        'Returns the Device Name

        If DEV <> "" Then
            Dim ECnn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim ECmd As OleDbCommand = New OleDbCommand
            Dim sSQL As String
            ' Same filter as PopulateDevice, narrowed by the DEV text, which is appended unquoted
            ' as a number.
            sSQL = "SELECT DEVNM FROM DEVICE WHERE FACID=" & FACID & " AND CO=" & CO & " AND AB=? AND DIS=? AND YEAR=" & YEAR & " AND DEV=" & DEV
            ECmd.CommandText = sSQL
            ECmd.Parameters.AddWithValue("@AB", "" & AB)
            ECmd.Parameters.AddWithValue("@DIS", "" & DIS)
            ECmd.Connection = ECnn
            ECmd.Connection.Open()
            Try
                Dim ScalarResult As Object = ECmd.ExecuteScalar
                Dim GetResult As String = If(IsDBNull(ScalarResult), "", CStr(ScalarResult))
                Return GetResult
            Finally
                ECnn.Close()
            End Try
        Else
            Return ""
        End If
    End Function

    Private Sub fdeNewProcessRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registers this instance in GlobalForms before the device list is loaded.
        GlobalForms.FDEFacNewProcess = Me
        PopulateDevice()
    End Sub

    Private Sub TextBox1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        If TextBox1.Text <> "" Then
            ' Val turns "0" into 0, so zero is rejected along with text such as "abc", while "5"
            ' passes. Cancel keeps the focus in the box until it is fixed.
            If Not IsNumeric(TextBox1.Text) Or Val(TextBox1.Text) = 0 Then
                MessageBox.Show("This field only accepts numeric values (1-99).", "Input Error")
                TextBox1.SelectionStart = 0
                TextBox1.SelectionLength = TextBox1.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
End Class
