' Lets the user view and edit the building, property and release records of one facility key
' (FACID, CO, AB, DIS, YEAR), draw the building and property outlines on an NPlot chart, and
' export them to a KML file. The three tables are filled from the Jet database through OleDb
' adapters kept in shared fields and bound to the grids through shared BindingSources. They are
' written back by command builders derived from those same adapters, so the matching Get*Table
' call must run before any save. Outline vertices are read per record from BLDGPNTS or PROPPNTS at
' draw time, in metres relative to the facility origin held in FDEFacDataEntry's text boxes, and
' are shifted by that origin when UTM display is on. Tab changes, menu toggles and zoom buttons
' redraw through background workers that hand the drawing back to the UI thread. Release saves
' first derive UTM, Albers and geodetic coordinates in several datums with GeoTrans.
Imports System.IO
Imports System.Data.OleDb

Public Class fdeBuildingProp

    ''' <summary>
    ''' Replaced by a new connection on every Get*Table call and closed right after the fill. The
    ''' adapters keep the connection they were built with, and DataAdapter.Update opens and closes a
    ''' closed connection by itself, so saves need no explicit Open.
    ''' </summary>
    Public Shared fdeConnection As OleDbConnection
    ''' <summary>
    ''' Instance tables that the Get*Table methods clear and refill in place, so the shared
    ''' BindingSources and the grids bound to them keep pointing at the same object. GetChanges and
    ''' RejectChanges work relative to the last fill or AcceptChanges.
    ''' </summary>
    Dim DtBLDG As New DataTable
    ''' <summary>
    ''' Shared adapters are created by the Get*Table methods and hold the parameterised SELECT from
    ''' which the Save methods' command builders derive UPDATE, INSERT and DELETE. They stay Nothing
    ''' until the first load.
    ''' </summary>
    Public Shared DaBLDG As OleDbDataAdapter
    ''' <summary>
    ''' Shared binding sources sit between the tables and the grids, so EndEdit, CancelEdit, AddNew
    ''' and RemoveCurrent act on whichever row the grid shows as current.
    ''' </summary>
    Public Shared SourceBLDG As New BindingSource
    Dim DtPROP As New DataTable
    Public Shared DaPROP As OleDbDataAdapter
    Public Shared SourcePROP As New BindingSource
    Dim DtRELEASE As New DataTable
    Public Shared DaRELEASE As OleDbDataAdapter
    Public Shared SourceRELEASE As New BindingSource
    ''' <summary>
    ''' Holds the plot just built by BuildingOutlinePlot or PropertyOutlinePlot until it is added to the surface.
    ''' </summary>
    Private WithEvents C As Object
    ''' <summary>
    ''' Public switch read by both SelectionChanged handlers; while it is False, selecting a grid
    ''' row no longer redraws the chart.
    ''' </summary>
    Public Ch As Boolean = True
    ''' <summary>
    ''' Running bounds of every outline point drawn in the current pass, in the chart's current
    ''' frame. Each LoadPlot method resets them to 0, and BuildingOutlinePlot and PropertyOutlinePlot widen them.
    ''' </summary>
    Dim minX As Single = 0
    Dim minY As Single = 0
    Dim maxX As Single = 0
    Dim maxY As Single = 0
    ''' <summary>
    ''' Multiplier on the 10 m margin drawn around the outlines. Button3 multiplies it by 1.5 and
    ''' Button2 resets it to 1. Because it is an Integer, each product is rounded to even, so
    ''' successive Button3 clicks give 1, 2, 3, 4, 6, 9, 14, that is margins of 10, 20, 30, 40, 60,
    ''' 90 and 140 m.
    ''' </summary>
    Dim Zi As Integer = 1

    ''' <summary>
    ''' Interaction objects are created once and reused, so RemoveInteraction in the button handlers
    ''' detaches the same instance that AddInteraction attached earlier.
    ''' </summary>
    Dim panXInteraction = New NPlot.Windows.PlotSurface2D.Interactions.HorizontalDrag
    Dim panYInteraction = New NPlot.Windows.PlotSurface2D.Interactions.VerticalDrag
    Dim zoomInteraction = New NPlot.Windows.PlotSurface2D.Interactions.RubberBandSelection
    Dim xGuide = New NPlot.Windows.PlotSurface2D.Interactions.HorizontalGuideline
    Dim yGuide = New NPlot.Windows.PlotSurface2D.Interactions.VerticalGuideline
    Dim axisZoomInteraction = New NPlot.Windows.PlotSurface2D.Interactions.AxisDrag(True)

    ''' <summary>
    ''' True until the Load handler finishes. Both SelectionChanged handlers return early while it
    ''' is set, so selecting the first rows during load does not draw the chart.
    ''' </summary>
    Dim FirstLoad As Boolean = True

    ''' <summary>
    ''' Signatures handed to Me.Invoke by the DoWork handlers so the drawing methods run on the
    ''' thread that owns the grids and the chart.
    ''' </summary>
    Delegate Sub DrawBLDGSafe()
    Delegate Sub DrawPROPSafe()
    Delegate Sub DrawRELEASESafe()

    ''' <summary>
    ''' Reports whether any of the three tables holds unsaved rows. EndEdit comes first so that an
    ''' edit still open in a grid cell is committed to its row and counted. GetChanges returns
    ''' Nothing when a table has no added, modified or deleted rows.
    ''' </summary>
    Public Function CheckIfRecordsChanged() As Boolean
        SourceBLDG.EndEdit()
        SourcePROP.EndEdit()
        SourceRELEASE.EndEdit()
        ' The non-short-circuit And evaluates every GetChanges call. The result is False only when
        ' all three tables are unchanged.
        If IsNothing(DtBLDG.GetChanges) And IsNothing(DtPROP.GetChanges) And _
            IsNothing(DtRELEASE.GetChanges) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same test as CheckIfRecordsChanged, limited to the release table.
    ''' </summary>
    Public Function CheckIfRecordsChangedRSL() As Boolean
        SourceRELEASE.EndEdit()
        If IsNothing(DtRELEASE.GetChanges) Then
            Return False
        End If
        Return True
    End Function
    Public Sub GetRELEASETable()
        ' Loads the STACK rows for the facility key currently held by FacDataEntry. An empty FACID
        ' leaves the table, the adapter and the binding as they were.
        If Not FacDataEntry.FACID = "" Then
            Dim SQL As String = ""
            fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            fdeConnection.Open()
            ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls below
            ' must stay in placeholder order: FACID, CO, AB, DIS, YEAR.
            SQL = "SELECT * FROM STACK WHERE FACID=? AND " & _
            "CO=? AND " & _
            "AB=? AND " & _
            "DIS=? AND " & _
            "YEAR=?"
            DaRELEASE = New OleDb.OleDbDataAdapter(SQL, fdeConnection)
            DaRELEASE.SelectCommand.Parameters.AddWithValue("FACID", FacDataEntry.FACID)
            DaRELEASE.SelectCommand.Parameters.AddWithValue("CO", FacDataEntry.CO)
            DaRELEASE.SelectCommand.Parameters.AddWithValue("AB", FacDataEntry.AB)
            DaRELEASE.SelectCommand.Parameters.AddWithValue("DIS", FacDataEntry.DIS)
            DaRELEASE.SelectCommand.Parameters.AddWithValue("YEAR", FacDataEntry.YEAR)
            ' Clearing before Fill keeps rows of a previously selected facility from remaining in
            ' the table, since Fill adds to or merges into existing rows.
            DtRELEASE.Clear()
            DaRELEASE.Fill(DtRELEASE)
            DebugReleaseColumns()
            ' Reassigning the same table keeps the binding source on the instance the grids
            ' already use.
            SourceRELEASE.DataSource = DtRELEASE
            fdeConnection.Close()
        End If
    End Sub

    Public Sub DebugReleaseColumns()
        Dim SQL As String = ""
        For i As Integer = 0 To DtRELEASE.Columns.Count - 1
            SQL = SQL & _
            " (" & CStr(i) & ") " & DtRELEASE.Columns(i).ColumnName.ToUpper + " "
        Next
    End Sub

    ''' <summary>
    ''' Same load for PROP rows, with placeholders in the same order. The adapter built here is the
    ''' one SavePROPData later turns into write commands.
    ''' </summary>
    Public Sub GetPROPTable()
        If Not FacDataEntry.FACID = "" Then
            Dim SQL As String = ""
            fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            fdeConnection.Open()
            SQL = "SELECT * FROM PROP WHERE FACID=? AND " & _
            "CO=? AND " & _
            "AB=? AND " & _
            "DIS=? AND " & _
            "YEAR=?"
            DaPROP = New OleDb.OleDbDataAdapter(SQL, fdeConnection)
            DaPROP.SelectCommand.Parameters.AddWithValue("FACID", FacDataEntry.FACID)
            DaPROP.SelectCommand.Parameters.AddWithValue("CO", FacDataEntry.CO)
            DaPROP.SelectCommand.Parameters.AddWithValue("AB", FacDataEntry.AB)
            DaPROP.SelectCommand.Parameters.AddWithValue("DIS", FacDataEntry.DIS)
            DaPROP.SelectCommand.Parameters.AddWithValue("YEAR", FacDataEntry.YEAR)
            DtPROP.Clear()
            DaPROP.Fill(DtPROP)
            SourcePROP.DataSource = DtPROP
            DebugPROPColumns()
            fdeConnection.Close()
        End If
    End Sub
    Public Sub DebugPROPColumns()
        Dim SQL As String = ""
        For i As Integer = 0 To DtPROP.Columns.Count - 1
            SQL = SQL & _
            "PROP." & DtPROP.Columns(i).ColumnName.ToUpper & ", "
        Next
    End Sub
    ''' <summary>
    ''' Same load for BLDG rows. DaBLDG must exist before SaveBLDGData or the delete menu item runs.
    ''' </summary>
    Public Sub GetBLDGTable()
        If Not FacDataEntry.FACID = "" Then
            Dim SQL As String = ""
            fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            fdeConnection.Open()
            SQL = "SELECT * FROM BLDG WHERE FACID=? AND " & _
            "CO=? AND " & _
            "AB=? AND " & _
            "DIS=? AND " & _
            "YEAR=?"
            DaBLDG = New OleDb.OleDbDataAdapter(SQL, fdeConnection)
            DaBLDG.SelectCommand.Parameters.AddWithValue("FACID", FacDataEntry.FACID)
            DaBLDG.SelectCommand.Parameters.AddWithValue("CO", FacDataEntry.CO)
            DaBLDG.SelectCommand.Parameters.AddWithValue("AB", FacDataEntry.AB)
            DaBLDG.SelectCommand.Parameters.AddWithValue("DIS", FacDataEntry.DIS)
            DaBLDG.SelectCommand.Parameters.AddWithValue("YEAR", FacDataEntry.YEAR)
            DtBLDG.Clear()
            DaBLDG.Fill(DtBLDG)
            SourceBLDG.DataSource = DtBLDG
            DebugBLDGColumns()
            fdeConnection.Close()
        End If
    End Sub
    Public Sub DebugBLDGColumns()
        Dim SQL As String = ""
        For i As Integer = 0 To DtBLDG.Columns.Count - 1
            SQL = SQL & _
            "BLDG." & DtBLDG.Columns(i).ColumnName.ToUpper & ", "
        Next
    End Sub

    ''' <summary>
    ''' Writes every pending change in the property table to the database. The command builder
    ''' derives UPDATE, DELETE and INSERT from DaPROP's SELECT, which needs key information in the
    ''' selected table to build UPDATE and DELETE. Square-bracket quoting lets column names such as
    ''' YEAR pass as identifiers.
    ''' </summary>
    Public Sub SavePROPData()
        SourcePROP.EndEdit()
        Dim cb As New OleDbCommandBuilder(DaPROP)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaPROP.UpdateCommand = cb.GetUpdateCommand
        DaPROP.DeleteCommand = cb.GetDeleteCommand
        DaPROP.InsertCommand = cb.GetInsertCommand
        ' Update sends each added, modified and deleted row. AcceptChanges afterwards marks all
        ' rows unchanged, so CheckIfRecordsChanged reports False and a later RejectChanges cannot
        ' roll back the save.
        DaPROP.Update(DtPROP)
        DtPROP.AcceptChanges()
        ' Every save of any of the three tables ends with this call on the data-entry form.
        FDEFacDataEntry.SetCRecord()
    End Sub

    ''' <summary>
    ''' Building counterpart of SavePROPData. DeleteRecordToolStripMenuItem also calls it straight
    ''' after a removal, so the deletion is written at once.
    ''' </summary>
    Public Sub SaveBLDGData()
        SourceBLDG.EndEdit()
        Dim cb As New OleDbCommandBuilder(DaBLDG)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaBLDG.UpdateCommand = cb.GetUpdateCommand
        DaBLDG.DeleteCommand = cb.GetDeleteCommand
        DaBLDG.InsertCommand = cb.GetInsertCommand
        DaBLDG.Update(DtBLDG)
        DtBLDG.AcceptChanges()
        FDEFacDataEntry.SetCRecord()
    End Sub

    ''' <summary>
    ''' Discards unsaved building edits. CancelEdit drops the edit still open on the current row,
    ''' then RejectChanges returns every row to its state at the last fill or save, removing added
    ''' rows and restoring deleted ones.
    ''' </summary>
    Public Sub BLDGDataUNDOALL()
        SourceBLDG.CancelEdit()
        DtBLDG.RejectChanges()
    End Sub

    ''' <summary>
    ''' Property counterpart of BLDGDataUNDOALL.
    ''' </summary>
    Public Sub PROPDataUNDOALL()
        SourcePROP.CancelEdit()
        DtPROP.RejectChanges()
    End Sub

    ''' <summary>
    ''' Publishes this instance through FDEFacBLDGPROP, loads all three tables, binds the two grids
    ''' and prepares their columns.
    ''' </summary>
    Private Sub fdeBuilding_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FDEFacBLDGPROP = Me
        GetPROPTable()
        GetBLDGTable()
        GetRELEASETable()
        ' The tables must be filled before binding, because HideColumns indexes up to column 7 of
        ' the building grid and column 6 of the property grid, and those exist only after the
        ' grids generate columns from the table schema.
        DataGridView1.DataSource = SourceBLDG
        DataGridView2.DataSource = SourcePROP
        ' Each change of SelectedIndex raises TabControl1_SelectedIndexChanged, which starts that
        ' tab's worker and sets the menus. Ending on index 0 leaves the building tab, its menu and
        ' a building redraw as the final state.
        TabControl1.SelectedIndex = 2
        HideColumns()
        TabControl1.SelectedIndex = 1
        HideColumns()
        TabControl1.SelectedIndex = 0
        HideColumns()
        DataGridView1.AutoResizeColumns()
        DataGridView2.AutoResizeColumns()

        ' FirstLoad is still True here, so selecting row 0 does not trigger a redraw from
        ' SelectionChanged.
        If DataGridView1.RowCount > 0 Then DataGridView1.Rows(0).Selected = True
        If DataGridView2.RowCount > 0 Then DataGridView2.Rows(0).Selected = True

        BuildingDataToolStripMenuItem.Visible = True
        PropertyDataToolStripMenuItem.Visible = False

        ' From here on, row selections in either grid redraw the chart.
        FirstLoad = False

    End Sub

    ''' <summary>
    ''' Shows only the descriptive columns: 5, 6 and 7 (ID, Tier, Description) on the building grid,
    ''' and 5 and 6 (ID, Description) on the property grid. The hidden columns still carry the key
    ''' values that the plot and KML code read by index, so the table column order must stay 0 YEAR,
    ''' 1 CO, 2 FACID, 3 AB, 4 DIS.
    ''' </summary>
    Sub HideColumns()
        For col As Integer = 0 To DataGridView1.ColumnCount - 1
            If Not (col = 5) And Not (col = 6) And Not (col = 7) Then
                DataGridView1.Columns(col).Visible = False
            End If
        Next

        DataGridView1.Columns(5).HeaderText = "ID"
        DataGridView1.Columns(6).HeaderText = "Tier"
        DataGridView1.Columns(7).HeaderText = "Description"

        DataGridView2.Columns(0).Visible = False

        For col As Integer = 0 To DataGridView2.ColumnCount - 1
            If Not (col = 5) And Not (col = 6) Then
                DataGridView2.Columns(col).Visible = False
            End If
        Next

        DataGridView2.Columns(5).HeaderText = "ID"
        DataGridView2.Columns(6).HeaderText = "Description"

    End Sub
    ''' <summary>
    ''' Redraws the chart with every building and property outline in black. It uses the same
    ''' sequence as the two methods below: reset the bounds, add the grid, add the outlines, add the
    ''' invisible margin plot, add the origin marker, then set the labels and the constraint and
    ''' refresh.
    ''' </summary>
    Sub LoadPlotReleasePrimary(ByVal d As Integer)
        ' XLabel and YLabel show the facility origin in chart units: TextBox8 and TextBox9 scaled
        ' by 1000 in UTM mode, or 0 in relative mode.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            XLabel.Text = Val(FDEFacDataEntry.TextBox8.Text) * 1000
            YLabel.Text = Val(FDEFacDataEntry.TextBox9.Text) * 1000
        Else
            XLabel.Text = 0
            YLabel.Text = 0
        End If

        ' Clear drops every plot from the previous draw before anything new is added.
        PlotSurface2D1.Clear()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.Title = "UTM WGS84"
        Else
            PlotSurface2D1.Title = "Relative Coordinates"
        End If
        PlotSurface2D1.BackColor = Nothing
        ' The bound reset must come after Clear and before the first outline, because
        ' BuildingOutlinePlot and PropertyOutlinePlot only widen these values.
        minX = 0
        minY = 0
        maxX = 0
        maxY = 0

        Dim Gr As NPlot.Grid = New NPlot.Grid
        Gr.VerticalGridType = NPlot.Grid.GridType.Coarse
        Gr.HorizontalGridType = NPlot.Grid.GridType.Coarse
        PlotSurface2D1.Add(Gr)

        If DisplayBuildingDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Key cells are passed in the order the method signature expects, not in grid
                ' order: FACID from cell 2, CO 1, AB 3, DIS 4, YEAR 0, ID 5, TIER 6. Each call
                ' runs its own database query and widens the shared bounds.
                C = BuildingOutlinePlot(Color.Black, DataGridView1.Rows(i).Cells(2).Value, _
                               DataGridView1.Rows(i).Cells(1).Value, _
                               DataGridView1.Rows(i).Cells(3).Value, _
                               DataGridView1.Rows(i).Cells(4).Value, _
                               DataGridView1.Rows(i).Cells(0).Value, _
                               DataGridView1.Rows(i).Cells(5).Value, _
                               DataGridView1.Rows(i).Cells(6).Value)
                PlotSurface2D1.Add(C)
            Next
        End If

        If DisplayPropertyDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                C = PropertyOutlinePlot(Color.Black, DataGridView2.Rows(i).Cells(2).Value, _
                       DataGridView2.Rows(i).Cells(1).Value, _
                       DataGridView2.Rows(i).Cells(3).Value, _
                       DataGridView2.Rows(i).Cells(4).Value, _
                       DataGridView2.Rows(i).Cells(0).Value, _
                       DataGridView2.Rows(i).Cells(5).Value)
                PlotSurface2D1.Add(C)
            Next
        End If

        ' This transparent two-point plot spans the outline bounds widened by 10·Zi on every side.
        ' It never shows, but it makes the auto-scaled axes include that margin. For example,
        ' bounds X 0..40 and Y 0..25 with Zi 2 give corners (-20, -20) and (60, 45).
        Dim mk As New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim lp As New NPlot.PointPlot(mk)
        Dim x As New ArrayList
        Dim y As New ArrayList
        x.Clear()
        y.Clear()
        x.Add(minX - 10 * Zi)
        y.Add(minY - 10 * Zi)
        x.Add(maxX + 10 * Zi)
        y.Add(maxY + 10 * Zi)
        lp.AbscissaData = x
        lp.DataSource = y
        PlotSurface2D1.Add(lp)

        ' The origin marker sits at (0, 0) in relative mode and at the scaled origin in UTM mode,
        ' the same frame the outlines use. Its text label also needs ShowLabels to be checked.
        If ShowFacilityOriginToolStripMenuItem.Checked Then
            Dim mk1 As New NPlot.Marker(NPlot.Marker.MarkerType.Cross2, 6, New Pen(Color.Green, 2))
            Dim lp1 As New NPlot.PointPlot(mk1)
            Dim x1 As New ArrayList
            Dim y1 As New ArrayList
            Dim l1 As New ArrayList
            x1.Clear()
            y1.Clear()
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                Dim EastRLine As Single = 0
                Dim NorthRLine As Single = 0
                EastRLine = EastRLine + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                NorthRLine = NorthRLine + Val(FDEFacDataEntry.TextBox9.Text) * 1000
                x1.Add(EastRLine)
                y1.Add(NorthRLine)
                l1.Add("Facility Origin")
            Else
                x1.Add(0)
                y1.Add(0)
                l1.Add("Facility Origin")
            End If

            lp1.AbscissaData = x1
            lp1.DataSource = y1
            PlotSurface2D1.Add(lp1)

            If ShowLabelsToolStripMenuItem.Checked Then
                Dim lbp As New NPlot.LabelPointPlot
                lbp.AbscissaData = x1
                lbp.DataSource = y1
                lbp.TextData = l1
                lbp.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
                lbp.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)
                PlotSurface2D1.Add(lbp)
            End If
        End If


        ' Axis captions and status-bar prefixes follow the same UTM switch as the coordinates, so
        ' they always match the frame just drawn.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.Label = "East (m)"
            PlotSurface2D1.YAxis1.Label = "North (m)"
            ToolStripStatusLabel2.Text = "E:"
            ToolStripStatusLabel3.Text = "N:"
        Else
            PlotSurface2D1.XAxis1.Label = "X (m)"
            PlotSurface2D1.YAxis1.Label = "Y (m)"
            ToolStripStatusLabel2.Text = "X:"
            ToolStripStatusLabel3.Text = "Y:"
        End If

        ' The 1.0 aspect-ratio constraint keeps a metre the same length on both axes, so outlines
        ' keep their true shape.
        PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))
        ' In UTM mode the axis number formats are set and the built-in coordinate readout is
        ' turned off. Relative mode turns the readout back on.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.NumberFormat = "{000000}"
            PlotSurface2D1.YAxis1.NumberFormat = "{0000000}"
            PlotSurface2D1.ShowCoordinates = False
        Else
            PlotSurface2D1.ShowCoordinates = True
        End If

        PlotSurface2D1.Refresh()
    End Sub

    ''' <summary>
    ''' Same drawing sequence as LoadPlotReleasePrimary, but the property at grid row d is red and
    ''' the other properties blue, with buildings in black. An index that matches no row leaves
    ''' every property blue.
    ''' </summary>
    Sub LoadPlotPropertyPrimary(ByVal d As Integer)
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            XLabel.Text = Val(FDEFacDataEntry.TextBox8.Text) * 1000
            YLabel.Text = Val(FDEFacDataEntry.TextBox9.Text) * 1000
        Else
            XLabel.Text = 0
            YLabel.Text = 0
        End If

        PlotSurface2D1.Clear()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.Title = "UTM WGS84"
        Else
            PlotSurface2D1.Title = "Relative Coordinates"
        End If
        PlotSurface2D1.BackColor = Nothing
        minX = 0
        minY = 0
        maxX = 0
        maxY = 0

        Dim Gr As NPlot.Grid = New NPlot.Grid
        Gr.VerticalGridType = NPlot.Grid.GridType.Coarse
        Gr.HorizontalGridType = NPlot.Grid.GridType.Coarse
        PlotSurface2D1.Add(Gr)

        If DisplayPropertyDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                ' Only the colour differs between the two branches; both pass the same key cells
                ' in the same order.
                If i = d Then
                    C = PropertyOutlinePlot(Color.Red, DataGridView2.Rows(i).Cells(2).Value, _
                           DataGridView2.Rows(i).Cells(1).Value, _
                           DataGridView2.Rows(i).Cells(3).Value, _
                           DataGridView2.Rows(i).Cells(4).Value, _
                           DataGridView2.Rows(i).Cells(0).Value, _
                           DataGridView2.Rows(i).Cells(5).Value)
                Else
                    C = PropertyOutlinePlot(Color.Blue, DataGridView2.Rows(i).Cells(2).Value, _
                           DataGridView2.Rows(i).Cells(1).Value, _
                           DataGridView2.Rows(i).Cells(3).Value, _
                           DataGridView2.Rows(i).Cells(4).Value, _
                           DataGridView2.Rows(i).Cells(0).Value, _
                           DataGridView2.Rows(i).Cells(5).Value)
                End If

                PlotSurface2D1.Add(C)
            Next
        End If

        ' Buildings are added after the properties here, the reverse of the building-tab method.
        If DisplayBuildingDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                C = BuildingOutlinePlot(Color.Black, DataGridView1.Rows(i).Cells(2).Value, _
                               DataGridView1.Rows(i).Cells(1).Value, _
                               DataGridView1.Rows(i).Cells(3).Value, _
                               DataGridView1.Rows(i).Cells(4).Value, _
                               DataGridView1.Rows(i).Cells(0).Value, _
                               DataGridView1.Rows(i).Cells(5).Value, _
                               DataGridView1.Rows(i).Cells(6).Value)
                PlotSurface2D1.Add(C)
            Next
        End If

        Dim mk As New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim lp As New NPlot.PointPlot(mk)
        Dim x As New ArrayList
        Dim y As New ArrayList
        x.Clear()
        y.Clear()
        x.Add(minX - 10 * Zi)
        y.Add(minY - 10 * Zi)
        x.Add(maxX + 10 * Zi)
        y.Add(maxY + 10 * Zi)
        lp.AbscissaData = x
        lp.DataSource = y
        PlotSurface2D1.Add(lp)

        If ShowFacilityOriginToolStripMenuItem.Checked Then
            Dim mk1 As New NPlot.Marker(NPlot.Marker.MarkerType.Cross2, 6, New Pen(Color.Green, 2))
            Dim lp1 As New NPlot.PointPlot(mk1)
            Dim x1 As New ArrayList
            Dim y1 As New ArrayList
            Dim l1 As New ArrayList
            x1.Clear()
            y1.Clear()
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                Dim EastRLine As Single = 0
                Dim NorthRLine As Single = 0
                EastRLine = EastRLine + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                NorthRLine = NorthRLine + Val(FDEFacDataEntry.TextBox9.Text) * 1000
                x1.Add(EastRLine)
                y1.Add(NorthRLine)
                l1.Add("Facility Origin")
            Else
                x1.Add(0)
                y1.Add(0)
                l1.Add("Facility Origin")
            End If

            lp1.AbscissaData = x1
            lp1.DataSource = y1
            PlotSurface2D1.Add(lp1)

            If ShowLabelsToolStripMenuItem.Checked Then
                Dim lbp As New NPlot.LabelPointPlot
                lbp.AbscissaData = x1
                lbp.DataSource = y1
                lbp.TextData = l1
                lbp.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
                lbp.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)
                PlotSurface2D1.Add(lbp)
            End If
        End If


        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.Label = "East (m)"
            PlotSurface2D1.YAxis1.Label = "North (m)"
            ToolStripStatusLabel2.Text = "E:"
            ToolStripStatusLabel3.Text = "N:"
        Else
            PlotSurface2D1.XAxis1.Label = "X (m)"
            PlotSurface2D1.YAxis1.Label = "Y (m)"
            ToolStripStatusLabel2.Text = "X:"
            ToolStripStatusLabel3.Text = "Y:"
        End If

        PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.NumberFormat = "{000000}"
            PlotSurface2D1.YAxis1.NumberFormat = "{0000000}"
            PlotSurface2D1.ShowCoordinates = False
        Else
            PlotSurface2D1.ShowCoordinates = True
        End If

        PlotSurface2D1.Refresh()
    End Sub

    ''' <summary>
    ''' Building-tab version: the building at grid row d is red, the other buildings blue and every
    ''' property black. For example, with three buildings and d = 1, rows 0 and 2 are blue and row 1
    ''' is red.
    ''' </summary>
    Sub LoadPlotBuildingsPrimary(ByVal d As Integer)
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            XLabel.Text = Val(FDEFacDataEntry.TextBox8.Text) * 1000
            YLabel.Text = Val(FDEFacDataEntry.TextBox9.Text) * 1000
        Else
            XLabel.Text = 0
            YLabel.Text = 0
        End If

        PlotSurface2D1.Clear()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.Title = "UTM WGS84"
        Else
            PlotSurface2D1.Title = "Relative Coordinates"
        End If
        PlotSurface2D1.BackColor = Nothing
        minX = 0
        minY = 0
        maxX = 0
        maxY = 0
        Dim Gr As NPlot.Grid = New NPlot.Grid
        Gr.VerticalGridType = NPlot.Grid.GridType.Coarse
        Gr.HorizontalGridType = NPlot.Grid.GridType.Coarse
        PlotSurface2D1.Add(Gr)

        If DisplayBuildingDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i = d Then
                    C = BuildingOutlinePlot(Color.Red, DataGridView1.Rows(i).Cells(2).Value, _
                           DataGridView1.Rows(i).Cells(1).Value, _
                           DataGridView1.Rows(i).Cells(3).Value, _
                           DataGridView1.Rows(i).Cells(4).Value, _
                           DataGridView1.Rows(i).Cells(0).Value, _
                           DataGridView1.Rows(i).Cells(5).Value, _
                           DataGridView1.Rows(i).Cells(6).Value)
                Else
                    C = BuildingOutlinePlot(Color.Blue, DataGridView1.Rows(i).Cells(2).Value, _
                           DataGridView1.Rows(i).Cells(1).Value, _
                           DataGridView1.Rows(i).Cells(3).Value, _
                           DataGridView1.Rows(i).Cells(4).Value, _
                           DataGridView1.Rows(i).Cells(0).Value, _
                           DataGridView1.Rows(i).Cells(5).Value, _
                           DataGridView1.Rows(i).Cells(6).Value)
                End If

                PlotSurface2D1.Add(C)
            Next
        End If

        If DisplayPropertyDataToolStripMenuItem.Checked Then
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                C = PropertyOutlinePlot(Color.Black, DataGridView2.Rows(i).Cells(2).Value, _
                       DataGridView2.Rows(i).Cells(1).Value, _
                       DataGridView2.Rows(i).Cells(3).Value, _
                       DataGridView2.Rows(i).Cells(4).Value, _
                       DataGridView2.Rows(i).Cells(0).Value, _
                       DataGridView2.Rows(i).Cells(5).Value)
                PlotSurface2D1.Add(C)
            Next
        End If


        Dim mk As New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim lp As New NPlot.PointPlot(mk)
        Dim x As New ArrayList
        Dim y As New ArrayList
        x.Clear()
        y.Clear()
        x.Add(minX - 10 * Zi)
        y.Add(minY - 10 * Zi)
        x.Add(maxX + 10 * Zi)
        y.Add(maxY + 10 * Zi)
        lp.AbscissaData = x
        lp.DataSource = y
        PlotSurface2D1.Add(lp)

        If ShowFacilityOriginToolStripMenuItem.Checked Then
            Dim mk1 As New NPlot.Marker(NPlot.Marker.MarkerType.Cross2, 6, New Pen(Color.Green, 2))
            Dim lp1 As New NPlot.PointPlot(mk1)
            Dim x1 As New ArrayList
            Dim y1 As New ArrayList
            Dim l1 As New ArrayList
            x1.Clear()
            y1.Clear()
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                Dim EastRLine As Single = 0
                Dim NorthRLine As Single = 0
                EastRLine = EastRLine + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                NorthRLine = NorthRLine + Val(FDEFacDataEntry.TextBox9.Text) * 1000
                x1.Add(EastRLine)
                y1.Add(NorthRLine)
                l1.Add("Facility Origin")
            Else
                x1.Add(0)
                y1.Add(0)
                l1.Add("Facility Origin")
            End If

            lp1.AbscissaData = x1
            lp1.DataSource = y1
            PlotSurface2D1.Add(lp1)

            If ShowLabelsToolStripMenuItem.Checked Then
                Dim lbp As New NPlot.LabelPointPlot
                lbp.AbscissaData = x1
                lbp.DataSource = y1
                lbp.TextData = l1
                lbp.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
                lbp.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)
                PlotSurface2D1.Add(lbp)
            End If
        End If


        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.Label = "East (m)"
            PlotSurface2D1.YAxis1.Label = "North (m)"
            ToolStripStatusLabel2.Text = "E:"
            ToolStripStatusLabel3.Text = "N:"
        Else
            PlotSurface2D1.XAxis1.Label = "X (m)"
            PlotSurface2D1.YAxis1.Label = "Y (m)"
            ToolStripStatusLabel2.Text = "X:"
            ToolStripStatusLabel3.Text = "Y:"
        End If

        PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            PlotSurface2D1.XAxis1.NumberFormat = "{000000}"
            PlotSurface2D1.YAxis1.NumberFormat = "{0000000}"
            PlotSurface2D1.ShowCoordinates = False
        Else
            PlotSurface2D1.ShowCoordinates = True
        End If

        PlotSurface2D1.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the closed outline of one building tier as a line plot. Vertices come from BLDGPNTS
    ''' for the full key in PLOTORDER order, and rows missing UTME or UTMN are skipped. The first
    ''' kept vertex is appended again at the end, so the line returns to its start.
    ''' </summary>
    Public Function BuildingOutlinePlot(ByVal PColor As Color, ByVal FACID As String, ByVal CO As String, ByVal AB As String,
   ByVal DIS As String, ByVal Year As String, ByVal ID As String, ByVal TIER As String) As NPlot.LinePlot
        Dim L As NPlot.LinePlot
        Dim d As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand
        Dim g As OleDb.OleDbConnection
        Dim SQL As String = ""
        Dim First As Boolean = True
        Dim EastR As Single
        Dim NorthR As Single

        ' Each call opens its own connection, so one draw issues one query per outline.
        g = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        cmd = New OleDb.OleDbCommand

        SQL = "SELECT * FROM BLDGPNTS WHERE FACID=? AND " & _
          "CO=? AND " & _
          "AB=? AND " & _
          "DIS=? AND " & _
          "YEAR=? AND " & _
          "ID=? AND " & _
          "TIER=? ORDER BY PLOTORDER"

        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("FACID", FACID)
        cmd.Parameters.AddWithValue("CO", CO)
        cmd.Parameters.AddWithValue("AB", AB)
        cmd.Parameters.AddWithValue("DIS", DIS)
        cmd.Parameters.AddWithValue("YEAR", Year)
        cmd.Parameters.AddWithValue("ID", ID)
        cmd.Parameters.AddWithValue("TIER", TIER)
        cmd.Connection = g
        cmd.Connection.Open()
        d = cmd.ExecuteReader

        L = New NPlot.LinePlot
        Dim EastArrayList As New ArrayList
        Dim NorthArrayList As New ArrayList
        EastArrayList.Clear()
        NorthArrayList.Clear()

        Do While d.Read
            ' A row with either coordinate null is skipped entirely. It adds no vertex, does not
            ' move the bounds and cannot become the closing vertex.
            If IsDBNull(d("UTME")) Or IsDBNull(d("UTMN")) Then
                Continue Do
            End If
            ' Val turns the text form of the stored value into a number, giving 0 when the text
            ' does not start with a digit.
            Dim EastCoord As Single = Val(d("UTME").ToString)
            Dim NorthCoord As Single = Val(d("UTMN").ToString)

            ' The first kept vertex is stored before the UTM shift. The shift is applied to it
            ' once after the loop, so the closing vertex equals the first one in both display
            ' modes.
            If First = True Then
                EastR = EastCoord
                NorthR = NorthCoord
            End If

            ' In UTM mode every vertex is shifted by the facility origin scaled by 1000. For
            ' example, relative (12, -5) with origin 500.1, 4100.2 becomes (500112, 4100195).
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                EastCoord = EastCoord + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                NorthCoord = NorthCoord + Val(FDEFacDataEntry.TextBox9.Text) * 1000
            End If

            EastArrayList.Add(EastCoord)
            NorthArrayList.Add(NorthCoord)

            ' The bounds use 0 to mean unset, so the first vertex of a draw replaces every 0
            ' bound. For example, after the reset, a first vertex at x = 5 sets both minX and maxX
            ' to 5, and a later x = -2 lowers minX to -2. A bound that reaches exactly 0 from real
            ' data is likewise replaced by the next vertex.
            If minX > EastCoord Then
                minX = EastCoord
            ElseIf minX = 0 Then
                minX = EastCoord
            End If

            If minY > NorthCoord Then
                minY = NorthCoord
            ElseIf minY = 0 Then
                minY = NorthCoord
            End If

            If maxX < EastCoord Then
                maxX = EastCoord
            ElseIf maxX = 0 Then
                maxX = EastCoord
            End If

            If maxY < NorthCoord Then
                maxY = NorthCoord
            ElseIf maxY = 0 Then
                maxY = NorthCoord
            End If

            First = False
        Loop
        ' The reader is closed before its connection, and the vertex lists are complete at this
        ' point.
        d.Close()
        g.Close()

        ' If no row had both coordinates, EastR and NorthR are still 0. The plot then holds a
        ' single point at the origin of the current frame: relative (0, 0), or the scaled facility
        ' origin in UTM mode.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            EastR = EastR + Val(FDEFacDataEntry.TextBox8.Text) * 1000
            NorthR = NorthR + Val(FDEFacDataEntry.TextBox9.Text) * 1000
        End If

        EastArrayList.Add(EastR)
        NorthArrayList.Add(NorthR)

        ' AbscissaData supplies the x values and DataSource the y values, paired by list index.
        L.AbscissaData = EastArrayList
        L.DataSource = NorthArrayList
        L.Color = PColor

        'Returning the object to be added to the plot surface.
NextPoint:
        Return L
    End Function

    ''' <summary>
    ''' Same as BuildingOutlinePlot for one property boundary from PROPPNTS, keyed without TIER.
    ''' </summary>
    Public Function PropertyOutlinePlot(ByVal PColor As Color, ByVal FACID As String, ByVal CO As String, ByVal AB As String,
    ByVal DIS As String, ByVal Year As String, ByVal ID As String) As NPlot.LinePlot
        Dim L As NPlot.LinePlot
        Dim d As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand
        Dim g As OleDb.OleDbConnection
        Dim SQL As String = ""
        Dim First As Boolean = True
        Dim EastR As Single
        Dim NorthR As Single

        g = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        cmd = New OleDb.OleDbCommand

        ' Same key as the building query minus TIER, so every PROPPNTS row of the property ID
        ' forms one outline.
        SQL = "SELECT * FROM PROPPNTS WHERE FACID=? AND " & _
          "CO=? AND " & _
          "AB=? AND " & _
          "DIS=? AND " & _
          "YEAR=? AND " & _
          "ID=? ORDER BY PLOTORDER"

        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("FACID", FACID)
        cmd.Parameters.AddWithValue("CO", CO)
        cmd.Parameters.AddWithValue("AB", AB)
        cmd.Parameters.AddWithValue("DIS", DIS)
        cmd.Parameters.AddWithValue("YEAR", Year)
        cmd.Parameters.AddWithValue("ID", ID)
        cmd.Connection = g
        cmd.Connection.Open()
        d = cmd.ExecuteReader

        L = New NPlot.LinePlot
        Dim EastArrayList As New ArrayList
        Dim NorthArrayList As New ArrayList
        EastArrayList.Clear()
        NorthArrayList.Clear()

        Do While d.Read
            If IsDBNull(d("UTME")) Or IsDBNull(d("UTMN")) Then
                Continue Do
            End If
            Dim EastCoord As Single = Val(d("UTME").ToString)
            Dim NorthCoord As Single = Val(d("UTMN").ToString)

            If First = True Then
                EastR = EastCoord
                NorthR = NorthCoord
            End If

            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
                EastCoord = EastCoord + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                NorthCoord = NorthCoord + Val(FDEFacDataEntry.TextBox9.Text) * 1000
            End If

            EastArrayList.Add(EastCoord)
            NorthArrayList.Add(NorthCoord)

            If minX > EastCoord Then
                minX = EastCoord
            ElseIf minX = 0 Then
                minX = EastCoord
            End If

            If minY > NorthCoord Then
                minY = NorthCoord
            ElseIf minY = 0 Then
                minY = NorthCoord
            End If

            If maxX < EastCoord Then
                maxX = EastCoord
            ElseIf maxX = 0 Then
                maxX = EastCoord
            End If

            If maxY < NorthCoord Then
                maxY = NorthCoord
            ElseIf maxY = 0 Then
                maxY = NorthCoord
            End If

            First = False
        Loop
        d.Close()
        g.Close()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked Then
            EastR = EastR + Val(FDEFacDataEntry.TextBox8.Text) * 1000
            NorthR = NorthR + Val(FDEFacDataEntry.TextBox9.Text) * 1000
        End If

        EastArrayList.Add(EastR)
        NorthArrayList.Add(NorthR)

        L.AbscissaData = EastArrayList
        L.DataSource = NorthArrayList
        L.Color = PColor

        'Returning the object to be added to the plot surface.
NextPoint:
        Return L
    End Function

    ''' <summary>
    ''' Builds a circle marker for one release point. X and Y are given in the units of the origin
    ''' text boxes and are converted to the chart frame: relative mode subtracts the origin before
    ''' scaling, and UTM mode only scales. For example, X = 500.25 with origin 500.0 gives 250 in
    ''' relative mode and 500250 in UTM mode.
    ''' </summary>
    Public Function ReleasePointPlot(ByVal PColor As Color, ByVal X As Single, ByVal Y As Single,
    ByVal Name As String, ByVal SrcType As String) As NPlot.PointPlot

        Dim P As NPlot.PointPlot
        Dim M As NPlot.Marker
        M = New NPlot.Marker(NPlot.Marker.MarkerType.Circle, 6, New Pen(PColor, 2))
        P = New NPlot.PointPlot(M)

        Dim XA As New ArrayList
        Dim YA As New ArrayList
        Dim NA As New ArrayList
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = False Then
            X = (X - Val(FDEFacDataEntry.TextBox8.Text)) * 1000
            Y = (Y - Val(FDEFacDataEntry.TextBox9.Text)) * 1000
        Else
            X = X * 1000
            Y = Y * 1000
        End If
        XA.Add(X)
        YA.Add(Y)
        NA.Add(Name & " (" & SrcType & ")")

        P.AbscissaData = XA
        P.DataSource = YA

        ' With labels on, the label plot is added to the chart directly here as a side effect,
        ' reading "Name (SrcType)". The marker itself is returned for the caller to add.
        If ShowLabelsToolStripMenuItem.Checked Then
            Dim LBP As New NPlot.LabelPointPlot
            LBP.AbscissaData = XA
            LBP.DataSource = YA
            LBP.TextData = NA
            LBP.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
            LBP.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)
            PlotSurface2D1.Add(LBP)
        End If

        Return P
    End Function

    Public Sub DebugBLDGPNTSColumns(ByVal dt As DataTable)
        Dim SQL As String = ""
        For i As Integer = 0 To dt.Columns.Count - 1
            SQL = SQL & _
            dt.Columns(i).ColumnName.ToUpper & ", "
        Next
    End Sub

    ''' <summary>
    ''' Starts the redraw worker for the newly selected tab and shows only that tab's record menu:
    ''' the building menu on tab 0, the property menu on tab 1, and neither on any other tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                BackgroundWorker1.RunWorkerAsync()
                BuildingDataToolStripMenuItem.Visible = True
                PropertyDataToolStripMenuItem.Visible = False
            Case 1
                BackgroundWorker2.RunWorkerAsync()
                BuildingDataToolStripMenuItem.Visible = False
                PropertyDataToolStripMenuItem.Visible = True
            Case Else
                BackgroundWorker3.RunWorkerAsync()
                BuildingDataToolStripMenuItem.Visible = False
                PropertyDataToolStripMenuItem.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Opens fdeBuildingPropertySub modally for the active tab. Reading CurrentRow.Index first
    ''' needs a current row in that tab's grid, because CurrentRow is Nothing when the grid has
    ''' none.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim CurrentCellID As Integer
        Dim pnl As New fdeBuildingPropertySub
        Select Case TabControl1.SelectedIndex
            Case 0
                CurrentCellID = DataGridView1.CurrentRow.Index
                pnl.ShowDialog()
            Case 1
                CurrentCellID = DataGridView2.CurrentRow.Index
                pnl.ShowDialog()
        End Select
    End Sub

    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) _
        Handles DataGridView1.RowsAdded
    End Sub

    ''' <summary>
    ''' Redraws with the newly selected building highlighted, unless the selection was emptied,
    ''' redraws are switched off through Ch, or the form is still loading.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) _
        Handles DataGridView1.SelectionChanged
        Dim CurrentCellID As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If Ch = False Then Exit Sub
        If FirstLoad = True Then Exit Sub
        CurrentCellID = DataGridView1.CurrentRow.Index
        LoadPlotBuildingsPrimary(CurrentCellID)
    End Sub

    ''' <summary>
    ''' Identical to DataGridView1_DoubleClick; either grid opens the same dialog based on the
    ''' active tab.
    ''' </summary>
    Private Sub DataGridView2_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView2.DoubleClick
        Dim CurrentCellID As Integer
        Dim pnl As New fdeBuildingPropertySub
        Select Case TabControl1.SelectedIndex
            Case 0
                CurrentCellID = DataGridView1.CurrentRow.Index
                pnl.ShowDialog()
            Case 1
                CurrentCellID = DataGridView2.CurrentRow.Index
                pnl.ShowDialog()
        End Select
    End Sub

    Private Sub DataGridView2_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) _
    Handles DataGridView2.RowsAdded
    End Sub

    ''' <summary>
    ''' Property-grid counterpart of DataGridView1_SelectionChanged, highlighting the selected
    ''' property.
    ''' </summary>
    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) _
    Handles DataGridView2.SelectionChanged
        Dim CurrentCellID As Integer
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        If Ch = False Then Exit Sub
        If FirstLoad = True Then Exit Sub
        CurrentCellID = DataGridView2.CurrentRow.Index
        LoadPlotPropertyPrimary(CurrentCellID)
    End Sub

    ''' <summary>
    ''' Switches the chart to axis-drag zooming. All four managed interactions are detached first,
    ''' so only the axis drag remains attached.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        PlotSurface2D1.RemoveInteraction(panXInteraction)
        PlotSurface2D1.RemoveInteraction(panYInteraction)
        PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        PlotSurface2D1.RemoveInteraction(zoomInteraction)

        PlotSurface2D1.AddInteraction(axisZoomInteraction)
    End Sub

    ''' <summary>
    ''' Switches to rubber-band zoom by detaching the pan and axis-drag interactions and attaching
    ''' the selection box.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        PlotSurface2D1.RemoveInteraction(panXInteraction)
        PlotSurface2D1.RemoveInteraction(panYInteraction)
        PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        PlotSurface2D1.AddInteraction(zoomInteraction)
    End Sub

    ''' <summary>
    ''' Switches to panning by attaching the horizontal and vertical drags and detaching both zoom
    ''' interactions.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        PlotSurface2D1.AddInteraction(panXInteraction)
        PlotSurface2D1.AddInteraction(panYInteraction)
        PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        PlotSurface2D1.RemoveInteraction(zoomInteraction)
    End Sub

    ''' <summary>
    ''' Resets the margin to 10 m and redraws the active tab. The IsBusy check drops the request
    ''' while that tab's worker is still running.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Zi = 1
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Grows the margin by half (see Zi for the rounded sequence) and redraws, which zooms the view
    ''' out around the outlines.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Zi = Zi * 1.5
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' The check state is flipped by hand and then read by the plot methods during the redraw
    ''' below, so the new state applies immediately. The display toggles that follow work the same
    ''' way.
    ''' </summary>
    Private Sub ShowCoordinatesInUTMWGS84ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCoordinatesInUTMWGS84ToolStripMenuItem.Click
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = False
        Else
            ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True
        End If

        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Toggles whether building outlines are drawn on the chart and included in the KML export,
    ''' then redraws the active tab.
    ''' </summary>
    Private Sub DisplayBuildingDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayBuildingDataToolStripMenuItem.Click
        If DisplayBuildingDataToolStripMenuItem.Checked = True Then
            DisplayBuildingDataToolStripMenuItem.Checked = False
        Else
            DisplayBuildingDataToolStripMenuItem.Checked = True
        End If

        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Toggles the origin marker on the chart and the Facility folder in the KML export.
    ''' </summary>
    Private Sub ShowFacilityOriginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFacilityOriginToolStripMenuItem.Click
        If ShowFacilityOriginToolStripMenuItem.Checked = True Then
            ShowFacilityOriginToolStripMenuItem.Checked = False
        Else
            ShowFacilityOriginToolStripMenuItem.Checked = True
        End If
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Toggles whether property outlines are drawn and exported.
    ''' </summary>
    Private Sub DisplayPropertyDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayPropertyDataToolStripMenuItem.Click
        If DisplayPropertyDataToolStripMenuItem.Checked = True Then
            DisplayPropertyDataToolStripMenuItem.Checked = False
        Else
            DisplayPropertyDataToolStripMenuItem.Checked = True
        End If
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Toggles the release-data item and redraws the active tab.
    ''' </summary>
    Private Sub DisplayReleaseDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayReleaseDataToolStripMenuItem.Click
        If DisplayReleaseDataToolStripMenuItem.Checked = True Then
            DisplayReleaseDataToolStripMenuItem.Checked = False
        Else
            DisplayReleaseDataToolStripMenuItem.Checked = True
        End If
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Toggles labels for the origin marker and release points.
    ''' </summary>
    Private Sub ShowLabelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLabelsToolStripMenuItem.Click
        If ShowLabelsToolStripMenuItem.Checked = True Then
            ShowLabelsToolStripMenuItem.Checked = False
        Else
            ShowLabelsToolStripMenuItem.Checked = True
        End If
        Select Case TabControl1.SelectedIndex
            Case 0
                If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
            Case 1
                If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
            Case Else
                If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End Select
    End Sub

    ''' <summary>
    ''' Print(True) sends the chart to printing with a preview first.
    ''' </summary>
    Private Sub PrintChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintChartToolStripMenuItem.Click
        PlotSurface2D1.Print(True)
    End Sub

    ''' <summary>
    ''' Adds a release under an ID the user types. An empty answer, which is also what Cancel
    ''' returns, adds nothing. A duplicate key stops before anything changes. Otherwise the new row
    ''' is filled, saved at once and made current. The release dialog opens in every case except the
    ''' duplicate.
    ''' </summary>
    Private Sub AddRecordToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Focus()
        Dim newid As String = InputBox("Enter a unique ID for the new record", "Add New Release")
        If Not newid = "" Then
            If fdeAddFormPanels.CheckIfReleaseExists(newid, FacDataEntry.FACID, _
            FacDataEntry.CO, FacDataEntry.AB, FacDataEntry.DIS, FacDataEntry.YEAR) Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
                Exit Sub
            End If
            ' Release rows use their own column layout: 0 CO, 1 FACID, 2 AB, 3 DIS, 4 ID, 5 YEAR,
            ' 6 the text New Release, 13 GEOID, and 14 GEOID followed by the ID. For example,
            ' GEOID G1 with ID S3 gives G1S3.
            Dim rv As DataRowView = SourceRELEASE.AddNew
            rv.Item(0) = FacDataEntry.CO
            rv.Item(1) = FacDataEntry.FACID
            rv.Item(2) = FacDataEntry.AB
            rv.Item(3) = FacDataEntry.DIS
            rv.Item(4) = newid
            rv.Item(5) = FacDataEntry.YEAR
            rv.Item(6) = "New Release"
            rv.Item(13) = FacDataEntry.GEOID
            rv.Item(14) = FacDataEntry.GEOID & newid
            ' SaveRELEASEData stamps the new row, which is in the Added state, before writing it.
            ' MoveLast then moves to the last position, where AddNew placed the row.
            SaveRELEASEData()
            SourceRELEASE.MoveLast()
        End If
        Dim pnl As New fdeReleaseSub
        pnl.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens fdeNewBldgRecord modally.
    ''' </summary>
    Private Sub AddRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRecordToolStripMenuItem.Click
        Me.Focus()
        Dim frm As New fdeNewBldgRecord
        frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Opens fdeNewProperty modally.
    ''' </summary>
    Private Sub AddRecordToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRecordToolStripMenuItem1.Click
        Me.Focus()
        Dim frm As New fdeNewProperty
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Removes the current building row and saves immediately. After a Yes, BLDGDataUNDOALL can no
    ''' longer restore it; a No changes nothing.
    ''' </summary>
    Private Sub DeleteRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordToolStripMenuItem.Click
        Me.Focus()
        If MsgBox("You are about to delete this building record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = _
            MsgBoxResult.Yes Then
            SourceBLDG.RemoveCurrent()
            SaveBLDGData()
        End If
    End Sub

    ''' <summary>
    ''' Property counterpart of the building delete, saved at once through SavePROPData.
    ''' </summary>
    Private Sub DeleteRecordToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordToolStripMenuItem1.Click
        Me.Focus()
        If MsgBox("You are about to delete this property record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = _
            MsgBoxResult.Yes Then
            SourcePROP.RemoveCurrent()
            SavePROPData()
        End If
    End Sub

    ''' <summary>
    ''' Release counterpart, saved through SaveRELEASEData, which skips deleted rows in its
    ''' conversion loop.
    ''' </summary>
    Private Sub DeleteRecordToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Focus()
        If MsgBox("You are about to delete this device record and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = _
            MsgBoxResult.Yes Then
            SourceRELEASE.RemoveCurrent()
            SaveRELEASEData()
        End If
    End Sub

    ''' <summary>
    ''' Before writing the release table, each added or modified row with its source system, datum,
    ''' zone and raw coordinates all present has its derived coordinates recomputed with GeoTrans:
    ''' UTM and Albers values in NAD27, NAD83 and WGS84, plus geodetic values. Every added or
    ''' modified row gets the modification time; unchanged and deleted rows are left alone.
    ''' </summary>
    Public Sub SaveRELEASEData()
        Dim dr As DataRow
        SourceRELEASE.EndEdit()
        Dim MODDATE As Date
        ' These outputs live outside the row loop, so each converted row overwrites the previous
        ' row's values. Every case of the Select below assigns all of them.
        Dim UTMEastNAD83 As Double = 0
        Dim UTMNorthNAD83 As Double = 0
        Dim UTMEastNAD27 As Double = 0
        Dim UTMNorthNAD27 As Double = 0
        Dim Lat As Double = 0
        Dim Lon As Double = 0
        Dim UTMZone As Integer = 0
        Dim UTMEastWGS84 As Double = 0
        Dim UTMNorthWGS84 As Double = 0
        Dim AlbersNorthWGS84 As Double = 0
        Dim AlbersEastWGS84 As Double = 0
        Dim AlbersNorthNAD83 As Double = 0
        Dim AlbersEastNAD83 As Double = 0
        Dim AlbersNorthNAD27 As Double = 0
        Dim AlbersEastNAD27 As Double = 0
        Dim LatNAD83 As Double = 0
        Dim LonNAD83 As Double = 0
        Dim LatNAD27 As Double = 0
        Dim LonNAD27 As Double = 0
        Dim LatWGS84 As Double = 0
        Dim LonWGS84 As Double = 0
        Dim SourceDatum As String
        Dim SourceCoordinateSystem As String
        Dim SourceZone As Integer
        Dim SourceUTMZone As Integer
        Dim LL As Boolean = False
        ' One timestamp is taken for the whole save, so every row written in this call gets the
        ' same value in column 41.
        MODDATE = Date.Now
        For Each dr In DtRELEASE.Rows
            If dr.RowState = DataRowState.Added Or dr.RowState = DataRowState.Modified Then
                ' Columns 15 (coordinate system), 16 (datum), 21 (zone), 18 and 19 (raw
                ' coordinates) must all be non-null. Otherwise only column 41 is set and the
                ' stored derived columns keep their earlier values.
                If Not IsDBNull(dr.Item(15)) And Not IsDBNull(dr.Item(16)) And Not IsDBNull(dr.Item(21)) And Not IsDBNull(dr.Item(18)) And Not IsDBNull(dr.Item(19)) Then
                    'This row has source datum and coordinate system
                    GeoTrans.GeoInitialize()
                    ' Column 18 is read into Lon and column 19 into Lat. In the TA and UTM cases
                    ' these hold Albers or UTM easting and northing rather than angles.
                    SourceCoordinateSystem = CStr(dr.Item(15))
                    SourceDatum = CStr(dr.Item(16))
                    SourceZone = CInt(dr.Item(21))
                    'This is raw input data
                    Lon = CDbl(dr.Item(18))
                    Lat = CDbl(dr.Item(19))
                    ' Codes are DD for geodetic input, TA for Albers, and U10 or U11 for UTM zone
                    ' 10 or 11. Any other code matches no case, and the row is written with the
                    ' values left by the previous converted row, or zeros for the first.
                    Select Case SourceCoordinateSystem
                        ' LL is False as declared above, so SourceZone becomes 0 here. With LL
                        ' True, a longitude above -120 would select zone 10 and any other value
                        ' zone 11.
                        Case "DD"
                            'Start in geodetic
                            If LL Then
                                If Lon > -120 Then
                                    SourceZone = 10
                                Else
                                    SourceZone = 11
                                End If
                            Else
                                SourceZone = 0
                            End If
                            ' Each conversion follows the SetDatumInputOutput call naming its
                            ' output datum, so a conversion and its datum call must be moved
                            ' together. UTM results are divided by 1000 so they are stored in the
                            ' same thousand-metre units as the raw UTM input.
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertGeodeticToUTM(Lat, Lon, SourceZone, UTMEastNAD83, UTMNorthNAD83, UTMZone)
                            UTMEastNAD83 = UTMEastNAD83 / 1000
                            UTMNorthNAD83 = UTMNorthNAD83 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertGeodeticToUTM(Lat, Lon, SourceZone, UTMEastNAD27, UTMNorthNAD27, UTMZone)
                            UTMEastNAD27 = UTMEastNAD27 / 1000
                            UTMNorthNAD27 = UTMNorthNAD27 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertGeodeticToUTM(Lat, Lon, SourceZone, UTMEastWGS84, UTMNorthWGS84, UTMZone)
                            UTMEastWGS84 = UTMEastWGS84 / 1000
                            UTMNorthWGS84 = UTMNorthWGS84 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertGeodeticToAlbers(Lat, Lon, AlbersEastNAD83, AlbersNorthNAD83)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertGeodeticToAlbers(Lat, Lon, AlbersEastNAD27, AlbersNorthNAD27)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertGeodeticToAlbers(Lat, Lon, AlbersEastWGS84, AlbersNorthWGS84)
                            If SourceDatum = "NAD83" Then
                                LonNAD83 = Lat
                                LatNAD83 = Lon
                            Else
                                'UTM Zones can be cross-datum, so need to convert to/from geodetic
                                GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                                GeoTrans.ConvertGeodeticToGeodetic(Lat, Lon, LonNAD83, LatNAD83)
                            End If
                            If SourceDatum = "NAD27" Then
                                LonNAD27 = Lat
                                LatNAD27 = Lon
                            Else
                                GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                                GeoTrans.ConvertGeodeticToGeodetic(Lat, Lon, LonNAD27, LatNAD27)
                            End If
                            If SourceDatum = "WGS84" Then
                                LonWGS84 = Lat
                                LatWGS84 = Lon
                            Else
                                GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                                GeoTrans.ConvertGeodeticToGeodetic(Lat, Lon, LonWGS84, LatWGS84)
                            End If
                        ' Albers input is passed unscaled with zone 0. UTM outputs are divided by
                        ' 1000 as in the DD case. When the source datum equals the target datum,
                        ' the input values are copied instead of converted.
                        Case "TA"
                            'Start in Albers for WGS84
                            SourceZone = 0
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertAlbersToUTM(Lon, Lat, SourceZone, UTMEastNAD83, UTMNorthNAD83, UTMZone)
                            UTMEastNAD83 = UTMEastNAD83 / 1000
                            UTMNorthNAD83 = UTMNorthNAD83 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertAlbersToUTM(Lon, Lat, SourceZone, UTMEastNAD27, UTMNorthNAD27, UTMZone)
                            UTMEastNAD27 = UTMEastNAD27 / 1000
                            UTMNorthNAD27 = UTMNorthNAD27 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertAlbersToUTM(Lon, Lat, SourceZone, UTMEastWGS84, UTMNorthWGS84, UTMZone)
                            UTMEastWGS84 = UTMEastWGS84 / 1000
                            UTMNorthWGS84 = UTMNorthWGS84 / 1000
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            If SourceDatum = "NAD83" Then
                                AlbersEastNAD83 = Lon
                                AlbersNorthNAD83 = Lat
                            Else
                                GeoTrans.ConvertAlbersToAlbers(Lon, Lat, AlbersEastNAD83, AlbersNorthNAD83)
                            End If
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            If SourceDatum = "NAD27" Then
                                AlbersEastNAD27 = Lon
                                AlbersNorthNAD27 = Lat
                            Else
                                GeoTrans.ConvertAlbersToAlbers(Lon, Lat, AlbersEastNAD27, AlbersNorthNAD27)
                            End If
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            If SourceDatum = "WGS84" Then
                                AlbersEastWGS84 = Lon
                                AlbersNorthWGS84 = Lat
                            Else
                                GeoTrans.ConvertAlbersToAlbers(Lon, Lat, AlbersEastWGS84, AlbersNorthWGS84)
                            End If
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertAlbersToGeodetic(Lon, Lat, LonNAD83, LatNAD83)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertAlbersToGeodetic(Lon, Lat, LonNAD27, LatNAD27)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertAlbersToGeodetic(Lon, Lat, LonWGS84, LatWGS84)
                        ' UTM input is in thousands of metres: it is multiplied by 1000 for every
                        ' GeoTrans call and the results are divided by 1000, while same-datum
                        ' copies keep the raw values. For example, an easting of 435.5 is passed
                        ' as 435500.
                        Case "U10", "U11"
                            'Start in UTM
                            If SourceCoordinateSystem = "U10" Then
                                SourceUTMZone = 10
                            Else
                                SourceUTMZone = 11
                            End If
                            If LL Then
                                If SourceUTMZone = 10 Then
                                    SourceZone = 11
                                Else
                                    SourceZone = 10
                                End If
                            Else
                                SourceZone = SourceUTMZone
                            End If
                            ' With LL False, a source already in the target datum is copied
                            ' straight into that datum's outputs, with UTMZone taken from the
                            ' code. Any other datum is converted with UTMZone set to SourceZone,
                            ' which equals SourceUTMZone here.
                            If SourceDatum = "NAD83" And LL = False Then
                                'If there are no zone issues
                                UTMEastNAD83 = Lon
                                UTMNorthNAD83 = Lat
                                UTMZone = SourceUTMZone
                            Else
                                'There are zone issues and UTMZone <> SourceZone
                                UTMZone = SourceZone
                                GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                                GeoTrans.ConvertUTMToUTM(Lon * 1000, Lat * 1000, SourceUTMZone, UTMEastNAD83, UTMNorthNAD83, UTMZone)
                                UTMEastNAD83 = UTMEastNAD83 / 1000
                                UTMNorthNAD83 = UTMNorthNAD83 / 1000
                            End If
                            If SourceDatum = "NAD27" And LL = False Then
                                'If there are no zone issues
                                UTMEastNAD27 = Lon
                                UTMNorthNAD27 = Lat
                            Else
                                'There are zone issues and UTMZone <> SourceZone
                                UTMZone = SourceZone
                                GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                                GeoTrans.ConvertUTMToUTM(Lon * 1000, Lat * 1000, SourceUTMZone, UTMEastNAD27, UTMNorthNAD27, UTMZone)
                                UTMEastNAD27 = UTMEastNAD27 / 1000
                                UTMNorthNAD27 = UTMNorthNAD27 / 1000
                            End If
                            If SourceDatum = "WGS84" And LL = False Then
                                'If there are no zone issues
                                UTMEastWGS84 = Lon
                                UTMNorthWGS84 = Lat
                            Else
                                'There are zone issues and UTMZone <> SourceZone
                                UTMZone = SourceZone
                                GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                                GeoTrans.ConvertUTMToUTM(Lon * 1000, Lat * 1000, SourceUTMZone, UTMEastWGS84, UTMNorthWGS84, UTMZone)
                                UTMEastWGS84 = UTMEastWGS84 / 1000
                                UTMNorthWGS84 = UTMNorthWGS84 / 1000
                            End If
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertUTMToAlbers(Lon * 1000, Lat * 1000, SourceUTMZone, AlbersEastNAD83, AlbersNorthNAD83)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertUTMToAlbers(Lon * 1000, Lat * 1000, SourceUTMZone, AlbersEastNAD27, AlbersNorthNAD27)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertUTMToAlbers(Lon * 1000, Lat * 1000, SourceUTMZone, AlbersEastWGS84, AlbersNorthWGS84)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD83")
                            GeoTrans.ConvertUTMToGeodetic(Lon * 1000, Lat * 1000, SourceUTMZone, LonNAD83, LatNAD83)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "NAD27")
                            GeoTrans.ConvertUTMToGeodetic(Lon * 1000, Lat * 1000, SourceUTMZone, LonNAD27, LatNAD27)
                            GeoTrans.SetDatumInputOutput(SourceDatum, "WGS84")
                            GeoTrans.ConvertUTMToGeodetic(Lon * 1000, Lat * 1000, SourceUTMZone, LonWGS84, LatWGS84)
                    End Select
                    ' Column 21 is both read as the source zone and overwritten with UTMZone. The
                    ' other outputs go to fixed positions: 22–23 UTM NAD27, 24–25 UTM NAD83, 26
                    ' LonNAD83, 27 LatNAD83, 28–29 Albers NAD83, 41 modification time, 44
                    ' LatWGS84, 45 LonWGS84, 46–47 UTM WGS84.
                    dr.Item(21) = UTMZone
                    dr.Item(22) = UTMEastNAD27
                    dr.Item(23) = UTMNorthNAD27
                    dr.Item(24) = UTMEastNAD83
                    dr.Item(25) = UTMNorthNAD83
                    dr.Item(26) = LonNAD83
                    dr.Item(27) = LatNAD83
                    dr.Item(28) = AlbersEastNAD83
                    dr.Item(29) = AlbersNorthNAD83
                    dr.Item(41) = MODDATE
                    dr.Item(44) = LatWGS84
                    dr.Item(45) = LonWGS84
                    dr.Item(46) = UTMEastWGS84
                    dr.Item(47) = UTMNorthWGS84
                Else
                    'No source datum or coordinate system or lat/lon
                    dr.Item(41) = MODDATE
                End If
            End If
        Next
        ' The table is written the same way as the building and property saves, using the adapter
        ' built by GetRELEASETable.
        Dim cb As New OleDbCommandBuilder(DaRELEASE)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        DaRELEASE.UpdateCommand = cb.GetUpdateCommand
        DaRELEASE.DeleteCommand = cb.GetDeleteCommand
        DaRELEASE.InsertCommand = cb.GetInsertCommand
        DaRELEASE.Update(DtRELEASE)
        DtRELEASE.AcceptChanges()
        FDEFacDataEntry.SetCRecord()
    End Sub

    ''' <summary>
    ''' DoWork only marshals DrawSelectedBuilding onto the UI thread and blocks until it returns, because the drawing
    ''' reads the grids and the chart, which belong to that thread. RunWorkerAsync throws on a
    ''' worker that is still busy, so each worker runs one redraw at a time.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
    Handles BackgroundWorker1.DoWork
        Me.Invoke(New DrawBLDGSafe(AddressOf DrawSelectedBuilding))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke. It returns without drawing when the grid is empty, and
    ''' otherwise highlights the current row.
    ''' </summary>
    Sub DrawSelectedBuilding()
        If DataGridView1.RowCount = 0 Then Exit Sub
        Dim CurrentCellID As Integer
        CurrentCellID = DataGridView1.CurrentRow.Index
        LoadPlotBuildingsPrimary(CurrentCellID)
    End Sub

    ''' <summary>
    ''' Same marshalling as BackgroundWorker1, for the property tab.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
    Handles BackgroundWorker2.DoWork
        Me.Invoke(New DrawPROPSafe(AddressOf DrawSelectedProperty))
    End Sub

    ''' <summary>
    ''' Property counterpart of DrawSelectedBuilding.
    ''' </summary>
    Sub DrawSelectedProperty()
        If DataGridView2.RowCount = 0 Then Exit Sub
        Dim CurrentCellID As Integer
        CurrentCellID = DataGridView2.CurrentRow.Index
        LoadPlotPropertyPrimary(CurrentCellID)
    End Sub

    ''' <summary>
    ''' Asks for a .kml path, starting in the project folder, and writes the file only when a name
    ''' was chosen. Cancelling leaves FileName empty, so nothing is written.
    ''' </summary>
    Private Sub ExportChartToAKMLFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportChartToAKMLFileToolStripMenuItem.Click
        Dim fl As New SaveFileDialog
        fl.Filter = "Keyhole Markup Language File (*.kml)|*.kml"
        fl.Title = "Save Chart to KML file"
        fl.AddExtension = True
        fl.InitialDirectory = Path.GetDirectoryName(ProjectPath)
        fl.ShowDialog()
        If Not fl.FileName = "" Then
            CreateKMLFile(fl.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the facility, building outlines and property outlines to a KML document, following
    ''' the same display switches as the chart. Each outline is re-read from BLDGPNTS or PROPPNTS,
    ''' shifted from relative metres to UTM by the facility origin, and converted to geodetic
    ''' through GeoTrans in WGS84 with the zone from TextBox12. It is then written as a closed
    ''' LinearRing.
    ''' </summary>
    Public Sub CreateKMLFile(ByVal KMLFileName As String)
        ' StreamWriter writes UTF-8 by default, which matches the XML declaration, and it replaces
        ' any existing file at this path.
        Dim sw As StreamWriter = New StreamWriter(KMLFileName)
        sw.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        sw.WriteLine("<kml xmlns=""http://earth.google.com/kml/2.1"">")
        sw.WriteLine("  <Document>")
        sw.WriteLine("    <name>")
        sw.WriteLine("      <![CDATA[" & FacDataEntry.FNAME & "]]>")
        sw.WriteLine("    </name>")
        sw.WriteLine("    <open>1</open>")
        sw.WriteLine("    <description>" & FacDataEntry.FACID & "/" & FacDataEntry.CO & _
        "/" & FacDataEntry.AB & "/" & FacDataEntry.DIS & "</description>")
        ' Two line styles are defined: sn_ylw-pushpin for buildings and sn_ylw-pushpin0 for
        ' properties. KML colours are aabbggrr, so ffff0000 is opaque blue and ff0000ff opaque
        ' red, and fill 0 leaves the polygons hollow.
        sw.WriteLine("	<Style id=""sn_ylw-pushpin"">")
        sw.WriteLine("		<LineStyle>")
        sw.WriteLine("			<color>ffff0000</color>")
        sw.WriteLine("			<width>1.5</width>")
        sw.WriteLine("		</LineStyle>")
        sw.WriteLine("		<PolyStyle>")
        sw.WriteLine("			<color>3dff0000</color>")
        sw.WriteLine("			<fill>0</fill>")
        sw.WriteLine("		</PolyStyle>")
        sw.WriteLine("	</Style>")
        sw.WriteLine("	<Style id=""SourceIcon"">")
        sw.WriteLine("		<IconStyle>")
        sw.WriteLine("			<Icon>")
        sw.WriteLine("				<href>http://icons.example/KML/icons/Source.png</href>")
        sw.WriteLine("			</Icon>")
        sw.WriteLine("		</IconStyle>")
        sw.WriteLine("	</Style>")
        sw.WriteLine("	<Style id=""sn_ylw-pushpin0"">")
        sw.WriteLine("		<LineStyle>")
        sw.WriteLine("			<color>ff0000ff</color>")
        sw.WriteLine("			<width>1.5</width>")
        sw.WriteLine("		</LineStyle>")
        sw.WriteLine("		<PolyStyle>")
        sw.WriteLine("			<color>3dff0000</color>")
        sw.WriteLine("			<fill>0</fill>")
        sw.WriteLine("		</PolyStyle>")
        sw.WriteLine("	</Style>")

        ' The region box is built from the facility origin alone.
        sw.WriteLine("    <Region>")
        Dim ReferenceEastUTM As Single
        Dim ReferenceNorthUTM As Single
        Dim ReferenceElevation As Single
        Dim ReferenceZone As Integer
        Dim DD83lat As Double = 0
        Dim DD83lon As Double = 0
        ReferenceEastUTM = Val(FDEFacDataEntry.TextBox8.Text) * 1000
        ReferenceNorthUTM = Val(FDEFacDataEntry.TextBox9.Text) * 1000
        GeoTrans.GeoInitialize()
        GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
        ' The UTM zone is taken from TextBox12, and Val returns 0 for non-numeric text.
        GeoTrans.ConvertUTMToGeodetic(ReferenceEastUTM, ReferenceNorthUTM, Val(FDEFacDataEntry.TextBox12.Text), DD83lat, DD83lon)
        sw.WriteLine("      <LatLonAltBox>")
        sw.WriteLine("        <north>" & CStr(DD83lat) & "</north>")
        sw.WriteLine("        <south>" & CStr(DD83lat) & "</south>")
        sw.WriteLine("        <east>" & CStr(DD83lon) & "</east>")
        sw.WriteLine("        <west>" & CStr(DD83lon) & "</west>")
        sw.WriteLine("        <minAltitude>0</minAltitude>")
        sw.WriteLine("        <maxAltitude>0</maxAltitude>")
        sw.WriteLine("      </LatLonAltBox>")
        sw.WriteLine("    </Region>")
        ' The facility placemark is written at the origin in longitude, latitude, altitude order,
        ' as KML requires.
        If ShowFacilityOriginToolStripMenuItem.Checked Then
            sw.WriteLine("    <Folder>")
            sw.WriteLine("      <name>Facility</name>")
            sw.WriteLine("        <Placemark>")
            sw.WriteLine("          <name>")
            sw.WriteLine("            <![CDATA[" & FacDataEntry.FNAME & "]]>")
            sw.WriteLine("          </name>")
            sw.WriteLine("          <Point>")
            ReferenceEastUTM = Val(FDEFacDataEntry.TextBox8.Text) * 1000
            ReferenceNorthUTM = Val(FDEFacDataEntry.TextBox9.Text) * 1000
            GeoTrans.GeoInitialize()
            GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
            GeoTrans.ConvertUTMToGeodetic(ReferenceEastUTM, ReferenceNorthUTM, Val(FDEFacDataEntry.TextBox12.Text), DD83lat, DD83lon)
            sw.WriteLine("            <coordinates>" & CStr(DD83lon) & "," & CStr(DD83lat) & ",0</coordinates>")
            sw.WriteLine("          </Point>")
            sw.WriteLine("        </Placemark>")
            sw.WriteLine("    </Folder>")
        End If

        If DisplayBuildingDataToolStripMenuItem.Checked Then
            sw.WriteLine("    <Folder>")
            sw.WriteLine("      <name>Building Boundaries</name>")
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                sw.WriteLine("        <Placemark>")
                Dim NN As String = ""
                ' Cell 7 (Description) names the placemark, and a null value gives an empty name.
                ' CDATA lets the name contain <, > or & without breaking the XML.
                If IsDBNull(DataGridView1.Rows(i).Cells(7).Value) Then
                    NN = ""
                Else
                    NN = DataGridView1.Rows(i).Cells(7).Value
                End If
                sw.WriteLine("          <name>")
                sw.WriteLine("            <![CDATA[" & NN & "]]>")
                sw.WriteLine("          </name>")
                sw.WriteLine("          <description>" & "Building ID: " & DataGridView1.Rows(i).Cells(5).Value & _
                ", Tier:" & DataGridView1.Rows(i).Cells(6).Value & "</description>")
                sw.WriteLine("	        <styleUrl>#sn_ylw-pushpin</styleUrl>")
                sw.WriteLine("          <Polygon>")
                sw.WriteLine("	          <tessellate>1</tessellate>")
                sw.WriteLine("	          <outerBoundaryIs>")
                sw.WriteLine("		        <LinearRing>")
                Dim Reference83lat As Single
                Dim Reference83lon As Single
                ' Coordinates are written space-separated on a single line with Write. The closing
                ' vertex is appended after the loop, so the ring ends where it started, as a KML
                ' LinearRing requires.
                sw.Write("		          <coordinates>")
                Dim FACID As String = ""
                Dim First As Boolean = True
                Dim g As OleDb.OleDbConnection
                g = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                Dim cmd As New OleDb.OleDbCommand
                FACID = "SELECT * FROM BLDGPNTS WHERE FACID=?" & _
                  " AND CO=?" & _
                  " AND AB=?" & _
                  " AND DIS=?" & _
                  " AND YEAR=?" & _
                  " AND ID=?" & _
                  " AND TIER=?" & _
                  " ORDER BY PLOTORDER"

                cmd.CommandText = FACID
                ' Key values come from the row's hidden cells, in the same positions the chart
                ' uses.
                cmd.Parameters.AddWithValue("FACID", DataGridView1.Rows(i).Cells(2).Value)
                cmd.Parameters.AddWithValue("CO", DataGridView1.Rows(i).Cells(1).Value)
                cmd.Parameters.AddWithValue("AB", DataGridView1.Rows(i).Cells(3).Value)
                cmd.Parameters.AddWithValue("DIS", DataGridView1.Rows(i).Cells(4).Value)
                cmd.Parameters.AddWithValue("YEAR", DataGridView1.Rows(i).Cells(0).Value)
                cmd.Parameters.AddWithValue("ID", DataGridView1.Rows(i).Cells(5).Value)
                cmd.Parameters.AddWithValue("TIER", DataGridView1.Rows(i).Cells(6).Value)
                cmd.Connection = g
                cmd.Connection.Open()
                Dim rdrd As OleDb.OleDbDataReader
                rdrd = cmd.ExecuteReader
                ' The zone is parsed once per outline, and CInt rounds a fractional entry.
                ReferenceZone = CInt(Val(FDEFacDataEntry.TextBox12.Text))
                Do While rdrd.Read
                    If IsDBNull(rdrd("UTME")) Or IsDBNull(rdrd("UTMN")) Then
                        Continue Do
                    End If
                    ' Vertices get the same origin shift as the chart's UTM mode before conversion
                    ' to geodetic.
                    ReferenceEastUTM = CSng(Val(rdrd("UTME").ToString))
                    ReferenceNorthUTM = CSng(Val(rdrd("UTMN").ToString))
                    ReferenceEastUTM = ReferenceEastUTM + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                    ReferenceNorthUTM = ReferenceNorthUTM + Val(FDEFacDataEntry.TextBox9.Text) * 1000
                    ' Reference83lat and Reference83lon keep the first vertex's shifted easting
                    ' and northing for the closing vertex. If no row had coordinates, they keep
                    ' their default of 0.
                    If First Then
                        Reference83lat = ReferenceEastUTM
                        Reference83lon = ReferenceNorthUTM
                    End If
                    GeoTrans.GeoInitialize()
                    GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                    GeoTrans.ConvertUTMToGeodetic(ReferenceEastUTM, ReferenceNorthUTM, ReferenceZone, DD83lat, DD83lon)
                    sw.Write(CStr(DD83lon) & "," & CStr(DD83lat) & ",0 ")
                    First = False
                Loop
                rdrd.Close()
                g.Close()
                GeoTrans.GeoInitialize()
                GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                ' The closing vertex is converted with the same datum pair and zone as the loop,
                ' so it matches the first vertex written.
                GeoTrans.ConvertUTMToGeodetic(Reference83lat, Reference83lon, ReferenceZone, DD83lat, DD83lon)
                sw.WriteLine(CStr(DD83lon) & "," & CStr(DD83lat) & ",0 </coordinates>")
                sw.WriteLine("		        </LinearRing>")
                sw.WriteLine("	          </outerBoundaryIs>")
                sw.WriteLine("          </Polygon>")
                sw.WriteLine("        </Placemark>")
            Next
            sw.WriteLine("    </Folder>")
        End If

        If DisplayPropertyDataToolStripMenuItem.Checked Then
            sw.WriteLine("    <Folder>")
            sw.WriteLine("      <name>Property Boundaries</name>")
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                sw.WriteLine("        <Placemark>")
                Dim NN As String = ""
                ' Cell 6 (Description) names property placemarks.
                If IsDBNull(DataGridView2.Rows(i).Cells(6).Value) Then
                    NN = ""
                Else
                    NN = DataGridView2.Rows(i).Cells(6).Value
                End If
                sw.WriteLine("          <name>")
                sw.WriteLine("            <![CDATA[" & NN & "]]>")
                sw.WriteLine("          </name>")
                sw.WriteLine("          <description>" & "Property ID: " & DataGridView2.Rows(i).Cells(5).Value & _
                "</description>")
                sw.WriteLine("	        <styleUrl>#sn_ylw-pushpin0</styleUrl>")
                sw.WriteLine("          <Polygon>")
                sw.WriteLine("	          <tessellate>1</tessellate>")
                sw.WriteLine("	          <outerBoundaryIs>")
                sw.WriteLine("		        <LinearRing>")
                Dim Reference83lat As Single
                Dim Reference83lon As Single
                sw.Write("		          <coordinates>")
                Dim FACID As String = ""
                Dim First As Boolean = True
                Dim g As OleDb.OleDbConnection
                g = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
                Dim cmd As New OleDb.OleDbCommand
                FACID = "SELECT * FROM PROPPNTS WHERE FACID=?" & _
                  " AND CO=?" & _
                  " AND AB=?" & _
                  " AND DIS=?" & _
                  " AND YEAR=?" & _
                  " AND ID=?" & _
                  " ORDER BY PLOTORDER"

                cmd.CommandText = FACID
                cmd.Parameters.AddWithValue("FACID", DataGridView2.Rows(i).Cells(2).Value)
                cmd.Parameters.AddWithValue("CO", DataGridView2.Rows(i).Cells(1).Value)
                cmd.Parameters.AddWithValue("AB", DataGridView2.Rows(i).Cells(3).Value)
                cmd.Parameters.AddWithValue("DIS", DataGridView2.Rows(i).Cells(4).Value)
                cmd.Parameters.AddWithValue("YEAR", DataGridView2.Rows(i).Cells(0).Value)
                cmd.Parameters.AddWithValue("ID", DataGridView2.Rows(i).Cells(5).Value)
                cmd.Connection = g
                cmd.Connection.Open()
                Dim rdrd As OleDb.OleDbDataReader
                rdrd = cmd.ExecuteReader
                ReferenceZone = CInt(Val(FDEFacDataEntry.TextBox12.Text))
                Dim Reference83elev As Single = 0
                Do While rdrd.Read
                    If IsDBNull(rdrd("UTME")) Or IsDBNull(rdrd("UTMN")) Then
                        Continue Do
                    End If
                    ReferenceEastUTM = CSng(Val(rdrd("UTME").ToString))
                    ReferenceNorthUTM = CSng(Val(rdrd("UTMN").ToString))
                    ' Property vertices also carry ELEVATION as the third KML coordinate. A null
                    ' ELEVATION becomes an empty string and Val turns it into 0.
                    ReferenceElevation = CSng(Val(rdrd("ELEVATION").ToString))
                    ReferenceEastUTM = ReferenceEastUTM + Val(FDEFacDataEntry.TextBox8.Text) * 1000
                    ReferenceNorthUTM = ReferenceNorthUTM + Val(FDEFacDataEntry.TextBox9.Text) * 1000

                    ' The first vertex's elevation is kept with its position, so the closing
                    ' vertex repeats all three values.
                    If First Then
                        Reference83lat = ReferenceEastUTM
                        Reference83lon = ReferenceNorthUTM
                        Reference83elev = ReferenceElevation
                    End If
                    GeoTrans.GeoInitialize()
                    GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                    GeoTrans.ConvertUTMToGeodetic(ReferenceEastUTM, ReferenceNorthUTM, ReferenceZone, DD83lat, DD83lon)
                    sw.Write(CStr(DD83lon) & "," & CStr(DD83lat) & "," & CStr(ReferenceElevation) & " ")
                    First = False
                Loop
                rdrd.Close()
                g.Close()
                GeoTrans.GeoInitialize()
                GeoTrans.SetDatumInputOutput("WGS84", "WGS84")
                GeoTrans.ConvertUTMToGeodetic(Reference83lat, Reference83lon, ReferenceZone, DD83lat, DD83lon)
                sw.WriteLine(CStr(DD83lon) & "," & CStr(DD83lat) & "," & CStr(Reference83elev) & " </coordinates>")
                sw.WriteLine("		        </LinearRing>")
                sw.WriteLine("	          </outerBoundaryIs>")
                sw.WriteLine("          </Polygon>")
                sw.WriteLine("        </Placemark>")
            Next
            sw.WriteLine("    </Folder>")
        End If
        sw.WriteLine("  </Document>")
        sw.WriteLine("</kml>")
        ' Close flushes the writer, so the message appears only after the file is complete.
        sw.Close()
        MsgBox("The KML file has been written to " & KMLFileName, MsgBoxStyle.Information, "Finished")
NextBuildingPoint:
    End Sub

End Class
