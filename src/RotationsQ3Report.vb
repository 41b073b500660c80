' Builds one row of a team's rotations report: a player going off and a player coming on at the
' same moment, each shown as a time, a name, quarter and match percentages and a pair of colours.
' The constructor reads everything from the two MatchTeamTimeline entries and the match, and
' stores it as text. The read-only properties hand that text back, and only the fore colours are
' worked out when read. Either entry may be Nothing, which leaves that side's fields Nothing.
Imports FTLibrary

Public Class RotationsQ3Report

    Private _offTime As String
    Private _offName As String
    Private _offQuarterPercent As String
    Private _offMatchPercent As String
    Private _offBackColour As String

    Private _onTime As String
    Private _onName As String
    Private _onQuarterPercent As String
    Private _onMatchPercent As String
    Private _onBackColour As String

    Sub New(ByVal offTimeline As MatchTeamTimeline, ByVal onTimeline As MatchTeamTimeline, ByVal match As Match, ByVal teamType As String)

        ' The off and on halves are filled independently, so a row can show a player leaving with
        ' nobody coming on, or the reverse.
        If offTimeline IsNot Nothing Then
            _offTime = CalcMinutes(offTimeline.QuarterTime, True)
            ' The name comes from the match team's player list, keyed by the timeline player's
            ' MatchID. teamType must therefore pick the team that holds this player.
            _offName = match.Team(teamType).Players(offTimeline.Player.MatchID).FullName(PlayerNameType.In_Code_Name, True)
            ' On the off side only a move to the bench is marked [SUB]; any other Type, such as
            ' SentOffFromField, keeps the plain name.
            If offTimeline.Type = PlayerTimelineType.SubstitutedBackToBench Then _offName = _offName.Insert(0, "[SUB] ")
            ' The player's running quarter time is measured against the entry's own quarter time,
            ' and the match percentage does the same with the match totals.
            _offQuarterPercent = CalcPercent(offTimeline.Player.QuarterTime, offTimeline.QuarterTime, True)
            _offMatchPercent = CalcPercent(offTimeline.Player.MatchTime, offTimeline.MatchTime, True)
            ' Color.Name gives a known colour's name, for example Green, which the fore-colour
            ' properties below test as text.
            _offBackColour = offTimeline.Player.RotationColour.Name
        End If

        If onTimeline IsNot Nothing Then
            _onTime = CalcMinutes(onTimeline.QuarterTime, True)
            _onName = match.Team(teamType).Players(onTimeline.Player.MatchID).FullName(PlayerNameType.In_Code_Name, True)
            ' On the on side the marker goes with SubstitutedBackToMidfield only, so a player who
            ' comes on to attack gets no [SUB].
            If onTimeline.Type = PlayerTimelineType.SubstitutedBackToMidfield Then _onName = _onName.Insert(0, "[SUB] ")
            _onQuarterPercent = CalcPercent(onTimeline.Player.QuarterTime, onTimeline.QuarterTime, True)
            _onMatchPercent = CalcPercent(onTimeline.Player.MatchTime, onTimeline.MatchTime, True)
            _onBackColour = onTimeline.Player.RotationColour.Name
        End If
    End Sub
    Public ReadOnly Property OffTime() As String
        Get
            Return _offTime
        End Get
    End Property
    Public ReadOnly Property OffName() As String
        Get
            Return _offName
        End Get
    End Property
    Public ReadOnly Property OffQuarterPercent() As String
        Get
            Return _offQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OffMatchPercent() As String
        Get
            Return _offMatchPercent
        End Get
    End Property
    Public ReadOnly Property OffBackColour() As String
        Get
            Return _offBackColour
        End Get
    End Property
    Public ReadOnly Property OffForeColour() As String
        Get
            ' White text goes with these four darker backgrounds, matched by name; anything else,
            ' including Gold or a side left Nothing, gets Black.
            If _offBackColour = "Blue" Or _offBackColour = "Green" Or _
               _offBackColour = "Purple" Or _offBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
    Public ReadOnly Property OnTime() As String
        Get
            Return _onTime
        End Get
    End Property
    Public ReadOnly Property OnName() As String
        Get
            Return _onName
        End Get
    End Property
    Public ReadOnly Property OnQuarterPercent() As String
        Get
            Return _onQuarterPercent
        End Get
    End Property
    Public ReadOnly Property OnMatchPercent() As String
        Get
            Return _onMatchPercent
        End Get
    End Property
    Public ReadOnly Property OnBackColour() As String
        Get
            Return _onBackColour
        End Get
    End Property
    Public ReadOnly Property OnForeColour() As String
        Get
            ' Same rule as OffForeColour: in the example the on entry is Green and gets White,
            ' while the off entry is Gold and gets Black.
            If _onBackColour = "Blue" Or _onBackColour = "Green" Or _
               _onBackColour = "Purple" Or _onBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property
End Class
