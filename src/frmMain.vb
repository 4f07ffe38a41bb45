' Runs the main window of a bell-scheduling program. At start it loads settings and data tables,
' hosts a ucMain control and keeps one audio state (bell, microphone, emergency, user alarm,
' directory music, siren, stand-by); the setter for that state updates toolbar buttons, relay
' outputs and playing clips. A licence check tries machine-derived client codes against
' ClientStatus1 and passes the resulting status string to conClientStatus, which drives tray
' balloons, a trial countdown and the offer-licence dialog. Timers repeat that check, count trial
' ticks, poll a web alert feed to enter and leave the siren state, and react when the shared
' update indexes grow. Many con-prefixed properties write straight through to pSettings.
Imports Microsoft.Win32
Imports System.Net
Imports System.IO
Imports CSS
Imports cls_Check_Client_Status
Public Class frmMain

    ''' <summary>
    ''' Set by the siren feed poll. It becomes True when a download result could be read, and False
    ''' when it could not be read or when the previous download was still running at poll time.
    ''' </summary>
    Friend SirenInternetConnection As Boolean = False
    ''' <summary>
    ''' Fetches the alert-feed address once. The completion handler replaces
    ''' pSettings.WebOrefAddress with the result and then disposes this client.
    ''' </summary>
    Dim webClientWebOrefAddress As New WebClient
    ''' <summary>
    ''' Polled by tmrCheckSiren_Tick. It is reused for every poll, so a new download starts only
    ''' when the previous one has finished.
    ''' </summary>
    Dim webClientSiren As New WebClient
    ''' <summary>
    ''' When True, frmMain_FormClosing skips its confirmation and its save steps. Restart sets it so
    ''' the restart is not blocked by the prompt.
    ''' </summary>
    Dim ForceExit As Boolean = False
    ''' <summary>
    ''' Backing field of conAudioState. Its value also indexes bsp, CountName and CountNameHeb, so
    ''' it stays within the enum range those arrays cover.
    ''' </summary>
    Private myAudioState As Byte = AudioStateEnum.StandBy

    ''' <summary>
    ''' The warning tray icon is disposed on close so that it does not stay in the notification area
    ''' after the process ends.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        NotifyIconWarning.Dispose()
    End Sub

    ''' <summary>
    ''' Called when ClientStatus1 raises Clients_List_Downloaded. The licence check runs only if the
    ''' list actually arrived. The offer form is forced only while no licence request has been sent
    ''' yet.
    ''' </summary>
    Private Sub Clients_List_Downloaded_Sub()
        If ClientStatus1.prClientsListDownloaded Then
            CheckClientStatus(Not (conRequest_Sended))
        End If
    End Sub
    ''' <summary>
    ''' Tries candidate client codes in a fixed order and stops at the first one that chkStatus
    ''' reports as anything other than Status_Unregistered. ClientCode slots 0 to 2 hold the three
    ''' sc1 values, slot 3 holds per-drive CPU plus serial codes, slot 4 holds the "Wn_" Windows
    ''' code and slot 5 holds the "AT_" settings code. If every code is unregistered, prClientId
    ''' falls back to the first stored code of 7 or more characters. The final status is then passed
    ''' to conClientStatus.
    ''' </summary>
    Public Sub CheckClientStatus(ByVal bShow_Offer_Licence_Form As Boolean)
        Const Cant_Get_Info As Short = -1
        Dim Drives() As DriveInfo = DriveInfo.GetDrives()
        Dim Drive As DriveInfo
        ' Starts at -1 so that the first increment in the drive loop asks sc1.GetSerialCode for
        ' index 0.
        Dim SerialCode_Index As Short = Cant_Get_Info
        Dim SerialCode As String = ""
        Dim Ap_Status As String = "Status_Unregistered"
        Dim CPU_ID As String = sc1.Get_ProcessorId()
        Dim Main_Key_Short As String
        Dim DaysToExpire As Short = 0
        Main_Key_Short = "PC_"
        Dim IndexOfClientCode As Short = 0
        ' The first three candidates each use "PC_" followed by the sc1 value for index 1, 2 or 3.
        ' A later candidate is built only when the earlier ones came back unregistered.
        ClientCode(IndexOfClientCode) = Main_Key_Short & sc1.GetMacAddress_codeproject_com_Questions_505957(1)
        Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
        If Ap_Status <> "Status_Unregistered" Then
            prClientId = ClientCode(IndexOfClientCode)
        Else
            IndexOfClientCode = IndexOfClientCode + 1
            ClientCode(IndexOfClientCode) = Main_Key_Short & sc1.GetMacAddress_codeproject_com_Questions_505957(2)
            Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
            If Ap_Status <> "Status_Unregistered" Then
                prClientId = ClientCode(IndexOfClientCode)
            Else
                IndexOfClientCode = IndexOfClientCode + 1
                ClientCode(IndexOfClientCode) = Main_Key_Short & sc1.GetMacAddress_codeproject_com_Questions_505957(3)
                Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                If Ap_Status <> "Status_Unregistered" Then
                    prClientId = ClientCode(IndexOfClientCode)
                Else
                    IndexOfClientCode = IndexOfClientCode + 1
                    ' The loop runs once per drive that DriveInfo reports, but it uses only the
                    ' loop count as the serial index. Every drive writes into the same ClientCode
                    ' slot, so after the loop that slot holds the last usable code.
                    For Each Drive In Drives
                        SerialCode_Index = SerialCode_Index + 1
                        SerialCode = sc1.GetSerialCode(SerialCode_Index).Trim
                        Select Case SerialCode
                            ' Serial codes that are empty or equal to "_Error" are skipped without
                            ' building a candidate.
                            Case "_Error", ""

                            Case Else
                                ' Serial codes shorter than 6 characters are also skipped. For
                                ' example, "ABC12" is ignored, while "ABC123" gives "PC_" plus
                                ' CPU_ID plus "ABC123".
                                If SerialCode.Length >= 6 Then
                                    ClientCode(IndexOfClientCode) = Main_Key_Short & CPU_ID & SerialCode
                                    Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                                    If Ap_Status <> "Status_Unregistered" Then
                                        prClientId = ClientCode(IndexOfClientCode)
                                        ' GoTo StatusFound skips all later candidates and the
                                        ' unregistered fallback, so the matching code stays as
                                        ' prClientId.
                                        GoTo StatusFound
                                    End If
                                End If
                        End Select
                    Next

                    IndexOfClientCode = IndexOfClientCode + 1

                    ClientCode(IndexOfClientCode) = Main_Key_Short & sc1.GetWindowsID().Trim()
                    ' The "Wn_" prefix is placed in front of "PC_", which gives "Wn_PC_" followed
                    ' by the Windows id. That prefix alone is 6 characters, so the length test
                    ' below passes only if the id is not empty.
                    ClientCode(IndexOfClientCode) = "Wn_" & ClientCode(IndexOfClientCode)
                    If ClientCode(IndexOfClientCode).Trim.Length > 6 Then
                        Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                        If Ap_Status <> "Status_Unregistered" Then
                            prClientId = ClientCode(IndexOfClientCode)
                            GoTo StatusFound
                        End If
                    End If
                    IndexOfClientCode = IndexOfClientCode + 1
                    ' The last candidate comes from the stored pSettings.ClientID and gets an
                    ' "AT_" prefix in front of "PC_".
                    ClientCode(IndexOfClientCode) = Main_Key_Short & pSettings.ClientID
                    ClientCode(IndexOfClientCode) = "AT_" & ClientCode(IndexOfClientCode)
                    Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)

                    If Ap_Status <> "Status_Unregistered" Then
                        prClientId = ClientCode(IndexOfClientCode)
                    Else
                        ' If every candidate is unregistered, the first slot with at least 7
                        ' trimmed characters becomes prClientId. For example, "PC_" plus a
                        ' 4-character value qualifies, and slots left empty are passed over. The
                        ' offer-licence form later shows this id.
                        For i As Short = 0 To ClientCode.Length - 1
                            If ClientCode(i).Trim.Length >= 7 Then
                                prClientId = ClientCode(i)
                                Exit For
                            End If
                        Next

                    End If
                End If
            End If
        End If
' All branches end here. The property call carries DaysToExpire and the show-form flag as property
' arguments, so conClientStatus can build its text, then the window title and status line are
' refreshed.
StatusFound:
        conClientStatus(DaysToExpire, bShow_Offer_Licence_Form) = Ap_Status
        SetMeText(ConInterfaceLanguage)
        Exit Sub

    End Sub
    ''' <summary>
    ''' The single audio state of the window. Setting it pushes the value to ucMain1, closes every
    ''' other clip, recomputes the relay outputs and toggles the related toolbar buttons, timers and
    ''' siren window.
    ''' </summary>
    Public Property conAudioState() As Byte
        Get
            Return myAudioState
        End Get
        Set(ByVal value As Byte)
            Try
                myAudioState = value
                ucMain1.conAudioState = myAudioState
                SetMeText(ConInterfaceLanguage)
                Dim i As Short
                ' Closes the clips of bsp slots 0 to 5 except the one whose index equals the new
                ' state, so only the clip for the current state can keep playing.
                For i = 0 To 5
                    If i <> myAudioState Then
                        bsp(i).CloseClip()
                    End If
                Next
                Try
                    ' In the Bell state the outputs are left as they are. Every other state
                    ' recomputes them from GetOutputs for relay set 0 only, because the loop runs
                    ' just s = 0.
                    If myAudioState <> AudioStateEnum.Bell Then
                        For s As Short = 0 To 0
                            Dim Outputs() As Boolean = GetOutputs(myAudioState, ucMain1.prRelaysCount, s, ucMain1.prRelaysOrPackages, ucMain1.prPackageIndex)
                            ucMain1.SetUcRelaysProState(Outputs, s)
                            ucMain1.SetPowerAreas(Outputs, ucMain1.conFreeLicence, s)
                        Next
                        ' In package mode, prPackageIndex is set back to the stored
                        ' pSettings.PackagesIndex after the outputs are applied.
                        If ucMain1.prRelaysOrPackages = State_Package Then
                            ucMain1.prPackageIndex = pSettings.PackagesIndex
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.StackTrace.ToString & ex.Message, , "conAudioState 1")
                End Try

                SetMeText(ConInterfaceLanguage)

                Select Case myAudioState
                    ' Start_Emergency leaves the emergency control running. Entering any other
                    ' state stops it through tsbStop_Click_Sub.
                    Case AudioStateEnum.Start_Emergency

                    Case Else
                        ucMain1.ucEmergency1.tsbStop_Click_Sub()
                End Select
                Select Case myAudioState
                    ' Entering Siren disables the manual alarm and emergency buttons, starts the
                    ' siren clip and shows frmSiren with the alarm area name.
                    Case AudioStateEnum.Siren
                        tsbUserAlarm.Enabled = False
                        tsbEmergency.Enabled = False
                        Play_Or_Stop_Siren_Sub()
                        frmSiren.prArea = conAlarmAreaName
                        frmSiren.Show()
                    Case Else
                        ' Last_Audio_State records every state except Siren, so leaving the siren
                        ' can return to whatever was active before it.
                        Last_Audio_State = myAudioState
                        tsbUserAlarm.Enabled = True
                        tsbEmergency.Enabled = True
                        If frmSiren.Visible Then frmSiren.Close()
                End Select
                Select Case myAudioState
                    Case AudioStateEnum.Bell

                    Case Else

                End Select
                Select Case myAudioState
                    ' In the User_Alarm state tmrUserAlarm runs and its tick sets StandBy.
                    ' Play_Or_Stop_User_Alarm_Sub then sets the timer interval to the clip length,
                    ' so the state ends when the clip ends.
                    Case AudioStateEnum.User_Alarm
                        tsbUserAlarm.Image = My.Resources.Z_Pause
                        tmrUserAlarm.Enabled = True
                    Case Else
                        tsbUserAlarm.Image = My.Resources.Z_Play
                        tmrUserAlarm.Enabled = False
                End Select
                ' The options window, when it is open, mirrors the play or pause image of the
                ' manual alarm button.
                If frm_Options_Visible Then
                    frmOptions.btnUserAlarm.Image = tsbUserAlarm.Image
                End If
                Select Case myAudioState
                    Case AudioStateEnum.Play_Dir
                        tsbPlayDir.Image = My.Resources.TF_Stop
                    Case Else
                        tsbPlayDir.Image = My.Resources.TF_Play
                End Select


            Catch ex As Exception
                MsgBox(ex.StackTrace.ToString & ex.Message, , "conAudioState 2")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Stored in pSettings.Request_Sended. It becomes True once the offer-licence dialog returns
    ''' OK, and while it is False the licence checks force that dialog to appear.
    ''' </summary>
    Public Property conRequest_Sended() As Boolean
        Get
            Return pSettings.Request_Sended
        End Get
        Set(ByVal value As Boolean)
            pSettings.Request_Sended = value
        End Set
    End Property
    ''' <summary>
    ''' The optional DaysToExpire argument is not used by either accessor. Setting the text also
    ''' sets it as the warning icon's balloon text, which SetMeText later copies into the status
    ''' label.
    ''' </summary>
    Public Property conClientStatusText(Optional ByVal DaysToExpire As Single = 0) As String
        Get
            Return myClientStatusText
        End Get
        Set(ByVal value As String)
            myClientStatusText = value
            NotifyIconWarning.BalloonTipText = value
        End Set
    End Property
    ''' <summary>
    ''' Each status string chooses the balloon text, whether the warning icon shows, what status
    ''' ucMain1 receives, whether tmrWarningCounter runs and whether the offer form opens.
    ''' DaysToExpire and bShow_Offer_Licence_Form come in as property arguments from
    ''' CheckClientStatus. Both default when the status is set again without arguments, as
    ''' tmrWarningCounter_Tick does.
    ''' </summary>
    Public Property conClientStatus(Optional ByVal DaysToExpire As Single = 0, Optional ByVal bShow_Offer_Licence_Form As Boolean = False) As String
        Get
            Return myClientStatus
        End Get
        Set(ByVal value As String)
            myClientStatus = value
            With NotifyIconWarning
                ' Every two-item text array is indexed by ConInterfaceLanguage, where 0 picks the
                ' English text and 1 the other one. A language value above 1 would therefore fall
                ' outside these arrays.
                .BalloonTipTitle = (New String() {"Smart Bell License", "רישיון הצלצול החכם"})(ConInterfaceLanguage)
                Select Case myClientStatus
                    Case "Status_Warning"
                        ' "####.#" shows at most one decimal digit and no leading zero. For
                        ' example, 12.5 shows as "12.5" and 0.5 as ".5".
                        conClientStatusText() = (New String() {"The License is about to expire in ", "הרישיון עומד לפוג בעוד "})(ConInterfaceLanguage) & Format(DaysToExpire, "####.#") & (New String() {" Days", " ימים"})(ConInterfaceLanguage)
                        NotifyIconWarning.ShowBalloonTip(10000)
                        NotifyIconWarning.Visible = True
                        ucMain1.conClientStatus = "Status_On"
                        tmrWarningCounter.Enabled = False

                    Case "Time_Limited"
                        conClientStatusText() = (New String() {"The License is valid for ", "הרישיון בתוקף עוד "})(ConInterfaceLanguage) & Format(DaysToExpire, "####.#") & (New String() {" Days", " ימים"})(ConInterfaceLanguage)
                        ucMain1.conClientStatus = "Status_On"
                        tmrWarningCounter.Enabled = False

                    Case "Status_On"
                        conClientStatusText() = (New String() {"The License is valid ", "הרישיון פעיל"})(ConInterfaceLanguage)
                        NotifyIconWarning.Visible = False
                        ucMain1.conClientStatus = "Status_On"
                        tmrWarningCounter.Enabled = False
                    Case "Status_Off"
                        conClientStatusText() = (New String() {"The License expired ", "תוקף הרישיון פג"})(ConInterfaceLanguage)
                        NotifyIconWarning.ShowBalloonTip(10000)
                        NotifyIconWarning.Visible = True
                        ucMain1.conClientStatus = "Status_Off"
                        Show_Offer_Licence_Form("Status_Off")
                        tmrWarningCounter.Enabled = False
                    ' Status_No_File switches ucMain1 off and opens the offer form. It also starts
                    ' the warning counter, as the unregistered trial does.
                    Case "Status_No_File"
                        conClientStatusText() = (New String() {"There is not a file of data of customer", "אין קובץ נתוני לקוח"})(ConInterfaceLanguage)
                        .ShowBalloonTip(10000)
                        .Visible = True
                        ucMain1.conClientStatus = "Status_Off"
                        Show_Offer_Licence_Form("Status_No_File")
                        tmrWarningCounter.Enabled = True
                    Case "Status_Unregistered"
                        ' Unregistered use is a 7-day trial measured by pSettings.WarningCounter,
                        ' which tmrWarningCounter_Tick raises by one per tick. For example, a
                        ' counter of 1440 gives 7 − 1440/60/24 = 6 days left, and 5040 gives 3.5.
                        tmrWarningCounter.Enabled = True
                        DaysToExpire = 7 - (pSettings.WarningCounter / 60 / 24)
                        Dim Plus As Boolean = DaysToExpire > 0
                        Dim strDayss As String
                        If Plus Then
                            strDayss = (New String() {"Temporary use will end in ", "השימוש הזמני עומד להסתיים בעוד "})(ConInterfaceLanguage)
                        Else
                            strDayss = (New String() {"Temporary was ended before ", "השימוש הזמני הסתיים לפני "})(ConInterfaceLanguage)
                            ' Once the counter passes 7 days, DaysToExpire turns negative. It is
                            ' flipped to a positive number so the "ended before" text reads as a
                            ' count of days.
                            DaysToExpire = -DaysToExpire
                        End If
                        Dim strDays As String = (New String() {" Days", " ימים"})(ConInterfaceLanguage)

                        ucMain1.conClientStatus = "Status_On"
                        conClientStatusText() = strDayss & Format(DaysToExpire, "####.0") & strDays
                        NotifyIconWarning.ShowBalloonTip(10000)
                        NotifyIconWarning.Visible = True
                        ' Above 60 × 24 × 7 = 10080 counts the counter stops and ucMain1 is
                        ' switched off. Up to and including 10080 the trial keeps ucMain1 on.
                        If pSettings.WarningCounter > 60 * 24 * 7 Then
                            tmrWarningCounter.Enabled = False
                            ucMain1.conClientStatus = "Status_Off"
                        Else
                            ucMain1.conClientStatus = "Status_On"
                        End If
                        ' The offer form is forced while no request has been sent, or whenever the
                        ' caller asks for it.
                        If Not pSettings.Request_Sended Or bShow_Offer_Licence_Form Then
                            Show_Offer_Licence_Form("Status_Unregistered")
                        End If
                End Select
            End With

        End Set
    End Property
    ''' <summary>
    ''' Same candidate search as the single-argument overload, but with its own five-slot array,
    ''' only the sc1 values for indexes 1 and 2, and no "Wn_" or "AT_" prefixes. PfixCl is empty, so
    ''' it adds nothing. When Free_Licence is True the search is skipped and the status is simply
    ''' Status_On with 0 days.
    ''' </summary>
    Public Sub CheckClientStatus(ByVal bShow_Offer_Licence_Form As Boolean, Free_Licence As Boolean)
        Dim DaysToExpire As Short = 0
        Dim Ap_Status As String = "Status_Unregistered"

        If Free_Licence Then
            Ap_Status = "Status_On"
        Else
            Dim Drives() As DriveInfo = DriveInfo.GetDrives()
            Const Cant_Get_Info As Short = -1
            Dim Drive As DriveInfo
            Dim SerialCode_Index As Short = Cant_Get_Info
            Dim SerialCode As String = ""
            Dim CPU_ID As String = sc1.Get_ProcessorId()
            ' Five slots match the five candidates built below: two sc1 values (slots 0 and 1),
            ' the drive codes (slot 2), the Windows code (slot 3) and the settings code (slot 4).
            Dim ClientCode() As String = {"", "", "", "", ""}
            Dim prefix As String = ""
            Dim PfixCl As String = ""
            prefix = "PC_"
            Dim IndexOfClientCode As Short = 0
            ClientCode(IndexOfClientCode) = prefix & sc1.GetMacAddress_codeproject_com_Questions_505957(1)
            ClientCode(IndexOfClientCode) = PfixCl & ClientCode(IndexOfClientCode)
            Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
            If Ap_Status <> "Status_Unregistered" Then
                prClientId = ClientCode(IndexOfClientCode)
            Else
                IndexOfClientCode = IndexOfClientCode + 1
                ClientCode(IndexOfClientCode) = prefix & sc1.GetMacAddress_codeproject_com_Questions_505957(2)
                ClientCode(IndexOfClientCode) = PfixCl & ClientCode(IndexOfClientCode)
                Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                If Ap_Status <> "Status_Unregistered" Then
                    prClientId = ClientCode(IndexOfClientCode)
                Else
                    IndexOfClientCode = IndexOfClientCode + 1
                    For Each Drive In Drives
                        SerialCode_Index = SerialCode_Index + 1
                        SerialCode = sc1.GetSerialCode(SerialCode_Index).Trim
                        Select Case SerialCode
                            Case "_Error", ""

                            Case Else
                                If SerialCode.Length >= 6 Then
                                    ClientCode(IndexOfClientCode) = prefix & CPU_ID & SerialCode
                                    ClientCode(IndexOfClientCode) = PfixCl & ClientCode(IndexOfClientCode)
                                    Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                                    If Ap_Status <> "Status_Unregistered" Then
                                        prClientId = ClientCode(IndexOfClientCode)
                                        GoTo StatusFound
                                    End If
                                End If
                        End Select
                    Next

                    IndexOfClientCode = IndexOfClientCode + 1
                    ClientCode(IndexOfClientCode) = prefix & sc1.GetWindowsID().Trim()
                    ClientCode(IndexOfClientCode) = PfixCl & ClientCode(IndexOfClientCode)
                    ' Here the Windows code has only the "PC_" prefix, so it is checked only when
                    ' the id has at least 4 characters (3 + 4 > 6).
                    If ClientCode(IndexOfClientCode).Trim.Length > 6 Then
                        Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)
                        If Ap_Status <> "Status_Unregistered" Then
                            prClientId = ClientCode(IndexOfClientCode)
                            GoTo StatusFound
                        End If
                    End If
                    IndexOfClientCode = IndexOfClientCode + 1
                    ClientCode(IndexOfClientCode) = prefix & pSettings.ClientID
                    ClientCode(IndexOfClientCode) = PfixCl & ClientCode(IndexOfClientCode)

                    Ap_Status = chkStatus(ClientCode(IndexOfClientCode), DaysToExpire)

                    If Ap_Status <> "Status_Unregistered" Then
                        prClientId = ClientCode(IndexOfClientCode)
                    Else
                        ' Fallback when nothing is registered: prClientId becomes the first slot
                        ' with at least 7 trimmed characters, and unfilled slots are skipped.
                        For i As Short = 0 To ClientCode.Length - 1
                            If ClientCode(i).Trim.Length >= 7 Then
                                prClientId = ClientCode(i)
                                Exit For
                            End If
                        Next

                    End If
                End If
            End If
        End If
StatusFound:
        conClientStatus(DaysToExpire, bShow_Offer_Licence_Form) = Ap_Status
        SetMeText(ConInterfaceLanguage)
    End Sub
    ''' <summary>
    ''' Maps the raw status from ClientStatus1.GetClientStatus to the status strings that
    ''' conClientStatus handles. Only Time_Limited computes DaysToExpire, which is returned ByRef.
    ''' Any raw value not listed stays Status_Unregistered.
    ''' </summary>
    Private Function chkStatus(Code As String, ByRef DaysToExpire As Single) As String
        Dim Last_Checked As Date
        Dim attempts As String = ""
        Dim IsStopped As Boolean
        Dim Date_Limit As Date
        Dim Res As String = ClientStatus1.GetClientStatus(Code, attempts, Date_Limit, Last_Checked, Client_ID, IsStopped)
        Dim Ap_Status As String = "Status_Unregistered"
        Select Case Res
            Case "Status_Forever"
                Ap_Status = "Status_On"
            Case "Status_Off"
                Ap_Status = "Status_Off"
            Case "Time_Limited"
                ' A time-limited licence is Off if its limit date has passed, or if Last_Checked
                ' is not later than the current time. Both dates must lie in the future to count
                ' as valid.
                If Date_Limit < Now Then
                    Ap_Status = "Status_Off"
                ElseIf Last_Checked < Now Then
                    Ap_Status = "Status_Off"
                Else
                    ' DaysToExpire is the smaller of the two remaining spans. For example, if
                    ' TicksToDays gives 10 for the limit and 5 for Last_Checked, DaysToExpire is
                    ' 5. Because 5 is below 7 the result is Status_Warning, while 7 or more gives
                    ' Time_Limited.
                    Dim Days_Limit As Single = TicksToDays(Date_Limit.Ticks - Now.Ticks)
                    Dim Days_Last As Single = TicksToDays(Last_Checked.Ticks - Now.Ticks)
                    DaysToExpire = Days_Limit
                    If Days_Last < DaysToExpire Then DaysToExpire = Days_Last
                    If DaysToExpire < 7 Then
                        Ap_Status = "Status_Warning"
                    Else
                        Ap_Status = "Time_Limited"
                    End If
                End If
            Case "Status_Unregistered"
                Ap_Status = "Status_Unregistered"
            Case "Status_No_File"
                Ap_Status = "Status_No_File"
        End Select
        Return Ap_Status
    End Function
    ''' <summary>
    ''' Turns a period name into MinutesForCheck and sets the tmrCheckStatus interval to that many
    ''' minutes in milliseconds. For example, "Three_Hours" gives 180 minutes and an interval of 180
    ''' × 60 × 1000 = 10,800,000. An unknown name keeps the previous MinutesForCheck.
    ''' </summary>
    Public Property prCheckStatusPeriod() As String
        Get
            Return myCheckStatusPeriod
        End Get
        Set(ByVal value As String)
            myCheckStatusPeriod = value
            Select Case myCheckStatusPeriod

                Case "One Minute"
                    MinutesForCheck = 1
                Case "One Hour"
                    MinutesForCheck = 60
                Case "Three_Hours"
                    MinutesForCheck = 60 * 3
                Case "One Day"
                    MinutesForCheck = 60 * 24
                Case "One Week"
                    MinutesForCheck = 60 * 24 * 7
                Case "One Month"
                    MinutesForCheck = 60 * 24 * 30
            End Select
            tmrCheckStatus.Interval = MinutesForCheck * 60 * 1000
        End Set
    End Property
    Public Property prClientId() As String
        Get
            Return myClientID
        End Get
        Set(ByVal sValue As String)
            myClientID = sValue
        End Set
    End Property
    ''' <summary>
    ''' Keeps SelDllClock and the stored pSettings.Clock equal.
    ''' </summary>
    Public Property conClock() As Byte
        Get
            Return SelDllClock
        End Get
        Set(ByVal value As Byte)

            SelDllClock = value
            pSettings.Clock = SelDllClock

        End Set
    End Property

    ''' <summary>
    ''' Changing the stage rebuilds the state label text through SetLblStateText.
    ''' </summary>
    Public Property conLicense_Stage() As Byte
        Get
            Return myLicense_Stage
        End Get
        Set(ByVal nValue As Byte)
            myLicense_Stage = nValue
            SetLblStateText()
        End Set
    End Property
    ''' <summary>
    ''' If no place has been set (HebName is Nothing), the getter falls back to PlaceDataByNumber(0)
    ''' and keeps it. Setting a place stores its name and region in pSettings and passes it to
    ''' ucMain1.
    ''' </summary>
    Public Property conLocation() As PlaceProperties
        Get
            If myLocation.HebName = Nothing Then
                myLocation = PlaceDataByNumber(0)
            End If
            Return myLocation
        End Get
        Set(ByVal nValue As PlaceProperties)
            myLocation = nValue
            With pSettings
                .PlaceName = myLocation.HebName
                .Region = myLocation.sRegion
            End With
            ucMain1.conPlace = myLocation
            SetLblStateText()
        End Set
    End Property

    ''' <summary>
    ''' Stored in pSettings.Is_Jewish. The Hebrew and civil radio buttons on the monthly calendar
    ''' are shown only when this is True. False also checks the civil button and forces the Civil
    ''' calendar type, while True leaves the calendar type unchanged.
    ''' </summary>
    Public Property conIsJewish() As Boolean
        Get
            Return pSettings.Is_Jewish
        End Get
        Set(ByVal value As Boolean)
            pSettings.Is_Jewish = value
            With ucMain1.ucMonthlyCal1
                .rbnHebrw.Visible = value
                .rbnCivil.Visible = value
                .rbnCivil.Checked = Not value
            End With
            ucMain1.conIsJewish = value

            Select Case value
                Case False
                    ucMain1.conCalendarType = "Civil"
                Case True
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Loads the data tables the window needs at start. The packages, protocol and audio-source
    ''' tables are opened from fixed files under MainPath. The emergency-sounds and holidays tables
    ''' are created empty and saved when their file is missing, so the next start finds them.
    ''' Afterwards it sets the location and refreshes the event tables for the current Hebrew year.
    ''' </summary>
    Private Sub LoadFiles()
        tsbEmergency.Visible = True
        tsbHolidays.Visible = True
        ' The free-alarm allowance is fixed at 150 each time the files are loaded.
        FreeAlarmsCount = 150

        OpenPackagesTable()
        OpenProtocolFile(MainPath & "GeneralData\Protocol.txt")
        OpenAudioSourcesTableFile(MainPath & "GeneralData\AudioSources.dat")


        Dim FileName As String = MainPath & "Emergency Sounds\EmergencySounds.txt"
        If FileExist(FileName) Then
            dtEmergencySounds = OpenEmergencySoundsTable(FileName)
        Else
            dtEmergencySounds = ModEmergencySounds.CreateNewTable("Null")
            SaveSimpleDataTable(MainPath & "Emergency Sounds\EmergencySounds.txt", dtEmergencySounds)
        End If
        dvEmergencySounds = dtEmergencySounds.DefaultView

        FileName = MainPath & "Holidays\" & pSettings.HolidaysFilename
        If FileExist(FileName) Then
            OpenHolidaysNewTable(FileName)
        Else
            dtHolidaysNew = CreateNewHolidaysNewTable("Null")
            Save_Holidays_File()
        End If
        ' The holidays button tooltip shows the holidays file name without its ".hol" or ".Hol"
        ' extension.
        Me.tsbHolidays.ToolTipText = pSettings.HolidaysFilename.Replace(".hol", "").Replace(".Hol", "")
        dvHolidaysNew = dtHolidaysNew.DefaultView
        ' The holidays view is sorted by its Days column.
        dvHolidaysNew.Sort = "Days"


        ' Only two stored place names choose a place here, PlaceDataByNumber 0 and 17. Any other
        ' name keeps the current location, which the conLocation getter defaults to entry 0.
        Select Case pSettings.PlaceName
            Case "ירושלים"
                conLocation = PlaceDataByNumber(0)
            Case "לונדון"
                conLocation = PlaceDataByNumber(17)
        End Select
        ucMain1.ucEmergency1.RefreshBinding()
        ' The Hebrew year of ucMain1's current civil date, in the location's time zone, chooses
        ' which events are loaded by RefreshDtEventsTables.
        Dim HebDate As Hebrew_Date = CivilDateToHebrew_Date(ucMain1.conCivilDate, conLocation.nTimeZone)
        RefreshDtEventsTables(HebDate.Year)
        ucMain1.ucAllTables1.RefreshBinding()
        ucMain1.ucAllTables1.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Writes DtLocations to the location file named in the settings and clears
    ''' LocationTableChanged.
    ''' </summary>
    Public Sub SaveLocationsDt()
        With pSettings
            SaveSimpleDataTable(MainPath & "GeneralData\" & .LocationFileName, DtLocations)
            LocationTableChanged = False
        End With
        LocationTableChanged = False
    End Sub

    ''' <summary>
    ''' A missing file only shows a message and leaves DtLocations as it was. After loading, the two
    ''' columns added by AddColumnToTable are placed in the table before the default view is taken.
    ''' </summary>
    Public Sub OpenLocationsTable(FileName As String)
        If Not FileExist(FileName) Then
            MsgBox("File Not Found" & vbCrLf & FileName)
            Exit Sub
        End If
        OpenSimpleDataTable(FileName, DtLocations)
        AddColumnToTable(DtLocations, "Consider_Height_On_Sunset", GetType(Boolean), False)
        AddColumnToTable(DtLocations, "Candle_Light_Time", GetType(String), False)
        dvLocations = DtLocations.DefaultView
    End Sub


    ''' <summary>
    ''' Hiding moves the program to the tray. It saves the setting only when the value changes,
    ''' switches to real-time (Alarms) mode if it is not already there, and shows NotifyIcon1 in
    ''' place of the window. Showing reverses this without changing the mode.
    ''' </summary>
    Public Property conIsHide() As Boolean
        Get
            Return pSettings.Is_Hide
        End Get
        Set(ByVal value As Boolean)
            If pSettings.Is_Hide <> value Then
                pSettings.Is_Hide = value
                pSettings.SaveSettings()
            End If
            Select Case value
                Case False
                    NotifyIcon1.Visible = False
                    Me.Visible = True
                Case True
                    Select Case conState
                        Case AudioForm_StateEnum.Alarms
                        Case Else
                            conState = AudioForm_StateEnum.Alarms
                            Select Case ConInterfaceLanguage
                                Case 1
                                    showMsg("התוכנה עברה למצב זמן אמת", 1, "")
                                Case 0
                                    showMsg("Smart Bell is in now in Real-Time mode.", 0, "")
                            End Select

                    End Select
                    NotifyIcon1.Visible = True
                    Me.Visible = False
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Turning PA control on sends the stored IP address to ucMain1 for remote controller 0. The
    ''' loop covers only index 0.
    ''' </summary>
    Public Property conPA_Control() As Boolean
        Get
            Return pSettings.PA_Control
        End Get
        Set(ByVal value As Boolean)
            pSettings.PA_Control = value
            If value Then
                For rci As Short = 0 To 0
                    ucMain1.SetDataForRc(pSettings.IpAddress(rci), rci)
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Creates ucMain1 in code, docks it to fill pnlUcAlarms and hides every relay-status tab page
    ''' after the first one.
    ''' </summary>
    Sub New()

        ' This call is required by the windows Form Designer.
        InitializeComponent()
        ucMain1 = New ucMain
        Dim i As Short
        With ucMain1
            .Dock = DockStyle.Fill
            .Visible = True
            pnlUcAlarms.Controls.Add(ucMain1)
            For i = 0 To .tcRelayesStatus.TabPages.Count - 1
                If i > 0 Then
                    .tcRelayesStatus.TabPages(i).Hide()
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Licence service object. Me_Load_Sub configures it and subscribes to its client-list event,
    ''' and chkStatus asks it for each candidate code.
    ''' </summary>
    Friend ClientStatus1 As New ClientStatusRequest

    Friend LastFrmMainState As Byte
    ''' <summary>
    ''' Passed to GetClientStatus on every check and shown in the status line. SetMeText sets it to
    ''' "|||" under a free licence when the interface language is 1.
    ''' </summary>
    Private Client_ID As String = ""
    Private Serial_Code_12_Digit As String
    Friend GateToZmanim As New Gate("Sky_View_Website")
    Private myClientID As String = ""
    Friend myLicense_Stage As Byte = 0
    Friend sc1 As New cSerialCode
    Private myCivilDate As Civil_Date
    Private myLocation As PlaceProperties
    Private myCheckStatusPeriod As String = "One Minute"
    Private ActivateMessage As String
    ''' <summary>
    ''' Number of tmrCheckStatus ticks between licence checks. prCheckStatusPeriod sets it, and it
    ''' starts at 1.
    ''' </summary>
    Private MinutesForCheck As Integer = 1
    Public ucMain1 As ucMain
    Private myClientStatus As String = ""
    Private myClientStatusText As String = ""
    ''' <summary>
    ''' The state that the siren feed and tmrCheckSiren_Tick return to. conAudioState updates it on
    ''' every state except Siren.
    ''' </summary>
    Private Last_Audio_State As Byte = AudioStateEnum.Bell
    ''' <summary>
    ''' Unless ForceExit is set, the user must confirm the shutdown, and answering cancel keeps the
    ''' form open. On confirmation it logs a Close row, saves the protocol file and the settings
    ''' with the current location, hides both tray icons, closes the first clip, disposes every
    ''' cIaWeb1 entry and ends the process with End. Any exception copies the stack trace to the
    ''' clipboard and also ends the process.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If ForceExit = False Then
                If Not showMsgOkCancel((New String() {"Smart Bell will shut down (no bell sounds will be heard)." & vbNewLine & _
                        "To leave the program running in the background press Minimize instead.", _
                        "התכנה תיסגר ולא ישמעו צלצולים" & vbNewLine & _
                        "על מנת להשאירה עובדת ניתן ללחוץ על כפתור מזעור"})(ConInterfaceLanguage), ConInterfaceLanguage, Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                WriteProtocolRow(ucMain1.conCivilDate, "Close", "", "FormClosing")
                SaveProtocolFile(MainPath & "GeneralData\Protocol.txt", dtProtocol)

                With pSettings
                    .PlaceName = conLocation.HebName
                    .Region = conLocation.sRegion
                    .SaveSettings()
                End With
                NotifyIconWarning.Visible = False
                NotifyIcon1.Visible = False
                Dim i As Short
                bsp(0).CloseClip()
                For i = 0 To cIaWeb1.Length - 1
                    If Not cIaWeb1(i) Is Nothing Then
                        cIaWeb1(i).Dispose()
                    End If
                Next
                End
            End If
        Catch ex As Exception
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(ex.StackTrace.ToString)
            MsgBox(ex.Message, , "Trace on clipboard")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Runs the full startup with IsFirstLoad True, then reads the shared update indexes so that
    ''' later tmrCheckLastUpdate ticks compare against their current values.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me_Load_Sub(True)
        ReadLastUpdateIndexes()
        SetIcon()
    End Sub
    Private Sub frmMain_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        If Not Me.Visible Then
        Else
            If WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If
        End If
    End Sub
    Private Sub frmMain_MinimumSizeChanged(sender As Object, e As System.EventArgs) Handles Me.MinimumSizeChanged

    End Sub
    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If Not Me.Visible Then

        Else
            If WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns the name of clock mode 0 or 1 in the interface language. Any other value returns an
    ''' empty string.
    ''' </summary>
    Public Function sSummerClockName(ByVal i As Byte) As String
        Dim Ta_Name As String = ""
        If pSettings.InterfaceLanguage <> 1 Then
            If i = 0 Then Ta_Name = "Winter Time"
            If i = 1 Then Ta_Name = "Summer Time"
        Else
            If i = 0 Then Ta_Name = "שעון חורף"
            If i = 1 Then Ta_Name = "שעון קיץ"
        End If
        Return Ta_Name
    End Function

    ''' <summary>
    ''' Startup and reload routine. With IsFirstLoad True (from frmMain_Load) it also starts the
    ''' client-list request, sets the control kind and opens in Alarms mode. With False (from
    ''' tmrCheckLastUpdate_Tick) it restores the stored form state and reopens the events table. Any
    ''' exception copies the stack trace to the clipboard and ends the process.
    ''' </summary>
    Private Sub Me_Load_Sub(ByVal IsFirstLoad As Boolean)
        Try
            bsp(0).prWinInt = Me.Handle.ToInt32

            ' MainPath must be set before LoadFiles and every later path join, because they all
            ' build file names as MainPath plus a relative path.
            MainPath = My.Application.Info.DirectoryPath & "\"
            pSettings.LoadSettingFromFile()

            ucMain1.AfterLoad = False
            ucMain1.ucEvents1.AfterLoad = False
            Dim bAddToAutoRun As Boolean = False
            ' bAddToAutoRun is a local constant False, so this startup-folder block never runs.
            If bAddToAutoRun Then
                Dim Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Dim Org_Path As String = AppDomain.CurrentDomain.BaseDirectory & My.Application.Info.AssemblyName & ".lnk"
                Dim Tar_Path As String = Folder & "\" & My.Application.Info.AssemblyName & ".lnk"
                If Not FileExist(Org_Path) Then
                    File.Move(Org_Path, Tar_Path)
                End If
            End If

            ' The warning counter takes the larger of the value from Read_Warning_Counter and the
            ' one in the settings file, so the trial count never goes below either stored copy.
            Dim wc As Integer = Read_Warning_Counter()
            If wc > pSettings.WarningCounter Then pSettings.WarningCounter = wc
            Me.WindowState = FormWindowState.Maximized

            If IsFirstLoad Then
                ' Configures ClientStatus1 and starts the client-list request. When the list has
                ' downloaded, Clients_List_Downloaded_Sub runs the licence check.
                With ClientStatus1

                    .prWeb_Address = "http://www.school-bells.example/Cl_Alarm_Power.txt"

                    AddHandler .Clients_List_Downloaded, AddressOf Clients_List_Downloaded_Sub
                    .prKey = New Integer(16) {}
                    .prMainPath = MainPath
                    .prLocalFilename = "cl_lst.ttt"

                    .clients_List_request()

                End With
            End If


            ' With automatic selection, a default input language whose English name is "Hebrew
            ' (Israel)" selects language 1, and any other selects 0.
            If pSettings.AutoLanguageSelection Then
                Dim inLangCol As System.Globalization.CultureInfo = System.Windows.Forms.InputLanguage.DefaultInputLanguage.Culture
                Dim InLang As String = inLangCol.EnglishName
                Select Case InLang
                    Case "Hebrew (Israel)"
                        pSettings.InterfaceLanguage = 1
                    Case Else
                        pSettings.InterfaceLanguage = 0
                End Select
            End If
            Me.SetLblStateText()
            LoadFiles()

            ConInterfaceLanguage = pSettings.InterfaceLanguage
            conIsJewish = pSettings.Is_Jewish
            ucMain1.conCalendarType = pSettings.sel_Calendar_Type
            conLicense_Stage = 1
            ' The licence check period is fixed at three hours on every load, whatever period was
            ' stored before.
            prCheckStatusPeriod = "Three_Hours"

            ucMain1.conFreeLicence = My.Settings.Free_Licence

            ' bsp slot 0 is set to start automatically and loop, on the audio device whose index
            ' matches the stored device name.
            With bsp(0)
                .AutoStart = True
                .prIsLoop = True
                .prAudioDeviceIndex = .GetAudioIndexByName(My.Settings.AudioDeviceName)
            End With

            Dim ToMic As Boolean = True
            If Not bsp(0)(ToMic) Then
            End If
            If IsFirstLoad Then
                ucMain1.prControlKind = My.Settings.Control_Kind
                Select Case ucMain1.prControlKind
                    Case Kind_Virtual
                    Case Else
                        conPA_Control = pSettings.PA_Control
                End Select
            End If
            ' A relay count of 0 or above 32 is reset to 32. For example, 40 becomes 32 while 16
            ' stays 16.
            If pSettings.VirtualRelaysCount > 32 Or pSettings.VirtualRelaysCount = 0 Then pSettings.VirtualRelaysCount = 32
            ucMain1.prRelaysCount = pSettings.VirtualRelaysCount
            With ucMain1
                .setLblTimerTexts()
            End With
            If IsFirstLoad Then
                conState = AudioForm_StateEnum.Alarms
            Else
                conState = pSettings.Form_State
            End If
            Dim SelNow As Date = Now
            ' A system year before 1990 ends the program. Only language 1 shows a message before
            ' it does.
            If Now.Year < 1990 Then
                Select Case pSettings.InterfaceLanguage
                    Case 0
                    Case 1
                        MsgBox("Year = " & Now.Year.ToString & "  התאריך מדי מוקדם")
                End Select

                End
            End If
            ' The current time of day is passed as fractional hours. For example, 14:30 becomes
            ' 14.5.
            ucMain1.conCivilDate = CivilDate(SelNow.Year, SelNow.Month, SelNow.Day, SelNow.TimeOfDay.TotalHours)
            If Not IsFirstLoad Then
                dtEvents = Open_Events_Table(ucMain1.ucEvents1.prFileName)
            End If

            ucMain1.ucEvents1.RefreshBinding()
            ucMain1.AfterLoad = True
            pnlUcAlarms.Visible = True
            ' The splitter position, the background colours and the icon are applied only after
            ' ucMain1 has been reloaded.
            ucMain1.SC1.SplitterDistance = pSettings.SplitterDistance
            Me.BackColor = All_BackColor
            pnlUpper.BackColor = All_BackColor
            pnlUcAlarms.BackColor = All_BackColor
            ToolStrip1.BackColor = All_BackColor
            ucMain1.conBackColor = All_BackColor
            SetIcon()

            CheckForNewVersion()


            With bsp(0)
                .prMicIndex = pSettings.MicrophoneIndex
                .prMicOnOff = pSettings.Mic_ON_OFF
                .prMicVolume = pSettings.Mic_Volume
            End With

            SetMicOnOffImage()
            tsbPublish.Visible = pSettings.ShowPublishBtn
            ' Assigning conDryContact also switches ucMain1's dry-contact timer to match the
            ' stored setting.
            conDryContact = pSettings.DryContact
            ucMain1.prRelaysOrPackages = pSettings.Relays_or_Package
            ucMain1.prGroupsIndex = 0
            ucMain1.prPackageIndex = pSettings.PackagesIndex


            WriteProtocolRow(ucMain1.conCivilDate, "Start", "", "Me_Load")
            ucMain1.ucEvents1.AfterLoad = True
        Catch ex As Exception
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(ex.StackTrace.ToString)
            MsgBox(ex.Message, , "Me_Load_Sub")
            End
        End Try
    End Sub
    Friend Sub SetIcon()
        Me.Icon = My.Resources.Smart_alarm_power_s
    End Sub
    ''' <summary>
    ''' Appends the place name in the interface language and the licence stage to a local builder.
    ''' </summary>
    Public Sub SetLblStateText()
        Dim sb As New System.Text.StringBuilder
        Select Case ConInterfaceLanguage
            Case 1
                sb.Append(conLocation.HebName)
            Case 0
                sb.Append(conLocation.EngName)
        End Select
        sb.Append(" / ")
        Select Case conLicense_Stage

            Case 0
                sb.Append(" / Free State")
            Case 1
                sb.Append(" / Premium State")
        End Select
        Select Case ConInterfaceLanguage
            Case 1
            Case 0
        End Select
    End Sub
    ''' <summary>
    ''' Stored in pSettings.Form_State. Each mode sets a matching audio state: Edit, Simulation_Fast
    ''' and Alarms refresh the events binding and go to StandBy, while Emergency goes to
    ''' Start_Emergency. The four mode buttons are then checked and coloured so that only the
    ''' current mode appears pressed.
    ''' </summary>
    Public Property conState() As Byte
        Get
            Return pSettings.Form_State
        End Get
        Set(ByVal value As Byte)
            pSettings.Form_State = value
            Select Case pSettings.Form_State
                Case AudioForm_StateEnum.Edit
                    ucMain1.ucEvents1.RefreshBinding()
                    conAudioState = AudioStateEnum.StandBy
                Case AudioForm_StateEnum.Emergency
                    conAudioState = AudioStateEnum.Start_Emergency
                Case AudioForm_StateEnum.Simulation_Fast, AudioForm_StateEnum.Alarms
                    ucMain1.ucEvents1.RefreshBinding()
                    conAudioState = AudioStateEnum.StandBy
            End Select
            ucMain1.conAudioState = conAudioState
            ucMain1.conState = pSettings.Form_State
            tsbEditState.Checked = pSettings.Form_State = AudioForm_StateEnum.Edit
            tsbSimulation.Checked = pSettings.Form_State = AudioForm_StateEnum.Simulation_Fast
            tsbRealTime.Checked = pSettings.Form_State = AudioForm_StateEnum.Alarms
            tsbEmergency.Checked = pSettings.Form_State = AudioForm_StateEnum.Emergency
            tsbEditState.BackColor = BackColorByChecked(tsbEditState)
            tsbSimulation.BackColor = BackColorByChecked(tsbSimulation)
            tsbRealTime.BackColor = BackColorByChecked(tsbRealTime)
            tsbEmergency.BackColor = BackColorByChecked(tsbEmergency)
            ' In Emergency mode the first tab of ucMain1 is selected.
            If tsbEmergency.Checked Then ucMain1.tc1.SelectedIndex = 0
        End Set
    End Property
    ''' <summary>
    ''' Checked buttons are drawn in gray and unchecked buttons in white smoke, so the active mode
    ''' stands out.
    ''' </summary>
    Private Function BackColorByChecked(ByVal tsb As ToolStripButton) As Color
        Select Case tsb.Checked
            Case False
                Return Color.WhiteSmoke
            Case True
                Return Color.Gray
        End Select
    End Function
    ''' <summary>
    ''' Stores the language and re-applies every visible text. It sets right-to-left layout on
    ''' ucMain1 for language 1 and left-to-right for 0, then passes the value to the other forms and
    ''' to the first audio player.
    ''' </summary>
    Public Property ConInterfaceLanguage() As Byte
        Get
            Return pSettings.InterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            pSettings.InterfaceLanguage = value
            SetInterfaceLanguage(value)
            Select Case pSettings.InterfaceLanguage
                Case 1
                    ucMain1.conRightToLeft = "RightToLeft"
                Case 0
                    ucMain1.conRightToLeft = "LeftToRight"
            End Select

            ucMain1.conInterfaceLanguage = value
            bsp(0).prInterfaceLanguage = value
            frmHolidays.conInterfaceLanguage = value
            frmEditEvent.prInterfaceLanguage = value
            frmEditEmergencySoundEvent.conInterfaceLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' Values above 1 are resolved from the installed UI culture, where any English name containing
    ''' "Hebrew" gives 1 and anything else gives 0. After that, the texts, tooltips, title and dock
    ''' sides are set for language 0 or 1.
    ''' </summary>
    Public Sub SetInterfaceLanguage(ByVal selInterfaceLanguage As Byte)
        If selInterfaceLanguage > 1 Then
            Dim str As String = My.Computer.Info.InstalledUICulture.EnglishName

            If str.Contains("Hebrew") Then
                selInterfaceLanguage = 1
            Else
                selInterfaceLanguage = 0
            End If
        End If

        Dim newDockStyle As DockStyle
        Dim newTextImageRelation As TextImageRelation
        Me.RightToLeftLayout = selInterfaceLanguage = 1
        Select Case selInterfaceLanguage
            Case 1
                tsbEditState.Text = "מצב עריכה"
                tsbSimulation.Text = "זמן מדומה"
                tsbRealTime.Text = "זמן אמת"
                tsbEmergency.Text = "חירום"
                tsbPublish.Text = "שתף"
                tsbRecord.Text = "הקלטה"
                tsb_Mic_ON_OFF.Text = "מיקרופון"
                tsbCutMusic.Text = "מנגינות"

                ToolStrip1.RightToLeft = Windows.Forms.RightToLeft.Yes
                NotifyIconNewVersion.Text = "הצלצול החכם - גירסא חדשה זמינה להורדה"
                NotifyIconNewVersion.BalloonTipTitle = "הצלצול החכם - גירסא "
                NotifyIconNewVersion.BalloonTipText = "לחץ כאן להורדה"
            Case 0
                tsbEditState.Text = "Edit Mode"
                tsbSimulation.Text = "Simulation"
                tsbRealTime.Text = "Real Time"
                tsbEmergency.Text = "Emergency"
                tsbPublish.Text = "Publish"
                tsbRecord.Text = "Record"
                tsbCutMusic.Text = "Cut Music"
                tsb_Mic_ON_OFF.Text = "Microphone"
                ToolStrip1.RightToLeft = Windows.Forms.RightToLeft.No
                NotifyIconNewVersion.Text = "New version available for download"
                NotifyIconNewVersion.BalloonTipTitle = "Smart Alarm Power - Version"
                NotifyIconNewVersion.BalloonTipText = "Click here to download !"
        End Select
        Select Case selInterfaceLanguage
            Case 1
                tsbEditState.ToolTipText = "השעה והתאריך מוקפאים, רק עריכת האירועים אפשרית"
                tsbSimulation.ToolTipText = "השעה והתאריך נקבעים על פי השעון והלוח של התוכנה"
                tsbRealTime.ToolTipText = "השעה והתאריך נקבעים על פי השעון הפנימי של המחשב, ואין אפשרות לשנות אותם"
                tsbEmergency.ToolTipText = "מאפשר השמעת הודעות לזמן חירום"
                tsbPublish.ToolTipText = "פרסם מידע לשאר המשתמשים"
            Case 0
                tsbEditState.ToolTipText = "Enable editing of Events"
                tsbSimulation.ToolTipText = "The time is determined according to the representable clock. The date will determined according to the calendar."
                tsbRealTime.ToolTipText = "The time and the date are determined according to the internal clock of the computer."
                tsbEmergency.ToolTipText = "Allows playback messages for emergency"
                tsbPublish.ToolTipText = "Publish Info"
        End Select
        Select Case selInterfaceLanguage
            Case 1
                ActivateMessage = "בצע אקטיבציה"
                tsbHolidays.Text = "חופשות"
                tsbAdvanceOption.Text = "אפשרויות"
                tsbUserAlarm.Text = "צלצול ידני"

                tsbPlayDir.Text = "תיקייה"
                tsbMusicDirectory.Text = "בחר"
                tsbHelp.Text = "עזרה"
                NotifyIcon1.Text = "הצלצול החכם"
                tsmi1.Text = "הצג"
                tsmi2.Text = "סגור"
            Case 0
                ActivateMessage = "Do Activation"
                tsbHolidays.Text = "Holidays"
                tsbAdvanceOption.Text = "Options"
                tsbUserAlarm.Text = "Alarm"
                NotifyIcon1.Text = "LanneLor"
                tsbPlayDir.Text = "Dir."
                tsbMusicDirectory.Text = "Browse"
                tsmi1.Text = "Show"
                tsmi2.Text = "Close"
                tsbHelp.Text = "Help"
        End Select
        Me.SetMeText(selInterfaceLanguage)
        Select Case selInterfaceLanguage
            Case 1
                newDockStyle = DockStyle.Right
            Case Else
                newDockStyle = DockStyle.Left
        End Select
        ' Every control in the upper panel except ToolStrip1 is docked right for language 1 and
        ' left otherwise, so the panel layout mirrors with the reading direction.
        For Each C As Object In pnlUpper.Controls
            If C.name <> ToolStrip1.Name Then
                C.Dock = newDockStyle
            End If
        Next
        Select Case selInterfaceLanguage
            Case 1
                newTextImageRelation = TextImageRelation.TextBeforeImage
            Case Else
                newTextImageRelation = TextImageRelation.ImageBeforeText
        End Select
        If selInterfaceLanguage = 1 Or selInterfaceLanguage = 5 Then
            tsbAdvanceOption.ToolTipText = "פתח חלון אפשרויות מתקדמות"
            tsbMinimize.ToolTipText = "מזער את התוכנה"
            tsbMinimize.Text = "מזעור"
            tsbUserAlarm.ToolTipText = "צלצול ידני!"
            tsbPlayDir.ToolTipText = "השמע תיקיית אודיו"

        Else
            tsbMinimize.ToolTipText = "Minimize the software"
            tsbMinimize.Text = "Minimize"
            tsbAdvanceOption.ToolTipText = "Open advanced options"
            tsbUserAlarm.ToolTipText = "User Alarm Now!"
            tsbPlayDir.ToolTipText = "Play Audio Directory"
        End If

    End Sub

    Private Sub ShowCalendar()

    End Sub
    ''' <summary>
    ''' Uses the last write time of the main executable as the version date, and falls back to a
    ''' second executable name if the first is missing. SetMeText shows this date in the window
    ''' title.
    ''' </summary>
    Public Function GetCurrentVersionDate() As Date
        Dim FileName As String = ""
        FileName = "LanneLor.exe"

        Dim FileInfo As New System.IO.FileInfo(MainPath & FileName)
        If Not FileInfo.Exists Then
            FileInfo = New System.IO.FileInfo(MainPath & "Smart_Alarms.exe")
        End If
        Return FileInfo.LastWriteTime
    End Function
    ''' <summary>
    ''' Builds the window title and the two-line status label. The label shows the licence balloon
    ''' text, the client id, the audio state name, the four last-update indexes, the control kind
    ''' and holiday information. CountName and CountNameHeb each have seven entries indexed by
    ''' conAudioState, so the state must stay below 7.
    ''' </summary>
    Public Sub SetMeText(ByVal selInterfaceLanguage As Byte)
        Dim CountName() As String = {"Bell", "Microphone", "Emergency_Sound", "User_Alarm", "Play_Dir", "Siren", "Stand by"}
        Dim CountNameHeb() As String = {"פעמון", "מיקרופון", "הודעות חירום", "צלצול ידני", "מוסיקת רקע", "סירנה", "המתנה"}
        Dim Ant As String = ""
        Dim s As String = Ant & FormatDateTime(GetCurrentVersionDate, DateFormat.ShortDate)
        Dim HolidaysInfo As String = GetHolidaysInformation(selInterfaceLanguage)
        Dim txt As String = ""
        Select Case selInterfaceLanguage
            Case 1
                txt = "עם בקרת ערוצים"
                Me.Text = "הצלצול החכם  " & s & " " & txt & " "
                Dim pre As String
                If ucMain1.conFreeLicence Then
                    pre = " רישיון מוגבל"
                    Client_ID = "|||"
                Else
                    pre = ""
                End If

                Dim IaControlStatus As String = ""
                ' With the IAHAL control kind, each non-empty cIaWeb1 entry adds its tab page name
                ' and a status word (active and connected, active with a problem, or inactive). A
                ' second pass then adds each entry's IP and model.
                Select Case ucMain1.prControlKind
                    Case ControlKind_ADEN.ADAM
                    Case ControlKind_ADEN.IAHAL
                        For c As Short = 0 To cIaWeb1.Length - 1
                            If Not cIaWeb1(c) Is Nothing Then
                                IaControlStatus = IaControlStatus & ucMain1.tcRelayesStatus.TabPages(c).Text

                                If cIaWeb1(c).prActiv Then
                                    If cIaWeb1(c).prConnection Then
                                        IaControlStatus = IaControlStatus & " - תקין  , "
                                    Else
                                        IaControlStatus = IaControlStatus & " - בעיה  , "
                                    End If

                                Else
                                    IaControlStatus = IaControlStatus & " - לא פעיל  , "
                                End If
                            End If
                        Next
                        For c As Short = 0 To cIaWeb1.Length - 1
                            If Not cIaWeb1(c) Is Nothing Then
                                IaControlStatus = IaControlStatus & cIaWeb1(c).prIP & "_" & cIaWeb1(c).prModel & "_"
                            End If
                        Next
                    Case ControlKind_ADEN.SerialPort
                End Select
                ucMain1.lblStatus.Text = "סטטוס: " & NotifyIconWarning.BalloonTipText & _
                    ", מספר הלקוח : " & Client_ID.ToString & vbNewLine & _
                    "מצב " & CountNameHeb(conAudioState) & " פרסום אחרון " & LastUpdateIndex.ToString & "," & LastUserAlamIndex.ToString & "," & LastRelaysIndex.ToString & "," & LastNameIndex.ToString & " " & _
                    My.Settings.Control_Kind & pre & " " & ucMain1.prControlMsg & " " & HolidaysInfo & " " & IaControlStatus
            Case 0
                txt = "With control channels"
                Me.Text = " LanneLor " & txt & "  " & s & " "

                ' Val turns the client id into a number here, so an id that does not start with
                ' digits is shown as 0.
                ucMain1.lblStatus.Text = "Client Status: " & NotifyIconWarning.BalloonTipText & _
                    ", Client ID: " & Val(Client_ID).ToString & vbNewLine & _
                    CountName(conAudioState) & " State  Last Update Index " & LastUpdateIndex.ToString & "," & LastUserAlamIndex.ToString & "," & LastRelaysIndex.ToString & "," & LastNameIndex.ToString & " " & _
                    My.Settings.Control_Kind & " " & HolidaysInfo
        End Select

    End Sub
    ''' <summary>
    ''' When a resize starts, the window is raised to at least 7 × 70 + 3 = 493 wide and 8 × 50 =
    ''' 400 high. The width then snaps to seven equal columns plus 3. For example, a starting width
    ''' of 600 gives 600 \ 7 = 85 and a new width of 7 × 85 + 3 = 598, while 493 already leaves
    ''' remainder 3 and is kept.
    ''' </summary>
    Private Sub frmMain_ResizeBegin(sender As Object, e As System.EventArgs) Handles Me.ResizeBegin
        Dim curSize As Size = Me.Size, curWidth As Short = curSize.Width
        If curSize.Width < 7 * 70 + 3 Then Me.Width = 7 * 70 + 3
        If curSize.Height < 8 * 50 Then Me.Height = 8 * 50
        Dim Col70 As Short = curWidth \ 7
        If Me.Width Mod 7 <> 3 Then Me.Size = New Size(7 * Col70 + 3, Me.Height)
    End Sub

    Private Sub tsmi1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmi1.Click
        conIsHide = False
    End Sub

    Private Sub tsmi2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmi2.Click
        Me.Close()
    End Sub

    Private Sub frmMain_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
    End Sub

    Private Sub frmMain_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        Dim visible As Boolean = Me.Visible
        SetIcon()
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        conIsHide = False
    End Sub

    Private Sub pnlUpper_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlUpper.Paint
    End Sub

    ''' <summary>
    ''' Fires when the manual alarm clip has run its length, because the interval was set to the
    ''' clip duration, and returns the audio state to StandBy.
    ''' </summary>
    Private Sub tmrUserAlarm_Tick(sender As System.Object, e As System.EventArgs) Handles tmrUserAlarm.Tick
        conAudioState = AudioStateEnum.StandBy
    End Sub
    Public Property conInternetConnection() As Boolean

        Get
            Return pSettings.InternetConnection
        End Get
        Set(ByVal value As Boolean)
            pSettings.InternetConnection = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in pSettings.DryContact. ucMain1's dry-contact timer runs exactly while this is True.
    ''' </summary>
    Public Property conDryContact() As Boolean
        Get
            Return pSettings.DryContact
        End Get
        Set(ByVal value As Boolean)
            pSettings.DryContact = value
            ucMain1.tmrDryContact.Enabled = pSettings.DryContact
        End Set
    End Property
    Private myUrlAlarmAddress As String = ""
    Public Property conUrlAlarmAddress() As String
        Get
            Return myUrlAlarmAddress
        End Get
        Set(ByVal value As String)
            myUrlAlarmAddress = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in pSettings.CheckWebState. It chooses the feed address that tmrCheckSiren_Tick
    ''' polls. None stops the poll timer, while the Oref and test modes enable it only when the
    ''' internet-connection setting is True.
    ''' </summary>
    Public Property conCheckWebState() As String
        Get
            Return pSettings.CheckWebState
        End Get
        Set(ByVal value As String)
            pSettings.CheckWebState = value
            Select Case pSettings.CheckWebState
                Case CheckWeb_None
                    conUrlAlarmAddress = ""
                    tmrCheckSiren.Enabled = False
                Case CheckWeb_Oref
                    conUrlAlarmAddress = pSettings.WebOrefAddress
                    tmrCheckSiren.Enabled = conInternetConnection
                Case CheckWeb_Test
                    conUrlAlarmAddress = "http://www.school-bells.example/STORAGE/alerts.txt"
                    tmrCheckSiren.Enabled = conInternetConnection
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Stored in pSettings.AlarmAreaName. The siren feed is searched for this text, and frmSiren
    ''' shows it.
    ''' </summary>
    Public Property conAlarmAreaName() As String
        Get
            Return pSettings.AlarmAreaName
        End Get
        Set(ByVal value As String)
            pSettings.AlarmAreaName = value

            frmSiren.prArea = value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing but beep when the licence status is Status_Off. Otherwise it plays the manual
    ''' alarm file from the Media folder at the configured volume and sets tmrUserAlarm to the clip
    ''' length. A length under 100 ms counts as a file or sound-card error and leaves the interval
    ''' unchanged.
    ''' </summary>
    Private Sub Play_Or_Stop_User_Alarm_Sub()
        If Me.conClientStatus = "Status_Off" Then
            showMsg("Status_Off", , "Play_Or_Stop_User_Alarm_Sub")
            Beep()
            Exit Sub
        End If

        Dim ToMic As Boolean = True
        If bsp(AudioStateEnum.User_Alarm)(ToMic) Then
            Dim NotExist As String() = New String() {"File not exist", "הקובץ אינו קיים"}
            Dim FileError As String() = New String() {"File Error", "תקלה בקובץ או בכרטיס קול"}
            Try
                Dim fullpath As String = MainPath & "Media" & "\" & pSettings.ManuelFileName
                Dim AudioFile As New IO.FileInfo(fullpath)
                If Not AudioFile.Exists Then
                    showMsg((NotExist(ConInterfaceLanguage) & vbNewLine & AudioFile.Name), , "Play_Or_Stop_User_Alarm_Sub")
                Else
                    If bsp(AudioStateEnum.User_Alarm)(ToMic) Then
                        Dim Volume As Byte = dvAudioSources(AudioStateEnum.User_Alarm)("Volume")
                        bsp(AudioStateEnum.User_Alarm).Play_Playlist(New String() {AudioFile.FullName}, Volume, ToMic)
                        ' getDuration is multiplied by 1000 to get milliseconds. For example, a
                        ' 2.5 value gives an interval of 2500 ms.
                        Dim ms As Integer = bsp(AudioStateEnum.User_Alarm).getDuration * 1000
                        If ms < 100 Then
                            showMsg(FileError(ConInterfaceLanguage) & vbNewLine & AudioFile.Name, , "Play_Or_Stop_User_Alarm_Sub")
                            Exit Sub
                        End If
                        tmrUserAlarm.Interval = ms
                    Else
                        Beep()
                    End If

                End If
            Catch ex As Exception
                MsgBox("Play_Or_Stop_User_Alarm_Sub" & vbNewLine & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the manual alarm, for the siren file in the Alarms folder. tmrSiren's
    ''' interval becomes the clip length, and tmrSiren_Tick returns the state to Bell.
    ''' </summary>
    Private Sub Play_Or_Stop_Siren_Sub()
        If Me.conClientStatus = "Status_Off" Then
            Beep()
            Exit Sub
        End If

        Dim ToMic As Boolean = True
        If bsp(AudioStateEnum.Siren)(ToMic) Then
            Dim NotExist As String() = New String() {"File not exist", "הקובץ אינו קיים"}
            Dim FileError As String() = New String() {"File Error", "תקלה בקובץ או בכרטיס קול"}
            Try
                Dim fullpath As String = MainPath & "Alarms" & "\" & pSettings.AlarmSoundFileName
                Dim AudioFile As New IO.FileInfo(fullpath)
                If Not AudioFile.Exists Then
                    showMsg((NotExist(ConInterfaceLanguage) & vbNewLine & AudioFile.Name), , "Play_Or_Stop_Siren_Sub")
                Else
                    If bsp(AudioStateEnum.Siren)(False) Then
                        Dim Volume As Byte = dvAudioSources(AudioStateEnum.Siren)("Volume")
                        bsp(AudioStateEnum.Siren).Play_Playlist(New String() {AudioFile.FullName}, Volume, ToMic)
                        Dim ms As Integer = bsp(AudioStateEnum.Siren).getDuration * 1000
                        If ms < 100 Then
                            showMsg((FileError(ConInterfaceLanguage) & vbNewLine & AudioFile.Name), , "Play_Or_Stop_Siren_Sub")
                            Exit Sub
                        End If
                        tmrSiren.Interval = ms
                    Else
                        Beep()
                    End If

                End If
            Catch ex As Exception
                MsgBox("Play_Or_Stop_Siren_Sub" & vbNewLine & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Draws tooltips by hand so that language 1 text is right-aligned and drawn right-to-left.
    ''' </summary>
    Private Sub ToolTip1_Draw(sender As System.Object, e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw
        'Draw the Background
        e.DrawBackground()
        'Draw the border
        e.DrawBorder()
        'Draw the Text
        Dim tff As System.Windows.Forms.TextFormatFlags
        Select Case ConInterfaceLanguage
            Case 1
                tff = TextFormatFlags.RightToLeft Or TextFormatFlags.Right
            Case 0
                tff = TextFormatFlags.Default
        End Select
        e.DrawText(tff)
    End Sub

    Private Sub tsbMinimize_Click(sender As Object, e As System.EventArgs) Handles tsbMinimize.Click
        conIsHide = True
    End Sub
    Private Sub tsbMinimize_DoubleClick(sender As Object, e As System.EventArgs) Handles tsbMinimize.DoubleClick
    End Sub

    ''' <summary>
    ''' Opens the holidays dialog modally, then redraws the monthly schedule so that any edits
    ''' appear.
    ''' </summary>
    Private Sub tsbHolidays_Click(sender As Object, e As System.EventArgs) Handles tsbHolidays.Click
        With frmHolidays
            .ShowDialog()
            ucMain1.ucMonthlyCal1.Refresh_Monthly_Sch()
        End With
    End Sub

    ''' <summary>
    ''' The dry-contact timer is paused while the options dialog is open. Afterwards it resumes
    ''' according to the setting, which the dialog may have changed.
    ''' </summary>
    Private Sub tsbAdvanceOption_Click(sender As Object, e As System.EventArgs) Handles tsbAdvanceOption.Click
        ucMain1.tmrDryContact.Enabled = False
        frmOptions.ShowDialog()
        ucMain1.tmrDryContact.Enabled = pSettings.DryContact

    End Sub

    ''' <summary>
    ''' Raises the shared user-alarm index and writes all four indexes before toggling the alarm. A
    ''' window that reads a higher index in tmrCheckLastUpdate_Tick calls tsbUserAlarm_Click_SUB.
    ''' </summary>
    Private Sub tsbUserAlarm_Click(sender As Object, e As System.EventArgs) Handles tsbUserAlarm.Click
        LastUserAlamIndex = LastUserAlamIndex + 1
        WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
        tsbUserAlarm_Click_SUB()


    End Sub
    ''' <summary>
    ''' Toggles the manual alarm. The state is set to User_Alarm before playback starts, because the
    ''' setter enables tmrUserAlarm and Play_Or_Stop_User_Alarm_Sub then gives that timer its
    ''' interval.
    ''' </summary>
    Friend Sub tsbUserAlarm_Click_SUB()


        Select Case conAudioState
            Case AudioStateEnum.User_Alarm
                conAudioState = AudioStateEnum.StandBy
            Case Else
                conAudioState = AudioStateEnum.User_Alarm
                Play_Or_Stop_User_Alarm_Sub()
        End Select
    End Sub

    ''' <summary>
    ''' Shared handler for the four mode buttons. It tells them apart by the sender's name and sets
    ''' the matching form state.
    ''' </summary>
    Private Sub tsb_Click(sender As System.Object, e As System.EventArgs) Handles tsbEditState.Click, tsbSimulation.Click, tsbRealTime.Click, tsbEmergency.Click
        Select Case sender.Name
            Case tsbEditState.Name
                conState = AudioForm_StateEnum.Edit
            Case tsbSimulation.Name
                conState = AudioForm_StateEnum.Simulation_Fast
            Case tsbRealTime.Name
                conState = AudioForm_StateEnum.Alarms
            Case tsbEmergency.Name
                conState = AudioForm_StateEnum.Emergency
        End Select
        Select Case sender.Name
            Case tsbSimulation.Name, tsbRealTime.Name

                ' When switching to simulation or real time, the events table is saved, but only
                ' if it has more than two rows.
                If dtEvents.Rows.Count > 2 Then
                    Save_Events_Table(ucMain1.ucEvents1.prFileName, dtEvents)
                End If

        End Select
    End Sub

    Private Sub tsbHelp_Click(sender As System.Object, e As System.EventArgs) Handles tsbHelp.Click
        Try
            Process.Start(MainPath & "choveret.pdf")
        Catch ex As Exception
            MsgBox(MainPath & "choveret.pdf" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' First tries to start the older recorder program by name, and returns once it starts. If that
    ''' fails and a SysWOW64 folder exists next to System32, it uses the sysnative path so that a
    ''' 32-bit process reaches the 64-bit Windows recorder. Otherwise it starts the recorder by
    ''' name.
    ''' </summary>
    Private Sub tsbRecord_Click(sender As System.Object, e As System.EventArgs) Handles tsbRecord.Click
        Dim p As New Process
        Try
            p.StartInfo.FileName = "SndRec32"
            p.Start()
            Exit Sub
        Catch ex As Exception

        End Try
        Try
            Dim WinSystem As String = Environment.GetFolderPath(System.Environment.SpecialFolder.System).ToLower
            WinSystem = WinSystem.Replace("\system32", "")
            WinSystem = WinSystem & "\SysWOW64"
            If IO.Directory.Exists(WinSystem) Then
                p.StartInfo.FileName = "c:\windows\sysnative\SoundRecorder.exe"
            Else

                p.StartInfo.FileName = "SoundRecorder"
            End If
            p.Start()

        Catch ex As Exception
            MsgBox(p.StartInfo.FileName & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub tsbCutMusic_Click(sender As System.Object, e As System.EventArgs) Handles tsbCutMusic.Click
        Shell(MainPath & "MP3Cutter\mp3cutter.exe", AppWinStyle.MaximizedFocus)
    End Sub
    ''' <summary>
    ''' Counts timer ticks in a static counter and runs the licence check once the count reaches
    ''' MinutesForCheck, then resets to 0. With the "One Minute" period both values are 1, so every
    ''' tick checks.
    ''' </summary>
    Private Sub tmrCheckStatus_Tick(sender As Object, e As System.EventArgs) Handles tmrCheckStatus.Tick
        Static CurMinutes As Integer = 0
        CurMinutes = CurMinutes + 1
        If CurMinutes >= MinutesForCheck Then
            CurMinutes = 0
            CheckClientStatus(Not conRequest_Sended, ucMain1.conFreeLicence)
        End If
    End Sub

    ''' <summary>
    ''' One-shot startup step. It runs the first full licence check with the offer form allowed,
    ''' starts the periodic check, and hooks the siren handler before conCheckWebState can enable
    ''' the poll timer. For a paid licence it also starts downloading the alert-feed address.
    ''' </summary>
    Private Sub tmrDelay_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDelay.Tick
        tmrDelay.Enabled = False
        CheckClientStatus(True, ucMain1.conFreeLicence)
        tmrCheckStatus.Enabled = True
        AddHandler webClientSiren.DownloadStringCompleted, AddressOf webClientSiren_SUB
        If Not ucMain1.conFreeLicence Then
            Try
                AddHandler webClientWebOrefAddress.DownloadStringCompleted, AddressOf WebOrefAddressLoaded

                Dim urlString As String = "http://www.school-bells.example/Storage/Oref_Web_Address.txt"
                webClientWebOrefAddress.DownloadStringAsync(New Uri(urlString))

            Catch ex As Exception

            End Try
        End If
        conCheckWebState = pSettings.CheckWebState
    End Sub
    ''' <summary>
    ''' Accepts the downloaded address only when it is a single line, and any failure reading the
    ''' result keeps the old address. The client is disposed in either case, so the address is
    ''' fetched once per run.
    ''' </summary>
    Private Sub WebOrefAddressLoaded(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        Try
            If Not e.Result.Contains(vbNewLine) Then
                pSettings.WebOrefAddress = e.Result
            End If

        Catch ex As Exception

        End Try
        webClientWebOrefAddress.Dispose()
    End Sub

    Private Sub NotifyIconWarning_BalloonTipClicked(sender As Object, e As System.EventArgs) Handles NotifyIconWarning.BalloonTipClicked
        Show_Offer_Licence_Form("")
    End Sub

    Private Sub NotifyIconWarning_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconWarning.MouseClick
        Show_Offer_Licence_Form("")
    End Sub
    ''' <summary>
    ''' Shows the licence offer dialog unless it is already visible. Its label is set from MSG in
    ''' the interface language and it is filled with prClientId. For Off, no-file or unregistered
    ''' status it is modal: OK records a sent request, and cancelling before any request was ever
    ''' sent ends the program. Any other status shows it as a topmost, non-modal window. The warning
    ''' icon is hidden afterwards.
    ''' </summary>
    Friend Sub Show_Offer_Licence_Form(MSG As String)
        Try

            If frmOfferLicence.Visible Then Exit Sub
            Select Case ConInterfaceLanguage
                Case 0
                    Select Case MSG
                        Case "Status_Off"
                            frmOfferLicence.lblInfo.Text = "Status Off"
                        Case "Status_Unregistered"
                            frmOfferLicence.lblInfo.Text = "Status Unregistered"
                        Case "Status_No_File"
                            frmOfferLicence.lblInfo.Text = "No File"
                        Case Else
                    End Select
                Case 1
                    Select Case MSG
                        Case "Status_Off"
                            frmOfferLicence.lblInfo.Text = "תוקף הרישיון פג"
                        Case "Status_Unregistered"
                            frmOfferLicence.lblInfo.Text = "הלקוח אינו רשום"
                        Case "Status_No_File"
                            frmOfferLicence.lblInfo.Text = "אין קובץ רישיון"
                        Case Else
                    End Select
            End Select

            frmOfferLicence.uc1.SetData(prClientId)
            frmOfferLicence.prInterfaceLanguage = ConInterfaceLanguage
            Select Case conClientStatus()
                Case "Status_Off", "Status_No_File", "Status_Unregistered"
                    frmOfferLicence.ShowDialog()
                    Select Case frmOfferLicence.DialogResult
                        Case Windows.Forms.DialogResult.OK
                            pSettings.Request_Sended = True
                            pSettings.SaveSettings()
                        Case Else
                            If Not pSettings.Request_Sended Then
                                Select Case ConInterfaceLanguage
                                    Case 1
                                        MsgBox("על מנת להפעיל את התוכנה, עליך למלא את הטופס ולשלוח")
                                    Case 0
                                        MsgBox("You must complete and submit the form  before running the program.")
                                End Select

                                End
                            End If
                    End Select

                Case Else
                    frmOfferLicence.TopMost = True
                    frmOfferLicence.Show()
            End Select

        Catch ex As Exception
            showMsg(ex.Message, , "Show_Offer_Licence_Form")

        End Try
        NotifyIconWarning.Visible = False

    End Sub

    Private Sub NotifyIconWarning_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconWarning.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Adds one to the trial counter on each tick and refreshes the status line. Every 1000 ticks
    ''' it re-applies the current status so the days-left text and the 7-day cut-off are recomputed.
    ''' Every 10 ticks it saves the counter to the settings and the registry, so at most 9 ticks are
    ''' lost on a crash.
    ''' </summary>
    Private Sub tmrWarningCounter_Tick(sender As System.Object, e As System.EventArgs) Handles tmrWarningCounter.Tick
        pSettings.WarningCounter = pSettings.WarningCounter + 1
        SetMeText(ConInterfaceLanguage)
        If pSettings.WarningCounter Mod 1000 = 0 Then
            conClientStatus() = conClientStatus()
        End If

        If pSettings.WarningCounter Mod 10 = 0 Then
            pSettings.SaveSettings()
            Save_Warning_Counter_On_Registry(pSettings.WarningCounter)
        End If
    End Sub
    Private Sub tsdbMusic_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub tmrCheckForNewVersion_Tick(sender As System.Object, e As System.EventArgs) Handles tmrCheckForNewVersion.Tick
        CheckForNewVersion()
    End Sub
    Friend Sub RunNewVersion()
        Dim p As New Process
        Try
            p.StartInfo.FileName = MainPath & "UpdateProgram.exe"
            p.Start()
        Catch ex As Exception
            ' Nothing started, so nothing to kill: the file's name and the reason are shown.
            MsgBox(p.StartInfo.FileName & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' NoWeb is a constant True, so the method returns at once and the tray notice for a new
    ''' version is never updated.
    ''' </summary>
    Friend Sub CheckForNewVersion()
        Const NoWeb As Boolean = True
        If NoWeb Then
            Exit Sub

        End If
        Dim WebAddress As String = ""
        WebAddress = "http://www.school-bells.example/STORAGE/UpdateFiles/Alarms_Power.exe"
        Dim NewVersionDate As Date = GetVersionDate(WebAddress)
        NotifyIconNewVersion.Visible = NewVersionDate > GetCurrentVersionDate()
        NotifyIconNewVersion.BalloonTipTitle = NewVersionDate.ToString
        NotifyIconNewVersion.ShowBalloonTip(100000)
    End Sub

    Private Sub NotifyIconNewVersion_BalloonTipClicked(sender As Object, e As System.EventArgs) Handles NotifyIconNewVersion.BalloonTipClicked
        NewVersion_Clicked()
    End Sub

    Private Sub NotifyIconNewVersion_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconNewVersion.MouseClick
        NewVersion_Clicked()
    End Sub

    Private Sub NotifyIconNewVersion_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconNewVersion.MouseDoubleClick
    End Sub
    ''' <summary>
    ''' Runs DownloadNewFiles before starting the updater program.
    ''' </summary>
    Private Sub NewVersion_Clicked()
        DownloadNewFiles()
        RunNewVersion()
    End Sub
    ''' <summary>
    ''' Starts one asynchronous download of the alert feed per tick when an area name is set and the
    ''' internet setting is on. If the previous download is still running, the tick marks the
    ''' connection as lost. CheckOnlyAlarms is a local False, so the local Siren.txt branch is not
    ''' used.
    ''' </summary>
    Private Sub tmrCheckSiren_Tick(sender As System.Object, e As System.EventArgs) Handles tmrCheckSiren.Tick
        Dim WebPageContent As String
        Dim CheckOnlyAlarms As Boolean = False

        Select Case conCheckWebState
            Case CheckWeb_None
                Exit Sub
        End Select
        Try
            If conAlarmAreaName.Trim <> "" Then
                If pSettings.InternetConnection Then
                    If Not CheckOnlyAlarms Then
                        Try
                            Dim urlString As String = conUrlAlarmAddress
                            If Not webClientSiren.IsBusy Then
                                webClientSiren.DownloadStringAsync(New Uri(urlString))
                            Else
                                SirenInternetConnection = False
                            End If
                        Catch ex As Exception
                            ex = ex
                        End Try
                    Else
                        WebPageContent = OpenUnicodeTextFile(MainPath & "Siren.txt")
                        If WebPageContent.Contains(conAlarmAreaName) Then
                            conAudioState = AudioStateEnum.Siren
                        Else
                            conAudioState = Last_Audio_State
                        End If
                    End If

                End If
            Else

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Handles the feed download result. Reading e.Result raises an exception when the download
    ''' failed, and that is how a failure sets SirenInternetConnection to False. The static
    ''' FeedSiren flag remembers that the feed itself started the siren.
    ''' </summary>
    Private Sub webClientSiren_SUB(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        Static FeedSiren As Boolean
        Try
            If e.Result.Contains(conAlarmAreaName) Then
                ' Entered once: setting the state again every poll would restart the siren clip.
                If conAudioState <> AudioStateEnum.Siren Then conAudioState = AudioStateEnum.Siren : FeedSiren = True
            ElseIf FeedSiren Then
                ' Left once too, and only a siren the feed entered (not the Options preview):
                ' setting a state again re-applies its outputs.
                FeedSiren = False
                If conAudioState = AudioStateEnum.Siren Then conAudioState = Last_Audio_State
            End If
            ' Reached only when the result could be read, whether or not the area was in it.
            SirenInternetConnection = True
        Catch ex As Exception
            SirenInternetConnection = False
        End Try

    End Sub
    Private Sub tsb_Mic_ON_OFF_Click(sender As System.Object, e As System.EventArgs) Handles tsb_Mic_ON_OFF.Click

    End Sub
    Private Sub tsb_Mic_ON_OFF_DoubleClick(sender As Object, e As System.EventArgs) Handles tsb_Mic_ON_OFF.DoubleClick

    End Sub
    ''' <summary>
    ''' A right click opens the microphone dialog. A left click flips the stored microphone switch,
    ''' saves it, applies it to the first player and updates the button image.
    ''' </summary>
    Private Sub tsb_Mic_ON_OFF_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tsb_Mic_ON_OFF.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                frmMicrophone.ShowDialog()
            Case Windows.Forms.MouseButtons.Left
                pSettings.Mic_ON_OFF = Not pSettings.Mic_ON_OFF
                pSettings.SaveSettings()
                bsp(0).prMicOnOff = pSettings.Mic_ON_OFF
                SetMicOnOffImage()
        End Select

    End Sub
    ''' <summary>
    ''' Chooses the microphone button image from the first player's prMicOnOff, and leaves the
    ''' button enabled in both cases.
    ''' </summary>
    Friend Sub SetMicOnOffImage()
        Const MicOn As Boolean = True
        Select Case bsp(0).prMicOnOff
            Case Not MicOn
                tsb_Mic_ON_OFF.Image = My.Resources.Z_Microphone_OFF
                tsb_Mic_ON_OFF.Enabled = True

            Case MicOn
                tsb_Mic_ON_OFF.Image = My.Resources.Z_microphone
                tsb_Mic_ON_OFF.Enabled = True
        End Select

    End Sub
    Private Sub ToolStrip1_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Lets the user choose the music folder, starting at the stored one. The setting changes only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub tsbMusicDirectory_Click(sender As System.Object, e As System.EventArgs) Handles tsbMusicDirectory.Click
        With New FolderBrowserDialog
            .ShowNewFolderButton = False
            .SelectedPath = pSettings.SelMusicDir
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                pSettings.SelMusicDir = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Toggles directory music. If it is already playing, the state becomes Bell. Otherwise the
    ''' state becomes Play_Dir, and the folder plays in a loop at the configured volume if it exists
    ''' and is not empty. The index starts at -1 before Play. Beeps instead when the licence is off.
    ''' </summary>
    Private Sub tsbPlayDir_Click(sender As System.Object, e As System.EventArgs) Handles tsbPlayDir.Click
        If Me.conClientStatus = "Status_Off" Then
            Beep()
            Exit Sub
        End If
        Select Case conAudioState
            Case AudioStateEnum.Play_Dir
                conAudioState = AudioStateEnum.Bell
                Exit Sub
            Case Else
                conAudioState = AudioStateEnum.Play_Dir
        End Select
        Try
            Dim MusicDir As String = pSettings.SelMusicDir
            If My.Computer.FileSystem.DirectoryExists(MusicDir) Then
                With bsp(AudioStateEnum.Play_Dir)
                    If bsp(AudioStateEnum.Play_Dir)(True) Then
                        .prMusicDir = MusicDir
                        .prAudioFilesIndex = -1
                        If bsp(AudioStateEnum.Play_Dir).EmptyDir Then
                            Exit Sub
                        End If
                        .prIsLoop = True
                        .prVolume = Val(dvAudioSources(AudioStateEnum.Play_Dir)("Volume"))
                        .prEvent_Type = EventSoundTypeEnum.Music
                        .Play()
                    End If
                End With
                tsbPlayDir.Image = My.Resources.TF_Stop
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Fires after the siren clip length and returns the state to Bell.
    ''' </summary>
    Private Sub tmrSiren_Tick(sender As Object, e As System.EventArgs) Handles tmrSiren.Tick
        conAudioState = AudioStateEnum.Bell
    End Sub

    Private Sub tsbPlayDir_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles tsbPlayDir.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Exit Sub
            Case Windows.Forms.MouseButtons.Right
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Saves the edited events and settings, then raises the shared publish index and writes it. A
    ''' window that reads a higher index in tmrCheckLastUpdate_Tick reloads through
    ''' Me_Load_Sub(False).
    ''' </summary>
    Private Sub tsbPublish_Click(sender As System.Object, e As System.EventArgs) Handles tsbPublish.Click
        ucMain1.ucEvents1.tsbOKClick()
        pSettings.SaveSettings()
        LastUpdateIndex = LastUpdateIndex + 1
        SetMeText(ConInterfaceLanguage)
        WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
    End Sub

    ''' <summary>
    ''' Sets ForceExit before restarting so the closing handler skips its confirmation prompt.
    ''' </summary>
    Public Sub Restart()
        ForceExit = True
        Try
            Application.Restart()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes year, month, day, hour, minute and second separated by single spaces, with no zero
    ''' padding. For example, 5 minutes is written "5", not "05". StringToDateTime reads this format
    ''' back.
    ''' </summary>
    Function DateTimeToString(SelDate As DateTime) As String
        Dim str As String = ""
        str = str & SelDate.Year.ToString & " "
        str = str & SelDate.Month.ToString & " "
        str = str & SelDate.Day.ToString & " "
        str = str & SelDate.Hour.ToString & " "
        str = str & SelDate.Minute.ToString & " "
        str = str & SelDate.Second.ToString
        Return str
    End Function
    ''' <summary>
    ''' Rebuilds a date from the six space-separated fields. Fewer than six fields returns a fixed
    ''' fallback date.
    ''' </summary>
    Function StringToDateTime(str As String) As DateTime
        Dim DaTi() As String = Split(str, " ")
        If DaTi.Length < 6 Then
            Return New DateTime(2000, 9, 19)
        End If
        Dim SelDate As New DateTime(Val(DaTi(0)), Val(DaTi(1)), Val(DaTi(2)))
        SelDate = SelDate.AddHours(DaTi(3))
        SelDate = SelDate.AddMinutes(DaTi(4))

        SelDate = SelDate.AddSeconds(DaTi(5))

        Return SelDate
    End Function
    ''' <summary>
    ''' Takes a copy of the four shared indexes, re-reads them, and acts on each index that grew. A
    ''' higher publish index switches ucMain1 to Edit, resets its date and reloads the form. A
    ''' higher user-alarm index toggles the manual alarm. A higher relays index reopens the
    ''' audio-sources table. A higher name index reloads the settings and resets the group index to
    ''' 0.
    ''' </summary>
    Private Sub tmrCheckLastUpdate_Tick(sender As System.Object, e As System.EventArgs) Handles tmrCheckLastUpdate.Tick
        Dim LastUpdateOld As Integer = LastUpdateIndex, LastUserAlamIndexOld As Integer = LastUserAlamIndex, LastRelaysIndexOld As Integer = LastRelaysIndex, LastNameIndexOld As Integer = LastNameIndex
        ReadLastUpdateIndexes()
        If LastUpdateOld < LastUpdateIndex Then
            ucMain1.conState = AlarmsState.Edit
            ucMain1.ResetCivilDate()
            Me_Load_Sub(False)
        End If
        If LastUserAlamIndexOld < LastUserAlamIndex Then
            tsbUserAlarm_Click_SUB()
        End If
        If LastRelaysIndexOld < LastRelaysIndex Then
            OpenAudioSourcesTableFile(MainPath & "GeneralData\AudioSources.dat")
        End If
        If LastNameIndexOld < LastNameIndex Then
            pSettings.LoadSettingFromFile()
            ucMain1.prGroupsIndex = 0
        End If


    End Sub
End Class
