' Adds one building row to the BLDG table of the Jet database named by CDatabase. The row is keyed
' by five facility values held in shared fields, plus the ID and tier typed into TextBox1 and
' TextBox2. SetAlphaRecord must run before the OK button is pressed. Button1_Click then checks the
' key with CheckIfBLDGExists, NewRecordBLDG inserts the row, and only then is
' fdeBuildingPropertySub opened on the same key. Because the fields are Shared, every instance of
' the form sees the values last set by any instance.
Imports System.Data.OleDb
Public Class fdeNewBldgRecord
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub fdeNewBldgRecord_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Lets the dialog close even while a box holds text that failed validation.
        e.Cancel = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val returns 0 for text such as "0" or "abc", so zero and text with no leading number are
        ' rejected along with empty boxes, while "7" passes. Or does not short-circuit, so every
        ' test is evaluated.
        If (TextBox1.Text = "" Or TextBox2.Text = "" _
            Or Val(TextBox1.Text) = 0 Or Val(TextBox2.Text) = 0) Then
            MsgBox("The building ID or the tier number is invalid.  Please enter a valid building ID or tier number.", MsgBoxStyle.Information, "Invalid Pollutant ID")
            Exit Sub
        End If
        If (CheckIfBLDGExists(TextBox1.Text, TextBox2.Text, FACID, CO, AB, DIS, YEAR) = True) Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
        Else
            ' The row is written before the property form opens, so that form works on a record
            ' that already exists; Me.Close runs only after that modal dialog returns.
            NewRecordBLDG()
            Dim fdeBuildingPropertyForm As New fdeBuildingPropertySub
            fdeBuildingPropertyForm.SetType(True, False)
            fdeBuildingPropertyForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
            fdeBuildingPropertyForm.SetIDParamBLD(CInt(TextBox1.Text), CInt(TextBox2.Text))
            fdeBuildingPropertyForm.ShowDialog()
            Me.Close()
        End If
    End Sub

    Public Sub NewRecordBLDG()
        Dim new_DBConn As OleDbConnection
        Dim new_Dt As New DataTable
        Dim new_DtAdapter As OleDbDataAdapter
        Dim new_BNDSource As New BindingSource
        Dim selectSQL As String = ""
        new_DBConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        new_DBConn.Open()
        ' OleDb binds ? markers by position, not by name, so the AddWithValue calls below must
        ' stay in the same order as this WHERE clause.
        selectSQL = "SELECT * FROM BLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=?"

        new_DtAdapter = New OleDbDataAdapter(selectSQL, new_DBConn)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("FACID", FACID)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("CO", CO)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("AB", AB)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("DIS", DIS)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("YEAR", YEAR)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("ID", TextBox1.Text)
        new_DtAdapter.SelectCommand.Parameters.AddWithValue("TIER", TextBox2.Text)
        new_Dt.Clear()
        Try
            ' Fill returns only rows with the new key, normally none after the duplicate check,
            ' but it gives new_Dt the BLDG column layout that the new row and the command builder
            ' rely on.
            new_DtAdapter.Fill(new_Dt)
        Finally
            new_DBConn.Close()
        End Try
        new_BNDSource.DataSource = new_Dt
        Dim newrow As DataRowView = new_BNDSource.AddNew()
        ' Columns are set by position, so this must match the column order SELECT * returns for
        ' BLDG: column 0 is YEAR and 2 is FACID, unlike the key order in the query.
        newrow(0) = YEAR
        newrow(1) = CO
        newrow(2) = FACID
        newrow(3) = AB
        newrow(4) = DIS
        newrow(5) = TextBox1.Text
        newrow(6) = TextBox2.Text
        newrow(7) = "New Building"
        newrow(8) = "0"
        newrow(9) = "0"
        newrow(10) = "0"
        new_BNDSource.MoveLast()
        ' EndEdit commits the pending AddNew row into new_Dt so Update sees it as added; without
        ' it the row would not be inserted.
        new_BNDSource.EndEdit()
        Dim new_CMDBuilder As OleDbCommandBuilder

        ' The builder derives the insert, update and delete commands from the select statement;
        ' the brackets quote column names such as YEAR in the generated SQL.
        new_CMDBuilder = New OleDbCommandBuilder(new_DtAdapter)
        new_CMDBuilder.QuotePrefix = "["
        new_CMDBuilder.QuoteSuffix = "]"
        new_DtAdapter.UpdateCommand = new_CMDBuilder.GetUpdateCommand
        new_DtAdapter.DeleteCommand = new_CMDBuilder.GetDeleteCommand
        new_DtAdapter.InsertCommand = new_CMDBuilder.GetInsertCommand

        ' Update reopens the closed connection itself and sends an INSERT for the one added row;
        ' AcceptChanges then marks it unchanged before the main form rebinds.
        new_DtAdapter.Update(new_Dt)
        new_Dt.AcceptChanges()
        FDEFacDataEntry.BOUNDDataBind()
    End Sub

    Public Function GetNextPointID() As Integer
        Dim new_DBConn As OleDbConnection
        Dim new_CMD As OleDbCommand
        Dim new_SQL As String
        new_DBConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

        new_CMD = New OleDbCommand
        new_SQL = "SELECT MAX(POINTID) FROM BLDGPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=?"

        new_CMD.CommandText = new_SQL
        new_CMD.Parameters.AddWithValue("FACID", FACID)
        new_CMD.Parameters.AddWithValue("CO", CO)
        new_CMD.Parameters.AddWithValue("AB", AB)
        new_CMD.Parameters.AddWithValue("DIS", DIS)
        new_CMD.Parameters.AddWithValue("YEAR", YEAR)
        new_CMD.Parameters.AddWithValue("ID", TextBox1.Text)
        new_CMD.Parameters.AddWithValue("TIER", TextBox2.Text)
        new_CMD.Connection = new_DBConn

        new_CMD.Connection.Open()
        Try
            Dim new_PointIDScalar As Object = new_CMD.ExecuteScalar()

            ' MAX over no matching rows gives DBNull, so a building's first point gets 1; with a
            ' highest POINTID of 4 the result is 5.
            If IsDBNull(new_PointIDScalar) Then
                GetNextPointID = 1
            Else

                GetNextPointID = CType(new_CMD.ExecuteScalar(), Integer)
                GetNextPointID = GetNextPointID + 1

            End If
        Finally
            new_DBConn.Close()
        End Try
    End Function
    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        ' Confirms that the value typed is a number.
        If TextBox1.Text <> "" Then
            ' Empty text is not checked and leaves e.Cancel as it was; Button1_Click rejects empty
            ' boxes itself.
            If Not IsNumeric(TextBox1.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")

                ' Keep the focus with the control and highlight
                ' the text for re-entry.
                TextBox1.SelectionStart = 0
                TextBox1.SelectionLength = TextBox1.Text.Length

                ' Set e.Cancel to True to keep the focus on TextBox1.
                e.Cancel = True
            Else
                e.Cancel = False

            End If
        End If
    End Sub
    Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        ' Confirms that the value typed is a number.
        If TextBox2.Text <> "" Then
            If Not IsNumeric(TextBox2.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")

                ' Keep the focus with the control and highlight
                ' the text for re-entry.
                TextBox2.SelectionStart = 0
                TextBox2.SelectionLength = TextBox2.Text.Length

                ' Set e.Cancel to True to keep the focus on TextBox2.
                e.Cancel = True
            Else
                e.Cancel = False

            End If
        End If
    End Sub
End Class
