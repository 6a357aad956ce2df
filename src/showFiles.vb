''' <summary>
''' Lists the files queued for processing and sizes itself to the list, up to 80% of the screen
''' height.
''' </summary>
Public Class showFiles
    Dim initialWidth As Integer
    Private Sub showConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim newFont As Font = New Font(showListOfFilesHeadingLab.Font.FontFamily, infoBoxHeadingFontSize, FontStyle.Bold)
        showListOfFilesHeadingLab.Font = newFont
    End Sub
    Private Sub showConfig_shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim adjustedHeight As Integer = 0
        With listOfFilesOpenedListBox
            .Items.Clear()
            For Each itm In listOfFilesToProcess
                .Items.Add(itm)
            Next
            .ItemHeight = 28
        End With
        ' Counts at most 40 items, so 5 files give 140 pixels and 100 files give 1120.
        adjustedHeight = Math.Min(40, listOfFilesOpenedListBox.Items.Count) * listOfFilesOpenedListBox.ItemHeight
        listOfFilesOpenedListBox.Height = adjustedHeight
        ' Working area 1000 pixels high caps the form at 800.
        Me.Height = Math.Min((listOfFilesOpenedListBox.Height + listOfFilesOpenedListBox.Top + finishedButton.Height + 80), CInt(My.Computer.Screen.WorkingArea.Size.Height * 0.8))
        ' Under that cap the list is cut to fit the form and scrolls, so no file is out of reach.
        listOfFilesOpenedListBox.Height = Math.Min(adjustedHeight, Me.Height - listOfFilesOpenedListBox.Top - finishedButton.Height - 80)
        ' Placed after the height is final, so the button stays 50 pixels above the bottom edge.
        finishedButton.Top = Me.Height - finishedButton.Height - 50
        finishedButton.Left = Me.Width - finishedButton.Width - 40


    End Sub
    Private Sub finishedButton_Click(sender As Object, e As EventArgs) Handles finishedButton.Click
        Me.Close()
    End Sub
    Private Sub showConfig_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Snaps the size back to the content, up to 80% of the screen height, whenever the form is resized.
        Me.Height = Math.Min((listOfFilesOpenedListBox.Height + listOfFilesOpenedListBox.Top + finishedButton.Height + 80), CInt(My.Computer.Screen.WorkingArea.Size.Height * 0.8))
        Me.Width = listOfFilesOpenedListBox.Width + 2 * listOfFilesOpenedListBox.Left + 16


    End Sub

End Class
