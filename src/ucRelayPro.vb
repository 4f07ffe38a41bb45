''' <summary>
''' Shows a relay as an editable name box above an ON/OFF button. A button click inverts prOn, which
''' recolors and relabels the button, then raises RelayState_Changed with the new state, the Tag and
''' Apply set to True. Typing in the name box raises RelayName_Changed with line breaks written as
''' "&lt;CR&gt;", the same form prName reads and writes.
''' </summary>
Public Class ucRelayPro
    Public Event RelayName_Changed(ByVal Name As String, ByVal Tag As String)
    Public Event RelayState_Changed(ByVal RelayState As Boolean, ByVal Tag As String, ByVal Apply As Boolean)
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Only user edits raise the event, so text set through prName while the box lacks focus
        ' stays silent.
        If txtName.Focused Then
            RaiseEvent RelayName_Changed(txtName.Text.Replace(vbCrLf, "<CR>"), Me.Tag)
        End If
    End Sub
    Public Property prName() As String
        Get
            Return txtName.Text.Replace(vbCrLf, "<CR>")
        End Get
        Set(ByVal value As String)
            txtName.Text = value.Replace("<CR>", vbCrLf)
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
            txtName.BackColor = Color.FromArgb(216, 231, 242)
            txtName.ForeColor = Color.FromArgb(0, 0, 0)
            Select Case myOn
                Case False
                    btnOnOff.BackColor = Color.Red
                    btnOnOff.ForeColor = Color.Black
                    btnOnOff.Text = "OFF"
                Case True
                    btnOnOff.BackColor = Color.Green
                    btnOnOff.ForeColor = Color.Black
                    btnOnOff.Text = "ON"
            End Select

        End Set

    End Property

    'txt Name - Action Made
    Private Sub btnOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnOff.Click
        ' Flipping first makes the event carry the new state.
        prOn = Not prOn
        Dim Apply = True
        RaiseEvent RelayState_Changed(prOn, Me.Tag, Apply)
    End Sub

    Private Sub ucRelayPro_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.Height > 10 Then
            ' The height left below Panel1 is split evenly between the two controls, so a control
            ' 100 high with a 40 high Panel1 gives each 30.
            txtName.Height = (Me.Height - Me.Panel1.Height) / 2
            btnOnOff.Height = (Me.Height - Me.Panel1.Height) / 2
        End If

    End Sub

    Private Sub ucRelayPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
