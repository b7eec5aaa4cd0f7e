' Builds the facility navigation tree and turns each tree selection into the matching tab page,
' binding that page's data first. LoadTreeview fixes the order and nesting of the nodes, and
' TreeView1_AfterSelect maps a selection back through those same positions, so the two must change
' together. Each selection first offers to save pending facility edits, which
' CheckIfRecordsChanged detects. Opening the building node runs UpdateFacilityOriginWGS, which
' converts the entered facility origin through GeoTrans and saves the facility record before the
' boundary data is bound. Process and emission pages open only when the device and process records
' above them exist; otherwise the user is sent back to the missing level.
Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the tree from scratch on each call. The root order is 0 Facility ID, 1 Address, 2
    ''' Contact, 3 Building, 4 releases, 5 devices, 6 Area Designation, 7 the sup count node, 8
    ''' Priority, 9 Fees, 10 Additional Info and 11 Last Updated, with the process, emission and
    ''' pollutant nodes nested under root 5. TreeView1_AfterSelect chooses pages by these positions,
    ''' so adding or reordering nodes here needs matching changes there.
    ''' </summary>
    Public Sub LoadTreeview()
        'creates treeview nodes by level
        Dim Level0Node, Level1Node, Level2Node, Level3Node, Level4Node, Level5Node, Level6Node, Level7Node, Level8Node, Level9Node As New TreeNode
        Dim Level10Node, Level11Node, Level12Node, Level13Node, Level14Node As New TreeNode
        Dim tmpNode As New TreeNode
        Dim Level15Node, Level16Node As New TreeNode

        ' The children of each root are emptied before the roots themselves are removed.
        For Each tmpNode In TreeView1.Nodes
            tmpNode.Nodes.Clear()

        Next tmpNode

        TreeView1.Nodes.Clear()
        TreeView1.ShowLines = True

        Level0Node.Text = "Facility ID"
        Level1Node.Text = "Facility Address & Location"
        Level2Node.Text = "Contact & Employee Info"
        Level3Node.Text = "Building & Property Dimensions"
        ' These labels come from GlobalFunctions calls keyed on FACID, CO, AB, DIS and YEAR, so
        ' those facility fields must be set before the tree is loaded.
        Level4Node.Text = GlobalFunctions.GetNumberReleasesFromDatabase(FACID, CO, AB, DIS, YEAR) 'calls a function in GetNumberReleasesFromDatabase that the parameter is passed thru
        Level5Node.Text = GlobalFunctions.GetNumberDeviceFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level6Node.Text = GlobalFunctions.GetNumberProcessFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level7Node.Text = "Emission Data"
        ' Only the emission node gets a Tag here; every other node has none.
        Level7Node.Tag = "View summary of emission data"
        Level8Node.Text = "Area Designation"
        Level9Node.Text = GlobalFunctions.GetNumberSupFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level10Node.Text = "Priority Calculation"
        Level11Node.Text = "Fees & Reporting"
        Level12Node.Text = GlobalFunctions.GetNumberEmsToxicsFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level13Node.Text = GlobalFunctions.GetNumberEmsCriteriaFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level14Node.Text = GlobalFunctions.GetNumberEmsUserDFromDatabase(FACID, CO, AB, DIS, YEAR)
        Level15Node.Text = "Last Updated"
        Level16Node.Text = "Additional Info"


        TreeView1.Nodes.Add(Level0Node) 'add nodes to treeview
        TreeView1.Nodes.Add(Level1Node)
        TreeView1.Nodes.Add(Level2Node)
        TreeView1.Nodes.Add(Level3Node)
        TreeView1.Nodes(3).Expand()
        TreeView1.Nodes.Add(Level4Node)
        TreeView1.Nodes.Add(Level5Node)
        ' The process node goes under root 5, Emission Data under the process node, and three
        ' nodes under Emission Data. This gives levels 1, 2 and 3, which AfterSelect tests
        ' together with treeLevelNode = 5.
        TreeView1.Nodes(5).Nodes.Add(Level6Node)
        TreeView1.Nodes(5).Expand()
        TreeView1.Nodes(5).Nodes(0).Nodes.Add(Level7Node)
        TreeView1.Nodes(5).Nodes(0).Expand()
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes.Add(Level12Node)
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes.Add(Level13Node)
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes.Add(Level14Node)
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Expand()

        TreeView1.Nodes.Add(Level8Node)
        TreeView1.Nodes.Add(Level9Node)
        TreeView1.Nodes.Add(Level10Node)
        TreeView1.Nodes.Add(Level11Node)
        ' Additional Info is added before Last Updated, so it takes root index 10 and Last Updated
        ' takes 11; AfterSelect maps these to TabPage17 and TabPage18.
        TreeView1.Nodes.Add(Level16Node) 'additional info
        TreeView1.Nodes(0).Expand()
        TreeView1.Nodes.Add(Level15Node)

        UPDATEStatusbar()
        ' On the first load only, selecting the address node raises AfterSelect and opens its
        ' page. Clearing FLoad stops later reloads from moving the selection.
        If FLoad = True Then
            TreeView1.SelectedNode = TreeView1.Nodes(1)
            FLoad = False
        End If
    End Sub
    ''' <summary>
    ''' EndEdit commits the edit in progress on SourceFAC into DtFAC, so a field still being typed
    ''' counts as a change. GetChanges returns Nothing when the table has no added, modified or
    ''' deleted rows, which gives False.
    ''' </summary>
    Public Function CheckIfRecordsChanged() As Boolean
        SourceFAC.EndEdit()
        If IsNothing(DtFAC.GetChanges()) Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads the origin from txtXEast, txtY_USERCOORD and ComboBox2, its format from ComboBox4 and
    ''' its datum from ComboBox1. It computes UTM and geographic positions in NAD83, NAD27 and
    ''' WGS84, writes the WGS84 ones to the form, then saves the facility record.
    ''' </summary>
    Private Sub UpdateFacilityOriginWGS()
        Dim utmzone As Integer
        Dim SourceDatum As String = ""
        Dim DestinationDatum As String = ""
        Dim Easting As Double
        Dim Northing As Double
        Dim SourceZone As Integer
        Dim DestZone As Integer
        Dim NAD27X As Double = 0.0
        Dim NAD27Y As Double = 0.0
        Dim NAD83UTMEAST As Double = 0.0
        Dim NAD83UTMNORTH As Double = 0.0
        Dim NAD83X As Double = 0.0
        Dim NAD83Y As Double = 0.0
        Dim WGS84UTMEAST As Double = 0.0
        Dim WGS84UTMNORTH As Double = 0.0
        Dim WGS84X As Double = 0.0
        Dim WGS84Y As Double = 0.0
        Dim NAD27UTMEAST As Double = 0.0
        Dim NAD27UTMNORTH As Double = 0.0

        ' Nothing in this method sets OriginChanged to True. So the decimal-degree path passes
        ' zone 0 to ConvertGeodeticToUTM, and the UTM path keeps the entered zone as DestZone.
        Dim OriginChanged As Boolean = False
        Dim FacOriginDate As DateTime = DateTime.Now


        ' An empty, "0" or non-numeric coordinate or zone skips both conversion and save. TreeView1_AfterSelect
        ' repeats this test before opening the building tab, so the two checks must stay alike.
        If txtXEast.Text = "" Or txtY_USERCOORD.Text = "" Or txtXEast.Text = "0" Or txtY_USERCOORD.Text = "0" Or ComboBox2.Text = "" Or ComboBox2.Text = "0" Or Not IsNumeric(txtXEast.Text) Or Not IsNumeric(txtY_USERCOORD.Text) Or Not IsNumeric(ComboBox2.Text) Then

        Else

            ' GeoInitialize runs before any conversion call below.
            GeoTrans.GeoInitialize()
            ' Text matching none of these cases leaves SourceDatum empty. Neither conversion path
            ' then runs, so the WGS84 boxes receive the initial zeros and the record is still
            ' saved.
            If ComboBox4.Text = "Lat and Long (decimal degrees)" Then
                SourceDatum = "DD"
            ElseIf ComboBox4.Text = "UTM 10 (kilometers)" Then
                SourceDatum = "U10"
            ElseIf ComboBox4.Text = "UTM 11 (kilometers)" Then
                SourceDatum = "U11"
            ElseIf ComboBox4.Text = "" Then
                SourceDatum = ""
            End If
            ' The datum chosen here is passed as the input side of every SetDatumInputOutput call
            ' below, and NAD83, NAD27 or WGS84 is the output side.
            If ComboBox1.Text = "NAD27 - North American Datum 1927" Then
                DestinationDatum = "NAD27"
            ElseIf ComboBox1.Text = "NAD83 - North American Datum 1983" Then
                DestinationDatum = "NAD83"

            ElseIf ComboBox1.Text = "WGS84 - World Geodetic System 1984" Then
                DestinationDatum = "WGS84"
            ElseIf ComboBox1.Text = "" Then
                DestinationDatum = ""
            End If

            ' The zone text becomes an integer here; both conversion paths below then assign
            ' DestZone again.
            DestZone = ComboBox2.Text
            ' These are implicit conversions from text. The test above has already turned away
            ' non-numeric entries.
            Easting = txtXEast.Text
            Northing = txtY_USERCOORD.Text
            ' For decimal degrees, Northing is passed before Easting in every geodetic call. Each
            ' target datum gets a UTM position, which is divided by 1000 to store kilometres like
            ' the UTM input, and also a geographic position.
            If SourceDatum = "DD" Then
                If OriginChanged = True Then
                    If Easting > -120.0 Then
                        DestZone = 10
                    Else
                        DestZone = 11
                    End If
                Else
                    DestZone = 0
                End If
                ' Each conversion uses the datum pair set by the call just before it, so every
                ' SetDatumInputOutput must stay directly ahead of its conversion.
                GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD83")
                GeoTrans.ConvertGeodeticToUTM(Northing, Easting, DestZone, NAD83UTMEAST, NAD83UTMNORTH, utmzone)
                NAD83UTMEAST = NAD83UTMEAST / 1000
                NAD83UTMNORTH = NAD83UTMNORTH / 1000
                GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD27")
                GeoTrans.ConvertGeodeticToUTM(Northing, Easting, DestZone, NAD27UTMEAST, NAD27UTMNORTH, utmzone)
                NAD27UTMEAST = NAD27UTMEAST / 1000
                NAD27UTMNORTH = NAD27UTMNORTH / 1000
                GeoTrans.SetDatumInputOutput(DestinationDatum, "WGS84")
                GeoTrans.ConvertGeodeticToUTM(Northing, Easting, DestZone, WGS84UTMEAST, WGS84UTMNORTH, utmzone)
                WGS84UTMEAST = WGS84UTMEAST / 1000
                WGS84UTMNORTH = WGS84UTMNORTH / 1000
                ' When the entered datum already equals the target, the values are copied
                ' unconverted: X takes Northing and Y takes Easting, in the same order as the
                ' ConvertGeodeticToGeodetic arguments.
                If DestinationDatum = "NAD83" Then
                    NAD83X = Northing
                    NAD83Y = Easting
                Else
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD83")
                    GeoTrans.ConvertGeodeticToGeodetic(Northing, Easting, NAD83X, NAD83Y)
                End If
                If DestinationDatum = "NAD27" Then
                    NAD27X = Northing
                    NAD27Y = Easting
                Else
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD27")
                    GeoTrans.ConvertGeodeticToGeodetic(Northing, Easting, NAD27X, NAD27Y)

                End If
                If DestinationDatum = "WGS84" Then
                    WGS84X = Northing
                    WGS84Y = Easting
                Else
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "WGS84")
                    GeoTrans.ConvertGeodeticToGeodetic(Northing, Easting, WGS84X, WGS84Y)
                End If
            ElseIf SourceDatum = "U10" OrElse SourceDatum = "U11" Then
                If SourceDatum = "U10" Then
                    SourceZone = 10
                Else
                    SourceZone = 11
                End If
                If OriginChanged = True Then
                    If SourceZone = 10 Then
                        DestZone = 11
                    Else
                        DestZone = 10
                    End If
                Else
                    DestZone = SourceZone
                End If
                ' When the entered datum is the target and OriginChanged is False, the entered
                ' kilometre values and zone are used as they are. Otherwise utmzone is set to
                ' DestZone before ConvertUTMToUTM.
                If DestinationDatum = "NAD83" And OriginChanged = False Then
                    NAD83UTMEAST = Easting
                    NAD83UTMNORTH = Northing
                    utmzone = SourceZone
                Else
                    utmzone = DestZone
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD83")
                    GeoTrans.ConvertUTMToUTM(Easting * 1000, Northing * 1000, SourceZone, NAD83UTMEAST, NAD83UTMNORTH, utmzone)
                    NAD83UTMEAST = NAD83UTMEAST / 1000
                    NAD83UTMNORTH = NAD83UTMNORTH / 1000
                End If
                If DestinationDatum = "NAD27" And OriginChanged = False Then
                    NAD27UTMEAST = Easting
                    NAD27UTMNORTH = Northing
                Else
                    utmzone = DestZone
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD27")
                    GeoTrans.ConvertUTMToUTM(Easting * 1000, Northing * 1000, SourceZone, NAD27UTMEAST, NAD27UTMNORTH, utmzone)
                    NAD27UTMEAST = NAD27UTMEAST / 1000
                    NAD27UTMNORTH = NAD27UTMNORTH / 1000
                End If
                If DestinationDatum = "WGS84" And OriginChanged = False Then
                    WGS84UTMEAST = Easting
                    WGS84UTMNORTH = Northing
                Else
                    utmzone = DestZone
                    GeoTrans.SetDatumInputOutput(DestinationDatum, "WGS84")
                    GeoTrans.ConvertUTMToUTM(Easting * 1000, Northing * 1000, SourceZone, WGS84UTMEAST, WGS84UTMNORTH, utmzone)
                    WGS84UTMEAST = WGS84UTMEAST / 1000
                    WGS84UTMNORTH = WGS84UTMNORTH / 1000
                End If
                ' The geographic positions are always computed from SourceZone, whatever DestZone
                ' holds.
                GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD83")
                GeoTrans.ConvertUTMToGeodetic(Easting * 1000, Northing * 1000, SourceZone, NAD83X, NAD83Y)
                GeoTrans.SetDatumInputOutput(DestinationDatum, "NAD27")
                GeoTrans.ConvertUTMToGeodetic(Easting * 1000, Northing * 1000, SourceZone, NAD27X, NAD27Y)
                GeoTrans.SetDatumInputOutput(DestinationDatum, "WGS84")
                GeoTrans.ConvertUTMToGeodetic(Easting * 1000, Northing * 1000, SourceZone, WGS84X, WGS84Y)
            End If

            ' Only the WGS84 results reach the form: TextBox21 gets WGS84Y, TextBox22 gets WGS84X,
            ' and the UTM boxes get kilometres. Each value is turned into text implicitly.
            TextBox21.Text = WGS84Y
            TextBox22.Text = WGS84X
            TextBox23.Text = WGS84UTMEAST
            TextBox24.Text = WGS84UTMNORTH

            ' The save is reached only with a complete numeric origin, so a rejected origin leaves
            ' the WGS84 boxes unchanged and saves nothing.
            SaveFACData()
        End If


    End Sub
    ''' <summary>
    ''' Stores the selected node's level, its index among its siblings, and in treeLevelNode the
    ''' index of its root ancestor. Roots get 0 there, so they are told apart by nodeIndex alone,
    ''' while nodes nested under the device root get 5. Example: the second child of Emission Data
    ''' has nodeLevel 3, nodeIndex 1 and treeLevelNode 5, so EMSType becomes "C".
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        nodeLevel = TreeView1.SelectedNode.Level
        nodeIndex = TreeView1.SelectedNode.Index
        Dim selectedNode As TreeNode = CType(sender, TreeView).SelectedNode
        If selectedNode.Parent Is Nothing Then
            treeLevelNode = 0
        Else
            Dim topNode As TreeNode = selectedNode.Parent
            ' Climbs parents until it reaches a node with no parent, which is the root.
            Do While Not (topNode.Parent Is Nothing)
                topNode = topNode.Parent
            Loop
            treeLevelNode = topNode.Index
        End If

        ' Yes saves the changes. No and Cancel both continue without saving, leaving the edits
        ' pending in DtFAC, and the page still changes.
        If CheckIfRecordsChanged() = True Then
            Dim response As Microsoft.VisualBasic.MsgBoxResult
            response = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If response = MsgBoxResult.Yes Then
                SaveFACData()
            Else
                'do nothing

            End If
        End If
        ' Every selection starts from an empty tab control, and each branch below adds the page it
        ' needs.
        TabControl1.TabPages.Clear()
        LastForm = FormType
        If nodeIndex = 0 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage3)

        ElseIf nodeIndex = 1 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage4)

        ElseIf nodeIndex = 2 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage5)

        ElseIf nodeIndex = 3 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage4)
            TabControl1.TabPages.Clear()
            ' This is the same origin test as in UpdateFacilityOriginWGS, and the two must keep
            ' matching.
            If txtXEast.Text = "" Or txtY_USERCOORD.Text = "" Or txtY_USERCOORD.Text = "0" Or txtXEast.Text = "0" Or ComboBox2.Text = "" Or ComboBox2.Text = "0" Or Not IsNumeric(txtXEast.Text) Or Not IsNumeric(txtY_USERCOORD.Text) Or Not IsNumeric(ComboBox2.Text) Then
                MsgBox("You must enter the facility origin before entering the building and property boundaries.  Click on Facility Address & Location to set the facility origin.")

                ' Setting SelectedNode raises AfterSelect again for the address node, which shows
                ' its page. Exit Sub then stops this call from adding anything more.
                TreeView1.SelectedNode = TreeView1.Nodes(1)
                Exit Sub
            Else
                ' The origin conversion, which also saves the facility record, runs before the
                ' boundary data is bound and plotted.
                UpdateFacilityOriginWGS()
                BOUNDDataBind()
                TabControl1.TabPages.Add(TabPage6)

                ' The first row of each grid is selected when rows exist. The building plot uses
                ' DataGridView5's current row index and runs only when that grid has rows.
                If DataGridView5.RowCount > 0 Then
                    DataGridView5.Rows(0).Selected = True
                End If
                If DataGridView7.RowCount > 0 Then
                    DataGridView7.Rows(0).Selected = True
                End If
                BuildingDataToolStripMenuItem.Visible = True
                PropertyDataToolStripMenuItem.Visible = False
                If DataGridView5.RowCount <> 0 Then
                    Dim BuildCount As Integer
                    BuildCount = DataGridView5.CurrentRow.Index
                    LoadPlotBuildingsPrimary(BuildCount)
                End If
                FirstLoad = False
            End If



        ElseIf nodeIndex = 4 And treeLevelNode = 0 Then
            ' Release data is bound before its page is added, and the device root below works the
            ' same way.
            ReleaseDataBind()

            TabControl1.TabPages.Add(TabPage23)

        ElseIf nodeIndex = 5 And treeLevelNode = 0 Then
            DeviceDataBind()
            TabControl1.TabPages.Add(TabPage8)

        ElseIf nodeLevel = 1 And nodeIndex = 0 And treeLevelNode = 5 Then
            ' The process page opens only when the facility has a device record. Otherwise the
            ' device page is built, and moving the selection to root 5 runs this handler again to
            ' rebuild that page, so the message appears afterwards.
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                ProcessDataBind()
                TabControl1.TabPages.Add(TabPage9)

            Else
                DeviceDataBind()
                TabControl1.TabPages.Add(TabPage8)
                TreeView1.SelectedNode = TreeView1.Nodes(5)
                MsgBox("You must add a device record before you can add a process record.", MsgBoxStyle.Exclamation, "No Device Record Found")

            End If
        ElseIf nodeLevel = 2 And nodeIndex = 0 And treeLevelNode = 5 Then
            ' Emission Data needs both a device and a process record. When both exist, the summary
            ' list is filled before its page is shown; otherwise the user is sent back to the
            ' first missing level.
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) Then
                    EMSSUMPopulateListView()

                    TabControl1.TabPages.Add(TabPage10)
                Else
                    ProcessDataBind()
                    TabControl1.TabPages.Add(TabPage9)
                    TreeView1.SelectedNode = TreeView1.Nodes(5).Nodes(0)
                    MsgBox("You must add a process record before you can add an emission record.", MsgBoxStyle.Exclamation, "No Emission Record Found")

                End If
            Else
                DeviceDataBind()
                TabControl1.TabPages.Add(TabPage8)
                TreeView1.SelectedNode = TreeView1.Nodes(5)
                MsgBox("You must add a device and process before you can add an emission record.", MsgBoxStyle.Exclamation, "No Device Record Found")

            End If
        ElseIf nodeLevel = 3 And nodeIndex = 0 And treeLevelNode = 5 Then
            ' The three children of Emission Data choose EMSType by position, with 0 giving "T", 1
            ' giving "C" and 2 giving "U", before EMSDataBind. The status bar then shows the row
            ' count of DataGridView4.
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then

                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) Then
                    EMSType = "T"
                    EMSDataBind()
                    TabControl1.TabPages.Add(TabPage11)
                    ToolStripStatusLabel4.Text = "Pollutant Count: " & DataGridView4.RowCount
                Else
                    ProcessDataBind()
                    TabControl1.TabPages.Add(TabPage9)
                    TreeView1.SelectedNode = TreeView1.Nodes(5).Nodes(0)
                    MsgBox("You must add a process record before you can add an emission record.", MsgBoxStyle.Exclamation, "No Emission Record Found")
                End If
            Else
                DeviceDataBind()
                TabControl1.TabPages.Add(TabPage8)
                TreeView1.SelectedNode = TreeView1.Nodes(5)
                MsgBox("You must add a device and process before you can add an emission record.", MsgBoxStyle.Exclamation, "No Device Record Found")

            End If
        ElseIf nodeLevel = 3 And nodeIndex = 1 And treeLevelNode = 5 Then
            ' Same checks and redirects as the first child, with EMSType "C".
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) Then
                    EMSType = "C"
                    EMSDataBind()
                    TabControl1.TabPages.Add(TabPage11)
                    ToolStripStatusLabel4.Text = "Pollutant Count: " & DataGridView4.RowCount
                Else
                    ProcessDataBind()
                    TabControl1.TabPages.Add(TabPage9)
                    TreeView1.SelectedNode = TreeView1.Nodes(5).Nodes(0)
                    MsgBox("You must add a process record before you can add an emission record.", MsgBoxStyle.Exclamation, "No Emission Record Found")
                End If
            Else
                DeviceDataBind()
                TabControl1.TabPages.Add(TabPage8)
                TreeView1.SelectedNode = TreeView1.Nodes(5)
                MsgBox("You must add a device and process before you can add an emission record.", MsgBoxStyle.Exclamation, "No Device Record Found")

            End If

        ElseIf nodeLevel = 3 And nodeIndex = 2 And treeLevelNode = 5 Then
            ' Same checks and redirects as the first child, with EMSType "U".
            If fdeAddFormPanels.CheckIfDeviceHasRecords(FACID, CO, AB, DIS, YEAR) = True Then
                If fdeAddFormPanels.CheckIfProcessHasRecords(FACID, CO, AB, DIS, YEAR) Then
                    EMSType = "U"
                    EMSDataBind()
                    TabControl1.TabPages.Add(TabPage11)
                    ToolStripStatusLabel4.Text = "Pollutant Count: " & DataGridView4.RowCount
                Else
                    ProcessDataBind()
                    TabControl1.TabPages.Add(TabPage9)
                    TreeView1.SelectedNode = TreeView1.Nodes(5).Nodes(0)
                    MsgBox("You must add a process record before you can add an emission record.", MsgBoxStyle.Exclamation, "No Emission Record Found")
                End If
            Else
                DeviceDataBind()
                TabControl1.TabPages.Add(TabPage8)
                TreeView1.SelectedNode = TreeView1.Nodes(5)
                MsgBox("You must add a device and process before you can add an emission record.", MsgBoxStyle.Exclamation, "No Device Record Found")

            End If
        ElseIf nodeIndex = 6 And treeLevelNode = 0 Then
            ' The remaining roots map straight to pages by index, and only the sup node binds data
            ' first. A selection that matches no branch leaves the tab control empty.
            TabControl1.TabPages.Add(TabPage13)
        ElseIf nodeIndex = 7 And treeLevelNode = 0 Then
            SUPDataBind()
            TabControl1.TabPages.Add(TabPage14)
        ElseIf nodeIndex = 8 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage15)
        ElseIf nodeIndex = 9 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage16)

        ElseIf nodeIndex = 10 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage17)
        ElseIf nodeIndex = 11 And treeLevelNode = 0 Then
            TabControl1.TabPages.Add(TabPage18)
        End If
    End Sub

End Class
