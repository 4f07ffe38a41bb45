' Types of the calendar library: places, dates and the small value pairs the modules pass around.
Namespace Global.CSS
    Public Structure PlaceProperties
        Public EngName As String
        Public HebName As String
        Public sRegion As String
        Public iHeight As Double
        Public nLatitude As Double
        Public nLongitude As Double
        Public nTimeZone As Single
        Public nSummer As Short
        Public Seconds_addition_to_Sunrise As String
        Public Seconds_addition_to_Sunset As String
        Public ConsiderHeightOnSunset As Boolean
        Public Candle_Light_Time As Double
    End Structure
    Public Structure Civil_Date
        Public Year As Short
        Public Month As Short
        Public Day As Short
        Public Hours As Single
    End Structure
    Public Structure Hebrew_Date
        Public Year As Short
        Public Month As Short
        Public Day As Short
        Public Hours As Single
    End Structure
    Public Structure BaseTime
        Public Type As String
        Public Num As Double
        Public SetOrRiseAltitude As Double
        Public ConsiderLocationAlt As Boolean
        Public JD As Double
    End Structure
    Public Structure StringAndNumber
        Public Str As String
        Public Num As Double
    End Structure
    Public Structure StringAndNumberAndBoolean
        Public Str As String
        Public Num As Double
        Public Bool As Boolean
    End Structure
    Public Structure Date_And_Message
        Public dDate As Date
        Public tText As String
    End Structure
    ''' <summary>
    ''' A tractate of a daily-study table: its name, its page count and whether its first page
    ''' has been reached.
    ''' </summary>
    Public Structure Book
        Public Name As String
        Public NumberPages As Integer
        Public PageNum1 As Boolean
    End Structure
End Namespace
