Imports System.Drawing
Imports System.Globalization
Imports System.Resources
Imports BenjaminSchroeter.GeoNames
Imports EXIFeditor

''' <summary>The geotagger: GPX tracks (start, end, length, time zone, match by time), the weather picture, sunrise and sunset.</summary>
Public Class GeotaggerTests

    ''' <summary>A GPX 1.1 file in a temp folder; each track is a name and points (lat, lon, UTC time or "" for none).</summary>
    Private Shared Function WriteGpx(ParamArray tracks As Object()) As String
        Dim x As XNamespace = "http://www.topografix.com/GPX/1/1"
        Dim gpx As New XElement(x + "gpx", New XAttribute("version", "1.1"))
        For i As Integer = 0 To tracks.Length - 1 Step 2
            Dim seg As New XElement(x + "trkseg")
            For Each p As String() In DirectCast(tracks(i + 1), String()())
                Dim pt As New XElement(x + "trkpt", New XAttribute("lat", p(0)), New XAttribute("lon", p(1)), New XElement(x + "ele", "250.5"))
                If p(2) <> "" Then pt.Add(New XElement(x + "time", p(2)))
                seg.Add(pt)
            Next
            gpx.Add(New XElement(x + "trk", New XElement(x + "name", tracks(i)), seg))
        Next
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".gpx")
        gpx.Save(fn)
        Return fn
    End Function

    ''' <summary>Two tracks on 2024-06-01: along the equator (a point without time among them), and Vincenty's Flinders Peak to Buninyong line.</summary>
    Private Shared Function TwoTracksFile() As String
        Return WriteGpx("Equator", New String()() {
                            New String() {"0", "10.00", "2024-06-01T10:00:00Z"}, New String() {"0", "10.01", "2024-06-01T10:05:00Z"},
                            New String() {"0", "10.015", ""}, New String() {"0", "10.02", "2024-06-01T10:10:00Z"}},
                        "Flinders Peak", New String()() {
                            New String() {"-37.95103341666667", "144.42486788888889", "2024-06-01T12:00:00Z"},
                            New String() {"-37.65282113888889", "143.92649552777778", "2024-06-01T12:30:00Z"}})
    End Function

    ''' <summary>Without a custom time zone the program adds the machine's offset to the UTC times.</summary>
    Private Shared Function Local(t As Date) As Date
        Return t.Add(TimeZone.CurrentTimeZone.GetUtcOffset(t))
    End Function

    <Fact>
    Public Sub TracksAreReadWithStartEndAndGeodesicLength()
        Dim fn = TwoTracksFile()
        Dim g As New GPXUtilClass
        g.AddGPX(fn)
        Dim tracks = g(fn)
        Assert.Equal(2, tracks.Count)
        Dim eq = DirectCast(tracks("Equator"), GPXUtilClass.GPXTrack)
        Dim fb = DirectCast(tracks("Flinders Peak"), GPXUtilClass.GPXTrack)
        ' the point without time is dropped, the rest of the segment kept
        Assert.Equal(3, eq.TrackPoints.Count)
        Assert.Equal(2, fb.TrackPoints.Count)
        Assert.Equal(250.5D, DirectCast(fb.TrackPoints(1), GPXUtilClass.GPXTrkPoint).Altitude)
        Assert.Equal(Local(#6/1/2024 10:00:00 AM#), g.TrackStartDate(eq))
        Assert.Equal(Local(#6/1/2024 10:10:00 AM#), g.TrackEndDate(eq))
        Assert.Equal(Local(#6/1/2024 12:00:00 PM#), g.TrackStartDate(fb))
        ' the file's span covers all its tracks
        Assert.Equal(Local(#6/1/2024 10:00:00 AM#), g.TrackStartDate(fn))
        Assert.Equal(Local(#6/1/2024 12:30:00 PM#), g.TrackEndDate(fn))
        ' on the equator the geodesic is the arc a * 0.02°; Vincenty's own test line is 54972.271 m
        Assert.Equal(6378137 * 0.02 * Math.PI / 180, g.GetTrackLength(eq), 2)
        Assert.Equal(54972.271, g.GetTrackLength(fb), 2)
        Assert.Equal(6378137 * 0.02 * Math.PI / 180 + 54972.271, g.GetTrackLength(fn), 2)
        ' tracks without a name (GPX allows it) are read, and so is the one after them; the same file
        ' opened again is read again in its place
        Dim unnamed = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".gpx")
        Call <gpx xmlns="http://www.topografix.com/GPX/1/1" version="1.1">
                 <trk><trkseg><trkpt lat="50.10" lon="14.26"><ele>1</ele><time>2024-06-02T08:00:00Z</time></trkpt></trkseg></trk>
                 <trk><trkseg><trkpt lat="50.15" lon="14.30"><ele>1</ele><time>2024-06-02T08:30:00Z</time></trkpt></trkseg></trk>
                 <trk><name>Walk</name><trkseg><trkpt lat="50.20" lon="14.36"><ele>1</ele><time>2024-06-02T09:00:00Z</time></trkpt></trkseg></trk>
             </gpx>.Save(unnamed)
        g.AddGPX(unnamed)
        g.AddGPX(unnamed)
        Assert.Equal({"", " (2)", "Walk"}, g(unnamed).Keys.Cast(Of String).OrderBy(Function(k) k))
    End Sub

    <Fact>
    Public Sub CustomTimeZoneFromTheOptionsShiftsThePoints()
        ' 001 has an EXIFeditor.My.MySettings too, so 002's settings are reached through its assembly
        Dim s As Object = GetType(GPXUtilClass).Assembly.GetType("EXIFeditor.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim custom = s.geotagger_gpx_timezone_custom, id = s.geotagger_gpx_timezoneID, dst = s.geotagger_gpx_timezone_dst
        Try
            If funkce.MDXML Is Nothing Then
                funkce.MDXML = New MDXMLclass
                funkce.MDXML.LoadData()
            End If
            ' (GMT+05:30) Mumbai with daylight saving, as the options dialog saves it
            s.geotagger_gpx_timezone_custom = True
            s.geotagger_gpx_timezoneID = 23
            s.geotagger_gpx_timezone_dst = True
            ' as the geotagger reloads its files (ReloadGPX)
            Dim fn = TwoTracksFile()
            Dim g As New GPXUtilClass
            g.CustomTimezone = s.geotagger_gpx_timezone_custom
            g.CustomTimezoneDSTactive = s.geotagger_gpx_timezone_dst
            g.CustomTimeZoneOffset = funkce.GetTimezoneOffset(Date.MinValue)
            g.AddGPX(fn)
            Assert.Equal(#6/1/2024 4:30:00 PM#, g.TrackStartDate(fn))
            Assert.Equal(#6/1/2024 7:00:00 PM#, g.TrackEndDate(fn))
            Assert.Equal(#6/1/2024 4:35:00 PM#, DirectCast(DirectCast(g(fn)("Equator"), GPXUtilClass.GPXTrack).TrackPoints(1), GPXUtilClass.GPXTrkPoint).Datum)
        Finally
            s.geotagger_gpx_timezone_custom = custom
            s.geotagger_gpx_timezoneID = id
            s.geotagger_gpx_timezone_dst = dst
        End Try
    End Sub

    <Fact>
    Public Sub PhotoTimeFindsItsFileAndTheNearestPoint()
        Dim f1 = TwoTracksFile()
        Dim f2 = WriteGpx("Prague", New String()() {
                              New String() {"50.10", "14.26", "2024-06-02T08:00:00Z"}, New String() {"50.11", "14.27", "2024-06-02T08:04:00Z"},
                              New String() {"50.12", "14.28", "2024-06-02T08:08:00Z"}})
        Dim g As New GPXUtilClass
        g.AddGPX(f1)
        g.AddGPX(f2)
        g.AddGPX(WriteGpx())  ' a file with no tracks, added last
        ' as the auto-assign does: the file whose span holds the photo's time, then its nearest point
        Dim photo = Local(#6/2/2024 8:05:00 AM#)
        Assert.Equal(f2, g.isInInterval(photo))
        Dim c = g.GetCoordsByTime(g.isInInterval(photo), photo)
        Assert.Equal(50.11D, c.Latitude)
        Assert.Equal(14.27D, c.Longitude)
        Assert.Equal(250.5D, c.Altitude)
        photo = Local(#6/1/2024 12:03:00 PM#)
        Assert.Equal(f1, g.isInInterval(photo))
        Assert.Equal(-37.95103341666667, CDbl(g.GetCoordsByTime(f1, photo).Latitude), 10)
        ' inside the file's span but farther than geotagger_search_interval (5 min) from any point: no position
        photo = Local(#6/1/2024 11:00:00 AM#)
        Assert.Equal(f1, g.isInInterval(photo))
        Assert.Equal(0D, g.GetCoordsByTime(f1, photo).Latitude)
        Assert.Equal("", g.isInInterval(Local(#6/3/2024 8:05:00 AM#)))
        ' points 0.7 and 0.8 minutes from the photo: the nearer one
        Dim f3 = WriteGpx("Sparse", New String()() {New String() {"1", "1", "2024-06-04T10:00:00Z"}, New String() {"2", "2", "2024-06-04T10:01:30Z"}})
        g.AddGPX(f3)
        Assert.Equal(1D, g.GetCoordsByTime(f3, Local(#6/4/2024 10:00:42 AM#)).Latitude)
    End Sub

    <Fact>
    Public Sub TrackWithTwoSegmentsKeepsThePointsOfBoth()
        ' a recording paused and resumed: one track, two trkseg
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".gpx")
        Call <gpx xmlns="http://www.topografix.com/GPX/1/1" version="1.1">
                 <trk><name>Walk</name>
                     <trkseg>
                         <trkpt lat="50.10" lon="14.26"><ele>250.5</ele><time>2024-06-02T08:00:00Z</time></trkpt>
                         <trkpt lat="50.11" lon="14.27"><ele>250.5</ele><time>2024-06-02T08:04:00Z</time></trkpt>
                     </trkseg>
                     <trkseg>
                         <trkpt lat="50.20" lon="14.36"><ele>250.5</ele><time>2024-06-02T09:00:00Z</time></trkpt>
                         <trkpt lat="50.21" lon="14.37"><ele>250.5</ele><time>2024-06-02T09:04:00Z</time></trkpt>
                     </trkseg>
                 </trk>
             </gpx>.Save(fn)
        Dim g As New GPXUtilClass
        g.AddGPX(fn)
        Assert.Equal(4, DirectCast(g(fn)("Walk"), GPXUtilClass.GPXTrack).TrackPoints.Count)
        ' as the auto-assign does, for a photo taken during the first segment
        Dim photo = Local(#6/2/2024 8:05:00 AM#)
        Assert.Equal(fn, g.isInInterval(photo))
        Dim c = g.GetCoordsByTime(g.isInInterval(photo), photo)
        Assert.Equal(50.11D, c.Latitude)
        Assert.Equal(14.27D, c.Longitude)
    End Sub

    ''' <summary>Names each picture by its resource name, since the weather pictures are all the same blank placeholder.</summary>
    Private Class NamedResources
        Inherits ResourceManager
        Public Overrides Function GetObject(name As String, culture As CultureInfo) As Object
            Return New Bitmap(1, 1) With {.Tag = name}
        End Function
    End Class

    <Fact>
    Public Sub WeatherPictureFollowsCloudsAndDayOrNight()
        ' the resource getter makes a new Bitmap on every call, so the picture is known by the name it was asked for
        Assert.NotSame(EXIFeditor.My.Resources.w_jasno, EXIFeditor.My.Resources.w_jasno)
        Dim field = GetType(EXIFeditor.My.Resources.Resources).GetField("resourceMan", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim saved = EXIFeditor.My.Resources.Resources.ResourceManager
        field.SetValue(Nothing, New NamedResources)
        Try
            ' on the equator, at the longitude where the sun is now at noon (day) or at midnight (night)
            Dim utc = Date.UtcNow
            Dim noonLon = ((12 - utc.TimeOfDay.TotalHours) * 15 + 540) Mod 360 - 180
            Dim Picture = Function(lon As Double, clouds As String) As String
                              Dim w As New WeatherObservation With {.Latitude = 0, .Longitude = lon, .ObservationTime = utc, .Clouds = clouds}
                              Return CStr(New WeatherMETAR(w).RenderWeatherPicture().Tag)
                          End Function
            Assert.Equal("w_jasno", Picture(noonLon, "clear sky"))
            Assert.Equal("w_hodne_mraku", Picture(noonLon, "Broken Clouds"))
            Assert.Equal("w_NA", Picture(noonLon, "n/a"))
            Assert.Equal("w_zatazeno_n", Picture((noonLon + 360) Mod 360 - 180, "overcast"))
            Assert.Equal("w_polojasno_n", Picture((noonLon + 360) Mod 360 - 180, "few clouds"))
            Assert.Equal("w_NA", New WeatherMETAR(Nothing).RenderWeatherPicture().Tag)
        Finally
            field.SetValue(Nothing, saved)
        End Try
        Assert.Equal("SW", New WeatherMETAR(New WeatherObservation With {.WindDirection = 240}).GetWindDirString())
        Assert.Equal("N", New WeatherMETAR(New WeatherObservation With {.WindDirection = 350}).GetWindDirString())
        ' with the weather switched on, the map page the geotagger writes puts up the weather icon
        Using gt As New geotagger
            Dim page = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".htm")
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(geotagger).GetField("tmp_file", flags).SetValue(gt, page)
            GetType(geotagger).GetField("ShowWeather", flags).SetValue(gt, True)
            GetType(geotagger).GetMethod("CreateAndLoadHTML", flags).Invoke(gt, {New funkce.Coordinate, False})
            Assert.Contains("  showWeather();", File.ReadAllText(page))
        End Using
    End Sub

    <Fact>
    Public Sub SunriseAndSunsetAreUtcTimesOfThatDay()
        Dim rise, noon, sunset As Date
        ' London at midsummer 2024: 03:43 and 20:21 UTC
        Call New SunriseAndSunset().CalculateSolarTimes(51.5074, -0.1278, #6/21/2024 12:00:00 PM#, rise, noon, sunset)
        Assert.InRange(rise, #6/21/2024 3:41:00 AM#, #6/21/2024 3:45:00 AM#)
        Assert.InRange(sunset, #6/21/2024 8:19:00 PM#, #6/21/2024 8:23:00 PM#)
        ' Sydney's morning of 21 June is the evening of 20 June UTC: sunrise 21:00 UTC on 20 June, sunset 06:54 UTC
        Call New SunriseAndSunset().CalculateSolarTimes(-33.8688, 151.2093, #6/20/2024 10:00:00 PM#, rise, noon, sunset)
        Assert.InRange(rise, #6/20/2024 8:58:00 PM#, #6/20/2024 9:02:00 PM#)
        Assert.InRange(sunset, #6/21/2024 6:52:00 AM#, #6/21/2024 6:56:00 AM#)
    End Sub
End Class
