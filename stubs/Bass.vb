' Stand-in for the BASS audio library's .NET wrapper (namespace Un4seen.Bass). cBassPlayer.vb is
' its only user. No sound comes out: there is one enabled output device and one recording device,
' both named as stand-ins. StreamCreateFile opens the file and refuses what is not audio; a stream's
' length comes from the file itself (WAV from its header, MP3 by its frames through NAudio.Core).
' A channel is PLAYING from ChannelPlay until that length has passed, then STOPPED. Volume and the
' recording input settings are kept. Each play and each stop is written as one line to standard
' output, so a person running the program sees what would sound.
' The enums carry the library's own numeric values (cBassPlayer compares BASSError with 0, 8, 20).
Imports System.IO
Imports NAudio.Wave

Namespace Un4seen.Bass

    Public Enum BASSActive
        BASS_ACTIVE_STOPPED = 0
        BASS_ACTIVE_PLAYING = 1
        BASS_ACTIVE_STALLED = 2
        BASS_ACTIVE_PAUSED = 3
    End Enum

    Public Enum BASSError
        BASS_OK = 0
        BASS_ERROR_MEM = 1
        BASS_ERROR_FILEOPEN = 2
        BASS_ERROR_DRIVER = 3
        BASS_ERROR_BUFLOST = 4
        BASS_ERROR_HANDLE = 5
        BASS_ERROR_FORMAT = 6
        BASS_ERROR_POSITION = 7
        BASS_ERROR_INIT = 8
        BASS_ERROR_START = 9
        BASS_ERROR_ALREADY = 14
        BASS_ERROR_NOCHAN = 18
        BASS_ERROR_ILLTYPE = 19
        BASS_ERROR_ILLPARAM = 20
        BASS_ERROR_NO3D = 21
        BASS_ERROR_NOEAX = 22
        BASS_ERROR_DEVICE = 23
        BASS_ERROR_NOPLAY = 24
        BASS_ERROR_FREQ = 25
        BASS_ERROR_NOTFILE = 27
        BASS_ERROR_NOHW = 29
        BASS_ERROR_EMPTY = 31
        BASS_ERROR_NONET = 32
        BASS_ERROR_CREATE = 33
        BASS_ERROR_NOFX = 34
        BASS_ERROR_NOTAVAIL = 37
        BASS_ERROR_DECODE = 38
        BASS_ERROR_DX = 39
        BASS_ERROR_TIMEOUT = 40
        BASS_ERROR_FILEFORM = 41
        BASS_ERROR_SPEAKER = 42
        BASS_ERROR_VERSION = 43
        BASS_ERROR_CODEC = 44
        BASS_ERROR_ENDED = 45
        BASS_ERROR_BUSY = 46
        BASS_ERROR_UNKNOWN = -1
    End Enum

    <Flags>
    Public Enum BASSFlag
        BASS_DEFAULT = 0
        BASS_SAMPLE_8BITS = 1
        BASS_SAMPLE_LOOP = 4
        BASS_SAMPLE_FLOAT = 256
    End Enum

    <Flags>
    Public Enum BASSInit
        BASS_DEVICE_DEFAULT = 0
    End Enum

    <Flags>
    Public Enum BASSInput
        BASS_INPUT_NONE = 0
        BASS_INPUT_OFF = &H10000
        BASS_INPUT_ON = &H20000
    End Enum

    Public Enum BASSInputType
        BASS_INPUT_TYPE_UNDEF = 0
        BASS_INPUT_TYPE_DIGITAL = &H1000000
        BASS_INPUT_TYPE_LINE = &H2000000
        BASS_INPUT_TYPE_MIC = &H3000000
        BASS_INPUT_TYPE_SYNTH = &H4000000
        BASS_INPUT_TYPE_CD = &H5000000
        BASS_INPUT_TYPE_PHONE = &H6000000
        BASS_INPUT_TYPE_SPEAKER = &H7000000
        BASS_INPUT_TYPE_WAVE = &H8000000
        BASS_INPUT_TYPE_AUX = &H9000000
        BASS_INPUT_TYPE_ANALOG = &HA000000
        BASS_INPUT_TYPE_MASK = &HFF000000
    End Enum

    Public Enum BASSMode
        BASS_POS_BYTES = 0
    End Enum

    Public NotInheritable Class BassNet
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The real wrapper uses this to hide its splash notice. The stand-in records nothing and
        ''' checks nothing.
        ''' </summary>
        Public Shared Sub Registration(eMail As String, registrationKey As String)
        End Sub
    End Class

    ''' <summary>
    ''' A device as BASS_GetDeviceInfo and BASS_RecordGetDeviceInfo describe it.
    ''' </summary>
    Public Class BASS_DEVICEINFO
        Public name As String = ""
        Friend Enabled As Boolean

        Public ReadOnly Property IsEnabled As Boolean
            Get
                Return Enabled
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    Public NotInheritable Class Bass

        Private Const OutputDeviceName As String = "Stand-in output device (no sound)"
        Private Const RecordDeviceName As String = "Stand-in recording device (no input)"

        ''' <summary>One open file stream.</summary>
        Private Class StreamData
            Public FileName As String
            Public Freq As Integer
            Public Chans As Integer
            Public BytesPerSample As Integer
            Public Frames As Long
            Public IsLoop As Boolean
            Public Playing As Boolean
            ' Position in seconds when playback last started or stopped.
            Public PosAtStart As Double
            Public Started As Diagnostics.Stopwatch

            Public ReadOnly Property BytesPerSecond As Double
                Get
                    Return CDbl(Freq) * Chans * BytesPerSample
                End Get
            End Property

            Public ReadOnly Property LengthSeconds As Double
                Get
                    Return Frames / CDbl(Freq)
                End Get
            End Property

            ''' <summary>
            ''' Current position; a non-looping stream that has reached its end is stopped here.
            ''' </summary>
            Public Function Position() As Double
                If Not Playing Then Return PosAtStart
                Dim p As Double = PosAtStart + Started.Elapsed.TotalSeconds
                If IsLoop Then
                    If LengthSeconds > 0 Then Return p Mod LengthSeconds
                    Return 0
                End If
                If p >= LengthSeconds Then
                    Playing = False
                    PosAtStart = LengthSeconds
                    Return LengthSeconds
                End If
                Return p
            End Function
        End Class

        Private Shared ReadOnly Lock As New Object
        <ThreadStatic> Private Shared LastError As BASSError
        Private Shared OutDevice As Integer = -1
        Private Shared Volume As Single = 1
        Private Shared RecordInited As Boolean = False
        Private Shared RecordDevice As Integer = -1
        Private Shared MicOn As Boolean = True
        Private Shared MicVolume As Single = 1
        Private Shared MasterRecordVolume As Single = 1
        Private Shared ReadOnly Streams As New Dictionary(Of Integer, StreamData)
        Private Shared NextHandle As Integer = 1

        Private Sub New()
        End Sub

        Private Shared Function Fail(code As BASSError) As Boolean
            LastError = code
            Return False
        End Function

        Private Shared Function Ok() As Boolean
            LastError = BASSError.BASS_OK
            Return True
        End Function

        Public Shared Function BASS_ErrorGetCode() As BASSError
            Return LastError
        End Function

        ''' <summary>
        ''' Add-ons are native libraries the stand-in cannot load: 0 is returned, with FILEOPEN for
        ''' a file that is not there and FILEFORM for one that is.
        ''' </summary>
        Public Shared Function BASS_PluginLoad(file As String) As Integer
            Dim FullName As String = file
            If Not Path.IsPathRooted(FullName) Then FullName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file)
            If IO.File.Exists(FullName) Then
                Fail(BASSError.BASS_ERROR_FILEFORM)
            Else
                Fail(BASSError.BASS_ERROR_FILEOPEN)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Device 0 is "no sound", device 1 the stand-in output device, -1 the default (1).
        ''' </summary>
        Public Shared Function BASS_Init(device As Integer, freq As Integer, flags As BASSInit, win As IntPtr) As Boolean
            SyncLock Lock
                If device = -1 Then device = 1
                If device < 0 OrElse device > 1 Then Return Fail(BASSError.BASS_ERROR_DEVICE)
                If OutDevice = device Then Return Fail(BASSError.BASS_ERROR_ALREADY)
                If OutDevice <> -1 Then FreeStreams()
                OutDevice = device
                Return Ok()
            End SyncLock
        End Function

        ''' <summary>Frees the device and every stream on it.</summary>
        Public Shared Function BASS_Free() As Boolean
            SyncLock Lock
                If OutDevice = -1 Then Return Fail(BASSError.BASS_ERROR_INIT)
                FreeStreams()
                OutDevice = -1
                Return Ok()
            End SyncLock
        End Function

        Private Shared Sub FreeStreams()
            For Each S As StreamData In Streams.Values
                S.Position()
                If S.Playing Then WriteStop(S)
            Next
            Streams.Clear()
        End Sub

        Public Shared Function BASS_GetDeviceInfo(device As Integer, info As BASS_DEVICEINFO) As Boolean
            Select Case device
                Case 0
                    info.name = "No sound"
                Case 1
                    info.name = OutputDeviceName
                Case Else
                    Return Fail(BASSError.BASS_ERROR_DEVICE)
            End Select
            info.Enabled = True
            Return Ok()
        End Function

        Public Shared Function BASS_SetVolume(volume As Single) As Boolean
            SyncLock Lock
                If OutDevice = -1 Then Return Fail(BASSError.BASS_ERROR_INIT)
                If volume < 0 OrElse volume > 1 Then Return Fail(BASSError.BASS_ERROR_ILLPARAM)
                Bass.Volume = volume
                Return Ok()
            End SyncLock
        End Function

#Region "Streams"

        ''' <summary>
        ''' Opens a WAV or MP3 file (by its content, not its name) and returns a stream handle, or 0
        ''' with FILEOPEN when the file can't be read and FILEFORM when it is not audio the stand-in
        ''' knows. offset and length select a part of the file (length 0: to its end).
        ''' </summary>
        Public Shared Function BASS_StreamCreateFile(file As String, offset As Long, length As Long, flags As BASSFlag) As Integer
            SyncLock Lock
                If OutDevice = -1 Then Fail(BASSError.BASS_ERROR_INIT) : Return 0
            End SyncLock

            Dim Data As Stream
            Try
                Dim Fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                If length = 0 Then
                    Fs.Position = offset
                    Data = Fs
                Else
                    Dim Buffer(CInt(Math.Max(0, Math.Min(length, Fs.Length - offset))) - 1) As Byte
                    Fs.Position = offset
                    Dim Got As Integer = 0
                    Do While Got < Buffer.Length
                        Dim n As Integer = Fs.Read(Buffer, Got, Buffer.Length - Got)
                        If n <= 0 Then Exit Do
                        Got += n
                    Loop
                    Fs.Dispose()
                    Data = New MemoryStream(Buffer, 0, Got)
                End If
            Catch ex As Exception
                Fail(BASSError.BASS_ERROR_FILEOPEN)
                Return 0
            End Try

            Dim S As New StreamData With {.FileName = file, .IsLoop = (flags And BASSFlag.BASS_SAMPLE_LOOP) <> 0}
            Try
                Using Data
                    Dim Head(11) As Byte
                    Dim Start As Long = Data.Position
                    Dim HeadLen As Integer = Data.Read(Head, 0, 12)
                    Data.Position = Start
                    If HeadLen = 12 AndAlso Text.Encoding.ASCII.GetString(Head, 0, 4) = "RIFF" AndAlso Text.Encoding.ASCII.GetString(Head, 8, 4) = "WAVE" Then
                        If Not ReadWav(Data, S) Then Fail(BASSError.BASS_ERROR_FILEFORM) : Return 0
                    ElseIf HeadLen >= 3 AndAlso (Text.Encoding.ASCII.GetString(Head, 0, 3) = "ID3" OrElse (Head(0) = &HFF AndAlso (Head(1) And &HE0) = &HE0)) Then
                        If Not ReadMp3(Data, S) Then Fail(BASSError.BASS_ERROR_FILEFORM) : Return 0
                    Else
                        Fail(BASSError.BASS_ERROR_FILEFORM)
                        Return 0
                    End If
                End Using
            Catch ex As Exception
                Fail(BASSError.BASS_ERROR_FILEFORM)
                Return 0
            End Try

            ' Decoded sample size: 32-bit float or 8-bit when asked for, else 16-bit, whatever the file holds.
            If (flags And BASSFlag.BASS_SAMPLE_FLOAT) <> 0 Then
                S.BytesPerSample = 4
            ElseIf (flags And BASSFlag.BASS_SAMPLE_8BITS) <> 0 Then
                S.BytesPerSample = 1
            Else
                S.BytesPerSample = 2
            End If

            SyncLock Lock
                If OutDevice = -1 Then Fail(BASSError.BASS_ERROR_INIT) : Return 0
                Dim Handle As Integer = NextHandle
                NextHandle += 1
                If NextHandle = Integer.MaxValue Then NextHandle = 1
                Streams(Handle) = S
                Ok()
                Return Handle
            End SyncLock
        End Function

        ''' <summary>
        ''' Reads the "fmt " and "data" chunks. PCM and float data give frames = data size / block
        ''' size; other codings are timed by the header's byte rate.
        ''' </summary>
        Private Shared Function ReadWav(Data As Stream, S As StreamData) As Boolean
            Dim R As New BinaryReader(Data)
            Dim Start As Long = Data.Position
            Data.Position = Start + 12
            Dim FormatTag As Integer = -1, ByteRate As Long = 0, BlockAlign As Integer = 0
            Do While Data.Length - Data.Position >= 8
                Dim Id As String = Text.Encoding.ASCII.GetString(R.ReadBytes(4))
                Dim Size As Long = R.ReadUInt32()
                Dim ChunkStart As Long = Data.Position
                Select Case Id
                    Case "fmt "
                        If Size < 16 Then Return False
                        FormatTag = R.ReadUInt16()
                        S.Chans = R.ReadUInt16()
                        S.Freq = CInt(R.ReadUInt32())
                        ByteRate = R.ReadUInt32()
                        BlockAlign = R.ReadUInt16()
                    Case "data"
                        If FormatTag = -1 OrElse S.Chans = 0 OrElse S.Freq <= 0 Then Return False
                        Dim DataSize As Long = Math.Min(Size, Data.Length - ChunkStart)
                        Select Case FormatTag
                            Case 1, 3, &HFFFE
                                If BlockAlign = 0 Then Return False
                                S.Frames = DataSize \ BlockAlign
                            Case Else
                                If ByteRate = 0 Then Return False
                                S.Frames = DataSize * S.Freq \ ByteRate
                        End Select
                        Return True
                End Select
                Data.Position = ChunkStart + Size + (Size And 1)
            Loop
            Return False
        End Function

        ''' <summary>
        ''' Walks the MP3 frames with NAudio.Core's reader (which skips ID3 tags and reads the Xing
        ''' header); nothing is decoded.
        ''' </summary>
        Private Shared Function ReadMp3(Data As Stream, S As StreamData) As Boolean
            Using Reader As New Mp3FileReaderBase(Data, Function(Mp3Format) New LengthOnlyDecompressor(Mp3Format))
                S.Freq = Reader.Mp3WaveFormat.SampleRate
                S.Chans = Reader.Mp3WaveFormat.Channels
                If S.Freq <= 0 OrElse S.Chans <= 0 Then Return False
                S.Frames = Reader.Length \ Reader.WaveFormat.BlockAlign
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Gives NAudio's MP3 reader the output format it needs to count samples; it decodes nothing.
        ''' </summary>
        Private Class LengthOnlyDecompressor
            Implements IMp3FrameDecompressor

            Private ReadOnly Format As WaveFormat

            Public Sub New(Mp3Format As WaveFormat)
                Format = New WaveFormat(Mp3Format.SampleRate, 16, Mp3Format.Channels)
            End Sub

            Public ReadOnly Property OutputFormat As WaveFormat Implements IMp3FrameDecompressor.OutputFormat
                Get
                    Return Format
                End Get
            End Property

            Public Function DecompressFrame(frame As Mp3Frame, dest() As Byte, destOffset As Integer) As Integer Implements IMp3FrameDecompressor.DecompressFrame
                Return 0
            End Function

            Public Sub Reset() Implements IMp3FrameDecompressor.Reset
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class

        Public Shared Function BASS_StreamFree(handle As Integer) As Boolean
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Return Fail(BASSError.BASS_ERROR_HANDLE)
                S.Position()
                If S.Playing Then WriteStop(S)
                Streams.Remove(handle)
                Return Ok()
            End SyncLock
        End Function

#End Region

#Region "Channels"

        ''' <summary>
        ''' Starts (or resumes) the stream; restart plays it from the beginning.
        ''' </summary>
        Public Shared Function BASS_ChannelPlay(handle As Integer, restart As Boolean) As Boolean
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Return Fail(BASSError.BASS_ERROR_HANDLE)
                Dim Pos As Double = S.Position()
                If S.Playing AndAlso Not restart Then Return Ok()
                If restart Then Pos = 0
                S.PosAtStart = Pos
                If S.IsLoop OrElse Pos < S.LengthSeconds Then
                    S.Started = Diagnostics.Stopwatch.StartNew()
                    S.Playing = True
                    WriteStandInLine("BASS play: " & S.FileName & " (" & S.LengthSeconds.ToString("0.0") & " s" &
                                      If(Pos > 0, ", from " & Pos.ToString("0.0") & " s", "") & If(S.IsLoop, ", loop", "") &
                                      ", volume " & CInt(Volume * 100) & "%, " & OutputDeviceName & ")")
                Else
                    S.Playing = False
                End If
                Return Ok()
            End SyncLock
        End Function

        Public Shared Function BASS_ChannelStop(handle As Integer) As Boolean
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Return Fail(BASSError.BASS_ERROR_HANDLE)
                Dim Pos As Double = S.Position()
                If S.Playing Then
                    S.Playing = False
                    S.PosAtStart = Pos
                    WriteStop(S)
                End If
                Return Ok()
            End SyncLock
        End Function

        Private Shared Sub WriteStop(S As StreamData)
            WriteStandInLine("BASS stop: " & S.FileName & " (at " & S.Position().ToString("0.0") & " s)")
        End Sub

        ''' <summary>
        ''' PLAYING from ChannelPlay until the stream's length has passed (never ends with
        ''' BASS_SAMPLE_LOOP), STOPPED otherwise and for an unknown handle. The error code is left
        ''' as it was.
        ''' </summary>
        Public Shared Function BASS_ChannelIsActive(handle As Integer) As BASSActive
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Return BASSActive.BASS_ACTIVE_STOPPED
                S.Position()
                Return If(S.Playing, BASSActive.BASS_ACTIVE_PLAYING, BASSActive.BASS_ACTIVE_STOPPED)
            End SyncLock
        End Function

        ''' <summary>
        ''' Length of the decoded data in bytes, or -1.
        ''' </summary>
        Public Shared Function BASS_ChannelGetLength(handle As Integer, mode As BASSMode) As Long
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Fail(BASSError.BASS_ERROR_HANDLE) : Return -1
                If mode <> BASSMode.BASS_POS_BYTES Then Fail(BASSError.BASS_ERROR_NOTAVAIL) : Return -1
                Ok()
                Return S.Frames * S.Chans * S.BytesPerSample
            End SyncLock
        End Function

        ''' <summary>
        ''' Bytes of the channel's decoded data to seconds, or a negative value on error.
        ''' </summary>
        Public Shared Function BASS_ChannelBytes2Seconds(handle As Integer, pos As Long) As Double
            SyncLock Lock
                Dim S As StreamData = Nothing
                If Not Streams.TryGetValue(handle, S) Then Fail(BASSError.BASS_ERROR_HANDLE) : Return -1
                If pos < 0 Then Fail(BASSError.BASS_ERROR_ILLPARAM) : Return -1
                Ok()
                Return pos / S.BytesPerSecond
            End SyncLock
        End Function

#End Region

#Region "Recording"

        Public Shared Function BASS_RecordGetDeviceCount() As Integer
            Return 1
        End Function

        Public Shared Function BASS_RecordGetDeviceInfo(device As Integer, info As BASS_DEVICEINFO) As Boolean
            If device <> 0 Then Return Fail(BASSError.BASS_ERROR_DEVICE)
            info.name = RecordDeviceName
            info.Enabled = True
            Return Ok()
        End Function

        ''' <summary>Device 0 (or -1, the default) is the one recording device.</summary>
        Public Shared Function BASS_RecordInit(device As Integer) As Boolean
            SyncLock Lock
                If device = -1 Then device = 0
                If device <> 0 Then Return Fail(BASSError.BASS_ERROR_DEVICE)
                If RecordInited Then Return Fail(BASSError.BASS_ERROR_ALREADY)
                RecordInited = True
                RecordDevice = device
                Return Ok()
            End SyncLock
        End Function

        Public Shared Function BASS_RecordSetDevice(device As Integer) As Boolean
            SyncLock Lock
                If device <> 0 Then Return Fail(BASSError.BASS_ERROR_DEVICE)
                If Not RecordInited Then Return Fail(BASSError.BASS_ERROR_INIT)
                RecordDevice = device
                Return Ok()
            End SyncLock
        End Function

        ''' <summary>
        ''' The device has one input, 0, a microphone; -1 is the master control. Returns the input's
        ''' flags (type, and BASS_INPUT_OFF when off) and its volume, or -1.
        ''' </summary>
        Public Shared Function BASS_RecordGetInput(input As Integer, ByRef volume As Single) As Integer
            SyncLock Lock
                If Not RecordInited Then Fail(BASSError.BASS_ERROR_INIT) : Return -1
                Select Case input
                    Case -1
                        volume = MasterRecordVolume
                        Ok()
                        Return 0
                    Case 0
                        volume = MicVolume
                        Dim Flags As Integer = BASSInputType.BASS_INPUT_TYPE_MIC
                        If Not MicOn Then Flags = Flags Or BASSInput.BASS_INPUT_OFF
                        Ok()
                        Return Flags
                    Case Else
                        Fail(BASSError.BASS_ERROR_ILLPARAM)
                        Return -1
                End Select
            End SyncLock
        End Function

        ''' <summary>
        ''' Switches input 0 on or off and sets its volume (0 to 1; a negative volume leaves it).
        ''' </summary>
        Public Shared Function BASS_RecordSetInput(input As Integer, flags As BASSInput, volume As Single) As Boolean
            SyncLock Lock
                If Not RecordInited Then Return Fail(BASSError.BASS_ERROR_INIT)
                If volume > 1 Then Return Fail(BASSError.BASS_ERROR_ILLPARAM)
                Select Case input
                    Case -1
                        If volume >= 0 Then MasterRecordVolume = volume
                    Case 0
                        If (flags And BASSInput.BASS_INPUT_OFF) <> 0 Then MicOn = False
                        If (flags And BASSInput.BASS_INPUT_ON) <> 0 Then MicOn = True
                        If volume >= 0 Then MicVolume = volume
                    Case Else
                        Return Fail(BASSError.BASS_ERROR_ILLPARAM)
                End Select
                Return Ok()
            End SyncLock
        End Function

#End Region

    End Class

End Namespace
