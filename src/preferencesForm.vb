' Fills the preferences form's controls from stored settings and builds colour swatches.
' loadStatics copies each colour setting into a panel's BackColor and sends each font size through
' getSavedFontSize to its spinner. It splits the unit, category and per-class field lists into
' grid rows, selects the saved chart palette, sets the load-option checkboxes, and finishes with
' four further loaders. addColourPanel adds one swatch to customColoursPanel, and every swatch
' shares one MouseDown handler.
Partial Public Class preferencesForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each swatch fills customColoursPanel's width with a 2-pixel margin on each side (Left 2,
    ''' Width minus 4) and sits at the top position the caller passes; the shared handler receives
    ''' the clicked panel as sender.
    ''' </summary>
    Private Sub addColourPanel(ByVal panelName As String, ByVal top As Integer, ByVal panelColour As Color)
        Dim colourPanel As New Panel
        colourPanel.Name = panelName
        colourPanel.Top = top
        colourPanel.Height = colourPanelHeight
        colourPanel.Width = customColoursPanel.Width - 4
        colourPanel.Left = 2
        colourPanel.BackColor = panelColour
        customColoursPanel.Controls.Add(colourPanel)

        AddHandler colourPanel.MouseDown, AddressOf addColourPanel_MouseDown
    End Sub

    ''' <summary>
    ''' Both tests are substring matches, so every NumericUpDown in fontsGB whose name contains
    ''' baseName gets the value; a value outside a spinner's Minimum..Maximum makes the Value setter
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub getSavedFontSize(ByVal fontSize As Decimal, ByVal baseName As String)
        For Each con As Control In fontsGB.Controls
            If con.GetType.ToString.Contains("NumericUpDown") And con.Name.Contains(baseName) Then
                Dim nud As NumericUpDown = con
                If nud.Name.Contains(baseName) Then
                    nud.Value = fontSize
                End If
            ElseIf con.GetType.ToString.Contains("Label") And con.Name.Contains(baseName) Then
            End If
        Next
    End Sub

    Private Sub loadStatics()
        defaultForegroundColourP.BackColor = defaultForegroundColour
        defaultBackgroundColourP.BackColor = defaultBackgroundColour
        titleForegroundColourP.BackColor = titleForegroundColour
        subTitleForegroundColourP.BackColor = subTitleForegroundColour
        chartLegendForegroundColourP.BackColor = chartLegendForegroundColour
        defaultFormBackgroundColourP.BackColor = defaultFormBackgroundColour
        defaultSelectorPanelColourP.BackColor = defaultSelectorPanelColour
        selectedItemBackgroundColourP.BackColor = selectedItemBackgroundColour
        defaultControlPanelColourP.BackColor = defaultControlPanelColour
        menuBackgroundColourP.BackColor = menuBackgroundColour

        getSavedFontSize(chartTitleFontSize, "chartTitleFontSize")
        getSavedFontSize(chartSubTitleFontSize, "chartSubTitleFontSize")
        getSavedFontSize(chartLegendFontSize, "chartLegendFontSize")
        getSavedFontSize(chartAxisFontSize, "chartAxisFontSize")
        getSavedFontSize(listSelectionFontSize, "listSelectionFontSize")
        getSavedFontSize(menuFontSize, "menuFontSize")
        getSavedFontSize(controlsFontSize, "controlsFontSize")
        getSavedFontSize(infoMessagesFontSize, "infoMessagesFontSize")
        getSavedFontSize(infoBoxHeadingFontSize, "infoBoxHeadingFontSize")

        initialClassTB.Text = initialClass
        initialFieldTB.Text = initialField
        rootFolderTB.Text = rootFolder

        ' Clearing first lets loadStatics run again without appending duplicate rows. Each unit
        ' entry needs at least one "|": "kg|mass" becomes the row (kg, mass), while an entry
        ' without "|" throws on index 1.
        unitsDGV.Rows.Clear()
        For Each unit As String In unitsList
            unitsDGV.Rows.Add()
            unitsDGV.Rows(unitsDGV.Rows.Count - 1).Cells(0).Value = unit.Split("|"c)(0)
            unitsDGV.Rows(unitsDGV.Rows.Count - 1).Cells(1).Value = unit.Split("|"c)(1)
        Next

        ' Category entries need two "|" separators to fill three cells; parts after the third are
        ' ignored.
        categoriesDGV.Rows.Clear()
        For Each category As String In categoriesList
            categoriesDGV.Rows.Add()
            categoriesDGV.Rows(categoriesDGV.Rows.Count - 1).Cells(0).Value = category.Split("|"c)(0)
            categoriesDGV.Rows(categoriesDGV.Rows.Count - 1).Cells(1).Value = category.Split("|"c)(1)
            categoriesDGV.Rows(categoriesDGV.Rows.Count - 1).Cells(2).Value = category.Split("|"c)(2)
        Next

        iMaxFieldsDGV.Rows.Clear()
        ' Each value is a comma list of "field^units" items, as setStatics writes it and the
        ' chart reads it. For example, "a^u,b^v" gives two rows, (key, a, u) and (key, b, v). An
        ' item without "^" throws.
        For Each classKey As String In systemMaxFields.Keys
            For Each fieldEntry As String In systemMaxFields(classKey).ToString.Split(","c)
                iMaxFieldsDGV.Rows.Add()
                iMaxFieldsDGV.Rows(iMaxFieldsDGV.Rows.Count - 1).Cells(0).Value = classKey
                iMaxFieldsDGV.Rows(iMaxFieldsDGV.Rows.Count - 1).Cells(1).Value = fieldEntry.Split("^"c)(0)
                iMaxFieldsDGV.Rows(iMaxFieldsDGV.Rows.Count - 1).Cells(2).Value = fieldEntry.Split("^"c)(1)
            Next
        Next

        ' A name is added only when absent, so repeated loads keep one copy of each; if
        ' preferredColourPalette matches none of these names, the current selection is left
        ' unchanged.
        For Each itm As String In {"Bright", "Berry", "BrightPastel", "Chocolate", "EarthTones", "Excel", "Fire", "Grayscale", "Light", "Pastel", "SeaGreen", "Custom"}
            If Not chartColoursCB.Items.Contains(itm) Then chartColoursCB.Items.Add(itm)
            If itm = preferredColourPalette Then
                chartColoursCB.SelectedIndex = chartColoursCB.Items.IndexOf(itm)
            End If
        Next

        loadOption_smoothTimes_CB.Checked = smoothSampleTimes
        loadOption_fillGaps_CB.Checked = fillGapsOnLoad
        loadOption_rejectDuplicates_CB.Checked = removeDuplicates
        duplicateFillRB.Checked = fillGapWithLastValue

        ' The colour entries, recipes, shadow set definitions and custom class definitions are
        ' filled last by their own loaders.
        loadColourEntries()
        loadRecipes()
        loadShadowSetDefs()
        loadCustomClassDefs()
    End Sub

End Class
