Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' J8 relay zones, J9 packages, J11 manual alarm, J12 music folder, J13 microphone.
''' </summary>
Public Class RelayAudioTests

    ''' <summary>The outputs a relay-controller stand-in last received, as "1"/"0".</summary>
    Private Shared Function Bits(Controller As Object) As String
        ' Reads the controller's private Outputs field by reflection and turns it into one
        ' character per output, in index order, so output 0 is the first character; 32 outputs
        ' give a 32-character string.
        Dim a = CType(Controller.GetType.GetField("Outputs", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Controller), Boolean())
        Return String.Concat(a.Select(Function(b) If(b, "1", "0")))
    End Function

    ''' <summary>
    ''' Paths relative to TestApp.Folder of the files these tests change; Keep reads each one into
    ''' memory and Restore writes it back.
    ''' </summary>
    Private Shared ReadOnly Kept As String() = {"Setting.txt", "GeneralData\AudioSources.dat", "GeneralData\Packages.txt"}

    ''' <summary>Copies of the files a test changes, put back (and read back) by Restore.</summary>
    Private Shared Function Keep() As Dictionary(Of String, Byte())
        ' File.ReadAllBytes throws if any of these files is missing, so the tests need the program
        ' to have written them at start-up.
        Return Kept.ToDictionary(Function(n) n, Function(n) File.ReadAllBytes(TestApp.Folder & n))
    End Function

    ''' <summary>
    ''' The files are written back first because the three loads that follow read from disk; the
    ''' main control and audio state are then reset from the reloaded settings, so the next test
    ''' starts from the same in-memory state as the files.
    ''' </summary>
    Private Shared Sub Restore(Copies As Dictionary(Of String, Byte()))
        For Each k In Copies
            File.WriteAllBytes(TestApp.Folder & k.Key, k.Value)
        Next
        pSettings.LoadSettingFromFile()
        OpenAudioSourcesTableFile(MainPath & AudioSourcesFileName)
        OpenPackagesTable()
        With LanneLor.My.MyProject.Forms.frmMain
            .ucMain1.prRelaysOrPackages = pSettings.Relays_or_Package
            .ucMain1.prGroupsIndex = 0
            .ucMain1.prPackageIndex = pSettings.PackagesIndex
            .conAudioState = AudioStateEnum.StandBy
        End With
    End Sub

    ''' <summary>The value of one line of Setting.txt ("Name~Type~Value").</summary>
    Private Shared Function Setting(Name As String) As String
        ' Setting.txt is read as UTF-16, and First throws if no trimmed line starts with Name
        ' followed by "~". Splitting into at most 3 parts keeps a value that itself holds "~"
        ' whole; for example, "Mic_Volume~x~0.4" gives "0.4".
        Dim Line = File.ReadAllLines(TestApp.Folder & "Setting.txt", Text.Encoding.Unicode).First(Function(l) l.Trim.StartsWith(Name & "~"))
        Return Line.Split({"~"c}, 3)(2)
    End Function

    <Fact>
    Public Sub J8_RelayButtonsAndAllOnOffReachControllerAndRoutingFile()
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1
        Dim Copies = Keep()
        Try
            ' With this control kind the relay writes go to cIaWeb1(0); the Finally block sets the
            ' kind back to Kind_Virtual before restoring the files.
            uc.prControlKind = Kind_IAHAL
            uc.btnAllOff.PerformClick()
            ucRelaysPro1(2, 0).btnOnOff.PerformClick()
            ' Relay 2 is the third character, and 3 + 29 makes the 32 outputs; All Off must run
            ' first so that only this relay is on.
            Assert.Equal("001" & StrDup(29, "0"), Bits(cIaWeb1(0)))
            Dim Saved = ImportSimpleDataTable(TestApp.Folder & AudioSourcesFileName)
            ' The routing table keeps a row for each audio state and one column per relay, named
            ' with two digits; "02" set and "03" clear show that only the clicked relay was saved.
            Assert.True(CBool(Saved.Rows(AudioStateEnum.StandBy)("02")))
            Assert.False(CBool(Saved.Rows(AudioStateEnum.StandBy)("03")))
            ' After 2.2 s of the program's timers and events, the outputs must still be the same.
            TestApp.Pump(2200)
            Assert.Equal("001" & StrDup(29, "0"), Bits(cIaWeb1(0)))
            uc.btnAllOn.PerformClick()
            Assert.Equal(StrDup(32, "1"), Bits(cIaWeb1(0)))
        Finally
            uc.prControlKind = Kind_Virtual
            Restore(Copies)
        End Try
    End Sub

    <Fact>
    Public Sub J8_RelayNameIsSavedInSettings()
        Dim f = TestApp.Main()
        Dim Copies = Keep()
        Try
            ' The window is activated and the name box focused before the text changes, as when a
            ' user types into it.
            f.Activate()
            ucRelaysPro1(4, 0).txtName.Focus()
            ucRelaysPro1(4, 0).txtName.Text = "Hall"
            ' Areas_Names holds one name per relay, joined by SepStr, so index 4 is this relay; it
            ' is checked both in memory and in the file.
            Assert.Equal("Hall", Split(pSettings.Areas_Names, SepStr)(4))
            Assert.Equal("Hall", Split(Setting("Areas_Names"), SepStr)(4))
        Finally
            Restore(Copies)
        End Try
    End Sub

    <Fact>
    Public Sub J9_EditedPackageIsSavedAndItsButtonWritesItsRelays()
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1
        Dim Copies = Keep()
        Try
            uc.prControlKind = Kind_IAHAL
            uc.prRelaysOrPackages = State_Package
            Dim Ed = LanneLor.My.MyProject.Forms.frmEditPackages
            Ed.Show()
            Ed.Activate()
            ' Column "2" is package 2, and rows 1 and 3 add relays 1 and 3 to it; these are later
            ' seen as the "0101" outputs.
            Ed.dg1("2", 1).Value = True
            Ed.dg1("2", 3).Value = True
            Ed.tstbPackageName.Focus()
            Ed.tstbPackageName.Text = "Hall A"
            Ed.tsbOK.PerformClick()
            Dim Saved = ImportSimpleDataTable(TestApp.Folder & "GeneralData\Packages.txt")
            ' The packages file keeps one row per group and relay, with a column per package.
            Assert.True(CBool(Saved.Select("Grp='0' AND Rel='03'")(0)("2")))
            Assert.Equal("Hall A", Split(Setting("PackagesNames"), SepStr)(0))
            ucPackage1(2).btnOnOff.PerformClick()
            ' Package 2 turns on outputs 1 and 3 and leaves the rest off, both at once and after
            ' 1.2 s of timers.
            Assert.Equal("0101" & StrDup(28, "0"), Bits(cIaWeb1(0)))
            TestApp.Pump(1200)
            Assert.Equal("0101" & StrDup(28, "0"), Bits(cIaWeb1(0)))
            ' Pressing a package saves its number as the selected package.
            Assert.Equal("2", Setting("PackagesIndex"))
        Finally
            uc.prControlKind = Kind_Virtual
            Restore(Copies)
        End Try
    End Sub

    <Fact>
    Public Sub J11_ManualAlarmPlaysForTheClipLengthThenStandsBy_SecondClickStops()
        Dim f = TestApp.Main()
        Dim OldFile = pSettings.ManuelFileName
        ' Made records whether the test creates the Media folder, so the Finally block deletes the
        ' folder only in that case.
        Dim Made = Not Directory.Exists(MainPath & "Media")
        Try
            Directory.CreateDirectory(MainPath & "Media")
            WriteWav(MainPath & "Media\test_alarm.wav", 1)
            pSettings.ManuelFileName = "test_alarm.wav"
            f.tsbUserAlarm.PerformClick()
            Assert.Equal(AudioStateEnum.User_Alarm, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal("test_alarm.wav", Path.GetFileName(bsp(3).prPlayListFiles(0)))
            Assert.Equal(Un4seen.Bass.BASSActive.BASS_ACTIVE_PLAYING, CType(bsp(3).prBASS_ACTIVE, Un4seen.Bass.BASSActive))
            ' The alarm timer is set to the clip length: a 1 s WAV gives 1000 ms.
            Assert.Equal(1000, f.tmrUserAlarm.Interval)
            TestApp.Pump(2200)
            Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal(Un4seen.Bass.BASSActive.BASS_ACTIVE_STOPPED, CType(bsp(3).prBASS_ACTIVE, Un4seen.Bass.BASSActive))
            ' The first click starts the alarm again and the second stops it at once, so the audio
            ' is back to stand-by and stopped.
            f.tsbUserAlarm.PerformClick()
            f.tsbUserAlarm.PerformClick()
            Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal(Un4seen.Bass.BASSActive.BASS_ACTIVE_STOPPED, CType(bsp(3).prBASS_ACTIVE, Un4seen.Bass.BASSActive))
        Finally
            f.conAudioState = AudioStateEnum.StandBy
            pSettings.ManuelFileName = OldFile
            bsp(3).prPlayListFiles = New String() {}
            File.Delete(MainPath & "Media\test_alarm.wav")
            If Made Then Directory.Delete(MainPath & "Media")
        End Try
    End Sub

    ''' <summary>
    ''' With 0 seconds no file is written, so the program reports the file as not existing; 0.05 s
    ''' writes a WAV of 400 samples (800 data bytes), which the program is expected to report as a
    ''' file or sound-card error.
    ''' </summary>
    <Theory>
    <InlineData(0, "File not exist", "הקובץ אינו קיים")>
    <InlineData(0.05, "File Error", "תקלה בקובץ או בכרטיס קול")>
    Public Sub J11_UnplayableAlarmFileIsReportedAndStandsByAgain(Seconds As Double, English As String, Hebrew As String)
        Dim f = TestApp.Main()
        Dim OldFile = pSettings.ManuelFileName
        Dim Made = Not Directory.Exists(MainPath & "Media")
        Try
            Directory.CreateDirectory(MainPath & "Media")
            If Seconds > 0 Then WriteWav(MainPath & "Media\test_bad.wav", Seconds)
            pSettings.ManuelFileName = "test_bad.wav"
            f.tsbUserAlarm.PerformClick()
            ' Interface language 1 selects the Hebrew text, any other value the English one.
            Assert.StartsWith(If(f.ConInterfaceLanguage = 1, Hebrew, English), LanneLor.My.MyProject.Forms.frmMsgBox.Label1.Text)
            ' Waiting one alarm-timer interval plus 500 ms lets the program go back to stand-by on
            ' its own after reporting the error.
            TestApp.Pump(f.tmrUserAlarm.Interval + 500)
            Assert.Equal(AudioStateEnum.StandBy, CType(f.conAudioState, AudioStateEnum))
            Assert.Equal(Un4seen.Bass.BASSActive.BASS_ACTIVE_STOPPED, CType(bsp(3).prBASS_ACTIVE, Un4seen.Bass.BASSActive))
        Finally
            LanneLor.My.MyProject.Forms.frmMsgBox.Hide()
            f.conAudioState = AudioStateEnum.StandBy
            pSettings.ManuelFileName = OldFile
            bsp(3).prPlayListFiles = New String() {}
            File.Delete(MainPath & "Media\test_bad.wav")
            If Made Then Directory.Delete(MainPath & "Media")
        End Try
    End Sub

    ''' <summary>
    ''' A music folder of WAV files a, b, ... of these lengths (0: an empty file) and a text file, chosen
    ''' in the settings for the steps; then stand-by, the folder chosen before, and the folder gone.
    ''' </summary>
    Private Shared Sub WithMusicFolder(Lengths As Double(), Steps As Action(Of frmMain))
        Dim f = TestApp.Main()
        Dim Dir = TestApp.Folder & "TestMusic"
        Dim OldDir = pSettings.SelMusicDir
        Try
            Directory.CreateDirectory(Dir)
            For i = 0 To Lengths.Length - 1
                ' ChrW(97 + i) names the files a.wav, b.wav, and so on in the order of Lengths.
                Dim Name = Dir & "\" & ChrW(97 + i) & ".wav"
                If Lengths(i) = 0 Then File.WriteAllBytes(Name, {}) Else WriteWav(Name, Lengths(i))
            Next
            ' A file that is not a WAV lies in the folder as well.
            File.WriteAllText(Dir & "\notes.txt", "x")
            pSettings.SelMusicDir = Dir
            Steps(f)
        Finally
            f.conAudioState = AudioStateEnum.StandBy
            pSettings.SelMusicDir = OldDir
            bsp(4).prPlayListFiles = New String() {}
            ' Delete with True removes the folder together with all its files.
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub J12_MusicFolderLoopsItsFiles_SecondClickStops()
        WithMusicFolder({0.5, 0.5},
            Sub(f)
                f.tsbPlayDir.PerformClick()
                Assert.Equal(AudioStateEnum.Play_Dir, CType(f.conAudioState, AudioStateEnum))
                ' Only the two WAV files are listed; notes.txt is left out.
                Assert.Equal(2, bsp(4).prPlayListFiles.Length)
                ' Past both files, a clip plays again (the player starts the next one on its 500 ms tick).
                TestApp.Pump(2200)
                Assert.True(TestApp.Wait(Function() bsp(4).prBASS_ACTIVE = Un4seen.Bass.BASSActive.BASS_ACTIVE_PLAYING, 700))
                Assert.Equal(AudioStateEnum.Play_Dir, CType(f.conAudioState, AudioStateEnum))
                f.tsbPlayDir.PerformClick()
                Assert.Equal(Un4seen.Bass.BASSActive.BASS_ACTIVE_STOPPED, CType(bsp(4).prBASS_ACTIVE, Un4seen.Bass.BASSActive))
                Assert.NotEqual(AudioStateEnum.Play_Dir, CType(f.conAudioState, AudioStateEnum))
            End Sub)
    End Sub

    ''' <summary>
    ''' An empty first file is passed over: the next one plays. The streams opened only to test
    ''' the files are freed (at most the playing one is new).
    ''' </summary>
    <Fact>
    Public Sub J12_AnEmptyFirstFileIsPassedOverAndTestStreamsAreFreed()
        ' The BASS class's private static Streams dictionary is read by reflection, so the test
        ' can count the streams that are open.
        Dim Streams = CType(GetType(Un4seen.Bass.Bass).GetField("Streams", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Collections.IDictionary)
        WithMusicFolder({0, 0.5, 0.5},
            Sub(f)
                Dim Before = Streams.Count
                f.tsbPlayDir.PerformClick()
                ' Testing the files may open streams, but they must be freed again: the count may
                ' grow by at most the one stream that plays.
                Assert.InRange(Streams.Count - Before, 0, 1)
                Assert.True(TestApp.Wait(Function() bsp(4).prBASS_ACTIVE = Un4seen.Bass.BASSActive.BASS_ACTIVE_PLAYING, 1500))
                ' The first file is empty, so the current index must point at b.wav.
                Assert.EndsWith("b.wav", bsp(4).prPlayListFiles(bsp(4).prAudioFilesIndex))
            End Sub)
    End Sub

    <Fact>
    Public Sub J13_MicButtonSwitchesInput_DialogSavesDeviceAndVolume()
        Dim f = TestApp.Main()
        Dim Copies = Keep()
        Dim Vol As Single
        Try
            Dim Was = pSettings.Mic_ON_OFF
            ' The protected OnMouseUp is called by reflection with a left-button event, because
            ' the mic button reacts to mouse-up and not to a click.
            GetType(ToolStripItem).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.tsb_Mic_ON_OFF, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Assert.Equal(Not Was, bsp(0).prMicOnOff)
            Assert.Equal((Not Was).ToString, Setting("Mic_ON_OFF"))
            Dim Flags = Un4seen.Bass.Bass.BASS_RecordGetInput(0, Vol)
            ' Recording input 0 has BASS_INPUT_OFF set exactly when the mic was on before the
            ' click, that is, when it is now off.
            Assert.Equal(Was, (Flags And Un4seen.Bass.BASSInput.BASS_INPUT_OFF) <> 0)

            Dim Dlg = LanneLor.My.MyProject.Forms.frmMicrophone
            Dlg.Show()
            Assert.True(Dlg.cmbMicrophones.Items.Count > 0)
            Dlg.cmbMicrophones.SelectedIndex = 0
            ' A track-bar value of 40 becomes a volume of 0.4, both in the settings, in the file
            ' and on input 0 of the device.
            Dlg.tbVolume.Value = 40
            Dlg.btnOK.PerformClick()
            Assert.Equal(0.4F, pSettings.Mic_Volume)
            Assert.Equal("0.4", Setting("Mic_Volume"))
            Un4seen.Bass.Bass.BASS_RecordGetInput(0, Vol)
            Assert.Equal(0.4F, Vol)
        Finally
            Restore(Copies)
            ' Restore reloads the settings only, so the restored mic state and volume are pushed
            ' back into the player and the button image by hand.
            bsp(0).prMicOnOff = pSettings.Mic_ON_OFF
            bsp(0).prMicVolume = pSettings.Mic_Volume
            f.SetMicOnOffImage()
        End Try
    End Sub

    <Theory>
    <InlineData(Kind_ADAM, OnJumper_On)>
    <InlineData(Kind_SerialPort, OnJumper_Off)>
    Public Sub J8_UnsetJumperLeavesTheRoutingAsItIs(Kind As String, Policy As String)
        Dim f = TestApp.Main()
        Dim uc = f.ucMain1
        Dim Copies = Keep()
        Try
            pSettings.OnJumper = Policy
            uc.prControlKind = Kind
            uc.btnAllOff.PerformClick()
            ucRelaysPro1(5, 0).btnOnOff.PerformClick()
            TestApp.Pump(2200)
            ' CObj gives If one common type for the two controllers; relay 5 is the sixth
            ' character and must be the only output on after 2.2 s.
            Assert.Equal("000001" & StrDup(26, "0"), Bits(If(Kind = Kind_ADAM, CObj(cAdam1), cIA1)))
        Finally
            uc.prControlKind = Kind_Virtual
            Restore(Copies)
        End Try
    End Sub

End Class
