' Converts coordinates between latitude/longitude, Teale Albers and UTM zones 10 and 11 on the
' NAD27, NAD83 and WGS84 datums. It handles either one point typed into the form or every row of a
' CSV file or spreadsheet. Each path sets the shared fields for input system, datum and units. It
' then calls GeoInitialize once, followed by a SetDatumInputOutput call before each Convert
' routine, so that all nine system and datum results are filled in. Finally it takes the one
' result that the output choice names. GetCoordinates serves the single-point tab and runs
' whenever either list or either coordinate box changes; Button3_Click drives the batch path
' through ConvertExcelFile or ConvertCSVFile, which overwrite the same Input and Output fields.
Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' The form for both tabs. Its fields carry the current selections between event handlers and
''' conversion routines instead of being passed as arguments.
''' </summary>
Public Class GeoTransForm

    ''' <summary>
    ''' Input system code (DD, U10, U11 or TA), datum text and unit word. ListBox1 sets all three;
    ''' the batch routines overwrite InputUnits for each row. A unit word of kilometers makes UTM
    ''' input be scaled by 1000.
    ''' </summary>
    Dim InputCoordSys As String
    Dim InputDatum As String
    Dim InputUnits As String

    ''' <summary>
    ''' Output choice (DD, UTM or TA) with datum and unit words. ListBox2 sets them for the
    ''' single-point tab; a batch run overwrites them from ComboBox1.
    ''' </summary>
    Dim OutputCoordSys As String
    Dim OutputDatum As String
    Dim OutputUnits As String

    ''' <summary>
    ''' Working copies of the system code and datum for the point being converted. GetCoordinates
    ''' fills them from the Input fields and the batch routines fill them from each row. They are
    ''' compared against upper-case codes such as NAD83.
    ''' </summary>
    Dim CoordSys As String
    Dim Datum As String

    ''' <summary>
    ''' Input coordinates: x is longitude or easting and y is latitude or northing. UTM input in
    ''' kilometers is scaled to meters in place, so after a conversion these no longer hold the
    ''' typed values.
    ''' </summary>
    Dim xin As Double
    Dim yin As Double
    ''' <summary>
    ''' Input UTM zone, 10 or 11. The batch routines share this field and overwrite it for each UTM
    ''' row.
    ''' </summary>
    Dim zin As Integer

    ''' <summary>
    ''' Paths chosen with the browse buttons. Button3_Click reads these fields, not the text boxes
    ''' that display them.
    ''' </summary>
    Dim InputFile As String
    Dim OutputFile As String
    Dim TempInputFile As String

    ''' <summary>
    ''' Setting a selected index to 0 raises SelectedIndexChanged, so ListBox1 and then ListBox2
    ''' fill the Input and Output fields and each converts the empty point once, which Val reads as
    ''' 0.
    ''' </summary>
    Private Sub GeoTransForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Form initialization

        ListBox1.SelectedIndex = 0
        ' After this line the output fields are set, so the conversion that ListBox2 triggers is
        ' the first one that can fill the output boxes.
        ListBox2.SelectedIndex = 0
        ' Gives the batch target list a default choice, which Button3_Click reads as text.
        ComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Converts the typed point into every combination of system and datum. It then writes the one
    ''' selected by the output fields into TextBox15 and TextBox16, and for UTM output also writes
    ''' the zone into TextBox1. The locals start at zero on each call, so any combination the input
    ''' branch does not compute is displayed as 0.
    ''' </summary>
    Sub GetCoordinates()

        Dim LatLatNAD27 As Double
        Dim LongLongNAD27 As Double
        Dim LatLongNAD83 As Double
        Dim LongLongNAD83 As Double
        Dim LatLatWGS84 As Double
        Dim LongLongWGS84 As Double

        Dim UTMeastNAD83 As Double
        Dim UTMnorthNAD83 As Double
        Dim UTMeastNAD27 As Double
        Dim UTMnorthNAD27 As Double
        Dim UTMeastWGS84 As Double
        Dim UTMnorthWGS84 As Double

        Dim EastTeNAD83 As Double
        Dim NorthTeNAD83 As Double
        Dim EastTeNAD27 As Double
        Dim NorthTeNAD27 As Double
        Dim EastTeWGS84 As Double
        Dim NorthTeWGS84 As Double

        ' Declared False and never changed in this routine, so each If OverrideUTMzone below takes
        ' its Else branch.
        Dim OverrideUTMzone As Boolean = False
        Dim utmzone As Integer
        Dim OutZone As Integer
        Dim CoordSys2 As Integer

        LatLatNAD27 = 0.0
        LongLongNAD27 = 0.0
        LatLongNAD83 = 0.0
        LongLongNAD83 = 0.0
        LatLatWGS84 = 0.0
        LongLongWGS84 = 0.0

        UTMeastNAD83 = 0.0
        UTMnorthNAD83 = 0.0
        UTMeastNAD27 = 0.0
        UTMnorthNAD27 = 0.0
        UTMeastWGS84 = 0.0
        UTMnorthWGS84 = 0.0

        EastTeNAD83 = 0.0
        NorthTeNAD83 = 0.0
        EastTeNAD27 = 0.0
        NorthTeNAD27 = 0.0
        EastTeWGS84 = 0.0
        NorthTeWGS84 = 0.0

        ' GeoInitialize runs before any SetDatumInputOutput or Convert call on every conversion,
        ' both here and once per batch row.
        GeoInitialize()
        CoordSys = InputCoordSys
        Datum = InputDatum

        ' Val reads the leading number and stops at the first character it cannot use. For
        ' example, '12.5x' gives 12.5 and an empty box gives 0, so text that is still being typed
        ' converts without error.
        xin = Val(TextBox13.Text)
        yin = Val(TextBox14.Text)

        ' Dispatch on the input system. A code other than DD, TA, U10 or U11 runs no conversion,
        ' and the zeros set above are what gets displayed.
        Select Case CoordSys
            Case "DD"                               'Convert from Lat/Long
                'Default UTM zone for Lat/Long to UTM conversion.
                If OverrideUTMzone Then
                    'Zone of conversion is based on Caltrans zones.
                    'Latitude is not needed to determine zone.
                    If xin > -120 Then
                        utmzone = 10
                    Else
                        utmzone = 11
                    End If
                Else
                    'Zone of conversion is based on geodetic zones.
                    utmzone = 0
                End If
                ' The Convert routines take no datum argument, so SetDatumInputOutput is called
                ' with the input datum and the target datum just before each one. Geodetic calls
                ' pass latitude (yin) first, while Albers and UTM calls pass x first.
                SetDatumInputOutput(Datum, "NAD83")
                ' OutZone is passed to each of the three UTM calls, and whatever it holds after
                ' the WGS84 call is what TextBox1 shows.
                ConvertGeodeticToUTM(yin, xin, utmzone, UTMeastNAD83, UTMnorthNAD83, _
                                     OutZone)

                SetDatumInputOutput(Datum, "NAD27")
                ConvertGeodeticToUTM(yin, xin, utmzone, UTMeastNAD27, UTMnorthNAD27, _
                                     OutZone)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertGeodeticToUTM(yin, xin, utmzone, UTMeastWGS84, UTMnorthWGS84, _
                                     OutZone)

                ' Teale Albers results for all three datums, each computed from the same unchanged
                ' yin and xin.
                SetDatumInputOutput(Datum, "NAD83")
                ConvertGeodeticToAlbers(yin, xin, EastTeNAD83, NorthTeNAD83)

                SetDatumInputOutput(Datum, "NAD27")
                ConvertGeodeticToAlbers(yin, xin, EastTeNAD27, NorthTeNAD27)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertGeodeticToAlbers(yin, xin, EastTeWGS84, NorthTeWGS84)

                ' When the target datum equals the input datum, the input is copied instead of
                ' converted; the other datums go through ConvertGeodeticToGeodetic. For example,
                ' NAD27 input keeps its own values for NAD27 and gets converted values for NAD83
                ' and WGS84.
                If Datum = "NAD83" Then
                    LatLongNAD83 = yin
                    LongLongNAD83 = xin
                Else
                    SetDatumInputOutput(Datum, "NAD83")
                    ConvertGeodeticToGeodetic(yin, xin, LatLongNAD83, LongLongNAD83)
                End If

                If Datum = "NAD27" Then
                    LatLatNAD27 = yin
                    LongLongNAD27 = xin
                Else
                    SetDatumInputOutput(Datum, "NAD27")
                    ConvertGeodeticToGeodetic(yin, xin, LatLatNAD27, LongLongNAD27)
                End If

                If Datum = "WGS84" Then
                    LatLatWGS84 = yin
                    LongLongWGS84 = xin
                Else
                    SetDatumInputOutput(Datum, "WGS84")
                    ConvertGeodeticToGeodetic(yin, xin, LatLatWGS84, LongLongWGS84)
                End If

            ' Albers input: zone 0 is passed to all three UTM calls, and OutZone afterwards holds
            ' whatever the WGS84 call leaves in it.
            Case "TA"                               ' Convert from Teale-Albers
                utmzone = 0
                SetDatumInputOutput(Datum, "NAD83")
                ConvertAlbersToUTM(xin, yin, utmzone, UTMeastNAD83, UTMnorthNAD83, _
                                   OutZone)
                CoordSys2 = OutZone
                SetDatumInputOutput(Datum, "NAD27")
                ConvertAlbersToUTM(xin, yin, utmzone, UTMeastNAD27, UTMnorthNAD27, _
                                   OutZone)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertAlbersToUTM(xin, yin, utmzone, UTMeastWGS84, UTMnorthWGS84, _
                                   OutZone)

                ' Same copy-or-convert rule as for latitude/longitude: the matching datum keeps
                ' the typed easting and northing, and the other two go through
                ' ConvertAlbersToAlbers.
                SetDatumInputOutput(Datum, "NAD83")
                If Datum = "NAD83" Then
                    EastTeNAD83 = xin
                    NorthTeNAD83 = yin
                Else
                    ConvertAlbersToAlbers(xin, yin, EastTeNAD83, NorthTeNAD83)
                End If

                SetDatumInputOutput(Datum, "NAD27")
                If Datum = "NAD27" Then
                    EastTeNAD27 = xin
                    NorthTeNAD27 = yin
                Else
                    ConvertAlbersToAlbers(xin, yin, EastTeNAD27, NorthTeNAD27)
                End If

                SetDatumInputOutput(Datum, "WGS84")
                If Datum = "WGS84" Then
                    EastTeWGS84 = xin
                    NorthTeWGS84 = yin
                Else
                    ConvertAlbersToAlbers(xin, yin, EastTeWGS84, NorthTeWGS84)
                End If
                ' Geodetic results come last and are computed for every datum, including the input
                ' datum, with no copy shortcut.
                SetDatumInputOutput(Datum, "NAD83")
                ConvertAlbersToGeodetic(xin, yin, LatLongNAD83, LongLongNAD83)

                SetDatumInputOutput(Datum, "NAD27")
                ConvertAlbersToGeodetic(xin, yin, LatLatNAD27, LongLongNAD27)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertAlbersToGeodetic(xin, yin, LatLatWGS84, LongLongWGS84)

            ' These labels match InputCoordSys, which only ListBox1 sets to U10 or U11.
            Case "U10", "U11"                               'Convert from UTM
                ' Kilometers become meters before any conversion, so 512.3 km east becomes 512300.
                ' Meters, or any other unit word, leave xin and yin as typed.
                Select Case InputUnits
                    Case "kilometers"
                        xin = xin * 1000
                        yin = yin * 1000

                    Case "meters"
                End Select

                ' The zone comes from the system code, replacing the zin that ListBox1 set
                ' earlier.
                If CoordSys = "U10" Then
                    zin = 10
                Else
                    zin = 11
                End If
                ' utmzone is the target zone for the UTM-to-UTM steps. With the override off it
                ' equals the input zone, so the results stay in the typed zone.
                If OverrideUTMzone Then
                    If zin = 10 Then
                        utmzone = 11
                    Else
                        utmzone = 10
                    End If
                Else
                    utmzone = zin
                End If

                ' With the same datum and the same zone the input is already the answer, so it is
                ' copied and OutZone is set to the input zone. Otherwise OutZone is set to the
                ' target zone before ConvertUTMToUTM.
                If Datum = "NAD83" And Not OverrideUTMzone Then
                    UTMeastNAD83 = xin
                    UTMnorthNAD83 = yin
                    OutZone = zin
                Else
                    OutZone = utmzone
                    SetDatumInputOutput(Datum, "NAD83")
                    ConvertUTMToUTM(xin, yin, zin, UTMeastNAD83, UTMnorthNAD83, _
                                       OutZone)
                End If

                CoordSys2 = OutZone
                'Convert to UTM

                If Datum = "NAD27" And Not OverrideUTMzone Then
                    ' NAD27 input in its own zone is copied; any other datum is converted toward
                    ' utmzone.
                    UTMeastNAD27 = xin
                    UTMnorthNAD27 = yin
                Else
                    OutZone = utmzone
                    SetDatumInputOutput(Datum, "NAD27")
                    ConvertUTMToUTM(xin, yin, zin, UTMeastNAD27, UTMnorthNAD27, _
                                       OutZone)

                End If
                ' Same rule for WGS84. After this step OutZone holds what the last of the three
                ' datum steps left in it, and that value is displayed.
                If Datum = "WGS84" And Not OverrideUTMzone Then
                    UTMeastWGS84 = xin
                    UTMnorthWGS84 = yin
                Else
                    OutZone = utmzone
                    SetDatumInputOutput(Datum, "WGS84")
                    ConvertUTMToUTM(xin, yin, zin, UTMeastWGS84, UTMnorthWGS84, _
                                       OutZone)
                End If

                ' Albers and geodetic results are always computed from the input zone zin, for all
                ' three datums, including the input datum.
                SetDatumInputOutput(Datum, "NAD83")
                ConvertUTMToAlbers(xin, yin, zin, EastTeNAD83, NorthTeNAD83)

                SetDatumInputOutput(Datum, "NAD27")
                ConvertUTMToAlbers(xin, yin, zin, EastTeNAD27, NorthTeNAD27)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertUTMToAlbers(xin, yin, zin, EastTeWGS84, NorthTeWGS84)

                SetDatumInputOutput(Datum, "NAD83")
                ConvertUTMToGeodetic(xin, yin, zin, LatLongNAD83, LongLongNAD83)

                SetDatumInputOutput(Datum, "NAD27")
                ConvertUTMToGeodetic(xin, yin, zin, LatLatNAD27, LongLongNAD27)

                SetDatumInputOutput(Datum, "WGS84")
                ConvertUTMToGeodetic(xin, yin, zin, LatLatWGS84, LongLongWGS84)

        End Select

        ' The zone box starts cleared and disabled and is enabled only in the UTM branch, so DD
        ' and TA output never shows an old zone.
        TextBox1.Text = ""
        TextBox1.Enabled = False
        Label1.Enabled = False
        ' The output is chosen by OutputCoordSys, then OutputDatum, and for UTM also OutputUnits.
        ' A datum or unit word not listed here leaves TextBox15 and TextBox16 holding their
        ' previous text.
        Select Case OutputCoordSys
            ' Longitude goes to TextBox15 and latitude to TextBox16, matching the labels that
            ' ListBox2 sets for this system.
            Case "DD"
                Select Case OutputDatum
                    Case "NAD27"
                        TextBox15.Text = LongLongNAD27.ToString
                        TextBox16.Text = LatLatNAD27.ToString
                    Case "NAD83"
                        TextBox15.Text = LongLongNAD83.ToString
                        TextBox16.Text = LatLongNAD83.ToString
                    Case "WGS84"
                        TextBox15.Text = LongLongWGS84.ToString
                        TextBox16.Text = LatLatWGS84.ToString
                End Select

            ' Only this branch re-enables the zone box and label.
            Case "UTM"
                TextBox1.Enabled = True
                Label1.Enabled = True
                Select Case OutputDatum
                    Case "NAD27"
                        Select Case OutputUnits
                            ' Kilometers divide the meter results by 1000 before display, so
                            ' 4185000 m north shows as 4185. This changes only locals, which are
                            ' rebuilt on the next call.
                            Case "kilometers"
                                UTMeastNAD27 = UTMeastNAD27 / 1000
                                UTMnorthNAD27 = UTMnorthNAD27 / 1000
                                TextBox15.Text = UTMeastNAD27.ToString
                                TextBox16.Text = UTMnorthNAD27.ToString
                                ' TextBox1 receives the Integer OutZone converted to text.
                                TextBox1.Text = OutZone
                            Case "meters"
                                TextBox15.Text = UTMeastNAD27.ToString
                                TextBox16.Text = UTMnorthNAD27.ToString
                                TextBox1.Text = OutZone
                        End Select
                    Case "NAD83"
                        Select Case OutputUnits
                            Case "kilometers"
                                UTMeastNAD83 = UTMeastNAD83 / 1000
                                UTMnorthNAD83 = UTMnorthNAD83 / 1000
                                TextBox15.Text = UTMeastNAD83.ToString
                                TextBox16.Text = UTMnorthNAD83.ToString
                                TextBox1.Text = OutZone
                            Case "meters"
                                TextBox15.Text = UTMeastNAD83.ToString
                                TextBox16.Text = UTMnorthNAD83.ToString
                                TextBox1.Text = OutZone
                        End Select
                    Case "WGS84"
                        Select Case OutputUnits
                            Case "kilometers"
                                UTMeastWGS84 = UTMeastWGS84 / 1000
                                UTMnorthWGS84 = UTMnorthWGS84 / 1000
                                TextBox15.Text = UTMeastWGS84.ToString
                                TextBox16.Text = UTMnorthWGS84.ToString
                                TextBox1.Text = OutZone
                            Case "meters"
                                TextBox15.Text = UTMeastWGS84.ToString
                                TextBox16.Text = UTMnorthWGS84.ToString
                                TextBox1.Text = OutZone
                        End Select
                End Select

            ' Teale Albers output has no unit conversion and no zone; easting goes in TextBox15
            ' and northing in TextBox16.
            Case "TA"
                Select Case OutputDatum
                    Case "NAD27"
                        TextBox15.Text = EastTeNAD27.ToString
                        TextBox16.Text = NorthTeNAD27.ToString
                    Case "NAD83"
                        TextBox15.Text = EastTeNAD83.ToString
                        TextBox16.Text = NorthTeNAD83.ToString
                    Case "WGS84"
                        TextBox15.Text = EastTeWGS84.ToString
                        TextBox16.Text = NorthTeWGS84.ToString
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Reads the list item as 'system/datum/units'; for example, 'UTM10/NAD83/meters' gives U10,
    ''' NAD83 and meters. The item needs at least three slash-separated parts, otherwise aa(1) or
    ''' aa(2) raises an exception.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        'Set the Input Coordinate System choices in the original active
        'panel.

        Label43.Text = "Input: " + ListBox1.Text
        Dim aa = Split(ListBox1.Text, "/")
        ' Only the text before the first slash picks the system. A name with no matching case
        ' leaves InputCoordSys and the labels as they were for the previous choice.
        Select Case aa(0).ToString
            Case "Lat and Lon"
                InputCoordSys = "DD"
                Label30.Text = "Longitude:"
                Label29.Text = "Latitude:"
                zin = 0
            Case "UTM10"
                InputCoordSys = "U10"
                Label30.Text = "East (X):"
                Label29.Text = "North (Y):"
                zin = 10
            Case "UTM11"
                InputCoordSys = "U11"
                Label30.Text = "East (X):"
                Label29.Text = "North (Y):"
                zin = 11
            Case "Teale Albers"
                InputCoordSys = "TA"
                Label30.Text = "East (X):"
                Label29.Text = "North (Y):"
                zin = 0
        End Select

        ' The datum part is stored exactly as written in the list, and GetCoordinates compares it
        ' against codes such as NAD83.
        InputDatum = aa(1).ToString
        InputUnits = aa(2).ToString
        ' Both unit labels beside the input boxes show the unit word from the list item.
        Label26.Text = InputUnits
        Label25.Text = InputUnits

        ' Reconverts immediately, so the output boxes reflect the new reading of the same typed
        ' numbers.
        GetCoordinates()

    End Sub
    ''' <summary>
    ''' Same 'system/datum/units' parsing for the output side. Here the system name is just 'UTM'
    ''' because the zone is a result of the conversion rather than a choice.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged

        'Set the Ouput Coordinate System choices in the original active
        'panel
        Label42.Text = "Output: " + ListBox2.Text
        ' As on the input side, fewer than three slash-separated parts makes aa(1) or aa(2) raise
        ' an exception.
        Dim aa = Split(ListBox2.Text, "/")
        Select Case aa(0).ToString
            Case "Lat and Lon"
                OutputCoordSys = "DD"
                Label38.Text = "Longitude:"
                Label37.Text = "Latitude:"
            Case "UTM"
                OutputCoordSys = "UTM"
                Label38.Text = "East (X):"
                Label37.Text = "North (Y):"
            Case "Teale Albers"
                OutputCoordSys = "TA"
                Label38.Text = "East (X):"
                Label37.Text = "North (Y):"
        End Select

        ' These words decide which result GetCoordinates displays and, for UTM, whether it is
        ' divided by 1000.
        OutputDatum = aa(1).ToString
        OutputUnits = aa(2).ToString
        Label33.Text = OutputUnits
        Label34.Text = OutputUnits
        GetCoordinates()

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box, not on each keystroke. Non-numeric text is selected in full
    ''' for retyping, and e.Cancel keeps focus in the box. By then GetCoordinates has already run on
    ''' every change, through Val.
    ''' </summary>
    Private Sub TextBox13_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox13.Validating

        'Validation for inputting coordinates.

        If Not IsNumeric(TextBox13.Text) Then
            MessageBox.Show("This field only accepts numeric values.", _
                            "Input Error")
            TextBox13.SelectionStart = 0
            TextBox13.SelectionLength = TextBox13.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the second coordinate box.
    ''' </summary>
    Private Sub TextBox14_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox14.Validating

        'Validation for inputting coordinates.

        If Not IsNumeric(TextBox14.Text) Then
            MessageBox.Show("This field only accepts numeric values.", _
                            "Input Error")
            TextBox14.SelectionStart = 0
            TextBox14.SelectionLength = TextBox14.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Every change reconverts. Intermediate text such as '-' or '38.' goes through Val and gives 0
    ''' and 38.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        'Convert the input coordinate to all other coordinate choices
        GetCoordinates()

    End Sub

    ''' <summary>
    ''' Mirrors TextBox13_TextChanged for the second coordinate.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

        'Convert the input coordinate to all other coordinate choices
        GetCoordinates()

    End Sub

    ''' <summary>
    ''' Only an OK result updates InputFile, so cancelling keeps the previous choice. The extension
    ''' of the chosen file later decides between spreadsheet and CSV reading.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'This routine will display a dialog for browsing a file or folder
        Dim Dialog As New OpenFileDialog()
        Dialog.Filter = "All Files (*.*)|*.*"
        'Set the initial filter to display in the dialog
        Dialog.FilterIndex = 2
        'Ensure the dialog starts where the user left off last time
        Dialog.RestoreDirectory = True
        'Display the dialog and if user clicks OK we grab the file/folder name and
        'print it to our TextBox
        If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = Dialog.FileName 'FileName property holds the file/folder name
            InputFile = Dialog.FileName
        End If
    End Sub
    ''' <summary>
    ''' Chooses the output CSV path; as with the input, only an OK result changes OutputFile.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Dialog As New SaveFileDialog()
        Dialog.Filter = "Comma-Separated Values (*.csv)|*.csv"
        'Set the initial filter to display in the dialog
        Dialog.FilterIndex = 2
        'Ensure the dialog starts where the user left off last time
        Dialog.RestoreDirectory = True
        'Display the dialog and if user clicks OK we grab the file/folder name and
        'print it to our TextBox
        If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox3.Text = Dialog.FileName 'FileName property holds the file/folder name
            OutputFile = Dialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Runs a batch. It checks both paths, confirms the output can be opened for writing, and takes
    ''' the output choice from ComboBox1 in the same 'system/datum/units' form. It then converts
    ''' according to the input extension and finally restores the single-point fields.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        'Convert a batch input file

        Dim aa
        Dim ConvStr As String
        Dim sw As StreamWriter

        ' An unset path field is Nothing, and VB compares Nothing as equal to an empty string, so
        ' both a path never chosen and an empty path stop here.
        If InputFile = "" Or OutputFile = "" Then
            MsgBox("The input or output file is missing." + _
                   "  Please complete all fields.", _
                   vbOKOnly + vbExclamation, _
                        "Invalid Parameter")
            Exit Sub
        End If

        'Test if the output file exists and is open

        Try
            ' Opening a StreamWriter creates or truncates the file. A file held open by another
            ' process therefore fails here before any row is read, and a successful test leaves
            ' the output empty.
            sw = New StreamWriter(OutputFile)
            sw.Close()
        Catch ex As Exception
            MsgBox("The output file cannot be created or overwritten." + _
                   "  The output file is currently being used by another " + _
                   "process.", vbOKOnly + vbExclamation, _
                   "Output File Opened")
            Exit Sub

        End Try

        ' Same three-part text as the lists; for example, 'UTM/NAD27/kilometers' sets UTM, NAD27
        ' and kilometers. These words are then written into every output row.
        aa = Split(ComboBox1.Text, "/")
        ConvStr = aa(0).ToString
        Select Case ConvStr
            Case "Lat and Lon"
                ' OutputCoordSys, OutputDatum and OutputUnits are the same fields the single-point
                ' tab reads; the run ends by setting them back from ListBox2.
                OutputCoordSys = "DD"
            Case "UTM"
                OutputCoordSys = "UTM"
            Case "Teale Albers"
                OutputCoordSys = "TA"
        End Select
        OutputDatum = aa(1).ToString
        OutputUnits = aa(2).ToString

        ' Only an extension of .xls, in any letter case, takes the spreadsheet path. Every other
        ' file is read as comma-separated text.
        If Path.GetExtension(InputFile).ToUpper = ".XLS" Then
            ConvertExcelFile()
            ' The copy is made after the conversion has run.
            CreateTempInputFile(InputFile)
        Else
            ConvertCSVFile()
        End If
        ' The run left the batch target and the last row's units in the single-point tab's fields.
        ListBox1_SelectedIndexChanged(ListBox1, EventArgs.Empty)
        ' Restores the input side first and then the output side, rerunning GetCoordinates on the
        ' typed point after each, so the form again shows results for the list choices.
        ListBox2_SelectedIndexChanged(ListBox2, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Copies the workbook to a fixed name in the application folder; the True argument lets
    ''' File.Copy overwrite a copy left by an earlier run.
    ''' </summary>
    Sub CreateTempInputFile(ByVal Filename As String)

        'Create a temp copy of the excel input file

        File.Copy _
            (Filename, GeoTrans.AppPath + "\tempgeotransexcel.xls", True)
    End Sub

    ''' <summary>
    ''' FileInfo.Exists returns False for a missing file and also for a path that names a directory.
    ''' </summary>
    Function FileExists(ByVal FileFullPath As String) As Boolean
        Dim f As New FileInfo(FileFullPath)
        Return f.Exists
    End Function

    ''' <summary>
    ''' Reads every row of the sheet GeoTransInputFile into a DataTable, converts each row with the
    ''' same steps as GetCoordinates, and writes one CSV line per row to OutputFile. Columns are
    ''' found by header name: X, Y, COORD_SYS, DATUM and UNITS.
    ''' </summary>
    Public Sub ConvertExcelFile()
        Dim DA As OleDb.OleDbDataAdapter

        Dim QueryString As String
        Dim dt As New DataTable
        Dim con As OleDb.OleDbConnection = Nothing
        Dim sw As StreamWriter = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The connection string opens InputFile as a workbook through an OLE DB provider, with
            ' InputFile inserted as the data source.
            con = New OleDb.OleDbConnection( _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _
                InputFile + ";Extended Properties=Excel 8.0;")
            con.Open()
            ' A sheet is queried by its name followed by $ inside brackets, so the workbook must
            ' contain a sheet named GeoTransInputFile; otherwise Fill throws and the Catch reports
            ' it.
            QueryString = "select * from [GeoTransInputFile$]"
            'Clear the data table
            dt.Columns.Clear()
            dt.Clear()
            DA = New OleDb.OleDbDataAdapter(QueryString, con)
            DA.Fill(dt)

            ' Fill has already copied every row into dt, so the connection is closed before the
            ' per-row work begins.
            con.Close()
            Dim aa As String()
            Dim OutLine As String
            Dim CoordSys2 As Integer
            Dim OverrideUTMzone As Boolean

            sw = New StreamWriter(OutputFile)
            ' The output header is always the same six columns; ZONE is filled only for UTM
            ' output.
            sw.WriteLine("X,Y,ZONE,COORD_SYS,DATUM,UNITS")
        Dim UTMzone As Integer
        Dim OutZone As Integer

        Dim LatLatNAD27 As Double
        Dim LongLongNAD27 As Double
        Dim LatLongNAD83 As Double
        Dim LongLongNAD83 As Double
        Dim LatLatWGS84 As Double
        Dim LongLongWGS84 As Double

        Dim UTMeastNAD83 As Double
        Dim UTMnorthNAD83 As Double
        Dim UTMeastNAD27 As Double
        Dim UTMnorthNAD27 As Double
        Dim UTMeastWGS84 As Double
        Dim UTMnorthWGS84 As Double

        Dim EastTeNAD83 As Double
        Dim NorthTeNAD83 As Double
        Dim EastTeNAD27 As Double
        Dim NorthTeNAD27 As Double
        Dim EastTeWGS84 As Double
        Dim NorthTeWGS84 As Double
            ' Per-row loop. All result locals and OverrideUTMzone are reset first, so a row whose
            ' COORD_SYS matches no case is still written, with zeros.
            For s As Integer = 0 To dt.Rows.Count - 1
                OverrideUTMzone = False
                LatLatNAD27 = 0.0
                LongLongNAD27 = 0.0
                LatLongNAD83 = 0.0
                LongLongNAD83 = 0.0
                LatLatWGS84 = 0.0
                LongLongWGS84 = 0.0

                UTMeastNAD83 = 0.0
                UTMnorthNAD83 = 0.0
                UTMeastNAD27 = 0.0
                UTMnorthNAD27 = 0.0
                UTMeastWGS84 = 0.0
                UTMnorthWGS84 = 0.0

                EastTeNAD83 = 0.0
                NorthTeNAD83 = 0.0
                EastTeNAD27 = 0.0
                NorthTeNAD27 = 0.0
                EastTeWGS84 = 0.0
                NorthTeWGS84 = 0.0

                GeoInitialize()

                ' The codes are upper-cased, so 'u10' and 'nad83' match, but the whole cell text
                ' must equal the code.
                CoordSys = dt.Rows(s)("COORD_SYS").ToString.ToUpper
                Datum = dt.Rows(s)("DATUM").ToString.ToUpper
                ' Unit codes DD, KM and M map to the words GetCoordinates uses. An unrecognised
                ' code leaves InputUnits from the previous row, or from ListBox1 for the first
                ' row.
                Select Case dt.Rows(s)("UNITS").ToString.ToUpper
                    Case "DD"
                        InputUnits = "decimal degrees"
                    Case "KM"
                        InputUnits = "kilometers"
                    Case "M"
                        InputUnits = "meters"
                End Select

                ' Val takes the leading number from the cell's text, so a value such as '12m'
                ' gives 12.
                xin = Val(dt.Rows(s)("X"))
                yin = Val(dt.Rows(s)("Y"))
                ' From here to the output Select, the conversion matches GetCoordinates and uses
                ' the same shared xin, yin, zin, CoordSys and Datum fields.
                Select Case CoordSys
                    Case "DD"                               'Convert from Lat/Long
                        'Default UTM zone for Lat/Long to UTM conversion.
                        If OverrideUTMzone Then
                            'Zone of conversion is based on Caltrans zones.
                            'Latitude is not needed to determine zone.
                            If xin > -120 Then
                                UTMzone = 10
                            Else
                                UTMzone = 11
                            End If
                        Else
                            'Zone of conversion is based on geodetic zones.
                            UTMzone = 0
                        End If
                        ' As in GetCoordinates, SetDatumInputOutput sets the datum pair before
                        ' each call, and latitude yin goes first for geodetic input.
                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastNAD83, UTMnorthNAD83, _
                                             OutZone)

                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastNAD27, UTMnorthNAD27, _
                                             OutZone)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastWGS84, UTMnorthWGS84, _
                                             OutZone)

                        ' Albers results for the three datums, each computed from the unchanged
                        ' row values.
                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertGeodeticToAlbers(yin, xin, EastTeNAD83, NorthTeNAD83)

                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertGeodeticToAlbers(yin, xin, EastTeNAD27, NorthTeNAD27)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertGeodeticToAlbers(yin, xin, EastTeWGS84, NorthTeWGS84)

                        ' A row already on the target datum is copied; the other datums go through
                        ' ConvertGeodeticToGeodetic.
                        If Datum = "NAD83" Then
                            LatLongNAD83 = yin
                            LongLongNAD83 = xin
                        Else
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertGeodeticToGeodetic(yin, xin, LatLongNAD83, LongLongNAD83)
                        End If

                        If Datum = "NAD27" Then
                            LatLatNAD27 = yin
                            LongLongNAD27 = xin
                        Else
                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertGeodeticToGeodetic(yin, xin, LatLatNAD27, LongLongNAD27)
                        End If

                        If Datum = "WGS84" Then
                            LatLatWGS84 = yin
                            LongLongWGS84 = xin
                        Else
                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertGeodeticToGeodetic(yin, xin, LatLatWGS84, LongLongWGS84)
                        End If

                    ' Albers rows: zone 0 goes in, and OutZone keeps whatever the last of the
                    ' three UTM calls leaves.
                    Case "TA"                               ' Convert from Teale-Albers
                        UTMzone = 0
                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastNAD83, UTMnorthNAD83, _
                                           OutZone)
                        CoordSys2 = OutZone
                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastNAD27, UTMnorthNAD27, _
                                           OutZone)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastWGS84, UTMnorthWGS84, _
                                           OutZone)

                        SetDatumInputOutput(Datum, "NAD83")
                        ' Copy-or-convert for Albers: the matching datum keeps the row's easting
                        ' and northing.
                        If Datum = "NAD83" Then
                            EastTeNAD83 = xin
                            NorthTeNAD83 = yin
                        Else
                            ConvertAlbersToAlbers(xin, yin, EastTeNAD83, NorthTeNAD83)
                        End If

                        SetDatumInputOutput(Datum, "NAD27")
                        If Datum = "NAD27" Then
                            EastTeNAD27 = xin
                            NorthTeNAD27 = yin
                        Else
                            ConvertAlbersToAlbers(xin, yin, EastTeNAD27, NorthTeNAD27)
                        End If

                        SetDatumInputOutput(Datum, "WGS84")
                        If Datum = "WGS84" Then
                            EastTeWGS84 = xin
                            NorthTeWGS84 = yin
                        Else
                            ConvertAlbersToAlbers(xin, yin, EastTeWGS84, NorthTeWGS84)
                        End If
                        ' Geodetic results are converted for all three datums, with no copy
                        ' shortcut.
                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertAlbersToGeodetic(xin, yin, LatLongNAD83, LongLongNAD83)

                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertAlbersToGeodetic(xin, yin, LatLatNAD27, LongLongNAD27)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertAlbersToGeodetic(xin, yin, LatLatWGS84, LongLongWGS84)

                    ' UTM rows. The case is reached only when the upper-cased COORD_SYS is exactly
                    ' U10 or U11.
                    Case "U10", "U11"                               'Convert from UTM

                        ' KM rows are scaled to meters first, so 612.25 becomes 612250; M and DD
                        ' leave the values unchanged.
                        Select Case InputUnits
                            Case "kilometers"
                                xin = xin * 1000
                                yin = yin * 1000

                            Case "meters"
                        End Select


                        ' A U10 row gives zone 10; the only other value reaching this case, U11,
                        ' gives zone 11.
                        If CoordSys = "U10" Then

                            zin = 10
                        Else
                            zin = 11
                        End If
                        ' OverrideUTMzone was reset to False for this row, so utmzone equals zin.
                        If OverrideUTMzone Then
                            If zin = 10 Then
                                UTMzone = 11
                            Else
                                UTMzone = 10
                            End If
                        Else
                            UTMzone = zin
                        End If

                        ' The row is copied when its datum is NAD83 and the zone is kept.
                        ' Otherwise OutZone is set to the target zone before the call.
                        If Datum = "NAD83" And Not OverrideUTMzone Then
                            UTMeastNAD83 = xin
                            UTMnorthNAD83 = yin
                            OutZone = zin
                        Else
                            OutZone = UTMzone
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertUTMToUTM(xin, yin, zin, UTMeastNAD83, UTMnorthNAD83, _
                                               OutZone)
                        End If
                        CoordSys2 = OutZone
                        'Convert to UTM

                        If Datum = "NAD27" And Not OverrideUTMzone Then
                            UTMeastNAD27 = xin
                            UTMnorthNAD27 = yin
                        Else
                            OutZone = UTMzone
                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertUTMToUTM(xin, yin, zin, UTMeastNAD27, UTMnorthNAD27, _
                                               OutZone)
                        End If
                        ' Same copy-or-convert rule for WGS84; the OutZone left after this step is
                        ' the zone that gets written.
                        If Datum = "WGS84" And Not OverrideUTMzone Then
                            UTMeastWGS84 = xin
                            UTMnorthWGS84 = yin
                        Else
                            OutZone = UTMzone
                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertUTMToUTM(xin, yin, zin, UTMeastWGS84, UTMnorthWGS84, _
                                               OutZone)
                        End If

                        ' Albers and geodetic results always start from the row's own zone zin.
                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertUTMToAlbers(xin, yin, zin, EastTeNAD83, NorthTeNAD83)

                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertUTMToAlbers(xin, yin, zin, EastTeNAD27, NorthTeNAD27)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertUTMToAlbers(xin, yin, zin, EastTeWGS84, NorthTeWGS84)

                        SetDatumInputOutput(Datum, "NAD83")
                        ConvertUTMToGeodetic(xin, yin, zin, LatLongNAD83, LongLongNAD83)

                        SetDatumInputOutput(Datum, "NAD27")
                        ConvertUTMToGeodetic(xin, yin, zin, LatLatNAD27, LongLongNAD27)

                        SetDatumInputOutput(Datum, "WGS84")
                        ConvertUTMToGeodetic(xin, yin, zin, LatLatWGS84, LongLongWGS84)
                End Select
                ' Builds one output line per row. OutputCoordSys is written as its code (DD, UTM
                ' or TA), and the unit word is preceded by ', ' including the space.
                Select Case OutputCoordSys
                    Case "DD"
                        Select Case OutputDatum
                            Case "NAD27"
                                ' A DD line with NAD27 and units 'decimal degrees' reads
                                ' '-121.5,38.5,,DD,NAD27, decimal degrees': longitude first, then
                                ' an empty zone column.
                                aa = {LongLongNAD27.ToString, ",", _
                                         LatLatNAD27.ToString, _
                                                                 ",,", OutputCoordSys, ",", _
                                      OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)

                                sw.WriteLine(OutLine)
                            Case "NAD83"
                                aa = {LongLongNAD83.ToString, ",", _
                                                LatLongNAD83.ToString, _
                                                ",,", OutputCoordSys, ",", _
                                     OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)

                                sw.WriteLine(OutLine)
                            Case "WGS84"
                                aa = {LongLongWGS84.ToString, ",", _
                                                LatLatWGS84.ToString, _
                                                               ",,", OutputCoordSys, ",", _
                                     OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)
                                sw.WriteLine(OutLine)
                        End Select

                    ' UTM lines put OutZone in the ZONE column. An OutputUnits word other than
                    ' kilometers or meters writes no line for the row.
                    Case "UTM"
                        Select Case OutputDatum
                            Case "NAD27"

                                Select Case OutputUnits
                                    Case "kilometers"
                                        ' For kilometers, the meter values are divided by 1000
                                        ' before writing, so 4185000 becomes 4185.
                                        UTMeastNAD27 = UTMeastNAD27 / 1000
                                        UTMnorthNAD27 = UTMnorthNAD27 / 1000
                                        aa = {UTMeastNAD27.ToString, ",", _
                                                                 UTMnorthNAD27.ToString, ",", _
                                             OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)

                                        sw.WriteLine(OutLine)
                                    Case "meters"
                                        ' For meters, the values are written as the conversion
                                        ' produced them.
                                        aa = {UTMeastNAD27.ToString, ",", _
                                                         UTMnorthNAD27.ToString, ",", _
                                             OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)

                                        sw.WriteLine(OutLine)
                                End Select
                            Case "NAD83"
                                Select Case OutputUnits
                                    Case "kilometers"
                                        UTMeastNAD83 = UTMeastNAD83 / 1000
                                        UTMnorthNAD83 = UTMnorthNAD83 / 1000
                                        aa = {UTMeastNAD83.ToString, ",", _
                                                         UTMnorthNAD83.ToString, _
                                             ",", OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)
                                        sw.WriteLine(OutLine)
                                    Case "meters"
                                        aa = {UTMeastNAD83.ToString, ",", _
                                                         UTMnorthNAD83.ToString, _
                                             ",", OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)

                                        sw.WriteLine(OutLine)
                                End Select
                            Case "WGS84"
                                Select Case OutputUnits
                                    Case "kilometers"
                                        UTMeastWGS84 = UTMeastWGS84 / 1000
                                        UTMnorthWGS84 = UTMnorthWGS84 / 1000
                                        aa = {UTMeastWGS84.ToString, ",", _
                                                         UTMnorthWGS84.ToString, _
                                             ",", OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)

                                        sw.WriteLine(OutLine)
                                    Case "meters"
                                        aa = {UTMeastWGS84.ToString, ",", _
                                                         UTMnorthWGS84.ToString, _
                                             ",", OutZone, ",", OutputCoordSys, ",", _
                                              OutputDatum, ", ", OutputUnits}
                                        OutLine = String.Concat(aa)

                                        sw.WriteLine(OutLine)
                                End Select
                        End Select
                    ' Albers lines hold easting, northing, an empty zone column, then the output
                    ' codes.
                    Case "TA"
                        Select Case OutputDatum
                            Case "NAD27"
                                aa = {EastTeNAD27.ToString, ",", _
                                                 NorthTeNAD27.ToString, _
                                                 ",,", OutputCoordSys, ",", _
                                      OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)
                                sw.WriteLine(OutLine)
                            Case "NAD83"
                                aa = {EastTeNAD83.ToString, ",", _
                                                 NorthTeNAD83.ToString, _
                                                 ",,", OutputCoordSys, ",", _
                                      OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)
                                sw.WriteLine(OutLine)
                            Case "WGS84"
                                aa = {EastTeWGS84.ToString, ",", _
                                                 NorthTeWGS84.ToString, _
                                                 ",,", OutputCoordSys, ",", _
                                      OutputDatum, ", ", OutputUnits}
                                OutLine = String.Concat(aa)
                                sw.WriteLine(OutLine)
                        End Select
                End Select
            Next
            ' Reached only when every row succeeded; the writer is flushed and closed before the
            ' message appears.
            sw.Close()
            Me.Cursor = Cursors.Arrow
            MsgBox("Finished", MsgBoxStyle.Information, "GeoTranslator")
        Catch ex As Exception
            ' Any failure ends the run and shows the full exception text. Rows before the failing
            ' one are written to the output, and the workbook and output file are released.
            If con IsNot Nothing Then con.Close()
            If sw IsNot Nothing Then sw.Close()
            Me.Cursor = Cursors.Arrow
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CSV counterpart of ConvertExcelFile. The first line is read and discarded as a header, and
    ''' each later line is split on commas into X, Y, COORD_SYS, DATUM and UNITS by position. Each
    ''' line is then converted and written with the same steps and the same output format.
    ''' </summary>
    Sub ConvertCSVFile()

        Dim aa As String()
        Dim OutLine As String
        Dim ConvStr As String
        Dim sr As StreamReader
        Dim sw As StreamWriter

        Dim CoordSys2 As Integer
        Dim OverrideUTMzone As Boolean
        Dim UTMzone As Integer
        Dim OutZone As Integer
        Try
            Me.Cursor = Cursors.WaitCursor

            sr = New StreamReader(InputFile)
            sw = New StreamWriter(OutputFile)

            ' This first ReadLine consumes the header, and its text is overwritten by the loop's
            ' first read.
            ConvStr = sr.ReadLine
            sw.WriteLine("X,Y,ZONE,COORD_SYS,DATUM,UNITS")
            Dim UTMeastNAD83 As Double
            Dim UTMnorthNAD83 As Double
            Dim UTMeastNAD27 As Double
            Dim UTMnorthNAD27 As Double
            Dim UTMeastWGS84 As Double
            Dim UTMnorthWGS84 As Double

            Dim LatLatNAD27 As Double
            Dim LongLongNAD27 As Double
            Dim LatLongNAD83 As Double
            Dim LongLongNAD83 As Double
            Dim LatLatWGS84 As Double
            Dim LongLongWGS84 As Double

            Dim EastTeNAD83 As Double
            Dim NorthTeNAD83 As Double
            Dim EastTeNAD27 As Double
            Dim NorthTeNAD27 As Double
            Dim EastTeWGS84 As Double
            Dim NorthTeWGS84 As Double

            ' ReadLine returns Nothing at end of file.
            Do
                ConvStr = sr.ReadLine()
                ' VB treats Nothing <> "" as False, so both blank lines and the end-of-file read
                ' skip the body, and Loop Until then stops on Nothing.
                If ConvStr <> "" Then

                    OverrideUTMzone = False
                    LatLatNAD27 = 0.0
                    LongLongNAD27 = 0.0
                    LatLongNAD83 = 0.0
                    LongLongNAD83 = 0.0
                    LatLatWGS84 = 0.0
                    LongLongWGS84 = 0.0

                    UTMeastNAD83 = 0.0
                    UTMnorthNAD83 = 0.0
                    UTMeastNAD27 = 0.0
                    UTMnorthNAD27 = 0.0
                    UTMeastWGS84 = 0.0
                    UTMnorthWGS84 = 0.0

                    EastTeNAD83 = 0.0
                    NorthTeNAD83 = 0.0
                    EastTeNAD27 = 0.0
                    NorthTeNAD27 = 0.0
                    EastTeWGS84 = 0.0
                    NorthTeWGS84 = 0.0

                    GeoInitialize()

                    ' Split treats every comma as a separator, so no value may contain one. A line
                    ' with fewer than five fields raises an exception at aa(4), which ends the run
                    ' through the Catch.
                    aa = Split(ConvStr, ",")
                    ' The assignment converts the text to Double implicitly, and non-numeric text
                    ' throws, ending the run through the Catch.
                    xin = aa(0)
                    yin = aa(1)
                    ' The codes are upper-cased but not trimmed, so a value written with a
                    ' surrounding space matches no case.
                    CoordSys = aa(2).ToUpper
                    Datum = aa(3).ToUpper
                    ' Maps KM, M and DD to the unit words; any other code keeps InputUnits from
                    ' the previous line.
                    Select Case aa(4).ToUpper
                        Case "DD"
                            InputUnits = "decimal degrees"
                        Case "KM"
                            InputUnits = "kilometers"
                        Case "M"
                            InputUnits = "meters"
                    End Select

                    ' Unrecognised system codes skip conversion, and the line is written with the
                    ' zeros set above.
                    Select Case CoordSys
                        Case "DD"                               'Convert from Lat/Long
                            'Default UTM zone for Lat/Long to UTM conversion.
                            If OverrideUTMzone Then
                                'Zone of conversion is based on Caltrans zones.
                                'Latitude is not needed to define it.
                                If xin > -120 Then
                                    UTMzone = 10
                                Else
                                    UTMzone = 11
                                End If
                            Else
                                'Zone of conversion is based on geodetic zones.
                                UTMzone = 0
                            End If
                            ' Each call is preceded by its datum pair, with latitude yin passed
                            ' first.
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastNAD83, UTMnorthNAD83, _
                                                 OutZone)

                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastNAD27, UTMnorthNAD27, _
                                                 OutZone)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertGeodeticToUTM(yin, xin, UTMzone, UTMeastWGS84, UTMnorthWGS84, _
                                                 OutZone)

                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertGeodeticToAlbers(yin, xin, EastTeNAD83, NorthTeNAD83)

                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertGeodeticToAlbers(yin, xin, EastTeNAD27, NorthTeNAD27)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertGeodeticToAlbers(yin, xin, EastTeWGS84, NorthTeWGS84)

                            ' A line already on the target datum is copied; the other datums go
                            ' through ConvertGeodeticToGeodetic.
                            If Datum = "NAD83" Then
                                LatLongNAD83 = yin
                                LongLongNAD83 = xin
                            Else
                                SetDatumInputOutput(Datum, "NAD83")
                                ConvertGeodeticToGeodetic(yin, xin, LatLongNAD83, LongLongNAD83)
                            End If

                            If Datum = "NAD27" Then
                                LatLatNAD27 = yin
                                LongLongNAD27 = xin
                            Else
                                SetDatumInputOutput(Datum, "NAD27")
                                ConvertGeodeticToGeodetic(yin, xin, LatLatNAD27, LongLongNAD27)
                            End If

                            If Datum = "WGS84" Then
                                LatLatWGS84 = yin
                                LongLongWGS84 = xin
                            Else
                                SetDatumInputOutput(Datum, "WGS84")
                                ConvertGeodeticToGeodetic(yin, xin, LatLatWGS84, LongLongWGS84)
                            End If

                        ' Albers lines: zone 0 is passed in, and OutZone keeps whatever the last
                        ' UTM call leaves.
                        Case "TA"                               ' Convert from Teale-Albers
                            UTMzone = 0
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastNAD83, UTMnorthNAD83, _
                                               OutZone)
                            CoordSys2 = OutZone
                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastNAD27, UTMnorthNAD27, _
                                               OutZone)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertAlbersToUTM(xin, yin, UTMzone, UTMeastWGS84, UTMnorthWGS84, _
                                               OutZone)

                            ' The matching datum keeps the line's easting and northing; the others
                            ' go through ConvertAlbersToAlbers.
                            SetDatumInputOutput(Datum, "NAD83")
                            If Datum = "NAD83" Then
                                EastTeNAD83 = xin
                                NorthTeNAD83 = yin
                            Else
                                ConvertAlbersToAlbers(xin, yin, EastTeNAD83, NorthTeNAD83)
                            End If

                            SetDatumInputOutput(Datum, "NAD27")
                            If Datum = "NAD27" Then
                                EastTeNAD27 = xin
                                NorthTeNAD27 = yin
                            Else
                                ConvertAlbersToAlbers(xin, yin, EastTeNAD27, NorthTeNAD27)
                            End If

                            SetDatumInputOutput(Datum, "WGS84")
                            If Datum = "WGS84" Then
                                EastTeWGS84 = xin
                                NorthTeWGS84 = yin
                            Else
                                ConvertAlbersToAlbers(xin, yin, EastTeWGS84, NorthTeWGS84)
                            End If
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertAlbersToGeodetic(xin, yin, LatLongNAD83, LongLongNAD83)

                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertAlbersToGeodetic(xin, yin, LatLatNAD27, LongLongNAD27)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertAlbersToGeodetic(xin, yin, LatLatWGS84, LongLongWGS84)

                        ' UTM lines, reached only for the upper-cased codes U10 and U11.
                        Case "U10", "U11"                               'Convert from UTM

                            ' KM lines are scaled to meters first, so 612.25 becomes 612250.
                            Select Case InputUnits
                                Case "kilometers"
                                    xin = xin * 1000
                                    yin = yin * 1000

                                Case "meters"
                            End Select

                            ' U10 gives zone 10 and U11 gives zone 11.
                            If CoordSys = "U10" Then
                                zin = 10
                            Else
                                zin = 11
                            End If
                            If OverrideUTMzone Then
                                If zin = 10 Then
                                    UTMzone = 11
                                Else
                                    UTMzone = 10
                                End If
                            Else
                                UTMzone = zin
                            End If

                            ' Copied when the datum is NAD83 and the zone is kept; otherwise
                            ' OutZone is set to the target zone before ConvertUTMToUTM.
                            If Datum = "NAD83" And Not OverrideUTMzone Then
                                UTMeastNAD83 = xin
                                UTMnorthNAD83 = yin
                                OutZone = zin
                            Else
                                OutZone = UTMzone
                                SetDatumInputOutput(Datum, "NAD83")
                                ConvertUTMToUTM(xin, yin, zin, UTMeastNAD83, UTMnorthNAD83, _
                                                   OutZone)
                            End If
                            CoordSys2 = OutZone
                            'Convert to UTM

                            If Datum = "NAD27" And Not OverrideUTMzone Then
                                UTMeastNAD27 = xin
                                UTMnorthNAD27 = yin
                            Else
                                OutZone = UTMzone
                                SetDatumInputOutput(Datum, "NAD27")
                                ConvertUTMToUTM(xin, yin, zin, UTMeastNAD27, UTMnorthNAD27, _
                                                   OutZone)
                            End If
                            If Datum = "WGS84" And Not OverrideUTMzone Then
                                UTMeastWGS84 = xin
                                UTMnorthWGS84 = yin
                            Else
                                OutZone = UTMzone
                                SetDatumInputOutput(Datum, "WGS84")
                                ConvertUTMToUTM(xin, yin, zin, UTMeastWGS84, UTMnorthWGS84, _
                                                   OutZone)
                            End If

                            ' Albers and geodetic results always start from zin.
                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertUTMToAlbers(xin, yin, zin, EastTeNAD83, NorthTeNAD83)

                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertUTMToAlbers(xin, yin, zin, EastTeNAD27, NorthTeNAD27)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertUTMToAlbers(xin, yin, zin, EastTeWGS84, NorthTeWGS84)

                            SetDatumInputOutput(Datum, "NAD83")
                            ConvertUTMToGeodetic(xin, yin, zin, LatLongNAD83, LongLongNAD83)

                            SetDatumInputOutput(Datum, "NAD27")
                            ConvertUTMToGeodetic(xin, yin, zin, LatLatNAD27, LongLongNAD27)

                            SetDatumInputOutput(Datum, "WGS84")
                            ConvertUTMToGeodetic(xin, yin, zin, LatLatWGS84, LongLongWGS84)
                    End Select
                    ' The output lines use exactly the same format as ConvertExcelFile's.
                    Select Case OutputCoordSys
                        Case "DD"
                            Select Case OutputDatum
                                Case "NAD27"
                                    ' A DD line holds longitude, latitude, an empty zone column,
                                    ' the code DD, the datum and ', ' plus the unit word.
                                    aa = {LongLongNAD27.ToString, ",", _
                                             LatLatNAD27.ToString, _
                                                                     ",,", OutputCoordSys, ",", _
                                          OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)

                                    sw.WriteLine(OutLine)
                                Case "NAD83"
                                    aa = {LongLongNAD83.ToString, ",", _
                                                    LatLongNAD83.ToString, _
                                                    ",,", OutputCoordSys, ",", _
                                         OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)

                                    sw.WriteLine(OutLine)
                                Case "WGS84"
                                    aa = {LongLongWGS84.ToString, ",", _
                                                    LatLatWGS84.ToString, _
                                                                   ",,", OutputCoordSys, ",", _
                                         OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)
                                    sw.WriteLine(OutLine)
                            End Select

                        ' UTM lines carry OutZone; a unit word other than kilometers or meters
                        ' writes nothing for the line.
                        Case "UTM"
                            Select Case OutputDatum
                                Case "NAD27"

                                    Select Case OutputUnits
                                        Case "kilometers"
                                            ' For kilometers, the values are divided by 1000
                                            ' before writing, so 4185000 becomes 4185.
                                            UTMeastNAD27 = UTMeastNAD27 / 1000
                                            UTMnorthNAD27 = UTMnorthNAD27 / 1000
                                            aa = {UTMeastNAD27.ToString, ",", _
                                                                     UTMnorthNAD27.ToString, ",", _
                                                 OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)

                                            sw.WriteLine(OutLine)
                                        Case "meters"
                                            aa = {UTMeastNAD27.ToString, ",", _
                                                             UTMnorthNAD27.ToString, ",", _
                                                 OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)

                                            sw.WriteLine(OutLine)
                                    End Select
                                Case "NAD83"
                                    Select Case OutputUnits
                                        Case "kilometers"
                                            UTMeastNAD83 = UTMeastNAD83 / 1000
                                            UTMnorthNAD83 = UTMnorthNAD83 / 1000
                                            aa = {UTMeastNAD83.ToString, ",", _
                                                             UTMnorthNAD83.ToString, _
                                                 ",", OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)
                                            sw.WriteLine(OutLine)
                                        Case "meters"
                                            aa = {UTMeastNAD83.ToString, ",", _
                                                             UTMnorthNAD83.ToString, _
                                                 ",", OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)

                                            sw.WriteLine(OutLine)
                                    End Select
                                Case "WGS84"
                                    Select Case OutputUnits
                                        Case "kilometers"
                                            UTMeastWGS84 = UTMeastWGS84 / 1000
                                            UTMnorthWGS84 = UTMnorthWGS84 / 1000
                                            aa = {UTMeastWGS84.ToString, ",", _
                                                             UTMnorthWGS84.ToString, _
                                                 ",", OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)

                                            sw.WriteLine(OutLine)
                                        Case "meters"
                                            aa = {UTMeastWGS84.ToString, ",", _
                                                             UTMnorthWGS84.ToString, _
                                                 ",", OutZone, ",", OutputCoordSys, ",", _
                                                  OutputDatum, ", ", OutputUnits}
                                            OutLine = String.Concat(aa)

                                            sw.WriteLine(OutLine)
                                    End Select
                            End Select
                        ' Albers lines hold easting, northing, an empty zone column and the output
                        ' codes.
                        Case "TA"
                            Select Case OutputDatum
                                Case "NAD27"
                                    aa = {EastTeNAD27.ToString, ",", _
                                                     NorthTeNAD27.ToString, _
                                                     ",,", OutputCoordSys, ",", _
                                          OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)
                                    sw.WriteLine(OutLine)
                                Case "NAD83"
                                    aa = {EastTeNAD83.ToString, ",", _
                                                     NorthTeNAD83.ToString, _
                                                     ",,", OutputCoordSys, ",", _
                                          OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)
                                    sw.WriteLine(OutLine)
                                Case "WGS84"
                                    aa = {EastTeWGS84.ToString, ",", _
                                                     NorthTeWGS84.ToString, _
                                                     ",,", OutputCoordSys, ",", _
                                          OutputDatum, ", ", OutputUnits}
                                    OutLine = String.Concat(aa)
                                    sw.WriteLine(OutLine)
                            End Select
                    End Select
                End If
            Loop Until ConvStr Is Nothing
            ' The Catch below also closes the reader and writer, restores the cursor and reports
            ' the error.
            sr.Close()
            ' Closing the writer flushes every line written so far.
            sw.Close()
            Me.Cursor = Cursors.Arrow
        MsgBox("Finished", MsgBoxStyle.Information, "GeoTranslator")
        Catch ex As Exception
            ' In the failure path, a line that fails leaves every earlier line already written to
            ' the output.
            If sr IsNot Nothing Then sr.Close()
            If sw IsNot Nothing Then sw.Close()
            Me.Cursor = Cursors.Arrow
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the batch-format help page from the docs folder under GeoTrans.AppPath, in a browser
    ''' started through the executable named in the call.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        'Display the CSV input file format webpage

        Dim WebPage As String

        WebPage = GeoTrans.AppPath + "/docs/geotransbatchformat.htm"
        ' The page path is passed as the argument to the executable named in the call.
        System.Diagnostics.Process.Start("IExplore.exe", WebPage)

    End Sub

End Class
