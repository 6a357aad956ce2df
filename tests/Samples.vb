<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' Loads CSV files through the program's own preprocessor, answering its Load_Options dialog as a user would.
Public Module Samples
    Public ReadOnly Property DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    Public Function SampleFiles() As List(Of String)
        Return Directory.GetFiles(Path.Combine(DataFolder, "samples"), "*.csv").OrderBy(Function(f) f).ToList()
    End Function

    ' Answers the next Load_Options showing with these files (Cancel when files is Nothing).
    Public Sub AnswerLoadOptions(files As IEnumerable(Of String))
        Dim options = T4_Viewer.My.MyProject.Forms.Load_Options
        Dim answer As EventHandler = Nothing
        answer = Sub()
                     RemoveHandler options.Shown, answer
                     If files Is Nothing Then
                         options.DialogResult = DialogResult.Cancel
                     Else
                         options.selectedType = "CSV Selected Files"
                         options.FileNames.AddRange(files)
                         options.processShadowSets = processShadowSetsOnLoading
                         options.DialogResult = DialogResult.OK
                     End If
                 End Sub
        AddHandler options.Shown, answer
    End Sub

    ' Runs T4_Preprocessor as File > Open > CSV File does and presses its OK; returns its DialogResult.
    Public Function LoadCsv(Optional files As IEnumerable(Of String) = Nothing) As DialogResult
        showShadowSetSelectorOnLoading = False
        AnswerLoadOptions(If(files, SampleFiles()))
        Dim preprocessor = T4_Viewer.My.MyProject.Forms.T4_Preprocessor
        Dim pressOk As EventHandler = Nothing
        pressOk = Sub()
                      RemoveHandler preprocessor.Shown, pressOk
                      While preprocessor.Visible AndAlso preprocessor.exitButton.Visible
                          preprocessor.exitButton.PerformClick()
                      End While
                  End Sub
        AddHandler preprocessor.Shown, pressOk
        Return preprocessor.ShowDialog()
    End Function
End Module
