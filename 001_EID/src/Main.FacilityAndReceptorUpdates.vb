' Recomputes the WGS84 latitude, longitude and UTM easting/northing of rows in the TempFACILITY
' and TempRECEP tables from each row's user coordinates, its declared coordinate system and its
' datum. Both methods follow the same path. They open the database named by
' GlobalVariables.CDatabase, load the whole table into a DataTable, convert each complete row in
' memory, then write all changes back through an OleDbDataAdapter whose commands come from an
' OleDbCommandBuilder. Every conversion relies on shared helpers: GeoInitialize once per row, then
' a SetDatumInputOutput call that fixes the datum pair before each Convert call. UTM, Albers and
' geodetic results are computed for NAD83, NAD27 and WGS84, but only the four WGS84 columns are
' stored.
Imports NPlot

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Fills LON_WGS84, LAT_WGS84, UE_WGS84 and UN_WGS84 for TempFACILITY rows. A row is left as
    ''' read if any of its five input fields is null or its COORD_SYS is not DD, TA, U10 or U11. All
    ''' changes reach the database in one adapter Update after the loop, so if any row's conversion
    ''' throws, nothing from this call is saved.
    ''' </summary>
    Public Sub UpdateFACILITYRecords()

        ' Easting and Northing hold X_USERCOORD and Y_USERCOORD as entered. For DD input they are
        ' passed to the geodetic converters in Northing, Easting order, so Y_USERCOORD is used as
        ' latitude and X_USERCOORD as longitude.
        Dim Easting As Double
        Dim Northing As Double
        ' CoordZone is the zone handed to the converters, UserZone is the zone of U10/U11 input,
        ' and Zone is the last argument of the ...ToUTM calls. In the U10/U11 branch, Zone is set
        ' to the wanted zone before ConvertUTMToUTM runs.
        Dim Zone, CoordZone, UserZone As Integer
        ' UTM results per datum: xUSNG/yUSNG for NAD83, Easting27/Northing27 for NAD27, and
        ' EastingWGS84/NorthingWGS84 for WGS84. All of them are kept at 1/1000 of the converter's
        ' scale.
        Dim xUSNG, yUSNG As Double
        Dim Easting10, Northing10 As Double
        Dim Easting27, Northing27 As Double
        Dim EastingWGS84, NorthingWGS84 As Double
        Dim xNAD83, yNAD83 As Double
        Dim xNAD27, yNAD27 As Double
        Dim xWGS84, yWGS84 As Double
        Dim CoordSys, CoordDatum As String
        ' Geodetic results keep latitude in the x variable and longitude in the y variable,
        ' following the Northing, Easting argument order. That is why LAT_WGS84 is later read from
        ' xGeoWGS84.
        Dim xGeoNAD83, yGeoNAD83 As Double
        Dim xGeoNAD27, yGeoNAD27 As Double
        Dim xGeoWGS84, yGeoWGS84 As Double
        ' AskedOnce chooses the alternate zone logic in the DD and U10/U11 branches. It starts
        ' False and this method does not assign it again, so the False branches are the ones that
        ' run.
        Dim AskedOnce As Boolean = False

        Dim Conn_Temp As New OleDb.OleDbConnection
        Dim sqlRequete As String = ""
        ' Jet 4.0 OLE DB provider on the database file path held in GlobalVariables.CDatabase.
        ' This provider is available only to 32-bit processes.
        Conn_Temp = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        ' Open sits before the Try, so a failed open throws straight to the caller without
        ' reaching the Finally. Once the connection is open, the Finally always closes it.
        Conn_Temp.Open()
        Try
        'Create a table (= source table = new table #1).

        Dim DTTemp As New DataTable
        Dim DATemp As OleDb.OleDbDataAdapter
        ' Loads every row and column of the table into memory. The command builder later derives
        ' its UPDATE from this same query.
        sqlRequete = "SELECT * FROM TempFACILITY"
        'Create a new Data Adaptater
        DATemp = New OleDb.OleDbDataAdapter(sqlRequete, Conn_Temp)
        'Clear the table #1 and create a table #2 (= cache table = communication table = new table #2).
        DTTemp.Clear()
        'Fill the table #2
        DATemp.Fill(DTTemp)
        'Important!! Maintenance of the new table #1

        For i As Integer = 0 To DTTemp.Rows.Count - 1
            ' A row is converted only when all five inputs are non-null. UTMZONE only gates the
            ' row: every handled branch below overwrites CoordZone before using it, so the stored
            ' zone value does not change the result.
            If Not IsDBNull(DTTemp.Rows(i).Item("X_USERCOORD")) And Not IsDBNull(DTTemp.Rows(i).Item("Y_USERCOORD")) And Not IsDBNull(DTTemp.Rows(i).Item("UTMZONE")) And Not IsDBNull(DTTemp.Rows(i).Item("COORD_SYS")) And Not IsDBNull(DTTemp.Rows(i).Item("DATUM")) Then

                ' Called for each qualifying row before any datum pair is set for that row.
                GeoInitialize()

                ' Item returns Object, which is converted implicitly to String, Integer and Double
                ' here. A value that cannot convert throws, and because Update has not yet run, no
                ' row from this call is saved.
                CoordSys = DTTemp.Rows(i).Item("COORD_SYS")
                CoordDatum = DTTemp.Rows(i).Item("DATUM")
                CoordZone = DTTemp.Rows(i).Item("UTMZONE")
                Easting = DTTemp.Rows(i).Item("X_USERCOORD")
                Northing = DTTemp.Rows(i).Item("Y_USERCOORD")

                ' DD input is treated as geodetic latitude/longitude, TA as Albers, and U10/U11 as
                ' UTM in zone 10 or 11. Any other code falls to Case Else.
                Select Case CoordSys
                    Case "DD"
                        'Convert Geo to UTM
                        If AskedOnce Then
                            'Calculate Zone by Easting or Longitude
                            If Easting > -120 Then
                                CoordZone = 10
                            Else
                                CoordZone = 11
                            End If
                        Else
                            CoordZone = 0
                        End If
                        'Compute the UTM coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, xUSNG, yUSNG, Zone)
                        ' Converter UTM output is divided by 1000 before storing, so 4150000
                        ' becomes 4150. The U10/U11 branch multiplies by 1000 on input, so stored
                        ' UTM values and UTM user input share this scale.
                        xUSNG /= 1000.0 : yUSNG /= 1000.0
                        'Compute the UTM coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, Easting27, Northing27, Zone)
                        Easting27 /= 1000.0 : Northing27 /= 1000.0
                        'Compute the UTM coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, EastingWGS84, NorthingWGS84, Zone)
                        EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' Albers results are kept at the converter's own scale, with no division.
                        ConvertGeodeticToAlbers(Northing, Easting, xNAD83, yNAD83)
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertGeodeticToAlbers(Northing, Easting, xNAD27, yNAD27)
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertGeodeticToAlbers(Northing, Easting, xWGS84, yWGS84)
                        'Compute the Geodetic coords NAD83...
                        If CoordDatum = "NAD83" Then
                            xGeoNAD83 = Northing
                            yGeoNAD83 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "NAD83")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoNAD83, yGeoNAD83)
                        End If
                        'Compute the Geodetic coords NAD27...
                        If CoordDatum = "NAD27" Then
                            xGeoNAD27 = Northing
                            yGeoNAD27 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "NAD27")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoNAD27, yGeoNAD27)
                        End If
                        'Compute the Geodetic coords WGS84...
                        If CoordDatum = "WGS84" Then
                            xGeoWGS84 = Northing
                            yGeoWGS84 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "WGS84")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoWGS84, yGeoWGS84)
                        End If
                    ' Albers input is passed unscaled, and CoordZone is 0 for each Albers-to-UTM
                    ' call.
                    Case "TA"
                        CoordZone = 0
                        'Convert Albers to UTM
                        'Compute the UTM coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, xUSNG, yUSNG, Zone)
                        xUSNG /= 1000.0 : yUSNG /= 1000.0
                        'Compute the UTM coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, Easting27, Northing27, Zone)
                        Easting27 /= 1000.0 : Northing27 /= 1000.0
                        'Compute the UTM coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, EastingWGS84, NorthingWGS84, Zone)
                        EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' The datum pair above is set even when this copy branch runs. A copy
                        ' happens only when the row's datum equals the target, so NAD83 Albers
                        ' input is kept as is.
                        If CoordDatum = "NAD83" Then
                            xNAD83 = Easting
                            yNAD83 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xNAD83, yNAD83)
                        End If
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        If CoordDatum = "NAD27" Then
                            xNAD27 = Easting
                            yNAD27 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xNAD27, yNAD27)
                        End If
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        If CoordDatum = "WGS84" Then
                            xWGS84 = Easting
                            yWGS84 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xWGS84, yWGS84)
                        End If
                        'Compute the Geodetic coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' Geodetic results are always converted here, including for the row's own
                        ' datum; there is no copy shortcut as in the DD branch.
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoNAD83, yGeoNAD83)
                        'Compute the Geodetic coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoNAD27, yGeoNAD27)
                        'Compute the Geodetic coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoWGS84, yGeoWGS84)
                    Case "U10", "U11"
                        ' Only U10 maps to zone 10; U11, the only other code that reaches this
                        ' line, maps to 11.
                        If CoordSys = "U10" Then
                            UserZone = 10
                        Else
                            UserZone = 11
                        End If
                        'Convert UTM to UTM
                        If AskedOnce Then
                            If UserZone = 10 Then
                                CoordZone = 11
                            Else
                                CoordZone = 10
                            End If
                        Else
                            CoordZone = UserZone
                        End If
                        'Compute the UTM coords NAD83...
                        If CoordDatum = "NAD83" And AskedOnce = False Then
                            xUSNG = Easting : yUSNG = Northing : Zone = UserZone
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "NAD83")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, xUSNG, yUSNG, Zone)
                            xUSNG /= 1000.0 : yUSNG /= 1000.0
                        End If
                        'Compute the UTM coords NAD27...
                        If CoordDatum = "NAD27" And AskedOnce = False Then
                            Easting27 = Easting : Northing27 = Northing
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "NAD27")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, Easting27, Northing27, Zone)
                            Easting27 /= 1000.0 : Northing27 /= 1000.0
                        End If
                        'Compute the UTM coords WGS84...
                        If CoordDatum = "WGS84" And AskedOnce = False Then
                            EastingWGS84 = Easting : NorthingWGS84 = Northing
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "WGS84")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, EastingWGS84, NorthingWGS84, Zone)
                            EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        End If
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' Albers and geodetic results always convert from UserZone, the zone of
                        ' the input, with the input multiplied by 1000 as for ConvertUTMToUTM.
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xNAD83, yNAD83)
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xNAD27, yNAD27)
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xWGS84, yWGS84)
                        'Compute the Geodetic coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoNAD83, yGeoNAD83)
                        'Compute the Geodetic coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoNAD27, yGeoNAD27)
                        'Compute the Geodetic coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoWGS84, yGeoWGS84)
                    Case Else
                        ' An unrecognised COORD_SYS skips the write below. The row then keeps its
                        ' stored WGS84 values and stays unmodified, so Update sends nothing for
                        ' it.
                        Continue For
                End Select
                ' Only WGS84 results are stored: longitude from the y variable, latitude from the
                ' x variable, and the UTM pair at 1/1000 scale.
                DTTemp.Rows(i).Item("LON_WGS84") = yGeoWGS84
                DTTemp.Rows(i).Item("LAT_WGS84") = xGeoWGS84
                DTTemp.Rows(i).Item("UE_WGS84") = EastingWGS84
                DTTemp.Rows(i).Item("UN_WGS84") = NorthingWGS84


            End If
        Next
        'Update the Source table #1
        Dim objCmdBuilder As New OleDb.OleDbCommandBuilder(DATemp)
        ' Square brackets quote table and column names in the generated Jet SQL, so reserved words
        ' or names with spaces still work.
        objCmdBuilder.QuotePrefix = "["
        objCmdBuilder.QuoteSuffix = "]"
        DATemp.UpdateCommand = objCmdBuilder.GetUpdateCommand
        DATemp.DeleteCommand = objCmdBuilder.GetDeleteCommand
        DATemp.InsertCommand = objCmdBuilder.GetInsertCommand
        ' Update sends commands only for rows whose state changed, here the rows that received new
        ' WGS84 values.
        DATemp.Update(DTTemp)

        ' Marks every row of the in-memory table as unchanged after the save.
        DTTemp.AcceptChanges()
        Finally
        ' Runs whether or not the loop or Update threw. Any exception still propagates to the
        ' caller after the close.
        Conn_Temp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as UpdateFACILITYRecords but reads and writes TempRECEP. The two bodies match
    ''' line for line, so any change to the conversion rules has to be made in both.
    ''' </summary>
    Public Sub UpdateRECEPRecords()

        Dim Easting As Double
        Dim Northing As Double
        Dim Zone, CoordZone, UserZone As Integer
        Dim xUSNG, yUSNG As Double
        Dim Easting10, Northing10 As Double
        Dim Easting27, Northing27 As Double
        Dim EastingWGS84, NorthingWGS84 As Double
        Dim xNAD83, yNAD83 As Double
        Dim xNAD27, yNAD27 As Double
        Dim xWGS84, yWGS84 As Double
        Dim CoordSys, CoordDatum As String
        Dim xGeoNAD83, yGeoNAD83 As Double
        Dim xGeoNAD27, yGeoNAD27 As Double
        Dim xGeoWGS84, yGeoWGS84 As Double
        ' As in the facility method, AskedOnce starts False and is not assigned again, so the
        ' False branches below are the ones that run.
        Dim AskedOnce As Boolean = False

        Dim Conn_Temp As New OleDb.OleDbConnection
        Dim sqlRequete As String = ""
        Conn_Temp = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        ' A failed Open throws before the Try; after it succeeds, the Finally closes the
        ' connection.
        Conn_Temp.Open()
        Try
        'Create a table (= source table = new table #1).

        Dim DTTemp As New DataTable
        Dim DATemp As OleDb.OleDbDataAdapter
        ' Loads the whole TempRECEP table. Its SELECT also drives the command builder, so it must
        ' return a key or unique column.
        sqlRequete = "SELECT * FROM TempRECEP"
        'Create a new Data Adaptater
        DATemp = New OleDb.OleDbDataAdapter(sqlRequete, Conn_Temp)
        'Clear the table #1 and create a table #2 (= cache table = communication table = new table #2).
        DTTemp.Clear()
        'Fill the table #2
        DATemp.Fill(DTTemp)
        'Important!! Maintenance of the new table #1

        For i As Integer = 0 To DTTemp.Rows.Count - 1
            ' Rows with any of the five inputs null are skipped and stay unmodified. The UTMZONE
            ' value itself is overwritten in each handled branch.
            If Not IsDBNull(DTTemp.Rows(i).Item("X_USERCOORD")) And Not IsDBNull(DTTemp.Rows(i).Item("Y_USERCOORD")) And Not IsDBNull(DTTemp.Rows(i).Item("UTMZONE")) And Not IsDBNull(DTTemp.Rows(i).Item("COORD_SYS")) And Not IsDBNull(DTTemp.Rows(i).Item("DATUM")) Then

                ' Called for each qualifying row before any SetDatumInputOutput call for that row.
                GeoInitialize()

                CoordSys = DTTemp.Rows(i).Item("COORD_SYS")
                CoordDatum = DTTemp.Rows(i).Item("DATUM")
                CoordZone = DTTemp.Rows(i).Item("UTMZONE")
                Easting = DTTemp.Rows(i).Item("X_USERCOORD")
                Northing = DTTemp.Rows(i).Item("Y_USERCOORD")

                ' Each branch must set all four WGS84 variables before the write after End Select.
                ' An unknown code leaves the row untouched.
                Select Case CoordSys
                    Case "DD"
                        'Convert Geo to UTM
                        If AskedOnce Then
                            'Calculate Zone by Easting or Longitude
                            If Easting > -120 Then
                                CoordZone = 10
                            Else
                                CoordZone = 11
                            End If
                        Else
                            CoordZone = 0
                        End If
                        'Compute the UTM coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, xUSNG, yUSNG, Zone)
                        ' Stored UTM values are 1/1000 of the converter's output.
                        xUSNG /= 1000.0 : yUSNG /= 1000.0
                        'Compute the UTM coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, Easting27, Northing27, Zone)
                        Easting27 /= 1000.0 : Northing27 /= 1000.0
                        'Compute the UTM coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertGeodeticToUTM(Northing, Easting, CoordZone, EastingWGS84, NorthingWGS84, Zone)
                        EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertGeodeticToAlbers(Northing, Easting, xNAD83, yNAD83)
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertGeodeticToAlbers(Northing, Easting, xNAD27, yNAD27)
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertGeodeticToAlbers(Northing, Easting, xWGS84, yWGS84)
                        'Compute the Geodetic coords NAD83...
                        If CoordDatum = "NAD83" Then
                            xGeoNAD83 = Northing
                            yGeoNAD83 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "NAD83")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoNAD83, yGeoNAD83)
                        End If
                        'Compute the Geodetic coords NAD27...
                        If CoordDatum = "NAD27" Then
                            xGeoNAD27 = Northing
                            yGeoNAD27 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "NAD27")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoNAD27, yGeoNAD27)
                        End If
                        'Compute the Geodetic coords WGS84...
                        If CoordDatum = "WGS84" Then
                            xGeoWGS84 = Northing
                            yGeoWGS84 = Easting
                        Else
                            SetDatumInputOutput(CoordDatum, "WGS84")
                            ConvertGeodeticToGeodetic(Northing, Easting, xGeoWGS84, yGeoWGS84)
                        End If
                    ' Albers input is converted unscaled, with zone 0 passed for the UTM results.
                    Case "TA"
                        CoordZone = 0
                        'Convert Albers to UTM
                        'Compute the UTM coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, xUSNG, yUSNG, Zone)
                        xUSNG /= 1000.0 : yUSNG /= 1000.0
                        'Compute the UTM coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, Easting27, Northing27, Zone)
                        Easting27 /= 1000.0 : Northing27 /= 1000.0
                        'Compute the UTM coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertAlbersToUTM(Easting, Northing, CoordZone, EastingWGS84, NorthingWGS84, Zone)
                        EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' The Albers input is copied only when its datum equals the target;
                        ' otherwise ConvertAlbersToAlbers uses the pair just set.
                        If CoordDatum = "NAD83" Then
                            xNAD83 = Easting
                            yNAD83 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xNAD83, yNAD83)
                        End If
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        If CoordDatum = "NAD27" Then
                            xNAD27 = Easting
                            yNAD27 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xNAD27, yNAD27)
                        End If
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        If CoordDatum = "WGS84" Then
                            xWGS84 = Easting
                            yWGS84 = Northing
                        Else
                            ConvertAlbersToAlbers(Easting, Northing, xWGS84, yWGS84)
                        End If
                        'Compute the Geodetic coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' Geodetic output is always converted, even for the input's own datum.
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoNAD83, yGeoNAD83)
                        'Compute the Geodetic coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoNAD27, yGeoNAD27)
                        'Compute the Geodetic coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertAlbersToGeodetic(Easting, Northing, xGeoWGS84, yGeoWGS84)
                    Case "U10", "U11"
                        ' U10 gives zone 10, and the only other code reaching here, U11, gives
                        ' zone 11.
                        If CoordSys = "U10" Then
                            UserZone = 10
                        Else
                            UserZone = 11
                        End If
                        'Convert UTM to UTM
                        If AskedOnce Then
                            If UserZone = 10 Then
                                CoordZone = 11
                            Else
                                CoordZone = 10
                            End If
                        Else
                            CoordZone = UserZone
                        End If
                        'Compute the UTM coords NAD83...
                        If CoordDatum = "NAD83" And AskedOnce = False Then
                            xUSNG = Easting : yUSNG = Northing : Zone = UserZone
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "NAD83")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, xUSNG, yUSNG, Zone)
                            xUSNG /= 1000.0 : yUSNG /= 1000.0
                        End If
                        'Compute the UTM coords NAD27...
                        If CoordDatum = "NAD27" And AskedOnce = False Then
                            Easting27 = Easting : Northing27 = Northing
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "NAD27")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, Easting27, Northing27, Zone)
                            Easting27 /= 1000.0 : Northing27 /= 1000.0
                        End If
                        'Compute the UTM coords WGS84...
                        If CoordDatum = "WGS84" And AskedOnce = False Then
                            EastingWGS84 = Easting : NorthingWGS84 = Northing
                        Else
                            Zone = CoordZone
                            SetDatumInputOutput(CoordDatum, "WGS84")
                            ConvertUTMToUTM(Easting * 1000.0, Northing * 1000.0, UserZone, EastingWGS84, NorthingWGS84, Zone)
                            EastingWGS84 /= 1000.0 : NorthingWGS84 /= 1000.0
                        End If
                        'Compute the Albers coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ' Albers and geodetic conversions read the input in UserZone at converter
                        ' scale (input × 1000).
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xNAD83, yNAD83)
                        'Compute the Albers coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xNAD27, yNAD27)
                        'Compute the Albers coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertUTMToAlbers(Easting * 1000.0, Northing * 1000.0, UserZone, xWGS84, yWGS84)
                        'Compute the Geodetic coords NAD83...
                        SetDatumInputOutput(CoordDatum, "NAD83")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoNAD83, yGeoNAD83)
                        'Compute the Geodetic coords NAD27...
                        SetDatumInputOutput(CoordDatum, "NAD27")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoNAD27, yGeoNAD27)
                        'Compute the Geodetic coords WGS84...
                        SetDatumInputOutput(CoordDatum, "WGS84")
                        ConvertUTMToGeodetic(Easting * 1000.0, Northing * 1000.0, UserZone, xGeoWGS84, yGeoWGS84)
                    Case Else
                        ' An unknown COORD_SYS skips this row's write, so no command is sent for
                        ' it.
                        Continue For
                End Select
                ' Only the WGS84 latitude, longitude and 1/1000-scaled UTM pair are written back
                ' to the row.
                DTTemp.Rows(i).Item("LON_WGS84") = yGeoWGS84
                DTTemp.Rows(i).Item("LAT_WGS84") = xGeoWGS84
                DTTemp.Rows(i).Item("UE_WGS84") = EastingWGS84
                DTTemp.Rows(i).Item("UN_WGS84") = NorthingWGS84


            End If
        Next
        'Update the Source table #1
        Dim objCmdBuilder As New OleDb.OleDbCommandBuilder(DATemp)
        ' Bracket quoting keeps reserved or spaced column names valid in the generated SQL.
        objCmdBuilder.QuotePrefix = "["
        objCmdBuilder.QuoteSuffix = "]"
        DATemp.UpdateCommand = objCmdBuilder.GetUpdateCommand
        DATemp.DeleteCommand = objCmdBuilder.GetDeleteCommand
        DATemp.InsertCommand = objCmdBuilder.GetInsertCommand
        ' Sends UPDATE commands for the rows changed in the loop; if this throws, the Finally
        ' still closes the connection.
        DATemp.Update(DTTemp)

        DTTemp.AcceptChanges()
        Finally
        ' Closes the connection on success and on error alike; errors continue to the caller.
        Conn_Temp.Close()
        End Try

    End Sub

End Class
