' Persists the application's settings as a Unicode text file, Setting.txt under MainPath, holding
' one value per line in a fixed order. SaveSettings turns each field into a "name~type~value" line
' through GetStringFromObj and joins them. LoadSettingFromFile reads them back by line position
' through SetValue, which reads the type tag and converts the value. Points and Sizes are encoded
' and decoded by the paired Convert helpers. A field's line index must be the same in both
' methods, because the stored name is never used when loading.
Partial Public Class cSettings
    Private Xnull As String
    Public Relays_or_Package As String
    Public Areas_Names As String
    Public AutoLanguageSelection As Boolean
    Public Clock As Byte
    Public ErevChagAsErevShabt As Boolean
    Public AddIdDrive As Boolean
    Public InterfaceLanguage As Byte
    Public Is_Hide As Boolean
    Public Is_Jewish As Boolean
    Public Location As Point
    Public LocationFileName As String
    Public ManuelFileName As String
    Public OnJumper As String
    Public WarningCounter As Integer
    Public PackagesIndex As Integer
    Public PlaceName As String
    Public Region As String
    Public sel_Calendar_Type As String
    Public SplitterDistance As Integer
    Public PackagesNames As String
    Public IpAddress() As String
    Public WindowState As Byte
    Public SelMusicDir As String
    Public ClientID As String
    Public PA_Control As Boolean
    Public VirtualRelaysCount As Integer
    Public Form_State As Integer
    Public SaveProtocol As Boolean
    Public ProtocolIndex As Integer
    Public SupportPhone As String
    Public HolidaysFilename As String
    Public UseLess31 As String
    Public WebOrefAddress As String
    Public CheckWebState As String
    Public DryContact As Boolean
    Public CityName As String
    Public ClientName As String
    Public ContactName As String
    Public MailAddress As String
    Public PhoneNum As String
    Public Comments As String
    Public AlarmSoundFileName As String
    Public AlarmAreaName As String
    Public AlarmTestAddress As String
    Public AlarmYishuv As String
    Public Mic_ON_OFF As Boolean
    Public Mic_Volume As Single
    Public Request_Sended As Boolean
    Public MicrophoneIndex As Byte
    Public InternetConnection As Boolean
    Public ClientState As String
    Public ShowPublishBtn As Boolean
    Public Useless52 As String
    Public Chk_TCP_Devices As Boolean
    Public Chk_USB_Devices As Boolean
    Public IpActiv() As Boolean
    ''' <summary>
    ''' Fills the fields from Setting.txt by line index, calling SetValue once per line. A field
    ''' whose line is absent or unparsable keeps the value it already had. SetValue swallows its own
    ''' conversion errors, so the exceptions that matter here come from indexing STR past the end of
    ''' a shorter file.
    ''' </summary>
    Public Sub LoadSettingFromFile()
        Dim fl As String = MainPath & "Setting.txt"
        Dim STR() As String, FileText As String

        Try
            ' With no settings file, every field comes from Reset instead.
            If FileExist(fl) Then
                FileText = OpenUnicodeTextFile(fl)
                STR = FileText.Split(vbCrLf)
                SetValue(STR(0), Relays_or_Package)
                SetValue(STR(1), Areas_Names)
                SetValue(STR(2), AutoLanguageSelection)
                SetValue(STR(3), Clock)
                SetValue(STR(4), ErevChagAsErevShabt)
                SetValue(STR(5), AddIdDrive)
                SetValue(STR(6), InterfaceLanguage)
                SetValue(STR(7), Is_Hide)
                SetValue(STR(8), Is_Jewish)
                SetValue(STR(9), Location)
                SetValue(STR(10), LocationFileName)
                SetValue(STR(11), ManuelFileName)
                SetValue(STR(12), OnJumper)
                Try
                    SetValue(STR(13), WarningCounter)
                Catch ex As Exception
                End Try
                Try
                    SetValue(STR(14), PackagesIndex)
                Catch ex As Exception
                End Try
                SetValue(STR(15), PlaceName)
                SetValue(STR(16), Region)
                SetValue(STR(17), sel_Calendar_Type)
                SetValue(STR(18), SplitterDistance)
                Try
                    SetValue(STR(19), PackagesNames)
                    SetValue(STR(20), IpAddress(0))
                    SetValue(STR(21), WindowState)
                    SetValue(STR(22), SelMusicDir)
                    SetValue(STR(23), ClientID)
                    Try
                        SetValue(STR(24), PA_Control)
                    Catch ex As Exception
                        PA_Control = False
                    End Try
                    SetValue(STR(25), VirtualRelaysCount)
                    SetValue(STR(26), Form_State)
                    ' Any stored state numerically above State_Emergency is replaced by
                    ' State_RealTime, so only states up to State_Emergency survive a reload.
                    If Form_State > State_Emergency Then
                        Form_State = State_RealTime
                    End If
                    Try
                        SetValue(STR(27), SaveProtocol)
                    Catch ex As Exception
                        SaveProtocol = False
                    End Try
                    SetValue(STR(28), ProtocolIndex)
                    SetValue(STR(29), SupportPhone)
                    SetValue(STR(30), HolidaysFilename)
                    SetValue(STR(31), UseLess31)
                    SetValue(STR(32), WebOrefAddress)
                    SetValue(STR(33), CheckWebState)
                    SetValue(STR(34), DryContact)
                    SetValue(STR(35), CityName)
                    SetValue(STR(36), ClientName)
                    SetValue(STR(37), ContactName)
                    SetValue(STR(38), MailAddress)
                    SetValue(STR(39), PhoneNum)
                    Try
                        SetValue(STR(40), Comments)
                        SetValue(STR(41), AlarmSoundFileName)
                        SetValue(STR(42), AlarmAreaName)
                        SetValue(STR(43), AlarmTestAddress)
                        SetValue(STR(44), AlarmYishuv)
                        SetValue(STR(45), Mic_ON_OFF)
                        SetValue(STR(46), Mic_Volume)
                        SetValue(STR(47), Request_Sended)
                        SetValue(STR(48), MicrophoneIndex)
                        SetValue(STR(49), InternetConnection)
                        SetValue(STR(50), ClientState)
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(51), ShowPublishBtn)
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(52), Useless52)
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(53), Chk_TCP_Devices)
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(54), Chk_USB_Devices)
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(55), IpAddress(1))
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(56), IpAddress(2))
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(57), IpActiv(0))
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(58), IpActiv(1))
                    Catch ex As Exception
                    End Try
                    Try
                        SetValue(STR(59), IpActiv(2))
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                End Try
            Else
                Reset()
            End If
        Catch ex As Exception
            ' The user sees the stack trace, then all settings fall back to Reset defaults, which
            ' discards any values already read.
            showMsg(ex.StackTrace, 0, "Load Setting")
            Reset()
        End Try
    End Sub

    ''' <summary>
    ''' Writes exactly 60 lines, replacing the whole file. Indices here must match the STR indices
    ''' in LoadSettingFromFile, or values load into the wrong fields.
    ''' </summary>
    Public Sub SaveSettings()
        Dim fl As String = MainPath & "Setting.txt"

        Dim str As String = ""
        ' Dim STR2(59) declares upper bound 59, giving 60 elements, indices 0 to 59.
        Dim STR2(59) As String

        STR2(0) = GetStringFromObj(Relays_or_Package, "Relays_or_Package")
        STR2(1) = GetStringFromObj(Areas_Names, "Areas_Names")
        STR2(2) = GetStringFromObj(AutoLanguageSelection, "AutoLanguageSelection")
        STR2(3) = GetStringFromObj(Clock, "Clock")
        STR2(4) = GetStringFromObj(ErevChagAsErevShabt, "ErevChagAsErevShabt")
        STR2(5) = GetStringFromObj(AddIdDrive, "AddIdDrive")
        STR2(6) = GetStringFromObj(InterfaceLanguage, "InterfaceLanguage")
        STR2(7) = GetStringFromObj(Is_Hide, "Is_Hide")
        STR2(8) = GetStringFromObj(Is_Jewish, "Is_Jewish")
        STR2(9) = GetStringFromObj(Location, "Location")
        STR2(10) = GetStringFromObj(LocationFileName, "LocationFileName")
        ' The label differs from the field name. This is harmless because only the type tag and
        ' value are read back; the same holds for "WWWC", "RcEnable" and "AlarmTestAddres".
        STR2(11) = GetStringFromObj(ManuelFileName, "ManuelAlarmFileName")
        STR2(12) = GetStringFromObj(OnJumper, "OnJumper")
        STR2(13) = GetStringFromObj(WarningCounter, "WWWC")
        STR2(14) = GetStringFromObj(PackagesIndex, "PackagesIndex")
        STR2(15) = GetStringFromObj(PlaceName, "PlaceName")
        STR2(16) = GetStringFromObj(Region, "Region")
        STR2(17) = GetStringFromObj(sel_Calendar_Type, "sel_Calendar_Type")
        STR2(18) = GetStringFromObj(SplitterDistance, "SplitterDistance")
        STR2(19) = GetStringFromObj(PackagesNames, "PackagesNames")
        STR2(20) = GetStringFromObj(IpAddress(0), "IpAddress 0")
        STR2(21) = GetStringFromObj(WindowState, "WindowState")
        STR2(22) = GetStringFromObj(SelMusicDir, "SelMusicDir")
        STR2(23) = GetStringFromObj(ClientID, "ClientID")
        STR2(24) = GetStringFromObj(PA_Control, "PA_Control")
        STR2(25) = GetStringFromObj(VirtualRelaysCount, "VirtualRelaysCount")
        STR2(26) = GetStringFromObj(Form_State, "Form_State")
        STR2(27) = GetStringFromObj(SaveProtocol, "SaveProtocol")
        STR2(28) = GetStringFromObj(ProtocolIndex, "ProtocolIndex")
        STR2(29) = GetStringFromObj(SupportPhone, "Support Phone")
        STR2(30) = GetStringFromObj(HolidaysFilename, "HolidaysFilename")
        STR2(31) = GetStringFromObj(UseLess31, "UseLess31")
        STR2(32) = GetStringFromObj(WebOrefAddress, "WebOrefAddress")
        STR2(33) = GetStringFromObj(CheckWebState, "CheckWebState")
        STR2(34) = GetStringFromObj(DryContact, "RcEnable")
        STR2(35) = GetStringFromObj(CityName, "CityName")
        STR2(36) = GetStringFromObj(ClientName, "ClientName")
        STR2(37) = GetStringFromObj(ContactName, "ContactName")
        STR2(38) = GetStringFromObj(MailAddress, "MailAddress")
        STR2(39) = GetStringFromObj(PhoneNum, "PhoneNum")
        STR2(40) = GetStringFromObj(Comments, "Comments")
        STR2(41) = GetStringFromObj(AlarmSoundFileName, "AlarmSoundFileName")
        STR2(42) = GetStringFromObj(AlarmAreaName, "AlarmAreaName")
        STR2(43) = GetStringFromObj(AlarmTestAddress, "AlarmTestAddres")
        STR2(44) = GetStringFromObj(AlarmYishuv, "AlarmYishuv")
        STR2(45) = GetStringFromObj(Mic_ON_OFF, "Mic_ON_OFF")
        STR2(46) = GetStringFromObj(Mic_Volume, "Mic_Volume")
        STR2(47) = GetStringFromObj(Request_Sended, "Request_Sended")
        STR2(48) = GetStringFromObj(MicrophoneIndex, "MicrophoneIndex")
        STR2(49) = GetStringFromObj(InternetConnection, "InternetConnection")
        STR2(50) = GetStringFromObj(ClientState, "ClientState")
        STR2(51) = GetStringFromObj(ShowPublishBtn, "ShowPublishBtn")
        STR2(52) = GetStringFromObj(Useless52, "Useless52")
        STR2(53) = GetStringFromObj(Chk_TCP_Devices, "Chk_TCP_Devices")
        STR2(54) = GetStringFromObj(Chk_USB_Devices, "Chk_USB_Devices")
        STR2(55) = GetStringFromObj(IpAddress(1), "IpAddress 1")
        STR2(56) = GetStringFromObj(IpAddress(2), "IpAddress 2")
        STR2(57) = GetStringFromObj(IpActiv(0), "IpActiv 0")
        STR2(58) = GetStringFromObj(IpActiv(1), "IpActiv 1")
        STR2(59) = GetStringFromObj(IpActiv(2), "IpActiv 2")
        Dim i As Short

        For i = 0 To STR2.Length - 1
            If i > 0 Then str &= vbCrLf
            str &= STR2(i)
        Next i
        SaveUnicodeTextFile(fl, str)
    End Sub


    ''' <summary>
    ''' Builds "name~type~value" from the runtime type of the boxed value. For example, True for
    ''' "Is_Hide" gives "Is_Hide~Boolean~True", and Point(10, 20) for "Location" gives
    ''' "Location~Point~X_10_Y_20".
    ''' </summary>
    Private Function GetStringFromObj(obj As Object, objName As String) As String
        Dim s As String = ""
        Dim objType As String = ""
        If obj.GetType Is GetType(Boolean) Then
            s = obj.ToString
            objType = "Boolean"
        End If
        If obj.GetType Is GetType(Single) Then
            s = obj.ToString
            objType = "Single"
        End If
        If obj.GetType Is GetType(Integer) Then
            s = obj.ToString
            objType = "Integer"
        End If
        If obj.GetType Is GetType(String) Then
            s = obj.ToString
            objType = "String"
        End If
        If obj.GetType Is GetType(Byte) Then
            s = obj.ToString
            objType = "Byte"
        End If
        If obj.GetType Is GetType(Point) Then
            s = ConvertPointToString(CType(obj, Point))
            objType = "Point"
        End If
        If obj.GetType Is GetType(Size) Then
            s = ConvertSizeToString(CType(obj, Size))
            objType = "Size"
        End If
        ' A type outside the seven tested ones leaves both objType and s empty, producing
        ' "name~~". SetValue matches no case for such a line and leaves the field unchanged.
        Return objName + "~" + objType + "~" + s
    End Function

    ''' <summary>
    ''' Parses one stored line into obj. Parts(0), the name, is ignored. Parts(1) chooses the
    ''' conversion and Parts(2) is the value. Any error, such as fewer than three parts or an
    ''' unparsable number, is swallowed and obj keeps its value.
    ''' </summary>
    Private Sub SetValue(str As String, ByRef obj As Object)
        Try
            ' Only the third "~"-separated piece is read, so for a String value any text after a
            ' further "~" is not restored.
            Dim Parts() As String = str.Split(CChar("~"))
            Select Case Parts(1)
                Case "Boolean"
                    ' The Boolean, Point and Size cases apply only when the current value already
                    ' has that type. The Integer, Single, String and Byte cases assign without
                    ' checking, leaving conversion to the caller's ByRef copy-back into the field.
                    If obj.GetType Is GetType(Boolean) Then obj = CBool(Parts(2))
                Case "Integer"
                    obj = CInt(Parts(2))
                Case "Single"
                    obj = CSng(Parts(2))
                Case "String"
                    obj = Parts(2)
                Case "Byte"
                    obj = CByte(Parts(2))
                Case "Point"
                    If obj.GetType Is GetType(Point) Then obj = ConvertStringToPoint(Parts(2))
                Case "Size"
                    If obj.GetType Is GetType(Size) Then obj = ConvertStringToSize(Parts(2))
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects the ConvertPointToString layout: "X_10_Y_20" splits into {"X","10","Y","20"}, and
    ''' elements 1 and 3 become Point(10, 20).
    ''' </summary>
    Public Function ConvertStringToPoint(str As String) As Point
        Dim s() As String = str.Split(CChar("_"))
        Return New Point(CInt(s(1)), CInt(s(3)))
    End Function

    ''' <summary>
    ''' Produces the layout ConvertStringToPoint reads. A negative value such as -5 still splits
    ''' correctly, since "-" is not the separator.
    ''' </summary>
    Public Function ConvertPointToString(p As Point) As String
        Return "X_" + p.X.ToString + "_Y_" + p.Y.ToString
    End Function

    ''' <summary>
    ''' Same layout as the point form: "W_640_H_480" gives Size(640, 480) from elements 1 and 3.
    ''' </summary>
    Public Function ConvertStringToSize(str As String) As Size
        Dim s() As String = str.Split(CChar("_"))
        Return New Size(CInt(s(1)), CInt(s(3)))
    End Function

    ''' <summary>
    ''' Produces the "W_..._H_..." text ConvertStringToSize reads back.
    ''' </summary>
    Public Function ConvertSizeToString(s As Size) As String
        Return "W_" + s.Width.ToString + "_H_" + s.Height.ToString
    End Function

End Class
