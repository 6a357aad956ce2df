<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Shadow_Sets_and_Config_Data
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
        Me.exitQuitPanel = New System.Windows.Forms.Panel()
        Me.quitButton = New System.Windows.Forms.Button()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.prefsTitle = New System.Windows.Forms.Label()
        Me.shadowSetRulesGB = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.shadowMatchAllocationClassRB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchLast3RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchFirst2RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchFirst3RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchLast2RB = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.shadowMatchCustomRB = New System.Windows.Forms.RadioButton()
        Me.customShadowMatcherDGV = New System.Windows.Forms.DataGridView()
        Me.shadowSet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.member = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.customMatchControlsPanel = New System.Windows.Forms.Panel()
        Me.currentRulesFileNameLab = New System.Windows.Forms.Label()
        Me.addMatchButton = New System.Windows.Forms.Button()
        Me.currentRulesNameLab = New System.Windows.Forms.Label()
        Me.newDescriptionButton = New System.Windows.Forms.Button()
        Me.saveDefinitionsButton = New System.Windows.Forms.Button()
        Me.ignoreAllocCB = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.customShadowSetsCB = New System.Windows.Forms.ComboBox()
        Me.customShadowDGVContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addNewShadowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.editIShadowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.deleteShadowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.clearShadowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.setAShadowsCB = New System.Windows.Forms.ComboBox()
        Me.setBShadowsCB = New System.Windows.Forms.ComboBox()
        Me.setARB = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.setBRB = New System.Windows.Forms.RadioButton()
        Me.currentDefinitionsGB = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.singleDefsRB = New System.Windows.Forms.RadioButton()
        Me.multipleDefsRB = New System.Windows.Forms.RadioButton()
        Me.initialRBPanel = New System.Windows.Forms.Panel()
        Me.processShadowSetsButton = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.editDefinitionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.deleteDefinitionsButton = New System.Windows.Forms.Button()
        Me.showOnFileLoadCB = New System.Windows.Forms.CheckBox()
        Me.exitQuitPanel.SuspendLayout()
        Me.shadowSetRulesGB.SuspendLayout()
        CType(Me.customShadowMatcherDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.customMatchControlsPanel.SuspendLayout()
        Me.customShadowDGVContextMenuStrip.SuspendLayout()
        Me.currentDefinitionsGB.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.initialRBPanel.SuspendLayout()
        Me.editDefinitionsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'exitQuitPanel
        '
        Me.exitQuitPanel.Controls.Add(Me.showOnFileLoadCB)
        Me.exitQuitPanel.Controls.Add(Me.quitButton)
        Me.exitQuitPanel.Controls.Add(Me.exitButton)
        Me.exitQuitPanel.Location = New System.Drawing.Point(18, 770)
        Me.exitQuitPanel.Name = "exitQuitPanel"
        Me.exitQuitPanel.Size = New System.Drawing.Size(448, 55)
        Me.exitQuitPanel.TabIndex = 9
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(194, 10)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(120, 35)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Cancel"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Location = New System.Drawing.Point(327, 10)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(108, 35)
        Me.exitButton.TabIndex = 0
        Me.exitButton.Text = "OK"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(12, 9)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(346, 32)
        Me.prefsTitle.TabIndex = 11
        Me.prefsTitle.Text = "Shadow Set Configuration"
        '
        'shadowSetRulesGB
        '
        Me.shadowSetRulesGB.Controls.Add(Me.Label8)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchAllocationClassRB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchLast3RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchFirst2RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchFirst3RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchLast2RB)
        Me.shadowSetRulesGB.Controls.Add(Me.Label1)
        Me.shadowSetRulesGB.Controls.Add(Me.Label2)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchCustomRB)
        Me.shadowSetRulesGB.Location = New System.Drawing.Point(14, 80)
        Me.shadowSetRulesGB.Name = "shadowSetRulesGB"
        Me.shadowSetRulesGB.Size = New System.Drawing.Size(405, 280)
        Me.shadowSetRulesGB.TabIndex = 12
        Me.shadowSetRulesGB.TabStop = False
        Me.shadowSetRulesGB.Text = "Shadow Set Matching Rules"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 221)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(346, 40)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Note: Shadow Set Processing for MSCP Served" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "disks has limited ef" &
    "fectiveness"
        '
        'shadowMatchAllocationClassRB
        '
        Me.shadowMatchAllocationClassRB.AutoSize = True
        Me.shadowMatchAllocationClassRB.Location = New System.Drawing.Point(86, 158)
        Me.shadowMatchAllocationClassRB.Name = "shadowMatchAllocationClassRB"
        Me.shadowMatchAllocationClassRB.Size = New System.Drawing.Size(146, 24)
        Me.shadowMatchAllocationClassRB.TabIndex = 9
        Me.shadowMatchAllocationClassRB.TabStop = True
        Me.shadowMatchAllocationClassRB.Text = "Allocation Class"
        Me.shadowMatchAllocationClassRB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchAllocationClassRB.UseVisualStyleBackColor = True
        '
        'shadowMatchLast3RB
        '
        Me.shadowMatchLast3RB.AutoSize = True
        Me.shadowMatchLast3RB.Location = New System.Drawing.Point(86, 68)
        Me.shadowMatchLast3RB.Name = "shadowMatchLast3RB"
        Me.shadowMatchLast3RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchLast3RB.TabIndex = 5
        Me.shadowMatchLast3RB.TabStop = True
        Me.shadowMatchLast3RB.Text = "Last 3 Digits"
        Me.shadowMatchLast3RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchLast3RB.UseVisualStyleBackColor = True
        '
        'shadowMatchFirst2RB
        '
        Me.shadowMatchFirst2RB.AutoSize = True
        Me.shadowMatchFirst2RB.Location = New System.Drawing.Point(86, 98)
        Me.shadowMatchFirst2RB.Name = "shadowMatchFirst2RB"
        Me.shadowMatchFirst2RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchFirst2RB.TabIndex = 4
        Me.shadowMatchFirst2RB.TabStop = True
        Me.shadowMatchFirst2RB.Text = "First 2 Digits"
        Me.shadowMatchFirst2RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchFirst2RB.UseVisualStyleBackColor = True
        '
        'shadowMatchFirst3RB
        '
        Me.shadowMatchFirst3RB.AutoSize = True
        Me.shadowMatchFirst3RB.Location = New System.Drawing.Point(86, 128)
        Me.shadowMatchFirst3RB.Name = "shadowMatchFirst3RB"
        Me.shadowMatchFirst3RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchFirst3RB.TabIndex = 3
        Me.shadowMatchFirst3RB.TabStop = True
        Me.shadowMatchFirst3RB.Text = "First 3 Digits"
        Me.shadowMatchFirst3RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchFirst3RB.UseVisualStyleBackColor = True
        '
        'shadowMatchLast2RB
        '
        Me.shadowMatchLast2RB.AutoSize = True
        Me.shadowMatchLast2RB.Location = New System.Drawing.Point(86, 38)
        Me.shadowMatchLast2RB.Name = "shadowMatchLast2RB"
        Me.shadowMatchLast2RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchLast2RB.TabIndex = 0
        Me.shadowMatchLast2RB.TabStop = True
        Me.shadowMatchLast2RB.Text = "Last 2 Digits"
        Me.shadowMatchLast2RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchLast2RB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(268, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 60)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "of device name " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "identify parent " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shadow" &
    " set"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 64.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.Location = New System.Drawing.Point(188, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 147)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'shadowMatchCustomRB
        '
        Me.shadowMatchCustomRB.AutoSize = True
        Me.shadowMatchCustomRB.Location = New System.Drawing.Point(86, 188)
        Me.shadowMatchCustomRB.Name = "shadowMatchCustomRB"
        Me.shadowMatchCustomRB.Size = New System.Drawing.Size(89, 24)
        Me.shadowMatchCustomRB.TabIndex = 6
        Me.shadowMatchCustomRB.TabStop = True
        Me.shadowMatchCustomRB.Text = "Custom"
        Me.shadowMatchCustomRB.UseVisualStyleBackColor = True
        '
        'customShadowMatcherDGV
        '
        Me.customShadowMatcherDGV.AllowUserToAddRows = False
        Me.customShadowMatcherDGV.AllowUserToDeleteRows = False
        Me.customShadowMatcherDGV.AllowUserToResizeRows = False
        Me.customShadowMatcherDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.customShadowMatcherDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.shadowSet, Me.member, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.customShadowMatcherDGV.Location = New System.Drawing.Point(4, 109)
        Me.customShadowMatcherDGV.Name = "customShadowMatcherDGV"
        Me.customShadowMatcherDGV.RowHeadersVisible = False
        Me.customShadowMatcherDGV.RowHeadersWidth = 62
        Me.customShadowMatcherDGV.RowTemplate.Height = 28
        Me.customShadowMatcherDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.customShadowMatcherDGV.Size = New System.Drawing.Size(1046, 182)
        Me.customShadowMatcherDGV.TabIndex = 7
        '
        'shadowSet
        '
        Me.shadowSet.HeaderText = "Shadow Set"
        Me.shadowSet.MinimumWidth = 8
        Me.shadowSet.Name = "shadowSet"
        Me.shadowSet.Width = 150
        '
        'member
        '
        Me.member.HeaderText = "Member 1"
        Me.member.MinimumWidth = 8
        Me.member.Name = "member"
        Me.member.Width = 150
        '
        'Column1
        '
        Me.Column1.HeaderText = "Member 2"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Member 3"
        Me.Column2.MinimumWidth = 8
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "Member 4"
        Me.Column3.MinimumWidth = 8
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "Member 5"
        Me.Column4.MinimumWidth = 8
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 150
        '
        'Column5
        '
        Me.Column5.HeaderText = "Member 6"
        Me.Column5.MinimumWidth = 8
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 150
        '
        'customMatchControlsPanel
        '
        Me.customMatchControlsPanel.Controls.Add(Me.currentRulesFileNameLab)
        Me.customMatchControlsPanel.Controls.Add(Me.addMatchButton)
        Me.customMatchControlsPanel.Location = New System.Drawing.Point(6, 342)
        Me.customMatchControlsPanel.Name = "customMatchControlsPanel"
        Me.customMatchControlsPanel.Size = New System.Drawing.Size(1044, 52)
        Me.customMatchControlsPanel.TabIndex = 11
        '
        'currentRulesFileNameLab
        '
        Me.currentRulesFileNameLab.AutoSize = True
        Me.currentRulesFileNameLab.Location = New System.Drawing.Point(787, 16)
        Me.currentRulesFileNameLab.Name = "currentRulesFileNameLab"
        Me.currentRulesFileNameLab.Size = New System.Drawing.Size(30, 20)
        Me.currentRulesFileNameLab.TabIndex = 14
        Me.currentRulesFileNameLab.Text = "xxx"
        Me.currentRulesFileNameLab.Visible = False
        '
        'addMatchButton
        '
        Me.addMatchButton.Location = New System.Drawing.Point(8, 10)
        Me.addMatchButton.Name = "addMatchButton"
        Me.addMatchButton.Size = New System.Drawing.Size(163, 32)
        Me.addMatchButton.TabIndex = 2
        Me.addMatchButton.Text = "Add Shadow Set(s)"
        Me.addMatchButton.UseVisualStyleBackColor = True
        '
        'currentRulesNameLab
        '
        Me.currentRulesNameLab.AutoSize = True
        Me.currentRulesNameLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentRulesNameLab.Location = New System.Drawing.Point(244, 29)
        Me.currentRulesNameLab.Name = "currentRulesNameLab"
        Me.currentRulesNameLab.Size = New System.Drawing.Size(33, 20)
        Me.currentRulesNameLab.TabIndex = 13
        Me.currentRulesNameLab.Text = "yyy"
        '
        'newDescriptionButton
        '
        Me.newDescriptionButton.Location = New System.Drawing.Point(551, 64)
        Me.newDescriptionButton.Name = "newDescriptionButton"
        Me.newDescriptionButton.Size = New System.Drawing.Size(150, 32)
        Me.newDescriptionButton.TabIndex = 11
        Me.newDescriptionButton.Text = "New Definitions"
        Me.newDescriptionButton.UseVisualStyleBackColor = True
        '
        'saveDefinitionsButton
        '
        Me.saveDefinitionsButton.Location = New System.Drawing.Point(901, 64)
        Me.saveDefinitionsButton.Name = "saveDefinitionsButton"
        Me.saveDefinitionsButton.Size = New System.Drawing.Size(150, 32)
        Me.saveDefinitionsButton.TabIndex = 12
        Me.saveDefinitionsButton.Text = "Save Definitions"
        Me.saveDefinitionsButton.UseVisualStyleBackColor = True
        '
        'ignoreAllocCB
        '
        Me.ignoreAllocCB.AutoSize = True
        Me.ignoreAllocCB.Location = New System.Drawing.Point(13, 72)
        Me.ignoreAllocCB.Name = "ignoreAllocCB"
        Me.ignoreAllocCB.Size = New System.Drawing.Size(197, 24)
        Me.ignoreAllocCB.TabIndex = 10
        Me.ignoreAllocCB.Text = "Ignore Allocation Class"
        Me.ignoreAllocCB.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(600, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(213, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Shadow Definitions Available"
        '
        'customShadowSetsCB
        '
        Me.customShadowSetsCB.FormattingEnabled = True
        Me.customShadowSetsCB.Location = New System.Drawing.Point(836, 25)
        Me.customShadowSetsCB.Name = "customShadowSetsCB"
        Me.customShadowSetsCB.Size = New System.Drawing.Size(214, 28)
        Me.customShadowSetsCB.TabIndex = 8
        '
        'customShadowDGVContextMenuStrip
        '
        Me.customShadowDGVContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.customShadowDGVContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addNewShadowToolStripMenuItem, Me.editIShadowToolStripMenuItem, Me.deleteShadowToolStripMenuItem, Me.clearShadowToolStripMenuItem})
        Me.customShadowDGVContextMenuStrip.Name = "unitMapContextMenuStrip"
        Me.customShadowDGVContextMenuStrip.Size = New System.Drawing.Size(159, 132)
        '
        'addNewShadowToolStripMenuItem
        '
        Me.addNewShadowToolStripMenuItem.Name = "addNewShadowToolStripMenuItem"
        Me.addNewShadowToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.addNewShadowToolStripMenuItem.Text = "Add New"
        '
        'editIShadowToolStripMenuItem
        '
        Me.editIShadowToolStripMenuItem.Name = "editIShadowToolStripMenuItem"
        Me.editIShadowToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.editIShadowToolStripMenuItem.Text = "Edit"
        '
        'deleteShadowToolStripMenuItem
        '
        Me.deleteShadowToolStripMenuItem.Name = "deleteShadowToolStripMenuItem"
        Me.deleteShadowToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.deleteShadowToolStripMenuItem.Text = "Delete"
        '
        'clearShadowToolStripMenuItem
        '
        Me.clearShadowToolStripMenuItem.Name = "clearShadowToolStripMenuItem"
        Me.clearShadowToolStripMenuItem.Size = New System.Drawing.Size(158, 32)
        Me.clearShadowToolStripMenuItem.Text = "Clear All"
        '
        'setAShadowsCB
        '
        Me.setAShadowsCB.FormattingEnabled = True
        Me.setAShadowsCB.Location = New System.Drawing.Point(389, 66)
        Me.setAShadowsCB.Name = "setAShadowsCB"
        Me.setAShadowsCB.Size = New System.Drawing.Size(214, 28)
        Me.setAShadowsCB.TabIndex = 11
        '
        'setBShadowsCB
        '
        Me.setBShadowsCB.FormattingEnabled = True
        Me.setBShadowsCB.Location = New System.Drawing.Point(389, 110)
        Me.setBShadowsCB.Name = "setBShadowsCB"
        Me.setBShadowsCB.Size = New System.Drawing.Size(214, 28)
        Me.setBShadowsCB.TabIndex = 14
        '
        'setARB
        '
        Me.setARB.AutoSize = True
        Me.setARB.Location = New System.Drawing.Point(94, 7)
        Me.setARB.Name = "setARB"
        Me.setARB.Size = New System.Drawing.Size(74, 24)
        Me.setARB.TabIndex = 15
        Me.setARB.TabStop = True
        Me.setARB.Text = "Set A"
        Me.setARB.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(74, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(284, 20)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "1st Shadow Set Definitions File (Set A)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(74, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(289, 20)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "2nd Shadow Set Definitions File (Set B)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 20)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Initial Set"
        '
        'setBRB
        '
        Me.setBRB.AutoSize = True
        Me.setBRB.Location = New System.Drawing.Point(203, 7)
        Me.setBRB.Name = "setBRB"
        Me.setBRB.Size = New System.Drawing.Size(74, 24)
        Me.setBRB.TabIndex = 19
        Me.setBRB.TabStop = True
        Me.setBRB.Text = "Set B"
        Me.setBRB.UseVisualStyleBackColor = True
        '
        'currentDefinitionsGB
        '
        Me.currentDefinitionsGB.Controls.Add(Me.Panel2)
        Me.currentDefinitionsGB.Controls.Add(Me.initialRBPanel)
        Me.currentDefinitionsGB.Controls.Add(Me.Label4)
        Me.currentDefinitionsGB.Controls.Add(Me.setAShadowsCB)
        Me.currentDefinitionsGB.Controls.Add(Me.setBShadowsCB)
        Me.currentDefinitionsGB.Controls.Add(Me.Label5)
        Me.currentDefinitionsGB.Location = New System.Drawing.Point(437, 91)
        Me.currentDefinitionsGB.Name = "currentDefinitionsGB"
        Me.currentDefinitionsGB.Size = New System.Drawing.Size(627, 207)
        Me.currentDefinitionsGB.TabIndex = 20
        Me.currentDefinitionsGB.TabStop = False
        Me.currentDefinitionsGB.Text = "Current Custom Definitions for this Config"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.singleDefsRB)
        Me.Panel2.Controls.Add(Me.multipleDefsRB)
        Me.Panel2.Location = New System.Drawing.Point(17, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 35)
        Me.Panel2.TabIndex = 21
        '
        'singleDefsRB
        '
        Me.singleDefsRB.AutoSize = True
        Me.singleDefsRB.Location = New System.Drawing.Point(3, 3)
        Me.singleDefsRB.Name = "singleDefsRB"
        Me.singleDefsRB.Size = New System.Drawing.Size(107, 24)
        Me.singleDefsRB.TabIndex = 20
        Me.singleDefsRB.TabStop = True
        Me.singleDefsRB.Text = "Single Set"
        Me.singleDefsRB.UseVisualStyleBackColor = True
        '
        'multipleDefsRB
        '
        Me.multipleDefsRB.AutoSize = True
        Me.multipleDefsRB.Location = New System.Drawing.Point(245, 3)
        Me.multipleDefsRB.Name = "multipleDefsRB"
        Me.multipleDefsRB.Size = New System.Drawing.Size(104, 24)
        Me.multipleDefsRB.TabIndex = 21
        Me.multipleDefsRB.TabStop = True
        Me.multipleDefsRB.Text = "Multi Sets"
        Me.multipleDefsRB.UseVisualStyleBackColor = True
        '
        'initialRBPanel
        '
        Me.initialRBPanel.Controls.Add(Me.Label6)
        Me.initialRBPanel.Controls.Add(Me.setARB)
        Me.initialRBPanel.Controls.Add(Me.setBRB)
        Me.initialRBPanel.Location = New System.Drawing.Point(310, 154)
        Me.initialRBPanel.Name = "initialRBPanel"
        Me.initialRBPanel.Size = New System.Drawing.Size(293, 38)
        Me.initialRBPanel.TabIndex = 21
        '
        'processShadowSetsButton
        '
        Me.processShadowSetsButton.AutoSize = True
        Me.processShadowSetsButton.Location = New System.Drawing.Point(77, 49)
        Me.processShadowSetsButton.Name = "processShadowSetsButton"
        Me.processShadowSetsButton.Size = New System.Drawing.Size(277, 24)
        Me.processShadowSetsButton.TabIndex = 21
        Me.processShadowSetsButton.Text = "Process Shadow Sets On Loading"
        Me.processShadowSetsButton.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(213, 20)
        Me.Label7.TabIndex = 22
        Me.Label7.Tag = ""
        Me.Label7.Text = "Selected Shadow Definitions"
        '
        'editDefinitionsGroupBox
        '
        Me.editDefinitionsGroupBox.Controls.Add(Me.deleteDefinitionsButton)
        Me.editDefinitionsGroupBox.Controls.Add(Me.customMatchControlsPanel)
        Me.editDefinitionsGroupBox.Controls.Add(Me.Label7)
        Me.editDefinitionsGroupBox.Controls.Add(Me.customShadowMatcherDGV)
        Me.editDefinitionsGroupBox.Controls.Add(Me.ignoreAllocCB)
        Me.editDefinitionsGroupBox.Controls.Add(Me.currentRulesNameLab)
        Me.editDefinitionsGroupBox.Controls.Add(Me.saveDefinitionsButton)
        Me.editDefinitionsGroupBox.Controls.Add(Me.customShadowSetsCB)
        Me.editDefinitionsGroupBox.Controls.Add(Me.newDescriptionButton)
        Me.editDefinitionsGroupBox.Controls.Add(Me.Label3)
        Me.editDefinitionsGroupBox.Location = New System.Drawing.Point(14, 366)
        Me.editDefinitionsGroupBox.Name = "editDefinitionsGroupBox"
        Me.editDefinitionsGroupBox.Size = New System.Drawing.Size(1056, 400)
        Me.editDefinitionsGroupBox.TabIndex = 22
        Me.editDefinitionsGroupBox.TabStop = False
        Me.editDefinitionsGroupBox.Text = "Edit Definitions"
        '
        'deleteDefinitionsButton
        '
        Me.deleteDefinitionsButton.Location = New System.Drawing.Point(726, 64)
        Me.deleteDefinitionsButton.Name = "deleteDefinitionsButton"
        Me.deleteDefinitionsButton.Size = New System.Drawing.Size(150, 32)
        Me.deleteDefinitionsButton.TabIndex = 23
        Me.deleteDefinitionsButton.Text = "Delete Definitions"
        Me.deleteDefinitionsButton.UseVisualStyleBackColor = True
        '
        'showOnFileLoadCB
        '
        Me.showOnFileLoadCB.AutoSize = True
        Me.showOnFileLoadCB.Location = New System.Drawing.Point(32, 16)
        Me.showOnFileLoadCB.Name = "showOnFileLoadCB"
        Me.showOnFileLoadCB.Size = New System.Drawing.Size(155, 24)
        Me.showOnFileLoadCB.TabIndex = 23
        Me.showOnFileLoadCB.Text = "Show on file load"
        Me.showOnFileLoadCB.UseVisualStyleBackColor = True
        '
        'Shadow_Sets_and_Config_Data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1089, 843)
        Me.Controls.Add(Me.editDefinitionsGroupBox)
        Me.Controls.Add(Me.processShadowSetsButton)
        Me.Controls.Add(Me.currentDefinitionsGB)
        Me.Controls.Add(Me.shadowSetRulesGB)
        Me.Controls.Add(Me.prefsTitle)
        Me.Controls.Add(Me.exitQuitPanel)
        Me.Name = "Shadow_Sets_and_Config_Data"
        Me.Text = "Shadow Set Configuration"
        Me.exitQuitPanel.ResumeLayout(False)
        Me.exitQuitPanel.PerformLayout()
        Me.shadowSetRulesGB.ResumeLayout(False)
        Me.shadowSetRulesGB.PerformLayout()
        CType(Me.customShadowMatcherDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.customMatchControlsPanel.ResumeLayout(False)
        Me.customMatchControlsPanel.PerformLayout()
        Me.customShadowDGVContextMenuStrip.ResumeLayout(False)
        Me.currentDefinitionsGB.ResumeLayout(False)
        Me.currentDefinitionsGB.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.initialRBPanel.ResumeLayout(False)
        Me.initialRBPanel.PerformLayout()
        Me.editDefinitionsGroupBox.ResumeLayout(False)
        Me.editDefinitionsGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents exitQuitPanel As Panel
    Friend WithEvents quitButton As Button
    Friend WithEvents exitButton As Button
    Friend WithEvents prefsTitle As Label
    Friend WithEvents shadowSetRulesGB As GroupBox
    Friend WithEvents customShadowMatcherDGV As DataGridView
    Friend WithEvents shadowMatchCustomRB As RadioButton
    Friend WithEvents shadowMatchLast3RB As RadioButton
    Friend WithEvents shadowMatchFirst2RB As RadioButton
    Friend WithEvents shadowMatchFirst3RB As RadioButton
    Friend WithEvents shadowMatchLast2RB As RadioButton
    Friend WithEvents addMatchButton As Button
    Friend WithEvents shadowSet As DataGridViewTextBoxColumn
    Friend WithEvents member As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents customShadowDGVContextMenuStrip As ContextMenuStrip
    Friend WithEvents editIShadowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents deleteShadowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents addNewShadowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents clearShadowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents customShadowSetsCB As ComboBox
    Friend WithEvents shadowMatchAllocationClassRB As RadioButton
    Friend WithEvents ignoreAllocCB As CheckBox
    Friend WithEvents setAShadowsCB As ComboBox
    Friend WithEvents setBShadowsCB As ComboBox
    Friend WithEvents setARB As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents setBRB As RadioButton
    Friend WithEvents currentDefinitionsGB As GroupBox
    Friend WithEvents saveDefinitionsButton As Button
    Friend WithEvents newDescriptionButton As Button
    Friend WithEvents currentRulesNameLab As Label
    Friend WithEvents customMatchControlsPanel As Panel
    Friend WithEvents multipleDefsRB As RadioButton
    Friend WithEvents singleDefsRB As RadioButton
    Friend WithEvents currentRulesFileNameLab As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents initialRBPanel As Panel
    Friend WithEvents processShadowSetsButton As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents editDefinitionsGroupBox As GroupBox
    Friend WithEvents deleteDefinitionsButton As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents showOnFileLoadCB As CheckBox
End Class
