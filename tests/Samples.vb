<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' Loads CSV files through the program's own preprocessor, answering its Load_Options dialog as a user would.
Public Module Samples
    Public ReadOnly Property DataFolder As String = Path.Combine(Path.GetDirectoryName(GetType(Samples).Assembly.Location), "data")

    Public Function SampleFiles() As List(Of String)
        Return Directory.GetFiles(Path.Combine(DataFolder, "samples"), "*.csv").OrderBy(Function(f) f).ToList()
    End Function

    ' Writes a file of one node sampled every 10 minutes from 22:00 to 02:00 the next day.
    Public Function MidnightCsv() As String
        Dim lines As New List(Of String) From {"Monitor comment: NODEC HP rx2660 (4 x 1.60GHz) (16384 MB memory),MpCpus: 4,Sampling interval: 600 seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy"}
        For i = 0 To 24
            lines.Add(CDate("2015-07-19 22:00").AddMinutes(10 * i).ToString("dd-MMM-yyyy HH:mm:ss").ToUpper() & "," & i)
        Next
        Dim csv = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName, "T4_NODEC_19jul2015_2200_0200_comp.csv")
        File.WriteAllLines(csv, lines)
        Return csv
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

    ' A message box that no test expects is answered with its first button after a second and written
    ' to the output, so that it cannot hold up the run.
    Private answeringActive As Boolean
    Private WithEvents unexpectedBoxTimer As New Timer With {.Interval = 1000, .Enabled = True}

    Private Sub unexpectedBoxTimer_Tick(sender As Object, e As EventArgs) Handles unexpectedBoxTimer.Tick
        If answeringActive Then Return
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Console.WriteLine("Unexpected message box: " & box.Text & ": " & CStr(text?.GetValue(box)))
            box.Controls.OfType(Of Button)().First().PerformClick()
        Next
    End Sub

    ' Runs act while message boxes it raises are answered with the given results, in order; returns how many were.
    Public Function Answering(act As Action, ParamArray answers As DialogResult()) As Integer
        answeringActive = True
        Dim queue As New Queue(Of DialogResult)(answers)
        Dim asked As Integer = 0
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name.Contains("MessageBox") AndAlso f.Visible AndAlso queue.Count > 0 Then
                                       asked += 1
                                       f.DialogResult = queue.Dequeue()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            answeringActive = False
            t.Stop()
            t.Dispose()
        End Try
        Return asked
    End Function

    ' Answers the next file dialog shown as a user does: types the name in its File name box and presses Open or Save.
    Public Sub AnswerFileDialog(fileName As String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   Dim all = Descendants(f)
                                   Dim name = all.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                   Dim ok = all.OfType(Of Button).FirstOrDefault(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", "")))
                                   If f.Visible AndAlso name IsNot Nothing AndAlso ok IsNot Nothing Then
                                       t.Stop()
                                       name.Text = fileName
                                       ok.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Function Descendants(c As Control) As List(Of Control)
        Dim list = c.Controls.Cast(Of Control).ToList()
        Return list.Concat(list.SelectMany(Function(x) Descendants(x))).ToList()
    End Function

    ' Answers the next Load_Options showing with these files (Cancel when files is Nothing).
    Public Sub AnswerLoadOptions(files As IEnumerable(Of String))
        Dim options = T4_Viewer.My.MyProject.Forms.Load_Options
        WhenShown(options, Sub()
                               If files IsNot Nothing Then
                                   options.selectedType = "CSV Selected Files"
                                   options.FileNames.AddRange(files)
                                   options.processShadowSets = False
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
