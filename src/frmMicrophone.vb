''' <summary>
''' Right-click dialog of the microphone button: picks the recording device of bsp(0) and its
''' input volume. OK saves both in the settings and applies them to the player.
''' </summary>
Public Class frmMicrophone

    Private InterfaceLanguage As Byte

    Private Sub frmMicrophone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InterfaceLanguage = pSettings.InterfaceLanguage
        Select Case InterfaceLanguage
            Case 1
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Me.Text = "מיקרופון"
                lblMicrophone.Text = "בחר מיקרופון"
                lblVolume.Text = "עוצמה"
                btnOK.Text = "אשר"
                btnCancel.Text = "בטל"
            Case 0
                Me.RightToLeft = Windows.Forms.RightToLeft.No
                Me.Text = "Microphone"
                lblMicrophone.Text = "Select microphone"
                lblVolume.Text = "Volume"
                btnOK.Text = "OK"
                btnCancel.Text = "Cancel"
        End Select

        ' The list is read again on every opening, so a device plugged in later appears.
        cmbMicrophones.Items.Clear()
        Dim Names() As String = bsp(0).prGetMicrophonesNames
        If Names IsNot Nothing Then
            For i As Int16 = 0 To Names.Length - 1
                cmbMicrophones.Items.Add("" & Names(i))
            Next
        End If
        If pSettings.MicrophoneIndex < cmbMicrophones.Items.Count Then
            cmbMicrophones.SelectedIndex = pSettings.MicrophoneIndex
        ElseIf cmbMicrophones.Items.Count > 0 Then
            cmbMicrophones.SelectedIndex = 0
        End If

        ' The stored volume runs from 0 to 1 and the track bar from 0 to 100.
        Dim Vol As Integer = CInt(pSettings.Mic_Volume * 100)
        If Vol < tbVolume.Minimum Then Vol = tbVolume.Minimum
        If Vol > tbVolume.Maximum Then Vol = tbVolume.Maximum
        tbVolume.Value = Vol
        lblVolumeValue.Text = tbVolume.Value.ToString
    End Sub

    Private Sub tbVolume_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbVolume.Scroll
        lblVolumeValue.Text = tbVolume.Value.ToString
    End Sub

    ''' <summary>
    ''' With no microphone in the list the index is left as it was; the volume is still kept.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If cmbMicrophones.SelectedIndex >= 0 Then
            pSettings.MicrophoneIndex = cmbMicrophones.SelectedIndex
        End If
        pSettings.Mic_Volume = tbVolume.Value / 100
        pSettings.SaveSettings()

        With bsp(0)
            .prMicIndex = pSettings.MicrophoneIndex
            .prMicVolume = pSettings.Mic_Volume
        End With

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
