' A Windows Forms dialog that picks how shadow sets are matched and lets the user build, save,
' load and delete custom rules files (*.t4s) kept in the T4_ShadowSetRules folder. On load,
' setUpRuleSets scans that folder with loadShadowDataFile and fills three combo boxes with the
' rule names it finds. Choosing a name in customShadowSetsCB loads that file into the grid, and
' saveCustomRulesFile writes the grid back out. The rules-name-to-path table, the grid snapshot
' read by tableChanged, and the selectorLock flag are shared by all handlers. The selectorLock
' flag stops programmatic combo changes from prompting or reloading. Exit stores the chosen rules
' and rule sets in the shared settings before closing, and Quit only closes.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports T4_Viewer.common_data
Imports T4_Viewer.common_code
Imports T4_Viewer.sharedSubs
Imports System.ComponentModel

Public Class Shadow_Sets_and_Config_Data
    Public showOnLoadPrompt As String = "Show shadow set dialogue on loading"
    ''' <summary>
    ''' Maps each rules name to its full .t4s path. A name created with the new-rules button maps to
    ''' an empty path until it is first saved. Add raises an exception on a repeated key, so rule
    ''' names must be unique across files.
    ''' </summary>
    Dim customShadowSetFullFilenameHash As New Hashtable
    ''' <summary>
    ''' Holds one string per grid row, made by joining the row's seven cells, as they were at the
    ''' last load, save or reset. tableChanged compares the grid against this snapshot.
    ''' </summary>
    Dim initialTableData As New List(Of String)
    ''' <summary>
    ''' While True, customShadowSetsCB_SelectedIndexChanged does nothing. This lets code fill or
    ''' select combo items without offering a save or reloading the grid.
    ''' </summary>
    Dim selectorLock As Boolean

    ''' <summary>
    ''' Rebuilds every rules list from the files on disk, selects the match-rule radio button, and
    ''' preselects the configured Set A and Set B. The grid is snapshotted first so that the direct
    ''' handler call below finds no change and does not offer to save.
    ''' </summary>
    Private Sub setUpRuleSets()
        tableStateSave()
        customShadowSetsCB.Items.Clear()
        setAShadowsCB.Items.Clear()
        setBShadowsCB.Items.Clear()
        customShadowSetFullFilenameHash.Clear()

        ' A button is checked when its name contains the stored rule text. For example, exitButton
        ' stores "MatchLast2" for shadowMatchLast2RB and "Custom" for the custom button, and each
        ' of these is contained only in its own button's name.
        For Each rb As RadioButton In {shadowMatchLast2RB, shadowMatchLast3RB, shadowMatchFirst2RB, shadowMatchFirst3RB, shadowMatchCustomRB, shadowMatchAllocationClassRB}
            If rb.Name.Contains(shadowRules) Then
                rb.Checked = True
            End If
        Next

        If shadowMatchCustomRB.Checked Then
            editDefinitionsGroupBox.Visible = True
        Else
            editDefinitionsGroupBox.Visible = False
        End If

        Dim rulesFilePath As String = checkRootFolder() & "\T4_ShadowSetRules"
        If Directory.Exists(rulesFilePath) Then
            Dim fileList = New DirectoryInfo(rulesFilePath)
            For Each shadowFile As String In Directory.GetFiles(rulesFilePath, "*.t4s")
                ' Only the extension is cut from the file name. Files whose record has an empty name
                ' are not listed.
                Dim shadowListRecord = loadShadowDataFile(Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetFileInfo(shadowFile).Name), "")

                If shadowListRecord.name <> "" Then
                    customShadowSetsCB.Items.Add(shadowListRecord.name)
                    setAShadowsCB.Items.Add(shadowListRecord.name)
                    setBShadowsCB.Items.Add(shadowListRecord.name)
                    ' The path is stored under the name read from inside the file. The combo
                    ' entries and file lookups all key on that name, not on the file name.
                    customShadowSetFullFilenameHash.Add(shadowListRecord.name, shadowFile)
                    ' Selecting the active rules here does not load the grid, because selectorLock
                    ' is still set or the lists are being rebuilt. The grid is loaded by the
                    ' explicit handler call further down.
                    If shadowListRecord.name = shadowRuleSetActive Then
                        customShadowSetsCB.SelectedItem = shadowListRecord.name
                    End If
                End If
            Next

            ' Entry 0 of the configured list is Set A and entry 1 is Set B. A name whose file was
            ' not found is left unselected rather than added.
            If shadowRuleSetsForThisConfiguration.Count > 0 Then

                If shadowRuleSetsForThisConfiguration.Count > 1 Then
                    '2 sets defined
                    If setAShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(0)) Then
                        setAShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(0)
                    End If
                    If setBShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(1)) Then
                        setBShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(1)
                    End If
                    multipleDefsRB.Checked = True
                    ' Set B's radio button is checked only when the active rules are exactly the
                    ' second configured set. Every other case falls back to Set A.
                    If shadowRuleSetActive = shadowRuleSetsForThisConfiguration(1) Then
                        setBRB.Checked = True
                    Else
                        setARB.Checked = True
                    End If
                Else
                    '1 set defined
                    If setAShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(0)) Then
                        setAShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(0)
                    End If
                    singleDefsRB.Checked = True
                    setARB.Checked = True
                End If

                selectorLock = False
                ' Unlocks the selector and calls the handler directly, so the grid is filled from
                ' whichever rules name is currently selected.
                customShadowSetsCB_SelectedIndexChanged(customShadowSetsCB, EventArgs.Empty)
                If customShadowSetsCB.SelectedItem IsNot Nothing Then
                    currentRulesNameLab.Text = customShadowSetsCB.SelectedItem.ToString
                End If
                ' Guards the Hashtable lookup, since the label may hold a name that has no file
                ' entry.
                If customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                    currentRulesFileNameLab.Text = customShadowSetFullFilenameHash(currentRulesNameLab.Text).ToString
                End If
            End If
        End If
        selectorLock = False
        ' Snapshots the freshly loaded grid, so tableChanged reports False until the user edits
        ' the grid.
        tableStateSave()
    End Sub

    ''' <summary>
    ''' Locks the selector while every list and the grid are emptied. The lock stays set when
    ''' shadow-set processing is off, and setUpRuleSets releases it later if the user turns
    ''' processing on.
    ''' </summary>
    Private Sub Shadow_Sets_and_Config_Data_Load(sender As Object, e As EventArgs) Handles Me.Load
        selectorLock = True
        initialTableData.Clear()

        setAShadowsCB.Items.Clear()
        setBShadowsCB.Items.Clear()
        customShadowMatcherDGV.Rows.Clear()
        customShadowSetsCB.Items.Clear()
        customShadowSetFullFilenameHash.Clear()
        currentRulesFileNameLab.Text = ""

        If processShadowSetsOnLoading Then
            processShadowSetsButton.Checked = True
            shadowSetRulesGB.Visible = True
            setUpRuleSets()
        Else
            shadowSetRulesGB.Visible = False
            processShadowSetsButton.Checked = False
        End If
        ' This only ever checks the box. If the shared flag is False, the box keeps its designer
        ' state.
        If showShadowSetSelectorOnLoading Then
            showOnFileLoadCB.Checked = True
        End If
    End Sub

    Private Sub processShadowSetsButton_CheckedChanged(sender As Object, e As EventArgs) Handles processShadowSetsButton.CheckedChanged
        ' Writes the shared flag at once, so closing with Quit does not undo this choice.
        processShadowSetsOnLoading = processShadowSetsButton.Checked
        If processShadowSetsButton.Checked Then
            shadowSetRulesGB.Visible = True
            setUpRuleSets()
        Else
            shadowSetRulesGB.Visible = False
        End If
        resizeStuff()
    End Sub

    ''' <summary>
    ''' One handler serves all six match buttons. Choosing Custom makes sure a rules name and a Set
    ''' A are selected when any exist. Those selections raise the combos' own handlers, which load
    ''' the grid unless selectorLock is set.
    ''' </summary>
    Private Sub shadowMatchRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles shadowMatchLast2RB.CheckedChanged, shadowMatchLast3RB.CheckedChanged, shadowMatchFirst2RB.CheckedChanged, shadowMatchFirst3RB.CheckedChanged, shadowMatchCustomRB.CheckedChanged, shadowMatchAllocationClassRB.CheckedChanged

        If shadowMatchCustomRB.Checked Then
            editDefinitionsGroupBox.Visible = True
            If customShadowSetsCB.Items.Count > 0 Then
                If customShadowSetsCB.SelectedIndex < 0 Then
                    customShadowSetsCB.SelectedIndex = 0
                End If
                If setAShadowsCB.SelectedIndex < 0 Then
                    setAShadowsCB.SelectedIndex = 0
                End If
            End If
        Else
            editDefinitionsGroupBox.Visible = False
        End If
        resizeStuff()
    End Sub

    ''' <summary>
    ''' Returns True when the grid differs from the snapshot, either in row count or in the joined
    ''' text of any row. With no snapshot rows and no current rules name, it returns False, so an
    ''' untouched empty grid is never offered for saving. Only the joined text is compared. For
    ''' example, cells "DKA1" and "00" join to the same "DKA100" as "DKA100" with an empty next
    ''' cell.
    ''' </summary>
    Private Function tableChanged() As Boolean
        tableChanged = False
        If initialTableData.Count <> 0 Or currentRulesNameLab.Text <> "" Then
            If initialTableData.Count = customShadowMatcherDGV.Rows.Count Then
                For row = 0 To customShadowMatcherDGV.Rows.Count - 1
                    Dim cellContents As String = ""
                    For col = 0 To 6
                        If customShadowMatcherDGV.Rows(row).Cells(col).Value IsNot Nothing Then
                            cellContents += customShadowMatcherDGV.Rows(row).Cells(col).Value.ToString
                        End If
                    Next
                    If initialTableData(row) <> cellContents Then
                        tableChanged = True
                    End If
                Next
            Else
                tableChanged = True
            End If
        End If

    End Function
    ''' <summary>
    ''' Uses the same joining of columns 0 to 6 as tableChanged. The two must match for the
    ''' comparison to be like for like.
    ''' </summary>
    Private Sub tableStateSave()
        initialTableData.Clear()
        For row = 0 To customShadowMatcherDGV.Rows.Count - 1
            Dim cellContents As String = ""
            For col = 0 To 6
                If customShadowMatcherDGV.Rows(row).Cells(col).Value IsNot Nothing Then
                    cellContents += customShadowMatcherDGV.Rows(row).Cells(col).Value.ToString
                End If
            Next
            initialTableData.Add(cellContents)
        Next
    End Sub

    ''' <summary>
    ''' Returns the saved rules name, or an empty string when nothing was written. If the current
    ''' name already has a file, the user may replace it in place. Otherwise, or on declining, the
    ''' user is asked for a new name and the file goes to the rules folder as name.t4s.
    ''' </summary>
    Private Function saveCustomRulesFile() As String
        Dim writeAndAsk As Boolean = False
        Dim thisFileName As String = ""
        Dim completeFileName As String = ""
        Dim shadowRulesFile As StreamWriter
        Dim rulesFilePath As String = checkRootFolder() & "\T4_ShadowSetRules"

        ' The rules name shown in the label decides between replacing its existing file and asking
        ' for a new name.
        Dim checkShadowRuleSetName As String = currentRulesNameLab.Text

        If checkShadowRuleSetName <> "" Then
            ' An empty path (a name made with the new-rules button and not yet saved) skips the
            ' replace question and goes to the name prompt, with the current name offered as the
            ' default.
            If customShadowSetFullFilenameHash(checkShadowRuleSetName).ToString <> "" Then
                ' On Yes, the old file is deleted and rewritten under the same path and name. On
                ' No, the code falls through to asking for a different name.
                If MsgBox("Replace existing rules?", MsgBoxStyle.YesNo, "Replace?") = MsgBoxResult.Yes Then
                    ' if file exists delete it
                    completeFileName = customShadowSetFullFilenameHash(checkShadowRuleSetName).ToString
                    Dim tempFileInfo As New FileInfo(completeFileName)
                    If tempFileInfo.Exists Then
                        tempFileInfo.Delete()
                    End If
                    thisFileName = checkShadowRuleSetName
                    writeAndAsk = True
                End If
            End If
        End If
        If writeAndAsk = False Then
            If Not Directory.Exists(rulesFilePath) Then
                Directory.CreateDirectory(rulesFilePath)
            End If

            '        Get preset list of rules files from ruleset initialization and new control indices
            Dim rulesetsAvaiable As New List(Of String)
            Dim ruleSetPath As String = rootFolder & "\T4_ShadowSetRules"
            If Directory.Exists(ruleSetPath) Then
                Dim fileList = New DirectoryInfo(ruleSetPath)
                For Each shadowFile As String In Directory.GetFiles(ruleSetPath, "*.t4s")
                    ' Keeps the text before the first dot of the file name. For example,
                    ' "Cluster.t4s" gives "Cluster" and "A.B.t4s" gives "A".
                    Dim shadowFiles = Path.GetFileName(shadowFile).Split(".")(0).Split("\")
                    rulesetsAvaiable.Add(shadowFiles(shadowFiles.Length - 1))
                Next
            End If

            ' The name prompt excludes the base names of existing .t4s files, and the banned
            ' characters keep the name usable as a file name.
            T4_Viewer.multiLineInputBox.promptString.Add("Name of Shadow Rules")
            T4_Viewer.multiLineInputBox.exclusionsList.Add(rulesetsAvaiable)
            T4_Viewer.multiLineInputBox.defaultValue.Add(checkShadowRuleSetName)
            T4_Viewer.multiLineInputBox.invalidCharacters.Add("\")
            T4_Viewer.multiLineInputBox.invalidCharacters.Add("/")
            T4_Viewer.multiLineInputBox.invalidCharacters.Add(".")
            T4_Viewer.multiLineInputBox.invalidCharacters.Add("*")
            T4_Viewer.multiLineInputBox.invalidCharacters.Add("""")

            If T4_Viewer.multiLineInputBox.ShowDialog() = DialogResult.OK Then
                thisFileName = T4_Viewer.multiLineInputBox.returnValue(0)
                ' The name typed cannot contain a dot or a slash, so it becomes exactly one file
                ' in the rules folder.
                completeFileName = rulesFilePath & "\" & thisFileName & ".t4s"
                writeAndAsk = True
            End If
        End If

        If writeAndAsk Then
            ' The file layout is three header lines, the ignoreAllocationClass flag, a description
            ' line, one "---SetMap = " line per grid row, and a trailing blank line. A new
            ' StreamWriter overwrites any file at this path.
            shadowRulesFile = New StreamWriter(completeFileName)
            shadowRulesFile.WriteLine("T4 Viewer Shadow Set Definition File")
            shadowRulesFile.WriteLine("Name:" & thisFileName)
            shadowRulesFile.WriteLine("---------------------------")
            ' The flag is True only when the allocation-class match button is the one checked at
            ' save time.
            shadowRulesFile.WriteLine("ignoreAllocationClass = " & If(shadowMatchAllocationClassRB.Checked, "True", "False"))
            shadowRulesFile.WriteLine("The following entries define custom shadow-set to device name")

            For Each row As DataGridViewRow In customShadowMatcherDGV.Rows
                ' Builds "set|dev1,dev2,...,dev6" with a comma before each of devices 2 to 6, even
                ' when empty. For example, DSA1 with DKA100 and DKA200 gives
                ' "DSA1|DKA100,DKA200,,,,". Cell 0 must hold a value, and the row editor requires
                ' the first two fields.
                Dim rowData = row.Cells(0).Value.ToString & "|"
                If row.Cells(1).Value IsNot Nothing Then
                    rowData += row.Cells(1).Value.ToString()
                Else
                    rowData = If(rowData, "")
                End If

                For dataItem = 2 To 6
                    If row.Cells(dataItem).Value IsNot Nothing Then
                        rowData += "," & row.Cells(dataItem).Value.ToString
                    Else
                        rowData += ","
                    End If
                Next
                shadowRulesFile.WriteLine("---SetMap = " & rowData)
            Next
            ' Records the path so that later label updates, replace and delete all find this file.
            customShadowSetFullFilenameHash(thisFileName) = completeFileName
            shadowRulesFile.WriteLine("")
            shadowRulesFile.Close()
            ' Snapshots the saved grid, so tableChanged now reports False.
            tableStateSave()
            saveCustomRulesFile = thisFileName
        Else
            'no file written
            saveCustomRulesFile = ""
        End If
    End Function
    Private Sub Shadow_Sets_and_Config_Data_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        resizeStuff()
    End Sub

    Private Sub Shadow_Sets_and_Config_Data_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeStuff()
    End Sub
    ''' <summary>
    ''' Turns the checked radio button's name into the stored rule text. For example,
    ''' "shadowMatchFirst3RB" becomes "MatchFirst3". Only in Custom mode does it then offer to save
    ''' and store the chosen rule sets.
    ''' </summary>
    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        For Each thisButton As RadioButton In {shadowMatchLast2RB, shadowMatchLast3RB, shadowMatchFirst2RB, shadowMatchFirst3RB, shadowMatchCustomRB, shadowMatchAllocationClassRB}
            If thisButton.Checked Then
                shadowRules = thisButton.Name.Replace("shadow", "").Replace("RB", "")
            End If
        Next
        'Finish by checking if they wish to save custom rules first
        If shadowRules = "MatchCustom" Then
            shadowRules = "Custom"
            'Are there any lines defined?
            If (customShadowSetsList.Count > 0 Or customShadowMatcherDGV.Rows.Count > 0) And tableChanged() Then
                If MsgBox("Save Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
                    saveCustomRulesFile()
                End If
                tableStateSave()
            End If

            ' The configured sets and the active set are rewritten only when Set A has a non-empty
            ' selection. Otherwise the earlier configuration is kept.
            If setAShadowsCB.SelectedItem IsNot Nothing AndAlso setAShadowsCB.SelectedItem.ToString <> "" Then
                shadowRuleSetsForThisConfiguration.Clear()
                shadowRuleSetsForThisConfiguration.Add(setAShadowsCB.SelectedItem.ToString)
                If multipleDefsRB.Checked AndAlso setBShadowsCB.SelectedItem IsNot Nothing AndAlso setBShadowsCB.SelectedItem.ToString <> "" Then
                    shadowRuleSetsForThisConfiguration.Add(setBShadowsCB.SelectedItem.ToString)
                    ' With two sets, the A/B radio button decides which one is active. With one
                    ' set, or an empty Set B, Set A is active.
                    shadowRuleSetActive = If(setARB.Checked, setAShadowsCB.SelectedItem.ToString, setBShadowsCB.SelectedItem.ToString)
                Else
                    shadowRuleSetActive = setAShadowsCB.SelectedItem.ToString
                End If
                ' Each configured rules file is reloaded from disk into the shared list, keyed by
                ' its rules name. A file that yields an empty name is left out.
                customShadowSetsList.Clear()
                For Each thisRule As String In shadowRuleSetsForThisConfiguration
                    Dim tempList = loadShadowDataFile(thisRule, "")
                    If tempList.name <> "" Then
                        customShadowSetsList.Add(thisRule, tempList)
                    End If
                Next
            End If
        End If
        Me.Close()
    End Sub

    Private Sub quitButton_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        ' Closes without storing shadowRules or the rule sets. The two checkboxes have already
        ' written their flags when they changed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lays out one of three sizes: processing off, processing on with a fixed match rule, or
    ''' custom editing. In custom editing, the grid fills the edit box and the Exit/Quit panel is
    ''' pinned to the bottom right.
    ''' </summary>
    Private Sub resizeStuff()

        If processShadowSetsButton.Checked Then
            If editDefinitionsGroupBox.Visible Then
                ' Adjust for other info on tab
                Dim adjustment As Integer = 39
                ' The form only grows here, never shrinks, leaving at least 350 pixels below the
                ' rules box for the grid.
                Me.Height = Math.Max(Me.Height, (shadowSetRulesGB.Top + shadowSetRulesGB.Height + exitQuitPanel.Height + 350))
                Me.Width = currentDefinitionsGB.Left + currentDefinitionsGB.Width + 30
                exitQuitPanel.Top = Me.Height - exitQuitPanel.Height - 5 - adjustment
                exitQuitPanel.Left = Me.Width - exitQuitPanel.Width - 20
                editDefinitionsGroupBox.Height = exitQuitPanel.Top - editDefinitionsGroupBox.Top - 5

                With customShadowMatcherDGV
                    .Width = editDefinitionsGroupBox.Width - 20
                    .Left = 0
                    For i = 0 To 6
                        ' Splits the grid width evenly over its seven columns after a 20-pixel
                        ' margin. For example, a 720-wide grid gives CInt(700 / 7) = 100 per
                        ' column.
                        .Columns(i).Width = CInt((.Width - 20) / 7)
                    Next

                    .Height = editDefinitionsGroupBox.Height - .Top - customMatchControlsPanel.Height - 10
                End With
                customMatchControlsPanel.Top = editDefinitionsGroupBox.Height - customMatchControlsPanel.Height - 5
            Else
                ' Without the edit box, the form hugs the rules group box, and the panel sits 10
                ' pixels beneath it.
                Me.Width = shadowSetRulesGB.Width + (2 * shadowSetRulesGB.Left) + 16
                Me.Height = shadowSetRulesGB.Top + shadowSetRulesGB.Height + exitQuitPanel.Height + 50
                exitQuitPanel.Top = shadowSetRulesGB.Top + shadowSetRulesGB.Height + 10
                exitQuitPanel.Left = Me.Width - exitQuitPanel.Width - 12
            End If
        Else
            ' With processing off, the rules box is hidden, so the panel moves up to the box's top
            ' and the height follows the panel.
            Me.Width = shadowSetRulesGB.Width + (2 * shadowSetRulesGB.Left) + 16
            exitQuitPanel.Top = shadowSetRulesGB.Top
            exitQuitPanel.Left = Me.Width - exitQuitPanel.Width - 12
            Me.Height = exitQuitPanel.Top + exitQuitPanel.Height + 50
        End If

    End Sub

    ''' <summary>
    ''' Opens the input dialog to add a row (dgv_Line = -1) or to edit the given row. There are
    ''' seven fields: the set name and up to six device names, all upper case. On OK, the values are
    ''' written to the grid and the grid is re-sorted.
    ''' </summary>
    Private Sub modifyShadowMembersList(dgv_Line As Integer)

        T4_Viewer.multiLineInputBox.multiLineTitle = "Define Shadow Set Mapping"
        T4_Viewer.multiLineInputBox.invalidCharacters.Add("|")

        T4_Viewer.multiLineInputBox.promptString.Add("Shadow Set Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)

        T4_Viewer.multiLineInputBox.promptString.Add("1st Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        T4_Viewer.multiLineInputBox.promptString.Add("2nd Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        T4_Viewer.multiLineInputBox.promptString.Add("3rd Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        T4_Viewer.multiLineInputBox.promptString.Add("4th Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        T4_Viewer.multiLineInputBox.promptString.Add("5th Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)
        T4_Viewer.multiLineInputBox.promptString.Add("6th Device Name")
        T4_Viewer.multiLineInputBox.requiredInputType.Add(multiLineInputBox.inputValueType.Upper)

        ' The set name must be D, S, a letter and 1 to 4 digits, with an optional leading "$n$".
        ' For example, "DSA12" or "$1$DSA12" both pass.
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][S][A-Z]\d{1,4}$")
        ' A device name is D, any letter except S, a letter and 1 to 4 digits, with the same
        ' optional prefix. For example, "DKA100" passes but "DSA100" does not.
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")
        T4_Viewer.multiLineInputBox.validationRegex.Add("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}$")

        '    Get preset list of Set name for best practice input into multilineinput box
        Dim setNames As New List(Of String)
        ' Collects the names already in the grid so the dialog can refuse a duplicate set name.
        For Each shadowItem As DataGridViewRow In customShadowMatcherDGV.Rows
            If shadowItem.Cells(0).Value IsNot Nothing Then
                setNames.Add(shadowItem.Cells(0).Value.ToString)
            End If
        Next
        T4_Viewer.multiLineInputBox.exclusionsList.Add(setNames)

        '    Get preset list of Device names to ensure unity of Device list
        Dim deviceNameList As New List(Of String)
        ' Collects every device name in the grid, giving the device fields a list to check new
        ' entries against.
        For Each shadowItem As DataGridViewRow In customShadowMatcherDGV.Rows
            For thisdevice = 1 To 6
                If shadowItem.Cells(thisdevice).Value IsNot Nothing Then
                    deviceNameList.Add(shadowItem.Cells(thisdevice).Value.ToString)
                End If
            Next
        Next
        For thisdevice = 1 To 6
            T4_Viewer.multiLineInputBox.exclusionsList.Add(deviceNameList)
        Next

        ' When editing, the row's current values are offered as defaults. Empty cells add no
        ' default.
        If dgv_Line <> -1 Then
            If customShadowMatcherDGV.Rows(dgv_Line).Cells(0).Value IsNot Nothing Then
                T4_Viewer.multiLineInputBox.defaultValue.Add(customShadowMatcherDGV.Rows(dgv_Line).Cells(0).Value.ToString)
            End If
        End If
        For thisdevice = 1 To 6
            T4_Viewer.multiLineInputBox.exclusionsList.Add(deviceNameList)
            If dgv_Line <> -1 Then
                If customShadowMatcherDGV.Rows(dgv_Line).Cells(thisdevice).Value IsNot Nothing Then
                    T4_Viewer.multiLineInputBox.defaultValue.Add(customShadowMatcherDGV.Rows(dgv_Line).Cells(thisdevice).Value.ToString)
                End If
            End If
        Next
        ' Only the set name and the first device are required, so a set may list one to six
        ' devices.
        T4_Viewer.multiLineInputBox.requiredValues = multiLineInputBox.requiredInputOptions.FirstAndSecond
        T4_Viewer.multiLineInputBox.uniqueTest = multiLineInputBox.uniqueness.Combined

        If T4_Viewer.multiLineInputBox.ShowDialog() = DialogResult.OK Then
            If dgv_Line = -1 Then
                ' A new row's index is the row count before Add, which is the index the appended
                ' row takes.
                dgv_Line = customShadowMatcherDGV.Rows.Count
                customShadowMatcherDGV.Rows.Add()
            End If
            For column = 0 To 6
                customShadowMatcherDGV.Rows(dgv_Line).Cells(column).Value = T4_Viewer.multiLineInputBox.returnValue(column)
            Next
            ' Sorting by column 0 goes through customShadowMatcherDGV_SortCompare, so numbered set
            ' names sort naturally.
            customShadowMatcherDGV.Sort(customShadowMatcherDGV.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If

    End Sub

    Private Sub shadowDGV_MouseDown(sender As Object, e As MouseEventArgs) Handles customShadowMatcherDGV.MouseDown
        Dim hti As DataGridView.HitTestInfo
        hti = customShadowMatcherDGV.HitTest(e.X, e.Y)
        ' A click on a header or on empty space leaves no row selected. Edit and Delete then exit
        ' at once, while Add and Clear still work.
        If hti.RowIndex = -1 Then
            customShadowDGVContextMenuStrip.Tag = Nothing
            customShadowDGVContextMenuStrip.Show(Cursor.Position)
            Exit Sub
        End If
        ' Tag holds the row index that Edit and Delete act on. A click outside any row clears Tag
        ' before showing the menu.
        customShadowDGVContextMenuStrip.Tag = hti.RowIndex
        customShadowDGVContextMenuStrip.Show(Cursor.Position)
    End Sub

    Private Sub addMemberButton_Click(sender As Object, e As EventArgs) Handles addNewShadowToolStripMenuItem.Click, addMatchButton.Click
        modifyShadowMembersList(-1)
    End Sub

    Private Sub iMaxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles editIShadowToolStripMenuItem.Click,
            deleteShadowToolStripMenuItem.Click
        ' Edit and Delete share this handler. The Tag was set when the menu opened, so it is
        ' checked against the current row count before it is used.
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim querySource As ContextMenuStrip = menuItem.Owner
        If querySource.Tag Is Nothing OrElse CInt(querySource.Tag) >= customShadowMatcherDGV.Rows.Count Then
            Exit Sub
        End If
        Select Case menuItem.Name
            Case "editIShadowToolStripMenuItem"
                modifyShadowMembersList(CInt(querySource.Tag))
            Case "deleteShadowToolStripMenuItem"
                customShadowMatcherDGV.Rows.Remove(customShadowMatcherDGV.Rows(CInt(querySource.Tag)))
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub clearIMaxBaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles clearShadowToolStripMenuItem.Click
        ' Only the grid is emptied. The file on disk stays as it is until a save, and tableChanged
        ' will now report the change.
        customShadowMatcherDGV.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Unless locked, offers to save an edited grid, then clears the grid and loads the newly
    ''' selected rules file into it. A name saved here is added to all three combos so it can be
    ''' picked again.
    ''' </summary>
    Private Sub customShadowSetsCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles customShadowSetsCB.SelectedIndexChanged

        If selectorLock = False Then
            Try
                Dim thisRulesFileName As String
                'Finish by checking if they wish to save custom rules first
                If tableChanged() Then
                    If MsgBox("Save Current Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
                        thisRulesFileName = saveCustomRulesFile()
                        ' an empty name means nothing was written
                        If thisRulesFileName <> "" Then
                            If Not customShadowSetsCB.Items.Contains(thisRulesFileName) Then
                                customShadowSetsCB.Items.Add(thisRulesFileName)
                            End If
                            If Not setAShadowsCB.Items.Contains(thisRulesFileName) Then
                                setAShadowsCB.Items.Add(thisRulesFileName)
                            End If
                            If Not setBShadowsCB.Items.Contains(thisRulesFileName) Then
                                setBShadowsCB.Items.Add(thisRulesFileName)
                            End If
                        End If
                    End If

                End If

                customShadowMatcherDGV.Rows.Clear()
                ' With nothing selected, the grid stays empty and no snapshot is taken.
                If customShadowSetsCB.SelectedItem Is Nothing Then Exit Sub

                Dim thisRules = loadShadowDataFile(customShadowSetsCB.SelectedItem.ToString, "")
                If thisRules.shadowSetList.Count > 0 Then

                    '                        data is: set Name | Device Name(s)
                    For Each ms In thisRules.shadowSetList.Keys
                        customShadowMatcherDGV.Rows.Add()
                        ' First cell is set name
                        ' Next 6 cells are devices
                        Dim deviceData = thisRules.shadowSetList(ms).ToString.Split(",")
                        customShadowMatcherDGV.Rows(customShadowMatcherDGV.Rows.Count - 1).Cells(0).Value = ms
                        For thisDevice = 0 To 5
                            If thisDevice < deviceData.Length Then
                                customShadowMatcherDGV.Rows(customShadowMatcherDGV.Rows.Count - 1).Cells(thisDevice + 1).Value = deviceData(thisDevice)
                            End If
                        Next
                    Next

                End If

                customShadowMatcherDGV.Sort(customShadowMatcherDGV.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

                currentRulesNameLab.Text = customShadowSetsCB.SelectedItem.ToString

                ' The file label is refreshed only when it already shows a path. Setting it up in
                ' the first place is left to setUpRuleSets and the save button.
                If currentRulesFileNameLab.Text <> "" Then
                    currentRulesFileNameLab.Text = customShadowSetFullFilenameHash(currentRulesNameLab.Text).ToString
                End If

                ' In single-set mode, the chosen rules also become Set A. Set A's handler then
                ' selects the same item here again, which leaves the index unchanged, so nothing
                ' is reloaded.
                If singleDefsRB.Checked Then
                    If customShadowSetsCB.Items.Contains(customShadowSetsCB.SelectedItem.ToString) Then
                        setAShadowsCB.SelectedItem = customShadowSetsCB.SelectedItem.ToString
                    Else
                        setAShadowsCB.Items.Add(customShadowSetsCB.SelectedItem.ToString)
                        setAShadowsCB.SelectedItem = customShadowSetsCB.SelectedItem.ToString
                    End If
                End If
                tableStateSave()
            Catch ex As Exception
                ' Reports the failure, adding the rules name, file label and exception text as
                ' debugLevel reaches 1, 2 and 3.
                errorReporter("Error saving Shadow Set Definitions", "")
                If debugLevel >= 1 Then
                    errorReporter("   Rules name " & currentRulesNameLab.Text, "")
                End If
                If debugLevel >= 2 Then
                    errorReporter("   Rules File Name " & currentRulesFileNameLab.Text, "")
                End If
                If debugLevel >= 3 Then
                    errorReporter("   Error message is " & ex.Message, "")
                End If
            End Try
        End If
    End Sub

    Private Sub saveDefinitionsButton_Click(sender As Object, e As EventArgs) Handles saveDefinitionsButton.Click
        Try

            ' Locks the selector so that selecting the saved name below does not offer another
            ' save or reload the grid. The Finally block unlocks on every path, including cancel
            ' and error.
            selectorLock = True
            Dim newSaveRulesName As String = saveCustomRulesFile()
            If newSaveRulesName <> "" Then
                If Not customShadowSetsCB.Items.Contains(newSaveRulesName) Then
                    customShadowSetsCB.Items.Add(newSaveRulesName)
                End If
                If Not setAShadowsCB.Items.Contains(newSaveRulesName) Then
                    setAShadowsCB.Items.Add(newSaveRulesName)
                End If
                If Not setBShadowsCB.Items.Contains(newSaveRulesName) Then
                    setBShadowsCB.Items.Add(newSaveRulesName)
                End If
                customShadowSetsCB.SelectedItem = newSaveRulesName
                currentRulesNameLab.Text = customShadowSetsCB.SelectedItem.ToString
                ' The path was recorded by saveCustomRulesFile, so this lookup finds the file just
                ' written.
                currentRulesFileNameLab.Text = customShadowSetFullFilenameHash(currentRulesNameLab.Text).ToString

                selectorLock = False
            End If
        Catch ex As Exception
            errorReporter("Error saving Shadow Set Definitions", "")
            If debugLevel >= 1 Then
                errorReporter("   Rules name " & currentRulesNameLab.Text, "")
            End If
            If debugLevel >= 2 Then
                errorReporter("   Rules File Name " & currentRulesFileNameLab.Text, "")
            End If
            If debugLevel >= 3 Then
                errorReporter("   Error message is " & ex.Message, "")
            End If
        Finally
            selectorLock = False
        End Try

    End Sub

    ''' <summary>
    ''' Offers to save any edits, then starts an empty grid under a name the user types. Cancelling
    ''' the input box returns an empty string, which blanks the label and changes nothing else.
    ''' </summary>
    Private Sub newDescriptionButton_Click(sender As Object, e As EventArgs) Handles newDescriptionButton.Click
        If tableChanged() Then
            If MsgBox("Save Current Custom Rules?", MsgBoxStyle.YesNo, "Save Custom?") = MsgBoxResult.Yes Then
                saveCustomRulesFile()
            End If
        End If
        currentRulesNameLab.Text = InputBox("Enter name for new rules", "New rules name", "New Rules")


        If currentRulesNameLab.Text <> "" Then
            ' The lock keeps the combo selections below from reloading the grid, which has just
            ' been cleared for the new rules.
            selectorLock = True
            customShadowMatcherDGV.Rows.Clear()
            singleDefsRB.Checked = True
            If Not customShadowSetsCB.Items.Contains(currentRulesNameLab.Text) Then
                customShadowSetsCB.Items.Add(currentRulesNameLab.Text)
                customShadowSetsCB.SelectedItem = currentRulesNameLab.Text
                ' A new name is added to the rules and Set A combos only. Set B picks it up after
                ' the first save or the next rebuild.
                setAShadowsCB.Items.Add(currentRulesNameLab.Text)
                setAShadowsCB.SelectedItem = currentRulesNameLab.Text
            ElseIf customShadowSetsCB.Items.Contains(currentRulesNameLab.Text) Then
                If MsgBox("Overwrite/Update " & currentRulesNameLab.Text, MsgBoxStyle.YesNo, "Overwrite/Update rules") = MsgBoxResult.Yes Then
                    ' Choosing an existing name keeps the grid empty, because the selector is
                    ' locked. Saving then replaces that file with the new contents.
                    setAShadowsCB.SelectedItem = currentRulesNameLab.Text
                Else
                    MsgBox("Invalid or duplicate rules name")
                    currentRulesNameLab.Text = ""
                End If
            Else
                MsgBox("Invalid of duplicate rules name")
                currentRulesNameLab.Text = ""
            End If
            If currentRulesNameLab.Text <> "" AndAlso Not customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                ' An empty path marks rules that are not yet on disk, so saveCustomRulesFile asks
                ' for a file name and offers this name as the default.
                customShadowSetFullFilenameHash.Add(currentRulesNameLab.Text, "")
            End If
            ' Snapshots the empty grid. Because the label now holds a name, tableChanged reports
            ' any rows the user adds.
            tableStateSave()
            selectorLock = False
        End If
    End Sub

    ''' <summary>
    ''' Sorts naturally by splitting both strings into alternating runs of digits and non-digits and
    ''' comparing run by run. For example, "DSA9" sorts before "DSA10": the "DSA" runs are equal,
    ''' then "9" is shorter than "10". e.Handled tells the grid to use this result.
    ''' </summary>
    Private Sub customShadowMatcherDGV_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles customShadowMatcherDGV.SortCompare
        ' Try to sort based on the cells in the current column.
        Dim left = e.CellValue1.ToString
        Dim right = e.CellValue2.ToString
        ' In VB a String compared with Nothing is equal to it when empty, so an empty cell on
        ' either side fails this test too; an empty cell sorts first.
        If left <> Nothing And right <> Nothing Then
            Dim len1 As Integer = left.Length
            Dim len2 As Integer = right.Length
            Dim marker1 As Integer = 0
            Dim marker2 As Integer = 0

            ' Walk through two the strings with two markers.
            While marker1 < len1 And
                  marker2 < len2

                Dim ch1 As Char = left(marker1)
                Dim ch2 As Char = right(marker2)

                ' Some buffers we can build up characters in for each chunk.
                Dim space1(len1) As Char
                Dim loc1 As Integer = 0
                Dim space2(len2) As Char
                Dim loc2 As Integer = 0

                ' Walk through all following characters that are digits or
                ' characters in BOTH strings starting at the appropriate marker.
                ' Collect char arrays.
                Do
                    space1(loc1) = ch1
                    loc1 += 1
                    marker1 += 1

                    If marker1 < len1 Then
                        ch1 = left(marker1)
                    Else
                        Exit Do
                    End If
                Loop While Char.IsDigit(ch1) = Char.IsDigit(space1(0))

                Do
                    space2(loc2) = ch2
                    loc2 += 1
                    marker2 += 1

                    If marker2 < len2 Then
                        ch2 = right(marker2)
                    Else
                        Exit Do
                    End If
                Loop While Char.IsDigit(ch2) = Char.IsDigit(space2(0))

                ' If we have collected numbers, compare them numerically.
                ' Otherwise, if we have strings, compare them alphabetically.
                Dim str1 As New String(space1)
                Dim str2 As New String(space2)

                Dim result As Integer

                If (Char.IsDigit(space1(0)) And Char.IsDigit(space2(0))) Then
                    ' Leading zeros are stripped, then the shorter number is smaller and equal
                    ' lengths compare ordinally. For example, "007" vs "12" gives "7" vs "12" and
                    ' -1. If every run is equal, as in "DSA01" vs "DSA1", SortResult stays 0.
                    Dim thisNumericX As String = New String(space1, 0, loc1).TrimStart("0"c)
                    Dim thisNumericY As String = New String(space2, 0, loc2).TrimStart("0"c)
                    result = thisNumericX.Length.CompareTo(thisNumericY.Length)
                    If result = 0 Then result = String.CompareOrdinal(thisNumericX, thisNumericY)
                Else
                    ' Text runs use the culture-aware String.CompareTo.
                    result = str1.CompareTo(str2)
                End If


                If (result <> 0) Then
                    e.SortResult = result
                    Exit While
                End If
            End While


        Else
            ' The empty side sorts first, and two empty cells compare equal.
            e.SortResult = If(left = Nothing, If(right = Nothing, 0, -1), 1)
        End If
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Single mode hides Set B and the A/B panel. Multiple mode shows them, selects Set B's typed
    ''' text or else its first item, and resets the active choice to Set A.
    ''' </summary>
    Private Sub singleDefsRB_CheckedChanged(sender As Object, e As EventArgs) Handles multipleDefsRB.CheckedChanged, singleDefsRB.CheckedChanged

        If singleDefsRB.Checked = True Then
            Label4.Text = "Shadow Set Definitions File"
            initialRBPanel.Visible = False
            setAShadowsCB.Enabled = True
            setBShadowsCB.Enabled = False
            setBShadowsCB.Visible = False
            Label5.Visible = False
        Else
            Label4.Text = "1st Shadow Set Definitions File (Set A)"
            setAShadowsCB.Enabled = True
            setBShadowsCB.Enabled = True
            initialRBPanel.Visible = True
            setBShadowsCB.Visible = True
            If setBShadowsCB.Text <> "" Then
                setBShadowsCB.SelectedItem = setBShadowsCB.Text
            ElseIf setBShadowsCB.Items.Count > 0 Then
                setBShadowsCB.SelectedIndex = 0
            End If
            Label5.Visible = True
            setARB.Checked = True
        End If

    End Sub

    Private Sub setAShadowsCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles setAShadowsCB.SelectedIndexChanged
        ' Mirrors the Set A choice into the rules combo, which loads that set into the grid unless
        ' selectorLock is set.
        customShadowSetsCB.SelectedItem = setAShadowsCB.SelectedItem
    End Sub

    Private Sub setBShadowsCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles setBShadowsCB.SelectedIndexChanged
        ' Mirrors the Set B choice into the rules combo in the same way, so the grid shows
        ' whichever set was picked last.
        customShadowSetsCB.SelectedItem = setBShadowsCB.SelectedItem
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the current rules' file when a path is recorded. It then
    ''' rebuilds every list from disk, so rules that were never saved simply vanish.
    ''' </summary>
    Private Sub deleteDefinitionsButton_Click(sender As Object, e As EventArgs) Handles deleteDefinitionsButton.Click
        If MsgBox("Confirm shadow set definition deletion " & currentRulesNameLab.Text & " - this cannot be undone",
                  MsgBoxStyle.YesNo, "Confirm Delete?") = MsgBoxResult.Yes Then
            If customShadowSetFullFilenameHash.ContainsKey(currentRulesNameLab.Text) Then
                If CStr(customShadowSetFullFilenameHash(currentRulesNameLab.Text)) <> "" Then
                    Dim tempFileInfo As New FileInfo(CStr(customShadowSetFullFilenameHash(currentRulesNameLab.Text)))
                    If tempFileInfo.Exists Then
                        tempFileInfo.Delete()
                    End If
                End If
                setUpRuleSets()
                ' setUpRuleSets re-checks the match button from the stored rule text, so Custom is
                ' checked again here to keep the edit box visible.
                shadowMatchCustomRB.Checked = True

            End If
        End If
    End Sub

    Private Sub showOnFileLoadCB_CheckedChanged(sender As Object, e As EventArgs) Handles showOnFileLoadCB.CheckedChanged
        ' Writes the shared flag at once, so closing with Quit does not undo this choice.
        showShadowSetSelectorOnLoading = showOnFileLoadCB.Checked
    End Sub
End Class
