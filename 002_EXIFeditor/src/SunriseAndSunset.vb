''' <summary>
''' Sunrise, solar noon and sunset for a place and day, from the NOAA solar equations (Meeus).
''' All three results are UTC, for the day the given time falls on at the place (local solar
''' date, from the longitude). Latitude is positive north, longitude positive east.
''' </summary>
Public Class SunriseAndSunset

    ''' <summary>
    ''' Zenith of the sun's centre at sunrise and sunset: 90° plus refraction and the sun's radius.
    ''' </summary>
    Private Const SunriseZenith As Double = 90.833

    Public Sub CalculateSolarTimes(ByVal lat As Double, ByVal lon As Double, ByVal time As DateTime, ByRef sunrise As DateTime, ByRef solarNoon As DateTime, ByRef sunset As DateTime)
        Dim den As Date
        Dim jd0 As Double
        Dim noonMin As Double, riseMin As Double, setMin As Double

        ' Local times are taken to UTC; unspecified ones (as weather stations report) count as UTC.
        If time.Kind = DateTimeKind.Local Then time = time.ToUniversalTime
        den = time.AddHours(lon / 15).Date
        jd0 = JulianDay(den)

        ' Each event is computed at a first guess of its own time, then once more at the result.
        noonMin = 720 - 4 * lon
        noonMin = SolarNoonMinutes(jd0, noonMin, lon)
        noonMin = SolarNoonMinutes(jd0, noonMin, lon)
        riseMin = EventMinutes(jd0, EventMinutes(jd0, noonMin, lat, lon, -1), lat, lon, -1)
        setMin = EventMinutes(jd0, EventMinutes(jd0, noonMin, lat, lon, 1), lat, lon, 1)

        den = DateTime.SpecifyKind(den, DateTimeKind.Utc)
        solarNoon = den.AddMinutes(noonMin)
        sunrise = den.AddMinutes(riseMin)
        sunset = den.AddMinutes(setMin)
    End Sub

    ''' <summary>
    ''' Julian day at 0:00 UTC of the given date.
    ''' </summary>
    Private Shared Function JulianDay(ByVal d As Date) As Double
        Return d.Date.Subtract(New Date(2000, 1, 1, 12, 0, 0)).TotalDays + 2451545.0
    End Function

    ''' <summary>
    ''' Solar noon in minutes after 0:00 UTC, with the equation of time taken at minute m.
    ''' </summary>
    Private Shared Function SolarNoonMinutes(ByVal jd0 As Double, ByVal m As Double, ByVal lon As Double) As Double
        Dim eqTime As Double, decl As Double
        SunPosition(jd0 + m / 1440, eqTime, decl)
        Return 720 - 4 * lon - eqTime
    End Function

    ''' <summary>
    ''' Sunrise (sign -1) or sunset (sign 1) in minutes after 0:00 UTC, with the sun's position
    ''' taken at minute m. Where the sun stays up (or down) all day, the hour angle is clamped, so
    ''' sunrise and sunset lie 12 hours from noon (or both at noon).
    ''' </summary>
    Private Shared Function EventMinutes(ByVal jd0 As Double, ByVal m As Double, ByVal lat As Double, ByVal lon As Double, ByVal sign As Integer) As Double
        Dim eqTime As Double, decl As Double, cosHA As Double
        SunPosition(jd0 + m / 1440, eqTime, decl)
        cosHA = Math.Cos(Rad(SunriseZenith)) / (Math.Cos(Rad(lat)) * Math.Cos(Rad(decl))) - Math.Tan(Rad(lat)) * Math.Tan(Rad(decl))
        cosHA = Math.Max(-1, Math.Min(1, cosHA))
        Return 720 - 4 * lon - eqTime + sign * 4 * Deg(Math.Acos(cosHA))
    End Function

    ''' <summary>
    ''' Equation of time (minutes) and the sun's declination (degrees) at Julian day jd.
    ''' </summary>
    Private Shared Sub SunPosition(ByVal jd As Double, ByRef eqTime As Double, ByRef decl As Double)
        Dim t As Double = (jd - 2451545.0) / 36525.0
        Dim l0 As Double = (280.46646 + t * (36000.76983 + t * 0.0003032)) Mod 360
        Dim m As Double = 357.52911 + t * (35999.05029 - 0.0001537 * t)
        Dim e As Double = 0.016708634 - t * (0.000042037 + 0.0000001267 * t)
        Dim c As Double = Math.Sin(Rad(m)) * (1.914602 - t * (0.004817 + 0.000014 * t)) + Math.Sin(Rad(2 * m)) * (0.019993 - 0.000101 * t) + Math.Sin(Rad(3 * m)) * 0.000289
        Dim omega As Double = 125.04 - 1934.136 * t
        Dim lambda As Double = l0 + c - 0.00569 - 0.00478 * Math.Sin(Rad(omega))
        Dim eps0 As Double = 23 + (26 + (21.448 - t * (46.815 + t * (0.00059 - t * 0.001813))) / 60) / 60
        Dim eps As Double = eps0 + 0.00256 * Math.Cos(Rad(omega))
        Dim y As Double = Math.Tan(Rad(eps / 2)) ^ 2

        decl = Deg(Math.Asin(Math.Sin(Rad(eps)) * Math.Sin(Rad(lambda))))
        eqTime = 4 * Deg(y * Math.Sin(2 * Rad(l0)) - 2 * e * Math.Sin(Rad(m)) + 4 * e * y * Math.Sin(Rad(m)) * Math.Cos(2 * Rad(l0)) _
                         - 0.5 * y * y * Math.Sin(4 * Rad(l0)) - 1.25 * e * e * Math.Sin(2 * Rad(m)))
    End Sub

    Private Shared Function Rad(ByVal d As Double) As Double
        Return d * Math.PI / 180
    End Function

    Private Shared Function Deg(ByVal r As Double) As Double
        Return r * 180 / Math.PI
    End Function
End Class
