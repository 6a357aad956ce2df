''' <summary>
''' Lets the user pick a debug level from debugHash and, on OK, stores it in debugLevel, asking for
''' confirmation first when info or expandedInfo is chosen. Load fills the combo box and two index
''' maps, and the click handler reads the choice back through them.
''' </summary>
Public Class debugLevelForm
    ''' <summary>
    ''' Maps each combo box position to its debugHash key.
    ''' </summary>
    Dim debugCrossRef As New Hashtable
    ''' <summary>
    ''' Maps each key, as an Integer, back to its combo box position.
    ''' </summary>
    Dim debugLookUp As New Hashtable

    Private Sub debugLevelForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        debugLevelComboBox.Items.Clear()
        debugCrossRef.Clear()
        debugLookUp.Clear()
        Dim index = 0
        For Each debugVal In debugHash.Keys
            debugLevelComboBox.Items.Add(debugHash(debugVal).ToString)
            debugCrossRef.Add(index, debugVal)
            debugLookUp.Add(CInt(debugVal), index)
            index += 1
        Next
        ' Preselects the entry whose key matches the current debugLevel.
        debugLevelComboBox.SelectedIndex() = debugLookUp.Item(debugLevel)
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Any level other than info and expandedInfo is accepted without a prompt.
        If debugCrossRef.Item(debugLevelComboBox.SelectedIndex) <> debugLevels.info And debugCrossRef.Item(debugLevelComboBox.SelectedIndex) <> debugLevels.expandedInfo Then
            debugLevel = debugCrossRef.Item(debugLevelComboBox.SelectedIndex)
            Me.DialogResult = DialogResult.OK
        Else
            If MsgBox("Info selections may generate large log files - are you sure you want this level of detail?", MsgBoxStyle.YesNo, "Warning: large files possible") = MsgBoxResult.Yes Then
                debugLevel = debugCrossRef.Item(debugLevelComboBox.SelectedIndex)
                Me.DialogResult = DialogResult.OK
            Else
                ' Declining the warning closes the form with Cancel and leaves debugLevel
                ' unchanged.
                Me.DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub
End Class
