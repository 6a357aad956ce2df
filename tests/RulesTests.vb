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
End Class
