Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    Private Function drawChart(Optional targetChartArea As Integer = 0) As Boolean
        ' Reconfigures the chart area based on user selection and plots data

        ' Allow for situations where the chart redraw needs to be postponed (eg when selecting day values)
        If catChangeMasterLock Then Return False

        ' Progress values 1, 2, 2005, 2010, 3, 300, 3000+area, 3010+area, 301, 4, 5, 6, 7, 8 and 9
        ' mark how far drawing got. The exception handler reports the last one.
        Dim debugCheckPoint As Integer = 0   ' Checkpoint marker reported if the chart drawing fails

        ' Perform cursory checks of the chart dataset, fields selected and maximum series to draw.
        ' Return if elements can not be drawn based on above conditions

        If listOfFieldsToGraph.Count = 0 Then ' If no fields to be drawn

            ' Turn off the legend and options panels if no class fields have been selected
            pChart.Series(0).IsVisibleInLegend = False
            legendPanel.Visible = False
            yaxisControlsPanel.Visible = False

            Exit Function

        ElseIf maximumSeriesToPlot <> 0 Then

            ' Check whether the maximum number of series have been exceeded
            If listOfFieldsToGraph.Count - 1 > maximumSeriesToPlot Then
                MsgBox("Too many items to display (" & listOfFieldsToGraph.Count - 1 & " selected, limit is set to " &
                   maximumSeriesToPlot & ") - either reduce selection or raise limit")

                Exit Function
            End If

        End If

        ' Wind back series list (MSChart Series Collection) if required so that the loop will 
        ' reinstate only as many series as is required.
        For plotSeries = 0 To pChart.Series.Count - 1

            ' Clear out all values for the series including making the series invisible, and the points including making the markers invisible
            ' SeriesList will be gradually reinstated at the end of each line definition with a range of .point.count values
            pChart.Series(plotSeries).Dispose()

        Next

        ' Get start and end of time range to map to chart data (choose maximum granularity or largest number of data points for any selected series)
        checkgranularity(True)

        ' Red marks plotting in progress, Green success and Blue a caught failure. Update repaints
        ' the panel at once, because the thread stays busy until the redraw finishes.
        chartPlotStatusPanel.BackColor = Color.Red
        chartPlotStatusPanel.Update()

        ' Destroy the existing chart to reinitiallise
        pChart.ChartAreas.Dispose()
        pChart.ChartAreas.Clear()
        pChart.Annotations.Clear()
        plottedTimeList.Clear()
        pChart.Series.Clear()
        pChart.Titles.Clear()
        seriesList.Clear()
        legendMaster.Clear()

        selectorLock = True

        Dim maxStackedSeries As Double = 0
        Dim stackedRollingAveragePlot As Boolean = False
        Dim baseLineChartData As New chartData

        ' This title must be added first so that the info heading added later is Titles(1).
        pChart.Titles.Add(New Title)
        pChart.ChartAreas.Add("General")

        ' Any chart type containing "Stacked Line", including "Stacked Line Summary", plots as
        ' stacked.
        If chartTypeCB.Text.Contains("Stacked Line") Then
            stackedRollingAveragePlot = True
        End If

        chartLock = True
        Cursor = Cursors.WaitCursor

        ' Set the first field in listOfFieldsToGraph based on if the second selector panel is shown
        Dim firstField As Integer = 1

        ' firstField counts the leading entries of listOfFieldsToGraph and is used to decide
        ' whether stacking applies.
        If selectorPanel2.Visible Then
            firstField = 2
        End If

        ' One list of point values is kept per series index returned by getSeriesID.
        Dim seriesData As New List(Of List(Of Double))

        ' Each array restarts with one zero element and grows with ReDim Preserve as larger
        ' indexes appear.
        ReDim maxSeriesValue(0)                         ' List of maximum values in each series
        ReDim aveSeriesValue(0)                         ' list of average values for the series
        Dim seriesValueTotals() As Double
        Dim seriesRowCounts(0) As Double                ' rows averaged so far in each series (a series can span several days' tables)
        Dim preChartHighestAveSeries() As Double
        ReDim seriesValueTotals(0)                      ' sum of the values in each series, for its average
        ReDim preChartHighestAveSeries(0)
        ReDim maxAveChartSeriesValue(0)                 ' Array of average values for series with the highest average in each chart area
        ReDim minChartSeriesValue(0)                    ' List of minimum values in each chart area

        maxSeriesValue.SetValue(0, 0)
        preChartHighestAveSeries.SetValue(0, 0)
        minChartSeriesValue.SetValue(0, 0)
        seriesValueTotals.SetValue(0, 0)
        maxMaxSeriesValue = 0
        maxAveChartSeriesValue.SetValue(0, 0)

        If chart3DToolStripMenuItem.Checked Then
            pChart.ChartAreas(0).Area3DStyle.Enable3D = True
            pChart.ChartAreas(0).Area3DStyle.Perspective = perspectiveTrB.Value
            pChart.ChartAreas(0).Area3DStyle.Inclination = inclinationTrB.Value
            pChart.ChartAreas(0).Area3DStyle.Rotation = rotationTrB.Value
        Else
            pChart.ChartAreas(0).Area3DStyle.Enable3D = False
        End If

        ' Change the color palette based on user selction (flowing palette does not require any charactersitics to be set)
        If preferredColourPalette <> "Custom" Then

            pChart.Palette = lookupColourPallette(preferredColourPalette)
        End If

        ' The chart has at least one series selected
        If listOfFieldsToGraph.Count > 0 Then
            If debugLevel >= 2 Then
                Dim seriesNames As String = ""

                For Each singleVal In listOfFieldsToGraph
                    seriesNames &= "|" & singleVal
                Next

                errorReporter("Graphing " & seriesNames, "")

            End If

            ' Setup the chart heading - this is common to all chart areas
            baseLineChartData = setChartTitles(listOfFieldsToGraph.Item(0))

            Try

                ' Setup the chart areas based on class selected from listOfFieldsToGraph.Item(0)
                Dim chartClassList As New List(Of String)

                debugCheckPoint = 1
                For Each singleClass In listOfFieldsToGraph

                    ' Class identifier will always be the syntax Class|attribute|attribute... (can be just Class| if no attributes are selected)
                    If Not singleClass.StartsWith("Item") And singleClass <> "" Then  ' Lead in attribute

                        ' Get just the class name (ignore any attributes which precede the |
                        Dim chartArea As String = singleClass.Split("|")(0)
                        Dim targetArea As String = singleClass.Split("|")(1)

                        ' Make sure the fieldname is in the list of request classes
                        If fieldNameHash.Contains(chartArea) Then

                            ' Allow any number of class numbers to be added to a chart area at a time
                            For Each classNum In fieldNameHash(singleClass.Split("|")(0)).ToString.Split(",")

                                chartClassList.Add(targetArea & "|" & classNum & "^" & chartArea)

                            Next

                        End If

                    End If
                Next

                ' Series are added in the sorted order, which fixes series and area numbering.
                chartClassList.Sort(New tableNameComparer)

                ' Configure the maximum number of points displayed in a chart area (maxSeriesPoints)

                maxSeriesPoints = 0

                debugCheckPoint = 2

                For Each singleClass In chartClassList

                    ' Within the while loop below both targetChartArea and targetCurve have index starting = 1
                    ' targetChartArea can only be incremented to current numberOfChartAreas + 1 as it is used to 
                    ' incriment the chart numbering which determines how the arrays are incrimented

                    Dim targetTable As String = singleClass.Split("^")(1)
                    Dim targetField As String = singleClass.Split("^")(0).Split("|")(1)

                    If singleClass.Split("|").Count > 1 Then targetChartArea = CInt(singleClass.Split("|")(0))

                    ' Get the seriesIDs to be used for adding the points
                    Dim seriesID() As Integer

                    ' Determine whether a separate chartArea is required
                    If overlayDaysRB.Checked Or separateDaysToolStripMenuItem.Checked Then

                        ' The dayName is fixed by the direct day button used
                        seriesID = getSeriesID(targetTable, targetChartArea, " - " & t4Dataset.Tables(targetField).Rows(0).Item(0).ToString.Split(" ")(0))

                    Else

                        ' The dayName is extracted from the time values in the day fields
                        seriesID = getSeriesID(targetTable, targetChartArea, "")

                    End If

                    debugCheckPoint = 2005

                    Dim chartIndex As Integer = seriesID(0)
                    Dim returnChartSeriesIndex As Integer = seriesID(1)

                    ' Initialise the returned chart point array
                    If returnChartSeriesIndex > seriesData.Count - 1 Then

                        Dim seriesPointData As New List(Of Double)
                        seriesData.Add(seriesPointData)

                    End If

                    ' Choose the granularity based on whether the target chart area is drawn in 3D
                    Dim plotGranularity As Integer
                    If pChart.ChartAreas(targetChartArea).Area3DStyle.Enable3D Then
                        plotGranularity = actual3DGranularity
                    Else
                        plotGranularity = actualGranularity
                    End If

                    debugCheckPoint = 2010
                    ' Add the points for the series to the chart area and update the plotData list
                    Dim pointData() As Double = plotSeriesSection(chartIndex, targetTable, targetField, stackedRollingAveragePlot, chartTypeCB.Text.Contains("Rolling Average"), plotGranularity, plottedTimeList, seriesData(returnChartSeriesIndex), maxSeriesValue(chartIndex), returnChartSeriesIndex)

                    ' Update the chart area pointer if the current value is the highest encountered
                    chartIndex = CInt(pointData(0))

                    ' Reallocate the chart dimension array as required
                    If chartIndex > seriesValueTotals.Length - 1 Then
                        ReDim Preserve seriesValueTotals(chartIndex)
                        ReDim Preserve seriesRowCounts(chartIndex)
                    End If

                    ' Reallocate the series dimension array as required
                    If returnChartSeriesIndex > preChartHighestAveSeries.Length - 1 Then
                        ReDim Preserve preChartHighestAveSeries(returnChartSeriesIndex)
                    End If


                    If returnChartSeriesIndex > minChartSeriesValue.Length - 1 Then
                        ReDim Preserve minChartSeriesValue(returnChartSeriesIndex)
                    End If

                    If returnChartSeriesIndex > maxAveChartSeriesValue.Length - 1 Then
                        ReDim Preserve maxAveChartSeriesValue(returnChartSeriesIndex)
                    End If

                    ' Update the chart area maximum value if required
                    maxSeriesValue(chartIndex) = Math.Max(pointData(1), maxSeriesValue(chartIndex))
                    minChartSeriesValue(returnChartSeriesIndex) = 0
                    maxMaxSeriesValue = Math.Max(maxSeriesValue(chartIndex), maxMaxSeriesValue)

                    ' Log the series total and average value, over every table plotted into the series
                    seriesValueTotals(chartIndex) += pointData(2)
                    seriesRowCounts(chartIndex) += pointData(4)
                    aveSeriesValue(chartIndex) = If(seriesRowCounts(chartIndex) = 0, 0, seriesValueTotals(chartIndex) / seriesRowCounts(chartIndex))

                    ' Keep the highest average value for the series
                    maxAveChartSeriesValue(returnChartSeriesIndex) = Math.Max(pointData(3), maxAveChartSeriesValue(returnChartSeriesIndex))

                    ' Update the maximum points value if required
                    maxSeriesPoints = Math.Max(maxSeriesPoints, pChart.Series(chartIndex).Points.Count)

                Next

                debugCheckPoint = 3

                If maxSeriesPoints > 0 Then ' Ignore empty chart

                    Dim chartAreaCounterMax As Double = 0
                    Dim chartAreaCounterMin As Double = 0
                    Dim activeUnits As String = ""
                    Dim activeUnits2 As String = ""
                    Dim timeMarkers(0, 1) As Integer
                    Dim maxValuesInChartAreas() As Double = {}
                    Dim minValuesInChartAreas() As Double = {}

                    ReDim maxValuesInChartAreas(0)
                    ReDim minValuesInChartAreas(0)

                    debugCheckPoint = 300

                    ' Resolve the maximum selected chart area for the series in the chart area
                    For loopA = 0 To pChart.ChartAreas.Count - 1
                        ReDim Preserve maxValuesInChartAreas(loopA)
                        ReDim Preserve minValuesInChartAreas(loopA)
                        activeUnits = ""
                        activeUnits2 = ""
                        chartAreaCounterMax = 0
                        chartAreaCounterMin = 0

                        debugCheckPoint = 3000 + loopA

                        For loopC = 0 To pChart.Series.Count - 1
                            ' In day modes the legend text ends with " " and the day (getSeriesID), which is
                            ' left out here so that the series of every day share their field's units.
                            Dim legendText As String = legendMaster(pChart.Series(loopC).Name).ToString
                            If overlayDaysRB.Checked Or separateDaysToolStripMenuItem.Checked Then legendText = legendText.Remove(legendText.LastIndexOf(" "))
                            Dim currentClassIDs As fieldDetail = getComponentsByClass(legendText, True)
                            Dim activeClass As String

                            ' Test whether the class selection has defaulted to one of the channel classes
                            If currentClassIDs.className = "T4FcMon" Or currentClassIDs.className = "SHADOW" Or currentClassIDs.className = "SHADOWA" Or currentClassIDs.className = "SHADOWB" Then
                                activeClass = "FcOrShadow"
                            Else
                                activeClass = currentClassIDs.className
                            End If

                            ' Select series in current active ChartArea
                            If pChart.Series(loopC).ChartArea = pChart.ChartAreas(loopA).Name Then

                                ' Keep track of the active units based on the created hash table
                                If activeUnits = "" Then
                                    ' This is the first set of units selected
                                    activeUnits = activeClass & "-" & currentClassIDs.fieldName
                                ElseIf activeUnits2 = "" And activeUnits <> activeClass & "-" & currentClassIDs.fieldName Then
                                    ' This is the second set of units selected
                                    activeUnits2 = activeClass & "-" & currentClassIDs.fieldName
                                End If

                                ' Keep track of the maximum values for the first and second units in the chart area
                                If chartAreaCounterMax = 0 Then
                                    chartAreaCounterMax = maxSeriesValue(loopC)
                                ElseIf activeUnits = activeClass & "-" & currentClassIDs.fieldName Then
                                    chartAreaCounterMax = Math.Max(chartAreaCounterMax, maxSeriesValue(loopC))
                                ElseIf chartAreaCounterMin = 0 Then
                                    chartAreaCounterMin = maxSeriesValue(loopC)
                                ElseIf activeUnits2 = activeClass & "-" & currentClassIDs.fieldName Then
                                    chartAreaCounterMin = Math.Max(chartAreaCounterMin, maxSeriesValue(loopC))
                                End If
                            End If
                        Next

                        debugCheckPoint = 3010 + loopA
                        ' Log the maximum values to the chart array object
                        maxValuesInChartAreas(loopA) = chartAreaCounterMax
                        minValuesInChartAreas(loopA) = chartAreaCounterMin

                        ' Do a check for nodeCapacity and nodeMemory
                        If systemMaxChkB.Checked AndAlso firstUnitsInChartArea(loopA) = "%" Then
                            If systemMaxFields.ContainsKey(classNameReverseHash(classesListBox.Items(lastSelectedCategoryItems(0)))) Then
                                ' Each systemMaxFields entry is a comma list of "field^TYPE"
                                ' items. A field of "*" matches any field; otherwise it must equal
                                ' the text between the first ":" and the next "," of
                                ' listOfFieldsToGraph.Item(0). The first matching item ends the
                                ' search, even when its TYPE is neither CPU nor MEM.
                                For Each target In systemMaxFields(classNameReverseHash(classesListBox.Items(lastSelectedCategoryItems(0)).ToString).ToString).ToString.Split(",")
                                    If target.Split("^")(0) = "*" Or target.Split("^")(0) = listOfFieldsToGraph.Item(0).Split(":")(1).Split(",")(0) Then
                                        If target.Split("^")(1) = "CPU" Then
                                            chartAreaCounterMax = 0

                                            For Each chartNode In listOfSelectedNodes
                                                If chartTypeCB.SelectedItem.ToString.Contains("Stacked") Then
                                                    chartAreaCounterMax += 100 * CInt(nodeCapacityList(chartNode))
                                                Else
                                                    chartAreaCounterMax = Math.Max(chartAreaCounterMax, (100 * CInt(nodeCapacityList(chartNode))))
                                                End If
                                            Next

                                            Exit For

                                        ElseIf target.Split("^")(1) = "MEM" Then
                                            chartAreaCounterMax = 0

                                            For Each chartNode In listOfSelectedNodes
                                                If chartTypeCB.SelectedItem.ToString.Contains("Stacked") Then
                                                    chartAreaCounterMax += 100 * CInt(nodeMemoryList(chartNode))
                                                Else
                                                    chartAreaCounterMax = Math.Max(chartAreaCounterMax, (100 * CInt(nodeMemoryList(chartNode))))
                                                End If
                                            Next

                                            Exit For

                                        Else

                                            Exit For

                                        End If

                                    End If
                                Next

                            End If

                        End If

                    Next

                    debugCheckPoint = 301
                    ' Resolve the time row markers if required
                    If plottedTimeList.Item(0).Contains(" ") Then

                        ' Need to set the startPlotMarker and endPlotmarker
                        Dim currentDay As String = plottedTimeList.Item(0).Split(" ")(0)
                        Dim currentDayComponents As dayDescription = listOfDays(currentDay)
                        currentDayComponents.startPlotPosition = 0
                        listOfDays(currentDay) = currentDayComponents

                        Dim checkIndex As Integer = 0
                        For checkIndex = 0 To plottedTimeList.Count - 1
                            If currentDay <> plottedTimeList(checkIndex).Split(" ")(0) Then
                                currentDayComponents = listOfDays(currentDay)
                                currentDayComponents.endPlotPosition = checkIndex - 1
                                listOfDays(currentDay) = currentDayComponents

                                Dim nextDay As String = plottedTimeList(checkIndex).Split(" ")(0)
                                ' A day not present in listOfDays leaves currentDay unchanged, so
                                ' the position walk continues under the previous day.
                                If listOfDays.ContainsKey(nextDay) Then
                                    currentDay = nextDay
                                    currentDayComponents = listOfDays(currentDay)
                                    currentDayComponents.startPlotPosition = checkIndex
                                    listOfDays(currentDay) = currentDayComponents
                                End If

                            End If
                        Next

                        currentDayComponents = listOfDays(currentDay)
                        currentDayComponents.endPlotPosition = plottedTimeList.Count
                        listOfDays(currentDay) = currentDayComponents

                    Else

                        ' Without a day prefix, the whole plotted list belongs to the day of
                        ' chartStartTime. The lookup needs that day to be a key of listOfDays.
                        Dim currentDayComponents As dayDescription = listOfDays(timeAsString(chartStartTime).Split(" ")(0))

                        currentDayComponents.startPlotPosition = 0
                        currentDayComponents.endPlotPosition = plottedTimeList.Count
                        listOfDays(timeAsString(chartStartTime).Split(" ")(0)) = currentDayComponents

                    End If

                    ' By this loop the area scan above has finished. Each area's own maxima are in the
                    ' per-area arrays; chartAreaCounterMax holds what the last pass left (the system
                    ' maximum where it applies). The cross-chart lock and the scaling test take the
                    ' largest of these for all areas, the plain branch reads the area's own.
                    For loopA = 0 To pChart.ChartAreas.Count - 1


                        ' Resolve the actual maximum value for the chart area if redrawing stacked series
                        If chartTypeCB.SelectedItem.ToString.Contains("Stacked") Then  ' Resolve the maximum value of all points plotted for the seriers

                            ' Redefine the maxSeriesValue which is used to size the annotation
                            Dim currentAverage As Double = 0
                            For Each plottedValue In seriesData(loopA)
                                ' In stacked mode the area peak and average come from seriesData
                                ' indexed by the chart area number. With separate days a later
                                ' area holds values only for its own times, fewer than the shared
                                ' time list.
                                maxStackedSeries = Math.Max(maxStackedSeries, plottedValue)
                                currentAverage += plottedValue
                            Next

                            ' With no plotted times this divides a Double by zero, giving NaN
                            ' rather than an exception.
                            preChartHighestAveSeries(loopA) = currentAverage / plottedTimeList.Count

                        End If

                        ' Summary mode disables every series except the last one in seriesList.
                        ' Repeating this for each area gives the same result.
                        If chartTypeCB.Text = "Stacked Line Summary" Then
                            For loopB = 0 To seriesList.Count - 2  ' Count the number of series in this chart
                                pChart.Series(loopB).Enabled = False
                            Next
                        End If

                        debugCheckPoint = 4
                        ' Precise Y axis follows actual point data
                        If maxValuesInChartAreas(loopA) > 0 Then
                            Dim yAxis As Axis = pChart.ChartAreas(loopA).AxisY
                            With yAxis.MajorGrid
                                .LineWidth = 1
                                .Enabled = True
                                .LineColor = Color.Gainsboro
                                .LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                            End With
                            With yAxis.MinorGrid
                                .LineWidth = 1
                                .Enabled = True
                                .LineColor = Color.WhiteSmoke
                                .LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                            End With

                            yAxis.IsMarginVisible = False

                            If showUnits Then ' Display units at the left and / or right of the y-axis
                                With pChart.ChartAreas(loopA).AxisY
                                    .Title = firstUnitsInChartArea(loopA)
                                    .TitleForeColor = chartLegendForegroundColour
                                    .IsMarginVisible = False
                                    .TitleFont = New Font(.TitleFont.FontFamily, 10, FontStyle.Bold)
                                    ' A Y2 title is shown only when the second units differ from
                                    ' the first.
                                    If secondUnitsInChartArea(loopA) <> "" AndAlso secondUnitsInChartArea(loopA) <> firstUnitsInChartArea(loopA) Then
                                        With pChart.ChartAreas(loopA).AxisY2
                                            .Title = secondUnitsInChartArea(loopA)
                                            .TitleForeColor = chartLegendForegroundColour
                                            .IsMarginVisible = False
                                            .TitleFont = New Font(.TitleFont.FontFamily, 10, FontStyle.Bold)
                                        End With
                                    End If
                                End With
                            End If

                            ' The average line is added even when hidden, at the highest series
                            ' average recorded for this index. Its name "yAxisAve-<area>"
                            ' identifies it among the annotations.
                            Dim avgLine As New HorizontalLineAnnotation
                            avgLine.ClipToChartArea = pChart.ChartAreas(loopA).Name
                            avgLine.IsInfinitive = True
                            avgLine.Width = pChart.ChartAreas(loopA).InnerPlotPosition.Width
                            avgLine.LineColor = Color.Orange
                            avgLine.LineWidth = 3
                            avgLine.Name = "yAxisAve-" & loopA
                            avgLine.AxisX = pChart.ChartAreas(loopA).AxisX
                            avgLine.AxisY = pChart.ChartAreas(loopA).AxisY
                            avgLine.AnchorY = maxAveChartSeriesValue(loopA)
                            pChart.Annotations.Add(avgLine)

                            If averageLineChkB.Checked Then
                                avgLine.Visible = True
                            Else
                                avgLine.Visible = False
                            End If

                            ' Maximum precedence: the cross-chart lock (fixed value, or counter ×
                            ' percent) comes first, then the fixed Y lock, then automatic scaling
                            ' above 0.2. Example: a data maximum of 250 with maximumYAxisPercent
                            ' 110 gives 275. At 0.2 or below, the chart's own scaling is kept.
                            If crossChartYAxisLockChkB.Checked Then ' Lock all Y and Y2 axes in all chart areas to the same maximum values
                                If yAxisLockChkB.Checked Then   ' Lock all Y in all chart areas to the same value
                                    pChart.ChartAreas(loopA).AxisY.Maximum = yAxisLockValue
                                Else
                                    pChart.ChartAreas(loopA).AxisY.Maximum = Math.Round(Math.Max(chartAreaCounterMax, maxValuesInChartAreas.Max) * maximumYAxisPercent / 100, 0)
                                End If

                                yaxisControlsPanel.Visible = True

                                If secondUnitsInChartArea(loopA) <> "" Then
                                    pChart.ChartAreas(loopA).AxisY2.Maximum = Math.Round(minValuesInChartAreas.Max * maximumYAxisPercent / 100, 0)
                                    pChart.ChartAreas(loopA).AxisY2.LineWidth = 2
                                End If
                                pChart.ChartAreas(loopA).RecalculateAxesScale()
                            ElseIf yAxisLockChkB.Checked Then   ' Lock all Y in all chart areas to the same value
                                pChart.ChartAreas(loopA).AxisY.Maximum = yAxisLockValue
                            ElseIf Math.Max(chartAreaCounterMax, maxValuesInChartAreas.Max) > 0.2 Then

                                If systemMaxChkB.Checked Then   ' Adjust the maximimum y value for the chart area to the maximum node CPU (or memory) to be plotted
                                    pChart.ChartAreas(loopA).AxisY.Maximum = Math.Round(chartAreaCounterMax, 0)
                                Else
                                    pChart.ChartAreas(loopA).AxisY.Maximum = Math.Round(maxValuesInChartAreas(loopA) * maximumYAxisPercent / 100, 0)
                                End If

                                yaxisControlsPanel.Visible = True

                                ' Lock second side if not zero
                                If secondUnitsInChartArea(loopA) <> "" Then
                                    pChart.ChartAreas(loopA).AxisY2.Maximum = Math.Round(minValuesInChartAreas(loopA) * maximumYAxisPercent / 100, 0)
                                    pChart.ChartAreas(loopA).AxisY2.LineWidth = 2
                                End If

                                pChart.ChartAreas(loopA).RecalculateAxesScale()
                            End If

                            pChart.ChartAreas(loopA).AxisY.LineWidth = 2
                        End If

                        With pChart.ChartAreas(loopA).AxisY

                            ' Reset the new limits ready for annotations - will be updated later if limits have changed
                            newYAxisMax = .Maximum
                            newYAxisMin = .Minimum

                            .IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                            If yAxisLabelCount <> 0 Then
                                ' Example: a maximum of 1200 with yAxisLabelCount 6 gives a label
                                ' every 200.
                                .Interval = newYAxisMax / yAxisLabelCount
                            End If

                            ' Find out how many significant digits are in the displayed axis and resolve it to a float, decimal or integer
                            If newYAxisMax > yAxisScalingStart Then

                                ' The format is chosen from the axis maximum and applied to every
                                ' label. Each comma just before the decimal point divides by 1000.
                                ' Example: a maximum of 1500 picks "0,.00k", so 750 shows as
                                ' "0.75k". A maximum of 25,000,000 picks "0,,.0M", giving "25.0M".
                                Select Case newYAxisMax

                                    Case > 100000000000
                                        .LabelStyle.Format = "0,,,G"
                                    Case > 10000000000
                                        .LabelStyle.Format = "0,,,.0G"
                                    Case > 1000000000
                                        .LabelStyle.Format = "0,,,.00G"
                                    Case > 100000000
                                        .LabelStyle.Format = "0,,M"
                                    Case > 10000000
                                        .LabelStyle.Format = "0,,.0M"
                                    Case > 1000000
                                        .LabelStyle.Format = "0,,.00M"
                                    Case > 100000
                                        .LabelStyle.Format = "0,k"
                                    Case > 10000
                                        .LabelStyle.Format = "0,.0k"
                                    Case > 1000
                                        .LabelStyle.Format = "0,.00k"
                                    Case Else
                                        .LabelStyle.Format = "0.###"

                                End Select

                            Else

                                .LabelStyle.Format = "0.###"

                            End If
                        End With

                        With pChart.ChartAreas(loopA).AxisY2

                            ' Reset the new limits ready for annotations - will be updated later if limits have changed
                            newY2AxisMax = .Maximum
                            newY2AxisMin = .Minimum

                            .IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                            If yAxisLabelCount <> 0 Then
                                .Interval = newY2AxisMax / yAxisLabelCount
                            End If

                            ' Find out how many significant digits are in the displayed axis and resolve it to a float, decimal or integer
                            If newY2AxisMax > yAxisScalingStart Then

                                ' The same thresholds as the Y axis, applied to the secondary axis
                                ' maximum.
                                Select Case newY2AxisMax

                                    Case > 100000000000
                                        .LabelStyle.Format = "0,,,G"
                                    Case > 10000000000
                                        .LabelStyle.Format = "0,,,.0G"
                                    Case > 1000000000
                                        .LabelStyle.Format = "0,,,.00G"
                                    Case > 100000000
                                        .LabelStyle.Format = "0,,M"
                                    Case > 10000000
                                        .LabelStyle.Format = "0,,.0M"
                                    Case > 1000000
                                        .LabelStyle.Format = "0,,.00M"
                                    Case > 100000
                                        .LabelStyle.Format = "0,k"
                                    Case > 10000
                                        .LabelStyle.Format = "0,.0k"
                                    Case > 1000
                                        .LabelStyle.Format = "0,.00k"
                                    Case Else
                                        .LabelStyle.Format = "0.###"

                                End Select

                            Else

                                .LabelStyle.Format = "0.###"

                            End If
                        End With

                    Next

                    debugCheckPoint = 5

                    ' The movable min/max selector lines exist only when there is a single chart
                    ' area. They start at that area's current axis limits.
                    If maxMaxSeriesValue > 0 And pChart.ChartAreas.Count = 1 Then ' Add the maximum value selector rule
                        Dim maxYSelector As New HorizontalLineAnnotation
                        maxYSelector.AxisX = pChart.ChartAreas(0).AxisX
                        maxYSelector.AxisY = pChart.ChartAreas(0).AxisY
                        maxYSelector.ClipToChartArea = pChart.ChartAreas(0).Name
                        maxYSelector.IsInfinitive = True
                        maxYSelector.Y = pChart.ChartAreas(0).AxisY.Maximum
                        maxYSelector.LineColor = Color.GreenYellow
                        maxYSelector.LineWidth = 2
                        maxYSelector.AllowMoving = True
                        maxYSelector.Name = "maxYSelector"
                        pChart.Annotations.Add(maxYSelector)

                        ' Add the minimum value selector
                        Dim minYSelector As New HorizontalLineAnnotation
                        minYSelector.AxisX = pChart.ChartAreas(0).AxisX
                        minYSelector.AxisY = pChart.ChartAreas(0).AxisY
                        minYSelector.ClipToChartArea = pChart.ChartAreas(0).Name
                        minYSelector.Y = pChart.ChartAreas(0).AxisY.Minimum
                        minYSelector.IsInfinitive = True
                        minYSelector.LineColor = Color.Green
                        minYSelector.LineWidth = 2
                        minYSelector.AllowMoving = True
                        minYSelector.Name = "minYSelector"
                        pChart.Annotations.Add(minYSelector)

                    End If

                    debugCheckPoint = 6

                    If timeListDGV.Rows.Count > 0 Then
                        Dim timeMarkerCount As Integer

                        ' Size the time marker array for the time rows (and days shown if not separated)

                        If separateDaysToolStripMenuItem.Checked Then
                            ReDim timeMarkers(timeListDGV.Rows.Count - 1, 1)
                            timeMarkerCount = timeListDGV.Rows.Count - 1
                        Else
                            ReDim timeMarkers(timeListDGV.Rows.Count * listOfDaysShown.Count - 1, 1)
                            timeMarkerCount = (timeListDGV.Rows.Count * listOfDaysShown.Count) - 1
                        End If

                        For loopA = 0 To timeListDGV.Rows.Count - 1
                            For loopB = 0 To plottedTimeList.Count - 2
                                Dim t4StartTime As String
                                Dim t4EndTime As String

                                ' When days are not separated, plotted times carry a day prefix
                                ' but the row times do not, so each row is repeated once per shown
                                ' day. The marker slot is day × rows + row. Example: 2 rows and 3
                                ' days give 6 markers, and day 2, row 1 lands in slot 5.
                                If Not separateDaysToolStripMenuItem.Checked And plottedTimeList(loopB).Trim.Contains(" ") And Not timeListDGV.Rows(loopA).Cells(0).Value.ToString.Trim.Contains(" ") Then
                                    For loopC = 0 To listOfDaysShown.Count - 1
                                        t4StartTime = listOfDaysShown(loopC) & " " & timeListDGV.Rows(loopA).Cells(0).Value.ToString
                                        t4EndTime = listOfDaysShown(loopC) & " " & timeListDGV.Rows(loopA).Cells(1).Value.ToString
                                        ' Times are compared as strings, so this bracket test only
                                        ' holds when the time text sorts in the same order as
                                        ' time. A time equal to a plotted point can match two
                                        ' neighbouring brackets; the later one wins.
                                        If plottedTimeList(loopB) <= t4StartTime And plottedTimeList(loopB + 1) >= t4StartTime Then
                                            timeMarkers(loopC * timeListDGV.Rows.Count + loopA, 0) = loopB
                                        End If
                                        If plottedTimeList(loopB) <= t4EndTime And plottedTimeList(loopB + 1) >= t4EndTime Then
                                            ' The end marker takes the later point of the bracket
                                            ' unless that is the last point, in which case it
                                            ' takes the earlier one.
                                            If loopB + 1 < plottedTimeList.Count - 1 Then
                                                timeMarkers(loopC * timeListDGV.Rows.Count + loopA, 1) = loopB + 1
                                            Else
                                                timeMarkers(loopC * timeListDGV.Rows.Count + loopA, 1) = loopB
                                            End If
                                        End If
                                    Next

                                Else
                                    t4StartTime = timeListDGV.Rows(loopA).Cells(0).Value.ToString
                                    t4EndTime = timeListDGV.Rows(loopA).Cells(1).Value.ToString
                                    If plottedTimeList(loopB) <= t4StartTime And plottedTimeList(loopB + 1) >= t4StartTime Then
                                        timeMarkers(loopA, 0) = loopB
                                    End If
                                    If plottedTimeList(loopB) <= t4EndTime And plottedTimeList(loopB + 1) >= t4EndTime Then
                                        timeMarkers(loopA, 1) = loopB
                                    End If
                                End If
                            Next

                        Next

                        ' Add the chart end time if not specified (May 2021)
                        timeMarkers(timeMarkerCount, 1) = pChart.Series(0).Points.Count - 1
                        fullPeriodChart = False

                    Else

                        fullPeriodChart = True

                    End If

                    For loopA = 0 To pChart.ChartAreas.Count - 1   ' Post-process the charting area (general chart formatting - not individual curves)

                        ' populate chart subtitle
                        Dim chartClassNames As String = ""
                        ' Get the high / average value in the chart area
                        Dim subTitleText As String = "    Chart Max: " & Math.Round(Math.Max(maxValuesInChartAreas(loopA), minValuesInChartAreas(loopA)), 2).ToString & " / Chart Ave: " & Math.Round(maxAveChartSeriesValue(loopA), 2).ToString

                        If pChart.ChartAreas.Count > 1 Then
                            If separateDaysToolStripMenuItem.Checked Then
                                chartClassNames = ""
                            ElseIf classesListBox.SelectedItems.Count > 1 Then
                                ' This needs at least as many selected classes as there are chart
                                ' areas.
                                chartClassNames = classesListBox.SelectedItems(loopA).ToString & " - "
                            Else
                                chartClassNames = pChart.ChartAreas(loopA).Name.Replace("chart_", "") & " - "
                            End If
                        End If

                        ' Resolve whether the gridline interval has to be incremented
                        Dim tickCount As Integer = Math.Max(1, CInt(pChart.Series(0).Points.Count / tickCountOverride))


                        With pChart.ChartAreas(loopA).AxisX.MajorGrid
                            .Interval = tickCount
                            .LineWidth = 1
                            .Enabled = True
                            .LineColor = Color.DimGray
                            .LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                        End With

                        With pChart.ChartAreas(loopA).AxisX.MinorGrid
                            .LineWidth = 1
                            .Enabled = False
                            .LineColor = Color.Gainsboro
                            .LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        End With

                        pChart.ChartAreas(loopA).AxisX.IsMarginVisible = False

                        With pChart.ChartAreas(loopA).AxisX
                            .Interval = tickCount
                            .LineWidth = 2
                            .IsLabelAutoFit = True
                            .TitleForeColor = chartLegendForegroundColour
                            .IsMarginVisible = False
                            .TitleFont = New Font(.TitleFont.FontFamily, 10, FontStyle.Bold)
                            .Title = chartClassNames

                            If separateDaysToolStripMenuItem.Checked Then
                                .Title &= "Date: " & listOfDaysShown(loopA).Split(" ")(0)
                            ElseIf numberOfSampleDays = 1 Then
                                .Title &= "Date: " & zoomStartTime.Text.Split(" ")(0)
                            ElseIf singleDayRB.Checked Then
                                .Title &= "Date : " & listOfDaysInOrder(currentDayIndex)
                            ElseIf overlayDaysRB.Checked Then
                                .Title &= "Dates: " & listOfDaysShown(0).Split(" ")(0)
                                For loopB = 1 To listOfDaysShown.Count - 1
                                    .Title &= ", " & listOfDaysShown(loopB).Split(" ")(0)
                                Next
                            Else
                                .Title &= "Date range: " & zoomStartTime.Text.Split(" ")(0) & " to " & zoomEndTime.Text.Split(" ")(0)
                            End If

                            .Title &= subTitleText

                        End With

                        debugCheckPoint = 7
                        If multiTimesPanel.Visible = False Then

                            fullPeriodChart = True

                        Else
                            ' Drawing a time interval on the x axis
                            For loopB As Double = 0 To Int(timeMarkers.Length / 2) - 1
                                addTimeMarkers(timeMarkers(loopB, 0), timeMarkers(loopB, 1), CInt(loopB), "Existing", CInt(timeMarkers.Length / 2 - 1), loopA)
                            Next

                        End If

                    Next

                    ' The handlers are attached after the selector and time annotations have been
                    ' added.
                    RemoveHandler pChart.AnnotationPositionChanging, AddressOf timeOrYAxisAnnotationsMoving
                    RemoveHandler pChart.AnnotationPositionChanged, AddressOf timeOrYAxisAnnotationsMoved
                    AddHandler pChart.AnnotationPositionChanging, AddressOf timeOrYAxisAnnotationsMoving
                    AddHandler pChart.AnnotationPositionChanged, AddressOf timeOrYAxisAnnotationsMoved

                    debugCheckPoint = 8

                    ' Title(0) was added before this, so this heading is always Titles(1), which
                    ' the block below formats.
                    pChart.Titles.Add("infoHeading")

                    ' Code up the solution for Overlay / Stacked / Rolling and potential combinations
                    Dim _t As String = ""
                    ' The letters are always appended in O, S, R order, so the cases below cover
                    ' every combination.
                    If overlayDaysRB.Checked And Not separateDaysToolStripMenuItem.Checked Then _t &= "O"
                    ' Stacking is announced only with at least two fields beyond the leading
                    ' entries. Example: with one selector panel (firstField 1), Count must be 3 or
                    ' more.
                    If chartTypeCB.SelectedItem.ToString.Contains("Stacked") And listOfFieldsToGraph.Count > firstField + 1 Then _t &= "S"
                    If chartTypeCB.SelectedItem.ToString.Contains("Rolling Average") Then _t &= "R"

                    With pChart.Titles(1)
                        .Font = New Font(.Font.FontFamily, chartSubTitleFontSize, FontStyle.Bold)
                        .ForeColor = subTitleForegroundColour
                        .DockingOffset = -3

                        ' Allow for how the chart has been modified - can be one of Overlay, Stacked or Rolling or combination
                        ' or nothing by default
                        Select Case _t
                            Case "O"
                                .Text = "Days Overlayed"
                            Case "S"
                                .Text = "Items Stacked"
                            Case "R"
                                .Text = "Rolling Average - " & rollingAverageSampleSize.ToString & " samples"
                            Case "OS"
                                .Text = "Days Overlayed and Items Stacked"
                            Case "OR"
                                .Text = "Days Overlayed and Rolling Average - " & rollingAverageSampleSize.ToString & " samples"
                            Case "SR"
                                .Text = "Items Stacked and Rolling Average - " & rollingAverageSampleSize.ToString & " samples"
                            Case "OSR"
                                .Text = "Days Overlayed, Items Stacked and Rolling Average - " & rollingAverageSampleSize.ToString & " samples"
                            Case Else
                                .Text = ""
                        End Select

                    End With

                    ' Two or three areas stack vertically, all aligned with area 0. Four to six
                    ' use two columns: even-numbered areas align with area 0 and odd-numbered ones
                    ' with area 1. One area, or more than six, get no alignment.
                    Select Case pChart.ChartAreas.Count
                        Case 2
                            pChart.ChartAreas(1).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(1).AlignWithChartArea = pChart.ChartAreas(0).Name
                        Case 3
                            pChart.ChartAreas(1).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(1).AlignWithChartArea = pChart.ChartAreas(0).Name
                            pChart.ChartAreas(2).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(2).AlignWithChartArea = pChart.ChartAreas(0).Name
                        Case 4
                            pChart.ChartAreas(2).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(2).AlignWithChartArea = pChart.ChartAreas(0).Name
                            pChart.ChartAreas(3).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(3).AlignWithChartArea = pChart.ChartAreas(1).Name
                        Case 5
                            pChart.ChartAreas(2).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(2).AlignWithChartArea = pChart.ChartAreas(0).Name
                            pChart.ChartAreas(3).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(3).AlignWithChartArea = pChart.ChartAreas(1).Name
                            pChart.ChartAreas(4).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(4).AlignWithChartArea = pChart.ChartAreas(0).Name
                        Case 6
                            pChart.ChartAreas(2).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(2).AlignWithChartArea = pChart.ChartAreas(0).Name
                            pChart.ChartAreas(3).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(3).AlignWithChartArea = pChart.ChartAreas(1).Name
                            pChart.ChartAreas(4).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(4).AlignWithChartArea = pChart.ChartAreas(0).Name
                            pChart.ChartAreas(5).AlignmentOrientation = DataVisualization.Charting.AreaAlignmentOrientations.Vertical
                            pChart.ChartAreas(5).AlignWithChartArea = pChart.ChartAreas(1).Name
                        Case 1
                    End Select

                    For loopA = 0 To pChart.ChartAreas.Count - 1
                        Dim chartAreaLeft As Single
                        Dim chartAreaTop As Single
                        Dim chartAreaWidth As Single
                        Dim chartAreaHeight As Single
                        Dim legendSeperatorLineYAxis As Single
                        Dim legendSeperatorLineYAxisMax As Single
                        ' Set the area insets for chart areas based on legend location - to the right, the legend disappears if the chartcount is > 3
                        Select Case legendLocation
                            Case "Right"
                                legendSeperatorLineYAxis = 46
                                legendSeperatorLineYAxisMax = 91
                                chartAreaWidth = 88.0!
                                pChart.Legends(0).MaximumAutoSize = 10.0!
                            Case "Bottom***"
                                legendSeperatorLineYAxis = 48
                                legendSeperatorLineYAxisMax = 78
                                chartAreaWidth = 96.0!
                                pChart.Legends(0).MaximumAutoSize = 18.0!
                            Case Else
                                legendSeperatorLineYAxis = 48
                                legendSeperatorLineYAxisMax = 91
                                chartAreaWidth = 96.0!
                        End Select

                        ' Move the chart area and reduce its width
                        If pChart.ChartAreas.Count = 1 Then

                            chartAreaLeft = 0.0!
                            chartAreaTop = 9.0!
                            chartAreaHeight = 88.0!
                        ElseIf pChart.ChartAreas.Count <= 3 Then
                            Dim legendSeperatorLine As HorizontalLineAnnotation

                            ' On screen, the y-axis start is the most heavy handed part of the chart
                            ' likely to need more space ie weight the space to the top charts
                            chartAreaLeft = 0.0!
                            ' Example: 3 areas with a maximum of 91 start at 9, about 39.3 and
                            ' about 69.7, each 29 high (Int(89 / 3)).
                            chartAreaTop = CSng(legendSeperatorLineYAxisMax / pChart.ChartAreas.Count * loopA + 9)
                            chartAreaHeight = CSng(Int((legendSeperatorLineYAxisMax - 2) / pChart.ChartAreas.Count))

                            ' Insert a grey horizontal line between charts (but not above the top chart)
                            If loopA > 0 Then
                                legendSeperatorLine = New HorizontalLineAnnotation
                                legendSeperatorLine.LineColor = Color.Gray
                                legendSeperatorLine.LineWidth = 1
                                legendSeperatorLine.Name = "chartSep_" & loopA.ToString
                                legendSeperatorLine.Y = chartAreaTop - 0.8
                                legendSeperatorLine.X = 2
                                legendSeperatorLine.Width = chartAreaWidth + 2
                                pChart.Annotations.Add(legendSeperatorLine)
                            End If
                        Else ' Charts are placed in two columns
                            ' Example: 5 areas form 3 rows. Area 3 is row 1 in the right column:
                            ' left 46 or 48, top about 39.3, height 28, width half of the chosen
                            ' width.
                            Dim layerCounter As Integer = Int(loopA / 2)
                            Dim actualLayerCount As Integer = Int((pChart.ChartAreas.Count - 1) / 2) + 1

                            ' Is the chart number an odd number?
                            If Int((loopA + 1) / 2) * 2 = (loopA + 1) Then
                                chartAreaLeft = legendSeperatorLineYAxis
                                ' Insert a grey vertical line between charts on the top row
                                If loopA = 1 Then
                                    Dim legendSeperatorLine As New VerticalLineAnnotation
                                    legendSeperatorLine.LineColor = Color.Gray
                                    legendSeperatorLine.LineWidth = 1
                                    legendSeperatorLine.Name = "chartSep_" & loopA.ToString
                                    legendSeperatorLine.X = legendSeperatorLineYAxis
                                    legendSeperatorLine.Y = 9
                                    legendSeperatorLine.Height = 90
                                    pChart.Annotations.Add(legendSeperatorLine)
                                End If
                            Else
                                chartAreaLeft = 0.0
                                ' Insert a grey horizontal line between charts as they move to lower rows
                                If loopA > 1 Then
                                    Dim legendSeperatorLine As HorizontalLineAnnotation
                                    legendSeperatorLine = New HorizontalLineAnnotation
                                    legendSeperatorLine.LineColor = Color.Gray
                                    legendSeperatorLine.LineWidth = 1
                                    legendSeperatorLine.Name = "chartSep_" & loopA.ToString
                                    ' The separator sits 0.8 above the top of the row it precedes.
                                    legendSeperatorLine.Y = legendSeperatorLineYAxisMax / actualLayerCount * layerCounter + 8.2
                                    legendSeperatorLine.X = 2
                                    legendSeperatorLine.Width = chartAreaWidth + 2
                                    pChart.Annotations.Add(legendSeperatorLine)
                                End If
                            End If
                            chartAreaTop = CSng(legendSeperatorLineYAxisMax / actualLayerCount * layerCounter + 9)
                            chartAreaHeight = CSng(84 / actualLayerCount)
                            chartAreaWidth = chartAreaWidth / 2.0

                        End If

                        pChart.ChartAreas(loopA).Position.X = chartAreaLeft
                        pChart.ChartAreas(loopA).Position.Y = chartAreaTop
                        pChart.ChartAreas(loopA).Position.Height = chartAreaHeight
                        pChart.ChartAreas(loopA).Position.Width = chartAreaWidth

                    Next

                    debugCheckPoint = 9
                    ' Setup the chart subtitles (legend sub-headings) and the legends
                    setChartLegends(baseLineChartData)

                    ' Add the number of points to the reference point for the chartstart and chartend times
                    If timeListDGV.Rows.Count > 0 AndAlso timeListDGV.Rows(0).Cells(1).Value.ToString = timeAsString(chartEndTime) Then
                        timeListDGV.Rows(0).Cells(3).Value = pChart.Series(0).Points.Count - 1
                    End If
                Else

                    ' There is no data to be displayed - display error message
                    With pChart.Titles.Item(0)
                        .ForeColor = Color.Red
                        .Text = "No Data"
                    End With

                    ' Remove the legend
                    legendPanel.Visible = False

                    ' Make each series on the chart invisible (otherwise legend will still be shown
                    For Each singleChartArea In pChart.Series
                        singleChartArea.IsVisibleInLegend = False
                    Next

                End If

                ' Rolling average plots, or a granularity of 1, show no granularity label.
                If chartTypeCB.Text.Contains("Rolling Average") Or actualGranularity = 1 Then


                    granularityLab.Visible = False

                Else

                    granularityLab.Visible = True

                    If chart3DToolStripMenuItem.Checked Then
                        granularityLab.Text = "Granularity - " & CStr(actual3DGranularity) & " samples"

                    Else
                        granularityLab.Text = "Granularity - " & CStr(actualGranularity) & " samples"

                    End If
                End If

                chartPlotStatusPanel.BackColor = Color.Green

                ' Set the original min and max values for axes
                origYAxisMin = pChart.ChartAreas(0).AxisY.Minimum
                origY2AxisMin = pChart.ChartAreas(0).AxisY2.Minimum
                origYAxisMax = pChart.ChartAreas(0).AxisY.Maximum
                origY2AxisMax = pChart.ChartAreas(0).AxisY2.Maximum

            Catch ex As System.Exception

                ' Resolve exception - eg divide by zero caused by  single value Max
                errorReporter("Chart Drawing Error " & " - Checkpoint " & debugCheckPoint, "")

                If debugLevel >= 2 Then errorReporter("Chart plotted " & pChart.Titles(0).Text, "")

                If debugLevel >= 3 Then errorReporter("   ---- exception: " & ex.Message.ToString, "")

                chartPlotStatusPanel.BackColor = Color.Blue


            End Try

        End If

        ' This block also runs after a caught drawing failure, so the counters reflect whatever
        ' series remain.
        Try
            If pChart.ChartAreas.Count > 1 Then
                crossChartYAxisLockChkB.Visible = True
            Else
                crossChartYAxisLockChkB.Visible = False
            End If

            If pChart.Series.Count = 0 Then
                numberOfItemsLab.Visible = False
                numberOfItemsSelectedLab.Visible = False
            Else
                numberOfItemsLab.Visible = True
                numberOfItemsSelectedLab.Visible = True
                numberOfItemsLab.Text = "Number of series shown: " & pChart.Series.Count

                ' Get the number of items selected from each of the combo boxes in the last selected category
                ' Take into account whether the shadow series are being plotted
                Dim multiItemsC1 As Integer
                Dim multiItemsC2 As Integer

                ' Resolve the number of items in the first series selector
                If shadowSetListBox.Visible Then
                    If shadowMemberListBox.Visible Then
                        ' The item count is fields multiplied by members (or sets) for whichever
                        ' selector lists are visible.
                        multiItemsC1 = shadowSetFieldsListBox.SelectedItems.Count * shadowMemberListBox.SelectedItems.Count
                    Else
                        multiItemsC1 = shadowSetFieldsListBox.SelectedItems.Count * shadowSetListBox.SelectedItems.Count
                    End If
                ElseIf availableFieldItemsListBox.Visible Then
                    multiItemsC1 = fieldsListBox.SelectedItems.Count * availableFieldItemsListBox.SelectedItems.Count
                Else
                    multiItemsC1 = fieldsListBox.SelectedItems.Count
                End If

                ' Resolve the number of items in the second series selector
                If shadowSetListBox2.Visible Then
                    If shadowMemberListBox2.Visible Then
                        multiItemsC2 = shadowSetFieldsListBox2.SelectedItems.Count * shadowMemberListBox2.SelectedItems.Count
                    Else
                        multiItemsC2 = shadowSetFieldsListBox2.SelectedItems.Count * shadowSetListBox2.SelectedItems.Count
                    End If
                ElseIf availableFieldItemsListBox2.Visible Then
                    multiItemsC2 = fieldsListBox2.SelectedItems.Count * availableFieldItemsListBox2.SelectedItems.Count
                ElseIf fieldsListBox2.Visible Then
                    multiItemsC2 = fieldsListBox2.SelectedItems.Count
                End If

                numberOfItemsSelectedLab.Text = "Number of items selected: " & multiItemsC1 + multiItemsC2

            End If

        Catch ex As Exception

            errorReporter("Chart Drawing Completion Error", "")

            If debugLevel >= 2 Then errorReporter("Chart plotted " & pChart.Titles(0).Text, "")

            If debugLevel >= 3 Then errorReporter("   ---- exception: " & ex.Message.ToString, "")

            chartPlotStatusPanel.BackColor = Color.Blue

        End Try

        ' Every path that took the locks reaches this point, because drawing failures are caught
        ' above. The annotation-move state is reset for the new chart.
        chartLock = False
        selectorLock = False
        Cursor = Cursors.Default

        lastAnnotationMove = ""
        yAxisInMotion = False
        timeZoomInProgress = False

    End Function

End Class
