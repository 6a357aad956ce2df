<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class customClassControl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.subClassComboBox = New System.Windows.Forms.ComboBox()
        Me.classNameLab = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.item1ComboBox = New System.Windows.Forms.ComboBox()
        Me.item2ComboBox = New System.Windows.Forms.ComboBox()
        Me.addDefinitionButton = New System.Windows.Forms.Button()
        Me.cancelExitButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.updateButton = New System.Windows.Forms.Button()
        Me.newClassNameTB = New System.Windows.Forms.TextBox()
        Me.itemTypeTB = New System.Windows.Forms.TextBox()
        Me.itemLabel = New System.Windows.Forms.Label()
        Me.saveCustomeClassFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.customControlsDGV = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Filename = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Changed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.availableRulesFilesListBox = New System.Windows.Forms.ListBox()
        Me.allRulesRB = New System.Windows.Forms.RadioButton()
        Me.singleFileRulesRB = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.prefsTitle = New System.Windows.Forms.Label()
        Me.delButton = New System.Windows.Forms.Button()
        Me.exitControlsPanel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.exampleHeading = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        CType(Me.customControlsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.exitControlsPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'subClassComboBox
        '
        Me.subClassComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.subClassComboBox.FormattingEnabled = True
        Me.subClassComboBox.Location = New System.Drawing.Point(201, 52)
        Me.subClassComboBox.Name = "subClassComboBox"
        Me.subClassComboBox.Size = New System.Drawing.Size(168, 28)
        Me.subClassComboBox.TabIndex = 0
        '
        'classNameLab
        '
        Me.classNameLab.AutoSize = True
        Me.classNameLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.classNameLab.Location = New System.Drawing.Point(16, 53)
        Me.classNameLab.Name = "classNameLab"
        Me.classNameLab.Size = New System.Drawing.Size(159, 29)
        Me.classNameLab.TabIndex = 1
        Me.classNameLab.Text = "CLASSNAME"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(375, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 29)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "]"
        '
        'item1ComboBox
        '
        Me.item1ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.item1ComboBox.FormattingEnabled = True
        Me.item1ComboBox.Location = New System.Drawing.Point(402, 52)
        Me.item1ComboBox.Name = "item1ComboBox"
        Me.item1ComboBox.Size = New System.Drawing.Size(168, 28)
        Me.item1ComboBox.TabIndex = 3
        '
        'item2ComboBox
        '
        Me.item2ComboBox.BackColor = System.Drawing.Color.White
        Me.item2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.item2ComboBox.FormattingEnabled = True
        Me.item2ComboBox.Location = New System.Drawing.Point(630, 52)
        Me.item2ComboBox.Name = "item2ComboBox"
        Me.item2ComboBox.Size = New System.Drawing.Size(168, 28)
        Me.item2ComboBox.TabIndex = 4
        '
        'addDefinitionButton
        '
        Me.addDefinitionButton.Location = New System.Drawing.Point(981, 223)
        Me.addDefinitionButton.Name = "addDefinitionButton"
        Me.addDefinitionButton.Size = New System.Drawing.Size(148, 31)
        Me.addDefinitionButton.TabIndex = 6
        Me.addDefinitionButton.Text = "Add New Rule"
        Me.addDefinitionButton.UseVisualStyleBackColor = True
        '
        'cancelExitButton
        '
        Me.cancelExitButton.Location = New System.Drawing.Point(9, 6)
        Me.cancelExitButton.Name = "cancelExitButton"
        Me.cancelExitButton.Size = New System.Drawing.Size(135, 29)
        Me.cancelExitButton.TabIndex = 7
        Me.cancelExitButton.Text = "Cancel and Exit"
        Me.cancelExitButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(171, 6)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(156, 29)
        Me.okButton.TabIndex = 8
        Me.okButton.Text = "Save and Exit"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'updateButton
        '
        Me.updateButton.Location = New System.Drawing.Point(918, 106)
        Me.updateButton.Name = "updateButton"
        Me.updateButton.Size = New System.Drawing.Size(75, 31)
        Me.updateButton.TabIndex = 10
        Me.updateButton.Text = "Update"
        Me.updateButton.UseVisualStyleBackColor = True
        '
        'newClassNameTB
        '
        Me.newClassNameTB.Location = New System.Drawing.Point(21, 55)
        Me.newClassNameTB.Name = "newClassNameTB"
        Me.newClassNameTB.Size = New System.Drawing.Size(154, 26)
        Me.newClassNameTB.TabIndex = 11
        Me.newClassNameTB.Visible = False
        '
        'itemTypeTB
        '
        Me.itemTypeTB.Location = New System.Drawing.Point(866, 52)
        Me.itemTypeTB.Name = "itemTypeTB"
        Me.itemTypeTB.Size = New System.Drawing.Size(218, 26)
        Me.itemTypeTB.TabIndex = 12
        '
        'itemLabel
        '
        Me.itemLabel.AutoSize = True
        Me.itemLabel.Location = New System.Drawing.Point(861, 25)
        Me.itemLabel.Name = "itemLabel"
        Me.itemLabel.Size = New System.Drawing.Size(79, 20)
        Me.itemLabel.TabIndex = 13
        Me.itemLabel.Text = "Item Type"
        '
        'customControlsDGV
        '
        Me.customControlsDGV.AllowUserToAddRows = False
        Me.customControlsDGV.AllowUserToDeleteRows = False
        Me.customControlsDGV.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.customControlsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.customControlsDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column2, Me.Column4, Me.Column6, Me.Column8, Me.ItemT, Me.Column10, Me.Filename, Me.Changed})
        Me.customControlsDGV.Location = New System.Drawing.Point(264, 285)
        Me.customControlsDGV.MultiSelect = False
        Me.customControlsDGV.Name = "customControlsDGV"
        Me.customControlsDGV.RowHeadersVisible = False
        Me.customControlsDGV.RowHeadersWidth = 62
        Me.customControlsDGV.RowTemplate.Height = 28
        Me.customControlsDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.customControlsDGV.Size = New System.Drawing.Size(866, 191)
        Me.customControlsDGV.TabIndex = 14
        '
        'Column3
        '
        Me.Column3.HeaderText = "CSV Heading"
        Me.Column3.MinimumWidth = 180
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 180
        '
        'Column2
        '
        Me.Column2.HeaderText = "Class"
        Me.Column2.MinimumWidth = 60
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 60
        '
        'Column4
        '
        Me.Column4.HeaderText = "Extension"
        Me.Column4.MinimumWidth = 60
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 60
        '
        'Column6
        '
        Me.Column6.HeaderText = "First Comp"
        Me.Column6.MinimumWidth = 60
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 60
        '
        'Column8
        '
        Me.Column8.HeaderText = "Second Comp"
        Me.Column8.MinimumWidth = 60
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 60
        '
        'ItemT
        '
        Me.ItemT.HeaderText = "Item Text"
        Me.ItemT.MinimumWidth = 120
        Me.ItemT.Name = "ItemT"
        Me.ItemT.Width = 120
        '
        'Column10
        '
        Me.Column10.HeaderText = "Descriptor"
        Me.Column10.MinimumWidth = 220
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 220
        '
        'Filename
        '
        Me.Filename.HeaderText = "Filename"
        Me.Filename.MinimumWidth = 8
        Me.Filename.Name = "Filename"
        Me.Filename.Width = 150
        '
        'Changed
        '
        Me.Changed.HeaderText = "Changed"
        Me.Changed.MinimumWidth = 8
        Me.Changed.Name = "Changed"
        Me.Changed.Visible = False
        Me.Changed.Width = 150
        '
        'availableRulesFilesListBox
        '
        Me.availableRulesFilesListBox.FormattingEnabled = True
        Me.availableRulesFilesListBox.ItemHeight = 20
        Me.availableRulesFilesListBox.Location = New System.Drawing.Point(16, 285)
        Me.availableRulesFilesListBox.Name = "availableRulesFilesListBox"
        Me.availableRulesFilesListBox.Size = New System.Drawing.Size(224, 184)
        Me.availableRulesFilesListBox.TabIndex = 15
        '
        'allRulesRB
        '
        Me.allRulesRB.AutoSize = True
        Me.allRulesRB.Checked = True
        Me.allRulesRB.Location = New System.Drawing.Point(272, 245)
        Me.allRulesRB.Name = "allRulesRB"
        Me.allRulesRB.Size = New System.Drawing.Size(96, 24)
        Me.allRulesRB.TabIndex = 16
        Me.allRulesRB.TabStop = True
        Me.allRulesRB.Text = "All Rules"
        Me.allRulesRB.UseVisualStyleBackColor = True
        '
        'singleFileRulesRB
        '
        Me.singleFileRulesRB.AutoSize = True
        Me.singleFileRulesRB.Location = New System.Drawing.Point(450, 245)
        Me.singleFileRulesRB.Name = "singleFileRulesRB"
        Me.singleFileRulesRB.Size = New System.Drawing.Size(199, 24)
        Me.singleFileRulesRB.TabIndex = 17
        Me.singleFileRulesRB.Text = "Rules from selected file"
        Me.singleFileRulesRB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 29)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "["
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(174, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 29)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Class"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(196, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 20)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Extension"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(399, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 20)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "First Part"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(626, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 20)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Second Part"
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(54, 14)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(332, 32)
        Me.prefsTitle.TabIndex = 28
        Me.prefsTitle.Text = "Custom Class Definitions"
        '
        'delButton
        '
        Me.delButton.Location = New System.Drawing.Point(1010, 106)
        Me.delButton.Name = "delButton"
        Me.delButton.Size = New System.Drawing.Size(75, 31)
        Me.delButton.TabIndex = 29
        Me.delButton.Text = "Delete"
        Me.delButton.UseVisualStyleBackColor = True
        '
        'exitControlsPanel
        '
        Me.exitControlsPanel.Controls.Add(Me.cancelExitButton)
        Me.exitControlsPanel.Controls.Add(Me.okButton)
        Me.exitControlsPanel.Location = New System.Drawing.Point(789, 486)
        Me.exitControlsPanel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.exitControlsPanel.Name = "exitControlsPanel"
        Me.exitControlsPanel.Size = New System.Drawing.Size(340, 40)
        Me.exitControlsPanel.TabIndex = 30
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.exampleHeading)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.newClassNameTB)
        Me.GroupBox1.Controls.Add(Me.classNameLab)
        Me.GroupBox1.Controls.Add(Me.delButton)
        Me.GroupBox1.Controls.Add(Me.subClassComboBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.item1ComboBox)
        Me.GroupBox1.Controls.Add(Me.item2ComboBox)
        Me.GroupBox1.Controls.Add(Me.updateButton)
        Me.GroupBox1.Controls.Add(Me.itemTypeTB)
        Me.GroupBox1.Controls.Add(Me.itemLabel)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 60)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(1113, 155)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SelectedRule"
        '
        'exampleHeading
        '
        Me.exampleHeading.AutoSize = True
        Me.exampleHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exampleHeading.Location = New System.Drawing.Point(176, 103)
        Me.exampleHeading.Name = "exampleHeading"
        Me.exampleHeading.Size = New System.Drawing.Size(163, 25)
        Me.exampleHeading.TabIndex = 31
        Me.exampleHeading.Text = "Example heading"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 20)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Example heading"
        '
        'customClassControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1155, 532)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.exitControlsPanel)
        Me.Controls.Add(Me.prefsTitle)
        Me.Controls.Add(Me.singleFileRulesRB)
        Me.Controls.Add(Me.allRulesRB)
        Me.Controls.Add(Me.availableRulesFilesListBox)
        Me.Controls.Add(Me.customControlsDGV)
        Me.Controls.Add(Me.addDefinitionButton)
        Me.Name = "customClassControl"
        Me.Text = "customClassControl"
        CType(Me.customControlsDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.exitControlsPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents subClassComboBox As ComboBox
    Friend WithEvents classNameLab As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents item1ComboBox As ComboBox
    Friend WithEvents item2ComboBox As ComboBox
    Friend WithEvents addDefinitionButton As Button
    Friend WithEvents cancelExitButton As Button
    Friend WithEvents okButton As Button
    Friend WithEvents updateButton As Button
    Friend WithEvents newClassNameTB As TextBox
    Friend WithEvents itemTypeTB As TextBox
    Friend WithEvents itemLabel As Label
    Friend WithEvents saveCustomeClassFileDialog As SaveFileDialog
    Friend WithEvents customControlsDGV As DataGridView
    Friend WithEvents availableRulesFilesListBox As ListBox
    Friend WithEvents allRulesRB As RadioButton
    Friend WithEvents singleFileRulesRB As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents prefsTitle As Label
    Friend WithEvents delButton As Button
    Friend WithEvents exitControlsPanel As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents exampleHeading As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents ItemT As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Filename As DataGridViewTextBoxColumn
    Friend WithEvents Changed As DataGridViewTextBoxColumn
End Class
