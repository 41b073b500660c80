''' <summary>
''' One match: its details, the two sides and the four quarters' times. Quarters are numbered 1 to 4
''' and times are in seconds.
''' </summary>
Public Class Match

#Region "Declarations"
    Private ReadOnly _quarter() As Quarter = {New Quarter, New Quarter, New Quarter, New Quarter}
#End Region

#Region "Properties"

    Public Property League As String
    Public Property Round As String
    Public Property MatchDate As String
    Public Property Venue As String
    Public Property Status As String
    Public Property PracticeMatch As Boolean
    Public Property NABCup As Boolean
    Public Property CurrentQuarter As Integer
    Public ReadOnly Property HomeTeam As New MatchTeam
    Public ReadOnly Property AwayTeam As New MatchTeam

    ''' <summary>
    ''' "Home" or "Away" gives that side. Any other value names no side and gives an empty team.
    ''' </summary>
    Public ReadOnly Property Team(ByVal teamType As String) As MatchTeam
        Get
            Select Case teamType
                Case "Home"
                    Return HomeTeam
                Case "Away"
                    Return AwayTeam
                Case Else
                    Return New MatchTeam
            End Select
        End Get
    End Property

    Public ReadOnly Property Quarter(ByVal q As Integer) As Quarter
        Get
            Return _quarter(q - 1)
        End Get
    End Property

    Public ReadOnly Property MatchTime As Integer
        Get
            Return _quarter.Sum(Function(q) q.Time)
        End Get
    End Property

    ''' <summary>
    ''' The name of the side that scored more in quarter q, or "Draw" when the scores are level.
    ''' </summary>
    Public ReadOnly Property QuarterResult(ByVal q As Integer) As String
        Get
            Return Result(HomeTeam.Quarter(q).Score, AwayTeam.Quarter(q).Score)
        End Get
    End Property

    Public ReadOnly Property MatchResult As String
        Get
            Return Result(HomeTeam.MatchScore, AwayTeam.MatchScore)
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' The match title, home side first: "Home vs. Away".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0} vs. {1}", HomeTeam.Name, AwayTeam.Name)
    End Function

#End Region

    Private Function Result(ByVal homeScore As Integer, ByVal awayScore As Integer) As String
        If homeScore > awayScore Then
            Return HomeTeam.Name
        ElseIf awayScore > homeScore Then
            Return AwayTeam.Name
        End If
        Return "Draw"
    End Function

End Class

Public Class Quarter
    Public Property Time As Integer
End Class
