''' <summary>
''' Natural order: digit runs compare numerically and other runs as text, so "set2" sorts before
''' "set10".
''' </summary>
Public Class shadowSetNameComparer
    Implements IComparer(Of String)
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        Dim X1 As String = x
        Dim Y1 As String = y

        ' In VB this comparison also matches "", so a null or empty name sorts before any
        ' other name.
        If X1 = Nothing Then
            Return If(Y1 = Nothing, 0, -1)
        End If
        If Y1 = Nothing Then
            Return 1
        End If
        'String.Compare(s1,s2) 
        '   s1 < s2 Returns < 0 
        '   s1 = s2 Returns 0 
        '   s1 > s2 Returns > 0 
        Dim len1 As Integer = X1.Length
        Dim len2 As Integer = Y1.Length
        Dim marker1 As Integer = 0
        Dim marker2 As Integer = 0

        ' Walk through two the strings with two markers.  
        While marker1 < len1 And marker2 < len2
            Dim ch1 As Char = X1(marker1)
            Dim ch2 As Char = Y1(marker2)

            ' Some buffers we can build up characters in for each chunk. 
            Dim space1(0 To len1) As Char
            Dim loc1 As Integer = 0
            Dim space2(0 To len2) As Char
            Dim loc2 As Integer = 0

            ' Walk through all following characters that are digits or 
            ' characters in BOTH strings starting at the appropriate marker. 
            ' Collect char arrays. 
            Do
                space1(loc1) = ch1
                loc1 += 1
                marker1 += 1

                If marker1 < len1 Then
                    ch1 = X1(marker1)
                Else
                    Exit Do
                End If
            Loop While Char.IsDigit(ch1) = Char.IsDigit(space1(0))

            Do
                space2(loc2) = ch2
                loc2 += 1
                marker2 += 1

                If marker2 < len2 Then
                    ch2 = Y1(marker2)
                Else
                    Exit Do
                End If
            Loop While Char.IsDigit(ch2) = Char.IsDigit(space2(0))

            ' If we have collected numbers, compare them numerically. 
            ' Otherwise, if we have strings, compare them alphabetically. 
            Dim str1 As New String(space1)
            Dim str2 As New String(space2)

            Dim result As Integer

            If Char.IsDigit(space1(0)) And Char.IsDigit(space2(0)) Then
                ' Compare digit runs without leading zeros by length, then digit by digit.
                Dim thisNumericChunk As String = New String(space1, 0, loc1).TrimStart("0"c)
                Dim thatNumericChunk As String = New String(space2, 0, loc2).TrimStart("0"c)
                result = thisNumericChunk.Length.CompareTo(thatNumericChunk.Length)
                If result = 0 Then result = String.CompareOrdinal(thisNumericChunk, thatNumericChunk)
            Else
                result = str1.CompareTo(str2)
            End If

            If result <> 0 Then
                Return result
            End If
        End While

        ' This block is reached when the beginning letters are the same. 
        ' Then, compare the length of the strings.  The shorter is 'less'.
        Return len1 - len2

    End Function

End Class
