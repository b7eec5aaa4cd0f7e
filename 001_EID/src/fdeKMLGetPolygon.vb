' Lets the user open a KML file, show its folders, placemarks and their point or polygon
' coordinates in a tree, pick one polygon placemark, and send its vertices as UTM coordinates to
' another form. Opening a file parses it with XmlDocument and walks it recursively in AddNode,
' which uses the shared fields flag, index and pnt to remember which element a later text node
' belongs to, and folderind and ind to find where in the tree it goes. Selecting a placemark fills
' ListView1 with longitude, latitude and elevation rows; Button1 then converts each row and hands
' it to FDEFacBLDGPROPSub, choosing the method by the target set in FormSettings.
Imports System.Xml

Public Class fdeKMLGetPolygon


    Public Enum TrgtCntrl
        BLDGPNTS
        PROPNTS
    End Enum
    ''' <summary>
    ''' Holds a TrgtCntrl value; as an Integer it starts at 0, which is BLDGPNTS, so Button1 sends
    ''' building points unless FormSettings was called with PROPNTS first.
    ''' </summary>
    Private TargetCtrl As Integer
    Private nodeLevel As Integer
    Private nodeIndex As Integer
    Private treeLevelNode As Integer
    Private filename As String
    ''' <summary>
    ''' flag, index and pnt carry state across recursive AddNode calls: they are set while walking a
    ''' name or coordinates element and used by its text leaf, after which flag is cleared.
    ''' </summary>
    Private flag As Boolean = False
    Private index As Integer
    ''' <summary>
    ''' folderind is the tree position of the latest folder (-1 before any) and ind that of the
    ''' latest placemark in it; both are reset each time a file is opened.
    ''' </summary>
    Private folderind As Integer
    Private ind As Integer
    Private pnt As Boolean

    Public Sub FormSettings(ByVal TargetControl As TrgtCntrl)
        TargetCtrl = TargetControl
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub OpenKMLFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenKMLFileToolStripMenuItem.Click

        Dim ofd As New OpenFileDialog
        ' Cancelling the dialog leaves FileName empty, so the handler stops without touching the
        ' tree.
        ofd.ShowDialog()
        If ofd.FileName = "" Then
            ofd.Dispose()
            Exit Sub
        End If
        filename = ofd.FileName
        ofd.Dispose()

        Try
            Dim doc As New XmlDocument
            ' With no resolver, DTDs or other external resources referenced by the file are not
            ' fetched while loading.
            doc.XmlResolver = Nothing
            doc.Load(filename)
            ' Clearing removes the two placeholder nodes from the Load handler, so the file node
            ' is Nodes(0), the node every AddNode path starts from.
            TreeView1.Nodes.Clear()
            ind = 0
            folderind = -1
            TreeView1.Nodes.Add("File: " & filename)
            AddNode(doc.DocumentElement)
            TreeView1.Nodes(0).Expand()
            ' This expands the first folder; a file without a folder name has no such node, and
            ' that exception is shown by the Catch below, like parse errors and indexing errors
            ' from AddNode.
            TreeView1.Nodes(0).Nodes(0).Expand()

        Catch ex As XmlException
            MessageBox.Show(ex.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub fdeKMLGetPolygon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Registers this instance so other forms can reach it through GlobalForms.
        Global.EID.GlobalForms.FDEKMLSelectPoly = Me

        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True
        ListView1.Columns.Add("Longitude", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Latitude", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Elevation", 100, HorizontalAlignment.Left)

        TreeView1.Nodes.Add("KML File: none")
        TreeView1.Nodes.Add("Please open a KML file to continue")

        ONOFFCopyPaste()

    End Sub

    Public Sub ONOFFCopyPaste()

        ' Button1 is enabled when a placemark name or at least one vertex is shown; this is
        ' rechecked after every tree selection.
        If TextBox4.Text <> "" Or ListView1.Items.Count <> 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Depth-first walk that builds the tree; only leaves (text nodes or empty elements) add
    ''' anything, and only when flag was set by an enclosing element. Names are compared upper-cased
    ''' so case does not matter, but a prefixed name such as kml:Folder does not match because Name
    ''' includes the prefix.
    ''' </summary>
    Private Sub AddNode(ByVal inXmlNode As XmlNode)
        Dim nodeItem As XmlNode = inXmlNode
        If inXmlNode.HasChildNodes Then
            Dim nodeList As XmlNodeList = inXmlNode.ChildNodes
            For i = 0 To nodeList.Count - 1
                nodeItem = inXmlNode.ChildNodes(i)
                ' The tests look at the element being walked and its parent; e.g. for
                ' <Folder><name>Site A</name>, this runs on the name element, so its text child is
                ' then added as a folder with index 0.
                If inXmlNode.ParentNode.Name.ToUpper = "FOLDER" And _
                inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 0
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "PLACEMARK" And _
                inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 1
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "POINT" And _
                inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = True
                End If
                If inXmlNode.ParentNode.Name.ToUpper = "LINEARRING" And _
                inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = False
                End If
                AddNode(nodeItem)
            Next
        Else
            'if the flag is True then add the node as per the index value.
            If flag Then
                ' Folder names must come before their placemarks. Placemarks attach to the latest
                ' folder (folderind), and coordinates attach to its latest placemark (ind).
                Select Case index
                    '0 = Folder name
                    Case 0
                        TreeView1.Nodes(0).Nodes.Add(inXmlNode.InnerText.Trim())
                        folderind += 1
                        ind = 0
                        '1 = Placemark name
                    Case 1
                        ' A placemark met before any folder name finds folderind = -1 here and the
                        ' indexing throws.
                        TreeView1.Nodes(0).Nodes(folderind).Nodes.Add(inXmlNode.InnerText.Trim())
                        '2 = coordinates
                    Case 2
                        ' Coordinates go to the latest placemark of the current folder.
                        ind = TreeView1.Nodes(0).Nodes(folderind).Nodes.Count - 1
                        If pnt Then
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Point")
                        Else
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Polygon")
                        End If
                        ' For a text node OuterXml is its text, split on any whitespace; e.g.
                        ' '-1.5,50.2,0 -1.4,50.3,0' gives two tuples, each added under the
                        ' placemark's first child node.
                        Dim temp() As String = inXmlNode.OuterXml.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        For e = 0 To temp.Length - 1
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes(0).Nodes.Add(temp(e))
                        Next
                End Select
                flag = False
            End If
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect

        ' Level 0 is the file node, 1 a folder and 2 a placemark, so only placemarks whose first
        ' child is Polygon load vertices; other selections leave the list as it was.
        nodeLevel = TreeView1.SelectedNode.Level

        Dim node As TreeNode = CType(sender, TreeView).SelectedNode

        If nodeLevel = 2 Then
            If TreeView1.SelectedNode.Nodes(0).Text = "Polygon" Then
                nodeIndex = TreeView1.SelectedNode.Index
                TextBox4.Text = TreeView1.SelectedNode.Text
                ListView1.Items.Clear()
                For Each node2 As TreeNode In TreeView1.SelectedNode.Nodes(0).Nodes
                    Dim temp() As String
                    ' Each node holds one 'lon,lat[,alt]' tuple; e.g. '-1.5,50.2' gives temp of
                    ' length 2 and an elevation of 0.
                    temp = Split(node2.Text, ",")

                    ' temp(2) is the elevation, which KML allows to be left out (then 0).
                    Dim item1 As New ListViewItem(temp(0))
                    item1.SubItems.Add(temp(1))
                    If temp.Length > 2 Then
                        item1.SubItems.Add(temp(2))
                    Else
                        item1.SubItems.Add("0")
                    End If
                    ListView1.Items.Add(item1)
                Next

                ' A KML LinearRing repeats its first vertex as its last, so dropping it lists each
                ' vertex once; a square stored as five tuples gives four rows.
                If ListView1.Items.Count > 0 Then
                    'Take off the last point from the polygon listing.
                    ListView1.Items.RemoveAt(ListView1.Items.Count - 1)
                End If
            End If

        End If

        ONOFFCopyPaste()
    End Sub


    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim NumCo As Double
        Dim EasCo As Double
        Dim item As ListViewItem
        Dim CntCd As Integer
        Dim Ttz As Integer
        Dim i As Integer

        ' Both cases convert each row with WGS84 as input and output datum and differ only in the
        ' receiving method: building points get the two UTM values, property points also get the
        ' elevation.
        Select Case TargetCtrl


            Case TrgtCntrl.BLDGPNTS


                For Each item In ListView1.Items

                    Dim LonDD, LatDD, ElevM As Double
                    ' The text-to-Double conversion uses the invariant culture, matching the
                    ' dot decimal separator of KML.
                    LonDD = Double.Parse(item.Text, System.Globalization.CultureInfo.InvariantCulture)
                    LatDD = Double.Parse(item.SubItems(1).Text, System.Globalization.CultureInfo.InvariantCulture)
                    ElevM = Double.Parse(item.SubItems(2).Text, System.Globalization.CultureInfo.InvariantCulture)

                    'Convert LonDD, LatDD to UTM
                    NumCo = 0.0
                    EasCo = 0.0
                    ' GeoTrans is initialised and its datum set again for every row before
                    ' converting; the values then held in NumCo and EasCo are what is passed on.
                    GeoTrans.GeoInitialize()
                    GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                    GeoTrans.ConvertGeodeticToUTM(LatDD, LonDD, CntCd, NumCo, EasCo, Ttz)

                    Global.EID.GlobalForms.FDEFacBLDGPROPSub.AddBLDGPNTS(NumCo, EasCo)


                Next

            Case TrgtCntrl.PROPNTS


                For Each item In ListView1.Items

                    Dim LonDD2, LatDD2, ElevM2 As Double
                    LonDD2 = Double.Parse(item.Text, System.Globalization.CultureInfo.InvariantCulture)
                    LatDD2 = Double.Parse(item.SubItems(1).Text, System.Globalization.CultureInfo.InvariantCulture)
                    ElevM2 = Double.Parse(item.SubItems(2).Text, System.Globalization.CultureInfo.InvariantCulture)

                    'Convert LonDD2, LatDD2 to UTM
                    NumCo = 0.0
                    EasCo = 0.0
                    GeoTrans.GeoInitialize()
                    GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                    GeoTrans.ConvertGeodeticToUTM(LatDD2, LonDD2, CntCd, NumCo, EasCo, Ttz)

                    Global.EID.GlobalForms.FDEFacBLDGPROPSub.AddPROPPNTS(NumCo, EasCo, ElevM2)


                Next

        End Select


        ' After all rows are sent, the other form's plot is reloaded for the row currently
        ' selected in its grid, and this form closes.
        i = Global.EID.GlobalForms.FDEFacBLDGPROPSub.DataGridView1.CurrentRow.Index
        GlobalForms.FDEFacBLDGPROPSub.LoadPlot(i)

        Me.Close()

    End Sub

End Class
