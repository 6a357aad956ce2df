' This partial class covers four jobs: dragging the chart's floating panels, closing the legend,
' saving and recalling chart "recipes", and reporting shadow-processing progress. A drag on a
' panel or its title label moves the owning panel, keeps it inside the form and below the menu
' strip, and stores some of the new positions in form-level fields. Saving writes the current
' node, category, selection, shadow and time-range state as "...Key = value" lines to a .t4r file.
' It then adds a recall menu item whose Tag holds the file path. Recalling that item clears the
' same state, reads the lines back and reselects classes in classesListBox, holding selectorLock
' until just before the last selection.
Imports System.IO

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    Public Delegate Sub progBarDelegate()

    ''' <summary>
    ''' The drag offset is the mouse position minus mouseLocation, which is not updated here.
    ''' Because e.Location is relative to the sender and the sender moves with the panel, the offset
    ''' stays relative to the grab point.
    ''' </summary>
    Private Sub moveablePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles yAxisPanelLab.MouseMove, legendTitle.MouseMove, legendPanel.MouseMove, yaxisControlsPanel.MouseMove, chart3DControlsTitle.MouseMove, chart3DControlsPanel.MouseMove, timeFramesTitleLab.MouseMove, multiTimesPanel.MouseMove
        Dim sourcePanel As Panel
        Dim keepPanelOnScreen As Boolean
        Dim x, y, new_x, new_y As Integer

        'only allow move if mouse is not in any resizing process
        If resizeLock Or selectorLock Then
            ' A drag never starts while a resize is running or while a recipe is being recalled,
            ' which sets selectorLock.
            Exit Sub
        End If
        'only allow move on left mouse button
        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If

        ' This flag is set only by the right-edge clamp, and only the legend case reads it.
        keepPanelOnScreen = False

        ' figure out which panel is being dragged
        Select Case CType(sender, Control).Name
            ' Each title label stands in for its parent panel. Case Else casts the sender to
            ' Panel, which holds for the four panels named in Handles.
            Case "timeFramesTitleLab"
                sourcePanel = Me.multiTimesPanel

            Case "legendTitle"
                sourcePanel = Me.legendPanel

            Case "yAxisPanelLab"
                sourcePanel = Me.yaxisControlsPanel

            Case "chart3DControlsTitle"
                sourcePanel = Me.chart3DControlsPanel

            Case Else
                sourcePanel = CType(sender, Panel)

        End Select

        ' compute new panel location
        x = e.Location.X - Me.mouseLocation.X
        ' For example, mouseLocation (10,5) and e.Location (25,3) give an offset of (15,-2), so a
        ' panel at (100,200) moves to (115,198).
        y = e.Location.Y - Me.mouseLocation.Y

        new_x = sourcePanel.Location.X + x
        new_y = sourcePanel.Location.Y + y

        ' keep panel on screen
        If new_x > Me.Width - sourcePanel.Width - 16 Then
            ' The trigger is 16 pixels from the right edge, but the panel is placed 8 pixels from
            ' it. With a form 800 wide and a panel 200 wide, new_x 590 passes 584 and is set to
            ' 592.
            new_x = Me.Width - sourcePanel.Width - 8
            keepPanelOnScreen = True
        ElseIf new_x < 0 Then
            new_x = 0
        End If

        ' The top is clamped to 2 pixels below the menu strip.
        If new_y < Me.t4ChartMenuStrip.Height + Me.t4ChartMenuStrip.Top + 2 Then
            new_y = Me.t4ChartMenuStrip.Height + Me.t4ChartMenuStrip.Top + 2
        End If

        'move panel
        Select Case sourcePanel.Name
            Case "multiTimesPanel"
                ' The bottom limit subtracts the panel, menu strip and timeControlsPanel heights
                ' plus 15. With a form height of 600, a panel of 150, a menu of 24 and time
                ' controls of 40, new_y is capped at 371.
                If new_y > Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15 Then
                    new_y = Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15
                End If
                sourcePanel.Location = New Point(new_x, new_y)
                ' The remembered position is kept, and clearing initialTimeFrameListLocation drops
                ' any initial placement value.
                timePanelLocation = sourcePanel.Location
                initialTimeFrameListLocation = ""
            Case "chart3DControlsPanel"
                If new_y > Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15 Then
                    new_y = Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15
                End If
                sourcePanel.Location = New Point(new_x, new_y)
                ' The 3D controls panel position is remembered the same way as the time-frame
                ' panel's.
                chart3DControlsLocation = sourcePanel.Location
            Case "legendPanel"
                If new_y > Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15 Then
                    new_y = Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15
                End If
                sourcePanel.Location = New Point(new_x, new_y)

                'reset legend
                If (keepPanelOnScreen And Not legendRightToolStripMenuItem.Checked) Then
                    resetLegendSizesAndLocation(legendRightToolStripMenuItem)
                    drawChart(0)
                Else
                    If resetLegendSizesAndLocation(legendFloatToolStripMenuItem) = "Moved" Then
                        drawChart(0)
                    End If
                End If

            Case Else
                If new_y > Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15 Then
                    new_y = Me.Height - sourcePanel.Height - Me.t4ChartMenuStrip.Height - Me.timeControlsPanel.Height - 15
                End If
                sourcePanel.Location = New Point(new_x, new_y)

        End Select
    End Sub

    Private Sub closeLegendButton_Click(sender As Object, e As EventArgs) Handles closeLegendButton.Click
        ' Closing the legend applies the "None" layout and redraws the chart.
        resetLegendSizesAndLocation(legendNoneToolStripMenuItem)
        drawChart(0)
    End Sub

    Private Sub saveRecipeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles saveRecipeToolStripMenuItem.Click
        ' Recipes live in a T4_Recipes subfolder of the folder returned by checkRootFolder, which
        ' is created on first save.
        Dim chartRecipeFolder As String = checkRootFolder() + "\T4_Recipes"
        If Not Directory.Exists(chartRecipeFolder) Then
            Directory.CreateDirectory(chartRecipeFolder)
        End If
        ' The default name counts the existing recall items, so with three saved recipes it offers
        ' "Recipe 3".
        Dim n As Integer = recallRecipeToolStripMenuItem.DropDownItems.Count
        Dim newRecipeName, newRecipeFullFileName As String

        Dim recipeNames As New List(Of String)

        multiLineInputBox.multiLineTitle = "Recipe Name"
        multiLineInputBox.promptString.Add("Enter name for Recipe")
        multiLineInputBox.defaultValue.Add("Recipe " + n.ToString())
        For Each ci As ToolStripMenuItem In recallRecipeToolStripMenuItem.DropDownItems
            recipeNames.Add(ci.Text)
        Next
        ' These characters include the separators the recipe format uses (":" in key pairs, "^" in
        ' time ranges, "," in categories) and path characters, so a name cannot break the file
        ' name or the line parsing.
        multiLineInputBox.invalidCharacters.Add(":")
        multiLineInputBox.invalidCharacters.Add("|")
        multiLineInputBox.invalidCharacters.Add("\")
        multiLineInputBox.invalidCharacters.Add("/")
        multiLineInputBox.invalidCharacters.Add("^")
        multiLineInputBox.invalidCharacters.Add("(")
        multiLineInputBox.invalidCharacters.Add(")")
        multiLineInputBox.invalidCharacters.Add("&")
        multiLineInputBox.invalidCharacters.Add("%")
        multiLineInputBox.invalidCharacters.Add("*")
        multiLineInputBox.invalidCharacters.Add("#")
        multiLineInputBox.invalidCharacters.Add(",")
        multiLineInputBox.inputValueMaximumCharacterCount.Add(20)

        If multiLineInputBox.ShowDialog() = DialogResult.OK Then
            newRecipeName = multiLineInputBox.returnValue(0)
            newRecipeFullFileName = chartRecipeFolder & "\" + newRecipeName + ".t4r"

            ' This StreamWriter constructor overwrites any existing file with the same name.
            Dim writer As StreamWriter = New StreamWriter(newRecipeFullFileName)
            ' The header, the "Name:" line and the dashes contain no "=", so recall skips them.
            writer.WriteLine("T4 Viewer Recipe file")
            writer.WriteLine("Name:" + newRecipeName)
            writer.WriteLine("------------")
            For Each selectedNode As String In Me.listOfSelectedNodes
                writer.WriteLine("...Node = " + selectedNode)
            Next
            ' All three category slots go on one comma-joined line, and recall splits them back by
            ' position.
            writer.WriteLine("...Category = " + Me.lastSelectedCategoryNames(0) + "," + Me.lastSelectedCategoryNames(1) + "," + Me.lastSelectedCategoryNames(2))
            For Each catItem As String In selectedCategoryItemsHash.Keys
                writer.WriteLine("...CategoryItem = " + catItem + ":" + selectedCategoryItemsHash(catItem).ToString())
            Next
            For Each availItem As String In selectedItemsAvailableItemsHash.Keys
                writer.WriteLine("...SelectedItems = " + availItem + ":" + selectedItemsAvailableItemsHash(availItem).ToString())
            Next
            writer.WriteLine("...SelectedShadowSets = " + selectedShadowMemory)
            writer.WriteLine("...SelectedShadowItems = " + selectedShadowItemMemory)
            For Each shadowClass As String In selectedShadowMembersHash.Keys
                writer.WriteLine("...SelectedShadowMember = " + shadowClass + ":" + selectedShadowMembersHash(shadowClass).ToString())
            Next
            ' The literal "True" is what recall compares against.
            writer.WriteLine("...systemMaxMemory = " + If(systemMaxMemory = True, "True", "False"))

            Dim rangeStart, rangeEnd, startTime, sTime, eTime As String
            ' With a single row, each cell keeps only the text after its first space, dropping any
            ' leading part such as a day.
            If timeListDGV.Rows.Count = 1 Then
                rangeStart = timeListDGV.Rows(0).Cells(0).Value.ToString().Trim()
                rangeEnd = timeListDGV.Rows(0).Cells(1).Value.ToString().Trim()
                If rangeStart.Contains(" ") Then
                    rangeStart = rangeStart.Split(" ")(1)
                End If
                If rangeEnd.Contains(" ") Then
                    rangeEnd = rangeEnd.Split(" ")(1)
                End If
                writer.WriteLine("...TimeRange = " + rangeStart + "^" + rangeEnd)
            Else
                ' The first frame written must start at or after midnight.
                startTime = "00:00:00"
                Dim timeFrames As New List(Of String)
                For Each row As DataGridViewRow In timeListDGV.Rows
                    sTime = row.Cells(0).Value.ToString().Trim()
                    If sTime.Contains(" ") Then
                        sTime = sTime.Split(" ")(1)
                    End If
                    eTime = row.Cells(1).Value.ToString().Trim()
                    If eTime.Contains(" ") Then
                        eTime = eTime.Split(" ")(1)
                    End If
                    timeFrames.Add(sTime + "^" + eTime)
                Next
                'make sure times are in order from earliest to latest
                timeFrames.Sort()
                For Each i As String In timeFrames
                    ' A frame is written only if it starts at or after the end of the last frame
                    ' written, so overlapping frames are dropped. Sorted 08:00:00^10:00:00,
                    ' 09:00:00^11:00:00 and 10:00:00^12:00:00 keep the first and third.
                    If i.Split("^")(0) >= startTime Then
                        writer.WriteLine("...TimeRange = " + i)
                        startTime = i.Split("^")(1)
                    End If
                Next
            End If

            ' Closing the writer flushes the lines to disk before the menu item points at the
            ' file.
            writer.Close()

            'update recall recipe submenu
            Dim newMenuItem As New ToolStripMenuItem
            With newMenuItem
                .Name = newRecipeName
                .Text = newRecipeName
                ' The recall handler reads the full path from Tag.
                .Tag = newRecipeFullFileName
            End With
            recallRecipeToolStripMenuItem.DropDownItems.Add(newMenuItem)
        End If
    End Sub

    Private Sub recallRecipeToolStripMenuItem_DDClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles recallRecipeToolStripMenuItem.DropDownItemClicked
        Dim recipeMenuItem As ToolStripMenuItem = CType(e.ClickedItem, System.Windows.Forms.ToolStripMenuItem)
        ' The Tag set when the recipe was saved supplies the file path.
        Dim recipeFileFullName As String = recipeMenuItem.Tag.ToString()
        Dim valuePair() As String
        Dim fileHeaderItem, fileHeaderValue As String
        Dim recipeFileInfo As New FileInfo(recipeFileFullName)
        If recipeFileInfo.Exists Then
            ' The lock is held for the whole load, which also blocks panel drags.
            selectorLock = True
            Dim reader As StreamReader = New StreamReader(recipeFileInfo.FullName)
            ' All recalled state is reset first, so keys absent from the file leave empty strings,
            ' -1 indexes and empty hashes.
            listOfSelectedNodes.Clear()
            lastSelectedCategoryItems(0) = -1
            lastSelectedCategoryItems(1) = -1
            lastSelectedCategoryItems(2) = -1
            lastSelectedCategoryNames(0) = ""
            lastSelectedCategoryNames(1) = ""
            lastSelectedCategoryNames(2) = ""
            selectedCategoryItemsHash.Clear()
            selectedItemsAvailableItemsHash.Clear()
            selectedShadowMemory = ""
            selectedShadowItemMemory = ""
            selectedShadowMembersHash.Clear()
            timeListDGV.Rows.Clear()
            Do
                fileHeaderItem = reader.ReadLine()
                If fileHeaderItem IsNot Nothing Then

                    ' Only the text between the first and second "=" is used as the value, and
                    ' lines without "=" are ignored.
                    valuePair = fileHeaderItem.Split("=")
                    If valuePair.Count > 1 Then
                        fileHeaderValue = valuePair(1).Trim()
                        Select Case valuePair(0).Trim()
                            Case "...Node"
                                listOfSelectedNodes.Add(fileHeaderValue)

                            Case "...Category"
                                lastSelectedCategoryNames(0) = fileHeaderValue.Split(",")(0)
                                lastSelectedCategoryNames(1) = fileHeaderValue.Split(",")(1)
                                lastSelectedCategoryNames(2) = fileHeaderValue.Split(",")(2)
                                Dim classListIndex As Integer = 0
                                For Each item As String In classesListBox.Items
                                    ' Saved names are mapped through classNameHash to list text
                                    ' and matched against classesListBox to find their indexes. A
                                    ' name with no match leaves its index at -1.
                                    If (lastSelectedCategoryNames(0) <> "") AndAlso (item = classNameHash(lastSelectedCategoryNames(0)).ToString()) Then
                                        lastSelectedCategoryItems(0) = classListIndex
                                    End If
                                    If (lastSelectedCategoryNames(1) <> "") AndAlso (item = classNameHash(lastSelectedCategoryNames(1)).ToString()) Then
                                        lastSelectedCategoryItems(1) = classListIndex
                                    End If
                                    If (lastSelectedCategoryNames(2) <> "") AndAlso (item = classNameHash(lastSelectedCategoryNames(2)).ToString()) Then
                                        lastSelectedCategoryItems(2) = classListIndex
                                    End If
                                    classListIndex += 1
                                Next

                            Case "...CategoryItem"
                                ' The hash stores the part after ":" as a string. Add throws if a
                                ' key appears twice in the file.
                                selectedCategoryItemsHash.Add(fileHeaderValue.Split(":")(0), fileHeaderValue.Split(":")(1))

                            Case "...SelectedItems"
                                selectedItemsAvailableItemsHash.Add(fileHeaderValue.Split(":")(0), fileHeaderValue.Split(":")(1))

                            Case "...SelectedShadowSets"
                                selectedShadowMemory = fileHeaderValue

                            Case "...SelectedShadowItems"
                                selectedShadowItemMemory = fileHeaderValue

                            Case "...SelectedShadowMember"
                                selectedShadowMembersHash.Add(fileHeaderValue.Split(":")(0), fileHeaderValue.Split(":")(1))

                            Case "...TimeRange"
                                Me.timeListDGV.Rows.Add()
                                ' Each TimeRange line becomes one grid row filling only the start
                                ' and end cells.
                                Me.timeListDGV.Rows(Me.timeListDGV.Rows.Count - 1).Cells(0).Value = fileHeaderValue.Split("^")(0).Trim()
                                Me.timeListDGV.Rows(Me.timeListDGV.Rows.Count - 1).Cells(1).Value = fileHeaderValue.Split("^")(1).Trim()

                            Case "...systemMaxMemory"
                                ' Only the exact text "True" turns this on, and any other value
                                ' turns it off.
                                systemMaxMemory = fileHeaderValue = "True"

                        End Select
                    End If
                End If
            Loop Until fileHeaderItem Is Nothing
            reader.Close()
            ' All Nodes stays ticked only when every node was recalled, so the chart takes the
            ' recalled nodes.
            allNodesToolStripMenuItem.Checked = listOfSelectedNodes.Count = nodesListBox.Items.Count

            selectorLock = True
            'add time/day entry
            If timeListDGV.Rows.Count = 0 Then
                'add first row to time list for default time range
                timeListDGV.Rows.Add()
                ' A recipe with no time ranges falls back to one row covering the chart's start
                ' and end times, with zeros in the other two cells.
                timeListDGV.Rows(0).Cells(0).Value = timeAsString(chartStartTime)
                timeListDGV.Rows(0).Cells(1).Value = timeAsString(chartEndTime)
                timeListDGV.Rows(0).Cells(2).Value = 0
                timeListDGV.Rows(0).Cells(3).Value = 0

            ElseIf timeListDGV.Rows.Count > 1 Then
                'add multiple time frames feature on
                multiTimesPanel.Visible = True
                ' Several recalled ranges switch on multi-time mode, with the index on the last
                ' row.
                multiTimesIndex = timeListDGV.Rows.Count - 1
                multiTimesMode = True
            End If

            'change selected item
            classesListBox.SelectedItems.Clear()
            ' Slot 0 is selected while the lock is still held, and then the lock is released
            ' before the final selection. The selection that runs unlocked is slot 1 if it was
            ' found, otherwise slot 0. Slot 2 is not selected here.
            If (lastSelectedCategoryItems(1) <> -1) Then
                If (lastSelectedCategoryItems(0) <> -1) Then
                    classesListBox.SetSelected(lastSelectedCategoryItems(0), True)
                End If
                selectorLock = False
                classesListBox.SetSelected(lastSelectedCategoryItems(1), True)
            Else
                selectorLock = False
                If (lastSelectedCategoryItems(0) <> -1) Then
                    classesListBox.SetSelected(lastSelectedCategoryItems(0), True)
                End If
            End If
            ' Applied after the recalled class has enabled or disabled the box.
            systemMaxChkB.Checked = systemMaxMemory
        End If
    End Sub

    Private Sub ShadowProcessingPerformanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShadowProcessingPerformanceToolStripMenuItem.Click
        ' The report opens only after shadow processing has recorded a start time.
        If shadowProcessingStartTime <> "" Then
            shadowReportPanel.Top = t4ChartMenuStrip.Top + t4ChartMenuStrip.Height + 2
            shadowReportPanel.Visible = True
            shadStartTimeLab.Text = shadowProcessingStartTime
            shadEndTimeLab.Text = shadowProcessingEndTime

            Dim elapsedTime As TimeSpan
            If shadowProcessingEndTime = "" Then
                ' An empty end time means processing is still running, so elapsed time is measured
                ' up to now.
                elapsedTime = Now.Subtract(DateTime.Parse(shadowProcessingStartTime))
            Else
                elapsedTime = DateTime.Parse(shadowProcessingEndTime).Subtract(DateTime.Parse(shadowProcessingStartTime))
            End If
            ' Int truncates, so 90 seconds shows as 1 minute.
            shadElapsedTimeLab.Text = Int(elapsedTime.TotalMinutes).ToString()


            ' The expected total is the larger of the two shadow list counts times the number of
            ' nodes times the number of sample days. For example, 3 sets, 5 fields, 4 nodes and 2
            ' days give 5 × 4 × 2 = 40.
            Dim numShadowsToProcess As Integer = Math.Max(shadowSetListA.Count, shadowFieldListB.Count) * nodeList.Count * numberOfSampleDays
            Dim numShadowsProcessed As Integer = 0
            For Each nodeID As String In shadowProgressData.Keys
                numShadowsProcessed += shadowProgressData(nodeID)
            Next
            numShadsToProcessLab.Text = numShadowsToProcess.ToString()
            ' The processed count is capped at the expected total, so the report never shows more
            ' done than planned.
            numShadsProcessedLab.Text = Math.Min(numShadowsToProcess, numShadowsProcessed).ToString()
        End If
    End Sub

    Private Sub shadowReportCloseButton_Click(sender As Object, e As EventArgs) Handles shadowReportCloseButton.Click
        ' Closing the report only hides the panel, so reopening it recomputes the figures.
        shadowReportPanel.Visible = False
    End Sub

End Class
