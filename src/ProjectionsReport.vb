' Builds one report row describing a player's playing time: number, "Last, First" name, time
' played so far with its share of elapsed match time, rotation count, and seven projected totals.
' The constructor computes every value once, and each property only returns its stored value. Each
' projection assumes the player sits out a further 0 to 30 minutes, in 5-minute steps, of the
' expected match length. Quarter length is given in minutes and multiplied by 60 so it matches the
' match and player times, which are in seconds.
Imports FTLibrary

Public Class ProjectionsReport

    'CONSTRUCTOR

    Public Sub New(ByVal player As MatchPlayer, ByVal match As Match, ByVal quarterLength As Integer)
        _number = player.Number
        _name = String.Format("{0}, {1}", player.LastName, player.FirstName)
        ' The percentage here is measured against match.MatchTime, the time elapsed so far,
        ' whereas each projection's percentage is measured against the expected full match length.
        _matchTime = String.Format("{0} [{1}]", CalcMinutes(player.MatchTime, False), CalcPercent(player.MatchTime, match.MatchTime, True))
        _rotations = player.MatchRotations
        ' With 0 extra minutes off, the player is assumed to play all of the remaining expected
        ' time.
        _0Minutes = CalculateProjection(0, player, match, quarterLength)
        _5Minutes = CalculateProjection(5, player, match, quarterLength)
        _10Minutes = CalculateProjection(10, player, match, quarterLength)
        _15Minutes = CalculateProjection(15, player, match, quarterLength)
        _20Minutes = CalculateProjection(20, player, match, quarterLength)
        _25Minutes = CalculateProjection(25, player, match, quarterLength)
        _30Minutes = CalculateProjection(30, player, match, quarterLength)
    End Sub

    'CLASS VARIABLES
    Private _number As String
    Private _name As String
    Private _matchTime As String
    Private _rotations As Integer
    Private _0Minutes As String
    Private _5Minutes As String
    Private _10Minutes As String
    Private _15Minutes As String
    Private _20Minutes As String
    Private _25Minutes As String
    Private _30Minutes As String

    'CLASS FUNCTIONS
    Private Function CalculateProjection(ByVal minutes As Integer, ByVal player As MatchPlayer, ByVal match As Match, ByVal quarterLength As Integer) As String
        'VARIABLES
        Dim projectedTime As Integer
        ' The result is formatted as "minutes [percent]", the same format as _matchTime, so all
        ' columns in the row read alike.
        Dim expectedMatchTime As Integer

        'DETERMINE EXPECTED MATCH TIME
        Select Case match.CurrentQuarter
            ' Quarters already finished count at their recorded Time, and the current and later
            ' quarters count at full length. Example: quarterLength 10, CurrentQuarter 3,
            ' Quarter(1).Time 590, Quarter(2).Time 610 gives 1200 + 590 + 610 = 2400 seconds.
            Case 1
                expectedMatchTime = quarterLength * 60 * 4
            Case 2
                expectedMatchTime = (quarterLength * 60 * 3) + match.Quarter(1).Time
            Case 3
                expectedMatchTime = (quarterLength * 60 * 2) + match.Quarter(1).Time + match.Quarter(2).Time
            ' A CurrentQuarter outside 1 to 4 leaves expectedMatchTime at 0.
            Case 4
                expectedMatchTime = (quarterLength * 60) + match.Quarter(1).Time + match.Quarter(2).Time + match.Quarter(3).Time
        End Select
        ' Subtracts the time the player has already missed and the extra minutes off. Example:
        ' 2400 - (1500 - 900) - 300 = 1500, which is 62.5%. Extra minutes beyond the time left
        ' leave the player with the time already played.
        projectedTime = Math.Max(expectedMatchTime - (match.MatchTime - player.MatchTime) - (minutes * 60), player.MatchTime)

        ' The projected time and the expected time are both in seconds, and the percentage uses
        ' expectedMatchTime as its whole.
        Return String.Format("{0} [{1}]", CalcMinutes(projectedTime, False), CalcPercent(projectedTime, expectedMatchTime, True))
    End Function

    'PROPERTIES
    Public ReadOnly Property Number() As String
        Get
            Return _number
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property MatchTime() As String
        Get
            Return _matchTime
        End Get
    End Property

    Public ReadOnly Property Rotations() As Integer
        Get
            Return _rotations
        End Get
    End Property

    ''' <summary>
    ''' ProjectedN returns the projection computed in the constructor with N further minutes off, so
    ''' changing the steps means changing the constructor and these properties together.
    ''' </summary>
    Public ReadOnly Property Projected0() As String
        Get
            Return _0Minutes
        End Get
    End Property

    Public ReadOnly Property Projected5() As String
        Get
            Return _5Minutes
        End Get
    End Property

    Public ReadOnly Property Projected10() As String
        Get
            Return _10Minutes
        End Get
    End Property

    Public ReadOnly Property Projected15() As String
        Get
            Return _15Minutes
        End Get
    End Property

    Public ReadOnly Property Projected20() As String
        Get
            Return _20Minutes
        End Get
    End Property

    Public ReadOnly Property Projected25() As String
        Get
            Return _25Minutes
        End Get
    End Property

    Public ReadOnly Property Projected30() As String
        Get
            Return _30Minutes
        End Get
    End Property

End Class
