''' <summary>
''' Accumulates a player's season totals: games played, rotation and highest/lowest text set by the
''' caller, and per-quarter sums of both the player's time and the full quarter lengths. The caller
''' writes the totals through the 1-based indexers. Each derived property then builds a "minutes
''' [percent]" string from those sums through CalculationsModule, either over the whole season or
''' divided by TotalGames to give averages.
''' </summary>
Public Class PlayerSeasonReport
    Dim _totalGames As Integer
    Dim _totalRotations As String
    ''' <summary>
    ''' Player-time sums per quarter, written by the default indexer and 0 until set.
    ''' </summary>
    Dim _totalQ1Time As Integer
    Dim _totalQ2Time As Integer
    Dim _totalQ3Time As Integer
    Dim _totalQ4Time As Integer
    ''' <summary>
    ''' Sums of full quarter lengths, used as the percentage denominators and written through
    ''' TotalMatchQuarterTime.
    ''' </summary>
    Dim _totalMatchQ1Time As Integer
    Dim _totalMatchQ2Time As Integer
    Dim _totalMatchQ3Time As Integer
    Dim _totalMatchQ4Time As Integer
    ''' <summary>
    ''' Free text supplied by the caller, Nothing until assigned.
    ''' </summary>
    Dim _highestMatchTime As String
    Dim _lowestMatchTime As String

#Region "Properties"
    Public Property TotalGames() As Integer
        Get
            Return _totalGames
        End Get
        Set(ByVal value As Integer)
            _totalGames = value
        End Set
    End Property

    Public Property TotalRotations() As String
        Get
            Return _totalRotations
        End Get
        Set(ByVal value As String)
            _totalRotations = value
        End Set
    End Property

    Public ReadOnly Property TotalMatchTime() As String
        Get
            ' The output is the minutes text, a space, then the percent in brackets. All four
            ' quarters are summed on both sides before either call.
            Return CalculationsModule.CalcMinutes(_totalQ1Time + _totalQ2Time + _totalQ3Time + _totalQ4Time, False) + " [" + CalculationsModule.CalcPercent(_totalQ1Time + _totalQ2Time + _totalQ3Time + _totalQ4Time, _totalMatchQ1Time + _totalMatchQ2Time + _totalMatchQ3Time + _totalMatchQ4Time, True) + "]"
        End Get
    End Property

    Public ReadOnly Property Total1stHalfTime() As String
        Get
            ' The first half is Q1 plus Q2; the second-half property below uses Q3 plus Q4.
            Return CalculationsModule.CalcMinutes(_totalQ1Time + _totalQ2Time, False) + " [" + CalculationsModule.CalcPercent(_totalQ1Time + _totalQ2Time, _totalMatchQ1Time + _totalMatchQ2Time, True) + "]"
        End Get
    End Property

    Public ReadOnly Property Total2ndHalfTime() As String
        Get
            Return CalculationsModule.CalcMinutes(_totalQ3Time + _totalQ4Time, False) + " [" + CalculationsModule.CalcPercent(_totalQ3Time + _totalQ4Time, _totalMatchQ3Time + _totalMatchQ4Time, True) + "]"
        End Get
    End Property

    Public ReadOnly Property AverageMatchTime() As String
        Get
            ' The / operator gives a Double here even with Integer operands, so fractional
            ' averages pass through. With TotalGames at 0 the quotients become Infinity or NaN
            ' rather than raising an exception. Both arguments to CalcPercent are divided by the
            ' same game count, so their ratio equals that of the raw totals.
            Return CalculationsModule.CalcMinutes((_totalQ1Time + _totalQ2Time + _totalQ3Time + _totalQ4Time) / _totalGames, False) + " [" + CalculationsModule.CalcPercent((_totalQ1Time + _totalQ2Time + _totalQ3Time + _totalQ4Time) / _totalGames, (_totalMatchQ1Time + _totalMatchQ2Time + _totalMatchQ3Time + _totalMatchQ4Time) / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property AverageQ1Time() As String
        Get
            ' Example: a Q1 total of 1800 over 3 games passes 600 to CalcMinutes, and 600 against
            ' 2400 / 3 = 800 to CalcPercent.
            Return CalculationsModule.CalcMinutes(_totalQ1Time / _totalGames, False) + " [" + CalculationsModule.CalcPercent(_totalQ1Time / _totalGames, _totalMatchQ1Time / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property AverageQ2Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_totalQ2Time / _totalGames, False) + " [" + CalculationsModule.CalcPercent(_totalQ2Time / _totalGames, _totalMatchQ2Time / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property AverageQ3Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_totalQ3Time / _totalGames, False) + " [" + CalculationsModule.CalcPercent(_totalQ3Time / _totalGames, _totalMatchQ3Time / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property AverageQ4Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_totalQ4Time / _totalGames, False) + " [" + CalculationsModule.CalcPercent(_totalQ4Time / _totalGames, _totalMatchQ4Time / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property Average1stHalfTime() As String
        Get
            Return CalculationsModule.CalcMinutes((_totalQ1Time + _totalQ2Time) / _totalGames, False) + " [" + CalculationsModule.CalcPercent((_totalQ1Time + _totalQ2Time) / _totalGames, (_totalMatchQ1Time + _totalMatchQ2Time) / _totalGames, True) + "]"
        End Get
    End Property

    Public ReadOnly Property Average2ndHalfTime() As String
        Get
            Return CalculationsModule.CalcMinutes((_totalQ3Time + _totalQ4Time) / _totalGames, False) + " [" + CalculationsModule.CalcPercent((_totalQ3Time + _totalQ4Time) / _totalGames, (_totalMatchQ3Time + _totalMatchQ4Time) / _totalGames, True) + "]"
        End Get
    End Property

    Public Property HighestMatchTime() As String
        Get
            Return _highestMatchTime
        End Get
        Set(ByVal value As String)
            _highestMatchTime = value
        End Set
    End Property

    Public Property LowestMatchTime() As String
        Get
            Return _lowestMatchTime
        End Get
        Set(ByVal value As String)
            _lowestMatchTime = value
        End Set
    End Property

    ''' <summary>
    ''' Default and 1-based: report(3) = 1500 sets the Q3 total. A quarter outside 1 to 4 matches no
    ''' case, and the value is dropped without error.
    ''' </summary>
    Default Public WriteOnly Property TotalQuarterTime(ByVal quarter As Integer) As Integer
        Set(ByVal value As Integer)
            Select Case quarter
                Case 1
                    _totalQ1Time = value
                Case 2
                    _totalQ2Time = value
                Case 3
                    _totalQ3Time = value
                Case 4
                    _totalQ4Time = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Uses the same quarter mapping as TotalQuarterTime, but for the denominators. Out-of-range
    ''' quarters are ignored here too.
    ''' </summary>
    Public WriteOnly Property TotalMatchQuarterTime(ByVal quarter As Integer) As Integer
        Set(ByVal value As Integer)
            Select Case quarter
                Case 1
                    _totalMatchQ1Time = value
                Case 2
                    _totalMatchQ2Time = value
                Case 3
                    _totalMatchQ3Time = value
                Case 4
                    _totalMatchQ4Time = value
            End Select
        End Set
    End Property


#End Region

End Class
