' Turns the user's field, item and node selections into series keys, and builds the chart areas,
' series and time-frame annotations on pChart. The two prepare functions read one of two selection
' areas (0 or 1). Each returns a list whose first entry is the graph title and whose other entries
' are unique "key|area" strings. getSeriesID maps a field name to a series, creating it and,
' depending on the separate-nodes or separate-days option, a chart area through createChartArea.
' It keeps seriesList, legendMaster, the per-area unit arrays and the per-series value arrays
' aligned by index. addTimeMarkers draws one interval's shaded block, boundary lines and label,
' and copies the interval bounds into timeListDGV.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds keys of the form node\classCode\field\item for every selected field, every selected
    ''' item and every candidate node. Each key found in availableItemsHash contributes its stored
    ''' value tagged with "|" and the area. For example, node N1, class code C, field Temp and item
    ''' Max give the key "N1\C\Temp\Max".
    ''' </summary>
    Private Function prepareSelectedItemsGraphData(targetArea As Integer) As List(Of String)
        Dim classCode As String
        Dim seriesData As List(Of String) = New List(Of String)
        Dim fieldBroken() As String
        Dim finalFieldCode As String
        Dim graphTitleItems As String = ""
        ' The arrays let targetArea pick the list pair: 0 selects the first pair and 1 the second.
        ' Any other value throws an IndexOutOfRangeException.
        Dim fieldLists() As ListBox = New ListBox() {fieldsListBox, fieldsListBox2}
        Dim availableItemsLists() As ListBox = New ListBox() {availableFieldItemsListBox, availableFieldItemsListBox2}

        Dim fieldEnumerator As IEnumerator
        Dim itemEnumerator As IEnumerator
        Dim nodeEnumerator As IEnumerator
        Dim fieldItem As String
        Dim selectedItem As String
        Dim selectedNode As String
        ' Slot 0 is reserved for the title and is overwritten after the loops, so series keys
        ' always start at index 1.
        seriesData.Add("Items:")
        If availableItemsLists(targetArea).SelectedItems.Count > 0 And fieldLists(targetArea).SelectedItems.Count > 0 Then
            ' The class is taken from the selected class at position targetArea. Area 1 therefore
            ' reads the second selected class, so at least targetArea + 1 classes must be
            ' selected. The name is then turned into a code through classNameReverseHash.
            classCode = classNameReverseHash(classesListBox.SelectedItems(targetArea).ToString).ToString
            Try
                fieldEnumerator = fieldLists(targetArea).SelectedItems.GetEnumerator
                While fieldEnumerator.MoveNext
                    fieldItem = CStr(fieldEnumerator.Current)
                    ' The title accumulates the field names in selection order. For example,
                    ' fields Temp and Flow give "Items:Temp, Flow".
                    If graphTitleItems = "" Then
                        graphTitleItems = "Items:" & fieldItem
                    Else
                        graphTitleItems = graphTitleItems & ", " & fieldItem
                    End If
                    'Updated on 18 Jan 2022 to ensure that fields are read based on the selected ID
                    '   of the selected nodes
                    Try
                        itemEnumerator = availableItemsLists(targetArea).SelectedItems.GetEnumerator
                        While itemEnumerator.MoveNext
                            selectedItem = CStr(itemEnumerator.Current)
                            ' With no nodes picked, or with the all-nodes option checked, every
                            ' node in nodesListBox is tried. Otherwise only the nodes in
                            ' listOfSelectedNodes are tried.
                            If listOfSelectedNodes.Count = 0 Or allNodesToolStripMenuItem.Checked Then
                                For Each selectedID In nodesListBox.Items
                                    finalFieldCode = selectedID & "\" & classCode & "\" & fieldItem & "\" & selectedItem
                                    If availableItemsHash.ContainsKey(finalFieldCode) Then
                                        ' The same hash value can be reached from several nodes or
                                        ' items, so it is added only once per area.
                                        If Not seriesData.Contains(availableItemsHash(finalFieldCode).ToString & "|" & targetArea) Then
                                            seriesData.Add(availableItemsHash(finalFieldCode).ToString & "|" & targetArea)
                                        End If
                                    End If
                                Next
                            Else
                                For Each selectedID In listOfSelectedNodes
                                    finalFieldCode = selectedID & "\" & classCode & "\" & fieldItem & "\" & selectedItem
                                    If availableItemsHash.ContainsKey(finalFieldCode) Then
                                        If Not seriesData.Contains(availableItemsHash(finalFieldCode).ToString & "|" & targetArea) Then
                                            seriesData.Add(availableItemsHash(finalFieldCode).ToString & "|" & targetArea)
                                        End If
                                    End If
                                Next
                            End If
                        End While
                    Finally
                        ' Disposes the enumerator when it supports disposal, as a For Each loop
                        ' would, even if the loop body throws.
                        If TypeOf itemEnumerator Is IDisposable Then
                            TryCast(itemEnumerator, IDisposable).Dispose()
                        End If
                    End Try
                End While
            Finally
                If TypeOf fieldEnumerator Is IDisposable Then
                    TryCast(fieldEnumerator, IDisposable).Dispose()
                End If
            End Try
        End If
        ' With no selection the title is still empty, so the result is a one-element list holding
        ' "".
        seriesData(0) = graphTitleItems
        Return seriesData
    End Function
    ''' <summary>
    ''' Uses fieldHashList("field|area"), a comma-separated list of node\class entries, to build
    ''' series names of the form "[node][class]field|area". For example, "N1\C1,N2\C1," for Temp in
    ''' area 0 yields "[N1][C1]Temp|0" and "[N2][C1]Temp|0". The empty text after the trailing comma
    ''' is skipped.
    ''' </summary>
    Private Function prepareSimpleGraphData(targetArea As Integer) As List(Of String)
        Dim seriesData As List(Of String) = New List(Of String)
        Dim fieldBroken() As String
        Dim graphTitleItems As String = ""
        Dim fieldLists() As ListBox = New ListBox() {fieldsListBox, fieldsListBox2}
        Dim availableItemsLists() As ListBox = New ListBox() {availableFieldItemsListBox, availableFieldItemsListBox2}

        Dim fieldEnumerator As IEnumerator
        Dim itemEnumerator As IEnumerator
        Dim nodeEnumerator As IEnumerator
        Dim fieldItem As String
        Dim selectedItem As String
        Dim selectedNode As String
        Dim nodeID As String
        Dim classID As String
        Dim uText As String
        seriesData.Add("Items:")
        ' Unlike the selected-items variant, only a field selection is needed here; item
        ' selections are ignored.
        If fieldLists(targetArea).SelectedItems.Count > 0 Then
            Try
                fieldEnumerator = fieldLists(targetArea).SelectedItems.GetEnumerator
                While fieldEnumerator.MoveNext
                    fieldItem = CStr(fieldEnumerator.Current)
                    If graphTitleItems = "" Then
                        graphTitleItems = "Items:" & fieldItem
                    Else
                        graphTitleItems = graphTitleItems & ", " & fieldItem
                    End If
                    If fieldHashList.Contains(fieldItem & "|" & targetArea) Then
                        fieldBroken = fieldHashList(fieldItem & "|" & targetArea).ToString.Split(",")
                        For Each selectedItem In fieldBroken
                            If selectedItem <> "" Then
                                ' Each non-empty entry must contain at least one backslash,
                                ' otherwise reading part (1) throws.
                                nodeID = selectedItem.Split("\")(0)
                                classID = selectedItem.Split("\")(1)
                                uText = "[" & nodeID & "][" & classID & "]" & fieldItem
                                ' This is the same node filter as the selected-items variant,
                                ' written negated: it filters only when specific nodes are picked
                                ' and the all-nodes option is off.
                                If Not allNodesToolStripMenuItem.Checked And listOfSelectedNodes.Count <> 0 Then
                                    For Each selectedNode In listOfSelectedNodes
                                        If selectedNode = nodeID Then
                                            If Not seriesData.Contains(uText & "|" & targetArea) Then
                                                seriesData.Add(uText & "|" & targetArea)
                                            End If
                                        End If
                                    Next
                                Else
                                    If Not seriesData.Contains(uText & "|" & targetArea) Then
                                        seriesData.Add(uText & "|" & targetArea)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End While
            Finally
                If TypeOf fieldEnumerator Is IDisposable Then
                    TryCast(fieldEnumerator, IDisposable).Dispose()
                End If
            End Try
        End If
        ' As above, an empty field selection returns a list holding only "".
        seriesData(0) = graphTitleItems
        Return seriesData
    End Function
    ''' <summary>
    ''' Draws one time interval on chart area targetChartIdent. Each annotation is named
    ''' "timeMarker_&lt;interval&gt;_&lt;part&gt;_&lt;area&gt;", and each part is added only when
    ''' its name is not already present. A second call with different points therefore leaves
    ''' existing parts unchanged.
    ''' </summary>
    Private Sub addTimeMarkers(referenceSeriesStartPoint As Integer, referenceSeriesEndPoint As Integer, intervalIndex As Integer, markerType As String, maxIndex As Integer, Optional targetChartIdent As Integer = 0)
        ' Start and end both 0 means there is no interval, so nothing is drawn. An end of 0 alone
        ' means the interval runs to maxSeriesPoints.
        If referenceSeriesStartPoint = referenceSeriesEndPoint And referenceSeriesEndPoint = 0 Then
            Exit Sub
        Else
            If referenceSeriesEndPoint = 0 Then
                referenceSeriesEndPoint = maxSeriesPoints
            End If
        End If
        Dim markerLineStyle As DataVisualization.Charting.ChartDashStyle
        Dim markerLB As String = ""
        ' Picks the colour and the label number. timeListDGV needs at least one row, since Mod by
        ' zero throws. For example, with 5 rows, interval 7 gives 2 and the label "Timeframe #3".
        Dim legendMultiplier As Integer = intervalIndex Mod timeListDGV.Rows.Count

        'Jump amount accounts for the end point of the latest series if needed
        Dim pSPc As Double
        Dim padAdjust As Boolean = False
        Dim markerJumpSize As Double = pChart.Series(0).Points.Count / 400
        ' "New" gives dotted boundary lines and "Update" gives dashed ones. Every other type gives
        ' solid lines.
        Select Case markerType
            Case "New"
                markerLineStyle = DataVisualization.Charting.ChartDashStyle.Dot
            Case "Update"
                markerLineStyle = DataVisualization.Charting.ChartDashStyle.Dash
            Case Else
                markerLineStyle = DataVisualization.Charting.ChartDashStyle.Solid
        End Select
        If referenceSeriesStartPoint = 0 Then
            pSPc = pChart.Series(0).Points.Count / 400
        End If
        Dim chartAreaForAnnotation As String
        chartAreaForAnnotation = pChart.ChartAreas(targetChartIdent).Name.Trim
        markerLB = targetChartIdent.ToString

        ' padAdjust is true only for the first chart area. It makes the boundary lines movable and
        ' appends them. When it is false, the lines are inserted at the front of the annotation
        ' collection instead.
        padAdjust = targetChartIdent = 0

        ' In all-days mode only "New" and "Solid" markers keep their lines movable.
        If allDaysRB.Checked And markerType <> "New" And markerType <> "Solid" Then padAdjust = False
        ' "Existing" adds just the shaded block. Other types except "Update" add the block and
        ' both boundary lines, but only while intervalIndex does not exceed maxIndex. "Update"
        ' falls through to the label alone.
        If markerType = "Existing" Then
            If IsNothing(pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_Block_" & markerLB)) Then
                chartZoomBoxVisible = True
                Dim markerBlock As DataVisualization.Charting.RectangleAnnotation = New DataVisualization.Charting.RectangleAnnotation
                ' The block height is measured on the first chart area's Y axis.
                Dim chartHeight As Double = pChart.ChartAreas(0).AxisY.Maximum - pChart.ChartAreas(0).AxisY.Minimum
                With markerBlock
                    .AxisX = pChart.ChartAreas(targetChartIdent).AxisX
                    .AxisY = pChart.ChartAreas(targetChartIdent).AxisY
                    .X = referenceSeriesStartPoint
                    .ClipToChartArea = chartAreaForAnnotation
                    .LineWidth = 1
                    .IsSizeAlwaysRelative = False
                    .Visible = True
                    .Width = referenceSeriesEndPoint - referenceSeriesStartPoint
                    ' The colour index is clamped to the last palette entry, so intervals beyond
                    ' the palette length share the last colour. An alpha of 25 makes the fill
                    ' mostly transparent.
                    .BackColor = Color.FromArgb(25, annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1)))
                    .LineColor = annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1))
                    ' Blocks are capped at 290000000 units high. Above that the Y offset is half
                    ' the excess above the axis minimum, e.g. a range of 300000000 gives Y = 5000000.
                    If chartHeight > 290000000 Then
                        .Y = pChart.ChartAreas(targetChartIdent).AxisY.Minimum + (chartHeight - 290000000) / 2
                        .Height = 290000000
                    Else
                        .Y = pChart.ChartAreas(targetChartIdent).AxisY.Minimum
                        .Height = chartHeight
                    End If

                    .Name = "timeMarker_" & intervalIndex & "_Block_" & markerLB
                End With
                pChart.Annotations.Add(markerBlock)
            End If
        ElseIf markerType <> "Update" And intervalIndex <= maxIndex Then
            Dim dummy As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_Start_" & markerLB)
            Dim dummy2 As DataVisualization.Charting.Annotation = pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_End_" & markerLB)
            ' This block is built exactly like the "Existing" block above.
            If IsNothing(pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_Block_" & markerLB)) Then
                chartZoomBoxVisible = True
                Dim markerBlock As DataVisualization.Charting.RectangleAnnotation = New DataVisualization.Charting.RectangleAnnotation
                Dim chartHeight As Double = pChart.ChartAreas(0).AxisY.Maximum - pChart.ChartAreas(0).AxisY.Minimum
                With markerBlock
                    .AxisX = pChart.ChartAreas(targetChartIdent).AxisX
                    .AxisY = pChart.ChartAreas(targetChartIdent).AxisY
                    .X = referenceSeriesStartPoint
                    .ClipToChartArea = chartAreaForAnnotation
                    .LineWidth = 1
                    .IsSizeAlwaysRelative = False
                    .Visible = True
                    .Width = referenceSeriesEndPoint - referenceSeriesStartPoint
                    .BackColor = Color.FromArgb(25, annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1)))
                    .LineColor = annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1))
                    ' This applies the same 290000000 height cap and centring as the "Existing"
                    ' block.
                    If chartHeight > 290000000 Then
                        .Y = pChart.ChartAreas(targetChartIdent).AxisY.Minimum + (chartHeight - 290000000) / 2
                        .Height = 290000000
                    Else
                        .Y = pChart.ChartAreas(targetChartIdent).AxisY.Minimum
                        .Height = chartHeight
                    End If

                    .Name = "timeMarker_" & intervalIndex & "_Block_" & markerLB
                End With
                pChart.Annotations.Add(markerBlock)
            End If
            If IsNothing(pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_Start_" & markerLB)) Then
                Dim markerLine As DataVisualization.Charting.VerticalLineAnnotation = New DataVisualization.Charting.VerticalLineAnnotation
                With markerLine
                    .AxisX = pChart.ChartAreas(targetChartIdent).AxisX
                    .AxisY = pChart.ChartAreas(targetChartIdent).AxisY
                    .ClipToChartArea = chartAreaForAnnotation
                    ' An infinitive line extends across the whole plot height, independent of the
                    ' Y values.
                    .IsInfinitive = True
                    .LineColor = annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1))
                    .LineWidth = 3
                    .LineDashStyle = markerLineStyle
                    .AllowMoving = padAdjust
                    .Name = "timeMarker_" & intervalIndex & "_Start_" & markerLB
                    .X = referenceSeriesStartPoint
                    ' Movable lines are appended; fixed ones go to index 0 of the collection.
                    If padAdjust Then
                        pChart.Annotations.Add(markerLine)
                    Else
                        pChart.Annotations.Insert(0, markerLine)
                    End If
                End With
            End If
            If IsNothing(pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_End_" & markerLB)) Then
                Dim markerLine As DataVisualization.Charting.VerticalLineAnnotation = New DataVisualization.Charting.VerticalLineAnnotation
                With markerLine
                    .AxisX = pChart.ChartAreas(targetChartIdent).AxisX
                    .AxisY = pChart.ChartAreas(targetChartIdent).AxisY
                    .ClipToChartArea = chartAreaForAnnotation
                    .IsInfinitive = True
                    .Height = pChart.ChartAreas(targetChartIdent).InnerPlotPosition.Height
                    .LineColor = annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1))
                    .LineWidth = 3
                    .LineDashStyle = markerLineStyle
                    .AllowMoving = padAdjust
                    .Name = "timeMarker_" & intervalIndex & "_End_" & markerLB
                    .X = referenceSeriesEndPoint
                    If padAdjust Then
                        pChart.Annotations.Add(markerLine)
                    Else
                        pChart.Annotations.Insert(0, markerLine)
                    End If
                End With
            End If
        End If
        If IsNothing(pChart.Annotations.FindByName("timeMarker_" & intervalIndex & "_Label_" & markerLB)) Then
            Dim markerLabel As DataVisualization.Charting.RectangleAnnotation = New DataVisualization.Charting.RectangleAnnotation
            With markerLabel
                .AxisX = pChart.ChartAreas(targetChartIdent).AxisX
                .AxisY = pChart.ChartAreas(targetChartIdent).AxisY
                ' The label uses an even lighter fill (alpha 12). It sits one X unit right of the
                ' interval start and two units below the Y maximum.
                .BackColor = Color.FromArgb(12, annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1)))
                .ForeColor = annotationsColours(Math.Min(legendMultiplier, annotationsColours.Length - 1))
                .IsSizeAlwaysRelative = False
                .X = referenceSeriesStartPoint + 1
                .Y = pChart.ChartAreas(targetChartIdent).AxisY.Maximum - 2
                ' Labels number timeframes from 1, derived from the wrapped interval index.
                .Text = "Timeframe #" & (legendMultiplier + 1)
                .Name = "timeMarker_" & intervalIndex & "_Label_" & markerLB
                pChart.Annotations.Add(markerLabel)
                ' The interval bounds are written into columns 2 to 5 of the matching row, but
                ' only when that row exists. Because the label is created once per name, this
                ' write happens only the first time.
                If intervalIndex < timeListDGV.Rows.Count Then
                    timeListDGV.Rows(intervalIndex).Cells(4).Value = referenceSeriesStartPoint
                    timeListDGV.Rows(intervalIndex).Cells(5).Value = referenceSeriesEndPoint
                    timeListDGV.Rows(intervalIndex).Cells(2).Value = referenceSeriesStartPoint
                    timeListDGV.Rows(intervalIndex).Cells(3).Value = referenceSeriesEndPoint
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Appends a named chart area and grows both unit arrays with ReDim Preserve, so their indices
    ''' stay equal to the area indices. The first unit comes from the field. The second holds the
    ''' placeholder "Units", meaning no secondary unit has been claimed yet. The 3D settings are
    ''' copied from the track bars when the 3D option is checked.
    ''' </summary>
    Private Function createChartArea(chartAreaName As String, firstFieldInChart As String) As Integer
        Dim returnValue As Integer
        pChart.ChartAreas.Add(chartAreaName)
        returnValue = pChart.ChartAreas.Count - 1
        ReDim Preserve firstUnitsInChartArea(returnValue)
        ReDim Preserve secondUnitsInChartArea(returnValue)
        firstUnitsInChartArea(returnValue) = getUnits(firstFieldInChart)
        secondUnitsInChartArea(returnValue) = "Units"
        If chart3DToolStripMenuItem.Checked Then
            pChart.ChartAreas(returnValue).Area3DStyle.Enable3D = True
            pChart.ChartAreas(returnValue).Area3DStyle.Perspective = perspectiveTrB.Value
            pChart.ChartAreas(returnValue).Area3DStyle.Inclination = inclinationTrB.Value
            pChart.ChartAreas(returnValue).Area3DStyle.Rotation = rotationTrB.Value
        Else
            pChart.ChartAreas(returnValue).Area3DStyle.Enable3D = False
        End If

        ' Assigning to the function name returns the index of the area just added, the same value
        ' as returnValue.
        createChartArea = pChart.ChartAreas.Count - 1
    End Function
    ''' <summary>
    ''' Returns a two-element array: the series index in pChart.Series and the chart area index. The
    ''' series name drops the class segment unless several classes are selected. For example,
    ''' "[N1][C1]Temp" splits on "]" into "[N1", "[C1" and "Temp", giving "[N1]Temp". A
    ''' special-class suffix and extensionName are then appended.
    ''' </summary>
    Private Function getSeriesID(fieldName As String, chartAID As Integer, Optional extensionName As String = "") As Integer()
        Dim cSName As String = ""
        Dim seriesID As Integer
        Dim dummyIndex As Integer
        Dim chartAreaID As Integer = 0

        If classesListBox.SelectedItems.Count > 1 Then
            cSName = fieldName
        Else
            cSName = fieldName.Split("]")(0) & "]" & fieldName.Split("]")(2)
        End If
        If class_handlers.getSpecialClassSeriesName(fieldName) <> "" Then
            cSName = cSName & " " & class_handlers.getSpecialClassSeriesName(fieldName)
        End If
        cSName = cSName & extensionName
        'Update December 2020 - setup series data
        If Not seriesList.ContainsKey(cSName) Then
            Dim uName As String
            Dim found = False
            Dim index = 0
            Dim unitNameForSeries As String
            Dim newSeries = New DataVisualization.Charting.Series
            ' Takes the first bracketed segment without its "[", so "[N1][C1]Temp" gives "N1" as
            ' the node area name.
            uName = fieldName.Split("]")(0).Substring(1)
            If separateNodesToolStripMenuItem.Checked Then
                ' An area still named "General" is the chart's first use. It is renamed rather
                ' than a new area being added, and the unit arrays are reset to that single area,
                ' leaving chartAreaID at 0.
                If pChart.ChartAreas(0).Name = "General" Then
                    pChart.ChartAreas(0).Name = "chart_" & uName
                    ReDim firstUnitsInChartArea(0)
                    ReDim secondUnitsInChartArea(0)
                    firstUnitsInChartArea(0) = getUnits(fieldName)
                    secondUnitsInChartArea(0) = "Units"
                Else
                    ' Counts areas until the node's area is found. When it is not found, a new
                    ' area is created instead of using the count.
                    For Each tChart In pChart.ChartAreas
                        If tChart.Name = "chart_" & uName Then
                            found = True
                            Exit For
                        End If
                        index += 1
                    Next
                    If Not found Then
                        chartAreaID = createChartArea("chart_" & uName, fieldName)
                    Else
                        chartAreaID = index
                        If getUnits(fieldName) <> firstUnitsInChartArea(index) And secondUnitsInChartArea(index) = "" Then
                            secondUnitsInChartArea(index) = getUnits(fieldName)
                        End If
                    End If
                End If
                newSeries.ChartArea = "chart_" & uName
            ElseIf separateDaysToolStripMenuItem.Checked Then
                If pChart.ChartAreas(0).Name = "General" Then
                    ' In separate-days mode the area name is extensionName without its first two
                    ' characters, so the extension must be at least two characters long.
                    pChart.ChartAreas(0).Name = "chart_" & extensionName.Substring(2)
                    ReDim firstUnitsInChartArea(0)
                    ReDim secondUnitsInChartArea(0)
                    firstUnitsInChartArea(0) = getUnits(fieldName)
                    secondUnitsInChartArea(0) = "Units"
                Else
                    For Each tChart In pChart.ChartAreas
                        If tChart.Name = "chart_" & extensionName.Substring(2) Then
                            found = True
                            Exit For
                        End If
                        index += 1
                    Next
                    If Not found Then
                        chartAreaID = createChartArea("chart_" & extensionName.Substring(2), fieldName)
                    Else
                        chartAreaID = index
                        If getUnits(fieldName) <> firstUnitsInChartArea(index) And secondUnitsInChartArea(index) = "" Then
                            secondUnitsInChartArea(index) = getUnits(fieldName)
                        End If
                    End If
                End If
                newSeries.ChartArea = "chart_" & extensionName.Substring(2)
            Else
                ' With neither separate option checked, the chartAID argument picks the area. An
                ' index past the last area creates "chart_<chartAID>".
                unitNameForSeries = getUnits(fieldName)
                If pChart.ChartAreas(0).Name = "General" Then
                    pChart.ChartAreas(0).Name = "chart_0"
                    ReDim firstUnitsInChartArea(0)
                    ReDim secondUnitsInChartArea(0)
                    firstUnitsInChartArea(0) = unitNameForSeries
                    secondUnitsInChartArea(0) = "Units"
                    newSeries.YAxisType = DataVisualization.Charting.AxisType.Primary
                Else
                    If chartAID > (pChart.ChartAreas.Count - 1) Then
                        chartAreaID = createChartArea("chart_" & chartAID, fieldName)
                    Else
                        chartAreaID = chartAID
                        ' The first unit that differs from the area's primary unit claims the
                        ' secondary axis while the placeholder "Units" is still there. Later
                        ' series in that unit also go secondary, and everything else stays
                        ' primary. For example, with primary kW, a °C field takes the secondary
                        ' axis, and a later kW field stays primary.
                        If unitNameForSeries <> firstUnitsInChartArea(chartAID) And secondUnitsInChartArea(chartAID) = "Units" Then
                            secondUnitsInChartArea(chartAID) = unitNameForSeries
                            newSeries.YAxisType = DataVisualization.Charting.AxisType.Secondary
                        ElseIf unitNameForSeries = secondUnitsInChartArea(chartAID) And unitNameForSeries <> firstUnitsInChartArea(chartAID) Then
                            newSeries.YAxisType = DataVisualization.Charting.AxisType.Secondary
                        Else
                            newSeries.YAxisType = DataVisualization.Charting.AxisType.Primary
                        End If
                    End If
                End If
                newSeries.ChartArea = pChart.ChartAreas(chartAID).Name
            End If

            With newSeries
                .Name = cSName
                .ChartType = chartTypeHash(chartTypeCB.SelectedItem)
                .BorderWidth = 2
                .XValueType = DataVisualization.Charting.ChartValueType.DateTime
                .XAxisType = DataVisualization.Charting.AxisType.Primary
                ' In line chart types the highlighted series is drawn twice as thick.
                If chartTypeCB.SelectedItem.ToString.ToLower.Contains("line") And cSName = lastSeriesHighlighted Then
                    .BorderWidth = 4
                End If
                If preferredColourPalette = "Custom" And customChartColours.Count > 0 Then
                    Dim selectedChartColour As Integer
                    ' Custom colours cycle by the number of existing series. For example, 4 series
                    ' and 3 colours pick colour index 1.
                    selectedChartColour = pChart.Series.Count Mod customChartColours.Count
                    .BorderColor = customChartColours(selectedChartColour)
                    .Color = customChartColours(selectedChartColour)
                End If
            End With
            pChart.Series.Add(newSeries)
            dummyIndex = pChart.Series.Count - 1
            ' The value arrays are grown to the new series index, and seriesList maps the name to
            ' that index. These indices assume series are only ever appended to pChart.Series.
            ReDim Preserve maxSeriesValue(dummyIndex)
            ReDim Preserve aveSeriesValue(dummyIndex)
            seriesList.Add(newSeries.Name, dummyIndex)
            ' In overlay-days or separate-days mode the legend adds the trimmed text after the
            ' first "-" in the series name, so that name must contain a "-".
            If overlayDaysRB.Checked Or separateDaysToolStripMenuItem.Checked Then legendMaster.Add(newSeries.Name, fieldName & " " & cSName.Split("-")(1).Trim) Else legendMaster.Add(newSeries.Name, fieldName)
            maxSeriesValue(dummyIndex) = 0
            aveSeriesValue(dummyIndex) = 0
        Else
            ' An existing series is reused, and its area index is found by matching area names. If
            ' no area matches, the returned area index stays 0.
            dummyIndex = seriesList(cSName)
            For chartAID = 0 To pChart.ChartAreas.Count - 1
                If pChart.ChartAreas(chartAID).Name = pChart.Series(dummyIndex).ChartArea Then
                    chartAreaID = chartAID
                    Exit For
                End If
            Next
        End If
        Dim returnValues(1) As Integer
        returnValues(0) = dummyIndex
        returnValues(1) = chartAreaID
        Return returnValues
    End Function

End Class
