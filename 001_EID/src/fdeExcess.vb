''' <summary>
''' Edits the EXCESS rows that match the facility keys held in FacDataEntry plus the DEV, PROID and
''' POL values stored by SetDEVPROPOL, so SetDEVPROPOL has to be called before the form loads. On
''' load, GetEXCESSTable fills DtEXCESS through the shared adapter DaEXCESS and exposes it through
''' the shared SourceEXCESS. CheckforRecords then binds the edit controls to SourceEXCESS and
''' switches between the add and delete menu items. Adding and deleting rows go through
''' SourceEXCESS, and closing the form writes pending changes back through SaveEXCESSData. The
''' quarter combo box uses a custom Binding whose Format and Parse handlers translate between stored
''' digits and labelled text.
''' </summary>
Public Class fdeExcess
    Public Shared fdeConnection As OleDb.OleDbConnection
    Public Shared SourceEXCESS As New BindingSource
    Private DtEXCESS As New DataTable
    Public Shared DaEXCESS As OleDb.OleDbDataAdapter
    Private DEV As String
    Private PROID As String
    Private POL As String
    ''' <summary>
    ''' EndEdit commits whatever is typed in the bound controls to DtEXCESS first; otherwise
    ''' GetChanges could return Nothing while an edit is still pending.
    ''' </summary>
    Public Function CheckIfRecordsChanged() As Boolean
        SourceEXCESS.EndEdit()
        If IsNothing(DtEXCESS.GetChanges) Then
            'Nothing has been changed
            Return False
        Else
            'Something has been changed
            Return True
        End If
    End Function
    Public Sub GetEXCESSTable()
        ' With no facility selected nothing is queried, and SourceEXCESS keeps whatever data
        ' source it had before.
        If FacDataEntry.FACID = "" Then Exit Sub

        'This is to ensure only one record is pulled per activity table
        Dim mysql As String = ""

        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        ' OleDb matches the ? placeholders by position, not by name, so the AddWithValue calls
        ' below must stay in exactly this order.
        mysql = "SELECT * FROM EXCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=? AND POL=?"

        DaEXCESS = New OleDb.OleDbDataAdapter(mysql, fdeConnection)
        With DaEXCESS.SelectCommand.Parameters
            .AddWithValue("FACID", FacDataEntry.FACID)
            .AddWithValue("CO", FacDataEntry.CO)
            .AddWithValue("AB", FacDataEntry.AB)
            .AddWithValue("DIS", FacDataEntry.DIS)
            .AddWithValue("YEAR", FacDataEntry.YEAR)
            .AddWithValue("DEV", DEV)
            .AddWithValue("PROID", PROID)
            .AddWithValue("POL", POL)
        End With

        ' Clearing and then accepting empties the table and resets row states, so rows from an
        ' earlier load are neither kept nor reported as changes after Fill.
        DtEXCESS.Clear()
        DtEXCESS.AcceptChanges()
        DaEXCESS.Fill(DtEXCESS)

        SourceEXCESS.DataSource = DtEXCESS

        DebugEXCESSColumns()

        fdeConnection.Close()

    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of the loaded column names, each prefixed with "EXCESS." and
    ''' upper-cased; for example, columns co and FACID give "EXCESS.CO, EXCESS.FACID, ".
    ''' </summary>
    Public Sub DebugEXCESSColumns()
        Dim DBColumns As String = ""
        With DtEXCESS
            For i As Integer = 0 To .Columns.Count - 1
                DBColumns = DBColumns & "EXCESS." & .Columns.Item(i).ColumnName.ToUpper & ", "
            Next
        End With
    End Sub
    ''' <summary>
    ''' Nothing is saved unless something changed. An enabled panel means a row is shown, so the
    ''' three fields must be filled or the close is cancelled. A disabled panel means no row is
    ''' left, for example after a delete, so the deletion is saved unchecked.
    ''' </summary>
    Private Sub fdeExcess_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CheckIfRecordsChanged() Then
            If Panel1.Enabled = True Then
                If txtEXTYPE.Text = "" Or cbxEXQTR.Text = "" Or TextBox10.Text = "" Then
                    MsgBox("All fields must be completed before you can save your data.", MsgBoxStyle.Exclamation, "Data Missing")
                    e.Cancel = True
                Else
                    SaveEXCESSData()
                End If
            Else
                'allow close without error messages; there are no records in this table.
                SaveEXCESSData()
            End If
        End If
    End Sub
    Public Sub SaveEXCESSData()
        SourceEXCESS.EndEdit()
        ' The builder derives the update, delete and insert statements from DaEXCESS's select
        ' command, so GetEXCESSTable must have run first. The bracket quotes keep column names
        ' that clash with SQL keywords, such as YEAR, valid.
        Dim builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(DaEXCESS)
        builder.QuotePrefix = "["
        builder.QuoteSuffix = "]"
        DaEXCESS.UpdateCommand = builder.GetUpdateCommand
        DaEXCESS.DeleteCommand = builder.GetDeleteCommand
        DaEXCESS.InsertCommand = builder.GetInsertCommand

        ' Update runs the insert, update or delete command that matches each row's state.
        ' AcceptChanges then marks every row unchanged, so CheckIfRecordsChanged returns False
        ' until the next edit.
        DaEXCESS.Update(DtEXCESS)
        DtEXCESS.AcceptChanges()
    End Sub
    Private Sub fdeExcess_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stores this instance in FDEFacExcess before loading, so code that goes through that
        ' variable reaches this form.
        FDEFacExcess = Me
        GetEXCESSTable()

        txtPOL.CharacterCasing = CharacterCasing.Upper
        txtEXTYPE.CharacterCasing = CharacterCasing.Upper
        TextBox10.CharacterCasing = CharacterCasing.Upper
        txtEXCESS.CharacterCasing = CharacterCasing.Upper

        ' Must come after GetEXCESSTable, because it decides the layout from SourceEXCESS.Count.
        CheckforRecords()
    End Sub
    Public Sub SetDEVPROPOL(ByVal dDEV As String, ByVal dPROID As String, ByVal dPOL As String)
        DEV = dDEV
        PROID = dPROID
        POL = dPOL

    End Sub
    ''' <summary>
    ''' Runs after the load and after every add or delete. Existing bindings are cleared first,
    ''' because binding the same Text property twice raises an exception.
    ''' </summary>
    Public Sub CheckforRecords()
        If SourceEXCESS.Count = 0 Then
            DeleteRecordToolStripMenuItem.Visible = False
            AddRecordToolStripMenuItem.Visible = True
            Panel1.Enabled = False
        Else
            AddRecordToolStripMenuItem.Visible = False
            DeleteRecordToolStripMenuItem.Visible = True
            Panel1.Enabled = True

            txtPOL.DataBindings.Clear()
            txtEXTYPE.DataBindings.Clear()
            TextBox10.DataBindings.Clear()
            txtEXCESS.DataBindings.Clear()
            cbxEXQTR.DataBindings.Clear()

            txtPOL.DataBindings.Add("Text", SourceEXCESS, "POL")
            txtEXTYPE.DataBindings.Add("Text", SourceEXCESS, "EXTYPE")

            TextBox10.DataBindings.Add("Text", SourceEXCESS, "EXYR")
            txtEXCESS.DataBindings.Add("Text", SourceEXCESS, "EXCESS")

            ' A new Binding is created on each call so the WithEvents field hooks Format and Parse
            ' to the binding that is actually in use.
            ExQUARTER = New Windows.Forms.Binding("Text", SourceEXCESS, "EXQTR") 'According to M$ knowledge base, if you want your combobox to manipulate values such as these into the format described instead of whats contained within the databases native table, then it wont work unless you create this custom binding
            cbxEXQTR.DataBindings.Add(ExQUARTER) 'so, you use the convert events to format and reverse-format the values.
        End If
    End Sub
    ''' <summary>
    ''' Turns a stored value into the combo box label; for example, 3 becomes "3 - 3rd Quarter".
    ''' Values outside 1 to 4 display blank, and DBNull, as in a freshly added row, is left
    ''' untouched.
    ''' </summary>
    Private Sub ExQUARTER_Format(sender As Object, e As ConvertEventArgs) Handles ExQUARTER.Format
        If Not IsDBNull(e.Value) Then
            Dim myvalue As String = e.Value

            Select Case myvalue
                Case "1"
                    e.Value = "1 - 1st Quarter"
                Case "2"
                    e.Value = "2 - 2nd Quarter"
                Case "3"
                    e.Value = "3 - 3rd Quarter"
                Case "4"
                    e.Value = "4 - 4th Quarter"
                Case Else
                    e.Value = ""

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Reads the combo box text rather than e.Value and maps each label back to its digit; for
    ''' example, "2 - 2nd Quarter" is stored as 2.
    ''' </summary>
    Private Sub ExQUARTER_Parse(sender As Object, e As ConvertEventArgs) Handles ExQUARTER.Parse
        Dim myvalue As String = cbxEXQTR.Text


        Select Case myvalue
            Case "1 - 1st Quarter"
                e.Value = 1
            Case "2 - 2nd Quarter"
                e.Value = 2
            Case "3 - 3rd Quarter"
                e.Value = 3
            Case "4 - 4th Quarter"
                e.Value = 4

            Case Else 'should never happen
                e.Value = ""
        End Select

    End Sub

    Private WithEvents ExQUARTER As Binding

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim myform As New SelectForm
        myform.FormSettings(SelectForm.TrgtCntrl.fdeExcess, SelectForm.FormTyp.DEFEXTYPE, "Select Excess Type", "Select Type", False, True)
        myform.ShowDialog()
    End Sub

    Private Sub DeleteRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRecordToolStripMenuItem.Click
        ' The removed row is only marked deleted, so the next save issues a DELETE.
        ' CheckforRecords then disables the panel if no row remains.
        SourceEXCESS.RemoveCurrent()
        CheckforRecords()
    End Sub

    Private Sub AddRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddRecordToolStripMenuItem.Click
        Dim myROW As DataRowView
        ' Fields are set by column position, so this relies on the EXCESS table order CO, FACID,
        ' AB, DIS, DEV, PROID, POL, YEAR, which differs from the order used in the select's WHERE
        ' clause.
        myROW = SourceEXCESS.AddNew
        myROW.Item(0) = FacDataEntry.CO
        myROW.Item(1) = FacDataEntry.FACID
        myROW.Item(2) = FacDataEntry.AB
        myROW.Item(3) = FacDataEntry.DIS
        myROW.Item(4) = DEV
        myROW.Item(5) = PROID
        myROW.Item(6) = POL
        myROW.Item(7) = FacDataEntry.YEAR

        CheckforRecords()
    End Sub

    Private Sub txtPOL_TextChanged(sender As Object, e As EventArgs) Handles txtPOL.TextChanged
        ' Also fires when the binding fills txtPOL, so the pollutant name follows each loaded or
        ' added row.
        TextBox3.Text = fdeAddFormPanels.GetPollutantName(txtPOL.Text)
    End Sub

    ''' <summary>
    ''' An empty value passes. A non-numeric value selects all of the text and cancels validation,
    ''' which keeps focus in the box.
    ''' </summary>
    Private Sub TextBox10_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox10.Validating
        If TextBox10.Text <> "" Then
            If IsNumeric(TextBox10.Text) = False Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                TextBox10.SelectionStart = 0
                TextBox10.SelectionLength = TextBox10.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the year field: blank is accepted, and otherwise only text that IsNumeric
    ''' accepts will let focus leave.
    ''' </summary>
    Private Sub txtEXCESS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEXCESS.Validating
        If txtEXCESS.Text <> "" Then
            If IsNumeric(txtEXCESS.Text) = False Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtEXCESS.SelectionStart = 0
                txtEXCESS.SelectionLength = txtEXCESS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
End Class
