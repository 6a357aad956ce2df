' Saves the viewer's user settings to a plain-text t4viewer.ini file under the user's profile and
' loads them back at start-up. Both saveINIFile and checkINIFile find the file through
' checkForIniFile and work on shared module-level variables and lists held outside this module.
' saveINIFile writes each setting as a "name = value" line grouped under headings. checkINIFile
' splits each line on '=' and matches the trimmed name, so every key written must match a Case in
' the reader exactly. After reading, checkINIFile merges in custom class definitions and built-in
' unit and category defaults; when no file exists, initializeUnitsForT4 fills the lists with
' defaults instead.
Option Strict On
Option Explicit On

Imports System.Xml.Schema
Imports System.IO
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Net.WebRequestMethods
Imports System.Linq.Expressions
Imports System.Text.RegularExpressions

Module inifileHandler

    ''' <summary>
    ''' Builds the path from the first folder that exists, trying the profile's Documents, then My
    ''' Documents, then the profile folder itself. The file itself need not exist, so callers test
    ''' Exists. On any exception it reports the message and returns a FileInfo for a fixed path, so
    ''' callers still get an object rather than an exception.
    ''' </summary>
    Function checkForIniFile() As FileInfo
        'check for the .ini file - messy to accomodate changes in path created by Windows10 Single-Drive option
        Try
            Dim checkPath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Documents"
            checkForIniFile = New FileInfo(checkPath & "\" & "t4viewer.ini")
            ' For example, a profile with no Documents folder but with My Documents resolves to
            ' <profile>\My Documents\t4viewer.ini.
            If Not Directory.Exists(checkPath) Then
                checkPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\My Documents"
                If Not Directory.Exists(checkPath) Then
                    checkPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                End If

            End If
            'generate a new viewer.ini file name
            checkForIniFile = New FileInfo(checkPath & "\" & "t4viewer.ini")

        Catch ex As Exception
            common_code.errorReporter("Error getting ini file info " & ex.Message, "")
            checkForIniFile = New FileInfo("c:\Nothing")
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the whole file from the current in-memory settings and returns True on success; on
    ''' failure it shows a message box, reports the error and returns False. The layout must stay
    ''' readable by checkINIFile: headings and explanatory lines without '=' are skipped on reading,
    ''' and list entries carry a '---' prefix so they are told apart from scalar settings.
    ''' </summary>
    Function saveINIFile() As Boolean
        'save the .ini file - delete old if it exists
        Try
            Dim ft4File As FileInfo = checkForIniFile()
            ' Removing the old file first means nothing from a previous save survives, so a list
            ' that has shrunk is not restored with stale entries.
            If ft4File.Exists Then
                ft4File.Delete()
            End If
            Dim sw As StreamWriter = New StreamWriter(ft4File.FullName)
            sw.WriteLine("T4 Viewer ini file")
            sw.WriteLine("")

            sw.WriteLine("Preferences")
            sw.WriteLine("-----------")
            ' Booleans are written as the literal words True and False because the reader sets a
            ' flag only when the value equals "True" exactly; any other text reads back as False.
            sw.WriteLine("processShadowSetsOnLoading = " & If(processShadowSetsOnLoading, "True", "False"))
            sw.WriteLine("showShadowSetSelectorOnLoading = " & If(showShadowSetSelectorOnLoading, "True", "False"))
            sw.WriteLine("smoothSampleIntervalsOnLoading = " & smoothSampleIntervalsOnLoading)
            sw.WriteLine("shadowRules = " & shadowRules)
            ' Each rule set gets its own line under the same key, and the reader appends every
            ' occurrence to shadowRuleSetsForThisConfiguration, so both order and repeats are
            ' kept.
            For Each ruleSet As String In shadowRuleSetsForThisConfiguration
                sw.WriteLine("shadowRuleSetsForThisConfiguration = " & ruleSet)

            Next
            sw.WriteLine("shadowRuleSetActive = " & shadowRuleSetActive)
            sw.WriteLine("maximumYAxisPercent = " & maximumYAxisPercent)
            sw.WriteLine("minimumGraphTimeRange = " & minimumGraphTimeRange)
            sw.WriteLine("rollingAverageSampleSize = " & rollingAverageSampleSize)

            sw.WriteLine("maximumPreselectedFields = " & maximumPreselectedFields)
            sw.WriteLine("maximumSelectedFields = " & maximumSelectedFields)
            sw.WriteLine("maximumSeriesToPlot = " & maximumSeriesToPlot)

            sw.WriteLine("showUnits = " & If(showUnits, "True", "False"))
            sw.WriteLine("rememberSelections = " & If(rememberSelections, "True", "False"))
            ' Locations go out through setLocationString and come back through
            ' getLocationFromString in checkINIFile, so the two must agree on the text format.
            sw.WriteLine("timePanelLocation = " & setLocationString(timePanelLocation))
            sw.WriteLine("chart3DControlsLocation = " & setLocationString(chart3DControlsLocation))
            sw.WriteLine("legendLocation = " & legendLocation)
            sw.WriteLine("hideEmptyLegends = " & If(hideEmptyLegends, "True", "False"))
            sw.WriteLine("preferredImageFormat = " & preferredImageFormat)
            sw.WriteLine("preferredCompressionLevel = " & preferredCompressionLevel)
            sw.WriteLine("preferredColourPalette = " & preferredColourPalette)
            sw.WriteLine("initialClass = " & initialClass)
            sw.WriteLine("initialField = " & initialField)
            ' The reader keeps only the text between the first '=' and any second one, so a value
            ' such as a folder path that contains '=' would come back shortened.
            sw.WriteLine("rootFolder = " & rootFolder)
            sw.WriteLine("classSelectorWidth = " & classSelectorWidth)
            sw.WriteLine("allSelectorsWidth = " & allSelectorsWidth)
            sw.WriteLine("markerLineOffset = " & markerLineOffset)
            sw.WriteLine("")

            sw.WriteLine("File Loading Options")
            sw.WriteLine("--------------------")
            sw.WriteLine("smoothSampleTimes = " & smoothSampleTimes)
            sw.WriteLine("fillGapsOnLoad = " & fillGapsOnLoad)
            sw.WriteLine("removeDuplicates = " & removeDuplicates)
            sw.WriteLine("fillGapWithLastValue = " & fillGapWithLastValue)
            sw.WriteLine("")

            'font sizes
            sw.WriteLine("Font Sizes")
            sw.WriteLine("-----------")
            sw.WriteLine("chartTitleFontSize = " & chartTitleFontSize)
            sw.WriteLine("chartSubTitleFontSize = " & chartSubTitleFontSize)
            sw.WriteLine("chartLegendFontSize = " & chartLegendFontSize)
            sw.WriteLine("chartAxisFontSize = " & chartAxisFontSize)
            sw.WriteLine("listSelectionFontSize = " & listSelectionFontSize)
            sw.WriteLine("menuFontSize = " & menuFontSize)
            sw.WriteLine("controlsFontSize = " & controlsFontSize)
            sw.WriteLine("infoMessagesFontSize = " & infoMessagesFontSize)
            sw.WriteLine("infoBoxHeadingFontSize = " & infoBoxHeadingFontSize)
            sw.WriteLine("")

            'now, write the units entries out
            sw.WriteLine("UNITS")
            sw.WriteLine("-----------")
            sw.WriteLine("The following fields define the units displayed in the form <search_value>|<unit_to_display>")
            sw.WriteLine("The search value accepts wild cards.  The list must be in priority order. Processing stops when the first match is found")
            ' Entries are written in list order, which is the match priority described in the
            ' header lines above, and the reader restores them in the same order.
            For Each s As String In unitsList
                sw.WriteLine("---Unit Entry = " & s)
            Next
            sw.WriteLine("")

            'and the categories ones
            If categoriesList.Count > 0 Then
                sw.WriteLine("CATEGORIES")
                sw.WriteLine("-----------")
                sw.WriteLine("The following fields define the values displayed in the categories selection list form <CSV Title>|<value_to_display>|<name of items (if any)>")
                sw.WriteLine("This allows more meaningful display in the categories list")
                For Each s As String In categoriesList
                    ' Custom classes are left out because checkINIFile re-adds them on every load
                    ' from getCustomClassDefinitions, keyed by the upper-cased class name in the
                    ' first '|' field. Saving them would give two entries with the same first
                    ' field after the next load, and building currentList in checkINIFile would
                    ' then hit a repeated key.
                    If Not listOfCustomClasses.Contains(s.Split("|"c)(0)) Then 'DO NOT SAVE ENTRY IF IT IS A CUSTOM CLASS FROM A RAW FILE!!
                        sw.WriteLine("---Category Entry = " & s)
                    End If
                Next
                sw.WriteLine("")
            End If

            'and the systemMaxFields entries
            If systemMaxFields.Count > 0 Then
                sw.WriteLine("SYSTEM MAX FIELDS")
                sw.WriteLine("----------------------")
                sw.WriteLine("The following entries define 'Intelligent Max' fields - fields where the Y-Axis maximum value is determined by something configuration specific.")
                sw.WriteLine("For example, for a 4 Core system the Maximum CPU % should be 400%.  Note that only CPU fields are currently identified")
                sw.WriteLine("The format is - the Category/Class name (from the CSV file), the next part is a comma-separated list of Fields (or a * for all fields) with a '^' character followed by the type of entity")
                For Each s As String In systemMaxFields.Keys
                    ' Each entry is stored as key|value, for example MON.SYST|Cpu Busy^CPU. The
                    ' reader splits on '|' and rebuilds the collection from the first two parts.
                    sw.WriteLine("---System Max Entry = " & s & "|" & systemMaxFields.Item(s).ToString)
                Next
                sw.WriteLine("")
            End If

            'now, the Colours
            sw.WriteLine("Colours")
            sw.WriteLine("-----------")
            sw.WriteLine("The following entries define the application colours")
            sw.WriteLine("The values can be in hexadecimal form - ")
            sw.WriteLine("       ttrrggbb ---  where 'tt' is the transparency, 'rr', 'gg' and 'bb' are the red,green and blue intensities")
            sw.WriteLine("Or they can specify known colours in the form - ")
            sw.WriteLine("       color.<known-name> or <known-name>   (for example 'color.AliceBlue' or just 'AliceBlue'")
            sw.WriteLine("       see - https://docs.microsoft.com/en-us/dotnet/api/system.windows.media.colors?view=netcore-3.1")
            ' Colours pass through setColourName here and are parsed back with
            ' setColourFromString; the header lines above describe the text forms a person editing
            ' the file by hand can use.
            sw.WriteLine("defaultForegroundColour = " & setColourName(defaultForegroundColour))
            sw.WriteLine("defaultBackgroundColour = " & setColourName(defaultBackgroundColour))
            sw.WriteLine("titleForegroundColour = " & setColourName(titleForegroundColour))
            sw.WriteLine("subTitleForegroundColour = " & setColourName(subTitleForegroundColour))
            sw.WriteLine("chartLegendForegroundColour = " & setColourName(chartLegendForegroundColour))
            sw.WriteLine("defaultFormBackgroundColour = " & setColourName(defaultFormBackgroundColour))
            sw.WriteLine("defaultSelectorPanelColour = " & setColourName(defaultSelectorPanelColour))
            sw.WriteLine("selectedItemBackgroundColour = " & setColourName(selectedItemBackgroundColour))
            sw.WriteLine("defaultControlPanelColour = " & setColourName(defaultControlPanelColour))
            sw.WriteLine("menuBackgroundColour = " & setColourName(menuBackgroundColour))
            sw.WriteLine("")

            'now, write the custom chart colours out
            If customChartColours.Count > 0 Then
                sw.WriteLine("Custom Chart Colours")
                sw.WriteLine("-----------")
                sw.WriteLine("The following entries define custom chart colours")
                For Each colour As Color In customChartColours
                    sw.WriteLine("---Custom Chart Colour = " & setColourName(colour))
                Next
            End If

            'done - close the file
            saveINIFile = True
            ' saveINIFile is set before Close, but an exception from Close still reaches the
            ' Catch, which turns the result back to False.
            sw.Close()

        Catch ex As Exception
            MsgBox("Error saving ini file")
            errorReporter("Error saving .ini file - " & ex.Message, "")
            saveINIFile = False
        End Try

    End Function


    ''' <summary>
    ''' Returns True whenever the file exists, even if reading it failed part way. Returns False
    ''' when there is no file, after loading the built-in defaults instead.
    ''' </summary>
    Function checkINIFile() As Boolean
        'returns true if there is an ini file 
        Dim ft4File As FileInfo = checkForIniFile()
        ' Every list setting is cleared first so that a reload rebuilds it from the file rather
        ' than appending to earlier contents. Scalar settings keep their current values unless the
        ' file names them.
        checkINIFile = False    'default value
        unitsList.Clear()
        categoriesList.Clear()
        customChartColours.Clear()
        systemMaxFields.Clear()
        customShadowSetsList.Clear()
        shadowRuleSetsForThisConfiguration.Clear()
        If ft4File.Exists Then
            'process the .ini file
            Try
                ' Using disposes the reader even when a conversion throws inside the loop, so the
                ' file is not left open.
                Using T4IniFile As StreamReader = New StreamReader(ft4File.FullName)
                Dim s, dataBuffer As String
                Dim bits(2) As String
                Do
                    ' ReadLine returns Nothing at end of file, which both skips the body and ends
                    ' the loop.
                    dataBuffer = T4IniFile.ReadLine
                    If Not dataBuffer Is Nothing Then
                        ' The key lands in bits(0) and the value in bits(1). Lines with no '=',
                        ' such as headings, give a single part and are ignored, and any parts
                        ' after a second '=' are dropped.
                        bits = dataBuffer.Split("="c)
                        If bits.Count > 1 Then
                            s = bits(1).Trim

                            ' A name that matches no Case is ignored. A CInt, CType or colour
                            ' conversion that throws ends the whole read at that line, so settings
                            ' read before it stay loaded and later ones keep their previous
                            ' values.
                            Select Case bits(0).Trim
                                Case "processShadowSetsOnLoading" : processShadowSetsOnLoading = (s = "True")
                                Case "showShadowSetSelectorOnLoading" : showShadowSetSelectorOnLoading = (s = "True")
                                Case "smoothSampleIntervalsOnLoading" : smoothSampleIntervalsOnLoading = (s = "True")
                                Case "shadowRules" : shadowRules = s
                                Case "shadowRuleSetsForThisConfiguration" : shadowRuleSetsForThisConfiguration.Add(s)
                                Case "shadowRuleSetActive" : shadowRuleSetActive = s
                                Case "maximumYAxisPercent" : maximumYAxisPercent = CInt(s)
                                Case "minimumGraphTimeRange" : minimumGraphTimeRange = CInt(s)
                                Case "rollingAverageSampleSize" : rollingAverageSampleSize = CInt(s)
                                Case "maximumPreselectedFields" : maximumPreselectedFields = CInt(s)
                                Case "maximumSelectedFields" : maximumSelectedFields = CInt(s)
                                Case "maximumSeriesToPlot" : maximumSeriesToPlot = CInt(s)
                                Case "showUnits" : showUnits = (s = "True")
                                Case "rememberSelections" : rememberSelections = (s = "True")
                                Case "timePanelLocation" : timePanelLocation = getLocationFromString(s)
                                Case "chart3DControlsLocation" : chart3DControlsLocation = getLocationFromString(s)
                                Case "legendLocation" : legendLocation = s
                                Case "hideEmptyLegends" : hideEmptyLegends = (s = "True")
                                Case "preferredImageFormat" : preferredImageFormat = s
                                Case "preferredCompressionLevel" : preferredCompressionLevel = s
                                Case "preferredColourPalette" : preferredColourPalette = s
                                Case "initialClass" : initialClass = s
                                Case "initialField" : initialField = s
                                Case "rootFolder" : rootFolder = s
                                Case "classSelectorWidth" : classSelectorWidth = CInt(s)
                                Case "allSelectorsWidth" : allSelectorsWidth = CInt(s)
                                Case "markerLineOffset" : markerLineOffset = CType(s, Double)
                                'font sizes
                                Case "chartTitleFontSize" : chartTitleFontSize = CInt(s)
                                Case "chartSubTitleFontSize" : chartSubTitleFontSize = CInt(s)
                                Case "chartLegendFontSize" : chartLegendFontSize = CInt(s)
                                Case "chartAxisFontSize" : chartAxisFontSize = CInt(s)
                                Case "listSelectionFontSize" : listSelectionFontSize = CInt(s)
                                Case "menuFontSize" : menuFontSize = CInt(s)
                                Case "controlsFontSize" : controlsFontSize = CInt(s)
                                Case "infoMessagesFontSize" : infoMessagesFontSize = CInt(s)
                                Case "infoBoxHeadingFontSize" : infoBoxHeadingFontSize = CInt(s)
                                    'units processing
                                Case "---Unit Entry" : unitsList.Add(s)
                                Case "---Category Entry" : categoriesList.Add(s)
                                ' Only the first entry for a class key is kept, and later
                                ' duplicates are skipped instead of raising. The value must
                                ' contain a '|', or indexing part 1 throws and ends the read.
                                Case "---System Max Entry" : If Not systemMaxFields.ContainsKey(s.Split("|"c)(0)) Then systemMaxFields.Add(s.Split("|"c)(0), s.Split("|"c)(1))
                                'fle loading options
                                Case "smoothSampleTimes" : smoothSampleTimes = s = "True"
                                Case "fillGapsOnLoad" : fillGapsOnLoad = s = "True"
                                Case "removeDuplicates" : removeDuplicates = s = "True"
                                Case "fillGapWithLastValue" : fillGapWithLastValue = s = "True"
                                'colours processing
                                Case "defaultForegroundColour" : defaultForegroundColour = setColourFromString(s)
                                Case "defaultBackgroundColour" : defaultBackgroundColour = setColourFromString(s)
                                Case "titleForegroundColour" : titleForegroundColour = setColourFromString(s)
                                Case "subTitleForegroundColour" : subTitleForegroundColour = setColourFromString(s)
                                Case "chartLegendForegroundColour" : chartLegendForegroundColour = setColourFromString(s)
                                Case "defaultFormBackgroundColour" : defaultFormBackgroundColour = setColourFromString(s)
                                Case "defaultSelectorPanelColour" : defaultSelectorPanelColour = setColourFromString(s)
                                Case "selectedItemBackgroundColour" : selectedItemBackgroundColour = setColourFromString(s)
                                Case "defaultControlPanelColour" : defaultControlPanelColour = setColourFromString(s)
                                Case "menuBackgroundColour" : menuBackgroundColour = setColourFromString(s)
                                ' Each line appends one colour, so the list length equals the
                                ' number of such lines in the file.
                                Case "---Custom Chart Colour" : customChartColours.Add(setColourFromString(s))

                            End Select
                        End If
                    End If
                Loop Until dataBuffer Is Nothing
                End Using
            Catch ex As Exception
                ' After an error, control still falls through to the merging steps below, which
                ' then work on whatever was read before the failure.
                MsgBox("Error reading .ini file")
                errorReporter("Error reading .ini file " & ft4File.FullName, "")
                If debugLevel >= 1 Then
                    errorReporter("Message is " & ex.Message, "")
                End If
            End Try

            'load any custom class definitions
            Dim customClassDefinitions As Hashtable = getCustomClassDefinitions("*")
            For Each k As String In customClassDefinitions.Keys
                Dim classDescriptor As t4ClassDescriptor = CType(customClassDefinitions.Item(k), t4ClassDescriptor)
                If Not customClassDescriptions.Contains(k) Then
                    customClassDescriptions.Add(k, classDescriptor)
                    categoriesList.Add(k.ToUpper & "|" & classDescriptor.t4Classname & "|" & classDescriptor.itemTitle)
                End If
                If Not listOfCustomClasses.Contains(k.ToUpper) Then listOfCustomClasses.Add(k.ToUpper)
            Next

            'add any missing default units entries
            Dim defaultUnits As New Hashtable
            ' These are the same pattern|unit defaults that initializeUnitsForT4 supplies on a
            ' first run.
            Dim unitsToAdd() As String = {
                "*%*|%", "*IOs/Sec|I/O / Second", "*I/O rate*|I/O / Second", "*I/O Rate*|I/O / Second", "*MB/Sec*|MB / Second", "*MB/sec*|MB / Second", "*Mb/s|Mbytes / Second",
                "*Hits/Sec|Hits / Second", "*OptRt*|Operations / Second", "*Op/Rt*|Operations / Second", "*OpRt*|Operations / Second", "Pkts*/Sec|Packets / Second", "*Pk*/Sec|Packets / Second", "*Pk/s*|Packets / Second",
                "*Rsp*(ms)|msec", "*Rsp*|msec", "*Bytes*/Sec|bytes / Second", "*Busy*|%", "*busy*|%", "*Exec*|%", "*Kernel*|%", "*kernel*|%", "*Inter*|%", "*Idle*|%",
                "*MpSync*|%", "*Super*|%", "*User Mode*|%", "*User mode*|%", "*Rate*|Operations / Second", "*rate*|Operations / Second"}
            For Each s In unitsToAdd
                defaultUnits.Add(s.Split("|"c)(0), s.Split("|"c)(1))
            Next

            'now check through the list to see if we need to remove any's
            Dim expectedUnits As New Hashtable
            Dim removeUserUnits As String = ""
            ' Builds a lookup of the patterns already loaded, keyed on the part before '|'. Every
            ' entry needs a '|' and a unique pattern here, because Hashtable.Add throws on a
            ' repeated key. A *User* entry is set aside for removal instead, and if several appear
            ' only the last one seen is removed.
            For Each entry As String In unitsList
                If entry.Split("|"c)(0) = "*User*" Then
                    removeUserUnits = entry
                Else
                    expectedUnits.Add(entry.Split("|"c)(0), entry.Split("|"c)(1))
                End If
            Next
            ' The removal happens after the loop because a List cannot be changed while For Each
            ' is enumerating it.
            If removeUserUnits <> "" Then unitsList.Remove(removeUserUnits)

            'now check the default units are present.  If not, add them here
            For Each key As String In defaultUnits.Keys
                If Not expectedUnits.ContainsKey(key.ToString) Then
                    unitsList.Add(key.ToString & "|" & defaultUnits.Item(key).ToString)
                End If
            Next

            'check array of default entries to see if they are in the categoriesList table, and if not, add it!
            Dim expectedList As New Hashtable
            ' These are the default categories in the form key|title|item name, matching
            ' initializeUnitsForT4.
            Dim classesArray As String() = {
                        "ACLG|Account Logins|", "MON.MODES|Modes (By CPU)|CPU", "LCK73|Locking (Overview)|", "DSP.FREE|Free Diskspace|", "MEM|Memory|", "MON.ALIGN|Alignment Faults|",
                        "MON.DISK|Disk Overview|", "MON.DLOC|Locking (Distributed)|", "MON.DSK|Disk Detail|Devices", "MON.FCP|File System|", "MON.FLSC|File System Cache|",
                        "MON.IO|IO|", "MON.LOCK|Locking Requests|", "MON.MODE|Modes (by Mode)|", "MON.MSCP|Cluster - MSCP|", "MON.PAGE|Paging|", "MON.PROC|Process|Process",
                        "MON.RLCK|Locking (Remote)|", "MON.SCS|Cluster - SCS|", "MON.STAT|State|", "MON.SYST|System Overview|", "MON.TIMR|Timers|", "MON.TRANS|Transactions|",
                        "NETADAPTER|Network|Network Adapters|Interfaces", "T4FcHba|FibreChannel HBA|HBA",
                        "T4FcMon|FibreChannel Mon|Devices", "T4FcPath|FibreChannel Path|Path", "T4FcPort|FibreChannel Port|Port", "XFC|File System XFC|", "MIM|Mimer|", "HBMM|Host Based Mini-Merge|",
                        "USRC|Process Type|", "NETPROTOCOL|Network Protocol|Protocol"
                        }
            For Each s In classesArray
                ' Only parts 1 and 2 are kept as the value, so NETADAPTER|Network|Network
                ' Adapters|Interfaces gives Network|Network Adapters and its fourth part is not
                ' carried into a category added here. Each entry yields at least three parts,
                ' since a trailing '|' as in ACLG|Account Logins| produces an empty third part.
                expectedList.Add(s.Split("|"c)(0), s.Split("|"c)(1) & "|" & s.Split("|"c)(2))
            Next
            Dim currentList As New Hashtable
            For Each entry As String In categoriesList
                ' Each loaded category must have at least three '|' parts and a unique first part,
                ' or the indexing or Hashtable.Add throws.
                currentList.Add(entry.Split("|"c)(0), entry.Split("|"c)(1) & "|" & entry.Split("|"c)(2))
            Next
            ' Default categories that are missing are appended after the loaded and custom ones.
            For Each key In expectedList.Keys
                If Not currentList.ContainsKey(key.ToString) Then
                    categoriesList.Add(key.ToString & "|" & expectedList.Item(key).ToString)
                End If
            Next

            ' This is set once the file has been processed, whether or not the read hit an error.
            checkINIFile = True

            'load the shadow data for each configured rule set
            For Each ruleSet As String In shadowRuleSetsForThisConfiguration
                ' A descriptor is registered under its rule set name only when its name is
                ' non-empty. A rule set that fails to load is left out of customShadowSetsList but
                ' stays in shadowRuleSetsForThisConfiguration, so it is saved again.
                Dim shadowDescriptor As shadowListDescriptor = loadShadowDataFile(ruleSet, "")
                If shadowDescriptor.name <> "" Then
                    customShadowSetsList.Add(ruleSet, shadowDescriptor)
                End If
            Next
        Else
            'no ini file - set up a default list
            initializeUnitsForT4()
        End If
    End Function
    ''' <summary>
    ''' Fills the shared lists with built-in defaults for a run without an ini file. It is called
    ''' from checkINIFile, which has already cleared every list, including the shadow lists this
    ''' routine leaves alone, and which returns False in this case.
    ''' </summary>
    Private Sub initializeUnitsForT4()
        'set up default list
        unitsList.Clear()
        categoriesList.Clear()
        customChartColours.Clear()
        systemMaxFields.Clear()
        'generic units for T4 timeseries
        Dim entriesToAdd() As String = {
            "*%*|%", "*IOs/Sec|I/O / Second", "*I/O rate*|I/O / Second", "*I/O Rate*|I/O / Second", "*MB/Sec*|MB / Second", "*MB/sec*|MB / Second", "*Mb/s|Mbytes / Second",
            "*Hits/Sec|Hits / Second", "*OptRt*|Operations / Second", "*Op/Rt*|Operations / Second", "*OpRt*|Operations / Second", "Pkts*/Sec|Packets / Second",
            "*Pk*/Sec|Packets / Second", "*Pk/s*|Packets / Second", "*Rsp*(ms)|msec", "*Rsp*|msec", "*Bytes*/Sec|bytes / Second", "*Busy*|%", "*busy*|%", "*Exec*|%", "*Kernel*|%",
            "*kernel*|%", "*Inter*|%", "*Idle*|%", "*MpSync*|%", "*Super*|%", "*User Mode*|%", "*User mode*|%", "*Rate*|Operations / Second", "*rate*|Operations / Second"}
        ' Units are added in priority order, so *Rsp*(ms) comes before the broader *Rsp* and is
        ' tried first.
        For Each s In entriesToAdd
            unitsList.Add(s)
        Next

        'squirt in some default values for the categories list
        entriesToAdd = {
            "ACLG|Account Logins|", "MON.MODES|Modes (By CPU)|CPU", "LCK73|Locking (Overview)|", "DSP.FREE|Free Diskspace|", "MEM|Memory|", "MON.ALIGN|Alignment Faults|",
            "MON.DISK|Disk Overview|", "MON.DLOC|Locking (Distributed)|", "MON.DSK|Disk Detail|Devices", "MON.FCP|File System|", "MON.FLSC|File System Cache|",
            "MON.IO|IO|", "MON.LOCK|Locking Requests|", "MON.MODE|Modes (by Mode)|", "MON.MSCP|Cluster - MSCP|", "MON.PAGE|Paging|", "MON.PROC|Process|Process",
            "MON.RLCK|Locking (Remote)|", "MON.SCS|Cluster - SCS|", "MON.STAT|State|", "MON.SYST|System Overview|", "MON.TIMR|Timers|", "MON.TRANS|Transactions|",
            "NETADAPTER|Network|Network Adapters|Interfaces", "T4FcHba|FibreChannel HBA|HBA",
            "T4FcMon|FibreChannel Mon|Devices", "T4FcPath|FibreChannel Path|Path", "T4FcPort|FibreChannel Port|Port", "XFC|File System XFC|", "MIM|Mimer|", "HBMM|Host Based Mini-Merge|",
            "USRC|Process Type|", "NETPROTOCOL|Network Protocol|Protocol"}
        ' Unlike the merge in checkINIFile, the full strings go in unchanged, so NETADAPTER keeps
        ' its fourth part, Interfaces.
        For Each s In entriesToAdd
            categoriesList.Add(s)
        Next

        'now load any intelligent maximum fields
        entriesToAdd = {"MON.SYST|Cpu Busy^CPU", "MEM|*^MEM", "MON.MODES|*^CPU", "MON.MODE|*^CPU", "MON.FCP|FCP Cpu^CPU", "MON.PROC|CpuTim^CPU"}
        ' Each entry has the form class|fields^type, as described in the SYSTEM MAX FIELDS header
        ' that saveINIFile writes; a * in the fields part stands for all fields of the class.
        For Each s In entriesToAdd
            systemMaxFields.Add(s.Split("|"c)(0), s.Split("|"c)(1))
        Next

        ' The same 24 ttrrggbb values repeat eight times, giving 192 default chart colours in a
        ' fixed order.
        entriesToAdd = {
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050",
            "ffff0000", "ff00cb00", "ff0000ff", "ff382800", "ffbf07ff", "ffa8a8a8", "ffff5800", "ff00e058", "ff00a0ff", "ff585050", "ffe777ff",
            "ffc8c8c8", "ffffa000", "ff00f400", "ff00e0ff", "ff009015", "ffffbfff", "ff686868", "ffd07068", "ff90c670", "ff60a0c6", "ff90884d", "ff5f5f9c", "ff505050"
        }
        For Each s In entriesToAdd
            ' Each string is converted by setColourFromString, the same parser used when reading
            ' colour lines back from the file.
            customChartColours.Add(setColourFromString(s))
        Next

    End Sub

End Module
