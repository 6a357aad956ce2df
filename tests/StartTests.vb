' Start: the main window opens with its menus and an empty chart.
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsMenusAndAnEmptyChart()
        OpenMainWindow()
        Using main As New T4_Viewer.T4_Chart
            main.Show()
            Application.DoEvents()
            Assert.True(main.Visible)
            Assert.True(main.t4ChartMenuStrip.Items.Count > 3)
            Assert.Equal("No Data", main.pChart.Titles(0).Text)
        End Using
    End Sub
End Class
