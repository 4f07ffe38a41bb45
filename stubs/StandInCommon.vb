' Shared by the stand-ins of this folder (not itself a stand-in): the program folder, and the relay
' controllers' input file and output line.
Friend Module StandInCommon

    ''' <summary>
    ''' The folder of the running program (where LanneLor.exe is), with a trailing separator.
    ''' </summary>
    Friend Function ProgramFolder() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Input states of a relay controller stand-in, read from RelayInputs.txt in the program folder:
    ''' character i of its first line is input i, "1" meaning active ("0100" makes input 1 active).
    ''' Missing characters, or a missing file, read as off.
    ''' </summary>
    Friend Function ReadRelayInputs(Count As Integer) As Boolean()
        Dim Inputs(Math.Max(Count, 0) - 1) As Boolean
        Dim FileName As String = IO.Path.Combine(ProgramFolder(), "RelayInputs.txt")
        Try
            If IO.File.Exists(FileName) Then
                Dim Lines() As String = IO.File.ReadAllLines(FileName)
                If Lines.Length > 0 Then
                    Dim Line As String = Lines(0).Trim
                    For i As Integer = 0 To Math.Min(Line.Length, Inputs.Length) - 1
                        Inputs(i) = Line(i) = "1"c
                    Next
                End If
            End If
        Catch ex As Exception
            ' A file being written at this moment reads as all off until the next call.
        End Try
        Return Inputs
    End Function

    ''' <summary>
    ''' Outputs as a string of 1 and 0, e.g. {True, True, False} gives "110".
    ''' </summary>
    Friend Function BitsText(Values() As Boolean) As String
        Dim Sb As New Text.StringBuilder
        For Each V As Boolean In Values
            Sb.Append(If(V, "1"c, "0"c))
        Next
        Return Sb.ToString
    End Function

    ''' <summary>
    ''' Writes one line to standard output, e.g. "12:00:05 IAHAL 127.0.0.1: 1100".
    ''' </summary>
    Friend Sub WriteStandInLine(Text As String)
        Console.WriteLine(Now.ToString("HH:mm:ss") & " " & Text)
    End Sub

End Module
