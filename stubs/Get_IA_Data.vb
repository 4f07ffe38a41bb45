' Stand-in for the serial-port relay-controller library (namespace Proj_Get_IA_Data, class
' cGet_IA_Data, and GetRelaysCount for its model names). Nothing connects anywhere: the outputs
' are kept, each change is written as one line to standard output ("IA serial: 1100..."), and the
' inputs are read from RelayInputs.txt in the program folder when it exists (all off otherwise).
' prModel and the channel count follow the relay count the code writes (8 until the first write).
Namespace Proj_Get_IA_Data

    Public Module IA_Models

        ''' <summary>
        ''' The relay count in a model name: the number after its last "-", e.g. "IA-16" gives 16.
        ''' A name without one gives 0.
        ''' </summary>
        Public Function GetRelaysCount(Model As String) As Short
            If Model Is Nothing Then Return 0
            Dim Digits As String = Model.Substring(Model.LastIndexOf("-"c) + 1)
            Dim Count As Short
            If Short.TryParse(Digits, Count) AndAlso Count > 0 Then Return Count
            Return 0
        End Function

    End Module

    Public Class cGet_IA_Data
        Inherits StandInRelays

        ''' <summary>
        ''' A message for the status line, with whether it is an error and the controller index.
        ''' </summary>
        Public Event ErrMsg(txt As String, isError As Boolean, rcIndex As Short)

        ''' <summary>
        ''' True once a write reached the controller.
        ''' </summary>
        Public ReadOnly Property prStatus As Boolean
            Get
                Return myStatus
            End Get
        End Property

        ''' <summary>
        ''' The model by its relay count, e.g. "IA-8"; GetRelaysCount reads the count back.
        ''' </summary>
        Public ReadOnly Property prModel As String
            Get
                Return "IA-" & Outputs.Length.ToString
            End Get
        End Property

        Public ReadOnly Property prSerialCode As String
            Get
                Return "STAND-IN"
            End Get
        End Property

        ''' <summary>
        ''' Sets every relay; the array's length is the relay count.
        ''' </summary>
        Public Sub SetRelaysState(Values() As Boolean)
            SetOutputs(Values)
        End Sub

        Public ReadOnly Property prInputsArr As Boolean()
            Get
                Return ReadRelayInputs(Outputs.Length)
            End Get
        End Property

        Protected Overrides ReadOnly Property LineName As String
            Get
                Return "IA serial"
            End Get
        End Property

    End Class

End Namespace
