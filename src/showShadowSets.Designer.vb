<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class showShadowSets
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
        Me.shadowSetsHeadingLab = New System.Windows.Forms.Label()
        Me.shadowSetMountSummaryDGV = New System.Windows.Forms.DataGridView()
        Me.finishedButton = New System.Windows.Forms.Button()
        Me.shadowDefinitionsLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.shadowSetMountSummaryDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'shadowSetsHeadingLab
        '
        Me.shadowSetsHeadingLab.AutoSize = True
        Me.shadowSetsHeadingLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shadowSetsHeadingLab.Location = New System.Drawing.Point(0, 17)
        Me.shadowSetsHeadingLab.Name = "shadowSetsHeadingLab"
        Me.shadowSetsHeadingLab.Size = New System.Drawing.Size(309, 20)
        Me.shadowSetsHeadingLab.TabIndex = 35
        Me.shadowSetsHeadingLab.Text = "Shadow Set Member Mount Summary"
        '
        'shadowSetMountSummaryDGV
        '
        Me.shadowSetMountSummaryDGV.AllowUserToAddRows = False
        Me.shadowSetMountSummaryDGV.AllowUserToDeleteRows = False
        Me.shadowSetMountSummaryDGV.AllowUserToOrderColumns = True
        Me.shadowSetMountSummaryDGV.AllowUserToResizeColumns = False
        Me.shadowSetMountSummaryDGV.AllowUserToResizeRows = False
        Me.shadowSetMountSummaryDGV.BackgroundColor = System.Drawing.Color.White
        Me.shadowSetMountSummaryDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.shadowSetMountSummaryDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.shadowSetMountSummaryDGV.Location = New System.Drawing.Point(12, 98)
        Me.shadowSetMountSummaryDGV.MultiSelect = False
        Me.shadowSetMountSummaryDGV.Name = "shadowSetMountSummaryDGV"
        Me.shadowSetMountSummaryDGV.ReadOnly = True
        Me.shadowSetMountSummaryDGV.RowHeadersVisible = False
        Me.shadowSetMountSummaryDGV.RowHeadersWidth = 62
        Me.shadowSetMountSummaryDGV.RowTemplate.Height = 28
        Me.shadowSetMountSummaryDGV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shadowSetMountSummaryDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.shadowSetMountSummaryDGV.Size = New System.Drawing.Size(1223, 93)
        Me.shadowSetMountSummaryDGV.TabIndex = 34
        '
        'finishedButton
        '
        Me.finishedButton.Location = New System.Drawing.Point(1127, 237)
        Me.finishedButton.Name = "finishedButton"
        Me.finishedButton.Size = New System.Drawing.Size(108, 33)
        Me.finishedButton.TabIndex = 33
        Me.finishedButton.Text = "Return"
        Me.finishedButton.UseVisualStyleBackColor = True
        '
        'shadowDefinitionsLabel
        '
        Me.shadowDefinitionsLabel.AutoSize = True
        Me.shadowDefinitionsLabel.Location = New System.Drawing.Point(206, 56)
        Me.shadowDefinitionsLabel.Name = "shadowDefinitionsLabel"
        Me.shadowDefinitionsLabel.Size = New System.Drawing.Size(154, 20)
        Me.shadowDefinitionsLabel.TabIndex = 49
        Me.shadowDefinitionsLabel.Text = "Shadow Definitions :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 20)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Shadow Definitions :"
        '
        'showShadowSets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1247, 293)
        Me.Controls.Add(Me.shadowDefinitionsLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.shadowSetsHeadingLab)
        Me.Controls.Add(Me.shadowSetMountSummaryDGV)
        Me.Controls.Add(Me.finishedButton)
        Me.Name = "showShadowSets"
        Me.Text = "Shadow Set Mount Summary"
        CType(Me.shadowSetMountSummaryDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents shadowSetsHeadingLab As Label
    Friend WithEvents shadowSetMountSummaryDGV As DataGridView
    Friend WithEvents finishedButton As Button
    Friend WithEvents shadowDefinitionsLabel As Label
    Friend WithEvents Label1 As Label
End Class
