Imports FTLibrary
Imports FTReports
Imports Xunit

''' <summary>
''' The match report rows: MatchReport, DetailedMatchReport, the three position reports,
''' PlayerMatchReport, ProjectionsReport and GoalSummaryReport, and the rules they rest on.
''' </summary>
Public Class MatchReportTests

#Region "Helpers"

    ''' <summary>
    ''' A four-quarter match with a home player, Ann Smith, and an away player.
    ''' </summary>
    Private Function NewMatchWithPlayer(ByRef player As MatchPlayer, ByVal ParamArray quarterTimes() As Integer) As Match
        ' The ParamArray is passed through whole, so quarter q gets quarterTimes(q - 1); quarters
        ' beyond the array keep whatever time a new Match starts with.
        Dim match As Match = NewMatch(quarterTimes)
        ' MatchID 1 makes AddPlayer give Ann ID 101 and key her as 1 in HomeTeam.Players; the
        ' ByRef parameter hands her back so each test can set her quarters directly.
        player = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")
        AddPlayer(match.AwayTeam, 2, "9", "Bob", "Jones")
        Return match
    End Function

    ''' <summary>
    ''' Segments are appended in call order, and the stint and bar assertions depend on that order,
    ''' so add them in the sequence they happened within the quarter.
    ''' </summary>
    Private Sub AddSegment(ByVal player As MatchPlayer, ByVal q As Integer, ByVal type As PlayerTimelineType, ByVal length As Integer)
        player.Quarter(q).Timeline.Add(New MatchPlayerTimeline With {.Type = type, .Length = length})
    End Sub

    ''' <summary>
    ''' The rows that take (match, player, teamType, rightToLeft, showAlerts), read late-bound
    ''' through the properties they share.
    ''' </summary>
    Private Function QuarterRows(ByVal match As Match, ByVal player As MatchPlayer, ByVal teamType As String) As Object()
        ' All five get rightToLeft False and showAlerts True, so only teamType changes between
        ' callers.
        Return {New MatchReport(match, player, teamType, False, True), New DetailedMatchReport(match, player, teamType, False, True),
            New PositionBackReport(match, player, teamType, False, True), New PositionForwardReport(match, player, teamType, False, True),
            New PositionMidfieldReport(match, player, teamType, False, True)}
    End Function

#End Region

#Region "Reports"

    <Fact>
    Public Sub MatchReportShowsQuarterTimeFieldTimeAndPercent()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        match.AwayTeam.Players(2).Quarter(1).Time = 600
        player.Quarter(1).Time = 450

        Dim row As New MatchReport(match, player, "Home", False, True)

        Assert.Equal("Smith, Ann", row.Name)
        Assert.Equal("10:00", row.Q1Time)
        Assert.Equal("07:30", row.Q1PlayerFieldTime)
        ' Bench time is the quarter time less field time: 600 − 450 = 150 seconds, shown as 02:30.
        Assert.Equal("02:30", row.Q1PlayerBenchTime)
        ' 450 / 600 = 0.75, shown as a whole percent.
        Assert.Equal("75%", row.Q1PlayerPercent)
        ' Match time adds the four quarter times: 4 × 600 = 2400 seconds = 40:00.
        Assert.Equal("40:00", row.MatchTime)
        Assert.Equal("07:30", row.MatchPlayerFieldTime)
    End Sub

    <Fact>
    Public Sub DetailedMatchReportShowsFieldAndBenchStints()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.Quarter(1).Time = 450
        player.Quarter(1).Rotations = 1
        match.HomeTeam.Quarter(1).Rotations = 3
        AddSegment(player, 1, PlayerTimelineType.StartedOnAttack, 450)
        AddSegment(player, 1, PlayerTimelineType.SubstitutedBackToBench, 150)

        Dim row As New DetailedMatchReport(match, player, "Home", False, True)

        Assert.Equal("07:30", row.Q1PlayerFieldTime)
        Assert.Equal("02:30", row.Q1PlayerBenchTime)
        Assert.Equal("75%", row.Q1PlayerPercent)
        ' Player rotations come from player.Quarter(1) and team rotations from match.HomeTeam,
        ' because teamType is "Home".
        Assert.Equal("1", row.Q1PlayerRotations)
        Assert.Equal("3", row.Q1Rotations)
        ' Bench over the match is match time less field time: 2400 − 450 = 1950 seconds = 32:30,
        ' even though only the first quarter has timeline segments.
        Assert.Equal("32:30", row.MatchPlayerBenchTime)
    End Sub

    <Fact>
    Public Sub PositionReportsEachReadTheirOwnPosition()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.Quarter(1).Time = 600
        player.Quarter(1).Rotations = 3
        player.Quarter(1).Position("Back").Time = 120
        player.Quarter(1).Position("Back").Rotations = 1
        player.Quarter(1).Position("Forward").Time = 180
        player.Quarter(1).Position("Forward").Rotations = 2
        player.Quarter(1).Position("Midfield").Time = 300
        player.Quarter(1).Position("Midfield").Rotations = 3

        Dim back As New PositionBackReport(match, player, "Home", False, True)
        Dim forward As New PositionForwardReport(match, player, "Home", False, True)
        Dim midfield As New PositionMidfieldReport(match, player, "Home", False, True)

        ' Each position report shows its position's time, then in brackets the player's whole
        ' quarter time: 120 seconds is 02:00 and 600 is 10:00.
        Assert.Equal("02:00 (10:00)", back.Q1PlayerFieldTime)
        ' 120 / 600 = 20% for the position, with the quarter share 600 / 600 = 100% in brackets.
        Assert.Equal("20% (100%)", back.Q1PlayerPercent)
        ' The position's rotations come first and the player's quarter total of 3 in brackets.
        Assert.Equal("1 (3)", back.Q1PlayerRotations)
        Assert.Equal("03:00 (10:00)", forward.Q1PlayerFieldTime)
        Assert.Equal("30% (100%)", forward.Q1PlayerPercent)
        Assert.Equal("2 (3)", forward.Q1PlayerRotations)
        Assert.Equal("05:00 (10:00)", midfield.Q1PlayerFieldTime)
        Assert.Equal("50% (100%)", midfield.Q1PlayerPercent)
        Assert.Equal("3 (3)", midfield.Q1PlayerRotations)
        ' A quarter with no time leaves the position cell empty rather than showing zeros.
        Assert.Equal("", midfield.Q2PlayerFieldTime)
        Assert.Equal("05:00 (10:00)", midfield.MatchPlayerFieldTime)
    End Sub

    <Fact>
    Public Sub PlayerMatchReportShowsMinutesAndPercentEachQuarter()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.Quarter(1).Time = 450
        player.Quarter(4).Time = 300

        Dim row As New PlayerMatchReport(player, match)

        Assert.Equal("Smith, Ann", row.Name)
        ' The title is the home team name, " vs. ", then the away team name.
        Assert.Equal("Lions vs. Hawks", row.MatchTitle)
        Assert.Equal("07:30 [75%]", row.Q1Time)
        ' Unlike the position reports, this report shows a quarter with no time as 00:00 and 0%
        ' instead of leaving it blank.
        Assert.Equal("00:00 [0%]", row.Q2Time)
        Assert.Equal("05:00 [50%]", row.Q4Time)
        Assert.Equal("12:30 [32%]", row.MatchTime)
    End Sub

    <Fact>
    Public Sub ProjectionsReportProjectsTimeLeftForEachRest()
        Dim player As MatchPlayer = Nothing
        ' Only three quarter times are given and CurrentQuarter is 3, so 610 + 590 + 300 = 1500
        ' seconds of the match have been played.
        Dim match As Match = NewMatchWithPlayer(player, 610, 590, 300)
        match.CurrentQuarter = 3
        player.Quarter(1).Time = 400
        player.Quarter(2).Time = 300
        player.Quarter(3).Time = 200
        player.Quarter(1).Rotations = 2

        Dim row As New ProjectionsReport(player, match, 10)

        ' Ann has 400 + 300 + 200 = 900 seconds = 15:00, and 900 / 1500 = 60% of the time played
        ' so far.
        Assert.Equal("15:00 [60%]", row.MatchTime)
        Assert.Equal(2, row.Rotations)
        ' The expected projections fit a full match of 2400 seconds: with no rest Ann plays all
        ' 900 seconds still to go, 900 + 900 = 1800 = 30:00, which is 75% of 2400.
        Assert.Equal("30:00 [75%]", row.Projected0)
        ' A 5-minute rest takes 300 seconds off the 900 remaining: 900 + 600 = 1500 = 25:00, and
        ' 1500 / 2400 = 62.5% is expected as 62%.
        Assert.Equal("25:00 [62%]", row.Projected5)
        ' A 30-minute rest is longer than the 900 seconds left, so nothing is added and Ann stays
        ' at 900 seconds; 37.5% is expected as 38%, so halves go to the even whole number here and
        ' in the 62% above.
        Assert.Equal("15:00 [38%]", row.Projected30)
    End Sub

    <Fact>
    Public Sub GoalSummaryReportShowsGoalsScoreAndShareOfTime()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.MatchGoalsFor = 3
        player.MatchGoalsAgainst = 1
        player.Quarter(1).Time = 600
        player.Quarter(2).Time = 600
        player.Quarter(3).Time = 400
        player.Quarter(1).Rotations = 2
        match.HomeTeam.Quarter(1).Rotations = 5

        Dim row As New GoalSummaryReport(player, match, "Home")

        Assert.Equal("Smith, Ann", row.Name)
        Assert.Equal(3, row.GoalsFor)
        ' Score counts six points a goal: 3 × 6 − 1 × 6 = 12.
        Assert.Equal("12 pts", row.Score)
        ' 600 + 600 + 400 = 1600 of 2400 seconds is 66.7%, expected as 66%.
        Assert.Equal("66%", row.MatchPercent)
        Assert.Equal(2, row.Rotations)
        Assert.Equal(5, row.TotalRotations)
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub RightToLeftMirrorsQuartersAndKeepsTotals()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 610, 620, 630)
        player.Quarter(1).Time = 300
        player.Quarter(4).Time = 630
        AddSegment(player, 1, PlayerTimelineType.StartedOnMidfield, 300)
        AddSegment(player, 4, PlayerTimelineType.StartedOnMidfield, 630)

        For Each row As Object In {New MatchReport(match, player, "Home", True, True), New DetailedMatchReport(match, player, "Home", True, True)}
            ' With rightToLeft True the first column carries the fourth quarter: its heading, its
            ' 630 seconds as 10:30 and Ann's full 630 seconds as 100%; the last column carries the
            ' first quarter, where she played 300 of 600 seconds, 50%.
            Assert.Equal("Q4", row.Q1Heading)
            Assert.Equal("10:30", row.Q1Time)
            Assert.Equal("10:30", row.Q1PlayerFieldTime)
            Assert.Equal("100%", row.Q1PlayerPercent)
            Assert.Equal("Q3", row.Q2Heading)
            Assert.Equal("10:20", row.Q2Time)
            Assert.Equal("Q2", row.Q3Heading)
            Assert.Equal("10:10", row.Q3Time)
            Assert.Equal("Q1", row.Q4Heading)
            Assert.Equal("10:00", row.Q4Time)
            Assert.Equal("05:00", row.Q4PlayerFieldTime)
            Assert.Equal("50%", row.Q4PlayerPercent)
            ' Totals are not mirrored: 600 + 610 + 620 + 630 = 2460 = 41:00, and Ann's 300 + 630 =
            ' 930 = 15:30.
            Assert.Equal("41:00", row.MatchTime)
            Assert.Equal("15:30", row.MatchPlayerFieldTime)
        Next
    End Sub

    <Fact>
    Public Sub AlertsColourCellsUnlessTurnedOff()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        For q As Integer = 1 To 4
            player.Quarter(q).Time = 600
        Next
        ' A 10-minute quarter reaches both the 9-minute alert and the 8-minute warning; the
        ' expected Red shows the alert wins over the warning.
        player.Settings.Quarter(1).MinutesAlert = 9
        player.Settings.Quarter(1).MinutesWarning = 8
        ' A 10-minute warning against exactly 10 minutes played turns Yellow, so reaching the
        ' threshold is enough, while the 11-minute alert below is not reached and leaves
        ' Transparent.
        player.Settings.Quarter(2).MinutesWarning = 10
        player.Settings.Quarter(3).MinutesAlert = 11
        player.Settings.Quarter(3).PercentAlert = 100
        player.Settings.Quarter(3).PercentWarning = 90
        player.Settings.Quarter(4).PercentWarning = 100
        player.Settings.MinutesAlert = 40
        player.Settings.PercentAlert = 90

        For Each row As Object In {New MatchReport(match, player, "Home", False, True), New DetailedMatchReport(match, player, "Home", False, True)}
            Assert.Equal("Red", row.Q1PlayerFieldBackColour)
            Assert.Equal("Yellow", row.Q2PlayerFieldBackColour)
            Assert.Equal("Transparent", row.Q3PlayerFieldBackColour)
            ' Percent cells have a base colour of AntiqueWhite; the second quarter has no percent
            ' thresholds set, so it keeps that base despite 100% played.
            Assert.Equal("AntiqueWhite", row.Q2PlayerPercentBackColour)
            Assert.Equal("Red", row.Q3PlayerPercentBackColour)
            Assert.Equal("Yellow", row.Q4PlayerPercentBackColour)
            Assert.Equal("Red", row.MatchPlayerFieldBackColour)
            Assert.Equal("Red", row.MatchPlayerPercentBackColour)
        Next
        ' With the alert set to 0 the warning of 90 decides, so a zero threshold is not checked.
        player.Settings.PercentAlert = 0
        player.Settings.PercentWarning = 90
        For Each row As Object In {New MatchReport(match, player, "Home", False, True), New DetailedMatchReport(match, player, "Home", False, True)}
            Assert.Equal("Yellow", row.MatchPlayerPercentBackColour)
        Next
        ' showAlerts False drops every threshold colour and leaves base colours: Transparent for
        ' field cells, AntiqueWhite for quarter percent cells and LemonChiffon for the match
        ' percent cell.
        For Each row As Object In {New MatchReport(match, player, "Home", False, False), New DetailedMatchReport(match, player, "Home", False, False)}
            Assert.Equal("Transparent", row.Q1PlayerFieldBackColour)
            Assert.Equal("Transparent", row.Q2PlayerFieldBackColour)
            Assert.Equal("AntiqueWhite", row.Q3PlayerPercentBackColour)
            Assert.Equal("Transparent", row.MatchPlayerFieldBackColour)
            Assert.Equal("LemonChiffon", row.MatchPlayerPercentBackColour)
        Next
    End Sub

    <Theory>
    <InlineData(InjuryStatus.No, "AliceBlue", "Black")>
    <InlineData(InjuryStatus.Temporary, "Yellow", "Black")>
    <InlineData(InjuryStatus.Permanent, "#d21e1e", "White")>
    <InlineData(InjuryStatus.Retired, "MidnightBlue", "White")>
    Public Sub InjuryStatusGivesTheRowColours(ByVal status As InjuryStatus, ByVal backColour As String, ByVal foreColour As String)
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600)
        player.InjuryStatus = status

        ' Each of the five rows must map the injury status to the same pair of row colours.
        For Each row As Object In QuarterRows(match, player, "Home")
            Assert.Equal(backColour, row.BackColour)
            Assert.Equal(foreColour, row.ForeColour)
        Next
    End Sub

    <Fact>
    Public Sub BenchStartAddsAStarToThePlayersRotations()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.Quarter(1).Rotations = 2
        For q As Integer = 1 To 3
            AddSegment(player, q, PlayerTimelineType.StartedOnBench, 300)
            AddSegment(player, q, PlayerTimelineType.SubstitutedBackToMidfield, 300)
        Next
        ' Ann is on the team's starting bench in quarters 1 and 2 only, although her timeline
        ' starts on the bench in all three.
        match.HomeTeam.Quarter(1).StartingBench.Add(New MatchPlayerExtended With {.MatchID = player.MatchID})
        match.HomeTeam.Quarter(2).StartingBench.Add(New MatchPlayerExtended With {.MatchID = player.MatchID})

        For Each row As Object In {New MatchReport(match, player, "Home", False, True), New DetailedMatchReport(match, player, "Home", False, True)}
            ' Two rotations plus a starting-bench place give "2*".
            Assert.Equal("2*", row.Q1PlayerRotations)
            ' Zero rotations print nothing, so a bench start alone leaves just the star.
            Assert.Equal("*", row.Q2PlayerRotations)
            ' The third quarter's timeline also starts on the bench, but with no StartingBench
            ' entry the cell is empty, so the star follows the team's StartingBench list rather
            ' than the player's timeline.
            Assert.Equal("", row.Q3PlayerRotations)
        Next
    End Sub

    <Fact>
    Public Sub OtherTeamTypeLeavesTeamRotationsBlank()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        For q As Integer = 1 To 4
            match.HomeTeam.Quarter(q).Rotations = 4
            match.AwayTeam.Quarter(q).Rotations = 4
        Next

        ' "Neutral" matches neither side, so although both teams have four rotations a quarter
        ' none is shown, and the numeric match total is 0.
        For Each row As Object In QuarterRows(match, player, "Neutral")
            Assert.Equal("", row.Q1Rotations)
            Assert.Equal("", row.Q4Rotations)
            Assert.Equal(0, row.MatchRotations)
        Next
    End Sub

    <Fact>
    Public Sub DetailedMatchReportJoinsRunsIntoStints()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600)
        ' Midfield then attack are two field segments in a row and join into one stint of 200 +
        ' 100 = 300 seconds.
        AddSegment(player, 1, PlayerTimelineType.StartedOnMidfield, 200)
        AddSegment(player, 1, PlayerTimelineType.SubstitutedBackToAttack, 100)
        AddSegment(player, 1, PlayerTimelineType.SubstitutedBackToBench, 150)
        AddSegment(player, 1, PlayerTimelineType.SubstitutedBackToMidfield, 150)
        ' A zero-length bench segment at the end adds no bench stint, so only the 150-second stint
        ' is expected.
        AddSegment(player, 1, PlayerTimelineType.SubstitutedBackToBench, 0)

        Dim row As New DetailedMatchReport(match, player, "Home", False, True)

        ' Field stints are joined by vbCrLf: 05:00 for the first run, 02:30 for the midfield
        ' segment after the bench.
        Assert.Equal("05:00" & vbCrLf & "02:30", row.Q1PlayerFieldTime)
        Assert.Equal("02:30", row.Q1PlayerBenchTime)
    End Sub

    <Theory>
    <InlineData(1, "40:00 [100%]")>
    <InlineData(2, "35:00 [87%]")>
    <InlineData(3, "30:00 [75%]")>
    <InlineData(4, "25:00 [62%]")>
    Public Sub ProjectionsReportCountsPlayedQuartersAtTheirLength(ByVal currentQuarter As Integer, ByVal projected0 As String)
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600)
        match.CurrentQuarter = currentQuarter
        For q As Integer = 1 To currentQuarter - 1
            player.Quarter(q).Time = 300
        Next
        ' Quarters from the current one on are zeroed, so elapsed time is 600 for each earlier
        ' quarter only.
        For q As Integer = currentQuarter To 3
            match.Quarter(q).Time = 0
        Next

        ' Projected0 adds the whole unplayed part of 2400 seconds: for quarter 3, 600 played +
        ' 1200 left = 1800 = 30:00 at 75%; for quarter 2, 300 + 1800 = 2100 = 35:00, where 87.5%
        ' is expected as 87.
        Assert.Equal(projected0, New ProjectionsReport(player, match, 10).Projected0)
    End Sub

    <Fact>
    Public Sub GoalSummaryReportTotalsTheTeamsGoalLists()
        Dim player As MatchPlayer = Nothing
        Dim match As Match = NewMatchWithPlayer(player, 600, 600, 600, 600)
        player.MatchGoalsAgainst = 2
        For q As Integer = 1 To 4
            ' Four home goals with GoalFor False count against the home side and the one with
            ' GoalFor True counts for it; the away list plays no part in the home totals.
            match.HomeTeam.Quarter(q).GoalList.Add(New MatchTeamGoal With {.GoalFor = False})
        Next
        match.HomeTeam.Quarter(4).GoalList.Add(New MatchTeamGoal With {.GoalFor = True})
        match.AwayTeam.Quarter(1).GoalList.Add(New MatchTeamGoal With {.GoalFor = True})

        Dim row As New GoalSummaryReport(player, match, "Home")

        ' No goals for and 2 against: 0 − 2 × 6 = −12.
        Assert.Equal("-12 pts", row.Score)
        Assert.Equal(1, row.TotalGoaslFor)
        Assert.Equal(4, row.TotalGoalsAgainst)
        ' Team totals: 1 × 6 − 4 × 6 = −18.
        Assert.Equal("-18 pts", row.TotalScore)
    End Sub

#End Region

End Class
