<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShadowProcessing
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.hideButton = New System.Windows.Forms.Button()
        Me.sReportTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 20)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Background Shadow Set Processing"
        '
        'hideButton
        '
        Me.hideButton.Location = New System.Drawing.Point(402, 12)
        Me.hideButton.Name = "hideButton"
        Me.hideButton.Size = New System.Drawing.Size(107, 32)
        Me.hideButton.TabIndex = 36
        Me.hideButton.Text = "Hide"
        Me.hideButton.UseVisualStyleBackColor = True
        '
        'ShadowProcessing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(540, 64)
        Me.Controls.Add(Me.hideButton)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ShadowProcessing"
        Me.Text = "ShadowProcessing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents hideButton As Button
    Friend WithEvents sReportTimer As Timer
End Class
