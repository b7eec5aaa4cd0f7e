' Handles the building and property tabs and the emissions summary of the facility form. Two grids
' list building and property records for the current facility key, and selecting, tabbing to or
' rescaling either one redraws it on an NPlot surface through LoadPlotBuildingsPrimary or
' LoadPlotPropertyPrimary. Deletions run parameterised Jet deletes against the record table and
' its points table, then rebind, replot and refresh the tree. Edit and add menus pass the facility
' key and record IDs to modal sub-forms. The emissions summary fills a sortable list view with
' per-pollutant totals from two pollutant lookups, and an emissions grid toggles into a mode where
' only the EMS column can be edited and saved back row by row.
Imports NPlot
Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    '***********************************************************
    '************** PURPOSE OF PROGRAM NEW *********************
    '***********************************************************
    ' This program supports the primary emissions form.  The primary emissions are defined
    ' as the emissions connected to the primary schema.  The emissions information is
    ' stored with the schema information.  This program is a tree view style of
    ' updataing/browsing. When anyword in the node is clicked in the treeview branch the
    ' primary form information is automatically loaded.  When a branch is open that branch
    ' can be minimized by clicking on the minus sign.  Many of the options from the menu strip or context
    ' menus are present on the main toolstrip and only need be clicked once to activate. Some contol reside only
    ' in the menu strip and the context menus.  Be aware that some options relate to the most currently
    ' selected node that is not brought forward to the forefront.  For example, if you want to add a
    ' unit to a release while the focus is on the Emissions tab make sure you click on a mode other
    ' than emisisons in the treeview branch.  Otherwise the program will default to the tab that the
    ' focus is on.  In this case the emissions tab would not give you the option of adding a unit.
    ' Also note the butons on the toolstrip which are disabled at times and enabled at other times.
    ' Again, this depends on the location of focus either in the tree branch or the tab controls.
    ' In the process schema there is a separate return key that must be clicked when editing
    ' a piece of data while the focus is in the data grid view.
    '
    ' THE DOMAIN
    ' Facility Data
    '   Facility ID, Company, AB, Dis, Year,
    ' Subtype Device
    ' Stack Info
    '   ID, Tier, Schema info, STKT, Dimentions and location
    ' Fugitive Info
    '   ID, Tier, Schema info, HGHT, XLength, Bearing, Dimentions, and Locaiton
    ' Volume
    '   ID, Tier, Schema info, Dimentions
    ' Area
    '   ID, Tier, Schema info, Dimentions
    '***********************************************************
    '************* INSTANCE VARIABLES **************************
    '***********************************************************
    Dim NewRecord As Boolean = False
    Dim bldgflag As Boolean = False
    Dim DtFAC As New DataTable
    Dim FLoad As Boolean = True
    ''' <summary>
    ''' Each name in a multi-name Dim with As New gets its own DataTable instance, so these tables
    ''' share no rows. DtEms is the table SaveToolStripMenuItem_Click scans for modified emission
    ''' rows.
    ''' </summary>
    Dim DtRELEASE1, DtDEVICE, DtPROCESS, DtEms, DtSUP, DtBLDG, DtPROP As New DataTable
    ''' <summary>
    ''' Public gate checked by both grid SelectionChanged handlers; while it is False, selection
    ''' changes do not replot.
    ''' </summary>
    Public Ch As Boolean = True
    '***********************************************************
    '************* BLDG PROPERTY GRAPHOCS ****************************
    '***********************************************************
    Dim minX As Single = 0
    Dim minY As Single = 0
    Dim maxX As Single = 0
    Dim maxY As Single = 0
    ' False until the first plotted point of a drawing has set the four bounds.
    Dim BoundsSet As Boolean = False
    ''' <summary>
    ''' Integer factor starting at 1. Button14 multiplies it by 1.5 and Button16 resets it to 1, and
    ''' each then replots the current row. The product is stored back into an Int32, so it is
    ''' rounded half to even: repeated clicks give 2, 3, 4, 6, 9, 14 rather than exact powers of
    ''' 1.5.
    ''' </summary>
    Dim Zi As Int32 = 1
    ''' <summary>
    ''' The interactions are created once and held in fields, so Button15 can remove and re-add the
    ''' very same objects on PlotSurface2D1.
    ''' </summary>
    Dim panXInteraction = New NPlot.Windows.PlotSurface2D.Interactions.HorizontalDrag()
    Dim panYInteraction = New NPlot.Windows.PlotSurface2D.Interactions.VerticalDrag()
    Dim zoomInteraction = New NPlot.Windows.PlotSurface2D.Interactions.RubberBandSelection()
    Dim xGuide = New NPlot.Windows.PlotSurface2D.Interactions.HorizontalGuideline()
    Dim yGuide = New NPlot.Windows.PlotSurface2D.Interactions.VerticalGuideline()
    Dim axisZoomInteraction = New NPlot.Windows.PlotSurface2D.Interactions.AxisDrag(True)
    ''' <summary>
    ''' Both SelectionChanged handlers replot only when this is False.
    ''' </summary>
    Private FirstLoad As Boolean = True

#Region " Events "
    Public Dtpolfact As New DataTable
    Public sourcePolfact As New BindingSource


    ''' <summary>
    ''' Dispatches on the tab selected in TabControl2. Tab 0 replots the current building row and
    ''' tab 1 the current property row; any other tab starts BackgroundWorker3 unless it is already
    ''' running. An empty grid exits before CurrentRow is read, but only after Zi has already been
    ''' scaled.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        Dim Ti As Int32 = TabControl2.SelectedIndex
        Zi = Zi * 1.5

        If Ti = 0 Then
            If DataGridView5.RowCount = 0 Then Exit Sub
            Dim Ci As Int32 = DataGridView5.CurrentRow.Index
            LoadPlotBuildingsPrimary(Ci)
        ElseIf Ti = 1 Then
            If DataGridView7.RowCount = 0 Then Exit Sub
            Dim Ci As Int32 = DataGridView7.CurrentRow.Index
            LoadPlotPropertyPrimary(Ci)
        Else
            If Not BackgroundWorker3.IsBusy Then BackgroundWorker3.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Leaves axis dragging as the only one of these four interactions on the plot: all four are
    ''' removed first, then AxisDrag is added back alone.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        PlotSurface2D1.RemoveInteraction(panXInteraction)
        PlotSurface2D1.RemoveInteraction(panYInteraction)
        PlotSurface2D1.RemoveInteraction(axisZoomInteraction)
        PlotSurface2D1.RemoveInteraction(zoomInteraction)
        PlotSurface2D1.AddInteraction(axisZoomInteraction)
    End Sub

    ''' <summary>
    ''' Resets Zi to 1 and replots the current row of the visible grid. Unlike Button14, it does
    ''' nothing on tabs other than 0 and 1.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        Dim Ti As Int32 = TabControl2.SelectedIndex
        Zi = 1

        If Ti = 0 Then
            If DataGridView5.RowCount = 0 Then Exit Sub
            Dim Ci As Int32 = DataGridView5.CurrentRow.Index
            LoadPlotBuildingsPrimary(Ci)
        ElseIf Ti = 1 Then
            If DataGridView7.RowCount = 0 Then Exit Sub
            Dim Ci As Int32 = DataGridView7.CurrentRow.Index
            LoadPlotPropertyPrimary(Ci)
        End If

    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes every selected building row from both BLDG and
    ''' BLDGPNTS, matching the five facility key fields plus the row's ID (cell 0) and TIER (cell
    ''' 1). The Finally closes the connection even when a delete throws; the grid, plot and tree are
    ''' refreshed only after the loop completes.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Dim Ti, Ri As Int32
        Dim S As String
        If MsgBox("You are about to delete " & DataGridView5.SelectedRows.Count & " record(s) and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            Dim connection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
            command.Connection = connection
            command.Connection.Open()
            Try
            ' Walks the selection from the last index down to 0. The grid itself is not rebound
            ' until after the loop, so every SelectedRows index stays valid throughout.
            For Ti = DataGridView5.SelectedRows.Count - 1 To 0 Step -1
                S = ""
                S = "DELETE * FROM BLDG WHERE"
                S = S & " FACID=?"
                S = S & " AND CO=?"
                S = S & " AND AB=?"
                S = S & " AND DIS=?"
                S = S & " AND YEAR=?"
                S = S & " AND ID=?"
                S = S & " AND TIER=?"
                command.CommandText = S
                command.Parameters.Clear()
                ' OleDb binds parameters by position, not by name, so AddFacilityKeyParameters
                ' must fill the five facility placeholders before ID and TIER are appended.
                AddFacilityKeyParameters(command)
                command.Parameters.AddWithValue("@ID", DataGridView5.SelectedRows(Ti).Cells(0).Value)
                command.Parameters.AddWithValue("@TIER", DataGridView5.SelectedRows(Ti).Cells(1).Value)
                command.ExecuteNonQuery()
                S = ""
                S = "DELETE * FROM BLDGPNTS WHERE"
                S = S & " FACID=?"
                S = S & " AND CO=?"
                S = S & " AND AB=?"
                S = S & " AND DIS=?"
                S = S & " AND YEAR=?"
                S = S & " AND ID=?"
                S = S & " AND TIER=?"
                command.CommandText = S
                command.Parameters.Clear()
                AddFacilityKeyParameters(command)
                command.Parameters.AddWithValue("@ID", DataGridView5.SelectedRows(Ti).Cells(0).Value)
                command.Parameters.AddWithValue("@TIER", DataGridView5.SelectedRows(Ti).Cells(1).Value)
                command.ExecuteNonQuery()
            Next
            Finally
                connection.Close()
            End Try
            ' After the rebind, the plot follows the grid's new current row, or is cleared and
            ' repainted empty when no buildings remain.
            BOUNDDataBind()
            If DataGridView5.RowCount <> 0 Then
                Ri = DataGridView5.CurrentRow.Index
                LoadPlotBuildingsPrimary(Ri)
            Else
                PlotSurface2D1.Clear()
                PlotSurface2D1.Refresh()
            End If
            UpdateTreeView1()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the building delete, but property rows in PROP and PROPPNTS are matched on the
    ''' facility key and ID (cell 0) only, with no TIER.
    ''' </summary>
    Private Sub DeleteRecordToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecordToolStripMenuItem1.Click
        Dim Ti, Ri As Int32
        Dim S As String
        If MsgBox("You are about to delete " & DataGridView7.SelectedRows.Count & " record(s) and all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            Dim connection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
            command.Connection = connection
            command.Connection.Open()
            For Ti = DataGridView7.SelectedRows.Count - 1 To 0 Step -1
                S = ""
                S = "DELETE * FROM PROP WHERE"
                S = S & " FACID=?"
                S = S & " AND CO=?"
                S = S & " AND AB=?"
                S = S & " AND DIS=?"
                S = S & " AND YEAR=?"
                S = S & " AND ID=?"
                command.CommandText = S
                command.Parameters.Clear()
                AddFacilityKeyParameters(command)
                command.Parameters.AddWithValue("@ID", DataGridView7.SelectedRows(Ti).Cells(0).Value)
                command.ExecuteNonQuery()
                S = ""
                S = "DELETE * FROM PROPPNTS WHERE"
                S = S & " FACID=?"
                S = S & " AND CO=?"
                S = S & " AND AB=?"
                S = S & " AND DIS=?"
                S = S & " AND YEAR=?"
                S = S & " AND ID=?"
                command.CommandText = S
                command.Parameters.Clear()
                AddFacilityKeyParameters(command)
                command.Parameters.AddWithValue("@ID", DataGridView7.SelectedRows(Ti).Cells(0).Value)
                command.ExecuteNonQuery()
            Next
            connection.Close()
            BOUNDDataBind()
            If DataGridView7.RowCount <> 0 Then
                Ri = DataGridView7.CurrentRow.Index
                LoadPlotPropertyPrimary(Ri)
            Else
                PlotSurface2D1.Clear()
                PlotSurface2D1.Refresh()
            End If
            UpdateTreeView1()
        End If
    End Sub

#End Region '******************* EVENTS REGION

#Region " Graphics "

    ''' <summary>
    ''' Switching to tab 0 or 1 replots that tab's current row when its grid has rows, and shows
    ''' only the matching Building or Property data menu. Other tabs leave the plot and the menus
    ''' unchanged.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Dim Ti As Int32 = TabControl2.SelectedIndex

        If Ti = 0 Then
            If DataGridView5.RowCount <> 0 Then
                Dim Ci As Int32 = DataGridView5.CurrentRow.Index
                LoadPlotBuildingsPrimary(Ci)
            End If
            BuildingDataToolStripMenuItem.Visible = True
            PropertyDataToolStripMenuItem.Visible = False
        ElseIf Ti = 1 Then
            If DataGridView7.RowCount <> 0 Then
                Dim Ci As Int32 = DataGridView7.CurrentRow.Index
                LoadPlotPropertyPrimary(Ci)
            End If
            BuildingDataToolStripMenuItem.Visible = False
            PropertyDataToolStripMenuItem.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the building sub-form modally for the current row whether or not a full row is
    ''' selected. SetType(True, False) is the mode used by every building entry point here. Cells 0
    ''' and 1 go through CInt, so they must hold numeric ID and tier values.
    ''' </summary>
    Private Sub DataGridView5_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView5.DoubleClick

        Dim FrmBldgPropSub As New fdeBuildingPropertySub
        Dim Ci As Int32
        If DataGridView5.RowCount = 0 Then Exit Sub
        If DataGridView5.SelectedRows.Count <> 0 Then
            Ci = DataGridView5.CurrentRow.Index
            FrmBldgPropSub.SetType(True, False)
            FrmBldgPropSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
            FrmBldgPropSub.SetIDParamBLD(CInt(DataGridView5.Rows(Ci).Cells(0).Value), CInt(DataGridView5.Rows(Ci).Cells(1).Value))
            FrmBldgPropSub.ShowDialog()

        Else
            Ci = DataGridView5.CurrentRow.Index
            FrmBldgPropSub.SetType(True, False)
            FrmBldgPropSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
            FrmBldgPropSub.SetIDParamBLD(CInt(DataGridView5.Rows(Ci).Cells(0).Value), CInt(DataGridView5.Rows(Ci).Cells(1).Value))
            FrmBldgPropSub.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Replots on each selection change once FirstLoad is False and Ch is True. An empty selection
    ''' never reaches CurrentRow.
    ''' </summary>
    Private Sub DataGridView5_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView5.SelectionChanged

        If DataGridView5.SelectedRows.Count <> 0 And Ch = True And FirstLoad = False Then

            Dim Ci As Int32 = DataGridView5.CurrentRow.Index
            LoadPlotBuildingsPrimary(Ci)
        End If

    End Sub

    ''' <summary>
    ''' Property counterpart of DataGridView5_DoubleClick. SetType(False, False) selects property
    ''' mode, and only the ID in cell 0 is passed, matching the ID-only key used by the property
    ''' delete.
    ''' </summary>
    Private Sub DataGridView7_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView7.DoubleClick
        Dim Ci As Int32
        Dim FrmBldgPropSub As New fdeBuildingPropertySub
        If DataGridView7.RowCount = 0 Then Exit Sub
        If DataGridView7.SelectedRows.Count <> 0 Then
            Ci = DataGridView7.CurrentRow.Index
            FrmBldgPropSub.SetType(False, False)
            FrmBldgPropSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
            FrmBldgPropSub.SetIDParamPROP(CInt(DataGridView7.Rows(Ci).Cells(0).Value))
            FrmBldgPropSub.ShowDialog()
        Else
            Ci = DataGridView7.CurrentRow.Index
            FrmBldgPropSub.SetType(False, False)
            FrmBldgPropSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
            FrmBldgPropSub.SetIDParamPROP(CInt(DataGridView7.Rows(Ci).Cells(0).Value))
            FrmBldgPropSub.ShowDialog()
        End If

    End Sub

    Private Sub DataGridView7_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView7.SelectionChanged

        If DataGridView7.SelectedRows.Count <> 0 And Ch = True And FirstLoad = False Then
            ' Control.Focus is a method call, not a property read: it moves input focus to
            ' DataGridView7, and the replot happens only if that succeeds.
            If DataGridView7.Focus = True Then
                Dim Ci As Int32 = DataGridView7.CurrentRow.Index
                LoadPlotPropertyPrimary(Ci)
            End If
        End If

    End Sub

    ''' <summary>
    ''' DoWork runs off the UI thread, so the drawing is marshalled back through Me.Invoke. Invoke
    ''' blocks the worker until DrawSelectedBuilding has finished on the form's thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Me.Invoke(New DrawBLDGSafe(AddressOf DrawSelectedBuilding))
    End Sub
    ''' <summary>
    ''' Plots the current building row, or does nothing when the grid is empty. It can be called
    ''' directly or through BackgroundWorker1.
    ''' </summary>
    Public Sub DrawSelectedBuilding()
        If DataGridView5.RowCount = 0 Then Exit Sub
        Dim Ci As Int32 = DataGridView5.CurrentRow.Index
        LoadPlotBuildingsPrimary(Ci)
    End Sub
    ''' <summary>
    ''' Property counterpart of BackgroundWorker1_DoWork, marshalling DrawSelectedProperty to the UI
    ''' thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Me.Invoke(New DrawPROPSafe(AddressOf DrawSelectedProperty))
    End Sub
    Public Sub DrawSelectedProperty()
        If DataGridView7.RowCount = 0 Then Exit Sub
        Dim Ci As Int32 = DataGridView7.CurrentRow.Index
        LoadPlotPropertyPrimary(Ci)
    End Sub


    ''' <summary>
    ''' Menu route to the same building sub-form the double-click opens, passing the facility key
    ''' and the current row's ID and tier.
    ''' </summary>
    Private Sub EditToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem1.Click
        Dim Ci As Int32
        Dim FrmBLDGSub As New fdeBuildingPropertySub

        If DataGridView5.RowCount = 0 Then Exit Sub

        Ci = DataGridView5.CurrentRow.Index
        FrmBLDGSub.SetType(True, False)
        FrmBLDGSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        FrmBLDGSub.SetIDParamBLD(CInt(DataGridView5.Rows(Ci).Cells(0).Value), CInt(DataGridView5.Rows(Ci).Cells(1).Value))
        FrmBLDGSub.ShowDialog()

    End Sub

    ''' <summary>
    ''' Menu route to the property sub-form, passing only the current row's ID.
    ''' </summary>
    Private Sub EditToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem2.Click
        Dim Ci As Int32
        Dim FrmPROPSub As New fdeBuildingPropertySub

        If DataGridView7.RowCount = 0 Then Exit Sub

        Ci = DataGridView7.CurrentRow.Index
        FrmPROPSub.SetType(False, False)
        FrmPROPSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        FrmPROPSub.SetIDParamPROP(CInt(DataGridView7.Rows(Ci).Cells(0).Value))
        FrmPROPSub.ShowDialog()

    End Sub
    ''' <summary>
    ''' Opens the new-building dialog seeded with the five facility key values. The grids are not
    ''' rebound here after the dialog closes.
    ''' </summary>
    Private Sub AddRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRecordToolStripMenuItem.Click

        Dim FrmNewBldg As New fdeNewBldgRecord
        FrmNewBldg.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        FrmNewBldg.ShowDialog()

    End Sub
    ''' <summary>
    ''' Property counterpart of AddRecordToolStripMenuItem_Click, using the fdeNewProperty dialog.
    ''' </summary>
    Private Sub AddRecordToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRecordToolStripMenuItem1.Click

        Dim FrmNewProp As New fdeNewProperty
        FrmNewProp.SetAlphaRecord(FACID, CO, AB, DIS, YEAR)
        FrmNewProp.ShowDialog()

    End Sub
#End Region '**************** GRAPHICS REGION

#Region " FORM METHODS "
    ''' <summary>
    ''' Rebuilds ListView2 from scratch in two passes over EMISSION in CDatabase. The first pass
    ''' joins pollutant names from the POLLUTANT table in CCEIDARSUtilityTables, the second from
    ''' POLLUTANT in UDDatabase. Each pass sums EMS per pollutant for the current facility key. Rows
    ''' from the second pass are appended after the first without merging, so a POL code present in
    ''' both lookups yields two rows.
    ''' </summary>
    Sub EMSSUMPopulateListView()
        Dim Y1 As Int32 = 0
        Dim MyReader As OleDb.OleDbDataReader
        Dim connection As OleDb.OleDbConnection
        Dim command As OleDb.OleDbCommand
        Dim S As String
        '***************************************************
        '************Primary Data Grid View ****************
        '***************************************************
        Dim connectionUD As OleDb.OleDbConnection
        Dim commandUD As OleDb.OleDbCommand
        ListView2.Items.Clear()
        ListView2.Columns.Clear()
        '
        '*** Now load with all other data *****
        '
        connectionUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        command = New OleDb.OleDbCommand
        S = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        ' Jet lets a query reach a table in another database file by prefixing the bracketed file
        ' path. That is how the pollutant names are joined over the single CDatabase connection.
        S = S & " FROM EMISSION INNER JOIN [" & CCEIDARSUtilityTables & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        S = S & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        ' The filter sits in HAVING, after grouping. Because all five key columns are also
        ' grouped, each surviving group is one pollutant for one facility key; for example, two
        ' EMISSION rows of 1.5 and 2.5 for the same POL give a SumOfEMS of 4.
        S = S & " HAVING ("
        S = S & "((EMISSION.FACID)=?)"
        S = S & " AND ((EMISSION.CO)=?)"
        S = S & " AND ((EMISSION.AB)=?)"
        S = S & " AND ((EMISSION.DIS)=?)"
        S = S & " AND ((EMISSION.YEAR)=?))"
        command.CommandText = S
        AddFacilityKeyParameters(command)
        command.Connection = connection
        command.Connection.Open()
        MyReader = command.ExecuteReader()
        connectionUD.Close()
        ListView2.CheckBoxes = False
        ListView2.View = View.Details
        ListView2.FullRowSelect = True
        ListView2.LabelEdit = False
        ListView2.GridLines = True

        ' Make columns
        ListView2.Columns.Add("PollutantID", 100, HorizontalAlignment.Left)
        ListView2.Columns.Add("Name", 150, HorizontalAlignment.Left)
        ListView2.Columns.Add("AnnualEmissions", 150, HorizontalAlignment.Right)

        '*** Output all records into listview2 box **
        Dim lvtiA As ListViewItem
        ' Reader columns are read by name, so the aliases in the SELECT, notably SumOfEMS, must
        ' stay in step with these lookups.
        While MyReader.Read()
            lvtiA = New ListViewItem(MyReader("POL").ToString)
            lvtiA.SubItems.Add(MyReader("POLN").ToString)
            lvtiA.SubItems.Add(MyReader("SumOfEMS").ToString)

            ListView2.Items.Add(lvtiA)	    'update listview with read line
            Y1 += 1
        End While
        MyReader.Close()
        connection.Close()

        '
        '*** Now load with user defined chemicals ***
        '
        connectionUD = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & "")
        connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        commandUD = New OleDb.OleDbCommand
        S = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        S = S & " FROM EMISSION INNER JOIN [" & UDDatabase & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        S = S & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        S = S & " HAVING ("
        S = S & "((EMISSION.FACID)=?)"
        S = S & " AND ((EMISSION.CO)=?)"
        S = S & " AND ((EMISSION.AB)=?)"
        S = S & " AND ((EMISSION.DIS)=?)"
        S = S & " AND ((EMISSION.YEAR)=?))"
        commandUD.CommandText = S
        AddFacilityKeyParameters(commandUD)
        commandUD.Connection = connection
        commandUD.Connection.Open()
        MyReader = commandUD.ExecuteReader()
        connectionUD.Close()

        Do While MyReader.Read()
            lvtiA = New ListViewItem(MyReader("POL").ToString)
            lvtiA.SubItems.Add(MyReader("POLN").ToString)
            lvtiA.SubItems.Add(MyReader("SumOfEMS").ToString)

            ListView2.Items.Add(lvtiA)	    'update listview with read line
            Y1 += 1
        Loop
        MyReader.Close()
        connection.Close()

        command.Parameters.AddWithValue("@CO", CO)
        command.Parameters.AddWithValue("@AB", AB)
        command.Parameters.AddWithValue("@DIS", DIS)
        command.Parameters.AddWithValue("@YEAR", YEAR)
    End Sub
    ''' <summary>
    ''' Stripes ListView2 from the top: WhiteSmoke for items 0, 2, 4 and White for items 1, 3, 5.
    ''' UseItemStyleForSubItems makes the sub-items take the item's background, so whole rows are
    ''' shaded.
    ''' </summary>
    Sub AltRowColor()
        Dim alt As Boolean = True
        Dim i As ListViewItem
        For Each i In ListView2.Items
            If alt = True Then
                i.BackColor = Color.WhiteSmoke
                i.UseItemStyleForSubItems = True
                alt = False
            Else
                i.BackColor = Color.White
                i.UseItemStyleForSubItems = True
                alt = True
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' lvwColumnSorter must be assigned before the first ColumnClick, which reads its SortColumn
    ''' and Order.
    ''' </summary>
    Sub New()
        InitializeComponent()
        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control.
        lvwColumnSorter = New ListViewColumnSorter()
        ListView2.ListViewItemSorter = lvwColumnSorter
    End Sub

    Private Sub ListView2_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView2.ColumnClick
        ' Determine if clicked column is already the column that is being sorted.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        ListView2.Sort()
        ' Sorting moves the items, but each keeps its own BackColor, so the stripes are reapplied
        ' in the new order.
        AltRowColor()
    End Sub

    Private Sub EditGridCellsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditGridCellsToolStripMenuItem.Click
        FullRowOnOff()
    End Sub
    ''' <summary>
    ''' Toggles DataGridView4 between browsing and editing, with the menu item's Checked flag
    ''' recording the mode. Unchecked means full-row selection and read-only; checked means cell
    ''' selection with only column 2 (EMS) writable.
    ''' </summary>
    Sub FullRowOnOff()
        If EditGridCellsToolStripMenuItem.Checked = True Then
            EditGridCellsToolStripMenuItem.Checked = False
            DataGridView4.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridView4.ReadOnly = True
        Else
            EditGridCellsToolStripMenuItem.Checked = True
            DataGridView4.SelectionMode = DataGridViewSelectionMode.CellSelect
            DataGridView4.ReadOnly = False
            ' The grid is made writable first, then every column except EMS is locked again one by
            ' one. This requires the grid to have at least six columns.
            DataGridView4.Columns(0).ReadOnly = True
            DataGridView4.Columns(1).ReadOnly = True
            DataGridView4.Columns(2).ReadOnly = False '** EMS
            DataGridView4.Columns(3).ReadOnly = True
            DataGridView4.Columns(4).ReadOnly = True
            DataGridView4.Columns(5).ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Writes back every DtEms row whose RowState is Modified, setting EMS and the EMSUP_D
    ''' timestamp. Rows that are Added, Deleted or Unchanged are skipped. All rows saved in one
    ''' click share the same timestamp.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click

        Dim connection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
        command.Connection = connection
        command.Connection.Open()
        Try
        Dim S As String
        ' Both EndEdit calls commit a cell still being edited into DtEms. Without them, the last
        ' change would not yet mark its row as Modified.
        DataGridView4.EndEdit()
        SourceEms.EndEdit()
        Dim change As DateTime = Date.Now
        For Each dRow As DataRow In DtEms.Rows
            If dRow.RowState = DataRowState.Modified Then
                S = ""
                command.Parameters.Clear()
                S = "UPDATE EMISSION SET"
                ' A null EMS is written as a literal 0 with no parameter. In that case the first
                ' placeholder is FACID, and the parameter order still matches.
                If IsDBNull(dRow(2)) = False Then
                    S = S & " EMS=?"
                    command.Parameters.AddWithValue("@EMS", dRow(2))
                Else
                    S = S & " EMS=0"
                End If
                S = S & ", EMSUP_D='" & change & "'"
                S = S & " WHERE "
                S = S & " FACID=?"
                S = S & " AND CO=?"
                S = S & " AND AB=?"
                S = S & " AND DIS=?"
                S = S & " AND YEAR=?"
                S = S & " AND POL=?"
                S = S & " AND DEV=?"
                S = S & " AND PROID=?"
                ' Facility key parameters must come after EMS and before POL, DEV and PROID. That
                ' mirrors the order of the "?" marks in the statement built above. The grid's columns
                ' are PollutantID, Name, AnnualEmissions, DevID, ProID and LastUpdated (EmsDataBind).
                AddFacilityKeyParameters(command)
                command.Parameters.AddWithValue("@POL", dRow(0))
                command.Parameters.AddWithValue("@DEV", dRow(3))
                command.Parameters.AddWithValue("@PROID", dRow(4))
                command.CommandText = S
                command.ExecuteNonQuery()
            End If
        Next
        Finally
            connection.Close()
        End Try
        ' FullRowOnOff toggles rather than sets, so a save made in edit mode returns the grid to
        ' full-row read-only.
        FullRowOnOff()

    End Sub

    ''' <summary>
    ''' A result of -1 from ReceptorProximity leaves both text boxes untouched. Any other value is
    ''' shown together with the current ProximityMethod.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim D As Single = ReceptorProximity()
        If D <> -1 Then
            ' The Single is converted to text implicitly, using the current culture's number
            ' format.
            txtPROXIMITY.Text = D
            txtProximityMethod.Text = ProximityMethod
        End If

    End Sub
End Class
