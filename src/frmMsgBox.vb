''' <summary>
''' Message window of showMsg (modeless, OK only) and showMsgOkCancel (modal, OK and Cancel). The
''' same default instance serves both, so each button only records the choice and closes.
''' </summary>
Public Class frmMsgBox

    ''' <summary>
    ''' True after OK, False after Cancel. Closing the window by its frame also counts as Cancel.
    ''' </summary>
    Public prExitOK As Boolean

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        prExitOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        prExitOK = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each showing starts as a cancel until OK is pressed.
    ''' </summary>
    Private Sub frmMsgBox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        prExitOK = False
    End Sub
End Class
