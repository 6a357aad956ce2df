' Shared helpers for loading and displaying performance samples held in t4Dataset. They convert
' time and date text using the current culture and the module-level format settings, so
' setDateFormats must run before getDateElements and orderedDay are used. They split column names
' of the form "[node][category]metric device" and build shadow-set membership tables from those
' columns and from rule files. buildBasicShadowSetLists fills shadowSetListA/B, which
' checkDirectDiskStatus and checkShadowMountStatus then read. Folder, log and rule-file helpers
' all resolve paths from the shared rootFolder through checkRootFolder.
Option Explicit On
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.IO

Module common_code

    ''' <summary>
    ''' Converts a time into seconds since midnight, honouring AM/PM; a date may come before it.
    ''' Example "5/6/2021 2:30:15 PM": the token "2:30:15" gives 2*3600+30*60+15 = 9015, and the PM
    ''' rule adds 43200 for 52215. Empty input returns 0.
    ''' </summary>
    Public Function timeOfDayInSec(inTimeOfDay As String) As Integer
        If inTimeOfDay = "" Then
            timeOfDayInSec = 0
            Exit Function
        End If
        Dim timeToProcess As String = inTimeOfDay
        If inTimeOfDay.Contains(" ") Or inTimeOfDay.Contains("\") Then
            ' Only the token after the first space is kept, so the date before it and any AM/PM
            ' marker after it are dropped here; the marker is still tested later against the
            ' untouched input.
            timeToProcess = inTimeOfDay.Split(" ")(1)
        End If
        Dim tod() As String
        tod = timeToProcess.Split(":")
        ' 12 AM is midnight, so hour "12" becomes "00": a date followed by "12:10:00 AM" yields
        ' 600 seconds.
        If inTimeOfDay.ToUpper.Contains("AM") And tod(0) = "12" Then
            tod(0) = "00"
        End If
        ' Two fields are read as hours and minutes; otherwise the third field is seconds, with any
        ' fraction after "." discarded, so "10:05:07.9" gives 36000+300+7 = 36307.
        If tod.Length = 2 Then
            timeOfDayInSec = CInt(tod(0)) * 3600 + CInt(tod(1)) * 60
        Else
            timeOfDayInSec = CInt(tod(0)) * 3600 + CInt(tod(1)) * 60 + CInt(tod(2).Split(".")(0))
        End If
        If inTimeOfDay.ToUpper.Contains("PM") And tod(0) <> "12" Then timeOfDayInSec += 43200 'add 12 hours worth of seconds any PM time from 1 O'Clock
    End Function
    ''' <summary>
    ''' Formats a count of seconds as zero-padded HH:mm:ss using truncating division. For 3725 that
    ''' is 1 hour, (3725-3600)/60 = 2 minutes and 5 seconds, giving "01:02:05". Hours are not
    ''' wrapped at 24, so 90000 gives "25:00:00".
    ''' </summary>
    Public Function getStringFromTimeInSeconds(inTimeinSeconds As Integer) As String
        If inTimeinSeconds = 0 Then
            getStringFromTimeInSeconds = "00:00:00"
            Exit Function
        End If
        Dim timeHours As Integer = Int(inTimeinSeconds / 3600)
        Dim timeMinutes As Integer = Int((inTimeinSeconds - (timeHours * 3600)) / 60)
        Dim timeSeconds As Integer = Int(inTimeinSeconds - (timeHours * 3600) - (timeMinutes * 60))
        getStringFromTimeInSeconds = timeHours.ToString("D2") & ":" & timeMinutes.ToString("D2") & ":" & timeSeconds.ToString("D2")

    End Function
    ''' <summary>
    ''' Parses using the current culture's date conventions; text that does not parse makes
    ''' Date.Parse raise a FormatException.
    ''' </summary>
    Public Function convertStringToDate(indateasstring As String) As Date
        convertStringToDate = Date.Parse(indateasstring, CultureInfo.CurrentCulture)
    End Function
    ''' <summary>
    ''' Joins the culture's short date pattern ("d") and a 24-hour time, so an afternoon time
    ''' appears as "14:05:09" after the date.
    ''' </summary>
    Public Function timeAsString(indateasdate As Date) As String
        timeAsString = Format(indateasdate, "d") & " " & Format(indateasdate, "HH:mm:ss")
    End Function

    ''' <summary>
    ''' Fills the module-level systemDateFormat, systemDecimalFormat and systemDateSeparator from
    ''' the current culture and returns the short date pattern. getDateElements, and orderedDay
    ''' through it, read these values, so this must run first.
    ''' </summary>
    Public Function setDateFormats() As String
        'locale specific formatting characters for date and number formatting
        systemDateFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.Trim
        systemDecimalFormat = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' Determine date separator
        Select Case True
            Case systemDateFormat.Contains("-")
                systemDateSeparator = "-"
            Case systemDateFormat.Contains(".")
                systemDateSeparator = "."
            Case systemDateFormat.Contains(" ")
                systemDateSeparator = " "
            Case systemDateFormat.Contains(",")
                systemDateSeparator = ","
            Case Else
                systemDateSeparator = "/"
        End Select
        setDateFormats = systemDateFormat
    End Function
    ''' <summary>
    ''' Splits a date-only string on systemDateSeparator and assigns the parts by the short date
    ''' pattern's order. A pattern starting with lower-case "d" means day-month-year, one starting
    ''' with "m" or "M" means month-day-year, and anything else means year-month-day. Input with
    ''' fewer than three parts raises an index error.
    ''' </summary>
    Public Function getDateElements(inputDate As String) As dateElements

        Dim dateFormatted As New dateElements
        Dim dates() As String = inputDate.Split(systemDateSeparator)

        Select Case True
            Case systemDateFormat.StartsWith("d")
                dateFormatted.day = dates(0)
                dateFormatted.month = dates(1)
                dateFormatted.year = dates(2)
            Case systemDateFormat.ToLower.StartsWith("m")
                dateFormatted.day = dates(1)
                dateFormatted.month = dates(0)
                dateFormatted.year = dates(2)
            Case Else
                dateFormatted.day = dates(2)
                dateFormatted.month = dates(1)
                dateFormatted.year = dates(0)
        End Select
        ' Single-digit day and month get a leading zero so the strings compare in order; the year
        ' is left as given. With pattern "M/d/yyyy", "3/7/2021" gives month "03", day "07" and
        ' year "2021".
        If dateFormatted.day.Length = 1 Then dateFormatted.day = "0" & dateFormatted.day
        If dateFormatted.month.Length = 1 Then dateFormatted.month = "0" & dateFormatted.month
        getDateElements = dateFormatted
    End Function
    ''' <summary>
    ''' Rewrites "date time" into year/month/day order with "/" separators, so plain string sorting
    ''' orders by date. With pattern "d/M/yyyy", "7/3/2021 10:00:00" becomes "2021/03/07 10:00:00".
    ''' Only the first two space-separated tokens are used, and input with no space is returned
    ''' unchanged.
    ''' </summary>
    Public Function orderedDay(inputDay As String) As String
        Dim indDates As New dateElements
        Dim orderedTime As String
        If inputDay.Contains(" ") Then
            orderedTime = inputDay.Split(" ")(1)
            indDates = getDateElements(inputDay.Split(" ")(0))
            orderedDay = indDates.year & "/" & indDates.month & "/" & indDates.day & " " & orderedTime
        Else
            orderedTime = inputDay
            orderedDay = inputDay
        End If
    End Function
    ''' <summary>
    ''' Returns the full date and time in the current culture's default format.
    ''' </summary>
    Public Function timeAsLocalTimeString(indateasdate As Date) As String
        timeAsLocalTimeString = indateasdate.ToString(CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' When smoothSampleTimes is on, this moves a time down to the start of its interval within the
    ''' same day by flooring the seconds since midnight to a multiple of interval. For "10:07:45"
    ''' with interval 300: 36465/300 = 121.55, floored to 121, times 300 = 36300, which is 10:05:00.
    ''' When the option is off, the text is returned untouched.
    ''' </summary>
    Public Function roundTimeDown(origTime As String, interval As Integer) As String
        If smoothSampleTimes = False Then
            roundTimeDown = origTime
            Exit Function
        End If
        ' ROUND DATE DOWN
        Dim origDateTime As Date
        origDateTime = CDate(origTime)
        Dim inTimeOnly As TimeSpan = origDateTime.TimeOfDay
        Dim inDateOnly As Date = origDateTime.Date
        Dim intervalsPerDay As Integer = Int(inTimeOnly.TotalSeconds / interval)

        ' Assigning the Date to the String result uses VB's date-to-string conversion, which
        ' leaves out the time for an exact midnight. The test below appends " 00:00:00" so the
        ' result still carries a time.
        roundTimeDown = inDateOnly.AddSeconds((CInt(Int(inTimeOnly.TotalSeconds / interval)) * interval))
        If Not roundTimeDown.Contains(":") Then
            roundTimeDown &= " 00:00:00"
        End If

    End Function
    ''' <summary>
    ''' Adds addSeconds to the parsed time. AddSeconds, applied from the date's midnight, carries
    ''' into the next or previous day, so 23:59:30 plus 30 lands on the next day's midnight. The
    ''' check below pads that result with a time.
    ''' </summary>
    Public Function incrementTimeString(origTime As String, addSeconds As Integer) As String
        'allow TimeSpan to do the math
        Dim origDateTime As Date
        origDateTime = CDate(origTime)
        Dim inTimeOnly As TimeSpan = origDateTime.TimeOfDay
        Dim inDateOnly As Date = origDateTime.Date
        incrementTimeString = inDateOnly.AddSeconds((inTimeOnly.TotalSeconds + addSeconds))
        If Not incrementTimeString.Contains(":") Then
            incrementTimeString &= " 00:00:00" 'handle rollover when incremented time is midnight
        End If
        Return incrementTimeString
    End Function
    Public Function getTimeFromDateTime(inputAsDateTime As Date) As String
        getTimeFromDateTime = Format(inputAsDateTime, "HH:mm:ss")
    End Function
    ''' <summary>
    ''' Keeps only the time of day: the value is formatted as HH:mm:ss and that string is converted
    ''' back to a Date, so the original date part is not carried over.
    ''' </summary>
    Public Function getTimeOfDayFromDateTime(inputAsDateTime As Date) As Date
        getTimeOfDayFromDateTime = (Format(inputAsDateTime, "HH:mm:ss"))
    End Function
    Public Function timeOfDayAsString(inputAsDateTime As Date) As String
        timeOfDayAsString = Format(inputAsDateTime, "HH:mm:ss")
    End Function
    ' A time that parses becomes "HH:mm:ss.fffffff" (24 hour), so "9:00" sorts before "10:00" and
    ' "2:00 PM" after "11:00 AM"; any other text is returned as given.
    Public Function normalizeTime(timeText As String) As String
        Dim parsed As Date
        ' Output uses the invariant culture and a fixed seven-digit fraction, so it does not vary
        ' with the machine's locale and sub-second differences still sort. Parsing itself follows
        ' the current culture.
        If Date.TryParse(timeText, parsed) Then Return parsed.ToString("HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
        Return timeText
    End Function
    ''' <summary>
    ''' Gives day, abbreviated month name and four-digit year; the month abbreviation comes from the
    ''' current culture.
    ''' </summary>
    Public Function getDateFromDateTime(inputAsDateTime As Date) As String
        getDateFromDateTime = Format(inputAsDateTime, "dd-MMM-yyyy")
    End Function
    ''' <summary>
    ''' Parses graph axis text into seconds. For "+2m 30s" the "+" is stripped and the minutes are
    ''' the text before the first "m" (2). The seconds are the text after the last "m" and before
    ''' "s" (30), giving 150.
    ''' </summary>
    Public Function getTimeInSeconds(time_string As String) As Integer
        'take a MM:SS or a bare time string from a graph, and convert to seconds.
        'Strip off date part (if any)
        If time_string.Contains(" ") And time_string.Contains(":") Then time_string = time_string.Split(" ")(1)

        If time_string <> "" Then

            Dim graphMinutes, graphSeconds As Integer
            Dim discriminantM As Char = "m"
            Dim discriminantS As Char = "s"
            If time_string.Substring(0, 1) = "+" Then time_string = time_string.Substring(1, time_string.Length - 1)
            If time_string.Contains(discriminantM) Then
                graphMinutes = CInt(time_string.Split(discriminantM)(0).Trim)
            Else
                graphMinutes = 0
            End If
            If time_string.Contains("s") Then
                graphSeconds = CInt(time_string.Split(discriminantM).Last.Split(discriminantS)(0).Trim)
            Else
                graphSeconds = 0
            End If
            ' A colon form overrides the m/s parse and reads only the first two fields as minutes
            ' and seconds. "12:34" gives 754, and "10:05:00" gives 10*60+5 = 605.
            If time_string.Contains(":") Then
                graphMinutes = CInt(time_string.Split(":")(0).Trim)
                graphSeconds = CInt(time_string.Split(":")(1).Trim)
            End If
            getTimeInSeconds = graphMinutes * 60 + graphSeconds
        Else
            getTimeInSeconds = 0
        End If
    End Function
    ''' <summary>
    ''' Counts whole calendar days between the two dates and adds the time-of-day difference, so
    ''' spans across midnight work. Start 23:00:00 and end 01:00:00 on the next day give 3600 -
    ''' 82800 + 86400 = 7200; an end before the start gives a negative result.
    ''' </summary>
    Public Function timeDifferenceInSeconds(startTimeString As String, endTimeString As String) As Double
        ' times can have day components - need to handle day change in a day=day and time=time calculation
        Dim startTS As TimeSpan = CDate(startTimeString).TimeOfDay
        Dim startDate As Date = CDate(startTimeString).Date
        Dim endTS As TimeSpan = CDate(endTimeString).TimeOfDay
        Dim endDate As Date = CDate(endTimeString).Date

        Dim daysBetween As Int64 = DateDiff(DateInterval.Day, startDate, endDate)
        timeDifferenceInSeconds = endTS.TotalSeconds - startTS.TotalSeconds + (daysBetween * 24 * 60 * 60)

    End Function
    ''' <summary>
    ''' Builds an axis label from "date time" text, and returns text without a space unchanged. The
    ''' date goes on its own line above the time unless numberOfSampleDays is 1 or timeOnly is True.
    ''' </summary>
    Public Function graphDateFormat(inGraphDate As String, Optional timeOnly As Boolean = False) As String
        If Not inGraphDate.Contains(" ") Then
            graphDateFormat = inGraphDate
            Exit Function
        End If
        Dim datePartOnly As String = inGraphDate.Split(" ")(0)
        Dim timePartOnly As String = inGraphDate.Split(" ")(1)
        If sampleTimeInterval >= 60 Then
            ' remove seconds part for longer than 1 minute sample interval
            timePartOnly = timePartOnly.Split(":")(0) & ":" & timePartOnly.Split(":")(1)
        End If
        If numberOfSampleDays = 1 Or timeOnly = True Then
            graphDateFormat = timePartOnly
        Else
            graphDateFormat = datePartOnly + ControlChars.NewLine + timePartOnly
        End If
    End Function
    Public Function stdDateFormat(inputDate As String) As String
        stdDateFormat = Format(inputDate, "dd-MMM-yyyy")
    End Function
    ''' <summary>
    ''' Splits a column name of the form "[node][category]a b". With the "[" characters removed, the
    ''' "]"-separated parts are the node, the category and a remainder whose two words are assigned
    ''' by devLast. "[N1][DISK]DSA1 OpRt" with devLast True gives node "N1", category "DISK",
    ''' deviceName "DSA1" and field "OpRt"; with devLast False the two words swap roles.
    ''' </summary>
    Private Function splitFieldIntoComponents(inField As String, Optional devLast As Boolean = True) As fieldDescription
        Dim fieldDetail As New fieldDescription("", "", "", "")
        fieldDetail.nodeName = inField.Replace("[", "").Split("]")(0)
        fieldDetail.category = inField.Replace("[", "").Split("]")(1)

        If devLast Then
            fieldDetail.deviceName = inField.Replace("[", "").Split("]")(2).Split(" ")(0)
            fieldDetail.field = inField.Replace("[", "").Split("]")(2).Split(" ")(1)
        Else
            fieldDetail.field = inField.Replace("[", "").Split("]")(2).Split(" ")(0)
            fieldDetail.deviceName = inField.Replace("[", "").Split("]")(2).Split(" ")(1)
        End If
        Return fieldDetail
    End Function
    ''' <summary>
    ''' Maps every column name, except those containing "Sample Time", to the names of the tables
    ''' that hold it. A column found in table A and then table B ends as "A,B". Calling this twice
    ''' for the same table appends its name again, because fieldNameHash is not reset here.
    ''' </summary>
    Public Sub generateFieldNameHash(ByRef inputTable As DataTable)
        'builds a new hashtable connecting a fieldname with a tablename
        For Each fieldname As DataColumn In inputTable.Columns
            If fieldname.ColumnName.Contains("Sample Time") Then Continue For
            If Not fieldNameHash.ContainsKey(fieldname.ColumnName) Then
                fieldNameHash.Add(fieldname.ColumnName, inputTable.TableName)
            Else
                fieldNameHash(fieldname.ColumnName) = fieldNameHash(fieldname.ColumnName).ToString & "," & inputTable.TableName
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties the class, field and available-item lookups so they can be rebuilt from scratch;
    ''' fieldNameHash is not among them.
    ''' </summary>
    Public Sub clearAllHashes()
        classesTableHash.Clear()
        classesFieldsHash.Clear()
        availableFieldItemsHash.Clear()
        newAvailItemPointerHash.Clear()
        availableItemsHash.Clear()
    End Sub

    ''' <summary>
    ''' For each class ID, walks the comma-separated column names stored in classesFieldsHash and
    ''' resolves each through getComponentsByClass. Usable entries go to generateItemsHashes
    ''' together with the node name, which is the text before the first "]".
    ''' </summary>
    Public Sub buildAvailableItemsLists()
        For Each classID As String In classesFieldsHash.Keys
            Dim fieldList As String() = classesFieldsHash(classID).ToString.Split(",")

            For Each tname As String In fieldList
                Dim fieldDetail As fieldDetail = getComponentsByClass(tname, False)
                ' Entries lacking either a field name or an entity name are skipped rather than
                ' added with blanks.
                If fieldDetail.fieldName <> "" And fieldDetail.entityName <> "" Then
                    generateItemsHashes(tname.Replace("[", "").Split("]")(0), fieldDetail, tname)
                End If

            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds a list of all the systems, with their maximum IO rates and volumes of memory
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub buildSystemMaxData()
        ' Both lists are emptied first, so a rebuild replaces every entry instead of adding to the
        ' old ones.
        nodeCapacityList.Clear()
        nodeMemoryList.Clear()
        For Each node As String In nodeConfigurationData.Keys
            ' Each node's configuration value is comma-separated. The capacity is the trimmed text
            ' after the first ":" of the second item. The memory figure is the first word after
            ' the second "(" of the first item.
            Dim configstring As String() = nodeConfigurationData(node).ToString.Split(",")
            'get max capability
            nodeCapacityList.Add(node, configstring(1).Split(":")(1).Trim)
            ' get system Memory size in MB
            nodeMemoryList.Add(node, configstring(0).Split("(")(2).Split(" ")(0))
        Next
    End Sub
    ''' <summary>
    ''' Builds maps from shadow set names to member disks and to the column names that report on
    ''' them. A first pass finds set names from "$DSA" columns. A second pass, unless skipped,
    ''' matches member disk columns to those sets, by a digit rule or, for "Custom", by the rule
    ''' files' member lists. When processShadowSetsOnLoading is off, the A and B results are emptied
    ''' instead.
    ''' </summary>
    Public Sub buildBasicShadowSetLists(Optional updateLabel As Label = Nothing)
        ' Logic is to pick up first disk name and iterate DSA disks from there
        'Extract the range of numbers and make a list of FC/DISK DSA devices
        ' Go through shadowset names and find matching Shadow set names and Last 2 or 3 digits
        'If found create hash shadowsets with shadowset name and list of members from the fc/disk devicelist
        If processShadowSetsOnLoading Then
            Try
                ' disknamePattern finds an optional "$n$" prefix, then "D", two capitals and one
                ' to four digits, anywhere in a column name. The floating pattern must start the
                ' disk name and excludes "S" as the second letter, so set names such as "DSA12"
                ' are not taken as members.
                Dim disknamePattern As New Regex("(\$\d\$)?[D][A-Z]{2}\d{1,4}")
                Dim disknameFloatingPattern As New Regex("^(\$\d\$)?[D][A-RT-Z][A-Z]\d{1,4}")
                Dim diskNumberPattern As New Regex("[0-9]{2,4}")
                Dim ShadowsetRule As String
                Dim slashNum As Integer = 2
                Dim ShadowSetCnt As Integer = 2
                Dim ShadowSetIndex As Integer = 0
                Dim ruleSetList As New List(Of String)
                ' shadowRules chooses how many digits tie a disk to its set. A positive slashNum
                ' counts from the end of the field name, a negative one from the start of the disk
                ' number. An unknown value behaves as MatchLast2.
                Select Case shadowRules
                    Case "MatchLast2"
                        Dim patternMatch As New Regex("\d{2}\z")
                        slashNum = 2
                        ruleSetList.Add("Auto")
                    Case "MatchLast3"
                        Dim patternMatch As New Regex("\d{3}\z")
                        slashNum = 3
                        ruleSetList.Add("Auto")
                    Case "MatchFirst2"
                        Dim patternMatch As New Regex("[A-Z]\d{2}")
                        slashNum = -2
                        ruleSetList.Add("Auto")
                    Case "MatchFirst3"
                        Dim patternMatch As New Regex("[A-Z]\d{3}")
                        slashNum = -3
                        ruleSetList.Add("Auto")
                    ' For "Custom" the passes are the configuration's own rule set names, one pass
                    ' each; every other choice runs a single "Auto" pass.
                    Case "Custom"
                        Dim patternMatch As New Regex(".")
                        ruleSetList = shadowRuleSetsForThisConfiguration
                    Case Else
                        Dim patternMatch As New Regex("\d{2}\z")
                        slashNum = 2
                        ruleSetList.Add("Auto")
                End Select
                If Not IsNothing(updateLabel) Then updateLabel.Text = "Building shadowset field lists"
                ' Each pass builds fresh tables, but ShadowSetCnt is declared outside the loop and
                ' carries over from one pass to the next.
                For Each ruleitem As String In ruleSetList
                    Dim ShadowSetList2 As New Hashtable
                    Dim shadowSetHash2 As New Hashtable
                    Dim shadowmemberCount As Integer = 0

                    For Each shadowDataTable As DataTable In t4Dataset.Tables
                        If shadowDataTable.TableName.ToLower.Contains("disk") Then
                            For Each field As DataColumn In shadowDataTable.Columns
                                If field.ColumnName.ToLower.Contains("time") Then Continue For
                                Dim fieldname As String = field.ColumnName

                                ' Takes the second word of the third "]" part: "[N1][MON.DSK]OpRt
                                ' $DSA12" gives "$DSA12", and the text after its first "$" is the
                                ' set name "DSA12". A column name with fewer parts raises an error
                                ' that is caught below.
                                Dim DiskOrFCname As String = fieldname.Split("]")(2).Split(" ")(1)
                                If DiskOrFCname.Contains("$DSA") Then
                                    Dim shadowsetParent As String = DiskOrFCname.Split("$")(1)
                                    ' The first column seen for a set creates the set with an
                                    ' empty member list; later columns for the same set are
                                    ' appended to its comma-separated field list.
                                    If Not ShadowSetList2.ContainsKey(shadowsetParent) Then
                                        ShadowSetList2.Add(shadowsetParent, "")
                                        shadowSetHash2.Add(shadowsetParent, fieldname)
                                    Else
                                        shadowSetHash2(shadowsetParent) = shadowSetHash2(shadowsetParent).ToString & "," & fieldname
                                    End If
                                    ' Tracks the longest set number: "DSA12" gives 2 and "DSA123"
                                    ' gives 3.
                                    ShadowSetCnt = Math.Max(ShadowSetCnt, shadowsetParent.Length - 3)
                                End If ' contains DSA operator
                            Next
                        End If 'if contains disk
                    Next ' table
                    If Not IsNothing(updateLabel) Then updateLabel.Text = "Linking fields to devices"
                    ' If any set number has three or more digits, the automatic digit rules are
                    ' not applied and the pass records no members; custom rules still run.
                    If ShadowSetCnt > 2 And shadowRules <> "Custom" Then
                        shadowmemberCount = 0
                    Else
                        For Each shadowDataTable As DataTable In t4Dataset.Tables
                            If shadowDataTable.TableName.ToLower.Contains("fcm") Or shadowDataTable.TableName.ToLower.Contains("disk") Then
                                For Each field As DataColumn In shadowDataTable.Columns
                                    If field.ColumnName.ToLower.Contains("time") Then Continue For
                                    Dim fieldname As String = field.ColumnName
                                    Dim metric As String = fieldname.Split("]")(2)
                                    Dim fieldnameparts As String() = fieldname.Split(" ")
                                    ' Only columns from "fcm" or "disk" tables that name a
                                    ' disk-style device are matched. diskname is the last word of
                                    ' the column name, and diskname2 is that word after its last
                                    ' "$", so "$1$DGA1205" gives "DGA1205".
                                    If disknamePattern.IsMatch(fieldname) Then
                                        Dim diskname As String = fieldnameparts(fieldnameparts.Length - 1)
                                        Dim diskname2 As String = diskname.Split("$")(diskname.Split("$").Length - 1)
                                        ' Handle custom shadowset setup
                                        If shadowRules = "Custom" Then
                                            ' Uses this pass's custom rule set and fills only sets
                                            ' already found in the first pass. A disk matches a
                                            ' listed device either exactly or once any "$n$"
                                            ' prefix is removed from both.
                                            Dim customHashes As Hashtable = DirectCast(customShadowSetsList(ruleitem), shadowListDescriptor).shadowSetList
                                            For Each DSAitem As String In customHashes.Keys
                                                If ShadowSetList2.ContainsKey(DSAitem) Then
                                                    Dim customDevices As String() = customHashes(DSAitem).ToString.Split(",")
                                                    For Each Fullcustomdevice As String In customDevices
                                                        Dim customDevice2 As String = Fullcustomdevice.Split("$")(Fullcustomdevice.Split("$").Length - 1)
                                                        If diskname = Fullcustomdevice Or diskname2 = customDevice2 Then
                                                            ' A disk already listed adds only its column. A set
                                                            ' with no members takes the disk as its first
                                                            ' member, and otherwise the disk is appended. The
                                                            ' member count rises for each newly added disk.
                                                            If ShadowSetList2(DSAitem).ToString.Contains(diskname) Then
                                                                shadowSetHash2(DSAitem) = shadowSetHash2(DSAitem).ToString & "," & fieldname
                                                            ElseIf ShadowSetList2(DSAitem).ToString = "" Then
                                                                ShadowSetList2(DSAitem) = diskname
                                                                If shadowSetHash2(DSAitem).ToString = "" Then
                                                                    shadowSetHash2(DSAitem) = fieldname
                                                                Else
                                                                    shadowSetHash2(DSAitem) = shadowSetHash2(DSAitem).ToString & "," & fieldname
                                                                End If
                                                                shadowmemberCount += 1
                                                            Else
                                                                ShadowSetList2(DSAitem) = ShadowSetList2(DSAitem).ToString & "," & diskname
                                                                shadowSetHash2(DSAitem) = shadowSetHash2(DSAitem).ToString & "," & fieldname
                                                                shadowmemberCount += 1
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            Next
                                            ' Once the custom rules have run, the automatic digit
                                            ' rule is skipped for this column.
                                            Continue For
                                        End If 'Custom selected

                                        If disknameFloatingPattern.IsMatch(diskname) Then
                                            ' A positive slashNum takes the last digits of the
                                            ' column name and drops leading zeros. With
                                            ' MatchLast2, a name ending "1205" gives "05" and then
                                            ' "DSA5", and one ending "1234" gives "DSA34". With
                                            ' MatchLast3, a name ending "1007" gives "DSA7".
                                            If slashNum > 0 Then
                                                If fieldname.Substring(fieldname.Length - slashNum, slashNum).StartsWith("00") Then
                                                    ShadowsetRule = "DSA" & fieldname.Substring(fieldname.Length - 1, 1)
                                                ElseIf fieldname.Substring(fieldname.Length - slashNum, slashNum).StartsWith("0") Then
                                                    ShadowsetRule = "DSA" & fieldname.Substring(fieldname.Length - (slashNum - 1), slashNum - 1)
                                                Else
                                                    ShadowsetRule = "DSA" & fieldname.Substring(fieldname.Length - slashNum, slashNum)
                                                End If
                                            Else
                                                ' A negative slashNum takes the leading digits of
                                                ' the first two-to-four digit run in the disk name,
                                                ' again without leading zeros. MatchFirst2 turns
                                                ' "DGA1205" into "DSA12" and "DGA0512" into "DSA5".
                                                ' MatchFirst3 turns "DGA0012" into "DSA1" and
                                                ' "DGA0123" into "DSA12".
                                                Dim diskNumber As String = diskNumberPattern.Match(diskname).Value
                                                If Left(diskNumber, -slashNum).StartsWith("00") Then
                                                    ShadowsetRule = "DSA" & Mid(diskNumber, -slashNum, 1)
                                                ElseIf Left(diskNumber, -slashNum).StartsWith("0") Then
                                                    ShadowsetRule = "DSA" & Mid(diskNumber, 2, -slashNum - 1)
                                                Else
                                                    ShadowsetRule = "DSA" & Left(diskNumber, -slashNum)
                                                End If
                                            End If
                                            ' A derived name that is not among the sets found in
                                            ' the first pass is ignored. Here the count rises only
                                            ' when a set gets its first member, so it counts sets
                                            ' that found at least one disk. Later disks are added
                                            ' only if the member list does not already contain
                                            ' them, and their columns are always appended.
                                            If ShadowSetList2.ContainsKey(ShadowsetRule) Then
                                                If ShadowSetList2(ShadowsetRule).ToString = "" Then
                                                    ShadowSetList2(ShadowsetRule) = diskname
                                                    shadowSetHash2(ShadowsetRule) = shadowSetHash2(ShadowsetRule).ToString & "," & fieldname
                                                    shadowmemberCount += 1
                                                Else
                                                    If Not ShadowSetList2(ShadowsetRule).ToString.Contains(diskname) Then
                                                        ShadowSetList2(ShadowsetRule) = ShadowSetList2(ShadowsetRule).ToString & "," & diskname
                                                    End If
                                                    shadowSetHash2(ShadowsetRule) = shadowSetHash2(ShadowsetRule).ToString & "," & fieldname
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    ' The first pass fills the A fields and every later pass fills the B fields,
                    ' so with more than two rule sets B holds the last one.
                    If ShadowSetIndex = 0 Then
                        shadowSetListA = ShadowSetList2
                        shadowFieldListA = shadowSetHash2
                        shadowMemberCountA = shadowmemberCount
                    Else
                        shadowSetListB = ShadowSetList2
                        shadowFieldListB = shadowSetHash2
                        shadowMemberCountB = shadowmemberCount
                    End If
                    ShadowSetIndex += 1
                    ' A progress dot is appended and DoEvents lets the label repaint during the
                    ' loop; past 40 characters the text is reset.
                    If Not IsNothing(updateLabel) Then
                        updateLabel.Text &= "."
                        If updateLabel.Text.Length > 40 Then
                            updateLabel.Text = "Linking disks to fields  "
                        End If
                        Application.DoEvents()
                    End If
                Next
            Catch ex As Exception
                ' Any failure is logged and ends processing; A and B keep whatever the last
                ' completed pass assigned to them.
                errorReporter("Shadow set list processing failed - " & ex.Message)
            End Try
        Else
            ' With shadow processing off, both result sets are emptied, so checkDirectDiskStatus
            ' and checkShadowMountStatus find no sets.
            shadowSetListA.Clear()
            shadowFieldListA.Clear()
            shadowMemberCountA = 0
            shadowSetListB.Clear()
            shadowFieldListB.Clear()
            shadowMemberCountB = 0
        End If
    End Sub
    ''' <summary>
    ''' Replaces all tables with a single Control_Data table holding one "FullPeriod" row. Start is
    ''' seeded with infiniteFuture and End with distantPast, the opposite extremes for the period's
    ''' bounds, and the counters start at 0. Columns added without a type, such as Days, default to
    ''' String.
    ''' </summary>
    Public Sub initializaT4Dataset()
        t4Dataset.Tables.Clear()
        t4Dataset.Tables.Add("Control_Data")
        t4Dataset.Tables("Control_Data").Columns.Add("Node", Type.GetType("System.String"))
        t4Dataset.Tables("Control_Data").Columns.Add("Start", Type.GetType("System.DateTime"))
        t4Dataset.Tables("Control_Data").Columns.Add("End", Type.GetType("System.DateTime"))
        t4Dataset.Tables("Control_Data").Columns.Add("Days") 'number of days in sample
        t4Dataset.Tables("Control_Data").Columns.Add("Samples") 'number of data samples per disk
        t4Dataset.Tables("Control_Data").Columns.Add("ShadowProgress") 'number from 0 - 100
        t4Dataset.Tables("Control_Data").Rows.Add()
        t4Dataset.Tables("Control_Data").Rows(0)("Node") = "FullPeriod"
        t4Dataset.Tables("Control_Data").Rows(0)("Start") = infiniteFuture
        t4Dataset.Tables("Control_Data").Rows(0)("End") = distantPast
        t4Dataset.Tables("Control_Data").Rows(0)("Days") = 0
        t4Dataset.Tables("Control_Data").Rows(0)("Samples") = 0
        t4Dataset.Tables("Control_Data").Rows(0)("ShadowProgress") = 0
    End Sub
    ''' <summary>
    ''' Returns the text between the first and second ":" of the first line starting "Name:",
    ''' untrimmed. A missing file or no such line gives "".
    ''' </summary>
    Public Function getRecipeName(recipeFullFileName As String) As String
        Dim recipeFileInfo As New FileInfo(recipeFullFileName)
        getRecipeName = ""
        If recipeFileInfo.Exists Then
            Dim recipeReader As New StreamReader(recipeFullFileName)
            Dim recipeFileLine As String
            Do
                recipeFileLine = recipeReader.ReadLine()
                If recipeFileLine IsNot Nothing Then
                    If recipeFileLine.StartsWith("Name:") Then
                        getRecipeName = recipeFileLine.Split(":")(1)
                    End If
                End If
            Loop Until recipeFileLine Is Nothing Or getRecipeName <> ""
            recipeReader.Close()
        End If
    End Function
    ''' <summary>
    ''' Load Customised ShadowSet mapping from files in ShadowSetRules folder
    ''' Should be a file with one of more shadowsets. First line is name of set of shadowset
    '''  rules. Each line after that should be key value pair with the
    '''  key being the shadowset name and the value being a comma separated 
    '''  list of the disks in that shadowset
    ''' </summary>
    ''' <param name="shadowRulesName"></param>
    ''' <remarks></remarks>
    Public Function loadShadowDataFile(shadowRulesName As String, Optional srcFolder As String = "") As shadowListDescriptor
        ' Resolves a rule set name to a .t4s file and reads its set map into a descriptor.
        Dim newShadowDescriptor As New shadowListDescriptor
        Dim newShadowList As New Hashtable
        Dim shadowrulesFileName As String = ""
        Dim shadowRecordFound As Boolean = False
        Dim ruleSetFolder As String

        Dim shadowFileLines As String
        ' Without srcFolder, rule files are looked for in the T4_ShadowSetRules folder under
        ' rootFolder.
        If srcFolder = "" Then
            ruleSetFolder = rootFolder & "\T4_ShadowSetRules"
        Else
            ruleSetFolder = srcFolder
        End If
        'check for the root path of the universe.  This just prevents a crapfest on some hitlist machines
        checkRootFolder()
        ' An exact file name "<name>.t4s" wins. Otherwise every .t4s file in the folder is
        ' scanned, and the first whose first "Name:" line, trimmed, equals the requested name is
        ' used.
        If File.Exists(ruleSetFolder & "\" & shadowRulesName & ".t4s") Then
            shadowrulesFileName = ruleSetFolder & "\" & shadowRulesName & ".t4s"
            shadowRecordFound = True
        ElseIf Directory.Exists(ruleSetFolder & "\") Then
            ' This bit is for files with multiple sets in them - more convenient than separate files - name remains the same though
            'Scan all .t4s files for matching name
            Dim shadowrulesDir As New DirectoryInfo((ruleSetFolder & "\"))
            Dim rFilecollection As String() = Directory.GetFiles(ruleSetFolder & "\", "*.t4s")
            For Each rfile As String In rFilecollection
                Dim shadowrulesFile As New FileInfo(rfile)
                Dim shadowrulesReader As New StreamReader(shadowrulesFile.FullName)
                Dim recordName As String = ""
                Do
                    shadowFileLines = shadowrulesReader.ReadLine()
                    If shadowFileLines IsNot Nothing Then
                        If shadowFileLines.StartsWith("Name:") Then
                            recordName = shadowFileLines.Split(":")(1).Trim
                        End If
                    End If
                Loop Until shadowFileLines Is Nothing Or recordName <> ""
                shadowrulesReader.Close()
                If recordName = shadowRulesName Then
                    shadowrulesFileName = rfile
                    shadowRecordFound = True
                    Exit For
                End If
            Next
        End If
        If shadowRecordFound Then
            Dim shadowRulesFile As New FileInfo(shadowrulesFileName)
            Dim shadowrulesReader As New StreamReader(shadowRulesFile.FullName)
            newShadowList.Clear()
            newShadowDescriptor.name = shadowRulesName
            ' "Name:" and "Name=" lines both overwrite the descriptor name, and
            ' "ignoreAllocationClass=True" sets that flag. "---SetMap=DSA12|$1$DGA1205,$1$DGA2205"
            ' adds key "DSA12" with that comma-separated member list. Other lines are ignored,
            ' text after a second "=" is dropped, and a repeated SetMap key makes Hashtable.Add
            ' throw.
            Do
                shadowFileLines = shadowrulesReader.ReadLine()
                If shadowFileLines IsNot Nothing Then
                    If shadowFileLines.StartsWith("Name:") Then
                        newShadowDescriptor.name = shadowFileLines.Split(":")(1).Trim
                    Else
                        Dim factsSplit As String()
                        factsSplit = shadowFileLines.Split("=")
                        If factsSplit.Count > 1 Then
                            Select Case factsSplit(0).Trim
                                Case "Name"
                                    newShadowDescriptor.name = factsSplit(1).Trim
                                Case "ignoreAllocationClass"
                                    newShadowDescriptor.ignoreAllocationClass = (factsSplit(1).Trim = "True")
                                Case "---SetMap"
                                    If factsSplit(1).Trim.Contains("|") Then newShadowList.Add(factsSplit(1).Trim.Split("|")(0), factsSplit(1).Trim.Split("|")(1))
                                Case Else
                                    'nothing else
                            End Select
                        End If
                    End If
                End If
            Loop While shadowFileLines IsNot Nothing
            shadowrulesReader.Close()
        Else
            ' When no file matches, the descriptor comes back with an empty name, an empty set
            ' list and fileName "".
            newShadowDescriptor.name = ""
            newShadowDescriptor.ignoreAllocationClass = False
        End If
        newShadowDescriptor.fileName = shadowrulesFileName
        newShadowDescriptor.shadowSetList = newShadowList
        loadShadowDataFile = newShadowDescriptor
    End Function

    ''' <summary>
    ''' Appends a timestamped line to a per-day log named
    ''' "&lt;dd-MMM-yyyy&gt;&lt;logFileName&gt;_T4_Viewer.log" in rootFolder\Logs, and starts a new
    ''' file with a header line. checkRootFolder runs first, so rootFolder is set before the Logs
    ''' folder test. Failures are reported only on the console and are not raised.
    ''' </summary>
    Public Sub errorReporter(logFileMessage As String, Optional logFileName As String = "")
        Dim logFileFullName As String
        Try
            If logFileName = "" Then
                logFileFullName = checkRootFolder() & "\Logs\" & System.DateTime.Today.ToString("dd-MMM-yyyy") & "_T4_Viewer.log"
            Else
                logFileFullName = checkRootFolder() & "\Logs\" & System.DateTime.Today.ToString("dd-MMM-yyyy") & logFileName & "_T4_Viewer.log"
            End If
            If Not Directory.Exists(rootFolder & "\Logs") Then
                Directory.CreateDirectory(rootFolder & "\Logs")
            End If
            Dim logFileExists As Boolean = File.Exists(logFileFullName)
            ' A StreamWriter opened with append True creates the file when it does not exist.
            Using errorLogWriter As New StreamWriter(logFileFullName, True)
                If logFileExists Then
                    errorLogWriter.WriteLine(System.DateTime.Now & " " & logFileMessage)
                Else
                    errorLogWriter.WriteLine("Start Error Log for today")
                    errorLogWriter.WriteLine(System.DateTime.Now & " " & logFileMessage)
                End If
            End Using
        Catch ex As Exception
            Console.WriteLine("Error writing to error log file")
        End Try
    End Sub
    ''' <summary>
    ''' Makes the shared rootFolder point to an existing folder and returns it. It falls back to the
    ''' user's Documents, then "My Documents", then the profile folder itself. It sets rootFolder as
    ''' a side effect but creates nothing.
    ''' </summary>
    Public Function checkRootFolder() As String

        If rootFolder = "" OrElse Not Directory.Exists(rootFolder) Then
            Dim userDocs As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Documents"
            If Not Directory.Exists(userDocs) Then
                userDocs = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\My Documents"
                If Not Directory.Exists(userDocs) Then
                    userDocs = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                End If
            End If
            rootFolder = userDocs
        End If
        checkRootFolder = rootFolder
    End Function
    ''' <summary>
    ''' Creates rootFolder and its Logs, T4_Recipes and T4_ShadowSetRules subfolders.
    ''' CreateDirectory leaves existing folders alone, so repeated calls only fill gaps. If a
    ''' subfolder cannot be created, a message is shown and False is returned.
    ''' </summary>
    Public Function checkFolders() As Boolean
        checkFolders = False
        If Not Directory.Exists(rootFolder) Then
            Directory.CreateDirectory(rootFolder)
        End If
        Try
            Directory.CreateDirectory(rootFolder & "\Logs")
            Directory.CreateDirectory(rootFolder & "\T4_Recipes")
            Directory.CreateDirectory(rootFolder & "\T4_ShadowSetRules")
            checkFolders = True
        Catch ex As Exception
            MsgBox("Cannot create root folder tree - " & ex.Message, , "Error creating root folders")
            checkFolders = False
        End Try
    End Function
    ''' <summary>
    ''' Finds, per node, which shadow-set members have per-disk read-rate columns in that node's fcm
    ''' table. The key is "node|set|" and the value a comma list of disks. For member "DGA1205" of
    ''' DSA5 and a column "[N1][T4FcMon]Read I/O rate $1$DGA1205", key "N1|DSA5|" gets "DGA1205".
    ''' </summary>
    Public Function checkDirectDiskStatus() As Hashtable
        ' Direct devices have a simple ShadowSet name (no DSA, no rules)
        ' will have no members
        checkDirectDiskStatus = New Hashtable
        Dim scrResponseMSCP_indexed_shadow_statef As String = "[T4FcMon]Read I/O rate "
        Dim scrResponseMSCP_indexed_shadow_statef_index As String = "[T4FcMon]Read I/O rate $1$"
        Dim fcmtildeclass As String = ""

        Dim shadowList As Hashtable
        ' The list choice mirrors buildBasicShadowSetLists: A holds the automatic result or the
        ' first custom rule set, and B is used when another custom rule set is active.
        If shadowRules <> "Custom" Or (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)) Then
            shadowList = shadowSetListA
        Else
            shadowList = shadowSetListB
        End If

        For Each nodeItem As String In nodeList.Keys
            fcmtildeclass = "[" & nodeItem & "]"
            For Each nodeTable As DataTable In t4Dataset.Tables
                If nodeTable.TableName.Contains("fcm") And nodeTable.TableName.Contains(nodeItem) Then
                    For Each shadowItemname As String In shadowList.Keys
                        For Each shadowDisk As String In shadowList(shadowItemname).ToString.Split(",")
                            ' distinguish whether this is a matching condition for same Fcm in all nodes or different Fc in on node.  Need
                            ' to tell the difference between a indexed fcm field (different devs) and FCM tilde member
                            ' want to know if there are any different Hbas

                            If nodeTable.Columns.Contains(fcmtildeclass & scrResponseMSCP_indexed_shadow_statef & shadowDisk) Or nodeTable.Columns.Contains(fcmtildeclass & scrResponseMSCP_indexed_shadow_statef_index & shadowDisk) Then
                                Dim monDskTildeKey As String = nodeItem & "|" & shadowItemname & "|"
                                If checkDirectDiskStatus.ContainsKey(monDskTildeKey) Then
                                    checkDirectDiskStatus.Item(monDskTildeKey) = checkDirectDiskStatus.Item(monDskTildeKey).ToString & "," & shadowDisk
                                Else
                                    checkDirectDiskStatus.Add(monDskTildeKey, shadowDisk)
                                End If
                            End If
                        Next 'shadow Disk
                    Next 'shadowItem name
                End If
            Next 'DataTable
        Next 'node
        Return checkDirectDiskStatus
    End Function
    ''' <summary>
    ''' Reads custom class definitions from .t4cc files in rootFolder\T4_Custom_Classes: every file
    ''' for "*", otherwise one file, with a bare name resolved against that folder. Lines "---Custom
    ''' Class=name|a|b^c|d" become t4ClassDescriptor values keyed by the upper-cased name, and the
    ''' first definition of a name wins.
    ''' </summary>
    Public Function getCustomClassDefinitions(Optional classDescFilename As String = "*") As Hashtable

        Dim configSetFolderName As String
        ' This local rootFolder shadows the module-level one and holds checkRootFolder's result.
        Dim rootFolder As String = checkRootFolder()
        Dim customClassDefinitions As New Hashtable
        Dim classDefFileName As String = ""
        If rootFolder <> "" Then
            configSetFolderName = rootFolder & "\T4_Custom_Classes"
        Else
            configSetFolderName = rootFolder
        End If
        Try
            If Directory.Exists(configSetFolderName) Then
                Dim classesDir As New DirectoryInfo(configSetFolderName & "\")
                Dim rFileCollection As String()
                If classDescFilename = "*" Then
                    rFileCollection = Directory.GetFiles(configSetFolderName & "\", "*.t4cc")
                Else
                    ReDim rFileCollection(0)
                    ' check if fully qualified name, if not then tack-on root folder
                    If Path.GetDirectoryName(classDescFilename) = "" Then classDescFilename = configSetFolderName & "\" & classDescFilename
                    rFileCollection(0) = classDescFilename
                End If
                For Each rfile As String In rFileCollection
                    Dim classDefsFile As New FileInfo(rfile)
                    Dim classDefsReader As New StreamReader(classDefsFile.FullName)
                    Dim configFileLines As String
                    classDefFileName = classDefsFile.FullName
                    Dim configDataParts() As String = New String(2) {}
                    Dim customClassValue As String

                    Do
                        configFileLines = classDefsReader.ReadLine()
                        If configFileLines IsNot Nothing Then
                            configDataParts = configFileLines.Split("=")
                            If configDataParts.Count > 1 Then
                                customClassValue = configDataParts(1).Trim
                                Select Case configDataParts(0).Trim
                                    Case "---Custom Class"
                                        ' A line lacking the "|" parts or the "^" raises an index
                                        ' error. It is caught below, which stops reading and
                                        ' returns the definitions already loaded.
                                        Dim t4ClassParts As String() = customClassValue.Split("|")
                                        Dim newT4ClassDescription As New t4ClassDescriptor(t4ClassParts(0), t4ClassParts(1), t4ClassParts(2).Split("^")(0), t4ClassParts(2).Split("^")(1), t4ClassParts(3))
                                        If Not customClassDefinitions.ContainsKey(t4ClassParts(0).ToUpper) Then customClassDefinitions.Add(t4ClassParts(0).ToUpper, newT4ClassDescription)
                                        Exit Select
                                End Select
                            End If
                        End If
                    Loop While configFileLines IsNot Nothing
                    classDefsReader.Close()
                Next
            End If
        Catch ex As Exception
            MsgBox("Error reading Custom Class definitions from file " & classDefFileName & "; Error is -" & ex.Message, , "Error reading Custom Classes")
        End Try

        Return customClassDefinitions
    End Function
    ''' <summary>
    ''' For each shadow set, lists the nodes whose disk table has an "OpRt" column for it, with or
    ''' without a "$" before the set name. If "[N1][MON.DSK]OpRt $DSA12" and "[N2][MON.DSK]OpRt
    ''' DSA12" both exist, "DSA12" maps to "N1,N2" when nodeList yields N1 first.
    ''' </summary>
    Public Function checkShadowMountStatus() As Hashtable
        checkShadowMountStatus = New Hashtable
        Dim scrResponseMSCP_indexed_shadow_statef As String = "[MON.DSK]OpRt "
        Dim scrResponseMSCP_indexed_shadow_statef_index As String = "[MON.DSK]OpRt $"
        Dim monDskTildeClass As String = ""

        Dim shadowList As Hashtable
        ' The same A/B choice as in checkDirectDiskStatus applies, so both checks read the shadow
        ' sets of the active rule set.
        If shadowRules <> "Custom" Or (shadowRuleSetsForThisConfiguration.Count > 0 AndAlso shadowRuleSetActive = shadowRuleSetsForThisConfiguration(0)) Then
            shadowList = shadowSetListA
        Else
            shadowList = shadowSetListB
        End If

        For Each nodeItem As String In nodeList.Keys
            monDskTildeClass = "[" & nodeItem & "]"
            For Each nodeTable As DataTable In t4Dataset.Tables
                If nodeTable.TableName.Contains("disk") And nodeTable.TableName.Contains(nodeItem) Then
                    For Each shadowItemname As String In shadowList.Keys
                        If nodeTable.Columns.Contains(monDskTildeClass & scrResponseMSCP_indexed_shadow_statef & shadowItemname) Or nodeTable.Columns.Contains(monDskTildeClass & scrResponseMSCP_indexed_shadow_statef_index & shadowItemname) Then
                            If checkShadowMountStatus.ContainsKey(shadowItemname) Then
                                checkShadowMountStatus.Item(shadowItemname) = checkShadowMountStatus.Item(shadowItemname).ToString & "," & nodeItem
                            Else
                                checkShadowMountStatus.Add(shadowItemname, nodeItem)
                            End If
                        End If
                    Next 'shadowItem name
                End If
            Next 'DataTable
        Next 'node
        Return checkShadowMountStatus
    End Function


End Module
