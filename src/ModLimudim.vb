' Computes daily and weekly study readings for a given moment: a set of seven level names derived
' from the Hebrew date, Mishna Yomit, Psalms, Chumash, the Babylonian and Jerusalem Daf Yomi,
' three Rambam cycles and Tanya. Most entry points turn a Julian day and a local offset into
' either a Hebrew date or a count of days from a fixed cycle start. They reduce that count modulo
' the cycle length and index into a table. Tables are built on first use and kept in Static
' locals, some from hard-coded lists and others from tab- or line-separated resource texts, so
' later calls reuse them without reloading. Several cycles return a fixed not-observed marker for
' dates before their start.
Imports LanneLor.ModCivilDate
Imports LanneLor.ModHebDate
Module ModLimudim
    'תיקון הבירורים לפי  ד_מקיפה\מקום, אלול מתפשט,  ז_אישיות_מלכות_מעבר,  יג_מרכיבי רוחניות  ב_מגל הבירורים
    Structure MishnaData
        Dim Name As String
        Dim Pereq As String
        Dim NumMishnayot As Integer
        Dim SumMishnayot As Integer
    End Structure
    ''' <summary>
    ''' Start and end of one reading: the first mishna (Name1, Pereq1, Mishna1) and the last (Name2,
    ''' Pereq2, Mishna2), which may lie in different chapters or tractates.
    ''' </summary>
    Structure MishnaYomitData
        Dim Name1 As String
        Dim Name2 As String
        Dim Pereq1 As String
        Dim Pereq2 As String
        Dim Mishna1 As String
        Dim Mishna2 As String
    End Structure
    Private ArabicDigits As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' Builds seven names from the Hebrew date at the place's local offset (time zone plus summer
    ''' shift) and joins them with a line break and a "ד" prefix. Level 0 comes from the weekday and
    ''' level 1 from the week of the month. Level 2 comes from the month and year type, and levels 3
    ''' to 6 from the units, tens, hundreds and thousands digits of the year.
    ''' </summary>
    Function TikunBirurim(ByVal JD As Double, ByVal TP As PlaceProperties) As String
        Dim MyHebDate As Hebrew_Date = JdToHebDate(JD, TP.nTimeZone + TP.nSummer)
        Dim Beriyot() As String = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim Masrutim() As String = {"כתר", "חכמה", "בינה", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        Dim ChumashBinyanBeri() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim ChumashBinyanMashberet() As String = {"חסד", "גבורה", _
        "ת״ת", "נצח", "הוד", "יסוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim BirurQatan() As String = {"חכמה", "בינה", "ת״ת", "מלכות"}
        Dim BirurGadol() As String = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        ' Splits the year into decimal digits; for 5784 this gives N1000=5, N100=7, N10=8, N1=4.
        Dim N1000, N100, N10, N1 As Short
        N1000 = Int(MyHebDate.Year / 1000)
        N100 = Int((MyHebDate.Year - N1000 * 1000) / 100)
        N10 = Int((MyHebDate.Year - N1000 * 1000 - N100 * 100) / 10)
        N1 = MyHebDate.Year - N1000 * 1000 - N100 * 100 - N10 * 10
        ' Both statements after Then run only when N1 is 0: a year ending in zero uses the
        ' previous tens digit, so 5780 gives N10=7, and 5700 gives N10=-1, which is wrapped to 9.
        If N1 = 0 Then N10 -= 1 : If N10 = -1 Then N10 = 9
        ' JdToDay gives a 1-based weekday, so subtracting one indexes the seven-entry BirurGadol
        ' array.
        Dim iDayOfWeek As Short = JdToDay(JD, TP.nTimeZone + TP.nSummer)
        Dim BirurimHebDateStr(6) As String
        BirurimHebDateStr(0) = BirurGadol(iDayOfWeek - 1)
        ' Days 2 to 29 fall into four weeks: Int((Day-2)/7) maps 2–8 to 0, 9–15 to 1, 16–22 to 2
        ' and 23–29 to 3. Days 1 and 30 take a fixed name instead.
        If MyHebDate.Day <> 1 And MyHebDate.Day <> 30 Then
            Dim week As Short = Int((MyHebDate.Day - 2) / 7)
            BirurimHebDateStr(1) = BirurQatan(week)
        Else
            BirurimHebDateStr(1) = "כתר"
        End If
        ' The month table depends on the year type. A common year uses the 12-entry array and
        ' switches suffix after month 6. A leap year uses the 13-entry array and switches after
        ' month 7; month numbers are 1-based.
        Dim YearSign As String = SignYear(MyHebDate.Year)
        If YearSign = "פשוטה" Then
            BirurimHebDateStr(2) = ChumashBinyanBeri(MyHebDate.Month - 1) & vbCrLf
            Select Case MyHebDate.Month - 1
                Case 0 To 5 : BirurimHebDateStr(2) &= "דמ״ה דמ״ה" & vbCrLf & "ומ״ה דב״ן"
                Case 6 To 11 : BirurimHebDateStr(2) &= "דב״ן דמ״ה" & vbCrLf & "ודב״ן דב״ן"
            End Select
        ElseIf YearSign = "מעוברת" Then
            BirurimHebDateStr(2) = ChumashBinyanMashberet(MyHebDate.Month - 1) & vbCrLf
            Select Case MyHebDate.Month - 1
                Case 0 To 6 : BirurimHebDateStr(2) &= "דמ״ה דמ״ה" & vbCrLf & "ומ״ה דב״ן"
                Case 7 To 12 : BirurimHebDateStr(2) &= "דב״ן דמ״ה" & vbCrLf & "ודב״ן דב״ן"
            End Select
        End If
        ' A zero units digit becomes 10 so it selects the last Masrutim entry (index 9). Beriyot
        ' has six entries, so only thousands digits 0 to 5 have a name.
        If N1 = 0 Then N1 = 10
        BirurimHebDateStr(3) = Masrutim(N1 - 1)
        BirurimHebDateStr(4) = Masrutim(N10)
        BirurimHebDateStr(5) = Masrutim(N100)
        BirurimHebDateStr(6) = Beriyot(N1000)
        ' Entries are joined with a line break and "ד" between them; the first entry gets no
        ' prefix.
        Dim str As String = ""
        For I As Short = 0 To 6
            If I > 0 Then str &= vbCrLf & "ד"
            str &= BirurimHebDateStr(I)
        Next
        Return str
    End Function
    ''' <summary>
    ''' Formats one day's pair from MishnaYomitStrings. When both ends lie in one chapter the result
    ''' is "tractate chapter, first-last"; otherwise each end gets its own chapter, plus its
    ''' tractate when that changes.
    ''' </summary>
    Function DailyMishnaYomit(ByVal JD As Double, ByVal TimeZone As Single) As String
        Dim MishnaDetails As MishnaYomitData = MishnaYomitStrings(JD, TimeZone)
        ' Before this Julian day the cycle is reported as not observed; the lookup above has
        ' already run, but its result is discarded.
        If JD < 2423673.4169# Then Return "לא נהג"
        Dim OutputStr As String = ""
        If MishnaDetails.Name1 = MishnaDetails.Name2 Then
            If MishnaDetails.Pereq1 = MishnaDetails.Pereq2 Then
                OutputStr = MishnaDetails.Name1 & " " & MishnaDetails.Pereq1 & ", " & MishnaDetails.Mishna1 & "-" & MishnaDetails.Mishna2
            Else
                OutputStr = MishnaDetails.Name1 & " " & MishnaDetails.Pereq1 & "," & MishnaDetails.Mishna1 & " - " & MishnaDetails.Pereq2 & "," & MishnaDetails.Mishna2
            End If
        Else
            OutputStr = MishnaDetails.Name1 & " " & MishnaDetails.Pereq1 & "," & MishnaDetails.Mishna1 & " - " & MishnaDetails.Name2 & " " & MishnaDetails.Pereq2 & "," & MishnaDetails.Mishna2
        End If
        ' ASCII quote marks are stripped before the abbreviations are applied, so the ' and " that
        ' the abbreviations add survive. The final Replace drops only the Hebrew geresh and
        ' gershayim characters, and reversing the order would lose the abbreviation marks.
        OutputStr = Replace(OutputStr, "'", "")
        OutputStr = Replace(OutputStr, Chr(34), "")
        OutputStr = Replace(OutputStr, "טבול יום", "טבו""י")
        OutputStr = Replace(OutputStr, "מקוואות", "מקווא'")
        OutputStr = Replace(OutputStr, "מכשירין", "מכשיר'")
        OutputStr = Replace(OutputStr, "סנהדרין", "סנה'")
        OutputStr = Replace(OutputStr, "בבא בתרא", "ב""ב")
        OutputStr = Replace(OutputStr, "בבא מציעא", "ב""מ")
        OutputStr = Replace(OutputStr, "בבא קמא", "ב""ק")
        Return OutputStr.Replace("״", "").Replace("׳", "")
    End Function
    ''' <summary>
    ''' Reports the span read from Sunday to Saturday of the week containing JD. Subtracting the
    ''' 1-based weekday gives the day before Sunday, so +1 is Sunday and +7 is Saturday. With
    ''' שתי_שורות the end goes on a second line with its tractate name; on one line that name is
    ''' omitted when it equals the start's tractate.
    ''' </summary>
    Function WeeklyMishnaYomit(ByVal JD As Double, ByVal שתי_שורות As Boolean, ByVal TimeZone As Single) As String
        If JD < 2423673.4169# Then Return "לא נהג"
        Dim dblDayNum As Double = JD - JdToDay(JD, TimeZone)
        Dim ThisSunday As MishnaYomitData = MishnaYomitStrings(dblDayNum + 1, TimeZone)
        Dim NextSaturday As MishnaYomitData = MishnaYomitStrings(dblDayNum + 7, TimeZone)
        If שתי_שורות Then
            ' The trailing space separates the end's tractate name from its chapter, since the
            ' concatenation below adds none; when the name is blanked no space is wanted.
            NextSaturday.Name2 = NextSaturday.Name2 & " "
        ElseIf ThisSunday.Name1 = NextSaturday.Name2 Then
            NextSaturday.Name2 = ""
        Else
            NextSaturday.Name2 = NextSaturday.Name2 & " "
        End If
        Dim WeeklyMishna As String = ThisSunday.Name1 & " " & ThisSunday.Pereq1 & "," & ThisSunday.Mishna1
        If Not שתי_שורות Then
            WeeklyMishna &= " - " & NextSaturday.Name2 & NextSaturday.Pereq2 & "," & NextSaturday.Mishna2
        Else
            WeeklyMishna &= vbCrLf & NextSaturday.Name2 & NextSaturday.Pereq2 & "," & NextSaturday.Mishna2
        End If
        ' Same clean-up order as in DailyMishnaYomit: strip ASCII quotes, abbreviate, then drop
        ' Hebrew marks.
        WeeklyMishna = Replace(WeeklyMishna, "'", "")
        WeeklyMishna = Replace(WeeklyMishna, Chr(34), "")
        WeeklyMishna = Replace(WeeklyMishna, "טבול יום", "טבו""י")
        WeeklyMishna = Replace(WeeklyMishna, "מקוואות", "מקווא'")
        WeeklyMishna = Replace(WeeklyMishna, "מכשירין", "מכשיר'")
        WeeklyMishna = Replace(WeeklyMishna, "סנהדרין", "סנה'")
        WeeklyMishna = Replace(WeeklyMishna, "בבא בתרא", "ב""ב")
        WeeklyMishna = Replace(WeeklyMishna, "בבא מציעא", "ב""מ")
        WeeklyMishna = Replace(WeeklyMishna, "בבא קמא", "ב""ק")
        Return WeeklyMishna.Replace("״", "").Replace("׳", "")
    End Function
    ''' <summary>
    ''' Returns the two mishnayot for the day of JD, read two per day through the whole table in a
    ''' repeating cycle. The table is parsed from the Mishnayot_Num resource on the first call and
    ''' kept in Static arrays; an empty MishnaData(0).Name means it is not loaded yet.
    ''' </summary>
    Function MishnaYomitStrings(ByVal JD As Double, ByVal TimeZone As Single) As MishnaYomitData
        Static MishnaData(600) As MishnaData
        Static SumMishnayot(80) As Short
        Static iNumPerakim As Short, iNumRows As Short, iSumMishnayot As Short
        If MishnaData(0).Name = "" Then
            iNumPerakim = 0
            iSumMishnayot = 0
            ' Each resource line holds name, chapter and count separated by tabs, up to a "<END>"
            ' line. A blank name continues the previous tractate, so the first line must carry a
            ' name. A named line starts a new tractate and records the running total in
            ' SumMishnayot. At most 601 rows fit in MishnaData.
            Dim MishnaLine As String = My.Resources.res_Fixed_Texts.Mishnayot_Num
            Dim MishnaArr() As String = Split(MishnaLine, vbCrLf)
            Dim I As Short = 0
            For I = 0 To MishnaArr.Length - 1
                If MishnaArr(I).Trim = "<END>" Then Exit For
                Dim rowstr As String = MishnaArr(I)
                Dim DD() As String = Split(rowstr, Chr(9))
                If DD(0) = "" Then DD(0) = MishnaData(I - 1).Name Else iNumPerakim += 1 : SumMishnayot(iNumPerakim) = iSumMishnayot
                MishnaData(I).Name = DD(0)
                MishnaData(I).Pereq = DD(1)
                MishnaData(I).NumMishnayot = Val(DD(2))
                MishnaData(I).SumMishnayot = iSumMishnayot
                iSumMishnayot += MishnaData(I).NumMishnayot
            Next
            ' iNumRows is the number of data rows; the entry at that index is never filled, so its
            ' SumMishnayot stays 0.
            iNumRows = I
        End If
        Dim YearDaysNow, YearDays0 As Integer
        Dim MishnaNum As Short, SumMish As Short
        Dim hhy, hhm, hhr As Short
        Dim hdd As Single
        Dim hj As Double
        Dim MishnaDetails As MishnaYomitData
        ' The date parts from NJDTLD are rebuilt into hj through LDTNJD with zeros in the other
        ' arguments, and hj rather than JD drives the day count from the cycle start.
        Call NJDTLD(JD, TimeZone, 0, hhy, hhm, hhr, hdd)
        Call LDTNJD(hj, 0, 0, hhy, hhm, hhr, 0)
        Dim CycleStartJD As Double = HebDateToJd(HebrewDate(5765, 1, 21, 0), 0)
        YearDaysNow = hj - CycleStartJD
        ' The cycle lasts half the total mishnayot in days. Mod yields 0 on the cycle's last day
        ' and negative values before the start, so adding one cycle puts YearDays0 in 1..cycle
        ' length. The day's pair is then overall mishnayot 2*YearDays0-1 and 2*YearDays0.
        YearDays0 = YearDaysNow Mod (iSumMishnayot / 2)
        If YearDays0 <= 0 Then YearDays0 += iSumMishnayot / 2
        ' Finds the row holding overall mishna 2*YearDays0: the first row whose next row's running
        ' total is at or above it. For the last row the next entry's total is 0, so the test never
        ' passes. The loop then ends with MishnaNum = iNumRows, which the following line clamps to
        ' the last real row.
        For MishnaNum = 0 To iNumRows - 1
            If YearDays0 * 2 <= MishnaData(MishnaNum + 1).SumMishnayot Then Exit For
        Next
        If MishnaNum = iNumRows Then MishnaNum = iNumRows - 1
        ' SumMish becomes the position of the first mishna within the row. Example: with rows of 5
        ' and 4 mishnayot (totals 0 and 5) and YearDays0 = 4, target 8 is in row 1 and SumMish =
        ' 8-5-1 = 2, giving mishnayot 2 and 3. With YearDays0 = 3, target 6 gives SumMish 0, so
        ' the pair starts at mishna 5 of row 0 and ends at mishna 1 of row 1.
        SumMish = YearDays0 * 2 - MishnaData(MishnaNum).SumMishnayot
        SumMish -= 1
        If SumMish = 0 Then
            MishnaDetails.Name1 = MishnaData(MishnaNum - 1).Name.Trim
            MishnaDetails.Pereq1 = MishnaData(MishnaNum - 1).Pereq.Trim
            MishnaDetails.Mishna1 = Gim(CShort(MishnaData(MishnaNum - 1).NumMishnayot), True).Replace("׳", "")
        Else
            MishnaDetails.Name1 = MishnaData(MishnaNum).Name.Trim
            MishnaDetails.Pereq1 = MishnaData(MishnaNum).Pereq.Trim
            MishnaDetails.Mishna1 = Gim(SumMish, True).Replace("׳", "")
        End If
        MishnaDetails.Name2 = MishnaData(MishnaNum).Name.Trim
        MishnaDetails.Pereq2 = MishnaData(MishnaNum).Pereq.Trim
        MishnaDetails.Mishna2 = Gim(CShort(SumMish + 1), True).Replace("׳", "")
        MishnaYomitStrings = MishnaDetails
    End Function
    ''' <summary>
    ''' Same seven-level result as the Julian-day overload, taken directly from a Hebrew date. The
    ''' weekday is computed at offset zero and leap years are found with IsLeap. All entries are
    ''' joined on one line with " ד" separators and no line breaks inside entry 2.
    ''' </summary>
    Function TikunBirurim(ByVal MyHebDate As Hebrew_Date) As String
        ' bLeap2 is True, so the ElseIf branch below covers every leap year.
        Const bLeap2 = True
        Dim Beriyot() As String = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim Masrutim() As String = {"כתר", "חכמה", "בינה", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        Dim ChumashBinyanBeri() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim ChumashBinyanMashberet() As String = {"חסד", "גבורה", _
        "ת״ת", "נצח", "הוד", "יסוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim BirurQatan() As String = {"חכמה", "בינה", "ת״ת", "מלכות"}
        Dim BirurGadol() As String = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        Dim N1000, N100, N10, N1 As Short
        N1000 = Int(MyHebDate.Year / 1000)
        N100 = Int((MyHebDate.Year - N1000 * 1000) / 100)
        N10 = Int((MyHebDate.Year - N1000 * 1000 - N100 * 100) / 10)
        N1 = MyHebDate.Year - N1000 * 1000 - N100 * 100 - N10 * 10
        If N1 = 0 Then N10 -= 1 : If N10 = -1 Then N10 = 9
        Dim JD As Double = HebDateToJd(MyHebDate, 0)
        Dim iDayOfWeek As Short = JdToDay(JD, 0)
        Dim BirurimHebDateStr(6) As String
        BirurimHebDateStr(0) = BirurGadol(iDayOfWeek - 1)
        If MyHebDate.Day <> 1 And MyHebDate.Day <> 30 Then
            Dim week As Short = Int((MyHebDate.Day - 2) / 7)
            BirurimHebDateStr(1) = BirurQatan(week)
        Else
            BirurimHebDateStr(1) = "כתר"
        End If
        If IsLeap(MyHebDate.Year) = False Then
            BirurimHebDateStr(2) = ChumashBinyanBeri(MyHebDate.Month - 1)
            Select Case MyHebDate.Month - 1
                Case 0 To 5 : BirurimHebDateStr(2) &= " דמ״ה דמ״ה ומ״ה דב״ן"
                Case 6 To 11 : BirurimHebDateStr(2) &= " דב״ן דמ״ה ודב״ן דב״ן"
            End Select
        ElseIf IsLeap(MyHebDate.Year) = bLeap2 Then
            BirurimHebDateStr(2) = ChumashBinyanMashberet(MyHebDate.Month - 1)
            Select Case MyHebDate.Month - 1
                Case 0 To 6 : BirurimHebDateStr(2) &= " דמ״ה דמ״ה ומ״ה דב״ן"
                Case 7 To 12 : BirurimHebDateStr(2) &= " דב״ן דמ״ה ודב״ן דב״ן"
            End Select
        End If
        If N1 = 0 Then N1 = 10
        BirurimHebDateStr(3) = Masrutim(N1 - 1)
        BirurimHebDateStr(4) = Masrutim(N10)
        BirurimHebDateStr(5) = Masrutim(N100)
        BirurimHebDateStr(6) = Beriyot(N1000)
        Dim str As String = ""
        For I As Short = 0 To 6
            If I > 0 Then str &= " ד"
            str &= BirurimHebDateStr(I)
        Next
        Return str
    End Function
    ''' <summary>
    ''' Returns the Psalms portion for the day of the Hebrew month from a 30-entry table filled
    ''' once. Days 1 to 28 index the table directly. On day 29, a 30-day month gives only entry 28,
    ''' leaving entry 29 for day 30, while a 29-day month gives both portions together. Days above
    ''' 30 give an empty string.
    ''' </summary>
    Function Tehilim(ByVal myHebDate As Hebrew_Date) As String
        Static TehilimList(29) As String, tehilim_filled As Boolean = False
        If tehilim_filled = False Then
            tehilim_filled = True
            TehilimList(0) = "א-ט"
            TehilimList(1) = "י-יז"
            TehilimList(2) = "יח-כב"
            TehilimList(3) = "כג-כח"
            TehilimList(4) = "כט-לד"
            TehilimList(5) = "לה-לח"
            TehilimList(6) = "לט-מג"
            TehilimList(7) = "מד-מח"
            TehilimList(8) = "מט-נד"
            TehilimList(9) = "נה-נט"
            TehilimList(10) = "ס-סה"
            TehilimList(11) = "סו-סח"
            TehilimList(12) = "סט-עא"
            TehilimList(13) = "עב-עו"
            TehilimList(14) = "עז-עח"
            TehilimList(15) = "עט-פב"
            TehilimList(16) = "פג-פז"
            TehilimList(17) = "פח-פט"
            TehilimList(18) = "צ-צו"
            TehilimList(19) = "צז-קג"
            TehilimList(20) = "קד-קה"
            TehilimList(21) = "קו-קז"
            TehilimList(22) = "קח-קיב"
            TehilimList(23) = "קיג-קיח"
            TehilimList(24) = "קיט, אשרי...מצותך מאוד"
            TehilimList(25) = "קיט, מה ... לא שכחתי"
            TehilimList(26) = "קכ-קלד"
            TehilimList(27) = "קלה-קלט"
            TehilimList(28) = "קמ-קמד"
            TehilimList(29) = "קמה-קנ"
        End If
        Select Case myHebDate.Day
            Case Is < 29 : Return TehilimList(myHebDate.Day - 1)
            Case 29
                If HebMonthDaysCount(myHebDate.Year, myHebDate.Month) = 30 Then
                    Return "קמ-קמד"
                Else
                    Return "קמ-קנ"
                End If
            Case 30 : Return "קמה-קנ"
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' English-numeral counterpart of Tehilim with the same day-29 and day-30 rules; entries 24 and
    ''' 25 split Psalm 119 between verses 96 and 97.
    ''' </summary>
    Function TehilimEnglish(ByVal myHebDate As Hebrew_Date) As String
        Static Tehilim(29) As String, Tehilim_Filled As Boolean = False
        If Tehilim_Filled = False Then
            Tehilim_Filled = True
            Tehilim(0) = "1-9"
            Tehilim(1) = "10-17"
            Tehilim(2) = "18-22"
            Tehilim(3) = "23-28"
            Tehilim(4) = "29-34"
            Tehilim(5) = "35-38"
            Tehilim(6) = "39-43"
            Tehilim(7) = "44-48"
            Tehilim(8) = "49-54"
            Tehilim(9) = "55-59"
            Tehilim(10) = "60-65"
            Tehilim(11) = "66-68"
            Tehilim(12) = "69-71"
            Tehilim(13) = "72-76"
            Tehilim(14) = "77-78"
            Tehilim(15) = "79-82"
            Tehilim(16) = "83-87"
            Tehilim(17) = "88-89"
            Tehilim(18) = "90-96"
            Tehilim(19) = "97-103"
            Tehilim(20) = "104-105"
            Tehilim(21) = "106-107"
            Tehilim(22) = "108-112"
            Tehilim(23) = "113-118"
            Tehilim(24) = "119 (1-96)"
            Tehilim(25) = "119 (97-176)"
            Tehilim(26) = "120-134"
            Tehilim(27) = "135-139"
            Tehilim(28) = "140-144"
            Tehilim(29) = "145-150"
        End If
        Select Case myHebDate.Day
            Case Is < 29 : Return Tehilim(myHebDate.Day - 1)
            Case 29
                If HebMonthDaysCount(myHebDate.Year, myHebDate.Month) = 30 Then
                    Return "140-144"
                Else
                    Return "140-150"
                End If
            Case 30 : Return "145-150"
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Names the day's section of the weekly Torah portion. DayID is the 1-based weekday, and JD +
    ''' 7 - DayID is the coming Saturday (the same day when DayID is 7). That Saturday's Hebrew date
    ''' gives the portion through ModHebDate.Parasha. Sunday uses a fixed first-section label,
    ''' Monday to Friday the weekday name, and Saturday a fixed label.
    ''' </summary>
    Function Chumash(ByVal MyDate As Date, ByVal TP As PlaceProperties, ByVal Lang As Byte) As String
        Chumash = ""
        Dim JD As Double = DateToJD(MyDate, TP.nTimeZone + TP.nSummer)
        Dim DayID As Short = JdToDay(JD, TP.nSummer + TP.nTimeZone)
        Dim hdd As Single, hhd, hhr, hhy As Short
        NJDTHD(JD + 7 - DayID, TP.nTimeZone, TP.nSummer, hhy, hhr, hhd, hdd)
        If Hag(hhy, hhr, hhd, IsChool(TP)) = "Hag" Then JD += 7
        Select Case DayID - 1
            Case 1, 2, 3, 4, 5 : Chumash = WeekDayNameLang(DayID, 1)
            Case 0 : Chumash = "פרשה ראשונה"
            Case 6 : Chumash = "שביעי"
        End Select
        Dim HD As Hebrew_Date
        HD.Day = hhd : HD.Hours = 0 : HD.Month = hhr : HD.Year = hhy
        Dim ParashaStr As String = ModHebDate.Parasha(HD, IsChool(TP))
        ' When "שבת" appears past position 2, the text is cut with Left(CPos-2), which removes the
        ' word, the one character before it and everything after; "AB, שבת..." becomes "AB,".
        Dim CPos As Short = InStr(ParashaStr, "שבת")
        If CPos > 0 And CPos > 2 Then ParashaStr = Left(ParashaStr, CPos - 2)
        Return "חומש, " & ParashaStr & " " & Chumash & " עם פרש^י"
    End Function
    ''' <summary>
    ''' Gives the Babylonian Daf Yomi range for the Sunday-to-Saturday week containing JD, asking
    ''' DafYomi for long Hebrew names. A single tractate name is shown when both ends fall in the
    ''' same tractate.
    ''' </summary>
    Function WeeklyDafYomi(ByVal JD As Double, ByVal TP As PlaceProperties) As String
        Dim DayOfWeek As Integer = JdToDay(JD, TP.nTimeZone + TP.nSummer)
        Dim start As StringAndNumber = DafYomi(JD + 1 - DayOfWeek, TP, True, 1)
        Dim last As StringAndNumber = DafYomi(JD + 7 - DayOfWeek, TP, True, 1)
        If start.Str = last.Str Then
            Return start.Str & " " & Gim(start.Num, True) & " - " & Gim(last.Num, True)
        Else
            Return start.Str & " " & Gim(start.Num, True) & " " & last.Str & " - " & Gim(last.Num, True)
        End If
    End Function
    ''' <summary>
    ''' Translates a tractate name through the Shas_Names resource table, built once and sorted on
    ''' its "Object Name" column so that DataView.Find searches that key; a name not found is
    ''' returned unchanged.
    ''' </summary>
    Friend Function TargumMasechet(ByVal Masechet_Name As String) As String
        Static BookList As DataTable, TableView As DataView
        If BookList Is Nothing Then
            BookList = ConvertTextToDataTable(My.Resources.res_Fixed_Texts.Shas_Names)
            TableView = BookList.DefaultView
            TableView.Sort = "Object Name"
        End If
        Dim ridx As Short = TableView.Find(Masechet_Name)
        If ridx <> -1 Then Return CStr(TableView(ridx)("English")) Else Return Masechet_Name
    End Function
    ''' <summary>
    ''' Computes the Babylonian Daf Yomi for the day of JD. Each tractate's pages start at 2, so it
    ''' adds NumberPages-1 days to the cycle. The day's offset from the cycle start, reduced modulo
    ''' the cycle length, is walked through the tractates.
    ''' </summary>
    Function DafYomi(ByVal JD As Double, ByVal Tp As PlaceProperties, ByVal Longly As Boolean, Optional ByVal TextLanguage As Byte = 1) As StringAndNumber
        ' BookList(0) holds the tractate count (37) rather than a tractate, so tractates use
        ' indexes 1 to 37. The list is filled only on the first call, so the short or long names
        ' chosen by that call's Longly stay for all later calls.
        Static BookList(37) As Book
        Static StartDay As Boolean, SumDays As Integer
        ' Before this Julian day only Str is set, to the not-observed marker, and Num stays 0.
        If JD < 2423673.4169# Then DafYomi.Str = "לא נהג" : Exit Function
        Dim hdd As Single, hhd, hhr, hhy As Short
        Call NJDTLD(JD, Tp.nTimeZone, Tp.nSummer, hhy, hhr, hhd, hdd)
        Dim hj As Double
        Call LDTNJD(hj, 0, 0, hhy, hhr, hhd, 0)
        Dim I As Integer
        If StartDay = False Then
            StartDay = True
            For I = 1 To 37
                BookList(I).PageNum1 = False
            Next
            BookList(0).Name = "תלמוד בבלי"
            BookList(0).NumberPages = 37
            BookList(1).Name = "ברכות"
            BookList(1).NumberPages = 64
            BookList(2).Name = "שבת"
            BookList(2).NumberPages = 157
            BookList(3).Name = "עירובין"
            BookList(3).NumberPages = 105
            BookList(4).Name = "פסחים"
            BookList(4).NumberPages = 121
            BookList(5).Name = "שקלים"
            BookList(5).NumberPages = 22
            BookList(6).Name = "יומא"
            BookList(6).NumberPages = 88
            BookList(7).Name = "סוכה"
            BookList(7).NumberPages = 56
            BookList(8).Name = "ביצה"
            BookList(8).NumberPages = 40
            BookList(9).Name = "ראש השנה"
            BookList(9).NumberPages = 35
            BookList(10).Name = "תענית"
            BookList(10).NumberPages = 31
            BookList(11).Name = "מגילה"
            BookList(11).NumberPages = 32
            BookList(12).Name = "מועד קטן"
            BookList(12).NumberPages = 29
            BookList(13).Name = "חגיגה"
            BookList(13).NumberPages = 27
            BookList(14).Name = "יבמות"
            BookList(14).NumberPages = 122
            BookList(15).Name = "כתובות"
            BookList(15).NumberPages = 112
            BookList(16).Name = "נדרים"
            BookList(16).NumberPages = 91
            BookList(17).Name = "נזיר"
            BookList(17).NumberPages = 66
            BookList(18).Name = "סוטה"
            BookList(18).NumberPages = 49
            BookList(19).Name = "גיטין"
            BookList(19).NumberPages = 90
            BookList(20).Name = "קידושין"
            BookList(20).NumberPages = 82
            BookList(21).Name = "ב״ק"
            If Longly = True Then BookList(21).Name = "בבא קמא"
            BookList(21).NumberPages = 119
            BookList(22).Name = "ב״מ"
            If Longly = True Then BookList(22).Name = "בבא מציעא"
            BookList(22).NumberPages = 119
            BookList(23).Name = "ב״ב"
            If Longly = True Then BookList(23).Name = "בבא בתרא"
            BookList(23).NumberPages = 176
            BookList(24).Name = "סנה'"
            If Longly = True Then BookList(24).Name = "סנהדרין"
            BookList(24).NumberPages = 113
            BookList(25).Name = "מכות"
            BookList(25).NumberPages = 24
            BookList(26).Name = "שבועות"
            BookList(26).NumberPages = 49
            BookList(27).Name = "ע״ז"
            If Longly = True Then BookList(27).Name = "עבודה זרה"
            BookList(27).NumberPages = 76
            BookList(28).Name = "הוריות"
            BookList(28).NumberPages = 14
            BookList(29).Name = "זבחים"
            BookList(29).NumberPages = 120
            BookList(30).Name = "מנחות"
            BookList(30).NumberPages = 110
            BookList(31).Name = "חולין"
            BookList(31).NumberPages = 142
            BookList(32).Name = "בכורות"
            BookList(32).NumberPages = 61
            BookList(33).Name = "ערכין"
            BookList(33).NumberPages = 34
            BookList(34).Name = "תמורה"
            BookList(34).NumberPages = 34
            BookList(35).Name = "כריתות"
            BookList(35).NumberPages = 28
            BookList(36).Name = "מעילה"
            BookList(36).NumberPages = 37
            BookList(37).Name = "נידה"
            BookList(37).NumberPages = 73
        End If
        ' The same threshold selects both the length of entry 5 and the cycle start, so the two
        ' agree. SumDays is recomputed on every call because entry 5 can change between calls.
        If JD > 2442587.4167 Then BookList(5).NumberPages = 22 Else BookList(5).NumberPages = 13
        SumDays = 0
        For I = 1 To BookList(0).NumberPages
            SumDays += BookList(I).NumberPages - 1
        Next
        Dim StartJD As Double
        If JD > 2442587.4167 Then StartJD = HebDateToJd(HebrewDate(5735, 10, 15, 0), 0) Else StartJD = HebDateToJd(HebrewDate(5684, 1, 1, 0), 0)
        ' Moving the start back one day makes the start date itself count as day 1.
        StartJD -= 1
        Dim DaysFromStart As Double
        DaysFromStart = (hj - StartJD)
        ' After the correction for 0 and negative values, PageNum lies in 1..SumDays.
        Dim PageNum As Double = DaysFromStart Mod SumDays
        If PageNum <= 0 Then PageNum += SumDays
        Dim Sum_Massehtot As Integer = 0
        Dim PageByMasechet As Integer
        Dim str As String
        I = 1
        ' Walks the running page totals. PageNum 1 gives entry 1 with daf 1-0+1 = 2; PageNum 63
        ' gives daf 64 of entry 1, its last page. PageNum 64 moves to entry 2 with daf 64-63+1 =
        ' 2.
        Do
            If Sum_Massehtot + BookList(I).NumberPages - 1 >= PageNum Then
                PageByMasechet = PageNum - Sum_Massehtot + 1
                str = BookList(I).Name
                ' Pages 23 and up of this tractate are reported under three other names by page
                ' range: 23–25, 26–33, and 34 onward.
                If str = "מעילה" Then
                    Select Case PageByMasechet
                        Case Is < 23
                        Case Is >= 23
                            If PageByMasechet < 26 Then str = "קינים"
                            If PageByMasechet < 34 And PageByMasechet >= 26 Then str = "תמיד"
                            If PageByMasechet >= 34 Then str = "מידות"
                    End Select
                End If
                Exit Do
            End If
            Sum_Massehtot += BookList(I).NumberPages - 1
            I += 1
        Loop
        ' TextLanguage 0 replaces the Hebrew name with its English name through TargumMasechet.
        If TextLanguage = 0 Then str = TargumMasechet(str)
        DafYomi.Str = str
        DafYomi.Num = PageByMasechet
    End Function
    ''' <summary>
    ''' Computes the Jerusalem Talmud daily page by counting days from a fixed Hebrew start date at
    ''' the local offset. Unlike DafYomi, tractates start at page 1, so the cycle length is the
    ''' plain sum of NumberPages. Two days each year carry no page. Bool is set when the day's page
    ''' is the last one of its tractate.
    ''' </summary>
    Function DafYomiJerusalme(ByVal JD As Double, ByVal Tp As PlaceProperties, Optional ByVal TextLanguage As Byte = 1) As StringAndNumberAndBoolean
        Static BookList(39) As Book
        Static StartDay As Boolean, SumPages As Integer
        Dim hdd As Single, hhd, hhr, hhy As Short
        Call NJDTHD(JD, Tp.nTimeZone, Tp.nSummer, hhy, hhr, hhd, hdd)
        ' Subtracting hdd/24 treats hdd as hours, so JD refers to the start of its day before the
        ' count.
        JD -= hdd / 24
        Dim part As Short, parts As Integer
        If StartDay = False Then
            StartDay = True
            For part = 1 To 39
                BookList(part).PageNum1 = False
            Next
            BookList(0).Name = "תלמוד ירושלמי"
            BookList(0).NumberPages = 39
            BookList(1).Name = "ברכות"
            BookList(1).NumberPages = 68
            BookList(2).Name = "פאה"
            BookList(2).NumberPages = 37
            BookList(3).Name = "דמאי"
            BookList(3).NumberPages = 34
            BookList(4).Name = "כלאים"
            BookList(4).NumberPages = 44
            BookList(5).Name = "שביעית"
            BookList(5).NumberPages = 31
            BookList(6).Name = "תרומות"
            BookList(6).NumberPages = 59
            BookList(7).Name = "מעשרות"
            BookList(7).NumberPages = 26
            BookList(8).Name = "מעשר שני"
            BookList(8).NumberPages = 33
            BookList(9).Name = "חלה"
            BookList(9).NumberPages = 28
            BookList(10).Name = "ערלה"
            BookList(10).NumberPages = 20
            BookList(11).Name = "ביכורים"
            BookList(11).NumberPages = 13
            BookList(12).Name = "שבת"
            BookList(12).NumberPages = 92
            BookList(13).Name = "עירובין"
            BookList(13).NumberPages = 65
            BookList(14).Name = "פסחים"
            BookList(14).NumberPages = 71
            BookList(15).Name = "ביצה"
            BookList(15).NumberPages = 22
            BookList(16).Name = "ראש השנה"
            BookList(16).NumberPages = 22
            BookList(17).Name = "יומא"
            BookList(17).NumberPages = 42
            BookList(18).Name = "סוכה"
            BookList(18).NumberPages = 26
            BookList(19).Name = "תענית"
            BookList(19).NumberPages = 26
            BookList(20).Name = "שקלים"
            BookList(20).NumberPages = 33
            BookList(21).Name = "מגילה"
            BookList(21).NumberPages = 34
            BookList(22).Name = "חגיגה"
            BookList(22).NumberPages = 22
            BookList(23).Name = "מועד קטן"
            BookList(23).NumberPages = 19
            BookList(24).Name = "יבמות"
            BookList(24).NumberPages = 85
            BookList(25).Name = "כתובות"
            BookList(25).NumberPages = 72
            BookList(26).Name = "סוטה"
            BookList(26).NumberPages = 47
            BookList(27).Name = "נדרים"
            BookList(27).NumberPages = 40
            BookList(28).Name = "נזיר"
            BookList(28).NumberPages = 47
            BookList(29).Name = "גיטין"
            BookList(29).NumberPages = 54
            BookList(30).Name = "קידושין"
            BookList(30).NumberPages = 48
            BookList(31).Name = "בבא קמא"
            BookList(31).NumberPages = 44
            BookList(32).Name = "בבא מציעא"
            BookList(32).NumberPages = 37
            BookList(33).Name = "בבא בתרא"
            BookList(33).NumberPages = 34
            BookList(34).Name = "שבועות"
            BookList(34).NumberPages = 44
            BookList(35).Name = "מכות"
            BookList(35).NumberPages = 9
            BookList(36).Name = "סנהדרין"
            BookList(36).NumberPages = 57
            BookList(37).Name = "עבודה זרה"
            BookList(37).NumberPages = 37
            BookList(38).Name = "הוריות"
            BookList(38).NumberPages = 19
            BookList(39).Name = "נדה"
            BookList(39).NumberPages = 13
            SumPages = 0
            For part = 1 To 39
                SumPages += BookList(part).NumberPages
            Next
        End If
        Dim start As Double = HebDateToJd(HebrewDate(5740, 5, 15, 0), Tp.nTimeZone + Tp.nSummer)
        Dim days As Double = JD - start + 1
        DafYomiJerusalme.Bool = False
        DafYomiJerusalme.Str = ""
        DafYomiJerusalme.Num = 0
        ' Days before the start date give the not-observed marker with Num 0 and Bool False.
        If days <= 0 Then DafYomiJerusalme.Str = "לא נהג" : Exit Function
        ' ysub starts at 2*(years since 5740) - 1, for example 3 in 5742. It grows by one or two
        ' below, depending on where the date falls relative to this year's two skip days.
        Dim y As Short = hhy - 5740
        Dim ysub As Integer = (y - 1) * 2 + 1
        Dim lday As Short
        If IsLeap(hhy) = False Then lday = 11 Else lday = 12
        Dim tishrei As Short
        ' The second skip day falls in the year's last month (11 in a common year, 12 in a leap
        ' year), on day 10 when the year-sign string ends in "ז" and on day 9 otherwise.
        If Right(YearSimanString(hhy), 1) = "ז" Then tishrei = 10 Else tishrei = 9
        Dim HebDayLep As Integer = 100 * lday + tishrei
        ' Dates are compared as month*100+day, so month 1 day 10 is 110 and month 12 day 9 is
        ' 1209. On either skip day Str is "-" and Num stays 0.
        Dim HebDayKey As Integer = 100 * hhr + hhd
        If HebDayKey = 110 Or HebDayKey = HebDayLep Then DafYomiJerusalme.Str = "-" : Exit Function
        If HebDayKey > 110 And HebDayKey < HebDayLep Then ysub += 1
        If HebDayKey > HebDayLep Then ysub += 2
        days -= ysub
        ' CycleDay lies in 1..SumPages. CycleDay 68 gives entry 1 page 68, its last page, so Bool
        ' is True; CycleDay 69 gives entry 2 page 1.
        Dim CycleDay As Integer = days Mod SumPages
        If CycleDay = 0 Then CycleDay = SumPages
        Dim day_num As Short
        Dim bookname As String = ""
        parts = 0
        part = 1
        Do
            If parts + BookList(part).NumberPages >= CycleDay Then
                day_num = CycleDay - parts
                bookname = BookList(part).Name
                Exit Do
            End If
            parts += BookList(part).NumberPages
            part += 1
        Loop
        If TextLanguage = 0 Then bookname = TargumMasechet(bookname)
        DafYomiJerusalme.Str = bookname
        DafYomiJerusalme.Num = day_num
        If day_num = BookList(part).NumberPages Then DafYomiJerusalme.Bool = True
    End Function
    Function Rambam3pereq(ByVal MyDate As Date, ByVal TP As PlaceProperties) As String
        Static bRambam3pereq As Boolean, Rambam3Pereqim() As String
        Dim JD As Double = DateToJD(MyDate, TP.nTimeZone + TP.nSummer)
        Dim JD0 As Double = HebDateToJd(HebrewDate(5766, 11, 13, MyDate.TimeOfDay.TotalHours), TP.nSummer + TP.nTimeZone)
        Dim DayNum As Short = CInt(JD - JD0 - 1) Mod 339
        If DayNum < 0 Then DayNum += 339
        If bRambam3pereq = False Then bRambam3pereq = True : Rambam3Pereqim = Split(My.Resources.res_Fixed_Texts.Rambam_3_Pereq, vbCrLf)
        Return Rambam3Pereqim(DayNum)
    End Function
    ''' <summary>
    ''' Same 339-day cycle and start as Rambam3pereq, reading the Rambam_613 resource; "^" in a line
    ''' stands for a double quote, which is restored here.
    ''' </summary>
    Function Rambam613(ByVal MyDate As Date, ByVal TP As PlaceProperties) As String
        Static bRambam613 As Boolean, Rambam613Mitzvot() As String
        Dim jd As Double = DateToJD(MyDate, TP.nTimeZone + TP.nSummer)
        Dim JD0 As Double = HebDateToJd(HebrewDate(5766, 11, 13, MyDate.TimeOfDay.TotalHours), TP.nSummer + TP.nTimeZone)
        Dim DayNum As Short = CInt(jd - JD0 - 1) Mod 339
        If DayNum < 0 Then DayNum += 339
        If bRambam613 = False Then bRambam613 = True : Rambam613Mitzvot = Split(My.Resources.res_Fixed_Texts.Rambam_613, vbCrLf)
        Return Rambam613Mitzvot(DayNum).Replace("^", Chr(34))
    End Function
    ''' <summary>
    ''' Same day count over a 1017-day cycle reading the Rambam_1_Pereq resource, which must have at
    ''' least 1017 lines.
    ''' </summary>
    Function Rambam1pereq(ByVal MyDate As Date, ByVal TP As PlaceProperties) As String
        Static bRambam1pereq As Boolean, Rambam1Pereqim() As String
        Rambam1pereq = ""
        Dim jd As Double = DateToJD(MyDate, TP.nTimeZone + TP.nSummer)
        Dim JD0 As Double = HebDateToJd(HebrewDate(5766, 11, 13, MyDate.TimeOfDay.TotalHours), TP.nSummer + TP.nTimeZone)
        Dim DayNum, I As Short
        DayNum = CInt(jd - JD0 - 1) Mod 1017
        If DayNum < 0 Then DayNum += 1017
        ' On first load, a line containing "הל' " is a heading. The text from that marker up to
        ' ".." is kept in the function's return variable, used here as scratch, and each later
        ' line without a marker gets it as a prefix. A heading needs ".." after the marker for the
        ' Mid length to be positive. Lines before any heading get only a leading space.
        If bRambam1pereq = False Then
            bRambam1pereq = True
            Rambam1Pereqim = Split(My.Resources.res_Fixed_Texts.Rambam_1_Pereq, vbCrLf)
            For I = 0 To 1016
                Dim LI As Short = InStr(Rambam1Pereqim(I), "הל' ")
                If LI > 0 Then
                    Dim LI_End As Short = InStr(LI, Rambam1Pereqim(I), "..")
                    Rambam1pereq = Mid(Rambam1Pereqim(I), LI, LI_End - LI)
                Else
                    Rambam1Pereqim(I) = Rambam1pereq & " " & Rambam1Pereqim(I)
                End If
            Next
        End If
        Return Rambam1Pereqim(DayNum)
    End Function
    ''' <summary>
    ''' Returns the Tanya reading for year Hy, month Hm, day Hd. It uses two tables loaded once from
    ''' resources: TanyaPshuta for common years (12 tab-separated columns, 33 lines) and
    ''' TanyaMeuberet for leap years (13 columns, 32 lines). Tables are indexed (month, line) with
    ''' 1-based months matching the column order.
    ''' </summary>
    Function Tanya(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short) As String
        Static TanyaTable(12, 32) As String, TanyaLeap(13, 32) As String
        Static bTanyaPshuta As Boolean
        Const bLeap_yp = True
        Dim MM() As String, I, J As Short, strDD() As String, strD As String
        Tanya = ""
        If bTanyaPshuta = False Then
            bTanyaPshuta = True
            strDD = Split(My.Resources.res_Fixed_Texts.TanyaPshuta, vbCrLf)
            For I = 0 To 32
                MM = Split(strDD(I), Chr(9))
                For J = 1 To 12
                    TanyaTable(J, I) = MM(J - 1)
                    strD = TanyaTable(J, I)
                Next
            Next
            strDD = Split(My.Resources.res_Fixed_Texts.TanyaMeuberet, vbCrLf)
            For I = 0 To 31
                MM = Split(strDD(I), Chr(9))
                For J = 1 To 13
                    TanyaLeap(J, I) = MM(J - 1)
                Next
            Next
        End If
        If IsLeap(Hy) = False Then
            Tanya = TanyaTable(Hm, Hd)
            ' In months 2 and 3, when the month has only 29 days, day 29 also gets the day-30
            ' entry appended so that reading is not skipped; bLeap_yp is True, so the ElseIf
            ' covers every leap year.
            If (Hm = 2 Or Hm = 3) And Hd = 29 And HebMonthDaysCount(Hy, Hm) = 29 Then Tanya &= TanyaTable(Hm, 30)
        ElseIf IsLeap(Hy) = bLeap_yp Then
            Tanya = TanyaLeap(Hm, Hd)
            If (Hm = 2 Or Hm = 3) And Hd = 29 And HebMonthDaysCount(Hy, Hm) = 29 Then Tanya &= TanyaLeap(Hm, 30)
        End If
        Return Tanya
    End Function
End Module
