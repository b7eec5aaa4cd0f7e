' Ties one facility record (SourceFAC, rows of DtFAC) to the form's boxes and combo boxes, turns
' stored codes into display text and back, and checks boxes that must hold numbers. Each DataBind
' method clears and re-adds a control's Text binding. Code-mapped columns get their binding
' through a WithEvents Binding field, so the Format and Parse handlers below attach as soon as the
' field is assigned. AllowBlankNumbers only reaches bindings that already exist, so it must run
' after the DataBind methods. DtFAC_RowChanged sets a row with no real change back to unchanged,
' and WrittenBox_TextChanged pushes text written from code into the record, using the WritingBack
' flag to stop re-entry.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports ClosedXML.Excel

Partial Public Class FacDataEntry
    Inherits Form

    ''' <summary>
    ''' Shows the stored flag as a word. The test ignores case, so "y" and "Y" both show "Yes". A
    ''' null shows blank, and any other code, such as "X", is shown as stored.
    ''' </summary>
    Private Sub SMALL_COMMFormat_Format(sender As Object, e As ConvertEventArgs) Handles SMALL_COMMFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf myString.ToUpper = "N" Then
                e.Value = "No"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Reads the combo box's own text instead of e.Value. The test ignores case, so "yes" and "YES"
    ''' both store "Y". Text that is not yes, no or blank leaves e.Value as the binding passed it
    ''' in.
    ''' </summary>
    Private Sub SMALL_COMMFormat_Parse(sender As Object, e As ConvertEventArgs) Handles SMALL_COMMFormat.Parse
        Dim myString = cbxSMALL_COMM.Text
        If myString.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf myString.ToUpper = "NO" Then
            e.Value = "N"
        ElseIf myString = "" Then
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Same Y/N to Yes/No display pairing as SMALL_COMM, here for the FAC_LOC_ONLY column.
    ''' </summary>
    Private Sub FAC_LOC_ONLYFormat_Format(sender As Object, e As ConvertEventArgs) Handles FAC_LOC_ONLYFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf myString.ToUpper = "N" Then
                e.Value = "No"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Reverse of the Format handler above, reading cbxFAC_LOC_ONLY's text. For example, "No"
    ''' stores "N".
    ''' </summary>
    Private Sub FAC_LOC_ONLYFormat_Parse(sender As Object, e As ConvertEventArgs) Handles FAC_LOC_ONLYFormat.Parse
        Dim myString = cbxFAC_LOC_ONLY.Text
        If myString.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf myString.ToUpper = "NO" Then
            e.Value = "N"
        ElseIf myString = "" Then
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' "A", "B" and "" map to themselves, so the only value this changes is a null, which shows as
    ''' "".
    ''' </summary>
    Private Sub CERR_CODEFormat_Format(sender As Object, e As ConvertEventArgs) Handles CERR_CODEFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A"
            ElseIf myString = "B" Then
                e.Value = "B"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Same rule in the other direction: a null coming from the control is stored as "", and any
    ''' other value passes through unchanged.
    ''' </summary>
    Private Sub CERR_CODEFormat_Parse(sender As Object, e As ConvertEventArgs) Handles CERR_CODEFormat.Parse
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A"
            ElseIf myString = "B" Then
                e.Value = "B"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Turns an update-type code into "CODE: description", for example "ANN" into "ANN: Annual
    ''' Update". The match is exact and case-sensitive, so an unlisted code such as "ann" is shown
    ''' as stored.
    ''' </summary>
    Private Sub FAC_UPDATEFormat_Format(sender As Object, e As ConvertEventArgs) Handles FAC_UPDATEFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "SIP" Then
                e.Value = "SIP: SIP facility"
            ElseIf myString = "ANN" Then
                e.Value = "ANN: Annual Update"
            ElseIf myString = "AB2588" Then
                e.Value = "AB2588: AB2588 Update"
            ElseIf myString = "CHS" Then
                e.Value = "CHS: CHAPIS Update"
            ElseIf myString = "ALM" Then
                e.Value = "ALM: Almanac Update"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Exact reverse of the Format table, so each display string here must match its Format
    ''' counterpart character for character. For example, "CHS: CHAPIS Update" stores "CHS". Any
    ''' text not in the table is stored as typed.
    ''' </summary>
    Private Sub FAC_UPDATEFormat_Parse(sender As Object, e As ConvertEventArgs) Handles FAC_UPDATEFormat.Parse
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "SIP: SIP facility" Then
                e.Value = "SIP"
            ElseIf myString = "ANN: Annual Update" Then
                e.Value = "ANN"
            ElseIf myString = "AB2588: AB2588 Update" Then
                e.Value = "AB2588"
            ElseIf myString = "CHS: CHAPIS Update" Then
                e.Value = "CHS"
            ElseIf myString = "ALM: Almanac Update" Then
                e.Value = "ALM"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Same case-insensitive Y/N display mapping as the other yes/no flags, applied to the
    ''' MAINTAINED column.
    ''' </summary>
    Private Sub MAINTAINEDFormat_Format(sender As Object, e As ConvertEventArgs) Handles MAINTAINEDFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf myString.ToUpper = "N" Then
                e.Value = "No"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores "Y", "N" or "" from cbxMAINTAINED's text, ignoring case.
    ''' </summary>
    Private Sub MAINTAINEDFormat_Parse(sender As Object, e As ConvertEventArgs) Handles MAINTAINEDFormat.Parse
        Dim myString = cbxMAINTAINED.Text
        If myString.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf myString.ToUpper = "NO" Then
            e.Value = "N"
        ElseIf myString = "" Then
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Y/N display mapping for the CHAPIS column. A null shows blank.
    ''' </summary>
    Private Sub CHAPISFormat_Format(sender As Object, e As ConvertEventArgs) Handles CHAPISFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf myString.ToUpper = "N" Then
                e.Value = "No"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Parses cbxCHAPIS's text back to "Y" or "N". For example, "Yes" stores "Y".
    ''' </summary>
    Private Sub CHAPISFormat_Parse(sender As Object, e As ConvertEventArgs) Handles CHAPISFormat.Parse
        Dim myString = cbxCHAPIS.Text
        If myString.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf myString.ToUpper = "NO" Then
            e.Value = "N"
        ElseIf myString = "" Then
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Y/N display mapping for the SMALL_BUS column.
    ''' </summary>
    Private Sub SMALL_BUSFormat_Format(sender As Object, e As ConvertEventArgs) Handles SMALL_BUSFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString.ToUpper = "Y" Then
                e.Value = "Yes"
            ElseIf myString.ToUpper = "N" Then
                e.Value = "No"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Parses cbxSMALL_BUS's text back to a one-letter code.
    ''' </summary>
    Private Sub SMALL_BUSFormat_Parse(sender As Object, e As ConvertEventArgs) Handles SMALL_BUSFormat.Parse
        Dim myString = cbxSMALL_BUS.Text
        If myString.ToUpper = "YES" Then
            e.Value = "Y"
        ElseIf myString.ToUpper = "NO" Then
            e.Value = "N"
        ElseIf myString = "" Then
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' A blank box passes. Other text must satisfy VB's IsNumeric, so "12.5" passes and "12a"
    ''' fails. On failure, the text is selected and e.Cancel keeps the focus in the box until it is
    ''' corrected or cleared.
    ''' </summary>
    Private Sub txtHRA_CAN_Validating(sender As Object, e As CancelEventArgs) Handles txtHRA_CAN.Validating
        If txtHRA_CAN.Text <> "" Then
            If Not IsNumeric(txtHRA_CAN.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtHRA_CAN.SelectionStart = 0
                txtHRA_CAN.SelectionLength = txtHRA_CAN.Text.Length
                ' Cancelling Validating also stops the binding from pushing the bad text to the
                ' record.
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule, for the acute hazard index box.
    ''' </summary>
    Private Sub txtACUTE_HI_Validating(sender As Object, e As CancelEventArgs) Handles txtACUTE_HI.Validating
        If txtACUTE_HI.Text <> "" Then
            If Not IsNumeric(txtACUTE_HI.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtACUTE_HI.SelectionStart = 0
                txtACUTE_HI.SelectionLength = txtACUTE_HI.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule, for the chronic hazard index box.
    ''' </summary>
    Private Sub txtCHRONIC_HI_Validating(sender As Object, e As CancelEventArgs) Handles txtCHRONIC_HI.Validating
        If txtCHRONIC_HI.Text <> "" Then
            If Not IsNumeric(txtCHRONIC_HI.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtCHRONIC_HI.SelectionStart = 0
                txtCHRONIC_HI.SelectionLength = txtCHRONIC_HI.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule. txtVINTAGE_EMS's binding is not set up in this file.
    ''' </summary>
    Private Sub txtVINTAGE_EMS_Validating(sender As Object, e As CancelEventArgs) Handles txtVINTAGE_EMS.Validating
        If txtVINTAGE_EMS.Text <> "" Then
            If Not IsNumeric(txtVINTAGE_EMS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtVINTAGE_EMS.SelectionStart = 0
                txtVINTAGE_EMS.SelectionLength = txtVINTAGE_EMS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule. Text written to txtSIC_FEEREG from code skips this check,
    ''' because WrittenBox_TextChanged pushes it directly.
    ''' </summary>
    Private Sub txtSIC_FEEREG_Validating(sender As Object, e As CancelEventArgs) Handles txtSIC_FEEREG.Validating
        If txtSIC_FEEREG.Text <> "" Then
            If Not IsNumeric(txtSIC_FEEREG.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtSIC_FEEREG.SelectionStart = 0
                txtSIC_FEEREG.SelectionLength = txtSIC_FEEREG.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule, for the VINTAGE_RISK box.
    ''' </summary>
    Private Sub txtVINTAGE_RISK_Validating(sender As Object, e As CancelEventArgs) Handles txtVINTAGE_RISK.Validating
        If txtVINTAGE_RISK.Text <> "" Then
            If Not IsNumeric(txtVINTAGE_RISK.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtVINTAGE_RISK.SelectionStart = 0
                txtVINTAGE_RISK.SelectionLength = txtVINTAGE_RISK.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule, for the VINTAGE_PS box.
    ''' </summary>
    Private Sub txtVINTAGE_PS_Validating(sender As Object, e As CancelEventArgs) Handles txtVINTAGE_PS.Validating
        If txtVINTAGE_PS.Text <> "" Then
            If Not IsNumeric(txtVINTAGE_PS.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtVINTAGE_PS.SelectionStart = 0
                txtVINTAGE_PS.SelectionLength = txtVINTAGE_PS.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same blank-or-numeric rule, for the SCC count box.
    ''' </summary>
    Private Sub txtNUM_SCC_Validating(sender As Object, e As CancelEventArgs) Handles txtNUM_SCC.Validating
        If txtNUM_SCC.Text <> "" Then
            If Not IsNumeric(txtNUM_SCC.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtNUM_SCC.SelectionStart = 0
                txtNUM_SCC.SelectionLength = txtNUM_SCC.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Binds the priority and score boxes to SourceFAC. Upper casing is set before binding, so
    ''' every value typed from here on is stored in capitals.
    ''' </summary>
    Private Sub FacPriorityDataBind()
        txtPROXIMITY.CharacterCasing = CharacterCasing.Upper
        txtCANCEREPP.CharacterCasing = CharacterCasing.Upper
        txtNONCANCEREPP.CharacterCasing = CharacterCasing.Upper
        txtACUTEEPP.CharacterCasing = CharacterCasing.Upper
        txtCHRONICEPP.CharacterCasing = CharacterCasing.Upper
        txtCANCERDAP.CharacterCasing = CharacterCasing.Upper
        txtNONCANCERDAP.CharacterCasing = CharacterCasing.Upper
        txtACUTEDAP.CharacterCasing = CharacterCasing.Upper
        txtCHRONICDAP.CharacterCasing = CharacterCasing.Upper
        txtTS.CharacterCasing = CharacterCasing.Upper

        ' Clearing first lets this method run again. Adding a second binding to the same Text
        ' property throws an ArgumentException.
        txtPROXIMITY.DataBindings.Clear()
        txtCANCEREPP.DataBindings.Clear()
        txtNONCANCEREPP.DataBindings.Clear()
        txtACUTEEPP.DataBindings.Clear()
        txtCHRONICEPP.DataBindings.Clear()
        txtCANCERDAP.DataBindings.Clear()
        txtNONCANCERDAP.DataBindings.Clear()
        txtACUTEDAP.DataBindings.Clear()
        txtCHRONICDAP.DataBindings.Clear()
        txtTS.DataBindings.Clear()
        txtProximityMethod.DataBindings.Clear()

        ' With formatting on and a null value of "", a null PROXIMITY shows blank and blank text
        ' is stored as a null. The value is pushed when the box validates.
        txtPROXIMITY.DataBindings.Add("Text", SourceFAC, "PROXIMITY", True, DataSourceUpdateMode.OnValidation, "")
        txtCANCEREPP.DataBindings.Add("Text", SourceFAC, "CANCEREPP")
        txtNONCANCEREPP.DataBindings.Add("Text", SourceFAC, "NONCANCEREPP")
        txtACUTEEPP.DataBindings.Add("Text", SourceFAC, "ACUTEEPP")
        txtCHRONICEPP.DataBindings.Add("Text", SourceFAC, "CHRONICEPP")
        txtCANCERDAP.DataBindings.Add("Text", SourceFAC, "CANCERDAP")
        txtNONCANCERDAP.DataBindings.Add("Text", SourceFAC, "NONCANCERDAP")
        txtACUTEDAP.DataBindings.Add("Text", SourceFAC, "ACUTEDAP")
        txtCHRONICDAP.DataBindings.Add("Text", SourceFAC, "CHRONICDAP")
        txtTS.DataBindings.Add("Text", SourceFAC, "TS")
        txtProximityMethod.DataBindings.Add("Text", SourceFAC, "ProximityMethod")

        ' For a health official user, the UD check box and its label are hidden. Nothing here
        ' shows them again for other users.
        If GlobalVariables.HealthOfficial = True Then
            chkUDdb.Visible = False
            LabelUD.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the five area-designation combo boxes. Each binding is assigned to its WithEvents
    ''' field so the matching Format and Parse handlers below attach to it.
    ''' </summary>
    Private Sub FacAreaDesigDataBind()
        cbxCODESIG.DataBindings.Clear()
        cbxNO2DESIG.DataBindings.Clear()
        cbxOZDESIG.DataBindings.Clear()
        cbxPMDESIG.DataBindings.Clear()
        cbxSO2DESIG.DataBindings.Clear()

        ' A new Binding object replaces the old one in the field, and the Handles clauses move to
        ' the new object.
        CODESIGFormat = New Binding("Text", SourceFAC, "CODESIG")
        cbxCODESIG.DataBindings.Add(CODESIGFormat)
        NO2DESIGFormat = New Binding("Text", SourceFAC, "NO2DESIG")
        cbxNO2DESIG.DataBindings.Add(NO2DESIGFormat)
        OZDESIGFormat = New Binding("Text", SourceFAC, "OZDESIG")
        cbxOZDESIG.DataBindings.Add(OZDESIGFormat)
        PMDESIGFormat = New Binding("Text", SourceFAC, "PMDESIG")
        cbxPMDESIG.DataBindings.Add(PMDESIGFormat)
        SO2DESIGFormat = New Binding("Text", SourceFAC, "SO2DESIG")
        cbxSO2DESIG.DataBindings.Add(SO2DESIGFormat)

    End Sub

    ''' <summary>
    ''' Expands a one-letter designation, for example "N" into "N - Non-attainment". A null shows
    ''' blank, and an unlisted letter is shown as stored.
    ''' </summary>
    Private Sub CODESIGFormat_Format(sender As Object, e As ConvertEventArgs) Handles CODESIGFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A - Attainment"
            ElseIf myString = "N" Then
                e.Value = "N - Non-attainment"
            ElseIf myString = "T" Then
                e.Value = "T - Non-attainment - Transitional"
            ElseIf myString = "U" Then
                e.Value = "U - Unclassified"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Strips a display string back to its letter, for example "U - Unclassified" to "U". The
    ''' strings must match the Format table exactly. Anything else, including a bare letter typed by
    ''' the user, is stored as it is.
    ''' </summary>
    Private Sub CODESIGFormat_Parse(sender As Object, e As ConvertEventArgs) Handles CODESIGFormat.Parse

        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A - Attainment" Then
                e.Value = "A"
            ElseIf myString = "N - Non-attainment" Then
                e.Value = "N"
            ElseIf myString = "T - Non-attainment - Transitional" Then
                e.Value = "T"
            ElseIf myString = "U - Unclassified" Then
                e.Value = "U"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Same designation table as CODESIG, here for the NO2DESIG column.
    ''' </summary>
    Private Sub NO2DESIGFormat_Format(sender As Object, e As ConvertEventArgs) Handles NO2DESIGFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A - Attainment"
            ElseIf myString = "N" Then
                e.Value = "N - Non-attainment"
            ElseIf myString = "T" Then
                e.Value = "T - Non-attainment - Transitional"
            ElseIf myString = "U" Then
                e.Value = "U - Unclassified"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Same reverse table as CODESIG_Parse, for NO2DESIG.
    ''' </summary>
    Private Sub NO2DESIGFormat_Parse(sender As Object, e As ConvertEventArgs) Handles NO2DESIGFormat.Parse

        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A - Attainment" Then
                e.Value = "A"
            ElseIf myString = "N - Non-attainment" Then
                e.Value = "N"
            ElseIf myString = "T - Non-attainment - Transitional" Then
                e.Value = "T"
            ElseIf myString = "U - Unclassified" Then
                e.Value = "U"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Same designation table, for ozone (OZDESIG).
    ''' </summary>
    Private Sub OZDESIGFormat_Format(sender As Object, e As ConvertEventArgs) Handles OZDESIGFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A - Attainment"
            ElseIf myString = "N" Then
                e.Value = "N - Non-attainment"
            ElseIf myString = "T" Then
                e.Value = "T - Non-attainment - Transitional"
            ElseIf myString = "U" Then
                e.Value = "U - Unclassified"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Same reverse table, for OZDESIG.
    ''' </summary>
    Private Sub OZDESIGFormat_Parse(sender As Object, e As ConvertEventArgs) Handles OZDESIGFormat.Parse

        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A - Attainment" Then
                e.Value = "A"
            ElseIf myString = "N - Non-attainment" Then
                e.Value = "N"
            ElseIf myString = "T - Non-attainment - Transitional" Then
                e.Value = "T"
            ElseIf myString = "U - Unclassified" Then
                e.Value = "U"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Same designation table, for PMDESIG.
    ''' </summary>
    Private Sub PMDESIGFormat_Format(sender As Object, e As ConvertEventArgs) Handles PMDESIGFormat.Format
        If Not IsDBNull(e.Value) Then
            Dim myString As String = CType(e.Value, String)
            If myString = "A" Then
                e.Value = "A - Attainment"
            ElseIf myString = "N" Then
                e.Value = "N - Non-attainment"
            ElseIf myString = "T" Then
                e.Value = "T - Non-attainment - Transitional"
            ElseIf myString = "U" Then
                e.Value = "U - Unclassified"
            ElseIf myString = "" Then
                e.Value = ""
            End If
        Else
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Handles both PM and SO2 parsing by reusing the CODESIG reverse table, so a change to that
    ''' table changes all three columns.
    ''' </summary>
    Private Sub PMDESIGFormat_Parse(sender As Object, e As ConvertEventArgs) Handles PMDESIGFormat.Parse, SO2DESIGFormat.Parse
        CODESIGFormat_Parse(sender, e)
    End Sub

    ''' <summary>
    ''' SO2 display reuses the CODESIG table. This keeps the SO2 format and parse pair symmetric
    ''' with the one above.
    ''' </summary>
    Private Sub SO2DESIGFormat_Format(sender As Object, e As ConvertEventArgs) Handles SO2DESIGFormat.Format
        CODESIGFormat_Format(sender, e)
    End Sub

    ''' <summary>
    ''' Binds the facility ID section. The key fields are read-only here; they change through
    ''' fdeChangeKeyFieldsAll.
    ''' </summary>
    Private Sub FacIDDataBind()
        ' Hooks the handler that undoes edits which change nothing, so that RowChanged events on
        ' the facility table reach it.
        AddHandler DtFAC.RowChanged, AddressOf DtFAC_RowChanged
        txtFNAME.CharacterCasing = CharacterCasing.Upper
        txtFRS_ID.CharacterCasing = CharacterCasing.Upper
        txtGEOID.CharacterCasing = CharacterCasing.Upper
        ' Clears each box's old binding so that the Add calls below cannot raise a
        ' duplicate-binding error when this method runs again.
        For Each c As Control In New Control() {txtFACID, txtFNAME, txtCO, txtAB, txtDIS, txtYear, txtFRS_ID, txtGEOID, txtFSIC, txtFNAICS, cbxFACSUBCO}
            c.DataBindings.Clear()
        Next
        txtFACID.DataBindings.Add("Text", SourceFAC, "FACID")
        txtFNAME.DataBindings.Add("Text", SourceFAC, "FNAME")
        txtCO.DataBindings.Add("Text", SourceFAC, "CO")
        txtAB.DataBindings.Add("Text", SourceFAC, "AB")
        txtDIS.DataBindings.Add("Text", SourceFAC, "DIS")
        txtYear.DataBindings.Add("Text", SourceFAC, "YEAR")
        txtFRS_ID.DataBindings.Add("Text", SourceFAC, "FRS_ID")
        txtGEOID.DataBindings.Add("Text", SourceFAC, "GEOID")
        ' The SIC and NAICS codes use a null value of "", so an empty box stores a null instead of
        ' failing on a numeric column.
        txtFSIC.DataBindings.Add("Text", SourceFAC, "FSIC", True, DataSourceUpdateMode.OnValidation, "")
        txtFNAICS.DataBindings.Add("Text", SourceFAC, "FNAICS", True, DataSourceUpdateMode.OnValidation, "")
        cbxFACSUBCO.DataBindings.Add("Text", SourceFAC, "FACSUBCO")
    End Sub

    ''' <summary>
    ''' Binds the address and location section. The coordinate system, datum and spheroid go
    ''' through the Binding fields so their Format and Parse handlers map codes to display text.
    ''' </summary>
    Private Sub FacAddressDataBind()
        ' Upper casing applies only to typing. Values written from code or read from the record
        ' keep their own case.
        txtFSTREET.CharacterCasing = CharacterCasing.Upper
        txtFCITY.CharacterCasing = CharacterCasing.Upper
        txtSpheroid.CharacterCasing = CharacterCasing.Upper
        txtMethodCdata.CharacterCasing = CharacterCasing.Upper
        For Each c As Control In New Control() {txtFSTREET, txtFCITY, txtFZIP, txtZIPEXT, ComboBox4, ComboBox1, txtSpheroid, ComboBox2, txtXEast, txtY_USERCOORD,
                txtMethodCdata, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox21, TextBox22, TextBox23, TextBox24}
            c.DataBindings.Clear()
        Next
        txtFSTREET.DataBindings.Add("Text", SourceFAC, "FSTREET")
        txtFCITY.DataBindings.Add("Text", SourceFAC, "FCITY")
        txtFZIP.DataBindings.Add("Text", SourceFAC, "FZIP")
        txtZIPEXT.DataBindings.Add("Text", SourceFAC, "FZIPEXT")
        ' The coordinate system, datum and spheroid bindings go into WithEvents fields so their
        ' Format and Parse handlers translate codes through CodeToText.
        CoordsysType = New Binding("Text", SourceFAC, "COORD_SYS")
        ComboBox4.DataBindings.Add(CoordsysType)
        DatumType = New Binding("Text", SourceFAC, "DATUM")
        ComboBox1.DataBindings.Add(DatumType)
        SpheroidType = New Binding("Text", SourceFAC, "SPHEROID")
        txtSpheroid.DataBindings.Add(SpheroidType)
        ' The zone and the user coordinates are bound with a null value of "", so leaving them
        ' blank stores a null.
        ComboBox2.DataBindings.Add("Text", SourceFAC, "UTMZONE", True, DataSourceUpdateMode.OnValidation, "")
        txtXEast.DataBindings.Add("Text", SourceFAC, "X_USERCOORD", True, DataSourceUpdateMode.OnValidation, "")
        txtY_USERCOORD.DataBindings.Add("Text", SourceFAC, "Y_USERCOORD", True, DataSourceUpdateMode.OnValidation, "")
        txtMethodCdata.DataBindings.Add("Text", SourceFAC, "LOC_METH")
        ' The converted values SaveFACData stores. NAD27 latitude and longitude (TextBox19/20) have
        ' no column and are only shown.
        TextBox13.DataBindings.Add("Text", SourceFAC, "UE_NAD27")
        TextBox14.DataBindings.Add("Text", SourceFAC, "UN_NAD27")
        TextBox15.DataBindings.Add("Text", SourceFAC, "UE_NAD83")
        TextBox16.DataBindings.Add("Text", SourceFAC, "UN_NAD83")
        TextBox17.DataBindings.Add("Text", SourceFAC, "LAT_NAD83")
        TextBox18.DataBindings.Add("Text", SourceFAC, "LON_NAD83")
        TextBox21.DataBindings.Add("Text", SourceFAC, "LON_WGS84")
        TextBox22.DataBindings.Add("Text", SourceFAC, "LAT_WGS84")
        TextBox23.DataBindings.Add("Text", SourceFAC, "UE_WGS84")
        TextBox24.DataBindings.Add("Text", SourceFAC, "UN_WGS84")
        ' These handlers are added on every call, after the bindings above have been created.
        AddHandler txtFZIP.Validating, AddressOf NumericField_Validating
        AddHandler txtZIPEXT.Validating, AddressOf NumericField_Validating
    End Sub

    Private Sub FacContactDataBind()
        ' Upper-cases the contact name and mailing address boxes. The phone, area code and zip
        ' boxes are left as typed.
        For Each c As TextBox In New TextBox() {txtPCONTACT, txtMNAME, txtMCONTACT, txtMSTREET, txtMCITY, txtMSTATE}
            c.CharacterCasing = CharacterCasing.Upper
        Next
        For Each c As TextBox In New TextBox() {txtPCONTACT, txtAREAC, txtPHONE, txtNumEmployees, txtMNAME, txtMCONTACT, txtMSTREET, txtMCITY, txtMSTATE, txtMZIP, txtMZIPEXT}
            c.DataBindings.Clear()
        Next
        txtPCONTACT.DataBindings.Add("Text", SourceFAC, "PCONTACT")
        txtAREAC.DataBindings.Add("Text", SourceFAC, "AREAC")
        txtPHONE.DataBindings.Add("Text", SourceFAC, "PHONE")
        ' The employee count is bound with a null value of "", so an empty box stores a null. Its
        ' numeric check comes from the Handles clause on NumericField_Validating.
        txtNumEmployees.DataBindings.Add("Text", SourceFAC, "NEMP", True, DataSourceUpdateMode.OnValidation, "")
        txtMNAME.DataBindings.Add("Text", SourceFAC, "MNAME")
        txtMCONTACT.DataBindings.Add("Text", SourceFAC, "MCONTACT")
        txtMSTREET.DataBindings.Add("Text", SourceFAC, "MSTREET")
        txtMCITY.DataBindings.Add("Text", SourceFAC, "MCITY")
        txtMSTATE.DataBindings.Add("Text", SourceFAC, "MSTATE")
        txtMZIP.DataBindings.Add("Text", SourceFAC, "MZIP")
        txtMZIPEXT.DataBindings.Add("Text", SourceFAC, "MZIPEXT")
        ' Area code, phone and mailing zip boxes get the blank-or-numeric check after their
        ' bindings are added.
        For Each c As TextBox In New TextBox() {txtAREAC, txtPHONE, txtMZIP, txtMZIPEXT}
            AddHandler c.Validating, AddressOf NumericField_Validating
        Next
    End Sub

    ''' <summary>
    ''' COORD_SYS codes, for example "U11" shows as "UTM 11 (kilometers)". Other codes show raw and
    ''' a null shows blank. The strings are the ones UpdateFacilityOriginWGS and Button6 test.
    ''' </summary>
    Private Sub CoordsysType_Format(sender As Object, e As ConvertEventArgs) Handles CoordsysType.Format
        e.Value = CodeToText(e.Value, CoordsysCodes, CoordsysTexts)
    End Sub
    Private Sub CoordsysType_Parse(sender As Object, e As ConvertEventArgs) Handles CoordsysType.Parse
        ' Uses the same lists with the roles swapped. "UTM 10 (kilometers)" stores "U10", and text
        ' not in the list is stored as typed.
        e.Value = CodeToText(e.Value, CoordsysTexts, CoordsysCodes)
    End Sub
    Private Sub DatumType_Format(sender As Object, e As ConvertEventArgs) Handles DatumType.Format
        ' Shows a datum code in full, for example "WGS84" as "WGS84 - World Geodetic System 1984".
        e.Value = CodeToText(e.Value, DatumCodes, DatumTexts)
    End Sub
    Private Sub DatumType_Parse(sender As Object, e As ConvertEventArgs) Handles DatumType.Parse
        ' Maps full datum text back to its code, for example "NAD83 - North American Datum 1983"
        ' to "NAD83".
        e.Value = CodeToText(e.Value, DatumTexts, DatumCodes)
    End Sub
    ''' <summary>
    ''' No display names for spheroid codes exist, so the code is shown as stored; a null shows
    ''' blank and blank is stored as "".
    ''' </summary>
    Private Sub SpheroidType_Format(sender As Object, e As ConvertEventArgs) Handles SpheroidType.Format, SpheroidType.Parse
        ' Empty lists make every lookup miss, so CodeToText returns the value unchanged, except
        ' that null becomes "".
        e.Value = CodeToText(e.Value, New String() {}, New String() {})
    End Sub

    ''' <summary>
    ''' Parallel arrays: the code at index i pairs with the text at index i. A new code must be
    ''' added at the same position in both arrays, or lookups return the wrong text or run past the
    ''' end.
    ''' </summary>
    Private Shared ReadOnly CoordsysCodes As String() = {"DD", "U10", "U11"}
    Private Shared ReadOnly CoordsysTexts As String() = {"Lat and Long (decimal degrees)", "UTM 10 (kilometers)", "UTM 11 (kilometers)"}
    ''' <summary>
    ''' Parallel to DatumTexts in the same way. The order must match entry for entry.
    ''' </summary>
    Private Shared ReadOnly DatumCodes As String() = {"NAD27", "NAD83", "WGS84"}
    Private Shared ReadOnly DatumTexts As String() = {"NAD27 - North American Datum 1927", "NAD83 - North American Datum 1983", "WGS84 - World Geodetic System 1984"}

    ''' <summary>
    ''' Maps a value found in fromList to the entry at the same place in toList. Other values are
    ''' kept, and DBNull becomes "".
    ''' </summary>
    Private Shared Function CodeToText(value As Object, fromList As String(), toList As String()) As Object
        ' Both DBNull and Nothing become "", so a control never receives a null Text.
        If IsDBNull(value) OrElse value Is Nothing Then Return ""
        ' Array.IndexOf uses the string's equality, which is exact and case-sensitive, so "u11" is
        ' not found. A non-string value is first converted with CStr.
        Dim i As Integer = Array.IndexOf(fromList, CStr(value))
        ' A miss (-1) returns the original object, not its string form, so an unlisted value
        ' passes through with its type unchanged.
        Return If(i >= 0, toList(i), value)
    End Function

    ''' <summary>
    ''' Same blank-allowed numeric rule as txtFSIC: blank passes, other text must be numeric. The
    ''' text-column boxes join in their DataBind after their binding: Mono's binding sets e.Cancel
    ''' from its own push, so this handler must run after it to keep a refusal.
    ''' </summary>
    Private Sub NumericField_Validating(sender As Object, e As CancelEventArgs) Handles TextBox1.Validating, txtNumEmployees.Validating
        ' Assumes the sender is a TextBox. Every control attached in this file is one.
        Dim box As TextBox = CType(sender, TextBox)
        ' Same rule as the per-box handlers, shared by every box attached here.
        If box.Text <> "" AndAlso Not IsNumeric(box.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            box.SelectionStart = 0
            box.SelectionLength = box.Text.Length
            ' There is no Else setting Cancel to False, so a refusal already set on e is never
            ' undone here.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Mono's binding cannot turn blank text into a number, so leaving an empty numeric box would
    ''' fail validation and keep the focus there. Blank text is stored as a null instead.
    ''' </summary>
    Private Sub AllowBlankNumbers()
        ' Walks every binding in this form's BindingContext for SourceFAC, that is, every control
        ' bound to the facility record. Bindings created after this call do not get the handler.
        For Each b As Binding In BindingContext(SourceFAC).Bindings
            ' Runs after any Format or Parse handlers already attached to the same binding, so it
            ' sees their output.
            AddHandler b.Parse, AddressOf BlankToNull
        Next
    End Sub
    Private Shared Sub BlankToNull(sender As Object, e As ConvertEventArgs)
        ' Acts only when the target column is not a string and the text is blank. An empty
        ' employee count becomes DBNull, while an empty FNAME stays "".
        If e.DesiredType IsNot GetType(String) AndAlso TypeOf e.Value Is String AndAlso CStr(e.Value) = "" Then e.Value = DBNull.Value
    End Sub

    ''' <summary>
    ''' Mono's bindings write a box's value back whenever the box validates, changed or not, and
    ''' that marks the record changed. A row whose values all equal its original ones (a null and
    ''' "" counting as equal) is set back to unchanged, so no save question is asked for it.
    ''' </summary>
    Private Sub DtFAC_RowChanged(sender As Object, e As DataRowChangeEventArgs)
        ' Only edits that leave the row Modified are checked. The Commit event raised by
        ' AcceptChanges below fails this test, so the handler does not run again.
        If e.Action <> DataRowAction.Change OrElse e.Row.RowState <> DataRowState.Modified Then Exit Sub
        ' Mono's bindings do not re-read a row changed from code or through another box: the hidden boxes (FSIC, WGS84 origin, zone) read it here.
        For Each b As Control In Panel1.Controls
            ' ReadValue sets each box's text from the record. The TextChanged that follows finds
            ' the text equal to the record in WrittenBox_TextChanged, so nothing is written back.
            If b.DataBindings("Text") IsNot Nothing Then b.DataBindings("Text").ReadValue()
        Next
        For Each c As DataColumn In DtFAC.Columns
            ' Reads each column's Original and Current versions. These exist for any row in the
            ' Modified state.
            Dim was As Object = e.Row(c, DataRowVersion.Original), now As Object = e.Row(c)
            ' DBNull.Equals(DBNull) is True, so two nulls match. The one extra match is an
            ' original null whose current value is "". A single real difference stops the check
            ' and leaves the row Modified.
            If Not was.Equals(now) AndAlso Not (IsDBNull(was) AndAlso now.Equals("")) Then Exit Sub
        Next
        ' Copies the current values into Original and sets the row back to Unchanged, so the
        ' record no longer counts as edited.
        e.Row.AcceptChanges()
    End Sub

    ''' <summary>
    ''' True while WrittenBox_TextChanged is reading or writing a binding. The ReadValue, the text
    ''' reset and the row change from WriteValue all raise TextChanged again, and this flag makes
    ''' those nested calls return at once.
    ''' </summary>
    Private WritingBack As Boolean
    ''' <summary>
    ''' Pickers (SelectForm, fdeKMLGetLocation, GetAddressInfo, Button9) and CalculateScores write
    ''' these boxes from code. Mono pushes a binding only when its control validates, so a value written while the
    ''' box has no focus is pushed here. ReadValue shows what the record holds: if that differs,
    ''' the text was written from code and goes to the record.
    ''' </summary>
    Private Sub WrittenBox_TextChanged(sender As Object, e As EventArgs) Handles txtFSIC.TextChanged, txtFNAICS.TextChanged, txtMethodCdata.TextChanged,
            txtSIC_FEEREG.TextChanged, txtXEast.TextChanged, txtY_USERCOORD.TextChanged, ComboBox4.TextChanged, ComboBox1.TextChanged, ComboBox2.TextChanged,
            ComboBox4.SelectedIndexChanged, ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged,
            txtMNAME.TextChanged, txtMSTREET.TextChanged, txtMCITY.TextChanged, txtMZIP.TextChanged, txtMZIPEXT.TextChanged, txtMCONTACT.TextChanged,
            txtPROXIMITY.TextChanged, txtProximityMethod.TextChanged, txtCANCEREPP.TextChanged, txtNONCANCEREPP.TextChanged, txtACUTEEPP.TextChanged,
            txtCHRONICEPP.TextChanged, txtCANCERDAP.TextChanged, txtNONCANCERDAP.TextChanged, txtACUTEDAP.TextChanged, txtCHRONICDAP.TextChanged, txtTS.TextChanged, txtMEMO_FAC.TextChanged
        ' One handler serves text and selection changes on text boxes and combo boxes alike.
        Dim box As Control = CType(sender, Control)
        ' Mono's ComboBox keeps its selected item when its text is blanked and raises no event when
        ' that item's text is set again, so the selection goes with the text; an item chosen from
        ' code then shows as SelectedIndexChanged.
        If TypeOf box Is ComboBox AndAlso box.Text = "" Then CType(box, ComboBox).SelectedIndex = -1
        ' The current Text binding. Nothing is written if the control has none.
        Dim b As Binding = box.DataBindings("Text")
        ' A focused box pushes its own value when it validates. With no current record (Count of
        ' 0) there is nothing to write to.
        If WritingBack OrElse box.Focused OrElse b Is Nothing OrElse SourceFAC.Count = 0 Then Exit Sub
        WritingBack = True
        Try
            ' Keeps the text as written, because the ReadValue call below replaces it with the
            ' record's value.
            Dim written As String = box.Text
            ' ReadValue goes through the Format handler, so a coordinate code comes back as its
            ' display text and compares like for like with the written text.
            b.ReadValue()
            ' Example: code sets txtFSIC to "2911" while the record holds "1311". ReadValue shows
            ' "1311", the texts differ, so "2911" is put back and pushed. If the record already
            ' held "2911", nothing is written.
            If box.Text <> written Then
                box.Text = written
                ' WriteValue runs the Parse handlers, including BlankToNull, so display text is
                ' stored as its code and a blank number is stored as a null.
                b.WriteValue()
            End If
        Finally
            ' Cleared in Finally so that an exception during ReadValue or WriteValue does not
            ' leave every later change ignored.
            WritingBack = False
        End Try
    End Sub
End Class
