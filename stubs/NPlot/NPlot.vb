' Stands in for the NPlot charting library (NPlot.dll): the plot types the code builds, and a
' PlotSurface2D control that draws their line and point data scaled to the control (equal scales
' under an AspectRatio constraint) with grid, title and axis labels, pans and zooms with the mouse, and prints it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace NPlot

    Public Class Grid
        Public Enum GridType
            None
            Coarse
        End Enum
        Public Property VerticalGridType As GridType = GridType.Coarse
        Public Property HorizontalGridType As GridType = GridType.Coarse
    End Class

    Public Class Marker
        Public Enum MarkerType
            Cross1
            Cross2
            Circle
            None
        End Enum
        Private ReadOnly Kind As MarkerType, Size As Integer, Pen As Pen
        Public Sub New(type As MarkerType, size As Integer)
            Me.New(type, size, New Pen(Color.Black))
        End Sub
        Public Sub New(type As MarkerType, size As Integer, pen As Pen)
            Kind = type : Me.Size = size : Me.Pen = pen
        End Sub
        Friend Sub Draw(g As Graphics, p As PointF)
            Dim h = Size / 2.0F
            Select Case Kind
                Case MarkerType.Cross1
                    g.DrawLine(Pen, p.X - h, p.Y - h, p.X + h, p.Y + h) : g.DrawLine(Pen, p.X - h, p.Y + h, p.X + h, p.Y - h)
                Case MarkerType.Cross2
                    g.DrawLine(Pen, p.X - h, p.Y, p.X + h, p.Y) : g.DrawLine(Pen, p.X, p.Y - h, p.X, p.Y + h)
                Case MarkerType.Circle
                    g.DrawEllipse(Pen, p.X - h, p.Y - h, Size, Size)
            End Select
        End Sub
    End Class

    ' Common part of the plots: y values in DataSource, x values in AbscissaData (index if none).
    Public MustInherit Class SequencePlot
        Public Property AbscissaData As Object
        Public Property DataSource As Object
        Friend Function Points() As List(Of PointF)
            Dim ys As New List(Of Double), xs As New List(Of Double), r As New List(Of PointF)
            If TypeOf DataSource Is IEnumerable Then ys.AddRange(From v In CType(DataSource, IEnumerable) Select CDbl(v))
            If TypeOf AbscissaData Is IEnumerable Then xs.AddRange(From v In CType(AbscissaData, IEnumerable) Select CDbl(v))
            For i = 0 To ys.Count - 1
                r.Add(New PointF(If(i < xs.Count, xs(i), i), ys(i)))
            Next
            Return r
        End Function
    End Class

    Public Class LinePlot
        Inherits SequencePlot
        Public Property Color As Color = Color.Black
    End Class

    Public Class PointPlot
        Inherits SequencePlot
        Public Property Marker As Marker
        Public Sub New(marker As Marker)
            Me.Marker = marker
        End Sub
    End Class

    Public Class LabelPointPlot
        Inherits PointPlot
        Public Enum LabelPositions
            Right
        End Enum
        Public Property TextData As Object
        Public Property LabelTextPosition As LabelPositions = LabelPositions.Right
        Public Sub New()
            MyBase.New(New Marker(Marker.MarkerType.Circle, 6))
        End Sub
    End Class

    Public Class Axis
        Public Property Label As String = ""
        Public Property NumberFormat As String
    End Class

    Public Class PlotSurface2D
        Public Enum XAxisPosition
            Top
            Bottom
        End Enum
        Public Enum YAxisPosition
            Left
            Right
        End Enum
    End Class

    Public MustInherit Class AxesConstraint
        ' World units per pixel along x over those along y, held fixed.
        Public Class AspectRatio
            Inherits AxesConstraint
            Friend ReadOnly Ratio As Double
            ''' <summary>
            ''' Only the ratio is kept: holdFixedX and holdFixedY are ignored in this stub, and Draw
            ''' shrinks the larger scale about the plot's centre, whereas NPlot uses them to choose
            ''' which x and y axis the constraint holds fixed.
            ''' </summary>
            Public Sub New(a As Double, holdFixedX As PlotSurface2D.XAxisPosition, holdFixedY As PlotSurface2D.YAxisPosition)
                Ratio = a
            End Sub
        End Class
    End Class

End Namespace

Namespace NPlot.Windows

    Public Class PlotSurface2D
        Inherits Control

        Public Class Interactions
            Public MustInherit Class Interaction
            End Class
            Public Class HorizontalDrag : Inherits Interaction : End Class
            Public Class VerticalDrag : Inherits Interaction : End Class
            Public Class RubberBandSelection : Inherits Interaction : End Class
            ''' <summary>
            ''' Adding a guideline changes nothing in this stub, because no guideline is ever drawn;
            ''' NPlot draws a line that follows the mouse across the plot.
            ''' </summary>
            Public Class HorizontalGuideline : Inherits Interaction : End Class
            Public Class VerticalGuideline : Inherits Interaction : End Class
            Public Class AxisDrag
                Inherits Interaction
                ''' <summary>
                ''' The argument is ignored in this stub. Here an AxisDrag zooms both axes about
                ''' their centres on a drag anywhere in the control, whereas NPlot's AxisDrag acts
                ''' on a drag that starts on an axis.
                ''' </summary>
                Public Sub New(enableDragWithCtr As Boolean)
                End Sub
            End Class
        End Class

        Private ReadOnly Drawables As New List(Of Object), Constraints As New List(Of AxesConstraint)
        Private ReadOnly ActiveInteractions As New List(Of Interactions.Interaction)
        Private X1, Y1 As Axis

        Public Sub New()
            DoubleBuffered = True : ResizeRedraw = True
        End Sub

        Public Property AutoScaleAutoGeneratedAxes As Boolean
        Public Property AutoScaleTitle As Boolean
        Public Property DateTimeToolTip As Boolean
        ''' <summary>
        ''' Only stored in this stub and never drawn, unlike NPlot, which draws the legend when one
        ''' is set.
        ''' </summary>
        Public Property Legend As Object
        Public Property LegendZOrder As Integer
        ''' <summary>
        ''' Only stored in this stub, whereas NPlot's Windows surface shows it as the menu for a
        ''' right click.
        ''' </summary>
        Public Property RightMenu As Object
        ''' <summary>
        ''' Only stored in this stub, whereas NPlot shows the world coordinates under the mouse
        ''' pointer when this is True.
        ''' </summary>
        Public Property ShowCoordinates As Boolean
        Public Property SmoothingMode As SmoothingMode
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Arial", 14.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        ''' <summary>
        ''' Never drawn in this stub, where only XAxis1 and YAxis1 get ticks and labels; NPlot also
        ''' draws the second axes when they are set.
        ''' </summary>
        Public Property XAxis2 As Axis
        Public Property YAxis2 As Axis
        Public Property XAxis1 As Axis
            Get
                If X1 Is Nothing Then X1 = New Axis
                Return X1
            End Get
            Set(value As Axis)
                X1 = value
            End Set
        End Property
        Public Property YAxis1 As Axis
            Get
                If Y1 Is Nothing Then Y1 = New Axis
                Return Y1
            End Get
            Set(value As Axis)
                Y1 = value
            End Set
        End Property

        Public Sub Clear()
            Drawables.Clear() : Constraints.Clear() : X1 = Nothing : Y1 = Nothing : View = Nothing
        End Sub
        Public Sub Add(p As Object)
            Drawables.Add(p)
        End Sub
        Public Sub AddAxesConstraint(c As AxesConstraint)
            Constraints.Add(c)
        End Sub
        Public Sub AddInteraction(i As Interactions.Interaction)
            If Not ActiveInteractions.Contains(i) Then ActiveInteractions.Add(i)
        End Sub
        Public Sub RemoveInteraction(i As Interactions.Interaction)
            ActiveInteractions.Remove(i)
        End Sub

        ' Prints the plot on one page; with preview True it opens a print preview first.
        Public Sub Print(preview As Boolean)
            Using doc As New PrintDocument()
                ' Mono's printer graphics place text at another scale than lines: the page gets the plot as a picture.
                AddHandler doc.PrintPage, Sub(s, e)
                                              Using bmp As New Bitmap(e.MarginBounds.Width * 3, e.MarginBounds.Height * 3), g = Graphics.FromImage(bmp)
                                                  g.Clear(Color.White) : g.ScaleTransform(3, 3)
                                                  Draw(g, New Rectangle(0, 0, e.MarginBounds.Width, e.MarginBounds.Height))
                                                  e.Graphics.DrawImage(bmp, e.MarginBounds)
                                              End Using
                                          End Sub
                If preview Then
                    Using dlg As New PrintPreviewDialog With {.Document = doc}
                        ' Mono's preview print button does nothing and leaves the preview's controller on the document: the first toolbar button prints here.
                        For Each tb In dlg.Controls.OfType(Of ToolBar)()
                            AddHandler tb.ButtonClick, Sub(s, e)
                                                           If tb.Buttons.IndexOf(e.Button) <> 0 Then Exit Sub
                                                           doc.PrintController = New StandardPrintController()
                                                           doc.Print()
                                                           dlg.Close()
                                                       End Sub
                        Next
                        dlg.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
            If Not Band.IsEmpty Then
                Using p As New Pen(Color.Gray) With {.DashStyle = DashStyle.Dash} : e.Graphics.DrawRectangle(p, Band) : End Using
            End If
        End Sub

        ' The interactions added: pan (drag), zoom to a dragged rectangle, axis zoom (drag right or up). The view they
        ' choose (world x0, x1, y0, y1) holds until Clear; Shown and ShownArea are the last drawing's world and pixels.
        Private View() As Double, Shown() As Double = {0, 1, 0, 1}, ShownArea As New Rectangle(0, 0, 1, 1), DragFrom As Point?, Band As Rectangle
        Private Function Has(Of T)() As Boolean
            Return ActiveInteractions.OfType(Of T)().Any()
        End Function
        Private Function World(p As Point) As Double()
            Return {Shown(0) + (p.X - ShownArea.Left) * (Shown(1) - Shown(0)) / ShownArea.Width, Shown(2) + (ShownArea.Bottom - p.Y) * (Shown(3) - Shown(2)) / ShownArea.Height}
        End Function
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e) : DragFrom = e.Location
        End Sub
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If DragFrom Is Nothing OrElse ActiveInteractions.Count = 0 Then Exit Sub
            Dim a = World(DragFrom.Value), b = World(e.Location), f = Math.Exp((e.X - DragFrom.Value.X - e.Y + DragFrom.Value.Y) / 200.0)
            If View Is Nothing Then View = CType(Shown.Clone(), Double())
            If Has(Of Interactions.RubberBandSelection)() Then
                Band = Rectangle.FromLTRB(Math.Min(e.X, DragFrom.Value.X), Math.Min(e.Y, DragFrom.Value.Y), Math.Max(e.X, DragFrom.Value.X), Math.Max(e.Y, DragFrom.Value.Y))
                Invalidate() : Exit Sub
            End If
            If Has(Of Interactions.HorizontalDrag)() Then View(0) -= b(0) - a(0) : View(1) -= b(0) - a(0)
            If Has(Of Interactions.VerticalDrag)() Then View(2) -= b(1) - a(1) : View(3) -= b(1) - a(1)
            If Has(Of Interactions.AxisDrag)() Then View = {(View(0) + View(1)) / 2 - (View(1) - View(0)) / 2 / f, (View(0) + View(1)) / 2 + (View(1) - View(0)) / 2 / f, (View(2) + View(3)) / 2 - (View(3) - View(2)) / 2 / f, (View(2) + View(3)) / 2 + (View(3) - View(2)) / 2 / f}
            DragFrom = e.Location : Invalidate()
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Band.Width > 4 AndAlso Band.Height > 4 Then
                Dim a = World(New Point(Band.Left, Band.Bottom)), b = World(New Point(Band.Right, Band.Top))
                View = {a(0), b(0), a(1), b(1)}
            End If
            DragFrom = Nothing : Band = Rectangle.Empty : Invalidate()
        End Sub

        Private Shared Function NiceStep(range As Double) As Double
            Dim s = Math.Pow(10, Math.Floor(Math.Log10(range / 5)))
            For Each m In {1, 2, 5, 10}
                If range / (s * m) <= 6 Then Return s * m
            Next
            Return s * 10
        End Function

        Private Sub Draw(g As Graphics, r As Rectangle)
            g.SmoothingMode = SmoothingMode
            Dim f = Font
            Dim area As New Rectangle(r.Left + 70, r.Top + 30, Math.Max(10, r.Width - 100), Math.Max(10, r.Height - 75))
            g.DrawString(Title, TitleFont, Brushes.Black, r.Left + (r.Width - g.MeasureString(Title, TitleFont).Width) / 2, r.Top + 5)
            Dim pts = (From p In Drawables.OfType(Of SequencePlot)() From q In p.Points() Select q).ToList()
            Dim x0 = 0.0, x1 = 1.0, y0 = 0.0, y1 = 1.0
            If pts.Count > 0 Then
                x0 = pts.Min(Function(p) p.X) : x1 = pts.Max(Function(p) p.X)
                y0 = pts.Min(Function(p) p.Y) : y1 = pts.Max(Function(p) p.Y)
            End If
            If x1 - x0 < 0.000001 Then x0 -= 1 : x1 += 1
            If y1 - y0 < 0.000001 Then y0 -= 1 : y1 += 1
            If View IsNot Nothing Then x0 = View(0) : x1 = View(1) : y0 = View(2) : y1 = View(3)
            Dim sx = area.Width / (x1 - x0), sy = area.Height / (y1 - y0)
            For Each c In Constraints.OfType(Of AxesConstraint.AspectRatio)()
                Dim s = Math.Min(sx * c.Ratio, sy)
                sx = s / c.Ratio : sy = s
            Next
            Dim cx = (x0 + x1) / 2, cy = (y0 + y1) / 2
            x0 = cx - area.Width / sx / 2 : x1 = cx + area.Width / sx / 2
            y0 = cy - area.Height / sy / 2 : y1 = cy + area.Height / sy / 2
            Shown = {x0, x1, y0, y1} : ShownArea = area
            Dim toScreen = Function(p As PointF) New PointF(CSng(area.Left + (p.X - x0) * sx), CSng(area.Bottom - (p.Y - y0) * sy))
            Dim fmt = Function(v As Double, a As Axis) v.ToString(If(a.NumberFormat Is Nothing, "g6", a.NumberFormat.Trim("{"c, "}"c)))
            Dim grids = Drawables.OfType(Of Grid)()
            Using gridPen As New Pen(Color.LightGray) With {.DashStyle = DashStyle.Dot}
                Dim st = NiceStep(x1 - x0)
                For v = Math.Ceiling(x0 / st) * st To x1 Step st
                    Dim px = CSng(area.Left + (v - x0) * sx)
                    If grids.Any(Function(gr) gr.VerticalGridType <> Grid.GridType.None) Then g.DrawLine(gridPen, px, area.Top, px, area.Bottom)
                    g.DrawLine(Pens.Black, px, area.Bottom, px, area.Bottom + 4)
                    Dim t = fmt(v, XAxis1)
                    g.DrawString(t, f, Brushes.Black, px - g.MeasureString(t, f).Width / 2, area.Bottom + 5)
                Next
                st = NiceStep(y1 - y0)
                For v = Math.Ceiling(y0 / st) * st To y1 Step st
                    Dim py = CSng(area.Bottom - (v - y0) * sy)
                    If grids.Any(Function(gr) gr.HorizontalGridType <> Grid.GridType.None) Then g.DrawLine(gridPen, area.Left, py, area.Right, py)
                    g.DrawLine(Pens.Black, area.Left - 4, py, area.Left, py)
                    Dim t = fmt(v, YAxis1)
                    g.DrawString(t, f, Brushes.Black, area.Left - 5 - g.MeasureString(t, f).Width, py - f.Height / 2)
                Next
            End Using
            g.DrawRectangle(Pens.Black, area)
            g.DrawString(XAxis1.Label, f, Brushes.Black, area.Left + (area.Width - g.MeasureString(XAxis1.Label, f).Width) / 2, area.Bottom + 22)
            Dim st2 = g.Save()
            g.TranslateTransform(r.Left + 2, area.Top + (area.Height + g.MeasureString(YAxis1.Label, f).Width) / 2)
            g.RotateTransform(-90)
            g.DrawString(YAxis1.Label, f, Brushes.Black, 0, 0)
            g.Restore(st2)
            g.SetClip(area)
            For Each d In Drawables
                Dim sp = TryCast(d, SequencePlot)
                If sp Is Nothing Then Continue For
                Dim ps = sp.Points().Select(toScreen).ToArray()
                If TypeOf d Is LinePlot AndAlso ps.Length > 1 Then
                    Using pen As New Pen(CType(d, LinePlot).Color) : g.DrawLines(pen, ps) : End Using
                End If
                Dim pp = TryCast(d, PointPlot)
                If pp Is Nothing Then Continue For
                Dim texts = If(TryCast(TryCast(d, LabelPointPlot)?.TextData, IEnumerable)?.Cast(Of Object)().ToList(), New List(Of Object))
                For i = 0 To ps.Length - 1
                    If pp.Marker IsNot Nothing Then pp.Marker.Draw(g, ps(i))
                    If i < texts.Count Then g.DrawString(CStr(texts(i)), f, Brushes.Black, ps(i).X + 4, ps(i).Y - f.Height / 2)
                Next
            Next
            g.ResetClip()
        End Sub

    End Class

End Namespace
