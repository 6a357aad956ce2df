<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class showFiles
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
        Me.showListOfFilesHeadingLab = New System.Windows.Forms.Label()
        Me.finishedButton = New System.Windows.Forms.Button()
        Me.listOfFilesOpenedListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'showListOfFilesHeadingLab
        '
        Me.showListOfFilesHeadingLab.AutoSize = True
        Me.showListOfFilesHeadingLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.showListOfFilesHeadingLab.ForeColor = System.Drawing.Color.Black
        Me.showListOfFilesHeadingLab.Location = New System.Drawing.Point(0, 17)
        Me.showListOfFilesHeadingLab.Name = "showListOfFilesHeadingLab"
        Me.showListOfFilesHeadingLab.Size = New System.Drawing.Size(102, 20)
        Me.showListOfFilesHeadingLab.TabIndex = 45
        Me.showListOfFilesHeadingLab.Text = "List of Files"
        '
        'finishedButton
        '
        Me.finishedButton.Location = New System.Drawing.Point(680, 967)
        Me.finishedButton.Name = "finishedButton"
        Me.finishedButton.Size = New System.Drawing.Size(108, 33)
        Me.finishedButton.TabIndex = 47
        Me.finishedButton.Text = "Return"
        Me.finishedButton.UseVisualStyleBackColor = True
        '
        'listOfFilesOpenedListBox
        '
        Me.listOfFilesOpenedListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listOfFilesOpenedListBox.FormattingEnabled = True
        Me.listOfFilesOpenedListBox.ItemHeight = 20
        Me.listOfFilesOpenedListBox.Location = New System.Drawing.Point(12, 51)
        Me.listOfFilesOpenedListBox.Name = "listOfFilesOpenedListBox"
        Me.listOfFilesOpenedListBox.Size = New System.Drawing.Size(776, 880)
        Me.listOfFilesOpenedListBox.TabIndex = 48
        '
        'showFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 1012)
        Me.Controls.Add(Me.listOfFilesOpenedListBox)
        Me.Controls.Add(Me.finishedButton)
        Me.Controls.Add(Me.showListOfFilesHeadingLab)
        Me.Name = "showFiles"
        Me.Text = "Files for Processing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents showListOfFilesHeadingLab As Label
    Friend WithEvents finishedButton As Button
    Friend WithEvents listOfFilesOpenedListBox As ListBox
End Class
