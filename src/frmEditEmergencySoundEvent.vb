''' <summary>
''' Edits one emergency message of the Emergency tab: its text, its sound file (kept in the
''' "Emergency Sounds" folder, stored by name only) and its number of repetitions. The caller
''' fills the fields, shows the dialog and reads them back when IsOkExit is True.
''' </summary>
Public Class frmEditEmergencySoundEvent

    ''' <summary>
    ''' True only after OK. The caller resets it before each ShowDialog.
    ''' </summary>
    Public IsOkExit As Boolean
    Private InterfaceLanguage As Byte

    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1 'Hebrew
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.Text = "עריכת הודעת חירום"
                    lblEventText.Text = "שם ההודעה"
                    lblFileName.Text = "קובץ שמע"
                    lblLoop.Text = "מספר החזרות"
                    btnSelectFile.Text = "בחר"
                    btnOK.Text = "אשר"
                    btnCancel.Text = "בטל"
                Case 0 'English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.Text = "Edit Emergency Message"
                    lblEventText.Text = "Message Name"
                    lblFileName.Text = "Audio File"
                    lblLoop.Text = "Repetitions"
                    btnSelectFile.Text = "Select"
                    btnOK.Text = "OK"
                    btnCancel.Text = "Cancel"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' A file from another folder is copied into "Emergency Sounds" after the user agrees; any
    ''' other answer leaves the file name as it was. Only the bare name is kept.
    ''' </summary>
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Dim opf As New OpenFileDialog

        With opf
            .InitialDirectory = MainPath & "Emergency Sounds\".Replace("\", "")
            .Multiselect = False
            .Filter = "Audio Files(*.MP3;*.SND;*.WAV;*.WMA;*.WMV)|*.MP3;*.SND;*.WAV;*.WMA;*.WMV"

            If .ShowDialog = DialogResult.OK Then
                Dim strDestFile = .FileName.ToLower

                If Not strDestFile.Contains(.InitialDirectory.ToLower) Then
                    Select Case InterfaceLanguage
                        Case 1
                            If MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית הודעות החירום?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.MsgBoxRtlReading) <> MsgBoxResult.Yes Then Exit Sub
                        Case 0
                            If MsgBox("the select file is from another libary. copy to the Emergency Sounds directory ?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub
                    End Select
                    CopyFileToSelectDir(.FileName, .InitialDirectory)
                End If

                Dim fi As New System.IO.FileInfo(.FileName)
                txtFileName.Text = fi.Name
            End If
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        IsOkExit = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        IsOkExit = False
        Me.Close()
    End Sub
End Class
