' Implements a colour picker form with four ways to choose a colour: a list of known colour names,
' a 32 by 32 grid of RGB combinations driven by a slider, a list of grays, and a three-slider
' mixer. The caller sets the public fields (initial colour, chooser class, range, colour space
' filter, multi-select) before showing the form. Load resets state, and Shown builds every grid
' and then opens the page and cell that hold the initial colour. Each selection path ends in
' setColourSelected, which paints the preview and records the palette label that okButton_Click
' later reads to work out ColourIndex. Results come back in ColourName, ColourValue, ColourIndex
' and ColourColour. The shared rebuildingGrid flag makes handlers ignore events raised while grids
' are filled or the form is resized.
Imports System.ComponentModel

Public Class PDColourChooser
    ''' <summary>
    ''' The member names are the strings that setColourGrids compares initialColourSpace against
    ''' when it filters the standard colour list.
    ''' </summary>
    Public Enum ColourSet
        User = 256
        System = 512
        Known = 768
        Named = 1024
        All = 1280
    End Enum
    ''' <summary>
    ''' Chooses the page opened when no initial colour is given. Greys has the same value as Grays,
    ''' so either spelling selects the gray list.
    ''' </summary>
    Public Enum ChooserClass
        Standard = 1
        Extended = Standard + 1
        Grays = Extended + 1
        Greys = Grays
        Custom = Grays + 1
    End Enum
    ''' <summary>
    ''' initialRangeSet is compared against these values; its default is Reds.
    ''' </summary>
    Public Enum RangeSet
        ''' <summary>
        ''' Each member is a distinct multiple of 256. Shown maps Reds, Greens, Blues and Dark to
        ''' their range buttons, and any other value, Light included, to lightToDarkRB.
        ''' </summary>
        Reds = 256
        Greens = 256 + 256
        Blues = 256 + 256 + 256
        Dark = 256 + 256 + 256 + 256
        Light = 256 + 256 + 256 + 256 + 256
    End Enum
    ''' <summary>
    ''' On input, ColourName is shown in nameLab when an initial colour is given. On output,
    ''' okButton_Click sets it to the selected colour's Name, and cancel sets it to empty.
    ''' </summary>
    Public ColourName As String = ""
    Public ColourValue As Integer
    ''' <summary>
    ''' Stays 999 on OK when no grid row applies, as on the mixer page. Otherwise it is the list
    ''' row, or row*32+column on the extended grid. Cancel sets it to -1.
    ''' </summary>
    Public ColourIndex As Integer
    ''' <summary>
    ''' Set in Shown to Standard, Extended, Gray or Mix, and then written to colourPaletteLab.
    ''' </summary>
    Public ColourSpace As String
    Public ColourChooserClass As Integer = ChooserClass.Standard
    ''' <summary>
    ''' Holds the colours collected by the Add button in multi-select mode. On OK it receives the
    ''' selected colour if it is still empty, so ColourValue always comes from its first entry.
    ''' </summary>
    Public ColourColour As New List(Of Color)
    Public initialRangeSet As Integer = RangeSet.Reds
    ''' <summary>
    ''' Color.Empty means no initial colour, and Shown then opens the page given by
    ''' ColourChooserClass. Closing resets it to Empty.
    ''' </summary>
    Public initialColourColour As Color = Color.Empty
    Public multiColourSelect As Boolean = False
    ''' <summary>
    ''' Compared as text with User, System, Known, Named and All. The default "256" matches none of
    ''' them, so the Case Else branch lists every known colour except Transparent.
    ''' </summary>
    Public initialColourSpace As String = 256

    ''' <summary>
    ''' The next three fields hold the position of the initial colour, with -1 meaning not found.
    ''' The extended index holds the slider value, the row and the column.
    ''' </summary>
    Private inputColourStandardIndex As Integer
    Private inputColourGraysIndex As Integer
    Private inputColourExtendedIndex() As Integer = New Integer() {-1, -1, -1}
    ''' <summary>
    ''' While this is True, the extended-grid, list-click, slider and range-button handlers return
    ''' at once, so filling or resizing the grids does not change the selected colour.
    ''' </summary>
    Private rebuildingGrid As Boolean = True
    ''' <summary>
    ''' Resize sets the form's Width and Height, which raises Resize again. This flag makes that
    ''' nested call return at once.
    ''' </summary>
    Private resizingInProgress As Boolean = False
    ''' <summary>
    ''' True only while the standard, extended or gray page is active. The grid click handlers do
    ''' nothing on the mixer page.
    ''' </summary>
    Private gridBasedColour As Boolean
    ''' <summary>
    ''' Point in the sender's client coordinates where the left button went down, used as the origin
    ''' for drag moves and resizes.
    ''' </summary>
    Private mouselocation As Point
    ''' <summary>
    ''' Number of cells per side of the extended grid. 256 divided by it gives the channel step, 8
    ''' for 32. Resize and the ColourIndex formula assume 32.
    ''' </summary>
    Private expandedGridSize As Integer = 32
    ''' <summary>
    ''' Only ever incremented, so swatch panel names stay unique after deletions.
    ''' </summary>
    Private addColourNameCount As Integer = 0

    ''' <summary>
    ''' Every selection path ends here. The label shows "#" plus the colour's Name, which is the
    ''' colour name for a named colour (for example "#Red") and eight hex ARGB digits otherwise.
    ''' </summary>
    Private Sub setColourSelected(selCol As Color, colPalette As String)

        setWorkingColour(selCol)

        nameLab.Text = "#" & selectedColourPanel.BackColor.Name

        colourPaletteLab.Text = colPalette
    End Sub
    ''' <summary>
    ''' Paints the preview panel and the four border strips, then gives the title a contrasting
    ''' colour.
    ''' </summary>
    Private Sub setWorkingColour(workingCol As Color)
        selectedColourPanel.BackColor = workingCol
        workingColourPanelLeft.BackColor = workingCol
        workingColourPanelTop.BackColor = workingCol
        workingColourPanelRight.BackColor = workingCol
        workingColourPanelBottom.BackColor = workingCol

        'calculate complementary colour for title text
        Dim bytes() As Byte = BitConverter.GetBytes(selectedColourPanel.BackColor.ToArgb())
        ' On a little-endian machine GetBytes orders an ARGB integer as blue, green, red, alpha,
        ' so bytes(2) is red. Each channel is inverted, so orange 255,128,0 becomes 0,127,255.
        Dim red As Integer = 255 - bytes(2)
        Dim green As Integer = 255 - bytes(1)
        Dim blue As Integer = 255 - bytes(0)
        ' &HFF000000 is a negative Integer literal, and adding the shifted channels gives a valid
        ' opaque ARGB value. For a white source all three channels are 0, so the result is opaque
        ' black.
        Dim complementaryColor As Integer = &HFF000000 + red * 256 *
            256 + green * 256 + blue

        titleLabel.ForeColor = Color.FromArgb(complementaryColor)
    End Sub
    ''' <summary>
    ''' Fills all 32x32 cells for the range named by tbColour. One channel is fixed by colour1TB,
    ''' and the other two step by the increment along rows and columns. initColour, when given,
    ''' first moves the slider.
    ''' </summary>
    Private Sub rebuildMoreColoursGrid(tbColour As String, Optional initColour As String = "")
        rebuildingGrid = True
        Dim textColour As String
        Dim hex1 As String
        Dim hex2 As String
        Dim hex3 As String
        Dim val1 As Short
        Dim val2 As Short
        Dim val3 As Short
        Dim hexValue As Integer
        ' The / operator divides in floating point and the result is stored as an Integer, so 256
        ' / 32 gives 8.
        Dim increment As Integer = 256 / expandedGridSize

        ' A "#FFRRGGBB" string has red at index 3, and a hex Name such as "ffrrggbb" has it at
        ' index 2. Either way the slider takes the red component of the initial colour.
        If initColour.StartsWith("#") Then
            Me.colour1TB.Value = Convert.ToInt32(initColour.Substring(3, 2), 16)
        ElseIf initColour.ToLower.StartsWith("f") AndAlso Integer.TryParse(initColour, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, hexValue) Then
            Me.colour1TB.Value = Convert.ToInt32(initColour.Substring(2, 2), 16)
        End If


        ' Steps 0, 8, ..., 248, which gives exactly 32 rows and 32 columns.
        For i = 0 To 255 Step increment
            For i2 = 0 To 255 Step increment
                ' For red, the slider fixes red, rows vary green and columns vary blue. The green
                ' and blue cases rotate the channels. The dark and light cases fix blue (inverted
                ' for darkToLight), and lightToDark also inverts the row and column channels.
                Select Case tbColour
                    Case "rgbRedRB"
                        val2 = i
                        val3 = i2
                        val1 = Me.colour1TB.Value
                    Case "rgbGreenRB"
                        val3 = i
                        val1 = i2
                        val2 = Me.colour1TB.Value
                    Case "rgbBlueRB"
                        val1 = i
                        val2 = i2
                        val3 = Me.colour1TB.Value
                    Case "darkToLightRB"
                        val1 = i
                        val2 = i2
                        val3 = 255 - Me.colour1TB.Value
                    Case "lightToDarkRB"
                        val1 = 255 - i
                        val2 = 255 - i2
                        val3 = Me.colour1TB.Value
                    Case Else
                        val3 = i
                        val2 = i2
                        val1 = Me.colour1TB.Value
                End Select

                ' Hex adds no leading zero, so values below 16 are padded. 16 and 40 become "10"
                ' and "28".
                hex1 = If(val1 < 16, "0", "") & Hex(val1)
                hex2 = If(val2 < 16, "0", "") & Hex(val2)
                hex3 = If(val3 < 16, "0", "") & Hex(val3)

                ' Example: red range, slider 255, i=16, i2=40 gives "#FFFF1028".
                textColour = "#FF" & hex1 & hex2 & hex3

                ' i = 16 with step 8 lands in row 2. Fore and back colours are equal, so the hex
                ' text is hidden but stays in Value for the CellEnter handler to parse.
                Me.extendedColourDGV.Rows(i / increment).Cells(i2 \ increment).Style.BackColor = Color.FromArgb(255, val1, val2, val3)
                Me.extendedColourDGV.Rows(i / increment).Cells(i2 \ increment).Style.ForeColor = Color.FromArgb(255, val1, val2, val3)
                Me.extendedColourDGV.Rows(i / increment).Cells(i2 \ increment).Value = textColour

                ' Colours built with FromArgb carry a hex Name, so only an initial colour whose
                ' Name is also hex can match a cell here.
                If Color.FromArgb(255, val1, val2, val3).Name = Me.initialColourColour.Name Then
                    inputColourExtendedIndex(0) = Me.colour1TB.Value
                    inputColourExtendedIndex(1) = i / increment
                    inputColourExtendedIndex(2) = i2 / increment
                End If
            Next

        Next

        rebuildingGrid = False


        ' Leaves the top-left cell selected, which the extended page reads when nothing else is
        ' selected.
        Me.extendedColourDGV.Rows(0).Cells(0).Selected = True

    End Sub
    ''' <summary>
    ''' Builds all three grids and records where the initial colour appears in each. Shown calls it
    ''' before using the input indices.
    ''' </summary>
    Private Sub setColourGrids()

        Dim rowHt As Integer
        Dim hexByte As String
        Dim textVal As String

        ' 2048 / 4 / 32 gives 16-pixel cells, so the grid is 32*16+4 = 516 pixels square, the size
        ' Resize also applies.
        rowHt = Int(2048 / 4 / expandedGridSize)


        commonSetupRoutines.setStandardDataGridViewProperties(colourDGV, True, False, True, ScrollBars.Vertical)
        Me.colourDGV.Top = Me.titleLabel.Top + Me.titleLabel.Height + 20
        Me.colourDGV.Left = 30
        Me.colourDGV.Width = 200
        colourDGV.ColumnCount = 2
        colourDGV.Columns(0).Width = colourDGV.Width / 3 * 2 - 10
        colourDGV.Columns(1).Width = colourDGV.Width / 3 - 10

        colourDGV.Rows.Clear()
        colourDGV.ClearSelection()
        extendedColourDGV.Rows.Clear()


        Me.moreColoursPanel.Left = 30
        extendedColourDGV.Width = expandedGridSize * rowHt + 4
        extendedColourDGV.Height = expandedGridSize * rowHt + 4
        extendedColourDGV.ColumnCount = expandedGridSize
        For i = 0 To expandedGridSize - 1
            extendedColourDGV.Rows.Add()
            extendedColourDGV.Columns(i).Width = rowHt
            extendedColourDGV.Rows(i).Height = rowHt
        Next
        Me.extendedColourDGV.ColumnHeadersVisible = False
        Me.extendedColourDGV.RowHeadersVisible = False
        extendedColourDGV.ClearSelection()

        commonSetupRoutines.setStandardDataGridViewProperties(grayDGV, True, False, True, ScrollBars.Vertical)
        Me.grayDGV.Top = colourDGV.Top
        Me.grayDGV.Left = 30
        Me.grayDGV.Width = 200
        grayDGV.ColumnCount = 2
        grayDGV.Columns(0).Width = grayDGV.Width / 2 - 10
        grayDGV.Columns(1).Width = grayDGV.Width / 2 - 10
        grayDGV.Rows.Clear()
        grayDGV.ClearSelection()


        ' Walks every KnownColor name and keeps the ones that match the initialColourSpace filter.
        For Each colourEntry As String In [System].Enum.GetNames(GetType(KnownColor))
            Dim goAhead As Boolean = False
            Dim newColour As Color = Color.FromName(colourEntry)
            Select Case initialColourSpace
                Case "User"
                    goAhead = Not (newColour.IsSystemColor)
                Case "System"
                    goAhead = newColour.IsSystemColor
                Case "All"
                    goAhead = True
                Case "Known"
                    goAhead = newColour.IsKnownColor
                Case "Named"
                    goAhead = newColour.IsNamedColor
                Case Else
                    goAhead = True
            End Select
            ' Transparent is left out so every listed swatch is visible.
            If goAhead And colourEntry <> "Transparent" Then
                Me.colourDGV.Rows.Add(colourEntry, "")
                Me.colourDGV.Rows(Me.colourDGV.Rows.Count - 1).Cells(1).Style.BackColor = Color.FromName(colourEntry)
                Me.colourDGV.Rows(Me.colourDGV.Rows.Count - 1).Cells(1).Style.ForeColor = Color.FromName(colourEntry)
                ' Color equality compares the name and state as well as the ARGB value, so only an
                ' initial colour made from the same known name matches a row.
                If Color.FromName(colourEntry) = Me.initialColourColour Then
                    inputColourStandardIndex = Me.colourDGV.Rows.Count - 1
                End If
            End If
        Next

        ' Builds the red range at full red, unless the initial colour's name moves the slider
        ' inside the rebuild.
        Me.colour1TB.Value = 255
        rebuildMoreColoursGrid("rgbRedRB", initialColourColour.Name)

        ' Adds 64 rows for levels 0 to 252. Each row's text is "#FF" plus three equal bytes, so
        ' level 100 gives "#FF646464".
        For i = 0 To 255 Step 4
            hexByte = If(i < 16, "0", "") & Hex(i)

            textVal = "#FF" & hexByte & hexByte & hexByte
            If Color.FromArgb(255, i, i, i).IsNamedColor Then
                textVal = Color.FromArgb(255, i, i, i).Name
            End If
            grayDGV.Rows.Add(textVal, "")
            grayDGV.Rows(grayDGV.Rows.Count - 1).Cells(1).Style.BackColor = Color.FromArgb(255, i, i, i)
            grayDGV.Rows(grayDGV.Rows.Count - 1).Cells(1).Style.ForeColor = Color.FromArgb(255, i, i, i)
            If Color.FromArgb(255, i, i, i) = Me.initialColourColour Then
                inputColourGraysIndex = grayDGV.Rows.Count - 1
            End If
        Next
        ' Step 4 stops at 252, so pure white is added as a final row.
        grayDGV.Rows.Add("#FFFFFFFF", "")
        grayDGV.Rows(grayDGV.Rows.Count - 1).Cells(1).Style.BackColor = Color.FromArgb(255, 255, 255, 255)
        grayDGV.Rows(grayDGV.Rows.Count - 1).Cells(1).Style.ForeColor = Color.FromArgb(255, 255, 255, 255)

    End Sub
    ''' <summary>
    ''' Resets the selection state before Shown builds the grids. All pages stay hidden until
    ''' colourSelectionChanged shows one.
    ''' </summary>
    Private Sub PDColourPicker_Load(sender As Object, e As EventArgs) Handles Me.Load
        rebuildingGrid = True
        gridBasedColour = False

        Me.mixerControlsPanel.Left = 30

        ' -1 means "not found". setColourGrids overwrites these only when the initial colour
        ' matches.
        inputColourStandardIndex = -1
        inputColourGraysIndex = -1
        inputColourExtendedIndex(0) = -1
        inputColourExtendedIndex(1) = -1
        inputColourExtendedIndex(2) = -1


        Me.colourDGV.Visible = False
        Me.moreColoursPanel.Visible = False
        grayDGV.Visible = False
        Me.mixerControlsPanel.Visible = False

        colour1TB.Maximum = 255
        mColour1TB.Maximum = 255
        mColour2TB.Maximum = 255
        mColour3TB.Maximum = 255


        ' The Add button and the swatch list appear only in multi-select mode.
        If multiColourSelect Then
            addButton.Visible = True
            addColourListPanel.Controls.Clear()
            addColourListPanel.Visible = True
        Else
            addButton.Visible = False
            addColourListPanel.Visible = False

        End If

        ColourColour.Clear()

    End Sub

    Private Sub PDColourChooser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The grids must exist before the stored indices or the row-0 defaults below are used.
        ' rebuildingGrid is cleared afterwards so the handlers called next take effect.
        setColourGrids()
        rebuildingGrid = False

        If initialColourColour = Color.Empty Then
            Select Case ColourChooserClass
                Case ChooserClass.Extended
                    extendedColoursRB.Checked = True
                    ColourSpace = "Extended"
                    Dim newRB As RadioButton
                    Select Case initialRangeSet
                        Case RangeSet.Reds
                            Me.rgbRedRB.Checked = True
                            newRB = rgbRedRB
                        Case RangeSet.Greens
                            Me.rgbGreenRB.Checked = True
                            newRB = rgbGreenRB
                        Case RangeSet.Blues
                            Me.rgbBlueRB.Checked = True
                            newRB = rgbBlueRB
                        Case RangeSet.Dark
                            Me.darkToLightRB.Checked = True
                            newRB = darkToLightRB
                        Case Else
                            Me.lightToDarkRB.Checked = True
                            newRB = lightToDarkRB
                    End Select
                    ' Both handlers are also called directly, because setting Checked raises
                    ' CheckedChanged only when the value actually changes.
                    rgbRedRB_CheckedChanged(newRB, EventArgs.Empty)
                    colourSelectionChanged(extendedColoursRB, EventArgs.Empty)
                Case ChooserClass.Grays
                    Me.graysRB.Checked = True
                    ColourSpace = "Gray"
                    colourSelectionChanged(graysRB, EventArgs.Empty)
                Case ChooserClass.Custom
                    Me.mixerRB.Checked = True
                    ColourSpace = "Mix"
                    colourSelectionChanged(mixerRB, EventArgs.Empty)
                Case Else
                    Me.standardColoursRB.Checked = True
                    ColourSpace = "Standard"
                    colourSelectionChanged(standardColoursRB, EventArgs.Empty)
            End Select
            ' With no initial colour, the "old" panel shows whatever the opened page selected
            ' first.
            Me.oldColourPanel.BackColor = Me.selectedColourPanel.BackColor
        Else
            'set name label to input name
            Me.nameLab.Text = Me.ColourName

            ' Checks the standard list first, then grays, then the extended grid. Chooser class
            ' Extended skips the first two, and a colour found nowhere opens the mixer preset to
            ' it.
            If Me.inputColourStandardIndex >= 0 And ColourChooserClass <> ChooserClass.Extended Then
                ColourSpace = "Standard"
                Me.colourDGV.Rows(Me.inputColourStandardIndex).Selected = True
                Me.colourDGV.CurrentCell = Me.colourDGV.Rows(Me.inputColourStandardIndex).Cells(0)
                Me.extendedColourDGV.ClearSelection()
                Me.grayDGV.ClearSelection()
                Me.standardColoursRB.Checked = True
            ElseIf Me.inputColourGraysIndex >= 0 And ColourChooserClass <> ChooserClass.Extended Then
                ColourSpace = "Gray"
                Me.grayDGV.Rows(Me.inputColourGraysIndex).Selected = True
                Me.grayDGV.CurrentCell = Me.grayDGV.Rows(Me.inputColourGraysIndex).Cells(0)
                Me.colourDGV.ClearSelection()
                Me.extendedColourDGV.ClearSelection()
                Me.graysRB.Checked = True
            ElseIf Me.inputColourExtendedIndex(0) >= 0 Then
                ColourSpace = "Extended"
                Me.colour1TB.Value = Me.inputColourExtendedIndex(0)
                ' Sets the slider first, then moves the current cell, which raises CellEnter and
                ' selects that cell's colour.
                Me.extendedColourDGV.CurrentCell = Me.extendedColourDGV.Rows(inputColourExtendedIndex(1)).Cells(inputColourExtendedIndex(2))
                Me.colourDGV.ClearSelection()
                Me.grayDGV.ClearSelection()
                Me.extendedColoursRB.Checked = True
            Else
                Me.colourDGV.ClearSelection()
                Me.extendedColourDGV.ClearSelection()
                Me.grayDGV.ClearSelection()
                ColourSpace = "Mix"
                Me.mixerControlsPanel.Visible = True
                If ColourName.StartsWith("#") Then
                    ColourName = ColourName.Replace("#", "")
                End If
                setWorkingColour(initialColourColour)

                ' Loads the mixer sliders with the initial colour's red, green and blue bytes.
                Dim bytes() As Byte = BitConverter.GetBytes(selectedColourPanel.BackColor.ToArgb())
                mColour1TB.Value = bytes(2)
                mColour2TB.Value = bytes(1)
                mColour3TB.value = bytes(0)
                mixerValue.Text = "#FF" &
                        If(mColour1TB.Value < 16, "0", "") & Hex(mColour1TB.Value) &
                        If(mColour2TB.Value < 16, "0", "") & Hex(mColour2TB.Value) &
                        If(mColour3TB.Value < 16, "0", "") & Hex(mColour3TB.Value)
                gridBasedColour = False
                Me.mixerRB.Checked = True
            End If
            setColourSelected(Me.initialColourColour, ColourSpace)
            Me.oldColourPanel.BackColor = initialColourColour
        End If

        ' Overwrites the label with ColourSpace ("Gray", "Mix"), even though the page handlers
        ' wrote "Grays" or "Mixer". okButton_Click accepts both spellings.
        Me.colourPaletteLab.text = ColourSpace

        ' Sizes the form for the page just opened.
        PDColourChooser_Resize(sender, e)
    End Sub

    ''' <summary>
    ''' Empty outputs and -1 tell the caller nothing was chosen.
    ''' </summary>
    Private Sub cancelButton_Click(sender As Object, e As EventArgs) Handles cancelColourButton.Click
        ColourColour.Clear()
        ColourName = ""
        ColourValue = -1
        ColourIndex = -1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the palette label to decide which grid selection supplies ColourIndex.
    ''' </summary>
    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Me.ColourName = Me.selectedColourPanel.BackColor.Name
        If ColourColour.Count = 0 Then
            ColourColour.Add(Me.selectedColourPanel.BackColor)
        End If
        Me.ColourValue = ColourColour(0).ToArgb
        Me.ColourIndex = 999

        Select Case Me.colourPaletteLab.Text
            Case "Extended"
                If Me.extendedColourDGV.SelectedCells.Count > 0 Then
                    ' For example, row 3, column 5 gives 3*32+5 = 101.
                    Me.ColourIndex = extendedColourDGV.SelectedCells(0).RowIndex * 32 + extendedColourDGV.SelectedCells(0).ColumnIndex
                End If
            Case "Grays", "Gray"
                If Me.grayDGV.SelectedRows.Count > 0 Then
                    Me.ColourIndex = Me.grayDGV.SelectedRows(0).Index
                End If
            Case "Mixer", "Mix"
            Case Else
                If Me.colourDGV.SelectedRows.Count > 0 Then
                    Me.ColourIndex = Me.colourDGV.SelectedRows(0).Index
                End If
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the grids, the page buttons and the initial colour so the next Shown starts from an
    ''' empty state.
    ''' </summary>
    Private Sub PDColourChooser_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        rebuildingGrid = True

        Me.colourDGV.Visible = False
        Me.moreColoursPanel.Visible = False
        grayDGV.Visible = False
        Me.mixerControlsPanel.Visible = False

        Me.colourDGV.ClearSelection()
        Me.colourDGV.Rows.Clear()
        Me.extendedColourDGV.ClearSelection()
        grayDGV.ClearSelection()
        grayDGV.Rows.Clear()

        Me.standardColoursRB.Checked = False
        Me.extendedColoursRB.Checked = False
        Me.graysRB.Checked = False
        Me.mixerRB.Checked = False


        Me.initialColourColour = Color.Empty
        rebuildingGrid = False
        Dim removeList As New List(Of Panel)
        ' The panels are copied into a list first, because removing them from Controls inside the
        ' For Each would change the collection being enumerated.
        For Each ctrl As Panel In Me.addColourListPanel.Controls
            removeList.Add(ctrl)
        Next
        For Each obj As Panel In removeList
            addColourListPanel.Controls.Remove(obj)
            obj.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Handles CellEnter. It parses the hidden hex text of the selected cell and makes that colour
    ''' current.
    ''' </summary>
    Private Sub extendedColourDGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles extendedColourDGV.CellEnter
        If rebuildingGrid Or (Not gridBasedColour) Then
            Exit Sub
        End If
        Dim thisDGV As DataGridView = DirectCast(sender, DataGridView)
        If thisDGV.SelectedCells.Count = 1 Then
            ' "#FF1A2B3C" becomes "FF1A2B3C". The substrings at 2, 4 and 6 give red, green and
            ' blue.
            Dim rgbText As String = thisDGV.SelectedCells(0).Value
            If rgbText.StartsWith("#") Then
                rgbText = rgbText.Replace("#", "")
            End If
            Dim hex1 As String = "&H" & rgbText.Substring(2, 2)

            Dim hex2 As String = "&H" & rgbText.Substring(4, 2)

            Dim hex3 As String = "&H" & rgbText.Substring(6, 2)

            ' With late-bound conversion, Visual Basic turns strings such as "&H1A" into Integers,
            ' so the call receives 255, 26, 43, 60.
            setColourSelected(Color.FromArgb("&HFF", hex1, hex2, hex3), "Extended")
            Me.cellColourValue.Text = Me.nameLab.Text

        End If
    End Sub


    ''' <summary>
    ''' Shared by the standard and gray lists, which are told apart by control name.
    ''' </summary>
    Private Sub colourDGV_Mouseup(sender As Object, e As MouseEventArgs) Handles colourDGV.MouseUp, grayDGV.MouseUp
        If rebuildingGrid Or (Not gridBasedColour) Then
            Exit Sub
        End If
        Dim thisDGV As DataGridView = DirectCast(sender, DataGridView)
        If e.Button = MouseButtons.Left Then

            If thisDGV.name = "colourDGV" Then
                If thisDGV.SelectedRows.Count = 1 Then
                    ' The standard list's first column holds the KnownColor name, so FromName
                    ' rebuilds the colour. When not exactly one row is selected, row 0 is used.
                    setColourSelected(Color.FromName(sender.Rows(sender.SelectedRows(0).Index).Cells(0).Value), "Standard")
                Else
                    setColourSelected(Color.FromName(sender.Rows(0).Cells(0).Value), "Standard")
                End If
            Else
                If thisDGV.SelectedRows.Count = 1 Then
                    Dim grayText As String = sender.Rows(sender.SelectedRows(0).Index).Cells(0).Value
                    If grayText.StartsWith("#") Then
                        grayText = grayText.Replace("#", "")
                    End If
                    ' Gray rows hold "#FFxxxxxx" text, which is parsed the same way as an extended
                    ' cell.
                    Dim hex1 As String = "&H" & grayText.Substring(2, 2)
                    Dim hex2 As String = "&H" & grayText.Substring(4, 2)
                    Dim hex3 As String = "&H" & grayText.Substring(6, 2)
                    setColourSelected(Color.FromArgb("&HFF", hex1, hex2, hex3), "Grays")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the page for the checked button and selects a colour from it, then resizes the form.
    ''' </summary>
    Private Sub colourSelectionChanged(sender As Object, e As EventArgs) Handles standardColoursRB.CheckedChanged, extendedColoursRB.CheckedChanged, graysRB.CheckedChanged, mixerRB.CheckedChanged

        Dim tRB As RadioButton = DirectCast(sender, RadioButton)
        ' CheckedChanged fires for the button being unchecked as well, so only the newly checked
        ' one is handled.
        If tRB.Checked = False Then
            Exit Sub
        End If

        Select Case tRB.Name
            Case "standardColoursRB"
                colourPaletteLab.Text = "Standard"
                gridBasedColour = True

                colourDGV.Visible = True
                moreColoursPanel.Visible = False
                grayDGV.Visible = False
                mixerControlsPanel.Visible = False

                If colourDGV.SelectedRows.Count = 1 Then
                    setColourSelected(Color.FromName(colourDGV.Rows(colourDGV.SelectedRows(0).Index).Cells(0).Value), "Standard")
                Else
                    setColourSelected(Color.FromName(colourDGV.Rows(0).Cells(0).Value), "Standard")
                End If
            Case "extendedColoursRB"
                colourPaletteLab.Text = "Extended"
                gridBasedColour = True
                colourDGV.Visible = False
                moreColoursPanel.Visible = True
                grayDGV.Visible = False
                mixerControlsPanel.Visible = False

                ' Makes sure a cell is selected so SelectedCells(0) exists.
                If extendedColourDGV.SelectedCells.Count = 0 Then
                    extendedColourDGV.Rows(0).Cells(0).Selected = True
                End If
                setColourSelected(extendedColourDGV.SelectedCells(0).Style.BackColor, "Extended")
            Case "graysRB"
                colourPaletteLab.Text = "Grays"
                gridBasedColour = True

                colourDGV.Visible = False
                moreColoursPanel.Visible = False
                grayDGV.Visible = True
                mixerControlsPanel.Visible = False


                ' Makes sure a row is selected so SelectedRows(0) exists.
                If grayDGV.SelectedRows.Count = 0 Then
                    grayDGV.Rows(0).Selected = True
                End If
                setColourSelected(grayDGV.SelectedRows(0).Cells(1).Style.BackColor, "Grays")

            Case "mixerRB"
                colourPaletteLab.Text = "Mixer"
                gridBasedColour = False

                colourDGV.Visible = False
                moreColoursPanel.Visible = False
                grayDGV.Visible = False
                mixerControlsPanel.Visible = True

                ' Starts the mixer sliders from the colour currently shown, so switching to the
                ' mixer keeps the colour.
                Dim bytes() As Byte = BitConverter.GetBytes(selectedColourPanel.BackColor.ToArgb())
                mColour1TB.Value = bytes(2)
                mColour2TB.Value = bytes(1)
                mColour3TB.Value = bytes(0)
                mixerValue.Text = "#FF" &
                        If(mColour1TB.Value < 16, "0", "") & Hex(mColour1TB.Value) &
                        If(mColour2TB.Value < 16, "0", "") & Hex(mColour2TB.Value) &
                        If(mColour3TB.Value < 16, "0", "") & Hex(mColour3TB.Value)

                setColourSelected(Me.selectedColourPanel.BackColor, "Mixer")
        End Select
        ' The extended page needs a larger, fixed form size, so layout is redone on every page
        ' change.
        PDColourChooser_Resize(sender, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Lays out the control panel, the pages and the 4-pixel border strips from the current form
    ''' size.
    ''' </summary>
    Private Sub PDColourChooser_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        rebuildingGrid = True
        If resizingInProgress Then
            Exit Sub
        End If
        resizingInProgress = True

        If multiColourSelect Then
            Me.chooserControlsPanel.Width = Me.selectedColourPanel.Width + Me.addColourListPanel.Width + 30
        Else
            Me.chooserControlsPanel.Width = Me.selectedColourPanel.Width + 20
        End If

        If Me.moreColoursPanel.Visible Then

            ' The extended page has a fixed size. The other pages keep the user's height and fix
            ' only the width.
            Me.extendedColourDGV.Width = 32 * 16 + 4
            Me.extendedColourDGV.Height = 32 * 16 + 4
            Me.moreColoursPanel.Width = 32 * 16 + 4 + Me.colour1TB.Width
            Me.moreColoursPanel.Height = Me.extendedColourDGV.Height + Me.extendedColourDGV.Top + 4
            Me.Width = Me.moreColoursPanel.Left + Me.moreColoursPanel.Width + 42 + Me.chooserControlsPanel.Width
            Me.Height = Me.moreColoursPanel.Top + Me.moreColoursPanel.Height + 20
        Else
            Me.Width = Me.colourDGV.Left + Me.colourDGV.Width + 42 + Me.chooserControlsPanel.Width
        End If
        Me.chooserControlsPanel.Height = Me.Height - Me.chooserControlsPanel.Top - 40

        ' The four working-colour panels form a border around the form in the selected colour.
        Me.workingColourPanelLeft.Height = Me.Height
        Me.workingColourPanelTop.Width = Me.Width
        Me.workingColourPanelRight.Height = Me.Height
        Me.workingColourPanelRight.Left = Me.width - 4
        Me.workingColourPanelRight.Width = 4
        Me.workingColourPanelBottom.Width = Me.Width
        Me.workingColourPanelBottom.Top = Me.height - 4
        Me.workingColourPanelBottom.height = 4

        Me.chooserControlsPanel.Left = Me.Width - Me.chooserControlsPanel.Width - 20
        Me.addColourListPanel.Height = Me.chooserControlsPanel.Height - Me.addColourListPanel.Top - 4
        Me.colourDGV.Height = Me.Height - Me.colourDGV.Top - 60
        Me.mixerControlsPanel.Height = Me.Height - Me.moreColoursPanel.Top - 60
        For Each mTB As TrackBar In {Me.mColour1TB, Me.mColour2TB, Me.mColour3TB}
            mTB.Height = Me.mixerControlsPanel.Height - mTB.Top - 20
        Next
        Me.grayDGV.Height = Me.Height - Me.grayDGV.Top - 60
        resizingInProgress = False
        rebuildingGrid = False
    End Sub

    ''' <summary>
    ''' Pressing on the form, the left strip or the top strip starts a drag that moves the window.
    ''' </summary>
    Private Sub PDColourChooser_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, workingColourPanelLeft.MouseDown, workingColourPanelTop.MouseDown
        mouselocation = e.Location
    End Sub

    Private Sub PDColourChooser_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, workingColourPanelLeft.MouseMove, workingColourPanelTop.MouseMove
        If e.Button = MouseButtons.Left Then
            Dim deltaX As Integer = e.Location.X - mouselocation.X
            Dim deltaY As Integer = e.Location.Y - mouselocation.Y
            ' mouselocation stays at the press point, so each move shifts the form by the
            ' pointer's offset from it.
            Me.Location = New Point(Me.Location.X + deltaX, Me.Location.Y + deltaY)
        End If
    End Sub
    Private Sub PDColourChooser_MouseDown2(sender As Object, e As MouseEventArgs) Handles workingColourPanelBottom.MouseDown
        mouselocation = e.Location
    End Sub

    ''' <summary>
    ''' Dragging the bottom strip resizes the form, except on the extended page, whose size is
    ''' fixed.
    ''' </summary>
    Private Sub PDColourChooser_MouseMove2(sender As Object, e As MouseEventArgs) Handles workingColourPanelBottom.MouseMove
        If e.Button = MouseButtons.Left And (Not moreColoursPanel.Visible) Then
            Dim deltaX As Integer = e.Location.X - mouselocation.X
            Dim deltaY As Integer = e.Location.Y - mouselocation.Y
            Me.Width += deltaX
            Me.height += deltaY
        End If
    End Sub
    ''' <summary>
    ''' The resize cursor is shown only where resizing is allowed.
    ''' </summary>
    Private Sub PDColourChooser_MouseHover(sender As Object, e As EventArgs) Handles workingColourPanelBottom.MouseHover
        If Not moreColoursPanel.Visible Then

            Me.Cursor = Cursors.SizeNS
        End If
    End Sub
    Private Sub PDColourChooser_MouseLeave(sender As Object, e As EventArgs) Handles workingColourPanelBottom.MouseLeave
        Me.cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Parses the "#FFRRGGBB" text in mixerValue the same way as the grid handlers and selects that
    ''' colour.
    ''' </summary>
    Private Sub mixerPanel_click(sender As Object, e As EventArgs)
        Dim mText As String = Me.mixerValue.Text
        If mText.StartsWith("#") Then
            mText = mText.Replace("#", "")
        End If

        Dim hex1 As String = "&H" & mText.Substring(2, 2)

        Dim hex2 As String = "&H" & mText.Substring(4, 2)

        Dim hex3 As String = "&H" & mText.Substring(6, 2)

        setColourSelected(Color.FromArgb("&HFF", hex1, hex2, hex3), "Mixer")

    End Sub

    ''' <summary>
    ''' Shared by the five range buttons. It rebuilds the extended grid for the newly checked range
    ''' and selects its top-left cell.
    ''' </summary>
    Private Sub rgbRedRB_CheckedChanged(sender As Object, e As EventArgs) Handles rgbRedRB.CheckedChanged, rgbGreenRB.CheckedChanged, rgbBlueRB.CheckedChanged, lightToDarkRB.CheckedChanged, darkToLightRB.CheckedChanged
        If rebuildingGrid Then
            Exit Sub
        End If

        ' The button being unchecked also raises this event, so only the checked one triggers a
        ' rebuild.
        If DirectCast(sender, RadioButton).Checked Then
            rebuildMoreColoursGrid(sender.name)
        End If
        Me.colour1TB.Value = 255
        Me.extendedColourDGV.Rows(0).Cells(0).Selected = True
        setColourSelected(Me.extendedColourDGV.Rows(0).Cells(0).Style.BackColor, "Extended")
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with the new fixed-channel value for whichever range is checked, then
    ''' selects cell (0,0).
    ''' </summary>
    Private Sub colour1TB_Scroll(sender As Object, e As EventArgs) Handles colour1TB.Scroll
        If rebuildingGrid Then
            Exit Sub
        End If

        For Each rTB As RadioButton In {Me.rgbRedRB, Me.rgbGreenRB, Me.rgbBlueRB, Me.darkToLightRB, Me.lightToDarkRB}
            If rTB.Checked Then
                rebuildMoreColoursGrid(rTB.Name)
            End If
        Next
        Me.extendedColourDGV.Rows(0).Cells(0).Selected = True
        setColourSelected(Me.extendedColourDGV.Rows(0).Cells(0).Style.BackColor, "Extended")
    End Sub

    ''' <summary>
    ''' Builds the colour from the three sliders. The hex labels show the values without padding, so
    ''' 10 shows as "A".
    ''' </summary>
    Private Sub mColour_Scroll(sender As Object, e As EventArgs) Handles mColour1TB.Scroll, mColour2TB.Scroll, mColour3TB.Scroll
        setWorkingColour(Color.FromArgb(255, mColour1TB.Value, mColour2TB.Value, mColour3TB.Value))
        mixerValue.Text = "#FF" & If(mColour1TB.Value < 16, "0", "") & Hex(mColour1TB.Value) & If(mColour2TB.Value < 16, "0", "") & Hex(mColour2TB.Value) & If(mColour3TB.Value < 16, "0", "") & Hex(mColour3TB.Value)
        redHexLab.Text = Hex(mColour1TB.Value)
        greenHexLab.Text = Hex(mColour2TB.Value)
        blueHexLab.Text = Hex(mColour3TB.Value)

    End Sub

    ''' <summary>
    ''' Appends the selected colour to ColourColour and adds a matching 20-pixel swatch panel to the
    ''' list.
    ''' </summary>
    Private Sub addButton_Click(sender As Object, e As EventArgs) Handles addButton.Click
        Dim addColour As New Panel
        ' Adding a duplicate needs confirmation. Answering No leaves both the list and the panel
        ' unchanged.
        If ColourColour.Contains(Me.selectedColourPanel.BackColor) Then
            Dim answer As MsgBoxResult = MsgBox("This colour is already in collection - do you want to add it again?", vbYesNo, "Colour present")
            If answer = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ColourColour.Add(Me.selectedColourPanel.BackColor)

        addColour.Name = "Colour_" & addColourNameCount
        addColourNameCount += 1
        ' Swatches are stacked 22 pixels apart, so the third colour sits at top 46.
        addColour.Top = (ColourColour.Count - 1) * 22 + 2
        addColour.Height = 20
        addColour.Width = Me.addColourListPanel.Width
        addColour.Left = 0
        addColour.BackColor = Me.selectedColourPanel.BackColor

        addColourListPanel.Controls.Add(addColour)
        Me.oldColourPanel.BackColor = Me.selectedColourPanel.BackColor
        ' Each swatch gets the same right-click handler as the list panel.
        AddHandler addColour.MouseDown, AddressOf addColourListPanel_MouseDown

    End Sub

    ''' <summary>
    ''' Stores the clicked control's name in the menu's Tag so the menu item handler can find the
    ''' swatch. A click on the list panel itself stores a name that matches no swatch.
    ''' </summary>
    Private Sub addColourListPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles addColourListPanel.MouseDown
        If e.Button = MouseButtons.Right Then
            Me.addColourContextMenuStrip.Tag = sender.name
            Me.addColourContextMenuStrip.show(Cursor.position)
        End If
    End Sub

    ''' <summary>
    ''' The menu item is identified by whether its name contains "delete". Every other item replaces
    ''' the swatch's colour with the selected one.
    ''' </summary>
    Private Sub addColourContextMenuStrip_Click(sender As Object, e As EventArgs) Handles deleteAddColourToolStripMenuItem.Click, setCurrentAddColourToolStripMenuItem.Click
        If sender.name.tolower.contains("delete") Then
            For Each vertIndex As Panel In addColourListPanel.Controls
                If vertIndex.Name = addColourContextMenuStrip.Tag Then
                    ' List.Remove drops the first entry equal to the swatch colour, which keeps
                    ' the same values even when duplicates exist.
                    ColourColour.Remove(vertIndex.BackColor)
                    addColourListPanel.Controls.Remove(vertIndex)
                    ' Stops enumerating at once, because Controls has just changed.
                    Exit For

                End If
            Next
            ' Restacks the remaining swatches in Controls order so no gap is left.
            Dim newpos As Integer = 0
            For Each vertIndex As Panel In addColourListPanel.Controls
                vertIndex.Top = newpos * 22 + 2
                newpos += 1
            Next
        Else
            For Each vertIndex As Panel In addColourListPanel.Controls
                If vertIndex.Name = addColourContextMenuStrip.Tag Then
                    If ColourColour.Contains(Me.selectedColourPanel.BackColor) Then
                        Dim answer As MsgBoxResult = MsgBox("This colour is already in collection - do you want to add it again?", vbYesNo, "Colour present")
                        If answer = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                    ' IndexOf finds the first entry equal to the swatch's colour and replaces it
                    ' with the selected colour.
                    ColourColour(ColourColour.IndexOf(vertIndex.BackColor)) = Me.selectedColourPanel.BackColor
                    vertIndex.BackColor = Me.selectedColourPanel.BackColor
                    Exit For

                End If
            Next
        End If
    End Sub
End Class
