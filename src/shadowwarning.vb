''' <summary>
''' Warning form whose public heading, text and defaultButton fields are set before it is shown; the
''' Shown handler copies the text into the labels and gives focus to button 1 to 4 (any other value
''' changes nothing), and each of the four buttons closes the form with its own DialogResult for the
''' caller to read.
''' </summary>
Public Class shadowwarning
    Public warningHeading As String
    Public warningText As String
    Public defaultButton As Integer
    Public selectedButton As Integer

    Private Sub shadowwarning_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        warningHeadingLab.Text = warningHeading
        warningTextLab.Text = warningText

        Select Case defaultButton
            Case 1
                continueNormalButton.Select()
            Case 2
                continueNoShasButton.Select()
            Case 3
                quitLoadButton.Select()
            Case 4
                exitProgButton.Select()
        End Select
    End Sub

    Private Sub button_Click(sender As Object, e As EventArgs) Handles quitLoadButton.Click, continueNormalButton.Click, continueNoShasButton.Click, exitProgButton.Click
        Select Case DirectCast(sender, Button).Name
            Case "continueNormalButton"
                Me.DialogResult = DialogResult.OK
            Case "continueNoShasButton"
                Me.DialogResult = DialogResult.Ignore
            Case "quitLoadButton"
                Me.DialogResult = DialogResult.Abort
            Case "exitProgButton"
                Me.DialogResult = DialogResult.Cancel
        End Select

        Me.Close()
    End Sub
End Class
