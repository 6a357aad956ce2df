Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    Private Function setChartTitles(firstLine As String) As common_data.chartData
        Dim currentTitle As New common_data.chartData

        ' An empty first line gives blank titles. The title font is still set below.
        If firstLine = "" Then
            currentTitle.title = ""
            currentTitle.subTitle = ""
            currentTitle.nodeName = ""

        Else
            If classesListBox.SelectedItems.Count > 1 Then
                pChart.Titles(0).Text = "Multi-Class Chart"
            ElseIf firstLine.StartsWith("Items:") Then
                ' Split on commas: "Items: a, b, c" gives 3 parts, so the items stay in the
                ' headline. Four or more parts fall back to "Multiple Items".
                If firstLine.Split(",").Length < 4 Then
                    'items are part of the headline
                    pChart.Titles(0).Text = classesListBox.Items(lastSelectedCategoryItems(0)).ToString & " - " & firstLine
                Else
                    pChart.Titles(0).Text = classesListBox.Items(lastSelectedCategoryItems(0)).ToString & " - " & "Multiple Items"
                End If
            Else
                pChart.Titles(0).Text = classNameHash(classesListBox.Items(lastSelectedCategoryItems(0)).ToString).ToString
            End If

            ' The title is stored before the node suffix is added, so it never includes the node
            ' name.
            currentTitle.title = pChart.Titles(0).Text
            ' A non-empty firstLine must contain ':'. The subtitle is the text between the first
            ' and second colons, including any leading space.
            currentTitle.subTitle = firstLine.Split(":")(1)
            If listOfSelectedNodes.Count = 1 Then
                currentTitle.nodeName = listOfSelectedNodes(0)
                pChart.Titles(0).Text &= " - " & "Node:" & currentTitle.nodeName
            Else
                currentTitle.nodeName = ""
            End If
        End If

        With pChart.Titles(0)
            .Font = New Font(.Font.FontFamily, common_data.chartTitleFontSize, FontStyle.Bold)
            .ForeColor = common_data.titleForegroundColour
        End With

        Return currentTitle

    End Function

    Private Sub setChartLegends(chartTitles As common_data.chartData)
        legendDataGridView.Rows.Clear()

        Dim maxLength As Integer = 0
        Dim counter As Integer = 0

        'figure out the correct font to use
        Dim legendFont As New Font(t4ChartMenuStrip.Font.FontFamily, common_data.chartLegendFontSize)

        ' This only shows the panel. A location of "None" leaves it as it was.
        If common_data.legendLocation <> "None" Then
            legendPanel.Visible = True
        End If

        ' configure the width of the Colour Column
        If showSeriesColourAsTextColourToolStripMenuItem.Checked Then
            ' In text-colour mode the colour column is hidden at its minimum width, so the text
            ' column starts at the grid edge.
            legendDataGridView.Columns(0).Visible = False
            legendDataGridView.Columns(0).Width = legendDataGridView.Columns(0).MinimumWidth
        Else
            legendDataGridView.Columns(0).Visible = True
            legendDataGridView.Columns(0).Width = 30
        End If

        For Each thisSeries In pChart.Series

            'now get the data and check
            Dim legendEntry As String = ""
            ' The legendMaster value is a bracketed list. Removing "[" and splitting on "]" makes
            ' titleComponents(0) the first bracketed part.
            Dim titleComponents() As String = legendMaster(thisSeries.Name).ToString.Replace("[", "").Split("]")

            Dim newData As common_data.fieldDetail = class_handlers.getComponentsByClass(legendMaster(thisSeries.Name).ToString, True)
            Dim fieldName As String = newData.fieldName
            Dim entityName As String = newData.entityName
            If entityName <> "" Then
                entityName = entityName.Replace("(", "").Replace(")", "") & " "
            End If

            ' The grid below replaces the chart's built-in legend.
            thisSeries.IsVisibleInLegend = False

            ' When the title already names the single node, the node part of the entry is skipped.
            If chartTitles.nodeName = "" Then
                legendEntry = titleComponents(0) & ": "
                'don't repeat the node details if they are in the title"
            End If

            ' The field name is left out only when the subtitle already names it and one class is
            ' selected. Trim drops the trailing space added to entityName.
            If alwaysShowFieldInLegendToolStripMenuItem.Checked = True Or chartTitles.subTitle <> fieldName Or classesListBox.SelectedItems.Count > 1 Then
                legendEntry &= entityName & fieldName
            Else
                legendEntry &= entityName.Trim
            End If

            With legendDataGridView
                .Rows.Add()

                With .Rows(counter)
                    ' The highlight makes the bold font from this cell font, also in text-colour mode.
                    .Cells(0).Style.Font = New Font("Sergio UI", 26)
                    If showSeriesColourAsTextColourToolStripMenuItem.Checked Then
                        .Cells(1).Style.ForeColor = thisSeries.BorderColor
                        .Cells(1).Style.SelectionForeColor = thisSeries.BorderColor
                    Else
                        If chartTypeCB.Text.Contains("Area") Then
                            .Cells(0).Style.BackColor = thisSeries.BorderColor
                            .Cells(0).Style.SelectionBackColor = thisSeries.BorderColor
                        End If

                        ' The glyph from Chr(151) in a large font draws the colour swatch. Area
                        ' charts also fill the cell background.
                        .Cells(0).Value = Chr(151)
                        ' change the foreground colour of both cells.
                        .Cells(0).Style.ForeColor = thisSeries.BorderColor
                        .Cells(0).Style.SelectionForeColor = thisSeries.BorderColor
                        .Cells(0).Style.Padding = New Padding(0)
                        'seems that the DataGridView doesnt work with Opacity
                        .Cells(1).Style.ForeColor = common_data.chartLegendForegroundColour
                        .Cells(1).Style.SelectionForeColor = common_data.chartLegendForegroundColour
                    End If

                    If showSeriesMaxAndAveInLegendToolStripMenuItem.Checked = True Then
                        ' maxSeriesValue and aveSeriesValue are read by series position, so they
                        ' need at least as many entries as pChart.Series.
                        legendEntry &= " / Max: " & Math.Round(maxSeriesValue(counter), 2) & ", " & "Ave: " & Math.Round(aveSeriesValue(counter), 2)
                    End If

                    .Cells(1).Value = legendEntry
                    .Cells(1).Style.Font = legendFont
                    ' The series name stays with its row, so a row can be matched back to its
                    ' series.
                    .Cells(2).Value = thisSeries.Name
                    ' With a font size of 10 the row height is 18.
                    .Height = common_data.chartLegendFontSize * 1.8
                    ' Hide Empty Legends hides the row of a series that is all 0. The row stays, so
                    ' rows still follow the order of pChart.Series.
                    .Visible = Not (common_data.hideEmptyLegends And maxSeriesValue(counter) = 0)
                End With

                ' The grid is never taller than the form. With row height 18 and 40 rows it asks
                ' for 720 and gets Min(Height, 720).
                .Height = Math.Min(Height, legendDataGridView.Rows.GetRowCount(DataGridViewElementStates.Visible) * legendDataGridView.Rows(0).Height)

                counter += 1

            End With
            maxLength = Math.Max(maxLength, legendEntry.Length)

        Next

        legendDataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader

        legendDataGridView.Width = Math.Max(legendDataGridView.Columns(0).Width + legendDataGridView.Columns(1).Width, legendTitle.Width + closeLegendButton.Width + 10)
        ' If the rows don't exactly fill the grid height, the height was capped at the form
        ' height. The extra 22 gives the rows room next to the scroll bar.
        If legendDataGridView.Rows.GetRowsHeight(DataGridViewElementStates.Visible) <> legendDataGridView.Height Then
            legendDataGridView.Width += 22
        End If

        ' The rows were rebuilt, so any earlier highlight or selection no longer applies.
        listOfCurrentHighlightedSeries.Clear()

        For Each row As DataGridViewRow In legendDataGridView.Rows
            row.Selected = False
        Next

        resetLegendSizesAndLocation(Nothing)

    End Sub

    ''' <summary>
    ''' This turns a filler time into the same kind of key that data rows use. It is time of day
    ''' only when the source value has a date and the mode is single, overlay or separate days. The
    ''' time is then rounded down to the granularity segment. granularity must be at least 1.
    ''' </summary>
    Private Function fixDayEntry(computedDayEntry As Date, sourceDataValue As String, granularity As Integer) As String

        Dim segmentValueInSecs As Integer = granularity * common_data.sampleTimeInterval
        Dim dayEntry As String

        If overlayDaysRB.Checked Or singleDayRB.Checked Or separateDaysToolStripMenuItem.Checked Then
            'decide if this is a day or not
            If sourceDataValue.Split(" ").Length > 1 Then
                dayEntry = common_code.timeOfDayAsString(computedDayEntry)
            Else
                dayEntry = common_code.timeAsString(computedDayEntry)
            End If
        Else
            dayEntry = common_code.timeAsString(computedDayEntry)
        End If

        If dayEntry.Contains(" ") Then
            ' This rounds the time of day down to the start of its segment and keeps any date
            ' part. With a granularity of 3 and a sample interval of 60, the segment is 180 s, and
            ' 36450 s becomes Int(36450 / 180) * 180 = 36360 s.
            dayEntry = dayEntry.Split(" ")(0) & " " & common_code.getStringFromTimeInSeconds(Int(common_code.timeOfDayInSec(dayEntry) / segmentValueInSecs) * segmentValueInSecs)
        Else
            dayEntry = common_code.getStringFromTimeInSeconds(Int(common_code.timeOfDayInSec(dayEntry) / segmentValueInSecs) * segmentValueInSecs)
        End If

        Return dayEntry

    End Function

    ''' <summary>
    ''' This adds one series' points for every row of timeListDGV. It returns {seriesID, running
    ''' max, sum of non-null values, mean of those values, count of those values}. newTimes and
    ''' newValues are shared across calls and carry the time axis and per-time totals from one
    ''' series to the next.
    ''' </summary>
    Private Function plotSeriesSection(thisSeriesID As Integer, seriesField As String, tableWithField As String, stackingReq As Boolean, rollingAverageReq As Boolean, graphGranularity As Integer, ByRef newTimes As List(Of String), ByRef newValues As List(Of Double), currentSeriesMax As Double, chartAreaIndex As Integer) As Double()

        Dim currentDayString As String = ""

        Dim currentDay As String = common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0).ToString.Split(" ")(0)
        Dim nextDay As String

        Dim smallerGranularity As Integer
        Dim index As Integer

        Dim plottingRequired As Boolean

        Dim processedEntries As Integer = 0

        Dim yTotal As Double = 0.0
        ' yMax starts from the caller's maximum, so the returned value is a running max across
        ' series.
        Dim yMax As Double = currentSeriesMax
        Dim ycount As Integer = 0
        Dim smoothedTotals As New List(Of Double)
        Dim currentStackTotal As Double = 0
        Dim currentSmoothedTotal As Double = 0.0
        Dim currentStage As Integer

        Dim fillerInSecs As Double
        Dim fillerStartTime As Date

        'reset the graph granularity if the rolling average is required
        If rollingAverageReq = True Then
            ' A granularity of 1 makes every in-range row produce a point, so smoothedTotals gets
            ' one entry per processedEntries. The rolling-average indexing below depends on that.
            graphGranularity = 1
        End If

        Try
            ' Only the first row decides whether the field has data. If that cell is null, nothing
            ' is plotted.
            If IsDBNull(common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(seriesField)) = False Then
                'does the series, however expressed have values in any row
                'we need to compare the first value of the series with the day required
                If singleDayRB.Checked = True Then
                    'slice up the listOfDaysInOrder(dayNo) using the date string
                    Dim requiredTable() As String = tableWithField.Split("_")
                    ' In single-day mode the part of the table name before "_" is read as a date
                    ' and compared with the current day.
                    currentDayString = common_code.timeAsString(CDate(requiredTable(0))).Split(" ")(0)
                    If currentDayIndex < common_data.listOfDaysInOrder.Count Then
                        'compare that with the listOfDaysInOrder(dayNo) using the date string
                        If currentDayString = common_data.listOfDaysInOrder(currentDayIndex) Then
                            plottingRequired = True

                        Else
                            plottingRequired = False

                        End If
                    Else
                        plottingRequired = False
                    End If

                Else
                    plottingRequired = True
                End If

                ' currentStage marks progress for the failure report.
                currentStage = 1

                If plottingRequired = True Then
                    'there are some dates to plot in this series

                    For timeEntries = 0 To timeListDGV.Rows.Count - 1

                        Dim firstTime As String
                        Dim lastTime As String

                        ' check each time range to see if data is within that time range
                        If overlayDaysRB.Checked Or separateDaysToolStripMenuItem.Checked Then
                            ' start with the default values

                            If timeListDGV.Rows(timeEntries).Cells(0).Value.ToString.Split(" ").Length > 1 Then
                                ' A cell that contains a date is replaced by whole-day bounds,
                                ' because overlaid days compare only times of day.
                                firstTime = "00:00:00"
                            Else
                                firstTime = timeListDGV.Rows(timeEntries).Cells(0).Value.ToString
                            End If

                            If timeListDGV.Rows(timeEntries).Cells(1).Value.ToString.Split(" ").Length > 1 Then
                                lastTime = "23:59:00"
                            Else
                                lastTime = timeListDGV.Rows(timeEntries).Cells(1).Value.ToString
                            End If

                        ElseIf singleDayRB.Checked Then

                            If timeListDGV.Rows(timeEntries).Cells(0).Value.ToString.Split(" ").Length > 1 Then
                                'if the day is greater than 0 and row(cell(0).value).split(" ").length > 1 then we should start at TimeOfDayStart - timeOfDayInSec(listOfDays(0)), else start 00:00
                                If currentDayIndex = 0 Then
                                    ' Only the first day starts at the chosen start time, and only
                                    ' the last day ends at the chosen end time. Days in between
                                    ' run 00:00:00 to 23:59:00.
                                    firstTime = timeListDGV.Rows(timeEntries).Cells(0).Value.ToString.Split(" ")(1)
                                Else
                                    firstTime = "00:00:00"
                                End If
                            Else
                                firstTime = timeListDGV.Rows(timeEntries).Cells(0).Value.ToString
                            End If

                            If timeListDGV.Rows(timeEntries).Cells(1).Value.ToString.Split(" ").Length > 1 Then
                                'if the day is greater than 0 and row(cell(0).value).split(" ").length > 1 then we should start at TimeOfDayStart - timeOfDayInSec(listOfDays(0)), else start 00:00
                                If currentDayIndex = common_data.listOfDaysInOrder.Count - 1 Then
                                    lastTime = timeListDGV.Rows(timeEntries).Cells(1).Value.ToString.Split(" ")(1)
                                Else
                                    lastTime = "23:59:00"
                                End If
                            Else
                                lastTime = timeListDGV.Rows(timeEntries).Cells(1).Value.ToString
                            End If

                        Else
                            ' start with the default values
                            firstTime = timeListDGV.Rows(timeEntries).Cells(0).Value.ToString
                            lastTime = timeListDGV.Rows(timeEntries).Cells(1).Value.ToString
                        End If

                        currentStage = 2

                        ' Leading and trailing zero fillers are added only when there is exactly
                        ' one time range. In that case timeEntries is always 0 here.
                        If timeListDGV.Rows.Count = 1 Then

                            If pChart.Series(thisSeriesID).Points.Count > 0 Then
                                'plot the data between the start point(s) and the first data entry
                                If timeEntries = 0 Then
                                    fillerInSecs = 0
                                Else
                                    fillerStartTime = CDate(timeListDGV.Rows(timeEntries).Cells(0).Value)
                                    fillerInSecs = DateDiff(DateInterval.Second, fillerStartTime, CDate(common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0)))
                                End If

                            Else
                                'plot the data between the start of day and the first data entry
                                If overlayDaysRB.Checked Or separateDaysToolStripMenuItem.Checked Then
                                    ' In overlay or separate-day mode the filler covers the time
                                    ' from the range start to the first row's time of day (written
                                    ' out, since a midnight date converts to text without its time).
                                    fillerStartTime = CDate(firstTime)
                                    fillerInSecs = common_code.timeOfDayInSec(CDate(common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0)).ToString("HH:mm:ss")) - common_code.timeOfDayInSec(firstTime)
                                ElseIf singleDayRB.Checked And currentDayIndex > 0 Then
                                    'only insert it in the first section of the first day
                                    fillerInSecs = 0
                                Else
                                    fillerStartTime = CDate(timeListDGV.Rows(0).Cells(0).Value)
                                    fillerInSecs = DateDiff(DateInterval.Second, fillerStartTime, CDate(common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0)))
                                End If
                            End If

                            'now check to see if the fillerInSecs is more than 2 days and if it is then don't plot
                            If fillerInSecs > 174000 Then
                                fillerInSecs = 0
                            End If

                            currentStage = 3

                            If fillerInSecs > 0 Then
                                currentStage = 30001
                                ' plottng filler values at zero at the front end of the chart
                                If fillerInSecs < 174000 Then
                                    'plottng filler values at zero at the front end of the chart
                                    smallerGranularity = graphGranularity * common_data.sampleTimeInterval
                                    Dim cycles As Double = fillerInSecs - smallerGranularity
                                    Dim cycleStep As Double = smallerGranularity

                                    ' The loop makes fillerInSecs / step zero points. For a 600 s
                                    ' filler with a 60 s step, cycle runs 0, 60, … 540, which is
                                    ' 10 points.
                                    For cycle = 0 To cycles Step cycleStep
                                        currentDayString = fixDayEntry(computedDayEntry:=fillerStartTime.AddSeconds(cycle), sourceDataValue:=common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0).ToString, granularity:=graphGranularity)

                                        ' newTimes is the shared time axis. Only series 0 may add
                                        ' new filler times. Later series only add zero points at
                                        ' times that are already on the axis, so they never widen
                                        ' it.
                                        If newTimes.Contains(currentDayString) Then
                                            index = newTimes.IndexOf(currentDayString)
                                            pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), 0)
                                        Else
                                            'if the thisSeriesID >0 then check if it doesn't fit with ID>0 and then don't plot
                                            If thisSeriesID = 0 Then
                                                newTimes.Add(currentDayString)
                                                newValues.Add(0)
                                                index = newTimes.IndexOf(currentDayString)
                                                pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), 0)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        currentStage = 3001

                        For Each dataRow As DataRow In common_data.t4Dataset.Tables(tableWithField).Rows
                            currentStage = 4
                            If overlayDaysRB.Checked Or singleDayRB.Checked Or separateDaysToolStripMenuItem.Checked Then
                                'decide if this is a day or not
                                If dataRow(0).ToString.Split(" ").Length > 1 Then
                                    currentDayString = common_code.timeOfDayAsString(dataRow(0))
                                Else
                                    currentDayString = common_code.timeAsString(dataRow(0))
                                End If
                            Else
                                currentDayString = common_code.timeAsString(dataRow(0))
                            End If

                            currentStage = 5

                            Dim thisStart As String = firstTime
                            Dim thisEnd As String = lastTime

                            If separateDaysToolStripMenuItem.Checked = False Then
                                ' A bound without a date takes the row's date, so rows and bounds
                                ' are compared on equal terms.
                                If firstTime.Trim.Contains(" ") = False And currentDayString.Trim.Contains(" ") = True Then
                                    thisStart = currentDayString.Split(" ")(0) & " " & firstTime
                                End If

                                If lastTime.Trim.Contains(" ") = False And currentDayString.Trim.Contains(" ") = True Then
                                    thisEnd = currentDayString.Split(" ")(0) & " " & lastTime
                                End If
                            End If

                            ' Single-day mode applies the date even when separate days is checked.
                            If singleDayRB.Checked Then
                                If firstTime.Trim.Contains(" ") = False And currentDayString.Trim.Contains(" ") = True Then
                                    thisStart = currentDayString.Split(" ")(0) & " " & firstTime
                                End If

                                If lastTime.Trim.Contains(" ") = False And currentDayString.Trim.Contains(" ") = True Then
                                    thisEnd = currentDayString.Split(" ")(0) & " " & lastTime
                                End If

                            End If

                            Dim nextTime As Date = CDate(thisEnd)
                            nextDay = common_code.timeAsString(nextTime.AddSeconds(2 * common_data.sampleTimeInterval))

                            If currentDayString.Trim.Contains(" ") = False And nextDay.Trim.Contains(" ") = True Then
                                nextDay = nextDay.Split(" ")(1)

                            ElseIf currentDayString.Trim.Contains(" ") = True And nextDay.Trim.Contains(" ") = False Then
                                nextDay = currentDayString.Split(" ")(0) & " " & nextDay

                            End If

                            'monitor for the right time period - handle single day here
                            If common_code.orderedDay(currentDayString) >= common_code.orderedDay(thisStart) And common_code.orderedDay(currentDayString) <= common_code.orderedDay(thisEnd) Then

                                currentStage = 5001

                                ' The sum and count take every in-range non-null row, whatever the
                                ' granularity, so the returned mean is a per-row mean.
                                If IsDBNull(dataRow.Item(seriesField)) = False Then
                                    yTotal += CDbl(dataRow.Item(seriesField))
                                    ycount += 1
                                End If

                                currentStage = 5010

                                ' This is true when processedEntries is a multiple of
                                ' graphGranularity. With granularity 5, points are emitted at
                                ' entries 0, 5 and 10, and the rows in between only add to
                                ' currentStackTotal.
                                If processedEntries = Int(processedEntries / graphGranularity) * graphGranularity Then
                                    'average the values if aveSampleSizeInSecs <> sampleTimeInterval

                                    If graphGranularity <> 1 Then
                                        ' this code runs when the graphgranularity > sampletimeinterval

                                        smallerGranularity = graphGranularity * common_data.sampleTimeInterval

                                        If currentDayString.Contains(" ") Then
                                            ' This uses the same segment rounding as fixDayEntry,
                                            ' so data times and filler times match.
                                            currentDayString = currentDayString.Split(" ")(0) & " " & common_code.getStringFromTimeInSeconds(Int(common_code.timeOfDayInSec(currentDayString) / smallerGranularity) * smallerGranularity)
                                        Else
                                            currentDayString = common_code.getStringFromTimeInSeconds(Int(common_code.timeOfDayInSec(currentDayString) / smallerGranularity) * smallerGranularity)
                                        End If
                                    End If

                                    If IsDBNull(dataRow.Item(seriesField)) = False Then
                                        'check to see if the day string exists and if it does then add the yValue to the current value
                                        If newTimes.Contains(currentDayString) Then
                                            index = newTimes.IndexOf(currentDayString)
                                            'only update the real value (not the null value) in case all values are null.
                                            If newValues.Count <= index Then
                                                newValues.Add(CDbl(dataRow.Item(seriesField)))
                                            Else
                                                newValues(index) += CDbl(dataRow.Item(seriesField))
                                            End If
                                        Else
                                            newTimes.Add(currentDayString)
                                            newValues.Add(CDbl(dataRow.Item(seriesField)))
                                            index = newTimes.IndexOf(currentDayString)
                                        End If

                                        ' newValues is shared by every series through ByRef. When
                                        ' stacking, newValues(index) already includes earlier
                                        ' series at this time, so the stack total is cumulative.
                                        ' Without stacking only this row's own value is used.
                                        If stackingReq = True Then
                                            currentStackTotal += newValues(index)
                                        Else
                                            currentStackTotal += CDbl(dataRow.Item(seriesField))
                                        End If

                                        If pChart.Series(thisSeriesID).ChartType = DataVisualization.Charting.SeriesChartType.StackedArea Or pChart.Series(thisSeriesID).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn Then
                                            ' just get the rolling average here - not done in this app yet
                                            currentSmoothedTotal += newValues(index) / graphGranularity
                                        End If
                                    Else
                                        'not sure this is necessary - won't plot zero values in the start and end anyway
                                        If newTimes.Contains(currentDayString) Then
                                            index = newTimes.IndexOf(currentDayString)
                                            'don't reset newValue(index), if it already exists.
                                        Else
                                            ' A null row still puts its time on the axis with 0.
                                            ' An existing total is not overwritten.
                                            newTimes.Add(currentDayString)
                                            newValues.Add(0)
                                            index = newTimes.IndexOf(currentDayString)
                                        End If
                                    End If

                                    currentStage = 5020

                                    ' The emitted value is the bucket sum divided by the
                                    ' granularity. With granularity 5, the point at entry 5
                                    ' averages entries 1 to 5. The first point, at entry 0, is
                                    ' only that row and is not divided.
                                    If processedEntries <> 0 Then
                                        currentStackTotal = currentStackTotal / graphGranularity
                                    End If

                                    ' display the average of the legend from this code
                                    If rollingAverageReq = True Then
                                        Dim yrAverage As Double = 0.0
                                        Dim ReportingDebug As String = ""

                                        smoothedTotals.Add(currentStackTotal)

                                        ' Each new total is added to the N-1 entries before it, so
                                        ' every entry builds up its own forward window sum. This
                                        ' only lines up with processedEntries because granularity
                                        ' is forced to 1, which adds exactly one entry per
                                        ' processed row.
                                        For y = 2 To common_data.rollingAverageSampleSize
                                            If smoothedTotals.Count - y >= 0 Then
                                                smoothedTotals(smoothedTotals.Count - y) += currentStackTotal
                                            End If
                                        Next

                                        For y = common_data.rollingAverageSampleSize - 1 To 0 Step -1
                                            If processedEntries - y >= 0 Then
                                                'show the debug values here
                                                ReportingDebug &= ", " & smoothedTotals(processedEntries - y).ToString
                                            End If
                                        Next

                                        ' smoothedTotals(k) holds the sum of points k to k+N-1
                                        ' once N later points exist, where N is
                                        ' rollingAverageSampleSize. Until then, entry 0 holds
                                        ' every point so far, so dividing by processedEntries + 1
                                        ' gives the mean of all points up to now. After that,
                                        ' entry p-N holds the N points before the current one. For
                                        ' example, with N = 3 and p = 3, entry 0 holds points 0, 1
                                        ' and 2, so the plotted value is their sum / 3.
                                        If processedEntries < common_data.rollingAverageSampleSize Then
                                            yrAverage = smoothedTotals(0) / (processedEntries + 1)
                                        Else
                                            yrAverage = smoothedTotals(processedEntries - common_data.rollingAverageSampleSize) / common_data.rollingAverageSampleSize
                                        End If

                                        pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), yrAverage)
                                        ' With a rolling average only the smoothed values are
                                        ' plotted, so only they count toward the axis maximum.
                                        yMax = Math.Max(yrAverage, yMax)

                                    Else
                                        pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), currentStackTotal)

                                        'if plotting with a stacked area then the maxRange is the bigger of the stackingTotal or the runningAverage

                                        yMax = Math.Max(Math.Max(currentStackTotal, yMax), currentSmoothedTotal)
                                    End If

                                    ' The bucket sums restart after each emitted point.
                                    currentStackTotal = 0
                                    currentSmoothedTotal = 0
                                    currentStage = 5030
                                Else
                                    ' rolling average = average for every dat value
                                    ' aveSample size is the rolling average not the average of the samples
                                    ' things are complicated because we render/show rolling averages

                                    currentStage = 5040
                                    If stackingReq = True Then
                                        ' This branch never sets index, so newValues(index) here
                                        ' is the value at the time of the last emitted point.
                                        currentStackTotal += newValues(index)
                                    ElseIf IsDBNull(dataRow.Item(seriesField)) = False Then
                                        currentStackTotal += CDbl(dataRow.Item(seriesField))
                                    End If

                                    If pChart.Series(thisSeriesID).ChartType = DataVisualization.Charting.SeriesChartType.StackedArea Or pChart.Series(thisSeriesID).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn Then
                                        ' just get the rolling average here - not done in this app yet
                                        currentSmoothedTotal += newValues(index) / graphGranularity
                                    End If
                                End If
                                processedEntries += 1
                            End If
                        Next

                        If timeListDGV.Rows.Count = 1 Then
                            If currentDayString <> "" Then
                                ' The trailing filler is drawn only in separate-days mode, on the
                                ' last chart area, and only after at least one data row was
                                ' processed.
                                If separateDaysToolStripMenuItem.Checked = True And chartAreaIndex = common_data.listOfDays.Count - 1 Then
                                    ' plot the data between the last row up until the relevent value of lastTime - on the last day
                                    ' plot the standard values if a filler is required - from day
                                    currentStage = 8000

                                    'convert the last value of the dataset to the time section that will be shown - slice up by filterBysegmentValue

                                    'slice the currentDayString using filterBysegmentValue
                                    fillerStartTime = common_code.convertStringToDate(currentDayString)
                                    ' The filler runs from the last processed row's time, which
                                    ' may have been rounded down, up to the end of the range.
                                    fillerInSecs = common_code.timeOfDayInSec(lastTime) - common_code.timeOfDayInSec(currentDayString)

                                    If fillerInSecs > 0 Then
                                        currentStage = 80001

                                        ' plottng filler values at zero at the end of the chart
                                        smallerGranularity = graphGranularity * common_data.sampleTimeInterval
                                        Dim cycles As Double = fillerInSecs - smallerGranularity
                                        Dim cycleStep As Double = smallerGranularity

                                        For cycle = 0 To cycles Step cycleStep
                                            currentDayString = fixDayEntry(computedDayEntry:=fillerStartTime.AddSeconds(cycle), sourceDataValue:=common_data.t4Dataset.Tables(tableWithField).Rows(0).Item(0).ToString, granularity:=graphGranularity)

                                            If newTimes.Contains(currentDayString) Then
                                                index = newTimes.IndexOf(currentDayString)
                                                pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), 0)
                                            Else
                                                'if the thisSeriesID >0 then check if it doesn't fit with ID>0 and then don't plot
                                                If thisSeriesID = 0 Then
                                                    newTimes.Add(currentDayString)
                                                    newValues.Add(0)
                                                    index = newTimes.IndexOf(currentDayString)
                                                    pChart.Series(thisSeriesID).Points.AddXY(common_code.graphDateFormat(newTimes(index), Not allDaysRB.Checked), 0)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                        End If
                    Next
                End If
            End If

            currentStage = 6010
            ' Sorting keeps the shared time axis in time order for the next series; the values move with their times.
            Dim sortedTimes() As String = newTimes.ToArray, sortedValues() As Double = newValues.ToArray
            If sortedValues.Length = sortedTimes.Length Then Array.Sort(sortedTimes, sortedValues, New timeListComparer) : newValues = sortedValues.ToList Else Array.Sort(sortedTimes, New timeListComparer)
            newTimes = sortedTimes.ToList

            currentStage = 6020

            ' With no non-null values in range the mean is 0, which avoids dividing by zero.
            If ycount = 0 Then
                Return {thisSeriesID, yMax, yTotal, 0, 0}
            Else
                Return {thisSeriesID, yMax, yTotal, yTotal / ycount, ycount}
            End If

        Catch ex As Exception

            ' currentStage names the last checkpoint reached, so the report shows where plotting
            ' stopped. The zeros returned here mean this series adds nothing to the max or
            ' average.
            common_code.errorReporter("Plotting failed - Checkpoint " & currentStage, "")

            If common_data.debugLevel >= 2 Then
                common_code.errorReporter("Series plotted " & seriesField, "")
            End If

            If common_data.debugLevel >= 3 Then
                common_code.errorReporter("   ---- exception: " & ex.Message.ToString, "")
            End If

            Return {thisSeriesID, 0, 0, 0, 0}

        End Try

    End Function

End Class
