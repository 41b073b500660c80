' Builds one player's line of a goal summary, shown alongside the team's totals for the same
' match. The constructor copies the player's figures and counts the team's goals over all four
' quarters. The properties only return or format those stored values.
Imports FTLibrary
Imports FTLibrary.CalculationsModule

Public Class GoalSummaryReport

#Region "Declarations"

    Private _number As String
    Private _name As String
    Private _goalsFor As Integer
    Private _goalsAgainst As Integer
    Private _matchPercent As String
    Private _rotations As Integer
    Private _totalGoalsFor As Integer
    Private _totalGoalsAgainst As Integer
    Private _totalRotations As Integer

#End Region

#Region "Constructors"

    Public Sub New(ByVal player As MatchPlayer, ByVal match As Match, ByVal teamType As String)
        _number = player.Number
        _name = player.LastName & ", " & player.FirstName
        _goalsFor = player.MatchGoalsFor
        _goalsAgainst = player.MatchGoalsAgainst
        ' Computed once here as a string from the player's time and the match's time.
        _matchPercent = CalcPercent(player.MatchTime, match.MatchTime, True)
        _rotations = player.MatchRotations

        For q As Integer = 1 To 4
            ' Each goal in a quarter's GoalList counts once, according to its GoalFor flag; a team
            ' with no goals keeps both totals at zero.
            For Each goal As MatchTeamGoal In match.Team(teamType).Quarter(q).GoalList
                If goal.GoalFor Then
                    _totalGoalsFor += 1
                Else
                    _totalGoalsAgainst += 1
                End If
            Next
        Next

        ' Taken as the team's own match total, not summed per quarter here.
        _totalRotations = match.Team(teamType).MatchRotations
    End Sub

#End Region

#Region "Properties"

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
    Public ReadOnly Property GoalsFor() As Integer
        Get
            Return _goalsFor
        End Get
    End Property
    Public ReadOnly Property GoalsAgainst() As Integer
        Get
            Return _goalsAgainst
        End Get
    End Property
    Public ReadOnly Property Score() As String
        Get
            ' Six points per goal, net of goals against: 3 for and 1 against gives "12 pts", and a
            ' losing margin gives a negative number.
            Return CStr(_goalsFor * 6 - _goalsAgainst * 6) + " pts"
        End Get
    End Property
    Public ReadOnly Property MatchPercent() As String
        Get
            Return _matchPercent
        End Get
    End Property
    Public ReadOnly Property Rotations() As Integer
        Get
            Return _rotations
        End Get
    End Property
    Public ReadOnly Property TotalGoaslFor() As Integer
        Get
            Return _totalGoalsFor
        End Get
    End Property
    Public ReadOnly Property TotalGoalsAgainst() As Integer
        Get
            Return _totalGoalsAgainst
        End Get
    End Property
    Public ReadOnly Property TotalScore() As String
        Get
            ' Applies the same six-point rule to the team's counted goals.
            Return CStr(_totalGoalsFor * 6 - _totalGoalsAgainst * 6) + " pts"
        End Get
    End Property
    Public ReadOnly Property TotalRotations() As Integer
        Get
            Return _totalRotations
        End Get
    End Property

#End Region

End Class
