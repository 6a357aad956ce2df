' Debugging menu: the debug level and the log-file manager.
Public Class DebuggingTests
    ' Runs act once the dialog is up, from a timer (Shown is raised on the first showing only).
    Private Shared Function ShowWith(form As Form, act As Action) As DialogResult
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If form.Visible Then t.Stop() : act()
                           End Sub
        t.Start()
        Return form.ShowDialog()
    End Function

    <Fact>
    Public Sub DebugLevelFormSetsTheChosenLevel()
        ' The level starts at basic, so finding full afterwards can only come from choosing Full
        ' and pressing OK.
        debugLevel = debugLevels.basic
        Dim dlg = T4_Viewer.My.MyProject.Forms.debugLevelForm
        Dim result = ShowWith(dlg, Sub()
                                       dlg.debugLevelComboBox.SelectedItem = "Full"
                                       dlg.okButton.PerformClick()
                                   End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal(CInt(debugLevels.full), debugLevel)
        ' The level is shared, so it is put back to 0 for the tests that run after this one.
        debugLevel = 0
    End Sub

    <Fact>
    Public Sub LogManagerListsANewLogOnReopeningAndDeletesIt()
        rootFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(rootFolder & "\Logs")
        Dim mgr = T4_Viewer.My.MyProject.Forms.manageLogFiles
        ' The first showing happens while Logs is still empty, so the entry written next can only
        ' be listed if reopening reads the folder again.
        ShowWith(mgr, Sub() mgr.Close())
        errorReporter("test entry")
        ' Single fails unless errorReporter left exactly one file in Logs.
        Dim logFile = Directory.GetFiles(rootFolder & "/Logs").Single()
        Dim rows = 0, preview = ""
        ShowWith(mgr, Sub()
                          rows = mgr.logFilesDGV.Rows.Count
                          mgr.logFilesDGV.Rows(0).Selected = True
                          preview = mgr.logFileContentRTB.Text
                          ' Deleting asks for confirmation, and Yes is the answer given.
                          Answering(Sub() mgr.deleteButton.PerformClick(), DialogResult.Yes)
                          mgr.Close()
                      End Sub)
        Assert.Equal(1, rows)
        Assert.Contains("test entry", preview)
        Assert.False(File.Exists(logFile))
        ' The grid is read after the dialog closes and must still show the deletion.
        Assert.Equal(0, mgr.logFilesDGV.Rows.Count)
    End Sub
End Class
