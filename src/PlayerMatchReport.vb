' Builds a read-only report row for one player in one match. It holds the name as "Last, First",
' the match's text form, and one string for each quarter and for the whole match. Each of those
' strings pairs the player's time with a bracketed percentage of the match's time for the same
' period. All values are computed once in the constructor.
Imports FTLibrary

Public Class PlayerMatchReport
    Private ReadOnly _name As String
    Private ReadOnly _matchTitle As String

    ''' <summary>
    ''' The bound 3 gives four slots. Slot i - 1 holds quarter i, so Q1Time to Q4Time read slots 0
    ''' to 3.
    ''' </summary>
    Private _quarterTime(3) As String
    Private ReadOnly _matchTime As String

    Public Sub New(ByVal player As MatchPlayer, ByVal match As Match)

        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        _matchTitle = match.ToString
        ' Both Quarter collections are read with indices 1 to 4 while the array is zero-based,
        ' hence the i - 1 shift. For example, i = 3 fills _quarterTime(2), which Q3Time returns.
        For i = 1 To 4
            _quarterTime(i - 1) = String.Format( _
                "{0} [{1}]", CalcMinutes(player.Quarter(i).Time, False), CalcPercent( _
                player.Quarter(i).Time, match.Quarter(i).Time, True))
        Next
        ' The match total uses the same "{0} [{1}]" layout, with the player's total match time
        ' taken as a percentage of the match's total.
        _matchTime = String.Format( _
            "{0} [{1}]", CalcMinutes(player.MatchTime, False), CalcPercent( _
            player.MatchTime, match.MatchTime, True))
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property MatchTitle() As String
        Get
            Return _matchTitle
        End Get
    End Property

    Public ReadOnly Property Q1Time() As String
        Get
            Return _quarterTime(0)
        End Get
    End Property

    Public ReadOnly Property Q2Time() As String
        Get
            Return _quarterTime(1)
        End Get
    End Property

    Public ReadOnly Property Q3Time() As String
        Get
            Return _quarterTime(2)
        End Get
    End Property

    Public ReadOnly Property Q4Time() As String
        Get
            Return _quarterTime(3)
        End Get
    End Property

    Public ReadOnly Property MatchTime() As String
        Get
            Return _matchTime
        End Get
    End Property
End Class
