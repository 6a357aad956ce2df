<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class showConfig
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
        Me.finishedButton = New System.Windows.Forms.Button()
        Me.systemsListDGV = New System.Windows.Forms.DataGridView()
        Me.showConfigHeadingLab = New System.Windows.Forms.Label()
        CType(Me.systemsListDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'finishedButton
        '
        Me.finishedButton.Location = New System.Drawing.Point(1148, 172)
        Me.finishedButton.Name = "finishedButton"
        Me.finishedButton.Size = New System.Drawing.Size(108, 33)
        Me.finishedButton.TabIndex = 0
        Me.finishedButton.Text = "Return"
        Me.finishedButton.UseVisualStyleBackColor = True
        '
        'systemsListDGV
        '
        Me.systemsListDGV.AllowUserToAddRows = False
        Me.systemsListDGV.AllowUserToDeleteRows = False
        Me.systemsListDGV.AllowUserToResizeColumns = False
        Me.systemsListDGV.AllowUserToResizeRows = False
        Me.systemsListDGV.BackgroundColor = System.Drawing.Color.White
        Me.systemsListDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.systemsListDGV.Enabled = False
        Me.systemsListDGV.Location = New System.Drawing.Point(12, 64)
        Me.systemsListDGV.MultiSelect = False
        Me.systemsListDGV.Name = "systemsListDGV"
        Me.systemsListDGV.ReadOnly = True
        Me.systemsListDGV.RowHeadersVisible = False
        Me.systemsListDGV.RowHeadersWidth = 62
        Me.systemsListDGV.RowTemplate.Height = 28
        Me.systemsListDGV.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.systemsListDGV.Size = New System.Drawing.Size(1244, 93)
        Me.systemsListDGV.TabIndex = 1
        '
        'showConfigHeadingLab
        '
        Me.showConfigHeadingLab.AutoSize = True
        Me.showConfigHeadingLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.showConfigHeadingLab.Location = New System.Drawing.Point(0, 17)
        Me.showConfigHeadingLab.Name = "showConfigHeadingLab"
        Me.showConfigHeadingLab.Size = New System.Drawing.Size(366, 20)
        Me.showConfigHeadingLab.TabIndex = 32
        Me.showConfigHeadingLab.Text = "Current Configuration (derived from T4 Files)"
        '
        'showConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1268, 217)
        Me.Controls.Add(Me.showConfigHeadingLab)
        Me.Controls.Add(Me.systemsListDGV)
        Me.Controls.Add(Me.finishedButton)
        Me.Name = "showConfig"
        Me.Text = "Show Configuration"
        CType(Me.systemsListDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents finishedButton As Button
    Friend WithEvents systemsListDGV As DataGridView
    Friend WithEvents showConfigHeadingLab As Label
End Class
