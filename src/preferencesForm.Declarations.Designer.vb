Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class preferencesForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents defaultGB As System.Windows.Forms.GroupBox
    Friend WithEvents chartColoursGB As System.Windows.Forms.GroupBox
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents prefsTitle As System.Windows.Forms.Label
    Friend WithEvents defaultForegroundColourP As System.Windows.Forms.Panel
    Friend WithEvents defaultBackgroundColourP As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents titleForegroundColourP As System.Windows.Forms.Panel
    Friend WithEvents headingGB As System.Windows.Forms.GroupBox
    Friend WithEvents formsGB As System.Windows.Forms.GroupBox
    Friend WithEvents defaultSelectorPanelColourP As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents defaultFormBackgroundColourP As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents quitButton As System.Windows.Forms.Button
    Friend WithEvents exitQuitPanel As System.Windows.Forms.Panel
    Friend WithEvents chartTitleFontSizeLab As System.Windows.Forms.Label
    Friend WithEvents chartAxisFontSizeLab As System.Windows.Forms.Label
    Friend WithEvents fontsGB As System.Windows.Forms.GroupBox
    Friend WithEvents listSelectionFontSizeLab As System.Windows.Forms.Label
    Friend WithEvents listSelectionFontSizeTB As System.Windows.Forms.NumericUpDown
    Friend WithEvents chartAxisFontSizeTB As System.Windows.Forms.NumericUpDown
    Friend WithEvents chartTitleFontSizeTB As System.Windows.Forms.NumericUpDown
    Friend WithEvents menuBackgroundColourP As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents chartLegendFontSizeTB As System.Windows.Forms.NumericUpDown
    Friend WithEvents chartLegendFontSizeLab As System.Windows.Forms.Label
    Friend WithEvents unitMapGB As System.Windows.Forms.GroupBox
    Friend WithEvents categoryMapGB As System.Windows.Forms.GroupBox
    Friend WithEvents unitsDGV As System.Windows.Forms.DataGridView
    Friend WithEvents addUnitButton As System.Windows.Forms.Button
    Friend WithEvents csvEntry As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents displayUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents categoriesDGV As System.Windows.Forms.DataGridView
    Friend WithEvents addDisplayMapButton As System.Windows.Forms.Button
    Friend WithEvents chartColoursCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents customChartColoursContextMenuStrip As ContextMenuStrip
    Friend WithEvents changeColourToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents deleteColourToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents moveUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents moveDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents customChartGBContextMenuStrip As ContextMenuStrip
    Friend WithEvents customColourAddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents customColourClearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents unitMapContextMenuStrip As ContextMenuStrip
    Friend WithEvents editUnitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents deleteUnitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents unitUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents unitDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents categoryNameContextMenuStrip As ContextMenuStrip
    Friend WithEvents editCategoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents deleteCategoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents customColoursPanel As Panel
    Friend WithEvents addChartColButton As Button
    Friend WithEvents initialClassTB As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chartLegendForegroundColourP As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents subTitleForegroundColourP As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents chartSubTitleFontSizeTB As NumericUpDown
    Friend WithEvents chartSubTitleFontSizeLab As Label
    Friend WithEvents defaultControlPanelColourP As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents initialFieldTB As TextBox
    Friend WithEvents menuFontSizeTB As NumericUpDown
    Friend WithEvents menuFontSizeLab As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents rootFolderTB As TextBox
    Friend WithEvents rootFolderBrowserDialog As FolderBrowserDialog
    Friend WithEvents infoMessagesFontSizeTB As NumericUpDown
    Friend WithEvents infoMessagesFontSizeLab As Label
    Friend WithEvents controlsFontSizeTB As NumericUpDown
    Friend WithEvents controlsFontSizeLab As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents iMaxGB As GroupBox
    Friend WithEvents iMaxFieldsDGV As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents addIntelligentMaxButton As Button
    Friend WithEvents addNewUnitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents addNewCategoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents iMaxContextMenuStrip As ContextMenuStrip
    Friend WithEvents editIMaxToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents deleteIMaxToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents addNewIMaxToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents scalingType As DataGridViewTextBoxColumn
    Friend WithEvents clearIMaxBaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents clearAllCategoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents clearAllUnitsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents recipesGB As GroupBox
    Friend WithEvents recipeDGV As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents fullFileName As DataGridViewTextBoxColumn
    Friend WithEvents recipeContextMenuStrip As ContextMenuStrip
    Friend WithEvents deleteRecipeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents clearRecipeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents saveButton As Button
    Friend WithEvents setCurrentInitialButton As Button
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents catRestictLabel As Label
    Friend WithEvents shadowsGB As GroupBox
    Friend WithEvents shadowDefsDGV As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents shadowDefsContextMenuStrip As ContextMenuStrip
    Friend WithEvents shadDefDeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents shadDefClearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents infoBoxHeadingFontSizeTB As NumericUpDown
    Friend WithEvents infoBoxHeadingFontSizeLab As Label
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents setInitialClassToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents customClassManageButton As Button
    Friend WithEvents customClassGB As GroupBox
    Friend WithEvents selectedItemBackgroundColourP As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents preferencesTabControl As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents customClassesDGV As DataGridView
    Friend WithEvents modifyShadowDefinitionsButton As Button
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents classes As DataGridViewTextBoxColumn
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents duplicateFillRB As RadioButton
    Friend WithEvents zeroFillRB As RadioButton
    Friend WithEvents loadOption_smoothTimes_CB As CheckBox
    Friend WithEvents loadOption_rejectDuplicates_CB As CheckBox
    Friend WithEvents loadOption_fillGaps_CB As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents maxSeriesCB As ComboBox
    Friend WithEvents numPreselectedCB As ComboBox
    Friend WithEvents numFieldsCB As ComboBox

    Private eventTypeData As DataTable

    Private lastHeadingSelected As String
    Private inputBoxLower, inputBoxLimits, inputBoxStep As Hashtable
    Private errProvider As ErrorProvider
    Private panelSelected As Boolean
    Private colourPanelHeight As Integer = 20, colourPanelGap As Integer = 2
    Private localChartColourList As New List(Of Color)
    Private initialWidth As Integer
    Private textChangeLock As Boolean

End Class
