' Edits one scheduled event in a dialog. The caller sets the language, the IsJewish flag and the
' event type through the properties, and the user then fills in days, times, audio and zones. OK
' sets IsOkExit before closing, so the caller can tell a confirmed edit from a cancel. The event
' type decides which audio panel is shown and whether the duration or the end time is editable,
' while value-change handlers keep start, duration and end consistent. Both preview buttons first
' drive the zone outputs from lblOnStr and then play through bsp(0); PlayPause records whether a
' preview is running, and StopPlay resets it, including when the form closes.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Proj_Get_IA_Data
Public Class frmEditEvent
    ''' <summary>
    ''' Read by the caller after the form closes. It is reset to False on Load and set to True only
    ''' on the OK paths that close the form.
    ''' </summary>
    Public IsOkExit As Boolean
    Private AfterLoad As Boolean = False
    ''' <summary>
    ''' True when no preview is playing, so the next click on either play button starts one. False
    ''' while a preview runs, so the next click stops it.
    ''' </summary>
    Private PlayPause As Boolean = True
    ''' <summary>
    ''' Used directly as the index into the two-element message arrays in btnOK_Click, whose first
    ''' entry is English and second Hebrew.
    ''' </summary>
    Private InterfaceLanguage As Byte
    Private myIsJewish As Boolean
    Private myEvent_Type As Byte
    ''' <summary>
    ''' Setting the type also syncs the radio buttons and picks the editable timing field: music
    ''' runs until an end time, so duration is disabled, and a bell lasts a number of seconds, so
    ''' the end time is disabled. Any other value only stores the byte. Checking a radio button here
    ''' raises its CheckedChanged handler, which swaps the audio panels but does not set the type
    ''' again because the button is not focused. The form height is then cut to end just below the
    ''' areas panel.
    ''' </summary>
    Public Property prEvent_Type() As Byte
        Get
            Return myEvent_Type
        End Get
        Set(ByVal value As Byte)
            myEvent_Type = value
            Select Case myEvent_Type
                Case enmSoundKind.Musica
                    rbnMusic.Checked = True
                    nudDuration.Enabled = False
                    dtpEndHour.Enabled = True
                Case enmSoundKind.SirenOrBell
                    rbnBell.Checked = True
                    nudDuration.Enabled = True
                    dtpEndHour.Enabled = False
            End Select
            Me.Height = pnlAllAreas.Top + pnlAllAreas.Height + 10
        End Set
    End Property
    ''' <summary>
    ''' Relabels the controls for Hebrew or English and refills cmbOrder, so any cmbOrder selection
    ''' must be made after this setter runs. Day boxes and their titles are docked right for Hebrew,
    ''' placing day one at the right edge, and left otherwise. The whole form is mirrored for
    ''' Hebrew, but the music folder box is kept left-to-right because it holds a path.
    ''' </summary>
    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case enumLanguage.Hebrew
                    lblEventName.Text = "שם האירוע"
                    lblDayOfWeekTitle.Text = "היום בשבוע"
                    lbl1.Text = "א"
                    lbl2.Text = "ב"
                    lbl3.Text = "ג"
                    lbl4.Text = "ד"
                    lbl5.Text = "ה"
                    lbl6.Text = "ו"
                    lbl7.Text = "ש"
                    chkErevChag.Text = "הצלצולים בערב חג זהים לערב שבת"
                    lblStart.Text = "התחלה"
                    lblDuration.Text = "משך (בשניות)"
                    lblEnd.Text = "סיום"
                    lblMusic.Text = "קבצי המנגינות"
                    btnSelectAudio.Text = "בחר"
                    lblVolume.Text = "עוצמה"
                    lblTime.Text = "זמן האירוע"
                    btnClear.Text = "נקה"
                    btnAllDays.Text = "הכל"
                    btnOK.Text = "אשר"
                    Me.Text = "  ערוך אירוע"
                    With cmbOrder.Items
                        .Clear()
                        .Add("סדר אקראי")
                        .Add("סדר לפי א״ב")
                        .Add("סדר לפי תאריך")
                    End With
                    rbnBell.Text = "צלצול"
                    rbnMusic.Text = "מוסיקה"
                    btnSelectMediaDir.Text = "בחר תיקייה"
                    lblMediaDir.Text = "תיקיית המדיה"
                    chkReplay.Text = "חזרה"
                    lblAreas.Text = "איזורי כריזה"
                Case enumLanguage.English
                    lblEventName.Text = "Event Name"
                    lblDayOfWeekTitle.Text = "Day of Week"
                    lbl1.Text = "1"
                    lbl2.Text = "2"
                    lbl3.Text = "3"
                    lbl4.Text = "4"
                    lbl5.Text = "5"
                    lbl6.Text = "6"
                    lbl7.Text = "7"
                    chkErevChag.Text = "Alarms on Erev Chag as Fridays"
                    lblStart.Text = "Start"
                    lblDuration.Text = "Duration (sec.)"
                    lblEnd.Text = "End"
                    lblMusic.Text = "Audio Files"
                    btnSelectAudio.Text = "Select"
                    lblVolume.Text = "Volume"
                    lblTime.Text = "Event Time"
                    btnClear.Text = "Clear"
                    btnAllDays.Text = "All"
                    btnOK.Text = "OK"
                    Me.Text = "  Edit Event"
                    With cmbOrder.Items
                        .Clear()
                        .Add("Random Order")
                        .Add("ABC Order")
                        .Add("Date Order")
                    End With
                    rbnBell.Text = "Bell"
                    rbnMusic.Text = "Music"
                    btnSelectMediaDir.Text = "Select Directory"
                    lblMediaDir.Text = "Media Directory"
                    chkReplay.Text = "Replay"
                    lblAreas.Text = "Areas"
            End Select
            Dim dck As DockStyle
            If InterfaceLanguage = enumLanguage.Hebrew Then
                dck = DockStyle.Right
            Else
                dck = DockStyle.Left
            End If
            For Each obj As Object In pnlDays.Controls
                obj.Dock = dck
            Next obj
            For Each obj As Object In pnlDaysTitles.Controls
                obj.Dock = dck
            Next obj
            Select Case InterfaceLanguage
                Case enumLanguage.Hebrew
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case enumLanguage.English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
            txtSelMusicDir.RightToLeft = Windows.Forms.RightToLeft.No
        End Set
    End Property
    ''' <summary>
    ''' Turning the flag off clears the Erev Chag box as well as hiding it. Note that
    ''' frmEditEvent_Load copies pSettings.ErevChagAsErevShabt into the same box.
    ''' </summary>
    Public Property prIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            myIsJewish = value
            If myIsJewish = False Then
                chkErevChag.Checked = False
                chkErevChag.Visible = False
            Else
                chkErevChag.Visible = True
            End If
        End Set

    End Property
#Region "Events"
    ''' <summary>
    ''' Checks run in a fixed order. A negative duration blocks saving outright. Missing audio and
    ''' no checked day each ask Yes/No, and No leaves the form open for correction. The form closes
    ''' only after every check passes or is confirmed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim msgNoDay() As String = New String() {"Even one day was not indicated. Continue?",
                                            "אף יום לא סומן, האם לאשר למרות זאת?"}
        Dim msgNoAudio() As String = New String() {"No Audio selected. Continue?",
                                              "לא נבחרה מנגינה, האם לאשר למרות זאת?"}
        Dim msgDurationNegative() As String = New String() {"Negative Duration!",
                                              "משך המנגינה שלילי!"}
        Dim chk As New CheckBox
        Dim blDayChecked As Boolean = False
        Dim AudioMissing As Boolean = False
        ' Hebrew prompts add right-to-left reading to the Yes/No boxes; the negative-duration box
        ' always uses plain OkOnly.
        Dim style As MsgBoxStyle = MsgBoxStyle.OkOnly
        If InterfaceLanguage = enumLanguage.Hebrew Then
            style = MsgBoxStyle.MsgBoxRtlReading
        End If
        If nudDuration.Value < 0 Then
            MsgBox(msgDurationNegative(InterfaceLanguage), MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        Select Case prEvent_Type
            Case enmSoundKind.Musica
                ' AudioMissing is True when the source for the current type is empty. That is the
                ' folder for music and the file list for bells.
                AudioMissing = (txtSelMusicDir.Text = "")
            Case enmSoundKind.SirenOrBell
                AudioMissing = (txtAllFileNames_Real.Text = "")
        End Select
        If AudioMissing Then
            Select Case MsgBox(msgNoAudio(InterfaceLanguage), vbYesNo + style, "")
                Case vbYes
                Case vbNo
                    Exit Sub
            End Select
        End If
        ' One checked day is enough to skip the no-day prompt.
        blDayChecked = chkDay1.Checked Or chkDay2.Checked Or chkDay3.Checked Or chkDay4.Checked Or chkDay5.Checked _
            Or chkDay6.Checked Or chkDay7.Checked

        If Not blDayChecked Then
            Select Case MsgBox(msgNoDay(InterfaceLanguage), vbYesNo + style, "")
                Case vbYes
                    IsOkExit = True
                    Me.Close()
                Case vbNo
                    Exit Sub
            End Select
        Else
            IsOkExit = True
            Me.Close()
        End If

    End Sub

    Private Sub txtEventText_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEventText.KeyUp
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        chkDay1.Checked = False
        chkDay2.Checked = False
        chkDay3.Checked = False
        chkDay4.Checked = False
        chkDay5.Checked = False
        chkDay6.Checked = False
        chkDay7.Checked = False
    End Sub

    Private Sub btnAllDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDays.Click
        chkDay1.Checked = True
        chkDay2.Checked = True
        chkDay3.Checked = True
        chkDay4.Checked = True
        chkDay5.Checked = True
        chkDay6.Checked = True
        chkDay7.Checked = True
    End Sub

    ''' <summary>
    ''' Only user edits, seen as the control having focus, push the volume to the running preview,
    ''' so filling the form in code does not touch the player.
    ''' </summary>
    Private Sub nudVolume_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVolume.ValueChanged
        If nudVolume.Focused Then
            bsp(0).prVolume = nudVolume.Value
        End If
    End Sub

    ''' <summary>
    ''' Hands the stored list and a number parsed from lblDuration's text to
    ''' Get_Filenames_String_A_Durations_Sum. Only the filename variable is written back, and that
    ''' assignment raises TextChanged to refresh the visible list.
    ''' </summary>
    Private Sub btnSelectAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAudio.Click
        Dim filename As String = ""
        Dim duration As Single = 0
        filename = txtAllFileNames_Real.Text
        duration = Val(lblDuration.Text)
        Get_Filenames_String_A_Durations_Sum(filename, duration)
        txtAllFileNames_Real.Text = filename
    End Sub
    ''' <summary>
    ''' Both play buttons are reset because either one may have started playback. A preview that
    ''' ran gives the zones back to the main window's outputs.
    ''' </summary>
    Private Sub StopPlay()
        bsp(0).CloseClip()
        If Not PlayPause Then frmMain.conAudioState = frmMain.conAudioState
        btnPlay.BackgroundImage = My.Resources.נגן
        btnPlayDir.BackgroundImage = My.Resources.נגן
        ' Resetting to True makes the next click on either button start a fresh preview.
        PlayPause = True
        Return
    End Sub
    ''' <summary>
    ''' Launches the external cutter from the MP3Cutter folder under MainPath; Shell returns without
    ''' waiting for it to exit.
    ''' </summary>
    Private Sub btnCutMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Shell(MainPath & "MP3Cutter\mp3cutter.exe")
    End Sub
    ''' <summary>
    ''' The dialog opens at the current folder and hides the new-folder button, so only an existing
    ''' folder can be picked. Cancel keeps the old value.
    ''' </summary>
    Private Sub btnSelectMediaDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectMediaDir.Click
        Dim MediaDirDialog As New FolderBrowserDialog
        With MediaDirDialog
            .ShowNewFolderButton = False
            .SelectedPath = txtSelMusicDir.Text
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtSelMusicDir.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' lblOnStr holds one line per device, separated by carriage returns. Each line is split on
    ''' spaces, and the field at the device's own position goes to SetPowerAddres; for device 1 that
    ''' is the second field of the second line. For a folder preview the file index is cleared,
    ''' looping is forced on and the form's event type is passed along. A folder that does not exist
    ''' is silently skipped, so PlayPause stays True.
    ''' </summary>
    Private Sub btnPlayDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayDir.Click
        Dim DirName As String
        Dim OnLines() = lblOnStr.Text.Split(Chr(13))
        Dim d() As String
        Dim DeviceIndex As Short = 0
        For DeviceIndex = 0 To LanneLor.AmountOfDevices
            d = OnLines(DeviceIndex).Split(" ")
            SetPowerAddres(d(DeviceIndex), DeviceIndex)
        Next
        ' A False result abandons the preview after the outputs have already been switched.
        If Not bsp(0)(True) Then Exit Sub
        If PlayPause Then
            Try
                DirName = txtSelMusicDir.Text
                If My.Computer.FileSystem.DirectoryExists(DirName) Then
                    bsp(0).prAudioFilesIndex = -1
                    bsp(0).prMusicDir = DirName
                    bsp(0).prIsLoop = True
                    bsp(0).prEvent_Type = prEvent_Type
                    bsp(0).Play()
                    btnPlayDir.BackgroundImage = My.Resources.Pause
                    PlayPause = False
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            StopPlay()
        End If
    End Sub
    ''' <summary>
    ''' Turns a string of '0'/'1' characters into one Boolean per output channel of the active
    ''' controller kind and writes them all in a single call. Extra characters are ignored, and
    ''' missing ones leave their channels off. For example, with 8 channels, '101' switches on
    ''' channels 0 and 2 only. Index picks the device only for the IAHAL kind.
    ''' </summary>
    Friend Sub SetPowerAddres(ByVal OnStr As String, ByVal Index As Short)
        Dim OutChannelCount As Short
        Select Case frmMain.ucMain1.prControlKind
            Case Kind_ADAM
                OutChannelCount = cAdam1.prChannelsCount
            Case Kind_IAHAL
                OutChannelCount = cIaWeb1(Index).prOutChCount
            Case Kind_SerialPort
                OutChannelCount = GetRelaysCount(cIA1.prModel)
        End Select
        ' A channel count of 0, including an unmatched controller kind, declares an empty array
        ' with upper bound -1, and the loop below does not run.
        Dim ChannelArr(OutChannelCount - 1) As Boolean
        For y As Short = 0 To OutChannelCount - 1
            If y <= OnStr.Length - 1 Then ChannelArr(y) = (OnStr(y) = "1")
        Next y
        Select Case frmMain.ucMain1.prControlKind
            Case Kind_ADAM
                cAdam1.Set_Values(ChannelArr)
            Case Kind_IAHAL
                cIaWeb1(Index).WriteOutputs(ChannelArr, cIaWeb1(Index).prActiv)
            Case Kind_SerialPort
                cIA1.SetRelaysState(ChannelArr)
        End Select
    End Sub
    ''' <summary>
    ''' The bell preview uses the same zone setup and gate as the folder preview, then plays the
    ''' stored list as a playlist. Entries are names relative to the Media folder under MainPath,
    ''' joined with Sep_String; 'a.mp3', Sep_String and 'b.mp3' become two full paths. An empty list
    ''' still splits into one entry, the bare Media folder path.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        Dim DirName As String
        Dim OnLines() = lblOnStr.Text.Split(Chr(13))
        Dim d() As String
        Dim DeviceIndex As Short = 0
        For DeviceIndex = 0 To LanneLor.AmountOfDevices
            d = OnLines(DeviceIndex).Split(" ")
            SetPowerAddres(d(DeviceIndex), DeviceIndex)
        Next
        If Not bsp(0)(True) Then Exit Sub
        If PlayPause Then
            Try
                With bsp(0)
                    Dim filesNames() As String = Split(txtAllFileNames_Real.Text, Sep_String)
                    For fi As Short = 0 To filesNames.Length - 1
                        filesNames(fi) = MainPath & "Media\" & filesNames(fi)
                    Next
                    ' The Decimal value is rounded to a whole Short here, using banker's rounding.
                    Dim volm As Short = nudVolume.Value
                    .Play_Playlist(filesNames, volm, chkReplay.Checked)
                End With
                btnPlay.BackgroundImage = My.Resources.Pause
                PlayPause = False
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else
            StopPlay()
        End If

    End Sub

    ''' <summary>
    ''' Calling StopPlay here keeps a preview from playing on after the dialog closes.
    ''' </summary>
    Private Sub frmEditEvent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        StopPlay()
    End Sub
    ''' <summary>
    ''' IsOkExit is reset on every load, so a reused form starts unconfirmed. The Erev Chag box
    ''' shows the shared setting, not a per-event value.
    ''' </summary>
    Private Sub frmEditEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        IsOkExit = False
        chkErevChag.Checked = pSettings.ErevChagAsErevShabt
        pnlAllAreas.Visible = True
    End Sub
    ''' <summary>
    ''' For each '1' in OnStr, adds the area name at the same position from group Grp's names in
    ''' pSettings, followed by a space. For example, '011' with names A, B, C gives 'B C '. With
    ''' bDefault it shows a fixed Hebrew default label instead.
    ''' </summary>
    Private Sub UpdateAreasOn_OLD(ByVal OnStr As String, ByVal bDefault As Boolean, ByVal Grp As Short)
        Dim str As String = ""
        If Not bDefault Then
            Dim strAreasNames() As String = Split(pSettings.Areas_Names(Grp), SepStr)
            For i As Short = 0 To OnStr.Length - 1
                If OnStr(i) = "1" Then
                    str = str & strAreasNames(i) & " "
                End If
            Next i
        Else
            str = "ברירת המחדל"
        End If
        lblAreas.Text = str
    End Sub

    
#End Region


    ''' <summary>
    ''' Both radio handlers set visibility from rbnMusic alone, so whichever one fires, the folder
    ''' panel shows for music and the file panel for bells. The type is set only when the user
    ''' clicked the button, which avoids a loop with prEvent_Type, since that setter checks these
    ''' buttons itself.
    ''' </summary>
    Private Sub rbnMusic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnMusic.CheckedChanged
        pnlDirAudio.Visible = rbnMusic.Checked
        pnlAudio.Visible = Not rbnMusic.Checked
        If rbnMusic.Focused Then
            prEvent_Type = enmSoundKind.Musica
        End If
    End Sub

    ''' <summary>
    ''' Mirrors rbnMusic_CheckedChanged, so the panel state is the same whichever button raises the
    ''' event.
    ''' </summary>
    Private Sub rbnBell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnBell.CheckedChanged
        pnlDirAudio.Visible = rbnMusic.Checked
        pnlAudio.Visible = Not rbnMusic.Checked
        If rbnBell.Focused Then
            prEvent_Type = enmSoundKind.SirenOrBell
        End If
    End Sub

    ''' <summary>
    ''' Writes to the shared pSettings at once on a user change, even if the dialog is later closed
    ''' without OK.
    ''' </summary>
    Private Sub chkErevChag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkErevChag.CheckedChanged
        If chkErevChag.Focused Then
            pSettings.ErevChagAsErevShabt = chkErevChag.Checked
        End If
    End Sub

    Private Sub lblVolume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

   
    ''' <summary>
    ''' txtAllFileNames_Real keeps the Sep_String-joined list used for saving and playback; the view
    ''' box shows the same list one name per line.
    ''' </summary>
    Private Sub txtAllFileNames_Real_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAllFileNames_Real.TextChanged
        txtAllFileNames_View.Text = txtAllFileNames_Real.Text.Replace(Sep_String, vbNewLine)
    End Sub

    ''' <summary>
    ''' Typed digits may not update Value until the box is validated, so the end time is also
    ''' recomputed on each key release.
    ''' </summary>
    Private Sub nudDuration_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudDuration.KeyUp
        dtpEndHour.Value = dtpStartHour.Value.AddSeconds(nudDuration.Value)
    End Sub

    ''' <summary>
    ''' Skipped while the end picker has focus, because dtpEndHour_ValueChanged is then deriving the
    ''' duration, and writing back would fight the user's edit. For example, a start of 08:00:00
    ''' with a duration of 90 gives an end of 08:01:30.
    ''' </summary>
    Private Sub nudDuration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDuration.ValueChanged
        If Not dtpEndHour.Focused Then
            dtpEndHour.Value = dtpStartHour.Value.AddSeconds(nudDuration.Value)
        End If
    End Sub

    ''' <summary>
    ''' Moving the start keeps the duration and shifts the end; a start of 10:00:00 with 30 seconds
    ''' ends at 10:00:30.
    ''' </summary>
    Private Sub dtpStartHour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartHour.ValueChanged
        dtpEndHour.Value = dtpStartHour.Value.AddSeconds(nudDuration.Value)
    End Sub

    Private Sub dtpEndHour_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpEndHour.KeyUp
    End Sub

    Private Sub dtpEndHour_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpEndHour.MouseUp
    End Sub

    ''' <summary>
    ''' Only user edits of the end time derive the duration. It is computed from time-of-day
    ''' seconds, so the pickers' date parts are ignored; a start of 08:00:00 and an end of 08:01:30
    ''' give 90. An earlier end gives a negative difference, and btnOK_Click refuses to close on a
    ''' negative duration.
    ''' </summary>
    Private Sub dtpEndHour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEndHour.ValueChanged
        If dtpEndHour.Focused Then
            nudDuration.Value = dtpEndHour.Value.TimeOfDay.TotalSeconds - dtpStartHour.Value.TimeOfDay.TotalSeconds
        End If
    End Sub

    ''' <summary>
    ''' Unlike volume, looping is pushed to bsp(0) on every change, including changes made in code
    ''' while the form is filled.
    ''' </summary>
    Private Sub chkReplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReplay.CheckedChanged
        bsp(0).prIsLoop = chkReplay.Checked
    End Sub
End Class
