' Stand-in for the BenjaminSchroeter.GeoNames client of the geonames.org web service, which cannot be reached
' here. It answers from the data file geonames.xml shipped beside this library: the nearest place, the nearest
' weather station's observation and an elevation estimated from the places around, all by great-circle distance.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

Namespace BenjaminSchroeter.GeoNames

    Public Enum GeoNamesDataStyle
        Full
    End Enum

    Public Enum ElevationModel
        SRTM3 = 1
    End Enum

    ''' <summary>A place; Distance is in km from the point asked about.</summary>
    Public Class Geoname
        Public Property Id As Integer
        Public Property Name As String
        Public Property CountryName As String
        Public Property AdminName1 As String
        Public Property Distance As Double
    End Class

    ''' <summary>A weather station's observation: temperature in °C, humidity in %, wind in knots and degrees, pressure in hPa.</summary>
    Public Class WeatherObservation
        Public Property StationName As String
        Public Property Latitude As Double
        Public Property Longitude As Double
        Public Property ObservationTime As DateTime
        Public Property Temperature As Double
        Public Property Humidity As Integer
        Public Property WindSpeed As Double
        Public Property WindDirection As Double
        Public Property HectoPascAltimeter As Double
        Public Property Clouds As String
        Public Property WeatherCondition As String
    End Class

    ''' <summary>Declared by the callers only.</summary>
    Public Class WikipediaArticle
    End Class

    Public Class GeoNamesOrgWebservice

        Private Const PlaceReachKm As Double = 300
        Private Const WeatherReachKm As Double = 500
        Private Shared mData As XElement

        ''' <summary>The nearest place of the data within reach.</summary>
        Public Shared Function FindNearby(lat As Double, lng As Double, style As GeoNamesDataStyle) As Geoname
            Dim p As XElement = Nearest("place", lat, lng, PlaceReachKm)
            Return New Geoname With {.Id = CInt(p.@id), .Name = p.@name, .CountryName = p.@country, .AdminName1 = p.@admin1,
                                     .Distance = Math.Round(DistanceKm(lat, lng, p), 3)}
        End Function

        ''' <summary>The observation of the nearest weather station within reach.</summary>
        Public Shared Function FindNearbyWeather(lat As Double, lng As Double) As WeatherObservation
            Dim s As XElement = Nearest("station", lat, lng, WeatherReachKm)
            Return New WeatherObservation With {.StationName = s.@name, .Latitude = Num(s.@lat), .Longitude = Num(s.@lng),
                .ObservationTime = DateTime.Parse(s.@time, CultureInfo.InvariantCulture), .Temperature = Num(s.@temperature),
                .Humidity = CInt(s.@humidity), .WindSpeed = Num(s.@windSpeed), .WindDirection = Num(s.@windDirection),
                .HectoPascAltimeter = Num(s.@hPa), .Clouds = s.@clouds, .WeatherCondition = s.@condition}
        End Function

        ''' <summary>Elevation in metres: inverse-distance-weighted from the places within reach (a place's own height on it).</summary>
        Public Shared Function GetElevation(lat As Double, lng As Double, model As ElevationModel) As Integer
            Dim sum As Double = 0, weights As Double = 0
            For Each p As XElement In Data().Elements("place")
                Dim d As Double = DistanceKm(lat, lng, p)
                If d < 0.01 Then Return CInt(p.@elevation)
                If d > PlaceReachKm Then Continue For
                sum += Num(p.@elevation) / (d * d)
                weights += 1 / (d * d)
            Next
            If weights = 0 Then Throw Status("no elevation data within reach", 15)
            Return CInt(Math.Round(sum / weights))
        End Function

        Private Shared Function Nearest(kind As String, lat As Double, lng As Double, reachKm As Double) As XElement
            Dim best As XElement = Nothing
            Dim bestKm As Double = reachKm
            For Each e As XElement In Data().Elements(kind)
                Dim d As Double = DistanceKm(lat, lng, e)
                If d <= bestKm Then best = e : bestKm = d
            Next
            If best Is Nothing Then Throw Status(String.Format(CultureInfo.InvariantCulture, "no {0} found within {1} km", kind, reachKm), 15)
            Return best
        End Function

        ''' <summary>Great-circle (haversine) distance in km to the element's lat/lng.</summary>
        Private Shared Function DistanceKm(lat As Double, lng As Double, e As XElement) As Double
            Const R As Double = 6371.0088
            Dim rad As Double = Math.PI / 180
            Dim dLat As Double = (Num(e.@lat) - lat) * rad, dLng As Double = (Num(e.@lng) - lng) * rad
            Dim h As Double = Math.Sin(dLat / 2) ^ 2 + Math.Cos(lat * rad) * Math.Cos(Num(e.@lat) * rad) * Math.Sin(dLng / 2) ^ 2
            Return 2 * R * Math.Asin(Math.Min(1, Math.Sqrt(h)))
        End Function

        Private Shared Function Num(s As String) As Double
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Data() As XElement
            If mData Is Nothing Then
                Dim file As String = Path.Combine(Path.GetDirectoryName(GetType(GeoNamesOrgWebservice).Assembly.Location), "geonames.xml")
                Try
                    mData = XElement.Load(file)
                Catch ex As Exception
                    Throw Status("data file cannot be read: " & ex.Message, 12)
                End Try
            End If
            Return mData
        End Function

        ''' <summary>An error as the web service reports it; callers parse the message as XML.</summary>
        Private Shared Function Status(message As String, value As Integer) As Exception
            Return New Exception(New XElement("geonames", New XElement("status", New XAttribute("message", message), New XAttribute("value", value))).ToString(SaveOptions.DisableFormatting))
        End Function
    End Class

End Namespace
