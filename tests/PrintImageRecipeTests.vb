Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Reflection

' Save Chart Image, Print and Recipes on the main window once the samples are charted.
Public Class PrintImageRecipeTests
    ''' <summary>
    ''' Each test gets its own temporary folder, named from a new GUID ("N" format: 32 hex digits,
    ''' no dashes). xUnit builds a new instance of the class for every test, so image files from
    ''' different tests never share a folder.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "print-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Loads the sample CSVs through LoadCsv and requires the preprocessor to end with OK. It then
    ''' selects one system class on the shared main window. Single accepts either listed name,
    ''' "System Overview" or "MON.SYST", and throws if neither or both are present. DoEvents lets
    ''' the selection handlers draw the chart before the window is returned.
    ''' </summary>
    Private Shared Function Charted() As T4_Viewer.T4_Chart
        Assert.Equal(DialogResult.OK, LoadCsv())
        Dim main = OpenMainWindow()
        ' OpenMainWindow returns the same default instance to every test, so a class left selected
        ' by an earlier test is cleared first.
        main.classesListBox.SelectedItems.Clear()
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "System Overview" OrElse c = "MON.SYST")
        Application.DoEvents()
        Return main
    End Function

    ' Recipes > Save Recipe, answering the name box with name.
    Private Shared Sub SaveRecipe(main As T4_Viewer.T4_Chart, name As String)
        ' The answer must be registered before the menu click, because WhenShown reacts only to
        ' the box's next Shown event.
        Dim box = T4_Viewer.My.MyProject.Forms.multiLineInputBox
        WhenShown(box, Sub()
                           box.Controls("inputBox0").Text = name
                           ' Runs the box's validation handlers on the typed name before OK is
                           ' pressed, as moving focus away would.
                           box.ValidateChildren()
                           box.multiInputOKButton.Focus()
                           box.multiInputOKButton.PerformClick()
                       End Sub)
        main.saveRecipeToolStripMenuItem.PerformClick()
    End Sub
    ' More than one colour inside the chart's area: the chart is drawn.
    Private Shared Function Colours(bm As Bitmap) As Integer
        ' Samples every third pixel in each direction and counts distinct ARGB values. An 1100x850
        ' bitmap gives 367 x 284 samples, so the count is a lower bound on the colours present.
        Dim seen As New HashSet(Of Integer)
        For x = 0 To bm.Width - 1 Step 3
            For y = 0 To bm.Height - 1 Step 3
                seen.Add(bm.GetPixel(x, y).ToArgb)
            Next
        Next
        Return seen.Count
    End Function

    <Fact>
    Public Sub EachImageFormatItemSavesItsFormatShowingTheChart()
        Dim main = Charted()
        ' Entries are looked up by each drop-down item's text, so an item whose text is not one of
        ' these five keys throws KeyNotFoundException.
        Dim expected As New Dictionary(Of String, ImageFormat) From {{"jpg", ImageFormat.Jpeg}, {"bmp", ImageFormat.Bmp}, {"gif", ImageFormat.Gif}, {"png", ImageFormat.Png}, {"tiff", ImageFormat.Tiff}}
        For Each item As ToolStripMenuItem In main.saveChartToolStripMenuItem.DropDownItems
            ' The item text becomes the file extension, e.g. "chart.tiff".
            Dim file = Path.Combine(folder, "chart." & item.Text)
            ' The file-dialog answer starts polling every 100 ms before the click, because the
            ' click does not return until the save dialog closes.
            AnswerFileDialog(file)
            item.PerformClick()
            Using bm As New Bitmap(file)
                ' RawFormat comes from decoding the written file, so this checks the bytes written
                ' rather than the extension.
                Assert.Equal(expected(item.Text).Guid, bm.RawFormat.Guid)
                Assert.True(Colours(bm) > 2, item.Text & " holds one colour")
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SaveChartImageUsesTheDefaultImageFormat()
        Dim main = Charted()
        ' The top-level item has no format of its own; it saves in whatever this shared setting
        ' names.
        preferredImageFormat = "png"
        Dim file = Path.Combine(folder, "default.png")
        AnswerFileDialog(file)
        main.saveChartToolStripMenuItem.PerformClick()
        Using bm As New Bitmap(file)
            Assert.Equal(ImageFormat.Png.Guid, bm.RawFormat.Guid)
        End Using
        ' Puts the shared setting back to "jpg" for the tests that follow.
        preferredImageFormat = "jpg"
    End Sub

    <Fact>
    Public Sub PrintPageHandlerDrawsAPageHoldingTheChart()
        Dim main = Charted()
        Using bm As New Bitmap(1100, 850), g = Graphics.FromImage(bm)
            g.Clear(Color.White)
            ' The page is an 1100x850 white bitmap. The margin rectangle starts 50 px in and is
            ' 1000x750, so it ends at 1050,800. Page settings are Nothing.
            Dim page As New PrintPageEventArgs(g, New Rectangle(50, 50, 1000, 750), New Rectangle(0, 0, 1100, 850), Nothing)
            ' printPageHandler is non-public, so reflection calls it with the chart window as
            ' sender and these page arguments, as a PrintPage event would.
            GetType(T4_Viewer.T4_Chart).GetMethod("printPageHandler", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main, page})
            ' Needs at least two colours besides the white background, showing the chart was drawn
            ' onto the page.
            Assert.True(Colours(bm) > 2)
        End Using
    End Sub

    <Fact>
    Public Sub SavedRecipeIsListedAtStartAndRecallRestoresTheSelection()
        Dim main = Charted()
        ' The recipe file is looked for below under checkRootFolder()'s T4_Recipes folder.
        checkINIFile() ' the root folder a start reads
        Dim savedClass = main.classesListBox.SelectedItem
        main.nodesListBox.ClearSelected()
        ' Exactly one node stays selected, so after the recall every series name must start with
        ' that node.
        main.nodesListBox.SetSelected(1, True) ' Nodes > Selected Nodes: NODEB
        main.systemMaxChkB.Checked = True
        SaveRecipe(main, "Sys")
        ' A second, new T4_Chart goes through a start of its own, separate from the shared default
        ' instance. Its Recall Recipe menu must already list the saved name. Using disposes it
        ' afterwards.
        Using started As New T4_Viewer.T4_Chart
            started.Show()
            Application.DoEvents()
            Assert.Contains("Sys", started.recallRecipeToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        End Using
        ' FileShare.None makes Open throw IOException while any other handle on the file is open.
        ' Dispose releases the test's own handle at once.
        File.Open(Path.Combine(checkRootFolder(), "T4_Recipes", "Sys.t4r"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose() ' not left locked by the listing
        ' All three saved choices (nodes, the max checkbox and the class) are changed, so the
        ' recall has something to restore.
        main.allNodesToolStripMenuItem.PerformClick()
        main.systemMaxChkB.Checked = False
        ' Flips between index 0 and 1, so the new class always differs from the saved one.
        main.classesListBox.SelectedIndex = If(main.classesListBox.SelectedIndex = 0, 1, 0)
        Application.DoEvents()
        ' The String indexer of DropDownItems finds an item by its Name, so the recipe item must
        ' be named "Sys".
        main.recallRecipeToolStripMenuItem.DropDownItems("Sys").PerformClick()
        Application.DoEvents()
        ' The file is deleted before the assertions, so a failing assertion does not leave the
        ' recipe behind for later starts.
        File.Delete(Path.Combine(checkRootFolder(), "T4_Recipes", "Sys.t4r"))
        Assert.Equal(savedClass, main.classesListBox.SelectedItem)
        ' Series names begin with the node in brackets. Splitting "[NODEB][MON.SYST]Cpu Busy" at
        ' "]" keeps "[NODEB", and Distinct must leave only that.
        Assert.Equal({"[NODEB"}, main.pChart.Series.Cast(Of Object).Select(Function(s) CStr(s.Name).Split("]")(0)).Distinct())
        Assert.True(main.systemMaxChkB.Checked)
        main.systemMaxChkB.Checked = False
    End Sub

    <Fact>
    Public Sub RecallingARecipeWhoseFileIsGoneLeavesTheClassListWorking()
        Dim main = Charted()
        checkINIFile()
        SaveRecipe(main, "Gone")
        File.Delete(Path.Combine(checkRootFolder(), "T4_Recipes", "Gone.t4r"))
        ' No Answering is active here, so any message box this recall raises is pressed by
        ' Samples' one-second timer.
        main.recallRecipeToolStripMenuItem.DropDownItems("Gone").PerformClick()
        main.classesListBox.SelectedItems.Clear()
        ' The disk class may be listed under either name; Single throws unless exactly one of them
        ' is present.
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        Application.DoEvents()
        ' "Queue" among the fields shows the class list still fills the fields list after the
        ' failed recall.
        Assert.Contains("Queue", main.fieldsListBox.Items.Cast(Of String))
    End Sub
End Class
