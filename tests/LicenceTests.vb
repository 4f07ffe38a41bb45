Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' J17 licence and trial, J19 tray and close. The licence client answers unregistered; nothing
''' here passes the trial or the licence check.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub J17_StartAsksLicenceClientRunsTrialAndOffersLicenceForm()
        Dim f = TestApp.Main()
        Dim o = LanneLor.My.MyProject.Forms.frmOfferLicence
        Assert.True(f.ClientStatus1.prClientsListDownloaded)
        Assert.Equal("Status_Unregistered", f.conClientStatus)
        Assert.True(f.tmrWarningCounter.Enabled)
        Assert.Equal("Status_On", f.ucMain1.conClientStatus)
        ' The start opened the offer-licence form (answered Cancel) with the customer code.
        Assert.Contains(TestApp.Dialogs, Function(d) d.StartsWith(o.Text & ":") AndAlso d.Contains(o.lblInfo.Text))
        Assert.Equal(f.prClientId, o.uc1.txtMacAddresCode.Text)
        ' Options, licence tab: Check Licence asks the client again and shows the trial status.
        f.conClientStatusText = ""
        LanneLor.My.MyProject.Forms.frmOptions.CheckLicenceStatus_SUB()
        Assert.Equal("Status_Unregistered", f.conClientStatus)
        Assert.NotEqual("", f.conClientStatusText)
        Assert.Contains(f.conClientStatusText, f.ucMain1.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub J17_OfferLicenceSendMailsTheCustomerDetails()
        Dim f = TestApp.Main()
        ' The mail stand-in writes to Outbox in the program's base folder.
        Dim Outbox = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
        Dim Before = If(Directory.Exists(Outbox), Directory.GetFiles(Outbox), {})
        Dim Kept = pSettings.ClientName
        Dim o = LanneLor.My.MyProject.Forms.frmOfferLicence
        Try
            o.uc1.SetData(f.prClientId)
            o.prInterfaceLanguage = f.ConInterfaceLanguage
            o.Show()
            o.uc1.txtClientName.Text = "Test School"
            o.btnSend.PerformClick()
            Dim Sent = Directory.GetFiles(Outbox).Except(Before).ToList
            Assert.Single(Sent)
            Dim Mail = File.ReadAllText(Sent(0))
            Assert.Contains("Test School", Mail)
            Assert.Contains(f.prClientId, Mail)
            Assert.Equal(DialogResult.OK, o.DialogResult)
            ' The details are kept in Setting.txt.
            Assert.Contains("Test School", File.ReadAllText(TestApp.Folder & "Setting.txt"))
        Finally
            o.Close()
            For Each s In Directory.GetFiles(Outbox).Except(Before)
                File.Delete(s)
            Next
            pSettings.ClientName = Kept
            pSettings.SaveSettings()
        End Try
    End Sub

    <Fact>
    Public Sub J17_TrialCounterTicksAndIsKeptInTheRegistry()
        Dim f = TestApp.Main()
        Dim Counter = pSettings.WarningCounter, Stored = Read_Warning_Counter()
        Try
            pSettings.WarningCounter = 9
            f.tmrWarningCounter.Interval = 50
            TestApp.Pump(300)
            Assert.InRange(pSettings.WarningCounter, 11, 20)
            ' Every tenth count is saved, in the registry too.
            Assert.Equal(10, Read_Warning_Counter())
        Finally
            f.tmrWarningCounter.Interval = 30000
            pSettings.WarningCounter = Counter
            Save_Warning_Counter_On_Registry(Stored)
            pSettings.SaveSettings()
        End Try
    End Sub

    <Fact>
    Public Sub J17_PastTheTrialTheBellsStop()
        Dim f = TestApp.Main()
        Dim Counter = pSettings.WarningCounter
        Dim KeptDt = dtEvents, KeptDv = DvEvents
        Try
            ' An event that holds the whole of today, every day of the week.
            dtEvents = modEvents.CreateNewTable("Now")
            Dim Dr = modEvents.NewDataRowEvent(dtEvents, False, "Relays")
            Dr(Ev_Start) = TimeSpan.Zero
            Dr(Ev_Duration_Time) = "86399"
            Dr(Ev_AlarmFileName) = "bell1.wav"
            dtEvents.Rows.Add(Dr)
            DvEvents = dtEvents.DefaultView
            ' Past seven days of counts the next status refresh (as the counter's tick does it)
            ' switches the bells off and stops the counter.
            pSettings.WarningCounter = 60 * 24 * 7 + 1
            f.conClientStatus() = f.conClientStatus()
            Assert.Equal("Status_Off", f.ucMain1.conClientStatus)
            Assert.False(f.tmrWarningCounter.Enabled)
            bsp(0).prPlayListFiles = {}
            f.ucMain1.Refresh_PrivateEvents()
            Assert.Empty(bsp(0).prPlayListFiles)
            ' Within the trial the same event rings.
            pSettings.WarningCounter = Counter
            f.conClientStatus() = f.conClientStatus()
            Assert.Equal("Status_On", f.ucMain1.conClientStatus)
            Assert.True(f.tmrWarningCounter.Enabled)
            f.ucMain1.Refresh_PrivateEvents()
            Assert.EndsWith("bell1.wav", bsp(0).prPlayListFiles.Single)
        Finally
            pSettings.WarningCounter = Counter
            f.conClientStatus() = f.conClientStatus()
            bsp(0).CloseClip()
            dtEvents = KeptDt
            DvEvents = KeptDv
            f.conAudioState = AudioStateEnum.StandBy
            LanneLor.My.MyProject.Forms.frmMsgBox.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub J19_MinimizeHidesToTrayInRealTimeAndTrayRestores()
        Dim f = TestApp.Main()
        Try
            f.tsbEditState.PerformClick()
            f.tsbMinimize.PerformClick()
            Assert.False(f.Visible)
            Assert.True(f.NotifyIcon1.Visible)
            ' Hidden, the program rings in real time.
            Assert.Equal(CByte(AudioForm_StateEnum.Alarms), f.conState)
            f.tsmi1.PerformClick()
            Assert.True(f.Visible)
            Assert.False(f.NotifyIcon1.Visible)
        Finally
            f.conIsHide = False
            f.conState = AudioForm_StateEnum.Alarms
            LanneLor.My.MyProject.Forms.frmMsgBox.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub J19_CloseAsksAndNoKeepsTheProgramRunning()
        Dim f = TestApp.Main()
        ' A message of the program is still up when the user closes the window.
        showMsg("Smart Bell is in now in Real-Time mode.", 0, "")
        Dim n = TestApp.Dialogs.Count
        f.Close()
        Assert.Contains(TestApp.Dialogs.Skip(n), Function(d) d.StartsWith(f.Text & ":"))
        Assert.True(f.Visible)
        Assert.DoesNotContain(DtProtocol.Rows.Cast(Of DataRow), Function(r) r(pr_Name).ToString = "FormClosing")
    End Sub
End Class
