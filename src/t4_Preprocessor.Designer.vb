<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class T4_Preprocessor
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.openT4FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.fieldListDGV = New System.Windows.Forms.DataGridView()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.controlsPanel = New System.Windows.Forms.Panel()
        Me.fileProgressLab = New System.Windows.Forms.Label()
        Me.processingProgressBar = New System.Windows.Forms.ProgressBar()
        Me.workingSpinnerLab = New System.Windows.Forms.Label()
        Me.rowBeingProcessedLab = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.startTimeLab = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.endTimeLab = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sampleIntervalLab = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.controlsPanel2 = New System.Windows.Forms.Panel()
        Me.quitButton = New System.Windows.Forms.Button()
        Me.sampleCountLab = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dataTypeLabel = New System.Windows.Forms.Label()
        Me.preprocessorTitleLab = New System.Windows.Forms.Label()
        Me.openT4FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.numDaysLab = New System.Windows.Forms.Label()
        Me.shadPreBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.shadowDefinitionsLabel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.shadowSetMountSummaryDGV = New System.Windows.Forms.DataGridView()
        Me.sampleSummaryPanel = New System.Windows.Forms.Panel()
        Me.shadowIndicatorsPanel = New System.Windows.Forms.Panel()
        Me.shadowStatusPanel = New System.Windows.Forms.Panel()
        Me.shadowSetAnalysisLab = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.initShadBuildTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.fieldListDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.controlsPanel.SuspendLayout()
        Me.controlsPanel2.SuspendLayout()
        CType(Me.shadowSetMountSummaryDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sampleSummaryPanel.SuspendLayout()
        Me.shadowIndicatorsPanel.SuspendLayout()
        Me.shadowStatusPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'openT4FileDialog
        '
        Me.openT4FileDialog.FileName = "t4File.csv"
        '
        'fieldListDGV
        '
        Me.fieldListDGV.AllowUserToAddRows = False
        Me.fieldListDGV.AllowUserToDeleteRows = False
        Me.fieldListDGV.BackgroundColor = System.Drawing.Color.White
        Me.fieldListDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.fieldListDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fieldListDGV.Location = New System.Drawing.Point(3, 137)
        Me.fieldListDGV.Name = "fieldListDGV"
        Me.fieldListDGV.RowHeadersVisible = False
        Me.fieldListDGV.RowHeadersWidth = 62
        Me.fieldListDGV.RowTemplate.Height = 28
        Me.fieldListDGV.Size = New System.Drawing.Size(905, 514)
        Me.fieldListDGV.TabIndex = 2
        '
        'exitButton
        '
        Me.exitButton.Location = New System.Drawing.Point(145, 8)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(112, 32)
        Me.exitButton.TabIndex = 5
        Me.exitButton.Text = "OK"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'controlsPanel
        '
        Me.controlsPanel.Controls.Add(Me.fileProgressLab)
        Me.controlsPanel.Controls.Add(Me.processingProgressBar)
        Me.controlsPanel.Location = New System.Drawing.Point(3, 657)
        Me.controlsPanel.Name = "controlsPanel"
        Me.controlsPanel.Size = New System.Drawing.Size(905, 48)
        Me.controlsPanel.TabIndex = 7
        '
        'fileProgressLab
        '
        Me.fileProgressLab.AutoSize = True
        Me.fileProgressLab.Location = New System.Drawing.Point(6, 17)
        Me.fileProgressLab.Name = "fileProgressLab"
        Me.fileProgressLab.Size = New System.Drawing.Size(381, 20)
        Me.fileProgressLab.TabIndex = 30
        Me.fileProgressLab.Text = "............................................................................................."
        '
        'processingProgressBar
        '
        Me.processingProgressBar.Location = New System.Drawing.Point(424, 13)
        Me.processingProgressBar.Name = "processingProgressBar"
        Me.processingProgressBar.Size = New System.Drawing.Size(475, 27)
        Me.processingProgressBar.TabIndex = 29
        Me.processingProgressBar.Visible = False
        '
        'workingSpinnerLab
        '
        Me.workingSpinnerLab.AutoSize = True
        Me.workingSpinnerLab.BackColor = System.Drawing.Color.Transparent
        Me.workingSpinnerLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.workingSpinnerLab.Location = New System.Drawing.Point(747, 15)
        Me.workingSpinnerLab.Name = "workingSpinnerLab"
        Me.workingSpinnerLab.Size = New System.Drawing.Size(24, 25)
        Me.workingSpinnerLab.TabIndex = 29
        Me.workingSpinnerLab.Text = " -"
        Me.workingSpinnerLab.Visible = False
        '
        'rowBeingProcessedLab
        '
        Me.rowBeingProcessedLab.AutoSize = True
        Me.rowBeingProcessedLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rowBeingProcessedLab.Location = New System.Drawing.Point(89, 8)
        Me.rowBeingProcessedLab.Name = "rowBeingProcessedLab"
        Me.rowBeingProcessedLab.Size = New System.Drawing.Size(24, 25)
        Me.rowBeingProcessedLab.TabIndex = 7
        Me.rowBeingProcessedLab.Text = " -"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Earliest Start time:"
        '
        'startTimeLab
        '
        Me.startTimeLab.AutoSize = True
        Me.startTimeLab.Location = New System.Drawing.Point(143, 39)
        Me.startTimeLab.Name = "startTimeLab"
        Me.startTimeLab.Size = New System.Drawing.Size(18, 20)
        Me.startTimeLab.TabIndex = 12
        Me.startTimeLab.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(377, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 20)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Latest End Time:"
        '
        'endTimeLab
        '
        Me.endTimeLab.AutoSize = True
        Me.endTimeLab.Location = New System.Drawing.Point(515, 39)
        Me.endTimeLab.Name = "endTimeLab"
        Me.endTimeLab.Size = New System.Drawing.Size(18, 20)
        Me.endTimeLab.TabIndex = 14
        Me.endTimeLab.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(377, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 20)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Sample Interval"
        '
        'sampleIntervalLab
        '
        Me.sampleIntervalLab.AutoSize = True
        Me.sampleIntervalLab.Location = New System.Drawing.Point(515, 66)
        Me.sampleIntervalLab.Name = "sampleIntervalLab"
        Me.sampleIntervalLab.Size = New System.Drawing.Size(18, 20)
        Me.sampleIntervalLab.TabIndex = 19
        Me.sampleIntervalLab.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 25)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Status:"
        '
        'controlsPanel2
        '
        Me.controlsPanel2.Controls.Add(Me.quitButton)
        Me.controlsPanel2.Controls.Add(Me.exitButton)
        Me.controlsPanel2.Location = New System.Drawing.Point(657, 776)
        Me.controlsPanel2.Name = "controlsPanel2"
        Me.controlsPanel2.Size = New System.Drawing.Size(269, 48)
        Me.controlsPanel2.TabIndex = 20
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(9, 8)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(126, 33)
        Me.quitButton.TabIndex = 37
        Me.quitButton.Text = "Cancel"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'sampleCountLab
        '
        Me.sampleCountLab.AutoSize = True
        Me.sampleCountLab.Location = New System.Drawing.Point(811, 66)
        Me.sampleCountLab.Name = "sampleCountLab"
        Me.sampleCountLab.Size = New System.Drawing.Size(18, 20)
        Me.sampleCountLab.TabIndex = 22
        Me.sampleCountLab.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(621, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(182, 20)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Maximum Samples / Day"
        '
        'dataTypeLabel
        '
        Me.dataTypeLabel.AutoSize = True
        Me.dataTypeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataTypeLabel.Location = New System.Drawing.Point(3, 105)
        Me.dataTypeLabel.Name = "dataTypeLabel"
        Me.dataTypeLabel.Size = New System.Drawing.Size(267, 25)
        Me.dataTypeLabel.TabIndex = 24
        Me.dataTypeLabel.Text = "Summary of collected data"
        '
        'preprocessorTitleLab
        '
        Me.preprocessorTitleLab.AutoSize = True
        Me.preprocessorTitleLab.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.preprocessorTitleLab.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.preprocessorTitleLab.Location = New System.Drawing.Point(10, 15)
        Me.preprocessorTitleLab.Name = "preprocessorTitleLab"
        Me.preprocessorTitleLab.Size = New System.Drawing.Size(454, 44)
        Me.preprocessorTitleLab.TabIndex = 25
        Me.preprocessorTitleLab.Text = "File loader and pre-processor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 20)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Number of days:"
        '
        'numDaysLab
        '
        Me.numDaysLab.AutoSize = True
        Me.numDaysLab.Location = New System.Drawing.Point(144, 66)
        Me.numDaysLab.Name = "numDaysLab"
        Me.numDaysLab.Size = New System.Drawing.Size(18, 20)
        Me.numDaysLab.TabIndex = 26
        Me.numDaysLab.Text = "0"
        '
        'shadowDefinitionsLabel
        '
        Me.shadowDefinitionsLabel.AutoSize = True
        Me.shadowDefinitionsLabel.Location = New System.Drawing.Point(166, 8)
        Me.shadowDefinitionsLabel.Name = "shadowDefinitionsLabel"
        Me.shadowDefinitionsLabel.Size = New System.Drawing.Size(154, 20)
        Me.shadowDefinitionsLabel.TabIndex = 47
        Me.shadowDefinitionsLabel.Text = "Shadow Definitions :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 20)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Shadow Definitions :"
        '
        'shadowSetMountSummaryDGV
        '
        Me.shadowSetMountSummaryDGV.AllowUserToAddRows = False
        Me.shadowSetMountSummaryDGV.AllowUserToDeleteRows = False
        Me.shadowSetMountSummaryDGV.BackgroundColor = System.Drawing.SystemColors.Control
        Me.shadowSetMountSummaryDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.shadowSetMountSummaryDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.shadowSetMountSummaryDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.shadowSetMountSummaryDGV.Location = New System.Drawing.Point(0, 80)
        Me.shadowSetMountSummaryDGV.Name = "shadowSetMountSummaryDGV"
        Me.shadowSetMountSummaryDGV.RowHeadersVisible = False
        Me.shadowSetMountSummaryDGV.RowHeadersWidth = 62
        Me.shadowSetMountSummaryDGV.RowTemplate.Height = 28
        Me.shadowSetMountSummaryDGV.Size = New System.Drawing.Size(874, 543)
        Me.shadowSetMountSummaryDGV.TabIndex = 41
        '
        'sampleSummaryPanel
        '
        Me.sampleSummaryPanel.Controls.Add(Me.Label5)
        Me.sampleSummaryPanel.Controls.Add(Me.endTimeLab)
        Me.sampleSummaryPanel.Controls.Add(Me.Label1)
        Me.sampleSummaryPanel.Controls.Add(Me.sampleIntervalLab)
        Me.sampleSummaryPanel.Controls.Add(Me.Label6)
        Me.sampleSummaryPanel.Controls.Add(Me.rowBeingProcessedLab)
        Me.sampleSummaryPanel.Controls.Add(Me.dataTypeLabel)
        Me.sampleSummaryPanel.Controls.Add(Me.Label10)
        Me.sampleSummaryPanel.Controls.Add(Me.Label7)
        Me.sampleSummaryPanel.Controls.Add(Me.controlsPanel)
        Me.sampleSummaryPanel.Controls.Add(Me.numDaysLab)
        Me.sampleSummaryPanel.Controls.Add(Me.sampleCountLab)
        Me.sampleSummaryPanel.Controls.Add(Me.fieldListDGV)
        Me.sampleSummaryPanel.Controls.Add(Me.Label3)
        Me.sampleSummaryPanel.Controls.Add(Me.startTimeLab)
        Me.sampleSummaryPanel.Location = New System.Drawing.Point(12, 62)
        Me.sampleSummaryPanel.Name = "sampleSummaryPanel"
        Me.sampleSummaryPanel.Size = New System.Drawing.Size(914, 709)
        Me.sampleSummaryPanel.TabIndex = 48
        '
        'shadowIndicatorsPanel
        '
        Me.shadowIndicatorsPanel.Controls.Add(Me.shadowStatusPanel)
        Me.shadowIndicatorsPanel.Controls.Add(Me.Label4)
        Me.shadowIndicatorsPanel.Controls.Add(Me.shadowDefinitionsLabel)
        Me.shadowIndicatorsPanel.Controls.Add(Me.Label2)
        Me.shadowIndicatorsPanel.Controls.Add(Me.shadowSetMountSummaryDGV)
        Me.shadowIndicatorsPanel.Location = New System.Drawing.Point(964, 60)
        Me.shadowIndicatorsPanel.Name = "shadowIndicatorsPanel"
        Me.shadowIndicatorsPanel.Size = New System.Drawing.Size(877, 711)
        Me.shadowIndicatorsPanel.TabIndex = 49
        '
        'shadowStatusPanel
        '
        Me.shadowStatusPanel.Controls.Add(Me.shadowSetAnalysisLab)
        Me.shadowStatusPanel.Location = New System.Drawing.Point(0, 632)
        Me.shadowStatusPanel.Name = "shadowStatusPanel"
        Me.shadowStatusPanel.Size = New System.Drawing.Size(874, 76)
        Me.shadowStatusPanel.TabIndex = 51
        '
        'shadowSetAnalysisLab
        '
        Me.shadowSetAnalysisLab.AutoSize = True
        Me.shadowSetAnalysisLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shadowSetAnalysisLab.Location = New System.Drawing.Point(5, 3)
        Me.shadowSetAnalysisLab.Name = "shadowSetAnalysisLab"
        Me.shadowSetAnalysisLab.Size = New System.Drawing.Size(24, 25)
        Me.shadowSetAnalysisLab.TabIndex = 30
        Me.shadowSetAnalysisLab.Text = " -"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(226, 25)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Shadow Set Summary"
        '
        'T4_Preprocessor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(937, 831)
        Me.Controls.Add(Me.shadowIndicatorsPanel)
        Me.Controls.Add(Me.workingSpinnerLab)
        Me.Controls.Add(Me.sampleSummaryPanel)
        Me.Controls.Add(Me.preprocessorTitleLab)
        Me.Controls.Add(Me.controlsPanel2)
        Me.Name = "T4_Preprocessor"
        Me.Text = "T4 Preprocessor"
        CType(Me.fieldListDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.controlsPanel.ResumeLayout(False)
        Me.controlsPanel.PerformLayout()
        Me.controlsPanel2.ResumeLayout(False)
        CType(Me.shadowSetMountSummaryDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sampleSummaryPanel.ResumeLayout(False)
        Me.sampleSummaryPanel.PerformLayout()
        Me.shadowIndicatorsPanel.ResumeLayout(False)
        Me.shadowIndicatorsPanel.PerformLayout()
        Me.shadowStatusPanel.ResumeLayout(False)
        Me.shadowStatusPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents openT4FileDialog As OpenFileDialog
    Friend WithEvents fieldListDGV As DataGridView
    Friend WithEvents exitButton As Button
    Friend WithEvents controlsPanel As Panel
    Friend WithEvents rowBeingProcessedLab As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents startTimeLab As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents endTimeLab As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents sampleIntervalLab As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents controlsPanel2 As Panel
    Friend WithEvents sampleCountLab As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents dataTypeLabel As Label
    Friend WithEvents preprocessorTitleLab As Label
    Friend WithEvents openT4FolderBrowserDialog As FolderBrowserDialog
    Friend WithEvents Label10 As Label
    Friend WithEvents numDaysLab As Label
    Friend WithEvents quitButton As Button
    Friend WithEvents processingProgressBar As ProgressBar
    Friend WithEvents shadPreBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents shadowDefinitionsLabel As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents shadowSetMountSummaryDGV As DataGridView
    Friend WithEvents sampleSummaryPanel As Panel
    Friend WithEvents shadowIndicatorsPanel As Panel
    Friend WithEvents shadowSetAnalysisLab As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents shadowStatusPanel As Panel
    Friend WithEvents initShadBuildTimer As Timer
    Friend WithEvents workingSpinnerLab As Label
    Friend WithEvents fileProgressLab As Label
End Class
