Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO.Compression
Imports System.Math

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

#Region "Data Members And Properties"

#Region "From DV Form"


#End Region

#Region "Main form/window FORM Elements"

#End Region

#End Region

    ''' <summary>
    ''' Returns True when the given item, or with the default "ALL" any selected class, is a key in
    ''' newAvailItemPointerHash. An empty selection gives False.
    ''' </summary>
    Public Function isDataWithSubFields(Optional ByVal checkIItem As String = "ALL") As Boolean
        Dim result As Boolean = False
        ' "ALL" is matched case-insensitively, so "all" also checks every selected class rather
        ' than looking up a key named "all".
        If checkIItem.ToUpper() <> "ALL" Then
            If common_data.newAvailItemPointerHash.ContainsKey(checkIItem) Then
                result = True
            End If
        Else
            ' The loop keeps going after a match. Any single hit makes the result True.
            For Each s As String In classesListBox.SelectedItems
                If common_data.newAvailItemPointerHash.ContainsKey(s) Then
                    result = True
                End If
            Next
        End If
        Return result
    End Function

    Private Function doweIgnoreDate() As Boolean
        ' And binds tighter than OrElse, so the date is ignored when multiTimesMode and ignoreDateChkB
        ' are both set. OrElse short-circuits, so plottedTimeList(1) is read only when no earlier
        ' test is True; plottedTimeList must then hold at least two entries, or this throws.
        ' Any of the listed conditions alone is enough to return
        ' True.
        Return separateDaysToolStripMenuItem.Checked OrElse singleDayRB.Checked OrElse overlayDaysRB.Checked OrElse common_data.listOfDays.Count = 0 OrElse multiTimesMode And ignoreDateChkB.Checked OrElse Not plottedTimeList(1).ToString().Contains(" ")
    End Function

    Private Function resetTimesIfNeeded(ByVal newDayView As String) As Boolean
        Dim result As Boolean
        ' In multi-times mode with the date ignored, a day view change never resets the times, and
        ' False is returned.
        If multiTimesMode And ignoreDateChkB.Checked Then
            result = False
        ElseIf oldDayView <> newDayView Then
            multiTimesPanel.Visible = False
            resetZoomInfo()
            resetTimes(False)
            result = True
        Else
            result = False
        End If
        Return result
    End Function

End Class
