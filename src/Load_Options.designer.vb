<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Load_Options
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.selectedFilesRadioButton = New System.Windows.Forms.RadioButton()
        Me.folderRadioButton = New System.Windows.Forms.RadioButton()
        Me.multipleFoldersRadioButton = New System.Windows.Forms.RadioButton()
        Me.processShadowSetsCheckBox = New System.Windows.Forms.CheckBox()
        Me.okButton = New System.Windows.Forms.Button()
        Me.canButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'selectedFilesRadioButton
        '
        Me.selectedFilesRadioButton.AutoSize = True
        Me.selectedFilesRadioButton.Checked = True
        Me.selectedFilesRadioButton.Location = New System.Drawing.Point(20, 15)
        Me.selectedFilesRadioButton.Name = "selectedFilesRadioButton"
        Me.selectedFilesRadioButton.TabIndex = 0
        Me.selectedFilesRadioButton.Text = "CSV Selected Files"
        '
        'folderRadioButton
        '
        Me.folderRadioButton.AutoSize = True
        Me.folderRadioButton.Location = New System.Drawing.Point(20, 45)
        Me.folderRadioButton.Name = "folderRadioButton"
        Me.folderRadioButton.TabIndex = 1
        Me.folderRadioButton.Text = "CSV Files from Folder"
        '
        'multipleFoldersRadioButton
        '
        Me.multipleFoldersRadioButton.AutoSize = True
        Me.multipleFoldersRadioButton.Location = New System.Drawing.Point(20, 75)
        Me.multipleFoldersRadioButton.Name = "multipleFoldersRadioButton"
        Me.multipleFoldersRadioButton.TabIndex = 2
        Me.multipleFoldersRadioButton.Text = "CSV Files from Multiple Folders"
        '
        'processShadowSetsCheckBox
        '
        Me.processShadowSetsCheckBox.AutoSize = True
        Me.processShadowSetsCheckBox.Location = New System.Drawing.Point(20, 110)
        Me.processShadowSetsCheckBox.Name = "processShadowSetsCheckBox"
        Me.processShadowSetsCheckBox.TabIndex = 3
        Me.processShadowSetsCheckBox.Text = "Process shadow sets"
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(196, 145)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(96, 30)
        Me.okButton.TabIndex = 4
        Me.okButton.Text = "OK"
        '
        'canButton
        '
        Me.canButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.canButton.Location = New System.Drawing.Point(90, 145)
        Me.canButton.Name = "canButton"
        Me.canButton.Size = New System.Drawing.Size(96, 30)
        Me.canButton.TabIndex = 5
        Me.canButton.Text = "Cancel"
        '
        'Load_Options
        '
        Me.AcceptButton = Me.okButton
        Me.CancelButton = Me.canButton
        Me.ClientSize = New System.Drawing.Size(320, 190)
        Me.Controls.Add(Me.selectedFilesRadioButton)
        Me.Controls.Add(Me.folderRadioButton)
        Me.Controls.Add(Me.multipleFoldersRadioButton)
        Me.Controls.Add(Me.processShadowSetsCheckBox)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.canButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Load_Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents selectedFilesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents folderRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents multipleFoldersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents processShadowSetsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents canButton As System.Windows.Forms.Button
End Class
