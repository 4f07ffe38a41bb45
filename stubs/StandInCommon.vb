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

''' <summary>
''' The outputs of a relay controller stand-in (not itself a stand-in): kept, 8 until the first write,
''' and each change written as one line, e.g. "IAHAL 127.0.0.1: 1100".
''' </summary>
Public MustInherit Class StandInRelays

    Protected Outputs(7) As Boolean
    Protected myStatus As Boolean = False
    Private LastLine As String = Nothing

    ''' <summary>
    ''' What the output line starts with, e.g. "IAHAL 127.0.0.1".
    ''' </summary>
    Protected MustOverride ReadOnly Property LineName As String

    ''' <summary>
    ''' Sets every output; the array's length is the relay count.
    ''' </summary>
    Protected Sub SetOutputs(Values() As Boolean)
        If Values Is Nothing Then Return
        If Values.Length > 0 AndAlso Values.Length <> Outputs.Length Then ReDim Outputs(Values.Length - 1)
        For i As Integer = 0 To Outputs.Length - 1
            Outputs(i) = i < Values.Length AndAlso Values(i)
        Next
        myStatus = True
        Show()
    End Sub

    ''' <summary>
    ''' Switches every output on (True) or off (False).
    ''' </summary>
    Public Sub Reset(Value As Boolean)
        For i As Integer = 0 To Outputs.Length - 1
            Outputs(i) = Value
        Next
        myStatus = True
        Show()
    End Sub

    Private Sub Show()
        Dim Line As String = LineName & ": " & BitsText(Outputs)
        If Line <> LastLine Then
            LastLine = Line
            WriteStandInLine(Line)
        End If
    End Sub

End Class
