Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
' Chart window jobs on the loaded samples: zoom, days, multiple time frames, separate nodes, chart type.
Public Class ChartJobsTests
    Private Shared Function Chart(Optional files As IEnumerable(Of String) = Nothing) As T4_Viewer.T4_Chart
        LoadCsv(files)
        Dim main = OpenMainWindow()
        main.classesListBox.SelectedItems.Clear()
        main.classesListBox.SetSelected(0, True)
        Application.DoEvents()
        Return main
    End Function

    ' Runs a private handler of the main window, as its control would.
    Private Shared Sub Handler(main As Object, name As String, sender As Object, e As EventArgs)
        main.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {sender, e})
    End Sub

    Private Shared Sub Mouse(chart As Chart, what As String, x As Integer, y As Integer)
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(chart, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' 25 samples 10 minutes apart per node from the start given (22:00 gives two days).
    Private Shared Function Files(start As Date) As String()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Return {"NODEC", "NODED"}.Select(Function(node)
                                             Dim lines As New List(Of String) From {"Monitor comment: " & node & " HP rx2660 (4 x 1.60GHz) (16384 MB memory),MpCpus: 4,Sampling interval: 600 seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy,[MON.SYST]Kernel Mode"}
                                             For i = 0 To 24
                                                 lines.Add(start.AddMinutes(10 * i).ToString("dd-MMM-yyyy HH:mm:ss").ToUpper() & "," & (10 + i) & "," & (5 + i Mod 4))
                                             Next
                                             Dim csv = Path.Combine(folder, "T4_" & node & start.ToString("_ddMMMyyyy_HHmm_").ToLower() & start.AddHours(4).ToString("HHmm") & "_comp.csv")
                                             File.WriteAllLines(csv, lines)
                                             Return csv
                                         End Function).ToArray()
    End Function

    <Fact>
    Public Sub DraggingOnTheChartZoomsToTheTimesUnderTheMouse()
        Dim main = Chart()
        Dim all = main.pChart.Series(0).Points.Count
        Dim w = main.pChart.Width, h = main.pChart.Height \ 2
        Mouse(main.pChart, "OnMouseDown", w * 10 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 75 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 75 \ 100, h)
        Dim zoomed = main.pChart.Series(0).Points.Count
        Assert.InRange(zoomed, 2, all - 1)
        main.resetZoomToolStripMenuItem.PerformClick()
        Assert.Equal(all, main.pChart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub ShortDragLeavesTheZoomBarOnTheChartRangeAndItsSplitterStillZooms()
        Dim main = Chart()
        Dim w = main.pChart.Width, h = main.pChart.Height \ 2
        Mouse(main.pChart, "OnMouseDown", w * 10 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 75 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 75 \ 100, h)
        Dim zoomBar = Function() {main.zoomStartTime.Text, main.zoomEndTime.Text, CStr(main.zoomControlSplitContainerRight.SplitterDistance)}
        Dim zoomed = zoomBar(), points = main.pChart.Series(0).Points.Count
        Application.DoEvents()
        Mouse(main.pChart, "OnMouseDown", w * 40 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 45 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 45 \ 100, h)
        Assert.Equal(zoomed, zoomBar())
        Dim splitX = main.zoomControlPanel.Width \ 2
        Handler(main, "zoomControlSplitContainer_SplitterMoving", main.zoomControlSplitContainer, New SplitterCancelEventArgs(splitX, 10, splitX, 0))
        Handler(main, "zoomControlSplitContainer_SplitterMoved", main.zoomControlSplitContainer, New SplitterEventArgs(splitX, 10, splitX, 0))
        Assert.InRange(main.pChart.Series(0).Points.Count, 2, points - 1)
        main.resetZoomToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FrameAddedThenDraggedShutIsDeleted()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#))
        Handler(main, "multiTimeFramesButton_Click", main.multiTimeFramesButton, EventArgs.Empty)
        Handler(main, "addMultiFrameButton_Click", main.addMultiFrameButton, EventArgs.Empty)
        Assert.Equal(2, main.timeListDGV.Rows.Count)
        Dim start = main.pChart.Annotations.FindByName("timeMarker_1_Start_0"), finish = main.pChart.Annotations.FindByName("timeMarker_1_End_0")
        start.X = finish.X
        Handler(main, "timeOrYAxisAnnotationsMoved", start, EventArgs.Empty)
        Assert.Equal(1, main.timeListDGV.Rows.Count)
        Assert.Null(main.pChart.Annotations.FindByName("timeMarker_1_Start_0"))
        Assert.Null(main.pChart.Annotations.FindByName("timeMarker_1_Block_0"))
    End Sub

    <Fact>
    Public Sub SeparateNodesGivesOneAreaPerNodeAndChartTypeChangesTheSeries()
        Dim main = Chart()
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(2, main.pChart.ChartAreas.Count)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(1, main.pChart.ChartAreas.Count)
        main.chartTypeCB.SelectedItem = "Stacked Area"
        Assert.Equal(SeriesChartType.StackedArea, main.pChart.Series(0).ChartType)
        main.chartTypeCB.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub DaysSwitchNextDayAndSeparateDays()
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#))
        Assert.Equal(2, numberOfSampleDays)
        main.singleDayRB.Checked = True
        Dim firstDay = main.pChart.Series(0).Points.Count
        Handler(main, "prevNextDayLab_Click", main.nextDayLab, EventArgs.Empty)
        Assert.True(main.pChart.Series(0).Points.Count > firstDay)
        main.allDaysRB.Checked = True
        Assert.Equal(25, main.pChart.Series(0).Points.Count)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(2, main.pChart.ChartAreas.Count)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(1, main.pChart.ChartAreas.Count)
    End Sub

    <Fact>
    Public Sub StackedAreaWithDaysOverlaidKeepsTheValues()
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#))
        main.chartTypeCB.SelectedItem = "Stacked Area"
        main.overlayDaysRB.Checked = True
        Assert.True(main.pChart.ChartAreas(0).AxisY.Maximum >= 10)
        main.chartTypeCB.SelectedIndex = 0
        main.allDaysRB.Checked = True
    End Sub
End Class
