' Stand-in for the chart control (System.Windows.Forms.DataVisualization.Charting): a small
' renderer written from T4 Viewer's own calls, not a rebuild of the framework library.
' Model: chart areas, axes, series, points, legends, titles and the typed collections.
' Every setter reports the change up to the Chart, which repaints.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Base of every model object: knows its parent and reports changes.</summary>
    Public MustInherit Class ChartElement
        Friend Parent As ChartElement
        Friend Owner As Chart

        Friend Sub Changed()
            If Owner IsNot Nothing Then
                Owner.ModelChanged()
            ElseIf Parent IsNot Nothing Then
                Parent.Changed()
            End If
        End Sub

        Friend Sub SetValue(Of T)(ByRef field As T, value As T)
            field = value
            Changed()
        End Sub
    End Class

    ''' <summary>Typed collection that hands its items to the chart and repaints on change.</summary>
    Public MustInherit Class ChartElementCollection(Of T As ChartElement)
        Inherits Collection(Of T)
        Friend ReadOnly Chart As Chart

        Friend Sub New(chart As Chart)
            Me.Chart = chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item IsNot Nothing Then item.Owner = Chart
            MyBase.InsertItem(index, item)
            Chart.ModelChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            If item IsNot Nothing Then item.Owner = Chart
            MyBase.SetItem(index, item)
            Chart.ModelChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Chart.ModelChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Chart.ModelChanged()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartElementCollection(Of ChartArea)
        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Public Overloads Function Add(name As String) As ChartArea
            Dim area As New ChartArea With {.Name = name}
            Add(area)
            Return area
        End Function

        ''' <summary>Releases nothing: the collection stays usable (the program clears it next).</summary>
        Public Sub Dispose()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of Series)
        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                For Each s In Me
                    If s.Name = name Then Return s
                Next
                Throw New ArgumentException("No series named '" & name & "'.")
            End Get
        End Property
    End Class

    Public Class LegendCollection
        Inherits ChartElementCollection(Of Legend)
        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    Public Class TitleCollection
        Inherits ChartElementCollection(Of Title)
        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Public Overloads Function Add(name As String) As Title
            Dim t As New Title With {.Name = name}
            Add(t)
            Return t
        End Function
    End Class

    ''' <summary>X/Y/Width/Height in percent. Auto until one of them is set.</summary>
    Public Class ElementPosition
        Inherits ChartElement
        Private _x, _y, _width, _height As Single
        Friend IsSet As Boolean

        Friend Sub New(parent As ChartElement)
            Me.Parent = parent
        End Sub

        Public WriteOnly Property X As Single
            Set(value As Single)
                IsSet = True : SetValue(_x, value)
            End Set
        End Property
        Public WriteOnly Property Y As Single
            Set(value As Single)
                IsSet = True : SetValue(_y, value)
            End Set
        End Property
        Public Property Width As Single
            Get
                Return _width
            End Get
            Set(value As Single)
                IsSet = True : SetValue(_width, value)
            End Set
        End Property
        Public Property Height As Single
            Get
                Return _height
            End Get
            Set(value As Single)
                IsSet = True : SetValue(_height, value)
            End Set
        End Property

        Friend ReadOnly Property XValue As Single
            Get
                Return _x
            End Get
        End Property
        Friend ReadOnly Property YValue As Single
            Get
                Return _y
            End Get
        End Property

        ''' <summary>Set by layout (InnerPlotPosition) without repainting.</summary>
        Friend Sub SetComputed(x As Single, y As Single, w As Single, h As Single)
            _x = x : _y = y : _width = w : _height = h
        End Sub
    End Class

    ''' <summary>3D settings: the chart draws each series with a ribbon as deep as they make it.</summary>
    Public Class ChartArea3DStyle
        Inherits ChartElement
        Private _enable As Boolean
        ''' <summary>
        ''' These setters store any integer. The library rejects out-of-range values with
        ''' ArgumentOutOfRangeException: perspective 0 to 100, inclination -90 to 90, rotation -180
        ''' to 180.
        ''' </summary>
        Private _perspective, _inclination, _rotation As Integer
        Friend Sub New(parent As ChartElement)
            Me.Parent = parent
        End Sub
        Public Property Enable3D As Boolean
            Get
                Return _enable
            End Get
            Set(value As Boolean)
                SetValue(_enable, value)
            End Set
        End Property
        Public Property Perspective As Integer
            Get
                Return _perspective
            End Get
            Set(value As Integer)
                SetValue(_perspective, value)
            End Set
        End Property
        Public Property Inclination As Integer
            Get
                Return _inclination
            End Get
            Set(value As Integer)
                SetValue(_inclination, value)
            End Set
        End Property
        Public Property Rotation As Integer
            Get
                Return _rotation
            End Get
            Set(value As Integer)
                SetValue(_rotation, value)
            End Set
        End Property
        Public Property LightStyle As LightStyle ' stored only
    End Class

    Public Class ChartArea
        Inherits ChartElement
        Private _name As String = ""
        Private ReadOnly _axisX, _axisY, _axisY2 As Axis
        Private ReadOnly _inner, _position As ElementPosition
        Private ReadOnly _style As ChartArea3DStyle
        ''' <summary>Rectangles of the last screen layout (used by PixelPositionToValue and HitTest).</summary>
        Friend AreaRect, PlotRect As RectangleF

        Public Sub New()
            _axisX = New Axis(Me, AxisKind.X)
            _axisY = New Axis(Me, AxisKind.Y)
            _axisY2 = New Axis(Me, AxisKind.Y2)
            _inner = New ElementPosition(Me)
            _position = New ElementPosition(Me)
            _style = New ChartArea3DStyle(Me)
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetValue(_name, If(value, ""))
            End Set
        End Property
        Public ReadOnly Property AxisX As Axis
            Get
                Return _axisX
            End Get
        End Property
        Public ReadOnly Property AxisY As Axis
            Get
                Return _axisY
            End Get
        End Property
        Public ReadOnly Property AxisY2 As Axis
            Get
                Return _axisY2
            End Get
        End Property
        Public ReadOnly Property Area3DStyle As ChartArea3DStyle
            Get
                Return _style
            End Get
        End Property
        ''' <summary>Plot rectangle in percent of the area, as last laid out.</summary>
        Public ReadOnly Property InnerPlotPosition As ElementPosition
            Get
                Return _inner
            End Get
        End Property
        Public ReadOnly Property Position As ElementPosition
            Get
                Return _position
            End Get
        End Property
        Public Property AlignmentOrientation As AreaAlignmentOrientations ' stored only
        Public Property AlignWithChartArea As String ' stored only

        Public Sub RecalculateAxesScale()
            Changed()
        End Sub

        ''' <summary>Series drawn in this area (an empty ChartArea name means the first area).</summary>
        Friend Function SeriesHere() As List(Of Series)
            Dim list As New List(Of Series)
            If Owner Is Nothing Then Return list
            For Each s In Owner.Series
                If s.ChartArea = _name OrElse (s.ChartArea = "" AndAlso Owner.ChartAreas.IndexOf(Me) = 0) Then list.Add(s)
            Next
            Return list
        End Function
    End Class

    Friend Enum AxisKind
        X
        Y
        Y2
    End Enum

    Public Class LabelStyle
        Inherits ChartElement
        Private _format As String = ""
        Friend Sub New(parent As ChartElement)
            Me.Parent = parent
        End Sub
        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                SetValue(_format, If(value, ""))
            End Set
        End Property
    End Class

    Public Class Grid
        Inherits ChartElement
        Friend EnabledValue As Boolean
        Friend IntervalValue As Double
        Friend ColorValue As Color = Color.LightGray
        Friend DashValue As ChartDashStyle = ChartDashStyle.Solid
        Friend WidthValue As Integer = 1
        Friend Sub New(parent As ChartElement, enabled As Boolean)
            Me.Parent = parent
            EnabledValue = enabled
        End Sub
        Public WriteOnly Property Enabled As Boolean
            Set(value As Boolean)
                SetValue(EnabledValue, value)
            End Set
        End Property
        Public WriteOnly Property Interval As Double
            Set(value As Double)
                SetValue(IntervalValue, value)
            End Set
        End Property
        Public WriteOnly Property LineColor As Color
            Set(value As Color)
                SetValue(ColorValue, value)
            End Set
        End Property
        Public WriteOnly Property LineDashStyle As ChartDashStyle
            Set(value As ChartDashStyle)
                SetValue(DashValue, value)
            End Set
        End Property
        Public WriteOnly Property LineWidth As Integer
            Set(value As Integer)
                SetValue(WidthValue, value)
            End Set
        End Property
    End Class

    Public Class Axis
        Inherits ChartElement
        Friend ReadOnly Area As ChartArea
        Friend ReadOnly Kind As AxisKind
        Private _min As Double = Double.NaN
        Private _max As Double = Double.NaN
        Private _title As String = ""
        Friend TitleFontValue As Font = New Font(FontFamily.GenericSansSerif, 8.0F)
        Friend TitleColorValue As Color = Color.Black
        Friend LineWidthValue As Integer = 1
        Friend IntervalValue As Double
        Friend ReadOnly Labels As LabelStyle
        Friend ReadOnly MajorGridValue, MinorGridValue As Grid

        Friend Sub New(area As ChartArea, kind As AxisKind)
            Parent = area
            Me.Area = area
            Me.Kind = kind
            Labels = New LabelStyle(Me)
            MajorGridValue = New Grid(Me, True)
            MinorGridValue = New Grid(Me, False)
        End Sub

        ''' <summary>The set value, else the value computed from the data. NaN or infinity means "auto".</summary>
        Public Property Minimum As Double
            Get
                If Not Double.IsNaN(_min) Then Return _min
                Return AutoRange().Key
            End Get
            Set(value As Double)
                SetValue(_min, If(Double.IsInfinity(value), Double.NaN, value))
            End Set
        End Property
        Public Property Maximum As Double
            Get
                If Not Double.IsNaN(_max) Then Return _max
                Return AutoRange().Value
            End Get
            Set(value As Double)
                SetValue(_max, If(Double.IsInfinity(value), Double.NaN, value))
            End Set
        End Property
        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                SetValue(_title, If(value, ""))
            End Set
        End Property
        Public Property TitleFont As Font
            Get
                Return TitleFontValue
            End Get
            Set(value As Font)
                If value IsNot Nothing Then SetValue(TitleFontValue, value)
            End Set
        End Property
        Public WriteOnly Property TitleForeColor As Color
            Set(value As Color)
                SetValue(TitleColorValue, value)
            End Set
        End Property
        Public Property IsMarginVisible As Boolean ' stored only
        Public Property IsLabelAutoFit As Boolean ' stored only
        Public Property IntervalAutoMode As IntervalAutoMode ' stored only
        Public WriteOnly Property LineWidth As Integer
            Set(value As Integer)
                SetValue(LineWidthValue, value)
            End Set
        End Property
        Public WriteOnly Property Interval As Double
            Set(value As Double)
                SetValue(IntervalValue, If(Double.IsNaN(value) OrElse Double.IsInfinity(value), 0, value))
            End Set
        End Property
        Public ReadOnly Property LabelStyle As LabelStyle
            Get
                Return Labels
            End Get
        End Property
        Public ReadOnly Property MajorGrid As Grid
            Get
                Return MajorGridValue
            End Get
        End Property
        Public ReadOnly Property MinorGrid As Grid
            Get
                Return MinorGridValue
            End Get
        End Property

        ''' <summary>Axis value under a pixel of the last screen layout.</summary>
        Public Function PixelPositionToValue(position As Double) As Double
            Dim r = Area.PlotRect
            Dim lo = Minimum, hi = Span(Minimum, Maximum)
            If Kind = AxisKind.X Then Return lo + (position - r.Left) / r.Width * (hi - lo)
            Return lo + (r.Bottom - position) / r.Height * (hi - lo)
        End Function

        ''' <summary>Pixel of an axis value inside the given plot rectangle.</summary>
        Friend Function ValueToPixel(value As Double, r As RectangleF) As Single
            Return Mapper(r)(value)
        End Function

        ''' <summary>Value-to-pixel function with the range worked out once (for drawing many points).</summary>
        Friend Function Mapper(r As RectangleF) As Func(Of Double, Single)
            Dim lo = Minimum, hi = Span(lo, Maximum)
            If Kind = AxisKind.X Then Return Function(v) CSng(r.Left + (v - lo) / (hi - lo) * r.Width)
            Return Function(v) CSng(r.Bottom - (v - lo) / (hi - lo) * r.Height)
        End Function

        ''' <summary>An empty range is drawn as one unit wide.</summary>
        Friend Shared Function Span(lo As Double, hi As Double) As Double
            Return If(hi > lo, hi, lo + 1)
        End Function

        ''' <summary>X: 0 to the last point index. Y: min(0, data minimum) to the data maximum.</summary>
        Private Function AutoRange() As KeyValuePair(Of Double, Double)
            Dim lo As Double = 0, hi As Double = 0
            For Each s In Area.SeriesHere()
                If Not s.EnabledValue Then Continue For
                Dim pts = s.Points
                If Kind = AxisKind.X Then
                    hi = Math.Max(hi, pts.Count - 1)
                ElseIf (s.YAxisTypeValue = AxisType.Secondary) = (Kind = AxisKind.Y2) Then
                    For Each v In pts.Values.ToArray()
                        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Continue For
                        lo = Math.Min(lo, v) : hi = Math.Max(hi, v)
                    Next
                End If
            Next
            Return New KeyValuePair(Of Double, Double)(lo, hi)
        End Function
    End Class

    Public Class DataPointCollection
        Friend ReadOnly Labels As New List(Of String)
        Friend ReadOnly Values As New List(Of Double)
        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        ''' <summary>The x value becomes the point's axis label; the point is placed by its index.</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim y As Double = Double.NaN
            If yValue IsNot Nothing AndAlso yValue.Length > 0 AndAlso yValue(0) IsNot Nothing Then y = Convert.ToDouble(yValue(0))
            SyncLock Values
                Labels.Add(If(xValue Is Nothing, "", xValue.ToString()))
                Values.Add(y)
            End SyncLock
            _series.Changed()
            Return Values.Count - 1
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property

        Friend Sub Clear()
            SyncLock Values
                Labels.Clear()
                Values.Clear()
            End SyncLock
        End Sub
    End Class

    Public Class Series
        Inherits ChartElement
        Private _name As String = ""
        Private _area As String = ""
        ''' <summary>
        ''' Line is the default chart type in this stub, while a new Series in the library starts as
        ''' Column, so a series whose type is never set draws as a line here and as columns there.
        ''' </summary>
        Private _type As SeriesChartType = SeriesChartType.Line
        Friend BorderWidthValue As Integer = 1
        Private _borderColor As Color = Global.System.Drawing.Color.Empty
        Friend ColorValue As Color = Global.System.Drawing.Color.Empty
        ''' <summary>False by default, so the built-in legend only shows while the program prints or saves.</summary>
        Friend InLegend As Boolean
        Friend EnabledValue As Boolean = True
        Friend YAxisTypeValue As AxisType = AxisType.Primary
        Private ReadOnly _points As DataPointCollection

        Public Sub New()
            _points = New DataPointCollection(Me)
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetValue(_name, If(value, ""))
            End Set
        End Property
        ''' <summary>Name of the chart area the series is drawn in.</summary>
        Public Property ChartArea As String
            Get
                Return _area
            End Get
            Set(value As String)
                SetValue(_area, If(value, ""))
            End Set
        End Property
        Public Property Legend As String ' stored only
        Public WriteOnly Property IsVisibleInLegend As Boolean
            Set(value As Boolean)
                SetValue(InLegend, value)
            End Set
        End Property
        ''' <summary>Line types as lines, area types filled, column types as bars; stacked types add up.</summary>
        Public Property ChartType As SeriesChartType
            Get
                Return _type
            End Get
            Set(value As SeriesChartType)
                SetValue(_type, value)
            End Set
        End Property
        Public WriteOnly Property BorderWidth As Integer
            Set(value As Integer)
                SetValue(BorderWidthValue, value)
            End Set
        End Property
        ''' <summary>The set value, else the colour the series is drawn with (the program colours its own legend from it).</summary>
        Public Property BorderColor As Color
            Get
                ' When no border colour has been set, this getter returns the colour the chart
                ' draws the series in. The library's getter returns the stored value instead,
                ' which is Color.Empty until something is assigned.
                If _borderColor <> Global.System.Drawing.Color.Empty OrElse Owner Is Nothing Then Return _borderColor
                Return Owner.SeriesColor(Me)
            End Get
            Set(value As Color)
                SetValue(_borderColor, value)
            End Set
        End Property
        Public WriteOnly Property Color As Color
            Set(value As Color)
                SetValue(ColorValue, value)
            End Set
        End Property
        Public Property XValueType As ChartValueType ' stored only
        Public Property XAxisType As AxisType ' stored only
        ''' <summary>Secondary scales the series on AxisY2.</summary>
        Public Property YAxisType As AxisType
            Get
                Return YAxisTypeValue
            End Get
            Set(value As AxisType)
                SetValue(YAxisTypeValue, value)
            End Set
        End Property
        Public WriteOnly Property Enabled As Boolean
            Set(value As Boolean)
                SetValue(EnabledValue, value)
            End Set
        End Property
        Public ReadOnly Property Points As DataPointCollection
            Get
                Return _points
            End Get
        End Property

        ''' <summary>Drops the points; the program removes the series from the chart next.</summary>
        Public Sub Dispose()
            _points.Clear()
            Changed()
        End Sub
    End Class

    Public Class Legend
        Inherits ChartElement
        Friend MaxSizeValue As Single = 30.0F
        Public Property Name As String ' stored only
        Public Property LegendStyle As LegendStyle ' stored only
        ''' <summary>Largest legend width, in percent of the chart.</summary>
        Public WriteOnly Property MaximumAutoSize As Single
            Set(value As Single)
                SetValue(MaxSizeValue, value)
            End Set
        End Property
    End Class

    Public Class Title
        Inherits ChartElement
        Private _text As String = ""
        Private _font As Font = New Font(FontFamily.GenericSansSerif, 8.0F)
        Friend ForeColorValue As Color = Color.Black
        Public Property Name As String ' stored only
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                SetValue(_text, If(value, ""))
            End Set
        End Property
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                If value IsNot Nothing Then SetValue(_font, value)
            End Set
        End Property
        Public WriteOnly Property ForeColor As Color
            Set(value As Color)
                SetValue(ForeColorValue, value)
            End Set
        End Property
        ''' <summary>Stored only.</summary>
        Public Property DockingOffset As Integer ' stored only
    End Class

End Namespace
