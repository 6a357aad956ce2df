' Manages a list of chart timeframes in timeListDGV, where each row holds a start and end time
' plus numeric cells 2 to 5, with matching named marker annotations drawn on pChart. Adding a
' frame picks a default span after the previous frame according to the day view (separate days,
' overlay, ignore-date or plain), draws markers in every chart area and fills the row. Deleting
' copies later rows and markers up one place so row numbers and marker names stay aligned.
' resetTimes clears all markers and rows, seeds one row for the current day view and redraws; when
' the list is kept open, it rebuilds the list through the add handler. The dgvLock flag is raised
' around grid edits so the selection handler leaves multiTimesIndex alone, and acceptTimesButton
' rebuilds listOfDaysShown from the row dates before redrawing.
Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    '   this is used to set the number of points to be plotted on a chart before the interval value is used..
    '   if the full number os points are to be plotted, this can be set to 0

    Private Sub addMultiFrameButton_Click(sender As Object, e As EventArgs) Handles addMultiFrameButton.Click
        '   adds a new row to the multiTimeFrames list.


        Try
            ' rowVariance ends up as the plot index where the new frame starts, and largestDayGap
            ' is the span of samples after the previous frame; a tenth of that span usually
            ' becomes the new frame's length.
            Dim rowVariance As Integer = 0
            Dim thisRowStartIndex As Integer = 0
            ' samplesEndIndex starts as the sample count and acts as an exclusive upper bound;
            ' only the ignore-date branch narrows it to one day's end.
            Dim samplesEndIndex As Integer = plottedTimeList.Count
            Dim largestDayGap As Integer = samplesEndIndex
            Dim i4 As Integer = maxSeriesPoints

            '   add a row to the grid..
            If timeListDGV.Rows.Count > 0 Then
                ' A new row is only added once the last row has both its start and end times;
                ' otherwise the grid keeps its current rows.
                If Not IsNothing(timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value) And
                    Not IsNothing(timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value) Then
                    ' The new frame starts after the last one: at cell 3 when that is set,
                    ' otherwise at the position of the last row's end-time text in
                    ' plottedTimeList, which must match an entry exactly (IndexOf gives -1 on a
                    ' miss).
                    If IsNothing(timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(3).Value) Then
                        thisRowStartIndex = plottedTimeList.IndexOf(timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value.ToString)
                    Else
                        thisRowStartIndex = CInt(timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(3).Value)
                    End If
                    ' Example: with 400 plotted samples and a previous frame ending at index 50,
                    ' the gap is 350.
                    largestDayGap = samplesEndIndex - thisRowStartIndex
                    timeListDGV.Rows.Add()
                    timeListDGV.Rows(timeListDGV.Rows.Count - 1).Selected = True
                End If
            Else
                ' With no rows yet, the first row is seeded from the day view rather than from a
                ' previous frame, and its numeric cells 2 to 5 are zeroed below.
                timeListDGV.Rows.Add()
                timeListDGV.Rows(timeListDGV.Rows.Count - 1).Selected = True
                thisRowStartIndex = 0
                ' With one day shown, the row uses the clock part (second space-separated piece)
                ' of the sample start and end boxes, so those texts must contain a space. With two
                ' days it spans the whole day on the first day, and with any other count it spans
                ' the whole day on the second.
                If (ignoreDateChkB.Checked = True And multiTimesPanel.Visible = True) _
                    Or separateDaysToolStripMenuItem.Checked = True Then
                    With timeListDGV.Rows(0)
                        Select Case listOfDaysShown.Count
                            Case 1
                                selectedDayIndexForIgnoreDays = 0
                                .Cells(0).Value = samplesStartTime.Text.Split(" ")(1)
                                .Cells(1).Value = samplesEndTime.Text.Split(" ")(1)
                            Case 2
                                selectedDayIndexForIgnoreDays = 0
                                .Cells(0).Value = "00:00:00"
                                .Cells(1).Value = "23:59:00"
                            Case Else
                                selectedDayIndexForIgnoreDays = 1
                                .Cells(0).Value = "00:00:00"
                                .Cells(1).Value = "23:59:00"
                        End Select
                    End With
                ElseIf overlayDaysRB.Checked = True Then
                    selectedDayIndexForIgnoreDays = 0
                    timeListDGV.Rows(0).Cells(0).Value = samplesStartTime.Text.Split(" ")(1)
                    timeListDGV.Rows(0).Cells(1).Value = samplesEndTime.Text.Split(" ")(1)
                End If

                For i1 As Integer = 2 To 5
                    timeListDGV.Rows(0).Cells(i1).Value = 0
                Next
            End If

            ' The panel is resized for the new row count before the marker range is worked out.
            sizeAndPositionMultiTimes("grow")

            multiTimesIndex = timeListDGV.Rows.Count - 1
            multiTimesMode = True


            ' Each branch picks the day that bounds the new frame and a proposed start. The tests
            ' run in this order, so separate-days takes precedence over overlay, and both take
            ' precedence over ignore-date.
            If separateDaysToolStripMenuItem.Checked = True Then
                samplesEndIndex = plottedTimeList.Count
                thisDay = listOfDays(listOfDaysShown.Item(currentDayIndex))
                largestDayGap = thisDay.endPlotPosition - thisRowStartIndex

                ' Int truncates the tenth before CInt. A gap of 257 gives 25, so from a start
                ' index of 50 the proposal is 75.
                rowVariance = thisRowStartIndex + CInt(Int(largestDayGap / 10))
            ElseIf overlayDaysRB.Checked = True Then
                samplesEndIndex = plottedTimeList.Count
                thisDay = listOfDays(listOfDaysShown.Item(0))
                largestDayGap = plottedTimeList.Count - thisRowStartIndex

                ' rowVariance is still 0 here, so the proposal is just a tenth of the samples left
                ' after the previous frame.
                rowVariance += CInt(Int(largestDayGap / 10))
            ElseIf (ignoreDateChkB.Checked = True) And (numberOfSampleDays > 1) And
                (singleDayRB.Checked = False) Then
                ' With more than two days, the second shown day bounds the frame. With one or two
                ' days, the longer of the first two is used, and a tie keeps the first.
                If listOfDaysShown.Count > 2 Then
                    thisDay = listOfDays(listOfDaysShown.Item(1))
                    selectedDayIndexForIgnoreDays = 1
                Else
                    selectedDayIndexForIgnoreDays = 0
                    thisDay = listOfDays(listOfDaysShown.Item(0))
                    If listOfDaysShown.Count > 1 Then
                        nextday = listOfDays(listOfDaysShown.Item(1))
                    Else
                        nextday = thisDay
                    End If
                    If (thisDay.endPlotPosition - thisDay.startPlotPosition) < (nextday.endPlotPosition - nextday.startPlotPosition) Then
                        thisDay = nextday
                        selectedDayIndexForIgnoreDays = 1
                    End If
                End If
                ' samplesEndIndex is narrowed to this day's end so the frame stays inside the day,
                ' and the proposal is the day start plus a fifth of the gap.
                largestDayGap = thisDay.endPlotPosition - thisRowStartIndex
                samplesEndIndex = thisDay.endPlotPosition
                i4 = thisDay.endPlotPosition - thisDay.startPlotPosition

                rowVariance = thisDay.startPlotPosition + Int(largestDayGap / 5)

            Else
                ' The proposal here is a tenth of the gap counted from index 0, not from the
                ' previous frame; the Max steps below push it past the earlier frames.
                thisDay = listOfDays(listOfDaysShown.Item(0))
                selectedDayIndexForIgnoreDays = 0
                largestDayGap = thisDay.endPlotPosition - thisRowStartIndex
                rowVariance = Int(largestDayGap / 10)
            End If

            '   if the first row's end index is zero, use the first row's start index +4
            If CInt(timeListDGV.Rows(0).Cells(5).Value) = 0 Then
                rowVariance = Math.Max(rowVariance, CInt(timeListDGV.Rows(0).Cells(3).Value) + 4)
            Else
                rowVariance = Math.Max(rowVariance, CInt(timeListDGV.Rows(0).Cells(5).Value) + 4)
            End If

            ' In every branch, the start is kept at least 4 past the first row's end (or start)
            ' and 5 past the previous frame. Example: previous end 50, plain mode, day end 300
            ' gives a gap of 250 and a proposal of 25, which is raised to 55; 55 + 25 = 80 is
            ' below a count of 400, so the frame spans 55 to 80.
            rowVariance = Math.Max(thisRowStartIndex + 5, rowVariance)
            ' The first choice is a frame a tenth of the gap long. It needs a gap above 20 and an
            ' end inside both the day limit and the sample list. largestDayGap / 10 is a Double,
            ' so the end is rounded where an integer index is needed.
            If largestDayGap > 20 And
                rowVariance + (largestDayGap / 10) < samplesEndIndex And
                rowVariance + (largestDayGap / 10) < plottedTimeList.Count Then
                ' Markers of kind "New" are added once per chart area, using the new row's index.
                For i1 As Integer = 0 To pChart.ChartAreas.Count - 1
                    addTimeMarkers(rowVariance, rowVariance + largestDayGap / 10,
                                   multiTimesIndex, "New", timeListDGV.Rows.Count - 1, i1)
                Next

                timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value = plottedTimeList.Item(rowVariance)
                timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value = plottedTimeList.Item(rowVariance + largestDayGap / 10)
            ElseIf (largestDayGap > 10) And rowVariance + 10 < samplesEndIndex And rowVariance + 10 < plottedTimeList.Count Then
                For i1 As Integer = 0 To pChart.ChartAreas.Count - 1
                    addTimeMarkers(rowVariance, rowVariance + 10,
                                   multiTimesIndex, "New", timeListDGV.Rows.Count - 1, i1)
                Next

                timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value = plottedTimeList.Item(rowVariance)
                timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value = plottedTimeList.Item(rowVariance + 10)
            Else
                ' If neither length fits, the last row is taken off again and the user is asked to
                ' shorten the last frame.
                timeListDGV.Rows.Remove(timeListDGV.Rows(timeListDGV.Rows.Count - 1))
                displayTimeWarning("No room for additional timeframe - adjust last frame end time")
            End If

            ' With dates ignored, the cells keep only the clock part after the first space, so the
            ' rows read as times of day.
            If ignoreDateChkB.Checked = True Then
                If timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value.ToString.Contains(" ") Then
                    timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value = timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(0).Value.ToString.Split(" ")(1)
                End If
                If timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value.ToString.Contains(" ") Then
                    timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value = timeListDGV.Rows(timeListDGV.Rows.Count - 1).Cells(1).Value.ToString.Split(" ")(1)
                End If
            End If
            ' Lets the grid and chart repaint before the handler returns.
            Application.DoEvents()

        Catch ex As Exception
            ' Failures are reported instead of raised; higher debug levels add the row index and
            ' then the exception message.
            errorReporter("Error setting new timeframe", "")
            If debugLevel >= 2 Then
                errorReporter("Timeframe index " & (timeListDGV.Rows.Count - 1).ToString, "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   ---- exception: " & ex.Message.ToString, "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Example: a 23-pixel header and three 22-pixel rows give 23 + 66 + 4 = 93 pixels. Rows(0)
    ''' supplies the row height, so the grid needs at least one row when this runs.
    ''' </summary>
    Private Sub sizeAndPositionMultiTimes(Optional shrinkGrow As String = "grow")
        '   expand the existing timelist and controls panels to display each row
        '   if this is the first time this is opened, move it up so the final row is visible
        timeListDGV.Height = timeListDGV.ColumnHeadersHeight + (timeListDGV.Rows.Count * timeListDGV.Rows(0).Height) + 4
        mtControlsPanel.Top = timeListDGV.Top + timeListDGV.Height + 8
        multiTimesPanel.Height = mtControlsPanel.Top + mtControlsPanel.Height + 8

        ' On the first pass with bottomControlsPanel at 600 and a 200-pixel panel topped at 420,
        ' 420 + 200 + 8 = 628 overlaps, so the top moves to 600 - 200 - 8 = 392. When shrinking, a
        ' panel within 40 pixels is also settled to that spot.
        If initialTimeFrameListLocation = "" Then
            '   this is the first time through.
            '   move the list up to prevent it from covering the label timeframes...
            If multiTimesPanel.Top + multiTimesPanel.Height + 8 > bottomControlsPanel.Top Then
                multiTimesPanel.Top = bottomControlsPanel.Top - multiTimesPanel.Height - 8
            ElseIf shrinkGrow = "shrink" And multiTimesPanel.Top + multiTimesPanel.Height + 40 > bottomControlsPanel.Top Then
                multiTimesPanel.Top = bottomControlsPanel.Top - multiTimesPanel.Height - 8
            End If
        Else
            '   this is not the first time.  move the multitimes panel above the bottom controls
            multiTimesPanel.Top = bottomControlsPanel.Top - multiTimesPanel.Height - 8
        End If

    End Sub

    ''' <summary>
    ''' frameNumber is the row being deleted, and chartIdent is the marker-name suffix to act on.
    ''' Later rows are copied up over it rather than its own markers being removed, so row indexes
    ''' and marker numbers stay contiguous.
    ''' </summary>
    Private Sub deleteMultiFrame(frameNumber As Integer, chartIdent As String)
        '   remove a row from the timelist and the timeline markers

        Dim markerIdent As String = chartIdent

        '   remove a timeframe from the list, reorder the others up...
        If timeListDGV.Rows.Count > 1 Then
            ' Example: with rows 0 to 3 and frameNumber 1, rows 2 and 3 are copied into rows 1 and
            ' 2, and row 3 is removed afterwards.
            For i1 As Integer = frameNumber To timeListDGV.Rows.Count - 2
                '   move the end of this row to the start
                '   move the end of i1+1 to the end of i1
                ' Marker names follow "timeMarker_<row>_<kind>_<chartIdent>" (addTimeMarkers). A
                ' Start and End marker must exist for each row in this range.
                Dim thisSTM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & i1 & "_Start_" & markerIdent)
                Dim thisETM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & i1 & "_End_" & markerIdent)

                Dim nextSTM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & (i1 + 1) & "_Start_" & markerIdent)
                Dim nextETM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & (i1 + 1) & "_End_" & markerIdent)

                ' Marker objects keep their names; only their positions (and widths for block and
                ' label) are taken from the next row.
                thisSTM.X = nextSTM.X
                thisETM.X = nextETM.X
                ' The shaded block and the label move with the markers.
                For Each part In {"_Block_", "_Label_"}
                    Dim thisPart As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & i1 & part & markerIdent)
                    Dim nextPart As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & (i1 + 1) & part & markerIdent)
                    thisPart.X = nextPart.X
                    thisPart.Width = nextPart.Width
                Next

                ' All six cells are copied, including numeric cells 2 to 5, so the row fully takes
                ' over the next frame's values.
                timeListDGV.Rows(i1).Cells(0).Value = timeListDGV.Rows(i1 + 1).Cells(0).Value
                timeListDGV.Rows(i1).Cells(1).Value = timeListDGV.Rows(i1 + 1).Cells(1).Value
                timeListDGV.Rows(i1).Cells(2).Value = timeListDGV.Rows(i1 + 1).Cells(2).Value
                timeListDGV.Rows(i1).Cells(3).Value = timeListDGV.Rows(i1 + 1).Cells(3).Value
                timeListDGV.Rows(i1).Cells(4).Value = timeListDGV.Rows(i1 + 1).Cells(4).Value
                timeListDGV.Rows(i1).Cells(5).Value = timeListDGV.Rows(i1 + 1).Cells(5).Value

            Next

            ' After the shift, the last row duplicates the one above it, so that row and its four
            ' markers are what gets removed.
            Dim topNum As Integer = timeListDGV.Rows.Count - 1
            '   remove the annotations from the top
            Dim topSTM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & topNum & "_Start_" & markerIdent)
            Dim topETM As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & topNum & "_End_" & markerIdent)
            Dim topLabel As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & topNum & "_Label_" & markerIdent)
            Dim topBlock As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & topNum & "_Block_" & markerIdent)
            pChart.Annotations.Remove(topSTM)
            pChart.Annotations.Remove(topETM)
            pChart.Annotations.Remove(topLabel)
            pChart.Annotations.Remove(topBlock)

            timeListDGV.Rows.Remove(timeListDGV.Rows(topNum))
        ElseIf timeListDGV.Rows.Count = 1 Then
            '   going to zero rows - turn off the panels.
            multiTimesPanel.Visible = False

            ' Deleting the only frame resets zoom and times, which leaves one seeded row, then
            ' calls the timeframes button handler directly.
            resetZoomInfo()
            resetTimes(False)
            multiTimeFramesButton_Click(multiTimeFramesButton, System.EventArgs.Empty)
        End If

        ' This runs in every case; "shrink" lets the panel settle back against the bottom
        ' controls.
        sizeAndPositionMultiTimes("shrink")

    End Sub

    ''' <summary>
    ''' Only visibility and the button label change; the rows and chart markers stay in place.
    ''' </summary>
    Private Sub hideMultiButton_Click(sender As Object, e As EventArgs) Handles hideMultiButton.Click
        timeControlsPanel.Visible = True
        multiTimesPanel.Visible = False
        multiTimeFramesButton.Visible = True
        multiTimeFramesButton.Text = "Show List"
    End Sub
    Private Sub deleteMultiButton_Click(sender As Object, e As EventArgs)
        '   delete the last line from the multiFrame DGV
        '   this uses datagridview rather than a listView since the timeListDGV doesn't have
        '   a key for each entry.  Easier to convert this to a listview later as needed.

        '   if there is only one line in the DGV, don't delete it.  Re-set it as the 
        '   current chart start and end time.
        dgvLock = True
        ' A lone row is refilled from the first Control_Data row's Start and End, with cell 3 set
        ' to the last point index of series 0.
        If timeListDGV.Rows.Count() = 1 Then
            timeListDGV.Rows(0).Cells(0).Value = timeAsString(CDate(t4Dataset.Tables("Control_Data").Rows(0)("Start")))
            timeListDGV.Rows(0).Cells(1).Value = timeAsString(CDate(t4Dataset.Tables("Control_Data").Rows(0)("End")))
            timeListDGV.Rows(0).Cells(2).Value = 0
            timeListDGV.Rows(0).Cells(3).Value = pChart.Series(0).Points.Count - 1
        Else
            ' Otherwise the active frame's row is removed, and the index below is clamped to the
            ' new last row.
            timeListDGV.Rows.RemoveAt(multiTimesIndex)
        End If
        If multiTimesIndex > timeListDGV.Rows.Count - 1 Then
            multiTimesIndex = timeListDGV.Rows.Count - 1
        End If
        ' Adding a frame is allowed again after a delete.
        addMultiFrameButton.Enabled = True
        dgvLock = False
    End Sub

    ''' <summary>
    ''' Rebuilds the shown days from the date part (text before the first space) of each row's start
    ''' and end, adding each date only once. Every row needs both time cells filled, since ToString
    ''' is called on them.
    ''' </summary>
    Private Sub acceptTimesButton_Click(sender As Object, e As EventArgs) Handles acceptTimesButton.Click
        listOfDaysShown.Clear()
        For Each thisRow As DataGridViewRow In timeListDGV.Rows
            If thisRow.Cells(0).Value.ToString.Trim.Contains(" ") And Not listOfDaysShown.Contains(thisRow.Cells(0).Value.ToString.Split(" ")(0)) Then
                listOfDaysShown.Add(thisRow.Cells(0).Value.ToString.Split(" ")(0))
            End If
            If thisRow.Cells(1).Value.ToString.Trim.Contains(" ") And Not listOfDaysShown.Contains(thisRow.Cells(1).Value.ToString.Split(" ")(0)) Then
                listOfDaysShown.Add(thisRow.Cells(1).Value.ToString.Split(" ")(0))
            End If
        Next
        ' Rows holding only clock times add no dates, so the list is rebuilt by
        ' adjustListOfDaysShown instead.
        If listOfDaysShown.Count = 0 Then
            adjustListOfDaysShown()
        End If
        ' The list is closed for additions before the chart is redrawn.
        addMultiFrameButton.Enabled = False
        drawChart(0)

    End Sub

    ''' <summary>
    ''' maintainWindows keeps an open frame list by rebuilding it after the redraw; False closes the
    ''' list.
    ''' </summary>
    Private Sub resetTimes(Optional maintainWindows As Boolean = False)
        '   reset the time values for 
        dgvLock = True

        Try
            '   remove all annotations
            Dim thisAnnotationList As New List(Of DataVisualization.Charting.Annotation)
            ' Matching markers are gathered first and removed afterwards, so the annotation
            ' collection is not changed while it is being enumerated.
            For Each annotation As DataVisualization.Charting.Annotation In pChart.Annotations
                If annotation.Name Like "timeMarker*" Then thisAnnotationList.Add(annotation)
            Next
            For Each thisAnnotation As DataVisualization.Charting.Annotation In thisAnnotationList
                pChart.Annotations.Remove(thisAnnotation)
            Next

            '   remove all timeList rows
            timeListDGV.Rows.Clear()

            ' One row is seeded so the redraw below has a frame.
            timeListDGV.Rows.Add()

            ' The row is bound to a day when dates are ignored in an open, kept list, or in Single
            ' Day view; otherwise it spans the whole chart period.
            If (ignoreDateChkB.Checked = True And multiTimesPanel.Visible = True And
                maintainWindows = True) Or
                singleDayRB.Checked = True Then
                ' Counted over the days shown, which a drawn frame list can cut to one day.
                Select Case listOfDaysShown.Count
                    Case 1
                        selectedDayIndexForIgnoreDays = 0
                        thisDay = listOfDays(listOfDaysShown.Item(0))

                    Case 2
                        selectedDayIndexForIgnoreDays = 0
                        thisDay = listOfDays(listOfDaysShown.Item(0))
                        nextday = listOfDays(listOfDaysShown.Item(1))
                        ' The longer of the two days is used, and a tie keeps the first.
                        If (thisDay.endPlotPosition - thisDay.startPlotPosition) <
                            (nextday.endPlotPosition - nextday.startPlotPosition) Then
                            selectedDayIndexForIgnoreDays = 1
                            thisDay = nextday
                        End If

                    ' With three or more days, the second shown day is used.
                    Case Else
                        selectedDayIndexForIgnoreDays = 1
                        thisDay = listOfDays(listOfDaysShown.Item(1))
                End Select
                timeListDGV.Rows(0).Cells(0).Value = thisDay.startTime
                timeListDGV.Rows(0).Cells(1).Value = thisDay.endTime
                ' Single Day charts each of two days in this one window, so it runs from the
                ' earlier start to the later end of the two (days across midnight share no hours).
                If singleDayRB.Checked And listOfDaysShown.Count = 2 Then
                    timeListDGV.Rows(0).Cells(0).Value = If(nextday.startTime < listOfDays(listOfDaysShown.Item(0)).startTime, nextday.startTime, listOfDays(listOfDaysShown.Item(0)).startTime)
                    timeListDGV.Rows(0).Cells(1).Value = If(nextday.endTime > listOfDays(listOfDaysShown.Item(0)).endTime, nextday.endTime, listOfDays(listOfDaysShown.Item(0)).endTime)
                End If
            Else
                timeListDGV.Rows(0).Cells(0).Value = timeAsString(chartStartTime)
                timeListDGV.Rows(0).Cells(1).Value = timeAsString(chartEndTime)
            End If

            ' The zoom boxes go back to the full chart range.
            zoomStartTime.Text = timeAsString(chartStartTime)
            zoomEndTime.Text = timeAsString(chartEndTime)
            adjustZoomInfo()

            multiTimeFramesButton.Text = "Timeframes"   '   used to let the chart know what the code is looking for for multiframes
            multiTimesIndex = 0     '   this is the index of the multitimelist for the next period to be plotted.  

            fullPeriodChart = True                  '   no longer specifying a timeframe for plotting
            multiTimesMode = False
            chartZoomBoxVisible = False

            ' The chart is drawn once with the single reset row.
            drawChart(0)

            ' A kept list is emptied again, along with every annotation whose name starts with
            ' "time". The add handler then seeds row 0 for the current day view, because the grid
            ' is now empty.
            If multiTimesPanel.Visible = True And maintainWindows = True Then
                timeListDGV.Rows.Clear()
                thisAnnotationList.Clear()
                For Each annotation As DataVisualization.Charting.Annotation In pChart.Annotations
                    If annotation.Name Like "time*" Then thisAnnotationList.Add(annotation)
                Next
                For Each thisAnnotation As DataVisualization.Charting.Annotation In thisAnnotationList
                    pChart.Annotations.Remove(thisAnnotation)
                Next
                addMultiFrameButton.Enabled = True
                addMultiFrameButton_Click(addMultiFrameButton, System.EventArgs.Empty)

            Else
                ' Otherwise the list closes, the plain time controls return and the reset-zoom
                ' menu item is disabled.
                multiTimesPanel.Visible = False
                multiTimeFramesButton.Visible = True
                timeControlsPanel.Visible = True
                resetZoomToolStripMenuItem.Enabled = False

            End If

        Catch ex As Exception
            ' Errors are reported, with the row count at debug level 1 and every row's cells at
            ' level 2.
            errorReporter("Reset error", "")
            If debugLevel >= 1 Then
                errorReporter("   Timelist entry count:     " & timeListDGV.Rows.Count, "")
            End If
            If debugLevel >= 2 Then
                Dim timelistText As String
                For i1 = 0 To timeListDGV.Rows.Count - 1
                    timelistText = timeListDGV.Rows(i1).Cells(0).Value & "," & timeListDGV.Rows(i1).Cells(1).Value
                    For i2 = 2 To 5
                        If Not IsNothing(timeListDGV.Rows(i1).Cells(i2).Value) Then timelistText &= "," & timeListDGV.Rows(i1).Cells(i2).Value.ToString
                    Next
                    errorReporter("   Timelist entry " & i1 & " " & timelistText, "")
                Next
            End If
            If debugLevel >= 3 Then
                errorReporter("   ---- exception:   " & ex.Message.ToString, "")
            End If
        End Try
        ' This sits after the Try, so the lock is released even when the reset fails.
        dgvLock = False
    End Sub

    ''' <summary>
    ''' Closes the list, resets without keeping it, then passes the same event args to the
    ''' timeframes button handler.
    ''' </summary>
    Private Sub clearMultiButton_Click(sender As Object, e As EventArgs) Handles clearMultiButton.Click
        multiTimesPanel.Visible = False
        zoomStartTime.Text = timeAsString(chartStartTime)
        zoomEndTime.Text = timeAsString(chartEndTime)

        resetTimes(False)
        multiTimeFramesButton_Click(multiTimeFramesButton, e)
    End Sub

    ''' <summary>
    ''' Shared by three reset controls; zoom info is reset before the times.
    ''' </summary>
    Private Sub resetTimesButton_Click(sender As Object, e As EventArgs) Handles _
        resetTimesButton.Click, resetTimes2Button.Click, resetZoomToolStripMenuItem.Click
        '   remove the timeframes in the timeframe list
        '   need to deal with the annotations
        multiTimesPanel.Visible = False

        resetZoomInfo()
        resetTimes(False)
        dgvLock = False
    End Sub

    ''' <summary>
    ''' Ignored while dgvLock is set. With rows but no selection, the index falls back to 0; an
    ''' empty grid leaves it unchanged.
    ''' </summary>
    Private Sub timeListDGV_SelectionChanged(sender As Object, e As EventArgs) Handles timeListDGV.SelectionChanged
        If dgvLock = False Then
            If timeListDGV.Rows.Count > 0 Then
                If timeListDGV.SelectedRows.Count > 0 Then
                    multiTimesIndex = timeListDGV.SelectedRows(0).Index
                Else
                    multiTimesIndex = 0
                End If
            End If
        End If
    End Sub

    Private Sub ignoreDateChkB_CheckedChanged(sender As Object, e As EventArgs) _
        Handles ignoreDateChkB.CheckedChanged
        ' While selectorLock is set, a further change arriving during the reset does nothing, so
        ' the reset is not started again from within itself.
        If selectorLock = False Then
            selectorLock = True

            '   read the day view (single, overlay, separate) and apply the current rules
            resetTimes(True)

            selectorLock = False
        End If
    End Sub

End Class
