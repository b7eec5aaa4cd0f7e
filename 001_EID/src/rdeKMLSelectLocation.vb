' Lets the user open a KML file, shows its folder names, placemark names and coordinate tuples in
' a tree, and sends a chosen point's longitude, latitude and elevation to one of two data-entry
' forms reached through GlobalForms. Opening a file clears the tree and walks the XML recursively
' through AddNode. AddNode uses the shared flag, index and pnt fields to carry, from an element
' down to its text leaf, where that text belongs in the tree. Selecting a placemark whose first
' child is a Point fills the text boxes, and Button1 then copies them to the form picked earlier
' by FormSettings and runs the matching update method. That method converts the WGS84 position
' through GeoTrans into UTM, Albers and geodetic values for several datums and writes them into
' the target form, and the main and sub versions differ only in which form they write.
Imports System.Xml

''' <summary>
''' The tree built here has the file node at level 0, folder names at level 1, placemark names at
''' level 2, a Point or Polygon node at level 3 and coordinate tuples at level 4.
''' </summary>
Public Class rdeKMLSelectLocation
    ''' <summary>
    ''' Holds the TrgtCntrl value passed to FormSettings as a plain Integer; it starts at 0, so
    ''' Button1 writes to the main form until FormSettings is called with subform.
    ''' </summary>
    Dim TargetCtrl As Integer
    ''' <summary>
    ''' The members take the default values 0 and 1, which are the numbers Button1's Select Case
    ''' tests TargetCtrl against.
    ''' </summary>
    Enum TrgtCntrl
        mainform
        subform
    End Enum
    Dim nodeLevel As Integer
    Dim nodeIndex As Integer
    Dim treeLevelNode As Integer
    ''' <summary>
    ''' Path of the last file chosen in the dialog; it is stored before loading, so it keeps the new
    ''' path even when that file then fails to load.
    ''' </summary>
    Dim filename As String
    ''' <summary>
    ''' Set while AddNode walks the children of a name or coordinates element, and cleared by the
    ''' first text leaf that uses it, so only that leaf reaches the tree.
    ''' </summary>
    Dim flag As Boolean = False
    ''' <summary>
    ''' Kind of text the pending leaf holds: 0 for a folder name, 1 for a placemark name, 2 for
    ''' coordinates.
    ''' </summary>
    Dim index As Integer
    ''' <summary>
    ''' Index of the placemark that geometry and tuple nodes are attached to, recomputed from the
    ''' tree for each coordinates leaf.
    ''' </summary>
    Dim ind As Integer
    ''' <summary>
    ''' True when the pending coordinates sit under a Point and False under a LinearRing; it picks
    ''' the label of the geometry node.
    ''' </summary>
    Dim pnt As Boolean
    ''' <summary>
    ''' Any exception while loading or building the tree is shown in a message box, and whatever
    ''' part of the tree was already built stays on screen.
    ''' </summary>
    Private Sub OpenKMLFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenKMLFileToolStripMenuItem.Click
        Dim openfile As OpenFileDialog = New OpenFileDialog
        openfile.ShowDialog()
        ' Cancelling the dialog leaves FileName empty, so the current tree and file stay as they
        ' are.
        If openfile.FileName = "" Then
        Else
            filename = openfile.FileName
            Try
                ' Load the XML file
                Dim dox As New XmlDocument
                ' Load runs before the tree is cleared, so a file that fails to parse leaves the
                ' previous tree showing.
                dox.Load(filename)
                ' Add file info and then go process the contents of the file
                TreeView1.Nodes.Clear()
                ind = 0
                ' The file node becomes Nodes(0), the root that every insertion in AddNode indexes
                ' from.
                TreeView1.Nodes.Add("File: " & filename)
                ' The walk starts at the document element; only flagged text leaves add nodes, so
                ' wrapper elements add nothing themselves.
                AddNode(dox.DocumentElement)
                TreeView1.Nodes.Item(0).Expand()
                ' Expands the first folder node; a file with no Folder name has no such node, so
                ' this index throws and the catch below reports it.
                TreeView1.Nodes.Item(0).Nodes(0).Expand()
            Catch ex As XmlException
                MessageBox.Show(ex.Message)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Depth-first recursive walk. For each child of an element it checks, case-insensitively,
    ''' whether the element itself is a name under Folder or Placemark or a coordinates element
    ''' under Point or LinearRing, sets flag, index and pnt to match, and then recurses into that
    ''' child. A node with no children is a leaf: if flag is set, its text is placed in the tree
    ''' according to index and flag is cleared.
    ''' </summary>
    Private Sub AddNode(inXmlNode As XmlNode)
        Dim XmlParent As XmlNode = inXmlNode
        If inXmlNode.HasChildNodes Then
            Dim xList As XmlNodeList = inXmlNode.ChildNodes
            For i As Integer = 0 To xList.Count - 1 Step 1
                ' Despite its name, XmlParent holds the current child, and it is what the
                ' recursion descends into.
                XmlParent = inXmlNode.ChildNodes(i)
                '  If the node is the Folder Name parent node
                If inXmlNode.ParentNode.Name.ToUpper = "FOLDER" And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 0
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "PLACEMARK" And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 1
                End If
                '  If the node is a coordinate
                If inXmlNode.ParentNode.Name.ToUpper = "POINT" And inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = True
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "LINEARRING" And inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = False
                End If
                ' Recursion happens after the flag is set, so the leaf beneath this child sees the
                ' state chosen for its parent element.
                AddNode(XmlParent)
            Next
            Exit Sub
        Else
            ' Leaves reached with flag clear, such as description text or other element values,
            ' add nothing.
            If flag Then
                Select Case index
                    Case Is = 0
                        ' Each folder name becomes a level-1 child of the file node.
                        TreeView1.Nodes.Item(0).Nodes.Add(inXmlNode.InnerText.Trim)
                    Case Is = 1
                        ' Placemark names always go under the first folder node, Nodes(0),
                        ' whichever folder holds the placemark; with no folder node yet this index
                        ' throws.
                        TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Add(inXmlNode.InnerText.Trim)
                    Case Is = 2
                        ' Coordinates go to the latest placemark under the first folder node.
                        ind = TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Count - 1
                        ' make a node for point and a node for polyline or polygon
                        If pnt Then
                            ' The geometry node is appended to the placemark found above, so it
                            ' pairs with the placemark name added most recently.
                            TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Item(ind).Nodes.Add("Point")
                        Else
                            TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Item(ind).Nodes.Add("Polygon")
                        End If
                        ' For a text leaf OuterXml is its text with XML escaping applied, which
                        ' for plain numeric tuples is the same as the coordinate text.
                        Dim itemCordinate As String = inXmlNode.OuterXml.Trim
                        ' Tuples are split on any run of spaces, tabs and line breaks. For example
                        ' "-118.2,34.1,0 -118.3,34.2,0" gives two children.
                        Dim arr() As String = itemCordinate.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        For ij As Integer = 0 To arr.Length - 1 Step 1
                            ' Tuples are added under the placemark's first child, Nodes(0); for a
                            ' placemark with one geometry that is the node just made, but a second
                            ' geometry's tuples also land under the first one.
                            TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Item(ind).Nodes.Item(0).Nodes.Add(arr(ij))
                        Next
                End Select
                ' Clearing here means each name or coordinates element adds only its first text
                ' leaf.
                flag = False
            End If
        End If
    End Sub

    Private Sub rdeKMLSelectLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registers this instance in GlobalForms, where the update methods and other forms can
        ' reach it.
        GlobalForms.RDEKMLSelect = Me
        ' These two hint nodes sit at level 0, so AfterSelect ignores them, and the first
        ' successful open removes them with Nodes.Clear.
        TreeView1.Nodes.Add("KML File: none")
        TreeView1.Nodes.Add("Please open a KML file to continue")
        ' Button1 starts disabled because every text box is still empty.
        ONOFFCopyPaste()
    End Sub

    ''' <summary>
    ''' Picks the form that receives the location and should be called before the user presses
    ''' Button1; the enum is stored as its number, 0 for mainform and 1 for subform.
    ''' </summary>
    Sub FormSettings(ByVal TargetControl As TrgtCntrl)
        TargetCtrl = TargetControl
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes the form without sending anything to a data-entry form.
        Me.Close()
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        nodeLevel = TreeView1.SelectedNode.Level
        Dim node As TreeNode = CType(sender, TreeView).SelectedNode
        ' Level 2 holds placemark nodes, with the file node at 0 and folder nodes at 1. The
        ' startup message nodes sit at level 0 and are ignored. A level-2 node without a geometry
        ' child, or whose first child is Polygon, leaves the previous point's values in the
        ' boxes.
        If nodeLevel = 2 AndAlso TreeView1.SelectedNode.Nodes.Count > 0 AndAlso TreeView1.SelectedNode.Nodes.Item(0).Text = "Point" Then
            nodeIndex = TreeView1.SelectedNode.Index
            ' TextBox4 gets the placemark name, which alone is enough for ONOFFCopyPaste to enable
            ' Button1.
            TextBox4.Text = TreeView1.SelectedNode.Text
            ' KML tuples are longitude,latitude,altitude, and only the first tuple of the point is
            ' read. Altitude is optional and leaves the elevation empty when missing, e.g.
            ' "-118.25,34.05,120" gives longitude -118.25, latitude 34.05 and elevation 120.
            Dim arr() As String = Split(TreeView1.SelectedNode.Nodes.Item(0).Nodes.Item(0).Text, ",")
            TextBox1.Text = arr(0)
            TextBox2.Text = arr(1)
            TextBox3.Text = If(arr.Length > 2, arr(2), "")
        End If
        ' Runs on every selection, so Button1 tracks whatever the boxes now hold.
        ONOFFCopyPaste()
    End Sub

    ''' <summary>
    ''' Sends the boxes to the form chosen by FormSettings: the unit and datum combos are set first,
    ''' longitude goes to TextBox6, latitude to txtY_USERCOORD and elevation to txtELEVATION, and
    ''' only then is the update method run. That method reads this form's TextBox1 and TextBox2, not
    ''' the target's. A TargetCtrl other than 0 or 1 does nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Select Case TargetCtrl
            Case 0
                GlobalForms.RDERecDataEntry.ComboBox4.Text = "Lat and Long (decimal degrees)"
                GlobalForms.RDERecDataEntry.ComboBox1.Text = "WGS84 - World Geodetic System 1984"
                GlobalForms.RDERecDataEntry.TextBox6.Text = TextBox1.Text
                GlobalForms.RDERecDataEntry.txtY_USERCOORD.Text = TextBox2.Text
                GlobalForms.RDERecDataEntry.txtELEVATION.Text = TextBox3.Text
                UpdateMainZoneandCoordinates()
            Case 1
                GlobalForms.RDERecDataEntrySub.ComboBox4.Text = "Lat and Long (decimal degrees)"
                GlobalForms.RDERecDataEntrySub.ComboBox1.Text = "WGS84 - World Geodetic System 1984"
                GlobalForms.RDERecDataEntrySub.TextBox6.Text = TextBox1.Text
                GlobalForms.RDERecDataEntrySub.txtY_USERCOORD.Text = TextBox2.Text
                GlobalForms.RDERecDataEntrySub.txtELEVATION.Text = TextBox3.Text
                UpdateSubZoneandCoordinates()
        End Select
    End Sub

    ''' <summary>
    ''' Converts the WGS84 longitude and latitude in TextBox1 and TextBox2 into UTM, Albers and
    ''' geodetic values for NAD83, NAD27 and WGS84 through GeoTrans and writes them into
    ''' RDERecDataEntrySub. Each conversion is preceded by SetDatumInputOutput with the input datum
    ''' first and the wanted output datum second, so each call must stay right after its own datum
    ''' setting.
    ''' </summary>
    Public Sub UpdateSubZoneandCoordinates()
        Dim newZone, sourceDatum As String
        Dim Latitude, Longitude As Double 'dd
        Dim targetzone, zone, oldZone As Integer
        Dim DatumString As String
        ' DatumString fixes the input datum at WGS84, and targetDatum and sourceDatum both copy
        ' it.
        DatumString = "WGS84"
        Dim targetDatum As String
        Dim newX, newY As Double 'm
        Dim newLat27DD, newLong27DD As Double 'dd
        Dim new27X, new27Y As Double 'm
        Dim newLat83DD, newLong83DD As Double 'dd
        Dim new83X, new83Y As Double 'm
        Dim newLatWgDD, newLongWgDD As Double 'dd
        Dim newWgX, newWgY As Double 'm
        Dim newAlb27X, newAlb27Y As Double 'm
        Dim newAlb84X, newAlb84Y As Double 'm

        Dim Hemisphere As Integer = 0
        Dim TwoZones As Boolean = False
        Dim DT As DateTime = DateTime.Now
        ' Either box empty ends the method before GeoTrans is touched, leaving the sub form's
        ' boxes as they were.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then Exit Sub
        ' GeoInitialize runs once per call, before any conversion.
        GeoTrans.GeoInitialize() 'Update system parameters for coordinate conversions
        targetDatum = DatumString
        sourceDatum = targetDatum
        targetzone = 0
        ' CDbl follows the current culture and throws on non-numeric text, which nothing in this
        ' method catches; TextBox1 holds longitude and TextBox2 latitude, the order AfterSelect
        ' fills them in.
        Longitude = CDbl(TextBox1.Text) 'dd
        Latitude = CDbl(TextBox2.Text) 'dd

        ' The Select Case tests the literal "DD", so the input is handled as decimal degrees by
        ' the first branch.
        Select Case "DD"
            Case "DD"
                ' With TwoZones False and Hemisphere 0, targetzone is 0 here; if TwoZones were
                ' set, -118.25 is greater than -120 and would give zone 10, while -121 would give
                ' 11.
                If TwoZones = True Then
                    If Longitude > -120 Then targetzone = 10 Else targetzone = 11
                Else
                    targetzone = Hemisphere
                End If

                ' The three UTM calls fill newWgX/newWgY from the NAD83 setting, newX/newY from
                ' NAD27 and new83X/new83Y from WGS84, each pair divided by 1000 right after its
                ' call; zone is passed to every call and later shown in ComboBox2.
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, newWgX, newWgY, zone)
                newWgX = newWgX / 1000 'km
                newWgY = newWgY / 1000 'km
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, newX, newY, zone)
                newX = newX / 1000
                newY = newY / 1000
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, new83X, new83Y, zone)
                new83X = new83X / 1000
                new83Y = new83Y / 1000
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                ' Albers results are kept without scaling: the NAD83 pair in new27X/new27Y, the
                ' NAD27 pair in newAlb27X/newAlb27Y and the WGS84 pair in newAlb84X/newAlb84Y.
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, new27X, new27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, newAlb27X, newAlb27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, newAlb84X, newAlb84Y)

                ' With targetDatum set to WGS84, the NAD83 and NAD27 geodetic values come from
                ' ConvertGeodeticToGeodetic and the WGS84 case copies the input; for -118.25,
                ' 34.05 newLongWgDD is -118.25 and newLatWgDD 34.05.
                Select Case targetDatum
                    Case "NAD83"
                        newLat83DD = Latitude
                        newLong83DD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLat83DD, newLong83DD)
                End Select
                Select Case targetDatum
                    Case "NAD27"
                        newLat27DD = Latitude
                        newLong27DD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLat27DD, newLong27DD)
                End Select
                Select Case targetDatum
                    Case "WGS84"
                        newLatWgDD = Latitude
                        newLongWgDD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLatWgDD, newLongWgDD)
                End Select
            ' Treats the longitude box as the Albers x and the latitude box as the Albers y; where
            ' the output datum equals targetDatum the Albers pair is copied instead of converted.
            Case "TA"
                targetzone = Hemisphere

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, newWgX, newWgY, zone)
                newWgX = newWgX / 1000 'km
                newWgY = newWgY / 1000 'km
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, newX, newY, zone)
                newX = newX / 1000
                newY = newY / 1000

                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, new83X, new83Y, zone)
                new83X = new83X / 1000
                new83Y = new83Y / 1000

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                If targetDatum = "NAD83" Then
                    new27X = Longitude
                    new27Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, new27X, new27Y)
                End If
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                If targetDatum = "NAD27" Then
                    newAlb27X = Longitude
                    newAlb27Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, newAlb27X, newAlb27Y)
                End If
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                If targetDatum = "WGS84" Then
                    newAlb84X = Longitude
                    newAlb84Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, newAlb84X, newAlb84Y)
                End If

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLat83DD, newLong83DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLat27DD, newLong27DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLatWgDD, newLongWgDD)
            ' Treats the boxes as UTM easting and northing in kilometres, multiplying by 1000
            ' before every call; the inner Select on the literal "U10" sets oldZone to 10, and
            ' with TwoZones False targetzone equals oldZone.
            Case "U10", "U11"
                Select Case "U10" 'Old UTM Zone 
                    Case "U10"
                        oldZone = 10
                    Case "U11"
                        oldZone = 11
                End Select

                If TwoZones = True Then
                    If oldZone = 10 Then
                        targetzone = 11
                    Else
                        targetzone = 10
                    End If

                Else
                    targetzone = oldZone
                End If
                ' An output in the same datum as the input is copied unchanged unless TwoZones is
                ' set; only the NAD83 copy also sets zone to oldZone.
                If targetDatum = "NAD83" And Not TwoZones Then
                    newWgX = Longitude
                    newWgY = Latitude
                    zone = oldZone
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, newWgX, newWgY, zone)
                    newWgX = newWgX / 1000 'convert to km
                    newWgY = newWgY / 1000
                End If
                If targetDatum = "NAD27" And Not TwoZones Then
                    newX = Longitude
                    newY = Latitude
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, newX, newY, zone)
                    newX = newX / 1000 'convert to km
                    newY = newY / 1000
                End If
                If targetDatum = "WGS84" And Not TwoZones Then
                    new83X = Longitude
                    new83Y = Latitude
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, new83X, new83Y, zone)
                    new83X = new83X / 1000 'convert to km
                    new83Y = new83Y / 1000
                End If

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, new27X, new27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, newAlb27X, newAlb27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, newAlb84X, newAlb84Y)

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLat83DD, newLong83DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLat27DD, newLong27DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLatWgDD, newLongWgDD)
        End Select
        ' Values reach the form as text through implicit conversion: ComboBox2 gets zone,
        ' TextBox7/8 the NAD27 UTM pair, 9/10 the NAD83 UTM pair, 11/12 NAD83 latitude then
        ' longitude, 13/14 the NAD83 Albers pair, 15/16 WGS84 longitude then latitude (the reverse
        ' of 11/12), and 17/18 the WGS84 UTM pair.
        GlobalForms.RDERecDataEntrySub.ComboBox2.Text = zone
        GlobalForms.RDERecDataEntrySub.TextBox7.Text = newX
        GlobalForms.RDERecDataEntrySub.TextBox8.Text = newY
        GlobalForms.RDERecDataEntrySub.TextBox9.Text = newWgX
        GlobalForms.RDERecDataEntrySub.TextBox10.Text = newWgY
        GlobalForms.RDERecDataEntrySub.TextBox11.Text = newLat83DD
        GlobalForms.RDERecDataEntrySub.TextBox12.Text = newLong83DD
        GlobalForms.RDERecDataEntrySub.TextBox13.Text = new27X
        GlobalForms.RDERecDataEntrySub.TextBox14.Text = new27Y
        GlobalForms.RDERecDataEntrySub.TextBox15.Text = newLongWgDD
        GlobalForms.RDERecDataEntrySub.TextBox16.Text = newLatWgDD
        GlobalForms.RDERecDataEntrySub.TextBox17.Text = new83X
        GlobalForms.RDERecDataEntrySub.TextBox18.Text = new83Y
    End Sub

    ''' <summary>
    ''' Performs the same steps as UpdateSubZoneandCoordinates, line for line, but writes to
    ''' RDERecDataEntry, so any change to the conversions or the box layout has to be made in both
    ''' methods.
    ''' </summary>
    Public Sub UpdateMainZoneandCoordinates()
        Dim newZone, sourceDatum As String
        Dim Latitude, Longitude As Double 'dd
        Dim targetzone, zone, oldZone As Integer
        Dim DatumString As String
        DatumString = "WGS84"
        Dim targetDatum As String
        Dim newX, newY As Double 'm
        Dim newLat27DD, newLong27DD As Double 'dd
        Dim new27X, new27Y As Double 'm
        Dim newLat83DD, newLong83DD As Double 'dd
        Dim new83X, new83Y As Double 'm
        Dim newLatWgDD, newLongWgDD As Double 'dd
        Dim newWgX, newWgY As Double 'm
        Dim newAlb27X, newAlb27Y As Double 'm
        Dim newAlb84X, newAlb84Y As Double 'm

        Dim Hemisphere As Integer = 0
        Dim TwoZones As Boolean = False
        Dim DT As DateTime = DateTime.Now
        ' Either box empty ends the method early, so the main form keeps its previous converted
        ' values.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then Exit Sub
        ' GeoTrans is set up again here because this method can run without the sub version having
        ' been called first.
        GeoTrans.GeoInitialize() 'Update system parameters for coordinate conversions
        targetDatum = DatumString
        sourceDatum = targetDatum
        targetzone = 0
        Longitude = CDbl(TextBox1.Text) 'dd
        Latitude = CDbl(TextBox2.Text) 'dd

        ' Decimal-degree input follows the same datum pairing as the sub method: NAD83, NAD27,
        ' then WGS84 for UTM, then Albers, then geodetic.
        Select Case "DD"
            Case "DD"
                If TwoZones = True Then
                    If Longitude > -120 Then targetzone = 10 Else targetzone = 11
                Else
                    targetzone = Hemisphere
                End If

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, newWgX, newWgY, zone)
                newWgX = newWgX / 1000 'km
                newWgY = newWgY / 1000 'km
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, newX, newY, zone)
                newX = newX / 1000
                newY = newY / 1000
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertGeodeticToUTM(Latitude, Longitude, targetzone, new83X, new83Y, zone)
                new83X = new83X / 1000
                new83Y = new83Y / 1000
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, new27X, new27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, newAlb27X, newAlb27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertGeodeticToAlbers(Latitude, Longitude, newAlb84X, newAlb84Y)

                Select Case targetDatum
                    Case "NAD83"
                        newLat83DD = Latitude
                        newLong83DD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLat83DD, newLong83DD)
                End Select
                Select Case targetDatum
                    Case "NAD27"
                        newLat27DD = Latitude
                        newLong27DD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLat27DD, newLong27DD)
                End Select
                Select Case targetDatum
                    Case "WGS84"
                        newLatWgDD = Latitude
                        newLongWgDD = Longitude
                    Case Else
                        GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                        GeoTrans.ConvertGeodeticToGeodetic(Latitude, Longitude, newLatWgDD, newLongWgDD)
                End Select
            Case "TA"
                targetzone = Hemisphere

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, newWgX, newWgY, zone)
                newWgX = newWgX / 1000 'km
                newWgY = newWgY / 1000 'km
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, newX, newY, zone)
                newX = newX / 1000
                newY = newY / 1000

                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertAlbersToUTM(Longitude, Latitude, targetzone, new83X, new83Y, zone)
                new83X = new83X / 1000
                new83Y = new83Y / 1000

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                If targetDatum = "NAD83" Then
                    new27X = Longitude
                    new27Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, new27X, new27Y)
                End If
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                If targetDatum = "NAD27" Then
                    newAlb27X = Longitude
                    newAlb27Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, newAlb27X, newAlb27Y)
                End If
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                If targetDatum = "WGS84" Then
                    newAlb84X = Longitude
                    newAlb84Y = Latitude
                Else
                    GeoTrans.ConvertAlbersToAlbers(Longitude, Latitude, newAlb84X, newAlb84Y)
                End If

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLat83DD, newLong83DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLat27DD, newLong27DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertAlbersToGeodetic(Longitude, Latitude, newLatWgDD, newLongWgDD)
            Case "U10", "U11"
                Select Case "U10" 'Old UTM Zone 
                    Case "U10"
                        oldZone = 10
                    Case "U11"
                        oldZone = 11
                End Select

                If TwoZones = True Then
                    If oldZone = 10 Then
                        targetzone = 11
                    Else
                        targetzone = 10
                    End If

                Else
                    targetzone = oldZone
                End If
                If targetDatum = "NAD83" And Not TwoZones Then
                    newWgX = Longitude
                    newWgY = Latitude
                    zone = oldZone
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, newWgX, newWgY, zone)
                    newWgX = newWgX / 1000 'convert to km
                    newWgY = newWgY / 1000
                End If
                If targetDatum = "NAD27" And Not TwoZones Then
                    newX = Longitude
                    newY = Latitude
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, newX, newY, zone)
                    newX = newX / 1000 'convert to km
                    newY = newY / 1000
                End If
                If targetDatum = "WGS84" And Not TwoZones Then
                    new83X = Longitude
                    new83Y = Latitude
                Else
                    zone = targetzone
                    GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                    GeoTrans.ConvertUTMToUTM(Longitude * 1000, Latitude * 1000, oldZone, new83X, new83Y, zone)
                    new83X = new83X / 1000 'convert to km
                    new83Y = new83Y / 1000
                End If

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, new27X, new27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, newAlb27X, newAlb27Y)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertUTMToAlbers(Longitude * 1000, Latitude * 1000, oldZone, newAlb84X, newAlb84Y)

                GeoTrans.SetDatumInputOutput(targetDatum, "NAD83")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLat83DD, newLong83DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "NAD27")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLat27DD, newLong27DD)
                GeoTrans.SetDatumInputOutput(targetDatum, "WGS84")
                GeoTrans.ConvertUTMToGeodetic(Longitude * 1000, Latitude * 1000, oldZone, newLatWgDD, newLongWgDD)
        End Select
        ' The main form uses the same box layout as the sub form, including longitude before
        ' latitude in TextBox15 and TextBox16.
        GlobalForms.RDERecDataEntry.ComboBox2.Text = zone
        GlobalForms.RDERecDataEntry.TextBox7.Text = newX
        GlobalForms.RDERecDataEntry.TextBox8.Text = newY
        GlobalForms.RDERecDataEntry.TextBox9.Text = newWgX
        GlobalForms.RDERecDataEntry.TextBox10.Text = newWgY
        GlobalForms.RDERecDataEntry.TextBox11.Text = newLat83DD
        GlobalForms.RDERecDataEntry.TextBox12.Text = newLong83DD
        GlobalForms.RDERecDataEntry.TextBox13.Text = new27X
        GlobalForms.RDERecDataEntry.TextBox14.Text = new27Y
        GlobalForms.RDERecDataEntry.TextBox15.Text = newLongWgDD
        GlobalForms.RDERecDataEntry.TextBox16.Text = newLatWgDD
        GlobalForms.RDERecDataEntry.TextBox17.Text = new83X
        GlobalForms.RDERecDataEntry.TextBox18.Text = new83Y
    End Sub


    ''' <summary>
    ''' Enables Button1 when the name, longitude or latitude box has text; elevation alone does not
    ''' count. With only a name present Button1 is enabled, copies empty coordinates, and the update
    ''' method then returns at its empty check.
    ''' </summary>
    Public Sub ONOFFCopyPaste()
        If TextBox4.Text <> "" Or TextBox1.Text <> "" Or TextBox2.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

End Class
