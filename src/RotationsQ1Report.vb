' Builds one row of a rotations report that pairs a player going off with a player coming on. The
' constructor fills the off-side fields from offTimeline and the on-side fields from onTimeline.
' Either timeline may be Nothing, in which case that side's fields stay Nothing and the row shows
' only the other side. Each side holds the entry's quarter time, a display name, the player's
' quarter and match time as percentages of the entry's times, and the rotation colour name. The
' fore-colour properties derive the text colour from the stored back colour each time they are
' read.
Imports FTLibrary

Public Class RotationsQ1Report

    'CLASS CONSTRUCTOR
    Public Sub New(ByVal offTimeline As MatchTeamTimeline, ByVal onTimeline As MatchTeamTimeline, ByVal match As Match, ByVal teamType As String)

        If Not offTimeline Is Nothing Then
            ' This is the quarter time recorded on the entry itself, not the player's own time.
            _offTime = CalcMinutes(offTimeline.QuarterTime, True)
            ' The display name comes from the team's player list, looked up by the timeline
            ' player's MatchID.
            _offName = match.Team(teamType).Players(offTimeline.Player.MatchID).FullName(PlayerNameType.In_Code_Name, True)
            ' A substitution back to the bench marks the off side. The on side is marked when it is
            ' substituted back to midfield.
            If offTimeline.Type = PlayerTimelineType.SubstitutedBackToBench Then _offName = _offName.Insert(0, "[SUB] ")
            ' The player's quarter time is divided by the entry's quarter time. For example, 300
            ' of 600 seconds gives 50%. The match percentage does the same with match times.
            _offQuarterPercent = CalcPercent(offTimeline.Player.QuarterTime, offTimeline.QuarterTime, True)
            _offMatchPercent = CalcPercent(offTimeline.Player.MatchTime, offTimeline.MatchTime, True)
            ' Only the colour's Name string is kept, because OffForeColour compares it against
            ' literal colour names.
            _offBackColour = offTimeline.Player.RotationColour.Name
        End If

        ' The on side mirrors the off side, except for which timeline type adds the [SUB] marker.
        If Not onTimeline Is Nothing Then
            _onTime = CalcMinutes(onTimeline.QuarterTime, True)
            _onName = match.Team(teamType).Players(onTimeline.Player.MatchID).FullName(PlayerNameType.In_Code_Name, True)
            If onTimeline.Type = PlayerTimelineType.SubstitutedBackToMidfield Then _onName = _onName.Insert(0, "[SUB] ")
            _onQuarterPercent = CalcPercent(onTimeline.Player.QuarterTime, onTimeline.QuarterTime, True)
            _onMatchPercent = CalcPercent(onTimeline.Player.MatchTime, onTimeline.MatchTime, True)
            _onBackColour = onTimeline.Player.RotationColour.Name
        End If

    End Sub

    'OFF VARIABLES
    Private _offTime As String
    ''' <summary>
    ''' Each of these stays Nothing when offTimeline is Nothing.
    ''' </summary>
    Private _offName As String
    Private _offQuarterPercent As String
    Private _offMatchPercent As String
    Private _offBackColour As String

    'OFF PROPERTIES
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
            ' White text is used on the four listed colour names and Black on any other, including
            ' an unset back colour, because comparing Nothing with a string is false here.
            If _offBackColour = "Blue" Or _offBackColour = "Green" Or _offBackColour = "Purple" Or _offBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property

    'ON VARIABLES
    Private _onTime As String
    ''' <summary>
    ''' Each of these stays Nothing when onTimeline is Nothing.
    ''' </summary>
    Private _onName As String
    Private _onQuarterPercent As String
    Private _onMatchPercent As String
    Private _onBackColour As String

    'ON PROPERTIES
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
            ' This must list the same names as OffForeColour, so that both sides pick the same
            ' text colour for the same background.
            If _onBackColour = "Blue" Or _onBackColour = "Green" Or _onBackColour = "Purple" Or _onBackColour = "Red" Then
                Return "White"
            Else
                Return "Black"
            End If
        End Get
    End Property

End Class
