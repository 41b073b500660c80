''' <summary>
''' Holds one match's figures for a player's season report: round, league and opposition text, plus
''' per-quarter playing time and each quarter's full length. Callers write the times through the
''' 1-based indexers and then read formatted minutes and percentages, which CalculationsModule
''' derives from the stored pairs. Quarters that are never set count as 0.
''' </summary>
Public Class PlayerSeasonMatchReport
    Dim _round As String
    Dim _league As String
    Dim _opposition As String
    ''' <summary>
    ''' Player's time per quarter, with index 0 for quarter 1. Filled through the default indexer.
    ''' </summary>
    Dim _quarterTime(3) As Integer
    ''' <summary>
    ''' Percentage denominators, one per quarter, set through MatchQuarterTime.
    ''' </summary>
    Dim _matchQuarterTime(3) As Integer

    ''' <summary>
    ''' Starts the text fields as empty strings rather than Nothing.
    ''' </summary>
    Public Sub New()
        _round = ""
        _league = ""
        _opposition = ""
    End Sub

#Region "Properties"
    Public Property Round() As String
        Get
            Return _round
        End Get
        Set(ByVal value As String)
            _round = value
        End Set
    End Property

    Public Property League() As String
        Get
            Return _league
        End Get
        Set(ByVal value As String)
            _league = value
        End Set
    End Property

    Public Property Opposition() As String
        Get
            Return _opposition
        End Get
        Set(ByVal value As String)
            _opposition = value
        End Set
    End Property

    ''' <summary>
    ''' Default and 1-based: report(2) = 540 stores 540 into _quarterTime(1). A quarter outside 1 to
    ''' 4 throws IndexOutOfRangeException.
    ''' </summary>
    Default Public WriteOnly Property QuarterTime(ByVal quarter As Integer) As Integer
        Set(ByVal value As Integer)
            _quarterTime(quarter - 1) = value
        End Set
    End Property

    Public WriteOnly Property MatchQuarterTime(ByVal quarter As Integer) As Integer
        Set(ByVal value As Integer)
            ' Same 1-based mapping as QuarterTime, but it is not the default, so it must be called
            ' by name.
            _matchQuarterTime(quarter - 1) = value
        End Set
    End Property

    Public ReadOnly Property Q1Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_quarterTime(0), False)
        End Get
    End Property

    Public ReadOnly Property Q1Percent() As String
        Get
            ' Each QnPercent pairs the player's time with that same quarter's full length from
            ' _matchQuarterTime.
            Return CalculationsModule.CalcPercent(_quarterTime(0), _matchQuarterTime(0), True)
        End Get
    End Property

    Public ReadOnly Property Q2Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_quarterTime(1), False)
        End Get
    End Property

    Public ReadOnly Property Q2Percent() As String
        Get
            Return CalculationsModule.CalcPercent(_quarterTime(1), _matchQuarterTime(1), True)
        End Get
    End Property

    Public ReadOnly Property Q3Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_quarterTime(2), False)
        End Get
    End Property

    Public ReadOnly Property Q3Percent() As String
        Get
            Return CalculationsModule.CalcPercent(_quarterTime(2), _matchQuarterTime(2), True)
        End Get
    End Property

    Public ReadOnly Property Q4Time() As String
        Get
            Return CalculationsModule.CalcMinutes(_quarterTime(3), False)
        End Get
    End Property

    Public ReadOnly Property Q4Percent() As String
        Get
            Return CalculationsModule.CalcPercent(_quarterTime(3), _matchQuarterTime(3), True)
        End Get
    End Property

    Public ReadOnly Property MatchTime() As String
        Get
            ' Sums all four quarters before conversion, for example 600 + 540 + 0 + 720 = 1860.
            Return CalculationsModule.CalcMinutes(_quarterTime(0) + _quarterTime(1) + _quarterTime(2) + _quarterTime(3), False)
        End Get
    End Property

    Public ReadOnly Property MatchTimeInteger() As Integer
        Get
            ' Uses the same sums as MatchPercent, but passes False as the last flag and returns
            ' the result as an Integer.
            Return CalculationsModule.CalcPercent(_quarterTime(0) + _quarterTime(1) + _quarterTime(2) + _quarterTime(3), _matchQuarterTime(0) + _matchQuarterTime(1) + _matchQuarterTime(2) + _matchQuarterTime(3), False)
        End Get
    End Property


    Public ReadOnly Property MatchPercent() As String
        Get
            Return CalculationsModule.CalcPercent(_quarterTime(0) + _quarterTime(1) + _quarterTime(2) + _quarterTime(3), _matchQuarterTime(0) + _matchQuarterTime(1) + _matchQuarterTime(2) + _matchQuarterTime(3), True)
        End Get
    End Property
#End Region
End Class
