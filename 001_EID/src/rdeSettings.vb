Imports System.Data.OleDb

Public Class rdeSettings
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing the three code boxes fires their TextChanged handlers, which also blank the
    ''' matching display boxes. Unchecking CheckBox1 disables the group controls through
    ''' CheckedChanged.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.CheckBox1.Checked = False
        Me.ComboBox2.Text = ""
        Me.txtCO.Text = ""
        Me.txtAB.Text = ""
        Me.txtDIS.Text = ""


    End Sub


    Private Sub txtAB_TextChanged(sender As Object, e As EventArgs) Handles txtAB.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtCO_TextChanged(sender As Object, e As EventArgs) Handles txtCO.TextChanged
        updateCOABDIS()
    End Sub

    Private Sub txtDIS_TextChanged(sender As Object, e As EventArgs) Handles txtDIS.TextChanged
        updateCOABDIS()
    End Sub
    ''' <summary>
    ''' Each code box feeds its own display box. Non-empty text is passed to its lookup function.
    ''' Empty text just clears the display, so no lookup runs on blank input.
    ''' </summary>
    Sub updateCOABDIS()
        If Me.txtCO.Text <> "" Then
            Me.TextBox1.Text = GetCON(Me.txtCO.Text)
        Else
            Me.TextBox1.Text = ""
        End If

        If Me.txtAB.Text <> "" Then
            Me.TextBox2.Text = GetABN(Me.txtAB.Text)
        Else
            Me.TextBox2.Text = ""
        End If


        If Me.txtDIS.Text <> "" Then
            Me.TextBox3.Text = GetDISN(Me.txtDIS.Text)
        Else
            Me.TextBox3.Text = ""
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frm As New SelectForm
        frm.FormSettings(SelectForm.TrgtCntrl.rdeSettingsCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        ' The dialog is shown modally, so this handler waits until it closes.
        frm.ShowDialog()
    End Sub
    Private Sub rdeSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Publishes this instance through the shared RSettings variable before loading, so code
        ' reading that variable can reach the open form.
        RSettings = Me
        ' The order matters. PopulateGroup selects index 0, which sets the combo text to the first
        ' group. LoadForm then overwrites that text with the saved group.
        PopulateGroup()
        LoadForm()
    End Sub
    Sub PopulateGroup()
        Dim reader As OleDbDataReader = Nothing
        Dim conn As OleDbConnection = Nothing
        Try


            conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As OleDbCommand = New OleDbCommand()
            ' GROUP BY yields each distinct RECGROUP once, so the combo gets no duplicate entries.
            command.CommandText = "SELECT RECGROUP FROM RECEP GROUP BY RECGROUP"
            command.Connection = conn
            command.Connection.Open()

            Me.ComboBox2.Items.Clear()

            reader = command.ExecuteReader()
            While reader.Read()
                Me.ComboBox2.Items.Add(reader("RECGROUP").ToString)
            End While
            ' On an empty table nothing is selected and the combo stays blank.
            If Me.ComboBox2.Items.Count > 0 Then Me.ComboBox2.SelectedIndex = 0
            reader.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on both success and failure, so the reader and connection are released even
            ' when the query throws.
            If reader IsNot Nothing Then reader.Close()
            If conn IsNot Nothing Then conn.Dispose()
        End Try
    End Sub
    Sub LoadForm()

        ' The flag is stored as "Y" or "N". Any value other than "Y" leaves the box unchecked.
        If rdeEnabledDV = "Y" Then
            Me.CheckBox1.Checked = True
        Else
            Me.CheckBox1.Checked = False
        End If
        Me.ComboBox2.Text = rdeDVGroup
        Me.txtCO.Text = rdeDVCO
        Me.txtAB.Text = rdeDVAB
        Me.txtDIS.Text = rdeDVDIS
        ' Assigning unchanged text raises no TextChanged, so this explicit call keeps the display
        ' boxes current either way.
        updateCOABDIS()

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If Me.CheckBox1.Checked = True Then
            Me.Label3.Enabled = True
            Me.ComboBox2.Enabled = True
            Me.GroupBox3.Enabled = True
        Else
            Me.Label3.Enabled = False
            Me.ComboBox2.Enabled = False
            Me.GroupBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Controls are copied to the shared variables before WriteProjectHRP runs. Button5 closes
    ''' without doing either.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        AssignVariables()
        WriteProjectHRP()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reverse of LoadForm: the checkbox becomes "Y"/"N" and the texts are stored unchanged.
    ''' </summary>
    Sub AssignVariables()
        If Me.CheckBox1.Checked Then

            rdeEnabledDV = "Y"
        Else
            rdeEnabledDV = "N"

        End If

        rdeDVGroup = Me.ComboBox2.Text
        rdeDVCO = Me.txtCO.Text
        rdeDVAB = Me.txtAB.Text
        rdeDVDIS = Me.txtDIS.Text
    End Sub

   
End Class
