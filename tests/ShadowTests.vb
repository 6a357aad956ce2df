Imports T4_Viewer
' Shadow sets: building the sets from the disk columns, shadow processing on load, the mount
' details and the long-processing warning, on the small sample in data/shadow.
Public Class ShadowTests
    <Fact>
    Public Sub MembersRememberedForEachSetStaySelectedWhenBothSetsAreChosen()
        ' The ReadOne load leaves the shared main window showing the shadow sample.
        Dim main = LoadShadowSample(shadowReadPolicies.ReadOne)
        main.classesListBox.SelectedItems.Clear()
        main.classesListBox.SelectedItem = "Shadow Sets"
        ' This item is clicked once here and once more in Finally, after the earlier set selection
        ' has been put back.
        main.componentDisksToolStripMenuItem.PerformClick()
        ' ToList snapshots the selected sets, since the live collection changes below.
        Dim chosen = main.shadowSetListBox.SelectedItems.Cast(Of String).ToList()
        Try
            ' Selects one set alone and then one of its members, which the window remembers for
            ' that set.
            Dim pick = Sub(setName As String, member As String)
                           main.shadowSetListBox.SelectedItems.Clear()
                           main.shadowSetListBox.SelectedItem = setName
                           main.shadowMemberListBox.SelectedItems.Clear()
                           main.shadowMemberListBox.SelectedItem = member
                       End Sub
            pick("DSA1", "DGA201")
            pick("DSA2", "DGA202")
            main.shadowSetListBox.SelectedItems.Clear()
            main.shadowSetListBox.SelectedItems.Add("DSA1")
            main.shadowSetListBox.SelectedItems.Add("DSA2")
            ' With both sets selected, both remembered members must be selected. They are sorted
            ' because selection order is not checked.
            Assert.Equal({"DGA201", "DGA202"}, main.shadowMemberListBox.SelectedItems.Cast(Of String).OrderBy(Function(m) m))
        Finally
            main.shadowSetListBox.SelectedItems.Clear()
            chosen.ForEach(Sub(setName) main.shadowSetListBox.SelectedItems.Add(setName))
            main.componentDisksToolStripMenuItem.PerformClick()
        End Try
    End Sub

    Private Shared Function ShadowFiles() As List(Of String)
        Return Directory.GetFiles(Path.Combine(DataFolder, "shadow"), "*.csv").OrderBy(Function(f) f).ToList()
    End Function

    ' Loads the shadow sample (the sets are built from its disk columns), then runs the shadow processing
    ' that the load starts in the background, here on the test's thread: Mono's forms are not safe on
    ' a worker thread.
    Friend Shared Function LoadShadowSample(policy As Integer, Optional rules As String = "MatchLast2") As T4_Chart
        ' These shared settings are set before LoadCsv, so the load sees them.
        shadowRules = rules
        shadowReadPolicy = policy
        processShadowSetsOnLoading = True
        LoadCsv(ShadowFiles())
        ' Assigning Nothing to a My.Forms property disposes the form, and the next read creates a
        ' new one.
        T4_Viewer.My.MyProject.Forms.ShadowProcessing = Nothing ' a fresh one, as at a run's first load
        ' The returned run is polled for IsCompleted while messages are pumped, for at most 20
        ' seconds. Completion is not asserted here; callers check the results.
        Dim processing = T4_Viewer.My.MyProject.Forms.ShadowProcessing.processShadowVolumes()
        Dim until = Now.AddSeconds(20)
        While Not processing.IsCompleted AndAlso Now < until
            Application.DoEvents()
        End While
        Return OpenMainWindow()
    End Function

    ' A cancel that reaches the run makes Parallel.ForEach throw; the run still ends as one does.
    <Fact>
    Public Sub CancelledRunClearsTheFlagAndClosesTheHiddenForm()
        shadowRules = "MatchLast2"
        ' No read policy is set here, so the run uses whatever value is already in place.
        processShadowSetsOnLoading = True
        LoadCsv(ShadowFiles())
        T4_Viewer.My.MyProject.Forms.ShadowProcessing = Nothing
        Dim processing = T4_Viewer.My.MyProject.Forms.ShadowProcessing
        Try
            ' The cancel is requested before Show, and the loop then waits up to 10 seconds for
            ' the form to dispose itself.
            processing.cancelShadowProcessing()
            processing.Show()
            Dim until = Now.AddSeconds(10)
            While Not processing.IsDisposed AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.False(shadowProcessingInProgress)
            Assert.True(processing.IsDisposed)
        Finally
            ' The flag is cleared and the form disposed even when an assertion fails, so later
            ' tests start from a clear state.
            shadowProcessingInProgress = False
            processing.Dispose()
        End Try
    End Sub

    ' Each load's run shows the form on the background worker's thread; a later load that gets the
    ' same thread runs too. A run that never starts is closed after ten seconds.
    <Fact>
    Public Sub LaterLoadOnTheSameThreadRunsAgain()
        ' A new ShadowProcessing is made only once, before both loads, so the second load reuses
        ' the first one's form.
        T4_Viewer.My.MyProject.Forms.ShadowProcessing = Nothing
        For Each load In {1, 2}
            shadowRules = "MatchLast2"
            processShadowSetsOnLoading = True
            LoadCsv(ShadowFiles())
            ' Cleared on each pass, so the assertion below sees only this pass's run.
            shadowProcessingEndTime = ""
            ' This timer ticks only while messages are pumped on this thread.
            Dim t As New Timer With {.Interval = 10000, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   T4_Viewer.My.MyProject.Forms.ShadowProcessing.Close()
                               End Sub
            ' DoWork is called directly on the test thread with no sender, so both loads run on
            ' the same thread.
            T4_Viewer.My.MyProject.Forms.T4_Preprocessor.shadowBackgroundWorker_DoWork(Nothing, New ComponentModel.DoWorkEventArgs(Nothing))
            ' Disposed after each pass, so the first pass's timer cannot close the second pass's
            ' form.
            t.Dispose()
            Assert.NotEqual("", shadowProcessingEndTime)
        Next
    End Sub

    ' The cells of the mount details grid, by set name then node name.
    Private Shared Function MountDetails() As Dictionary(Of String, String)
        ' Collects every cell keyed "set/node", e.g. "DSA2/NODEB". Column 0 holds the set name and
        ' each later header names a node. Finished then closes the details window.
        Dim cells As New Dictionary(Of String, String)
        Dim details = T4_Viewer.My.MyProject.Forms.showShadowSets
        WhenShown(details, Sub()
                               For Each row As DataGridViewRow In details.shadowSetMountSummaryDGV.Rows
                                   For c = 1 To details.shadowSetMountSummaryDGV.ColumnCount - 1
                                       cells(row.Cells(0).Value & "/" & details.shadowSetMountSummaryDGV.Columns(c).HeaderText) = CStr(row.Cells(c).Value)
                                   Next
                               Next
                               details.finishedButton.PerformClick()
                           End Sub)
        ' The loop waits until the details window is hidden or 10 seconds pass. If it never
        ' appears, the dictionary stays empty and the callers' lookups throw.
        OpenMainWindow().ShadowSetMemberMountDetailsToolStripMenuItem.PerformClick()
        Dim until = Now.AddSeconds(10)
        While details.Visible AndAlso Now < until
            Application.DoEvents()
        End While
        Return cells
    End Function

    <Fact>
    Public Sub LoadWithShadowProcessingSumsMembersIntoShadowColumns()
        Dim main = LoadShadowSample(shadowReadPolicies.ReadOne)
        ' Members are split, sorted and rejoined, so their stored order is not checked.
        Assert.Equal("DGA101,DGA201", String.Join(",", shadowSetListA("DSA1").ToString.Split(",").OrderBy(Function(s) s)))
        Dim fcm = t4Dataset.Tables("19jul2015_NODEA_fcm")
        ' The same first row reads 160 under ReadOne but 100 under ReadBoth; writes are 80 under
        ' both.
        Assert.Equal(160.0, CDbl(fcm.Rows(0)("[NODEA][SHADOWA]Read I/O rate $DSA1")))
        Assert.Equal(80.0, CDbl(fcm.Rows(0)("[NODEA][SHADOWA]Write I/O rate $DSA1")))
        Assert.Equal(8.0, CDbl(fcm.Rows(0)("[NODEA][SHADOWA]Avg Read I/O size $DSA1")))
        Assert.Contains("DSA1", main.shadowSetListBox.Items.Cast(Of Object).Select(Function(o) o.ToString))
    End Sub

    <Fact>
    Public Sub ReadBothTakesTheLargestMemberReadFigures()
        LoadShadowSample(shadowReadPolicies.ReadBoth)
        Dim fcm = t4Dataset.Tables("19jul2015_NODEA_fcm")
        Assert.Equal(100.0, CDbl(fcm.Rows(0)("[NODEA][SHADOWA]Read I/O rate $DSA1")))
        Assert.Equal(80.0, CDbl(fcm.Rows(0)("[NODEA][SHADOWA]Write I/O rate $DSA1")))
    End Sub

    <Fact>
    Public Sub CustomDefinitionMatchesItsMembers()
        LoadShadowSample(shadowReadPolicies.ReadOne)
        Try
            shadowRules = "Custom"
            shadowRuleSetsForThisConfiguration.Clear()
            shadowRuleSetsForThisConfiguration.Add("SampleRules")
            customShadowSetsList.Clear()
            customShadowSetsList.Add("SampleRules", loadShadowDataFile("SampleRules", Path.Combine(DataFolder, "shadow")))
            ' Rebuilds shadowSetListA from the Custom rules just loaded.
            buildBasicShadowSetLists()
            ' $1$DGA201 matches DGA201 by the part after its last "$"; DGA202 is in no definition.
            Assert.Equal("DGA101,DGA201", shadowSetListA("DSA1"))
            Assert.Equal("DGA102", shadowSetListA("DSA2"))
        Finally
            ' Restores MatchLast2 and rebuilds the lists, so later tests see the default sets.
            shadowRules = "MatchLast2"
            shadowRuleSetsForThisConfiguration.Clear()
            customShadowSetsList.Clear()
            buildBasicShadowSetLists()
        End Try
    End Sub

    <Fact>
    Public Sub ActiveShadowSetListBRedrawsTheChartWithSetB()
        OpenMainWindow() ' its start reads the settings; the two custom rule sets come after
        shadowRuleSetsForThisConfiguration.AddRange({"SampleRules", "SampleRulesB"})
        shadowRuleSetActive = "SampleRules"
        For Each name In shadowRuleSetsForThisConfiguration
            ' Each rule set is read from data/shadow under its own name.
            customShadowSetsList.Add(name, loadShadowDataFile(name, Path.Combine(DataFolder, "shadow")))
        Next
        Try
            ' Loads with the "Custom" rules, so the sets come from the active rule set.
            Dim main = LoadShadowSample(shadowReadPolicies.ReadOne, "Custom")
            main.classesListBox.SelectedItems.Clear()
            main.classesListBox.SelectedItem = "Shadow Sets"
            main.shadowSetFieldsListBox.SelectedItem = "Read I/O rate"
            ' Re-read after each redraw, as the axis maximum follows the charted data.
            Dim top = Function() main.pChart.ChartAreas(0).AxisY.Maximum
            Assert.True(top() >= 210) ' set A: DSA1 is DGA101 and DGA201, up to 210 reads a second
            ' Switches to rule set B and redraws the chart.
            main.BToolStripMenuItem.PerformClick()
            Assert.InRange(top(), 125, 209) ' set B: DGA101 alone, up to 125
        Finally
            shadowRules = "MatchLast2"
            shadowRuleSetsForThisConfiguration.Clear()
            customShadowSetsList.Clear()
            ' The shared rule settings are emptied and MatchLast2 restored, even when an assertion
            ' fails.
            shadowRuleSetActive = "MatchLast2"
        End Try
    End Sub

    <Fact>
    Public Sub MountDetailsShowUnmountedSets()
        LoadShadowSample(shadowReadPolicies.ReadOne)
        Dim cells = MountDetails()
        ' Keys are set name, then node header. "Never Mounted" marks a set the node never mounted.
        Assert.Contains("DGA101: Local", cells("DSA1/NODEB"))
        Assert.Equal("DSA2 Never Mounted", cells("DSA2/NODEB"))
        Assert.Contains("DGA202: Local", cells("DSA2/NODEA"))
        Assert.Equal("DSA3 Never Mounted", cells("DSA3/NODEA"))
    End Sub

    <Fact>
    Public Sub WarningOffersTheFourWaysOn()
        ' The warning opens modal with button 2 as its default; continueNoShasButton must close it
        ' with Ignore.
        Using warning As New shadowwarning With {.warningHeading = "Large number of shadow sets and samples", .defaultButton = 2}
            WhenShown(warning, Sub() warning.continueNoShasButton.PerformClick())
            Assert.Equal(DialogResult.Ignore, warning.ShowDialog())
            Assert.Contains("No Shadowing", warning.Label1.Text)
        End Using
    End Sub

    ' Opens the rules editor on a fresh rules folder holding SampleRules and SampleRulesB, with
    ' SampleRules active; act runs while it is shown.
    Private Shared Sub WithRulesEditor(act As Action(Of custom_Shadow_Sets_Config))
        ' rootFolder and the active rule set are shared, so they are saved here and restored in
        ' Finally.
        Dim oldRoot = rootFolder, oldActive = shadowRuleSetActive
        ' A new temporary root holding only the two copied rule files, which one caller counts
        ' afterwards.
        rootFolder = Path.Combine(Path.GetTempPath(), "rules-" & Guid.NewGuid().ToString("N"))
        Dim rules = Directory.CreateDirectory(Path.Combine(rootFolder, "T4_ShadowSetRules")).FullName
        For Each name In {"SampleRules.t4s", "SampleRulesB.t4s"}
            File.Copy(Path.Combine(DataFolder, "shadow", name), Path.Combine(rules, name))
        Next
        shadowRuleSetActive = "SampleRules"
        Dim config = T4_Viewer.My.MyProject.Forms.custom_Shadow_Sets_Config
        Try
            config.Show()
            act(config)
        Finally
            ' Quit is pressed even when act throws, so the editor does not stay open for the next
            ' test.
            config.quitButton.PerformClick()
            rootFolder = oldRoot
            shadowRuleSetActive = oldActive
        End Try
    End Sub

    <Fact>
    Public Sub RulesSavedOnPickingOtherRulesGoToTheirOwnFile()
        WithRulesEditor(Sub(config)
                            ' The context menu's Tag carries the row index the delete acts on.
                            config.customShadowDGVContextMenuStrip.Tag = 1 ' DSA2
                            config.deleteShadowToolStripMenuItem.PerformClick()
                            ' Save Current Custom Rules? Yes; Replace existing rules? Yes.
                            Assert.Equal(2, Answering(Sub() config.customShadowSetsCB.SelectedItem = "SampleRulesB", DialogResult.Yes, DialogResult.Yes))
                            ' The first rule set was saved without DSA2, while SampleRulesB keeps
                            ' its own DSA2.
                            Assert.False(loadShadowDataFile("SampleRules").shadowSetList.ContainsKey("DSA2"))
                            Assert.Equal("DGA102,DGA202", loadShadowDataFile("SampleRulesB").shadowSetList("DSA2"))
                        End Sub)
    End Sub

    <Fact>
    Public Sub NewRulesNotYetSavedCanBeDeleted()
        WithRulesEditor(Sub(config)
                            ' The name box of New Definitions is answered "Fresh".
                            Dim t As New Timer With {.Interval = 100}
                            AddHandler t.Tick, Sub()
                                                   For Each f As Form In Application.OpenForms
                                                       Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                                                       If f IsNot config AndAlso f.Visible AndAlso ok IsNot Nothing AndAlso f.Controls.OfType(Of TextBox).Any Then
                                                           t.Stop()
                                                           f.Controls.OfType(Of TextBox).First.Text = "Fresh"
                                                           ok.PerformClick()
                                                           Exit For
                                                       End If
                                                   Next
                                               End Sub
                            t.Start()
                            ' The grid it clears is offered for saving first: No.
                            Answering(Sub() config.newDescriptionButton.PerformClick(), DialogResult.No)
                            ' Disposed once the new definitions exist, so the timer cannot answer
                            ' a later box.
                            t.Dispose()
                            Assert.Equal("Fresh", config.currentRulesNameLab.Text)
                            Answering(Sub() config.deleteDefinitionsButton.PerformClick(), DialogResult.Yes)
                            ' "Fresh" was never written, so only the two copied files remain.
                            Assert.Equal(2, Directory.GetFiles(Path.Combine(rootFolder, "T4_ShadowSetRules")).Length)
                        End Sub)
    End Sub

    <Fact>
    Public Sub DeleteFromTheMenuOpenedBelowTheRowsDeletesNothing()
        WithRulesEditor(Sub(config)
                            Dim grid = config.customShadowMatcherDGV
                            ' Calls the grid's non-public MouseDown handler with a right-button
                            ' press at the point, then closes the menu it opens.
                            Dim pressAt = Sub(p As Drawing.Point)
                                              GetType(custom_Shadow_Sets_Config).GetMethod("shadowDGV_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(config, {grid, New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0)})
                                              config.customShadowDGVContextMenuStrip.Close()
                                          End Sub
                            Dim second = grid.GetRowDisplayRectangle(1, False)
                            ' Pressing the middle of the second row makes the first delete act on
                            ' that row.
                            pressAt(New Drawing.Point(second.X + 5, second.Y + second.Height \ 2))
                            config.deleteShadowToolStripMenuItem.PerformClick()
                            ' A point 5 px above the grid's bottom edge lies below every row, so
                            ' this delete must remove nothing.
                            pressAt(New Drawing.Point(5, grid.Height - 5))
                            config.deleteShadowToolStripMenuItem.PerformClick()
                            ' Single throws unless exactly one row is left, and that row must be
                            ' DSA1.
                            Assert.Equal("DSA1", grid.Rows.Cast(Of DataGridViewRow).Single.Cells(0).Value)
                        End Sub)
    End Sub

    ' First 2 Digits ties DGA1201 to DSA12; First 3 Digits ties DGA0123 to DSA12, its leading zero
    ' dropped.
    <Fact>
    Public Sub FirstDigitsRulesTieDisksToTheSetOfTheirNumber()
        ' A temporary folder holds a disk file naming $DSA12 and an fcm file with disks DGA1201
        ' and DGA0123, each with one sample.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        File.WriteAllLines(Path.Combine(folder, "SH_NODEA_19jul2015_1000_1002_disk.csv"), {"Sampling interval: 60 seconds", "$$$ START", "Sample Time,[MON.DSK]OpRt $DSA12", "$$$ END", "19-JUL-2015 10:00:00,10.5"})
        File.WriteAllLines(Path.Combine(folder, "SH_NODEA_19jul2015_1000_1002_fcm.csv"), {"Sampling interval: 60 seconds", "$$$ START", "Sample Time,[T4FcMon]Read I/O rate DGA1201,[T4FcMon]Read I/O rate DGA0123", "$$$ END", "19-JUL-2015 10:00:00,100,60"})
        shadowRules = "MatchFirst2"
        processShadowSetsOnLoading = True
        Try
            LoadCsv(Directory.GetFiles(folder))
            Assert.Equal("DGA1201", shadowSetListA("DSA12"))
            shadowRules = "MatchFirst3"
            ' Switches to MatchFirst3 and rebuilds without reloading.
            buildBasicShadowSetLists()
            Assert.Equal("DGA0123", shadowSetListA("DSA12"))
        Finally
            ' MatchLast2 is restored even when an assertion fails.
            shadowRules = "MatchLast2"
        End Try
    End Sub

    <Fact>
    Public Sub ShadowSeriesOfEveryNodeAreChartedWhenNoNodeIsSelected()
        Dim main = LoadShadowSample(shadowReadPolicies.ReadOne)
        main.classesListBox.SelectedItems.Clear()
        main.classesListBox.SelectedItem = "Shadow Sets"
        main.shadowSetFieldsListBox.SelectedItems.Clear()
        main.shadowSetFieldsListBox.SelectedItem = "Read I/O rate"
        ' Series count with every node selected, the figure the deselected case must match.
        Dim all = main.pChart.Series.Count
        main.nodesListBox.ClearSelected() ' Nodes > Selected Nodes: every node deselected
        Assert.Equal(all, main.pChart.Series.Count)
        ' Selects every node again for the tests that follow.
        main.allNodesToolStripMenuItem.PerformClick()
    End Sub
End Class
