' Loads and saves the preferences form's lists, and handles the form's events. Load attaches click
' and paint handlers to the colour swatches, fills the limit comboboxes, sizes the grids and then
' calls loadStatics. Exit and Save both copy the control values into the shared settings through
' setStatics, and Save also writes the INI file. Custom chart colours are held twice: as swatch
' panels inside customColoursPanel and in localChartColourList, which the load, add and clear
' routines keep in step. The recipe, shadow set and custom class grids are rebuilt from files in
' subfolders of the root folder.
Imports T4_Viewer.common_data
Imports T4_Viewer.common_code
Imports System.IO

Partial Public Class preferencesForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each colour becomes a swatch named Series_n_seriesColourPanel. The swatches are stacked from
    ''' offset 2, each one colourPanelHeight + colourPanelGap below the last. With a height of 20
    ''' and a gap of 4, the third sits at 2 + 2*24 = 50. This matches the formula used in
    ''' addChartColButton_Click, so colours added later continue the same stack.
    ''' </summary>
    Public Sub loadColourEntries()
        'Load colours in the customChartColours list into the custom colours panel
        Dim ctr As Integer = 0
        Dim offsetV As Integer = 2
        ' Swatches and list from an earlier opening or load are removed first.
        clearToolStripMenuItem_Click(Nothing, EventArgs.Empty)
        For Each col As Color In customChartColours
            addColourPanel("Series_" & ctr.ToString & "_seriesColourPanel", offsetV, col)
            ' The count of this list gives the number and position of the next swatch that
            ' addChartColButton_Click creates.
            localChartColourList.Add(col)
            offsetV += colourPanelHeight + colourPanelGap
            ctr += 1
        Next
    End Sub
    ''' <summary>
    ''' Lists every *.t4r file in the T4_Recipes folder under checkRootFolder(): column 0 holds the
    ''' name returned by getRecipeName and column 1 holds the full path. The group box is hidden
    ''' when no rows result, which includes the case of a missing folder.
    ''' </summary>
    Public Sub loadRecipes()
        Dim recipePath As String = checkRootFolder() & "\" & "T4_Recipes"
        recipeDGV.Rows.Clear()
        If Directory.Exists(recipePath) Then
            Dim dirt As New DirectoryInfo(recipePath)
            Dim filt = Directory.GetFiles(recipePath, "*.t4r")
            With recipeDGV
                For Each fil As String In filt
                    Dim recipeName As String = getRecipeName(fil)
                    ' Files for which getRecipeName returns an empty name are left out of the
                    ' grid.
                    If recipeName <> "" Then
                        .Rows.Add()
                        .Rows(.Rows.Count - 1).Cells(0).Value = recipeName
                        .Rows(.Rows.Count - 1).Cells(1).Value = fil
                    End If
                Next
            End With
        End If
        If recipeDGV.Rows.Count > 0 Then
            recipesGB.Visible = True
        Else
            recipesGB.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Works like loadRecipes for *.t4s files, but the displayed name comes from the loaded
    ''' shadowListDescriptor rather than from the file name.
    ''' </summary>
    Public Sub loadShadowSetDefs()
        Dim shadowPath As String = checkRootFolder() & "\" & "T4_ShadowSetRules"
        shadowDefsDGV.Rows.Clear()
        If Directory.Exists(shadowPath) Then
            Dim dirt As New DirectoryInfo(shadowPath)
            Dim filt = Directory.GetFiles(shadowPath, "*.t4s")
            With shadowDefsDGV
                For Each fil As String In filt
                    ' The shadow set name passed is the file name without its extension, so
                    ' "a.b.t4s" passes "a.b".
                    Dim shadowDef As shadowListDescriptor = loadShadowDataFile(Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetFileInfo(fil).Name), "")
                    ' A descriptor with an empty name leaves its file out of the list.
                    If shadowDef.name <> "" Then
                        .Rows.Add()
                        .Rows(.Rows.Count - 1).Cells(0).Value = shadowDef.name
                        .Rows(.Rows.Count - 1).Cells(1).Value = fil
                    End If
                Next
            End With
        End If
        If shadowDefsDGV.Rows.Count > 0 Then
            shadowsGB.Visible = True
        Else
            shadowsGB.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Unlike the recipe and shadow lists, this uses rootFolder directly. When rootFolder is empty
    ''' the path is empty, Directory.Exists is false for it, and the grid stays cleared.
    ''' </summary>
    Private Sub loadCustomClassDefs()
        Dim folderPath As String
        If rootFolder <> "" Then
            folderPath = rootFolder & "\" & "T4_Custom_Classes"
        Else
            folderPath = rootFolder
        End If
        customClassesDGV.Rows.Clear()
        If Directory.Exists(folderPath) Then
            ' One array is reused for every row: element 0 keeps the file name for all the classes
            ' of that file, and element 1 takes each class name in turn.
            Dim array(1) As String
            Dim dirt As New DirectoryInfo(folderPath & "\")
            Dim filt = Directory.GetFiles(folderPath & "\", "*.t4cc")
            For Each fil As String In filt
                Dim classFilename As String = Path.GetFileName(fil)
                array(0) = classFilename
                Dim t4ClassesDict As Hashtable = getCustomClassDefinitions(fil)
                If t4ClassesDict.Count <> 0 Then
                    For Each key As String In t4ClassesDict.Keys
                        Dim t4Class As t4ClassDescriptor = CType(t4ClassesDict(key), t4ClassDescriptor)
                        array(1) = t4Class.t4Classname
                        ' Each class in a file gets its own row, so a file defining three classes
                        ' shows three rows with the same file name.
                        customClassesDGV.Rows.Add(array)
                    Next
                Else
                    'this code sets the classname(field(1)) to "" if t4Classes has no entry. This occurs when a class descriptor is open in the editor, but not written.
                    array(1) = ""
                    customClassesDGV.Rows.Add(array)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds customChartColours from the swatches, in the order of the panel's Controls
    ''' collection. Only controls whose name contains "seriescolourpanel", compared in lower case,
    ''' are counted.
    ''' </summary>
    Public Sub setColourEntries()
        customChartColours.Clear()
        For Each cntrl As Control In customColoursPanel.Controls
            If cntrl.Name.ToLower.Contains("seriescolourpanel") Then
                customChartColours.Add(cntrl.BackColor)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies every control on the form into the shared settings; Exit and Save call this before
    ''' closing or writing the INI file.
    ''' </summary>
    Private Sub setStatics()
        defaultForegroundColour = defaultForegroundColourP.BackColor
        defaultBackgroundColour = defaultBackgroundColourP.BackColor
        titleForegroundColour = titleForegroundColourP.BackColor
        subTitleForegroundColour = subTitleForegroundColourP.BackColor
        chartLegendForegroundColour = chartLegendForegroundColourP.BackColor
        defaultFormBackgroundColour = defaultFormBackgroundColourP.BackColor
        defaultSelectorPanelColour = defaultSelectorPanelColourP.BackColor
        selectedItemBackgroundColour = selectedItemBackgroundColourP.BackColor
        defaultControlPanelColour = defaultControlPanelColourP.BackColor
        menuBackgroundColour = menuBackgroundColourP.BackColor
        chartTitleFontSize = CInt(chartTitleFontSizeTB.Value)
        chartSubTitleFontSize = CInt(chartSubTitleFontSizeTB.Value)
        chartLegendFontSize = CInt(chartLegendFontSizeTB.Value)
        chartAxisFontSize = CInt(chartAxisFontSizeTB.Value)
        listSelectionFontSize = CInt(listSelectionFontSizeTB.Value)
        menuFontSize = CInt(menuFontSizeTB.Value)
        controlsFontSize = CInt(controlsFontSizeTB.Value)
        infoMessagesFontSize = CInt(infoMessagesFontSizeTB.Value)
        infoBoxHeadingFontSize = CInt(infoBoxHeadingFontSizeTB.Value)
        initialClass = initialClassTB.Text
        initialField = initialFieldTB.Text
        rootFolder = rootFolderTB.Text
        unitsList.Clear()
        ' Each unit row is stored as "cell0|cell1".
        For Each row As DataGridViewRow In unitsDGV.Rows
            ' An empty cell is taken as an empty string.
            unitsList.Add(Convert.ToString(row.Cells(0).Value) & "|" & Convert.ToString(row.Cells(1).Value))
        Next
        categoriesList.Clear()
        ' Each category row is stored as its three cells joined by "|".
        For Each row As DataGridViewRow In categoriesDGV.Rows
            categoriesList.Add(row.Cells(0).Value.ToString & "|" & row.Cells(1).Value.ToString & "|" & row.Cells(2).Value.ToString)
        Next
        systemMaxFields.Clear()
        ' Rows are grouped by the value in column 0: each entry is "cell1^cell2", and a repeated
        ' key has its entries joined by commas. For example, rows (A,x,1) and (A,y,2) give A =
        ' "x^1,y^2".
        For Each row As DataGridViewRow In iMaxFieldsDGV.Rows
            If systemMaxFields.ContainsKey(row.Cells(0).Value.ToString) Then
                systemMaxFields(row.Cells(0).Value.ToString) = systemMaxFields(row.Cells(0).Value.ToString).ToString & "," & row.Cells(1).Value.ToString & "^" & row.Cells(2).Value.ToString
            Else
                systemMaxFields.Add(row.Cells(0).Value.ToString, row.Cells(1).Value.ToString & "^" & row.Cells(2).Value.ToString)
            End If
        Next
        ' The custom colours are replaced only when the Custom palette is selected. Here any
        ' control whose type name contains "Panel" is taken, not just those filtered by name.
        If chartColoursCB.SelectedItem.ToString = "Custom" Then
            customChartColours.Clear()
            For Each cntrl As Control In customColoursPanel.Controls
                If cntrl.GetType.ToString.Contains("Panel") Then
                    Dim pnl As Panel = CType(cntrl, Panel)
                    customChartColours.Add(pnl.BackColor)
                End If
            Next
        End If
        smoothSampleTimes = loadOption_smoothTimes_CB.Checked
        fillGapsOnLoad = loadOption_fillGaps_CB.Checked
        removeDuplicates = loadOption_rejectDuplicates_CB.Checked
        fillGapWithLastValue = duplicateFillRB.Checked
    End Sub
    ''' <summary>
    ''' Units columns take halves of the grid, categories columns thirds, and iMax columns 2/5, 2/5
    ''' and 1/5. For example, an iMax grid 500 wide gives 200, 200 and 100.
    ''' </summary>
    Private Sub resizeControls()
        'set column widths for units and categories DGVs
        unitsDGV.Width = unitMapGB.Width - 8
        unitsDGV.Columns(0).Width = CInt(unitsDGV.Width / 2)
        unitsDGV.Columns(1).Width = CInt(unitsDGV.Width / 2)
        categoriesDGV.Width = categoryMapGB.Width - 8
        categoriesDGV.Columns(0).Width = CInt(categoriesDGV.Width / 3)
        categoriesDGV.Columns(1).Width = CInt(categoriesDGV.Width / 3)
        categoriesDGV.Columns(2).Width = CInt(categoriesDGV.Width / 3)
        iMaxFieldsDGV.Width = iMaxGB.Width - 8
        iMaxFieldsDGV.Columns(0).Width = CInt(iMaxFieldsDGV.Width / 5 * 2)
        iMaxFieldsDGV.Columns(1).Width = CInt(iMaxFieldsDGV.Width / 5 * 2)
        iMaxFieldsDGV.Columns(2).Width = CInt(iMaxFieldsDGV.Width / 5)
        recipeDGV.Columns(0).Width = recipeDGV.Width
        shadowDefsDGV.Columns(0).Width = shadowDefsDGV.Width
    End Sub
    ''' <summary>
    ''' The chooser opens on the swatch's current colour in single-select mode, and the swatch
    ''' changes only if a colour comes back. The click handler is detached while the dialog runs and
    ''' reattached at the end.
    ''' </summary>
    Private Sub defaultBGCol_Click(sender As Object, e As EventArgs)
        Dim defaultBGcolP As Panel = CType(sender, Panel)
        RemoveHandler defaultBGcolP.Click, AddressOf defaultBGCol_Click

        PDColourChooser.initialColourSpace = PDColourChooser.ColourSet.User.ToString
        PDColourChooser.initialColourColour = defaultBGcolP.BackColor
        PDColourChooser.ColourChooserClass = PDColourChooser.ChooserClass.Standard
        PDColourChooser.multiColourSelect = False
        PDColourChooser.ShowDialog()
        If PDColourChooser.ColourColour.Count > 0 Then defaultBGcolP.BackColor = PDColourChooser.ColourColour.Item(0)
        ' The selected-item colour is applied at once to the form's five grids, in addition to
        ' being stored in the shared setting.
        If defaultBGcolP.Name = "selectedItemBackgroundColourP" Then
            'update background colour for DGVs in use
            selectedItemBackgroundColour = selectedItemBackgroundColourP.BackColor 'Need to update global because all DGVs are not (yet) created
            Dim dgvs As DataGridView() = New DataGridView() {unitsDGV, iMaxFieldsDGV, categoriesDGV, recipeDGV, shadowDefsDGV}
            For Each dgv As DataGridView In dgvs
                dgv.DefaultCellStyle.SelectionBackColor = selectedItemBackgroundColour
                dgv.DefaultCellStyle.SelectionForeColor = Color.Black
            Next
        End If
        ' Refresh repaints the swatch, which draws its border through repaintPanel.
        defaultBGcolP.Refresh()
        AddHandler defaultBGcolP.Click, AddressOf defaultBGCol_Click
    End Sub
    ''' <summary>
    ''' Draws a 5-pixel red border when panelSelected is set, or a 1-pixel gray one otherwise.
    ''' panelSelected is a single flag, so every panel painted by this handler gets the same border.
    ''' </summary>
    Private Sub repaintPanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        'DG Colour panels
        Dim p As Panel = CType(sender, Panel)
        If panelSelected = True Then
            Using redPen As New Pen(Color.Red, 5)
                e.Graphics.DrawRectangle(redPen, p.ClientRectangle)
            End Using
        Else
            Using grayPen As New Pen(Color.Gray, 1)
                e.Graphics.DrawRectangle(grayPen, p.ClientRectangle)
            End Using
        End If
    End Sub

    Private Sub preferencesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only panels in these three group boxes whose name contains "colour" (in lower case) get
        ' the click and paint handlers.
        Dim gb_array As GroupBox() = New GroupBox() {defaultGB, headingGB, formsGB}
        For Each gb As GroupBox In gb_array
            'First do DG colour panels
            For Each cont As Control In gb.Controls
                If cont.GetType.ToString.Contains("Panel") Then
                    Dim panl As Panel = CType(cont, Panel)
                    If panl.Name.ToLower.Contains("colour") Then
                        ' Load runs on every opening: handlers from an earlier one are removed first.
                        RemoveHandler panl.Click, AddressOf defaultBGCol_Click
                        RemoveHandler panl.Paint, AddressOf repaintPanel
                        AddHandler panl.Click, AddressOf defaultBGCol_Click
                        AddHandler panl.Paint, AddressOf repaintPanel
                    End If
                End If
            Next
        Next

        ' set DGV background and forground colours for selected items
        Dim dgvs As DataGridView() = New DataGridView() {unitsDGV, iMaxFieldsDGV, categoriesDGV, recipeDGV, shadowDefsDGV}
        ' The selection colour is black text on the stored selected-item background, the same pair
        ' defaultBGCol_Click applies.
        For Each dgv As DataGridView In dgvs
            dgv.DefaultCellStyle.SelectionBackColor = selectedItemBackgroundColour
            dgv.DefaultCellStyle.SelectionForeColor = Color.Black
        Next

        'load field selection comboboxes
        numFieldsCB.Items.Clear()
        numPreselectedCB.Items.Clear()
        maxSeriesCB.Items.Clear()
        numFieldsCB.Items.Add("No Limit")
        numPreselectedCB.Items.Add("No Limit")
        maxSeriesCB.Items.Add("No Limit")
        ' Index 0 is "No Limit" and index n holds the text of n, so a limit value maps directly to
        ' an index.
        For cntr As Integer = 1 To 96
            numFieldsCB.Items.Add(cntr.ToString)
            numPreselectedCB.Items.Add(cntr.ToString)
            maxSeriesCB.Items.Add(cntr.ToString)
        Next

        'Initialise limits comboboxes on Preferences operational tab
        If maximumSelectedFields > 0 AndAlso maximumSelectedFields < maximumPreselectedFields Then maximumPreselectedFields = maximumSelectedFields
        ' Zero selects "No Limit", a value from 1 to 95 selects its own entry, and 96 or more is
        ' clamped to the "96" entry.
        If maximumSelectedFields = 0 Then
            numFieldsCB.SelectedIndex = 0
        ElseIf maximumSelectedFields < 96 Then
            numFieldsCB.SelectedIndex = maximumSelectedFields
        Else
            numFieldsCB.SelectedIndex = 96
        End If

        If maximumPreselectedFields = 0 Then
            numPreselectedCB.SelectedIndex = 0
        ElseIf maximumPreselectedFields < 96 Then
            numPreselectedCB.SelectedIndex = maximumPreselectedFields
        Else
            numPreselectedCB.SelectedIndex = 96
        End If

        If maximumSeriesToPlot = 0 Then
            maxSeriesCB.SelectedIndex = 0
        ElseIf maximumSeriesToPlot < 96 Then
            maxSeriesCB.SelectedIndex = maximumSeriesToPlot
        Else
            maxSeriesCB.SelectedIndex = 96
        End If

        ' textChangeLock is cleared only after loadStatics has filled the controls.
        resizeControls()
        loadStatics()
        textChangeLock = False
    End Sub

    Private Sub preferencesForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs the resize layout once the form is showing, so it uses the form's real size.
        preferencesForm_Resize(sender, EventArgs.Empty)
    End Sub

    Private Sub Quit_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        Close()
    End Sub

    Private Sub preferencesForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Every resize resets the width to the exit panel's right edge plus 40, so only the height
        ' follows the user. The tab control then fills the space above the exit panel.
        Me.Width = exitQuitPanel.Left + exitQuitPanel.Width + 40
        exitQuitPanel.Top = Me.Height - exitQuitPanel.Height - 50
        preferencesTabControl.Height = exitQuitPanel.Top - preferencesTabControl.Top - 10
        preferencesTabControl.Width = Me.Width - 80
        Dim gbHeight As Integer = preferencesTabControl.Height
        Dim gb_array As GroupBox() = New GroupBox() {chartColoursGB, unitMapGB, categoryMapGB, iMaxGB}
        For Each gb As GroupBox In gb_array
            gb.Height = gbHeight - gb.Top - 30
            ' Panels and grids stretch to 36 pixels above the group box's bottom, and buttons are
            ' pinned 6 pixels above it. Types are matched by name text, so any type whose name
            ' contains "Panel" counts as a panel.
            For Each cont As Object In gb.Controls
                If cont.GetType.ToString.Contains("Panel") Then
                    Dim panl As Panel = CType(cont, Panel)
                    panl.Height = gb.Height - panl.Top - 36
                ElseIf cont.GetType.ToString.Contains("DataGridView") Then
                    Dim dgv As DataGridView = CType(cont, DataGridView)
                    dgv.Height = gb.Height - dgv.Top - 36
                ElseIf cont.GetType.ToString.Contains("Button") Then
                    Dim cmdbutton As Button = CType(cont, Button)
                    cmdbutton.Top = gb.Height - cmdbutton.Height - 6
                End If
            Next
        Next
        unitsDGV.Width = unitMapGB.Width - 2 * unitsDGV.Left
        categoriesDGV.Width = categoryMapGB.Width - 2 * categoriesDGV.Left
        Dim gb_array2 As GroupBox() = New GroupBox() {recipesGB, shadowsGB, customClassGB}
        For Each gb As GroupBox In gb_array2
            gb.Height = gbHeight - gb.Top - 20
        Next
        customColoursPanel.Width = chartColoursGB.Width - 2 * customColoursPanel.Left
        'resize controls in recipes and shadowDefs tabs
        recipeDGV.Height = recipesGB.Height - recipeDGV.Top - 10
        shadowDefsDGV.Height = shadowsGB.Height - shadowDefsDGV.Top - 10
        customClassesDGV.Height = customClassGB.Height - customClassesDGV.Top - 10
        ' Each column takes half the width, and the second adds 2: a width of 301 gives 150 and
        ' 152.
        customClassesDGV.Columns(0).Width = CInt(Int(customClassesDGV.Width / 2))
        customClassesDGV.Columns(1).Width = CInt(Int(customClassesDGV.Width / 2) + 2)
    End Sub

    ''' <summary>
    ''' Exit keeps the edits by copying them into the shared settings before closing; Quit closes
    ''' without copying.
    ''' </summary>
    Private Sub Exit_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        setStatics()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save copies the edits and writes them to the INI file, and the form stays open.
    ''' </summary>
    Private Sub save_Click(sender As Object, e As EventArgs) Handles saveButton.Click
        setStatics()
        inifileHandler.saveINIFile()
    End Sub

    Private Sub setInitial_Click(sender As Object, e As EventArgs) Handles setCurrentInitialButton.Click
        ' The first of T4_Chart's last selected category names becomes the initial class.
        initialClassTB.Text = T4_Chart.lastSelectedCategoryNames(0)
        ' With no field selected in T4_Chart the field is left empty.
        initialFieldTB.Text = If(T4_Chart.fieldsListBox.SelectedItems.Count > 0, T4_Chart.fieldsListBox.SelectedItems(0).ToString, "")
    End Sub

    ''' <summary>
    ''' Handles both the add button and the add item of the custom colours menu. The chooser allows
    ''' several colours, and each one returned is appended as a new swatch.
    ''' </summary>
    Private Sub addChartColButton_Click(sender As Object, e As EventArgs) Handles customColourAddToolStripMenuItem.Click, addChartColButton.Click
        'Add colour
        RemoveHandler addChartColButton.Click, AddressOf addChartColButton_Click
        PDColourChooser.initialColourSpace = PDColourChooser.ColourSet.All.ToString
        PDColourChooser.ColourChooserClass = PDColourChooser.ChooserClass.Extended
        PDColourChooser.initialRangeSet = PDColourChooser.RangeSet.Reds
        PDColourChooser.multiColourSelect = True
        PDColourChooser.ShowDialog()
        If PDColourChooser.ColourColour.Count > 0 Then
            Dim name As String = PDColourChooser.ColourName
            If PDColourChooser.ColourColour.Count > 0 Then 'each and every colour chosen is added to the custom list
                For Each col As Color In PDColourChooser.ColourColour
                    Dim entryCount As Integer = localChartColourList.Count()
                    ' The number and position come from the current list count, so new swatches
                    ' follow on after any already loaded.
                    addColourPanel("Series_" & entryCount.ToString & "_seriesColourPanel", (entryCount * (colourPanelHeight + colourPanelGap)) + 2, col)
                    localChartColourList.Add(col)
                Next
            End If
        End If
        ' The shared selection flag is reset, so swatches are next painted with the plain gray
        ' border.
        panelSelected = False
        AddHandler addChartColButton.Click, AddressOf addChartColButton_Click
    End Sub

    Private Sub addColourPanel_MouseDown(sender As Object, e As MouseEventArgs)
        ' Only the right button opens the menu; other buttons are ignored.
        If e.Button = MouseButtons.Right Then
            customChartColoursContextMenuStrip.Tag = sender.name 'Pass the name of the panel to the contextstrip handler
            customChartColoursContextMenuStrip.Show(Cursor.Position)
        End If
    End Sub

    Private Sub clearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles customColourClearToolStripMenuItem.Click
        'remove all colour panels from the custom colours list
        Dim panelList As New List(Of Panel)
        For Each cont As Control In customColoursPanel.Controls
            If cont.GetType.ToString.Contains("Panel") Then panelList.Add(CType(cont, Panel))
        Next
        For Each pan As Panel In panelList
            customColoursPanel.Controls.Remove(pan)
            pan.Dispose()
        Next
        ' Clearing the list restarts swatch numbering and placement at 0 for the next add.
        localChartColourList.Clear()
    End Sub

    ''' <summary>
    ''' The custom colours group box is visible only for the Custom palette. preferredColourPalette
    ''' is updated on every change, without waiting for Exit or Save.
    ''' </summary>
    Private Sub chartColoursCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chartColoursCB.SelectedIndexChanged
        If chartColoursCB.SelectedItem = "Custom" Then
            chartColoursGB.Visible = True
        Else
            chartColoursGB.Visible = False
        End If
        preferredColourPalette = CStr(chartColoursCB.SelectedItem)
    End Sub

    Private Sub customColoursPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles customColoursPanel.MouseDown
        ' Any mouse button on the swatch area opens the group's menu, which holds the add and
        ' clear items.
        customChartGBContextMenuStrip.Show(Cursor.Position)
    End Sub

End Class
