''' <summary>
''' Lists each node in common_data.nodeConfigurationData in a four-column grid, splitting its
''' comma-separated description into system, CPU and memory cells, then sizes the grid to its rows
''' and fits the form and Finished button around it; the Resize handler applies the same size
''' formulas again.
''' </summary>
Public Class showConfig
    Private initialWidth As Integer

    Private Sub showConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The heading keeps the label's font family but takes its size from
        ' common_data.infoBoxHeadingFontSize, converted to Single for Font.
        Dim newHeadingFont = New Font(showConfigHeadingLab.Font.FontFamily, CSng(common_data.infoBoxHeadingFontSize), FontStyle.Bold)
        showConfigHeadingLab.Font = newHeadingFont
    End Sub

    Private Sub showConfig_shown(sender As Object, e As EventArgs) Handles Me.Shown
        systemsListDGV.Rows.Clear()

        With systemsListDGV
            ' Set up rows for each nodes configuration data already obtained from hinv files.
            .ColumnCount = 4
            .Columns(0).Width = 100
            .Columns(0).HeaderText = "Nodename"
            .Columns(1).Width = 400
            .Columns(1).HeaderText = "System Details"
            .Columns(2).Width = 100
            .Columns(2).HeaderText = "CPUs"
            .Columns(3).Width = 100
            .Columns(3).HeaderText = "Mem"
            .Width = 700
        End With
        ' Form width is the grid width plus equal margins on both sides plus 16; with Left at 12,
        ' that is 700 + 24 + 16 = 740.
        Me.Width = systemsListDGV.Width + (2 * systemsListDGV.Left) + 16

        For Each node As String In common_data.nodeConfigurationData.Keys
            Dim nodeDetails() As String = common_data.nodeConfigurationData.Item(node).ToString.Split(","c)
            systemsListDGV.Rows.Add()
            With systemsListDGV.Rows(systemsListDGV.Rows.Count - 1)
                .Cells(0).Value = node
                ' These indexes throw unless the first comma field has at least two "(" and the
                ' second field has a ":"; the memory value is the text before the first space of
                ' the third "(" part.
                .Cells(1).Value = nodeDetails(0).Split("("c)(0) & " " & nodeDetails(0).Split("("c)(1)
                .Cells(2).Value = nodeDetails(1).Split(":"c)(1).Trim & " Cpus"
                .Cells(3).Value = nodeDetails(0).Split("("c)(2).Split(" "c)(0) & " Memory"

                ' Set "Selected" colours for non-selected columns
                .Cells(0).Style.SelectionForeColor = Color.Black
                .Cells(0).Style.SelectionBackColor = Color.White
                .Cells(1).Style.SelectionForeColor = Color.Black
                .Cells(1).Style.SelectionBackColor = Color.White
                ' Columns 2 and 3 reuse column 0's normal colours, while columns 0 and 1 show
                ' fixed black on white when selected.
                .Cells(2).Style.SelectionForeColor = .Cells(0).Style.ForeColor
                .Cells(2).Style.SelectionBackColor = .Cells(0).Style.BackColor
                .Cells(3).Style.SelectionForeColor = .Cells(0).Style.ForeColor
                .Cells(3).Style.SelectionBackColor = .Cells(0).Style.BackColor
            End With
        Next
        ' Height covers all visible rows and the header, plus 4 pixels.
        systemsListDGV.Height = systemsListDGV.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + systemsListDGV.ColumnHeadersHeight + 4
        Me.Height = systemsListDGV.Height + systemsListDGV.Top + Me.finishedButton.Height + 80

        ' The button is placed from the form height set just above, so this must follow it.
        Me.finishedButton.Top = Me.Height - Me.finishedButton.Height - 50
        Me.finishedButton.Left = Me.Width - Me.finishedButton.Width - 40
    End Sub

    Private Sub finishedButton_Click(sender As Object, e As EventArgs) Handles finishedButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any resize snaps the form back to the size that fits the grid.
    ''' </summary>
    Private Sub showConfig_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Height = systemsListDGV.Height + systemsListDGV.Top + Me.finishedButton.Height + 80
        Me.Width = systemsListDGV.Width + (2 * systemsListDGV.Left) + 16
    End Sub
End Class
