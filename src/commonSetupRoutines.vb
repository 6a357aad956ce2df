' Shared helper routines with no state of their own. They turn second counts into aligned text
' such as " 7m 05s" and parse typed times back into seconds, give a DataGridView one standard look
' and behaviour, and locate the smt.ini file under the user's profile. They also convert colours
' and screen points to and from text or arrays, and each setter's output is in the form its
' matching getter reads.
Option Explicit On
Imports System.Drawing
Module commonSetupRoutines

    Public Function displayTime(ByVal time_in_seconds As Integer) As String
        Dim result As String
        ' The sign is kept aside and the rest works on the absolute value, so -425 comes out as "+
        ' 7m 05s".
        Dim isNegative As Boolean = (time_in_seconds < 0)
        If time_in_seconds < 0 Then time_in_seconds = time_in_seconds * -1
        Dim time_in_minutes As Integer = time_in_seconds \ 60
        ' This is the remainder after whole minutes: for 425 seconds, 425 - 7*60 = 5.
        Dim seconds As Integer = time_in_seconds - (Math.Truncate(time_in_seconds / 60) * 60)
        Dim minutesString As String
        Dim secondsString As String

        ' Minutes below 10 get a leading space so short values line up with two-digit ones. Values
        ' of 100 or more are wider and are not trimmed.
        If time_in_minutes < 10 Then
            minutesString = " " + time_in_minutes.ToString
        Else
            minutesString = time_in_minutes.ToString
        End If
        If seconds < 10 Then
            secondsString = "0" + seconds.ToString
        Else
            secondsString = seconds.ToString
        End If
        'Take care of output when time is negative, by defining a positive string and padding with + sign if required
        If isNegative Then minutesString = "+" + minutesString
        result = minutesString + "m " + secondsString + "s"
        Return result
    End Function

    ''' <summary>
    ''' Returns the number of seconds, 0 for an empty string, and -1 when any colon-separated part
    ''' is not numeric.
    ''' </summary>
    Public Function parseInputTime(ByVal inputString As String) As Integer
        Dim result As Integer
        Dim totalInSeconds As Integer = 0
        Dim numSplit() As String
        Dim numCount As Integer = 0
        If inputString <> "" Then
            'take inputs of 5m to mean 5 minutes
            If inputString.Substring(inputString.Length - 1, 1).ToLower = "m" Then
                inputString += "00"
            End If
            ' Minute markers become colons and "s" and spaces are dropped, so "2m 30s" becomes
            ' "2:30".
            inputString = inputString.Trim.Replace("m", ":").Replace("M", ":")
            inputString = inputString.Replace("s", "")
            inputString = inputString.Replace(" ", "")
            numSplit = inputString.Split(":")
            For Each s In numSplit
                If IsNumeric(s) Then numCount += 1
            Next
            If numCount = numSplit.Count Then
                ' One part is plain seconds, two are m:s and three are h:m:s, so "1:02:03" gives
                ' 3723. Four or more numeric parts fall through and return 0.
                Select Case numSplit.Count
                    Case 1
                        totalInSeconds = inputString.Trim
                    Case 2
                        totalInSeconds = CInt(numSplit(0)) * 60 + CInt(numSplit(1))
                    Case 3
                        totalInSeconds = CInt(numSplit(0)) * 3600 + CInt(numSplit(1)) * 60 + CInt(numSplit(2))
                End Select
                result = totalInSeconds
            Else
                result = -1
            End If
        Else
            result = 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Applies fixed selection, editing and styling rules. The optional arguments control only
    ''' enabled state, header visibility, read-only mode and scroll bars.
    ''' </summary>
    Public Sub setStandardDataGridViewProperties(ByRef thisDGV As DataGridView, Optional ByVal gridenabled As Boolean = True,
                                                 Optional ByVal columnheadings As Boolean = True,
                                                 Optional ByVal writeProtected As Boolean = True,
                                                 Optional ByVal scroll As ScrollBars = ScrollBars.Both)
        Dim gridStyleAlternating = New DataGridViewCellStyle()
        Dim gridStyleNormal = New DataGridViewCellStyle()
        Dim gridStyleHeading = New DataGridViewCellStyle()
        Dim affectedColumn As System.Windows.Forms.DataGridViewColumn
        ' The heading font keeps the grid's current header font family but is forced to 8pt bold.
        Dim t4Font As FontFamily = thisDGV.ColumnHeadersDefaultCellStyle.Font.FontFamily
        gridStyleAlternating.BackColor = Color.AliceBlue
        gridStyleHeading.Font = New Font(t4Font, 8, FontStyle.Bold)

        With thisDGV
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AllowUserToOrderColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .Visible = True
            .ColumnHeadersVisible = columnheadings
            .ColumnHeadersDefaultCellStyle = gridStyleHeading
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .Enabled = gridenabled
            .ScrollBars = scroll
            .ReadOnly = writeProtected
            .AlternatingRowsDefaultCellStyle = gridStyleAlternating
            .RowsDefaultCellStyle = gridStyleNormal
            ' Only columns that exist at call time are made unsortable. Columns added later keep
            ' their own sort mode.
            For Each affectedColumn In thisDGV.Columns
                affectedColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Returns a FileInfo for smt.ini without checking that the file exists, so the caller must
    ''' test Exists. The folder tried first is Documents, then My Documents, then the profile root.
    ''' </summary>
    Public Function checkForIniFile() As System.IO.FileInfo
        Dim result As System.IO.FileInfo
        Dim documentDirectory As String

        documentDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.UserProfile).ToString + "\Documents"
        If Not System.IO.Directory.Exists(documentDirectory) Then
            documentDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.UserProfile).ToString + "\My Documents"
            If Not System.IO.Directory.Exists(documentDirectory) Then
                documentDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.UserProfile).ToString
            End If
        End If
        result = New System.IO.FileInfo(documentDirectory + "\smt.ini")
        Return result
    End Function

    Public Function setColourName(ByVal inputColour As System.Drawing.Color) As String
        Dim result As String

        ' For colours built from ARGB values, Name is the lowercase hex form such as "ff1a2b3c",
        ' which setColourFromString reads back.
        result = inputColour.Name

        Return result

    End Function

    ' takes  in #ABCDEF or ffabcdef format (or named colours)
    ' and returns the colour value
    Public Function setColourFromString(ByVal inputString As String) As System.Drawing.Color
        Dim result As Color
        Dim R As String
        Dim G As String
        Dim B As String
        ' Hex input is normalised to eight characters: "#1A2B3C" loses the "#" and gains "ff" to
        ' become "ff1A2B3C". Characters 2-7 are then taken as R, G and B.
        If inputString.StartsWith("ff") Or inputString.StartsWith("#") Then
            If inputString.StartsWith("#") Then inputString = inputString.Replace("#", "")
            If inputString.Length = 6 Then inputString = "ff" + inputString
            R = "&H" + inputString.Substring(2, 2)
            G = "&H" + inputString.Substring(4, 2)
            B = "&H" + inputString.Substring(6, 2)
            ' The "&H" strings convert implicitly to hex integers. Alpha is always 255, whatever
            ' the first two characters were.
            result = Color.FromArgb("&HFF", R, G, B)
        Else
            If Color.FromName(inputString).IsKnownColor Then
                result = Color.FromName(inputString)
            Else
                result = Color.FromName(inputString)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Index 0 is X and index 1 is Y, matching the array built by setLocation.
    ''' </summary>
    Public Function getLocation(xyArray As Integer()) As Point
        Dim xyPoint As New Point
        xyPoint.X = xyArray(0)
        xyPoint.Y = xyArray(1)
        Return xyPoint
    End Function

    Public Function setLocation(xyLocation As Point) As Integer()
        ' The upper bound of 1 gives a two-element array.
        Dim xy(1) As Integer
        xy(0) = xyLocation.X
        xy(1) = xyLocation.Y
        Return xy
    End Function

    Public Function getLocationFromString(ByVal xyLoc As String) As Point
        Dim result As New Point
        Dim xString As String
        Dim yString As String
        'convert to x,y point literal
        If xyLoc.Contains("(") And xyLoc.Contains(",") And xyLoc.Contains(")") Then
            xString = xyLoc.Split(",")(0).Replace("(", "")
            yString = xyLoc.Split(",")(1).Replace(")", "")
            result.X = CInt(xString)
            result.Y = CInt(yString)
        Else
            result.X = 0
            result.Y = 0
        End If
        Return result
    End Function

    Public Function setLocationString(ByVal xyLocation As Point) As String
        Dim result As String
        result = "(" + xyLocation.X.ToString + "," + xyLocation.Y.ToString + ")"
        Return result
    End Function
End Module
