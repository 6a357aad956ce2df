<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class activeShadowSetSelection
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
        Me.processShadowSetsButton = New System.Windows.Forms.CheckBox()
        Me.currentDefinitionsGB = New System.Windows.Forms.GroupBox()
        Me.editDefsButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.singleDefsRB = New System.Windows.Forms.RadioButton()
        Me.multipleDefsRB = New System.Windows.Forms.RadioButton()
        Me.initialRBPanel = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.setARB = New System.Windows.Forms.RadioButton()
        Me.setBRB = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.setAShadowsCB = New System.Windows.Forms.ComboBox()
        Me.setBShadowsCB = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.shadowSetRulesGB = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.shadowMatchAllocationClassRB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchLast3RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchFirst2RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchFirst3RB = New System.Windows.Forms.RadioButton()
        Me.shadowMatchLast2RB = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.shadowMatchCustomRB = New System.Windows.Forms.RadioButton()
        Me.prefsTitle = New System.Windows.Forms.Label()
        Me.exitQuitPanel = New System.Windows.Forms.Panel()
        Me.showOnFileLoadCB = New System.Windows.Forms.CheckBox()
        Me.quitButton = New System.Windows.Forms.Button()
        Me.exitButton = New System.Windows.Forms.Button()
        Me.currentDefinitionsGB.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.initialRBPanel.SuspendLayout()
        Me.shadowSetRulesGB.SuspendLayout()
        Me.exitQuitPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'processShadowSetsButton
        '
        Me.processShadowSetsButton.AutoSize = True
        Me.processShadowSetsButton.Location = New System.Drawing.Point(47, 91)
        Me.processShadowSetsButton.Name = "processShadowSetsButton"
        Me.processShadowSetsButton.Size = New System.Drawing.Size(277, 24)
        Me.processShadowSetsButton.TabIndex = 24
        Me.processShadowSetsButton.Text = "Process Shadow Sets On Loading"
        Me.processShadowSetsButton.UseVisualStyleBackColor = True
        '
        'currentDefinitionsGB
        '
        Me.currentDefinitionsGB.Controls.Add(Me.editDefsButton)
        Me.currentDefinitionsGB.Controls.Add(Me.Panel2)
        Me.currentDefinitionsGB.Controls.Add(Me.initialRBPanel)
        Me.currentDefinitionsGB.Controls.Add(Me.Label4)
        Me.currentDefinitionsGB.Controls.Add(Me.setAShadowsCB)
        Me.currentDefinitionsGB.Controls.Add(Me.setBShadowsCB)
        Me.currentDefinitionsGB.Controls.Add(Me.Label5)
        Me.currentDefinitionsGB.Location = New System.Drawing.Point(460, 129)
        Me.currentDefinitionsGB.Name = "currentDefinitionsGB"
        Me.currentDefinitionsGB.Size = New System.Drawing.Size(627, 280)
        Me.currentDefinitionsGB.TabIndex = 23
        Me.currentDefinitionsGB.TabStop = False
        Me.currentDefinitionsGB.Text = "Current Custom Definitions for this Config"
        '
        'editDefsButton
        '
        Me.editDefsButton.Location = New System.Drawing.Point(178, 226)
        Me.editDefsButton.Name = "editDefsButton"
        Me.editDefsButton.Size = New System.Drawing.Size(290, 35)
        Me.editDefsButton.TabIndex = 28
        Me.editDefsButton.Text = "Edit Definitions"
        Me.editDefsButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.singleDefsRB)
        Me.Panel2.Controls.Add(Me.multipleDefsRB)
        Me.Panel2.Location = New System.Drawing.Point(16, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 35)
        Me.Panel2.TabIndex = 21
        '
        'singleDefsRB
        '
        Me.singleDefsRB.AutoSize = True
        Me.singleDefsRB.Location = New System.Drawing.Point(3, 3)
        Me.singleDefsRB.Name = "singleDefsRB"
        Me.singleDefsRB.Size = New System.Drawing.Size(107, 24)
        Me.singleDefsRB.TabIndex = 20
        Me.singleDefsRB.TabStop = True
        Me.singleDefsRB.Text = "Single Set"
        Me.singleDefsRB.UseVisualStyleBackColor = True
        '
        'multipleDefsRB
        '
        Me.multipleDefsRB.AutoSize = True
        Me.multipleDefsRB.Location = New System.Drawing.Point(244, 3)
        Me.multipleDefsRB.Name = "multipleDefsRB"
        Me.multipleDefsRB.Size = New System.Drawing.Size(104, 24)
        Me.multipleDefsRB.TabIndex = 21
        Me.multipleDefsRB.TabStop = True
        Me.multipleDefsRB.Text = "Multi Sets"
        Me.multipleDefsRB.UseVisualStyleBackColor = True
        '
        'initialRBPanel
        '
        Me.initialRBPanel.Controls.Add(Me.Label6)
        Me.initialRBPanel.Controls.Add(Me.setARB)
        Me.initialRBPanel.Controls.Add(Me.setBRB)
        Me.initialRBPanel.Location = New System.Drawing.Point(310, 154)
        Me.initialRBPanel.Name = "initialRBPanel"
        Me.initialRBPanel.Size = New System.Drawing.Size(292, 38)
        Me.initialRBPanel.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 20)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Initial Set"
        '
        'setARB
        '
        Me.setARB.AutoSize = True
        Me.setARB.Location = New System.Drawing.Point(94, 8)
        Me.setARB.Name = "setARB"
        Me.setARB.Size = New System.Drawing.Size(74, 24)
        Me.setARB.TabIndex = 15
        Me.setARB.TabStop = True
        Me.setARB.Text = "Set A"
        Me.setARB.UseVisualStyleBackColor = True
        '
        'setBRB
        '
        Me.setBRB.AutoSize = True
        Me.setBRB.Location = New System.Drawing.Point(202, 8)
        Me.setBRB.Name = "setBRB"
        Me.setBRB.Size = New System.Drawing.Size(74, 24)
        Me.setBRB.TabIndex = 19
        Me.setBRB.TabStop = True
        Me.setBRB.Text = "Set B"
        Me.setBRB.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(74, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(284, 20)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "1st Shadow Set Definitions File (Set A)"
        '
        'setAShadowsCB
        '
        Me.setAShadowsCB.FormattingEnabled = True
        Me.setAShadowsCB.Location = New System.Drawing.Point(388, 66)
        Me.setAShadowsCB.Name = "setAShadowsCB"
        Me.setAShadowsCB.Size = New System.Drawing.Size(214, 28)
        Me.setAShadowsCB.TabIndex = 11
        '
        'setBShadowsCB
        '
        Me.setBShadowsCB.FormattingEnabled = True
        Me.setBShadowsCB.Location = New System.Drawing.Point(388, 109)
        Me.setBShadowsCB.Name = "setBShadowsCB"
        Me.setBShadowsCB.Size = New System.Drawing.Size(214, 28)
        Me.setBShadowsCB.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(74, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(289, 20)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "2nd Shadow Set Definitions File (Set B)"
        '
        'shadowSetRulesGB
        '
        Me.shadowSetRulesGB.Controls.Add(Me.Label8)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchAllocationClassRB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchLast3RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchFirst2RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchFirst3RB)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchLast2RB)
        Me.shadowSetRulesGB.Controls.Add(Me.Label1)
        Me.shadowSetRulesGB.Controls.Add(Me.Label2)
        Me.shadowSetRulesGB.Controls.Add(Me.shadowMatchCustomRB)
        Me.shadowSetRulesGB.Location = New System.Drawing.Point(38, 129)
        Me.shadowSetRulesGB.Name = "shadowSetRulesGB"
        Me.shadowSetRulesGB.Size = New System.Drawing.Size(405, 280)
        Me.shadowSetRulesGB.TabIndex = 22
        Me.shadowSetRulesGB.TabStop = False
        Me.shadowSetRulesGB.Text = "Shadow Set Matching Rules"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 222)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(346, 40)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Note: Shadow Set Processing for MSCP Served" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "disks " &
    "has limited effectiveness"
        '
        'shadowMatchAllocationClassRB
        '
        Me.shadowMatchAllocationClassRB.AutoSize = True
        Me.shadowMatchAllocationClassRB.Location = New System.Drawing.Point(86, 158)
        Me.shadowMatchAllocationClassRB.Name = "shadowMatchAllocationClassRB"
        Me.shadowMatchAllocationClassRB.Size = New System.Drawing.Size(146, 24)
        Me.shadowMatchAllocationClassRB.TabIndex = 9
        Me.shadowMatchAllocationClassRB.TabStop = True
        Me.shadowMatchAllocationClassRB.Text = "Allocation Class"
        Me.shadowMatchAllocationClassRB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchAllocationClassRB.UseVisualStyleBackColor = True
        '
        'shadowMatchLast3RB
        '
        Me.shadowMatchLast3RB.AutoSize = True
        Me.shadowMatchLast3RB.Location = New System.Drawing.Point(86, 68)
        Me.shadowMatchLast3RB.Name = "shadowMatchLast3RB"
        Me.shadowMatchLast3RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchLast3RB.TabIndex = 5
        Me.shadowMatchLast3RB.TabStop = True
        Me.shadowMatchLast3RB.Text = "Last 3 Digits"
        Me.shadowMatchLast3RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchLast3RB.UseVisualStyleBackColor = True
        '
        'shadowMatchFirst2RB
        '
        Me.shadowMatchFirst2RB.AutoSize = True
        Me.shadowMatchFirst2RB.Location = New System.Drawing.Point(86, 98)
        Me.shadowMatchFirst2RB.Name = "shadowMatchFirst2RB"
        Me.shadowMatchFirst2RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchFirst2RB.TabIndex = 4
        Me.shadowMatchFirst2RB.TabStop = True
        Me.shadowMatchFirst2RB.Text = "First 2 Digits"
        Me.shadowMatchFirst2RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchFirst2RB.UseVisualStyleBackColor = True
        '
        'shadowMatchFirst3RB
        '
        Me.shadowMatchFirst3RB.AutoSize = True
        Me.shadowMatchFirst3RB.Location = New System.Drawing.Point(86, 128)
        Me.shadowMatchFirst3RB.Name = "shadowMatchFirst3RB"
        Me.shadowMatchFirst3RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchFirst3RB.TabIndex = 3
        Me.shadowMatchFirst3RB.TabStop = True
        Me.shadowMatchFirst3RB.Text = "First 3 Digits"
        Me.shadowMatchFirst3RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchFirst3RB.UseVisualStyleBackColor = True
        '
        'shadowMatchLast2RB
        '
        Me.shadowMatchLast2RB.AutoSize = True
        Me.shadowMatchLast2RB.Location = New System.Drawing.Point(86, 38)
        Me.shadowMatchLast2RB.Name = "shadowMatchLast2RB"
        Me.shadowMatchLast2RB.Size = New System.Drawing.Size(122, 24)
        Me.shadowMatchLast2RB.TabIndex = 0
        Me.shadowMatchLast2RB.TabStop = True
        Me.shadowMatchLast2RB.Text = "Last 2 Digits"
        Me.shadowMatchLast2RB.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.shadowMatchLast2RB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(268, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 60)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "of device name " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "identify parent " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shadow set"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 64.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.Location = New System.Drawing.Point(188, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 147)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'shadowMatchCustomRB
        '
        Me.shadowMatchCustomRB.AutoSize = True
        Me.shadowMatchCustomRB.Location = New System.Drawing.Point(86, 188)
        Me.shadowMatchCustomRB.Name = "shadowMatchCustomRB"
        Me.shadowMatchCustomRB.Size = New System.Drawing.Size(89, 24)
        Me.shadowMatchCustomRB.TabIndex = 6
        Me.shadowMatchCustomRB.TabStop = True
        Me.shadowMatchCustomRB.Text = "Custom"
        Me.shadowMatchCustomRB.UseVisualStyleBackColor = True
        '
        'prefsTitle
        '
        Me.prefsTitle.AutoSize = True
        Me.prefsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prefsTitle.Location = New System.Drawing.Point(32, 35)
        Me.prefsTitle.Name = "prefsTitle"
        Me.prefsTitle.Size = New System.Drawing.Size(379, 32)
        Me.prefsTitle.TabIndex = 25
        Me.prefsTitle.Text = "Active Shadow Set Selection"
        '
        'exitQuitPanel
        '
        Me.exitQuitPanel.Controls.Add(Me.showOnFileLoadCB)
        Me.exitQuitPanel.Controls.Add(Me.quitButton)
        Me.exitQuitPanel.Controls.Add(Me.exitButton)
        Me.exitQuitPanel.Location = New System.Drawing.Point(639, 415)
        Me.exitQuitPanel.Name = "exitQuitPanel"
        Me.exitQuitPanel.Size = New System.Drawing.Size(448, 55)
        Me.exitQuitPanel.TabIndex = 26
        '
        'showOnFileLoadCB
        '
        Me.showOnFileLoadCB.AutoSize = True
        Me.showOnFileLoadCB.Location = New System.Drawing.Point(32, 15)
        Me.showOnFileLoadCB.Name = "showOnFileLoadCB"
        Me.showOnFileLoadCB.Size = New System.Drawing.Size(155, 24)
        Me.showOnFileLoadCB.TabIndex = 23
        Me.showOnFileLoadCB.Text = "Show on file load"
        Me.showOnFileLoadCB.UseVisualStyleBackColor = True
        '
        'quitButton
        '
        Me.quitButton.Location = New System.Drawing.Point(194, 9)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(120, 35)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Cancel"
        Me.quitButton.UseVisualStyleBackColor = True
        '
        'exitButton
        '
        Me.exitButton.Location = New System.Drawing.Point(327, 9)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(108, 35)
        Me.exitButton.TabIndex = 0
        Me.exitButton.Text = "OK"
        Me.exitButton.UseVisualStyleBackColor = True
        '
        'activeShadowSetSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1120, 483)
        Me.Controls.Add(Me.exitQuitPanel)
        Me.Controls.Add(Me.prefsTitle)
        Me.Controls.Add(Me.processShadowSetsButton)
        Me.Controls.Add(Me.currentDefinitionsGB)
        Me.Controls.Add(Me.shadowSetRulesGB)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "activeShadowSetSelection"
        Me.Text = "activeShadowSetSelection"
        Me.currentDefinitionsGB.ResumeLayout(False)
        Me.currentDefinitionsGB.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.initialRBPanel.ResumeLayout(False)
        Me.initialRBPanel.PerformLayout()
        Me.shadowSetRulesGB.ResumeLayout(False)
        Me.shadowSetRulesGB.PerformLayout()
        Me.exitQuitPanel.ResumeLayout(False)
        Me.exitQuitPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents processShadowSetsButton As CheckBox
    Friend WithEvents currentDefinitionsGB As GroupBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents singleDefsRB As RadioButton
    Friend WithEvents multipleDefsRB As RadioButton
    Friend WithEvents initialRBPanel As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents setARB As RadioButton
    Friend WithEvents setBRB As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents setAShadowsCB As ComboBox
    Friend WithEvents setBShadowsCB As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents shadowSetRulesGB As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents shadowMatchAllocationClassRB As RadioButton
    Friend WithEvents shadowMatchLast3RB As RadioButton
    Friend WithEvents shadowMatchFirst2RB As RadioButton
    Friend WithEvents shadowMatchFirst3RB As RadioButton
    Friend WithEvents shadowMatchLast2RB As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents shadowMatchCustomRB As RadioButton
    Friend WithEvents prefsTitle As Label
    Friend WithEvents exitQuitPanel As Panel
    Friend WithEvents showOnFileLoadCB As CheckBox
    Friend WithEvents quitButton As Button
    Friend WithEvents exitButton As Button
    Friend WithEvents editDefsButton As Button
End Class
