''' <summary>
''' Builds a grid with one row per shadow set and one column per node, where each cell lists the
''' set's member disks as Local or Remote on that node, or says the set was never mounted there, and
''' then sizes the form to fit the grid and its labels. Load sets the heading font. Shown picks one
''' of two shadow set tables, refreshes the direct-attached and mount status tables, fills the grid
''' one node column at a time and sizes the form. Resize applies the same size rules again. The
''' totalItemCount field is filled by Shown and read by both Shown and Resize.
''' </summary>
Public Class showShadowSets
    ''' <summary>
    ''' Gains one per set name on the first node's pass; Shown uses it for the grid height, and both
    ''' sizing methods add 32 pixels of width once it passes 40.
    ''' </summary>
    Dim totalItemCount As Integer = 0
    Private Sub showShadowSets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim newFont As Font = New Font(shadowSetsHeadingLab.Font.FontFamily, infoBoxHeadingFontSize, FontStyle.Bold)
        shadowSetsHeadingLab.Font = newFont

    End Sub
    Private Sub showShadowSets_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim shadowStatus As Hashtable

        Dim colCount As Integer = 1 ' first column is reserved for shadow set name.  
        Dim iRow As Integer
        Dim shad_set_member_count As Integer
        Dim initialRowHeight As Integer
        Dim rowIncrement As Integer
        Dim rowHeaderList As New List(Of String)
        ' List B is taken only when rules are Custom and the active set is not item 0, so Custom
        ' with no rule sets at all also gets B.
        If shadowRules <> "Custom" Or (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration.Item(0)) Then
            shadowStatus = shadowSetListA
        Else
            shadowStatus = shadowSetListB
        End If

        For Each shSet As String In shadowStatus.Keys
            rowHeaderList.Add(shSet)
        Next

        ' Rows are created in this sorted order on the first node's pass, and every later column
        ' reuses them.
        rowHeaderList.Sort(New shadowSetNameComparer)

        ' Both tables are refreshed before the grid is filled, because every cell's text is read
        ' from them.
        shadowDirectAttachedDisks = checkDirectDiskStatus()
        shadowMountStatus = checkShadowMountStatus()
        Dim cellText As String = ""
        Dim alreadyProcessedShadowSets As New List(Of String) ' need to allow for the same shadow set being defined more than once in the summary file
        Dim thisMemberIsLocallyMounted As Boolean
        ' reset the rule label
        If shadowRules = "Custom" Then
            shadowDefinitionsLabel.Text = "Custom rules " & shadowRuleSetActive

            ' add any alternate rules
            If shadowRuleSetsForThisConfiguration.Count > 1 Then
                ' Only the first two rule sets are looked at; whichever of them is not active is
                ' named as the alternate.
                If shadowRuleSetActive = shadowRuleSetsForThisConfiguration.Item(1) Then
                    shadowDefinitionsLabel.Text &= " (Active) / Alternate definitions " & shadowRuleSetsForThisConfiguration.Item(0)
                Else
                    shadowDefinitionsLabel.Text &= " (Active) / Alternate definitions " & shadowRuleSetsForThisConfiguration.Item(1)
                End If
            End If

        Else
            shadowDefinitionsLabel.Text = shadowRules
        End If



        With shadowSetMountSummaryDGV
            .Rows.Clear()
            .Columns.Clear()

            ' Column 0 holds the set name, and each node gets one more column, in the order of
            ' nodeList's keys.
            .ColumnCount = nodeList.Count + 1 ' plus 1 for shad_Set_name
            .Columns.Item(0).Width = 100
            .Columns.Item(0).HeaderText = ""

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' The header height is the unit of row height, and a cell with n member disks needs n
            ' units.
            initialRowHeight = .ColumnHeadersHeight  ' single row column height
            rowIncrement = initialRowHeight   ' initial row increment hase to be single row height
            Dim maxItems As String = ""
            For Each nde As String In nodeList.Keys

                ' maxItems keeps the first node key, so totalItemCount counts each set once and
                ' not once per node; with 3 sets and 4 nodes it gains 3.
                If maxItems = "" Then
                    maxItems = nde
                End If
                .Columns.Item(colCount).Width = 150
                .Columns.Item(colCount).HeaderText = nde


                For Each shad_Set_name As String In rowHeaderList
                    cellText = "" ' reset the celltext
                    shad_set_member_count = 1
                    ' A set counts as mounted on a node when its mount status text contains the
                    ' node name anywhere in it.
                    If shadowMountStatus.ContainsKey(shad_Set_name) AndAlso shadowMountStatus.Item(shad_Set_name).ToString.Contains(nde) Then
                        ' split list of disks if necessary
                        Dim shad_set_disk_name_candidates = shadowStatus.Item(shad_Set_name).ToString.Split(",")
                        ' Each comma-separated member takes one line in the cell, and this count
                        ' later sets the row height.
                        shad_set_member_count = shad_set_disk_name_candidates.Count
                        For Each shad_set_disk_name As String In shad_set_disk_name_candidates
                            Dim locallyMountedKeyName As String = nde & "|" & shad_Set_name & "|"
                            Dim newString As String = ""
                            ' The key holds node and set name; its value lists the set's directly
                            ' attached disks, so each member of a set gets its own tag on a node.
                            If shadowDirectAttachedDisks.ContainsKey(locallyMountedKeyName) AndAlso shadowDirectAttachedDisks(locallyMountedKeyName).ToString.Split(","c).Contains(shad_set_disk_name) Then
                                newString = shad_set_disk_name & ": Local"
                            ElseIf shad_set_disk_name <> "" Then

                                ' An empty candidate, as from "DKA1,", adds an empty line and is
                                ' not tagged Remote.
                                newString = shad_set_disk_name & ": Remote"
                            Else
                                newString = ""
                            End If

                            If cellText = "" Then
                                cellText = newString
                            Else
                                cellText &= Environment.NewLine & newString
                            End If
                        Next

                        If maxItems = nde Then totalItemCount += 1
                    Else
                        ' shadow name not found for this node so it may be inactive there. 
                        cellText = shad_Set_name & " Never Mounted"
                        If maxItems = nde Then totalItemCount += 1
                    End If
                    ' Rows were added in the same order as names were added to this list, so the
                    ' list index is also the row index.
                    If alreadyProcessedShadowSets.Contains(shad_Set_name) Then
                        iRow = alreadyProcessedShadowSets.IndexOf(shad_Set_name)
                    Else
                        shadowSetMountSummaryDGV.Rows.Add()
                        alreadyProcessedShadowSets.Add(shad_Set_name)
                        iRow = shadowSetMountSummaryDGV.Rows.Count - 1

                        shadowSetMountSummaryDGV.Rows.Item(iRow).Height = initialRowHeight
                        shadowSetMountSummaryDGV.Rows.Item(iRow).Cells.Item(0).Value = shad_Set_name
                    End If

                    ' Any Remote member turns the whole cell red, not just that member's line.
                    If cellText.Contains("Remote") Or cellText.Contains("Not Mounted") Or cellText.Contains("Never Mounted") Then
                        .Rows.Item(iRow).Cells.Item(colCount).Style.ForeColor = Color.Red
                    Else
                        .Rows.Item(iRow).Cells.Item(colCount).Style.ForeColor = Color.Black
                    End If

                    .Rows.Item(iRow).Cells.Item(colCount).Value = cellText
                    ' The row only grows across columns; with a 22-pixel header, a 3-member set
                    ' gives 66 pixels even if a later node shows 1 line.
                    If .Rows.Item(iRow).Height < shad_set_member_count * initialRowHeight Then .Rows.Item(iRow).Height = shad_set_member_count * initialRowHeight
                Next
                colCount += 1
            Next
        End With

        ' resize the data grid view to fit according to columns and rows. 

        Dim adjustedHeight As Integer = Math.Min(40, totalItemCount) * shadowSetMountSummaryDGV.ColumnHeadersHeight
        ' Counts at most 40 rows, so 50 sets with a 22-pixel header give 880 + 12 = 892 pixels,
        ' and the rest scroll.
        shadowSetMountSummaryDGV.Height = adjustedHeight + 12

        ' 100 pixels for the name column and 150 for each node, matching the widths set above,
        ' plus 30.
        shadowSetMountSummaryDGV.Width = 100 + (nodeList.Count * 150) + 30

        Me.Height = shadowSetMountSummaryDGV.Top + shadowSetMountSummaryDGV.Height + finishedButton.Height + 50

        Dim headingTotalWidth As Integer = TextRenderer.MeasureText(shadowSetsHeadingLab.Text, shadowSetsHeadingLab.Font).Width
        Dim definitionsTotalWidth As Integer = TextRenderer.MeasureText(shadowDefinitionsLabel.Text, shadowDefinitionsLabel.Font).Width

        ' The form takes the widest of three: the grid, the heading and the definitions label,
        ' each with its left margin added on both sides.
        Me.Width = Math.Max(Math.Max(shadowSetMountSummaryDGV.Width + If(totalItemCount > 40, 32, 0) + 2 * shadowSetMountSummaryDGV.Left, headingTotalWidth + 2 * shadowSetsHeadingLab.Left), definitionsTotalWidth + 2 * shadowDefinitionsLabel.Left)

        ' The button is kept 50 pixels above the bottom edge and 40 pixels in from the right edge.
        finishedButton.Top = Me.Height - finishedButton.Height - 50
        finishedButton.Left = Me.Width - finishedButton.Width - 40

    End Sub

    Private Sub finishedButton_Click(sender As Object, e As EventArgs) Handles finishedButton.Click
        Me.Close()

    End Sub

    Private Sub showShadowSets_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        finishedButton.Top = Me.Height - finishedButton.Height - 50
        finishedButton.Left = Me.Width - finishedButton.Width - 40
        ' Setting the size here raises Resize again when it changes, so the button lines above are
        ' run once more against the final size.
        Me.Height = shadowSetMountSummaryDGV.Top + shadowSetMountSummaryDGV.Height + finishedButton.Height + 50

        Dim headingTotalWidth As Integer = TextRenderer.MeasureText(shadowSetsHeadingLab.Text, shadowSetsHeadingLab.Font).Width
        Dim definitionWidth As Integer = TextRenderer.MeasureText(shadowDefinitionsLabel.Text, shadowDefinitionsLabel.Font).Width
        Me.Width = Math.Max(Math.Max(shadowSetMountSummaryDGV.Width + If(totalItemCount > 40, 32, 0) + 2 * shadowSetMountSummaryDGV.Left, headingTotalWidth + 2 * shadowSetsHeadingLab.Left), definitionWidth + 2 * shadowDefinitionsLabel.Left)

    End Sub

End Class
