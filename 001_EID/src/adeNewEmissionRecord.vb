''' <summary>
''' Adds one pollutant row to the current area record's emission list. On load, the form registers
''' itself in GlobalForms and shows the name for the pollutant ID in TextBox1. It refreshes that
''' name on each edit; Button3 opens the pollutant selection list. Button1 rejects an empty or
''' unknown ID, or one already stored in EMISSION under the same AreaDataEntry keys. Otherwise it
''' appends the row to adeEmissionAll.SourceEMISSION and closes the dialog.
''' </summary>
Public Class adeNewEmissionRecord


    Private Sub adeNewEmissionRecord_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Keeping the name current lets Button1 judge the ID by this lookup alone.
        TextBox2.Text = fdeAddFormPanels.GetPollutantName(TextBox1.Text)

    End Sub

    Private Sub adeNewEmissionRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GlobalForms.ADENewEmission = Me
        ' Validation is skipped for the Cancel button so that non-numeric text in TextBox1 cannot
        ' stop the dialog from closing.
        Button2.CausesValidation = False
        TextBox2.Text = fdeAddFormPanels.GetPollutantName(TextBox1.Text)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The ID is judged by the name lookup, so any ID whose lookup returns "UNKNOWN POLLUTANT"
        ' is refused.
        If TextBox1.Text = "" Or TextBox2.Text = "UNKNOWN POLLUTANT" Then
            MsgBox("The pollutant ID is invalid.  Please enter a valid pollutant ID.", MsgBoxStyle.Information, "Invalid Pollutant ID")
            Exit Sub
        End If


        ' The check queries the stored table only, using the same key values that the new row
        ' receives below.
        If CheckIfEmsExists(TextBox1.Text) = True Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Exit Sub
        End If

        Dim dv As DataRowView

        dv = adeEmissionAll.SourceEMISSION.AddNew
        ' Items are set by column position, so their order must follow the column order of the
        ' SourceEMISSION data.
        dv.Item(0) = AreaDataEntry.CO
        dv.Item(1) = 0
        dv.Item(2) = AreaDataEntry.AB
        dv.Item(3) = AreaDataEntry.DIS
        dv.Item(4) = 0
        dv.Item(5) = AreaDataEntry.PROID
        dv.Item(6) = TextBox1.Text
        dv.Item(7) = AreaDataEntry.YEAR

        ' MoveLast makes the new row the current one in the emission list.
        adeEmissionAll.SourceEMISSION.MoveLast()
        Me.Close()
    End Sub
    Function CheckIfEmsExists(ByVal POL As String) As Boolean
        Dim con As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand

        con = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        cmd = New OleDb.OleDbCommand

        ' OleDb parameters bind by position, so the AddWithValue calls below must keep the order
        ' of the ? marks.
        cmd.CommandText = "SELECT * FROM EMISSION WHERE FACID=0 AND CO=? AND AB=? AND DIS=? AND YEAR=? AND PROID=? AND DEV=0 AND POL=?"
        cmd.Parameters.AddWithValue("?", AreaDataEntry.CO)
        cmd.Parameters.AddWithValue("?", AreaDataEntry.AB)
        cmd.Parameters.AddWithValue("?", AreaDataEntry.DIS)
        cmd.Parameters.AddWithValue("?", AreaDataEntry.YEAR)
        cmd.Parameters.AddWithValue("?", AreaDataEntry.PROID)
        cmd.Parameters.AddWithValue("?", POL)
        cmd.Connection = con
        cmd.Connection.Open()

        Dim Edr As OleDb.OleDbDataReader
        Edr = cmd.ExecuteReader

        ' Only the existence of a match matters, so no row is read.
        If Edr.HasRows = True Then
            cmd.Connection.Close()
            con.Close()
            Return True
        Else
            cmd.Connection.Close()
            con.Close()
            Return False
        End If

    End Function
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim SPF As New SelectForm

        SPF.FormSettings(SelectForm.TrgtCntrl.adeNewEmissionPol, SelectForm.FormTyp.PollutantList, "Add Pollutant", "Select Pollutant", False, True)

        SPF.ShowDialog()
    End Sub

    Private Sub TextBox1_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        ' An empty ID passes here, and Button1 refuses it later.
        If TextBox1.Text = "" Then Exit Sub

        If IsNumeric(TextBox1.Text) = False Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = TextBox1.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If

    End Sub
End Class
