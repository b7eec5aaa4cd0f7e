' Lets the user open a KML file, shows its folders, placemarks and coordinate tuples in a tree,
' and copies a chosen point's longitude, latitude and elevation into another form. Opening a file
' clears the tree and walks the XML recursively through AddNode. AddNode uses the shared fields
' flag, index, pnt, folderind and ind to carry the kind of element just entered down to the text
' leaf that holds its value. Selecting a level-2 Point placemark fills the text boxes. Button1
' then writes those values to the form chosen earlier through FormSettings and runs a GeoTrans
' conversion that fills that form's UTM and latitude/longitude boxes for three datums.
Imports System.Xml

Public Class fdeKMLGetLocation
    'constants for enumeration
    Enum TrgtCntrl
        releasemainform
        releasesubform
        facaddress
    End Enum
    ''' <summary>
    ''' Holds a TrgtCntrl value set by FormSettings. It starts at 0, which is releasemainform, and
    ''' Button1_Click has no case for that value, so copying does nothing until FormSettings picks
    ''' releasesubform or facaddress.
    ''' </summary>
    Private TargetCtrl As Integer
    Private nodeLevel As Integer
    Private nodeIndex As Integer
    Private treeLevelNode As Integer
    Private filename As String
    ''' <summary>
    ''' Set when AddNode enters a folder name, placemark name or coordinates element, and cleared
    ''' after the next text leaf is handled. Only that one leaf is added to the tree.
    ''' </summary>
    Dim flag As Boolean = False
    ''' <summary>
    ''' Tells the leaf branch of AddNode what the pending text is: 0 for a folder name, 1 for a
    ''' placemark name, 2 for coordinates.
    ''' </summary>
    Private index As Integer
    ''' <summary>
    ''' Index of the latest folder node under the root. It starts at -1 so the first folder name
    ''' raises it to 0.
    ''' </summary>
    Dim folderind As Integer
    Dim ind As Integer
    ''' <summary>
    ''' True when the pending coordinates came from a Point and False for a LinearRing. It picks the
    ''' "Point" or "Polygon" label in AddNode.
    ''' </summary>
    Dim pnt As Boolean

    Private Sub OpenKMLFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenKMLFileToolStripMenuItem.Click
        Dim openFileDialog1 = New OpenFileDialog
        openFileDialog1.ShowDialog()
        
        ' A fresh dialog is created on each click, so a cancelled dialog leaves FileName empty.
        If openFileDialog1.FileName = "" Then 'if not File is selected just exit the subroutine returning to calling procedure
            Return
        End If
        filename = openFileDialog1.FileName
        
        Try
            ' Load the document in an XMLDocument object.
            Dim doc As New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities that the file refers
            ' to.
            doc.XmlResolver = Nothing

            ' Load a document from a file.
            doc.Load(filename)

            ' Display the document nodes in the TreeView.
            TreeView1.Nodes.Clear()
            ' Resets the AddNode counters for a new file. Folder numbering must restart, otherwise
            ' placemarks would be added under folder indexes from the previous file.
            ind = 0
            folderind = -1
            ' Becomes node 0. AddNode hangs every folder under Nodes(0), so this root must exist
            ' before the walk starts.
            TreeView1.Nodes.Add("File: " + filename)
            AddNode(doc.DocumentElement)

            'Expand the nodes
            TreeView1.Nodes(0).Expand()
            ' Expands the first folder. If the file has no Folder name, this index is out of range
            ' and the exception is shown by the general Catch below, with the tree already filled.
            TreeView1.Nodes.Item(0).Nodes.Item(0).Expand()
            

        Catch ex As XmlException     ' Throw exception if the xml file given is invalid
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles elements and leaves differently. For an element, it checks what the element and its
    ''' parent are, sets flag, index and pnt, then recurses into each child. For a leaf (usually a
    ''' text node), it consumes the pending flag and adds a tree node. Order in the file matters: a
    ''' folder's name must come before its placemarks, and a placemark's name before its geometry.
    ''' </summary>
    Private Sub AddNode(inXmlNode As XmlNode)
        'Method for adding a node to the tree - it's recursive, so it can traverse
        'the entire document.
        Dim xNode As XmlNode
        xNode = inXmlNode

        'this sub adds the name of each folder to the treeview
        If inXmlNode.HasChildNodes Then
            Dim nodeList As XmlNodeList
            Dim i As Integer
            nodeList = inXmlNode.ChildNodes
            For i = 0 To nodeList.Count - 1
                xNode = inXmlNode.ChildNodes(i)
                ' These tests look at inXmlNode and its parent, not at the child xNode, so they
                ' give the same result on every pass of the loop. The comparisons ignore case
                ' because of ToUpper. Name includes any namespace prefix, so prefixed KML tags
                ' would not match.
                If inXmlNode.ParentNode.Name.ToUpper = "FOLDER" And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 0
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "PLACEMARK" And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 1
                End If
                ' A Point's coordinates and a LinearRing's coordinates both use index 2. Only pnt
                ' tells them apart when the text leaf is reached.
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
                ' Recursion happens after the flags are set, so the child text node sees flag
                ' True. For example, <Folder><name>Wells</name> adds "Wells" as a folder node.
                AddNode(xNode)
            Next
        Else
            ' Leaves reached while flag is False are ignored. Examples are descriptions and a
            ' Document's own name, whose parent is not Folder or Placemark.
            If flag Then
                Select Case index
                    Case 0
                        ' InnerText is the unescaped text, so a name containing "&" shows as "&".
                        TreeView1.Nodes(0).Nodes.Add(inXmlNode.InnerText.Trim())
                        folderind += 1
                        ' ind restarts at each folder and is set from the folder's placemark
                        ' count when a geometry is read, so coordinates land under the latest
                        ' placemark. Each placemark's name must come before its geometry.
                        ind = 0
                    Case 1
                        ' Placemarks go under the current folder. A placemark name read before any
                        ' folder name uses folderind -1, which throws; the exception is caught in
                        ' the open handler.
                        TreeView1.Nodes(0).Nodes(folderind).Nodes.Add(inXmlNode.InnerText.Trim())
                    Case 2
                        ' Coordinates go to the latest placemark of the current folder.
                        ind = TreeView1.Nodes(0).Nodes(folderind).Nodes.Count - 1
                        If pnt Then
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Point")
                        Else
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Polygon")
                        End If
                        Dim coords() As String
                        ' Splits the text on any whitespace and drops empty pieces, so each
                        ' "lon,lat,alt" tuple becomes one entry. For example, "-122.08,37.42,15
                        ' -122.09,37.43,15" gives two entries.
                        coords = inXmlNode.OuterXml.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        For i As Integer = 0 To coords.Length - 1
                            ' Nodes(0) is the placemark's first child. For a placemark with one
                            ' geometry, that is the Point or Polygon node just added, so every
                            ' tuple lands under it.
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes(0).Nodes.Add(coords(i))
                        Next
                End Select
                ' Cleared after one leaf, so later text nodes are not mistaken for names or
                ' coordinates until another matching element sets flag again.
                flag = False
            End If
        End If
    End Sub

    Private Sub fdeKMLGetLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Publishes this form instance in FDEKMLSelect.
        FDEKMLSelect = Me

        ' Placeholder nodes that the open handler clears before loading a file.
        TreeView1.Nodes.Add("KML File: none")
        TreeView1.Nodes.Add("Please open a KML file to continue")

        ' Sets Button1 from whatever the text boxes hold when the form loads.
        Call ONOFFCopyPaste()

    End Sub

    ''' <summary>
    ''' Must be called before Button1 is clicked. It decides which form receives the coordinates and
    ''' which update method runs.
    ''' </summary>
    Public Sub FormSettings(ByVal TargetControl As TrgtCntrl)
        'Set the formsettings routine allows other programs to select which control
        'will be updated once a field is chosen
        TargetCtrl = TargetControl

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'if the close button is clicked by the user, exit this routine and close the form
        Me.Close()
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        'Level 0 - the KML file
        'Level 1 - the folders of the file
        'Level 2 - the placemarks of each folder
        nodeLevel = TreeView1.SelectedNode.Level
        ' Example: root "File: ..." is level 0, a folder is level 1, and a placemark is level 2.
        ' Tuple nodes sit two levels further down.
        Dim selnode As TreeNode = CType(sender, TreeView).SelectedNode
        If nodeLevel = 2 Then
            ' Only placemarks whose first child is labelled "Point" fill the boxes. Selecting a
            ' Polygon placemark, a folder or a tuple leaves the previous values in place. AndAlso
            ' keeps Nodes(0) from being read on a placemark with no geometry.
            If TreeView1.SelectedNode.Nodes.Count > 0 AndAlso TreeView1.SelectedNode.Nodes(0).Text = "Point" Then
                nodeIndex = TreeView1.SelectedNode.Index      'get the index of the selected placemark
                TextBox4.Text = TreeView1.SelectedNode.Text
                Dim ar() As String
                ' The first tuple is "longitude,latitude,elevation". "-122.08,37.42,15" gives
                ' -122.08, 37.42 and 15. A tuple without elevation leaves the elevation box
                ' empty.
                ar = Split(TreeView1.SelectedNode.Nodes(0).Nodes(0).Text, ",")
                TextBox1.Text = ar(0)
                ' Assumes the first tuple has at least two comma-separated parts. A tuple with no
                ' comma makes ar(1) out of range.
                TextBox2.Text = ar(1)
                If ar.Length > 2 Then
                    TextBox3.Text = ar(2)
                Else
                    TextBox3.Text = ""
                End If
            End If
        End If
        ' Runs after every selection, so Button1 reflects the current box contents even when the
        ' selection did not change them.
        Call ONOFFCopyPaste()
    End Sub

    Public Sub ONOFFCopyPaste()
        'Turn the copy and past button on and off
        If TextBox4.Text <> "" Or TextBox1.Text <> "" Or TextBox2.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox1 (longitude) goes to the target's X field and TextBox2 (latitude) to its Y field.
    ''' The update methods then read this form's TextBox1 and TextBox2 again, not the target's
    ''' fields, to fill the converted values.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Copy and paste coordinates to control
        Select Case TargetCtrl
            Case Is = TrgtCntrl.releasesubform
                FDEFacReleaseSub.txtX_USERCOORD.Text = TextBox1.Text
                FDEFacReleaseSub.txtY_USERCOORD.Text = TextBox2.Text
                FDEFacReleaseSub.txtELEV.Text = TextBox3.Text
                ' Sets the target's coordinate-type and datum combo texts to describe the pasted
                ' values as WGS84 decimal degrees.
                FDEFacReleaseSub.ComboBox4.Text = "Lat and Long (decimal degrees)"
                FDEFacReleaseSub.ComboBox1.Text = "WGS84 - World Geodetic System 1984"
                UpdateStkZoneandCoordinates()
            Case Is = TrgtCntrl.facaddress
                ' The facility form gets no elevation, unlike the release subform above.
                FDEFacDataEntry.txtXEast.Text = TextBox1.Text
                FDEFacDataEntry.txtY_USERCOORD.Text = TextBox2.Text
                FDEFacDataEntry.ComboBox4.Text = "Lat and Long (decimal degrees)"
                FDEFacDataEntry.ComboBox1.Text = "WGS84 - World Geodetic System 1984"
                UpdateFacZoneandCoordinates()
        End Select

    End Sub

    ''' <summary>
    ''' Fills FDEFacDataEntry's zone box and its UTM and latitude/longitude boxes for NAD27, NAD83
    ''' and WGS84. The input is this form's longitude and latitude. Nothing happens unless both
    ''' boxes are non-empty.
    ''' </summary>
    Public Sub UpdateFacZoneandCoordinates()
        'This sub updates zone and coordinates in EID (based on what The user wants from importing a facility location from
        'Google Earth (entered in EID, does the conversion and sets the output to all metric, current coord and all coords
        Dim selectedzone As Integer
        Dim Selectedcoord As String
        Dim Selecteddatum As String
        Dim edtx As Double
        Dim edty As Double
        Dim Zone10 As Integer
        Dim edtxcoord As Integer
        Dim findref As Boolean

        Dim NAD27UTMx As Double
        Dim NAD27UTMy As Double
        Dim NAD83UTMx As Double
        Dim NAD83UTMy As Double
        Dim WGS84UTMx As Double
        Dim WGS84UTMy As Double

        Dim NAD83Latitude As Double
        Dim NAD83Longitude As Double
        Dim NAD27Latitude As Double
        Dim NAD27Longitude As Double
        Dim WGS84Latitude As Double
        Dim WGS84Longitude As Double

        Dim x As Date = Date.Now

        findref = False
        edtxcoord = 0
        ' And evaluates both sides. An empty longitude or latitude box skips the whole conversion
        ' and leaves the target boxes unchanged.
        If TextBox1.Text <> "" And TextBox2.Text <> "" Then
            ' GeoTrans is initialised on every call, before any SetDatumInputOutput or conversion.
            Call GeoTrans.GeoInitialize()

            Selectedcoord = "DD"
            Selecteddatum = "WGS84"
            edtxcoord = 0
            ' Parsed with the invariant culture, as KML uses a dot decimal separator. Non-numeric
            ' text throws FormatException.
            edtx = Double.Parse(TextBox1.Text, Globalization.CultureInfo.InvariantCulture)
            edty = Double.Parse(TextBox2.Text, Globalization.CultureInfo.InvariantCulture)

            'Coming in all coorindates will be Decimal Degrees, UTM, and Texas Albers
            Select Case Selectedcoord
                Case Is = "DD"
                    If findref Then
                        If edtx > -120 Then ' Set edtxcoord number only for UTM region, not CPP PTS
                            edtxcoord = 10
                        Else
                            edtxcoord = 11
                        End If
                    Else
                        edtxcoord = 0
                    End If
                    ' Each conversion is preceded by its own SetDatumInputOutput call, with WGS84
                    ' as input and the target datum as output. Geodetic calls take latitude (edty)
                    ' before longitude (edtx).
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, NAD83UTMx, NAD83UTMy, selectedzone)
                    ' Each UTM result is divided by 1000 before reaching the form. For example, a
                    ' returned easting of 580000 is stored as 580.
                    NAD83UTMx = NAD83UTMx / 1000
                    NAD83UTMy = NAD83UTMy / 1000


                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, NAD27UTMx, NAD27UTMy, selectedzone)
                    NAD27UTMx = NAD27UTMx / 1000
                    NAD27UTMy = NAD27UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, WGS84UTMx, WGS84UTMy, selectedzone)
                    WGS84UTMx = WGS84UTMx / 1000
                    WGS84UTMy = WGS84UTMy / 1000

                    ' Selecteddatum is "WGS84", so this test and the NAD27 one fail and both pairs
                    ' come from ConvertGeodeticToGeodetic. Only the WGS84 pair below is the typed
                    ' input unchanged.
                    If Selecteddatum = "NAD83" Then
                        NAD83Latitude = edty
                        NAD83Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, NAD83Latitude, NAD83Longitude)
                    End If

                    If Selecteddatum = "NAD27" Then
                        NAD27Latitude = edty
                        NAD27Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, NAD27Latitude, NAD27Longitude)
                    End If

                    If Selecteddatum = "WGS84" Then
                        WGS84Latitude = edty
                        WGS84Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, WGS84Latitude, WGS84Longitude)
                    End If
                Case Is = "TA"
                    edtxcoord = 0
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, NAD83UTMx, NAD83UTMy, selectedzone)
                    NAD83UTMx = NAD83UTMx / 1000
                    NAD83UTMy = NAD83UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, NAD27UTMx, NAD27UTMy, selectedzone)
                    NAD27UTMx = NAD27UTMx / 1000
                    NAD27UTMy = NAD27UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, WGS84UTMx, WGS84UTMy, selectedzone)
                    WGS84UTMx = WGS84UTMx / 1000
                    WGS84UTMy = WGS84UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, NAD83Latitude, NAD83Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, NAD27Latitude, NAD27Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, WGS84Latitude, WGS84Longitude)

                Case Is = "U10", "U11"
                    If Selectedcoord = "U10" Then
                        Zone10 = 10
                    Else
                        Zone10 = 11
                    End If
                    If findref Then
                        If Zone10 = 10 Then
                            edtxcoord = 11
                        Else
                            edtxcoord = 10
                        End If
                    Else
                        edtxcoord = Zone10
                    End If
                    If Selecteddatum = "NAD83" And Not findref Then
                        NAD83UTMx = edtx
                        NAD83UTMy = edty
                        selectedzone = Zone10
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, NAD83UTMx, NAD83UTMy, selectedzone)
                        NAD83UTMx = NAD83UTMx / 1000
                        NAD83UTMy = NAD83UTMy / 1000
                    End If
                    If Selecteddatum = "NAD27" And Not findref Then
                        NAD27UTMx = edtx
                        NAD27UTMy = edty
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, NAD27UTMx, NAD27UTMy, selectedzone)
                        NAD27UTMx = NAD27UTMx / 1000
                        NAD27UTMy = NAD27UTMy / 1000
                    End If
                    If Selecteddatum = "WGS84" And Not findref Then
                        WGS84UTMx = edtx
                        WGS84UTMy = edty
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, WGS84UTMx, WGS84UTMy, selectedzone)
                        WGS84UTMx = WGS84UTMx / 1000
                        WGS84UTMy = WGS84UTMy / 1000
                    End If
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, NAD83Latitude, NAD83Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, NAD27Latitude, NAD27Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, WGS84Latitude, WGS84Longitude)

            End Select

            ' These assignments convert Integer and Double to text using the current culture, so
            ' the decimal separator shown follows system settings. The zone is whatever
            ' selectedzone holds after the conversion calls.
            FDEFacDataEntry.ComboBox2.Text = selectedzone
            FDEFacDataEntry.TextBox13.Text = NAD27UTMx
            FDEFacDataEntry.TextBox14.Text = NAD27UTMy
            FDEFacDataEntry.TextBox15.Text = NAD83UTMx
            FDEFacDataEntry.TextBox16.Text = NAD83UTMy
            FDEFacDataEntry.TextBox17.Text = NAD83Latitude
            FDEFacDataEntry.TextBox18.Text = NAD83Longitude
            FDEFacDataEntry.TextBox19.Text = NAD27Latitude
            FDEFacDataEntry.TextBox20.Text = NAD27Longitude
            ' TextBox21 receives longitude and TextBox22 latitude, the reverse of the
            ' latitude-then-longitude order used for the NAD pairs above.
            FDEFacDataEntry.TextBox21.Text = WGS84Longitude
            FDEFacDataEntry.TextBox22.Text = WGS84Latitude
            FDEFacDataEntry.TextBox23.Text = WGS84UTMx
            FDEFacDataEntry.TextBox24.Text = WGS84UTMy
        End If

    End Sub

    ''' <summary>
    ''' Same steps as UpdateFacZoneandCoordinates, but the results go to FDEFacReleaseSub's boxes.
    ''' It runs when Button1 targets releasesubform.
    ''' </summary>
    Public Sub UpdateStkZoneandCoordinates()
        'This sub updates zone and coordinates in EID (based on what The user wants from importing a facility location from
        'Google Earth (entered in EID, does the conversion and sets the output to all metric, current coord and all coords
        Dim selectedzone As Integer
        Dim Selectedcoord As String
        Dim Selecteddatum As String
        Dim edtx As Double
        Dim edty As Double
        Dim Zone10 As Integer
        Dim edtxcoord As Integer
        Dim findref As Boolean

        Dim NAD27UTMx As Double
        Dim NAD27UTMy As Double
        Dim NAD83UTMx As Double
        Dim NAD83UTMy As Double
        Dim WGS84UTMx As Double
        Dim WGS84UTMy As Double

        Dim NAD83Latitude As Double
        Dim NAD83Longitude As Double
        Dim NAD27Latitude As Double
        Dim NAD27Longitude As Double
        Dim WGS84Latitude As Double
        Dim WGS84Longitude As Double

        Dim x As Date = Date.Now

        findref = False
        edtxcoord = 0
        ' Both this form's longitude and latitude boxes must be non-empty. Otherwise the release
        ' subform's converted boxes keep their old values.
        If TextBox1.Text <> "" And TextBox2.Text <> "" Then
            Call GeoTrans.GeoInitialize()

            Selectedcoord = "DD"
            Selecteddatum = "WGS84"
            edtxcoord = 0
            ' Parsed with the invariant culture, as KML uses a dot decimal separator. Non-numeric
            ' text throws FormatException.
            edtx = Double.Parse(TextBox1.Text, Globalization.CultureInfo.InvariantCulture)
            edty = Double.Parse(TextBox2.Text, Globalization.CultureInfo.InvariantCulture)

            'Coming in all coorindates will be Decimal Degrees, UTM, and Texas Albers
            Select Case Selectedcoord
                Case Is = "DD"
                    If findref Then
                        If edtx > -120 Then ' Set edtxcoord number only for UTM region, not CPP PTS
                            edtxcoord = 10
                        Else
                            edtxcoord = 11
                        End If
                    Else
                        edtxcoord = 0
                    End If
                    ' Three UTM conversions in the order NAD83, NAD27, WGS84. Each uses the same
                    ' latitude/longitude and divides its easting and northing by 1000.
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, NAD83UTMx, NAD83UTMy, selectedzone)
                    NAD83UTMx = NAD83UTMx / 1000
                    NAD83UTMy = NAD83UTMy / 1000


                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, NAD27UTMx, NAD27UTMy, selectedzone)
                    NAD27UTMx = NAD27UTMx / 1000
                    NAD27UTMy = NAD27UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertGeodeticToUTM(edty, edtx, edtxcoord, WGS84UTMx, WGS84UTMy, selectedzone)
                    WGS84UTMx = WGS84UTMx / 1000
                    WGS84UTMy = WGS84UTMy / 1000

                    ' With WGS84 input, the NAD83 and NAD27 latitude/longitude pairs are
                    ' converted, and the WGS84 pair copies edty and edtx directly.
                    If Selecteddatum = "NAD83" Then
                        NAD83Latitude = edty
                        NAD83Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, NAD83Latitude, NAD83Longitude)
                    End If

                    If Selecteddatum = "NAD27" Then
                        NAD27Latitude = edty
                        NAD27Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, NAD27Latitude, NAD27Longitude)
                    End If

                    If Selecteddatum = "WGS84" Then
                        WGS84Latitude = edty
                        WGS84Longitude = edtx
                    Else
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                        GeoTrans.ConvertGeodeticToGeodetic(edty, edtx, WGS84Latitude, WGS84Longitude)
                    End If
                Case Is = "TA"
                    edtxcoord = 0
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, NAD83UTMx, NAD83UTMy, selectedzone)
                    NAD83UTMx = NAD83UTMx / 1000
                    NAD83UTMy = NAD83UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, NAD27UTMx, NAD27UTMy, selectedzone)
                    NAD27UTMx = NAD27UTMx / 1000
                    NAD27UTMy = NAD27UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertAlbersToUTM(edtx, edty, edtxcoord, WGS84UTMx, WGS84UTMy, selectedzone)
                    WGS84UTMx = WGS84UTMx / 1000
                    WGS84UTMy = WGS84UTMy / 1000

                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, NAD83Latitude, NAD83Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, NAD27Latitude, NAD27Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertAlbersToGeodetic(edtx, edty, WGS84Latitude, WGS84Longitude)

                Case Is = "U10", "U11"
                    If Selectedcoord = "U10" Then
                        Zone10 = 10
                    Else
                        Zone10 = 11
                    End If
                    If findref Then
                        If Zone10 = 10 Then
                            edtxcoord = 11
                        Else
                            edtxcoord = 10
                        End If
                    Else
                        edtxcoord = Zone10
                    End If
                    If Selecteddatum = "NAD83" And Not findref Then
                        NAD83UTMx = edtx
                        NAD83UTMy = edty
                        selectedzone = Zone10
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, NAD83UTMx, NAD83UTMy, selectedzone)
                        NAD83UTMx = NAD83UTMx / 1000
                        NAD83UTMy = NAD83UTMy / 1000
                    End If
                    If Selecteddatum = "NAD27" And Not findref Then
                        NAD27UTMx = edtx
                        NAD27UTMy = edty
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, NAD27UTMx, NAD27UTMy, selectedzone)
                        NAD27UTMx = NAD27UTMx / 1000
                        NAD27UTMy = NAD27UTMy / 1000
                    End If
                    If Selecteddatum = "WGS84" And Not findref Then
                        WGS84UTMx = edtx
                        WGS84UTMy = edty
                    Else
                        selectedzone = edtxcoord
                        GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                        GeoTrans.ConvertUTMToUTM(edtx * 1000, edty * 1000, Zone10, WGS84UTMx, WGS84UTMy, selectedzone)
                        WGS84UTMx = WGS84UTMx / 1000
                        WGS84UTMy = WGS84UTMy / 1000
                    End If
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD83")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, NAD83Latitude, NAD83Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "NAD27")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, NAD27Latitude, NAD27Longitude)
                    GeoTrans.SetDatumInputOutput(Selecteddatum, "WGS84")
                    GeoTrans.ConvertUTMToGeodetic(edtx * 1000, edty * 1000, Zone10, WGS84Latitude, WGS84Longitude)

            End Select

            ' Writes the same values as the facility method, but to different release subform
            ' boxes: TextBox1 and TextBox3 hold NAD27 UTM, and TextBox10 and TextBox11 hold WGS84
            ' longitude then latitude.
            FDEFacReleaseSub.ComboBox2.Text = selectedzone
            FDEFacReleaseSub.TextBox1.Text = NAD27UTMx
            FDEFacReleaseSub.TextBox3.Text = NAD27UTMy
            FDEFacReleaseSub.TextBox4.Text = NAD83UTMx
            FDEFacReleaseSub.TextBox5.Text = NAD83UTMy
            FDEFacReleaseSub.TextBox6.Text = NAD83Latitude
            FDEFacReleaseSub.TextBox7.Text = NAD83Longitude
            FDEFacReleaseSub.TextBox8.Text = NAD27Latitude
            FDEFacReleaseSub.TextBox9.Text = NAD27Longitude
            FDEFacReleaseSub.TextBox10.Text = WGS84Longitude
            FDEFacReleaseSub.TextBox11.Text = WGS84Latitude
            ' WGS84 UTM values, in the same divided-by-1000 scale as the NAD boxes above.
            FDEFacReleaseSub.TextBox12.Text = WGS84UTMx
            FDEFacReleaseSub.TextBox13.Text = WGS84UTMy
        End If

    End Sub

End Class
