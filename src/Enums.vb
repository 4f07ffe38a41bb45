''' <summary>
''' Audio states; bsp(state) and dvAudioSources(state) are indexed by them (modMain's AudioState_*).
''' </summary>
Public Enum AudioStateEnum As Byte
    Bell = AudioState_Bell
    Microphone = AudioState_Microphone
    Start_Emergency = AudioState_EmergencySound
    User_Alarm = AudioState_UserAlarm
    Play_Dir = AudioState_PlayDir
    Siren = AudioState_Siren
    StandBy = AudioState_Stand_by
End Enum

''' <summary>
''' The main form's state, pSettings.Form_State (modEvents' State_*).
''' </summary>
Public Enum AudioForm_StateEnum As Byte
    Edit = State_Edit
    Simulation_Fast = State_Simulation
    Alarms = State_RealTime
    Emergency = State_Emergency
End Enum

''' <summary>
''' The same Form_State values as seen by ucMain.
''' </summary>
Public Enum AlarmsState As Byte
    Edit = State_Edit
    Simulation = State_Simulation
    Real_Time = State_RealTime
    Test = State_Emergency
End Enum

''' <summary>
''' Audio states ucMain sets: an event is ringing, the emergency list plays, no event.
''' </summary>
Public Enum enTabEmergency As Byte
    Real_Time = AudioState_Bell
    UcEmergency = AudioState_EmergencySound
    TakeEvent = AudioState_Stand_by
End Enum

''' <summary>
''' An event row's Event_Type (modEvents' Event_Type_*).
''' </summary>
Public Enum enEvent_Type As Byte
    OneAudioFile = Event_Type_Alarm
    OneDirectory = Event_Type_Music
    Emergency = Event_Type_Emergency
End Enum

Public Enum enmSoundKind As Byte
    SirenOrBell = Event_Type_Alarm
    Musica = Event_Type_Music
End Enum

Public Enum EventSoundTypeEnum As Byte
    Alarm = Event_Type_Alarm
    Music = Event_Type_Music
End Enum

''' <summary>
''' The controller kinds, compared with the String prControlKind.
''' </summary>
Public NotInheritable Class ControlKind_ADEN
    Public Const ADAM As String = Kind_ADAM
    Public Const IAHAL As String = Kind_IAHAL
    Public Const SerialPort As String = Kind_SerialPort
End Class

' Interface languages: 0 English, 1 Hebrew.
Public Enum enlanguage As Byte
    English = 0
    Hebrew = 1
End Enum

Public Enum enumLanguage As Byte
    English = 0
    Hebrew = 1
End Enum

Public Enum gSetLang As Byte
    Eng = 0
    Heb = 1
End Enum

Public Enum enuInterfaceLanguageCodes As Byte
    English = 0
    hebrew = 1
End Enum

Module modEnums
    Public Const vbRtlReading As MsgBoxStyle = MsgBoxStyle.MsgBoxRtlReading
    Public Const vbRightAlign As MsgBoxStyle = MsgBoxStyle.MsgBoxRight

    ''' <summary>
    ''' The highest relay-controller index; one controller, index 0.
    ''' </summary>
    Public Const AmountOfDevices As Short = 0
End Module
