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
    ''' caller starts its new list now, so an earlier end is forgotten. While Timer1 runs and the
    ''' channel has stopped, the list is between two entries (Timer1 moves it on, or ends it at its
    ''' last entry), so False too.
    ''' </summary>
    Public Function EndLoopsPlayed(ByVal playList As Boolean) As Boolean
        If Timer1.Enabled AndAlso prBASS_ACTIVE = Un4seen.Bass.BASSActive.BASS_ACTIVE_STOPPED Then Return False
        If myListEnded AndAlso Not isLoop Then Return False
        If playList Then myListEnded = False
        Return True
    End Function
End Class
