<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class data_view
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
        Me.finishButton = New System.Windows.Forms.Button()
        Me.selectorPanel1 = New System.Windows.Forms.Panel()
        Me.fieldElementListBox = New System.Windows.Forms.ListBox()
        Me.shadowSetListBox = New System.Windows.Forms.ListBox()
        Me.shadowMemberLabel = New System.Windows.Forms.Label()
        Me.availableFieldBoxLabel = New System.Windows.Forms.Label()
        Me.shadowMemberListBox = New System.Windows.Forms.ListBox()
        Me.shadowSetFieldsListBox = New System.Windows.Forms.ListBox()
        Me.fieldsListBox = New System.Windows.Forms.ListBox()
        Me.fieldBoxLabel = New System.Windows.Forms.Label()
        Me.nodesListBox = New System.Windows.Forms.ListBox()
        Me.classesListBox = New System.Windows.Forms.ListBox()
        Me.dataListerDGV = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.controlDataDGV = New System.Windows.Forms.DataGridView()
        Me.controlDataPanel = New System.Windows.Forms.Panel()
        Me.showControlButton = New System.Windows.Forms.Button()
        Me.selectorPanel1.SuspendLayout()
        CType(Me.dataListerDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.controlDataDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.controlDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'finishButton
        '
        Me.finishButton.Location = New System.Drawing.Point(1007, 964)
        Me.finishButton.Name = "finishButton"
        Me.finishButton.Size = New System.Drawing.Size(75, 30)
        Me.finishButton.TabIndex = 38
        Me.finishButton.Text = "Exit"
        Me.finishButton.UseVisualStyleBackColor = True
        '
        'selectorPanel1
        '
        Me.selectorPanel1.Controls.Add(Me.fieldElementListBox)
        Me.selectorPanel1.Controls.Add(Me.shadowSetListBox)
        Me.selectorPanel1.Controls.Add(Me.shadowMemberLabel)
        Me.selectorPanel1.Controls.Add(Me.availableFieldBoxLabel)
        Me.selectorPanel1.Controls.Add(Me.shadowMemberListBox)
        Me.selectorPanel1.Controls.Add(Me.shadowSetFieldsListBox)
        Me.selectorPanel1.Controls.Add(Me.fieldsListBox)
        Me.selectorPanel1.Location = New System.Drawing.Point(166, 100)
        Me.selectorPanel1.Name = "selectorPanel1"
        Me.selectorPanel1.Size = New System.Drawing.Size(213, 894)
        Me.selectorPanel1.TabIndex = 43
        '
        'fieldElementListBox
        '
        Me.fieldElementListBox.FormattingEnabled = True
        Me.fieldElementListBox.ItemHeight = 20
        Me.fieldElementListBox.Location = New System.Drawing.Point(0, 658)
        Me.fieldElementListBox.Name = "fieldElementListBox"
        Me.fieldElementListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.fieldElementListBox.Size = New System.Drawing.Size(201, 204)
        Me.fieldElementListBox.Sorted = True
        Me.fieldElementListBox.TabIndex = 20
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
        Me.shadowMemberLabel.Location = New System.Drawing.Point(9, 264)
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
        Me.shadowSetFieldsListBox.Size = New System.Drawing.Size(205, 104)
        Me.shadowSetFieldsListBox.TabIndex = 6
        Me.shadowSetFieldsListBox.Visible = False
        '
        'fieldsListBox
        '
        Me.fieldsListBox.FormattingEnabled = True
        Me.fieldsListBox.ItemHeight = 20
        Me.fieldsListBox.Location = New System.Drawing.Point(0, 157)
        Me.fieldsListBox.Name = "fieldsListBox"
        Me.fieldsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.fieldsListBox.Size = New System.Drawing.Size(185, 104)
        Me.fieldsListBox.TabIndex = 0
        '
        'fieldBoxLabel
        '
        Me.fieldBoxLabel.AutoSize = True
        Me.fieldBoxLabel.Location = New System.Drawing.Point(169, 64)
        Me.fieldBoxLabel.Name = "fieldBoxLabel"
        Me.fieldBoxLabel.Size = New System.Drawing.Size(51, 20)
        Me.fieldBoxLabel.TabIndex = 20
        Me.fieldBoxLabel.Text = "Fields"
        '
        'nodesListBox
        '
        Me.nodesListBox.FormattingEnabled = True
        Me.nodesListBox.ItemHeight = 20
        Me.nodesListBox.Location = New System.Drawing.Point(12, 810)
        Me.nodesListBox.Name = "nodesListBox"
        Me.nodesListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.nodesListBox.Size = New System.Drawing.Size(148, 184)
        Me.nodesListBox.TabIndex = 42
        Me.nodesListBox.Visible = False
        '
        'classesListBox
        '
        Me.classesListBox.FormattingEnabled = True
        Me.classesListBox.ItemHeight = 20
        Me.classesListBox.Location = New System.Drawing.Point(12, 100)
        Me.classesListBox.Name = "classesListBox"
        Me.classesListBox.Size = New System.Drawing.Size(148, 704)
        Me.classesListBox.TabIndex = 41
        '
        'dataListerDGV
        '
        Me.dataListerDGV.AllowUserToAddRows = False
        Me.dataListerDGV.AllowUserToDeleteRows = False
        Me.dataListerDGV.AllowUserToResizeRows = False
        Me.dataListerDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataListerDGV.Location = New System.Drawing.Point(404, 100)
        Me.dataListerDGV.Name = "dataListerDGV"
        Me.dataListerDGV.ReadOnly = True
        Me.dataListerDGV.RowHeadersVisible = False
        Me.dataListerDGV.RowHeadersWidth = 62
        Me.dataListerDGV.RowTemplate.Height = 28
        Me.dataListerDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataListerDGV.Size = New System.Drawing.Size(678, 849)
        Me.dataListerDGV.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 37)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Raw Data View"
        '
        'controlDataDGV
        '
        Me.controlDataDGV.AllowUserToAddRows = False
        Me.controlDataDGV.AllowUserToDeleteRows = False
        Me.controlDataDGV.AllowUserToResizeRows = False
        Me.controlDataDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.controlDataDGV.Location = New System.Drawing.Point(14, 18)
        Me.controlDataDGV.Name = "controlDataDGV"
        Me.controlDataDGV.RowHeadersVisible = False
        Me.controlDataDGV.RowHeadersWidth = 62
        Me.controlDataDGV.RowTemplate.Height = 28
        Me.controlDataDGV.Size = New System.Drawing.Size(1070, 544)
        Me.controlDataDGV.TabIndex = 46
        '
        'controlDataPanel
        '
        Me.controlDataPanel.Controls.Add(Me.controlDataDGV)
        Me.controlDataPanel.Location = New System.Drawing.Point(1101, 64)
        Me.controlDataPanel.Name = "controlDataPanel"
        Me.controlDataPanel.Size = New System.Drawing.Size(1200, 894)
        Me.controlDataPanel.TabIndex = 47
        Me.controlDataPanel.Visible = False
        '
        'showControlButton
        '
        Me.showControlButton.Location = New System.Drawing.Point(809, 964)
        Me.showControlButton.Name = "showControlButton"
        Me.showControlButton.Size = New System.Drawing.Size(175, 30)
        Me.showControlButton.TabIndex = 48
        Me.showControlButton.Text = "Sample Summary"
        Me.showControlButton.UseVisualStyleBackColor = True
        '
        'data_view
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1724, 1004)
        Me.Controls.Add(Me.showControlButton)
        Me.Controls.Add(Me.controlDataPanel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.fieldBoxLabel)
        Me.Controls.Add(Me.dataListerDGV)
        Me.Controls.Add(Me.selectorPanel1)
        Me.Controls.Add(Me.nodesListBox)
        Me.Controls.Add(Me.classesListBox)
        Me.Controls.Add(Me.finishButton)
        Me.Name = "data_view"
        Me.Text = "Data View"
        Me.selectorPanel1.ResumeLayout(False)
        Me.selectorPanel1.PerformLayout()
        CType(Me.dataListerDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.controlDataDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.controlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents finishButton As System.Windows.Forms.Button
    Friend WithEvents selectorPanel1 As System.Windows.Forms.Panel
    Friend WithEvents shadowSetListBox As System.Windows.Forms.ListBox
    Friend WithEvents shadowMemberLabel As System.Windows.Forms.Label
    Friend WithEvents availableFieldBoxLabel As System.Windows.Forms.Label
    Friend WithEvents shadowMemberListBox As System.Windows.Forms.ListBox
    Friend WithEvents shadowSetFieldsListBox As System.Windows.Forms.ListBox
    Friend WithEvents fieldsListBox As System.Windows.Forms.ListBox
    Friend WithEvents nodesListBox As System.Windows.Forms.ListBox
    Friend WithEvents classesListBox As System.Windows.Forms.ListBox
    Friend WithEvents fieldBoxLabel As System.Windows.Forms.Label
    Friend WithEvents dataListerDGV As System.Windows.Forms.DataGridView
    Friend WithEvents fieldElementListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents controlDataDGV As System.Windows.Forms.DataGridView
    Friend WithEvents controlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents showControlButton As System.Windows.Forms.Button
End Class
