Partial Class preferencesForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label3 = New System.Windows.Forms.Label
        Me.defaultGB = New System.Windows.Forms.GroupBox
        Me.defaultBackgroundColourP = New System.Windows.Forms.Panel
        Me.defaultForegroundColourP = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.chartColoursGB = New System.Windows.Forms.GroupBox
        Me.customColoursPanel = New System.Windows.Forms.Panel
        Me.addChartColButton = New System.Windows.Forms.Button
        Me.exitButton = New System.Windows.Forms.Button
        Me.prefsTitle = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.titleForegroundColourP = New System.Windows.Forms.Panel
        Me.headingGB = New System.Windows.Forms.GroupBox
        Me.chartLegendForegroundColourP = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.subTitleForegroundColourP = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.formsGB = New System.Windows.Forms.GroupBox
        Me.selectedItemBackgroundColourP = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.defaultControlPanelColourP = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.menuBackgroundColourP = New System.Windows.Forms.Panel
        Me.Label30 = New System.Windows.Forms.Label
        Me.defaultSelectorPanelColourP = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.defaultFormBackgroundColourP = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.quitButton = New System.Windows.Forms.Button
        Me.exitQuitPanel = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.rootFolderTB = New System.Windows.Forms.TextBox
        Me.saveButton = New System.Windows.Forms.Button
        Me.chartTitleFontSizeLab = New System.Windows.Forms.Label
        Me.chartAxisFontSizeLab = New System.Windows.Forms.Label
        Me.fontsGB = New System.Windows.Forms.GroupBox
        Me.infoBoxHeadingFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.infoBoxHeadingFontSizeLab = New System.Windows.Forms.Label
        Me.infoMessagesFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.infoMessagesFontSizeLab = New System.Windows.Forms.Label
        Me.controlsFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.controlsFontSizeLab = New System.Windows.Forms.Label
        Me.menuFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.menuFontSizeLab = New System.Windows.Forms.Label
        Me.chartSubTitleFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.chartSubTitleFontSizeLab = New System.Windows.Forms.Label
        Me.chartLegendFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.chartLegendFontSizeLab = New System.Windows.Forms.Label
        Me.listSelectionFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.chartAxisFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.chartTitleFontSizeTB = New System.Windows.Forms.NumericUpDown
        Me.listSelectionFontSizeLab = New System.Windows.Forms.Label
        Me.unitMapGB = New System.Windows.Forms.GroupBox
        Me.addUnitButton = New System.Windows.Forms.Button
        Me.unitsDGV = New System.Windows.Forms.DataGridView
        Me.csvEntry = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.displayUnit = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.categoryMapGB = New System.Windows.Forms.GroupBox
        Me.catRestictLabel = New System.Windows.Forms.Label
        Me.categoriesDGV = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.addDisplayMapButton = New System.Windows.Forms.Button
        Me.chartColoursCB = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.customChartColoursContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.changeColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.deleteColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.moveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.moveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.customChartGBContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.customColourAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.customColourClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.unitMapContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addNewUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.editUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.deleteUnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.clearAllUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.unitUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.unitDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.categoryNameContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addNewCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.editCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.deleteCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.clearAllCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.setInitialClassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.initialClassTB = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.initialFieldTB = New System.Windows.Forms.TextBox
        Me.rootFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.setCurrentInitialButton = New System.Windows.Forms.Button
        Me.iMaxGB = New System.Windows.Forms.GroupBox
        Me.iMaxFieldsDGV = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.scalingType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.addIntelligentMaxButton = New System.Windows.Forms.Button
        Me.iMaxContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addNewIMaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.editIMaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.deleteIMaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.clearIMaxBaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.recipesGB = New System.Windows.Forms.GroupBox
        Me.recipeDGV = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fullFileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.recipeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.deleteRecipeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.clearRecipeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.shadowsGB = New System.Windows.Forms.GroupBox
        Me.modifyShadowDefinitionsButton = New System.Windows.Forms.Button
        Me.shadowDefsDGV = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.shadowDefsContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.shadDefDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.shadDefClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.customClassManageButton = New System.Windows.Forms.Button
        Me.customClassGB = New System.Windows.Forms.GroupBox
        Me.customClassesDGV = New System.Windows.Forms.DataGridView
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.classes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.preferencesTabControl = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.duplicateFillRB = New System.Windows.Forms.RadioButton
        Me.zeroFillRB = New System.Windows.Forms.RadioButton
        Me.loadOption_smoothTimes_CB = New System.Windows.Forms.CheckBox
        Me.loadOption_rejectDuplicates_CB = New System.Windows.Forms.CheckBox
        Me.loadOption_fillGaps_CB = New System.Windows.Forms.CheckBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.maxSeriesCB = New System.Windows.Forms.ComboBox
        Me.numPreselectedCB = New System.Windows.Forms.ComboBox
        Me.numFieldsCB = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.defaultGB.SuspendLayout()
        Me.chartColoursGB.SuspendLayout()
        Me.headingGB.SuspendLayout()
        Me.formsGB.SuspendLayout()
        Me.exitQuitPanel.SuspendLayout()
        Me.fontsGB.SuspendLayout()
        CType(Me.infoBoxHeadingFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.infoMessagesFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.controlsFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.menuFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartSubTitleFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartLegendFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.listSelectionFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartAxisFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartTitleFontSizeTB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.unitMapGB.SuspendLayout()
        CType(Me.unitsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.categoryMapGB.SuspendLayout()
        CType(Me.categoriesDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.customChartColoursContextMenuStrip.SuspendLayout()
        Me.customChartGBContextMenuStrip.SuspendLayout()
        Me.unitMapContextMenuStrip.SuspendLayout()
        Me.categoryNameContextMenuStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.iMaxGB.SuspendLayout()
        CType(Me.iMaxFieldsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.iMaxContextMenuStrip.SuspendLayout()
        Me.recipesGB.SuspendLayout()
        CType(Me.recipeDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.recipeContextMenuStrip.SuspendLayout()
        Me.shadowsGB.SuspendLayout()
        CType(Me.shadowDefsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.shadowDefsContextMenuStrip.SuspendLayout()
        Me.customClassGB.SuspendLayout()
        CType(Me.customClassesDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.preferencesTabControl.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Foreground"
        '
        'defaultGB
        '
        Me.defaultGB.Controls.Add(Me.defaultBackgroundColourP)
        Me.defaultGB.Controls.Add(Me.defaultForegroundColourP)
        Me.defaultGB.Controls.Add(Me.Label2)
        Me.defaultGB.Controls.Add(Me.Label3)
        Me.defaultGB.Location = New System.Drawing.Point(16, 28)
        Me.defaultGB.Name = "defaultGB"
        Me.defaultGB.Size = New System.Drawing.Size(378, 95)
        Me.defaultGB.TabIndex = 0
        Me.defaultGB.TabStop = False
        Me.defaultGB.Text = "Default Colours"
        '
        'defaultBackgroundColourP
        '
        Me.defaultBackgroundColourP.BackColor = System.Drawing.Color.White
        Me.defaultBackgroundColourP.Location = New System.Drawing.Point(246, 57)
        Me.defaultBackgroundColourP.Name = "defaultBackgroundColourP"
        Me.defaultBackgroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.defaultBackgroundColourP.TabIndex = 2
        '
        'defaultForegroundColourP
        '
        Me.defaultForegroundColourP.BackColor = System.Drawing.Color.White
        Me.defaultForegroundColourP.Location = New System.Drawing.Point(246, 22)
        Me.defaultForegroundColourP.Name = "defaultForegroundColourP"
        Me.defaultForegroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.defaultForegroundColourP.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Background"
        '
        'chartColoursGB
        '
        Me.chartColoursGB.BackColor = System.Drawing.Color.White
        Me.chartColoursGB.Controls.Add(Me.customColoursPanel)
        Me.chartColoursGB.Controls.Add(Me.addChartColButton)
        Me.chartColoursGB.Location = New System.Drawing.Point(20, 80)
        Me.chartColoursGB.Name = "chartColoursGB"
        Me.chartColoursGB.Size = New System.Drawing.Size(322, 435)
        Me.chartColoursGB.TabIndex = 5
        Me.chartColoursGB.TabStop = False
        Me.chartColoursGB.Text = "Custom Chart Colours"
        Me.chartColoursGB.Visible = False
        '
        'customColoursPanel
        '
        Me.customColoursPanel.AutoScroll = True
        Me.customColoursPanel.Location = New System.Drawing.Point(4, 31)
        Me.customColoursPanel.Name = "customColoursPanel"
        Me.customColoursPanel.Size = New System.Drawing.Size(312, 325)
        Me.customColoursPanel.TabIndex = 5
        '
        'addChartColButton
        '
        Me.addChartColButton.Location = New System.Drawing.Point(208, 389)
        Me.addChartColButton.Name = "addChartColButton"
        Me.addChartColButton.Size = New System.Drawing.Size(108, 32)
        Me.addChartColButton.TabIndex = 4
        Me.addChartColButton.Text = "Add"
        Me.addChartColButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Location = New System.Drawing.Point(1258, 8)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(108, 32)
        Me.exitButton.TabIndex = 0
        Me.exitButton.Text = "Exit"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(18, 18)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(488, 32)
        Me.prefsTitle.TabIndex = 10
        Me.prefsTitle.Text = "Customisation and Other Preferences"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 20)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Title"
        '
        'titleForegroundColourP
        '
        Me.titleForegroundColourP.BackColor = System.Drawing.Color.White
        Me.titleForegroundColourP.Location = New System.Drawing.Point(246, 22)
        Me.titleForegroundColourP.Name = "titleForegroundColourP"
        Me.titleForegroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.titleForegroundColourP.TabIndex = 0
        '
        'headingGB
        '
        Me.headingGB.Controls.Add(Me.chartLegendForegroundColourP)
        Me.headingGB.Controls.Add(Me.Label8)
        Me.headingGB.Controls.Add(Me.subTitleForegroundColourP)
        Me.headingGB.Controls.Add(Me.Label5)
        Me.headingGB.Controls.Add(Me.titleForegroundColourP)
        Me.headingGB.Controls.Add(Me.Label13)
        Me.headingGB.Location = New System.Drawing.Point(16, 128)
        Me.headingGB.Name = "headingGB"
        Me.headingGB.Size = New System.Drawing.Size(380, 129)
        Me.headingGB.TabIndex = 1
        Me.headingGB.TabStop = False
        Me.headingGB.Text = "Charts"
        '
        'chartLegendForegroundColourP
        '
        Me.chartLegendForegroundColourP.BackColor = System.Drawing.Color.White
        Me.chartLegendForegroundColourP.Location = New System.Drawing.Point(246, 92)
        Me.chartLegendForegroundColourP.Name = "chartLegendForegroundColourP"
        Me.chartLegendForegroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.chartLegendForegroundColourP.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 20)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Legend"
        '
        'subTitleForegroundColourP
        '
        Me.subTitleForegroundColourP.BackColor = System.Drawing.Color.White
        Me.subTitleForegroundColourP.Location = New System.Drawing.Point(246, 57)
        Me.subTitleForegroundColourP.Name = "subTitleForegroundColourP"
        Me.subTitleForegroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.subTitleForegroundColourP.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 20)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Subtitle"
        '
        'formsGB
        '
        Me.formsGB.Controls.Add(Me.selectedItemBackgroundColourP)
        Me.formsGB.Controls.Add(Me.Label9)
        Me.formsGB.Controls.Add(Me.defaultControlPanelColourP)
        Me.formsGB.Controls.Add(Me.Label10)
        Me.formsGB.Controls.Add(Me.menuBackgroundColourP)
        Me.formsGB.Controls.Add(Me.Label30)
        Me.formsGB.Controls.Add(Me.defaultSelectorPanelColourP)
        Me.formsGB.Controls.Add(Me.Label6)
        Me.formsGB.Controls.Add(Me.defaultFormBackgroundColourP)
        Me.formsGB.Controls.Add(Me.Label7)
        Me.formsGB.Location = New System.Drawing.Point(16, 258)
        Me.formsGB.Name = "formsGB"
        Me.formsGB.Size = New System.Drawing.Size(378, 215)
        Me.formsGB.TabIndex = 2
        Me.formsGB.TabStop = False
        Me.formsGB.Text = "Forms"
        '
        'selectedItemBackgroundColourP
        '
        Me.selectedItemBackgroundColourP.BackColor = System.Drawing.Color.LightSkyBlue
        Me.selectedItemBackgroundColourP.Location = New System.Drawing.Point(246, 98)
        Me.selectedItemBackgroundColourP.Name = "selectedItemBackgroundColourP"
        Me.selectedItemBackgroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.selectedItemBackgroundColourP.TabIndex = 24
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(108, 20)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Selected Item"
        '
        'defaultControlPanelColourP
        '
        Me.defaultControlPanelColourP.BackColor = System.Drawing.Color.Ivory
        Me.defaultControlPanelColourP.Location = New System.Drawing.Point(246, 135)
        Me.defaultControlPanelColourP.Name = "defaultControlPanelColourP"
        Me.defaultControlPanelColourP.Size = New System.Drawing.Size(120, 29)
        Me.defaultControlPanelColourP.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Control Panel"
        '
        'menuBackgroundColourP
        '
        Me.menuBackgroundColourP.BackColor = System.Drawing.Color.White
        Me.menuBackgroundColourP.Location = New System.Drawing.Point(246, 172)
        Me.menuBackgroundColourP.Name = "menuBackgroundColourP"
        Me.menuBackgroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.menuBackgroundColourP.TabIndex = 7
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(22, 182)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(139, 20)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "Menu Background"
        '
        'defaultSelectorPanelColourP
        '
        Me.defaultSelectorPanelColourP.BackColor = System.Drawing.Color.Linen
        Me.defaultSelectorPanelColourP.Location = New System.Drawing.Point(246, 62)
        Me.defaultSelectorPanelColourP.Name = "defaultSelectorPanelColourP"
        Me.defaultSelectorPanelColourP.Size = New System.Drawing.Size(120, 29)
        Me.defaultSelectorPanelColourP.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Selection List"
        '
        'defaultFormBackgroundColourP
        '
        Me.defaultFormBackgroundColourP.BackColor = System.Drawing.Color.White
        Me.defaultFormBackgroundColourP.Location = New System.Drawing.Point(246, 25)
        Me.defaultFormBackgroundColourP.Name = "defaultFormBackgroundColourP"
        Me.defaultFormBackgroundColourP.Size = New System.Drawing.Size(120, 29)
        Me.defaultFormBackgroundColourP.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Form Background"
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(1126, 8)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(120, 32)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Cancel"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'exitQuitPanel
        '
        Me.exitQuitPanel.Controls.Add(Me.Label14)
        Me.exitQuitPanel.Controls.Add(Me.rootFolderTB)
        Me.exitQuitPanel.Controls.Add(Me.saveButton)
        Me.exitQuitPanel.Controls.Add(Me.quitButton)
        Me.exitQuitPanel.Controls.Add(Me.exitButton)
        Me.exitQuitPanel.Location = New System.Drawing.Point(14, 668)
        Me.exitQuitPanel.Name = "exitQuitPanel"
        Me.exitQuitPanel.Size = New System.Drawing.Size(1383, 46)
        Me.exitQuitPanel.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(364, 20)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Base Folder (Recipe && Shadow Definition Folders)"
        '
        'rootFolderTB
        '
        Me.rootFolderTB.Location = New System.Drawing.Point(399, 9)
        Me.rootFolderTB.Name = "rootFolderTB"
        Me.rootFolderTB.Size = New System.Drawing.Size(500, 26)
        Me.rootFolderTB.TabIndex = 17
        '
        'saveButton
        '
        Me.saveButton.Location = New System.Drawing.Point(970, 8)
        Me.saveButton.Name = "saveButton"
        Me.saveButton.Size = New System.Drawing.Size(120, 32)
        Me.saveButton.TabIndex = 2
        Me.saveButton.Text = "Save"
        Me.saveButton.UseVisualStyleBackColor = True
        '
        'chartTitleFontSizeLab
        '
        Me.chartTitleFontSizeLab.AutoSize = True
        Me.chartTitleFontSizeLab.Location = New System.Drawing.Point(28, 29)
        Me.chartTitleFontSizeLab.Name = "chartTitleFontSizeLab"
        Me.chartTitleFontSizeLab.Size = New System.Drawing.Size(116, 20)
        Me.chartTitleFontSizeLab.TabIndex = 27
        Me.chartTitleFontSizeLab.Text = "Chart Title Size"
        '
        'chartAxisFontSizeLab
        '
        Me.chartAxisFontSizeLab.AutoSize = True
        Me.chartAxisFontSizeLab.Location = New System.Drawing.Point(28, 142)
        Me.chartAxisFontSizeLab.Name = "chartAxisFontSizeLab"
        Me.chartAxisFontSizeLab.Size = New System.Drawing.Size(81, 20)
        Me.chartAxisFontSizeLab.TabIndex = 28
        Me.chartAxisFontSizeLab.Text = "Chart Axis"
        '
        'fontsGB
        '
        Me.fontsGB.Controls.Add(Me.infoBoxHeadingFontSizeTB)
        Me.fontsGB.Controls.Add(Me.infoBoxHeadingFontSizeLab)
        Me.fontsGB.Controls.Add(Me.infoMessagesFontSizeTB)
        Me.fontsGB.Controls.Add(Me.infoMessagesFontSizeLab)
        Me.fontsGB.Controls.Add(Me.controlsFontSizeTB)
        Me.fontsGB.Controls.Add(Me.controlsFontSizeLab)
        Me.fontsGB.Controls.Add(Me.menuFontSizeTB)
        Me.fontsGB.Controls.Add(Me.menuFontSizeLab)
        Me.fontsGB.Controls.Add(Me.chartSubTitleFontSizeTB)
        Me.fontsGB.Controls.Add(Me.chartSubTitleFontSizeLab)
        Me.fontsGB.Controls.Add(Me.chartLegendFontSizeTB)
        Me.fontsGB.Controls.Add(Me.chartLegendFontSizeLab)
        Me.fontsGB.Controls.Add(Me.listSelectionFontSizeTB)
        Me.fontsGB.Controls.Add(Me.chartAxisFontSizeTB)
        Me.fontsGB.Controls.Add(Me.chartTitleFontSizeTB)
        Me.fontsGB.Controls.Add(Me.listSelectionFontSizeLab)
        Me.fontsGB.Controls.Add(Me.chartTitleFontSizeLab)
        Me.fontsGB.Controls.Add(Me.chartAxisFontSizeLab)
        Me.fontsGB.Location = New System.Drawing.Point(874, 12)
        Me.fontsGB.Name = "fontsGB"
        Me.fontsGB.Size = New System.Drawing.Size(399, 368)
        Me.fontsGB.TabIndex = 6
        Me.fontsGB.TabStop = False
        Me.fontsGB.Text = "Fonts"
        '
        'infoBoxHeadingFontSizeTB
        '
        Me.infoBoxHeadingFontSizeTB.Location = New System.Drawing.Point(262, 328)
        Me.infoBoxHeadingFontSizeTB.Name = "infoBoxHeadingFontSizeTB"
        Me.infoBoxHeadingFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.infoBoxHeadingFontSizeTB.TabIndex = 41
        '
        'infoBoxHeadingFontSizeLab
        '
        Me.infoBoxHeadingFontSizeLab.AutoSize = True
        Me.infoBoxHeadingFontSizeLab.Location = New System.Drawing.Point(28, 326)
        Me.infoBoxHeadingFontSizeLab.Name = "infoBoxHeadingFontSizeLab"
        Me.infoBoxHeadingFontSizeLab.Size = New System.Drawing.Size(132, 20)
        Me.infoBoxHeadingFontSizeLab.TabIndex = 40
        Me.infoBoxHeadingFontSizeLab.Text = "Info Box Heading"
        '
        'infoMessagesFontSizeTB
        '
        Me.infoMessagesFontSizeTB.Location = New System.Drawing.Point(262, 289)
        Me.infoMessagesFontSizeTB.Name = "infoMessagesFontSizeTB"
        Me.infoMessagesFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.infoMessagesFontSizeTB.TabIndex = 38
        '
        'infoMessagesFontSizeLab
        '
        Me.infoMessagesFontSizeLab.AutoSize = True
        Me.infoMessagesFontSizeLab.Location = New System.Drawing.Point(28, 289)
        Me.infoMessagesFontSizeLab.Name = "infoMessagesFontSizeLab"
        Me.infoMessagesFontSizeLab.Size = New System.Drawing.Size(114, 20)
        Me.infoMessagesFontSizeLab.TabIndex = 39
        Me.infoMessagesFontSizeLab.Text = "Info Messages"
        '
        'controlsFontSizeTB
        '
        Me.controlsFontSizeTB.Location = New System.Drawing.Point(262, 252)
        Me.controlsFontSizeTB.Name = "controlsFontSizeTB"
        Me.controlsFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.controlsFontSizeTB.TabIndex = 36
        '
        'controlsFontSizeLab
        '
        Me.controlsFontSizeLab.AutoSize = True
        Me.controlsFontSizeLab.Location = New System.Drawing.Point(28, 252)
        Me.controlsFontSizeLab.Name = "controlsFontSizeLab"
        Me.controlsFontSizeLab.Size = New System.Drawing.Size(127, 20)
        Me.controlsFontSizeLab.TabIndex = 37
        Me.controlsFontSizeLab.Text = "Labels \ Controls"
        '
        'menuFontSizeTB
        '
        Me.menuFontSizeTB.Location = New System.Drawing.Point(262, 214)
        Me.menuFontSizeTB.Name = "menuFontSizeTB"
        Me.menuFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.menuFontSizeTB.TabIndex = 34
        '
        'menuFontSizeLab
        '
        Me.menuFontSizeLab.AutoSize = True
        Me.menuFontSizeLab.Location = New System.Drawing.Point(28, 215)
        Me.menuFontSizeLab.Name = "menuFontSizeLab"
        Me.menuFontSizeLab.Size = New System.Drawing.Size(57, 20)
        Me.menuFontSizeLab.TabIndex = 35
        Me.menuFontSizeLab.Text = "Menus"
        '
        'chartSubTitleFontSizeTB
        '
        Me.chartSubTitleFontSizeTB.Location = New System.Drawing.Point(262, 62)
        Me.chartSubTitleFontSizeTB.Name = "chartSubTitleFontSizeTB"
        Me.chartSubTitleFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.chartSubTitleFontSizeTB.TabIndex = 32
        '
        'chartSubTitleFontSizeLab
        '
        Me.chartSubTitleFontSizeLab.AutoSize = True
        Me.chartSubTitleFontSizeLab.Location = New System.Drawing.Point(28, 68)
        Me.chartSubTitleFontSizeLab.Name = "chartSubTitleFontSizeLab"
        Me.chartSubTitleFontSizeLab.Size = New System.Drawing.Size(141, 20)
        Me.chartSubTitleFontSizeLab.TabIndex = 33
        Me.chartSubTitleFontSizeLab.Text = "Chart Subtitle Size"
        '
        'chartLegendFontSizeTB
        '
        Me.chartLegendFontSizeTB.Location = New System.Drawing.Point(262, 100)
        Me.chartLegendFontSizeTB.Name = "chartLegendFontSizeTB"
        Me.chartLegendFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.chartLegendFontSizeTB.TabIndex = 31
        '
        'chartLegendFontSizeLab
        '
        Me.chartLegendFontSizeLab.AutoSize = True
        Me.chartLegendFontSizeLab.Location = New System.Drawing.Point(28, 105)
        Me.chartLegendFontSizeLab.Name = "chartLegendFontSizeLab"
        Me.chartLegendFontSizeLab.Size = New System.Drawing.Size(141, 20)
        Me.chartLegendFontSizeLab.TabIndex = 30
        Me.chartLegendFontSizeLab.Text = "Chart Legend Size"
        '
        'listSelectionFontSizeTB
        '
        Me.listSelectionFontSizeTB.Location = New System.Drawing.Point(262, 175)
        Me.listSelectionFontSizeTB.Name = "listSelectionFontSizeTB"
        Me.listSelectionFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.listSelectionFontSizeTB.TabIndex = 2
        '
        'chartAxisFontSizeTB
        '
        Me.chartAxisFontSizeTB.Location = New System.Drawing.Point(262, 138)
        Me.chartAxisFontSizeTB.Name = "chartAxisFontSizeTB"
        Me.chartAxisFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.chartAxisFontSizeTB.TabIndex = 1
        '
        'chartTitleFontSizeTB
        '
        Me.chartTitleFontSizeTB.Location = New System.Drawing.Point(262, 25)
        Me.chartTitleFontSizeTB.Name = "chartTitleFontSizeTB"
        Me.chartTitleFontSizeTB.Size = New System.Drawing.Size(76, 26)
        Me.chartTitleFontSizeTB.TabIndex = 0
        '
        'listSelectionFontSizeLab
        '
        Me.listSelectionFontSizeLab.AutoSize = True
        Me.listSelectionFontSizeLab.Location = New System.Drawing.Point(28, 178)
        Me.listSelectionFontSizeLab.Name = "listSelectionFontSizeLab"
        Me.listSelectionFontSizeLab.Size = New System.Drawing.Size(160, 20)
        Me.listSelectionFontSizeLab.TabIndex = 29
        Me.listSelectionFontSizeLab.Text = "List / Selection Boxes"
        '
        'unitMapGB
        '
        Me.unitMapGB.Controls.Add(Me.addUnitButton)
        Me.unitMapGB.Controls.Add(Me.unitsDGV)
        Me.unitMapGB.Location = New System.Drawing.Point(20, 34)
        Me.unitMapGB.Name = "unitMapGB"
        Me.unitMapGB.Size = New System.Drawing.Size(400, 894)
        Me.unitMapGB.TabIndex = 6
        Me.unitMapGB.TabStop = False
        Me.unitMapGB.Text = "Units Mapping (Order specific)"
        '
        'addUnitButton
        '
        Me.addUnitButton.Location = New System.Drawing.Point(273, 848)
        Me.addUnitButton.Name = "addUnitButton"
        Me.addUnitButton.Size = New System.Drawing.Size(108, 32)
        Me.addUnitButton.TabIndex = 2
        Me.addUnitButton.Text = "Add"
        Me.addUnitButton.UseVisualStyleBackColor = True
        '
        'unitsDGV
        '
        Me.unitsDGV.AllowUserToAddRows = False
        Me.unitsDGV.AllowUserToDeleteRows = False
        Me.unitsDGV.AllowUserToResizeColumns = False
        Me.unitsDGV.AllowUserToResizeRows = False
        Me.unitsDGV.BackgroundColor = System.Drawing.Color.White
        Me.unitsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.unitsDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.csvEntry, Me.displayUnit})
        Me.unitsDGV.Location = New System.Drawing.Point(8, 34)
        Me.unitsDGV.Name = "unitsDGV"
        Me.unitsDGV.RowHeadersVisible = False
        Me.unitsDGV.RowHeadersWidth = 62
        Me.unitsDGV.RowTemplate.Height = 28
        Me.unitsDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.unitsDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.unitsDGV.Size = New System.Drawing.Size(387, 789)
        Me.unitsDGV.TabIndex = 0
        '
        'csvEntry
        '
        Me.csvEntry.HeaderText = "SearchText"
        Me.csvEntry.MinimumWidth = 8
        Me.csvEntry.Name = "csvEntry"
        Me.csvEntry.Width = 150
        '
        'displayUnit
        '
        Me.displayUnit.HeaderText = "UNIT"
        Me.displayUnit.MinimumWidth = 8
        Me.displayUnit.Name = "displayUnit"
        Me.displayUnit.Width = 150
        '
        'categoryMapGB
        '
        Me.categoryMapGB.Controls.Add(Me.catRestictLabel)
        Me.categoryMapGB.Controls.Add(Me.categoriesDGV)
        Me.categoryMapGB.Controls.Add(Me.addDisplayMapButton)
        Me.categoryMapGB.Location = New System.Drawing.Point(438, 34)
        Me.categoryMapGB.Name = "categoryMapGB"
        Me.categoryMapGB.Size = New System.Drawing.Size(400, 894)
        Me.categoryMapGB.TabIndex = 7
        Me.categoryMapGB.TabStop = False
        Me.categoryMapGB.Text = "Class Display Names"
        '
        'catRestictLabel
        '
        Me.catRestictLabel.AutoSize = True
        Me.catRestictLabel.Location = New System.Drawing.Point(16, 29)
        Me.catRestictLabel.Name = "catRestictLabel"
        Me.catRestictLabel.Size = New System.Drawing.Size(365, 80)
        Me.catRestictLabel.TabIndex = 5
        Me.catRestictLabel.Text = "Note: Network and shadowing classes are handled" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by specific code.  SHADOWING, NETADAP" & _
            "TER" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and NETPROTOCOL classes should not be added" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or modified."
        '
        'categoriesDGV
        '
        Me.categoriesDGV.AllowUserToAddRows = False
        Me.categoriesDGV.AllowUserToDeleteRows = False
        Me.categoriesDGV.AllowUserToResizeColumns = False
        Me.categoriesDGV.AllowUserToResizeRows = False
        Me.categoriesDGV.BackgroundColor = System.Drawing.Color.White
        Me.categoriesDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.categoriesDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column2})
        Me.categoriesDGV.Location = New System.Drawing.Point(8, 122)
        Me.categoriesDGV.Name = "categoriesDGV"
        Me.categoriesDGV.RowHeadersVisible = False
        Me.categoriesDGV.RowHeadersWidth = 62
        Me.categoriesDGV.RowTemplate.Height = 28
        Me.categoriesDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.categoriesDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.categoriesDGV.Size = New System.Drawing.Size(390, 702)
        Me.categoriesDGV.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "SearchText"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Item Title"
        Me.Column2.MinimumWidth = 8
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'addDisplayMapButton
        '
        Me.addDisplayMapButton.Location = New System.Drawing.Point(286, 848)
        Me.addDisplayMapButton.Name = "addDisplayMapButton"
        Me.addDisplayMapButton.Size = New System.Drawing.Size(108, 32)
        Me.addDisplayMapButton.TabIndex = 4
        Me.addDisplayMapButton.Text = "Add"
        Me.addDisplayMapButton.UseVisualStyleBackColor = True
        '
        'chartColoursCB
        '
        Me.chartColoursCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chartColoursCB.FormattingEnabled = True
        Me.chartColoursCB.Location = New System.Drawing.Point(18, 43)
        Me.chartColoursCB.Name = "chartColoursCB"
        Me.chartColoursCB.Size = New System.Drawing.Size(184, 28)
        Me.chartColoursCB.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 20)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Chart Series Colour Set"
        '
        'customChartColoursContextMenuStrip
        '
        Me.customChartColoursContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.customChartColoursContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.changeColourToolStripMenuItem, Me.deleteColourToolStripMenuItem, Me.ToolStripSeparator1, Me.moveUpToolStripMenuItem, Me.moveDownToolStripMenuItem})
        Me.customChartColoursContextMenuStrip.Name = "customChartContextMenuStrip"
        Me.customChartColoursContextMenuStrip.Size = New System.Drawing.Size(203, 138)
        '
        'changeColourToolStripMenuItem
        '
        Me.changeColourToolStripMenuItem.Name = "changeColourToolStripMenuItem"
        Me.changeColourToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.changeColourToolStripMenuItem.Text = "Change Colour"
        '
        'deleteColourToolStripMenuItem
        '
        Me.deleteColourToolStripMenuItem.Name = "deleteColourToolStripMenuItem"
        Me.deleteColourToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.deleteColourToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'moveUpToolStripMenuItem
        '
        Me.moveUpToolStripMenuItem.Name = "moveUpToolStripMenuItem"
        Me.moveUpToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.moveUpToolStripMenuItem.Text = "Up"
        '
        'moveDownToolStripMenuItem
        '
        Me.moveDownToolStripMenuItem.Name = "moveDownToolStripMenuItem"
        Me.moveDownToolStripMenuItem.Size = New System.Drawing.Size(202, 32)
        Me.moveDownToolStripMenuItem.Text = "Down"
        '
        'customChartGBContextMenuStrip
        '
        Me.customChartGBContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.customChartGBContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.customColourAddToolStripMenuItem, Me.customColourClearToolStripMenuItem})
        Me.customChartGBContextMenuStrip.Name = "customChartGBContextMenuStrip"
        Me.customChartGBContextMenuStrip.Size = New System.Drawing.Size(124, 68)
        '
        'customColourAddToolStripMenuItem
        '
        Me.customColourAddToolStripMenuItem.Name = "customColourAddToolStripMenuItem"
        Me.customColourAddToolStripMenuItem.Size = New System.Drawing.Size(123, 32)
        Me.customColourAddToolStripMenuItem.Text = "Add"
        '
        'customColourClearToolStripMenuItem
        '
        Me.customColourClearToolStripMenuItem.Name = "customColourClearToolStripMenuItem"
        Me.customColourClearToolStripMenuItem.Size = New System.Drawing.Size(123, 32)
        Me.customColourClearToolStripMenuItem.Text = "Clear"
        '
        'unitMapContextMenuStrip
        '
        Me.unitMapContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.unitMapContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addNewUnitToolStripMenuItem, Me.editUnitToolStripMenuItem, Me.deleteUnitToolStripMenuItem, Me.clearAllUnitsToolStripMenuItem, Me.ToolStripSeparator2, Me.unitUpToolStripMenuItem, Me.unitDownToolStripMenuItem})
        Me.unitMapContextMenuStrip.Name = "unitMapContextMenuStrip"
        Me.unitMapContextMenuStrip.Size = New System.Drawing.Size(159, 202)
        '
        'addNewUnitToolStripMenuItem
        '
        Me.addNewUnitToolStripMenuItem.Name = "addNewUnitToolStripMenuItem"
        Me.addNewUnitToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.addNewUnitToolStripMenuItem.Text = "Add New"
        '
        'editUnitToolStripMenuItem
        '
        Me.editUnitToolStripMenuItem.Name = "editUnitToolStripMenuItem"
        Me.editUnitToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.editUnitToolStripMenuItem.Text = "Edit"
        '
        'deleteUnitToolStripMenuItem
        '
        Me.deleteUnitToolStripMenuItem.Name = "deleteUnitToolStripMenuItem"
        Me.deleteUnitToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.deleteUnitToolStripMenuItem.Text = "Delete"
        '
        'clearAllUnitsToolStripMenuItem
        '
        Me.clearAllUnitsToolStripMenuItem.Name = "clearAllUnitsToolStripMenuItem"
        Me.clearAllUnitsToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.clearAllUnitsToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(155, 6)
        '
        'unitUpToolStripMenuItem
        '
        Me.unitUpToolStripMenuItem.Name = "unitUpToolStripMenuItem"
        Me.unitUpToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.unitUpToolStripMenuItem.Text = "Up"
        '
        'unitDownToolStripMenuItem
        '
        Me.unitDownToolStripMenuItem.Name = "unitDownToolStripMenuItem"
        Me.unitDownToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.unitDownToolStripMenuItem.Text = "Down"
        '
        'categoryNameContextMenuStrip
        '
        Me.categoryNameContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.categoryNameContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addNewCategoryToolStripMenuItem, Me.editCategoryToolStripMenuItem, Me.ToolStripSeparator3, Me.deleteCategoryToolStripMenuItem, Me.clearAllCategoryToolStripMenuItem, Me.ToolStripSeparator4, Me.setInitialClassToolStripMenuItem})
        Me.categoryNameContextMenuStrip.Name = "categoryNameContextMenuStrip"
        Me.categoryNameContextMenuStrip.Size = New System.Drawing.Size(220, 176)
        '
        'addNewCategoryToolStripMenuItem
        '
        Me.addNewCategoryToolStripMenuItem.Name = "addNewCategoryToolStripMenuItem"
        Me.addNewCategoryToolStripMenuItem.Size = New System.Drawing.Size(219, 32)
        Me.addNewCategoryToolStripMenuItem.Text = "Add New"
        '
        'editCategoryToolStripMenuItem
        '
        Me.editCategoryToolStripMenuItem.Name = "editCategoryToolStripMenuItem"
        Me.editCategoryToolStripMenuItem.Size = New System.Drawing.Size(219, 32)
        Me.editCategoryToolStripMenuItem.Text = "Edit"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(216, 6)
        '
        'deleteCategoryToolStripMenuItem
        '
        Me.deleteCategoryToolStripMenuItem.Name = "deleteCategoryToolStripMenuItem"
        Me.deleteCategoryToolStripMenuItem.Size = New System.Drawing.Size(219, 32)
        Me.deleteCategoryToolStripMenuItem.Text = "Delete"
        '
        'clearAllCategoryToolStripMenuItem
        '
        Me.clearAllCategoryToolStripMenuItem.Name = "clearAllCategoryToolStripMenuItem"
        Me.clearAllCategoryToolStripMenuItem.Size = New System.Drawing.Size(219, 32)
        Me.clearAllCategoryToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(216, 6)
        '
        'setInitialClassToolStripMenuItem
        '
        Me.setInitialClassToolStripMenuItem.Name = "setInitialClassToolStripMenuItem"
        Me.setInitialClassToolStripMenuItem.Size = New System.Drawing.Size(219, 32)
        Me.setInitialClassToolStripMenuItem.Text = "Set as initial class"
        '
        'initialClassTB
        '
        Me.initialClassTB.Location = New System.Drawing.Point(10, 65)
        Me.initialClassTB.Name = "initialClassTB"
        Me.initialClassTB.Size = New System.Drawing.Size(172, 26)
        Me.initialClassTB.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Initial Class (if available)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(220, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "......Initial Field"
        '
        'initialFieldTB
        '
        Me.initialFieldTB.Location = New System.Drawing.Point(225, 65)
        Me.initialFieldTB.Name = "initialFieldTB"
        Me.initialFieldTB.Size = New System.Drawing.Size(180, 26)
        Me.initialFieldTB.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.formsGB)
        Me.GroupBox1.Controls.Add(Me.defaultGB)
        Me.GroupBox1.Controls.Add(Me.headingGB)
        Me.GroupBox1.Location = New System.Drawing.Point(393, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 503)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General Appearance"
        '
        'setCurrentInitialButton
        '
        Me.setCurrentInitialButton.Location = New System.Drawing.Point(297, 105)
        Me.setCurrentInitialButton.Name = "setCurrentInitialButton"
        Me.setCurrentInitialButton.Size = New System.Drawing.Size(108, 32)
        Me.setCurrentInitialButton.TabIndex = 3
        Me.setCurrentInitialButton.Text = "Set Current"
        Me.setCurrentInitialButton.UseVisualStyleBackColor = True
        '
        'iMaxGB
        '
        Me.iMaxGB.Controls.Add(Me.iMaxFieldsDGV)
        Me.iMaxGB.Controls.Add(Me.addIntelligentMaxButton)
        Me.iMaxGB.Location = New System.Drawing.Point(860, 212)
        Me.iMaxGB.Name = "iMaxGB"
        Me.iMaxGB.Size = New System.Drawing.Size(432, 398)
        Me.iMaxGB.TabIndex = 20
        Me.iMaxGB.TabStop = False
        Me.iMaxGB.Text = """System Max"" Fields"
        '
        'iMaxFieldsDGV
        '
        Me.iMaxFieldsDGV.AllowUserToAddRows = False
        Me.iMaxFieldsDGV.AllowUserToDeleteRows = False
        Me.iMaxFieldsDGV.AllowUserToResizeColumns = False
        Me.iMaxFieldsDGV.AllowUserToResizeRows = False
        Me.iMaxFieldsDGV.BackgroundColor = System.Drawing.Color.White
        Me.iMaxFieldsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.iMaxFieldsDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.scalingType})
        Me.iMaxFieldsDGV.Location = New System.Drawing.Point(10, 38)
        Me.iMaxFieldsDGV.Name = "iMaxFieldsDGV"
        Me.iMaxFieldsDGV.RowHeadersVisible = False
        Me.iMaxFieldsDGV.RowHeadersWidth = 62
        Me.iMaxFieldsDGV.RowTemplate.Height = 28
        Me.iMaxFieldsDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.iMaxFieldsDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.iMaxFieldsDGV.Size = New System.Drawing.Size(404, 308)
        Me.iMaxFieldsDGV.TabIndex = 1
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Field"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 150
        '
        'scalingType
        '
        Me.scalingType.HeaderText = "Type"
        Me.scalingType.MinimumWidth = 8
        Me.scalingType.Name = "scalingType"
        Me.scalingType.Width = 150
        '
        'addIntelligentMaxButton
        '
        Me.addIntelligentMaxButton.Location = New System.Drawing.Point(298, 352)
        Me.addIntelligentMaxButton.Name = "addIntelligentMaxButton"
        Me.addIntelligentMaxButton.Size = New System.Drawing.Size(108, 32)
        Me.addIntelligentMaxButton.TabIndex = 4
        Me.addIntelligentMaxButton.Text = "Add"
        Me.addIntelligentMaxButton.UseVisualStyleBackColor = True
        '
        'iMaxContextMenuStrip
        '
        Me.iMaxContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.iMaxContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addNewIMaxToolStripMenuItem, Me.editIMaxToolStripMenuItem, Me.deleteIMaxToolStripMenuItem, Me.clearIMaxBaseToolStripMenuItem})
        Me.iMaxContextMenuStrip.Name = "unitMapContextMenuStrip"
        Me.iMaxContextMenuStrip.Size = New System.Drawing.Size(159, 132)
        '
        'addNewIMaxToolStripMenuItem
        '
        Me.addNewIMaxToolStripMenuItem.Name = "addNewIMaxToolStripMenuItem"
        Me.addNewIMaxToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.addNewIMaxToolStripMenuItem.Text = "Add New"
        '
        'editIMaxToolStripMenuItem
        '
        Me.editIMaxToolStripMenuItem.Name = "editIMaxToolStripMenuItem"
        Me.editIMaxToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.editIMaxToolStripMenuItem.Text = "Edit"
        '
        'deleteIMaxToolStripMenuItem
        '
        Me.deleteIMaxToolStripMenuItem.Name = "deleteIMaxToolStripMenuItem"
        Me.deleteIMaxToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.deleteIMaxToolStripMenuItem.Text = "Delete"
        '
        'clearIMaxBaseToolStripMenuItem
        '
        Me.clearIMaxBaseToolStripMenuItem.Name = "clearIMaxBaseToolStripMenuItem"
        Me.clearIMaxBaseToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.clearIMaxBaseToolStripMenuItem.Text = "Clear"
        '
        'recipesGB
        '
        Me.recipesGB.Controls.Add(Me.recipeDGV)
        Me.recipesGB.Location = New System.Drawing.Point(24, 18)
        Me.recipesGB.Name = "recipesGB"
        Me.recipesGB.Size = New System.Drawing.Size(400, 665)
        Me.recipesGB.TabIndex = 21
        Me.recipesGB.TabStop = False
        Me.recipesGB.Text = "Recipes"
        '
        'recipeDGV
        '
        Me.recipeDGV.AllowUserToAddRows = False
        Me.recipeDGV.AllowUserToDeleteRows = False
        Me.recipeDGV.AllowUserToResizeColumns = False
        Me.recipeDGV.AllowUserToResizeRows = False
        Me.recipeDGV.BackgroundColor = System.Drawing.Color.White
        Me.recipeDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.recipeDGV.ColumnHeadersVisible = False
        Me.recipeDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.fullFileName})
        Me.recipeDGV.Location = New System.Drawing.Point(4, 26)
        Me.recipeDGV.Name = "recipeDGV"
        Me.recipeDGV.RowHeadersVisible = False
        Me.recipeDGV.RowHeadersWidth = 62
        Me.recipeDGV.RowTemplate.Height = 28
        Me.recipeDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.recipeDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.recipeDGV.Size = New System.Drawing.Size(390, 606)
        Me.recipeDGV.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Recipe"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'fullFileName
        '
        Me.fullFileName.HeaderText = "Column2"
        Me.fullFileName.MinimumWidth = 8
        Me.fullFileName.Name = "fullFileName"
        Me.fullFileName.Visible = False
        Me.fullFileName.Width = 150
        '
        'recipeContextMenuStrip
        '
        Me.recipeContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.recipeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deleteRecipeToolStripMenuItem, Me.clearRecipeToolStripMenuItem})
        Me.recipeContextMenuStrip.Name = "recipeContextMenuStrip"
        Me.recipeContextMenuStrip.Size = New System.Drawing.Size(135, 68)
        '
        'deleteRecipeToolStripMenuItem
        '
        Me.deleteRecipeToolStripMenuItem.Name = "deleteRecipeToolStripMenuItem"
        Me.deleteRecipeToolStripMenuItem.Size = New System.Drawing.Size(134, 32)
        Me.deleteRecipeToolStripMenuItem.Text = "Delete"
        '
        'clearRecipeToolStripMenuItem
        '
        Me.clearRecipeToolStripMenuItem.Name = "clearRecipeToolStripMenuItem"
        Me.clearRecipeToolStripMenuItem.Size = New System.Drawing.Size(134, 32)
        Me.clearRecipeToolStripMenuItem.Text = "Clear"
        '
        'shadowsGB
        '
        Me.shadowsGB.Controls.Add(Me.modifyShadowDefinitionsButton)
        Me.shadowsGB.Controls.Add(Me.shadowDefsDGV)
        Me.shadowsGB.Location = New System.Drawing.Point(430, 18)
        Me.shadowsGB.Name = "shadowsGB"
        Me.shadowsGB.Size = New System.Drawing.Size(400, 655)
        Me.shadowsGB.TabIndex = 22
        Me.shadowsGB.TabStop = False
        Me.shadowsGB.Text = "Shadow Set Definitions"
        '
        'modifyShadowDefinitionsButton
        '
        Me.modifyShadowDefinitionsButton.Location = New System.Drawing.Point(252, 34)
        Me.modifyShadowDefinitionsButton.Name = "modifyShadowDefinitionsButton"
        Me.modifyShadowDefinitionsButton.Size = New System.Drawing.Size(142, 32)
        Me.modifyShadowDefinitionsButton.TabIndex = 26
        Me.modifyShadowDefinitionsButton.Text = "Modify"
        Me.modifyShadowDefinitionsButton.UseVisualStyleBackColor = True
        '
        'shadowDefsDGV
        '
        Me.shadowDefsDGV.AllowUserToAddRows = False
        Me.shadowDefsDGV.AllowUserToDeleteRows = False
        Me.shadowDefsDGV.AllowUserToResizeColumns = False
        Me.shadowDefsDGV.AllowUserToResizeRows = False
        Me.shadowDefsDGV.BackgroundColor = System.Drawing.Color.White
        Me.shadowDefsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.shadowDefsDGV.ColumnHeadersVisible = False
        Me.shadowDefsDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.shadowDefsDGV.Location = New System.Drawing.Point(4, 80)
        Me.shadowDefsDGV.Name = "shadowDefsDGV"
        Me.shadowDefsDGV.RowHeadersVisible = False
        Me.shadowDefsDGV.RowHeadersWidth = 62
        Me.shadowDefsDGV.RowTemplate.Height = 28
        Me.shadowDefsDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shadowDefsDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.shadowDefsDGV.Size = New System.Drawing.Size(390, 552)
        Me.shadowDefsDGV.TabIndex = 1
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Recipe"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 150
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 150
        '
        'shadowDefsContextMenuStrip
        '
        Me.shadowDefsContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.shadowDefsContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.shadDefDeleteToolStripMenuItem, Me.shadDefClearToolStripMenuItem})
        Me.shadowDefsContextMenuStrip.Name = "recipeContextMenuStrip"
        Me.shadowDefsContextMenuStrip.Size = New System.Drawing.Size(135, 68)
        '
        'shadDefDeleteToolStripMenuItem
        '
        Me.shadDefDeleteToolStripMenuItem.Name = "shadDefDeleteToolStripMenuItem"
        Me.shadDefDeleteToolStripMenuItem.Size = New System.Drawing.Size(134, 32)
        Me.shadDefDeleteToolStripMenuItem.Text = "Delete"
        '
        'shadDefClearToolStripMenuItem
        '
        Me.shadDefClearToolStripMenuItem.Name = "shadDefClearToolStripMenuItem"
        Me.shadDefClearToolStripMenuItem.Size = New System.Drawing.Size(134, 32)
        Me.shadDefClearToolStripMenuItem.Text = "Clear"
        '
        'customClassManageButton
        '
        Me.customClassManageButton.Location = New System.Drawing.Point(274, 34)
        Me.customClassManageButton.Name = "customClassManageButton"
        Me.customClassManageButton.Size = New System.Drawing.Size(142, 32)
        Me.customClassManageButton.TabIndex = 3
        Me.customClassManageButton.Text = "Manage"
        Me.customClassManageButton.UseVisualStyleBackColor = True
        '
        'customClassGB
        '
        Me.customClassGB.Controls.Add(Me.customClassesDGV)
        Me.customClassGB.Controls.Add(Me.customClassManageButton)
        Me.customClassGB.Location = New System.Drawing.Point(860, 18)
        Me.customClassGB.Name = "customClassGB"
        Me.customClassGB.Size = New System.Drawing.Size(450, 655)
        Me.customClassGB.TabIndex = 24
        Me.customClassGB.TabStop = False
        Me.customClassGB.Text = "Custom Class Definitions"
        '
        'customClassesDGV
        '
        Me.customClassesDGV.AllowUserToAddRows = False
        Me.customClassesDGV.AllowUserToDeleteRows = False
        Me.customClassesDGV.BackgroundColor = System.Drawing.Color.White
        Me.customClassesDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.customClassesDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.classes})
        Me.customClassesDGV.Location = New System.Drawing.Point(20, 80)
        Me.customClassesDGV.Name = "customClassesDGV"
        Me.customClassesDGV.RowHeadersVisible = False
        Me.customClassesDGV.RowHeadersWidth = 62
        Me.customClassesDGV.RowTemplate.Height = 28
        Me.customClassesDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.customClassesDGV.Size = New System.Drawing.Size(410, 552)
        Me.customClassesDGV.TabIndex = 25
        '
        'Column3
        '
        Me.Column3.HeaderText = "File"
        Me.Column3.MinimumWidth = 8
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 150
        '
        'classes
        '
        Me.classes.HeaderText = "Class"
        Me.classes.MinimumWidth = 8
        Me.classes.Name = "classes"
        Me.classes.Width = 150
        '
        'preferencesTabControl
        '
        Me.preferencesTabControl.Controls.Add(Me.TabPage4)
        Me.preferencesTabControl.Controls.Add(Me.TabPage1)
        Me.preferencesTabControl.Controls.Add(Me.TabPage2)
        Me.preferencesTabControl.Controls.Add(Me.TabPage3)
        Me.preferencesTabControl.Controls.Add(Me.TabPage5)
        Me.preferencesTabControl.Location = New System.Drawing.Point(14, 72)
        Me.preferencesTabControl.Name = "preferencesTabControl"
        Me.preferencesTabControl.SelectedIndex = 0
        Me.preferencesTabControl.Size = New System.Drawing.Size(1384, 566)
        Me.preferencesTabControl.TabIndex = 25
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.duplicateFillRB)
        Me.TabPage4.Controls.Add(Me.zeroFillRB)
        Me.TabPage4.Controls.Add(Me.loadOption_smoothTimes_CB)
        Me.TabPage4.Controls.Add(Me.loadOption_rejectDuplicates_CB)
        Me.TabPage4.Controls.Add(Me.loadOption_fillGaps_CB)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1376, 533)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Load Options"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(117, 401)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(313, 25)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "files are processed individually."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(117, 461)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(546, 25)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "These options are ignored when processing single files."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(117, 302)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(888, 25)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "as the T4 data samples can drift significantly and this causes the charting libra" & _
            "ries difficulty."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(117, 368)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(954, 25)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "If it is critical to view data with the sample times as contained in the .csv fil" & _
            "e it is recommended that"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(117, 335)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(862, 25)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "For very high frequency samples (short sample times) this may cause misleading res" & _
            "ults."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(56, 269)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(1049, 25)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Note: These load options are necessary to ensure that charts from different sourc" & _
            "es can be properly alligned"
        '
        'duplicateFillRB
        '
        Me.duplicateFillRB.AutoSize = True
        Me.duplicateFillRB.Location = New System.Drawing.Point(395, 149)
        Me.duplicateFillRB.Name = "duplicateFillRB"
        Me.duplicateFillRB.Size = New System.Drawing.Size(205, 24)
        Me.duplicateFillRB.TabIndex = 4
        Me.duplicateFillRB.TabStop = True
        Me.duplicateFillRB.Text = "Repeat previous sample"
        Me.duplicateFillRB.UseVisualStyleBackColor = True
        '
        'zeroFillRB
        '
        Me.zeroFillRB.AutoSize = True
        Me.zeroFillRB.Location = New System.Drawing.Point(171, 149)
        Me.zeroFillRB.Name = "zeroFillRB"
        Me.zeroFillRB.Size = New System.Drawing.Size(175, 24)
        Me.zeroFillRB.TabIndex = 3
        Me.zeroFillRB.TabStop = True
        Me.zeroFillRB.Text = "Fill with zero sample"
        Me.zeroFillRB.UseVisualStyleBackColor = True
        '
        'loadOption_smoothTimes_CB
        '
        Me.loadOption_smoothTimes_CB.AutoSize = True
        Me.loadOption_smoothTimes_CB.Location = New System.Drawing.Point(60, 42)
        Me.loadOption_smoothTimes_CB.Name = "loadOption_smoothTimes_CB"
        Me.loadOption_smoothTimes_CB.Size = New System.Drawing.Size(322, 24)
        Me.loadOption_smoothTimes_CB.TabIndex = 2
        Me.loadOption_smoothTimes_CB.Text = "Adjust Sample Times To Nearest Interval"
        Me.loadOption_smoothTimes_CB.UseVisualStyleBackColor = True
        '
        'loadOption_rejectDuplicates_CB
        '
        Me.loadOption_rejectDuplicates_CB.AutoSize = True
        Me.loadOption_rejectDuplicates_CB.Location = New System.Drawing.Point(60, 198)
        Me.loadOption_rejectDuplicates_CB.Name = "loadOption_rejectDuplicates_CB"
        Me.loadOption_rejectDuplicates_CB.Size = New System.Drawing.Size(683, 24)
        Me.loadOption_rejectDuplicates_CB.TabIndex = 1
        Me.loadOption_rejectDuplicates_CB.Text = "Reject Samples With Duplicate Time-Stamps (or two time-stamps in a single sample " & _
            "interval)"
        Me.loadOption_rejectDuplicates_CB.UseVisualStyleBackColor = True
        '
        'loadOption_fillGaps_CB
        '
        Me.loadOption_fillGaps_CB.AutoSize = True
        Me.loadOption_fillGaps_CB.Location = New System.Drawing.Point(60, 98)
        Me.loadOption_fillGaps_CB.Name = "loadOption_fillGaps_CB"
        Me.loadOption_fillGaps_CB.Size = New System.Drawing.Size(155, 24)
        Me.loadOption_fillGaps_CB.TabIndex = 0
        Me.loadOption_fillGaps_CB.Text = "Fill Sample Gaps"
        Me.loadOption_fillGaps_CB.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chartColoursGB)
        Me.TabPage1.Controls.Add(Me.chartColoursCB)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.fontsGB)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1376, 533)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Colours and Fonts"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.categoryMapGB)
        Me.TabPage2.Controls.Add(Me.unitMapGB)
        Me.TabPage2.Controls.Add(Me.iMaxGB)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1376, 533)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Class And Field Controls"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.initialClassTB)
        Me.GroupBox4.Controls.Add(Me.setCurrentInitialButton)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.initialFieldTB)
        Me.GroupBox4.Location = New System.Drawing.Point(860, 34)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(432, 143)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Initial Chart Selection"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.recipesGB)
        Me.TabPage3.Controls.Add(Me.shadowsGB)
        Me.TabPage3.Controls.Add(Me.customClassGB)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1376, 533)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Recipes, Shadow Set Definitions and Custom Classes"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.maxSeriesCB)
        Me.TabPage5.Controls.Add(Me.numPreselectedCB)
        Me.TabPage5.Controls.Add(Me.numFieldsCB)
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.Label21)
        Me.TabPage5.Controls.Add(Me.Label20)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1376, 533)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Limits "
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'maxSeriesCB
        '
        Me.maxSeriesCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.maxSeriesCB.FormattingEnabled = True
        Me.maxSeriesCB.Location = New System.Drawing.Point(444, 128)
        Me.maxSeriesCB.Name = "maxSeriesCB"
        Me.maxSeriesCB.Size = New System.Drawing.Size(124, 28)
        Me.maxSeriesCB.TabIndex = 5
        '
        'numPreselectedCB
        '
        Me.numPreselectedCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.numPreselectedCB.FormattingEnabled = True
        Me.numPreselectedCB.Location = New System.Drawing.Point(444, 82)
        Me.numPreselectedCB.Name = "numPreselectedCB"
        Me.numPreselectedCB.Size = New System.Drawing.Size(124, 28)
        Me.numPreselectedCB.TabIndex = 4
        '
        'numFieldsCB
        '
        Me.numFieldsCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.numFieldsCB.FormattingEnabled = True
        Me.numFieldsCB.Location = New System.Drawing.Point(444, 41)
        Me.numFieldsCB.Name = "numFieldsCB"
        Me.numFieldsCB.Size = New System.Drawing.Size(124, 28)
        Me.numFieldsCB.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(33, 131)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(344, 20)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Maximum Series to Plot (Fields * Nodes * Items)"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(33, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(210, 20)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Maximum Preselected Fields"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(33, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(250, 20)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Maximum number of fields allowed"
        '
        'preferencesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1462, 737)
        Me.Controls.Add(Me.preferencesTabControl)
        Me.Controls.Add(Me.exitQuitPanel)
        Me.Controls.Add(Me.prefsTitle)
        Me.Name = "preferencesForm"
        Me.Text = "Preferences"
        Me.defaultGB.ResumeLayout(False)
        Me.defaultGB.PerformLayout()
        Me.chartColoursGB.ResumeLayout(False)
        Me.headingGB.ResumeLayout(False)
        Me.headingGB.PerformLayout()
        Me.formsGB.ResumeLayout(False)
        Me.formsGB.PerformLayout()
        Me.exitQuitPanel.ResumeLayout(False)
        Me.exitQuitPanel.PerformLayout()
        Me.fontsGB.ResumeLayout(False)
        Me.fontsGB.PerformLayout()
        CType(Me.infoBoxHeadingFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.infoMessagesFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.controlsFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.menuFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartSubTitleFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartLegendFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.listSelectionFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartAxisFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartTitleFontSizeTB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.unitMapGB.ResumeLayout(False)
        CType(Me.unitsDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.categoryMapGB.ResumeLayout(False)
        Me.categoryMapGB.PerformLayout()
        CType(Me.categoriesDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.customChartColoursContextMenuStrip.ResumeLayout(False)
        Me.customChartGBContextMenuStrip.ResumeLayout(False)
        Me.unitMapContextMenuStrip.ResumeLayout(False)
        Me.categoryNameContextMenuStrip.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.iMaxGB.ResumeLayout(False)
        CType(Me.iMaxFieldsDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.iMaxContextMenuStrip.ResumeLayout(False)
        Me.recipesGB.ResumeLayout(False)
        CType(Me.recipeDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.recipeContextMenuStrip.ResumeLayout(False)
        Me.shadowsGB.ResumeLayout(False)
        CType(Me.shadowDefsDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.shadowDefsContextMenuStrip.ResumeLayout(False)
        Me.customClassGB.ResumeLayout(False)
        CType(Me.customClassesDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.preferencesTabControl.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
