' Fills and reads the chart form's selector controls. buildControls resets every list, maps class
' codes to display names, and loads the classes, nodes, shadow sets and sample time range from the
' loaded dataset. It then enables menus according to how many nodes and days were found.
' rebuildShadowDataSelectors refills the shadow set, member and field list boxes of either
' selector panel, restoring remembered selections when rememberSelections is on and falling back
' to defaults otherwise. prepareDataToGraph walks the visible selector panels and gathers chart
' item strings from each, with prepareShadowGraphData handling panels that show shadow sets, while
' selectorLock is raised during rebuilds and lowered afterwards.
Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every selector from the loaded dataset. The class name maps are filled before the
    ''' class list box because the box shows display names looked up through classNameHash. The
    ''' active shadow rule set is chosen before rebuildShadowDataSelectors runs because that method
    ''' reads it to pick the A or B tables.
    ''' </summary>
    Private Sub buildControls()
        Dim menuFont As New Font(t4ChartMenuStrip.Font.FontFamily, menuFontSize)

        ' Disable nodes menu until at least two nodes are found in the database
        nodesToolStripMenuItem.Enabled = False

        ' Clear lists - Nodes first because it's list is filled as data is read in.
        nodesListBox.Items.Clear()

        'this is used to prevent a slew of shadow data list builds as each category is added
        selectorLock = True

        ' Sorted is set before the boxes are filled so items land in alphabetical order as they
        ' are added.
        fieldsListBox.Sorted = True
        fieldsListBox2.Sorted = True

        fieldsListBox.Items.Clear()
        fieldsListBox2.Items.Clear()

        availableFieldItemsListBox.Items.Clear()
        classesListBox.Items.Clear()

        listOfSelectedNodes.Clear()

        ' Both maps are rebuilt from scratch below; clearing them first keeps Add from meeting
        ' keys left over from an earlier load.
        classNameHash.Clear()
        classNameReverseHash.Clear()

        'default to the first shadow rule set for this configuration
        If shadowRuleSetsForThisConfiguration.Count > 0 Then shadowRuleSetActive = shadowRuleSetsForThisConfiguration.Item(0)

        classesComponents.Clear()
        nodeMemoryList.Clear()

        buildSystemMaxData()

        ' Each categoriesList entry has the form code|name|component, and for every class code the
        ' last matching entry wins. For code X with entry X|Disks| the name becomes Disks and the
        ' empty component becomes Device. With no matching entry the name falls back to the code
        ' itself and the component stays empty.
        For Each classCode As String In classesTableHash.Keys
            Dim className As String = ""
            Dim component As String = ""
            For Each item As String In categoriesList
                If item.Split("|"c)(0) = classCode Then
                    className = item.Split("|"c)(1)
                    component = item.Split("|"c)(2)
                    If component = "" Then component = "Device"
                End If
            Next
            If className = "" Then className = classCode
            classNameHash.Add(classCode, className)
            classesComponents.Add(classCode, component)
            ' The reverse map is keyed by display name, so two class codes sharing one display
            ' name make this Add throw.
            classNameReverseHash.Add(className, classCode)
        Next

        'Load the classes
        For Each classCode As String In classesTableHash.Keys
            ' Codes starting with NET are collapsed into two entries. Every NETADAPTER-prefixed
            ' code shows as the display name of NETADAPTER, and every other NET code shows as that
            ' of NETPROTOCOL, so those two plain codes are looked up as keys of classNameHash. The
            ' Contains checks stop a shared entry from being added twice.
            If Not classCode.StartsWith("NET") Then
                classesListBox.Items.Add(classNameHash(classCode))
            Else
                If classCode.StartsWith("NETADAPTER") Then
                    If Not classesListBox.Items.Contains(classNameHash("NETADAPTER")) Then classesListBox.Items.Add(classNameHash("NETADAPTER"))
                Else
                    If Not classesListBox.Items.Contains(classNameHash("NETPROTOCOL")) Then classesListBox.Items.Add(classNameHash("NETPROTOCOL"))
                End If
            End If
        Next

        ' The shadow set pseudo-class is added only when list A holds sets and there are members.
        ' It is registered in both maps so name lookups treat it like a real class.
        If shadowSetListA.Count > 0 And shadowMemberCountA > 0 Then
            classesListBox.Items.Add("Shadow Sets")
            classNameHash.Add("SHADOW SETS", "Shadow Sets")
            classNameReverseHash.Add("Shadow Sets", "SHADOW SETS")
        End If
        ' Setting Sorted after the items are in also sorts the entries already present.
        classesListBox.Sorted = True
        If classesListBox.Items.Count > 0 Then
            ' initialClass may be a class code or a display name. The code is tried first, then
            ' the name, and otherwise the first sorted entry is selected.
            If classNameHash.ContainsKey(initialClass) AndAlso classesListBox.Items.Contains(classNameHash(initialClass)) Then
                classesListBox.SelectedItem = classNameHash(initialClass)
            ElseIf classesListBox.Items.Contains(initialClass) Then
                classesListBox.SelectedItem = initialClass
            Else
                classesListBox.SelectedIndex = 0
            End If
        End If

        'Load the nodes
        Dim sortedList As New List(Of String)
        ' Node names are sorted before loading, and each one is both added and selected, so every
        ' node starts out selected.
        For Each node As String In nodeList.Keys
            sortedList.Add(node)
        Next
        sortedList.Sort()
        For Each node As String In sortedList
            nodesListBox.Items.Add(node)
            nodesListBox.SelectedItems.Add(node)
        Next

        ' Height grows with the node count; for example, 5 nodes at a font size of 8 give 2 * 5 *
        ' 8 = 80.
        nodesListBox.Height = 2 * (nodesListBox.Items.Count * listSelectionFontSize)
        ' Enable nodes menu if there are two or more nodes
        If sortedList.Count > 1 Then
            nodesToolStripMenuItem.Enabled = True
            separateNodesToolStripMenuItem.Enabled = True
        Else
            nodesToolStripMenuItem.Enabled = False
            separateNodesToolStripMenuItem.Enabled = False
        End If

        ' Refills the shadow set lists of both panels. On return rebuildShadowDataSelectors has
        ' already set selectorLock back to False, before the rest of this method runs.
        rebuildShadowDataSelectors("shadow_sets", 0)
        ' The active rule set menu is enabled only when there is more than one rule set to switch
        ' between.
        If shadowRuleSetsForThisConfiguration.Count > 1 Then
            ActiveShadowSetListToolStripMenuItem.Enabled = True
        Else
            ActiveShadowSetListToolStripMenuItem.Enabled = False
        End If

        ' Start and end come from the first row of the Control_Data table, so the dataset must
        ' contain that table with at least one row.
        chartStartTime = t4Dataset.Tables("Control_Data").Rows(0)("Start")
        chartEndTime = t4Dataset.Tables("Control_Data").Rows(0)("End")

        Dim startTimeString As String = timeOfDayAsString(chartStartTime)
        Dim endTimeString As String = timeOfDayAsString(chartEndTime)

        ' A zero sample interval is treated as unset and given a default of 60.
        If sampleTimeInterval = 0 Then sampleTimeInterval = 60

        samplesStartTime.Text = timeAsString(chartStartTime)
        samplesEndTime.Text = timeAsString(chartEndTime)

        resetZoomInfo()

        ' The time list is reset to a single row spanning the full sample range, with its two
        ' numeric columns set to 0.
        timeListDGV.Rows.Clear()
        timeListDGV.Rows.Add()
        timeListDGV.Rows(0).Cells(0).Value = timeAsString(chartStartTime)
        timeListDGV.Rows(0).Cells(1).Value = timeAsString(chartEndTime)
        timeListDGV.Rows(0).Cells(2).Value = 0
        timeListDGV.Rows(0).Cells(3).Value = 0

        adjustListOfDaysShown()

        ' oldDayView records the day layout implied by the sample day count: multi when there is
        ' more than one day, single otherwise.
        If numberOfSampleDays > 1 Then
            separateDaysToolStripMenuItem.Enabled = True
            oldDayView = "multi"
        Else
            separateDaysToolStripMenuItem.Enabled = False
            oldDayView = "single"
        End If

        selectorLock = False

    End Sub

    ''' <summary>
    ''' Looks up the units for a field name. The third piece of the name split on ']', cut at its
    ''' first '|', is matched with Like against the pattern before '|' in each unitsList entry, and
    ''' the text after '|' of the first match is returned. For [A]B]Reads|x the matched piece is
    ''' Reads. With no match the result is Units, and a name with fewer than two ']' makes the index
    ''' throw.
    ''' </summary>
    Private Function getUnits(ByVal fieldName As String) As String

        getUnits = "Units"

        For Each item As String In unitsList
            If fieldName.Split("]"c)(2).Split("|"c)(0) Like item.Split("|"c)(0) Then
                getUnits = item.Split("|"c)(1)
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Refills the shadow selector list boxes, where categoryIndex 0 or 1 names the panel.
    ''' shadow_sets or all rebuild the set and field lists of both panels. shadow_set_members
    ''' rebuilds one panel's member list and its member and field selections from that panel's
    ''' selected sets. items rebuilds one panel's field list, and any other value only toggles
    ''' selectorLock.
    ''' </summary>
    Private Sub rebuildShadowDataSelectors(ByVal shadowDataType As String, ByVal categoryIndex As Integer)

        selectorLock = True

        Dim shadowSetArray As String()
        Dim shadowSetName As String

        ' Index 0 and 1 of these arrays are the first and second selector panels, matching
        ' categoryIndex.
        Dim shadowSetListBoxes As ListBox() = {shadowSetListBox, shadowSetListBox2}
        Dim shadowMemberListBoxes As ListBox() = {shadowMemberListBox, shadowMemberListBox2}
        Dim shadowSetFieldsListBoxes As ListBox() = {shadowSetFieldsListBox, shadowSetFieldsListBox2}

        Dim shadowSetList As Hashtable
        Dim shadowFieldList As Hashtable

        'should be active list a if rule set active is anything but a custom rule or if set active is the first listed rule set
        If shadowRules = "Custom" = False Or (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)) Then
            ' The test reads as (shadowRules = "Custom") = False, so list A is used unless the
            ' rules are Custom and the active rule set is not the first one. For example, Custom
            ' rules with the second rule set active select the B tables.
            shadowSetList = shadowSetListA
            shadowFieldList = shadowFieldListA
        Else 'otherwise use list of members adhering to the custom rule in force
            shadowSetList = shadowSetListB
            shadowFieldList = shadowFieldListB
        End If

        Select Case shadowDataType.ToLower

            Case "shadow_sets", "all"

                Dim shadowSetNames As New List(Of String)

                'add shadow sets if it doesn't exist
                If shadowSetList.Count = 0 Then Exit Select

                'clear previously loaded list
                categoryIndex = 0
                ' Both panels are rebuilt here. categoryIndex is reset and counted once per pass,
                ' reaching 2 after the second pass, which ends the loop.
                For ix As Integer = 0 To 1
                    shadowSetListBoxes(ix).Items.Clear()
                    shadowSetFieldsListBoxes(ix).Items.Clear()
                    shadowSetNames.Clear()
                    'create an array of the shadow set list and sort it by name (items are shadow set names and lists of members)
                    For Each shadowSetName In shadowSetList.Keys
                        shadowSetNames.Add(shadowSetName)
                        ' shadowFieldList holds, for each set name, a comma-separated string of
                        ' field entries.
                        shadowSetArray = shadowFieldList(shadowSetName).ToString.Split(","c)
                        For Each memberField As String In shadowSetArray
                            ' The display field name is the text after the last ']' with '['
                            ' removed, minus its final space-separated word when there are at
                            ' least two words. For example, A]B]Disk Reads X gives Disk Reads,
                            ' A]Reads X gives Reads, and a single word is kept whole.
                            Dim memberFieldArray As String() = memberField.Replace("[", "").Split("]"c)
                            Dim fieldName As String() = memberFieldArray(memberFieldArray.Length - 1).Split(" "c)

                            Dim ifn As String = fieldName(0)
                            If fieldName.Length > 2 Then
                                For i As Integer = 1 To fieldName.Length - 2
                                    ifn &= " " & fieldName(i)
                                Next
                            End If
                            ' The Contains test keeps each field name listed once across all sets.
                            If shadowSetFieldsListBoxes(ix).Items.Contains(ifn) = False Then shadowSetFieldsListBoxes(ix).Items.Add(ifn)
                        Next
                    Next
                    ' Sort the list of shadow set names
                    shadowSetNames.Sort(New shadowSetNameComparer)
                    ' Load the sorted list into the listbox
                    For Each shadowSetName In shadowSetNames
                        shadowSetListBoxes(ix).Items.Add(shadowSetName)
                    Next
                    If shadowSetListBoxes(ix).Items.Count > 0 Then
                        'select previously selected shadow set(s)
                        If selectedShadowMemory.Length > 0 And rememberSelections Then
                            shadowSetFieldsListBoxes(ix).SelectedItems.Clear()
                            ' selectedShadowMemory holds previously chosen set names separated by
                            ' commas, and only names still present in the list are reselected.
                            Dim savedSetNames As String() = selectedShadowMemory.Split(","c)
                            For Each setName As String In savedSetNames
                                If shadowSetListBoxes(ix).Items.Contains(setName) Then shadowSetListBoxes(ix).SelectedItems.Add(setName)
                            Next
                        End If
                    Else
                        shadowSetListBoxes(ix).SelectedIndex = 0
                    End If

                    categoryIndex += 1

                    If categoryIndex > 1 Then Exit For

                Next

            Case "shadow_set_members"

                ' Members are gathered in a list first so they can be de-duplicated and sorted
                ' before loading.
                Dim shadowMembers As New List(Of String)

                shadowMemberListBoxes(categoryIndex).Items.Clear()
                'selected shadow set can have multiple nodes
                'Load all shadow set members in the selected shadow sets
                'Note: don't remember this variable as it's hard to set longevity of shadow set member selection
                'rather, after loading, select the fibre adaptor drives
                If shadowSetListBoxes(categoryIndex).SelectedItems.Count <> 0 Then ' if no shadow set selected, no shadow set members exist
                    ' Each selected set name is listed itself first, followed by its members that
                    ' contain DSA, taken from the set's comma-separated shadowSetList entry.
                    For Each shadowSetName In shadowSetListBoxes(categoryIndex).SelectedItems
                        If Not shadowMemberListBoxes(categoryIndex).Items.Contains(shadowSetName) Then shadowMemberListBoxes(categoryIndex).Items.Add(shadowSetName)
                        shadowSetArray = shadowSetList(shadowSetName).ToString.Split(","c)
                        For Each member As String In shadowSetArray
                            'Don't put duplcates in the list, of options
                            If member.Contains("DSA") And Not shadowMembers.Contains(member) Then shadowMembers.Add(member)
                        Next
                    Next
                End If

                ' When component disks are shown, members without DSA are added too, skipping the
                ' empty strings that splitting can leave.
                If componentDisksToolStripMenuItem.Checked AndAlso shadowSetListBoxes(categoryIndex).SelectedItems.Count <> 0 Then
                    For Each shadowSetName In shadowSetListBoxes(categoryIndex).SelectedItems
                        If Not shadowMemberListBoxes(categoryIndex).Items.Contains(shadowSetName) Then shadowMemberListBoxes(categoryIndex).Items.Add(shadowSetName)
                        shadowSetArray = shadowSetList(shadowSetName).ToString.Split(","c)
                        For Each member As String In shadowSetArray
                            'Don't put duplcates in the list, of options
                            'If member is of form NODE$DISK then it is a normal disk, not DSA disk
                            If Not member.Contains("DSA") And Not shadowMembers.Contains(member) And member <> "" Then shadowMembers.Add(member)
                        Next
                    Next
                End If

                ' Sort the list
                shadowMembers.Sort(New shadowSetNameComparer)
                For Each member As String In shadowMembers
                    shadowMemberListBoxes(categoryIndex).Items.Add(member)
                Next
                ' Selection is cleared before restoring so that only remembered or default members
                ' end up selected.
                shadowMemberListBoxes(categoryIndex).SelectedIndex = -1
                If shadowMemberListBoxes(categoryIndex).Items.Count > 0 Then 'normally this should be true ...
                    shadowMemberListBoxes(categoryIndex).SelectedItems.Clear()
                    'for each shadow set selected
                    For Each shadowSetName In shadowSetListBoxes(categoryIndex).SelectedItems
                        'if this shadow set has an entry/key in the hash of previously chosen shadow set members then ..
                        If selectedShadowMembersHash.ContainsKey(shadowSetName) And rememberSelections Then
                            ' selectedShadowMembersHash maps a set name to its remembered members
                            ' as a comma-separated string, and names no longer listed are ignored.
                            Dim savedSetNames As String() = selectedShadowMembersHash(shadowSetName).ToString.Split(","c)
                            For Each memberName As String In savedSetNames
                                If shadowMemberListBoxes(categoryIndex).Items.Contains(memberName) Then shadowMemberListBoxes(categoryIndex).SelectedItems.Add(memberName)
                            Next
                        End If
                    Next
                    ' With nothing restored, every item containing DSA is selected. When component
                    ' disks are on, every other item is selected as well, so the whole list ends
                    ' up selected.
                    If shadowMemberListBoxes(categoryIndex).SelectedItems.Count = 0 Then
                        For i As Integer = 0 To shadowMemberListBoxes(categoryIndex).Items.Count - 1
                            If shadowMemberListBoxes(categoryIndex).Items(i).ToString.Contains("DSA") Then shadowMemberListBoxes(categoryIndex).SetSelected(i, True)
                            If componentDisksToolStripMenuItem.Checked And Not shadowMemberListBoxes(categoryIndex).Items(i).ToString.Contains("DSA") Then
                                shadowMemberListBoxes(categoryIndex).SetSelected(i, True)
                            End If
                        Next

                    End If
                End If

                ' selectedShadowItemMemory holds remembered field names separated by commas. The
                ' field list itself is not rebuilt in this case; only its selection changes.
                If selectedShadowItemMemory <> "" And rememberSelections Then
                    'select items previously selected
                    shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Clear()
                    'Select alias names which appear in the old list of selected items
                    'Need to do this one because it is postponed when shadowSets is selected BUT NOT in response to selecting set_members
                    Dim savedItemNames As String() = selectedShadowItemMemory.Split(","c)
                    For Each itemName As String In savedItemNames
                        If shadowSetFieldsListBoxes(categoryIndex).Items.Contains(itemName) Then shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Add(itemName)
                    Next
                End If

                ' If no remembered field matched, the first field is selected so the panel has at
                ' least one.
                If shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Count = 0 And shadowSetFieldsListBoxes(categoryIndex).Items.Count > 0 Then
                    shadowSetFieldsListBoxes(categoryIndex).SelectedIndex = 0
                End If

                selectorLock = False

            Case "items"

                ' This panel's field list is rebuilt from every set in the active table, not only
                ' the selected ones, using the same name derivation as the shadow_sets case.
                shadowSetFieldsListBoxes(categoryIndex).Items.Clear()
                If shadowSetList.Count <> 0 Then 'if no shadow rule set selected, no shadow items exist
                    'Display list of every field in every shadow set
                    'Note: don't remember this list either; after loading, select disk transfer counts etc.
                    For Each shadowSetName In shadowSetList.Keys
                        shadowSetArray = shadowFieldList(shadowSetName).ToString.Split(","c)
                        For Each memberField As String In shadowSetArray
                            Dim memberFieldArray As String() = memberField.Replace("[", "").Split("]"c)
                            Dim fieldName As String() = memberFieldArray(memberFieldArray.Length - 1).Split(" "c)

                            Dim ifn As String = fieldName(0)
                            If fieldName.Length > 2 Then
                                For i As Integer = 1 To fieldName.Length - 2
                                    ifn &= " " & fieldName(i)
                                Next
                            End If
                            If shadowSetFieldsListBoxes(categoryIndex).Items.Contains(ifn) = False Then shadowSetFieldsListBoxes(categoryIndex).Items.Add(ifn)
                        Next
                    Next
                End If
                ' Uses the same restore-then-default selection as the shadow_set_members case,
                ' falling back to the first field when nothing remembered is found.
                If selectedShadowItemMemory <> "" And rememberSelections Then
                    'select items previously selected
                    shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Clear()
                    'Select alias names which appear in the old list of selected items
                    'Need to do this one because it is postponed when shadowSets is selected BUT NOT in response to selecting set_members
                    Dim savedItemNames As String() = selectedShadowItemMemory.Split(","c)
                    For Each item As String In savedItemNames
                        If shadowSetFieldsListBoxes(categoryIndex).Items.Contains(item) Then shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Add(item)
                    Next
                End If

                If shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Count = 0 And shadowSetFieldsListBoxes(categoryIndex).Items.Count > 0 Then
                    shadowSetFieldsListBoxes(categoryIndex).SelectedIndex = 0
                End If

        End Select

        ' Lowered on every path, including the early Exit Select taken when there are no shadow
        ' sets.
        selectorLock = False

    End Sub


    ''' <summary>
    ''' Collects chart item strings from each visible selector panel in order, panel 0 and then
    ''' panel 1. A panel showing its shadow set list goes to prepareShadowGraphData, one showing its
    ''' available items list goes to prepareSelectedItemsGraphData, and any other goes to
    ''' prepareSimpleGraphData. Each sublist is appended whole to the combined result.
    ''' </summary>
    Private Function prepareDataToGraph() As List(Of String)

        ' Prepare data selected for to be charted

        Dim fieldsListBoxes As ListBox() = {fieldsListBox, fieldsListBox2}
        Dim availableFieldItemsListBoxes As ListBox() = {availableFieldItemsListBox, availableFieldItemsListBox2}
        Dim selectorPanels As Panel() = {selectorPanel1, selectorPanel2}

        Dim shadowSetListBoxes As ListBox() = {shadowSetListBox, shadowSetListBox2}

        Dim itemList As New List(Of String)
        Dim itemSubsetList As List(Of String)

        For index As Integer = 0 To selectorPanels.Count - 1
            If selectorPanels(index).Visible = True Then
                If shadowSetListBoxes(index).Visible Then
                    itemSubsetList = prepareShadowGraphData(index)
                ElseIf availableFieldItemsListBoxes(index).Visible Then
                    itemSubsetList = prepareSelectedItemsGraphData(index)
                Else
                    itemSubsetList = prepareSimpleGraphData(index)
                End If

                itemList.AddRange(itemSubsetList)
            End If
        Next

        prepareDataToGraph = itemList

    End Function


    ''' <summary>
    ''' Builds the chart list for one shadow panel. Element 0 is a header made of Items: followed by
    ''' the selected field names joined by ', ', such as Items:Reads, Writes. Every later element is
    ''' a field entry from shadowFieldList with '|' and the panel index appended. Empty selections
    ''' widen the choice: no sets selected means all sets, and no members selected means all members
    ''' of those sets.
    ''' </summary>
    Private Function prepareShadowGraphData(ByVal categoryIndex As Integer) As List(Of String)

        Dim shadowSetName As String

        Dim selectedShadowSets As New List(Of String)
        Dim selectedShadowMembers As New List(Of String)
        Dim selectedShadowItems As New List(Of String)
        Dim selectedShadowFields As New List(Of String)

        Dim shadowSetArray As String()

        Dim outputItemList As New List(Of String)
        Dim newOutputItem As String = ""

        Dim shadowSetListBoxes As ListBox() = {shadowSetListBox, shadowSetListBox2}
        Dim shadowMemberListBoxes As ListBox() = {shadowMemberListBox, shadowMemberListBox2}
        Dim shadowSetFieldsListBoxes As ListBox() = {shadowSetFieldsListBox, shadowSetFieldsListBox2}

        Dim shadowSetList As Hashtable
        Dim shadowFieldList As Hashtable

        'should be active list a if rule set active is anything but a custom rule or if set active is the first listed rule set
        If shadowRules <> "Custom" OrElse (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)) Then
            ' Makes the same choice between the A and B tables as rebuildShadowDataSelectors,
            ' written with <> and OrElse.
            shadowSetList = shadowSetListA
            shadowFieldList = shadowFieldListA
        Else 'otherwise use list of members adhering to the custom rule in force
            shadowSetList = shadowSetListB
            shadowFieldList = shadowFieldListB
        End If

        ' Placeholder for the header; it is overwritten once the list is complete.
        outputItemList.Add("Items:")

        If shadowSetListBoxes(categoryIndex).SelectedItems.Count = 0 Then
            For Each shadowSetName In shadowSetList.Keys
                selectedShadowSets.Add(shadowSetName)
            Next
        Else
            For Each shadowSetName In shadowSetListBoxes(categoryIndex).SelectedItems
                selectedShadowSets.Add(shadowSetName)
            Next
        End If

        'get a list of all members of the selected shadow sets
        If shadowMemberListBoxes(categoryIndex).SelectedItems.Count = 0 Then
            For Each shadowSetName In selectedShadowSets
                shadowSetArray = shadowSetList(shadowSetName).ToString.Split(","c)
                For Each member As String In shadowSetArray
                    selectedShadowMembers.Add(member)
                Next
            Next
        Else
            For Each member As String In shadowMemberListBoxes(categoryIndex).SelectedItems
                selectedShadowMembers.Add(member)
            Next
        End If

        ' Without a field selection, each field entry that contains any chosen member or the set
        ' name is added straight to the output. On this path selectedShadowItems stays empty, so
        ' the node filter below adds nothing and the header remains an empty string.
        If shadowSetFieldsListBoxes(categoryIndex).SelectedItems.Count = 0 Then
            For Each shadowSetName In selectedShadowSets
                shadowSetArray = shadowFieldList(shadowSetName).ToString.Split(","c)
                For Each member As String In shadowSetArray
                    For Each item In selectedShadowMembers
                        If member.Contains(item) Or member.Contains(shadowSetName) Then
                            If Not outputItemList.Contains(member) Then outputItemList.Add(member)
                        End If
                    Next
                Next
            Next
        Else
            For Each shadowSetName In selectedShadowSets
                shadowSetArray = shadowFieldList(shadowSetName).ToString.Split(","c)
                For Each member As String In shadowSetArray
                    For Each item As String In shadowSetFieldsListBoxes(categoryIndex).SelectedItems
                        ' The header is built up across every set and member pass, and the
                        ' Contains test stops a field name already in it from being appended
                        ' again.
                        If newOutputItem = "" Then
                            newOutputItem = "Items:" & item
                        Else
                            If Not newOutputItem.Contains(item) Then newOutputItem &= ", " & item
                        End If
                        For Each isc In selectedShadowMembers
                            ' A field entry is collected when it contains both the selected field
                            ' name and a chosen member name.
                            If member.Contains(item) And Not selectedShadowItems.Contains(item) And member.Contains(isc) Then selectedShadowItems.Add(member)
                        Next
                    Next
                Next
            Next

        End If

        ' When specific nodes are chosen, an entry is kept only if it contains one of their names.
        ' On both paths, entries containing [MON.DISK] are dropped, and the Contains test keeps
        ' duplicates out of the output.
        If Not allNodesToolStripMenuItem.Checked And listOfSelectedNodes.Count <> 0 Then
            For Each xnode As String In listOfSelectedNodes
                For Each smember As String In selectedShadowItems
                    If smember.Contains(xnode) And Not smember.Contains("[MON.DISK]") Then
                        If Not outputItemList.Contains(smember) Then outputItemList.Add(smember)
                    End If
                Next
            Next
        Else
            For Each smember As String In selectedShadowItems
                If Not smember.Contains("[MON.DISK]") Then
                    If Not outputItemList.Contains(smember) Then outputItemList.Add(smember)
                End If
            Next
        End If

        ' Replaces the placeholder with the built header, which is empty when no field was
        ' selected.
        outputItemList(0) = newOutputItem

        ' Tags each entry with its panel, so entry E from the second panel becomes E|1, while the
        ' header at index 0 is left untagged.
        For i As Integer = 1 To outputItemList.Count - 1
            outputItemList(i) &= "|" & categoryIndex
        Next

        prepareShadowGraphData = outputItemList

    End Function

End Class
