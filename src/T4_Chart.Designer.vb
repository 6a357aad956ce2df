Partial Class T4_Chart
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.bottomControlsPanel = New System.Windows.Forms.Panel()
        Me.zoomPanel = New System.Windows.Forms.Panel()
        Me.zoomTimeLabel = New System.Windows.Forms.Label()
        Me.zoomControlPanel = New System.Windows.Forms.Panel()
        Me.zoomControlSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.zoomStartTime = New System.Windows.Forms.Label()
        Me.zoomControlSplitContainerRight = New System.Windows.Forms.SplitContainer()
        Me.zoomEndTime = New System.Windows.Forms.Label()
        Me.chartPlotStatusPanel = New System.Windows.Forms.Panel()
        Me.numberOfItemsSelectedLab = New System.Windows.Forms.Label()
        Me.numberOfItemsLab = New System.Windows.Forms.Label()
        Me.daysControlPanel = New System.Windows.Forms.Panel()
        Me.nextDayLab = New System.Windows.Forms.Label()
        Me.prevDayLab = New System.Windows.Forms.Label()
        Me.singleDayRB = New System.Windows.Forms.RadioButton()
        Me.allDaysRB = New System.Windows.Forms.RadioButton()
        Me.overlayDaysRB = New System.Windows.Forms.RadioButton()
        Me.timeControlsPanel = New System.Windows.Forms.Panel()
        Me.availTimeLab = New System.Windows.Forms.Label()
        Me.samplesStartTime = New System.Windows.Forms.Label()
        Me.resetTimesButton = New System.Windows.Forms.Button()
        Me.samplesEndTime = New System.Windows.Forms.Label()
        Me.multiTimeFramesButton = New System.Windows.Forms.Button()
        Me.chartTypeLab = New System.Windows.Forms.Label()
        Me.chartTypeCB = New System.Windows.Forms.ComboBox()
        Me.averageLineChkB = New System.Windows.Forms.CheckBox()
        Me.selectorPanel2 = New System.Windows.Forms.Panel()
        Me.shadowSetsLabel2 = New System.Windows.Forms.Label()
        Me.availableFieldBoxLabel2 = New System.Windows.Forms.Label()
        Me.shadowMemberLabel2 = New System.Windows.Forms.Label()
        Me.availableFieldItemsListBox2 = New System.Windows.Forms.ListBox()
        Me.shadowSetListBox2 = New System.Windows.Forms.ListBox()
        Me.fieldsListBox2 = New System.Windows.Forms.ListBox()
        Me.shadowMemberListBox2 = New System.Windows.Forms.ListBox()
        Me.shadowSetFieldsListBox2 = New System.Windows.Forms.ListBox()
        Me.selectorPanel1 = New System.Windows.Forms.Panel()
        Me.shadowSetsLabel = New System.Windows.Forms.Label()
        Me.shadowSetListBox = New System.Windows.Forms.ListBox()
        Me.shadowMemberLabel = New System.Windows.Forms.Label()
        Me.availableFieldBoxLabel = New System.Windows.Forms.Label()
        Me.shadowMemberListBox = New System.Windows.Forms.ListBox()
        Me.shadowSetFieldsListBox = New System.Windows.Forms.ListBox()
        Me.availableFieldItemsListBox = New System.Windows.Forms.ListBox()
        Me.fieldsListBox = New System.Windows.Forms.ListBox()
        Me.classesListBox = New System.Windows.Forms.ListBox()
        Me.classesLab = New System.Windows.Forms.Label()
        Me.fieldBoxLabel = New System.Windows.Forms.Label()
        Me.t4ChartMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.fileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.readCSVFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSVFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.T4BinaryFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.saveProcessedDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.printToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.saveChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.exitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.quitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.preferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.loadOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.processShadowSetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.smoothSampleIntervalsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.saveOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.binaryFileCompressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.defaultImageFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.defineShadowSetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.rememberSelectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.coloursAndUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.granularityToolStripMenuItemList = New System.Windows.Forms.ToolStripMenuItem()
        Me.granularityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.granularity3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.rollingAverageSampleSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chartItemsLimitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.maxNumberOfItemsToChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.maxPreselectedDevicesItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.legendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.legendRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.legendBottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.legendFloatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.legendNoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.hideEmptyLegendsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.alwaysShowFieldInLegendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.showSeriesMaxAndAveInLegendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.showSeriesColourAsTextColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.yAxisRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.showUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.yAxisScalingStartMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.yAxisLabelCountMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.minimumTimeRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chart3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.separateNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepNodesLockAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepNodesFloatAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.separateDaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepDaysLockAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepDaysFloatAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecipesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.recallRecipeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.saveRecipeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.nodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.allNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.shadowSetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.componentDisksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveShadowSetListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShadowSetMemberMountDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListOfFilesProcessedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RawDataTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.configDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.versionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.limitationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.setDebugLevelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.viewAndManageLogfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShadowProcessingPerformanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.sidePanelSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.fieldBoxLabel2 = New System.Windows.Forms.Label()
        Me.parallelProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.timeInfoLabel = New System.Windows.Forms.Label()
        Me.dbg6tb = New System.Windows.Forms.TextBox()
        Me.parallelProcessingProgressBar = New System.Windows.Forms.ProgressBar()
        Me.dbg5tb = New System.Windows.Forms.TextBox()
        Me.chartTitle = New System.Windows.Forms.Label()
        Me.dbg1tb = New System.Windows.Forms.TextBox()
        Me.dbg4tb = New System.Windows.Forms.TextBox()
        Me.loadingSavingLab = New System.Windows.Forms.Label()
        Me.dbg3tb = New System.Windows.Forms.TextBox()
        Me.movementLabel = New System.Windows.Forms.Label()
        Me.dbg2tb = New System.Windows.Forms.TextBox()
        Me.parallelProcessingProgressLab = New System.Windows.Forms.Label()
        Me.granularityLab = New System.Windows.Forms.Label()
        Me.nodesListBox = New System.Windows.Forms.ListBox()
        Me.yaxisControlsPanel = New System.Windows.Forms.Panel()
        Me.systemMaxChkB = New System.Windows.Forms.CheckBox()
        Me.crossChartYAxisLockChkB = New System.Windows.Forms.CheckBox()
        Me.yAxisResetButton = New System.Windows.Forms.Button()
        Me.yAxisPanelLab = New System.Windows.Forms.Label()
        Me.yAxisLockChkB = New System.Windows.Forms.CheckBox()
        Me.multiTimesPanel = New System.Windows.Forms.Panel()
        Me.mtControlsPanel = New System.Windows.Forms.Panel()
        Me.acceptTimesButton = New System.Windows.Forms.Button()
        Me.clearMultiButton = New System.Windows.Forms.Button()
        Me.addMultiFrameButton = New System.Windows.Forms.Button()
        Me.hideMultiButton = New System.Windows.Forms.Button()
        Me.resetTimes2Button = New System.Windows.Forms.Button()
        Me.ignoreDateChkB = New System.Windows.Forms.CheckBox()
        Me.timeFramesTitleLab = New System.Windows.Forms.Label()
        Me.timeListDGV = New System.Windows.Forms.DataGridView()
        Me.stTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.enTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stAnnotation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.enAnnotation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.updatedStartX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.updatedEndX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListOfDaysCharted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.saveImageDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.shadowBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.binarySaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.binaryReadFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.chart3DControlsPanel = New System.Windows.Forms.Panel()
        Me.chart3DControlsTitle = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rotationTrB = New System.Windows.Forms.TrackBar()
        Me.inclinationTrB = New System.Windows.Forms.TrackBar()
        Me.perspectiveTrB = New System.Windows.Forms.TrackBar()
        Me.parallelProcessingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.chartContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.chartCMSprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chartCSMsaveImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainContextStripSep = New System.Windows.Forms.ToolStripSeparator()
        Me.resetZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.binaryBackgroundBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.legendPanel = New System.Windows.Forms.Panel()
        Me.closeLegendButton = New System.Windows.Forms.Button()
        Me.legendTitle = New System.Windows.Forms.Label()
        Me.legendDataGridView = New System.Windows.Forms.DataGridView()
        Me.coloursq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SeriesName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataSourceLabel = New System.Windows.Forms.Label()
        Me.binaryProcessingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.shadowReportPanel = New System.Windows.Forms.Panel()
        Me.numShadsToProcessLab = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.shadowReportCloseButton = New System.Windows.Forms.Button()
        Me.numShadsProcessedLab = New System.Windows.Forms.Label()
        Me.shadElapsedTimeLab = New System.Windows.Forms.Label()
        Me.shadEndTimeLab = New System.Windows.Forms.Label()
        Me.shadStartTimeLab = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.zoomOutLab = New System.Windows.Forms.Label()
        CType(Me.pChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bottomControlsPanel.SuspendLayout()
        Me.zoomPanel.SuspendLayout()
        Me.zoomControlPanel.SuspendLayout()
        CType(Me.zoomControlSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.zoomControlSplitContainer.Panel1.SuspendLayout()
        Me.zoomControlSplitContainer.Panel2.SuspendLayout()
        Me.zoomControlSplitContainer.SuspendLayout()
        CType(Me.zoomControlSplitContainerRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.zoomControlSplitContainerRight.Panel2.SuspendLayout()
        Me.zoomControlSplitContainerRight.SuspendLayout()
        Me.daysControlPanel.SuspendLayout()
        Me.timeControlsPanel.SuspendLayout()
        Me.selectorPanel2.SuspendLayout()
        Me.selectorPanel1.SuspendLayout()
        Me.t4ChartMenuStrip.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.sidePanelSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sidePanelSplitContainer.Panel1.SuspendLayout()
        Me.sidePanelSplitContainer.Panel2.SuspendLayout()
        Me.sidePanelSplitContainer.SuspendLayout()
        Me.yaxisControlsPanel.SuspendLayout()
        Me.multiTimesPanel.SuspendLayout()
        Me.mtControlsPanel.SuspendLayout()
        CType(Me.timeListDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.chart3DControlsPanel.SuspendLayout()
        CType(Me.rotationTrB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.inclinationTrB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.perspectiveTrB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.chartContextMenuStrip.SuspendLayout()
        Me.legendPanel.SuspendLayout()
        CType(Me.legendDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.shadowReportPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pChart
        '
        ChartArea1.Name = "ChartArea1"
        Me.pChart.ChartAreas.Add(ChartArea1)
        Legend1.LegendStyle = System.Windows.Forms.DataVisualization.Charting.LegendStyle.Column
        Legend1.Name = "Legend1"
        Me.pChart.Legends.Add(Legend1)
        Me.pChart.Location = New System.Drawing.Point(0, 0)
        Me.pChart.Name = "pChart"
        Series1.ChartArea = "ChartArea1"
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.pChart.Series.Add(Series1)
        Me.pChart.Size = New System.Drawing.Size(1924, 1063)
        Me.pChart.TabIndex = 13
        Me.pChart.Text = "Chart1"
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Title1.Name = "pChart1Title"
        Title1.Text = "No Data"
        Me.pChart.Titles.Add(Title1)
        '
        'bottomControlsPanel
        '
        Me.bottomControlsPanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.bottomControlsPanel.Controls.Add(Me.zoomPanel)
        Me.bottomControlsPanel.Controls.Add(Me.chartPlotStatusPanel)
        Me.bottomControlsPanel.Controls.Add(Me.numberOfItemsSelectedLab)
        Me.bottomControlsPanel.Controls.Add(Me.numberOfItemsLab)
        Me.bottomControlsPanel.Controls.Add(Me.daysControlPanel)
        Me.bottomControlsPanel.Controls.Add(Me.timeControlsPanel)
        Me.bottomControlsPanel.Controls.Add(Me.chartTypeLab)
        Me.bottomControlsPanel.Controls.Add(Me.chartTypeCB)
        Me.bottomControlsPanel.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.bottomControlsPanel.Location = New System.Drawing.Point(5, 1103)
        Me.bottomControlsPanel.Name = "bottomControlsPanel"
        Me.bottomControlsPanel.Size = New System.Drawing.Size(2428, 78)
        Me.bottomControlsPanel.TabIndex = 14
        '
        'zoomPanel
        '
        Me.zoomPanel.BackColor = System.Drawing.Color.Red
        Me.zoomPanel.Controls.Add(Me.zoomTimeLabel)
        Me.zoomPanel.Controls.Add(Me.zoomControlPanel)
        Me.zoomPanel.Location = New System.Drawing.Point(680, 0)
        Me.zoomPanel.Name = "zoomPanel"
        Me.zoomPanel.Size = New System.Drawing.Size(1042, 78)
        Me.zoomPanel.TabIndex = 50
        Me.zoomPanel.Visible = False
        '
        'zoomTimeLabel
        '
        Me.zoomTimeLabel.AutoSize = True
        Me.zoomTimeLabel.BackColor = System.Drawing.Color.White
        Me.zoomTimeLabel.ForeColor = System.Drawing.Color.Black
        Me.zoomTimeLabel.Location = New System.Drawing.Point(811, 15)
        Me.zoomTimeLabel.Name = "zoomTimeLabel"
        Me.zoomTimeLabel.Size = New System.Drawing.Size(99, 20)
        Me.zoomTimeLabel.TabIndex = 19
        Me.zoomTimeLabel.Text = "Zoom Adjust"
        '
        'zoomControlPanel
        '
        Me.zoomControlPanel.BackColor = System.Drawing.Color.Black
        Me.zoomControlPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.zoomControlPanel.Controls.Add(Me.zoomControlSplitContainer)
        Me.zoomControlPanel.ForeColor = System.Drawing.Color.Red
        Me.zoomControlPanel.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.zoomControlPanel.Location = New System.Drawing.Point(4, 4)
        Me.zoomControlPanel.Name = "zoomControlPanel"
        Me.zoomControlPanel.Size = New System.Drawing.Size(831, 70)
        Me.zoomControlPanel.TabIndex = 48
        '
        'zoomControlSplitContainer
        '
        Me.zoomControlSplitContainer.BackColor = System.Drawing.Color.White
        Me.zoomControlSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.zoomControlSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zoomControlSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.zoomControlSplitContainer.Name = "zoomControlSplitContainer"
        '
        'zoomControlSplitContainer.Panel1
        '
        Me.zoomControlSplitContainer.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.zoomControlSplitContainer.Panel1.Controls.Add(Me.zoomStartTime)
        '
        'zoomControlSplitContainer.Panel2
        '
        Me.zoomControlSplitContainer.Panel2.Controls.Add(Me.zoomControlSplitContainerRight)
        Me.zoomControlSplitContainer.Size = New System.Drawing.Size(829, 68)
        Me.zoomControlSplitContainer.SplitterDistance = 316
        Me.zoomControlSplitContainer.TabIndex = 0
        '
        'zoomStartTime
        '
        Me.zoomStartTime.AutoSize = True
        Me.zoomStartTime.BackColor = System.Drawing.Color.White
        Me.zoomStartTime.ForeColor = System.Drawing.Color.Black
        Me.zoomStartTime.Location = New System.Drawing.Point(138, 40)
        Me.zoomStartTime.Name = "zoomStartTime"
        Me.zoomStartTime.Size = New System.Drawing.Size(171, 20)
        Me.zoomStartTime.TabIndex = 30
        Me.zoomStartTime.Text = "21-SEP-2020 00:00:00"
        Me.zoomStartTime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'zoomControlSplitContainerRight
        '
        Me.zoomControlSplitContainerRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.zoomControlSplitContainerRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zoomControlSplitContainerRight.Location = New System.Drawing.Point(0, 0)
        Me.zoomControlSplitContainerRight.Name = "zoomControlSplitContainerRight"
        '
        'zoomControlSplitContainerRight.Panel1
        '
        Me.zoomControlSplitContainerRight.Panel1.BackColor = System.Drawing.Color.Coral
        '
        'zoomControlSplitContainerRight.Panel2
        '
        Me.zoomControlSplitContainerRight.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.zoomControlSplitContainerRight.Panel2.Controls.Add(Me.zoomEndTime)
        Me.zoomControlSplitContainerRight.Size = New System.Drawing.Size(509, 68)
        Me.zoomControlSplitContainerRight.SplitterDistance = 271
        Me.zoomControlSplitContainerRight.TabIndex = 0
        '
        'zoomEndTime
        '
        Me.zoomEndTime.AutoSize = True
        Me.zoomEndTime.BackColor = System.Drawing.Color.White
        Me.zoomEndTime.ForeColor = System.Drawing.Color.Black
        Me.zoomEndTime.Location = New System.Drawing.Point(4, 40)
        Me.zoomEndTime.Name = "zoomEndTime"
        Me.zoomEndTime.Size = New System.Drawing.Size(171, 20)
        Me.zoomEndTime.TabIndex = 31
        Me.zoomEndTime.Text = "21-SEP-2020 00:00:00"
        '
        'chartPlotStatusPanel
        '
        Me.chartPlotStatusPanel.Location = New System.Drawing.Point(10, 20)
        Me.chartPlotStatusPanel.Name = "chartPlotStatusPanel"
        Me.chartPlotStatusPanel.Size = New System.Drawing.Size(29, 31)
        Me.chartPlotStatusPanel.TabIndex = 41
        '
        'numberOfItemsSelectedLab
        '
        Me.numberOfItemsSelectedLab.AutoSize = True
        Me.numberOfItemsSelectedLab.ForeColor = System.Drawing.SystemColors.Window
        Me.numberOfItemsSelectedLab.Location = New System.Drawing.Point(391, 37)
        Me.numberOfItemsSelectedLab.Name = "numberOfItemsSelectedLab"
        Me.numberOfItemsSelectedLab.Size = New System.Drawing.Size(202, 20)
        Me.numberOfItemsSelectedLab.TabIndex = 40
        Me.numberOfItemsSelectedLab.Text = "Number of Items Selected: "
        '
        'numberOfItemsLab
        '
        Me.numberOfItemsLab.AutoSize = True
        Me.numberOfItemsLab.ForeColor = System.Drawing.SystemColors.Window
        Me.numberOfItemsLab.Location = New System.Drawing.Point(391, 9)
        Me.numberOfItemsLab.Name = "numberOfItemsLab"
        Me.numberOfItemsLab.Size = New System.Drawing.Size(202, 20)
        Me.numberOfItemsLab.TabIndex = 39
        Me.numberOfItemsLab.Text = "Number of Items Selected: "
        '
        'daysControlPanel
        '
        Me.daysControlPanel.Controls.Add(Me.nextDayLab)
        Me.daysControlPanel.Controls.Add(Me.prevDayLab)
        Me.daysControlPanel.Controls.Add(Me.singleDayRB)
        Me.daysControlPanel.Controls.Add(Me.allDaysRB)
        Me.daysControlPanel.Controls.Add(Me.overlayDaysRB)
        Me.daysControlPanel.Location = New System.Drawing.Point(712, 0)
        Me.daysControlPanel.Name = "daysControlPanel"
        Me.daysControlPanel.Size = New System.Drawing.Size(648, 49)
        Me.daysControlPanel.TabIndex = 33
        Me.daysControlPanel.Visible = False
        '
        'nextDayLab
        '
        Me.nextDayLab.AutoSize = True
        Me.nextDayLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nextDayLab.ForeColor = System.Drawing.Color.White
        Me.nextDayLab.Location = New System.Drawing.Point(78, 7)
        Me.nextDayLab.Name = "nextDayLab"
        Me.nextDayLab.Size = New System.Drawing.Size(57, 37)
        Me.nextDayLab.TabIndex = 4
        Me.nextDayLab.Text = ">>"
        Me.nextDayLab.Visible = False
        '
        'prevDayLab
        '
        Me.prevDayLab.AutoSize = True
        Me.prevDayLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prevDayLab.ForeColor = System.Drawing.Color.White
        Me.prevDayLab.Location = New System.Drawing.Point(15, 7)
        Me.prevDayLab.Name = "prevDayLab"
        Me.prevDayLab.Size = New System.Drawing.Size(57, 37)
        Me.prevDayLab.TabIndex = 3
        Me.prevDayLab.Text = "<<"
        Me.prevDayLab.Visible = False
        '
        'singleDayRB
        '
        Me.singleDayRB.AutoSize = True
        Me.singleDayRB.ForeColor = System.Drawing.Color.White
        Me.singleDayRB.Location = New System.Drawing.Point(155, 13)
        Me.singleDayRB.Name = "singleDayRB"
        Me.singleDayRB.Size = New System.Drawing.Size(110, 24)
        Me.singleDayRB.TabIndex = 2
        Me.singleDayRB.TabStop = True
        Me.singleDayRB.Text = "Single Day"
        Me.singleDayRB.UseVisualStyleBackColor = True
        '
        'allDaysRB
        '
        Me.allDaysRB.AutoSize = True
        Me.allDaysRB.Checked = True
        Me.allDaysRB.ForeColor = System.Drawing.Color.White
        Me.allDaysRB.Location = New System.Drawing.Point(300, 13)
        Me.allDaysRB.Name = "allDaysRB"
        Me.allDaysRB.Size = New System.Drawing.Size(91, 24)
        Me.allDaysRB.TabIndex = 1
        Me.allDaysRB.TabStop = True
        Me.allDaysRB.Text = "All Days"
        Me.allDaysRB.UseVisualStyleBackColor = True
        '
        'overlayDaysRB
        '
        Me.overlayDaysRB.AutoSize = True
        Me.overlayDaysRB.ForeColor = System.Drawing.Color.White
        Me.overlayDaysRB.Location = New System.Drawing.Point(426, 13)
        Me.overlayDaysRB.Name = "overlayDaysRB"
        Me.overlayDaysRB.Size = New System.Drawing.Size(126, 24)
        Me.overlayDaysRB.TabIndex = 0
        Me.overlayDaysRB.TabStop = True
        Me.overlayDaysRB.Text = "Overlay Days"
        Me.overlayDaysRB.UseVisualStyleBackColor = True
        '
        'timeControlsPanel
        '
        Me.timeControlsPanel.BackColor = System.Drawing.Color.Black
        Me.timeControlsPanel.Controls.Add(Me.availTimeLab)
        Me.timeControlsPanel.Controls.Add(Me.samplesStartTime)
        Me.timeControlsPanel.Controls.Add(Me.resetTimesButton)
        Me.timeControlsPanel.Controls.Add(Me.samplesEndTime)
        Me.timeControlsPanel.Controls.Add(Me.multiTimeFramesButton)
        Me.timeControlsPanel.Location = New System.Drawing.Point(1777, 0)
        Me.timeControlsPanel.Name = "timeControlsPanel"
        Me.timeControlsPanel.Size = New System.Drawing.Size(648, 78)
        Me.timeControlsPanel.TabIndex = 22
        '
        'availTimeLab
        '
        Me.availTimeLab.AutoSize = True
        Me.availTimeLab.ForeColor = System.Drawing.Color.White
        Me.availTimeLab.Location = New System.Drawing.Point(263, 10)
        Me.availTimeLab.Name = "availTimeLab"
        Me.availTimeLab.Size = New System.Drawing.Size(115, 20)
        Me.availTimeLab.TabIndex = 38
        Me.availTimeLab.Text = "Sample Range"
        '
        'samplesStartTime
        '
        Me.samplesStartTime.AutoSize = True
        Me.samplesStartTime.ForeColor = System.Drawing.Color.White
        Me.samplesStartTime.Location = New System.Drawing.Point(17, 10)
        Me.samplesStartTime.Name = "samplesStartTime"
        Me.samplesStartTime.Size = New System.Drawing.Size(171, 20)
        Me.samplesStartTime.TabIndex = 36
        Me.samplesStartTime.Text = "21-SEP-2020 00:00:00"
        '
        'resetTimesButton
        '
        Me.resetTimesButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.resetTimesButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.resetTimesButton.Location = New System.Drawing.Point(372, 40)
        Me.resetTimesButton.Name = "resetTimesButton"
        Me.resetTimesButton.Size = New System.Drawing.Size(260, 32)
        Me.resetTimesButton.TabIndex = 35
        Me.resetTimesButton.Text = "Reset All Zoom Settings"
        Me.resetTimesButton.UseVisualStyleBackColor = False
        '
        'samplesEndTime
        '
        Me.samplesEndTime.AutoSize = True
        Me.samplesEndTime.ForeColor = System.Drawing.Color.White
        Me.samplesEndTime.Location = New System.Drawing.Point(432, 10)
        Me.samplesEndTime.Name = "samplesEndTime"
        Me.samplesEndTime.Size = New System.Drawing.Size(171, 20)
        Me.samplesEndTime.TabIndex = 37
        Me.samplesEndTime.Text = "21-SEP-2020 00:00:00"
        '
        'multiTimeFramesButton
        '
        Me.multiTimeFramesButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.multiTimeFramesButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.multiTimeFramesButton.Location = New System.Drawing.Point(17, 38)
        Me.multiTimeFramesButton.Name = "multiTimeFramesButton"
        Me.multiTimeFramesButton.Size = New System.Drawing.Size(260, 32)
        Me.multiTimeFramesButton.TabIndex = 24
        Me.multiTimeFramesButton.Text = "Multiple Timeframes"
        Me.multiTimeFramesButton.UseVisualStyleBackColor = False
        '
        'chartTypeLab
        '
        Me.chartTypeLab.AutoSize = True
        Me.chartTypeLab.ForeColor = System.Drawing.Color.White
        Me.chartTypeLab.Location = New System.Drawing.Point(46, 24)
        Me.chartTypeLab.Name = "chartTypeLab"
        Me.chartTypeLab.Size = New System.Drawing.Size(86, 20)
        Me.chartTypeLab.TabIndex = 21
        Me.chartTypeLab.Text = "Chart Type"
        '
        'chartTypeCB
        '
        Me.chartTypeCB.FormattingEnabled = True
        Me.chartTypeCB.Location = New System.Drawing.Point(174, 20)
        Me.chartTypeCB.Name = "chartTypeCB"
        Me.chartTypeCB.Size = New System.Drawing.Size(199, 28)
        Me.chartTypeCB.TabIndex = 20
        '
        'averageLineChkB
        '
        Me.averageLineChkB.AutoSize = True
        Me.averageLineChkB.ForeColor = System.Drawing.Color.Black
        Me.averageLineChkB.Location = New System.Drawing.Point(2579, 1419)
        Me.averageLineChkB.Name = "averageLineChkB"
        Me.averageLineChkB.Size = New System.Drawing.Size(192, 24)
        Me.averageLineChkB.TabIndex = 32
        Me.averageLineChkB.Text = "Show Approx Average"
        Me.averageLineChkB.UseVisualStyleBackColor = True
        Me.averageLineChkB.Visible = False
        '
        'selectorPanel2
        '
        Me.selectorPanel2.Controls.Add(Me.shadowSetsLabel2)
        Me.selectorPanel2.Controls.Add(Me.availableFieldBoxLabel2)
        Me.selectorPanel2.Controls.Add(Me.shadowMemberLabel2)
        Me.selectorPanel2.Controls.Add(Me.availableFieldItemsListBox2)
        Me.selectorPanel2.Controls.Add(Me.shadowSetListBox2)
        Me.selectorPanel2.Controls.Add(Me.fieldsListBox2)
        Me.selectorPanel2.Controls.Add(Me.shadowMemberListBox2)
        Me.selectorPanel2.Controls.Add(Me.shadowSetFieldsListBox2)
        Me.selectorPanel2.Location = New System.Drawing.Point(146, 57)
        Me.selectorPanel2.Name = "selectorPanel2"
        Me.selectorPanel2.Size = New System.Drawing.Size(261, 894)
        Me.selectorPanel2.TabIndex = 37
        Me.selectorPanel2.Visible = False
        '
        'shadowSetsLabel2
        '
        Me.shadowSetsLabel2.AutoSize = True
        Me.shadowSetsLabel2.Location = New System.Drawing.Point(9, 303)
        Me.shadowSetsLabel2.Name = "shadowSetsLabel2"
        Me.shadowSetsLabel2.Size = New System.Drawing.Size(104, 20)
        Me.shadowSetsLabel2.TabIndex = 27
        Me.shadowSetsLabel2.Text = "Shadow Sets"
        Me.shadowSetsLabel2.Visible = False
        '
        'availableFieldBoxLabel2
        '
        Me.availableFieldBoxLabel2.AutoSize = True
        Me.availableFieldBoxLabel2.Location = New System.Drawing.Point(9, 541)
        Me.availableFieldBoxLabel2.Name = "availableFieldBoxLabel2"
        Me.availableFieldBoxLabel2.Size = New System.Drawing.Size(134, 20)
        Me.availableFieldBoxLabel2.TabIndex = 26
        Me.availableFieldBoxLabel2.Text = "Shadowing Fields"
        Me.availableFieldBoxLabel2.Visible = False
        '
        'shadowMemberLabel2
        '
        Me.shadowMemberLabel2.AutoSize = True
        Me.shadowMemberLabel2.Location = New System.Drawing.Point(3, 827)
        Me.shadowMemberLabel2.Name = "shadowMemberLabel2"
        Me.shadowMemberLabel2.Size = New System.Drawing.Size(166, 20)
        Me.shadowMemberLabel2.TabIndex = 25
        Me.shadowMemberLabel2.Text = "Shadow Set Members"
        Me.shadowMemberLabel2.Visible = False
        '
        'availableFieldItemsListBox2
        '
        Me.availableFieldItemsListBox2.FormattingEnabled = True
        Me.availableFieldItemsListBox2.ItemHeight = 20
        Me.availableFieldItemsListBox2.Location = New System.Drawing.Point(13, 690)
        Me.availableFieldItemsListBox2.Name = "availableFieldItemsListBox2"
        Me.availableFieldItemsListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.availableFieldItemsListBox2.Size = New System.Drawing.Size(185, 124)
        Me.availableFieldItemsListBox2.TabIndex = 21
        '
        'shadowSetListBox2
        '
        Me.shadowSetListBox2.FormattingEnabled = True
        Me.shadowSetListBox2.ItemHeight = 20
        Me.shadowSetListBox2.Location = New System.Drawing.Point(26, 29)
        Me.shadowSetListBox2.Name = "shadowSetListBox2"
        Me.shadowSetListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowSetListBox2.Size = New System.Drawing.Size(185, 104)
        Me.shadowSetListBox2.TabIndex = 22
        Me.shadowSetListBox2.Visible = False
        '
        'fieldsListBox2
        '
        Me.fieldsListBox2.FormattingEnabled = True
        Me.fieldsListBox2.ItemHeight = 20
        Me.fieldsListBox2.Location = New System.Drawing.Point(26, 177)
        Me.fieldsListBox2.Name = "fieldsListBox2"
        Me.fieldsListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.fieldsListBox2.Size = New System.Drawing.Size(172, 104)
        Me.fieldsListBox2.TabIndex = 20
        '
        'shadowMemberListBox2
        '
        Me.shadowMemberListBox2.FormattingEnabled = True
        Me.shadowMemberListBox2.ItemHeight = 20
        Me.shadowMemberListBox2.Location = New System.Drawing.Point(13, 340)
        Me.shadowMemberListBox2.Name = "shadowMemberListBox2"
        Me.shadowMemberListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowMemberListBox2.Size = New System.Drawing.Size(160, 184)
        Me.shadowMemberListBox2.TabIndex = 23
        '
        'shadowSetFieldsListBox2
        '
        Me.shadowSetFieldsListBox2.FormattingEnabled = True
        Me.shadowSetFieldsListBox2.ItemHeight = 20
        Me.shadowSetFieldsListBox2.Location = New System.Drawing.Point(13, 580)
        Me.shadowSetFieldsListBox2.Name = "shadowSetFieldsListBox2"
        Me.shadowSetFieldsListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowSetFieldsListBox2.Size = New System.Drawing.Size(326, 104)
        Me.shadowSetFieldsListBox2.TabIndex = 24
        '
        'selectorPanel1
        '
        Me.selectorPanel1.Controls.Add(Me.shadowSetsLabel)
        Me.selectorPanel1.Controls.Add(Me.shadowSetListBox)
        Me.selectorPanel1.Controls.Add(Me.shadowMemberLabel)
        Me.selectorPanel1.Controls.Add(Me.availableFieldBoxLabel)
        Me.selectorPanel1.Controls.Add(Me.shadowMemberListBox)
        Me.selectorPanel1.Controls.Add(Me.shadowSetFieldsListBox)
        Me.selectorPanel1.Controls.Add(Me.availableFieldItemsListBox)
        Me.selectorPanel1.Controls.Add(Me.fieldsListBox)
        Me.selectorPanel1.Location = New System.Drawing.Point(3, 76)
        Me.selectorPanel1.Name = "selectorPanel1"
        Me.selectorPanel1.Size = New System.Drawing.Size(261, 894)
        Me.selectorPanel1.TabIndex = 37
        '
        'shadowSetsLabel
        '
        Me.shadowSetsLabel.AutoSize = True
        Me.shadowSetsLabel.Location = New System.Drawing.Point(9, 284)
        Me.shadowSetsLabel.Name = "shadowSetsLabel"
        Me.shadowSetsLabel.Size = New System.Drawing.Size(104, 20)
        Me.shadowSetsLabel.TabIndex = 20
        Me.shadowSetsLabel.Text = "Shadow Sets"
        Me.shadowSetsLabel.Visible = False
        '
        'shadowSetListBox
        '
        Me.shadowSetListBox.FormattingEnabled = True
        Me.shadowSetListBox.ItemHeight = 20
        Me.shadowSetListBox.Location = New System.Drawing.Point(0, 47)
        Me.shadowSetListBox.Name = "shadowSetListBox"
        Me.shadowSetListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowSetListBox.Size = New System.Drawing.Size(185, 104)
        Me.shadowSetListBox.TabIndex = 4
        Me.shadowSetListBox.Visible = False
        '
        'shadowMemberLabel
        '
        Me.shadowMemberLabel.AutoSize = True
        Me.shadowMemberLabel.Location = New System.Drawing.Point(11, 815)
        Me.shadowMemberLabel.Name = "shadowMemberLabel"
        Me.shadowMemberLabel.Size = New System.Drawing.Size(166, 20)
        Me.shadowMemberLabel.TabIndex = 19
        Me.shadowMemberLabel.Text = "Shadow Set Members"
        Me.shadowMemberLabel.Visible = False
        '
        'availableFieldBoxLabel
        '
        Me.availableFieldBoxLabel.AutoSize = True
        Me.availableFieldBoxLabel.Location = New System.Drawing.Point(3, 486)
        Me.availableFieldBoxLabel.Name = "availableFieldBoxLabel"
        Me.availableFieldBoxLabel.Size = New System.Drawing.Size(134, 20)
        Me.availableFieldBoxLabel.TabIndex = 18
        Me.availableFieldBoxLabel.Text = "Shadowing Fields"
        Me.availableFieldBoxLabel.Visible = False
        '
        'shadowMemberListBox
        '
        Me.shadowMemberListBox.FormattingEnabled = True
        Me.shadowMemberListBox.ItemHeight = 20
        Me.shadowMemberListBox.Location = New System.Drawing.Point(0, 299)
        Me.shadowMemberListBox.Name = "shadowMemberListBox"
        Me.shadowMemberListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowMemberListBox.Size = New System.Drawing.Size(160, 184)
        Me.shadowMemberListBox.TabIndex = 5
        Me.shadowMemberListBox.Visible = False
        '
        'shadowSetFieldsListBox
        '
        Me.shadowSetFieldsListBox.FormattingEnabled = True
        Me.shadowSetFieldsListBox.ItemHeight = 20
        Me.shadowSetFieldsListBox.Location = New System.Drawing.Point(0, 530)
        Me.shadowSetFieldsListBox.Name = "shadowSetFieldsListBox"
        Me.shadowSetFieldsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.shadowSetFieldsListBox.Size = New System.Drawing.Size(326, 104)
        Me.shadowSetFieldsListBox.TabIndex = 6
        Me.shadowSetFieldsListBox.Visible = False
        '
        'availableFieldItemsListBox
        '
        Me.availableFieldItemsListBox.FormattingEnabled = True
        Me.availableFieldItemsListBox.ItemHeight = 20
        Me.availableFieldItemsListBox.Location = New System.Drawing.Point(0, 646)
        Me.availableFieldItemsListBox.Name = "availableFieldItemsListBox"
        Me.availableFieldItemsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.availableFieldItemsListBox.Size = New System.Drawing.Size(185, 124)
        Me.availableFieldItemsListBox.TabIndex = 1
        Me.availableFieldItemsListBox.Visible = False
        '
        'fieldsListBox
        '
        Me.fieldsListBox.FormattingEnabled = True
        Me.fieldsListBox.ItemHeight = 20
        Me.fieldsListBox.Location = New System.Drawing.Point(0, 157)
        Me.fieldsListBox.Name = "fieldsListBox"
        Me.fieldsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.fieldsListBox.Size = New System.Drawing.Size(172, 104)
        Me.fieldsListBox.TabIndex = 0
        '
        'classesListBox
        '
        Me.classesListBox.FormattingEnabled = True
        Me.classesListBox.ItemHeight = 20
        Me.classesListBox.Location = New System.Drawing.Point(0, 40)
        Me.classesListBox.Name = "classesListBox"
        Me.classesListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.classesListBox.Size = New System.Drawing.Size(170, 544)
        Me.classesListBox.TabIndex = 2
        '
        'classesLab
        '
        Me.classesLab.AutoSize = True
        Me.classesLab.Location = New System.Drawing.Point(12, 17)
        Me.classesLab.Name = "classesLab"
        Me.classesLab.Size = New System.Drawing.Size(65, 20)
        Me.classesLab.TabIndex = 16
        Me.classesLab.Text = "Classes"
        '
        'fieldBoxLabel
        '
        Me.fieldBoxLabel.AutoSize = True
        Me.fieldBoxLabel.Location = New System.Drawing.Point(14, 17)
        Me.fieldBoxLabel.Name = "fieldBoxLabel"
        Me.fieldBoxLabel.Size = New System.Drawing.Size(51, 20)
        Me.fieldBoxLabel.TabIndex = 17
        Me.fieldBoxLabel.Text = "Fields"
        '
        't4ChartMenuStrip
        '
        Me.t4ChartMenuStrip.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.t4ChartMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.t4ChartMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fileToolStripMenuItem, Me.preferencesToolStripMenuItem, Me.ChartToolStripMenuItem, Me.RecipesToolStripMenuItem, Me.nodesToolStripMenuItem, Me.shadowSetsToolStripMenuItem, Me.ShowDataToolStripMenuItem, Me.configDataToolStripMenuItem, Me.aboutToolStripMenuItem})
        Me.t4ChartMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.t4ChartMenuStrip.Name = "t4ChartMenuStrip"
        Me.t4ChartMenuStrip.Size = New System.Drawing.Size(2860, 33)
        Me.t4ChartMenuStrip.TabIndex = 18
        Me.t4ChartMenuStrip.Text = "MenuStrip1"
        '
        'fileToolStripMenuItem
        '
        Me.fileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.readCSVFilesToolStripMenuItem, Me.ToolStripSeparator3, Me.saveProcessedDataToolStripMenuItem, Me.printToolStripMenuItem, Me.saveChartToolStripMenuItem, Me.ToolStripSeparator4, Me.exitToolStripMenuItem, Me.quitToolStripMenuItem})
        Me.fileToolStripMenuItem.Name = "fileToolStripMenuItem"
        Me.fileToolStripMenuItem.Size = New System.Drawing.Size(54, 29)
        Me.fileToolStripMenuItem.Text = "File"
        '
        'readCSVFilesToolStripMenuItem
        '
        Me.readCSVFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSVFileToolStripMenuItem, Me.T4BinaryFileToolStripMenuItem})
        Me.readCSVFilesToolStripMenuItem.Name = "readCSVFilesToolStripMenuItem"
        Me.readCSVFilesToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.readCSVFilesToolStripMenuItem.Text = "Open "
        '
        'CSVFileToolStripMenuItem
        '
        Me.CSVFileToolStripMenuItem.Name = "CSVFileToolStripMenuItem"
        Me.CSVFileToolStripMenuItem.Size = New System.Drawing.Size(217, 34)
        Me.CSVFileToolStripMenuItem.Text = "CSV File"
        '
        'T4BinaryFileToolStripMenuItem
        '
        Me.T4BinaryFileToolStripMenuItem.Name = "T4BinaryFileToolStripMenuItem"
        Me.T4BinaryFileToolStripMenuItem.Size = New System.Drawing.Size(217, 34)
        Me.T4BinaryFileToolStripMenuItem.Text = "T4 Binary File"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(257, 6)
        '
        'saveProcessedDataToolStripMenuItem
        '
        Me.saveProcessedDataToolStripMenuItem.Name = "saveProcessedDataToolStripMenuItem"
        Me.saveProcessedDataToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.saveProcessedDataToolStripMenuItem.Text = "Save Binary"
        '
        'printToolStripMenuItem
        '
        Me.printToolStripMenuItem.Name = "printToolStripMenuItem"
        Me.printToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.printToolStripMenuItem.Text = "Print"
        '
        'saveChartToolStripMenuItem
        '
        Me.saveChartToolStripMenuItem.Name = "saveChartToolStripMenuItem"
        Me.saveChartToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.saveChartToolStripMenuItem.Text = "Save Chart Image"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(257, 6)
        '
        'exitToolStripMenuItem
        '
        Me.exitToolStripMenuItem.Name = "exitToolStripMenuItem"
        Me.exitToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.exitToolStripMenuItem.Text = "Exit (Save settings)"
        '
        'quitToolStripMenuItem
        '
        Me.quitToolStripMenuItem.Name = "quitToolStripMenuItem"
        Me.quitToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.quitToolStripMenuItem.Text = "Exit "
        '
        'preferencesToolStripMenuItem
        '
        Me.preferencesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.loadOptionsToolStripMenuItem, Me.saveOptionsToolStripMenuItem, Me.ToolStripSeparator5, Me.defineShadowSetsToolStripMenuItem, Me.ToolStripSeparator6, Me.rememberSelectionsToolStripMenuItem, Me.coloursAndUnitsToolStripMenuItem})
        Me.preferencesToolStripMenuItem.Name = "preferencesToolStripMenuItem"
        Me.preferencesToolStripMenuItem.Size = New System.Drawing.Size(118, 29)
        Me.preferencesToolStripMenuItem.Text = "Preferences"
        '
        'loadOptionsToolStripMenuItem
        '
        Me.loadOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.processShadowSetsToolStripMenuItem, Me.smoothSampleIntervalsToolStripMenuItem})
        Me.loadOptionsToolStripMenuItem.Name = "loadOptionsToolStripMenuItem"
        Me.loadOptionsToolStripMenuItem.Size = New System.Drawing.Size(406, 34)
        Me.loadOptionsToolStripMenuItem.Text = "Load Options"
        '
        'processShadowSetsToolStripMenuItem
        '
        Me.processShadowSetsToolStripMenuItem.Name = "processShadowSetsToolStripMenuItem"
        Me.processShadowSetsToolStripMenuItem.Size = New System.Drawing.Size(399, 34)
        Me.processShadowSetsToolStripMenuItem.Text = "Process Shadow Sets (CSV Files)"
        '
        'smoothSampleIntervalsToolStripMenuItem
        '
        Me.smoothSampleIntervalsToolStripMenuItem.Name = "smoothSampleIntervalsToolStripMenuItem"
        Me.smoothSampleIntervalsToolStripMenuItem.Size = New System.Drawing.Size(399, 34)
        Me.smoothSampleIntervalsToolStripMenuItem.Text = "Smooth Sample Intervals (CSV Files)"
        '
        'saveOptionsToolStripMenuItem
        '
        Me.saveOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.binaryFileCompressionToolStripMenuItem, Me.defaultImageFormatToolStripMenuItem})
        Me.saveOptionsToolStripMenuItem.Name = "saveOptionsToolStripMenuItem"
        Me.saveOptionsToolStripMenuItem.Size = New System.Drawing.Size(406, 34)
        Me.saveOptionsToolStripMenuItem.Text = "Save Options"
        '
        'binaryFileCompressionToolStripMenuItem
        '
        Me.binaryFileCompressionToolStripMenuItem.Name = "binaryFileCompressionToolStripMenuItem"
        Me.binaryFileCompressionToolStripMenuItem.Size = New System.Drawing.Size(303, 34)
        Me.binaryFileCompressionToolStripMenuItem.Text = "Binary File Compression"
        '
        'defaultImageFormatToolStripMenuItem
        '
        Me.defaultImageFormatToolStripMenuItem.Name = "defaultImageFormatToolStripMenuItem"
        Me.defaultImageFormatToolStripMenuItem.Size = New System.Drawing.Size(303, 34)
        Me.defaultImageFormatToolStripMenuItem.Text = "Default Image Format"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(403, 6)
        '
        'defineShadowSetsToolStripMenuItem
        '
        Me.defineShadowSetsToolStripMenuItem.Name = "defineShadowSetsToolStripMenuItem"
        Me.defineShadowSetsToolStripMenuItem.Size = New System.Drawing.Size(406, 34)
        Me.defineShadowSetsToolStripMenuItem.Text = "Shadow Set Handling"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(403, 6)
        '
        'rememberSelectionsToolStripMenuItem
        '
        Me.rememberSelectionsToolStripMenuItem.Checked = True
        Me.rememberSelectionsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rememberSelectionsToolStripMenuItem.Name = "rememberSelectionsToolStripMenuItem"
        Me.rememberSelectionsToolStripMenuItem.Size = New System.Drawing.Size(406, 34)
        Me.rememberSelectionsToolStripMenuItem.Text = "Remember Selections"
        '
        'coloursAndUnitsToolStripMenuItem
        '
        Me.coloursAndUnitsToolStripMenuItem.Name = "coloursAndUnitsToolStripMenuItem"
        Me.coloursAndUnitsToolStripMenuItem.Size = New System.Drawing.Size(406, 34)
        Me.coloursAndUnitsToolStripMenuItem.Text = "Customisation and other preferences"
        '
        'ChartToolStripMenuItem
        '
        Me.ChartToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.granularityToolStripMenuItemList, Me.rollingAverageSampleSizeToolStripMenuItem, Me.chartItemsLimitsToolStripMenuItem, Me.ToolStripSeparator1, Me.legendToolStripMenuItem, Me.yAxisRangeToolStripMenuItem, Me.showUnitsToolStripMenuItem, Me.yAxisScalingStartMenuItem, Me.yAxisLabelCountMenuItem, Me.ToolStripSeparator7, Me.minimumTimeRangeToolStripMenuItem, Me.chart3DToolStripMenuItem, Me.ToolStripSeparator8, Me.separateNodesToolStripMenuItem, Me.separateDaysToolStripMenuItem})
        Me.ChartToolStripMenuItem.Name = "ChartToolStripMenuItem"
        Me.ChartToolStripMenuItem.Size = New System.Drawing.Size(70, 29)
        Me.ChartToolStripMenuItem.Text = "Chart"
        '
        'granularityToolStripMenuItemList
        '
        Me.granularityToolStripMenuItemList.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.granularityToolStripMenuItem, Me.granularity3DToolStripMenuItem})
        Me.granularityToolStripMenuItemList.Name = "granularityToolStripMenuItemList"
        Me.granularityToolStripMenuItemList.Size = New System.Drawing.Size(341, 34)
        Me.granularityToolStripMenuItemList.Text = "Granularity (Samples)"
        '
        'granularityToolStripMenuItem
        '
        Me.granularityToolStripMenuItem.Name = "granularityToolStripMenuItem"
        Me.granularityToolStripMenuItem.Size = New System.Drawing.Size(275, 34)
        Me.granularityToolStripMenuItem.Text = "Standard Granluarity"
        '
        'granularity3DToolStripMenuItem
        '
        Me.granularity3DToolStripMenuItem.Name = "granularity3DToolStripMenuItem"
        Me.granularity3DToolStripMenuItem.Size = New System.Drawing.Size(275, 34)
        Me.granularity3DToolStripMenuItem.Text = "3D Chart Granularity"
        '
        'rollingAverageSampleSizeToolStripMenuItem
        '
        Me.rollingAverageSampleSizeToolStripMenuItem.Name = "rollingAverageSampleSizeToolStripMenuItem"
        Me.rollingAverageSampleSizeToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.rollingAverageSampleSizeToolStripMenuItem.Text = "Rolling Average Sample Size"
        '
        'chartItemsLimitsToolStripMenuItem
        '
        Me.chartItemsLimitsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem, Me.maxNumberOfItemsToChartToolStripMenuItem, Me.maxPreselectedDevicesItemsToolStripMenuItem})
        Me.chartItemsLimitsToolStripMenuItem.Name = "chartItemsLimitsToolStripMenuItem"
        Me.chartItemsLimitsToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.chartItemsLimitsToolStripMenuItem.Text = "Chart Items Limits"
        '
        'totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem
        '
        Me.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.Name = "totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem"
        Me.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.Size = New System.Drawing.Size(502, 34)
        Me.totalMaxSeriesToPlotMetricsItemsNodesToolStripMenuItem.Text = "Total Max Series to Plot (Metrics * Items * Nodes)"
        '
        'maxNumberOfItemsToChartToolStripMenuItem
        '
        Me.maxNumberOfItemsToChartToolStripMenuItem.Name = "maxNumberOfItemsToChartToolStripMenuItem"
        Me.maxNumberOfItemsToChartToolStripMenuItem.Size = New System.Drawing.Size(502, 34)
        Me.maxNumberOfItemsToChartToolStripMenuItem.Text = "Max Number of Items to Chart"
        '
        'maxPreselectedDevicesItemsToolStripMenuItem
        '
        Me.maxPreselectedDevicesItemsToolStripMenuItem.Name = "maxPreselectedDevicesItemsToolStripMenuItem"
        Me.maxPreselectedDevicesItemsToolStripMenuItem.Size = New System.Drawing.Size(502, 34)
        Me.maxPreselectedDevicesItemsToolStripMenuItem.Text = "Max Preselected Devices/Items"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(338, 6)
        '
        'legendToolStripMenuItem
        '
        Me.legendToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.legendRightToolStripMenuItem, Me.legendBottomToolStripMenuItem, Me.legendFloatToolStripMenuItem, Me.legendNoneToolStripMenuItem, Me.ToolStripSeparator9, Me.hideEmptyLegendsToolStripMenuItem, Me.alwaysShowFieldInLegendToolStripMenuItem, Me.showSeriesMaxAndAveInLegendToolStripMenuItem, Me.showSeriesColourAsTextColourToolStripMenuItem, Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem})
        Me.legendToolStripMenuItem.Name = "legendToolStripMenuItem"
        Me.legendToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.legendToolStripMenuItem.Text = "Legend"
        '
        'legendRightToolStripMenuItem
        '
        Me.legendRightToolStripMenuItem.Checked = True
        Me.legendRightToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.legendRightToolStripMenuItem.Name = "legendRightToolStripMenuItem"
        Me.legendRightToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.legendRightToolStripMenuItem.Text = "Right"
        '
        'legendBottomToolStripMenuItem
        '
        Me.legendBottomToolStripMenuItem.Name = "legendBottomToolStripMenuItem"
        Me.legendBottomToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.legendBottomToolStripMenuItem.Text = "Bottom"
        '
        'legendFloatToolStripMenuItem
        '
        Me.legendFloatToolStripMenuItem.Name = "legendFloatToolStripMenuItem"
        Me.legendFloatToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.legendFloatToolStripMenuItem.Text = "Float"
        '
        'legendNoneToolStripMenuItem
        '
        Me.legendNoneToolStripMenuItem.Name = "legendNoneToolStripMenuItem"
        Me.legendNoneToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.legendNoneToolStripMenuItem.Text = "None"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(450, 6)
        '
        'hideEmptyLegendsToolStripMenuItem
        '
        Me.hideEmptyLegendsToolStripMenuItem.Checked = True
        Me.hideEmptyLegendsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.hideEmptyLegendsToolStripMenuItem.Name = "hideEmptyLegendsToolStripMenuItem"
        Me.hideEmptyLegendsToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.hideEmptyLegendsToolStripMenuItem.Text = "Hide Empty Legends"
        '
        'alwaysShowFieldInLegendToolStripMenuItem
        '
        Me.alwaysShowFieldInLegendToolStripMenuItem.Name = "alwaysShowFieldInLegendToolStripMenuItem"
        Me.alwaysShowFieldInLegendToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.alwaysShowFieldInLegendToolStripMenuItem.Text = "Always Show Field In Legend"
        '
        'showSeriesMaxAndAveInLegendToolStripMenuItem
        '
        Me.showSeriesMaxAndAveInLegendToolStripMenuItem.Name = "showSeriesMaxAndAveInLegendToolStripMenuItem"
        Me.showSeriesMaxAndAveInLegendToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.showSeriesMaxAndAveInLegendToolStripMenuItem.Text = "Show Series Max and Ave In Legend"
        '
        'showSeriesColourAsTextColourToolStripMenuItem
        '
        Me.showSeriesColourAsTextColourToolStripMenuItem.Name = "showSeriesColourAsTextColourToolStripMenuItem"
        Me.showSeriesColourAsTextColourToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.showSeriesColourAsTextColourToolStripMenuItem.Text = "Show Series Colour as Text Colour"
        '
        'includeLegendInPrintoutAndImageSaveToolStripMenuItem
        '
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.Checked = True
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.Name = "includeLegendInPrintoutAndImageSaveToolStripMenuItem"
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.Size = New System.Drawing.Size(453, 34)
        Me.includeLegendInPrintoutAndImageSaveToolStripMenuItem.Text = "Include Legend in Printout and Image Save"
        '
        'yAxisRangeToolStripMenuItem
        '
        Me.yAxisRangeToolStripMenuItem.Name = "yAxisRangeToolStripMenuItem"
        Me.yAxisRangeToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.yAxisRangeToolStripMenuItem.Text = "Maximum Y-Axis Range"
        '
        'showUnitsToolStripMenuItem
        '
        Me.showUnitsToolStripMenuItem.Checked = True
        Me.showUnitsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.showUnitsToolStripMenuItem.Name = "showUnitsToolStripMenuItem"
        Me.showUnitsToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.showUnitsToolStripMenuItem.Text = "Show Units (where known)"
        '
        'yAxisScalingStartMenuItem
        '
        Me.yAxisScalingStartMenuItem.Name = "yAxisScalingStartMenuItem"
        Me.yAxisScalingStartMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.yAxisScalingStartMenuItem.Text = "Y Axis Scaling Start"
        Me.yAxisScalingStartMenuItem.Visible = False
        '
        'yAxisLabelCountMenuItem
        '
        Me.yAxisLabelCountMenuItem.Name = "yAxisLabelCountMenuItem"
        Me.yAxisLabelCountMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.yAxisLabelCountMenuItem.Text = "Y Axis Label Count"
        Me.yAxisLabelCountMenuItem.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(338, 6)
        '
        'minimumTimeRangeToolStripMenuItem
        '
        Me.minimumTimeRangeToolStripMenuItem.Name = "minimumTimeRangeToolStripMenuItem"
        Me.minimumTimeRangeToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.minimumTimeRangeToolStripMenuItem.Text = "Minimum Time WIndow Size"
        '
        'chart3DToolStripMenuItem
        '
        Me.chart3DToolStripMenuItem.Name = "chart3DToolStripMenuItem"
        Me.chart3DToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.chart3DToolStripMenuItem.Text = "3D Chart"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(338, 6)
        '
        'separateNodesToolStripMenuItem
        '
        Me.separateNodesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sepNodesLockAxisToolStripMenuItem, Me.sepNodesFloatAxisToolStripMenuItem})
        Me.separateNodesToolStripMenuItem.Name = "separateNodesToolStripMenuItem"
        Me.separateNodesToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.separateNodesToolStripMenuItem.Text = "Separate Nodes"
        '
        'sepNodesLockAxisToolStripMenuItem
        '
        Me.sepNodesLockAxisToolStripMenuItem.Checked = True
        Me.sepNodesLockAxisToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sepNodesLockAxisToolStripMenuItem.Name = "sepNodesLockAxisToolStripMenuItem"
        Me.sepNodesLockAxisToolStripMenuItem.Size = New System.Drawing.Size(190, 34)
        Me.sepNodesLockAxisToolStripMenuItem.Text = "Lock Axis"
        '
        'sepNodesFloatAxisToolStripMenuItem
        '
        Me.sepNodesFloatAxisToolStripMenuItem.Name = "sepNodesFloatAxisToolStripMenuItem"
        Me.sepNodesFloatAxisToolStripMenuItem.Size = New System.Drawing.Size(190, 34)
        Me.sepNodesFloatAxisToolStripMenuItem.Text = "Float Axis"
        '
        'separateDaysToolStripMenuItem
        '
        Me.separateDaysToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sepDaysLockAxisToolStripMenuItem, Me.sepDaysFloatAxisToolStripMenuItem})
        Me.separateDaysToolStripMenuItem.Name = "separateDaysToolStripMenuItem"
        Me.separateDaysToolStripMenuItem.Size = New System.Drawing.Size(341, 34)
        Me.separateDaysToolStripMenuItem.Text = "Separate Days"
        '
        'sepDaysLockAxisToolStripMenuItem
        '
        Me.sepDaysLockAxisToolStripMenuItem.Checked = True
        Me.sepDaysLockAxisToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sepDaysLockAxisToolStripMenuItem.Name = "sepDaysLockAxisToolStripMenuItem"
        Me.sepDaysLockAxisToolStripMenuItem.Size = New System.Drawing.Size(190, 34)
        Me.sepDaysLockAxisToolStripMenuItem.Text = "Lock Axis"
        '
        'sepDaysFloatAxisToolStripMenuItem
        '
        Me.sepDaysFloatAxisToolStripMenuItem.Name = "sepDaysFloatAxisToolStripMenuItem"
        Me.sepDaysFloatAxisToolStripMenuItem.Size = New System.Drawing.Size(190, 34)
        Me.sepDaysFloatAxisToolStripMenuItem.Text = "Float Axis"
        '
        'RecipesToolStripMenuItem
        '
        Me.RecipesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.recallRecipeToolStripMenuItem, Me.saveRecipeToolStripMenuItem})
        Me.RecipesToolStripMenuItem.Name = "RecipesToolStripMenuItem"
        Me.RecipesToolStripMenuItem.Size = New System.Drawing.Size(87, 29)
        Me.RecipesToolStripMenuItem.Text = "Recipes"
        '
        'recallRecipeToolStripMenuItem
        '
        Me.recallRecipeToolStripMenuItem.Name = "recallRecipeToolStripMenuItem"
        Me.recallRecipeToolStripMenuItem.Size = New System.Drawing.Size(214, 34)
        Me.recallRecipeToolStripMenuItem.Text = "Recall Recipe"
        '
        'saveRecipeToolStripMenuItem
        '
        Me.saveRecipeToolStripMenuItem.Name = "saveRecipeToolStripMenuItem"
        Me.saveRecipeToolStripMenuItem.Size = New System.Drawing.Size(214, 34)
        Me.saveRecipeToolStripMenuItem.Text = "Save Recipe"
        '
        'nodesToolStripMenuItem
        '
        Me.nodesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.allNodesToolStripMenuItem, Me.SelectedNodesToolStripMenuItem})
        Me.nodesToolStripMenuItem.Name = "nodesToolStripMenuItem"
        Me.nodesToolStripMenuItem.Size = New System.Drawing.Size(80, 29)
        Me.nodesToolStripMenuItem.Text = "Nodes"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(234, 6)
        '
        'allNodesToolStripMenuItem
        '
        Me.allNodesToolStripMenuItem.Name = "allNodesToolStripMenuItem"
        Me.allNodesToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.allNodesToolStripMenuItem.Text = "All Nodes"
        '
        'SelectedNodesToolStripMenuItem
        '
        Me.SelectedNodesToolStripMenuItem.Name = "SelectedNodesToolStripMenuItem"
        Me.SelectedNodesToolStripMenuItem.Size = New System.Drawing.Size(237, 34)
        Me.SelectedNodesToolStripMenuItem.Text = "Selected Nodes"
        '
        'shadowSetsToolStripMenuItem
        '
        Me.shadowSetsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.componentDisksToolStripMenuItem, Me.ActiveShadowSetListToolStripMenuItem, Me.ShadowSetMemberMountDetailsToolStripMenuItem})
        Me.shadowSetsToolStripMenuItem.Name = "shadowSetsToolStripMenuItem"
        Me.shadowSetsToolStripMenuItem.Size = New System.Drawing.Size(130, 29)
        Me.shadowSetsToolStripMenuItem.Text = "Shadow Sets"
        '
        'componentDisksToolStripMenuItem
        '
        Me.componentDisksToolStripMenuItem.Name = "componentDisksToolStripMenuItem"
        Me.componentDisksToolStripMenuItem.Size = New System.Drawing.Size(473, 34)
        Me.componentDisksToolStripMenuItem.Text = "Show Member Selectors for Shadowing Class"
        '
        'ActiveShadowSetListToolStripMenuItem
        '
        Me.ActiveShadowSetListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AToolStripMenuItem, Me.BToolStripMenuItem})
        Me.ActiveShadowSetListToolStripMenuItem.Name = "ActiveShadowSetListToolStripMenuItem"
        Me.ActiveShadowSetListToolStripMenuItem.Size = New System.Drawing.Size(473, 34)
        Me.ActiveShadowSetListToolStripMenuItem.Text = "Active Shadow Set List"
        '
        'AToolStripMenuItem
        '
        Me.AToolStripMenuItem.Name = "AToolStripMenuItem"
        Me.AToolStripMenuItem.Size = New System.Drawing.Size(126, 34)
        Me.AToolStripMenuItem.Text = "A"
        '
        'BToolStripMenuItem
        '
        Me.BToolStripMenuItem.Name = "BToolStripMenuItem"
        Me.BToolStripMenuItem.Size = New System.Drawing.Size(126, 34)
        Me.BToolStripMenuItem.Text = "B"
        '
        'ShadowSetMemberMountDetailsToolStripMenuItem
        '
        Me.ShadowSetMemberMountDetailsToolStripMenuItem.Name = "ShadowSetMemberMountDetailsToolStripMenuItem"
        Me.ShadowSetMemberMountDetailsToolStripMenuItem.Size = New System.Drawing.Size(473, 34)
        Me.ShadowSetMemberMountDetailsToolStripMenuItem.Text = "Shadow Set Member Mount Details"
        '
        'ShowDataToolStripMenuItem
        '
        Me.ShowDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListOfFilesProcessedToolStripMenuItem, Me.RawDataTablesToolStripMenuItem})
        Me.ShowDataToolStripMenuItem.Name = "ShowDataToolStripMenuItem"
        Me.ShowDataToolStripMenuItem.Size = New System.Drawing.Size(152, 29)
        Me.ShowDataToolStripMenuItem.Text = "Show Raw Data"
        '
        'ListOfFilesProcessedToolStripMenuItem
        '
        Me.ListOfFilesProcessedToolStripMenuItem.Name = "ListOfFilesProcessedToolStripMenuItem"
        Me.ListOfFilesProcessedToolStripMenuItem.Size = New System.Drawing.Size(242, 34)
        Me.ListOfFilesProcessedToolStripMenuItem.Text = "List of Files"
        '
        'RawDataTablesToolStripMenuItem
        '
        Me.RawDataTablesToolStripMenuItem.Name = "RawDataTablesToolStripMenuItem"
        Me.RawDataTablesToolStripMenuItem.Size = New System.Drawing.Size(242, 34)
        Me.RawDataTablesToolStripMenuItem.Text = "Raw Data Tables"
        '
        'configDataToolStripMenuItem
        '
        Me.configDataToolStripMenuItem.Name = "configDataToolStripMenuItem"
        Me.configDataToolStripMenuItem.Size = New System.Drawing.Size(179, 29)
        Me.configDataToolStripMenuItem.Text = "Configuration Data"
        '
        'aboutToolStripMenuItem
        '
        Me.aboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.versionToolStripMenuItem, Me.limitationsToolStripMenuItem, Me.DebugToolStripMenuItem, Me.ShadowProcessingPerformanceToolStripMenuItem})
        Me.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem"
        Me.aboutToolStripMenuItem.Size = New System.Drawing.Size(78, 29)
        Me.aboutToolStripMenuItem.Text = "About"
        '
        'versionToolStripMenuItem
        '
        Me.versionToolStripMenuItem.Name = "versionToolStripMenuItem"
        Me.versionToolStripMenuItem.Size = New System.Drawing.Size(372, 34)
        Me.versionToolStripMenuItem.Text = "Version"
        '
        'limitationsToolStripMenuItem
        '
        Me.limitationsToolStripMenuItem.Name = "limitationsToolStripMenuItem"
        Me.limitationsToolStripMenuItem.Size = New System.Drawing.Size(372, 34)
        Me.limitationsToolStripMenuItem.Text = "Limitations / Known Issues"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.setDebugLevelToolStripMenuItem, Me.viewAndManageLogfilesToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(372, 34)
        Me.DebugToolStripMenuItem.Text = "Debugging"
        '
        'setDebugLevelToolStripMenuItem
        '
        Me.setDebugLevelToolStripMenuItem.Name = "setDebugLevelToolStripMenuItem"
        Me.setDebugLevelToolStripMenuItem.Size = New System.Drawing.Size(321, 34)
        Me.setDebugLevelToolStripMenuItem.Text = "Set Debug Level"
        '
        'viewAndManageLogfilesToolStripMenuItem
        '
        Me.viewAndManageLogfilesToolStripMenuItem.Name = "viewAndManageLogfilesToolStripMenuItem"
        Me.viewAndManageLogfilesToolStripMenuItem.Size = New System.Drawing.Size(321, 34)
        Me.viewAndManageLogfilesToolStripMenuItem.Text = "View and Manage Logfiles"
        '
        'ShadowProcessingPerformanceToolStripMenuItem
        '
        Me.ShadowProcessingPerformanceToolStripMenuItem.Name = "ShadowProcessingPerformanceToolStripMenuItem"
        Me.ShadowProcessingPerformanceToolStripMenuItem.Size = New System.Drawing.Size(372, 34)
        Me.ShadowProcessingPerformanceToolStripMenuItem.Text = "Shadow Processing Performance"
        '
        'SplitContainer
        '
        Me.SplitContainer.BackColor = System.Drawing.Color.DarkGray
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.Location = New System.Drawing.Point(0, 36)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer.Panel1.Controls.Add(Me.sidePanelSplitContainer)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer.Panel2.Controls.Add(Me.parallelProgressBar2)
        Me.SplitContainer.Panel2.Controls.Add(Me.timeInfoLabel)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg6tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.parallelProcessingProgressBar)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg5tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.chartTitle)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg1tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg4tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.loadingSavingLab)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg3tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.movementLabel)
        Me.SplitContainer.Panel2.Controls.Add(Me.dbg2tb)
        Me.SplitContainer.Panel2.Controls.Add(Me.parallelProcessingProgressLab)
        Me.SplitContainer.Panel2.Controls.Add(Me.pChart)
        Me.SplitContainer.Size = New System.Drawing.Size(2433, 1076)
        Me.SplitContainer.SplitterDistance = 352
        Me.SplitContainer.TabIndex = 20
        '
        'sidePanelSplitContainer
        '
        Me.sidePanelSplitContainer.BackColor = System.Drawing.Color.DarkGray
        Me.sidePanelSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sidePanelSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.sidePanelSplitContainer.Name = "sidePanelSplitContainer"
        '
        'sidePanelSplitContainer.Panel1
        '
        Me.sidePanelSplitContainer.Panel1.BackColor = System.Drawing.Color.White
        Me.sidePanelSplitContainer.Panel1.Controls.Add(Me.classesLab)
        Me.sidePanelSplitContainer.Panel1.Controls.Add(Me.classesListBox)
        Me.sidePanelSplitContainer.Panel1MinSize = 10
        '
        'sidePanelSplitContainer.Panel2
        '
        Me.sidePanelSplitContainer.Panel2.BackColor = System.Drawing.Color.White
        Me.sidePanelSplitContainer.Panel2.Controls.Add(Me.selectorPanel2)
        Me.sidePanelSplitContainer.Panel2.Controls.Add(Me.fieldBoxLabel2)
        Me.sidePanelSplitContainer.Panel2.Controls.Add(Me.selectorPanel1)
        Me.sidePanelSplitContainer.Panel2.Controls.Add(Me.fieldBoxLabel)
        Me.sidePanelSplitContainer.Panel2MinSize = 10
        Me.sidePanelSplitContainer.Size = New System.Drawing.Size(359, 1064)
        Me.sidePanelSplitContainer.SplitterDistance = 137
        Me.sidePanelSplitContainer.TabIndex = 26
        '
        'fieldBoxLabel2
        '
        Me.fieldBoxLabel2.AutoSize = True
        Me.fieldBoxLabel2.Location = New System.Drawing.Point(201, 17)
        Me.fieldBoxLabel2.Name = "fieldBoxLabel2"
        Me.fieldBoxLabel2.Size = New System.Drawing.Size(124, 20)
        Me.fieldBoxLabel2.TabIndex = 25
        Me.fieldBoxLabel2.Text = "Category 2 Field"
        '
        'parallelProgressBar2
        '
        Me.parallelProgressBar2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.parallelProgressBar2.Location = New System.Drawing.Point(436, 1053)
        Me.parallelProgressBar2.Name = "parallelProgressBar2"
        Me.parallelProgressBar2.Size = New System.Drawing.Size(425, 8)
        Me.parallelProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.parallelProgressBar2.TabIndex = 46
        Me.parallelProgressBar2.Visible = False
        '
        'timeInfoLabel
        '
        Me.timeInfoLabel.AutoSize = True
        Me.timeInfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeInfoLabel.ForeColor = System.Drawing.Color.Red
        Me.timeInfoLabel.Location = New System.Drawing.Point(302, 79)
        Me.timeInfoLabel.Name = "timeInfoLabel"
        Me.timeInfoLabel.Size = New System.Drawing.Size(27, 20)
        Me.timeInfoLabel.TabIndex = 45
        Me.timeInfoLabel.Text = "---"
        Me.timeInfoLabel.Visible = False
        '
        'dbg6tb
        '
        Me.dbg6tb.Location = New System.Drawing.Point(1507, 54)
        Me.dbg6tb.Name = "dbg6tb"
        Me.dbg6tb.Size = New System.Drawing.Size(219, 26)
        Me.dbg6tb.TabIndex = 44
        Me.dbg6tb.Visible = False
        '
        'parallelProcessingProgressBar
        '
        Me.parallelProcessingProgressBar.Location = New System.Drawing.Point(436, 1041)
        Me.parallelProcessingProgressBar.Name = "parallelProcessingProgressBar"
        Me.parallelProcessingProgressBar.Size = New System.Drawing.Size(425, 20)
        Me.parallelProcessingProgressBar.TabIndex = 37
        Me.parallelProcessingProgressBar.Visible = False
        '
        'dbg5tb
        '
        Me.dbg5tb.Location = New System.Drawing.Point(1507, 17)
        Me.dbg5tb.Name = "dbg5tb"
        Me.dbg5tb.Size = New System.Drawing.Size(219, 26)
        Me.dbg5tb.TabIndex = 43
        Me.dbg5tb.Visible = False
        '
        'chartTitle
        '
        Me.chartTitle.AutoSize = True
        Me.chartTitle.Location = New System.Drawing.Point(1993, 15)
        Me.chartTitle.Name = "chartTitle"
        Me.chartTitle.Size = New System.Drawing.Size(0, 20)
        Me.chartTitle.TabIndex = 36
        '
        'dbg1tb
        '
        Me.dbg1tb.Location = New System.Drawing.Point(1075, 17)
        Me.dbg1tb.Name = "dbg1tb"
        Me.dbg1tb.Size = New System.Drawing.Size(176, 26)
        Me.dbg1tb.TabIndex = 38
        Me.dbg1tb.Text = "5"
        Me.dbg1tb.Visible = False
        '
        'dbg4tb
        '
        Me.dbg4tb.Location = New System.Drawing.Point(1269, 54)
        Me.dbg4tb.Name = "dbg4tb"
        Me.dbg4tb.Size = New System.Drawing.Size(203, 26)
        Me.dbg4tb.TabIndex = 42
        Me.dbg4tb.Visible = False
        '
        'loadingSavingLab
        '
        Me.loadingSavingLab.AutoSize = True
        Me.loadingSavingLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.loadingSavingLab.ForeColor = System.Drawing.Color.Red
        Me.loadingSavingLab.Location = New System.Drawing.Point(1, 1041)
        Me.loadingSavingLab.Name = "loadingSavingLab"
        Me.loadingSavingLab.Size = New System.Drawing.Size(79, 25)
        Me.loadingSavingLab.TabIndex = 36
        Me.loadingSavingLab.Text = "Saving"
        Me.loadingSavingLab.Visible = False
        '
        'dbg3tb
        '
        Me.dbg3tb.Location = New System.Drawing.Point(1269, 17)
        Me.dbg3tb.Name = "dbg3tb"
        Me.dbg3tb.Size = New System.Drawing.Size(203, 26)
        Me.dbg3tb.TabIndex = 41
        Me.dbg3tb.Visible = False
        '
        'movementLabel
        '
        Me.movementLabel.AutoSize = True
        Me.movementLabel.Location = New System.Drawing.Point(302, 40)
        Me.movementLabel.Name = "movementLabel"
        Me.movementLabel.Size = New System.Drawing.Size(57, 20)
        Me.movementLabel.TabIndex = 0
        Me.movementLabel.Text = "Label5"
        Me.movementLabel.Visible = False
        '
        'dbg2tb
        '
        Me.dbg2tb.Location = New System.Drawing.Point(1075, 54)
        Me.dbg2tb.Name = "dbg2tb"
        Me.dbg2tb.Size = New System.Drawing.Size(176, 26)
        Me.dbg2tb.TabIndex = 40
        Me.dbg2tb.Visible = False
        '
        'parallelProcessingProgressLab
        '
        Me.parallelProcessingProgressLab.AutoSize = True
        Me.parallelProcessingProgressLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.parallelProcessingProgressLab.ForeColor = System.Drawing.Color.Red
        Me.parallelProcessingProgressLab.Location = New System.Drawing.Point(1, 1041)
        Me.parallelProcessingProgressLab.Name = "parallelProcessingProgressLab"
        Me.parallelProcessingProgressLab.Size = New System.Drawing.Size(289, 25)
        Me.parallelProcessingProgressLab.TabIndex = 34
        Me.parallelProcessingProgressLab.Text = "Show set data being collated"
        Me.parallelProcessingProgressLab.Visible = False
        '
        'granularityLab
        '
        Me.granularityLab.AutoSize = True
        Me.granularityLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.granularityLab.ForeColor = System.Drawing.Color.DarkGreen
        Me.granularityLab.Location = New System.Drawing.Point(1008, 1199)
        Me.granularityLab.Name = "granularityLab"
        Me.granularityLab.Size = New System.Drawing.Size(117, 25)
        Me.granularityLab.TabIndex = 35
        Me.granularityLab.Text = "Granularity"
        Me.granularityLab.Visible = False
        '
        'nodesListBox
        '
        Me.nodesListBox.FormattingEnabled = True
        Me.nodesListBox.ItemHeight = 20
        Me.nodesListBox.Location = New System.Drawing.Point(400, 40)
        Me.nodesListBox.Name = "nodesListBox"
        Me.nodesListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.nodesListBox.Size = New System.Drawing.Size(192, 244)
        Me.nodesListBox.TabIndex = 46
        Me.nodesListBox.Visible = False
        '
        'yaxisControlsPanel
        '
        Me.yaxisControlsPanel.BackColor = System.Drawing.Color.Transparent
        Me.yaxisControlsPanel.Controls.Add(Me.systemMaxChkB)
        Me.yaxisControlsPanel.Controls.Add(Me.crossChartYAxisLockChkB)
        Me.yaxisControlsPanel.Controls.Add(Me.yAxisResetButton)
        Me.yaxisControlsPanel.Controls.Add(Me.yAxisPanelLab)
        Me.yaxisControlsPanel.Controls.Add(Me.yAxisLockChkB)
        Me.yaxisControlsPanel.Location = New System.Drawing.Point(1170, 1233)
        Me.yaxisControlsPanel.Name = "yaxisControlsPanel"
        Me.yaxisControlsPanel.Size = New System.Drawing.Size(143, 166)
        Me.yaxisControlsPanel.TabIndex = 33
        Me.yaxisControlsPanel.Visible = False
        '
        'systemMaxChkB
        '
        Me.systemMaxChkB.AutoSize = True
        Me.systemMaxChkB.Location = New System.Drawing.Point(3, 32)
        Me.systemMaxChkB.Name = "systemMaxChkB"
        Me.systemMaxChkB.Size = New System.Drawing.Size(121, 24)
        Me.systemMaxChkB.TabIndex = 36
        Me.systemMaxChkB.Text = "System Max"
        Me.systemMaxChkB.UseVisualStyleBackColor = True
        '
        'crossChartYAxisLockChkB
        '
        Me.crossChartYAxisLockChkB.AutoSize = True
        Me.crossChartYAxisLockChkB.Location = New System.Drawing.Point(3, 88)
        Me.crossChartYAxisLockChkB.Name = "crossChartYAxisLockChkB"
        Me.crossChartYAxisLockChkB.Size = New System.Drawing.Size(114, 24)
        Me.crossChartYAxisLockChkB.TabIndex = 35
        Me.crossChartYAxisLockChkB.Text = "Cross Lock"
        Me.crossChartYAxisLockChkB.UseVisualStyleBackColor = True
        '
        'yAxisResetButton
        '
        Me.yAxisResetButton.Location = New System.Drawing.Point(8, 120)
        Me.yAxisResetButton.Name = "yAxisResetButton"
        Me.yAxisResetButton.Size = New System.Drawing.Size(122, 45)
        Me.yAxisResetButton.TabIndex = 34
        Me.yAxisResetButton.Text = "Y Reset"
        Me.yAxisResetButton.UseVisualStyleBackColor = True
        '
        'yAxisPanelLab
        '
        Me.yAxisPanelLab.AutoSize = True
        Me.yAxisPanelLab.Location = New System.Drawing.Point(13, 9)
        Me.yAxisPanelLab.Name = "yAxisPanelLab"
        Me.yAxisPanelLab.Size = New System.Drawing.Size(53, 20)
        Me.yAxisPanelLab.TabIndex = 33
        Me.yAxisPanelLab.Text = "Y Axis"
        '
        'yAxisLockChkB
        '
        Me.yAxisLockChkB.AutoSize = True
        Me.yAxisLockChkB.Location = New System.Drawing.Point(3, 60)
        Me.yAxisLockChkB.Name = "yAxisLockChkB"
        Me.yAxisLockChkB.Size = New System.Drawing.Size(69, 24)
        Me.yAxisLockChkB.TabIndex = 32
        Me.yAxisLockChkB.Text = "Lock"
        Me.yAxisLockChkB.UseVisualStyleBackColor = True
        '
        'multiTimesPanel
        '
        Me.multiTimesPanel.BackColor = System.Drawing.Color.Silver
        Me.multiTimesPanel.Controls.Add(Me.mtControlsPanel)
        Me.multiTimesPanel.Controls.Add(Me.ignoreDateChkB)
        Me.multiTimesPanel.Controls.Add(Me.timeFramesTitleLab)
        Me.multiTimesPanel.Controls.Add(Me.timeListDGV)
        Me.multiTimesPanel.Location = New System.Drawing.Point(1629, 1187)
        Me.multiTimesPanel.Name = "multiTimesPanel"
        Me.multiTimesPanel.Size = New System.Drawing.Size(801, 158)
        Me.multiTimesPanel.TabIndex = 30
        Me.multiTimesPanel.Visible = False
        '
        'mtControlsPanel
        '
        Me.mtControlsPanel.Controls.Add(Me.acceptTimesButton)
        Me.mtControlsPanel.Controls.Add(Me.clearMultiButton)
        Me.mtControlsPanel.Controls.Add(Me.addMultiFrameButton)
        Me.mtControlsPanel.Controls.Add(Me.hideMultiButton)
        Me.mtControlsPanel.Controls.Add(Me.resetTimes2Button)
        Me.mtControlsPanel.Location = New System.Drawing.Point(0, 100)
        Me.mtControlsPanel.Name = "mtControlsPanel"
        Me.mtControlsPanel.Size = New System.Drawing.Size(798, 47)
        Me.mtControlsPanel.TabIndex = 43
        '
        'acceptTimesButton
        '
        Me.acceptTimesButton.BackColor = System.Drawing.Color.MediumAquamarine
        Me.acceptTimesButton.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.acceptTimesButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.acceptTimesButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.acceptTimesButton.Location = New System.Drawing.Point(153, 7)
        Me.acceptTimesButton.Name = "acceptTimesButton"
        Me.acceptTimesButton.Size = New System.Drawing.Size(240, 36)
        Me.acceptTimesButton.TabIndex = 40
        Me.acceptTimesButton.Text = "Draw"
        Me.acceptTimesButton.UseVisualStyleBackColor = False
        '
        'clearMultiButton
        '
        Me.clearMultiButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.clearMultiButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clearMultiButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.clearMultiButton.Location = New System.Drawing.Point(535, 7)
        Me.clearMultiButton.Name = "clearMultiButton"
        Me.clearMultiButton.Size = New System.Drawing.Size(123, 36)
        Me.clearMultiButton.TabIndex = 42
        Me.clearMultiButton.Text = "Clear List"
        Me.clearMultiButton.UseVisualStyleBackColor = False
        '
        'addMultiFrameButton
        '
        Me.addMultiFrameButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.addMultiFrameButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addMultiFrameButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.addMultiFrameButton.Location = New System.Drawing.Point(9, 7)
        Me.addMultiFrameButton.Name = "addMultiFrameButton"
        Me.addMultiFrameButton.Size = New System.Drawing.Size(123, 36)
        Me.addMultiFrameButton.TabIndex = 36
        Me.addMultiFrameButton.Text = "Add Frame"
        Me.addMultiFrameButton.UseVisualStyleBackColor = False
        '
        'hideMultiButton
        '
        Me.hideMultiButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.hideMultiButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hideMultiButton.ForeColor = System.Drawing.SystemColors.InfoText
        Me.hideMultiButton.Location = New System.Drawing.Point(406, 7)
        Me.hideMultiButton.Name = "hideMultiButton"
        Me.hideMultiButton.Size = New System.Drawing.Size(123, 36)
        Me.hideMultiButton.TabIndex = 38
        Me.hideMultiButton.Text = "Hide List"
        Me.hideMultiButton.UseVisualStyleBackColor = False
        '
        'resetTimes2Button
        '
        Me.resetTimes2Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.resetTimes2Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.resetTimes2Button.ForeColor = System.Drawing.SystemColors.InfoText
        Me.resetTimes2Button.Location = New System.Drawing.Point(664, 7)
        Me.resetTimes2Button.Name = "resetTimes2Button"
        Me.resetTimes2Button.Size = New System.Drawing.Size(123, 36)
        Me.resetTimes2Button.TabIndex = 39
        Me.resetTimes2Button.Text = "Reset Zoom"
        Me.resetTimes2Button.UseVisualStyleBackColor = False
        '
        'ignoreDateChkB
        '
        Me.ignoreDateChkB.AutoSize = True
        Me.ignoreDateChkB.Checked = True
        Me.ignoreDateChkB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ignoreDateChkB.ForeColor = System.Drawing.Color.Black
        Me.ignoreDateChkB.Location = New System.Drawing.Point(512, 12)
        Me.ignoreDateChkB.Name = "ignoreDateChkB"
        Me.ignoreDateChkB.Size = New System.Drawing.Size(120, 24)
        Me.ignoreDateChkB.TabIndex = 41
        Me.ignoreDateChkB.Text = "Ignore Date"
        Me.ignoreDateChkB.UseVisualStyleBackColor = True
        '
        'timeFramesTitleLab
        '
        Me.timeFramesTitleLab.AutoSize = True
        Me.timeFramesTitleLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeFramesTitleLab.ForeColor = System.Drawing.Color.Black
        Me.timeFramesTitleLab.Location = New System.Drawing.Point(26, 11)
        Me.timeFramesTitleLab.Name = "timeFramesTitleLab"
        Me.timeFramesTitleLab.Size = New System.Drawing.Size(178, 25)
        Me.timeFramesTitleLab.TabIndex = 37
        Me.timeFramesTitleLab.Text = "Time Frames List"
        '
        'timeListDGV
        '
        Me.timeListDGV.AllowUserToAddRows = False
        Me.timeListDGV.AllowUserToDeleteRows = False
        Me.timeListDGV.AllowUserToResizeColumns = False
        Me.timeListDGV.AllowUserToResizeRows = False
        Me.timeListDGV.BackgroundColor = System.Drawing.Color.White
        Me.timeListDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.timeListDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.stTime, Me.enTime, Me.stAnnotation, Me.enAnnotation, Me.updatedStartX, Me.updatedEndX, Me.ListOfDaysCharted})
        Me.timeListDGV.Enabled = False
        Me.timeListDGV.Location = New System.Drawing.Point(7, 46)
        Me.timeListDGV.MultiSelect = False
        Me.timeListDGV.Name = "timeListDGV"
        Me.timeListDGV.ReadOnly = True
        Me.timeListDGV.RowHeadersVisible = False
        Me.timeListDGV.RowHeadersWidth = 62
        Me.timeListDGV.RowTemplate.Height = 28
        Me.timeListDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.timeListDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.timeListDGV.Size = New System.Drawing.Size(626, 45)
        Me.timeListDGV.TabIndex = 39
        '
        'stTime
        '
        Me.stTime.HeaderText = "Start"
        Me.stTime.MinimumWidth = 8
        Me.stTime.Name = "stTime"
        Me.stTime.ReadOnly = True
        Me.stTime.Width = 150
        '
        'enTime
        '
        Me.enTime.HeaderText = "End"
        Me.enTime.MinimumWidth = 8
        Me.enTime.Name = "enTime"
        Me.enTime.ReadOnly = True
        Me.enTime.Width = 150
        '
        'stAnnotation
        '
        Me.stAnnotation.HeaderText = "referenceStartX"
        Me.stAnnotation.MinimumWidth = 8
        Me.stAnnotation.Name = "stAnnotation"
        Me.stAnnotation.ReadOnly = True
        Me.stAnnotation.Visible = False
        Me.stAnnotation.Width = 150
        '
        'enAnnotation
        '
        Me.enAnnotation.HeaderText = "referenceEndX"
        Me.enAnnotation.MinimumWidth = 8
        Me.enAnnotation.Name = "enAnnotation"
        Me.enAnnotation.ReadOnly = True
        Me.enAnnotation.Visible = False
        Me.enAnnotation.Width = 150
        '
        'updatedStartX
        '
        Me.updatedStartX.HeaderText = "updatedStartX"
        Me.updatedStartX.MinimumWidth = 8
        Me.updatedStartX.Name = "updatedStartX"
        Me.updatedStartX.ReadOnly = True
        Me.updatedStartX.Visible = False
        Me.updatedStartX.Width = 150
        '
        'updatedEndX
        '
        Me.updatedEndX.HeaderText = "updatedEndX"
        Me.updatedEndX.MinimumWidth = 8
        Me.updatedEndX.Name = "updatedEndX"
        Me.updatedEndX.ReadOnly = True
        Me.updatedEndX.Visible = False
        Me.updatedEndX.Width = 150
        '
        'ListOfDaysCharted
        '
        Me.ListOfDaysCharted.HeaderText = "ListOfDays"
        Me.ListOfDaysCharted.MinimumWidth = 8
        Me.ListOfDaysCharted.Name = "ListOfDaysCharted"
        Me.ListOfDaysCharted.ReadOnly = True
        Me.ListOfDaysCharted.Visible = False
        Me.ListOfDaysCharted.Width = 150
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem2.Text = "1"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem3.Text = "2"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem4.Text = "3"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem5.Text = "4"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Checked = True
        Me.ToolStripMenuItem6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem6.Text = "8"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem7.Text = "16"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem8.Text = "32"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(270, 34)
        Me.AllToolStripMenuItem.Text = "All"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem11.Text = "2"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem12.Text = "4"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem13.Text = "8"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem14.Text = "16"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem15.Text = "32"
        '
        'shadowBackgroundWorker
        '
        Me.shadowBackgroundWorker.WorkerSupportsCancellation = True
        '
        'binaryReadFileDialog
        '
        Me.binaryReadFileDialog.FileName = "OpenFileDialog1"
        '
        'chart3DControlsPanel
        '
        Me.chart3DControlsPanel.Controls.Add(Me.chart3DControlsTitle)
        Me.chart3DControlsPanel.Controls.Add(Me.Label9)
        Me.chart3DControlsPanel.Controls.Add(Me.Label7)
        Me.chart3DControlsPanel.Controls.Add(Me.Label3)
        Me.chart3DControlsPanel.Controls.Add(Me.rotationTrB)
        Me.chart3DControlsPanel.Controls.Add(Me.inclinationTrB)
        Me.chart3DControlsPanel.Controls.Add(Me.perspectiveTrB)
        Me.chart3DControlsPanel.Location = New System.Drawing.Point(1485, 1198)
        Me.chart3DControlsPanel.Name = "chart3DControlsPanel"
        Me.chart3DControlsPanel.Size = New System.Drawing.Size(242, 516)
        Me.chart3DControlsPanel.TabIndex = 36
        Me.chart3DControlsPanel.Visible = False
        '
        'chart3DControlsTitle
        '
        Me.chart3DControlsTitle.AutoSize = True
        Me.chart3DControlsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chart3DControlsTitle.ForeColor = System.Drawing.Color.Black
        Me.chart3DControlsTitle.Location = New System.Drawing.Point(25, 13)
        Me.chart3DControlsTitle.Name = "chart3DControlsTitle"
        Me.chart3DControlsTitle.Size = New System.Drawing.Size(185, 25)
        Me.chart3DControlsTitle.TabIndex = 41
        Me.chart3DControlsTitle.Text = "3D Chart Controls"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(148, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 20)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Rotation"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(70, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 20)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Inclination"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Persp"
        '
        'rotationTrB
        '
        Me.rotationTrB.Location = New System.Drawing.Point(170, 81)
        Me.rotationTrB.Name = "rotationTrB"
        Me.rotationTrB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.rotationTrB.Size = New System.Drawing.Size(69, 405)
        Me.rotationTrB.TabIndex = 2
        '
        'inclinationTrB
        '
        Me.inclinationTrB.Location = New System.Drawing.Point(93, 81)
        Me.inclinationTrB.Name = "inclinationTrB"
        Me.inclinationTrB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.inclinationTrB.Size = New System.Drawing.Size(69, 405)
        Me.inclinationTrB.TabIndex = 1
        '
        'perspectiveTrB
        '
        Me.perspectiveTrB.Location = New System.Drawing.Point(18, 81)
        Me.perspectiveTrB.Name = "perspectiveTrB"
        Me.perspectiveTrB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.perspectiveTrB.Size = New System.Drawing.Size(69, 405)
        Me.perspectiveTrB.TabIndex = 0
        '
        'chartContextMenuStrip
        '
        Me.chartContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.chartContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.chartCMSprintToolStripMenuItem, Me.chartCSMsaveImageToolStripMenuItem, Me.mainContextStripSep, Me.resetZoomToolStripMenuItem})
        Me.chartContextMenuStrip.Name = "chartContextMenuStrip"
        Me.chartContextMenuStrip.Size = New System.Drawing.Size(231, 106)
        '
        'chartCMSprintToolStripMenuItem
        '
        Me.chartCMSprintToolStripMenuItem.Name = "chartCMSprintToolStripMenuItem"
        Me.chartCMSprintToolStripMenuItem.Size = New System.Drawing.Size(230, 32)
        Me.chartCMSprintToolStripMenuItem.Text = "Print"
        '
        'chartCSMsaveImageToolStripMenuItem
        '
        Me.chartCSMsaveImageToolStripMenuItem.Name = "chartCSMsaveImageToolStripMenuItem"
        Me.chartCSMsaveImageToolStripMenuItem.Size = New System.Drawing.Size(230, 32)
        Me.chartCSMsaveImageToolStripMenuItem.Text = "Save Image"
        '
        'mainContextStripSep
        '
        Me.mainContextStripSep.Name = "mainContextStripSep"
        Me.mainContextStripSep.Size = New System.Drawing.Size(227, 6)
        '
        'resetZoomToolStripMenuItem
        '
        Me.resetZoomToolStripMenuItem.Name = "resetZoomToolStripMenuItem"
        Me.resetZoomToolStripMenuItem.Size = New System.Drawing.Size(230, 32)
        Me.resetZoomToolStripMenuItem.Text = "Reset Zoom Times"
        '
        'legendPanel
        '
        Me.legendPanel.Controls.Add(Me.closeLegendButton)
        Me.legendPanel.Controls.Add(Me.legendTitle)
        Me.legendPanel.Controls.Add(Me.legendDataGridView)
        Me.legendPanel.Location = New System.Drawing.Point(2537, 396)
        Me.legendPanel.Name = "legendPanel"
        Me.legendPanel.Size = New System.Drawing.Size(213, 163)
        Me.legendPanel.TabIndex = 38
        Me.legendPanel.Visible = False
        '
        'closeLegendButton
        '
        Me.closeLegendButton.Location = New System.Drawing.Point(163, 4)
        Me.closeLegendButton.Margin = New System.Windows.Forms.Padding(0)
        Me.closeLegendButton.Name = "closeLegendButton"
        Me.closeLegendButton.Size = New System.Drawing.Size(38, 42)
        Me.closeLegendButton.TabIndex = 43
        Me.closeLegendButton.Text = "X"
        Me.closeLegendButton.UseVisualStyleBackColor = True
        '
        'legendTitle
        '
        Me.legendTitle.AutoSize = True
        Me.legendTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.legendTitle.ForeColor = System.Drawing.Color.Black
        Me.legendTitle.Location = New System.Drawing.Point(12, 12)
        Me.legendTitle.Name = "legendTitle"
        Me.legendTitle.Size = New System.Drawing.Size(143, 25)
        Me.legendTitle.TabIndex = 42
        Me.legendTitle.Text = "Chart Legend"
        '
        'legendDataGridView
        '
        Me.legendDataGridView.AllowUserToAddRows = False
        Me.legendDataGridView.AllowUserToDeleteRows = False
        Me.legendDataGridView.AllowUserToResizeColumns = False
        Me.legendDataGridView.AllowUserToResizeRows = False
        Me.legendDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.legendDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.legendDataGridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.legendDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.legendDataGridView.ColumnHeadersVisible = False
        Me.legendDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.coloursq, Me.Column1, Me.SeriesName})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.legendDataGridView.DefaultCellStyle = DataGridViewCellStyle1
        Me.legendDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.legendDataGridView.EnableHeadersVisualStyles = False
        Me.legendDataGridView.Location = New System.Drawing.Point(4, 49)
        Me.legendDataGridView.Name = "legendDataGridView"
        Me.legendDataGridView.ReadOnly = True
        Me.legendDataGridView.RowHeadersVisible = False
        Me.legendDataGridView.RowHeadersWidth = 62
        Me.legendDataGridView.RowTemplate.Height = 28
        Me.legendDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.legendDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.legendDataGridView.ShowCellErrors = False
        Me.legendDataGridView.Size = New System.Drawing.Size(206, 106)
        Me.legendDataGridView.TabIndex = 0
        '
        'coloursq
        '
        Me.coloursq.HeaderText = "col"
        Me.coloursq.MinimumWidth = 10
        Me.coloursq.Name = "coloursq"
        Me.coloursq.ReadOnly = True
        Me.coloursq.Width = 10
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 150
        '
        'SeriesName
        '
        Me.SeriesName.HeaderText = "Column2"
        Me.SeriesName.MinimumWidth = 8
        Me.SeriesName.Name = "SeriesName"
        Me.SeriesName.ReadOnly = True
        Me.SeriesName.Visible = False
        Me.SeriesName.Width = 150
        '
        'dataSourceLabel
        '
        Me.dataSourceLabel.AutoSize = True
        Me.dataSourceLabel.Location = New System.Drawing.Point(1360, 4)
        Me.dataSourceLabel.Name = "dataSourceLabel"
        Me.dataSourceLabel.Size = New System.Drawing.Size(113, 20)
        Me.dataSourceLabel.TabIndex = 39
        Me.dataSourceLabel.Text = "No files loaded"
        '
        'binaryProcessingTimer
        '
        Me.binaryProcessingTimer.Interval = 500
        '
        'shadowReportPanel
        '
        Me.shadowReportPanel.BackColor = System.Drawing.Color.White
        Me.shadowReportPanel.Controls.Add(Me.numShadsToProcessLab)
        Me.shadowReportPanel.Controls.Add(Me.Label10)
        Me.shadowReportPanel.Controls.Add(Me.Label8)
        Me.shadowReportPanel.Controls.Add(Me.shadowReportCloseButton)
        Me.shadowReportPanel.Controls.Add(Me.numShadsProcessedLab)
        Me.shadowReportPanel.Controls.Add(Me.shadElapsedTimeLab)
        Me.shadowReportPanel.Controls.Add(Me.shadEndTimeLab)
        Me.shadowReportPanel.Controls.Add(Me.shadStartTimeLab)
        Me.shadowReportPanel.Controls.Add(Me.Label6)
        Me.shadowReportPanel.Controls.Add(Me.Label5)
        Me.shadowReportPanel.Controls.Add(Me.Label4)
        Me.shadowReportPanel.Controls.Add(Me.Label2)
        Me.shadowReportPanel.Controls.Add(Me.Label1)
        Me.shadowReportPanel.Location = New System.Drawing.Point(885, 1419)
        Me.shadowReportPanel.Name = "shadowReportPanel"
        Me.shadowReportPanel.Size = New System.Drawing.Size(428, 207)
        Me.shadowReportPanel.TabIndex = 47
        Me.shadowReportPanel.Visible = False
        '
        'numShadsToProcessLab
        '
        Me.numShadsToProcessLab.AutoSize = True
        Me.numShadsToProcessLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numShadsToProcessLab.Location = New System.Drawing.Point(339, 140)
        Me.numShadsToProcessLab.Name = "numShadsToProcessLab"
        Me.numShadsToProcessLab.Size = New System.Drawing.Size(18, 20)
        Me.numShadsToProcessLab.TabIndex = 47
        Me.numShadsToProcessLab.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(266, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 20)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "of"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(60, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(297, 20)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "(Number of shadow sets x days x  nodes)"
        '
        'shadowReportCloseButton
        '
        Me.shadowReportCloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shadowReportCloseButton.Location = New System.Drawing.Point(383, 13)
        Me.shadowReportCloseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.shadowReportCloseButton.Name = "shadowReportCloseButton"
        Me.shadowReportCloseButton.Size = New System.Drawing.Size(26, 33)
        Me.shadowReportCloseButton.TabIndex = 44
        Me.shadowReportCloseButton.Text = "X"
        Me.shadowReportCloseButton.UseVisualStyleBackColor = True
        '
        'numShadsProcessedLab
        '
        Me.numShadsProcessedLab.AutoSize = True
        Me.numShadsProcessedLab.Location = New System.Drawing.Point(189, 140)
        Me.numShadsProcessedLab.Name = "numShadsProcessedLab"
        Me.numShadsProcessedLab.Size = New System.Drawing.Size(18, 20)
        Me.numShadsProcessedLab.TabIndex = 8
        Me.numShadsProcessedLab.Text = "0"
        '
        'shadElapsedTimeLab
        '
        Me.shadElapsedTimeLab.AutoSize = True
        Me.shadElapsedTimeLab.Location = New System.Drawing.Point(189, 111)
        Me.shadElapsedTimeLab.Name = "shadElapsedTimeLab"
        Me.shadElapsedTimeLab.Size = New System.Drawing.Size(78, 20)
        Me.shadElapsedTimeLab.TabIndex = 7
        Me.shadElapsedTimeLab.Text = "Total time"
        '
        'shadEndTimeLab
        '
        Me.shadEndTimeLab.AutoSize = True
        Me.shadEndTimeLab.Location = New System.Drawing.Point(189, 82)
        Me.shadEndTimeLab.Name = "shadEndTimeLab"
        Me.shadEndTimeLab.Size = New System.Drawing.Size(72, 20)
        Me.shadEndTimeLab.TabIndex = 6
        Me.shadEndTimeLab.Text = "End time"
        '
        'shadStartTimeLab
        '
        Me.shadStartTimeLab.AutoSize = True
        Me.shadStartTimeLab.Location = New System.Drawing.Point(189, 53)
        Me.shadStartTimeLab.Name = "shadStartTimeLab"
        Me.shadStartTimeLab.Size = New System.Drawing.Size(78, 20)
        Me.shadStartTimeLab.TabIndex = 5
        Me.shadStartTimeLab.Text = "Start time"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Number processed"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 20)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Total time (minutes)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "End time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Start time"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(252, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Shadow Processing Report"
        '
        'zoomOutLab
        '
        Me.zoomOutLab.AutoSize = True
        Me.zoomOutLab.Location = New System.Drawing.Point(2557, 865)
        Me.zoomOutLab.Name = "zoomOutLab"
        Me.zoomOutLab.Size = New System.Drawing.Size(80, 20)
        Me.zoomOutLab.TabIndex = 49
        Me.zoomOutLab.Text = "Zoom Out"
        Me.zoomOutLab.Visible = False
        '
        'T4_Chart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(2860, 1705)
        Me.Controls.Add(Me.granularityLab)
        Me.Controls.Add(Me.zoomOutLab)
        Me.Controls.Add(Me.shadowReportPanel)
        Me.Controls.Add(Me.nodesListBox)
        Me.Controls.Add(Me.dataSourceLabel)
        Me.Controls.Add(Me.legendPanel)
        Me.Controls.Add(Me.averageLineChkB)
        Me.Controls.Add(Me.yaxisControlsPanel)
        Me.Controls.Add(Me.multiTimesPanel)
        Me.Controls.Add(Me.chart3DControlsPanel)
        Me.Controls.Add(Me.bottomControlsPanel)
        Me.Controls.Add(Me.t4ChartMenuStrip)
        Me.Controls.Add(Me.SplitContainer)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MainMenuStrip = Me.t4ChartMenuStrip
        Me.Name = "T4_Chart"
        Me.Text = "T4_Chart"
        CType(Me.pChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bottomControlsPanel.ResumeLayout(False)
        Me.bottomControlsPanel.PerformLayout()
        Me.zoomPanel.ResumeLayout(False)
        Me.zoomPanel.PerformLayout()
        Me.zoomControlPanel.ResumeLayout(False)
        Me.zoomControlSplitContainer.Panel1.ResumeLayout(False)
        Me.zoomControlSplitContainer.Panel1.PerformLayout()
        Me.zoomControlSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.zoomControlSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.zoomControlSplitContainer.ResumeLayout(False)
        Me.zoomControlSplitContainerRight.Panel2.ResumeLayout(False)
        Me.zoomControlSplitContainerRight.Panel2.PerformLayout()
        CType(Me.zoomControlSplitContainerRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.zoomControlSplitContainerRight.ResumeLayout(False)
        Me.daysControlPanel.ResumeLayout(False)
        Me.daysControlPanel.PerformLayout()
        Me.timeControlsPanel.ResumeLayout(False)
        Me.timeControlsPanel.PerformLayout()
        Me.selectorPanel2.ResumeLayout(False)
        Me.selectorPanel2.PerformLayout()
        Me.selectorPanel1.ResumeLayout(False)
        Me.selectorPanel1.PerformLayout()
        Me.t4ChartMenuStrip.ResumeLayout(False)
        Me.t4ChartMenuStrip.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.Panel2.PerformLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.sidePanelSplitContainer.Panel1.ResumeLayout(False)
        Me.sidePanelSplitContainer.Panel1.PerformLayout()
        Me.sidePanelSplitContainer.Panel2.ResumeLayout(False)
        Me.sidePanelSplitContainer.Panel2.PerformLayout()
        CType(Me.sidePanelSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sidePanelSplitContainer.ResumeLayout(False)
        Me.yaxisControlsPanel.ResumeLayout(False)
        Me.yaxisControlsPanel.PerformLayout()
        Me.multiTimesPanel.ResumeLayout(False)
        Me.multiTimesPanel.PerformLayout()
        Me.mtControlsPanel.ResumeLayout(False)
        CType(Me.timeListDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.chart3DControlsPanel.ResumeLayout(False)
        Me.chart3DControlsPanel.PerformLayout()
        CType(Me.rotationTrB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.inclinationTrB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.perspectiveTrB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.chartContextMenuStrip.ResumeLayout(False)
        Me.legendPanel.ResumeLayout(False)
        Me.legendPanel.PerformLayout()
        CType(Me.legendDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.shadowReportPanel.ResumeLayout(False)
        Me.shadowReportPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
