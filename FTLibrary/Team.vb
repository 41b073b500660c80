''' <summary>
''' A club's side, known by its name.
''' </summary>
Public Class Team
    Public Property Name As String
End Class

''' <summary>
''' A side in one match: its four quarters, and its players keyed by MatchID.
''' </summary>
Public Class MatchTeam
    Inherits Team

#Region "Declarations"
    Private ReadOnly _quarter() As MatchTeamQuarter = {New MatchTeamQuarter, New MatchTeamQuarter, New MatchTeamQuarter, New MatchTeamQuarter}
#End Region

#Region "Properties"

    Public ReadOnly Property Players As New Dictionary(Of Integer, MatchPlayer)

    Public ReadOnly Property Quarter(ByVal q As Integer) As MatchTeamQuarter
        Get
            Return _quarter(q - 1)
        End Get
    End Property

    Public ReadOnly Property MatchScore As Integer
        Get
            Return _quarter.Sum(Function(q) q.Score)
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
''' One side's quarter: rotations and their average speed, the score, who sat on the bench at its
''' start and end, and the goals kicked for and against.
''' </summary>
Public Class MatchTeamQuarter
    Public Property Rotations As Integer
    Public Property RotationSpeed As Decimal
    Public Property Score As Integer
    Public ReadOnly Property StartingBench As New List(Of MatchPlayerExtended)
    Public ReadOnly Property EndingBench As New List(Of MatchPlayerExtended)
    Public ReadOnly Property GoalList As New List(Of MatchTeamGoal)
End Class

Public Class MatchTeamGoal
    ''' <summary>
    ''' True for a goal the team kicked, False for one kicked against it.
    ''' </summary>
    Public Property GoalFor As Boolean
End Class
