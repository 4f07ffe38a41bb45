''' <summary>
''' A user control for viewing and editing a customer's licence contact details.
''' `prInterfaceLanguage` switches the label texts and the text direction of the boxes between
''' Hebrew and English. `SetData` fills the boxes from `pSettings` and takes the customer code as an
''' argument, while `GetData` copies the edited values back. Clicking the customer-code label copies
''' the whole form to the clipboard, with its confirmation message in the language last set.
''' </summary>
Public Class ucLicenceData

    ''' <summary>
    ''' Keeps the value last passed to `prInterfaceLanguage` so the clipboard handler can choose its
    ''' message language later.
    ''' </summary>
    Private InterfaceLanguage As Byte

    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value

            ' A value matching neither case leaves the labels and text directions unchanged.
            Select Case InterfaceLanguage
                Case enuInterfaceLanguageCodes.hebrew
                    lblCityName.Text = "שם העיר"
                    lblState.Text = "שם המדינה"
                    lblClientName.Text = "שם המוסד"
                    lblComments.Text = "הערות"
                    lblContactName.Text = "איש קשר"
                    lblMacAddresCode.Text = "קוד לקוח"
                    lblMailAddress.Text = "כתובת מייל"
                    lblPhoneNum.Text = "מספר טלפון"

                    txtClientState.RightToLeft = RightToLeft.Yes
                    txtCityName.RightToLeft = RightToLeft.Yes
                    txtClientName.RightToLeft = RightToLeft.Yes
                    txtComments.RightToLeft = RightToLeft.Yes
                    txtContactName.RightToLeft = RightToLeft.Yes

                    ' E-mail and phone stay left-to-right even under Hebrew, since addresses and
                    ' numbers read left to right.
                    txtMailAddress.RightToLeft = RightToLeft.No
                    txtPhoneNum.RightToLeft = RightToLeft.No

                Case enuInterfaceLanguageCodes.English
                    lblCityName.Text = "City"
                    lblState.Text = "State"
                    lblClientName.Text = "Organization"
                    lblComments.Text = "Comments"
                    lblContactName.Text = "Contact Name"
                    lblMacAddresCode.Text = "Customer Code"
                    lblMailAddress.Text = "E-mail"
                    lblPhoneNum.Text = "Phone"

                    txtClientState.RightToLeft = RightToLeft.No
                    txtCityName.RightToLeft = RightToLeft.No
                    txtClientName.RightToLeft = RightToLeft.No
                    txtComments.RightToLeft = RightToLeft.No
                    txtContactName.RightToLeft = RightToLeft.No

                    txtMailAddress.RightToLeft = RightToLeft.No
                    txtPhoneNum.RightToLeft = RightToLeft.No

            End Select

        End Set
    End Property
    ''' <summary>
    ''' The customer code comes only from the argument, and the other seven boxes come from
    ''' `pSettings`.
    ''' </summary>
    Public Sub SetData(ByVal MacAddresCode As String)
        txtMacAddresCode.Text = MacAddresCode

        With pSettings
            txtCityName.Text = .CityName
            txtClientName.Text = .ClientName
            txtClientState.Text = .ClientState
            txtContactName.Text = .ContactName
            txtMailAddress.Text = .MailAddress
            txtPhoneNum.Text = .PhoneNum
            txtComments.Text = .Comments
        End With
    End Sub

    ''' <summary>
    ''' Writes back the same seven fields `SetData` reads; the customer code box is not saved to
    ''' `pSettings`.
    ''' </summary>
    Public Sub GetData()
        With pSettings
            .CityName = txtCityName.Text
            .ClientName = txtClientName.Text
            .ClientState = txtClientState.Text
            .ContactName = txtContactName.Text
            .MailAddress = txtMailAddress.Text
            .PhoneNum = txtPhoneNum.Text
            .Comments = txtComments.Text
        End With
    End Sub

    Private Sub lblMacAddresCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMacAddresCode.Click
        Dim X As String
        With Me
            X = ""
            ' City and state share one value separated by a space, and "~" marks where each line
            ' ends.
            X = X & .lblCityName.Text & ": " & .txtCityName.Text & " " & .txtClientState.Text & "~"
            X = X & .lblClientName.Text & ": " & .txtClientName.Text & "~"
            X = X & .lblContactName.Text & ": " & .txtContactName.Text & "~"
            X = X & .lblMacAddresCode.Text & ": " & .txtMacAddresCode.Text & "~"
            X = X & .lblMailAddress.Text & ": " & .txtMailAddress.Text & "~"
            X = X & .lblPhoneNum.Text & ": " & .txtPhoneNum.Text & "~"
            X = X & .lblComments.Text & ": " & .txtComments.Text

            ' Both separators become line breaks, so each label and each value lands on its own
            ' line, e.g. "Phone: 555~" becomes "Phone", CRLF, "555", CRLF. Any "~" or ": " typed
            ' into a box is also split this way.
            X = X.Replace("~", vbCrLf)
            X = X.Replace(": ", vbCrLf)

            ' Clipboard errors, such as the clipboard being held by another process, are reported
            ' in a message box instead of escaping the handler.
            Try
                Clipboard.Clear()
                Clipboard.SetText(X)

                ' When `InterfaceLanguage` matches neither case, the text is still copied but no
                ' confirmation is shown.
                Select Case InterfaceLanguage
                    Case enuInterfaceLanguageCodes.hebrew
                        MsgBox("הטופס הועתק בהצלחה ללוח המחשב." & vbCrLf & "אתה יכול להדביק את הטופס בכל תוכנה אחרת")
                    Case enuInterfaceLanguageCodes.English
                        MsgBox("The form was copied successfully to clipboard." & vbCrLf & "You can paste the form in each different software")
                End Select

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End With

    End Sub

End Class
