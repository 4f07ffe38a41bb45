Namespace My

    ''' <summary>
    ''' The user's settings (My Project\Settings.settings), kept in the user's config file by Save.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Free_Licence() As Boolean
            Get
                Return CType(Me("Free_Licence"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Free_Licence") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Virtual")>
        Public Property Control_Kind() As String
            Get
                Return CType(Me("Control_Kind"), String)
            End Get
            Set(value As String)
                Me("Control_Kind") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property AudioDeviceIndex() As Integer
            Get
                Return CType(Me("AudioDeviceIndex"), Integer)
            End Get
            Set(value As Integer)
                Me("AudioDeviceIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AudioDeviceName() As String
            Get
                Return CType(Me("AudioDeviceName"), String)
            End Get
            Set(value As String)
                Me("AudioDeviceName") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.LanneLor.My.MySettings
            Get
                Return Global.LanneLor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
