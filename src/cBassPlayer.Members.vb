Partial Public Class cBassPlayer
    ''' <summary>
    ''' prEvent_Type values, as modEvents' Event_Type_* constants.
    ''' </summary>
    Public Enum EventType As Byte
        Public_Announcement = Event_Type_Alarm
        Music = Event_Type_Music
    End Enum

    ''' <summary>
    ''' Set when a list that does not loop has played to its end; CloseClip clears it.
    ''' </summary>
    Private myListEnded As Boolean = False

    ''' <summary>
    ''' False once a list that does not loop has played to its end, so a finished bell is not
    ''' started again inside the same event window; True otherwise. When playList is True the
    ''' caller starts its new list now, so an earlier end is forgotten.
    ''' </summary>
    Public Function EndLoopsPlayed(ByVal playList As Boolean) As Boolean
        If myListEnded AndAlso Not isLoop Then Return False
        If playList Then myListEnded = False
        Return True
    End Function
End Class
