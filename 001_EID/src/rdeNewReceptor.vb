''' <summary>
''' A dialog adds one receptor row to RecDataEntry.SourceREC. On load it fills the group list from
''' the RECEP table and may apply stored defaults. Typing county, air basin or district codes shows
''' the matching names. The next free RECID is looked up as the highest RECID in RECEP for the same
''' group, county, air basin and district, plus one. Adding the row first checks that every field is
''' filled and that the key is not already used. It then sets okclose, so that closing the dialog
''' leaves RDERecDataEntry open; any other close of a newly started record closes RDERecDataEntry as
''' well.
''' </summary>
Public Class rdeNewReceptor
    ''' <summary>
    ''' Set only after a row has been added, so FormClosing can tell a completed add from an
    ''' abandoned one.
    ''' </summary>
    Dim okclose As Boolean = False
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' When a new record is being started, leaving here without adding a receptor closes
        ' RDERecDataEntry too.
        If RecDataEntry.NewRecordStart Then
            RDERecDataEntry.Close()
        End If
        Me.Close()
    End Sub

    Private Sub rdeNewReceptor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
        ' This runs for every way the dialog closes, including the X. okclose stays False unless
        ' Button2 added a row.
        If RecDataEntry.NewRecordStart And okclose = False Then
            RDERecDataEntry.Close()
        End If
    End Sub

    Private Sub rdeNewReceptor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stores this instance in RDENewRecord so other code can reach this dialog while it is
        ' open.
        RDENewRecord = Me
        PopulateGroup()
        ' This runs after PopulateGroup, so rdeDVGroup replaces the first group selected there.
        ' Setting the three code boxes fires their TextChanged handlers, which fill in the name
        ' boxes.
        If rdeEnabledDV = "Y" Then
            LoadDefaults()
        End If

    End Sub
    Sub PopulateGroup()
        Dim OLEDBCOmd As OleDb.OleDbCommand
        Dim OLEDBreader As OleDb.OleDbDataReader
        Dim OLEDbConn As OleDb.OleDbConnection = Nothing
        Try
            ' A new connection is opened on each call and disposed in Finally, whether or not the
            ' query fails.
            OLEDbConn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            OLEDBCOmd = New OleDb.OleDbCommand
            ' GROUP BY returns each distinct RECGROUP once.
            OLEDBCOmd.CommandText = "SELECT RECGROUP FROM RECEP GROUP BY RECGROUP"
            OLEDBCOmd.Connection = OLEDbConn
            OLEDBCOmd.Connection.Open()
            ComboBox2.Items.Clear()
            OLEDBreader = OLEDBCOmd.ExecuteReader
            While OLEDBreader.Read()
                ComboBox2.Items.Add(OLEDBreader.Item("RECGROUP").ToString)
            End While
            ' This throws when RECEP has no groups; the empty Catch then leaves the list empty.
            ComboBox2.SelectedIndex = 0
            OLEDBreader.Close()
        Catch ex As Exception

        Finally
            If OLEDbConn IsNot Nothing Then OLEDbConn.Dispose()
        End Try
    End Sub

    Sub LoadDefaults()
        ComboBox2.Text = rdeDVGroup
        txtCO.Text = rdeDVCO
        txtAB.Text = rdeDVAB
        txtDIS.Text = rdeDVDIS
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

    Sub updateCOABDIS()
        ' Each code box drives its name box, and clearing a code clears its name. The county code
        ' is passed to GetCON as an integer, while the air basin and district codes are passed as
        ' text.
        If txtCO.Text <> "" Then TextBox1.Text = GetCON(CInt(txtCO.Text)) Else TextBox1.Text = ""
        If txtAB.Text <> "" Then TextBox2.Text = GetABN(txtAB.Text) Else TextBox2.Text = ""
        If txtDIS.Text <> "" Then TextBox3.Text = GetDISN(txtDIS.Text) Else TextBox3.Text = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SelectForm As New SelectForm
        ' Opens a modal picker aimed at this dialog's county, air basin and district fields.
        SelectForm.FormSettings(SelectForm.TrgtCntrl.rdeNewRecordCOABDIS, SelectForm.FormTyp.COABDIS, "Select COABDIS", "Select COABDIS", False, True)
        SelectForm.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' All five fields must be filled before the database is consulted.
        If txtCO.Text = "" Or txtAB.Text = "" Or txtDIS.Text = "" Or txtRECID.Text = "" Or ComboBox2.Text = "" Then MsgBox("One or more of the fields are blank.  All fields should be completed", MsgBoxStyle.Information, "Missing Parameters") : Exit Sub
        ' The five values together form the key, and an existing match stops the add.
        If CheckIfRECExists(txtRECID.Text, txtCO.Text, txtAB.Text, txtDIS.Text, ComboBox2.Text) = True Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Exit Sub
        End If
        Dim RowView As DataRowView
        ' Columns are written by position: RECID, CO, AB, DIS, group, then the fixed label "NEW
        ' RECEPTOR" in column 5.
        RowView = RecDataEntry.SourceREC.AddNew()
        RowView.Item(0) = txtRECID.Text
        RowView.Item(1) = txtCO.Text
        RowView.Item(2) = txtAB.Text
        RowView.Item(3) = txtDIS.Text
        RowView.Item(4) = ComboBox2.Text
        RowView.Item(5) = "NEW RECEPTOR"
        ' Moves the binding source to the row just appended.
        RecDataEntry.SourceREC.MoveLast()
        ' Must be set before Close so that FormClosing keeps RDERecDataEntry open.
        okclose = True
        Me.Close()

    End Sub


    Private Sub txtRECID_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtRECID.Validating
        If txtRECID.Text <> "" Or Val(txtRECID.Text) = 0 Then
            ' Text must be numeric and at least 1. For example, "12" passes, while "0", "abc" and
            ' empty text are rejected. On rejection the text is selected and focus stays in the
            ' box.
            If IsNumeric(txtRECID.Text) = False OrElse Val(txtRECID.Text) < 1 Then
                MessageBox.Show("This field only accepts numeric values greater or equal to 1.", "Input Error")
                txtRECID.SelectionStart = 0
                txtRECID.SelectionLength = txtRECID.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False

            End If
        End If
    End Sub

    Private Sub btnID_Click(sender As Object, e As EventArgs) Handles btnID.Click
        ' The next ID is counted within one group, county, air basin and district combination, so
        ' all four must be filled.
        If ComboBox2.Text <> "" And txtCO.Text <> "" And txtAB.Text <> "" And txtDIS.Text <> "" Then
            txtRECID.Text = CStr(GetNextRecID())
        Else
            MsgBox("In order to look up the next available ID, you must have the receptor group, county, air basin, and district information completed.", MsgBoxStyle.Information, "Missing Parameters")
        End If
    End Sub

    Function GetNextRecID() As Integer
        Dim OleDBConn As OleDb.OleDbConnection
        Dim OLECOmd As OleDb.OleDbCommand
        Dim retrieve As Long
        Dim strsql As String
        OleDBConn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        OLECOmd = New OleDb.OleDbCommand
        ' OleDb binds ? placeholders by position, so the parameters must be added in the order CO,
        ' AB, DIS, RECGROUP.
        strsql = "SELECT MAX(RECID) FROM RECEP WHERE CO=? AND AB=? AND DIS=? AND RECGROUP=?"

        OLECOmd.CommandText = strsql
        OLECOmd.Parameters.AddWithValue("CO", CInt(txtCO.Text))
        OLECOmd.Parameters.AddWithValue("AB", txtAB.Text)
        OLECOmd.Parameters.AddWithValue("DIS", txtDIS.Text)
        OLECOmd.Parameters.AddWithValue("RECGROUP", ComboBox2.Text)
        OLECOmd.Connection = OleDBConn
        OLECOmd.Connection.Open()
        ' MAX over no matching rows returns DBNull, so the first receptor in a combination gets 1.
        ' Otherwise a maximum of 7 gives 8.
        If IsDBNull(OLECOmd.ExecuteScalar) Then
            retrieve = 1
        Else
            retrieve = CLng(OLECOmd.ExecuteScalar)
            retrieve = retrieve + 1
        End If
        OleDBConn.Close()
        GetNextRecID = CInt(retrieve)
    End Function
End Class
