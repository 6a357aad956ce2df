' Holds the Preferences form's handlers for three editable lists and a few single settings. The
' first list is a stack of custom chart colour panels, which can be recoloured, deleted or moved
' up or down. The second is a category-mapping grid and the third is a unit-mapping grid. Each
' grid's MouseDown handler stores the clicked row index (or -1) in its context menu's Tag, and the
' menu handlers read it back through the menu item's Owner. Adding and editing rows go through the
' shared multiLineInputBox dialog, which is loaded with prompts, defaults and duplicate-exclusion
' lists before it is shown. Font-size spinners and the root-folder box copy their values into form
' fields.
Partial Public Class preferencesForm
    Inherits System.Windows.Forms.Form

    Private Sub customChartContextMenuStrip_Click(sender As Object, e As EventArgs) Handles moveDownToolStripMenuItem.Click, moveUpToolStripMenuItem.Click, deleteColourToolStripMenuItem.Click, changeColourToolStripMenuItem.Click
        ' One handler serves all four colour menu items and dispatches on the late-bound Name of
        ' the clicked item; customChartColoursContextMenuStrip.Tag carries the Name of the panel
        ' the menu was opened on.
        Select Case sender.name
            Case "changeColourToolStripMenuItem"
                ' Controls.Item looks the panel up by its Name, so this relies on the Tag being
                ' that name string.
                Dim selectedPanel As Panel = customColoursPanel.Controls.Item(customChartColoursContextMenuStrip.Tag)
                ' The chooser is set up for a single colour and opens on the panel's current
                ' colour, so accepting it unchanged leaves the panel as it was.
                PDColourChooser.initialColourSpace = PDColourChooser.ColourSet.All.ToString
                PDColourChooser.ColourChooserClass = PDColourChooser.ChooserClass.Extended
                PDColourChooser.initialRangeSet = PDColourChooser.RangeSet.Reds
                PDColourChooser.initialColourColour = selectedPanel.BackColor
                PDColourChooser.multiColourSelect = False
                PDColourChooser.ShowDialog()
                ' The panel colour changes only when a ColourIndex of 0 or more (Cancel gives -1)
                ' comes back and at least one colour is returned. Otherwise the old colour stays.
                If PDColourChooser.ColourIndex >= 0 Then
                    Dim newColourName As String = PDColourChooser.ColourName
                    If PDColourChooser.ColourColour.Count > 0 Then
                        selectedPanel.BackColor = PDColourChooser.ColourColour(0)
                    End If
                End If
            Case "deleteColourToolStripMenuItem"
                'remove panel from collection
                For Each panel1 As Control In customColoursPanel.Controls
                    ' The type-name test skips any child that is not a panel, so only the colour
                    ' swatches are matched against the Tag.
                    If panel1.GetType().ToString().Contains("Panel") Then
                        Dim panel As Panel = panel1
                        If panel.Name = customChartColoursContextMenuStrip.Tag Then
                            ' Exit For follows the removal straight away because the loop is
                            ' enumerating the same Controls collection that was just changed.
                            customColoursPanel.Controls.Remove(panel)
                            panel.Dispose()
                            Exit For
                        End If
                    End If
                Next

                'renumber panels
                Dim lineNumber As Integer = 0
                ' The remaining panels are restacked 22 pixels apart from a top offset of 2 to
                ' close the gap; for example, the panel now third (index 2) moves to Top 46.
                For Each panel As Panel In customColoursPanel.Controls
                    panel.Top = lineNumber * 22 + 2
                    lineNumber += 1
                Next
            Case "moveUpToolStripMenuItem"
                ' Moving up snapshots every panel's colour in control order, finds the index of
                ' the tagged panel, disposes all panels and rebuilds them with the two
                ' neighbouring colours swapped.
                Dim fieldColour As New List(Of Color)
                Dim currentPanel As New List(Of Panel)
                Dim lineNumber As Integer = 0
                Dim panelNumber As Integer = 0
                ' lineNumber stays 0 if no panel name matches the Tag, and the guard below then
                ' treats that the same as the top panel.
                For Each panel1 As Control In customColoursPanel.Controls
                    If panel1.GetType().ToString().Contains("Panel") Then
                        Dim panel As Panel = panel1
                        fieldColour.Add(panel.BackColor)
                        If panel.Name = customChartColoursContextMenuStrip.Tag Then
                            lineNumber = panelNumber
                        End If
                        currentPanel.Add(panel)
                        panelNumber += 1
                    End If
                Next
                ' The top panel (index 0) cannot move up. With colours A,B,C,D and the tag on
                ' index 2, the rebuild gives A,C,B,D.
                If lineNumber > 0 And fieldColour.Count > 0 Then
                    Dim panel1 As Panel
                    ' Panels are removed by walking the separate currentPanel list, not Controls
                    ' itself, so removals do not disturb the enumeration.
                    For Each panel1 In currentPanel
                        'remove control from panel
                        customColoursPanel.Controls.Remove(panel1)
                        panel1.Dispose()
                    Next
                    ' Rows before the swapped pair are rebuilt unchanged. When lineNumber is 1,
                    ' this range is 0 to -1 and the loop does not run.
                    For j = 0 To lineNumber - 2
                        ' Every rebuilt panel gets the name Series_<index>_seriesColourPanel and
                        ' Top index*(colourPanelHeight+colourPanelGap)+2, so names and positions
                        ' match the new order again.
                        addColourPanel("Series_" & j.ToString & "_seriesColourPanel", j * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(j))
                    Next
                    Dim movingItem As Integer = lineNumber - 1
                    ' The slot above the tagged panel receives the tagged panel's colour, and the
                    ' next call gives the tagged slot the colour from above.
                    addColourPanel("Series_" & movingItem.ToString & "_seriesColourPanel", (lineNumber - 1) * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(lineNumber))
                    addColourPanel("Series_" & lineNumber.ToString & "_seriesColourPanel", lineNumber * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(lineNumber - 1))
                    For j = lineNumber + 1 To fieldColour.Count - 1
                        addColourPanel("Series_" & j.ToString & "_seriesColourPanel", j * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(j))
                    Next
                End If
            Case "moveDownToolStripMenuItem"
                ' This mirrors the move-up case: snapshot the colours, dispose all panels, then
                ' rebuild with the tagged panel's colour swapped with the one below it.
                Dim fieldColour As New List(Of Color)
                Dim currentPanel As New List(Of Panel)
                Dim lineNumber As Integer = 0
                Dim panelNumber As Integer = 0
                For Each panel1 As Control In customColoursPanel.Controls
                    If panel1.GetType().ToString().Contains("Panel") Then
                        Dim panel As Panel = panel1
                        fieldColour.Add(panel.BackColor)
                        If panel.Name = customChartColoursContextMenuStrip.Tag Then
                            lineNumber = panelNumber
                        End If
                        currentPanel.Add(panel)
                        panelNumber += 1
                    End If
                Next
                ' The last panel cannot move down. An empty list gives 0 < -1, so nothing happens.
                ' With A,B,C,D and the tag on index 1, the result is A,C,B,D.
                If lineNumber < fieldColour.Count - 1 Then
                    Dim panel1 As Panel
                    For Each panel1 In currentPanel
                        'remove control from panel
                        customColoursPanel.Controls.Remove(panel1)
                        panel1.Dispose()
                    Next
                    For j = 0 To lineNumber - 1
                        addColourPanel("Series_" & j.ToString & "_seriesColourPanel", j * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(j))
                    Next
                    ' The tagged slot takes the colour from below, and the slot below takes the
                    ' tagged colour.
                    addColourPanel("Series_" & lineNumber.ToString & "_seriesColourPanel", lineNumber * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(lineNumber + 1))
                    addColourPanel("Series_" & (lineNumber + 1).ToString & "_seriesColourPanel", (lineNumber + 1) * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(lineNumber))
                    For j = lineNumber + 2 To fieldColour.Count - 1
                        addColourPanel("Series_" & j.ToString & "_seriesColourPanel", j * (colourPanelHeight + colourPanelGap) + 2, fieldColour.Item(j))
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' modify a category to scan line in categories grid
    ''' </summary>
    ''' <param name="targetLine">line in grid</param>
    ''' <remarks></remarks>
    Private Sub modifyCategoryMap(targetLine As Integer)
        ' A targetLine of -1 means a new row, so the dialog starts with empty defaults; otherwise
        ' it starts with the three cells of that grid row.
        Dim inName, outName, subType As String
        If targetLine = -1 Then
            'new line
            inName = ""
            outName = ""
            subType = ""
        Else
            'current line
            inName = categoriesDGV.Rows.Item(targetLine).Cells(0).Value
            outName = categoriesDGV.Rows.Item(targetLine).Cells(1).Value
            subType = categoriesDGV.Rows.Item(targetLine).Cells(2).Value
        End If

        ' The dialog's prompts, default values and exclusion lists are filled in parallel, so
        ' position 0, 1 and 2 in each list refer to the same input field.
        multiLineInputBox.multiLineTitle = "Define category name"
        multiLineInputBox.invalidCharacters.Add("|")
        multiLineInputBox.requiredValues = multiLineInputBox.requiredInputOptions.FirstAndSecond 'itemstring, text, title
        multiLineInputBox.promptString.Add("Category name from CSV file")
        multiLineInputBox.defaultValue.Add(inName)
        multiLineInputBox.promptString.Add("Category text to display in class")
        multiLineInputBox.defaultValue.Add(outName)
        multiLineInputBox.promptString.Add("Title to display for any items in this class (e.g. Device or Process)")
        multiLineInputBox.defaultValue.Add(subType)

        'add list of excluded in names and out names
        Dim inNameList As New List(Of String)
        Dim outNameList As New List(Of String)
        Dim subNameList As New List(Of String)
        ' Existing category names and display texts are gathered column by column as values the
        ' dialog should refuse. The third list stays empty, so titles may repeat.
        For Each row As DataGridViewRow In categoriesDGV.Rows
            inNameList.Add(row.Cells(0).Value)
            outNameList.Add(row.Cells(1).Value)
        Next
        multiLineInputBox.exclusionsList.Add(inNameList)
        multiLineInputBox.exclusionsList.Add(outNameList)
        multiLineInputBox.exclusionsList.Add(subNameList)

        If multiLineInputBox.ShowDialog = DialogResult.OK Then
            'assign values back check if network data and modification of network entries
            Dim updateOK As Boolean = True
            ' Names starting with NET or SHAD need an extra Yes/No confirmation. Answering No
            ' leaves the grid unchanged even though the dialog returned OK.
            If multiLineInputBox.returnValue(0).StartsWith("NET") Then
                If MsgBox("Network data requires special handling due to T4 collection heading formats - are you sure that you want to modify?", MsgBoxStyle.YesNo, "Modify Network Parameters") = MsgBoxResult.No Then
                    'input requested rejected
                    updateOK = False
                End If
            ElseIf multiLineInputBox.returnValue(0).StartsWith("SHAD") Then
                If MsgBox("Shadowing data requires special handling - are you sure that you want to modify?", MsgBoxStyle.YesNo, "Modify Network Parameters") = MsgBoxResult.No Then
                    'input requested rejected
                    updateOK = False
                End If
            End If

            If updateOK = True Then
                If targetLine = -1 Then
                    'add new line to end
                    targetLine = categoriesDGV.Rows.Count
                    categoriesDGV.Rows.Add()
                End If
                categoriesDGV.Rows.Item(targetLine).Cells(0).Value = multiLineInputBox.returnValue(0)
                categoriesDGV.Rows.Item(targetLine).Cells(1).Value = multiLineInputBox.returnValue(1)
                categoriesDGV.Rows.Item(targetLine).Cells(2).Value = multiLineInputBox.returnValue(2)
            End If
        End If

    End Sub

    Private Sub addDisplayMapButton_Click(sender As Object, e As EventArgs) Handles addDisplayMapButton.Click
        ' -1 tells modifyCategoryMap to append a new category row rather than edit one.
        modifyCategoryMap(-1)
    End Sub

    Private Sub categoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles deleteCategoryToolStripMenuItem.Click, editCategoryToolStripMenuItem.Click, addNewCategoryToolStripMenuItem.Click, setInitialClassToolStripMenuItem.Click, clearAllCategoryToolStripMenuItem.Click
        Dim MenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case MenuItem.Name
            Case Is = "addNewCategoryToolStripMenuItem"
                modifyCategoryMap(-1)
            Case Is = "editCategoryToolStripMenuItem"
                ' Owner.Tag is the row index stored by categoriesDGV_MouseDown. Edit and delete
                ' are disabled when that index is -1.
                modifyCategoryMap(MenuItem.Owner.Tag)
            Case Is = "deleteCategoryToolStripMenuItem"
                categoriesDGV.Rows.Remove(categoriesDGV.Rows.Item(MenuItem.Owner.Tag))
            Case Is = "clearAllCategoryToolStripMenuItem"
                categoriesDGV.Rows.Clear()
            Case Is = "setInitialClassToolStripMenuItem"
                ' Setting the initial class needs a real row; a click outside any row leaves the
                ' Tag at -1 and the text box unchanged.
                If CInt(MenuItem.Owner.Tag) >= 0 Then
                    initialClassTB.Text = categoriesDGV.Rows.Item(MenuItem.Owner.Tag).Cells(0).Value
                End If
        End Select
    End Sub

    Private Sub categoriesDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles categoriesDGV.MouseDown
        ' HitTest returns a RowIndex of -1 when the pointer is not over a data row, such as on
        ' headers or empty grid space.
        Dim currentMouseOverRow As Integer = categoriesDGV.HitTest(e.X, e.Y).RowIndex
        If currentMouseOverRow = -1 Then
            'delete and edit disabledContextMenu
            deleteCategoryToolStripMenuItem.Enabled = False
            editCategoryToolStripMenuItem.Enabled = False
            categoryNameContextMenuStrip.Tag = -1
            ' The menu opens on any mouse button, at the screen cursor position, with only the add
            ' and clear items usable.
            categoryNameContextMenuStrip.Show(Cursor.Position)
        Else
            'delete and edit enabled on context menu
            deleteCategoryToolStripMenuItem.Enabled = True
            editCategoryToolStripMenuItem.Enabled = True
            categoryNameContextMenuStrip.Tag = currentMouseOverRow
            categoryNameContextMenuStrip.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' modify a unit to scan line in units grid
    ''' </summary>
    ''' <param name="targetLine">line in grid</param>
    ''' <remarks></remarks>
    Private Sub modifyUnitLine(targetLine As Integer)
        ' As in modifyCategoryMap, -1 starts a new unit row with empty defaults, while any other
        ' value edits that row. Here the cells are converted with ToString.
        Dim inName, outName As String
        If targetLine = -1 Then
            'new line
            inName = ""
            outName = ""
        Else
            'current line
            inName = unitsDGV.Rows.Item(targetLine).Cells(0).Value.ToString
            outName = unitsDGV.Rows.Item(targetLine).Cells(1).Value.ToString
        End If

        multiLineInputBox.multiLineTitle = "Define Unit Search"
        multiLineInputBox.invalidCharacters.Add("|")
        ' Unlike the category dialog, both fields here are required.
        multiLineInputBox.requiredValues = multiLineInputBox.requiredInputOptions.All
        multiLineInputBox.promptString.Add("Text to search in input field (include wild card *)")
        multiLineInputBox.defaultValue.Add(inName)
        multiLineInputBox.promptString.Add("Unit to display in chart")
        multiLineInputBox.defaultValue.Add(outName)

        'add list of excluded in names and out names
        Dim inNameList As New List(Of String)
        Dim outNameList As New List(Of String)
        ' Only the search texts are excluded as duplicates. The second exclusion list stays empty,
        ' so several patterns can map to the same display unit.
        For Each row As DataGridViewRow In unitsDGV.Rows
            inNameList.Add(row.Cells(0).Value.ToString)
        Next
        multiLineInputBox.exclusionsList.Add(inNameList)
        multiLineInputBox.exclusionsList.Add(outNameList)

        If multiLineInputBox.ShowDialog = DialogResult.OK Then

            If targetLine = -1 Then
                'add new line to end
                targetLine = unitsDGV.Rows.Count
                unitsDGV.Rows.Add()
            End If
            'assign values back
            unitsDGV.Rows.Item(targetLine).Cells(0).Value = multiLineInputBox.returnValue(0)
            unitsDGV.Rows.Item(targetLine).Cells(1).Value = multiLineInputBox.returnValue(1)
        End If

    End Sub
    Private Sub addUnitButton_Click(sender As Object, e As EventArgs) Handles addUnitButton.Click
        modifyUnitLine(-1)

    End Sub

    Private Sub unitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles unitDownToolStripMenuItem.Click, unitUpToolStripMenuItem.Click, clearAllUnitsToolStripMenuItem.Click, addNewUnitToolStripMenuItem.Click, deleteUnitToolStripMenuItem.Click, editUnitToolStripMenuItem.Click
        Dim MenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case MenuItem.Name
            Case Is = "addNewUnitToolStripMenuItem"
                modifyUnitLine(-1)
            Case Is = "editUnitToolStripMenuItem"
                ' Owner.Tag is the row index that unitsDGV_MouseDown stored on
                ' unitMapContextMenuStrip.
                modifyUnitLine(MenuItem.Owner.Tag)
            Case Is = "deleteUnitToolStripMenuItem"
                unitsDGV.Rows.Remove(unitsDGV.Rows.Item(MenuItem.Owner.Tag))
            Case Is = "clearAllUnitsToolStripMenuItem"
                unitsDGV.Rows.Clear()
            Case Is = "unitUpToolStripMenuItem"
                ' Moving up swaps both cells of the tagged row with the row above; row 0 cannot
                ' move. For example, with the tag at 3, rows 2 and 3 exchange their search text
                ' and unit.
                If CInt(MenuItem.Owner.Tag) > 0 And unitsDGV.Rows.Count > 0 Then
                    Dim selectedRowName As String = unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(0).Value.ToString
                    Dim selectedRowOldName As String = unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(1).Value.ToString
                    Dim selectedPrevRowName As String = unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) - 1).Cells(0).Value.ToString
                    Dim selectedPrevRowOldName As String = unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) - 1).Cells(1).Value.ToString
                    unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) - 1).Cells(0).Value = selectedRowName
                    unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) - 1).Cells(1).Value = selectedRowOldName
                    unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(0).Value = selectedPrevRowName
                    unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(1).Value = selectedPrevRowOldName
                End If
            Case Is = "unitDownToolStripMenuItem"
                ' Moving down swaps both cells with the row below, so the last row, where Tag
                ' equals Count-1, is left alone.
                If unitsDGV.Rows.Count > 0 And CInt(MenuItem.Owner.Tag) < unitsDGV.Rows.Count - 1 Then
                    Dim selectedRowName As String = unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(0).Value.ToString
                    Dim selectedRowOldName As String = unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(1).Value.ToString
                    Dim selectedPrevRowName As String = unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) + 1).Cells(0).Value.ToString
                    Dim selectedPrevRowOldName As String = unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) + 1).Cells(1).Value.ToString
                    unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(0).Value = selectedPrevRowName
                    unitsDGV.Rows.Item(MenuItem.Owner.Tag).Cells(1).Value = selectedPrevRowOldName
                    unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) + 1).Cells(0).Value = selectedRowName
                    unitsDGV.Rows.Item(CInt(MenuItem.Owner.Tag) + 1).Cells(1).Value = selectedRowOldName
                End If
        End Select
    End Sub

    Private Sub unitsDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles unitsDGV.MouseDown
        ' This repeats the category grid's pattern and also toggles the move items, so
        ' row-specific actions are enabled only when a row was hit.
        Dim currentMouseOverRow As Integer = unitsDGV.HitTest(e.X, e.Y).RowIndex
        If currentMouseOverRow = -1 Then
            'delete and edit disabledContextMenu
            deleteUnitToolStripMenuItem.Enabled = False
            editUnitToolStripMenuItem.Enabled = False
            unitUpToolStripMenuItem.Enabled = False
            unitDownToolStripMenuItem.Enabled = False
            unitMapContextMenuStrip.Tag = -1
            unitMapContextMenuStrip.Show(Cursor.Position)
        Else
            'delete and edit enabled on context menu
            deleteUnitToolStripMenuItem.Enabled = True
            editUnitToolStripMenuItem.Enabled = True
            unitUpToolStripMenuItem.Enabled = True
            unitDownToolStripMenuItem.Enabled = True
            unitMapContextMenuStrip.Tag = currentMouseOverRow
            unitMapContextMenuStrip.Show(Cursor.Position)
        End If

    End Sub

    Private Sub clearAllUnitsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        unitsDGV.Rows.Clear()
    End Sub

    Private Sub fontNUD_ValueChanged(sender As Object, e As EventArgs) Handles listSelectionFontSizeTB.ValueChanged, menuFontSizeTB.ValueChanged, infoBoxHeadingFontSizeTB.ValueChanged, infoMessagesFontSizeTB.ValueChanged, controlsFontSizeTB.ValueChanged, chartTitleFontSizeTB.ValueChanged, chartSubTitleFontSizeTB.ValueChanged, chartLegendFontSizeTB.ValueChanged, chartAxisFontSizeTB.ValueChanged
        ' The spinner's name minus "TB" gives the setting key; for example, chartTitleFontSizeTB
        ' yields chartTitleFontSize, which is also the name of the matching field below.
        Dim oNUD As NumericUpDown = sender
        Dim changedFont As String = oNUD.Name.Replace("TB", "")

        'save font change in common data
        getSavedFontSize(oNUD.Value, changedFont)

        'reset control values
        Select Case changedFont
            Case Is = "chartTitleFontSize"
                chartTitleFontSize = chartTitleFontSizeTB.Value
            Case Is = "chartSubTitleFontSize"
                chartSubTitleFontSize = chartSubTitleFontSizeTB.Value
            Case Is = "chartLegendFontSize"
                chartLegendFontSize = chartLegendFontSizeTB.Value
            Case Is = "chartAxisFontSize"
                chartAxisFontSize = chartAxisFontSizeTB.Value
            Case Is = "listSelectionFontSize"
                listSelectionFontSize = listSelectionFontSizeTB.Value
            Case Is = "menuFontSize"
                menuFontSize = menuFontSizeTB.Value
            Case Is = "controlsFontSize"
                controlsFontSize = controlsFontSizeTB.Value
            Case Is = "infoMessagesFontSize"
                infoMessagesFontSize = infoMessagesFontSizeTB.Value
            Case Is = "infoBoxHeadingFontSize"
                infoBoxHeadingFontSize = infoBoxHeadingFontSizeTB.Value
        End Select
    End Sub
    Private Sub initialClassTB_TextChanged(sender As Object, e As EventArgs) Handles initialClassTB.TextChanged, initialFieldTB.TextChanged
        ' The initial-field box is enabled once a class is entered. This handler never disables it
        ' again, even if the class text is cleared.
        If initialClassTB.Text <> "" Then
            initialFieldTB.Enabled = True
        End If
    End Sub
    Private Sub rootFolderTB_DoubleClick(sender As Object, e As EventArgs) Handles rootFolderTB.DoubleClick
        ' The folder browser opens at the current path when one is set. Cancelling the dialog
        ' keeps the existing text.
        If rootFolderTB.Text <> "" Then
            rootFolderBrowserDialog.SelectedPath = rootFolderTB.Text
        End If
        If rootFolderBrowserDialog.ShowDialog = DialogResult.OK Then
            rootFolderTB.Text = rootFolderBrowserDialog.SelectedPath
        End If
    End Sub

End Class
