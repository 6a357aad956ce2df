<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T4_Chart
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pChart As DataVisualization.Charting.Chart
    Friend WithEvents bottomControlsPanel As Panel
    Friend WithEvents fieldsListBox As System.Windows.Forms.ListBox
    Friend WithEvents availableFieldItemsListBox As System.Windows.Forms.ListBox
    Friend WithEvents classesListBox As System.Windows.Forms.ListBox
    Friend WithEvents classesLab As System.Windows.Forms.Label
    Friend WithEvents fieldBoxLabel As System.Windows.Forms.Label
    Friend WithEvents t4ChartMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents fileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readCSVFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents exitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents zoomTimeLabel As System.Windows.Forms.Label
    Friend WithEvents chartTypeLab As System.Windows.Forms.Label
    Friend WithEvents chartTypeCB As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents nodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents shadowMemberListBox As System.Windows.Forms.ListBox
    Friend WithEvents shadowSetListBox As System.Windows.Forms.ListBox
    Friend WithEvents shadowSetFieldsListBox As System.Windows.Forms.ListBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents multiTimeFramesButton As System.Windows.Forms.Button
    Friend WithEvents timeControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents preferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents shadowMemberLabel As System.Windows.Forms.Label
    Friend WithEvents availableFieldBoxLabel As System.Windows.Forms.Label
    Friend WithEvents zoomEndTime As System.Windows.Forms.Label
    Friend WithEvents zoomStartTime As System.Windows.Forms.Label
    Friend WithEvents averageLineChkB As System.Windows.Forms.CheckBox
    Friend WithEvents printToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents saveChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents saveImageDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents versionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents granularityToolStripMenuItemList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents defineShadowSetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rollingAverageSampleSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents resetTimesButton As System.Windows.Forms.Button
    Friend WithEvents multiTimesPanel As System.Windows.Forms.Panel
    Friend WithEvents hideMultiButton As System.Windows.Forms.Button
    Friend WithEvents addMultiFrameButton As System.Windows.Forms.Button
    Friend WithEvents yaxisControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents yAxisLockChkB As System.Windows.Forms.CheckBox
    Friend WithEvents yAxisRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents minimumTimeRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents yAxisResetButton As System.Windows.Forms.Button
    Friend WithEvents yAxisPanelLab As System.Windows.Forms.Label
    Friend WithEvents samplesStartTime As System.Windows.Forms.Label
    Friend WithEvents samplesEndTime As System.Windows.Forms.Label
    Friend WithEvents availTimeLab As System.Windows.Forms.Label
    Friend WithEvents timeListDGV As System.Windows.Forms.DataGridView
    Friend WithEvents acceptTimesButton As System.Windows.Forms.Button
    Friend WithEvents daysControlPanel As System.Windows.Forms.Panel
    Friend WithEvents singleDayRB As System.Windows.Forms.RadioButton
    Friend WithEvents allDaysRB As System.Windows.Forms.RadioButton
    Friend WithEvents overlayDaysRB As System.Windows.Forms.RadioButton
    Friend WithEvents nextDayLab As System.Windows.Forms.Label
    Friend WithEvents prevDayLab As System.Windows.Forms.Label
    Friend WithEvents resetTimes2Button As System.Windows.Forms.Button
    Friend WithEvents shadowBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents parallelProcessingProgressLab As System.Windows.Forms.Label
    Friend WithEvents granularityLab As System.Windows.Forms.Label
    Friend WithEvents saveProcessedDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSVFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents T4BinaryFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents loadingSavingLab As System.Windows.Forms.Label
    Friend WithEvents binarySaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents binaryReadFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ShowDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents loadOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents processShadowSetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smoothSampleIntervalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saveOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents binaryFileCompressionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents defaultImageFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chart3DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chart3DControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents rotationTrB As System.Windows.Forms.TrackBar
    Friend WithEvents inclinationTrB As System.Windows.Forms.TrackBar
    Friend WithEvents perspectiveTrB As System.Windows.Forms.TrackBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents separateNodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents availableFieldItemsListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents fieldsListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents shadowSetFieldsListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents shadowMemberListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents shadowSetListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents selectorPanel2 As System.Windows.Forms.Panel
    Friend WithEvents selectorPanel1 As System.Windows.Forms.Panel
    Friend WithEvents fieldBoxLabel2 As System.Windows.Forms.Label
    Friend WithEvents availableFieldBoxLabel2 As System.Windows.Forms.Label
    Friend WithEvents shadowMemberLabel2 As System.Windows.Forms.Label
    Friend WithEvents separateDaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents allNodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rememberSelectionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents movementLabel As System.Windows.Forms.Label
    Friend WithEvents coloursAndUnitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chartTitle As System.Windows.Forms.Label
    Friend WithEvents timeFramesTitleLab As System.Windows.Forms.Label
    Friend WithEvents chart3DControlsTitle As System.Windows.Forms.Label
    Friend WithEvents granularityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents granularity3DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents parallelProcessingTimer As System.Windows.Forms.Timer
    Friend WithEvents RecipesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents recallRecipeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents saveRecipeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chartContextMenuStrip As ContextMenuStrip
    Friend WithEvents chartCMSprintToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chartCSMsaveImageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepNodesFloatAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepNodesLockAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepDaysLockAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepDaysFloatAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents crossChartYAxisLockChkB As CheckBox
    Friend WithEvents sidePanelSplitContainer As SplitContainer
    Friend WithEvents shadowSetsLabel2 As Label
    Friend WithEvents shadowSetsLabel As Label
    Friend WithEvents ignoreDateChkB As CheckBox
    Friend WithEvents parallelProcessingProgressBar As ProgressBar
    Friend WithEvents systemMaxChkB As CheckBox
    Friend WithEvents binaryBackgroundBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents legendPanel As Panel
    Friend WithEvents legendDataGridView As DataGridView
    Friend WithEvents legendTitle As Label
    Friend WithEvents closeLegendButton As Button
    Friend WithEvents coloursq As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents SeriesName As DataGridViewTextBoxColumn
    Friend WithEvents numberOfItemsLab As Label
    Friend WithEvents shadowSetsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents componentDisksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActiveShadowSetListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents numberOfItemsSelectedLab As Label
    Friend WithEvents configDataToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents dataSourceLabel As Label
    Friend WithEvents stTime As DataGridViewTextBoxColumn
    Friend WithEvents enTime As DataGridViewTextBoxColumn
    Friend WithEvents stAnnotation As DataGridViewTextBoxColumn
    Friend WithEvents enAnnotation As DataGridViewTextBoxColumn
    Friend WithEvents updatedStartX As DataGridViewTextBoxColumn
    Friend WithEvents updatedEndX As DataGridViewTextBoxColumn
    Friend WithEvents ListOfDaysCharted As DataGridViewTextBoxColumn
    Friend WithEvents chartItemsLimitsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents maxNumberOfItemsToChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents maxPreselectedDevicesItemsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents legendToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents legendRightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents legendBottomToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents legendFloatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents legendNoneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents hideEmptyLegendsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents alwaysShowFieldInLegendToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents showSeriesMaxAndAveInLegendToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents showSeriesColourAsTextColourToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents includeLegendInPrintoutAndImageSaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents showUnitsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents chartPlotStatusPanel As Panel
    Friend WithEvents DebugToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents quitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents binaryProcessingTimer As System.Windows.Forms.Timer
    Friend WithEvents clearMultiButton As Button
    Friend WithEvents dbg6tb As TextBox
    Friend WithEvents dbg5tb As TextBox
    Friend WithEvents dbg1tb As TextBox
    Friend WithEvents dbg4tb As TextBox
    Friend WithEvents dbg3tb As TextBox
    Friend WithEvents dbg2tb As TextBox
    Friend WithEvents ListOfFilesProcessedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RawDataTablesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShadowSetMemberMountDetailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents nodesListBox As ListBox
    Friend WithEvents SelectedNodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents timeInfoLabel As Label
    Friend WithEvents mainContextStripSep As ToolStripSeparator
    Friend WithEvents resetZoomToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mtControlsPanel As Panel
    Friend WithEvents parallelProgressBar2 As ProgressBar
    Friend WithEvents ShadowProcessingPerformanceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents shadowReportPanel As Panel
    Friend WithEvents numShadsProcessedLab As Label
    Friend WithEvents shadElapsedTimeLab As Label
    Friend WithEvents shadEndTimeLab As Label
    Friend WithEvents shadStartTimeLab As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents shadowReportCloseButton As Button
    Friend WithEvents numShadsToProcessLab As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents zoomControlPanel As Panel
    Friend WithEvents zoomOutLab As Label
    Friend WithEvents zoomControlSplitContainer As SplitContainer
    Friend WithEvents zoomControlSplitContainerRight As SplitContainer
    Friend WithEvents zoomPanel As Panel
    Friend WithEvents yAxisScalingStartMenuItem As ToolStripMenuItem
    Friend WithEvents yAxisLabelCountMenuItem As ToolStripMenuItem
    Friend WithEvents limitationsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents setDebugLevelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents viewAndManageLogfilesToolStripMenuItem As ToolStripMenuItem

    Private thisDay As common_data.dayDescription
    Private nextday As common_data.dayDescription
    Private chartStartTime As DateTime
    Private chartEndTime As DateTime
    Private chartLock As Boolean
    Private maxSeriesPoints As Integer
    Private maxMaxSeriesValue As Double
    Private maxSeriesValue() As Double
    Private aveSeriesValue() As Double
    Private maxAveChartSeriesValue() As Double
    Private minChartSeriesValue() As Double
    Private newYAxisMin As Double
    Private newYAxisMax As Double
    Private newY2AxisMin As Double
    Private newY2AxisMax As Double
    Private origYAxisMin As Double
    Private origY2AxisMin As Double
    Private origYAxisMax As Double
    Private origY2AxisMax As Double
    Private dgvLock As Boolean
    Private mouseLocation As Point
    Private selectedDayIndexForIgnoreDays As Integer
    Private calculatedmaximumSeriesToPlot As Integer
    Private calculatedmaximumSelectedFields As Integer
    Private calculatedMaximumPreselectedFields As Integer
    Private chartMouseDownPosition As Double
    Private currentAbsoluteMousePosition As Point
    Private firstUnitsInChartArea() As String
    Private secondUnitsInChartArea() As String
    Private systemMaxMemory As Boolean
End Class
