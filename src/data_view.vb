''' <summary>
''' Shows sample data in a grid. The user picks a category, then fields and devices, nodes, or
''' shadow sets with their members and fields, and the grid fills with the matching sample columns
''' from t4Dataset. Control runs from the Load and Shown handlers into
''' classesListBox_SelectedIndexChanged. That handler sets up one of three selector views and then
''' calls a field or shadow handler, which calls prepareDataToShow to build the column list and
''' showData to draw it. Every handler shares selectorLock: code raises it while changing lists and
''' selections, so events raised meanwhile are ignored, and then calls the needed handler itself.
''' listOfFieldsToPresent and srdFieldHashList carry state between these steps, and resizeControls
''' lays out the panels again whenever a view switches or the form resizes.
''' </summary>
Public Class data_view
    Dim cbLock As Boolean = True
    ''' <summary>
    ''' Raised while code changes list contents or selections, so each SelectedIndexChanged handler
    ''' returns at once instead of rebuilding the grid for every intermediate state; handlers that
    ''' need a refresh afterwards are called directly once it is lowered.
    ''' </summary>
    Dim selectorLock As Boolean = False
    ''' <summary>
    ''' Output of prepareDataToShow: entry 0 is the "Items:" title, and each later entry becomes one
    ''' grid column header and names the data column read from the sample tables.
    ''' </summary>
    Dim listOfFieldsToPresent As New List(Of String)
    ''' <summary>
    ''' Maps a field name listed in fieldsListBox to its source: in the plain field view a comma
    ''' list of node\set pairs, in the device view the selected category name. Cleared on every
    ''' category change so sources never mix across categories.
    ''' </summary>
    Dim srdFieldHashList As New Hashtable

    Private Sub finishButton_Click(sender As Object, e As EventArgs) Handles finishButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the category, node and shadow set lists from the shared tables; it runs under
    ''' selectorLock from the Load handler, so the selections made here trigger no refresh.
    ''' </summary>
    Private Sub buildBasicselectors()
        fieldElementListBox.Items.Clear()

        classesListBox.Items.Clear()
        ' Every class key starting with "NET" is collapsed into a single "NET" entry that is added
        ' only once.
        For Each str As String In classesTableHash.Keys
            If Not str.StartsWith("NET") Then
                classesListBox.Items.Add(str)
            Else
                If Not classesListBox.Items.Contains("NET") Then
                    classesListBox.Items.Add("NET")
                End If
            End If
        Next
        ' The shadow set entry is offered only when shadow sets exist; choosing it switches the
        ' form to the shadow view.
        If shadowSetListA.Count > 0 Then classesListBox.Items.Add("SHADOW SETS")
        classesListBox.Sorted = True

        ' Each node is selected as it is added, so by default data from every node is shown.
        For Each nde As String In nodeList.Keys
            nodesListBox.Items.Add(nde)
            nodesListBox.SetSelected(nodesListBox.Items.Count - 1, True)
        Next
        nodesListBox.Sorted = True

        rebuildShadowDataSelectors("shadow_sets")
    End Sub

    ''' <summary>
    ''' Repopulates the shadow lists: "shadow_sets" or "all" rebuilds set names and field names,
    ''' "shadow_set_members" rebuilds the member list for the selected sets, and "items" rebuilds
    ''' only the field names. Any other value changes nothing. The lock stays raised throughout
    ''' except where the members case lowers it.
    ''' </summary>
    Private Sub rebuildShadowDataSelectors(ByVal shadowDataType As String)
        Dim shadowfields(), singleShadowField As String
        selectorLock = True
        Select Case shadowDataType.ToLower
            Case "shadow_sets", "all"
                ' With no shadow sets, Exit Select skips straight to releasing the lock.
                If shadowSetListA.Count = 0 Then Exit Select
                For I As Integer = 0 To 1
                    shadowSetListBox.Items.Clear()
                    shadowSetFieldsListBox.Items.Clear()
                    For Each pHead As String In shadowSetListA.Keys
                        shadowSetListBox.Items.Add(pHead)
                        For Each singleField As String In shadowFieldListA(pHead).split(",")
                            ' Field entries look like "[a][b]name words". Removing "[" and
                            ' splitting on "]" leaves the bare text last, e.g. "[n][s]Read rate
                            ' ms" gives "Read rate ms". With three or more words the last word is
                            ' dropped ("Read rate"); with one or two words only the first is kept.
                            shadowfields = singleField.Replace("[", "").Split("]")
                            singleShadowField = shadowfields(shadowfields.Length - 1).Split(" ")(0)
                            If shadowfields(shadowfields.Length - 1).Split(" ").Length > 2 Then
                                For J As Integer = 1 To shadowfields(shadowfields.Length - 1).Split(" ").Length - 2
                                    singleShadowField = singleShadowField & " " & shadowfields(shadowfields.Length - 1).Split(" ")(J)
                                Next
                            End If
                            ' Different sets share field names, so each name is listed once.
                            If Not shadowSetFieldsListBox.Items.Contains(singleShadowField) Then
                                shadowSetFieldsListBox.Items.Add(singleShadowField)
                            End If
                        Next
                    Next
                    shadowSetListBox.Sorted = True
                    ' The first set is chosen while the lock is raised, so the member list is not
                    ' rebuilt from here.
                    If shadowSetListBox.Items.Count > 0 Then shadowSetListBox.SelectedIndex = 0
                Next

            Case "shadow_set_members"
                ' Members come from each selected set's comma list; with no set selected the list
                ' stays empty.
                shadowMemberListBox.Items.Clear()
                If shadowSetListBox.SelectedItems.Count <> 0 Then
                    ' The first pass adds each selected set name and its members containing "DSA",
                    ' and the second pass adds the rest; sorting afterwards sets the final order.
                    For Each pHead As String In shadowSetListBox.SelectedItems
                        If Not shadowMemberListBox.Items.Contains(pHead) Then shadowMemberListBox.Items.Add(pHead)
                        For Each memb As String In shadowSetListA(pHead).split(",")
                            If memb.Contains("DSA") And Not shadowMemberListBox.Items.Contains(memb) Then shadowMemberListBox.Items.Add(memb)
                        Next
                    Next
                    shadowMemberListBox.Sorted = True
                End If
                If shadowSetListBox.SelectedItems.Count <> 0 Then
                    For Each pHead As String In shadowSetListBox.SelectedItems
                        If Not shadowMemberListBox.Items.Contains(pHead) Then shadowMemberListBox.Items.Add(pHead)
                        For Each memb As String In shadowSetListA(pHead).split(",")
                            If Not memb.Contains("DSA") And Not shadowMemberListBox.Items.Contains(memb) Then shadowMemberListBox.Items.Add(memb)
                        Next
                    Next
                    shadowMemberListBox.Sorted = True

                    ' Every entry without "DSA", which includes the set names, is preselected
                    ' while the lock is still raised, so the member handler does not fire for each
                    ' one.
                    If shadowMemberListBox.Items.Count > 0 Then
                        For I As Integer = 0 To shadowMemberListBox.Items.Count - 1
                            If Not shadowMemberListBox.Items(I).ToString.Contains("DSA") Then
                                shadowMemberListBox.SetSelected(I, True)
                            End If
                        Next
                    End If

                End If
                ' The lock is lowered before the first field is chosen, so that choice fires
                ' shadowSetFieldsListBox_SelectedIndexChanged and refreshes the grid; this happens
                ' only when no field is selected yet.
                selectorLock = False
                If shadowSetFieldsListBox.SelectedItems.Count = 0 And shadowSetFieldsListBox.Items.Count > 0 Then
                    shadowSetFieldsListBox.SelectedIndex = 0
                End If

            Case "items"
                ' Uses the same field name extraction as the "shadow_sets" case, over all sets
                ' regardless of selection.
                shadowSetFieldsListBox.Items.Clear()
                If shadowSetListA.Count <> 0 Then
                    For Each pHead As String In shadowSetListA.Keys
                        For Each singleField As String In shadowFieldListA(pHead).split(",")
                            shadowfields = singleField.Replace("[", "").Split("]")
                            singleShadowField = shadowfields(shadowfields.Length - 1).Split(" ")(0)
                            If shadowfields(shadowfields.Length - 1).Split(" ").Length > 2 Then
                                For J As Integer = 1 To shadowfields(shadowfields.Length - 1).Split(" ").Length - 2
                                    singleShadowField = singleShadowField & " " & shadowfields(shadowfields.Length - 1).Split(" ")(J)
                                Next
                            End If
                            If Not shadowSetFieldsListBox.Items.Contains(singleShadowField) Then
                                shadowSetFieldsListBox.Items.Add(singleShadowField)
                            End If
                        Next
                    Next
                End If

                shadowSetListBox.Sorted = True
                If shadowSetFieldsListBox.Items.Count > 0 Then shadowSetFieldsListBox.SelectedIndex = 0
        End Select
        selectorLock = False
    End Sub

    ''' <summary>
    ''' Builds the list that drives showData. Entry 0 is a placeholder, filled at the end with a
    ''' title such as "Items:a, b". The branch taken depends on the active view: device view, field
    ''' view (any field selected) or shadow view. No entry is added twice, and when nothing applies
    ''' only the title is returned, which yields an empty grid.
    ''' </summary>
    Private Function prepareDataToShow() As List(Of String)
        Dim dataItem As String
        Dim dataToShow As New List(Of String)
        Dim formalFieldTitle As String = ""

        dataToShow.Add("")

        If fieldElementListBox.Visible Then

            ' Both a field and a device must be selected; otherwise only the title is returned.
            If fieldElementListBox.SelectedItems.Count > 0 And fieldsListBox.SelectedItems.Count > 0 Then
                Dim nodeName As String = classesListBox.SelectedItem
                For Each fl As String In fieldsListBox.SelectedItems

                    If formalFieldTitle = "" Then
                        formalFieldTitle = "Items:" & fl
                    Else
                        formalFieldTitle = formalFieldTitle & ", " & fl
                    End If
                    For Each subfl As String In fieldElementListBox.SelectedItems
                        ' With no node selected every listed node is used, so clearing the node
                        ' selection widens the result rather than emptying it.
                        If nodesListBox.SelectedItems.Count = 0 Then
                            For Each nde As String In nodesListBox.Items
                                ' The lookup key is node\category\field\device; only combinations
                                ' present in availableItemsHash contribute, and their stored
                                ' values become the column names.
                                dataItem = nde & "\" & nodeName & "\" & fl & "\" & subfl
                                If availableItemsHash.ContainsKey(dataItem) Then
                                    If Not dataToShow.Contains(availableItemsHash(dataItem)) Then dataToShow.Add(availableItemsHash(dataItem))
                                End If
                            Next
                        Else
                            For Each nde As String In nodesListBox.SelectedItems
                                dataItem = nde & "\" & nodeName & "\" & fl & "\" & subfl
                                If availableItemsHash.ContainsKey(dataItem) Then
                                    If Not dataToShow.Contains(availableItemsHash(dataItem)) Then dataToShow.Add(availableItemsHash(dataItem))
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        ElseIf fieldsListBox.SelectedItems.Count > 0 Then
            ' This branch wins whenever fieldsListBox has a selection, because it is checked
            ' before the shadow view; switchShadowView clears that selection so stale field picks
            ' do not hide the shadow data.
            For Each fl As String In fieldsListBox.SelectedItems
                If formalFieldTitle = "" Then
                    formalFieldTitle = "Items:" & fl
                Else
                    formalFieldTitle = formalFieldTitle & ", " & fl
                End If
                If srdFieldHashList.Contains(fl) Then
                    For Each singleProperty As String In srdFieldHashList(fl).split(",")
                        If singleProperty <> "" Then
                            ' Each stored node\set pair is turned back into "[node][set]field"
                            ' form; e.g. field "rate" with pairs "n1\s1,n2\s2" yields
                            ' "[n1][s1]rate" and "[n2][s2]rate".
                            Dim nodeName As String = singleProperty.Split("\")(0)
                            Dim itemSet As String = singleProperty.Split("\")(1)
                            Dim itemProperty As String = "[" & nodeName & "][" & itemSet & "]" & fl
                            If Not dataToShow.Contains(itemProperty) Then dataToShow.Add(itemProperty)
                        End If
                    Next
                End If
            Next

        ElseIf shadowSetListBox.Visible Then
            ' In the shadow view, sets, members and fields each fall back to everything available
            ' when nothing is selected in their list.
            Dim selctedShadowSets As New List(Of String)
            Dim selctedShadowSetMembers As New List(Of String)
            Dim selctedShadowSetFields As New List(Of String)

            'Get selected shadow sets
            If shadowSetListBox.SelectedItems.Count = 0 Then
                For Each dataItem In shadowSetListA.Keys
                    selctedShadowSets.Add(dataItem)
                Next
            Else
                For Each dataItem In shadowSetListBox.SelectedItems
                    selctedShadowSets.Add(dataItem)
                Next
            End If

            'Get selected shadow set members
            If shadowMemberListBox.SelectedItems.Count = 0 Then
                ' Without a member selection, every member of each chosen set is used.
                For Each ss In selctedShadowSets
                    For Each singleMember In shadowSetListA.Item(ss).split(",")
                        selctedShadowSetMembers.Add(singleMember)
                    Next
                Next
            Else
                For Each dataItem In shadowMemberListBox.SelectedItems
                    selctedShadowSetMembers.Add(dataItem)
                Next
            End If

            'Get selected shadow set fields
            If shadowSetFieldsListBox.SelectedItems.Count = 0 Then
                ' With no field selected, every field of a chosen set that mentions a chosen
                ' member or the set name itself is shown.
                For Each ss In selctedShadowSets
                    For Each singleField As String In shadowFieldListA.Item(ss).split(",")
                        For Each member As String In selctedShadowSetMembers
                            If singleField.Contains(member) Or singleField.Contains(ss) Then
                                If Not dataToShow.Contains(singleField) Then dataToShow.Add(singleField)
                            End If
                        Next
                    Next
                Next
            Else
                'Get all fields containing the selected fields and the shadow set members
                For Each ss In selctedShadowSets
                    ' With fields selected, only fields that mention a selected field name and a
                    ' chosen member are kept, and the title lists each selected name once.
                    For Each singleField As String In shadowFieldListA.Item(ss).split(",")
                        For Each sf As String In shadowSetFieldsListBox.SelectedItems
                            If formalFieldTitle = "" Then
                                formalFieldTitle = "Items:" & sf
                            Else
                                If Not formalFieldTitle.Contains(sf) Then formalFieldTitle = formalFieldTitle & ", " & sf
                            End If
                            For Each member As String In selctedShadowSetMembers
                                If singleField.Contains(sf) And Not selctedShadowSetFields.Contains(sf) And singleField.Contains(member) Then
                                    selctedShadowSetFields.Add(singleField)
                                End If
                            Next
                        Next
                    Next
                Next
            End If

            ' Only fields gathered by the selected-field path pass through here, and those tagged
            ' "[MON.DISK]" are left out.
            For Each shadowField As String In selctedShadowSetFields
                If Not shadowField.Contains("[MON.DISK]") Then
                    If Not dataToShow.Contains(shadowField) Then dataToShow.Add(shadowField)
                End If
            Next
        End If

        ' The title replaces the placeholder; it stays empty when no field was picked.
        dataToShow(0) = formalFieldTitle
        Return dataToShow
    End Function

    ''' <summary>
    ''' Shows the three shadow lists and hides the field list, or the reverse. Hiding the field list
    ''' also clears its selection, because prepareDataToShow tests that selection before it checks
    ''' the shadow view. Labels are set only when entering the shadow view; otherwise the caller
    ''' renames fieldBoxLabel.
    ''' </summary>
    Private Sub switchShadowView(ByVal shadowInView As Boolean)
        shadowSetListBox.Visible = shadowInView
        availableFieldBoxLabel.Visible = shadowInView
        shadowMemberLabel.Visible = shadowInView
        shadowMemberListBox.Visible = shadowInView
        shadowSetFieldsListBox.Visible = shadowInView
        fieldsListBox.Visible = Not shadowInView

        If shadowInView Then
            fieldBoxLabel.Text = "Shadow Sets"
            availableFieldBoxLabel.Text = "Shadow set fields"
        End If

        If Not fieldsListBox.Visible Then
            fieldsListBox.ClearSelected()
        End If
        ' Layout depends on which lists are visible, so it is recomputed after every switch.
        resizeControls()
    End Sub

    Private Sub switchSubFieldView(ByVal subFieldsInView As Boolean)
        fieldElementListBox.Visible = subFieldsInView
        availableFieldBoxLabel.Visible = subFieldsInView
        ' availableFieldBoxLabel is shared with the shadow view; here it titles the device list.
        If availableFieldBoxLabel.Visible Then availableFieldBoxLabel.Text = "Devices"
        resizeControls()
    End Sub

    Private Sub showData()
        Dim dataset As New List(Of String)
        Dim currentColumn As Integer
        dataListerDGV.Rows.Clear()
        dataListerDGV.Columns.Clear()

        If listOfFieldsToPresent.Count > 0 Then
            With dataListerDGV

                ' There is one column per entry; entry 0 is the title, so its column is reused for
                ' the sample time. Widths split the grid evenly, e.g. 600 pixels over 4 columns
                ' gives 150 each, with a 30 pixel minimum for data columns.
                .ColumnCount = listOfFieldsToPresent.Count
                .Columns(0).HeaderText = "Sample Time"
                .Columns(0).Width = dataListerDGV.Width / dataListerDGV.Columns.Count
                For I As Integer = 1 To listOfFieldsToPresent.Count - 1
                    .Columns(I).HeaderText = listOfFieldsToPresent(I)
                    .Columns(I).Width = Math.Max(30, dataListerDGV.Width / dataListerDGV.Columns.Count)
                Next
            End With

            For Each line As String In listOfFieldsToPresent
                ' The text before "|" is looked up in fieldNameHash, whose comma list gives the
                ' table IDs holding that column. Each pair is stored as "tableID^columnName", and
                ' sorting brings IDs with the same prefix together for the row grouping below.
                If Not line.StartsWith("Item:") And fieldNameHash.Contains(line.Split("|")(0)) Then
                    For Each dataID As String In fieldNameHash(line.Split("|")(0)).split(",")
                        dataset.Add(dataID & "^" & line)
                    Next
                End If
            Next
            dataset.Sort()
            ' Exiting here leaves the grid with headers but no rows.
            If dataset.Count = 0 Then Exit Sub


            Dim currentId As String

            currentId = dataset(0).Split("^")(0).Split("_")(0) ' Begin with the first event name
            Dim itemRowNumber As Integer = 0
            Dim currentRow As Integer = 0

            For Each str As String In dataset
                Dim itemName As String = str.Split("^")(1)
                Dim eventId As String = str.Split("^")(0)
                ' Each key fills the column under its own header. Tables whose IDs share the prefix
                ' before "_" fill their columns side by side from the same start row. A new prefix
                ' starts below the rows already filled.
                currentColumn = listOfFieldsToPresent.IndexOf(itemName)
                If currentId <> eventId.Split("_")(0) Then
                    currentId = eventId.Split("_")(0)
                    currentRow = dataListerDGV.Rows.Count
                End If
                itemRowNumber = currentRow
                ' A row is added only when the counter reaches the end of the grid, and only then
                ' is cell 0 set from the sample row's first column; later tables in the same group
                ' write into existing rows. E.g. IDs "E1_a" with 3 rows and "E1_b" with 2 rows
                ' both start at row 0, giving 3 rows, and an "E2_x" then starts at row 3.
                For Each smp As DataRow In t4Dataset.Tables(eventId).Rows
                    If dataListerDGV.Rows.Count = itemRowNumber Then
                        dataListerDGV.Rows.Add()
                        dataListerDGV.Rows(itemRowNumber).Cells(0).Value = smp(0)
                    End If
                    ' The entry text is used as a column name in the sample row, so the table
                    ' needs a column with exactly that name.
                    dataListerDGV.Rows(itemRowNumber).Cells(currentColumn).Value = smp(itemName).ToString
                    itemRowNumber = itemRowNumber + 1
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Lays out the form from its current size: buttons are pinned bottom right, the grid fills the
    ''' rest, and the selector panel is split according to the visible view. Grid columns are reset
    ''' to equal widths here, without the 30 pixel minimum used in showData.
    ''' </summary>
    Private Sub resizeControls()
        Dim fieldsWidth As Integer
        finishButton.Top = Me.Height - finishButton.Height - 50
        finishButton.Left = Me.Width - finishButton.Width - 24
        showControlButton.Top = finishButton.Top
        showControlButton.Left = finishButton.Left - showControlButton.Width - 100

        dataListerDGV.Width = Me.Width - dataListerDGV.Left - 24
        dataListerDGV.Height = Me.Height - dataListerDGV.Top - 60 - finishButton.Height

        If dataListerDGV.Columns.Count > 0 Then
            For i As Integer = 0 To dataListerDGV.Columns.Count - 1
                dataListerDGV.Columns(i).Width = dataListerDGV.Width / dataListerDGV.Columns.Count
            Next
        End If

        selectorPanel1.Height = Me.Height - selectorPanel1.Top - 50
        fieldsWidth = selectorPanel1.Width
        fieldsListBox.Top = 0
        fieldsListBox.Width = fieldsWidth

        classesListBox.Height = selectorPanel1.Height

        If shadowSetListBox.Visible Then
            ' The shadow view splits the panel into thirds, with each list below its label. E.g.
            ' with panel height 300 and label height 15, the member label sits at 100 - 10 = 90
            ' and each list is 100 - 10 - 4 = 86 high.
            shadowMemberLabel.Top = ((selectorPanel1.Height) / 3) - Math.Round((2 * shadowMemberLabel.Height) / 3)
            availableFieldBoxLabel.Top = ((2 * selectorPanel1.Height) / 3) - Math.Round((2 * availableFieldBoxLabel.Height) / 3)

            shadowSetListBox.Top = 0
            shadowSetListBox.Height = ((selectorPanel1.Height) / 3) - Math.Round((2 * shadowMemberLabel.Height) / 3) - 4
            shadowSetListBox.Width = fieldsWidth

            shadowMemberListBox.Top = shadowMemberLabel.Top + shadowMemberLabel.Height + 1
            shadowMemberListBox.Height = shadowSetListBox.Height
            shadowMemberListBox.Width = fieldsWidth

            shadowSetFieldsListBox.Top = availableFieldBoxLabel.Top + availableFieldBoxLabel.Height + 1
            shadowSetFieldsListBox.Height = shadowSetListBox.Height
            shadowSetFieldsListBox.Width = fieldsWidth
        ElseIf fieldElementListBox.Visible Then
            ' The device view halves the panel: fields on top, and devices under the label in the
            ' lower half.
            fieldsListBox.Height = (selectorPanel1.Height) / 2 - 1
            availableFieldBoxLabel.Top = (selectorPanel1.Height) / 2
            fieldElementListBox.Height = (selectorPanel1.Height) / 2 - availableFieldBoxLabel.Height - 2
            fieldElementListBox.Top = availableFieldBoxLabel.Top + availableFieldBoxLabel.Height + 2
            fieldElementListBox.Width = fieldsWidth
        Else
            fieldsListBox.Height = selectorPanel1.Height
        End If

    End Sub

    Private Sub data_view_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Handlers stay suppressed while the lists are built; the grid is first filled when Shown
        ' selects a category.
        selectorLock = True
        cbLock = True
        buildBasicselectors()
        selectorLock = False
    End Sub

    Private Sub data_view_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        cbLock = False
        ' Selecting a category here fires classesListBox_SelectedIndexChanged, which fills the
        ' fields and the grid. "MON.MODES" is preferred when present; otherwise the first sorted
        ' entry is used.
        If classesListBox.Items.Count > 0 Then
            If classesListBox.Items.Contains("MON.MODES") Then
                classesListBox.SelectedItem = "MON.MODES"
            Else
                classesListBox.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub data_view_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeControls()
    End Sub

    ''' <summary>
    ''' Switches the form to the view for the chosen category, then runs the matching selection
    ''' handler directly so the grid reflects the new category. debugStep appears in the error
    ''' message to show how far the switch got: 1 before the device check, 2 to 3 around reading
    ''' device fields, 4 to 5 around reading plain fields, and 6 when done.
    ''' </summary>
    Private Sub classesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles classesListBox.SelectedIndexChanged
        Dim debugStep As Integer = 0
        If selectorLock Then Exit Sub
        srdFieldHashList.Clear()
        Try
            Dim selected_category As Integer = classesListBox.SelectedIndex
            Dim currentNode As String = classesListBox.Items(selected_category)
            Dim sampleFieldNames() As String

            listOfFieldsToPresent.Clear()

            selectorLock = True
            If currentNode.ToUpper = "SHADOW SETS" Then
                switchSubFieldView(False)
                switchShadowView(True)

                rebuildShadowDataSelectors("shadow_set_members")
                ' The first set is chosen while the lock is held; the direct call below then
                ' rebuilds the members and the grid once.
                If shadowSetListBox.Items.Count > 0 And shadowSetListBox.SelectedItems.Count = 0 Then shadowSetListBox.SelectedIndex = 0

                selectorLock = False
                shadowSetListBox_SelectedIndexChanged(sender, EventArgs.Empty)

            Else

                fieldBoxLabel.Text = classesListBox.Items(selected_category)

                switchShadowView(False)

                debugStep = 1

                If newAvailItemPointerHash.ContainsKey(currentNode) Then
                    ' This is a class of items that have sub-fields, such as devices...
                    ' These devices are in themselves items having properties.... each can be seen as a spread of properties...
                    switchSubFieldView(True)
                    selectorLock = True
                    fieldsListBox.Items.Clear()
                    fieldElementListBox.Items.Clear()
                    debugStep = 2
                    ' Each pointer is split on "\" and its second part becomes a field name, e.g.
                    ' "x\speed" lists "speed". A repeated name is listed again in fieldsListBox
                    ' but recorded once in srdFieldHashList.
                    For Each pointer As String In newAvailItemPointerHash(currentNode).split(",")
                        Dim pi As String = pointer.Split("\")(1) ' item or device property
                        fieldsListBox.Items.Add(pi)
                        If Not srdFieldHashList.ContainsKey(pi) Then
                            srdFieldHashList.Add(pi, currentNode)
                        End If
                    Next
                    selectorLock = True
                    If fieldsListBox.Items.Count > 0 Then
                        fieldsListBox.SelectedIndex = 0
                    End If
                    debugStep = 3
                Else

                    fieldBoxLabel.Text = classesListBox.Items(selected_category)
                    switchSubFieldView(False)
                    selectorLock = True
                    fieldsListBox.Items.Clear()

                    debugStep = 4
                    ' Category.Property.sub_property|p1:t1,p2:t2...
                    For Each singleField As String In classesFieldsHash(currentNode).ToString.Split(",")
                        ' E.g. "[n1][s1]rate" splits into n1, s1 and rate: "rate" is listed once
                        ' and maps to "n1\s1", and a later "[n2][s2]rate" appends ",n2\s2", so
                        ' prepareDataToShow finds every source.
                        sampleFieldNames = singleField.Replace("[", "").Split("]")
                        Dim fieldName As String = sampleFieldNames(sampleFieldNames.Length - 1)
                        If Not srdFieldHashList.ContainsKey(fieldName) Then
                            fieldsListBox.Items.Add(sampleFieldNames(sampleFieldNames.Length - 1))
                            ' Set link to property field.
                            srdFieldHashList.Add(fieldName, sampleFieldNames(0) & "\" & sampleFieldNames(1))
                        Else
                            srdFieldHashList(fieldName) = srdFieldHashList(fieldName) & "," & sampleFieldNames(0) & "\" & sampleFieldNames(1)
                        End If
                    Next
                    debugStep = 5

                    selectorLock = True
                    If fieldsListBox.Items.Count > 0 Then
                        fieldsListBox.SelectedIndex = 0 ' Trigger field select list rebuild based on the first sample in the list of samples for the selected categories
                    End If

                End If
                ' The lock is lowered so the direct call below is not ignored; the field handler
                ' then fills the device list or the grid.
                selectorLock = False
                fieldsListBox_SelectedIndexChanged(fieldsListBox, EventArgs.Empty)
            End If
            debugStep = 6
            selected_category = selected_category + 1
        Catch ex As Exception
            ' Any failure is reported in a message box, and the lock is released afterwards so the
            ' selectors keep responding.
            MsgBox("Category Select " & debugStep & "; " & ex.Message)
        End Try
        selectorLock = False

    End Sub

    ''' <summary>
    ''' In the device view, rebuilds the device list for the selected fields and hands over to the
    ''' device handler; otherwise rebuilds the grid directly.
    ''' </summary>
    Private Sub fieldsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles fieldsListBox.SelectedIndexChanged
        If Not selectorLock Then


            Try
                If fieldElementListBox.Visible Then
                    selectorLock = True
                    ' The existing and new device lists are both built as comma-prefixed strings,
                    ' e.g. ",d1,d2", and compared as text. When they match, with the same devices
                    ' in the same order, the user's device selection is kept.
                    Dim existingElements As String = ""
                    For Each singleitem As String In fieldElementListBox.Items
                        existingElements = existingElements & "," & singleitem
                    Next
                    Dim newSet As String = ""
                    For Each singleitem As String In fieldsListBox.SelectedItems
                        If availableFieldItemsHash.Contains(classesListBox.SelectedItem & "\" & singleitem) Then
                            For Each subs As String In availableFieldItemsHash(classesListBox.SelectedItem & "\" & singleitem).split(",")
                                newSet = newSet & "," & subs
                            Next
                        End If
                    Next

                    If existingElements <> newSet Then
                        fieldElementListBox.Items.Clear()
                        ' Drops the leading comma left by the concatenation. No field selected leaves
                        ' no element.
                        If newSet <> "" Then newSet = newSet.Substring(1, newSet.Length - 1)
                        For Each sets As String In newSet.Split(",")
                            If sets <> "" And Not fieldElementListBox.Items.Contains(sets) Then fieldElementListBox.Items.Add(sets)
                        Next
                        ' Every new device is selected under the lock, so the handler call below
                        ' runs once for all of them.
                        selectorLock = True
                        For I As Integer = 0 To fieldElementListBox.Items.Count - 1
                            fieldElementListBox.SetSelected(I, True)
                        Next
                    End If
                    selectorLock = False

                    ' Called directly because selections made under the lock raised no event.
                    availableFieldItemsListBox_SelectedIndexChanged(fieldElementListBox, e)
                    Exit Sub
                End If

                listOfFieldsToPresent = prepareDataToShow()

                showData()
            Catch ex As Exception
                MsgBox("Field Select; " & ex.Message)
                selectorLock = False
            End Try
        End If
    End Sub

    Private Sub availableFieldItemsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles fieldElementListBox.SelectedIndexChanged
        If selectorLock Then Exit Sub
        ' Rebuilds the grid for the current field, device and node selection.
        listOfFieldsToPresent = prepareDataToShow()
        showData()

    End Sub

    Private Sub shadowSetListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles shadowSetListBox.SelectedIndexChanged
        If selectorLock Then Exit Sub
        ' A new set selection changes the candidate members, so the member list is rebuilt before
        ' the grid.
        rebuildShadowDataSelectors("shadow_set_members")
        listOfFieldsToPresent = prepareDataToShow()
        showData()
        selectorLock = False

    End Sub

    Private Sub shadowMemberListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles shadowMemberListBox.SelectedIndexChanged
        If selectorLock Then Exit Sub
        listOfFieldsToPresent = prepareDataToShow()
        showData()
        selectorLock = False
    End Sub

    Private Sub shadowSetFieldsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles shadowSetFieldsListBox.SelectedIndexChanged
        If selectorLock Then Exit Sub
        listOfFieldsToPresent = prepareDataToShow()
        showData()
    End Sub

    Private Sub nodesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nodesListBox.SelectedIndexChanged
        If selectorLock Then Exit Sub

        ' Nodes affect only the device view; in the other views the grid is rebuilt with the same
        ' content.
        listOfFieldsToPresent = prepareDataToShow()
        showData()

    End Sub

    Private Sub showControlButton_Click(sender As Object, e As EventArgs) Handles showControlButton.Click
        ' Toggles a summary panel based on the button text. Columns are created once, and rows are
        ' refilled from the "Control_Data" table each time the panel opens, reading its Node,
        ' Start, End, Days and Samples columns.
        If showControlButton.Text = "Sample Summary" Then
            If controlDataDGV.Columns.Count = 0 Then
                For Each clmn As String In {"Node", "Start", "End", "Days", "Samples"}
                    controlDataDGV.Columns.Add(clmn, clmn)
                Next
            End If
            controlDataDGV.Rows.Clear()
            For I As Integer = 0 To t4Dataset.Tables("Control_Data").Rows.Count - 1
                controlDataDGV.Rows.Add()
                controlDataDGV.Rows(I).Cells(0).Value = t4Dataset.Tables("Control_Data").Rows(I)("Node").ToString
                controlDataDGV.Rows(I).Cells(1).Value = t4Dataset.Tables("Control_Data").Rows(I)("Start").ToString
                controlDataDGV.Rows(I).Cells(2).Value = t4Dataset.Tables("Control_Data").Rows(I)("End").ToString
                controlDataDGV.Rows(I).Cells(3).Value = t4Dataset.Tables("Control_Data").Rows(I)("Days").ToString
                controlDataDGV.Rows(I).Cells(4).Value = t4Dataset.Tables("Control_Data").Rows(I)("Samples").ToString
            Next
            controlDataPanel.Left = 2
            controlDataPanel.Visible = True
            showControlButton.Text = "Hide Summary"
        Else
            showControlButton.Text = "Sample Summary"
            controlDataPanel.Visible = False
        End If

    End Sub
End Class
