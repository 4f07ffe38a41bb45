' Stand-in for the IAHAL network relay-controller library (namespace clsIAHAL, class cIaWeb).
' Nothing connects anywhere: the outputs are kept, each change is written as one line to standard
' output ("IAHAL 127.0.0.1: 1100..."), and the inputs are read from RelayInputs.txt in the program
' folder when it exists (all off otherwise). prModel and the channel count follow the relay count
' the code writes (8 until the first write). The jumper reads as not set.
Namespace clsIAHAL

    Public Class cIaWeb
        Inherits StandInRelays
        Implements IDisposable

        ''' <summary>
        ''' A message for the status line, with whether it is an error and the controller index.
        ''' </summary>
        Public Event ErrMsg(txt As String, isError As Boolean, rcIndex As Short)

        Public Property prActiv As Boolean = True
        Public Property prIP As String = ""
        Public Property prPort As String = "23"
        Public Property prSerialAddress As String = "00"
        Public Property prErrCount As Integer = 0
        Public Property prInterfaceLanguage As Byte = 0

        ''' <summary>
        ''' True once a write reached the controller.
        ''' </summary>
        Public ReadOnly Property prStatus As Boolean
            Get
                Return myStatus
            End Get
        End Property

        Public ReadOnly Property prConnection As Boolean
            Get
                Return myStatus
            End Get
        End Property

        Public ReadOnly Property prOutChCount As Short
            Get
                Return CShort(Outputs.Length)
            End Get
        End Property

        ''' <summary>
        ''' The model by its relay count, e.g. "IAHAL-16".
        ''' </summary>
        Public ReadOnly Property prModel As String
            Get
                Return "IAHAL-" & Outputs.Length.ToString
            End Get
        End Property

        Public ReadOnly Property prDeviceID As String
            Get
                Return "STAND-IN"
            End Get
        End Property

        ''' <summary>
        ''' The jumper input of the controller; the stand-in has none set.
        ''' </summary>
        Public ReadOnly Property prJumper As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Writes every output when Activ is True (an inactive controller is left alone); the
        ''' array's length is the relay count.
        ''' </summary>
        Public Sub WriteOutputs(Values() As Boolean, Activ As Boolean)
            If Not Activ OrElse Values Is Nothing Then Return
            prErrCount = 0
            SetOutputs(Values)
        End Sub

        Public Function ReadInputs() As Boolean()
            Return ReadRelayInputs(Outputs.Length)
        End Function

        Protected Overrides ReadOnly Property LineName As String
            Get
                Return "IAHAL " & If(prIP = "", "(no address)", prIP)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            myStatus = False
        End Sub

    End Class

End Namespace
