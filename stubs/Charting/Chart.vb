' Stand-in for the chart control (System.Windows.Forms.DataVisualization.Charting): a small
' renderer written from T4 Viewer's own calls, not a rebuild of the framework library.
' Chart: one Draw routine (screen and print), hit testing and annotation dragging.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' This stub keeps only Object and Series. The library's HitTestResult also reports the element
    ''' type, chart area, axis and point index.
    ''' </summary>
    Public Class HitTestResult
        Friend Sub New(obj As Object, series As Series)
            Me.Object = obj
            Me.Series = series
        End Sub
        ''' <summary>The annotation, series or chart area under the point; Nothing elsewhere.</summary>
        Public ReadOnly Property [Object] As Object
        Public ReadOnly Property Series As Series
    End Class

    Public Class PrintingManager
        Private ReadOnly _chart As Chart
        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub
        ''' <summary>Draws the chart (with its legend) into the given rectangle.</summary>
        Public Sub PrintPaint(graphics As Graphics, position As Rectangle)
            _chart.Draw(graphics, position, False)
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Const HitPixels As Single = 4
        Private ReadOnly _areas As ChartAreaCollection
        Private ReadOnly _series As SeriesCollection
        Private ReadOnly _legends As LegendCollection
        Private ReadOnly _titles As TitleCollection
        Private ReadOnly _annotations As AnnotationCollection
        Private ReadOnly _printing As PrintingManager
        Private _palette As ChartColorPalette = ChartColorPalette.BrightPastel
        Private _initializing As Boolean
        Private ReadOnly _labelFont As New Font(FontFamily.GenericSansSerif, 8.0F)
        ' Annotation being dragged.
        Private _dragging As Annotation
        Private _dragStartX, _dragStartY, _dragValueX, _dragValueY As Double
        Private _dragMoved As Boolean

        Public Event AnnotationPositionChanging As EventHandler(Of AnnotationPositionChangingEventArgs)
        Public Event AnnotationPositionChanged As EventHandler

        Public Sub New()
            _areas = New ChartAreaCollection(Me)
            _series = New SeriesCollection(Me)
            _legends = New LegendCollection(Me)
            _titles = New TitleCollection(Me)
            _annotations = New AnnotationCollection(Me)
            _printing = New PrintingManager(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
            Get
                Return _areas
            End Get
        End Property
        Public ReadOnly Property Series As SeriesCollection
            Get
                Return _series
            End Get
        End Property
        Public ReadOnly Property Legends As LegendCollection
            Get
                Return _legends
            End Get
        End Property
        Public ReadOnly Property Titles As TitleCollection
            Get
                Return _titles
            End Get
        End Property
        Public ReadOnly Property Annotations As AnnotationCollection
            Get
                Return _annotations
            End Get
        End Property
        Public ReadOnly Property Printing As PrintingManager
            Get
                Return _printing
            End Get
        End Property
        ''' <summary>
        ''' Palette is write-only in this stub; the library's Chart.Palette can also be read.
        ''' </summary>
        Public WriteOnly Property Palette As ChartColorPalette
            Set(value As ChartColorPalette)
                _palette = value
                ModelChanged()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            ModelChanged()
        End Sub

        ''' <summary>Any model change repaints the control (from any thread).</summary>
        Friend Sub ModelChanged()
            If _initializing OrElse Not IsHandleCreated OrElse IsDisposed Then Return
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf Invalidate))
            Else
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Try
                Draw(e.Graphics, ClientRectangle, True)
            Catch ex As InvalidOperationException
                ' The program changed a collection while it was drawn; the change repaints again.
            Catch ex As ArgumentException
            End Try
            MyBase.OnPaint(e)
        End Sub

        ' ---------------------------------------------------------------- drawing

        ''' <summary>Draws titles, legend (print only), chart areas and annotations into bounds.
        ''' Screen layouts are kept for PixelPositionToValue and HitTest.</summary>
        Friend Sub Draw(g As Graphics, bounds As Rectangle, screen As Boolean)
            Dim saved = _areas.Select(Function(a) Tuple.Create(a.AreaRect, a.PlotRect)).ToList()
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, bounds)
            End Using
            Dim top As Single = bounds.Top + 4
            For Each t In _titles.ToArray()
                If t.Text = "" Then Continue For
                Dim sz = g.MeasureString(t.Text, t.Font)
                Using br As New SolidBrush(t.ForeColorValue)
                    g.DrawString(t.Text, t.Font, br, bounds.Left + (bounds.Width - sz.Width) / 2, top)
                End Using
                top += sz.Height + 2
            Next
            Dim rest As New RectangleF(bounds.Left, top, bounds.Width, Math.Max(1, bounds.Bottom - top))
            rest.Width -= DrawLegend(g, rest, bounds)

            Dim autoAreas = _areas.Where(Function(a) Not a.Position.IsSet).ToList()
            For Each a In _areas.ToArray()
                Dim r As RectangleF
                If a.Position.IsSet Then
                    r = New RectangleF(bounds.Left + a.Position.XValue * bounds.Width / 100.0F,
                                       bounds.Top + a.Position.YValue * bounds.Height / 100.0F,
                                       a.Position.Width * bounds.Width / 100.0F, a.Position.Height * bounds.Height / 100.0F)
                Else
                    Dim i = autoAreas.IndexOf(a)
                    r = New RectangleF(rest.Left, rest.Top + rest.Height * i / autoAreas.Count, rest.Width, rest.Height / autoAreas.Count)
                End If
                DrawArea(g, a, r)
            Next
            For Each an In _annotations.ToArray()
                DrawAnnotation(g, an, bounds)
            Next
            If Not screen Then
                For i = 0 To Math.Min(saved.Count, _areas.Count) - 1
                    _areas(i).AreaRect = saved(i).Item1
                    _areas(i).PlotRect = saved(i).Item2
                Next
            End If
        End Sub

        ''' <summary>Name and colour of each series with IsVisibleInLegend, at the right. Returns the width used.</summary>
        Private Function DrawLegend(g As Graphics, rest As RectangleF, bounds As Rectangle) As Single
            Dim shown = _series.Where(Function(s) s.InLegend).ToList()
            If shown.Count = 0 Then Return 0
            ' A legend is drawn here whenever any series is shown in the legend, even when Legends
            ' is empty. The library draws a legend only for a Legend in that collection.
            Dim maxPercent = If(_legends.Count > 0, _legends(0).MaxSizeValue, 30.0F)
            Dim w = Math.Min(shown.Max(Function(s) g.MeasureString(s.Name, _labelFont).Width) + 34, bounds.Width * maxPercent / 100.0F)
            Dim lineH = _labelFont.GetHeight(g) + 2
            Dim box As New RectangleF(rest.Right - w - 4, rest.Top + 4, w, lineH * shown.Count + 6)
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            Dim y = box.Top + 3
            For Each s In shown
                Using br As New SolidBrush(SeriesColor(s))
                    g.FillRectangle(br, box.Left + 4, y + lineH / 2 - 3, 20, 6)
                End Using
                g.DrawString(s.Name, _labelFont, Brushes.Black, New RectangleF(box.Left + 28, y, w - 30, lineH))
                y += lineH
            Next
            Return w + 8
        End Function

        Private Sub DrawArea(g As Graphics, a As ChartArea, r As RectangleF)
            Dim here = a.SeriesHere().Where(Function(s) s.EnabledValue).ToList()
            Dim hasY2 = here.Any(Function(s) s.YAxisTypeValue = AxisType.Secondary)
            Dim yTicks = Ticks(a.AxisY), y2Ticks = If(hasY2, Ticks(a.AxisY2), New List(Of Double))
            Dim lblH = _labelFont.GetHeight(g)
            Dim left = LabelWidth(g, a.AxisY, yTicks) + TitleHeight(g, a.AxisY) + 10
            Dim right = If(hasY2, LabelWidth(g, a.AxisY2, y2Ticks) + TitleHeight(g, a.AxisY2) + 10, 16)
            Dim bottom = lblH + TitleHeight(g, a.AxisX) + 10
            Dim plot As New RectangleF(r.Left + left, r.Top + 8, Math.Max(10, r.Width - left - right), Math.Max(10, r.Height - 8 - bottom))
            a.AreaRect = r
            a.PlotRect = plot
            a.InnerPlotPosition.SetComputed(left / r.Width * 100, 8 / r.Height * 100, plot.Width / r.Width * 100, plot.Height / r.Height * 100)

            ' Y and Y2: grid lines, labels, titles.
            DrawYAxis(g, a.AxisY, yTicks, plot, plot.Left, -1)
            If hasY2 Then DrawYAxis(g, a.AxisY2, y2Ticks, plot, plot.Right, 1)

            ' X: labels from the points of the first series with points, grid every Interval points.
            Dim x = a.AxisX, xMin = x.Minimum, xMax = Axis.Span(x.Minimum, x.Maximum)
            Dim labels = here.Select(Function(s) s.Points.Labels).FirstOrDefault(Function(l) l.Count > 0)
            Dim widest = If(labels Is Nothing, 20.0F, labels.Take(50).Select(Function(l) g.MeasureString(l, _labelFont).Width).DefaultIfEmpty(20).Max())
            Dim pxPerUnit = plot.Width / (xMax - xMin)
            Dim xPixel = x.Mapper(plot)
            Dim stepL = Math.Max(Math.Max(1.0, x.IntervalValue), Math.Ceiling((widest + 12) / pxPerUnit))
            Dim gridStep = If(x.MajorGridValue.IntervalValue > 0, x.MajorGridValue.IntervalValue, stepL)
            If x.MajorGridValue.EnabledValue Then
                Using p = GridPen(x.MajorGridValue)
                    Dim v = Math.Ceiling(xMin)
                    While v <= xMax AndAlso (xMax - xMin) / gridStep < 2000
                        Dim px = xPixel(v)
                        g.DrawLine(p, px, plot.Top, px, plot.Bottom)
                        v += gridStep
                    End While
                End Using
            End If
            Dim lv = Math.Ceiling(xMin)
            While lv <= xMax
                Dim text = If(labels IsNot Nothing AndAlso lv < labels.Count, labels(CInt(lv)), lv.ToString())
                Dim sz = g.MeasureString(text, _labelFont)
                g.DrawString(text, _labelFont, Brushes.Black, xPixel(lv) - sz.Width / 2, plot.Bottom + 4)
                lv += stepL
            End While
            DrawAxisTitle(g, x, New PointF(plot.Left + plot.Width / 2, plot.Bottom + lblH + 6), 0)

            ' Axis lines.
            Using p As New Pen(Color.Black, x.LineWidthValue)
                g.DrawLine(p, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            End Using
            Using p As New Pen(Color.Black, a.AxisY.LineWidthValue)
                g.DrawLine(p, plot.Left, plot.Top, plot.Left, plot.Bottom)
            End Using
            If hasY2 Then
                Using p As New Pen(Color.Black, a.AxisY2.LineWidthValue)
                    g.DrawLine(p, plot.Right, plot.Top, plot.Right, plot.Bottom)
                End Using
            End If

            ' Series, clipped to the plot.
            Dim oldClip = g.Clip
            g.SetClip(plot, CombineMode.Intersect)
            DrawSeries(g, a, here, plot)
            g.Clip = oldClip
        End Sub

        ''' <summary>Each series as a line; area types filled down to their base, stacked types on
        ''' the series of their kind before them, column types as bars. In 3D each series is drawn
        ''' one row further back, with a ribbon as deep as Perspective, Inclination and Rotation make it.</summary>
        Private Sub DrawSeries(g As Graphics, a As ChartArea, here As List(Of Series), plot As RectangleF)
            Dim style = a.Area3DStyle
            Dim depth = If(style.Enable3D, 12 * (1 + style.Perspective / 50.0), 0)
            Dim dx = CSng(depth * Math.Sin(style.Rotation * Math.PI / 180)), dy = CSng(-depth * Math.Sin(style.Inclination * Math.PI / 180))
            Dim pxPer = plot.Width / CSng(Axis.Span(a.AxisX.Minimum, a.AxisX.Maximum) - a.AxisX.Minimum)
            Dim columns = here.Where(Function(q) q.ChartType = SeriesChartType.Column).ToList()
            Dim tops As New Dictionary(Of Boolean, List(Of Double))
            Dim drawn As New List(Of Action)
            For Each s In here
                Dim yAxis = If(s.YAxisTypeValue = AxisType.Secondary, a.AxisY2, a.AxisY)
                Dim mapX = a.AxisX.Mapper(plot), mapY = yAxis.Mapper(plot)
                Dim values As Double()
                SyncLock s.Points.Values
                    values = s.Points.Values.ToArray()
                End SyncLock
                Dim type = s.ChartType, row = drawn.Count
                ' SplineArea is filled with straight segments here, not the smooth curve the
                ' library draws. Any type other than the column ones, such as Point or Pie, is
                ' drawn here as a plain line.
                Dim isArea = type = SeriesChartType.Area OrElse type = SeriesChartType.StackedArea OrElse type = SeriesChartType.SplineArea
                Dim isColumn = type = SeriesChartType.Column OrElse type = SeriesChartType.StackedColumn
                Dim bases(values.Length - 1) As Double
                If type = SeriesChartType.StackedArea OrElse type = SeriesChartType.StackedColumn Then
                    If Not tops.ContainsKey(isColumn) Then tops(isColumn) = New List(Of Double)
                    Dim t = tops(isColumn)
                    For i = 0 To values.Length - 1
                        If i >= t.Count Then t.Add(0)
                        bases(i) = t(i)
                        If Not Double.IsNaN(values(i)) AndAlso Not Double.IsInfinity(values(i)) Then t(i) += values(i)
                        values(i) = t(i)
                    Next
                End If
                Dim colour = SeriesColor(s), width = Math.Max(1, s.BorderWidthValue)
                Dim slot = If(type = SeriesChartType.Column, columns.IndexOf(s), 0), slots = If(type = SeriesChartType.Column, columns.Count, 1)
                drawn.Add(Sub()
                              Dim saved = g.Save()
                              If style.Enable3D Then g.TranslateTransform(row * dx, row * dy)
                              Dim run As New List(Of PointF), baseRun As New List(Of PointF)
                              Using p As New Pen(colour, width), fill As New SolidBrush(Color.FromArgb(If(isArea, 150, 255), colour)), back As New SolidBrush(ControlPaint.Dark(colour))
                                  p.LineJoin = LineJoin.Round
                                  For i = 0 To values.Length
                                      If i < values.Length AndAlso Not Double.IsNaN(values(i)) AndAlso Not Double.IsInfinity(values(i)) Then
                                          Dim pt As New PointF(mapX(i), Clamp(mapY(values(i)))), baseY = Clamp(mapY(bases(i)))
                                          If isColumn Then
                                              Dim left = pt.X - pxPer * 0.4F + slot * pxPer * 0.8F / slots
                                              Dim bar = RectangleF.FromLTRB(left, Math.Min(pt.Y, baseY), left + pxPer * 0.8F / slots, Math.Max(pt.Y, baseY))
                                              If style.Enable3D Then g.FillRectangle(back, bar.X + dx, bar.Y + dy, bar.Width, bar.Height)
                                              g.FillRectangle(fill, bar)
                                          End If
                                          run.Add(pt)
                                          baseRun.Add(New PointF(pt.X, baseY))
                                      Else
                                          If run.Count > 1 AndAlso isArea Then g.FillPolygon(fill, run.Concat(Enumerable.Reverse(baseRun)).ToArray())
                                          If run.Count > 1 AndAlso style.Enable3D AndAlso Not isColumn Then g.FillPolygon(back, run.Concat(run.Select(Function(q) New PointF(q.X + dx, q.Y + dy)).Reverse()).ToArray())
                                          If run.Count > 1 AndAlso Not isColumn Then g.DrawLines(p, run.ToArray())
                                          run.Clear()
                                          baseRun.Clear()
                                      End If
                                  Next
                              End Using
                              g.Restore(saved)
                          End Sub)
            Next
            ' Back rows first in 3D, so the front series stays in view.
            If style.Enable3D Then drawn.Reverse()
            drawn.ForEach(Sub(d) d())
        End Sub

        Private Shared Function Clamp(v As Single) As Single
            Return Math.Max(-100000.0F, Math.Min(100000.0F, v))
        End Function

        ''' <summary>Major grid, minor grid (half steps), labels and title of a Y axis. side: -1 left, 1 right.</summary>
        Private Sub DrawYAxis(g As Graphics, ax As Axis, ticks As List(Of Double), plot As RectangleF, edge As Single, side As Integer)
            If ax.MinorGridValue.EnabledValue AndAlso ticks.Count > 1 Then
                Using p = GridPen(ax.MinorGridValue)
                    Dim half = (ticks(1) - ticks(0)) / 2
                    For Each t In ticks
                        Dim py = ax.ValueToPixel(t + half, plot)
                        If py >= plot.Top Then g.DrawLine(p, plot.Left, py, plot.Right, py)
                    Next
                End Using
            End If
            If ax.MajorGridValue.EnabledValue AndAlso side < 0 Then
                Using p = GridPen(ax.MajorGridValue)
                    For Each t In ticks
                        Dim py = ax.ValueToPixel(t, plot)
                        g.DrawLine(p, plot.Left, py, plot.Right, py)
                    Next
                End Using
            End If
            Dim widest As Single = 0
            For Each t In ticks
                Dim text = FormatLabel(ax, t)
                Dim sz = g.MeasureString(text, _labelFont)
                widest = Math.Max(widest, sz.Width)
                Dim py = ax.ValueToPixel(t, plot)
                g.DrawLine(Pens.Black, edge, py, edge + 4 * side, py)
                g.DrawString(text, _labelFont, Brushes.Black, If(side < 0, edge - 5 - sz.Width, edge + 5), py - sz.Height / 2)
            Next
            Dim titleX = If(side < 0, edge - widest - 8 - TitleHeight(g, ax) / 2, edge + widest + 8 + TitleHeight(g, ax) / 2)
            DrawAxisTitle(g, ax, New PointF(titleX, plot.Top + plot.Height / 2), If(side < 0, -90, 90))
        End Sub

        Private Sub DrawAxisTitle(g As Graphics, ax As Axis, centre As PointF, angle As Single)
            If ax.Title = "" Then Return
            Dim sz = g.MeasureString(ax.Title, ax.TitleFontValue)
            Dim state = g.Save()
            g.TranslateTransform(centre.X, centre.Y)
            g.RotateTransform(angle)
            Using br As New SolidBrush(ax.TitleColorValue)
                g.DrawString(ax.Title, ax.TitleFontValue, br, -sz.Width / 2, If(angle = 0, 0, -sz.Height / 2))
            End Using
            g.Restore(state)
        End Sub

        Private Shared Function TitleHeight(g As Graphics, ax As Axis) As Single
            Return If(ax.Title = "", 0, ax.TitleFontValue.GetHeight(g) + 4)
        End Function

        Private Function LabelWidth(g As Graphics, ax As Axis, ticks As List(Of Double)) As Single
            Return ticks.Select(Function(t) g.MeasureString(FormatLabel(ax, t), _labelFont).Width).DefaultIfEmpty(10).Max()
        End Function

        Private Shared Function FormatLabel(ax As Axis, v As Double) As String
            Try
                Return If(ax.Labels.Format = "", v.ToString("0.###"), v.ToString(ax.Labels.Format))
            Catch ex As FormatException
                Return v.ToString()
            End Try
        End Function

        ''' <summary>Label values of a Y axis: every Interval when that gives a sensible count, else a round step.</summary>
        Private Shared Function Ticks(ax As Axis) As List(Of Double)
            Dim lo = ax.Minimum, hi = Axis.Span(ax.Minimum, ax.Maximum)
            Dim stepV = ax.IntervalValue
            ' Here an Interval that would give more than 40 labels is replaced by a round step,
            ' while the library keeps an Interval that was set.
            If stepV <= 0 OrElse (hi - lo) / stepV > 40 Then
                Dim raw = (hi - lo) / 5
                Dim mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
                Dim n = raw / mag
                stepV = mag * If(n < 1.5, 1, If(n < 3.5, 2, If(n < 7.5, 5, 10)))
            End If
            Dim list As New List(Of Double)
            Dim v = Math.Ceiling(lo / stepV - 0.000001) * stepV
            While v <= hi + (hi - lo) * 0.000001
                list.Add(v)
                v += stepV
            End While
            Return list
        End Function

        Private Shared Function GridPen(gr As Grid) As Pen
            Dim p As New Pen(gr.ColorValue, Math.Max(1, gr.WidthValue))
            p.DashStyle = DashOf(gr.DashValue)
            Return p
        End Function

        ''' <summary>
        ''' DashDot and DashDotDot fall back to a solid line here, while the library draws them as
        ''' dash-dot patterns.
        ''' </summary>
        Private Shared Function DashOf(d As ChartDashStyle) As DashStyle
            Select Case d
                Case ChartDashStyle.Dash : Return DashStyle.Dash
                Case ChartDashStyle.Dot : Return DashStyle.Dot
                Case Else : Return DashStyle.Solid
            End Select
        End Function

        ''' <summary>Colour of a series: its Color, else the palette colour for its index.</summary>
        Friend Function SeriesColor(s As Series) As Color
            If s.ColorValue <> Color.Empty Then Return s.ColorValue
            Dim colours = PaletteColours(_palette)
            Return colours(Math.Max(0, _series.IndexOf(s)) Mod colours.Length)
        End Function

        Private Shared Function PaletteColours(p As ChartColorPalette) As Color()
            Dim hex As String
            Select Case p
                Case ChartColorPalette.Berry : hex = "8A2BE2 BA55D3 4169E1 C71585 0000FF 8A2BE2 DA70D6 7B68EE"
                Case ChartColorPalette.Chocolate : hex = "A0522D D2691E 8B0000 CD853F A52A2A F4A460 8B4513 C04000"
                Case ChartColorPalette.EarthTones : hex = "FF8000 B8860B C04000 6B8E23 CD853F C0C000 228B22 D2691E"
                Case ChartColorPalette.Excel : hex = "4472C4 ED7D31 A5A5A5 FFC000 5B9BD5 70AD47 264478 9E480E"
                Case ChartColorPalette.Fire : hex = "FFD700 FF0000 FF1493 DC143C FF8C00 FF00FF FFFF00 FF4500"
                Case ChartColorPalette.Grayscale : hex = "303030 505050 707070 909090 404040 606060 808080 A0A0A0"
                Case ChartColorPalette.Light : hex = "E6E6FA FFF0F5 FFDAB9 FFFACD FFE4E1 F0FFF0 F0F8FF F5F5F5"
                Case ChartColorPalette.Pastel : hex = "87CEEB 32CD32 BA55D3 F08080 4682B4 9ACD32 40E0D0 FF69B4"
                Case ChartColorPalette.SeaGreen : hex = "2E8B57 66CDAA 4682B4 008B8B 5F9EA0 3CB371 48D1CC B0C4DE"
                Case ChartColorPalette.Bright : hex = "008000 0000FF 800080 00FF00 FF00FF 008080 FFFF00 808080"
                Case Else : hex = "418CF0 FCB441 E0400A 056492 BFBFBF 1A3B69 FFE382 129CDD"
            End Select
            Return hex.Split(" "c).Select(Function(h) Color.FromArgb(Convert.ToInt32("FF" & h, 16))).ToArray()
        End Function

        ' ---------------------------------------------------------------- annotations

        ''' <summary>Pixel rectangle of an annotation (a line has zero width or height) and the
        ''' rectangle that clips it. Empty when it cannot be placed.</summary>
        Private Function Geometry(an As Annotation, bounds As RectangleF, ByRef clip As RectangleF) As RectangleF?
            Dim ax = an.AxisXValue, ay = an.AxisYValue
            Dim area As ChartArea = If(ax IsNot Nothing, ax.Area, If(ay IsNot Nothing, ay.Area, Nothing))
            If an.ClipArea <> "" Then area = If(_areas.FirstOrDefault(Function(c) c.Name = an.ClipArea), area)
            clip = If(area IsNot Nothing, area.PlotRect, bounds)
            Dim plot = clip
            Dim px = Function(v As Double) As Single
                         Return Clamp(If(ax IsNot Nothing, ax.ValueToPixel(v, ax.Area.PlotRect), CSng(bounds.Left + v * bounds.Width / 100)))
                     End Function
            Dim py = Function(v As Double) As Single
                         Return Clamp(If(ay IsNot Nothing, ay.ValueToPixel(v, ay.Area.PlotRect), CSng(bounds.Top + v * bounds.Height / 100)))
                     End Function
            Dim line = TryCast(an, LineAnnotation)
            If TypeOf an Is VerticalLineAnnotation Then
                If Double.IsNaN(an.XValue) Then Return Nothing
                If line.Infinite OrElse Double.IsNaN(an.PlacedY) OrElse Double.IsNaN(an.HeightValue) Then
                    Return New RectangleF(px(an.XValue), plot.Top, 0, plot.Height)
                End If
            ElseIf TypeOf an Is HorizontalLineAnnotation Then
                If Double.IsNaN(an.PlacedY) Then Return Nothing
                If line.Infinite OrElse Double.IsNaN(an.XValue) OrElse Double.IsNaN(an.WidthValue) Then
                    Return New RectangleF(plot.Left, py(an.PlacedY), plot.Width, 0)
                End If
            End If
            If Double.IsNaN(an.XValue) OrElse Double.IsNaN(an.PlacedY) Then Return Nothing
            Dim x1 = px(an.XValue), y1 = py(an.PlacedY)
            Dim w = an.WidthValue, h = an.HeightValue
            If TypeOf an Is VerticalLineAnnotation Then w = 0
            If TypeOf an Is HorizontalLineAnnotation Then h = 0
            Dim text = TryCast(an, TextAnnotation)
            Dim textSize = If(text IsNot Nothing AndAlso text.TextValue <> "", TextRenderer.MeasureText(text.TextValue, _labelFont), Size.Empty)
            Dim x2 As Single, y2 As Single
            If Double.IsNaN(w) Then
                x2 = x1 + textSize.Width + 4
            ElseIf an.SizeRelative OrElse ax Is Nothing Then
                x2 = CSng(x1 + w * bounds.Width / 100)
            Else
                x2 = px(an.XValue + w)
            End If
            If Double.IsNaN(h) Then
                y2 = y1 + textSize.Height + 2
            ElseIf an.SizeRelative OrElse ay Is Nothing Then
                y2 = CSng(y1 + h * bounds.Height / 100)
            Else
                y2 = py(an.PlacedY + h)
            End If
            Return RectangleF.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2))
        End Function

        Private Sub DrawAnnotation(g As Graphics, an As Annotation, bounds As RectangleF)
            If an Is Nothing OrElse Not an.VisibleValue Then Return
            Dim clip As RectangleF
            Dim placed = Geometry(an, bounds, clip)
            If Not placed.HasValue Then Return
            Dim r = placed.Value
            Dim oldClip = g.Clip
            g.SetClip(RectangleF.Inflate(clip, 1, 1), CombineMode.Intersect)
            Using p As New Pen(an.LineColorValue, Math.Max(1, an.LineWidthValue))
                p.DashStyle = DashOf(an.DashValue)
                If TypeOf an Is LineAnnotation Then
                    g.DrawLine(p, r.Left, r.Top, r.Right, r.Bottom)
                Else
                    Dim rect = TryCast(an, RectangleAnnotation)
                    If rect IsNot Nothing AndAlso rect.BackColorValue <> Color.Empty Then
                        Using br As New SolidBrush(rect.BackColorValue)
                            g.FillRectangle(br, r)
                        End Using
                    End If
                    g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                    Dim text = TryCast(an, TextAnnotation)
                    If text IsNot Nothing AndAlso text.TextValue <> "" Then
                        Using br As New SolidBrush(an.ForeColorValue)
                            Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                            g.DrawString(text.TextValue, _labelFont, br, r, sf)
                        End Using
                    End If
                End If
            End Using
            g.Clip = oldClip
        End Sub

        ' ---------------------------------------------------------------- hit test and dragging

        ''' <summary>The annotation under the point (within a few pixels), else the series, else the chart area.</summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            Dim pt As New PointF(x, y)
            Dim bounds As RectangleF = ClientRectangle
            For i = _annotations.Count - 1 To 0 Step -1
                Dim an = _annotations(i)
                If an Is Nothing OrElse Not an.VisibleValue Then Continue For
                Dim clip As RectangleF
                Dim r = Geometry(an, bounds, clip)
                If Not r.HasValue Then Continue For
                ' Lines are caught within a few pixels; a rectangle only inside (an empty one never).
                Dim pad = If(TypeOf an Is LineAnnotation, HitPixels, 0)
                If RectangleF.Inflate(r.Value, pad, pad).Contains(pt) AndAlso RectangleF.Inflate(clip, HitPixels, HitPixels).Contains(pt) Then
                    Return New HitTestResult(an, Nothing)
                End If
            Next
            For Each a In _areas
                If Not a.PlotRect.Contains(pt) Then Continue For
                Dim xv = a.AxisX.PixelPositionToValue(x)
                For Each s In a.SeriesHere().Where(Function(q) q.EnabledValue).Reverse()
                    Dim yAxis = If(s.YAxisTypeValue = AxisType.Secondary, a.AxisY2, a.AxisY)
                    Dim values = s.Points.Values
                    For k = Math.Max(0, CInt(Math.Floor(xv)) - 1) To Math.Min(values.Count - 2, CInt(Math.Ceiling(xv)) + 1)
                        Dim p1 As New PointF(a.AxisX.ValueToPixel(k, a.PlotRect), yAxis.ValueToPixel(values(k), a.PlotRect))
                        Dim p2 As New PointF(a.AxisX.ValueToPixel(k + 1, a.PlotRect), yAxis.ValueToPixel(values(k + 1), a.PlotRect))
                        If DistanceToSegment(pt, p1, p2) <= HitPixels + s.BorderWidthValue / 2.0F Then Return New HitTestResult(s, s)
                    Next
                Next
            Next
            For Each a In _areas
                If a.AreaRect.Contains(pt) Then Return New HitTestResult(a, Nothing)
            Next
            Return New HitTestResult(Nothing, Nothing)
        End Function

        Private Shared Function DistanceToSegment(p As PointF, a As PointF, b As PointF) As Double
            Dim dx = b.X - a.X, dy = b.Y - a.Y
            Dim len2 = dx * dx + dy * dy
            Dim t = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2)))
            Dim cx = a.X + t * dx, cy = a.Y + t * dy
            Return Math.Sqrt((p.X - cx) ^ 2 + (p.Y - cy) ^ 2)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _dragging = Nothing
            If e.Button = MouseButtons.Left Then
                Dim an = TryCast(HitTest(e.X, e.Y).Object, Annotation)
                ' In this stub only annotations tied to both an X and a Y axis can be dragged. The
                ' library also lets an annotation placed in percent of the chart move when
                ' AllowMoving is set.
                If an IsNot Nothing AndAlso an.AllowMovingValue AndAlso an.AxisXValue IsNot Nothing AndAlso an.AxisYValue IsNot Nothing Then
                    _dragging = an
                    _dragMoved = False
                    _dragStartX = an.AxisXValue.PixelPositionToValue(e.X)
                    _dragStartY = an.AxisYValue.PixelPositionToValue(e.Y)
                    _dragValueX = an.XValue
                    _dragValueY = an.PlacedY
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>While dragging: AnnotationPositionChanging with the proposed location, which the
        ''' handler may change, then the annotation moves there. Vertical lines move in X only,
        ''' horizontal lines in Y only.</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim an = _dragging
            If an IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                Dim nx = _dragValueX + an.AxisXValue.PixelPositionToValue(e.X) - _dragStartX
                Dim ny = _dragValueY + an.AxisYValue.PixelPositionToValue(e.Y) - _dragStartY
                If TypeOf an Is HorizontalLineAnnotation Then nx = an.XValue
                If TypeOf an Is VerticalLineAnnotation Then ny = an.PlacedY
                Dim args As New AnnotationPositionChangingEventArgs(nx, ny)
                RaiseEvent AnnotationPositionChanging(an, args)
                _dragMoved = True
                If Not TypeOf an Is HorizontalLineAnnotation Then an.X = args.NewLocationX
                If Not TypeOf an Is VerticalLineAnnotation Then an.Y = args.NewLocationY
            End If
            MyBase.OnMouseMove(e)
        End Sub

        ''' <summary>Ends a drag: AnnotationPositionChanged, before the MouseUp handlers run.</summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim an = _dragging
            _dragging = Nothing
            If an IsNot Nothing AndAlso _dragMoved Then RaiseEvent AnnotationPositionChanged(an, EventArgs.Empty)
            MyBase.OnMouseUp(e)
        End Sub

    End Class

End Namespace
