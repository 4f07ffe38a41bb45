Imports System.IO
Imports System.Net
Module modNewVersion
    Private Const DownloadsDir As String = "Downloads\"

    Friend Function GetVersionDate(ByVal FileName As String) As Date
        Try
            ' Any failure, such as a bad address or no response, returns a fixed early date
            ' instead of throwing; the Using block disposes the response.
            Dim httpReq As HttpWebRequest = WebRequest.Create(FileName)
            httpReq.Credentials = New System.Net.NetworkCredential()
            httpReq.Method = "GET"
            Using httpRes As HttpWebResponse = httpReq.GetResponse
                Return httpRes.LastModified
            End Using
        Catch ex As Exception
            Return New Date(2000, 1, 1)
        End Try
    End Function
    Friend Sub DownloadNewFiles()
        Dim str As String
        Dim FtpFiles() As String
        Try
            str = ""
            FtpFiles = New String() {"****", "cls_Check_Client_Status.dll", _
                "Proj_Get_IA_Data.dll", "UpdateProgram.exe"}
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Only top-level .exe and .dll files are compared, by extension in any letter case. A file
    ''' with no downloaded copy reports the earliest possible creation time, so it never counts as
    ''' newer.
    ''' </summary>
    Public Function Check_if_files_are_newer() As Boolean
        Dim AnyNewer As Boolean = False
        Dim AppPath As String = My.Application.Info.DirectoryPath & "\"
        Dim DI As New System.IO.DirectoryInfo(AppPath)

        Dim Fi() As System.IO.FileInfo = DI.GetFiles
        For Each MyFi In Fi
            Dim ext As String = MyFi.Extension.ToLower
            If ext = ".exe" Or ext = ".dll" Then
                Dim FiNew As New System.IO.FileInfo(AppPath & DownloadsDir & MyFi.Name)
                ' Once true, AnyNewer stays true for the rest of the loop.
                AnyNewer = AnyNewer Or (FiNew.CreationTimeUtc > MyFi.CreationTimeUtc)
                If AnyNewer Then
                    AnyNewer = AnyNewer
                End If
            End If
        Next
        Return AnyNewer
    End Function
End Module
