''' <summary>
''' Orders time or date-time strings by date and time. Each string becomes a year/month/day key
''' followed by a space and its normalizeTime result, and the keys are compared as text. A null or
''' empty string sorts first. A string that does not contain the date separator is taken as a time
''' only and given the date "00/00/00".
''' </summary>
Public Class timeListComparer
    Implements IComparer(Of String)
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        If x = Nothing Then
            Return If(y = Nothing, 0, -1)
        End If
        If y = Nothing Then
            Return 1
        End If

        Dim fin_Date_Sep_X As String() 'This is the array to handle the date at left
        Dim fin_Date_Sep_Y As String()
        Dim XTime As String
        Dim YTime As String

        Dim TARGETDB_DATE_SEP As Char = common_data.systemDateSeparator 'if both are with "/" use /
        If x.Contains("/") And y.Contains("/") Then TARGETDB_DATE_SEP = "/"

        ' The separator test decides whether a value is dated, so with "/" chosen, "10:30" takes
        ' the zero date.
        If Not x.Contains(TARGETDB_DATE_SEP) Then

            fin_Date_Sep_X = {"00", "00", "00"}
            XTime = normalizeTime(x.Trim)

        Else
            ' A dated value must hold a space before its time, because element (1) of the two-part
            ' split throws otherwise. Splitting into at most two parts keeps any later spaces in
            ' the time.
            fin_Date_Sep_X = x.ToString().Split(" ")(0).Split(TARGETDB_DATE_SEP)
            If fin_Date_Sep_X(0).Length = 1 Then
                fin_Date_Sep_X(0) = "0" + fin_Date_Sep_X(0)
            End If
            If fin_Date_Sep_X(1).Length = 1 Then
                fin_Date_Sep_X(1) = "0" + fin_Date_Sep_X(1)
            End If
            XTime = normalizeTime(x.ToString().Split(New Char() {" "c}, 2)(1))
        End If
        If Not y.Contains(TARGETDB_DATE_SEP) Then
            fin_Date_Sep_Y = {"00", "00", "00"}
            YTime = normalizeTime(y.Trim)
        Else
            fin_Date_Sep_Y = y.ToString().Split(" ")(0).Split(TARGETDB_DATE_SEP)
            If fin_Date_Sep_Y(0).Length = 1 Then
                fin_Date_Sep_Y(0) = "0" + fin_Date_Sep_Y(0)
            End If
            If fin_Date_Sep_Y(1).Length = 1 Then
                fin_Date_Sep_Y(1) = "0" + fin_Date_Sep_Y(1)
            End If
            YTime = normalizeTime(y.ToString().Split(New Char() {" "c}, 2)(1))
        End If

        Dim X_formattedTime As String
        Dim Y_formattedTime As String

        ' Day-first puts the parts in reverse order, year-first keeps them as given and pads the
        ' third part, and any other format reads month, day, year.
        If common_data.systemDateFormat.StartsWith("d") Then
            X_formattedTime = fin_Date_Sep_X(2) + "/" + fin_Date_Sep_X(1) + "/" + fin_Date_Sep_X(0) + " " + XTime
            Y_formattedTime = fin_Date_Sep_Y(2) + "/" + fin_Date_Sep_Y(1) + "/" + fin_Date_Sep_Y(0) + " " + YTime

        ElseIf common_data.systemDateFormat.StartsWith("y") Then
            X_formattedTime = fin_Date_Sep_X(0) + "/" + fin_Date_Sep_X(1) + "/" + fin_Date_Sep_X(2).PadLeft(2, "0"c) + " " + XTime
            Y_formattedTime = fin_Date_Sep_Y(0) + "/" + fin_Date_Sep_Y(1) + "/" + fin_Date_Sep_Y(2).PadLeft(2, "0"c) + " " + YTime

        Else
            X_formattedTime = fin_Date_Sep_X(2) + "/" + fin_Date_Sep_X(0) + "/" + fin_Date_Sep_X(1) + " " + XTime
            Y_formattedTime = fin_Date_Sep_Y(2) + "/" + fin_Date_Sep_Y(0) + "/" + fin_Date_Sep_Y(1) + " " + YTime

        End If
        Return String.Compare(X_formattedTime, Y_formattedTime)

    End Function
End Class
