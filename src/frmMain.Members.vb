Partial Class frmMain
    ''' <summary>
    ''' ConInterfaceLanguage values.
    ''' </summary>
    Public Enum enuLanguage As Byte
        English = 0
        Hebrew = 1
    End Enum

    ''' <summary>
    ''' The licence check's candidate client codes: 0-2 MAC, 3 drives, 4 Windows id, 5 ClientID.
    ''' </summary>
    Private ClientCode() As String = {"", "", "", "", "", ""}
End Class
