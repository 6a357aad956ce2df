' A form that lists the files of a log folder in a grid, shows the selected file's text in a
' preview box, and opens the file in Notepad or deletes it after a confirmation. The folder text
' box drives the listing: its TextChanged handler and the Load handler both call getLogFiles,
' which rebuilds every row. Selection, delete and view all read the full path from cell 3.
' resizeInProgress is true only while the Resize handler lays out the controls, so SplitterMoved
' leaves the preview width alone during that pass.
Imports System.IO

Public Class manageLogFiles

    ''' <summary>
    ''' The grid is cleared before the folder is checked, so a folder that has gone leaves an empty
    ''' grid rather than stale rows. GetFiles() with no pattern lists only the folder's own files,
    ''' not those in subfolders.
    ''' </summary>
    Private Sub getLogFiles()
        Dim logFolderPath As String
        Dim logFolderInfo As DirectoryInfo
        Dim logFiles As FileInfo()
        Dim newRow As String()

        logFolderPath = logFilesFolderTB.Text

        logFilesDGV.Rows.Clear()
        If Directory.Exists(logFolderPath) Then
            logFolderInfo = New DirectoryInfo(logFilesFolderTB.Text)
            logFiles = logFolderInfo.GetFiles()
            For Each f As FileInfo In logFiles
                ' The column order is the contract: cell 0 holds the name shown in the delete
                ' prompt, and cell 3 holds the full path used to delete, view and preview.
                newRow = {f.Name, f.CreationTime.ToString(), f.Length.ToString(), f.FullName}
                ' The row gets its values before it is added: adding the first row selects it, and
                ' SelectionChanged reads cell 3 (Mono's Rows.Add(values) fills the cells after that).
                Dim logRow As New DataGridViewRow
                logRow.CreateCells(logFilesDGV, newRow)
                logFilesDGV.Rows.Add(logRow)
            Next
        End If
    End Sub

    Private resizeInProgress As Boolean = False

    Private Sub manageLogFiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        resizeInProgress = False

        ' Setting the text raises TextChanged, which fills the grid, but only when the text changes;
        ' on a later opening it is already the same, so the grid is filled here.
        If logFilesFolderTB.Text = common_data.rootFolder + "\Logs" Then getLogFiles()
        logFilesFolderTB.Text = common_data.rootFolder + "\Logs"
    End Sub

    Private Sub manageLogFiles_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs the manual layout once against the client size the form first appears with.
        manageLogFiles_Resize(sender, EventArgs.Empty)
    End Sub

    Private Sub quitButton_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        Me.Close()
    End Sub

    Private Sub deleteButton_Click(sender As Object, e As EventArgs) Handles deleteButton.Click
        Dim logFilePath As String
        Dim logFileInfo As FileInfo
        Dim deleteResult As MsgBoxResult

        If logFilesDGV.SelectedRows.Count > 0 Then
            ' Cell 0 holds only the name, for the prompt; the file itself is found through the
            ' full path in cell 3.
            logFilePath = logFilesDGV.SelectedRows(0).Cells(0).Value.ToString()
            deleteResult = MsgBox("Delete log file " + logFilePath, MsgBoxStyle.YesNo, "Confirm delete?")
            If deleteResult = MsgBoxResult.Yes Then
                logFileInfo = New FileInfo(logFilesDGV.SelectedRows(0).Cells(3).Value.ToString())
                ' If the file is already gone, no error is raised and its row is still removed.
                If logFileInfo.Exists Then
                    logFileInfo.Delete()
                End If
                logFilesDGV.Rows.Remove(logFilesDGV.SelectedRows(0))
            End If
        End If
    End Sub

    Private Sub viewButton_Click(sender As Object, e As EventArgs) Handles viewButton.Click
        If logFilesDGV.SelectedRows.Count > 0 Then
            Process.Start("notepad.exe", logFilesDGV.SelectedRows(0).Cells(3).Value.ToString())
        End If
    End Sub

    Private Sub logFilesFolderTB_TextChanged(sender As Object, e As EventArgs) Handles logFilesFolderTB.TextChanged
        ' While the text names no existing folder, the grid keeps its previous rows, so typing
        ' through a partial path does not clear it.
        If Directory.Exists(logFilesFolderTB.Text) Then
            getLogFiles()
        End If
    End Sub

    Private Sub logFilesDGV_SelectionChanged(sender As Object, e As EventArgs) Handles logFilesDGV.SelectionChanged
        ' Cleared first, so an empty selection or a failed read leaves the preview blank instead
        ' of showing the previous file.
        logFileContentRTB.Text = ""
        If logFilesDGV.SelectedRows.Count > 0 Then
            Try
                logFileContentRTB.Text = File.ReadAllText(logFilesDGV.SelectedRows(0).Cells(3).Value.ToString())
            Catch ex As IOException
                ' Leave the preview empty when the file cannot be read.
            End Try
        End If
    End Sub

    Private Sub manageLogFiles_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeInProgress = True

        ' Pins the button panel to the bottom-right corner with a 2-pixel margin: with a client
        ' area of 800x600 and a panel of 200x40, Left becomes 598 and Top becomes 558.
        formControlsPanel.Left = Me.ClientSize.Width - formControlsPanel.Width - 2
        formControlsPanel.Top = Me.ClientSize.Height - formControlsPanel.Height - 2

        logFileSplitContainer.Width = Me.ClientSize.Width - 2 * logFileSplitContainer.Left
        ' Depends on formControlsPanel.Top set just above, so these steps must stay in this order.
        logFileSplitContainer.Height = formControlsPanel.Top - logFileSplitContainer.Top - 2

        fileControlsPanel.Top = logFileSplitContainer.Height - fileControlsPanel.Height - 2

        logFileContentRTB.Height = fileControlsPanel.Top - logFileContentRTB.Top - 2
        logFilesDGV.Height = logFileSplitContainer.Height - logFilesDGV.Top - 2

        logFileContentRTB.Width = logFileSplitContainer.Panel2.Width - 2 * logFileContentRTB.Left - 2

        resizeInProgress = False
    End Sub

    Private Sub logFileSplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles logFileSplitContainer.SplitterMoved
        If Not resizeInProgress Then
            ' When the user drags the splitter, the right panel's width is taken as the container
            ' width minus the splitter distance, and the same margins as in Resize are applied.
            logFileContentRTB.Width = logFileSplitContainer.Width - logFileSplitContainer.SplitterDistance - 2 * logFileContentRTB.Left - 2
        End If
    End Sub


End Class
