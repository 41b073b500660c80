' Turns raw match numbers into display text: whole-number durations into m:ss or mm:ss, ratios
' into whole percents and averages into one decimal place, plus small alert, yes/no and
' page-footer strings. CalcMinutes pads its parts through WithLeadingZero, and the two-value
' CalcPercent joins two calls of the integer overload. Several functions return an empty string to
' mean there is nothing to show.
Namespace Global.FTLibrary
Public Module CalculationsModule

#Region "Public Functions"

    Public Function AlertFormat(ByVal value As String) As String
        Return String.Concat("{", value, "}")
    End Function

    Public Function AlertDoesNotExistErrorMessage(ByVal value As String) As String
        Return String.Concat(value, " - Alert does not exist.")
    End Function

    Public Function BoolToYesNo(ByVal value As Boolean) As String
        If value Then
            Return "Yes"
        End If
        Return "No"
    End Function

    Public Function PageFooterFormat(ByVal reportDate As String) As String
        Dim footerDate As String
        ' An 18-character value keeps its first 9 characters, the date of "1/08/2026 14:05:00",
        ' and any other value keeps its first 10. A value shorter than 10 characters makes
        ' Substring throw.
        If reportDate.Length = 18 Then
            footerDate = reportDate.Substring(0, 9)
        Else
            footerDate = reportDate.Substring(0, 10)
        End If
        Return String.Concat(footerDate, "     Page ")
    End Function

    ''' <summary>
    ''' Pads only one-character text: "7" gives "07", while "12" and "" come back unchanged.
    ''' </summary>
    Public Function WithLeadingZero(ByVal value As String) As String
        If value.Length = 1 Then
            Return String.Concat("0", value)
        End If
        Return value
    End Function

#Region "Calculations"

    ''' <summary>
    ''' Below 60 only the seconds part is built, so 45 gives "00:45" or "0:45". Otherwise 125 splits
    ''' into 2 and 5, giving "02:05" with leadingZero and "2:05" without, and 6000 gives "100:00".
    ''' </summary>
    Public Function CalcMinutes(ByVal totalTime As Integer, leadingZero As Boolean) As String
        If totalTime < 60 Then
            If leadingZero Then
                Return String.Concat("00:", WithLeadingZero(totalTime.ToString))
            Else
                Return String.Concat("0:", WithLeadingZero(totalTime.ToString))
            End If
        End If
        Dim minutes As Integer = totalTime \ 60
        Dim seconds As Integer = totalTime - (60 * minutes)
        If leadingZero Then
            Return String.Concat(WithLeadingZero(minutes.ToString), ":", WithLeadingZero(seconds.ToString))
        End If
        Return String.Concat(minutes.ToString, ":", WithLeadingZero(seconds.ToString))
    End Function

    ''' <summary>
    ''' Integer / Integer yields a Double that is narrowed to Single, and the "0%" format multiplies
    ''' by 100 and rounds, so 1 of 3 gives "33%". A zero outerValue gives "0%" instead of dividing.
    ''' </summary>
    Public Function CalcPercent(ByVal innerValue As Integer, ByVal outerValue As Integer, excludeZero As Boolean) As String
        If excludeZero AndAlso innerValue = 0 Then
            Return String.Empty
        End If
        Dim result As Single
        If outerValue = 0 Then
            result = 0
        Else
            result = innerValue / outerValue
        End If
        Return result.ToString("0%")
    End Function

    ''' <summary>
    ''' Only the bracketed value honours excludeZero: (3, 0, 10, True) gives "30% ()", while a zero
    ''' left value still prints "0%".
    ''' </summary>
    Public Function CalcPercent(ByVal leftInnerValue As Integer, ByVal rightInnerValue As Integer, ByVal outerValue As Integer, excludeZero As Boolean) As String
        Return String.Concat(CalcPercent(leftInnerValue, outerValue, False), " (", CalcPercent(rightInnerValue, outerValue, excludeZero), ")")
    End Function

    ''' <summary>
    ''' Follows the same rules as the integer overload, but the strings are converted to numbers at
    ''' run time for the comparisons and the division, so non-numeric text throws.
    ''' </summary>
    Public Function CalcPercent(ByVal innerValue As String, ByVal outerValue As String, excludeZero As Boolean) As String
        If excludeZero AndAlso innerValue = 0 Then
            Return String.Empty
        End If
        Dim result As Single
        If outerValue = 0 Then
            result = 0
        Else
            result = innerValue / outerValue
        End If
        Return result.ToString("0%")
    End Function

    ''' <summary>
    ''' Returns empty when either input is zero, which also keeps count out of the divisor when it
    ''' is zero; 7 over 2 gives "3.5".
    ''' </summary>
    Public Function CalcAverage(ByVal value As Integer, ByVal count As Integer) As String
        If value = 0 OrElse count = 0 Then
            Return String.Empty
        End If
        Dim average As Single = value / count
        Return average.ToString("0.0")
    End Function

#End Region

#End Region

End Module
End Namespace
