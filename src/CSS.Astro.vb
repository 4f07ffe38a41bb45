' Types of the astronomy part of the calendar library.
Namespace Global.CSS
    ''' <summary>
    ''' Position of a body as seen from a place: horizontal coordinates (azimuth from north
    ''' through east, altitude above the horizon) and equatorial coordinates, all in degrees.
    ''' </summary>
    Public Structure StarData
        Public Azimuth As Double
        Public Altitude As Double
        Public RightAscension As Double
        Public Declination As Double
    End Structure
End Namespace
