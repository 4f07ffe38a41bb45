''' <summary>
''' The active holidays (.hol) file: one row per holiday range, starting on Day/Month/Year and
''' lasting DaysDuration days. Bells stay silent on those days.
''' </summary>
Module ModHolidays
    Public dtHolidaysNew As DataTable
    Public dvHolidaysNew As DataView
    Public HolidaysIndex As Integer
    Public HolidaysFileChanged As Boolean

    Public Sub OpenHolidaysNewTable(ByVal FileName As String)
        dtHolidaysNew = ImportSimpleDataTable(FileName)
    End Sub

    ''' <summary>
    ''' Days is the start date in whole days (TicksToDays), the key the view sorts and searches on.
    ''' </summary>
    Public Function CreateNewHolidaysNewTable(ByVal TableName As String) As DataTable
        Dim Dt As New DataTable
        With Dt
            .Columns.Add("Name", GetType(String))
            .Columns.Add("Day", GetType(Integer))
            .Columns.Add("Month", GetType(Integer))
            .Columns.Add("Year", GetType(Integer))
            .Columns.Add("DaysDuration", GetType(Integer))
            .Columns.Add("Days", GetType(Integer))
            .Columns.Add("StartStr", GetType(String))
            .Columns.Add("EndStr", GetType(String))
            .TableName = TableName
        End With
        Return Dt
    End Function

    ''' <summary>
    ''' A detached one-day holiday starting today; the caller names it and adds it.
    ''' </summary>
    Public Function NewDataRowHolidaysNew(ByVal Dt As DataTable) As DataRow
        Dim Dr As DataRow = Dt.NewRow
        Dim t As Date = Today
        Dr("Name") = ""
        Dr("Day") = t.Day
        Dr("Month") = t.Month
        Dr("Year") = t.Year
        Dr("DaysDuration") = 1
        Dr("Days") = TicksToDays(t.Ticks)
        Dr("StartStr") = FormatDateTime(t, DateFormat.ShortDate)
        Dr("EndStr") = FormatDateTime(t, DateFormat.ShortDate)
        Return Dr
    End Function

    Public Sub Save_Holidays_File()
        SaveSimpleDataTable(MainPath & "Holidays\" & pSettings.HolidaysFilename, dtHolidaysNew)
        HolidaysFileChanged = False
    End Sub

    ''' <summary>
    ''' Asks whether to save unsaved holiday changes and saves on Yes.
    ''' </summary>
    Public Sub Holidays_AlramAboutChange(ByVal FileChanged As Boolean)
        If Not FileChanged Then Exit Sub
        Dim res As MsgBoxResult
        If pSettings.InterfaceLanguage <> 1 Then
            res = MsgBox(pSettings.HolidaysFilename & vbCrLf & "Do you want to save the holidays file?", MsgBoxStyle.YesNo)
        Else
            res = MsgBox(pSettings.HolidaysFilename & vbCrLf & "האם ברצונך לשמור את קובץ החופשות?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
        End If
        If res = MsgBoxResult.Yes Then Save_Holidays_File()
    End Sub

    ''' <summary>
    ''' True when the date falls inside a holiday: from its start day through start + DaysDuration -
    ''' 1. Example: 2 Oct with DaysDuration 3 covers 2, 3 and 4 Oct.
    ''' </summary>
    Public Function Is_Holiday_New(ByVal selCivilDate As Civil_Date) As Boolean
        Return HolidayRowOf(New Date(selCivilDate.Year, selCivilDate.Month, selCivilDate.Day)) IsNot Nothing
    End Function

    ''' <summary>
    ''' The active file's name and, when today is a holiday, its name, for the status line.
    ''' </summary>
    Public Function GetHolidaysInformation(ByVal Lang As Byte) As String
        Dim FileName As String = pSettings.HolidaysFilename.Replace(".hol", "").Replace(".Hol", "")
        Dim TodayRow As DataRow = HolidayRowOf(Today)
        Select Case Lang
            Case 1
                If TodayRow Is Nothing Then Return "חופשות: " & FileName
                Return "חופשות: " & FileName & " - היום: " & TodayRow("Name").ToString
            Case Else
                If TodayRow Is Nothing Then Return "Holidays: " & FileName
                Return "Holidays: " & FileName & " - today: " & TodayRow("Name").ToString
        End Select
    End Function

    ''' <summary>
    ''' The first holiday row covering the day, or Nothing. Rows with missing or bad dates are
    ''' skipped.
    ''' </summary>
    Private Function HolidayRowOf(ByVal selDay As Date) As DataRow
        If dtHolidaysNew Is Nothing Then Return Nothing
        For Each Dr As DataRow In dtHolidaysNew.Rows
            If Dr.RowState = DataRowState.Deleted Then Continue For
            Try
                Dim Start As New Date(CInt(Dr("Year")), CInt(Dr("Month")), CInt(Dr("Day")))
                If selDay >= Start AndAlso selDay <= Start.AddDays(CInt(Dr("DaysDuration")) - 1) Then Return Dr
            Catch ex As Exception
            End Try
        Next
        Return Nothing
    End Function
End Module
