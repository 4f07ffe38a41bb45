Partial Public Class cSettings
    ''' <summary>
    ''' Starts with every default, so a Setting.txt that is cut short keeps the defaults of the
    ''' lines it lacks.
    ''' </summary>
    Public Sub New()
        ReDim IpAddress(2)
        ReDim IpActiv(2)
        Reset()
    End Sub

    ''' <summary>
    ''' Gives every setting its default. Every String gets a value, because SaveSettings calls
    ''' GetType on each field.
    ''' </summary>
    Public Sub Reset()
        Relays_or_Package = State_Relays
        Areas_Names = ""
        AutoLanguageSelection = False
        Clock = cClock.Auto
        ErevChagAsErevShabt = False
        AddIdDrive = False
        InterfaceLanguage = 1
        Is_Hide = False
        Is_Jewish = True
        Location = New Point(0, 0)
        LocationFileName = "Locations.txt"
        ManuelFileName = "bell1.wav"
        OnJumper = OnJumper_Ignore
        WarningCounter = 0
        PackagesIndex = 0
        PlaceName = "ירושלים"
        Region = "Israel"
        sel_Calendar_Type = "Hebrew"
        SplitterDistance = 278
        PackagesNames = ""
        IpAddress(0) = ""
        IpAddress(1) = ""
        IpAddress(2) = ""
        WindowState = 0
        SelMusicDir = ""
        ClientID = ""
        ' On, so the relays of a ringing event are written to the controller.
        PA_Control = True
        VirtualRelaysCount = 32
        Form_State = State_RealTime
        SaveProtocol = True
        ' The first protocol row written goes to row 0.
        ProtocolIndex = -1
        SupportPhone = ""
        HolidaysFilename = "המגזר היהודי.hol"
        UseLess31 = ""
        WebOrefAddress = ""
        CheckWebState = CheckWeb_None
        DryContact = False
        CityName = ""
        ClientName = ""
        ContactName = ""
        MailAddress = ""
        PhoneNum = ""
        Comments = ""
        AlarmSoundFileName = "siren.wav"
        AlarmAreaName = ""
        AlarmTestAddress = ""
        AlarmYishuv = ""
        Mic_ON_OFF = False
        Mic_Volume = 1
        Request_Sended = False
        MicrophoneIndex = 0
        ' Options shows this box disabled, and the siren poll runs only when it is on.
        InternetConnection = True
        ClientState = ""
        ShowPublishBtn = False
        Useless52 = ""
        Chk_TCP_Devices = False
        Chk_USB_Devices = False
        ' Only controller 0 is used.
        IpActiv(0) = True
        IpActiv(1) = False
        IpActiv(2) = False
    End Sub
End Class

''' <summary>
''' The trial counter's copy in the registry (current user), so deleting Setting.txt does not
''' restart the trial.
''' </summary>
Module modWarningCounter
    Private Const CounterKey As String = "Software\LanneLor"
    Private Const CounterValue As String = "WarningCounter"

    ''' <summary>
    ''' 0 when nothing was stored yet or the registry cannot be read.
    ''' </summary>
    Public Function Read_Warning_Counter() As Integer
        Try
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(CounterKey)
                If Key Is Nothing Then Return 0
                Return CInt(Key.GetValue(CounterValue, 0))
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub Save_Warning_Counter_On_Registry(ByVal Counter As Integer)
        Try
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CounterKey)
                Key.SetValue(CounterValue, Counter, Microsoft.Win32.RegistryValueKind.DWord)
            End Using
        Catch ex As Exception
        End Try
    End Sub
End Module
