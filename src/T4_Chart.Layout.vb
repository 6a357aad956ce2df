' Lays out the chart form: it applies configured colours and font sizes, sizes and stacks the
' selector list boxes and bottom controls, and positions the floating time-list, 3D-controls and
' legend panels. resetColoursAndFonts always ends by calling resizeControls. That method sets
' container widths first and then calls adjustZoomInfo, which maps the zoom range onto the width
' of zoomControlPanel, and resetLegendSizesAndLocation, which fits the legend into whatever space
' is left. resizeLock and selectorLock are shared flags that stop nested layout and
' selection-change work while these methods run. checkForSystemMax and checkgranularity set the
' enabled state of the system-max check box and the chart granularity values from the loaded data
' and the current selection.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Deployment.Application
Imports System.Math

Partial Public Class T4_Chart
    Inherits Form

    ''' <summary>
    ''' Sets colours and fonts from the configured values, then lays the form out again. Any
    ''' exception lands in the single Catch, so a failure partway through leaves the earlier
    ''' settings applied and skips the splitter distances, but resizeControls still runs.
    ''' </summary>
    Private Sub resetColoursAndFonts()
        Try

            pChart.BackColor = defaultBackgroundColour                'Range("R3").Interior.Color
            Me.BackColor = defaultBackgroundColour
            t4ChartMenuStrip.BackColor = menuBackgroundColour         'Range("R3").Interior.Color
            ' An alpha of 25 out of 255 keeps the movement label almost transparent, so the chart
            ' stays visible behind it.
            movementLabel.BackColor = Color.FromArgb(25, menuBackgroundColour)          'mouseMovement label background.color
            timeInfoLabel.BackColor = Color.FromArgb(25, Color.White)          'mouseMovement label background.color

            ' This list is built outside the font branches because the list-selection font step
            ' further down reuses it.
            Dim listSelectionPanels As New List(Of ListBox) From
                {nodesListBox, classesListBox, fieldsListBox, fieldsListBox2, availableFieldItemsListBox, availableFieldItemsListBox2, shadowSetListBox, shadowSetListBox2,
                   shadowSetFieldsListBox, shadowSetFieldsListBox2, shadowMemberListBox, shadowMemberListBox2}

            For Each Listpanel In listSelectionPanels
                Listpanel.BackColor = defaultSelectorPanelColour
            Next
            Dim controlPanels As New List(Of Panel) From      'These are the controls outside the selector panels at the bottom of the form
                {sidePanelSplitContainer.Panel1, sidePanelSplitContainer.Panel2, chart3DControlsPanel, multiTimesPanel, legendPanel, yaxisControlsPanel}

            For Each controlPanel In controlPanels
                controlPanel.BackColor = defaultControlPanelColour
            Next

            'change global font
            If menuFontSize Then
                ' This branch runs only when menuFontSize is non-zero, because VB treats a zero
                ' number as False, so a zero size keeps the designer font. The family comes from
                ' the menu strip's current font, so only the size changes.
                Dim menuFont As New Drawing.Font(t4ChartMenuStrip.Font.FontFamily, menuFontSize)

                t4ChartMenuStrip.Font = menuFont            'Range("F7").Value
                'Note- if you change the font of the menu, then each menu item needs to be changed too.
                For Each moi As ToolStripMenuItem In t4ChartMenuStrip.Controls
                    moi.Font = menuFont
                Next
                Dim menuTitles As New List(Of Label) From {samplesStartTime, samplesEndTime, zoomTimeLabel, zoomStartTime, zoomEndTime}
                For Each title In menuTitles
                    title.Font = menuFont
                Next
                dataSourceLabel.Font = menuFont
            End If
            If controlsFontSize Then
                ' Same zero-means-skip rule: the control font keeps the family of chartTypeCB and
                ' is applied to the listed labels and then the other controls.
                Dim controlFont As New Drawing.Font(chartTypeCB.Font.FontFamily, controlsFontSize)
                Dim labels As New List(Of Label) From
                    {classesLab, fieldBoxLabel, fieldBoxLabel2, availableFieldBoxLabel, availableFieldBoxLabel2, shadowMemberLabel, shadowMemberLabel2,
                    shadowSetsLabel, shadowSetsLabel2, chartTypeLab, numberOfItemsLab, numberOfItemsSelectedLab, availTimeLab, zoomTimeLabel, yAxisPanelLab}

                For Each mylabel In labels
                    mylabel.Font = controlFont
                Next
                Dim controls As New List(Of Control) From {chartTypeCB, averageLineChkB, allDaysRB, overlayDaysRB, singleDayRB, yAxisLockChkB, systemMaxChkB, crossChartYAxisLockChkB}
                For Each control In controls
                    control.Font = controlFont
                Next
            End If
            If infoMessagesFontSize Then              'Range("F10").Value
                ' The info-message font is used for the status and progress labels as well as the
                ' transparent mouse-movement and time-info labels.
                Dim infoMessageFont As New Drawing.Font(loadingSavingLab.Font.FontFamily, infoMessagesFontSize)

                Dim infoLabels As New List(Of Label) From {loadingSavingLab, parallelProcessingProgressLab, granularityLab, movementLabel, timeInfoLabel}
                For Each infoLabel In infoLabels
                    infoLabel.Font = infoMessageFont
                Next

            End If
            If listSelectionFontSize Then                     'Range("F11").Value
                ' The list-selection size is applied to the selector list boxes and also to the
                ' control panels listed above. Child controls that still use the inherited font
                ' will follow the new panel font.
                Dim listSelectionFont As New Drawing.Font(classesListBox.Font.FontFamily, listSelectionFontSize)

                For Each listpanel In listSelectionPanels
                    listpanel.Font = listSelectionFont
                Next
                For Each Controlpanel In controlPanels
                    Controlpanel.Font = listSelectionFont
                Next
            End If

            ' The splitter widths are applied after the fonts. The new splitter positions then
            ' feed the Panel1/Panel2 widths that resizeControls reads.
            SplitContainer.SplitterDistance = allSelectorsWidth
            sidePanelSplitContainer.SplitterDistance = classSelectorWidth

        Catch ex As Exception
            ' The user sees a message box and the same text goes to errorReporter. The exception
            ' text itself is reported only when debugLevel is at least 1.
            MsgBox("Error initializing colours and fonts = check ini file.  If problem persists remove ini file and try again.")
            errorReporter("Error initializing colours and fonts = check ini file.  If problem persists remove ini file and try again.", "")
            If debugLevel >= 1 Then errorReporter(ex.Message, "")
        End Try
        ' This call sits outside the Try, so the layout is redone even after a colour or font
        ' error.
        resizeControls()
    End Sub
    ''' <summary>
    ''' Sizes and positions every part of the form from the current form size. Nested calls return
    ''' at once while resizeLock is set. The lock is cleared before the time-list panel is resized,
    ''' so that step runs unguarded.
    ''' </summary>
    Private Sub resizeControls()
        If resizeLock Then Exit Sub
        resizeLock = True
        SplitContainer.Width = Me.Width
        ' The 40 px is a margin below the chart area. For example, a form height of 800 with a 120
        ' px bottom panel and a 24 px menu gives a splitter height of 616.
        SplitContainer.Height = Me.Height - bottomControlsPanel.Height - t4ChartMenuStrip.Height - 40


        ' The side splitter fills the left panel of the main splitter, so its panels split the
        ' remaining width between the classes list and the selector panels.
        sidePanelSplitContainer.Height = SplitContainer.Panel1.Height
        sidePanelSplitContainer.Width = SplitContainer.Panel1.Width


        ' The bottom panel is anchored 15 px above the form's bottom edge after allowing for the
        ' menu strip height.
        bottomControlsPanel.Top = Me.Height - bottomControlsPanel.Height - t4ChartMenuStrip.Height - 15
        bottomControlsPanel.Width = Me.Width

        pChart.Width = SplitContainer.Panel2.Width
        pChart.Height = SplitContainer.Height
        classesLab.Top = 6

        fieldBoxLabel.Top = classesLab.Top
        fieldBoxLabel2.Top = classesLab.Top
        classesListBox.Top = classesLab.Top + classesLab.Height + 4
        selectorPanel1.Top = classesListBox.Top
        selectorPanel2.Top = classesListBox.Top
        fieldsListBox.Top = 0
        fieldsListBox2.Top = 0
        fieldBoxLabel.Left = 0

        ' listBoxHeight is the vertical space under the classes heading. Each selector panel gets
        ' this height, and the stacked list boxes inside it divide it up.
        Dim listBoxHeight = sidePanelSplitContainer.Height - classesListBox.Top
        classesListBox.Width = sidePanelSplitContainer.Panel1.Width
        selectorPanel1.Width = sidePanelSplitContainer.Panel2.Width
        selectorPanel1.Left = 0
        Dim selectorPanelWidth1 As Integer
        Dim selectorPanelWidth As Integer

        ' With one selector panel it takes the full width. With two, each gets half and the list
        ' boxes in the first lose 4 px as a gap. For example, a width of 401 gives Round(200.5) =
        ' 200 (Math.Round rounds halves to even), list width 196, and the second panel starting at
        ' 200.
        If selectorPanel2.Visible = False Then          'If we are using a single selector panel
            selectorPanelWidth = sidePanelSplitContainer.Panel2.Width
            selectorPanelWidth1 = selectorPanelWidth
        Else
            selectorPanelWidth = CInt(Round(sidePanelSplitContainer.Panel2.Width / 2))
            selectorPanelWidth1 = selectorPanelWidth - 4
        End If
        If selectorPanel2.Visible Then
            fieldBoxLabel2.Visible = True
            fieldBoxLabel2.Left = selectorPanelWidth1
        Else
            fieldBoxLabel2.Visible = False
        End If
        Dim selectorPanels As New List(Of Panel) From {selectorPanel1, selectorPanel2}
        For Each Panel In selectorPanels
            Panel.Width = selectorPanelWidth
            Panel.Height = listBoxHeight
        Next
        selectorPanel1.Left = 0
        ' In the two-panel case this equals selectorPanelWidth, so the second panel starts right
        ' after the first panel's 4 px gap.
        selectorPanel2.Left = selectorPanelWidth1 + 4

        Dim listBoxWidthControl As New List(Of ListBox) From
            {fieldsListBox, availableFieldItemsListBox, shadowSetListBox, shadowMemberListBox, shadowSetFieldsListBox, fieldsListBox2,
             availableFieldItemsListBox2, shadowSetListBox2, shadowMemberListBox2, shadowSetFieldsListBox2}
        For Each listBox In listBoxWidthControl
            listBox.Width = selectorPanelWidth1
            listBox.Left = 0
        Next
        Dim labelLeftControl As New List(Of Label) From
            {availableFieldBoxLabel, availableFieldBoxLabel2, shadowMemberLabel, shadowMemberLabel2, shadowSetsLabel, shadowSetsLabel2}
        For Each label In labelLeftControl
            label.Left = 0
        Next
        ' The fields lists start at full height. They are halved further down when the
        ' available-items list below them is shown.
        fieldsListBox.Height = listBoxHeight
        fieldsListBox2.Height = listBoxHeight

        Dim layout As New List(Of ListBox) From {fieldsListBox, fieldsListBox2, shadowSetFieldsListBox, shadowSetFieldsListBox2}
        For Each listBox In layout
            listBox.Top = 0
        Next

        classesListBox.Height = SplitContainer.Panel1.Height - classesListBox.Top - 2
        Dim layout3 As New List(Of ListBox) From {shadowSetFieldsListBox, shadowSetFieldsListBox2, shadowSetListBox, shadowSetListBox2, shadowMemberListBox, shadowMemberListBox2}

        For Each listBox In layout3
            ' Each of the six shadow lists gets a third of the height, less half a label height
            ' and 4 px, leaving room for the two labels between them. For example, a height of 600
            ' with 13 px labels gives 200 - Round(6.5) - 4 = 200 - 6 - 4 = 190.
            listBox.Height = Round(listBoxHeight / 3 - Round(shadowMemberLabel.Height / 2) - 4)
        Next
        ' The column is stacked top to bottom as set-fields list, sets label, sets list, member
        ' label, member list. Each label or list sits 2 px below the one above.
        shadowSetsLabel.Top = shadowSetFieldsListBox.Height + 2
        shadowSetsLabel2.Top = shadowSetFieldsListBox2.Height + 2
        shadowSetListBox.Top = shadowSetsLabel.Top + shadowSetsLabel.Height + 2
        shadowSetListBox2.Top = shadowSetsLabel2.Top + shadowSetsLabel2.Height + 2
        ' When the member label is hidden, the sets list takes twice the height to fill the space
        ' the member list would use. This is done before the member controls are positioned below
        ' it.
        If shadowMemberLabel.Visible = False Then
            shadowSetListBox.Height *= 2
        End If
        If shadowMemberLabel2.Visible = False Then shadowSetListBox2.Height *= 2
        shadowMemberLabel.Top = shadowSetListBox.Top + shadowSetListBox.Height + 2
        shadowMemberLabel2.Top = shadowSetListBox2.Top + shadowSetListBox2.Height + 2
        shadowMemberListBox.Top = shadowMemberLabel.Top + shadowMemberLabel.Height + 2
        shadowMemberListBox2.Top = shadowMemberLabel2.Top + shadowMemberLabel2.Height + 2

        ' When the available-items list is shown, the fields list takes the top half and the label
        ' plus list take the bottom half. For example, with a height of 600 the fields list gets
        ' 298, the label top is 300, the list top is 315 with a 13 px label, and the list height
        ' is 285. selectorPanel1.Height equals listBoxHeight here because of the loop above.
        If availableFieldItemsListBox.Visible Then
            fieldsListBox.Height = Round(listBoxHeight / 2 - 2)
            availableFieldBoxLabel.Top = Round(selectorPanel1.Height / 2)
            availableFieldItemsListBox.Top = availableFieldBoxLabel.Top + availableFieldBoxLabel.Height + 2
            availableFieldItemsListBox.Height = listBoxHeight - availableFieldItemsListBox.Top
        End If
        If availableFieldItemsListBox2.Visible Then
            fieldsListBox2.Height = Round(listBoxHeight / 2 - 2)
            availableFieldBoxLabel2.Top = CInt(Round(listBoxHeight / 2))
            availableFieldItemsListBox2.Top = availableFieldBoxLabel2.Top + availableFieldBoxLabel2.Height + 2
            availableFieldItemsListBox2.Height = listBoxHeight - availableFieldItemsListBox2.Top
        End If
        ' The time controls are right-aligned with a 20 px margin, and the zoom panel stretches
        ' from its own left edge up to them.
        timeControlsPanel.Left = bottomControlsPanel.Width - timeControlsPanel.Width - 20
        zoomPanel.Width = timeControlsPanel.Left - zoomPanel.Left
        zoomControlPanel.Width = zoomPanel.Width - 8
        zoomControlSplitContainer.Width = zoomControlPanel.Width

        ' Minimum panel sizes of 1 let adjustZoomInfo place a splitter close to either end. A
        ' SplitContainer rejects a distance that would leave a panel below its minimum size.
        zoomControlSplitContainer.Panel1MinSize = 1
        zoomControlSplitContainer.Panel2MinSize = 1
        zoomControlSplitContainerRight.Panel1MinSize = 1
        zoomControlSplitContainerRight.Panel2MinSize = 1
        ' This call must come after the zoom widths are set, because it converts seconds to pixels
        ' using zoomControlPanel.Width.
        adjustZoomInfo()

        yaxisControlsPanel.Top = t4ChartMenuStrip.Height
        yaxisControlsPanel.Left = SplitContainer.Panel2.Left
        ' The y-axis panel hangs below the menu strip, aligned with the chart side, and its height
        ' ends 8 px below the reset button.
        yaxisControlsPanel.Height = yAxisResetButton.Top + yAxisResetButton.Height + 8

        timeListDGV.Width = multiTimesPanel.Width - 12
        ' The two time columns each take half of the grid's width, which is 12 px narrower than
        ' its panel.
        timeListDGV.Columns(0).Width = CInt(Round(timeListDGV.Width / 2))
        timeListDGV.Columns(1).Width = CInt(Round(timeListDGV.Width / 2))
        ' A saved location of (0,0) means no saved position, so the panel goes to the bottom-right
        ' corner above the time controls. A saved position is used only while the panel still fits
        ' inside the form, and each axis is clamped to the corner value otherwise.
        If timePanelLocation.X = 0 And timePanelLocation.Y = 0 Then
            multiTimesPanel.Top = Me.Height - multiTimesPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15
            multiTimesPanel.Left = Me.Width - multiTimesPanel.Width - 12
        Else
            If timePanelLocation.Y <= Me.Height - multiTimesPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15 Then
                multiTimesPanel.Top = timePanelLocation.Y
            Else
                multiTimesPanel.Top = Me.Height - multiTimesPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15
            End If
            If timePanelLocation.X < Me.Width - multiTimesPanel.Width - 12 Then
                multiTimesPanel.Left = timePanelLocation.X
            Else
                multiTimesPanel.Left = Me.Width - multiTimesPanel.Width - 12
            End If
        End If
        ' This uses the same rule as the time-list panel: (0,0) means bottom-right, and a stored
        ' position is clamped per axis so the 3D controls stay inside the form.
        If chart3DControlsLocation.X = 0 And chart3DControlsLocation.Y = 0 Then
            chart3DControlsPanel.Top = Me.Height - chart3DControlsPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15
            chart3DControlsPanel.Left = Me.Width - chart3DControlsPanel.Width - 12
        Else
            If chart3DControlsLocation.Y <= Me.Height - chart3DControlsPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15 Then
                chart3DControlsPanel.Top = chart3DControlsLocation.Y
            Else
                chart3DControlsPanel.Top = Me.Height - chart3DControlsPanel.Height - t4ChartMenuStrip.Height - timeControlsPanel.Height - 15
            End If
            If chart3DControlsLocation.X < Me.Width - chart3DControlsPanel.Width - 12 Then
                chart3DControlsPanel.Left = chart3DControlsLocation.X
            Else
                chart3DControlsPanel.Left = Me.Width - chart3DControlsPanel.Width - 12
            End If
        End If
        ' The legend is sized against the form height and the bottom panel height set above. Its
        ' return value is not used here.
        Call resetLegendSizesAndLocation()

        ' The progress labels and bars sit 28 px above the bottom panel, and the second bar is 12
        ' px below the first. The granularity label sits just above the panel, 20 px right of the
        ' time controls.
        parallelProcessingProgressLab.Top = bottomControlsPanel.Top - parallelProcessingProgressLab.Height - 28
        parallelProcessingProgressBar.Top = parallelProcessingProgressLab.Top
        parallelProgressBar2.Top = parallelProcessingProgressBar.Top + 12
        loadingSavingLab.Top = parallelProcessingProgressLab.Top
        granularityLab.Top = bottomControlsPanel.Top - granularityLab.Height - 5
        granularityLab.Left = timeControlsPanel.Left + 20

        resizeLock = False
        ' The multi-times panel is grown only when it is visible and its configured start position
        ' is "BottomRight".
        If multiTimesPanel.Visible And initialTimeFrameListLocation = "BottomRight" Then
            Call sizeAndPositionMultiTimes("grow")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the shown-days list from the keys of listOfDays, clearing it first so repeated
    ''' calls never add duplicates. The list is then sorted with dateListComparer instead of the
    ''' dictionary's key order.
    ''' </summary>
    Private Sub adjustListOfDaysShown()
        listOfDaysShown.Clear()
        For Each aDay As String In listOfDays.Keys
            listOfDaysShown.Add(aDay)
        Next
        listOfDaysShown.Sort(New dateListComparer)
    End Sub
    ''' <summary>
    ''' Setting both zoom labels to the full chart range makes adjustZoomInfo's first test true,
    ''' which hides the zoom panel.
    ''' </summary>
    Private Sub resetZoomInfo()
        zoomStartTime.Text = timeAsString(chartStartTime)
        zoomEndTime.Text = timeAsString(chartEndTime)
        adjustZoomInfo()
    End Sub
    ''' <summary>
    ''' Shows the zoom bar only when the zoom labels differ from the full chart range. It converts
    ''' the zoomed start and end into splitter distances in proportion to the bar width.
    ''' </summary>
    Private Sub adjustZoomInfo()
        If zoomStartTime.Text = timeAsString(chartStartTime) And zoomEndTime.Text = timeAsString(chartEndTime) Then
            zoomPanel.Visible = False
        Else
            Dim secondsDiff As Long
            Dim startDiff As Long
            Dim EndDiff As Long
            Dim timeFromAxis = chartStartTime
            Dim timeFromAxis1 = chartEndTime
            Try

                ' Labels without a space are read as time of day only. In that case the axis
                ' bounds are also cut down to their time of day, so both sides are compared on the
                ' same scale.
                If zoomStartTime.Text.Contains(" ") = False And zoomEndTime.Text.Contains(" ") = False Then
                    timeFromAxis = getTimeOfDayFromDateTime(chartStartTime)
                    timeFromAxis1 = getTimeOfDayFromDateTime(chartEndTime)
                End If
                secondsDiff = DateDiff(DateInterval.Second, timeFromAxis, timeFromAxis1)
                ' A zero-length axis span skips splitter placement, so the splitters keep their
                ' previous distances.
                If secondsDiff <> 0 Then
                    If zoomStartTime.Text.Contains(" ") = False And zoomEndTime.Text.Contains(" ") = False Then
                        ' Both offsets are measured from the axis start, so EndDiff is the end's
                        ' distance from the start of the axis, not from the zoom start.
                        startDiff = timeOfDayInSec(zoomStartTime.Text) - timeOfDayInSec(timeFromAxis.ToString)
                        EndDiff = timeOfDayInSec(zoomEndTime.Text) - timeOfDayInSec(timeFromAxis.ToString)
                    Else
                        startDiff = DateDiff(DateInterval.Second, timeFromAxis, convertStringToDate(zoomStartTime.Text))
                        EndDiff = DateDiff(DateInterval.Second, timeFromAxis, convertStringToDate(zoomEndTime.Text))
                    End If

                    ' timeToPixels is seconds per pixel, and a zero panel width falls back to 1.
                    ' For example, a 3600 s span over 720 px gives 5 s/px. A zoom from 900 s to
                    ' 2700 s then puts the left splitter at 180 and the right splitter at 540 -
                    ' 180 = 360.
                    Dim timeToPixels = If(zoomControlPanel.Width, secondsDiff / zoomControlPanel.Width, 1)
                    ' The splitter handlers are detached while the distances are set in code, so
                    ' these moves do not run the handlers meant for user drags. They are
                    ' reattached once both distances are in place.
                    RemoveHandler zoomControlSplitContainer.SplitterMoved, AddressOf zoomControlSplitContainer_SplitterMoved
                    RemoveHandler zoomControlSplitContainerRight.SplitterMoved, AddressOf zoomControlSplitContainerRight_SplitterMoved

                    RemoveHandler zoomControlSplitContainer.SplitterMoving, AddressOf zoomControlSplitContainer_SplitterMoving
                    RemoveHandler zoomControlSplitContainerRight.SplitterMoving, AddressOf zoomControlSplitContainerRight_SplitterMoving
                    zoomStartTime.Visible = True
                    zoomPanel.Visible = True       'Make zoom controls visible

                    ' The start label is measured in the menu font and placed so its right edge
                    ' sits 10 px left of the left splitter.
                    Dim labelFont = New Drawing.Font(t4ChartMenuStrip.Font.FontFamily, menuFontSize)
                    Dim labelLength = TextRenderer.MeasureText(zoomStartTime.Text, labelFont).Width

                    ' The left splitter goes first: moving it resizes the right container, which
                    ' would scale a right splitter distance already set.
                    zoomControlSplitContainer.SplitterDistance = CInt(Round(startDiff / timeToPixels))
                    zoomStartTime.Left = zoomControlSplitContainer.SplitterDistance - labelLength - 10

                    zoomControlSplitContainerRight.SplitterDistance = CInt(Round(EndDiff / timeToPixels)) - CInt(Round(startDiff / timeToPixels))     'ControlSplit should equal width of zoom panel times changes in seconds divided by total number of seconds
                    AddHandler zoomControlSplitContainerRight.SplitterMoving, AddressOf zoomControlSplitContainerRight_SplitterMoving
                    AddHandler zoomControlSplitContainer.SplitterMoving, AddressOf zoomControlSplitContainer_SplitterMoving

                    AddHandler zoomControlSplitContainerRight.SplitterMoved, AddressOf zoomControlSplitContainerRight_SplitterMoved
                    AddHandler zoomControlSplitContainer.SplitterMoved, AddressOf zoomControlSplitContainer_SplitterMoved
                End If
                ' Centres the zoom title over the zoom panel, in both the hidden-range and
                ' shown-range cases that reach this line.
                zoomTimeLabel.Left = CInt(Round((zoomPanel.Width - zoomTimeLabel.Width) / 2))

            Catch ex As Exception
                ' Zoom errors are reported but not shown to the user. The exception text is added
                ' only at debugLevel 3 or above.
                errorReporter("Zoom tracking error", "")
                If debugLevel >= 3 Then errorReporter("   ---- exception: " & ex.Message.ToString, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Places and sizes the legend panel for the current legendLocation. When a menu item is passed
    ''' in, that item first becomes the only checked position. The function returns "Moved" when
    ''' that item was unchecked on entry, and "" otherwise.
    ''' </summary>
    Private Function resetLegendSizesAndLocation(Optional ByVal legendSelector As ToolStripMenuItem = Nothing) As String
        Dim selectedLegends As New List(Of Boolean)
        Dim moved As Boolean = False
        ' The caller's selectorLock value is kept and restored at the end, so a caller that
        ' already holds the lock keeps it.
        Dim wasLocked As Boolean = selectorLock
        resetLegendSizesAndLocation = ""
        selectorLock = True             'Need to prevent reset from being called by the selectionchange event handler

        If legendSelector IsNot Nothing Then               'This called from menu selection event handler
            moved = Not legendSelector.Checked          'If we uncheck the current selected legend position, that can only mean that we have moved the legends

            legendRightToolStripMenuItem.Checked = False
            legendBottomToolStripMenuItem.Checked = False
            legendNoneToolStripMenuItem.Checked = False
            legendFloatToolStripMenuItem.Checked = False
            legendSelector.Checked = True
            ' The position name comes from the menu item's name, for example
            ' legendRightToolStripMenuItem gives "Right".
            legendLocation = legendSelector.Name.Replace("legend", "").Replace("ToolStripMenuItem", "")

        End If
        ' Row selections are recorded by index before the layout and written back afterwards, so
        ' resizing the grid leaves the user's selected legends as they were.
        For Each aRow As DataGridViewRow In legendDataGridView.Rows
            selectedLegends.Add(aRow.Selected)
        Next
        ' With fewer than two legend rows the panel is hidden and no size is computed.
        If legendDataGridView.Rows.Count < 2 Then
            legendPanel.Visible = False
        Else

            Dim availableHeight As Integer = 0
            legendPanel.Width = legendDataGridView.Width + 8
            closeLegendButton.Left = legendPanel.Width - closeLegendButton.Width - 4

            Select Case legendLocation
                Case "Right"
                    legendPanel.Visible = True
                    legendPanel.Left = Me.Width - legendPanel.Width - 16
                    legendPanel.Top = t4ChartMenuStrip.Height + t4ChartMenuStrip.Top + 2
                    availableHeight = Me.Height - legendPanel.Top - t4ChartMenuStrip.Height - bottomControlsPanel.Height - 14
                Case "Bottom"
                    legendPanel.Visible = True
                    legendPanel.Left = SplitContainer.Panel1.Width
                    ' The bottom legend's height is the smaller of four rows plus the grid offset
                    ' plus 12, and a fifth of the form height. For example, 22 px rows, a grid top
                    ' of 30 and a form height of 900 give Min(130, 180) = 130. The panel's top is
                    ' lifted by that amount above the bottom panel.
                    legendPanel.Top = Me.Height - t4ChartMenuStrip.Height - bottomControlsPanel.Height - 14 - Math.Min(legendDataGridView.Rows(0).Height * 4 + legendDataGridView.Top + 12, CInt(Int(Me.Height / 5)))
                    availableHeight = Math.Min(legendDataGridView.Rows(0).Height * 4 + legendDataGridView.Top + 12, CInt(Int(Me.Height / 5)))
                Case "Float"
                    legendPanel.Visible = True
                    ' A floating legend keeps its position and is only pulled back when it would
                    ' pass the right edge or sit too low to show about four rows.
                    If legendPanel.Left > Me.Width - legendPanel.Width - 16 Then legendPanel.Left = Me.Width - legendPanel.Width - 16
                    If legendPanel.Top > Me.Height - (bottomControlsPanel.Height + legendDataGridView.Rows(0).Height * 4 + 8) Then legendPanel.Top = Me.Height - (bottomControlsPanel.Height + legendDataGridView.Rows(0).Height * 4 + 12)
                    availableHeight = Me.Height - legendPanel.Top - t4ChartMenuStrip.Height - bottomControlsPanel.Height - 14
                Case "None"
                    legendPanel.Visible = False
                    Exit Select
                Case Else
                    ' Any unrecognised location is treated like "Right" but placed directly under
                    ' the menu strip.
                    legendPanel.Visible = True
                    legendPanel.Top = t4ChartMenuStrip.Height
                    legendPanel.Left = Me.Width - legendPanel.Width - 16
                    availableHeight = Me.Height - legendPanel.Top - t4ChartMenuStrip.Height - bottomControlsPanel.Height - 14
            End Select
            ' maxLegendsHeight is the height needed to show every visible row. The checks below
            ' work out to the smaller of that and availableHeight.
            Dim maxLegendsHeight = legendDataGridView.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + legendDataGridView.Top + 12
            If legendDataGridView.Height + legendDataGridView.Top + 12 < maxLegendsHeight Then
                If maxLegendsHeight > availableHeight Then
                    legendPanel.Height = availableHeight
                Else
                    legendPanel.Height = maxLegendsHeight
                End If
            Else
                legendPanel.Height = maxLegendsHeight
            End If
            If legendPanel.Height > availableHeight Then legendPanel.Height = availableHeight
            ' The grid is sized to fill the panel, leaving its top offset plus 12 px.
            legendDataGridView.Height = legendPanel.Height - legendDataGridView.Top - 12
        End If
        For x = 0 To selectedLegends.Count - 1
            legendDataGridView.Rows(x).Selected = selectedLegends(x)
        Next
        selectorLock = wasLocked
        If moved Then resetLegendSizesAndLocation = "Moved"
    End Function
    ''' <summary>
    ''' Enables the system-max check box only when the selected class has a systemMaxFields entry
    ''' that covers the selected fields. catIndex 0 checks fieldsListBox and 1 checks
    ''' fieldsListBox2. The class key comes from the first entry of lastSelectedCategoryItems.
    ''' </summary>
    Private Sub checkForSystemMax(catIndex As Integer)
        Dim sel = {fieldsListBox, fieldsListBox2}
        Dim systemMaxItems As String
        If systemMaxFields.ContainsKey(classNameReverseHash(classesListBox.Items(lastSelectedCategoryItems(0)))) Then       'Check to see if we already established a systemMax for this item
            ' The entry is a comma list of "field^type" items; the fields before each "^" are the
            ' ones allowed for system max, and "*" allows all of them.
            systemMaxItems = String.Join(",", systemMaxFields(classNameReverseHash(classesListBox.Items(lastSelectedCategoryItems(0)))).ToString.Split(",").Select(Function(t) t.Split("^")(0)))
            Dim tooManyFields As Boolean = False
            ' Each selected field is matched against the joined name string with Contains. For
            ' example, the entry "a^x,b^y" becomes "a,b": selecting a and b enables the box, and
            ' selecting c disables it.
            For Each field As String In sel(catIndex).SelectedItems
                If Not systemMaxItems.Contains(field) Then
                    tooManyFields = True
                End If
            Next
            ' On the single line the Else covers both statements after it, so a field that is not
            ' covered both disables and unchecks the box. A "*" entry enables it whatever is
            ' selected.
            If systemMaxItems = "*" Or Not tooManyFields Then systemMaxChkB.Enabled = True Else _
                systemMaxChkB.Enabled = False : systemMaxChkB.Checked = False       'if we had a systemMax and then we find a new field in catField()() then we disallow systMax
        Else
            systemMaxChkB.Enabled = False
            systemMaxChkB.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Sets actualGranularity and actual3DGranularity from the data size and the granularity menu,
    ''' with the 3D value kept at four times the 2D value in the computed and fallback cases.
    ''' </summary>
    Private Sub checkgranularity(Optional fullrange As Boolean = True)
        If CType(granularityToolStripMenuItem.DropDownItems(0), ToolStripMenuItem).Checked = True Then               'data is sampled
            ' In the sampled mode sampleGranularity is reset to 0 before the granularity is
            ' computed.
            sampleGranularity = 0
            If CInt(t4Dataset.Tables("Control_Data").Rows(0)("Samples")) > 2000 Then         '2000 here means we are on sample.dat rather than interp.dat = not sure if this assumption holds true.

                Dim totalSamples As Double = 0
                For x = 0 To timeListDGV.Rows.Count - 1
                    Dim startTime = convertStringToDate(timeListDGV.Rows(x).Cells(0).Value.ToString)
                    Dim endTime = convertStringToDate(timeListDGV.Rows(x).Cells(1).Value.ToString)

                    ' The sample count is summed over every time range in the time-list grid. Each
                    ' range's length in seconds is divided by sampleTimeInterval.
                    totalSamples += DateDiff(DateInterval.Second, startTime, endTime) / sampleTimeInterval
                Next
                '900 samples = 21.5 days.  - 2000 or less samples would include all days.  2000/900 = 2.22 x 21.5 rounds to 48 days which is 4 week days + 2 weekends
                actualGranularity = CInt(totalSamples / 1500) + 1      '900 samples = 21.5 days,    1500 samples = 35.833 days
                actual3DGranularity = actualGranularity * 4
            Else                                                            'If we are not talking about interp.dat then the 2000 is transcolator sample data, which is 1 sample per day.
                actualGranularity = 1
                actual3DGranularity = 4
            End If
        Else
            ' Outside the sampled mode the stored sample granularities are used only above 1200
            ' samples. Smaller data sets use 1 and 4.
            If CInt(t4Dataset.Tables("Control_Data").Rows(0)("Samples")) > 1200 Then
                actualGranularity = sampleGranularity
                actual3DGranularity = sample3DGranularity
            Else
                actualGranularity = 1
                actual3DGranularity = 4
            End If
        End If

    End Sub

End Class
