''' <summary>
''' Shows a package as a one-way toggle button. A click while it is off switches it on, repaints it
''' and raises PackageState_Changed with the control's Tag and Apply set to True. The name lives in
''' the button text with real line breaks, which prName reads and writes as "&lt;CR&gt;" markers.
''' </summary>
Public Class UcPackage
    Public Event PackageName_Changed(ByVal Name As String, ByVal Tag As String)
    Public Event PackageState_Changed(ByVal Tag As String, ByVal Apply As Boolean)
    Public Property prName() As String
        Get
            Return btnOnOff.Text.Replace(vbCrLf, "<CR>")
        End Get
        Set(ByVal value As String)
            btnOnOff.Text = value.Replace("<CR>", vbCrLf)
        End Set
    End Property

    Dim myOn As Boolean = False

    Public Property prOn() As Boolean
        Get
            Return myOn
        End Get
        Set(ByVal value As Boolean)
            Dim ReCalc = True
            myOn = value

            Select Case myOn
                Case False
                    btnOnOff.BackColor = Color.Gray
                    btnOnOff.ForeColor = Color.Black
                Case True
                    btnOnOff.BackColor = Color.WhiteSmoke
                    btnOnOff.ForeColor = Color.Black
            End Select

        End Set

    End Property

    'txt Name - Action Made
    Private Sub btnOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnOff.Click
        Dim Apply As Boolean
        ' Only the off state reacts, so the event fires once per switch-on and later clicks do
        ' nothing.
        If prOn = False Then
            prOn = True
            Apply = True
            RaiseEvent PackageState_Changed(Me.Tag, Apply)

        End If
    End Sub

    Private Sub btnOnOff_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOnOff.MouseClick

    End Sub
End Class
