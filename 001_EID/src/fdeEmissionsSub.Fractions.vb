' Supports the emission-fraction fields of this form: a binding pair shows and stores the CR_FLAG
' code, and two methods fill the fraction boxes. GetFractions looks up PM10/PM2.5 or ROG/VOC
' fractions for the process SCC and year in a utility Access database, and uses fixed defaults
' when no row matches. UpdateFractionTables rebuilds the two ratio boxes from the stored emissions
' of the six related pollutants, with the value being typed in for the current pollutant in place
' of its stored one.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports EID.GlobalUtilities
Partial Public Class fdeEmissionsSub
    Inherits System.Windows.Forms.Form

    Private WithEvents CR_FLAG As System.Windows.Forms.Binding

    ''' <summary>
    ''' Turns the stored code into its display label. CStr lets a numeric 2 match "2". DBNull and
    ''' any code outside 0 to 3 show as an empty box.
    ''' </summary>
    Private Sub CR_FLAG_Format(sender As Object, e As ConvertEventArgs) Handles CR_FLAG.Format
        If Not IsDBNull(e.Value) Then
            Select Case CStr(e.Value)
                Case "0"
                    e.Value = "0 - Original Record"
                Case "1"
                    e.Value = "1 - Calculation from PM/TOG"
                Case "2"
                    e.Value = "2 - Calculation from PM10/ROG"
                Case "3"
                    e.Value = "3 - Calculation from PM2.5/VOC"
                Case Else
                    e.Value = ""
            End Select
        Else
            e.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Reverses CR_FLAG_Format by reading TextBox11.Text rather than e.Value. The labels must match
    ''' the Format strings exactly, or the value written back is an empty string.
    ''' </summary>
    Private Sub CR_FLAG_Parse(sender As Object, e As ConvertEventArgs) Handles CR_FLAG.Parse
        Select Case TextBox11.Text
            Case "0 - Original Record"
                e.Value = 0
            Case "1 - Calculation from PM/TOG"
                e.Value = 1
            Case "2 - Calculation from PM10/ROG"
                e.Value = 2
            Case "3 - Calculation from PM2.5/VOC"
                e.Value = 3
            Case Else
                e.Value = ""
        End Select
    End Sub
    ''' <summary>
    ''' Fills txtFRAC_1/txtFRAC_2 and their labels for the pollutant in txtPOL. A pollutant code
    ''' outside the two groups leaves the boxes unchanged.
    ''' </summary>
    Public Sub GetFractions()
        Dim RecordTbl As New DataTable
        Dim connection As OleDbConnection = Nothing
        Dim sSQL As String = ""
        Dim Row As DataRow
        Dim SCC As String
        SCC = fdeAddFormPanels.GetPROCESSSCC(DEV, PROID, FACID, CO, AB, DIS, YEAR)
        Try
            connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
            connection.Open()
            ' OleDb binds ? markers by position, so the two parameters below must stay in this
            ' order. Their names are not used.
            sSQL = "SELECT * FROM FRACTION WHERE SCC=? AND (YEAR=0 OR YEAR=?) ORDER BY YEAR"
            Dim ada As New OleDbDataAdapter(sSQL, connection)
            ada.SelectCommand.Parameters.Add("@SCC", OleDbType.Double).Value = SCC
            ada.SelectCommand.Parameters.Add("@YEAR", OleDbType.Double).Value = YEAR
            RecordTbl.Clear()
            ada.Fill(RecordTbl)
            ' The connection is closed here once the table is filled, and again in Finally for the
            ' error path. A second Close on a closed connection does nothing.
            connection.Close()
            If RecordTbl.Rows.Count <> 0 Then
                ' Each matching row overwrites the boxes, so the last row returned wins. Rows for
                ' YEAR=0 and for the exact year both match, and the query orders them by YEAR so
                ' the exact-year row comes last.
                For Each Row In RecordTbl.Rows
                    Select Case txtPOL.Text
                        Case "11101", "85101", "88101"
                            ' A DBNull field fails this conversion. The error lands in the Catch
                            ' and the boxes are left partly filled.
                            txtFRAC_1.Text = Row("FRPM10")
                            txtFRAC_2.Text = Row("FRPM2_5")
                            lblFRAC_1.Text = "Fraction PM10"
                            lblFRAC_2.Text = "Fraction PM2.5"
                        Case "16113", "43104", "43101"
                            txtFRAC_1.Text = Row("FROG")
                            txtFRAC_2.Text = Row("FRVOC")
                            lblFRAC_1.Text = "Fraction ROG"
                            lblFRAC_2.Text = "Fraction VOC"
                    End Select
                Next
            Else
                ' The fixed defaults apply only when no FRACTION row matches either the SCC with
                ' year 0 or the exact year.
                Select Case txtPOL.Text
                    Case "11101", "85101", "88101"
                        txtFRAC_1.Text = "0.7"
                        txtFRAC_2.Text = "0.42"
                        lblFRAC_1.Text = "Fraction PM10"
                        lblFRAC_2.Text = "Fraction PM2.5"
                    Case "16113", "43104", "43101"
                        txtFRAC_1.Text = "0.6986"
                        txtFRAC_2.Text = "0.6986"
                        lblFRAC_1.Text = "Fraction ROG"
                        lblFRAC_2.Text = "Fraction VOC"
                End Select
            End If
        Catch ex As Exception
            ' Errors are shown to the user and swallowed, so callers cannot tell whether the boxes
            ' were updated.
            MsgBox(ex.ToString)
        Finally
            If connection IsNot Nothing Then connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the stored emissions of PM (11101), PM10 (85101), PM2.5 (88101), TOG (43101), VOC
    ''' (43104) and ROG (16113). The one matching txtPOL is then replaced with Val(txtEMS.Text), so
    ''' the ratios reflect the unsaved entry. Val turns non-numeric text into 0 and reads "12abc" as
    ''' 12.
    ''' </summary>
    Public Sub UpdateFractionTables()
        PM = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "11101", FACID, CO, AB, DIS, YEAR)
        PM10 = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "85101", FACID, CO, AB, DIS, YEAR)
        PM25 = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "88101", FACID, CO, AB, DIS, YEAR)
        TOG = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "43101", FACID, CO, AB, DIS, YEAR)
        VOC = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "43104", FACID, CO, AB, DIS, YEAR)
        ROG = fdeAddFormPanels.GetPOLEMS(txtDIV.Text, TextBox2.Text, "16113", FACID, CO, AB, DIS, YEAR)
        ' PM codes set TextBox4 = PM2.5/PM and TextBox7 = PM10/PM. TOG, ROG and VOC codes set
        ' TextBox4 = VOC/TOG and TextBox7 = ROG/TOG. A zero denominator puts N/A in both boxes,
        ' and a zero numerator puts N/A only in its own box.
        Select Case txtPOL.Text
            Case "11101"
                PM = Val(txtEMS.Text)
                If PM <> 0 Then
                    If PM25 <> 0 Then
                        TextBox4.Text = PM25 / PM
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If PM10 <> 0 Then
                        TextBox7.Text = PM10 / PM
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
            ' Example: with PM10 typed as 7, a stored PM of 10 and a stored PM2.5 of 4, TextBox4
            ' shows 0.4 and TextBox7 shows 0.7. The denominator here is the stored PM.
            Case "85101"
                PM10 = Val(txtEMS.Text)
                If PM <> 0 Then
                    If PM25 <> 0 Then
                        TextBox4.Text = PM25 / PM
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If PM10 <> 0 Then
                        TextBox7.Text = PM10 / PM
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
            ' Same as the PM cases, but the typed value replaces PM2.5, so only TextBox4 follows
            ' the entry.
            Case "88101"
                PM25 = Val(txtEMS.Text)
                If PM <> 0 Then
                    If PM25 <> 0 Then
                        TextBox4.Text = PM25 / PM
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If PM10 <> 0 Then
                        TextBox7.Text = PM10 / PM
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
            ' Editing TOG changes the denominator, so both ratios follow the typed value. A typed
            ' 0 gives N/A in both boxes.
            Case "43101"
                TOG = Val(txtEMS.Text)
                If TOG <> 0 Then
                    If VOC <> 0 Then
                        TextBox4.Text = VOC / TOG
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If ROG <> 0 Then
                        TextBox7.Text = ROG / TOG
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
            Case "16113"
                ' The ratios use the stored TOG as denominator. If no TOG is stored, both boxes
                ' show N/A whatever ROG is typed.
                ROG = Val(txtEMS.Text)
                If TOG <> 0 Then
                    If VOC <> 0 Then
                        TextBox4.Text = VOC / TOG
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If ROG <> 0 Then
                        TextBox7.Text = ROG / TOG
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
            Case "43104"
                ' Editing VOC can only change TextBox4. TextBox7 still uses the stored ROG and
                ' TOG.
                VOC = Val(txtEMS.Text)
                If TOG <> 0 Then
                    If VOC <> 0 Then
                        TextBox4.Text = VOC / TOG
                    Else
                        TextBox4.Text = "N/A"
                    End If
                    If ROG <> 0 Then
                        TextBox7.Text = ROG / TOG
                    Else
                        TextBox7.Text = "N/A"
                    End If
                Else
                    TextBox4.Text = "N/A"
                    TextBox7.Text = "N/A"
                End If
        End Select
    End Sub
End Class
