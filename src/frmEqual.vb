' Dialog that sets its captions from a language code and closes with OK or Cancel as its result.
' Code 1 gives Hebrew text and right-to-left layout, and code 0 gives English. Its select button
' calls an imported helper and shows the returned file names in a label.
Imports LanneLor.modEvents

Public Class frmEqual
    Dim InterfaceLanguage As Byte


    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value

            ' Values other than 0 or 1 match no case, so the designer's captions and layout
            ' direction stay as they are.
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.Text = "השווה אירועים"
                    Me.OK_Button.Text = "אשר"
                    Me.Cancel_Button.Text = "בטל"
                    Me.chkDuration.Text = "משך הצלצול"
                    Me.chkVolume.Text = "עוצמה"
                    Me.chkFileName.Text = "שם קובץ"
                    Me.chkAreas.Text = "איזורים"
                    Me.btnSelectAudio.Text = "בחר"

                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.Text = "Make Equal"
                    Me.OK_Button.Text = "OK"
                    Me.Cancel_Button.Text = "Cancel"
                    Me.chkDuration.Text = "Duration"
                    Me.chkVolume.Text = "Volume"
                    Me.chkFileName.Text = "FileName"
                    Me.btnSelectAudio.Text = "Select"
                    Me.chkAreas.Text = "Areas"
            End Select
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close lets the code that called ShowDialog see which button
        ' ended the dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSelectAudio_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectAudio.Click
        Dim FileNames As String = ""
        Dim FileDurations As Integer = 0
        ' FileNames starts empty, and the label then shows whatever it holds after the call.
        Call Get_Filenames_String_A_Durations_Sum(FileNames, FileDurations)
        Me.lblFilename.Text = FileNames

    End Sub
End Class
