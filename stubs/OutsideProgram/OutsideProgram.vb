' Stand-in for the outside programs that the real installation ships in the program folder:
' MP3Cutter\mp3cutter.exe (cut music) and TeamViewerQS_he.exe (remote support). The build places
' this one program under both names. It prints which program it stands for and the arguments it
' was given, then ends.
Module OutsideProgram

    Sub Main(args() As String)
        Console.WriteLine("Stand-in for " & IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location) &
                          ", started with: " & String.Join(" ", args))
    End Sub

End Module
