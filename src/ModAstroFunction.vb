''' <summary>
''' Positions of the Sun and the Moon and the times of their rising, setting and transit, after
''' the standard published algorithms (Meeus, Astronomical Algorithms). Angles are in degrees,
''' times are Julian days: JD in UT, JDE in ephemeris time (JD + DeltaT). Longitudes of places are
''' west-positive and time zones east-positive.
''' </summary>
Public Module ModAstroFunction
    ' Returned by Set_Rise_JD and Transit_JD when the event does not happen on that local day.
    Private Const NoEvent As Double = 1.0E+89

#Region "Degree trigonometry and small helpers"
    Public Function Sine(ByVal Deg As Double) As Double
        Return Math.Sin(Deg * Math.PI / 180)
    End Function
    Public Function Cosine(ByVal Deg As Double) As Double
        Return Math.Cos(Deg * Math.PI / 180)
    End Function
    Public Function Tangent(ByVal Deg As Double) As Double
        Return Math.Tan(Deg * Math.PI / 180)
    End Function
    Public Function ArcSine(ByVal X As Double) As Double
        If X > 1 Then X = 1
        If X < -1 Then X = -1
        Return Math.Asin(X) * 180 / Math.PI
    End Function
    ''' <summary>
    ''' Arctangent in degrees, -90 to 90; the caller fixes the quadrant.
    ''' </summary>
    Public Function ArcTangent(ByVal X As Double) As Double
        Return Math.Atan(X) * 180 / Math.PI
    End Function
    ' Full-circle arctangent of Y / X in degrees, 0 to 360.
    Private Function ArcTangent2(ByVal Y As Double, ByVal X As Double) As Double
        Return Degrees360(Math.Atan2(Y, X) * 180 / Math.PI)
    End Function
    Private Function Degrees360(ByVal Deg As Double) As Double
        Return Deg - 360 * Math.Floor(Deg / 360)
    End Function
    ' An angle brought to -180 (inclusive) to 180 (exclusive).
    Private Function Degrees180(ByVal Deg As Double) As Double
        Return Deg - 360 * Math.Floor((Deg + 180) / 360)
    End Function
    ''' <summary>
    ''' Fractional part, always 0 to below 1: Fnw1(2.25) = 0.25, Fnw1(-0.25) = 0.75.
    ''' </summary>
    Public Function Fnw1(ByVal X As Double) As Double
        Return X - Math.Floor(X)
    End Function
    ''' <summary>
    ''' Hours brought into 0 to below 24: 25.5 gives 1.5 and -1 gives 23.
    ''' </summary>
    Public Function FNW24(ByVal Hours As Double) As Double
        Return Hours - 24 * Math.Floor(Hours / 24)
    End Function
#End Region

#Region "Time"
    ''' <summary>
    ''' TT - UT in seconds for the moment JD, by the polynomials of Espenak and Meeus.
    ''' </summary>
    Public Function DeltaT(ByVal JD As Double) As Double
        Dim y As Double = 2000 + (JD - 2451545.0) / 365.25
        Dim t, u As Double
        If y < -500 Then
            u = (y - 1820) / 100
            Return -20 + 32 * u * u
        ElseIf y < 500 Then
            u = y / 100
            Return 10583.6 - 1014.41 * u + 33.78311 * u ^ 2 - 5.952053 * u ^ 3 - 0.1798452 * u ^ 4 + 0.022174192 * u ^ 5 + 0.0090316521 * u ^ 6
        ElseIf y < 1600 Then
            u = (y - 1000) / 100
            Return 1574.2 - 556.01 * u + 71.23472 * u ^ 2 + 0.319781 * u ^ 3 - 0.8503463 * u ^ 4 - 0.005050998 * u ^ 5 + 0.0083572073 * u ^ 6
        ElseIf y < 1700 Then
            t = y - 1600
            Return 120 - 0.9808 * t - 0.01532 * t ^ 2 + t ^ 3 / 7129
        ElseIf y < 1800 Then
            t = y - 1700
            Return 8.83 + 0.1603 * t - 0.0059285 * t ^ 2 + 0.00013336 * t ^ 3 - t ^ 4 / 1174000
        ElseIf y < 1860 Then
            t = y - 1800
            Return 13.72 - 0.332447 * t + 0.0068612 * t ^ 2 + 0.0041116 * t ^ 3 - 0.00037436 * t ^ 4 + 0.0000121272 * t ^ 5 - 0.0000001699 * t ^ 6 + 0.000000000875 * t ^ 7
        ElseIf y < 1900 Then
            t = y - 1860
            Return 7.62 + 0.5737 * t - 0.251754 * t ^ 2 + 0.01680668 * t ^ 3 - 0.0004473624 * t ^ 4 + t ^ 5 / 233174
        ElseIf y < 1920 Then
            t = y - 1900
            Return -2.79 + 1.494119 * t - 0.0598939 * t ^ 2 + 0.0061966 * t ^ 3 - 0.000197 * t ^ 4
        ElseIf y < 1941 Then
            t = y - 1920
            Return 21.2 + 0.84493 * t - 0.0761 * t ^ 2 + 0.0020936 * t ^ 3
        ElseIf y < 1961 Then
            t = y - 1950
            Return 29.07 + 0.407 * t - t ^ 2 / 233 + t ^ 3 / 2547
        ElseIf y < 1986 Then
            t = y - 1975
            Return 45.45 + 1.067 * t - t ^ 2 / 260 - t ^ 3 / 718
        ElseIf y < 2005 Then
            t = y - 2000
            Return 63.86 + 0.3345 * t - 0.060374 * t ^ 2 + 0.0017275 * t ^ 3 + 0.000651814 * t ^ 4 + 0.00002373599 * t ^ 5
        ElseIf y < 2050 Then
            t = y - 2000
            Return 62.92 + 0.32217 * t + 0.005589 * t ^ 2
        ElseIf y < 2150 Then
            u = (y - 1820) / 100
            Return -20 + 32 * u * u - 0.5628 * (2150 - y)
        Else
            u = (y - 1820) / 100
            Return -20 + 32 * u * u
        End If
    End Function
    ''' <summary>
    ''' Mean sidereal time at Greenwich for the moment JD (UT), in degrees 0 to 360.
    ''' </summary>
    Public Function Sidereal(ByVal JD As Double) As Double
        Dim T As Double = (JD - 2451545.0) / 36525
        Return Degrees360(280.46061837 + 360.98564736629 * (JD - 2451545.0) + 0.000387933 * T * T - T * T * T / 38710000)
    End Function
#End Region

#Region "Sun"
    ''' <summary>
    ''' Apparent geometric longitude of the Sun at JDE, in degrees 0 to 360 (low-accuracy
    ''' solar theory, about 0.01 degree).
    ''' </summary>
    Public Function SunLong(ByVal JDE As Double) As Double
        Dim T As Double = (JDE - 2451545.0) / 36525
        Dim L0 As Double = 280.46646 + 36000.76983 * T + 0.0003032 * T * T
        Dim M As Double = 357.52911 + 35999.05029 * T - 0.0001537 * T * T
        Dim C As Double = (1.914602 - 0.004817 * T - 0.000014 * T * T) * Sine(M) + (0.019993 - 0.000101 * T) * Sine(2 * M) + 0.000289 * Sine(3 * M)
        Dim Omega As Double = 125.04 - 1934.136 * T
        ' Aberration and nutation in longitude.
        Return Degrees360(L0 + C - 0.00569 - 0.00478 * Sine(Omega))
    End Function
    ''' <summary>
    ''' Obliquity of the ecliptic at JD, the mean value with the main nutation term, in degrees.
    ''' </summary>
    Public Function Obliquity(ByVal JD As Double) As Double
        Dim T As Double = (JD - 2451545.0) / 36525
        Dim Eps0 As Double = 23.0 + 26.0 / 60 + (21.448 - 46.815 * T - 0.00059 * T * T + 0.001813 * T * T * T) / 3600
        Return Eps0 + 0.00256 * Cosine(125.04 - 1934.136 * T)
    End Function
    ' Apparent right ascension and declination of the Sun at JDE, and its horizontal parallax.
    Private Sub SunEquatorial(ByVal JDE As Double, ByRef RA As Double, ByRef Dec As Double, ByRef Parallax As Double)
        Dim T As Double = (JDE - 2451545.0) / 36525
        Dim Lambda As Double = SunLong(JDE)
        Dim Eps As Double = Obliquity(JDE)
        RA = ArcTangent2(Cosine(Eps) * Sine(Lambda), Cosine(Lambda))
        Dec = ArcSine(Sine(Eps) * Sine(Lambda))
        ' Distance in astronomical units from the mean anomaly and the eccentricity.
        Dim M As Double = 357.52911 + 35999.05029 * T
        Dim e As Double = 0.016708634 - 0.000042037 * T
        Dim C As Double = (1.914602 - 0.004817 * T) * Sine(M) + 0.019993 * Sine(2 * M) + 0.000289 * Sine(3 * M)
        Dim R As Double = 1.000001018 * (1 - e * e) / (1 + e * Cosine(M + C))
        Parallax = 8.794 / 3600 / R
    End Sub
    ''' <summary>
    ''' Position of the Sun at the ephemeris moment JDE as seen from place TP: azimuth from north
    ''' through east, altitude, right ascension and declination.
    ''' </summary>
    Public Sub SunData(ByVal JDE As Double, ByVal TP As PlaceProperties, ByRef SD As StarData)
        Dim RA, Dec, Parallax As Double
        SunEquatorial(JDE, RA, Dec, Parallax)
        Dim UT As Double = JDE - DeltaT(JDE) / 86400
        Dim H As Double = Sidereal(UT) - TP.nLongitude - RA
        SD.RightAscension = RA
        SD.Declination = Dec
        SD.Azimuth = Azimuth(H, Dec, TP.nLatitude)
        SD.Altitude = Altitude(H, Dec, TP.nLatitude)
    End Sub
    ''' <summary>
    ''' UT moment of the equinox or solstice. Season counts from Nisan (0 March equinox, 1 June
    ''' solstice, 2 September equinox, 3 December solstice) of the civil year Year. A Hebrew year
    ''' (above 4000, far beyond any civil year) counts the seasons from Tishrei instead (0 the
    ''' September equinox at its start, 1 December, 2 March, 3 June). The moment is the same
    ''' everywhere; TP is not needed for it.
    ''' </summary>
    Public Function TkufaReal(ByVal Year As Integer, ByVal Season As Int16, ByVal TP As PlaceProperties) As Double
        Dim CivilYear As Integer = Year
        Dim Kind As Integer = Season
        If Year > 4000 Then
            Kind = (Season + 2) Mod 4
            CivilYear = Year - 3761
            If Season >= 2 Then CivilYear += 1
        End If
        ' Mean moment, corrected by the periodic terms of the Earth's motion.
        Dim Y As Double = (CivilYear - 2000) / 1000
        Dim JDE0 As Double
        Select Case Kind
            Case 0 : JDE0 = 2451623.80984 + 365242.37404 * Y + 0.05169 * Y ^ 2 - 0.00411 * Y ^ 3 - 0.00057 * Y ^ 4
            Case 1 : JDE0 = 2451716.56767 + 365241.62603 * Y + 0.00325 * Y ^ 2 + 0.00888 * Y ^ 3 - 0.0003 * Y ^ 4
            Case 2 : JDE0 = 2451810.21715 + 365242.01767 * Y - 0.11575 * Y ^ 2 + 0.00337 * Y ^ 3 + 0.00078 * Y ^ 4
            Case Else : JDE0 = 2451900.05952 + 365242.74049 * Y - 0.06223 * Y ^ 2 - 0.00823 * Y ^ 3 + 0.00032 * Y ^ 4
        End Select
        Dim T As Double = (JDE0 - 2451545.0) / 36525
        Dim W As Double = 35999.373 * T - 2.47
        Dim DLambda As Double = 1 + 0.0334 * Cosine(W) + 0.0007 * Cosine(2 * W)
        Dim A() As Double = {485, 203, 199, 182, 156, 136, 77, 74, 70, 58, 52, 50, 45, 44, 29, 18, 17, 16, 14, 12, 12, 12, 9, 8}
        Dim B() As Double = {324.96, 337.23, 342.08, 27.85, 73.14, 171.52, 222.54, 296.72, 243.58, 119.81, 297.17, 21.02, 247.54, 325.15, 60.93, 155.12, 288.79, 198.04, 199.76, 95.39, 287.11, 320.81, 227.73, 15.45}
        Dim C() As Double = {1934.136, 32964.467, 20.186, 445267.112, 45036.886, 22518.443, 65928.934, 3034.906, 9037.513, 33718.147, 150.678, 2281.226, 29929.562, 31555.956, 4443.417, 67555.328, 4562.452, 62894.029, 31436.921, 14577.848, 31931.756, 34777.259, 1222.114, 16859.074}
        Dim S As Double = 0
        For i As Integer = 0 To A.Length - 1
            S += A(i) * Cosine(B(i) + C(i) * T)
        Next
        Dim JDE As Double = JDE0 + 0.00001 * S / DLambda
        Return JDE - DeltaT(JDE) / 86400
    End Function
#End Region

#Region "Moon"
    ' Periodic terms of the Moon's longitude and distance: multiples of D, M, M', F, then the
    ' longitude term in 0.000001 degree and the distance term in 0.001 km.
    Private ReadOnly MoonLR(,) As Integer = {
        {0, 0, 1, 0, 6288774, -20905355}, {2, 0, -1, 0, 1274027, -3699111}, {2, 0, 0, 0, 658314, -2955968},
        {0, 0, 2, 0, 213618, -569925}, {0, 1, 0, 0, -185116, 48888}, {0, 0, 0, 2, -114332, -3149},
        {2, 0, -2, 0, 58793, 246158}, {2, -1, -1, 0, 57066, -152138}, {2, 0, 1, 0, 53322, -170733},
        {2, -1, 0, 0, 45758, -204586}, {0, 1, -1, 0, -40923, -129620}, {1, 0, 0, 0, -34720, 108743},
        {0, 1, 1, 0, -30383, 104755}, {2, 0, 0, -2, 15327, 10321}, {0, 0, 1, 2, -12528, 0},
        {0, 0, 1, -2, 10980, 79661}, {4, 0, -1, 0, 10675, -34782}, {0, 0, 3, 0, 10034, -23210},
        {4, 0, -2, 0, 8548, -21636}, {2, 1, -1, 0, -7888, 24208}, {2, 1, 0, 0, -6766, 30824},
        {1, 0, -1, 0, -5163, -8379}, {1, 1, 0, 0, 4987, -16675}, {2, -1, 1, 0, 4036, -12831},
        {2, 0, 2, 0, 3994, -10445}, {4, 0, 0, 0, 3861, -11650}, {2, 0, -3, 0, 3665, 14403},
        {0, 1, -2, 0, -2689, -7003}, {2, 0, -1, 2, -2602, 0}, {2, -1, -2, 0, 2390, 10056},
        {1, 0, 1, 0, -2348, 6322}, {2, -2, 0, 0, 2236, -9884}, {0, 1, 2, 0, -2120, 5751},
        {0, 2, 0, 0, -2069, 0}, {2, -2, -1, 0, 2048, -4950}, {2, 0, 1, -2, -1773, 4130},
        {2, 0, 0, 2, -1595, 0}, {4, -1, -1, 0, 1215, -3958}, {0, 0, 2, 2, -1110, 0},
        {3, 0, -1, 0, -892, 3258}, {2, 1, 1, 0, -810, 2616}, {4, -1, -2, 0, 759, -1897},
        {0, 2, -1, 0, -713, -2117}, {2, 2, -1, 0, -700, 2354}, {2, 1, -2, 0, 691, 0},
        {2, -1, 0, -2, 596, 0}, {4, 0, 1, 0, 549, -1423}, {0, 0, 4, 0, 537, -1117},
        {4, -1, 0, 0, 520, -1571}, {1, 0, -2, 0, -487, -1739}, {2, 1, 0, -2, -399, 0},
        {0, 0, 2, -2, -381, -4421}, {1, 1, 1, 0, 351, 0}, {3, 0, -2, 0, -340, 0},
        {4, 0, -3, 0, 330, 0}, {2, -1, 2, 0, 327, 0}, {0, 2, 1, 0, -323, 1165},
        {1, 1, -1, 0, 299, 0}, {2, 0, 3, 0, 294, 0}, {2, 0, -1, -2, 0, 8752}}
    ' Periodic terms of the Moon's latitude: multiples of D, M, M', F and the term in 0.000001
    ' degree. The smallest terms are left out.
    Private ReadOnly MoonB(,) As Integer = {
        {0, 0, 0, 1, 5128122}, {0, 0, 1, 1, 280602}, {0, 0, 1, -1, 277693}, {2, 0, 0, -1, 173237},
        {2, 0, -1, 1, 55413}, {2, 0, -1, -1, 46271}, {2, 0, 0, 1, 32573}, {0, 0, 2, 1, 17198},
        {2, 0, 1, -1, 9266}, {0, 0, 2, -1, 8822}, {2, -1, 0, -1, 8216}, {2, 0, -2, -1, 4324},
        {2, 0, 1, 1, 4200}, {2, 1, 0, -1, -3359}, {2, -1, -1, 1, 2463}, {2, -1, 0, 1, 2211},
        {2, -1, -1, -1, 2065}, {0, 1, -1, -1, -1870}, {4, 0, -1, -1, 1828}, {0, 1, 0, 1, -1794},
        {0, 0, 0, 3, -1749}, {0, 1, -1, 1, -1565}, {1, 0, 0, 1, -1491}, {0, 1, 1, 1, -1475},
        {0, 1, 1, -1, -1410}, {0, 1, 0, -1, -1344}, {1, 0, 0, -1, -1335}, {0, 0, 3, 1, 1107},
        {4, 0, 0, -1, 1021}, {4, 0, -1, 1, 833}}

    ' Apparent ecliptic longitude and latitude (degrees) and distance (km) of the Moon at JDE.
    Private Sub MoonEcliptic(ByVal JDE As Double, ByRef Lambda As Double, ByRef Beta As Double, ByRef Distance As Double)
        Dim T As Double = (JDE - 2451545.0) / 36525
        Dim Lm As Double = Degrees360(218.3164477 + 481267.88123421 * T - 0.0015786 * T ^ 2 + T ^ 3 / 538841 - T ^ 4 / 65194000)
        Dim D As Double = Degrees360(297.8501921 + 445267.1114034 * T - 0.0018819 * T ^ 2 + T ^ 3 / 545868 - T ^ 4 / 113065000)
        Dim M As Double = Degrees360(357.5291092 + 35999.0502909 * T - 0.0001536 * T ^ 2 + T ^ 3 / 24490000)
        Dim Mm As Double = Degrees360(134.9633964 + 477198.8675055 * T + 0.0087414 * T ^ 2 + T ^ 3 / 69699 - T ^ 4 / 14712000)
        Dim F As Double = Degrees360(93.272095 + 483202.0175233 * T - 0.0036539 * T ^ 2 - T ^ 3 / 3526000 + T ^ 4 / 863310000)
        Dim A1 As Double = 119.75 + 131.849 * T
        Dim A2 As Double = 53.09 + 479264.29 * T
        Dim A3 As Double = 313.45 + 481266.484 * T
        ' Terms with the Sun's anomaly M shrink with the eccentricity of the Earth's orbit.
        Dim E As Double = 1 - 0.002516 * T - 0.0000074 * T * T
        Dim SumL, SumR, SumB, Arg, Factor As Double
        For i As Integer = 0 To MoonLR.GetLength(0) - 1
            Arg = MoonLR(i, 0) * D + MoonLR(i, 1) * M + MoonLR(i, 2) * Mm + MoonLR(i, 3) * F
            Factor = E ^ Math.Abs(MoonLR(i, 1))
            SumL += MoonLR(i, 4) * Factor * Sine(Arg)
            SumR += MoonLR(i, 5) * Factor * Cosine(Arg)
        Next
        For i As Integer = 0 To MoonB.GetLength(0) - 1
            Arg = MoonB(i, 0) * D + MoonB(i, 1) * M + MoonB(i, 2) * Mm + MoonB(i, 3) * F
            SumB += MoonB(i, 4) * E ^ Math.Abs(MoonB(i, 1)) * Sine(Arg)
        Next
        SumL += 3958 * Sine(A1) + 1962 * Sine(Lm - F) + 318 * Sine(A2)
        SumB += -2235 * Sine(Lm) + 382 * Sine(A3) + 175 * Sine(A1 - F) + 175 * Sine(A1 + F) + 127 * Sine(Lm - Mm) - 115 * Sine(Lm + Mm)
        ' Nutation in longitude, main terms.
        Dim Omega As Double = 125.04452 - 1934.136261 * T
        Dim Ls As Double = 280.4665 + 36000.7698 * T
        Dim DPsi As Double = (-17.2 * Sine(Omega) - 1.32 * Sine(2 * Ls) - 0.23 * Sine(2 * Lm) + 0.21 * Sine(2 * Omega)) / 3600
        Lambda = Degrees360(Lm + SumL / 1000000 + DPsi)
        Beta = SumB / 1000000
        Distance = 385000.56 + SumR / 1000
    End Sub
    ' Apparent right ascension and declination of the Moon at JDE, and its horizontal parallax.
    Private Sub MoonEquatorial(ByVal JDE As Double, ByRef RA As Double, ByRef Dec As Double, ByRef Parallax As Double)
        Dim Lambda, Beta, Distance As Double
        MoonEcliptic(JDE, Lambda, Beta, Distance)
        Dim Eps As Double = Obliquity(JDE)
        RA = ArcTangent2(Sine(Lambda) * Cosine(Eps) - Tangent(Beta) * Sine(Eps), Cosine(Lambda))
        Dec = ArcSine(Sine(Beta) * Cosine(Eps) + Cosine(Beta) * Sine(Eps) * Sine(Lambda))
        Parallax = ArcSine(6378.14 / Distance)
    End Sub
    ''' <summary>
    ''' Equatorial horizontal parallax of the Moon at JDE, in degrees (about 0.9 to 1.0). It is
    ''' the same for every place, so TP is not needed for it.
    ''' </summary>
    Public Function MoonParallax(ByVal JDE As Double, ByVal TP As PlaceProperties) As Double
        Dim Lambda, Beta, Distance As Double
        MoonEcliptic(JDE, Lambda, Beta, Distance)
        Return ArcSine(6378.14 / Distance)
    End Function
    ''' <summary>
    ''' JDE of the true new moon nearest to JD. Kind names the phase; "Molad", the new moon, is
    ''' the only one known, and any other kind gives 1.0E+89.
    ''' </summary>
    Public Function Molad(ByVal JD As Double, ByVal Kind As String) As Double
        If Kind <> "Molad" Then Return NoEvent
        Dim k As Double = Math.Round((JD - 2451550.09766) / 29.530588861)
        Dim T As Double = k / 1236.85
        Dim JDE As Double = 2451550.09766 + 29.530588861 * k + 0.00015437 * T ^ 2 - 0.00000015 * T ^ 3 + 0.00000000073 * T ^ 4
        Dim E As Double = 1 - 0.002516 * T - 0.0000074 * T * T
        Dim M As Double = 2.5534 + 29.1053567 * k - 0.0000014 * T ^ 2 - 0.00000011 * T ^ 3
        Dim Mm As Double = 201.5643 + 385.81693528 * k + 0.0107582 * T ^ 2 + 0.00001238 * T ^ 3 - 0.000000058 * T ^ 4
        Dim F As Double = 160.7108 + 390.67050284 * k - 0.0016118 * T ^ 2 - 0.00000227 * T ^ 3 + 0.000000011 * T ^ 4
        Dim Omega As Double = 124.7746 - 1.56375588 * k + 0.0020672 * T ^ 2 + 0.00000215 * T ^ 3
        JDE += -0.4072 * Sine(Mm) + 0.17241 * E * Sine(M) + 0.01608 * Sine(2 * Mm) + 0.01039 * Sine(2 * F) _
            + 0.00739 * E * Sine(Mm - M) - 0.00514 * E * Sine(Mm + M) + 0.00208 * E * E * Sine(2 * M) _
            - 0.00111 * Sine(Mm - 2 * F) - 0.00057 * Sine(Mm + 2 * F) + 0.00056 * E * Sine(2 * Mm + M) _
            - 0.00042 * Sine(3 * Mm) + 0.00042 * E * Sine(M + 2 * F) + 0.00038 * E * Sine(M - 2 * F) _
            - 0.00024 * E * Sine(2 * Mm - M) - 0.00017 * Sine(Omega) - 0.00007 * Sine(Mm + 2 * M) _
            + 0.00004 * Sine(2 * Mm - 2 * F) + 0.00004 * Sine(3 * M) + 0.00003 * Sine(Mm + M - 2 * F) _
            + 0.00003 * Sine(2 * Mm + 2 * F) - 0.00003 * Sine(Mm + M + 2 * F) + 0.00003 * Sine(Mm - M + 2 * F) _
            - 0.00002 * Sine(Mm - M - 2 * F) - 0.00002 * Sine(3 * Mm + M) + 0.00002 * Sine(4 * Mm)
        ' Planetary arguments.
        JDE += 0.000325 * Sine(299.77 + 0.107408 * k - 0.009173 * T * T) + 0.000165 * Sine(251.88 + 0.016321 * k) _
            + 0.000164 * Sine(251.83 + 26.651886 * k) + 0.000126 * Sine(349.42 + 36.412478 * k) _
            + 0.00011 * Sine(84.66 + 18.206239 * k) + 0.000062 * Sine(141.74 + 53.303771 * k) _
            + 0.00006 * Sine(207.14 + 2.453732 * k) + 0.000056 * Sine(154.84 + 7.30686 * k) _
            + 0.000047 * Sine(34.52 + 27.261239 * k) + 0.000042 * Sine(207.19 + 0.121824 * k) _
            + 0.00004 * Sine(291.34 + 1.844379 * k) + 0.000037 * Sine(161.72 + 24.198154 * k) _
            + 0.000035 * Sine(239.56 + 25.513099 * k) + 0.000023 * Sine(331.55 + 3.592518 * k)
        Return JDE
    End Function
#End Region

#Region "Horizon"
    ''' <summary>
    ''' Azimuth from north through east (0 to 360) for hour angle H, declination Dec and latitude
    ''' Lat.
    ''' </summary>
    Public Function Azimuth(ByVal H As Double, ByVal Dec As Double, ByVal Lat As Double) As Double
        ' The formula gives the azimuth from the south, westward; 180 turns it to north-based.
        Return Degrees360(ArcTangent2(Sine(H), Cosine(H) * Sine(Lat) - Tangent(Dec) * Cosine(Lat)) + 180)
    End Function
    ''' <summary>
    ''' Altitude above the horizon for hour angle H, declination Dec and latitude Lat.
    ''' </summary>
    Public Function Altitude(ByVal H As Double, ByVal Dec As Double, ByVal Lat As Double) As Double
        Return ArcSine(Sine(Lat) * Sine(Dec) + Cosine(Lat) * Cosine(Dec) * Cosine(H))
    End Function
    ''' <summary>
    ''' Turns Minutes before sunrise (or after sunset) into the Sun's altitude at that moment, on
    ''' the equinox day at latitude Lat, sunrise being the moment of altitude RiseAltitude. 72
    ''' minutes with -0.833 at latitude 32 give about -16.
    ''' </summary>
    Public Function MinuteToDeg(ByVal Minutes As Double, ByVal RiseAltitude As Double, ByVal Lat As Double) As Double
        ' At the equinox the declination is 0, so sin(altitude) = cos(Lat) cos(H).
        Dim CosH0 As Double = Sine(RiseAltitude) / Cosine(Lat)
        Dim H0 As Double = Math.Acos(Math.Max(-1, Math.Min(1, CosH0))) * 180 / Math.PI
        ' The hour angle grows by 15 degrees an hour, 0.25 a minute.
        Return ArcSine(Cosine(Lat) * Cosine(H0 + Minutes * 0.25))
    End Function

    ' Right ascension, declination and horizontal parallax of "Sun" or "Moon" at the moment UT.
    Private Sub BodyEquatorial(ByVal UT As Double, ByVal Body As String, ByRef RA As Double, ByRef Dec As Double, ByRef Parallax As Double)
        Dim JDE As Double = UT + DeltaT(UT) / 86400
        If Body = "Moon" Then
            MoonEquatorial(JDE, RA, Dec, Parallax)
        Else
            SunEquatorial(JDE, RA, Dec, Parallax)
        End If
    End Sub
    ' Geocentric altitude of the body at UT seen from TP, compared with the altitudes callers
    ' give (which already hold refraction, the Sun's radius or the Moon's parallax).
    Private Function BodyAltitude(ByVal UT As Double, ByVal TP As PlaceProperties, ByVal Body As String) As Double
        Dim RA, Dec, Parallax As Double
        BodyEquatorial(UT, Body, RA, Dec, Parallax)
        Return Altitude(Sidereal(UT) - TP.nLongitude - RA, Dec, TP.nLatitude)
    End Function
    ' Hour angle of the body at UT seen from TP, -180 to 180. With Topocentric set, the right
    ' ascension is moved by the parallax of the place (its latitude and height).
    Private Function BodyHourAngle(ByVal UT As Double, ByVal TP As PlaceProperties, ByVal Body As String, ByVal Topocentric As Boolean) As Double
        Dim RA, Dec, Parallax As Double
        BodyEquatorial(UT, Body, RA, Dec, Parallax)
        Dim H As Double = Sidereal(UT) - TP.nLongitude - RA
        If Topocentric Then
            Dim U As Double = ArcTangent(0.99664719 * Tangent(TP.nLatitude))
            Dim RhoCos As Double = Cosine(U) + TP.iHeight / 6378140 * Cosine(TP.nLatitude)
            Dim DeltaRA As Double = Math.Atan2(-RhoCos * Sine(Parallax) * Sine(H), Cosine(Dec) - RhoCos * Sine(Parallax) * Cosine(H)) * 180 / Math.PI
            H -= DeltaRA
        End If
        Return Degrees180(H)
    End Function
    ' UT of local midnight that begins the day of JD at TP (time zone plus summer offset).
    Private Function LocalDayStart(ByVal JD As Double, ByVal TP As PlaceProperties) As Double
        Dim Zone As Double = (TP.nTimeZone + TP.nSummer) / 24
        Return Math.Floor(JD + 0.5 + Zone) - 0.5 - Zone
    End Function

    ''' <summary>
    ''' UT (JD) at which the "Sun" or "Moon" reaches altitude SetOrRiseAltitude, "Rising" or
    ''' "Setting", on the local day of JD at TP; 1.0E+89 when it does not happen that day. The
    ''' day is searched hour by hour and the crossing is then halved down to well under a second.
    ''' </summary>
    Public Function Set_Rise_JD(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal Body As String, ByVal SetOrRiseAltitude As Double, ByVal RiseOrSet As String) As Double
        Dim Rising As Boolean = (RiseOrSet = "Rising")
        Dim T0 As Double = LocalDayStart(JD, TP)
        Dim F0 As Double = BodyAltitude(T0, TP, Body) - SetOrRiseAltitude
        Dim T1, F1, TMid, FMid As Double
        For Hour As Integer = 1 To 24
            T1 = T0 + 1 / 24
            F1 = BodyAltitude(T1, TP, Body) - SetOrRiseAltitude
            If (Rising And F0 < 0 And F1 >= 0) Or (Not Rising And F0 >= 0 And F1 < 0) Then
                For i As Integer = 1 To 22
                    TMid = (T0 + T1) / 2
                    FMid = BodyAltitude(TMid, TP, Body) - SetOrRiseAltitude
                    If (FMid < 0) = (F0 < 0) Then
                        T0 = TMid : F0 = FMid
                    Else
                        T1 = TMid
                    End If
                Next
                Return (T0 + T1) / 2
            End If
            T0 = T1 : F0 = F1
        Next
        Return NoEvent
    End Function
    ''' <summary>
    ''' UT (JD) of the upper transit (the meridian passage) of the "Sun" or "Moon" on the local day
    ''' of JD at TP; 1.0E+89 when there is none that day (the Moon skips a day about once a
    ''' month). Topocentric takes the place's parallax into the right ascension; at the meridian
    ''' that shift is nearly nil, so the time moves by well under a second.
    ''' </summary>
    Public Function Transit_JD(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal Body As String, ByVal Topocentric As Boolean) As Double
        Dim T0 As Double = LocalDayStart(JD, TP)
        Dim F0 As Double = BodyHourAngle(T0, TP, Body, Topocentric)
        Dim T1, F1, TMid, FMid As Double
        For Hour As Integer = 1 To 24
            T1 = T0 + 1 / 24
            F1 = BodyHourAngle(T1, TP, Body, Topocentric)
            ' The hour angle grows about 15 degrees an hour; a jump from +180 to -180 is no transit.
            If F0 < 0 And F1 >= 0 And F1 - F0 < 90 Then
                For i As Integer = 1 To 22
                    TMid = (T0 + T1) / 2
                    FMid = BodyHourAngle(TMid, TP, Body, Topocentric)
                    If FMid < 0 Then
                        T0 = TMid
                    Else
                        T1 = TMid
                    End If
                Next
                Return (T0 + T1) / 2
            End If
            T0 = T1 : F0 = F1
        Next
        Return NoEvent
    End Function
#End Region
End Module
