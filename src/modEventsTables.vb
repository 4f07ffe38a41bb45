' Keeps a shared list of events files, one row per file, in DtEventsTables and its view
' DvEventsTables. Each file's settings (date range, calendar type, enable flag, priority) are
' stored in its DataTable's TableName as "~"-separated name/value pairs. ConvertRowToTableName
' writes that form, and ConvertTableNameToRow reads it back by column position.
' RefreshDtEventsTables rebuilds the list from the events folder and has
' Calc_Day_a_Month_Start_Calc fill the view's sort key for a Hebrew year. Get_Suitable_Table then
' finds the view row whose range covers a Hebrew date, comparing dates as month*100+day numbers.
Imports System.IO
Imports CSS

Module modEventsTables
    Public DtEventsTables As DataTable
    ''' <summary>
    ''' Indices returned by Suitable_Table_Index and Get_Suitable_Table are positions in this view,
    ''' so they follow its sort order, not the order of rows in DtEventsTables.
    ''' </summary>
    Public DvEventsTables As DataView
    ''' <summary>
    ''' Folder under MainPath holding the .events files; SelectEventsFile strips the trailing
    ''' backslash before using it as the dialog folder.
    ''' </summary>
    Public Const PathEventsTables As String = "EventsTables\"
    Public Const Et_name As String = "Name"
    Public Const Et_DayStart As String = "DayStart"
    Public Const Et_DayEnd As String = "DayEnd"
    Public Const Et_Period_String As String = "Period_String"
    Public Const Et_MonthNameStart As String = "MonthNameStart"
    Public Const Et_MonthNameEnd As String = "MonthNameEnd"
    Public Const Et_Enable As String = "Enable"
    Public Const Et_CalendarType As String = "CalendarType"
    Public Const Et_Day_a_Month_Start_Calc As String = "Day_a_Month_Start_Calc"
    Public Const Et_Priority As String = "Priority"
    Public Const Et_ID As String = "ID"

    ''' <summary>
    ''' Returned by Suitable_Table_Index and Get_Suitable_Table when no row's range covers the date.
    ''' </summary>
    Public Const No_Suitable_Table As Int16 = -1

    Public Const No_File_Found As String = "No_File_Found.Events"

    Public CurrentEventsFilename As String

    ''' <summary>
    ''' Replaces the shared table and view with one file's contents; if the file does not exist, an
    ''' empty table with the standard columns is created and saved under that name.
    ''' </summary>
    Public Sub OpenEventsTableFile(ByVal FileName As String)

        If FileExist(FileName) Then
            DtEventsTables = ImportSimpleDataTable(FileName)
            'לוודא שיש את העמודה הארבע עשרה
            AddColumnToTable(DtEventsTables, Et_Day_a_Month_Start_Calc, GetType(Int32), 0)
            ' Columns a file was saved without are added with defaults; the calendar type defaults
            ' to the current pSettings choice.
            AddColumnToTable(DtEventsTables, Et_Priority, GetType(Int32), 0)
            AddColumnToTable(DtEventsTables, Et_CalendarType, GetType(String), pSettings.sel_Calendar_Type)
            AddColumnToTable(DtEventsTables, Et_MonthNameStart, GetType(String), "")
            AddColumnToTable(DtEventsTables, Et_MonthNameEnd, GetType(String), "")
            AddColumnToTable(DtEventsTables, Et_DayStart, GetType(String), "")
            AddColumnToTable(DtEventsTables, Et_DayEnd, GetType(String), "")

        Else

            DtEventsTables = CreateNewTable("EventsTables")
            Save_Events_Table(FileName, DtEventsTables)
        End If
        ' The view is reassigned on both branches, so DvEventsTables always follows the table just
        ' loaded or created.
        DvEventsTables = DtEventsTables.DefaultView

    End Sub

    ''' <summary>
    ''' Decodes a "name~value~name~value" TableName into a new row of DtEventsTables; the row is
    ''' returned unattached, and callers must add it themselves.
    ''' </summary>
    Public Function ConvertTableNameToRow(ByVal TableName As String, ByVal FileName As String) As DataRow
        Dim Parts() As String
        Dim i As Int16
        Dim NewRow As DataRow

        Parts = TableName.Split(CChar("~"))

        ' A full encoding of the eleven CreateNewTable columns has 22 parts; anything under 8
        ' parts gets the default Civil row and a message asking the user to set the properties
        ' again.
        If Parts.Length < 8 Then
            NewRow = NewDataRowEvent(TableName, "Civil")
            Select Case frmMain.ConInterfaceLanguage
                Case frmMain.enuLanguage.English
                    MsgBox("Table properties was changed", , FileName)
                Case frmMain.enuLanguage.Hebrew
                    MsgBox("מאפייני הטבלה השתנו , אנא קבע אותם מחדש", , FileName)
            End Select

        Else
            NewRow = DtEventsTables.NewRow
            ' An odd part count makes Parts(i + 1) fail on the last pair, and more pairs than
            ' columns makes the column index fail; both throw twice and end in the default Civil
            ' row.
            For i = 0 To Parts.Length - 1 Step 2
                Try
                    ' Values are placed by column position, not by the name read from Parts(i), so the
                    ' encoded pairs must follow the column order set in CreateNewTable. Example:
                    ' the third pair lands in column 1.
                    NewRow(CInt(i / 2)) = Parts(i + 1)
                Catch ex As Exception
                    Try
                        NewRow(CInt(i / 2)) = Val(Parts(i + 1))
                    Catch e As Exception
                        ' If a value fits neither as text nor as a number, the row is replaced by
                        ' the default Civil row, and no later pair is read into it.
                        NewRow = NewDataRowEvent(TableName, "Civil")
                        Exit For
                    End Try
                End Try

            Next

        End If

        ' The stored name is always the file name passed in, whatever value the encoded Name pair
        ' held.
        NewRow(Et_name) = FileName

        Return NewRow

    End Function

    ''' <summary>
    ''' Encodes a row in the column order of DtEventsTables; for example Name=A and Enable=True give
    ''' "Name~A~Enable~True", which ConvertTableNameToRow can read back by position.
    ''' </summary>
    Public Function ConvertRowToTableName(ByVal Row As DataRow) As String
        Dim a As String = ""

        For i As Int16 = 0 To DtEventsTables.Columns.Count - 1
            If a <> "" Then a &= "~"

            Dim col As String = DtEventsTables.Columns(i).ColumnName
            a &= col & "~" & Row(col).ToString
        Next

        Return a

    End Function

    ''' <summary>
    ''' Same encoding as the DataRow overload, read through a DataRowView.
    ''' </summary>
    Public Function ConvertRowToTableName(ByVal RowView As DataRowView) As String
        Dim a As String = ""

        For i As Int16 = 0 To DtEventsTables.Columns.Count - 1
            If a <> "" Then a &= "~"

            Dim col As String = DtEventsTables.Columns(i).ColumnName
            a &= col & "~" & RowView.Item(col).ToString
        Next

        Return a

    End Function

    ''' <summary>
    ''' Rebuilds the list from every file in the events folder, then computes each row's start
    ''' number for Hyear so the view can sort by it.
    ''' </summary>
    Public Sub RefreshDtEventsTables(ByVal Hyear As Int16)
        Dim DT As DataTable
        Dim Tfiles() As String
        Dim ID As Integer
        Dim dr As DataRow
        Dim i As Int16
        Dim D As FileInfo
        Dim TmpTableName As String
        Try
            Tfiles = Directory.GetFiles(MainPath & PathEventsTables)
            If Not DtEventsTables Is Nothing Then DtEventsTables.Clear()

            DtEventsTables = CreateNewTable("EventsTables")
            ID = 0
            For i = 0 To Tfiles.Length - 1
                Try
                    ' Each file is opened before its extension is checked, so a file of any type
                    ' that fails to open brings up the delete prompt; only Yes deletes it.
                    DT = Open_Events_Table(Tfiles(i))
                    D = New FileInfo(Tfiles(i))
                    TmpTableName = D.Name.Replace(D.Extension, "")
                    ' Only files ending in .events, compared case-insensitively, are listed;
                    ' TmpTableName is the file name with its extension removed.
                    If TmpTableName <> "" And D.Extension.ToLower = ".events" Then
                        dr = ConvertTableNameToRow(DT.TableName, TmpTableName)
                        dr(Et_Period_String) = GetPeriodString(dr)
                        ' ID counts only accepted files, so IDs run 0, 1, 2 and so on with no gaps
                        ' for skipped or failed files.
                        dr(Et_ID) = ID
                        DtEventsTables.Rows.Add(dr)
                        ID += 1
                    End If
                Catch ex As Exception
                    If MsgBox(ex.Message & vbNewLine & "הקובץ פגום האם למוחקו", MsgBoxStyle.YesNoCancel, "RefreshDtEventsTables " & Tfiles(i).Replace(MainPath, "")) = MsgBoxResult.Yes Then
                        FileIO.FileSystem.DeleteFile(Tfiles(i))
                    End If
                End Try
            Next
            DtEventsTables.AcceptChanges()

            DvEventsTables = DtEventsTables.DefaultView
            DvEventsTables.Sort = Et_Day_a_Month_Start_Calc
            Calc_Day_a_Month_Start_Calc(Hyear)

        Catch ex As System.Exception
            MsgBox(ex.Message, , "RefreshDtEventsTables")
        End Try
    End Sub

    Friend Function SelectEventsFile() As String
        Dim [OF] As New OpenFileDialog
        Dim D As FileInfo
        With [OF]
            .FileName = ""
            .Filter = "Events Files (*.Events)|*.Events"
            ' Removing the backslash makes the folder string match paths without a trailing
            ' separator in the Contains check below.
            .InitialDirectory = MainPath & PathEventsTables.Replace("\", "")
            If .ShowDialog = DialogResult.OK Then
                If Not .FileName.Contains(.InitialDirectory) Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) add up to YesNoCancel (3), so the box
                    ' offers Yes, No and Cancel, and only Yes continues.
                    If MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית הטבלאות?", MsgBoxStyle.OkCancel + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.AbortRetryIgnore, Nothing) <> MsgBoxResult.Yes Then
                        Return ""
                    End If
                End If
                CopyFileToSelectDir(.FileName, .InitialDirectory)
                D = New FileInfo(.FileName)
                ' Returns only the file name without its folder, or "" when the dialog is
                ' cancelled or the copy is declined.
                Return D.Name
            Else
                Return ""
            End If

        End With
    End Function

    Public Sub AlarmAboutFreeVersion()
        MsgBox("זוהי גירסא חינמית, לשימוש מסחרי או מוסדי רכוש את גירסת הפרמיום.", MsgBoxStyle.MsgBoxRtlReading, Nothing)
    End Sub


    ''' <summary>
    ''' Turns a month name and day text into month*100+day, e.g. month 3, day 15 gives 315; Hy is
    ''' used only for Hebrew month numbering, and an unknown calendar type leaves both parts 0,
    ''' giving 0.
    ''' </summary>
    Public Function convertMonthAndDayToNumber(ByVal Hy As Int16, ByVal MonthStr As String, ByVal DayStr As String, ByVal selCalendar As String) As Int16
        Dim M As Int16
        Dim D As Int16

        Select Case selCalendar
            Case "Hebrew"
                M = HebMonthNumber(Hy, MonthStr)
                D = ArcGimNoElef(DayStr)
            Case "Civil"
                M = ConvertLmonthNameEng_To_Num(MonthStr)
                D = CShort(Val(DayStr))
        End Select

        Return CShort(M * 100 + D)

    End Function

    ''' <summary>
    ''' Tries priority 1 first, then priority 0, and returns the first view index found; rows with
    ''' any other priority are never chosen here.
    ''' </summary>
    Public Function Get_Suitable_Table(ByVal selHebrewDate As Hebrew_Date) As Int16
        Dim a As Int16 = 0
        Dim i As Int16
        Dim res As Int16
        For i = 1 To 0 Step -1
            res = Suitable_Table_Index(selHebrewDate, i)
            If res >= 0 Then
                a = res
                Exit For
            Else
                a = No_Suitable_Table
            End If
        Next

        Return a

    End Function
    ''' <summary>
    ''' Scans the view in sort order and returns the first row whose start-to-end range contains the
    ''' date, using the row's own calendar for the comparison.
    ''' </summary>
    Public Function Suitable_Table_Index(ByVal selHebDate As Hebrew_Date, ByVal Priority As Integer) As Int16
        Dim Mstart As String
        Dim Dstart As String
        Dim Mend As String
        Dim Dend As String
        Dim Calendar As String
        Dim i As Int16
        Dim CivilDate As Civil_Date
        Dim dayS, dayE As Int16
        Dim DayToCheck As Int32
        Dim dv As DataRowView
        Dim selCalendar As String
        If DvEventsTables Is Nothing Then Return No_Suitable_Table
        For i = 0 To DvEventsTables.Count - 1
            dv = DvEventsTables(i)
            Mstart = dv(Et_MonthNameStart).ToString
            Dstart = dv(Et_DayStart).ToString
            Mend = dv(Et_MonthNameEnd).ToString
            Dend = dv(Et_DayEnd).ToString
            Calendar = dv(Et_CalendarType).ToString
            selCalendar = Calendar
            Dim Leap, Leap_With_DatBet As Boolean
            Leap_With_DatBet = True
            Select Case selCalendar
                Case "Hebrew"
                    Leap = IsLeap(selHebDate.Year)
                    If Leap = False Then
                        If Mstart = "אדר ב'" Then Mstart = "אדר"
                        If Mstart = "אדר א'" Then
                            Mstart = "אדר"
                            Dstart = "א"
                        End If
                        'changed to each Adar Alef for No Leap.
                        If Mend = "אדר ב'" Then Mend = "אדר"
                        If Mend = "אדר א'" Then
                            Mend = "שבט"
                            Dend = "ל"
                        End If
                    Else
                        ' In a leap year, a plain Adar start or end is read as Adar II.
                        If Leap = Leap_With_DatBet Then

                            If Mstart = "אדר" Then Mstart = "אדר ב'"
                            If Mend = "אדר" Then Mend = "אדר ב'"
                        End If
                    End If

                    If dv(Et_Enable) = True And dv(Et_Priority) = Priority Then
                        dayS = convertMonthAndDayToNumber(selHebDate.Year, Mstart, Dstart, dv(Et_CalendarType).ToString)
                        dayE = convertMonthAndDayToNumber(selHebDate.Year, Mend, Dend, dv(Et_CalendarType).ToString)
                        ' The Hebrew date's own month and day form the number, so HebMonthNumber
                        ' must number months the same way as selHebDate.Month.
                        DayToCheck = selHebDate.Month * 100 + selHebDate.Day
                    End If

                Case "Civil"
                    ' Civil rows are matched against the civil date converted from the Hebrew date
                    ' at the current location's time zone.
                    CivilDate = HebDateToCivilDate(selHebDate, frmMain.conLocation.nTimeZone)
                    If dv(Et_Enable) = True And dv(Et_Priority) = Priority Then
                        dayS = convertMonthAndDayToNumber(CivilDate.Year, Mstart, Dstart, Calendar)
                        dayE = convertMonthAndDayToNumber(CivilDate.Year, Mend, Dend, Calendar)
                        DayToCheck = CivilDate.Month * 100 + CivilDate.Day
                    End If

            End Select
            If DayToCheck > 0 Then
                ' When the start number is greater than the end, the range wraps past year end:
                ' with start 1101 and end 215, 1220 and 110 match but 500 does not.
                If dayS <= dayE Then
                    If dayS <= DayToCheck And DayToCheck <= dayE Then
                        Return i
                    End If
                Else
                    If DayToCheck <= dayE Or DayToCheck >= dayS Then
                        Return i
                    End If
                End If

            End If
            dv = Nothing

        Next

        Return No_Suitable_Table

    End Function

    ''' <summary>
    ''' Fills each row's sort key from its start month and day; Hyear matters only for Hebrew rows,
    ''' since the Civil branch of convertMonthAndDayToNumber ignores the year.
    ''' </summary>
    Public Sub Calc_Day_a_Month_Start_Calc(ByVal Hyear As Int16)
        Dim day_a_month_start_calc As Integer
        Dim MonthSt As String
        Dim DaySt As String
        Dim Calendar As String
        Dim r As Int16

        If DtEventsTables Is Nothing Then Exit Sub

        For r = 0 To DtEventsTables.Rows.Count - 1
            MonthSt = DtEventsTables.Rows(r).Item(Et_MonthNameStart).ToString
            DaySt = DtEventsTables.Rows(r).Item(Et_DayStart).ToString
            Calendar = DtEventsTables.Rows(r).Item(Et_CalendarType).ToString
            day_a_month_start_calc = convertMonthAndDayToNumber(Hyear, MonthSt, DaySt, Calendar)
            DtEventsTables.Rows(r).Item(Et_Day_a_Month_Start_Calc) = day_a_month_start_calc

        Next
    End Sub
    ''' <summary>
    ''' ConvertTableNameToRow fills values by position, so this column order must match the order in
    ''' which encoded names carry their pairs.
    ''' </summary>
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim newTable As DataTable
        newTable = New DataTable
        With newTable
            .Columns.Add(Et_name, GetType(String))
            .Columns.Add(Et_DayEnd, GetType(String))
            .Columns.Add(Et_DayStart, GetType(String))
            .Columns.Add(Et_Enable, GetType(Boolean))
            .Columns.Add(Et_MonthNameEnd, GetType(String))
            .Columns.Add(Et_CalendarType, GetType(String))
            .Columns.Add(Et_MonthNameStart, GetType(String))
            .Columns.Add(Et_Day_a_Month_Start_Calc, GetType(Integer))
            .Columns.Add(Et_Priority, GetType(Integer))
            .Columns.Add(Et_Period_String, GetType(String))
            .Columns.Add(Et_ID, GetType(Integer))
            .TableName = TableName
        End With
        Return newTable
    End Function

    ''' <summary>
    ''' Builds an unattached row covering the whole year, Tishrei to Elul for Hebrew or months 1 to
    ''' 12 for Civil; it is enabled, has priority 1, and its ID is the current row count.
    ''' </summary>
    Public Function NewDataRowEvent(ByVal TableName As String, ByVal CalendarType As String) As DataRow
        Dim dr As DataRow
        dr = DtEventsTables.NewRow
        With dr
            ' simple type
            Select Case CalendarType
                Case "Hebrew"
                    .Item(Et_DayEnd) = Gim(29, False)
                    .Item(Et_DayStart) = Gim(1, False)
                    .Item(Et_MonthNameEnd) = "אלול"
                    .Item(Et_MonthNameStart) = "תשרי"
                    .Item(Et_CalendarType) = "Hebrew"
                Case "Civil"
                    .Item(Et_DayEnd) = "31"
                    .Item(Et_DayStart) = "1"
                    .Item(Et_MonthNameEnd) = LmonthNameEng(12)
                    .Item(Et_MonthNameStart) = LmonthNameEng(1)
                    .Item(Et_CalendarType) = "Civil"
            End Select
            .Item(Et_Period_String) = GetPeriodString(dr)
            .Item(Et_name) = TableName
            .Item(Et_Enable) = True
            .Item(Et_Priority) = 1
            .Item(Et_ID) = dr.Table.Rows.Count
        End With
        Return dr
    End Function

    ''' <summary>
    ''' Formats the range as "DayStart MonthStart - DayEnd MonthEnd"; e.g. the Civil default reads
    ''' "1 " plus month 1's name, then " - 31 " plus month 12's name.
    ''' </summary>
    Public Function GetPeriodString(ByVal dr As DataRow) As String

        With dr

            Return .Item(Et_DayStart) + " " + .Item(Et_MonthNameStart) + " - " + .Item(Et_DayEnd) + " " + .Item(Et_MonthNameEnd)

        End With
    End Function

    ''' <summary>
    ''' Same format as the DataRow overload, read through a DataRowView.
    ''' </summary>
    Public Function GetPeriodString(ByVal dr As DataRowView) As String

        With dr

            Return .Item(Et_DayStart) + " " + .Item(Et_MonthNameStart) + " - " + .Item(Et_DayEnd) + " " + .Item(Et_MonthNameEnd)

        End With
    End Function

End Module
