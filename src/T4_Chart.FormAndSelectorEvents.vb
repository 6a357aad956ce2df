Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class T4_Chart
    Inherits Form

    ''' <summary>
    ''' categoryIndex 0 selects the first set of selector controls and 1 selects the second.
    ''' </summary>
    Private Sub switchShadowView(ByVal shadowInView As Boolean, ByVal categoryIndex As Integer)
        Dim dataItemsBoxes As ListBox() = {fieldsListBox, fieldsListBox2}
        Dim shadowSetBoxes As ListBox() = {shadowSetListBox, shadowSetListBox2}
        Dim shadowMemberBoxes As ListBox() = {shadowMemberListBox, shadowMemberListBox2}
        Dim shadowFieldsBoxes As ListBox() = {shadowSetFieldsListBox, shadowSetFieldsListBox2}
        Dim fieldBoxLabels As Label() = {fieldBoxLabel, fieldBoxLabel2}
        Dim availableFieldBoxLabels As Label() = {availableFieldBoxLabel, availableFieldBoxLabel2}
        Dim shadowMemberLabels As Label() = {shadowMemberLabel, shadowMemberLabel2}
        Dim shadowSetLabels As Label() = {shadowSetsLabel, shadowSetsLabel2}

        shadowSetBoxes(categoryIndex).Visible = shadowInView
        ' The member list is shown only when component disks are enabled in the menu, and it is
        ' always hidden outside shadow view.
        If componentDisksToolStripMenuItem.Checked Then
            shadowMemberBoxes(categoryIndex).Visible = shadowInView
            shadowMemberLabels(categoryIndex).Visible = shadowInView
        Else
            shadowMemberBoxes(categoryIndex).Visible = False
            shadowMemberLabels(categoryIndex).Visible = False
        End If

        shadowFieldsBoxes(categoryIndex).Visible = shadowInView
        dataItemsBoxes(categoryIndex).Visible = Not (shadowInView)

        shadowSetLabels(categoryIndex).Visible = shadowInView
        availableFieldBoxLabels(categoryIndex).Visible = Not (shadowInView)
        If shadowInView Then fieldBoxLabels(categoryIndex).Text = "Shadowing Fields"
        ' Entering shadow view hides the data items box, and its selection is cleared so the
        ' hidden box holds none.
        If Not dataItemsBoxes(categoryIndex).Visible Then dataItemsBoxes(categoryIndex).ClearSelected()
        ' Visibility changed, so the layout is recalculated.
        resizeControls()
    End Sub
 
    ''' <summary>
    ''' The title is written only when the sub-item box is being shown.
    ''' </summary>
    Private Sub switchSubFieldView(ByVal subFieldsInView As Boolean, ByVal categoryIndex As Integer, ByVal itemsListBoxTitle As String)
        Dim availableFieldItemsBoxes As ListBox() = {availableFieldItemsListBox, availableFieldItemsListBox2}
        Dim availableFieldBoxLabels As Label() = {availableFieldBoxLabel, availableFieldBoxLabel2}

        availableFieldItemsBoxes(categoryIndex).Visible = subFieldsInView
        availableFieldBoxLabels(categoryIndex).Visible = subFieldsInView
        If availableFieldBoxLabels(categoryIndex).Visible Then availableFieldBoxLabels(categoryIndex).Text = itemsListBoxTitle
        resizeControls()
    End Sub

    Private Sub t4_Chart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'at this early stage there is very limited screen characteristics available as the drawing runs concurrently with sizeEnvironment()
        'just define locks here.
        resizeLock = True
        selectorLock = True
        chartLock = False
        dgvLock = False

        shadowSetListBox.Visible = False
        shadowMemberListBox.Visible = False
        shadowSetFieldsListBox.Visible = False
        lastSeriesHighlighted = ""
        '******************************************************************************
        'can't go any further without an INI file
        '******************************************************************************
        checkINIFile()

        '******************************************************************************
        'initialise module level variables that derive from userINI
        '******************************************************************************
        setDateFormats()

        ' Without a usable root folder, files go to the user profile folder instead.
        If rootFolder = "" OrElse Not System.IO.Directory.Exists(rootFolder) Then
            MsgBox("The root folder is not defined or can't be found.  " &
                   "This is the location used to store error logs, " &
                   "shadow definitions and recipes. Files will be stored in home folder.  " &
                   "To set a root folder please go to Customisation and Other Preferences.",
                    MsgBoxStyle.OkOnly, "Root folder not found")
            rootFolder = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        End If

        '******************************************************************************
        'set up the graph
        '******************************************************************************

        classesListBox.Items.Clear()
    End Sub

    Private Sub t4_Chart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
                              Handles Me.Resize
        resizeControls()
    End Sub

    Private Sub t4_Chart_EndOfResize(sender As Object, e As EventArgs) _
                       Handles Me.ResizeEnd
        resetLegendSizesAndLocation(Nothing)
        ' Tick count is about one per 50 pixels of form width, rounded to the nearest multiple of
        ' 5. For a width of 1200: 1200/50 = 24, 24/5 = 4.8, which rounds to 5, giving 25.
        tickCountOverride = CInt(Int(Math.Round(CInt(Me.Width / 50) / 5, 0) * 5))
        ' Redraws only when the rounded tick count changes, so a resize that ends at a similar
        ' width leaves the chart as it is.
        If tickCountLast <> tickCountOverride Then
            tickCountLast = tickCountOverride

            ' In multi-frame mode, times are reset and redrawn, then the multi-frame action is run
            ' again. With the zoom box showing, the chart is redrawn without calling resetTimes.
            If multiTimesPanel.Visible And addMultiFrameButton.Enabled = True Then
                resetTimes(False)
                drawChart(0)
                multiTimeFramesButton_Click(multiTimeFramesButton, EventArgs.Empty)
            ElseIf multiTimesPanel.Visible And chartZoomBoxVisible Then
                drawChart(0)
            Else
                resetTimes(False)
                drawChart(0)
            End If
        End If
    End Sub

    Private Sub t4_Chart_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                              Handles Me.Shown
        '******************************************************************************
        'now get the environment sized 
        'this includes the set-up of the telemetry from the stored dataset
        'This sets the chart limits
        '******************************************************************************
        If sizeEnvironment() Then
            '******************************************************************************
            'build categories and fields 
            'use existing settings where possible or settings from a recipe
            '******************************************************************************
            selectorLock = True
            ' selectorLock keeps the SelectedIndexChanged handlers from reacting while the
            ' controls are filled.
            buildStaticControls()
            enableDisableDataTools(False)
            selectorLock = False

            ' Splitter handlers are attached only after the controls exist.
            AddHandler SplitContainer.SplitterMoved, AddressOf splitContainer_SplitterMoved
            AddHandler sidePanelSplitContainer.SplitterMoved, AddressOf splitContainer_SplitterMoved
            AddHandler Me.Resize, AddressOf t4_Chart_Resize

            '******************************************************************************
            'put back the known states of the form
            '******************************************************************************

            lastSelectedCategoryItems(0) = -1
            lastSelectedCategoryItems(1) = -1
            lastSelectedCategoryItems(2) = -1
            lastSelectedCategoryNames(0) = ""
            lastSelectedCategoryNames(1) = ""
            lastSelectedCategoryNames(2) = ""

            resetColoursAndFonts()

            '******************************************************************************
            ' chart selector controls can be used again and chart drawing is permitted
            '******************************************************************************

            resizeLock = False

            parallelProcessingTimer.Interval = 1000

            resizeControls()


            If debugLevel >= 3 Then errorReporter("Starting", "")

        Else
            ' If sizeEnvironment fails, the form closes without building any selectors.
            Me.Close()
        End If
    End Sub


    Private Sub fieldsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) _
                                                        Handles fieldsListBox.SelectedIndexChanged, fieldsListBox2.SelectedIndexChanged
        '******************************************************************************
        ' there are now two data fields lists (for multiple y_axes)
        ' each is able to offer a new list based on items clicked in the first list
        ' so both need to be handled, adding the second list items to the category items list requires dealing with and identifying the new
        ' items as appropriate when they are de-selected
        '******************************************************************************
        If selectorLock = False Then
            Dim yAxisIndex As Integer = 0
            Dim fieldsBoxes As ListBox() = {fieldsListBox, fieldsListBox2}
            Dim fieldBoxLabels As Label() = {fieldBoxLabel, fieldBoxLabel2}
            Dim availableFieldBoxLabels As Label() = {availableFieldBoxLabel, availableFieldBoxLabel2}
            Dim availableItemsBoxes As ListBox() = {availableFieldItemsListBox, availableFieldItemsListBox2}
            Dim fieldsBox As ListBox = CType(sender, ListBox)
            ' The axis comes from the control name. "fieldsListBox" leaves "", which is not
            ' numeric, so it stays 0. "fieldsListBox2" leaves "2", which gives 1.
            If IsNumeric(fieldsBox.Name.Replace("fieldsListBox", "")) Then
                yAxisIndex = CInt(fieldsBox.Name.Replace("fieldsListBox", "")) - 1
            End If

            '******************************************************************************
            ' is the maximum of permitted fields selected (or about to be selected)
            ' if so warn and un-select
            '******************************************************************************

            If maximumSelectedFields <> 0 AndAlso fieldsBox.SelectedItems.Count > maximumSelectedFields Then
                MsgBox("Too many fields selected - reduce selection", MsgBoxStyle.OkOnly, "To many fields")
                Exit Sub
            End If

            Try
                '************************************************************
                ' if the avaialble items box is visible then data items are being selected, more selection may be needed
                ' clicking on these items will producte the list of fields to chart
                ' if the avaialble items box is NOT visible then fields are being selectect, so just chart the curretn selection
                ' if the available items list has multiple items then a field will be charted for each - check for that first
                '************************************************************

                If availableItemsBoxes(yAxisIndex).Visible Then
                    selectorLock = True

                    Dim currentListItems As String = ""
                    For Each availListItemKey As String In availableItemsBoxes(yAxisIndex).Items
                        currentListItems &= "," & availListItemKey
                    Next

                    'pick up the selected fields and add to the items list and field data structures
                    Dim selectedTelemetry As String = ""


                    '10th Jun 2019 revisions to associate the available items list with the proper component
                    For Each optionItem As String In fieldsBoxes(yAxisIndex).SelectedItems


                        ' Lookup key is the category key, a backslash, and the field name. The
                        ' stored value is a comma-separated list of sub-items.
                        If availableFieldItemsHash.Contains(classNameReverseHash(classesListBox.SelectedItems(yAxisIndex).ToString).ToString + "\" + optionItem) Then

                            For Each optionItemItem As String In availableFieldItemsHash(classNameReverseHash(classesListBox.SelectedItems(yAxisIndex).ToString).ToString + "\" + optionItem).ToString.Split(",")
                                selectedTelemetry &= "," & optionItemItem
                            Next
                        End If
                    Next

                    ' currentListItems is already deduplicated and sorted, so this matches only
                    ' when the collected items arrive in that same order with no repeats. When it
                    ' matches, the list is not rebuilt and the user's current picks are kept.
                    If currentListItems <> selectedTelemetry Then
                        Dim tempItems As List(Of String) = New List(Of String)

                        'create a simple array with the items listed and sort many selected items to make sure they can be found in case caught
                        'available list is sorted and selection sorted to match allowing easy retention or achieving the desired display order.
                        availableItemsBoxes(yAxisIndex).Items.Clear()
                        ' Strips the leading comma. This is reached only when the two lists
                        ' differ. If no selected field has sub-items, selectedTelemetry is empty
                        ' and the list is left empty.
                        If selectedTelemetry.Length > 0 Then selectedTelemetry = selectedTelemetry.Substring(1)
                        For Each squeezedItem As String In selectedTelemetry.Split(",")
                            If selectedTelemetry <> "" AndAlso Not tempItems.Contains(squeezedItem) Then tempItems.Add(squeezedItem)
                        Next
                        tempItems.Sort(New shadowSetNameComparer)
                        For Each sortedItem As String In tempItems
                            availableItemsBoxes(yAxisIndex).Items.Add(sortedItem)
                        Next

                        'check if forced unselection has a set list
                        If availableItemsBoxes(yAxisIndex).Items.Count > 0 Then
                            '18th Jun 2019 selections in the available items list that are saved are selected. Typically the first of the list must be highlighted
                            'now turned on by default from the source file (it is missing)
                            For Each selectedListItemKey As String In fieldsBoxes(yAxisIndex).SelectedItems
                                ' Remembered sub-item selections use a "|" separator in the key,
                                ' unlike the "\" key used for availableFieldItemsHash.
                                Dim selectedKeyHash As String = classNameReverseHash(classesListBox.SelectedItems(yAxisIndex)).ToString + "|" & selectedListItemKey

                                If selectedItemsAvailableItemsHash.ContainsKey(selectedKeyHash) And rememberSelections Then
                                    ' Each matching saved key clears the box before adding its
                                    ' items. With several fields selected, the last matching saved
                                    ' list wins.
                                    availableItemsBoxes(yAxisIndex).SelectedIndex = -1
                                    For Each newSelectedValue As String In selectedItemsAvailableItemsHash(selectedKeyHash).ToString.Split(",")
                                        If availableItemsBoxes(yAxisIndex).Items.Contains(newSelectedValue) Then
                                            availableItemsBoxes(yAxisIndex).SelectedItems.Add(newSelectedValue)
                                        End If
                                    Next
                                End If
                            Next
                            ' With nothing restored, preselect every item, or only the first
                            ' maximumPreselectedFields when that is nonzero and smaller. For
                            ' example, 12 items with a limit of 5 selects indices 0 to 4.
                            If availableItemsBoxes(yAxisIndex).SelectedItems.Count = 0 Then
                                Dim maxDefIndex As Integer = availableItemsBoxes(yAxisIndex).Items.Count - 1
                                If maximumPreselectedFields <> 0 And maximumPreselectedFields < availableItemsBoxes(yAxisIndex).Items.Count Then
                                    maxDefIndex = maximumPreselectedFields - 1
                                End If

                                For indx As Integer = 0 To maxDefIndex
                                    availableItemsBoxes(yAxisIndex).SetSelected(indx, True)
                                Next
                            End If
                        End If
                    Else
                        ' The list is unchanged, so the number of series is fields times items.
                        ' For example, 3 fields × 4 items = 12, which is refused when the limit is
                        ' 10.
                        If maximumSelectedFields <> 0 AndAlso fieldsBox.SelectedItems.Count * availableItemsBoxes(yAxisIndex).SelectedItems.Count > maximumSelectedFields Then
                            MsgBox("Too many items to chart - reduce selection", MsgBoxStyle.OkOnly, "To many items to chart")
                            ' Required before leaving: selectorLock was set True at the start of
                            ' this branch, and leaving it set would make every selector handler
                            ' ignore later clicks.
                            selectorLock = False
                            Exit Sub
                        End If
                    End If

                    ' Unlock first and only then call the items handler directly. That handler
                    ' returns at once while selectorLock is True, and the Items.Add/SetSelected
                    ' calls above did not trigger it because the lock was set.
                    selectorLock = False
                    availableFieldItemsListBox_SelectedIndexChanged(availableItemsBoxes(yAxisIndex), EventArgs.Empty)
                Else
                    'since no more options to pick, this is a pick of a field to graph
                    listOfFieldsToGraph = prepareDataToGraph()
                    drawChart(0)
                End If

                ' Rebuilt as comma-separated names. Substring(1) drops the leading comma.
                Dim currentYAxisListItems As String = ""
                For Each classItemKey As String In fieldsBoxes(yAxisIndex).SelectedItems
                    currentYAxisListItems &= "," & classItemKey
                Next
                If currentYAxisListItems = "" Then
                    ' An empty selection is not stored, so the last remembered field list survives
                    ' clearing the box.
                ElseIf selectedCategoryItemsHash.ContainsKey(classNameReverseHash(classesListBox.SelectedItems(yAxisIndex))) Then
                    selectedCategoryItemsHash(classNameReverseHash(classesListBox.SelectedItems(yAxisIndex))) = currentYAxisListItems.Substring(1)
                Else
                    selectedCategoryItemsHash.Add(classNameReverseHash(classesListBox.SelectedItems(yAxisIndex)), currentYAxisListItems.Substring(1))
                End If
                checkForSystemMax(yAxisIndex)

            Catch ex As Exception
                errorReporter("Field select error", "")
                If debugLevel >= 1 Then errorReporter("   listbox:    " & availableItemsBoxes(yAxisIndex).Name, "")
                If debugLevel >= 2 Then errorReporter("   no items/first item: " & CStr(fieldsBox.SelectedItems.Count) & ", " & fieldsBox.SelectedItems(0).ToString(), "")
                If debugLevel >= 3 Then errorReporter("   ---- exception:  " & ex.Message.ToString, "")

                ' Unlocks on failure so the selector handlers keep responding after an error.
                selectorLock = False
            End Try
        End If
    End Sub

    Private Sub availableFieldItemsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) _
                                                               Handles availableFieldItemsListBox.SelectedIndexChanged, availableFieldItemsListBox2.SelectedIndexChanged
        '******************************************************************************
        ' there are now two items lists (for multiple y_axes)
        ' each is able to offer a new list based on items clicked in the first list
        ' so both need to be handled, adding the second list items to the category items list requires dealing with and identifying the new
        ' items as appropriate when they are de-selected
        '******************************************************************************
        If selectorLock = False Then

            Dim itemsBox As ListBox = CType(sender, ListBox)
            Dim yAxisIndex As Integer = 0

            Dim fieldsBoxes As ListBox() = {fieldsListBox, fieldsListBox2}
            Dim fieldBoxLabels As Label() = {fieldBoxLabel, fieldBoxLabel2}
            Dim availableFieldBoxLabels As Label() = {availableFieldBoxLabel, availableFieldBoxLabel2}
            Dim availableItemsBoxes As ListBox() = {availableFieldItemsListBox, availableFieldItemsListBox2}

            ' The axis is taken from the box name the same way as in
            ' fieldsListBox_SelectedIndexChanged.
            If IsNumeric(itemsBox.Name.Replace("availableFieldItemsListBox", "")) Then
                yAxisIndex = CInt(itemsBox.Name.Replace("availableFieldItemsListBox", "")) - 1
            End If

            ' Checks fields times items against the limit. Exiting here skips charting and
            ' storing.
            If maximumSelectedFields <> 0 AndAlso itemsBox.SelectedItems.Count * fieldsBoxes(yAxisIndex).SelectedItems.Count > maximumSelectedFields Then
                MsgBox("Too many items/devices selected - reduce selection", MsgBoxStyle.OkOnly, "To many items")
                Exit Sub
            End If

            Try
                'return to selecting the final fudged field into its full definition
                listOfFieldsToGraph = prepareDataToGraph()
                drawChart(0)

                'pick up the items selected to add to the items list and field data structures
                Dim selectedItemsList As String = ""
                For Each itemKey As String In itemsBox.SelectedItems
                    selectedItemsList &= "," & itemKey
                Next

                ' An empty selection is not stored, so the last remembered item list survives
                ' clearing the box.
                If selectedItemsList.Length > 0 Then selectedItemsList = selectedItemsList.Substring(1)

                'only deal with item changes if the selected list is No longer empty
                If selectedItemsList <> "" Then
                    ' The same item list is remembered under every currently selected field of
                    ' this axis.
                    For Each selectedListItemKey As String In fieldsBoxes(yAxisIndex).SelectedItems
                        Dim selectedKeyHash As String = classNameReverseHash(classesListBox.SelectedItems(yAxisIndex)).ToString + "|" & selectedListItemKey
                        If selectedItemsAvailableItemsHash.ContainsKey(selectedKeyHash) Then
                            selectedItemsAvailableItemsHash(selectedKeyHash) = selectedItemsList
                        Else
                            selectedItemsAvailableItemsHash.Add(selectedKeyHash, selectedItemsList)
                        End If
                    Next
                End If

            Catch ex As Exception
                errorReporter("Field item select error", "")
                If debugLevel >= 1 Then errorReporter("   listbox:             " & itemsBox.Name, "")
                If debugLevel >= 2 Then errorReporter("   no items/first item: " & CStr(itemsBox.SelectedItems.Count) & ", " & itemsBox.SelectedItems(0).ToString(), "")
                If debugLevel >= 3 Then errorReporter("   ---- exception:      " & ex.Message.ToString, "")

            End Try


        End If
    End Sub

    Private Sub classesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) _
                                                        Handles classesListBox.SelectedIndexChanged
        Dim checkPoint As Integer = 0
        Dim yAxisIndex As Integer
        Dim fieldsBoxes As ListBox() = {fieldsListBox, fieldsListBox2}
        Dim shadowSetBoxes As ListBox() = {shadowSetListBox, shadowSetListBox2}
        Dim shadowMemberBoxes As ListBox() = {shadowMemberListBox, shadowMemberListBox2}
        Dim shadowFieldsBoxes As ListBox() = {shadowSetFieldsListBox, shadowSetFieldsListBox2}
        Dim shadowMemberLabels As Label() = {shadowMemberLabel, shadowMemberLabel2}
        Dim fieldBoxLabels As Label() = {fieldBoxLabel, fieldBoxLabel2}
        Dim availableFieldBoxLabels As Label() = {availableFieldBoxLabel, availableFieldBoxLabel2}
        Dim availableItemsBoxes As ListBox() = {availableFieldItemsListBox, availableFieldItemsListBox2}

        If selectorLock = False Then
            catChangeMasterLock = True
            ' Rebuilt below for every selected category, with keys of the form "item|axis".
            fieldHashList.Clear()
            '************************************************************
            ' once the category selection has been changed we can populate the data item boxes
            '************************************************************
            Try
                checkPoint = 100
                selectorLock = True
                systemMaxChkB.Enabled = False
                If classesListBox.SelectedItems.Count <= 2 Then

                    Select Case classesListBox.SelectedItems.Count
                        Case Is = 0
                            ' The second selector panel is shown only when exactly two categories
                            ' are selected.
                            selectorPanel2.Visible = False
                            lastSelectedCategoryItems(0) = -1
                            lastSelectedCategoryItems(1) = -1
                            lastSelectedCategoryItems(2) = -1
                            lastSelectedCategoryNames(0) = ""
                            lastSelectedCategoryNames(1) = ""
                            lastSelectedCategoryNames(2) = ""
                        Case Is = 1
                            selectorPanel2.Visible = False
                            lastSelectedCategoryItems(0) = classesListBox.SelectedIndex
                            lastSelectedCategoryItems(1) = -1
                            lastSelectedCategoryItems(2) = -1
                            lastSelectedCategoryNames(0) = classNameReverseHash(classesListBox.SelectedItem).ToString
                            lastSelectedCategoryNames(1) = ""
                            lastSelectedCategoryNames(2) = ""
                        Case Is = 2
                            selectorPanel2.Visible = True
                            lastSelectedCategoryItems(0) = classesListBox.SelectedIndices(0)
                            lastSelectedCategoryItems(1) = classesListBox.SelectedIndices(1)
                            lastSelectedCategoryItems(2) = -1
                            lastSelectedCategoryNames(0) = classNameReverseHash(classesListBox.SelectedItems(0)).ToString
                            lastSelectedCategoryNames(1) = classNameReverseHash(classesListBox.SelectedItems(1)).ToString
                            lastSelectedCategoryNames(2) = ""

                            ' Cleared whenever a second category is added.
                            crossChartYAxisLockChkB.Checked = False
                        Case Is = 3
                            selectorPanel2.Visible = True
                            lastSelectedCategoryItems(0) = classesListBox.SelectedIndices(0)
                            lastSelectedCategoryItems(1) = classesListBox.SelectedIndices(1)
                            lastSelectedCategoryItems(2) = classesListBox.SelectedIndices(2)
                            lastSelectedCategoryNames(0) = classNameReverseHash(classesListBox.SelectedItems(0)).ToString
                            lastSelectedCategoryNames(1) = classNameReverseHash(classesListBox.SelectedItems(1)).ToString
                            lastSelectedCategoryNames(2) = classNameReverseHash(classesListBox.SelectedItems(2)).ToString
                    End Select

                    ' The n-th selected category drives the n-th set of boxes: the first goes to
                    ' index 0 and the second to index 1.
                    yAxisIndex = 0
                    listOfFieldsToGraph.Clear()
                    checkPoint = 102
                    For Each choice As Object In classesListBox.SelectedItems

                        Dim strChoice As String = classNameReverseHash(choice).ToString
                        checkPoint = 10
                        ' Set again on every pass because the handlers called at 464 and 526 need
                        ' it released and leave it False.
                        selectorLock = True
                        '************************************************************
                        ' check is this is a special class like shadow sets that needs datasets offering
                        '************************************************************
                        If strChoice.ToUpper = "SHADOW SETS" Then
                            'the code was changed to offer shadow sets data only as the method removed data setitems for shadow definitions
                            'the pre-requisites was definselected(Used to be select available and then remove selected from it).  
                            'that shouldn't remain necessary.
                            switchSubFieldView(False, yAxisIndex, "")
                            switchShadowView(True, yAxisIndex)
                            rebuildShadowDataSelectors("shadow_set_members", yAxisIndex)

                            ' The remembered shadow sets are reapplied only when
                            ' rememberSelections is on. Sets no longer in the list are skipped,
                            ' and the first set is selected when nothing matches.
                            If selectedShadowMemory <> "" And rememberSelections Then
                                For Each member As String In selectedShadowMemory.Split(",")
                                    If shadowSetBoxes(yAxisIndex).Items.Contains(member) Then
                                        shadowSetBoxes(yAxisIndex).SelectedItems.Add(member)
                                    End If
                                Next
                            End If
                            If shadowSetBoxes(yAxisIndex).Items.Count > 0 And shadowSetBoxes(yAxisIndex).SelectedItems.Count = 0 Then
                                shadowSetBoxes(yAxisIndex).SelectedIndex = 0
                            End If
                            ' Unlock, then run the shadow set handler once to build members and
                            ' chart.
                            selectorLock = False
                            shadowSetListBox_SelectedIndexChanged(shadowSetBoxes(yAxisIndex), EventArgs.Empty)
                        Else
                            ' The label is set before switchShadowView(False), which only writes
                            ' the label when entering shadow view. This replaces any earlier
                            ' "Shadowing Fields" text.
                            fieldBoxLabels(yAxisIndex).Text = classesListBox.SelectedItems(yAxisIndex).ToString
                            switchShadowView(False, yAxisIndex)
                            '************************************************************
                            ' check is this is a class thta demands a sub class for selection (like SIDE 1 or 2 for Messagw PRM)
                            '************************************************************
                            checkPoint = 200
                            ' Categories listed here need a sub-item choice after a field is
                            ' picked.
                            If newAvailItemPointerHash.ContainsKey(strChoice) Then
                                'switch to showing the sub-fields
                                switchSubFieldView(True, yAxisIndex, classesComponents(lastSelectedCategoryNames(yAxisIndex).ToString).ToString)
                                fieldsBoxes(yAxisIndex).Items.Clear()
                                availableItemsBoxes(yAxisIndex).Items.Clear()
                                checkPoint = 300

                                For Each itemNo As String In newAvailItemPointerHash(strChoice).ToString.Split(",")
                                    ' Takes the text after the first backslash of each entry as
                                    ' the item shown.
                                    Dim strItemNo As String = itemNo.Split("\")(1)
                                    fieldsBoxes(yAxisIndex).Items.Add(strItemNo)
                                    If Not fieldHashList.ContainsKey(strItemNo & "|" & yAxisIndex) Then fieldHashList.Add(strItemNo & "|" & yAxisIndex, strChoice)
                                Next

                                checkPoint = 400
                                '################################################
                                ' just read all key item fields from a standard file into the field box
                                '################################################
                            Else
                                'switch to showing the items directly
                                fieldBoxLabels(yAxisIndex).Text = classesListBox.SelectedItems(yAxisIndex).ToString
                                switchSubFieldView(False, yAxisIndex, "")

                                fieldsBoxes(yAxisIndex).Items.Clear()
                                checkPoint = 500
                                ' Each entry looks like "[p][q]name". Removing "[" and splitting
                                ' on "]" gives p, q and name. The box shows "name", and
                                ' fieldHashList maps "name|axis" to "p\q".
                                For Each field As String In classesFieldsHash(strChoice).ToString.Split(",")

                                    Dim parts As String() = field.Replace("[", "").Split("]")
                                    Dim itemNo As String = parts(parts.Length - 1)
                                    If Not fieldHashList.ContainsKey(itemNo & "|" & yAxisIndex) Then
                                        fieldsBoxes(yAxisIndex).Items.Add(parts(parts.Length - 1))
                                        fieldHashList.Add(itemNo & "|" & yAxisIndex, parts(0) & "\" & parts(1))
                                    Else
                                        ' A name already listed for this axis is not added to the
                                        ' box again. Its further "p\q" sources are appended
                                        ' comma-separated, so one entry can stand for several
                                        ' fields.
                                        fieldHashList(itemNo & "|" & yAxisIndex) = fieldHashList(itemNo & "|" & yAxisIndex).ToString & "," & parts(0) & "\" & parts(1)
                                    End If
                                Next
                                checkPoint = 600
                            End If
                            '################################################
                            ' now fill in the box selection (either shadow set or fields depending on above)
                            ' if there is a list of choices
                            '################################################
                            If fieldsBoxes(yAxisIndex).Items.Count > 0 Then

                                ' Saved field picks are restored only when rememberSelections is
                                ' on. Otherwise the first field is selected. Saved names no longer
                                ' in the list are skipped.
                                If selectedCategoryItemsHash.ContainsKey(strChoice) And rememberSelections Then
                                    fieldsBoxes(yAxisIndex).SelectedIndex = -1        'force the deselection of all items prior to reselecting
                                    For Each savedAvailableItem As String In selectedCategoryItemsHash(strChoice).ToString.Split(",")
                                        If fieldsBoxes(yAxisIndex).Items.Contains(savedAvailableItem) Then
                                            fieldsBoxes(yAxisIndex).SelectedItems.Add(savedAvailableItem)
                                        End If
                                    Next
                                Else
                                    fieldsBoxes(yAxisIndex).SelectedIndex = 0
                                End If
                                ' Unlock before the direct call, because the handler does nothing
                                ' while selectorLock is True.
                                selectorLock = False
                                fieldsListBox_SelectedIndexChanged(fieldsBoxes(yAxisIndex), EventArgs.Empty)
                            End If
                        End If

                        checkPoint = 700
                        yAxisIndex = yAxisIndex + 1


                    Next
                    selectorLock = False
                Else
                    checkPoint = 1000

                    ' Locked so clearing and reselecting below do not re-enter this handler. The
                    ' previous one or two categories are restored from the indices saved on the
                    ' last accepted selection.
                    selectorLock = True

                    MsgBox("Maximum 2 categories supported", MsgBoxStyle.OkOnly)

                    classesListBox.SelectedItems.Clear()

                    If lastSelectedCategoryItems(0) <> -1 Then
                        classesListBox.SetSelected(lastSelectedCategoryItems(0), True)
                    End If
                    If lastSelectedCategoryItems(1) <> -1 Then
                        classesListBox.SetSelected(lastSelectedCategoryItems(1), True)
                    End If

                    selectorLock = False
                End If

                ' The chart is drawn once after all categories are processed, not once per
                ' category.
                catChangeMasterLock = False
                drawChart(0)
            Catch ex As Exception
                errorReporter("Category Select Error  - Checkpoint " & CStr(checkPoint), "")
                If debugLevel >= 1 Then errorReporter("   1st Item Selected:   " & classesListBox.SelectedItems(0).ToString, "")
                If debugLevel >= 2 Then errorReporter("   Categories selected: " & classesListBox.SelectedItems.Count.ToString, "")
                If debugLevel >= 3 Then errorReporter("   ---- exception:      " & ex.Message.ToString, "")

                ' Both locks are released on failure so category and field changes still respond.
                selectorLock = False
                catChangeMasterLock = False
            End Try
            selectorLock = False
        End If
    End Sub

    Private Sub shadowSetListBox_SelectedIndexChanged(sender As Object, e As EventArgs) _
                                                       Handles shadowSetListBox.SelectedIndexChanged, shadowSetListBox2.SelectedIndexChanged
        Dim shadowBox As ListBox
        Dim yAxisIndex As Integer
        Dim shadowSetBoxes As ListBox()
        If selectorLock = False Then
            shadowBox = CType(sender, ListBox)
            yAxisIndex = 0
            shadowSetBoxes = {shadowSetListBox, shadowSetListBox2}
            Dim shadowMemberBoxes As ListBox() = {shadowMemberListBox, shadowMemberListBox2}
            ' A name without a numeric suffix is axis 0, and suffix 2 is axis 1.
            If IsNumeric(shadowBox.Name.Replace("shadowSetListBox", "")) Then
                yAxisIndex = CInt(shadowBox.Name.Replace("shadowSetListBox", "")) - 1
            End If
            rebuildShadowDataSelectors("shadow_set_members", yAxisIndex)

            listOfFieldsToGraph = prepareDataToGraph()
            drawChart(0)
            ' One value is shared by both shadow set boxes, so the box changed last overwrites it.
            ' It is stored comma-joined without a leading comma.
            selectedShadowMemory = ""
            For Each member As String In shadowSetBoxes(yAxisIndex).SelectedItems
                selectedShadowMemory &= "," & member
            Next
            If selectedShadowMemory.StartsWith(",") Then selectedShadowMemory = selectedShadowMemory.Substring(1)
        End If
    End Sub

End Class
