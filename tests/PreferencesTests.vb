Imports System.Drawing
Imports System.Reflection

' Preferences (preferencesForm) and the dialogs it opens: PDColourChooser, customClassControl,
' custom_Shadow_Sets_Config and multiLineInputBox; t4viewer.ini written by Save and read at start.
Public Class PreferencesTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own root folder.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "prefs-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Runs before every test: it creates the folders the forms read, points rootFolder at them and
    ''' empties the shared lists, so swatch, row and entry counts come only from what the test adds.
    ''' </summary>
    Public Sub New()
        For Each folder As String In {"T4_Recipes", "T4_ShadowSetRules", "T4_Custom_Classes"}
            Directory.CreateDirectory(Path.Combine(root, folder))
        Next
        rootFolder = root
        customChartColours.Clear()
        systemMaxFields.Clear()
        unitsList.Clear()
        categoriesList.Clear()
        ' Sets a known palette so that each test starts from the same value; the save test sets
        ' Custom itself.
        preferredColourPalette = "Bright"
    End Sub

    ' Shows a dialog modally; act runs once it is on screen and must close it. Message boxes
    ' raised meanwhile get the answers given, in order.
    Private Shared Sub ShowModal(dlg As Form, act As Action, ParamArray answers As DialogResult())
        ' BeginInvoke queues act to run after the Shown handlers return, so act runs inside the
        ' dialog's modal loop.
        Dim onShown As EventHandler = Sub() dlg.BeginInvoke(act)
        AddHandler dlg.Shown, onShown
        Try
            Answering(Sub() dlg.ShowDialog(), answers)
        Finally
            ' Forms taken from My.MyProject.Forms are reused across tests, so a handler left
            ' attached would run this act again on another test's showing.
            RemoveHandler dlg.Shown, onShown
        End Try
    End Sub

    ' Closing Preferences validates the base folder box when it holds the focus, which asks
    ' whether to use that folder: answered Cancel.
    Private Shared Sub ShowPreferences(prefs As preferencesForm, act As Action, ParamArray answers As DialogResult())
        ' Cancel goes last, so the answers given are used first and the folder question raised on
        ' closing gets Cancel.
        ShowModal(prefs, act, answers.Concat({DialogResult.Cancel}).ToArray)
    End Sub

    Private Shared Sub Invoke(target As Object, name As String, ParamArray args As Object())
        ' Reaches non-public instance methods such as OnClick or a form's event handlers by name;
        ' this works for methods without overloads, since GetMethod would throw on an ambiguous
        ' match.
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ' As a click does: the focus moves to Cancel first, then Cancel is pressed.
    Private Shared Sub Cancel(box As multiLineInputBox)
        box.multiInputCancelButton.Focus()
        box.multiInputCancelButton.PerformClick()
    End Sub

    Private Shared Function Swatches(prefs As preferencesForm) As List(Of Panel)
        ' Only the Panel children count as swatches; any other control in the panel is ignored.
        Return prefs.customColoursPanel.Controls.OfType(Of Panel)().ToList()
    End Function

    ' The same class on two System Max lines, as a hand edit gives: the first is kept and reading goes on.
    <Fact>
    Public Sub IniWithOneSystemMaxClassTwiceKeepsTheSettingsAfterIt()
        ' This is the program's real ini file, so its contents are kept and put back in Finally,
        ' or the file is deleted if it did not exist before.
        Dim ini = inifileHandler.checkForIniFile().FullName
        Dim before = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        Try
            ' The unit entry comes after the repeated class, so reading it back proves that
            ' reading went on past the duplicate.
            File.WriteAllLines(ini, {"rootFolder = " & root, "---System Max Entry = MON.X|a^CPU", "---System Max Entry = MON.X|b^MEM", "---Unit Entry = *Foo*|bars"})
            Assert.Equal(0, Answering(Sub() checkINIFile(), DialogResult.OK))
            Assert.Equal("*Foo*|bars", unitsList(0))
            ' The first line wins: a^CPU, not b^MEM.
            Assert.Equal("a^CPU", systemMaxFields("MON.X"))
        Finally
            If before Is Nothing Then File.Delete(ini) Else File.WriteAllText(ini, before)
        End Try
    End Sub

    <Fact>
    Public Sub SaveWritesTheIniAndTheNextStartReadsTheSameSettings()
        ' Three different colours let the test check that the order survives writing and reading
        ' back.
        customChartColours.AddRange({Color.FromArgb(255, 1, 2, 3), Color.FromArgb(255, 4, 5, 6), Color.FromArgb(255, 7, 8, 9)})
        preferredColourPalette = "Custom"
        systemMaxFields.Add("MON.X", "a^CPU,b^MEM")
        unitsList.Add("*Foo*|bars")
        categoriesList.Add("MON.X|Exes|Ex")
        ' A single recipe file gives the recipe grid one row.
        File.WriteAllText(Path.Combine(root, "T4_Recipes", "r1.t4r"), "Name:Recipe one" & vbLf)
        Using prefs As New preferencesForm
            prefs.Show()
            Application.DoEvents()
            Assert.Equal(3, Swatches(prefs).Count)
            Assert.Equal(1, prefs.recipeDGV.Rows.Count)
            prefs.infoBoxHeadingFontSizeTB.Value = 15
            prefs.chartTitleFontSizeTB.Value = 17
            prefs.defaultBackgroundColourP.BackColor = Color.FromArgb(255, 10, 20, 30)
            prefs.loadOption_fillGaps_CB.Checked = True
            prefs.initialClassTB.Text = "MON.X"
            ' Indices 20, 5 and 9 come back as limits 20, 5 and 9, so in these lists the index
            ' equals the limit.
            prefs.numFieldsCB.SelectedIndex = 20
            prefs.numPreselectedCB.SelectedIndex = 5
            prefs.maxSeriesCB.SelectedIndex = 9
            prefs.saveButton.PerformClick()
        End Using
        ' Every global that the ini holds is cleared, so the values checked below can only come
        ' from reading the file back.
        fillGapsOnLoad = False : infoBoxHeadingFontSize = 0 : chartTitleFontSize = 0
        initialClass = "" : maximumSeriesToPlot = 0 : maximumSelectedFields = 0 : rootFolder = ""
        defaultBackgroundColour = Color.White : preferredColourPalette = ""

        Assert.True(checkINIFile())

        Assert.Equal({15, 17, 20, 5, 9}, {infoBoxHeadingFontSize, chartTitleFontSize, maximumSelectedFields, maximumPreselectedFields, maximumSeriesToPlot})
        ' The colours are compared by ToArgb because Color equality also compares whether a colour
        ' is named.
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb, defaultBackgroundColour.ToArgb)
        Assert.True(fillGapsOnLoad)
        ' rootFolder comes back as root, so reading the file also restores the base folder.
        Assert.Equal({"MON.X", "Custom", root}, {initialClass, preferredColourPalette, rootFolder})
        Assert.Equal({Color.FromArgb(255, 1, 2, 3).ToArgb, Color.FromArgb(255, 4, 5, 6).ToArgb, Color.FromArgb(255, 7, 8, 9).ToArgb}, customChartColours.Select(Function(c) c.ToArgb).ToArray)
        Assert.Equal("a^CPU,b^MEM", systemMaxFields("MON.X"))
        Assert.Equal("*Foo*|bars", unitsList(0))
        Assert.Contains("MON.X|Exes|Ex", categoriesList)
    End Sub
    <Fact>
    Public Sub OpeningPreferencesAgainShowsEachNameAndSwatchOnceAndOneClickOpensOneChooser()
        customChartColours.AddRange({Color.Red, Color.Green})
        ' The default instances are reused, so opening the form twice tests that a reload on the
        ' same form does not add names or swatches again.
        Dim prefs = T4_Viewer.My.MyProject.Forms.preferencesForm
        Dim chooser = T4_Viewer.My.MyProject.Forms.PDColourChooser
        For opening = 1 To 2
            ShowPreferences(prefs, Sub() prefs.Close())
        Next
        Dim chooserOpenings As Integer = 0
        Dim countAndCancel As EventHandler = Sub()
                                                 chooserOpenings += 1
                                                 ' Cancel is queued, so the opening is counted first
                                                 ' and then the chooser closes, letting OnClick
                                                 ' return.
                                                 chooser.BeginInvoke(Sub() chooser.cancelColourButton.PerformClick())
                                             End Sub
        AddHandler chooser.Shown, countAndCancel
        ShowPreferences(prefs, Sub()
                                   ' Calling OnClick through reflection raises Click the way a
                                   ' mouse click does.
                                   Invoke(prefs.menuBackgroundColourP, "OnClick", EventArgs.Empty)
                                   prefs.Close()
                               End Sub)
        RemoveHandler chooser.Shown, countAndCancel

        ' After three openings the palette names must each appear only once.
        Assert.Equal(12, prefs.chartColoursCB.Items.Count)
        Assert.Equal(2, Swatches(prefs).Count)
        Assert.Equal(1, chooserOpenings)
    End Sub

    <Fact>
    Public Sub SystemMaxEntryWithTwoFieldsComesBackFromPreferencesAsItWent()
        ' A comma separates the fields and a caret splits each field into the two grid columns,
        ' which gives rows a/CPU and b/MEM.
        systemMaxFields.Add("MON.X", "a^CPU,b^MEM")
        Dim offered As New List(Of String)
        Dim box = T4_Viewer.My.MyProject.Forms.multiLineInputBox
        Using prefs As New preferencesForm
            prefs.Show()
            Assert.Equal({"a", "CPU", "b", "MEM"}, prefs.iMaxFieldsDGV.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) {r.Cells(1).Value.ToString, r.Cells(2).Value.ToString}).ToArray)
            ' Editing the MEM row offers MEM.
            prefs.iMaxContextMenuStrip.Tag = 1
            Dim onShown As EventHandler = Sub()
                                              ' defaultValue holds what the box offers; the
                                              ' expected values are the class, then the row's two
                                              ' parts.
                                              offered.AddRange(box.defaultValue)
                                              box.BeginInvoke(Sub() Cancel(box))
                                          End Sub
            AddHandler box.Shown, onShown
            prefs.editIMaxToolStripMenuItem.PerformClick()
            RemoveHandler box.Shown, onShown
            ' The message box raised by Exit is answered Cancel.
            Answering(Sub() prefs.exitButton.PerformClick(), DialogResult.Cancel)
        End Using
        Assert.Equal({"MON.X", "b", "MEM"}, offered.ToArray)
        ' A cancelled edit must leave the saved entry unchanged.
        Assert.Equal("a^CPU,b^MEM", systemMaxFields("MON.X"))
    End Sub
    <Fact>
    Public Sub ShadowDefinitionDeleteRemovesTheShadowFileAndLeavesTheRecipes()
        Dim recipe = Path.Combine(root, "T4_Recipes", "r1.t4r")
        Dim shadow = Path.Combine(root, "T4_ShadowSetRules", "Prod.t4s")
        File.WriteAllText(recipe, "Name:Recipe one" & vbLf)
        ' A SetMap line gives the set name, then "|", then its devices separated by commas, with
        ' empty slots kept.
        File.WriteAllText(shadow, "Name:Prod" & vbLf & "---SetMap = DSA1|DKA1,DKB2,,,," & vbLf)
        Using prefs As New preferencesForm
            prefs.Show()
            prefs.shadowDefsContextMenuStrip.Tag = 0
            Assert.Equal(1, Answering(Sub() prefs.shadDefDeleteToolStripMenuItem.PerformClick(), DialogResult.Yes))
            Assert.Equal(0, prefs.shadowDefsDGV.Rows.Count)
            ' The recipe grid still has its row, because deleting touches only the shadow rules.
            Assert.Equal(1, prefs.recipeDGV.Rows.Count)
        End Using
        Assert.False(File.Exists(shadow))
        Assert.True(File.Exists(recipe))
    End Sub

    ' Answered Cancel, the typed folder is not taken and the box shows the root folder again.
    <Fact>
    Public Sub TypedBaseFolderIsTakenWithTheFoldersTheProgramReads()
        Dim typed = Path.Combine(root, "typed")
        Directory.CreateDirectory(typed)
        Using prefs As New preferencesForm
            prefs.Show()
            prefs.rootFolderTB.Text = typed
            ' The Validating handler is called directly, because the text box never loses focus in
            ' the test.
            Answering(Sub() Invoke(prefs, "rootFolderTB_Validating", prefs.rootFolderTB, New System.ComponentModel.CancelEventArgs), DialogResult.Cancel)
            Assert.Equal(root, prefs.rootFolderTB.Text)
            Assert.Equal(root, rootFolder)
            prefs.rootFolderTB.Text = typed
            ' With OK, the typed folder is taken and the folders the program reads are created
            ' under it.
            Answering(Sub() Invoke(prefs, "rootFolderTB_Validating", prefs.rootFolderTB, New System.ComponentModel.CancelEventArgs), DialogResult.OK)
        End Using
        Assert.Equal(typed, rootFolder)
        Assert.True(Directory.Exists(Path.Combine(typed, "T4_ShadowSetRules")))
        Assert.True(Directory.Exists(Path.Combine(typed, "T4_Recipes")))
    End Sub

    <Fact>
    Public Sub ColourPanelOpensTheChooserOnUserColoursAndChangeColourTakesTheFirstCell()
        customChartColours.Add(Color.FromArgb(255, 200, 100, 50))
        Dim chooser = T4_Viewer.My.MyProject.Forms.PDColourChooser
        Dim listed As New List(Of String)
        Dim picked As Color
        Using prefs As New preferencesForm
            prefs.Show()
            Dim pickFirst As EventHandler = Sub()
                                                ' The names are captured on the first showing only;
                                                ' AliceBlue being present and ActiveBorder, a system
                                                ' colour, being absent shows that the list holds the
                                                ' named colours only.
                                                If listed.Count = 0 Then listed.AddRange(chooser.colourDGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                                chooser.BeginInvoke(Sub()
                                                                        chooser.extendedColoursRB.Checked = True
                                                                        chooser.extendedColourDGV.CurrentCell = chooser.extendedColourDGV.Rows(0).Cells(0)
                                                                        ' The colour is read before OK, so the swatch can be
                                                                        ' compared with it afterwards.
                                                                        picked = chooser.extendedColourDGV.Rows(0).Cells(0).Style.BackColor
                                                                        chooser.okButton.PerformClick()
                                                                    End Sub)
                                            End Sub
            AddHandler chooser.Shown, pickFirst
            ' This click only opens the chooser so the names can be listed; the swatch check comes
            ' from Change colour.
            Invoke(prefs.defaultForegroundColourP, "OnClick", EventArgs.Empty)
            ' Tag holds the Name of the swatch that Change colour acts on.
            prefs.customChartColoursContextMenuStrip.Tag = Swatches(prefs)(0).Name
            prefs.changeColourToolStripMenuItem.PerformClick()
            RemoveHandler chooser.Shown, pickFirst
            Assert.Equal(picked.ToArgb, Swatches(prefs)(0).BackColor.ToArgb)
        End Using
        Assert.Contains("AliceBlue", listed)
        Assert.DoesNotContain("ActiveBorder", listed)
    End Sub

    <Fact>
    Public Sub InputBoxForgetsTheLastCallersRulesWhenItCloses()
        Dim box = T4_Viewer.My.MyProject.Forms.multiLineInputBox
        ' Every rule is set away from its default, so that after Cancel the lists must be empty,
        ' uniqueness Independent and required values All.
        box.invalidCharacters.Add("*")
        box.inputValueMaximumCharacterCount.Add(3)
        box.uniqueTest = multiLineInputBox.uniqueness.Combined
        box.requiredValues = multiLineInputBox.requiredInputOptions.AnySingle
        box.promptString.Add("Recipe name")
        ShowModal(box, Sub() Cancel(box))
        Assert.Empty(box.invalidCharacters)
        Assert.Empty(box.inputValueMaximumCharacterCount)
        Assert.Equal(CInt(multiLineInputBox.uniqueness.Independent), box.uniqueTest)
        Assert.Equal(CInt(multiLineInputBox.requiredInputOptions.All), box.requiredValues)
    End Sub
    ''' <summary>
    ''' The file is rewritten with one "---Custom Class = " line for each rule.
    ''' </summary>
    Private Function CustomClassFile(ParamArray rules As String()) As String
        Dim file = Path.Combine(root, "T4_Custom_Classes", "mine.t4cc")
        IO.File.WriteAllLines(file, rules.Select(Function(r) "---Custom Class = " & r))
        Return file
    End Function

    ' Opens Manage custom classes, selects the named rule, runs edit, then OK: save, in the original files.
    Private Shared Sub ManageCustomClasses(className As String, edit As Action(Of customClassControl))
        Dim manager = T4_Viewer.My.MyProject.Forms.customClassControl
        ShowModal(manager, Sub()
                               ' Column 1 holds the class name, and First throws if no row matches
                               ' it.
                               manager.customControlsDGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = className).Selected = True
                               edit(manager)
                               manager.okButton.PerformClick()
                           End Sub, DialogResult.Yes, DialogResult.Yes)
    End Sub

    <Fact>
    Public Sub CustomClassEditedInTheManagerIsReadBackAndSortsACsvLoad()
        ' MYDSK starts with NULL and "field^", so the manager shows <FIELD> in the first item box;
        ' after <ITEM> and Disks it must read back as dc2.1, dc2.2, Disks, while the untouched
        ' MYCLS gives dc1, dc2.1, Things.
        Dim file = CustomClassFile("MYCLS|field|item^|Things", "MYDSK|NULL|field^|")
        ManageCustomClasses("MYDSK", Sub(manager)
                                         Assert.Equal("<FIELD>", manager.item1ComboBox.Text)
                                         manager.item2ComboBox.SelectedItem = "<ITEM>"
                                         manager.itemTypeTB.Text = "Disks"
                                         manager.updateButton.PerformClick()
                                     End Sub)

        Dim classes = getCustomClassDefinitions(file)
        Dim cls = CType(classes("MYCLS"), t4ClassDescriptor)
        Dim dsk = CType(classes("MYDSK"), t4ClassDescriptor)
        Assert.Equal({"dc1", "dc2.1", "Things"}, {cls.t4FieldSource, cls.t4ItemSource, cls.itemTitle})
        Assert.Equal({"dc2.1", "dc2.2", "Disks"}, {dsk.t4FieldSource, dsk.t4ItemSource, dsk.itemTitle})

        ' The ini is saved and read again before the load.
        saveINIFile()
        checkINIFile()
        Dim csv = Path.Combine(root, "T4_NODEA_19jul2015_1000_1010_disk.csv")
        ' A copy of a sample disk file has its header changed from [MON.DSK]OpRt to [MYDSK]Reads,
        ' so the load must sort that column by the custom class.
        IO.File.WriteAllText(csv, IO.File.ReadAllText(SampleFiles().First(Function(f) f.EndsWith("NODEA_19jul2015_1000_1010_disk.csv"))).Replace("[MON.DSK]OpRt", "[MYDSK]Reads"))
        Assert.Equal(DialogResult.OK, LoadCsv({csv}))
        buildAvailableItemsLists()
        ' A key starting NODEA\MYDSK\Reads and ending \DKA200 shows that the column was filed
        ' under the custom class with its disk as the item.
        Assert.Contains(availableItemsHash.Keys.Cast(Of String), Function(k) k.StartsWith("NODEA\MYDSK\Reads") AndAlso k.EndsWith("\DKA200"))
    End Sub

    <Fact>
    Public Sub CustomClassDeletedInTheManagerIsGoneFromItsFile()
        Dim file = CustomClassFile("MYCLS|NULL|field^item|Things", "MYDSK|NULL|field^item|Disks")
        ManageCustomClasses("MYCLS", Sub(manager) manager.delButton.PerformClick())
        ' Only MYDSK is left in the file.
        Assert.Equal({"MYDSK"}, getCustomClassDefinitions(file).Keys.Cast(Of String).ToArray)
    End Sub
    <Fact>
    Public Sub ShadowRuleEditedWithItsOwnNameIsSavedByOk()
        File.WriteAllText(Path.Combine(root, "T4_ShadowSetRules", "Prod.t4s"), "Name:Prod" & vbLf & "---SetMap = DSA1|DKA1,DKB2,,,," & vbLf)
        Dim config = T4_Viewer.My.MyProject.Forms.custom_Shadow_Sets_Config
        Dim box = T4_Viewer.My.MyProject.Forms.multiLineInputBox
        Dim editSecondDevice As EventHandler = Sub()
                                                   box.BeginInvoke(Sub()
                                                                       ' inputBox2 holds the second device, so DKC3
                                                                       ' replaces DKB2.
                                                                       box.Controls("inputBox2").Text = "DKC3"
                                                                       ' Validation runs and the focus moves to OK before
                                                                       ' it is pressed, as with a real click.
                                                                       box.ValidateChildren()
                                                                       box.multiInputOKButton.Focus()
                                                                       box.multiInputOKButton.PerformClick()
                                                                   End Sub)
                                               End Sub
        AddHandler box.Shown, editSecondDevice
        ShowModal(config, Sub()
                              ' Row 0 is the DSA1 set from Prod.t4s.
                              config.customShadowDGVContextMenuStrip.Tag = 0
                              config.editIShadowToolStripMenuItem.PerformClick()
                              config.exitButton.PerformClick()
                          End Sub, DialogResult.Yes, DialogResult.Yes)
        RemoveHandler box.Shown, editSecondDevice
        ' Only the second device changes, and the empty slots are kept.
        Assert.Equal("DKA1,DKC3,,,,", loadShadowDataFile("Prod").shadowSetList("DSA1"))
    End Sub

    <Fact>
    Public Sub ChooserOpensOnASwatchWhoseColourNameBeginsWithF()
        ' ForestGreen is a named colour whose name begins with F.
        customChartColours.Add(Color.ForestGreen)
        Dim chooser = T4_Viewer.My.MyProject.Forms.PDColourChooser
        Dim shown As Boolean = False
        Using prefs As New preferencesForm
            prefs.Show()
            Dim pressOk As EventHandler = Sub()
                                              shown = True
                                              chooser.BeginInvoke(Sub() chooser.okButton.PerformClick())
                                          End Sub
            AddHandler chooser.Shown, pressOk
            prefs.customChartColoursContextMenuStrip.Tag = Swatches(prefs)(0).Name
            prefs.changeColourToolStripMenuItem.PerformClick()
            RemoveHandler chooser.Shown, pressOk
            Assert.True(shown)
            ' OK without choosing a new colour leaves the swatch as it was.
            Assert.Equal(Color.ForestGreen.ToArgb, Swatches(prefs)(0).BackColor.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningPreferencesKeepsThePreselectedLimitWhenFieldsHaveNoLimit()
        ' Both limits are shared, so they are kept and put back in Finally whatever the form does
        ' to them.
        Dim saved = {maximumSelectedFields, maximumPreselectedFields}
        maximumSelectedFields = 0 : maximumPreselectedFields = 5
        Try
            Using prefs As New preferencesForm
                prefs.Show()
                Application.DoEvents()
                ' Index 5 survives even though the field limit is 0, which means no limit.
                Assert.Equal(5, prefs.numPreselectedCB.SelectedIndex)
            End Using
            Assert.Equal(5, maximumPreselectedFields)
        Finally
            maximumSelectedFields = saved(0) : maximumPreselectedFields = saved(1)
        End Try
    End Sub

    <Fact>
    Public Sub SetCurrentTakesTheChartsClassWhenNoFieldIsSelected()
        LoadCsv()
        Dim main = OpenMainWindow()
        main.classesListBox.SelectedItem = main.classesListBox.Items.Cast(Of String).Single(Function(c) c = "Disk Detail" OrElse c = "MON.DSK")
        ' The selected field indices are kept so that Finally can select them again.
        Dim fields = main.fieldsListBox.SelectedIndices.Cast(Of Integer).ToList()
        main.fieldsListBox.ClearSelected()
        Try
            Using prefs As New preferencesForm
                prefs.Show()
                ' The tab is selected and events are pumped, so the tab is shown before its button
                ' is pressed.
                prefs.preferencesTabControl.SelectedTab = prefs.TabPage2
                Application.DoEvents()
                prefs.setCurrentInitialButton.PerformClick()
                ' The class is MON.DSK even when the list shows Disk Detail, and the field stays
                ' blank because none is selected.
                Assert.Equal({"MON.DSK", ""}, {prefs.initialClassTB.Text, prefs.initialFieldTB.Text})
            End Using
        Finally
            ' Later charts need a selected field again.
            fields.ForEach(Sub(i) main.fieldsListBox.SetSelected(i, True))
        End Try
    End Sub

    <Fact>
    Public Sub SetInitialClassFromABlankPartOfTheCategoryGridLeavesTheClass()
        categoriesList.Add("MON.X|Exes|Ex")
        Using prefs As New preferencesForm
            prefs.Show()
            prefs.initialClassTB.Text = "MON.X"
            ' A Tag of -1 stands for no row, as from a blank part of the category grid.
            prefs.categoryNameContextMenuStrip.Tag = -1
            prefs.setInitialClassToolStripMenuItem.PerformClick()
            Assert.Equal("MON.X", prefs.initialClassTB.Text)
        End Using
    End Sub
End Class
