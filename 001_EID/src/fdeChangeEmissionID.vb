''' <summary>
''' Moves the emission records selected in DataGridView4 to another existing device and process,
''' checking each one for a duplicate key first.
''' </summary>
Public Class fdeChangeEmissionID

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'FORM DESCRIPTION:
    'This form serves as a way for the user to change the DEVID and/or PROID
    'in EMISLOC and EMISPOINT.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private DEVID As String     'Reserved for the original DEVID.
    Private PROID As String     'Reserved for the original PROID.
    'Reserved for the record type.
    Private xType As String

    ''' <summary>
    ''' Set this and SetPROID before the form loads. The values are kept as text and used as the old
    ''' key for every selected row.
    ''' </summary>
    Public Sub SetDEVID(ByVal Value As Integer)

        DEVID = Value

    End Sub

    Public Sub SetPROID(ByVal Value As Integer)

        PROID = Value

    End Sub

    Public Sub SetType(ByVal Value As String)

        xType = Value

    End Sub

    Private Sub fdeChangeEmissionID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '*Populate combobox as long as they have records in the datagridviews.
        GlobalForms.FDEFacDataEntry.PopulateComboBoxDevice(ComboBox1)
        ComboBox1.Text = DEVID
        GlobalForms.FDEFacDataEntry.PopulateComboBoxProcess(ComboBox2, ComboBox1.Text)
        ComboBox2.SelectedIndex = 0

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Saving record..."

        'Check every selected row for a duplicate key before any record is changed.
        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."
        For Each Row As DataGridViewRow In GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows
            If Row.Cells(3).Value = ComboBox1.Text And Row.Cells(4).Value = ComboBox2.Text Then

            Else
                If fdeAddFormPanels.CheckIfEMSExists(ComboBox1.Text, ComboBox2.Text, _
                  CStr(Row.Cells(0).Value), FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR) = True Then
                    MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                    GlobalForms.FDEFacDataEntry.UPDATEStatusbar()
                    Exit Sub
                End If
            End If
        Next


        'Loop through each of the selected rows and perform an update to all the associated records.
        For I As Integer = GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows.Count - 1 To 0 Step -1

            ' Cells 3 and 4 hold the row's device and process. A row already under the chosen pair
            ' is left as is.
            If GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows(I).Cells(3).Value = ComboBox1.Text And GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows(I).Cells(4).Value = ComboBox2.Text Then

            Else

                'Check if either, or both of them, have values chosen by the user.  Continue only if they have chosen some combination otherwise, leave.
                GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."

                If fdeAddFormPanels.CheckIfEMSExists(ComboBox1.Text, ComboBox2.Text, _
                  CStr(GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows(I).Cells(0).Value), FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR) = True Then

                    ' The loop stops at the first conflict. Rows handled before it stay moved, and
                    ' the grid is refreshed to show them.
                    MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                    GlobalForms.FDEFacDataEntry.EmsDataBind()
                    GlobalForms.FDEFacDataEntry.SetCRecord()
                    GlobalForms.FDEFacDataEntry.UPDATEStatusbar()
                    Exit Sub

                End If

                GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Updating records..."
                'Perform the update to the records.
                GlobalForms.FDEFacDataEntry.UpdateEmissionandChildRecKeys(CInt(DEVID), CInt(ComboBox1.Text), CInt(PROID), CInt(ComboBox2.Text), CInt(GlobalForms.FDEFacDataEntry.DataGridView4.SelectedRows(I).Cells(0).Value))

            End If

        Next I

        'Update the datagridview.
        GlobalForms.FDEFacDataEntry.EmsDataBind()
        GlobalForms.FDEFacDataEntry.SetCRecord()
        GlobalForms.FDEFacDataEntry.UPDATEStatusbar()
        Me.Close()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        GlobalForms.FDEFacDataEntry.PopulateComboBoxProcess(ComboBox2, ComboBox1.Text)

        ' A device with no processes gets a "None" placeholder, and OK stays disabled until a
        ' device with processes is chosen.
        If ComboBox2.Items.Count = 0 Then

            ComboBox2.Items.Add("None")
            ComboBox2.SelectedIndex = 0
            Button1.Enabled = False

        Else

            Button1.Enabled = True

        End If
        ComboBox2.SelectedIndex = 0

    End Sub

End Class
