Imports System.IO
Imports System.Windows.Forms
Imports Un4seen.Bass

''' <summary>J10 emergency messages, J15 holidays, J16 siren, through the program's own buttons and dialogs.</summary>
Public Class AlarmTests

    ''' <summary>
    ''' Sets DialogResult to Yes, which closes a modal form as if Yes were pressed. It answers the
    ''' delete confirmations and the question about saving unsaved holiday changes.
    ''' </summary>
    Private Shared ReadOnly Yes As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.Yes

    ''' <summary>Types the text into an input box or a file dialog and presses OK, Open or Save.</summary>
    Private Shared Function Typed(text As String) As Action(Of Form)
        Return Sub(d)
                   ' All controls of the dialog, listed once so that the entry box and the button
                   ' are searched in the same list.
                   Dim all = AllControls(d).ToList
                   ' Only an exact ComboBox in DropDown style is taken, so derived combo types and
                   ' DropDownList boxes are skipped. A DropDownList box's Text can only select an
                   ' existing item, not take free input.
                   Dim box As Control = all.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   ' If there is no such combo, the first TextBox gets the text. First throws when
                   ' there is none, which fails the test.
                   If box Is Nothing Then box = all.OfType(Of TextBox).First()
                   box.Text = text
                   ' Button captions are compared with the mnemonic ampersand removed, so "&Open"
                   ' matches "Open". The first button captioned OK, Open or Save is clicked.
                   all.OfType(Of Button).First(Function(b) {"OK", "Open", "Save"}.Contains(b.Text.Replace("&", ""))).PerformClick()
               End Sub
    End Function

    ''' <summary>The emergency list as the start loads it.</summary>
    Private Shared Sub ReloadEmergencyList()
        ' Rereads the list file from disk. Rows a test added or removed in memory are dropped, and
        ' the view and the control show the file's content again.
        dtEmergencySounds = OpenEmergencySoundsTable(MainPath & "Emergency Sounds\EmergencySounds.txt")
        dvEmergencySounds = dtEmergencySounds.DefaultView
        TestApp.Main().ucMain1.ucEmergency1.RefreshBinding()
    End Sub

    <Fact>
    Public Sub J10_EmergencyMessageIsAddedPlaysLoopCountPlusOneTimesAndIsDeleted()
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1.ucEmergency1
        Dim ListFile = TestApp.Folder & "Emergency Sounds/EmergencySounds.txt"
        ' The list file's bytes are kept so that Finally can restore it exactly, whatever the test
        ' adds or saves.
        Dim Kept = File.ReadAllBytes(ListFile)
        Dim Wav = TestApp.Folder & "Emergency Sounds/drill_t.wav"
        ' A short clip, so that all the repeats end well inside the 5 s wait below.
        WriteWav(Wav, 0.3)
        Dim Plays = 0
        ' Counts the NormalMessage events of player 2. The test takes one message per play, and
        ' the Plays assertions rest on that.
        Dim Count As cBassPlayer.NormalMessageEventHandler = Sub(s) Plays += 1
        AddHandler bsp(2).NormalMessage, Count
        Try
            ' A message that sorts before Drill, so that Drill is the last row.
            Dim r = ModEmergencySounds.NewDataRowEvent(dtEmergencySounds, dtEmergencySounds.Rows.Count)
            r("AlarmName") = "Alarm" : dtEmergencySounds.Rows.Add(r)
            ' Adding, editing and deleting messages is done here in Edit state, so that state is
            ' entered first.
            f.tsbEditState.PerformClick()
            ' Handles the dialog that Add opens: it fills the text, the file and a loop count of
            ' 2, then presses OK.
            Using a As New Answerer(Sub(d)
                                        Dim e = DirectCast(d, frmEditEmergencySoundEvent)
                                        e.txtEventText.Text = "Drill"
                                        e.txtFileName.Text = "drill_t.wav"
                                        e.nudLoop.Value = 2
                                        e.btnOK.PerformClick()
                                    End Sub)
                uc.tsbAddEvent.PerformClick()
            End Using
            ' Reads the file back rather than the in-memory table, so OK must also have saved the
            ' list. Single fails if Drill was saved twice or not at all.
            Dim Saved = OpenEmergencySoundsTable(ListFile).Select("AlarmName = 'Drill'").Single()
            Assert.Equal("drill_t.wav", Saved("FileName"))
            Assert.Equal(2, Saved("Loop_Count"))

            ' Find searches the view's sort key and returns Drill's position in the view. That
            ' position becomes the selected row that Play uses.
            uc.SelRowIndex = CShort(dvEmergencySounds.Find("Drill"))
            ' Emergency state is entered before Play, so the test can check afterwards that this
            ' state, not Real time, is restored.
            f.tsbEmergency.PerformClick()
            uc.tsbPlay.PerformClick()
            ' The emergency timer stops when the last repeat ends; the test waits up to 5 s for
            ' that.
            Assert.True(Wait(Function() Not uc.tmrEmergency.Enabled, 5000))
            ' A loop count of 2 means two repeats after the first play, so 2 + 1 = 3 plays.
            Assert.Equal(3, Plays)
            Assert.True(uc.tsbPlay.Enabled AndAlso Not uc.tsbStop.Enabled)
            Assert.EndsWith("Emergency Sounds\drill_t.wav", bsp(2).prPlayListFiles(0))
            ' Back to the state Play was pressed in.
            Assert.Equal(AudioForm_StateEnum.Emergency, CType(f.conState, AudioForm_StateEnum))

            f.tsbEditState.PerformClick()
            ' Yes answers the delete confirmation.
            Using a As New Answerer(Yes)
                uc.tsbDeleteEvent.PerformClick()
            End Using
            Assert.Empty(OpenEmergencySoundsTable(ListFile).Select("AlarmName = 'Drill'"))
            ' No row is left at Drill's index: Edit opens nothing.
            Dim n = Dialogs.Count
            uc.tsbEditEvent.PerformClick()
            Assert.Equal(n, Dialogs.Count)
        Finally
            ' Cleanup runs even after a failure. The handler is removed so later tests count only
            ' their own plays, the list is restored from the kept bytes and reloaded, and Real
            ' time resumes before the clip is deleted.
            RemoveHandler bsp(2).NormalMessage, Count
            File.WriteAllBytes(ListFile, Kept)
            ReloadEmergencyList()
            f.tsbRealTime.PerformClick()
            File.Delete(Wav)
        End Try
    End Sub

    <Fact>
    Public Sub J10_DryContactInputPlaysItsRowsMessageThenRealTimeResumes()
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1.ucEmergency1
        ' The control kind is kept so that Finally can put it back after the switch to Kind_IAHAL.
        Dim Kind = f.ucMain1.prControlKind
        Dim Wav = TestApp.Folder & "Emergency Sounds/contact_t.wav"
        ' Writing "1" to this file, beside the test binaries, is how the test raises the
        ' dry-contact input. The file is deleted straight after, so the input is not seen again.
        Dim Inputs = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RelayInputs.txt")
        WriteWav(Wav, 0.3)
        Dim Plays = 0
        Dim Count As cBassPlayer.NormalMessageEventHandler = Sub(s) Plays += 1
        AddHandler bsp(2).NormalMessage, Count
        Try
            ' One message, "contact_t.wav" repeated once, so input 0 is its row.
            dtEmergencySounds = ModEmergencySounds.CreateNewTable("Null")
            Dim r = ModEmergencySounds.NewDataRowEvent(dtEmergencySounds, 0)
            ' A Loop_Count of 1 gives 1 + 1 = 2 plays, which is checked below.
            r("FileName") = "contact_t.wav" : r("AlarmName") = "Contact" : r("Loop_Count") = 1
            dtEmergencySounds.Rows.Add(r)
            dvEmergencySounds = dtEmergencySounds.DefaultView
            uc.RefreshBinding()
            ' The control kind and the dry-contact flag are set for the input below, and Finally
            ' restores both.
            f.ucMain1.prControlKind = Kind_IAHAL
            f.conDryContact = True

            File.WriteAllText(Inputs, "1")
            Assert.True(Wait(Function() Plays > 0, 3000))
            File.Delete(Inputs)
            ' While the message plays, the audio state is Start_Emergency. After it ends, the form
            ' state goes back to Alarms.
            Assert.Equal(AudioStateEnum.Start_Emergency, CType(f.conAudioState, AudioStateEnum))
            Assert.True(Wait(Function() Not uc.tmrEmergency.Enabled, 5000))
            Assert.Equal(2, Plays)
            Assert.EndsWith("Emergency Sounds\contact_t.wav", bsp(2).prPlayListFiles(0))
            Assert.Equal(AudioForm_StateEnum.Alarms, CType(f.conState, AudioForm_StateEnum))

            ' Again, and Stop pressed while it plays: Real time resumes as well.
            File.WriteAllText(Inputs, "1")
            Assert.True(Wait(Function() Plays > 2, 3000))
            File.Delete(Inputs)
            ' Stop pressed during the play must halt the timer at once and still leave the form in
            ' Alarms, the same end state as a finished play.
            uc.tsbStop.PerformClick()
            Assert.False(uc.tmrEmergency.Enabled)
            Assert.Equal(AudioForm_StateEnum.Alarms, CType(f.conState, AudioForm_StateEnum))
        Finally
            ' File.Delete does not throw for a missing file, so the input file is removed here
            ' whether or not the test reached its own Delete.
            File.Delete(Inputs)
            f.conDryContact = False
            f.ucMain1.prControlKind = Kind
            RemoveHandler bsp(2).NormalMessage, Count
            ReloadEmergencyList()
            f.tsbRealTime.PerformClick()
            File.Delete(Wav)
        End Try
    End Sub

    <Fact>
    Public Sub J10_PlayTakesTheRowAskedAndANewMessageAfterADeleteEditsItsOwnRow()
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1.ucEmergency1
        Dim ListFile = TestApp.Folder & "Emergency Sounds/EmergencySounds.txt"
        Dim Kept = File.ReadAllBytes(ListFile)
        Dim Wav = TestApp.Folder & "Emergency Sounds/second_t.wav"
        WriteWav(Wav, 0.3)
        Try
            ' The rows left when the first of three (ID 0) was deleted; only the second has a file.
            dtEmergencySounds = ModEmergencySounds.CreateNewTable("Null")
            ' Only IDs 1 and 2 exist, as if ID 0 had been deleted, so each row's index and ID
            ' differ by one.
            For i = 1 To 2
                Dim r = ModEmergencySounds.NewDataRowEvent(dtEmergencySounds, i)
                r("AlarmName") = "New_" & i : r("FileName") = If(i = 2, "second_t.wav", "none_t.wav")
                dtEmergencySounds.Rows.Add(r)
            Next
            dvEmergencySounds = dtEmergencySounds.DefaultView
            uc.RefreshBinding()
            uc.SelRowIndex = 0
            ' Row 1 is asked for while SelRowIndex is 0. The played file, second_t.wav, shows the
            ' asked row was taken and not the selected one.
            uc.Emergency_Sound_Sub(1)
            Assert.EndsWith("second_t.wav", bsp(2).prPlayListFiles(0))
            ' Stop ends the play, so the next steps run with no message playing.
            uc.tsbStop.PerformClick()

            f.tsbEditState.PerformClick()
            Dim Opened = ""
            ' The dialog is cancelled once its text is read, so only the new row's starting name
            ' is captured.
            Using a As New Answerer(Sub(d)
                                        Opened = DirectCast(d, frmEditEmergencySoundEvent).txtEventText.Text
                                        d.DialogResult = DialogResult.Cancel
                                    End Sub)
                uc.tsbAddEvent.PerformClick()
            End Using
            ' With IDs 1 and 2 left, the new row's name is New_3. The dialog therefore opened on
            ' the new row, not on an older row.
            Assert.Equal("New_3", Opened)
            ' Three distinct IDs: the cancelled Add still left its row in the table, and that
            ' row's ID differs from both others.
            Assert.Equal(3, dtEmergencySounds.Rows.Cast(Of DataRow).Select(Function(r) r("ID")).Distinct.Count)
        Finally
            File.WriteAllBytes(ListFile, Kept)
            ReloadEmergencyList()
            f.tsbRealTime.PerformClick()
            File.Delete(Wav)
        End Try
    End Sub

    ''' <summary>The holidays window (Edit state only) for the steps; then the file chosen before is back.</summary>
    Private Shared Sub WithHolidays(Steps As Action(Of frmHolidays))
        Dim f = TestApp.Main()
        ' The file chosen before the test is kept, and Finally reopens it so later tests see the
        ' same holidays.
        Dim Before = pSettings.HolidaysFilename
        f.tsbEditState.PerformClick()
        ' Fails early if entering Edit state did not enable the holidays button.
        Assert.True(f.tsbHolidays.Enabled)
        Dim h = LanneLor.My.MyProject.Forms.frmHolidays
        Try
            ' The window is shown non-modally and given 200 ms of message pumping before the steps
            ' act on it.
            h.Show()
            TestApp.Pump(200)
            h.chkAdvance.Checked = True
            Steps(h)
        Finally
            ' The changed flag is cleared, and the earlier file is reopened into the shared table
            ' and view (sorted by Days), before the window closes.
            HolidaysFileChanged = False
            h.conFileName = Before
            OpenHolidaysNewTable(MainPath & "Holidays\" & Before)
            dvHolidaysNew = dtHolidaysNew.DefaultView
            dvHolidaysNew.Sort = "Days"
            h.Close()
            LanneLor.My.MyProject.Forms.frmHolidays.conInterfaceLanguage = f.ConInterfaceLanguage
            ' Every file these tests create starts with t_hol_, so this pattern removes them and
            ' nothing else.
            For Each t In Directory.GetFiles(TestApp.Folder & "Holidays", "t_hol_*")
                File.Delete(t)
            Next
            f.tsbRealTime.PerformClick()
        End Try
    End Sub

    ''' <summary>
    ''' Holiday files sit in the Holidays folder with the .hol extension; Name is given without it.
    ''' </summary>
    Private Shared Function HolidayFile(Name As String) As String
        Return TestApp.Folder & "Holidays/" & Name & ".hol"
    End Function

    Private Shared Function Range(FirstDay As Date, LastDay As Date, Name As String) As Action(Of Form)
        Return Sub(d)
                   Dim e = DirectCast(d, frmEditHolidayRecord)
                   e.txtName.Text = Name
                   e.dtpEnd.Value = LastDay
                   e.dtpStart.Value = FirstDay
                   e.btnOK.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub J15_HolidayRangesAreAddedEditedDeletedAndSavedInTheChosenFile()
        WithHolidays(
            Sub(h)
                ' New asks for a file name. The typed name becomes the chosen file, with .hol
                ' added, as the next assertion shows.
                Using a As New Answerer(Typed("t_hol_a"))
                    h.tsbNew.PerformClick()
                End Using
                Assert.Equal("t_hol_a.hol", pSettings.HolidaysFilename)
                Using a As New Answerer(Range(#3/4/2030#, #3/6/2030#, "Trip"))
                    h.tsbAdd.PerformClick()
                End Using
                ' Edit acts on the selected row, the range just added, and lengthens it by one day
                ' under a longer name.
                Using a As New Answerer(Range(#3/4/2030#, #3/7/2030#, "Trip to the north and back"))
                    h.tsbEdit.PerformClick()
                End Using
                Assert.True(ShowsText(h.dg1("Name", 0)))
                ' Save writes the file. Reading it back must give one row, and 4 to 7 March
                ' inclusive is 4 days.
                h.tsbSave.PerformClick()
                Dim Saved = ImportSimpleDataTable(HolidayFile("t_hol_a"))
                Assert.Equal("Trip to the north and back", Saved.Rows.Cast(Of DataRow).Single()("Name"))
                Assert.Equal(4, Saved.Rows(0)("DaysDuration"))
                ' The chosen file's days are holidays: 4 to 7 March, not the 8th.
                Assert.True(Is_Holiday_New(CivilDate(2030, 3, 7, 0)))
                Assert.False(Is_Holiday_New(CivilDate(2030, 3, 8, 0)))

                ' Yes confirms the delete. The file is then read back empty, and 7 March is no
                ' longer a holiday.
                Using a As New Answerer(Yes)
                    h.tsbDelete.PerformClick()
                End Using
                Assert.Equal(0, ImportSimpleDataTable(HolidayFile("t_hol_a")).Rows.Count)
                Assert.False(Is_Holiday_New(CivilDate(2030, 3, 7, 0)))
            End Sub)
    End Sub

    <Fact>
    Public Sub J15_AddEditsItsNewRowBesideARangeStartingTheSameDay()
        WithHolidays(
            Sub(h)
                Dim Opened As New List(Of String)
                ' Records the name each edit dialog opens with, then fills the record as "Second".
                Dim Second As Action(Of Form) = Sub(d)
                                                    Opened.Add(DirectCast(d, frmEditHolidayRecord).txtName.Text)
                                                    Range(Today, Today, "Second")(d)
                                                End Sub
                ' Answers in order: the new file's name, the first Add and the second Add. Both
                ' ranges are today, so they start on the same day.
                Using a As New Answerer(Typed("t_hol_d"), Range(Today, Today, "First"), Second)
                    h.tsbNew.PerformClick()
                    h.tsbAdd.PerformClick()
                    h.tsbAdd.PerformClick()
                End Using
                ' Only the second Add's dialog is recorded. It opened on New_1, the new row, not
                ' on "First", which starts on the same day.
                Assert.Equal({"New_1"}, Opened)
                ' Names are sorted before comparing, since the table's row order is not what is
                ' tested.
                Assert.Equal({"First", "Second"}, dtHolidaysNew.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).OrderBy(Function(x) x))
            End Sub)
    End Sub

    ''' <summary>The holidays grid's click or double click handler, as the grid calls it (row -1: a header).</summary>
    Private Shared Sub CellEvent(h As frmHolidays, Name As String, Row As Integer)
        ' The handlers are private, so reflection reaches them, with the grid as sender. Row -1 is
        ' what a header cell reports.
        GetType(frmHolidays).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(h, {h.dg1, New DataGridViewCellEventArgs(0, Row)})
    End Sub

    <Fact>
    Public Sub J15_DeletingTheFirstRangeSelectsTheNext_HeaderClicksEditNothing()
        WithHolidays(
            Sub(h)
                Using a As New Answerer(Typed("t_hol_e"), Range(#3/4/2030#, #3/4/2030#, "First"), Range(#4/4/2030#, #4/4/2030#, "Second"))
                    h.tsbNew.PerformClick()
                    h.tsbAdd.PerformClick()
                    h.tsbAdd.PerformClick()
                End Using
                ' Selects the first row, "First", as a click on it would.
                CellEvent(h, "DG1_CellClick", 0)
                Dim Opened As New List(Of String)
                ' Yes confirms the delete. The next answer records which row Edit opens and
                ' cancels it.
                Using a As New Answerer(Yes, Sub(d)
                                                 Opened.Add(DirectCast(d, frmEditHolidayRecord).txtName.Text)
                                                 d.DialogResult = DialogResult.Cancel
                                             End Sub)
                    h.tsbDelete.PerformClick()
                    h.tsbEdit.PerformClick()
                End Using
                ' After "First" was deleted, the selection had moved on to "Second".
                Assert.Equal({"Second"}, Opened)

                ' A column header's click, then Edit, or its double click (row -1) edits nothing.
                Dim n = Dialogs.Count
                CellEvent(h, "DG1_CellClick", -1)
                h.tsbEdit.PerformClick()
                CellEvent(h, "DG1_CellDoubleClick", -1)
                Assert.Equal(n, Dialogs.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub J15_HolidayFilesNewKeepsUnsavedChangesImportSaveAsAndDeleteWorkInHolidaysFolder()
        WithHolidays(
            Sub(h)
                Using a As New Answerer(Typed("t_hol_a"), Range(#3/4/2030#, #3/6/2030#, "Trip"))
                    h.tsbNew.PerformClick()
                    h.tsbAdd.PerformClick()
                End Using
                ' A new file while a change is unsaved: Yes saves the change in the file it was made in.
                Using a As New Answerer(Typed("t_hol_b"), Yes)
                    h.tsbNew.PerformClick()
                End Using
                ' t_hol_a kept the Trip row that had not been saved; the new t_hol_b starts empty.
                Assert.Equal(1, ImportSimpleDataTable(HolidayFile("t_hol_a")).Rows.Count)
                Assert.Equal(0, ImportSimpleDataTable(HolidayFile("t_hol_b")).Rows.Count)

                ' Import a file that is already in the Holidays folder.
                Using a As New Answerer(Typed(Path.GetFullPath(HolidayFile("t_hol_a"))))
                    h.tsbImports.PerformClick()
                End Using
                Assert.Equal("t_hol_a.hol", pSettings.HolidaysFilename)
                Assert.Equal(1, dtHolidaysNew.Rows.Count)

                ' Save As into the Holidays folder makes t_hol_c the chosen file and writes the
                ' current row to it.
                Using a As New Answerer(Typed(Path.GetFullPath(TestApp.Folder & "Holidays") & "/t_hol_c.hol"))
                    h.tsbSaveAs.PerformClick()
                End Using
                Assert.Equal("t_hol_c.hol", pSettings.HolidaysFilename)
                Assert.Equal(1, ImportSimpleDataTable(HolidayFile("t_hol_c")).Rows.Count)

                ' The combo lists file names without the extension. The selected entry is the file
                ' that Delete file removes.
                h.cmbTables.SelectedIndex = h.cmbTables.Items.IndexOf("t_hol_c")
                Using a As New Answerer(Yes)
                    h.tsbDeleteFile.PerformClick()
                End Using
                ' Only the selected file is removed; t_hol_a remains.
                Assert.False(File.Exists(HolidayFile("t_hol_c")))
                Assert.True(File.Exists(HolidayFile("t_hol_a")))
            End Sub)
    End Sub

    <Fact>
    Public Sub J16_SirenSoundsWhileTheFeedNamesTheAreaThenTheLastStateReturns()
        Dim f = TestApp.Main()
        Dim Feed = TestApp.Folder & "alerts_t.txt"
        ' The area name and audio state are kept: Finally restores the area, and the state must
        ' come back once the siren ends.
        Dim Area = f.conAlarmAreaName
        Dim Before = f.conAudioState
        Dim Starts = 0
        Dim Count As cBassPlayer.NormalMessageEventHandler = Sub(s) Starts += 1
        AddHandler bsp(5).NormalMessage, Count
        ' The feed's answers come back through the message loop, as in the program's own loop.
        Dim Context = Threading.SynchronizationContext.Current
        ' Installs a WindowsFormsSynchronizationContext, so continuations are posted to this
        ' thread's message loop and run when the test pumps messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Try
            ' The feed is a local file with one area name per line; its second line names the
            ' chosen area.
            File.WriteAllText(Feed, "Other zone" & vbLf & "Test zone" & vbLf)
            f.conAlarmAreaName = "Test zone"
            f.conCheckWebState = "Test"
            f.conUrlAlarmAddress = New Uri(Feed).AbsoluteUri
            ' Waits up to 5 s for a poll to find the area and switch to the siren state.
            Assert.True(Wait(Function() f.conAudioState = AudioStateEnum.Siren, 5000))
            Dim Siren = LanneLor.My.MyProject.Forms.frmSiren
            Assert.True(Siren.Visible)
            Assert.Equal("Test zone", Siren.prArea)
            ' The siren plays the configured alarm sound from the Alarms folder, looped, on player
            ' 5.
            Assert.Equal(Path.GetFullPath(TestApp.Folder & "Alarms/" & pSettings.AlarmSoundFileName), bsp(5).prPlayListFiles(0))
            Assert.True(bsp(5).prIsLoop)
            ' Polls that still name the area leave the siren playing, not restarted.
            TestApp.Pump(2000)
            ' One NormalMessage over 2 s of polls means the siren was started exactly once.
            Assert.Equal(1, Starts)
            Assert.Equal(BASSActive.BASS_ACTIVE_PLAYING, CType(bsp(5).prBASS_ACTIVE, BASSActive))

            ' With the area gone from the feed, the next poll must end the siren and return the
            ' state saved before it.
            File.WriteAllText(Feed, "Other zone" & vbLf)
            Assert.True(Wait(Function() f.conAudioState <> AudioStateEnum.Siren, 5000))
            Assert.Equal(Before, f.conAudioState)
            Assert.False(LanneLor.My.MyProject.Forms.frmSiren.Visible)
            Assert.Equal(BASSActive.BASS_ACTIVE_STOPPED, CType(bsp(5).prBASS_ACTIVE, BASSActive))
            ' Polls without the area leave a state they didn't set alone: the Options preview plays on.
            Dim o = LanneLor.My.MyProject.Forms.frmOptions
            o.Show()
            o.Tc1.SelectedTab = o.tpAlarms
            ' The first click starts the preview, which sets the siren state without the feed;
            ' after 2 s of polls the state is still Siren. The second click stops the preview.
            o.btnPlaySiren.PerformClick()
            TestApp.Pump(2000)
            Assert.Equal(CByte(AudioStateEnum.Siren), f.conAudioState)
            o.btnPlaySiren.PerformClick()
            o.Close()
        Finally
            ' Polling is switched off and given 1.2 s, so a poll already under way finishes before
            ' the state is reset.
            f.conCheckWebState = "None"
            TestApp.Pump(1200)
            ' A siren still on is set to StandBy, so later tests start from a quiet state.
            If f.conAudioState = AudioStateEnum.Siren Then f.conAudioState = AudioStateEnum.StandBy
            f.conAlarmAreaName = Area
            RemoveHandler bsp(5).NormalMessage, Count
            ' The earlier synchronization context is put back, so other tests run as before.
            Threading.SynchronizationContext.SetSynchronizationContext(Context)
            File.Delete(Feed)
        End Try
    End Sub
End Class
