' Stand-in for the ADAM relay-controller library (namespace clsAdamControler, class cAdam), a
' network module of relays and digital inputs. Nothing connects anywhere: the outputs are kept,
' each change is written as one line to standard output ("ADAM 192.168.1.10: 10100000"), and the
' inputs are read from RelayInputs.txt in the program folder when it exists (all off otherwise).
' The channel count follows the relay count the code writes (8 until the first write).
Namespace clsAdamControler

    Public Class cAdam
        Inherits StandInRelays

        ''' <summary>
        ''' A message for the status line, with whether it is an error and the controller index.
        ''' </summary>
        Public Event Msg(txt As String, isError As Boolean, rcIndex As Short)

        Public Property prIP As String = ""
        Public Property prRcIndex As Short = 0
        Public Property prInterfaceLanguage As Byte = 0

        ''' <summary>
        ''' True once the module was opened (AdamOn) or written to.
        ''' </summary>
        Public ReadOnly Property prStatus As Boolean
            Get
                Return myStatus
            End Get
        End Property

        Public ReadOnly Property prChannelsCount As Short
            Get
                Return CShort(Outputs.Length)
            End Get
        End Property

        ''' <summary>
        ''' Opens the module at prIP. An empty address is reported through Msg and leaves prStatus
        ''' False.
        ''' </summary>
        Public Sub AdamOn()
            If prIP Is Nothing OrElse prIP.Trim = "" Then
                myStatus = False
                RaiseEvent Msg(If(prInterfaceLanguage = 1, "ADAM: אין כתובת IP", "ADAM: no IP address"), True, prRcIndex)
            Else
                myStatus = True
            End If
        End Sub

        ''' <summary>
        ''' Sets every output; the array's length is the relay count.
        ''' </summary>
        Public Sub Set_Values(Values() As Boolean)
            SetOutputs(Values)
        End Sub

        Public ReadOnly Property prInputArr As Boolean()
            Get
                Return ReadRelayInputs(Outputs.Length)
            End Get
        End Property

        Protected Overrides ReadOnly Property LineName As String
            Get
                Return "ADAM " & If(prIP = "", "(no address)", prIP)
            End Get
        End Property

    End Class

End Namespace
