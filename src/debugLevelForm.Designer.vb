<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class debugLevelForm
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
        Me.debugLevelComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.okButton = New System.Windows.Forms.Button()
        Me.canButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'debugLevelComboBox
        '
        Me.debugLevelComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.debugLevelComboBox.FormattingEnabled = True
        Me.debugLevelComboBox.Location = New System.Drawing.Point(183, 14)
        Me.debugLevelComboBox.Name = "debugLevelComboBox"
        Me.debugLevelComboBox.Size = New System.Drawing.Size(179, 30)
        Me.debugLevelComboBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Debug Level"
        '
        'okButton
        '
        Me.okButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okButton.Location = New System.Drawing.Point(296, 60)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(96, 36)
        Me.okButton.TabIndex = 2
        Me.okButton.Text = "Set"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'canButton
        '
        Me.canButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.canButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canButton.Location = New System.Drawing.Point(169, 59)
        Me.canButton.Name = "canButton"
        Me.canButton.Size = New System.Drawing.Size(96, 36)
        Me.canButton.TabIndex = 3
        Me.canButton.Text = "Cancel"
        Me.canButton.UseVisualStyleBackColor = True
        '
        'debugLevelForm
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.canButton
        Me.ClientSize = New System.Drawing.Size(432, 105)
        Me.ControlBox = False
        Me.Controls.Add(Me.canButton)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.debugLevelComboBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "debugLevelForm"
        Me.Text = "Debug Level"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents debugLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents canButton As System.Windows.Forms.Button
End Class
