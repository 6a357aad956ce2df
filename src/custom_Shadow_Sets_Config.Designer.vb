<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class custom_Shadow_Sets_Config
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
        Me.quitButton = New System.Windows.Forms.Button()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.prefsTitle = New System.Windows.Forms.Label()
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.editDefinitionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.deleteDefinitionsButton = New System.Windows.Forms.Button()
        Me.quitExitPanel = New System.Windows.Forms.Panel()
        CType(Me.customShadowMatcherDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.customMatchControlsPanel.SuspendLayout()
        Me.customShadowDGVContextMenuStrip.SuspendLayout()
        Me.editDefinitionsGroupBox.SuspendLayout()
        Me.quitExitPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(9, 5)
        Me.quitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(80, 23)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Cancel"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Location = New System.Drawing.Point(98, 5)
        Me.exitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(72, 23)
        Me.exitButton.TabIndex = 0
        Me.exitButton.Text = "OK"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(8, 6)
        Me.prefsTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(296, 24)
        Me.prefsTitle.TabIndex = 11
        Me.prefsTitle.Text = "Custom Shadow Set Configuration"
        '
        'customShadowMatcherDGV
        '
        Me.customShadowMatcherDGV.AllowUserToAddRows = False
        Me.customShadowMatcherDGV.AllowUserToDeleteRows = False
        Me.customShadowMatcherDGV.AllowUserToResizeRows = False
        Me.customShadowMatcherDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.customShadowMatcherDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.shadowSet, Me.member, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.customShadowMatcherDGV.Location = New System.Drawing.Point(3, 71)
        Me.customShadowMatcherDGV.Margin = New System.Windows.Forms.Padding(2)
        Me.customShadowMatcherDGV.Name = "customShadowMatcherDGV"
        Me.customShadowMatcherDGV.RowHeadersVisible = False
        Me.customShadowMatcherDGV.RowHeadersWidth = 62
        Me.customShadowMatcherDGV.RowTemplate.Height = 28
        Me.customShadowMatcherDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.customShadowMatcherDGV.Size = New System.Drawing.Size(697, 118)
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
        Me.customMatchControlsPanel.Location = New System.Drawing.Point(4, 222)
        Me.customMatchControlsPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.customMatchControlsPanel.Name = "customMatchControlsPanel"
        Me.customMatchControlsPanel.Size = New System.Drawing.Size(696, 34)
        Me.customMatchControlsPanel.TabIndex = 11
        '
        'currentRulesFileNameLab
        '
        Me.currentRulesFileNameLab.AutoSize = True
        Me.currentRulesFileNameLab.Location = New System.Drawing.Point(525, 10)
        Me.currentRulesFileNameLab.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.currentRulesFileNameLab.Name = "currentRulesFileNameLab"
        Me.currentRulesFileNameLab.Size = New System.Drawing.Size(22, 13)
        Me.currentRulesFileNameLab.TabIndex = 14
        Me.currentRulesFileNameLab.Text = "xxx"
        Me.currentRulesFileNameLab.Visible = False
        '
        'addMatchButton
        '
        Me.addMatchButton.Location = New System.Drawing.Point(5, 6)
        Me.addMatchButton.Margin = New System.Windows.Forms.Padding(2)
        Me.addMatchButton.Name = "addMatchButton"
        Me.addMatchButton.Size = New System.Drawing.Size(109, 21)
        Me.addMatchButton.TabIndex = 2
        Me.addMatchButton.Text = "Add Shadow Set(s)"
        Me.addMatchButton.UseVisualStyleBackColor = True
        '
        'currentRulesNameLab
        '
        Me.currentRulesNameLab.AutoSize = True
        Me.currentRulesNameLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentRulesNameLab.Location = New System.Drawing.Point(163, 19)
        Me.currentRulesNameLab.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.currentRulesNameLab.Name = "currentRulesNameLab"
        Me.currentRulesNameLab.Size = New System.Drawing.Size(25, 13)
        Me.currentRulesNameLab.TabIndex = 13
        Me.currentRulesNameLab.Text = "yyy"
        '
        'newDescriptionButton
        '
        Me.newDescriptionButton.Location = New System.Drawing.Point(367, 42)
        Me.newDescriptionButton.Margin = New System.Windows.Forms.Padding(2)
        Me.newDescriptionButton.Name = "newDescriptionButton"
        Me.newDescriptionButton.Size = New System.Drawing.Size(100, 21)
        Me.newDescriptionButton.TabIndex = 11
        Me.newDescriptionButton.Text = "New Definitions"
        Me.newDescriptionButton.UseVisualStyleBackColor = True
        '
        'saveDefinitionsButton
        '
        Me.saveDefinitionsButton.Location = New System.Drawing.Point(601, 42)
        Me.saveDefinitionsButton.Margin = New System.Windows.Forms.Padding(2)
        Me.saveDefinitionsButton.Name = "saveDefinitionsButton"
        Me.saveDefinitionsButton.Size = New System.Drawing.Size(100, 21)
        Me.saveDefinitionsButton.TabIndex = 12
        Me.saveDefinitionsButton.Text = "Save Definitions"
        Me.saveDefinitionsButton.UseVisualStyleBackColor = True
        '
        'ignoreAllocCB
        '
        Me.ignoreAllocCB.AutoSize = True
        Me.ignoreAllocCB.Location = New System.Drawing.Point(9, 47)
        Me.ignoreAllocCB.Margin = New System.Windows.Forms.Padding(2)
        Me.ignoreAllocCB.Name = "ignoreAllocCB"
        Me.ignoreAllocCB.Size = New System.Drawing.Size(133, 17)
        Me.ignoreAllocCB.TabIndex = 10
        Me.ignoreAllocCB.Text = "Ignore Allocation Class"
        Me.ignoreAllocCB.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(400, 19)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Shadow Definitions Available"
        '
        'customShadowSetsCB
        '
        Me.customShadowSetsCB.FormattingEnabled = True
        Me.customShadowSetsCB.Location = New System.Drawing.Point(557, 16)
        Me.customShadowSetsCB.Margin = New System.Windows.Forms.Padding(2)
        Me.customShadowSetsCB.Name = "customShadowSetsCB"
        Me.customShadowSetsCB.Size = New System.Drawing.Size(144, 21)
        Me.customShadowSetsCB.TabIndex = 8
        '
        'customShadowDGVContextMenuStrip
        '
        Me.customShadowDGVContextMenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.customShadowDGVContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addNewShadowToolStripMenuItem, Me.editIShadowToolStripMenuItem, Me.deleteShadowToolStripMenuItem, Me.clearShadowToolStripMenuItem})
        Me.customShadowDGVContextMenuStrip.Name = "unitMapContextMenuStrip"
        Me.customShadowDGVContextMenuStrip.Size = New System.Drawing.Size(124, 92)
        '
        'addNewShadowToolStripMenuItem
        '
        Me.addNewShadowToolStripMenuItem.Name = "addNewShadowToolStripMenuItem"
        Me.addNewShadowToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.addNewShadowToolStripMenuItem.Text = "Add New"
        '
        'editIShadowToolStripMenuItem
        '
        Me.editIShadowToolStripMenuItem.Name = "editIShadowToolStripMenuItem"
        Me.editIShadowToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.editIShadowToolStripMenuItem.Text = "Edit"
        '
        'deleteShadowToolStripMenuItem
        '
        Me.deleteShadowToolStripMenuItem.Name = "deleteShadowToolStripMenuItem"
        Me.deleteShadowToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.deleteShadowToolStripMenuItem.Text = "Delete"
        '
        'clearShadowToolStripMenuItem
        '
        Me.clearShadowToolStripMenuItem.Name = "clearShadowToolStripMenuItem"
        Me.clearShadowToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.clearShadowToolStripMenuItem.Text = "Clear All"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 19)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 13)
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
        Me.editDefinitionsGroupBox.Location = New System.Drawing.Point(12, 44)
        Me.editDefinitionsGroupBox.Margin = New System.Windows.Forms.Padding(2)
        Me.editDefinitionsGroupBox.Name = "editDefinitionsGroupBox"
        Me.editDefinitionsGroupBox.Padding = New System.Windows.Forms.Padding(2)
        Me.editDefinitionsGroupBox.Size = New System.Drawing.Size(704, 260)
        Me.editDefinitionsGroupBox.TabIndex = 22
        Me.editDefinitionsGroupBox.TabStop = False
        Me.editDefinitionsGroupBox.Text = "Edit Definitions"
        '
        'deleteDefinitionsButton
        '
        Me.deleteDefinitionsButton.Location = New System.Drawing.Point(484, 42)
        Me.deleteDefinitionsButton.Margin = New System.Windows.Forms.Padding(2)
        Me.deleteDefinitionsButton.Name = "deleteDefinitionsButton"
        Me.deleteDefinitionsButton.Size = New System.Drawing.Size(100, 21)
        Me.deleteDefinitionsButton.TabIndex = 23
        Me.deleteDefinitionsButton.Text = "Delete Definitions"
        Me.deleteDefinitionsButton.UseVisualStyleBackColor = True
        '
        'quitExitPanel
        '
        Me.quitExitPanel.Controls.Add(Me.quitButton)
        Me.quitExitPanel.Controls.Add(Me.exitButton)
        Me.quitExitPanel.Location = New System.Drawing.Point(533, 324)
        Me.quitExitPanel.Name = "quitExitPanel"
        Me.quitExitPanel.Size = New System.Drawing.Size(183, 33)
        Me.quitExitPanel.TabIndex = 23
        '
        'custom_Shadow_Sets_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(726, 369)
        Me.Controls.Add(Me.quitExitPanel)
        Me.Controls.Add(Me.editDefinitionsGroupBox)
        Me.Controls.Add(Me.prefsTitle)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "custom_Shadow_Sets_Config"
        Me.Text = "Shadow Set Configuration"
        CType(Me.customShadowMatcherDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.customMatchControlsPanel.ResumeLayout(False)
        Me.customMatchControlsPanel.PerformLayout()
        Me.customShadowDGVContextMenuStrip.ResumeLayout(False)
        Me.editDefinitionsGroupBox.ResumeLayout(False)
        Me.editDefinitionsGroupBox.PerformLayout()
        Me.quitExitPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents quitButton As Button
    Friend WithEvents exitButton As Button
    Friend WithEvents prefsTitle As Label
    Friend WithEvents customShadowMatcherDGV As DataGridView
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
    Friend WithEvents Label3 As Label
    Friend WithEvents customShadowSetsCB As ComboBox
    Friend WithEvents ignoreAllocCB As CheckBox
    Friend WithEvents saveDefinitionsButton As Button
    Friend WithEvents newDescriptionButton As Button
    Friend WithEvents currentRulesNameLab As Label
    Friend WithEvents customMatchControlsPanel As Panel
    Friend WithEvents currentRulesFileNameLab As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents editDefinitionsGroupBox As GroupBox
    Friend WithEvents deleteDefinitionsButton As Button
    Friend WithEvents quitExitPanel As Panel
End Class
