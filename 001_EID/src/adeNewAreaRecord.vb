''' <summary>
''' Dialog that gathers a year, CO, AB and DIS codes and a TextBox5 value, then appends one
''' area-wide row to AreaDataEntry.SourcePROCESS and saves it through ADEAreaDataEntry. On load it
''' registers itself in ADENewRecord, fills the year list from the PROCESS table and, when
''' adeEnabledDV is "Y", prefills the fields from the adeDV defaults. Editing any code box refreshes
''' the three name boxes, and Button3 and Button4 open SelectForm pickers aimed at this form. The
''' okclose flag is set only after a successful save, which lets the closing handler tell a save
''' from a cancel, so an abandoned new-record start also closes ADEAreaDataEntry.
''' </summary>
Public Class adeNewAreaRecord

    ''' <summary>
    ''' Stays False until Button1 has saved the row; FormClosing reads it to decide whether the
    ''' parent entry form must close too.
    ''' </summary>
    Dim okclose As Boolean = False

    Private Sub adeNewAreaRecord_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False

        ' A close without a save, while a new-record start is in progress, also closes
        ' ADEAreaDataEntry, the same as Button2 does.
        If AreaDataEntry.NewRecordStart = True And okclose = False Then
            ADEAreaDataEntry.Close()
        End If

    End Sub

    Private Sub adeNewAreaRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ADENewRecord = Me
        PopulateYear()

        ' Defaults run after PopulateYear, so adeDVYEAR replaces the first-year selection. Setting
        ' the code boxes fires their TextChanged handlers, which fill the name boxes.
        If adeEnabledDV = "Y" Then
            Call LoadDefaults()
        End If

    End Sub

    Public Sub PopulateYear()
        Const sSourceTable As String = "PROCESS"

        Try
            Using thisDBCon As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)

            Dim thisDBCmd As New OleDb.OleDbCommand
            ' Grouping gives one entry per distinct YEAR among rows with a nonzero FACID; there is
            ' no ORDER BY, so the list order is whatever the grouping returns.
            thisDBCmd.CommandText = "SELECT YEAR FROM " & sSourceTable & " WHERE FACID <> 0 GROUP BY YEAR"
            thisDBCmd.Connection = thisDBCon

            'Open target connection.
            thisDBCmd.Connection.Open()

            Dim thisDBreader As OleDb.OleDbDataReader

            ComboBox2.Items.Clear()

            thisDBreader = thisDBCmd.ExecuteReader()
            Do While thisDBreader.Read = True
                ComboBox2.Items.Add(thisDBreader.Item("YEAR").ToString)
            Loop

            ' With no rows this index throws, and the empty Catch leaves the list empty with no
            ' message.
            ComboBox2.SelectedIndex = 0

            thisDBreader.Close()
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Public Sub LoadDefaults()
        ComboBox2.Text = adeDVYEAR
        txtCO.Text = adeDVCO
        txtAB.Text = adeDVAB
        txtDIS.Text = adeDVDIS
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
    ''' Each name box follows its own code box: a blank code gives a blank name, otherwise it shows
    ''' the result of the matching Get lookup.
    ''' </summary>
    Public Sub updateCOABDIS()
        If txtCO.Text <> "" Then
            ' Only a whole-number county code is looked up; anything else leaves the name blank.
            Dim coNum As Integer
            If Integer.TryParse(txtCO.Text, coNum) Then
                TextBox2.Text = GetCON(coNum)
            Else
                TextBox2.Text = ""
            End If
        Else
            TextBox2.Text = ""
        End If

        If txtAB.Text <> "" Then
            TextBox3.Text = GetABN(txtAB.Text)
        Else
            TextBox3.Text = ""
        End If

        If txtDIS.Text <> "" Then
            TextBox4.Text = GetDISN(txtDIS.Text)
        Else
            TextBox4.Text = ""
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim msF As New SelectForm
        msF.FormSettings(SelectForm.TrgtCntrl.adeNewRecordCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        msF.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' All five inputs must be non-blank; VB's And evaluates every test, with no short circuit.
        If txtCO.Text <> "" And txtAB.Text <> "" And txtDIS.Text <> "" And TextBox5.Text <> "" And ComboBox2.Text <> "" Then
            ' The facility-level arguments are "0", the same zeros that are written to r(1) and
            ' r(4) and to the last part of the key.
            If fdeAddFormPanels.CheckIfProcessExists("0", TextBox5.Text, "0", txtCO.Text, txtAB.Text, txtDIS.Text, ComboBox2.Text) Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", vbExclamation, "Duplicate Primary Keys")
                Exit Sub
            End If

            Dim YRa, YRb As String
            Dim lenzero As Integer

            ' Pads the year toward five characters: "2019" gives lenzero 1, so ADDZERO(1) goes in
            ' front. A year with a dash, such as "-12", gives lenzero 2, and the padding goes
            ' right after the dash.
            lenzero = 5 - Len(ComboBox2.Text)

            If InStr(ComboBox2.Text, "-") = 0 Then
                YRb = ADDZERO(lenzero) & ComboBox2.Text
            Else
                YRb = Replace(ComboBox2.Text, "-", "-" & ADDZERO(lenzero))
            End If

            ' For year "2019", CO 5, AB X and DIS Y, the key is the padded year followed by
            ' "_5_X_Y_0".
            YRa = YRb & "_" & txtCO.Text & "_" & txtAB.Text & "_" & txtDIS.Text & "_" & 0

            With AreaDataEntry.SourcePROCESS
                ' Columns are set by position, so this depends on the PROCESS column order: 42
                ' marks the row as new area-wide, 47 stamps the time and 48 holds the composed
                ' key.
                Dim r As DataRowView = CType(.AddNew(), DataRowView)
                r(0) = txtCO.Text
                r(1) = 0
                r(2) = txtAB.Text
                r(3) = txtDIS.Text
                r(4) = 0
                r(5) = TextBox5.Text
                r(6) = ComboBox2.Text

                r(42) = "NEW AREAWIDE"
                r(47) = DateTime.Now
                r(48) = YRa

                ' Moves the binding onto the newly added row before saving.
                AreaDataEntry.SourcePROCESS.MoveLast()
                .ResetBindings(False) ' Mono's boxes keep showing the blank row the first AddNew gave them, and the save pushes them back.

                ADEAreaDataEntry.SavePROCESSData()
            End With

            ' Set before Close so that FormClosing leaves ADEAreaDataEntry open after a save.
            okclose = True
            Me.Close()
        Else
            MsgBox("One or more of the fields are blank.  All fields should be completed", MsgBoxStyle.Information, "Missing Parameters")
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If AreaDataEntry.NewRecordStart = True Then
            ADEAreaDataEntry.Close()
        End If

        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim msF As New SelectForm
        msF.FormSettings(SelectForm.TrgtCntrl.adeEIC, SelectForm.FormTyp.EIC, "Select EIC", "Select EIC", False, True)
        msF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Empty text passes. Any other non-numeric text is selected in full, and the cancel keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub ComboBox2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ComboBox2.Validating
        If ComboBox2.Text <> "" Then
            If Not IsNumeric(ComboBox2.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                ComboBox2.SelectionStart = 0
                ComboBox2.SelectionLength = ComboBox2.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

End Class
