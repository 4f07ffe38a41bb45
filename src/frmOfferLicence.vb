''' <summary>
''' Asks an unregistered customer for contact details and mails them, with the customer code, to
''' the vendor. It only sends the request: it checks no licence and grants none.
''' </summary>
Public Class frmOfferLicence

    Private InterfaceLanguage As Byte

    ''' <summary>
    ''' 1 is Hebrew and 0 is English; the value is passed on to the contact panel.
    ''' </summary>
    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            uc1.prInterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.Text = "בקשת רישיון"
                    lblRequest.Text = "מלא את פרטי הלקוח ושלח את הבקשה לקבלת רישיון"
                    btnSend.Text = "שלח"
                    btnCancel.Text = "בטל"
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.Text = "Licence Request"
                    lblRequest.Text = "Fill in the customer details and send the licence request"
                    btnSend.Text = "Send"
                    btnCancel.Text = "Cancel"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Keeps the edited details in the settings, then mails them. Only a successful send closes
    ''' the form with OK; after a failure it stays open so the request can be sent again.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim stMsg1() As String = {"The request has been sent", "הבקשה נשלחה בהצלחה"}
        Dim stMsg2() As String = {"Sending the request failed", "שליחת הבקשה נכשלה"}

        uc1.GetData()
        pSettings.SaveSettings()

        Dim X As String = ""
        With uc1
            X = X & .lblClientName.Text & ": " & .txtClientName.Text & vbCrLf
            X = X & .lblContactName.Text & ": " & .txtContactName.Text & vbCrLf
            X = X & .lblCityName.Text & ": " & .txtCityName.Text & vbCrLf
            X = X & .lblState.Text & ": " & .txtClientState.Text & vbCrLf
            X = X & .lblMailAddress.Text & ": " & .txtMailAddress.Text & vbCrLf
            X = X & .lblPhoneNum.Text & ": " & .txtPhoneNum.Text & vbCrLf
            X = X & .lblMacAddresCode.Text & ": " & .txtMacAddresCode.Text & vbCrLf
            X = X & .lblComments.Text & ": " & .txtComments.Text & vbCrLf
            X = X & lblInfo.Text
        End With

        Dim tSendMailOk As Boolean
        Try
            Dim ws = New Dordeza234.WS
            tSendMailOk = ws.SendContactUsMail(pSettings.MailAddress, "support@vendor.example", "Licence Request", X)
        Catch ex As Exception
            MsgBox(ex.Message)
            tSendMailOk = False
        End Try

        If tSendMailOk Then
            MsgBox(stMsg1(InterfaceLanguage Mod 2))
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(stMsg2(InterfaceLanguage Mod 2))
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
