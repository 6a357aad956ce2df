' Holds the state of a Windows Forms chart window: many fields, a constructor and a Dispose
' override. The constructor builds the form's controls, and Dispose releases the components
' container before the base form. The fields keep lookup tables, lock flags, zoom and selection
' annotations, and category selections, all starting at the values shown.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class T4_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first, so the form's controls exist once construction returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even when disposing the components throws.
        Try
            ' Components are disposed only on an explicit dispose (disposing True) and only if the
            ' container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private fieldHashList As New Hashtable
    Private seriesList As New Hashtable
    Private legendMaster As New Hashtable


    Private currentDayIndex As Integer = 0

    Public plottedTimeList As New List(Of String)
    ''' <summary>
    ''' selectorLock and resizeLock start True, while catChangeMasterLock starts False.
    ''' </summary>
    Private selectorLock As Boolean = True
    Private catChangeMasterLock As Boolean = False
    Private chartTypeHash As New Hashtable


    Private resizeLock As Boolean = True

    Private listOfSelectedNodes As New List(Of String)
    Private lastSeriesHighlighted As String = ""

    Private fullPeriodChart As Boolean = True

    Private initialTimeFrameListLocation As String = "BottomRight"

    Private spinnerCount As Integer = 0
    Private yAxisLockValue As Double = 0
    Private yAxisInMotion As Boolean = False
    Private timeZoomInProgress As Boolean = False

    Private listOfFieldsToGraph As New List(Of String)
    Private multiTimesMode As Boolean = False
    Private multiTimesIndex As Integer = 0

    ''' <summary>
    ''' Eight colours, indexed 0 to 7.
    ''' </summary>
    Private annotationsColours() As Color = {Color.Red, Color.Green, Color.Blue, Color.Orange, Color.Magenta, Color.DarkGreen, Color.SteelBlue, Color.OrangeRed}

    ''' <summary>
    ''' The override and last tick counts both start at 30.
    ''' </summary>
    Private tickCountOverride As Integer = 30
    Private tickCountLast As Integer = 30

    Private listOfDaysShown As New List(Of String)


    Private listOfCurrentHighlightedSeries As New List(Of Integer)

    Private oldDayView As String = ""
    Private lastAnnotationMove As String = ""

    Private chartZoomBoxVisible As Boolean = False
    Private chartZoomRectangles As New List(Of RectangleAnnotation)
    Private zoomTimesAtPress() As Object     ' zoom labels and row 0 times at the press, put back when the drag is discarded

    Private selectionBlockRectangles As New List(Of RectangleAnnotation)

    ''' <summary>
    ''' A VB array declared with bound 2 has three slots, indexes 0 through 2, for both category
    ''' arrays.
    ''' </summary>
    Private lastSelectedCategoryItems(2) As Integer
    Public lastSelectedCategoryNames(2) As String
    Private selectedCategoryItemsHash As New Hashtable
    Private selectedItemsAvailableItemsHash As New Hashtable

    Private selectedShadowMemory As String = ""
    Private selectedShadowItemMemory As String = ""
    Private selectedShadowMembersHash As New Hashtable

    'new protocol for assiging name/wasName
    Private classNameHash As New Hashtable
    Private classNameReverseHash As New Hashtable

End Class
