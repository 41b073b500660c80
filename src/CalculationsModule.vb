''' <summary>
''' Shared helpers that turn second counts and tallies into display strings for the header and
''' footer classes.
''' </summary>
Module CalculationsModule
    ''' <summary>
    ''' Whole hours fold into the minutes, so 3725 seconds gives "62:05"; zero gives an empty string
    ''' unless showBlank is False.
    ''' </summary>
    Public Function CalcMinutes(seconds As Integer, Optional showBlank As Boolean = True) As String
        If seconds = 0 And showBlank Then
            Return String.Empty
        End If

        Dim duration As TimeSpan = New TimeSpan(0, 0, seconds)

        Return String.Format("{0:00}:{1:00}", (duration.Hours * 60) + duration.Minutes, duration.Seconds)
    End Function

    Public Function CalcPercent(time As Integer, totalTime As Integer, Optional showSymbol As Boolean = True) As String
        Dim result As String = 0
        If time <> 0 And totalTime <> 0 Then result = (time / totalTime) * 100
        ' Rounds toward 50: 2 of 3 is 66.67 and floors to 66, while 1 of 3 is 33.33 and ceils to
        ' 34.
        If CType(result, Decimal) >= 50 Then
            result = Math.Floor(CType(result, Decimal))
        Else
            result = Math.Ceiling(CType(result, Decimal))
        End If
        If showSymbol Then result &= "%"
        Return result
    End Function

    Public Function CalcRotationsRate(time As Integer, rotations As Integer, Optional showString As Boolean = True) As String
        Dim result As String = "0.00"

        If time <> 0 And rotations <> 0 Then
            ' Per-minute rate rounded to two places, so 15 rotations in 600 seconds gives "1.5".
            result = Math.Round(rotations / (time / 60), 2).ToString
        End If
        If showString Then result &= " / Minute"
        Return result
    End Function
End Module
