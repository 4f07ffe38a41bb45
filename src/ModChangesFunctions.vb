' Converts Julian day values to dates and Hebrew dates to Julian days, using a place's time zone
' plus summer shift as one offset. It also turns time strings into day fractions, encodes text as
' hex groups and back, and labels Hebrew calendar days. The remaining helpers split a spaced
' string into three parts and build a blank month grid.
Imports System.Data.OleDb
Imports CSS

Module ModChangesFunctions


    Public Function NjdToDateTime(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As Date
        ' The summer shift is added to the time zone, and the sum is passed on as a single offset.
        NjdToDateTime = JdToDate(JD, TP.nSummer + TP.nTimeZone)
    End Function
    ''' <summary>
    ''' The result is returned through the ByRef JD, after the Hebrew year, month, day and hour are
    ''' packed into a Hebrew_Date.
    ''' </summary>
    Public Sub HDTNJD(ByRef JD As Double, ByVal TimeZone As Single, ByVal Summer As Short, ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Hrs As Single)
        Dim HebDate As Hebrew_Date
        HebDate.Year = Hy
        HebDate.Month = Hm
        HebDate.Day = Hd
        HebDate.Hours = Hrs
        JD = HebDateToJd(HebDate, TimeZone + Summer)
    End Sub
    Public Function NjdToDay(ByVal JD As Double, ByVal TP As CSS.PlaceProperties)
        Return JdToDay(JD, TP.nSummer + TP.nTimeZone)
    End Function

    Public Function Temp8_5(ByVal TP As PlaceProperties) As BaseTime
        If IsChool(TP) Then
            Temp8_5.Num = -0.833
        Else
            Temp8_5.Num = -0.833
        End If
        Temp8_5.Type = "Nightfall 8.5"
        Temp8_5.ConsiderLocationAlt = False
    End Function
    ''' <summary>
    ''' Each later field is divided by a further 60, so the sum is a fraction of a day: "6:30" gives
    ''' 6/24 + 30/1440 = 0.2708. Non-numeric or empty fields count as 0.
    ''' </summary>
    Public Function TimeString_To_Hours(ByVal MyTimeString As String) As Single
        Dim A() As String = Split(MyTimeString, ":")
        Dim i As Short
        TimeString_To_Hours = 0
        For i = 0 To UBound(A)
            TimeString_To_Hours += Val(A(i)) / 24 / 60 ^ i
        Next
    End Function

    ''' <summary>
    ''' The input is read four hex digits at a time, so a trailing shorter group is dropped and
    ''' input under four characters gives "". Codes &amp;H5F4 and &amp;H5E become 34 and &amp;H5F3
    ''' becomes 39.
    ''' </summary>
    Public Function HexToUnicode(ByRef H As String) As String
        Dim Thiz As String
        Dim i, U As Short
        HexToUnicode = ""
        For i = 0 To Len(H) - 4 Step 4
            Thiz = "&H" & Mid(H, i + 1, 4)
            U = Val(Thiz)
            If U = &H5F4 Then U = 34
            If U = &H5F3 Then U = 39
            If U = &H5E Then U = 34

            HexToUnicode = HexToUnicode & ChrW(U)
        Next i
    End Function
    ''' <summary>
    ''' Each character becomes its uppercase hex code, padded on the left with spaces rather than
    ''' zeros: "A" gives "  41".
    ''' </summary>
    Public Function UnicodeToHex(ByRef t As String) As String
        Dim C As String, H As String
        Dim i As Short
        UnicodeToHex = ""
        For i = 1 To Len(t)
            C = Mid(t, i, 1)
            H = Hex(AscW(C))
            H = Space(4 - Len(H)) & H
            UnicodeToHex = UnicodeToHex & H
        Next i
    End Function

    ''' <summary>
    ''' Starts from חול and overrides it only for the listed days of the four months matched by
    ''' name. When Chool is True, Tishrei 16 and Nisan 16 give חג instead of חוה^מ, and Tishrei 23,
    ''' Nisan 22 and Sivan 7 give חג.
    ''' </summary>
    Friend Function Hag(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Chool As Boolean) As String
        Hag = "חול"
        Select Case HebMonthName(Hy, Hm)
            Case "תשרי" '7
                Select Case Hd
                    Case 1 '20
                        Hag = "חג"
                    Case 2 '21 
                        Hag = "חג"
                    Case 9 '28
                        Hag = "חול"
                    Case 10 '29
                        Hag = "חג"
                    Case 14 '33
                        Hag = "חול"
                    Case 15 '34
                        Hag = "חג"
                    Case 16 '35
                        If Chool Then
                            Hag = "חג"
                        Else
                            Hag = "חוה^מ"
                        End If
                    Case 17, 18, 19, 20, 21 '36 - 40
                        Hag = "חוה^מ"
                    Case 22 '41
                        Hag = "חג"
                    Case 23 '42
                        If Chool Then Hag = "חג"
                End Select
            Case "ניסן" '8
                Select Case Hd
                    Case 14 'N1
                        Hag = "חול"
                    Case 15 'N2
                        Hag = "חג"
                    Case 16 'N3
                        If Chool Then
                            Hag = "חג"
                        Else
                            Hag = "חוה^מ"
                        End If
                    Case 17, 18, 19, 20 'N4 - N7
                        Hag = "חוה^מ"
                    Case 21 'N8
                        Hag = "חג"
                    Case 22 'N9
                        If Chool Then Hag = "חג"
                End Select
            Case "סיוון" '10
                Select Case Hd
                    Case 6 'S6
                        Hag = "חג"
                    Case 5 'S5
                        Hag = "חול"
                    Case 7 'S7
                        If Chool Then Hag = "חג"
                End Select

            Case "אלול" '13
                Select Case Hd
                    Case 29
                        Hag = "חול"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' a gets the first word, b the second and c the rest: "x y z w" gives "x", "y", "z w". Empty
    ''' input assigns nothing, and missing words leave the caller's values untouched. The caller's
    ''' ByRef string comes back trimmed and collapsed.
    ''' </summary>
    Public Sub LongTo3(ByRef LongString As String, ByRef c As String, ByRef b As String, ByRef a As String)
        LongString = Trim(LongString)
        Dim i As Short
        ' Each pass turns a run of n spaces into ceil(n/2), so eleven passes reduce runs of up to
        ' 2048 spaces to one.
        For i = 0 To 10
            LongString = Replace(LongString, "  ", " ")
        Next i
        If LongString = "" Then Exit Sub
        Dim x As Short
        x = InStr(1, LongString, " ")
        If x = 0 Then a = LongString : Exit Sub

        a = Mid(LongString, 1, x - 1)
        i = x
        i = InStr(i + 1, LongString, " ")
        If i = 0 Then b = Mid(LongString, x + 1, Len(LongString) - x) : Exit Sub
        b = Mid(LongString, x + 1, i - x - 1)
        c = Mid(LongString, i + 1, Len(LongString) - i)
    End Sub
    ''' <summary>
    ''' Build new DtPersonal table
    ''' </summary>
    ''' <param name="DT">Table</param>
    ''' <remarks></remarks>
    Public Sub CreateNewDtPersonal(ByRef DT As DataTable)
        ' Existing rows and columns are dropped, leaving fourteen String month columns and thirty
        ' empty rows. Errors only show a message box, which can leave DT partly built.
        Try
            With DT
                .Rows.Clear()
                .Columns.Clear()
                .Columns.Add("תשרי", GetType(String))
                .Columns.Add("מרחשוון", GetType(String))
                .Columns.Add("כסליו", GetType(String))
                .Columns.Add("טבת", GetType(String))
                .Columns.Add("שבט", GetType(String))
                .Columns.Add("אדר", GetType(String))
                .Columns.Add("אדר א'", GetType(String))
                .Columns.Add("אדר ב'", GetType(String))
                .Columns.Add("ניסן", GetType(String))
                .Columns.Add("אייר", GetType(String))
                .Columns.Add("סיוון", GetType(String))
                .Columns.Add("תמוז", GetType(String))
                .Columns.Add("מנחם אב", GetType(String))
                .Columns.Add("אלול", GetType(String))
                For i As Integer = 1 To 30
                    .Rows.Add()
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
