' Plays a list of audio files through the BASS library using one shared stream handle, and also
' manages the output device and a recording input. Messages go out through the ErrMessage and
' NormalMessage events and through showMsg. A folder set in prMusicDir is scanned and sorted into
' an array of paths. prPlayListFiles checks each path and turns it into a dtPlayList row with an
' Enable flag. Play opens the next enabled row through OpenMediaFile, and Timer1 polls every 500
' ms, calling Play again once the channel stops. Changing the output device restarts BASS through
' prAudioDeviceIndex, which releases the stream, while microphone settings go through
' SetMicVolume.
Imports Un4seen.Bass

Public Class cBassPlayer

#Region "My Events"

    ''' <summary>
    ''' Raised by Play whenever the playlist position changes, sometimes twice in one call: once
    ''' after the increment and again when the end of the list resets the index to 0.
    ''' </summary>
    Public Event AudioFilesIndexChanged(Index As Integer)
    ''' <summary>
    ''' Carries user-facing error text; most senders pick it by pSettings.InterfaceLanguage, with 1
    ''' giving the Hebrew text and 0 the English one, and append the reporting member's name on its
    ''' own line.
    ''' </summary>
    Public Event ErrMessage(Str As String)
    ''' <summary>
    ''' Raised by Play with the folder, the file name and the playlist index of the entry about to
    ''' be opened.
    ''' </summary>
    Public Event NormalMessage(Str As String)
#End Region

    ''' <summary>
    ''' Result of the last device scan: True only when Refresh_Audio_DeviceList found at least one
    ''' enabled output device.
    ''' </summary>
    Private myHasEnableAudioDevice As Boolean = False
    ''' <summary>
    ''' Output volume in percent; prVolume caps values above 100 before storing them.
    ''' </summary>
    Private myVolume As Integer = 100
    Private myMicOnOff As Boolean = True
    Private myMicVolume As Single = 1
    ''' <summary>
    ''' Zero-based dtPlayList row of the current entry; Play_Playlist sets it to -1 so that Play's
    ''' first increment lands on row 0.
    ''' </summary>
    Private myAudioFilesIndex As Integer
    Private myFree_Licence As Boolean = False

    ''' <summary>
    ''' stream is the one channel handle shared by OpenMediaFile, CloseClip, GetAudioDuration,
    ''' getDuration, prBASS_ACTIVE and the timer, with 0 meaning no stream; bErr holds the result of
    ''' the latest BASS call.
    ''' </summary>
    Private bErr As Boolean, stream As Integer = 0

    '
    ' Variables
    '

    Friend EmptyDir As Boolean = False


    Private Const col_Filename As String = "Filename"
    Private Const col_Enable As String = "Enable"


    Public AutoStart As Boolean
    ''' <summary>
    ''' False while prPlayListFiles is checking files and True again afterwards, even when an
    ''' exception cut the checks short.
    ''' </summary>
    Public IsReady As Boolean = True
    ''' <summary>
    ''' Polls the channel state; Timer1_Tick calls Play when the channel has stopped, which is how
    ''' the playlist moves from one entry to the next.
    ''' </summary>
    Dim Timer1 As Timer

    ''' <summary>
    ''' One row per playlist entry in play order, holding the path and the Enable flag set by
    ''' prPlayListFiles; Play reads it by prAudioFilesIndex.
    ''' </summary>
    Private dtPlayList As New DataTable

    ''' <summary>
    ''' Names of the enabled output devices from the last scan, or Nothing when none was found;
    ''' prAudioDeviceIndex maps list index i to BASS device i + 1.
    ''' </summary>
    Private DevArr As String()
    ''' <summary>
    ''' Recording device descriptions indexed by BASS recording device number; an empty array when
    ''' the scan found no recording device.
    ''' </summary>
    Private Microphones As String()

    Property prAudioFilesIndex() As Integer
        Get
            Return myAudioFilesIndex
        End Get
        Set(ByVal value As Integer)
            myAudioFilesIndex = value
        End Set
    End Property

    Private Media_Position As Double
    Private Media_Duration As Double

    Private myPlaylistFiles() As String
    Private myMusicDir As String = ""

    Private isLoop As Boolean = False
    Private isAudioOnly As Boolean = False
    Private isFullScreen As Boolean = False

    Private myBASS_ACTIVE As BASSActive = BASSActive.BASS_ACTIVE_STOPPED

    Private mediaPosition As Long
    Private currentPlaybackRate As Double = 1.0

    Private UseHand As IntPtr
    Private UseCtrl As Control
    Private FsDrain As IntPtr = IntPtr.Zero

    Private myMusicDeviceIndex As Byte = 0

    ''' <summary>
    ''' Window handle value passed to BASS_Init whenever prAudioDeviceIndex or the lost-buffer
    ''' recovery in Play restarts BASS, so it must be set before those run.
    ''' </summary>
    Private myWinInt As Integer
    Property prWinInt() As Integer
        Get
            Return myWinInt
        End Get
        Set(ByVal value As Integer)
            myWinInt = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares BASS before any other member runs: loads the WMA add-on, initializes the default
    ''' output device (-1) at 44100 Hz, then scans output and recording devices. If the scan finds
    ''' an enabled device, Refresh_Audio_DeviceList reassigns prAudioDeviceIndex, which restarts
    ''' BASS on device 1 (list index 0 plus 1). The timer and the playlist columns are created last.
    ''' </summary>
    Public Sub New()

        BassNet.Registration("registration@company.example", "YOUR_REGISTRATION_KEY")

        bErr = Bass.BASS_PluginLoad("basswma.dll")
        bErr = Bass.BASS_Init(-1, 44100, BASSInit.BASS_DEVICE_DEFAULT, IntPtr.Zero)

        Refresh_Audio_DeviceList(False)
        Refresh_Microphones_DeviceList(False)

        Timer1 = New Timer
        Timer1.Interval = 500
        AddHandler Timer1.Tick, AddressOf Timer1_Tick

        dtPlayList.Columns.Add(col_Filename, GetType(String))
        dtPlayList.Columns.Add(col_Enable, GetType(Boolean))

    End Sub

    Private myEvent_Type As Byte
    Property prEvent_Type() As Byte
        Get
            Return myEvent_Type
        End Get
        Set(ByVal value As Byte)
            myEvent_Type = value
            Select Case myEvent_Type
                Case EventType.Public_Announcement

                Case EventType.Music
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Chooses the sort prMusicDir applies; it only takes effect the next time prMusicDir is set.
    ''' </summary>
    Private myMusicOrder As Byte
    Property prMusicOrder() As Byte
        Get
            Return myMusicOrder
        End Get
        Set(ByVal value As Byte)
            myMusicOrder = value
        End Set
    End Property


    ''' <summary>
    ''' Stops the current channel and the timer so that Timer1_Tick cannot start the next entry, and
    ''' clears myListEnded. The stream stays allocated until OpenMediaFile or GetAudioDuration frees
    ''' it.
    ''' </summary>
    Public Sub CloseClip()
        myListEnded = False
        Try
            ' BASS handles are unsigned 32-bit values, so in an Integer they can be negative;
            ' Math.Abs(...) > 0 therefore tests for any nonzero handle.
            If Math.Abs(stream) > 0 Then
                '  Stop the stream
                bErr = Bass.BASS_ChannelStop(stream)
                Timer1.Enabled = False
            End If
        Catch ex As Exception
            ' On an exception the message shows myFilename with MainPath removed, and the timer is
            ' still switched off.
            showMsg(myFilename.Replace(MainPath, "") & vbNewLine & ex.Message, pSettings.InterfaceLanguage, "CloseClip")
            Timer1.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Setting rebuilds dtPlayList from the array, one row per path in the same order, and stops
    ''' the timer. A row is enabled only if its file exists, is not empty and BASS can open a stream
    ''' on it. The first two failures also raise ErrMessage, while a stream failure disables the row
    ''' without a message.
    ''' </summary>
    Property prPlayListFiles As String()
        Get
            Return myPlaylistFiles
        End Get
        Set(value As String())
            IsReady = False
            Try

                myPlaylistFiles = value
                dtPlayList.Rows.Clear()

                Timer1.Enabled = False

                Dim MyFileInfo As IO.FileInfo
                For I As Int16 = 0 To myPlaylistFiles.Length - 1
                    dtPlayList.Rows.Add()
                    Dim R = dtPlayList.Rows(I)
                    R.Item(col_Filename) = myPlaylistFiles(I)
                    MyFileInfo = New IO.FileInfo(myPlaylistFiles(I))

                    If Not MyFileInfo.Exists Then
                        Dim Str As String
                        Select Case pSettings.InterfaceLanguage
                            Case 1
                                Str = MyFileInfo.Name & vbNewLine & "הקובץ אינו קיים"
                            Case Else
                                Str = MyFileInfo.Name & vbNewLine & "File not exist"
                        End Select
                        RaiseEvent ErrMessage(Str)
                        R.Item(col_Enable) = False
                    ElseIf MyFileInfo.Length = 0 Then
                        Dim Str As String
                        Select Case pSettings.InterfaceLanguage
                            Case 1
                                Str = MyFileInfo.Name & vbNewLine & "הקובץ ריק"
                            Case Else
                                Str = MyFileInfo.Name & vbNewLine & "Empty File"
                        End Select
                        RaiseEvent ErrMessage(Str)

                        R.Item(col_Enable) = False
                    Else
                        Dim AudioFile As Integer

                        ' Trial open with the same float-sample flag that OpenMediaFile uses.
                        AudioFile = Bass.BASS_StreamCreateFile(MyFileInfo.FullName, 0, 0, BASSFlag.BASS_SAMPLE_FLOAT)
                        If AudioFile = 0 Then
                            R.Item(col_Enable) = False
                        Else
                            R.Item(col_Enable) = True
                            ' The stream was only a test; Play opens its own.
                            Bass.BASS_StreamFree(AudioFile)
                        End If
                    End If
                    R = Nothing
                Next
            Catch ex As Exception
                ' An exception ends the loop: rows added so far keep their flags and the rest of
                ' the array is not added.
                RaiseEvent ErrMessage(ex.Message)
            End Try


            IsReady = True
        End Set
    End Property


    ''' <summary>
    ''' Current BASSActive state of the shared stream as an Integer; Timer1_Tick compares it with
    ''' BASSActive values.
    ''' </summary>
    ReadOnly Property prBASS_ACTIVE As Integer
        Get
            Return Bass.BASS_ChannelIsActive(stream)
        End Get
    End Property

    ''' <summary>
    ''' Default property indexed by ShowMsg1. Each read rescans the devices first, so it reflects
    ''' the hardware as it is now. With ShowMsg1 True and no device found, it also shows a message
    ''' through showMsg for languages 0 and 1. Writing sets only the cached flag, which the next
    ''' read overwrites.
    ''' </summary>
    Default Property prHasEnableAudioDevice(ShowMsg1 As Boolean) As Boolean
        Get
            Refresh_Audio_DeviceList(False)
            If ShowMsg1 = True And Not myHasEnableAudioDevice Then
                Select Case pSettings.InterfaceLanguage
                    Case 0
                        showMsg("No audio device is available", 0, "prGetDevicesCount")
                    Case 1
                        showMsg("אין התקני שמע זמינים", 1, "prGetDevicesCount")
                End Select
            End If

            Return myHasEnableAudioDevice
        End Get
        Set(value As Boolean)
            myHasEnableAudioDevice = value
        End Set
    End Property

    ''' <summary>
    ''' Setting replaces the playlist with the audio files of that folder. Only files ending in
    ''' .mp3, .snd, .wav or .wma, in any letter case, are taken, and subfolders are not searched.
    ''' The names are sorted by prMusicOrder and then pass through prPlayListFiles. A missing folder
    ''' leaves an empty playlist.
    ''' </summary>
    Property prMusicDir as String
        Get
            Return myMusicDir
        End Get
        Set(Value As String)
            ' Remembers the last missing folder that was reported, so setting the same missing
            ' path again raises no second ErrMessage; a different missing path is reported and
            ' remembered.
            Static MyMusicDirStr As String = "?!?!"

            myMusicDir = Value

            ' Work table used only for sorting; it is disposed once the sorted names have been
            ' handed over.
            Dim MyDataTable As New DataTable("Table")
            MyDataTable.Columns.Add("FileName", GetType(String))
            MyDataTable.Columns.Add("Title", GetType(String))
            MyDataTable.Columns.Add("Date", GetType(Date))
            MyDataTable.Columns.Add("ID", GetType(Integer))


            If Not My.Computer.FileSystem.DirectoryExists(myMusicDir) Then
                If Not myMusicDir = MyMusicDirStr Then

                    Select Case pSettings.InterfaceLanguage
                        Case 1
                            RaiseEvent ErrMessage(myMusicDir & vbNewLine & " התיקייה אינה קיימת" & vbNewLine & "prMusicDir")
                        Case 0
                            RaiseEvent ErrMessage(myMusicDir & vbNewLine & " Directory not exist" & vbNewLine & "prMusicDir")
                    End Select
                    MyMusicDirStr = myMusicDir
                End If
                dtPlayList.Rows.Clear()
                ' The empty array goes through the prPlayListFiles setter, which also stops the
                ' timer.
                prPlayListFiles = New String() {}
            Else


            For Each I As String In My.Computer.FileSystem.GetFiles(myMusicDir)

                Dim MyFileInfo As IO.FileInfo = New IO.FileInfo(I)
                Dim MyExtension As String
                MyExtension = MyFileInfo.Extension.ToLower
                Select Case MyExtension
                    Case ".mp3", ".snd", ".wav", ".wma"

                        Dim MyNewRow As DataRow
                        MyNewRow = MyDataTable.NewRow
                        MyNewRow.Item("FileName") = MyFileInfo.FullName
                        MyNewRow.Item("Date") = MyFileInfo.LastWriteTime
                        MyNewRow.Item("Title") = "None"

                        ' Each row gets a random ID from 0 to 100000; for example, Rnd() returning
                        ' 0.42 gives 42000. Sorting by ID then gives a shuffled order.
                        Randomize(Now.Ticks)
                        MyNewRow.Item("ID") = CInt(Rnd() * 100000)
                        MyDataTable.Rows.Add(MyNewRow)


                    Case Else

                End Select
            Next

                MyDataTable.AcceptChanges()
            ' An empty folder raises the message below, but the code carries on and ends with an
            ' empty playlist.
            EmptyDir = MyDataTable.Rows.Count = 0
            If EmptyDir Then
                Select Case pSettings.InterfaceLanguage
                    Case 1
                        RaiseEvent ErrMessage(myMusicDir & vbNewLine & "התיקייה ריקה" & vbNewLine & "prMusicDir")
                    Case 0
                        RaiseEvent ErrMessage(myMusicDir & vbNewLine & "Empty directory" & vbNewLine & "prMusicDir")
                End Select

            End If

            Dim DataView1 As New DataView(MyDataTable)

            ' Music_Order_AB sorts by full path and Music_Order_Date by last write time. Anything
            ' else sorts by the random ID, giving a shuffled order.
            Select Case prMusicOrder
                Case Music_Order_AB
                    DataView1.Sort = "FileName"
                Case Music_Order_Date
                    DataView1.Sort = "Date"
                Case Else
                'randomize
                    DataView1.Sort = "ID"
            End Select

            ' Sized to the row count; with 0 rows the upper bound is -1 and the array is empty.
            Dim Str(DataView1.Count - 1) As String
            dtPlayList.Rows.Clear()
            Timer1.Enabled = False

            For I As Int16 = 0 To DataView1.Count - 1
                    dtPlayList.Rows.Add()

                    Str(I) = DataView1.Item(I).Item("FileName")
                Next

                ' prPlayListFiles clears dtPlayList and refills it with one checked row per sorted
                ' name.
                prPlayListFiles = Str
                MyDataTable.Dispose()
                DataView1.Dispose()

            End If

        End Set
    End Property


    ''' <summary>
    ''' Play reads this flag at the end of the list to decide whether to wrap to row 0 or stop.
    ''' </summary>
    Property prIsLoop As Boolean
        Get
            Return isLoop
        End Get
        Set(ByVal value As Boolean)
            isLoop = value
        End Set
    End Property

    ''' <summary>
    ''' Setting applies the new state at once through SetMicVolume.
    ''' </summary>
    Property prMicOnOff() As Boolean
        Get
            Return myMicOnOff
        End Get
        Set(ByVal value As Boolean)
            myMicOnOff = value
            SetMicVolume()
        End Set
    End Property

    ''' <summary>
    ''' Initializes recording device input_ and reads its input flags and level. If the query fails
    ''' (flags -1) or the level is negative, the master input (-1) is read instead, and a level that
    ''' is still negative becomes 1. The type bits, masked with BASS_INPUT_TYPE_MASK, are turned
    ''' into a description in str_.
    ''' </summary>
    Public Sub UpdateInputInfo(ByVal input_ As Integer)
        ' initialize recording device
        Bass.BASS_RecordInit(input_)

        Dim flags As long, l As Single
        flags = Bass.BASS_RecordGetInput(input_, l)
        If flags = -1 Or l < 0 Then
            flags = Bass.BASS_RecordGetInput(- 1, l) ' try master control instead
            If l < 0 Then l = 1
        End If

        Dim str_ As String

        ' display the input source type/state
        Dim lType As Long = flags And BASSInputType.BASS_INPUT_TYPE_MASK
        If lType = BASSInputType.BASS_INPUT_TYPE_DIGITAL Then
            str_ = "digital"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_LINE Then
            str_ = "line-in"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_MIC Then
            str_ = "microphone"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_SYNTH Then
            str_ = "midi synth"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_CD Then
            str_ = "analog cd"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_PHONE Then
            str_ = "telephone"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_SPEAKER Then
            str_ = "pc speaker"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_WAVE Then
            str_ = "wave/pcm"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_AUX Then
            str_ = "aux"
        ElseIf lType = BASSInputType.BASS_INPUT_TYPE_ANALOG Then
            str_ = "analog"
        Else
            str_ = "undefined"
        End If

    End Sub

    ''' <summary>
    ''' When True, Play opens each entry but never starts the channel.
    ''' </summary>
    Property prFreeLicence() As Boolean
        Get
            Return myFree_Licence
        End Get
        Set(value As Boolean)
            myFree_Licence = value
        End Set
    End Property

    ''' <summary>
    ''' Applies myMicOnOff and myMicVolume to input myMicIndex of the recording device, and does
    ''' nothing when no recording device was listed. Microphones must already have been filled by
    ''' Refresh_Microphones_DeviceList, as the constructor does. The outcome is judged by
    ''' BASS_ErrorGetCode right after the call.
    ''' </summary>
    Private Sub SetMicVolume()
        If Microphones.Length > 0 Then
            Select Case myMicOnOff
                Case False
                    bErr = Bass.BASS_RecordSetInput(myMicIndex, BASSInput.BASS_INPUT_OFF, myMicVolume) 'stop recording in order to prevent the saving to file of the microphone voice
                Case True
                    bErr = Bass.BASS_RecordSetInput(myMicIndex, BASSInput.BASS_INPUT_ON, myMicVolume) 'start recording
            End Select

            ' On BASS_ERROR_INIT the recording device is initialized and selected. Errors are
            ' reported only while the microphone is on.
            Select Case Bass.BASS_ErrorGetCode()
                Case BASSError.BASS_OK 'No error code - Everything is ok – Voila!

                Case BASSError.BASS_ERROR_INIT
                    bErr = Bass.BASS_RecordInit(myMicIndex)
                    bErr = Bass.BASS_RecordSetDevice(myMicIndex)
                    If myMicOnOff Then
                        If Not bErr Then ErrorReport("SetMicVolume", "BASS_RecordSetDevice")
                    End If
                    ' The device is ready now, so the input is set once more.
                    Bass.BASS_RecordSetInput(myMicIndex, If(myMicOnOff, BASSInput.BASS_INPUT_ON, BASSInput.BASS_INPUT_OFF), myMicVolume)
                Case BASSError.BASS_ERROR_ILLPARAM
                    If myMicOnOff Then
                        ErrorReport("SetMicVolume", "This device has a problem." & vbNewLine & "Try another microphone!")
                    End If
                Case Else
                    If myMicOnOff Then
                        If Not bErr Then ErrorReport("SetMicVolume", "BASS_RecordSetInput")
                    End If
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Setting applies the level at once through SetMicVolume, whether the microphone is on or off.
    ''' </summary>
    Property prMicVolume() As Single
        Get
            Return myMicVolume
        End Get
        Set(ByVal value As Single)
            myMicVolume = value
            SetMicVolume()
        End Set
    End Property

    ''' <summary>
    ''' Values above 100 are capped, then the percentage is scaled to 0 to 1 for BASS: 150 becomes
    ''' 100 and then 1.0, and 40 becomes 0.4. With no device list the value is still stored, but
    ''' BASS is not called and ErrMessage reports that no device is available. BASS_SetVolume sets
    ''' the output device's volume, not the stream's.
    ''' </summary>
    Property prVolume() As Integer
        Get
            Return myVolume
        End Get
        Set(ByVal value As Integer)
            If value > 100 Then value = 100
            myVolume = value

            If DevArr Is Nothing Then RaiseEventNoSoundDevice() : Return

            bErr = Bass.BASS_SetVolume(myVolume / 100)
            If Not bErr Then ErrorReport("prVolume", "BASS_SetVolume")

            If stream > 0 Then
            End If

        End Set
    End Property

    ''' <summary>
    ''' Raises the no-device message tagged prVolume; Play_Playlist uses it too. Languages other
    ''' than 0 and 1 raise nothing.
    ''' </summary>
    Private Sub RaiseEventNoSoundDevice()
        Select Case pSettings.InterfaceLanguage
            Case 0
                RaiseEvent ErrMessage("No audio device is available" & vbNewLine & "prVolume")

            Case 1
                RaiseEvent ErrMessage("אין התקני שמע זמינים" & vbNewLine & "prVolume")

        End Select
    End Sub

    ''' <summary>
    ''' Entry point for playing a list of files. With an enabled device it stops any clip, sets
    ''' looping, sets the index to -1 so that Play starts at row 0, loads and checks the files, sets
    ''' the volume (a Byte, capped at 100) and starts the first entry. Without a device it only
    ''' raises the no-device message.
    ''' </summary>
    Sub Play_Playlist(Files() As String, Volume As Byte, isLoop As Boolean)

        If prHasEnableAudioDevice(False) Then

            CloseClip()
            prIsLoop = isLoop
            prAudioFilesIndex = -1
            prEvent_Type = EventType.Public_Announcement

            prPlayListFiles = Files
            prVolume = Volume

            Play()
        Else
            RaiseEventNoSoundDevice()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next playlist entry and starts it; Play_Playlist calls it for the first entry
    ''' and Timer1_Tick calls it whenever the channel has stopped. The index is raised before
    ''' anything is checked, so each call moves on exactly one row. Any exception is reported
    ''' through ErrMessage with the file path minus MainPath.
    ''' </summary>
    Sub Play()
        Dim Filename As String = ""
        Try


            prAudioFilesIndex += 1
            RaiseEvent AudioFilesIndexChanged(prAudioFilesIndex)

            ' Past the last row: with 3 rows, for example, index 2 becomes 3 here. With looping
            ' the index wraps to 0 and playback continues. Otherwise the index resets to 0, the
            ' timer stops and myListEnded is set, so nothing plays until Play is called again.
            If prAudioFilesIndex >= dtPlayList.Rows.Count Then

                If isLoop Then ' restart the play back
                    prAudioFilesIndex = 0
                    RaiseEvent AudioFilesIndexChanged(prAudioFilesIndex)
                Else
                    prAudioFilesIndex = 0
                    Timer1.Enabled = False
                    myListEnded = True
                    RaiseEvent AudioFilesIndexChanged(prAudioFilesIndex)

                    Return
                End If
            End If

            ' With looping on, an empty list gets past the check above with index 0, so this
            ' return keeps Rows.Item(0) from throwing.
            If dtPlayList.Rows.Count = 0 Then Return

            ' A disabled entry returns with the timer on, so its next tick finds the channel
            ' stopped and moves on to the following entry.
            If dtPlayList.Rows.Item(prAudioFilesIndex).Item(col_Enable) = False Then Timer1.Enabled = True : Return

            Filename = dtPlayList.Rows.Item(prAudioFilesIndex).Item(col_Filename)
            Dim MyFileInfo As IO.FileInfo = New IO.FileInfo(Filename)
            RaiseEvent NormalMessage(MyFileInfo.DirectoryName & vbNewLine & MyFileInfo.Name & vbNewLine & " Index: " & prAudioFilesIndex.ToString)
            ' When the file cannot be opened, the timer is stopped the first time that file fails;
            ' a repeated failure of the same file leaves the timer as it is. Either way this call
            ' plays nothing.
            If Not OpenMediaFile(Filename) Then
                Static LastFailedFilename As String = ""

                If Not LastFailedFilename = Filename Then
                    LastFailedFilename = Filename
                    Timer1.Enabled = False
                End If

                Return
            End If

            ' start playback of the stream
            If Not prFreeLicence Then
                bErr = Bass.BASS_ChannelPlay(stream, False)
                ' Read at once, because any later BASS call would replace the error code.
                Dim MyBassErr As Integer = Bass.BASS_ErrorGetCode()
                If Not bErr Then ' Problem playback of selected device
                    Select Case MyBassErr
                        ' A lost buffer is handled by restarting BASS on the chosen device,
                        ' opening the file again (the restart freed its stream) and trying once
                        ' more. The +1 skips BASS device 0, which is the no-sound device.
                        Case BASSError.BASS_ERROR_BUFLOST
                            Bass.BASS_Free()
                            bErr = Bass.BASS_Init(myDeviceIndex + 1, 44100, BASSInit.BASS_DEVICE_DEFAULT, prWinInt)
                            OpenMediaFile(Filename)
                            bErr = Bass.BASS_ChannelPlay(stream, False)

                        Case Else
                            ErrorReport("Play", "BASS_ChannelPlay")
                    End Select
                End If
            End If

            ' Enabled after each successful open; this polling detects the end of the clip and
            ' chains to the next entry.
            Timer1.Enabled = True

        Catch ex As Exception
            Select Case pSettings.InterfaceLanguage
                Case 1
                    RaiseEvent ErrMessage("יש בעיה בקובץ " & vbNewLine & ex.Message & vbNewLine & Filename.Replace(MainPath, "") & vbNewLine & "Sub Play")
                Case Else
                    RaiseEvent ErrMessage("File Problem " & vbNewLine & ex.Message & vbNewLine & Filename.Replace(MainPath, "") & vbNewLine & "Sub Play")
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Returns the length of FileName in seconds by opening it on the shared stream handle. The
    ''' previous stream is freed first, so anything playing through it stops, and the new handle
    ''' stays in stream afterwards. Bytes are converted to seconds using the channel's format:
    ''' 1,764,000 bytes of 16-bit stereo at 44100 Hz is 10 s. A failed open is sent to ErrorReport,
    ''' with an empty-file note when the file has 0 bytes.
    ''' </summary>
    Function GetAudioDuration(FileName As String) As Single
        If Not stream = 0 Then bErr = Bass.BASS_StreamFree(stream)
        If Not bErr Then ErrorReport("GetAudioDuration", "BASS_StreamFree")

        stream = Bass.BASS_StreamCreateFile(FileName, 0, 0, BASSFlag.BASS_SAMPLE_LOOP)
        Dim MyFileInfo As New IO.FileInfo(FileName)

        Dim Str As String = ""
        If MyFileInfo.Length = 0 Then
            Select Case pSettings.InterfaceLanguage
                Case 1
                    Str = "הקובץ ריק"
                Case Else
                    Str = "Empty File"
            End Select

        End If
        If stream = 0 Then ErrorReport("GetAudioDuration ," & Str, "FileName=" & MyFileInfo.Name & vbNewLine & "BASS_StreamCreateFile ,Length=" & MyFileInfo.Length.ToString)


        Dim duration As Long = Bass.BASS_ChannelGetLength(stream, BASSMode.BASS_POS_BYTES)
        Return Bass.BASS_ChannelBytes2Seconds(stream, duration)
    End Function

    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' Sets the language ErrorReport uses for its FILEOPEN and INIT messages; other messages use
    ''' pSettings.InterfaceLanguage instead.
    ''' </summary>
    WriteOnly Property prInterfaceLanguage() As Byte
        Set(value As Byte)
            InterfaceLanguage = value

        End Set
    End Property

    ''' <summary>
    ''' Turns the last BASS error code into text and shows it through showMsg under the reporting
    ''' member's name. It must run right after the failing call, because any BASS call in between
    ''' replaces the code. BASS_OK shows nothing. FILEOPEN and INIT first show a localized message
    ''' and then, like every positive code, the generic one, for example "BASS_StreamCreateFile /
    ''' Err=2 / FILEOPEN". BASS_ERROR_UNKNOWN is -1, so it is named but never shown.
    ''' </summary>
    Private Sub ErrorReport(SubName As String, FuncStr As String)
        Dim ErrCode As Integer = Bass.BASS_ErrorGetCode
        Dim ErrStr As String = ""

        ErrStr = ErrStr & FuncStr & " / Err=" & ErrCode.ToString & " / "
        Select Case ErrCode
            Case BASSError.BASS_OK
                Return
            Case BASSError.BASS_ERROR_MEM
                ErrStr = ErrStr & "MEM" ' 1 memory error
            Case BASSError.BASS_ERROR_FILEOPEN
                ErrStr = ErrStr & "FILEOPEN" ' 2 can't open the file
                Select Case InterfaceLanguage
                    Case 1
                        showMsg("יש בעיה בפתיחת הקובץ" & vbNewLine & ErrStr, 0, SubName) ' 2 can't open the file
                    Case 0
                        showMsg("Audio File Problem" & vbNewLine & ErrStr, 0, SubName) ' 2 can't open the file

                End Select
            Case BASSError.BASS_ERROR_DRIVER
                'Can't find a free/valid driver
                ErrStr = ErrStr & "DRIVER" ' 3 can't find a free/valid driver
            Case BASSError.BASS_ERROR_BUFLOST
                ErrStr = ErrStr & "BUFLOST" ' 4 the sample buffer was lost
            Case BASSError.BASS_ERROR_HANDLE
                ErrStr = ErrStr & "HANDLE" ' 5 invalid handle
            Case BASSError.BASS_ERROR_FORMAT
                ErrStr = ErrStr & "FORMAT" ' 6 unsupported sample format
            Case BASSError.BASS_ERROR_POSITION
                ErrStr = ErrStr & "POSITION" ' 7 invalid position
            Case BASSError.BASS_ERROR_INIT
                ErrStr = ErrStr & "INIT" ' 8 BASS_Init has not been successfully called
                Select Case InterfaceLanguage
                    Case 1
                        showMsg("יש בעיה בכרטיס הקול" & vbNewLine & ErrStr, 0, SubName)
                    Case 0
                        showMsg("Audio Device Problem" & vbNewLine & ErrStr, 0, SubName)

                End Select

            Case BASSError.BASS_ERROR_START
                ErrStr = ErrStr & "START" ' 9 BASS_Start has not been successfully called
            Case BASSError.BASS_ERROR_ALREADY
                ErrStr = ErrStr & "ALREADY" ' 14 already initialized

            Case BASSError.BASS_ERROR_NOCHAN
                ErrStr = ErrStr & "NOCHAN" ' 18 can't get a free channel
            Case BASSError.BASS_ERROR_ILLTYPE
                ErrStr = ErrStr & "ILLTYPE" ' 19 an illegal type was specified
            Case BASSError.BASS_ERROR_ILLPARAM
                ErrStr = ErrStr & "ILLPARAM" ' 20 an illegal parameter was specified
            Case BASSError.BASS_ERROR_NO3D
                ErrStr = ErrStr & "NO3D" ' 21 no 3D support
            Case BASSError.BASS_ERROR_NOEAX
                ErrStr = ErrStr & "NOEAX" ' 22 no EAX support
            Case BASSError.BASS_ERROR_DEVICE
                ErrStr = ErrStr & "DEVICE" ' 23 illegal device number
            Case BASSError.BASS_ERROR_NOPLAY
                ErrStr = ErrStr & "NOPLAY" ' 24 not playing
            Case BASSError.BASS_ERROR_FREQ
                ErrStr = ErrStr & "FREQ" ' 25 illegal sample rate
            Case BASSError.BASS_ERROR_NOTFILE
                ErrStr = ErrStr & "NOTFILE" ' 27 the stream is not a file stream
            Case BASSError.BASS_ERROR_NOHW
                ErrStr = ErrStr & "NOHW" ' 29 no hardware voices available
            Case BASSError.BASS_ERROR_EMPTY
                ErrStr = ErrStr & "EMPTY" ' 31 the file has no sample data
            Case BASSError.BASS_ERROR_NONET
                ErrStr = ErrStr & "NONET" ' 32 no internet connection could be opened
            Case BASSError.BASS_ERROR_CREATE
                ErrStr = ErrStr & "CREATE" ' 33 couldn't create the file
            Case BASSError.BASS_ERROR_NOFX
                ErrStr = ErrStr & "NOFX" ' 34 effects are not available
            Case BASSError.BASS_ERROR_NOTAVAIL
                ErrStr = ErrStr & "NOTAVAIL" ' 37 requested data is not available
            Case BASSError.BASS_ERROR_DECODE
                ErrStr = ErrStr & "DECODE" ' 38 the channel is a "decoding channel"
            Case BASSError.BASS_ERROR_DX
                ErrStr = ErrStr & "DX" ' 39 DirectX 8 or higher is not installed
            Case BASSError.BASS_ERROR_TIMEOUT
                ErrStr = ErrStr & "TIMEOUT" ' 40 connection timedout
            Case BASSError.BASS_ERROR_FILEFORM
                ErrStr = ErrStr & "FILEFORM" ' 41 unsupported file format
            Case BASSError.BASS_ERROR_SPEAKER
                ErrStr = ErrStr & "SPEAKER" ' 42 unavailable speaker
            Case BASSError.BASS_ERROR_VERSION
                ErrStr = ErrStr & "VERSION" ' 43 invalid BASS version (used by add-ons)
            Case BASSError.BASS_ERROR_CODEC
                ErrStr = ErrStr & "CODEC" ' 44 codec is not available/supported
            Case BASSError.BASS_ERROR_ENDED
                ErrStr = ErrStr & "ENDED" ' 45 the channel/file has ended
            Case BASSError.BASS_ERROR_BUSY
                ErrStr = ErrStr & "BUSY" ' 46 the device is busy
            Case BASSError.BASS_ERROR_UNKNOWN
                ErrStr = ErrStr & "UNKNOWN" 'BASS_ERROR_UNKNOWN -1 unknown error
        End Select

        If ErrCode > 0 Then
            showMsg(ErrStr, 0, SubName & " Error Report")
        End If

    End Sub

    ''' <summary>
    ''' Each read rescans the recording devices with error reporting turned on before returning the
    ''' list.
    ''' </summary>
    ReadOnly Property prGetMicrophonesNames() As String()
        Get
            Refresh_Microphones_DeviceList(True)
            Return Microphones
        End Get
    End Property

    ''' <summary>
    ''' Rescans the output devices and returns their names, or Nothing when none is enabled.
    ''' </summary>
    ReadOnly Property prGetDeviceNames() As String()
        Get
            Refresh_Audio_DeviceList(False)
            Return DevArr
        End Get
    End Property

    ''' <summary>
    ''' Number of enabled output devices after a rescan, or 0 when none was found.
    ''' </summary>
    ReadOnly Property prGetDevicesCount(ShowMsg1 As Boolean) As Int16
        Get
            Refresh_Audio_DeviceList(False)

            Dim ReturnValue As Int16 = 0
            If DevArr Is Nothing Then
                ReturnValue = 0
            Else
                ReturnValue = DevArr.Length
            End If

            Return ReturnValue
        End Get
    End Property

    Private myDeviceIndex As Byte = 0 ' default value
    ''' <summary>
    ''' Setting switches the output device. It stops the current clip and clamps the index to the
    ''' device list, where an index out of range or a missing list gives 0. It then frees BASS
    ''' completely and starts it again on BASS device index + 1, using prWinInt. Freeing BASS
    ''' releases the stream, so nothing resumes by itself. With 3 devices listed, value 2 opens BASS
    ''' device 3, and value 5 falls back to 0 and opens device 1.
    ''' </summary>
    Property prAudioDeviceIndex() As Byte
        Get
            Return myDeviceIndex
        End Get
        Set(ByVal value As Byte)
            CloseClip()
            If Not DevArr Is Nothing Then
                If value < DevArr.Length Then
                    myDeviceIndex = value
                Else
                    myDeviceIndex = 0
                End If
            Else
                myDeviceIndex = 0
            End If

            Bass.BASS_Free()

            If Not DevArr Is Nothing Then
                bErr = Bass.BASS_Init(myDeviceIndex + 1, 44100, BASSInit.BASS_DEVICE_DEFAULT, prWinInt)
                If Not bErr Then ErrorReport("prAudioDeviceIndex", "BASS_Init")
            Else
                Select Case pSettings.InterfaceLanguage
                    Case 0
                        RaiseEvent ErrMessage("No audio device is available" & vbNewLine & "prAudioDeviceIndex")
                    Case 1
                        RaiseEvent ErrMessage("אין התקני שמע זמינים" & vbNewLine & "prAudioDeviceIndex")
                End Select
            End If

        End Set
    End Property

    ''' <summary>
    ''' Read by the error message in CloseClip.
    ''' </summary>
    Private myFilename As String = ""
    Private myMicIndex As Byte = 0 ' default value
    ''' <summary>
    ''' Selects the recording device. The index is clamped like prAudioDeviceIndex, so with 2
    ''' microphones listed a value of 3 becomes 0. The device is then initialized, where an already
    ''' initialized device is not treated as an error, and made current for later recording calls.
    ''' </summary>
    Property prMicIndex() As Byte
        Get
            Return myMicIndex
        End Get
        Set(ByVal value As Byte)
            If Not Microphones Is Nothing Then
                If value < Microphones.Length Then
                    myMicIndex = value
                Else
                    myMicIndex = 0
                End If
            Else
                myMicIndex = 0
            End If

            If Microphones.Length > 0 Then
                ' initialize the default recording device
                bErr = Bass.BASS_RecordInit(myMicIndex)

                'BASS_ERROR_ALREADY	Already initialized - only one is allowed - so the next instruction may cause an error
                Dim MyErrCode As Integer = Bass.BASS_ErrorGetCode()
                If Not bErr And Not MyErrCode = BASSError.BASS_ERROR_ALREADY Then ErrorReport("prMicIndex", "BASS_RecordInit")
                bErr = Bass.BASS_RecordSetDevice(myMicIndex)
                If Not bErr Then ErrorReport("prMicIndex", "BASS_RecordSetDevice")

            End If

        End Set
    End Property

    ''' <summary>
    ''' Replaces the shared stream with a new one on Filename and returns True when the new handle
    ''' is nonzero; the old channel is stopped and freed first. Failures are reported only on the
    ''' first attempt at a given file. The static LastFilename remembers the last file tried, so
    ''' repeated attempts at that file return False quietly.
    ''' </summary>
    Private Function OpenMediaFile(Filename As String) As Boolean
        Static LastFilename As String = ""

        ' Stop the sound if it is playing
        If Math.Abs(stream) > 0 Then
            bErr = Bass.BASS_ChannelStop(stream)
        End If

        ' Close the stream
        bErr = Bass.BASS_StreamFree(stream)

        ' Open the stream
        stream = Bass.BASS_StreamCreateFile(Filename, 0, 0, BASSFlag.BASS_SAMPLE_FLOAT)

        If Not LastFilename = Filename Then

            LastFilename = Filename

            ' Check the file was loaded correctly
            If stream = 0 Then
                ' This read rescans the devices; when no device is enabled, the failure is not
                ' reported.
                If prHasEnableAudioDevice(False) Then
                    ErrorReport("OpenMediaFile", Filename & vbNewLine & "BASS_StreamCreateFile")
                Else
                    Return False
                End If
                Return False
            End If
        End If
        Return Math.Abs(stream) > 0
    End Function

    ''' <summary>
    ''' Rebuilds Microphones from the BASS recording devices, sizing the array to the device count:
    ''' 3 devices give indexes 0 to 2, and none gives an empty array. Each device is initialized
    ''' before its info is read. The no-microphone message needs ShowErr, a count of 0 and a list
    ''' that has never been built.
    ''' </summary>
    Private Sub Refresh_Microphones_DeviceList(ShowErr As Boolean)
        Dim info As New BASS_DEVICEINFO()
        Dim NumOfRecordChannels As Int16 = Bass.BASS_RecordGetDeviceCount
        If NumOfRecordChannels = 0 And ShowErr Then
            If Microphones Is Nothing Then
                Select Case pSettings.InterfaceLanguage
                    Case 0
                        RaiseEvent ErrMessage("No microphone is available" & vbNewLine & "Refresh_Microphones_DeviceList")
                    Case 1
                        RaiseEvent ErrMessage("אין מיקרופונים זמינים" & vbNewLine & "Refresh_Microphones_DeviceList")
                End Select
            End If
        End If

        ' ReDim Preserve keeps the entries that are still in range, so an entry whose info cannot
        ' be read keeps its earlier text, or Nothing.
        ReDim Preserve Microphones(NumOfRecordChannels - 1)
        For a = 0 To NumOfRecordChannels - 1
            Bass.BASS_RecordInit(a)
            If Bass.BASS_RecordGetDeviceInfo(a, info) Then
                Microphones(a) = info.ToString
            End If
        Next
    End Sub

    ''' <summary>
    ''' Performs the same steps as Refresh_Microphones_DeviceList.
    ''' </summary>
    Private Sub Refresh_Microphones_DeviceList_New(ShowErr As Boolean)
        Dim info As New BASS_DEVICEINFO()
        Dim NumOfRecordChannels As Int16 = Bass.BASS_RecordGetDeviceCount
        If NumOfRecordChannels = 0 And ShowErr Then
            If Microphones Is Nothing Then
                Select Case pSettings.InterfaceLanguage
                    Case 0
                        RaiseEvent ErrMessage("No microphone is available" & vbNewLine & "Refresh_Microphones_DeviceList")
                    Case 1
                        RaiseEvent ErrMessage("אין מיקרופונים זמינים" & vbNewLine & "Refresh_Microphones_DeviceList")
                End Select
            End If
        End If

        ReDim Preserve Microphones(NumOfRecordChannels - 1)
        For a = 0 To NumOfRecordChannels - 1
            Bass.BASS_RecordInit(a)
            If Bass.BASS_RecordGetDeviceInfo(a, info) Then
                Microphones(a) = info.ToString
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds DevArr and myHasEnableAudioDevice from a fresh scan. The flag from before the scan
    ''' is kept so that a change from no device to some device can be detected.
    ''' </summary>
    Private Sub Refresh_Audio_DeviceList(ShowErr As Boolean)
        Dim info As New BASS_DEVICEINFO()

        Dim Before As Boolean = myHasEnableAudioDevice
        myHasEnableAudioDevice = False
        Dim xCounter As Short = -1
        ' Only BASS devices 1 to 5 are scanned; device 0 is the no-sound device. Disabled devices
        ' are not listed, and myHasEnableAudioDevice is True only if at least one enabled device
        ' was found. The list starts empty, so devices gone since the last scan leave it.
        DevArr = Nothing
        For a = 1 To 5
            If Bass.BASS_GetDeviceInfo(a, info) Then
                If info.IsEnabled Then
                    xCounter += 1
                    ReDim Preserve DevArr(xCounter)
                    DevArr(xCounter) = info.name
                    myHasEnableAudioDevice = True
                End If
            End If
        Next

            ' When devices appear after a scan that found none, assigning prAudioDeviceIndex to
            ' itself runs its setter, which restarts BASS on the chosen device. This also happens
            ' on the first scan in the constructor.
            If (myHasEnableAudioDevice And Not Before) Then prAudioDeviceIndex = prAudioDeviceIndex

        If ShowErr Then
            ' The message is raised only when ShowErr is True.
            If (DevArr Is Nothing OrElse (Not myHasEnableAudioDevice = True)) Then
                Select Case pSettings.InterfaceLanguage
                    Case 0
                        RaiseEvent ErrMessage("No audio device is available" & vbNewLine & "Refresh_Audio_DeviceList")
                    Case 1
                        RaiseEvent ErrMessage("אין התקני שמע זמינים" & vbNewLine & "Refresh_Audio_DeviceList")
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the list index of the device named AudioName. When the name is not found it returns
    ''' 0 and, through ByRef, hands the caller the first device name in its place. With no devices
    ''' it returns 0 and leaves the name as it was.
    ''' </summary>
    Function GetAudioIndexByName(ByRef AudioName As String) As Int16
        Dim Names As String() = prGetDeviceNames
        If Names Is Nothing Then
            Return 0
        End If

        For I As Int16 = 0 To Names.Length - 1
            If AudioName = Names(I) Then
                Return I
            End If
        Next

        AudioName = Names(0)
        Return 0

    End Function

    ''' <summary>
    ''' Length of the current shared stream in seconds, using the same bytes-to-seconds conversion
    ''' as GetAudioDuration but without opening a file.
    ''' </summary>
    Function getDuration() As Double

        Dim duration As Long = Bass.BASS_ChannelGetLength(stream, BASSMode.BASS_POS_BYTES)
        Return Bass.BASS_ChannelBytes2Seconds(stream, duration)

    End Function

    ''' <summary>
    ''' Moves the playlist on. On each tick a stopped channel, whether ended, never started or never
    ''' opened, starts the next entry through Play. A playing or paused channel is left alone, so
    ''' pausing also holds the playlist.
    ''' </summary>
    Private Sub Timer1_Tick()

        Select Case prBASS_ACTIVE
            Case BASSActive.BASS_ACTIVE_STOPPED
                Play()
            Case BASSActive.BASS_ACTIVE_PLAYING '1

            Case BASSActive.BASS_ACTIVE_PAUSED

        End Select


    End Sub


End Class
