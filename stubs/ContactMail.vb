' Stand-in for the vendor's contact-mail web service (namespace Dordeza234, class WS), which sends
' the feedback tab's letters and a customer's details to the vendor. The stand-in delivers each
' message into the folder Outbox in the program folder, one text file a message with its from,
' to, subject and body.
Namespace Dordeza234

    Public Class WS

        ''' <summary>
        ''' Writes the message to Outbox\&lt;time&gt;_&lt;id&gt;.txt (UTF-8) and returns True.
        ''' </summary>
        Public Function SendContactUsMail(from As String, [to] As String, subject As String, body As String) As Boolean
            Dim Folder As String = IO.Path.Combine(ProgramFolder(), "Outbox")
            IO.Directory.CreateDirectory(Folder)
            Dim FileName As String = IO.Path.Combine(Folder, Now.ToString("yyyyMMdd_HHmmss") & "_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".txt")
            Dim Message As String = "From: " & from & vbCrLf &
                                 "To: " & [to] & vbCrLf &
                                 "Subject: " & subject & vbCrLf &
                                 "Date: " & Now.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf &
                                 vbCrLf &
                                 body & vbCrLf
            IO.File.WriteAllText(FileName, Message, New Text.UTF8Encoding(True))
            WriteStandInLine("Mail to " & [to] & " (" & subject & ") written to " & FileName)
            Return True
        End Function

    End Class

End Namespace
