''' <summary>
''' Builds per-quarter text lines naming a team's bench players for a report footer: one line for
''' players benched when each quarter starts and one for those benched when it ends. The constructor
''' does all the work once, filling two four-slot arrays indexed by quarter minus one. The eight
''' read-only properties only return trimmed slots. Each entry reads "LastName, Initial [mm:ss]".
''' </summary>
Public Class BenchFooter
    ''' <summary>
    ''' Slots stay Nothing until a player is appended, and VB's Trim returns an empty string for
    ''' Nothing, so a quarter with no bench players reads as empty.
    ''' </summary>
    Private _starting(3) As String
    Private _ending(3) As String

    Public Sub New(match As FTLibrary.Match, teamType As String)
        For i = 1 To 4
            For Each P As FTLibrary.MatchPlayerExtended In match.Team(teamType).Quarter(i).StartingBench
                ' The name comes from the team's Players collection, looked up by the bench
                ' entry's MatchID. The time is the length of that player's first timeline entry
                ' for the quarter, shown as "00:00" rather than blank when zero.
                _starting(i - 1) &= String.Format("{0}, {1} [{2}]    ", match.Team(teamType).Players(P.MatchID).LastName, match.Team(teamType).Players(P.MatchID).FirstInitial, CalcMinutes(match.Team(teamType).Players(P.MatchID).Quarter(i).Timeline(0).Length, False))
            Next
            For Each P As FTLibrary.MatchPlayerExtended In match.Team(teamType).Quarter(i).EndingBench
                ' Ending minutes come from the bench entry's own CurrentTime, not from the
                ' timeline; trailing padding is removed by the properties.
                _ending(i - 1) &= String.Format("{0}, {1} [{2}]     ", match.Team(teamType).Players(P.MatchID).LastName, match.Team(teamType).Players(P.MatchID).FirstInitial, CalcMinutes(P.CurrentTime, False))
            Next
        Next
    End Sub

    Public ReadOnly Property Q1Starting As String
        Get
            Return Trim(_starting(0))
        End Get
    End Property

    Public ReadOnly Property Q1Ending As String
        Get
            Return Trim(_ending(0))
        End Get
    End Property

    Public ReadOnly Property Q2Starting As String
        Get
            Return Trim(_starting(1))
        End Get
    End Property

    Public ReadOnly Property Q2Ending As String
        Get
            Return Trim(_ending(1))
        End Get
    End Property

    Public ReadOnly Property Q3Starting As String
        Get
            Return Trim(_starting(2))
        End Get
    End Property

    Public ReadOnly Property Q3Ending As String
        Get
            Return Trim(_ending(2))
        End Get
    End Property

    Public ReadOnly Property Q4Starting As String
        Get
            Return Trim(_starting(3))
        End Get
    End Property

    Public ReadOnly Property Q4Ending As String
        Get
            Return Trim(_ending(3))
        End Get
    End Property
End Class
