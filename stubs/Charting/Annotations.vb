' Stand-in for the chart control (System.Windows.Forms.DataVisualization.Charting): a small
' renderer written from T4 Viewer's own calls, not a rebuild of the framework library.
' Annotations: lines, rectangles and text placed in axis units (or in percent of the chart
' when no axes are given), and the collection that holds them.
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    Public MustInherit Class Annotation
        Inherits ChartElement
        Private _name As String = ""
        ' NaN means "not set".
        Friend XValue As Double = Double.NaN
        Friend YValue As Double = Double.NaN
        Friend WidthValue As Double = Double.NaN
        Friend HeightValue As Double = Double.NaN
        Friend AnchorYValue As Double = Double.NaN
        Friend AxisXValue, AxisYValue As Axis
        Friend ClipArea As String = ""
        Friend VisibleValue As Boolean = True
        Friend AllowMovingValue As Boolean
        Friend LineColorValue As Color = Color.Black
        Friend LineWidthValue As Integer = 1
        Friend DashValue As ChartDashStyle = ChartDashStyle.Solid
        Friend ForeColorValue As Color = Color.Black
        Friend SizeRelative As Boolean = True

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetValue(_name, If(value, ""))
            End Set
        End Property
        Public Property X As Double
            Get
                Return XValue
            End Get
            Set(value As Double)
                SetValue(XValue, value)
            End Set
        End Property
        ''' <summary>
        ''' Y is write-only in this stub. The library's Y, Height, AnchorY, AxisX, AxisY,
        ''' ClipToChartArea, Visible and the line, colour and size properties can also be read.
        ''' </summary>
        Public WriteOnly Property Y As Double
            Set(value As Double)
                SetValue(YValue, value)
            End Set
        End Property
        Public Property Width As Double
            Get
                Return WidthValue
            End Get
            Set(value As Double)
                SetValue(WidthValue, value)
            End Set
        End Property
        Public WriteOnly Property Height As Double
            Set(value As Double)
                SetValue(HeightValue, value)
            End Set
        End Property
        ''' <summary>Used for the vertical position when Y is not set.</summary>
        Public WriteOnly Property AnchorY As Double
            Set(value As Double)
                SetValue(AnchorYValue, value)
            End Set
        End Property
        Public WriteOnly Property AxisX As Axis
            Set(value As Axis)
                SetValue(AxisXValue, value)
            End Set
        End Property
        Public WriteOnly Property AxisY As Axis
            Set(value As Axis)
                SetValue(AxisYValue, value)
            End Set
        End Property
        ''' <summary>Name of the chart area whose plot clips the annotation.</summary>
        Public WriteOnly Property ClipToChartArea As String
            Set(value As String)
                SetValue(ClipArea, If(value, ""))
            End Set
        End Property
        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                SetValue(VisibleValue, value)
            End Set
        End Property
        Public WriteOnly Property AllowMoving As Boolean
            Set(value As Boolean)
                AllowMovingValue = value
            End Set
        End Property
        Public WriteOnly Property LineColor As Color
            Set(value As Color)
                SetValue(LineColorValue, value)
            End Set
        End Property
        Public WriteOnly Property LineWidth As Integer
            Set(value As Integer)
                SetValue(LineWidthValue, value)
            End Set
        End Property
        Public WriteOnly Property LineDashStyle As ChartDashStyle
            Set(value As ChartDashStyle)
                SetValue(DashValue, value)
            End Set
        End Property
        Public WriteOnly Property ForeColor As Color
            Set(value As Color)
                SetValue(ForeColorValue, value)
            End Set
        End Property
        ''' <summary>False: Width and Height are in axis units; True: in percent of the chart.</summary>
        Public WriteOnly Property IsSizeAlwaysRelative As Boolean
            Set(value As Boolean)
                SetValue(SizeRelative, value)
            End Set
        End Property

        ''' <summary>"TypeName-Name", e.g. "HorizontalLineAnnotation-maxYSelector".</summary>
        Public Overrides Function ToString() As String
            Return Me.GetType().Name & "-" & _name
        End Function

        ''' <summary>Vertical position in use: Y when set, else AnchorY.</summary>
        Friend ReadOnly Property PlacedY As Double
            Get
                Return If(Double.IsNaN(YValue), AnchorYValue, YValue)
            End Get
        End Property
    End Class

    Public MustInherit Class LineAnnotation
        Inherits Annotation
        Friend Infinite As Boolean
        ''' <summary>True: the line crosses the whole plot.</summary>
        Public WriteOnly Property IsInfinitive As Boolean
            Set(value As Boolean)
                SetValue(Infinite, value)
            End Set
        End Property
    End Class

    Public Class VerticalLineAnnotation
        Inherits LineAnnotation
    End Class

    Public Class HorizontalLineAnnotation
        Inherits LineAnnotation
    End Class

    Public MustInherit Class TextAnnotation
        Inherits Annotation
        Friend TextValue As String = ""
        Public WriteOnly Property Text As String
            Set(value As String)
                SetValue(TextValue, If(value, ""))
            End Set
        End Property
    End Class

    Public Class RectangleAnnotation
        Inherits TextAnnotation
        Friend BackColorValue As Color = Color.Empty
        Public WriteOnly Property BackColor As Color
            Set(value As Color)
                SetValue(BackColorValue, value)
            End Set
        End Property
    End Class

    Public Class AnnotationCollection
        Inherits ChartElementCollection(Of Annotation)
        Friend Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        ''' <summary>The annotation with this name, or Nothing.</summary>
        Public Function FindByName(name As String) As Annotation
            For Each a In Me
                If a IsNot Nothing AndAlso a.Name = name Then Return a
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>Proposed location (axis units) of an annotation being dragged; handlers may change it.</summary>
    Public Class AnnotationPositionChangingEventArgs
        Inherits EventArgs
        Private _x, _y As Double
        Friend Sub New(x As Double, y As Double)
            _x = x : _y = y
        End Sub
        Public Property NewLocationX As Double
            Get
                Return _x
            End Get
            Set(value As Double)
                _x = value
            End Set
        End Property
        ''' <summary>
        ''' NewLocationY is read-only in this stub, so a handler can only change the proposed X. In
        ''' the library NewLocationY can be set too, and the arguments also carry a proposed size.
        ''' </summary>
        Public ReadOnly Property NewLocationY As Double
            Get
                Return _y
            End Get
        End Property
    End Class

End Namespace
