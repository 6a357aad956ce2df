Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
' Chart window jobs on the loaded samples: zoom, days, multiple time frames, separate nodes and days (lock/float axis),
' chart type, 3D, granularity and rolling average.
Public Class ChartJobsTests
    <Fact>
    Public Sub ClearingAFieldSelectionAtDebugLevelTwoKeepsTheRememberedFields()
        ' debugLevel is shared state, so its old value is kept and restored in Finally.
        Dim main = Chart(), old = debugLevel
        ' The disk class has a different name depending on the data source. Single throws if
        ' neither name, or both, is in the list, which stops the test early.
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        Dim disks = main.classesListBox.SelectedIndex
        main.fieldsListBox.SelectedItems.Clear()
        main.fieldsListBox.SelectedItem = "Queue"
        debugLevel = 2
        Try
            main.fieldsListBox.SelectedItems.Clear()
            ' Another class is selected and then the disk class again, so the window rebuilds the
            ' field list. The If always picks an index different from disks: 1 when disks is 0,
            ' otherwise 0. With the selection cleared at debug level 2, "Queue" must still come
            ' back selected.
            main.classesListBox.SelectedIndex = If(disks = 0, 1, 0)
            main.classesListBox.SelectedIndex = disks
            Assert.Equal({"Queue"}, main.fieldsListBox.SelectedItems.Cast(Of String))
        Finally
            debugLevel = old
        End Try
    End Sub

    ''' <summary>
    ''' Loads the given CSV files, or LoadCsv's default set when files is Nothing, then leaves only
    ''' the first class selected. DoEvents lets the queued redraw finish before callers read the
    ''' chart.
    ''' </summary>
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
        ' NonPublic|Instance finds the window's private handlers. A misspelt name gives Nothing,
        ' and the Invoke call then fails. The argument array must match the handler's (sender, e)
        ' signature.
        main.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {sender, e})
    End Sub

    Private Shared Sub Mouse(chart As Chart, what As String, x As Integer, y As Integer)
        ' Control's protected OnMouse* methods raise the chart's mouse events as a real
        ' left-button press would (one click, no wheel). The method is looked up on Control, and
        ' Invoke dispatches virtually, so the Chart's own overrides run.
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(chart, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' 25 samples 10 minutes apart per node from the start given (22:00 gives two days), or as many and as far apart as asked.
    Private Shared Function Files(start As Date, Optional samples As Integer = 25, Optional minutes As Integer = 10) As String()
        ' A new random folder for each call, so repeated calls in one test don't overwrite each
        ' other's files.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Return {"NODEC", "NODED"}.Select(Function(node)
                                             ' The header gives the node, the CPU count and the
                                             ' sampling interval in seconds (minutes * 60, so 600
                                             ' by default). It is followed by the column row for
                                             ' two MON.SYST fields.
                                             Dim lines As New List(Of String) From {"Monitor comment: " & node & " HP rx2660 (4 x 1.60GHz) (16384 MB memory),MpCpus: 4,Sampling interval: " & minutes * 60 & " seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy,[MON.SYST]Kernel Mode"}
                                             For i = 0 To samples - 1
                                                 ' Mod binds tighter than +, so Kernel Mode cycles 5,
                                                 ' 6, 7, 8 while Cpu Busy climbs by 1 per sample from
                                                 ' 10. Example with start 10:00, minutes 10, i = 3:
                                                 ' "19-JUL-2015 10:30:00,13,8".
                                                 lines.Add(start.AddMinutes(minutes * i).ToString("dd-MMM-yyyy HH:mm:ss").ToUpper() & "," & (10 + i) & "," & (5 + i Mod 4))
                                             Next
                                             ' With an English culture, NODEC starting 19 Jul 2015
                                             ' 10:00 gives T4_NODEC_19jul2015_1000_1400_comp.csv.
                                             ' The last time is always the start plus 4 hours,
                                             ' whatever the sample count.
                                             Dim csv = Path.Combine(folder, "T4_" & node & start.ToString("_ddMMMyyyy_HHmm_").ToLower() & start.AddHours(4).ToString("HHmm") & "_comp.csv")
                                             File.WriteAllLines(csv, lines)
                                             Return csv
                                         End Function).ToArray()
    End Function

    <Fact>
    Public Sub DraggingOnTheChartZoomsToTheTimesUnderTheMouse()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#))
        Dim all = main.pChart.Series(0).Points.Count
        Dim w = main.pChart.Width, h = main.pChart.Height \ 2
        ' A left drag from 10% to 75% of the chart width at mid height. On a 1000-pixel chart that
        ' is x = 100 to x = 750.
        Mouse(main.pChart, "OnMouseDown", w * 10 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 75 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 75 \ 100, h)
        Dim zoomed = main.pChart.Series(0).Points.Count
        ' The range 2 to all-1 means the zoom dropped some points but kept more than one.
        Assert.InRange(zoomed, 2, all - 1)
        main.resetZoomToolStripMenuItem.PerformClick()
        Assert.Equal(all, main.pChart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub ShortDragLeavesTheZoomBarOnTheChartRangeAndItsSplitterStillZooms()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#))
        Dim w = main.pChart.Width, h = main.pChart.Height \ 2
        Mouse(main.pChart, "OnMouseDown", w * 10 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 75 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 75 \ 100, h)
        ' Captures the zoom bar's start text, end text and splitter position, so the state can be
        ' compared before and after the short drag.
        Dim zoomBar = Function() {main.zoomStartTime.Text, main.zoomEndTime.Text, CStr(main.zoomControlSplitContainerRight.SplitterDistance)}
        Dim zoomed = zoomBar(), points = main.pChart.Series(0).Points.Count
        Application.DoEvents()
        ' A drag over only 5% of the width must leave the bar exactly where the first zoom put it.
        Mouse(main.pChart, "OnMouseDown", w * 40 \ 100, h)
        Mouse(main.pChart, "OnMouseMove", w * 45 \ 100, h)
        Mouse(main.pChart, "OnMouseUp", w * 45 \ 100, h)
        Assert.Equal(zoomed, zoomBar())
        Dim splitX = main.zoomControlPanel.Width \ 2
        ' The splitter is moved to half the panel width through the Moving handler and then the
        ' Moved handler, in the order the control raises them. The move must still zoom.
        Handler(main, "zoomControlSplitContainer_SplitterMoving", main.zoomControlSplitContainer, New SplitterCancelEventArgs(splitX, 10, splitX, 0))
        Handler(main, "zoomControlSplitContainer_SplitterMoved", main.zoomControlSplitContainer, New SplitterEventArgs(splitX, 10, splitX, 0))
        Assert.InRange(main.pChart.Series(0).Points.Count, 2, points - 1)
        main.resetZoomToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub FrameAddedThenDraggedShutIsDeleted()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#))
        ' The panel is opened and one frame is added, giving two grid rows. Frame 1's start marker
        ' is then dropped onto its end, and the moved handler must delete the zero-width frame
        ' together with its markers and block.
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
        ' The same handler toggles. The second call goes back to a single area.
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(2, main.pChart.ChartAreas.Count)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(1, main.pChart.ChartAreas.Count)
        main.chartTypeCB.SelectedItem = "Stacked Area"
        Assert.Equal(SeriesChartType.StackedArea, main.pChart.Series(0).ChartType)
        ' Put back to the first type, as other tests here do, so later tests don't inherit Stacked
        ' Area.
        main.chartTypeCB.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub SeriesOfAFieldWithNoKnownUnitShareOneAxis()
        Dim main = Chart()
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        main.fieldsListBox.SelectedItems.Clear()
        main.fieldsListBox.SelectedItem = "Queue"
        Application.DoEvents()
        ' Queue on two disks of two nodes gives four series. A field with no known unit puts them
        ' all on the primary Y axis.
        Assert.Equal(4, main.pChart.Series.Count)
        Assert.All(main.pChart.Series, Sub(s) Assert.Equal(AxisType.Primary, s.YAxisType))
    End Sub

    <Fact>
    Public Sub DaysSwitchNextDayAndSeparateDays()
        ' 25 samples 10 minutes apart from 22:00 run to 02:00. That is 12 samples on the first day
        ' (22:00–23:50) and 13 on the second (00:00–02:00).
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#))
        Assert.Equal(2, numberOfSampleDays)
        main.singleDayRB.Checked = True
        Dim firstDay = main.pChart.Series(0).Points.Count
        Handler(main, "prevNextDayLab_Click", main.nextDayLab, EventArgs.Empty)
        ' The next day has 13 points against the first day's 12.
        Assert.True(main.pChart.Series(0).Points.Count > firstDay)
        main.allDaysRB.Checked = True
        Assert.Equal(25, main.pChart.Series(0).Points.Count)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(2, main.pChart.ChartAreas.Count)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(1, main.pChart.ChartAreas.Count)
    End Sub

    <Fact>
    Public Sub StackedColumnScalesToTheStackAsStackedAreaDoes()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#))
        main.chartTypeCB.SelectedItem = "Stacked Area"
        ' The Stacked Area axis top is recorded, and Stacked Column must scale to the same stack
        ' height.
        Dim stackTop = main.pChart.ChartAreas(0).AxisY.Maximum
        main.chartTypeCB.SelectedItem = "Stacked Column"
        Assert.Equal(stackTop, main.pChart.ChartAreas(0).AxisY.Maximum)
        main.chartTypeCB.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub FramesAddedUpToADaysEndEndAfterTheyStartAndAreMarkedAtTheirTimes()
        ' Three days, each with 121 samples 2 minutes apart (10:00–14:00), for two nodes: six
        ' files in all.
        Dim main = Chart({19, 20, 21}.SelectMany(Function(d) Files(New Date(2015, 7, d, 10, 0, 0), 121, 2)))
        Handler(main, "multiTimeFramesButton_Click", main.multiTimeFramesButton, EventArgs.Empty)
        For i = 1 To 8
            Handler(main, "addMultiFrameButton_Click", main.addMultiFrameButton, EventArgs.Empty)
        Next
        For i = 0 To main.timeListDGV.Rows.Count - 1
            Dim frame = main.timeListDGV.Rows(i)
            Assert.True(CDate(frame.Cells(0).Value) < CDate(frame.Cells(1).Value), frame.Cells(0).Value & " -> " & frame.Cells(1).Value)
            ' The end marker's X is used as an index into plottedTimeList, so the grid's end time
            ' must end with the time plotted at that index.
            Assert.EndsWith(CStr(frame.Cells(1).Value), main.plottedTimeList(CInt(main.pChart.Annotations.FindByName("timeMarker_" & i & "_End_0").X)))
        Next
        Handler(main, "clearMultiButton_Click", main.clearMultiButton, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DragSpanningLessThanTheMinimumTimeWindowSizeDoesNotZoom()
        ' 241 samples one minute apart span 10:00 to 14:00, so the chart covers 240 minutes.
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#, 241, 1))
        Dim all = main.pChart.Series(0).Points.Count
        Dim w = main.pChart.Width, h = main.pChart.Height \ 2
        ' The DropDownItems string indexer looks items up by Name, so "graphInterval-" & size must
        ' match an item's Name exactly. Otherwise the event gets Nothing.
        Dim pick = Sub(size As String) Handler(main, "minimumTimeRangeToolStripMenuItem_DDClick", main.minimumTimeRangeToolStripMenuItem, New ToolStripItemClickedEventArgs(main.minimumTimeRangeToolStripMenuItem.DropDownItems("graphInterval-" & size)))
        Dim drag = Sub()
                       ' DoEvents first, so layout and painting left pending by the pick finish
                       ' before pixels are mapped to times.
                       Application.DoEvents()
                       Mouse(main.pChart, "OnMouseDown", w * 20 \ 100, h)
                       Mouse(main.pChart, "OnMouseMove", w * 27 \ 100, h)
                       Mouse(main.pChart, "OnMouseUp", w * 27 \ 100, h)
                   End Sub
        pick("1800")
        ' The drag covers 7% of the chart width, a little over 16 minutes of the 240 if the plot
        ' filled the width. That does not zoom with 1800 picked but does with 600.
        drag()
        Assert.Equal(all, main.pChart.Series(0).Points.Count)
        pick("600")
        drag()
        Assert.InRange(main.pChart.Series(0).Points.Count, 2, all - 1)
        main.resetZoomToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub StackedAreaWithDaysOverlaidKeepsTheValues()
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#))
        main.chartTypeCB.SelectedItem = "Stacked Area"
        main.overlayDaysRB.Checked = True
        ' Cpu Busy never drops below 10, so an axis top under 10 would mean overlaid stacking lost
        ' values.
        Assert.True(main.pChart.ChartAreas(0).AxisY.Maximum >= 10)
        main.chartTypeCB.SelectedIndex = 0
        main.allDaysRB.Checked = True
    End Sub

    <Fact>
    Public Sub ThreeDChartAveragesSamplesAndItsSlidersTurnTheView()
        Dim main = Chart()
        Dim all = main.pChart.Series(0).Points.Count
        Handler(main, "chart3DToolStripMenuItem_Click", main.chart3DToolStripMenuItem, EventArgs.Empty)
        Assert.True(main.pChart.ChartAreas(0).Area3DStyle.Enable3D)
        Assert.InRange(main.pChart.Series(0).Points.Count, 1, all - 1)
        ' Setting Value does not raise Scroll, which comes only from user action, so the Scroll
        ' handler is called by hand to apply the rotation.
        main.rotationTrB.Value = 90
        Handler(main, "rotationTrB_Scroll", main.rotationTrB, EventArgs.Empty)
        Assert.Equal(90, main.pChart.ChartAreas(0).Area3DStyle.Rotation)
        Handler(main, "chart3DToolStripMenuItem_Click", main.chart3DToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(all, main.pChart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub GranularityAndRollingAverageSizeReshapeTheSeries()
        ' 1300 one-minute samples from 10:00 run past midnight, giving enough points for a
        ' granularity of 8 to land within 2 of all \ 8.
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#, 1300, 1))
        Dim pick = Sub(menu As ToolStripMenuItem, item As String) Handler(main, If(menu Is main.granularityToolStripMenuItem, "granularityToolStripMenuItem_DDClick", "rollingAverageSampleSizeToolStripMenuItem_Click"), menu, New ToolStripItemClickedEventArgs(menu.DropDownItems(item)))
        Dim all = main.pChart.Series(0).Points.Count
        pick(main.granularityToolStripMenuItem, "granularityVal-8")
        Assert.InRange(main.pChart.Series(0).Points.Count, all \ 8 - 2, all \ 8 + 2)
        pick(main.granularityToolStripMenuItem, "granularityVal-0")
        main.chartTypeCB.SelectedItem = "Rolling Average"
        pick(main.rollingAverageSampleSizeToolStripMenuItem, "newPreselectVal-2")
        Dim shortAverageTop = main.pChart.ChartAreas(0).AxisY.Maximum
        ' Cpu Busy climbs by 1 per sample, so a 64-sample average trails the last value by 31.5
        ' while a 2-sample average trails it by 0.5. The longer average must peak lower.
        pick(main.rollingAverageSampleSizeToolStripMenuItem, "newPreselectVal-64")
        Assert.True(main.pChart.ChartAreas(0).AxisY.Maximum < shortAverageTop)
        pick(main.rollingAverageSampleSizeToolStripMenuItem, "newPreselectVal-8")
        main.chartTypeCB.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub FramesDeleteDrawHideAndClear()
        ' 300 one-minute samples from 22:00 cover 22:00 to 02:59, across two days.
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#, 300, 1))
        Dim all = main.pChart.Series(0).Points.Count
        Handler(main, "multiTimeFramesButton_Click", main.multiTimeFramesButton, EventArgs.Empty)
        Handler(main, "addMultiFrameButton_Click", main.addMultiFrameButton, EventArgs.Empty)
        Dim first = main.pChart.Annotations.FindByName("timeMarker_0_Start_0")
        first.X = main.pChart.Annotations.FindByName("timeMarker_0_End_0").X
        Handler(main, "timeOrYAxisAnnotationsMoved", first, EventArgs.Empty)
        ' The frame's block marker follows its start marker when that marker is moved.
        Assert.Equal(first.X, main.pChart.Annotations.FindByName("timeMarker_0_Block_0").X)
        ' With dates no longer ignored, the frame times in the grid carry a date, which the "/"
        ' check detects.
        main.ignoreDateChkB.Checked = False
        Assert.Contains("/", CStr(main.timeListDGV.Rows(0).Cells(0).Value))
        Handler(main, "acceptTimesButton_Click", main.acceptTimesButton, EventArgs.Empty)
        Assert.InRange(main.pChart.Series(0).Points.Count, 2, all - 1)
        Handler(main, "hideMultiButton_Click", main.hideMultiButton, EventArgs.Empty)
        Assert.False(main.multiTimesPanel.Visible)
        Handler(main, "clearMultiButton_Click", main.clearMultiButton, EventArgs.Empty)
        Assert.Equal(all, main.pChart.Series(0).Points.Count)
        main.ignoreDateChkB.Checked = True
        main.resetZoomToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub LockAxisGivesEveryAreaOneScaleAndFloatLetsEachFollowItsData()
        Dim main = Chart(Files(#7/19/2015 10:00:00 PM#))
        main.chartTypeCB.SelectedItem = "Stacked Column"
        ' The sender picks the mode for the shared handler: the lock item, the float item, or the
        ' plain item to turn separation off.
        Handler(main, "separateDaysToolStripMenuItem_Click", main.sepDaysLockAxisToolStripMenuItem, EventArgs.Empty)
        Dim areas = main.pChart.ChartAreas
        Assert.Equal(2, areas.Count)
        Assert.Equal(areas(0).AxisY.Maximum, areas(1).AxisY.Maximum)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.sepDaysFloatAxisToolStripMenuItem, EventArgs.Empty)
        ' Cpu Busy rises over time, giving 10–21 on the first day and 22–34 on the second, so the
        ' floating first-day area tops out lower.
        Assert.True(areas(0).AxisY.Maximum < areas(1).AxisY.Maximum)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.sepNodesLockAxisToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(2, areas.Count)
        Assert.True(main.crossChartYAxisLockChkB.Checked)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
        main.chartTypeCB.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub DraggedMaxLineSetsTheYMaximumLockKeepsItAndYResetUndoesIt()
        Dim main = Chart()
        ' The reset makes the axis automatic. Refresh paints the chart so HitTest sees laid-out
        ' annotations.
        Handler(main, "yAxisResetButton_Click", main.yAxisResetButton, EventArgs.Empty)
        main.pChart.Refresh()
        Dim auto = main.pChart.ChartAreas(0).AxisY.Maximum, x = main.pChart.Width \ 2
        ' Scans down the middle column for the first pixel that hits the max-Y line. First throws
        ' if the line is never hit.
        Dim top = Enumerable.Range(0, main.pChart.Height).First(Function(y) main.pChart.HitTest(x, y).Object Is main.pChart.Annotations.FindByName("maxYSelector"))
        Mouse(main.pChart, "OnMouseDown", x, top)
        Mouse(main.pChart, "OnMouseMove", x, top + (main.pChart.Height - top) \ 2)
        ' The line is dropped halfway between where it was and the chart's bottom edge, so the new
        ' maximum must fall below 90% of the automatic one.
        Mouse(main.pChart, "OnMouseUp", x, top + (main.pChart.Height - top) \ 2)
        Dim dragged = main.pChart.ChartAreas(0).AxisY.Maximum
        Assert.InRange(dragged, 0.1, auto * 0.9)
        main.yAxisLockChkB.Checked = True
        Assert.Equal(dragged, main.pChart.ChartAreas(0).AxisY.Maximum)
        Handler(main, "yAxisResetButton_Click", main.yAxisResetButton, EventArgs.Empty)
        Assert.False(main.yAxisLockChkB.Checked)
        Assert.Equal(auto, main.pChart.ChartAreas(0).AxisY.Maximum)
    End Sub

    <Fact>
    Public Sub LegendAtTheBottomShowsFourRowsAClickedSeriesIsHighlightedAndCloseHidesIt()
        Dim main = Chart()
        Dim grid = main.legendDataGridView
        Handler(main, "legendPositionToolStripMenuItemPositionItems_Click", main.legendBottomToolStripMenuItem, EventArgs.Empty)
        Assert.True(main.legendPanel.Visible)
        ' The grid must be tall enough for four rows, or for every row when there are fewer than
        ' four.
        Assert.True(grid.Height >= Math.Min(4, grid.Rows.Count) * grid.Rows(0).Height)
        main.pChart.Refresh()
        Dim x = main.pChart.Width \ 2
        ' The first pixel down the middle column that hits Series(0) becomes the click point for
        ' the down, click and up events below.
        Dim y = Enumerable.Range(0, main.pChart.Height).First(Function(py) main.pChart.HitTest(x, py).Series Is main.pChart.Series(0))
        For Each e In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            Mouse(main.pChart, e, x, y)
        Next
        Assert.True(grid.Rows(0).Cells(1).Style.Font.Bold)
        Handler(main, "closeLegendButton_Click", main.closeLegendButton, EventArgs.Empty)
        Assert.False(main.legendPanel.Visible)
        Handler(main, "legendPositionToolStripMenuItemPositionItems_Click", main.legendRightToolStripMenuItem, EventArgs.Empty)
        Assert.True(main.legendPanel.Visible)
    End Sub

    <Fact>
    Public Sub LegendRowClickWithSeriesColourAsTextHighlightsTheSeries()
        Dim main = Chart()
        ' The same click toggles the option on and off. It is called again in Finally, so the
        ' option ends as it started.
        Dim tick = Sub() Handler(main, "legendsToolStripMenuItemNonPositionItems_Click", main.showSeriesColourAsTextColourToolStripMenuItem, EventArgs.Empty)
        tick()
        Try
            Handler(main, "legendDataGridView_CellClick", main.legendDataGridView, New DataGridViewCellEventArgs(1, 0))
            Assert.True(main.legendDataGridView.Rows(0).Cells(1).Style.Font.Bold)
        Finally
            tick()
        End Try
    End Sub

    <Fact>
    Public Sub FloatAxisScalesEachNodeToItsOwnPeakAndLockToTheHighest()
        Dim csv = Files(#7/19/2015 10:00:00 AM#)
        ' In the first node's file only sample 10 has Cpu Busy ",20," (line "…,20,7"). That value
        ' becomes 300, while the other node peaks at 34.
        File.WriteAllText(csv(0), File.ReadAllText(csv(0)).Replace(",20,", ",300,"))
        Dim main = Chart(csv), areas = main.pChart.ChartAreas
        Handler(main, "separateNodesToolStripMenuItem_Click", main.sepNodesFloatAxisToolStripMenuItem, EventArgs.Empty)
        Assert.True(areas(1).AxisY.Maximum < 100 AndAlso areas(0).AxisY.Maximum >= 300)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.sepNodesLockAxisToolStripMenuItem, EventArgs.Empty)
        Assert.Equal(areas(0).AxisY.Maximum, areas(1).AxisY.Maximum)
        Handler(main, "separateNodesToolStripMenuItem_Click", main.separateNodesToolStripMenuItem, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub SeriesLimitOfFourDrawsFourSeries()
        Dim main = Chart(), limits = main.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem, old = maximumSeriesToPlot
        ' The limit is set through the drop-down handler, with the item looked up by its Name
        ' "graphMax-4".
        Handler(main, "totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem_dropdownSelected", limits, New ToolStripItemClickedEventArgs(limits.DropDownItems("graphMax-4")))
        Try
            ' Disk Detail OpRt on 2 disks of 2 nodes makes 4 series.
            Assert.Equal(0, Answering(Sub()
                                          main.fieldsListBox.SelectedItems.Clear()
                                          main.fieldsListBox.SetSelected(0, True)
                                      End Sub, DialogResult.OK))
            Assert.Equal(4, main.pChart.Series.Count)
        Finally
            ' The limit is shared, so its old value is restored even if an assertion fails.
            maximumSeriesToPlot = old
        End Try
    End Sub

    ' Graph offsets as displayTime writes them read back as the seconds they show.
    <Fact>
    Public Sub GraphOffsetsInMinutesAndSecondsReadBackAsSeconds()
        ' "+2m 15s" is 2 × 60 + 15 = 135. 125 and 725 must survive a displayTime/getTimeInSeconds
        ' round trip.
        Assert.Equal(135, getTimeInSeconds("+2m 15s"))
        Assert.Equal(125, getTimeInSeconds(displayTime(125)))
        Assert.Equal(725, getTimeInSeconds(displayTime(725)))
    End Sub

    <Fact>
    Public Sub GraphOffsetOfSecondsAloneReadsBackAsSeconds()
        Assert.Equal(45, getTimeInSeconds("45s"))
        Assert.Equal(45, getTimeInSeconds("+45s"))
    End Sub

    <Fact>
    Public Sub ItemsOfEveryNodeAreChartedWhenNoNodeIsSelected()
        Dim main = Chart()
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        Dim all = main.pChart.Series.Count
        main.nodesListBox.ClearSelected() ' Nodes > Selected Nodes: every node deselected
        Assert.Equal(all, main.pChart.Series.Count)
        ' Puts every node back, so later tests chart both nodes.
        main.allNodesToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub OverlaidDaysFillFromTheFrameStartUpToTheFirstSample()
        Dim main = Chart(Files(#7/19/2015 10:00:00 AM#).Concat(Files(#7/20/2015 10:00:00 AM#)))
        main.overlayDaysRB.Checked = True
        Handler(main, "multiTimeFramesButton_Click", main.multiTimeFramesButton, EventArgs.Empty)
        Handler(main, "acceptTimesButton_Click", main.acceptTimesButton, EventArgs.Empty)
        ' The first overlaid time plotted must be the frame's start from the grid, not the first
        ' sample's time.
        Assert.Equal(CStr(main.timeListDGV.Rows(0).Cells(0).Value), main.plottedTimeList(0))
        Handler(main, "clearMultiButton_Click", main.clearMultiButton, EventArgs.Empty)
        main.allDaysRB.Checked = True
    End Sub

    <Fact>
    Public Sub LegendMovedFromTheBottomToTheRightHasRoomForEveryRow()
        Dim main = Chart(), grid = main.legendDataGridView, limits = main.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem, old = maximumSeriesToPlot
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        For i = 0 To main.fieldsListBox.Items.Count - 1
            main.fieldsListBox.SetSelected(i, True)
        Next
        Handler(main, "legendPositionToolStripMenuItemPositionItems_Click", main.legendBottomToolStripMenuItem, EventArgs.Empty)
        ' A limit below the series shown stops the redraw that follows the move.
        Handler(main, "totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem_dropdownSelected", limits, New ToolStripItemClickedEventArgs(limits.DropDownItems("graphMax-4")))
        Try
            ' Answering returns 1 here: moving the legend right meets the limit set just above.
            Assert.Equal(1, Answering(Sub() Handler(main, "legendPositionToolStripMenuItemPositionItems_Click", main.legendRightToolStripMenuItem, EventArgs.Empty), DialogResult.OK))
            Assert.True(grid.Rows.Count > 4)
            ' Although the redraw is skipped, the grid is sized to the total height of its visible
            ' rows, so every row fits.
            Assert.Equal(grid.Rows.GetRowsHeight(DataGridViewElementStates.Visible), grid.Height)
        Finally
            maximumSeriesToPlot = old
        End Try
    End Sub

    ' Separate days draws each day whole: 144 ten-minute points, as for a day starting later.
    <Fact>
    Public Sub SeparateDaysChartsADayWhoseFirstSampleIsAtMidnight()
        Dim main = Chart(Files(#7/19/2015#))
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
        ' Only 25 samples exist (00:00–04:00), yet 24 hours × 6 per hour gives 144 points. The
        ' count checks that the whole day is drawn, not just the sampled span.
        Assert.Equal(144, main.pChart.Series(0).Points.Count)
        Handler(main, "separateDaysToolStripMenuItem_Click", main.separateDaysToolStripMenuItem, EventArgs.Empty)
    End Sub
End Class
