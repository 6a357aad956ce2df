' File > Save Binary and File > Open > T4 Binary File on the main window, and the compression level
' chosen under Preferences > Save Options > Binary File Compression.
Public Class BinaryFileTests
    ''' <summary>
    ''' Each test gets its own temporary folder, named with a GUID in "N" form (32 hex digits, no
    ''' dashes). xUnit builds a new class instance for every test, so saved .t4z files from
    ''' different tests never collide, even where two tests use the same name such as other.t4z.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bin" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' The file name is handed to AnswerFileDialog before the click. PerformClick runs the menu
    ''' handler synchronously, so anything set up after it would come too late for the save.
    ''' </summary>
    Private Shared Sub SaveBinary(fileName As String)
        AnswerFileDialog(fileName)
        OpenMainWindow().saveProcessedDataToolStripMenuItem.PerformClick()
    End Sub

    ' File > Open > T4 Binary File, waiting until the read has finished and the chart is built.
    Private Shared Sub OpenBinary(fileName As String)
        Dim main = OpenMainWindow()
        ' The read's completion comes back on the window's thread, as it does in the running program.
        Dim context = Threading.SynchronizationContext.Current
        ' BackgroundWorker raises RunWorkerCompleted on the SynchronizationContext that was
        ' current when it started. Installing a Windows Forms context here lets the DoEvents loop
        ' below dispatch that completion.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Try
            AnswerFileDialog(fileName)
            main.T4BinaryFileToolStripMenuItem.PerformClick()
            ' Messages are pumped until the worker is idle and the window is enabled again. The
            ' loop also runs for at least one second, so a read that has not started yet is not
            ' taken as finished. The 30-second cap ends the wait if a read hangs, and the
            ' assertions that follow then decide. Example: a read done in 0.2 s still pumps until
            ' 1 s.
            Dim started = Now, until = Now.AddSeconds(30)
            Do
                Application.DoEvents()
            Loop While (main.binaryBackgroundBackgroundWorker.IsBusy OrElse Not main.Enabled OrElse Now < started.AddSeconds(1)) AndAlso Now < until
        Finally
            ' The earlier context is put back even if the click throws, so later code on this
            ' thread posts to the context it expects.
            Threading.SynchronizationContext.SetSynchronizationContext(context)
        End Try
    End Sub

    ''' <summary>
    ''' Everything loaded is flattened into one sorted list of strings. Each row of every t4Dataset
    ''' table becomes "TableName:v1|v2|…", for example "X:1|a", and the node keys and day names are
    ''' added. Sorting makes two loads comparable with a single Assert.Equal, whatever order the
    ''' tables, rows, nodes or days come in.
    ''' </summary>
    Private Shared Function Snapshot() As List(Of String)
        Dim rows = t4Dataset.Tables.Cast(Of DataTable).SelectMany(Function(t) t.Rows.Cast(Of DataRow).Select(Function(r) t.TableName & ":" & String.Join("|", r.ItemArray)))
        Return rows.Concat(nodeList.Keys.Cast(Of String)).Concat(listOfDaysInOrder).OrderBy(Function(s) s).ToList()
    End Function

    <Fact>
    Public Sub SavedSamplesOpenWithTheSameTablesNodesDaysAndValues()
        Assert.Equal(DialogResult.OK, LoadCsv())
        Dim main = OpenMainWindow()
        Dim loaded = Snapshot()
        Dim classes = main.classesListBox.Items.Cast(Of String).ToArray()
        Dim file = Path.Combine(folder, "samples.t4z")
        SaveBinary(file)
        Assert.True(IO.File.Exists(file))
        ' Opened after a CSV load, then again after the binary load.
        For Each pass In {1, 2}
            OpenBinary(file)
            Assert.Equal(loaded, Snapshot())
            Assert.Equal(classes, main.classesListBox.Items.Cast(Of String).ToArray())
            Assert.Equal({"NODEA", "NODEB"}, main.nodesListBox.Items.Cast(Of String).ToArray())
            Assert.Equal(11, main.pChart.Series(0).Points.Count)
        Next
    End Sub

    <Fact>
    Public Sub SamplesAcrossMidnightOpenWithBothDays()
        Assert.Equal(DialogResult.OK, LoadCsv({MidnightCsv()}))
        Dim loaded = Snapshot()
        Dim saved = Path.Combine(folder, "midnight.t4z")
        SaveBinary(saved)
        OpenBinary(saved)
        Assert.Equal(loaded, Snapshot())
        ' Both day counters and the visible day panel show that the day list is rebuilt from the
        ' file, not only the table rows.
        Assert.Equal(2, numberOfSampleDays)
        Assert.Equal(2, listOfDaysInOrder.Count)
        Assert.True(OpenMainWindow().daysControlPanel.Visible)
    End Sub

    <Fact>
    Public Sub SaveBinaryOverAnExistingFileReplacesIt()
        Dim file = Path.Combine(folder, "again.t4z")
        LoadCsv()
        SaveBinary(file)
        LoadCsv({MidnightCsv()})
        Dim loaded = Snapshot()
        Answering(Sub() SaveBinary(file), DialogResult.OK)
        ' The save works through a folder named as the file without its extension (again.t4z gives
        ' again). Its absence after replacing an existing file shows that folder was removed.
        Assert.False(Directory.Exists(Path.Combine(folder, "again")))
        OpenBinary(file)
        Assert.Equal(loaded, Snapshot())
    End Sub

    <Fact>
    Public Sub CancelledOrFailedOpenLeavesNoLoadingTitle()
        LoadCsv()
        Dim main = OpenMainWindow()
        Dim title = main.pChart.Titles(0).Text
        ' While the click below shows its modal open dialog, the modal loop keeps pumping
        ' messages, so this 100 ms timer still fires. It finds a visible form with a CancelButton,
        ' stops itself so it acts only once, and presses Cancel.
        Dim t As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.CancelButton IsNot Nothing)
                               If dialog IsNot Nothing Then t.Stop() : CType(dialog.CancelButton, Button).PerformClick()
                           End Sub
        main.T4BinaryFileToolStripMenuItem.PerformClick()
        Assert.Equal(title, main.pChart.Titles(0).Text)
        ' A file that is not a T4 binary file.
        OpenBinary(SampleFiles()(0))
        Assert.Equal("Nothing Loaded", main.pChart.Titles(0).Text)
        Assert.False(main.parallelProcessingProgressBar.Visible)
        ' A zip that holds no T4 tables.
        IO.Compression.ZipFile.CreateFromDirectory(Path.Combine(DataFolder, "shadow"), Path.Combine(folder, "other.t4z"))
        OpenBinary(Path.Combine(folder, "other.t4z"))
        Assert.Equal("Nothing Loaded", main.pChart.Titles(0).Text)
    End Sub

    <Fact>
    Public Sub FileSavedWithCustomShadowRulesOpensAfterAStartThatLoadedThem()
        OpenMainWindow()
        ' The rule file's SetMap line is read back at the end as key DSA1 with list
        ' "DKA100,DKA200": the part before '|' is the key and the part after is the list.
        Dim rules = Directory.CreateDirectory(Path.Combine(rootFolder, "T4_ShadowSetRules")).FullName
        File.WriteAllText(Path.Combine(rules, "Custom1.t4s"), "Name:Custom1" & vbLf & "---SetMap = DSA1|DKA100,DKA200" & vbLf)
        Dim before = shadowRules
        ' These settings are shared. The Finally block below puts them back and saves the ini, so
        ' later tests start from the earlier configuration.
        shadowRules = "Custom"
        shadowRuleSetsForThisConfiguration.Clear()
        shadowRuleSetsForThisConfiguration.Add("Custom1")
        Try
            ' A start with these settings loads the rule set.
            saveINIFile()
            checkINIFile()
            Assert.True(customShadowSetsList.ContainsKey("Custom1"))
            LoadCsv()
            Dim loaded = Snapshot()
            Dim saved = Path.Combine(folder, "custom.t4z")
            SaveBinary(saved)
            OpenBinary(saved)
            ' The label is "Binary file: " plus the file name without its extension, so custom.t4z
            ' shows as "custom".
            Assert.Equal("Binary file: custom", OpenMainWindow().dataSourceLabel.Text)
            Assert.Equal(loaded, Snapshot())
            Assert.Equal("DKA100,DKA200", CType(customShadowSetsList("Custom1"), shadowListDescriptor).shadowSetList("DSA1"))
        Finally
            shadowRules = before
            shadowRuleSetsForThisConfiguration.Clear()
            saveINIFile()
        End Try
    End Sub

    ' Not a table: it notes when a formatter has built it.
    <Serializable>
    Public Class NotATable
        ''' <summary>
        ''' Shared so the test can read it after the open, which never hands back the instance it
        ''' builds.
        ''' </summary>
        Public Shared Built As Boolean
        ''' <summary>
        ''' OnDeserialized runs only when a formatter rebuilds an object, so Built is set only if
        ''' deserialisation actually produced a NotATable.
        ''' </summary>
        <Runtime.Serialization.OnDeserialized>
        Private Sub Done(context As Runtime.Serialization.StreamingContext)
            Built = True
        End Sub
    End Class

    <Fact>
    Public Sub FileCarryingAnotherTypeIsRefused()
        Dim file = Path.Combine(folder, "other.t4z")
        ' The entry has a .t4b name under a folder named after the archive, but its payload is a
        ' serialised NotATable rather than a table.
        Using archive = IO.Compression.ZipFile.Open(file, IO.Compression.ZipArchiveMode.Create), entry = archive.CreateEntry("other/other_19jul2015_NODEA_disk.t4b").Open()
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(entry, New NotATable)
        End Using
        ' Cleared first, because a shared field may still hold True from an earlier run.
        NotATable.Built = False
        OpenBinary(file)
        ' Built staying False means the open refused the payload before any NotATable was
        ' constructed.
        Assert.False(NotATable.Built)
        Assert.Equal("Nothing Loaded", OpenMainWindow().pChart.Titles(0).Text)
    End Sub

    ' Mono's zip writer compresses at every level, so the level is checked as saved and read back from t4viewer.ini.
    <Fact>
    Public Sub EachCompressionLevelIsKeptAndWritesAFileThatOpens()
        Dim main = OpenMainWindow()
        ' ToList copies the items, so the loop does not enumerate the live drop-down while clicks,
        ' reloads and saves run inside it.
        For Each level As ToolStripMenuItem In main.binaryFileCompressionToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).ToList()
            ' Save Binary is for data loaded from CSV files.
            LoadCsv()
            level.PerformClick()
            Dim file = Path.Combine(folder, level.Name & ".t4z")
            SaveBinary(file)
            OpenBinary(file)
            Assert.Equal("Binary file: " & level.Name, OpenMainWindow().dataSourceLabel.Text)
            Assert.True(t4Dataset.Tables.Count > 1)
            ' Round trip through the ini. The setting is saved, blanked in memory, then read back,
            ' and it must return as the item's Text. The file name and the label use the item's
            ' Name.
            saveINIFile()
            preferredCompressionLevel = ""
            checkINIFile()
            Assert.Equal(level.Text, preferredCompressionLevel)
        Next
    End Sub

    ' A name so long that the table files in the save folder cannot be created, though the folder can.
    <Fact>
    Public Sub SaveThatCannotWriteATableSaysSoAndLeavesNoFile()
        LoadCsv()
        ' 236 't' characters plus ".t4z" make a 240-character file name. The working folder
        ' without the extension (236 characters) can still be made, but table file names inside it
        ' run past the usual 255-character limit for one name.
        Dim file = Path.Combine(folder, New String("t"c, 236) & ".t4z")
        Dim told = Answering(Sub() SaveBinary(file), DialogResult.OK)
        Assert.False(IO.File.Exists(file))
        ' Answering returns 1 here, against 0 in SeriesLimitOfFourDrawsFourSeries where nothing
        ' goes wrong.
        Assert.Equal(1, told)
        Assert.False(Directory.Exists(Path.ChangeExtension(file, Nothing)))
    End Sub
End Class
