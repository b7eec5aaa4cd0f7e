Imports System.Data.OleDb

Public Class fdeChangeProcessID
    ''' <summary>
    ''' Held as text so Load can show them in the combo boxes; they are converted back to Integer
    ''' when passed to UpdateProcessandChildRecKeys.
    ''' </summary>
    Private DEVID As String
    Private PROID As String
    Public Sub SetDEVID(Value As Integer)
        DEVID = Value
    End Sub
    Public Sub SetPROID(Value As Integer)
        PROID = Value
    End Sub
    Private Sub fdeChangeProcessID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ComboBox1 is a drop-down list, so assigning Text here selects the current device only if
        ' the populated list contains it.
        GlobalForms.FDEFacDataEntry.PopulateComboBoxDevice(ComboBox1)
        ComboBox1.Text = DEVID
        GlobalForms.FDEFacDataEntry.PopulateComboBoxProcessAll(ComboBox2)
        ComboBox2.Text = PROID
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Check for duplicate records..."
        ' The check runs against the target device and process IDs, so a move onto a key that
        ' already exists stops before any table is touched.
        If fdeAddFormPanels.CheckIfProcessExists(ComboBox1.Text, ComboBox2.Text, FacDataEntry.FACID, FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR) = True Then
            'Duplicate value confirmed; do not store records
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", 48 + 0, "Duplicate Primary Keys")
            Exit Sub
        End If
        GlobalForms.FDEFacDataEntry.StatusLabel1.Text = "Updating records..."
        ' ComboBox2 accepts typed text; text that cannot convert to Integer raises an exception
        ' here, before any record is read.
        UpdateProcessandChildRecKeys(DEVID, ComboBox1.Text, PROID, ComboBox2.Text)
        ' Rebind and refresh the main form so it shows the process under its new keys.
        GlobalForms.FDEFacDataEntry.ProcessDataBind()
        GlobalForms.FDEFacDataEntry.SetCRecord()
        GlobalForms.FDEFacDataEntry.UPDATEStatusbar()
        Me.Close()
    End Sub

    'Convenience Methods
    Public Sub UpdateProcessandChildRecKeys(oldDEVID As Integer, newDEVID As Integer, oldPROID As Integer, newPROID As Integer)
        'This method will update the DEVID and PROID field for all record of the same component.  This is important becuase this function has been called since the end-user changed the DEVID or PROID fields in a record indicating that he or she wanted to re-key all these values to a new value

        Dim tParent As New DataTable
        Dim tParentDA As OleDbDataAdapter
        Dim tChild1 As New DataTable
        Dim tChild1DA As OleDbDataAdapter
        Dim tChild2 As New DataTable
        Dim tChild2DA As OleDbDataAdapter
        Dim i As Integer
        ' Taken once so the PROCESS and EMISSION rows changed by one call carry the same update
        ' time.
        Dim MySupDate As DateTime = Date.Now
        Dim ECnn As OleDbConnection
        Dim sql As String = ""

        'Database Connection Open
        ECnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        ECnn.Open()
        Try

        'Get the parent record (process record) using the old Device ID and Process ID parameters passed by the routine
        sql = "SELECT * FROM PROCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB=? AND DIS=? AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        tParentDA = New OleDbDataAdapter(sql, ECnn)
        ' OLE DB binds ? placeholders by position, so AB must be added before DIS. Prefixing ""
        ' turns a Nothing value into an empty string.
        tParentDA.SelectCommand.Parameters.AddWithValue("@AB", "" & FacDataEntry.AB)
        tParentDA.SelectCommand.Parameters.AddWithValue("@DIS", "" & FacDataEntry.DIS)
        tParent.Clear()
        tParentDA.Fill(tParent)

        'Update all field values for all fields with values based on the old process parameter to the new parameters passed by the routine
        'Also mark the Payload record as being updated.
        For i = 0 To tParent.Rows.Count - 1
            tParent.Rows(i)("DEV") = newDEVID
            tParent.Rows(i)("PROID") = newPROID
            tParent.Rows(i)("PRUP_D") = MySupDate
        Next

        'Update the payload tables
        Dim MyCmdBuilder1 As New OleDbCommandBuilder(tParentDA)
        ' Brackets are set before GetUpdateCommand builds its text, so column names such as YEAR
        ' are quoted in the UPDATE. The builder needs a primary key in the SELECT * result to
        ' build the command.
        MyCmdBuilder1.QuotePrefix = "["
        MyCmdBuilder1.QuoteSuffix = "]"
        tParentDA.UpdateCommand = MyCmdBuilder1.GetUpdateCommand()
        ' The generated UPDATE finds each row by its original values, so the old DEV and PROID
        ' still locate the row while the new ones are written.
        tParentDA.Update(tParent)
        tParent.AcceptChanges()


        'Get the child record (emission record) using the old Device ID and Process ID parameters passed by the routine
        sql = "SELECT * FROM EMISSION WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB=? AND DIS=? AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        tChild1DA = New OleDbDataAdapter(sql, ECnn)
        tChild1DA.SelectCommand.Parameters.AddWithValue("@AB", "" & FacDataEntry.AB)
        tChild1DA.SelectCommand.Parameters.AddWithValue("@DIS", "" & FacDataEntry.DIS)
        tChild1.Clear()
        tChild1DA.Fill(tChild1)

        'Update all field values for all fields with values based on the old process parameter to the new parameters passed by the routine
        'Also mark the Payload record as being updated.
        For i = 0 To tChild1.Rows.Count - 1
            tChild1.Rows(i)("DEV") = newDEVID
            tChild1.Rows(i)("PROID") = newPROID
            tChild1.Rows(i)("EMSUP_D") = MySupDate
        Next

        'Update the payload tables
        Dim Mycmd1builder As New OleDbCommandBuilder(tChild1DA)
        Mycmd1builder.QuotePrefix = "["
        Mycmd1builder.QuoteSuffix = "]"
        tChild1DA.UpdateCommand = Mycmd1builder.GetUpdateCommand()
        tChild1DA.Update(tChild1)
        tChild1.AcceptChanges()

        'Get the child record (excess record) using the old Device ID and Process ID parameters passed by the routine
        sql = "SELECT * FROM EXCESS WHERE FACID=" & FacDataEntry.FACID & " AND CO=" & FacDataEntry.CO & " AND AB=? AND DIS=? AND YEAR=" & FacDataEntry.YEAR & " AND DEV=" & oldDEVID & " AND PROID=" & oldPROID
        tChild2DA = New OleDbDataAdapter(sql, ECnn)
        tChild2DA.SelectCommand.Parameters.AddWithValue("@AB", "" & FacDataEntry.AB)
        tChild2DA.SelectCommand.Parameters.AddWithValue("@DIS", "" & FacDataEntry.DIS)
        tChild2.Clear()
        tChild2DA.Fill(tChild2)

        'Update all field values for all fields with values based on the old process parameter to the new parameters passed by the routine
        'Also mark the Payload record as being updated.
        For i = 0 To tChild2.Rows.Count - 1
            tChild2.Rows(i)("DEV") = newDEVID
            tChild2.Rows(i)("PROID") = newPROID
        Next

        'Update the payload tables
        Dim MyCmd2builder As New OleDbCommandBuilder(tChild2DA)
        MyCmd2builder.QuotePrefix = "["
        MyCmd2builder.QuoteSuffix = "]"
        tChild2DA.UpdateCommand = MyCmd2builder.GetUpdateCommand()
        tChild2DA.Update(tChild2)
        tChild2.AcceptChanges()

        Finally
            ECnn.Close()
        End Try
    End Sub

End Class
