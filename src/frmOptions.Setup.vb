' Drives the options dialog: it fills the controls from saved settings and the main form's state,
' sets captions for the chosen language, and saves everything when the dialog closes. Load applies
' the caption setup, the language, and the audio-source grid binding, then checks radio buttons.
' The AfterNew flag lets the language radio handlers act only after the constructor has run. The
' dialog also plays or stops the manual alarm and siren clips through the bsp players. FormClosed
' writes settings and the audio-sources table, stops the siren, and clears frm_Options_Visible,
' which Load had set.
Option Strict Off
Option Explicit On
Imports Un4seen.Bass
Imports System.Text
Imports System.IO
Imports Proj_Get_IA_Data

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The assigned value is ignored. Each set loads the logo, sets the contact link captions and
    ''' shows the siren, smart-display, author, audio-source and power-control controls. Load calls
    ''' it with an empty string.
    ''' </summary>
    Public WriteOnly Property conProgKind() As String
        Set(ByVal value As String)

            Me.pctLogo.BackgroundImage = My.Resources.Smart_Alarm_logo
            Me.lnkMail.Text = "support@vendor.example"
            Me.lnkWebsite.Text = "http://www.vendor.example"


            Me.rbnCleverSign.Visible = True
            Me.rbnSiren.Visible = True
            Me.lblAuthor.Visible = True
            Me.rbnAudioSources.Visible = True
            Me.pnlPowerControl0.Visible = True


        End Set
    End Property

    ''' <summary>
    ''' Starts or stops one of two clips, chosen by the button name. The play icon on the button
    ''' swaps with the pause icon. Any other name does nothing. FormClosed calls it with False and
    ''' the siren button to stop the siren.
    ''' </summary>
    Private Sub Play_Or_Stop_Sub(ByVal sel_Play_Or_Stop As Boolean, ByVal btnName As String)
        ' While the main form reports "Status_Off", the call only beeps and neither starts nor
        ' stops a clip.
        If frmMain.conClientStatus = "Status_Off" Then Beep() : Exit Sub

        Try

            ' The User_Alarm player plays the manual file and the Siren player plays the siren file.
            ' The same state goes into conAudioState and selects the row in dvAudioSources that
            ' supplies the volume. Val gives 0 for a non-numeric volume.
            If sel_Play_Or_Stop Then
                Select Case btnName
                    Case btnUserAlarm.Name
                        frmMain.conAudioState = AudioStateEnum.User_Alarm
                        ' Plays a one-file playlist from the Media folder. The AudioStateEnum
                        ' value is used both as the player index and as the row index into
                        ' dvAudioSources.
                        bsp(AudioStateEnum.User_Alarm).Play_Playlist(New String() {MainPath & "Media\" & pSettings.ManuelFileName}, Val(dvAudioSources(AudioStateEnum.User_Alarm)("Volume")), False)
                        btnUserAlarm.Image = My.Resources.Z_Pause

                    Case btnPlaySiren.Name
                        frmMain.conAudioState = AudioStateEnum.Siren
                        ' Plays from the Alarms folder instead. Apart from that, this matches the
                        ' manual alarm branch.
                        bsp(AudioStateEnum.Siren).Play_Playlist(New String() {MainPath & "Alarms\" & pSettings.AlarmSoundFileName}, Val(dvAudioSources(AudioStateEnum.Siren)("Volume")), False)
                        btnPlaySiren.Image = My.Resources.Z_Pause

                End Select
            Else
                frmMain.conState = frmMain.conState
                Select Case btnName
                    Case btnUserAlarm.Name
                        ' Closing the clip stops playback on that player only. conAudioState keeps
                        ' the value set when play started.
                        bsp(AudioStateEnum.User_Alarm).CloseClip()
                        btnUserAlarm.Image = My.Resources.Z_Play
                    Case btnPlaySiren.Name
                        bsp(AudioStateEnum.Siren).CloseClip()
                        btnPlaySiren.Image = My.Resources.Z_Play
                End Select
            End If

        Catch ex As Exception
            ' A failure to play or stop, such as a missing file, is shown to the user and does not
            ' propagate.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until dtAudioSources has been loaded. After that, it re-applies the grid layout
    ''' and repaints the form.
    ''' </summary>
    Public Sub RefreshBinding()


        If dtAudioSources Is Nothing Then Exit Sub

        SetDG(Me.dgAudioSourceEnable)


        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Binds the grid to dtAudioSources and lays out its columns: Name, then Volume, then the 32
    ''' relay columns "00" to "31". Only the relay columns the controller has are shown. The column
    ''' lookups assume the table has exactly these column names.
    ''' </summary>
    Private Sub SetDG(ByRef selDg As DataGridView)

        Try
            ' This local is never read by the rest of the method.
            Dim updateMode As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
            With selDg
                ' Under Mono a grid binds again when its handle is created, dropping the settings below.
                Call .Handle.ToInt32()
                .DataSource = dtAudioSources

                ' Sorting is set to Programmatic, so clicking a header does not reorder the rows.
                ' That keeps row positions, and with them the dvAudioSources indexes used for
                ' volume, in step with AudioStateEnum.
                For i As Int16 = 0 To .Columns.Count - 1

                    .Columns(i).Visible = True
                    .Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
                Next

                ' The table's relay columns are "00" to "31" (modAudioSources.CreateNewTable).
                .Columns("ID").Visible = False
                For i As Int16 = 0 To 31
                    ' A relay column stays visible only when its index is below the relay count.
                    ' For example, prRelaysCount 8 shows "00" to "07" and hides "08" to "31".
                    .Columns(Format(i, "00")).Visible = (i <= (frmMain.ucMain1.prRelaysCount - 1))
                Next


                For i As Int16 = 0 To 31
                    .Columns(Format(i, "00")).HeaderText = Format(i, "00")
                Next

                .Columns("Name").Width = 100
                .Columns("Volume").Width = 50

                For i As Int16 = 0 To 31
                    .Columns(Format(i, "00")).Width = 25
                    .Columns(Format(i, "00")).HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopCenter

                Next

                .Columns("Name").DisplayIndex = 0
                .Columns("Volume").DisplayIndex = 1
                For i As Int16 = 0 To 31
                    ' Relay column i is placed at display position i + 2, after Name (0) and
                    ' Volume (1). For example, "00" goes to position 2 and "31" to position 33.
                    .Columns(Format(i, "00")).DisplayIndex = i + 2
                Next

                .RowHeadersVisible = False

                ' Only languages 0 and 1 get header text. Any other value leaves the Name and
                ' Volume headers as bound.
                Select Case InterfaceLanguage
                    Case 0
                        .Columns("Name").HeaderText = "Audio" & vbCrLf & "Source"
                        .Columns("Volume").HeaderText = "Volume" & vbCrLf & "Source"

                    Case 1
                        .Columns("Name").HeaderText = "מקור" & vbCrLf & "השמע"
                        .Columns("Volume").HeaderText = "עוצמת" & vbCrLf & "השמע"
                End Select


            End With
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Stores the language code, passes it on to the licence control, then sets every caption and
    ''' the form's reading direction. 1 gives Hebrew right-to-left and 0 gives English
    ''' left-to-right. Any other value changes nothing on the form.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value

            uc1.prInterfaceLanguage = value

            Select Case InterfaceLanguage
                Case 1

                    Me.BtnOK.Text = "סגור"
                    Me.btnTeamViewer.Text = "שליטה מרחוק"
                    Me.chkShowSimulationButton.Text = "הצג זמן מדומה"
                    Me.chkShowPublishBtn.Text = "הצג כפתור בצע"
                    Me.lblAdvanceOptions.Text = "אפשרויות"
                    Me.btnCheckLicenceStatus.Text = "בדוק מצב רישיון"
                    Me.btnImport.Text = "ייבא רישיון"
                    Me.lblJewish.Text = "לוח שנה יהודי"
                    Me.lblLang.Text = "בחירת שפת מימשק"
                    Me.lblLicence.Text = "רישיון תוכנה"
                    Me.lblLocation.Text = "בחירת מיקום גיאוגרפי"
                    Me.lblOthers.Text = "שונות"
                    Me.lnkUpdate.Text = "עדכן את התוכנה"
                    ' The author block is built as three lines joined with CR LF.
                    Me.lblAuthor.Text = "פיתוח התוכנה - חברת תוכנה לדוגמה" & Chr(13) & Chr(10) & _
                    "רחוב הדוגמה 1 עיר לדוגמה 0000000" & Chr(13) & Chr(10) & "ישראל  טל' 00-0000000"
                    Me.rbnEnglish.Text = Me.rbnEnglish.Text
                    Me.rbnEY.Text = "ישראל"
                    Me.rbnHebrew.Text = Me.rbnHebrew.Text
                    Me.rbnHL.Text = "חו״ל"
                    Me.rbnJewishNo.Text = "לא"
                    Me.rbnJewishYes.Text = "כן"
                    Me.rbnAudioSources.Text = "מקורות השמע"
                    Me.lblAudioSources.Text = "מאפייני מקורות השמע"
                    Me.rbnSiren.Text = "אזעקה"
                    Me.rbnCleverSign.Text = "הצג החכם"
                    Me.Text = ""
                    Me.btnSelectManuelAlarmFile.Text = "בחר צלצול ידני"
                    Me.lblAudioDevices.Text = "התקן השמע לצלצולים"
                    Me.rbnLanguage.Text = "בחירת שפה ומיקום"
                    Me.rbnLicense.Text = "רישיון תוכנה"
                    Me.rbnAbout.Text = "אודות"
                    Me.rbnOther.Text = "שונות"
                    Me.rbnFeedback.Text = "משוב"
                    Me.lblFeedBack.Text = "שלח משוב"
                    Me.lblEmailAddress.Text = "כתובת דוא""ל"
                    Me.lblFeedBackTitle.Text = "תוכן המכתב"
                    Me.btnSendFeedback.Text = "שלח"
                    Me.ToolTip1.SetToolTip(btnSelectManuelAlarmFile, "בחר צלצול ידני להשמעה מיידית")

                Case 0
                    Me.BtnOK.Text = "Close"
                    Me.lblAdvanceOptions.Text = "Options"
                    Me.lblAuthor.Text = "Develope by Example Software" & Chr(13) & Chr(10) & "1 Example Street Example City 00000" & Chr(13) & Chr(10) & _
                                        "Israel   Tel 00-0000000"
                    Me.btnTeamViewer.Text = "Remote Control"
                    Me.chkShowSimulationButton.Text = "Simulation Enable"
                    Me.btnCheckLicenceStatus.Text = "Check Licence"
                    Me.btnImport.Text = "Import Licence"
                    Me.lblJewish.Text = "Jewish Calendar"
                    Me.lblLang.Text = "Interface Language"
                    Me.lblLicence.Text = "Licence"

                    Me.lblLocation.Text = "Location"

                    Me.lblOthers.Text = "Other"
                    Me.lnkUpdate.Text = "Update Software"
                    Me.chkShowPublishBtn.Text = "Show Publish Button"

                    Me.rbnEnglish.Text = Me.rbnEnglish.Text
                    Me.rbnEY.Text = "Israel"
                    Me.rbnHebrew.Text = Me.rbnHebrew.Text
                    Me.rbnHL.Text = "Overseas "
                    Me.rbnJewishNo.Text = "No"
                    Me.rbnJewishYes.Text = "Yes"

                    Me.Text = ""
                    Me.btnSelectManuelAlarmFile.Text = "Select Manual Alarm"
                    Me.lblAudioDevices.Text = "Alarms audio device"
                    ' The doubled ampersand displays a single "&" rather than marking a mnemonic
                    ' key.
                    Me.rbnLanguage.Text = "Interface && Location"
                    Me.rbnLicense.Text = "License"
                    Me.rbnAbout.Text = "About"
                    Me.rbnOther.Text = "Other"
                    Me.rbnFeedback.Text = "Feedback"
                    Me.rbnAudioSources.Text = "Audio Sources"
                    Me.rbnCleverSign.Text = "Clever Sign"
                    Me.rbnSiren.Text = "Siren"

                    Me.lblFeedBack.Text = "Send feedback"
                    Me.lblEmailAddress.Text = "E.mail Address"
                    Me.lblFeedBackTitle.Text = "The letter content"
                    Me.lblAudioSources.Text = "Audio Sources Properties"
                    Me.btnSendFeedback.Text = "Send"
                    Me.ToolTip1.SetToolTip(btnSelectManuelAlarmFile, "Select manuel alarm file")
            End Select

            ' The layout direction is set after the captions, so the whole form mirrors for
            ' Hebrew.
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select

        End Set
    End Property
    ''' <summary>
    ''' Acts only when the combo box has focus, so that Load filling the list and setting its text
    ''' does not overwrite the saved device. A user choice updates the first player's device and
    ''' stores both the index and the name.
    ''' </summary>
    Private Sub cmbAudioDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudioDevices.SelectedIndexChanged
        If cmbAudioDevices.Focused Then
            bsp(0).prAudioDeviceIndex = cmbAudioDevices.SelectedIndex
            My.Settings.AudioDeviceIndex = cmbAudioDevices.SelectedIndex
            My.Settings.AudioDeviceName = cmbAudioDevices.Text
        End If
    End Sub

    ''' <summary>
    ''' Supplies dvYishuvim, the place list that Load binds to the place combo box and the area text
    ''' box.
    ''' </summary>
    Dim WithEvents cYishuvim1 As New cYishuvimAreas.cYishuvimAreas("YOUR_LIBRARY_KEY")

    Dim myPlay_Or_Stop As Boolean = False

    ''' <summary>
    ''' Stays False while InitializeComponent runs, so designer-time changes to the language radios
    ''' do not fire language changes.
    ''' </summary>
    Private AfterNew As Boolean = False
    ''' <summary>
    ''' The licence-data control, hosted on the licence tab. It receives the language and the client
    ''' id from this form.
    ''' </summary>
    Private uc1 As New ucLicenceData

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AfterNew = True

        ' The licence control sits at the tab's top-left corner and is always laid out
        ' left-to-right, whatever the form's direction.
        Me.tpLicense.Controls.Add(uc1)
        uc1.Location = New System.Drawing.Point(0, 0)
        uc1.RightToLeft = Windows.Forms.RightToLeft.No
        uc1.BringToFront()

        ' The form's direction follows the main form's language before Load applies the captions.
        Select Case frmMain.ConInterfaceLanguage
            Case 1
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            Case 0
                Me.RightToLeft = Windows.Forms.RightToLeft.No

        End Select
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the button being set. Only the
    ''' newly checked one acts, so the language is applied once. It is applied both to the main form
    ''' and to this dialog's captions.
    ''' </summary>
    Private Sub rbnEnglish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnEnglish.CheckedChanged

        If AfterNew Then
            If Me.rbnEnglish.Checked Then
                frmMain.ConInterfaceLanguage = 0
                Me.conInterfaceLanguage = 0
            End If
        End If

    End Sub

    Private Sub rbnHebrew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnHebrew.CheckedChanged

        If AfterNew Then
            If Me.rbnHebrew.Checked Then
                frmMain.ConInterfaceLanguage = 1
                Me.conInterfaceLanguage = 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves in this order: package names into pSettings, pSettings itself, My.Settings, and the
    ''' audio-sources table file. Only then is the siren stopped and the visible flag cleared.
    ''' Closing with BtnOK also goes through here.
    ''' </summary>
    Private Sub frmOptions_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pSettings.PackagesNames = GetAllPackagesStr()
        pSettings.SaveSettings()

        My.Settings.Save()
        Call SaveAudioSourcesFile(MainPath & "GeneralData\AudioSources.dat", dtAudioSources)
        Play_Or_Stop_Sub(False, btnPlaySiren.Name)

        frm_Options_Visible = False
    End Sub

    ''' <summary>
    ''' Setup order matters. Captions and language are set first, and the grid is bound before the
    ''' radio buttons are checked. Because AfterNew is already True, checking a language radio here
    ''' re-applies the same language through its handler.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        frm_Options_Visible = True


        Me.conProgKind = ""
        Me.prPlay_Or_Stop = False
        Me.conInterfaceLanguage = frmMain.ConInterfaceLanguage

        RefreshBinding()


        Select Case InterfaceLanguage
            Case 1
                Me.rbnHebrew.Checked = True
            Case 0
                Me.rbnEnglish.Checked = True
        End Select

        ' Location and calendar radios mirror the main form's values. Exactly one radio of each
        ' pair is checked.
        Select Case IsChool(frmMain.conLocation)
            Case Is = False
                Me.rbnEY.Checked = True
            Case Is = True
                Me.rbnHL.Checked = True
        End Select

        Select Case frmMain.conIsJewish
            Case Is = False
                Me.rbnJewishNo.Checked = True
            Case Is = True
                Me.rbnJewishYes.Checked = True
        End Select

        Me.txtTestAddress.Text = pSettings.AlarmTestAddress


        Me.lblAlarmSound.Text = pSettings.AlarmSoundFileName

        ' The area text box is bound to the same view as the combo box, so it shows the Area_a_Num
        ' of whichever place is current. With the Never update mode, edits in the box are not
        ' written back.
        Me.cmbYishuvim.DataSource = cYishuvim1.dvYishuvim
        Me.cmbYishuvim.DisplayMember = "Name"

        Me.txtAreaAlarmStr.DataBindings.Clear()
        Me.txtAreaAlarmStr.DataBindings.Add(New Binding("Text", Me.cYishuvim1.dvYishuvim, "Area_a_Num", True, DataSourceUpdateMode.Never))

        ' Setting the text to the saved place name makes the combo box select the matching list
        ' item when one exists.
        Me.cmbYishuvim.Text = pSettings.AlarmYishuv

        ' Only the values "Test", "None" and "Oref" are recognised. Any other value leaves all
        ' three radios as they were.
        Select Case frmMain.conCheckWebState

            Case Is = "Test"
                Me.rbnCheckTestWeb.Checked = True

            Case Is = "None"
                Me.rbnDontCheck.Checked = True

            Case Is = "Oref"
                Me.rbnCheckOrefWeb.Checked = True

        End Select

        chkFreeLicence.Checked = My.Settings.Free_Licence

        ' The jumper setting maps onto the three check states: All_On is checked, All_Off is
        ' unchecked, and Ignore is indeterminate.
        Select Case pSettings.OnJumper
            Case "All_On"
                Me.chkOnJumper.CheckState = CheckState.Checked
            Case "All_Off"
                Me.chkOnJumper.CheckState = CheckState.Unchecked
            Case "Ignore"
                Me.chkOnJumper.CheckState = CheckState.Indeterminate
        End Select

        Me.chkShowPublishBtn.Checked = pSettings.ShowPublishBtn

        Me.chkInternet.Checked = frmMain.conInternetConnection
        Me.chkDryContact.Checked = frmMain.conDryContact

        Me.chkPowerAddressControl.Checked = pSettings.PA_Control

        ' Empty entries in the device-name array are skipped, so list positions count only named
        ' devices.
        Dim cDev() As String = bsp(0).prGetDeviceNames
        Me.cmbAudioDevices.Items.Clear()
        If Not cDev Is Nothing Then

            For i As Int16 = 0 To cDev.Length - 1
                If Not cDev(i) Is Nothing Then Me.cmbAudioDevices.Items.Add(cDev(i))
            Next
            Me.cmbAudioDevices.Text = My.Settings.AudioDeviceName
        Else
            Me.cmbAudioDevices.Text = ""
        End If
        ' A stored index past the end of the list is reset to 0. For example, index 3 with two
        ' devices gives 0. With no devices, Count - 1 is -1, so any stored index also becomes 0.
        If My.Settings.AudioDeviceIndex > cmbAudioDevices.Items.Count - 1 Then My.Settings.AudioDeviceIndex = 0
        If My.Settings.AudioDeviceName Is Nothing Then My.Settings.AudioDeviceName = ""

        Me.lblManuelAlarmFile.Text = pSettings.ManuelFileName


        Me.uc1.SetData(frmMain.prClientId)


        ' Selects the controller-type radio and fills the address fields from the matching
        ' controller object. An unrecognised kind falls back to the virtual controller.
        Select Case frmMain.ucMain1.prControlKind

            Case "ADAM"
                rbnKindAdam.Checked = True
                txtIpAddress.Text = cAdam1.prIP
                txtSerialCode.Text = "ADAM-1234"


            Case "IAHAL"
                rbnKindIAHAL.Checked = True
                txtIpAddress.Text = cIaWeb1(0).prIP
                With lstIpAddresses
                    .Items.Clear()
                    ' Only the first controller address is listed.
                    For i As Int16 = 0 To 0
                        .Items.Add(cIaWeb1(i).prIP)
                    Next
                    .SelectedIndex = 0

                End With
            Case "SerialPort"

                rbnKindSerialPort.Checked = True
                txtIpAddress.Text = ""
                txtSerialCode.Text = cIA1.prSerialCode
            Case Else
                rbnKindVirtual.Checked = True


        End Select


        ' The virtual relay count is shown as text in the combo box.
        Me.cmbRelaysCount.Text = pSettings.VirtualRelaysCount

    End Sub

    ''' <summary>
    ''' Opens the default mail program through a mailto link. Subject and body are appended exactly
    ''' as given.
    ''' </summary>
    Private Sub SendMailByDefaultProgram(ByVal Address As String, ByVal Subject As String, ByVal Body As String)
        Dim strMailToLink As New StringBuilder
        With strMailToLink
            .Append("mailto:" + Address)
            .Append("?subject=" + Subject)
            .Append("&body=" + Body)

            System.Diagnostics.Process.Start(.ToString())
        End With
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Me.Close()
    End Sub

    Private Sub lblLicenceState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lblLicenceState_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' If no mail program can be started, the error is shown, the address is copied to the
    ''' clipboard, and the user is told in the current language.
    ''' </summary>
    Private Sub lnkMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMail.LinkClicked
        ' Mail link was clicked by the user
        Dim Addr As String = ""
        Try

            Addr = "support@vendor.example"
            System.Diagnostics.Process.Start("mailto:" + Addr)
        Catch ex As Exception
            MsgBox(ex.Message)
            Clipboard.Clear()
            Clipboard.SetText(Addr)
            Select Case InterfaceLanguage

                Case 1
                    MsgBox("כתובת הדוא""ל הועתקה ללוח המחשב")

                Case 0
                    MsgBox("Email address has been copied to your clipboard")
            End Select

        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor website in the default browser. A launch failure only shows the error
    ''' message.
    ''' </summary>
    Private Sub lnkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Try

            System.Diagnostics.Process.Start("http://www.vendor.example")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


End Class
