' Stand-in for the chart control (System.Windows.Forms.DataVisualization.Charting): a small
' renderer written from T4 Viewer's own calls, not a rebuild of the framework library.
' Enums: only the values the program names (plus a neutral default where one is needed).
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        FastLine
        StepLine
        Area
        StackedArea
        SplineArea
        Column
        StackedColumn
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Dash
        Dot
        Solid
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum ChartValueType
        Auto
        DateTime
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum AreaAlignmentOrientations
        None
        Vertical
    End Enum

    Public Enum LightStyle
        None
        Realistic
    End Enum

    Public Enum LegendStyle
        Column
    End Enum

    Public Enum ChartColorPalette
        None
        Bright
        Berry
        BrightPastel
        Chocolate
        EarthTones
        Excel
        Fire
        Grayscale
        Light
        Pastel
        SeaGreen
    End Enum

End Namespace
