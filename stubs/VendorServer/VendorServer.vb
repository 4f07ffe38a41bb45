' Stand-in for the vendor's web servers that the program names by URL (www.school-bells.example:
' STORAGE/alerts.txt and Storage/Oref_Web_Address.txt; www.holiday-updates.example:
' storage/holidays/<name>.txt). A small HTTP server on 127.0.0.1 that answers as any host, serving
' the files of its folder www/<host>/<path> (path matched without regard to case). The program is
' pointed at it as at a proxy (http_proxy=http://127.0.0.1:<port> under Mono), so requests arrive
' with absolute URLs and no line of the program changes.
' Start: mono VendorServer.exe [port, default 8088] [www folder, default the www beside the project]
' It listens on the loopback address only, through a TcpListener: an HttpListener can answer other
' host names only on a wildcard prefix, which listens on every interface (and needs a URL
' reservation on Windows).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module VendorServer

    Private WwwFolder As String

    Function Main(args() As String) As Integer
        Dim Port As Integer = 8088
        If args.Length > 0 AndAlso (Not Integer.TryParse(args(0), Port) OrElse Port < 1 OrElse Port > 65535) Then
            Console.Error.WriteLine("Usage: VendorServer [port] [www folder]")
            Return 2
        End If
        WwwFolder = If(args.Length > 1, Path.GetFullPath(args(1)), FindWww())
        If WwwFolder = "" OrElse Not Directory.Exists(WwwFolder) Then
            Console.Error.WriteLine("No www folder found; give it as the second argument.")
            Return 2
        End If

        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("Vendor server stand-in on http://127.0.0.1:" & Port & "/ serving " & WwwFolder)
        Console.WriteLine("Point the program at it with http_proxy=http://127.0.0.1:" & Port)
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub(State) Serve(Client))
        Loop
    End Function

    ''' <summary>
    ''' The folder "www" beside the program or in one of the folders above it (the project's own
    ''' www when run from bin\Debug\net48).
    ''' </summary>
    Private Function FindWww() As String
        Dim Dir As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do While Dir IsNot Nothing
            Dim Candidate As String = Path.Combine(Dir.FullName, "www")
            If Directory.Exists(Candidate) Then Return Candidate
            Dir = Dir.Parent
        Loop
        Return ""
    End Function

    ''' <summary>
    ''' Answers one request and closes the connection.
    ''' </summary>
    Private Sub Serve(Client As TcpClient)
        Try
            Using Client
                Client.ReceiveTimeout = 10000
                Dim Net As NetworkStream = Client.GetStream()
                Dim Head As String = ReadHead(Net)
                If Head Is Nothing Then Return
                Dim Lines() As String = Head.Split(New String() {vbCrLf}, StringSplitOptions.None)
                Dim RequestLine() As String = Lines(0).Split(" "c)
                If RequestLine.Length <> 3 Then
                    Answer(Net, 400, "Bad Request", Nothing, False, Lines(0))
                    Return
                End If
                Dim Method As String = RequestLine(0).ToUpperInvariant
                Dim Target As String = RequestLine(1)
                Dim Host As String = ""
                For i As Integer = 1 To Lines.Length - 1
                    If Lines(i).StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then Host = Lines(i).Substring(5).Trim
                Next

                Dim UrlPath As String
                If Target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
                    Dim Url As Uri = Nothing
                    If Not Uri.TryCreate(Target, UriKind.Absolute, Url) Then
                        Answer(Net, 400, "Bad Request", Nothing, False, Lines(0))
                        Return
                    End If
                    Host = Url.Host
                    UrlPath = Url.AbsolutePath
                ElseIf Target.StartsWith("/") Then
                    If Host.Contains(":") Then Host = Host.Substring(0, Host.LastIndexOf(":"c))
                    UrlPath = Target.Split("?"c)(0)
                Else
                    Answer(Net, 501, "Not Implemented", Nothing, False, Lines(0))
                    Return
                End If

                If Method <> "GET" AndAlso Method <> "HEAD" Then
                    Answer(Net, 405, "Method Not Allowed", Nothing, False, Lines(0))
                    Return
                End If

                Dim FileName As String = FindFile(Host, Uri.UnescapeDataString(UrlPath))
                If FileName = "" Then
                    Answer(Net, 404, "Not Found", Nothing, False, Method & " http://" & Host & UrlPath)
                Else
                    Answer(Net, 200, "OK", File.ReadAllBytes(FileName), Method = "HEAD", Method & " http://" & Host & UrlPath)
                End If
            End Using
        Catch ex As Exception
            Console.WriteLine(Now.ToString("HH:mm:ss") & " error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The request line and headers, up to the empty line; Nothing if the client sent none.
    ''' </summary>
    Private Function ReadHead(Net As NetworkStream) As String
        Dim Buffer As New MemoryStream
        Dim One(0) As Byte
        Do While Buffer.Length < 65536
            If Net.Read(One, 0, 1) <= 0 Then Exit Do
            Buffer.WriteByte(One(0))
            Dim n As Long = Buffer.Length
            If n >= 4 Then
                Dim B() As Byte = Buffer.GetBuffer()
                If B(n - 4) = 13 AndAlso B(n - 3) = 10 AndAlso B(n - 2) = 13 AndAlso B(n - 1) = 10 Then
                    Return Encoding.ASCII.GetString(B, 0, CInt(n - 4))
                End If
            End If
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' www/&lt;host&gt;/&lt;path&gt;, each name matched without regard to case; "" when there is
    ''' no such file or the path leaves the folder.
    ''' </summary>
    Private Function FindFile(Host As String, UrlPath As String) As String
        Dim Current As String = WwwFolder
        Dim Names As New List(Of String) From {Host}
        Names.AddRange(UrlPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries))
        For i As Integer = 0 To Names.Count - 1
            Dim Name As String = Names(i)
            If Name = "." OrElse Name = ".." OrElse Name.Contains("\") OrElse Name.Contains(":") Then Return ""
            Dim IsLast As Boolean = (i = Names.Count - 1)
            Dim Entries() As String = If(IsLast, Directory.GetFiles(Current), Directory.GetDirectories(Current))
            Dim Found As String = Entries.FirstOrDefault(Function(E) Path.GetFileName(E) = Name)
            If Found Is Nothing Then Found = Entries.FirstOrDefault(Function(E) String.Equals(Path.GetFileName(E), Name, StringComparison.OrdinalIgnoreCase))
            If Found Is Nothing Then Return ""
            Current = Found
        Next
        If Names.Count < 2 Then Return ""
        Return Current
    End Function

    Private Sub Answer(Net As NetworkStream, Code As Integer, Reason As String, Body() As Byte, HeadOnly As Boolean, LogText As String)
        If Body Is Nothing Then Body = Encoding.UTF8.GetBytes(Code & " " & Reason & vbCrLf)
        Dim Header As String = "HTTP/1.1 " & Code & " " & Reason & vbCrLf &
                               "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                               "Content-Length: " & Body.Length & vbCrLf &
                               "Connection: close" & vbCrLf & vbCrLf
        Dim HeaderBytes() As Byte = Encoding.ASCII.GetBytes(Header)
        Net.Write(HeaderBytes, 0, HeaderBytes.Length)
        If Not HeadOnly Then Net.Write(Body, 0, Body.Length)
        Net.Flush()
        Console.WriteLine(Now.ToString("HH:mm:ss") & " " & Code & " " & LogText)
    End Sub

End Module
