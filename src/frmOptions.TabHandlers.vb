' Partial form class holding the options window's event handlers: a column of radio buttons
' selects tabs, and each tab's controls write their values into frmMain's con… fields, pSettings
' or My.Settings. Most handlers act only when their control has focus or when AfterNew is True, so
' values set from code while the form fills its controls are not written back as user choices.
' Shared helpers serve several buttons: SelectManuelAlarmFile serves two file pickers, AllOnOff
' serves the all-on and all-off buttons, and CheckLicenceStatus_SUB serves the licence button and
' the import. Messages are picked from two-item arrays by InterfaceLanguage, where 0 is English
' and 1 is Hebrew.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " --- Introduction --- "

#Region "---------------- rbnMenu --------------------"

    Private Sub rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnOther.CheckedChanged, rbnFeedback.CheckedChanged, rbnCleverSign.CheckedChanged, rbnSiren.CheckedChanged, rbnLicense.CheckedChanged, rbnAudioSources.CheckedChanged, rbnLanguage.CheckedChanged, rbnAbout.CheckedChanged
        ' CheckedChanged fires for the button losing its check as well as the one gaining it, so
        ' only the newly checked sender switches the tab. sender is late-bound here.
        If sender.checked() Then
            Select Case sender.name

                Case rbnLanguage.Name
                    Tc1.SelectedTab = tpInterface

                Case rbnLicense.Name
                    Tc1.SelectedTab = tpLicense
                Case rbnAbout.Name
                    Tc1.SelectedTab = tpAbout
                Case rbnOther.Name
                    Tc1.SelectedTab = tpOthers
                Case rbnFeedback.Name
                    Tc1.SelectedTab = tpFeedback
                Case rbnCleverSign.Name
                    Tc1.SelectedTab = tpCleverSign
                Case rbnSiren.Name
                    Tc1.SelectedTab = tpAlarms

                Case rbnAudioSources.Name
                    Tc1.SelectedTab = tpAudioSources
                    ' Under Mono the grid shows its scroll bars while painting, and places them only in a layout.
                    dgAudioSourceEnable.Refresh()
                    dgAudioSourceEnable.PerformLayout()

            End Select
        End If

    End Sub

#End Region


#End Region

#Region "---------------- Interface --------------------"

    Private Sub rbnEY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnEY.CheckedChanged
        ' Checks made while AfterNew is False leave frmMain.conLocation unchanged.
        If AfterNew Then
            If rbnEY.Checked Then
                frmMain.conLocation = PlaceDataByNumber(0)

            End If
        End If


    End Sub

    Private Sub rbnHL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnHL.CheckedChanged
        If AfterNew Then
            If rbnHL.Checked Then
                frmMain.conLocation = PlaceDataByNumber(17)

            End If
        End If

    End Sub

    Private Sub rbnJewishYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnJewishYes.CheckedChanged
        If AfterNew Then
            If rbnJewishYes.Checked Then
                frmMain.conIsJewish = True
            End If
        End If


    End Sub

    Private Sub rbnJewishNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnJewishNo.CheckedChanged
        If AfterNew Then
            If rbnJewishNo.Checked Then
                frmMain.conIsJewish = False
            End If
        End If
    End Sub

#End Region


#Region "---------------- Siren --------------------"

    Private Sub btnSelectManuelAlarmFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectManuelAlarmFile.Click
        SelectManuelAlarmFile(btnSelectManuelAlarmFile.Name)
    End Sub


    ''' <summary>
    ''' Serves both file buttons: btnName chooses the starting folder and which label and pSettings
    ''' field receive the result. Any other name leaves InitialDirectory unset.
    ''' </summary>
    Private Sub SelectManuelAlarmFile(ByVal btnName As String)

        Dim opf As New OpenFileDialog
        Dim copied As Boolean

        With opf
            Select Case btnName
                Case btnSelectManuelAlarmFile.Name
                    .InitialDirectory = MainPath & "Media\".Replace("\", "")
                Case btnAlarmSound.Name
                    .InitialDirectory = MainPath & "Alarms\".Replace("\", "")
            End Select

            .Multiselect = False
            .Filter = "Audio Files(*.MP3;*.SND;*.WAV;*.WMA;*.WMV)|*.MP3;*.SND;*.WAV;*.WMA;*.WMV"

            If .ShowDialog = DialogResult.OK Then

                Dim strDestFile = .FileName.ToLower


                copied = False
                ' Lower-casing both sides makes the in-folder test case-insensitive, and Contains
                ' accepts files in subfolders too.
                If Not strDestFile.Contains(.InitialDirectory.ToLower) Then

                    ' No or Cancel leaves without copying or saving anything. If InterfaceLanguage
                    ' is neither 0 nor 1, no question is asked and the copy goes ahead.
                    Select Case InterfaceLanguage
                        Case 1
                            If MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית המדיה?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.MsgBoxRtlReading) <> MsgBoxResult.Yes Then Exit Sub

                        Case 0
                            If MsgBox("the select file is from another libary. copy to the Media directory ?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub
                    End Select
                    copied = True

                End If

                Dim fi As New System.IO.FileInfo(.FileName)

                If copied Then
                    CopyFileToSelectDir(.FileName, .InitialDirectory)
                End If

                ' Only the bare file name is stored, not the path: picking C:\x\beep.wav stores
                ' beep.wav.
                Select Case btnName
                    Case btnSelectManuelAlarmFile.Name
                        lblManuelAlarmFile.Text = fi.Name
                        pSettings.ManuelFileName = fi.Name
                    Case btnAlarmSound.Name
                        lblAlarmSound.Text = fi.Name
                        pSettings.AlarmSoundFileName = fi.Name
                End Select
            End If

        End With


    End Sub


    ''' <summary>
    ''' The setter keeps btnUserAlarm's image in step with the state: True shows the pause image and
    ''' False shows the play image.
    ''' </summary>
    Private Property prPlay_Or_Stop() As Boolean
        Get
            Return myPlay_Or_Stop
        End Get
        Set(ByVal Value As Boolean)
            myPlay_Or_Stop = Value
            If myPlay_Or_Stop Then
                btnUserAlarm.Image = My.Resources.Z_Pause
            Else
                btnUserAlarm.Image = My.Resources.Z_Play
            End If

        End Set
    End Property
    Private Sub btnUserAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserAlarm.Click

        frmMain.tsbUserAlarm_Click_SUB()

    End Sub

#End Region


#Region "---------------- Other Info --------------------"

    Private Sub lnkCredit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.credits.example/")
    End Sub

    Private Sub lnkUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        Try
            frmMain.CheckForNewVersion()

            ' The notify icon's visibility after the check is read as the result: when it stays
            ' hidden, the user is told there are no updates. Any exception, including an
            ' InterfaceLanguage outside 0..1, is shown as a message box.
            If Not frmMain.NotifyIconNewVersion.Visible Then

                Dim stMsg() As String = {"No updates available", "אין עדכונים זמינים"}
                MsgBox(stMsg(InterfaceLanguage), MsgBoxStyle.OkOnly, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSendFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendFeedback.Click

        Dim stMsg1() As String = {"illegal email address", "כתובת דוא^ל לא חוקית"}

        Dim stMsg2() As String = {"This letter is as last letter", "המכתב זהה למכתב הקודם"}

        Dim stMsg3() As String = {"Feedback has been successfully submitted", "המשוב נשלח בהצלחה"}

        ' Checks run in order: a bad address stops first, then a letter identical in text and
        ' address to the last successfully sent one, and only then is the web service called.
        If Not IsValidEmail(txtMailAddress.Text) Then
            MsgBox(stMsg1(InterfaceLanguage), MsgBoxStyle.OkOnly, txtMailAddress.Text)

        ElseIf LastFeedbackLetter = txtFeedback.Text And LastFeedbackAddress = txtMailAddress.Text Then
            MsgBox(stMsg2(InterfaceLanguage))
        Else
            Try
                Dim tSendMailOk As Boolean
                Dim MailService = New Dordeza234.WS
                tSendMailOk = MailService.SendContactUsMail(txtMailAddress.Text, "support@vendor.example", "Feedback", txtFeedback.Text)
                If tSendMailOk Then
                    MsgBox(stMsg3(InterfaceLanguage))
                    ' Only a letter that was sent is recorded, so a failed one can be sent again.
                    LastFeedbackLetter = txtFeedback.Text
                    LastFeedbackAddress = txtMailAddress.Text
                Else
                    MsgBox("Feedback Failed")
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

    End Sub


    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Any failure to open the document is caught without a message.
            Process.Start(MainPath & "choveret.pdf")

        Catch ex As Exception

        End Try


    End Sub
#End Region

    Private Sub pnlLeft_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeft.Paint

    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click

        Try
            Process.Start(MainPath & "choveret.pdf")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lblAps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkShowSimulationButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSimulationButton.CheckedChanged
        ' No focus test here, so setting the box from code also shows or hides frmMain's button.
        ' Nothing is persisted.
        frmMain.tsbSimulation.Visible = chkShowSimulationButton.Checked

    End Sub

    Private Sub btnCheckLicenceStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckLicenceStatus.Click

        CheckLicenceStatus_SUB()

    End Sub

#Region "Check Licence Status"

    ''' <summary>
    ''' Sends a clients-list request, then shows a wait message. The two-second wait starts only
    ''' after the user closes that modal box. The label's text is then shown as the status, so the
    ''' result is whatever the label holds after the wait. Ok is never read.
    ''' </summary>
    Public Sub CheckLicenceStatus_SUB()

        Dim Ok As Boolean = True

        frmMain.ClientStatus1.clients_List_request()
        Dim stMsg() As String = {"wait 2 seconds", "המתן מספר שניות"}
        MsgBox(stMsg(InterfaceLanguage))
        Wait_Seconds(2)
        MsgBox(frmMain.ucMain1.lblStatus.Text, MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading)


    End Sub

#End Region


    Private Sub rbnKindIA_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        ' Focused And Checked lets only a user's click change the control kind and save
        ' My.Settings; checks set from code pass by.
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "SerialPort"
            My.Settings.Save()
        End If

    End Sub

    Private Sub rbnKindAdam_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "ADAM"
            My.Settings.Save()
        End If

    End Sub

    Private Sub rbnKindNothing_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        ' Runs on every change, focused or not: the controller panel is disabled and the
        ' relay-count combo and its label are shown exactly when the virtual kind is checked.
        pnlSelectRc.Enabled = Not rbnKindVirtual.Checked
        cmbRelaysCount.Visible = rbnKindVirtual.Checked
        lblRelays.Visible = rbnKindVirtual.Checked
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "Virtual"
            My.Settings.Save()
        End If

    End Sub

    Private Sub rbnIAHAL_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "IAHAL"
            My.Settings.Save()
        End If

    End Sub

    Private Sub btnTeamViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeamViewer.Click
        Dim pr As System.Diagnostics.Process


        Try
            Dim tasks() As Process = Process.GetProcesses
            ' Every running process whose lower-cased name contains the text is ended before the
            ' launch. The first exception shows the message and leaves without starting anything.
            For Each t As Process In tasks


                If t.ProcessName.ToLower.Contains("teamviewer") Then
                    t.Kill()


                End If
            Next

        Catch ex As Exception
            Dim stMsg() As String = {"If Team Viewer already working, close it and try again",
                                 "אם טים ויואר כבר עובד, סגור אותו ונסה שנית"}

            MsgBox(stMsg(InterfaceLanguage))
            Exit Sub

        End Try

        pr = New Process

        Try

            ' Started from the program folder, so a missing file raises an exception that the
            ' Catch below reports.
            pr.StartInfo.FileName = (MainPath & "TeamViewerQS_he.exe")

            pr.Start()


        Catch ex As Exception
            ' Nothing started, so nothing to kill: the file's name and the reason are shown.
            MsgBox(pr.StartInfo.FileName & vbNewLine & ex.Message)

        End Try

    End Sub

    Private Sub BtnOK_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnOK.MouseUp
    End Sub

    Private Sub tpCleverSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpCleverSign.Click


    End Sub

    Private Sub btnProspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProspect.Click
        Dim pr As System.Diagnostics.Process
        pr = New Process

        Try

            pr.StartInfo.FileName = (MainPath & "CleverSign.pdf")

            pr.Start()


        Catch ex As Exception
            ' Nothing started, so nothing to kill: the file's name and the reason are shown.
            MsgBox(pr.StartInfo.FileName & vbNewLine & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Handles PictureBox1.Click too, so a picture click runs this and the empty PictureBox1_Click.
    ''' </summary>
    Private Sub btnCleverSignWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCleverSignWebSite.Click, PictureBox1.Click

        Try


            Process.Start("http://www.product.example")

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

#Region "Choose alarm source"

    Private Sub tpAlarms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpAlarms.Click

    End Sub


    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Process.Start("http://www.oref.org.il/1096-he/Pakar.aspx")
    End Sub

    Private Sub rbnCheck_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnDontCheck.CheckedChanged, rbnCheckTestWeb.CheckedChanged, rbnCheckOrefWeb.CheckedChanged
        ' Only a focused, checked button writes. conCheckWebState becomes Oref, Test or None, and
        ' the test-address box is enabled only for Test.
        If rbn.Checked And rbn.Focused Then

            Select Case rbn.Name

                Case rbnCheckOrefWeb.Name
                    frmMain.conCheckWebState = "Oref"
                    txtTestAddress.Enabled = False

                Case rbnCheckTestWeb.Name
                    txtTestAddress.Enabled = True
                    frmMain.conCheckWebState = "Test"
                Case rbnDontCheck.Name
                    frmMain.conCheckWebState = "None"
                    txtTestAddress.Enabled = False

            End Select

        End If

    End Sub


#End Region

    Private Sub btnPlaySiren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlaySiren.Click
        ' This writes the backing field directly, not prPlay_Or_Stop, so btnUserAlarm's image does
        ' not change here. Play_Or_Stop_Sub receives the toggled state: the first click plays.
        myPlay_Or_Stop = Not myPlay_Or_Stop
        Play_Or_Stop_Sub(myPlay_Or_Stop, btnPlaySiren.Name)
    End Sub


    Private Sub btnAlarmSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmSound.Click
        SelectManuelAlarmFile(btnAlarmSound.Name)
    End Sub

#Region "txtTest Changed"

    Private Sub txtTestAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTestAddress.TextChanged
        ' Focus gate: text loaded from code is not written back to pSettings.
        If txtTestAddress.Focused Then
            pSettings.AlarmTestAddress = txtTestAddress.Text
        End If

    End Sub

    Private Sub txtAreaAlarmStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAreaAlarmStr.TextChanged

        ' Empty text is ignored, so clearing the box keeps the previous area name. There is no
        ' focus test, so text set from code is also applied.
        If txtAreaAlarmStr.Text <> "" Then frmMain.conAlarmAreaName = txtAreaAlarmStr.Text

    End Sub


    Private Sub cmbYishuvim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYishuvim.SelectedIndexChanged
        If cmbYishuvim.Focused Then
            ' Stores the displayed text, not the index.
            pSettings.AlarmYishuv = cmbYishuvim.Text
        End If
    End Sub


#End Region

    Private Sub chkInternet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInternet.CheckedChanged
        ' Only a user's change updates the connection flag.
        If chkInternet.Focused Then frmMain.conInternetConnection = chkInternet.Checked

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim opf As New OpenFileDialog
        Dim MyName As String
        Dim fi As System.IO.FileInfo

        With opf
            ' Every backslash is removed from MainPath for the starting folder.
            .InitialDirectory = MainPath.Replace("\", "")

            .Multiselect = False
            .Filter = "ttt Files(*.ttt)|*.ttt"


            If .ShowDialog = DialogResult.OK Then
                MyName = .FileName
                fi = New System.IO.FileInfo(.FileName)
                ' Exact, case-sensitive equality of the chosen file's folder with InitialDirectory
                ' decides whether to offer a copy, unlike the case-insensitive Contains test in
                ' SelectManuelAlarmFile.
                If Not fi.Directory.FullName = .InitialDirectory Then

                    Select Case pSettings.InterfaceLanguage

                        Case 1
                            If MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית התוכנה?",
                                       MsgBoxStyle.YesNoCancel + MsgBoxStyle.MsgBoxRtlReading) <> MsgBoxResult.Yes Then
                                Exit Sub
                            End If

                        Case 0
                            If MsgBox("the select file is from another libary. copy to the main directory ?",
                                          MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                                Exit Sub
                            End If
                    End Select

                    CopyFileToSelectDir(.FileName, .InitialDirectory)

                End If
            End If

            ' Runs whether the dialog was accepted or cancelled, but not after No or Cancel at the
            ' copy question, which leaves the Sub first.
            CheckLicenceStatus_SUB()
        End With

    End Sub


#Region "Choose protocol"

    Private Sub lblOthers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOthers.Click

    End Sub


    Private Sub lblOthers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOthers.DoubleClick
        ' Modal: this handler waits until the protocol form closes.
        frmProtocol.ShowDialog()
    End Sub

    Private Sub btnShowDrives_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDrives.Click

        Dim myDrives() = System.IO.DriveInfo.GetDrives()
        Dim myDrive As System.IO.DriveInfo
        ' n starts at -1 and is raised before use, so drives are numbered from 0 in the order
        ' GetDrives returns them.
        Dim n As Short = -1
        Dim ret As String = ""


        ret &= "WindowsID: " & frmMain.sc1.GetWindowsID()

        For Each myDrive In myDrives
            n += 1

            Dim bTrue As Boolean = True
            If bTrue Then
                Try
                    ' The line break is added before the call, so a drive whose serial code throws
                    ' leaves an empty line. For example, two readable drives give WindowsID, then
                    ' Drive: 0 with its code, then Drive: 1 with its code.
                    ret &= vbCrLf
                    Dim s = frmMain.sc1.GetSerialCode(n)
                    ret &= "Drive: " & n.ToString & " " & s

                Catch ex As Exception

                End Try

            End If
        Next

        ' The whole report is put on the clipboard and also shown.
        Clipboard.Clear()
        Clipboard.SetText(ret)
        showMsg(ret, 0, "All Drives")

    End Sub

    Private Sub chkDryContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDryContact.CheckedChanged

        ' Only a user's change updates frmMain.conDryContact.
        If chkDryContact.Focused Then frmMain.conDryContact = chkDryContact.Checked

    End Sub

    Private Sub chkPowerAddressControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPowerAddressControl.CheckedChanged
        ' Only a user's change updates frmMain.conPA_Control.
        If chkPowerAddressControl.Focused Then frmMain.conPA_Control = chkPowerAddressControl.Checked

    End Sub

    Private Sub txtIpAddress_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIpAddress.KeyUp

    End Sub

    Private Sub txtIpAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIpAddress.TextChanged

    End Sub

    Private Sub rbnCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkShowPublishBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPublishBtn.CheckedChanged
        If chkShowPublishBtn.Focused Then
            ' Visibility and the saved setting are changed together, and only on a user's change.
            frmMain.tsbPublish.Visible = chkShowPublishBtn.Checked
            pSettings.ShowPublishBtn = chkShowPublishBtn.Checked
        End If

    End Sub

    Private Sub pnlRcData0_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRcData0.Paint

    End Sub

    Private Sub btnTestIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestIP.Click

        Dim i As Short = lstIpAddresses.SelectedIndex
        ' Right after IAHAL is chosen nothing is listed yet: the address is listed and selected as the
        ' first controller, as when Options opens with IAHAL.
        If i < 0 And lstIpAddresses.Items.Count = 0 Then
            lstIpAddresses.Items.Add(txtIpAddress.Text)
            lstIpAddresses.SelectedIndex = 0
            i = 0
        End If

        ' SetDataForRc returns "OK" on success and otherwise text that is shown as is. With an
        ' entry selected, the typed address is tested for that slot and on success replaces its
        ' list item and pSettings.IpAddress entry.
        Dim dRc = frmMain.ucMain1.SetDataForRc(txtIpAddress.Text, i)


        If dRc = "OK" Then
            ' cIaWeb1 is indexed the same way as lstIpAddresses, so slot i holds the controller
            ' for list item i.
            txtRcModel.Text = cIaWeb1(i).prModel
            pSettings.IpAddress(i) = txtIpAddress.Text
            lstIpAddresses.Items(i) = txtIpAddress.Text

        Else
            MsgBox(dRc)

        End If


    End Sub


    Private Sub AllOnOff(ByVal value As Boolean)

        Try
            ' Dispatches by the saved control kind. Virtual and any unknown kind do nothing, and
            ' IAHAL does nothing without a selected list entry. Exceptions from the devices are
            ' shown rather than thrown.
            Select Case My.Settings.Control_Kind
                Case Is = "SerialPort"
                    cIA1.Reset(value)
                Case Is = "ADAM"
                    cAdam1.Reset(value)
                Case Is = "IAHAL"
                    Dim rcIndex As Short = lstIpAddresses.SelectedIndex
                    If rcIndex >= 0 Then cIaWeb1(rcIndex).Reset(value)
                Case Is = "Virtual"
            End Select

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub btnAllOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOn.Click
        AllOnOff(True)


    End Sub

    Private Sub btnAllOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOff.Click
        AllOnOff(False)


    End Sub

    Private Sub cmbRelaysCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRelaysCount.SelectedIndexChanged

        If cmbRelaysCount.Focused Then
            If cmbRelaysCount.SelectedIndex >= 0 Then
                ' Val reads the leading number of the text: "8 relays" gives 8. The same count
                ' goes to the main control and to pSettings.
                frmMain.ucMain1.prRelaysCount = CShort(Val(cmbRelaysCount.Text))
                pSettings.VirtualRelaysCount = CInt(Val(cmbRelaysCount.Text))
            End If
        End If
    End Sub

#Region "Free Mode"

    Private Sub chkFreeLicence_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFreeLicence.CheckedChanged
        ' sender is late-bound. Only a user's click changes the free licence flag.
        If sender.Focused Then
            frmMain.ucMain1.conFreeLicence = chkFreeLicence.Checked
        End If

    End Sub

#End Region


    Private Sub lstIpAddresses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstIpAddresses.SelectedIndexChanged
        Dim i As Short = lstIpAddresses.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, so the fields keep their values. Otherwise
        ' the address, device ID, model and active flag come from the controller at the same
        ' index.
        If i >= 0 Then

            txtIpAddress.Text = lstIpAddresses.Items(i)
            txtSerialCode.Text = cIaWeb1(i).prDeviceID
            txtRcModel.Text = cIaWeb1(i).prModel
            chkIpActiv.Checked = cIaWeb1(i).prActiv

        End If

    End Sub

    Private Sub chkOnJumper_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnJumper.CheckStateChanged

        ' The caption follows all three check states every time, even when set from code.
        Select Case chkOnJumper.CheckState
            Case CheckState.Checked
                chkOnJumper.Text = "On Jumper ON - All On"
            Case CheckState.Unchecked
                chkOnJumper.Text = "On Jumper OFF - All On"
            Case CheckState.Indeterminate
                chkOnJumper.Text = "Ignore Jumper"
        End Select

        ' Only a user's change writes the setting: Checked gives All_On, Unchecked gives All_Off
        ' and Indeterminate gives Ignore.
        If chkOnJumper.Focused Then
            Select Case chkOnJumper.CheckState
                Case CheckState.Checked
                    pSettings.OnJumper = "All_On"
                Case CheckState.Unchecked
                    pSettings.OnJumper = "All_Off"
                Case CheckState.Indeterminate
                    pSettings.OnJumper = "Ignore"
            End Select
        End If

    End Sub

    Private Sub btnPackages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPackages.Click
        ' The options form is hidden while the packages form is modal and topmost, and comes back
        ' after it closes.
        Me.Hide()
        frmEditPackages.TopMost = True

        frmEditPackages.ShowDialog()

        Me.Show()

    End Sub

#End Region

End Class
