Imports System.IO
Imports System.Windows.Forms

' J4 events of a table, J5 event preview, J6 the Tables tab: in Edit state, through the toolbars and
' dialogs the user uses, on tables made for the test (not enabled, so never the day's table).
Public Class EventsTests

    Private Shared Function Reply(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    ' A file dialog (Open or Save) answered with this full path.
    Private Shared Function PickFile(path As String) As Action(Of Form)
        Return Sub(f)
                   Dim all = AllControls(f).ToList
                   all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   all.OfType(Of Button).First(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", ""))).PerformClick()
               End Sub
    End Function

    ' A toolbar button as the user presses it (Mono's PerformClick also runs disabled ones).
    Private Shared Sub Click(b As ToolStripItem)
        Assert.True(b.Enabled, b.Name & " is disabled")
        b.PerformClick()
    End Sub

    ' A grid mouse event as the user's click raises it (its On... method is protected).
    Private Shared Sub GridEvent(dg As DataGridView, name As String, e As EventArgs)
        GetType(DataGridView).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dg, {e})
    End Sub

    Private Shared Function Tables() As ucTables
        Return TestApp.Main().ucMain1.ucAllTables1
    End Function

    Private Shared Function TableFile(name As String) As String
        Return TestApp.Folder & "EventsTables/" & name & ".Events"
    End Function

    Private Shared Function Col(dv As DataView, name As String) As String()
        Return dv.Cast(Of DataRowView).Select(Function(r) r(name).ToString).ToArray
    End Function

    Private Shared Function SelectedTable() As String
        Return Col(DvEventsTables, "Name")(Tables.conSelRowIndex)
    End Function

    ' Selects a table of the Tables tab by its name, as a click on its row does.
    Private Shared Sub SelectTable(name As String)
        Tables.conSelRowIndex = CShort(Array.IndexOf(Col(DvEventsTables, "Name"), name))
        Assert.Equal(name, SelectedTable())
    End Sub

    ' A table file with these events, its properties those of a new Civil table (from day 1), not enabled.
    Private Shared Sub SaveTable(file As String, day As String, ParamArray events() As String)
        Dim props = modEventsTables.NewDataRowEvent("x", "Civil")
        props("Enable") = False
        props("DayStart") = day
        Dim dt = modEvents.CreateNewTable("x")
        For Each t In events
            Dim r = modEvents.NewDataRowEvent(dt, True, "Relays")
            r("EventText") = t
            dt.Rows.Add(r)
        Next
        dt.TableName = ConvertRowToTableName(props)
        Save_Events_Table(file, dt)
    End Sub

    ' Edit state and, listed and selected, a new empty table of this name. Returns the table open before.
    Private Shared Function EditNewTable(name As String, Optional day As String = "1") As String
        Dim f = TestApp.Main()
        Dim before = Path.GetFileNameWithoutExtension(f.ucMain1.ucEvents1.prFileName)
        Click(f.tsbEditState)
        SaveTable(TableFile(name), day)
        Click(Tables.tsbRefresh)
        SelectTable(name)
        Return before
    End Function

    ' Back to the table of before, the test tables' files gone, Real time.
    Private Shared Sub Restore(before As String, ParamArray made() As String)
        TestApp.Main().tsbEditState.PerformClick()
        SelectTable(before)
        For Each n In made
            If File.Exists(TableFile(n)) Then File.Delete(TableFile(n))
        Next
        Click(Tables.tsbRefresh)
        SelectTable(before)
        Click(TestApp.Main().tsbRealTime)
        TestApp.Pump(200)
    End Sub

    Private Shared Function FillEvent(text As String, start As TimeSpan) As Action(Of Form)
        Return Sub(f)
                   Dim e = DirectCast(f, frmEditEvent)
                   e.txtEventText.Text = text
                   e.btnClear.PerformClick()
                   e.chkDay2.Checked = True
                   e.chkDay4.Checked = True
                   e.dtpStartHour.Value = New DateTime(2000, 1, 1).Add(start)
                   e.nudDuration.Value = 30
                   e.nudVolume.Value = 70
                   e.txtAllFileNames_Real.Text = "bell1.wav"
                   e.chkReplay.Checked = False
                   e.btnOK.PerformClick()
               End Sub
    End Function

    Private Shared Function Days(r As DataRowView) As String
        Return String.Concat(Enumerable.Range(1, 7).Select(Function(i) If(CBool(r(i.ToString)), "1", "0")))
    End Function

    <Fact>
    Public Sub J4_EventsAreAddedCopiedEqualledDeletedAndSaved()
        Dim ev = TestApp.Main().ucMain1.ucEvents1
        Dim before = EditNewTable("ev_j4")
        Dim equal As Action(Of Form) = Sub(d)
            Dim q = DirectCast(d, frmEqual)
            q.chkFileName.Checked = False : q.chkDuration.Checked = False : q.chkAreas.Checked = False
            q.chkVolume.Checked = True
            q.nudVolume.Value = 40
            q.OK_Button.PerformClick()
        End Sub
        Try
            Using a As New Answerer(FillEvent("Bell A", New TimeSpan(9, 15, 0)), FillEvent("Bell B", New TimeSpan(8, 0, 0)))
                Click(ev.tsbAddEvent)
                ' Zones: with the event selected, relay 2 is switched off on the main window.
                ucRelaysPro1(1, 0).btnOnOff.PerformClick()
                Click(ev.tsbCopy)
                ev.dgEvents.CurrentCell = ev.dgEvents("EventText", 0)
                Click(ev.tsbPaste)
            End Using
            ' The grid shows their texts under RefreshBinding's headers, its ID hidden.
            Assert.False(ev.dgEvents.Columns("ID").Visible)
            Assert.NotEqual("EventText", ev.dgEvents.Columns("EventText").HeaderText)
            For Each c In {"EventText", "StartView", "Duration_Time", "AudioInfo"}
                Assert.True(ShowsText(ev.dgEvents(c, 1)), c)
            Next
            ' Sorted by start: the pasted copy, moved to 08:00, comes first; both keep the zones.
            Assert.Equal({"Bell B", "Bell A"}, Col(DvEvents, "EventText"))
            Assert.Equal(New TimeSpan(9, 15, 0), DvEvents(1)("Start"))
            For Each r As DataRowView In DvEvents
                Assert.Equal({"10" & StrDup(30, "1"), "0101000", "30", "70", "bell1.wav", "False"},
                             {r("Pa_Areas"), Days(r), r("Duration_Time"), r("Alarm_Volume").ToString, r("AudioFileName"), r("IsLoop").ToString})
            Next

            ' Check all (the check column's header), make the volume equal, uncheck the 09:15 row, delete.
            ev.prSelectState = True
            Using a As New Answerer(equal)
                Click(ev.tsbMusicEQ)
            End Using
            Assert.Equal({"40", "40"}, Col(DvEvents, "Alarm_Volume"))
            ev.dgEvents("ToDuplicate", 1).Value = False
            GridEvent(ev.dgEvents, "OnCellContentClick", New DataGridViewCellEventArgs(ev.dgEvents.Columns("ToDuplicate").Index, 1))
            Using a As New Answerer(Reply(DialogResult.Yes))
                Click(ev.tsbDeleteEvent)
            End Using
            Assert.Equal({"Bell A"}, Col(DvEvents, "EventText"))

            Click(ev.tsbSave)
            Dim saved = Open_Events_Table(TableFile("ev_j4")).Rows(0)
            Assert.Equal({"Bell A", "40", "09:15:00"}, {saved("EventText"), saved("Alarm_Volume").ToString, saved("Start").ToString})
        Finally
            Restore(before, "ev_j4")
        End Try
    End Sub

    <Fact>
    Public Sub J4_DayColumnToggleTypedStartAndSaveAs()
        Dim ev = TestApp.Main().ucMain1.ucEvents1
        Dim before = EditNewTable("ev_j4g")
        Dim copy = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ev_j4g_copy.Events")
        Try
            Using a As New Answerer(FillEvent("One", New TimeSpan(9, 0, 0)), FillEvent("Two", New TimeSpan(10, 0, 0)))
                Click(ev.tsbAddEvent)
                Click(ev.tsbAddEvent)
            End Using
            ' A double-click on the header of day 1 sets that day alike in every row; the next one flips it.
            Dim dbl = New DataGridViewCellMouseEventArgs(ev.dgEvents.Columns("1").Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            GridEvent(ev.dgEvents, "OnColumnHeaderMouseDoubleClick", dbl)
            Dim first = CBool(DvEvents(0)("1"))
            Assert.Equal({first, first}, Col(DvEvents, "1").Select(Function(x) CBool(x)))
            GridEvent(ev.dgEvents, "OnColumnHeaderMouseDoubleClick", dbl)
            Assert.Equal({Not first, Not first}, Col(DvEvents, "1").Select(Function(x) CBool(x)))

            ' A start typed as hours into the second row's start cell: 7.5 is 07:30, and the row moves first.
            Dim sv = ev.dgEvents.Columns("StartView").Index
            GridEvent(ev.dgEvents, "OnCellClick", New DataGridViewCellEventArgs(sv, 1))
            ev.dgEvents(sv, 1).Value = "7.5"
            Assert.Equal({"Two", "One"}, Col(DvEvents, "EventText"))
            Assert.Equal(New TimeSpan(7, 30, 0), DvEvents(0)("Start"))

            Using a As New Answerer(PickFile(copy))
                Click(ev.tsbSaveAs)
            End Using
            Assert.Equal({"One", "Two"}, Col(Open_Events_Table(copy).DefaultView, "EventText").OrderBy(Function(x) x))
        Finally
            If File.Exists(copy) Then File.Delete(copy)
            Restore(before, "ev_j4g")
        End Try
    End Sub

    <Fact>
    Public Sub J4_RefusedAndCancelledEditsLeaveTheTable()
        Dim ev = TestApp.Main().ucMain1.ucEvents1
        Dim before = EditNewTable("ev_j4r")
        Dim open As New List(Of Boolean)
        ' OK refuses a negative duration; without files it asks (No keeps the dialog, Yes goes on),
        ' then asks again without any day (Yes accepts).
        Dim refusals As Action(Of Form) = Sub(d)
            Dim e = DirectCast(d, frmEditEvent)
            e.nudDuration.Value = -5
            e.btnOK.PerformClick() : open.Add(e.Visible)
            e.nudDuration.Value = 10
            e.txtAllFileNames_Real.Text = ""
            e.btnClear.PerformClick()
            e.btnOK.PerformClick() : open.Add(e.Visible)
            e.btnOK.PerformClick()
        End Sub
        Dim changeAndClose As Action(Of Form) = Sub(d)
            DirectCast(d, frmEditEvent).txtEventText.Text = "changed"
            d.Close()
        End Sub
        Try
            Using a As New Answerer(Reply(DialogResult.Cancel), refusals, Reply(DialogResult.OK), Reply(DialogResult.No),
                                    Reply(DialogResult.Yes), Reply(DialogResult.Yes), changeAndClose)
                ' A new event cancelled is removed; an edit cancelled changes nothing.
                Click(ev.tsbAddEvent)
                Assert.Equal(0, DvEvents.Count)
                Click(ev.tsbAddEvent)
                Click(ev.tsbEditEvent)
            End Using
            Assert.Equal({True, True}, open)
            Dim r = DvEvents.Cast(Of DataRowView).Single
            Assert.Equal({"New", "0000000", "10", ""}, {r("EventText").ToString.Split(" "c)(0), Days(r), r("Duration_Time"), r("AudioFileName")})
        Finally
            Restore(before, "ev_j4r")
        End Try
    End Sub

    <Fact>
    Public Sub J5_PreviewSwitchesZonesPlaysFilesOrFolderAndClosingStops()
        Dim f = TestApp.Main()
        Dim ev = f.ucMain1.ucEvents1
        Dim kind = f.ucMain1.prControlKind
        Dim before = EditNewTable("ev_j5")
        Dim out = Console.Out, lines As New StringWriter
        Dim seen As New List(Of String)
        Dim playFiles As Action(Of Form) = Sub(d)
            Dim e = DirectCast(d, frmEditEvent)
            e.btnPlay.PerformClick()
            seen.Add(bsp(0).prBASS_ACTIVE & " " & Path.GetFileName(bsp(0).prPlayListFiles.Single))
            e.btnOK.PerformClick()
        End Sub
        Dim playFolder As Action(Of Form) = Sub(d)
            Dim e = DirectCast(d, frmEditEvent)
            ' Music (the user's click on its radio button) shows the folder's play button.
            e.rbnMusic.Focus()
            e.rbnMusic.Checked = True
            e.txtSelMusicDir.Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Media")
            e.btnPlayDir.PerformClick()
            seen.Add(bsp(0).prBASS_ACTIVE & " " & Path.GetFileName(bsp(0).prMusicDir))
            e.Close()
        End Sub
        Try
            Using a As New Answerer(FillEvent("Preview", New TimeSpan(9, 0, 0)), playFiles, playFolder)
                Click(ev.tsbAddEvent)
                ' The event's zones, set on the main window: relays 2 and 4 off.
                ucRelaysPro1(1, 0).btnOnOff.PerformClick()
                ucRelaysPro1(3, 0).btnOnOff.PerformClick()
                ' The preview writes them to the controller (an IAHAL stand-in, whose outputs print).
                f.ucMain1.prControlKind = "IAHAL"
                Console.SetOut(lines)
                Click(ev.tsbEditEvent)
                seen.Add("closed " & bsp(0).prBASS_ACTIVE)
                Click(ev.tsbEditEvent)
                seen.Add("closed " & bsp(0).prBASS_ACTIVE)
            End Using
        Finally
            Console.SetOut(out)
            f.ucMain1.prControlKind = kind
            Restore(before, "ev_j5")
        End Try
        Assert.Equal({"1 bell1.wav", "closed 0", "1 Media", "closed 0"}, seen)
        Assert.Contains(lines.ToString.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries), Function(l) l.EndsWith("IAHAL (no address): 10101111"))
    End Sub

    ' The table properties dialog: name, not enabled, priority, OK; then what follows.
    Private Shared Function TableProps(name As String, priority As Integer, ParamArray more() As Action(Of Form)) As Action(Of Form)
        Return Sub(d)
                   Dim p = DirectCast(d, frmEditTableProperties)
                   p.txtName.Text = name
                   p.chkEnable.Checked = False
                   p.cmbPriority.SelectedIndex = priority
                   p.btnOK.PerformClick()
                   For Each m In more
                       m(p)
                   Next
               End Sub
    End Function

    <Fact>
    Public Sub J6_TablesAreAddedEditedFoundImportedAndDeleted()
        Dim f = TestApp.Main()
        Dim ev = f.ucMain1.ucEvents1
        Dim before = Path.GetFileNameWithoutExtension(ev.prFileName)
        Dim outside = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ev_j6imp.Events")
        Dim jewish = f.conIsJewish
        Click(f.tsbEditState)
        Try
            ' The Jewish calendar mode shows each table's calendar type, also after a refresh.
            f.conIsJewish = True
            Click(Tables.tsbRefresh)
            Assert.True(Tables.dgTables.Columns("CalendarType").Visible)
            ' Add, then Cancel on "copy an existing table?": no table is made.
            Using a As New Answerer(TableProps("ev_j6c", 0), Reply(DialogResult.Cancel))
                Click(Tables.tsbAddTable)
            End Using
            Assert.False(File.Exists(TableFile("ev_j6c")))

            ' Add: name and properties, then No to "copy an existing table?": a new empty table, open.
            Using a As New Answerer(TableProps("ev_j6", 0), Reply(DialogResult.No))
                Click(Tables.tsbAddTable)
            End Using
            Assert.True(File.Exists(TableFile("ev_j6")))
            Assert.Equal("ev_j6", SelectedTable())
            Assert.EndsWith("ev_j6.Events", ev.prFileName)
            Assert.Equal(0, dtEvents.Rows.Count)

            ' Edit: renamed and given first priority. The file follows the name.
            Using a As New Answerer(TableProps("ev_j6b", 1))
                Click(Tables.tsbEdit)
            End Using
            Assert.False(File.Exists(TableFile("ev_j6")))
            Assert.Equal("ev_j6b", SelectedTable())
            Assert.Equal("1", DvEventsTables(Tables.conSelRowIndex)("Priority").ToString)
            Assert.EndsWith("ev_j6b.Events", ev.prFileName)

            ' Find: a table not enabled never suits; the table for today's date is opened.
            Click(Tables.tsbFindTable)
            Assert.NotEqual("ev_j6b", SelectedTable())
            Assert.EndsWith(SelectedTable() & ".Events", ev.prFileName)

            ' Import: a table from another folder is copied in, listed, selected and opened.
            SaveTable(outside, "1", "Imported")
            Using a As New Answerer(PickFile(outside))
                Click(Tables.tsbImport)
            End Using
            Assert.True(File.Exists(TableFile("ev_j6imp")))
            Assert.Equal("ev_j6imp", SelectedTable())
            Assert.EndsWith("ev_j6imp.Events", ev.prFileName)
            Assert.Equal({"Imported"}, Col(DvEvents, "EventText"))

            ' Delete (Yes): the file and its row are gone.
            SelectTable("ev_j6b")
            Using a As New Answerer(Reply(DialogResult.Yes))
                Click(Tables.tsbDeleteTable)
            End Using
            Assert.False(File.Exists(TableFile("ev_j6b")))
            Assert.DoesNotContain("ev_j6b", Col(DvEventsTables, "Name"))
        Finally
            f.conIsJewish = jewish
            If File.Exists(outside) Then File.Delete(outside)
            Restore(before, "ev_j6", "ev_j6b", "ev_j6imp", "ev_j6c")
        End Try
    End Sub

    ' A refused name keeps the properties dialog open (after its message) and touches no file: no
    ' name, a name over 40 characters, or another table's name (Nothing here) when not replaced.
    <Theory>
    <InlineData("")>
    <InlineData("a_name_that_is_longer_than_forty_letters_")>
    <InlineData(Nothing)>
    Public Sub J6_RefusedTableNamesKeepTheDialogAndTheFiles(name As String)
        Dim before = EditNewTable("ev_j6n")
        Dim open As Boolean
        Try
            Using a As New Answerer(TableProps(If(name, before), 0, Sub(p) open = p.Visible, Sub(p) p.Close()), Reply(DialogResult.No))
                Click(Tables.tsbEdit)
            End Using
            Assert.True(open)
            Assert.True(File.Exists(TableFile("ev_j6n")) AndAlso File.Exists(TableFile(before)))
            Assert.Equal("ev_j6n", SelectedTable())
        Finally
            Restore(before, "ev_j6n")
        End Try
    End Sub

    ' The open table deleted from the first row: adding a table doesn't save it back, and Real
    ' time opens the day's table instead of ringing on with the deleted one. (Starting at day 0,
    ' it sorts first.)
    <Fact>
    Public Sub J6_DeletedOpenTableIsNotKeptForRealTime()
        Dim f = TestApp.Main()
        Dim before = EditNewTable("ev_j6d", "0")
        Try
            Assert.Equal(0, Tables.conSelRowIndex)
            Using a As New Answerer(Reply(DialogResult.Yes), TableProps("ev_j6e", 0), Reply(DialogResult.No))
                Click(Tables.tsbDeleteTable)
                Click(Tables.tsbAddTable)
            End Using
            Assert.False(File.Exists(TableFile("ev_j6d")))
            Click(f.tsbRealTime)
            Assert.EndsWith(before & ".Events", f.ucMain1.ucEvents1.prFileName)
        Finally
            Restore(before, "ev_j6d", "ev_j6e")
        End Try
    End Sub

End Class
