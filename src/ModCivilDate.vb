' Converts between civil calendar dates and Julian Day numbers, then turns day numbers into
' display text: civil and Hebrew dates, times of day, astronomy events and study schedules. LDTNJD
' and NJDTLD are the core pair. LDTNJD picks JDj or JDg by the October 1582 cutoff and shifts by
' the local hour minus the zone offset; NJDTLD rounds the shifted day number back to year, month,
' day and local hours. The Date and Civil_Date wrappers, JdToDay and the summer-time rules are
' built on these two. JdToZman takes a "Group/Option" string, splits it at the slash and routes
' the day number to JdToZmanCivil, JdToZmanHebrew, the Tokatzinski table, astronomy searches, time
' formatting or study schedules; some of those branches call JdToZman again with a narrower
' option. Shared state is small: myCal gives week numbers that do not depend on the culture, and
' Static locals keep AutoSummerTime's working values and Tokatzinski's table between calls, the
' table being filled on the first call.
Option Strict Off
Public Module ModCivilDate
    Dim P As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' The invariant culture's Gregorian calendar, used only by the "Weeks numbers" option so the
    ''' week count does not follow the user's culture settings.
    ''' </summary>
    Dim myCal As Globalization.Calendar = Globalization.CultureInfo.InvariantCulture.Calendar
    Friend dtDescriptionDictionary As New DataTable
    ''' <summary>
    ''' Julian Day of a Date read as local time in the given zone. The function's own result
    ''' variable is handed ByRef to LDTNJD, which fills it, and a tiny 1e-10 hours is added to the
    ''' time of day first.
    ''' </summary>
    Public Function DateToJD(ByVal MyDate As Date, ByVal TimeZone As Single) As Double
        Dim hrs As Double = MyDate.TimeOfDay.TotalHours
        LDTNJD(DateToJD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, hrs + 0.0000000001)

    End Function
    ''' <summary>
    ''' Same conversion for a Civil_Date using its fractional Hours. The Summer argument is 0, so
    ''' any daylight offset must already be folded into TimeZone, for example the sum from Tz_Sm.
    ''' </summary>
    Public Function CivilDateToJD(ByVal MyDate As CSS.Civil_Date, ByVal TimeZone As Single) As Double
        LDTNJD(CivilDateToJD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
    End Function
    ''' <summary>
    ''' Weekday (1 Sunday to 7 Saturday) of a civil date. LDTNJD subtracts TimeZone/24 and JdToDay
    ''' adds it back, so the local date survives the round trip. Example: 2000-01-01 at 12:00, zone
    ''' 2, gives 2451544.5 + 10/24 = 2451544.9167. JdToDay takes Int(2451544.9167 - 0.5 + 2/24) =
    ''' 2451544, and (2451544 - 4) Mod 7 = 0 is reported as 7, a Saturday.
    ''' </summary>
    Public Function CivilDateToDay(ByVal MyDate As CSS.Civil_Date, ByVal TimeZone As Single) As Int16
        Dim JD As Double
        LDTNJD(JD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
        Return JdToDay(JD, TimeZone)

    End Function
    ''' <summary>
    ''' Builds a heading from the Hebrew-language civil month names of the first and last shown
    ''' days. It gives one name when both days fall in the same month and "first - last" when they
    ''' differ. No return type is declared, so under Option Strict Off the String comes back typed
    ''' as Object.
    ''' </summary>
    Public Function CivilMonthTitle(ByVal FirstDayCivilDate As CSS.Civil_Date, ByVal LastDayCivilDate As CSS.Civil_Date)
        Dim MonthTitleStartStr As String = LangLoaziMonthName(FirstDayCivilDate.Month, modLanguage.LanguageField.LoazHebrew)
        Dim MonthTitleEndStr As String


        MonthTitleEndStr = LangLoaziMonthName(LastDayCivilDate.Month, modLanguage.LanguageField.LoazHebrew)
        If MonthTitleStartStr <> MonthTitleEndStr Then MonthTitleStartStr = MonthTitleStartStr & " - " & MonthTitleEndStr
        Return MonthTitleStartStr
    End Function
    ''' <summary>
    ''' Adds a possibly fractional number of days; the fraction carries into Hours. The date is
    ''' converted with zone 0 in both directions, so no offset is applied. Example: 2000-02-28 at
    ''' 12h plus 2 lands on 2000-03-01, because JDg counts 29 February in the leap year 2000. The
    ''' Object holding 0 is converted to Single at each call.
    ''' </summary>
    Public Function AddDaysToCivilDate(ByVal MyDate As CSS.Civil_Date, ByVal AddDays As Single) As CSS.Civil_Date

        Dim JD As Double
        Dim TimeZone As Object = 0
        LDTNJD(JD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
        JD = JD + AddDays
        AddDaysToCivilDate = JdToCivilDate(JD, TimeZone)


    End Function
    ''' <summary>
    ''' Adds months by plain arithmetic on the Month field. Day and Hours pass through unchanged and
    ''' nothing checks that the day exists in the new month, so 31 January plus 1 gives month 2 with
    ''' day 31.
    ''' </summary>
    Public Function AddMonthsToCivilDate(ByVal MyDate As CSS.Civil_Date, ByVal AddMonths As Single) As CSS.Civil_Date


        Dim TimeZone As Object = 0

        ' CShort rounds the Single sum to a whole month, so a fractional AddMonths such as 1.4
        ' counts as 1.
        MyDate.Month = CShort(MyDate.Month + AddMonths)



        ' One wrap of twelve is applied in either direction: month 11 plus 3 gives 14, stored as
        ' month 2 of the next year. An offset past a full year, such as month 1 plus 25, leaves
        ' month 14.
        Select Case MyDate.Month
            Case Is <= 0
                MyDate.Month = MyDate.Month + 12
                MyDate.Year = MyDate.Year - 1


            Case Is > 12
                MyDate.Month = MyDate.Month - 12
                MyDate.Year = MyDate.Year + 1


        End Select
        Return MyDate


    End Function
    ''' <summary>
    ''' Combined offset in hours of the place's standard zone and its summer setting. This is the
    ''' form the conversion calls take as TimeZone when their Summer argument is 0.
    ''' </summary>
    Friend Function Tz_Sm(ByVal TP As CSS.PlaceProperties) As Single
        Tz_Sm = TP.nTimeZone + TP.nSummer
    End Function
    ''' <summary>
    ''' Works through the day-of-year number. D is summed from the known table's month lengths, then
    ''' the other table is walked month by month until its running total reaches D. Example for
    ''' 2001, OldToNew True, old date 3/1: D = 31 + 28 + 1 = 60. The new months run 31, 30, so the
    ''' walk stops in month 2 and gives the new date 2/29.
    ''' </summary>
    Friend Sub NewLdate(ByVal Lyear As Int16, ByRef OldMonth As Int16, ByRef OldDay As Int16, ByRef NewMonth As Int16, ByRef NewDay As Int16, ByRef OldToNew As Boolean)
        ' Converts a day of the year between two month tables.
        ' If OldToNew = True the old date is known and the new date is calculated,
        ' else the new date is known and the old date is calculated.
        '==================================================================================================
        Dim mn(12) As Int16, jj(12) As Int16, MonthDaysStr As String
        Dim i As Int16, D As Int16, k1 As Int16, d4 As Boolean
        '====================================================================
        ' mn = number of days in each month of the old table
        ' jj = number of days in each month of the new table
        '====================================================================
        MonthDaysStr = "31 28 31 30 31 30 31 31 30 31 30 31 "
        For i = 1 To 12
            ' Reads the two-digit month length from the fixed-width list, three characters per
            ' month, so month 2 starts at character 4.
            k1 = Val(Mid(MonthDaysStr, i * 3 - 2, 2))
            If i = 2 Then
                ' Gregorian leap rule in three overriding steps: divisible by 4 gives 29, by 100
                ' resets to 28, by 400 restores 29. So 1900 gets 28 and 2000 gets 29.
                d4 = (Lyear Mod 4 = 0) : If d4 Then k1 = 29
                d4 = (Lyear Mod 100 = 0) : If d4 Then k1 = 28
                d4 = (Lyear Mod 400 = 0) : If d4 Then k1 = 29
            End If
            mn(i) = CInt(k1)
        Next i
        For i = 1 To 12
            ' Mod binds tighter than +, so this is 30 + (i Mod 2): odd months get 31 and even
            ' months 30, which alone would total 366 days.
            k1 = 30 + i Mod 2
            ' Month 11 is trimmed to 30 in common years and kept at 31 in leap years, so both
            ' tables hold 365 or 366 days alike and any day of the year maps across.
            If i = 11 Then
                k1 = 30
                d4 = (Lyear Mod 4 = 0) : If d4 Then k1 = 31
                d4 = (Lyear Mod 100 = 0) : If d4 Then k1 = 30
                d4 = (Lyear Mod 400 = 0) : If d4 Then k1 = 31
            End If
            jj(i) = CInt(k1)
        Next i
        '====================================================================
        'D = days from the start of the year
        'k1 = days from the start of the year up to the found month
        '====================================================================
        k1 = 0
        ' Under Option Strict Off the Boolean is compared as a number here, so False takes this
        ' branch and the old date is derived from the new one.
        If OldToNew = 0 Then
            D = 0
            For i = 1 To NewMonth - 1
                D = D + jj(i)
            Next i
            D = D + NewDay
            i = 0 : k1 = 0
            ' Stops at the first month whose end reaches D; k1 then holds the days of all earlier
            ' months. A D larger than the year's total moves i past 12 and fails on the array
            ' bound.
            Do Until k1 + mn(i + 1) >= D
                i = i + 1 : k1 = k1 + mn(i)
            Loop
            OldMonth = i + 1 : OldDay = D - k1
        ElseIf OldToNew = True Then
            D = 0
            For i = 1 To OldMonth - 1
                D = D + mn(i)
            Next i
            D = D + OldDay
            i = 0
            Do Until k1 + jj(i + 1) >= D
                i = i + 1 : k1 = k1 + jj(i)
            Loop
            NewMonth = i + 1 : NewDay = D - k1
        End If
    End Sub
    ''' <summary>
    ''' Fills a Civil_Date from its four parts without checking them, so a value such as month 13
    ''' passes through unchanged.
    ''' </summary>
    Public Function CivilDate(ByVal Year As Int16, ByVal Month As Int16, ByVal Day As Int16, ByVal Hrs As Double) As CSS.Civil_Date
        CivilDate.Year = Year
        CivilDate.Month = Month
        CivilDate.Day = Day
        CivilDate.Hours = Hrs
    End Function
    ''' <summary>
    ''' Converts a day number to a local Date. The hours from NJDTLD already include TimeZone, so
    ''' midnight of the found date plus TimeHour is the local time.
    ''' </summary>
    Public Function JdToDate(ByVal JD As Double, ByVal TimeZone As Single) As Date
        Dim TimeHour As Single
        Dim y As Int16, m As Int16, d As Int16
        ' Any runtime error jumps to L0 and yields 9999-09-09. One case: after an out-of-range JD,
        ' NJDTLD leaves y, m and d at 0, and New Date(0, 0, 0) then throws.
        On Error GoTo L0
        NJDTLD(JD, TimeZone, 0, y, m, d, TimeHour)
        Dim LocalDate As New Date(y, m, d)
        With LocalDate
            Return .AddHours(TimeHour)
        End With


L0:
        JdToDate = New Date(9999, 9, 9)

        Return JdToDate

    End Function
    ''' <summary>
    ''' Civil_Date counterpart of JdToDate. CivilDate does no checking, so the L0 result (9999, 9, 9
    ''' at 12h) comes only from an error raised inside the conversion, such as a year outside Int16.
    ''' After an early exit from NJDTLD the zero parts are returned as they are.
    ''' </summary>
    Public Function JdToCivilDate(ByVal JD As Double, ByVal TimeZone As Single) As CSS.Civil_Date
        Dim TimeHour As Single
        Dim y, m, d As Int16
        On Error GoTo L0
        NJDTLD(JD, TimeZone, 0, y, m, d, TimeHour)
        Return CivilDate(y, m, d, TimeHour)
L0:
        Return CivilDate(9999, 9, 9, 12)

    End Function

    ''' <summary>
    ''' Decimal hours of the time of day with milliseconds ignored: 13:30:36 gives 13 + 0.5 + 0.01 =
    ''' 13.51.
    ''' </summary>
    Public Function Date_To_Hour(ByVal D As Date) As Single
        Return D.Hour + D.Minute / 60 + D.Second / 3600
    End Function

    ''' <summary>
    ''' Maps the JdToDay numbering (1 Sunday to 7 Saturday) to a day name in the chosen language;
    ''' the Select works on i - 1, so its cases are 0 to 6. Outside 1 to 7, the English, Farsi and
    ''' default branches return a fixed fallback text. The German branch has no Case Else and keeps
    ''' the empty string set on entry.
    ''' </summary>
    Public Function WeekDayNameLang(ByVal i As Int16, ByVal MyLanguage As Byte) As String
        WeekDayNameLang = ""
        Select Case MyLanguage
            Case modLanguage.LanguageField.LoazEnglish
                Select Case i - 1
                    Case 0 : WeekDayNameLang = "Sunday"
                    Case 1 : WeekDayNameLang = "Monday"
                    Case 2 : WeekDayNameLang = "Tuesday"
                    Case 3 : WeekDayNameLang = "Wednesday"
                    Case 4 : WeekDayNameLang = "Thursday"
                    Case 5 : WeekDayNameLang = "Friday"
                    Case 6 : WeekDayNameLang = "Saturday "
                    Case Else : WeekDayNameLang = "אין" 'name for day 0
                End Select
            Case modLanguage.LanguageField.LoazFarsi
                Select Case i - 1
                    Case 0 : WeekDayNameLang = "یکشنبه"
                    Case 1 : WeekDayNameLang = "دوشنبه"
                    Case 2 : WeekDayNameLang = "سه شنبه"
                    Case 3 : WeekDayNameLang = "چهارشنبه"
                    Case 4 : WeekDayNameLang = "پنجشنبه"
                    Case 5 : WeekDayNameLang = "جمعه"
                    Case 6 : WeekDayNameLang = "شبات"
                    Case Else : WeekDayNameLang = "אין" 'name for day 0
                End Select
            Case modLanguage.LanguageField.LoazGerman
                Select Case i - 1
                    Case 0 : WeekDayNameLang = "זונטאג"
                    Case 1 : WeekDayNameLang = "מאנטאג"
                    Case 2 : WeekDayNameLang = "דינסטאג"
                    Case 3 : WeekDayNameLang = "מיטוואך"
                    Case 4 : WeekDayNameLang = "דאנערשטאג"
                    Case 5 : WeekDayNameLang = "פרייטאג"
                    ' GM turns the ^ in the literal into a double-quote character.
                    Case 6 : WeekDayNameLang = GM("שב^ק")
                End Select
            Case Else
                Select Case i - 1
                    Case 0 : WeekDayNameLang = "ראשון"
                    Case 1 : WeekDayNameLang = "שני"
                    Case 2 : WeekDayNameLang = "שלישי"
                    Case 3 : WeekDayNameLang = "רביעי"
                    Case 4 : WeekDayNameLang = "חמישי"
                    Case 5 : WeekDayNameLang = "שישי"
                    Case 6 : WeekDayNameLang = "שבת "
                    Case Else : WeekDayNameLang = "אין" 'name for day 0
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Returns 1 when JD falls inside the daylight-saving window of TP.sRegion in the year of JD,
    ''' otherwise 0; an unknown region or a JD of 0 gives 0. Each window edge is found the same way.
    ''' LDTNJD gives an anchor date at the changeover hour in the standard zone, JdToDay gives its
    ''' weekday st (1 = Sunday), and subtracting st - 1 days lands on the Sunday on or before the
    ''' anchor. The Static locals keep their values between calls, but each branch assigns what it
    ''' reads before reading it.
    ''' </summary>
    Public Function AutoSummerTime(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As Int16
        Static SummerStart As Double, SummerEnd As Double, TimeHour As Single
        Static SumStartDate As Double, OctoberJD As Double, SeptemberJD As Double
        Static st, Lhy, Lhm, Lhd, HebYear, HebMonth, HebDay As Int16
        Dim SummerTimeTP As New CSS.PlaceProperties
        ' A copy of the place with summer offset 0, so weekday lookups use the standard zone, the
        ' same zone LDTNJD uses for the anchors.
        SummerTimeTP.nTimeZone = TP.nTimeZone : SummerTimeTP.nSummer = 0
        Dim HasTime As Boolean
        Dim JDTemp As Double
        Dim CivDate As CSS.Civil_Date
        Dim HebrewDt As CSS.Hebrew_Date

        If JD = 0 Then AutoSummerTime = 0 : Exit Function
        ' Only the civil year Lhy is used afterwards; the month, day and hours are not read.
        NJDTLD(JD, TP.nTimeZone, 0, Lhy, Lhm, Lhd, TimeHour)
        Select Case TP.sRegion
            Case "US", "Canada"
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 3, 1, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                ' The Sunday on or before 1 March falls in February unless 1 March is itself a
                ' Sunday, so 14 or 7 days are added to reach the second Sunday of March. For 2021,
                ' 1 March is a Monday (st = 2), and 28 February plus 14 is 14 March.
                If st > 1 Then SummerStart = SumStartDate - st + 1 + 14 Else SummerStart = SumStartDate - st + 1 + 7
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                ' The last Sunday on or before 31 October plus one week, i.e. the first Sunday of
                ' November. In 2021, 31 October is a Sunday (st = 1), giving 7 November.
                SummerEnd = OctoberJD - st + 1 + 7
            Case "Europe"
                ' Both edges are the last Sunday of their month, on or before 31 March and on or
                ' before 31 October, at 02:00 standard time.
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 3, 31, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerStart = SumStartDate - st + 1
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = OctoberJD - st + 1
            Case "Cairo"
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 4, 30, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                ' The Friday of the Sunday-based week holding 30 April. When 30 April comes before
                ' Friday (st < 6), that Friday lies in May, so a week is subtracted, giving the
                ' last Friday of April. With 30 April a Saturday (st = 7), the start is 29 April.
                SummerStart = SumStartDate - st + 6
                If st < 6 Then SummerStart = SummerStart - 7
                LDTNJD(SeptemberJD, TP.nTimeZone, 0, Lhy, 9, 30, 2)
                st = JdToDay(SeptemberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                ' Same idea with Thursday (5): the end is the last Thursday on or before 30
                ' September.
                SummerEnd = SeptemberJD - st + 5
                If st < 5 Then SummerEnd = SummerEnd - 7
            Case "Australasia"
                ' This window crosses the year end, so the March date at 03:00 ends summer time
                ' and the October date starts it. A JD strictly between them gives 0, and every
                ' other JD gives 1.
                LDTNJD(JDTemp, TP.nTimeZone, 0, Lhy, 3, 31, 3)
                st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = JDTemp - st + 1
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerStart = OctoberJD - st + 1
                If JD > SummerEnd And JD < SummerStart Then AutoSummerTime = 0 Else AutoSummerTime = 1
                Exit Function
            Case "Israel"
                HasTime = True
                Select Case HasTime
                    Case True
                        ' Uses the civil year of JD in the standard zone. The start, JDTemp - (st
                        ' + 1), is two days before the last Sunday on or before 31 March, a
                        ' Friday: with 31 March a Saturday (st = 7), the last Sunday is 25 March
                        ' and the start is 23 March. The end is the last Sunday on or before 31
                        ' October.
                        CivDate = JdToCivilDate(JD, SummerTimeTP.nTimeZone)
                        JDTemp = CivilDateToJD(CivilDate(CivDate.Year, 3, 31, 2), SummerTimeTP.nTimeZone)
                        st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                        SummerStart = JDTemp - (st + 1)
                        JDTemp = CivilDateToJD(CivilDate(CivDate.Year, 10, 31, 2), SummerTimeTP.nTimeZone)
                        st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                        SummerEnd = JDTemp - st + 1
                    Case False
                        If NewIsraelSummerTime = 0 Then
                            NJDTHD(JD, TP.nTimeZone, 0, HebYear, HebMonth, HebDay, TimeHour)
                            Lhy = HebYear - 3760
                            LDTNJD(JDTemp, TP.nTimeZone, 0, Lhy, 4, 2, 2)
                            st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                            SummerStart = JDTemp - st + 6
                            If st <= 6 Then SummerStart = SummerStart - 7
                            HebrewDt = HebrewDate(HebYear, 1, 10, 2)
                            JDTemp = HebDateToJd(HebrewDt, SummerTimeTP.nTimeZone)
                            st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                            SummerEnd = JDTemp - st + 1
                            If st < 1 Then SummerEnd = SummerEnd - 7

                        Else
                            Select Case NewIsraelSummerTime
                                Case True
                                    CivDate = JdToCivilDate(JD, SummerTimeTP.nTimeZone)
                                    JDTemp = CivilDateToJD(CivilDate(CivDate.Year, 3, 31, 2), SummerTimeTP.nTimeZone)

                                    st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                                    SummerStart = JDTemp - (st + 1)

                                    JDTemp = CivilDateToJD(CivilDate(CivDate.Year, 10, 1, 2), SummerTimeTP.nTimeZone)
                                    st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                                    SummerEnd = JDTemp - st + 8
                                    HebrewDt = JdToHebDate(SummerEnd, SummerTimeTP.nTimeZone)
                                    If HebrewDt.Month = 1 And HebrewDt.Day = 2 Then SummerEnd = SummerEnd + 1
                            End Select

                        End If
                End Select
                ' Both comparisons are strict, so a JD exactly equal to either edge counts as
                ' standard time.
                If JD > SummerStart And JD < SummerEnd Then AutoSummerTime = 1 Else AutoSummerTime = 0
                Exit Function

            Case Else
                AutoSummerTime = 0
                Exit Function

        End Select
        ' CInt turns True into -1 and False into 0, so Math.Abs gives 1 or 0.
        AutoSummerTime = CShort(Math.Abs(CInt(JD > SummerStart And JD < SummerEnd)))
    End Function
    ''' <summary>
    ''' Applies the same regional rules as AutoSummerTime. Only the Israel branch differs: it is
    ''' chosen by NewIsraelSummerTime and, in its second form, works from the Hebrew year of JD.
    ''' </summary>
    Public Function AutoSummerTimeOLD(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As Int16
        Static SummerStart As Double, SummerEnd As Double, TimeHour As Single
        Static SumStartDate As Double, OctoberJD As Double, SeptemberJD As Double
        Static st, Lhy, Lhm, Lhd, HebYear, HebMonth, HebDay As Int16
        Dim SummerTimeTP As New CSS.PlaceProperties
        SummerTimeTP.nTimeZone = TP.nTimeZone : SummerTimeTP.nSummer = 0
        Dim HasTime As Boolean = True
        Dim JDTemp As Double
        Dim HebDate As CSS.Hebrew_Date

        If JD = 0 Then AutoSummerTimeOLD = 0 : Exit Function
        NJDTLD(JD, TP.nTimeZone, 0, Lhy, Lhm, Lhd, TimeHour)
        Select Case TP.sRegion
            Case "US", "Canada"
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 3, 1, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                If st > 1 Then SummerStart = SumStartDate - st + 1 + 14 Else SummerStart = SumStartDate - st + 1 + 7
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = OctoberJD - st + 1 + 7
            Case "Europe"
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 3, 31, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerStart = SumStartDate - st + 1
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = OctoberJD - st + 1
            Case "Cairo"
                LDTNJD(SumStartDate, TP.nTimeZone, 0, Lhy, 4, 30, 2)
                st = JdToDay(SumStartDate, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerStart = SumStartDate - st + 6
                If st < 6 Then SummerStart = SummerStart - 7
                LDTNJD(SeptemberJD, TP.nTimeZone, 0, Lhy, 9, 30, 2)
                st = JdToDay(SeptemberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = SeptemberJD - st + 5
                If st < 5 Then SummerEnd = SummerEnd - 7
            Case "Australasia"
                LDTNJD(JDTemp, TP.nTimeZone, 0, Lhy, 3, 31, 3)
                st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerEnd = JDTemp - st + 1
                LDTNJD(OctoberJD, TP.nTimeZone, 0, Lhy, 10, 31, 2)
                st = JdToDay(OctoberJD, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                SummerStart = OctoberJD - st + 1
                If JD > SummerEnd And JD < SummerStart Then AutoSummerTimeOLD = 0 Else AutoSummerTimeOLD = 1
                Exit Function
            Case "Israel"
                If NewIsraelSummerTime = 0 Then
                    NJDTHD(JD, TP.nTimeZone, 0, HebYear, HebMonth, HebDay, TimeHour)
                    Lhy = HebYear - 3760
                    LDTNJD(JDTemp, TP.nTimeZone, 0, Lhy, 4, 2, 2)
                    st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                    SummerStart = JDTemp - st + 6
                    If st <= 6 Then SummerStart = SummerStart - 7
                    HebDate = HebrewDate(HebYear, 1, 10, 2)
                    JDTemp = HebDateToJd(HebDate, SummerTimeTP.nTimeZone)
                    st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                    SummerEnd = JDTemp - st + 1
                    If st < 1 Then SummerEnd = SummerEnd - 7
                Else
                    Select Case HasTime
                        Case True
                            HebDate = JdToHebDate(JD, SummerTimeTP.nTimeZone)
                            ' The civil year is taken as the Hebrew year minus 3760. The start is
                            ' computed in that civil year, and the end from 1 October of the year
                            ' before.
                            Lhy = HebDate.Year - 3760
                            JDTemp = CivilDateToJD(CivilDate(Lhy, 3, 31, 2), SummerTimeTP.nTimeZone)
                            st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                            SummerStart = JDTemp - (st + 1)

                            JDTemp = CivilDateToJD(CivilDate(Lhy - 1, 10, 1, 2), SummerTimeTP.nTimeZone)
                            st = JdToDay(JDTemp, SummerTimeTP.nSummer + SummerTimeTP.nTimeZone)
                            SummerEnd = JDTemp - st + 8
                            HebDate = JdToHebDate(SummerEnd, SummerTimeTP.nTimeZone)
                            If HebDate.Month = 1 And HebDate.Day = 2 Then SummerEnd = SummerEnd + 1
                    End Select
                End If
                ' Or joins the tests here, so any JD after the spring start or before the previous
                ' autumn's end counts as summer time.
                If JD > SummerStart Or JD < SummerEnd Then AutoSummerTimeOLD = 1 Else AutoSummerTimeOLD = 0
                Exit Function

            Case Else
                AutoSummerTimeOLD = 0
                Exit Function

        End Select
        AutoSummerTimeOLD = Math.Abs(CInt(JD > SummerStart And JD < SummerEnd))
    End Function


    '==========================================================================
    ' Sub NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, Hours)
    ' Calculates Gregorian date from Julian date
    ' JD =  Julian Date, Ly = Gregorian year, Lm = Gregorian month, Ld = Gregorian day.
    '==========================================================================
    Public Sub NJDTLD(ByVal JD As Double, ByVal TimeZone As Single, ByVal Summer As Int16, ByRef Ly As Int16, ByRef Lm As Int16, ByRef Ld As Int16, ByRef Hours As Single)


        ' Inverse of LDTNJD using whole days. The day number is shifted by the zone and summer
        ' offset and rounded to a whole day O. When O is at or after 2299161, the century
        ' correction C is added. The 365.25 and 30.6001 factors then split the result into year,
        ' month and day. The outputs stay unchanged when JD exceeds 1e10 in size or when the
        ' rounding overflows.
        Dim A As Integer
        Dim B As Integer
        Dim C As Integer
        Dim D As Integer
        Dim F As Integer
        Dim I As Integer
        Dim J As Integer
        Dim L As Integer
        Dim O As Integer
        Dim P As Integer
        Dim S As Integer

        If Math.Abs(JD) > 10000000000.0 Then
            Exit Sub
        End If
        ' Hours is computed apart from the date, from JD + 0.5 through Fnw1, scaled to hours,
        ' shifted by the offsets and passed through FNW24.
        Hours = Fnw1(JD + 0.5) * 24 + TimeZone + Summer
        Hours = FNW24(Hours)
        Try
            ' CInt rounds to the nearest whole day, with an exact .5 going to the even integer.
            ' Worked: 2000-01-01 12:00 at zone 2 has JD 2451544.9167, and adding 2/24 gives
            ' 2451545.0, so O = 2451545.
            O = CInt(JD + (TimeZone + Summer) / 24)
        Catch ex As Exception
            Exit Sub
        End Try
        J = 2299161
        If O >= J Then
            ' Continuing the example: C = Int(584328.75 / 36524.25) = 15 and B = 2451545 + 1 + 15
            ' - 3 = 2451558.
            C = Int((O - 1867216 - 0.25) / 36524.25)
            B = O + 1 + C - Int(0.25 * C)
        Else
            B = O
        End If
        ' Continuing: F = 2453082, I = Int(6680 + 13089.9 / 365.25) = 6715, D = 2450975 + 1678 =
        ' 2452653, L = Int(429 / 30.6001) = 14 and A = 429 - 428 = 1.
        F = B + 1524
        I = Int(6680 + ((F - 2439870) - 122.1) / 365.25)
        D = 365 * I + Int(0.25 * I)
        L = Int((F - D) / 30.6001)
        A = F - D - Int(30.6001 * L)
        ' L counts months from March, so 14 gives P = 13 and then January. For January and
        ' February the year is not reduced, giving S = 6715 - 4715 = 2000, so the result is
        ' 2000-01-01.
        P = L - 1
        If P > 12 Then P = P - 12
        S = I - 4715
        If P > 2 Then S = S - 1
        ' CShort raises an overflow for a year outside the Int16 range. JdToDate and JdToCivilDate
        ' catch that error and return their fallback date.
        Lm = CShort(P)
        Ld = CShort(A)
        Ly = CShort(S)
    End Sub
    ''' <summary>
    ''' Week of the year with Sunday-first weeks (the JdToDay numbering) under the chosen rule. Both
    ''' dates are taken at 12:00 in zone 0, so their JD difference is the whole number of days since
    ''' 1 January (0 on 1 January), and WkDay is the weekday of 1 January.
    ''' </summary>
    Public Function GetWeekNumber(ByVal SelCivilDate As CSS.Civil_Date, ByVal CalendarWeekRule As Globalization.CalendarWeekRule) As Int16
        Dim WkDay As Int16, DayOfTheYear As Int16
        Dim SelDateJulian As Double, YearStarJulian As Double
        YearStarJulian = CivilDateToJD(CivilDate(SelCivilDate.Year, 1, 1, 12), 0.0)
        WkDay = JdToDay(YearStarJulian, 0.0)
        SelDateJulian = CivilDateToJD(CivilDate(SelCivilDate.Year, SelCivilDate.Month, SelCivilDate.Day, 12), 0.0)
        DayOfTheYear = CInt(SelDateJulian - YearStarJulian)
        Select Case CalendarWeekRule
            ' FirstDay: week 1 is the week holding 1 January. With 1 January a Saturday (WkDay 7),
            ' 2 January gives Int((1 + 13) / 7) = 2, the week that begins on that Sunday.
            Case Globalization.CalendarWeekRule.FirstDay : DayOfTheYear += WkDay + 7 - 1
            ' The other rules count from the first Sunday of week 1; days before it give week 0.
            Case Globalization.CalendarWeekRule.FirstFullWeek : If WkDay = 1 Then DayOfTheYear += 7 Else DayOfTheYear += WkDay - 1
            ' When 1 January falls Sunday to Wednesday, the first week holds at least four days of
            ' the year and counts as week 1. Otherwise the days before the first Sunday give week
            ' 0.
            Case Globalization.CalendarWeekRule.FirstFourDayWeek
                If WkDay <= 4 Then
                    DayOfTheYear += WkDay + 7 - 1
                Else
                    DayOfTheYear += WkDay - 1
                End If
        End Select

        ' Int floors the quotient before CInt, so shifted counts 0 to 6 give week 0 and 7 to 13
        ' give week 1.
        Return CInt(Int(DayOfTheYear / 7))
    End Function
    ''' <summary>
    ''' Formats the local date of JD. The named formats use a three-letter upper-case month and an
    ''' unpadded day. Any other Format, the default empty string included, gives zero-padded
    ''' dd-mm-yyyy.
    ''' </summary>
    Public Function Ldate(ByVal JD As Double, ByVal TimeZone As Single, ByVal Summer As Int16, Optional ByVal Format As String = "") As String
        Dim MonthNamesStr As String, str As String, Ly As Int16, Lhs As Single, Lm As Int16, Ld As Int16
        NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, Lhs)
        MonthNamesStr = " DEC NOV OCT SEP AUG JUL JUN MAY APR MAR FEB JAN"

        str = Ld.ToString
        ' The abbreviations are stored in reverse order, four characters apart, so month m starts
        ' at 50 - 4m: January at 46 (the final "JAN") and December at 2.
        Dim MonthStr As String = Mid(MonthNamesStr, 50 - Lm * 4, 3)
        Dim YearStr As String = Ly.ToString
        Select Case Format
            Case "dd/mmm/yyyy"
                Ldate = str & "/" & MonthStr & "/" & YearStr
            Case "dd/mmm"
                Ldate = str & "/" & MonthStr
            Case "mmm/dd/yyyy"
                Ldate = MonthStr & "/" & str & "/" & YearStr
            Case "mmm/dd"
                Ldate = MonthStr & "/" & str
            Case "mmm/yyyy"
                Ldate = MonthStr & " " & YearStr
            Case Else
                MonthStr = Lm.ToString : If Lm < 10 Then MonthStr = "0" & MonthStr
                If Ld < 10 Then str = "0" & str
                Ldate = str & "-" & MonthStr & "-" & YearStr
        End Select
    End Function
    Friend Function JDg(ByVal Ly As Int16, ByVal Lm As Int16, ByVal Ld As Int16) As Double
        '=========================================================================
        ' Calculates Julian date of a date in the Gregorian calendar ( after 1582 )
        ' JD =  Julian Date; Ly =Gregorian year; Lm= Gregorian month; Ld = Gregorian day.
        '=========================================================================
        Dim A As Int16
        ' January and February count as months 13 and 14 of the previous year, so the leap day
        ' falls at the end of the counted year and (153*Lm - 457) \ 5 gives the days before the
        ' month. For 2000-01-01: Lm 13, Ly 1999, A = 1532, A \ 5 = 306, and 1 + 306 + 730134 - 19
        ' + 4 + 1721118.5 = 2451544.5, the value at 0h of that day.
        If Lm < 3 Then
            Lm = Lm + 12 : Ly = Ly - 1
        End If
        A = 153 * Lm - 457
        JDg = Ld + A \ 5 + Int(365.25 * Ly) - Int(Ly * 0.01) + Int(Ly * 0.0025) + 1721118.5
    End Function

    '====================================================================
    ' Function JDj(Ly, Lm, Ld)
    ' Calculates the Julian date from year, month, day of the Julian calendar ( Ly <= 1582 )
    ' JD =  Julian Date, Ly = year, Lm = month, Ld = day.
    '====================================================================
    Friend Function JDj(ByVal Ly As Int16, ByVal Lm As Int16, ByVal Ld As Int16) As Double
        ' Same month shift and month term as JDg but without the century terms, so every fourth
        ' year is a leap year; the constant is two days below JDg's.
        Dim K As Int16
        If Lm < 3 Then
            Lm = Lm + 12 : Ly = Ly - 1
        End If
        K = 153 * Lm - 457
        JDj = Ld + K \ 5 + Int(365.25 * Ly) + 1721116.5
    End Function
    ''' <summary>
    ''' Local date and time to Julian Day. The date is packed into one number, year + month/100 +
    ''' day/10000, to pick the calendar: 1582-10-15 gives 1582.1015 and uses JDg, while 1582-09-30
    ''' gives 1582.093 and uses JDj.
    ''' </summary>
    Public Sub LDTNJD(ByRef JD As Double, ByVal TimeZone As Single, ByVal Summer As Int16, ByVal Ly As Int16, ByVal Lm As Int16, ByVal Ld As Int16, ByVal hrs As Single)

        If Ly + Lm / 100 + Ld / 10000 > 1582.1003999999999 Then
            JD = JDg(Ly, Lm, Ld)
        Else
            JD = JDj(Ly, Lm, Ld)
        End If
        ' JDg and JDj return the value at 0h of the day. Adding the local hours less the zone and
        ' summer offsets, in days, moves it to the given local time; 12:00 at zone 2 adds 10/24.
        JD = JD + (hrs - TimeZone - Summer) / 24
    End Sub
    ''' <summary>
    ''' Clock time on 2000-01-01 from decimal hours, with minutes truncated and seconds dropped, so
    ''' 6.75 gives 06:45. Hours of 24 or more, or below 0, are outside what the Date constructor
    ''' accepts.
    ''' </summary>
    Friend Function HoursToDate(ByVal Hrs As Single) As Date
        HoursToDate = New Date(2000, 1, 1, CInt(Int(Hrs)), CInt(Int(60 * (Hrs - Int(Hrs)))), 0)
    End Function

    ''' <summary>
    ''' Days in a civil month. The fixed-width list gives the length, and February follows the same
    ''' three-step leap rule as NewLdate: 29 for 2000 and 28 for 1900.
    ''' </summary>
    Public Function MonthDays(ByVal Ly As Int16, ByVal Lm As Int16) As Int16
        MonthDays = Val(Mid("31 28 31 30 31 30 31 31 30 31 30 31 ", Lm * 3 - 2, 2))
        '=====================================
        If Lm = 2 Then
            Dim BOOL As Boolean = (Ly Mod 4 = 0) : If BOOL Then MonthDays = 29
            BOOL = (Ly Mod 100 = 0) : If BOOL Then MonthDays = 28
            BOOL = (Ly Mod 400 = 0) : If BOOL Then MonthDays = 29
        End If
    End Function
    ''' <summary>
    ''' Three-letter English month abbreviation, found in the reversed list the same way as in
    ''' Ldate; month 13 gives an empty string.
    ''' </summary>
    Public Function LmonthNameEng(ByVal l As Int16) As String
        If l = 13 Then Return ""
        Const MonthNamesStr As String = " Dec Nov Oct Sep Aug Jul Jun May Apr Mar Feb Jan"
        Return Mid(MonthNamesStr, 50 - l * 4, 3)
    End Function
    ''' <summary>
    ''' Inverse lookup that matches the exact text of LmonthNameEng, so "Jan" gives 1 while Ldate's
    ''' upper-case "JAN" matches nothing. An unmatched string gives 99.
    ''' </summary>
    Public Function ConvertLmonthNameEng_To_Num(ByVal LmonthStr As String) As Int16
        For i As Int16 = 1 To 12
            If LmonthNameEng(i) = LmonthStr Then Return i
        Next
        Return 99
    End Function
    ''' <summary>
    ''' Civil month name for the Hebrew or English language setting; any other language gets a fixed
    ''' Hebrew text in place of a month name.
    ''' </summary>
    Public Function LangLoaziMonthName(ByVal Month As Int16, ByVal MyLanguage As Byte) As String
        Select Case MyLanguage
            Case modLanguage.LanguageField.LoazHebrew : LangLoaziMonthName = LmonthNameHeb(Month)
            Case modLanguage.LanguageField.LoazEnglish : LangLoaziMonthName = LmonthNameEng(Month)
            Case Else : LangLoaziMonthName = "לא בוצע בנתיים"
        End Select
    End Function
    ''' <summary>
    ''' Hebrew civil month name for 1 to 12, selected on i - 1. Any other value, month 0 included,
    ''' gives a fixed text.
    ''' </summary>
    Public Function LmonthNameHeb(ByVal i As Int16) As String
        Select Case i - 1
            Case 0 : Return "ינואר"
            Case 1 : Return "פברואר"
            Case 2 : Return "מרס"
            Case 3 : Return "אפריל"
            Case 4 : Return "מאי"
            Case 5 : Return "יוני"
            Case 6 : Return "יולי"
            Case 7 : Return "אוגוסט"
            Case 8 : Return "ספטמבר"
            Case 9 : Return "אוקטובר"
            Case 10 : Return "נובמבר"
            Case 11 : Return "דצמבר"
            Case Else : Return "אין כזה חודש" 'name for month 0
        End Select
    End Function
    ''' <summary>
    ''' Formats the local time of day of a day number. x - 0.5 plus the zone in days is passed
    ''' through Fnw1 and read as an OLE Automation date, and FormatStr is a Visual Basic Format
    ''' pattern applied to it.
    ''' </summary>
    Public Function JdToTime(ByVal x As Double, ByVal TimeZone As Single, ByVal FormatStr As String) As String
        ' Without seconds in the format the time is rounded to the closest minute
        Dim x2 As Double, DT As Date
        x2 = Fnw1(x - 0.5 + TimeZone / 24)
        DT = DateTime.FromOADate(x2)
        ' Only more than 30 seconds rounds up, so exactly 30 seconds stays in the same minute.
        If Not (FormatStr.Contains("ss")) Then If DT.Second > 30 Then DT = DT.AddMinutes(1)
        Return Format(DT, FormatStr)
    End Function
    ''' <summary>
    ''' Same conversion as JdToTime but with a fixed 24-hour pattern that keeps the seconds and does
    ''' no rounding.
    ''' </summary>
    Friend Function JdToLongTime(ByVal x As Double, ByVal TimeZone As Single) As String
        Dim x2 As Double, DT As Date
        x2 = Fnw1(x - 0.5 + TimeZone / 24)
        DT = DateTime.FromOADate(x2)
        Return Format(DT, "HH:mm:ss")
    End Function
    ''' <summary>
    ''' Looks up one of six daily times from a resource table, or derives two more from them. On the
    ''' first call the table is filled: after five header lines, each of 365 data lines is tied to
    ''' the civil month and day reached by counting days from Hebrew date 1/1/5766. Lookups
    ''' therefore use only the civil month and day, whatever the year. The times are held as strings
    ''' and turned into Date values on lookup.
    ''' </summary>
    Friend Function Tokatzinski(ByVal Lm As Integer, ByVal Ld As Integer, ByVal SummerTime As Boolean, ByVal ViewOptionProperty As String) As String
        Static tokDate(12, 31, 11) As String
        Dim str As String, D As Date
        Dim i As Integer, k As Integer, ColonPos As Integer
        Dim Ly2, Lm2, Ld2 As Integer
        Dim tt As Double, ts As Double, td As Single, dt() As String, fields() As String
        Static FirstRun As Boolean = False
        Dim LastHour(6) As String

        On Error GoTo 0
        Tokatzinski = ""
        If Not FirstRun Then
            FirstRun = True
            str = My.Resources.res_Fixed_Texts.Tokatzinski_data
            dt = Split(str, vbCrLf)
            For k = 0 To 4 : str = dt(k) : Next k
            tt = HebDateToJd(HebrewDate(5766, 1, 1, 12), 0)
            For k = 1 To 365
                ' Row k belongs to the civil date k - 1 days after the table's first day, computed
                ' in zone 0.
                ts = tt + k - 1 : Call NJDTLD(ts, 0, 0, Ly2, Lm2, Ld2, td)
                str = dt(4 + k) : fields = Split(str, vbTab, -1)
                str = fields(0) 'date
                str = fields(1) ' Day in week
                str = fields(2) 'Zman
                str = fields(3)
                str = fields(4)
                tokDate(Lm2, Ld2, 1) = fields(5)
                tokDate(Lm2, Ld2, 2) = fields(6)
                tokDate(Lm2, Ld2, 3) = fields(7)
                tokDate(Lm2, Ld2, 4) = fields(8)
                tokDate(Lm2, Ld2, 5) = fields(9)
                ' Columns 5 to 10 hold the six times. A one-character entry gets a leading zero.
                ' An entry without a colon is read as minutes, and its hour is the last hour seen
                ' in the same column, kept in LastHour.
                For i = 1 To 6
                    tokDate(Lm2, Ld2, i) = fields(4 + i)
                    If Len(tokDate(Lm2, Ld2, i)) = 1 Then tokDate(Lm2, Ld2, i) = "0" & tokDate(Lm2, Ld2, i)
                    ColonPos = InStr(tokDate(Lm2, Ld2, i), ":")
                    If ColonPos > 0 Then LastHour(i) = Left(tokDate(Lm2, Ld2, i), ColonPos - 1) Else tokDate(Lm2, Ld2, i) = LastHour(i) & ":" & tokDate(Lm2, Ld2, i)
                Next i
            Next k
            ' 29 February gets fixed values here, after the loop has filled the mapped days.
            tokDate(2, 29, 1) = "4:37"
            tokDate(2, 29, 2) = "6:05"
            tokDate(2, 29, 3) = "8:14"
            tokDate(2, 29, 4) = "12:21"
            tokDate(2, 29, 5) = "5:39"
            tokDate(2, 29, 6) = "6:11"
            FileClose(6)
        End If
        Select Case ViewOptionProperty
            Case "Tak_Alot" : D = tokDate(Lm, Ld, 1)
            Case "tak_Sunrise" : D = tokDate(Lm, Ld, 2)
            Case "tak_Sof_KS" : D = tokDate(Lm, Ld, 3)
            Case "tak_Mg" : D = tokDate(Lm, Ld, 4)
            Case "tak_Sunset" : D = tokDate(Lm, Ld, 5)
            Case "tak_Motzae" : D = tokDate(Lm, Ld, 6)

            Case "tak_Sof_KS_GR", "tak_Sof_TF_GR"
                Dim D1, D2 As Date, MyLn As Single
                ' The sunset entry is held on a 12-hour clock, as the 29 February value 5:39
                ' shows, so 12 is added; MyLn is one twelfth of the daylight span in hours. With
                ' 6:05 and 5:39, MyLn = (12 + 5.65 - 6.0833) / 12 ≈ 0.964, so tak_Sof_KS_GR is
                ' 6:05 plus 3 × 0.964 h = 8:58:30.
                D1 = tokDate(Lm, Ld, 5) : D2 = tokDate(Lm, Ld, 2) : MyLn = (12 + D1.TimeOfDay.TotalHours - D2.TimeOfDay.TotalHours) / 12
                Select Case ViewOptionProperty
                    Case "tak_Sof_KS_GR" : D = D2.AddHours(MyLn * 3)
                    Case "tak_Sof_TF_GR" : D = D2.AddHours(MyLn * 4)
                End Select
        End Select
        ' Summer time adds one hour to the tabled value.
        If SummerTime Then D = D.AddHours(1)
        ' Seconds are dropped and the minute goes up only above 30 seconds, so 8:58:30 shows as
        ' 8:58.
        If D.Second > 30 Then D = D.AddSeconds(-D.Second) : D = D.AddMinutes(1) Else D = D.AddSeconds(-D.Second)
        Tokatzinski = Format(D, "H:mm")
    End Function
    ''' <summary>
    ''' Hebrew-calendar text for one option name. Most options convert JD with NJDTHD or JdToHebDate
    ''' using the place's zone and summer offset, then pass the Hebrew date to a helper. Several
    ''' options return an empty string or blanks on days the item does not apply, and an unknown
    ''' option gives "***".
    ''' </summary>
    Private Function JdToZmanHebrew(ByVal JD As Double, ByVal TP As CSS.PlaceProperties, ByVal ViewOptionProperty As String, ByVal Details As String, ByVal TextLanguage As Byte, ByVal SelNusach As String) As String
        Dim Lhy, Lhm, Lhd As Int16, H As Single
        Dim BearNoGGimAndDay, s, s1, s2, s3, NoSead, HebMonthDateStr As String
        Dim OmerDay, st As Int16, thd As CSS.Hebrew_Date
        Dim MoladYear, MoladMonth, MoladDay As Int16
        BearNoGGimAndDay = ""
        NoSead = ""
        HebMonthDateStr = ""
        Dim TimeZone As Single = TP.nTimeZone, Summer As Int16 = TP.nSummer
        Dim CivDate As CSS.Civil_Date
        Dim DT As Date
        Dim DObj As CSS.Date_And_Message
        Select Case ViewOptionProperty
            Case "Personal"
                CivDate = JdToCivilDate(JD, TP.nSummer + TP.nTimeZone)

            Case "Kriat Hatora"
                s1 = "" : st = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                thd = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                Dim IsJer As Boolean
                IsJer = (TP.HebName = "ירושלים")
                s1 = Kriat_Hatora(thd, st, IsChool(TP), IsJer, TextLanguage)
                HebMonthDateStr = s1
            Case "Levana Zmanim"
                Dim LevanaTimesStr As String = ""
                ' The four moon options are tried in a fixed order, each through a recursive
                ' JdToZman call, and the first result that is not blank is used. If all are blank,
                ' the last result is kept as it is.
                LevanaTimesStr = JdToZman(JD, TP, "Hebrew/Molad", TextLanguage, SelNusach, Details, False)
                If LevanaTimesStr.Trim <> "" Then
                    HebMonthDateStr = LevanaTimesStr
                Else
                    LevanaTimesStr = JdToZman(JD, TP, "Hebrew/Begin Kiddush 3", TextLanguage, SelNusach, Details, False)
                    If LevanaTimesStr.Trim <> "" Then
                        HebMonthDateStr = LevanaTimesStr
                    Else
                        LevanaTimesStr = JdToZman(JD, TP, "Hebrew/Begin Kiddush 7", TextLanguage, SelNusach, Details, False)
                        If LevanaTimesStr.Trim <> "" Then
                            HebMonthDateStr = LevanaTimesStr
                        Else
                            LevanaTimesStr = JdToZman(JD, TP, "Hebrew/End Kiddush", TextLanguage, SelNusach, Details, False)
                            HebMonthDateStr = LevanaTimesStr
                        End If
                    End If
                End If


            Case "Begin Kiddush 3"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                DObj = Begin_Kiddush_3(Lhy, Lhm, TP, TextLanguage)
                DT = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                ' Only the day of the month is compared, so the text appears on the local civil
                ' day whose day number matches the date Begin_Kiddush_3 returned; other days get
                ' two spaces.
                If DT.Day = DObj.dDate.Day Then
                    HebMonthDateStr = DObj.tText
                Else
                    HebMonthDateStr = "  "
                End If
            Case "Begin Kiddush 7"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                DObj = Begin_Kiddush_7(Lhy, Lhm, TP, TextLanguage)
                Dim DateHut7 As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If DateHut7.Day = DObj.dDate.Day Then
                    HebMonthDateStr = DObj.tText
                Else
                    HebMonthDateStr = "  "
                End If
            Case "End Kiddush"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                Dim HutEnd As CSS.Date_And_Message = End_Kiddush(Lhy, Lhm, TP, TextLanguage)
                Dim DateHutEnd As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If DateHutEnd.Day = HutEnd.dDate.Day Then
                    HebMonthDateStr = HutEnd.tText
                Else
                    HebMonthDateStr = "  "
                End If

            Case "Molad"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                st = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                ' Runs only on a Saturday (st = 7) that falls on Hebrew day 23 to 29. The Hebrew
                ' date ten days later gives the month whose molad is shown, with line breaks
                ' turned into spaces.
                If Lhd >= 23 And Lhd < 30 And st = 7 Then
                    NJDTHD(JD + 10, TimeZone, Summer, MoladYear, MoladMonth, MoladDay, H)
                    HebMonthDateStr = (MoladString(MoladYear, MoladMonth, 1, False)).Replace(vbCrLf, " ")
                Else
                    HebMonthDateStr = ""
                End If
            Case "Days from Hyear start"
                Dim JDYearStart As Double
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                ' Subtracting one day from the JD of 1/1 makes the first day of the Hebrew year
                ' count as 1.
                JDYearStart = HebDateToJd(HebrewDate(Lhy, 1, 1, H), TimeZone + Summer) : JDYearStart = JDYearStart - 1
                Dim DayOfYear As Int32 = CInt(JD - JDYearStart) : HebMonthDateStr = DayOfYear.ToString
            Case "Day of month"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If TextLanguage = 1 Or TextLanguage = LanguageField.LoazHebrew Then
                    HebMonthDateStr = Gim(Lhd, True)
                Else
                    HebMonthDateStr = Lhd.ToString
                End If

            Case "Month"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                Dim month As String = "" : If TextLanguage = 1 Or TextLanguage = LanguageField.LoazGerman Then month = HebMonthName(Lhy, Lhm).Replace("'", "׳") Else month = HebMonthNameEng(Lhy, Lhm).Replace("'", "׳")
                HebMonthDateStr = month

            Case "Year"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If TextLanguage = 1 Or TextLanguage = LanguageField.LoazGerman Then HebMonthDateStr = Gim(Lhy, True) Else HebMonthDateStr = Lhy.ToString


            Case "Day && Month"
                HebMonthDateStr = HebDate(JD, TP, 1)
            Case "Day && Month && Year"
                Dim HebDateStr As String = HebDate(JD, TP, 0) : HebDateStr = HebDateStr.Replace("ה׳ת", "ת")
                HebMonthDateStr = HebDateStr
            Case "Heb Month && Year"
                HebMonthDateStr = Heb_Month_a_Year(JD, TP)
            Case "Day of week"
                HebMonthDateStr = WeekDayNameLang(JdToDay(JD, TP.nSummer + TP.nTimeZone), LanguageField.Hebrew)

            Case "ChagOrChol" : HebMonthDateStr = Chag_Shabat_By_CivilDate_Time_TP(JD, TP)
            Case "Next Parasha If Chag"
                thd = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                ' On a day Hag reports as a holiday or intermediate day, JD is moved seven days
                ' ahead and the parasha of that later date is fetched. In month 1 after day 10, a
                ' fixed name is returned instead.
                s1 = Hag(thd.Year, thd.Month, thd.Day, IsChool(TP))
                If s1 = "חג" Or s1 = "חוה^מ" Then
                    JD = JD + 7
                    If thd.Month = 1 And (thd.Day > 10 Or thd.Day >= 15 And thd.Day <= 21) Then HebMonthDateStr = "וזאת הברכה" Else HebMonthDateStr = JdToZman(JD, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details, False)
                Else
                    HebMonthDateStr = ""
                End If
            Case "Description", "Description && Parasha"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                st = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                thd.Day = Lhd : thd.Hours = H : thd.Month = Lhm : thd.Year = Lhy
                Select Case ViewOptionProperty
                    Case "Description" : s3 = "" : s3 = HebDayName(thd, st, IsChool(TP), SelNusach, Details) : s3 = Translate_Day_Description(s3, TextLanguage) : HebMonthDateStr = s3
                    ' Saturdays show the parasha and other days the translated day description.
                    Case Else : s2 = "" : If st = 7 Then s2 = JdToZman(JD, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details, False) : HebMonthDateStr = s2 Else s2 = JdToZman(JD, TP, "Hebrew/Description", TextLanguage, SelNusach, Details, False) : s2 = Translate_Day_Description(s2, TextLanguage) : HebMonthDateStr = s2
                End Select
            Case "Bar Mitzva Before", "Bar Mitzva After"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                ' The target is the same Hebrew day and month 13 years on. In a leap year the
                ' months after the added month are numbered one higher, so the month is moved down
                ' by one from a leap birth year to a common target year when past month 6, and up
                ' by one in the opposite case when past month 5. For example, month 8 of a leap
                ' year becomes month 7.
                thd.Day = Lhd : thd.Hours = H : thd.Month = Lhm : thd.Year = CShort(Lhy + 13)
                If SignYear(thd.Year) = "פשוטה" And SignYear(Lhy) = "מעוברת" And Lhm > 6 Then thd.Month = Lhm - 1
                If SignYear(thd.Year) = "מעוברת" And SignYear(Lhy) = "פשוטה" And Lhm > 5 Then thd.Month = Lhm + 1
                Dim TJd As Double = HebDateToJd(thd, TP.nSummer + TP.nTimeZone)
                ' The Before option looks up the parasha seven days earlier than the After option
                ' does.
                If ViewOptionProperty = "Bar Mitzva Before" Then TJd = TJd - 7
                HebMonthDateStr = JdToZman(TJd, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details, False)
            Case "Parasha"
                st = JdToDay(JD, TP.nSummer + TP.nTimeZone) : NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                thd.Day = Lhd : thd.Hours = H : thd.Month = Lhm : thd.Year = Lhy
                Dim ParashaStr As String = Parasha(thd, IsChool(TP))
                Dim WithShabatNames As Boolean = False
                If WithShabatNames Then
                    ParashaStr = ParashaStr.Replace("ואתחנן", "ואתחנן שבת נחמו")
                    ParashaStr = ParashaStr.Replace("שובה", "שבת שובה")
                    ParashaStr = ParashaStr.Replace("חנוכה", "שבת חנוכה")
                    ParashaStr = ParashaStr.Replace("שירה", "שבת שירה")
                    ParashaStr = ParashaStr.Replace("שקלים", "שבת שקלים")
                    ParashaStr = ParashaStr.Replace("זכור", "שבת זכור")
                    ParashaStr = ParashaStr.Replace("פרה", "שבת פרה")
                    ParashaStr = ParashaStr.Replace("החודש", "שבת החודש")
                    ParashaStr = ParashaStr.Replace("הגדול", "שבת הגדול")
                    ParashaStr = ParashaStr.Replace("חזון", "שבת חזון")
                End If
                Select Case TextLanguage

                    Case LanguageField.Israel : ParashaStr = ChangeParashaName(ParashaStr, False)
                    Case LanguageField.LoazEnglish : ParashaStr = ParashaEng(thd, IsChool(TP))
                End Select
                HebMonthDateStr = ParashaStr
            Case "Sefirat Haomer"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                ' In a leap year, months after 6 are moved down by one so the same numbers serve
                ' both kinds of year. The range test then packs the date as month*100 + day, so
                ' month 7 day 16 becomes 716.
                If IsLeap(Lhy) And Lhm > 6 Then Lhm = Lhm - 1
                If Lhm * 100 + Lhd >= 716 And Lhm * 100 + Lhd <= 905 Then

                    Select Case Lhm
                        ' Counting: day 16 of month 7 is day 1 and day 1 of month 8 is day 16.
                        ' Month 9 adds 15 + 29 for the 29-day month 8, so day 5 of month 9 is day
                        ' 49, the end of the 716 to 905 range.
                        Case Is = 7 : OmerDay = Lhd - 15
                        Case Is = 8 : OmerDay = Lhd + 15
                        Case Is = 9 : OmerDay = (Lhd + 15 + 29)
                    End Select
                    ' "DaysAndWords" writes the count with Gim plus a fixed word and "NumOnly"
                    ' gives the plain number. Any other Details value leaves the empty string set
                    ' on entry.
                    Select Case Details
                        Case "DaysAndWords" : HebMonthDateStr = Gim(OmerDay, True) & " לעומר"
                        Case "NumOnly" : HebMonthDateStr = OmerDay.ToString
                        Case "DaysAndWords"
                            s = SphiratHaomer(OmerDay, SelNusach)
                            Select Case SelNusach
                                Case "ספרד", "חבד", "ספרדי"
                                    HebMonthDateStr = s & " (" & Sphirot(OmerDay) & ")"
                                Case Else : HebMonthDateStr = s
                            End Select
                    End Select
                Else
                    HebMonthDateStr = ""
                End If
            Case "Haftara Ashkenazim"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                thd.Day = Lhd : thd.Hours = H : thd.Month = Lhm : thd.Year = Lhy
                s1 = Parasha(thd, IsChool(TP))
                HebMonthDateStr = HaftaraString(thd, "אשכנזים", IsChool(TP), TextLanguage)
            Case "Haftara Sepharadim"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                thd.Day = Lhd : thd.Hours = H : thd.Month = Lhm : thd.Year = Lhy
                s1 = Parasha(thd, IsChool(TP))
                HebMonthDateStr = HaftaraString(thd, "ספרדים", IsChool(TP), TextLanguage)

            Case "21" : HebMonthDateStr = "   "
            Case "22" : HebMonthDateStr = " --- "
            Case "Mashiv Haruach"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If IsLeap(Lhy) And Lhm > 6 Then Lhm = Lhm - 1
                ' Inside the 122 to 715 range one text is shown. Outside it the other text is
                ' shown unless the region is US or Europe with the first nusach literal, because
                ' And binds tighter than Or; in that case the result stays empty.
                If Lhm * 100 + Lhd >= 122 And Lhm * 100 + Lhd <= 715 Then
                    HebMonthDateStr = "משיב הרוח"
                ElseIf Trim(TP.sRegion) <> "US" And Trim(TP.sRegion) <> "Europe" Or SelNusach <> "אשכנז" Then
                    HebMonthDateStr = "מוריד הטל"
                End If
            Case "Tachanun"

                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If IsLeap(Lhy) And Lhm > 6 Then Lhm = Lhm - 1
                Dim SayTachanun As Boolean = True
                ' Lhm - 1 turns month 1 into index 0. Each listed month and day clears
                ' SayTachanun, and the text chosen below then depends only on whether the day is a
                ' Saturday.
                Select Case Lhm - 1
                    Case 0 '######### Tishrei
                        Select Case Lhd
                            Case 9, 11, 12, 13, 14
                                SayTachanun = False
                            Case 23, 24, 25, 26, 27, 28, 29
                                SayTachanun = False
                        End Select
                    Case 2 : Select Case Lhd '####### Kislev
                            Case 25, 26, 27, 28, 29, 30
                                SayTachanun = False
                        End Select
                    Case 3 '####### Tevet
                        ' The Tevet days depend on the length of month 3: a 30-day month clears
                        ' days 1 and 2, a 29-day month days 1 to 3.
                        Select Case (HebMonthDaysCount(Lhy, 3) - 29)
                            Case Is = 1
                                If Lhd <= 2 Then SayTachanun = False
                            Case Is = 0
                                If Lhd <= 3 Then SayTachanun = False

                        End Select
                    Case 4 : If Lhd = 15 Then SayTachanun = False

                    Case 5 : If Lhd = 14 Or Lhd = 15 Then SayTachanun = False
                    Case 6 : Select Case Lhd '####### Nisan
                            Case 1 To 14, 22 To 29
                                SayTachanun = False
                        End Select
                    '####### Sivan
                    Case 8 : If Lhd > 1 And Lhd <= 5 Or Lhd >= 7 And Lhd <= 12 Then SayTachanun = False
                    '####### Av
                    Case 10 : If Lhd = 15 Or Lhd = 9 Then SayTachanun = False

                End Select
                st = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                If Not SayTachanun Then
                    ' Saturday gets a different fixed text from weekdays, and days on which
                    ' SayTachanun stays True get an empty string.
                    If st <> 7 Then HebMonthDateStr = "אין אומרים תחנון " Else HebMonthDateStr = "אין אומרים צדקתך"
                Else
                    HebMonthDateStr = ""
                End If


            Case "Tachanun Mincha"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If IsLeap(Lhy) And Lhm > 6 Then Lhm = Lhm - 1
                Dim SayTachanun As Boolean = True
                ' For the afternoon text, day 29 of the months listed here clears SayTachanun, as
                ' do the single days picked in the Select below.
                If Lhd = 29 Then
                    Select Case Lhm - 2
                        Case 0, 2, 3, 4 : SayTachanun = False
                        Case 6, 7, 8, 9, 10 : SayTachanun = False
                    End Select
                End If
                Select Case Lhm - 1
                    Case 0
                        Select Case Lhd
                            Case 9
                            Case Else
                        End Select
                    Case 2 : Select Case Lhd '###### Kislev
                            Case 24 : SayTachanun = False
                        End Select
                    Case 4 : If Lhd = 14 Then SayTachanun = False
                    Case 5 : If Lhd = 13 Then SayTachanun = False
                    Case 6
                    Case 8
                    Case 10
                        If Lhd = 14 Or Lhd = 8 Then SayTachanun = False
                End Select
                st = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                If Not SayTachanun Then
                    If st <> 7 Then HebMonthDateStr = "אין אומרים תחנון במנחה" Else HebMonthDateStr = "אין אומרים צדקתך"
                Else
                    HebMonthDateStr = ""
                End If

            Case "Barech Alenu"
                NJDTHD(JD, TimeZone, Summer, Lhy, Lhm, Lhd, H)
                If IsLeap(Lhy) And Lhm > 6 Then Lhm = Lhm - 1
                ' Three nusach literals share one pair of texts and every other nusach shares the
                ' second pair. Within a pair, the text is chosen by whether שאילת_גשמים returns
                ' True for the date and region flag.
                If שאילת_גשמים(Lhy, Lhm, Lhd, H, IsChool(TP)) Then
                    Select Case SelNusach
                        Case "אשכנז", "ספרד", "חבד" : HebMonthDateStr = "ותן טל ומטר"
                        Case Else : HebMonthDateStr = "ברך עלינו"
                    End Select
                Else
                    Select Case SelNusach
                        Case "אשכנז", "ספרד", "חבד" : HebMonthDateStr = "ותן ברכה"
                        Case Else : HebMonthDateStr = "ברכנו"
                    End Select
                End If
            Case Else
                HebMonthDateStr = "***"
        End Select
        JdToZmanHebrew = HebMonthDateStr

    End Function
    ''' <summary>
    ''' Civil-calendar text for one option. Date parts come from NJDTLD or Ldate with the place's
    ''' zone and summer offset, and an unknown option gives "***".
    ''' </summary>
    Private Function JdToZmanCivil(ByVal JD As Double, ByVal TP As CSS.PlaceProperties, ByVal ViewOptionProperty As String, ByVal Details As String, ByVal TextLanguage As Byte) As String
        Dim H As Single, Ld As Int16, Lm As Int16, Ly As Int16
        Dim NewLm As Int16, NewLd As Int16
        Select Case ViewOptionProperty
            Case "Fixed Text" : Return (Details)
            Case "Day of week" : Return WeekDayNameLang(JdToDay(JD, TP.nSummer + TP.nTimeZone), modLanguage.LanguageField.LoazEnglish)
            Case "Day of month" : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : Return CStr(Ld)
            Case "Month" : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : Return LangLoaziMonthName(Lm, TextLanguage)
            Case "Year" : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : Return CStr(Ly)
            Case "Civil Month && Year" : Return Ldate(JD, TP.nTimeZone, TP.nSummer, "mmm/yyyy")
            Case "Day && Month && Year" : Return Ldate(JD, TP.nTimeZone, TP.nSummer, "dd/mmm/yyyy")
            Case "Day && Month" : Return Ldate(JD, TP.nTimeZone, TP.nSummer, "dd/mmm")
            Case "Month && Day && Year" : Return Ldate(JD, TP.nTimeZone, TP.nSummer, "mmm/dd/yyyy")
            Case "Month && Day" : Return Ldate(JD, TP.nTimeZone, TP.nSummer, "mmm/dd")
            Case "Days from year start"
                NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H)
                Dim JD1 As Double, JD2 As Double
                LDTNJD(JD1, TP.nTimeZone, TP.nSummer, Ly, 1, 1, H)
                LDTNJD(JD2, TP.nTimeZone, TP.nSummer, Ly, 12, 31, H)
                ' Returns two tab-separated numbers: the days left until 31 December and the day
                ' of the year. Both ends are taken at the same hour H, so the differences are
                ' whole days, and on 1 January the second number is 1.
                Return CInt(JD2 - JD).ToString & vbTab & " " & CInt(JD - JD1 + 1).ToString
            Case "Weeks numbers"
                Dim SelectedDateTime As DateTime = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                ' Uses myCal with first weeks of at least four days starting on Sunday, computed
                ' apart from GetWeekNumber.
                Dim numberOfWeek As Int16 = myCal.GetWeekOfYear(SelectedDateTime, Globalization.CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Sunday)
                Return numberOfWeek.ToString
            ' Option "2001" gives the day number in NewLdate's second month table; option "2000"
            ' below gives that table's month name.
            Case CShort(2001).ToString : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : NewLdate(Ly, Lm, Ld, NewLm, NewLd, True)
                Return CStr(NewLd)

            Case "31" : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H)
                Dim SelectedDate As New Date(Ly, Lm, Ld)
                ' The "Short Date" format follows the current culture's short date pattern.
                Return Format(SelectedDate, "Short Date")
            Case CShort(2000).ToString : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : NewLdate(Ly, Lm, Ld, NewLm, NewLd, True) : Return LangLoaziMonthName(NewLm, TextLanguage)
            Case "26" : NJDTLD(JD, TP.nTimeZone, TP.nSummer, Ly, Lm, Ld, H) : Return WeeklyDafYomi(JD, TP)
            Case "27" : Return LdateWeekly(JD, TP)
            ' The raw day number with up to four decimals.
            Case "Julian Day" : Return (Format(JD, "##########.####"))
            Case Else : Return ("***")

        End Select
    End Function
    ''' <summary>
    ''' Central text dispatcher. SelViewOption is "Group/Option": the group chooses the branch and
    ''' the option is passed on. Text after a second slash is ignored, and without a slash the group
    ''' is empty and the result is an empty string.
    ''' </summary>
    Public Function JdToZman(ByVal JD As Double, ByVal TP As CSS.PlaceProperties, ByVal SelViewOption As String, Optional ByVal TextLanguage As Byte = 0, Optional ByVal SelNusach As String = "אשכנז", Optional ByVal Details As String = "", Optional ByVal Add_Plus_Minus_Sign As Boolean = False) As String
        Dim s, str As String, TimeZone As Single, ViewOptionProperty As String
        Dim H As Single, Ld As Int16, Lm As Int16, Ly As Int16
        Dim Summer As Int16, thd As CSS.Hebrew_Date
        Dim HebMonthDateStr, ChoseVeNoSead As String
        ' Nothing is produced unless Password_Is_True is set.
        If Password_Is_True = False Then JdToZman = "" : Exit Function
        s = "" : ViewOptionProperty = ""
        If SelViewOption.Contains("/") = True Then
            Dim SelViewOptionArry() As String = Split(SelViewOption, "/")
            s = SelViewOptionArry(0) : ViewOptionProperty = SelViewOptionArry(1)
        End If
        ' An exact -1E-18 day number yields an empty string, and a magnitude of 1E50 or more
        ' yields "-".
        If JD = -0.000000000000000001 Then JdToZman = "" : Exit Function
        HebMonthDateStr = "" : ChoseVeNoSead = "" : JdToZman = "" : TimeZone = TP.nTimeZone : Summer = TP.nSummer

        If JD >= 10 ^ 50 Or JD <= -10 ^ 50 Then JdToZman = "-" : Exit Function
        Select Case s
            Case "Tokachinsky"
                NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, H)
                ' Only the civil month and day are passed, and summer time counts as on only when
                ' nSummer is exactly 1.
                JdToZman = Tokatzinski(Lm, Ld, (TP.nSummer = 1), ViewOptionProperty)

            Case "Civil" : JdToZman = JdToZmanCivil(JD, TP, ViewOptionProperty, Details, TextLanguage)

            Case "Hebrew" : JdToZman = JdToZmanHebrew(JD, TP, ViewOptionProperty, Details, TextLanguage, SelNusach)

            Case "Astronomy"
                thd = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                ' J2 adds DeltaT, divided by 86400 as seconds, to JD. L0m, from the moon's
                ' parallax at J2, is passed to the rise and set searches, and the transit search
                ' gets whether it is nonzero.
                Dim J2 As Double = JD + DeltaT(JD) / 86400 : Dim L0m As Double = 0.7275 * MoonParallax(J2, TP) - 0.5667
                Select Case ViewOptionProperty
                    Case "Moon Rising" 'moon rise hour, must use set rise hour
                        Dim RiseJD As Double, RiseTime As String, RiseHebDate As CSS.Hebrew_Date
                        RiseJD = Set_Rise_JD(JD, TP, "Moon", L0m, "Rising")
                        ' Each event time is formatted by a recursive call and prefixed with the
                        ' Hebrew day of the event, written with Gim.
                        RiseTime = JdToZman(RiseJD, TP, "Time/24h Closest minute", 0, "אשכנז")
                        RiseHebDate = JdToHebDate(RiseJD, TP.nSummer + TP.nTimeZone)
                        RiseTime = Gim(RiseHebDate.Day, True) & " " & RiseTime
                        JdToZman = RiseTime
                    Case "Moon Setting"
                        Dim SetJD As Double = Set_Rise_JD(JD, TP, "Moon", L0m, "Setting")
                        Dim SetTime As String = JdToZman(SetJD, TP, "Time/24h Closest minute", 0, "אשכנז")
                        Dim SetHebDate As CSS.Hebrew_Date = JdToHebDate(SetJD, TP.nSummer + TP.nTimeZone)
                        SetTime = Gim(SetHebDate.Day, True) & " " & SetTime
                        JdToZman = SetTime
                    Case "Moon Transit"
                        Dim TransitJD As Double = Transit_JD(JD, TP, "Moon", L0m <> 0)
                        Dim TransitTime As String = JdToZman(TransitJD, TP, "Time/24h Closest minute", 0, "אשכנז")
                        Dim TransitHebDate As CSS.Hebrew_Date = JdToHebDate(TransitJD, TP.nSummer + TP.nTimeZone)
                        TransitTime = Gim(TransitHebDate.Day, True) & " " & TransitTime
                        JdToZman = TransitTime

                    Case "Real Tkufa"
                        NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, H)
                        ' Only months 3, 6, 9 and 12 can hold a tkufa, and numTkufa 0 to 3 selects
                        ' it. The text appears only on the day whose civil day number matches the
                        ' computed time.
                        Select Case (Lm - 3)
                            Case 0, 3, 6, 9
                                Dim JDTkufa As Double, TkufaText As String, numTkufa As Int16
                                TkufaText = ""
                                Select Case (Lm - 3)
                                    Case 0 : numTkufa = 0 : TkufaText = "תקופת ניסן"
                                    Case 3 : TkufaText = "תקופת תמוז" : numTkufa = 1
                                    Case 6 : TkufaText = "תקופת תשרי" : numTkufa = 2
                                    Case 9 : numTkufa = 3 : TkufaText = "תקופת טבת"

                                End Select
                                JDTkufa = TkufaReal(Ly, numTkufa, TP)
                                Dim DTkufa As Date = JdToDate(JDTkufa, TP.nSummer + TP.nTimeZone)
                                If DTkufa.Day <> Ld Then JdToZman = "" Else JdToZman = TkufaText & " אמיתית " & Format(DTkufa, "HH:mm")
                            Case Else : JdToZman = ""
                        End Select
                    Case Else

                End Select
            Case "Time", "CurrentTime"
                Dim T0 As Double, T1 As DateTime


                Select Case s
                    ' For Time, T1 is 2000-01-01 plus the local time of day in hours, taken from
                    ' JD - 0.5 plus the offset through Fnw1. CurrentTime uses the system clock
                    ' instead, and only the clock part is formatted.
                    Case "Time" : T1 = New DateTime(2000, 1, 1) : T0 = JD - 0.5 + (TimeZone + Summer) / 24.0 : T0 = Fnw1(T0) * 24 : T1 = T1.AddHours(T0)
                    Case "CurrentTime" : T1 = Now
                    Case Else
                End Select
                Dim timeFormatStr As String = "", Lms As Int16 = 0

                ' The seconds are read once, before any rounding, and every rounding rule below
                ' uses them.
                Lms = T1.Second
                str = ""
                Select Case ViewOptionProperty

                    Case "Relative Hour"
                        ' One twelfth of the span from sunrise to sunset, shown as a clock value:
                        ' with 12 hours of daylight T1 becomes 1:00:00.
                        Dim SunsetJD As Double = CalcBaseTime(JD, TempSunset(), TP), SunriseJD As Double = CalcBaseTime(JD, TempSunrise(), TP)
                        T1 = New DateTime(2000, 1, 1)


                        T1 = T1.AddDays((SunsetJD - SunriseJD) / 12)
                        timeFormatStr = "H:mm:ss"
                    Case "12h with seconds" : timeFormatStr = "h:mm:ss"
                    Case "12h Next minute"
                        ' Next-minute rounding goes up only past 5 seconds in the 12-hour form and
                        ' past 2 seconds in the 24-hour form. The previous-minute forms just drop
                        ' the seconds.
                        If Lms > 5 Then T1 = T1.AddSeconds(-Lms) : T1 = T1.AddMinutes(1)
                        timeFormatStr = "h:mm"
                    Case "12h Previous mintue"
                        T1 = T1.AddSeconds(-Lms)
                        timeFormatStr = "h:mm"
                    Case "12h Closest minute"
                        ' Closest-minute rounding goes up above 30 seconds. With
                        ' Add_Plus_Minus_Sign, the suffix is "-" when rounded up and "+" when
                        ' rounded down.
                        If Lms > 30 Then
                            T1 = T1.AddSeconds(-Lms) : T1 = T1.AddMinutes(1)
                            If Add_Plus_Minus_Sign Then str = "-"
                        Else
                            T1 = T1.AddSeconds(-Lms)
                            If Add_Plus_Minus_Sign Then str = "+"
                        End If
                        timeFormatStr = "h:mm"
                    Case "24h with seconds" : timeFormatStr = "H:mm:ss"
                    Case "24h Next minute"
                        If Lms > 2 Then T1 = T1.AddSeconds(-Lms) : T1 = T1.AddMinutes(1)
                        timeFormatStr = "H:mm"
                    Case "24h Previous mintue"
                        T1 = T1.AddSeconds(-Lms)
                        timeFormatStr = "H:mm"
                    Case "24h Closest minute"
                        If Lms > 30 Then
                            T1 = T1.AddSeconds(-Lms) : T1 = T1.AddMinutes(1)
                            If Add_Plus_Minus_Sign Then str = "-"
                        Else
                            T1 = T1.AddSeconds(-Lms)
                            If Add_Plus_Minus_Sign Then str = "+"
                        End If
                        timeFormatStr = "H:mm"
                    Case "24h ¼ ½ ¾", "12h ¼ ½ ¾"
                        T1 = T1.AddSeconds(-Lms)
                        ' Seconds map to a quarter-minute mark: 0-7 none, 8-22 ¼, 23-37 ½, 38-52
                        ' ¾, and 53-59 the next minute. So 12:34:40 shows as 12:34¾.
                        Select Case Lms
                            Case 0 To 7 : str = ""
                            Case 8 To 22 : str = "¼"
                            Case 23 To 37 : str = "½"
                            Case 38 To 52 : str = "¾"
                            Case 53 To 59 : str = "" : T1 = T1.AddMinutes(1)
                        End Select
                        Select Case ViewOptionProperty
                            Case "24h ¼ ½ ¾" : timeFormatStr = "H:mm"
                            Case "12h ¼ ½ ¾" : timeFormatStr = "h:mm"
                        End Select
                    Case "24h 15 30 45", "12h 15 30 45"
                        T1 = T1.AddSeconds(-Lms)
                        ' Same buckets written as a seconds suffix, so 12:34:40 gives 12:34:45.
                        Select Case Lms
                            Case 0 To 7 : str = ":00"
                            Case 8 To 22 : str = ":15"
                            Case 23 To 37 : str = ":30"
                            Case 38 To 52 : str = ":45"
                            Case 53 To 59 : str = ":00" : T1 = T1.AddMinutes(1)
                        End Select
                        Select Case ViewOptionProperty
                            Case "24h 15 30 45" : timeFormatStr = "H:mm"
                            Case "12h 15 30 45" : timeFormatStr = "h:mm"
                        End Select
                End Select
                JdToZman = Format(T1, timeFormatStr) & str

            Case "Limudim"
                NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, H)

                Select Case ViewOptionProperty
                    Case "Mishna Yomit" : JdToZman = DailyMishnaYomit(JD, TP.nTimeZone + TP.nSummer)
                    Case "Weekly Mishna Yomit" : JdToZman = WeeklyMishnaYomit(JD, False, TP.nTimeZone + TP.nSummer)
                    Case "Weekly Daf Yomi" : JdToZman = WeeklyDafYomi(JD, TP)
                    Case "Daf Yomi Bably"
                        Dim DafYomiResult As CSS.StringAndNumber = DafYomi(JD, TP, True, TextLanguage)
                        If DafYomiResult.Str <> "-" And DafYomiResult.Str <> "לא נהג" Then
                            ' For the Israel language the page number is written with Gim. The "-"
                            ' marker and the other fixed literal are returned without a number.
                            If TextLanguage = LanguageField.Israel Then JdToZman = DafYomiResult.Str & " " & Gim(DafYomiResult.Num, True) Else JdToZman = DafYomiResult.Str & " " & DafYomiResult.Num.ToString
                        Else
                            JdToZman = DafYomiResult.Str
                        End If
                    Case "Daf Yerushalmi"
                        Dim DafYerushalmiResult As CSS.StringAndNumberAndBoolean = DafYomiJerusalme(JD, TP, TextLanguage)
                        If DafYerushalmiResult.Str <> "-" And DafYerushalmiResult.Str <> "לא נהג" Then
                            If TextLanguage = LanguageField.Israel Then JdToZman = DafYerushalmiResult.Str & " " & Gim(DafYerushalmiResult.Num, True) Else JdToZman = DafYerushalmiResult.Str & " " & DafYerushalmiResult.Num.ToString
                        Else
                            JdToZman = DafYerushalmiResult.Str
                        End If
                End Select

            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Civil date range of the Sunday-to-Saturday week holding JD, with Hebrew month names. i takes
    ''' 1 and 7, so JD + i - Dti is that week's Sunday and then its Saturday, stored at Int(1/6) = 0
    ''' and Int(7/6) = 1. Within one month it reads "4 - 10 month"; across months it reads "29
    ''' month1 - 4 month2".
    ''' </summary>
    Friend Function LdateWeekly(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As String
        Dim D, i As Integer, Ly As Int16, Lm As Int16, Ld As Int16, Lhs As Single
        Dim lmh(1) As String
        Dim Dti As Integer = JdToDay(JD, TP.nSummer + TP.nTimeZone)
        For i = 1 To 7 Step 6
            NJDTLD(JD + i - Dti, TP.nTimeZone, 0, Ly, Lm, Ld, Lhs)
            lmh(CInt(Int(i / 6))) = LmonthNameHeb(Lm) & " " & Trim(Str(Ld))
        Next i
        Dim Lmh1() As String = Split(lmh(0)), Lmh2() As String = Split(lmh(1))
        If Lmh1(0) = Lmh2(0) Then D = UBound(Lmh1) : Return Lmh1(1) & " - " & Lmh2(1) & " " & Lmh1(0) Else Return Lmh1(1) & " " & Lmh1(0) & " - " & Lmh2(1) & " " & Lmh2(0)
    End Function
    ''' <summary>
    ''' Returns its argument unchanged.
    ''' </summary>
    Public Function GG(ByVal Str As String) As String
        Return Str

    End Function
    ''' <summary>
    ''' Replaces every ^ with a double-quote character.
    ''' </summary>
    Public Function GM(ByVal Str As String) As String

        Return (Replace(Str, "^", """"))
    End Function
    ''' <summary>
    ''' The day number is moved by -0.5 plus the zone in days, so Int gives the local civil day;
    ''' (day - 4) Mod 7 then gives 1 to 6, and 0 becomes 7. For JD 2451546.0 at zone 0, Int gives
    ''' 2451545 and 2451541 Mod 7 = 1, a Sunday.
    ''' </summary>
    Public Function JdToDay(ByVal JD As Double, ByVal TimeZone As Single) As Int16
        ' Produce week=No., where Sunday = 1, ... Friday = 6, Shabbat = 7
        Dim w1 As Integer = Int(JD - 0.5 + TimeZone / 24)
        JdToDay = CShort(((w1 - 4) Mod 7))
        If JdToDay = 0 Then JdToDay = 7 Else JdToDay = JdToDay
    End Function
    ''' <summary>
    ''' True for every region other than Israel, after trimming spaces. This is the flag the
    ''' Hebrew-calendar helpers above receive.
    ''' </summary>
    Public Function IsChool(ByVal TP As CSS.PlaceProperties) As Boolean
        Select Case Trim(TP.sRegion)
            Case "Israel" : IsChool = False
            Case Else : IsChool = True
        End Select
    End Function
End Module
