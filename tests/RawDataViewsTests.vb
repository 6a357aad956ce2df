' Show Raw Data and Configuration Data: the views of the loaded samples.
Public Class RawDataViewsTests
    Private Shared Sub LoadSamples()
        ' Fails the calling test unless the preprocessor ends with OK.
        Assert.Equal(DialogResult.OK, LoadCsv())
    End Sub

    ' Shows a form modeless, as the menus do, and lets its Load and Shown handlers run.
    Private Shared Sub ShowModeless(form As Form)
        form.Show()
        ' Pumps the message queue a fixed twenty times rather than waiting on a condition, giving
        ' queued Load and Shown work time to run.
        For i = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Skips the grid's new-row placeholder and turns Nothing cell values into "". Cells are joined
    ''' with "|", e.g. "…10:00:00|26.2|90.9", which is the shape the tests' patterns match.
    ''' </summary>
    Private Shared Function GridRows(grid As DataGridView) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value, "").ToString()))).ToList()
    End Function

    <Fact>
    Public Sub RawDataTablesShowAFieldsSamplesPerNode()
        LoadSamples()
        ' data_view is the shared My.Forms default instance. Closing a modeless form disposes it,
        ' so each test reads the grid before Close.
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        dv.classesListBox.SelectedItem = "MON.SYST"
        dv.fieldsListBox.SelectedItem = "Cpu Busy"
        Dim headers = dv.dataListerDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()
        Dim rows = GridRows(dv.dataListerDGV)
        dv.Close()
        ' After the time column comes one column per node for the chosen field.
        Assert.Equal({"Sample Time", "[NODEA][MON.SYST]Cpu Busy", "[NODEB][MON.SYST]Cpu Busy"}, headers)
        ' Eleven rows, from 10:00:00 at row 0 to 10:10:00 at row 10.
        Assert.Equal(11, rows.Count)
        ' "\|" matches a literal pipe, and "$" pins the NODEB value to the end of the row.
        Assert.Matches("10:00:00\|26.2\|90.9$", rows(0))
        Assert.Matches("10:10:00\|47.6\|", rows(10))
    End Sub

    <Fact>
    Public Sub RawDataTablesShowOnlyTheTimeColumnWhenNoFieldOrDeviceIsSelected()
        LoadSamples()
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        ' Up to two OKs are queued. The assertion below that none were used shows that clearing
        ' the selections raised no message box.
        Dim boxes = Answering(Sub()
                                  dv.classesListBox.SelectedItem = "MON.DSK"
                                  dv.fieldElementListBox.ClearSelected()
                                  Assert.Equal(1, dv.dataListerDGV.ColumnCount)
                                  dv.fieldsListBox.ClearSelected()
                                  ' Clearing the field selection also empties the device list.
                                  Assert.Empty(dv.fieldElementListBox.Items)
                                  Assert.Equal(1, dv.dataListerDGV.ColumnCount)
                                  dv.classesListBox.SelectedItem = "MON.SYST"
                                  dv.fieldsListBox.ClearSelected()
                              End Sub, DialogResult.OK, DialogResult.OK)
        Dim rows = GridRows(dv.dataListerDGV)
        Dim columns = dv.dataListerDGV.ColumnCount
        dv.Close()
        ' Zero answered boxes means neither queued OK was needed.
        Assert.Equal(0, boxes)
        Assert.Equal(1, columns)
        Assert.Empty(rows)
    End Sub

    <Fact>
    Public Sub RawDataTablesShowEachDevicesSamplesUnderItsOwnHeader()
        LoadSamples()
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        dv.classesListBox.SelectedItem = "MON.DSK"
        Dim headers = dv.dataListerDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()
        Dim rows = GridRows(dv.dataListerDGV)
        dv.Close()
        ' Devices are grouped: both nodes for DKA100 come before both nodes for DKA200.
        Assert.Equal({"Sample Time", "[NODEA][MON.DSK]OpRt DKA100", "[NODEB][MON.DSK]OpRt DKA100",
                      "[NODEA][MON.DSK]OpRt DKA200", "[NODEB][MON.DSK]OpRt DKA200"}, headers)
        Assert.Matches("10:00:00\|259.65\|12.27\|164.29\|147.2$", rows(0))
    End Sub

    <Fact>
    Public Sub RawDataTablesListSamplesPastMidnightOnePerRow()
        ' MidnightCsv writes 25 samples, 22:00 to 02:00, each value equal to its index. Index 12
        ' is 22:00 + 120 min = 00:00:00.
        LoadCsv({MidnightCsv()})
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        dv.classesListBox.SelectedItem = "MON.SYST"
        Dim rows = GridRows(dv.dataListerDGV)
        dv.Close()
        ' One row per sample even across the date change, kept in time order: 23:50 is row 11 and
        ' 00:00 is row 12.
        Assert.Equal(25, rows.Count)
        Assert.Matches("23:50:00\|11$", rows(11))
        Assert.Matches("00:00:00\|12$", rows(12))
        Assert.Matches("02:00:00\|24$", rows(24))
    End Sub

    <Fact>
    Public Sub RawDataTablesKeepTheShadowSetMemberThatIsClicked()
        ShadowTests.LoadShadowSample(shadowReadPolicies.ReadOne)
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        dv.classesListBox.SelectedItem = "SHADOW SETS"
        dv.shadowSetFieldsListBox.SelectedItems.Clear()
        dv.shadowSetFieldsListBox.SelectedItem = "Read I/O rate"
        dv.shadowMemberListBox.SelectedItems.Clear()
        ' Members are cleared first, so only DGA101 is selected and it must stay selected after
        ' the grid refills.
        dv.shadowMemberListBox.SelectedItem = "DGA101"
        Dim members = dv.shadowMemberListBox.SelectedItems.Cast(Of String).ToArray()
        Dim headers = dv.dataListerDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()
        dv.Close()
        Assert.Equal({"DGA101"}, members)
        ' Every header after "Sample Time" must name the clicked member.
        Assert.All(headers.Skip(1), Sub(h) Assert.Contains("DGA101", h))
    End Sub

    <Fact>
    Public Sub SampleSummaryShowsEachNodesPeriodAndSampleCount()
        LoadSamples()
        Dim dv = T4_Viewer.My.MyProject.Forms.data_view
        ShowModeless(dv)
        dv.showControlButton.PerformClick()
        Dim rows = GridRows(dv.controlDataDGV)
        dv.Close()
        ' Three summary rows. Row 2 is NODEB, from 10:00:00 to 10:10:00, with the 11 samples the
        ' raw table listed.
        Assert.Equal(3, rows.Count)
        Assert.Matches("^NODEB\|.*10:00:00\|.*10:10:00\|1\|11$", rows(2))
    End Sub

    <Fact>
    Public Sub ListOfFilesShowsTheLoadedFiles()
        LoadSamples()
        Dim sf = T4_Viewer.My.MyProject.Forms.showFiles
        ShowModeless(sf)
        ' Only file names are compared, in list order; SampleFiles sorts by full path.
        Dim files = sf.listOfFilesOpenedListBox.Items.Cast(Of String).Select(Function(f) Path.GetFileName(f)).ToArray()
        sf.Close()
        Assert.Equal(SampleFiles().Select(Function(f) Path.GetFileName(f)).ToArray(), files)
    End Sub

    <Fact>
    Public Sub ConfigurationDataShowsEachNodesSystemCpusAndMemory()
        LoadSamples()
        Dim sc = T4_Viewer.My.MyProject.Forms.showConfig
        ShowModeless(sc)
        Dim rows = GridRows(sc.systemsListDGV)
        sc.Close()
        ' Rows are sorted before comparing, so the order the grid shows nodes in is not checked.
        Assert.Equal({"NODEA|NODEA HP rx2660  4 x 1.60GHz) |4 Cpus|16384 Memory",
                      "NODEB|NODEB HP rx3600  8 x 1.60GHz) |8 Cpus|32768 Memory"}, rows.OrderBy(Function(r) r).ToArray())
    End Sub
End Class
