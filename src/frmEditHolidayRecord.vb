''' <summary>
''' Edits one holiday range of frmHolidays: a name, a first day and an inclusive last day. The
''' caller fills the fields, calls ShowDateRange, shows the dialog and reads the fields back when
''' IsOkExit is True.
''' </summary>
Public Class frmEditHolidayRecord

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
                    Me.Text = "עריכת חופשה"
                    lblName.Text = "שם החופשה"
                    lblStart.Text = "יום ראשון לחופשה"
                    lblEnd.Text = "יום אחרון לחופשה"
                    btnOK.Text = "אשר"
                    btnCancel.Text = "בטל"
                Case 0 'English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.Text = "Edit Holiday"
                    lblName.Text = "Holiday Name"
                    lblStart.Text = "First day"
                    lblEnd.Text = "Last day"
                    btnOK.Text = "OK"
                    btnCancel.Text = "Cancel"
            End Select
            ShowDateRange()
        End Set
    End Property

    ''' <summary>
    ''' Shows the length of the range, counting both ends: 2 Oct to 4 Oct is 3 days.
    ''' </summary>
    Public Sub ShowDateRange()
        Dim Days As Integer = DateDiff(DateInterval.Day, dtpStart.Value.Date, dtpEnd.Value.Date) + 1
        Select Case InterfaceLanguage
            Case 1
                lblRange.Text = "משך החופשה: " & Days.ToString & " ימים"
            Case Else
                lblRange.Text = "Duration: " & Days.ToString & " days"
        End Select
    End Sub

    ''' <summary>
    ''' The last day can't come before the first: moving the start past the end moves the end
    ''' with it.
    ''' </summary>
    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged
        dtpEnd.MinDate = dtpStart.Value.Date
        ShowDateRange()
    End Sub

    Private Sub dtpEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.ValueChanged
        ShowDateRange()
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
