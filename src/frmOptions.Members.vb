Partial Public Class frmOptions
    ''' <summary>
    ''' The last feedback letter sent and its address, so the same letter is not sent twice.
    ''' </summary>
    Private LastFeedbackLetter As String = ""
    Private LastFeedbackAddress As String = ""
End Class
