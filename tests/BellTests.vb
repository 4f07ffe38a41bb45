Imports System.IO
Imports System.Windows.Forms
Imports Un4seen.Bass

''' <summary>
''' J2 scheduled bell, J3 states, J7 calendar, J18 publish and station sync, and the rules the bell
''' rests on: the table for a date, the eve of a festival as a Friday.
''' </summary>
Public Class BellTests

    ''' <summary>
    ''' An events table for today only (civil range, priority 1) in EventsTables\, written as the
    ''' program writes it, with one enabled event on today's day column.
    ''' </summary>
    Private Shared Function WriteTodayTable(Name As String, Start As TimeSpan, Areas As String) As String
        Dim d = Today
        Dim Tr = modEventsTables.NewDataRowEvent(Name, "Civil")
        Tr(Et_DayStart) = d.Day.ToString : Tr(Et_DayEnd) = d.Day.ToString
        Tr(Et_MonthNameStart) = LmonthNameEng(d.Month) : Tr(Et_MonthNameEnd) = LmonthNameEng(d.Month)
        Dim Dt = modEvents.CreateNewTable(ConvertRowToTableName(Tr))
        Dim Ev = modEvents.NewDataRowEvent(Dt, False, "Relays")
        For i = 1 To 7
            Ev(i.ToString) = (i = d.DayOfWeek + 1)
        Next
        Ev(Ev_Start) = Start : Ev(Ev_Duration_Time) = "30" : Ev(Ev_AlarmFileName) = "bell1.wav"
        Ev(Ev_Pa_Areas) = Areas : Ev(Ev_IsLoop) = False : Ev(Ev_EventText) = Name
        Dt.Rows.Add(Ev)
        Dim FileName = MainPath & "EventsTables\" & Name & ".Events"
        Save_Events_Table(FileName, Dt)
        Return FileName
    End Function

    ''' <summary>
    ''' The tables folder read again as at start, then a clock tick on a new day: the table for
    ''' today is chosen and its events checked.
    ''' </summary>
    Private Shared Sub ReloadTables(f As frmMain)
        RefreshDtEventsTables(CivilDateToHebrew_Date(f.ucMain1.conCivilDate, f.conLocation.nTimeZone).Year)
        f.ucMain1.ucAllTables1.RefreshBinding()
        f.ucMain1.ResetCivilDate()
        f.ucMain1.ucMonthlyCal1.tmrCalendar_Tick_Sub()
    End Sub

    Private Shared Function NowSpan(Optional AddSeconds As Integer = 0) As TimeSpan
        Return New TimeSpan(Now.Hour, Now.Minute, Now.Second).Add(TimeSpan.FromSeconds(AddSeconds))
    End Function

    <Fact>
    Public Sub J2_ScheduledBellPlaysAndSwitchesZonesOnce_NotOnAHoliday()
        Dim f = TestApp.Main()
        Dim FileName = WriteTodayTable("BellTest", NowSpan(-2), "1010" & StrDup(28, "0"))
        Dim Holiday = NewDataRowHolidaysNew(dtHolidaysNew)
        dtHolidaysNew.Rows.Add(Holiday)
        Dim Started As Integer = 0
        Dim Count As cBassPlayer.NormalMessageEventHandler = Sub(s) Started += 1
        AddHandler bsp(0).NormalMessage, Count
        Try
            ReloadTables(f)
            Assert.EndsWith("BellTest.Events", f.ucMain1.ucEvents1.prFileName)
            ' A holiday of the active .hol file: nothing rings.
            Assert.Equal(0, Started)
            Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))

            dtHolidaysNew.Rows.Remove(Holiday)
            f.ucMain1.ucMonthlyCal1.tmrCalendar_Tick_Sub()
            Assert.Equal(1, Started)
            Assert.Equal(MainPath & "Media\bell1.wav", bsp(0).prPlayListFiles(0))
            Assert.Equal(CInt(BASSActive.BASS_ACTIVE_PLAYING), bsp(0).prBASS_ACTIVE)
            Assert.Equal(AudioStateEnum.Bell, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal({True, False, True, False}, Enumerable.Range(0, 4).Select(Function(i) ucRelaysPro1(i, 0).prOn))
            Dim Row = DtProtocol.Rows(pSettings.ProtocolIndex)
            Assert.Equal({"bell1.wav", "BellTest"}, {Row("File").ToString, Row("Name").ToString})

            ' The clip (2 s, no loop) ends inside the event's window and is not started again,
            ' also when the clock ticks before the player's own timer has seen the end.
            Threading.Thread.Sleep(2100)
            f.ucMain1.ucMonthlyCal1.tmrCalendar_Tick_Sub()
            TestApp.Pump(2000)
            Assert.Equal(1, Started)
            Assert.Equal(CInt(BASSActive.BASS_ACTIVE_STOPPED), bsp(0).prBASS_ACTIVE)
        Finally
            RemoveHandler bsp(0).NormalMessage, Count
            If Holiday.RowState <> DataRowState.Detached Then dtHolidaysNew.Rows.Remove(Holiday)
            File.Delete(FileName)
            ReloadTables(f)
        End Try
        Assert.EndsWith("כללי.Events", f.ucMain1.ucEvents1.prFileName)
        Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))
    End Sub

    ''' <summary>
    ''' 1 April 2026 is a Wednesday, the eve of Pesach: with ErevChagAsErevShabt the Friday column
    ''' (6) rules instead of Wednesday's (4).
    ''' </summary>
    <Theory>
    <InlineData(False, "4")>
    <InlineData(True, "6")>
    Public Sub EveOfFestivalRingsByTheFridayColumnWhenSet(ErevAsShabbat As Boolean, ExpectedDay As String)
        Dim f = TestApp.Main()
        Dim Place = f.conLocation
        Dim SelDate = CivilDate(2026, 4, 1, 10.0)
        Assert.Equal("חול&חג-שבת", ModHebDate.Chag_Shabat_By_CivilDate(ModCivilDate.CivilDateToJD(SelDate, Place.nTimeZone), Place))
        Dim Dt = modEvents.CreateNewTable("Eve")
        For Each DayCol In {"4", "6"}
            Dim Ev = modEvents.NewDataRowEvent(Dt, False, "Relays")
            For i = 1 To 7
                Ev(i.ToString) = (i.ToString = DayCol)
            Next
            Ev(Ev_Start) = New TimeSpan(9, 59, 0) : Ev(Ev_Duration_Time) = "120" : Ev(Ev_EventText) = DayCol
            Dt.Rows.Add(Ev)
        Next
        Dim OldDv = DvEvents, OldHolidays = dtHolidaysNew, OldSetting = pSettings.ErevChagAsErevShabt
        Try
            DvEvents = Dt.DefaultView
            dtHolidaysNew = CreateNewHolidaysNewTable("Empty")
            pSettings.ErevChagAsErevShabt = ErevAsShabbat
            Dim Index = GetFirstEnableEvent(SelDate, Place, "Hebrew", False)
            Assert.Equal(ExpectedDay, DvEvents(Index)(Ev_EventText))
        Finally
            DvEvents = OldDv : dtHolidaysNew = OldHolidays : pSettings.ErevChagAsErevShabt = OldSetting
        End Try
    End Sub

    ''' <summary>
    ''' A table of the first priority whose range holds the date wins over the whole-year default
    ''' (priority 0). Dates are civil (yyyy-mm-dd) or Hebrew (year 5787, months from Tishrei; 5787
    ''' is a leap year: 6 is Adar I, 7 Adar II).
    ''' </summary>
    <Theory>
    <InlineData("Civil", "Dec", "1", "Dec", "31", "2026-12-16", True)>
    <InlineData("Civil", "Nov", "1", "Feb", "28", "2027-01-10", True)>
    <InlineData("Civil", "Nov", "1", "Feb", "28", "2027-06-01", False)>
    <InlineData("Hebrew", "טבת", "א", "טבת", "כט", "5787-4-6", True)>
    <InlineData("Hebrew", "אדר", "א", "אדר", "כט", "5787-7-14", True)>
    <InlineData("Hebrew", "אדר", "א", "אדר", "כט", "5787-6-14", False)>
    Public Sub TableForTheDateByRangeAndPriority(Cal As String, MStart As String, DStart As String, MEnd As String, DEnd As String, SelDate As String, CaseWins As Boolean)
        Dim f = TestApp.Main()
        Dim Ymd = SelDate.Split("-"c).Select(Function(x) CShort(x)).ToArray
        Dim Hd As Hebrew_Date
        If Ymd(0) > 3000 Then
            Hd = HebrewDate(Ymd(0), Ymd(1), Ymd(2), 12)
        Else
            Hd = CivilDateToHebrew_Date(CivilDate(Ymd(0), Ymd(1), Ymd(2), 12), f.conLocation.nTimeZone)
        End If
        Dim OldDt = DtEventsTables, OldDv = DvEventsTables
        Try
            DtEventsTables = modEventsTables.CreateNewTable("EventsTables")
            Dim General = modEventsTables.NewDataRowEvent("General", "Hebrew")
            General(Et_Priority) = 0
            DtEventsTables.Rows.Add(General)
            Dim TheCase = modEventsTables.NewDataRowEvent("Case", Cal)
            TheCase(Et_MonthNameStart) = MStart : TheCase(Et_DayStart) = DStart
            TheCase(Et_MonthNameEnd) = MEnd : TheCase(Et_DayEnd) = DEnd
            DtEventsTables.Rows.Add(TheCase)
            DvEventsTables = DtEventsTables.DefaultView
            DvEventsTables.Sort = Et_Day_a_Month_Start_Calc
            Calc_Day_a_Month_Start_Calc(Hd.Year)
            Assert.Equal(If(CaseWins, "Case", "General"), DvEventsTables(Get_Suitable_Table(Hd))(Et_name))
        Finally
            DtEventsTables = OldDt : DvEventsTables = OldDv
        End Try
    End Sub

    <Fact>
    Public Sub J3_EditFreezesSimulationMovesEmergencyShowsItsTab()
        Dim f = TestApp.Main()
        Dim Cal = f.ucMain1.ucMonthlyCal1
        Try
            f.tsbEditState.PerformClick()
            Assert.False(Cal.tmrCalendar.Enabled)
            Assert.True(f.ucMain1.ucEvents1.Enabled And f.ucMain1.ucAllTables1.Enabled And f.tsbHolidays.Enabled)
            Dim Frozen = f.ucMain1.conCivilDate
            Cal.tmrCalendar_Tick_Sub()
            Assert.Equal(Frozen, f.ucMain1.conCivilDate)

            f.tsbSimulation.PerformClick()
            Assert.True(Cal.tmrCalendar.Enabled And Cal.Enabled)
            Assert.False(f.ucMain1.ucEvents1.Enabled)
            Cal.Day_Click_Sub(CivilDate(2027, 3, 1, 10.0), GetType(Label))
            TestApp.Pump(1500)
            Dim d = f.ucMain1.conCivilDate
            Assert.Equal({2027, 3, 1}, {CInt(d.Year), CInt(d.Month), CInt(d.Day)})
            Assert.InRange(d.Hours, 10.0 + 0.5 / 3600, 10.0 + 60 / 3600)

            f.tsbEmergency.PerformClick()
            Assert.Same(f.ucMain1.tpEmergency, f.ucMain1.tc1.SelectedTab)
            Assert.Equal(AudioStateEnum.Start_Emergency, CType(f.conAudioState, AudioStateEnum))
        Finally
            f.tsbRealTime.PerformClick()
        End Try
        Cal.tmrCalendar_Tick_Sub()
        Assert.Equal(Today, New Date(f.ucMain1.conCivilDate.Year, f.ucMain1.conCivilDate.Month, f.ucMain1.conCivilDate.Day))
        Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))
    End Sub

    ''' <summary>
    ''' December 2026 (Tevet 5787) in the month view: Saturday the 19th and a day of the .hol file
    ''' (Tuesday the 22nd) get the Shabbat colours, Monday the 21st does not; a click on it moves the
    ''' program to that day, keeping the time on show.
    ''' </summary>
    <Fact>
    Public Sub J7_MonthMarksShabbatAndHolidaysAndAClickChangesTheDate()
        Dim f = TestApp.Main()
        Dim Cal = f.ucMain1.ucMonthlyCal1
        Dim Holiday = NewDataRowHolidaysNew(dtHolidaysNew)
        Holiday("Day") = 22 : Holiday("Month") = 12 : Holiday("Year") = 2026
        dtHolidaysNew.Rows.Add(Holiday)
        Try
            f.tsbEditState.PerformClick()
            Cal.Refresh_Monthly_Sch()   ' as after the holidays dialog
            Cal.Day_Click_Sub(CivilDate(2026, 12, 16, 9.5), GetType(Label))
            Dim DayLabel = Function(Day As Integer) Cal.pnlDays.Controls.OfType(Of Label).Single(
                Function(l) l.Tag IsNot Nothing AndAlso CType(l.Tag, Civil_Date).Year = 2026 AndAlso CType(l.Tag, Civil_Date).Month = 12 AndAlso CType(l.Tag, Civil_Date).Day = Day)
            Assert.Equal(Shabat_Chag_BackColor, DayLabel(19).BackColor)
            Assert.Equal(Shabat_Chag_BackColor, DayLabel(22).BackColor)
            Assert.NotEqual(Shabat_Chag_BackColor, DayLabel(21).BackColor)
            Assert.Equal("09:30:00", Cal.lblTime.Text)

            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(DayLabel(21), {EventArgs.Empty})
            Dim d = f.ucMain1.conCivilDate
            Assert.Equal({2026, 12, 21}, {CInt(d.Year), CInt(d.Month), CInt(d.Day)})
            Assert.Equal(9.5, d.Hours, 3)
        Finally
            dtHolidaysNew.Rows.Remove(Holiday)
            f.tsbRealTime.PerformClick()
            Cal.tmrCalendar_Tick_Sub()
        End Try
    End Sub

    ''' <summary>
    ''' Publish raises the update index in GeneralData\LastUpdate.txt. Another station raising it
    ''' (and the manual-alarm index), after it put a table for today in EventsTables\, makes this
    ''' running station reload: the new table is chosen and the manual alarm plays.
    ''' </summary>
    <Fact>
    Public Sub J18_PublishRaisesIndexAndARunningStationReloads()
        Dim f = TestApp.Main()
        Dim LastUpdateFile = MainPath & "GeneralData\LastUpdate.txt"
        Dim Before = LastUpdateIndex
        Dim OldText = If(File.Exists(LastUpdateFile), OpenUnicodeTextFile(LastUpdateFile), Nothing)
        Dim FileName As String = Nothing
        Try
            f.tsbPublish.Visible = True
            f.tsbPublish.PerformClick()
            Assert.Equal(Before + 1, LastUpdateIndex)
            Assert.Equal(Before + 1, CInt(OpenUnicodeTextFile(LastUpdateFile).Split(" "c)(0)))

            FileName = WriteTodayTable("BellSync", New TimeSpan((Now.Hour + 12) Mod 24, 0, 0), StrDup(32, "1"))
            WriteLastUpdate(LastUpdateIndex + 1, LastUserAlamIndex + 1, LastRelaysIndex, LastNameIndex)
            TestApp.Pump(1500)
            Assert.Equal(Before + 2, LastUpdateIndex)
            Assert.EndsWith("BellSync.Events", f.ucMain1.ucEvents1.prFileName)
            Assert.Equal(AudioStateEnum.User_Alarm, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal(CInt(BASSActive.BASS_ACTIVE_PLAYING), bsp(AudioStateEnum.User_Alarm).prBASS_ACTIVE)
        Finally
            f.tsbPublish.Visible = False
            f.conAudioState = AudioStateEnum.StandBy
            If FileName IsNot Nothing Then File.Delete(FileName)
            If OldText Is Nothing Then File.Delete(LastUpdateFile) Else SaveUnicodeTextFile(LastUpdateFile, OldText)
            ReloadTables(f)
        End Try
    End Sub

End Class
