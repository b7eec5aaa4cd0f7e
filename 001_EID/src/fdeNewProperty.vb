Imports System.ComponentModel
Imports System.Data.OleDb

''' <summary>
''' Enters the ID of a new PROP record under the facility and year key passed in through
''' SetAlphaRecord.
''' </summary>
Public Class fdeNewProperty

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'FORM DESCRIPTION:
    'This form serves as a way for the user to enter the ID of a PROP record
    'to be added to the table.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared FACID, CO, AB, DIS, YEAR As String

    ''' <summary>
    ''' Must be called before OK is clicked. The key fields are Shared, so every instance sees the
    ''' values of the latest call.
    ''' </summary>
    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, _
                              ByVal dDIS As String, ByVal dYEAR As String)

        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
    End Sub

    Public Sub NewRecordPROP()

        Dim DBConn As OleDbConnection
        Dim Data_Table As New DataTable
        Dim DAdapter As OleDbDataAdapter
        Dim BindingSource1 As New BindingSource
        Dim Sql_String As String = ""
        'Opens a connection.
        DBConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        DBConn.Open()
        'Create an empty record in the data table.
        Sql_String = "SELECT * FROM PROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?" & _
                      " AND ID=?"
        ' The full key, ID included, is the filter, so the fill matches at most the row being
        ' added; it mainly gives the adapter the table schema for the command builder.
        DAdapter = New OleDbDataAdapter(Sql_String, DBConn)
        DAdapter.SelectCommand.Parameters.AddWithValue("@FACID", FACID)
        DAdapter.SelectCommand.Parameters.AddWithValue("@CO", CO)
        DAdapter.SelectCommand.Parameters.AddWithValue("@AB", AB)
        DAdapter.SelectCommand.Parameters.AddWithValue("@DIS", DIS)
        DAdapter.SelectCommand.Parameters.AddWithValue("@YEAR", YEAR)
        DAdapter.SelectCommand.Parameters.AddWithValue("@ID", TextBox1.Text)
        Data_Table.Clear()
        DAdapter.Fill(Data_Table)
        BindingSource1.DataSource = Data_Table
        DBConn.Close()

        'Adds a record.
        With BindingSource1.AddNew
            ' Items are set by column position, so this order must follow the PROP column order or
            ' values land in the wrong fields.
            .item(0) = YEAR         'Default Yearly Record
            .item(1) = CO           'Company/Plant ID Number
            .item(2) = FACID        'Plant Facility ID Number
            .Item(3) = AB           'Air Basin Location
            .Item(4) = DIS          'APCD Facility ID Number
            .Item(5) = TextBox1.Text        'PROP ID
            .Item(6) = "New Property"
            .Item(7) = "0" 'Set default value for property value to 0 for new property.
        End With
        BindingSource1.MoveLast()
        BindingSource1.EndEdit()
        ' Brackets quote the column names in the generated commands. Update sends the added row as
        ' an INSERT and reopens the closed connection itself.
        Dim CmdBuilder As New OleDbCommandBuilder(DAdapter)
        CmdBuilder.QuotePrefix = "["
        CmdBuilder.QuoteSuffix = "]"
        DAdapter.UpdateCommand = CmdBuilder.GetUpdateCommand()
        DAdapter.DeleteCommand = CmdBuilder.GetDeleteCommand()
        DAdapter.InsertCommand = CmdBuilder.GetInsertCommand()
        DAdapter.Update(Data_Table)
        Data_Table.AcceptChanges()

        'Update the table and reload the table into datagridview6.
        GlobalForms.FDEFacDataEntry.BOUNDDataBind()

    End Sub

    Private Sub fdeNewProperty_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Order matters: reject a bad ID, reject a duplicate key, insert, then open the detail form on
    ''' the new ID. Val gives 0 for "0" and for text starting with a letter, so both are rejected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'Check if ID parameter is invalid.
        If TextBox1.Text = "" Or Val(TextBox1.Text) = 0 Then

            MsgBox("The property ID is invalid.  Please enter a valid property ID.", MsgBoxStyle.Information, "Invalid Pollutant ID")
            Return

        End If

        If fdeAddFormPanels.CheckIfPROPExists(TextBox1.Text, FACID, CO, AB, DIS, YEAR) = True Then

            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Return

        End If

        'Add the record into (TABLE: PROP).
        NewRecordPROP()
        ' ShowDialog blocks, so this form closes only after the detail entry closes.
        Dim frmSub As New fdeBuildingPropertySub
        frmSub.SetType(False, False)
        frmSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        frmSub.SetIDParamPROP(CInt(TextBox1.Text))
        frmSub.ShowDialog()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns MAX(POINTID) plus 1 within the PROPPNTS key grouping for the ID in TextBox1. For
    ''' example, points 1 to 7 give 8, and no points give 1 because MAX is NULL.
    ''' </summary>
    Public Function GetNextPointID() As Integer

        'This function returns the next sequence number for the point ID within a PROPPNTS key grouping.
        Dim DBConn As OleDbConnection
        Dim DBCmd As OleDbCommand
        Dim Sql_String As String = ""

        DBConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        DBCmd = New OleDbCommand
        'Use Max to determine the next POINTID.
        Sql_String = "SELECT MAX(POINTID) FROM PROPPNTS WHERE FACID=? AND " & _
                                    "CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=?"
        DBCmd.CommandText = Sql_String
        DBCmd.Parameters.AddWithValue("@FACID", FACID)
        DBCmd.Parameters.AddWithValue("@CO", CO)
        DBCmd.Parameters.AddWithValue("@AB", AB)
        DBCmd.Parameters.AddWithValue("@DIS", DIS)
        DBCmd.Parameters.AddWithValue("@YEAR", YEAR)
        DBCmd.Parameters.AddWithValue("@ID", TextBox1.Text)
        DBCmd.Connection = DBConn
        DBCmd.Connection.Open()

        If IsDBNull(DBCmd.ExecuteScalar) = True Then

            'Start the sequence at 1 for the first point within the key grouping.
            GetNextPointID = 1

        Else

            'Add 1 to the current Max POINTID within the key grouping.
            GetNextPointID = CInt(DBCmd.ExecuteScalar)
            GetNextPointID = GetNextPointID + 1

        End If
        DBConn.Close()
        Return GetNextPointID

    End Function

    ''' <summary>
    ''' Empty text passes here because OK rejects it. Cancelling keeps focus in the box with the
    ''' text selected for retyping.
    ''' </summary>
    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating

        'If the input is nothing, just return.
        If TextBox1.Text = "" Then

            Return

        End If
        'Check if numeric, then provide a warning.
        If Not IsNumeric(TextBox1.Text) Then

            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            TextBox1.SelectionStart = 0
            TextBox1.SelectionLength = TextBox1.Text.Length
            e.Cancel = True

        Else

            e.Cancel = False

        End If

    End Sub
End Class
