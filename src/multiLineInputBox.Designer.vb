<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class multiLineInputBox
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
        Me.multiInputOKButton = New System.Windows.Forms.Button()
        Me.multiInputCancelButton = New System.Windows.Forms.Button()
        Me.multiControlPanel = New System.Windows.Forms.Panel()
        Me.multiControlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'multiInputOKButton
        '
        Me.multiInputOKButton.Location = New System.Drawing.Point(740, 8)
        Me.multiInputOKButton.Name = "multiInputOKButton"
        Me.multiInputOKButton.Size = New System.Drawing.Size(85, 34)
        Me.multiInputOKButton.TabIndex = 0
        Me.multiInputOKButton.Text = "OK"
        Me.multiInputOKButton.UseVisualStyleBackColor = True
        '
        'multiInputCancelButton
        '
        Me.multiInputCancelButton.CausesValidation = False
        Me.multiInputCancelButton.Location = New System.Drawing.Point(630, 8)
        Me.multiInputCancelButton.Name = "multiInputCancelButton"
        Me.multiInputCancelButton.Size = New System.Drawing.Size(85, 34)
        Me.multiInputCancelButton.TabIndex = 1
        Me.multiInputCancelButton.Text = "Cancel"
        Me.multiInputCancelButton.UseVisualStyleBackColor = True
        '
        'multiControlPanel
        '
        Me.multiControlPanel.Controls.Add(Me.multiInputCancelButton)
        Me.multiControlPanel.Controls.Add(Me.multiInputOKButton)
        Me.multiControlPanel.Location = New System.Drawing.Point(12, 305)
        Me.multiControlPanel.Name = "multiControlPanel"
        Me.multiControlPanel.Size = New System.Drawing.Size(841, 49)
        Me.multiControlPanel.TabIndex = 6
        '
        'multiLineInputBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(865, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me.multiControlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "multiLineInputBox"
        Me.Text = "multiLineInputBox"
        Me.TopMost = True
        Me.multiControlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents multiInputOKButton As Button
    Friend WithEvents multiInputCancelButton As Button
    Friend WithEvents multiControlPanel As Panel
End Class
