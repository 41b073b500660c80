''' <summary>
''' One entry of a team's rotations: the segment type of the player it moves, and the quarter's and
''' the match's time in seconds when it happened.
''' </summary>
Public Class MatchTeamTimeline
    Public Property Type As PlayerTimelineType
    Public Property QuarterTime As Integer
    Public Property MatchTime As Integer
    Public Property Player As MatchPlayerExtended
End Class
