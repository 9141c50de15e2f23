''' <summary>The lunar date, solar term and holiday of the main window's caption.</summary>
Public Class UCnCalendarTests

    <Fact>
    Public Sub LunarDateOfALeapMonthDayAndTheYearsName()
        Dim c As New UCnCalendar
        ' Each SolarInitDate call sets the instance to a new solar date, so one calendar serves
        ' every check. The assertions after it read that date's lunar month and day, the year's
        ' name and the weekday.
        c.SolarInitDate(2025, 8, 20)
        Assert.Equal(6, c.LunarMonth)
        Assert.Equal("廿七", c.CNDayStr(c.LunarDay))
        Assert.Equal("乙巳蛇年", c.YearAttribute(c.SolarYear))
        c.SolarInitDate(2026, 2, 17)
        Assert.Equal("正", c.CNMonthStr(c.LunarMonth))
        Assert.Equal("初一", c.CNDayStr(c.LunarDay))
        Assert.Equal("星期二", c.CNWeekDayStr())
    End Sub

    <Fact>
    Public Sub SolarTermAndHolidayFallOnTheirDaysOnly()
        Dim c As New UCnCalendar
        c.SolarInitDate(2024, 12, 21)
        Assert.Equal("冬至", c.LunarTerm)
        c.SolarInitDate(2025, 4, 4)
        Assert.Equal("清明", c.LunarTerm)
        ' The day after a term gives an empty LunarTerm, not the term before it. SolarHoliday
        ' likewise gives an empty string on 2 October.
        c.SolarInitDate(2025, 4, 5)
        Assert.Equal("", c.LunarTerm)
        c.SolarInitDate(2025, 10, 1)
        Assert.Equal("国庆节", c.SolarHoliday)
        c.SolarInitDate(2025, 10, 2)
        Assert.Equal("", c.SolarHoliday)
    End Sub
End Class
