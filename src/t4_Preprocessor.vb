' Loads sample CSV files picked in a dialog into one shared dataset, split into tables per date,
' node and type, then checks, pads and summarises them in a grid before any shadow-set processing
' starts. The Shown handler calls openAndReadData. That runs getFilesToOpen, then
' readSingleT4CSVFile for each file, readSingleT4CSVFile_CompletionProcessing for each table,
' checkTableState, and setStartTimes followed by setEndTimes. Results pass between these steps
' through commonSampleInterval, sampleCountByDay, goodTablesHash, grid column 10 and the number
' held as text in sampleCountLab. The exit button then shows reportShadowSetSummary or closes the
' form with a result.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Public Class T4_Preprocessor
    ''' <summary>
    ''' Maps each data table name to "Empty", "Missing" or "Good" as graded by checkTableState.
    ''' setStartTimes and setEndTimes raise a table to "Good" once padding brings it up to the
    ''' expected count, and the completion phase removes every table still marked "Empty". Entries
    ''' are added with Add, so the hash has to be emptied before each load.
    ''' </summary>
    ReadOnly goodTablesHash As New Hashtable
    ReadOnly tablesSampleIntevalsHash As New Hashtable
    ''' <summary>
    ''' Maps a list-of-days key to the number of samples expected for that day. getFilesToOpen seeds
    ''' each new day with 0, openAndReadData raises it to the count implied by the day's start and
    ''' end times and the interval, and checkTableState compares each table's row count with it.
    ''' </summary>
    ReadOnly sampleCountByDay As New Hashtable
    ReadOnly nodeHash As New Hashtable

    ''' <summary>
    ''' Widest time range across all loaded tables. It starts at the opposite extremes so the first
    ''' table finished by readSingleT4CSVFile_CompletionProcessing replaces both ends.
    ''' readSingleT4CSVFile declares locals with the same names, which hide these fields inside it.
    ''' </summary>
    Private startTime As Date = infiniteFuture
    Private endTime As Date = distantPast
    Public readFolder As Boolean
    Public parallelProcessing As Boolean = True
    ''' <summary>
    ''' Taken from the load dialog's shadow-set option; together with processShadowSetsOnLoading and
    ''' a non-zero A member count it decides whether the shadow background worker is started after
    ''' loading.
    ''' </summary>
    Public shadowsToProcess As Boolean = False

    ''' <summary>
    ''' Sample interval in seconds shared by the loaded files. It is 0 until a file reports an
    ''' interval and then takes that file's value. It turns negative once a later file reports a
    ''' different one. The sign is the mismatch flag: openAndReadData warns when it is below zero,
    ''' and the Closing handler hands on its absolute value.
    ''' </summary>
    Private commonSampleInterval As Integer
    ''' <summary>
    ''' Turns a day-month-year name date into the key for listOfDays and sampleCountByDay, ordered
    ''' like the current short date pattern and joined with systemDateSeparator. Example:
    ''' "19jul2015" splits into 19, 07 and 2015. Under "dd/MM/yyyy" the pattern starts with "d",
    ''' giving 19/07/2015. Under "M/d/yyyy" the pattern lacks "dd", so 07 loses its zero, and the
    ''' month-first order gives 7/19/2015.
    ''' </summary>
    Private Function buildLodKeyFromName(ByVal sourceString As String) As String
        ' Builds the list-of-days key from a date such as 19jul2015 or 19-JUL-2015
        ' The key follows the order of the current culture's short date pattern
        Dim result As String
        ' Each month name is swapped for its two-digit number wrapped in slashes, so a name such
        ' as 19jul2015 becomes 19/07/2015 and splits on "/" into day, month and year.
        Dim dateComponents As String() = sourceString.ToLower.Replace("jan", "/01/").Replace("feb", "/02/").Replace("mar", "/03/").Replace("apr",
                        "/04/").Replace("may", "/05/").Replace("jun", "/06/").Replace("jul", "/07/").Replace("aug", "/08/").Replace("sep",
                        "/09/").Replace("oct", "/10/").Replace("nov", "/11/").Replace("dec", "/12/").Split("/")
        Dim cultureFormat As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        ' fix up the case where day of month or month begins with 0
        If Not cultureFormat.Contains("MM") Then
            If dateComponents(0).StartsWith("0") Then dateComponents(0) = dateComponents(0).Substring(1)
        End If
        If Not cultureFormat.Contains("dd") Then
            If dateComponents(1).StartsWith("0") Then dateComponents(1) = dateComponents(1).Substring(1)
        End If

        ' Only the first letter of the pattern decides the order: any pattern not starting with
        ' "d" is treated as month first, and the year is always placed last.
        Select Case cultureFormat.StartsWith("d")
            Case False
                result = dateComponents(1) & systemDateSeparator & dateComponents(0) & systemDateSeparator & dateComponents(2)
            Case True  ' The day comes first in the short date pattern
                result = dateComponents(0) & systemDateSeparator & dateComponents(1) & systemDateSeparator & dateComponents(2)
        End Select

        Return result
    End Function
    ''' <summary>
    ''' Builds the table-name form of a date. The day, month and year that getDateElements reads
    ''' from a date string are joined, with the month as its three-letter name, so day 19, month 7
    ''' and year 2015 give "19jul2015". openAndReadData uses it to look for tables named after the
    ''' last day of data.
    ''' </summary>
    Private Function getTableNameDateFromDate(ByVal sourceString As String) As String
        Dim result As String
        Dim dateElements As dateElements = getDateElements(sourceString)
        ' Two-character months are replaced before their one-character forms, and 12, 11 and 10
        ' come first, so "12" becomes "dec" instead of having its 1 and 2 replaced one by one.
        ' Once a month is a name, no digits remain for the later replacements to hit.
        Dim month = dateElements.month.Replace("12", "dec").Replace("11", "nov").Replace("10", "oct").Replace("09", "sep").Replace("9", "sep").Replace(
                "08", "aug").Replace("8", "aug").Replace("07", "jul").Replace("7", "jul").Replace("06", "jun").Replace("6", "jun").Replace("05",
                "may").Replace("5", "may").Replace("04", "apr").Replace("4", "apr").Replace("03", "mar").Replace("3", "mar").Replace("02", "feb").Replace("2",
                "feb").Replace("01", "jan").Replace("1", "jan")
        result = dateElements.day & month & dateElements.year
        Return result
    End Function
    ''' <summary>
    ''' Grades every data table by its row count and writes the grade to the status column of its
    ''' grid row. No rows is "Empty" and paints the row red. Fewer rows than sampleCountByDay
    ''' expects for the table's date is "Missing", and anything else is "Good". The grade is also
    ''' kept in goodTablesHash for the padding steps and the final clean-up. openAndReadData calls
    ''' this only after the per-day expected counts have been computed.
    ''' </summary>
    Private Sub checkTableState()
        Dim rowIndex As Integer = 0
        Dim tableState As String
        For Each tableName As DataTable In t4Dataset.Tables
            If tableName.TableName <> "Control_Data" Then
                ' The grid row is found by matching the table name held in hidden column 0; with
                ' several matches the last one wins.
                For Each fileTable As DataGridViewRow In fieldListDGV.Rows
                    If fileTable.Cells(0).Value.ToString = tableName.TableName Then
                        rowIndex = fileTable.Index
                    End If
                Next
                Select Case tableName.Rows.Count
                    Case 0
                        tableState = "Empty"
                        fieldListDGV.Rows(rowIndex).DefaultCellStyle.BackColor = Color.Red
                    ' The day key comes from the date part before the first underscore of the
                    ' table name. A day missing from sampleCountByDay yields Nothing, which CType
                    ' turns into 0, so a table with rows for such a day is graded "Good".
                    Case Is < CType(sampleCountByDay(buildLodKeyFromName(tableName.TableName.Split("_")(0))), Integer)
                        tableState = "Missing"
                    Case Else
                        tableState = "Good"
                End Select
                ' Add throws if the table name is already present, which is why clearAll empties
                ' this hash before each load.
                goodTablesHash.Add(tableName.TableName, tableState)
                fieldListDGV(10, rowIndex).Value = tableState
                rowIndex += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies the shared colour and font-size settings. The summary labels get one font, the three
    ''' progress labels a second, and both grids the control-panel colour. Each font keeps the
    ''' family of its sample label and changes only the size.
    ''' </summary>
    Private Sub resetColoursAndFonts()
        Dim smallControlsList As New List(Of Label) From {Label6, rowBeingProcessedLab, fileProgressLab}
        Dim controlsList As New List(Of Label) From {Label3, Label1, Label10, Label7, Label5, startTimeLab, endTimeLab, numDaysLab, sampleIntervalLab, sampleCountLab}

        Dim controlsFont As New Font(Label3.Font.FontFamily, controlsFontSize)
        Dim infoFont As New Font(Label6.Font.FontFamily, infoMessagesFontSize)
        BackColor = defaultBackgroundColour
        preprocessorTitleLab.ForeColor = titleForegroundColour
        For Each control In controlsList
            control.Font = controlsFont
        Next

        For Each control In smallControlsList
            control.Font = infoFont
        Next

        fieldListDGV.BackgroundColor = defaultControlPanelColour
        shadowSetMountSummaryDGV.BackgroundColor = defaultControlPanelColour
    End Sub
    ''' <summary>
    ''' "Create" also clears the node, day, field and file lists and the earliest and latest times;
    ''' any other value clears only the hashes and keeps those lists.
    ''' </summary>
    Private Sub clearAll(ByVal clearState As String)
        ' goodTablesHash is emptied on every call, whatever clearState holds, so checkTableState
        ' can Add each table name afresh.
        clearAllHashes()
        goodTablesHash.Clear()
        If clearState = "Create" Then
            fieldListDGV.Rows.Clear()
            fieldNameHash.Clear()
            nodeList.Clear()
            listOfDays.Clear()
            sampleCountByDay.Clear()
            listOfFilesForNodeAndType.Clear()
            nodeConfigurationData.Clear()
            ' Resetting to the opposite extremes lets the first finished table set both ends of
            ' the range.
            startTime = infiniteFuture
            endTime = distantPast
        End If
    End Sub
    ''' <summary>
    ''' Shows the load dialog and returns the chosen files ordered by date text, start time, end
    ''' time, node and type. Each name has to split on underscores into at least six parts: prefix,
    ''' node, date, start HHMM, end HHMM and type. Along the way it resets the shared lists and
    ''' records the source description. It builds listOfDays with each day's earliest start and
    ''' latest end, adds a Day-N column to Control_Data for each new day, and registers each
    ''' node/type pair. Cancelling returns an empty list.
    ''' </summary>
    Private Function getFilesToOpen() As List(Of String)
        Dim result As List(Of String)
        Dim sortedFileList As New List(Of String)

        Load_Options.MultiSelect = True
        Load_Options.AllowFolderSelect = True
        Load_Options.Filter = "CSV files (*.csv,*.CSV)|*.csv;*.CSV;|All files (*.*)|*.*"
        ' Cleared before the dialog so the next round of reading starts with no agreed interval;
        ' readSingleT4CSVFile sets it from the first file that reports one.
        commonSampleInterval = 0
        If Load_Options.ShowDialog() = DialogResult.OK AndAlso Load_Options.FileNames.Count > 0 Then
            ' Clears only once files are picked, so a rerun after "" starts from empty lists.
            clearAll("Create")
            If Load_Options.selectedType = "CSV Files from Multiple Folders" Then
                sourceDataDescription = "CSV Files from Multiple Folders"
            ElseIf Load_Options.selectedType = "CSV Files from Folder" Then
                sourceDataDescription = "CSV Folder: " & Load_Options.FolderName
            Else
                sourceDataDescription = "CSV Selected Files"
            End If
            fileProgressLab.Text = Load_Options.FileNames.Count & " Files"
            initializaT4Dataset()

            Cursor = Cursors.WaitCursor
            rowBeingProcessedLab.Visible = True

            shadowsToProcess = Load_Options.processShadowSets
            Dim dateTimeSortHash As New Hashtable
            Dim sortList As New List(Of String)

            ' Each file name becomes a sort key with its parts rearranged so date, start, end,
            ' node and type come first and the prefix moves to the end; dateTimeSortHash maps the
            ' plain file name back to its full path.
            For Each singleFile As String In Load_Options.FileNames

                Dim additionalNameElements As String = ""
                ' A repeated file name, even from another folder, would clash in the name-to-path
                ' map, so the later one is reported and left out of the load.
                If dateTimeSortHash.ContainsKey(Path.GetFileName(singleFile)) Then
                    MsgBox("File names must be unique - cannot sort.  Either change file names or re-run with Sort Post-Loading selected")
                Else
                    Dim sortKey As String = Path.GetFileName(singleFile)
                    Dim fileNameElements As String() = sortKey.Split("_")
                    dateTimeSortHash.Add(sortKey, singleFile)
                    If fileNameElements.Length > 6 Then
                        For index As Integer = 6 To fileNameElements.Length - 1
                            additionalNameElements &= "_" & fileNameElements(index)
                        Next
                    End If
                    ' Example: abc_NODE1_19jul2015_0000_2359_cpu.csv gives the key
                    ' 19jul2015_0000_2359_NODE1_cpu.csv_abc. Any parts after the sixth are kept,
                    ' in order, just before the prefix, and the extension stays attached to the
                    ' type part.
                    sortList.Add(fileNameElements(2) & "_" & fileNameElements(3) & "_" & fileNameElements(4) & "_" & fileNameElements(1) & "_" & fileNameElements(
                            5) & additionalNameElements & "_" & fileNameElements(0))
                End If
            Next
            ' A plain string sort, so files group by the date text first and, within a date, by
            ' start and then end time.
            sortList.Sort()
            For Each sortKey As String In sortList
                Dim nameElements As String() = sortKey.Split("_")
                Dim additionalNameElements As String = ""
                ' In the key the prefix sits last, so the extra name parts are those from position
                ' 5 up to the one before last.
                If nameElements.Length > 6 Then
                    For index As Integer = 5 To nameElements.Length - 2
                        additionalNameElements &= "_" & nameElements(index)
                    Next
                End If
                ' Undoes the key layout to rebuild the plain file name, e.g. back to
                ' abc_NODE1_19jul2015_0000_2359_cpu.csv, which is exactly the key stored in
                ' dateTimeSortHash for its path.
                sortedFileList.Add(dateTimeSortHash(nameElements(nameElements.Length - 1) & "_" & nameElements(3) & "_" & nameElements(0) & "_" & nameElements(
                        1) & "_" & nameElements(2) & "_" & nameElements(4) & additionalNameElements).ToString)
            Next

            ' Build the day and node /type Hashes.  Also build a start and end date across the full range.
            For Each singleFileName As String In sortedFileList
                ' Cutting at the first dot drops the extension, so the type part of ..._cpu.csv
                ' becomes cpu. The start and end parts are expected as HHMM and become HH:MM, e.g.
                ' 0830 gives 08:30.
                Dim elements As String() = Path.GetFileName(singleFileName).Split(".")(0).Split("_")
                Dim startHoursAndMinutes As String = elements(3).Substring(0, 2) & ":" & elements(3).Substring(2, 2)
                Dim endHoursAndMinutes As String = elements(4).Substring(0, 2) & ":" & elements(4).Substring(2, 2)
                Dim LodKey As String = buildLodKeyFromName(elements(2))
                If listOfDays.ContainsKey(LodKey) Then
                    Dim currentDescription As dayDescription = listOfDays(LodKey)
                    Dim currentStartTime As String = currentDescription.startTime
                    Dim currentEndTime As String = currentDescription.endTime
                    ' The HH:MM strings are zero-padded and of equal length, so comparing them as
                    ' text orders them as times: "08:30" sorts before "09:00".
                    If startHoursAndMinutes < currentStartTime Then
                        currentDescription.startTime = startHoursAndMinutes
                    End If
                    If endHoursAndMinutes > currentEndTime Then
                        currentDescription.endTime = endHoursAndMinutes
                    End If
                    ' The changed description is stored back under the same key so the widened
                    ' range is kept even if dayDescription is a value type.
                    listOfDays(LodKey) = currentDescription
                Else
                    listOfDays.Add(LodKey, New dayDescription(startHoursAndMinutes, endHoursAndMinutes))
                    ' A new day starts with an expected count of 0; openAndReadData fills in the
                    ' real figure once the sample interval is known.
                    sampleCountByDay.Add(LodKey, 0)

                    ' Day columns are numbered in the order days first appear in the sorted list,
                    ' and row 0 of Control_Data holds each column's day key. Later phases find a
                    ' table's Day-N column by comparing its date with these row 0 values.
                    ' Control_Data is expected to have row 0 already after initializaT4Dataset.
                    Dim dayNumberText As String = "Day-" & listOfDays.Count.ToString
                    t4Dataset.Tables("Control_Data").Columns.Add(dayNumberText, System.Type.GetType("System.String"))
                    t4Dataset.Tables("Control_Data").Rows(0).Item(dayNumberText) = LodKey
                End If

                ' The node/type key matches the one openAndReadData builds from table names, where
                ' it sums row counts over all days for the final Missing check.
                Dim basicNodeManagerKey As String = elements(1) & "/" & elements(5)
                If Not listOfFilesForNodeAndType.ContainsKey(basicNodeManagerKey) Then
                    listOfFilesForNodeAndType.Add(basicNodeManagerKey, 0)
                End If
            Next
        End If
        If debugLevel >= 10 Then errorReporter("Get files to open completed - discovered " & sortedFileList.Count & " files.", "")

        result = sortedFileList
        Return result
    End Function
    ''' <summary>
    ''' Pads the front of a table so its samples begin at the day's common start. startTimeString is
    ''' a day key plus HH:MM:00. If the first sample is later, rows are inserted at the top, one per
    ''' commonSampleInterval seconds, with every other column set to "00". Example: start 00:00:00,
    ''' first sample 00:05:00, interval 60: index takes 0, 60, 120, 180 and 240, inserting 00:00 to
    ''' 00:04. The table needs at least one row, which the caller checks. The status goes to grid
    ''' column 10 and is returned.
    ''' </summary>
    Private Function setStartTimes(ByRef dataTableName As DataTable, ByVal currentDGVRow As Integer, ByVal startTimeString As String) As String
        Dim result As String

        Dim currentStatus As String = fieldListDGV(10, currentDGVRow).Value.ToString
        Dim firstRow As DataRow = dataTableName.Rows(0)
        Dim lastRow As DataRow = dataTableName.Rows(dataTableName.Rows.Count - 1)
        Dim startTimeFromCmdLine As Date = convertStringToDate(startTimeString)
        If Not IsDBNull(firstRow) AndAlso CType(firstRow(0), Date) > startTimeFromCmdLine Then   ' Start sample time is after specified start time
            Dim dataStartTime As Date = CType(firstRow(0), Date)
            rowBeingProcessedLab.Text = "Adjusting start time " & dataTableName.TableName
            Dim insertIndex As Integer = 0
            ' The loop bound stops one second short of the first sample, so no inserted row
            ' repeats its time.
            For index As Integer = 0 To DateDiff(DateInterval.Second, startTimeFromCmdLine, dataStartTime) - 1 Step commonSampleInterval
                Dim addedRow As DataRow = dataTableName.NewRow
                addedRow(0) = startTimeFromCmdLine.AddSeconds(index)
                For fieldIndex As Integer = 1 To dataTableName.Columns.Count - 1
                    addedRow(fieldIndex) = "00"
                Next
                ' insertIndex keeps the inserted rows in ascending time order ahead of the
                ' original first sample.
                dataTableName.Rows.InsertAt(addedRow, insertIndex)
                insertIndex += 1
            Next
            ' sampleCountLab holds the total expected samples computed earlier. A table that is
            ' still short keeps a "Samples Inserted" note; otherwise it is promoted to Good in
            ' goodTablesHash.
            If dataTableName.Rows.Count < CType(sampleCountLab.Text, Integer) Then
                currentStatus = "Start adjusted / Samples Inserted"
            Else
                goodTablesHash(dataTableName.TableName) = "Good"
                currentStatus = "Start adjusted"
            End If
            rowBeingProcessedLab.Text = ""
        End If
        fieldListDGV(10, currentDGVRow).Value = currentStatus

        result = currentStatus
        Return result
    End Function
    ''' <summary>
    ''' Pads the end of a table up to the day's common end. Rows are appended after the last sample
    ''' at commonSampleInterval steps, with other columns set to "00". Example: last sample
    ''' 23:57:00, end 23:59:00, interval 60: index takes 60 and 120, adding 23:58 and 23:59. It runs
    ''' after setStartTimes on the same grid row and reads the status that call left, so a table
    ''' padded at both ends ends up "Start &amp; End adjusted".
    ''' </summary>
    Private Function setEndTimes(ByRef dataTableName As DataTable, ByVal currentDGVRow As Integer, ByVal endTimeString As String) As String
        Dim result As String

        Dim currentStatus As String = fieldListDGV(10, currentDGVRow).Value.ToString

        Dim firstRow As DataRow = dataTableName.Rows(0)
        Dim lastRow As DataRow = dataTableName.Rows(dataTableName.Rows.Count - 1)
        Dim endTimeFromCmdLine As Date = convertStringToDate(endTimeString)
        If Not IsDBNull(lastRow) AndAlso CType(lastRow(0), Date) < endTimeFromCmdLine Then   ' Last sample time is before specified end time
            rowBeingProcessedLab.Text = "Adjusting end time " & dataTableName.TableName
            Dim dataStartTime As Date = CType(lastRow(0), Date)
            Dim dataEndTime As Date = CType(lastRow(0), Date)

            ' Starting one interval after the last sample and including the bound means the last
            ' sample is not repeated, and the end time itself gets a row when it falls on the
            ' interval grid.
            For index As Integer = commonSampleInterval To DateDiff(DateInterval.Second, dataStartTime, endTimeFromCmdLine) Step commonSampleInterval
                Dim addedRow As DataRow = dataTableName.NewRow
                addedRow(0) = dataEndTime.AddSeconds(index)
                For fieldIndex As Integer = 1 To dataTableName.Columns.Count - 1
                    addedRow(fieldIndex) = "00"
                Next
                dataTableName.Rows.Add(addedRow)
            Next
            If dataTableName.Rows.Count < CType(sampleCountLab.Text, Integer) Then
                If currentStatus.Contains("Start") Then
                    currentStatus = "Start & End adjusted / Samples Inserted"
                Else
                    currentStatus = "End adjusted / Samples Inserted"
                End If

            Else
                goodTablesHash(dataTableName.TableName) = "Good"

                If currentStatus.Contains("Start") Then
                    currentStatus = "Start & End adjusted"
                Else
                    currentStatus = "End adjusted"
                End If
            End If
            rowBeingProcessedLab.Text = ""
        End If
        fieldListDGV(10, currentDGVRow).Value = currentStatus

        result = currentStatus
        Return result
    End Function
    ''' <summary>
    ''' Drives a whole load: pick files, read them into day tables, grade and pad them, summarise
    ''' each node in Control_Data, then start shadow-set work. The result tells the Shown handler
    ''' what to do next. An empty result means the user aborted the shadow warning, so the file
    ''' dialog is shown again. "Cancel" means no files were picked, "Quit" and "Failed" close the
    ''' form, and "OK" means loading finished. processStatus records the last phase reached and is
    ''' logged with any error.
    ''' </summary>
    Private Function openAndReadData(ByVal coreAction As String) As String
        Dim processStatus As Integer = 0
        Dim dataReadSucceeded As Boolean = False
        Dim result As String = ""

        Try
            rowBeingProcessedLab.Text = "Preparing to open files"

            ' If setting is to run with selected shadow set parameters - do a shadow set selection to limit data to that for given shadow sets
            ' Otherwise all files in the folder will be read and will be processed based on their shadow set assignments.
            If showShadowSetSelectorOnLoading Then
                activeShadowSetSelection.ShowDialog()
            End If

            ' Builds open file dialog and returns with a list of files selected. Picking no file
            ' leaves the lists of the data already loaded as they are.
            Dim filesPicked As List(Of String) = getFilesToOpen()
            ' An empty list means the file dialog was cancelled; the Else at the end of this block
            ' returns "Cancel" and leaves the current data as it is.
            If filesPicked.Count > 0 Then
                listOfFilesToProcess = filesPicked
                Dim processedFiles As Integer = 0
                Cursor = Cursors.WaitCursor
                fileProgressLab.Text = "Opening files"
                processingProgressBar.Maximum = listOfFilesToProcess.Count
                processingProgressBar.Visible = True
                processingProgressBar.Value = 0
                Dim fileCounter As Integer = 0
                For Each singleFile As String In listOfFilesToProcess
                    ' The node is the second underscore part of the file name. Each new node gets
                    ' its own Control_Data row after row 0, and nodeList maps the node to that row
                    ' index.
                    Dim nodeName As String = System.IO.Path.GetFileName(singleFile).Split("_")(1)
                    ' Only files with "_fcm." in their name are counted; that count drives the
                    ' shadow processing time estimate below.
                    If singleFile.Contains("_fcm.") Then fileCounter += 1

                    If Not nodeList.ContainsKey(nodeName) And nodeName <> "" Then
                        t4Dataset.Tables("Control_Data").Rows.Add()
                        t4Dataset.Tables("Control_Data").Rows(t4Dataset.Tables("Control_Data").Rows.Count - 1).Item(0) = nodeName
                        nodeList.Add(nodeName, t4Dataset.Tables("Control_Data").Rows.Count - 1)
                    End If
                Next

                processStatus = 10
                If processShadowSetsOnLoading Then
                    Dim totalShadowSets As Integer = 0
                    Dim totalData As Integer = 0

                    For Each definitionSet As String In customShadowSetsList.Keys
                        Dim currentList As Hashtable = CType(customShadowSetsList(definitionSet), shadowListDescriptor).shadowSetList
                        totalShadowSets += currentList.Count
                        For Each shadowSetKey As String In currentList.Keys
                            totalData += currentList(shadowSetKey).ToString.Split(",").Length
                        Next
                    Next

                    Dim clusterWarning As String = ""
                    ' Estimated minutes = (fcm files / cores) × round(shadow sets × 0.5). Cores is
                    ' two fewer than the processor count, capped by the file count, and at least
                    ' 1. Example: 200 shadow sets give 100 base minutes; on 8 processors with 12
                    ' fcm files cores = 6, so 12 / 6 × 100 = 200 minutes. That is over 180, which
                    ' picks the "number of hours" text with default button 3. Math.Round rounds
                    ' halves to even, so 5 sets give 2 base minutes.
                    Dim timeMultiplier As Double = 0.5       ' minutes per 10 samples per corefile
                    Dim totalCores As Integer = Math.Max(1, Math.Min(Environment.ProcessorCount - 2, fileCounter))

                    Dim baseMinutes As Integer = Math.Round(totalShadowSets * timeMultiplier, 0)
                    Dim totalTime As Double = (fileCounter / totalCores) * baseMinutes
                    ' The thresholds are in minutes and checked from the highest down; at 60 or
                    ' less no warning is shown and loading goes straight on.
                    If totalTime > 240 Then
                        clusterWarning = "Extremely large number of shadow sets and samples"
                        shadowwarning.warningText = "Shadow processing will probably take many hours (overnight)."
                        shadowwarning.defaultButton = 4
                    ElseIf totalTime > 180 Then
                        clusterWarning = "Extremely large number of shadow sets and samples"
                        shadowwarning.warningText = "Shadow processing will take a number of hours."
                        shadowwarning.defaultButton = 3
                    ElseIf totalTime > 120 Then
                        clusterWarning = "Very large number of shadow sets and samples"
                        shadowwarning.warningText = "Shadow processing will probably take a number of hours."
                        shadowwarning.defaultButton = 2
                    ElseIf totalTime > 60 Then
                        clusterWarning = "Large number of shadow sets and samples"
                        shadowwarning.warningText = "Shadow processing will probably take in excess of an hour."
                        shadowwarning.defaultButton = 1
                    End If
                    If Not clusterWarning = "" Then

                        shadowwarning.warningHeading = clusterWarning
                        ' OK proceeds as set. Ignore clears the shared processShadowSetsOnLoading
                        ' flag, so the background worker is not started later. Abort returns "",
                        ' so the Shown handler reopens the file dialog. Cancel returns "Quit" and
                        ' the form closes.
                        Select Case shadowwarning.ShowDialog()
                            Case DialogResult.OK '(Retain), set defaults and proceed
                            Case DialogResult.Ignore '(Disable)
                                processShadowSetsOnLoading = False
                            Case DialogResult.Abort '(Cancel)
                                result = ""
                                Return result
                            Case DialogResult.Cancel  '(Quit)
                                result = "Quit"
                                Return result
                        End Select
                    End If
                End If

                Dim fileIndex As Integer = 1
                For Each singleFile As String In listOfFilesToProcess
                    rowBeingProcessedLab.Text = "Reading file - " & singleFile
                    fileProgressLab.Text = "Opening file " & fileIndex & " of " & listOfFilesToProcess.Count
                    ' readSingleT4CSVFile returns the node, the last sample date-time, and the
                    ' file's first and last sample times. A node's Start is set only from the
                    ' first file read for it. Its End is replaced by each file that reported one,
                    ' so it ends with the value from the last such file.
                    Dim nodeData As String() = readSingleT4CSVFile(singleFile)
                    If t4Dataset.Tables("Control_Data").Rows(nodeList(nodeData(0).ToString))("Start").ToString = "" Then
                        t4Dataset.Tables("Control_Data").Rows(nodeList(nodeData(0).ToString))("Start") = nodeData(2)
                    End If
                    If nodeData(3) <> "" Then
                        t4Dataset.Tables("Control_Data").Rows(nodeList(nodeData(0).ToString))("End") = nodeData(3)
                    End If
                    ' The guard keeps the bar within its maximum; DoEvents lets the labels and bar
                    ' repaint between files.
                    If fileIndex <= processingProgressBar.Maximum Then processingProgressBar.Value = fileIndex
                    Application.DoEvents()
                    fileProgressLab.Text = ""
                    fileIndex += 1
                Next
                processStatus = 20
                fileProgressLab.Text = ""
                ' Now process all tables that were created in reading the CSV files - set up those stored at the class level.
                ' Identifies the last sample date for each node for later use
                ' Sets fields for quick access later
                rowBeingProcessedLab.Text = "Building internal lists"
                processingProgressBar.Value = 0
                ' Completion processing takes the grid row by position. processedFiles counts the
                ' tables already handled, so grid rows and dataset tables are expected in the same
                ' order.
                For Each dataTableName As DataTable In t4Dataset.Tables
                    If dataTableName.TableName <> "Control_Data" Then
                        fileProgressLab.Text = "Processing " & dataTableName.TableName
                        ' This is a time-consuming phase of parsing the data which is inherently non-parallel
                        readSingleT4CSVFile_CompletionProcessing(dataTableName, processedFiles)
                        processedFiles += 1

                        ' Set default start and end times, the sample interval and number of days
                        startTimeLab.Text = Format(startTime, "dd/MM/yyyy HH:mm:ss")
                        endTimeLab.Text = Format(endTime, "dd/MM/yyyy HH:mm:ss")
                        ' The start and end labels show the class-level range widened by each
                        ' finished table. The day count is inclusive: 19 to 21 July gives a
                        ' difference of 2, plus 1, so 3 days. Interval and days are shown only
                        ' while all files agree on a positive interval.
                        If commonSampleInterval > 0 Then
                            sampleIntervalLab.Text = commonSampleInterval.ToString
                            numDaysLab.Text = DateDiff(DateInterval.Day, startTime.Date, endTime.Date) + 1
                        End If

                        If processedFiles <= processingProgressBar.Maximum Then processingProgressBar.Value = processedFiles
                        Application.DoEvents()
                    End If
                Next

                processStatus = 30
                fileProgressLab.Text = ""
                ' sampleCountLab so far held the largest table's row count. From here it becomes
                ' the total expected samples over all days, which setStartTimes, setEndTimes and
                ' the final status pass compare against.
                sampleCountLab.Text = "0"
                For Each singleDay As Object In listOfDays.Keys
                    Dim dayData As dayDescription = CType(listOfDays(singleDay.ToString), dayDescription)
                    Dim sampleCountForDay As Integer = CType(sampleCountByDay(singleDay), Integer)
                    ' Expected samples for a day are the seconds between its earliest start and
                    ' latest end, divided by the interval's absolute value. Example: 00:00 to
                    ' 23:59 at 60 s gives 86340 / 60 = 1439. An interval of 0 makes this step
                    ' raise an error, and the Catch below reports "Failed" at checkpoint 30.
                    Dim sampleCount As Integer = Int(CInt(timeDifferenceInSeconds(dayData.startTime & ":00", dayData.endTime & ":00") / Math.Abs(commonSampleInterval)))
                    sampleCountLab.Text = CType(sampleCountLab.Text, Integer) + sampleCount
                    ' sampleCountByDay keeps the larger of this figure and any count already
                    ' stored for the day.
                    If sampleCount > sampleCountForDay Then sampleCountByDay(singleDay) = sampleCount
                Next
                processStatus = 40
                rowBeingProcessedLab.Text &= "Fixing times & filling sample gaps"
                If commonSampleInterval < 0 Then
                    MsgBox("Sample intervals are not the same - comparing data may give MISLEADING results")
                End If

                ' Needs the per-day counts just computed; before them every count is 0, so every
                ' table with rows would be graded Good.
                checkTableState()

                fileProgressLab.Text = ""
                processingProgressBar.Value = 0
                Application.DoEvents()

                ' Collect tables with less than 5 samples for a day not yet listed; list the days of the others.
                Dim emptyDataTables As New List(Of DataTable)
                For Each dataTableName As DataTable In t4Dataset.Tables
                    Dim tableName As String = dataTableName.TableName
                    If tableName <> "Control_Data" And dataTableName.Rows.Count > 0 Then
                        Dim tableNameDate As String = tableName.Split("_")(0)
                        tableNameDate = buildLodKeyFromName(tableNameDate)

                        ' A table whose date is not yet a listed day was created when a file's
                        ' samples crossed into another date. With fewer than 5 rows it is set
                        ' aside for removal. Otherwise its date becomes a new day, using its first
                        ' and last sample times and its row count as the expected count.
                        If Not listOfDays.ContainsKey(tableNameDate) Then
                            If dataTableName.Rows.Count < 5 Then
                                emptyDataTables.Add(dataTableName)
                            Else
                                Dim dayData As New dayDescription("", "")
                                ' timeAsString output is split at the space, and the first five
                                ' characters of the time part are kept, giving HH:MM like the
                                ' file-name times.
                                dayData.startTime = timeAsString(CType(dataTableName.Rows(0)(0), Date)).Split(" ")(1).Substring(0, 5)
                                dayData.endTime = timeAsString(CType(dataTableName.Rows(dataTableName.Rows.Count - 1)(0), Date)).Split(" ")(1).Substring(0, 5)
                                listOfDays.Add(tableNameDate, dayData)
                                sampleCountByDay.Add(tableNameDate, dataTableName.Rows.Count)
                            End If
                        Else
                            Dim dayData As dayDescription = CType(listOfDays(tableNameDate), dayDescription)
                            Dim currentStartTime As String = timeAsString(CType(dataTableName.Rows(0)(0), Date)).Split(" ")(1).Substring(0, 5)
                            Dim currentEndTime As String = timeAsString(CType(dataTableName.Rows(dataTableName.Rows.Count - 1)(0), Date)).Split(" ")(1).Substring(0, 5)
                            ' For days already listed, the range is widened by comparing seconds
                            ' of the day rather than text.
                            If timeOfDayInSec(currentStartTime) < timeOfDayInSec(dayData.startTime) Then
                                dayData.startTime = currentStartTime
                            End If
                            If timeOfDayInSec(currentEndTime) > timeOfDayInSec(dayData.endTime) Then
                                dayData.endTime = currentEndTime
                            End If
                            listOfDays(tableNameDate) = dayData
                        End If
                    End If
                Next

                'throw out super-small tables
                For Each singleTable As DataTable In emptyDataTables
                    ' Removal waits until after the loop, because removing from t4Dataset.Tables
                    ' while enumerating it would stop the enumeration with an error.
                    t4Dataset.Tables.Remove(singleTable)
                Next

                processedFiles = 0

                Dim singleSampleKeyList As New List(Of String)
                For Each singleTable As DataTable In t4Dataset.Tables
                    If singleTable.TableName <> "Control_Data" Then
                        fileProgressLab.Text = "Checking sample times " & singleTable.TableName
                        Application.DoEvents()
                        processStatus = 50
                        Dim fileRow As Integer = 0
                        ' From a table name date_node_type, tableDate is date/node, which limits
                        ' sample counting to one table per node and date. tableShortDate is
                        ' node/type, the key of listOfFilesForNodeAndType.
                        Dim tableDate As String = singleTable.TableName.Split("_")(0) & "/" & singleTable.TableName.Split("_")(1)
                        Dim tableShortDate As String = singleTable.TableName.Split("_")(1) & "/" & singleTable.TableName.Split("_")(2)
                        Dim nodeName As String = singleTable.TableName.Split("_")(1)
                        Dim dayKey As String = "Day-1"

                        ' Control_Data has six fixed columns before the Day-N columns, so index 0
                        ' checks column 6 (Day-1). Example: nine columns give index 0 to 2,
                        ' checking Day-1 to Day-3. The day whose row 0 value falls on the table's
                        ' date is chosen, and Day-1 is kept if none does.
                        For index As Integer = 0 To t4Dataset.Tables("Control_Data").Columns.Count - 7
                            Dim sourceTableDateTime As Date = CType(singleTable.TableName.Split("_")(0), Date)
                            If DateDiff(DateInterval.Day, sourceTableDateTime, CType(t4Dataset.Tables("Control_Data").Rows(0)(index + 6), Date)) = 0 Then
                                dayKey = "Day-" & (index + 1).ToString
                            End If
                        Next

                        For Each singleRow As DataGridViewRow In fieldListDGV.Rows
                            If singleRow.Cells(0).Value.ToString = singleTable.TableName Then
                                fileRow = singleRow.Index

                            End If
                        Next
                        processStatus = 51
                        ' do processing depending on whether there was data in the file or inserted .....
                        If singleTable.Rows.Count > 0 Then
                            Dim keyForTimeFix As String = buildLodKeyFromName(singleTable.TableName.Split("_")(0))
                            Dim dayData As dayDescription = CType(listOfDays(keyForTimeFix), dayDescription)
                            ' The target range is the table's day key followed by that day's
                            ' earliest start and latest end, e.g. "19/07/2015 00:00:00" under
                            ' dd/MM/yyyy. Start padding runs first because setEndTimes builds its
                            ' combined status from the one setStartTimes wrote.
                            setStartTimes(singleTable, fileRow, keyForTimeFix & " " & dayData.startTime & ":00")
                            setEndTimes(singleTable, fileRow, keyForTimeFix & " " & dayData.endTime & ":00")
                            ' A padded table longer than the running total raises sampleCountLab
                            ' to its row count.
                            If singleTable.Rows.Count > CType(sampleCountLab.Text, Integer) Then
                                sampleCountLab.Text = singleTable.Rows.Count
                            End If
                            ' Row counts are summed per node/type across all days; the final
                            ' status pass uses this total to clear a Missing grade.
                            listOfFilesForNodeAndType(tableShortDate) = CInt(listOfFilesForNodeAndType(tableShortDate)) + singleTable.Rows.Count
                        End If
                        fieldListDGV(7, fileRow).Value = singleTable.Rows.Count
                        ' If the grid row found does not carry this table's name, the name is
                        ' appended after a slash so the row shows both.
                        If fieldListDGV(0, fileRow).Value.ToString <> singleTable.TableName Then fieldListDGV(0, fileRow).Value = fieldListDGV(0, fileRow).Value.ToString & "/" & singleTable.TableName

                        If singleTable.Rows.Count > 0 Then
                            ' The Fixed Start and Fixed End columns show the first and last times
                            ' after padding, or "-" for a table without rows.
                            fieldListDGV(8, fileRow).Value = singleTable.Rows(0)(0)
                            fieldListDGV(9, fileRow).Value = singleTable.Rows(singleTable.Rows.Count - 1)(0)
                        Else
                            fieldListDGV(8, fileRow).Value = "-"
                            fieldListDGV(9, fileRow).Value = "-"
                        End If
                        Application.DoEvents()

                        processStatus = 52
                        Dim activeRow As Integer = CType(nodeList(nodeName), Integer)
                        If singleTable.Rows.Count > 0 Then
                            ' Control_Data's Start and End for the node are widened to cover this
                            ' table's first and last samples, and Days becomes the inclusive count
                            ' of calendar days between them.
                            If IsDBNull(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Start")) Then
                                t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Start") = singleTable.Rows(0)(0)
                            ElseIf CType(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Start"), Date) > CType(singleTable.Rows(0)(0), Date) Then
                                t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Start") = singleTable.Rows(0)(0)
                            End If
                            If IsDBNull(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("End")) Then
                                t4Dataset.Tables("Control_Data").Rows(activeRow).Item("End") = singleTable.Rows(singleTable.Rows.Count - 1)(0)
                            Else

                                If CType(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("End"), Date) < CType(singleTable.Rows(singleTable.Rows.Count - 1)(0),
                                            Date) Then
                                    t4Dataset.Tables("Control_Data").Rows(activeRow).Item("End") = singleTable.Rows(singleTable.Rows.Count - 1)(0)
                                End If
                            End If
                            t4Dataset.Tables("Control_Data").Rows(nodeList(nodeName))("Days") = DateDiff(DateInterval.Day,
                            CType(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Start"), Date).Date,
                            CType(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("End"), Date).Date) + 1

                            ' Add to the total sample count for this day of data/this node
                            If IsDBNull(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Samples")) Then
                                ' Samples grows only for the first table seen for each date and
                                ' node, so several types for one node and day count once. Example:
                                ' 19jul2015_N1_cpu and 19jul2015_N1_disk share tableDate
                                ' 19jul2015/N1. Only the first adds its rows and marks the day
                                ' column "Has Data N1".
                                If Not singleSampleKeyList.Contains(tableDate) Then
                                    t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Samples") = singleTable.Rows.Count
                                    singleSampleKeyList.Add(tableDate)
                                    t4Dataset.Tables("Control_Data").Rows(activeRow).Item(dayKey) = "Has Data " & singleTable.TableName.Split("_")(1)
                                End If
                            Else

                                If Not singleSampleKeyList.Contains(tableDate) Then
                                    t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Samples") =
                                            CType(t4Dataset.Tables("Control_Data").Rows(activeRow).Item("Samples"), Integer) + singleTable.Rows.Count
                                    singleSampleKeyList.Add(tableDate)
                                    t4Dataset.Tables("Control_Data").Rows(activeRow).Item(dayKey) = "Has Data " & singleTable.TableName.Split("_")(1)
                                End If

                            End If

                        End If
                        ' Each node row's ShadowProgress is set to 0 here, before any shadow work
                        ' begins.
                        t4Dataset.Tables("Control_Data").Rows(activeRow).Item("ShadowProgress") = 0
                    End If
                    ' The progress counter advances for every table, Control_Data included.
                    If processedFiles <= processingProgressBar.Maximum Then processingProgressBar.Value = processedFiles
                    processedFiles += 1
                    Application.DoEvents()
                Next

                ' make sure all nodes have the same number of days.
                processStatus = 60
                ' Row index + 1 skips the summary row 0. The node with the longest Start-to-End
                ' span sets maxDays, and its End gives the latest date and time, which decide
                ' whether the final day is kept.
                Dim maxDays As Integer = 0
                Dim maxDateTime As String = ""
                Dim maxDate As Date
                For index As Integer = 0 To nodeList.Count - 1

                    If (CInt(DateDiff(DateInterval.Day,
                            CType(t4Dataset.Tables("Control_Data").Rows(index + 1)("Start"), Date).Date,
                            CType(t4Dataset.Tables("Control_Data").Rows(index + 1)("End"), Date).Date)) + 1) > maxDays Then
                        maxDays = (CInt(DateDiff(DateInterval.Day,
                            CType(t4Dataset.Tables("Control_Data").Rows(index + 1)("Start"), Date).Date,
                            CType(t4Dataset.Tables("Control_Data").Rows(index + 1)("End"), Date).Date)) + 1)
                        maxDate = CType(t4Dataset.Tables("Control_Data").Rows(index + 1)("End"), Date)
                        maxDateTime = timeAsString(maxDate)
                    End If
                Next
                ' maxDateTime is split at the space into date and time, and the time at colons. It
                ' holds a value here as long as at least one node row spans a day or more.
                Dim maxTime As String() = maxDateTime.Split(" ")
                Dim maxTimeComponents As String() = maxTime(1).Split(":")

                ' First check to see if ending day data with the same date exists (which happens when the data ends on xx:59).
                Dim endTimeFound As Boolean = False
                ' A table named after the last date, in any letter case, means the final day
                ' really has data. For example, when getDateElements reads day 20, month 7 and
                ' year 2015, tables containing 20jul2015 are looked for.
                Dim tableNameDateString As String = getTableNameDateFromDate(maxTime(0))
                For Each dataTableName As DataTable In t4Dataset.Tables
                    If dataTableName.TableName.Contains(tableNameDateString) Or dataTableName.TableName.Contains(tableNameDateString.ToUpper) Or dataTableName.TableName.Contains(tableNameDateString.ToLower) Then endTimeFound = True
                Next
                If endTimeFound Then
                    ' If Control_Data has fewer day columns than maxDays, a Day-N column and a
                    ' listOfDays entry for the final day are added; that day runs from 00:00 to
                    ' the last sample's HH:MM.
                    If t4Dataset.Tables("Control_Data").Columns.Count - 6 < maxDays Then
                        Dim dayNumberText As String = "Day-" & maxDays.ToString
                        If Not listOfDays.ContainsKey(maxTime(0)) Then
                            listOfDays.Add(maxTime(0), New dayDescription("00:00", maxTimeComponents(0) & ":" & maxTimeComponents(1)))
                        End If
                        t4Dataset.Tables("Control_Data").Columns.Add(dayNumberText, System.Type.GetType("System.String"))
                        t4Dataset.Tables("Control_Data").Rows(0).Item(dayNumberText) = maxTime(0)
                    End If
                Else
                    ' Set the end time for each node to the end of the prior day
                    Dim previousDay As Date = maxDate.AddDays(-1)
                    Dim maxDayLastMoment As Date = New Date(previousDay.Year, previousDay.Month, previousDay.Day, 23, 59, 0)
                    ' Any node End later than 23:59 on the day before the last date is pulled back
                    ' to it, and Days is recomputed from the node's Start and End.
                    For index As Integer = 1 To nodeList.Count

                        If CType(t4Dataset.Tables("Control_Data").Rows(index).Item("End"), Date) > maxDayLastMoment Then
                            t4Dataset.Tables("Control_Data").Rows(index).Item("End") = maxDayLastMoment
                        End If
                        t4Dataset.Tables("Control_Data").Rows(index)("Days") = DateDiff(DateInterval.Day,
                            CType(t4Dataset.Tables("Control_Data").Rows(index)("Start"), Date).Date,
                            CType(t4Dataset.Tables("Control_Data").Rows(index)("End"), Date).Date) + 1
                    Next
                End If
                processStatus = 70
                fileProgressLab.Text = ""
            Else
                result = "Cancel"
                Return result
            End If

            Cursor = Cursors.Default

            ' The panel colour is the overall verdict. It is forest green when every table passed,
            ' dark orange when any is Empty, and orange when some remain Missing. Dark orange is
            ' never replaced by orange, so an Empty table always shows.
            controlsPanel2.BackColor = Color.ForestGreen

            processStatus = 80
            For rowIndex As Integer = 0 To fieldListDGV.Rows.Count - 1
                If fieldListDGV(10, rowIndex).Value.ToString = "Empty" Then
                    controlsPanel2.BackColor = Color.DarkOrange
                ElseIf fieldListDGV(10, rowIndex).Value.ToString.Contains("Missing") Then
                    ' A Missing table is cleared when its node/type pair, e.g. N1/cpu from
                    ' 19jul2015_N1_cpu, collected at least the total expected samples across all
                    ' days. Otherwise its row turns orange.
                    Dim LODStorageKey As String =
                            fieldListDGV(0, rowIndex).Value.ToString.Split("_")(1) & "/" & fieldListDGV(0, rowIndex).Value.ToString.Split("_")(2)
                    If CType(listOfFilesForNodeAndType(LODStorageKey), Integer) >= CType(sampleCountLab.Text, Integer) Then
                        fieldListDGV(10, rowIndex).Value = "Good"
                    Else
                        fieldListDGV.Rows(rowIndex).DefaultCellStyle.BackColor = Color.Orange
                        If controlsPanel2.BackColor <> Color.DarkOrange Then
                            controlsPanel2.BackColor = Color.Orange
                        End If
                    End If
                End If
            Next
            processingProgressBar.Visible = False
            dataReadSucceeded = True
        Catch ex As Exception
            dataReadSucceeded = False
            result = "Failed"
            errorReporter("Open and read file processing failed " & ex.Message, "")
            If debugLevel >= 3 Then errorReporter("Checkpoint = " & processStatus, "")

        End Try

        If debugLevel >= 10 Then
            errorReporter("Open and read data initial phase complete; " & (t4Dataset.Tables.Count - 1).ToString & " dataset tables created.", "")
            If debugLevel >= 14 Then
                errorReporter("Tables:", "")
                For Each dataTable As DataTable In t4Dataset.Tables
                    errorReporter(" ----- " & dataTable.TableName & " with " & dataTable.Columns.Count & " columns", "")
                Next
            End If
        End If

        If dataReadSucceeded Then
            Try
                fileProgressLab.Text = "Completion processing"
                Application.DoEvents()

                ' With only Control_Data present there is nothing to summarise or build shadow
                ' lists from.
                If t4Dataset.Tables.Count > 1 Then
                    processStatus = 50000
                    ' Row 0 of Control_Data becomes the summary over all node rows: the earliest
                    ' Start, the latest End, and the largest Days and Samples.
                    For index As Integer = 1 To t4Dataset.Tables("Control_Data").Rows.Count - 1
                        With t4Dataset.Tables("Control_Data")
                            If CType(.Rows(index).Item("Start"), Date) < CType(.Rows(0).Item("Start"), Date) Then
                                .Rows(0).Item("Start") = .Rows(index).Item("Start")
                            End If
                            If CType(.Rows(index).Item("End"), Date) > CType(.Rows(0).Item("End"), Date) Then
                                .Rows(0).Item("End") = .Rows(index).Item("End")
                            End If
                            If CType(.Rows(index).Item("Days"), Integer) > CType(.Rows(0).Item("Days"), Integer) Then
                                .Rows(0).Item("Days") = .Rows(index).Item("Days")
                            End If
                            If CType(.Rows(index).Item("Samples"), Integer) > CType(.Rows(0).Item("Samples"), Integer) Then
                                .Rows(0).Item("Samples") = .Rows(index).Item("Samples")
                            End If
                        End With
                    Next

                    numberOfSampleDays = listOfDays.Count

                    ' Get rid of empty tables now set to ignore
                    processStatus = 50010
                    ' Tables graded Empty by checkTableState are dropped now. goodTablesHash is a
                    ' separate collection, so tables can be removed while its keys are walked.
                    For Each key As String In goodTablesHash.Keys
                        If goodTablesHash(key).ToString = "Empty" Then
                            t4Dataset.Tables.Remove(key)
                        End If
                    Next

                    ' Handle default shadow sets and custom shadow definitions if any
                    fileProgressLab.Text = "Building basic shadow set lists"
                    ' The timer's Tick appends a dot to the progress label every 500 ms while the
                    ' basic shadow set lists are built, and the timer is stopped right after.
                    initShadBuildTimer.Interval = 500
                    initShadBuildTimer.Start()
                    processStatus = 50020
                    buildBasicShadowSetLists(Nothing)
                    initShadBuildTimer.Stop()

                    processStatus = 50030
                    fileProgressLab.Text = "Initiating shadow processing background tasks"
                    Application.DoEvents()
                    ' The background worker, which shows the shadow processing form, starts only
                    ' when the load dialog asked for shadows, shadow processing on load is still
                    ' enabled and the A member count is above zero.
                    If (shadowsToProcess And processShadowSetsOnLoading And shadowMemberCountA > 0) Then
                        shadPreBackgroundWorker.RunWorkerAsync()
                    End If
                    processStatus = 50040
                    fileProgressLab.Text = ""

                    ' A warning colour on the panel is repeated on the progress label text to draw
                    ' attention to the table.
                    If Not (controlsPanel2.BackColor = Color.ForestGreen) Then
                        fileProgressLab.Text = "Check table for file processing warnings"
                        fileProgressLab.ForeColor = controlsPanel2.BackColor
                    End If
                End If
                processStatus = 50100
                controlsPanel2.Visible = True

                ' listOfDaysInOrder is rebuilt from scratch and sorted with dateListComparer,
                ' since Hashtable keys come in no set order.
                listOfDaysInOrder.Clear()
                For Each key As String In listOfDays.Keys
                    listOfDaysInOrder.Add(key)
                Next
                listOfDaysInOrder.Sort(New dateListComparer)

                ' With shadow processing on, the exit button reads "Next", so its first click
                ' shows the shadow set summary instead of closing.
                If processShadowSetsOnLoading And t4Dataset.Tables.Count > 0 Then exitButton.Text = "Next"
                rowBeingProcessedLab.Text = "Done"
                result = "OK"
            Catch ex As Exception
                errorReporter("Open and read file completion processing failed " & ex.Message, "")
                If debugLevel >= 3 Then errorReporter("Checkpoint = " & processStatus, "")
                result = "Failed"
            End Try
        End If
        If debugLevel >= 10 Then errorReporter("Open and read data completed.", "")
        Return result
    End Function
    ''' <summary>
    ''' Returns the row count of the table that new samples will go into, creating the table if
    ''' needed. An existing table gets its grid "Files" count raised by one. A new table gets a grid
    ''' row whose column 3 shows node, date and type: 19jul2015_NODE1_cpu becomes "NODE1
    ''' 19jul2015    cpu". It also gets a Files count of 1 and a return of 0, which
    ''' readSingleT4CSVFile reads as "no first sample yet".
    ''' </summary>
    Private Function getNewDataTable(ByVal newTableName As String) As Integer
        Dim fileRow As Integer
        If t4Dataset.Tables.Contains(newTableName) Then
            For Each singleDGVRow As DataGridViewRow In fieldListDGV.Rows
                If singleDGVRow.Cells(0).Value.ToString = newTableName Then
                    fileRow = singleDGVRow.Cells(0).RowIndex
                    Exit For
                End If
            Next
            fieldListDGV(6, fileRow).Value = CInt(fieldListDGV(6, fileRow).Value) + 1
            getNewDataTable = t4Dataset.Tables(newTableName).Rows.Count
        Else
            t4Dataset.Tables.Add(newTableName)
            With fieldListDGV
                .Rows.Add()
                .Item(0, fieldListDGV.Rows.Count - 1).Value = newTableName
                .Item(3, fieldListDGV.Rows.Count - 1).Value = newTableName.Split("_")(1) & "    " & newTableName.Split("_")(0) & "    " & newTableName.Split("_")(
                        2)
                fileRow = fieldListDGV.Rows.Count - 1
                ' Moving the current cell scrolls the grid to the newest row as files load.
                fieldListDGV.CurrentCell = fieldListDGV.Rows(fileRow).Cells(3)
                fieldListDGV.Item(6, fileRow).Value = 1
                getNewDataTable = 0
            End With
        End If
        Application.DoEvents()

    End Function
    ''' <summary>
    ''' Reads one CSV file into the table named date_node_type, moving to another table whenever a
    ''' sample's date changes. Header rows before the first sample define the columns. Each timed
    ''' row becomes a table row with the rounded time in column 0, the same time as text in column
    ''' 1, and the fields after them. Returns node, last sample date-time, and the first and last
    ''' sample times. Errors other than malformed lines are rethrown with the file name.
    ''' </summary>
    Private Function readSingleT4CSVFile(ByVal csvfile As String) As String()
        Dim result As String()

        Dim recordsInFile As Integer
        Dim sampleIntervalForThisFile As Integer = 0
        Dim lineIndex As Integer
        Dim fileAndTable As Integer
        Dim startTime As String = ""
        Dim endTime As String = ""
        Dim lastSampleDateTime As String = ""
        Dim tableFirstSample As String = ""
        Dim nodeName As String = Path.GetFileName(csvfile).Split("_")(1)
        Dim processStep As Integer = 0
        Dim fieldList(0) As String
        Dim fieldCount As Integer = 0
        Dim lastSampleSeconds As Integer = 0
        Dim lastSampleTime As String = "00:00:00"
        Dim rowIndex As Integer = 0
        Dim rowsRead As Integer = 0
        Dim rowsInserted As Integer = 0
        Dim rowsWithDuplicateTime As Integer = 0

        Try
            Using verifiedData As New Microsoft.VisualBasic.FileIO.TextFieldParser(csvfile)
                Dim inDataSection As Boolean = False   ' Set at the first '[' or '$$$ START' marker
                Dim handledOOBData As Boolean = False  ' Set once the header rows before the samples have been read

                Dim dateRecognizer1 As New Regex("\A\d{1,2}-\D{3,4}-\d{4} \d{2}:\d{2}:\d{2}") ' Matches '20-AUG-2018 21:05:11' or ' 2-AUG-2018 21:05:11'

                ' Get details from the file name
                Dim fileNameElements As String() = Path.GetFileName(csvfile).Split(".")(0).Split("_")
                Dim postfixInfo As String = ""
                If fileNameElements.Length > 6 Then
                    ' A seventh name part becomes a "-" suffix on the type:
                    ' abc_NODE1_19jul2015_0000_2359_cpu_x.csv gives table 19jul2015_NODE1_cpu-x.
                    ' Parts beyond the seventh are not used.
                    postfixInfo = "-" & fileNameElements(6)
                Else
                    postfixInfo = ""
                End If
                Dim newTableName As String = fileNameElements(2) & "_" & fileNameElements(1) & "_" & fileNameElements(5) & postfixInfo  'New table name is - date_node_type_postfix
                Dim oldTableName As String = ""

                verifiedData.TextFieldType = FileIO.FieldType.Delimited
                verifiedData.SetDelimiters(",")
                recordsInFile = 0
                lineIndex = 0
                ' Get or create a data table for the new data
                fileAndTable = getNewDataTable(newTableName)
                processStep = 10
                While Not verifiedData.EndOfData
                    Try
                        rowsRead += 1
                        Dim dataRowFields As String()
                        dataRowFields = verifiedData.ReadFields()
                        Dim skipRow As Boolean = False

                        'Find and extract the sample interval and node configuration from the first row
                        If lineIndex = 0 Then
                            ' The first line is never stored as data; it is only scanned for the
                            ' sample interval and, in "_comp." files, for the node configuration.
                            processStep = 20
                            For Each singleField As String In dataRowFields
                                If singleField.ToLower.Contains("sampling interval") Or singleField.ToLower.Contains("sample interval") Then
                                    ' The interval is the first word after the first colon with
                                    ' "seconds" removed, so "Sample interval: 60 seconds" gives
                                    ' 60. An empty value means 60, and a non-numeric word makes
                                    ' CType fail, which fails the whole file.
                                    Dim sampleInterval As String = singleField.Split(":")(1).Trim.Split(" ")(0).ToLower.Replace("seconds", "")
                                    sampleIntervalForThisFile = If(sampleInterval <> "", CType(sampleInterval, Integer), 60)
                                End If
                                ' A node's configuration text starts from the value after the
                                ' colon of a "monitor comment" field. MpCpus and Cpu Conf fields
                                ' are appended once each, and only after that entry exists.
                                If csvfile.Contains("_comp.") Then
                                    If nodeConfigurationData.ContainsKey(nodeName) Then
                                        If singleField.Contains("MpCpus") AndAlso Not nodeConfigurationData(nodeName).ToString.Contains("MpCpus") Then nodeConfigurationData(nodeName) = nodeConfigurationData(nodeName).ToString & "," & singleField.Trim
                                        If singleField.Contains("Cpu Conf") AndAlso Not nodeConfigurationData(nodeName).ToString.Contains("Cpu Conf") Then nodeConfigurationData(nodeName) = nodeConfigurationData(nodeName).ToString & "," & singleField.Trim
                                    Else
                                        If singleField.ToLower.Contains("monitor comment") Then
                                            nodeConfigurationData.Add(nodeName, singleField.Split(":")(1).Trim)
                                        End If
                                    End If
                                End If

                            Next
                            processStep = 30
                            skipRow = True
                        End If
                        ' Determines whether the program is currently processing within the data markers.
                        If Not inDataSection And dataRowFields(0).StartsWith("[") Then
                            ' A line starting with "[" opens the data section and is itself read
                            ' as a header row, while a "$$$ START" line opens it and is skipped.
                            inDataSection = True
                            skipRow = False
                        ElseIf Not inDataSection And dataRowFields(0).ToUpper.StartsWith("$$$ START") Then
                            inDataSection = True
                            skipRow = True
                        End If

                        ' Until handledOOBData is set, data-section rows are headers. That part
                        ' ends at a "$$$ END" line, which is skipped, or at the first row whose
                        ' first field matches the date pattern, which is then kept as a sample.
                        If Not skipRow And inDataSection And Not handledOOBData Then
                            processStep = 40
                            If dataRowFields(0).ToUpper.StartsWith("$$$ END") Then
                                handledOOBData = True
                                skipRow = True
                                ' Interval reconciliation: a file without its own interval borrows
                                ' the common one, the first file to report one sets it, and a
                                ' differing file makes it negative. Example: common 60 and a file
                                ' at 30 give -30. A later 60-second file then compares 60 with -30
                                ' and sets -60, so the flag stays negative for the rest of the
                                ' load.
                                If sampleIntervalForThisFile = 0 Then
                                    sampleIntervalForThisFile = commonSampleInterval
                                ElseIf commonSampleInterval = 0 Then
                                    commonSampleInterval = sampleIntervalForThisFile
                                ElseIf commonSampleInterval <> sampleIntervalForThisFile Then
                                    commonSampleInterval = -sampleIntervalForThisFile
                                End If
                            ElseIf dateRecognizer1.IsMatch(dataRowFields(0)) Then
                                handledOOBData = True
                                skipRow = False
                                If sampleIntervalForThisFile = 0 Then
                                    sampleIntervalForThisFile = commonSampleInterval
                                ElseIf commonSampleInterval = 0 Then
                                    commonSampleInterval = sampleIntervalForThisFile
                                ElseIf commonSampleInterval <> sampleIntervalForThisFile Then
                                    commonSampleInterval = -sampleIntervalForThisFile
                                End If
                            Else
                                'Read and sample headers in 'out of band data' (i.e. outside the $$$ start / end)
                                processStep = 50
                                ' fieldList grows by each header row's field count and keeps every
                                ' header text in order, so data-row values can be matched to their
                                ' header by position.
                                recordsInFile += dataRowFields.Length

                                ReDim Preserve fieldList(recordsInFile - 1)
                                For Each singleField As String In dataRowFields
                                    fieldList(fieldCount) = singleField.ToString
                                    fieldCount += 1
                                    ' Every column name is prefixed with the node in brackets,
                                    ' e.g. "[NODE1]".
                                    Dim fieldName As String = "[" & nodeName & "]" & (singleField.Replace("sample time", "Sample Time"))
                                    ' The first sample time column of the whole load registers
                                    ' "Sample Time" in fieldNameHash and is typed DateTime. Later
                                    ' tables get the column with the default type when it is
                                    ' absent. SampleTimeAsAString follows it, which is why data
                                    ' fields start at column 2 and sample values go to index + 1.
                                    If fieldName.ToLower.Trim.Contains("sample time") Then
                                        If Not t4Dataset.Tables(newTableName).Columns.Contains("Sample Time") Then
                                            If Not fieldNameHash.ContainsKey("Sample Time") Then
                                                fieldNameHash.Add("Sample Time", newTableName)
                                                t4Dataset.Tables(newTableName).Columns.Add(fieldName, System.Type.GetType("System.DateTime"))
                                                t4Dataset.Tables(newTableName).Columns.Add("SampleTimeAsAString", System.Type.GetType("System.String"))
                                            Else
                                                If Not t4Dataset.Tables(newTableName).Columns.Contains(fieldName) Then
                                                    t4Dataset.Tables(newTableName).Columns.Add(fieldName)
                                                End If
                                                If Not t4Dataset.Tables(newTableName).Columns.Contains("SampleTimeAsAString") Then
                                                    t4Dataset.Tables(newTableName).Columns.Add("SampleTimeAsAString", System.Type.GetType("System.String"))
                                                End If
                                            End If
                                        End If
                                    Else
                                        If singleField <> "" Then
                                            ' Header fields are expected to contain "]", so the
                                            ' prefixed name splits into at least three parts. The
                                            ' name is rebuilt from the first three, dropping
                                            ' anything after a further "]". Example:
                                            ' "[NODE1][CPU]Busy" stays as it is, while
                                            ' "[NODE1][CPU]Busy]x" becomes "[NODE1][CPU]Busy".
                                            ' Blank header fields add no column.
                                            Dim splitName As String() = fieldName.Split("]")
                                            Dim newFieldName As String = splitName(0) & "]" & splitName(1) & "]" & splitName(2)
                                            If Not t4Dataset.Tables(newTableName).Columns.Contains(fieldName) Then
                                                t4Dataset.Tables(newTableName).Columns.Add(newFieldName, System.Type.GetType("System.Double"))
                                            End If
                                        End If
                                    End If
                                Next

                            End If
                        End If
                        ' Processes the timed sample rows
                        processStep = 60
                        If Not skipRow And handledOOBData Then
                            If dateRecognizer1.IsMatch(dataRowFields(0)) Then

                                ' Any fraction after the first dot is cut before roundTimeDown is
                                ' applied with this file's interval. The rounded value is what the
                                ' duplicate check, gap filling and the stored row use.
                                Dim sampleTime As String = roundTimeDown((dataRowFields(0).Split(".")(0)), sampleIntervalForThisFile)
                                ' With duplicate removal on and more than one file loaded, a row
                                ' whose rounded time equals the previous one is written with its
                                ' values to the table's duplicate log and dropped.
                                If removeDuplicates And listOfFilesToProcess.Count > 1 AndAlso sampleTime = lastSampleTime Then
                                    errorReporter("Duplicate sample for time " & sampleTime, newTableName & "_duplicate_samples_")
                                    Dim samples As String = ""
                                    For fieldIndex As Integer = 1 To dataRowFields.Length - 1
                                        If samples = "" Then
                                            samples &= dataRowFields(fieldIndex).ToString
                                        Else
                                            samples &= ", " & dataRowFields(fieldIndex).ToString
                                        End If
                                    Next
                                    errorReporter("  " & samples, newTableName & "_duplicate_samples_")
                                    rowsWithDuplicateTime += 1
                                Else

                                    ' Fills the time between the last and the current sample if the gap is longer than the sample interval
                                    If lastSampleSeconds <> 0 Then
                                        ' lastSampleSeconds is 0 before the file's first sample.
                                        ' When it is set, one row is added for each missed
                                        ' interval. Example: last 10:00:00, interval 60, current
                                        ' 10:03:00: index runs from 36060 to 36120, adding
                                        ' 10:01:00 and 10:02:00. Values are copied from the
                                        ' previous row or set to 0, as fillGapWithLastValue
                                        ' chooses.
                                        If fillGapsOnLoad And listOfFilesToProcess.Count > 1 AndAlso timeOfDayInSec(sampleTime) > lastSampleSeconds + sampleIntervalForThisFile Then
                                            Dim fillSampleTime As String = "00:00:00"
                                            For index As Integer = lastSampleSeconds + sampleIntervalForThisFile To timeOfDayInSec(sampleTime) - sampleIntervalForThisFile Step sampleIntervalForThisFile
                                                rowsInserted += 1
                                                Dim addedRow As DataRow = t4Dataset.Tables(newTableName).NewRow
                                                fillSampleTime = incrementTimeString(lastSampleTime, sampleIntervalForThisFile)
                                                addedRow(0) = CType(fillSampleTime, Date)
                                                addedRow(1) = fillSampleTime
                                                If fillGapWithLastValue Then
                                                    Dim previousRow As DataRow = t4Dataset.Tables(newTableName).Rows(t4Dataset.Tables(newTableName).Rows.Count - 1)
                                                    For fieldIndex As Integer = 1 To dataRowFields.Length - 1
                                                        addedRow(fieldIndex + 1) = previousRow(fieldIndex + 1)
                                                    Next
                                                Else
                                                    For fieldIndex As Integer = 1 To dataRowFields.Length - 1
                                                        addedRow(fieldIndex + 1) = CType(0, Double)
                                                    Next
                                                End If
                                                t4Dataset.Tables(newTableName).Rows.Add(addedRow)
                                                lastSampleSeconds = timeOfDayInSec(fillSampleTime)
                                                lastSampleTime = fillSampleTime
                                            Next
                                        End If
                                    Else
                                        ' The first stored sample of the file records its start
                                        ' time instead of being compared for a gap.
                                        startTime = sampleTime

                                    End If
                                    lastSampleSeconds = timeOfDayInSec(sampleTime)
                                    lastSampleTime = sampleTime
                                    ' fileAndTable is 0 only while the target table has no rows,
                                    ' so the first sample of a new table fixes the date that later
                                    ' rows are compared with.
                                    If fileAndTable = 0 Then tableFirstSample = dataRowFields(0).Split(".")(0)
                                    ' Condition checks whether this is the same day as is currently being processed.

                                    If tableFirstSample.Split(" ")(0) = dataRowFields(0).Split(" ")(0) Then
                                        endTime = sampleTime
                                        lastSampleDateTime = dataRowFields(0).Split(".")(0)

                                        dataRowFields(0) = sampleTime    ' Set sample time to rounded value

                                        ' Add a new row to the table with the same name as the current file
                                        Dim newDataTableRow As DataRow = t4Dataset.Tables(newTableName).NewRow
                                        newDataTableRow(0) = CType(dataRowFields(0), Date)
                                        newDataTableRow(1) = dataRowFields(0)
                                        'Add the fields from the sample data with the assumption that the fields are the same between files
                                        For index As Integer = 1 To dataRowFields.Length - 1

                                            ' Numeric fields are stored as Double. When the system
                                            ' decimal separator is a comma, a value containing a
                                            ' dot is rewritten, "12.5" to "12,5", so it converts
                                            ' to 12.5. Non-numeric text is kept only for fields
                                            ' that had a header, and a blank there becomes 0.
                                            If IsNumeric(dataRowFields(index)) Then
                                                If systemDecimalFormat = "," And dataRowFields(index).Split(".").Length > 1 Then
                                                    newDataTableRow(index + 1) = CType(dataRowFields(index).Replace(".", ","), Double)
                                                Else
                                                    newDataTableRow(index + 1) = CType(dataRowFields(index), Double)
                                                End If
                                            ElseIf fieldList(index) <> "" Then
                                                If dataRowFields(index) <> "" Then
                                                    newDataTableRow(index + 1) = dataRowFields(index)
                                                Else
                                                    newDataTableRow(index + 1) = CType(0, Double)
                                                End If
                                            End If
                                        Next
                                        t4Dataset.Tables(newTableName).Rows.Add(newDataTableRow)
                                        endTime = dataRowFields(0)
                                    Else
                                        ' Sample belongs to a new day - create a table for that day with the existing columns
                                        Dim newDayDate As String = dataRowFields(0).Split(" ")(0).ToLower.Replace("-", "")
                                        Dim fixedTableName As String = newDayDate & "_" & fileNameElements(1) & "_" & fileNameElements(5)
                                        fileAndTable = getNewDataTable(fixedTableName)

                                        ' Add columns with existing names from a different table: the time column
                                        ' as a date and the data columns as numbers.
                                        For Each singleColumn As DataColumn In t4Dataset.Tables(newTableName).Columns
                                            Dim colName As String = singleColumn.ColumnName
                                            If colName.ToLower.Contains("sample time") AndAlso Not t4Dataset.Tables(fixedTableName).Columns.Contains(colName) Then
                                                t4Dataset.Tables(fixedTableName).Columns.Add(colName, System.Type.GetType("System.DateTime"))
                                                t4Dataset.Tables(fixedTableName).Columns.Add("SampleTimeAsAString", System.Type.GetType("System.String"))
                                            Else
                                                If Not t4Dataset.Tables(fixedTableName).Columns.Contains(colName) Then
                                                    t4Dataset.Tables(fixedTableName).Columns.Add(colName, System.Type.GetType("System.Double"))
                                                End If
                                                If Not t4Dataset.Tables(fixedTableName).Columns.Contains("SampleTimeAsAString") Then
                                                    t4Dataset.Tables(fixedTableName).Columns.Add("SampleTimeAsAString", System.Type.GetType("System.String"))
                                                End If
                                            End If
                                        Next
                                        ' From here on rows go to the new day's table;
                                        ' oldTableName is kept so the midnight clean-up below can
                                        ' fall back to it.
                                        oldTableName = newTableName
                                        newTableName = fixedTableName

                                        tableFirstSample = dataRowFields(0).Split(".")(0)
                                        lastSampleDateTime = dataRowFields(0).Split(".")(0)
                                        dataRowFields(0) = sampleTime
                                        Dim newDataTableRow As DataRow = t4Dataset.Tables(newTableName).NewRow
                                        newDataTableRow(0) = CType(dataRowFields(0), Date)
                                        newDataTableRow(1) = dataRowFields(0)
                                        'Add the fields from the sample data with the assumption that the fields are the same between files
                                        For index As Integer = 1 To dataRowFields.Length - 1
                                            ' Unlike the same-day branch, blank or text fields
                                            ' here are stored without consulting fieldList.
                                            If IsNumeric(dataRowFields(index)) Then
                                                If systemDecimalFormat = "," And dataRowFields(index).Split(".").Length > 1 Then
                                                    newDataTableRow(index + 1) = CType(dataRowFields(index).Replace(".", ","), Double)
                                                Else
                                                    newDataTableRow(index + 1) = CType(dataRowFields(index), Double)
                                                End If
                                            ElseIf dataRowFields(index) <> "" Then
                                                newDataTableRow(index + 1) = dataRowFields(index)
                                            Else
                                                newDataTableRow(index + 1) = CType(0, Double)
                                            End If

                                        Next

                                        t4Dataset.Tables(newTableName).Rows.Add(newDataTableRow)
                                        endTime = dataRowFields(0)
                                    End If
                                End If
                            End If
                            ' Raised for each data row handled, so only the first row of a table
                            ' run can set tableFirstSample.
                            fileAndTable += 1
                        End If
                    Catch ex As FileIO.MalformedLineException   'This data file has accidental lines - just ignore them.
                        errorReporter("Line is not valid and will be ignored; Error message is " & ex.Message, "")
                    End Try
                    lineIndex += 1
                End While
                rowIndex = t4Dataset.Tables(newTableName).Rows.Count
                ' fiddle to handle 00:00 end day sampling.
                If rowIndex > 0 Then
                    ' A final sample at exactly 00:00:00 is deleted from the last table. If that
                    ' leaves the table empty, the table and its grid row are removed and endTime
                    ' falls back to the last sample of the previous table. When this file had no
                    ' earlier table, the reported row count is 0.
                    If timeAsString(CType(t4Dataset.Tables(newTableName).Rows(t4Dataset.Tables(newTableName).Rows.Count - 1)(0), Date)).Split(" ")(
                            1) = "00:00:00" Then
                        t4Dataset.Tables(newTableName).Rows(t4Dataset.Tables(newTableName).Rows.Count - 1).Delete()
                        If t4Dataset.Tables(newTableName).Rows.Count = 0 Then
                            t4Dataset.Tables.Remove(newTableName)
                            Dim removeRow As Integer = -1
                            For Each singleDGVRow As DataGridViewRow In fieldListDGV.Rows
                                If singleDGVRow.Cells(0).Value.ToString = newTableName Then
                                    removeRow = singleDGVRow.Index
                                    Exit For
                                End If
                            Next
                            If removeRow <> -1 Then fieldListDGV.Rows.RemoveAt(removeRow)
                            newTableName = oldTableName
                            If newTableName <> "" Then
                                endTime = timeAsLocalTimeString(CType(t4Dataset.Tables(newTableName).Rows(t4Dataset.Tables(newTableName).Rows.Count - 1)(
                                        0), Date))
                            End If
                            rowIndex = If(newTableName <> "", t4Dataset.Tables(newTableName).Rows.Count, 0)
                        End If
                    End If
                Else
                    ' A file that produced no rows reports its end time equal to its start time.
                    endTime = startTime
                End If
            End Using
        Catch ex As Exception
            ' Any other error ends the whole file: the step reached is logged and a new exception
            ' is thrown, which openAndReadData turns into "Failed".
            errorReporter("File processing failed on file " & csvfile & " /checkpoint: " & processStep & " Error is " & ex.Message, "")
            Throw New Exception("File processing failed on file " & csvfile & ". Error is " & ex.Message)
        End Try
        If debugLevel >= 10 Then
            errorReporter("Reading CSV file " & csvfile & " completed; Node name " & nodeName & ", Start Time:" & startTime &
                    ", End Time:" & endTime, "")
            errorReporter("---> Table generated with " & rowIndex & " rows - original CSV file has " & rowsRead.ToString & " rows, " &
                    rowsInserted.ToString & " additional rows generated, " & rowsWithDuplicateTime.ToString & " duplicate sample times ignored.", "")
        End If

        result = {nodeName, lastSampleDateTime, startTime, endTime}
        Return result
    End Function
    ''' <summary>
    ''' Finishes one table after all files are read. It raises sampleCountLab to the table's row
    ''' count if larger and writes field and sample counts to hidden grid columns 1 and 2. It keeps
    ''' the earliest start and latest end in columns 4 and 5 and lets generateClassesHashes index
    ''' the table's fields. Finally it widens the class-level startTime and endTime. Tables without
    ''' rows are left untouched, and errors are rethrown with the table name.
    ''' </summary>
    Private Sub readSingleT4CSVFile_CompletionProcessing(ByVal dataSource As DataTable, ByVal dataGridIndex As Integer)
        Try
            If dataSource.Rows.Count > 0 Then
                Dim dataTableStartTime As Date = infiniteFuture
                Dim dataTableEndTime As Date = distantPast
                Dim fieldCount As Integer = dataSource.Columns.Count
                ' Assumes that each successive sample set has the same fields as the previous one.
                If dataSource.Rows.Count > CType(sampleCountLab.Text, Integer) Then sampleCountLab.Text = dataSource.Rows.Count

                dataTableStartTime = CType(dataSource.Rows(0)(0), Date)
                dataTableEndTime = CType(dataSource.Rows(dataSource.Rows.Count - 1)(0), Date)

                ' Sets description for the data set and times, and sample count
                fieldListDGV.Item(1, dataGridIndex).Value = fieldCount
                fieldListDGV.Item(2, dataGridIndex).Value = dataSource.Rows.Count
                fieldListDGV.CurrentCell = fieldListDGV.Rows(dataGridIndex).Cells(3)

                ' Existing start and end cells are compared as text with timeAsLocalTimeString
                ' output, so start only moves earlier and end only later; an empty cell simply
                ' takes the value.
                If IsNothing(fieldListDGV.Item(4, dataGridIndex).Value) OrElse fieldListDGV.Item(4, dataGridIndex).Value.ToString > timeAsLocalTimeString(dataTableStartTime) Then
                    fieldListDGV.Item(4, dataGridIndex).Value = timeAsLocalTimeString(dataTableStartTime)
                End If
                If IsNothing(fieldListDGV.Item(5, dataGridIndex).Value) OrElse fieldListDGV.Item(5, dataGridIndex).Value.ToString < timeAsLocalTimeString(
                        dataTableEndTime) Then
                    fieldListDGV.Item(5, dataGridIndex).Value = timeAsLocalTimeString(dataTableEndTime)
                End If

                ' Determines all fields for the data set/day/node and builds internal hashes
                generateClassesHashes(dataSource, workingSpinnerLab)
                If dataTableStartTime < startTime Then startTime = dataTableStartTime
                If dataTableEndTime > endTime Then endTime = dataTableEndTime
            End If
        Catch ex As Exception
            Throw New Exception("Completion processing failed on " & dataSource.TableName & ". Error is " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the sample summary with a grid of shadow sets against nodes. A member is listed as
    ''' Local when the node's direct-attached entry for that set includes it, and as Remote
    ''' otherwise. A set shows "Never Mounted" when its mount status does not name the node. Cells
    ''' with Remote or Never Mounted text are red. Notes below the grid flag unmounted sets,
    ''' non-local members and many single-member sets, and the exit button then reads "OK".
    ''' </summary>
    Private Sub reportShadowSetSummary()
        Try
            Dim rowIndexPitch As Integer = 1
            Dim useShadowSetCountA As Integer = 0
            Dim nonMountedShadowSetCount As Integer = 0
            Dim nonMountedDiskCount As Integer = 0

            Dim selectedList As Hashtable
            ' List A is used unless custom rules are active with a rule set other than the first
            ' configured one, in which case list B is shown.
            If shadowRules <> "Custom" Or
                    (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)) Then
                selectedList = shadowSetListA
            Else
                selectedList = shadowSetListB
            End If
            Dim keyList As New List(Of String)
            For Each singleKey As String In selectedList.Keys
                keyList.Add(singleKey)
            Next
            ' Keys are sorted with shadowSetNameComparer so every node column fills rows in the
            ' same order.
            keyList.Sort(New shadowSetNameComparer)

            shadowDirectAttachedDisks = checkDirectDiskStatus()    ' Builds hash for direct attached disks
            shadowMountStatus = checkShadowMountStatus()           ' Builds hash for mounts
            Dim lastRowForShadowSet As New List(Of String)

            If shadowRules = "Custom" Then
                shadowDefinitionsLabel.Text = "Custom rules " & shadowRuleSetActive
            Else
                shadowDefinitionsLabel.Text = shadowRules
            End If
            sampleSummaryPanel.Visible = False
            shadowIndicatorsPanel.Visible = True

            shadowSetMountSummaryDGV.Rows.Clear()
            shadowSetMountSummaryDGV.Columns.Clear()
            ' One column per node plus column 0 for the set names; nodes fill columns 1, 2 and on
            ' in nodeList key order, tracked by rowIndexPitch.
            shadowSetMountSummaryDGV.ColumnCount = nodeList.Count + 1
            ' Column 0 - shadow set numbers etc
            shadowSetMountSummaryDGV.Columns(0).Width = 100
            shadowSetMountSummaryDGV.Columns(0).HeaderText = ""
            shadowSetMountSummaryDGV.DefaultCellStyle.WrapMode = DataGridViewTriState.True

            Dim columnHeaderRowHeight As Integer = shadowSetMountSummaryDGV.ColumnHeadersHeight ' Get header height
            Dim rowHeight As Integer = columnHeaderRowHeight                                    ' Use this as initial row height

            For Each nodeName As String In nodeList.Keys
                shadowSetMountSummaryDGV.Columns(rowIndexPitch).Width = 150
                shadowSetMountSummaryDGV.Columns(rowIndexPitch).HeaderText = nodeName

                For Each shadowSetKey As String In keyList
                    Dim cellContent As String = ""
                    ' rowIndex here is the cell's line count: 1 unless the set is mounted on this
                    ' node, then its member count; it scales the row height.
                    Dim rowIndex As Integer = 1
                    If shadowMountStatus.ContainsKey(shadowSetKey) AndAlso shadowMountStatus(shadowSetKey).ToString.Contains(nodeName) Then
                        ' Shadow set is mounted on this node.  Get disk list and format
                        Dim shadowMembers() As String = selectedList(shadowSetKey).ToString.Split(",")
                        rowIndex = shadowMembers.Count
                        ' useShadowSetCountA counts single-member sets per node, so one such set
                        ' mounted on three nodes counts three times.
                        If rowIndex = 1 Then useShadowSetCountA += 1
                        ' list disk names for each specified member of the shadow set
                        For Each singleShadowMember As String In shadowMembers
                            Dim itemToCheck As String = nodeName & "|" & shadowSetKey & "|"
                            Dim shadowSetMemberName As String = ""
                            If shadowDirectAttachedDisks.ContainsKey(itemToCheck) AndAlso shadowDirectAttachedDisks(itemToCheck).ToString.Split(","c).Contains(singleShadowMember) Then
                                shadowSetMemberName = singleShadowMember & ": Local"
                            Else
                                If singleShadowMember <> "" Then
                                    shadowSetMemberName = singleShadowMember & ": Remote"
                                Else

                                    shadowSetMemberName = ""
                                End If
                                ' Every member not found local, blank ones included, counts toward
                                ' the not-mounted disk note.
                                nonMountedDiskCount += 1
                            End If
                            If cellContent = "" Then
                                cellContent = shadowSetMemberName

                            Else
                                cellContent = cellContent & Environment.NewLine & shadowSetMemberName
                            End If
                        Next
                    Else
                        cellContent = shadowSetKey & " Never Mounted"
                        nonMountedShadowSetCount += 1
                    End If

                    ' Positions and adds a new row for each shadow set for where it occurs anywhere in the cluster
                    Dim thisRowIndex As Integer
                    ' lastRowForShadowSet lists set names in the order their rows were added to
                    ' the freshly cleared grid, so a name's list position equals its row index;
                    ' the first node to meet a set creates its row.
                    If lastRowForShadowSet.Contains(shadowSetKey) Then
                        thisRowIndex = lastRowForShadowSet.IndexOf(shadowSetKey)
                    Else
                        shadowSetMountSummaryDGV.Rows.Add()
                        lastRowForShadowSet.Add(shadowSetKey)
                        thisRowIndex = shadowSetMountSummaryDGV.Rows.Count - 1
                        shadowSetMountSummaryDGV.Rows(thisRowIndex).Height = columnHeaderRowHeight
                        shadowSetMountSummaryDGV.Rows(thisRowIndex).Cells(0).Value = shadowSetKey
                    End If
                    If cellContent.Contains("Remote") Or cellContent.Contains("Not Mounted") Or cellContent.Contains("Never Mounted") Then
                        shadowSetMountSummaryDGV.Rows(thisRowIndex).Cells(rowIndexPitch).Style.ForeColor = Color.Red
                    Else
                        shadowSetMountSummaryDGV.Rows(thisRowIndex).Cells(rowIndexPitch).Style.ForeColor = Color.Black
                    End If
                    shadowSetMountSummaryDGV.Rows(thisRowIndex).Cells(rowIndexPitch).Value = cellContent

                    ' Row height only grows: it becomes line count × header height, so a
                    ' three-member set with 22-pixel headers needs 66 pixels.
                    If shadowSetMountSummaryDGV.Rows(thisRowIndex).Height < rowIndex * columnHeaderRowHeight Then
                        shadowSetMountSummaryDGV.Rows(thisRowIndex).Height = rowIndex * columnHeaderRowHeight
                    End If
                Next
                rowIndexPitch += 1
            Next

            For Each dgvRow As DataGridViewRow In shadowSetMountSummaryDGV.Rows
                rowHeight += dgvRow.Height
            Next

            If nonMountedShadowSetCount > 0 Then
                shadowSetAnalysisLab.Text = "Some shadow sets not mounted cluster-wide"
            End If
            If nonMountedDiskCount > 0 Then
                shadowSetAnalysisLab.Text = shadowSetAnalysisLab.Text & Environment.NewLine & "Some disks not mounted cluster-wide  - processed shadow data may not be complete"
            End If
            ' More single-member occurrences than four per node, e.g. over 12 with 3 nodes, adds
            ' the note that the shadow definitions may be incorrect.
            If useShadowSetCountA > 4 * nodeList.Count Then
                shadowSetAnalysisLab.Text = shadowSetAnalysisLab.Text & Environment.NewLine & "A number of single member shadow sets found - shadow definitions may be incorrect"
            End If
            shadowIndicatorsPanel.Top = preprocessorTitleLab.Top + preprocessorTitleLab.Height + 6
            shadowIndicatorsPanel.Left = 4
            ' Calling the resize handler lays out the newly shown panel and its grid at once.
            Call t4_Preprocessor_Resize(shadowIndicatorsPanel, System.EventArgs.Empty)
            exitButton.Text = "OK"

        Catch ex As Exception
            errorReporter(ex.Message, "")
            exitButton.Text = "OK"
        End Try

    End Sub


    ''' <summary>
    ''' DialogResult starts as None; the Shown handler and the buttons set the value the caller
    ''' finally reads.
    ''' </summary>
    Private Sub t4_Preprocessor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DialogResult = DialogResult.None
    End Sub
    ''' <summary>
    ''' Sets up the eleven grid columns and hides the internal ones: table name, field and sample
    ''' counts, file count and final count. It applies colours and fonts, then runs openAndReadData
    ''' until the result is not empty; an empty result means the shadow warning was aborted.
    ''' Anything but "OK" closes the form: "Cancel" with DialogResult.Cancel, and "Quit" or "Failed"
    ''' with DialogResult.Abort.
    ''' </summary>
    Private Sub t4_Preprocessor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        rowBeingProcessedLab.Visible = False
        fieldListDGV.Rows.Clear()
        With fieldListDGV
            .ColumnCount = 11
            .Columns(0).HeaderText = "Data set (date and file)"
            .Columns(0).Width = 220
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Fields"
            .Columns(1).Width = 220
            .Columns(1).Visible = False
            .Columns(2).HeaderText = "Samples"
            .Columns(2).Width = .Columns(2).MinimumWidth
            .Columns(2).Visible = False

            .Columns(3).HeaderText = "Data (Node, Date and Component)"
            .Columns(3).Width = 220
            .Columns(4).HeaderText = "Start Time"
            .Columns(4).Width = 120
            .Columns(5).HeaderText = "End Time"
            .Columns(5).Width = 120
            .Columns(6).HeaderText = "Files"
            .Columns(6).Width = .Columns(6).MinimumWidth
            .Columns(6).Visible = False
            .Columns(7).HeaderText = "Final Count"
            .Columns(7).Width = .Columns(7).MinimumWidth
            .Columns(7).Visible = False
            .Columns(8).HeaderText = "Fixed Start"
            .Columns(8).Width = 120
            .Columns(9).HeaderText = "Fixed End"
            .Columns(9).Width = 120
            .Columns(10).HeaderText = "Status"
            .Columns(10).Width = 200
        End With

        dataTypeLabel.Text = "Summary of collected data"
        shadowsToProcess = False

        resetColoursAndFonts()

        fileProgressLab.Text = ""
        sampleSummaryPanel.Visible = True
        shadowIndicatorsPanel.Visible = False

        controlsPanel2.Visible = False
        Me.t4_Preprocessor_Resize(sender, e)
        ' ResizeEnd is wired only after the first layout, so later window resizes rerun the same
        ' layout.
        AddHandler Me.ResizeEnd, AddressOf t4_Preprocessor_Resize

        Dim result As String = openAndReadData("Create")
        While result = ""
            result = openAndReadData("Create")
        End While

        ' From debug level 14, the first column of every row in every table is written to a
        ' per-table log.
        If debugLevel >= 14 Then
            For Each singleTable As DataTable In t4Dataset.Tables
                For rowIndex As Integer = 0 To singleTable.Rows.Count - 1
                    errorReporter(singleTable.Rows(rowIndex)(0).ToString, singleTable.TableName & "_tabdata_")
                Next

            Next
        End If
        If result <> "OK" Then
            ' Under Mono a dialog closed inside its own Shown event never raises Shown again, so
            ' the close waits until Shown has returned.
            BeginInvoke(Sub()
                            DialogResult = If(result = "Cancel", DialogResult.Cancel, DialogResult.Abort)
                            Me.Close()
                        End Sub)
        End If
    End Sub
    ''' <summary>
    ''' Lays panels out from the bottom-right corner. controlsPanel2 sits 10 pixels inside that
    ''' corner, and the summary and shadow panels fill the space above it. Each grid fills its panel
    ''' down to the strip at the panel's bottom.
    ''' </summary>
    Private Sub t4_Preprocessor_Resize(ByVal sender As Object, ByVal e As EventArgs)

        controlsPanel2.Top = Me.ClientSize.Height - controlsPanel2.Height - 10
        controlsPanel2.Left = Me.ClientSize.Width - controlsPanel2.Width - 10

        sampleSummaryPanel.Height = controlsPanel2.Top - sampleSummaryPanel.Top - 6
        sampleSummaryPanel.Width = Me.ClientSize.Width - (sampleSummaryPanel.Left * 2) - 8

        controlsPanel.Top = sampleSummaryPanel.Height - controlsPanel.Height - 6

        controlsPanel.Width = fieldListDGV.Width
        fieldListDGV.Height = controlsPanel.Top - fieldListDGV.Top - 6
        fieldListDGV.Width = sampleSummaryPanel.Width - 8
        processingProgressBar.Width = (controlsPanel.Width - processingProgressBar.Left - 12)

        ' Also resize the shadow use panel
        shadowIndicatorsPanel.Height = controlsPanel2.Top - shadowIndicatorsPanel.Top - 6
        shadowIndicatorsPanel.Width = Me.ClientSize.Width - (shadowIndicatorsPanel.Left * 2) - 8
        shadowStatusPanel.Top = shadowIndicatorsPanel.Height - shadowStatusPanel.Height - 2
        shadowStatusPanel.Width = shadowIndicatorsPanel.Width
        shadowSetMountSummaryDGV.Height = shadowStatusPanel.Top - shadowSetMountSummaryDGV.Top - 4
        shadowSetMountSummaryDGV.Width = shadowIndicatorsPanel.Width - 4

    End Sub
    ''' <summary>
    ''' Each new column gets fill weight 1, keeping the grid's total well under the 65535 limit
    ''' DataGridView places on the sum of fill weights.
    ''' </summary>
    Private Sub fieldListDGV_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles fieldListDGV.ColumnAdded
        e.Column.FillWeight = 1
    End Sub

    ''' <summary>
    ''' Acts by its text: "Next" shows the shadow set summary, which changes the text to "OK".
    ''' Otherwise the form closes with OK if the dataset holds tables, or None if it holds none.
    ''' </summary>
    Private Sub exitButton_Click(sender As Object, e As EventArgs) Handles exitButton.Click
        If exitButton.Text = "Next" Then

            reportShadowSetSummary()

        Else
            If t4Dataset.Tables.Count = 0 Then
                DialogResult = DialogResult.None
            Else
                DialogResult = DialogResult.OK
            End If
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Hands on the interval's absolute value, so a load with mismatched intervals, where the value
    ''' is negative, still passes a positive interval to sampleTimeInterval.
    ''' </summary>
    Private Sub T4_Preprocessor_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        sampleTimeInterval = Math.Abs(commonSampleInterval)
    End Sub

    ''' <summary>
    ''' DataSet.Clear removes the rows of every table but keeps the tables themselves; the form then
    ''' closes as cancelled.
    ''' </summary>
    Private Sub quitButton_Click(sender As Object, e As EventArgs) Handles quitButton.Click
        t4Dataset.Clear()
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on the worker's thread, so the shadow processing form is shown modally there while this
    ''' form's thread stays free.
    ''' </summary>
    Public Sub shadowBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles shadPreBackgroundWorker.DoWork
        ShadowProcessing.ShowDialog()
        ' The form is made for one run, so the next load on this thread gets a fresh one.
        ShadowProcessing.Dispose()
        e.Result = "Done"
    End Sub

    ''' <summary>
    ''' Adds a dot on each tick; past 50 characters the text restarts as the base message with three
    ''' dots, so the label keeps moving without growing.
    ''' </summary>
    Private Sub initShadBuildTimer_Tick(sender As Object, e As EventArgs) Handles initShadBuildTimer.Tick
        fileProgressLab.Text &= "."
        If fileProgressLab.Text.Length > 50 Then fileProgressLab.Text = "Building basic shadow set lists ..."
    End Sub

    ''' <summary>
    ''' Closes the form without touching DialogResult, so it keeps whatever value it already holds.
    ''' </summary>
    Private Sub abortButton_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

End Class
