''' <summary>
''' Edits the STACK (release) rows of one facility and year, one at a time, as fdeProcessSub does
''' for PROCESS. The location is entered in one coordinate system and datum; Save converts it to
''' the others.
''' </summary>
Public Class fdeReleaseSub

    ''' <summary>
    ''' These hold the shared key of the facility and year, plus the STK of the release to show
    ''' first. SetAlphaRecord must set them before Load, because Load queries with them.
    ''' </summary>
    Public Shared FACID, CO, AB, DIS, YEAR, STK As String
    ''' <summary>
    ''' Filled by GetSTACKTable. DaSTACK and SourceSTACK are Shared, so they hold whichever instance
    ''' called GetSTACKTable last.
    ''' </summary>
    Dim DtSTACK As New DataTable
    Public Shared DaSTACK As OleDb.OleDbDataAdapter
    Public Shared SourceSTACK As New BindingSource
    Private NewRelease As Boolean
    ''' <summary>
    ''' Declared WithEvents so the Format and Parse handlers below translate between the stored
    ''' codes and the texts the combo boxes show.
    ''' </summary>
    Private WithEvents COORD_SYSFormat As Binding
    Private WithEvents DATUMFormat As Binding

    ' Stored codes and the texts the combo boxes show (the facility address uses the same texts).
    Private Shared ReadOnly CoordCodes() As String = {"DD", "U10", "U11"}
    ''' <summary>
    ''' Index i of each array pairs with item i of its box (ComboBox4 for systems, ComboBox1 for
    ''' datums), so the array order must match the order of the box items.
    ''' </summary>
    Private Shared ReadOnly DatumCodes() As String = {"NAD27", "NAD83", "WGS84"}

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dSTK As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
        STK = dSTK
    End Sub

    Public Sub SetNewRecord(ByVal iNew As Boolean)
        NewRelease = iNew
    End Sub

    Public Sub GetSTACKTable()
        ' The connection is not opened here: Fill and Update open a closed connection and close it
        ' again afterwards.
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        DaSTACK = New OleDb.OleDbDataAdapter("SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY STK", cn)
        ' Val turns a blank or non-numeric key into 0, and & "" turns Nothing into an empty
        ' string, so the query still runs with unset keys.
        DaSTACK.SelectCommand.Parameters.AddWithValue("FACID", Val(FACID))
        DaSTACK.SelectCommand.Parameters.AddWithValue("CO", Val(CO))
        DaSTACK.SelectCommand.Parameters.AddWithValue("AB", AB & "")
        DaSTACK.SelectCommand.Parameters.AddWithValue("DIS", DIS & "")
        DaSTACK.SelectCommand.Parameters.AddWithValue("YEAR", Val(YEAR))
        ' Clear comes before Fill so a reload replaces the rows instead of adding to them. The
        ' same table stays bound, so the controls need no rebinding.
        DtSTACK.Clear()
        DaSTACK.Fill(DtSTACK)
        SourceSTACK.DataSource = DtSTACK
    End Sub

    Private Sub fdeReleaseSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacReleaseSub = Me
        GetSTACKTable()
        Dim Fields As New Dictionary(Of Control, String) From {
            {txtSTK, "STK"}, {txtSTACKNAME, "STACKNAME"}, {txtSTKHT, "STKHT"}, {txtSTKDIAM, "STKDIAM"}, {txtGT, "GT"},
            {txtGV, "GV"}, {txtGF, "GF"}, {txtELEV, "ELEV"}, {txtSRCTYP, "SRCTYP"}, {txtLOC_METH, "LOC_METH"},
            {txtDefault, "ISDEFAULT"}, {txtNOTE_STK, "NOTE_STK"}, {ComboBox2, "UTMZONE"}, {txtX_USERCOORD, "X_USERCOORD"},
            {txtY_USERCOORD, "Y_USERCOORD"}, {TextBox1, "SUTME_NAD27"}, {TextBox3, "SUTMN_NAD27"}, {TextBox4, "SUTME_NAD83"},
            {TextBox5, "SUTMN_NAD83"}, {TextBox6, "SLAT_NAD83"}, {TextBox7, "SLON_NAD83"}, {TextBox10, "LON_WGS84"},
            {TextBox11, "LAT_WGS84"}, {TextBox12, "UE_WGS84"}, {TextBox13, "UN_WGS84"}}
        For Each f In Fields
            f.Key.DataBindings.Clear()
            ' A control accepts only one binding per property, hence the Clear first. Formatting
            ' on with a null value of "" shows a DBNull column as empty, and each edit reaches the
            ' row as the text changes.
            f.Key.DataBindings.Add("Text", SourceSTACK, f.Value, True, DataSourceUpdateMode.OnPropertyChanged, "")
        Next
        ComboBox4.DataBindings.Clear()
        ComboBox1.DataBindings.Clear()
        ' The two code columns get their own Binding objects so their Format and Parse events can
        ' be handled.
        COORD_SYSFormat = New Binding("Text", SourceSTACK, "COORD_SYS", True, DataSourceUpdateMode.OnPropertyChanged)
        ComboBox4.DataBindings.Add(COORD_SYSFormat)
        DATUMFormat = New Binding("Text", SourceSTACK, "DATUM", True, DataSourceUpdateMode.OnPropertyChanged)
        ComboBox1.DataBindings.Add(DATUMFormat)
        ' Runs after binding so the controls show the release named by STK.
        GetRecordPosition()
        UPDATEStatusbar()
    End Sub

    Private Sub COORD_SYSFormat_Format(sender As Object, e As ConvertEventArgs) Handles COORD_SYSFormat.Format
        ' Maps the stored code to the shown text. For example, "u10" is uppercased, found at index
        ' 1, and shown as ComboBox4's second item. DBNull becomes "", which matches no code, so
        ' the box shows blank.
        Dim i As Integer = Array.IndexOf(CoordCodes, e.Value.ToString.ToUpper)
        e.Value = If(i < 0, "", ComboBox4.Items(i))
    End Sub

    Private Sub COORD_SYSFormat_Parse(sender As Object, e As ConvertEventArgs) Handles COORD_SYSFormat.Parse
        Dim i As Integer = ComboBox4.Items.IndexOf(ComboBox4.Text)
        ' Maps the shown text back to a code by the item's position. Text that is not one of the
        ' box items is stored as DBNull.
        e.Value = If(i < 0, CObj(DBNull.Value), CoordCodes(i))
    End Sub

    Private Sub DATUMFormat_Format(sender As Object, e As ConvertEventArgs) Handles DATUMFormat.Format
        Dim i As Integer = Array.IndexOf(DatumCodes, e.Value.ToString.ToUpper)
        e.Value = If(i < 0, "", ComboBox1.Items(i))
    End Sub

    Private Sub DATUMFormat_Parse(sender As Object, e As ConvertEventArgs) Handles DATUMFormat.Parse
        Dim i As Integer = ComboBox1.Items.IndexOf(ComboBox1.Text)
        ' Works the same way as the COORD_SYS parse, using ComboBox1's items and DatumCodes.
        e.Value = If(i < 0, CObj(DBNull.Value), DatumCodes(i))
    End Sub

    ''' <summary>
    ''' Mono keeps the last record's item selected in a box whose value is blank, and raises no
    ''' TextChanged for an item the box showed before, so a pick of that item would not reach the
    ''' record. A blank box selects no item, and a pick is written to the record here.
    ''' </summary>
    Private Sub Combo_Changed(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged, ComboBox2.TextChanged, ComboBox4.TextChanged, ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox4.SelectedIndexChanged
        Dim Box As ComboBox = CType(sender, ComboBox)
        If Box.Text = "" Then
            ' Setting -1 raises SelectedIndexChanged again, but the text is still blank, so that
            ' second call only sets -1 once more.
            Box.SelectedIndex = -1
        Else
            For Each b As Binding In Box.DataBindings : b.WriteValue() : Next
        End If
    End Sub

    Private Sub GetRecordPosition()
        For i As Integer = 0 To SourceSTACK.Count - 1
            ' Compares as strings, so "5" matches a stored 5. With no match, Position stays where
            ' it was, which is the first row after a fresh bind.
            If CStr(SourceSTACK.Item(i)("STK")) = CStr(STK) Then SourceSTACK.Position = i
        Next
    End Sub

    ''' <summary>
    ''' Adds release STKID to this form's list (from fdeNewRelease on its Add) and writes it at once.
    ''' </summary>
    Public Sub NewRecord(ByVal STKID As String)
        ' AddNew appends the row to DtSTACK. The key comes from the shared fields, and STK goes
        ' through Val, so "007" is stored as 7.
        Dim rowView As DataRowView = SourceSTACK.AddNew
        rowView("CO") = CO
        rowView("FACID") = FACID
        rowView("AB") = AB
        rowView("DIS") = DIS
        rowView("STK") = Val(STKID)
        rowView("YEAR") = YEAR
        rowView("STACKNAME") = "NEW RELEASE"
        rowView("GEOID") = FacDataEntry.GEOID
        SourceSTACK.MoveLast()
        ' TextBox8 and TextBox9 are not bound, so they are cleared by hand on every change of
        ' record.
        TextBox8.Text = "" : TextBox9.Text = ""
        ' Saved at once so the new key is in the database before any other edit.
        SaveSTACKData()
        UPDATEStatusbar()
    End Sub

    Public Function CheckIfRecordsChanged() As Boolean
        ' EndEdit commits the pending edit of the current row so that its changes are counted.
        SourceSTACK.EndEdit()
        ' A row the bound boxes only wrote its own values back into has not changed.
        AcceptUnchangedRows(DtSTACK)
        Return DtSTACK.GetChanges IsNot Nothing
    End Function

    Public Sub SaveSTACKData()
        SourceSTACK.EndEdit()
        For Each r As DataRow In DtSTACK.Rows
            ' STKU_D is stamped only on added and modified rows. Deleted and unchanged rows keep
            ' their value.
            If r.RowState = DataRowState.Added Or r.RowState = DataRowState.Modified Then r("STKU_D") = Date.Now
        Next
        ' The builder derives the update, delete and insert commands from GetSTACKTable's SELECT
        ' *. Brackets quote column names that clash with SQL words, such as YEAR.
        Dim cb As New OleDb.OleDbCommandBuilder(DaSTACK)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaSTACK.UpdateCommand = cb.GetUpdateCommand()
        DaSTACK.DeleteCommand = cb.GetDeleteCommand()
        DaSTACK.InsertCommand = cb.GetInsertCommand()
        DaSTACK.Update(DtSTACK)
        DtSTACK.AcceptChanges()
        ' The facility window, when open, is rebound and its tree rebuilt so the saved release
        ' shows there too.
        If GlobalForms.FDEFacDataEntry IsNot Nothing Then
            GlobalForms.FDEFacDataEntry.ReleaseDataBind()
            GlobalForms.FDEFacDataEntry.UpdateTreeView1()
        End If
    End Sub

    ''' <summary>
    ''' Saves, then fills the WGS84 columns from the entered system and datum (the import's
    ''' conversion, UpdateRELEASERecords), the Teale Albers NAD83 columns from them as the import
    ''' does, and the NAD27/NAD83 values from WGS84 as a KML pick does.
    ''' </summary>
    Public Sub SaveAndConvert()
        ' Saves first, because the import-style conversion reads the row from the database, not
        ' from DtSTACK.
        SaveSTACKData()
        ' Without location, system, datum and zone there is nothing to convert, so only the plain
        ' save is done.
        If txtX_USERCOORD.Text = "" Or txtY_USERCOORD.Text = "" Or ComboBox4.Text = "" Or ComboBox1.Text = "" Or ComboBox2.Text = "" Then Exit Sub
        ' STK is taken from the box so that GetRecordPosition finds this release again after the
        ' reload, even if its ID was edited.
        STK = txtSTK.Text
        UpdateRELEASERecords(CDatabase, False)
        ' Reloaded because UpdateRELEASERecords writes to the database, not to DtSTACK.
        GetSTACKTable()
        GetRecordPosition()
        Dim Row As DataRowView = SourceSTACK.Current
        Dim XSTK_TA83, YSTK_TA83 As Double
        ' As in the import, only a row whose location, system and datum are all stored is converted.
        If Not IsDBNull(Row("X_USERCOORD")) And Not IsDBNull(Row("Y_USERCOORD")) And Not IsDBNull(Row("COORD_SYS")) And Not IsDBNull(Row("DATUM")) Then
            GeoInitialize()
            SetDatumInputOutput(Row("DATUM"), "NAD83")
            ' For "DD", latitude (Y) is passed before longitude (X).
            If Row("COORD_SYS") = "DD" Then
                ConvertGeodeticToAlbers(Row("Y_USERCOORD"), Row("X_USERCOORD"), XSTK_TA83, YSTK_TA83)
            Else
                ' UTM user coordinates are multiplied by 1000 and the zone is the code after its
                ' first letter. For example, "U11" gives "11", and X 400.5 becomes 400500.
                ConvertUTMToAlbers(Row("X_USERCOORD") * 1000, Row("Y_USERCOORD") * 1000, Mid(Row("COORD_SYS"), 2), XSTK_TA83, YSTK_TA83)
            End If
            ' These values reach the database through the SaveSTACKData in the block below, which
            ' runs only when TextBox10 is filled, or through a later save.
            Row("XSTK_TA83") = XSTK_TA83
            Row("YSTK_TA83") = YSTK_TA83
        End If
        If TextBox10.Text <> "" Then
            Dim KML As New fdeKMLGetLocation
            KML.TextBox1.Text = TextBox10.Text
            KML.TextBox2.Text = TextBox11.Text
            ' Re-registers this instance just before the KML form's update call.
            GlobalForms.FDEFacReleaseSub = Me
            KML.UpdateStkZoneandCoordinates()
            SaveSTACKData()
        End If
    End Sub

    Public Sub UPDATEStatusbar()
        ' Position is zero-based, so the first of 3 rows reads "Record 1 of 3". An empty table
        ' gives Position -1 and "Record 0 of 0".
        StatusLabel1.Text = "Record " & SourceSTACK.Position + 1 & " of " & SourceSTACK.Count
    End Sub

    Private Sub txtSRCTYP_TextChanged(sender As Object, e As EventArgs) Handles txtSRCTYP.TextChanged
        txtCategory.Text = ""
        If txtSRCTYP.Text = "" Then Exit Sub
        Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            Dim cmd As New OleDb.OleDbCommand("SELECT CATEGORY FROM DEFSRCTYP WHERE SRCTYP=?", cn)
            cmd.Parameters.AddWithValue("SRCTYP", txtSRCTYP.Text)
            cn.Open()
            ' ExecuteScalar returns Nothing for an unknown source type, and & "" turns that into a
            ' blank category.
            txtCategory.Text = cmd.ExecuteScalar() & ""
        End Using
    End Sub

    Private Sub fdeReleaseSub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CheckIfRecordsChanged() Then
            ' Yes saves and converts before closing, Cancel keeps the form open, and No closes
            ' without saving.
            Select Case MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
                Case MsgBoxResult.Yes
                    SaveAndConvert()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub PreviousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviousToolStripMenuItem.Click
        SourceSTACK.MovePrevious()
        TextBox8.Text = "" : TextBox9.Text = ""
        UPDATEStatusbar()
    End Sub

    Private Sub NextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextToolStripMenuItem.Click
        SourceSTACK.MoveNext()
        TextBox8.Text = "" : TextBox9.Text = ""
        UPDATEStatusbar()
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Dim NewRec As New fdeNewRelease
        NewRec.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        ' True makes fdeNewRelease add the release through this form's NewRecord.
        NewRec.SetForm(True)
        NewRec.ShowDialog()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        ' Uses the same save and conversion as the Yes answer on closing.
        SaveAndConvert()
        UPDATEStatusbar()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim StForm As New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeReleaseSRCTYP, SelectForm.FormTyp.DEFSRCTYP, "Select Source Type", "Select Code", False, True)
        StForm.ShowDialog()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim StForm As New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeReleaseLocMethSub, SelectForm.FormTyp.LOCMETHOD, "Select Method of Collecting Data", "Select Method", False, True)
        StForm.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim StForm As New SelectForm
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeReleaseDefaultParams, SelectForm.FormTyp.DEFISDEFAULT, "Select Default Code", "Select Code", False, True)
        StForm.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim KML As New fdeKMLGetLocation
        ' Only the target is set here. Nothing is read back after ShowDialog in this method.
        KML.FormSettings(fdeKMLGetLocation.TrgtCntrl.releasesubform)
        KML.ShowDialog()
    End Sub
End Class
