Imports System.IO

Public Class Load_Options
    Public MultiSelect As Boolean
    Public AllowFolderSelect As Boolean
    Public Filter As String = ""
    Public FileNames As New List(Of String)
    Public selectedType As String = ""
    Public FolderName As String = ""
    Public processShadowSets As Boolean

    Private Sub Load_Options_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FileNames.Clear()
        folderRadioButton.Visible = AllowFolderSelect
        multipleFoldersRadioButton.Visible = AllowFolderSelect
        If Not AllowFolderSelect Then selectedFilesRadioButton.Checked = True
        processShadowSetsCheckBox.Checked = processShadowSetsOnLoading
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        processShadowSets = processShadowSetsCheckBox.Checked
        If folderRadioButton.Checked Then
            selectedType = folderRadioButton.Text
            ' On cancel the method returns before DialogResult is set, so the form stays open for
            ' another choice.
            If Not addFolderFiles() Then Return
        ElseIf multipleFoldersRadioButton.Checked Then
            selectedType = multipleFoldersRadioButton.Text
            ' Folder dialogs keep opening until one is cancelled, and that cancel is the normal
            ' way out. OK is still returned when no folder was picked, and FolderName keeps the
            ' last folder chosen.
            While addFolderFiles()
            End While
        Else
            selectedType = selectedFilesRadioButton.Text
            Using fileDialog As New OpenFileDialog With {.Multiselect = MultiSelect, .Filter = Filter}
                ' As with the folder branch, a cancelled file dialog leaves the form open.
                If fileDialog.ShowDialog() <> DialogResult.OK Then Return
                FileNames.AddRange(fileDialog.FileNames)
            End Using
        End If
        DialogResult = DialogResult.OK
    End Sub

    ' Asks for one folder and adds its CSV files; False when the folder dialog is cancelled.
    Private Function addFolderFiles() As Boolean
        Using folderDialog As New FolderBrowserDialog
            If folderDialog.ShowDialog() <> DialogResult.OK Then Return False
            FolderName = folderDialog.SelectedPath
            ' Only *.csv files directly inside the folder are added. Paths already in FileNames
            ' are skipped, so picking the same folder twice adds no duplicates.
            FileNames.AddRange(Directory.GetFiles(FolderName, "*.csv").Where(Function(f) Not FileNames.Contains(f)))
        End Using
        Return True
    End Function
End Class
