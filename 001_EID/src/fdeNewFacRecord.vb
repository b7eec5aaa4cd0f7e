''' <summary>
''' Dialog that adds one facility row to FacDataEntry.SourceFAC after checking that the fields are
''' filled and that the key is not already used, then saves it.
''' </summary>
Public Class fdeNewFacRecord
    ''' <summary>
    ''' Set only after a row has been added and saved. FormClosing reads it to tell a finished add
    ''' from a cancel or a close by the window's close box.
    ''' </summary>
    Dim okclose As Boolean = False

    Private Sub fdeNewFacRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers this instance as GlobalForms.FDENewRecord as soon as it loads, so code that
        ' holds only the shared reference reaches this dialog.
        GlobalForms.FDENewRecord = Me
        PopulateYear()
        ' Runs after PopulateYear so the default year replaces the first listed year.
        If fdeEnabledDV = "Y" Then
            LoadDefaults()
        End If
    End Sub

    Private Sub fdeNewFacRecord_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing without adding a row while a new record is being started also closes the data
        ' entry form, which has no record to show.
        If FacDataEntry.NewRecordStart And okclose = False Then
            FDEFacDataEntry.Close()
        End If
    End Sub

    Sub PopulateYear()
        Using Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            ' Each distinct year of FACILITY, leaving out rows whose FACID is 0, becomes one combo
            ' item, in the order the GROUP BY returns them.
            Dim Cmd As New OleDb.OleDbCommand("SELECT YEAR FROM FACILITY WHERE FACID <> 0 GROUP BY YEAR", Conn)
            Conn.Open()
            Dim Reader As OleDb.OleDbDataReader = Cmd.ExecuteReader()
            While Reader.Read()
                ComboBox1.Items.Add(Reader("YEAR").ToString)
            End While
        End Using
        ' With no years in the table the box stays empty and unselected. The user can still type a
        ' year, which Button1 checks for being numeric.
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    Sub LoadDefaults()
        ' Setting Text rather than SelectedIndex lets a default year that is not among the listed
        ' years still stand.
        ComboBox1.Text = fdeDVYEAR
        txtCO.Text = fdeDVCO
        txtAB.Text = fdeDVAB
        txtDIS.Text = fdeDVDIS
    End Sub

    Private Sub txtCOABDIS_TextChanged(sender As Object, e As EventArgs) Handles txtCO.TextChanged, txtAB.TextChanged, txtDIS.TextChanged
        ' All three name boxes are refreshed when any of the three code boxes changes. The county
        ' name is looked up only for numeric text, because it goes through CInt first, while air
        ' basin and district are looked up whenever they are not blank.
        TextBox1.Text = If(IsNumeric(txtCO.Text), GetCON(CInt(txtCO.Text)), "")
        TextBox2.Text = If(txtAB.Text <> "", GetABN(txtAB.Text), "")
        TextBox3.Text = If(txtDIS.Text <> "", GetDISN(txtDIS.Text), "")
    End Sub

    Private Sub txtFSIC_TextChanged(sender As Object, e As EventArgs) Handles txtFSIC.TextChanged
        TextBox4.Text = If(txtFSIC.Text <> "", GetSICN(txtFSIC.Text), "")
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim msF As New SelectForm
        ' Nothing is read back here after ShowDialog. The picker is only given this dialog's
        ' COABDIS target through FormSettings.
        msF.FormSettings(SelectForm.TrgtCntrl.fdeNewFacRecordCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        msF.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim msF As New SelectForm
        msF.FormSettings(SelectForm.TrgtCntrl.fdeNewFacRecordFSIC, SelectForm.FormTyp.SIC, "Select SIC", "Select SIC", False, True)
        msF.ShowDialog()
    End Sub

    Private Sub btnID_Click(sender As Object, e As EventArgs) Handles btnID.Click
        ' The ID lookup is scoped to one county, air basin, district and year, so all four must be
        ' filled before the query runs.
        If txtCO.Text = "" Or txtAB.Text = "" Or txtDIS.Text = "" Or Not IsNumeric(ComboBox1.Text) Then
            MsgBox("In order to look up the next available ID, you must have the year, county, air basin, and district information completed.", MsgBoxStyle.Information, "Missing Parameters")
            Exit Sub
        End If
        Using Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            Dim Cmd As New OleDb.OleDbCommand("SELECT MAX(FACID) FROM FACILITY WHERE CO=? AND AB=? AND DIS=? AND YEAR=?", Conn)
            Cmd.Parameters.AddWithValue("CO", CInt(txtCO.Text))
            Cmd.Parameters.AddWithValue("AB", txtAB.Text)
            Cmd.Parameters.AddWithValue("DIS", txtDIS.Text)
            Cmd.Parameters.AddWithValue("YEAR", CInt(ComboBox1.Text))
            Conn.Open()
            Dim Max As Object = Cmd.ExecuteScalar()
            ' MAX over no matching rows is DBNull, so the first facility of a new group gets ID 1.
            ' Existing IDs 3 and 7 give 8: the result is one past the highest, not the first gap.
            txtFACID.Text = CStr(If(IsDBNull(Max), 0, CInt(Max)) + 1)
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The blank check runs before the numeric check, so a missing field gets its own message.
        ' FNAME is the only field here that may be left blank.
        If txtCO.Text = "" Or txtAB.Text = "" Or txtDIS.Text = "" Or txtFACID.Text = "" Or ComboBox1.Text = "" Or txtFSIC.Text = "" Then
            MsgBox("One or more of the fields are blank.  The county, air basin, district, year, facility ID and SIC must be completed.", MsgBoxStyle.Information, "Missing Parameters")
            Exit Sub
        End If
        If Not IsNumeric(txtFACID.Text) Or Not IsNumeric(ComboBox1.Text) Or Not IsNumeric(txtFSIC.Text) Then
            MsgBox("The facility ID, year and SIC only accept numeric values.", MsgBoxStyle.Information, "Input Error")
            Exit Sub
        End If
        ' The key is FACID, CO, AB, DIS and YEAR together. It is checked before AddNew, so a
        ' refused key leaves no row in SourceFAC.
        If fdeAddFormPanels.CheckIfFACExists(txtFACID.Text, txtCO.Text, txtAB.Text, txtDIS.Text, ComboBox1.Text) Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Exit Sub
        End If
        ' AddNew puts the new row into the shared FacDataEntry.SourceFAC, which the data entry
        ' form also uses.
        Dim RowView As DataRowView = CType(FacDataEntry.SourceFAC.AddNew(), DataRowView)
        RowView("CO") = txtCO.Text
        RowView("FACID") = txtFACID.Text
        RowView("AB") = txtAB.Text
        RowView("DIS") = txtDIS.Text
        RowView("YEAR") = ComboBox1.Text
        RowView("FNAME") = txtFNAME.Text
        RowView("FSIC") = txtFSIC.Text
        ' The new row is last in SourceFAC, so moving there before the save leaves it as the
        ' current record.
        FDEFacDataEntry.SourceFACMoveLast()
        FDEFacDataEntry.SaveFACData()
        ' Set before Close so FormClosing leaves the data entry form open.
        okclose = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closing with okclose still False goes through FormClosing, which also closes the data
        ' entry form while a new record is being started.
        Me.Close()
    End Sub
End Class
