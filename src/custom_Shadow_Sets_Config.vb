' Edits named rule sets, each mapping shadow-set names to up to six device names, and stores each
' set as a .t4s text file in a T4_ShadowSetRules folder under the root folder. On load,
' setUpRuleSets scans that folder, fills the combo box with the name read from each file and
' records that name's path in a hashtable. Choosing a name in the combo box loads its rows into
' the grid. Rows are added, edited and deleted through a context menu and the shared
' multiLineInputBox form, and saveCustomRulesFile writes the grid back to a file. A text snapshot
' taken by tableStateSave lets tableChanged spot unsaved edits before switching, creating or
' closing, so the snapshot is retaken after every load and save.
Imports System.ComponentModel
Imports System.IO

Public Class custom_Shadow_Sets_Config
    Public showOnLoadPrompt As String = "Show shadow set dialogue on loading"
    Public editDefinitions As Boolean = False
    ''' <summary>
    ''' Maps each rules name to the full path of its .t4s file. setUpRuleSets and
    ''' saveCustomRulesFile fill it, and newDescriptionButton_Click gives unsaved new names an empty
    ''' path. Save, load and delete use it to find the file for the name in currentRulesNameLab.
    ''' </summary>
    Dim customShadowSetFullFilenameHash As New Hashtable
    ''' <summary>
    ''' Holds one string per grid row, made by joining the row's seven cell texts with no separator.
    ''' tableStateSave fills it and tableChanged compares the live grid against it.
    ''' </summary>
    Private initialTableData As New List(Of String)
    Dim selectorLock As Boolean

    ''' <summary>
    ''' Rebuilds the combo box from the rules folder and selects the active rule set, or the first
    ''' entry if none matches. Setting the selection below raises
    ''' customShadowSetsCB_SelectedIndexChanged, which calls tableChanged. Taking the snapshot first
    ''' means the grid as it stands is not seen as unsaved there. The closing snapshot records
    ''' whatever that handler loaded.
    ''' </summary>
    Private Sub setUpRuleSets()
        'if existing, populate the shadow matching rule combo box
        tableStateSave()
        customShadowSetsCB.Items.Clear()
        Dim shadowSetRulesFolder = checkRootFolder() + "\T4_ShadowSetRules"
        If Directory.Exists(shadowSetRulesFolder) Then
            Dim dirInfo As New DirectoryInfo(shadowSetRulesFolder)
            For Each File In Directory.GetFiles(shadowSetRulesFolder, "*.t4s")
                Dim shadowListDescriptor As shadowListDescriptor
                ' The file name without its extension is the rules name.
                shadowListDescriptor = loadShadowDataFile(Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetFileInfo(File).Name), "")
                ' A file whose descriptor comes back with an empty name is skipped and gets no
                ' combo entry.
                If shadowListDescriptor.name <> "" Then
                    customShadowSetsCB.Items.Add(shadowListDescriptor.name)
                    ' The key is the name read from inside the file, not the file stem, so the two
                    ' can differ.
                    customShadowSetFullFilenameHash(shadowListDescriptor.name) = File
                    If shadowListDescriptor.name = shadowRuleSetActive Then
                        customShadowSetsCB.SelectedItem = shadowListDescriptor.name
                    End If
                End If
            Next
            ' The first entry is the fallback. With no rule files the box stays empty, and the
            ' grid is left as it was.
            If customShadowSetsCB.Items.Count > 0 AndAlso customShadowSetsCB.SelectedIndex = -1 Then
                customShadowSetsCB.SelectedIndex = 0
            End If
        End If
        tableStateSave()
    End Sub

    ''' <summary>
    ''' Empties the grid, combo box, hashtable, snapshot and file label before rebuilding, so
    ''' nothing from an earlier showing of the form carries over.
    ''' </summary>
    Private Sub Shadow_Sets_and_Config_Data_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        selectorLock = True
        initialTableData.Clear()
        customShadowMatcherDGV.Rows.Clear()
        customShadowSetsCB.Items.Clear()
        customShadowSetFullFilenameHash.Clear()
        currentRulesFileNameLab.Text = ""
        setUpRuleSets()
    End Sub

    ''' <summary>
    ''' Reports True when the row count differs from the snapshot or any row's joined text differs.
    ''' For example, cells "DSA1", "DGA2", "DGA3" join to "DSA1DGA2DGA3". The check is skipped when
    ''' the snapshot is empty and no rules name is shown. So rows added on a fresh form with no
    ''' rules loaded count as unchanged.
    ''' </summary>
    Private Function tableChanged() As Boolean
        'check to see if the shadow def table contents have changed
        Dim returnVal = False
        If initialTableData.Count <> 0 Or currentRulesNameLab.Text <> "" Then

            If initialTableData.Count = customShadowMatcherDGV.Rows.Count Then
                For dgv_Line = 0 To customShadowMatcherDGV.Rows.Count - 1
                    Dim currentLine As String = ""
                    ' Cell 0 is the set name and cells 1 to 6 are device names. A Nothing cell
                    ' adds no text.
                    For i = 0 To 6
                        If customShadowMatcherDGV.Rows(dgv_Line).Cells(i).Value IsNot Nothing Then
                            currentLine = currentLine & customShadowMatcherDGV.Rows(dgv_Line).Cells(i).Value.ToString
                        End If
                    Next
                    If initialTableData(dgv_Line) <> currentLine Then
                        returnVal = True
                    End If
                Next
            Else
                returnVal = True
            End If
        End If
        Return returnVal
    End Function

    ''' <summary>
    ''' Builds each row string exactly as tableChanged does. If the two ever build rows differently,
    ''' every comparison will report a change.
    ''' </summary>
    Private Sub tableStateSave()
        initialTableData.Clear()
        For dgv_Line = 0 To customShadowMatcherDGV.Rows.Count - 1
            Dim currentLine As String = ""
            For i = 0 To 6
                If customShadowMatcherDGV.Rows(dgv_Line).Cells(i).Value IsNot Nothing Then
                    currentLine = currentLine & customShadowMatcherDGV.Rows(dgv_Line).Cells(i).Value.ToString
                End If
            Next
            initialTableData.Add(currentLine)
        Next
    End Sub

    ''' <summary>
    ''' If a rules name is shown and has a stored path, the user is asked whether to replace it. Yes
    ''' deletes that file and reuses its path. Otherwise the user is asked for a name, which
    ''' defaults to the current one and may not match an existing file stem. Returns "" when the
    ''' user cancels the naming prompt.
    ''' </summary>
    Private Function saveCustomRulesFile() As String
        'this save custom rules to file and return the rules name
        Dim replaceExisting As Boolean = False
        Dim shadowDefName As String = ""
        Dim fullFilename As String = ""
        Dim shadowSetRulesFolder = checkRootFolder() + "\T4_ShadowSetRules"
        Dim customShadowSetName As String = currentRulesNameLab.Text
        If customShadowSetName <> "" Then
            ' A name added by newDescriptionButton_Click maps to an empty path. It therefore skips
            ' the replace question and goes straight to the naming prompt.
            If customShadowSetFullFilenameHash.Item(customShadowSetName).ToString <> "" Then
                If MsgBox("Replace existing rules?", MsgBoxStyle.YesNo, "Replace?") = MsgBoxResult.Yes Then
                    fullFilename = customShadowSetFullFilenameHash.Item(customShadowSetName).ToString
                    Dim existingRulesFileInfo As New FileInfo(fullFilename)
                    If existingRulesFileInfo.Exists Then
                        ' The old file is removed here, and the writer below creates the new one
                        ' at the same path.
                        existingRulesFileInfo.Delete()
                    End If
                    shadowDefName = customShadowSetName
                    replaceExisting = True
                End If
            End If
        End If
        If Not replaceExisting Then
            'new, or choose to make new
            If Not Directory.Exists(shadowSetRulesFolder) Then
                Directory.CreateDirectory(shadowSetRulesFolder)
            End If
            'set up text input with the allowble name values (those which are not already in use) - the list below are names which CANNOT be used - an expansion of all the names in the system
            Dim existingNamesList As New List(Of String)
            Dim shadowRulesFolder = rootFolder + "\T4_ShadowSetRules"
            If Directory.Exists(shadowRulesFolder) Then
                Dim dirInfo As New DirectoryInfo(shadowRulesFolder)
                For Each File In Directory.GetFiles(shadowRulesFolder, "*.t4s")
                    ' Keeps the text before the first dot, then the last segment after a
                    ' backslash. For example, "Site.A.t4s" yields "Site".
                    Dim splitPath = Path.GetFileName(File).Split(".")(0).Split("\")
                    existingNamesList.Add(splitPath(splitPath.Length - 1))
                Next
            End If
            ' multiLineInputBox takes parallel lists with one entry per prompt. Here there is a
            ' single prompt, with its exclusions and default.
            My.Forms.multiLineInputBox.promptString.Add("Name of Shadow Rules")
            My.Forms.multiLineInputBox.exclusionsList.Add(existingNamesList)
            My.Forms.multiLineInputBox.defaultValue.Add(customShadowSetName)
            ' These characters are refused because the name becomes a file stem.
            My.Forms.multiLineInputBox.invalidCharacters.Add("\")
            My.Forms.multiLineInputBox.invalidCharacters.Add("/")
            My.Forms.multiLineInputBox.invalidCharacters.Add(".")
            My.Forms.multiLineInputBox.invalidCharacters.Add("*")
            My.Forms.multiLineInputBox.invalidCharacters.Add(Chr(34))
            If My.Forms.multiLineInputBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                shadowDefName = My.Forms.multiLineInputBox.returnValue(0)
                ' The typed name becomes the file stem. For example, "Main" is written as Main.t4s
                ' in the rules folder.
                fullFilename = shadowSetRulesFolder + "\" + shadowDefName + ".t4s"
                replaceExisting = True
            End If
        End If
        If replaceExisting Then
            'write a new file, overwriting if exists
            Dim shadowRulesWriter As New System.IO.StreamWriter(fullFilename)
            shadowRulesWriter.WriteLine("T4 Viewer Shadow Set Definition File")
            shadowRulesWriter.WriteLine("Name:" + shadowDefName)
            shadowRulesWriter.WriteLine("---------------------------")
            shadowRulesWriter.WriteLine("ignoreAllocationClass = " + If(ignoreAllocCB.Checked, "True", "False"))
            shadowRulesWriter.WriteLine("The following entries define custom shadow-set to device name")
            For Each row As DataGridViewRow In customShadowMatcherDGV.Rows
                ' Each row is written as the set name, "|", then six comma-joined device cells.
                ' For example, DSA1 with DGA1 and DGA2 becomes "DSA1|DGA1,DGA2,,,,".
                Dim rowData As String = row.Cells(0).Value.ToString + "|"
                If row.Cells(1).Value IsNot Nothing Then
                    rowData = rowData + row.Cells(1).Value.ToString
                Else
                    rowData = rowData + ""
                End If
                For cellNum = 2 To 6
                    If row.Cells(cellNum).Value IsNot Nothing Then
                        rowData = rowData + "," + row.Cells(cellNum).Value.ToString
                    Else
                        rowData = rowData + ","
                    End If
                Next
                shadowRulesWriter.WriteLine("---SetMap = " + rowData)
            Next
            ' Recording the path lets a later save in this session offer to replace this file.
            customShadowSetFullFilenameHash(shadowDefName) = fullFilename
            shadowRulesWriter.WriteLine("")
            shadowRulesWriter.Close()
            ' The snapshot is taken after writing, so the written grid counts as saved.
            tableStateSave()
            Return shadowDefName
        End If
        Return ""
    End Function

    Private Sub Shadow_Sets_and_Config_Data_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        resizeStuff()
    End Sub

    Private Sub Shadow_Sets_and_Config_Data_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        resizeStuff()
    End Sub

    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        ' Saving is offered when the table has changed since it was loaded or saved.
        If tableChanged() Then
            If MsgBox("Save Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
                saveCustomRulesFile()
            End If
            tableStateSave()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling tableChanged, so unsaved grid edits are dropped without a prompt.
    ''' </summary>
    Private Sub quitButton_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Has no body, so the Shown and Resize handlers that call it do nothing.
    ''' </summary>
    Private Sub resizeStuff()
    End Sub

    ''' <summary>
    ''' Passing -1 adds a new row; any other value edits that row. Seven prompts are set up in cell
    ''' order: the set name, then six device names, each required in upper case.
    ''' </summary>
    Private Sub modifyShadowMembersList(dgv_Line As Integer)
        My.Forms.multiLineInputBox.multiLineTitle = "Define Shadow Set Mapping"
        My.Forms.multiLineInputBox.invalidCharacters.Add("|")
        My.Forms.multiLineInputBox.promptString.Add("Shadow Set Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("1st Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("2nd Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("3rd Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("4th Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("5th Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        My.Forms.multiLineInputBox.promptString.Add("6th Device Name")
        My.Forms.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        ' The set name must be D, S, a letter and one to four digits, with an optional "$n$"
        ' prefix. For example, "DSA12" and "$1$DSA12" pass.
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][S][A-Z]\d{1,4}$") 'minimum match is DSAnnnn
        ' A device name needs D and then a second letter other than S. For example, "DKA100"
        ' passes and "DSA1" fails.
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        My.Forms.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        ' Names and devices already in the other rows are passed as exclusions, to keep set names
        ' and device names unique across rows; the row being edited may keep its own.
        Dim existingShadowNames As New List(Of String)
        For Each row As DataGridViewRow In customShadowMatcherDGV.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso row.Index <> dgv_Line Then
                existingShadowNames.Add(row.Cells(0).Value.ToString)
            End If
        Next
        My.Forms.multiLineInputBox.exclusionsList.Add(existingShadowNames)
        Dim existingDevNames As New List(Of String)
        For Each row As DataGridViewRow In customShadowMatcherDGV.Rows
            For cellNum = 1 To 6
                If row.Cells(cellNum).Value IsNot Nothing AndAlso row.Index <> dgv_Line Then
                    existingDevNames.Add(row.Cells(cellNum).Value.ToString)
                End If
            Next
        Next
        For valuesNum = 1 To 6
            My.Forms.multiLineInputBox.exclusionsList.Add(existingDevNames)
        Next
        ' Defaults are added only for filled cells of an existing row. A new row gets none.
        If dgv_Line <> -1 Then
            If customShadowMatcherDGV.Rows(dgv_Line).Cells(0).Value IsNot Nothing Then
                My.Forms.multiLineInputBox.defaultValue.Add(customShadowMatcherDGV.Rows(dgv_Line).Cells(0).Value.ToString)
            End If
        End If
        For cellNum = 1 To 6
            My.Forms.multiLineInputBox.exclusionsList.Add(existingDevNames)
            If dgv_Line <> -1 Then
                If customShadowMatcherDGV.Rows(dgv_Line).Cells(cellNum).Value IsNot Nothing Then
                    My.Forms.multiLineInputBox.defaultValue.Add(customShadowMatcherDGV.Rows(dgv_Line).Cells(cellNum).Value.ToString)
                End If
            End If
        Next
        My.Forms.multiLineInputBox.requiredValues = multiLineInputBox.requiredInputOptions.FirstAndSecond
        My.Forms.multiLineInputBox.uniqueTest = multiLineInputBox.uniqueness.Combined

        If My.Forms.multiLineInputBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If dgv_Line = -1 Then
                ' A new row goes at the index equal to the old row count. It is then filled from
                ' returnValue(0) to (6) in prompt order.
                dgv_Line = customShadowMatcherDGV.Rows.Count
                customShadowMatcherDGV.Rows.Add()
            End If
            For i = 0 To 6
                customShadowMatcherDGV.Rows(dgv_Line).Cells(i).Value = My.Forms.multiLineInputBox.returnValue(i)
            Next
            ' Re-sorting by set name goes through customShadowMatcherDGV_SortCompare, so the
            ' edited row may move to another index.
            customShadowMatcherDGV.Sort(customShadowMatcherDGV.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    Private Sub shadowDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles customShadowMatcherDGV.MouseDown
        ' Get the index of the item the mouse is below.
        Dim selectedDGVRow As Integer
        ' HitTest gives -1 for the header and for the empty area below the rows. The menu still
        ' opens on any button press, but Edit and Delete then ignore it.
        selectedDGVRow = customShadowMatcherDGV.HitTest(e.X, e.Y).RowIndex
        If selectedDGVRow = -1 Then
            ' Show shadow context menu
            customShadowDGVContextMenuStrip.Tag = -1
            customShadowDGVContextMenuStrip.Show(System.Windows.Forms.Cursor.Position)
        Else
            ' Show shadow context menu
            customShadowDGVContextMenuStrip.Tag = selectedDGVRow
            ' Tag carries the clicked row index to the Edit and Delete handlers. It is set to
            ' -1 when no row is under the pointer.
            customShadowDGVContextMenuStrip.Show(System.Windows.Forms.Cursor.Position)
        End If
    End Sub

    Private Sub addMemberButton_Click(sender As Object, e As EventArgs) Handles addMatchButton.Click, addNewShadowToolStripMenuItem.Click
        modifyShadowMembersList(-1)
    End Sub

    ''' <summary>
    ''' Edit and Delete share one handler and are told apart by item Name. Owner is the context
    ''' strip whose Tag was set in shadowDGV_MouseDown.
    ''' </summary>
    Private Sub iMaxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles deleteShadowToolStripMenuItem.Click, editIShadowToolStripMenuItem.Click
        Dim toolStripMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If toolStripMenuItem.Owner.Tag Is Nothing OrElse CInt(toolStripMenuItem.Owner.Tag) < 0 Then Exit Sub
        Select Case toolStripMenuItem.Name
            Case "editIShadowToolStripMenuItem"
                modifyShadowMembersList(CInt(toolStripMenuItem.Owner.Tag))
            Case "deleteShadowToolStripMenuItem"
                ' The row is removed without asking. tableChanged will then see the changed row
                ' count.
                customShadowMatcherDGV.Rows.Remove(customShadowMatcherDGV.Rows(CInt(toolStripMenuItem.Owner.Tag)))
        End Select
    End Sub

    Private Sub clearIMaxBaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles clearShadowToolStripMenuItem.Click
        ' Removes every row without asking. tableChanged reports it once a snapshot or rules name
        ' exists.
        customShadowMatcherDGV.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Optionally saves pending edits, clears the grid, and loads the selected rules by name. It
    ''' then shows the name and path, and retakes the snapshot.
    ''' </summary>
    Private Sub customShadowSetsCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles customShadowSetsCB.SelectedIndexChanged
        'called when custom shadow set rule is selected in combo box
        Try
            If tableChanged() Then
                If MsgBox("Save Current Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
                    Dim savedRulesName = saveCustomRulesFile()
                    If savedRulesName <> "" AndAlso Not customShadowSetsCB.Items.Contains(savedRulesName) Then
                        customShadowSetsCB.Items.Add(savedRulesName)
                    End If
                End If
            End If
            ' The grid is cleared whether or not the save was accepted, so answering No discards
            ' the edits.
            customShadowMatcherDGV.Rows.Clear()
            If customShadowSetsCB.SelectedItem Is Nothing Then Exit Sub
            Dim shadowListDescriptor As shadowListDescriptor
            shadowListDescriptor = loadShadowDataFile(customShadowSetsCB.SelectedItem.ToString, "")
            If shadowListDescriptor.shadowSetList.Count > 0 Then
                For Each key In shadowListDescriptor.shadowSetList.Keys
                    customShadowMatcherDGV.Rows.Add()
                    ' The stored value is split on commas, and up to six parts fill cells 1 to 6.
                    ' For example, "DGA1,DGA2" fills cells 1 and 2; parts beyond six are dropped.
                    Dim shadowSet = shadowListDescriptor.shadowSetList(key).ToString.Split(",")
                    'add name and member IDs to the table
                    customShadowMatcherDGV.Rows.Item(customShadowMatcherDGV.Rows.Count - 1).Cells(0).Value = key
                    For cellNum = 0 To 5
                        If cellNum < shadowSet.Length Then
                            customShadowMatcherDGV.Rows.Item(customShadowMatcherDGV.Rows.Count - 1).Cells(cellNum + 1).Value = shadowSet(cellNum)
                        End If
                    Next
                Next
            End If
            customShadowMatcherDGV.Sort(customShadowMatcherDGV.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
            currentRulesNameLab.Text = customShadowSetsCB.SelectedItem.ToString
            ' The hidden file label shows the stored path of the rules loaded.
            If customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                currentRulesFileNameLab.Text = customShadowSetFullFilenameHash.Item(currentRulesNameLab.Text).ToString
            End If
            ' Snapshotting right after the load makes the freshly loaded rules count as unchanged.
            tableStateSave()
        Catch ex As Exception
            ' Detail grows with debugLevel: level 1 adds the rules name, 2 the file path, and 3
            ' the exception message.
            errorReporter("Error saving Shadow Set Definitions", "")
            If debugLevel >= 1 Then
                errorReporter("   Rules name " + currentRulesNameLab.Text, "")
            End If
            If debugLevel >= 2 Then
                errorReporter("   Rules File Name " + currentRulesFileNameLab.Text, "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   Error message is " + ex.Message, "")
            End If
        End Try
    End Sub


    Private Sub saveDefinitionsButton_Click(sender As Object, e As EventArgs) Handles saveDefinitionsButton.Click
        Try
            selectorLock = True
            ' An empty return means the user cancelled, and the combo box and labels are then left
            ' alone.
            Dim newDefName As String = saveCustomRulesFile()
            If newDefName <> "" Then
                If Not customShadowSetsCB.Items.Contains(newDefName) Then
                    customShadowSetsCB.Items.Add(newDefName)
                End If
                ' When this changes the selection, customShadowSetsCB_SelectedIndexChanged runs.
                ' The snapshot was just retaken, so it reloads the written file with no prompt.
                customShadowSetsCB.SelectedItem = newDefName
                currentRulesNameLab.Text = customShadowSetsCB.SelectedItem.ToString
                ' The lookup succeeds because saveCustomRulesFile stored the path under this name.
                currentRulesFileNameLab.Text = customShadowSetFullFilenameHash.Item(currentRulesNameLab.Text).ToString
                selectorLock = False
            End If
        Catch ex As Exception
            errorReporter("Error saving Shadow Set Definitions", "")
            If debugLevel >= 1 Then
                errorReporter("   Rules name " + currentRulesNameLab.Text, "")
            End If
            If debugLevel >= 2 Then
                errorReporter("   Rules File Name " + currentRulesFileNameLab.Text, "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   Error message is " + ex.Message, "")
            End If
        End Try
    End Sub

    Private Sub newDescriptionButton_Click(sender As Object, e As EventArgs) Handles newDescriptionButton.Click
        If tableChanged() AndAlso MsgBox("Save Current Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
            saveCustomRulesFile()
        End If
        ' InputBox returns "" on Cancel or an empty entry, which skips everything below.
        currentRulesNameLab.Text = InputBox("Enter name for new rules", "New rules name", "New Rules")
        If currentRulesNameLab.Text <> "" Then
            selectorLock = True
            customShadowMatcherDGV.Rows.Clear()
            If Not customShadowSetsCB.Items.Contains(currentRulesNameLab.Text) Then
                customShadowSetsCB.Items.Add(currentRulesNameLab.Text)
                ' Selecting the new entry runs customShadowSetsCB_SelectedIndexChanged for that
                ' name.
                customShadowSetsCB.SelectedItem = currentRulesNameLab.Text
            ElseIf customShadowSetsCB.Items.Contains(currentRulesNameLab.Text) Then
                ' Answering No blanks the name, so it is not registered below.
                If MsgBox("Overwrite/Update " + currentRulesNameLab.Text, MsgBoxStyle.YesNo, "Overwrite/Update rules") <> MsgBoxResult.Yes Then
                    MsgBox("Invalid or duplicate rules name")
                    currentRulesNameLab.Text = ""
                End If
            Else
                MsgBox("Invalid of duplicate rules name")
                currentRulesNameLab.Text = ""
            End If
            If currentRulesNameLab.Text <> "" AndAlso Not customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                ' An empty path marks a name with no file yet. saveCustomRulesFile then asks for a
                ' file name instead of offering to replace.
                customShadowSetFullFilenameHash.Add(currentRulesNameLab.Text, "")
            End If
            ' Snapshots the now-empty grid as the unchanged state of the new rules.
            tableStateSave()
            selectorLock = False
        End If
    End Sub

    ''' <summary>
    ''' Compares values as alternating runs of digits and non-digits, one run at a time. For
    ''' example, "DGA9" and "DGA10" tie on "DGA", then 9 is below 10, so DGA9 sorts first. Plain
    ''' text order would put DGA10 first.
    ''' </summary>
    Private Sub customShadowMatcherDGV_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles customShadowMatcherDGV.SortCompare
        ' Try to sort based on the contents of the cell in the current column.
        Dim cellValue1 As String = e.CellValue1.ToString()
        Dim cellValue2 As String = e.CellValue2.ToString()
        ' In VB a string compared with Nothing is compared with "", so an empty cell on either
        ' side fails this test; an empty cell sorts first.
        If cellValue1 <> Nothing And cellValue2 <> Nothing Then
            Dim value1Length As Integer = cellValue1.Length
            Dim value2Length As Integer = cellValue2.Length
            Dim value1Marker As Integer = 0
            Dim value2Marker As Integer = 0
            ' Loop through the strings, stopping once the number sequence begins.
            While ((value1Marker < value1Length) And (value2Marker < value2Length))
                Dim value1Char As Char = cellValue1(value1Marker)
                Dim value2Char As Char = cellValue2(value2Marker)
                ' The buffers are one slot longer than their strings, so a run that takes the
                ' whole string still fits.
                Dim value1 As Char() = New [Char](value1Length) {}
                Dim subValue1Marker As Integer = 0
                Dim value2 As Char() = New [Char](value2Length) {}
                Dim subValue2Marker As Integer = 0

                ' Extract the entire number sequence from the string in order to get a
                ' numerical comparison.
                Do
                    value1(subValue1Marker) = value1Char
                    subValue1Marker = subValue1Marker + 1
                    value1Marker = value1Marker + 1

                    If value1Marker < value1Length Then
                        value1Char = CChar(cellValue1(value1Marker))
                    Else
                        Exit Do
                    End If
                Loop While Char.IsDigit(value1Char) = Char.IsDigit(value1(0))
                Do
                    value2(subValue2Marker) = value2Char
                    subValue2Marker = subValue2Marker + 1
                    value2Marker = value2Marker + 1
                    If value2Marker < value2Length Then
                        value2Char = CChar(cellValue2(value2Marker))
                    Else
                        Exit Do
                    End If
                Loop While Char.IsDigit(value2Char) = Char.IsDigit(value2(0))
                Dim str1 As New String(value1)
                Dim str2 As New String(value2)
                Dim result As Integer

                ' If both strings begin with a number, then the two number sequences
                ' that begin both strings are compared numerically.  Otherwise, if the
                ' number sequences in the strings are not identical, then ordinal
                ' comparison is used.
                If Char.IsDigit(value1(0)) And Char.IsDigit(value2(0)) Then
                    ' Leading zeros are trimmed, so a longer number is larger. Equal lengths fall
                    ' back to ordinal order, for example "007" against "7" gives 0.
                    Dim num1 As String = New String(value1, 0, subValue1Marker).TrimStart("0"c)
                    Dim num2 As String = New String(value2, 0, subValue2Marker).TrimStart("0"c)
                    result = num1.Length.CompareTo(num2.Length)
                    If result = 0 Then result = String.CompareOrdinal(num1, num2)
                Else
                    ' Runs that are not both digits use String.CompareTo, which is culture-aware.
                    result = str1.CompareTo(str2)
                End If

                ' The first run that differs decides the order.
                If result <> 0 Then
                    e.SortResult = result
                    Exit While
                End If
            End While
        Else
            e.SortResult = If(cellValue1 = Nothing, If(cellValue2 = Nothing, 0, -1), 1)
        End If
        ' Handled set to True makes the grid use SortResult instead of its own comparison.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the file stored for the shown rules name, if it has one. It then
    ''' rebuilds the combo box from the folder. A name with no hashtable entry skips both steps.
    ''' </summary>
    Private Sub deleteDefinitionsButton_Click(sender As Object, e As EventArgs) Handles deleteDefinitionsButton.Click
        If MsgBox("Confirm shadow set definition deletion " + currentRulesNameLab.Text + " - this cannot be undone", MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
            If customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                If CStr(customShadowSetFullFilenameHash.Item(currentRulesNameLab.Text)) <> "" Then
                    Dim fileToDelete As New FileInfo(CStr(customShadowSetFullFilenameHash.Item(currentRulesNameLab.Text)))
                    If fileToDelete.Exists Then
                        fileToDelete.Delete()
                    End If
                End If
                ' setUpRuleSets rescans the folder, so the deleted file's name drops out and the
                ' active set or first entry is selected.
                setUpRuleSets()
            End If
        End If

    End Sub
End Class
