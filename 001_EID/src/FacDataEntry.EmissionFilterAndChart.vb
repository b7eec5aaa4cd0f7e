' Handles the emissions grid of the facility data-entry form and draws the site plan chart. Grid
' actions open edit or new-record dialogs, delete the selected emission rows along with their
' excess rows in the Jet database, and filter the bound SourceEms view by the device and process
' chosen in two toolbar combo boxes. The two Populate methods fill those combo boxes from the
' DEVICE and PROCESS tables. The two LoadPlot methods rebuild the NPlot surface from the building
' and property grids; BuildingOutlinePlot widens the shared minX, minY, maxX, maxY and BoundsSet
' fields, which the LoadPlot methods reset before drawing and read afterwards to pad the view.
' Every query is keyed by the form's FACID, CO, AB, DIS and YEAR values.
Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the emission editor for the current row. ToolStripMenuItem20 runs the same steps, so a
    ''' change here should be made there too.
    ''' </summary>
    Private Sub DataGridView4_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView4.DoubleClick
        ' An empty grid has no current row, and CurrentRow.Index below would fail.
        If DataGridView4.RowCount = 0 Then Exit Sub

        Dim RowIndex As Integer
        Dim NewRecord1 As New fdeEmissionsSub

        NewRecord1.SetNewRecord(False)

        If DataGridView4.SelectedRows.Count <> 0 Then
            ' CurrentRow picks the record, not the first selected row, so with several rows
            ' selected only the row holding the focus cell is edited.
            RowIndex = DataGridView4.CurrentRow.Index
            ' Columns 3, 4 and 0 supply the device, process and pollutant parts of the key, the
            ' same columns the delete handler binds to DEV, PROID and POL.
            NewRecord1.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView4.Item(3, RowIndex).Value, DataGridView4.Item(4, RowIndex).Value, DataGridView4.Item(0, RowIndex).Value)
        Else
            MessageBox.Show("Please select a row to edit.", "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Only the T, C and U emission types are forwarded. Any other EMSType leaves the dialog's
        ' pollutant type as it was set up.
        Select Case EMSType
            Case "T"
                NewRecord1.SetPolType("T")
            Case "C"
                NewRecord1.SetPolType("C")
            Case "U"
                NewRecord1.SetPolType("U")
        End Select

        ' The dialog is modal, and nothing here rebinds the grid after it closes.
        NewRecord1.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem21_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem21.Click
        ' The count shown is the number of selected rows; each one removes its EMISSION record and
        ' the EXCESS records sharing its key.
        If MsgBox("You are about to delete " & DataGridView4.SelectedRows.Count & " record(s) and" &
                  " all associated child records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            Dim Qry As String
            ' One connection serves every row of the batch and is closed only after the loop.
            Dim Connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As New OleDb.OleDbCommand

            command.Connection = Connection
            command.Connection.Open()

            ' Walks the selection from last to first. Each pass issues two deletes built from the
            ' same eight key values.
            For x As Integer = DataGridView4.SelectedRows.Count - 1 To 0 Step -1
                Qry = ""
                Qry = "DELETE * FROM EMISSION WHERE"
                Qry = Qry & " FACID=?"
                Qry = Qry & " AND CO=?"
                Qry = Qry & " AND AB=?"
                Qry = Qry & " AND DIS=?"
                Qry = Qry & " AND YEAR=?"
                Qry = Qry & " AND DEV=?"
                Qry = Qry & " AND PROID=?"
                Qry = Qry & " AND POL=?"
                command.CommandText = Qry
                ' Parameters.Clear is needed because the command object is reused. OLE DB binds ?
                ' placeholders by position, so the AddWithValue order must match the order of the
                ' conditions in the text, whatever names are given.
                command.Parameters.Clear()
                ' FACID, CO and YEAR are converted with CDbl, while AB and DIS are passed as
                ' strings, so each key column is compared with that type.
                command.Parameters.AddWithValue("FACID", CDbl(FACID))
                command.Parameters.AddWithValue("CO", CDbl(CO))
                command.Parameters.AddWithValue("AB", AB)
                command.Parameters.AddWithValue("DIS", DIS)
                command.Parameters.AddWithValue("YEAR", CDbl(YEAR))
                ' A blank or non-numeric cell makes CDbl throw, which ends the loop part way with
                ' earlier rows already deleted.
                command.Parameters.AddWithValue("DEV", CDbl(DataGridView4.SelectedRows(x).Cells(3).Value))
                command.Parameters.AddWithValue("PROID", CDbl(DataGridView4.SelectedRows(x).Cells(4).Value))
                command.Parameters.AddWithValue("POL", CDbl(DataGridView4.SelectedRows(x).Cells(0).Value))
                command.ExecuteNonQuery()

                Qry = ""
                ' The EXCESS delete reuses the identical key, so it removes the child records that
                ' belong to the emission row just deleted.
                Qry = "DELETE * FROM EXCESS WHERE"
                Qry = Qry & " FACID=?"
                Qry = Qry & " AND CO=?"
                Qry = Qry & " AND AB=?"
                Qry = Qry & " AND DIS=?"
                Qry = Qry & " AND YEAR=?"
                Qry = Qry & " AND DEV=?"
                Qry = Qry & " AND PROID=?"
                Qry = Qry & " AND POL=?"
                command.CommandText = Qry
                command.Parameters.Clear()
                command.Parameters.AddWithValue("FACID", CDbl(FACID))
                command.Parameters.AddWithValue("CO", CDbl(CO))
                command.Parameters.AddWithValue("AB", AB)
                command.Parameters.AddWithValue("DIS", DIS)
                command.Parameters.AddWithValue("YEAR", CDbl(YEAR))
                command.Parameters.AddWithValue("DEV", CDbl(DataGridView4.SelectedRows(x).Cells(3).Value))
                command.Parameters.AddWithValue("PROID", CDbl(DataGridView4.SelectedRows(x).Cells(4).Value))
                command.Parameters.AddWithValue("POL", CDbl(DataGridView4.SelectedRows(x).Cells(0).Value))
                command.ExecuteNonQuery()
            Next

            Connection.Close()

            ' Rebinds the emission grid and refreshes the tree so the removed rows disappear from
            ' both.
            EmsDataBind()
            UpdateTreeView1()

        End If
    End Sub

    ''' <summary>
    ''' Builds a BindingSource filter expression from the device text (ComboBox1) and the process
    ''' text (ComboBox2). The values are inserted unquoted and compare as numbers: for example,
    ''' device 12 and process 3 give "DevID=12 AND ProID=3".
    ''' </summary>
    Public Sub FilterRecords()
        ' When both boxes are blank, the current filter is left in place; ClearFilter is what
        ' removes it.
        If Not (ToolStripComboBox1.Text = "" And ToolStripComboBox2.Text = "") Then
            If ToolStripComboBox1.Text = "" And ToolStripComboBox2.Text <> "" Then
                SourceEms.Filter = "ProID=" & ToolStripComboBox2.Text
            ElseIf ToolStripComboBox1.Text <> "" And ToolStripComboBox2.Text = "" Then
                SourceEms.Filter = "DevID=" & ToolStripComboBox1.Text
            ElseIf ToolStripComboBox1.Text <> "" And ToolStripComboBox2.Text <> "" Then
                SourceEms.Filter = "DevID=" & ToolStripComboBox1.Text & " AND ProID=" & ToolStripComboBox2.Text
            End If
        End If

        ' RowCount is read after the filter is set, so the label shows the number of rows still
        ' visible.
        ToolStripStatusLabel4.Text = "Pollutant Count: " & Me.DataGridView4.RowCount
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        FilterRecords()
    End Sub

    ''' <summary>
    ''' Pressing Enter in either combo box applies the filter the same way as the toolbar button.
    ''' </summary>
    Private Sub ToolStripComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripComboBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            FilterRecords()
        End If
    End Sub

    Private Sub ToolStripComboBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripComboBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            FilterRecords()
        End If
    End Sub

    ''' <summary>
    ''' Fills the device combo with the distinct DEV values for the current facility key, preceded
    ''' by a blank entry.
    ''' </summary>
    Public Sub PopulateDeviceCombo()
        ' Any exception ends the method silently. The combo then keeps the blank entry plus
        ' whatever rows were read before the failure.
        Try

            Dim dataReader As OleDb.OleDbDataReader
            Dim Connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As New OleDb.OleDbCommand

            ToolStripComboBox1.Items.Clear()
            ' The blank first item, selected below, means no device filter applies by default.
            ToolStripComboBox1.Items.Add("")

            ' GROUP BY returns each DEV once even when several DEVICE rows share it. Parameters
            ' follow the placeholder order FACID, CO, AB, DIS, YEAR.
            command.CommandText = "SELECT DEV FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? GROUP BY DEV"
            command.Parameters.AddWithValue("FACID", CDbl(FACID))
            command.Parameters.AddWithValue("CO", CDbl(CO))
            command.Parameters.AddWithValue("AB", AB)
            command.Parameters.AddWithValue("DIS", DIS)
            command.Parameters.AddWithValue("YEAR", CDbl(YEAR))
            command.Connection = Connection
            command.Connection.Open()

            dataReader = command.ExecuteReader()

            Do While dataReader.Read()
                ToolStripComboBox1.Items.Add(dataReader.Item("DEV").ToString)
            Loop

            ToolStripComboBox1.SelectedIndex = 0

            dataReader.Close()
            Connection.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like PopulateDeviceCombo but reads distinct PROID values from PROCESS into ComboBox2,
    ''' with the same blank first entry and the same silent exit on any exception.
    ''' </summary>
    Public Sub PopulateProcessCombo()
        Try

            Dim dataReader As OleDb.OleDbDataReader
            Dim Connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As New OleDb.OleDbCommand

            ToolStripComboBox2.Items.Clear()
            ToolStripComboBox2.Items.Add("")

            command.CommandText = "SELECT PROID FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? GROUP BY PROID"
            command.Parameters.AddWithValue("FACID", CDbl(FACID))
            command.Parameters.AddWithValue("CO", CDbl(CO))
            command.Parameters.AddWithValue("AB", AB)
            command.Parameters.AddWithValue("DIS", DIS)
            command.Parameters.AddWithValue("YEAR", CDbl(YEAR))
            command.Connection = Connection
            command.Connection.Open()

            dataReader = command.ExecuteReader()

            Do While dataReader.Read()
                ToolStripComboBox2.Items.Add(dataReader.Item("PROID").ToString)
            Loop

            ToolStripComboBox2.SelectedIndex = 0

            dataReader.Close()
            Connection.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ClearFilter()
    End Sub

    ''' <summary>
    ''' Blanking both combo boxes stops a later FilterRecords call from reapplying the old values.
    ''' RemoveFilter then shows every row again.
    ''' </summary>
    Public Sub ClearFilter()
        ToolStripComboBox1.Text = ""
        ToolStripComboBox2.Text = ""
        SourceEms.RemoveFilter()
        ToolStripStatusLabel4.Text = "Pollutant Count: " & DataGridView4.RowCount
    End Sub

    ''' <summary>
    ''' Opens the new-emission dialog with device and process pre-filled from the combo texts, which
    ''' may be blank when no filter is chosen.
    ''' </summary>
    Private Sub ToolStripMenuItem19_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem19.Click
        Dim NewRecord1 As New fdeNewEmissionRecord

        NewRecord1.SetPolFormType(EMSType, False)
        NewRecord1.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, ToolStripComboBox1.Text, ToolStripComboBox2.Text)

        NewRecord1.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem20_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem20.Click
        If DataGridView4.RowCount = 0 Then Exit Sub

        Dim RowIndex As Integer
        Dim NewRecord1 As New fdeEmissionsSub

        NewRecord1.SetNewRecord(False)

        If DataGridView4.SelectedRows.Count <> 0 Then
            RowIndex = DataGridView4.CurrentRow.Index
            NewRecord1.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView4.Item(3, RowIndex).Value, DataGridView4.Item(4, RowIndex).Value, DataGridView4.Item(0, RowIndex).Value)
        Else
            MessageBox.Show("Please select a row to edit.", "Edit Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Select Case EMSType
            Case "T"
                NewRecord1.SetPolType("T")
            Case "C"
                NewRecord1.SetPolType("C")
            Case "U"
                NewRecord1.SetPolType("U")
        End Select

        NewRecord1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Redraws the site plan with property outlines from DataGridView7, drawing row CurrentPoint in
    ''' red and the others in blue, plus buildings in black when enabled. CurrentPoint is matched
    ''' against row indexes, so a value outside the grid, such as -1, highlights nothing.
    ''' </summary>
    Public Sub LoadPlotPropertyPrimary(CurrentPoint As Integer)

        ' In UTM mode, XLabel and YLabel hold the facility origin scaled by 1000, the same offset
        ' added to every plotted point. In relative mode the origin is 0, 0.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            XLabel.Text = Val(TextBox8.Text) * 1000
            YLabel.Text = Val(TextBox9.Text) * 1000
        Else
            XLabel.Text = 0
            YLabel.Text = 0
        End If

        ' Clear removes every earlier plot, so each layer is added again in this order: grid,
        ' outlines, padding markers, origin marker, label.
        PlotSurface2D1.Clear()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            Me.PlotSurface2D1.Title = "UTM WGS84"
        Else
            Me.PlotSurface2D1.Title = "Relative Coordinates"
        End If

        Me.PlotSurface2D1.BackColor = Color.Empty

        ' Reset here because BuildingOutlinePlot only widens the bounds. Without this, the extent of the previous
        ' drawing would carry over.
        minX = 0
        minY = 0
        maxX = 0
        maxY = 0
        BoundsSet = False

        Dim grid1 As New NPlot.Grid()
        grid1.VerticalGridType = NPlot.Grid.GridType.Coarse
        grid1.HorizontalGridType = NPlot.Grid.GridType.Coarse
        Me.PlotSurface2D1.Add(grid1)

        If Me.DisplayPropertyDataToolStripMenuItem.Checked = True Then
            Dim z As Integer = 0
            Do While Not z = DataGridView7.Rows.Count
                If z = CurrentPoint Then
                    ' The returned plot is added to the surface at once, so the field C only ever
                    ' holds the latest outline.
                    C = PropertyOutlinePlot(Color.Red, FACID, CO, AB, DIS, YEAR, DataGridView7.Rows(z).Cells(0).Value)
                Else
                    C = PropertyOutlinePlot(Color.Blue, FACID, CO, AB, DIS, YEAR, DataGridView7.Rows(z).Cells(0).Value)
                End If
                Me.PlotSurface2D1.Add(C) 'NPLOT
                z = z + 1
            Loop
        End If

        If Me.DisplayBuildingDataToolStripMenuItem.Checked = True Then
            Dim y As Integer = 0
            Do While Not y = DataGridView5.Rows.Count
                ' Columns 0 and 1 give the building ID and tier. Each building outline widens the
                ' shared bounds used for padding below.
                C = BuildingOutlinePlot(Color.Black, FACID, CO, AB, DIS, YEAR, DataGridView5.Rows(y).Cells(0).Value, DataGridView5.Rows(y).Cells(1).Value)
                Me.PlotSurface2D1.Add(C) 'NPLOT
                y = y + 1
            Loop
        End If

        ' A transparent marker is invisible but still counts toward the axis range. Two of them
        ' placed ten times Zi beyond the bounds leave a margin around the outlines: with X bounds
        ' 100 to 200 and Zi of 2, the markers sit at 80 and 220.
        Dim xMarker As New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim xPointPlot As New NPlot.PointPlot(xMarker)

        Dim UTMX As New ArrayList
        Dim UTMY As New ArrayList

        UTMX.Clear()
        UTMY.Clear()

        ' If nothing widened the bounds, they are still 0, and the markers sit ten times Zi either
        ' side of zero.
        UTMX.Add(minX - (10 * Zi))
        UTMY.Add(minY - (10 * Zi))
        UTMX.Add(maxX + (10 * Zi))
        UTMY.Add(maxY + (10 * Zi))

        xPointPlot.AbscissaData = UTMX
        xPointPlot.DataSource = UTMY

        Me.PlotSurface2D1.Add(xPointPlot)

        If Me.ShowFacilityOriginToolStripMenuItem.Checked = True Then
            Dim aMarker As New NPlot.Marker(NPlot.Marker.MarkerType.Cross2, 6, New Pen(Color.Green, 2))
            Dim aPointPlot As New NPlot.PointPlot(aMarker)

            Dim UTMX1 As New ArrayList
            Dim UTMY1 As New ArrayList
            Dim Fac As New ArrayList
            Dim mX As Single
            Dim mY As Single

            UTMX1.Clear()
            UTMY1.Clear()

            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
                ' mX starts at 0 as a Single, so it ends up as just the scaled origin.
                mX = mX + Val(TextBox8.Text) * 1000
                mY = mY + Val(TextBox9.Text) * 1000
                UTMX1.Add(mX)
                UTMY1.Add(mY)
                Fac.Add("Facility Origin")
            Else
                UTMX1.Add(0)
                UTMY1.Add(0)
                Fac.Add("Facility Origin")
            End If

            aPointPlot.AbscissaData = UTMX1
            aPointPlot.DataSource = UTMY1

            Me.PlotSurface2D1.Add(aPointPlot)

            ' The label reuses the origin's coordinate lists so the text sits to the right of the
            ' green cross.
            If Me.ShowLabelsToolStripMenuItem.Checked = True Then
                Dim labelPlot As NPlot.LabelPointPlot = New NPlot.LabelPointPlot

                labelPlot.AbscissaData = UTMX1
                labelPlot.DataSource = UTMY1
                labelPlot.TextData = Fac
                labelPlot.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
                labelPlot.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)

                Me.PlotSurface2D1.Add(labelPlot)
            End If
        End If

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            Me.PlotSurface2D1.XAxis1.Label = "East (m)"
            Me.PlotSurface2D1.YAxis1.Label = "North (m)"
            ToolStripStatusLabel2.Text = "E:"
            ToolStripStatusLabel3.Text = "N:"
        Else
            Me.PlotSurface2D1.XAxis1.Label = "X (m)"
            Me.PlotSurface2D1.YAxis1.Label = "Y (m)"
            ToolStripStatusLabel2.Text = "X:"
            ToolStripStatusLabel3.Text = "Y:"
        End If

        ' An aspect ratio of 1.0 gives one metre the same length on both axes, so outlines are not
        ' stretched.
        Me.PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            ' Fixed digit formats print full easting and northing values, and the surface's own
            ' coordinate readout is turned off in this mode.
            Me.PlotSurface2D1.XAxis1.NumberFormat = "{000000}"
            Me.PlotSurface2D1.YAxis1.NumberFormat = "{0000000}"
            Me.PlotSurface2D1.ShowCoordinates = False
        Else
            Me.PlotSurface2D1.ShowCoordinates = True
        End If

        Me.PlotSurface2D1.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors LoadPlotPropertyPrimary with the roles swapped: the building at row CurrentPoint of
    ''' DataGridView5 is red, other buildings are blue, and property outlines are black.
    ''' </summary>
    Public Sub LoadPlotBuildingsPrimary(CurrentPoint As Integer)

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            XLabel.Text = Val(TextBox8.Text) * 1000
            YLabel.Text = Val(TextBox9.Text) * 1000
        Else
            XLabel.Text = 0
            YLabel.Text = 0
        End If

        PlotSurface2D1.Clear()

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            Me.PlotSurface2D1.Title = "UTM WGS84"
        Else
            Me.PlotSurface2D1.Title = "Relative Coordinates"
        End If

        Me.PlotSurface2D1.BackColor = Color.Empty

        ' The bounds must be reset before the building loop because BuildingOutlinePlot only
        ' widens them.
        minX = 0
        minY = 0
        maxX = 0
        maxY = 0
        BoundsSet = False

        Dim grid1 As New NPlot.Grid()
        grid1.VerticalGridType = NPlot.Grid.GridType.Coarse
        grid1.HorizontalGridType = NPlot.Grid.GridType.Coarse
        Me.PlotSurface2D1.Add(grid1)

        If Me.DisplayBuildingDataToolStripMenuItem.Checked = True Then
            Dim b As Integer = 0
            Do While Not b = DataGridView5.Rows.Count
                If b = CurrentPoint Then
                    ' The highlighted building is itself one of the outlines that widen the
                    ' bounds, so the padding always takes it in.
                    C = BuildingOutlinePlot(Color.Red, FACID, CO, AB, DIS, YEAR, DataGridView5.Rows(b).Cells(0).Value, DataGridView5.Rows(b).Cells(1).Value)
                Else
                    C = BuildingOutlinePlot(Color.Blue, FACID, CO, AB, DIS, YEAR, DataGridView5.Rows(b).Cells(0).Value, DataGridView5.Rows(b).Cells(1).Value)
                End If
                Me.PlotSurface2D1.Add(C) 'NPLOT
                b = b + 1
            Loop
        End If

        If Me.DisplayPropertyDataToolStripMenuItem.Checked = True Then
            Dim p As Integer = 0
            Do While Not p = DataGridView7.Rows.Count
                C = PropertyOutlinePlot(Color.Black, FACID, CO, AB, DIS, YEAR, DataGridView7.Rows(p).Cells(0).Value)
                Me.PlotSurface2D1.Add(C) 'NPLOT
                p = p + 1
            Loop
        End If

        Dim xMarker As New NPlot.Marker(NPlot.Marker.MarkerType.Cross1, 6, New Pen(Color.Transparent, 2))
        Dim xPointPlot As New NPlot.PointPlot(xMarker)

        Dim UTMX As New ArrayList
        Dim UTMY As New ArrayList

        UTMX.Clear()
        UTMY.Clear()

        ' These padding markers use the bounds as left after both outline layers have been drawn.
        UTMX.Add(minX - (10 * Zi))
        UTMY.Add(minY - (10 * Zi))
        UTMX.Add(maxX + (10 * Zi))
        UTMY.Add(maxY + (10 * Zi))

        xPointPlot.AbscissaData = UTMX
        xPointPlot.DataSource = UTMY

        Me.PlotSurface2D1.Add(xPointPlot)

        If Me.ShowFacilityOriginToolStripMenuItem.Checked = True Then
            Dim aMarker As New NPlot.Marker(NPlot.Marker.MarkerType.Cross2, 6, New Pen(Color.Green, 2))
            Dim aPointPlot As New NPlot.PointPlot(aMarker)

            Dim UTMX1 As New ArrayList
            Dim UTMY1 As New ArrayList
            Dim Fac As New ArrayList
            Dim mX As Single
            Dim mY As Single

            UTMX1.Clear()
            UTMY1.Clear()

            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
                mX = mX + Val(TextBox8.Text) * 1000
                mY = mY + Val(TextBox9.Text) * 1000
                UTMX1.Add(mX)
                UTMY1.Add(mY)
                Fac.Add("Facility Origin")
            Else
                UTMX1.Add(0)
                UTMY1.Add(0)
                Fac.Add("Facility Origin")
            End If

            aPointPlot.AbscissaData = UTMX1
            aPointPlot.DataSource = UTMY1

            Me.PlotSurface2D1.Add(aPointPlot)

            If Me.ShowLabelsToolStripMenuItem.Checked = True Then
                Dim labelPlot As NPlot.LabelPointPlot = New NPlot.LabelPointPlot

                labelPlot.AbscissaData = UTMX1
                labelPlot.DataSource = UTMY1
                labelPlot.TextData = Fac
                labelPlot.LabelTextPosition = NPlot.LabelPointPlot.LabelPositions.Right
                labelPlot.Marker = New NPlot.Marker(NPlot.Marker.MarkerType.None, 2)

                Me.PlotSurface2D1.Add(labelPlot)
            End If
        End If

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            Me.PlotSurface2D1.XAxis1.Label = "East (m)"
            Me.PlotSurface2D1.YAxis1.Label = "North (m)"
            ToolStripStatusLabel2.Text = "E:"
            ToolStripStatusLabel3.Text = "N:"
        Else
            Me.PlotSurface2D1.XAxis1.Label = "X (m)"
            Me.PlotSurface2D1.YAxis1.Label = "Y (m)"
            ToolStripStatusLabel2.Text = "X:"
            ToolStripStatusLabel3.Text = "Y:"
        End If

        Me.PlotSurface2D1.AddAxesConstraint(New NPlot.AxesConstraint.AspectRatio(1.0, NPlot.PlotSurface2D.XAxisPosition.Top, NPlot.PlotSurface2D.YAxisPosition.Left))

        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            Me.PlotSurface2D1.XAxis1.NumberFormat = "{000000}"
            Me.PlotSurface2D1.YAxis1.NumberFormat = "{0000000}"
            Me.PlotSurface2D1.ShowCoordinates = False
        Else
            Me.PlotSurface2D1.ShowCoordinates = True
        End If

        Me.PlotSurface2D1.Refresh()
    End Sub

    ''' <summary>
    ''' Reads one building outline's points in PLOTORDER and returns them as a closed line plot in
    ''' PColor. The parameters shadow the form fields of the same names, so the key comes from the
    ''' caller. Every point also widens the form-wide bounds, in the offset coordinates actually
    ''' plotted.
    ''' </summary>
    Public Function BuildingOutlinePlot(PColor As Color, FACID As String, CO As String, AB As String, DIS As String, Year As String, ID As String, TIER As String) As NPlot.LinePlot
        Dim QRY As String = ""
        Dim bQRY As Boolean = True
        Dim UTMEx As Single
        Dim UTMNy As Single

        Dim Connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim command As New OleDb.OleDbCommand
        Dim dataReader As OleDb.OleDbDataReader

        ' Seven ? placeholders, bound by position to the parameters below; ID and TIER are
        ' converted to numbers.
        QRY = "SELECT * FROM BLDGPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND ID=? AND TIER=? ORDER BY PLOTORDER"
        command.CommandText = QRY
        command.Parameters.AddWithValue("FACID", CDbl(FACID))
        command.Parameters.AddWithValue("CO", CDbl(CO))
        command.Parameters.AddWithValue("AB", AB)
        command.Parameters.AddWithValue("DIS", DIS)
        command.Parameters.AddWithValue("YEAR", CDbl(Year))
        command.Parameters.AddWithValue("ID", CDbl(ID))
        command.Parameters.AddWithValue("TIER", CDbl(TIER))
        command.Connection = Connection
        command.Connection.Open()

        dataReader = command.ExecuteReader()
        Dim UtmPts1 As New NPlot.LinePlot
        Dim UTMX As New ArrayList
        Dim UTMY As New ArrayList
        UTMX.Clear()
        UTMY.Clear()

        Do While dataReader.Read()
            ' A row with a missing UTME or UTMN ends the read at once and returns a plot with no
            ' data and no colour set. Bounds widened by earlier rows stay widened.
            If IsDBNull(dataReader.Item("UTME")) Or IsDBNull(dataReader.Item("UTMN")) Then
                dataReader.Close()
                Connection.Close()
                Return UtmPts1
            End If

            Dim X As Single
            Dim Y As Single

            X = Val(dataReader.Item("UTME").ToString)
            Y = Val(dataReader.Item("UTMN").ToString)

            ' bQRY is True only for the first row, so UTMEx and UTMNy keep the first raw point for
            ' closing the outline.
            If bQRY = True Then
                UTMEx = X
                UTMNy = Y
            End If

            ' UTM mode shifts each point by the facility origin scaled by 1000; for example,
            ' origin text 350.2 adds 350200.
            If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
                X = X + Val(TextBox8.Text) * 1000
                Y = Y + Val(TextBox9.Text) * 1000
            End If

            UTMX.Add(X)
            UTMY.Add(Y)

            ' The first point seeds each bound, and later points only widen it.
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
            ' Example: after a reset, a first point at X 50 finds minX 0 not greater than 50, so
            ' the ElseIf seeds minX with 50. BoundsSet then stays True across later outlines, so a
            ' later point at 80 only moves maxX.
            BoundsSet = True

            bQRY = False
        Loop

        dataReader.Close()
        Connection.Close()

        ' The saved first point gets the same origin offset the loop gave the others.
        If ShowCoordinatesInUTMWGS84ToolStripMenuItem.Checked = True Then
            UTMEx = UTMEx + Val(TextBox8.Text) * 1000
            UTMNy = UTMNy + Val(TextBox9.Text) * 1000
        End If

        ' Appending the first point again closes the polygon, so four corners are drawn from five
        ' points. With no rows at all, the plot holds only this one point: zero, or the origin in
        ' UTM mode.
        UTMX.Add(UTMEx)
        UTMY.Add(UTMNy)

        UtmPts1.AbscissaData = UTMX
        UtmPts1.DataSource = UTMY
        UtmPts1.Color = PColor

        Return UtmPts1
    End Function

End Class
