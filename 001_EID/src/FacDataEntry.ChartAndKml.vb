' Draws facility geometry on an NPlot chart and exports the same data to a KML file for map
' viewers. PropertyOutlinePlot and ReleasePointPlot each build one plot object, either from the
' Jet database or from given coordinates. The caller adds the returned plot to PlotSurface2D1, but
' the optional release label is added to the surface directly. Both depend on the UTM menu toggle
' and on the origin easting and northing, in kilometres, held in TextBox8 and TextBox9;
' PropertyOutlinePlot also widens the shared minX, minY, maxX and maxY bounds through BoundsSet.
' CreateKMLFile writes the origin, the STACK releases and, when their menus are checked, the
' building and property polygons, converting UTM to latitude and longitude through GeoTrans with
' the zone from TextBox12. The toolstrip handlers toggle those menus and redraw the plot for the
' visible tab, or switch the chart between pan and zoom.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports RichTextBoxPrintCtrl
Imports NPlot


Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Variables - Plot"
#End Region

#Region "Controls"
#End Region

#Region "Plot"
    ''' <summary>
    ''' Returns a closed outline for one property. Rows of PROPPNTS matching all six keys are read
    ''' in PLOTORDER, each UTME/UTMN pair becomes a vertex, and the first vertex is appended again
    ''' at the end so the line returns to its start. A row with either coordinate null ends the
    ''' function early and returns the LinePlot with no data or colour assigned, although bounds
    ''' already widened by earlier rows stay widened.
    ''' </summary>
    Public Function PropertyOutlinePlot(ByVal PColor As Color, ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal Year As String, ByVal ID As String) As NPlot.LinePlot

        Dim rdr As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim cnDB As OleDbConnection

        Dim SQLstring As String = ""

        Dim FirstCoord = True
        Dim R1X, R1Y As Single


        ' Jet OLE DB connection to the database file named in GlobalVariables.CDatabase; it is
        ' opened just before the reader and closed on both exit paths.
        cnDB = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")

        cmd = New OleDbCommand()

        ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls below
        ' must stay in the same order as the placeholders; the @ names are only labels.
        SQLstring = "SELECT * FROM PROPPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? ORDER BY PLOTORDER"

        cmd.CommandText = SQLstring
        ' Val turns the numeric keys into Doubles and gives 0 for text that is not numeric; AB and
        ' DIS are passed as strings, with Nothing replaced by an empty string.
        cmd.Parameters.AddWithValue("@FACID", Val(FACID))
        cmd.Parameters.AddWithValue("@CO", Val(CO))
        cmd.Parameters.AddWithValue("@AB", If(AB, ""))
        cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
        cmd.Parameters.AddWithValue("@YEAR", Val(Year))
        cmd.Parameters.AddWithValue("@ID", Val(ID))
        cmd.Connection = cnDB
        cmd.Connection.Open()
        rdr = cmd.ExecuteReader

        PropertyOutlinePlot = New NPlot.LinePlot
        'Create a ArrayList and add a few points to it. 
        Dim XA As ArrayList = New ArrayList()
        Dim YA As ArrayList = New ArrayList()
        XA.Clear()
        YA.Clear()

        Do While rdr.Read
            ' Or does not short-circuit, so both columns are looked up on every row. A null in
            ' either abandons the whole outline, so the reader and connection are closed here
            ' because the normal close below is skipped.
            If IsDBNull(rdr("UTME")) Or IsDBNull(rdr("UTMN")) Then
                rdr.Close()
                cnDB.Close()
                Exit Function
            End If

            ' Stored coordinates are metres relative to the facility origin; UTME 120 with
            ' TextBox8 "500.25" plots at 500370 in UTM mode and at 120 otherwise.
            Dim X As Single = Val(rdr("UTME").ToString)
            Dim Y As Single = Val(rdr("UTMN").ToString)

            ' The first vertex is saved before any origin offset; the offset is applied to it once
            ' after the loop, so the closing vertex matches the first plotted one.
            If FirstCoord Then
                R1X = X
                R1Y = Y
            End If

            ' Without the offset the plot stays in origin-relative metres, the same frame
            ' ReleasePointPlot produces in relative mode.
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                X = X + Val(TextBox8.Text) * 1000
                Y = Y + Val(TextBox9.Text) * 1000
            End If

            XA.Add(X)
            YA.Add(Y)

            ' minX through maxY grow across calls to frame every plotted shape. The first point
            ' of a drawing seeds each bound.
            If minX > X Then
                minX = X
            ElseIf Not BoundsSet Then
                minX = X
            End If

            If minY > Y Then
                minY = Y
            ElseIf Not BoundsSet Then
                minY = Y
            End If

            If maxX < X Then
                maxX = X
            ElseIf Not BoundsSet Then
                maxX = X
            End If

            If maxY < Y Then
                maxY = Y
            ElseIf Not BoundsSet Then
                maxY = Y
            End If
            ' With BoundsSet False and a stale minX of 0, a first point with X 500370 still seeds
            ' minX through the ElseIf, because 0 > 500370 fails; once True, later points only
            ' widen the bounds.
            BoundsSet = True

            FirstCoord = False

        Loop

        rdr.Close()
        cnDB.Close()

        ' Same kilometre-to-metre offset as inside the loop, applied once to the saved first
        ' vertex.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            R1X = R1X + Val(TextBox8.Text) * 1000
            R1Y = R1Y + Val(TextBox9.Text) * 1000
        End If

        ' Closing vertex. When no rows were read, R1X and R1Y are still 0, so the lists hold only
        ' this single point, which is the origin in UTM mode.
        XA.Add(R1X)
        YA.Add(R1Y)

        ' NPlot draws the Y values in DataSource against the X values in AbscissaData, pairing
        ' them by index, so both lists must stay the same length.
        PropertyOutlinePlot.AbscissaData = XA
        PropertyOutlinePlot.DataSource = YA
        PropertyOutlinePlot.Color = PColor

    End Function

    ''' <summary>
    ''' Builds a single circle marker for one release at (X, Y), both UTM easting and northing in
    ''' kilometres, and returns it for the caller to add to the chart. When labels are enabled it
    ''' also places the text "Name (SrcType)" to the right of the point through a separate
    ''' LabelPointPlot.
    ''' </summary>
    Public Function ReleasePointPlot(ByVal PColor As Color, ByVal X As Single, ByVal Y As Single, ByVal Name As String, ByVal SrcType As String) As NPlot.PointPlot

        ' Create a new marker
        Dim m As Marker = New Marker(Marker.MarkerType.Circle, 6, New Pen(PColor, 2))
        ' Create the PointPlot, which will plot the data in the 
        ' XArr and YArr arrays.
        ReleasePointPlot = New PointPlot(m)

        Dim XA As ArrayList = New ArrayList()
        Dim YA As ArrayList = New ArrayList()
        Dim NameSrcArr As ArrayList = New ArrayList()

        ' Here the inputs are full UTM coordinates in kilometres, the reverse of PropertyOutlinePlot, so relative
        ' mode subtracts the origin before scaling. Example: X 500.30 with origin 500.25 plots at
        ' 50 m.
        If Not ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            X = (X - Val(TextBox8.Text)) * 1000
            Y = (Y - Val(TextBox9.Text)) * 1000
        Else
            ' In UTM mode the kilometre inputs only change units, so 500.30 becomes 500300 m,
            ' matching the absolute metres PropertyOutlinePlot produces in that mode.
            X = X * 1000
            Y = Y * 1000
        End If

        XA.Add(X)
        YA.Add(Y)
        ' One label per point; the label list must line up by index with XA and YA.
        NameSrcArr.Add(Name & " (" & SrcType & ")")

        ReleasePointPlot.AbscissaData = XA
        ReleasePointPlot.DataSource = YA

        If ShowLabelsToolStripMenuItem.Checked Then
            'Create the label
            Dim pps3 As LabelPointPlot = New LabelPointPlot()
            pps3.AbscissaData = XA
            pps3.DataSource = YA
            pps3.TextData = NameSrcArr
            pps3.LabelTextPosition = LabelPointPlot.LabelPositions.Right
            ' A None marker stops the label plot from drawing a second symbol over the circle, so
            ' only its text shows.
            pps3.Marker = New Marker(Marker.MarkerType.None, 2)
            ' Unlike the point plot, the label is added here rather than returned, so it appears
            ' even if the caller never adds the returned plot, and each call adds another label to
            ' the surface.
            PlotSurface2D1.Add(pps3)
        End If

    End Function
#End Region

#Region "Create KML File"
    ''' <summary>
    ''' Writes a complete KML 2.2 document to KMLFileName, replacing any existing file, then reports
    ''' completion in a message box. The view and region are centred on the facility origin
    ''' converted from UTM. Releases come from the STACK table with stored WGS84 latitude and
    ''' longitude. Building and property polygons are rebuilt from BLDGPNTS and PROPPNTS vertices
    ''' for every row of DataGridView5 and DataGridView7. Unlike the chart, polygon vertices always
    ''' get the origin offset, because KML needs absolute positions whatever the UTM menu says.
    ''' </summary>
    Public Sub CreateKMLFile(ByVal KMLFileName As String)
        ' A StreamWriter given only a path creates or truncates the file and writes UTF-8, the
        ' encoding the XML declaration states.
        Dim SteamFileWriter As New IO.StreamWriter(KMLFileName)
        Dim inputStr As String

        SteamFileWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        SteamFileWriter.WriteLine("<kml xmlns=""http://www.opengis.net/kml/2.2"" xmlns:gx=""http://www.google.com/kml/ext/2.2"" xmlns:kml=""http://www.opengis.net/kml/2.2"" xmlns:atom=""http://www.w3.org/2005/Atom"">")
        SteamFileWriter.WriteLine("  <Document>")
        ' CDATA lets the facility name contain characters such as & or < without breaking the XML.
        SteamFileWriter.WriteLine("    <name><![CDATA[" & FNAME & "]]></name>")
        SteamFileWriter.WriteLine("    <open>1</open>")
        ' FACID, CO, AB and DIS here are members of the form, not parameters of this method.
        SteamFileWriter.WriteLine("    <description>" & FACID & "/" & CO & "/" & AB & "/" & DIS & "</description>")
        Dim X, Y, Z, Lat, Lon As Single
        Dim Zone As Integer
        Dim X_east, Y_north As Double
        Dim Latitude, Longitude As Double
        ' The origin easting and northing are held in kilometres in TextBox8 and TextBox9;
        ' multiplying by 1000 gives metres for the UTM conversion.
        X = Val(TextBox8.Text) * 1000
        Y = Val(TextBox9.Text) * 1000

        ''Initialize all datums
        GeoTrans.GeoInitialize()
        inputStr = "WGS84"
        X_east = X
        Y_north = Y
        Zone = Val(TextBox12.Text)
        GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
        ''Do conversions here
        GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

        ' The LookAt points the camera straight down, with tilt 0 and heading 0, from 2000 m away
        ' from the origin.
        SteamFileWriter.WriteLine(vbTab & "<LookAt>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<longitude>" & Longitude & "</longitude>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<latitude>" & Latitude & "</latitude>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<altitude>0</altitude>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<heading>0</heading>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<tilt>0</tilt>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<range>2000</range>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<gx:altitudeMode>relativeToSeaFloor</gx:altitudeMode>")
        SteamFileWriter.WriteLine(vbTab & "</LookAt>")
        ' North equals south and east equals west, so this region box shrinks to the origin point
        ' itself; the same box is written again at document level below.
        SteamFileWriter.WriteLine(vbTab & "<Region>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<LatLonAltBox>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<north>" & Latitude & "</north>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<south>" & Latitude & "</south>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<east>" & Longitude & "</east>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<west>" & Longitude & "</west>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<minAltitude>0</minAltitude>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<maxAltitude>0</maxAltitude>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</LatLonAltBox>")
        SteamFileWriter.WriteLine(vbTab & "</Region>")
        SteamFileWriter.WriteLine(vbTab & "<Style id=""sn_ylw-pushpin"">")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<LineStyle>")
        ' KML colours are ordered aabbggrr, so ffff0000 is opaque blue; building polygons use this
        ' style through #sn_ylw-pushpin.
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<color>ffff0000</color>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<width>1.5</width>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</LineStyle>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<PolyStyle>")
        ' Alpha 3d is partly transparent, but fill 0 turns polygon fill off, so only the outline
        ' is drawn.
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<color>3dff0000</color>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<fill>0</fill>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</PolyStyle>")
        SteamFileWriter.WriteLine(vbTab & "</Style>")
        SteamFileWriter.WriteLine(vbTab & "<Style id=""SourceIcon"">")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<IconStyle>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<Icon>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "<href>http://www.agency.example/KML/icons/Source.png</href>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "</Icon>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</IconStyle>")
        SteamFileWriter.WriteLine(vbTab & "</Style>")
        ' Same as the first style except for the opaque red outline ff0000ff; property polygons
        ' use it through #sn_ylw-pushpin0.
        SteamFileWriter.WriteLine(vbTab & "<Style id=""sn_ylw-pushpin0"">")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<LineStyle>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<color>ff0000ff</color>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<width>1.5</width>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</LineStyle>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "<PolyStyle>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<color>3dff0000</color>")
        SteamFileWriter.WriteLine(vbTab & vbTab & vbTab & "<fill>0</fill>")
        SteamFileWriter.WriteLine(vbTab & vbTab & "</PolyStyle>")
        SteamFileWriter.WriteLine(vbTab & "</Style>")
        SteamFileWriter.WriteLine("    <Region>")
        SteamFileWriter.WriteLine("      <LatLonAltBox>")
        SteamFileWriter.WriteLine("        <north>" & Latitude & "</north>")
        SteamFileWriter.WriteLine("        <south>" & Latitude & "</south>")
        SteamFileWriter.WriteLine("        <east>" & Longitude & "</east>")
        SteamFileWriter.WriteLine("        <west>" & Longitude & "</west>")
        SteamFileWriter.WriteLine("        <minAltitude>0</minAltitude>")
        SteamFileWriter.WriteLine("        <maxAltitude>0</maxAltitude>")
        SteamFileWriter.WriteLine("      </LatLonAltBox>")
        SteamFileWriter.WriteLine("    </Region>")

        ' The origin placemark follows the Show Facility Origin menu. It repeats the same
        ' conversion as above, so its point matches the LookAt centre.
        If ShowFacilityOriginToolStripMenuItem.Checked Then
            SteamFileWriter.WriteLine("    <Folder>")
            SteamFileWriter.WriteLine("      <name>Facility Origin</name>")
            SteamFileWriter.WriteLine("        <Placemark>")
            SteamFileWriter.WriteLine("          <name><![CDATA[" & FNAME & "]]></name>")
            SteamFileWriter.WriteLine("          <Point>")

            'Convert UTM (X,Y) to Lat Lon

            X = Val(TextBox8.Text) * 1000
            Y = Val(TextBox9.Text) * 1000

            ''Initialize all datums
            GeoTrans.GeoInitialize()
            inputStr = "WGS84"
            X_east = X
            Y_north = Y
            Zone = Val(TextBox12.Text)
            GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
            ''Do conversions here
            GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

            ' KML coordinate tuples give longitude first, then latitude, then altitude, separated
            ' by commas.
            SteamFileWriter.WriteLine("            <coordinates>" & Longitude & "," & Latitude & ",0</coordinates>")
            SteamFileWriter.WriteLine("          </Point>")
            SteamFileWriter.WriteLine("        </Placemark>")
            SteamFileWriter.WriteLine("    </Folder>")
        End If

        ' The Releases folder is always written; if no STACK row has both coordinates, it stays
        ' empty.
        SteamFileWriter.WriteLine("    <Folder>")
        SteamFileWriter.WriteLine("      <name>Releases</name>")

        Dim rdr As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim cnDB As OleDbConnection

        Dim SQLstring As String = ""

        Dim stackname As String = ""
        Dim srctyp As String = ""

        cnDB = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")

        cmd = New OleDbCommand()

        ' Same positional binding as in PropertyOutlinePlot, but without an ID key, so every stack
        ' of the facility and year is returned, ordered by STK.
        SQLstring = "SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY STK"
        cmd.CommandText = SQLstring
        cmd.Parameters.AddWithValue("@FACID", Val(FACID))
        cmd.Parameters.AddWithValue("@CO", Val(CO))
        cmd.Parameters.AddWithValue("@AB", If(AB, ""))
        cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
        cmd.Parameters.AddWithValue("@YEAR", Val(YEAR))
        cmd.Connection = cnDB
        cmd.Connection.Open()
        rdr = cmd.ExecuteReader

        Do While rdr.Read()
            ' Only rows with both WGS84 columns present are written; a row missing either is
            ' skipped rather than ending the export.
            If Not (IsDBNull(rdr("LAT_WGS84")) Or IsDBNull(rdr("LON_WGS84"))) Then

                stackname = rdr("STACKNAME").ToString()
                srctyp = rdr("SRCTYP").ToString()
                ' The stored latitude and longitude are used as they are, with no GeoTrans
                ' conversion.
                Lat = Val(rdr("LAT_WGS84").ToString())
                Lon = Val(rdr("LON_WGS84").ToString())

                SteamFileWriter.WriteLine("        <Placemark>")
                SteamFileWriter.WriteLine("          <name><![CDATA[" & stackname & " (" & srctyp & ")]]></name>")
                SteamFileWriter.WriteLine("          <Point>")
                SteamFileWriter.WriteLine("            <coordinates>" & Lon & "," & Lat & ",0</coordinates>")
                SteamFileWriter.WriteLine("          </Point>")
                SteamFileWriter.WriteLine("        </Placemark>")
            End If
        Loop

        SteamFileWriter.WriteLine("    </Folder>")
        ' The reader and connection close only after the folder is finished; the building and
        ' property sections open their own connections.
        rdr.Close()
        cnDB.Close()

        If DisplayBuildingDataToolStripMenuItem.Checked Then
            SteamFileWriter.WriteLine("    <Folder>")
            SteamFileWriter.WriteLine("      <name>Building Boundaries</name>")
            ' Each grid row is one building tier: column 0 holds the building ID, column 1 the
            ' tier, and column 2 the short name used as the placemark name, with null giving an
            ' empty name.
            For i As Integer = 0 To DataGridView5.Rows.Count - 1

                SteamFileWriter.WriteLine("        <Placemark>")

                Dim ShortName As String = ""
                If IsDBNull(DataGridView5.Rows(i).Cells(2).Value) Then
                    ShortName = ""
                Else
                    ShortName = DataGridView5.Rows(i).Cells(2).Value
                End If

                SteamFileWriter.WriteLine("          <name><![CDATA[" & ShortName & "]]></name>")
                SteamFileWriter.WriteLine("          <description>Building ID: " & DataGridView5.Rows(i).Cells(0).Value & ", Tier:" & DataGridView5.Rows(i).Cells(1).Value & "</description>")
                SteamFileWriter.WriteLine("	        <styleUrl>#sn_ylw-pushpin</styleUrl>")
                SteamFileWriter.WriteLine("          <Polygon>")
                SteamFileWriter.WriteLine("	          <tessellate>1</tessellate>")
                SteamFileWriter.WriteLine("	          <outerBoundaryIs>")
                SteamFileWriter.WriteLine("		        <LinearRing>")
                ' Write, not WriteLine, so all vertices of this ring go on one coordinates line,
                ' separated by spaces.
                SteamFileWriter.Write("		          <coordinates>")


                Dim rdrP As OleDbDataReader
                Dim cmdP As OleDbCommand
                Dim cnDBP As OleDbConnection

                Dim SQLstringP As String = ""

                Dim FirstCoord = True
                Dim R1X, R1Y As Single

                ' A new connection is opened for each grid row and closed once that row's vertices
                ' have been read.
                cnDBP = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")

                cmdP = New OleDbCommand()

                SQLstringP = "SELECT * FROM BLDGPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=? ORDER BY PLOTORDER"

                cmdP.CommandText = SQLstringP
                cmdP.Parameters.AddWithValue("@FACID", Val(FACID))
                cmdP.Parameters.AddWithValue("@CO", Val(CO))
                cmdP.Parameters.AddWithValue("@AB", If(AB, ""))
                cmdP.Parameters.AddWithValue("@DIS", If(DIS, ""))
                cmdP.Parameters.AddWithValue("@YEAR", Val(YEAR))
                ' ID and TIER come from the current grid row, so each query returns only that
                ' tier's vertices, in PLOTORDER.
                cmdP.Parameters.AddWithValue("@ID", Val(DataGridView5.Rows(i).Cells(0).Value))
                cmdP.Parameters.AddWithValue("@TIER", Val(DataGridView5.Rows(i).Cells(1).Value))
                cmdP.Connection = cnDBP
                cmdP.Connection.Open()
                rdrP = cmdP.ExecuteReader

                ' The zone is read from TextBox12 of the form instance held in
                ' GlobalForms.FDEFacDataEntry.
                Zone = Val(GlobalForms.FDEFacDataEntry.TextBox12.Text)

                Do While rdrP.Read
                    ' Vertices with a null coordinate are skipped and the ring continues, unlike
                    ' PropertyOutlinePlot, which stops at the first one.
                    If IsDBNull(rdrP("UTME")) Or IsDBNull(rdrP("UTMN")) Then Continue Do
                    X = Val(rdrP("UTME").ToString())
                    Y = Val(rdrP("UTMN").ToString())

                    ' Adding the origin turns origin-relative metres into absolute UTM metres:
                    ' UTME 35 with TextBox8 "500.25" becomes 500285 before conversion.
                    X = X + Val(TextBox8.Text) * 1000
                    Y = Y + Val(TextBox9.Text) * 1000

                    ' In a single-line If, every colon-separated statement after Then belongs to
                    ' the If, so both values are saved only for the first usable vertex.
                    If FirstCoord Then R1X = X : R1Y = Y

                    ''Initialize all datums
                    GeoTrans.GeoInitialize()
                    inputStr = "WGS84"
                    X_east = X
                    Y_north = Y
                    GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
                    ''Do conversions here
                    GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

                    ' Each converted vertex is written as lon,lat,0 followed by a space, with
                    ' altitude fixed at 0.
                    SteamFileWriter.Write(Longitude & "," & Latitude & ",0" & " ")

                    FirstCoord = False

                Loop

                rdrP.Close()
                cnDBP.Close()

                ''Initialize all datums
                GeoTrans.GeoInitialize()
                inputStr = "WGS84"
                ' The first vertex is converted again and written last, because a KML LinearRing
                ' must end on the point where it starts.
                X_east = R1X
                Y_north = R1Y
                GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
                ''Do conversions here
                GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

                ' Ends the coordinates element on the same text line as the vertices.
                SteamFileWriter.WriteLine(Longitude & "," & Latitude & ",0" & " " & "</coordinates>")
                SteamFileWriter.WriteLine("		        </LinearRing>")
                SteamFileWriter.WriteLine("	          </outerBoundaryIs>")
                SteamFileWriter.WriteLine("          </Polygon>")
                SteamFileWriter.WriteLine("        </Placemark>")

            Next
            SteamFileWriter.WriteLine("    </Folder>")
        End If
        If DisplayPropertyDataToolStripMenuItem.Checked Then
            SteamFileWriter.WriteLine("    <Folder>")
            SteamFileWriter.WriteLine("      <name>Property Boundaries</name>")
            ' Each grid row is one property: column 0 holds the property ID used in the query, and
            ' column 1 holds the short name.
            For i As Integer = 0 To DataGridView7.Rows.Count - 1

                SteamFileWriter.WriteLine("        <Placemark>")

                Dim ShortName As String = ""
                If IsDBNull(DataGridView7.Rows(i).Cells(1).Value) Then
                    ShortName = ""
                Else
                    ShortName = DataGridView7.Rows(i).Cells(1).Value
                End If

                SteamFileWriter.WriteLine("          <name><![CDATA[" & ShortName & "]]></name>")
                SteamFileWriter.WriteLine("          <description>Property ID: " & DataGridView7.Rows(i).Cells(0).Value & "</description>")
                SteamFileWriter.WriteLine("	        <styleUrl>#sn_ylw-pushpin0</styleUrl>")
                SteamFileWriter.WriteLine("          <Polygon>")
                SteamFileWriter.WriteLine("	          <tessellate>1</tessellate>")
                SteamFileWriter.WriteLine("	          <outerBoundaryIs>")
                SteamFileWriter.WriteLine("		        <LinearRing>")
                SteamFileWriter.Write("		          <coordinates>")

                Dim rdrP As OleDbDataReader
                Dim cmdP As OleDbCommand
                Dim cnDBP As OleDbConnection

                Dim SQLstringP As String = ""

                Dim FirstCoord = True
                ' R1Z keeps the first vertex's elevation, so the closing tuple repeats it exactly.
                Dim R1X, R1Y, R1Z As Single

                cnDBP = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")

                cmdP = New OleDbCommand()

                SQLstringP = "SELECT * FROM PROPPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? ORDER BY PLOTORDER"

                cmdP.CommandText = SQLstringP
                cmdP.Parameters.AddWithValue("@FACID", Val(FACID))
                cmdP.Parameters.AddWithValue("@CO", Val(CO))
                cmdP.Parameters.AddWithValue("@AB", If(AB, ""))
                cmdP.Parameters.AddWithValue("@DIS", If(DIS, ""))
                cmdP.Parameters.AddWithValue("@YEAR", Val(YEAR))
                cmdP.Parameters.AddWithValue("@ID", Val(DataGridView7.Rows(i).Cells(0).Value))
                cmdP.Connection = cnDBP
                cmdP.Connection.Open()
                rdrP = cmdP.ExecuteReader

                Zone = Val(TextBox12.Text)

                Do While rdrP.Read

                    If IsDBNull(rdrP("UTME")) Or IsDBNull(rdrP("UTMN")) Then Continue Do

                    X = Val(rdrP("UTME").ToString())
                    Y = Val(rdrP("UTMN").ToString())
                    ' ELEVATION becomes the third value of each tuple; a null column gives 0,
                    ' because Val of an empty string is 0.
                    Z = Val(rdrP("ELEVATION").ToString())

                    X = X + Val(TextBox8.Text) * 1000
                    Y = Y + Val(TextBox9.Text) * 1000

                    If FirstCoord Then R1X = X : R1Y = Y : R1Z = Z

                    ''Initialize all datums
                    GeoTrans.GeoInitialize()
                    inputStr = "WGS84"
                    X_east = X
                    Y_north = Y
                    GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
                    ''Do conversions here
                    GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

                    ' Altitude here comes from the row, unlike the building rings, which always
                    ' use 0.
                    SteamFileWriter.Write(Longitude & "," & Latitude & "," & Z & " ")

                    FirstCoord = False

                Loop

                rdrP.Close()
                cnDBP.Close()

                ''Initialize all datums
                GeoTrans.GeoInitialize()
                inputStr = "WGS84"
                X_east = R1X
                Y_north = R1Y
                GeoTrans.SetDatumInputOutput(inputStr, "WGS84")
                ''Do conversions here
                GeoTrans.ConvertUTMToGeodetic(X_east, Y_north, Zone, Latitude, Longitude)

                ' The closing tuple repeats the first vertex, elevation included, so the ring
                ' closes in three dimensions as well.
                SteamFileWriter.WriteLine(Longitude & "," & Latitude & "," & R1Z & " " & "</coordinates>")
                SteamFileWriter.WriteLine("		        </LinearRing>")
                SteamFileWriter.WriteLine("	          </outerBoundaryIs>")
                SteamFileWriter.WriteLine("          </Polygon>")
                SteamFileWriter.WriteLine("        </Placemark>")

            Next
            SteamFileWriter.WriteLine("    </Folder>")
        End If
        SteamFileWriter.WriteLine("  </Document>")
        SteamFileWriter.WriteLine("</kml>")
        ' Closing the writer flushes the buffered text, so the message box appears only after the
        ' file is complete.
        SteamFileWriter.Close()
        MsgBox("The KML file has been written to " & KMLFileName, MsgBoxStyle.Information, "Finished")
    End Sub
#End Region

#Region "Toolstrip - Plot"
    ''' <summary>
    ''' Asks for a .kml path, confirms before replacing a file already in the project, writes the
    ''' file, and copies it into the project folder if it was saved elsewhere. Answering No to the
    ''' overwrite prompt jumps back to the dialog so another name can be chosen; cancelling the
    ''' dialog ends the handler.
    ''' </summary>
    Private Sub ExportChartToAKMLFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportChartToAKMLFileToolStripMenuItem.Click

        Debug.Print("FDE Export Chart to KML file")

start_export_kml:
        Dim SaveHARPKMLFile As New SaveFileDialog
        SaveHARPKMLFile.Filter = "Keyhole Markup Language File (*.kml)|*.kml"
        SaveHARPKMLFile.FilterIndex = 2
        ' The dialog starts in the folder that contains GlobalVariables.ProjectPath.
        SaveHARPKMLFile.InitialDirectory = Path.GetDirectoryName(GlobalVariables.ProjectPath)
        SaveHARPKMLFile.Title = "Save Chart to KML file"
        SaveHARPKMLFile.DefaultExt = ".kml"
        SaveHARPKMLFile.AddExtension = True
        ' Any result other than OK, such as Cancel, leaves without writing anything.
        If SaveHARPKMLFile.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim FilePathName As String = SaveHARPKMLFile.FileName
        If GlobalFunctions.ChkIfFileExistsInProject(SaveHARPKMLFile.FileName) Then

            If MsgBox("The filename " & Path.GetFileName(SaveHARPKMLFile.FileName) & " already exists in the project.  Do you want to replace the existing file?", vbYesNo, "Overwrite Warning") = vbYes Then

                CreateKMLFile(SaveHARPKMLFile.FileName)
                If Not GlobalFunctions.ChckIfFileSavedtoProjectDirectory(SaveHARPKMLFile.FileName) Then
                    Project.FileCopyToProjectFolder(SaveHARPKMLFile.FileName)
                End If

            Else
                ' The label sits before the dialog is created, so each retry shows a new dialog.
                GoTo start_export_kml
            End If
        Else
            CreateKMLFile(SaveHARPKMLFile.FileName)
            If Not GlobalFunctions.ChckIfFileSavedtoProjectDirectory(SaveHARPKMLFile.FileName) Then
                Project.FileCopyToProjectFolder(SaveHARPKMLFile.FileName)
            End If
            ' Only this branch registers the file under OUTPUT in the project; the replace branch
            ' above skips this call.
            Project.AddNodeSaveAs("OUTPUT", SaveHARPKMLFile.FileName, False)

        End If

    End Sub
    ''' <summary>
    ''' Hands the current chart to the NPlot surface's own print routine.
    ''' </summary>
    Private Sub PrintChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintChartToolStripMenuItem.Click
        PlotSurface2D1.Print(True)
    End Sub
    ''' <summary>
    ''' Flips the menu's check mark in code, then redraws the selected tab's plot from that tab's
    ''' current grid row, so ReleasePointPlot sees the new label setting. Tab 0 redraws buildings
    ''' from DataGridView5 and tab 1 redraws properties from DataGridView7. An empty grid leaves the
    ''' chart unchanged, since there is no current row, and other tab indexes do nothing.
    ''' </summary>
    Private Sub ShowLabelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLabelsToolStripMenuItem.Click
        If ShowLabelsToolStripMenuItem.Checked Then
            ShowLabelsToolStripMenuItem.Checked = False
        Else
            ShowLabelsToolStripMenuItem.Checked = True
        End If

        Select Case TabControl2.SelectedIndex
            Case 0
                If Not Me.DataGridView5.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(rowindex)
                End If
            Case 1
                If Not Me.DataGridView7.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView7.CurrentRow.Index
                    LoadPlotPropertyPrimary(rowindex)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same toggle-and-redraw pattern for the property layer, whose check state CreateKMLFile also
    ''' reads before writing property polygons.
    ''' </summary>
    Private Sub DisplayPropertyDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayPropertyDataToolStripMenuItem.Click

        If DisplayPropertyDataToolStripMenuItem.Checked Then
            DisplayPropertyDataToolStripMenuItem.Checked = False
        Else
            DisplayPropertyDataToolStripMenuItem.Checked = True
        End If

        Select Case TabControl2.SelectedIndex
            Case 0
                If Not Me.DataGridView5.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(rowindex)
                End If
            Case 1
                If Not Me.DataGridView7.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView7.CurrentRow.Index
                    LoadPlotPropertyPrimary(rowindex)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the origin marker; CreateKMLFile reads the same check state to decide
    ''' whether to write the Facility Origin folder.
    ''' </summary>
    Private Sub ShowFacilityOriginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFacilityOriginToolStripMenuItem.Click
        If ShowFacilityOriginToolStripMenuItem.Checked Then
            ShowFacilityOriginToolStripMenuItem.Checked = False
        Else
            ShowFacilityOriginToolStripMenuItem.Checked = True
        End If

        Select Case TabControl2.SelectedIndex
            Case 0
                If Not Me.DataGridView5.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(rowindex)
                End If
            Case 1
                If Not Me.DataGridView7.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView7.CurrentRow.Index
                    LoadPlotPropertyPrimary(rowindex)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the building layer, whose check state also decides whether the KML export
    ''' writes the Building Boundaries folder.
    ''' </summary>
    Private Sub DisplayBuildingDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayBuildingDataToolStripMenuItem.Click

        If DisplayBuildingDataToolStripMenuItem.Checked Then
            DisplayBuildingDataToolStripMenuItem.Checked = False
        Else
            DisplayBuildingDataToolStripMenuItem.Checked = True
        End If

        Select Case TabControl2.SelectedIndex
            Case 0
                If Not Me.DataGridView5.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(rowindex)
                End If
            Case 1
                If Not Me.DataGridView7.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView7.CurrentRow.Index
                    LoadPlotPropertyPrimary(rowindex)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the coordinate mode. The redraw is needed because PropertyOutlinePlot and
    ''' ReleasePointPlot read the check state only while building points, so existing plots keep
    ''' their old frame until rebuilt.
    ''' </summary>
    Private Sub ShowCoordinatesInUTMWGS84ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCoordinatesInUTMWGS84ToolStripMenuItem.Click

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = False
        Else
            ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True
        End If

        Select Case TabControl2.SelectedIndex
            Case 0
                If Not Me.DataGridView5.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(rowindex)
                End If
            Case 1
                If Not Me.DataGridView7.RowCount = 0 Then
                    Dim rowindex As Integer
                    rowindex = Me.DataGridView7.CurrentRow.Index
                    LoadPlotPropertyPrimary(rowindex)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Pan mode: the horizontal and vertical drag interactions are added and both zoom interactions
    ''' are removed, so dragging moves the view instead of zooming.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Me.PlotSurface2D1.AddInteraction(panXInteraction)
        Me.PlotSurface2D1.AddInteraction(panYInteraction)
        Me.PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        Me.PlotSurface2D1.RemoveInteraction(zoomInteraction)
    End Sub
    ''' <summary>
    ''' Zoom mode: both pan interactions and the axis zoom are removed, leaving only zoomInteraction
    ''' active on the surface.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Me.PlotSurface2D1.RemoveInteraction(panXInteraction)
        Me.PlotSurface2D1.RemoveInteraction(panYInteraction)
        Me.PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        Me.PlotSurface2D1.AddInteraction(zoomInteraction)
    End Sub

#End Region

End Class
