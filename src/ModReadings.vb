Option Strict Off
''' <summary>
''' Readings and times of the fixed Hebrew calendar: the weekly portion (in and outside Israel,
''' with its joined portions), the haftara, the Torah reading of a day, the names of the days,
''' the counting of the Omer, the molad (the mean new moon), the times of Kiddush Levana and the
''' tkufot (seasons) of Shmuel and of Rav Ada. Months are numbered from 1 = Tishrei as in
''' ModHebDate: a common year has 6 = Adar, 7 = Nisan ... 12 = Elul, a leap year 6 = Adar I,
''' 7 = Adar II, 8 = Nisan ... 13 = Elul.
''' </summary>
Partial Public Module ModHebDate
    ' The 54 portions, Bereshit (1) to Vezot Habracha (54), in the spelling of the Chumash.
    Private ReadOnly ParashaNames() As String = {"",
        "בראשית", "נח", "לך לך", "וירא", "חיי שרה", "תולדת", "ויצא", "וישלח", "וישב", "מקץ",
        "ויגש", "ויחי", "שמות", "וארא", "בא", "בשלח", "יתרו", "משפטים", "תרומה", "תצוה",
        "כי תשא", "ויקהל", "פקודי", "ויקרא", "צו", "שמיני", "תזריע", "מצרע", "אחרי מות", "קדשים",
        "אמר", "בהר", "בחקתי", "במדבר", "נשא", "בהעלתך", "שלח", "קרח", "חקת", "בלק",
        "פינחס", "מטות", "מסעי", "דברים", "ואתחנן", "עקב", "ראה", "שפטים", "כי תצא", "כי תבוא",
        "נצבים", "וילך", "האזינו", "וזאת הברכה"}
    Private ReadOnly ParashaNamesEng() As String = {"",
        "Bereshit", "Noach", "Lech-Lecha", "Vayera", "Chayei Sara", "Toldot", "Vayetzei", "Vayishlach", "Vayeshev", "Miketz",
        "Vayigash", "Vayechi", "Shemot", "Vaera", "Bo", "Beshalach", "Yitro", "Mishpatim", "Terumah", "Tetzaveh",
        "Ki Tisa", "Vayakhel", "Pekudei", "Vayikra", "Tzav", "Shmini", "Tazria", "Metzora", "Achrei Mot", "Kedoshim",
        "Emor", "Behar", "Bechukotai", "Bamidbar", "Nasso", "Beha'alotcha", "Sh'lach", "Korach", "Chukat", "Balak",
        "Pinchas", "Matot", "Masei", "Devarim", "Vaetchanan", "Eikev", "Re'eh", "Shoftim", "Ki Teitzei", "Ki Tavo",
        "Nitzavim", "Vayeilech", "Ha'azinu", "Vezot Haberakhah"}
    ' Chumash spelling and the Israeli full spelling of the names that differ (ChangeParashaName).
    Private ReadOnly NamesChumash() As String = {"תולדת", "תצוה", "מצרע", "קדשים", "אמר", "בחקתי", "בהעלתך", "שלח", "קרח", "חקת", "שפטים"}
    Private ReadOnly NamesIsrael() As String = {"תולדות", "תצווה", "מצורע", "קדושים", "אמור", "בחוקותי", "בהעלותך", "שלח לך", "קורח", "חוקת", "שופטים"}

    ' Names of the days and their English form (Translate_Day_Description).
    Private ReadOnly DayNamesHeb() As String = {"ראש השנה", "צום גדליה", "ערב יום כיפור", "יום כיפור", "ערב סוכות", "סוכות",
        "חול המועד סוכות", "הושענא רבה", "שמיני עצרת", "שמחת תורה", "ראש חודש", "חנוכה", "עשרה בטבת", "ט״ו בשבט",
        "פורים קטן", "שושן פורים קטן", "תענית אסתר", "פורים", "שושן פורים", "ערב פסח", "פסח", "חול המועד פסח",
        "שביעי של פסח", "אחרון של פסח", "יום השואה", "יום הזיכרון", "יום העצמאות", "ל״ג בעומר", "יום ירושלים",
        "ערב שבועות", "שבועות", "שבעה עשר בתמוז", "תשעה באב", "ט״ו באב", "ערב ראש השנה", "שקלים", "זכור", "פרה", "החודש"}
    Private ReadOnly DayNamesEng() As String = {"Rosh Hashana", "Tzom Gedalia", "Erev Yom Kippur", "Yom Kippur", "Erev Sukkot", "Sukkot",
        "Chol Hamoed Sukkot", "Hoshana Raba", "Shemini Atzeret", "Simchat Torah", "Rosh Chodesh", "Chanukah", "Asara B'Tevet", "Tu B'Shvat",
        "Purim Katan", "Shushan Purim Katan", "Ta'anit Esther", "Purim", "Shushan Purim", "Erev Pesach", "Pesach", "Chol Hamoed Pesach",
        "Shvi'i shel Pesach", "Acharon shel Pesach", "Yom HaShoah", "Yom HaZikaron", "Yom HaAtzmaut", "Lag BaOmer", "Yom Yerushalayim",
        "Erev Shavuot", "Shavuot", "Shiva Asar B'Tammuz", "Tisha B'Av", "Tu B'Av", "Erev Rosh Hashana", "Shekalim", "Zachor", "Parah", "HaChodesh"}

    ' Books of the haftarot, Hebrew and English, by number.
    Private ReadOnly BookHeb() As String = {"", "יהושע", "שופטים", "שמואל א", "שמואל ב", "מלכים א", "מלכים ב", "ישעיהו", "ירמיהו",
        "יחזקאל", "הושע", "יואל", "עמוס", "עובדיה", "מיכה", "חבקוק", "זכריה", "מלאכי"}
    Private ReadOnly BookEng() As String = {"", "Joshua", "Judges", "I Samuel", "II Samuel", "I Kings", "II Kings", "Isaiah", "Jeremiah",
        "Ezekiel", "Hosea", "Joel", "Amos", "Obadiah", "Micah", "Habakkuk", "Zechariah", "Malachi"}
    ' Opening verse of the haftara of each portion as book, chapter, verse: Ashkenazim first, then
    ' Sephardim.
    Private ReadOnly HaftaraAsh(,) As Integer = {{0, 0, 0},
        {7, 42, 5}, {7, 54, 1}, {7, 40, 27}, {6, 4, 1}, {5, 1, 1}, {17, 1, 1}, {10, 12, 13}, {10, 11, 7}, {12, 2, 6}, {5, 3, 15},
        {9, 37, 15}, {5, 2, 1}, {7, 27, 6}, {9, 28, 25}, {8, 46, 13}, {2, 4, 4}, {7, 6, 1}, {8, 34, 8}, {5, 5, 26}, {9, 43, 10},
        {5, 18, 1}, {5, 7, 40}, {5, 7, 51}, {7, 43, 21}, {8, 7, 21}, {4, 6, 1}, {6, 4, 42}, {6, 7, 3}, {9, 22, 1}, {12, 9, 7},
        {9, 44, 15}, {8, 32, 6}, {8, 16, 19}, {10, 2, 1}, {2, 13, 2}, {16, 2, 14}, {1, 2, 1}, {3, 11, 14}, {2, 11, 1}, {14, 5, 6},
        {5, 18, 46}, {8, 1, 1}, {8, 2, 4}, {7, 1, 1}, {7, 40, 1}, {7, 49, 14}, {7, 54, 11}, {7, 51, 12}, {7, 54, 1}, {7, 60, 1},
        {7, 61, 10}, {10, 14, 2}, {4, 22, 1}, {1, 1, 1}}
    Private ReadOnly HaftaraSef(,) As Integer = {{0, 0, 0},
        {7, 42, 5}, {7, 54, 1}, {7, 40, 27}, {6, 4, 1}, {5, 1, 1}, {17, 1, 1}, {10, 11, 7}, {13, 1, 1}, {12, 2, 6}, {5, 3, 15},
        {9, 37, 15}, {5, 2, 1}, {8, 1, 1}, {9, 28, 25}, {8, 46, 13}, {2, 5, 1}, {7, 6, 1}, {8, 34, 8}, {5, 5, 26}, {9, 43, 10},
        {5, 18, 20}, {5, 7, 13}, {5, 7, 40}, {7, 43, 21}, {8, 7, 21}, {4, 6, 1}, {6, 4, 42}, {6, 7, 3}, {9, 22, 1}, {9, 20, 2},
        {9, 44, 15}, {8, 32, 6}, {8, 16, 19}, {10, 2, 1}, {2, 13, 2}, {16, 2, 14}, {1, 2, 1}, {3, 11, 14}, {2, 11, 1}, {14, 5, 6},
        {5, 18, 46}, {8, 1, 1}, {8, 2, 4}, {7, 1, 1}, {7, 40, 1}, {7, 49, 14}, {7, 54, 11}, {7, 51, 12}, {7, 54, 1}, {7, 60, 1},
        {7, 61, 10}, {10, 14, 2}, {4, 22, 1}, {1, 1, 1}}

    ' A part (chelek) is 1/1080 hour (PartsPerDay in ModHebDate). A mean month is 29d 12h 793p.
    Private Const MonthParts As Long = 765433
    ' Molad of Tishrei of year 1 (BaHaRaD: day 2, 5 hours, 204 parts), in parts from the start of
    ' day 1 of its week (6 pm of the Shabbat before).
    Private Const BaharadParts As Long = 31524
    ' JD (local Jerusalem time) of that start of the week: 6 pm of 5 October 3761 BCE (Julian).
    Private Const BaharadWeekStart As Double = 347996.25
    ' Jerusalem mean time is ahead of UT by its longitude (35.2345 degrees east) / 15 hours.
    Private Const JerusalemMeanOffset As Double = 35.2345 / 15.0#

    ' The last computed cycle of readings (one Hebrew year from the Shabbat after Simchat Torah).
    Private ReadOnly CycleLock As New Object
    Private CycleYear As Integer = -1
    Private CycleChool As Boolean
    Private CycleDays() As Long
    Private CycleFirst() As Integer
    Private CycleSecond() As Integer

#Region "Day arithmetic"
    ''' <summary>
    ''' The day number (the JD at noon) of a Hebrew date; overflowing days and months run on.
    ''' </summary>
    Private Function DayNo(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer) As Long
        Return CLng(Math.Round(HebDateToJd(HebrewDate(CShort(Hy), CShort(Hm), CShort(Hd), 12), 0)))
    End Function

    ''' <summary>
    ''' 1 = Sunday ... 7 = Shabbat of a day number.
    ''' </summary>
    Private Function WeekDayNo(ByVal DayNumber As Long) As Integer
        Return CInt((DayNumber + 1) Mod 7) + 1
    End Function

    Private Function HebOfDay(ByVal DayNumber As Long) As Hebrew_Date
        Return JdToHebDate(DayNumber, 0)
    End Function

    ''' <summary>
    ''' Month number of Hy in common-year form (Adar II becomes 6, Nisan 7 ... Elul 12). Adar I
    ''' of a leap year gives 0.
    ''' </summary>
    Private Function CommonMonth(ByVal Hy As Integer, ByVal Hm As Integer) As Integer
        If IsLeap(Hy) Then
            If Hm = 6 Then Return 0
            If Hm >= 7 Then Return Hm - 1
        End If
        Return Hm
    End Function

    ''' <summary>
    ''' Month number in Hy of a common-year month number (6 = Adar, which is Adar II in a leap
    ''' year).
    ''' </summary>
    Private Function RealMonth(ByVal Hy As Integer, ByVal CommonHm As Integer) As Integer
        If IsLeap(Hy) And CommonHm >= 6 Then Return CommonHm + 1
        Return CommonHm
    End Function

    Private Function IsEnglish(ByVal TextLanguage As Byte) As Boolean
        Return TextLanguage = LanguageField.LoazEnglish
    End Function
#End Region

#Region "Weekly portion"
    ''' <summary>
    ''' The festival on a date on which a Shabbat has no weekly portion: Rosh Hashana, Yom
    ''' Kippur, Sukkot to Simchat Torah, Pesach and Shavuot, with the second festival days outside
    ''' Israel (Chool). "" on other dates.
    ''' </summary>
    Private Function FestivalName(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer, ByVal Chool As Boolean) As String
        Select Case CommonMonth(Hy, Hm)
            Case 1
                Select Case Hd
                    Case 1, 2 : Return "ראש השנה"
                    Case 10 : Return "יום כיפור"
                    Case 15 : Return "סוכות"
                    Case 16 : If Chool Then Return "סוכות" Else Return "חול המועד סוכות"
                    Case 17, 18, 19, 20 : Return "חול המועד סוכות"
                    Case 21 : Return "הושענא רבה"
                    Case 22 : If Chool Then Return "שמיני עצרת" Else Return "שמחת תורה"
                    Case 23 : If Chool Then Return "שמחת תורה"
                End Select
            Case 7
                Select Case Hd
                    Case 15 : Return "פסח"
                    Case 16 : If Chool Then Return "פסח" Else Return "חול המועד פסח"
                    Case 17, 18, 19, 20 : Return "חול המועד פסח"
                    Case 21 : Return "שביעי של פסח"
                    Case 22 : If Chool Then Return "אחרון של פסח"
                End Select
            Case 9
                If Hd = 6 Or (Hd = 7 And Chool) Then Return "שבועות"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Works out the readings of the Shabbatot of the cycle that starts after Simchat Torah of
    ''' year Cy and ends before Simchat Torah of Cy + 1. Each Shabbat that is not a festival reads
    ''' the next portion. Seven pairs may be joined: Vayakhel-Pekudei, Tazria-Metzora, Acharei
    ''' Mot-Kedoshim, Behar-Bechukotai, Chukat-Balak (only outside Israel, when the second day of
    ''' Shavuot is a Shabbat), Matot-Masei and Nitzavim-Vayelech. The fixed points are: Tzav (or
    ''' Metzora in a leap year) read before Pesach, Bamidbar before Shavuot, Devarim on the
    ''' Shabbat before Tisha B'Av, Nitzavim before Rosh Hashana and Haazinu before Sukkot. A pair
    ''' is joined on its own Shabbat only when the Shabbatot left before its fixed point are too
    ''' few for the portions left.
    ''' </summary>
    Private Sub BuildCycle(ByVal Cy As Integer, ByVal Chool As Boolean)
        If Cy = CycleYear And Chool = CycleChool And CycleDays IsNot Nothing Then Exit Sub
        Dim Nisan As Integer = RealMonth(Cy, 7)
        Dim StartDay As Long = DayNo(Cy, 1, 22) + 1
        Do While WeekDayNo(StartDay) <> 7
            StartDay += 1
        Loop
        Dim EndDay As Long = DayNo(Cy + 1, 1, 22)
        Dim Days As New List(Of Long)
        For d As Long = StartDay To EndDay - 1 Step 7
            Dim H As Hebrew_Date = HebOfDay(d)
            If FestivalName(H.Year, H.Month, H.Day, Chool) = "" Then Days.Add(d)
        Next
        ' Fixed points: the first day by which the portion must have been read.
        Dim LimitDay() As Long = {DayNo(Cy, Nisan, 15), DayNo(Cy, Nisan + 2, 6), DayNo(Cy, Nisan + 4, 10), DayNo(Cy + 1, 1, 1), EndDay}
        Dim LimitPortion() As Integer = {25, 34, 44, 51, 53}
        If IsLeap(Cy) Then LimitPortion(0) = 28
        Dim ChukatBalak As Boolean = Chool And WeekDayNo(DayNo(Cy, Nisan + 2, 7)) = 7
        Dim n As Integer = Days.Count
        Dim First(n - 1), Second(n - 1) As Integer
        Dim p As Integer = 1
        For i As Integer = 0 To n - 1
            First(i) = p : Second(i) = 0
            If p > 53 Then First(i) = 0 : Continue For
            Dim Joinable As Boolean = False
            Select Case p
                Case 22, 27, 29, 32, 42, 51 : Joinable = True
                Case 39 : Joinable = ChukatBalak
            End Select
            If Joinable Then
                ' The fixed point of the pair is the first one at or after its second portion.
                Dim k As Integer = 0
                Do While LimitPortion(k) < p + 1
                    k += 1
                Loop
                Dim Available As Integer = 0
                For j As Integer = i To n - 1
                    If Days(j) < LimitDay(k) Then Available += 1
                Next
                If LimitPortion(k) - p + 1 > Available Then Second(i) = p + 1 : p += 1
            End If
            p += 1
        Next
        CycleDays = Days.ToArray
        CycleFirst = First
        CycleSecond = Second
        CycleYear = Cy
        CycleChool = Chool
    End Sub

    ''' <summary>
    ''' The reading of the Shabbat of the week (Sunday to Shabbat) of HD. First is the portion
    ''' number and Second the joined portion or 0. When that Shabbat is a festival, First is 0 and
    ''' Festival names the festival.
    ''' </summary>
    Private Sub WeekReading(ByVal HD As Hebrew_Date, ByVal Chool As Boolean, ByRef First As Integer, ByRef Second As Integer, ByRef Festival As String, ByRef ShabbatDay As Long)
        First = 0 : Second = 0 : Festival = ""
        Dim d As Long = DayNo(HD.Year, HD.Month, HD.Day)
        ShabbatDay = d + 7 - WeekDayNo(d)
        Dim SH As Hebrew_Date = HebOfDay(ShabbatDay)
        Festival = FestivalName(SH.Year, SH.Month, SH.Day, Chool)
        If Festival <> "" Then Exit Sub
        ' Until Simchat Torah the Shabbat belongs to the cycle of the year before.
        Dim Cy As Integer = SH.Year
        If SH.Month = 1 And SH.Day <= 23 Then Cy -= 1
        SyncLock CycleLock
            BuildCycle(Cy, Chool)
            Dim i As Integer = Array.BinarySearch(CycleDays, ShabbatDay)
            If i >= 0 Then First = CycleFirst(i) : Second = CycleSecond(i)
        End SyncLock
    End Sub

    Private Function PortionText(ByVal Names() As String, ByVal First As Integer, ByVal Second As Integer) As String
        If First < 1 Or First > 54 Then Return ""
        If Second > 0 Then Return Names(First) & "-" & Names(Second)
        Return Names(First)
    End Function

    Private Function ValidDate(ByVal HD As Hebrew_Date) As Boolean
        Return HD.Year > 1 And HD.Month >= 1 And HD.Day >= 1
    End Function

    ''' <summary>
    ''' The weekly portion read on the Shabbat of the week of HD, e.g. "וישלח" or joined
    ''' "ויקהל-פקודי"; Chool = outside Israel. When that Shabbat is a festival its name is
    ''' given instead, e.g. "חול המועד פסח".
    ''' </summary>
    Public Function Parasha(ByVal HD As Hebrew_Date, ByVal Chool As Boolean) As String
        If Not ValidDate(HD) Then Return ""
        Dim First, Second As Integer, Festival As String = "", ShabbatDay As Long
        WeekReading(HD, Chool, First, Second, Festival, ShabbatDay)
        If First = 0 Then Return Festival
        Return PortionText(ParashaNames, First, Second)
    End Function

    ''' <summary>
    ''' Parasha with the English names, e.g. "Vayakhel-Pekudei" or "Chol Hamoed Pesach".
    ''' </summary>
    Public Function ParashaEng(ByVal HD As Hebrew_Date, ByVal Chool As Boolean) As String
        If Not ValidDate(HD) Then Return ""
        Dim First, Second As Integer, Festival As String = "", ShabbatDay As Long
        WeekReading(HD, Chool, First, Second, Festival, ShabbatDay)
        If First = 0 Then Return Translate_Day_Description(Festival, LanguageField.LoazEnglish)
        Return PortionText(ParashaNamesEng, First, Second)
    End Function

    ''' <summary>
    ''' Changes the spelling of the portion names in ParashaName (one name or names joined by
    ''' "-"): ToChumash = False gives the Israeli full spelling (e.g. קרח to קורח, שלח to שלח לך),
    ''' True the spelling of the Chumash. Other text is kept.
    ''' </summary>
    Public Function ChangeParashaName(ByVal ParashaName As String, ByVal ToChumash As Boolean) As String
        If ParashaName Is Nothing Then Return ""
        Dim Parts() As String = ParashaName.Split("-"c)
        For i As Integer = 0 To Parts.Length - 1
            Dim Name As String = Parts(i).Trim
            For j As Integer = 0 To NamesChumash.Length - 1
                If ToChumash And Name = NamesIsrael(j) Then Parts(i) = NamesChumash(j) : Exit For
                If Not ToChumash And Name = NamesChumash(j) Then Parts(i) = NamesIsrael(j) : Exit For
            Next
        Next
        Return String.Join("-", Parts)
    End Function
#End Region

#Region "Names of days, haftara and Torah reading"
    ''' <summary>
    ''' Day of the week (1 = Sunday ... 7 = Shabbat) of a Hebrew date.
    ''' </summary>
    Private Function WeekDayOf(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer) As Integer
        Return WeekDayNo(DayNo(Hy, Hm, Hd))
    End Function

    ''' <summary>
    ''' True on the days of Chanukah, 25 Kislev to 2 Tevet (3 Tevet after a 29-day Kislev).
    ''' </summary>
    Private Function IsChanukah(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer) As Boolean
        If Hm = 3 Then Return Hd >= 25
        If Hm = 4 Then Return Hd <= 2 Or (Hd = 3 And HebMonthDaysCount(Hy, 3) = 29)
        Return False
    End Function

    ''' <summary>
    ''' The special Shabbat of the four portions on Shabbat day DayNumber of year Hy: "שקלים"
    ''' (on or before 1 Adar), "זכור" (before Purim), "פרה" (before HaChodesh), "החודש" (on or
    ''' before 1 Nisan), else "".
    ''' </summary>
    Private Function FourParashiyot(ByVal Hy As Integer, ByVal DayNumber As Long) As String
        Dim Adar As Long = DayNo(Hy, RealMonth(Hy, 6), 1)
        Dim Nisan As Long = DayNo(Hy, RealMonth(Hy, 7), 1)
        If DayNumber <= Adar And DayNumber > Adar - 7 Then Return "שקלים"
        If DayNumber >= Adar + 6 And DayNumber <= Adar + 12 Then Return "זכור"
        If DayNumber <= Nisan And DayNumber > Nisan - 7 Then Return "החודש"
        If DayNumber <= Nisan - 7 And DayNumber > Nisan - 14 Then Return "פרה"
        Return ""
    End Function

    ''' <summary>
    ''' The names of the day (festivals, fasts, Rosh Chodesh, Chanukah, Purim, the Israeli days
    ''' of remembrance and independence ...), in order, on Hebrew date Hy/Hm/Hd.
    ''' </summary>
    Private Function DayNames(ByVal Hy As Integer, ByVal Hm As Integer, ByVal Hd As Integer, ByVal Chool As Boolean) As List(Of String)
        Dim L As New List(Of String)
        Dim Wd As Integer = WeekDayOf(Hy, Hm, Hd)
        Dim F As String = FestivalName(Hy, Hm, Hd, Chool)
        If F <> "" Then L.Add(F)
        If Hd = 30 Or (Hd = 1 And Hm <> 1) Then L.Add("ראש חודש")
        If IsChanukah(Hy, Hm, Hd) Then L.Add("חנוכה")
        Dim m As Integer = CommonMonth(Hy, Hm)
        Select Case m
            Case 0 ' Adar I
                If Hd = 14 Then L.Add("פורים קטן")
                If Hd = 15 Then L.Add("שושן פורים קטן")
            Case 1
                If (Hd = 3 And Wd <> 7) Or (Hd = 4 And Wd = 1) Then L.Add("צום גדליה")
                If Hd = 9 Then L.Add("ערב יום כיפור")
                If Hd = 14 Then L.Add("ערב סוכות")
            Case 4
                If Hd = 10 Then L.Add("עשרה בטבת")
            Case 5
                If Hd = 15 Then L.Add("ט״ו בשבט")
            Case 6
                If (Hd = 13 And Wd <> 7) Or (Hd = 11 And Wd = 5) Then L.Add("תענית אסתר")
                If Hd = 14 Then L.Add("פורים")
                If Hd = 15 Then L.Add("שושן פורים")
            Case 7
                If Hd = 14 Then L.Add("ערב פסח")
                If Hy >= 5711 Then
                    Dim Shoah As Integer = 27
                    Select Case WeekDayOf(Hy, Hm, 27)
                        Case 6 : Shoah = 26
                        Case 1 : Shoah = 28
                    End Select
                    If Hd = Shoah Then L.Add("יום השואה")
                End If
            Case 8
                If Hy >= 5708 Then
                    ' Independence day is 5 Iyar, brought forward to Thursday from Friday or
                    ' Shabbat, and put off to Tuesday from Monday; the day of remembrance is the
                    ' day before.
                    Dim Atzmaut As Integer = 5
                    Select Case WeekDayOf(Hy, Hm, 5)
                        Case 6 : Atzmaut = 4
                        Case 7 : Atzmaut = 3
                        Case 2 : If Hy >= 5764 Then Atzmaut = 6
                    End Select
                    If Hd = Atzmaut - 1 And Hy >= 5709 Then L.Add("יום הזיכרון")
                    If Hd = Atzmaut Then L.Add("יום העצמאות")
                End If
                If Hd = 18 Then L.Add("ל״ג בעומר")
                If Hd = 28 And Hy >= 5728 Then L.Add("יום ירושלים")
            Case 9
                If Hd = 5 Then L.Add("ערב שבועות")
            Case 10
                If (Hd = 17 And Wd <> 7) Or (Hd = 18 And Wd = 1) Then L.Add("שבעה עשר בתמוז")
            Case 11
                If (Hd = 9 And Wd <> 7) Or (Hd = 10 And Wd = 1) Then L.Add("תשעה באב")
                If Hd = 15 Then L.Add("ט״ו באב")
            Case 12
                If Hd = 29 Then L.Add("ערב ראש השנה")
        End Select
        Return L
    End Function

    ''' <summary>
    ''' The names of the day HebDate (Day_Of_Week 1 = Sunday ... 7 = Shabbat), joined by ", ",
    ''' e.g. "ראש חודש, חנוכה"; "" on a day without a name. Chool = outside Israel.
    ''' </summary>
    Public Function HebDayName(ByVal HebDate As Hebrew_Date, ByVal Day_Of_Week As Int16, ByVal Chool As Boolean, ByVal SelNusach As String, ByVal Details As String) As String
        If Not ValidDate(HebDate) Then Return ""
        Return String.Join(", ", DayNames(HebDate.Year, HebDate.Month, HebDate.Day, Chool).ToArray)
    End Function

    ''' <summary>
    ''' The names of a day description (as HebDayName and Parasha give them) in the language:
    ''' English for LoazEnglish, else the text as it is. Unknown names are kept.
    ''' </summary>
    Public Function Translate_Day_Description(ByVal Description As String, ByVal TextLanguage As Byte) As String
        If Description Is Nothing Then Return ""
        If Not IsEnglish(TextLanguage) Then Return Description
        Dim Parts() As String = Description.Split(New String() {", "}, StringSplitOptions.None)
        For i As Integer = 0 To Parts.Length - 1
            Dim k As Integer = Array.IndexOf(DayNamesHeb, Parts(i).Trim)
            If k >= 0 Then
                Parts(i) = DayNamesEng(k)
            Else
                k = Array.IndexOf(ParashaNames, Parts(i).Trim)
                If k > 0 Then Parts(i) = ParashaNamesEng(k)
            End If
        Next
        Return String.Join(", ", Parts)
    End Function

    Private Function VerseText(ByVal Book As Integer, ByVal Chapter As Integer, ByVal Verse As Integer, ByVal TextLanguage As Byte) As String
        If IsEnglish(TextLanguage) Then Return BookEng(Book) & " " & Chapter & ":" & Verse
        Return BookHeb(Book) & " " & Gim(Chapter, False) & ", " & Gim(Verse, False)
    End Function

    ''' <summary>
    ''' The haftara of the Shabbat of the week of HD by its opening verse, e.g. "ישעיהו מ, א"
    ''' ("Isaiah 40:1" in English), for Minhag "אשכנזים" or "ספרדים". Festivals, Shabbat Chanukah,
    ''' the four portions, Rosh Chodesh and its eve, the three Shabbatot of affliction, the seven
    ''' of consolation and Shabbat Shuva have their own haftara; other Shabbatot that of the
    ''' portion (of the second one when joined).
    ''' </summary>
    Public Function HaftaraString(ByVal HD As Hebrew_Date, ByVal Minhag As String, ByVal Chool As Boolean, ByVal TextLanguage As Byte) As String
        If Not ValidDate(HD) Then Return ""
        Dim Sefaradi As Boolean = Minhag IsNot Nothing AndAlso Minhag.Contains("ספרד")
        Dim First, Second As Integer, Festival As String = "", ShabbatDay As Long
        WeekReading(HD, Chool, First, Second, Festival, ShabbatDay)
        Dim SH As Hebrew_Date = HebOfDay(ShabbatDay)
        Dim y As Integer = SH.Year, d As Integer = SH.Day
        Dim m As Integer = CommonMonth(y, SH.Month)
        ' Festivals that fall on Shabbat.
        If First = 0 Then
            Select Case m
                Case 1
                    Select Case d
                        Case 1 : Return VerseText(3, 1, 1, TextLanguage)
                        Case 10 : Return VerseText(7, 57, 14, TextLanguage)
                        Case 15 : Return VerseText(16, 14, 1, TextLanguage)
                        Case 16 : If Chool Then Return VerseText(5, 8, 2, TextLanguage) Else Return VerseText(9, 38, 18, TextLanguage)
                        Case 22 : If Chool Then Return VerseText(5, 8, 54, TextLanguage) Else Return VerseText(1, 1, 1, TextLanguage)
                        Case Else : Return VerseText(9, 38, 18, TextLanguage)
                    End Select
                Case 7
                    Select Case d
                        Case 15 : If Sefaradi Then Return VerseText(1, 5, 2, TextLanguage) Else Return VerseText(1, 3, 5, TextLanguage)
                        Case 21 : Return VerseText(4, 22, 1, TextLanguage)
                        Case 22 : Return VerseText(7, 10, 32, TextLanguage)
                        Case Else : Return VerseText(9, 37, 1, TextLanguage)
                    End Select
                Case 9
                    If d = 6 Then Return VerseText(9, 1, 1, TextLanguage)
                    If Sefaradi Then Return VerseText(15, 3, 1, TextLanguage) Else Return VerseText(15, 2, 20, TextLanguage)
            End Select
            Return ""
        End If
        ' Shabbat Chanukah: the second Shabbat of Chanukah reads "ויעש חירום".
        If IsChanukah(y, SH.Month, d) Then
            If IsChanukah(y, HebOfDay(ShabbatDay - 7).Month, HebOfDay(ShabbatDay - 7).Day) Then Return VerseText(5, 7, 40, TextLanguage)
            Return VerseText(16, 2, 14, TextLanguage)
        End If
        Select Case FourParashiyot(y, ShabbatDay)
            Case "שקלים" : If Sefaradi Then Return VerseText(6, 11, 17, TextLanguage) Else Return VerseText(6, 12, 1, TextLanguage)
            Case "זכור" : If Sefaradi Then Return VerseText(3, 15, 1, TextLanguage) Else Return VerseText(3, 15, 2, TextLanguage)
            Case "פרה" : Return VerseText(9, 36, 16, TextLanguage)
            Case "החודש" : If Sefaradi Then Return VerseText(9, 45, 18, TextLanguage) Else Return VerseText(9, 45, 16, TextLanguage)
        End Select
        ' The three Shabbatot before Tisha B'Av and the seven after it, counted from Shabbat
        ' Chazon (the Shabbat of 3 to 9 Av).
        Dim Chazon As Long = DayNo(y, RealMonth(y, 11), 9)
        Chazon -= WeekDayNo(Chazon) Mod 7
        Dim Weeks As Long = (ShabbatDay - Chazon) \ 7
        If ShabbatDay >= Chazon - 14 And ShabbatDay <= Chazon + 49 Then
            Select Case Weeks
                Case -2 : Return VerseText(8, 1, 1, TextLanguage)
                Case -1 : Return VerseText(8, 2, 4, TextLanguage)
                Case 0 : Return VerseText(7, 1, 1, TextLanguage)
                Case 1 : Return VerseText(7, 40, 1, TextLanguage)
                Case 2 : Return VerseText(7, 49, 14, TextLanguage)
                Case 3 : Return VerseText(7, 54, 11, TextLanguage)
                Case 4 : Return VerseText(7, 51, 12, TextLanguage)
                Case 5 : Return VerseText(7, 54, 1, TextLanguage)
                Case 6 : Return VerseText(7, 60, 1, TextLanguage)
                Case 7 : Return VerseText(7, 61, 10, TextLanguage)
            End Select
        End If
        ' Shabbat Shuva, between Rosh Hashana and Yom Kippur.
        If m = 1 And d <= 9 Then Return VerseText(10, 14, 2, TextLanguage)
        ' Shabbat Rosh Chodesh and the Shabbat before Rosh Chodesh.
        If d = 30 Or d = 1 Then Return VerseText(7, 66, 1, TextLanguage)
        If d = 29 And m <> 12 Then Return VerseText(3, 20, 18, TextLanguage)
        Dim P As Integer = First
        If Second > 0 And First <> 51 Then P = Second
        If Sefaradi Then
            Return VerseText(HaftaraSef(P, 0), HaftaraSef(P, 1), HaftaraSef(P, 2), TextLanguage)
        Else
            Return VerseText(HaftaraAsh(P, 0), HaftaraAsh(P, 1), HaftaraAsh(P, 2), TextLanguage)
        End If
    End Function

    ''' <summary>
    ''' The Torah reading of the day HebDate (Day_Of_Week 1 = Sunday ... 7 = Shabbat): on
    ''' Shabbat the portion with Rosh Chodesh, Chanukah or one of the four portions added; on a
    ''' festival, Rosh Chodesh, Chanukah, Purim (15 Adar in Jerusalem, IsJer) or a fast its name;
    ''' on Monday and Thursday the portion of the coming Shabbat; "" on a day without a reading.
    ''' </summary>
    Public Function Kriat_Hatora(ByVal HebDate As Hebrew_Date, ByVal Day_Of_Week As Int16, ByVal Chool As Boolean, ByVal IsJer As Boolean, ByVal TextLanguage As Byte) As String
        If Not ValidDate(HebDate) Then Return ""
        Dim y As Integer = HebDate.Year, hm As Integer = HebDate.Month, d As Integer = HebDate.Day
        Dim DayN As Long = DayNo(y, hm, d)
        Dim Wd As Integer = WeekDayNo(DayN)
        Dim Names As List(Of String) = DayNames(y, hm, d, Chool)
        Dim L As New List(Of String)
        Dim Fest As String = FestivalName(y, hm, d, Chool)
        If Fest <> "" Then
            L.Add(Fest)
        ElseIf Wd = 7 Then
            Dim First, Second As Integer, Festival As String = "", ShabbatDay As Long
            WeekReading(HebDate, Chool, First, Second, Festival, ShabbatDay)
            If IsEnglish(TextLanguage) Then L.Add(PortionText(ParashaNamesEng, First, Second)) Else L.Add(PortionText(ParashaNames, First, Second))
            If Names.Contains("ראש חודש") Then L.Add("ראש חודש")
            If Names.Contains("חנוכה") Then L.Add("חנוכה")
            Dim Four As String = FourParashiyot(y, DayN)
            If Four <> "" Then L.Add(Four)
            If IsJer And CommonMonth(y, hm) = 6 And d = 15 Then L.Add("פורים")
        Else
            For Each N As String In Names
                Select Case N
                    Case "ראש חודש", "חנוכה", "צום גדליה", "עשרה בטבת", "תענית אסתר", "שבעה עשר בתמוז", "תשעה באב"
                        L.Add(N)
                    Case "פורים" : If Not IsJer Then L.Add(N)
                    Case "שושן פורים" : If IsJer Then L.Add("פורים")
                End Select
            Next
            If L.Count = 0 And (Wd = 2 Or Wd = 5) Then
                ' Monday and Thursday read the start of the portion of the next Shabbat that has
                ' one.
                Dim First, Second As Integer, Festival As String = "", ShabbatDay As Long
                Dim Look As Hebrew_Date = HebDate
                For w As Integer = 0 To 3
                    WeekReading(Look, Chool, First, Second, Festival, ShabbatDay)
                    If First > 0 Then Exit For
                    Look = HebOfDay(ShabbatDay + 1)
                Next
                If First > 0 Then
                    If IsEnglish(TextLanguage) Then L.Add(ParashaNamesEng(First)) Else L.Add(ParashaNames(First))
                End If
            End If
        End If
        Return Translate_Day_Description(String.Join(", ", L.ToArray), TextLanguage)
    End Function
#End Region

#Region "Sefirat Haomer"
    Private ReadOnly SefiraNames() As String = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
    Private ReadOnly CountWords() As String = {"", "אחד", "שני", "שלשה", "ארבעה", "חמשה", "ששה", "שבעה", "שמונה", "תשעה", "עשרה"}
    Private ReadOnly CompoundWords() As String = {"", "אחד", "שנים", "שלשה", "ארבעה", "חמשה", "ששה", "שבעה", "שמונה", "תשעה"}
    Private ReadOnly TensWords() As String = {"", "עשר", "עשרים", "שלשים", "ארבעים"}

    ''' <summary>
    ''' The count of day DayNum (1 to 49) of the Omer in words, e.g. day 10: "היום עשרה ימים
    ''' שהם שבוע אחד ושלשה ימים לעומר". Nusach "אשכנז" ends with "בעומר", the others with
    ''' "לעומר".
    ''' </summary>
    Public Function SphiratHaomer(ByVal DayNum As Int16, ByVal SelNusach As String) As String
        If DayNum < 1 Or DayNum > 49 Then Return ""
        Dim Days As String
        Select Case DayNum
            Case 1 : Days = "יום אחד"
            Case 2 : Days = "שני ימים"
            Case 3 To 10 : Days = CountWords(DayNum) & " ימים"
            Case Else
                Dim Units As Integer = DayNum Mod 10, Tens As Integer = DayNum \ 10
                If Tens = 1 Then
                    Days = CompoundWords(Units) & " עשר"
                    If Units = 2 Then Days = "שנים עשר"
                ElseIf Units = 0 Then
                    Days = TensWords(Tens)
                Else
                    Days = CompoundWords(Units) & " ו" & TensWords(Tens)
                End If
                Days &= " יום"
        End Select
        Dim s As String = "היום " & Days
        If DayNum >= 7 Then
            Dim W As Integer = DayNum \ 7, R As Integer = DayNum Mod 7
            Select Case W
                Case 1 : s &= " שהם שבוע אחד"
                Case 2 : s &= " שהם שני שבועות"
                Case Else : s &= " שהם " & CountWords(W) & " שבועות"
            End Select
            Select Case R
                Case 0
                Case 1 : s &= " ויום אחד"
                Case 2 : s &= " ושני ימים"
                Case Else : s &= " ו" & CountWords(R) & " ימים"
            End Select
        End If
        If Trim(SelNusach) = "אשכנז" Then s &= " בעומר" Else s &= " לעומר"
        Return s
    End Function

    ''' <summary>
    ''' The sefira of day DayNum of the Omer: the sefira of the day within the week of the sefira
    ''' of the week, e.g. day 1 "חסד שבחסד", day 9 "גבורה שבגבורה", day 49 "מלכות שבמלכות".
    ''' </summary>
    Public Function Sphirot(ByVal DayNum As Int16) As String
        If DayNum < 1 Or DayNum > 49 Then Return ""
        Return SefiraNames((DayNum - 1) Mod 7) & " שב" & SefiraNames((DayNum - 1) \ 7)
    End Function
#End Region

#Region "Molad and Kiddush Levana"
    ''' <summary>
    ''' Parts from the start of the week of BaHaRaD to the molad of month Hm of year Hy.
    ''' </summary>
    Private Function MoladParts(ByVal Hy As Integer, ByVal Hm As Integer) As Long
        Dim MonthsElapsed As Long = CLng(Math.Floor((235.0# * Hy - 234) / 19)) + Hm - 1
        Return BaharadParts + MonthParts * MonthsElapsed
    End Function

    ''' <summary>
    ''' The molad of month Hm of year Hy by the fixed calendar (molad Tishrei of year 1 =
    ''' BaHaRaD, a month = 29 days 12 hours 793 parts), in Jerusalem time: DayWeek is the day of
    ''' the week (1 = Sunday ... 7 = Shabbat) that starts at 6 pm, Hours the hours from that 6 pm
    ''' (0-23) and Parts the parts (0-1079). JD is the moment as a Julian date in UT.
    ''' </summary>
    Public Sub MoladLuah(ByVal Hy As Integer, ByVal Hm As Integer, ByRef DayWeek As Integer, ByRef Hours As Integer, ByRef Parts As Integer, ByRef JD As Double)
        Dim Total As Long = MoladParts(Hy, Hm)
        Dim Rest As Long = Total Mod PartsPerDay
        DayWeek = CInt((Total \ PartsPerDay) Mod 7) + 1
        Hours = CInt(Rest \ 1080)
        Parts = CInt(Rest Mod 1080)
        JD = BaharadWeekStart + (Total \ PartsPerDay) + Rest / PartsPerDay - JerusalemMeanOffset / 24
    End Sub

    Private Function MoladUT(ByVal Hy As Integer, ByVal Hm As Integer) As Double
        Dim DayWeek, Hours, Parts As Integer, JD As Double
        MoladLuah(Hy, Hm, DayWeek, Hours, Parts, JD)
        Return JD
    End Function

    ''' <summary>
    ''' The molad of month Hm of year Hy as text: the month name, a line break and the time.
    ''' Traditional = False gives the clock time in Jerusalem, e.g. "מולד חשוון" / "יום שלישי
    ''' 10:37 ו-5 חלקים"; True the day, the hours from 6 pm and the parts, e.g. "יום ג 16 שעות
    ''' 671 חלקים". English for LoazEnglish.
    ''' </summary>
    Public Function MoladString(ByVal Hy As Integer, ByVal Hm As Integer, ByVal TextLanguage As Byte, ByVal Traditional As Boolean) As String
        Dim DayWeek, Hours, Parts As Integer, JD As Double
        MoladLuah(Hy, Hm, DayWeek, Hours, Parts, JD)
        Dim Eng As Boolean = IsEnglish(TextLanguage)
        Dim s As String
        If Eng Then s = "Molad " & HebMonthNameEng(Hy, Hm) Else s = "מולד " & HebMonthName(Hy, Hm)
        s &= vbCrLf
        If Traditional Then
            If Eng Then
                s &= "Day " & DayWeek & ", " & Hours & " hours " & Parts & " parts"
            Else
                s &= "יום " & Gim(DayWeek, False) & " " & Hours & " שעות " & Parts & " חלקים"
            End If
        Else
            ' Hours from 6 pm: before 6 hours it is still the evening of the day before.
            Dim Clock As Integer = Hours - 6, Wd As Integer = DayWeek
            If Clock < 0 Then
                Clock += 24 : Wd -= 1
                If Wd = 0 Then Wd = 7
            End If
            Dim ClockText As String = Clock & ":" & Format(Parts \ 18, "00")
            If Eng Then
                s &= WeekDayNameLang(Wd, LanguageField.LoazEnglish).Trim & " " & ClockText & " and " & (Parts Mod 18) & " chalakim"
            Else
                s &= "יום " & WeekDayNameLang(Wd, LanguageField.Hebrew).Trim & " " & ClockText & " ו-" & (Parts Mod 18) & " חלקים"
            End If
        End If
        Return s
    End Function

    Private Function KiddushTime(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal Text As String) As Date_And_Message
        Dim R As Date_And_Message
        R.dDate = JdToDate(JD, TP.nTimeZone + TP.nSummer)
        R.tText = Text & " " & Format(R.dDate, "HH:mm")
        Return R
    End Function

    ''' <summary>
    ''' The start of Kiddush Levana three days after the molad of month Hm of year Hy, in the
    ''' clock time of TP, with its text.
    ''' </summary>
    Public Function Begin_Kiddush_3(ByVal Hy As Integer, ByVal Hm As Integer, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As Date_And_Message
        Dim Text As String = "תחילת קידוש לבנה (3 ימים)"
        If IsEnglish(TextLanguage) Then Text = "Kiddush Levana from (3 days)"
        Return KiddushTime(MoladUT(Hy, Hm) + 3, TP, Text)
    End Function

    ''' <summary>
    ''' The start of Kiddush Levana seven days after the molad, in the clock time of TP.
    ''' </summary>
    Public Function Begin_Kiddush_7(ByVal Hy As Integer, ByVal Hm As Integer, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As Date_And_Message
        Dim Text As String = "תחילת קידוש לבנה (7 ימים)"
        If IsEnglish(TextLanguage) Then Text = "Kiddush Levana from (7 days)"
        Return KiddushTime(MoladUT(Hy, Hm) + 7, TP, Text)
    End Function

    ''' <summary>
    ''' The end of Kiddush Levana, half a mean month (14 days 18 hours 22 minutes 1 2/3 seconds)
    ''' after the molad, in the clock time of TP.
    ''' </summary>
    Public Function End_Kiddush(ByVal Hy As Integer, ByVal Hm As Integer, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As Date_And_Message
        Dim Text As String = "סוף זמן קידוש לבנה"
        If IsEnglish(TextLanguage) Then Text = "Kiddush Levana until"
        Return KiddushTime(MoladUT(Hy, Hm) + MonthParts / 2 / PartsPerDay, TP, Text)
    End Function
#End Region

#Region "Tkufot"
    ' The molad of Nisan of year 1 is day 4, 9 hours 642 parts (6 months after BaHaRaD). Shmuel's
    ' tkufa of Nisan of that year was 7 days 9 hours 642 parts before it, Rav Ada's 9 hours 642
    ' parts before it: both at the start of a Wednesday (6 pm of Tuesday).
    Private Function MoladNisanYear1() As Double
        Dim Total As Long = BaharadParts + MonthParts * 6
        Return BaharadWeekStart + (Total \ PartsPerDay) + (Total Mod PartsPerDay) / PartsPerDay
    End Function

    ''' <summary>
    ''' Shmuel's tkufa Season (0 Tishrei, 1 Tevet, 2 Nisan, 3 Tammuz) of year Hyear: a year of
    ''' 365 1/4 days and a season of 91 days 7 1/2 hours. The result is a Julian date of the
    ''' Jerusalem time taken at time zone 2, so that (JD - 1/6) has the hours from 6 pm as its
    ''' fraction.
    ''' </summary>
    Public Function TkufatShemuel(ByVal Hyear As Integer, ByVal Season As Integer) As Double
        Dim Start As Double = MoladNisanYear1() - 7 - (9 + 642 / 1080.0#) / 24
        Return Start + (Hyear - 1) * 365.25 + (Season - 2) * 91.3125 - 2 / 24.0#
    End Function

    ''' <summary>
    ''' Rav Ada's tkufa Season (0 Tishrei, 1 Tevet, 2 Nisan, 3 Tammuz) of year Hyear: a year of
    ''' 365 days 5 hours 997 parts 48 moments (235 months / 19) and a season of a quarter of it,
    ''' counted exactly in moments (76 to a part). The result is a Julian date as TkufatShemuel's.
    ''' </summary>
    Public Function TkufaRavAda(ByVal Hyear As Integer, ByVal Season As Integer) As Double
        Const MomentsPerDay As Long = PartsPerDay * 76
        Const YearMoments As Long = 365 * MomentsPerDay + (5 * 1080 + 997) * 76 + 48
        Dim Start As Double = MoladNisanYear1() - (9 + 642 / 1080.0#) / 24
        Dim Moments As Long = (Hyear - 1) * YearMoments + (Season - 2) * (YearMoments \ 4)
        Dim Days As Long = CLng(Math.Floor(Moments / MomentsPerDay))
        Dim Rest As Long = Moments - Days * MomentsPerDay
        Return Start + Days + Rest / MomentsPerDay - 2 / 24.0#
    End Function
#End Region

#Region "Views"
    ''' <summary>
    ''' The Shabbatot and named days of Hebrew year Year for place TP: Hebrew date, civil date,
    ''' day of the week and the portion or the names of the day.
    ''' </summary>
    Public Function DataNewViews(ByVal Year As Integer, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        Dim DT As New DataTable
        Dim Eng As Boolean = TextLanguage <> 1 And TextLanguage <> LanguageField.LoazGerman
        Dim Chool As Boolean = IsChool(TP)
        If Eng Then
            DT.TableName = "Shabbatot and holidays " & Year
            DT.Columns.Add("Hebrew date") : DT.Columns.Add("Date") : DT.Columns.Add("Day") : DT.Columns.Add("Description")
        Else
            DT.TableName = "שבתות ומועדים לשנת " & Gim(Year)
            DT.Columns.Add("תאריך עברי") : DT.Columns.Add("תאריך לועזי") : DT.Columns.Add("יום") : DT.Columns.Add("תיאור")
        End If
        For Hm As Integer = 1 To GetMonthsInYear(Year)
            For Dd As Integer = 1 To HebMonthDaysCount(Year, Hm)
                Dim HD As Hebrew_Date = HebrewDate(CShort(Year), CShort(Hm), CShort(Dd), 12)
                Dim Row As Object() = DayRow(HD, TP, Chool, TextLanguage, Eng, False)
                If Row IsNot Nothing Then DT.Rows.Add(Row)
            Next
        Next
        Return DT
    End Function

    ''' <summary>
    ''' Every day of month Month of Hebrew year Year for place TP: day of the month, civil date,
    ''' day of the week, the portion or the names of the day, and the Torah reading.
    ''' </summary>
    Public Function DataBetterView(ByVal Year As Integer, ByVal Month As Integer, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        Dim DT As New DataTable
        Dim Eng As Boolean = TextLanguage <> 1 And TextLanguage <> LanguageField.LoazGerman
        Dim Chool As Boolean = IsChool(TP)
        If Eng Then
            DT.TableName = HebMonthNameEng(Year, Month) & " " & Year
            DT.Columns.Add("Hebrew date") : DT.Columns.Add("Date") : DT.Columns.Add("Day") : DT.Columns.Add("Description") : DT.Columns.Add("Torah reading")
        Else
            DT.TableName = HebMonthName(Year, Month) & " " & Gim(Year)
            DT.Columns.Add("תאריך עברי") : DT.Columns.Add("תאריך לועזי") : DT.Columns.Add("יום") : DT.Columns.Add("תיאור") : DT.Columns.Add("קריאת התורה")
        End If
        For Dd As Integer = 1 To HebMonthDaysCount(Year, Month)
            Dim HD As Hebrew_Date = HebrewDate(CShort(Year), CShort(Month), CShort(Dd), 12)
            DT.Rows.Add(DayRow(HD, TP, Chool, TextLanguage, Eng, True))
        Next
        Return DT
    End Function

    ''' <summary>
    ''' One row of the views; Nothing for a day without a name when AllDays is False.
    ''' </summary>
    Private Function DayRow(ByVal HD As Hebrew_Date, ByVal TP As PlaceProperties, ByVal Chool As Boolean, ByVal TextLanguage As Byte, ByVal Eng As Boolean, ByVal AllDays As Boolean) As Object()
        Dim DayN As Long = DayNo(HD.Year, HD.Month, HD.Day)
        Dim Wd As Integer = WeekDayNo(DayN)
        Dim Lang As Byte = LanguageField.Hebrew : If Eng Then Lang = LanguageField.LoazEnglish
        Dim Desc As String = Translate_Day_Description(HebDayName(HD, Wd, Chool, "", ""), Lang)
        If Wd = 7 And FestivalName(HD.Year, HD.Month, HD.Day, Chool) = "" Then
            Dim P As String
            If Eng Then P = ParashaEng(HD, Chool) Else P = Parasha(HD, Chool)
            If Desc = "" Then Desc = P Else Desc = P & ", " & Desc
        End If
        If Desc = "" And Not AllDays Then Return Nothing
        Dim Civil As Date = JdToDate(DayN, 0).Date
        Dim HebText As String
        If Eng Then HebText = HD.Day & " " & HebMonthNameEng(HD.Year, HD.Month) Else HebText = Gim(HD.Day) & " " & HebMonthName(HD.Year, HD.Month)
        Dim Row As New List(Of Object) From {HebText, Civil.ToString("dd/MM/yyyy"), WeekDayNameLang(Wd, Lang).Trim, Desc}
        If AllDays Then Row.Add(Kriat_Hatora(HD, Wd, Chool, TP.HebName = "ירושלים", Lang))
        Return Row.ToArray
    End Function
#End Region
End Module
