' Stands in for HARPGeoTrans.DLL, the native coordinate library: the same functions, with the
' conversions done by ProjNET. Geographic (degrees), UTM and California Teale Albers (EPSG:3310
' parameters) on NAD27 (NAS-C: Clarke 1866, shift -8,+160,+176 to WGS84), NAD83 (NAR-C) or WGS84
' (WGE); NAD83 and WGS84 are taken as the same datum. A status of 0 is success; on failure the
' outputs are left as they were.
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

Public Module HARPGeoTrans

    Private DatumIn As String = "", DatumOut As String = ""
    Private ReadOnly Cached As New Dictionary(Of String, MathTransform)

    Private Function Wkt(kind As Char, datum As String, zone As Integer) As String
        Dim g = "GEOGCS[""" & datum & """,DATUM[""" & datum & """," &
            If(datum = "NAS-C", "SPHEROID[""Clarke 1866"",6378206.4,294.9786982],TOWGS84[-8,160,176,0,0,0,0]",
            If(datum = "NAR-C", "SPHEROID[""GRS 1980"",6378137,298.257222101],TOWGS84[0,0,0,0,0,0,0]",
                                "SPHEROID[""WGS 84"",6378137,298.257223563],TOWGS84[0,0,0,0,0,0,0]")) &
            "],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]"
        Select Case kind
            Case "U"c
                Return "PROJCS[""UTM" & zone & """," & g & ",PROJECTION[""Transverse_Mercator""]," &
                    "PARAMETER[""latitude_of_origin"",0],PARAMETER[""central_meridian""," & (6 * zone - 183) & "]," &
                    "PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000]," &
                    "PARAMETER[""false_northing"",0],UNIT[""metre"",1]]"
            Case "A"c
                Return "PROJCS[""Teale Albers""," & g & ",PROJECTION[""Albers_Conic_Equal_Area""]," &
                    "PARAMETER[""standard_parallel_1"",34],PARAMETER[""standard_parallel_2"",40.5]," &
                    "PARAMETER[""latitude_of_center"",0],PARAMETER[""longitude_of_center"",-120]," &
                    "PARAMETER[""false_easting"",0],PARAMETER[""false_northing"",-4000000],UNIT[""metre"",1]]"
        End Select
        Return g
    End Function

    Private Function Apply(src As String, dst As String, p As Double()) As Double()
        Dim key = src & ">" & dst
        If Not Cached.ContainsKey(key) Then
            Dim f As New CoordinateSystemFactory()
            Cached(key) = New CoordinateTransformationFactory().CreateFromCoordinateSystems(
                f.CreateFromWkt(src), f.CreateFromWkt(dst)).MathTransform
        End If
        Return Cached(key).Transform(p)
    End Function

    ' Converts (x, y) = (east or longitude, north or latitude) from kindIn on the input datum to
    ' kindOut on the output datum; kind G = geographic, U = UTM, A = Teale Albers. zoneOut 0 asks
    ' for the natural zone and returns the zone used.
    Private Function Convert(kindIn As Char, zoneIn As Integer, x As Double, y As Double, kindOut As Char,
                             ByRef zoneOut As Integer, ByRef ox As Double, ByRef oy As Double) As Long
        If DatumIn = "" OrElse DatumOut = "" Then Return 1
        If kindIn = "U"c AndAlso (zoneIn < 1 OrElse zoneIn > 60) Then Return 2
        If kindIn = "G"c AndAlso (Math.Abs(y) > 90 OrElse Math.Abs(x) > 360) Then Return 3
        Try
            Dim p = New Double() {x, y}
            If kindIn <> "G"c Then p = Apply(Wkt(kindIn, DatumIn, zoneIn), Wkt("G"c, DatumIn, 0), p)
            If DatumIn <> DatumOut AndAlso (DatumIn = "NAS-C" OrElse DatumOut = "NAS-C") Then
                p = Apply(Wkt("G"c, DatumIn, 0), Wkt("G"c, DatumOut, 0), p)
            End If
            Dim zone = zoneOut
            If kindOut = "U"c AndAlso zone = 0 Then zone = Math.Min(60, Math.Max(1, CInt(Math.Floor((p(0) + 180) / 6)) + 1))
            If kindOut = "U"c AndAlso (zone < 1 OrElse zone > 60) Then Return 2
            If kindOut <> "G"c Then p = Apply(Wkt("G"c, DatumOut, 0), Wkt(kindOut, DatumOut, zone), p)
            If Double.IsNaN(p(0) + p(1)) OrElse Double.IsInfinity(p(0) + p(1)) Then Return 4
            ox = p(0) : oy = p(1)
            If kindOut = "U"c Then zoneOut = zone
            Return 0
        Catch ex As Exception
            Return 5
        End Try
    End Function

    Private Function Code(d As String) As String
        Select Case UCase(Trim(d))
            Case "NAR-C", "NAD83" : Return "NAR-C"
            Case "NAS-C", "NAD27" : Return "NAS-C"
            Case "WGE", "WGS84" : Return "WGE"
        End Select
        Return ""
    End Function

    Public Function SetDatums(ByVal DatumInput As String, ByVal DatumOutput As String) As Long
        DatumIn = Code(DatumInput) : DatumOut = Code(DatumOutput)
        Return If(DatumIn = "" OrElse DatumOut = "", 1, 0)
    End Function

    Public Function SetDataPath(ByVal GeotransDataPath As String) As Long
        Return 0
    End Function

    Public Function HARPInit() As Long
        Return 0
    End Function

    Public Function AlbersUTMInit() As Long
        Return 0
    End Function

    Public Function testa(ByVal x As Double, ByRef y As Double) As Long
        y = x
        Return 0
    End Function

    Public Function testb(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Long, ByRef AlbersEast As Long, ByRef AlbersNorth As Long) As Long
        Dim e, n As Double
        testb = UTM2Albers(UTMEast, UTMNorth, Zone, e, n)
        If testb = 0 Then AlbersEast = CLng(e) : AlbersNorth = CLng(n)
    End Function

    Public Function UTM2Albers(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Integer, ByRef AlbersEast As Double, ByRef AlbersNorth As Double) As Long
        Return Convert("U"c, Zone, UTMEast, UTMNorth, "A"c, 0, AlbersEast, AlbersNorth)
    End Function

    Public Function Albers2UTM(ByVal AlbersEast As Double, ByVal AlbersNorth As Double, ByVal TargetZone As Integer, ByRef UTMEast As Double, ByRef UTMNorth As Double, ByRef Zone As Integer) As Long
        Dim z = TargetZone
        Albers2UTM = Convert("A"c, 0, AlbersEast, AlbersNorth, "U"c, z, UTMEast, UTMNorth)
        If Albers2UTM = 0 Then Zone = z
    End Function

    Public Function UTM2Geo(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Integer, ByRef Latitude As Double, ByRef Longitude As Double) As Long
        Return Convert("U"c, Zone, UTMEast, UTMNorth, "G"c, 0, Longitude, Latitude)
    End Function

    Public Function Geo2UTM(ByVal Latitude As Double, ByVal Longitude As Double, ByVal TargetZone As Integer, ByRef UTMEast As Double, ByRef UTMNorth As Double, ByRef Zone As Integer) As Long
        Dim z = TargetZone
        Geo2UTM = Convert("G"c, 0, Longitude, Latitude, "U"c, z, UTMEast, UTMNorth)
        If Geo2UTM = 0 Then Zone = z
    End Function

    Public Function Albers2Geo(ByVal AlbersEast As Double, ByVal AlbersNorth As Double, ByRef Latitude As Double, ByRef Longitude As Double) As Long
        Return Convert("A"c, 0, AlbersEast, AlbersNorth, "G"c, 0, Longitude, Latitude)
    End Function

    Public Function Geo2Albers(ByVal Latitude As Double, ByVal Longitude As Double, ByRef AlbersEast As Double, ByRef AlbersNorth As Double) As Long
        Return Convert("G"c, 0, Longitude, Latitude, "A"c, 0, AlbersEast, AlbersNorth)
    End Function

    ' The Lambert projection's parameters are not known: the stand-in reports it as unsupported.
    Public Function Lambert2Geo(ByVal LambertEast As Double, ByVal LambertNorth As Double, ByRef Latitude As Double, ByRef Longitude As Double) As Long
        Return 6
    End Function

    Public Function Geo2Lambert(ByVal Latitude As Double, ByVal Longitude As Double, ByRef LambertEast As Double, ByRef LambertNorth As Double) As Long
        Return 6
    End Function

    Public Function Geo2Geo(ByVal LatitudeInput As Double, ByVal LongitudeInput As Double, ByRef LatitudeOutput As Double, ByRef LongitudeOutput As Double) As Long
        Return Convert("G"c, 0, LongitudeInput, LatitudeInput, "G"c, 0, LongitudeOutput, LatitudeOutput)
    End Function

    Public Function UTM2UTM(ByVal UTMEastInput As Double, ByVal UTMNorthInput As Double, ByVal ZoneInput As Integer, ByRef UTMEastOutput As Double, ByRef UTMNorthOutput As Double, ByRef ZoneOutput As Integer) As Long
        Return Convert("U"c, ZoneInput, UTMEastInput, UTMNorthInput, "U"c, ZoneOutput, UTMEastOutput, UTMNorthOutput)
    End Function

    Public Function Albers2Albers(ByVal AlbersEast As Double, ByVal AlbersNorth As Double, ByRef p2 As Double, ByRef p3 As Double) As Long
        Return Convert("A"c, 0, AlbersEast, AlbersNorth, "A"c, 0, p2, p3)
    End Function

End Module
