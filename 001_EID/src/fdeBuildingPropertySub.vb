' Edits one building or one property record and its outline points in a bound form, backed by a
' Jet database through OleDb adapters. The caller sets the shared key values with SetAlphaRecord,
' the mode with SetType, and ID and TIER with SetIDParam* or SetNewIDParam* before the form loads.
' Load then fills the header and point tables, binds the text boxes and grid, and draws the
' outline. Points can be added by hand, from a comma-separated file, or through the public
' AddBLDGPNTS and AddPROPPNTS. Edits, clicks and arrow moves redraw the plot with the current row
' in red. Saving writes the header and points through command-builder commands and then redraws
' the parent data-entry form's plot.
Imports System.ComponentModel
Imports System.Data.OleDb

Public Class fdeBuildingPropertySub

    ''' <summary>
    ''' These key values are Shared, so every instance of the form sees the same set. Each query
    ''' filters on all five, and each new point row copies them.
    ''' </summary>
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String

    ''' <summary>
    ''' Each Get*Table call replaces this connection and closes it before returning. The adapters
    ''' keep a reference to it, and DataAdapter.Update opens and closes it again on save.
    ''' </summary>
    Public Shared fdeConnection As OleDbConnection

    ''' <summary>
    ''' The DataTables belong to each instance, but the adapters and binding sources are Shared, so
    ''' all instances of the form share them.
    ''' </summary>
    Dim DtBLDG As New DataTable
    Public Shared DaBLDG As OleDbDataAdapter
    Dim DtPROP As New DataTable
    Public Shared DaPROP As OleDbDataAdapter

    Dim DtBLDGPNTS As New DataTable
    Public Shared DaBLDGPNTS As OleDbDataAdapter
    Dim DtPROPPNTS As New DataTable
    Public Shared DaPROPPNTS As OleDbDataAdapter

    Dim newID As Integer
    Dim newTier As Integer

    Dim NewRecord As Boolean

    ''' <summary>
    ''' True selects the BLDG and BLDGPNTS tables, building columns and captions. False selects the
    ''' PROP and PROPPNTS ones.
    ''' </summary>
    Dim xType As Boolean

    ''' <summary>
    ''' These values filter every query and are copied into each new point row. TIER is used only by
    ''' the building tables.
    ''' </summary>
    Dim ID As Integer
    Dim TIER As Integer

    Public Shared SourceBLDG As New BindingSource
    Public Shared SourcePROP As New BindingSource
    Public Shared SourceBLDGPNTS As New BindingSource
    Public Shared SourcePROPPNTS As New BindingSource

    ''' <summary>
    ''' Must run before the form loads, because Load builds its queries from these values.
    ''' </summary>
    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String)

        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR

    End Sub

    ''' <summary>
    ''' Value is True for a building and False for a property. Both flags are read in Load, so set
    ''' them before the form is shown.
    ''' </summary>
    Public Sub SetType(ByVal Value As Boolean, ByVal drecord As Boolean)

        NewRecord = drecord

        xType = Value

    End Sub

    ''' <summary>
    ''' The building variant also sets TIER. SetIDParamPROP changes only ID and leaves TIER as it
    ''' was.
    ''' </summary>
    Public Sub SetIDParamBLD(ByVal dID As Integer, ByVal dTier As Integer)

        ID = dID
        TIER = dTier

    End Sub

    Public Sub SetIDParamPROP(ByVal dID As Integer)

        ID = dID

    End Sub

    ''' <summary>
    ''' Works like SetIDParamBLD, but also copies the values into newID and newTier.
    ''' </summary>
    Public Sub SetNewIDParamBLD(ByVal dID As Integer, ByVal dTier As Integer)

        newID = dID
        ID = dID
        newTier = dTier
        TIER = dTier

    End Sub

    Public Sub SetNewIDParamPROP(ByVal dID As Integer)

        newID = dID
        ID = dID

    End Sub

    ''' <summary>
    ''' First commits the bound header row. Then an OleDbCommandBuilder derives the INSERT, UPDATE
    ''' and DELETE statements from the adapter's SELECT. That derivation needs the selected columns
    ''' to include a primary key or unique column, or GetUpdateCommand throws.
    ''' </summary>
    Public Sub SavePROPData()

        ' Mono's EndEdit does not push a box written from code (the number of points).
        PushBoundValues(SourcePROP)
        SourcePROP.EndEdit()

        Dim cb1 As New OleDbCommandBuilder(DaPROP)

        ' Jet quotes identifiers with square brackets. Without them, a column name that is a
        ' reserved word would break the generated statements.
        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"

        DaPROP.UpdateCommand = cb1.GetUpdateCommand()
        DaPROP.DeleteCommand = cb1.GetDeleteCommand()
        DaPROP.InsertCommand = cb1.GetInsertCommand()

        ' Update sends each added, changed or deleted row to the database. A failure throws here,
        ' before AcceptChanges, so the pending changes stay marked and SetCRecord is not reached.
        DaPROP.Update(DtPROP)
        DtPROP.AcceptChanges()

        GlobalForms.FDEFacDataEntry.SetCRecord()

    End Sub

    ''' <summary>
    ''' Same sequence as SavePROPData, run against the BLDG adapter and table.
    ''' </summary>
    Public Sub SaveBLDGData()

        PushBoundValues(SourceBLDG)
        SourceBLDG.EndEdit()

        Dim cb1 As New OleDbCommandBuilder(DaBLDG)

        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"

        DaBLDG.UpdateCommand = cb1.GetUpdateCommand()
        DaBLDG.DeleteCommand = cb1.GetDeleteCommand()
        DaBLDG.InsertCommand = cb1.GetInsertCommand()

        DaBLDG.Update(DtBLDG)
        DtBLDG.AcceptChanges()

        GlobalForms.FDEFacDataEntry.SetCRecord()

    End Sub

    ''' <summary>
    ''' GetChanges returns Nothing when no row is added, modified or deleted, so the result is True
    ''' only while point edits are pending. EndEdit first commits an edit still open in the grid,
    ''' which would otherwise not be counted.
    ''' </summary>
    Public Function CheckIfRecordsChangedBLDG() As Boolean

        SourceBLDGPNTS.EndEdit()

        Dim ChngRcrd As DataTable

        ChngRcrd = DtBLDGPNTS.GetChanges()

        If IsNothing(ChngRcrd) Then

            Return False

        Else

            Return True

        End If

    End Function

    ''' <summary>
    ''' Property counterpart of CheckIfRecordsChangedBLDG, checking the PROPPNTS table.
    ''' </summary>
    Public Function CheckIfRecordsChangedPROP() As Boolean

        SourcePROPPNTS.EndEdit()

        Dim ChngRcrd As DataTable

        ChngRcrd = DtPROPPNTS.GetChanges()

        If IsNothing(ChngRcrd) Then

            Return False

        Else

            Return True

        End If

    End Function

    ''' <summary>
    ''' Opens a new connection to GlobalVariables.CDatabase, fills DtPROP with the rows that match
    ''' the key values and ID, and binds SourcePROP to it.
    ''' </summary>
    Public Sub GetPROPTable()

        Dim SqlString As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeConnection.Open()

        ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls below
        ' must stay in this order.
        SqlString = "SELECT * FROM PROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=?"

        DaPROP = New OleDbDataAdapter(SqlString, fdeConnection)
        ' CDbl throws InvalidCastException when FACID, CO or YEAR is not numeric text. AB and DIS
        ' fall back to an empty string when they are Nothing.
        DaPROP.SelectCommand.Parameters.AddWithValue("FACID", CDbl(FACID))
        DaPROP.SelectCommand.Parameters.AddWithValue("CO", CDbl(CO))
        DaPROP.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DaPROP.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DaPROP.SelectCommand.Parameters.AddWithValue("YEAR", CDbl(YEAR))
        DaPROP.SelectCommand.Parameters.AddWithValue("ID", ID)

        ' Cleared first so that a reload replaces the rows instead of appending to them.
        DtPROP.Clear()

        DaPROP.Fill(DtPROP)

        SourcePROP.DataSource = DtPROP

        fdeConnection.Close()

    End Sub

    ''' <summary>
    ''' Same as GetPROPTable, but for BLDG, with TIER added as the last filter.
    ''' </summary>
    Public Sub GetBLDGTable()

        Dim SqlString As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeConnection.Open()

        SqlString = "SELECT * FROM BLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=?"

        DaBLDG = New OleDbDataAdapter(SqlString, fdeConnection)
        DaBLDG.SelectCommand.Parameters.AddWithValue("FACID", CDbl(FACID))
        DaBLDG.SelectCommand.Parameters.AddWithValue("CO", CDbl(CO))
        DaBLDG.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DaBLDG.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DaBLDG.SelectCommand.Parameters.AddWithValue("YEAR", CDbl(YEAR))
        DaBLDG.SelectCommand.Parameters.AddWithValue("ID", ID)
        DaBLDG.SelectCommand.Parameters.AddWithValue("TIER", TIER)

        DtBLDG.Clear()

        DaBLDG.Fill(DtBLDG)

        SourceBLDG.DataSource = DtBLDG

        fdeConnection.Close()

    End Sub

    ''' <summary>
    ''' Loads every outline point stored for this property key.
    ''' </summary>
    Public Sub GetPROPPNTSTable()

        Dim SqlString As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeConnection.Open()

        SqlString = "SELECT * FROM PROPPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=?"

        DaPROPPNTS = New OleDbDataAdapter(SqlString, fdeConnection)
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("FACID", CDbl(FACID))
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("CO", CDbl(CO))
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("YEAR", CDbl(YEAR))
        DaPROPPNTS.SelectCommand.Parameters.AddWithValue("ID", ID)

        DtPROPPNTS.Clear()

        DaPROPPNTS.Fill(DtPROPPNTS)

        SourcePROPPNTS.DataSource = DtPROPPNTS

        fdeConnection.Close()

    End Sub

    ''' <summary>
    ''' Loads the building's outline points, filtered by TIER as well as ID.
    ''' </summary>
    Public Sub GetBLDGPNTSTable()

        Dim SqlString As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeConnection.Open()

        SqlString = "SELECT * FROM BLDGPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=?"

        DaBLDGPNTS = New OleDbDataAdapter(SqlString, fdeConnection)
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("FACID", CDbl(FACID))
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("CO", CDbl(CO))
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("YEAR", CDbl(YEAR))
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("ID", ID)
        DaBLDGPNTS.SelectCommand.Parameters.AddWithValue("TIER", TIER)

        DtBLDGPNTS.Clear()

        DaBLDGPNTS.Fill(DtBLDGPNTS)

        SourceBLDGPNTS.DataSource = DtBLDGPNTS

        fdeConnection.Close()

    End Sub

    ''' <summary>
    ''' Same save sequence, applied to the property points. Unlike the header saves, it does not
    ''' call SetCRecord. Button1 runs it after SavePROPData.
    ''' </summary>
    Public Sub SavePROPPNTSData()

        SourcePROPPNTS.EndEdit()

        Dim cb1 As New OleDbCommandBuilder(DaPROPPNTS)

        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"

        DaPROPPNTS.UpdateCommand = cb1.GetUpdateCommand()
        DaPROPPNTS.DeleteCommand = cb1.GetDeleteCommand()
        DaPROPPNTS.InsertCommand = cb1.GetInsertCommand()

        DaPROPPNTS.Update(DtPROPPNTS)
        DtPROPPNTS.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Building-points counterpart of SavePROPPNTSData.
    ''' </summary>
    Public Sub SaveBLDGPNTSData()

        SourceBLDGPNTS.EndEdit()

        Dim cb1 As New OleDbCommandBuilder(DaBLDGPNTS)

        cb1.QuotePrefix = "["
        cb1.QuoteSuffix = "]"

        DaBLDGPNTS.UpdateCommand = cb1.GetUpdateCommand()
        DaBLDGPNTS.DeleteCommand = cb1.GetDeleteCommand()
        DaBLDGPNTS.InsertCommand = cb1.GetInsertCommand()

        DaBLDGPNTS.Update(DtBLDGPNTS)
        DtBLDGPNTS.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Registers this instance in GlobalForms.FDEFacBLDGPROPSub, then loads the header and point
    ''' tables for the current mode. The tables must be filled before SetForm binds to them, and
    ''' SetForm must set the grid's source before LoadPlot reads its cells.
    ''' </summary>
    Private Sub fdeBuilding_Load(sender As Object, e As EventArgs) Handles Me.Load

        GlobalForms.FDEFacBLDGPROPSub = Me

        If xType = True Then

            If NewRecord = True Then

                GetBLDGTable()
                GetBLDGPNTSTable()

            Else

                GetBLDGTable()
                GetBLDGPNTSTable()

            End If

        Else

            If NewRecord = True Then

                GetPROPTable()
                GetPROPPNTSTable()

            Else

                GetPROPTable()
                GetPROPPNTSTable()

            End If

        End If

        txtID.CharacterCasing = CharacterCasing.Upper
        txtDESCRIPTION.CharacterCasing = CharacterCasing.Upper
        TextBox3.CharacterCasing = CharacterCasing.Upper
        txtELEVATION.CharacterCasing = CharacterCasing.Upper
        txtTIER.CharacterCasing = CharacterCasing.Upper
        txtISDEFAULT.CharacterCasing = CharacterCasing.Upper

        SetForm()
        LoadPlot(0)

        ' Selects the first point so the grid highlight matches the red vertex that LoadPlot(0)
        ' drew.
        If DataGridView1.RowCount > 0 Then

            DataGridView1.Rows(0).Selected = True

        End If

    End Sub

    ''' <summary>
    ''' Shows only the plot-order and relative X/Y columns (8 to 10 for buildings; 7 to 10 for
    ''' property, with elevation) and renames their headers. Sorts the grid ascending by plot order
    ''' and makes every other column unsortable, so clicking a header cannot reorder the points.
    ''' </summary>
    Public Sub HideColumns()

        If xType = True Then

            For iCtr = 0 To DataGridView1.ColumnCount - 1

                If iCtr <> 8 And iCtr <> 9 And iCtr <> 10 Then
                    DataGridView1.Columns(iCtr).Visible = False
                End If

            Next

            DataGridView1.Columns(8).HeaderText = "Plot Order"
            DataGridView1.Columns(9).HeaderText = "Relative X (m)"
            DataGridView1.Columns(10).HeaderText = "Relative Y (m)"

        Else

            For iCtr = 0 To DataGridView1.ColumnCount - 1

                If iCtr <> 7 And iCtr <> 8 And iCtr <> 9 And iCtr <> 10 Then
                    DataGridView1.Columns(iCtr).Visible = False
                End If

            Next

            DataGridView1.Columns(7).HeaderText = "Plot Order"
            DataGridView1.Columns(8).HeaderText = "Relative X (m)"
            DataGridView1.Columns(9).HeaderText = "Relative Y (m)"
            DataGridView1.Columns(10).HeaderText = "Elevation"

        End If

        ' Grid order matters here, because LoadPlot joins the points in the order the grid shows
        ' them.
        For iCtr = 0 To DataGridView1.ColumnCount - 1

            If xType = True Then

                If iCtr <> 8 Then
                    DataGridView1.Columns(iCtr).SortMode = DataGridViewColumnSortMode.NotSortable
                End If

                DataGridView1.Sort(DataGridView1.Columns(8), ListSortDirection.Ascending)

            Else

                If iCtr <> 7 Then
                    DataGridView1.Columns(iCtr).SortMode = DataGridViewColumnSortMode.NotSortable
                End If

                DataGridView1.Sort(DataGridView1.Columns(7), ListSortDirection.Ascending)

            End If

        Next

        DataGridView1.AutoResizeColumns()

    End Sub

    ''' <summary>
    ''' Existing bindings are cleared first because adding a second binding to the same Text
    ''' property throws ArgumentException. Clearing them lets SetForm run more than once.
    ''' </summary>
    Public Sub SetForm()

        txtID.DataBindings.Clear()
        txtDESCRIPTION.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        txtELEVATION.DataBindings.Clear()
        txtTIER.DataBindings.Clear()
        txtISDEFAULT.DataBindings.Clear()
        TextBox1.DataBindings.Clear()

        ' The height, elevation and tier controls are all made visible here, and property mode
        ' hides them again below, so each call sets their visibility from the current mode.
        TextBox3.Visible = True
        txtELEVATION.Visible = True
        txtTIER.Visible = True
        lblELEVATION.Visible = True
        lblHEIGHT.Visible = True
        Label1.Visible = True

        If xType = True Then

            Me.Text = "Building Information"

            txtID.DataBindings.Add("Text", SourceBLDG, "ID")
            txtDESCRIPTION.DataBindings.Add("Text", SourceBLDG, "DESCRIPTION")
            ' Formatting is on with an empty null value, so DBNull shows as empty text and an
            ' empty box writes DBNull back. OnValidation pushes the value only when the box
            ' validates, which the numeric Validating handlers can block.
            TextBox3.DataBindings.Add("Text", SourceBLDG, "HEIGHT", True, DataSourceUpdateMode.OnValidation, "")
            txtELEVATION.DataBindings.Add("Text", SourceBLDG, "ELEVATION", True, DataSourceUpdateMode.OnValidation, "")
            txtTIER.DataBindings.Add("Text", SourceBLDG, "TIER")
            ' TextBox1 is bound to NPTS. Button4, Button5 and the Add methods change it by one
            ' from code.
            TextBox1.DataBindings.Add("text", SourceBLDG, "NPTS")
            txtISDEFAULT.DataBindings.Add("Text", SourceBLDG, "ISDEFAULT")

        Else

            Me.Text = "Property Information"

            txtID.DataBindings.Add("Text", SourcePROP, "ID")
            txtDESCRIPTION.DataBindings.Add("Text", SourcePROP, "DESCRIPTION")
            TextBox1.DataBindings.Add("text", SourcePROP, "NPTS")
            txtISDEFAULT.DataBindings.Add("Text", SourcePROP, "ISDEFAULT")

            TextBox3.Visible = False
            txtELEVATION.Visible = False
            txtTIER.Visible = False
            lblELEVATION.Visible = False
            lblHEIGHT.Visible = False
            Label1.Visible = False

        End If

        If xType = True Then

            DataGridView1.DataSource = SourceBLDGPNTS

        Else

            DataGridView1.DataSource = SourcePROPPNTS

        End If

        If DataGridView1.RowCount > 0 Then

            DataGridView1.Rows(0).Selected = True

        End If

        HideColumns()

    End Sub

    ''' <summary>
    ''' Returns one more than the largest value in column 7 of the building points (column 6 of the
    ''' property points). Deleted rows are skipped because their fields cannot be read. For stored
    ''' values 1, 2 and 5 it returns 6, and with no rows it returns 1.
    ''' </summary>
    Public Function GetNextPointID() As Integer

        Dim TempNum As Integer = 0

        If xType = True Then

            For Each row As DataRow In DtBLDGPNTS.Rows()

                If row.RowState <> DataRowState.Deleted Then
                    If TempNum < row.Item(7) Then
                        TempNum = CInt(row.Item(7))
                    End If
                End If

            Next

            TempNum = TempNum + 1

        Else

            For Each row As DataRow In DtPROPPNTS.Rows()

                If row.RowState <> DataRowState.Deleted Then
                    If TempNum < row.Item(6) Then
                        TempNum = CInt(row.Item(6))
                    End If
                End If

            Next

            TempNum = TempNum + 1

        End If

        Return TempNum

    End Function

    ''' <summary>
    ''' Bounds of the plotted points. Each LoadPlot resets and recomputes them, then uses them to
    ''' place the padding markers.
    ''' </summary>
    Dim minX As Single = 0
    Dim minY As Single = 0
    Dim maxX As Single = 0
    Dim maxY As Single = 0

    ''' <summary>
    ''' Redraws from the grid rows: a blue line through the points in grid order, one circle per
    ''' vertex (row d in red, the rest black), and two invisible markers that widen the axes. A d
    ''' that matches no row, such as -1, leaves every vertex black.
    ''' </summary>
    Public Sub LoadPlot(ByVal d As Integer)

        Dim XNullPnt As Boolean = False

        ' If any row lacks X or Y, the method returns before clearing the surface, so the last
        ' complete drawing stays on screen.
        For iCtr = 0 To DataGridView1.Rows.Count - 1

            If xType = True Then

                If IsDBNull(DataGridView1.Item(9, iCtr).Value) Or IsDBNull(DataGridView1.Item(10, iCtr).Value) Then

                    XNullPnt = True
                    Exit Sub

                End If

            Else

                If IsDBNull(DataGridView1.Item(8, iCtr).Value) Or IsDBNull(DataGridView1.Item(9, iCtr).Value) Then

                    XNullPnt = True
                    Exit Sub

                End If

            End If

        Next

        PlotSurface2D1.Clear()
        PlotSurface2D1.Title = "Relative Coordinates"
        PlotSurface2D1.BackColor = Color.Empty

        minX = 0
        minY = 0
        maxX = 0
        maxY = 0

        Dim Grid1 As New NPlot.Grid

        Grid1.VerticalGridType = NPlot.Grid.GridType.Coarse
        Grid1.HorizontalGridType = NPlot.Grid.GridType.Coarse
        PlotSurface2D1.Add(Grid1)

        Dim myLinePlot As New NPlot.LinePlot
        Dim xaxis1 As New ArrayList
        Dim yaxis1 As New ArrayList
        xaxis1.Clear()
        yaxis1.Clear()

        Dim CIDX As Integer
        Dim CIDY As Integer

        ' Relative X and Y are in grid columns 9 and 10 for buildings and 8 and 9 for property
        ' points, matching the headers set in HideColumns.
        If xType = True Then

            CIDX = 9
            CIDY = 10

        Else

            CIDX = 8
            CIDY = 9

        End If

        For i = 0 To DataGridView1.Rows.Count - 1

            Dim VariableX As Single
            Dim VariableY As Single

            If xType = True Then

                VariableX = CSng(DataGridView1.Item(CIDX, i).Value)
                VariableY = CSng(DataGridView1.Item(CIDY, i).Value)

            Else

                VariableX = CSng(DataGridView1.Item(CIDX, i).Value)
                VariableY = CSng(DataGridView1.Item(CIDY, i).Value)

            End If

            xaxis1.Add(VariableX)
            yaxis1.Add(VariableY)

            ' The first point sets every bound, and later points widen them. For X
            ' values -3 and 4, minX ends at -3 and maxX at 4.
            If minX > VariableX Then
                minX = VariableX
            ElseIf i = 0 Then
                minX = VariableX
            End If

            If minY > VariableY Then
                minY = VariableY
            ElseIf i = 0 Then
                minY = VariableY
            End If

            If maxX < VariableX Then
                maxX = VariableX
            ElseIf i = 0 Then
                maxX = VariableX
            End If

            If maxY < VariableY Then
                maxY = VariableY
            ElseIf i = 0 Then
                maxY = VariableY
            End If

        Next

        ' Appends the first row's point once more, because Exit For ends the loop after its first
        ' pass. This closes the outline: rows A, B and C draw A-B-C-A. With no rows, the loop does
        ' not run.
        Dim rowPos As Integer = DataGridView1.Rows.Count() - 1

        For i = 0 To rowPos
            Dim VariableX As Single
            Dim VariableY As Single

            If xType = True Then

                VariableX = CSng(DataGridView1.Rows(i).Cells(CIDX).Value)
                VariableY = CSng(DataGridView1.Rows(i).Cells(CIDY).Value)

            Else

                VariableX = CSng(DataGridView1.Rows(i).Cells(CIDX).Value)
                VariableY = CSng(DataGridView1.Rows(i).Cells(CIDY).Value)

            End If

            xaxis1.Add(VariableX)
            yaxis1.Add(VariableY)

            Exit For
        Next

        myLinePlot.AbscissaData = xaxis1
        myLinePlot.DataSource = yaxis1
        myLinePlot.Color = Color.Blue
        PlotSurface2D1.Add(myLinePlot)

        ' Each vertex becomes its own PointPlot so that it can carry its own colour.
        If xType = True Then

            For iCtr = 0 To DataGridView1.Rows.Count - 1

                If iCtr = d Then

                    C = VertexPointPlot(Color.Red, CSng(DataGridView1.Rows(iCtr).Cells(CIDX).Value), CSng(DataGridView1.Rows(iCtr).Cells(CIDY).Value))

                Else

                    C = VertexPointPlot(Color.Black, CSng(DataGridView1.Rows(iCtr).Cells(CIDX).Value), CSng(DataGridView1.Rows(iCtr).Cells(CIDY).Value))

                End If

                PlotSurface2D1.Add(C)

            Next

        Else

            For iCtr = 0 To DataGridView1.Rows.Count - 1

                If iCtr = d Then

                    C = VertexPointPlot(Color.Red, CSng(DataGridView1.Rows(iCtr).Cells(CIDX).Value), CSng(DataGridView1.Rows(iCtr).Cells(CIDY).Value))

                Else

                    C = VertexPointPlot(Color.Black, CSng(DataGridView1.Rows(iCtr).Cells(CIDX).Value), CSng(DataGridView1.Rows(iCtr).Cells(CIDY).Value))

                End If

                PlotSurface2D1.Add(C)

            Next

        End If

        ' Create a new pointmarker array for a scatter plot
        Dim pm2 = New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim scatterplot_1 = New NPlot.PointPlot(pm2)

        Dim scatterx_1 = New ArrayList
        Dim scattery_1 = New ArrayList
        scatterx_1.Clear()
        scattery_1.Clear()

        ' These transparent markers sit 20 units beyond the bounds and pad the axes. Points with X
        ' from 10 to 50 give an X range of at least -10 to 70.
        scatterx_1.Add(minX - 20)
        scattery_1.Add(minY - 20)

        scatterx_1.Add(maxX + 20)
        scattery_1.Add(maxY + 20)

        scatterplot_1.AbscissaData = scatterx_1
        scatterplot_1.DataSource = scattery_1

        PlotSurface2D1.Add(scatterplot_1)

        PlotSurface2D1.XAxis1.Label = "X (m)"
        PlotSurface2D1.YAxis1.Label = "Y (m)"

        ' The 1.0 aspect ratio keeps one unit the same length on both axes, so the outline is not
        ' stretched.
        PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))
        PlotSurface2D1.ShowCoordinates = True

        PlotSurface2D1.Refresh()

    End Sub

    ''' <summary>
    ''' Builds a one-point PointPlot at (X, Y) with a circle marker outlined in PColor.
    ''' </summary>
    Public Function VertexPointPlot(ByVal PColor As Color, ByVal X As Single, ByVal Y As Single) As NPlot.PointPlot

        ' Create a new pointmarker array for a scatter plot
        Dim pm3 = New NPlot.Marker(NPlot.Marker.MarkerType.Circle, 6, New Pen(PColor, 2))
        Dim scatterplot_2 = New NPlot.PointPlot(pm3)

        Dim scatterx_2 = New ArrayList
        Dim scattery_2 = New ArrayList
        Dim scatterz_2 = New ArrayList

        scatterx_2.Add(X)
        scattery_2.Add(Y)

        scatterplot_2.AbscissaData = scatterx_2
        scatterplot_2.DataSource = scattery_2

        VertexPointPlot = scatterplot_2

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' txtISDEFAULT

        Dim NewFormDefault As New SelectForm

        ' ShowDialog blocks until the selection form closes. Nothing is read back from it in this
        ' handler.
        NewFormDefault.FormSettings(SelectForm.TrgtCntrl.fdeBLDGPROPISDEFAULT, SelectForm.FormTyp.DEFISDEFAULT, "Select Default Code", "Select Code", False, True)

        NewFormDefault.ShowDialog()

    End Sub

    ''' <summary>
    ''' An empty box passes. Non-numeric text shows a message, selects all the text for retyping,
    ''' and cancels, so focus stays and the bound HEIGHT is not updated.
    ''' </summary>
    Private Sub TextBox3_Validating(sender As Object, e As CancelEventArgs) Handles TextBox3.Validating

        If TextBox3.Text <> "" Then

            If Not IsNumeric(TextBox3.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                TextBox3.SelectionStart = 0
                TextBox3.SelectionLength = TextBox3.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same rule as TextBox3_Validating, applied to the ELEVATION box.
    ''' </summary>
    Private Sub txtELEVATION_Validating(sender As Object, e As CancelEventArgs) Handles txtELEVATION.Validating

        If txtELEVATION.Text <> "" Then

            If Not IsNumeric(txtELEVATION.Text) Then
                MessageBox.Show("This field only accepts numeric values.", "Input Error")
                txtELEVATION.SelectionStart = 0
                txtELEVATION.SelectionLength = txtELEVATION.Text.Length
                e.Cancel = True
            Else
                e.Cancel = False
            End If

        End If

    End Sub

    Private Sub fdeBuildingPropertySub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono validates the boxes on close even with AutoValidate off, so an entry left invalid
        ' would keep Cancel and the X from closing the dialog.
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Closes without saving any edits.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the header first and the points second. Then redraws the parent form's building plot
    ''' (DataGridView5) or property plot (DataGridView7) for that grid's current row, which must
    ''' exist for CurrentRow.Index to be read.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If xType = True Then

            SaveBLDGData()
            SaveBLDGPNTSData()

            Dim iCtr As Integer = GlobalForms.FDEFacDataEntry.DataGridView5.CurrentRow.Index
            GlobalForms.FDEFacDataEntry.LoadPlotBuildingsPrimary(iCtr)

        Else

            SavePROPData()
            SavePROPPNTSData()

            Dim iCtr As Integer = GlobalForms.FDEFacDataEntry.DataGridView7.CurrentRow.Index
            GlobalForms.FDEFacDataEntry.LoadPlotPropertyPrimary(iCtr)

        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Removes the current point and redraws using whichever row becomes current. The count in
    ''' TextBox1 drops by one but never below zero. Val reads the leading numeric text, so a blank
    ''' box counts as 0.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If xType = True Then

            If DataGridView1.Rows.Count <> 0 Then

                SourceBLDGPNTS.RemoveCurrent()

                If DataGridView1.Rows.Count <> 0 Then

                    Dim iCtr As Integer = DataGridView1.CurrentRow.Index
                    LoadPlot(iCtr)

                End If

            End If

            If Val(TextBox1.Text) = 0 Then
            Else
                TextBox1.Text = Val(TextBox1.Text) - 1
            End If

        Else

            If DataGridView1.Rows.Count <> 0 Then

                SourcePROPPNTS.RemoveCurrent()

                If DataGridView1.Rows.Count <> 0 Then

                    Dim iCtr As Integer = DataGridView1.CurrentRow.Index
                    LoadPlot(iCtr)

                End If

            End If

            If Val(TextBox1.Text) = 0 Then
            Else
                TextBox1.Text = Val(TextBox1.Text) - 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds a point row whose key columns copy the shared values, ID and TIER. X and Y stay empty,
    ''' so LoadPlot returns early until both are entered.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        If xType = True Then

            Dim drv As DataRowView = CType(SourceBLDGPNTS.AddNew(), DataRowView)
            drv(0) = YEAR
            drv(1) = CO
            drv(2) = FACID
            drv(3) = AB
            drv(4) = DIS
            drv(5) = ID
            drv(6) = TIER
            ' The new row is detached from the table until drv.EndEdit, so both GetNextPointID
            ' calls return the same number.
            drv(7) = GetNextPointID().ToString
            drv(8) = GetNextPointID().ToString
            ' Mono's EndEdit on the source leaves an added row out of the table, and its grid shows a blank row for each earlier one until the list is reset.
            drv.EndEdit()
            SourceBLDGPNTS.ResetBindings(False)

            TextBox1.Text = Val(TextBox1.Text) + 1

        Else

            Dim drv As DataRowView = CType(SourcePROPPNTS.AddNew(), DataRowView)
            drv(0) = YEAR
            drv(1) = CO
            drv(2) = FACID
            drv(3) = AB
            drv(4) = DIS
            drv(5) = ID
            drv(6) = GetNextPointID().ToString
            drv(7) = GetNextPointID().ToString
            drv.EndEdit()
            SourcePROPPNTS.ResetBindings(False)

            TextBox1.Text = Val(TextBox1.Text) + 1

        End If

    End Sub

    ''' <summary>
    ''' Takes absolute coordinates and subtracts the parent form's TextBox8 and TextBox9 values
    ''' times 1000 to get relative X and Y. For x = 512345 and TextBox8 = 512, the stored X is 345.
    ''' </summary>
    Public Sub AddBLDGPNTS(ByVal x As Double, ByVal y As Double)

        x = x - (Val(GlobalForms.FDEFacDataEntry.TextBox8.Text) * 1000)
        y = y - (Val(GlobalForms.FDEFacDataEntry.TextBox9.Text) * 1000)

        Dim drv As DataRowView = CType(SourceBLDGPNTS.AddNew(), DataRowView)
        drv(0) = YEAR
        drv(1) = CO
        drv(2) = FACID
        drv(3) = AB
        drv(4) = DIS
        drv(5) = ID
        drv(6) = TIER
        drv(7) = GetNextPointID().ToString
        drv(8) = GetNextPointID().ToString
        drv(9) = x
        drv(10) = y
        drv.EndEdit()
        SourceBLDGPNTS.ResetBindings(False)

        TextBox1.Text = Val(TextBox1.Text) + 1

    End Sub

    ''' <summary>
    ''' Property version of AddBLDGPNTS. It also stores z in column 10, the column HideColumns
    ''' titles Elevation.
    ''' </summary>
    Public Sub AddPROPPNTS(ByVal x As Double, ByVal y As Double, ByVal z As Double)

        x = x - (Val(GlobalForms.FDEFacDataEntry.TextBox8.Text) * 1000)
        y = y - (Val(GlobalForms.FDEFacDataEntry.TextBox9.Text) * 1000)

        Dim drv As DataRowView = CType(SourcePROPPNTS.AddNew(), DataRowView)
        drv(0) = YEAR
        drv(1) = CO
        drv(2) = FACID
        drv(3) = AB
        drv(4) = DIS
        drv(5) = ID
        drv(6) = GetNextPointID().ToString
        drv(7) = GetNextPointID().ToString
        drv(8) = x
        drv(9) = y
        drv(10) = z
        drv.EndEdit()
        SourcePROPPNTS.ResetBindings(False)

        TextBox1.Text = Val(TextBox1.Text) + 1

    End Sub

    ''' <summary>
    ''' Imports points from a text file with one comma-separated line per point and at least three
    ''' fields. Val parses each field, so non-numeric text reads as 0. A line with fewer fields
    ''' throws, which ends the import with the format message and keeps the points already added.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Dim openFileDialog1 As New OpenFileDialog() With {
            .Filter = "All Files (*.*)|*.*",
            .FilterIndex = 2,
            .RestoreDirectory = True
        }

        Dim filepath As String = ""

        If openFileDialog1.ShowDialog() = DialogResult.OK Then

            filepath = openFileDialog1.FileName

        End If

        If filepath = "" Then Exit Sub

        Try

            Using sr As IO.StreamReader = New IO.StreamReader(filepath)
            Dim line As String

            Dim xTemp, yTemp As Double
            Dim zTemp As Single

            Dim zone As Integer
            Dim Easting, Northing As Double
            Dim Hemisphere As Integer

            ' The final ReadLine returns Nothing, which VB treats as equal to an empty string, so
            ' it takes the skip branch before Loop Until ends the loop. Blank lines are skipped
            ' the same way.
            Do
                line = sr.ReadLine()

                If line = "" Then

                Else

                    Dim parts() As String = Split(line, ",")

                    xTemp = CDbl(Val(parts(0)))
                    yTemp = CDbl(Val(parts(1)))
                    zTemp = CSng(Val(parts(2)))

                    If xType = True Then

                        Easting = 0
                        Northing = 0

                        Dim datum As String

                        ' The converter is initialised and its datum set for every line. The
                        ' second field is passed as the first argument and the first field as the
                        ' second. Zone is reset to 0 before each call, and the returned Easting
                        ' and Northing become the point. Building mode ignores the third field.
                        GeoTrans.GeoInitialize()

                        datum = "WGS84"
                        zone = 0

                        GeoTrans.SetDatumInputOutput(datum, "WGS84")

                        GeoTrans.ConvertGeodeticToUTM(yTemp, xTemp, zone, Easting, Northing, Hemisphere)

                        AddBLDGPNTS(Easting, Northing)

                    Else

                        ' Same conversion for property points, except that the third field is kept
                        ' as the elevation.
                        Dim ZoneA As Integer
                        Dim NorthingA As Double = 0
                        Dim EastingA As Double = 0

                        Dim HemisphereA As Integer

                        GeoTrans.GeoInitialize()

                        Dim datumA As String = "WGS84"
                        ZoneA = 0

                        GeoTrans.SetDatumInputOutput(datumA, "WGS84")

                        GeoTrans.ConvertGeodeticToUTM(yTemp, xTemp, ZoneA, EastingA, NorthingA, HemisphereA)

                        AddPROPPNTS(EastingA, NorthingA, zTemp)

                    End If


                End If


            Loop Until line Is Nothing

            End Using

            ' After all lines are added, redraws with the grid's current row highlighted.
            Dim iCtr As Integer = DataGridView1.CurrentRow.Index

            LoadPlot(iCtr)

        Catch Ex As Exception

            MsgBox("The file does not appear to be in the correct format.")

        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim KML As New fdeKMLGetPolygon
        ' Opens the polygon dialog, targeted at the points table of the current mode.
        KML.FormSettings(If(xType, fdeKMLGetPolygon.TrgtCntrl.BLDGPNTS, fdeKMLGetPolygon.TrgtCntrl.PROPNTS))
        KML.ShowDialog()
    End Sub

    ''' <summary>
    ''' When grid column 12 or 13 is edited, its value minus TextBox8 or TextBox9 times 1000 goes
    ''' into the relative X or Y column (9/10 for buildings, 8/9 for property). For 500250 in column
    ''' 12 and TextBox8 = 500, relative X becomes 250. DBNull cells change nothing, and the plot is
    ''' redrawn after any cell edit.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit1(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        If xType = True Then

            If e.ColumnIndex = 12 Then

                Dim TEMP As Single

                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells(12).Value) Then
                Else

                    TEMP = CSng(CDbl(Val(DataGridView1.Rows(e.RowIndex).Cells(12).Value)) - (Val(GlobalForms.FDEFacDataEntry.TextBox8.Text) * 1000))

                    DataGridView1.Rows(e.RowIndex).Cells(9).Value = TEMP

                End If

            ElseIf e.ColumnIndex = 13 Then

                Dim TEMP As Single

                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells(13).Value) Then
                Else

                    TEMP = CSng(CDbl(Val(DataGridView1.Rows(e.RowIndex).Cells(13).Value)) - (Val(GlobalForms.FDEFacDataEntry.TextBox9.Text) * 1000))

                    DataGridView1.Rows(e.RowIndex).Cells(10).Value = TEMP

                End If

            End If

        Else

            If e.ColumnIndex = 12 Then

                Dim TEMP As Single

                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells(12).Value) Then
                Else

                    TEMP = CSng(CDbl(Val(DataGridView1.Rows(e.RowIndex).Cells(12).Value)) - (Val(GlobalForms.FDEFacDataEntry.TextBox8.Text) * 1000))

                    DataGridView1.Rows(e.RowIndex).Cells(8).Value = TEMP

                End If

            ElseIf e.ColumnIndex = 13 Then

                Dim TEMP As Single

                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells(13).Value) Then
                Else

                    TEMP = CSng(CDbl(Val(DataGridView1.Rows(e.RowIndex).Cells(13).Value)) - (Val(GlobalForms.FDEFacDataEntry.TextBox9.Text) * 1000))

                    DataGridView1.Rows(e.RowIndex).Cells(9).Value = TEMP

                End If

            End If

        End If

        Dim iCtr As Integer = DataGridView1.CurrentRow.Index

        LoadPlot(iCtr)

    End Sub

    Private Sub DataGridView1_Click1(sender As Object, e As EventArgs) Handles DataGridView1.Click

        If DataGridView1.CurrentRow Is Nothing Then Exit Sub

        Dim iCtr As Integer = DataGridView1.CurrentRow.Index
        LoadPlot(iCtr)

    End Sub

    Private Sub DataGridView1_KeyUp1(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp

        ' Arrow keys move the current row without raising Click, so Up and Down also redraw here.
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) AndAlso DataGridView1.CurrentRow IsNot Nothing Then

            Dim iCtr As Integer = DataGridView1.CurrentRow.Index
            LoadPlot(iCtr)

        End If

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

    End Sub

    ''' <summary>
    ''' Holds each vertex PointPlot returned by VertexPointPlot until it is added to PlotSurface2D1.
    ''' </summary>
    Private WithEvents C As Object

End Class
