' File > Open > CSV File: the preprocessor's load of the sample files, as the main window runs it.
Public Class LoadTests
    ''' <summary>
    ''' Each call makes its own random temp folder, so two files with the same name never collide;
    ''' the name matters because it carries the node, the day and the start and end times.
    ''' </summary>
    Private Shared Function WriteCsv(name As String, ParamArray lines As String()) As String
        Dim csv = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName, name)
        File.WriteAllLines(csv, lines)
        Return csv
    End Function

    ' Writes a file of node NODEC's Cpu Busy, one sample a minute from first, named by its day, start and end.
    Private Shared Function MinuteCsv(dayStartEnd As String, first As String, count As Integer) As String
        ' For example, MinuteCsv("19jul2015_1000_1010", "2015-07-19 10:00", 11) writes
        ' T4_NODEC_19jul2015_1000_1010_comp.csv with rows from 19-JUL-2015 10:00:00,0 to
        ' 19-JUL-2015 10:10:00,10.
        Return WriteCsv("T4_NODEC_" & dayStartEnd & "_comp.csv", {"Sampling interval: 60 seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy"}.Concat(
            Enumerable.Range(0, count).Select(Function(i) CDate(first).AddMinutes(i).ToString("dd-MMM-yyyy HH:mm:ss").ToUpper() & "," & i)).ToArray())
    End Function

    <Fact>
    Public Sub SampleFilesGiveTheirNodesClassesFieldsAndItems()
        Assert.Equal(DialogResult.OK, LoadCsv())
        Dim main = OpenMainWindow()
        Assert.Equal({"NODEA", "NODEB"}, main.nodesListBox.Items.Cast(Of String).ToArray())
        ' Classes show by their display names where the settings give one.
        Dim classes = main.classesListBox.Items.Cast(Of String).ToList()
        Assert.Equal(3, classes.Count)
        ' Series names begin with "[NODE]", so keeping what comes before "]" gives one entry for
        ' each node charted; for example "[NODEA]…" gives "[NODEA".
        Dim nodesCharted = main.pChart.Series.Cast(Of Object).Select(Function(s) CStr(s.Name).Split("]")(0)).Distinct()
        Assert.Equal({"[NODEA", "[NODEB"}, nodesCharted.ToArray())
        ' Eleven points is one a minute from 10:00 to 10:10 inclusive, the span that the header
        ' test shows for this load.
        Assert.Equal(11, main.pChart.Series(0).Points.Count)
        ' Either name is accepted, because the display name appears only when the settings define
        ' one.
        main.classesListBox.SelectedItem = classes.Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        Assert.Equal({"OpRt", "Queue"}, main.fieldsListBox.Items.Cast(Of String).ToArray())
        Assert.Equal({"DKA100", "DKA200"}, main.availableFieldItemsListBox.Items.Cast(Of String).ToArray())
    End Sub

    <Fact>
    Public Sub SamplesAcrossMidnightGiveTwoDays()
        Assert.Equal(DialogResult.OK, LoadCsv({MidnightCsv()}))
        Assert.Equal(2, numberOfSampleDays)
        ' The Control_Data row holds the day count under "Days" and each day's date under "Day-n",
        ' so Day-2 is the day after midnight.
        Dim controlRow = t4Dataset.Tables("Control_Data").Rows(0)
        Assert.Equal(2, CInt(controlRow("Days")))
        Assert.Equal(CDate("2015-07-20"), CDate(controlRow("Day-2")))
        Dim main = OpenMainWindow()
        Assert.True(main.singleDayRB.Enabled)
        Assert.True(main.daysControlPanel.Visible)
        ' With all days shown, the chart holds the samples of both days.
        Assert.Equal(25, main.pChart.Series(0).Points.Count)
        ' Single Day opens on the first day, whose hours the second day does not share.
        main.singleDayRB.Checked = True
        Assert.True(main.pChart.Series(0).Points.Count > 0)
    End Sub

    <Fact>
    Public Sub NewDayTableKeepsItsTimesAsDatesAndItsDataAsNumbers()
        ' The 00:00 sample is left blank, so the first row of the new day's table tests the
        ' blank-reads-as-0 rule; the table is named by the day, the node and the file kind.
        Dim csv = WriteCsv("T4_NODEC_19jul2015_2358_0005_comp.csv", "Sampling interval: 60 seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy", "19-JUL-2015 23:58:00,1",
                           "19-JUL-2015 23:59:00,2", "20-JUL-2015 00:00:00,", "20-JUL-2015 00:01:00,4", "20-JUL-2015 00:02:00,5", "20-JUL-2015 00:03:00,6", "20-JUL-2015 00:04:00,7")
        Assert.Equal(DialogResult.OK, LoadCsv({csv}))
        Dim newDay = t4Dataset.Tables("20jul2015_NODEC_comp")
        Assert.Equal(GetType(Date), newDay.Columns(0).DataType)
        Assert.Equal(GetType(Double), newDay.Columns(2).DataType)
        ' A blank sample reads as 0, as it does before midnight.
        Assert.Equal(0.0, newDay.Rows(0)(2))
    End Sub

    <Fact>
    Public Sub FileWithOnlyAMidnightSampleLoads()
        ' This file starts and ends at 00:00 and is loaded together with the sample files.
        Dim midnightOnly = WriteCsv("T4_NODEA_20jul2015_0000_0000_comp.csv", "Sampling interval: 60 seconds", "[MON.SYST]Sample Time,[MON.SYST]Cpu Busy", "20-JUL-2015 00:00:00,5")
        Assert.Equal(DialogResult.OK, LoadCsv(SampleFiles().Concat({midnightOnly})))
    End Sub

    <Fact>
    Public Sub DayWindowCoversAllItsFiles()
        ' The second file ends the day at 10:30, so the table lacks the samples from 10:11 to 10:19.
        LoadCsv({MinuteCsv("19jul2015_1000_1010", "2015-07-19 10:00", 11), MinuteCsv("19jul2015_1020_1030", "2015-07-19 10:20", 11)})
        ' The DataGridView indexer takes the column first, so this reads column 10 of row 0.
        Assert.Equal("Missing", T4_Viewer.My.MyProject.Forms.T4_Preprocessor.fieldListDGV(10, 0).Value)
    End Sub

    <Fact>
    Public Sub TableEndingBeforeTheDayEndIsFilledUpToIt()
        ' Only 10:00 to 10:05 is written while the name ends at 1010; the table must still reach
        ' 10:10, and the distinct count shows that filling adds no duplicate times.
        LoadCsv({MinuteCsv("19jul2015_1000_1010", "2015-07-19 10:00", 6)})
        Dim times = t4Dataset.Tables("19jul2015_NODEC_comp").Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0))).ToList()
        Assert.Equal(CDate("2015-07-19 10:10"), times.Last())
        Assert.Equal(times.Count, times.Distinct().Count())
    End Sub

    <Fact>
    Public Sub PreprocessorHeaderShowsThisLoadOnly()
        ' A two-day load comes first, so the header must be rewritten rather than keep the earlier
        ' start, end or day count.
        LoadCsv({MidnightCsv()})
        LoadCsv()
        Dim preprocessor = T4_Viewer.My.MyProject.Forms.T4_Preprocessor
        Assert.Equal("19/07/2015 10:00:00", preprocessor.startTimeLab.Text)
        Assert.Equal("19/07/2015 10:10:00", preprocessor.endTimeLab.Text)
        Assert.Equal("1", preprocessor.numDaysLab.Text)
    End Sub

    <Fact>
    Public Sub CsvLoadAfterTheShadowSetsClassChartsTheNewData()
        shadowRules = "MatchLast2"
        LoadCsv(Directory.GetFiles(Path.Combine(DataFolder, "shadow"), "*.csv"))
        Dim main = OpenMainWindow()
        main.classesListBox.SelectedItems.Clear()
        main.classesListBox.SelectedItem = "Shadow Sets"
        main.shadowSetListBox.SelectedItems.Clear()
        main.shadowSetListBox.SelectedItem = "DSA1"
        ' This load runs while Shadow Sets and DSA1 are still selected in the main window.
        Assert.Equal(DialogResult.OK, LoadCsv())
        Assert.NotEqual("Loading error", main.pChart.Titles(0).Text)
        Assert.Equal(11, main.pChart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub HeaderFieldWithoutBracketIsReportedAndEndsTheLoad()
        ' The second header field has no [class] prefix.
        Dim broken = WriteCsv("T4_NODEC_19jul2015_1000_1010_comp.csv", "Sampling interval: 60 seconds", "[MON.SYST]Sample Time,Cpu Busy", "19-JUL-2015 10:00:00,5")
        Assert.Equal(DialogResult.Abort, LoadCsv(SampleFiles().Concat({broken})))
        ' Every file in Logs is read, because the log file's name is not fixed here.
        Dim log = String.Join("", Directory.GetFiles(Path.Combine(rootFolder, "Logs")).Select(Function(f) File.ReadAllText(f)))
        Assert.Contains("File processing failed on file " & broken, log)
        ' The next load starts afresh.
        Assert.Equal(DialogResult.OK, LoadCsv())
    End Sub

    <Fact>
    Public Sub CancelInLoadOptionsLeavesTheLoadedData()
        LoadCsv()
        Dim tables = t4Dataset.Tables.Count
        Dim series = OpenMainWindow().pChart.Series.Count
        ' This sets up the answer to the load-options dialog that the menu click opens, so that
        ' the dialog ends in Cancel as the test name says.
        AnswerLoadOptions(Nothing)
        OpenMainWindow().CSVFileToolStripMenuItem.PerformClick()
        ' DoEvents lets the work queued by the menu click finish before the counts are compared.
        Application.DoEvents()
        Assert.Equal(tables, t4Dataset.Tables.Count)
        Assert.Equal(series, OpenMainWindow().pChart.Series.Count)
        ' The keys are sorted because the dictionary's order is not fixed.
        Assert.Equal({"NODEA", "NODEB"}, nodeList.Keys.Cast(Of String).OrderBy(Function(n) n).ToArray())
    End Sub
End Class
