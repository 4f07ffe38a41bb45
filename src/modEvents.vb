' Keeps the schedule of timed audio events in a shared DataTable (dtEvents) and its view
' (DvEvents), with one row per event and Boolean day columns named "1" to "7". Open_Events_Table
' loads a saved table, migrates old columns and trims it to the CreateNewTable layout, and
' CreateNewEventsFile builds a fresh one with a default row. For a given civil date,
' GetFirstEnableEvent and SetStatus_Old check each view row's day column, the holiday test and the
' start/duration window. Row defaults, the audio summary text, the save-on-change prompt and the
' audio file picker complete the editing path.
Imports LanneLor.ModFiles
Imports LanneLor.ModHebDate
Imports CSS
Imports System.IO
Module modEvents
#Region "Const"
    Public Const NoAudio As String = "NoAudio"
    ''' <summary>
    ''' Stored in the IsMusicType column to mark a row as a music-folder event; GetAudioInfo
    ''' compares against it.
    ''' </summary>
    Public Const Music_Sign As String = "♫"

    ''' <summary>
    ''' Joins several chosen audio file names into one string, e.g. "a.mp3°b.wav".
    ''' </summary>
    Public Const Sep_String As String = "°"


    ''' <summary>
    ''' Seven-character day masks with '*' for an enabled day and '0' for a disabled one;
    ''' Day_Of_Week_Fridays and Day_Of_Week_Shabat differ only in the sixth and seventh places.
    ''' </summary>
    Public Const Day_Of_Week_All_Days As String = "*******"
    Public Const Day_Of_Week_Chol_Days_No_6 As String = "*****00"
    Public Const Day_Of_Week_Fridays As String = "00000*0"
    Public Const Day_Of_Week_Sundays As String = "*000000"
    Public Const Day_Of_Week_Not_Shabat As String = "******0"
    Public Const Day_Of_Week_Shabat As String = "000000*"
    Public Const Day_Of_Week_None As String = "0000000"

    Public Const CalendarType_Hebrew As Byte = 0
    Public Const CalendarType_Civil As Byte = 1


    Public Const Time_Kind_AllDay As Byte = 0
    Public Const Time_Kind_FixedHour As Byte = 1
    Public Const Time_Kind_Before_Sunrise As Byte = 2
    Public Const Time_Kind_After_Sunrise As Byte = 3
    Public Const Time_Kind_Before_Midday As Byte = 4
    Public Const Time_Kind_After_Midday As Byte = 5
    Public Const Time_Kind_Before_Sunset As Byte = 6
    Public Const Time_Kind_After_Sunset As Byte = 7

    Public Const Duration_Kind_Start_on_Start As Byte = 0
    Public Const Duration_Kind_End_on_End As Byte = 1
    Public Const Duration_Kind_AllTime As Byte = 2
    Public Const FileKind_NoFile As String = "NoFile"
    Public Const FileKind_Picture As String = "Picture"
    Public Const FileKind_Audio As String = "Audio"
    Public Const FileKind_Txt As String = "Txt"

    Public Const State_Edit As Byte = 0
    Public Const State_Simulation As Byte = 1
    Public Const State_RealTime As Byte = 2
    Public Const State_Emergency As Byte = 3

    ''' <summary>
    ''' Event_Type_Alarm is the value that every new or defaulted row gets, and it is also the fill
    ''' value for the column when an older file lacks it.
    ''' </summary>
    Public Const Event_Type_Alarm As Byte = 0
    Public Const Event_Type_Music As Byte = 1
    Public Const Event_Type_All As Byte = 2
    Public Const Event_Type_None As Byte = 3
    Public Const Event_Type_Emergency As Byte = 4

    ''' <summary>
    ''' Music_Order_AB is the default order for new rows and the fill value for older files.
    ''' </summary>
    Public Const Music_Order_Random As Byte = 0
    Public Const Music_Order_AB As Byte = 1
    Public Const Music_Order_Date As Byte = 2

#End Region

#Region "Structures"
    Structure Two_Booleans
        Dim Enable As Boolean
        Dim Alarm_Enable As Boolean
    End Structure

#End Region

#Region "Tabels_Const_Events"
    ''' <summary>
    ''' Column names of the events table; CreateNewTable, Open_Events_Table and the row-default
    ''' routines all index rows by these strings.
    ''' </summary>
    Public Const Ev_EventText As String = "EventText"
    Public Const Ev_ID As String = "ID"
    Public Const Ev_ToDuplicate As String = "ToDuplicate"
    ''' <summary>
    ''' The day columns are named by digit so that a day number from CivilDateToDay can index a row
    ''' directly through ToString, e.g. day 6 reads column "6".
    ''' </summary>
    Public Const Ev_Day_of_Week_1 As String = "1"
    Public Const Ev_Day_of_Week_2 As String = "2"
    Public Const Ev_Day_of_Week_3 As String = "3"
    Public Const Ev_Day_of_Week_4 As String = "4"
    Public Const Ev_Day_of_Week_5 As String = "5"
    Public Const Ev_Day_of_Week_6 As String = "6"
    Public Const Ev_Day_of_Week_7 As String = "7"
    Public Const Ev_Start As String = "Start"
    Public Const Ev_StartView As String = "StartView"
    Public Const Ev_Duration_Time As String = "Duration_Time"
    Public Const Ev_AlarmFileName As String = "AudioFileName"
    Public Const Ev_AudioInfo As String = "AudioInfo"
    Public Const Ev_MusicDirName As String = "MusicDirName"
    Public Const Ev_Alarm_Volume As String = "Alarm_Volume"
    Public Const Ev_IsLoop As String = "IsLoop"
    Public Const Ev_Event_Type As String = "Event_Type"
    Public Const Ev_IsMusicType As String = "IsMusicType"
    Public Const Ev_Music_Order As String = "Music_Order"
    Public Const Ev_AudioFilesIndex As String = "AudioFilesIndex"
    Public Const Ev_Pa_Areas As String = "Pa_Areas"
    Public Const Ev_PackageIndex As String = "PackageIndex"
    Public Const Ev_Relays_or_Package As String = "Relays_or_Package"
    Public Const Ev_Status As String = "Status"
#End Region

#Region "Events View Data"

    ''' <summary>
    ''' Shared state: DvEvents is set to dtEvents.DefaultView in CreateNewEventsFile, and the status
    ''' and lookup routines exit early while it is Nothing.
    ''' </summary>
    Public dtEvents As DataTable
    Public DvEvents As DataView
    Public DtYearlyEvents As DataTable
#End Region

#Region "SendMessage"
    ''' <summary>
    ''' Win32 SendMessage; with WM_APPCOMMAND and APPCOMMAND_VOLUME_MUTE (app command 8 shifted into
    ''' the high word, hence &amp;H80000) as lParam, it toggles the system mute.
    ''' </summary>
    Declare Function SendMessageW Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Public Const WM_APPCOMMAND As Integer = &H319
    Public APPCOMMAND_VOLUME_MUTE As IntPtr = &H80000
#End Region

    Public Sub ChangeTime(ByVal LastDate As Date, ByRef dtp1 As DateTimePicker)

    End Sub
#Region "Object Events"

    ''' <summary>
    ''' Writes "True" or "False" into the Status column of each row in DvEvents for the given date.
    ''' A row is on when its day column is set and Is_Holiday_New reports no holiday. IsHoliday is
    ''' only assigned for rows whose day is enabled.
    ''' </summary>
    Public Sub SetStatus_Old(ByVal selCivilDate As Civil_Date, ByVal TP As PlaceProperties, ByVal CheckTime As Boolean, ByVal CalendarTypeStr As String, ByRef IsHoliday As Boolean)
        If DvEvents Is Nothing Then
            Exit Sub
        End If
        ' When ErevChagAsErevShabt is set and this classification returns that exact marker
        ' string, the date is treated as day 6 and column "6" decides the row.
        Dim ChagShabat As String = ModHebDate.Chag_Shabat_By_CivilDate(ModCivilDate.CivilDateToJD(selCivilDate, TP.nTimeZone), TP)
        Dim selHebDate As Hebrew_Date = CivilDateToHebrew_Date(selCivilDate, TP.nTimeZone)


        For R As Int16 = 0 To DvEvents.Count - 1
            Dim StatusOn As Boolean = True
            Dim R1 As DataRowView = DvEvents.Item(R)
            Dim DayofWeek As Int16 = CivilDateToDay(selCivilDate, TP.nTimeZone)
            If pSettings.ErevChagAsErevShabt Then
                If ChagShabat = "חול&חג-שבת" Then
                    DayofWeek = 6
                End If
            End If
            Dim DayOfWeekstr As String = "1" ' זה בשביל שניפול על היום 1 באירועים שנוצרו כיום ראשון
            StatusOn = CBool(R1(DayofWeek.ToString))
            If StatusOn = False Then
            Else
                IsHoliday = Is_Holiday_New(selCivilDate)
                StatusOn = StatusOn And Not IsHoliday
                If Not StatusOn Then
                Else
                    If CheckTime Then
                    End If
                End If
            End If

            ' Saves the editor's file-changed flag and puts it back after the Status write, so
            ' refreshing status does not leave the flag different from what it was.
            Dim PrevChenged As Boolean = My.Forms.frmMain.ucMain1.ucEvents1.prFileChanged
            R1(Ev_Status) = StatusOn.ToString
            My.Forms.frmMain.ucMain1.ucEvents1.prFileChanged = PrevChenged


            R1 = Nothing
        Next

        ' Commits the Status writes so the rows don't show as modified.
        dtEvents.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Returns the DvEvents index of a row whose day column, non-holiday test and time window all
    ''' match the date, or -1 if DvEvents is Nothing or nothing matches. DistanceFromStartTime and
    ''' FirstEvent are local here, so the caller receives only the index.
    ''' </summary>
    Public Function GetFirstEnableEvent(ByVal selCivilDate As Civil_Date, ByVal TP As PlaceProperties, ByVal CalendarTypeStr As String, ByRef IsHoliday As Boolean) As Integer
        If DvEvents Is Nothing Then
            Return -1
        End If
        Dim ChagShabat As String = ModHebDate.Chag_Shabat_By_CivilDate(ModCivilDate.CivilDateToJD(selCivilDate, TP.nTimeZone), TP)
        Dim selHebDate As Hebrew_Date = CivilDateToHebrew_Date(selCivilDate, TP.nTimeZone)
        Dim DistanceFromStartTime As Integer


        Dim FirstEvent As Integer = 99999999


        ' Scans from the last view row back to the first, so when several rows match, the one
        ' lowest in the view wins.
        For R As Int16 = DvEvents.Count - 1 To 0 Step -1
            Dim R1 As DataRowView = DvEvents.Item(R)
            Dim Bools(2) As Boolean
            Dim DayofWeek As Int16 = CivilDateToDay(selCivilDate, TP.nTimeZone)
            If pSettings.ErevChagAsErevShabt Then
                If ChagShabat = "חול&חג-שבת" Then
                    DayofWeek = 6
                End If
            End If
            Bools(0) = CBool(R1(DayofWeek.ToString))
            Bools(1) = Not Is_Holiday_New(selCivilDate)
            Try
                ' The Duration_Time column holds a string and is converted to Integer on the call;
                ' any conversion failure counts as no time match instead of stopping the scan.
                Bools(2) = CheckTimeMatching(R1(Ev_Duration_Time), R1(Ev_Start), selCivilDate, TP, DistanceFromStartTime)
            Catch ex As Exception
                Bools(2) = False
            End Try

            ' All three conditions must hold: the day column is enabled, the date is not a
            ' holiday, and the current time lies inside the event window.
            If Bools(0) And Bools(1) And Bools(2) Then
                Return R
            End If

            R1 = Nothing

        Next
        Return -1

    End Function

    ''' <summary>
    ''' Checks whether the date's time of day falls inside [StartTime, StartTime + Duration_Time
    ''' seconds], with both ends included, and reports how many seconds past the start it is.
    ''' </summary>
    Private Function CheckTimeMatching(ByVal Duration_Time As Integer, ByVal StartTime As TimeSpan, ByVal selCivilDate As Civil_Date, ByVal TP As PlaceProperties, ByRef DistanceFromStartTime As Integer) As Boolean
        Try
            ' Hours is scaled to seconds of the day; e.g. 8.004 hours gives 28814, which falls
            ' inside an 08:00 start (28800) with 20 s duration (end 28820), and the distance
            ' returned is 14.
            Dim TS As Integer = CInt((selCivilDate.Hours * 3600))
            Dim DurationSpan As TimeSpan = New TimeSpan(0, 0, Duration_Time)
            Dim EndHour As New TimeSpan
            EndHour = StartTime.Add(DurationSpan)
            DistanceFromStartTime = CInt(TS - StartTime.TotalSeconds)
            ' A time before the start makes DistanceFromStartTime negative and the result False.
            Return (TS >= StartTime.TotalSeconds) And (TS <= EndHour.TotalSeconds)
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

#Region "Tabels_Events"
    ''' <summary>
    ''' Replaces the shared table with an empty layout named "NEW" plus one default row, then points
    ''' DvEvents at its default view.
    ''' </summary>
    Public Sub CreateNewEventsFile()
        dtEvents = CreateNewTable("NEW")
        Dim NewDr As DataRow = NewDataRowEvent(dtEvents, pSettings.Is_Jewish, pSettings.Relays_or_Package)
        ' The count is read before the row is added, so the first title is "New_0".
        NewDr(Ev_EventText) = "New_" & dtEvents.Rows.Count.ToString
        dtEvents.Rows.Add(NewDr)
        dtEvents.AcceptChanges()
        DvEvents = dtEvents.DefaultView
    End Sub

    Public Sub Save_Events_Table(ByVal Filename As String, ByVal Dt As DataTable)
        Try
            For i As Int16 = 0 To Dt.Rows.Count - 1
                Dim dr As DataRow = Dt.Rows(i)
                dr = Nothing
            Next
        Catch ex As Exception

        End Try

        ' Exceptions from the file write are not caught here; EventTableAlramAboutChange catches
        ' them and returns No.
        ModFiles.SaveSimpleDataTable(Filename, Dt)
    End Sub

    ''' <summary>
    ''' Loads a saved events table and brings it to the current layout. The table is then committed
    ''' so it opens with no pending changes.
    ''' </summary>
    Public Function Open_Events_Table(ByVal FileName As String) As DataTable
        Dim Dt As DataTable = ImportSimpleDataTable(FileName)
        Try
            ' Gives AddColumnToTable each column the current layout needs, with its type and the
            ' default value used for files saved without it.
            ModFiles.AddColumnToTable(Dt, Ev_ID, GetType(String), "")
            ModFiles.AddColumnToTable(Dt, Ev_Alarm_Volume, GetType(Integer), 100)
            ModFiles.AddColumnToTable(Dt, Ev_Event_Type, GetType(Byte), Event_Type_Alarm)
            ModFiles.AddColumnToTable(Dt, Ev_IsMusicType, GetType(String), "") ' עבור מוזיקה היה " "
            ModFiles.AddColumnToTable(Dt, Ev_ToDuplicate, GetType(Boolean), "False")
            ModFiles.AddColumnToTable(Dt, Ev_Music_Order, GetType(Byte), Music_Order_AB)
            ModFiles.AddColumnToTable(Dt, Ev_IsLoop, GetType(Boolean), True)
            ModFiles.AddColumnToTable(Dt, Ev_AudioFilesIndex, GetType(Integer), 0)
            ModFiles.AddColumnToTable(Dt, Ev_Pa_Areas, GetType(String), "111111")
            ModFiles.AddColumnToTable(Dt, Ev_PackageIndex, GetType(String), "00")
            ModFiles.AddColumnToTable(Dt, Ev_Relays_or_Package, GetType(String), "Package")
            ModFiles.AddColumnToTable(Dt, Ev_EventText, GetType(String), "")
            ModFiles.AddColumnToTable(Dt, Ev_Status, GetType(String), False.ToString)
            ModFiles.AddColumnToTable(Dt, Ev_Start, GetType(TimeSpan), New TimeSpan(8, 0, 0))
            ModFiles.AddColumnToTable(Dt, Ev_StartView, GetType(String), "08:00:00")
            ModFiles.AddColumnToTable(Dt, Ev_Duration_Time, GetType(String), "20")
            ModFiles.AddColumnToTable(Dt, Ev_AlarmFileName, GetType(String), "")
            ModFiles.AddColumnToTable(Dt, Ev_AudioInfo, GetType(String), "")
            ModFiles.AddColumnToTable(Dt, Ev_MusicDirName, GetType(String), "") ' עבור מוזיקה היה " "
            ModFiles.AddColumnToTable(Dt, "1", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "2", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "3", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "4", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "5", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "6", GetType(Boolean), False)
            ModFiles.AddColumnToTable(Dt, "7", GetType(Boolean), False)
        Catch ex As Exception
            showMsg(ex.Message, 1, "OpenPrivateEventsTable - 1")
        End Try
        Try
            ' Per-row migration: clears the duplicate flag, converts legacy second-based start/end
            ' columns, rebuilds the display time and day flags, and recomputes the audio summary.
            For i As Int16 = 0 To Dt.Rows.Count - 1
                Dim dr As DataRow = Dt.Rows(i)
                dr(Ev_ToDuplicate) = False

                Dim Time_Start As Integer
                If Dt.Columns.Contains("Time_Start") Then
                    Time_Start = Val(dr("Time_Start").ToString)
                    ' A legacy Time_Start in seconds only overrides Start while Start still holds
                    ' the 08:00 default, so an explicitly set start is kept.
                    If Time_Start > 0 And CType(dr(Ev_Start), TimeSpan) = New TimeSpan(8, 0, 0) Then
                        dr(Ev_Start) = New TimeSpan(0, 0, Time_Start)
                    End If
                End If
                If Dt.Columns.Contains("Time_End") Then
                    Dim Time_End As Integer = Val(dr("Time_End").ToString)
                    ' Duration becomes end minus start, e.g. Time_Start 30600 and Time_End 30900
                    ' give 300; it is skipped when the end is not after the start.
                    If Time_End > Time_Start AndAlso Time_Start > 0 Then
                        dr(Ev_Duration_Time) = (Time_End - Time_Start)
                    End If
                End If
                ' StartView is the start time written as a long time string, built by adding the
                ' TimeSpan's hours to a fixed dummy date.
                Dim StartTime As TimeSpan = dr(Ev_Start)
                Dim DateX As New DateTime(2000, 1, 1)
                Dim DateXStart As DateTime = DateX.AddHours(StartTime.TotalHours)
                dr(Ev_StartView) = FormatDateTime(DateXStart, DateFormat.LongTime)
                ' Legacy DateSort 2 enables column "6" and also switches on the global
                ' ErevChagAsErevShabt setting; DateSort 1 enables columns "1" to "5".
                If Dt.Columns.Contains("DateSort") AndAlso dr("DateSort") = 2 Then
                    dr("6") = True
                    pSettings.ErevChagAsErevShabt = True
                ElseIf Dt.Columns.Contains("DateSort") AndAlso dr("DateSort") = 1 Then
                    dr("1") = True
                    dr("2") = True
                    dr("3") = True
                    dr("4") = True
                    dr("5") = True
                End If
                dr(Ev_AudioInfo) = GetAudioInfo(Dt.Rows(i))
                dr = Nothing
            Next

            ' Any column not in the CreateNewTable layout, including the legacy Time_Start,
            ' Time_End and DateSort, is removed after migration.
            Dim DtTmp As DataTable = CreateNewTable("tmp")
            Dim Columns(Dt.Columns.Count - 1) As String
            For ic As Int16 = 0 To Dt.Columns.Count - 1
                Columns(ic) = Dt.Columns(ic).ColumnName

            Next

            ' The names were copied into an array first because removing columns while looping
            ' over Dt.Columns would change the collection being walked.
            For ic As Int16 = 0 To Columns.Length - 1
                If DtTmp.Columns.Contains(Columns(ic)) = False Then Dt.Columns.Remove(Columns(ic))

            Next

            DtTmp.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "OpenPrivateEventsTable")
        End Try
        Dt.AcceptChanges()
        Return Dt

    End Function
    ''' <summary>
    ''' Builds the text shown for a row's audio: for a music-folder row, a left-to-right mark
    ''' (U+200E) plus "(♫)" and the folder path, otherwise the alarm file name; any read failure
    ''' gives "".
    ''' </summary>
    Friend Function GetAudioInfo(ByVal Dr As DataRow) As String
        Try
            Dim Selected_IsMusicType As String = Dr(Ev_IsMusicType).ToString
            Dim Selected_AlarmFileName As String = Dr(Ev_AlarmFileName).ToString
            Dim Selected_MusicDirName As String = Dr(Ev_MusicDirName).ToString
            If Selected_IsMusicType = Music_Sign Then
                Dim FParts() As String = Split(Selected_MusicDirName, "\")
                If FParts.Length > 1 Then

                    ' Long paths keep only the first and last parts, e.g. "D:\Music\Rock\Live"
                    ' becomes "(♫)D:\...\Live".
                    Return ChrW(&H200E) & "(" & Music_Sign & ")" & FParts(0) & "\..." & "\" & FParts(FParts.Length - 1)
                Else
                    Return ChrW(&H200E) & "(" & Music_Sign & ")" & Selected_MusicDirName
                End If
            End If
            Return Selected_AlarmFileName
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Defines the canonical column set and types; Open_Events_Table drops any column not listed
    ''' here, so a new column must be added here as well or loaded files lose it.
    ''' </summary>
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim Dt As New DataTable
        With Dt
            .Columns.Add(Ev_ID, GetType(String))
            .Columns.Add(Ev_Start, GetType(TimeSpan))
            .Columns.Add(Ev_StartView, GetType(String))
            .Columns.Add(Ev_Duration_Time, GetType(String))
            .Columns.Add(Ev_MusicDirName, GetType(String))
            .Columns.Add(Ev_Pa_Areas, GetType(String))
            .Columns.Add(Ev_PackageIndex, GetType(String))
            .Columns.Add(Ev_Relays_or_Package, GetType(String))
            .Columns.Add(Ev_AudioFilesIndex, GetType(Integer))
            .Columns.Add(Ev_AlarmFileName, GetType(String))
            .Columns.Add(Ev_AudioInfo, GetType(String))
            .Columns.Add(Ev_Alarm_Volume, GetType(Integer))
            .Columns.Add(Ev_Event_Type, GetType(Byte))
            .Columns.Add(Ev_IsMusicType, GetType(String))
            .Columns.Add(Ev_ToDuplicate, GetType(Boolean))
            .Columns.Add(Ev_Music_Order, GetType(Byte))
            .Columns.Add(Ev_IsLoop, GetType(Boolean))
            .Columns.Add(Ev_EventText, GetType(String))
            .Columns.Add(Ev_Status, GetType(String))
            .Columns.Add(Ev_Day_of_Week_1, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_2, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_3, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_4, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_5, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_6, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_7, GetType(Boolean))
            .TableName = TableName
        End With

        Return Dt
    End Function

    ''' <summary>
    ''' Concatenates the digits of the enabled day columns, e.g. days 1 to 5 give "12345" and no
    ''' days give "".
    ''' </summary>
    Friend Function GetDaysOfWeekString(ByVal drv As DataRowView) As String
        Dim s As String = ""

        For i As Int16 = 1 To 7
            If drv(i.ToString) = True Then
                s &= i.ToString
            Else
                s &= ""
            End If

        Next
        Return s
    End Function

    ''' <summary>
    ''' Same as the DataRowView overload, for a plain DataRow.
    ''' </summary>
    Friend Function GetDaysOfWeekString(ByVal dr As DataRow) As String
        Dim s As String = ""

        For i As Int16 = 1 To 7
            If dr(i.ToString) = True Then
                s &= i.ToString
            Else
                s &= ""
            End If

        Next
        Return s
    End Function

#End Region

#Region "Tabels_Modofications"
    ''' <summary>
    ''' Builds a row with default values for DT but does not add it; the caller must call Rows.Add,
    ''' as CreateNewEventsFile does.
    ''' </summary>
    Public Function NewDataRowEvent(ByVal DT As DataTable, ByVal IsJewish As Boolean, ByVal Relays_or_Package As String) As DataRow
        Dim Dr As DataRow = DT.NewRow
        With Dr
            Dim IsLoop As Boolean = True
            ' With IsJewish only column "7" stays off, matching Day_Of_Week_Not_Shabat; otherwise
            ' all seven days are on.
            If IsJewish Then
                .Item("1") = True
                .Item("2") = True
                .Item("3") = True
                .Item("4") = True
                .Item("5") = True
                .Item("6") = True
                .Item("7") = False
            Else
                .Item("1") = True
                .Item("2") = True
                .Item("3") = True
                .Item("4") = True
                .Item("5") = True
                .Item("6") = True
                .Item("7") = True
            End If
            .Item(Ev_Start) = New TimeSpan(8, 0, 0)

            .Item(Ev_Duration_Time) = "20"
            .Item(Ev_AlarmFileName) = pSettings.ManuelFileName
            .Item(Ev_MusicDirName) = ""
            ' New rows enable 96 areas, whereas Open_Events_Table fills a missing Pa_Areas column
            ' with six.
            .Item(Ev_Pa_Areas) = StrDup(96, "1")
            .Item(Ev_PackageIndex) = "00"
            .Item(Ev_Relays_or_Package) = Relays_or_Package
            .Item(Ev_Alarm_Volume) = 100
            .Item(Ev_AudioFilesIndex) = 0
            .Item(Ev_Event_Type) = Event_Type_Alarm
            .Item(Ev_IsMusicType) = ""
            .Item(Ev_ToDuplicate) = "False"
            .Item(Ev_Music_Order) = Music_Order_AB
            .Item(Ev_EventText) = ""
            .Item(Ev_IsLoop) = IsLoop
            .Item(Ev_ID) = "0000"
            ' Runs last because GetAudioInfo reads AlarmFileName and IsMusicType; with IsMusicType
            ' "" it returns pSettings.ManuelFileName.
            .Item(Ev_AudioInfo) = GetAudioInfo(Dr)

        End With

        Return Dr
    End Function

    ''' <summary>
    ''' Resets an existing view row to the same defaults as NewDataRowEvent, except that the start
    ''' is 23:00 instead of 08:00.
    ''' </summary>
    Public Sub SetDefaultEvent(ByRef EventRowView As DataRowView, ByVal IsJewish As Boolean, ByVal Relays_or_Package As String)
        With EventRowView
            Dim IsLoop As Boolean = True
            If IsJewish Then
                .Item("1") = True
                .Item("2") = True
                .Item("3") = True
                .Item("4") = True
                .Item("5") = True
                .Item("6") = True
                .Item("7") = False
            Else
                .Item("1") = True
                .Item("2") = True
                .Item("3") = True
                .Item("4") = True
                .Item("5") = True
                .Item("6") = True
                .Item("7") = True
            End If
            .Item(Ev_Start) = New TimeSpan(23, 0, 0)
            .Item(Ev_Duration_Time) = "20"
            .Item(Ev_AlarmFileName) = pSettings.ManuelFileName
            .Item(Ev_MusicDirName) = ""

            .Item(Ev_Alarm_Volume) = 100
            .Item(Ev_AudioFilesIndex) = 0
            .Item(Ev_Event_Type) = Event_Type_Alarm
            .Item(Ev_IsMusicType) = ""
            .Item(Ev_ToDuplicate) = False
            .Item(Ev_Music_Order) = Music_Order_AB
            .Item(Ev_EventText) = ""
            .Item(Ev_IsLoop) = IsLoop
            .Item(Ev_ID) = "0000"
            .Item(Ev_Pa_Areas) = StrDup(96, "1")
            .Item(Ev_PackageIndex) = "00"
            .Item(Ev_Relays_or_Package) = Relays_or_Package
            ' Uses the underlying Row, after the audio fields are set, so the summary matches the
            ' reset values.
            .Item(Ev_AudioInfo) = GetAudioInfo(EventRowView.Row)
        End With
    End Sub
#End Region

#Region "EventsProcedures"

    ''' <summary>
    ''' Returns Ok when nothing changed or the save succeeded, and No when the user declines or the
    ''' save throws; Dt is written to FileName only on Yes.
    ''' </summary>
    Public Function EventTableAlramAboutChange(ByVal TableChanged As Boolean, ByVal FileName As String, ByVal Dt As DataTable) As MsgBoxResult
        Dim ReturnResult As MsgBoxResult = MsgBoxResult.Ok
        If TableChanged Then
            Dim res As MsgBoxResult
            If pSettings.InterfaceLanguage <> 1 Then
                ' Shows the file name with the MainPath & "EventsTables\" prefix removed;
                ' interface language 1 gets the Hebrew prompt in a right-to-left box.
                res = MsgBox(FileName.Replace(MainPath & "EventsTables\", "") & vbCrLf & "Do you want to save Events file?", MsgBoxStyle.YesNo)
            Else
                res = MsgBox(FileName.Replace(MainPath & "EventsTables\", "") & vbCrLf & "האם ברצונך לשמור את קובץ האירועים?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
            End If
            If res = MsgBoxResult.Yes Then
                Try
                    Save_Events_Table(FileName, Dt)
                    ReturnResult = MsgBoxResult.Ok
                Catch ex As Exception
                    MsgBox(ex.Message)
                    ReturnResult = MsgBoxResult.No
                End Try
            Else
                ReturnResult = MsgBoxResult.No
            End If
        End If
        Return ReturnResult
    End Function

    ''' <summary>
    ''' Lets the user pick several audio files and returns them through the ByRef arguments as a
    ''' Sep_String-joined list of bare names plus the summed duration. If the dialog is cancelled or
    ''' the copy prompt is not answered Yes, both arguments keep their old values.
    ''' </summary>
    Public Sub Get_Filenames_String_A_Durations_Sum(ByRef FileNameString As String, ByRef FilesDuration As Integer)

        Dim OpenFileDialog1 As New OpenFileDialog
        With OpenFileDialog1
            .InitialDirectory = MainPath & "Media\".Replace("\", "")
            .Multiselect = True
            .Filter = "Audio Files(*.MP3;*.SND;*.WAV;*.WMA;*.WMV)|*.MP3;*.SND;*.WAV;*.WMA;*.WMV"
            If .ShowDialog = DialogResult.OK AndAlso .FileNames.Length > 0 Then
                Dim FirstFileName As String = .FileNames(0).ToLower
                Dim copy As Boolean = False
                ' Only the first selected file's path is compared with the media directory, in
                ' lower case; if it is outside, all selected files are copied there after a Yes.
                If FirstFileName.Contains(.InitialDirectory.ToLower) = False Then
                    Select Case pSettings.InterfaceLanguage
                        Case 1
                            If MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית המדיה?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.MsgBoxRtlReading) <> MsgBoxResult.Yes Then Return
                        Case 0
                            If MsgBox("the select file is from another libary. copy to the Media directory ?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Return
                    End Select
                    copy = True
                End If
                If copy Then
                    For n As Int16 = 0 To .FileNames.Length - 1
                        CopyFileToSelectDir(.FileNames(n), .InitialDirectory)
                    Next
                End If
                ' The outputs are cleared only here, after the dialog and any copy step, so an
                ' early Return leaves the caller's values untouched.
                FileNameString = ""
                FilesDuration = 0
                For I As Int16 = 0 To .FileNames.Length - 1
                    Dim Fi As New FileInfo(.FileNames(I))
                    ' The separator goes before every name but the first, e.g. three files give
                    ' "a°b°c".
                    If I > 0 Then FileNameString &= Sep_String
                    FileNameString &= Fi.Name

                    Dim Duration As Integer
                    If Fi.Exists Then
                        ' Durations come from bsp(0) for files that exist; a missing file adds 0
                        ' and shows a message, but its name is still added to the list.
                        Duration = bsp(0).GetAudioDuration(.FileNames(I))
                    Else
                        modMain.showMsg("File not exist. " & Fi.Name, 0, "Get_Filenames_String_A_Durations_Sum")
                        Duration = 0
                    End If
                    FilesDuration += Duration
                    FilesDuration = FilesDuration
                Next
            End If
        End With
    End Sub

#End Region

End Module
