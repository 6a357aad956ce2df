' Handles the chart form's shadow-set selectors, chart options and the File, Preferences and Chart
' menus. Selector handlers return at once while the shared selectorLock flag is set; otherwise
' they rebuild listOfFieldsToGraph with prepareDataToGraph, redraw with drawChart(0), and record
' the selection in selectedShadowMembersHash or selectedShadowItemMemory. Loading goes through the
' T4_Preprocessor dialog for CSV or initiateReadBinaryDataSet for binary files, and is refused
' while parallelProcessingProgressLab is visible. Most option handlers act like radio groups: they
' clear every item in a drop-down, check the clicked one and parse a number from the item's Name
' after the first "-". Each menu handler then closes its parent drop-down.
Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form


    Private Sub shadowMemberListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles shadowMemberListBox.SelectedIndexChanged, shadowMemberListBox2.SelectedIndexChanged

        ' selectorLock is set while controls are rebuilt programmatically, so selection changes
        ' made then do not trigger a redraw.
        If selectorLock Then Exit Sub
        Dim fromSelector As ListBox = sender

        Dim selectorIndex As Integer = 0
        Dim fromSelectorGroup() As ListBox = {shadowSetListBox, shadowSetListBox2}
        Dim toSelectorGroup() As ListBox = {shadowMemberListBox, shadowMemberListBox2}
        ' The trailing digit of the sender's name picks the pair: "shadowMemberListBox2" leaves
        ' "2", giving index 1, while "shadowMemberListBox" leaves "", which is not numeric, so the
        ' index stays 0.
        If IsNumeric(fromSelector.Name.Replace("shadowMemberListBox", "")) Then selectorIndex = CInt(fromSelector.Name.Replace("shadowMemberListBox", "")) - 1

        listOfFieldsToGraph = prepareDataToGraph()
        drawChart(0)
        ' The lock is forced off after the redraw, whatever state drawChart left it in.
        selectorLock = False
        Dim shadowMembers As String = ""
        ' Selected members are joined with commas. For "a" and "b" the loop builds ",a,b", and the
        ' leading comma is stripped to give "a,b"; with nothing selected the result is "".
        For Each item As String In toSelectorGroup(selectorIndex).SelectedItems
            shadowMembers = shadowMembers & "," & item
        Next
        If shadowMembers.StartsWith(",") Then shadowMembers = shadowMembers.Substring(1)
        ' The matching shadow-set list box at the same index supplies the keys. Each selected set
        ' is mapped to the same joined member string, and an existing entry for a set is
        ' overwritten rather than duplicated.
        For Each item2 As String In fromSelectorGroup(selectorIndex).SelectedItems
            If selectedShadowMembersHash.ContainsKey(item2) Then
                selectedShadowMembersHash(item2) = shadowMembers
            Else
                selectedShadowMembersHash.Add(item2, shadowMembers)
            End If
        Next

    End Sub

    Private Sub shadowSetFieldsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles shadowSetFieldsListBox.SelectedIndexChanged, shadowSetFieldsListBox2.SelectedIndexChanged
        If selectorLock Then Exit Sub
        Dim fromSelector As ListBox = sender
        ' With no numeric suffix the index keeps its default of 0, which is the first list box.
        Dim selectorIndex As Integer
        Dim selectorGroup() As ListBox = {shadowSetFieldsListBox, shadowSetFieldsListBox2}
        If IsNumeric(fromSelector.Name.Replace("shadowSetFieldsListBox", "")) Then selectorIndex = CInt(fromSelector.Name.Replace("shadowSetFieldsListBox", "")) - 1
        listOfFieldsToGraph = prepareDataToGraph()
        drawChart(0)
        ' The memory is rebuilt from scratch on each change, as a comma-joined list of the
        ' selected field names, in the same way as the member string above.
        selectedShadowItemMemory = ""
        For Each selecteditem As String In selectorGroup(selectorIndex).SelectedItems
            selectedShadowItemMemory = selectedShadowItemMemory & "," & selecteditem
        Next
        If selectedShadowItemMemory.StartsWith(",") Then selectedShadowItemMemory = selectedShadowItemMemory.Substring(1)
    End Sub

    Private Sub chartTypeCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chartTypeCB.SelectedIndexChanged
        If selectorLock Then Exit Sub
        drawChart(0)
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only when attached with AddHandler. Both
    ''' splitter distances are stored before resizeControls is called.
    ''' </summary>
    Private Sub splitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs)
        ' need to capture the classSelector size for use below
        classSelectorWidth = sidePanelSplitContainer.SplitterDistance
        allSelectorsWidth = SplitContainer.SplitterDistance
        resizeControls()
    End Sub

    Private Sub averageLineChkB_CheckedChanged(sender As Object, e As EventArgs) Handles averageLineChkB.CheckedChanged
        drawChart(0)
    End Sub

    Private Sub yAxisLockChkB_CheckedChanged(sender As Object, e As EventArgs) Handles yAxisLockChkB.CheckedChanged, crossChartYAxisLockChkB.CheckedChanged

        ' The axis maximum is captured from the chart as currently drawn, before the redraw.
        ' Checking crossChartYAxisLockChkB also lands here, but a value is captured only when
        ' yAxisLockChkB is checked.
        If yAxisLockChkB.Checked Then yAxisLockValue = pChart.ChartAreas(0).AxisY.Maximum
        drawChart(0)

    End Sub
    Private Sub readFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CSVFileToolStripMenuItem.Click, T4BinaryFileToolStripMenuItem.Click
        ' While shadow processing is shown as running, any running processing is cancelled and the
        ' reload is refused for this click.
        If parallelProcessingProgressLab.Visible Then
            ShadowProcessing.cancelShadowProcessing()
            MsgBox("Cannot reload data until shadow processing is complete")
        Else

            ' The sender's Name decides the path: the CSV item goes through the preprocessor
            ' dialog, and any other sender takes the binary file path.
            Dim menuItemStruck As ToolStripMenuItem = sender

            Dim goodData As Boolean = False
            Me.Cursor = Cursors.WaitCursor

            shadowProcessingInProgress = False
            ' The current title is kept so that it can be put back if the user picks no file.
            Dim titleBeforeLoading As String = pChart.Titles(0).Text
            pChart.Titles(0).Text = "Loading...."
            ' DoEvents lets the "Loading...." title paint before the modal dialog and the loading
            ' work block the UI thread.
            Application.DoEvents()

            If menuItemStruck.Name = "CSVFileToolStripMenuItem" Then
                Try

                    ' The form stays disabled for the whole CSV load. It is re-enabled after the
                    ' Try block, so this happens on both success and exception.
                    Me.Enabled = False

                    T4_Preprocessor.readFolder = False

                    ' This is only a warning. Loading continues, but shadow sets are not
                    ' processed.
                    If shadowRules = "Custom" AndAlso (shadowRuleSetActive = "" Or shadowRuleSetsForThisConfiguration.Count = 0) Then
                        MsgBox("""Custom"" shadow set rules specified but no configuration file found.  Shadow set processing will not occur", , "No Shadow Set Config")
                    End If
                    If T4_Preprocessor.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        pChart.Titles(0).ForeColor = Drawing.Color.DarkGreen
                        pChart.Titles(0).Text = "Preparing data ............"
                        Application.DoEvents()
                        ' The data counts as good only when the second table has rows; otherwise
                        ' the data tools are disabled. If the dataset has no tables, neither
                        ' branch runs and goodData stays False.
                        If t4Dataset.Tables.Count > 0 Then
                            If t4Dataset.Tables(1).Rows.Count > 0 Then
                                If T4_Preprocessor.shadowsToProcess Then
                                    ' shadowProcessingInProgress was reset to False before the
                                    ' dialog. The progress UI therefore appears only if something
                                    ' during the load set it again, with shadow processing enabled
                                    ' and at least one shadow member.
                                    If processShadowSetsOnLoading And shadowMemberCountA > 0 Then
                                        If shadowProcessingInProgress Then
                                            parallelProcessingProgressLab.Visible = True
                                            parallelProcessingProgressLab.Text = "Show set data being collated"
                                            ' The bar counts one step per shadow set per node. For
                                            ' example, 4 sets and 10 nodes give a maximum of 40.
                                            parallelProcessingProgressBar.Maximum = shadowSetListA.Count * nodeList.Count
                                            parallelProcessingProgressBar.Visible = True
                                            parallelProcessingTimer.Start()
                                        End If
                                        ' B is ticked only when the active rule set is the second
                                        ' configured one; every other case ticks A.
                                        If shadowRuleSetsForThisConfiguration.Count > 1 Then
                                            If shadowRuleSetActive = shadowRuleSetsForThisConfiguration(1) Then
                                                BToolStripMenuItem.Checked = True
                                            Else
                                                AToolStripMenuItem.Checked = True
                                            End If
                                        Else
                                            AToolStripMenuItem.Checked = True
                                        End If
                                    End If
                                End If
                                goodData = True
                            Else
                                enableDisableDataTools(False)
                            End If
                        End If
                    ElseIf T4_Preprocessor.DialogResult = DialogResult.Cancel AndAlso t4Dataset.Tables.Count > 1 AndAlso t4Dataset.Tables(1).Rows.Count > 0 Then
                        ' No file was picked: the data already loaded stays charted.
                        pChart.Titles(0).Text = titleBeforeLoading
                    Else
                        enableDisableDataTools(False)
                        pChart.Titles(0).Text = "Nothing Loaded"
                    End If

                    ' Order matters here. Item lists and granularity are built first. Selectors
                    ' are locked while buildControls fills them, so their events do not redraw
                    ' half-built data. The classes handler is then called directly to populate the
                    ' fields.
                    If goodData Then
                        buildAvailableItemsLists()
                        checkgranularity(True)

                        selectorLock = True
                        dataSourceLabel.Text = sourceDataDescription

                        buildControls()
                        selectorLock = False

                        classesListBox_SelectedIndexChanged(classesListBox, EventArgs.Empty)

                        selectorLock = True

                        ' Existing field selections are cleared under the lock. The lock is
                        ' released just before initialField is selected, so the fields handler
                        ' fires once, for that single item.
                        If fieldsListBox.Items.Contains(initialField) Then
                            fieldsListBox.SelectedItems.Clear()
                            selectorLock = False
                            fieldsListBox.SelectedItem = initialField
                        End If

                        selectorLock = False

                        ' set up datefields

                        If numberOfSampleDays > 1 Then
                            ' Day navigation starts on the first day, so "previous" is disabled
                            ' and "next" is enabled. With only one sample day, the day controls
                            ' are hidden.
                            currentDayIndex = 0
                            If currentDayIndex = 0 Then prevDayLab.Enabled = False
                            nextDayLab.Enabled = True
                            daysControlPanel.Visible = True
                            selectedDayIndexForIgnoreDays = currentDayIndex
                        Else
                            daysControlPanel.Visible = False
                            selectedDayIndexForIgnoreDays = 0
                        End If

                        enableDisableDataTools(True)
                    End If

                Catch exSt As Exception
                    ' A generic message is always reported; the exception text is added only when
                    ' debugLevel is 3 or more.
                    errorReporter(Me.Name & " Read CSV file error", "")
                    If debugLevel >= 3 Then
                        errorReporter("   ---- exception: " & exSt.Message.ToString, "")
                    End If
                    pChart.Titles(0).Text = "Loading error"
                End Try
                ' These lines follow the Try/Catch, so the form and cursor are restored after a
                ' successful load, a cancelled load or a failed one.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            Else
                ' cancel any existing shadow set processing
                ShadowProcessing.cancelShadowProcessing()
                ' Cancellation is requested first. The reload is refused only if the progress
                ' label is still showing after that request.
                If parallelProcessingProgressLab.Visible Then
                    MsgBox("Cannot reload data until shadow processing is complete")
                Else
                    Try
                        Dim binaryStartingFileName As String = "T4Binary-" & Format(timeAsString(Today), "dd-MM-yyyy").Replace("/", "-")

                        binaryReadFileDialog.Filter = "T4 Compressed Bin (*.t4z)|*.t4z|T4 Table Bin (*.t4b)|*.t4b"
                        Dim binaryReadDialogResult As DialogResult = binaryReadFileDialog.ShowDialog

                        If binaryReadDialogResult = System.Windows.Forms.DialogResult.OK Then
                            ' The timer ticks every 500 ms and the bar runs from 0 to 100. Both
                            ' are started before the read begins, so they can follow its progress.
                            binaryProcessingTimer.Interval = 500
                            binaryProcessingTimer.Start()
                            parallelProcessingProgressBar.Maximum = 100
                            parallelProcessingProgressBar.Visible = True
                            ' On success the form is left disabled while the read proceeds; this
                            ' handler does not re-enable it. On failure the title says so, as for a
                            ' failed CSV load, and the progress bar and wait cursor go.
                            If initiateReadBinaryDataSet(binaryReadFileDialog.FileName) Then
                                Me.Enabled = False
                            Else
                                enableDisableDataTools(False)
                                pChart.Titles(0).Text = "Nothing Loaded"
                                parallelProcessingProgressBar.Visible = False
                                Me.Cursor = Cursors.Default
                            End If
                        Else
                            ' No file was picked: the data already loaded stays charted.
                            pChart.Titles(0).Text = titleBeforeLoading
                            Me.Cursor = Cursors.Default
                        End If
                    Catch exSt As Exception
                        pChart.Titles(0).Text = "Loading error"
                    End Try
                End If
            End If
        End If
        ' The File menu is closed on every path, including the refused ones.
        fileToolStripMenuItem.HideDropDown()
    End Sub

    Public Sub saveProcessedDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles saveProcessedDataToolStripMenuItem.Click
        ' Saving is refused while shadow processing is shown as running.
        If parallelProcessingProgressLab.Visible Then
            MsgBox("Cannot save data until shadow processing is complete")
            Exit Sub
        End If

        ' The file name takes the date part of Today's text, before the first space. Slashes
        ' become dashes and colons are removed, so a short date such as d/M/yyyy becomes d-M-yyyy.
        Dim dateAsString As String = Today.ToString.Split(" "c)(0)
        Dim binaryStartingFileName As String = "T4Binary-" & dateAsString.Replace("/", "-").Replace(":", "")

        binarySaveFileDialog.Filter = "T4 Compressed Bin (*.t4z)|*.t4z|T4 Table Bin (*.t4b)|*.t4b"
        binarySaveFileDialog.FileName = binaryStartingFileName
        Dim binarySaveDialogResult As DialogResult = binarySaveFileDialog.ShowDialog
        If binarySaveDialogResult = System.Windows.Forms.DialogResult.OK Then
            saveBinaryFile(binarySaveFileDialog.FileName)
            ' The loading/saving label is hidden once saveBinaryFile returns.
            loadingSavingLab.Visible = False
        Else
            ' user cancelled binary save
        End If
        fileToolStripMenuItem.HideDropDown()
    End Sub
    Private Sub printToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles printToolStripMenuItem.Click, chartCMSprintToolStripMenuItem.Click
        ' A new PrintDocument is created for each print, with printPageHandler attached to draw
        ' the page. Landscape is set before the dialog, so the dialog opens with that page
        ' setting.
        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf printPageHandler
        Dim dlg As New PrintDialog
        Try
            pd.DefaultPageSettings.Landscape = True
            dlg.Document = pd
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pd.Print()
            End If
        Catch exSt As Exception
            ' As for loading, the exception text is reported only when debugLevel is 3 or more.
            errorReporter("Print Processing Error", "")
            If debugLevel >= 3 Then
                errorReporter("   ---- exception: " & exSt.Message.ToString, "")
            End If
        End Try
        loadingSavingLab.Visible = False
        fileToolStripMenuItem.HideDropDown()
    End Sub
    Private Sub printPageHandler(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        ' The print rectangle copies the page's margin bounds, so the chart fills the printable
        ' area inside the margins.
        Dim pRect As New Rectangle()
        pRect.X = e.MarginBounds.X
        pRect.Y = e.MarginBounds.Y
        pRect.Height = e.MarginBounds.Height
        pRect.Width = e.MarginBounds.Width
        ' Legend entries are made visible (when the legend is to be included) only for the
        ' duration of the print and hidden again afterwards. The on-screen chart keeps them hidden.
        For Each ser As System.Windows.Forms.DataVisualization.Charting.Series In pChart.Series
            ser.IsVisibleInLegend = includeLegendInPrintoutAndImageSaveToolStripMenuItem.Checked
        Next
        pChart.Printing.PrintPaint(e.Graphics, pRect)
        For Each ser As System.Windows.Forms.DataVisualization.Charting.Series In pChart.Series
            ser.IsVisibleInLegend = False
        Next
    End Sub
    Private Sub saveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles saveChartToolStripMenuItem.Click, chartCSMsaveImageToolStripMenuItem.Click
        ' The bitmap is sized to the chart's containing panel, so the saved image has the panel's
        ' pixel dimensions.
        Dim bm As New Bitmap(SplitContainer.Panel2.Width, SplitContainer.Panel2.Height)
        Dim sendingBtn As ToolStripMenuItem = sender
        Dim format As String
        ' Both menu items handled here match this test, so they use preferredImageFormat, which
        ' holds an item Name set in imageSaveOptionsToolStripMenuItem_Click.
        If sendingBtn Is saveChartToolStripMenuItem OrElse sendingBtn Is chartCSMsaveImageToolStripMenuItem Then
            format = preferredImageFormat
        Else
            ' Other senders take the format from their name up to the first "_".
            ' Anything not matched below falls back to JPEG.
            format = sendingBtn.Name.ToString.Split("_"c)(0)
        End If
        Dim outputformat As System.Drawing.Imaging.ImageFormat
        ' The match is made on the lowercased value. Any value other than jpg, bmp, png, gif or
        ' tiff saves as JPEG.
        Select Case format.ToLower
            Case "jpg"
                saveImageDialog.DefaultExt = "jpg"
                saveImageDialog.Filter = "Jpeg files (*.jpg)|*.jpg"
                outputformat = Drawing.Imaging.ImageFormat.Jpeg
            Case "bmp"
                saveImageDialog.DefaultExt = "bmp"
                saveImageDialog.Filter = "Bitmap files (*.bmp)|*.bmp"
                outputformat = Drawing.Imaging.ImageFormat.Bmp
            Case "png"
                saveImageDialog.DefaultExt = "png"
                saveImageDialog.Filter = "PNG files (*.png)|*.png"
                outputformat = Drawing.Imaging.ImageFormat.Png
            Case "gif"
                saveImageDialog.DefaultExt = "gif"
                saveImageDialog.Filter = "GiF files (*.gif)|*.gif"
                outputformat = Drawing.Imaging.ImageFormat.Gif
            Case "tiff"
                saveImageDialog.DefaultExt = "tiff"
                saveImageDialog.Filter = "TIFF files (*.tiff)|*.tiff"
                outputformat = Drawing.Imaging.ImageFormat.Tiff
            Case Else
                saveImageDialog.DefaultExt = "jpg"
                saveImageDialog.Filter = "Jpeg files (*.jpg)|*.jpg"
                outputformat = Drawing.Imaging.ImageFormat.Jpeg
        End Select

        ' The suggested file name is built from the chart title and the X-axis title. In the chart
        ' title, periods become spaces, colons become "%" and slashes are removed; in the axis
        ' title, slashes become dashes and colons are removed. For example, title "Disk: A/B" and
        ' axis "Time 10:00" give "Disk% AB % Time 1000".
        saveImageDialog.FileName = (pChart.Titles(0).Text.Replace("."c, " "c).Replace(":", "%").Replace("/", "")) & " % " & pChart.ChartAreas(0).AxisX.Title.Replace("/", "-").Replace(":", "")

        If saveImageDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Legends are shown (when to be included) only while the panel is captured, then hidden again.
            For Each ser As System.Windows.Forms.DataVisualization.Charting.Series In pChart.Series
                ser.IsVisibleInLegend = includeLegendInPrintoutAndImageSaveToolStripMenuItem.Checked
            Next
            ' The panel is drawn first, and the chart is then drawn over it at its Bounds
            ' position, so the image shows the chart on top of its panel.
            SplitContainer.Panel2.DrawToBitmap(bm, SplitContainer.Panel2.ClientRectangle)
            pChart.DrawToBitmap(bm, pChart.Bounds)
            bm.Save(saveImageDialog.FileName, outputformat)
            For Each ser As System.Windows.Forms.DataVisualization.Charting.Series In pChart.Series
                ser.IsVisibleInLegend = False
            Next
        End If
        fileToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub exitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles exitToolStripMenuItem.Click
        ' Exit writes the settings file before closing. Quit below closes without writing it.
        saveINIFile()
        Me.Close()
    End Sub

    Private Sub quitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles quitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub loadOptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles processShadowSetsToolStripMenuItem.Click, smoothSampleIntervalsToolStripMenuItem.Click
        Dim menuItemStruck As ToolStripMenuItem = sender
        ' The item's check state is toggled first, and the new state becomes the option. Only the
        ' shadow-sets item sets processShadowSetsOnLoading; any other sender sets
        ' smoothSampleTimes.
        menuItemStruck.Checked = Not menuItemStruck.Checked
        If menuItemStruck.Name = "processShadowSetsToolStripMenuItem" Then
            processShadowSetsOnLoading = menuItemStruck.Checked
        Else
            smoothSampleTimes = menuItemStruck.Checked
        End If

        preferencesToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub binarySaveOptionsToolStripMenuItem_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles binaryFileCompressionToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem

        ' Radio-style behaviour: every item is cleared and then only the clicked one is checked.
        ' The item's Text is stored as the preference.
        For Each tsmItem As ToolStripMenuItem In binaryFileCompressionToolStripMenuItem.DropDownItems
            tsmItem.Checked = False
        Next

        menuItemStruck.Checked = True
        ' The compression preference is the item's Text, not its Name.
        preferredCompressionLevel = menuItemStruck.Text
        preferencesToolStripMenuItem.HideDropDown()

    End Sub

    Private Sub imageSaveOptionsToolStripMenuItem_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles defaultImageFormatToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem

        For Each tsmItem As ToolStripMenuItem In defaultImageFormatToolStripMenuItem.DropDownItems
            tsmItem.Checked = False
        Next

        menuItemStruck.Checked = True
        ' The clicked item's Name is stored. It is the value the image-save Select Case lowercases
        ' and matches.
        preferredImageFormat = menuItemStruck.Name
        ' The Save Chart Image and chart menu items tick the new default too.
        For Each tsmItem As ToolStripMenuItem In saveChartToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).Concat(chartCSMsaveImageToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem))
            ' Items in both save-image drop-downs are ticked when their Text equals the stored
            ' Name, and unticked otherwise.
            tsmItem.Checked = tsmItem.Text = preferredImageFormat
        Next
        preferencesToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub defineShadowSetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles defineShadowSetsToolStripMenuItem.Click
        ' The shadow data selectors are rebuilt whatever result the dialog returns.
        Dim returnOK As DialogResult = activeShadowSetSelection.ShowDialog

        ' need to reprocess shadow data

        rebuildShadowDataSelectors("shadow_sets", 0)

        preferencesToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub rememberSelectionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles rememberSelectionsToolStripMenuItem.Click
        ' The menu check state is the source of the preference: it is toggled and then copied to
        ' rememberSelections.
        rememberSelectionsToolStripMenuItem.Checked = Not rememberSelectionsToolStripMenuItem.Checked
        rememberSelections = rememberSelectionsToolStripMenuItem.Checked
        preferencesToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub coloursAndUnitsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles coloursAndUnitsToolStripMenuItem.Click
        ' The selected class indices are copied before the dialog and the rebuild, so the
        ' selection can be reapplied afterwards.
        Dim heldSelectedIndices As New List(Of Integer)
        For Each idx As Integer In classesListBox.SelectedIndices
            heldSelectedIndices.Add(idx)
        Next
        Dim returnOK As DialogResult = preferencesForm.ShowDialog

        ' Controls are rebuilt only when classes are loaded. Colours and fonts are reset in either
        ' case.
        If classesListBox.Items.Count > 0 Then buildControls()
        resetColoursAndFonts()

        preferencesToolStripMenuItem.HideDropDown()
        ' Only the first two held indices are restored. The second one is reselected with the
        ' handler detached, so it raises no event and causes no redraw of its own.
        If heldSelectedIndices.Count > 1 Then
            RemoveHandler classesListBox.SelectedIndexChanged, AddressOf classesListBox_SelectedIndexChanged
            classesListBox.SetSelected(heldSelectedIndices(1), True)
            AddHandler classesListBox.SelectedIndexChanged, AddressOf classesListBox_SelectedIndexChanged
        End If
        ' Reselecting an already selected item raises no event, so the handler is called to redraw.
        If heldSelectedIndices.Count > 0 AndAlso classesListBox.GetSelected(heldSelectedIndices(0)) Then
            classesListBox_SelectedIndexChanged(classesListBox, EventArgs.Empty)
        ElseIf heldSelectedIndices.Count > 0 Then
            ' If the first index was lost during the rebuild, SetSelected raises the selection
            ' event, which redraws the chart.
            classesListBox.SetSelected(heldSelectedIndices(0), True)
        End If
    End Sub

    Private Sub granularityToolStripMenuItem_DDClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles granularityToolStripMenuItem.DropDownItemClicked, granularity3DToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem
        Dim parentGroup As ToolStripMenuItem = sender
        If parentGroup.Name = "granularityToolStripMenuItem" Then
            ' The value follows the first "-" in the item's Name. For example, "gran-30" gives
            ' "30", which is assigned to the granularity variable.
            sampleGranularity = menuItemStruck.Name.Split("-")(1)
        Else
            sample3DGranularity = menuItemStruck.Name.Split("-")(1)
        End If
        For Each tsmItem As ToolStripMenuItem In parentGroup.DropDownItems
            tsmItem.Checked = False
        Next
        menuItemStruck.Checked = True
        ' Both actual granularities are reset from the sample values, so a change to either menu
        ' overwrites both before the redraw.
        actualGranularity = sampleGranularity
        actual3DGranularity = sample3DGranularity
        drawChart(0)
        ChartToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub rollingAverageSampleSizeToolStripMenuItem_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles rollingAverageSampleSizeToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem
        ' The sample size is parsed from the item's Name after the first "-", as for granularity.
        rollingAverageSampleSize = menuItemStruck.Name.Split("-")(1)
        For Each tsmItem As ToolStripMenuItem In rollingAverageSampleSizeToolStripMenuItem.DropDownItems
            tsmItem.Checked = False
        Next
        menuItemStruck.Checked = True
        ' need to redraw chart
        drawChart(0)
        ChartToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem_dropdownSelected(sender As Object, e As ToolStripItemClickedEventArgs) Handles totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem

        For Each tsmItem As ToolStripMenuItem In totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.DropDownItems
            tsmItem.Checked = False
        Next

        menuItemStruck.Checked = True

        ' The new maximum is only stored; the chart is not redrawn here.
        maximumSeriesToPlot = menuItemStruck.Name.Split("-")(1)

        ChartToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub maxPreselectedDevicesItemsToolStripMenuItem_dropdownSelected(sender As Object, e As ToolStripItemClickedEventArgs) Handles maxPreselectedDevicesItemsToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem

        Dim selectedVal As Integer = menuItemStruck.Name.Split("-")(1)

        ' A preselection limit above the chart limit is capped at that limit, and a chart limit of
        ' 0 applies no cap. For example, with a chart limit of 10, choosing 20 stores 10.
        If maximumSelectedFields > 0 And selectedVal > maximumSelectedFields Then
            maximumPreselectedFields = maximumSelectedFields
        Else
            maximumPreselectedFields = selectedVal
        End If


        ' Ticks are set by value rather than on the clicked item, so a capped value ticks the
        ' matching item. If no item's number equals the stored value, no item is ticked.
        For Each tsmItem As ToolStripMenuItem In maxPreselectedDevicesItemsToolStripMenuItem.DropDownItems
            If CInt(tsmItem.Name.Split("-")(1)) = maximumPreselectedFields Then
                tsmItem.Checked = True
            Else
                tsmItem.Checked = False
            End If
        Next

        ChartToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub maxNumberOfItemsToChartToolStripMenuItem_dropdownSelected(sender As Object, e As ToolStripItemClickedEventArgs) Handles maxNumberOfItemsToChartToolStripMenuItem.DropDownItemClicked
        Dim menuItemStruck As ToolStripMenuItem = e.ClickedItem

        For Each tsmItem As ToolStripMenuItem In maxNumberOfItemsToChartToolStripMenuItem.DropDownItems
            tsmItem.Checked = False
        Next

        menuItemStruck.Checked = True

        maximumSelectedFields = menuItemStruck.Name.Split("-")(1)
        ' Lowering the chart limit also pulls the preselection limit down. For example, with 20
        ' preselected and a new limit of 10, the preselection becomes 10 and its tick moves to the
        ' item numbered 10.
        If maximumSelectedFields > 0 And maximumPreselectedFields > maximumSelectedFields Then
            maximumPreselectedFields = maximumSelectedFields
            For Each tsmItem As ToolStripMenuItem In maxPreselectedDevicesItemsToolStripMenuItem.DropDownItems
                If CInt(tsmItem.Name.Split("-")(1)) = maximumPreselectedFields Then
                    tsmItem.Checked = True
                Else
                    tsmItem.Checked = False
                End If
            Next
        End If
        ChartToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub legendPositionToolStripMenuItemPositionItems_Click(sender As Object, e As EventArgs) Handles legendRightToolStripMenuItem.Click, legendBottomToolStripMenuItem.Click, legendFloatToolStripMenuItem.Click, legendNoneToolStripMenuItem.Click
        Dim menuItemStruck As ToolStripMenuItem = sender
        ' check if same pos is clicked from previous pos (could cause movement)
        If resetLegendSizesAndLocation(menuItemStruck) = "Moved" Then
            drawChart(0)
        End If
        ChartToolStripMenuItem.HideDropDown()
    End Sub
    Private Sub legendsToolStripMenuItemNonPositionItems_Click(sender As Object, e As EventArgs) Handles hideEmptyLegendsToolStripMenuItem.Click, alwaysShowFieldInLegendToolStripMenuItem.Click, showSeriesMaxAndAveInLegendToolStripMenuItem.Click, showSeriesColourAsTextColourToolStripMenuItem.Click, includeLegendInPrintoutAndImageSaveToolStripMenuItem.Click
        Dim menuItemStruck As ToolStripMenuItem = sender
        menuItemStruck.Checked = Not menuItemStruck.Checked

        ' Only hideEmptyLegends is copied to a variable. The other items keep their state only in
        ' Checked; for example, print and image save read the include-legend item's Checked
        ' directly.
        Select Case menuItemStruck.Name
            Case "hideEmptyLegendsToolStripMenuItem"
                hideEmptyLegends = hideEmptyLegendsToolStripMenuItem.Checked
        End Select

        drawChart(0)
        ChartToolStripMenuItem.HideDropDown()
    End Sub


End Class
