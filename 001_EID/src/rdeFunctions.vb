Imports System.Data.OleDb
Module rdeFunctions
    ''' <summary>
    ''' Returns True when any RECEP row matches all five values.
    ''' </summary>
    Public Function CheckIfRECExists(RECID As String, CO As String, AB As String, DIS As String, RECGROUP As String) As Boolean
        Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDbCommand

        cmd.CommandText = "SELECT * FROM RECEP WHERE RECID=? AND CO=? AND AB=? AND DIS=? AND RECGROUP=?"
        ' OleDb binds ? by position, ignoring names, so keep this order. Nothing becomes "", which
        ' never matches a NULL column.
        cmd.Parameters.AddWithValue("@RECID", If(RECID, ""))
        cmd.Parameters.AddWithValue("@CO", If(CO, ""))
        cmd.Parameters.AddWithValue("@AB", If(AB, ""))
        cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
        cmd.Parameters.AddWithValue("@RECGROUP", If(RECGROUP, ""))
        cmd.Connection = Con
        cmd.Connection.Open()
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        If dr.HasRows = True Then
            cmd.Connection.Close()
            Con.Close()
            Return True
        Else
            cmd.Connection.Close()
            Con.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' The codes RECEP keeps in COORD_SYS and DATUM, and at the same index the texts the receptor
    ''' forms' ComboBox4 (coordinate system) and ComboBox1 (datum) show.
    ''' </summary>
    Private ReadOnly RECCodes As String() = {"DD", "U10", "U11", "TA", "NAD27", "NAD83", "WGS84"}
    Private ReadOnly RECCodeTexts As String() = {"Lat and Long (decimal degrees)", "UTM 10 (kilometers)", "UTM 11 (kilometers)", "Teale Albers (meters)", "NAD27 - North American Datum 1927", "NAD83 - North American Datum 1983", "WGS84 - World Geodetic System 1984"}

    ''' <summary>
    ''' The location boxes RecDataEntry and rdeReceptorSub share, as control=RECEP column.
    ''' </summary>
    Public Const RECLocationFields As String = "ComboBox4=COORD_SYS,ComboBox1=DATUM,ComboBox2=UTMZONE,TextBox6=X_USERCOORD,txtY_USERCOORD=Y_USERCOORD,txtELEVATION=ELEV,TextBox4=LOC_METH,TextBox7=UE_NAD27,TextBox8=UN_NAD27,TextBox9=UE_NAD83,TextBox10=UN_NAD83,TextBox11=LAT_NAD83,TextBox12=LON_NAD83,TextBox13=X_TA83,TextBox14=Y_TA83,TextBox15=LON_WGS84,TextBox16=LAT_WGS84,TextBox17=UE_WGS84,TextBox18=UN_WGS84"

    ''' <summary>
    ''' Binds each named control's Text to its column of RecDataEntry.SourceREC. Values are pushed
    ''' as the text changes, so text written by other forms (KML picker, SelectForm) reaches the row.
    ''' COORD_SYS and DATUM show as their texts and are stored as their codes.
    ''' </summary>
    Public Sub BindRECFields(ByVal Form As Form, ByVal Fields As String)
        For Each Pair As String In Split(Fields, ",")
            Dim p() As String = Split(Pair, "=")
            Dim c As Control = Form.Controls.Find(p(0), True)(0)
            c.DataBindings.Clear()
            Dim b As Binding = c.DataBindings.Add("Text", RecDataEntry.SourceREC, p(1), True, DataSourceUpdateMode.OnPropertyChanged, "")
            If p(1) = "COORD_SYS" Or p(1) = "DATUM" Then
                AddHandler b.Format, Sub(s, e) If Array.IndexOf(RECCodes, e.Value.ToString) >= 0 Then e.Value = RECCodeTexts(Array.IndexOf(RECCodes, e.Value.ToString))
                AddHandler b.Parse, Sub(s, e) e.Value = RECCode(e.Value)
                ' Add showed the value before the handlers were there: show it again as its text.
                b.ReadValue()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The code of a coordinate system or datum text; an empty box is Null, as before it was shown.
    ''' </summary>
    Private Function RECCode(ByVal Text As Object) As Object
        If Text.ToString = "" Then Return DBNull.Value
        If Array.IndexOf(RECCodeTexts, Text.ToString) < 0 Then Return Text
        Return RECCodes(Array.IndexOf(RECCodeTexts, Text.ToString))
    End Function

    ''' <summary>
    ''' Converts a location given as X (longitude or easting) and Y (latitude or northing) in
    ''' CoordSys (DD degrees, U10/U11 kilometres, TA metres) on Datum. For NAD27, NAD83 and WGS84 in
    ''' turn it returns UTM east and north (km), latitude, longitude, Teale Albers x and y (m): 18
    ''' values. Zone is the UTM zone used: the given one for U10/U11, the natural one otherwise.
    ''' </summary>
    Public Function ConvertRECLocation(ByVal CoordSys As String, ByVal Datum As String, ByVal X As Double, ByVal Y As Double, ByRef Zone As Integer) As Double()
        Dim r(17) As Double
        Dim UZone As Integer = If(CoordSys = "U11", 11, 10)
        GeoInitialize()
        For i As Integer = 0 To 12 Step 6
            Zone = If(CoordSys = "DD" Or CoordSys = "TA", 0, UZone)
            SetDatumInputOutput(Datum, {"NAD27", "NAD83", "WGS84"}(i \ 6))
            Select Case CoordSys
                Case "DD"
                    ConvertGeodeticToUTM(Y, X, 0, r(i), r(i + 1), Zone)
                    ConvertGeodeticToGeodetic(Y, X, r(i + 2), r(i + 3))
                    ConvertGeodeticToAlbers(Y, X, r(i + 4), r(i + 5))
                Case "TA"
                    ConvertAlbersToUTM(X, Y, 0, r(i), r(i + 1), Zone)
                    ConvertAlbersToGeodetic(X, Y, r(i + 2), r(i + 3))
                    ConvertAlbersToAlbers(X, Y, r(i + 4), r(i + 5))
                Case Else
                    ConvertUTMToUTM(X * 1000, Y * 1000, UZone, r(i), r(i + 1), Zone)
                    ConvertUTMToGeodetic(X * 1000, Y * 1000, UZone, r(i + 2), r(i + 3))
                    ConvertUTMToAlbers(X * 1000, Y * 1000, UZone, r(i + 4), r(i + 5))
            End Select
            r(i) = r(i) / 1000
            r(i + 1) = r(i + 1) / 1000
        Next
        Return r
    End Function

    ''' <summary>
    ''' Fills a receptor form's zone (ComboBox2) and converted boxes (TextBox7 to TextBox18) from its
    ''' coordinate system, datum and user coordinate. Returns False, changing nothing, when one of
    ''' these is missing.
    ''' </summary>
    Public Function UpdateRECCoordinates(ByVal Form As Form) As Boolean
        Dim f = Function(Name As String) Form.Controls.Find(Name, True)(0)
        Dim Sys As Integer = Array.IndexOf(RECCodeTexts, f("ComboBox4").Text)
        Dim Datum As Integer = Array.IndexOf(RECCodeTexts, f("ComboBox1").Text)
        If Sys < 0 Or Sys > 3 Or Datum < 4 Or Not IsNumeric(f("TextBox6").Text) Or Not IsNumeric(f("txtY_USERCOORD").Text) Then Return False
        Dim Zone As Integer
        Dim r() As Double = ConvertRECLocation(RECCodes(Sys), RECCodes(Datum), CDbl(f("TextBox6").Text), CDbl(f("txtY_USERCOORD").Text), Zone)
        f("ComboBox2").Text = Zone
        ' TextBox7 to TextBox18: NAD27 UTM E/N, NAD83 UTM E/N, NAD83 lat/long, NAD83 Albers x/y,
        ' WGS84 long/lat, WGS84 UTM E/N.
        Dim Pick() As Integer = {0, 1, 6, 7, 8, 9, 10, 11, 15, 14, 12, 13}
        For i As Integer = 0 To 11
            f("TextBox" & (7 + i)).Text = r(Pick(i))
        Next
        Return True
    End Function
End Module
