<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDColourChooser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cancelColourButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.selectedColourPanel = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.titleLabel = New System.Windows.Forms.Label()
        Me.nameLab = New System.Windows.Forms.Label()
        Me.mixerControlsPanel = New System.Windows.Forms.Panel()
        Me.mColour3TB = New System.Windows.Forms.TrackBar()
        Me.mColour2TB = New System.Windows.Forms.TrackBar()
        Me.mColour1TB = New System.Windows.Forms.TrackBar()
        Me.blueHexLab = New System.Windows.Forms.Label()
        Me.greenHexLab = New System.Windows.Forms.Label()
        Me.redHexLab = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mixerValue = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rgbRedRB = New System.Windows.Forms.RadioButton()
        Me.rgbGreenRB = New System.Windows.Forms.RadioButton()
        Me.rgbBlueRB = New System.Windows.Forms.RadioButton()
        Me.moreColoursPanel = New System.Windows.Forms.Panel()
        Me.cellColourValue = New System.Windows.Forms.Label()
        Me.extendedColourDGV = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colour1TB = New System.Windows.Forms.TrackBar()
        Me.lightToDarkRB = New System.Windows.Forms.RadioButton()
        Me.darkToLightRB = New System.Windows.Forms.RadioButton()
        Me.colourPaletteLab = New System.Windows.Forms.Label()
        Me.chooserControlsPanel = New System.Windows.Forms.Panel()
        Me.oldColourPanel = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.addColourListPanel = New System.Windows.Forms.Panel()
        Me.addButton = New System.Windows.Forms.Button()
        Me.mixerRB = New System.Windows.Forms.RadioButton()
        Me.graysRB = New System.Windows.Forms.RadioButton()
        Me.extendedColoursRB = New System.Windows.Forms.RadioButton()
        Me.standardColoursRB = New System.Windows.Forms.RadioButton()
        Me.colourDGV = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grayDGV = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.addColourContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.deleteAddColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.setCurrentAddColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.workingColourPanelLeft = New System.Windows.Forms.Panel()
        Me.workingColourPanelTop = New System.Windows.Forms.Panel()
        Me.workingColourPanelRight = New System.Windows.Forms.Panel()
        Me.workingColourPanelBottom = New System.Windows.Forms.Panel()
        Me.selectedColourPanel.SuspendLayout()
        Me.mixerControlsPanel.SuspendLayout()
        CType(Me.mColour3TB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mColour2TB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mColour1TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.moreColoursPanel.SuspendLayout()
        CType(Me.extendedColourDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colour1TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.chooserControlsPanel.SuspendLayout()
        Me.oldColourPanel.SuspendLayout()
        CType(Me.colourDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grayDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.addColourContextMenuStrip.SuspendLayout()
        Me.workingColourPanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cancelColourButton
        '
        Me.cancelColourButton.Location = New System.Drawing.Point(10, 512)
        Me.cancelColourButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cancelColourButton.Name = "cancelColourButton"
        Me.cancelColourButton.Size = New System.Drawing.Size(87, 35)
        Me.cancelColourButton.TabIndex = 16
        Me.cancelColourButton.Text = "Cancel"
        Me.cancelColourButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(10, 557)
        Me.okButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(87, 35)
        Me.okButton.TabIndex = 15
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'selectedColourPanel
        '
        Me.selectedColourPanel.BackColor = System.Drawing.Color.LightGray
        Me.selectedColourPanel.Controls.Add(Me.Label8)
        Me.selectedColourPanel.Location = New System.Drawing.Point(14, 131)
        Me.selectedColourPanel.Name = "selectedColourPanel"
        Me.selectedColourPanel.Size = New System.Drawing.Size(98, 98)
        Me.selectedColourPanel.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 25)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "New"
        '
        'titleLabel
        '
        Me.titleLabel.AutoSize = True
        Me.titleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titleLabel.Location = New System.Drawing.Point(22, 9)
        Me.titleLabel.Name = "titleLabel"
        Me.titleLabel.Size = New System.Drawing.Size(164, 25)
        Me.titleLabel.TabIndex = 18
        Me.titleLabel.Text = "Colour Chooser"
        '
        'nameLab
        '
        Me.nameLab.AutoSize = True
        Me.nameLab.Location = New System.Drawing.Point(10, 243)
        Me.nameLab.Name = "nameLab"
        Me.nameLab.Size = New System.Drawing.Size(57, 20)
        Me.nameLab.TabIndex = 20
        Me.nameLab.Text = "Label1"
        '
        'mixerControlsPanel
        '
        Me.mixerControlsPanel.Controls.Add(Me.mColour3TB)
        Me.mixerControlsPanel.Controls.Add(Me.mColour2TB)
        Me.mixerControlsPanel.Controls.Add(Me.mColour1TB)
        Me.mixerControlsPanel.Controls.Add(Me.blueHexLab)
        Me.mixerControlsPanel.Controls.Add(Me.greenHexLab)
        Me.mixerControlsPanel.Controls.Add(Me.redHexLab)
        Me.mixerControlsPanel.Controls.Add(Me.Label4)
        Me.mixerControlsPanel.Controls.Add(Me.Label3)
        Me.mixerControlsPanel.Controls.Add(Me.Label2)
        Me.mixerControlsPanel.Controls.Add(Me.mixerValue)
        Me.mixerControlsPanel.Controls.Add(Me.Label1)
        Me.mixerControlsPanel.Location = New System.Drawing.Point(969, 56)
        Me.mixerControlsPanel.Name = "mixerControlsPanel"
        Me.mixerControlsPanel.Size = New System.Drawing.Size(300, 527)
        Me.mixerControlsPanel.TabIndex = 27
        '
        'mColour3TB
        '
        Me.mColour3TB.Location = New System.Drawing.Point(222, 153)
        Me.mColour3TB.Name = "mColour3TB"
        Me.mColour3TB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.mColour3TB.Size = New System.Drawing.Size(69, 371)
        Me.mColour3TB.TabIndex = 44
        Me.mColour3TB.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'mColour2TB
        '
        Me.mColour2TB.Location = New System.Drawing.Point(125, 153)
        Me.mColour2TB.Name = "mColour2TB"
        Me.mColour2TB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.mColour2TB.Size = New System.Drawing.Size(69, 371)
        Me.mColour2TB.TabIndex = 43
        Me.mColour2TB.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'mColour1TB
        '
        Me.mColour1TB.Location = New System.Drawing.Point(28, 153)
        Me.mColour1TB.Name = "mColour1TB"
        Me.mColour1TB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.mColour1TB.Size = New System.Drawing.Size(69, 371)
        Me.mColour1TB.TabIndex = 42
        Me.mColour1TB.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'blueHexLab
        '
        Me.blueHexLab.AutoSize = True
        Me.blueHexLab.Location = New System.Drawing.Point(225, 130)
        Me.blueHexLab.Name = "blueHexLab"
        Me.blueHexLab.Size = New System.Drawing.Size(27, 20)
        Me.blueHexLab.TabIndex = 35
        Me.blueHexLab.Text = "00"
        '
        'greenHexLab
        '
        Me.greenHexLab.AutoSize = True
        Me.greenHexLab.Location = New System.Drawing.Point(128, 130)
        Me.greenHexLab.Name = "greenHexLab"
        Me.greenHexLab.Size = New System.Drawing.Size(27, 20)
        Me.greenHexLab.TabIndex = 34
        Me.greenHexLab.Text = "00"
        '
        'redHexLab
        '
        Me.redHexLab.AutoSize = True
        Me.redHexLab.Location = New System.Drawing.Point(31, 130)
        Me.redHexLab.Name = "redHexLab"
        Me.redHexLab.Size = New System.Drawing.Size(27, 20)
        Me.redHexLab.TabIndex = 33
        Me.redHexLab.Text = "00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(120, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 20)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Green"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(224, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 20)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Blue"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 20)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Red"
        '
        'mixerValue
        '
        Me.mixerValue.AutoSize = True
        Me.mixerValue.Location = New System.Drawing.Point(21, 61)
        Me.mixerValue.Name = "mixerValue"
        Me.mixerValue.Size = New System.Drawing.Size(92, 20)
        Me.mixerValue.TabIndex = 29
        Me.mixerValue.Text = "#FF000000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Colour Mixer"
        '
        'rgbRedRB
        '
        Me.rgbRedRB.AutoSize = True
        Me.rgbRedRB.Location = New System.Drawing.Point(14, 9)
        Me.rgbRedRB.Name = "rgbRedRB"
        Me.rgbRedRB.Size = New System.Drawing.Size(64, 24)
        Me.rgbRedRB.TabIndex = 30
        Me.rgbRedRB.Text = "Red"
        Me.rgbRedRB.UseVisualStyleBackColor = True
        '
        'rgbGreenRB
        '
        Me.rgbGreenRB.AutoSize = True
        Me.rgbGreenRB.Location = New System.Drawing.Point(107, 9)
        Me.rgbGreenRB.Name = "rgbGreenRB"
        Me.rgbGreenRB.Size = New System.Drawing.Size(79, 24)
        Me.rgbGreenRB.TabIndex = 31
        Me.rgbGreenRB.Text = "Green"
        Me.rgbGreenRB.UseVisualStyleBackColor = True
        '
        'rgbBlueRB
        '
        Me.rgbBlueRB.AutoSize = True
        Me.rgbBlueRB.Location = New System.Drawing.Point(214, 9)
        Me.rgbBlueRB.Name = "rgbBlueRB"
        Me.rgbBlueRB.Size = New System.Drawing.Size(66, 24)
        Me.rgbBlueRB.TabIndex = 32
        Me.rgbBlueRB.Text = "Blue"
        Me.rgbBlueRB.UseVisualStyleBackColor = True
        '
        'moreColoursPanel
        '
        Me.moreColoursPanel.Controls.Add(Me.cellColourValue)
        Me.moreColoursPanel.Controls.Add(Me.extendedColourDGV)
        Me.moreColoursPanel.Controls.Add(Me.colour1TB)
        Me.moreColoursPanel.Controls.Add(Me.lightToDarkRB)
        Me.moreColoursPanel.Controls.Add(Me.darkToLightRB)
        Me.moreColoursPanel.Controls.Add(Me.rgbBlueRB)
        Me.moreColoursPanel.Controls.Add(Me.rgbRedRB)
        Me.moreColoursPanel.Controls.Add(Me.rgbGreenRB)
        Me.moreColoursPanel.Location = New System.Drawing.Point(342, 56)
        Me.moreColoursPanel.Name = "moreColoursPanel"
        Me.moreColoursPanel.Size = New System.Drawing.Size(370, 527)
        Me.moreColoursPanel.TabIndex = 33
        '
        'cellColourValue
        '
        Me.cellColourValue.AutoSize = True
        Me.cellColourValue.Location = New System.Drawing.Point(550, 13)
        Me.cellColourValue.Name = "cellColourValue"
        Me.cellColourValue.Size = New System.Drawing.Size(92, 20)
        Me.cellColourValue.TabIndex = 42
        Me.cellColourValue.Text = "#FF000000"
        '
        'extendedColourDGV
        '
        Me.extendedColourDGV.AllowUserToAddRows = False
        Me.extendedColourDGV.AllowUserToDeleteRows = False
        Me.extendedColourDGV.AllowUserToResizeColumns = False
        Me.extendedColourDGV.AllowUserToResizeRows = False
        Me.extendedColourDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.extendedColourDGV.ColumnHeadersVisible = False
        Me.extendedColourDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4})
        Me.extendedColourDGV.Location = New System.Drawing.Point(55, 80)
        Me.extendedColourDGV.MultiSelect = False
        Me.extendedColourDGV.Name = "extendedColourDGV"
        Me.extendedColourDGV.RowHeadersVisible = False
        Me.extendedColourDGV.RowHeadersWidth = 62
        Me.extendedColourDGV.RowTemplate.Height = 16
        Me.extendedColourDGV.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.extendedColourDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.extendedColourDGV.ShowCellErrors = False
        Me.extendedColourDGV.ShowCellToolTips = False
        Me.extendedColourDGV.ShowEditingIcon = False
        Me.extendedColourDGV.ShowRowErrors = False
        Me.extendedColourDGV.Size = New System.Drawing.Size(300, 444)
        Me.extendedColourDGV.TabIndex = 38
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.MinimumWidth = 8
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.MinimumWidth = 8
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 150
        '
        'colour1TB
        '
        Me.colour1TB.Location = New System.Drawing.Point(8, 73)
        Me.colour1TB.Name = "colour1TB"
        Me.colour1TB.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.colour1TB.Size = New System.Drawing.Size(69, 454)
        Me.colour1TB.TabIndex = 41
        Me.colour1TB.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lightToDarkRB
        '
        Me.lightToDarkRB.AutoSize = True
        Me.lightToDarkRB.Location = New System.Drawing.Point(164, 43)
        Me.lightToDarkRB.Name = "lightToDarkRB"
        Me.lightToDarkRB.Size = New System.Drawing.Size(116, 24)
        Me.lightToDarkRB.TabIndex = 40
        Me.lightToDarkRB.Text = "Light - Dark"
        Me.lightToDarkRB.UseVisualStyleBackColor = True
        '
        'darkToLightRB
        '
        Me.darkToLightRB.AutoSize = True
        Me.darkToLightRB.Checked = True
        Me.darkToLightRB.Location = New System.Drawing.Point(14, 43)
        Me.darkToLightRB.Name = "darkToLightRB"
        Me.darkToLightRB.Size = New System.Drawing.Size(116, 24)
        Me.darkToLightRB.TabIndex = 39
        Me.darkToLightRB.TabStop = True
        Me.darkToLightRB.Text = "Dark - Light"
        Me.darkToLightRB.UseVisualStyleBackColor = True
        '
        'colourPaletteLab
        '
        Me.colourPaletteLab.AutoSize = True
        Me.colourPaletteLab.Location = New System.Drawing.Point(10, 273)
        Me.colourPaletteLab.Name = "colourPaletteLab"
        Me.colourPaletteLab.Size = New System.Drawing.Size(43, 20)
        Me.colourPaletteLab.TabIndex = 34
        Me.colourPaletteLab.Text = "Main"
        '
        'chooserControlsPanel
        '
        Me.chooserControlsPanel.BackColor = System.Drawing.Color.White
        Me.chooserControlsPanel.Controls.Add(Me.oldColourPanel)
        Me.chooserControlsPanel.Controls.Add(Me.Label6)
        Me.chooserControlsPanel.Controls.Add(Me.Label5)
        Me.chooserControlsPanel.Controls.Add(Me.addColourListPanel)
        Me.chooserControlsPanel.Controls.Add(Me.addButton)
        Me.chooserControlsPanel.Controls.Add(Me.mixerRB)
        Me.chooserControlsPanel.Controls.Add(Me.graysRB)
        Me.chooserControlsPanel.Controls.Add(Me.extendedColoursRB)
        Me.chooserControlsPanel.Controls.Add(Me.standardColoursRB)
        Me.chooserControlsPanel.Controls.Add(Me.selectedColourPanel)
        Me.chooserControlsPanel.Controls.Add(Me.colourPaletteLab)
        Me.chooserControlsPanel.Controls.Add(Me.okButton)
        Me.chooserControlsPanel.Controls.Add(Me.cancelColourButton)
        Me.chooserControlsPanel.Controls.Add(Me.nameLab)
        Me.chooserControlsPanel.Location = New System.Drawing.Point(1285, 56)
        Me.chooserControlsPanel.Name = "chooserControlsPanel"
        Me.chooserControlsPanel.Size = New System.Drawing.Size(235, 666)
        Me.chooserControlsPanel.TabIndex = 35
        '
        'oldColourPanel
        '
        Me.oldColourPanel.BackColor = System.Drawing.Color.LightGray
        Me.oldColourPanel.Controls.Add(Me.Label7)
        Me.oldColourPanel.Location = New System.Drawing.Point(14, 30)
        Me.oldColourPanel.Name = "oldColourPanel"
        Me.oldColourPanel.Size = New System.Drawing.Size(98, 102)
        Me.oldColourPanel.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 25)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Old"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(144, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 20)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Colours"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(140, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Selected"
        '
        'addColourListPanel
        '
        Me.addColourListPanel.AutoScroll = True
        Me.addColourListPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.addColourListPanel.Location = New System.Drawing.Point(125, 61)
        Me.addColourListPanel.Name = "addColourListPanel"
        Me.addColourListPanel.Size = New System.Drawing.Size(98, 589)
        Me.addColourListPanel.TabIndex = 38
        '
        'addButton
        '
        Me.addButton.Location = New System.Drawing.Point(10, 462)
        Me.addButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.addButton.Name = "addButton"
        Me.addButton.Size = New System.Drawing.Size(87, 35)
        Me.addButton.TabIndex = 39
        Me.addButton.Text = "Add"
        Me.addButton.UseVisualStyleBackColor = True
        '
        'mixerRB
        '
        Me.mixerRB.AutoSize = True
        Me.mixerRB.Location = New System.Drawing.Point(10, 416)
        Me.mixerRB.Name = "mixerRB"
        Me.mixerRB.Size = New System.Drawing.Size(71, 24)
        Me.mixerRB.TabIndex = 38
        Me.mixerRB.TabStop = True
        Me.mixerRB.Text = "Mixer"
        Me.mixerRB.UseVisualStyleBackColor = True
        '
        'graysRB
        '
        Me.graysRB.AutoSize = True
        Me.graysRB.Location = New System.Drawing.Point(10, 383)
        Me.graysRB.Name = "graysRB"
        Me.graysRB.Size = New System.Drawing.Size(76, 24)
        Me.graysRB.TabIndex = 37
        Me.graysRB.TabStop = True
        Me.graysRB.Text = "Grays"
        Me.graysRB.UseVisualStyleBackColor = True
        '
        'extendedColoursRB
        '
        Me.extendedColoursRB.AutoSize = True
        Me.extendedColoursRB.Location = New System.Drawing.Point(10, 350)
        Me.extendedColoursRB.Name = "extendedColoursRB"
        Me.extendedColoursRB.Size = New System.Drawing.Size(102, 24)
        Me.extendedColoursRB.TabIndex = 36
        Me.extendedColoursRB.TabStop = True
        Me.extendedColoursRB.Text = "Extended"
        Me.extendedColoursRB.UseVisualStyleBackColor = True
        '
        'standardColoursRB
        '
        Me.standardColoursRB.AutoSize = True
        Me.standardColoursRB.Location = New System.Drawing.Point(10, 317)
        Me.standardColoursRB.Name = "standardColoursRB"
        Me.standardColoursRB.Size = New System.Drawing.Size(100, 24)
        Me.standardColoursRB.TabIndex = 35
        Me.standardColoursRB.TabStop = True
        Me.standardColoursRB.Text = "Standard"
        Me.standardColoursRB.UseVisualStyleBackColor = True
        '
        'colourDGV
        '
        Me.colourDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.colourDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.colourDGV.Location = New System.Drawing.Point(23, 56)
        Me.colourDGV.Name = "colourDGV"
        Me.colourDGV.RowHeadersWidth = 62
        Me.colourDGV.RowTemplate.Height = 28
        Me.colourDGV.Size = New System.Drawing.Size(300, 527)
        Me.colourDGV.TabIndex = 36
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.MinimumWidth = 8
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'grayDGV
        '
        Me.grayDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grayDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column6})
        Me.grayDGV.Location = New System.Drawing.Point(651, 56)
        Me.grayDGV.Name = "grayDGV"
        Me.grayDGV.RowHeadersWidth = 62
        Me.grayDGV.RowTemplate.Height = 28
        Me.grayDGV.Size = New System.Drawing.Size(300, 527)
        Me.grayDGV.TabIndex = 37
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.MinimumWidth = 8
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 150
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.MinimumWidth = 8
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 150
        '
        'addColourContextMenuStrip
        '
        Me.addColourContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.addColourContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.deleteAddColourToolStripMenuItem, Me.setCurrentAddColourToolStripMenuItem})
        Me.addColourContextMenuStrip.Name = "addColourContextMenuStrip"
        Me.addColourContextMenuStrip.Size = New System.Drawing.Size(253, 68)
        '
        'deleteAddColourToolStripMenuItem
        '
        Me.deleteAddColourToolStripMenuItem.Name = "deleteAddColourToolStripMenuItem"
        Me.deleteAddColourToolStripMenuItem.Size = New System.Drawing.Size(252, 32)
        Me.deleteAddColourToolStripMenuItem.Text = "Delete"
        '
        'setCurrentAddColourToolStripMenuItem
        '
        Me.setCurrentAddColourToolStripMenuItem.Name = "setCurrentAddColourToolStripMenuItem"
        Me.setCurrentAddColourToolStripMenuItem.Size = New System.Drawing.Size(252, 32)
        Me.setCurrentAddColourToolStripMenuItem.Text = "Set to Current Colour"
        '
        'workingColourPanelLeft
        '
        Me.workingColourPanelLeft.BackColor = System.Drawing.Color.White
        Me.workingColourPanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.workingColourPanelLeft.Name = "workingColourPanelLeft"
        Me.workingColourPanelLeft.Size = New System.Drawing.Size(16, 733)
        Me.workingColourPanelLeft.TabIndex = 38
        '
        'workingColourPanelTop
        '
        Me.workingColourPanelTop.BackColor = System.Drawing.Color.White
        Me.workingColourPanelTop.Controls.Add(Me.titleLabel)
        Me.workingColourPanelTop.Location = New System.Drawing.Point(0, 0)
        Me.workingColourPanelTop.Name = "workingColourPanelTop"
        Me.workingColourPanelTop.Size = New System.Drawing.Size(1543, 48)
        Me.workingColourPanelTop.TabIndex = 39
        '
        'workingColourPanelRight
        '
        Me.workingColourPanelRight.BackColor = System.Drawing.Color.White
        Me.workingColourPanelRight.Location = New System.Drawing.Point(1544, 0)
        Me.workingColourPanelRight.Name = "workingColourPanelRight"
        Me.workingColourPanelRight.Size = New System.Drawing.Size(2, 733)
        Me.workingColourPanelRight.TabIndex = 39
        '
        'workingColourPanelBottom
        '
        Me.workingColourPanelBottom.BackColor = System.Drawing.Color.White
        Me.workingColourPanelBottom.Location = New System.Drawing.Point(0, 729)
        Me.workingColourPanelBottom.Name = "workingColourPanelBottom"
        Me.workingColourPanelBottom.Size = New System.Drawing.Size(1543, 2)
        Me.workingColourPanelBottom.TabIndex = 40
        '
        'PDColourChooser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1551, 732)
        Me.Controls.Add(Me.workingColourPanelBottom)
        Me.Controls.Add(Me.workingColourPanelRight)
        Me.Controls.Add(Me.workingColourPanelTop)
        Me.Controls.Add(Me.mixerControlsPanel)
        Me.Controls.Add(Me.chooserControlsPanel)
        Me.Controls.Add(Me.grayDGV)
        Me.Controls.Add(Me.colourDGV)
        Me.Controls.Add(Me.moreColoursPanel)
        Me.Controls.Add(Me.workingColourPanelLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "PDColourChooser"
        Me.Text = "PDColourChooser"
        Me.selectedColourPanel.ResumeLayout(False)
        Me.selectedColourPanel.PerformLayout()
        Me.mixerControlsPanel.ResumeLayout(False)
        Me.mixerControlsPanel.PerformLayout()
        CType(Me.mColour3TB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mColour2TB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mColour1TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.moreColoursPanel.ResumeLayout(False)
        Me.moreColoursPanel.PerformLayout()
        CType(Me.extendedColourDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colour1TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.chooserControlsPanel.ResumeLayout(False)
        Me.chooserControlsPanel.PerformLayout()
        Me.oldColourPanel.ResumeLayout(False)
        Me.oldColourPanel.PerformLayout()
        CType(Me.colourDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grayDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.addColourContextMenuStrip.ResumeLayout(False)
        Me.workingColourPanelTop.ResumeLayout(False)
        Me.workingColourPanelTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cancelColourButton As Button
    Friend WithEvents okButton As Button
    Friend WithEvents selectedColourPanel As Panel
    Friend WithEvents titleLabel As Label
    Friend WithEvents nameLab As Label
    Friend WithEvents mixerControlsPanel As Panel
    Friend WithEvents mixerValue As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents rgbRedRB As RadioButton
    Friend WithEvents rgbGreenRB As RadioButton
    Friend WithEvents rgbBlueRB As RadioButton
    Friend WithEvents moreColoursPanel As Panel
    Friend WithEvents colourPaletteLab As Label
    Friend WithEvents chooserControlsPanel As Panel
    Friend WithEvents extendedColourDGV As DataGridView
    Friend WithEvents colourDGV As DataGridView
    Friend WithEvents grayDGV As DataGridView
    Friend WithEvents lightToDarkRB As RadioButton
    Friend WithEvents darkToLightRB As RadioButton
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents mixerRB As RadioButton
    Friend WithEvents graysRB As RadioButton
    Friend WithEvents extendedColoursRB As RadioButton
    Friend WithEvents standardColoursRB As RadioButton
    Friend WithEvents blueHexLab As Label
    Friend WithEvents greenHexLab As Label
    Friend WithEvents redHexLab As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents mColour3TB As TrackBar
    Friend WithEvents mColour2TB As TrackBar
    Friend WithEvents mColour1TB As TrackBar
    Friend WithEvents colour1TB As TrackBar
    Friend WithEvents cellColourValue As Label
    Friend WithEvents addButton As Button
    Friend WithEvents addColourListPanel As Panel
    Friend WithEvents addColourContextMenuStrip As ContextMenuStrip
    Friend WithEvents deleteAddColourToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents setCurrentAddColourToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents oldColourPanel As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents workingColourPanelLeft As Panel
    Friend WithEvents workingColourPanelTop As Panel
    Friend WithEvents workingColourPanelRight As Panel
    Friend WithEvents workingColourPanelBottom As Panel
End Class
