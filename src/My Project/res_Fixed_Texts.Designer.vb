Namespace My.Resources

    ''' <summary>
    ''' The fixed texts of the calendar library, read from My Project\res_Fixed_Texts.resx (one
    ''' string each; see the comment at the top of that file for the ones shipped empty).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Class res_Fixed_Texts

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The manifest name is the root namespace and the file name (VB leaves out the folder).
        ''' </summary>
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LanneLor.res_Fixed_Texts", GetType(res_Fixed_Texts).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\WorldPlc.txt.
        ''' </summary>
        Friend Shared ReadOnly Property WorldPlc() As String
            Get
                Return ResourceManager.GetString("WorldPlc", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Shas_Names.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Shas_Names() As String
            Get
                Return ResourceManager.GetString("Shas_Names", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Mishnayot_Num.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Mishnayot_Num() As String
            Get
                Return ResourceManager.GetString("Mishnayot_Num", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Rambam_3_Pereq.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Rambam_3_Pereq() As String
            Get
                Return ResourceManager.GetString("Rambam_3_Pereq", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Rambam_1_Pereq.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Rambam_1_Pereq() As String
            Get
                Return ResourceManager.GetString("Rambam_1_Pereq", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Rambam_613.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Rambam_613() As String
            Get
                Return ResourceManager.GetString("Rambam_613", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\TanyaPshuta.txt.
        ''' </summary>
        Friend Shared ReadOnly Property TanyaPshuta() As String
            Get
                Return ResourceManager.GetString("TanyaPshuta", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\TanyaMeuberet.txt.
        ''' </summary>
        Friend Shared ReadOnly Property TanyaMeuberet() As String
            Get
                Return ResourceManager.GetString("TanyaMeuberet", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The text of Fixed_Texts\Tokatzinski_data.txt.
        ''' </summary>
        Friend Shared ReadOnly Property Tokatzinski_data() As String
            Get
                Return ResourceManager.GetString("Tokatzinski_data", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
