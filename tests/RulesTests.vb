' Rules that the jobs rest on and that need no window.
Public Class RulesTests
    <Fact>
    Public Sub RoundTimeDownFloorsToTheIntervalAndKeepsMidnightsTime()
        ' With smoothing on, 10:07:42 is 36462 s. Flooring to a multiple of 300 s gives 36300 s,
        ' which is 10:05:00.
        smoothSampleTimes = True
        Assert.Equal(CDate("2015-07-19 10:05:00"), CDate(roundTimeDown("19-JUL-2015 10:07:42", 300)))
        ' 00:00:40 floored to 60 s is 00:00:00. The returned string must still carry that time
        ' rather than the bare date.
        Assert.Contains("00:00:00", roundTimeDown("19-JUL-2015 00:00:40", 60))
        smoothSampleTimes = False
        ' With smoothing off, the time string comes back unchanged.
        Assert.Equal("19-JUL-2015 10:07:42", roundTimeDown("19-JUL-2015 10:07:42", 300))
        smoothSampleTimes = True
    End Sub

    <Fact>
    Public Sub ShadowSetNamesWithDigitRunsBeyondIntegerSortNaturally()
        ' The digit run 3000000000 is larger than Integer.MaxValue (2147483647), yet the comparer
        ' must still order 3 < 20 < 3000000000.
        Dim names As New List(Of String) From {"DSA3000000000", "DSA20", "DSA3"}
        names.Sort(New shadowSetNameComparer)
        Assert.Equal({"DSA3", "DSA20", "DSA3000000000"}, names)
    End Sub

    <Fact>
    Public Sub ChartTimesUnderAYearFirstDateFormatSortByDate()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' setDateFormats changes these shared globals, so they are saved here and restored in
        ' Finally with the thread culture.
        Dim dateFormat = systemDateFormat, dateSeparator = systemDateSeparator, decimalFormat = systemDecimalFormat
        Try
            ' Under sv-SE, timeAsString gives year-first text such as "2015-07-31 23:00:00".
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("sv-SE")
            setDateFormats()
            Dim times = {timeAsString(#8/1/2015 1:00:00 AM#), timeAsString(#7/31/2015 11:00:00 PM#)}
            Dim values = {2.0, 1.0}
            ' Array.Sort with a keys and an items array moves each value along with its time, so
            ' 1.0 follows 31 July to the front.
            Array.Sort(times, values, New timeListComparer)
            Assert.Equal({"2015-07-31 23:00:00", "2015-08-01 01:00:00"}, times)
            Assert.Equal({1.0, 2.0}, values)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            systemDateFormat = dateFormat : systemDateSeparator = dateSeparator : systemDecimalFormat = decimalFormat
        End Try
    End Sub

    <Fact>
    Public Sub SampleTimesFromNoonUnderATwelveHourClockCountFromMidnight()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            smoothSampleTimes = True
            ' 12:30:40 floored to 60 s is 12:30:00 = 45000 s. 13:30 gives 48600 s and 00:30 gives
            ' 1800 s, all counted from midnight.
            Assert.Equal(45000, timeOfDayInSec(roundTimeDown("19-JUL-2015 12:30:40", 60)))
            Assert.Equal(48600, timeOfDayInSec(roundTimeDown("19-JUL-2015 13:30:00", 60)))
            Assert.Equal(1800, timeOfDayInSec(roundTimeDown("19-JUL-2015 00:30:00", 60)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub OrderedDayKeepsTheTimeApartFromTheDate()
        ' orderedDay turns the time string into "yyyy/MM/dd HH:mm:ss", which CDate reads back to
        ' the same moment.
        setDateFormats()
        Dim ordered = orderedDay(timeAsString(#7/19/2015 10:05:00 AM#))
        Assert.Equal("2015/07/19 10:05:00", ordered)
        Assert.Equal(#7/19/2015 10:05:00 AM#, CDate(ordered))
    End Sub
End Class
