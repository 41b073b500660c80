Imports Xunit

''' <summary>
''' The formatting calls: src/CalculationsModule.vb, which the reports use, and
''' FTLibrary.CalculationsModule from src/FTLibrary/CalculationsModule.vb.
''' </summary>
Public Class CalculationsTests

    <Fact>
    Public Sub ReportCalculationsFormatMinutesPercentsAndRates()
        ' In the report module, the default call turns zero seconds into an empty string, while
        ' False gives "00:00". 3725 seconds is 62 minutes and 5 seconds.
        Assert.Equal("", FTReports.CalculationsModule.CalcMinutes(0))
        Assert.Equal("00:00", FTReports.CalculationsModule.CalcMinutes(0, False))
        Assert.Equal("62:05", FTReports.CalculationsModule.CalcMinutes(3725))
        Assert.Equal("66%", FTReports.CalculationsModule.CalcPercent(2, 3))
        Assert.Equal("34%", FTReports.CalculationsModule.CalcPercent(1, 3))
        ' Passing False drops the percent sign but keeps the same number as the default call.
        Assert.Equal("34", FTReports.CalculationsModule.CalcPercent(1, 3, False))
        Assert.Equal("0%", FTReports.CalculationsModule.CalcPercent(0, 600))
        ' 40 rotations over 1800 seconds is 40 per 30 minutes, about 1.33 per minute. False drops
        ' the " / Minute" suffix, and zero seconds gives "0.00 / Minute" instead of throwing.
        Assert.Equal("1.33 / Minute", FTReports.CalculationsModule.CalcRotationsRate(1800, 40))
        Assert.Equal("1.33", FTReports.CalculationsModule.CalcRotationsRate(1800, 40, False))
        Assert.Equal("0.00 / Minute", FTReports.CalculationsModule.CalcRotationsRate(0, 40))
    End Sub

    <Fact>
    Public Sub LibraryCalculationsFormatTexts()
        Assert.Equal("{Minutes}", FTLibrary.CalculationsModule.AlertFormat("Minutes"))
        Assert.Equal("Minutes - Alert does not exist.", FTLibrary.CalculationsModule.AlertDoesNotExistErrorMessage("Minutes"))
        Assert.Equal("Yes", FTLibrary.CalculationsModule.BoolToYesNo(True))
        Assert.Equal("No", FTLibrary.CalculationsModule.BoolToYesNo(False))
        ' The footer keeps the date part before the time, whether it is ten characters or nine,
        ' then adds five spaces and "Page ".
        Assert.Equal("2026-08-01     Page ", FTLibrary.CalculationsModule.PageFooterFormat("2026-08-01 14:05:00"))
        Assert.Equal("1/08/2026     Page ", FTLibrary.CalculationsModule.PageFooterFormat("1/08/2026 14:05:00"))
        ' Only a single digit gets a zero in front; two digits come back unchanged.
        Assert.Equal("05", FTLibrary.CalculationsModule.WithLeadingZero("5"))
        Assert.Equal("12", FTLibrary.CalculationsModule.WithLeadingZero("12"))
    End Sub

    <Fact>
    Public Sub LibraryCalculationsFormatMinutesPercentsAndAverages()
        ' In the library, True pads the minutes to two digits and False does not, so 125 seconds
        ' is "02:05" or "2:05".
        Assert.Equal("02:05", FTLibrary.CalculationsModule.CalcMinutes(125, True))
        Assert.Equal("2:05", FTLibrary.CalculationsModule.CalcMinutes(125, False))
        Assert.Equal("00:45", FTLibrary.CalculationsModule.CalcMinutes(45, True))
        Assert.Equal("0:45", FTLibrary.CalculationsModule.CalcMinutes(45, False))
        Assert.Equal("62:05", FTLibrary.CalculationsModule.CalcMinutes(3725, True))
        Assert.Equal("67%", FTLibrary.CalculationsModule.CalcPercent(2, 3, False))
        ' With True, a zero part gives an empty string, and a zero whole gives "0%" instead of
        ' failing. Numeric text such as "45" of "60" works as well.
        Assert.Equal("", FTLibrary.CalculationsModule.CalcPercent(0, 60, True))
        Assert.Equal("0%", FTLibrary.CalculationsModule.CalcPercent(5, 0, False))
        Assert.Equal("50% ()", FTLibrary.CalculationsModule.CalcPercent(30, 0, 60, True))
        Assert.Equal("75%", FTLibrary.CalculationsModule.CalcPercent("45", "60", False))
        Assert.Equal("3.5", FTLibrary.CalculationsModule.CalcAverage(7, 2))
        ' 7 over 2 gives "3.5", and a zero total gives an empty string.
        Assert.Equal("", FTLibrary.CalculationsModule.CalcAverage(0, 2))
    End Sub

End Class
