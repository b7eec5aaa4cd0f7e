' Loads the facility's release (stack) list into DataGridView1 and binds the facility text boxes
' and combo boxes to SourceFAC. Stack rows come from one Access database and source-type
' categories from another, so the two tables are joined in memory rather than in SQL. Coded
' combo-box fields get Binding objects whose Format handlers turn a stored code into a display
' label and whose Parse handlers turn the label back into the code. The bind methods clear old
' bindings before adding new ones, so they can run again for each record. Each Format/Parse pair
' must use identical label strings, or a chosen label will not map back to its code.
Imports System.Data
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports System.IO.Directory
Imports RichTextBoxPrintCtrl

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the stack query for the current FACID, CO, AB, DIS and YEAR ordered by STK, left-joins
    ''' the rows to DEFSRCTYP on SRCTYP, and replaces the grid's source with the result. On any
    ''' failure it shows a message box, and the grid keeps its previous data.
    ''' </summary>
    Public Sub ReleaseDataBind()
        Try
            ' The two Using blocks close both Jet connections even when a query or conversion
            ' throws.
            Using adsConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
                Using cceidConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

                    adsConn.Open()
                    cceidConn.Open()

                    ' Querying Release information

                    Dim stackQuery As String = "SELECT STK as ID, STACKNAME as Name, STKU_D as Last_Updated, SRCTYP FROM STACK WHERE FACID = ? AND CO = ? AND AB = ? AND DIS = ? AND YEAR = ? ORDER BY STK"
                    ' DEFSRCTYP is read in full with no filter, because it lives in a different
                    ' file and cannot be joined to STACK in one query.
                    Dim defsQuery As String = "SELECT SRCTYP, CATEGORY FROM DEFSRCTYP"
                    Dim stackCmd As New OleDbDataAdapter(stackQuery, adsConn)
                    ' OleDb parameters are positional, so the "?" names are ignored; these five
                    ' values must be added in the same order as the placeholders in stackQuery.
                    stackCmd.SelectCommand.Parameters.AddWithValue("?", FACID)
                    stackCmd.SelectCommand.Parameters.AddWithValue("?", CO)
                    stackCmd.SelectCommand.Parameters.AddWithValue("?", AB)
                    stackCmd.SelectCommand.Parameters.AddWithValue("?", DIS)
                    stackCmd.SelectCommand.Parameters.AddWithValue("?", YEAR)

                    Dim defsCmd As New OleDbDataAdapter(defsQuery, cceidConn)

                    Dim stackTbl As New DataTable()
                    Dim defsTbl As New DataTable()

                    stackCmd.Fill(stackTbl)
                    defsCmd.Fill(defsTbl)

                    ' Group Join with DefaultIfEmpty makes a left outer join: a stack row with
                    ' SRCTYP "X" and no matching definition still appears, with Category set to
                    ' empty. If two DEFSRCTYP rows share a SRCTYP, the stack row appears twice.
                    ' Keys are compared as strings, and DBNull.ToString() gives an empty string,
                    ' so a null SRCTYP can match a blank definition. A null ID makes CInt throw,
                    ' and the general handler reports it.
                    Dim model = From stackRow In stackTbl.Rows.Cast(Of DataRow)()
                                Group Join defsRow In defsTbl.Rows.Cast(Of DataRow)()
                                On stackRow("SRCTYP").ToString() Equals defsRow("SRCTYP").ToString()
                                            Into JoinedDefs = Group
                                From def In JoinedDefs.DefaultIfEmpty()
                                Select ID = CInt(stackRow("ID")),
                                        Name = If(IsDBNull(stackRow("Name")), Nothing, stackRow("Name").ToString()),
                                        SourceType = If(IsDBNull(stackRow("SRCTYP")), String.Empty, stackRow("SRCTYP").ToString()),
                                        Last_Updated = If(Not IsDBNull(stackRow("Last_Updated")), CDate(stackRow("Last_Updated")), New Date?),
                                        Category = If(def IsNot Nothing, def("CATEGORY").ToString(), String.Empty)

                    ' The columns are declared explicitly so the grid gets typed columns; ID is
                    ' renamed ReleaseID here.
                    Dim dvReleaseInfo As New DataTable()

                    dvReleaseInfo.Columns.Add("ReleaseID", GetType(Integer))
                    dvReleaseInfo.Columns.Add("Name", GetType(String))
                    dvReleaseInfo.Columns.Add("SourceType", GetType(String))
                    dvReleaseInfo.Columns.Add("Category", GetType(String))
                    dvReleaseInfo.Columns.Add("Last_Updated", GetType(DateTime))

                    ' Typing info As Object makes the member access late-bound. An empty
                    ' Last_Updated arrives as Nothing and is stored as a null cell.
                    For Each info As Object In model
                        dvReleaseInfo.Rows.Add(info.ID, info.Name, info.SourceType, info.Category, info.Last_Updated)
                    Next

                    ' Assigning a new table replaces the grid contents on every call instead of
                    ' adding to them.
                    DataGridView1.DataSource = dvReleaseInfo

                End Using
            End Using
        Catch ex As OleDbException
            ' OleDbException derives from Exception, so it must be caught first to get the
            ' database-specific title.
            MessageBox.Show("Database error: " & ex.Message, "Data Binding Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the last-updated date and user fields of the current SourceFAC record. Upper casing
    ''' affects only what the user types, not the values loaded from the source.
    ''' </summary>
    Private Sub FacLastUpdatedDataBind()
        txtFACU_D.CharacterCasing = CharacterCasing.Upper
        txtByUser.CharacterCasing = CharacterCasing.Upper
        ' Adding a second binding for the same Text property throws, so the old ones are cleared
        ' before each rebind.
        txtFACU_D.DataBindings.Clear()
        txtByUser.DataBindings.Clear()
        txtFACU_D.DataBindings.Add("Text", SourceFAC, "FACU_D")
        txtByUser.DataBindings.Add("Text", SourceFAC, "USERID")
    End Sub

    ''' <summary>
    ''' Binds the two facility description boxes and the memo to FACD1, FACD2 and Note_fac using the
    ''' same clear-then-add pattern.
    ''' </summary>
    Private Sub FacAddInfoDataBind()
        txtFACD1.CharacterCasing = CharacterCasing.Upper
        txtFACD2.CharacterCasing = CharacterCasing.Upper
        txtMEMO_FAC.CharacterCasing = CharacterCasing.Upper
        txtFACD1.DataBindings.Clear()
        txtFACD2.DataBindings.Clear()
        txtMEMO_FAC.DataBindings.Clear()
        txtFACD1.DataBindings.Add("Text", SourceFAC, "FACD1")
        txtFACD2.DataBindings.Add("Text", SourceFAC, "FACD2")
        txtMEMO_FAC.DataBindings.Add("Text", SourceFAC, "Note_fac")
    End Sub

    ''' <summary>
    ''' Binds every fee-report field of the current SourceFAC record. Plain text fields use
    ''' formatting-enabled bindings. Coded combo boxes use the WithEvents Binding fields, so the
    ''' Format and Parse handlers below run for them.
    ''' </summary>
    Private Sub FacFeeReportDataBind()
        txtHRA_CAN.CharacterCasing = CharacterCasing.Upper
        txtACUTE_HI.CharacterCasing = CharacterCasing.Upper
        txtVINTAGE_EMS.CharacterCasing = CharacterCasing.Upper
        txtSIC_FEEREG.CharacterCasing = CharacterCasing.Upper
        txtEXEMPT.CharacterCasing = CharacterCasing.Upper
        txtVINTAGE_RISK.CharacterCasing = CharacterCasing.Upper
        txtVINTAGE_PS.CharacterCasing = CharacterCasing.Upper
        txtNUM_SCC.CharacterCasing = CharacterCasing.Upper
        txtHRA_CAN.DataBindings.Clear()
        txtACUTE_HI.DataBindings.Clear()
        txtCHRONIC_HI.DataBindings.Clear()
        cbxFAC_PHASE.DataBindings.Clear()
        cbxFEE_CAT.DataBindings.Clear()
        cbxFAC_FORECAST.DataBindings.Clear()
        cbxPRIORITY.DataBindings.Clear()
        cbxINDUSTRYWIDE.DataBindings.Clear()
        cbxSMALL_COMM.DataBindings.Clear()
        cbxFAC_LOC_ONLY.DataBindings.Clear()
        cbxCERR_CODE.DataBindings.Clear()
        cbxFAC_UPDATE.DataBindings.Clear()
        cbxMAINTAINED.DataBindings.Clear()
        cbxCHAPIS.DataBindings.Clear()
        txtVINTAGE_EMS.DataBindings.Clear()
        txtSIC_FEEREG.DataBindings.Clear()
        txtEXEMPT.DataBindings.Clear()
        cbxSMALL_BUS.DataBindings.Clear()
        txtVINTAGE_RISK.DataBindings.Clear()
        txtVINTAGE_PS.DataBindings.Clear()
        txtNUM_SCC.DataBindings.Clear()
        ' With formatting on and a null value of "", a DBNull field shows as empty, and clearing
        ' the box writes DBNull back to the source on validation.
        txtHRA_CAN.DataBindings.Add("Text", SourceFAC, "HRA_CAN", True, DataSourceUpdateMode.OnValidation, "")
        txtACUTE_HI.DataBindings.Add("Text", SourceFAC, "ACUTE_HI", True, DataSourceUpdateMode.OnValidation, "")
        txtCHRONIC_HI.DataBindings.Add("Text", SourceFAC, "CHRONIC_HI", True, DataSourceUpdateMode.OnValidation, "")
        ' The new Binding is stored in a WithEvents field before it is added, so the Format
        ' handler is already attached when the control first pulls its value. Otherwise the raw
        ' code would show. Reassigning the field detaches the handlers from the previous binding.
        FAC_PHASEFormat = New Binding("Text", SourceFAC, "FAC_PHASE")
        cbxFAC_PHASE.DataBindings.Add(FAC_PHASEFormat)
        FEE_CATFormat = New Binding("Text", SourceFAC, "FEE_CAT")
        cbxFEE_CAT.DataBindings.Add(FEE_CATFormat)
        FAC_FORECASTFormat = New Binding("Text", SourceFAC, "FAC_FORECAST")
        cbxFAC_FORECAST.DataBindings.Add(FAC_FORECASTFormat)
        PRIORITYFormat = New Binding("Text", SourceFAC, "PRIORITY")
        cbxPRIORITY.DataBindings.Add(PRIORITYFormat)
        INDUSTRYWIDEFormat = New Binding("Text", SourceFAC, "INDUSTRYWIDE")
        cbxINDUSTRYWIDE.DataBindings.Add(INDUSTRYWIDEFormat)
        SMALL_COMMFormat = New Binding("Text", SourceFAC, "SMALL_COMM")
        cbxSMALL_COMM.DataBindings.Add(SMALL_COMMFormat)
        FAC_LOC_ONLYFormat = New Binding("Text", SourceFAC, "FAC_LOC_ONLY")
        cbxFAC_LOC_ONLY.DataBindings.Add(FAC_LOC_ONLYFormat)
        CERR_CODEFormat = New Binding("Text", SourceFAC, "CERR_CODE")
        cbxCERR_CODE.DataBindings.Add(CERR_CODEFormat)
        FAC_UPDATEFormat = New Binding("Text", SourceFAC, "FAC_UPDATE")
        cbxFAC_UPDATE.DataBindings.Add(FAC_UPDATEFormat)
        MAINTAINEDFormat = New Binding("Text", SourceFAC, "MAINTAINED")
        cbxMAINTAINED.DataBindings.Add(MAINTAINEDFormat)
        CHAPISFormat = New Binding("Text", SourceFAC, "CHAPIS")
        cbxCHAPIS.DataBindings.Add(CHAPISFormat)
        txtVINTAGE_EMS.DataBindings.Add("Text", SourceFAC, "VINTAGE_EMS", True, DataSourceUpdateMode.OnValidation, "")
        txtSIC_FEEREG.DataBindings.Add("Text", SourceFAC, "SIC_FEEREG", True, DataSourceUpdateMode.OnValidation, "")
        ' This overload has formatting off and no null value, so EXEMPT does not get the
        ' empty-to-DBNull handling its neighbours have.
        txtEXEMPT.DataBindings.Add("Text", SourceFAC, "EXEMPT")
        SMALL_BUSFormat = New Binding("Text", SourceFAC, "SMALL_BUS")
        cbxSMALL_BUS.DataBindings.Add(SMALL_BUSFormat)
        txtVINTAGE_RISK.DataBindings.Add("Text", SourceFAC, "VINTAGE_RISK", True, DataSourceUpdateMode.OnValidation, "")
        txtVINTAGE_PS.DataBindings.Add("Text", SourceFAC, "VINTAGE_PS", True, DataSourceUpdateMode.OnValidation, "")
        txtNUM_SCC.DataBindings.Add("Text", SourceFAC, "NUM_SCC", True, DataSourceUpdateMode.OnValidation, "")

    End Sub

    ''' <summary>
    ''' Shows a stored phase code as its label, for example "P2" becomes "P2 - 2nd Phase, &gt;=10
    ''' TPY &amp; &lt;25TPY Fac.". Matching is case-sensitive, so "p2" or any unlisted code falls
    ''' through and appears unchanged. DBNull appears as empty.
    ''' </summary>
    Private Sub FAC_PHASEFormat_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FAC_PHASEFormat.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "P1"
                    e.Value = "P1 - 1st Phase, >=25 TPY or Tox. Inv. Fac."
                Case "P2"
                    e.Value = "P2 - 2nd Phase, >=10 TPY & <25TPY Fac."
                Case "P3"
                    e.Value = "P3 - 3rd Phase, <10 TPY"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Reverses the phase Format mapping. The label must match character for character, and any
    ''' unmatched text is written back as typed.
    ''' </summary>
    Private Sub FAC_PHASEFormat_Parse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FAC_PHASEFormat.Parse
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "P1 - 1st Phase, >=25 TPY or Tox. Inv. Fac."
                    e.Value = "P1"
                Case "P2 - 2nd Phase, >=10 TPY & <25TPY Fac."
                    e.Value = "P2"
                Case "P3 - 3rd Phase, <10 TPY"
                    e.Value = "P3"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Maps the thirteen single-letter fee categories to labels, for example "H" to "H  Exempt, HRA
    ''' &lt; 1". Each label has two spaces after the letter, which the Parse handler depends on.
    ''' Unlisted or lower-case codes appear unchanged.
    ''' </summary>
    Private Sub FEE_CATFormat_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FEE_CATFormat.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "A"
                    e.Value = "A  Prioritization score >10.0"
                Case "B"
                    e.Value = "B  HRA >= 10 and less than 50"
                Case "C"
                    e.Value = "C  HRA>= 50 and less than 100"
                Case "D"
                    e.Value = "D  HRA >= 100"
                Case "E"
                    e.Value = "E  Unprioritized (new facility)"
                Case "F"
                    e.Value = "F  HRA >= 1 and less than 10"
                Case "G"
                    e.Value = "G  Exempt"
                Case "H"
                    e.Value = "H  Exempt, HRA < 1"
                Case "I"
                    e.Value = "I  Industrywide facility"
                Case "M"
                    e.Value = "M  Out, de minimus"
                Case "O"
                    e.Value = "O  Out of business"
                Case "P"
                    e.Value = "P  Exempt, prioritization score <1.0"
                Case "U"
                    e.Value = "U  District updat facility - Prioritization Score greater than 1 and <=10"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Turns a fee-category label back into its letter by exact string comparison, so the label
    ''' text must stay identical to the one in FEE_CATFormat_Format.
    ''' </summary>
    Private Sub FEE_CATFormat_Parse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FEE_CATFormat.Parse
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "A  Prioritization score >10.0"
                    e.Value = "A"
                Case "B  HRA >= 10 and less than 50"
                    e.Value = "B"
                Case "C  HRA>= 50 and less than 100"
                    e.Value = "C"
                Case "D  HRA >= 100"
                    e.Value = "D"
                Case "E  Unprioritized (new facility)"
                    e.Value = "E"
                Case "F  HRA >= 1 and less than 10"
                    e.Value = "F"
                Case "G  Exempt"
                    e.Value = "G"
                Case "H  Exempt, HRA < 1"
                    e.Value = "H"
                Case "I  Industrywide facility"
                    e.Value = "I"
                Case "M  Out, de minimus"
                    e.Value = "M"
                Case "O  Out of business"
                    e.Value = "O"
                Case "P  Exempt, prioritization score <1.0"
                    e.Value = "P"
                Case "U  District updat facility - Prioritization Score greater than 1 and <=10"
                    e.Value = "U"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' The code is upper-cased before matching, so a stored "n" also shows as "N - NSR Facility".
    ''' Unmatched values keep their original text.
    ''' </summary>
    Private Sub FAC_FORECASTFormat_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FAC_FORECASTFormat.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value).ToUpper()
                Case "N"
                    e.Value = "N - NSR Facility"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads the combo box Text directly instead of e.Value and does no DBNull check. Because the
    ''' label always maps to "N", a stored "n" comes back as "N" after a round trip. Other text
    ''' passes through unchanged.
    ''' </summary>
    Private Sub FAC_FORECASTFormat_Parse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles FAC_FORECASTFormat.Parse
        Select Case cbxFAC_FORECAST.Text
            Case "N - NSR Facility"
                e.Value = "N"
            Case ""
                e.Value = ""
        End Select
    End Sub

    Private Sub PRIORITYFormat_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles PRIORITYFormat.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "H"
                    e.Value = "H - High"
                Case "I"
                    e.Value = "I - Intermediate"
                Case "L"
                    e.Value = "L - Low"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Turns a priority label back into its letter. The comparison is exact, so the labels must
    ''' match PRIORITYFormat_Format.
    ''' </summary>
    Private Sub PRIORITYFormat_Parse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles PRIORITYFormat.Parse
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "H - High"
                    e.Value = "H"
                Case "I - Intermediate"
                    e.Value = "I"
                Case "L - Low"
                    e.Value = "L"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases before matching, so "y" or "Y" shows as "Yes" and "n" or "N" as "No".
    ''' </summary>
    Private Sub INDUSTRYWIDEFormat_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles INDUSTRYWIDEFormat.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value).ToUpper()
                Case "Y"
                    e.Value = "Yes"
                Case "N"
                    e.Value = "No"
                Case ""
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases the control text, so a typed "yes", "Yes" or "YES" is stored as "Y". Text that
    ''' matches no case leaves e.Value as the binding supplied it.
    ''' </summary>
    Private Sub INDUSTRYWIDEFormat_Parse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs) Handles INDUSTRYWIDEFormat.Parse
        Select Case cbxINDUSTRYWIDE.Text.ToUpper()
            Case "YES"
                e.Value = "Y"
            Case "NO"
                e.Value = "N"
            Case ""
                e.Value = ""
        End Select
    End Sub

End Class
