Partial Public Class frmOptions
    ''' <summary>
    ''' The last feedback letter sent and its address, so the same letter is not sent twice.
    ''' </summary>
    Private gl As String = ""
    Private gm As String = ""
End Class
