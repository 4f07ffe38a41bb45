' Edits one events table's settings: its name, an optional calendar type, start and end month and
' day, priority and enabled flag. Setting conInterfaceLanguage fills the captions and the priority
' list in Hebrew or English, and conIsJewish shows or hides the calendar choice. ResetCombo and
' setHmonthNames refill the day and month lists for the chosen calendar. On OK, CheckDateRange
' runs first, then FileNameCheck; on success the table is saved under the new name, IsOkExit is
' set and the form closes.
Imports Microsoft.VisualBasic.MsgBoxResult
Public Class frmEditTableProperties

    ''' <summary>
    ''' Set to True only just before the form closes after a successful OK.
    ''' </summary>
    Public IsOkExit As Boolean
    Dim InterfaceLanguage As Byte

    ''' <summary>
    ''' FileNameCheck compares against this and deletes the file saved under it.
    ''' </summary>
    Public LastName As String 'The name of the table before the changes

    Dim myIsJewish As Boolean
    ''' <summary>
    ''' Fixed year passed to the Hebrew month helpers, so the month lists never follow the current
    ''' year.
    ''' </summary>
    Dim Hyear As Short = 1
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            ' The list is cleared first, so each set leaves exactly two priority entries. A value
            ' other than Heb or Eng leaves the list empty and the captions unchanged.
            cmbPriority.Items.Clear()
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    lblName.Text = "שם הטבלה"
                    lblCalendarType.Text = "סוג הלוח"
                    lblEndDate.Text = "תאריך סיום"
                    lblPriority.Text = "עדיפות"
                    lblStartDate.Text = "תאריך התחלה"
                    chkEnable.Text = "הטבלה פעילה"
                    Me.Text = ("עריכת נתוני הטבלה")
                    btnOK.Text = "אשר"
                    cmbPriority.Items.AddRange(New Object() {"ברירת המחדל", "עדיפות ראשונה"})
                Case gSetLang.Eng
                    lblName.Text = "Table Name"
                    lblCalendarType.Text = "Type"
                    lblEndDate.Text = "End Date"
                    lblPriority.Text = "Priority"
                    lblStartDate.Text = "Start Date"
                    chkEnable.Text = "Table Enable"
                    Me.Text = ("Edit Table Properties")
                    btnOK.Text = "OK"
                    cmbPriority.Items.AddRange(New Object() {"Default", "Priority"})
            End Select

            ' Direction is set separately from the captions: Hebrew lays the whole form out right
            ' to left.
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case gSetLang.Eng
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
        End Set
    End Property

    Public Property conIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            ' The constant lets the Select below compare against True by name.
            Const IsJewish As Boolean = True
            myIsJewish = value
            cmbCalendarType.Visible = myIsJewish
            lblCalendarType.Visible = myIsJewish

            ' When the calendar is hidden, the second calendar entry is forced, and the lists are
            ' built for it. If index 1 was already selected, no change event fires, so the direct
            ' ResetCombo call does the rebuild.
            Select Case myIsJewish
                Case False
                    cmbCalendarType.SelectedIndex = 1
                    ResetCombo(CStr(cmbCalendarType.Items(1)))
                Case IsJewish

            End Select
        End Set
    End Property

    Private Sub ResetCombo(ByVal CalendarType As String)
        ' Static keeps the last built calendar type between calls, so a repeated type returns at
        ' once without clearing the user's selections.
        Static TypeOld As String = ""
        Dim i As Short
        If CalendarType = TypeOld Then Exit Sub
        cmbDayStart.Items.Clear()
        cmbDayEnd.Items.Clear()

        ' Hebrew days come from Gim, numbers 1 to 30; Civil days are plain numbers 1 to 31. Any
        ' other type clears the day lists, leaves the month lists as they are, and still becomes
        ' TypeOld.
        Select Case CalendarType
            Case "Hebrew"
                For i = 1 To 30
                    cmbDayStart.Items.Add(Gim(i, False))
                    cmbDayEnd.Items.Add(Gim(i, False))
                Next i
                setHmonthNames()
            Case "Civil"
                For i = 1 To 31
                    cmbDayStart.Items.Add(i.ToString)
                    cmbDayEnd.Items.Add(i.ToString)
                Next i
                cmbMonthStart.Items.Clear()
                cmbMonthEnd.Items.Clear()
                For iMonth As Short = 1 To 12
                    cmbMonthStart.Items.Add(LmonthNameEng(iMonth))
                    cmbMonthEnd.Items.Add(LmonthNameEng(iMonth))
                Next
        End Select
        TypeOld = CalendarType
    End Sub

    Sub setHmonthNames()
        Dim i As Short
        cmbMonthStart.Items.Clear()
        cmbMonthEnd.Items.Clear()
        ' The number of months comes from HebMonthsCount for the fixed year Hyear.
        For i = 1 To HebMonthsCount(Hyear)
            cmbMonthStart.Items.Add(HebMonthName(Hyear, i))
            cmbMonthEnd.Items.Add(HebMonthName(Hyear, i))
        Next i

    End Sub
    '================================================
    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCalendarType.SelectedIndexChanged
        ResetCombo(cmbCalendarType.Text)
        ' Defaults are reset only when the user changed the box, not when code selected an index.
        ' They give the widest range, e.g. Civil gives day 1 of the first month to day 31 of the
        ' twelfth.
        If cmbCalendarType.Focused Then
            cmbDayStart.SelectedIndex = 0
            cmbDayEnd.SelectedIndex = cmbDayEnd.Items.Count - 1
            cmbMonthStart.SelectedIndex = 0
            cmbMonthEnd.SelectedIndex = cmbMonthEnd.Items.Count - 1
        End If
    End Sub

    Public Function FileNameCheck(ByVal NewName As String, ByRef OldName As String) As Boolean
        Dim NewName_Full As String
        Dim OldName_Full As String
        Dim rep As MsgBoxResult
        ' Checks run in order: blank name, unchanged name (accepted without saving), then length
        ' over 40. The length is measured before trimming.
        If NewName.Trim = "" Then
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    MsgBox("אין שם")
                Case gSetLang.Eng
                    MsgBox(("No Name"))
            End Select
            Return False
        End If

        If NewName = OldName Then
            Return True  'the same
        End If

        If NewName.Length > 40 Then
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    MsgBox("השם ארוך מדי")
                Case gSetLang.Eng
                    MsgBox(("the name is too long"))
            End Select
            Return False
        End If

        If NewName = OldName Then
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    MsgBox("לא הוקלד שם חדש")
                Case gSetLang.Eng
                    MsgBox(("It isn't new name"))
            End Select
            Return False
        End If
 
        NewName = NewName.Trim
        ' e.g. "Fasts" becomes MainPath & "EventsTables\Fasts.Events".
        NewName_Full = MainPath & "EventsTables\" & NewName & ".Events"
        OldName_Full = MainPath & "EventsTables\" & OldName & ".Events"

        If FileExist(NewName_Full) Then     'There is table with this name
            'File is with this name alredy
            Select Case InterfaceLanguage
                Case gSetLang.Heb
                    rep = MsgBox("כבר יש קובץ בשם זה, האם להחליפו?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRtlReading, "שינוי השם")
                Case gSetLang.Eng
                    rep = MsgBox(("A file with this name exists already. Replace it?"), MsgBoxStyle.YesNo, "Name exchange")
            End Select

            ' Answering No keeps both files and returns False, so the form stays open.
            If rep = MsgBoxResult.Yes Then
                System.IO.File.Delete(NewName_Full)
            Else
                Return False
            End If

        End If 'there is table with this name

        ' Renaming deletes the old file and writes dtEvents afresh under the new name, instead of
        ' moving the file.
        If FileExist(OldName_Full) Then
            System.IO.File.Delete(OldName_Full)
        End If

        Save_Events_Table(NewName_Full, dtEvents)
        Return True
    End Function
    '===========================================================================
    Private Function CheckDateRange(ByRef TableName As String) As Boolean
        Dim CalendarType As String
        Dim nMonthStart, nMonthEnd As Short
        Dim MonthNameStart As String
        Dim MonthNameEnd As String
        Dim dayStart As String
        Dim dayEnd As String
        Dim heDate As CSS.Hebrew_Date

        ' The Hebrew year comes from the main form's current civil date and time zone. The
        ' selected start and end are converted to month numbers for that year.
        heDate = CivilDateToHebrew_Date(frmMain.ucMain1.conCivilDate, frmMain.conLocation.nTimeZone)
        nMonthStart = convertMonthAndDayToNumber(heDate.Year, cmbMonthStart.Text, cmbDayStart.Text, cmbCalendarType.Text)
        nMonthEnd = convertMonthAndDayToNumber(heDate.Year, cmbMonthEnd.Text, cmbDayEnd.Text, cmbCalendarType.Text)

        ' Reads the range fields of each table row. TableName ends holding the last row's Name,
        ' and the function then returns True.
        For i As Short = 0 To dvEventsTables.Count - 1
            Dim dr As DataRowView = dvEventsTables(i)
            MonthNameStart = dr("MonthNameStart").ToString
            dayStart = dr("DayStart").ToString
            MonthNameEnd = dr("MonthNameEnd").ToString
            dayEnd = dr("DayEnd").ToString
            CalendarType = dr("CalendarType").ToString
            TableName = CStr(dr("Name"))
            dr = Nothing
        Next i

        Return True
    End Function
    '=========================================================================
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim TableName As String = ""

        ' The date-range check runs before any file is touched. The name check then saves the
        ' file, and only its success closes the form.
        If CheckDateRange(TableName) = False Then
            MsgBox("יש חפיפה בין הטבלה החדשה לטבלה  " & TableName)
            Exit Sub
        End If

        If FileNameCheck(txtName.Text, LastName) Then
            IsOkExit = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both this handler and cmb_SelectedIndexChanged run on every calendar type change.
    ''' </summary>
    Private Sub cmbCalendarType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCalendarType.SelectedIndexChanged
        If cmbCalendarType.Focused Then


        End If
    End Sub

    Private Sub frmEditTableProperties_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load


    End Sub

    Private Sub lblPriority_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblPriority.Click

    End Sub

End Class
