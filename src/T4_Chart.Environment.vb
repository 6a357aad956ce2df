' Sizes chart limits to the host machine and builds the option menus for the partial T4_Chart
' form. sizeEnvironment checks the Windows product name, then derives caps on plotted series,
' selected fields and preselected fields from processor count, clock speed and free memory. It
' fills any zero-valued user setting with those caps and marks the computed choice in three menus
' with a bold font. buildStaticControls creates those and the other option drop-downs, naming
' items with a numeric suffix after a hyphen that the sizing loops parse back, so the menus must
' exist before sizing can mark them. enableDisableDataTools switches menus as data is loaded or
' cleared, and lookupColourPallette maps a stored palette name to a chart palette.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports System.IO
Imports System.IO.Compression
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Threading.Thread
Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False if the OS is rejected or if anything in the probe or menu update throws; the
    ''' Catch swallows the error silently, so a False here does not always mean the user was shown a
    ''' message.
    ''' </summary>
    Public Function sizeEnvironment() As Boolean
        Try
            ' If the registry key itself is absent, GetValue yields Nothing and ToString throws,
            ' which ends in the Catch and a False result; a missing value under an existing key
            ' gives the empty default instead.
            Dim existingOS As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", "").ToString()
            Dim detectedOsVersion As Boolean = False
            ' Matching is by prefix, so an entry such as a product-name stem accepts every edition
            ' whose name begins with it.
            For Each acceptableOS In acceptableOSVersions
                If existingOS.StartsWith(acceptableOS) Then
                    detectedOsVersion = True
                    Exit For
                End If
            Next
            If Not detectedOsVersion Then
                MsgBox("It appears that your system is running a version of windows prior to Windows 8 / Windows Server 2012.  This program requires Windows 8 / Windows 2012 or later with .NET 4.")
                Return False
            End If

            ' ProcessorCount counts logical processors, so hyper-threaded cores each count toward
            ' the four-CPU threshold below.
            Dim numberOfCpus As Integer = Environment.ProcessorCount
            ' Only processor 0's clock is read and treated as representative of every core; the
            ' "0" default becomes 0 if the value is missing, which keeps the machine out of the
            ' high-spec branch.
            Dim totalCpuSpeed As Integer = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "~MHz", "0")

            'Specify the units in which to do the calculation
            Const divider As Double = 1073741824.0 'for GB
            ' This reads available (currently free) physical memory, not the installed total, so
            ' the result varies with what else is running; dividing by 2^30 and CLng rounding give
            ' whole GB, e.g. 15.6 GB becomes 16.
            Dim totalRamGB As Long = CLng(My.Computer.Info.AvailablePhysicalMemory / divider)
            Dim totalFullAvailableRamGB As Long = CLng(My.Computer.Info.TotalPhysicalMemory / divider)

            ' All three conditions must hold for the fixed high-end caps; this branch does not
            ' touch the user settings or menus, so zero settings stay zero and no menu item is
            ' made bold.
            If numberOfCpus >= 4 And totalCpuSpeed >= 2800 And totalRamGB >= 16 Then
                calculatedmaximumSeriesToPlot = 256
                calculatedmaximumSelectedFields = 8
                calculatedMaximumPreselectedFields = 8
            Else
                ' Stays at 1 until cores times MHz reaches 22400 (e.g. 8 cores at 2800 MHz gives
                ' Int(22400 / 11200) = 2); Max keeps the divisor below from ever being 0.
                Dim cpuTotalThrottleFactor As Integer = Math.Max(1, CInt(Int(numberOfCpus * totalCpuSpeed / 11200.0)))
                ' Likewise 1 until free RAM reaches 32 GB, since Int(31 / 16) is still 1.
                Dim ramTotalThrottleFactor As Integer = Math.Max(1, CInt(Int(totalRamGB / 16.0)))
                Dim currentBoldFont As Font = New Font(t4ChartMenuStrip.Font.FontFamily, menuFontSize, FontStyle.Bold)

                ' With both factors at 1 this is 64; the smaller of the two quotients wins, and
                ' CInt rounds half to even (64 / 3 = 21.33 gives 21).
                calculatedmaximumSeriesToPlot = Math.Max(1, Math.Min(CInt(64.0 / cpuTotalThrottleFactor), CInt(64.0 / ramTotalThrottleFactor)))
                Dim calculatedmaximumSeriesToPlotTemp As Integer = 0
                ' Keeps the last entry, in list order, that is at least the computed value,
                ' snapping the cap onto a value the menu offers; if none qualify the temp stays 0
                ' and the next line lifts it to 1.
                For Each graphSelection In totalMaxSeriesToPlotMetrics
                    If calculatedmaximumSeriesToPlot <= graphSelection Then
                        calculatedmaximumSeriesToPlotTemp = graphSelection
                    End If
                Next
                calculatedmaximumSeriesToPlot = Math.Max(1, calculatedmaximumSeriesToPlotTemp)

                ' A quarter of the series cap, rounded half to even: 64 gives 16, 6 gives 2, 2
                ' gives 0.5 rounded to 0 and then raised to 1.
                calculatedmaximumSelectedFields = Math.Max(1, CInt(calculatedmaximumSeriesToPlot / 4.0))
                Dim calculatedmaximumSelectedFieldsTemp As Integer = 0
                ' Same snapping as for the series cap, but against the field-count menu list.
                For Each graphSelection In maxNumberOfItemsToChartMetrics
                    If calculatedmaximumSelectedFields <= graphSelection Then
                        calculatedmaximumSelectedFieldsTemp = graphSelection
                    End If
                Next
                ' Capped by the series limit so the field count never exceeds what may be plotted.
                calculatedmaximumSelectedFields = Math.Min(Math.Max(1, calculatedmaximumSelectedFieldsTemp), calculatedmaximumSeriesToPlot)

                ' Preselection is fixed at 8 and only lowered to fit the field cap, e.g. a field
                ' cap of 4 gives 4.
                calculatedMaximumPreselectedFields = 8
                If calculatedMaximumPreselectedFields > calculatedmaximumSelectedFields Then
                    calculatedMaximumPreselectedFields = calculatedmaximumSelectedFields
                End If

                ' Zero means the user has no saved choice, so the computed value is adopted; any
                ' non-zero saved value is kept even if it exceeds the computed cap.
                If maximumSeriesToPlot = 0 Then
                    maximumSeriesToPlot = calculatedmaximumSeriesToPlot
                End If
                If maximumSelectedFields = 0 Then
                    maximumSelectedFields = calculatedmaximumSelectedFields
                End If
                If maximumPreselectedFields = 0 Then
                    maximumPreselectedFields = calculatedMaximumPreselectedFields
                End If

                'update the menu
                For Each graphSelection As ToolStripMenuItem In totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.DropDownItems
                    ' Names are "prefix-number", so index 1 of the split is the value; the "All
                    ' Selected" item carries 0 and is unchecked when the setting matches the
                    ' computed value. A name without a hyphen or a numeric suffix would throw and
                    ' end the method through the Catch.
                    If CInt(graphSelection.Name.Split("-")(1)) = 0 And maximumSeriesToPlot = calculatedmaximumSeriesToPlot Then
                        graphSelection.Checked = False
                    End If

                    ' The computed choice is always shown bold as a hint, but is only checked when
                    ' the active setting equals it, so a different saved choice stays the checked
                    ' one.
                    If CInt(graphSelection.Name.Split("-")(1)) = calculatedmaximumSeriesToPlot Then
                        graphSelection.Font = currentBoldFont
                        If maximumSeriesToPlot = calculatedmaximumSeriesToPlot Then
                            graphSelection.Checked = True
                        End If
                    End If
                Next

                ' Same marking as above for the selected-field menu, whose "All Selected" item is
                ' named "graphMax-0".
                For Each graphSelection As ToolStripMenuItem In maxNumberOfItemsToChartToolStripMenuItem.DropDownItems
                    If CInt(graphSelection.Name.Split("-")(1)) = 0 And maximumSelectedFields = calculatedmaximumSelectedFields Then
                        graphSelection.Checked = False
                    End If

                    If CInt(graphSelection.Name.Split("-")(1)) = calculatedmaximumSelectedFields Then
                        graphSelection.Font = currentBoldFont
                        If maximumSelectedFields = calculatedmaximumSelectedFields Then
                            graphSelection.Checked = True
                        End If
                    End If
                Next

                ' Preselect items are named after their displayed count ("newPreselectVal-1"
                ' upward, with "-0" for "All"), so the comparison uses the number the user sees.
                For Each preSelectSelection As ToolStripMenuItem In maxPreselectedDevicesItemsToolStripMenuItem.DropDownItems
                    If CInt(preSelectSelection.Name.Split("-")(1)) = 0 And maximumPreselectedFields = calculatedMaximumPreselectedFields Then
                        preSelectSelection.Checked = False
                    End If

                    If CInt(preSelectSelection.Name.Split("-")(1)) = calculatedMaximumPreselectedFields Then
                        preSelectSelection.Font = currentBoldFont
                        If maximumPreselectedFields = calculatedMaximumPreselectedFields Then
                            preSelectSelection.Checked = True
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Called with True once data is available and False to reset; loading options and defining
    ''' shadow sets are enabled inversely, only while no data is active.
    ''' </summary>
    Public Sub enableDisableDataTools(ByVal enableState As Boolean)
        timeControlsPanel.Visible = enableState

        printToolStripMenuItem.Enabled = enableState
        saveChartToolStripMenuItem.Enabled = enableState
        loadOptionsToolStripMenuItem.Enabled = Not enableState
        defineShadowSetsToolStripMenuItem.Enabled = Not enableState

        ' Node selection is meaningful only when more than one node is loaded, so it stays
        ' disabled for a single node regardless of enableState.
        If nodeList.Count > 1 Then
            nodesToolStripMenuItem.Enabled = enableState
        Else
            nodesToolStripMenuItem.Enabled = False
        End If
        ChartToolStripMenuItem.Enabled = enableState
        ShowDataToolStripMenuItem.Enabled = enableState
        RecipesToolStripMenuItem.Enabled = enableState
        configDataToolStripMenuItem.Enabled = enableState

        ' Shadow-set processing is offered only when the first shadow set has members.
        If shadowMemberCountA > 0 Then
            shadowSetsToolStripMenuItem.Enabled = enableState
        Else
            shadowSetsToolStripMenuItem.Enabled = False
        End If
        ' Saving processed data is never enabled when the source description begins with "Binary",
        ' whatever enableState says.
        If sourceDataDescription.StartsWith("Binary") Then
            saveProcessedDataToolStripMenuItem.Enabled = False
        Else
            saveProcessedDataToolStripMenuItem.Enabled = enableState
        End If
    End Sub
    ''' <summary>
    ''' Unknown or empty names fall through the Select Case and keep the Bright default set on the
    ''' first line; matching uses the exact enum names as stored strings.
    ''' </summary>
    Private Function lookupColourPallette(paletteName As String) As ChartColorPalette
        lookupColourPallette = ChartColorPalette.Bright
        Select Case paletteName
            Case "Bright"
                lookupColourPallette = ChartColorPalette.Bright
            Case "Berry"
                lookupColourPallette = ChartColorPalette.Berry
            Case "BrightPastel"
                lookupColourPallette = ChartColorPalette.BrightPastel
            Case "Chocolate"
                lookupColourPallette = ChartColorPalette.Chocolate
            Case "EarthTones"
                lookupColourPallette = ChartColorPalette.EarthTones
            Case "Excel"
                lookupColourPallette = ChartColorPalette.Excel
            Case "Fire"
                lookupColourPallette = ChartColorPalette.Fire
            Case "Grayscale"
                lookupColourPallette = ChartColorPalette.Grayscale
            Case "Light"
                lookupColourPallette = ChartColorPalette.Light
            Case "Pastel"
                lookupColourPallette = ChartColorPalette.Pastel
            Case "SeaGreen"
                lookupColourPallette = ChartColorPalette.SeaGreen
        End Select
    End Function
    ''' <summary>
    ''' Fills every option drop-down from fixed value lists and the current saved settings, checking
    ''' the item that matches each setting; items are added, never cleared, so calling this twice
    ''' would duplicate the menu entries.
    ''' </summary>
    Private Sub buildStaticControls()

        Dim checkDir As String
        Dim recipeInfo As DirectoryInfo

        ' One shared font instance is assigned to most items so they match the menu strip's family
        ' at the configured size.
        Dim standardFont As New Font(t4ChartMenuStrip.Font.FontFamily, menuFontSize)
        'build out the chart type combo box
        chartTypeCB.Items.Clear()
        ' Cleared first because Hashtable-style Add throws on a duplicate key.
        chartTypeHash.Clear()
        With chartTypeCB
            .Items.Add("Line")
            ' Each display text maps to a chart series type; the four line variants all map to
            ' SeriesChartType.Line, so any difference in how they are drawn has to key on the
            ' display text, not this map.
            chartTypeHash.Add("Line", SeriesChartType.Line)
            .Items.Add("Stacked Line")
            chartTypeHash.Add("Stacked Line", SeriesChartType.Line)
            .Items.Add("Stacked Line Summary")
            chartTypeHash.Add("Stacked Line Summary", SeriesChartType.Line)
            .Items.Add("Rolling Average")
            chartTypeHash.Add("Rolling Average", SeriesChartType.Line)
            .Items.Add("Area")
            chartTypeHash.Add("Area", SeriesChartType.Area)
            .Items.Add("Stacked Area")
            chartTypeHash.Add("Stacked Area", SeriesChartType.StackedArea)
            .Items.Add("Smooth Area")
            chartTypeHash.Add("Smooth Area", SeriesChartType.SplineArea)
            .Items.Add("Fast Line")
            chartTypeHash.Add("Fast Line", SeriesChartType.FastLine)
            .Items.Add("Step Line")
            chartTypeHash.Add("Step Line", SeriesChartType.StepLine)
            .Items.Add("Column")
            chartTypeHash.Add("Column", SeriesChartType.Column)
            .Items.Add("Stacked Column")
            chartTypeHash.Add("Stacked Column", SeriesChartType.StackedColumn)
            .SelectedIndex = 0
        End With

        'add image save options
        With saveChartToolStripMenuItem
            ' Both save menus use the same handler; items differ only by name suffix
            ' ("_ToolStripMenuItem" versus "_CSMToolStripMenuItem"), while Text holds the bare
            ' format, e.g. "png".
            For Each imageFormat In {"jpg", "bmp", "gif", "png", "tiff"}
                Dim individualMenuItem As New ToolStripMenuItem
                With individualMenuItem
                    .Name = imageFormat & "_ToolStripMenuItem"
                    .Text = imageFormat
                    .Font = standardFont
                    If imageFormat = preferredImageFormat Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(individualMenuItem)
                ' The handler is attached per item, so clicking a format saves directly in that
                ' format.
                AddHandler individualMenuItem.Click, AddressOf saveToolStripMenuItem_Click
            Next
        End With

        'add image save options for the chart CMS
        With chartCSMsaveImageToolStripMenuItem
            For Each imageFormat In {"jpg", "bmp", "gif", "png", "tiff"}
                Dim individualMenuItem As New ToolStripMenuItem
                With individualMenuItem
                    .Name = imageFormat & "_CSMToolStripMenuItem"
                    .Text = imageFormat
                    .Font = standardFont
                    If imageFormat = preferredImageFormat Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(individualMenuItem)
                AddHandler individualMenuItem.Click, AddressOf saveToolStripMenuItem_Click
            Next
        End With

        'add binary file compression options
        With binaryFileCompressionToolStripMenuItem
            ' Names drop the spaces ("No Compression" becomes "NoCompression"); the Text is what
            ' preferredCompressionLevel holds. No click handler is attached here.
            For Each optionItem In {"Fastest", "Optimal", "No Compression"}
                Dim individualMenuItem As New ToolStripMenuItem
                With individualMenuItem
                    .Name = optionItem.Replace(" ", "")
                    .Text = optionItem
                    .Font = standardFont
                    If optionItem = preferredCompressionLevel Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(individualMenuItem)
            Next
        End With

        'add image save options - default
        With defaultImageFormatToolStripMenuItem
            ' Default-format items are named with the bare format and get no click handler here,
            ' unlike the two save menus above.
            For Each imageFormat In {"jpg", "bmp", "gif", "png", "tiff"}
                Dim individualMenuItem As New ToolStripMenuItem
                With individualMenuItem
                    .Name = imageFormat
                    .Text = imageFormat
                    .Font = standardFont
                    If imageFormat = preferredImageFormat Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(individualMenuItem)
            Next
        End With

        With granularityToolStripMenuItem
            ' Zero is shown as "Auto"; if sampleGranularity matches none of these values, no item
            ' is checked.
            For Each r In {0, 1, 2, 4, 8, 16, 32, 64, 128, 256, 512}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "granularityVal-" & r.ToString
                    If r = 0 Then
                        .Text = "Auto"
                    Else
                        .Text = r.ToString
                    End If

                    If r = sampleGranularity Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                    .Font = standardFont
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        With granularity3DToolStripMenuItem
            ' The 3D granularity list has no zero/Auto entry, starting at 1.
            For Each r In {1, 2, 4, 8, 16, 32, 64, 128, 256, 512}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "granularity3DVal-" & r.ToString
                    .Text = r.ToString
                    If r = sample3DGranularity Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                    .Font = standardFont
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        'Add the radiobuttons to the rolling average groups
        With rollingAverageSampleSizeToolStripMenuItem
            For Each r In {1, 2, 4, 8, 16, 32, 64, 128, 256, 512}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    ' These names reuse the "newPreselectVal-" prefix of the preselect menu; each
                    ' sizing loop scans only its own drop-down, so the overlap does not mix them.
                    .Name = "newPreselectVal-" & r.ToString
                    .Text = r.ToString
                    If r = rollingAverageSampleSize Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        'Add the radiobuttons to the item selection group
        With totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem
            ' The zero entry becomes "All Selected" named "graphSeries-0"; other values are named
            ' "graphMax-N", and sizeEnvironment reads the N back by splitting on the hyphen.
            For Each itemSelect In totalMaxSeriesToPlotMetrics
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    If itemSelect = 0 Then
                        .Text = "All Selected"
                        .Name = "graphSeries-0"
                    Else
                        .Text = itemSelect.ToString
                        .Name = "graphMax-" & itemSelect.ToString
                    End If
                    .Font = standardFont
                    ' Matching compares the raw list value, so a saved value of 0 checks "All
                    ' Selected".
                    If itemSelect = maximumSeriesToPlot Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        With maxNumberOfItemsToChartToolStripMenuItem
            For Each itemSelect In maxNumberOfItemsToChartMetrics
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    If itemSelect = 0 Then
                        .Text = "All Selected"
                        .Name = "graphMax-0"
                    Else
                        .Text = itemSelect.ToString
                        .Name = "graphMax-" & itemSelect.ToString
                    End If
                    .Font = standardFont
                    If itemSelect = maximumSelectedFields Then
                        .Checked = True
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        With maxPreselectedDevicesItemsToolStripMenuItem
            For Each itemSelect In maxPreselectedDevicesItemsMetrics
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    ' Displayed values are the list entries plus one, so an entry of 0 appears as
                    ' "1" and an entry of 7 as "8"; the check compares the saved setting with that
                    ' shifted value.
                    .Name = "newPreselectVal-" & (itemSelect + 1).ToString
                    .Text = (itemSelect + 1).ToString
                    If itemSelect + 1 = maximumPreselectedFields Then
                        .Checked = True
                    End If
                    .Font = standardFont
                End With
                .DropDownItems.Add(newRadioButton)
            Next
            ' The "All" item is appended after the numbered ones with value 0 in its name and is
            ' added unchecked here.
            Dim newRadioButtonAll As New ToolStripMenuItem
            With newRadioButtonAll
                .Name = "newPreselectVal-0"
                .Text = "All"
                .Font = standardFont
            End With
            .DropDownItems.Add(newRadioButtonAll)
        End With

        With yAxisRangeToolStripMenuItem
            For Each r In {100, 105, 110, 120, 150, 200, 400}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "newYAxisMaxVal-" & r.ToString
                    .Text = r.ToString & "%"
                    ' The 105% entry is checked on every build, independent of any saved setting.
                    If r = 105 Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        With yAxisScalingStartMenuItem
            For Each r In {1000, 10000, 100000, 1000000, 10000000, 100000000}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "scalingYVal-" & r.ToString
                    .Text = r.ToString
                    ' Unlike the Y-range menu, the checked scaling threshold follows the saved
                    ' yAxisScalingStart.
                    If r = yAxisScalingStart Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        With yAxisLabelCountMenuItem
            For Each r In {0, 4, 6, 8, 10, 12, 14, 16, 18, 20}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "yAxisLabelCount-" & r.ToString
                    ' Zero stands for automatic label spacing, and the checked item follows the
                    ' shared common_data setting.
                    If r = 0 Then
                        .Text = "Auto"
                    Else
                        .Text = r.ToString
                    End If
                    If r = common_data.yAxisLabelCount Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        'Add minimum time selection
        With minimumTimeRangeToolStripMenuItem
            For Each minTimeOption In {10, 20, 30, 60, 120, 300, 600, 1200, 1800, 3600}
                Dim newRadioButton As New ToolStripMenuItem
                With newRadioButton
                    .Name = "graphInterval-" & minTimeOption.ToString
                    ' Seconds below 60, minutes below 3600, otherwise hours, using whole-number
                    ' division: 120 gives "2 minutes", 1800 gives "30 minutes", 3600 gives "1
                    ' hours".
                    Select Case minTimeOption
                        Case Is < 60
                            .Text = minTimeOption.ToString & " seconds"
                        Case Is < 3600
                            .Text = Int(minTimeOption / 60.0).ToString & " minutes"
                        Case Else
                            .Text = Int(minTimeOption / 3600.0).ToString & " hours"
                    End Select
                    ' The saved minimum is checked, as the other range menus check theirs.
                    If minTimeOption = minimumGraphTimeRange Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                    .Font = standardFont
                End With
                .DropDownItems.Add(newRadioButton)
            Next
        End With

        showUnitsToolStripMenuItem.Checked = showUnits
        rememberSelectionsToolStripMenuItem.Checked = rememberSelections
        For Each legendSelection In {legendRightToolStripMenuItem, legendBottomToolStripMenuItem, legendFloatToolStripMenuItem, legendNoneToolStripMenuItem}
            ' Spaces are removed from the saved location before a case-sensitive substring test
            ' against the item name, e.g. "Bottom" matches legendBottomToolStripMenuItem and
            ' checks only that item.
            If legendSelection.Name.Contains(legendLocation.Replace(" ", "")) Then
                legendSelection.Checked = True
            Else
                legendSelection.Checked = False
            End If
        Next

        hideEmptyLegendsToolStripMenuItem.Checked = hideEmptyLegends
        processShadowSetsToolStripMenuItem.Checked = processShadowSetsOnLoading
        smoothSampleIntervalsToolStripMenuItem.Checked = smoothSampleTimes

        'check if the recipes folder folder exists
        checkDir = checkRootFolder() & "\T4_Recipes"

        'If the directory exists, open it and find the .t4r files (only)
        If Directory.Exists(checkDir) Then
            recipeInfo = New DirectoryInfo(checkDir)
            ' The pattern with a three-letter extension also matches longer extensions that start
            ' with ".t4r", as Windows file matching does.
            Dim recipeFiles As String() = Directory.GetFiles(checkDir, "*.t4r")

            With recallRecipeToolStripMenuItem
                For Each recipeFile As String In recipeFiles
                    ' Files whose recipe name comes back empty are skipped, so unreadable or
                    ' unnamed recipes never appear in the menu.
                    Dim recipeLoadText As String = getRecipeName(recipeFile)
                    If recipeLoadText <> "" Then
                        Dim newRefreshDropDownItem As New ToolStripMenuItem
                        With newRefreshDropDownItem
                            .Name = recipeLoadText
                            .Text = recipeLoadText
                            ' The full file path rides in Tag so the recall handler can open the
                            ' recipe while the menu shows only its name.
                            .Tag = recipeFile
                            .Font = standardFont
                        End With
                        .DropDownItems.Add(newRefreshDropDownItem)
                    End If
                Next
            End With
        End If

        'disable the lock
        crossChartYAxisLockChkB.Checked = False

    End Sub
End Class
