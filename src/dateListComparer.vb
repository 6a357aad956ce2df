''' <summary>
''' Orders date or date-time strings by date by turning each into a year/month/day key and comparing
''' those keys as text. A null or empty string sorts before everything else. Fields are split on
''' common_data.systemDateSeparator, or on "/" when both strings contain it. Field order comes from
''' common_data.systemDateFormat.
''' </summary>
Public Class dateListComparer
    Implements IComparer(Of String)

    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        If x = Nothing Then
            If y = Nothing Then Return 0
            Return -1
        End If
        If y = Nothing Then
            Return 1
        End If

        Dim fin_Date_Sep_X As String()
        Dim fin_Date_Sep_Y As String()
        Dim XTime As String
        Dim YTime As String

        Dim DateSep As Char = common_data.systemDateSeparator 'if both are with "/" use /
        ' If only one of the two strings contains "/", both are still split on the system
        ' separator.
        If x.Contains("/") And y.Contains("/") Then DateSep = "/"

        If x.Contains(" ") Then

            fin_Date_Sep_X = x.Split(" ")(0).Split(DateSep)
            XTime = normalizeTime(x.Substring(x.IndexOf(" ") + 1))
        Else

            fin_Date_Sep_X = x.Split(DateSep)
            XTime = "00:00:00"
        End If

        ' A one-digit first or second field gets a leading zero so that the text comparison
        ' follows the calendar; the year is left as it is, and a date with fewer than three fields
        ' throws when it is indexed.
        If fin_Date_Sep_X(0).Length = 1 Then
            fin_Date_Sep_X(0) = "0" + fin_Date_Sep_X(0)
        End If
        If fin_Date_Sep_X(1).Length = 1 Then
            fin_Date_Sep_X(1) = "0" + fin_Date_Sep_X(1)
        End If

        If y.Contains(" ") Then
            fin_Date_Sep_Y = y.Split(" ")(0).Split(DateSep)
            YTime = normalizeTime(y.Substring(y.IndexOf(" ") + 1))
        Else
            fin_Date_Sep_Y = y.Split(DateSep)
            YTime = "00:00:00"
        End If
        If fin_Date_Sep_Y(0).Length = 1 Then
            fin_Date_Sep_Y(0) = "0" + fin_Date_Sep_Y(0)
        End If
        If fin_Date_Sep_Y(1).Length = 1 Then
            fin_Date_Sep_Y(1) = "0" + fin_Date_Sep_Y(1)
        End If

        Dim X_formattedTime As String
        Dim Y_formattedTime As String

        ' With a day-first format, "3/7/2021 10:00" becomes "2021/07/03" with
        ' normalizeTime("10:00") added straight after it. Any other format reads the first field
        ' as the month.
        If common_data.systemDateFormat.StartsWith("d") Then
            X_formattedTime = fin_Date_Sep_X(2) + "/" + fin_Date_Sep_X(1) + "/" + fin_Date_Sep_X(0) + XTime
            Y_formattedTime = fin_Date_Sep_Y(2) + "/" + fin_Date_Sep_Y(1) + "/" + fin_Date_Sep_Y(0) + YTime

        Else
            X_formattedTime = fin_Date_Sep_X(2) + "/" + fin_Date_Sep_X(0) + "/" + fin_Date_Sep_X(1) + XTime
            Y_formattedTime = fin_Date_Sep_Y(2) + "/" + fin_Date_Sep_Y(0) + "/" + fin_Date_Sep_Y(1) + YTime

        End If
        Return String.Compare(X_formattedTime, Y_formattedTime)

    End Function
End Class
