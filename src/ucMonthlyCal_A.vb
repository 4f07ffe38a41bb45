''' <summary>
''' Month calendar of the main panel and the program's clock. While chkTimer is checked,
''' tmrCalendar raises CivilDate_Changed about once a second with GetType(Timer): in Simulation
''' with a clock that runs on from the date and time the user chose, in every other state with
''' the computer's time. A click on a day (or a typed time) raises the same event with the type of
''' the clicked control. The month is shown by the Hebrew or the civil calendar; Shabbat, festivals
''' and the days of the active holidays file get the Shabat_Chag colours.
''' </summary>
Public Class ucMonthlyCal_A

    Public Event CivilDate_Changed(ByVal SelCivilDate As Civil_Date, ByVal ObjType As Type)
    Public Event CalendarType_Changed(ByVal CalendarType As String)

    ''' <summary>
    ''' Set by the host once it is loaded; the layout follows size changes only from then on.
    ''' </summary>
    Public AfterLoad As Boolean = False

    Private myCivilDate As Civil_Date = ModCivilDate.CivilDate(2000, 1, 1, 0)
    ''' <summary>
    ''' A day of the month on show. It follows conCivilDate and moves with the month buttons.
    ''' </summary>
    Private myViewDate As Civil_Date = ModCivilDate.CivilDate(2000, 1, 1, 12)
    Private myPlace As PlaceProperties
    Private myCalendarType As String = "Hebrew"
    Private myHebAndCivil As Boolean = False
    Private InterfaceLanguage As Byte = 1
    Private myRightToLeft As String = "RightToLeft"
    Private myState As Byte = AlarmsState.Real_Time

    Private myForeColor As Color = Color.Empty
    Private myBackColor As Color = Color.Empty
    Private myShabat_Chag_BackColor As Color = Color.Empty
    Private myShabat_Chag_ForeColor As Color = Color.Empty

    ''' <summary>
    ''' The simulated clock is mySimStart plus the real time passed since mySimAnchor.
    ''' </summary>
    Private mySimStart As Date = Now
    Private mySimAnchor As Date = Now
    ''' <summary>
    ''' True while a tick is being raised. A date or time the host sets outside a tick restarts
    ''' the simulated clock from it.
    ''' </summary>
    Private myInTick As Boolean = False
    ''' <summary>
    ''' True while conCalendarType sets the radio buttons, so they do not raise the change back.
    ''' </summary>
    Private SettingCalendarType As Boolean = False

    ''' <summary>
    ''' JD (noon) of the first day on show and the number of days of that month.
    ''' </summary>
    Private myFirstJD As Double
    Private myDaysCount As Int16

    Private lblDayNames(6) As Label
    Private lblDays(41) As Label

    Public Sub New()

        ' This call is required by the Designer.
        InitializeComponent()

        ' Seven weekday titles over six rows of seven days, Sunday first.
        For c As Int16 = 0 To 6
            lblDayNames(c) = New Label
            With lblDayNames(c)
                .Name = "lblDayName" & c.ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = New Font("Arial", 8.0!, FontStyle.Bold)
            End With
            pnlDays.Controls.Add(lblDayNames(c))
        Next
        For i As Int16 = 0 To 41
            lblDays(i) = New Label
            With lblDays(i)
                .Name = "lblDay" & i.ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = New Font("Arial", 8.0!, FontStyle.Regular)
                .Cursor = Cursors.Hand
                AddHandler .Click, AddressOf lblDay_Click
            End With
            pnlDays.Controls.Add(lblDays(i))
        Next
        SetTexts()
        FillMonth()
        uc_SizeChanged()
    End Sub

#Region "Properties"

    Public WriteOnly Property conForeColor() As Color
        Set(ByVal value As Color)
            myForeColor = value
            FillMonth()
        End Set
    End Property

    Public WriteOnly Property conBackColor() As Color
        Set(ByVal value As Color)
            myBackColor = value
            FillMonth()
        End Set
    End Property

    Public WriteOnly Property conShabat_Chag_BackColor() As Color
        Set(ByVal value As Color)
            myShabat_Chag_BackColor = value
            FillMonth()
        End Set
    End Property

    Public WriteOnly Property conShabat_Chag_ForeColor() As Color
        Set(ByVal value As Color)
            myShabat_Chag_ForeColor = value
            FillMonth()
        End Set
    End Property

    ''' <summary>
    ''' The background of the control around the days.
    ''' </summary>
    Public WriteOnly Property conAllBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
            pnlTop.BackColor = value
            pnlBottom.BackColor = value
            pnlDays.BackColor = value
            pnlRightMargin.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' True shows on each day the day number of the other calendar too.
    ''' </summary>
    Public Property conHebAndCivil() As Boolean
        Get
            Return myHebAndCivil
        End Get
        Set(ByVal value As Boolean)
            myHebAndCivil = value
            FillMonth()
        End Set
    End Property

    ''' <summary>
    ''' "Hebrew" or "Civil" (any other value shows the Hebrew month). Setting it checks the matching
    ''' radio button without raising CalendarType_Changed.
    ''' </summary>
    Public Property conCalendarType() As String
        Get
            Return myCalendarType
        End Get
        Set(ByVal value As String)
            myCalendarType = value
            SettingCalendarType = True
            rbnCivil.Checked = (value = "Civil")
            rbnHebrw.Checked = (value <> "Civil")
            SettingCalendarType = False
            FillMonth()
        End Set
    End Property

    ''' <summary>
    ''' 1 is Hebrew and 0 is English.
    ''' </summary>
    Public Property conInterfaceLanguage() As Byte
        Get
            Return InterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            SetTexts()
            FillMonth()
        End Set
    End Property

    ''' <summary>
    ''' "RightToLeft" puts Sunday in the right column; any other value puts it in the left one.
    ''' </summary>
    Public Property conRightToLeft() As String
        Get
            Return myRightToLeft
        End Get
        Set(ByVal value As String)
            myRightToLeft = value
            Select Case myRightToLeft
                Case "RightToLeft"
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    btnPrev.Dock = DockStyle.Right
                    btnNext.Dock = DockStyle.Left
                    btnPrev.Text = ">"
                    btnNext.Text = "<"
                Case Else
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    btnPrev.Dock = DockStyle.Left
                    btnNext.Dock = DockStyle.Right
                    btnPrev.Text = "<"
                    btnNext.Text = ">"
            End Select
            uc_SizeChanged()
        End Set
    End Property

    ''' <summary>
    ''' The place gives the time zone of the date conversions and the kind of its days (Israel or
    ''' abroad).
    ''' </summary>
    Public Property conPlace() As PlaceProperties
        Get
            Return myPlace
        End Get
        Set(ByVal value As PlaceProperties)
            myPlace = value
            FillMonth()
        End Set
    End Property

    ''' <summary>
    ''' The AlarmsState of the host. Entering Simulation starts the simulated clock from the date
    ''' and time on show.
    ''' </summary>
    Public Property conState() As Byte
        Get
            Return myState
        End Get
        Set(ByVal value As Byte)
            myState = value
            If myState = AlarmsState.Simulation Then StartSimulationAt(CivilToDate(myCivilDate))
        End Set
    End Property

    ''' <summary>
    ''' Shows the month of the date, marks the day and shows its time. It does not raise
    ''' CivilDate_Changed. In Simulation a date set outside a tick is where the clock goes on from.
    ''' </summary>
    Public Property conCivilDate() As Civil_Date
        Get
            Return myCivilDate
        End Get
        Set(ByVal value As Civil_Date)
            myCivilDate = value
            myViewDate = value
            myViewDate.Hours = 12
            FillMonth()
            SetTime(value.Hours)
        End Set
    End Property

#End Region

#Region "Clock"

    ''' <summary>
    ''' Shows the time of day, given in hours (7.5 is 07:30:00), and keeps it as the time of the
    ''' date on show. In Simulation a time set outside a tick is where the clock goes on from.
    ''' </summary>
    Public Sub SetTime(ByVal Hours As Single)
        myCivilDate.Hours = Hours
        If myState = AlarmsState.Simulation And Not myInTick Then StartSimulationAt(CivilToDate(myCivilDate))
        Dim Secs As Long = CLng(Math.Floor(CDbl(Hours) * 3600.0# + 0.01)) Mod 86400
        If Secs < 0 Then Secs = 0
        lblTime.Text = Format(Secs \ 3600, "00") & ":" & Format((Secs Mod 3600) \ 60, "00") & ":" & Format(Secs Mod 60, "00")
    End Sub

    Private Sub tmrCalendar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCalendar.Tick
        tmrCalendar_Tick_Sub()
    End Sub

    ''' <summary>
    ''' One clock tick: nothing while chkTimer is unchecked; in Simulation the simulated time,
    ''' otherwise the computer's time, raised with GetType(Timer).
    ''' </summary>
    Public Sub tmrCalendar_Tick_Sub()
        If Not chkTimer.Checked Then Exit Sub
        Dim D As Date
        If myState = AlarmsState.Simulation Then
            D = mySimStart.Add(Now.Subtract(mySimAnchor))
        Else
            D = Now
        End If
        myInTick = True
        Try
            RaiseEvent CivilDate_Changed(DateToCivil(D), GetType(Timer))
        Finally
            myInTick = False
        End Try
    End Sub

    ''' <summary>
    ''' The timer runs only while chkTimer is checked. Checking it again in Simulation goes on
    ''' from the time on show, so a pause does not jump.
    ''' </summary>
    Private Sub chkTimer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTimer.CheckedChanged
        tmrCalendar.Enabled = chkTimer.Checked
        If chkTimer.Checked And myState = AlarmsState.Simulation Then
            StartSimulationAt(CivilToDate(myCivilDate))
        End If
    End Sub

    Private Sub StartSimulationAt(ByVal D As Date)
        mySimStart = D
        mySimAnchor = Now
    End Sub

    ''' <summary>
    ''' A double click on the clock asks for a time of day (HH:mm or HH:mm:ss) on the date on show.
    ''' </summary>
    Private Sub lblTime_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTime.DoubleClick
        Dim Str As String
        Select Case InterfaceLanguage
            Case 1
                Str = InputBox("הקלד שעה (שש:דד:שש)", "שעה", lblTime.Text)
            Case Else
                Str = InputBox("Type a time (HH:mm:ss)", "Time", lblTime.Text)
        End Select
        ' InputBox returns an empty string on Cancel.
        If Str.Trim = "" Then Exit Sub
        Dim ts As TimeSpan
        If Not TimeSpan.TryParse(Str.Trim, ts) Then Exit Sub
        If ts.TotalHours < 0 Or ts.TotalHours >= 24 Then Exit Sub
        Dim SelDate As Civil_Date = myCivilDate
        SelDate.Hours = CSng(ts.TotalHours)
        Day_Click_Sub(SelDate, sender.GetType)
    End Sub

#End Region

#Region "Days"

    Private Sub lblDay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lbl As Label = CType(sender, Label)
        If lbl.Tag Is Nothing Then Exit Sub
        Dim SelDate As Civil_Date = CType(lbl.Tag, Civil_Date)
        ' The chosen day keeps the time on show.
        SelDate.Hours = myCivilDate.Hours
        Day_Click_Sub(SelDate, sender.GetType)
    End Sub

    ''' <summary>
    ''' A user's choice of date and time: the simulated clock goes on from it, and it is raised as
    ''' CivilDate_Changed with the type of the control that chose it.
    ''' </summary>
    Public Sub Day_Click_Sub(ByVal SelDate As Civil_Date, ByVal ObjType As Type)
        StartSimulationAt(CivilToDate(SelDate))
        RaiseEvent CivilDate_Changed(SelDate, ObjType)
    End Sub

    ''' <summary>
    ''' The user's choice of calendar: the month is redrawn and the choice raised.
    ''' </summary>
    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnHebrw.CheckedChanged, rbnCivil.CheckedChanged
        If SettingCalendarType Then Exit Sub
        Dim rbn As RadioButton = CType(sender, RadioButton)
        If Not rbn.Checked Then Exit Sub
        If rbn Is rbnCivil Then
            myCalendarType = "Civil"
        Else
            myCalendarType = "Hebrew"
        End If
        FillMonth()
        RaiseEvent CalendarType_Changed(myCalendarType)
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        myViewDate = ModCivilDate.JdToCivilDate(myFirstJD - 1, myPlace.nTimeZone)
        myViewDate.Hours = 12
        FillMonth()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        myViewDate = ModCivilDate.JdToCivilDate(myFirstJD + myDaysCount, myPlace.nTimeZone)
        myViewDate.Hours = 12
        FillMonth()
    End Sub

    ''' <summary>
    ''' Redraws the month, for example after the holidays file changed.
    ''' </summary>
    Public Sub Refresh_Monthly_Sch()
        FillMonth()
    End Sub

    ''' <summary>
    ''' Fills the title and the days of the month that holds myViewDate, by the calendar type.
    ''' </summary>
    Private Sub FillMonth()
        If lblDays(0) Is Nothing Then Exit Sub
        Dim TimeZone As Single = myPlace.nTimeZone
        Dim Title As String

        Select Case myCalendarType
            Case "Civil"
                myFirstJD = ModCivilDate.CivilDateToJD(ModCivilDate.CivilDate(myViewDate.Year, myViewDate.Month, 1, 12), TimeZone)
                myDaysCount = ModCivilDate.MonthDays(myViewDate.Year, myViewDate.Month)
                Select Case InterfaceLanguage
                    Case 1
                        Title = ModCivilDate.LmonthNameHeb(myViewDate.Month) & " " & myViewDate.Year.ToString
                    Case Else
                        Title = ModCivilDate.LmonthNameEng(myViewDate.Month) & " " & myViewDate.Year.ToString
                End Select
            Case Else
                Dim HD As Hebrew_Date = ModHebDate.CivilDateToHebrew_Date(myViewDate, TimeZone)
                myFirstJD = ModHebDate.HebDateToJd(ModHebDate.HebrewDate(HD.Year, HD.Month, 1, 12), TimeZone)
                myDaysCount = ModHebDate.HebMonthDaysCount(HD.Year, HD.Month)
                Select Case InterfaceLanguage
                    Case 1
                        Title = ModHebDate.HebMonthName(HD.Year, HD.Month) & " " & ModHebDate.Gim(HD.Year, True)
                    Case Else
                        Title = ModHebDate.HebMonthNameEng(HD.Year, HD.Month) & " " & HD.Year.ToString
                End Select
        End Select
        lblTitle.Text = Title

        ' Sunday is 1, so the first day sits in column JdToDay - 1.
        Dim FirstColumn As Int16 = ModCivilDate.JdToDay(myFirstJD, TimeZone) - 1

        For i As Int16 = 0 To 41
            Dim n As Int16 = i - FirstColumn
            Dim lbl As Label = lblDays(i)
            If n < 0 Or n >= myDaysCount Then
                lbl.Visible = False
                lbl.Tag = Nothing
                lbl.Text = ""
            Else
                Dim JD As Double = myFirstJD + n
                Dim CD As Civil_Date = ModCivilDate.JdToCivilDate(JD, TimeZone)
                CD.Hours = 12
                Dim HD As Hebrew_Date = ModHebDate.JdToHebDate(JD, TimeZone)

                Dim HebDayStr As String
                If InterfaceLanguage = 1 Then
                    HebDayStr = ModHebDate.Gim(HD.Day, False)
                Else
                    HebDayStr = HD.Day.ToString
                End If
                Select Case myCalendarType
                    Case "Civil"
                        lbl.Text = CD.Day.ToString
                        If myHebAndCivil Then lbl.Text = lbl.Text & " " & HebDayStr
                    Case Else
                        lbl.Text = HebDayStr
                        If myHebAndCivil Then lbl.Text = lbl.Text & " " & CD.Day.ToString
                End Select
                lbl.Tag = CD

                ' Only the first part, the kind of this day itself, counts; the part after "&"
                ' is the next day.
                Dim Special As Boolean = False
                Try
                    Dim Kinds() As String = Split(ModHebDate.Chag_Shabat_By_CivilDate(ModCivilDate.CivilDateToJD(CD, TimeZone), myPlace), "&")
                    Special = (Kinds(0) = "חג-שבת")
                Catch ex As Exception
                End Try
                ' The days of the holidays file count only when it can be read.
                Try
                    Special = Special Or Is_Holiday_New(CD)
                Catch ex As Exception
                End Try

                Dim IsSelected As Boolean = (CD.Year = myCivilDate.Year And CD.Month = myCivilDate.Month And CD.Day = myCivilDate.Day)
                If IsSelected Then
                    lbl.BackColor = SystemColors.Highlight
                    lbl.ForeColor = SystemColors.HighlightText
                    lbl.BorderStyle = BorderStyle.FixedSingle
                ElseIf Special Then
                    lbl.BackColor = myShabat_Chag_BackColor
                    lbl.ForeColor = myShabat_Chag_ForeColor
                    lbl.BorderStyle = BorderStyle.None
                Else
                    lbl.BackColor = myBackColor
                    lbl.ForeColor = myForeColor
                    lbl.BorderStyle = BorderStyle.None
                End If
                lbl.Visible = True
            End If
        Next
    End Sub

#End Region

#Region "Texts and layout"

    Private Sub SetTexts()
        Dim Names() As String
        Select Case InterfaceLanguage
            Case 1
                Names = New String() {"א", "ב", "ג", "ד", "ה", "ו", "ש"}
                rbnHebrw.Text = "עברי"
                rbnCivil.Text = "לועזי"
                chkTimer.Text = "שעון"
            Case Else
                Names = New String() {"Su", "Mo", "Tu", "We", "Th", "Fr", "Sa"}
                rbnHebrw.Text = "Hebrew"
                rbnCivil.Text = "Civil"
                chkTimer.Text = "Clock"
        End Select
        For c As Int16 = 0 To 6
            lblDayNames(c).Text = Names(c)
        Next
    End Sub

    Private Sub ucMonthlyCal_A_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If AfterLoad Then uc_SizeChanged()
    End Sub

    ''' <summary>
    ''' Places the weekday titles and the six rows of days over the whole day panel; Sunday is the
    ''' right column in right-to-left layout and the left one otherwise.
    ''' </summary>
    Public Sub uc_SizeChanged()
        If lblDays(0) Is Nothing Then Exit Sub
        Dim W As Integer = pnlDays.ClientSize.Width \ 7
        Dim HeaderH As Integer = 16
        Dim H As Integer = (pnlDays.ClientSize.Height - HeaderH) \ 6
        If W < 1 Then W = 1
        If H < 1 Then H = 1
        Dim RTL As Boolean = (myRightToLeft = "RightToLeft")
        For c As Int16 = 0 To 6
            Dim X As Integer
            If RTL Then
                X = (6 - c) * W
            Else
                X = c * W
            End If
            lblDayNames(c).SetBounds(X, 0, W, HeaderH)
            For r As Int16 = 0 To 5
                lblDays(r * 7 + c).SetBounds(X, HeaderH + r * H, W, H)
            Next
        Next
    End Sub

#End Region

#Region "Conversions"

    Private Function CivilToDate(ByVal CD As Civil_Date) As Date
        Return New Date(CD.Year, CD.Month, CD.Day).AddSeconds(Math.Round(CDbl(CD.Hours) * 3600.0#))
    End Function

    Private Function DateToCivil(ByVal D As Date) As Civil_Date
        Return ModCivilDate.CivilDate(D.Year, D.Month, D.Day, D.TimeOfDay.TotalHours)
    End Function

#End Region

End Class
