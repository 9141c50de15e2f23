''' <summary>
''' Chinese calendar for one solar date: SolarInitDate sets the date, and the properties then give
''' the lunar month and day (ChineseLunisolarCalendar), the solar term falling on that day and the
''' solar holiday. The *Str functions give the Chinese names used in captions.
''' </summary>
Public Class UCnCalendar
    Private Shared ReadOnly mLunar As New System.Globalization.ChineseLunisolarCalendar
    Private Shared ReadOnly mStems As String = "甲乙丙丁戊己庚辛壬癸"
    Private Shared ReadOnly mBranches As String = "子丑寅卯辰巳午未申酉戌亥"
    Private Shared ReadOnly mAnimals As String = "鼠牛虎兔龙蛇马羊猴鸡狗猪"
    Private Shared ReadOnly mMonthNames() As String = {"", "正", "二", "三", "四", "五", "六", "七", "八", "九", "十", "冬", "腊"}
    ''' <summary>The 24 solar terms from 小寒 (early January) on, two to each solar month.</summary>
    Private Shared ReadOnly mTermNames() As String = {"小寒", "大寒", "立春", "雨水", "惊蛰", "春分", "清明", "谷雨", "立夏", "小满", "芒种", "夏至", _
        "小暑", "大暑", "立秋", "处暑", "白露", "秋分", "寒露", "霜降", "立冬", "小雪", "大雪", "冬至"}
    ''' <summary>Minutes from the year's 小寒 of 1900 (1900-01-06 02:05 UTC) to each term, for the mean tropical year.</summary>
    Private Shared ReadOnly mTermMinutes() As Integer = {0, 21208, 42467, 63836, 85337, 107014, 128867, 150921, 173149, 195551, 218072, 240693, _
        263343, 285989, 308563, 331033, 353350, 375494, 397447, 419210, 440795, 462224, 483532, 504758}
    Private Shared ReadOnly mHolidays() As String = {"0101元旦", "0214情人节", "0308妇女节", "0312植树节", "0401愚人节", "0501劳动节", "0504青年节", _
        "0601儿童节", "0701建党节", "0801建军节", "0910教师节", "1001国庆节", "1225圣诞节"}

    Private mDate As Date = Date.Today

    Public ReadOnly Property SolarYear() As Integer
        Get
            Return mDate.Year
        End Get
    End Property

    Public ReadOnly Property SolarMonth() As Integer
        Get
            Return mDate.Month
        End Get
    End Property

    Public ReadOnly Property SolarDay() As Integer
        Get
            Return mDate.Day
        End Get
    End Property

    ''' <summary>Lunar month 1-12; a leap month gives the number of the month it repeats.</summary>
    Public ReadOnly Property LunarMonth() As Integer
        Get
            Dim m As Integer = mLunar.GetMonth(mDate)
            Dim leap As Integer = mLunar.GetLeapMonth(mLunar.GetYear(mDate))
            If leap > 0 AndAlso m >= leap Then m -= 1
            Return m
        End Get
    End Property

    Public ReadOnly Property LunarDay() As Integer
        Get
            Return mLunar.GetDayOfMonth(mDate)
        End Get
    End Property

    ''' <summary>The solar term that falls on the date, or "".</summary>
    Public ReadOnly Property LunarTerm() As String
        Get
            For i As Integer = (mDate.Month - 1) * 2 To (mDate.Month - 1) * 2 + 1
                If TermDate(mDate.Year, i) = mDate Then Return mTermNames(i)
            Next
            Return ""
        End Get
    End Property

    ''' <summary>The solar holiday on the date, or "".</summary>
    Public ReadOnly Property SolarHoliday() As String
        Get
            Dim key As String = mDate.ToString("MMdd")
            For Each h As String In mHolidays
                If h.StartsWith(key) Then Return h.Substring(4)
            Next
            Return ""
        End Get
    End Property

    Public Sub SolarInitDate(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer)
        mDate = New Date(year, month, day)
    End Sub

    ''' <summary>The day of the given solar term (0 = 小寒) in the given year; the table is fitted to the UTC day.</summary>
    Private Shared Function TermDate(ByVal year As Integer, ByVal index As Integer) As Date
        Dim t As Date = New Date(1900, 1, 6, 2, 5, 0).AddMilliseconds(31556925974.7 * (year - 1900) + mTermMinutes(index) * 60000.0)
        Return t.Date
    End Function

    ''' <summary>Weekday of the date, e.g. 星期一.</summary>
    Public Function CNWeekDayStr() As String
        Return "星期" & "日一二三四五六".Substring(mDate.DayOfWeek, 1)
    End Function

    ''' <summary>Stem-branch name and animal of a year, e.g. 2026 gives 丙午马年.</summary>
    Public Function YearAttribute(ByVal year As Integer) As String
        Dim n As Integer = ((year - 4) Mod 60 + 60) Mod 60
        Return mStems.Substring(n Mod 10, 1) & mBranches.Substring(n Mod 12, 1) & mAnimals.Substring(n Mod 12, 1) & "年"
    End Function

    ''' <summary>Chinese name of a lunar month without 月: 正, 二 … 十, 冬, 腊.</summary>
    Public Function CNMonthStr(ByVal month As Integer) As String
        Return mMonthNames(month)
    End Function

    ''' <summary>Chinese name of a lunar day: 初一 … 初十, 十一 … 二十, 廿一 … 三十.</summary>
    Public Function CNDayStr(ByVal day As Integer) As String
        Dim digits As String = "十一二三四五六七八九"
        Select Case day
            Case 10 : Return "初十"
            Case 20 : Return "二十"
            Case 30 : Return "三十"
        End Select
        Return "初十廿三".Substring(day \ 10, 1) & digits.Substring(day Mod 10, 1)
    End Function
End Class
