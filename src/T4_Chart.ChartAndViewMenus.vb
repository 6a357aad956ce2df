' Menu, toolbar and button handlers for the chart form, each turning a user choice into shared
' form state and then redrawing. Most handlers set menu check marks, store the chosen value in a
' form field such as maximumYAxisPercent or showUnits, and call drawChart(0). Handlers that change
' what data is shown call prepareDataToGraph first, or route through
' classesListBox_SelectedIndexChanged. The separate-nodes and separate-days modes exclude each
' other and switch classesListBox between single and multiple selection. While they do so,
' selectorLock is raised and some event handlers are detached so that intermediate changes do not
' trigger reprocessing.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class T4_Chart
    Inherits Form

    ''' <summary>
    ''' Acts like a radio group: every item is unchecked, the clicked one is checked, and the
    ''' maximum is read from the clicked item's Name rather than its text.
    ''' </summary>
    Private Sub yAxisRangeToolStripMenuItem_DDClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles yAxisRangeToolStripMenuItem.DropDownItemClicked
        Dim checkedItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)

        For Each GraphRange As ToolStripMenuItem In yAxisRangeToolStripMenuItem.DropDownItems
            GraphRange.Checked = False
        Next

        checkedItem.Checked = True
        ' The value is the second hyphen-separated part of the Name, so an item named "range-150"
        ' yields "150". Every item name must contain a hyphen.
        maximumYAxisPercent = checkedItem.Name.Split("-")(1)
        ' Closes the whole Chart menu before the redraw.
        ChartToolStripMenuItem.HideDropDown()
        drawChart(0)
    End Sub

    Private Sub showUnitsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles showUnitsToolStripMenuItem.Click
        ' The menu item's own check mark is the toggle, and showUnits simply mirrors it.
        showUnitsToolStripMenuItem.Checked = Not showUnitsToolStripMenuItem.Checked
        showUnits = showUnitsToolStripMenuItem.Checked
        ChartToolStripMenuItem.HideDropDown()
        drawChart(0)
    End Sub

    Private Sub yAxisScalingStartToolStripMenuItem_dropdownSelected(sender As Object, e As ToolStripItemClickedEventArgs) Handles yAxisScalingStartMenuItem.DropDownItemClicked
        Dim checkedItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)

        For Each startScale As ToolStripMenuItem In yAxisScalingStartMenuItem.DropDownItems
            startScale.Checked = False
        Next

        checkedItem.Checked = True
        ' Unlike the neighbouring handlers, this one stores the item's display text and leaves the
        ' menu open.
        yAxisScalingStart = checkedItem.Text
        drawChart(0)

    End Sub

    Private Sub yAxisLabelCountMenuItem_dropdownSelected(sender As Object, e As ToolStripItemClickedEventArgs) Handles yAxisLabelCountMenuItem.DropDownItemClicked
        Dim checkedItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)

        For Each yAxisLabel As ToolStripMenuItem In yAxisLabelCountMenuItem.DropDownItems
            yAxisLabel.Checked = False
        Next

        checkedItem.Checked = True
        ' Same naming rule as the y-axis range: "labels-8" would give "8".
        yAxisLabelCount = checkedItem.Name.Split("-")(1)
        drawChart(0)
    End Sub

    Private Sub minimumTimeRangeToolStripMenuItem_DDClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles minimumTimeRangeToolStripMenuItem.DropDownItemClicked
        Dim checkedItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)

        For Each GraphRange As ToolStripMenuItem In minimumTimeRangeToolStripMenuItem.DropDownItems
            GraphRange.Checked = False
        Next

        checkedItem.Checked = True
        ' The minimum time range comes from the part after the first hyphen in the item's Name.
        minimumGraphTimeRange = checkedItem.Name.Split("-")(1)
        ChartToolStripMenuItem.HideDropDown()
        drawChart(0)
    End Sub

    Private Sub chart3DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles chart3DToolStripMenuItem.Click

        ' The visibility of the 3D controls panel is the on/off state here, not the menu check
        ' mark.
        If chart3DControlsPanel.Visible Then
            chart3DControlsPanel.Visible = False
            For i As Integer = 0 To pChart.ChartAreas.Count - 1
                pChart.ChartAreas(i).Area3DStyle.Enable3D = False
            Next
            chart3DToolStripMenuItem.Checked = False
        Else
            ' Every chart area gets the same starting view: perspective 10, inclination 5,
            ' rotation 15.
            For i As Integer = 0 To pChart.ChartAreas.Count - 1
                pChart.ChartAreas(i).Area3DStyle.Enable3D = True
                pChart.ChartAreas(i).Area3DStyle.Perspective = 10
                pChart.ChartAreas(i).Area3DStyle.Inclination = 5
                pChart.ChartAreas(i).Area3DStyle.Rotation = 15
                pChart.ChartAreas(i).Area3DStyle.LightStyle = LightStyle.Realistic
            Next
            chart3DControlsPanel.Visible = True
            ' Each trackbar's range is set before its Value, so the starting values 10, 5 and 15
            ' always fall inside the range; a TrackBar rejects a Value outside Minimum..Maximum.
            perspectiveTrB.Maximum = 100
            perspectiveTrB.Minimum = 0
            perspectiveTrB.Value = 10
            inclinationTrB.Maximum = 90
            inclinationTrB.Minimum = 0
            inclinationTrB.Value = 5
            rotationTrB.Maximum = 180
            rotationTrB.Minimum = 0
            rotationTrB.Value = 15
            chart3DToolStripMenuItem.Checked = True
        End If
        ChartToolStripMenuItem.HideDropDown()
        drawChart(0)
    End Sub

    Private Sub separateNodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles separateNodesToolStripMenuItem.Click, sepNodesFloatAxisToolStripMenuItem.Click, sepNodesLockAxisToolStripMenuItem.Click

        ' Three menu items share this handler: the parent mode item and its Float and Lock
        ' children.
        Dim selectedButton As ToolStripMenuItem = sender
        ' A Lock or Float item (Lock is checked from the start) turns the mode on while it is off.
        selectedButton.Checked = Not (selectedButton.Checked And separateNodesToolStripMenuItem.Checked)

        ' True when the click switches the mode on or changes the axis style. For the parent item,
        ' the line above simply toggles its check.
        If selectedButton.Checked Then

            'ensure sibling menus are consistent
            RemoveHandler separateNodesToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click
            RemoveHandler sepNodesFloatAxisToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click
            RemoveHandler sepNodesLockAxisToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click
            separateNodesToolStripMenuItem.Checked = True
            ' Float and Lock exclude each other. Clicking the parent counts as the non-Float
            ' branch, so it clears Float and leaves Lock as it was.
            If selectedButton.Name = "sepNodesFloatAxisToolStripMenuItem" Then
                sepNodesLockAxisToolStripMenuItem.Checked = Not selectedButton.Checked
            Else
                sepNodesFloatAxisToolStripMenuItem.Checked = Not selectedButton.Checked
            End If
            AddHandler separateNodesToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click
            AddHandler sepNodesFloatAxisToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click
            AddHandler sepNodesLockAxisToolStripMenuItem.Click, AddressOf separateNodesToolStripMenuItem_Click

        End If
        ' Separate nodes and separate days cannot both be on, and this mode charts one class at a
        ' time.
        If separateNodesToolStripMenuItem.Checked Then
            separateDaysToolStripMenuItem.Checked = False
            selectorLock = True  'To ensure the selctor event processing doesn't execute for every item selection/deselection

            ' Requires at least one selected class. The first selected index is kept, and the rest
            ' are dropped when the list switches to single selection.
            Dim theItem As Integer = classesListBox.SelectedIndices(0)
            classesListBox.SelectedItems.Clear()
            classesListBox.SelectionMode = SelectionMode.One
            selectorLock = False
            'this restores the item that was selected before switching modes, seems to work better this way
            classesListBox.SetSelected(theItem, True)
            ' Day controls are only offered when the sample spans more than one day.
            If numberOfSampleDays > 1 Then
                daysControlPanel.Visible = True
                singleDayRB.Enabled = True
            End If
            ' Any item other than Float, including the parent, locks the y-axis across charts.
            If selectedButton.Name = "sepNodesFloatAxisToolStripMenuItem" Then
                crossChartYAxisLockChkB.Checked = False
            Else
                crossChartYAxisLockChkB.Checked = True
            End If
        Else
            If numberOfSampleDays > 1 Then
                daysControlPanel.Visible = True
                singleDayRB.Enabled = True
            End If
            ' Turning the mode off restores multi-selection without touching the current
            ' selection.
            classesListBox.SelectionMode = SelectionMode.MultiExtended
        End If
        ChartToolStripMenuItem.HideDropDown()
        drawChart(0)
    End Sub

    Private Sub separateDaysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles separateDaysToolStripMenuItem.Click, sepDaysLockAxisToolStripMenuItem.Click, sepDaysFloatAxisToolStripMenuItem.Click

        ' Mirrors the separate-nodes handler, with the days menu items and extra day-control
        ' handling.
        Dim selectedButton As ToolStripMenuItem = sender
        ' A Lock or Float item (Lock is checked from the start) turns the mode on while it is off.
        selectedButton.Checked = Not (selectedButton.Checked And separateDaysToolStripMenuItem.Checked)

        If selectedButton.Checked Then
            'ensure sibling menus are consistent
            RemoveHandler separateDaysToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click
            RemoveHandler sepDaysFloatAxisToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click
            RemoveHandler sepDaysLockAxisToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click
            separateDaysToolStripMenuItem.Checked = True  'ensure basic element validates check state
            If selectedButton.Checked Then
                If selectedButton.Name = "sepDaysFloatAxisToolStripMenuItem" Then
                    sepDaysLockAxisToolStripMenuItem.Checked = Not selectedButton.Checked
                Else
                    sepDaysFloatAxisToolStripMenuItem.Checked = Not selectedButton.Checked
                End If
            End If
            AddHandler separateDaysToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click
            AddHandler sepDaysFloatAxisToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click
            AddHandler sepDaysLockAxisToolStripMenuItem.Click, AddressOf separateDaysToolStripMenuItem_Click

            ' oldDayView is set to "single" only after resetTimesIfNeeded("single") has run.
            resetTimesIfNeeded("single")
            oldDayView = "single"
        End If

        Dim theItem As Integer
        ' In this mode each day is charted separately, so separate nodes is switched off and the
        ' day navigation is reset.
        If separateDaysToolStripMenuItem.Checked Then

            'turn off separate node processing
            separateNodesToolStripMenuItem.Checked = False

            'switch the day controls to all days if single day was selected
            If singleDayRB.Checked Then
                ' Setting a RadioButton's Checked raises CheckedChanged, so the handlers are
                ' detached while All Days is forced on.
                RemoveHandler singleDayRB.CheckedChanged, AddressOf daysRadioButtons_CheckedChanged
                RemoveHandler allDaysRB.CheckedChanged, AddressOf daysRadioButtons_CheckedChanged

                allDaysRB.Checked = True
                prevDayLab.Visible = False
                nextDayLab.Visible = False

                AddHandler singleDayRB.CheckedChanged, AddressOf daysRadioButtons_CheckedChanged
                AddHandler allDaysRB.CheckedChanged, AddressOf daysRadioButtons_CheckedChanged

            End If

            'Need to "trick" the listbox into only allowing 1 selection at a time
            selectorLock = True  'To ensure the selctor event processing doesn't execute for every item selection/deselection
            ' The day controls panel is hidden because days are no longer chosen individually.
            daysControlPanel.Visible = False
            ' Requires at least one selected class. Only the first one survives the switch to
            ' single selection.
            theItem = classesListBox.SelectedIndices(0)
            classesListBox.SelectedItems.Clear()
            classesListBox.SelectionMode = SelectionMode.One
            selectorLock = False
            If selectedButton.Name = "sepDaysFloatAxisToolStripMenuItem" Then
                crossChartYAxisLockChkB.Checked = False
            Else
                crossChartYAxisLockChkB.Checked = True
            End If
        Else
            ' Leaving the mode: multi-selection returns, and when there are several days the view
            ' goes back to the first day with Previous disabled and Next enabled.
            singleDayRB.Enabled = True
            selectedButton.Checked = False
            classesListBox.SelectionMode = SelectionMode.MultiExtended
            If numberOfSampleDays > 1 Then
                currentDayIndex = 0
                If currentDayIndex = 0 Then
                    prevDayLab.Enabled = False
                End If
                nextDayLab.Enabled = True
                daysControlPanel.Visible = True
            End If


            ' Nothing is cleared on this branch, so the first selected index is just remembered
            ' for the redraw below.
            theItem = classesListBox.SelectedIndices(0)

        End If
        ' theItem is set on both branches before this reselection. In the Else branch the item is
        ' already selected, and reselecting it raises no event, so the handler is called to redraw.
        If classesListBox.GetSelected(theItem) Then classesListBox_SelectedIndexChanged(classesListBox, EventArgs.Empty) Else classesListBox.SetSelected(theItem, True)
        ' No drawChart call here; the redraw comes through the classesListBox reselection or the
        ' direct handler call above.
        ChartToolStripMenuItem.HideDropDown()
    End Sub

    ''' <summary>
    ''' Clicking while checked only removes the check mark and leaves the node selection unchanged.
    ''' Otherwise every node is selected.
    ''' </summary>
    Private Sub allNodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles allNodesToolStripMenuItem.Click
        If allNodesToolStripMenuItem.Checked Then
            allNodesToolStripMenuItem.Checked = False
            Exit Sub
        End If
        allNodesToolStripMenuItem.Checked = True
        ' Detached so that adding each item to SelectedItems does not run the per-selection
        ' rebuild and redraw once per node.
        RemoveHandler nodesListBox.SelectedIndexChanged, AddressOf nodesListBox_SelectedIndexChanged

        listOfSelectedNodes.Clear()
        For Each myNode As String In nodesListBox.Items
            listOfSelectedNodes.Add(myNode)
        Next

        ' listOfSelectedNodes now holds every item, so this loop selects the whole list box.
        For Each myNode As String In listOfSelectedNodes
            nodesListBox.SelectedItems.Add(myNode)
        Next

        ' Separate-nodes mode needs at least two nodes to compare.
        If listOfSelectedNodes.Count > 1 Then
            separateNodesToolStripMenuItem.Enabled = True
        Else
            separateNodesToolStripMenuItem.Enabled = False
        End If

        nodesListBox.Visible = False
        AddHandler nodesListBox.SelectedIndexChanged, AddressOf nodesListBox_SelectedIndexChanged
        ' Sorted after the list box is filled, so only the list order changes, not the selection
        ' order.
        listOfSelectedNodes.Sort()

        ' The fields are rebuilt for the new node set before the single redraw.
        listOfFieldsToGraph = prepareDataToGraph()
        drawChart(0)
    End Sub

    Private Sub SelectedNodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectedNodesToolStripMenuItem.Click
        'make the nodes list box visible, as it is currently hidden - this provides additional space for the graph
        nodesListBox.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds listOfSelectedNodes from the current selection and keeps the All Nodes check and
    ''' the separate-nodes option in step with it.
    ''' </summary>
    Private Sub nodesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nodesListBox.SelectedIndexChanged

        listOfSelectedNodes.Clear()
        RemoveHandler allNodesToolStripMenuItem.Click, AddressOf allNodesToolStripMenuItem_Click
        For Each myNode As String In nodesListBox.SelectedItems
            listOfSelectedNodes.Add(myNode)
        Next

        'deselect all nodes option if at least one node is de-selected and all nodes was previously checked
        If listOfSelectedNodes.Count < nodesListBox.Items.Count Then
            ' All Nodes stays checked only when every item is selected: 3 of 5 selected clears it,
            ' 5 of 5 sets it.
            allNodesToolStripMenuItem.Checked = False
        Else
            allNodesToolStripMenuItem.Checked = True
        End If

        If listOfSelectedNodes.Count > 1 Then
            separateNodesToolStripMenuItem.Enabled = True
        Else
            separateNodesToolStripMenuItem.Enabled = False
        End If

        AddHandler allNodesToolStripMenuItem.Click, AddressOf allNodesToolStripMenuItem_Click

        ' The list box hides itself after each change to leave room for the chart; Selected Nodes
        ' shows it again.
        nodesListBox.Visible = False
        ' The list is sorted before the selectorLock exit, so it is ordered even when no redraw
        ' happens.
        listOfSelectedNodes.Sort()

        ' While buildControls refills the lists the selectors still hold the last load's choices,
        ' so the chart is left to the class selection that follows it.
        If selectorLock Then Exit Sub
        listOfFieldsToGraph = prepareDataToGraph()

        drawChart(0)

    End Sub



    Private Sub shadowSetsSelectorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles componentDisksToolStripMenuItem.Click
        ' The toggled check is read during the class-list rebuild that follows.
        componentDisksToolStripMenuItem.Checked = Not componentDisksToolStripMenuItem.Checked

        ' hack - need to rebuild the listbox view
        classesListBox_SelectedIndexChanged(classesListBox, EventArgs.Empty)

        nodesToolStripMenuItem.HideDropDown()

    End Sub

    ''' <summary>
    ''' Picks which shadow rule set is active. Only the item named "AToolStripMenuItem" selects
    ''' entry 0; any other item selects entry 1.
    ''' </summary>
    Private Sub activeShadowSetListSelectorToolStripMenuItem_DropDownClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles ActiveShadowSetListToolStripMenuItem.DropDownItemClicked
        Dim checkedItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)

        For Each ShadowSetReportList As ToolStripMenuItem In ActiveShadowSetListToolStripMenuItem.DropDownItems
            ShadowSetReportList.Checked = False
        Next

        checkedItem.Checked = True
        If checkedItem.Name = "AToolStripMenuItem" Then
            shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)
        Else
            shadowRuleSetActive = shadowRuleSetsForThisConfiguration(1)
        End If

        ' Shadow set selectors are rebuilt at position 0 for the newly active rule set.
        rebuildShadowDataSelectors("shadow_sets", 0)

        ' Direct-attached disk status is recomputed before the member selectors are rebuilt.
        shadowDirectAttachedDisks = checkDirectDiskStatus()
        Dim i As Integer
        ' With one class selected its position is 0. With several, the position of "Shadow Sets"
        ' in the selection is used, so a selection of "CPU" then "Shadow Sets" gives 1. With no
        ' selection no members are rebuilt.
        If classesListBox.SelectedItems().Count = 1 Then
            rebuildShadowDataSelectors("shadow_set_members", 0)
        Else
            If classesListBox.SelectedItems().Count > 1 Then
                For i = 0 To classesListBox.SelectedItems().Count - 1
                    If classesListBox.SelectedItems().Item(i).ToString = "Shadow Sets" Then
                        rebuildShadowDataSelectors("shadow_set_members", i)
                    End If
                Next i
            End If
        End If

        ' The field list is prepared from the rebuilt selectors, then drawn.
        listOfFieldsToGraph = prepareDataToGraph()
        drawChart(0)
        shadowSetsToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub ShadowSetMemberMountDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShadowSetMemberMountDetailsToolStripMenuItem.Click
        ' Shows the shadow set details form without blocking the chart.
        showShadowSets.Show()
        shadowSetsToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub listOfFilesProcessedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListOfFilesProcessedToolStripMenuItem.Click
        showFiles.Show()
        ShowDataToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub RawDataTablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RawDataTablesToolStripMenuItem.Click
        data_view.Show()
        ShowDataToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub configDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles configDataToolStripMenuItem.Click
        showConfig.Show()
        configDataToolStripMenuItem.HideDropDown()
    End Sub
    Private Sub versionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles versionToolStripMenuItem.Click
        ' When the application is network deployed, the deployment version is shown as the build;
        ' otherwise Application.ProductVersion is.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            MsgBox("T4 Viewer by Jane Roe and John Doe" + vbCrLf + vbCrLf + "Version " + versionNumber + " - Build:" + My.Application.Deployment.CurrentVersion.ToString, MsgBoxStyle.OkOnly, "Version Number").ToString()
        Else
            MsgBox("T4 Viewer by Jane Roe and John Doe" + vbCrLf + vbCrLf + "Version " + versionNumber + " - Build:" + Application.ProductVersion.ToString, MsgBoxStyle.OkOnly, "Version Number").ToString()
        End If


        versionToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub knownLimitationsMenuItem_Click(sender As Object, e As EventArgs) Handles limitationsToolStripMenuItem.Click

        ' A fixed text message with nothing computed.
        MsgBox("The following limitations currently exist in the tool." +
               vbCrLf + "1. Times are always shown in 24-hour format irrespective of the settings for time in the local PC. However, date formats DO conform to local settings" +
               vbCrLf + "2. When selecting data across multiple fields and multiple devices the resource And processing capabilities of the PC may be exceeded." +
        vbCrLf + "3. The current version of the tool does not support samples that comprise non-contiguous days " +
        vbCrLf + "4. All data capture times are truncated to the sample interval." +
        vbCrLf + "5. Full shadow Set processing Is limited To directly connected disks." +
        vbCrLf + "6.1 The T4 viewer is unresponsive when trying to abort or cancel during file pre-processing." +
        vbCrLf + "6.2 Background Shadow Set processing can only be cancelled by exiting the tool. " +
        vbCrLf + "6.3 Zoom emphasis and the multi-timeframe rectangles do not draw for charts containing large value data samples (>3000000000)." +
        vbCrLf + "Please see the T4 Viewer Overview for more details.", MsgBoxStyle.OkOnly, "Limitations")

    End Sub

    Private Sub setDebugLevelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles setDebugLevelToolStripMenuItem.Click
        ' A message appears only when the dialog returns OK, naming the entry in
        ' common_data.debugHash for the current debugLevel.
        If debugLevelForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            MsgBox("Debug level Set To " + common_data.debugHash(common_data.debugLevel).ToString(), MsgBoxStyle.OkOnly)
        End If
        versionToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub viewAndManageLogfilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles viewAndManageLogfilesToolStripMenuItem.Click
        ' Opened modally, so the chart waits until the log file dialog closes.
        manageLogFiles.ShowDialog()
    End Sub

    ''' <summary>
    ''' The button's text doubles as state: text without "Timeframes" means first use and only opens
    ''' the panel. Later clicks restart multi-timeframe selection from scratch, but only when the
    ''' chart has data.
    ''' </summary>
    Private Sub multiTimeFramesButton_Click(sender As Object, e As EventArgs) Handles multiTimeFramesButton.Click
        Dim annotation As Annotation

        ' dgvLock stays True for the whole handler and is cleared at the end on every path,
        ' including the "No Data" case where nothing else changes.
        dgvLock = True

        If Not multiTimeFramesButton.Text.Contains("Timeframes") Then

            timeControlsPanel.Visible = False
            multiTimesPanel.Visible = True
            multiTimesMode = True
            multiTimeFramesButton.Visible = False
            multiTimeFramesButton.Text = "Timeframes"
        Else
            ' A chart titled "No Data" has no times to frame, so the click does nothing.
            If pChart.Titles(0).Text <> "No Data" Then
                resetTimes(False)
                multiTimesPanel.Visible = True
                timeControlsPanel.Visible = False
                multiTimesMode = True
                multiTimesIndex = 0
                multiTimeFramesButton.Text = "Timeframes"
                multiTimeFramesButton.Visible = False

                ' Existing timeframe rows and their chart annotations are cleared together so they
                ' cannot drift apart.
                timeListDGV.Rows.Clear()

                'remove any existing time annotations
                Dim removableAnnotations As New List(Of Annotation)
                ' Matches are collected first and removed afterwards, because removing from
                ' pChart.Annotations inside its own For Each would break the enumeration.
                For Each annotation In pChart.Annotations
                    ' Like "time*" matches any annotation name that begins with "time".
                    If annotation.Name Like "time*" Then
                        removableAnnotations.Add(annotation)
                    End If
                Next
                For Each removable In removableAnnotations
                    pChart.Annotations.Remove(removable)
                Next

                addMultiFrameButton.Enabled = True

                ' Calls the add handler directly to create the first timeframe row, which requires
                ' the button to be enabled on the line above.
                addMultiFrameButton_Click(sender, EventArgs.Empty)

                ' The zoom label and Reset Zoom show that multiple ranges are now active.
                zoomTimeLabel.Visible = True
                zoomTimeLabel.Text = "Multiple Ranges"
                resetZoomToolStripMenuItem.Enabled = True
            End If
        End If
        dgvLock = False
    End Sub


End Class
