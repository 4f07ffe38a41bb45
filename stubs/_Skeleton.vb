' Temporary skeleton; the stubs issue replaces each class with its stand-in.
Namespace Un4seen.Bass
    Public Enum BASSActive
        BASS_ACTIVE_STOPPED = 0
        BASS_ACTIVE_PLAYING = 1
    End Enum
End Namespace
Namespace clsAdamControler
    Public Class cAdam
    End Class
End Namespace
Namespace clsIAHAL
    Public Class cIaWeb
    End Class
End Namespace
Namespace Proj_Get_IA_Data
    Public Class cGet_IA_Data
    End Class
End Namespace
Namespace cls_Check_Client_Status
    Public Class ClientStatusRequest
    End Class
    Public Class Gate
        Public Sub New(name As String)
        End Sub
    End Class
    Public Class cSerialCode
    End Class
End Namespace
Namespace cYishuvimAreas
    Public Class cYishuvimAreas
        Public Sub New(key As String)
        End Sub
    End Class
End Namespace
