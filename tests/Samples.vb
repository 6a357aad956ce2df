<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' Loads CSV files through the program's own preprocessor, answering its Load_Options dialog as a user would.
Public Module Samples
    Public ReadOnly Property DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    Public Function SampleFiles() As List(Of String)
        Return Directory.GetFiles(Path.Combine(DataFolder, "samples"), "*.csv").OrderBy(Function(f) f).ToList()
    End Function

    ' Opens the main window as the program does at start, with a settings file that names a root folder.
    Public Function OpenMainWindow() As T4_Viewer.T4_Chart
        Dim main = T4_Viewer.My.MyProject.Forms.T4_Chart
        If Not main.Visible Then
            Dim documents = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents")
            Directory.CreateDirectory(documents)
            If Not File.Exists(Path.Combine(documents, "t4viewer.ini")) Then
                File.WriteAllLines(Path.Combine(documents, "t4viewer.ini"), {"rootFolder = " & documents, "showShadowSetSelectorOnLoading = False"})
            End If
            main.Show()
            Application.DoEvents()
        End If
        Return main
    End Function

    ' Runs answer once, after the form's next Shown event has been handled (as a user acts on a shown dialog).
    Public Sub WhenShown(form As Form, answer As Action)
        Dim handler As EventHandler = Nothing
        handler = Sub()
                      RemoveHandler form.Shown, handler
                      form.BeginInvoke(answer)
                  End Sub
        AddHandler form.Shown, handler
    End Sub

    ' Message boxes shown while a test runs: their captions and texts, answered with the button named
    ' in MessageBoxAnswer (the first button when it is "").
    Public ReadOnly MessagesShown As New List(Of String)
    Public MessageBoxAnswer As String = ""
    Private WithEvents messageBoxTimer As New Timer With {.Interval = 200, .Enabled = True}

    Private Sub messageBoxTimer_Tick(sender As Object, e As EventArgs) Handles messageBoxTimer.Tick
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            MessagesShown.Add(box.Text & ": " & If(text?.GetValue(box), ""))
            Dim buttons = box.Controls.OfType(Of Button)().ToList()
            Dim answer = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = MessageBoxAnswer)
            If answer Is Nothing Then answer = buttons.First()
            answer.PerformClick()
        Next
    End Sub

    ' Answers the next Load_Options showing with these files (Cancel when files is Nothing).
    Public Sub AnswerLoadOptions(files As IEnumerable(Of String))
        Dim options = T4_Viewer.My.MyProject.Forms.Load_Options
        WhenShown(options, Sub()
                               If files IsNot Nothing Then
                                   options.selectedType = "CSV Selected Files"
                                   options.FileNames.AddRange(files)
                                   options.processShadowSets = processShadowSetsOnLoading
                               End If
                               options.DialogResult = If(files Is Nothing, DialogResult.Cancel, DialogResult.OK)
                           End Sub)
    End Sub

    ' File > Open > CSV File on the main window, pressing the preprocessor's OK; returns its DialogResult.
    Public Function LoadCsv(Optional files As IEnumerable(Of String) = Nothing) As DialogResult
        Dim main = OpenMainWindow()
        AnswerLoadOptions(If(files, SampleFiles()))
        Dim preprocessor = T4_Viewer.My.MyProject.Forms.T4_Preprocessor
        WhenShown(preprocessor, Sub()
                                    While preprocessor.Visible AndAlso preprocessor.exitButton.Visible
                                        preprocessor.exitButton.PerformClick()
                                    End While
                                End Sub)
        main.CSVFileToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Return preprocessor.DialogResult
    End Function
End Module
