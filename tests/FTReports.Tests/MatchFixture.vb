Imports FTLibrary

''' <summary>
''' Builds match input the way a tracking program fills FTLibrary: two named sides, the quarters'
''' times and players added to a side by MatchID.
''' </summary>
Friend Module MatchFixture

    Friend Function NewMatch(ByVal ParamArray quarterTimes() As Integer) As Match
        Dim match As New Match With {.League = "Amateur League", .Round = "5", .MatchDate = "2026-08-01", .Venue = "Central Oval", .Status = "Final"}
        match.HomeTeam.Name = "Lions"
        match.AwayTeam.Name = "Hawks"
        For q As Integer = 1 To quarterTimes.Length
            match.Quarter(q).Time = quarterTimes(q - 1)
        Next
        Return match
    End Function

    Friend Function AddPlayer(ByVal team As MatchTeam, ByVal matchID As Integer, ByVal number As String, ByVal firstName As String, ByVal lastName As String) As MatchPlayer
        Dim player As New MatchPlayer With {.ID = 100 + matchID, .MatchID = matchID, .Number = number, .FirstName = firstName, .LastName = lastName}
        team.Players.Add(matchID, player)
        Return player
    End Function

End Module
