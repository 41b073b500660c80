Imports FTLibrary
Imports FTReports
Imports Xunit

Public Class MatchReportTests

    <Fact>
    Public Sub ShowsQuarterTimeFieldTimeAndPercent()
        Dim match As Match = NewMatch(600, 600, 600, 600)
        Dim player As MatchPlayer = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")
        AddPlayer(match.AwayTeam, 2, "9", "Bob", "Jones").Quarter(1).Time = 600
        player.Quarter(1).Time = 450

        Dim row As New MatchReport(match, player, "Home", False, True)

        Assert.Equal("10:00", row.Q1Time)
        Assert.Equal("07:30", row.Q1PlayerFieldTime)
        Assert.Equal("75%", row.Q1PlayerPercent)
    End Sub

End Class
