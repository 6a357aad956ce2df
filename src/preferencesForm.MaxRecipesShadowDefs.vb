' Event handlers on the preferences form that maintain the intelligent maximum, recipe and shadow
' set definition grids, the root folder and three limit combo boxes. Each grid's MouseDown handler
' stores the clicked row index, or -1, in its context menu's Tag and shows the menu. The shared
' menu handlers then read that index back through Owner.Tag, so they rely on MouseDown having run
' first. Intelligent maximum rows are added and edited through the multiLineInputBox dialog.
' Recipe and shadow definition rows hold a file path in their second cell, and deleting a row also
' deletes that file.
Imports System.ComponentModel
Imports System.IO

Partial Public Class preferencesForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' targetLine is -1 to add a new row, otherwise the index of the row to edit. The dialog opens
    ''' with that row's three values, or blanks and type "CPU" for a new row, and the grid changes
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub modifyIntelligentMax(targetLine As Integer)
        Dim catTemp As String
        Dim fieldTemp As String
        Dim typeTemp As String = "CPU"
        If targetLine = -1 Then 'add new item into blank list
            catTemp = ""
            fieldTemp = ""
        Else
            ' When editing, all three cells must hold a value, because ToString is called on each.
            catTemp = iMaxFieldsDGV.Rows(targetLine).Cells(0).Value.ToString
            fieldTemp = iMaxFieldsDGV.Rows(targetLine).Cells(1).Value.ToString
            typeTemp = iMaxFieldsDGV.Rows(targetLine).Cells(2).Value.ToString
        End If
        multiLineInputBox.multiLineTitle = "Define Intelligent Maximum Fields"
        multiLineInputBox.requiredValues = multiLineInputBox.requiredInputOptions.All
        multiLineInputBox.uniqueTest = multiLineInputBox.uniqueness.IndependentButSeparate
        multiLineInputBox.promptString.Add("Category name from CSV file")
        multiLineInputBox.defaultValue.Add(catTemp)
        multiLineInputBox.promptString.Add("Field name from CSV file")
        multiLineInputBox.defaultValue.Add(fieldTemp)
        multiLineInputBox.promptString.Add("Type of item (CPU or MEM)")
        multiLineInputBox.defaultValue.Add(typeTemp)
        ' The three exclusion lists follow the prompt order. Only the category list is filled: it
        ' gets the category of every row, including the row being edited.
        Dim csc As New List(Of String)
        Dim fsc As New List(Of String)
        Dim psc As New List(Of String)
        For Each item As DataGridViewRow In iMaxFieldsDGV.Rows
            csc.Add(CStr(item.Cells(0).Value))
        Next
        multiLineInputBox.exclusionsList.Add(csc)
        multiLineInputBox.exclusionsList.Add(fsc)
        multiLineInputBox.exclusionsList.Add(psc)
        multiLineInputBox.validationRegex.Add("")
        multiLineInputBox.validationRegex.Add("")
        ' The third answer is checked against the pattern CPU|MEM.
        multiLineInputBox.validationRegex.Add("CPU|MEM")
        If multiLineInputBox.ShowDialog = Windows.Forms.DialogResult.OK Then
            If targetLine = -1 Then
                ' A new row's index is the count before Add. For example, with 3 rows, targetLine
                ' becomes 3 and Add creates row 3.
                targetLine = iMaxFieldsDGV.Rows.Count
                iMaxFieldsDGV.Rows.Add()
            End If
            iMaxFieldsDGV.Rows(targetLine).Cells(0).Value = multiLineInputBox.returnValue(0)
            iMaxFieldsDGV.Rows(targetLine).Cells(1).Value = multiLineInputBox.returnValue(1)
            iMaxFieldsDGV.Rows(targetLine).Cells(2).Value = multiLineInputBox.returnValue(2)
        End If
    End Sub

    Private Sub addIntelligentMaxButton_Click(sender As Object, e As EventArgs) Handles addIntelligentMaxButton.Click
        modifyIntelligentMax(-1)
    End Sub

    ''' <summary>
    ''' Runs for any mouse button. A hit on no row stores -1 and disables edit and delete, so only
    ''' add and clear can act.
    ''' </summary>
    Private Sub iMaxFieldsDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles iMaxFieldsDGV.MouseDown
        Dim targetRow As Integer
        targetRow = iMaxFieldsDGV.HitTest(e.X, e.Y).RowIndex
        If targetRow = -1 Then 'this appears to be to avoid treating a click on white space as a click on a row
            deleteIMaxToolStripMenuItem.Enabled = False
            editIMaxToolStripMenuItem.Enabled = False
            iMaxContextMenuStrip.Tag = -1
            iMaxContextMenuStrip.Show(Cursor.Position)
        Else
            deleteIMaxToolStripMenuItem.Enabled = True
            editIMaxToolStripMenuItem.Enabled = True
            iMaxContextMenuStrip.Tag = targetRow
            iMaxContextMenuStrip.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name string, so these literals must match the menu item names.
    ''' Edit and delete use the row index saved in the menu Tag.
    ''' </summary>
    Private Sub iMaxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles editIMaxToolStripMenuItem.Click, deleteIMaxToolStripMenuItem.Click, addNewIMaxToolStripMenuItem.Click, clearIMaxBaseToolStripMenuItem.Click
        Dim callSource As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case callSource.Name
            Case "addNewIMaxToolStripMenuItem"
                modifyIntelligentMax(-1)
            Case "editIMaxToolStripMenuItem"
                modifyIntelligentMax(CInt(callSource.Owner.Tag))
            Case "deleteIMaxToolStripMenuItem"
                ' Removes the grid row only; no file is touched.
                iMaxFieldsDGV.Rows.Remove(iMaxFieldsDGV.Rows(CInt(callSource.Owner.Tag)))
            Case "clearIMaxBaseToolStripMenuItem"
                iMaxFieldsDGV.Rows.Clear()
        End Select
    End Sub

    ''' <summary>
    ''' Cell 0 holds the name shown in the prompt and cell 1 the file path. Deletion happens only
    ''' after a Yes answer.
    ''' </summary>
    Private Sub recipeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles deleteRecipeToolStripMenuItem.Click, clearRecipeToolStripMenuItem.Click
        Dim callSource As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case callSource.Name
            Case "deleteRecipeToolStripMenuItem"
                If MsgBox("Confirm recipe deletion " & recipeDGV.Rows(CInt(callSource.Owner.Tag)).Cells(0).Value & " - this cannot be undone", MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
                    Dim fo As New FileInfo(CStr(recipeDGV.Rows(CInt(callSource.Owner.Tag)).Cells(1).Value))
                    ' The Exists check skips paths with no file instead of failing on them.
                    If fo.Exists Then fo.Delete()
                    recipeDGV.Rows.Remove(recipeDGV.Rows(CInt(callSource.Owner.Tag)))
                End If
            Case "clearRecipeToolStripMenuItem"
                If MsgBox("Confirm all recipe deletion - this cannot be undone", MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
                    ' Deletes every listed file first, then empties the grid in one step.
                    For Each row As DataGridViewRow In recipeDGV.Rows
                        Dim fo As New FileInfo(CStr(row.Cells(1).Value))
                        If fo.Exists Then fo.Delete()
                    Next
                    recipeDGV.Rows.Clear()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Clears the previous selection so that only the clicked row, if any, ends up highlighted.
    ''' </summary>
    Private Sub recipeDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles recipeDGV.MouseDown
        Dim targetRow As Integer
        targetRow = recipeDGV.HitTest(e.X, e.Y).RowIndex
        For Each item As DataGridViewRow In recipeDGV.Rows
            item.Selected = False
        Next
        If targetRow = -1 Then 'this appears to be to avoid treating a click on white space as a click on a row
            deleteRecipeToolStripMenuItem.Enabled = False
            recipeContextMenuStrip.Tag = -1
            recipeContextMenuStrip.Show(Cursor.Position)
        Else
            recipeDGV.Rows.Item(targetRow).Selected = True
            deleteRecipeToolStripMenuItem.Enabled = True
            recipeContextMenuStrip.Tag = targetRow
            recipeContextMenuStrip.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the recipe handler, on shadowDefsDGV with its path in cell 1.
    ''' </summary>
    Private Sub shadowDefToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles shadDefDeleteToolStripMenuItem.Click, shadDefClearToolStripMenuItem.Click
        Dim callSource As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Select Case callSource.Name
            Case "shadDefDeleteToolStripMenuItem"
                If MsgBox("Confirm shadow set definition deletion " & shadowDefsDGV.Rows(CInt(callSource.Owner.Tag)).Cells(0).Value & " - this cannot be undone", MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
                    Dim fo As New FileInfo(CStr(shadowDefsDGV.Rows(CInt(callSource.Owner.Tag)).Cells(1).Value))
                    If fo.Exists Then fo.Delete()
                    shadowDefsDGV.Rows.Remove(shadowDefsDGV.Rows(CInt(callSource.Owner.Tag)))
                End If
            Case "shadDefClearToolStripMenuItem"
                If MsgBox("Confirm all shadow set definition deletion - this cannot be undone", MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
                    For Each row As DataGridViewRow In shadowDefsDGV.Rows
                        Dim fo As New FileInfo(CStr(row.Cells(1).Value))
                        If fo.Exists Then fo.Delete()
                    Next
                    shadowDefsDGV.Rows.Clear()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Saves the hit row in shadowDefsContextMenuStrip.Tag for shadowDefToolStripMenuItem_Click,
    ''' which uses it to pick the row to delete.
    ''' </summary>
    Private Sub shadowDefDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles shadowDefsDGV.MouseDown
        Dim targetRow As Integer
        targetRow = shadowDefsDGV.HitTest(e.X, e.Y).RowIndex
        For Each item As DataGridViewRow In shadowDefsDGV.Rows
            item.Selected = False
        Next
        If targetRow = -1 Then 'this appears to be to avoid treating a click on white space as a click on a row
            shadDefDeleteToolStripMenuItem.Enabled = False
            shadowDefsContextMenuStrip.Tag = -1
            shadowDefsContextMenuStrip.Show(Cursor.Position)
        Else
            shadowDefsDGV.Rows.Item(targetRow).Selected = True
            shadDefDeleteToolStripMenuItem.Enabled = True
            shadowDefsContextMenuStrip.Tag = targetRow
            shadowDefsContextMenuStrip.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Opens the custom class dialog modally; this form waits until it closes.
    ''' </summary>
    Private Sub customClassManageButton_Click(sender As Object, e As EventArgs) Handles customClassManageButton.Click
        customClassControl.ShowDialog()
    End Sub

    Private Sub modifyShadowDefinitionsButton_Click(sender As Object, e As EventArgs) Handles modifyShadowDefinitionsButton.Click
        custom_Shadow_Sets_Config.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the text box. If the folder exists and is confirmed, rootFolder is
    ''' set and checkFolders runs before the colour, recipe, shadow set and custom class data are
    ''' reloaded.
    ''' </summary>
    Private Sub rootFolderTB_Validating(sender As Object, e As CancelEventArgs) Handles rootFolderTB.Validating
        If Directory.Exists(rootFolderTB.Text) Then
            ' Nothing is set or reloaded unless the user confirms with OK; Cancel puts the box back.
            If MsgBox("Use " & rootFolderTB.Text & " as the base folder for T4 viewer?", MsgBoxStyle.OkCancel, "Use this?") = MsgBoxResult.Ok Then
                rootFolder = rootFolderTB.Text
                checkFolders()
                ' Reloads only when the text is not empty.
                If rootFolderTB.Text <> "" Then
                    loadColourEntries()
                    loadRecipes()
                    loadShadowSetDefs()
                    loadCustomClassDefs()
                End If
            Else
                ' Puts the text back to the current rootFolder, so the box and the setting stay in
                ' step.
                rootFolderTB.Text = rootFolder
            End If

        Else
            MsgBox("Cannot reset root folder - specified folder does not exist", MsgBoxStyle.OkOnly, "Specified Folder Not Found")
            ' A folder that does not exist is refused, and the text is restored to rootFolder.
            rootFolderTB.Text = rootFolder
        End If

    End Sub

    ''' <summary>
    ''' Each combo box's SelectedIndex is stored directly as the limit, so index 0 stores 0. Changes
    ''' made while the form is not visible leave the settings unchanged.
    ''' </summary>
    Private Sub numCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles maxSeriesCB.SelectedIndexChanged, numPreselectedCB.SelectedIndexChanged, numFieldsCB.SelectedIndexChanged
        Dim callSource As ComboBox = CType(sender, ComboBox)
        If Me.Visible Then
            Select Case callSource.Name
                Case "numFieldsCB"
                    maximumSelectedFields = numFieldsCB.SelectedIndex
                Case "numPreselectedCB"
                    ' the amount of fields available to be preselected in every report cannot exceed the amount that can be selected in total
                    If maximumSelectedFields = 0 Or numPreselectedCB.SelectedIndex <= maximumSelectedFields Then
                        ' Zero for maximumSelectedFields lets any preselected count through.
                        maximumPreselectedFields = numPreselectedCB.SelectedIndex
                    Else
                        ' For example, with maximumSelectedFields 5 and index 8 chosen, 5 is
                        ' stored and the box is reset to index 5. That reset raises this event
                        ' again, and 5 <= 5 then stores 5 once more.
                        maximumPreselectedFields = maximumSelectedFields
                        numPreselectedCB.SelectedIndex = maximumSelectedFields
                    End If
                Case "maxSeriesCB"
                    ' Stores the series plotting limit with no cross-check against the other two
                    ' settings.
                    maximumSeriesToPlot = maxSeriesCB.SelectedIndex
            End Select
        End If

    End Sub

End Class
