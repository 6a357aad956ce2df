' Handles dragging of chart annotations (time-range markers and Y-axis selectors) and clicks that
' highlight a series. While a time marker moves, timeOrYAxisAnnotationsMoving calls setTimeValues
' to turn the proposed X into time text. setTimeValues clamps that X between neighbouring ranges
' or the day and chart limits, and writes it as a pending position into cells 4 and 5 of the
' matching timeListDGV row. When the drag ends, timeOrYAxisAnnotationsMoved copies those positions
' into cells 2 and 3, or deletes the range if its start has reached its end. Y selectors store a
' new bound while dragging and apply it to the axes on drop, and chart and legend clicks share
' genericHighlightHandler.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO.File
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel
Imports System.Drawing.Drawing2D

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the time text for a multi-time marker tag such as "timeMarker_2_Start_0" dragged to
    ''' newXloc. The tag's second underscore field is the timeListDGV row: cells 0 and 1 hold its
    ''' start and end times, and cells 2 and 3 their committed X positions. The two CurrentX
    ''' arguments are only compared to choose which warning text to show.
    ''' </summary>
    Private Function setTimeValues(startEndTag As String, newXloc As Double, startTagCurrentX As Double, endTagCurrentX As Double) As String

        Dim chartHourString As String
        Dim returnTimeString As String
        Dim multiIndex As Integer
        Dim thisStartTime As DateTime
        Dim thisEndTime As DateTime
        Dim thisStartX As Double
        Dim thisEndX As Double
        Dim minPossibleX As Double
        Dim maxPossibleX As Double

        Dim minPossibleTime As DateTime
        Dim maxPossibleTime As DateTime

        chartHourString = pChart.ChartAreas(0).AxisX.Title.Split(":")(1).Trim.Split(" ")(0) & " "

        ' Defaults to the first day shown; it is replaced below by the selected day when dates are
        ' ignored.
        Dim dayDetails As dayDescription
        dayDetails = listOfDays(listOfDaysShown(0))

        ' lastStep records the last checkpoint reached so the catch block can report where a
        ' failure happened.
        Dim lastStep As Integer = 0
        Dim newTime As DateTime
        Dim stepsMoved As Integer

        Try
            lastStep = 100

            If doweIgnoreDate() Then
                dayDetails = listOfDays(listOfDaysShown(selectedDayIndexForIgnoreDays))
            End If

            lastStep = 200

            ' The row index is converted implicitly to Integer, so a non-numeric field throws into
            ' the catch.
            multiIndex = startEndTag.Split("_")(1)
            thisStartTime = timeListDGV.Rows(multiIndex).Cells(0).Value
            thisStartX = timeListDGV.Rows(multiIndex).Cells(2).Value

            thisEndTime = timeListDGV.Rows(multiIndex).Cells(1).Value
            thisEndX = timeListDGV.Rows(multiIndex).Cells(3).Value

            lastStep = 300

            ' A start marker may move from the previous range's end up to its own end, and an end
            ' marker from its own start up to the next range's start. The first and last rows are
            ' bounded instead by the selected day or by the Start/End of Control_Data, with X
            ' running from 0 to the last plotted index.
            If startEndTag.Contains("Start") Then

                If multiIndex = 0 Then 'This is the first time, left edge of plot is limit
                    If doweIgnoreDate() Then
                        minPossibleTime = dayDetails.startTime
                    Else
                        minPossibleTime = t4Dataset.Tables("Control_Data").Rows(0).Item("Start")
                    End If
                    minPossibleX = 0
                Else
                    minPossibleTime = timeListDGV.Rows(multiIndex - 1).Cells(1).Value
                    minPossibleX = timeListDGV.Rows(multiIndex - 1).Cells(3).Value
                End If
                maxPossibleTime = timeListDGV.Rows(multiIndex).Cells(1).Value
                maxPossibleX = thisEndX
            Else
                minPossibleTime = timeListDGV.Rows(multiIndex).Cells(0).Value
                minPossibleX = thisStartX
                If multiIndex < timeListDGV.Rows.Count - 1 Then
                    maxPossibleTime = timeListDGV.Rows(multiIndex + 1).Cells(0).Value
                    maxPossibleX = timeListDGV.Rows(multiIndex + 1).Cells(2).Value
                Else
                    If doweIgnoreDate() Then
                        maxPossibleTime = dayDetails.endTime
                    Else
                        maxPossibleTime = t4Dataset.Tables("Control_Data").Rows(0).Item("End")
                    End If
                    maxPossibleX = plottedTimeList.Count - 1
                End If
            End If

            lastStep = 400

            ' With dates ignored every bound is reduced to a time of day, so the comparisons below
            ' disregard the calendar date.
            If doweIgnoreDate() Then
                thisStartTime = getTimeOfDayFromDateTime(thisStartTime)
                thisEndTime = getTimeOfDayFromDateTime(thisEndTime)
                minPossibleTime = getTimeOfDayFromDateTime(minPossibleTime)
                maxPossibleTime = getTimeOfDayFromDateTime(maxPossibleTime)
            End If
            lastStep = 700
            ' Fallback text if no branch below sets a time.
            chartHourString = "00:00:00"
            'We always offer the closest position
            If (newXloc >= thisStartX) And (newXloc <= thisEndX) Then
                lastStep = 800
                If CInt(newXloc) < plottedTimeList.Count Then
                    ' plottedTimeList(1) is probed to see whether entries carry a date before a
                    ' space; if they do, only the time part is kept. This needs at least two
                    ' plotted entries.
                    If doweIgnoreDate And plottedTimeList(1).ToString.Contains(" ") Then
                        chartHourString = plottedTimeList(CInt(newXloc)).ToString.Split(" ")(1)
                    Else
                        chartHourString = plottedTimeList(CInt(newXloc)).ToString
                    End If
                Else
                    If doweIgnoreDate And plottedTimeList(1).ToString.Contains(" ") Then
                        chartHourString = plottedTimeList(plottedTimeList.Count - 1).ToString.Split(" ")(1)
                    Else
                        chartHourString = plottedTimeList(plottedTimeList.Count - 1).ToString
                    End If

                End If
                ' A value such as "12:30" becomes "12:30:00", so the result always has hours,
                ' minutes and seconds.
                If chartHourString.Split(":").Length = 2 Then
                    chartHourString = chartHourString & ":00"
                End If
            Else
                lastStep = 900
                ' Outside the current span, the time comes from plottedTimeList on full-period
                ' charts, or else from stepping 30 seconds per plotted point from the marker's
                ' current time. For example, thisStartX 10 and newXloc 6.4 give CInt(-3.6) = -4
                ' steps, which is 120 seconds earlier.
                If startEndTag.Contains("Start") Then
                    lastStep = 1000
                    Dim earliestTime As DateTime = minPossibleTime
                    stepsMoved = CInt(newXloc - thisStartX)
                    If fullPeriodChart And newXloc >= 0 Then
                        newTime = CDate(plottedTimeList(CInt(newXloc)))
                    Else
                        ' The step is applied only when the start time's seconds count plus the
                        ' shift stays non-negative. Otherwise newTime keeps its default value, and
                        ' the earliest-time comparison below then picks the lower bound.
                        If (getTimeInSeconds(timeAsString(thisStartTime)) + (stepsMoved * 30)) >= 0 Then
                            newTime = thisStartTime.AddSeconds(stepsMoved * 30)
                        End If
                    End If
                    ' Only the time part of newTime is kept, so it compares with the time-of-day
                    ' bounds set at checkpoint 400.
                    If doweIgnoreDate Then
                        newTime = timeAsString(newTime).Split(" ")(1)
                    End If

                    ' The later of the computed time and the lower bound wins, so a start never
                    ' reads earlier than the previous range's end or the chart start.
                    If newTime > earliestTime Then
                        chartHourString = timeAsString(newTime)
                    Else
                        chartHourString = timeAsString(earliestTime)
                    End If


                    ' The X position is held to the same lower bound as the time.
                    If newXloc < minPossibleX Then
                        newXloc = minPossibleX

                    End If
                Else
                    lastStep = 1100
                    Dim latestTime As DateTime = maxPossibleTime
                    ' stepsMoved is positive when dragged right; for example, thisEndX 50 moved to
                    ' newXloc 53 adds 90 seconds.
                    stepsMoved = CInt(newXloc - thisEndX)
                    If fullPeriodChart And newXloc < plottedTimeList.Count - 1 Then
                        newTime = CDate(plottedTimeList(CInt(newXloc)))
                    Else
                        newTime = thisEndTime.AddSeconds(stepsMoved * 30)
                    End If
                    If doweIgnoreDate Then
                        newTime = timeAsString(newTime).Split(" ")(1)
                        ' With a day set, passing that day's end plot position shows the upper
                        ' bound instead of the computed time.
                        If (Not (thisDay Is Nothing)) AndAlso newXloc > thisDay.endPlotPosition Then
                            chartHourString = timeAsString(latestTime)
                        Else
                            chartHourString = timeAsString(newTime)
                        End If
                    Else
                        ' The earlier of the computed time and the upper bound wins, so an end
                        ' never passes the next range's start or the chart end.
                        If newTime < latestTime Then
                            chartHourString = timeAsString(newTime)
                        Else
                            chartHourString = timeAsString(latestTime)
                        End If
                    End If

                    If newXloc > maxPossibleX Then
                        newXloc = maxPossibleX

                    End If
                End If
            End If
            lastStep = 1200

            ' Final clamping applies only when dates are ignored: a warning is shown and both the
            ' time and X are pinned. "Range empty - deleting" is chosen when the start marker's
            ' current X is already at or past the end marker's, which is the case the Moved
            ' handler deletes.
            If startEndTag.Contains("Start") Then
                If doweIgnoreDate() And (Not (thisDay Is Nothing)) Then
                    ' With a day set, a start is held between that day's first plot position and
                    ' maxPossibleX.
                    If newXloc < thisDay.startPlotPosition Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to single day - change view or clear 'Ignore Date'")
                        End If

                        chartHourString = thisDay.startTime
                        newXloc = thisDay.startPlotPosition
                    ElseIf newXloc >= maxPossibleX Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to single day - change view or clear 'Ignore Date'")
                        End If

                        chartHourString = timeAsString(maxPossibleTime)
                        newXloc = maxPossibleX
                    End If
                ElseIf doweIgnoreDate() AndAlso (thisDay Is Nothing) Then

                    ' Without a day, a start is held between X 0 and maxPossibleX, and shows its
                    ' current start time when pinned at 0.
                    If newXloc < 0 Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to current chart time")
                        End If
                        chartHourString = timeAsString(thisStartTime)
                        newXloc = 0

                    ElseIf newXloc >= maxPossibleX Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to current chart time")
                        End If
                        chartHourString = timeAsString(maxPossibleTime)
                        newXloc = maxPossibleX
                    End If
                Else
                    ' When dates are not ignored, any earlier warning is removed.
                    clearTimeWarning()
                End If

            Else
                If doweIgnoreDate() And (Not (thisDay Is Nothing)) Then
                    ' An end past the day's end plot position is pinned one point before it; an
                    ' end at or before minPossibleX is pinned to that bound.
                    If newXloc > thisDay.endPlotPosition Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to single day - change view or clear 'Ignore Date'")
                        End If

                        chartHourString = thisDay.endTime
                        newXloc = thisDay.endPlotPosition - 1
                    ElseIf newXloc <= minPossibleX Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to single day - change view or clear 'Ignore Date'")
                        End If

                        chartHourString = timeAsString(minPossibleTime)
                        newXloc = minPossibleX
                    End If
                ElseIf doweIgnoreDate And (thisDay Is Nothing) Then

                    If newXloc > maxPossibleX Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to current chart time")
                        End If
                        chartHourString = timeAsString(thisEndTime)
                        ' The X cap here is the last point of the first series, not maxPossibleX.
                        newXloc = pChart.Series(0).Points.Count - 1

                    ElseIf newXloc <= minPossibleX Then
                        If startTagCurrentX >= endTagCurrentX Then
                            displayTimeWarning("Range empty - deleting")
                        Else
                            displayTimeWarning("Time restricted to current chart time")
                        End If
                        chartHourString = timeAsString(minPossibleTime)
                        newXloc = minPossibleX
                    End If
                Else
                    clearTimeWarning()
                End If

            End If
            lastStep = 1300
            ' The clamped X goes into cell 4 (start) or cell 5 (end) as a pending position; the
            ' Moved handler copies it to cells 2 and 3 when the drag ends.
            If startEndTag.Contains("Start") Then
                Me.timeListDGV.Rows(multiIndex).Cells(4).Value = newXloc
            Else
                Me.timeListDGV.Rows(multiIndex).Cells(5).Value = newXloc
            End If
            'Now the formatting - most times we want the full string, but if overlay or single day only the time part
            If (overlayDaysRB.Checked Or singleDayRB.Checked) Then
                If chartHourString.Split(" ").Length = 2 Then
                    returnTimeString = chartHourString.Split(" ")(1)
                Else
                    returnTimeString = chartHourString
                End If
            Else
                returnTimeString = chartHourString
            End If
        Catch ex As Exception
            ' On any failure the caller receives the row's existing start or end time, and more
            ' detail is reported at higher debugLevel values.
            errorReporter("Set Time Values error - checkpoint " & lastStep, "")
            If debugLevel >= 2 Then
                errorReporter("   ---- data (minPossibleTime/maxPossibleTime)" & timeAsString(minPossibleTime) & " / " & timeAsString(maxPossibleTime), "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   ---- exception: " & ex.Message.ToString, "")
            End If
            If startEndTag.Contains("Start") Then
                returnTimeString = timeAsString(thisStartTime)
            Else
                returnTimeString = timeAsString(thisEndTime)
            End If
        End Try


        Return returnTimeString
    End Function
    Private Sub displayTimeWarning(timeMessage As String)
        ' Places the message just below the chart top, one label height plus 2 pixels down;
        ' movementLabel for a start marker sits one label height below that.
        timeInfoLabel.Top = pChart.Top + timeInfoLabel.Height + 2
        timeInfoLabel.Visible = True
        timeInfoLabel.Text = timeMessage
    End Sub
    Private Sub clearTimeWarning()
        ' The Moved handler calls this before processing each new drop.
        timeInfoLabel.Visible = False

    End Sub
    ''' <summary>
    ''' Converts a zoom marker's X position into time text. Its bounds come from the zoomStartTime
    ''' and zoomEndTime boxes, with X running from 0 to maxSeriesPoints - 1. Unlike setTimeValues,
    ''' it neither reads nor writes timeListDGV and shows no warnings.
    ''' </summary>
    Private Function setStandardZoomTimeValues(startEndTag As String, newXloc As Double) As String

        Dim returnTimeString As String

        Dim dayDetails As dayDescription
        dayDetails = listOfDays(listOfDaysShown(0))

        Dim lastStep As Integer = 0
        Dim maxPossibleTime As DateTime
        Dim minPossibleTime As DateTime

        Try
            lastStep = 100

            maxPossibleTime = CDate(zoomEndTime.Text)
            Dim maxPossibleX As Double = maxSeriesPoints - 1
            minPossibleTime = CDate(zoomStartTime.Text)
            Dim minPossibleX As Double = 0
            lastStep = 600
            If doweIgnoreDate() Then
                minPossibleTime = getTimeOfDayFromDateTime(minPossibleTime)
                maxPossibleTime = getTimeOfDayFromDateTime(maxPossibleTime)
            End If
            lastStep = 700
            Dim chartHourString As String = "00:00:00"
            'We always offer the closest position
            If CInt(newXloc) < plottedTimeList.Count Then
                lastStep = 702
                If doweIgnoreDate() AndAlso plottedTimeList(1).ToString.Contains(" ") Then
                    chartHourString = plottedTimeList(CInt(newXloc)).ToString.Split(" ")(1)
                Else
                    chartHourString = plottedTimeList(CInt(newXloc)).ToString
                End If
            Else
                lastStep = 704
                If doweIgnoreDate() AndAlso plottedTimeList(1).ToString.Contains(" ") Then
                    chartHourString = plottedTimeList(plottedTimeList.Count - 1).ToString.Split(" ")(1)
                Else
                    chartHourString = plottedTimeList(plottedTimeList.Count - 1).ToString
                End If

            End If
            If chartHourString.Split(":").Length = 2 Then
                chartHourString = chartHourString & ":00"
            End If
            lastStep = 1200
            ' The single-day view plots only the day shown, so thisDay's plot positions (set for
            ' another view or day) do not apply there.
            If startEndTag.Contains("Start") Then
                ' Clamping happens only when dates are ignored. Outside the single-day view with a
                ' day set, the day's first plot position and maxPossibleX bound the start.
                If doweIgnoreDate() AndAlso (Not (thisDay Is Nothing)) AndAlso Not singleDayRB.Checked Then
                    If newXloc < thisDay.startPlotPosition Then
                        chartHourString = thisDay.startTime
                        newXloc = thisDay.startPlotPosition
                    ElseIf newXloc >= maxPossibleX Then
                        chartHourString = timeAsString(maxPossibleTime)
                        newXloc = maxPossibleX
                    End If
                ElseIf doweIgnoreDate() Then

                    ' Otherwise the start stays within X 0 to maxPossibleX and shows the zoom-box
                    ' time when pinned.
                    If newXloc < 0 Then
                        chartHourString = timeAsString(minPossibleTime)
                        newXloc = 0
                    ElseIf newXloc >= maxPossibleX Then
                        chartHourString = timeAsString(maxPossibleTime)
                        newXloc = maxPossibleX
                    End If

                End If
            Else
                If doweIgnoreDate() AndAlso (Not (thisDay Is Nothing)) AndAlso Not singleDayRB.Checked Then
                    ' An end past the day's end position is pinned one point before it, as in
                    ' setTimeValues.
                    If newXloc > thisDay.endPlotPosition Then
                        chartHourString = thisDay.endTime
                        newXloc = thisDay.endPlotPosition - 1
                    ElseIf newXloc <= minPossibleX Then
                        chartHourString = timeAsString(minPossibleTime)
                        newXloc = minPossibleX
                    End If
                ElseIf doweIgnoreDate() Then
                    If newXloc > maxPossibleX Then
                        chartHourString = timeAsString(maxPossibleTime)

                        newXloc = maxPossibleX
                    ElseIf newXloc <= minPossibleX Then
                        chartHourString = timeAsString(minPossibleTime)

                        newXloc = minPossibleX

                    End If

                End If
            End If
            ' The separate-days view also returns only the time here, unlike setTimeValues.
            If (overlayDaysRB.Checked Or singleDayRB.Checked Or separateDaysToolStripMenuItem.Checked) Then
                If chartHourString.Split(" ").Length = 2 Then
                    returnTimeString = chartHourString.Split(" ")(1)
                Else
                    returnTimeString = chartHourString
                End If
            Else
                returnTimeString = chartHourString
                ' For a full date-and-time result, currentDayIndex becomes the index in
                ' listOfDaysInOrder whose entry equals the date part, and stays unchanged when
                ' none matches. The loop bound needs listOfDaysInOrder to have at least as many
                ' entries as listOfDays.
                If chartHourString.Contains(" ") Then
                    Dim chartTimeParts = chartHourString.Split(" ")
                    For lll As Integer = 0 To listOfDays.Count - 1
                        If listOfDaysInOrder(lll) = chartTimeParts(0) Then
                            currentDayIndex = lll
                            Exit For
                        End If
                    Next

                End If


            End If

        Catch ex As Exception
            ' On failure the zoom-box bound for that marker is returned.
            errorReporter("Set Standard Time Values error - checkpoint " & lastStep, "")
            If debugLevel >= 2 Then
                errorReporter("   ---- data (minPossibleTime/maxPossibleTime)" & timeAsString(minPossibleTime) & " / " & timeAsString(maxPossibleTime), "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   ---- exception: " & ex.Message.ToString, "")
            End If
            If startEndTag.Contains("Start") Then
                returnTimeString = timeAsString(minPossibleTime)
            Else
                returnTimeString = timeAsString(maxPossibleTime)
            End If
        End Try


        Return returnTimeString
    End Function
    ''' <summary>
    ''' Runs while any annotation is dragged. Time markers are named
    ''' "timeMarker_&lt;row&gt;_&lt;Start|End|Block|Label&gt;_&lt;area&gt;", while Y selectors end
    ''' in "YSelector" and begin with "min" for the lower bound.
    ''' </summary>
    Private Sub timeOrYAxisAnnotationsMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.AnnotationPositionChangingEventArgs)
        Dim chartAnnotation As Annotation = CType(sender, Annotation)

        Dim multiTimesStartEnd As String
        Dim multiIndex As Integer
        Dim minTimeIndex As Integer
        Dim maxTimeIndex As Integer

        Dim timeAnnotationStart As Annotation
        Dim timeAnnotationEnd As Annotation
        Dim newXlocation As String


        Try

            If chartAnnotation.Name Like "time*" Then
                minTimeIndex = 0
                ' These defaults cover the whole series and are replaced from the grid in
                ' multi-times mode.
                maxTimeIndex = maxSeriesPoints
                Dim moveMultiIndex As Integer = chartAnnotation.Name.Split("_")(1)

                ' multiTimesIndex is form state that the Moved handler also sets; the grid row is
                ' selected only if it exists.
                multiTimesIndex = chartAnnotation.Name.Split("_")(1)
                dgvLock = True
                If multiTimesIndex < Me.timeListDGV.Rows.Count Then
                    Me.timeListDGV.Rows(multiTimesIndex).Selected = True
                End If

                dgvLock = False

                If multiTimesMode Then
                    ' Field 3 of the name is the chart-area suffix, used to find the start and end
                    ' markers in the same area as the dragged one.
                    multiTimesStartEnd = chartAnnotation.Name.Split("_")(3)
                    timeAnnotationStart = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_Start_" & multiTimesStartEnd)
                    timeAnnotationEnd = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_End_" & multiTimesStartEnd)

                    newXlocation = setTimeValues(chartAnnotation.Name, e.NewLocationX, timeAnnotationStart.X, timeAnnotationEnd.X)
                    ' A start marker can't pass its end marker, and an end can't pass its start.
                    ' The proposed X is pulled back to the other marker, and setTimeValues runs
                    ' again on the corrected X so the stored time and pending X match it.
                    If chartAnnotation.Name.Contains("Start") Then
                        If e.NewLocationX >= timeAnnotationEnd.X Then
                            e.NewLocationX = timeAnnotationEnd.X
                        End If

                        newXlocation = setTimeValues(chartAnnotation.Name, e.NewLocationX, timeAnnotationStart.X, timeAnnotationEnd.X)
                        timeListDGV.Rows(multiTimesIndex).Cells(0).Value = newXlocation
                        ' In the separate-days, overlay or ignore-date views, the grid keeps only
                        ' the time part.
                        If (separateDaysToolStripMenuItem.Checked Or overlayDaysRB.Checked Or ignoreDateChkB.Checked) And newXlocation.Contains(" ") Then
                            timeListDGV.Rows(multiTimesIndex).Cells(0).Value = newXlocation.Split(" ")(1)
                        End If

                    Else
                        If e.NewLocationX <= timeAnnotationStart.X Then
                            e.NewLocationX = timeAnnotationStart.X
                        End If

                        newXlocation = setTimeValues(chartAnnotation.Name, e.NewLocationX, timeAnnotationStart.X, timeAnnotationEnd.X)

                        timeListDGV.Rows(multiTimesIndex).Cells(1).Value = newXlocation
                        If (separateDaysToolStripMenuItem.Checked Or overlayDaysRB.Checked Or ignoreDateChkB.Checked) And newXlocation.Contains(" ") Then
                            timeListDGV.Rows(multiTimesIndex).Cells(1).Value = newXlocation.Split(" ")(1)
                        End If

                    End If

                    ' The pending X positions written by setTimeValues drive every chart area, so
                    ' all copies of this range move together.
                    minTimeIndex = Me.timeListDGV.Rows(moveMultiIndex).Cells(4).Value
                    maxTimeIndex = Me.timeListDGV.Rows(moveMultiIndex).Cells(5).Value
                    ' multiIndex counts chart areas here, not grid rows.
                    For multiIndex = 0 To pChart.ChartAreas.Count - 1
                        Dim blockAnnotation As Annotation = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_Block_" & multiIndex.ToString)
                        Dim timeLabelAnnotation As Annotation = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_Label_" & multiIndex.ToString)
                        timeAnnotationStart = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_Start_" & multiIndex.ToString)
                        timeAnnotationEnd = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_End_" & multiIndex.ToString)

                        Dim blockRectAnnotation As RectangleAnnotation = blockAnnotation
                        timeLabelAnnotation.X = minTimeIndex
                        If chartAnnotation.Name.Contains("Start") Then
                            ' The dragged marker is moved through e.NewLocationX, which the chart
                            ' applies after the event; its copies in other areas are moved
                            ' directly.
                            If multiIndex.ToString = multiTimesStartEnd Then
                                e.NewLocationX = minTimeIndex
                            Else
                                timeAnnotationStart.X = minTimeIndex
                            End If
                        Else
                            If multiIndex.ToString = multiTimesStartEnd Then
                                e.NewLocationX = maxTimeIndex
                            Else
                                timeAnnotationEnd.X = maxTimeIndex
                            End If
                        End If


                        ' The shaded block spans start to end; for example, X 40 and 65 give a
                        ' block at 40 that is 25 wide.
                        blockRectAnnotation.X = minTimeIndex
                        blockRectAnnotation.Width = maxTimeIndex - minTimeIndex

                    Next
                End If

                movementLabel.Visible = True
                ' Only the start label is placed lower, below the warning label.
                If chartAnnotation.Name.Contains("Start") Then
                    movementLabel.Text = "Start: " & timeListDGV.Rows(multiTimesIndex).Cells(0).Value.ToString
                    movementLabel.Top = pChart.Top + (2 * timeInfoLabel.Height) + 2
                Else
                    movementLabel.Text = "End: " & timeListDGV.Rows(multiTimesIndex).Cells(1).Value.ToString
                End If
            ElseIf chartAnnotation.Name Like "*YSelector" Then
                ' Y selectors act only with a single chart area and no time zoom in progress. The
                ' new bound is only stored here and is applied by the Moved handler.
                If pChart.ChartAreas.Count = 1 And Not timeZoomInProgress Then
                    yAxisInMotion = True
                    If chartAnnotation.Name.StartsWith("min") Then
                        newYAxisMin = e.NewLocationY

                    Else
                        newYAxisMax = e.NewLocationY

                    End If
                End If
            End If


        Catch ex As Exception
            ' Errors are caught here, and reporting depends on debugLevel.
            If debugLevel >= 1 Then
                errorReporter("TimeAnnotationsChanging error", "")
                If debugLevel >= 2 Then
                    errorReporter("Annotation: " & chartAnnotation.Name, "")
                End If
                If debugLevel >= 3 Then
                    errorReporter("   ---- exception: " & ex.Message.ToString, "")
                End If
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Runs when a drag ends. The annotation name plus its X is compared with lastAnnotationMove,
    ''' so a repeated event for the same annotation at the same X does nothing.
    ''' </summary>
    Private Sub timeOrYAxisAnnotationsMoved(ByVal sender As Object, ByVal e As System.EventArgs)
        'We will check for a duplicate, so no chance of recursive call
        Dim chartAnnotation As Annotation = CType(sender, Annotation)
        Dim testStr As String
        Dim multiTimesStartEnd As String
        Dim timeAnnotation As Annotation
        Dim oldYMin As Double
        Dim oldYMax As Double
        Dim timeAnnotationStart As Annotation
        Dim timeAnnotationEnd As Annotation

        testStr = chartAnnotation.Name & "_" & chartAnnotation.X
        If lastAnnotationMove <> testStr Then
            Try

                clearTimeWarning()

                If chartAnnotation.Name Like "time*" Then
                    multiTimesIndex = chartAnnotation.Name.Split("_")(1)
                    multiTimesStartEnd = chartAnnotation.Name.Split("_")(3)
                    timeAnnotationStart = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_Start_" & multiTimesStartEnd)
                    timeAnnotationEnd = pChart.Annotations.FindByName("timeMarker_" & multiTimesIndex & "_End_" & multiTimesStartEnd)
                    ' A range whose start has reached or passed its end is deleted. The area
                    ' suffix is passed with any text from its first "v" onward removed.
                    If timeAnnotationStart.X >= timeAnnotationEnd.X Then
                        deleteMultiFrame(multiTimesIndex, multiTimesStartEnd.Split("v")(0))

                    Else
                        ' Otherwise, when both times are filled, the pending X positions in cells
                        ' 4 and 5 become the committed ones in cells 2 and 3. setTimeValues uses
                        ' these as the span for the next drag.
                        If (Not IsNothing(timeListDGV.Rows(multiTimesIndex).Cells(0).Value)) And (Not IsNothing(timeListDGV.Rows(multiTimesIndex).Cells(1).Value)) Then
                            timeListDGV.Rows(multiTimesIndex).Cells(2).Value = timeListDGV.Rows(multiTimesIndex).Cells(4).Value
                            timeListDGV.Rows(multiTimesIndex).Cells(3).Value = timeListDGV.Rows(multiTimesIndex).Cells(5).Value
                        End If
                    End If
                    movementLabel.Visible = False

                    ' Recording this name and X stops a duplicate event from being processed
                    ' again.
                    lastAnnotationMove = testStr
                ElseIf chartAnnotation.Name Like "*YSelector" Then
                    yAxisInMotion = False
                    ' Y2 is rescaled by the same ratio as Y. For example, an original Y minimum of
                    ' 10, an original Y2 minimum of 50 and a new Y minimum of 20 give a Y2 minimum
                    ' of 100. The rescale is skipped when AxisY2.Maximum or the original Y bound
                    ' is 0, which avoids dividing by zero.
                    If pChart.ChartAreas.Count = 1 Then
                        If chartAnnotation.Name.StartsWith("min") Then
                            oldYMin = pChart.ChartAreas(0).AxisY.Minimum
                            pChart.ChartAreas(0).AxisY.Minimum = newYAxisMin
                            If pChart.ChartAreas(0).AxisY2.Maximum <> 0 AndAlso origYAxisMin <> 0 Then
                                pChart.ChartAreas(0).AxisY2.Minimum = (newYAxisMin / origYAxisMin) * origY2AxisMin
                            End If
                        Else
                            oldYMax = pChart.ChartAreas(0).AxisY.Maximum
                            pChart.ChartAreas(0).AxisY.Maximum = newYAxisMax
                            If pChart.ChartAreas(0).AxisY2.Maximum <> 0 AndAlso origYAxisMax <> 0 Then
                                pChart.ChartAreas(0).AxisY2.Maximum = (newYAxisMax / origYAxisMax) * origY2AxisMax
                            End If
                        End If
                        ' Every annotation's vertical anchor is reset to one above the new Y
                        ' minimum, rounded to an integer.
                        For Each timeAnnotation In pChart.Annotations
                            timeAnnotation.AnchorY = CInt(pChart.ChartAreas(0).AxisY.Minimum + 1)
                        Next
                        ' Clearing lastAnnotationMove lets the next selector drop be handled even
                        ' at the same position.
                        lastAnnotationMove = ""
                    End If
                    lastAnnotationMove = ""
                End If


            Catch ex As Exception
                If debugLevel >= 1 Then
                    errorReporter("annotationchanged Error", "")
                    If debugLevel >= 3 Then
                        errorReporter("   ---- exception: " & ex.Message.ToString, "")
                    End If
                End If
                ' On error the move is recorded so that the same event is not handled again.
                lastAnnotationMove = testStr
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Toggles a series' highlight by legend row. listOfCurrentHighlightedSeries holds the
    ''' highlighted row indices and cell 2 holds the series name. A highlighted series is drawn with
    ''' border width 4 and bold legend text, instead of width 2 and regular text.
    ''' </summary>
    Private Sub genericHighlightHandler(indexModified As Integer)
        Dim this_row As DataGridViewRow = legendDataGridView.Rows(indexModified)
        If listOfCurrentHighlightedSeries.Contains(indexModified) Then
            listOfCurrentHighlightedSeries.Remove(indexModified)
            this_row.Selected = False

            pChart.Series(this_row.Cells(2).Value.ToString()).BorderWidth = 2
            With this_row
                ' Cell 0 keeps its own font family and size, while cell 1 takes the grid's default
                ' font.
                .Cells(0).Style.Font = New Font(.Cells(0).Style.Font, FontStyle.Regular)
                .Cells(1).Style.Font = New Font(legendDataGridView.DefaultCellStyle.Font, FontStyle.Regular)
            End With
        Else
            listOfCurrentHighlightedSeries.Add(indexModified)
            this_row.Selected = True
            pChart.Series(this_row.Cells(2).Value.ToString()).BorderWidth = 4
            With this_row
                .Cells(0).Style.Font = New Font(.Cells(0).Style.Font, FontStyle.Bold)
                .Cells(1).Style.Font = New Font(legendDataGridView.DefaultCellStyle.Font, FontStyle.Bold)
            End With
        End If
    End Sub
    Private Sub pChart_MouseClick(sender As Object, e As MouseEventArgs) Handles pChart.MouseClick
        ' A click on a plotted series finds its index among the first seriesList.Count chart
        ' series and toggles that legend row, so legend row i must correspond to pChart.Series(i).
        Dim result As HitTestResult = Me.pChart.HitTest(e.X, e.Y)
        If IsNothing(result.Series) = False Then
            For i As Integer = 0 To seriesList.Count - 1
                If result.Series.Name = pChart.Series(i).Name Then
                    genericHighlightHandler(i)
                End If

            Next
        End If
    End Sub
    Private Sub legendDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles legendDataGridView.CellClick
        ' Header clicks (RowIndex -1) and clicks while chartLock or selectorLock is set are
        ' ignored.
        If Not chartLock And Not selectorLock And e.RowIndex >= 0 Then
            genericHighlightHandler(e.RowIndex)
        End If
    End Sub

End Class
