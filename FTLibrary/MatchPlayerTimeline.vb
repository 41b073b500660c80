''' <summary>
''' One segment of a player's timeline. Status is 0 on the bench, 1 on the field and any other value
''' a substitute. Times are in seconds: Length is the segment's own, the others are the quarter's
''' and the match's running totals where it ends.
''' </summary>
Public Class MatchPlayerTimeline

#Region "Properties"
    Public Property Type As PlayerTimelineType
    Public Property InjuryStatus As InjuryStatus
    Public Property Status As Integer
    Public Property Length As Integer
    Public Property QuarterTime As Integer
    Public Property FieldTime As Integer
    Public Property BenchTime As Integer
    Public Property MatchTime As Integer
    Public Property MatchFieldTime As Integer
    Public Property MatchBenchTime As Integer
    Public Property TimeOfDay As String
#End Region

    ''' <summary>
    ''' The segment's type by name, as the Type column shows it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Type.ToString
    End Function

End Class
