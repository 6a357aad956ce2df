''' <summary>
''' A dialog that chooses how shadow sets are matched and, for Custom matching, which one or two
''' rule-set files apply and which of them is active. On load it reads shared settings
''' (processShadowSetsOnLoading, shadowRules, shadowRuleSetsForThisConfiguration,
''' shadowRuleSetActive) into the controls through setUpRuleSets. The exit button writes the choices
''' back and reloads the chosen sets into customShadowSetsList, while the quit button closes without
''' saving them. Every change that shows or hides a group box calls the Resize handler so the window
''' fits what is visible.
''' </summary>
Public Class activeShadowSetSelection

    Private Sub setUpRuleSets()

        'This begins the process of determining whether Custom Shadow Sets have been previously configured, and if so piecing together which one(s) are active, and how.
        setAShadowsCB.Items.Clear()
        setBShadowsCB.Items.Clear()

        Dim shadowMatchRBArray() As RadioButton = {shadowMatchLast2RB, shadowMatchLast3RB, shadowMatchFirst2RB, shadowMatchFirst3RB, shadowMatchCustomRB, shadowMatchAllocationClassRB}
        For Each rb As RadioButton In shadowMatchRBArray
            ' shadowRules holds the radio button name with "shadow" and "RB" stripped, so
            ' "MatchLast2" matches shadowMatchLast2RB and "Custom" matches shadowMatchCustomRB.
            If rb.Name.Contains(shadowRules) Then rb.Checked = True
        Next

        If shadowMatchCustomRB.Checked Then
            currentDefinitionsGB.Visible = True
        Else
            currentDefinitionsGB.Visible = False
        End If

        Dim shadowSetDirectory As String = checkRootFolder() & "\T4_ShadowSetRules"

        If IO.Directory.Exists(shadowSetDirectory) Then
            Dim thisDirectory = New IO.DirectoryInfo(shadowSetDirectory)
            ' Both combo boxes are refilled from the *.t4s files on every call, so sets added in
            ' the definitions editor only appear once this runs again.
            For Each file As String In IO.Directory.GetFiles(shadowSetDirectory, "*.t4s")
                Dim thisName = My.Computer.FileSystem.GetFileInfo(file).Name
                ' Only the extension is removed, so "rules.v2.t4s" loads as "rules.v2".
                Dim shadowData As shadowListDescriptor = loadShadowDataFile(IO.Path.GetFileNameWithoutExtension(thisName), "")
                ' Files that loadShadowDataFile returns without a name are left out of both lists.
                If shadowData.name <> "" Then
                    setAShadowsCB.Items.Add(shadowData.name)
                    setBShadowsCB.Items.Add(shadowData.name)
                End If
            Next

            If shadowRuleSetsForThisConfiguration.Count > 0 Then
                ' Only the first two stored sets are shown; with one, only set A is filled.
                If shadowRuleSetsForThisConfiguration.Count > 1 Then
                    If setAShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(0)) Then setAShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(0)
                    If setBShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(1)) Then setBShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(1)
                    ' Checking this raises singleDefsRB_CheckedChanged, which forces setARB on, so
                    ' the active set must be chosen after this line or the choice would be lost.
                    multipleDefsRB.Checked = True

                    ' Set B is shown as active only when the saved active name equals the second
                    ' set; any other value falls back to set A.
                    If shadowRuleSetActive = shadowRuleSetsForThisConfiguration(1) Then
                        setBRB.Checked = True
                    Else
                        'The first set is active
                        setARB.Checked = True
                    End If
                Else
                    'There's only one active definitions set for this configuration
                    If setAShadowsCB.Items.Contains(shadowRuleSetsForThisConfiguration(0)) Then setAShadowsCB.SelectedItem = shadowRuleSetsForThisConfiguration(0)
                    singleDefsRB.Checked = True
                    setARB.Checked = True
                End If
            End If
        End If

    End Sub

    Private Sub processShadowSetsButton_CheckedChanged(sender As Object, e As EventArgs) Handles processShadowSetsButton.CheckedChanged

        processShadowSetsOnLoading = processShadowSetsButton.Checked
        ' The setting takes effect at once and is mirrored to the chart window's menu item, so
        ' leaving with quit does not undo it.
        T4_Chart.processShadowSetsToolStripMenuItem.Checked = processShadowSetsOnLoading
        If processShadowSetsButton.Checked Then
            shadowSetRulesGB.Visible = True
            setUpRuleSets()
        Else
            shadowSetRulesGB.Visible = False
        End If
        activeShadowSetSelection_Resize(sender, System.EventArgs.Empty)

    End Sub
    Private Sub activeShadowSetSelection_Load(sender As Object, e As EventArgs) Handles Me.Load

        setAShadowsCB.Items.Clear()
        setBShadowsCB.Items.Clear()

        If processShadowSetsOnLoading = True Then
            ' If the button was unchecked, this raises its CheckedChanged handler, which also
            ' calls setUpRuleSets; the lists are cleared first, so the second call gives the same
            ' items.
            processShadowSetsButton.Checked = True
            shadowSetRulesGB.Visible = True
            setUpRuleSets()
        Else
            shadowSetRulesGB.Visible = False
            currentDefinitionsGB.Visible = False
            processShadowSetsButton.Checked = False
        End If
        showOnFileLoadCB.Checked = showShadowSetSelectorOnLoading
        activeShadowSetSelection_Resize(sender, System.EventArgs.Empty)

    End Sub

    Private Sub shadowMatchRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles shadowMatchCustomRB.CheckedChanged, shadowMatchAllocationClassRB.CheckedChanged, shadowMatchFirst3RB.CheckedChanged, shadowMatchFirst2RB.CheckedChanged, shadowMatchLast3RB.CheckedChanged, shadowMatchLast2RB.CheckedChanged
        If shadowMatchCustomRB.Checked Then
            currentDefinitionsGB.Visible = True
        Else
            currentDefinitionsGB.Visible = False
        End If
        activeShadowSetSelection_Resize(sender, System.EventArgs.Empty)

    End Sub

    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click

        Dim shadowMatchRBArray() As RadioButton = {shadowMatchLast2RB, shadowMatchLast3RB, shadowMatchFirst2RB, shadowMatchFirst3RB, shadowMatchCustomRB, shadowMatchAllocationClassRB}
        For Each rb As RadioButton In shadowMatchRBArray
            ' Only one button is checked, so the loop leaves its stripped name, for example
            ' shadowMatchFirst3RB gives "MatchFirst3".
            If rb.Checked Then shadowRules = rb.Name.Replace("shadow", "").Replace("RB", "")
        Next

        If shadowRules = "MatchCustom" Then
            shadowRules = "Custom"
            ' Without a set A selection the stored set list and active set are left unchanged.
            If setAShadowsCB.SelectedItem IsNot Nothing AndAlso setAShadowsCB.SelectedItem.ToString <> "" Then
                shadowRuleSetsForThisConfiguration.Clear()
                shadowRuleSetsForThisConfiguration.Add(setAShadowsCB.SelectedItem.ToString)
                ' Set B is saved only in multiple mode with a selection; otherwise set A alone is
                ' stored and made active.
                If multipleDefsRB.Checked AndAlso setBShadowsCB.SelectedItem IsNot Nothing AndAlso setBShadowsCB.SelectedItem.ToString <> "" Then
                    shadowRuleSetsForThisConfiguration.Add(setBShadowsCB.SelectedItem.ToString)
                    If setARB.Checked Then
                        shadowRuleSetActive = setAShadowsCB.SelectedItem.ToString
                    Else
                        shadowRuleSetActive = setBShadowsCB.SelectedItem.ToString
                    End If
                Else
                    shadowRuleSetActive = setAShadowsCB.SelectedItem.ToString
                End If

                ' The list is rebuilt keyed by set name, and any set whose file loads without a
                ' name is not added.
                customShadowSetsList.Clear()
                For Each shadowSet As String In shadowRuleSetsForThisConfiguration
                    Dim shadowData As shadowListDescriptor = loadShadowDataFile(shadowSet, "")
                    If shadowData.name <> "" Then customShadowSetsList.Add(shadowSet, shadowData)
                Next

            End If
        End If
        ' Saved whichever matching mode was chosen.
        showShadowSetSelectorOnLoading = showOnFileLoadCB.Checked
        Me.Close()

    End Sub

    Private Sub editDefsButton_Click(sender As Object, e As EventArgs) Handles editDefsButton.Click
        ' The editor is modal, and the combo boxes here are not refreshed when it closes.
        My.Forms.custom_Shadow_Sets_Config.ShowDialog()

    End Sub

    ''' <summary>
    ''' Closes without writing back the matching mode, the chosen sets or the on-load checkbox.
    ''' </summary>
    Private Sub quitButton_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        Me.Close()

    End Sub

    Private Sub singleDefsRB_CheckedChanged(sender As Object, e As EventArgs) Handles singleDefsRB.CheckedChanged, multipleDefsRB.CheckedChanged

        ' Handles both radio buttons, so it runs once for the button being unchecked and once for
        ' the one being checked.
        If singleDefsRB.Checked Then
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
            ' Keeps the text already shown as the selection, or picks the first entry, so set B
            ' has a selection whenever the list has items.
            If setBShadowsCB.Text <> "" Then
                setBShadowsCB.SelectedItem = setBShadowsCB.Text
            ElseIf setBShadowsCB.Items.Count > 0 Then
                setBShadowsCB.SelectedIndex = 0
            End If
            Label5.Visible = True
            ' Switching to multiple mode always makes set A the active set.
            setARB.Checked = True
        End If

    End Sub

    Private Sub activeShadowSetSelection_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' The non-client height (title bar and borders) is added back so the client area fits the
        ' controls.
        Dim borderHeight As Integer = Me.Height - Me.ClientSize.Height
        If currentDefinitionsGB.Visible Then
            ' Width is the right edge of the visible group box plus a 40-pixel margin.
            Me.Width = currentDefinitionsGB.Left + currentDefinitionsGB.Width + 40
        Else
            Me.Width = shadowSetRulesGB.Left + shadowSetRulesGB.Width + 40
        End If
        If shadowSetRulesGB.Visible Then
            ' With the group at Top 20 and Height 300, a 40-high panel and a 39-pixel border, the
            ' form becomes 419 high and the panel sits at 330.
            Me.Height = shadowSetRulesGB.Top + shadowSetRulesGB.Height + exitQuitPanel.Height + 20 + borderHeight
            exitQuitPanel.Top = shadowSetRulesGB.Top + shadowSetRulesGB.Height + 10
        Else
            Me.Height = shadowSetRulesGB.Top + exitQuitPanel.Height + 10 + borderHeight
            exitQuitPanel.Top = shadowSetRulesGB.Top

        End If
        ' This puts the panel's right edge level with the group box's right edge, since the form
        ' width is that edge plus 40. Because this runs on every Resize, a manual resize snaps
        ' back to these sizes.
        exitQuitPanel.Left = Me.Width - 40 - exitQuitPanel.Width

    End Sub

End Class
