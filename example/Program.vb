Imports System.Drawing
Imports FTLibrary
Imports FTReports

''' <summary>
''' The library's start: builds one small match with FTLibrary as a tracking program would, then
''' prints the report rows FTReports makes of it, one line a row.
''' </summary>
Module Program

    Sub Main()
        Dim match As New Match With {.League = "Amateur League", .Round = "5", .MatchDate = "2026-08-01", .Venue = "Central Oval", .Status = "Final", .CurrentQuarter = 4}
        match.HomeTeam.Name = "Lions"
        match.AwayTeam.Name = "Hawks"
        Dim homeScores() As Integer = {20, 12, 15, 9}
        Dim awayScores() As Integer = {14, 18, 15, 6}
        Dim colours() As Color = {Color.Gold, Color.Green}

        ' Three players a side: one plays the whole quarter, one is rotated off after 7:30 and one
        ' starts on the bench and comes on for the last 2:30.
        Dim home As List(Of MatchPlayer) = AddPlayers(match.HomeTeam, 1, {"7 Ann Smith", "12 Bea Brown", "21 Cat Green"})
        Dim away As List(Of MatchPlayer) = AddPlayers(match.AwayTeam, 4, {"3 Dee White", "8 Eve Black", "15 Fay Grey"})
        For q As Integer = 1 To 4
            match.Quarter(q).Time = 600
            match.HomeTeam.Quarter(q).Score = homeScores(q - 1)
            match.AwayTeam.Quarter(q).Score = awayScores(q - 1)
            For Each team As MatchTeam In {match.HomeTeam, match.AwayTeam}
                team.Quarter(q).Rotations = 1
                team.Quarter(q).RotationSpeed = 4.5D
            Next
            For Each players As List(Of MatchPlayer) In {home, away}
                AddQuarter(players(0), q, 600, 0, {PlayerTimelineType.StartedOnMidfield}, {600})
                AddQuarter(players(1), q, 450, 1, {PlayerTimelineType.StartedOnAttack, PlayerTimelineType.SubstitutedBackToBench}, {450, 150})
                AddQuarter(players(2), q, 150, 1, {PlayerTimelineType.StartedOnBench, PlayerTimelineType.SubstitutedBackToMidfield}, {450, 150})
            Next
            match.HomeTeam.Quarter(q).StartingBench.Add(New MatchPlayerExtended With {.MatchID = home(2).MatchID, .RotationColour = colours(1)})
            match.HomeTeam.Quarter(q).EndingBench.Add(New MatchPlayerExtended With {.MatchID = home(1).MatchID, .CurrentTime = 150, .RotationColour = colours(0)})
        Next
        ' The injury in the last quarter sends Brown to the bench.
        home(1).Quarter(4).Timeline(1).InjuryStatus = InjuryStatus.Temporary
        home(1).InjuryStatus = InjuryStatus.Temporary
        home(0).Settings.MinutesWarning = 30

        ' The first quarter's rotation: Brown off at 7:30, Green on.
        Dim offEntry As New MatchTeamTimeline With {.Type = PlayerTimelineType.SubstitutedBackToBench, .QuarterTime = 450, .MatchTime = 450,
            .Player = New MatchPlayerExtended With {.MatchID = home(1).MatchID, .CurrentTime = 450, .QuarterTime = 450, .MatchTime = 450, .RotationColour = colours(0)}}
        Dim onEntry As New MatchTeamTimeline With {.Type = PlayerTimelineType.SubstitutedBackToMidfield, .QuarterTime = 450, .MatchTime = 450,
            .Player = New MatchPlayerExtended With {.MatchID = home(2).MatchID, .CurrentTime = 450, .RotationColour = colours(1)}}

        For Each player As MatchPlayer In home
            PrintRow(New MatchReport(match, player, "Home", False, True))
        Next
        PrintRow(New DetailedMatchReport(match, home(1), "Home", False, True))
        PrintRow(New RotationsHeader(match, "Home"))
        PrintRow(New BenchFooter(match, "Home"))
        PrintRow(New RotationsQ1Report(offEntry, onEntry, match, "Home"))
        PrintRow(New PlayerQ1Timeline(home(1).Quarter(1).Timeline))
    End Sub

    ''' <summary>
    ''' Each entry reads "number first last"; MatchIDs count up from firstMatchID.
    ''' </summary>
    Private Function AddPlayers(ByVal team As MatchTeam, ByVal firstMatchID As Integer, ByVal entries() As String) As List(Of MatchPlayer)
        Dim players As New List(Of MatchPlayer)
        For Each entry As String In entries
            Dim parts() As String = entry.Split(" "c)
            Dim player As New MatchPlayer With {.ID = firstMatchID + players.Count, .MatchID = firstMatchID + players.Count, .Number = parts(0), .FirstName = parts(1), .LastName = parts(2)}
            team.Players.Add(player.MatchID, player)
            players.Add(player)
        Next
        Return players
    End Function

    ''' <summary>
    ''' Records a player's quarter: field time, rotations and the timeline segments in order.
    ''' </summary>
    Private Sub AddQuarter(ByVal player As MatchPlayer, ByVal q As Integer, ByVal time As Integer, ByVal rotations As Integer, ByVal types() As PlayerTimelineType, ByVal lengths() As Integer)
        player.Quarter(q).Time = time
        player.Quarter(q).Rotations = rotations
        player.Quarter(q).Position("Midfield").Time = time
        For i As Integer = 0 To types.Length - 1
            player.Quarter(q).Timeline.Add(New MatchPlayerTimeline With {.Type = types(i), .Length = lengths(i)})
        Next
    End Sub

    ''' <summary>
    ''' One line a row: the class name, then each property as Name=Value. Stints that a cell lists
    ''' on several lines are joined with " / ".
    ''' </summary>
    Private Sub PrintRow(ByVal row As Object)
        Dim cells = From p In row.GetType().GetProperties() Select String.Format("{0}={1}", p.Name, p.GetValue(row, Nothing)).Replace(vbCrLf, " / ")
        Console.WriteLine("{0}: {1}", row.GetType().Name, String.Join(" | ", cells))
    End Sub

End Module
