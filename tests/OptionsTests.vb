Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' J14 Options, J20 Protocol, J21 Language, J22 Outside programs. The options form is the
''' program's default instance, shown modeless here (ShowDialog would be cancelled at once);
''' its handlers that act only on a user's change are driven with the control focused.
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' Shows the default options instance without blocking, then pumps messages for 300 ms so that
    ''' its load and show handlers finish before any test reads its controls.
    ''' </summary>
    Private Shared Function Open() As frmOptions
        TestApp.Main()
        Dim o = LanneLor.My.MyProject.Forms.frmOptions
        o.Show()
        TestApp.Pump(300)
        Return o
    End Function

    ''' <summary>Shows the control's tab and gives it the focus, as a user's click does.</summary>
    Private Shared Sub Use(o As frmOptions, tp As TabPage, c As Control)
        ' The tab is selected first because a control on a hidden tab page cannot take focus.
        ' Activate and the pump make the form the active window, so that Focus succeeds. The
        ' assertion reports the control's name if focus did not land.
        o.Tc1.SelectedTab = tp
        o.Activate()
        TestApp.Pump(50)
        o.ActiveControl = c
        c.Focus()
        Assert.True(c.Focused, c.Name)
    End Sub

    Private Shared Sub CloseForm(o As Form)
        ' The closing handlers save Setting.txt and the routing file, and the pump lets them
        ' finish. A test may call this twice, once to save and again in its Finally.
        o.Close()
        TestApp.Pump(200)
    End Sub

    <Fact>
    Public Sub OptionsTabsWorkAndAreSavedOnClose()
        Dim f = TestApp.Main()
        ' The old values are kept in an anonymous object and put back in Finally, since the
        ' options write to shared settings and to files under MainPath.
        Dim Old = New With {pSettings.OnJumper, pSettings.VirtualRelaysCount, pSettings.AlarmYishuv,
                            f.ucMain1.conCalendarType, LanneLor.My.Settings.AudioDeviceName, f.conAlarmAreaName}
        ' The device name is cleared so that selecting index 0 below can be seen to write a name.
        LanneLor.My.Settings.AudioDeviceName = ""
        Dim o = Open()
        Try
            ' Each radio button selects its own tab, and the last one checked wins: the loop ends
            ' on the audio sources tab, and the siren button then moves to the alarms tab.
            For Each r In {o.rbnLanguage, o.rbnLicense, o.rbnAbout, o.rbnOther, o.rbnFeedback, o.rbnSiren, o.rbnAudioSources}
                r.Checked = True
            Next
            Assert.Same(o.tpAudioSources, o.Tc1.SelectedTab)
            o.rbnSiren.Checked = True
            Assert.Same(o.tpAlarms, o.Tc1.SelectedTab)

            o.rbnJewishNo.Checked = True
            Assert.False(f.conIsJewish)
            Use(o, o.tpOthers, o.chkOnJumper)
            o.chkOnJumper.CheckState = CheckState.Checked
            Use(o, o.tpOthers, o.cmbRelaysCount)
            ' The relay count goes to the main screen at once as the Short 16, and on close it is
            ' saved as the Integer 16.
            o.cmbRelaysCount.SelectedItem = "16"
            Assert.Equal(16S, f.ucMain1.prRelaysCount)
            Use(o, o.tpOthers, o.cmbAudioDevices)
            o.cmbAudioDevices.SelectedIndex = 0
            Use(o, o.tpAlarms, o.cmbYishuvim)
            ' Typing a place name in the combo sets the main form's area name to the area that
            ' place belongs to.
            o.cmbYishuvim.Text = "אשקלון"
            Assert.Equal("מערב לכיש", f.conAlarmAreaName)
            o.dgAudioSourceEnable.Rows(0).Cells("00").Value = False
            ' EndEdit commits the unchecked cell "00" to the grid's data, so the save on close
            ' writes False for the first routing row.
            o.dgAudioSourceEnable.EndEdit()
            ' The packages editor opens in place of the options, which come back when it closes.
            Dim n = TestApp.Dialogs.Count
            Use(o, o.tpOthers, o.btnPackages)
            o.btnPackages.PerformClick()
            ' The first dialog after the count n is the packages editor, and the options form is
            ' visible again once that editor has closed.
            Assert.StartsWith("frmEditPackages", TestApp.Dialogs(n))
            Assert.True(o.Visible)

            CloseForm(o)
            Dim Saved = File.ReadAllText(MainPath & "Setting.txt")
            ' Setting.txt stores each entry as Name~Type~Value, so each assertion checks both the
            ' value and the type it is saved as.
            Assert.Contains("OnJumper~String~All_On", Saved)
            Assert.Contains("VirtualRelaysCount~Integer~16", Saved)
            Assert.Contains("Is_Jewish~Boolean~False", Saved)
            Assert.Contains("AlarmYishuv~String~אשקלון", Saved)
            Assert.Equal("Stand-in output device (no sound)", LanneLor.My.Settings.AudioDeviceName)
            Dim Routing = ImportSimpleDataTable(MainPath & "GeneralData\AudioSources.dat")
            Assert.Equal("Bell", Routing.Rows(0)("Name"))
            Assert.Equal("False", CStr(Routing.Rows(0)("00")))
        Finally
            CloseForm(o)
            f.conIsJewish = True
            f.ucMain1.conCalendarType = Old.conCalendarType
            f.ucMain1.prRelaysCount = CShort(Old.VirtualRelaysCount)
            pSettings.OnJumper = Old.OnJumper
            pSettings.AlarmYishuv = Old.AlarmYishuv
            LanneLor.My.Settings.AudioDeviceName = Old.AudioDeviceName
            f.conAlarmAreaName = Old.conAlarmAreaName
            ' The routing cell is set back to True in the shared table and the file is saved
            ' again, so the next test starts with the first routing row enabled.
            dtAudioSources.DefaultView(0)("00") = True
            SaveAudioSourcesFile(MainPath & "GeneralData\AudioSources.dat", dtAudioSources)
            pSettings.SaveSettings()
        End Try
    End Sub

    ''' <summary>
    ''' With the Setting.txt of a first start (no relay names) and 24 relays, the routing grid is
    ''' formatted to its end, and keeps it once its tab is shown.
    ''' </summary>
    <Fact>
    Public Sub AudioSourcesGridIsFormattedOnAFirstStart()
        Dim f = TestApp.Main()
        Dim Old = New With {pSettings.Areas_Names, f.ucMain1.prRelaysCount}
        pSettings.Areas_Names = ""
        ' Setting 24 relays means that only routing columns "00" to "23" should show.
        f.ucMain1.prRelaysCount = 24
        Dim o = Open()
        Try
            o.rbnAudioSources.Checked = True
            TestApp.Pump(100)
            With o.dgAudioSourceEnable
                Assert.False(.Columns("ID").Visible)
                Assert.False(.RowHeadersVisible)
                Assert.Equal("מקור" & vbCrLf & "השמע", .Columns("Name").HeaderText)
                Assert.Equal(0, .Columns("Name").DisplayIndex)
                ' Column names come from Format(i, "00"), which gives "00" to "31". For example, i
                ' = 23 gives a visible "23" and i = 24 gives a hidden "24".
                Assert.Equal(Enumerable.Range(0, 32).Select(Function(i) i < 24),
                             Enumerable.Range(0, 32).Select(Function(i) .Columns(Format(i, "00")).Visible))
                ' Column "31" is hidden, yet its width of 25 shows that the formatting reached the
                ' grid's last column.
                Assert.Equal(25, .Columns("31").Width)
                ' The horizontal scroll bar lies along the grid's bottom.
                Assert.Equal(.ClientSize.Height - 1, .Controls.OfType(Of HScrollBar).Single.Bottom)
            End With
        Finally
            CloseForm(o)
            pSettings.Areas_Names = Old.Areas_Names
            f.ucMain1.prRelaysCount = Old.prRelaysCount
            pSettings.SaveSettings()
        End Try
    End Sub

    <Fact>
    Public Sub SirenAndManualAlarmPreviewsPlayOnFirstClickAndStopOnSecond()
        Dim f = TestApp.Main()
        Dim o = Open()
        Try
            Use(o, o.tpAlarms, o.btnPlaySiren)
            ' The first click starts the siren, loads it into the player at bsp(5) and shows
            ' frmSiren. The second click returns the audio state to StandBy.
            o.btnPlaySiren.PerformClick()
            Assert.Equal(CByte(AudioStateEnum.Siren), f.conAudioState)
            Assert.EndsWith("siren.wav", bsp(5).prPlayListFiles(0))
            Assert.True(LanneLor.My.MyProject.Forms.frmSiren.Visible)
            o.btnPlaySiren.PerformClick()
            Assert.Equal(CByte(AudioStateEnum.StandBy), f.conAudioState)

            Use(o, o.tpOthers, o.btnUserAlarm)
            ' The manual alarm works the same way, with the player at bsp(3) and the file named in
            ' the settings.
            o.btnUserAlarm.PerformClick()
            Assert.Equal(CByte(AudioStateEnum.User_Alarm), f.conAudioState)
            Assert.EndsWith(pSettings.ManuelFileName, bsp(3).prPlayListFiles(0))
            o.btnUserAlarm.PerformClick()
            Assert.Equal(CByte(AudioStateEnum.StandBy), f.conAudioState)

            ' The siren source: only the Test source lets the test address be edited.
            Use(o, o.tpAlarms, o.rbnCheckTestWeb)
            o.rbnCheckTestWeb.Checked = True
            Assert.Equal("Test", f.conCheckWebState)
            Assert.True(o.txtTestAddress.Enabled)
            Use(o, o.tpAlarms, o.rbnDontCheck)
            o.rbnDontCheck.Checked = True
            Assert.Equal("None", f.conCheckWebState)
            Assert.False(o.txtTestAddress.Enabled)
        Finally
            ' The siren source and the main form's state are reset even on failure, so a later
            ' test does not start with web checking on.
            f.conCheckWebState = "None"
            CloseForm(o)
            f.conState = AlarmsState.Real_Time
        End Try
    End Sub

    <Fact>
    Public Sub ControllerAddressIsTestedAndAllRelaysSwitch()
        Dim f = TestApp.Main()
        Dim o = Open()
        ' Reads the private Outputs array of the first controller by reflection and joins it into
        ' a string of 1s and 0s. All On then must leave no 0, and All Off must leave no 1.
        Dim Outputs = Function() String.Concat(DirectCast(GetType(clsIAHAL.cIaWeb).GetField("Outputs",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cIaWeb1(0)), Boolean()).Select(Function(b) If(b, "1", "0")))
        Try
            ' IAHAL chosen here, so nothing is listed yet: the address goes on the first controller.
            Use(o, o.tpOthers, o.rbnKindIAHAL)
            o.rbnKindIAHAL.Checked = True
            Use(o, o.tpOthers, o.btnTestIP)
            o.txtIpAddress.Text = "127.0.0.9"
            ' With the list of controllers still empty, a tested address is written to the
            ' settings, to the first controller and to the list.
            o.btnTestIP.PerformClick()
            Assert.Equal("127.0.0.9", pSettings.IpAddress(0))
            Assert.Equal("127.0.0.9", cIaWeb1(0).prIP)
            Assert.Equal({"127.0.0.9"}, o.lstIpAddresses.Items.Cast(Of String))
            o.btnAllOn.PerformClick()
            Assert.DoesNotContain("0", Outputs())
            o.btnAllOff.PerformClick()
            Assert.DoesNotContain("1", Outputs())
            Use(o, o.tpOthers, o.rbnKindVirtual)
            o.rbnKindVirtual.Checked = True
            ' Choosing Virtual is stored in My.Settings and brings back the relay count combo,
            ' which the IAHAL kind does not use.
            Assert.Equal("Virtual", LanneLor.My.Settings.Control_Kind)
            Assert.True(o.cmbRelaysCount.Visible)
        Finally
            CloseForm(o)
            f.ucMain1.prControlKind = "Virtual"
            pSettings.IpAddress(0) = ""
            pSettings.SaveSettings()
        End Try
    End Sub

    <Fact>
    Public Sub FeedbackGoesToOutboxOnceForAValidAddress()
        Dim Outbox = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
        ' The files already in the folder are noted first, and an empty array is used if it does
        ' not exist yet, so only files written by this test are counted.
        Dim Before = If(Directory.Exists(Outbox), Directory.GetFiles(Outbox), New String() {})
        Dim o = Open()
        Try
            Use(o, o.tpFeedback, o.btnSendFeedback)
            Dim n = TestApp.Dialogs.Count
            o.txtFeedback.Text = "The bell rang late"
            ' There are three clicks: an invalid address, then the same valid address twice. Each
            ' click gives one dialog, so there are 3, yet only one letter is written.
            For Each Address In {"not-an-address", "head@school.example", "head@school.example"}
                o.txtMailAddress.Text = Address
                o.btnSendFeedback.PerformClick()
            Next
            Assert.Equal(3, TestApp.Dialogs.Count - n)
            Dim Sent = Directory.GetFiles(Outbox).Except(Before).ToList
            Assert.Single(Sent)
            Dim Letter = File.ReadAllText(Sent(0))
            Assert.Contains("From: head@school.example", Letter)
            Assert.Contains("Subject: Feedback", Letter)
            Assert.Contains("The bell rang late", Letter)
            ' The letter is deleted so the folder does not grow from run to run.
            File.Delete(Sent(0))
        Finally
            CloseForm(o)
        End Try
    End Sub

    <Fact>
    Public Sub LicenceTabShowsTheClientsAnswerAndGrantsNothing()
        Dim f = TestApp.Main()
        Dim o = Open()
        Try
            Use(o, o.tpLicense, o.btnCheckLicenceStatus)
            Dim n = TestApp.Dialogs.Count
            o.btnCheckLicenceStatus.PerformClick()
            ' Checking the licence gives two dialogs, and none of the free licence, its checkbox
            ' or the password flag is granted.
            Assert.Equal(2, TestApp.Dialogs.Count - n)
            Assert.Equal("Status_Unregistered", f.conClientStatus)
            Assert.False(LanneLor.My.Settings.Free_Licence)
            Assert.False(o.chkFreeLicence.Checked)
            Assert.False(Password_Is_True)
        Finally
            CloseForm(o)
        End Try
    End Sub

    <Fact>
    Public Sub ProtocolViewShowsTheRingReadOnly()
        Dim o = Open()
        Dim OldIndex = pSettings.ProtocolIndex
        Dim OldRow = DtProtocol.Rows(0).ItemArray
        Try
            ' The "Other" label's double-click opens the protocol (answered by the test's closer).
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or
                Reflection.BindingFlags.Instance).Invoke(o.lblOthers, {EventArgs.Empty})
            Dim p = LanneLor.My.MyProject.Forms.frmProtocol
            Assert.Same(DtProtocol, p.dg1.DataSource)
            Assert.True(p.dg1.ReadOnly)
            ' The protocol is a fixed ring of 200 rows, shown read-only and bound directly to
            ' DtProtocol.
            Assert.Equal(200, p.dg1.Rows.Count)

            ' Past row 199 the ring starts again at row 0, and that row is saved to the file.
            pSettings.ProtocolIndex = 199
            ' Hours 13.5 is 13 hours and 30 minutes, which the file stores as "13:30:00". Day 5 is
            ' written with two digits, as "05-".
            WriteProtocolRow(New Civil_Date With {.Day = 5, .Month = 3, .Year = 2026, .Hours = 13.5}, "ring.wav", "", "RingTest")
            Assert.Equal(0, pSettings.ProtocolIndex)
            Assert.Equal("RingTest", p.dg1.Rows(0).Cells(pr_Name).Value)
            Dim Saved = ImportSimpleDataTable(MainPath & "GeneralData\Protocol.txt")
            ' The ring keeps its 200 rows in the file as well, because a write replaces a row and
            ' never adds one.
            Assert.Equal(200, Saved.Rows.Count)
            Assert.Equal("13:30:00", Saved.Rows(0)(pr_TimeStr))
            Assert.Equal("ring.wav", Saved.Rows(0)(pr_File))
            Assert.StartsWith("05-", CStr(Saved.Rows(0)(pr_Date)))
        Finally
            ' Row 0 and the index are put back, and the file is saved again, so the protocol on
            ' disk is left as it was.
            DtProtocol.Rows(0).ItemArray = OldRow
            pSettings.ProtocolIndex = OldIndex
            SaveProtocolFile(MainPath & "GeneralData\Protocol.txt", DtProtocol)
            CloseForm(o)
        End Try
    End Sub

    <Fact>
    Public Sub LanguageSwitchesEveryScreen()
        Dim f = TestApp.Main()
        Dim Old = f.ConInterfaceLanguage
        Dim o = Open()
        Try
            ' English sets language 0 and a left-to-right layout on the main form, on its main
            ' control, on the options form and on another default form instance, and it changes
            ' their texts at once.
            o.rbnEnglish.Checked = True
            Assert.Equal(0, pSettings.InterfaceLanguage)
            Assert.Equal("Edit Mode", f.tsbEditState.Text)
            Assert.False(f.RightToLeftLayout)
            Assert.Equal(RightToLeft.No, f.ucMain1.RightToLeft)
            Assert.Equal("Date and Time", f.ucMain1.lblCalendarTitle.Text)
            Assert.Equal(RightToLeft.No, o.RightToLeft)
            Assert.Equal("Close", o.BtnOK.Text)
            Assert.Equal(RightToLeft.No, LanneLor.My.MyProject.Forms.frmEditEmergencySoundEvent.RightToLeft)

            ' Hebrew sets language 1 and a right-to-left layout on the same screens. The main form
            ' also mirrors its layout through RightToLeftLayout.
            o.rbnHebrew.Checked = True
            Assert.Equal(1, pSettings.InterfaceLanguage)
            Assert.Equal("מצב עריכה", f.tsbEditState.Text)
            Assert.True(f.RightToLeftLayout)
            Assert.Equal(RightToLeft.Yes, f.ucMain1.RightToLeft)
            Assert.Equal("תאריך ושעה", f.ucMain1.lblCalendarTitle.Text)
            Assert.Equal(RightToLeft.Yes, o.RightToLeft)
            Assert.Equal("סגור", o.BtnOK.Text)
            Assert.Equal(RightToLeft.Yes, LanneLor.My.MyProject.Forms.frmEditEmergencySoundEvent.RightToLeft)
        Finally
            f.ConInterfaceLanguage = Old
            CloseForm(o)
        End Try
    End Sub

    ''' <summary>
    ''' Help and record give their messages (neither ships here); cut music and remote support
    ''' start their stand-in, with no message.
    ''' </summary>
    <Fact>
    Public Sub OutsideProgramsStartOrGiveTheCodesOwnAnswer()
        Dim f = TestApp.Main()
        Dim o = Open()
        Try
            Dim n = TestApp.Dialogs.Count
            f.tsbHelp.PerformClick()
            ' The pump gives the help button time to raise its message before the count is
            ' checked.
            TestApp.Pump(200)
            Assert.Equal(n + 1, TestApp.Dialogs.Count)
            f.tsbRecord.PerformClick()
            Assert.Equal(n + 2, TestApp.Dialogs.Count)
            f.tsbCutMusic.PerformClick()
            ' Cut music adds no dialog, and the pump gives it time to start. Remote support then
            ' also leaves the count at two.
            TestApp.Pump(500)
            o.btnTeamViewer.PerformClick()
            Assert.Equal(n + 2, TestApp.Dialogs.Count)
        Finally
            CloseForm(o)
        End Try
    End Sub
End Class
