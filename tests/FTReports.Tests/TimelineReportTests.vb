Imports System.Drawing
Imports FTLibrary
Imports FTReports
Imports Xunit

''' <summary>
''' The timeline bars, the timeline and rotation rows, RotationsHeader and BenchFooter, and the
''' rules they rest on.
''' </summary>
Public Class TimelineReportTests

#Region "Helpers"

    ''' <summary>
    ''' InjuryStatus defaults to No, so a segment's bar colour comes from its type unless a status
    ''' is passed.
    ''' </summary>
    Private Function Segment(ByVal type As PlayerTimelineType, ByVal length As Integer, Optional ByVal status As InjuryStatus = InjuryStatus.No) As MatchPlayerTimeline
        Return New MatchPlayerTimeline With {.Type = type, .Length = length, .InjuryStatus = status}
    End Function

    ''' <summary>
    ''' The whole-match bar and the four quarter bars built from one timeline.
    ''' </summary>
    Private Function Bars(ByVal timeline As List(Of MatchPlayerTimeline)) As Object()
        ' All five bars take the same list, and the tests expect each to number the segments from
        ' 1 in list order.
        Return {New PlayerMatchTimeline(timeline), New PlayerQ1Timeline(timeline), New PlayerQ2Timeline(timeline), New PlayerQ3Timeline(timeline), New PlayerQ4Timeline(timeline)}
    End Function

    ''' <summary>
    ''' The four quarters' rotation rows for one pair of team timeline entries.
    ''' </summary>
    Private Function RotationRows(ByVal offEntry As MatchTeamTimeline, ByVal onEntry As MatchTeamTimeline, ByVal match As Match) As Object()
        Return {New RotationsQ1Report(offEntry, onEntry, match, "Home"), New RotationsQ2Report(offEntry, onEntry, match, "Home"),
            New RotationsQ3Report(offEntry, onEntry, match, "Home"), New RotationsQ4Report(offEntry, onEntry, match, "Home")}
    End Function

    ''' <summary>
    ''' The team entry always covers 400 seconds of the quarter and 1000 of the match, and the
    ''' player's match time is twice the quarter time given, so 300 gives 300 / 400 = 75% and 600 /
    ''' 1000 = 60%.
    ''' </summary>
    Private Function Entry(ByVal type As PlayerTimelineType, ByVal player As MatchPlayer, ByVal playerTime As Integer, ByVal colour As Color) As MatchTeamTimeline
        Return New MatchTeamTimeline With {.Type = type, .QuarterTime = 400, .MatchTime = 1000,
            .Player = New MatchPlayerExtended With {.MatchID = player.MatchID, .QuarterTime = playerTime, .MatchTime = playerTime * 2, .RotationColour = colour}}
    End Function

#End Region

#Region "Reports"

    <Fact>
    Public Sub BarsGiveEachSegmentItsLengthAndColour()
        Dim timeline As New List(Of MatchPlayerTimeline) From {
            Segment(PlayerTimelineType.StartedOnBench, 120), Segment(PlayerTimelineType.SubstitutedBackToMidfield, 300),
            Segment(PlayerTimelineType.SubstitutedBackToAttack, 180)}

        For Each bar As Object In Bars(timeline)
            ' Lengths are expected as raw seconds, not mm:ss text.
            Assert.Equal(120, bar.Length1)
            ' White for the bench segment, SkyBlue for the midfield one and LimeGreen for the
            ' attack one.
            Assert.Equal("White", bar.Colour1)
            Assert.Equal(300, bar.Length2)
            Assert.Equal("SkyBlue", bar.Colour2)
            Assert.Equal(180, bar.Length3)
            Assert.Equal("LimeGreen", bar.Colour3)
        Next
    End Sub

    <Fact>
    Public Sub RotationRowsShowTheSegmentAndRunningTimes()
        Dim rotation As New MatchPlayerTimeline With {.Type = PlayerTimelineType.SubstitutedBackToBench, .TimeOfDay = "14:05", .QuarterTime = 450, .Length = 150,
            .FieldTime = 300, .BenchTime = 150, .MatchFieldTime = 900, .MatchBenchTime = 750}

        ' The four quarter classes are expected to format one rotation identically.
        For Each row As Object In {New PlayerQ1Rotation(rotation), New PlayerQ2Rotation(rotation), New PlayerQ3Rotation(rotation), New PlayerQ4Rotation(rotation)}
            Assert.Equal("14:05", row.TimeOfDay)
            ' QuarterTime 450 seconds shows as 07:30, and Type is the enum member's name.
            Assert.Equal("07:30", row.Time)
            Assert.Equal("SubstitutedBackToBench", row.Type)
            Assert.Equal("02:30", row.Length)
            Assert.Equal("05:00", row.FieldTime)
            Assert.Equal("02:30", row.BenchTime)
            Assert.Equal("15:00", row.MatchFieldTime)
            Assert.Equal("12:30", row.MatchBenchTime)
        Next
    End Sub

    <Fact>
    Public Sub RotationBreakdownReportShowsTheEntryAndItsShares()
        Dim match As Match = NewMatch(600)
        Dim player As MatchPlayer = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")
        Dim rotation As New MatchPlayerTimeline With {.Type = PlayerTimelineType.StartedOnBench, .QuarterTime = 400, .Length = 100,
            .FieldTime = 300, .MatchTime = 1000, .MatchFieldTime = 250}

        ' Quarter comes from the second argument, 2, not from the rotation.
        Dim row As New RotationBreakdownReport(player, 2, 1, rotation)

        ' ID 101 is the 100 + MatchID that AddPlayer assigned.
        Assert.Equal(101, row.ID)
        Assert.Equal("Smith, Ann", row.Name)
        Assert.Equal(2, row.Quarter)
        Assert.Equal("06:40", row.Time)
        ' A StartedOnBench entry reads as "Field" here; the theory further down shows how Type is
        ' chosen.
        Assert.Equal("Field", row.Type)
        Assert.Equal("01:40", row.Length)
        ' QuarterPercent is FieldTime over QuarterTime, 300 / 400 = 75%, and MatchPercent is
        ' MatchFieldTime over MatchTime, 250 / 1000 = 25%.
        Assert.Equal("75%", row.QuarterPercent)
        Assert.Equal("25%", row.MatchPercent)
    End Sub

    <Fact>
    Public Sub RotationsReportsPairThePlayersOffAndOn()
        Dim match As Match = NewMatch(600)
        Dim offPlayer As MatchPlayer = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")
        Dim onPlayer As MatchPlayer = AddPlayer(match.HomeTeam, 2, "12", "Bea", "Brown")
        Dim offEntry As MatchTeamTimeline = Entry(PlayerTimelineType.SubstitutedBackToBench, offPlayer, 300, Color.Gold)
        Dim onEntry As MatchTeamTimeline = Entry(PlayerTimelineType.SubstitutedBackToMidfield, onPlayer, 100, Color.Green)

        Dim rows() As Object = RotationRows(offEntry, onEntry, match)

        For Each row As Object In rows
            ' Names read "[SUB]", the shirt number, then "Last, First".
            Assert.Equal("[SUB] 7 Smith, Ann", row.OffName)
            Assert.Equal("[SUB] 12 Brown, Bea", row.OnName)
            ' Both sides show the entry's quarter time of 400 seconds, 06:40, not the player's own
            ' time.
            Assert.Equal("06:40", row.OffTime)
            Assert.Equal("75%", row.OffQuarterPercent)
            Assert.Equal("60%", row.OffMatchPercent)
            ' Back colour is the rotation colour's name; Gold takes Black text while Green takes
            ' White.
            Assert.Equal("Gold", row.OffBackColour)
            Assert.Equal("Black", row.OffForeColour)
            Assert.Equal("06:40", row.OnTime)
            Assert.Equal("25%", row.OnQuarterPercent)
            Assert.Equal("20%", row.OnMatchPercent)
            Assert.Equal("Green", row.OnBackColour)
            Assert.Equal("White", row.OnForeColour)
        Next
    End Sub

    <Fact>
    Public Sub RotationsHeaderShowsEachQuarterAndTheMatch()
        Dim match As Match = NewMatch(600, 600, 600, 600)
        Dim homeScores() As Integer = {20, 12, 15, 9}
        Dim awayScores() As Integer = {14, 18, 15, 6}
        For q As Integer = 1 To 4
            match.HomeTeam.Quarter(q).Score = homeScores(q - 1)
            match.AwayTeam.Quarter(q).Score = awayScores(q - 1)
            match.HomeTeam.Quarter(q).Rotations = 3
            match.HomeTeam.Quarter(q).RotationSpeed = 4.5D
        Next

        Dim row As New RotationsHeader(match, "Home")

        Assert.Equal("10:00", row.Q1Time)
        Assert.Equal("3", row.Q1Rotations)
        ' Three rotations over a 10-minute quarter give 0.3 a minute.
        Assert.Equal("0.3", row.Q1RotationsRate)
        Assert.Equal("4.5", row.Q1RotationsSpeed)
        ' The margin is home score less away score, signed from the chosen side: 20 − 14 = +6
        ' names Lions, 12 − 18 = −6 names Hawks.
        Assert.Equal("Lions (+6)", row.Q1Winner)
        Assert.Equal("Hawks (-6)", row.Q2Winner)
        Assert.Equal("40:00", row.MatchTime)
        Assert.Equal("12", row.MatchRotations)
        ' Across the match 12 rotations over 40 minutes is still 0.3, and a speed of 4.5 in every
        ' quarter gives 4.5.
        Assert.Equal("0.3", row.MatchRotationsRate)
        Assert.Equal("4.5", row.MatchRotationsSpeed)
        ' Scores total 56 − 53 = +3 for Lions.
        Assert.Equal("Lions (+3)", row.MatchWinner)
    End Sub

    <Fact>
    Public Sub BenchFooterListsTheStartingAndEndingBench()
        Dim match As Match = NewMatch(600, 600, 600, 600)
        Dim green As MatchPlayer = AddPlayer(match.HomeTeam, 1, "21", "Cat", "Green")
        Dim brown As MatchPlayer = AddPlayer(match.HomeTeam, 2, "12", "Bea", "Brown")
        ' Each starting-bench player's time is expected from the length of their StartedOnBench
        ' segment in that quarter: 450 is 07:30 and 90 is 01:30.
        green.Quarter(2).Timeline.Add(Segment(PlayerTimelineType.StartedOnBench, 450))
        brown.Quarter(2).Timeline.Add(Segment(PlayerTimelineType.StartedOnBench, 90))
        match.HomeTeam.Quarter(2).StartingBench.Add(New MatchPlayerExtended With {.MatchID = 1})
        match.HomeTeam.Quarter(2).StartingBench.Add(New MatchPlayerExtended With {.MatchID = 2})
        ' Ending-bench times come from each entry's CurrentTime, listed in the order added: 150 is
        ' 02:30.
        match.HomeTeam.Quarter(3).EndingBench.Add(New MatchPlayerExtended With {.MatchID = 2, .CurrentTime = 150})
        match.HomeTeam.Quarter(3).EndingBench.Add(New MatchPlayerExtended With {.MatchID = 1, .CurrentTime = 0})

        Dim row As New BenchFooter(match, "Home")

        ' Names shorten to surname and first initial; the expected separator is four spaces here
        ' and five in the ending list.
        Assert.Equal("Green, C [07:30]    Brown, B [01:30]", row.Q2Starting)
        Assert.Equal("Brown, B [02:30]     Green, C [00:00]", row.Q3Ending)
        ' A quarter with no bench entries gives an empty string.
        Assert.Equal("", row.Q1Starting)
        Assert.Equal("", row.Q1Ending)
        Assert.Equal("", row.Q4Ending)
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub BarColourComesFromTheTypeOrTheInjuryStatus()
        Dim timeline As New List(Of MatchPlayerTimeline)
        ' One segment per enum value, with lengths 10, 11, 12 and so on, so each bar slot can be
        ' matched to its segment.
        For Each type As PlayerTimelineType In [Enum].GetValues(GetType(PlayerTimelineType))
            timeline.Add(Segment(type, 10 + timeline.Count))
        Next
        ' These three take a status, and the expected Yellow, Crimson and MidnightBlue show the
        ' status deciding the colour over the type.
        timeline.Add(Segment(PlayerTimelineType.StartedOnMidfield, 60, InjuryStatus.Temporary))
        timeline.Add(Segment(PlayerTimelineType.StartedOnBench, 70, InjuryStatus.Permanent))
        timeline.Add(Segment(PlayerTimelineType.StartedOnAttack, 80, InjuryStatus.Retired))
        Dim colours() As String = {"White", "SkyBlue", "LimeGreen", "White", "SkyBlue", "LimeGreen", "Yellow", "Crimson", "MidnightBlue",
            "Yellow", "Crimson", "MidnightBlue"}

        For Each bar As Object In Bars(timeline)
            For i As Integer = 1 To colours.Length
                Assert.Equal(colours(i - 1), CallByName(bar, "Colour" & i, CallType.Get))
                Assert.Equal(timeline(i - 1).Length, CallByName(bar, "Length" & i, CallType.Get))
            Next
            ' Slots past the last segment read 0 length and a Nothing colour.
            Assert.Equal(0, bar.Length13)
            Assert.Null(bar.Colour13)
            Assert.Equal(0, bar.Length15)
            Assert.Null(bar.Colour15)
        Next
        ' The whole-match bar has a Length30 slot, also 0 when unused.
        Assert.Equal(0, New PlayerMatchTimeline(timeline).Length30)
    End Sub

    <Theory>
    <InlineData(0, 2, "Field")>
    <InlineData(1, 2, "Bench")>
    <InlineData(2, 0, "Substitute")>
    <InlineData(5, 0, "Bench")>
    <InlineData(5, 1, "Field")>
    <InlineData(5, 2, "Substitute")>
    Public Sub RotationBreakdownTypeFallsBackOnStatus(ByVal type As Integer, ByVal status As Integer, ByVal text As String)
        Dim player As New MatchPlayer With {.FirstName = "Ann", .LastName = "Smith"}
        Dim rotation As New MatchPlayerTimeline With {.Type = CType(type, PlayerTimelineType), .Status = status}

        ' Types 0, 1 and 2 give Field, Bench and Substitute for the statuses tried, while type 5
        ' takes its text from the status: 0 Bench, 1 Field, 2 Substitute.
        Assert.Equal(text, New RotationBreakdownReport(player, 1, 0, rotation).Type)
    End Sub

    <Fact>
    Public Sub RotationsReportsLeaveAMissingSideEmptyAndGiveDarkColoursWhiteText()
        Dim match As Match = NewMatch(600)
        Dim player As MatchPlayer = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")

        ' A missing off entry, alone or with the on entry missing too, leaves every off value
        ' Nothing except the fore colour, which stays Black.
        For Each row As Object In RotationRows(Nothing, Entry(PlayerTimelineType.StartedOnMidfield, player, 100, Color.Gold), match).
                Concat(RotationRows(Nothing, Nothing, match))
            Assert.Null(row.OffTime)
            Assert.Null(row.OffName)
            Assert.Null(row.OffBackColour)
            Assert.Equal("Black", row.OffForeColour)
        Next
        ' The same holds for a missing on entry.
        For Each row As Object In RotationRows(Entry(PlayerTimelineType.StartedOnMidfield, player, 100, Color.Gold), Nothing, match)
            Assert.Null(row.OnName)
            Assert.Null(row.OnQuarterPercent)
            Assert.Equal("Black", row.OnForeColour)
        Next
        ' Each of these dark rotation colours is expected to take White text on both sides.
        For Each colour As Color In {Color.Blue, Color.Green, Color.Purple, Color.Red}
            Dim dark As MatchTeamTimeline = Entry(PlayerTimelineType.StartedOnMidfield, player, 100, colour)
            For Each row As Object In RotationRows(dark, dark, match)
                Assert.Equal("White", row.OffForeColour)
                Assert.Equal("White", row.OnForeColour)
            Next
        Next
    End Sub

    <Fact>
    Public Sub RotationsHeaderSignsMarginsForTheSideAndBlanksEmptyQuarters()
        Dim match As Match = NewMatch(600, 600, 600)
        match.HomeTeam.Quarter(1).Score = 20
        match.AwayTeam.Quarter(1).Score = 8
        match.HomeTeam.Quarter(2).Score = 10
        match.AwayTeam.Quarter(2).Score = 10
        For Each team As MatchTeam In {match.HomeTeam, match.AwayTeam}
            team.Quarter(1).Rotations = 4
            team.Quarter(1).RotationSpeed = 3D
            team.Quarter(2).Rotations = 2
            team.Quarter(2).RotationSpeed = 4D
        Next

        Dim home As New RotationsHeader(match, "Home")
        Dim away As New RotationsHeader(match, "Away")

        ' The winner is always named, but the margin's sign follows the side asked for: Lions won
        ' the first quarter 20 − 8, so Home sees +12 and Away −12.
        Assert.Equal("Lions (+12)", home.Q1Winner)
        Assert.Equal("Lions (-12)", away.Q1Winner)
        ' Level scores read "Draw".
        Assert.Equal("Draw", home.Q2Winner)
        ' Over the played quarters Lions lead 30 − 18, so Away sees −12.
        Assert.Equal("Lions (-12)", away.MatchWinner)
        ' The third quarter has 600 seconds but no rotations, so its rotation cells are empty; the
        ' fourth has no time at all, so its time and winner are empty too.
        Assert.Equal("", home.Q3Rotations)
        Assert.Equal("", home.Q3RotationsRate)
        Assert.Equal("", home.Q3RotationsSpeed)
        Assert.Equal("", home.Q4Time)
        Assert.Equal("", home.Q4Winner)
        Assert.Equal("0.2", home.MatchRotationsRate)
        ' 3.5 is the mean of 3 and 4, so the third quarter, with time but no rotations, is left
        ' out of the speed.
        Assert.Equal("3.5", away.MatchRotationsSpeed)
        ' With neither side chosen the speed is 0.0.
        Assert.Equal("0.0", New RotationsHeader(match, "Neutral").MatchRotationsSpeed)
    End Sub

#End Region

End Class
