Option Strict Off
''' <summary>
''' The fixed Hebrew calendar: molad of Tishrei, the four postponements, year lengths of 353-355
''' and 383-385 days, conversions to and from Julian dates, names and Hebrew numerals.
''' Months are numbered from 1 = Tishrei. A common year has 12 months (6 = Adar, 7 = Nisan ...
''' 12 = Elul), a leap year 13 (6 = Adar I, 7 = Adar II, 8 = Nisan ... 13 = Elul). A Hebrew date
''' belongs to the civil day from midnight to midnight.
''' </summary>
Partial Public Module ModHebDate
    ' Day number (a JD at noon) of the day before 1 Tishrei of year 1: that day is
    ' HebEpochDay + 1 + the days elapsed up to the year.
    Private Const HebEpochDay As Integer = 347997
    ' A part (chelek) is 1/1080 of an hour; a day has 25920 parts.
    Private Const PartsPerDay As Long = 25920

    Private ReadOnly MonthNamesCommon() As String = {"", "תשרי", "מרחשוון", "כסליו", "טבת", "שבט", "אדר", "ניסן", "אייר", "סיוון", "תמוז", "מנחם אב", "אלול"}
    Private ReadOnly MonthNamesLeap() As String = {"", "תשרי", "מרחשוון", "כסליו", "טבת", "שבט", "אדר א'", "אדר ב'", "ניסן", "אייר", "סיוון", "תמוז", "מנחם אב", "אלול"}
    Private ReadOnly MonthNamesCommonEng() As String = {"", "Tishrei", "Cheshvan", "Kislev", "Tevet", "Shevat", "Adar", "Nisan", "Iyar", "Sivan", "Tammuz", "Av", "Elul"}
    Private ReadOnly MonthNamesLeapEng() As String = {"", "Tishrei", "Cheshvan", "Kislev", "Tevet", "Shevat", "Adar I", "Adar II", "Nisan", "Iyar", "Sivan", "Tammuz", "Av", "Elul"}

#Region "Year arithmetic"
    ''' <summary>
    ''' Leap years are years 3, 6, 8, 11, 14, 17 and 19 of the 19-year cycle.
    ''' </summary>
    Public Function IsLeap(ByVal Hy As Integer) As Boolean
        Return ((7 * CLng(Hy) + 1) Mod 19 + 19) Mod 19 < 7
    End Function

    ''' <summary>
    ''' Days from the epoch to 1 Tishrei of Hy by the molad of Tishrei, with molad zaken (a molad
    ''' at or after noon moves the day on: 12084 parts is the molad BaHaRaD, 5h 204p, plus 6
    ''' hours) and lo ADU rosh (Rosh Hashana is not on Sunday, Wednesday or Friday).
    ''' </summary>
    Private Function ElapsedDays(ByVal Hy As Integer) As Long
        Dim MonthsElapsed As Long = Math.Floor((235 * CLng(Hy) - 234) / 19)
        Dim PartsElapsed As Long = 12084 + 13753 * MonthsElapsed
        Dim Days As Long = 29 * MonthsElapsed + Math.Floor(PartsElapsed / PartsPerDay)
        If ((3 * (Days + 1)) Mod 7 + 7) Mod 7 < 3 Then Days += 1
        Return Days
    End Function

    ''' <summary>
    ''' The GaTaRaD and BeTU'TaKPaT postponements: a year may not be 356 days long and a year
    ''' after a leap year may not be 382 days long.
    ''' </summary>
    Private Function YearLengthCorrection(ByVal Hy As Integer) As Integer
        Dim ny0 As Long = ElapsedDays(Hy - 1)
        Dim ny1 As Long = ElapsedDays(Hy)
        Dim ny2 As Long = ElapsedDays(Hy + 1)
        If ny2 - ny1 = 356 Then Return 2
        If ny1 - ny0 = 382 Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' The day number (JD at noon) of 1 Tishrei of Hy.
    ''' </summary>
    Private Function NewYearDay(ByVal Hy As Integer) As Long
        Return HebEpochDay + 1 + ElapsedDays(Hy) + YearLengthCorrection(Hy)
    End Function

    ''' <summary>
    ''' 353, 354, 355 in a common year and 383, 384, 385 in a leap year.
    ''' </summary>
    Public Function YearDaysCount(ByVal Hy As Integer) As Short
        Return CShort(NewYearDay(Hy + 1) - NewYearDay(Hy))
    End Function

    Public Function GetMonthsInYear(ByVal Hy As Integer) As Integer
        If IsLeap(Hy) Then Return 13 Else Return 12
    End Function

    Public Function HebMonthsCount(ByVal Hy As Integer) As Short
        Return CShort(GetMonthsInYear(Hy))
    End Function

    Public Function SignYear(ByVal Hy As Integer) As String
        If IsLeap(Hy) Then Return "מעוברת" Else Return "פשוטה"
    End Function

    ''' <summary>
    ''' Days of month Hm of year Hy. Cheshvan has 30 days in a full year (355/385) and Kislev 29
    ''' in a deficient year (353/383). Months outside the year give 0.
    ''' </summary>
    Public Function HebMonthDaysCount(ByVal Hy As Integer, ByVal Hm As Integer) As Short
        Dim Leap As Boolean = IsLeap(Hy)
        Dim Count As Integer = GetMonthsInYear(Hy)
        If Hm < 1 Or Hm > Count Then Return 0
        Select Case Hm
            Case 1 : Return 30
            Case 2 : If YearDaysCount(Hy) Mod 10 = 5 Then Return 30 Else Return 29
            Case 3 : If YearDaysCount(Hy) Mod 10 = 3 Then Return 29 Else Return 30
            Case 4 : Return 29
            Case 5 : Return 30
        End Select
        ' From Adar (or Adar I) on, the months alternate 29/30 counted back from Elul (29).
        If Leap And Hm = 6 Then Return 30
        If (Count - Hm) Mod 2 = 0 Then Return 29 Else Return 30
    End Function

    ''' <summary>
    ''' The siman of the year: weekday letter of Rosh Hashana, kind of year (ח deficient, כ
    ''' regular, ש full) and weekday letter of the first day of Pesach, e.g. 5784 gives "זשג".
    ''' </summary>
    Public Function YearSimanString(ByVal Hy As Integer) As String
        Dim Letters As String = "אבגדהוז"
        Dim RoshDay As Long = NewYearDay(Hy)
        Dim Kind As String
        Select Case YearDaysCount(Hy) Mod 10
            Case 3 : Kind = "ח"
            Case 5 : Kind = "ש"
            Case Else : Kind = "כ"
        End Select
        Dim Nisan As Short = 7 : If IsLeap(Hy) Then Nisan = 8
        Dim PesachDay As Long = HebDayNumber(Hy, Nisan, 15)
        Return Letters.Substring(WeekDayOfDayNumber(RoshDay) - 1, 1) & Kind & Letters.Substring(WeekDayOfDayNumber(PesachDay) - 1, 1)
    End Function
#End Region

#Region "Conversions"
    ''' <summary>
    ''' 1 = Sunday ... 7 = Shabbat, as JdToDay returns.
    ''' </summary>
    Private Function WeekDayOfDayNumber(ByVal DayNumber As Long) As Short
        Return CShort(((DayNumber + 1) Mod 7 + 7) Mod 7 + 1)
    End Function

    ''' <summary>
    ''' The local day number (a JD at noon) of JD under the offset in hours, and the local hour.
    ''' A tiny margin keeps a local midnight computed back from a date on its own day.
    ''' </summary>
    Private Function LocalDayNumber(ByVal JD As Double, ByVal Offset As Single, ByRef Hours As Single) As Long
        Dim x As Double = JD + 0.5 + Offset / 24.0# + 0.0000001
        Dim DayNumber As Long = CLng(Math.Floor(x))
        Hours = CSng((x - DayNumber - 0.0000001) * 24.0#)
        If Hours < 0 Then Hours = 0
        Return DayNumber
    End Function

    ''' <summary>
    ''' The day number (JD at noon) of a Hebrew date. A month past the end of the year runs into
    ''' the next year, and a day past the end of its month runs into the next month.
    ''' </summary>
    Private Function HebDayNumber(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer) As Long
        Do While Hm > GetMonthsInYear(Hy)
            Hm -= GetMonthsInYear(Hy) : Hy += 1
        Loop
        Do While Hm < 1
            Hy -= 1 : Hm += GetMonthsInYear(Hy)
        Loop
        Dim DayNumber As Long = NewYearDay(Hy)
        For i As Integer = 1 To Hm - 1
            DayNumber += HebMonthDaysCount(Hy, i)
        Next
        Return DayNumber + Hd - 1
    End Function

    ''' <summary>
    ''' Splits a day number into Hebrew year, month and day.
    ''' </summary>
    Private Sub DayNumberToHeb(ByVal DayNumber As Long, ByRef Hy As Short, ByRef Hm As Short, ByRef Hd As Short)
        ' First guess of the year from the mean year length, then corrected.
        Dim y As Integer = CInt(Math.Floor((DayNumber - HebEpochDay) / 365.2468)) + 1
        Do While NewYearDay(y) > DayNumber
            y -= 1
        Loop
        Do While NewYearDay(y + 1) <= DayNumber
            y += 1
        Loop
        Dim Rest As Long = DayNumber - NewYearDay(y)
        Dim m As Integer = 1
        Do While Rest >= HebMonthDaysCount(y, m)
            Rest -= HebMonthDaysCount(y, m)
            m += 1
        Loop
        Hy = CShort(y) : Hm = CShort(m) : Hd = CShort(Rest + 1)
    End Sub

    '==========================================================================
    ' Sub NJDTHD(JD, TimeZone, Summer, Hy, Hm, Hd, Hours)
    ' Calculates the Hebrew date from a Julian date, the mirror of NJDTLD.
    ' JD = Julian Date, Hy = Hebrew year, Hm = Hebrew month (1 = Tishrei), Hd = Hebrew day,
    ' Hours = local clock time. The date is the one of the local civil day.
    '==========================================================================
    Public Sub NJDTHD(ByVal JD As Double, ByVal TimeZone As Single, ByVal Summer As Int16, ByRef Hy As Int16, ByRef Hm As Int16, ByRef Hd As Int16, ByRef Hours As Single)
        ' An out-of-range JD leaves the outputs exactly as the caller passed them.
        If Math.Abs(JD) > 10000000000.0 Or JD < HebEpochDay + 1 Then Exit Sub
        Dim DayNumber As Long = LocalDayNumber(JD, TimeZone + Summer, Hours)
        DayNumberToHeb(DayNumber, Hy, Hm, Hd)
    End Sub

    Public Function JdToHebDate(ByVal JD As Double, ByVal TimeZone As Single) As CSS.Hebrew_Date
        Dim HD As CSS.Hebrew_Date
        NJDTHD(JD, TimeZone, 0, HD.Year, HD.Month, HD.Day, HD.Hours)
        Return HD
    End Function

    ''' <summary>
    ''' Like LDTNJD: the local midnight of the date plus (Hours - TimeZone) / 24.
    ''' </summary>
    Public Function HebDateToJd(ByVal HebDate As CSS.Hebrew_Date, ByVal TimeZone As Single) As Double
        Return HebDayNumber(HebDate.Year, HebDate.Month, HebDate.Day) - 0.5 + (HebDate.Hours - TimeZone) / 24.0#
    End Function

    Public Function HebrewDate(ByVal Year As Int16, ByVal Month As Int16, ByVal Day As Int16, ByVal Hrs As Double) As CSS.Hebrew_Date
        HebrewDate.Year = Year
        HebrewDate.Month = Month
        HebrewDate.Day = Day
        HebrewDate.Hours = Hrs
    End Function

    ''' <summary>
    ''' The Hebrew date of the civil date; the hour is kept.
    ''' </summary>
    Public Function CivilDateToHebrew_Date(ByVal MyDate As CSS.Civil_Date, ByVal TimeZone As Single) As CSS.Hebrew_Date
        Dim JD As Double
        LDTNJD(JD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
        Dim HD As CSS.Hebrew_Date = JdToHebDate(JD, TimeZone)
        HD.Hours = MyDate.Hours
        Return HD
    End Function

    Public Function HebDateToCivilDate(ByVal MyDate As CSS.Hebrew_Date, ByVal TimeZone As Single) As CSS.Civil_Date
        Return JdToCivilDate(HebDateToJd(MyDate, TimeZone), TimeZone)
    End Function
#End Region

#Region "Names and numerals"
    Public Function HebMonthName(ByVal Hy As Integer, ByVal Hm As Integer) As String
        If IsLeap(Hy) Then
            If Hm >= 1 And Hm <= 13 Then Return MonthNamesLeap(Hm)
        Else
            If Hm >= 1 And Hm <= 12 Then Return MonthNamesCommon(Hm)
        End If
        Return ""
    End Function

    Public Function HebMonthNameEng(ByVal Hy As Integer, ByVal Hm As Integer) As String
        If IsLeap(Hy) Then
            If Hm >= 1 And Hm <= 13 Then Return MonthNamesLeapEng(Hm)
        Else
            If Hm >= 1 And Hm <= 12 Then Return MonthNamesCommonEng(Hm)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The number of the month named MonthStr in year Hy. In a leap year a plain "אדר" is Adar
    ''' II; in a common year "אדר א'" and "אדר ב'" are Adar. Unknown names give 0.
    ''' </summary>
    Public Function HebMonthNumber(ByVal Hy As Integer, ByVal MonthStr As String) As Int16
        Dim Name As String = Trim(MonthStr).Replace("׳", "'")
        If IsLeap(Hy) Then
            If Name = "אדר" Then Return 7
        Else
            If Name = "אדר א'" Or Name = "אדר ב'" Then Return 6
        End If
        For i As Short = 1 To HebMonthsCount(Hy)
            If HebMonthName(Hy, i) = Name Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' A number in Hebrew letters. With Marks a single letter gets a geresh (׳) and a longer
    ''' number a double quote before its last letter, e.g. 15 gives ט"ו and 5784 gives ה׳תשפ"ד.
    ''' Without marks only the letters are given and the thousands are left out.
    ''' </summary>
    Public Function Gim(ByVal Num As Integer, Optional ByVal Marks As Boolean = True) As String
        If Num <= 0 Then Return ""
        Dim Thousands As Integer = Num \ 1000
        Dim n As Integer = Num Mod 1000
        Dim s As String = ""
        Do While n >= 400
            s &= "ת" : n -= 400
        Loop
        If n >= 100 Then s &= "קרש".Substring(n \ 100 - 1, 1) : n = n Mod 100
        If n = 15 Then
            s &= "טו" : n = 0
        ElseIf n = 16 Then
            s &= "טז" : n = 0
        End If
        If n >= 10 Then s &= "יכלמנסעפצ".Substring(n \ 10 - 1, 1) : n = n Mod 10
        If n >= 1 Then s &= "אבגדהוזחט".Substring(n - 1, 1)
        If Not Marks Then
            If s = "" Then s = Gim(Thousands, False)
            Return s
        End If
        If s.Length = 1 Then
            s &= "׳"
        ElseIf s.Length > 1 Then
            s = s.Substring(0, s.Length - 1) & """" & s.Substring(s.Length - 1)
        End If
        If Thousands > 0 Then s = Gim(Thousands, False) & "׳" & s
        Return s
    End Function

    ''' <summary>
    ''' The value of a number written in Hebrew letters without thousands, the inverse of Gim:
    ''' marks and spaces are skipped, e.g. "טו", ט"ו and "ט״ו" give 15. Other characters give 0.
    ''' </summary>
    Public Function ArcGimNoElef(ByVal GimStr As String) As Int16
        Dim Letters As String = "אבגדהוזחטיכלמנסעפצקרשתךםןףץ"
        Dim Values() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 20, 30, 40, 50, 60, 70, 80, 90, 100, 200, 300, 400, 20, 40, 50, 80, 90}
        Dim Sum As Integer = 0
        If GimStr Is Nothing Then Return 0
        For Each c As Char In GimStr
            Dim i As Integer = Letters.IndexOf(c)
            If i >= 0 Then
                Sum += Values(i)
            ElseIf c = """"c Or c = "'"c Or c = "׳"c Or c = "״"c Or c = " "c Then
            Else
                Return 0
            End If
        Next
        Return CShort(Sum)
    End Function

    ''' <summary>
    ''' The Hebrew date of JD at TP (time zone and summer time): Format 1 gives day and month,
    ''' e.g. ט"ו ניסן; any other Format gives day, month and year, e.g. ט"ו ניסן ה׳תשפ"ו.
    ''' </summary>
    Public Function HebDate(ByVal JD As Double, ByVal TP As CSS.PlaceProperties, ByVal Format As Integer) As String
        Dim HD As CSS.Hebrew_Date = JdToHebDate(JD, TP.nTimeZone + TP.nSummer)
        Dim s As String = Gim(HD.Day, True) & " " & HebMonthName(HD.Year, HD.Month)
        If Format <> 1 Then s &= " " & Gim(HD.Year, True)
        Return s
    End Function

    ''' <summary>
    ''' Month and year of JD at TP, e.g. ניסן ה׳תשפ"ו.
    ''' </summary>
    Public Function Heb_Month_a_Year(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As String
        Dim HD As CSS.Hebrew_Date = JdToHebDate(JD, TP.nTimeZone + TP.nSummer)
        Return HebMonthName(HD.Year, HD.Month) & " " & Gim(HD.Year, True)
    End Function
#End Region

#Region "Kinds of days"
    ''' <summary>
    ''' "חג-שבת" for Shabbat or a festival day (Hag gives "חג"), else "חול", for the local civil
    ''' day of JD under the offset in hours.
    ''' </summary>
    Private Function DayKind(ByVal JD As Double, ByVal Offset As Single, ByVal Chool As Boolean) As String
        Dim Hours As Single
        Dim DayNumber As Long = LocalDayNumber(JD, Offset, Hours)
        Dim Hy, Hm, Hd As Short
        DayNumberToHeb(DayNumber, Hy, Hm, Hd)
        If WeekDayOfDayNumber(DayNumber) = 7 Or Hag(Hy, Hm, Hd, Chool) = "חג" Then Return "חג-שבת"
        Return "חול"
    End Function

    ''' <summary>
    ''' The kind of the civil day of JD and of the next day joined by "&", e.g. "חול&חג-שבת" on
    ''' a Friday or on the eve of a festival. The day is taken in the standard time of TP, the
    ''' offset the callers use to make JD from the civil date.
    ''' </summary>
    Public Function Chag_Shabat_By_CivilDate(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As String
        Dim Chool As Boolean = IsChool(TP)
        Return DayKind(JD, TP.nTimeZone, Chool) & "&" & DayKind(JD + 1, TP.nTimeZone, Chool)
    End Function

    ''' <summary>
    ''' As Chag_Shabat_By_CivilDate, with the day taken in the clock time of TP (time zone plus
    ''' summer time).
    ''' </summary>
    Public Function Chag_Shabat_By_CivilDate_Time_TP(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As String
        Dim Chool As Boolean = IsChool(TP)
        Dim Offset As Single = TP.nTimeZone + TP.nSummer
        Return DayKind(JD, Offset, Chool) & "&" & DayKind(JD + 1, Offset, Chool)
    End Function

    ''' <summary>
    ''' True when the civil day matches Today_Is and the next day matches Tommorow_Is. The codes:
    ''' 0 = weekday (not Shabbat, festival or Chol Hamoed), 1 = Shabbat, 2 = festival, 3 = Shabbat
    ''' or festival, 4 = Chol Hamoed, 5 = Rosh Chodesh, 6 (the default) and any other = every day.
    ''' </summary>
    Public Function CheckTodayTomorrow(ByVal Today_Is As Integer, ByVal Tommorow_Is As Integer, ByVal MyDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As Boolean
        Dim JD As Double
        LDTNJD(JD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, 12)
        Return DayMatches(Today_Is, JD, TimeZone, Chool) And DayMatches(Tommorow_Is, JD + 1, TimeZone, Chool)
    End Function

    Private Function DayMatches(ByVal Code As Integer, ByVal JD As Double, ByVal TimeZone As Single, ByVal Chool As Boolean) As Boolean
        Dim Hours As Single
        Dim DayNumber As Long = LocalDayNumber(JD, TimeZone, Hours)
        Dim Hy, Hm, Hd As Short
        DayNumberToHeb(DayNumber, Hy, Hm, Hd)
        Dim IsShabat As Boolean = (WeekDayOfDayNumber(DayNumber) = 7)
        Dim H As String = Hag(Hy, Hm, Hd, Chool)
        Dim IsChag As Boolean = (H = "חג")
        Dim IsHolHamoed As Boolean = (H = "חוה^מ") And Not IsShabat
        Select Case Code
            Case 0 : Return Not IsShabat And Not IsChag And Not IsHolHamoed
            Case 1 : Return IsShabat
            Case 2 : Return IsChag
            Case 3 : Return IsShabat Or IsChag
            Case 4 : Return IsHolHamoed
            Case 5 : Return Hd = 1 Or Hd = 30
            Case Else : Return True
        End Select
    End Function

    ''' <summary>
    ''' True while the prayer for rain (ותן טל ומטר) is said. Hm is in common-year numbering (the
    ''' callers fold Adar I and II into 6, so Nisan is 7). In Israel from 7 Cheshvan, outside Israel
    ''' from the 60th day after the tekufa of Tishrei of Shmuel (4 or 5 December in 1900-2099), in
    ''' both until the first day of Pesach. From 18:00 (Hours) the evening prayer of the next day
    ''' is meant.
    ''' </summary>
    Public Function שאילת_גשמים(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer, ByVal Hours As Single, ByVal Chool As Boolean) As Boolean
        Dim m As Integer = Hm
        If IsLeap(Hy) And Hm >= 7 Then m = Hm + 1
        Dim DayNumber As Long = HebDayNumber(Hy, m, Hd)
        If Hours >= 18 Then DayNumber += 1
        Dim Nisan As Integer = 7 : If IsLeap(Hy) Then Nisan = 8
        ' The last day is 14 Nisan; on the first day of Pesach the prayer is no longer said.
        If DayNumber >= HebDayNumber(Hy, Nisan, 15) Then Return False
        Dim StartDay As Long
        If Not Chool Then
            StartDay = HebDayNumber(Hy, 2, 7)
        Else
            ' The tekufa of Shmuel falls on 24 September of the Julian calendar; the 60th day from
            ' it is 22 November (Julian), or 23 November before a Julian leap year, and the
            ' prayer starts with the evening that ends that day.
            Dim Ly As Int16, Lm As Int16, Ld As Int16, H As Single
            NJDTLD(NewYearDay(Hy), 0, 0, Ly, Lm, Ld, H)
            Dim JulianDay As Int16 = 22
            If (Ly + 1) Mod 4 = 0 Then JulianDay = 23
            StartDay = CLng(JDj(Ly, 11, JulianDay) + 0.5)
        End If
        Return DayNumber >= StartDay
    End Function
#End Region
End Module
