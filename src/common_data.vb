Option Explicit On

Imports System.Data
Imports System.Globalization
Imports System.Collections.Concurrent


''' <summary>
''' Everything declared in this module is one shared copy for the whole program, so a change made by
''' one form is seen by every other.
''' </summary>
Module common_data

    ''' <summary>
    ''' Holds the node, category, field and device names for one field. Values are stored exactly as
    ''' passed, and Nothing is allowed.
    ''' </summary>
    Public Class fieldDescription
        Public nodeName As String
        Public category As String
        Public field As String
        Public deviceName As String
        Public Sub New(ByVal node As String, ByVal cat As String, ByVal item As String, ByVal element As String)
            nodeName = node
            category = cat
            field = item
            deviceName = element
        End Sub
    End Class

    ''' <summary>
    ''' The values have gaps (3, then 10, 12, 14), so test levels by comparing values, not by
    ''' stepping through them. debugHash is keyed by CInt of each value, so look it up with an
    ''' Integer: a boxed enum key never matches a boxed Integer key.
    ''' </summary>
    Public Enum debugLevels
        none = 0
        basic = 1
        full = 2
        extended = 3
        info = 10
        expandedInfo = 12
        expandedInfoAndDumps = 14
    End Enum

    ''' <summary>
    ''' shadowReadPolicy stores one of these as a plain Integer.
    ''' </summary>
    Public Enum shadowReadPolicies
        ReadOne = 1
        ReadBoth = 2
    End Enum

    ''' <summary>
    ''' The constructor sets every string to "", so none of these strings start as Nothing.
    ''' </summary>
    Public Class fieldDetail
        Public className As String
        Public fieldName As String
        Public entityName As String
        Public isNetworkProtocol As Boolean
        Public Sub New()
            className = ""
            fieldName = ""
            entityName = ""
            isNetworkProtocol = False
        End Sub
    End Class

    ''' <summary>
    ''' No fields are set here, so all three start as Nothing.
    ''' </summary>
    Public Class chartData
        Public title As String
        Public subTitle As String
        Public nodeName As String
        Public Sub New()
        End Sub
    End Class

    Public Class shadowListDescriptor
        Public name As String
        Public type As String
        Public ignoreAllocationClass As Boolean
        Public fileName As String
        Public shadowSetList As Hashtable
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Plot positions start at 0 until a caller assigns them.
    ''' </summary>
    Public Class dayDescription
        Public startTime As String
        Public endTime As String
        Public startPlotPosition As Integer
        Public endPlotPosition As Integer
        Public Sub New(ByVal startT As String, ByVal endT As String)
            startTime = startT
            endTime = endT
            startPlotPosition = 0
            endPlotPosition = 0
        End Sub
    End Class


    Public Class dateElements
        Public day As String
        Public month As String
        Public year As String
        Public Sub New()
        End Sub

    End Class


    ' This declares a class which contains information about t4 fields and items
    ' and records where the field and the item of a class are found: dc1, dc2.1 or dc2.2

    Public Class t4ClassDescriptor
        Public t4Classname As String        'eg cpu
        Public t4SubClass As String = ""    'eg dev 
        Public t4FieldSource As String = "" 'class "field", field is in DC1, or DC2.1, or DC2.2
        Public t4ItemSource As String = ""  'class "item", item is in DC1, or DC2.1, or DC2.2
        Public itemTitle As String
        ''' <summary>
        ''' The three Select blocks run in order, and a later match overwrites an earlier one. For
        ''' example, ("cpu", "SUB", "field", "item", t) gives t4SubClass "dc1", t4FieldSource
        ''' "dc2.1" and t4ItemSource "dc2.2". If "field" appears in both element arguments, the last
        ''' one wins and gives "dc2.2".
        ''' </summary>
        Public Sub New(ByVal t4CName As String, ByVal t4CNamePart2 As String, ByVal t4FirstElement As String, ByVal t4NextElement As String, itemT As String)
            t4Classname = t4CName
            itemTitle = itemT
            ' This match is case-sensitive: "sub" or "Field" match nothing here.
            Select Case t4CNamePart2
                Case "SUB", "SUBCLASS"
                    t4SubClass = "dc1"
                Case "field"
                    t4FieldSource = "dc1"
                Case "item"
                    t4ItemSource = "dc1"
            End Select
            ' The two element arguments are lowercased before matching, so they must not be
            ' Nothing.
            Select Case t4FirstElement.ToLower
                Case "field"
                    t4FieldSource = "dc2.1"
                Case "item"
                    t4ItemSource = "dc2.1"
            End Select
            Select Case t4NextElement.ToLower
                Case "field"
                    t4FieldSource = "dc2.2"
                Case "item"
                    t4ItemSource = "dc2.2"
            End Select
        End Sub
    End Class

    ' these commonly used symbols are defined here
    Public Const HyphSep As Char = "-"
    Public Const CommaSep As Char = ","
    Public Const SpaceSep As Char = " "
    Public Const BarSep As Char = "|"
    Public Const SqBrkClose As Char = "]"
    Public Const SqBrkOpen As Char = "["
    Public Const rndBrkOpen As Char = "("
    Public Const rndBrkClose As Char = ")"
    Public Const BackSlashSep As Char = "\"
    Public Const ForeSlashSep As Char = "/"
    Public Const StopSep As Char = "."
    Public Const CaratSep As Char = "^"
    Public Const ColonSep As Char = ":"
    Public Const EqualSep As Char = "="
    Public Const UnderScoreSep As Char = "_"
    Public Const DollarSep As Char = "$"


    'Preferences and values which can be set
    Public debugLevel As Integer
    Public systemDateFormat As String
    Public systemDecimalFormat As String
    Public systemDateSeparator As Char

    Public t4BinarySourceFile As String
    Public fileSavingBaseName As String

    ' Values read from the ini file...
    'shadowing
    '
    'Default shadowing rules: "MatchLast2","MatchLast2+Incremental","MatchLast2+AndLastOfThoseThatMatchTwice","MatchAll"
    Public shadowRules As String = "MatchLast2"
    ''' <summary>
    ''' Entries are expected to be rule names like the defaults above, and shadowRuleSetActive
    ''' normally holds one of them.
    ''' </summary>
    Public shadowRuleSetsForThisConfiguration As New List(Of String)
    Public shadowRuleSetActive As String = "MatchLast2"
    ''' <summary>
    ''' Declared as Integer rather than as the enum, so any Integer can be stored here.
    ''' </summary>
    Public shadowReadPolicy As Integer = shadowReadPolicies.ReadOne   ' either shadowReadPolicies.ReadOne or shadowReadPolicies.ReadBoth

    ' When plotting and charts by default
    Public processShadowSetsOnLoading As Boolean = True
    Public showShadowSetSelectorOnLoading As Boolean = True
    Public smoothSampleIntervalsOnLoading As Boolean = True ' this is the time point slider
    Public maximumYAxisPercent As Integer = 105
    Public minimumGraphTimeRange As Integer = 600
    Public rollingAverageSampleSize As Integer = 8
    Public maximumPreselectedFields As Integer = 32
    Public maximumSelectedFields As Integer = 32
    Public maximumSeriesToPlot As Integer = 0           ' 0 lets user decide upon devices wanted
    Public preferredImageFormat As String = "jpg"
    Public preferredCompressionLevel As String = "Fastest"
    Public preferredColourPalette As String = "Custom"
    Public showUnits As Boolean = True
    Public rememberSelections As Boolean = True
    Public legendLocation As String = "Right"
    Public hideEmptyLegends As Boolean = True
    Public initialClass As String = "MON.SYST"
    Public initialField As String = "Cpu Busy"
    ''' <summary>
    ''' (0, 0) is also what getLocationFromString returns for a string it cannot read.
    ''' </summary>
    Public timePanelLocation As New Point(0, 0)
    Public chart3DControlsLocation As New Point(0, 0)
    Public rootFolder As String = ""
    Public classSelectorWidth As Integer = 120
    Public allSelectorsWidth As Integer = 250
    Public markerLineOffset As Double = 0.3
    Public timeSelectionDragAndDrop As Boolean = True


    ' Preferences for chart axes etc
    Public yAxisScalingStart As Double = 10000
    Public yAxisLabelCount As Integer = 0


    Public unitsList As New List(Of String)
    Public categoriesList As New List(Of String)

    ' Define pre-determined maximum number of fields for system part numbers...
    Public systemMaxFields As New Hashtable

    ' overriding parameters for various phases of input/transcode/output 
    Public fillGapsOnLoad As Boolean = True 'fill in gap rows with average values over period
    Public fillGapWithLastValue As Boolean = True 'fill in gap rows with last value rather than zero
    Public removeDuplicates As Boolean = True
    Public smoothSampleTimes As Boolean = True    'adjust last 5 digits to an even number
    '
    ' Allow different fonts, colours etc
    Public customColours As Boolean = False
    Public customChartColours As New List(Of System.Drawing.Color)

    'Fonts..
    Public chartTitleFontSize As Integer = 14
    Public chartSubTitleFontSize As Integer = 10
    Public chartLegendFontSize As Integer = 8
    Public chartAxisFontSize As Integer = 8
    Public listSelectionFontSize As Integer = 8
    Public menuFontSize As Integer = 8
    Public controlsFontSize As Integer = 8
    Public infoMessagesFontSize As Integer = 10
    Public infoBoxHeadingFontSize As Integer = 12

    'Colours...
    Public defaultForegroundColour As Color = Color.Black
    Public defaultBackgroundColour As Color = Color.White

    Public titleForegroundColour As Color = Color.Blue
    Public subTitleForegroundColour As Color = Color.Red
    Public chartLegendForegroundColour As Color = Color.Black
    Public defaultFormBackgroundColour As Color = Color.White
    Public defaultSelectorPanelColour As Color = Color.PapayaWhip
    Public defaultControlPanelColour As Color = Color.PapayaWhip
    Public selectedItemBackgroundColour As Color = Color.LightSkyBlue
    Public menuBackgroundColour As Color = Color.White
    '

    '
    ' Set up a list of debug level values and descriptions
    ' Set up a list of maximum series which can be displayed legibly on charts
    ' Set up a list of maximum groups of items which can be displayed legibly on charts
    Public debugHash As New Hashtable From {
        {CInt(debugLevels.expandedInfoAndDumps), "Expanded Info and Table Dumps"},
        {CInt(debugLevels.expandedInfo), "Expanded Info"},
        {CInt(debugLevels.info), "Info"},
       {CInt(debugLevels.extended), "Extended"},
       {CInt(debugLevels.full), "Full"},
       {CInt(debugLevels.basic), "Basic"},
       {CInt(debugLevels.none), "None"}
   }

    ' set up infinite future value
    Public infiniteFuture As New DateTime(3999, 12, 31, 23, 59, 0)
    Public distantPast As New DateTime(1999, 1, 1, 0, 0, 0)


    ''' <summary>
    ''' Each list starts with 0, and the remaining entries rise in order.
    ''' </summary>
    Public totalMaxSeriesToPlotMetrics As New List(Of Integer) From {0, 2, 4, 6, 8, 16, 32, 64, 128, 256}
    Public maxNumberOfItemsToChartMetrics As New List(Of Integer) From {0, 2, 4, 6, 8, 10, 12, 14, 16, 18, 20, 24, 28, 32}
    Public maxPreselectedDevicesItemsMetrics As New List(Of Integer) From {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12}

    Public versionNumber As String = "V 1.6.4.0"
    Public binaryFileVersion As String = "2"
    Public acceptableOSVersions As String() = {"Windows 10", "Windows 8", "Windows Server 2019", "Windows Server 2016", "Windows Server 2012"}

    ' Set the sampling and charting parameters...
    Public sampleGranularity As Integer = 0
    Public sample3DGranularity As Integer = 2

    Public actualGranularity As Integer = 1
    Public actual3DGranularity As Integer = 2

    Public sampleTimeInterval As Integer = 60
    Public numberOfSampleDays As Integer = 1

    Public listOfDays As New Hashtable
    Public listOfFilesForNodeAndType As New Hashtable
    Public listOfFilesToProcess As New List(Of String)
    Public listOfDaysInOrder As New List(Of String)

    Public shadowProcessingStartTime As String = ""
    Public shadowProcessingEndTime As String = ""
    Public shadowProcessingInProgress As Boolean = False
    Public binaryFileProcessingInProgress As Boolean = False
    Public sourceDataDescription As String = ""

    'Default my cultureInfo to en-GB
    Public cultureInfo As CultureInfo = New CultureInfo("en-GB")

    'needed for a later error trap
    Public binaryFileExtractionFolder As String = ""
    ' OK, storage variables for shadowing ....
    '
    Public t4BinaryFileList As New List(Of String)
    ''' <summary>
    ''' Hashtables store keys and values as Object, so callers must cast what they read back. String
    ''' keys are case-sensitive.
    ''' </summary>
    Public t4BinaryFileMultiFileHash As New Hashtable

    ''' <summary>
    ''' One DataSet shared by every chart and form.
    ''' </summary>
    Public t4Dataset As New DataSet
    Public fieldNameHash As New Hashtable
    Public classesTableHash As New Hashtable
    Public classesComponents As New Hashtable
    Public classesFieldsHash As New Hashtable
    Public availableFieldItemsHash As New Hashtable
    Public newAvailItemPointerHash As New Hashtable
    Public availableItemsHash As New Hashtable
    '
    ' variables used for plotting.
    'shadow lists A and B are hash tables containing the shadow set members
    '
    Public shadowSetListA As New Hashtable
    Public shadowSetListB As New Hashtable
    Public shadowFieldListA As New Hashtable
    Public shadowFieldListB As New Hashtable
    Public shadowMemberCountA As Integer = 0
    Public shadowMemberCountB As Integer = 0
    Public shadowDirectAttachedDisks As New Hashtable
    Public shadowMountStatus As New Hashtable
    Public customShadowSetsList As New Hashtable    ' - stores one or more custom shadow sets on a per node and device basis.

    ''' <summary>
    ''' Unlike the Hashtables here, a ConcurrentDictionary accepts updates from several threads
    ''' without outside locking.
    ''' </summary>
    Public shadowProgressData As New ConcurrentDictionary(Of String, Integer)
    '
    'network and other class lists..
    Public listOfCustomClasses As New List(Of String)
    Public customClassDescriptions As New Hashtable
    '
    ' This stores the node names and their data
    Public nodeList As New Hashtable
    ''' <summary>
    ''' The node tables are separate Hashtables, so a node added to one is not added to the others.
    ''' </summary>
    Public nodeCapacityList As New Hashtable
    Public nodeMemoryList As New Hashtable   'nodeSystemMemory, nodeHaltSize, nodeExtendSize
    Public nodeConfigurationData As New Hashtable

End Module
