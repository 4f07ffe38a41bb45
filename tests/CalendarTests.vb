''' <summary>Rules of the calendar library, called as the program's own code calls them.</summary>
Public Class CalendarTests

    ''' <summary>
    ''' In each case the Hebrew month numbers count from Tishrei. So month 7 is Nisan in the common
    ''' year 5786 but Adar II in the leap year 5784, and the month-name check on 24 Mar 2024
    ''' confirms it.
    ''' </summary>
    <Theory>
    <InlineData(2026, 9, 12, 5787, 1, 1, "תשרי")>
    <InlineData(2026, 4, 2, 5786, 7, 15, "ניסן")>
    <InlineData(2024, 3, 24, 5784, 7, 14, "אדר ב'")>
    Public Sub CivilAndHebrewDatesMatchBothWays(y As Short, m As Short, d As Short, hy As Short, hm As Short, hd As Short, Month As String)
        Dim H = CivilDateToHebrew_Date(CivilDate(y, m, d, 12), 2)
        Assert.Equal({hy, hm, hd}, {H.Year, H.Month, H.Day})
        Assert.Equal(Month, HebMonthName(hy, hm))
        Dim JD As Double
        HDTNJD(JD, 2, 0, hy, hm, hd, 12)
        Dim C = JdToCivilDate(JD, 2)
        Assert.Equal({y, m, d}, {C.Year, C.Month, C.Day})
    End Sub

    <Fact>
    Public Sub LeapYearsFollowTheNineteenYearCycle()
        ' The range 5777..5795 is one full 19-year cycle. 5777 is position 1 because 5776 = 19 ×
        ' 304. The listed years are therefore positions 3, 6, 8, 11, 14, 17 and 19, seven leap
        ' years in all.
        Dim Years = Enumerable.Range(5777, 19)
        Assert.Equal({5779, 5782, 5784, 5787, 5790, 5793, 5795}, Years.Where(Function(y) IsLeap(y)))
        For Each y In Years
            ' A leap year is the common length plus a 30-day month, so the allowed sets 353–355
            ' and 383–385 differ by exactly 30.
            Assert.Contains(CInt(YearDaysCount(y)), If(IsLeap(y), {383, 384, 385}, {353, 354, 355}))
        Next
    End Sub

    <Theory>
    <InlineData(15, "ט""ו")>
    <InlineData(16, "ט""ז")>
    Public Sub HebrewDayNumeralsRoundTrip(n As Integer, Numeral As String)
        ' 15 and 16 are the numerals written as 9+6 and 9+7 rather than 10+5 and 10+6, which makes
        ' them the cases a plain tens-and-units rule would get wrong.
        Assert.Equal(Numeral, Gim(n))
        Assert.Equal(n, CInt(ArcGimNoElef(Gim(n))))
        ' A table range is written without marks and read back as month * 100 + day.
        Assert.Equal(700 + n, CInt(convertMonthAndDayToNumber(5786, "ניסן", Gim(n, False), "Hebrew")))
    End Sub

    <Theory>
    <InlineData(2026, 3, 13, "חול&חג-שבת", 0)>
    <InlineData(2025, 9, 22, "חול&חג-שבת", 0)>
    <InlineData(2026, 3, 12, "חול&חול", -1)>
    Public Sub EveOfShabbatOrRoshHashanaRingsTheFridayColumn(y As Short, m As Short, d As Short, Kind As String, Found As Integer)
        ' The application is started before any place data or settings are read below.
        TestApp.Main()
        Dim Jer = PlaceDataByNumber(0)
        Dim Day = CivilDate(y, m, d, 10)
        ' Friday 13 Mar 2026 and 22 Sep 2025, the eve of Rosh Hashana 5786, are expected to share
        ' one kind, while Thursday 12 Mar gets a different one.
        Assert.Equal(Kind, Chag_Shabat_By_CivilDate(CivilDateToJD(Day, Jer.nTimeZone), Jer))
        ' DvEvents and the setting are shared state, so they are kept here and put back in the
        ' Finally block.
        Dim KeptDv = DvEvents, KeptEve = pSettings.ErevChagAsErevShabt
        Try
            ' One event all day long, on the Friday column only.
            Dim Dt = modEvents.CreateNewTable("Eve")
            Dim Dr = modEvents.NewDataRowEvent(Dt, True, "Relays")
            For i = 1 To 7
                Dr(i.ToString) = (i = 6)
            Next
            Dr(Ev_Start) = TimeSpan.Zero
            ' 86399 seconds is one second short of 24 hours, so an event starting at 00:00 covers
            ' the whole day.
            Dr(Ev_Duration_Time) = "86399"
            Dt.Rows.Add(Dr)
            DvEvents = Dt.DefaultView
            pSettings.ErevChagAsErevShabt = True
            ' Found is the index of the first enabled event, 0 for the single row, or -1 when no
            ' event applies that day.
            Assert.Equal(Found, GetFirstEnableEvent(Day, Jer, "Hebrew", False))
        Finally
            DvEvents = KeptDv
            pSettings.ErevChagAsErevShabt = KeptEve
        End Try
    End Sub

    <Theory>
    <InlineData(2026, 9, 14, "אלול", "כה", "תשרי", "ה", True)>
    <InlineData(2026, 9, 22, "אלול", "כה", "תשרי", "ה", False)>
    <InlineData(2024, 3, 24, "אדר", "א", "אדר", "ל", True)>
    <InlineData(2024, 2, 23, "אדר", "א", "אדר", "ל", False)>
    Public Sub TableIsChosenByItsHebrewRange(y As Short, m As Short, d As Short, M1 As String, D1 As String, M2 As String, D2 As String, Chosen As Boolean)
        Dim KeptDt = DtEventsTables, KeptDv = DvEventsTables
        Try
            DtEventsTables = modEventsTables.CreateNewTable("EventsTables")
            Dim Dr = modEventsTables.NewDataRowEvent("Range", "Hebrew")
            Dr(Et_MonthNameStart) = M1 : Dr(Et_DayStart) = D1
            Dr(Et_MonthNameEnd) = M2 : Dr(Et_DayEnd) = D2
            DtEventsTables.Rows.Add(Dr)
            DvEventsTables = DtEventsTables.DefaultView
            ' As ucMain does for the calendar's day: the Hebrew date, then the table for it.
            Dim H = CivilDateToHebrew_Date(CivilDate(y, m, d, 10), 2)
            ' 0 is the row index of the only table, and No_Suitable_Table is expected when the
            ' date falls outside its range.
            Assert.Equal(If(Chosen, 0, No_Suitable_Table), Get_Suitable_Table(H))
        Finally
            DtEventsTables = KeptDt
            DvEventsTables = KeptDv
        End Try
    End Sub

    <Theory>
    <InlineData(2024, 12, 21, 0, "06:35", "16:39")>
    <InlineData(2024, 6, 21, 1, "05:34", "19:48")>
    Public Sub SunriseAndSunsetInJerusalemWithinTwoMinutes(y As Short, m As Short, d As Short, Summer As Short, Rise As String, SetT As String)
        Dim Jer = PlaceDataByNumber(0)
        Jer.nSummer = Summer
        ' The same offset builds the noon JD and turns the results back into local clock times, so
        ' the two stay consistent.
        Dim Offset = Jer.nTimeZone + Jer.nSummer
        Dim JD = CivilDateToJD(CivilDate(y, m, d, 12), Offset)
        For Each t In {(Real_Sunrise_or_sunset(Jer, JD, Av_Sunrise), Rise), (Real_Sunrise_or_sunset(Jer, JD, Av_Sunset), SetT)}
            Dim Local = JdToDate(t.Item1, Offset)
            ' The date is checked first, because a result on the wrong day could still have a time
            ' of day within two minutes.
            Assert.Equal(New Date(y, m, d), Local.Date)
            Assert.InRange(Math.Abs((Local.TimeOfDay - TimeSpan.Parse(t.Item2)).TotalMinutes), 0, 2)
        Next
    End Sub

    <Fact>
    Public Sub RealSunsetTakesItsCorrectionAtTheSunsetAzimuth()
        Dim Jer = PlaceDataByNumber(0)
        Dim JD = CivilDateToJD(CivilDate(2024, 6, 21, 12), Jer.nTimeZone)
        Dim Plain = Real_Sunrise_or_sunset(Jer, JD, Av_Sunset)
        ' 60 s for each azimuth of the western half of the sky, none in the eastern half.
        Jer.Seconds_addition_to_Sunset = String.Join(" ", Enumerable.Range(0, 720).Select(Function(i) (i / 2).ToString & "=" & If(i > 360, 60, 0)))
        Assert.InRange((Real_Sunrise_or_sunset(Jer, JD, Av_Sunset) - Plain) * 86400, 59.5, 60.5)
    End Sub

    ''' <summary>Weeks from Sunday as the framework's calendar counts them; days before week 1 are week 0.</summary>
    <Theory>
    <InlineData(Globalization.CalendarWeekRule.FirstDay)>
    <InlineData(Globalization.CalendarWeekRule.FirstFullWeek)>
    <InlineData(Globalization.CalendarWeekRule.FirstFourDayWeek)>
    Public Sub WeekNumbersFollowTheWeekRule(Rule As Globalization.CalendarWeekRule)
        Dim Cal = Globalization.CultureInfo.InvariantCulture.Calendar
        For n = 0 To 7 * 366
            Dim d = #1/1/2024#.AddDays(n)
            Dim W = Cal.GetWeekOfYear(d, Rule, DayOfWeek.Sunday)
            ' 1 Jan 2028 is a Saturday. Under FirstFullWeek the framework gives it the previous
            ' year's last week (52 or 53), and it is mapped to week 0 here.
            If d.Month = 1 AndAlso W > 50 Then W = 0
            Assert.Equal(W, CInt(GetWeekNumber(CivilDate(d.Year, d.Month, d.Day, 12), Rule)))
        Next
    End Sub

    <Fact>
    Public Sub ChumashNamesTheWeeksPortionAndItsDay()
        ' Monday 25 May 2026, in Israel: the portion of Shabbat 30 May, its second day.
        Assert.Equal("חומש, בהעלתך שני עם פרש^י", Chumash(New Date(2026, 5, 25, 12, 0, 0), PlaceDataByNumber(0), 1))
    End Sub

    <Theory>
    <InlineData(2026, 3, 14, 0, "ויקהל-פקודי")>
    <InlineData(2026, 5, 23, 0, "נשא")>
    <InlineData(2026, 5, 23, 17, "שבועות")>
    <InlineData(2026, 5, 30, 17, "נשא")>
    Public Sub WeeklyPortionInAndOutsideIsrael(y As Short, m As Short, d As Short, Place As Short, Portion As String)
        Dim TP = PlaceDataByNumber(Place)
        Assert.Equal(If(Place = 0, "Israel", "Europe"), TP.sRegion)
        Dim H = CivilDateToHebrew_Date(CivilDate(y, m, d, 12), TP.nTimeZone)
        ' Place 17 lies outside Israel, where the second day of Shavuot falls on Shabbat 23 May,
        ' so Naso moves to 30 May there.
        Assert.Equal(Portion, Parasha(H, IsChool(TP)))
    End Sub

    <Fact>
    Public Sub MoladOfTishrei5786()
        ' Monday 22 Sep 2025, 12:10 and 7 chalakim: 18 hours and 187 parts after Sunday 6 pm.
        Dim DayWeek, Hours, Parts As Integer, JD As Double
        ' There are 1080 parts to an hour, so 18 parts make a minute, and 187 parts = 10 × 18 + 7.
        ' Together with 18 hours after Sunday 6 pm, that gives Monday 12:10 and 7.
        MoladLuah(5786, 1, DayWeek, Hours, Parts, JD)
        Assert.Equal({2, 18, 187}, {DayWeek, Hours, Parts})
        Assert.Equal("Molad Tishrei" & vbCrLf & "Monday 12:10 and 7 chalakim", MoladString(5786, 1, LanguageField.LoazEnglish, False))
    End Sub
End Class
