' Rules that the jobs rest on and that need no window.
Public Class RulesTests
    <Fact>
    Public Sub RoundTimeDownFloorsToTheIntervalAndKeepsMidnightsTime()
        smoothSampleTimes = True
        Assert.Equal(CDate("2015-07-19 10:05:00"), CDate(roundTimeDown("19-JUL-2015 10:07:42", 300)))
        Assert.Contains("00:00:00", roundTimeDown("19-JUL-2015 00:00:40", 60))
        smoothSampleTimes = False
        Assert.Equal("19-JUL-2015 10:07:42", roundTimeDown("19-JUL-2015 10:07:42", 300))
        smoothSampleTimes = True
    End Sub

    <Fact>
    Public Sub ShadowSetNamesWithDigitRunsBeyondIntegerSortNaturally()
        Dim names As New List(Of String) From {"DSA3000000000", "DSA20", "DSA3"}
        names.Sort(New shadowSetNameComparer)
        Assert.Equal({"DSA3", "DSA20", "DSA3000000000"}, names)
    End Sub

End Class
