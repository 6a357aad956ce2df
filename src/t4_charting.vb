' Handles the chart form's mouse, splitter, radio-button, trackbar and timer events that set the
' displayed time window and follow background loading. A left-button drag on the chart works in
' three steps that must come in order: MouseDown puts one rectangle annotation on each chart area
' and saves the current zoom labels and row 0 of the time grid. MouseMove widens the rectangles
' and rewrites those labels and cells. MouseUp either redraws the chart for the new range or puts
' the saved values back. The flags chartZoomBoxVisible and selectorLock tie these handlers to the
' splitter, checkbox and load-completion code. Binary files are read in parallel on a background
' worker while a timer moves the progress bar, and shadow processing is tracked by another timer.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports System.IO.Compression
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO.IsolatedStorage
Imports VB = Microsoft.VisualBasic


Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A right click only opens the context menu at the screen cursor. Any other button starts a
    ''' time selection, but only in single-frame mode with drag-and-drop selection on and no Y-axis
    ''' drag under way.
    ''' </summary>
    Private Sub pchart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pChart.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            chartContextMenuStrip.Show(MousePosition)
            Exit Sub
        End If

        If multiTimesMode = False And timeSelectionDragAndDrop = True Then
            If yAxisInMotion = True Then
                Exit Sub
            End If
            Try
                Dim selectedPoint As DataVisualization.Charting.HitTestResult

                ' A press on either Y selector line is ignored here, so dragging a Y limit never
                ' starts a time selection.
                selectedPoint = pChart.HitTest(e.X, e.Y)
                If IsNothing(selectedPoint) Then
                    Exit Sub
                End If
                If selectedPoint.Object.ToString = "HorizontalLineAnnotation-maxYSelector" Or selectedPoint.Object.ToString = "HorizontalLineAnnotation-minYSelector" Then
                    Exit Sub
                End If
                ' The value is in X-axis units. It is clamped to the axis maximum, so a press past
                ' the right end of the plot starts at the last point.
                Dim currentMouseX = Math.Min(pChart.ChartAreas(0).AxisX.PixelPositionToValue(e.X), pChart.ChartAreas(0).AxisX.Maximum)
                chartMouseDownPosition = currentMouseX
                ' Saved before the labels are overwritten below. MouseUp restores these four
                ' values when it rejects the drag.
                zoomTimesAtPress = {zoomStartTime.Text, zoomEndTime.Text, timeListDGV.Rows.Item(0).Cells(0).Value, timeListDGV.Rows.Item(0).Cells(1).Value}

                'remove any existing areas
                For Each item In chartZoomRectangles
                    ' Annotations and chartZoomRectangles must stay in step, because MouseMove and
                    ' MouseUp only reach the rectangles through the list.
                    pChart.Annotations.Remove(item)
                Next
                chartZoomRectangles.Clear()

                For Each area In pChart.ChartAreas
                    ' Each rectangle is bound to its own area's axes and clipped to that area, so
                    ' one drag marks the same X span in every area. It starts with zero width, and
                    ' MouseMove widens it.
                    Dim newCursor As New RectangleAnnotation
                    Dim areaHeight As Double = area.AxisY.Maximum - area.AxisY.Minimum
                    With newCursor
                        .AxisX = area.AxisX
                        .AxisY = area.AxisY
                        .X = currentMouseX
                        .ClipToChartArea = area.Name
                        .LineWidth = 3
                        .IsSizeAlwaysRelative = False
                        .Visible = True
                        .Width = 0
                        .BackColor = Color.FromArgb(32, Color.Gray)
                        .LineColor = Color.Red
                        ' Tall areas get a fixed-height box. For a range of 300,000,000, Y is set
                        ' to 5,000,000 above the axis minimum and Height to 290,000,000.
                        If areaHeight > 290000000.0 Then
                            .Y = area.AxisY.Minimum + (area.AxisY.Maximum - area.AxisY.Minimum - 290000000.0) / 2
                            .Height = 290000000.0
                        Else
                            .Y = area.AxisY.Minimum
                            .Height = areaHeight
                        End If

                        .Name = "chartZoomRectangle_" & area.Name
                    End With
                    pChart.Annotations.Add(newCursor)
                    chartZoomRectangles.Add(newCursor)
                    ' This is set inside the loop, so with no chart areas it stays unset, while
                    ' chartZoomBoxVisible below is still set.
                    timeZoomInProgress = True
                Next
                chartZoomBoxVisible = True
                ' Both labels take the same value until the drag moves on.
                zoomStartTime.Text = setStandardZoomTimeValues("Start", currentMouseX)
                zoomEndTime.Text = setStandardZoomTimeValues("End", currentMouseX)
            Catch ex As Exception
                ' Errors are reported only when debugLevel is 1 or more. Any rectangles or values
                ' set before the failure stay in place.
                If debugLevel >= 1 Then errorReporter("Selection error - mousedown.  Error message: " & ex.Message.ToString, "")
            End Try
        End If
    End Sub

    Private Sub pchart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pChart.MouseMove
        ' Recorded on every move, before any button or mode check.
        currentAbsoluteMousePosition = e.Location

        ' Only left-button moves after a MouseDown that set chartZoomBoxVisible change the
        ' selection.
        If e.Button = MouseButtons.Left And chartZoomBoxVisible = True And multiTimesMode = False And timeSelectionDragAndDrop = True Then
            If yAxisInMotion = True Then
                Exit Sub
            End If
            ' Row 0 is the single time frame, which the movement label below reads.
            multiTimesIndex = 0
            If e.X >= 0 Then
                Try

                    Dim newMousePosition As Double
                    ' If the pixel maps to an infinite value, the press position is used instead.
                    ' The rectangles then collapse to zero width rather than holding infinity.
                    newMousePosition = If(Not Double.IsInfinity(pChart.ChartAreas(0).AxisX.PixelPositionToValue(e.X)), pChart.ChartAreas(0).AxisX.PixelPositionToValue(e.X), chartMouseDownPosition)

                    ' Min and max keep the start before the end for leftward drags. For example, a
                    ' press at 40 and a move to 25 give minX 25 and maxX 40, while Width becomes
                    ' -15.
                    Dim minX As Double = Math.Min(chartMouseDownPosition, newMousePosition)
                    Dim maxX As Double = Math.Max(chartMouseDownPosition, newMousePosition)
                    ' CInt rounds to the nearest whole value. The label changes only when the
                    ' rounded value lies strictly between 0 and plottedTimeList.Count - 1. With
                    ' 100 plotted times, that means 1 to 98; at either end the previous label
                    ' stays.
                    If CInt(minX) > 0 And CInt(minX) < plottedTimeList.Count - 1 Then
                        zoomStartTime.Text = setStandardZoomTimeValues("Start", minX)
                        timeListDGV.Rows.Item(0).Cells(0).Value = zoomStartTime.Text
                    End If
                    If CInt(maxX) > 0 And CInt(maxX) < plottedTimeList.Count - 1 Then
                        zoomEndTime.Text = setStandardZoomTimeValues("End", maxX)
                        timeListDGV.Rows.Item(0).Cells(1).Value = zoomEndTime.Text
                    End If

                    For Each ir In chartZoomRectangles
                        ' Width is signed and is the same for every area.
                        ir.Width = newMousePosition - chartMouseDownPosition
                    Next

                    adjustZoomInfo()

                    movementLabel.Visible = True
                    ' The label reads the grid cells, so when a range check above failed it shows
                    ' the earlier value for that end.
                    movementLabel.Text = "Start: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(0).Value.ToString
                    movementLabel.Text &= " - End: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(1).Value.ToString
                Catch ex As Exception
                    If debugLevel >= 1 Then errorReporter("Move selection error " & ex.Message.ToString, "")
                End Try
            End If
        End If
    End Sub

    Private Sub pChart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pChart.MouseUp
        Try
            ' Runs for every button and mode. The label is hidden and timeZoomInProgress is
            ' cleared even when no selection was made.
            movementLabel.Visible = False
            timeZoomInProgress = False
            If chartZoomRectangles.Count > 0 Then
                ' Width is in X-axis units because the rectangles are not relative-sized. A drag
                ' of 5 units or less counts as a click and is discarded. A leftward drag leaves
                ' Width negative, so it is discarded too, as is a drag spanning less time than
                ' the Minimum Time Window Size.
                If chartZoomBoxVisible = True And multiTimesMode = False And timeSelectionDragAndDrop = True And chartZoomRectangles(0).Width > 5 And DateDiff(DateInterval.Second, CDate(zoomStartTime.Text), CDate(zoomEndTime.Text)) >= minimumGraphTimeRange Then
                    ' The rectangles are removed and chartZoomBoxVisible is cleared before the
                    ' redraw, so the splitter handlers respond again. drawChart(0) then runs with
                    ' the labels as the drag left them.
                    resetZoomToolStripMenuItem.Enabled = True
                    For Each item In chartZoomRectangles
                        pChart.Annotations.Remove(item)
                    Next
                    chartZoomRectangles.Clear()
                    chartZoomBoxVisible = False
                    drawChart(0)
                Else
                    ' On a rejected drag the rectangles are removed the same way, but the chart is
                    ' not redrawn.
                    For Each ir In chartZoomRectangles
                        pChart.Annotations.Remove(ir)
                    Next
                    chartZoomRectangles.Clear()
                    chartZoomBoxVisible = False
                    ' The chart keeps its range, so the zoom labels and row 0 go back to it.
                    zoomStartTime.Text = zoomTimesAtPress(0)
                    zoomEndTime.Text = zoomTimesAtPress(1)
                    timeListDGV.Rows.Item(0).Cells(0).Value = zoomTimesAtPress(2)
                    timeListDGV.Rows.Item(0).Cells(1).Value = zoomTimesAtPress(3)
                    adjustZoomInfo()
                End If
            End If
        Catch ex As Exception
            ' A failure here, for example label text CDate cannot parse, skips the cleanup. The
            ' rectangles and chartZoomBoxVisible then stay until the next MouseDown removes them.
            If debugLevel >= 1 Then errorReporter("Mouseup error " & ex.Message.ToString, "")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the left splitter's pixel position to a start time. For example, a 3600-second range
    ''' over a 600-pixel panel is 6 seconds per pixel, so SplitX 150 gives t1 plus 900 seconds.
    ''' </summary>
    Private Sub zoomControlSplitContainer_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles zoomControlSplitContainer.SplitterMoving
        'if the zoombox is visible, the start and end times go with the box.
        'if it isn't, they update on the "mouse-up".
        If chartZoomBoxVisible = True Then
            Exit Sub
        End If

        Dim t1 As Date = chartStartTime
        Dim t2 As Date = chartEndTime
        ' In overlay, single-day or separate-days view, both ends go through
        ' getTimeOfDayFromDateTime, and the date token of the result is dropped below.
        If overlayDaysRB.Checked = True Or singleDayRB.Checked = True Or separateDaysToolStripMenuItem.Checked = True Then
            t1 = getTimeOfDayFromDateTime(chartStartTime)
            t2 = getTimeOfDayFromDateTime(chartEndTime)
        End If

        Dim totalSeconds As Long = DateDiff(DateInterval.Second, t1, t2)
        ' A zero-length range leaves the labels unchanged.
        If totalSeconds = 0 Then
            Exit Sub
        End If

        Dim secondsPerPixel As Double = totalSeconds / zoomControlPanel.Width


        Dim newTime As String = timeAsString(t1.AddSeconds(e.SplitX * secondsPerPixel))

        If overlayDaysRB.Checked = True Or singleDayRB.Checked = True Or separateDaysToolStripMenuItem.Checked = True Then
            ' The time string is split on spaces. In the time-of-day views the second token is
            ' kept only when there are exactly two.
            If newTime.Split(" "c).Length = 2 Then newTime = newTime.Split(" "c)(1)
        Else
            newTime = newTime
            ' In the other views the first token, the date, is looked up in listOfDaysInOrder to
            ' set currentDayIndex. The loop runs to listOfDays.Count while reading
            ' listOfDaysInOrder, so the two lists need the same length.
            If newTime.Contains(" ") Then
                Dim tArray() = newTime.Split(" ")
                For i As Integer = 0 To listOfDays.Count - 1
                    If listOfDaysInOrder(i) = tArray(0) Then
                        currentDayIndex = i
                        Exit For
                    End If
                Next
            End If
        End If
        ' Only the start label and the row 0 start cell change here. The end cell keeps its value.
        zoomStartTime.Text = newTime
        timeListDGV.Rows.Item(0).Cells(0).Value = zoomStartTime.Text

        movementLabel.Visible = True
        movementLabel.Text = "Start: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(0).Value.ToString
        movementLabel.Text &= " - End: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(1).Value.ToString
    End Sub

    ''' <summary>
    ''' SplitX of the right container is measured from that container's own left edge, so the left
    ''' panel's width is added. For example, with a 200-pixel Panel1, SplitX 300 and 6 seconds per
    ''' pixel, the end is t1 plus 3000 seconds.
    ''' </summary>
    Private Sub zoomControlSplitContainerRight_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles zoomControlSplitContainerRight.SplitterMoving
        'if the zoombox is visible, the start and end times go with the box.
        'if it isn't, they update on the "mouse-up".
        If chartZoomBoxVisible = True Then
            Exit Sub
        End If

        Dim t1 As Date = chartStartTime
        Dim t2 As Date = chartEndTime
        If overlayDaysRB.Checked = True Or singleDayRB.Checked = True Or separateDaysToolStripMenuItem.Checked = True Then
            t1 = getTimeOfDayFromDateTime(chartStartTime)
            t2 = getTimeOfDayFromDateTime(chartEndTime)
        End If

        Dim totalSeconds As Long = DateDiff(DateInterval.Second, t1, t2)
        If totalSeconds = 0 Then
            Exit Sub
        End If

        Dim secondsPerPixel As Double = totalSeconds / zoomControlPanel.Width

        Dim newTime As String = timeAsString(t1.AddSeconds((zoomControlSplitContainer.Panel1.Width + e.SplitX) * secondsPerPixel))

        If overlayDaysRB.Checked = True Or singleDayRB.Checked = True Or separateDaysToolStripMenuItem.Checked = True Then
            If newTime.Split(" "c).Length = 2 Then newTime = newTime.Split(" "c)(1)
        Else
            newTime = newTime
            If newTime.Contains(" ") Then
                Dim tArray() = newTime.Split(" ")
                For i As Integer = 0 To listOfDays.Count - 1
                    If listOfDaysInOrder(i) = tArray(0) Then
                        currentDayIndex = i
                        Exit For
                    End If
                Next
            End If
        End If

        ' Only the end label and the row 0 end cell change here.
        zoomEndTime.Text = newTime
        timeListDGV.Rows.Item(0).Cells(1).Value = zoomEndTime.Text
        movementLabel.Visible = True
        movementLabel.Text = "Start: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(0).Value.ToString
        movementLabel.Text &= " - End: " & timeListDGV.Rows.Item(multiTimesIndex).Cells(1).Value.ToString
    End Sub

    ''' <summary>
    ''' The redraw waits for the drag to finish. It is skipped while a zoom box is shown, matching
    ''' the guard in the moving handler.
    ''' </summary>
    Private Sub zoomControlSplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles zoomControlSplitContainer.SplitterMoved
        movementLabel.Visible = False
        If chartZoomBoxVisible = False Then
            drawChart(0)
            adjustZoomInfo()
        End If
    End Sub

    Private Sub zoomControlSplitContainerRight_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles zoomControlSplitContainerRight.SplitterMoved
        movementLabel.Visible = False
        If chartZoomBoxVisible = False Then
            drawChart(0)
            adjustZoomInfo()
        End If
    End Sub

    ''' <summary>
    ''' Both checkboxes share yAxisLockChkB_CheckedChanged. Detaching it keeps the uncheck from
    ''' running it. Reattaching only after drawChart(0) keeps the redraw to this one call.
    ''' </summary>
    Private Sub yAxisResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yAxisResetButton.Click
        'reset the y-axis to default
        RemoveHandler crossChartYAxisLockChkB.CheckedChanged, AddressOf yAxisLockChkB_CheckedChanged
        RemoveHandler yAxisLockChkB.CheckedChanged, AddressOf yAxisLockChkB_CheckedChanged
        yAxisLockChkB.Checked = False
        drawChart(0)
        AddHandler crossChartYAxisLockChkB.CheckedChanged, AddressOf yAxisLockChkB_CheckedChanged
        AddHandler yAxisLockChkB.CheckedChanged, AddressOf yAxisLockChkB_CheckedChanged
    End Sub


    ''' <summary>
    ''' systemMaxMemory takes the new state even when the redraw is skipped.
    ''' </summary>
    Private Sub systemMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles systemMaxChkB.CheckedChanged
        'sets the default y-axis to the global maximum
        systemMaxMemory = systemMaxChkB.Checked

        'note:  don't redraw the chart until the last routine has completed.
        If selectorLock = True Then
            Exit Sub
        Else
            drawChart(0)
        End If
    End Sub

    ''' <summary>
    ''' Three radio buttons share this handler. CheckedChanged fires on the button being cleared as
    ''' well as the one being set, so one click can run it twice.
    ''' </summary>
    Private Sub daysRadioButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles singleDayRB.CheckedChanged, allDaysRB.CheckedChanged, overlayDaysRB.CheckedChanged
        'handles displaying timeform for single day (next/prev buttons) or operating on all days.

        If timeListDGV.Columns.Count = 0 Then
            Exit Sub
        End If

        prevDayLab.Visible = False
        nextDayLab.Visible = False

        ' Single-day view with only one sample day takes the multi-day branch instead.
        If overlayDaysRB.Checked = True Or (singleDayRB.Checked = True And numberOfSampleDays > 1) Then
            'single day selected.  Make prev/next buttons visible.
            checkgranularity(False)
            If singleDayRB.Checked = True Then
                prevDayLab.Visible = True
                nextDayLab.Visible = True
                separateDaysToolStripMenuItem.Checked = False
            End If
            resetTimesIfNeeded("single")
            oldDayView = "single"
        Else
            'handle the clock-time from zoomcontroltimes if they aren't present
            Dim zoomStartArray() As String = zoomStartTime.Text.Split({" "c})
            ' A time-only label gets the first token of samplesStartTime as its date. For example,
            ' "10:30:00" becomes that date, a space, then "10:30:00". The grid cell takes the same
            ' value.
            If zoomStartArray.Count = 1 Then
                zoomStartTime.Text = samplesStartTime.Text.Split({" "c})(0) & " " & zoomStartTime.Text
                timeListDGV.Rows.Item(0).Cells(0).Value = zoomStartTime.Text
            End If
            zoomStartArray = Nothing

            Dim zoomEndArray() As String = zoomEndTime.Text.Split({" "c})
            If zoomEndArray.Count = 1 Then
                zoomEndTime.Text = samplesStartTime.Text.Split({" "c})(0) & " " & zoomEndTime.Text
                timeListDGV.Rows.Item(0).Cells(1).Value = zoomEndTime.Text
            End If
            zoomEndArray = Nothing

            separateDaysToolStripMenuItem.Enabled = True

            resetTimesIfNeeded("multi")
            oldDayView = "multi"
            checkgranularity(True)
        End If
        drawChart(0)
    End Sub

    ''' <summary>
    ''' Day paging is allowed only when the zoom panel is hidden or the start label has no date.
    ''' currentDayIndex stays within 0 to numberOfSampleDays - 1, and the button at each end is
    ''' disabled.
    ''' </summary>
    Private Sub prevNextDayLab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextDayLab.Click, prevDayLab.Click
        Dim nameX As Label
        nameX = sender
        If zoomPanel.Visible = False Or zoomStartTime.Text.Split({" "c}).Length = 1 Then
            If (nameX.Name = "prevDayLab") Then
                If currentDayIndex > 0 Then currentDayIndex -= 1
            Else
                If currentDayIndex < numberOfSampleDays - 1 Then currentDayIndex += 1
            End If

            If currentDayIndex = 0 Then
                prevDayLab.Enabled = False
            Else
                prevDayLab.Enabled = True
            End If
            If currentDayIndex = numberOfSampleDays - 1 Then
                nextDayLab.Enabled = False
            Else
                nextDayLab.Enabled = True
            End If
            drawChart(0)
        Else
            MsgBox("Cancel zoom before changing days.")
        End If
    End Sub

    ''' <summary>
    ''' These three trackbar handlers write their value into every area's Area3DStyle. None of them
    ''' calls drawChart.
    ''' </summary>
    Private Sub perspectiveTrB_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles perspectiveTrB.Scroll
        For i = 0 To pChart.ChartAreas.Count - 1
            pChart.ChartAreas(i).Area3DStyle.Perspective = perspectiveTrB.Value
        Next
    End Sub

    Private Sub inclinationTrB_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles inclinationTrB.Scroll
        For i = 0 To pChart.ChartAreas.Count - 1
            pChart.ChartAreas(i).Area3DStyle.Inclination = inclinationTrB.Value
        Next
    End Sub

    Private Sub rotationTrB_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles rotationTrB.Scroll
        For i = 0 To pChart.ChartAreas.Count - 1
            pChart.ChartAreas(i).Area3DStyle.Rotation = rotationTrB.Value
        Next
    End Sub

    ''' <summary>
    ''' The ShadowProcessing dialog is shown modally on the worker thread. The worker returns "Done"
    ''' only after the dialog closes, and the completed handler does nothing.
    ''' </summary>
    Sub shadowBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles shadowBackgroundWorker.DoWork
        ShadowProcessing.ShowDialog()
        e.Result = "Done"
    End Sub

    Private Sub shadowBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles shadowBackgroundWorker.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Runs on each timer tick. While shadowProcessingInProgress is True it updates the progress
    ''' bars and labels. Once it turns False the timer stops, the shadow selectors are rebuilt and
    ''' the chart is redrawn.
    ''' </summary>
    Private Sub progressTimer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles parallelProcessingTimer.Tick
        If shadowProcessingInProgress = False Then
            parallelProcessingProgressLab.Visible = False
            parallelProcessingTimer.Stop()
            'update the fields for the listbox
            rebuildShadowDataSelectors("shadow_sets", 0)
            Dim onelistbox() As ListBox = {shadowSetListBox, shadowSetListBox2}
            ' shadow_set_members is rebuilt for each selected class named "SHADOW SETS", compared
            ' without case, passing its position in the selection.
            For i As Integer = 0 To classesListBox.SelectedItems.Count - 1
                If classesListBox.SelectedItems(i).ToString.ToUpper = "SHADOW SETS" Then
                    rebuildShadowDataSelectors("shadow_set_members", i)
                End If
            Next
            parallelProcessingProgressLab.Text = ""
            parallelProcessingProgressBar.Visible = False
            parallelProgressBar2.Visible = False


            'redraw the chart
            If multiTimesPanel.Visible = True And addMultiFrameButton.Enabled = True Then
                resetTimes(False)
                drawChart(0)
                multiTimeFramesButton_Click(multiTimeFramesButton, EventArgs.Empty)
            ElseIf multiTimesPanel.Visible = True And chartZoomBoxVisible = True Then
                drawChart(0)
            Else
                resetTimes(False)
                drawChart(0)
            End If
            MsgBox("Shadow processing complete")
        Else
            ' The progress display waits until the dataset has a Control_Data table.
            If t4Dataset.Tables.Contains("Control_Data") = False Then
                Exit Sub
            End If

            Dim priorCounts As Integer = 0
            ' The expected total is the larger of the two shadow list counts times the nodes times
            ' the days. For example, 4 and 6 with 10 nodes and 3 days give 180.
            Dim maxPossible As Integer = Math.Max(shadowSetListA.Count, shadowFieldListB.Count) * nodeList.Count * numberOfSampleDays
            parallelProgressBar2.Visible = True
            parallelProgressBar2.ForeColor = Color.Yellow
            parallelProgressBar2.Maximum = 60


            For Each item In shadowProgressData.Keys
                priorCounts += shadowProgressData.Item(item)
            Next

            'for sanity's sake
            If maxPossible > 0 Then
                ' The "0.00%" format multiplies by 100, so 90 of 180 shows "50.00%". From 99.5%
                ' upward the text stays fixed at 99.5%.
                If (priorCounts / maxPossible) * 100 < 99.5 Then
                    parallelProcessingProgressLab.Text = "Shadow processing progress " & CDbl(priorCounts / maxPossible).ToString("0.00%")
                Else
                    parallelProcessingProgressLab.Text = "Shadow processing progress 99.5%"
                End If
                parallelProcessingProgressBar.Maximum = maxPossible
            End If
            ' The value is set only while below Maximum. When maxPossible is 0, Maximum keeps its
            ' earlier value.
            If priorCounts < parallelProcessingProgressBar.Maximum Then parallelProcessingProgressBar.Value = priorCounts
            parallelProgressBar2.Value = spinnerCount

            ' The yellow spinner bar cycles through 0 to 59, against its Maximum of 60.
            spinnerCount += 1
            If spinnerCount = 60 Then spinnerCount = 0

            ' shadowProcessingStartTime is parsed from text on each tick, and elapsed minutes are
            ' truncated by Int.
            shadElapsedTimeLab.Text = Int((Now.Subtract(Date.Parse(shadowProcessingStartTime))).TotalMinutes).ToString
            numShadsProcessedLab.Text = priorCounts.ToString
        End If
    End Sub

    ''' <summary>
    ''' Each path in t4BinaryFileList is passed to readSingleBinary in parallel. Parallel.ForEach
    ''' collects failures into an AggregateException, which is reported, and Result is then left
    ''' unset.
    ''' </summary>
    Public Sub binaryBackgroundBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles binaryBackgroundBackgroundWorker.DoWork
        Try
            Parallel.ForEach(Of String)(t4BinaryFileList, AddressOf readSingleBinary)
            e.Result = "Done"
        Catch ex As Exception
            errorReporter("Runworker error " & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Called from RunWorkerCompleted, which BackgroundWorker raises on the form's thread, so the
    ''' controls can be changed here.
    ''' </summary>
    Public Sub binaryCompletionProcessing()
        binaryProcessingTimer.Stop()
        Try
            Me.Enabled = True


            If binaryReadCompletion() Then
                'continues processing in common code
                buildAvailableItemsLists()

                ' For tables whose name contains "fcm", the field key is the last space-separated
                ' token of each column name with "$1$" and "$" removed. For example, "x [SHADOWA]
                ' cpu$1$" gives "cpu".
                For Each tTable As DataTable In t4Dataset.Tables
                    If tTable.TableName.Contains("fcm") = True Then
                        For Each cRow As DataColumn In tTable.Columns
                            Dim cName As String = cRow.ColumnName
                            Dim cArray() = cName.Split(" ")

                            Dim cField As String = cArray(cArray.Length - 1).Replace("$1$", "").Replace("$", "")

                            ' Matching column names are appended comma-separated to
                            ' shadowFieldListA. fieldNameHash collects, also comma-separated,
                            ' every table that holds a column of that name.
                            If cRow.ColumnName.Contains("[SHADOWA") AndAlso (shadowFieldListA.ContainsKey(cField) = True Or shadowFieldListA.ContainsKey(cField.Replace("$", "")) = True) Then
                                shadowFieldListA(cField) = shadowFieldListA(cField).ToString & "," & cRow.ColumnName
                                If fieldNameHash.ContainsKey(cName) Then
                                    fieldNameHash(cName) = fieldNameHash(cName).ToString & "," & tTable.TableName
                                Else
                                    fieldNameHash.Add(cName, tTable.TableName)
                                End If
                            End If
                            ' Either test opens this block, but only columns whose key is already
                            ' in shadowFieldListB are recorded.
                            If cRow.ColumnName.Contains("[SHADOWB") Or shadowFieldListB.ContainsKey(cField.Replace("$", "")) = True Then
                                If shadowFieldListB.ContainsKey(cField) Then
                                    shadowFieldListB(cField) = shadowFieldListB(cField).ToString & "," & cRow.ColumnName
                                    If fieldNameHash.ContainsKey(cName) Then
                                        fieldNameHash(cName) = fieldNameHash(cName).ToString & "," & tTable.TableName
                                    Else
                                        fieldNameHash.Add(cName, tTable.TableName)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

                ' selectorLock is held around buildControls, so handlers that check it, such as
                ' systemMax_CheckedChanged, skip their redraw. Class selection is then run once
                ' directly.
                checkgranularity(True)
                selectorLock = True
                dataSourceLabel.Text = sourceDataDescription
                buildControls()
                selectorLock = False
                classesListBox_SelectedIndexChanged(classesListBox, EventArgs.Empty)

                ' Clear runs with selectorLock set, and selecting initialField runs with it
                ' cleared.
                selectorLock = True
                If fieldsListBox.Items.Contains(initialField) Then
                    fieldsListBox.SelectedItems.Clear()
                    selectorLock = False
                    fieldsListBox.SelectedItem = initialField
                End If
                selectorLock = False

                ' With several days, the view starts on day 0 with previous disabled and next
                ' enabled.
                If numberOfSampleDays > 1 Then
                    currentDayIndex = 0

                    If currentDayIndex = 0 Then
                        prevDayLab.Enabled = False
                    End If
                    nextDayLab.Enabled = True
                    daysControlPanel.Visible = True
                    selectedDayIndexForIgnoreDays = currentDayIndex
                Else
                    daysControlPanel.Visible = False
                    selectedDayIndexForIgnoreDays = 0
                End If
            Else
                ' A file that holds no T4 tables loads nothing, as a failed CSV load.
                pChart.Titles(0).Text = "Nothing Loaded"
            End If
        Catch ex As Exception
            errorReporter("Binary completion processing (common) error", "")
            loadingSavingLab.Text = ""
            loadingSavingLab.Visible = False
            If debugLevel >= 1 Then errorReporter("   ---- exception: " & ex.Message.ToString, "")
        End Try
        ' Runs after success, an empty load or an exception alike, so the form is always
        ' re-enabled.
        enableDisableDataTools(True)
        Me.Enabled = True
        parallelProcessingProgressBar.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub binaryBackgroundBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles binaryBackgroundBackgroundWorker.RunWorkerCompleted
        binaryCompletionProcessing()
    End Sub

    ''' <summary>
    ''' Maximum is the file count plus 10, and the value is the table count plus 10 while it stays
    ''' below Maximum - 1. With 20 files (Maximum 30), 15 tables show 25, and 19 tables give 29,
    ''' which is not below 29, so the bar stays where it was.
    ''' </summary>
    Private Sub binaryProcessingTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles binaryProcessingTimer.Tick
        Dim tableCount As Integer = t4Dataset.Tables.Count
        parallelProcessingProgressBar.Maximum = t4BinaryFileList.Count + 10
        If tableCount + 10 < parallelProcessingProgressBar.Maximum - 1 Then parallelProcessingProgressBar.Value = tableCount + 10
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Stores the press point, relative to the pressed control, in mouseLocation for each of the
    ''' listed panels and title labels.
    ''' </summary>
    Private Sub moveablePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles multiTimesPanel.MouseDown, yaxisControlsPanel.MouseDown, yAxisPanelLab.MouseDown, chart3DControlsPanel.MouseDown, timeFramesTitleLab.MouseDown, chart3DControlsTitle.MouseDown, legendPanel.MouseDown, legendTitle.MouseDown
        mouseLocation = e.Location
    End Sub


End Class
