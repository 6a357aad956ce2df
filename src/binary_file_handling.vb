Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Module binary_file_handling
    Dim binary_file_info_name As String = ""
    Dim archiveFileName As String = ""
    Dim extractToDirectoryFirst As Boolean = False
    Dim binarySaveFailed As Boolean = False

    ''' <summary>
    ''' A saved table file holds a DataTable and the Version it is stamped with. The formatter may
    ''' build nothing else from a file, so a file carrying another type is refused.
    ''' </summary>
    Private Class savedTableBinder
        Inherits SerializationBinder
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(DataTable).FullName Then Return GetType(DataTable)
            If typeName = GetType(Version).FullName Then Return GetType(Version)
            Throw New SerializationException("Not a T4 table type: " & typeName)
        End Function
    End Class

    Public Function initiateReadBinaryDataSet(ByVal binaryFileName As String) As Boolean
        If extractToDirectoryFirst Then
            Return initiateReadBinaryDataSetExtractFirst(binaryFileName)
        Else
            Return initiateReadBinaryDataSetNoExtract(binaryFileName)
        End If
    End Function

    Public Sub readSingleBinary(ByVal tabFile As String)
        If extractToDirectoryFirst Then
            readSingleBinaryFromExtractedFiles(tabFile)
        Else
            readSingleBinaryNoPreExtract(tabFile)
        End If
    End Sub
    Public Function initiateReadBinaryDataSetNoExtract(ByVal binaryFileName As String) As Boolean
        ' ======================================== Initiate the reading of the T4 Binary compressed file set
        ' binaryFileName = Full name of the file (with path) to open

        Dim multiThreadActive As Boolean = True ' Has a dependency on reload then save binary fault that needs resolution
        Dim stagedDataCopy As Boolean = False
        Dim returnValue As Boolean = False

        Dim binaryFileBaseFileName As String
        archiveFileName = binaryFileName

        Try
            If My.Computer.FileSystem.FileExists(binaryFileName) = False Then
                MsgBox("Cannot open input file - " & binaryFileName)
                T4_Chart.loadingSavingLab.Text = ""
                T4_Chart.loadingSavingLab.Visible = False
                T4_Chart.enableDisableDataTools(False)
                Exit Function
            End If

            T4_Chart.loadingSavingLab.Visible() = True
            T4_Chart.loadingSavingLab.ForeColor = Color.Blue

            clearAllHashes()

            fieldNameHash.Clear()

            nodeList.Clear()
            listOfDays.Clear()
            listOfFilesToProcess.Clear()

            listOfFilesToProcess.Add("Binary file: " & binaryFileName)

            listOfFilesForNodeAndType.Clear()
            nodeConfigurationData.Clear()

            t4Dataset.Tables.Clear()
            nodeList.Clear()

            binaryFileBaseFileName = System.IO.Path.GetFileName(binaryFileName).Split(".")(0)
            binaryFileExtractionFolder = IO.Path.GetDirectoryName(binaryFileName) & "\" & binaryFileBaseFileName

            If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) Then
                ' Extraction folder exists - if stagedDataCopy is false, then this should already have been handled before here... but take following as additional protection
                If stagedDataCopy = False Then
                    Dim timeFolderDelete As Boolean = False

                    If MsgBox("Previous import not cleared / Cannot decompress input file - press OK to delete folder " & binaryFileExtractionFolder & "?", vbOKCancel, "Decompress folder exists") = MsgBoxResult.Ok Then
                        My.Computer.FileSystem.DeleteDirectory(binaryFileExtractionFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        timeFolderDelete = True
                    End If

                    If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) Then
                        If timeFolderDelete Then
                            MsgBox("Folder could not be deleted - please remove manually and try again " & binaryFileExtractionFolder, vbOKOnly, "Cannot clean up")
                        End If

                        ' Extraction directory exists
                        T4_Chart.loadingSavingLab.Visible() = False
                        Call T4_Chart.enableDisableDataTools(False)
                        Exit Function
                    End If
                End If
            Else
                stagedDataCopy = False
            End If

            ' ======================================== Unzip the compressed files to the one folder
            T4_Chart.loadingSavingLab.Text = "Decompressing data                "
            T4_Chart.parallelProcessingProgressBar.Value = 5
            t4BinaryFileMultiFileHash.Clear()
            t4BinaryFileList.Clear()

            System.Windows.Forms.Application.DoEvents()

            Using archive As ZipArchive = ZipFile.Open(binaryFileName, ZipArchiveMode.Read)
                For Each datafile As ZipArchiveEntry In archive.Entries
                    Dim fileName As String = datafile.FullName
                    listOfFilesToProcess.Add("  ---- " & fileName)

                    If fileName.ToLower.Contains("binaryfiledata") Then
                        If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) = False Then
                            My.Computer.FileSystem.CreateDirectory(binaryFileExtractionFolder)
                        End If

                        Dim otherdatafile As ZipArchiveEntry = datafile
                        otherdatafile.ExtractToFile(binaryFileExtractionFolder & "/" & otherdatafile.Name)
                        binary_file_info_name = binaryFileExtractionFolder & "/" & otherdatafile.Name
                    ElseIf fileName.ToLower.Contains(".t4s") Then
                        If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) = False Then
                            My.Computer.FileSystem.CreateDirectory(binaryFileExtractionFolder)
                        End If

                        Dim otherdatafile As ZipArchiveEntry = datafile
                        otherdatafile.ExtractToFile(binaryFileExtractionFolder & "/" & otherdatafile.Name)
                    ElseIf fileName.ToLower.Contains(".t4b") Then
                        ' Convert the filename to deduce file type and file number
                        Dim fileNameParts() = fileName.Split(".")(0).Split("_")

                        If IsNumeric(fileNameParts(fileNameParts.Length - 1)) Then
                            ' File ends with numbers - probably a fragmented datafile

                            ' Regenerate data file root name (without fragment number) to create consolidated data file name and store fragment number
                            Dim dataFileName As String = fileName.Replace("_" & fileNameParts(fileNameParts.Length - 1) & ".t4b", "")
                            Dim dataFramentNumber As String = fileNameParts(fileNameParts.Length - 1)

                            If t4BinaryFileList.Contains(dataFileName) Then
                                ' Other fragments already read in, so add this file to this entry fragment list
                                t4BinaryFileMultiFileHash.Item(dataFileName) = t4BinaryFileMultiFileHash.Item(dataFileName).ToString & "," & dataFramentNumber
                            Else
                                ' No other fragments already read in, so add this data file as the first entry in the fragment list and add the consolidated file name to the file list
                                t4BinaryFileList.Add(dataFileName)
                                t4BinaryFileMultiFileHash.Add(dataFileName, dataFramentNumber)
                            End If
                        Else
                            ' Other datafile (not Binary File Data and ends in "t4b)
                            t4BinaryFileList.Add(fileName)
                        End If
                    End If
                Next
            End Using

            T4_Chart.parallelProcessingProgressBar.Maximum = t4BinaryFileList.Count + 20
            T4_Chart.parallelProcessingProgressBar.Value = 10
            Application.DoEvents()

            ' ======================================== Update dataset
            T4_Chart.loadingSavingLab.Text = "Extracting tables                 "
            Application.DoEvents()

            If multiThreadActive Then
                ' Run multithreaded to speed load time on multicore processors
                T4_Chart.binaryBackgroundBackgroundWorker.RunWorkerAsync()          ' if the extraction directory exists, the thread doesn't do anything
                t4BinarySourceFile = binaryFileBaseFileName
                returnValue = True
                ' The thread handles "checkTimes" and "All ok" - which finishes off the display
            Else
                For Each tabFile In t4BinaryFileList
                    readSingleBinaryNoPreExtract(tabFile)
                Next

                t4BinarySourceFile = binaryFileBaseFileName

                returnValue = False
                T4_Chart.binaryCompletionProcessing()
            End If

        Catch ex As Exception
            T4_Chart.loadingSavingLab.Text = ""
            T4_Chart.loadingSavingLab.Visible() = False
            Call errorReporter("Read binary file error", "")
            If debugLevel >= 1 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, "")
            T4_Chart.enableDisableDataTools(False)
            T4_Chart.binaryProcessingTimer.Stop()
        End Try

        Return returnValue
    End Function
    Public Function initiateReadBinaryDataSetExtractFirst(ByVal binaryFileName As String) As Boolean
        ' ======================================== Initiate the reading of the T4 Binary compressed file set
        ' binaryFileName = Full name of the file (with path) to open

        Dim multiThreadActive As Boolean = True ' Has a dependency on reload then save binary fault that needs resolution
        Dim stagedDataCopy As Boolean = False
        Dim returnValue As Boolean = False

        Dim binaryFileBaseFileName As String
        Dim binaryFileExtractionParentFolder As String

        Try
            If My.Computer.FileSystem.FileExists(binaryFileName) = False Then
                MsgBox("Cannot open input file - " & binaryFileName)
                T4_Chart.loadingSavingLab.Text = ""
                T4_Chart.loadingSavingLab.Visible = False
                T4_Chart.enableDisableDataTools(False)
                Exit Function
            End If

            T4_Chart.loadingSavingLab.Visible() = True
            T4_Chart.loadingSavingLab.ForeColor = Color.Blue

            clearAllHashes()

            fieldNameHash.Clear()

            nodeList.Clear()
            listOfDays.Clear()
            listOfFilesToProcess.Clear()

            listOfFilesToProcess.Add("Binary file: " & binaryFileName)

            listOfFilesForNodeAndType.Clear()
            nodeConfigurationData.Clear()

            t4Dataset.Tables.Clear()
            nodeList.Clear()

            binaryFileBaseFileName = System.IO.Path.GetFileName(binaryFileName).Split(".")(0)
            binaryFileExtractionParentFolder = System.IO.Path.GetDirectoryName(binaryFileName)
            binaryFileExtractionFolder = binaryFileExtractionParentFolder & "\" & binaryFileBaseFileName

            If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) Then
                ' Extraction folder exists - if stagedDataCopy is false, then this should already have been handled before here... but take following as additional protection
                If stagedDataCopy = False Then
                    Dim timeFolderDelete As Boolean = False

                    If MsgBox("Previous import not cleared / Cannot decompress input file - press OK to delete folder " & binaryFileExtractionFolder & "?", vbOKCancel, "Decompress folder exists") = MsgBoxResult.Ok Then
                        My.Computer.FileSystem.DeleteDirectory(binaryFileExtractionFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        timeFolderDelete = True
                    End If

                    If My.Computer.FileSystem.DirectoryExists(binaryFileExtractionFolder) Then
                        If timeFolderDelete Then
                            MsgBox("Folder could not be deleted - please remove manually and try again " & binaryFileExtractionFolder, vbOKOnly, "Cannot clean up")
                        End If

                        ' Extraction directory exists
                        T4_Chart.loadingSavingLab.Visible() = False
                        Call T4_Chart.enableDisableDataTools(False)
                        Exit Function
                    End If
                End If
            Else
                stagedDataCopy = False
            End If

            ' ======================================== Unzip the compressed files to the one folder - Potential for hanging if very large files
            T4_Chart.loadingSavingLab.Text = "Decompressing data                "
            T4_Chart.parallelProcessingProgressBar.Value = 5
            t4BinaryFileMultiFileHash.Clear()
            t4BinaryFileList.Clear()

            System.Windows.Forms.Application.DoEvents()

            Dim folderData As New List(Of String)

            If stagedDataCopy = False Then
                ZipFile.ExtractToDirectory(binaryFileName, binaryFileExtractionParentFolder)
            End If

            For Each fileName As String In My.Computer.FileSystem.GetFiles(binaryFileExtractionFolder)

                listOfFilesToProcess.Add("  ---- " & My.Computer.FileSystem.GetName(fileName))

                If fileName.ToLower.Contains("binaryfiledata") Then
                    binary_file_info_name = fileName
                ElseIf fileName.ToLower.Contains(".t4b") Then
                    ' Convert the filename to deduce file type and file number
                    Dim fileNameParts() = fileName.Split(".")(0).Split("_")

                    If IsNumeric(fileNameParts(fileNameParts.Length - 1)) Then
                        ' File ends with numbers - probably a fragmented datafile

                        ' Regenerate data file root name (without fragment number) to create consolidated data file name and store fragment number
                        Dim dataFileName As String = fileName.Replace("_" & fileNameParts(fileNameParts.Length - 1) & ".t4b", "")
                        Dim dataFramentNumber As String = fileNameParts(fileNameParts.Length - 1)

                        If t4BinaryFileList.Contains(dataFileName) Then
                            ' Other fragments already read in, so add this file to this entry fragment list
                            t4BinaryFileMultiFileHash.Item(dataFileName) = t4BinaryFileMultiFileHash.Item(dataFileName).ToString & "," & dataFramentNumber
                        Else
                            ' No other fragments already read in, so add this data file as the first entry in the fragment list and add the consolidated file name to the file list
                            t4BinaryFileList.Add(dataFileName)
                            t4BinaryFileMultiFileHash.Add(dataFileName, dataFramentNumber)
                        End If
                    Else
                        ' Other datafile (not Binary File Data and ends in "t4b)
                        t4BinaryFileList.Add(fileName)
                    End If
                End If
            Next

            T4_Chart.parallelProcessingProgressBar.Maximum = t4BinaryFileList.Count + 20
            T4_Chart.parallelProcessingProgressBar.Value = 10
            Application.DoEvents()

            ' ======================================== Update dataset
            T4_Chart.loadingSavingLab.Text = "Extracting tables                 "
            Application.DoEvents()

            If multiThreadActive Then
                ' Run multithreaded to speed load time on multicore processors
                T4_Chart.binaryBackgroundBackgroundWorker.RunWorkerAsync()          ' if the extraction directory exists, the thread doesn't do anything
                t4BinarySourceFile = binaryFileBaseFileName
                returnValue = True
                ' The thread handles "checkTimes" and "All ok" - which finishes off the display
            Else
                For Each tabFile In t4BinaryFileList
                    readSingleBinary(tabFile)
                Next

                t4BinarySourceFile = binaryFileBaseFileName

                returnValue = False
                T4_Chart.binaryCompletionProcessing()
            End If

        Catch ex As Exception
            T4_Chart.loadingSavingLab.Text = ""
            T4_Chart.loadingSavingLab.Visible() = False
            Call errorReporter("Read binary file error", "")
            If debugLevel >= 1 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, "")
            T4_Chart.enableDisableDataTools(False)
            T4_Chart.binaryProcessingTimer.Stop()
        End Try

        Return returnValue
    End Function
    Public Sub readSingleBinaryNoPreExtract(ByVal tabFile As String)
        ' Read in one datatable

        Dim debugCheckPoint As Integer
        Dim tabFileNameParts As String() = tabFile.Split("_")
        Dim tableName As String
        Dim filestream As FileStream = New FileStream(archiveFileName, FileMode.Open, FileAccess.Read)
        Dim archive As ZipArchive = New ZipArchive(filestream, ZipArchiveMode.Read)

        If tabFileNameParts.Length > 3 Then
            tableName = tabFileNameParts(1) & "_" & tabFileNameParts(2) & "_" & tabFileNameParts(3).Split(".")(0)
        Else
            tableName = tabFileNameParts(1).Split(".")(0)
        End If

        debugCheckPoint = 0

        Try

            Dim tabFileParts() As String = tabFile.Split("_")

            Dim iFormatter As BinaryFormatter = New BinaryFormatter() With {.Binder = New savedTableBinder}
            debugCheckPoint = 1

            If tabFileParts(tabFileParts.Length - 1).Contains(".t4b") = False Then
                ' fragmented file being read
                ' Need to regenerate the full list of file fragments and order into datafile number sequence
                ' Then sequentially read the datatables and append the rows into the consolidated table
                Dim datafileFragmentList As New List(Of Integer)

                For Each thisFragment As String In t4BinaryFileMultiFileHash.Item(tabFile).ToString.Split(",")
                    datafileFragmentList.Add(thisFragment)
                Next

                debugCheckPoint = 2

                datafileFragmentList.Sort()

                Dim returnDatasetParts As New DataSet
                Dim newDatatable As New DataTable

                For Each datafileFragmentNumber In datafileFragmentList

                    Dim datafileFragmentPath = tabFile & "_" & datafileFragmentNumber.ToString & ".t4b"
                    Dim anEntry As ZipArchiveEntry = archive.GetEntry(datafileFragmentPath)
                    Dim filestream1 As IO.Stream = anEntry.Open()
                    Dim DT As DataTable = iFormatter.Deserialize(filestream1)

                    debugCheckPoint = 3

                    filestream1.Close()

                    If newDatatable.Rows.Count = 0 Then
                        ' First pass
                        newDatatable = DT
                    Else
                        ' Second or more pass - import rows to first table
                        debugCheckPoint = 4

                        For rowCursor = 0 To DT.Rows.Count - 1
                            newDatatable.ImportRow(DT.Rows(rowCursor))
                        Next

                    End If

                Next

                debugCheckPoint = 5

                ' Tables are read in parallel, and the collection takes one table at a time.
                SyncLock t4Dataset
                    t4Dataset.Tables.Add(newDatatable)
                End SyncLock

                debugCheckPoint = 54
            Else
                ' Not a fragmented datafile
                debugCheckPoint = 6
                Dim anEntry As ZipArchiveEntry = archive.GetEntry(tabFile)
                Dim filestream1 As IO.Stream = anEntry.Open()

                Dim DT As DataTable = iFormatter.Deserialize(filestream1)
                SyncLock t4Dataset
                    t4Dataset.Tables.Add(DT)
                End SyncLock

                debugCheckPoint = 7

                filestream1.Close()
            End If

            debugCheckPoint = 8

        Catch ex As Exception
            Call errorReporter("Binary file extraction error", tableName & "Error")
            If debugLevel >= 2 Then Call errorReporter("   ---- checkpoint: " & debugCheckPoint, tableName & "Error")
            If debugLevel >= 3 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, tableName & "Error")
        End Try

        archive.Dispose()
        filestream.Dispose()
    End Sub
    Public Sub readSingleBinaryFromExtractedFiles(ByVal tabFile As String)
        ' Read in one datatable

        Dim debugCheckPoint As Integer
        Dim tabFileNameParts As String() = tabFile.Split("_")
        Dim tableName As String

        If tabFileNameParts.Length > 3 Then
            tableName = tabFileNameParts(1) & "_" & tabFileNameParts(2) & "_" & tabFileNameParts(3).Split(".")(0)
        Else
            tableName = tabFileNameParts(1).Split(".")(0)
        End If

        debugCheckPoint = 0

        Try

            Dim tabFileParts() As String = tabFile.Split("_")

            Dim iFormatter As BinaryFormatter = New BinaryFormatter() With {.Binder = New savedTableBinder}
            debugCheckPoint = 1

            If tabFileParts(tabFileParts.Length - 1).Contains(".t4b") = False Then
                ' fragmented file being read

                ' Need to regenerate the full list of file fragments and order into datafile number sequence
                ' Then sequentially read the datatables and append the rows into the consolidated table
                Dim datafileFragmentList As New List(Of Integer)

                For Each thisFragment As String In t4BinaryFileMultiFileHash.Item(tabFile).ToString.Split(",")
                    datafileFragmentList.Add(thisFragment)
                Next

                debugCheckPoint = 2

                datafileFragmentList.Sort()

                Dim datafileFragmentTable As New Hashtable
                Dim returnDatasetParts As New DataSet

                For Each datafileFragmentNumber In datafileFragmentList

                    Dim datafileFragmentPath = tabFile & "_" & datafileFragmentNumber.ToString & ".t4b"
                    Dim filestream As FileStream = File.OpenRead(datafileFragmentPath)
                    Dim DT As DataTable = iFormatter.Deserialize(filestream)
                    datafileFragmentTable.Add(datafileFragmentNumber, DT)

                    debugCheckPoint = 3

                    filestream.Close()

                    My.Computer.FileSystem.DeleteFile(datafileFragmentPath)

                Next

                For Each datafileFragmentNumber In datafileFragmentList
                    Dim DT As DataTable = datafileFragmentTable.Item(datafileFragmentNumber)

                    If t4Dataset.Tables.Contains(DT.TableName) Then
                        debugCheckPoint = 4
                        For rowCursor = 0 To DT.Rows.Count - 1
                            t4Dataset.Tables.Item(DT.TableName).ImportRow(DT.Rows(rowCursor))
                        Next
                    Else
                        debugCheckPoint = 5
                        t4Dataset.Tables.Add(DT)
                    End If
                Next

                datafileFragmentTable.Clear()

                debugCheckPoint = 54
            Else
                ' Not a fragmented datafile
                debugCheckPoint = 6
                Dim filestream As FileStream = File.OpenRead(tabFile)
                Dim DT As DataTable = iFormatter.Deserialize(filestream)
                t4Dataset.Tables.Add(DT)

                debugCheckPoint = 7

                filestream.Close()
                My.Computer.FileSystem.DeleteFile(tabFile)
            End If

            debugCheckPoint = 8

        Catch ex As Exception
            Call errorReporter("Binary file extraction error", tableName & "Error")
            If debugLevel >= 2 Then Call errorReporter("   ---- checkpoint: " & debugCheckPoint, tableName & "Error")
            If debugLevel >= 3 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, tableName & "Error")
        End Try

    End Sub
    Public Function binaryReadCompletion() As Boolean
        Dim debugCheckPoint As Integer = 0

        T4_Chart.parallelProcessingProgressBar.Maximum = t4Dataset.Tables.Count
        T4_Chart.parallelProcessingProgressBar.Value = 0

        Try
            ' ======================================== Check times if multithreaded - chain to completion code
            Dim importDateFormatString As String = ""
            Dim checkTimesDuringImport As Boolean = False

            ' Generate the lookup hashes
            T4_Chart.loadingSavingLab.Text = "Generating lookups                 "
            Application.DoEvents()

            For Each readTable As DataTable In t4Dataset.Tables
                If readTable.TableName <> "Control_Data" Then
                    ' This lookup build code is single threaded - concurrency problems
                    Call generateClassesHashes(readTable, Nothing)
                End If

                T4_Chart.parallelProcessingProgressBar.Increment(1)
            Next

            ' ======================================== Create time list
            T4_Chart.loadingSavingLab.Text = "Checking times              "

            Dim rowNumber As Integer = 0

            Dim controlTimes As New Hashtable

            If t4Dataset.Tables.Contains("Control_Data") = False Then
                Throw New System.Exception("Control table missing")
            End If

            For Each readRow As DataRow In t4Dataset.Tables.Item("Control_Data").Rows
                If readRow("Node").ToString <> "FullPeriod" Then
                    nodeList.Add(readRow("Node").ToString, rowNumber)
                    controlTimes.Add(readRow("Node").ToString, readRow("Start").ToString & "|" & readRow("End").ToString)
                End If
                rowNumber = rowNumber + 1
            Next

            debugCheckPoint = 1

            ' get timezone and shadow set
            If binary_file_info_name <> "" Then
                T4_Chart.loadingSavingLab.Text = "Loading timezone and shadow set  "

                Const kVersion As String = "T4 Binary Version"
                Const kDateFormat As String = "DateTime Format"
                Const kShadowRules As String = "shadowRules"
                Const kShadowRuleSetsForThisConfiguration As String = "shadowRuleSetsForThisConfiguration"
                Const kShadowRuleSetActive As String = "shadowRuleSetActive"
                Const kNodeConfigurationData As String = "nodeConfigurationData"

                Dim shadowConfigName As String = ""

                Dim returnString As String

                Dim sr As StreamReader = New StreamReader(binary_file_info_name)
                Dim settingLine(2) As String
                Dim keyName As String

                ' Read and display lines from the file until the end of 
                ' the file is reached.
                Do
                    returnString = sr.ReadLine()
                    If returnString IsNot Nothing Then

                        settingLine = returnString.Split("=")
                        If settingLine.Count > 1 Then

                            keyName = settingLine(0).Trim
                            Select Case keyName
                                Case kVersion
                                    binaryFileVersion = settingLine(1).Trim
                                Case kDateFormat
                                    importDateFormatString = settingLine(1).Trim
                                Case kShadowRules
                                    shadowRules = settingLine(1).Trim
                                Case kShadowRuleSetsForThisConfiguration
                                    shadowConfigName = settingLine(1).Trim
                                Case kShadowRuleSetActive
                                    shadowRuleSetActive = settingLine(1).Trim
                                Case kNodeConfigurationData
                                    nodeConfigurationData.Add(settingLine(1).Trim.Split("|")(0), settingLine(1).Trim.Split("|")(1))
                            End Select

                        End If
                    End If
                Loop Until returnString Is Nothing
                sr.Close()

                If shadowConfigName <> "" Then
                    ' =  need to regenerate the shadow configs for this particular configuration
                    shadowRuleSetsForThisConfiguration.Clear()

                    ' Wipe out any custom shadow rule sets - created previously
                    For Each shadowConfig As String In shadowConfigName.Split(",")
                        shadowRuleSetsForThisConfiguration.Add(shadowConfig)
                    Next

                    ' Load shadow customizations
                    For Each shadowSetName As String In shadowRuleSetsForThisConfiguration
                        Dim shadowSetDescriptor As shadowListDescriptor = loadShadowDataFile(shadowSetName, binaryFileExtractionFolder)

                        ' If shadowSet has a name, then there is a file for the set allocated to this dataset
                        ' Customized shadow set - fill in customShadow dictionary
                        If shadowSetDescriptor.name <> "" Then
                            ' Some Custom Shadow is used in current configuration, so amend the shadow hash table  - otherwise this custom shadow rule is not used
                            customShadowSetsList(shadowSetName) = shadowSetDescriptor
                        End If
                    Next
                End If

                If importDateFormatString <> System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern Then
                    checkTimesDuringImport = True
                End If

                My.Computer.FileSystem.DeleteFile(binary_file_info_name)
            End If

            debugCheckPoint = 2

            ' ======================================== generate days and times by day
            ' Set up the times for each day in the dataset
            Dim daylightStartTime = "23:59:59"
            Dim daylightEndTime = "00:00:00"

            For Each controlKey In nodeList.Keys
                Dim time1 As String = controlTimes(controlKey).ToString.Split("|")(0).Split(" ")(1)
                Dim time2 As String = controlTimes(controlKey).ToString.Split("|")(1).Split(" ")(1)
                If daylightStartTime > time1 Then daylightStartTime = time1
                If daylightEndTime < time2 Then daylightEndTime = time2
            Next

            ' Get the table of days
            Dim daysTable As DataRow = t4Dataset.Tables("Control_Data").Rows(0)
            For daysCursor = 0 To CInt(daysTable("Days")) - 1
                Dim thisDay As String = daysTable(6 + daysCursor)

                If checkTimesDuringImport Then
                    ' Need to make conversion of date format from import file to current date format
                    ' Split of time component

                    ' Decode the input date format to find the slash direction
                    Dim stringSplitter As Char
                    If importDateFormatString.Contains("-") = True Then
                        stringSplitter = "-"
                    ElseIf importDateFormatString.Contains(".") = True Then
                        stringSplitter = "."
                    Else
                        stringSplitter = "/"
                    End If

                    ' Decode the saved date format to identify the sequence of day and month
                    Dim targetFormatParts() As String = systemDateFormat.Split(" ")(0).Split(systemDateSeparator)

                    ' split the input date format into constituent parts
                    Dim inputDateFormatParts() As String = importDateFormatString.Split(" ")(0).Split(stringSplitter)

                    Dim datePartComponent() As String = thisDay.Split("/")
                    Dim tempDateString As String() = {"0", "0", "0"}

                    If targetFormatParts(0).StartsWith("M") Then
                        ' Current date format (system preference) is expecting Month to be first entry
                        If inputDateFormatParts(0).StartsWith("d") Then
                            tempDateString(0) = datePartComponent(1)
                            tempDateString(1) = datePartComponent(0)
                        Else
                            tempDateString(0) = datePartComponent(0)
                            tempDateString(1) = datePartComponent(1)
                        End If
                    ElseIf targetFormatParts(0).StartsWith("d") Then
                        ' Current date format (system preference) is expecting Day to be first entry
                        If inputDateFormatParts(0).StartsWith("M") Then
                            tempDateString(0) = datePartComponent(1)
                            tempDateString(1) = datePartComponent(0)
                        Else
                            tempDateString(0) = datePartComponent(0)
                            tempDateString(1) = datePartComponent(1)
                        End If
                    End If

                    ' Ensure field is zero padded to two digits
                    If targetFormatParts(0) = "MM" Or targetFormatParts(0) = "dd" Then
                        If CInt(tempDateString(0)) < 10 And tempDateString(0).Length = 1 Then
                            tempDateString(0) = "0" & tempDateString(0)
                        End If
                    ElseIf targetFormatParts(0) = "M" Or targetFormatParts(0) = "d" Then
                        If tempDateString(0).StartsWith("0") Then
                            tempDateString(0) = tempDateString(0).Substring(1)
                        End If
                    End If

                    ' Ensure field is zero padded to two digits
                    If targetFormatParts(1) = "MM" Or targetFormatParts(1) = "dd" Then
                        If CInt(tempDateString(1)) < 10 And tempDateString(1).Length = 1 Then
                            tempDateString(1) = "0" & tempDateString(1)
                        End If
                    ElseIf targetFormatParts(1) = "M" Or targetFormatParts(1) = "d" Then
                        If tempDateString(1).StartsWith("0") Then
                            tempDateString(1) = tempDateString(1).Substring(1)
                        End If
                    End If

                    thisDay = tempDateString(0) & systemDateSeparator & tempDateString(1) & systemDateSeparator & datePartComponent(2)
                End If

                Select Case CInt(daysTable("Days"))
                    Case 1
                        listOfDays.Add(thisDay, New dayDescription(daylightStartTime, daylightEndTime))
                    Case 2
                        If daysCursor = 0 Then
                            listOfDays.Add(thisDay, New dayDescription(daylightStartTime, "23:59:59"))
                        Else
                            listOfDays.Add(thisDay, New dayDescription("00:00:00", daylightEndTime))
                        End If
                    Case Else
                        If daysCursor = 0 Then
                            listOfDays.Add(thisDay, New dayDescription(daylightStartTime, "23:59:59"))
                        ElseIf daysCursor < CInt(daysTable("Days")) - 1 Then
                            listOfDays.Add(thisDay, New dayDescription("00:00:00", "23:59:59"))
                        Else
                            listOfDays.Add(thisDay, New dayDescription("00:00:00", daylightEndTime))
                        End If
                End Select
            Next

            debugCheckPoint = 5

            ' ======================================== reorder days and create new dates dictionary
            listOfDaysInOrder.Clear()
            For Each thisDay As String In listOfDays.Keys
                listOfDaysInOrder.Add(thisDay)
            Next

            Call errorReporter("read single = " & listOfDaysInOrder(0), "")

            listOfDaysInOrder.Sort(New dateListComparer)

            ' ======================================== Clean up the export folder
            T4_Chart.loadingSavingLab.Text = "Cleaning up                                      "
            My.Computer.FileSystem.DeleteDirectory(binaryFileExtractionFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Application.DoEvents()

            ' ======================================== All ok to read
            T4_Chart.loadingSavingLab.Visible() = True
            sourceDataDescription = "Binary file: " & t4BinarySourceFile

            Call buildBasicShadowSetLists(T4_Chart.loadingSavingLab)

            T4_Chart.loadingSavingLab.Text() = ""
            T4_Chart.loadingSavingLab.Visible = False

            numberOfSampleDays = t4Dataset.Tables.Item("Control_Data").Rows(0)("Days")

            binaryReadCompletion = True
        Catch ex As Exception
            T4_Chart.loadingSavingLab.Text = ""
            T4_Chart.loadingSavingLab.Visible() = False
            Call errorReporter("Read binary file completion error", "")
            If debugLevel >= 2 Then Call errorReporter("   ---- checkpoint: " & debugCheckPoint, "")
            If debugLevel >= 3 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, "")
            T4_Chart.enableDisableDataTools(False)
            binaryReadCompletion = False
        End Try

    End Function
    Public Function saveBinaryFile(ByVal binaryFileName As String) As Boolean
        ' ======================================== Write dataset to file
        ' binaryFileName = Full name of the file (with path) to open

        Dim shortTableName As String = "T4Binary-" & Today.ToString.Split(" ")(0).Replace("/", "-").Replace(":", "")
        Dim existingBinaryFileName As String = ""
        Dim returnValue As Boolean

        If binaryFileName <> "" Then
            ' =========================================== create table name and paths
            shortTableName = System.IO.Path.GetFileName(binaryFileName).Split(".")(0)
            existingBinaryFileName = IO.Path.GetDirectoryName(binaryFileName) & "\" & shortTableName

            Try

                ' This handles staged copies as well
                T4_Chart.loadingSavingLab.Visible() = True
                Application.DoEvents()

                ' =========================================== Create directory
                T4_Chart.loadingSavingLab.Text() = "Saving tables                                    "
                My.Computer.FileSystem.CreateDirectory(existingBinaryFileName)

                fileSavingBaseName = existingBinaryFileName & "\" & shortTableName & "_"

                ' =========================================== Create a list of the tables to be saved
                Dim savingTableList As New List(Of String)

                For Each readTable As DataTable In t4Dataset.Tables
                    savingTableList.Add(readTable.TableName)
                Next

                ' =========================================== Write each dataset file
                binarySaveFailed = False
                Parallel.ForEach(savingTableList, AddressOf writeSingleBinary)
                If binarySaveFailed Then
                    My.Computer.FileSystem.DeleteDirectory(existingBinaryFileName, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Throw New System.Exception("Table write failed")
                End If

                ' =========================================== Dataset File - Save custom edits if configured
                Dim binaryFileInfo As String
                binaryFileInfo = fileSavingBaseName & "BinaryFileData.t4b"

                ' Also save the version of the file format that is defined for this release
                Dim customShadowFileList As String = ""

                If shadowRules = "Custom" Then
                    For Each customShadowSetDefinition As String In shadowRuleSetsForThisConfiguration
                        If customShadowFileList <> "" Then
                            customShadowFileList = customShadowFileList & ","
                        End If
                        customShadowFileList = customShadowFileList & customShadowSetDefinition

                        Dim customShadowFilePathAndName = CType(customShadowSetsList(customShadowSetDefinition), shadowListDescriptor).fileName
                        ' Need to remove filename and get name part of file only - without the path
                        Dim shadowSetFileNameOnly As String = My.Computer.FileSystem.GetName(customShadowFilePathAndName)

                        System.IO.File.Copy(customShadowFilePathAndName, existingBinaryFileName & "\" & shadowSetFileNameOnly)

                    Next
                End If

                Using sw As StreamWriter = New StreamWriter(binaryFileInfo, True)
                    sw.WriteLine("T4 Binary Version" & " = " & binaryFileVersion)
                    sw.WriteLine("DateTime Format" & " = " & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                    sw.WriteLine("shadowRules" & " = " & shadowRules)
                    sw.WriteLine("shadowRuleSetsForThisConfiguration" & " = " & customShadowFileList)
                    sw.WriteLine("shadowRuleSetActive" & " = " & shadowRuleSetActive)
                    For Each nodeName In nodeConfigurationData.Keys
                        sw.WriteLine("nodeConfigurationData" & " = " & nodeName & "|" & nodeConfigurationData(nodeName).ToString)
                    Next

                End Using

                ' =========================================== Compress the exported file and delete the exported files
                T4_Chart.loadingSavingLab.Text() = "Compressing files                                "
                Application.DoEvents()

                Dim thisCompressionLevel As CompressionLevel

                Select Case preferredCompressionLevel
                    Case "Fastest"
                        thisCompressionLevel = CompressionLevel.Fastest
                    Case "Optimal"
                        thisCompressionLevel = CompressionLevel.Optimal
                    Case "No Compression"
                        thisCompressionLevel = CompressionLevel.NoCompression
                    Case Else
                        thisCompressionLevel = CompressionLevel.Fastest
                End Select

                ' The save dialog has confirmed any overwrite; the zip writer will not replace a file
                File.Delete(existingBinaryFileName & ".t4z")
                ZipFile.CreateFromDirectory(existingBinaryFileName, existingBinaryFileName & ".t4z", thisCompressionLevel, True)

                T4_Chart.loadingSavingLab.Text() = "Cleaning up                                      "
                My.Computer.FileSystem.DeleteDirectory(existingBinaryFileName, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Application.DoEvents()

                T4_Chart.loadingSavingLab.Text() = ""
                ' If staged copy, the label and toolstrips are turned off by the calling routine
                returnValue = True

            Catch ex As Exception
                MsgBox("Cannot save binary file - " & binaryFileName)
                Call errorReporter("Save Binary Processing Error", "")
                If debugLevel >= 3 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, "")
                returnValue = False
            End Try
        Else
            ' User cancel - not an error
            returnValue = True
        End If

        Return returnValue

    End Function
    Public Async Sub writeSingleBinary(ByVal savingTable As String)
        ' Write per table
        Try
            ' nb some tables are actually table sets - if the table has more than 5,000,000 fields (5 Million), then it is probably already a set
            ' based on the other data tables in this pass, each table of this type is saved as a set in 5 Million field chunks
            ' Reason for setting size at a nice round 5 Million is because this whole save cycle is now running under thread control
            ' Most pcs will have at least four cores, and probably 8 and beyond, so for pcs with 8 cores there will be 8 threads running this cycle
            ' daysSampled * nodesSampled * variablesSampled is a very crude estimator of how many fields per table are being serialized
            ' - remember that as far as .NET framework is concerned, this should be a sparse table (except for the SAMPLE table, which is normally nearly full)

            Dim fieldCountPerFileAbsoluteMax As Integer = 5000000
            Dim fileSetVolume As Integer = Math.Round((t4Dataset.Tables.Item(savingTable).Rows.Count * t4Dataset.Tables.Item(savingTable).Columns.Count) / fieldCountPerFileAbsoluteMax + 0.5, 0)

            If t4Dataset.Tables.Item(savingTable).Rows.Count * t4Dataset.Tables.Item(savingTable).Columns.Count > fieldCountPerFileAbsoluteMax Then
                Dim fileSetCount As Integer = 1
                Dim splitTable As New DataTable
                Dim savingStart As Integer = 0

                Dim subsetRowCursor As Integer
                Dim rowPerFileTarget As Integer = (t4Dataset.Tables.Item(savingTable).Rows.Count) / fileSetVolume

                splitTable = t4Dataset.Tables.Item(savingTable).Clone

                While savingStart < (t4Dataset.Tables.Item(savingTable).Rows.Count)
                    splitTable.Clear()

                    subsetRowCursor = 0

                    While savingStart < t4Dataset.Tables.Item(savingTable).Rows.Count And subsetRowCursor < rowPerFileTarget
                        splitTable.ImportRow(t4Dataset.Tables.Item(savingTable).Rows.Item(savingStart))
                        subsetRowCursor += 1
                        savingStart += 1
                    End While

                    Using stream As FileStream = IO.File.Create(fileSavingBaseName & savingTable & "_" & fileSetCount.ToString & ".t4b")
                        Dim binarySaveFormatter As BinaryFormatter = New BinaryFormatter()
                        binarySaveFormatter.Serialize(stream, splitTable)
                    End Using

                    fileSetCount += 1
                End While
            Else
                Using stream As FileStream = IO.File.Create(fileSavingBaseName & savingTable & ".t4b")
                    Dim binarySaveFormatter As BinaryFormatter = New BinaryFormatter()
                    binarySaveFormatter.Serialize(stream, t4Dataset.Tables.Item(savingTable))
                End Using
            End If

        Catch ex As Exception
            binarySaveFailed = True
            Call errorReporter("Binary file creation error", savingTable)
            If debugLevel >= 3 Then Call errorReporter("   ---- exception: " & ex.Message.ToString, savingTable)
        End Try
    End Sub
End Module
