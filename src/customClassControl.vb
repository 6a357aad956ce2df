Public Class customClassControl
    ''' <summary>
    ''' True between the Add New Rule click and the next Update click.
    ''' </summary>
    Dim addClassMode As Boolean
    Dim definitionsSaved As Boolean = True
    ''' <summary>
    ''' Holds uppercased names, while the two lookups below are keyed by the names as read from the
    ''' files.
    ''' </summary>
    Dim localCustomClassList As New List(Of String) 'list of custom class names (classname.extension) found in the custom class files
    Dim localCustomClassDescriptions As New Hashtable ' lookup of classname.extension to object containing custom class names and elements
    Dim localClassFileLookup As New Hashtable ' lookup of classname.extension to file name

    Dim selectionChanging As Boolean = False

    ''' <summary>
    ''' Either "All" or the short name of the rules file whose rules are loaded in the grid.
    ''' </summary>
    Dim currentFolderView As String = "All"
    ''' <summary>
    ''' Short names of the files that a rule was deleted from since the last load.
    ''' </summary>
    Dim filesWithDeletions As New List(Of String)

    Private Function newDefinitionsCheck() As Boolean
        ' Build a list of rows containing a newly added class
        ' (using addnewDefinition button)
        ' Return TRUE if unsaved yet

        Dim unsavedLines As New List(Of String)

        For Each newLine As DataGridViewRow In Me.customControlsDGV.Rows
            ' A row added by the Update button in add mode has Changed = "Yes" and a blank
            ' Filename until it is written. Edited rows keep their file name, so they are not
            ' counted here.
            If newLine.Cells(8).Value.ToString = "Yes" And newLine.Cells(7).Value.ToString = "" Then
                ' enter the class name .subclass, the item components and descriptor into the array
                unsavedLines.Add(newLine.Cells(1).Value.ToString)
            End If
        Next

        newDefinitionsCheck = (unsavedLines.Count <> 0)


    End Function
    Function hasThisfileChanged(thisfileName As String) As Boolean
        ' Returns TRUE if any line has Changed set to Yes and filename = this filename
        ' ie the file contains changes tht must be saved

        Dim changedLines As Boolean = filesWithDeletions.Contains(thisfileName)

        For Each changedLine As DataGridViewRow In Me.customControlsDGV.Rows
            ' Stops at the first changed row of the file.
            If changedLine.Cells(7).Value.ToString = thisfileName AndAlso changedLine.Cells(8).Value.ToString = "Yes" Then
                ' file has changed
                changedLines = True
                Exit For
            End If

        Next

        hasThisfileChanged = changedLines

    End Function
    Public Sub updateExampleHeading()

        ' put together a sample currentHeading based on the current settings
        ' to be displayed in the UpdateExampleHeading box

        Dim CLASS_EXTENSION As String
        Dim ELEMENT_1 As String
        Dim ELEMENT_2 As String
        Dim headingText As String = ""

        ELEMENT_1 = ""
        ELEMENT_2 = ""

        Select Case subClassComboBox.Text
            Case "<SUBCLASS>"
                CLASS_EXTENSION = "SUBCLASS"
            Case "<FIELD>"
                CLASS_EXTENSION = "<Metric or field>"
            Case "<ITEM>"
                CLASS_EXTENSION = "<Item>"
            Case Else
                CLASS_EXTENSION = ""
        End Select

        Select Case item1ComboBox.Text
            Case "<FIELD>"
                ELEMENT_1 = "<Metric or field>"
            Case "<ITEM>"
                ELEMENT_1 = "<Item>"
        End Select

        Select Case item2ComboBox.Text
            Case "<FIELD>"
                ELEMENT_2 = "<Metric or field>"
            Case "<ITEM>"
                ELEMENT_2 = "<Item>"
            Case Else
                ELEMENT_2 = ""
        End Select

        ' For example, class CPU, extension <FIELD>, first part <ITEM> and no second part give
        ' "[CPU.<Metric or field>]<Item> ", with a trailing space because the separator is always
        ' added.
        headingText = "[" _
                    & newClassNameTB.Text _
                    & If(CLASS_EXTENSION <> "", "." & CLASS_EXTENSION, "") _
                    & "]" _
                    & ELEMENT_1 _
                    & " " _
                    & ELEMENT_2

        exampleHeading.Text = headingText
    End Sub
    Private Sub checkItemType()

        '
        ' if the text <ITEM> appears in the combos then set the itemTypeTB to visible
        '
        If subClassComboBox.Text = "<ITEM>" Or item1ComboBox.Text = "<ITEM>" Or item2ComboBox.Text = "<ITEM>" Then
            itemTypeTB.Visible = True
            itemLabel.Visible = True

        Else
            ' The item type text is discarded once no combo holds <ITEM>, so a title is only kept
            ' for rules that have an item part.
            itemTypeTB.Text = ""
            itemTypeTB.Visible = False
            itemLabel.Visible = False
        End If

    End Sub
    Private Sub rebuildCustomClassFormElements()

        ' Load all custom class objects into the dataGrid
        customControlsDGV.Rows.Clear()

        ' Rebuild the localclassdefinitions into the grid control
        For Each lineClass As String In localCustomClassList

            Dim lineClassElement As String = ""

            ' Nine slots, 0 to 8, one per grid column: heading, class, extension, first part,
            ' second part, item text, file line, filename, changed.
            Dim nextLineOfDGV(8) As String

            ' Rebuild all the rest of the dgv items from the definitions and localclass file
            If lineClass <> "" Then
                Dim thisClass As T4_Viewer.common_data.t4ClassDescriptor = localCustomClassDescriptions.Item(lineClass)

                'Reformat the definitions as  in the  input file
                '

                Dim subClass As String = ""
                Dim thisItemElement1 As String = ""
                Dim thisItemElement2 As String = ""

                ' Select Case True takes the first case that matches. The subclass test wins over
                ' the field test, which wins over the item test, when several sources hold the
                ' same value.
                Select Case True
                    Case (thisClass.t4SubClass = "dc1")
                        subClass = "SUBCLASS"

                    Case (thisClass.t4FieldSource = "dc1")
                        subClass = "field"

                    Case (thisClass.t4ItemSource = "dc1")
                        subClass = "item"

                    Case Else
                        subClass = ""
                End Select

                Select Case True
                    Case (thisClass.t4FieldSource = "dc2.1")
                        thisItemElement1 = "<FIELD>"

                    Case (thisClass.t4ItemSource = "dc2.1")
                        thisItemElement1 = "<ITEM>"

                    Case Else
                        thisItemElement1 = ""
                End Select

                Select Case True
                    Case (thisClass.t4FieldSource = "dc2.2")
                        ' The leading space makes the heading in cell 0 read as "<FIELD> <ITEM>".
                        ' The space is trimmed off for the part cells 3 and 4.
                        thisItemElement2 = " <FIELD>"

                    Case (thisClass.t4ItemSource = "dc2.2")
                        thisItemElement2 = " <ITEM>"

                    Case Else
                        thisItemElement2 = ""

                End Select

                ' if either element contains one of the ITEM constructs, get the itemTitle from the class descriptor

                If thisItemElement1.Contains("ITEM") Or thisItemElement2.Contains("ITEM") Then
                    lineClassElement = thisClass.itemTitle
                Else
                    lineClassElement = ""
                End If

                ' now build the row from the components

                nextLineOfDGV(0) = "[" & thisClass.t4Classname & If(subClass <> "", "." & subClass, "") & "]" & thisItemElement1 & If(thisItemElement2 <> "", thisItemElement2, "")
                nextLineOfDGV(1) = lineClass.Trim ' given class name
                ' Shown as the extension combo holds it: "<FIELD>", "<ITEM>" or "SUBCLASS".
                nextLineOfDGV(2) = If(subClass = "field" Or subClass = "item", "<" & subClass.ToUpper & ">", subClass)
                nextLineOfDGV(3) = thisItemElement1.Trim
                nextLineOfDGV(4) = thisItemElement2.Trim
                nextLineOfDGV(5) = lineClassElement.Trim
                nextLineOfDGV(6) = buildFileDescriptorEntry(lineClass, subClass, thisItemElement1, thisItemElement2, lineClassElement)
                nextLineOfDGV(7) = localClassFileLookup(lineClass)
                nextLineOfDGV(8) = "No" ' set changed field to NO

                ' The cells are filled before the row joins the grid (Mono's Rows.Add(values) adds
                ' the row, and raises SelectionChanged, before it sets the values).
                Dim newRow As New DataGridViewRow
                newRow.CreateCells(customControlsDGV, nextLineOfDGV)
                customControlsDGV.Rows.Add(newRow)

            End If

        Next


    End Sub
    Private Sub saveDefinitions(fileName As String, originalFile As Boolean)

        Dim customClassFile As IO.StreamWriter

        Dim absoluteLocation As String

        ' write the file to rootFolder (root location for the csv file)
        ' Need to generate a filename if this is input - otherwise filename is given as param
        '

        If common_data.rootFolder <> "" Then
            absoluteLocation = common_data.rootFolder & "\T4_Custom_Classes"
        Else
            absoluteLocation = "\T4_Custom_Classes"
        End If

        'Check to see if the Custom Class Folder exists
        If Not IO.Directory.Exists(absoluteLocation) Then
            ' If not create it
            IO.Directory.CreateDirectory(absoluteLocation)
        End If

        Dim absoluteFilename As String
        Dim answer As MsgBoxResult

        ' Write the custom classes array to file
        If fileName = "" Then
            ' new file - create a new filename ask user for input
            saveCustomeClassFileDialog.AddExtension = True
            saveCustomeClassFileDialog.DefaultExt = "t4cc"
            saveCustomeClassFileDialog.InitialDirectory = absoluteLocation
            absoluteFilename = ""
            ' Loops until a name is accepted or the user cancels. The two sentinels, "" for ask
            ' again and "*" for give up, must stay distinct from any real path.
            While absoluteFilename = ""
                Dim savefileevent As DialogResult = saveCustomeClassFileDialog.ShowDialog

                If savefileevent = DialogResult.OK Then
                    absoluteFilename = saveCustomeClassFileDialog.FileName
                    If IO.File.Exists(absoluteFilename) Then
                        answer = MsgBox("File already exists - overwrite?", vbYesNoCancel, "Overwrite")
                        If answer = vbNo Then
                            absoluteFilename = ""
                        ElseIf answer = vbCancel Then
                            absoluteFilename = "*"
                        End If

                    End If
                Else
                    ' dialog cancelled - do not save
                    absoluteFilename = "*"
                End If
            End While

        Else
            ' use filename given
            ' Build path to file using root folder etc
            absoluteFilename = absoluteLocation & "\" & fileName
        End If

        ' "*" means the user cancelled, either in the dialog or at the overwrite question, and
        ' nothing is written. A blank name means No was picked at the overwrite question, and the
        ' While loop shows the dialog again.
        If absoluteFilename <> "*" Then
            ' positive answer to overwrite
            customClassFile = New IO.StreamWriter(absoluteFilename)

            customClassFile.WriteLine("T4 CUSTOM CLASSES")
            customClassFile.WriteLine("-----------------")
            customClassFile.WriteLine("The following entries define 'CUSTOM CLASSES'")
            customClassFile.WriteLine("To translate a heading in the CSV file Like ")
            customClassFile.WriteLine("    [CLASS.EXTENSION]<part1> <part2>")
            customClassFile.WriteLine("The Format here Is  CLASS|EXTENSION|<part1>^<part2>|<Name of item>")
            customClassFile.WriteLine("   Class                 ... Is the first part (i.e. before the first ('.') of the Category/Class name which Is the text inside the square brackets of the heading")
            customClassFile.WriteLine("   EXTENSION             ... anything after the first '.' in the class name")
            customClassFile.WriteLine("   <part1> <part2>        ... the order Of fields And items after the classname.  These can be either 'field' or 'item'")
            customClassFile.WriteLine("   <Name of Item>        ... Is plain text that will be used as a title for the item selector list")
            customClassFile.WriteLine("Note that the Class name Is Case insensitive - but For clarity it Is better To specify uppercase here.")
            customClassFile.WriteLine("EXTENSION can be")
            customClassFile.WriteLine(vbTab & "NULL means Nothing")
            customClassFile.WriteLine(vbTab & "Sub or() SUBCLASS means a subclass")
            customClassFile.WriteLine(vbTab & "field")
            customClassFile.WriteLine("    item")
            customClassFile.WriteLine("<partn> can be")
            customClassFile.WriteLine(vbTab & "field")
            customClassFile.WriteLine("    item")
            customClassFile.WriteLine("    Empty")
            customClassFile.WriteLine("Where....")
            customClassFile.WriteLine("    field means a sample type / metric")
            customClassFile.WriteLine("    item means a device/node/cpu/ Or anything Else that will go In the Item selector.  Item is always a single word.")
            customClassFile.WriteLine("-----------------")
            customClassFile.WriteLine("")

            ' Cycle through the dgv and replicate all lines belonging to file in the call to the file
            For Each dgvrow As DataGridViewRow In customControlsDGV.Rows
                ' With originalFile False every row goes into the one new file. With True only
                ' rows whose Filename cell equals fileName are written, so saveDefinitions("",
                ' True) writes just the rows added this session, whose Filename cell is still
                ' blank.
                If dgvrow.Cells(7).Value.ToString = fileName Or originalFile = False Then
                    customClassFile.WriteLine("---Custom Class = " & dgvrow.Cells(6).Value.ToString)

                End If

            Next

            customClassFile.Close()
        End If

    End Sub



    Private Sub customClassControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim customClassFolder As String = ""

        subClassComboBox.Items.Clear()

        subClassComboBox.Items.Add("")
        subClassComboBox.Items.Add("SUBCLASS")
        subClassComboBox.Items.Add("<FIELD>")
        subClassComboBox.Items.Add("<ITEM>")

        item1ComboBox.Items.Clear()
        ' The first part has no blank entry, so a rule always has at least one of field or item
        ' after the class.
        item1ComboBox.Items.Add("<FIELD>")
        item1ComboBox.Items.Add("<ITEM>")

        item2ComboBox.Items.Clear()
        item2ComboBox.Items.Add("")
        item2ComboBox.Items.Add("<FIELD>")
        item2ComboBox.Items.Add("<ITEM>")

        customControlsDGV.DefaultCellStyle.SelectionBackColor = common_data.selectedItemBackgroundColour
        customControlsDGV.DefaultCellStyle.SelectionForeColor = Color.Black

        availableRulesFilesListBox.Items.Clear()


        If common_data.rootFolder <> "" Then
            customClassFolder = common_data.rootFolder & "\T4_Custom_Classes"
        Else
            ' rootFolder is empty here, and IO.Directory.Exists("") is false, so no files are
            ' listed or loaded.
            customClassFolder = common_data.rootFolder
        End If

        localCustomClassDescriptions.Clear()
        localCustomClassList.Clear()
        localClassFileLookup.Clear()
        filesWithDeletions.Clear()

        ' Get all installed Rules files from the T4_Custom folder
        If IO.Directory.Exists(customClassFolder) Then
            ' Get a list of files containing Custom Classes
            ' Load them into the list and read them into the Class definitions file


            Dim customClassFilesDirectoryInfo As New IO.DirectoryInfo(customClassFolder & "\")
            Dim customClassFilenames() As String

            customClassFilenames = IO.Directory.GetFiles(customClassFolder & "\", "*.t4cc")

            For Each sourceFileName As String In customClassFilenames

                ' for each custom class definitions file -  extract the names and define the custom class

                Dim thisShortFilename As String = IO.Path.GetFileName(sourceFileName)
                availableRulesFilesListBox.Items.Add(thisShortFilename)

                Dim returnedData As Hashtable = common_code.getCustomClassDefinitions(sourceFileName)

                For Each keyName As String In returnedData.Keys
                    Dim loopClassingObject As common_data.t4ClassDescriptor
                    loopClassingObject = returnedData.Item(keyName)


                    ' first time only a new classname entered ip to the classname array
                    If localCustomClassDescriptions.Contains(keyName) = False Then
                        localCustomClassDescriptions.Add(keyName, loopClassingObject)
                    End If

                    If localClassFileLookup.Contains(keyName) = False Then
                        localClassFileLookup.Add(keyName, thisShortFilename)
                    End If

                    ' The name list holds uppercase names, so names that differ only by case
                    ' appear once in the grid.
                    If localCustomClassList.Contains(keyName.ToUpper) = False Then
                        localCustomClassList.Add(keyName.ToUpper)
                    End If
                Next

            Next

        End If
        '
        ' Now load all custom class definitions to the DGV
        '
        rebuildCustomClassFormElements()

        currentFolderView = "All"
        allRulesRB.Checked = True


        ' Set the FORM flags
        '
        addClassMode = False
        definitionsSaved = True
        selectionChanging = False

        ' Applies the minimum size and the grid and list layout once, before the first user
        ' resize.
        Call customClassControl_Resize(sender, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' For example, " &lt;FIELD&gt;" becomes "field".
    ''' </summary>
    Private Function stripElement(origString As String) As String

        ' Remove all brackets and zap to lower case
        ' Return the trimmed string

        Return origString.Replace("<", "").Replace(">", "").ToLower.Trim
    End Function
    ''' <summary>
    ''' Builds one file line, classname|extension|element1^element2|title. For example ("DISK", "",
    ''' "&lt;ITEM&gt;", "&lt;FIELD&gt;", "Disks") gives "DISK|NULL|item^field|Disks", and ("CPU",
    ''' "&lt;FIELD&gt;", "&lt;ITEM&gt;", "", "Cpu") gives "CPU|field|item^|Cpu". The title is not
    ''' stripped.
    ''' </summary>
    Private Function buildFileDescriptorEntry(className As String, classExtension As String, element1 As String, element2 As String, titleText As String) As String

        ' parameters are as in the file
        ' Given the classname the rule number and the definition, return a line that can be written out to file as a class definition
        Dim returnString As String

        ' Return string is classname|extension|element1^element2|titleText
        '
        ' class name
        ' extension      if extension is blank then NULL
        ' element1
        '    ^element2   the "^" is written even when element2 is blank, as the reader needs it
        ' titleText
        ' t4ClassDescriptor matches "SUBCLASS" in upper case and "field" / "item" in lower case.
        returnString = className _
                    & "|" _
                    & If(classExtension = "", "NULL", If(stripElement(classExtension) = "subclass", "SUBCLASS", stripElement(classExtension))) _
                    & "|" _
                    & stripElement(element1) _
                    & "^" & stripElement(element2) _
                    & "|" _
                    & titleText

        buildFileDescriptorEntry = returnString

    End Function

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click

        '
        ' Capture any added definitions for new classes (addnewDefinivion button) and
        ' put them in a variable that is passed to savedefinitions
        '
        ' savedefinitions sets the 'absolutefilename' variable by asking the user for it if it is blank
        '
        ' If definitionsSaved = False Then give the user a message, give them the chance to save and close or just close showing the Changed field
        '

        If definitionsSaved = False Then
            Dim answer As MsgBoxResult
            answer = MsgBox("Defintions have been added or changed - do you want to save them before continuing?", vbYesNoCancel, "Save Changes")
            Select Case answer
                Case MsgBoxResult.Yes
                    ' set the file directory
                    ' You can only save this way with root dir - so if it is blank prompt for it

                    '
                    ' Get the name of the file to save:
                    ' ask the user if they want to save in the current file or in a new file
                    '
                    If MsgBox("Save in original files?", vbYesNo, "Save as original file?") = vbYes Then
                        'save all changed files from the original files 
                        '   first find the files that have been changed
                        For Each changedFile As String In availableRulesFilesListBox.Items
                            If hasThisfileChanged(changedFile) Then
                                ' Save this file in the original file
                                saveDefinitions(changedFile, True)
                            End If
                        Next

                        ' save any new definitions in a new file
                        If newDefinitionsCheck() Then
                            saveDefinitions("", True)
                        End If

                    Else
                        ' write out to a new file
                        saveDefinitions("", False)
                    End If

                ' No closes without saving. Cancel stays on the form.
                Case MsgBoxResult.No, MsgBoxResult.OK
                    'Just exit
                Case Else
                    ' Cancel the exit
                    Exit Sub

            End Select
        End If
        Me.Close()

    End Sub
    Private Sub cancelExitButton_Click(sender As Object, e As EventArgs) Handles cancelExitButton.Click

        '
        ' cancelExitButton - just close the form
        '
        Me.Close()

    End Sub

    Private Sub subClassComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles subClassComboBox.SelectedIndexChanged

        ' When the subclass is changed to <FIELD> then see if item1Combo or item2Combo is <FIELD> and if so blank it
        ' If it is <ITEM> then see if item1combo or item2combo is <ITEM> and if so blank it
        '

        If subClassComboBox.SelectedItem = "<FIELD>" Then
            If item1ComboBox.SelectedItem = "<FIELD>" Then
                item1ComboBox.Text = ""
            End If

            If item2ComboBox.SelectedItem = "<FIELD>" Then
                item2ComboBox.Text = ""
            End If

        ElseIf subClassComboBox.SelectedItem = "<ITEM>" Then
            If item1ComboBox.SelectedItem = "<ITEM>" Then
                item1ComboBox.Text = ""
            End If

            If item2ComboBox.SelectedItem = "<ITEM>" Then
                item2ComboBox.Text = ""
            End If
        End If


        ' Toggle visibility of the table if <ITEM> is present
        checkItemType()

        ' Update exampleheading
        updateExampleHeading()

    End Sub


    Private Sub item1ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles item1ComboBox.SelectedIndexChanged

        ' When item1 is changed to <FIELD> then see if subClassCombo or item2Combo is <FIELD> and if so blank it
        ' If it is <ITEM> then see if subsclasscombo or item2combo is <ITEM> and if so blank it
        '
        ' Do not process this if selectionchanging is true (in the process of changing)
        ' Toggle visibility of the table if <ITEM> is present
        '
        If selectionChanging = False Then
            ' Same exclusivity rule as for the subclass combo. Blanking another combo fires that
            ' combo's handler in turn.
            If item1ComboBox.SelectedItem = "<FIELD>" Then
                ' set subclass to "" if it is <FIELD>
                If subClassComboBox.SelectedItem = "<FIELD>" Then
                    subClassComboBox.Text = ""
                End If
                ' set item2 to "" if it is <FIELD>
                If item2ComboBox.SelectedItem = "<FIELD>" Then
                    item2ComboBox.Text = ""
                End If

            ElseIf item1ComboBox.SelectedItem = "<ITEM>" Then
                ' set subclass to "" if it is <ITEM>
                If subClassComboBox.SelectedItem = "<ITEM>" Then
                    subClassComboBox.Text = ""
                End If

                ' set item2 to "" if it is <ITEM>
                If item2ComboBox.SelectedItem = "<ITEM>" Then
                    item2ComboBox.Text = ""
                End If
            End If

            ' Toggle visibility of the table if <ITEM> is present
            checkItemType()
            ' Update exampleheading
            updateExampleHeading()
        End If
    End Sub

    Private Sub item2ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles item2ComboBox.SelectedIndexChanged

        '
        ' When item2 is changed to <FIELD> then see if item1Combo or subclassCombo is <FIELD> and if so blank it
        ' If it is <ITEM> then see if item1combo or subsclasscombo is <ITEM> and if so blank it
        ' Do not process this if selectionchanging is true
        ' Toggle visibility of the TABLE if <ITEM> is present
        '

        If selectionChanging = False Then
            ' Same exclusivity rule, seen from the second part.
            If item2ComboBox.SelectedItem = "<FIELD>" Then
                If item1ComboBox.SelectedItem = "<FIELD>" Then
                    item1ComboBox.Text = ""
                End If
                If subClassComboBox.SelectedItem = "<FIELD>" Then
                    subClassComboBox.Text = ""
                End If
            ElseIf item2ComboBox.SelectedItem = "<ITEM>" Then
                If item1ComboBox.SelectedItem = "<ITEM>" Then
                    item1ComboBox.Text = ""
                End If
                If subClassComboBox.SelectedItem = "<ITEM>" Then
                    subClassComboBox.Text = ""
                End If
            End If

            ' Toggle visibility of the table if <ITEM> is present
            checkItemType()
            ' Update exampleheading
            updateExampleHeading()
        End If
    End Sub
    Private Sub addDefinitionButton_Click(sender As Object, e As EventArgs) Handles addDefinitionButton.Click
        '
        ' Set the name to default for CLASSNAME.EXTENSION where EXTENSION can be null
        ' show all components = ""
        ' Show newclassname with a default value and make it editable
        ' show the addnewrulebutton (setting definitionsSaved = False)
        ' Set the add new classflag
        ' Focus the labels
        ' When the OK button is clicked,test that newclassname is not blank
        ' unset the add new classflag
        '
        classNameLab.Text = "CLASSNAME"
        subClassComboBox.Text = ""
        item1ComboBox.Text = ""
        item2ComboBox.Text = ""
        itemTypeTB.Text = ""

        newClassNameTB.Text = ""
        newClassNameTB.Visible = True
        ' Keeps the add button hidden until Update finishes the add, so only one new rule is being
        ' built at a time.
        addClassMode = True

        addDefinitionButton.Visible = False

        newClassNameTB.Select()

    End Sub
    Private Sub updateButton_Click(sender As Object, e As EventArgs) Handles updateButton.Click
        '
        ' If addnewclassflag is set then
        '       Add a new class string to the customcontrolsDGV
        '       set it to be selected
        '       unset local newClassName
        '
        ' Else
        '       Change both the returning objects in the localCustomClass to the new name (classname.extension)
        '       Change both the returning properties of the returning objects to the new properties
        '       Update the currently selected row in the customcontrolsDGV with the new name and properties
        '           (cell value = <new string>
        ' End If
        '
        ' Update the currently selected row in the customControlsDGV with the new name and properties
        ' unset local newClassname
        ' Check to see if TABLE needs to be visible
        ' Enable add new rule button
        '
        ' Unset addClassMode and hide the local newClass object
        If addClassMode Then
            addClassMode = False
            newClassNameTB.Visible = False
            addDefinitionButton.Visible = True

            '
            ' build the line for the DGV from the selected components etc calling it nextLineDGV
            '
            Dim nextLineOfDGV(8) As String

            nextLineOfDGV(0) = "[" & newClassNameTB.Text & If(subClassComboBox.Text <> "", "." & subClassComboBox.Text, "") & "]" & item1ComboBox.Text & If(item2ComboBox.Text <> "", item2ComboBox.Text, "")
            nextLineOfDGV(1) = newClassNameTB.Text ' given class name
            classNameLab.Text = newClassNameTB.Text
            nextLineOfDGV(2) = subClassComboBox.Text
            nextLineOfDGV(3) = item1ComboBox.Text
            nextLineOfDGV(4) = item2ComboBox.Text
            nextLineOfDGV(5) = itemTypeTB.Text
            nextLineOfDGV(6) = buildFileDescriptorEntry(newClassNameTB.Text _
                                                        , subClassComboBox.Text _
                                                        , item1ComboBox.Text _
                                                        , item2ComboBox.Text _
                                                        , itemTypeTB.Text)
            ' The blank Filename together with Changed = "Yes" is what newDefinitionsCheck uses to
            ' spot rows that need a new file.
            nextLineOfDGV(7) = "" ' set the filename blank for now - it will be derived when the file is actually written
            ' Adding the row and selecting it fires SelectionChanged, which reloads the editing
            ' controls from the new row.
            nextLineOfDGV(8) = "Yes" ' set changed field to YES


            ' add a new row to the grid
            Dim newRow As New DataGridViewRow
            newRow.CreateCells(customControlsDGV, nextLineOfDGV)
            customControlsDGV.Rows.Add(newRow)

            ' and select it
            customControlsDGV.Rows.Item(customControlsDGV.Rows.Count - 1).Selected = True

        Else
            '
            ' Update the grid with what is seen here
            '
            '
            ' Change the components of the selected row's cells
            '
            ' build the line for the DGV from the selected components etc calling it
            '
            Dim nextLineOfDGV(10) As String

            nextLineOfDGV(0) = "[" & newClassNameTB.Text & If(subClassComboBox.Text <> "", "." & subClassComboBox.Text, "") & "]" & item1ComboBox.Text & If(item2ComboBox.Text <> "", item2ComboBox.Text, "")
            nextLineOfDGV(1) = newClassNameTB.Text ' given class name
            classNameLab.Text = newClassNameTB.Text
            nextLineOfDGV(2) = subClassComboBox.Text
            nextLineOfDGV(3) = item1ComboBox.Text
            nextLineOfDGV(4) = item2ComboBox.Text
            nextLineOfDGV(5) = itemTypeTB.Text
            nextLineOfDGV(6) = buildFileDescriptorEntry(newClassNameTB.Text _
                                                        , subClassComboBox.Text _
                                                        , item1ComboBox.Text _
                                                        , item2ComboBox.Text _
                                                        , itemTypeTB.Text)
            ' Keeps the row's original file name so the edit is saved back into that file.
            ' SelectedRows(0) needs a row to be selected.
            nextLineOfDGV(7) = customControlsDGV.SelectedRows(0).Cells(7).Value
            nextLineOfDGV(8) = "Yes"
            '
            ' copy the new values into the selected row's cells
            '
            For loopThroughGridCells = 0 To 8
                customControlsDGV.SelectedRows(0).Cells(loopThroughGridCells).Value = nextLineOfDGV(loopThroughGridCells)
            Next

        End If

        checkItemType()

        'Set the definitionsSaved flag
        definitionsSaved = False

    End Sub

    Private Sub customControlsDGV_SelectionChanged(sender As Object, e As EventArgs) Handles customControlsDGV.SelectionChanged
        '
        ' find the selected row in customControlsDGV
        ' change the contents up the left side labels and checkboxes to be the components of that row
        ' (show the original defined classname, extension ? components 1 and 2)
        ' show the update rule button and disable the addNewDefinitionbutton
        '
        selectionChanging = True

        If customControlsDGV.SelectedRows.Count > 0 Then
            ' Change the left side stuff !! however text changed events are disabled 
            classNameLab.Text = customControlsDGV.SelectedRows(0).Cells(1).Value.ToString
            newClassNameTB.Text = classNameLab.Text
            ' The subclass combo is set first, and its handler is not gated by selectionChanging.
            ' Any part it blanks belongs to the previous row and is overwritten on the next two
            ' lines.
            subClassComboBox.Text = customControlsDGV.SelectedRows(0).Cells(2).Value.ToString.Trim
            item1ComboBox.Text = customControlsDGV.SelectedRows(0).Cells(3).Value.ToString.Trim
            item2ComboBox.Text = customControlsDGV.SelectedRows(0).Cells(4).Value.ToString.Trim
            itemTypeTB.Text = customControlsDGV.SelectedRows(0).Cells(5).Value.ToString.Trim
        Else
            ' Change the left side stuff
            classNameLab.Text = "CLASS"
            subClassComboBox.Text = ""
            item1ComboBox.Text = ""
            item2ComboBox.Text = ""
            itemTypeTB.Text = ""
        End If
        ' update the table to be visible if the table is visible
        checkItemType()
        ' Update exampleheading
        updateExampleHeading()

        selectionChanging = False
    End Sub

    Private Sub availableRulesFilesListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles availableRulesFilesListBox.SelectedIndexChanged

        ' Capture a change of folder - call this selection
        '
        ' Get the folder name
        ' Change the customClassControl array to have the rules for that folder
        ' Change the customControlsDGV to display this folder
        '
        '
        ' If there is a file and a file entry is selected
        If singleFileRulesRB.Checked Then
            ' If there are selected items in the file
            If availableRulesFilesListBox.SelectedItems.Count > 0 Then
                ' Only acts in single file mode and when a real entry is selected.
                If availableRulesFilesListBox.SelectedItem <> "" Then

                    ' check for existing changes to the current file - ask the user if they want to save them if there are any changed and not saved
                    If availableRulesFilesListBox.SelectedItem <> currentFolderView Then
                        If definitionsSaved = False And (hasThisfileChanged(currentFolderView)) Then
                            Dim answer As MsgBoxResult

                            answer = MsgBox("Definition changes made will be lost - save first?", vbYesNoCancel, "Save changes?")

                            Select Case answer
                                Case MsgBoxResult.Cancel
                                    ' revert the combo to show the real folder
                                    RemoveHandler availableRulesFilesListBox.SelectedIndexChanged, AddressOf Me.availableRulesFilesListBox_SelectedIndexChanged
                                    availableRulesFilesListBox.SelectedItem = currentFolderView
                                    AddHandler availableRulesFilesListBox.SelectedIndexChanged, AddressOf Me.availableRulesFilesListBox_SelectedIndexChanged
                                    Exit Sub

                                Case MsgBoxResult.Yes
                                    ' write out the current definitions to the current file

                                    If newDefinitionsCheck() Then
                                        ' Save a new file - get the filename
                                        saveDefinitions("", True)
                                    Else
                                        ' just save the current file
                                        saveDefinitions(currentFolderView, True)
                                    End If
                            End Select
                        End If

                    End If

                    '
                    ' Get the required  folder view content into the original localvariables
                    '


                    ' clear all class variables
                    localCustomClassDescriptions.Clear()
                    localCustomClassList.Clear()
                    localClassFileLookup.Clear()

                    ' get the file into these

                    Dim returnedData As Hashtable = common_code.getCustomClassDefinitions(availableRulesFilesListBox.SelectedItem)

                    For Each keyName As String In returnedData.Keys
                        Dim loopClassingObject As common_data.t4ClassDescriptor
                        loopClassingObject = returnedData.Item(keyName)


                        ' first time only a new classname entered ip to the classname array
                        If localCustomClassDescriptions.Contains(keyName) = False Then
                            localCustomClassDescriptions.Add(keyName, loopClassingObject)
                        End If

                        If localClassFileLookup.Contains(keyName) = False Then
                            localClassFileLookup.Add(keyName, availableRulesFilesListBox.SelectedItem)
                        End If

                        If localCustomClassList.Contains(keyName.ToUpper) = False Then
                            localCustomClassList.Add(keyName.ToUpper)
                        End If
                    Next

                    '
                    ' Now load all custom class definitions to the DGV
                    '
                    rebuildCustomClassFormElements()

                    ' Recorded after the load, so the unsaved-changes check above compares against
                    ' the previous file.
                    currentFolderView = availableRulesFilesListBox.SelectedItem.trim

                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' This handles both radio buttons. Choosing single file mode selects the first file, which
    ''' loads its rules through the list box handler.
    ''' </summary>
    Private Sub singleFileRulesRB_CheckedChanged(sender As Object, e As EventArgs) Handles singleFileRulesRB.CheckedChanged, allRulesRB.CheckedChanged
        ' Fire the selectedindexChanged event
        If singleFileRulesRB.Checked Then
            If availableRulesFilesListBox.Items.Count > 0 Then
                availableRulesFilesListBox.SelectedIndex = 0
            End If
        End If
    End Sub
    Private Sub delButton_Click(sender As Object, e As EventArgs) Handles delButton.Click
        ' delete the selected item
        If customControlsDGV.SelectedRows.Count > 0 Then
            ' The row's file is marked changed, so saving rewrites it without the rule.
            filesWithDeletions.Add(customControlsDGV.SelectedRows(0).Cells(7).Value.ToString)
            definitionsSaved = False
            customControlsDGV.Rows.Remove(customControlsDGV.SelectedRows(0))
        End If
    End Sub
    Private Sub customClassControl_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        ' Do not change the height or width beyond these limits
        If Me.Height < 400 Then
            Me.Height = 400
        End If
        If Me.Width < 1000 Then
            Me.Width = 1000
        End If

        ' Set the top and left ps of the exit button panel
        exitControlsPanel.Top = Me.Height - exitControlsPanel.Height - 50
        exitControlsPanel.Left = Me.Width - exitControlsPanel.Width - 40

        'set the width of the listview
        customControlsDGV.Width = Me.Width - customControlsDGV.Left - 40
        'set the height of the listview
        customControlsDGV.Height = exitControlsPanel.Top - customControlsDGV.Top - 10

        'set the height of the familycodes listview
        availableRulesFilesListBox.Height = exitControlsPanel.Top - availableRulesFilesListBox.Top - 10

    End Sub

    Private Sub newClassNameTB_TextChanged(sender As Object, e As EventArgs) Handles newClassNameTB.TextChanged
        ' Keeps the example heading in step while the new class name is typed.
        updateExampleHeading()
    End Sub
End Class
