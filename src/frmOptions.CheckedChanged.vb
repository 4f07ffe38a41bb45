' Handles option-form changes. The IP checkbox writes its state into pSettings.IpActiv at the
' selected list index, and for the IAHAL control kind it also updates prActiv on the matching
' cIaWeb1 entry. The radio handlers pass the sender, cast to RadioButton, to shared handlers.
Imports System.IO.Ports
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub chkIpActiv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIpActiv.CheckedChanged
        ' Writes happen only while the box has focus, so setting Checked in code does not change
        ' the settings. An entry must be selected in lstIpAddresses.
        If chkIpActiv.Focused Then
            pSettings.IpActiv(lstIpAddresses.SelectedIndex) = chkIpActiv.Checked
            Select Case My.Settings.Control_Kind
                ' The ADAM and SerialPort kinds store only the settings value.
                Case "ADAM"
                Case "SerialPort"
                Case "IAHAL"
                    cIaWeb1(lstIpAddresses.SelectedIndex).prActiv = chkIpActiv.Checked
            End Select
        End If
    End Sub

    Private Sub rbnCheckTestWeb_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnCheckTestWeb.CheckedChanged
        ' All three check-mode radios route to rbnCheck_CheckedChanged.
        rbnCheck_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnCheckOrefWeb_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnCheckOrefWeb.CheckedChanged
        rbnCheck_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnDontCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnDontCheck.CheckedChanged
        rbnCheck_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnKindVirtual_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnKindVirtual.CheckedChanged
        ' The Virtual radio goes to rbnKindNothing_CheckedChanged and SerialPort to
        ' rbnKindIA_CheckedChanged.
        rbnKindNothing_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnKindIAHAL_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnKindIAHAL.CheckedChanged
        rbnIAHAL_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnKindAdam_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnKindAdam.CheckedChanged
        rbnKindAdam_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub

    Private Sub rbnKindSerialPort_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnKindSerialPort.CheckedChanged
        rbnKindIA_CheckedChanged(CType(sender, System.Windows.Forms.RadioButton), e)
    End Sub
End Class
