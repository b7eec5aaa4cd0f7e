''' <summary>
''' Exposes coordinate conversions between UTM, Albers, Lambert and geodetic latitude/longitude as
''' public functions that return a Long status. Each one hands its arguments to an underlying
''' routine and passes results back through ByRef parameters. Pairs with no direct routine go
''' through geodetic coordinates in two steps. The second step runs only when the first returns 0,
''' so any nonzero status is returned unchanged. GeoInitialize points the data path at the
''' application folder before calling HARPInit. SetDatumInputOutput maps common datum names to short
''' codes before passing them to SetDatums.
''' </summary>
Module GeoTrans

    'New convert functions
    Public Function ConvertAlbersToUTM _
            (ByVal AlbersEast As Double, _
             ByVal AlbersNorth As Double, _
             ByVal TargetZone As Long, _
             ByRef UTMEast As Double, _
             ByRef UTMNorth As Double, _
             ByRef Zone As Long) _
          As Long

        ' Forwards to a single routine that takes a target zone and reports the zone it actually
        ' used through Zone.
        ConvertAlbersToUTM = Albers2UTM(AlbersEast _
            , AlbersNorth _
            , TargetZone _
            , UTMEast _
            , UTMNorth _
            , Zone)

    End Function

    Public Function ConvertLambertToUTM _
    (ByVal LambertEast As Double, _
     ByVal LambertNorth As Double, _
     ByVal TargetZone As Long, _
     ByRef UTMEast As Double, _
     ByRef UTMNorth As Double, _
     ByRef Zone As Long) _
  As Long

        ' These start at 0 and are filled only by the first conversion. If that step fails they
        ' are never passed on, because the second step is skipped.
        Dim Latitude As Double
        Dim Longitude As Double

        ' Goes through the public ConvertLambertToGeodetic wrapper, while ConvertLambertToAlbers
        ' calls Lambert2Geo directly. Both end in the same routine.
        ConvertLambertToUTM = ConvertLambertToGeodetic(LambertEast _
        , LambertNorth _
        , Latitude _
        , Longitude)

        ' A nonzero status from the first step is the function's result, and UTMEast, UTMNorth and
        ' Zone are left as the caller passed them.
        If ConvertLambertToUTM = 0 Then
            ConvertLambertToUTM = ConvertGeodeticToUTM(Latitude _
                , Longitude _
                , TargetZone _
                , UTMEast _
                , UTMNorth _
                , Zone)
        End If

    End Function

    Public Function ConvertLambertToAlbers _
    (ByVal LambertEast As Double, _
     ByVal LambertNorth As Double, _
     ByRef AlbersEast As Double, _
     ByRef AlbersNorth As Double) _
  As Long

        Dim Latitude As Double
        Dim Longitude As Double

        ConvertLambertToAlbers = Lambert2Geo(LambertEast _
            , LambertNorth _
            , Latitude _
            , Longitude)

        ' Same chaining rule: Albers outputs are written only when Lambert2Geo returns 0.
        If ConvertLambertToAlbers = 0 Then
            ConvertLambertToAlbers = Geo2Albers(Latitude _
                , Longitude _
                , AlbersEast _
                , AlbersNorth)
        End If

    End Function

    Public Function ConvertUTMToLambert _
    (ByVal UTMEast As Double, _
     ByVal UTMNorth As Double, _
     ByVal Zone As Long, _
     ByRef LambertEast As Double, _
     ByRef LambertNorth As Double) _
  As Long

        Dim Latitude As Double
        Dim Longitude As Double

        ' The zone given here describes the input, not a target, so there is no output zone in
        ' this direction.
        ConvertUTMToLambert = ConvertUTMToGeodetic(UTMEast _
        , UTMNorth _
            , Zone _
            , Latitude _
            , Longitude)

        ' Example: if ConvertUTMToGeodetic returns 3, the result is 3 and LambertEast and
        ' LambertNorth are untouched.
        If ConvertUTMToLambert = 0 Then
            ConvertUTMToLambert = ConvertGeodeticToLambert(Latitude _
                , Longitude _
                , LambertEast _
                , LambertNorth)
        End If

    End Function

    Public Function ConvertUTMToGeodetic _
    (ByVal UTMEast As Double, _
     ByVal UTMNorth As Double, _
     ByVal Zone As Long, _
     ByRef Latitude As Double, _
     ByRef Longitude As Double) _
  As Long
        ConvertUTMToGeodetic = UTM2Geo(UTMEast _
            , UTMNorth _
            , Zone _
            , Latitude _
            , Longitude)

    End Function
    Public Function ConvertGeodeticToUTM _
     (ByVal Latitude As Double, _
      ByVal Longitude As Double, _
      ByVal TargetZone As Long, _
      ByRef UTMEast As Double, _
      ByRef UTMNorth As Double, _
      ByRef Zone As Long) _
   As Long
        ConvertGeodeticToUTM = Geo2UTM(Latitude _
            , Longitude _
            , TargetZone _
            , UTMEast _
            , UTMNorth _
            , Zone)

    End Function

    Public Function ConvertGeodeticToAlbers _
     (ByVal Latitude As Double, _
      ByVal Longitude As Double, _
      ByRef AlbersEast As Double, _
      ByRef AlbersNorth As Double) _
   As Long
        ConvertGeodeticToAlbers = Geo2Albers(Latitude _
            , Longitude _
            , AlbersEast _
            , AlbersNorth)

    End Function
    Public Function ConvertGeodeticToLambert _
     (ByVal Latitude As Double, _
      ByVal Longitude As Double, _
      ByRef LambertEast As Double, _
      ByRef LambertNorth As Double) _
   As Long
        ConvertGeodeticToLambert = Geo2Lambert(Latitude _
            , Longitude _
            , LambertEast _
            , LambertNorth)

    End Function
    Public Function ConvertGeodeticToGeodetic _
     (ByVal LatitudeInput As Double, _
      ByVal LongitudeInput As Double, _
      ByRef LatitudeOutput As Double, _
      ByRef LongitudeOutput As Double) _
   As Long
        ConvertGeodeticToGeodetic = Geo2Geo(LatitudeInput _
            , LongitudeInput _
            , LatitudeOutput _
            , LongitudeOutput)

    End Function

    Public Function ConvertAlbersToGeodetic _
     (ByVal AlbersEast As Double, _
      ByVal AlbersNorth As Double, _
      ByRef Latitude As Double, _
      ByRef Longitude As Double) _
   As Long
        ConvertAlbersToGeodetic = Albers2Geo(AlbersEast _
            , AlbersNorth _
            , Latitude _
            , Longitude)

    End Function

    Public Function ConvertLambertToGeodetic _
     (ByVal LambertEast As Double, _
      ByVal LambertNorth As Double, _
      ByRef Latitude As Double, _
      ByRef Longitude As Double) _
   As Long
        ConvertLambertToGeodetic = Lambert2Geo(LambertEast _
            , LambertNorth _
            , Latitude _
            , Longitude)

    End Function

    Public Function ConvertUTMToAlbers _
    (ByVal UTMEast As Double, _
     ByVal UTMNorth As Double, _
     ByVal Zone As Long, _
     ByRef AlbersEast As Double, _
     ByRef AlbersNorth As Double) _
  As Long
        ' Unlike Albers to Lambert, this pair has its own routine rather than a two-step path
        ' through geodetic coordinates.
        ConvertUTMToAlbers = UTM2Albers(UTMEast _
            , UTMNorth _
            , Zone _
            , AlbersEast _
            , AlbersNorth)

    End Function
    Public Function ConvertAlbersToLambert _
         (ByRef AlbersEast As Double, _
          ByRef AlbersNorth As Double, _
          ByRef LambertEast As Double, _
          ByRef LambertNorth As Double) _
       As Long
        Dim Latitude As Double
        Dim Longitude As Double

        ' The inputs are declared ByRef here, unlike the ByVal inputs of the other functions, so
        ' the caller's variables go straight to Albers2Geo.
        ConvertAlbersToLambert = Albers2Geo(AlbersEast _
            , AlbersNorth _
            , Latitude _
            , Longitude)

        ' Geo2Lambert runs only after Albers2Geo has returned 0.
        If ConvertAlbersToLambert = 0 Then
            ConvertAlbersToLambert = Geo2Lambert(Latitude _
                , Longitude _
                , LambertEast _
                , LambertNorth)
        End If

    End Function

    Public Function ConvertUTMToUTM _
            (ByVal UTMEastInput As Double, _
             ByVal UTMNorthInput As Double, _
             ByVal ZoneInput As Long, _
             ByRef UTMEastOutput As Double, _
             ByRef UTMNorthOutput As Double, _
             ByRef ZoneOutput As Long) _
          As Object

        ' The result is declared As Object, so a caller that compares it with a Long status gets a
        ' boxed value rather than a Long.
        ConvertUTMToUTM = UTM2UTM(UTMEastInput _
                                , UTMNorthInput _
                                , ZoneInput _
                                , UTMEastOutput _
                                , UTMNorthOutput _
                                , ZoneOutput)
    End Function

    Public Function ConvertAlbersToAlbers _
        (ByVal AlbersEastInput As Double, _
         ByVal AlbersNorthInput As Double, _
         ByRef AlbersEastOutput As Double, _
         ByRef AlbersNorthOutput As Double) _
      As Long

        ConvertAlbersToAlbers = Albers2Albers(AlbersEastInput _
                                               , AlbersNorthInput _
                                               , AlbersEastOutput _
                                               , AlbersNorthOutput)
    End Function

    ''' <summary>
    ''' Application.StartupPath is the folder of the running executable, with no trailing separator.
    ''' </summary>
    Public Function AppPath() As String
        AppPath = Application.StartupPath
    End Function

    Public Function GeoInitialize() As Long
        Dim status As Long
        Dim setpath As String


        'get the application path and add a trailing backslash
        setpath = AppPath() + "\"

        'set the path here
        status = SetDataPath(setpath)

        'call initialize function
        GeoInitialize = HARPInit()
    End Function

    Public Function SetGeotransDataPath(ByVal p As String) As Long
        'set the path here
        Dim status As Long
        ' The path goes to SetDataPath exactly as given, with no separator added, unlike
        ' GeoInitialize. Callers must include any trailing backslash themselves.
        status = SetDataPath(p)

        SetGeotransDataPath = status
    End Function


    ''' <summary>
    ''' Declared without a return type, so it returns Object holding whatever SetDatums returns.
    ''' </summary>
    Public Function SetDatumInputOutput(ByVal DatumInput As String, ByVal DatumOutput As String)
        ' DatumInput is upper-cased before matching, so a name that matches no case is still
        ' passed on upper-cased. For example, "foo" becomes "FOO".
        DatumInput = UCase(DatumInput)
        ' Both the common name and the code map to the code. For example, "wgs84" or "WGE" both
        ' become "WGE", and "nad27" becomes "NAS-C".
        Select Case UCase(DatumInput)
            Case "NAD83", "NAR-C"
                DatumInput = "NAR-C"
            Case "NAD27", "NAS-C"
                DatumInput = "NAS-C"
            Case "WGS84", "WGE"
                DatumInput = "WGE"
        End Select
        ' DatumOutput is upper-cased only for the comparison. An unmatched name such as "foo"
        ' keeps its original casing, while matched names become upper-case codes.
        Select Case UCase(DatumOutput)
            Case "NAD83", "NAR-C"
                DatumOutput = "NAR-C"
            Case "NAD27", "NAS-C"
                DatumOutput = "NAS-C"
            Case "WGS84", "WGE"
                DatumOutput = "WGE"
        End Select
        ' Any name outside the three listed datums is passed to SetDatums unmapped.
        SetDatumInputOutput = SetDatums(DatumInput, DatumOutput)
    End Function





End Module
