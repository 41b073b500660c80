Imports System.Drawing
Imports System.IO
Imports FTLibrary
Imports FTReports
Imports Xunit

''' <summary>
''' The headers, the season rows, the goal list row and the EvvaDor rows, and the error paths they
''' rest on.
''' </summary>
Public Class HeaderAndSeasonTests

#Region "Reports"

    <Fact>
    Public Sub MatchHeaderNamesTheSidesAndReplacesTheRound()
        Dim match As Match = NewMatch(600)

        Dim header As New MatchHeader(match)

        Assert.Equal("Lions vs. Hawks", header.Title)
        Assert.Equal("Amateur League", header.League)
        Assert.Equal("5", header.Round)
        Assert.Equal("2026-08-01", header.MatchDate)
        Assert.Equal("Central Oval", header.Venue)
        Assert.Equal("Final", header.Status)
        match.NABCup = True
        ' NABCup replaces the round number. PracticeMatch, set while NABCup is still True, takes
        ' precedence and gives "Practice Match".
        Assert.Equal("NAB Challenge", New MatchHeader(match).Round)
        match.PracticeMatch = True
        Assert.Equal("Practice Match", New MatchHeader(match).Round)
        Assert.Equal("", New TeamHeader().Team)
    End Sub

    <Fact>
    Public Sub LogoHeaderSavesTheLogoOnceUnderLocalApplicationData()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim dataHome As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        ' On Unix, .NET resolves LocalApplicationData from XDG_DATA_HOME, so the logo is written
        ' inside this fresh temporary folder.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", folder)
        Try
            Dim logo As String = Path.Combine(folder, "LanmeRel", "Logos", "Lions.jpeg")

            Dim header As New LogoHeader("Lions")

            Assert.Equal("file://" & logo, header.LogoPath)
            Using image As Image = Image.FromFile(logo)
                ' The saved file is the embedded header image, checked here by its size.
                Assert.Equal(FTReports.My.Resources.LanmeRelHeader.Size, image.Size)
            End Using
            ' The file is overwritten and a second header is built; the text surviving shows that
            ' an existing logo is left in place.
            File.WriteAllText(logo, "kept")
            Dim again As New LogoHeader("Lions")
            Assert.Equal("kept", File.ReadAllText(logo))
        Finally
            ' The variable is restored and the folder removed so later tests see the usual
            ' location.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", dataHome)
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub PlayerSeasonReportShowsTotalsHalvesAndAverages()
        Dim season As New PlayerSeasonReport With {.TotalGames = 2}
        Dim played() As Integer = {900, 850, 800, 750}
        For q As Integer = 1 To 4
            season(q) = played(q - 1)
            season.TotalMatchQuarterTime(q) = 1200
        Next

        ' Played time totals 3300 seconds out of 4800, which is 68.75%. The fraction is dropped,
        ' so it reads "68%". The first half is 1750 of 2400, which is 72.9% and shows as 72.
        Assert.Equal("55:00 [68%]", season.TotalMatchTime)
        Assert.Equal("29:10 [72%]", season.Total1stHalfTime)
        Assert.Equal("25:50 [64%]", season.Total2ndHalfTime)
        ' Averages divide by TotalGames, 2 here: 3300/2 is 1650 seconds or 27:30. Q4 is 750/2,
        ' which is 375 seconds or 06:15, and 750 of 1200 is 62.5%, shown as 62.
        Assert.Equal("27:30 [68%]", season.AverageMatchTime)
        Assert.Equal("07:30 [75%]", season.AverageQ1Time)
        Assert.Equal("06:15 [62%]", season.AverageQ4Time)
        Assert.Equal("14:35 [72%]", season.Average1stHalfTime)
        Assert.Equal("12:55 [64%]", season.Average2ndHalfTime)
    End Sub

    <Fact>
    Public Sub PlayerSeasonMatchReportShowsEachQuarterAgainstItsMatchTime()
        Dim row As New PlayerSeasonMatchReport()
        Dim played() As Integer = {600, 600, 450, 0}
        For q As Integer = 1 To 4
            row(q) = played(q - 1)
            row.MatchQuarterTime(q) = 600
        Next

        Assert.Equal("10:00", row.Q1Time)
        Assert.Equal("100%", row.Q1Percent)
        Assert.Equal("07:30", row.Q3Time)
        Assert.Equal("75%", row.Q3Percent)
        Assert.Equal("00:00", row.Q4Time)
        Assert.Equal("0%", row.Q4Percent)
        ' 600+600+450+0 is 1650 seconds out of 2400, which is 68.75%, so the whole number is 68. A
        ' quarter with no time still gives "00:00" and "0%".
        Assert.Equal("27:30", row.MatchTime)
        Assert.Equal(68, row.MatchTimeInteger)
        Assert.Equal("68%", row.MatchPercent)
    End Sub

    <Fact>
    Public Sub SeasonPlayerReportRowsForARoundAndForAMatch()
        Dim match As Match = NewMatch(600, 600)
        Dim player As MatchPlayer = AddPlayer(match.HomeTeam, 1, "7", "Ann", "Smith")
        player.Quarter(1).Time = 600
        player.Quarter(2).Time = 300
        player.InjuryStatus = InjuryStatus.Permanent

        ' The cast picks the round-only constructor, which leaves Percentage unset and the
        ' background white.
        Dim roundRow As New SeasonPlayerReport(DirectCast(player, Player), "6")
        Dim matchRow As New SeasonPlayerReport(player, match)

        Assert.Equal("101", roundRow.ID)
        Assert.Equal("Smith, Ann", roundRow.Name)
        Assert.Equal("6", roundRow.Round)
        Assert.Null(roundRow.Percentage)
        Assert.Equal("White", roundRow.BackColour)
        Assert.Equal("Black", roundRow.ForeColour)
        Assert.Equal("5", matchRow.Round)
        ' 900 seconds played reads as 75, so this match totals 1200 seconds. The value has no
        ' percent sign because the constructor passes False.
        Assert.Equal("75", matchRow.Percentage)
        Assert.Equal("#d21e1e", matchRow.BackColour)
        Assert.Equal("White", matchRow.ForeColour)
    End Sub

    <Fact>
    Public Sub SeasonMatchRowsGiveResultRoundTimeAndRate()
        ' Each row is held as Object, so every call below is late-bound and needs the five classes
        ' to share member names. Time is given as seconds in text.
        For Each row As Object In {New SeasonMatchReport(), New SeasonQ1Report(), New SeasonQ2Report(), New SeasonQ3Report(), New SeasonQ4Report()}
            row.Team = "Lions"
            row.Opposition = "Hawks"
            row.RoundNumber = "5"
            row.Time = "2400"
            row.Rotations = 80

            Assert.Equal("Round 5 vs. Hawks", row.RoundName)
            Assert.Equal("40:00", row.Time)
            Assert.Equal("2 / Minute", row.Rate)
            row.Result = "Lions"
            Assert.Equal("Won", row.Result)
            Assert.Equal("LightGreen", row.ResultBackColour)
            row.Result = "Hawks"
            Assert.Equal("Lost", row.Result)
            Assert.Equal("LightCoral", row.ResultBackColour)
            ' "Draw" matches neither team name, so it falls through to Draw.
            row.Result = "Draw"
            Assert.Equal("Draw", row.Result)
            Assert.Equal("LemonChiffon", row.ResultBackColour)
        Next
    End Sub

    <Fact>
    Public Sub GoalListReportGivesDarkBackColoursWhiteText()
        Dim row As New GoalListReport With {.FieldBackColour = "Purple", .BenchBackColour = "blue"}

        ' Purple and Red give white text, while lower-case "blue" and an unset field give black.
        Assert.Equal("White", row.FieldForeColour)
        Assert.Equal("Black", row.BenchForeColour)
        row.BenchBackColour = "Red"
        Assert.Equal("White", row.BenchForeColour)
        Assert.Equal("Black", New GoalListReport().FieldForeColour)
    End Sub

    <Fact>
    Public Sub EvvaDorRowsFromAPlayerAndFromATeam()
        Dim player As New Player With {.ID = 101, .Number = "7", .FirstName = "Ann", .LastName = "Smith"}

        For Each row As Object In {New EvvaDor.HomeMatchReport(player, "Goals", "3", "Color [Red]", "Color [White]"),
                New EvvaDor.AwayMatchReport(player, "Goals", "3", "Color [Red]", "Color [White]")}
            Assert.Equal("101", row.ID)
            Assert.Equal("7", row.Number)
            Assert.Equal("Smith, Ann", row.Name)
            ' A colour given as "Color [Red]" reads back as the bare name "Red". Player rows use
            ' AliceBlue as the main background.
            Assert.Equal("Red", row.BackColour)
            Assert.Equal("White", row.ForeColour)
            Assert.Equal("AliceBlue", row.MainBackColour)
        Next
        Dim home As New EvvaDor.HomeMatchReport("Home", "Lions", "Score", "86", "Color [LightBlue]", "Color [Black]")
        Dim away As New EvvaDor.AwayMatchReport("Away", "Hawks", "Score", "78", "Color [Pink]", "Color [Black]")
        Assert.Equal("Lions", home.Name)
        Assert.Null(home.Number)
        Assert.Equal("LightBlue", home.BackColour)
        ' Team rows carry no Number. The home main background matches its own colour, while the
        ' away row uses LightPink with black text.
        Assert.Equal("LightBlue", home.MainBackColour)
        Assert.Equal("Pink", away.BackColour)
        Assert.Equal("LightPink", away.MainBackColour)
        Assert.Equal("Black", away.MainForeColour)
    End Sub

#End Region

#Region "Error paths"

    <Fact>
    Public Sub ShortTextsAndQuartersOutOfRange()
        ' Footer text too short to hold a date part makes PageFooterFormat throw
        ' ArgumentOutOfRangeException.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() FTLibrary.CalculationsModule.PageFooterFormat("2026-08"))
        Dim row As New PlayerSeasonMatchReport()
        ' This row's indexer rejects quarter 0 with an IndexOutOfRangeException.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() row(0) = 600)
        Dim season As New PlayerSeasonReport With {.TotalGames = 1}
        ' The season report accepts quarters 0 and 5 without error, but they count nowhere, so the
        ' total stays "00:00 [0%]".
        season(0) = 600
        season(5) = 600
        season.TotalMatchQuarterTime(5) = 600
        Assert.Equal("00:00 [0%]", season.TotalMatchTime)
        ' Colour text that is not in the "Color [Name]" form makes both EvvaDor team constructors
        ' throw ArgumentOutOfRangeException.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New EvvaDor.HomeMatchReport("Home", "Lions", "Score", "86", "Red", "Color [Black]"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New EvvaDor.AwayMatchReport("Away", "Hawks", "Score", "78", "Color [Pink]", "Black"))
    End Sub

#End Region

End Class
