' Builds DataTables of halachic times and calendar data: daily lists, weekly, monthly and yearly
' grids of zmanim, tkufot, moladot, properties of a Hebrew year and solar astronomy. Two further
' routines write text files. The grid builders share one pattern. SetColumnsTable makes a label
' column and one column per displayed row of dtZmanim. Then, for each day, the builder sets the
' place's summer offset, runs CalculateZmanim for that day, and has DataLineCaption fill one row
' from UTtimeArr. Grid column k is the k-th displayed zman, so dtZmanim's rows and their
' ZmanDisplay flags must stay the same between these calls.
Imports CSS

Class cContent

    ''' <summary>
    ''' Raised by the yearly and multi-day builders: once per month or per 30 days with Visible
    ''' True, and once at the end with value 0 and Visible False so a listener can hide its progress
    ''' display.
    ''' </summary>
    Public Event ProgressStage(value As Integer, Max As Integer, Visible As Boolean)

    Dim P As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' Adds the label column and then one column per row of dtZmanim whose ZmanDisplay is true, in
    ''' row order. DataLineCaption relies on that order when it writes cell Zm for the Zm-th
    ''' displayed zman.
    ''' </summary>
    Private Sub SetColumnsTable(ByRef DT As DataTable, ByVal dtZmanim As DataTable, ByVal Column_0_Name As String)
        With DT
            ' With no zman rows the table gets only the label column, which callers fill.
            .Columns.Add(Column_0_Name)
            If dtZmanim.Rows.Count = 0 Then Exit Sub
            Dim MS As Integer = 0
            Dim sAddCaption As String
            Dim sCol As String
            Dim DS As String
            Dim tS As String
            For ZM As Byte = 0 To dtZmanim.Rows.Count - 1
                If dtZmanim.Rows(ZM)("ZmanDisplay") Then
                    sCol = ""
                    DS = ""
                    tS = ""
                    ' LongTo3 fills the three parts from the zman name. The caption stacks them as
                    ' three lines: sCol first, then DS, then tS.
                    LongTo3(dtZmanim.Rows(ZM)("ZmanName"), tS, DS, sCol)
                    ' Apostrophes become the Hebrew geresh ׳ in every part, as in the name column
                    ' of the daily tables.
                    sCol = sCol.Replace("'", "׳")
                    DS = DS.Replace("'", "׳")
                    tS = tS.Replace("'", "׳")
                    sAddCaption = Trim(sCol) & vbCrLf & Trim(DS) & vbCrLf & Trim(tS)
' DataTable column names must be unique, so a failed Add retries with a star appended. Two zmanim
' that both yield caption X become columns X and X*, and a third becomes X**.
AddColumn:
                    Try
                        .Columns.Add(sAddCaption)
                    Catch ex As Exception
                        sAddCaption = sAddCaption & "*"
                        GoTo AddColumn
                    End Try
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' One row per displayed zman for the day NJD, with name and formatted time. Each time is
    ''' formatted with its row's place (TP or its special location) and that day's offset.
    ''' </summary>
    Public Function Content_DailyTimes_For_Website(NJD As Double, TP As PlaceProperties, dtZmanim As DataTable, ByVal TextLanguage As Byte, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim DT As New DataTable
        ' Returns Nothing unless Password equals the fixed value this method expects, and also
        ' when dtZmanim is Nothing.
        If Password <> 1099511627776 Then Return Nothing
        If dtZmanim Is Nothing Then Return Nothing
        ' TextLanguage 1 gives Hebrew titles and headers; any other value gives English ones.
        If TextLanguage <> 1 Then
            DT.TableName = " by " & dtZmanim.TableName & " for " & TP.EngName
        Else
            DT.TableName = "ע״פ לוח " & dtZmanim.TableName & " ל" & TP.HebName
        End If
        ' The zmanim are calculated once for NJD before the loop, which then reads each zman's
        ' result from UTtimeArr by its row index in dtZmanim.
        CalculateZmanim(NJD, dtZmanim, TP, dtLocations)
        With DT
            If TextLanguage <> 1 Then
                .Columns.Add("Name")
                .Columns.Add("Time")
            Else
                .Columns.Add("שם")
                .Columns.Add("זמן")
            End If

            ' Zm starts at -1 so the first added row gets index 0. It counts only displayed
            ' zmanim, while ZR walks every row, hidden ones included.
            Dim Zm As Short = -1
            Dim TX As CSS.PlaceProperties
            Dim CD As String
            For ZR As Short = 0 To dtZmanim.Rows.Count - 1
                TX = TP
                CD = dtZmanim.Rows(ZR)("SpecialLoaction").ToString
                ' A row whose SpecialLoaction text is True swaps in the place found by its
                ' sHebName and sRegion in dtLocations; otherwise TP is used.
                If CD = "True" Then TX = NameToLocationProperties(dtZmanim.Rows(ZR)("sHebName"), dtZmanim.Rows(ZR)("sRegion").ToString, False, dtLocations)
                ' SelDllClock = cClock.Auto picks the summer offset per date. Any other value is used as
                ' nSummer directly, and sSummerClockName reads 0 as winter and 1 as summer.
                If SelDllClock = cClock.Auto Then
                    TX.nSummer = AutoSummerTime(NJD, TX)
                Else
                    TX.nSummer = SelDllClock
                End If
                If dtZmanim.Rows(ZR)("ZmanDisplay") Then
                    Zm = Zm + 1
                    .Rows.Add()
                    .Rows(Zm)(0) = dtZmanim.Rows(ZR)("ZmanName").Replace("'", "׳"c)
                    Dim sDetails As String = dtZmanim.Rows(ZR)("Details").ToString
                    ' Column 1 holds the zman's instant formatted for TX with the row's ViewOption
                    ' and Details text.
                    .Rows(Zm)(1) = JdToZman(UTtimeArr(ZR), TX, dtZmanim.Rows(ZR)("ViewOption"), TextLanguage, "אשכנז", sDetails)
                End If
            Next
        End With
        Return DT
    End Function


    ''' <summary>
    ''' Like the website table, but keeps only rows that pass CheckTodayTomorrow, and takes each
    ''' row's offset at the zman's own instant.
    ''' </summary>
    Public Function Content_DailyTimes(NJD As Double, TP As PlaceProperties, dtZmanim As DataTable, ByVal TextLanguage As Byte, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim DT As New DataTable
        ' Returns Nothing unless Password equals the fixed value this method expects, and also
        ' when dtZmanim is Nothing.
        If Password <> 1099511627776 Then Return Nothing
        If dtZmanim Is Nothing Then Return Nothing
        If TextLanguage <> 1 Then
            DT.TableName = " by " & dtZmanim.TableName & " for " & TP.EngName
        Else
            DT.TableName = "ע״פ לוח " & dtZmanim.TableName & " ל" & TP.HebName
        End If
        CalculateZmanim(NJD, dtZmanim, TP, dtLocations)
        With DT
            If TextLanguage <> 1 Then
                .Columns.Add("Name")
                .Columns.Add("Time")
            Else
                .Columns.Add("שם")
                .Columns.Add("זמן")
            End If

            ' Zm starts at -1 and grows only for rows that pass both the display flag and
            ' CheckTodayTomorrow, so the table can have fewer rows than there are displayed
            ' zmanim.
            Dim Zm As Short = -1
            Dim TX As CSS.PlaceProperties
            Dim CD As String
            For ZR As Short = 0 To dtZmanim.Rows.Count - 1
                TX = TP
                CD = dtZmanim.Rows(ZR)("SpecialLoaction").ToString
                If CD = "True" Then TX = NameToLocationProperties(dtZmanim.Rows(ZR)("sHebName"), dtZmanim.Rows(ZR)("sRegion").ToString, False, dtLocations)
                If dtZmanim.Rows(ZR)("ZmanDisplay") Then
                    ' CheckTodayTomorrow gets the row's Today_Is and Tommorow_Is codes (Val turns
                    ' empty or non-numeric text into 0), the civil date of NJD at TP's local
                    ' offset, and TP's IsChool flag. The check uses TP even when the row has a
                    ' special location.
                    If CheckTodayTomorrow(Val(dtZmanim.Rows(ZR)("Today_Is").ToString), Val(dtZmanim.Rows(ZR)("Tommorow_Is").ToString), JdToCivilDate(NJD, TP.nSummer + TP.nTimeZone), IsChool(TP), TP.nTimeZone + TP.nSummer) Then
                        Zm = Zm + 1
                        .Rows.Add()
                        .Rows(Zm)(0) = dtZmanim.Rows(ZR)("ZmanName").Replace("'", "׳"c)
                        Dim sDetails As String = dtZmanim.Rows(ZR)("Details").ToString
                        If SelDllClock = cClock.Auto Then
                            TX.nSummer = AutoSummerTime(UTtimeArr(ZR), TX)
                        Else
                            TX.nSummer = SelDllClock
                        End If
                        .Rows(Zm)(1) = JdToZman(UTtimeArr(ZR), TX, dtZmanim.Rows(ZR)("ViewOption"), TextLanguage, "אשכנז", sDetails)
                    End If
                End If
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Builds a grid for the Hebrew month that holds NJD: one row per day of that month, a label
    ''' column with the day number (in Hebrew letters when TextLanguage is 1) and one column per
    ''' displayed zman.
    ''' </summary>
    Public Function Content_HebrewMonth(ByVal NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim Msg As String = ""
        Dim sDay As String
        Dim Msg2 As String = ""
        Dim MS As Short = 0
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 1125899906842624 Then Return Nothing
        Dim DT As New DataTable
        Dim Year As Short, Hmonth As Short, Hour As Single, Day As Short
        ' NJDTHD splits NJD at TP's zone and current summer offset into Hebrew year, month and
        ' day. Only Year and Hmonth are used afterwards, so any day of the month selects the whole
        ' month.
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Year, Hmonth, Day, Hour)

        If TextLanguage <> 1 Then
            DT.TableName = HebMonthNameEng(Year, Hmonth) & Str(Year) & "  by " & dtZmanim.TableName & " for " & TP.EngName
        Else
            DT.TableName = HebMonthName(Year, Hmonth) & " " & Gim(Year, False) & " " & dtZmanim.TableName & " " & TP.HebName
        End If

        ' Languages 1 and 5 get the Hebrew day header, while the title is Hebrew only for language
        ' 1.
        If TextLanguage = 1 Or TextLanguage = 5 Then
            sDay = "י ו ם"
        Else
            sDay = "D a y"
        End If
        SetColumnsTable(DT, dtZmanim, sDay)


        Dim DaysCount As Short = HebMonthDaysCount(Year, Hmonth)
        For HD As Short = 1 To DaysCount
            DT.Rows.Add()
            If TextLanguage <> 1 Then
                DT.Rows(HD - 1)(0) = HD
            Else
                ' Every ׳ is removed from Gim's result before it becomes the day label.
                DT.Rows(HD - 1)(0) = Replace(Gim(HD), "׳", "")
            End If
            ' Each day is converted at noon (hour 12) with the offset left in TP.nSummer. From day
            ' 2 onward, that offset is the one set for the previous day.
            Dim NJD1 As Double = HebDateToJd(HebrewDate(Year, Hmonth, HD, 12), TP.nTimeZone + TP.nSummer)
            If SelDllClock = cClock.Auto Then
                TP.nSummer = AutoSummerTime(NJD1, TP)
            Else
                TP.nSummer = SelDllClock
            End If
            ' Msg holds the clock name of day 1. On the last day a different name is appended
            ' after " && ", so in English a month that starts in summer time and ends in winter
            ' time gets a title ending Summer Time && Winter Time. Only the two ends are compared.
            If HD = 1 Then Msg = sSummerClockName(TP.nSummer, TextLanguage)
            If HD = DaysCount Then
                If Msg <> sSummerClockName(TP.nSummer, TextLanguage) Then
                    Msg = Msg & " && " & sSummerClockName(TP.nSummer, TextLanguage)
                End If
                DT.TableName = DT.TableName & " " & Msg
            End If
            ' CalculateZmanim must run for the day before DataLineCaption, which reads the results
            ' from UTtimeArr and writes row HD-1.
            CalculateZmanim(NJD1, dtZmanim, TP, dtLocations)
            DataLineCaption(HD, dtZmanim, TP, DT, TextLanguage, dtLocations, NJD1)
        Next
        Return DT
    End Function


    ''' <summary>
    ''' One row per day of the Hebrew year that holds NJD, month by month, with the same zman
    ''' columns as the monthly grid and a progress event per month.
    ''' </summary>
    Public Function Content_HebrewYear(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        'Yearly Table
        Dim Msg As String = ""
        Dim MS As Short = 0
        Dim sDay As String
        Dim RowOfDataTable As Integer
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 18014398509481984 Then Return Nothing
        Dim DT As New DataTable
        Dim Year As Short, Hmonth As Short, Hour As Single, Day As Short
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Year, Hmonth, Day, Hour)
        If TextLanguage <> 1 Then
            DT.TableName = Str(Year) & " "
            DT.TableName = DT.TableName & dtZmanim.TableName & " " & TP.EngName
        Else
            DT.TableName = Gim(Year) & " "
            ' The Hebrew title keeps at most the first 10 characters of the zman table's name.
            DT.TableName = DT.TableName & Mid(dtZmanim.TableName, 1, 10) & " " & TP.HebName
        End If
        ' In Auto mode the offset changes during the year, so the title names both clocks instead
        ' of one.
        If SelDllClock = cClock.Auto Then
            If TextLanguage <> 1 Then
                DT.TableName = DT.TableName & " Summer & Winter Time"
            Else
                DT.TableName = DT.TableName & " שעון קיץ וחורף"
            End If
        Else
            DT.TableName = DT.TableName & " " & sSummerClockName(TP.nSummer, TextLanguage)
        End If

        Dim EndOfYear As Short = YearDaysCount(Year) + 59
        If TextLanguage = 1 Or TextLanguage = 5 Then
            sDay = "יום" & vbCrLf & "וחודש" & vbCrLf & "עברי"
        Else
            sDay = "Hebrew" & vbCrLf & "Day" & vbCrLf & "and" & vbCrLf & "Month"
        End If
        SetColumnsTable(DT, dtZmanim, sDay)

        ' HY is the month count that HM walks, and each month's days come from HebMonthDaysCount
        ' for the same year.
        Dim HY As Integer = GetMonthsInYear(Year)
        Dim NJD1 As Double
        Dim DH As Short
        RowOfDataTable = 0
        For HM = 1 To HY
            RaiseEvent ProgressStage(HM, HY, True)
            For DH = 1 To HebMonthDaysCount(Year, HM)
                DT.Rows.Add()
                ' RowOfDataTable counts rows across all months, so it is 1-based and row
                ' RowOfDataTable-1 is the one just added.
                RowOfDataTable = RowOfDataTable + 1
                Msg = Gim(DH) & "/"
                ' The label is the day in letters, '/', the month name padded with two spaces and
                ' cut to five characters, '/', and the year in letters. Longer month names keep
                ' only their first five characters.
                Msg = Msg & (HebMonthName(Year, HM) & "  ").Substring(0, 5)
                Msg = Msg & "/" & Gim(Year)
                DT.Rows(RowOfDataTable - 1).Item(0) = Msg
                ' As in the monthly grid, each day's Julian day is found at noon with the offset
                ' left by the previous day, and then the offset is recomputed for that day.
                NJD1 = HebDateToJd(HebrewDate(Year, HM, DH, 12), TP.nTimeZone + TP.nSummer)
                If SelDllClock = cClock.Auto Then
                    TP.nSummer = AutoSummerTime(NJD1, TP)
                Else
                    TP.nSummer = SelDllClock
                End If
                CalculateZmanim(NJD1, dtZmanim, TP, dtLocations)
                DataLineCaption(RowOfDataTable, dtZmanim, TP, DT, TextLanguage, dtLocations, NJD1)
            Next
        Next
        ' The closing event with Visible False lets a listener hide its progress display.
        RaiseEvent ProgressStage(0, HY, False)
        Return DT
    End Function


    ''' <summary>
    ''' Returns Nothing unless Pass matches the fixed string. Otherwise it builds DataNewViews for
    ''' the Hebrew year of NJD, taken at TP's zone without any summer offset.
    ''' </summary>
    Public Function Content_NewViews(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, Pass As String) As DataTable
        If Pass <> "NewViews987763234567zxcdfgds" Then Return Nothing
        Return DataNewViews(JdToHebDate(NJD, TP.nTimeZone).Year, TP, TextLanguage)
    End Function

    ''' <summary>
    ''' Same Pass check as Content_NewViews. DataBetterView gets the Hebrew year and month of NJD,
    ''' taken at TP's zone without summer offset.
    ''' </summary>
    Public Function Content_BetterViewData(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, Pass As String) As DataTable
        If Pass <> "NewViews987763234567zxcdfgds" Then Return Nothing
        Dim HD As Hebrew_Date = JdToHebDate(NJD, TP.nTimeZone)
        Return DataBetterView(HD.Year, HD.Month, TP, TextLanguage)
    End Function

    ''' <summary>
    ''' Grid of SomeDays consecutive days starting at NJD, or only the weekday-7 days among them
    ''' when onlyShabatot is set. The label column holds the running row number.
    ''' </summary>
    Public Function Content_SomeDays(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long, SomeDays As Integer, Optional onlyShabatot As Boolean = False) As DataTable
        Dim Msg As String
        Dim ArrPart(13) As Short
        Dim DT As New DataTable
        Dim RowOfDataTable As Integer
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 5629499534213120 Then Return Nothing
        Dim sHebrewYear As Short, sHebrewMonth As Short, sHebrewDay As Short
        Dim Hour As Single, NJD1 As Double, MZ As Hebrew_Date
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, sHebrewYear, sHebrewMonth, sHebrewDay, Hour)
        MZ.Year = sHebrewYear
        MZ.Month = sHebrewMonth
        MZ.Day = sHebrewDay

        If TextLanguage <> 1 Then
            DT.TableName = Str(sHebrewYear) & " "
            DT.TableName = DT.TableName & " by " & dtZmanim.TableName & " for " & TP.EngName
        Else
            DT.TableName = "שנת " & Gim(sHebrewYear) & " "
            DT.TableName = DT.TableName & "ע״פ לוח " & dtZmanim.TableName & " ל" & TP.HebName
        End If

        If SelDllClock = cClock.Auto Then
            If TextLanguage <> 1 Then
                DT.TableName = DT.TableName & " Summer & Winter Time"
            Else
                DT.TableName = DT.TableName & " שעון קיץ וחורף"
            End If
        Else
            DT.TableName = DT.TableName & " " & sSummerClockName(TP.nSummer, TextLanguage)
        End If

        ' At least two days are produced: SomeDays of 1, 0 or below becomes 2.
        If SomeDays <= 1 Then SomeDays = 2

        If TextLanguage = 1 Or TextLanguage = 5 Then
            Msg = "מס'"
        Else
            Msg = "Num"
        End If
        SetColumnsTable(DT, dtZmanim, Msg)
        Dim WeekDayNum As Short

        WeekDayNum = JdToDay(NJD, TP.nTimeZone + TP.nSummer)
        RowOfDataTable = 0
        Dim j As Integer
        For j = 1 To SomeDays
            ' Day j is NJD + j - 1, so j = 1 is NJD itself, and SomeDays 10 covers NJD to NJD+9.
            NJD1 = NJD + j - 1
            ' Progress fires on every 30th day: with SomeDays 90 it fires at j = 30, 60 and 90.
            If j Mod 30 = 0 Then RaiseEvent ProgressStage(j, SomeDays, True)
            ' With onlyShabatot the row count is the number of weekday-7 days in the span, for
            ' example 1 or 2 for 10 days. RowOfDataTable grows only for kept days, so rows stay
            ' dense.
            If (Not onlyShabatot) Or (JdToDay(NJD1, TP.nTimeZone + TP.nSummer) = 7) Then
                DT.Rows.Add()
                RowOfDataTable = RowOfDataTable + 1
                If SelDllClock = cClock.Auto Then
                    TP.nSummer = AutoSummerTime(NJD, TP)
                Else
                    TP.nSummer = SelDllClock
                End If
                CalculateZmanim(NJD1, dtZmanim, TP, dtLocations)
                ' Column 0 gets the 1-based row number, not the date.
                DT.Rows(RowOfDataTable - 1).Item(0) = RowOfDataTable
                DataLineCaption(RowOfDataTable, dtZmanim, TP, DT, TextLanguage, dtLocations, NJD1)
            End If
        Next
        ' Ends the progress display with Visible False.
        RaiseEvent ProgressStage(0, 1, False)
        Return DT
    End Function


    ''' <summary>
    ''' One row per civil day of the civil year that holds NJD, over twelve months, with a progress
    ''' event per month.
    ''' </summary>
    Public Function Content_GregorianYear(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim Msg As String = ""
        Dim Year As Short
        Dim sDay As String
        Dim MS As Short = 0
        Dim DT As New DataTable
        Dim RowOfDataTable As Integer
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 9007199254740992 Then Return Nothing
        Dim MZ As Short
        Dim Hour As Single, Day As Short, Month As Short
        ' NJDTLD splits NJD into civil year, month, day and hour at TP's offsets; only Year is
        ' used afterwards.
        NJDTLD(NJD, TP.nTimeZone, TP.nSummer, Year, Month, Day, Hour)
        With DT
            If TextLanguage <> 1 Then
                .TableName = Str(Year) & " "
                .TableName = .TableName & " by " & dtZmanim.TableName & " for " & TP.EngName
            Else
                .TableName = "שנת " & Year.ToString & " "
                .TableName = .TableName & "ע״פ לוח " & dtZmanim.TableName & " ל" & TP.HebName
            End If
            If SelDllClock = cClock.Auto Then
                If TextLanguage <> 1 Then
                    .TableName = .TableName & " Summer & Winter Time"
                Else
                    .TableName = .TableName & " שעון קיץ וחורף"
                End If
            Else
                .TableName = .TableName & " " & sSummerClockName(TP.nSummer, TextLanguage)
            End If
            If TextLanguage = 1 Or TextLanguage = 5 Then
                sDay = "יום" & vbCrLf & "וחודש" & vbCrLf & ""
            Else
                sDay = "Day" & vbCrLf & "and" & vbCrLf & "Month"
            End If
            SetColumnsTable(DT, dtZmanim, sDay)

            Dim HM As Integer = 12
            Dim DL As Short
            Dim NJD1 As Double
            RowOfDataTable = 0
            For MN = 1 To HM
                RaiseEvent ProgressStage(MN, HM, True)
                ' The row count is the sum of MonthDays over the twelve months of Year.
                For DL = 1 To MonthDays(Year, MN)
                    .Rows.Add()
                    RowOfDataTable = RowOfDataTable + 1
                    ' The label is the two-digit day, '/', and the English month name, so day 5
                    ' starts with 05/.
                    .Rows(RowOfDataTable - 1).Item(0) = Format(DL, "00") & "/" & LmonthNameEng(MN)
                    ' LDTNJD sets NJD1 to noon of that civil day, using the offset left by the
                    ' previous day, and the offset is then recomputed for NJD1.
                    LDTNJD(NJD1, TP.nTimeZone, TP.nSummer, Year, MN, DL, 12)
                    If SelDllClock = cClock.Auto Then
                        TP.nSummer = AutoSummerTime(NJD1, TP)
                    Else
                        TP.nSummer = SelDllClock
                    End If
                    '--------------ZMANIM--------------
                    CalculateZmanim(NJD1, dtZmanim, TP, dtLocations)
                    DataLineCaption(RowOfDataTable, dtZmanim, TP, DT, TextLanguage, dtLocations, NJD1)
                Next
            Next
            RaiseEvent ProgressStage(0, HM, False)
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Seven rows for the week that holds NJD, one per weekday from day 1 to day 7. The title names
    ''' the parasha found from NJD's Hebrew date.
    ''' </summary>
    Public Function Content_Weekly(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim DT As New DataTable
        ' Returns Nothing unless Password equals the fixed value this method expects, the same
        ' value Content_GregorianYear checks.
        If Password <> 9007199254740992 Then Return Nothing
        Dim DayJD As Double, MD As Short
        Dim HYear As Short, HMonth As Short, HDay As Short
        Dim Hour As Single, MZ As Hebrew_Date
        Dim sParasha As String
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, HYear, HMonth, HDay, Hour)
        MZ.Year = HYear
        MZ.Month = HMonth
        MZ.Day = HDay
        ' Parasha takes the Hebrew date of NJD together with TP's IsChool flag.
        sParasha = Parasha(MZ, IsChool(TP))
        If TextLanguage <> 1 Then
            DT.TableName = " Parasha " & sParasha & " - by " & dtZmanim.TableName & " - "
            DT.TableName += " for " & TP.EngName
        Else
            DT.TableName = " פרשת " & sParasha & " - לפי לוח " & dtZmanim.TableName & " ל" & TP.HebName
        End If
        Dim Msg As String
        If TextLanguage = 1 Or TextLanguage = 5 Then
            Msg = "י ו ם"
        Else
            Msg = "D a y"
        End If
        SetColumnsTable(DT, dtZmanim, Msg)

        Dim M As Short
        Dim Day As Short = JdToDay(NJD, TP.nSummer + TP.nTimeZone)
        ' Subtracting NJD's weekday number moves back to day 1 of its week: for weekday 4, Sunday
        ' is NJD - 3, and row M is that day plus M - 1.
        Dim Sunday As Double = NJD - Day + 1
        For M = 1 To 7
            DT.Rows.Add()
            DT.Rows(M - 1)(0) = WeekDayNameLang(M, TextLanguage)
            DayJD = Sunday + M - 1
            If SelDllClock = cClock.Auto Then
                TP.nSummer = AutoSummerTime(NJD, TP)
            Else
                TP.nSummer = SelDllClock
            End If
            CalculateZmanim(DayJD, dtZmanim, TP, dtLocations)
            ' Row M is 1-based here, matching the M - 1 index used for its label.
            DataLineCaption(M, dtZmanim, TP, DT, TextLanguage, dtLocations, DayJD)
        Next
        Return DT
    End Function

    ''' <summary>
    ''' Fills row LineNum-1 of DT for one day. For each row of dtZmanim it picks the place and sets
    ''' the summer offset at the zman's own instant from UTtimeArr. It then writes the formatted
    ''' time into column Zm, which counts displayed zmanim from 1, so column 0 keeps the caller's
    ''' label.
    ''' </summary>
    Private Sub DataLineCaption(LineNum As Integer, ByVal dtZmanim As DataTable, ByVal SP As PlaceProperties, DT As DataTable, TextLanguage As Byte, ByVal dtLocations As DataTable, ByVal JD As Double)
        Dim sCOL As String
        Dim Zm As Short
        Dim TX As PlaceProperties = SP
        Zm = 0
        Dim sSubCaption As String
        Dim From_1_to_7 As Boolean
        If dtZmanim.Rows.Count = 0 Then Exit Sub
        For ZR As Short = 0 To dtZmanim.Rows.Count - 1
            Dim dr As DataRow = dtZmanim.Rows(ZR)
            ' A special-location row takes the place named by sHebName and sRegion from
            ' dtLocations; any other row returns to SP, so one row's place never carries into the
            ' next.
            If dr("SpecialLoaction") Then
                TX = NameToLocationProperties(dtZmanim.Rows(ZR)("sHebName"), dtZmanim.Rows(ZR)("sRegion").ToString, False, dtLocations)
            Else
                TX = SP
            End If
            If SelDllClock = cClock.Auto Then
                ' The Auto offset is taken for UTtimeArr(ZR), the zman's own instant, not for JD.
                TX.nSummer = AutoSummerTime(UTtimeArr(ZR), TX)
            Else
                TX.nSummer = SelDllClock
            End If
            If dr("ZmanDisplay") Then
                Zm = Zm + 1
                Dim sDetails As String = dr("Details").ToString
                From_1_to_7 = dr("From_1_to_7")
                ' A row without From_1_to_7 shows the day's own time. A row with it shows a range
                ' from From_1_to_7_Fun, but only on days where CheckTodayTomorrow accepts the
                ' row's codes; on other days the cell is empty.
                If Not From_1_to_7 Then
                    sCOL = JdToZman(UTtimeArr(ZR), TX, dr("ViewOption"), TextLanguage, "אשכנז", sDetails)
                Else
                    ' The date for the check is JD's civil date at TX's offsets, so a special
                    ' location's zone applies to it.
                    If CheckTodayTomorrow(Val(dr("Today_Is").ToString), Val(dr("Tommorow_Is").ToString), JdToCivilDate(JD, TX.nSummer + TX.nTimeZone), IsChool(TX), TX.nTimeZone + TX.nSummer) Then
                        sCOL = From_1_to_7_Fun(JD, ZR, TX, sDetails, dtZmanim, dtLocations, 1)
                    Else
                        sCOL = ""
                    End If
                End If
                DT.Rows(LineNum - 1).Item(Zm) = sCOL
            End If
        Next
    End Sub


    ''' <summary>
    ''' Maps i 0 to the winter name and 1 to the summer name, in Hebrew for TextLanguage 1 and in
    ''' English otherwise. Any other i gives an empty string, which callers append to titles as is.
    ''' </summary>
    Public Function sSummerClockName(ByVal i As Byte, ByVal TextLanguage As Byte) As String
        Dim Msg As String = ""
        If TextLanguage <> 1 Then
            If i = 0 Then Msg = "Winter Time"
            If i = 1 Then Msg = "Summer Time"
        Else
            If i = 0 Then Msg = "שעון חורף"
            If i = 1 Then Msg = "שעון קיץ"
        End If
        Return Msg
    End Function

    ''' <summary>
    ''' Four rows, MS 0 to 3, for the four tkufot of Hebrew year Hyear from TkufaReal at TP. Each
    ''' row has the weekday, the Hebrew date, the civil date and the local time to the second.
    ''' </summary>
    Public Function Content_RealTkufut(Hyear As Short, TP As PlaceProperties, TextLanguage As Byte) As DataTable
        Dim DT As New DataTable
        Dim WeekDayNum As Short
        Dim Hdate As String
        Dim sTime As String
        Dim MS As Short
        Dim sLdate As String
        Dim Month As String
        Dim ArgTime As Double
        Dim Yom As String
        With DT
            With .Columns
                .Clear()
                .Add("תקופת")
                .Add("יום")
                .Add("תאריך עברי")
                .Add("תאריך לועזי")
                .Add("שעה")
            End With
            .TableName = "תקופות אמיתיות לשנת " & Gim(Hyear)
            For MS = 0 To 3
                DT.Rows.Add()
                ArgTime = TkufaReal(Hyear, MS, TP)
                ' The weekday and the time use TP's zone plus summer offset, the same offset
                ' JdToZman receives through TP.
                WeekDayNum = JdToDay(ArgTime, TP.nTimeZone + TP.nSummer)
                Yom = "יום " & WeekDayNameLang(WeekDayNum, 1)
                ' JdToZman gets a view-option string directly here instead of a zman row, so one
                ' instant yields both the Hebrew and the civil date.
                Hdate = JdToZman(ArgTime, TP, "Hebrew/Day && Month && Year")
                sLdate = JdToZman(ArgTime, TP, "Civil/Day && Month && Year")
                sTime = JdToTime(ArgTime, TP.nTimeZone + TP.nSummer, "HH:mm:ss")
                ' HebMonthName(1, MS*3+1) names months 1, 4, 7 and 10 of year 1, used only as the
                ' season label of each row.
                Month = HebMonthName(1, MS * 3 + 1)
                DT.Rows(MS)(0) = Month
                DT.Rows(MS)(1) = Yom
                DT.Rows(MS)(2) = Hdate
                DT.Rows(MS)(3) = sLdate
                DT.Rows(MS)(4) = sTime
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Four rows for the tkufot of Hyear from TkufatShemuel, with the time given in hours and
    ''' chalakim instead of clock time.
    ''' </summary>
    Public Function Content_Shemuel_Tkufut(Hyear As Short, TP As PlaceProperties, TextLanguage As Byte) As DataTable
        Dim DT As New DataTable
        Dim ArgTime As Double
        Dim WeekDayNum As Short
        Dim J As Short
        Dim Hr As Short
        Dim Hdate As String
        Dim Month As String
        Dim TT As Short
        Dim Yom As String
        Dim sTime As String
        With DT
            With .Columns
                .Clear()
                .Add("תקופת")
                .Add("יום")
                .Add("תאריך עברי")
                .Add("הזמן")
            End With
            .TableName = "תקופות שמואל לשנת " & Gim(Hyear)
            For MS As Short = 0 To 3
                DT.Rows.Add()
                ArgTime = TkufatShemuel(Hyear, MS)
                ' The instant is moved back by 1/6 day, that is 4 hours, before Fnw1, and Fnd is
                ' then read as a fraction of a day by the lines below.
                Dim Fnd As Single = Fnw1(ArgTime - 1 / 6)
                ' Hours are the whole part of 24*Fnd, and J is the remainder in parts at 1080 per
                ' hour, rounded by CLng. For example, Fnd 0.5 gives Hr 12 and 12960 parts, and
                ' 12960 Mod 1080 is 0.
                Hr = Int(24 * Fnd)
                J = CLng(Fnd * 24 * 1080) Mod 1080
                TT = CLng(Fnd * 24 * 1080 * 76) Mod 76
                sTime = Format(Hr, "00 שעות") & " " & Format(J, "0000 חלקים")
                ' Weekday and Hebrew date use the instant moved forward by 0.25 day, that is 6
                ' hours, and the weekday is taken at a fixed offset of 2 hours.
                WeekDayNum = JdToDay(ArgTime + 0.25, 2)
                Yom = WeekDayNameLang(WeekDayNum, 1)
                Hdate = JdToZman(ArgTime + 0.25, TP, "Hebrew/Day && Month && Year")
                Month = HebMonthName(1, MS * 3 + 1)
                DT.Rows(MS)(0) = Month
                DT.Rows(MS)(1) = Yom
                DT.Rows(MS)(2) = Hdate
                DT.Rows(MS)(3) = sTime
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Same layout as the Shemuel table but for TkufaRavAda, with the time extended to rega'im, 76
    ''' per part.
    ''' </summary>
    Public Function Content_RavAda_Tkufut(Hyear As Short, TP As PlaceProperties, TextLanguage As Byte) As DataTable
        Dim DT As New DataTable
        Dim WeekDayNum As Short
        Dim J As Short
        Dim Hr As Short
        Dim Hdate As String
        Dim Month As String
        Dim ArgTime As Double
        Dim TT As Integer
        Dim Yom As String
        Dim sTime As String
        With DT
            With .Columns
                .Clear()
                .Add("תקופת")
                .Add("יום")
                .Add("תאריך עברי")
                .Add("הזמן")
            End With
            .TableName = "תקופות רב אדא לשנת " & Gim(Hyear)
            For MS As Short = 0 To 3
                DT.Rows.Add()
                ArgTime = TkufaRavAda(Hyear, MS)
                Dim Fnd As Single = Fnw1(ArgTime - 1 / 6)
                Hr = Int(24 * Fnd)
                ' Int truncates the part count here, where the Shemuel table rounds with CLng.
                J = Int(Fnd * 24 * 1080) Mod 1080
                ' TT first holds the whole time in rega'im (the Integer assignment rounds) and
                ' then keeps its remainder mod 76. For example, Fnd 0.25 gives 6*1080*76 = 492480
                ' rega'im with remainder 0, Hr 6 and J 0.
                TT = Fnd * 24 * 1080 * 76
                TT = (TT - 76 * Int(TT / 76))
                ' Carries move upward: 76 rega'im add a part, 1080 parts add an hour, and hour 24
                ' wraps to 0, so every printed field stays in range.
                If TT = 76 Then
                    TT = 0
                    J += 1
                End If
                If J = 1080 Then
                    J = 0
                    Hr += 1
                End If
                If Hr = 24 Then
                    Hr = 0
                End If
                sTime = Format(Hr, "00 שעות") & " " & Format(J, "0000 חלקים") & " " & Format(TT, "00 רגעים")
                WeekDayNum = JdToDay(ArgTime + 0.25, 2)
                Yom = WeekDayNameLang(WeekDayNum, 1)
                Hdate = JdToZman(ArgTime + 0.25, TP, "Hebrew/Day && Month && Year")
                Month = HebMonthName(1, MS * 3 + 1)
                DT.Rows(MS)(0) = Month
                DT.Rows(MS)(1) = Yom
                DT.Rows(MS)(2) = Hdate
                DT.Rows(MS)(3) = sTime
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' One row per month of the Hebrew year of NJD, 13 when IsLeap is true and 12 otherwise, with
    ''' the molad's weekday, hours and chalakim from MoladLuah.
    ''' </summary>
    Public Function Content_Moladot_Classic(NJD As Double, TP As PlaceProperties, TextLanguage As Byte) As DataTable
        Dim DT As DataTable
        Dim XMoladot As String = ""
        Dim HM As Integer, DN As Double
        Dim LIL As String
        Dim HR As Integer, J As Integer
        Dim DayWeek As Integer
        Dim Year As Short, Mon As Short, Day As Short
        Dim Hour As Single
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Year, Mon, Day, Hour)
        DT = New DataTable
        With DT
            If TextLanguage <> 1 Then
                DT.TableName = " Moladot Year - " & CType(Year, String)
                .Columns.Add(" ")
                .Columns.Add(" Month")
                .Columns.Add(" Week day")
                .Columns.Add(" Hours")
                .Columns.Add(" Chalakim")
            Else
                DT.TableName = " מולדות שנת " & Gim(Year)
                .Columns.Add(" ")
                .Columns.Add(" חודש")
                .Columns.Add(" יום")
                .Columns.Add(" שעה")
                .Columns.Add(" חלקים")
            End If
            Dim EndMoladot As Short = 12
            If IsLeap(Year) Then EndMoladot = 13
            For M = 1 To EndMoladot
                DT.Rows.Add()
                ' MoladLuah fills DayWeek, HR, J and DN by reference for month M of Year.
                MoladLuah(Year, M, DayWeek, HR, J, DN)
                Dim Mo As String
                If TextLanguage <> 1 Then
                    LIL = WeekDayNameLang(Int(DayWeek), TextLanguage)
                    Mo = HebMonthNameEng(Year, M)
                Else
                    LIL = WeekDayNameLang(Int(DayWeek), 1)
                    Mo = HebMonthName(Year, M)
                End If
                ' Shortens two month names to their short forms; other names stay as returned.
                If Mo = "מרחשוון" Then Mo = "חשוון"
                If Mo = "מנחם אב" Then Mo = "אב"
                DT.Rows(M - 1)(0) = M
                DT.Rows(M - 1)(1) = Mo
                ' Column 2 gets the weekday name in TextLanguage.
                DT.Rows(M - 1)(2) = WeekDayNameLang(Int(DayWeek), TextLanguage)
                DT.Rows(M - 1)(3) = HR
                DT.Rows(M - 1)(4) = J

            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Like the classic table, but it splits the chalakim into minutes and remaining parts, labels
    ''' each molad day or night, and adds a computed true new-moon time for each month.
    ''' </summary>
    Public Function Content_Moladot(NJD As Double, TP As PlaceProperties, TextLanguage As Byte) As DataTable
        Dim XMoladot As String = ""
        Dim HM As Integer, DN As Double
        Dim LIL As String
        Dim HR As Integer, J As Integer
        Dim DayWeek As Integer
        Dim DT As DataTable
        Dim Year As Short, Mon As Short, Day As Short
        Dim Hour As Single
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Year, Mon, Day, Hour)
        DT = New DataTable
        With DT
            If TextLanguage <> 1 Then
                DT.TableName = " Moladot Year - " & CType(Year, String)
                .Columns.Add(" ")
                .Columns.Add(" Month")
                .Columns.Add(" D/N")
                .Columns.Add(" Week day")
                .Columns.Add(" Hours")
                .Columns.Add(" Mintues")
                .Columns.Add(" Chalakim")
                .Columns.Add(" New Moon")
            Else
                DT.TableName = " מולדות שנת " & Gim(Year)
                .Columns.Add(" ")
                .Columns.Add(" חודש")
                .Columns.Add(" עונה")
                .Columns.Add(" יום")
                .Columns.Add(" שעה")
                .Columns.Add(" דקות")
                .Columns.Add(" חלקים")
                .Columns.Add(" מולד אמיתי")
            End If
            Dim EndMoladot As Short = 12
            If IsLeap(Year) Then EndMoladot = 13
            For M = 1 To EndMoladot
                DT.Rows.Add()
                MoladLuah(Year, M, DayWeek, HR, J, DN)
                ' 18 parts make a minute (1080 per hour divided by 60), so J 500 gives MN 27 and
                ' J1 14.
                Dim MN As Integer = Int(J / 18)
                Dim J1 As Integer = (J - MN * 18)
                Dim HR1 As Integer = HR
                ' HR1 shifts the hour by six with a wrap: HR 3 gives 21, HR 6 gives 24, and HR 14
                ' gives 8.
                If HR <= 6 Then HR1 = HR + 18 Else HR1 = HR - 6
                Dim LID As String
                Dim Mo As String
                If TextLanguage <> 1 Then
                    ' HR of 12 and above is labelled day, and below 12 night.
                    If (HR >= 12) Then LID = "Day" Else LID = "Night"
                    LIL = WeekDayNameLang(Int(DayWeek), TextLanguage)
                    Mo = HebMonthNameEng(Year, M)
                Else
                    If (HR >= 12) Then LID = "יום" Else LID = "ליל"
                    LIL = WeekDayNameLang(Int(DayWeek), 1)
                    Mo = HebMonthName(Year, M)
                End If
                If Mo = "מרחשוון" Then Mo = "חשוון"
                If Mo = "מנחם אב" Then Mo = "אב"
                ' The true new moon is taken by Molad from day 3 of month M at noon. DeltaT, in
                ' seconds, is divided by 86400 to turn it into days before it is subtracted.
                Dim dn1 As Double = HebDateToJd(HebrewDate(Year, M, 3, 12), TP.nTimeZone)
                Dim TJD As Double = Molad(dn1, "Molad") - DeltaT(dn1) / 86400.0F
                Dim sTime As String = JdToZman(TJD, TP, "Time/24h Closest minute")
                ' The cell reads the weekday, the time to the closest minute and the dd/mmm civil
                ' date, all at TP's offsets. The weekday name here is in language 1 whatever
                ' TextLanguage is.
                sTime = WeekDayNameLang(JdToDay(TJD, TP.nSummer + TP.nTimeZone), 1) & " " & sTime & " " & Ldate(TJD, TP.nTimeZone, TP.nSummer, "dd/mmm")
                DT.Rows(M - 1)(0) = M
                DT.Rows(M - 1)(1) = Mo
                DT.Rows(M - 1)(2) = LID
                DT.Rows(M - 1)(3) = WeekDayNameLang(Int(DayWeek), TextLanguage)
                DT.Rows(M - 1)(4) = HR1
                DT.Rows(M - 1)(5) = MN
                DT.Rows(M - 1)(6) = J1
                DT.Rows(M - 1)(7) = sTime
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Eleven text rows describing the Hebrew year of NJD. They give its name and sign, the count
    ''' since creation, its position in the 19-year cycle, its length, its shmita position, its
    ''' position in the 28-year cycle, the number of Shabbatot, and three more year counts.
    ''' </summary>
    Public Function Content_YearData(NJD As Double, TP As PlaceProperties) As DataTable
        Dim SDayEnd As Integer, SDayBeg As Integer, Msg As String
        Dim DT As New DataTable
        Dim Year As Short, Mon As Short, Day As Short, Hour As Single
        Dim Year1 As String
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Year, Mon, Day, Hour)
        Dim YearBeg As Double, HD As Hebrew_Date
        ' YearBeg is day 1 of month 1 and YearEnd is day 29 of the last month (13 in a leap year,
        ' else 12), both at the hour of NJD. The length row is YearEnd - YearBeg + 1 days.
        YearBeg = HebDateToJd(HebrewDate(Year, 1, 1, Hour), TP.nTimeZone + TP.nSummer)
        Dim YearEnd As Double
        If IsLeap(Year) Then
            YearEnd = HebDateToJd(HebrewDate(Year, 13, 29, Hour), TP.nTimeZone + TP.nSummer)
        Else
            YearEnd = HebDateToJd(HebrewDate(Year, 12, 29, Hour), TP.nTimeZone + TP.nSummer)
        End If
        Dim CycleYear28 As Short
        Dim Ndiff As Integer = 0
        Dim Msm As String = YearSimanString(Year)
        Dim year2 As String
        Dim CycleYear19 As Short
        ' A cycle position of 0 is shown as 19, and the cycle number is Int((Year-1)/19)+1. For
        ' 5784 that is position 8 in cycle 305.
        CycleYear19 = Year Mod 19
        If CycleYear19 = 0 Then CycleYear19 = 19
        year2 = "שנה " & Gim(CType(Str(CycleYear19), Short))
        Year1 = year2 & " במחזור " & Gim(CShort(Str(Int((Year - 1) / 19) + 1)))
        Ndiff = NJD - YearBeg + 1
        SDayBeg = JdToDay(YearBeg, TP.nTimeZone + TP.nSummer)
        SDayEnd = JdToDay(YearEnd, TP.nTimeZone + TP.nSummer)
        Msg = " יום"
        If Ndiff < 11 Then Msg = " ימים"
        With DT
            Dim sHshana As String
            Dim ShmitaYear As Integer
            ' Year Mod 7 = 0 marks the shmita year; otherwise the remainder is the position, so
            ' 5784 gives 2.
            ShmitaYear = Year Mod 7
            If ShmitaYear = 0 Then
                sHshana = "שנת השמיטה"
            Else
                sHshana = "שנה " & Gim(CType(ShmitaYear, Short)) & " לשמיטה"
            End If
            ' Position in the 28-year cycle, with 0 shown as 28; 5784 gives 16.
            CycleYear28 = Year Mod 28
            If CycleYear28 = 0 Then CycleYear28 = 28
            ' Subtracting each end's weekday moves both ends to the start of their weeks. The
            ' difference is then an exact multiple of 7, and Ni counts the weeks between them.
            Dim Ni As Short = (YearEnd - YearBeg + SDayBeg - SDayEnd) / 7
            Dim HE As Short
            .TableName = "  "
            .Columns.Add("תכונות השנה")
            ' Each Add(10) puts 10 in column 0 of a new row, making 11 rows; every one is
            ' overwritten below.
            For HE = 0 To 10
                .Rows.Add(10)
            Next
            Dim Sc As Short = .Columns.Count
            .Rows(0).Item(0) = " שנת " & Gim(Year) & " " & SignYear(Year) & " "
            .Rows(1).Item(0) = " " & CType(Year, String) & " שנים מבריאת העולם "
            .Rows(2).Item(0) = " " & Year1 & " "
            .Rows(3).Item(0) = " סימנה - " & Msm & " "
            .Rows(4).Item(0) = " מספר ימיה - " & Str(YearEnd - YearBeg + 1) & " "
            .Rows(5).Item(0) = " השנה " & sHshana & " "
            ' Chr(34) replaces ^ so the Hebrew abbreviation gets its double-quote mark.
            .Rows(6).Item(0) = " השנה ה-" & Str(CycleYear28) & Replace(" במחזור כ^ח שנים", "^", Chr(34))
            .Rows(7).Item(0) = " מספר שבתותיה -" & Str(Ni)
            .Rows(8).Item(0) = " שנים מהחורבן הראשון -" & Gim(Year - 3339)
            .Rows(9).Item(0) = " שנים מהחורבן השני -" & Gim(Year - 3829)
            .Rows(10).Item(0) = " מנין השטרות -" & Gim(Year - 3449)
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Grid for the civil month of NJD: one row per day numbered 1 to MonthDays, each taken at
    ''' civil noon, with the same first-and-last-day clock-name title rule as Content_HebrewMonth.
    ''' </summary>
    Public Function Content_GregorianMonth(NJD As Double, TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim Msg As String = ""
        Dim sDay As String
        Dim MS As Short = 0
        Dim DT As New DataTable
        Dim sAddCaption As String = ""
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 4503599627370496 Then Return Nothing
        Dim sYear As Short, sMonth As Short
        Dim MZ As Short
        Dim Hour As Single, Day As Short, Month As Short
        NJDTLD(NJD, TP.nTimeZone, TP.nSummer, sYear, sMonth, Day, Hour)
        Dim MX As Civil_Date = CivilDate(sYear, sMonth, Day, Hour)
        If TextLanguage <> 1 Then
            DT.TableName = LangLoaziMonthName(sMonth, TextLanguage) & " " & sYear.ToString & " "
            DT.TableName = DT.TableName & " by " & dtZmanim.TableName & " for " & TP.EngName
        Else
            DT.TableName = "חודש " & LangLoaziMonthName(sMonth, TextLanguage) & " " & sYear.ToString & " "
            ' The doubled quote inside the literal is one quote character, so the text reads ע"פ.
            DT.TableName = DT.TableName & "ע""פ לוח " & dtZmanim.TableName & " ל" & TP.HebName & " לפי "
        End If
        If TextLanguage = 1 Or TextLanguage = 5 Then
            sDay = "י ו ם"
        Else
            sDay = "D a y"
        End If

        SetColumnsTable(DT, dtZmanim, sDay)

        Dim NJD1 As Double
        Dim DaysCount As Short = MonthDays(sYear, sMonth)
        Dim DL As Short
        For DL = 1 To DaysCount
            DT.Rows.Add()
            DT.Rows(DL - 1)(0) = DL
            ' LDTNJD sets NJD1 to noon of day DL using the offset left by the previous day, and
            ' the offset is then recomputed for NJD1.
            LDTNJD(NJD1, TP.nTimeZone, TP.nSummer, sYear, sMonth, DL, 12)
            If SelDllClock = cClock.Auto Then
                TP.nSummer = AutoSummerTime(NJD1, TP)
            Else
                TP.nSummer = SelDllClock
            End If
            If DL = 1 Then Msg = sSummerClockName(TP.nSummer, TextLanguage)
            If DL = DaysCount Then
                If Msg <> sSummerClockName(TP.nSummer, TextLanguage) Then Msg = Msg & " && " & sSummerClockName(TP.nSummer, TextLanguage)
                DT.TableName = DT.TableName & " " & Msg
            End If
            '--------------ZMANIM--------------
            CalculateZmanim(NJD1, dtZmanim, TP, dtLocations)
            DataLineCaption(DL, dtZmanim, TP, DT, TextLanguage, dtLocations, NJD1)
        Next
        Return DT
    End Function

    ''' <summary>
    ''' One row per Shabbat of the Hebrew year of NJD, labelled with its parasha. When DisplayYomTov
    ''' is set there is also a row per festival day named below. Each row holds that day's zmanim,
    ''' computed at noon.
    ''' </summary>
    Public Function Content_Shabatot_Chagim(NJD As Double, ByVal TP As PlaceProperties, TextLanguage As Byte, dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long, DisplayYomTov As Boolean) As DataTable
        Dim sTime As String
        Dim HebrewDay As Short
        Dim HebrewMonth As Short
        Dim HebrewYear As Short
        Dim Hour As Single
        Dim hal As Boolean, Havdala As Boolean, TZO As Boolean, JK As Boolean
        Dim WeekDayNum As Short
        Dim RowOfDataTable As Integer
        Dim BZS As Boolean = Not IsChool(TP)
        Dim DataFormat As Short
        Dim J As Short = 0
        Dim DT As New DataTable
        ' Returns Nothing unless Password equals the fixed value this method expects.
        If Password <> 4503599627370496 Then Return Nothing
        With DT
            Dim sShabatot As String
            NJDTHD(NJD, TP.nTimeZone, TP.nSummer, HebrewYear, HebrewMonth, HebrewDay, Hour)
            ' Any failure while building the title is caught and ignored, leaving the title as far
            ' as it got.
            Try
                If TextLanguage <> 1 Then
                    DT.TableName = "Jewish Times for Year: " & HebrewYear.ToString & " "
                    DT.TableName = DT.TableName & " by " & dtZmanim.TableName & " for " & TP.EngName
                Else
                    DT.TableName = "זמני היום בהלכה לשבתות וחגים לשנת " & Gim(HebrewYear) & " "
                    DT.TableName = DT.TableName & "ע״פ לוח " & dtZmanim.TableName & " ל" & TP.HebName
                End If
            Catch ex As Exception

            End Try
            ' Only TextLanguage 1 gets the Hebrew header; language 5 gets Parasha here, unlike in
            ' the other grids.
            If TextLanguage = 1 Then
                sShabatot = "פרשה"
            Else
                sShabatot = "Parasha"
            End If
            SetColumnsTable(DT, dtZmanim, sShabatot)
            If SelDllClock = cClock.Auto Then
                If TextLanguage <> 1 Then
                    DT.TableName = DT.TableName & " Summer & Winter Time"
                Else
                    DT.TableName = DT.TableName & " שעון קיץ וחורף"
                End If
            Else
                DT.TableName = DT.TableName & " " & sSummerClockName(TP.nSummer, TextLanguage)
            End If

            Dim HY As Integer
            HY = 12
            ' Months 1 to 13 are walked when SignYear reports a leap year, and 1 to 12 otherwise.
            If SignYear(HebrewYear) = "מעוברת" Then HY = 13
            Dim RowNum As Integer = 0
            For HM = 1 To HY
                For HD = 1 To HebMonthDaysCount(HebrewYear, HM)
                    Dim Md As Hebrew_Date
                    Md.Year = HebrewYear
                    Md.Month = HM
                    Md.Day = HD
                    hal = True
                    Havdala = True
                    TZO = True
                    JK = True
                    ' Noon of the day is taken at TP's zone and summer offset as passed in.
                    Dim JD As Double = HebDateToJd(HebrewDate(HebrewYear, HM, HD, 12), TP.nTimeZone + TP.nSummer)
                    WeekDayNum = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                    Dim Yom As Object = ""
                    ' A Shabbat starts with its parasha as its label, and a festival name set
                    ' below replaces it, so a Shabbat on 15 Tishrei shows the Sukkot name.
                    If WeekDayNum = 7 Then Yom = Parasha(Md, IsChool(TP))    'שבת
                    If WeekDayNum = 1 Then
                        JK = False : TZO = False
                    End If
                    If WeekDayNum = 6 Then
                        Havdala = False : hal = False
                    End If
                    If DisplayYomTov Then
                        Dim sHebrewMonth As String = HebMonthName(HebrewYear, HM)
                        If sHebrewMonth = "תשרי" Then
                            Select Case HD
                                Case 1
                                    Yom = "ראש השנה"
                                Case 2
                                    Yom = "ב' דראש השנה"
                                    If WeekDayNum <> 6 Then TZO = False : JK = False
                                Case 10
                                    Yom = "יום הכיפורים"
                                Case 15
                                    Yom = "חג הסוכות"
                                Case 16
                                    ' Second festival days get a name only where IsChool(TP) is
                                    ' true; elsewhere such a day gets no row unless it is a
                                    ' Shabbat.
                                    If IsChool(TP) Then Yom = "ב' דסוכות"
                                    TZO = False : JK = False
                                Case 22
                                    Yom = "שמיני עצרת"
                                Case 23
                                    If IsChool(TP) Then Yom = "שמחת תורה"
                                    TZO = False : JK = False
                            End Select
                        ElseIf sHebrewMonth = "ניסן" Then
                            Select Case HD
                                Case 14
                                    Havdala = False : hal = False
                                Case 15
                                    Yom = "חג הפסח"
                                    hal = False
                                Case 16
                                    If IsChool(TP) Then Yom = "ב' דפסח"
                                    TZO = False : JK = False
                                Case 21
                                    Yom = "שביעי של פסח"
                                    hal = False
                                Case 22
                                    If IsChool(TP) Then Yom = "שמיני של פסח"
                                    TZO = False : JK = False
                            End Select
                        ElseIf sHebrewMonth = "סיוון" Then
                            Select Case HD
                                Case 5
                                    Havdala = False : hal = False
                                Case 6
                                    Yom = "חג שבועות"
                                    hal = False
                                Case 7
                                    If IsChool(TP) Then Yom = "ב' דשבועות"
                                    TZO = False : JK = False
                            End Select
                        End If
                    End If
                    If WeekDayNum = 7 Then
                        Havdala = True : hal = True : JK = True : TZO = True
                    End If
                    ' Only days with a label get a row; RowNum is 1-based and matches the row
                    ' DataLineCaption writes.
                    If Yom <> "" Then
                        RowNum = RowNum + 1
                        DT.Rows.Add()
                        ' Yom holds a String, and Replace turns ^ into a double-quote mark.
                        DT.Rows(RowNum - 1).Item(0) = Yom.Replace("^", Chr(34))
                        CalculateZmanim(JD, dtZmanim, TP, dtLocations)
                        DataLineCaption(RowNum, dtZmanim, TP, DT, TextLanguage, dtLocations, JD)
                        RowOfDataTable = 0
                    End If
                Next
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Year table of Shabbat and festival days with candle-lighting and ending times for four fixed
    ''' places, one column pair each. It takes no zman table and uses place 0's settings for the
    ''' dates.
    ''' </summary>
    Public Function Content_Shabatot_Chagim_CandlesLight_4_Cities(ByVal NJD As Double, ByVal Password As Long, ByVal TextLang As Byte) As DataTable
        Dim sTime As String = ""
        Dim HebrewDay As Short
        Dim HebrewMonth As Short
        Dim HebrewYear As Short
        Dim Hour As Single
        Dim hal As Boolean
        Dim Cnt As Short = 0
        Dim WeekDayNum As Short
        Dim sYear As Short, sMonth As Short, sDay As Short
        Dim loaziHour As String
        Dim NJD1 As Double
        Dim HGN As BaseTime
        ' The Hebrew year comes from NJD at a fixed zone of 2 hours and no summer offset.
        NJDTHD(NJD, 2, 0, HebrewYear, HebrewMonth, HebrewDay, Hour)
        Dim PP As PlaceProperties
        Dim HGT As BaseTime
        Dim DT As New DataTable, M As Short
        DT.TableName = "זמני שבתות וחגים לשנת " & Gim(HebrewYear) & " "
        DT.TableName &= "ע״פ לוח ״חזון שמים״"
        M = 14
        With DT
            With .Columns
                .Add("Num")
                .Add("שבת\חג")
                .Add("יום " & vbCrLf & "עברי")
                .Add("חודש " & vbCrLf & "עברי")
                .Add("יום " & vbCrLf & "לועזי")
                .Add("חודש " & vbCrLf & "לועזי")
                .Add("י-ם" & vbCrLf & "כניסה")
                .Add("י-ם" & vbCrLf & "יציאה")
                .Add("ת״א" & vbCrLf & "כניסה")
                .Add("ת״א" & vbCrLf & "יציאה")
                .Add("חיפה" & vbCrLf & "כניסה")
                .Add("חיפה" & vbCrLf & "יציאה")
                .Add("ב״ש" & vbCrLf & "כניסה")
                .Add("ב״ש" & vbCrLf & "יציאה")
            End With
            Dim J As Integer = 0
            Dim HR As Integer = GetMonthsInYear(HebrewYear)
            For HM = 1 To HR
                For HD As Short = 1 To HebMonthDaysCount(HebrewYear, HM)
                    PP = PlaceDataByNumber(0)
                    NJD1 = HebDateToJd(HebrewDate(HebrewYear, HM, HD, 12), PP.nTimeZone + PP.nSummer)
                    NJDTLD(NJD1, PP.nTimeZone, PP.nSummer, sYear, sMonth, sDay, Hour)
                    WeekDayNum = JdToDay(NJD1, 2.0F)
                    ' A row is made for each weekday-7 day and each day Hag reports as a festival
                    ' for place 0's IsChool flag.
                    If WeekDayNum = 7 Or Hag(HebrewYear, HM, HD, IsChool(PP)) = "חג" Then
                        J = J + 1
                        .Rows.Add()
                        .Rows(J - 1).Item(0) = Format(J, "00")
                        ' Column 1 is the day's description and parasha as JdToZman formats them
                        ' in TextLang.
                        .Rows(J - 1).Item(1) = JdToZman(NJD1, PP, "Hebrew/Description && Parasha", TextLang)
                        .Rows(J - 1).Item(2) = Gim(HD)
                        .Rows(J - 1).Item(3) = HebMonthName(HebrewYear, HM)
                        .Rows(J - 1).Item(4) = sDay.ToString
                        .Rows(J - 1).Item(5) = LangLoaziMonthName(sMonth, 1)
                        ' HGT is reset for each row and rebuilt as a sunset at -0.833 degrees;
                        ' only place 0 takes its altitude into account.
                        HGT = Nothing
                        HGT.SetOrRiseAltitude = -0.833
                        HGT.Type = "Sunset"
                        For I As Byte = 0 To 3
                            Select Case I
                                Case 0
                                    PP = PlaceDataByNumber(0)
                                    HGT.ConsiderLocationAlt = True
                                Case 1
                                    PP = PlaceDataByNumber(27)
                                    HGT.ConsiderLocationAlt = False
                                Case 2
                                    PP = PlaceDataByNumber(6)
                                    HGT.ConsiderLocationAlt = False
                                Case 3
                                    PP = PlaceDataByNumber(25)
                                    HGT.ConsiderLocationAlt = False
                            End Select

                            If SelDllClock = cClock.Auto Then
                                PP.nSummer = AutoSummerTime(NJD1, PP)
                            Else
                                PP.nSummer = SelDllClock
                            End If
                            ' Candle lighting is the sunset of the day before (NJD1-1) minus
                            ' Candle_Light_Time minutes, divided by 60 and 24 to get days: 40
                            ' minutes is about 0.0278 day.
                            .Rows(J - 1).Item(6 + I * 2) = JdToZman(CalcBaseTime(NJD1 - 1, (HGT), PP) - PP.Candle_Light_Time / 60 / 24, PP, "Time/24h Closest minute", 0, "אשכנז")
                            HGN.Type = "Nightfall 8.5"
                            ' The ending time is the Nightfall 8.5 base time on the day itself.
                            .Rows(J - 1).Item(7 + I * 2) = JdToZman(CalcBaseTime(NJD1, (HGN), PP), PP, "Time/24h Closest minute", 0, "אשכנז")
                        Next I
                    End If
                Next

            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' For civil years 2008 to 2011, builds one text line per day listing every displayed zman.
    ''' After each year it asks whether to save that year as ZMANIM0.DAT to ZMANIM3.DAT under
    ''' MainPath, and answering No stops the loop, so later years are not built.
    ''' </summary>
    Friend Sub TsmiBZSFiles_Click(Sp As PlaceProperties, dtZmanim As DataTable, dtLocations As DataTable, MainPath As String)
        Dim DD As Short, MS As Short
        Dim ZU As Double, DD2 As String, MS1 As String
        Dim Summertime As Single, JD As Short
        Dim sDetails As String, VO As String
        Dim CivilYear As Short
        Dim K As String = ""
        Dim sCaption As String
        For CivilYear = 2008 To 2008 + 3
            sCaption = ""
            Dim DN As Short
            ' Only 2008 is given 366 days; the other years get 365.
            If CivilYear = 2008 Then DN = 366 Else DN = 365
            With Sp
                ' ZU is noon of 1 January of that year, and day DD is ZU + DD.
                LDTNJD(ZU, .nTimeZone, .nSummer, CivilYear, 1, 1, 12)
            End With
            For DD = 0 To DN - 1
                ' nSummer is set to False, that is 0, for every day, so no summer offset enters
                ' these times.
                Sp.nSummer = False
                DD2 = ""
                For MS = 0 To dtZmanim.Rows.Count - 1
                    Dim dr As DataRow = dtZmanim.Rows(MS)
                    If dr("ZmanDisplay") = True Then
                        MS1 = dr("ZmanName")
                        VO = dr("ViewOption")
                        ' Rows whose ViewOption contains Fixed Text take their Details text. The
                        ' others compute the zman directly with CalculateZmanFun and drop the
                        ' colons, so 05:42 becomes 0542.
                        If Not VO.Contains("Fixed Text") Then
                            Dim sUT As Double = CalculateZmanFun(ZU + DD, MS, dtZmanim, Sp, dtLocations, False)
                            sDetails = JdToZman(sUT, Sp, VO)
                            sDetails = sDetails.Replace(":", "")
                        Else
                            sDetails = dr("Details").ToString
                        End If
                        ' Each value is preceded by three spaces.
                        DD2 = DD2 & "   " & sDetails
                    End If
                Next
                If CivilYear = 2008 Then K = K & DD2 & vbCrLf
                sCaption = sCaption & DD2 & vbCrLf
            Next
            If MsgBox("Create ZMANIM" & (CivilYear - 2008).ToString & ".DAT File On Main Path?" & vbCrLf & vbCrLf & MainPath, vbYesNo, "Year = " & CivilYear.ToString) = vbYes Then
                ' MainPath is joined to the file name with no separator, so it must end with one.
                SaveUnicodeTextFile(MainPath & "ZMANIM" & (CivilYear - 2008).ToString & ".DAT", sCaption)
            Else
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Fourteen rows of solar data for instant JD at TP. They give the date, the place settings,
    ''' the Julian day values, Delta T, and the sun's longitude, right ascension, declination, hour
    ''' angle, azimuth and altitude.
    ''' </summary>
    Public Function Content_Astronomy(JD As Double, TP As PlaceProperties) As DataTable
        Dim Ecliptiction As Single
        Dim HourAngle As Double
        Dim Azimuth As Single
        Dim Altitude As Single
        Dim SunLongitude As Double
        Dim SunDec As Double
        Dim HebrewYear As Integer
        Dim HebrewMonth As Integer
        Dim HebrewDay As Integer
        Dim Mn As Single
        Dim sDay As String
        Dim DT As New DataTable, CP As Integer
        If SelDllClock = cClock.Auto Then TP.nSummer = AutoSummerTime(JD, TP) Else TP.nSummer = SelDllClock
        With DT
            ' The column names are runs of one to five spaces because DataTable column names must
            ' be unique.
            .Columns.Add(" ")
            .Columns.Add("  ")
            .Columns.Add("   ")
            .Columns.Add("     ")
            ' DeltaT is in seconds and dividing by 86400 gives days, so the longitude is taken at
            ' JD plus Delta T.
            SunLongitude = SunLong(JD + DeltaT(JD) / 86400.0F)
            Ecliptiction = SunLongitude
            Dim Obl As Double = Obliquity(JD)
            ' The next two lines move Alfa into the sun's quadrant: 180 is added for longitudes
            ' between 90 and 270, and 360 between 270 and 360. A longitude of 300 gives a negative
            ' ArcTangent that is raised by 360.
            Dim Alfa As Single = ArcTangent(Tangent(SunLongitude) * Cosine(Obl))
            If SunLongitude > 90 And SunLongitude < 270 Then Alfa = Alfa + 180
            If SunLongitude > 270 And SunLongitude < 360 Then Alfa = Alfa + 360

            ' The hour angle is sidereal time minus right ascension minus the place's longitude.
            HourAngle = Sidereal(JD) - Alfa - TP.nLongitude
            SunDec = ArcSine(Sine(Obl) * Sine(SunLongitude))

            Azimuth = ModAstroFunction.Azimuth(HourAngle, SunDec, TP.nLatitude)
            Altitude = ModAstroFunction.Altitude(HourAngle, SunDec, TP.nLatitude)
            NJDTHD(JD, TP.nTimeZone, TP.nSummer, HebrewYear, HebrewMonth, HebrewDay, Mn)
            sDay = Gim(HebrewDay) & " " & HebMonthName(HebrewYear, HebrewMonth) & " " & Gim(HebrewYear)
            .TableName = "נתונים אסטרונומיים של השמש ל" & TP.HebName
            ' CP = 1 shifts the three data columns right by one, leaving column 0 for the row
            ' number written at the end.
            CP = 1
            .Rows.Add()
            .Rows(0).Item(2 + CP) = Ldate(JD, TP.nTimeZone, TP.nSummer)
            .Rows(0).Item(1 + CP) = JdToZman(JD, TP, "Time/24h with seconds") & " "
            .Rows(0).Item(0 + CP) = Gim(HebrewDay) & " " & HebMonthName(HebrewYear, HebrewMonth) & " " & Gim(HebrewYear) & " "
            .Rows.Add()
            .Rows(1).Item(2 + CP) = " Time Difference"
            .Rows(1).Item(1 + CP) = TP.nTimeZone & " Hours "
            .Rows(1).Item(0 + CP) = " הפרש מגריניץ "
            .Rows.Add()
            .Rows(2).Item(2 + CP) = " Longitude Degree"
            .Rows(2).Item(1 + CP) = Format(TP.nLongitude, "####.###") & " "
            .Rows(2).Item(0 + CP) = " מעלת האורך "
            .Rows.Add()
            .Rows(3).Item(2 + CP) = " Latitude Degree"
            .Rows(3).Item(1 + CP) = Format(TP.nLatitude, "####.###") & " "
            .Rows(3).Item(0 + CP) = " מעלת הרוחב "
            .Rows.Add()
            .Rows(4).Item(2 + CP) = " Julian Day"
            .Rows(4).Item(1 + CP) = Format(JD, "#########.#####") & " "
            .Rows(4).Item(0 + CP) = " יום יוליאני "
            .Rows.Add()
            .Rows(5).Item(2 + CP) = " Day From Creation"
            .Rows(5).Item(1 + CP) = Format(JD - 348345, "#########.###") & " "
            .Rows(5).Item(0 + CP) = " ימים מבריאת העולם "
            .Rows.Add()
            .Rows(6).Item(2 + CP) = " Delta T"
            .Rows(6).Item(1 + CP) = CLng(DeltaT(JD)) & " Seconds "
            .Rows(6).Item(0 + CP) = " Delta T"
            .Rows.Add()
            .Rows(7).Item(2 + CP) = " Ephemeris Julian Day"
            .Rows(7).Item(1 + CP) = Format(JD + DeltaT(JD) / 86400.0F, "#########.###") & " "
            .Rows(7).Item(0 + CP) = "יום יוליאני אפימרי"
            .Rows.Add()
            .Rows(8).Item(2 + CP) = " Apparent Sun Longitude"
            .Rows(8).Item(1 + CP) = Format(Ecliptiction, "##0.###") & " "
            .Rows(8).Item(0 + CP) = " אורך השמש "
            .Rows.Add()
            .Rows(9).Item(2 + CP) = " Appar. Right Ascension"
            .Rows(9).Item(1 + CP) = Format(Alfa, "##0.###") & " "
            .Rows(9).Item(0 + CP) = " עלייה ישרה "
            .Rows.Add()
            .Rows(10).Item(2 + CP) = " Appar. Declination0"
            .Rows(10).Item(1 + CP) = Format(SunDec, "##0.###") & " "
            .Rows(10).Item(0 + CP) = " נטייה "
            .Rows.Add()
            .Rows(11).Item(2 + CP) = " Hours Angle"
            .Rows(11).Item(1 + CP) = Format(HourAngle, "##0.###") & " "
            .Rows(11).Item(0 + CP) = " זווית השעה "
            .Rows.Add()
            .Rows(12).Item(2 + CP) = " Sun Azimuth"
            .Rows(12).Item(1 + CP) = Format(Azimuth, "##0.###") & " "
            .Rows(12).Item(0 + CP) = " אזימוט "
            .Rows.Add()
            .Rows(13).Item(2 + CP) = " Sun Altitude"
            .Rows(13).Item(1 + CP) = Format(Altitude, "##0.###") & " "
            .Rows(13).Item(0 + CP) = " רום השמש "
            Dim I As Integer
            ' Writes 00 to 13 into column 0 of the 14 rows added above.
            For I = 0 To 14 - 1
                .Rows(I).Item(0) = Format(I, "00")
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Tab-separated header: a leading tab, then each displayed zman name followed by a tab. After
    ''' a first field, the names fall in the same columns as DataLineString's values behind the
    ''' place and date fields.
    ''' </summary>
    Private Function TitleLineString(dtZmanim As DataTable) As String
        Dim MS As Byte
        Dim TitleLine = vbTab
        For MS = 0 To dtZmanim.Rows.Count - 1
            Dim dr As DataRow = dtZmanim.Rows(MS)
            If dr("ZmanDisplay") Then TitleLine += dr("ZmanName") + vbTab
        Next
        Return TitleLine
    End Function

    ''' <summary>
    ''' Returns the UTtimeArr value of the last displayed row whose ZmanName contains Name, or 0
    ''' when none matches. A later match overrides an earlier one.
    ''' </summary>
    Private Function סזקש(ByVal Name As String, ByVal dtZmanim As DataTable) As Double
        Dim Result As Double = 0
        Dim MS As Byte
        For MS = 0 To dtZmanim.Rows.Count - 1
            Dim dr As DataRow = dtZmanim.Rows(MS)
            If dr("ZmanName").Contains(Name) And dr("ZmanDisplay") Then Result = UTtimeArr(MS)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Computes zman row MS on the first and the seventh day of JD's week and returns both
    ''' formatted times joined by a dash. For a weekday-4 JD these days are JD-3 and JD+3.
    ''' </summary>
    Public Function From_1_to_7_Fun(JD As Double, MS As Integer, ByVal SP As PlaceProperties, ByVal Details As String, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal TextLanguage As Byte) As String
        Dim dr = dtZmanim.Rows(MS)
        Dim D1 As Integer = JdToDay(JD, SP.nSummer + SP.nTimeZone)
        Dim JD1 As Double = JD - D1 + 1
        Dim JD7 As Double = JD - D1 + 7
        Dim Z1 As Double = CalculateZmanFun(JD1, MS, dtZmanim, SP, dtLocations, True)
        Dim Z7 As Double = CalculateZmanFun(JD7, MS, dtZmanim, SP, dtLocations, True)
        Dim C1 As String = JdToZman(Z1, SP, dr("ViewOption"), TextLanguage, "אשכנז", Details)
        Dim C7 As String = JdToZman(Z7, SP, dr("ViewOption"), TextLanguage, "אשכנז", Details)
        Return C1 & "-" & C7
    End Function

    ''' <summary>
    ''' Same row logic as DataLineCaption, but it returns the values as one string, each followed by
    ''' a tab, formatted in language 1.
    ''' </summary>
    Private Function DataLineString(ByVal JD As Double, ByVal SP As PlaceProperties, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable) As String
        Dim ss As String
        Dim DS As String = ""
        Dim Zm As Byte
        Dim TX As PlaceProperties = SP
        Zm = 0
        For MS As Byte = 0 To dtZmanim.Rows.Count - 1
            Dim dr As DataRow = dtZmanim.Rows(MS)
            If dr("SpecialLoaction") Then
                TX = NameToLocationProperties(dtZmanim.Rows(MS)("sHebName"), dtZmanim.Rows(MS)("sRegion"), False, dtLocations)
            Else
                TX = SP
            End If
            If SelDllClock = cClock.Auto Then
                TX.nSummer = AutoSummerTime(UTtimeArr(MS), TX)
            Else
                TX.nSummer = SelDllClock
            End If
            If dr("ZmanDisplay") Then
                Zm = Zm + 1
                Dim sDetails As String = dr("Details").ToString
                Dim From_1_to_7 As Boolean = dr("From_1_to_7")
                If Not From_1_to_7 Then
                    ss = JdToZman(UTtimeArr(MS), TX, dr("ViewOption"), 1, "אשכנז", sDetails)
                Else
                    If CheckTodayTomorrow(Val(dr("Today_Is").ToString), Val(dr("Tommorow_Is").ToString), JdToCivilDate(JD, TX.nSummer + TX.nTimeZone), IsChool(TX), TX.nTimeZone + TX.nSummer) Then
                        ss = From_1_to_7_Fun(JD, MS, TX, sDetails, dtZmanim, dtLocations, 1)
                    Else
                        ss = ""
                    End If
                End If
                DS = DS & ss & vbTab
            End If
        Next
        Return DS
    End Function


    ''' <summary>
    ''' Builds a tab-separated text of weekly lines for a Hebrew year the user enters. For each
    ''' Sunday in the span it writes, for a fixed list of places, the Sunday's and the Shabbat's
    ''' zmanim, and then the earliest time of a matched zman across them.
    ''' </summary>
    Public Sub ixlania(Password As Long, SP As PlaceProperties, dtZmanim As DataTable, dtLocations As DataTable)
        Dim Hyear As Short
        Dim BZS As Boolean
        Dim Day As Integer
        Dim M As Integer, D As Integer

        ' Exits unless Password equals the fixed value this method expects.
        If Password <> 8589934592 Then Exit Sub
        BZS = Not IsChool(SP)
        Dim RowZ As Short = 0
        Dim X As String = ""
        Dim HD As Hebrew_Date
        MsgBox("מחייב הפעלת ZALVIRIO.UniZman")
        ' Cancel or non-numeric input ends the build.
        Dim sHyear As String = InputBox("Input Hyear!", , 5771)
        If Not IsNumeric(sHyear) Then Exit Sub
        Hyear = CShort(sHyear)
        Dim HB As Integer = 12
        If SignYear(Hyear) = "מעוברת" Then HB = 13

        X = "Zalvirio " & Gim(Hyear)
        X = X & vbTab & TitleLineString(dtZmanim) & vbCrLf
        Dim NJD5 As Double = HebDateToJd(HebrewDate(Hyear, 1, 1, 12), SP.nSummer + SP.nTimeZone)

        Dim z As Short = JdToDay(NJD5, SP.nTimeZone + SP.nSummer)
        ' NJD3 starts at the Sunday on or before day 1 of month 1, so the first week can begin in
        ' the previous year; the loop runs until 400 days after that day 1.
        Dim NJD3 As Double = NJD5 - z + 1
        Dim MDJD As Double = NJD5 + 400
        While NJD3 <= MDJD
            HD.Year = Hyear
            HD.Month = M
            HD.Day = D
            Day = JdToDay(NJD3, SP.nTimeZone + SP.nSummer)
            ' Only Sundays produce output, and the summer offset is set for the Shabbat six days
            ' later.
            If Day = 1 Then
                SP.nSummer = AutoSummerTime(NJD3 + 6, SP)
                Dim GT As Date
                ' GT starts as the Sunday's own time of day and is lowered to any earlier time of
                ' the matched zman, compared by time of day only.
                GT = JdToDate(NJD3, SP.nSummer + SP.nTimeZone)
                For I As Short = 0 To 4
                    Select Case I
                        Case 0
                            ' SP is replaced by the numbered place's own settings on each pass.
                            SP = PlaceDataByNumber(25)
                        Case 1
                            SP = PlaceDataByNumber(6)
                        Case 2
                            SP = PlaceDataByNumber(0)
                        Case 3
                            SP = PlaceDataByNumber(8)
                        Case 4
                            SP = PlaceDataByNumber(27)
                        Case 5
                            SP = PlaceDataByNumber(28)
                    End Select

                    ' The search text is the start of a zman name; סזקש matches any displayed row
                    ' whose name contains it.
                    Dim s As String = "סוף זמן ק"
                    CalculateZmanim(NJD3, dtZmanim, SP, dtLocations)

                    Dim T2 As Date
                    T2 = JdToDate(סזקש(s, dtZmanim), SP.nSummer + SP.nTimeZone)
                    If GT.TimeOfDay.TotalHours > T2.TimeOfDay.TotalHours Then
                        GT = T2
                    End If

                    X = X & SP.HebName & vbTab & HebDate(NJD3, SP, 1) & vbTab & _
                                 DataLineString(NJD3, SP, dtZmanim, dtLocations) & vbCrLf

                    ' The second calculation is for the Shabbat, NJD3 + 6, and its matched zman
                    ' can lower GT too.
                    CalculateZmanim(NJD3 + 6, dtZmanim, SP, dtLocations)

                    T2 = JdToDate(סזקש(s, dtZmanim), SP.nSummer + SP.nTimeZone)
                    If GT.TimeOfDay.TotalHours > T2.TimeOfDay.TotalHours Then
                        GT = T2
                    End If

                    SP.nSummer = AutoSummerTime(NJD3 + 6, SP)
                    ' Every place but the last ends its line with a line break. The last place
                    ' instead adds a tab, the rounded earliest time and then the line break.
                    If I <> 4 Then
                        X = X & SP.HebName & vbTab & HebDate(NJD3 + 6, SP, 1) & vbTab & _
                                         DataLineString(NJD3, SP, dtZmanim, dtLocations) & vbCrLf
                    Else
                        X = X & SP.HebName & vbTab & HebDate(NJD3 + 6, SP, 1) & vbTab & _
                                         DataLineString(NJD3, SP, dtZmanim, dtLocations)
                        ' Seconds above 30 round up to the next minute, so 07:41:45 becomes 07:42.
                        ' At 30 or below, HH:mm drops them, so 07:41:20 prints as 07:41.
                        If GT.Second > 30 Then
                            GT = GT.AddSeconds(-GT.Second)
                            GT = GT.AddMinutes(1)
                        End If
                        X = X & vbTab & Format(GT.AddHours(SP.nSummer), "HH:mm") & vbCrLf

                    End If
                Next

            End If
            NJD3 += 1

        End While

        ' The collected text is written as Unicode to a fixed file path on drive C.
        SaveUnicodeTextFile("C:\dorlerix.txt", X)
    End Sub

End Class
