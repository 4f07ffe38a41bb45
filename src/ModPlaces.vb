''' <summary>
''' The built-in places and the globals shared by the calendar, zmanim and content code.
''' </summary>
Module ModPlaces
    ' Summer-time mode of the clock, one of the cClock values: 0 winter, 1 summer, 2 automatic
    ' (AutoSummerTime picks the offset per date). Any value but 2 is used as the offset itself.
    Public SelDllClock As Byte = cClock.Auto
    ' UT times of the zmanim rows, indexed by row number of dtZmanim; it must hold at least as
    ' many entries as the table has rows.
    Public UTtimeArr(1000) As Double
    ' Error and warning messages of the library are shown in a message box only when this is set.
    Public ShowMsgBox As Boolean = True
    ' When set, CalcBaseTime takes the sunrise/sunset altitude from altitudeSunrise_Sunset by
    ' civil month (index 0 = January to 11 = December) instead of each row's own altitude.
    Public Special_altitude_Sunrise_Sunset As Boolean = False
    Public altitudeSunrise_Sunset() As Single = {-0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833, -0.833}
    ' Israel's summer-time law in force since 2013: from the Friday before the last Sunday of
    ' March to the last Sunday of October. False selects the older rule by the Hebrew calendar.
    Public NewIsraelSummerTime As Boolean = True

    ''' <summary>
    ''' The built-in places by number. Latitude is north-positive, longitude west-positive (as
    ''' the hour angle Sidereal - RA - nLongitude needs), the time zone east-positive in hours and
    ''' the height in metres. nSummer is 0; the caller sets it from SelDllClock. -1 gives a new,
    ''' empty place and an unknown number gives place 0, Jerusalem.
    ''' </summary>
    Public Function PlaceDataByNumber(ByVal Number As Int16) As PlaceProperties
        Dim PP As New PlaceProperties
        With PP
            .Seconds_addition_to_Sunrise = ""
            .Seconds_addition_to_Sunset = ""
            .ConsiderHeightOnSunset = False
            .nSummer = 0
            Select Case Number
                Case -1
                    .EngName = "" : .HebName = "" : .sRegion = ""
                    Return PP
                Case 0
                    .EngName = "Jerusalem" : .HebName = "ירושלים" : .sRegion = "Israel"
                    .nLatitude = 31.778 : .nLongitude = -35.235 : .nTimeZone = 2 : .iHeight = 754
                    .Candle_Light_Time = 40
                Case 6
                    .EngName = "Haifa" : .HebName = "חיפה" : .sRegion = "Israel"
                    .nLatitude = 32.794 : .nLongitude = -34.989 : .nTimeZone = 2 : .iHeight = 0
                    .Candle_Light_Time = 30
                Case 8
                    .EngName = "Safed" : .HebName = "צפת" : .sRegion = "Israel"
                    .nLatitude = 32.964 : .nLongitude = -35.496 : .nTimeZone = 2 : .iHeight = 900
                    .Candle_Light_Time = 18
                Case 17
                    .EngName = "London" : .HebName = "לונדון" : .sRegion = "Europe"
                    .nLatitude = 51.507 : .nLongitude = 0.128 : .nTimeZone = 0 : .iHeight = 11
                    .Candle_Light_Time = 18
                Case 25
                    .EngName = "Beersheba" : .HebName = "באר שבע" : .sRegion = "Israel"
                    .nLatitude = 31.252 : .nLongitude = -34.791 : .nTimeZone = 2 : .iHeight = 260
                    .Candle_Light_Time = 18
                Case 27
                    .EngName = "Tel Aviv" : .HebName = "תל אביב" : .sRegion = "Israel"
                    .nLatitude = 32.085 : .nLongitude = -34.782 : .nTimeZone = 2 : .iHeight = 5
                    .Candle_Light_Time = 18
                Case 28
                    .EngName = "Eilat" : .HebName = "אילת" : .sRegion = "Israel"
                    .nLatitude = 29.558 : .nLongitude = -34.952 : .nTimeZone = 2 : .iHeight = 0
                    .Candle_Light_Time = 18
                Case Else
                    Return PlaceDataByNumber(0)
            End Select
        End With
        Return PP
    End Function
End Module
