<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class shadowwarning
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(shadowwarning))
        Me.quitLoadButton = New System.Windows.Forms.Button()
        Me.warningHeadingLab = New System.Windows.Forms.Label()
        Me.warningTextLab = New System.Windows.Forms.Label()
        Me.continueNoShasButton = New System.Windows.Forms.Button()
        Me.continueNormalButton = New System.Windows.Forms.Button()
        Me.exitProgButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'quitLoadButton
        '
        Me.quitLoadButton.BackColor = System.Drawing.Color.White
        Me.quitLoadButton.Location = New System.Drawing.Point(17, 30)
        Me.quitLoadButton.Name = "quitLoadButton"
        Me.quitLoadButton.Size = New System.Drawing.Size(160, 34)
        Me.quitLoadButton.TabIndex = 0
        Me.quitLoadButton.Text = "Reselect Files"
        Me.quitLoadButton.UseVisualStyleBackColor = False
        '
        'warningHeadingLab
        '
        Me.warningHeadingLab.AutoSize = True
        Me.warningHeadingLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.warningHeadingLab.Location = New System.Drawing.Point(12, 7)
        Me.warningHeadingLab.Name = "warningHeadingLab"
        Me.warningHeadingLab.Size = New System.Drawing.Size(92, 29)
        Me.warningHeadingLab.TabIndex = 1
        Me.warningHeadingLab.Text = "Label1"
        '
        'warningTextLab
        '
        Me.warningTextLab.AutoSize = True
        Me.warningTextLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.warningTextLab.Location = New System.Drawing.Point(17, 47)
        Me.warningTextLab.Name = "warningTextLab"
        Me.warningTextLab.Size = New System.Drawing.Size(63, 20)
        Me.warningTextLab.TabIndex = 2
        Me.warningTextLab.Text = "Label2"
        '
        'continueNoShasButton
        '
        Me.continueNoShasButton.BackColor = System.Drawing.Color.White
        Me.continueNoShasButton.Location = New System.Drawing.Point(199, 34)
        Me.continueNoShasButton.Name = "continueNoShasButton"
        Me.continueNoShasButton.Size = New System.Drawing.Size(160, 34)
        Me.continueNoShasButton.TabIndex = 3
        Me.continueNoShasButton.Text = "No Shadowing"
        Me.continueNoShasButton.UseVisualStyleBackColor = False
        '
        'continueNormalButton
        '
        Me.continueNormalButton.BackColor = System.Drawing.Color.White
        Me.continueNormalButton.Location = New System.Drawing.Point(9, 34)
        Me.continueNormalButton.Name = "continueNormalButton"
        Me.continueNormalButton.Size = New System.Drawing.Size(184, 34)
        Me.continueNormalButton.TabIndex = 4
        Me.continueNormalButton.Text = "With Shadowing"
        Me.continueNormalButton.UseVisualStyleBackColor = False
        '
        'exitProgButton
        '
        Me.exitProgButton.AllowDrop = True
        Me.exitProgButton.BackColor = System.Drawing.Color.White
        Me.exitProgButton.Location = New System.Drawing.Point(195, 30)
        Me.exitProgButton.Name = "exitProgButton"
        Me.exitProgButton.Size = New System.Drawing.Size(160, 34)
        Me.exitProgButton.TabIndex = 5
        Me.exitProgButton.Text = "Exit Data Load"
        Me.exitProgButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(696, 140)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(147, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Continue"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.continueNoShasButton)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.continueNormalButton)
        Me.Panel1.Location = New System.Drawing.Point(12, 236)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(367, 71)
        Me.Panel1.TabIndex = 9
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.quitLoadButton)
        Me.Panel2.Controls.Add(Me.exitProgButton)
        Me.Panel2.Location = New System.Drawing.Point(385, 236)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(367, 71)
        Me.Panel2.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(98, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Abandon Data Load"
        '
        'shadowwarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(768, 322)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.warningTextLab)
        Me.Controls.Add(Me.warningHeadingLab)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "shadowwarning"
        Me.ShowInTaskbar = False
        Me.Text = "Shadow Processing Warning"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents quitLoadButton As Button
    Friend WithEvents warningHeadingLab As Label
    Friend WithEvents warningTextLab As Label
    Friend WithEvents continueNoShasButton As Button
    Friend WithEvents continueNormalButton As Button
    Friend WithEvents exitProgButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
End Class
