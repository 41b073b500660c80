''' <summary>
''' A player in one match: what the tracker recorded for each quarter, the goals, the injury status
''' and the player's alert settings. Quarters are numbered 1 to 4.
''' </summary>
Public Class MatchPlayer
    Inherits Player

#Region "Declarations"
    Private ReadOnly _quarter() As MatchPlayerQuarter = {New MatchPlayerQuarter, New MatchPlayerQuarter, New MatchPlayerQuarter, New MatchPlayerQuarter}
#End Region

#Region "Properties"

    ''' <summary>
    ''' The player's key within the match, as the team's Players list and bench lists hold it.
    ''' </summary>
    Public Property MatchID As Integer
    Public Property InjuryStatus As InjuryStatus
    Public Property MatchGoalsFor As Integer
    Public Property MatchGoalsAgainst As Integer
    Public ReadOnly Property Settings As New PlayerSettings

    Public ReadOnly Property Quarter(ByVal q As Integer) As MatchPlayerQuarter
        Get
            Return _quarter(q - 1)
        End Get
    End Property

    ''' <summary>
    ''' Field time in seconds over the four quarters.
    ''' </summary>
    Public ReadOnly Property MatchTime As Integer
        Get
            Return _quarter.Sum(Function(q) q.Time)
        End Get
    End Property

    Public ReadOnly Property MatchRotations As Integer
        Get
            Return _quarter.Sum(Function(q) q.Rotations)
        End Get
    End Property

#End Region

End Class

''' <summary>
''' One player's quarter: field time in seconds, rotations, the timeline segments in order and the
''' time and rotations at each position ("Back", "Forward" and "Midfield").
''' </summary>
Public Class MatchPlayerQuarter

#Region "Declarations"
    Private ReadOnly _position As New Dictionary(Of String, MatchPlayerPosition) From {
        {"Back", New MatchPlayerPosition}, {"Forward", New MatchPlayerPosition}, {"Midfield", New MatchPlayerPosition}}
#End Region

#Region "Properties"

    Public Property Time As Integer
    Public Property Rotations As Integer
    Public ReadOnly Property Timeline As New List(Of MatchPlayerTimeline)

    Public ReadOnly Property Position(ByVal name As String) As MatchPlayerPosition
        Get
            Return _position(name)
        End Get
    End Property

#End Region

End Class

Public Class MatchPlayerPosition
    Public Property Time As Integer
    Public Property Rotations As Integer
End Class
