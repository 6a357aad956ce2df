''' <summary>
''' Orders strings of the form "name|DDmonYYYY_suffix". It compares first by the name before "|",
''' then by the date, then by the suffix. The date is changed into a year-month-day key so that the
''' text comparison follows the calendar.
''' </summary>
Public Class tableNameComparer
    Implements IComparer(Of String)
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        Dim currentDBNAme As String
        Dim currentDBNAMEX As String

        If x = Nothing Then
            Return If(y = Nothing, 0, -1)
        End If
        If y = Nothing Then
            Return 1
        End If

        currentDBNAme = x.Split("|")(0)
        currentDBNAMEX = y.Split("|")(0)

        Dim monthStr As New List(Of String) From {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}

        ' Both date parts are read before the names are compared, so a value without "|" throws
        ' even when the names already differ.
        Dim dateStrX As String = x.Split("|")(1).Split("_")(0) 'Date sorting -  inside the _ , before the _
        Dim dateStrY As String = y.Split("|")(1).Split("_")(0)
        If Not currentDBNAme = currentDBNAMEX Then       'If the contents before the | are different
            Return String.Compare(currentDBNAme, currentDBNAMEX)   'compare using dbname
        Else   'if db names before the | are the same

            Dim XYear As String
            Dim XMonth As String
            Dim XDate As String
            Dim YYear As String
            Dim YMonth As String
            Dim YDate As String

            ' The day is in characters 0-1, a lowercase month abbreviation in 2-4 and the year
            ' from 5 on. For example, "05mar2021" gives year "2021", month IndexOf("mar") = 2
            ' padded to "02", and day "05", which makes the key "20210205".
            XYear = dateStrX.Substring(5)
            XMonth = monthStr.IndexOf(dateStrX.Substring(2, 3))
            XDate = dateStrX.Substring(0, 2)
            YYear = dateStrY.Substring(5)
            YMonth = monthStr.IndexOf(dateStrY.Substring(2, 3))
            YDate = dateStrY.Substring(0, 2)

            If XMonth.Length = 1 Then
                XMonth = "0" + XMonth

            End If

            If YMonth.Length = 1 Then
                YMonth = "0" + YMonth

            End If

            Dim currentDateFormattedX As String = XYear + XMonth + XDate
            Dim currentDateFormattedY As String = YYear + YMonth + YDate

            If Not currentDateFormattedX = currentDateFormattedY Then
                Return String.Compare(currentDateFormattedX, currentDateFormattedY)

            Else
                ' Equal names and dates fall back to comparing the text after the first "_".
                Return String.Compare(x.Split("|")(1).Split("_")(1), y.Split("|")(1).Split("_")(1))


            End If

        End If

    End Function

End Class
