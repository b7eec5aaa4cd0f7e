''' <summary>
''' Wrappers over the HARPGeoTrans functions (stubs/HARPGeoTrans) that return the library's status code. The
''' chained conversions treat 0 as success.
''' </summary>
Module GeoTrans

	''' <summary>
	''' The library's status code is returned unchanged, and the zone actually used comes back
	''' through Zone.
	''' </summary>
	Public Function ConvertAlbersToUTM(ByVal AlbersEast As Double, ByVal AlbersNorth As Double, ByVal TargetZone As Long, ByRef UTMEast As Double, ByRef UTMNorth As Double, ByRef Zone As Long) As Long
		Dim lngRtn As Long

		lngRtn = Albers2UTM(AlbersEast, AlbersNorth, TargetZone, UTMEast, UTMNorth, Zone)

		ConvertAlbersToUTM = lngRtn
	End Function

	''' <summary>
	''' Converts in two steps through latitude and longitude. The UTM step runs only when the
	''' Lambert step returns 0, so a nonzero code from the first step is returned and the UTM
	''' outputs are not set.
	''' </summary>
	Public Function ConvertLambertToUTM(ByVal LambertEast As Double, ByVal LambertNorth As Double, ByVal TargetZone As Long, ByRef UTMEast As Double, ByRef UTMNorth As Double, ByRef Zone As Long) As Long
		Dim lngRtn As Long
		Dim Latitude As Double
		Dim Longitude As Double

		lngRtn = ConvertLambertToGeodetic(LambertEast, LambertNorth, Latitude, Longitude)
		If lngRtn = 0 Then
			lngRtn = ConvertGeodeticToUTM(Latitude, Longitude, TargetZone, UTMEast, UTMNorth, Zone)
		End If

		ConvertLambertToUTM = lngRtn
	End Function

	''' <summary>
	''' Uses the same chaining as the Lambert-to-UTM path, but calls the library functions directly
	''' rather than this module's wrappers.
	''' </summary>
	Public Function ConvertLambertToAlbers(ByVal LambertEast As Double, ByVal LambertNorth As Double, ByRef AlbersEast As Double, ByRef AlbersNorth As Double) As Long
		Dim lngRtn As Long
		Dim Latitude As Double
		Dim Longitude As Double

		lngRtn = Lambert2Geo(LambertEast, LambertNorth, Latitude, Longitude)
		If lngRtn = 0 Then
			lngRtn = Geo2Albers(Latitude, Longitude, AlbersEast, AlbersNorth)
		End If

		ConvertLambertToAlbers = lngRtn
	End Function

	''' <summary>
	''' Goes from UTM to geodetic to Lambert, and returns the first nonzero status from either step.
	''' </summary>
	Public Function ConvertUTMToLambert(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Long, ByRef LambertEast As Double, ByRef LambertNorth As Double) As Long
		Dim lngRtn As Long
		Dim Latitude As Double
		Dim Longitude As Double

		lngRtn = ConvertUTMToGeodetic(UTMEast, UTMNorth, Zone, Latitude, Longitude)
		If lngRtn = 0 Then
			lngRtn = ConvertGeodeticToLambert(Latitude, Longitude, LambertEast, LambertNorth)
		End If

		ConvertUTMToLambert = lngRtn
	End Function

	Public Function ConvertUTMToGeodetic(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Long, ByRef Latitude As Double, ByRef Longitude As Double) As Long
		Dim lngRtn As Long

		lngRtn = UTM2Geo(UTMEast, UTMNorth, Zone, Latitude, Longitude)

		ConvertUTMToGeodetic = lngRtn
	End Function

	Public Function ConvertGeodeticToUTM(ByVal Latitude As Double, ByVal Longitude As Double, ByVal TargetZone As Long, ByRef UTMEast As Double, ByRef UTMNorth As Double, ByRef Zone As Long) As Long
		Dim lngRtn As Long

		lngRtn = Geo2UTM(Latitude, Longitude, TargetZone, UTMEast, UTMNorth, Zone)

		ConvertGeodeticToUTM = lngRtn
	End Function

	Public Function ConvertGeodeticToAlbers(ByVal Latitude As Double, ByVal Longitude As Double, ByRef AlbersEast As Double, ByRef AlbersNorth As Double) As Long
		Dim lngRtn As Long

		lngRtn = Geo2Albers(Latitude, Longitude, AlbersEast, AlbersNorth)

		ConvertGeodeticToAlbers = lngRtn
	End Function

	Public Function ConvertGeodeticToLambert(ByVal Latitude As Double, ByVal Longitude As Double, ByRef LambertEast As Double, ByRef LambertNorth As Double) As Long
		Dim lngRtn As Long

		lngRtn = Geo2Lambert(Latitude, Longitude, LambertEast, LambertNorth)

		ConvertGeodeticToLambert = lngRtn
	End Function

	Public Function ConvertGeodeticToGeodetic(ByVal LatitudeInput As Double, ByVal LongitudeInput As Double, ByRef LatitudeOutput As Double, ByRef LongitudeOutput As Double) As Long
		Dim lngRtn As Long

		lngRtn = Geo2Geo(LatitudeInput, LongitudeInput, LatitudeOutput, LongitudeOutput)

		ConvertGeodeticToGeodetic = lngRtn
	End Function

	Public Function ConvertAlbersToGeodetic(ByVal AlbersEast As Double, ByVal AlbersNorth As Double, ByRef Latitude As Double, ByRef Longitude As Double) As Long
		Dim lngRtn As Long

		lngRtn = Albers2Geo(AlbersEast, AlbersNorth, Latitude, Longitude)

		ConvertAlbersToGeodetic = lngRtn
	End Function

	Public Function ConvertLambertToGeodetic(ByVal LambertEast As Double, ByVal LambertNorth As Double, ByRef Latitude As Double, ByRef Longitude As Double) As Long
		Dim lngRtn As Long

		lngRtn = Lambert2Geo(LambertEast, LambertNorth, Latitude, Longitude)

		ConvertLambertToGeodetic = lngRtn
	End Function

	''' <summary>
	''' Makes a single UTM2Albers call instead of chaining through geodetic coordinates.
	''' </summary>
	Public Function ConvertUTMToAlbers(ByVal UTMEast As Double, ByVal UTMNorth As Double, ByVal Zone As Long, ByRef AlbersEast As Double, ByRef AlbersNorth As Double) As Long
		Dim lngRtn As Long

		lngRtn = UTM2Albers(UTMEast, UTMNorth, Zone, AlbersEast, AlbersNorth)

		ConvertUTMToAlbers = lngRtn
	End Function

	''' <summary>
	''' Unlike the other converters, this one takes the Albers inputs ByRef, so the caller's own
	''' variables are handed to Albers2Geo. Lambert conversion runs only after Albers2Geo returns 0.
	''' </summary>
	Public Function ConvertAlbersToLambert(ByRef AlbersEast As Double, ByRef AlbersNorth As Double, ByRef LambertEast As Double, ByRef LambertNorth As Double) As Long
		Dim lngRtn As Long
		Dim Latitude As Double
		Dim Longitude As Double

		lngRtn = Albers2Geo(AlbersEast, AlbersNorth, Latitude, Longitude)
		If lngRtn = 0 Then
			lngRtn = Geo2Lambert(Latitude, Longitude, LambertEast, LambertNorth)
		End If

		ConvertAlbersToLambert = lngRtn
	End Function

	''' <summary>
	''' Zone changes are reported through ZoneOutput, and the UTM2UTM status is the result.
	''' </summary>
	Public Function ConvertUTMToUTM(ByVal UTMEastInput As Double, ByVal UTMNorthInput As Double, ByVal ZoneInput As Long, ByRef UTMEastOutput As Double, ByRef UTMNorthOutput As Double, ByRef ZoneOutput As Long)
		Dim lngRtn As Long

		lngRtn = UTM2UTM(UTMEastInput, UTMNorthInput, ZoneInput, UTMEastOutput, UTMNorthOutput, ZoneOutput)

		ConvertUTMToUTM = lngRtn
	End Function

	Public Function ConvertAlbersToAlbers(ByVal AlbersEastInput As Double, ByVal AlbersNorthInput As Double, ByRef AlbersEastOutput As Double, ByRef AlbersNorthOutput As Double) As Long
		Dim lngRtn As Long

		lngRtn = Albers2Albers(AlbersEastInput, AlbersNorthInput, AlbersEastOutput, AlbersNorthOutput)

		ConvertAlbersToAlbers = lngRtn
	End Function

	''' <summary>
	''' The data path is set to the startup folder, with a trailing backslash, before HARPInit runs.
	''' SetDataPath's status is overwritten, so only HARPInit's code is returned.
	''' </summary>
	Public Function GeoInitialize() As Long
		Dim lngRtn As Long

		lngRtn = SetDataPath(System.Windows.Forms.Application.StartupPath & "\")
		lngRtn = HARPInit()

		GeoInitialize = lngRtn
	End Function

	''' <summary>
	''' Points the library at another data folder without running HARPInit again.
	''' </summary>
	Public Function SetGeotransDataPath(p As String) As Long
		Return SetDataPath(p)
	End Function


	''' <summary>
	''' Maps common datum names to the library's codes before calling SetDatums. For example,
	''' "nad83" becomes "NAR-C" and "WGS84" becomes "WGE". Names that match no case pass through.
	''' </summary>
	Public Function SetDatumInputOutput(ByVal DatumInput As String, ByVal DatumOutput As String)
		Dim strTempI As String
		Dim strTempO As String
		Dim lngRtn As Long

		' The input is uppercased in place, so an unmatched input reaches SetDatums in uppercase.
		DatumInput = UCase(DatumInput)

		strTempI = UCase(DatumInput)
		Select Case strTempI
			Case "NAD83", "NAR-C"
				DatumInput = "NAR-C"
			Case "NAD27", "NAS-C"
				DatumInput = "NAS-C"
			Case "WGS84", "WGE"
				DatumInput = "WGE"
		End Select

		' Only a copy of the output name is uppercased, so an unmatched output name is passed on
		' with its original case.
		strTempO = UCase(DatumOutput)
		Select Case strTempO
			Case "NAD83", "NAR-C"
				DatumOutput = "NAR-C"
			Case "NAD27", "NAS-C"
				DatumOutput = "NAS-C"
			Case "WGS84", "WGE"
				DatumOutput = "WGE"
		End Select

		' The result is whatever status SetDatums returns.
		SetDatumInputOutput = SetDatums(DatumInput, DatumOutput)
	End Function


End Module
