<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class manageLogFiles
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
        Me.prefsTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.logFilesFolderTB = New System.Windows.Forms.TextBox()
        Me.logFileContentRTB = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.viewButton = New System.Windows.Forms.Button()
        Me.deleteButton = New System.Windows.Forms.Button()
        Me.quitButton = New System.Windows.Forms.Button()
        Me.logFilesDGV = New System.Windows.Forms.DataGridView()
        Me.fName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fullFName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.logFileSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.fileControlsPanel = New System.Windows.Forms.Panel()
        Me.formControlsPanel = New System.Windows.Forms.Panel()
        CType(Me.logFilesDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.logFileSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.logFileSplitContainer.Panel1.SuspendLayout()
        Me.logFileSplitContainer.Panel2.SuspendLayout()
        Me.logFileSplitContainer.SuspendLayout()
        Me.fileControlsPanel.SuspendLayout()
        Me.formControlsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(12, 9)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(241, 32)
        Me.prefsTitle.TabIndex = 12
        Me.prefsTitle.Text = "Manage Log Files"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(125, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Log FIles Folder:"
        '
        'logFilesFolderTB
        '
        Me.logFilesFolderTB.Location = New System.Drawing.Point(260, 70)
        Me.logFilesFolderTB.Name = "logFilesFolderTB"
        Me.logFilesFolderTB.Size = New System.Drawing.Size(654, 26)
        Me.logFilesFolderTB.TabIndex = 14
        '
        'logFileContentRTB
        '
        Me.logFileContentRTB.Location = New System.Drawing.Point(10, 46)
        Me.logFileContentRTB.Name = "logFileContentRTB"
        Me.logFileContentRTB.Size = New System.Drawing.Size(577, 533)
        Me.logFileContentRTB.TabIndex = 16
        Me.logFileContentRTB.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 20)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Log FIles"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 20)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Preview"
        '
        'viewButton
        '
        Me.viewButton.Location = New System.Drawing.Point(12, 12)
        Me.viewButton.Name = "viewButton"
        Me.viewButton.Size = New System.Drawing.Size(187, 30)
        Me.viewButton.TabIndex = 19
        Me.viewButton.Text = "Open in Notepad"
        Me.viewButton.UseVisualStyleBackColor = True
        '
        'deleteButton
        '
        Me.deleteButton.Location = New System.Drawing.Point(219, 12)
        Me.deleteButton.Name = "deleteButton"
        Me.deleteButton.Size = New System.Drawing.Size(180, 30)
        Me.deleteButton.TabIndex = 20
        Me.deleteButton.Text = "Delete"
        Me.deleteButton.UseVisualStyleBackColor = True
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(1053, 12)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(165, 30)
        Me.quitButton.TabIndex = 21
        Me.quitButton.Text = "Exit"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'logFilesDGV
        '
        Me.logFilesDGV.AllowUserToAddRows = False
        Me.logFilesDGV.AllowUserToDeleteRows = False
        Me.logFilesDGV.BackgroundColor = System.Drawing.Color.White
        Me.logFilesDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.logFilesDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.fName, Me.fDate, Me.fSize, Me.fullFName})
        Me.logFilesDGV.Location = New System.Drawing.Point(10, 43)
        Me.logFilesDGV.Name = "logFilesDGV"
        Me.logFilesDGV.RowHeadersVisible = False
        Me.logFilesDGV.RowHeadersWidth = 62
        Me.logFilesDGV.RowTemplate.Height = 28
        Me.logFilesDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.logFilesDGV.Size = New System.Drawing.Size(620, 536)
        Me.logFilesDGV.TabIndex = 22
        '
        'fName
        '
        Me.fName.HeaderText = "Filneam"
        Me.fName.MinimumWidth = 8
        Me.fName.Name = "fName"
        Me.fName.Width = 182
        '
        'fDate
        '
        Me.fDate.HeaderText = "Date"
        Me.fDate.MinimumWidth = 8
        Me.fDate.Name = "fDate"
        Me.fDate.Width = 182
        '
        'fSize
        '
        Me.fSize.HeaderText = "Size"
        Me.fSize.MinimumWidth = 8
        Me.fSize.Name = "fSize"
        Me.fSize.Width = 182
        '
        'fullFName
        '
        Me.fullFName.HeaderText = "Full Name"
        Me.fullFName.MinimumWidth = 8
        Me.fullFName.Name = "fullFName"
        Me.fullFName.Visible = False
        Me.fullFName.Width = 150
        '
        'logFileSplitContainer
        '
        Me.logFileSplitContainer.BackColor = System.Drawing.Color.Black
        Me.logFileSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.logFileSplitContainer.Location = New System.Drawing.Point(15, 121)
        Me.logFileSplitContainer.Name = "logFileSplitContainer"
        '
        'logFileSplitContainer.Panel1
        '
        Me.logFileSplitContainer.Panel1.BackColor = System.Drawing.Color.White
        Me.logFileSplitContainer.Panel1.Controls.Add(Me.Label2)
        Me.logFileSplitContainer.Panel1.Controls.Add(Me.logFilesDGV)
        '
        'logFileSplitContainer.Panel2
        '
        Me.logFileSplitContainer.Panel2.BackColor = System.Drawing.Color.White
        Me.logFileSplitContainer.Panel2.Controls.Add(Me.fileControlsPanel)
        Me.logFileSplitContainer.Panel2.Controls.Add(Me.Label3)
        Me.logFileSplitContainer.Panel2.Controls.Add(Me.logFileContentRTB)
        Me.logFileSplitContainer.Size = New System.Drawing.Size(1674, 654)
        Me.logFileSplitContainer.SplitterDistance = 558
        Me.logFileSplitContainer.TabIndex = 23
        '
        'fileControlsPanel
        '
        Me.fileControlsPanel.Controls.Add(Me.deleteButton)
        Me.fileControlsPanel.Controls.Add(Me.viewButton)
        Me.fileControlsPanel.Location = New System.Drawing.Point(10, 585)
        Me.fileControlsPanel.Name = "fileControlsPanel"
        Me.fileControlsPanel.Size = New System.Drawing.Size(416, 54)
        Me.fileControlsPanel.TabIndex = 25
        '
        'formControlsPanel
        '
        Me.formControlsPanel.Controls.Add(Me.quitButton)
        Me.formControlsPanel.Location = New System.Drawing.Point(12, 792)
        Me.formControlsPanel.Name = "formControlsPanel"
        Me.formControlsPanel.Size = New System.Drawing.Size(1230, 51)
        Me.formControlsPanel.TabIndex = 24
        '
        'manageLogFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1696, 862)
        Me.Controls.Add(Me.formControlsPanel)
        Me.Controls.Add(Me.logFileSplitContainer)
        Me.Controls.Add(Me.logFilesFolderTB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.prefsTitle)
        Me.Name = "manageLogFiles"
        Me.Text = "manageLogFiles"
        CType(Me.logFilesDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.logFileSplitContainer.Panel1.ResumeLayout(False)
        Me.logFileSplitContainer.Panel1.PerformLayout()
        Me.logFileSplitContainer.Panel2.ResumeLayout(False)
        Me.logFileSplitContainer.Panel2.PerformLayout()
        CType(Me.logFileSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.logFileSplitContainer.ResumeLayout(False)
        Me.fileControlsPanel.ResumeLayout(False)
        Me.formControlsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents prefsTitle As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents logFilesFolderTB As TextBox
    Friend WithEvents logFileContentRTB As RichTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents viewButton As Button
    Friend WithEvents deleteButton As Button
    Friend WithEvents quitButton As Button
    Friend WithEvents logFilesDGV As DataGridView
    Friend WithEvents fName As DataGridViewTextBoxColumn
    Friend WithEvents fDate As DataGridViewTextBoxColumn
    Friend WithEvents fSize As DataGridViewTextBoxColumn
    Friend WithEvents fullFName As DataGridViewTextBoxColumn
    Friend WithEvents logFileSplitContainer As SplitContainer
    Friend WithEvents fileControlsPanel As Panel
    Friend WithEvents formControlsPanel As Panel
End Class
