' Turns rows of a zmanim DataTable into Julian-day times of sun-based day events for a place. Each
' row keeps its base, start and end times as slash-delimited strings. Convert_String_To_BaseTime
' parses these strings, and CalcBaseTime resolves each one through the sun rising, setting and
' transit routines. CalculateZmanFun then adds the row's fixed minutes and relative hours.
' CalculateZmanim walks the table, moves special-day rows to another weekday or to a chag day, and
' writes each result into UTtimeArr at the row's index. The module also loads and saves tables,
' looks up places, and applies per-azimuth second corrections for visible sunrise and sunset.
Imports CSS

Module ModCalculateZmanim
    ''' <summary>
    ''' These English type names are written into saved BaseTime strings and matched by every Select
    ''' Case below, so changing any text here stops older tables from parsing to the same type.
    ''' </summary>
    Public Const Av_Dawn = "Dawn"
    Public Const Av_Dawn_Relative_Mintues = "Dawn as Relative Mintues"
    Public Const Av_Dawn_Fixed_Minutes = "Dawn as Fixed Minutes"
    Public Const Av_Dawn_Minutes_as_Degrees = "Dawn Minutes as Degrees"
    Public Const Av_Midday = "Midday"
    Public Const Av_MeanMidday = "Mean Midday"
    Public Const Av_NextMidnight = "Next Midnight"
    Public Const Av_LastMidnight = "Last Midnight"
    Public Const Av_FixedMinutes_After_Midnight = "Fixed Minutes After Midnight"
    Public Const Av_RealSunrise = "Real Sunrise"
    Public Const Av_RealSunset = "Real Sunset"
    Public Const Av_Sunset = "Sunset"
    Public Const Av_Yesterday_Sunset = "Yesterday Sunset"
    Public Const Av_Sunrise = "Sunrise"
    Public Const Av_System_Time = "System Time"
    Public Const Av_Nightfall8٠5º = "Nightfall 8.5"
    Public Const Av_Nightfall_Relative_Minutes = "Nightfall as Relative Minutes"
    Public Const Av_Nightfall = "Nightfall"
    Public Const Av_Nightfall_Fixed_Minutes = "Nightfall as Fixed Minutes"
    Public Const Av_Nightfall_Minutes_as_Degrees = "Nightfall Minutes as Degrees"

    ''' <summary>
    ''' Hebrew display labels, paired one to one with the English types by
    ''' Convert_Eng_Type_To_Heb_Type; they are only produced for display and are never parsed back.
    ''' </summary>
    Public Const Heb_Dawn = "עה״ש במעלות"
    Public Const Heb_Dawn_Relative_Mintues = "עה״ש בדקות זמניות"
    Public Const Heb_Dawn_Fixed_Minutes = "עה״ש בדקות קבועות"
    Public Const Heb_Dawn_Minutes_as_Degrees = "עה״ש בדקות מתורגם למעלות"
    Public Const Heb_Midday = "חצות היום"
    Public Const Heb_MeanMidday = "חצות היום הממוצע"
    Public Const Heb_NextMidnight = "חצות הלילה הבא"
    Public Const Heb_LastMidnight = "חצות ליל שעבר"
    Public Const Heb_FixedMinutes_After_Midnight = "מספר דקות קבוע אחר חצות"
    Public Const Heb_RealSunrise = "זריחה נראית"
    Public Const Heb_RealSunset = "שקיעה נראית"
    Public Const Heb_Sunset = "שקיעה"
    Public Const Heb_Yesterday_Sunset = "שקיעת אמש"
    Public Const Heb_Sunrise = "זריחה"
    Public Const Heb_SystemTime = "זמן מערכת"
    Public Const Heb_Nightfall8٠5º = "צה״כ 8.5"
    Public Const Heb_Nightfall_Relative_Minutes = "צה״כ בדקות זמניות"
    Public Const Heb_Nightfall = "צה״כ במעלות"
    Public Const Heb_Nightfall_Fixed_Minutes = "צה״כ בדקות קבועות"
    Public Const Heb_Nightfall_Minutes_as_Degrees = "צה״כ בדקות מתורגם למעלות"
    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' Codes stored in a row's "Special_Day" column. CalculateZmanim uses the weekday codes
    ''' directly as numbers in its shift arithmetic, so their values must stay as they are.
    ''' </summary>
    Public Zman_None As Byte = 0
    Public Zman_Sunday As Byte = 1
    Public Zman_Monday As Byte = 2
    Public Zman_Tuesday As Byte = 3
    Public Zman_Wednesday As Byte = 4
    Public Zman_Thursday As Byte = 5
    Public Zman_Erev_Shabat As Byte = 6
    Public Zman_Shabat As Byte = 7
    Public Zman_Erev_Chag As Byte = 8
    Public Zman_Chag As Byte = 9
    Public SelBaseTime As BaseTime
    Public LocationTableChanged As Boolean = False
    ''' <summary>
    ''' Set False after each successful open or save; while True, a save first calls AcceptChanges
    ''' on the table.
    ''' </summary>
    Public ZmanimTableChangedDll As Boolean

    ''' <summary>
    ''' Returns the visible sunrise or sunset as a Julian day. It computes the astronomical event
    ''' and then adds a per-azimuth seconds correction taken from the place's Seconds_addition
    ''' string. A SunMode other than Av_Sunrise or Av_Sunset leaves both the correction and the
    ''' result at 0, so the function returns 0.
    ''' </summary>
    Public Function Real_Sunrise_or_sunset(ByVal TP As PlaceProperties, ByVal JD As Double, ByVal SunMode As String) As Double
        Dim JD_Rise, JD_res As Double
        ' This altitude is fixed here for both rising and setting, so the month-based altitude
        ' override in CalcBaseTime does not reach this path.
        Dim SunElv As Single = -0.78311
        Dim StarDt As StarData
        JD_Rise = Set_Rise_JD(JD, TP, "Sun", SunElv, "Rising")
        Dim JD_Set = Set_Rise_JD(JD, TP, "Sun", SunElv, "Setting")
        ' DeltaT is in seconds; dividing by 86400 turns it into days so that SunData gets a
        ' dynamical-time Julian day.
        Dim JDE_Rise As Double = JD_Rise + DeltaT(JD_Rise) / 86400

        ' The azimuth used for the sunrise correction lookup comes from this rising-time
        ' position; sunset's comes from the position at the setting time.
        SunData(JDE_Rise, TP, StarDt)

        Dim Diff_toSet As Double

        Select Case SunMode
            Case Av_Sunrise
                Diff_toSet = Real_Sunrise_Diff(TP.Seconds_addition_to_Sunrise, StarDt.Azimuth)
            Case Av_Sunset
                SunData(JD_Set + DeltaT(JD_Set) / 86400, TP, StarDt)
                Diff_toSet = Real_sunset_Diff(TP.Seconds_addition_to_Sunset, StarDt.Azimuth)
        End Select

        ' A correction of exactly 1.0E-20 is returned as the 1.0E+50 sentinel instead of a time.
        If Diff_toSet = 1.0E-20 Then
            Real_Sunrise_or_sunset = 1.0E+50
            Exit Function
        End If

        Select Case SunMode
            Case Av_Sunrise
                JD_res = JD_Rise + Diff_toSet
            Case Av_Sunset
                JD_res = JD_Set + Diff_toSet
        End Select

        Real_Sunrise_or_sunset = JD_res
    End Function
    ''' <summary>
    ''' Looks up the sunrise correction for a sun azimuth in an "azimuth=seconds" list and returns
    ''' it in days. A null or empty list gives 0. The parsed one-row table is cached in statics and
    ''' is rebuilt only when the list text differs from the last call's text.
    ''' </summary>
    Public Function Real_Sunrise_Diff(ByVal Str As String, ByVal Azimuth As Double) As Double
        Dim Diff As Integer
        Dim Sec_DIff As Double
        Dim StrAzimuth As String
        Static dt As DataTable
        Static SlDiff As String

        If Str Is Nothing Then
            Real_Sunrise_Diff = 0
            Exit Function
        Else
            If Str.ToString = "" Then
                Real_Sunrise_Diff = 0
                Exit Function
            End If
        End If

        ' On the first call SlDiff is Nothing, which VB compares as "", so any non-empty list
        ' differs from it and is parsed.
        If Str <> SlDiff Then
            dt = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        End If

        ' Rounds to the nearest half degree so the value matches a column name. For example, 87.3
        ' gives CInt(174.6)=175, which gives 87.5 and the column "87.5". CInt rounds halves to
        ' even, so 87.25 gives CInt(174.5)=174, which gives 87.
        Dim Azimuth1 = CInt(Azimuth * 2) / 2
        ' The column key comes from Double.ToString in the current culture, so the azimuths in the
        ' stored list must be written in that same form to be found.
        StrAzimuth = Azimuth1.ToString
        SlDiff = Str

        Try
            ' An azimuth with no column, or a missing table, throws and falls to the Catch, which
            ' returns a correction of 0. The seconds are rounded to a whole number here, while
            ' Real_sunset_Diff keeps fractions.
            Diff = CInt(Val(dt.Rows(0).Item(StrAzimuth)))
            ' Seconds to days: for example, 90 / 3600 / 24 ≈ 0.0010417 days.
            Sec_DIff = Diff / 3600 / 24 'Days
            Real_Sunrise_Diff = Sec_DIff
        Catch ex As Exception
            Real_Sunrise_Diff = 0
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as Real_Sunrise_Diff, but with its own static cache (dt and SlDiff2).
    ''' Alternating calls with the sunrise and sunset lists therefore do not force each other to
    ''' re-parse.
    ''' </summary>
    Public Function Real_sunset_Diff(ByVal Str As String, ByVal Azimuth As Double) As Double
        Dim Diff, Sec_DIff As Double
        Dim StrAzimuth As String
        ' The static initializer runs only on the first call, with that call's string; later
        ' changes of the list are caught by the comparison below.
        Static dt As DataTable = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        Static SlDiff2 As String

        If Str Is Nothing Then
            Real_sunset_Diff = 0
            Exit Function
        Else
            If Str.ToString = "" Then
                Real_sunset_Diff = 0
                Exit Function
            End If
        End If

        If Str <> SlDiff2 Then
            dt = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        End If

        Dim Azimuth1 = CInt(Azimuth * 2) / 2
        StrAzimuth = Azimuth1.ToString
        SlDiff2 = Str
        Try
            Diff = Val(dt.Rows(0).Item(StrAzimuth))
            Sec_DIff = Diff / 3600 / 24 'days
            Real_sunset_Diff = Sec_DIff
        Catch ex As Exception
            Real_sunset_Diff = 0
        End Try
    End Function
    ''' <summary>
    ''' Builds the inverse of Convert_String_Azimuth_a_Diff_to_Dt: each column becomes name=value
    ''' from row 0, joined by single spaces. For example, columns "90" and "91" holding "30" and
    ''' "35" give "90=30 91=35". The table must have at least one row.
    ''' </summary>
    Public Function Convert_Dt_Azimuth_a_Diff_To_String(ByVal dt As DataTable) As String
        Dim Str As String = ""
        For i As Int16 = 0 To dt.Columns.Count - 1
            Str += dt.Columns(i).ColumnName + "=" + dt.Rows(0).Item(i)
            If i < dt.Columns.Count - 1 Then
                Str += " "
            End If
        Next
        Return Str
    End Function
    ''' <summary>
    ''' Parses "name=value name=value" into a table with a single row and one string column per
    ''' token. A token without "=" still adds a column but leaves its value empty. A repeated name
    ''' makes Columns.Add throw a duplicate-name exception.
    ''' </summary>
    Public Function Convert_String_Azimuth_a_Diff_to_Dt(ByVal Str As String) As DataTable
        If Str = "" Or Str Is Nothing Then
            Return Nothing
        End If

        Dim Strs As String()
        Strs = Split(Str, " ")
        Dim dt As New DataTable
        ' The single row is added before any column exists; each column added later gives this row
        ' a cell for it.
        dt.Rows.Add()
        Dim Art As String()
        For i As Int16 = 0 To Strs.Length - 1
            Art = Split(Strs(i), "=")
            dt.Columns.Add(Art(0))
            If Art.Length = 2 Then
                dt.Rows(0).Item(Art(0)) = Art(1)
            End If
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Computes the displayed rows of dtZmanim for day JD and stores each result in UTtimeArr at
    ''' that row's index. Rows not displayed keep whatever UTtimeArr already held. Nothing runs
    ''' unless the password flag is set.
    ''' </summary>
    Public Sub CalculateZmanim(ByVal JD As Double, ByRef dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, ByVal dtLocations As DataTable, Optional ByVal Sel_Zman As Int16 = -1)
        Dim FirstRow As Int16
        Dim SpecialDay As Byte
        Dim ShiftDay, SundayNum, ChagDayNum, LastRow As Int16
        Dim dr As DataRow
        If ModFriendVariables.Password_Is_True = False Then Exit Sub
        If Sel_Zman = -1 Then
            FirstRow = 0
            LastRow = dtZmanim.Rows.Count - 1
        Else
            FirstRow = Sel_Zman
            LastRow = Sel_Zman
        End If

        ' UTtimeArr is indexed by row position, so it must have at least as many entries as
        ' dtZmanim has rows.
        For i As Int16 = 0 To dtZmanim.Rows.Count - 1
            dr = dtZmanim.Rows(i)

            If dr("ZmanDisplay") = True Then
                ShiftDay = 0
                ChagDayNum = -1
                ' Val of an empty or missing value gives 0, which is Zman_None, so the row keeps
                ' ShiftDay 0.
                SpecialDay = Val(dr("Special_Day").ToString)
                ' ChagDayNum is reset for each row; the chag search below runs only for rows that
                ' carry a special-day code.
                If SpecialDay <> Zman_None Then
                    ' The local weekday index is computed with the master place's time zone plus
                    ' its summer offset.
                    Dim WeekDayNum = JdToDay(JD, MasterPlace.nTimeZone + MasterPlace.nSummer) '0--6
                    ' Searches from today's weekday index (0 to 6) up to the end of the week for
                    ' the first day that Chag reports as "חג". ChagDayNum then holds that weekday
                    ' index, or stays -1 if no such day is found.
                    For j As Int16 = WeekDayNum To 6
                        ' JD - WeekDayNum + j steps to weekday j of the current week.
                        Dim hd As Hebrew_Date = JdToHebDate(JD - WeekDayNum + j, MasterPlace.nTimeZone + MasterPlace.nSummer)
                        Dim ChagStr As String = Hag(hd.Year, hd.Month, hd.Day, IsChool(MasterPlace))
                        If ChagStr = "חג" Then
                            ChagDayNum = j
                            Exit For
                        End If
                    Next
                    ' ShiftDay is the number of days to add to JD. Example: with WeekDayNum 3,
                    ' Zman_Erev_Shabat gives 6-3=3 and Zman_Shabat gives 7-3=4. Zman_Monday (2)
                    ' gives 2-3=-1, a day earlier in the week. With a chag found at j=5, Zman_Chag
                    ' gives 2 and Zman_Erev_Chag gives 1.
                    Select Case SpecialDay
                        Case Zman_Sunday
                            ShiftDay = SpecialDay - WeekDayNum
                        Case Zman_Monday
                            ShiftDay = SpecialDay - WeekDayNum
                        Case Zman_Tuesday
                            ShiftDay = SpecialDay - WeekDayNum
                        Case Zman_Wednesday
                            ShiftDay = SpecialDay - WeekDayNum
                        Case Zman_Thursday
                            ShiftDay = SpecialDay - WeekDayNum
                        Case Zman_Shabat
                            ShiftDay = 7 - WeekDayNum
                        Case Zman_Erev_Shabat
                            ShiftDay = 6 - WeekDayNum
                        Case Zman_Chag
                            ShiftDay = ChagDayNum - WeekDayNum
                        Case Zman_Erev_Chag
                            ShiftDay = ChagDayNum - WeekDayNum - 1
                    End Select
                End If

                ' Chag and erev-chag rows get the -1.0E-18 marker, the same value CalculateZmanFun
                ' returns when a day filter rejects a row, whenever no chag was found from today
                ' to the end of the week.
                If (SpecialDay = Zman_Chag Or SpecialDay = Zman_Erev_Chag) And ChagDayNum = -1 Then 'אם אותה השבת באותו שבוע הוא לא חול המועד
                    UTtimeArr(i) = -1.0E-18
                Else
                    CalculateZman(JD + ShiftDay, i, dtZmanim, MasterPlace, dtLocations)
                End If
                ' When two consecutive rows share both ZmanName and sHebName, they act as a pair.
                ' The previous row is recalculated with this row's ShiftDay. This row then keeps
                ' the earlier of the two times if its name contains "-", and the later one
                ' otherwise. Example: times 0.30 and 0.25 with a "-" name leave this row at 0.25.
                If i > 0 Then
                    If dr("ZmanName") = dtZmanim.Rows(i - 1)("ZmanName") And dr("sHebName").ToString = dtZmanim.Rows(i - 1)("sHebName").ToString Then
                        CalculateZman(JD + ShiftDay, i - 1, dtZmanim, MasterPlace, dtLocations)
                        If dr("ZmanName").ToString.Contains("-") Then
                            If UTtimeArr(i) > UTtimeArr(i - 1) Then UTtimeArr(i) = UTtimeArr(i - 1)
                        Else
                            If UTtimeArr(i) < UTtimeArr(i - 1) Then UTtimeArr(i) = UTtimeArr(i - 1)
                        End If
                    End If
                End If
            End If
            dr = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Builds a row with default values but does not add it; the caller adds it. The base, start
    ''' and end properties all get the serialized default midday time, which serializes as just
    ''' "Midday". Any exception, such as a column missing from Dt, is swallowed and the partly
    ''' filled row is returned.
    ''' </summary>
    Public Function GetDefaultZmanimRow(ByVal Dt As DataTable, ByVal Chool As Boolean) As DataRow
        Dim Row As DataRow = Dt.NewRow
        Try
            With Row
                .Item("ZmanName") = "New Zman"
                .Item("FixedMinutesAddition") = 0
                .Item("RelativeHoursAddition") = 0
                .Item("RelHoursForDay") = 12
                .Item("ViewOption") = "Time/12h Closest minute"
                .Item("ZmanDisplay") = True
                .Item("PlaceHeightCal") = False
                .Item("SpecialLoaction") = False
                .Item("sHebName") = ""
                .Item("Details") = ""
                .Item("From_1_to_7") = False
                .Item("Special_Day") = Zman_None
                ' 6 is the default stored in Today_Is and Tommorow_Is; AddColumnsToTable uses the
                ' same default for older tables.
                .Item("Today_Is") = CByte(6)
                .Item("Tommorow_Is") = CByte(6)
                Dim cBaseTime As BaseTime = DefaultBaseTime(Chool)
                .Item("BaseTime_Properties") = Convert_BaseTime_To_String(cBaseTime)
                .Item("StartTime_Properties") = Convert_BaseTime_To_String(cBaseTime)
                .Item("EndTime_Properties") = Convert_BaseTime_To_String(cBaseTime)
            End With
        Catch ex As Exception
            ex = ex
        End Try
        Return Row
    End Function
    ''' <summary>
    ''' Creates an empty zmanim table with one default row. The column names are used as keys by the
    ''' calculation, by AddColumnsToTable and by saved files, so they must be kept exactly as
    ''' spelled, including SpecialLoaction and Tommorow_Is.
    ''' </summary>
    Public Function CreateNewDtZmanim(ByVal Chool As Boolean) As DataTable
        Dim Dt As New DataTable
        Try
            With Dt
                .TableName = "New Table"
                .Columns.Add("ZmanName", GetType(String))
                .Columns.Add("FixedMinutesAddition", GetType(Single))
                .Columns.Add("RelativeHoursAddition", GetType(Single))
                .Columns.Add("RelHoursForDay", GetType(Int16))
                .Columns.Add("ViewOption", GetType(String))
                .Columns.Add("ZmanDisplay", GetType(Boolean))
                .Columns.Add("PlaceHeightCal", GetType(Boolean))
                .Columns.Add("SpecialLoaction", GetType(Boolean))
                .Columns.Add("Today_Is", GetType(Byte))
                .Columns.Add("Tommorow_Is", GetType(Byte))
                .Columns.Add("Details", GetType(String))
                .Columns.Add("From_1_to_7", GetType(Boolean))
                .Columns.Add("Special_Day", GetType(Byte))
                .Columns.Add("sHebName", GetType(String))
                .Columns.Add("sRegion", GetType(String))
                .Columns.Add("BaseTime_Properties", GetType(String))
                .Columns.Add("StartTime_Properties", GetType(String))
                .Columns.Add("EndTime_Properties", GetType(String))
                ' sRegion is not set by GetDefaultZmanimRow, so the new row leaves it as DBNull.
                .Rows.Add(GetDefaultZmanimRow(Dt, Chool))
            End With
        Catch ex As Exception
            If ShowMsgBox Then MsgBox(ex.Message)
        End Try
        Return Dt
    End Function
    ''' <summary>
    ''' Serializes a BaseTime as Type/Num/Altitude/ConsiderLocationAlt, leaving fields empty when a
    ''' type does not use them, so that Convert_String_To_BaseTime always finds each field at the
    ''' same index. Examples: "Midday", "Sunrise//-0.833/False", "Dawn/16.1//False", "Dawn as Fixed
    ''' Minutes/72/-0.833/False".
    ''' </summary>
    Public Function Convert_BaseTime_To_String(ByVal Av As BaseTime) As String
        Select Case Av.Type
            Case Av_Midday, Av_RealSunrise, Av_RealSunset, Av_LastMidnight, Av_NextMidnight, Av_Nightfall8٠5º, Av_MeanMidday, Av_System_Time
                Return Av.Type
            Case Av_Yesterday_Sunset, Av_Sunrise, Av_Sunset
                Return Av.Type & "//" & Av.SetOrRiseAltitude.ToString & "/" & Av.ConsiderLocationAlt.ToString
            Case Av_Dawn, Av_Nightfall, Av_FixedMinutes_After_Midnight
                Return Av.Type & "/" & Av.Num.ToString & "//" & Av.ConsiderLocationAlt.ToString
            Case Else
                'Av_Dawn_Relative_Mintues, Av_Dawn_Fixed_Minutes, Av_Dawn_Minutes_as_Degrees,
                'Av_Nightfall_Relative_Minutes, Av_Nightfall_Fixed_Minutes, Av_Nightfall_Minutes_as_Degrees
                Return Av.Type & "/" & Av.Num.ToString & "/" & Av.SetOrRiseAltitude.ToString & "/" & Av.ConsiderLocationAlt.ToString
        End Select
    End Function
    ''' <summary>
    ''' Uses the same field layout as Convert_BaseTime_To_String, but with the Hebrew label and
    ''' כן/לא for the flag. Its output is for display only: parsing it would fall into
    ''' Convert_String_To_BaseTime's Case Else branch.
    ''' </summary>
    Public Function Convert_BaseTime_To_Hebrew_String(ByVal Av As BaseTime) As String
        Dim HebType As String = Convert_Eng_Type_To_Heb_Type(Av.Type)
        Select Case Av.Type
            Case Av_Midday, Av_RealSunrise, Av_RealSunset, Av_LastMidnight, Av_NextMidnight, Av_Nightfall8٠5º, Av_MeanMidday, Av_System_Time
                Return HebType
            Case Av_Yesterday_Sunset, Av_Sunrise, Av_Sunset
                Return HebType & "//" & Av.SetOrRiseAltitude.ToString & "/" & HebTrueOrFalse(Av.ConsiderLocationAlt)
            Case Av_Dawn, Av_Nightfall, Av_FixedMinutes_After_Midnight
                Return HebType & "/" & Av.Num.ToString & "//" & HebTrueOrFalse(Av.ConsiderLocationAlt)
            Case Else
                'Av_Dawn_Relative_Mintues, Av_Dawn_Fixed_Minutes, Av_Dawn_Minutes_as_Degrees,
                'Av_Nightfall_Relative_Minutes, Av_Nightfall_Fixed_Minutes, Av_Nightfall_Minutes_as_Degrees
                Return HebType & "/" & Av.Num.ToString & "/" & Av.SetOrRiseAltitude.ToString & "/" & HebTrueOrFalse(Av.ConsiderLocationAlt)
        End Select
    End Function
    Public Function HebTrueOrFalse(ByVal Bool As Boolean) As String
        If Bool = True Then
            Return "כן"
        Else
            Return "לא"
        End If
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object. An unknown English type returns "".
    ''' </summary>
    Public Function Convert_Eng_Type_To_Heb_Type(ByVal EngType As String)
        Dim HebType As Object = ""
        Select Case EngType
            Case Av_Yesterday_Sunset
                HebType = Heb_Yesterday_Sunset
            Case Av_LastMidnight
                HebType = Heb_LastMidnight
            Case Av_Dawn
                HebType = Heb_Dawn
            Case Av_Dawn_Relative_Mintues
                HebType = Heb_Dawn_Relative_Mintues
            Case Av_Dawn_Fixed_Minutes
                HebType = Heb_Dawn_Fixed_Minutes
            Case Av_Dawn_Minutes_as_Degrees
                HebType = Heb_Dawn_Minutes_as_Degrees
            Case Av_Sunrise
                HebType = Heb_Sunrise
            Case Av_System_Time
                HebType = Heb_SystemTime
            Case Av_RealSunrise
                HebType = Heb_RealSunrise
            Case Av_Midday
                HebType = Heb_Midday
            Case Av_MeanMidday
                HebType = Heb_MeanMidday
            Case Av_FixedMinutes_After_Midnight
                HebType = Heb_FixedMinutes_After_Midnight
            Case Av_RealSunset
                HebType = Heb_RealSunset
            Case Av_Sunset
                HebType = Heb_Sunset
            Case Av_Nightfall
                HebType = Heb_Nightfall
            Case Av_Nightfall8٠5º
                HebType = Heb_Nightfall8٠5º
            Case Av_Nightfall_Relative_Minutes
                HebType = Heb_Nightfall_Relative_Minutes
            Case Av_Nightfall_Fixed_Minutes
                HebType = Heb_Nightfall_Fixed_Minutes
            Case Av_Nightfall_Minutes_as_Degrees
                HebType = Heb_Nightfall_Minutes_as_Degrees
            Case Av_NextMidnight
                HebType = Heb_NextMidnight
        End Select
        Return HebType
    End Function
    ''' <summary>
    ''' The default is midday with altitude -0.833, no Num and no height correction; the Chool
    ''' argument does not change the result.
    ''' </summary>
    Public Function DefaultBaseTime(ByVal Chool As Boolean) As BaseTime
        Return New BaseTime() With {.Type = Av_Midday, .ConsiderLocationAlt = False, .Num = 0, .SetOrRiseAltitude = -0.833}
    End Function
    ''' <summary>
    ''' Interface language 0 returns the stored string unchanged; any other value parses the string
    ''' and rebuilds it with Hebrew labels.
    ''' </summary>
    Public Function Convert_Eng_BaseTime_String_To_Hebrew(ByVal Str As String, ByVal MyInterfaceLanguage As Byte) As String
        If MyInterfaceLanguage = 0 Then     'English
            Return Str
        Else
            Dim BaseTime As BaseTime = Convert_String_To_BaseTime(Str)
            Return Convert_BaseTime_To_Hebrew_String(BaseTime)
        End If
    End Function
    ''' <summary>
    ''' Parses the string written by Convert_BaseTime_To_String. Fields a type does not use keep the
    ''' defaults from DefaultBaseTime. A string with too few fields throws inside the Try, which
    ''' keeps whatever was set before the failure. For example, "Sunrise" alone gives Type Sunrise
    ''' with the default altitude -0.833.
    ''' </summary>
    Public Function Convert_String_To_BaseTime(ByVal Str As String) As BaseTime
        Dim RTime As BaseTime = DefaultBaseTime(False)
        Try
            ' An empty string yields the default midday time.
            If Str = "" Then Return DefaultBaseTime(False)
            Dim SubStr() As String = Split(Str, "/")
            RTime.Type = SubStr(0)
            Select Case RTime.Type
                Case Av_Midday, Av_RealSunrise, Av_RealSunset, Av_LastMidnight, Av_NextMidnight, Av_Nightfall8٠5º, Av_MeanMidday, Av_System_Time
                Case Av_Yesterday_Sunset, Av_Sunrise, Av_Sunset
                    RTime.SetOrRiseAltitude = Val(SubStr(2))
                    ' ConsiderLocationAlt is converted from text, so only values such as "True" or
                    ' "False" convert; any other text throws and is swallowed below.
                    RTime.ConsiderLocationAlt = SubStr(3)
                Case Av_Dawn, Av_Nightfall
                    RTime.Num = Val(SubStr(1))
                    RTime.ConsiderLocationAlt = SubStr(3)
                ' Only Num is read here, even though the serializer also writes the flag at index
                ' 3.
                Case Av_FixedMinutes_After_Midnight
                    RTime.Num = Val(SubStr(1))
                ' Any type not listed, including an unknown or Hebrew label, is parsed with the
                ' full four-field layout.
                Case Else
                    'Av_Dawn_Relative_Mintues, Av_Dawn_Fixed_Minutes, Av_Dawn_Minutes_as_Degrees,
                    'Av_Nightfall_Relative_Minutes, Av_Nightfall_Fixed_Minutes, Av_Nightfall_Minutes_as_Degrees
                    RTime.Num = Val(SubStr(1))
                    RTime.SetOrRiseAltitude = Val(SubStr(2))
                    RTime.ConsiderLocationAlt = SubStr(3)
            End Select
        Catch ex As Exception
            ex = ex
        End Try
        Return RTime
    End Function
    ''' <summary>
    ''' Returns a ready-made BaseTime that CalcBaseTime resolves to sunrise at altitude -0.833 with
    ''' no height correction.
    ''' </summary>
    Public Function TempSunrise() As BaseTime
        Dim RTime As New BaseTime
        RTime.SetOrRiseAltitude = -0.833
        RTime.Type = Av_Sunrise
        RTime.ConsiderLocationAlt = False
        Return RTime
    End Function
    Public Function TempSunset() As BaseTime
        Dim RTime As New BaseTime
        RTime.SetOrRiseAltitude = -0.833
        RTime.Type = Av_Sunset
        RTime.ConsiderLocationAlt = False
        Return RTime
    End Function
    ''' <summary>
    ''' CalcBaseTime's nightfall 8.5 case uses a fixed -8.5 altitude, so the -0.833 set here has no
    ''' effect on that case.
    ''' </summary>
    Public Function Temp8_5() As BaseTime
        Dim RTime As New BaseTime
        RTime.SetOrRiseAltitude = -0.833
        RTime.Type = Av_Nightfall8٠5º
        RTime.ConsiderLocationAlt = False
        Return RTime
    End Function
    ''' <summary>
    ''' Resolves a BaseTime to a Julian day for day JD at place TP. It dispatches on Av.Type to the
    ''' sun rise, set and transit routines. Composite types recurse into this same function with a
    ''' modified copy of Av. An unknown type, or a false password flag, returns JD unchanged.
    ''' </summary>
    Public Function CalcBaseTime(ByVal JD As Double, ByVal Av As BaseTime, ByVal TP As PlaceProperties) As Double
        Dim JD_res, DegreesAltitude, Nightfall_Num2, JD_Relative_Dawn, JD_Relative_Nightfall, Transit1, Transit2, TransitM, JD_Mean_Midday, JDC, ShaaZmanit As Double
        Dim SetTime, RiseTime, LastMidnight, NextMidnight, JdMidnight As Double
        Dim Year, Month, Day As Int16
        Dim Hour, MinuteHour, DecimalSeconds, Num, RiseAltitude, DecimalHeight, Delta_Height As Single

        If ModFriendVariables.Password_Is_True = False Then Return JD
        ' When the month-based altitude option is on, the table entry for the local month (index
        ' Month-1, 0 to 11) replaces the stored altitude for every type that reads
        ' SetOrRiseAltitude.
        If Special_altitude_Sunrise_Sunset Then
            NJDTLD(JD, TP.nTimeZone, TP.nSummer, Year, Month, Day, Hour)
            Av.SetOrRiseAltitude = altitudeSunrise_Sunset(Month - 1)
        End If

        DecimalHeight = TP.iHeight
        Select Case Av.Type
            Case Av_System_Time
                JD_res = JD
            Case Av_Sunset, Av_Sunrise

                Dim iHeightSun, SunAltitude As Single
                SunAltitude = Av.SetOrRiseAltitude

                If Av.ConsiderLocationAlt = True Then
                    ' The height correction is 0.0353·√|h| degrees, keeping the sign of h. For
                    ' example, h=800 gives 0.0353×28.28≈0.998°, so -0.833 becomes about -1.831 and
                    ' sunrise comes earlier and sunset later. h=-400 gives -0.706, which raises
                    ' the altitude.
                    Delta_Height = Math.Sign(DecimalHeight) * 0.0353 * Math.Sqrt(Math.Sign(DecimalHeight) * DecimalHeight)
                    SunAltitude -= Delta_Height
                End If
                RiseTime = Set_Rise_JD(JD, TP, "Sun", SunAltitude, "Rising")
                SetTime = Set_Rise_JD(JD, TP, "Sun", SunAltitude, "Setting")

                If Av.Type = Av_Sunset Then
                    JD_res = SetTime
                Else
                    JD_res = RiseTime
                End If
            ' Midnight comes from today's and tomorrow's transits. Transit2-Transit1-1 is the
            ' day-to-day drift of the transit, and half of it is applied. Example: transits 0.5000
            ' and 1.5004 give a drift of 0.0004, so next midnight = 0.5000+0.5+0.0002 = 1.0002.
            Case Av_LastMidnight, Av_NextMidnight
                Transit1 = Transit_JD(JD, TP, "Sun", False)
                Transit2 = Transit_JD(JD + 1, TP, "Sun", False)
                If Av.Type = Av_LastMidnight Then
                    ' Last midnight also uses tomorrow's drift as its estimate for the previous
                    ' night.
                    JDC = Transit1 - 0.5 - (Transit2 - Transit1 - 1) / 2 'middle of day
                End If
                If Av.Type = Av_NextMidnight Then
                    JDC = Transit1 + 0.5 + (Transit2 - Transit1 - 1) / 2 'middle of day
                End If
                JD_res = JDC
            ' Takes the local civil date of JD and builds the Julian day of that date at Num/60
            ' local hours, for example 90 minutes giving 1.5 h. It then takes the summer offset
            ' for that instant, either automatically or from SelDllClock, and subtracts it.
            Case Av_FixedMinutes_After_Midnight
                Dim Num_Min As Single
                NJDTLD(JD, TP.nTimeZone, TP.nSummer, Year, Month, Day, Hour)
                Num_Min = Av.Num / 60
                LDTNJD(JdMidnight, TP.nTimeZone, TP.nSummer, Year, Month, Day, Num_Min)
                If SelDllClock = cClock.Auto Then
                    TP.nSummer = AutoSummerTime(JdMidnight, TP)
                Else
                    TP.nSummer = SelDllClock
                End If
                JD_res = JdMidnight - TP.nSummer / 24 'since we are still sure were midnight is and we are add tha number of the fixed minutes in civil time
            Case Av_Midday
                TransitM = Transit_JD(JD, TP, "Sun", False)
                JD_res = TransitM
            Case Av_RealSunrise
                JD_res = Real_Sunrise_or_sunset(TP, JD, Av_Sunrise)
            Case Av_RealSunset
                JD_res = Real_Sunrise_or_sunset(TP, JD, Av_Sunset)
            Case Av_Nightfall8٠5º
                ' Nightfall 8.5 always uses -8.5°, adjusted only by the height correction, and
                ' never reads SetOrRiseAltitude.
                Dim SunAltitude As Single = -8.5
                If Av.ConsiderLocationAlt = True Then
                    Delta_Height = Math.Sign(DecimalHeight) * 0.0353 * Math.Sqrt(Math.Sign(DecimalHeight) * DecimalHeight)
                    SunAltitude -= Delta_Height
                End If
                SetTime = Set_Rise_JD(JD, TP, "Sun", SunAltitude, "Setting")

                JD_res = SetTime
            ' For dawn and nightfall, Num is itself the sun altitude in degrees, and the height
            ' correction is subtracted from it.
            Case Av_Dawn
                Dim DawnNum As Single = Av.Num
                If Av.ConsiderLocationAlt Then
                    Delta_Height = Math.Sign(DecimalHeight) * 0.0353 * Math.Sqrt(Math.Sign(DecimalHeight) * DecimalHeight)
                    DawnNum -= Delta_Height
                End If
                RiseTime = Set_Rise_JD(JD, TP, "Sun", DawnNum, "Rising")
                JD_res = RiseTime
            Case Av_Nightfall
                Dim NightfallNum As Single = Av.Num
                If Av.ConsiderLocationAlt Then
                    Delta_Height = Math.Sign(DecimalHeight) * 0.0353 * Math.Sqrt(Math.Sign(DecimalHeight) * DecimalHeight)
                    NightfallNum -= Delta_Height
                End If

                SetTime = Set_Rise_JD(JD, TP, "Sun", NightfallNum, "Setting")
                JD_res = SetTime
            ' Takes the date of JD in UT and builds 12:00 UT on it. It then adds longitude/15
            ' hours converted to days; for example, longitude 35 gives 2.333 h ≈ 0.0972 days.
            Case Av_MeanMidday
                Dim GMmt As Double
                NJDTLD(JD, 0, 0, Year, Month, Day, Hour)
                LDTNJD(GMmt, 0, 0, Year, Month, Day, 12) 'Calc GMT midday as JD
                JD_res = GMmt + TP.nLongitude / 15 / 24       'Calc To Location midday as JD
            ' A relative hour is one twelfth of the sunrise-to-sunset span, and both ends use Av's
            ' altitude and flag. Example: a 14-hour day gives a 70-minute relative hour, so Num 72
            ' places dawn 72×70/60 = 84 minutes before sunrise.
            Case Av_Dawn_Relative_Mintues
                Dim Av_RelToSunrise As BaseTime
                Dim Av_RelToSunset As BaseTime
                Av_RelToSunrise = Av
                Av_RelToSunset = Av
                Av_RelToSunrise.Type = Av_Sunrise
                Av_RelToSunset.Type = Av_Sunset
                RiseTime = CalcBaseTime(JD, Av_RelToSunrise, TP)
                SetTime = CalcBaseTime(JD, Av_RelToSunset, TP)
                ShaaZmanit = (SetTime - RiseTime) / 12
                JD_res = RiseTime - ShaaZmanit * Av.Num / 60
            Case Av_Nightfall_Relative_Minutes
                Dim Av_RelToSunrise As BaseTime
                Dim Av_RelToSunset As BaseTime
                Av_RelToSunrise = Av
                Av_RelToSunset = Av
                Av_RelToSunrise.Type = Av_Sunrise
                Av_RelToSunset.Type = Av_Sunset
                RiseTime = CalcBaseTime(JD, Av_RelToSunrise, TP)
                SetTime = CalcBaseTime(JD, Av_RelToSunset, TP)
                ShaaZmanit = (SetTime - RiseTime) / 12
                ' Mirrors the dawn case: the relative minutes are added after sunset.
                JD_res = SetTime + ShaaZmanit * Av.Num / 60
            Case Av_Yesterday_Sunset
                Dim Av_YesterSunset As BaseTime
                Av_YesterSunset = Av
                Av_YesterSunset.Type = Av_Sunset
                Dim CityName As String = TP.HebName
                ' Yesterday's sunset is today's sunset rule applied to JD-1, with the same
                ' altitude and flag.
                JD_res = CalcBaseTime(JD - 1, Av_YesterSunset, TP)
            Case Av_Dawn_Fixed_Minutes
                Dim Av_FixedMinutes As BaseTime
                Av_FixedMinutes = Av
                Av_FixedMinutes.Type = Av_Sunrise
                ' Fixed minutes go to days by /60/24; for example, 72 minutes is 0.05 days before
                ' sunrise.
                JD_res = CalcBaseTime(JD, Av_FixedMinutes, TP) - Av.Num / 60 / 24
            Case Av_Nightfall_Fixed_Minutes
                Dim Av_FixedMinutes As BaseTime
                Av_FixedMinutes = Av
                Av_FixedMinutes.Type = Av_Sunset
                JD_res = CalcBaseTime(JD, Av_FixedMinutes, TP) + Av.Num / 60 / 24
            ' MinuteToDeg turns Num and the corrected altitude into one sun altitude. That
            ' altitude is used for both the rising and setting search, and the type picks which of
            ' the two is returned.
            Case Av_Dawn_Minutes_as_Degrees, Av_Nightfall_Minutes_as_Degrees
                Dim Av_Degrees As BaseTime
                Av_Degrees = Av
                Num = Av.Num
                RiseAltitude = Av.SetOrRiseAltitude
                If Av.ConsiderLocationAlt Then
                    Delta_Height = Math.Sign(TP.iHeight) * 0.0353 * Math.Sqrt(Math.Sign(TP.iHeight) * TP.iHeight)
                    RiseAltitude -= Delta_Height
                End If
                DegreesAltitude = MinuteToDeg(Num, RiseAltitude, 32)
                RiseTime = Set_Rise_JD(JD, TP, "Sun", DegreesAltitude, "Rising")
                SetTime = Set_Rise_JD(JD, TP, "Sun", DegreesAltitude, "Setting")
                If Av.Type = Av_Dawn_Minutes_as_Degrees Then
                    JD_res = RiseTime
                Else
                    JD_res = SetTime
                End If
            Case Else
                JD_res = JD
                Exit Function
        End Select
        Return JD_res
    End Function

    ''' <summary>
    ''' Finds a place by ID in the embedded world-places text. The DataView is built once, kept in a
    ''' static and sorted by ID so that Find can search it. An ID that is not found returns
    ''' PlaceDataByNumber(0). nSummer is not filled here.
    ''' </summary>
    Public Function LocationByID(ByVal ID As Int16) As PlaceProperties
        Dim dtWorldLang As DataTable
        Static dvWorldLang As DataView
        If dvWorldLang Is Nothing Then
            dtWorldLang = ConvertTextToDataTable(My.Resources.res_Fixed_Texts.WorldPlc)
            dvWorldLang = dtWorldLang.DefaultView
            dvWorldLang.Sort = "ID"
        End If
        Dim IndexRow As Int16 = dvWorldLang.Find(ID)
        If IndexRow = -1 Then
            Return PlaceDataByNumber(0) '"Jerusalem"
        Else
            With dvWorldLang
                Return New PlaceProperties() With {.EngName = dvWorldLang.Item(IndexRow).Item("English").ToString, .HebName = dvWorldLang.Item(IndexRow).Item("Hebrew").ToString,
                                                    .iHeight = Val(dvWorldLang.Item(IndexRow).Item("PlaceHeight")),
                                                    .Seconds_addition_to_Sunrise = dvWorldLang.Item(IndexRow).Item("Seconds_addition_to_Sunrise").ToString,
                                                   .Seconds_addition_to_Sunset = dvWorldLang.Item(IndexRow).Item("Seconds_addition_to_Sunset").ToString,
                                                   .ConsiderHeightOnSunset = dvWorldLang.Item(IndexRow).Item("Consider_Height_On_Sunset"),
                                                   .Candle_Light_Time = dvWorldLang.Item(IndexRow).Item("Candle_Light_Time"),
                                                   .nLatitude = Val(dvWorldLang.Item(IndexRow).Item("Latitude")),
                                                   .nLongitude = Val(dvWorldLang.Item(IndexRow).Item("Longitude")),
                                                   .nTimeZone = Val(dvWorldLang.Item(IndexRow).Item("TimeZone")),
                                                   .sRegion = dvWorldLang.Item(IndexRow).Item("Region")}
            End With
        End If
    End Function
    ''' <summary>
    ''' Linear search of dtLocations for the first row whose trimmed Hebrew name matches and whose
    ''' Region matches exactly. It fills a PlaceProperties from that row. With no match it shows a
    ''' message if allowed and returns PlaceDataByNumber(0). NewPlace=True skips the search and
    ''' returns PlaceDataByNumber(-1).
    ''' </summary>
    Public Function NameToLocationProperties(ByVal oPlaceHebrewName As Object, ByVal oRegion As Object, ByVal NewPlace As Boolean, ByVal dtLocations As DataTable) As PlaceProperties
        Dim Hebrew_locName, Hebrew_locName2 As String
        Dim Region2 As String
        Dim Region As String
        Dim Row As DataRow
        Dim i As Int16
        NameToLocationProperties = PlaceDataByNumber(0)
        Hebrew_locName = oPlaceHebrewName.ToString
        Region = oRegion.ToString
        If NewPlace = False Then
            For i = 0 To dtLocations.Rows.Count - 1
                Row = dtLocations.Rows(i)
                Hebrew_locName2 = Row.Item("Hebrew")
                Region2 = Row.Item("Region")
                If Trim(Hebrew_locName) = Trim(Hebrew_locName2) And Region = Region2 Then
                    With NameToLocationProperties
                        .EngName = Row.Item("English").ToString
                        .HebName = Row.Item("Hebrew").ToString
                        .iHeight = Val(Row.Item("PlaceHeight"))
                        .Seconds_addition_to_Sunrise = Row.Item("Seconds_addition_to_Sunrise").ToString
                        .Seconds_addition_to_Sunset = Row.Item("Seconds_addition_to_Sunset").ToString
                        .ConsiderHeightOnSunset = CBool(Row.Item("Consider_Height_On_Sunset"))
                        .Candle_Light_Time = Val(Row.Item("Candle_Light_Time").ToString)
                        .nLatitude = Val(Row.Item("Latitude"))
                        .nLongitude = Val(Row.Item("Longitude"))
                        .nTimeZone = Val(Row.Item("TimeZone"))
                        .sRegion = Row.Item("Region")
                    End With
                    Exit Function
                End If
            Next
            ' A match leaves the function from inside the loop, so reaching here means the loop
            ' ran to the end and i equals the row count.
            If i = dtLocations.Rows.Count Then
                If ShowMsgBox Then MsgBox(Hebrew_locName & "  No location match. the select place is Jerusalem")
                NameToLocationProperties = PlaceDataByNumber(0)
                Exit Function
            End If
        Else
            Return PlaceDataByNumber(-1)
        End If
    End Function
    ''' <summary>
    ''' Passes each column that older tables may lack, with the same default GetDefaultZmanimRow
    ''' gives a new row, so the calculation can read every column after loading.
    ''' </summary>
    Public Sub AddColumnsToTable(ByRef dtZmanim As DataTable)
        AddColumnToTable(dtZmanim, "sHebName", GetType(String), "")
        AddColumnToTable(dtZmanim, "sRegion", GetType(String), "")
        AddColumnToTable(dtZmanim, "Today_Is", GetType(Byte), CByte(6))
        AddColumnToTable(dtZmanim, "Tommorow_Is", GetType(Byte), CByte(6))
        AddColumnToTable(dtZmanim, "Details", GetType(String), "")
        AddColumnToTable(dtZmanim, "From_1_to_7", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "Special_Day", GetType(Byte), Zman_None)
        AddColumnToTable(dtZmanim, "PlaceHeightCal", GetType(Boolean), False)
    End Sub
    ''' <summary>
    ''' True when the table was opened or saved; False when that failed.
    ''' </summary>
    Public Function ZmanimTable_Save_Or_Open(ByVal Filename As String, ByVal OpenMode As OpenMode, ByRef dtZmanim As DataTable, Optional ByVal Check_Preserved_Name As Boolean = True) As Boolean
        ' On Input, the existing table object is cleared and refilled rather than replaced, which
        ' keeps the caller's reference. A failed open shows the message and returns the function's
        ' default, False.
        Select Case OpenMode
            Case OpenMode.Input
                Try
                    If dtZmanim Is Nothing = False Then
                        dtZmanim.Clear()
                    Else
                        dtZmanim = New DataTable
                    End If
                    OpenSimpleDataTable(Filename, dtZmanim)
                    AddColumnsToTable(dtZmanim)

                    ' Per-place columns and any stored UTtime are dropped, so place values come
                    ' only from the PlaceProperties passed to the calculation.
                    Remove_Column_From_Table(dtZmanim, "CandleLightCal")
                    Remove_Column_From_Table(dtZmanim, "iCandleLight")
                    Remove_Column_From_Table(dtZmanim, "iHeight")
                    Remove_Column_From_Table(dtZmanim, "nLatitude")
                    Remove_Column_From_Table(dtZmanim, "nLongitude")
                    Remove_Column_From_Table(dtZmanim, "nSummer")
                    Remove_Column_From_Table(dtZmanim, "nTimeZone")
                    Remove_Column_From_Table(dtZmanim, "Seconds_addition_to_Sunrise")
                    Remove_Column_From_Table(dtZmanim, "Seconds_addition_to_Sunset")
                    Remove_Column_From_Table(dtZmanim, "sName")
                    Remove_Column_From_Table(dtZmanim, "UTtime")

                    ZmanimTableChangedDll = False
                    Return True
                Catch ex As Exception
                    If ShowMsgBox Then MsgBox("ZmanimTable_Save_Or_Open" & vbCrLf & ex.Message)
                End Try
            Case OpenMode.Output
                Try
                    If ZmanimTableChangedDll Then dtZmanim.AcceptChanges()
                    SaveSimpleDataTable(Filename, dtZmanim)
                    ZmanimTableChangedDll = False
                    Return True
                Catch ex As Exception
                    If ShowMsgBox Then MsgBox("ZmanimTable_Save_Or_Open" & vbCrLf & ex.Message)
                    Return False
                End Try
        End Select
    End Function
    ''' <summary>
    ''' Builds a table from text in the same way as the file open path, but only sHebName and
    ''' sRegion are added and a UTtime column is kept.
    ''' </summary>
    Public Function Zmanim_Table_From_String(ByVal Str As String) As DataTable
        Dim dt As New DataTable
        dt = ConvertTextToDataTable(Str)
        AddColumnToTable(dt, "sHebName", GetType(String), "")
        AddColumnToTable(dt, "sRegion", GetType(String), "")

        Remove_Column_From_Table(dt, "CandleLightCal")
        Remove_Column_From_Table(dt, "iCandleLight")
        Remove_Column_From_Table(dt, "iHeight")
        Remove_Column_From_Table(dt, "nLatitude")
        Remove_Column_From_Table(dt, "nLongitude")
        Remove_Column_From_Table(dt, "nSummer")
        Remove_Column_From_Table(dt, "nTimeZone")
        Remove_Column_From_Table(dt, "Seconds_addition_to_Sunrise")
        Remove_Column_From_Table(dt, "Seconds_addition_to_Sunset")
        Remove_Column_From_Table(dt, "sName")

        Return dt
    End Function
    ''' <summary>
    ''' Searches for the column first because DataColumnCollection.Remove throws for a name that is
    ''' not present; absent columns are skipped silently.
    ''' </summary>
    Public Sub Remove_Column_From_Table(ByRef Dt As DataTable, ByVal ColumnName As String)
        Dim ColumnNameExist As Boolean = False
        For i As Int16 = 0 To Dt.Columns.Count - 1
            If ColumnName = Dt.Columns(i).ColumnName Then
                ColumnNameExist = True
                Exit For
            End If
        Next
        If ColumnNameExist Then Dt.Columns.Remove(ColumnName)
    End Sub
    ''' <summary>
    ''' Stores the row's result at the same index in UTtimeArr, always applying the day filter.
    ''' </summary>
    Public Sub CalculateZman(ByVal JD As Double, ByVal SelectTolNum As Int16, ByRef dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, ByVal dtLocations As DataTable)
        UTtimeArr(SelectTolNum) = CalculateZmanFun(JD, SelectTolNum, dtZmanim, MasterPlace, dtLocations, False)
    End Sub
    ''' <summary>
    ''' Computes one row: it resolves the place, applies the day filter, resolves the base time and
    ''' adds the fixed minutes. It adds relative hours only when RelativeHoursAddition is non-zero.
    ''' Example: start at sunrise and end at sunset over 0.55 days, 3 relative hours and
    ''' RelHoursForDay 12 give 3×0.55/12 = 0.1375 days, or 3.3 h.
    ''' </summary>
    Public Function CalculateZmanFun(ByVal JD As Double, ByVal SelectTolNum As Int16, ByVal dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, ByVal dtLocations As DataTable, Optional ByVal AllwaysShow As Boolean = False) As Double
        Dim res, BaseJD, JD_StartHour, JD_EndHour As Double
        Dim BaseTime, EndTime, StartTime As New BaseTime
        Dim dr As DataRow
        Dim SpecialLocation, Zman_BaseTime As String
        Dim FixedMinutes, RelHoursForDay As Single
        Dim TP_Special_Place As New PlaceProperties
        dr = dtZmanim.Rows(SelectTolNum)

        ' With SpecialLoaction set, the row's own place (sHebName plus sRegion) replaces the
        ' master place for every calculation of this row.
        SpecialLocation = dtZmanim.Rows(SelectTolNum).Item("SpecialLoaction").ToString
        If SpecialLocation = "True" Then
            TP_Special_Place = NameToLocationProperties(dtZmanim.Rows(SelectTolNum).Item("sHebName"), dtZmanim.Rows(SelectTolNum).Item("sRegion").ToString, False, dtLocations)
        Else
            TP_Special_Place = MasterPlace
        End If

        If Not AllwaysShow Then
            ' The civil date uses the row's place offset, while the master place's offset is also
            ' passed in. A rejection returns the -1.0E-18 marker.
            If Not CheckTodayTomorrow(Val(dtZmanim.Rows(SelectTolNum).Item("Today_Is").ToString), Val(dtZmanim.Rows(SelectTolNum).Item("Tommorow_Is").ToString), JdToCivilDate(JD, TP_Special_Place.nSummer + TP_Special_Place.nTimeZone), IsChool(TP_Special_Place), MasterPlace.nTimeZone + MasterPlace.nSummer) Then
                Return -1.0E-18
            End If
        End If

        BaseTime = Convert_String_To_BaseTime(dtZmanim.Rows(SelectTolNum).Item("BaseTime_Properties").ToString)

        EndTime = Convert_String_To_BaseTime(dtZmanim.Rows(SelectTolNum).Item("EndTime_Properties").ToString)
        StartTime = Convert_String_To_BaseTime(dtZmanim.Rows(SelectTolNum).Item("StartTime_Properties").ToString)
        Zman_BaseTime = BaseTime.Type
        BaseTime.JD = CalcBaseTime(JD, BaseTime, TP_Special_Place)

        ' The 1.0E+89 value from the base time is passed on unchanged, with no additions.
        If BaseTime.JD = 1.0E+89 Then
            Return 1.0E+89
        Else
            ' Start and end times are resolved only when they are needed for relative hours.
            If dtZmanim.Rows(SelectTolNum).Item("RelativeHoursAddition") <> 0 Then
                EndTime.JD = CalcBaseTime(JD, EndTime, TP_Special_Place)
                StartTime.JD = CalcBaseTime(JD, StartTime, TP_Special_Place)
            End If
            FixedMinutes = CSng(dtZmanim.Rows(SelectTolNum).Item("FixedMinutesAddition"))
            ' A zero divisor is replaced by 1 and written back into the row, so the table itself
            ' changes.
            If dtZmanim.Rows(SelectTolNum).Item("RelHoursForDay") = 0 Then dtZmanim.Rows(SelectTolNum).Item("RelHoursForDay") = 1
            BaseJD = BaseTime.JD
            ' Fixed minutes go to days by /1440; for example, -18 minutes is -0.0125 days.
            res = BaseJD + (FixedMinutes) / 1440
            If dtZmanim.Rows(SelectTolNum).Item("RelativeHoursAddition") <> 0 Then
                res += dtZmanim.Rows(SelectTolNum).Item("RelativeHoursAddition") * (EndTime.JD - StartTime.JD) / dtZmanim.Rows(SelectTolNum).Item("RelHoursForDay")
            End If
            dr = Nothing
            Return res
        End If
    End Function
End Module
