' Turns a GeoNames weather observation into display pieces: a sky picture, a compass image with a
' wind arrow, and an eight-point wind direction label. The sky picture is chosen from the cloud
' text and from whether the current moment falls between the computed sunrise and sunset. The
' constructor stores the observation once, and every method reads it. All three methods catch and
' discard exceptions and return whatever they had built at that point.
Imports BenjaminSchroeter.GeoNames

Public Class WeatherMETAR
    ''' <summary>
    ''' RenderWeatherPicture checks for Nothing here explicitly, while the other two methods fall
    ''' into their exception handlers when this is Nothing.
    ''' </summary>
    Dim myWeather As WeatherObservation = Nothing

    ''' <summary>
    ''' Cloud cover codes in order of increasing coverage after NA, so ClearSky is 1 and Overcast is
    ''' 5.
    ''' </summary>
    Public Enum CloudsEnum As Integer
        NA = 0
        ClearSky
        FewClouds
        ScatteredClouds
        BrokenClouds
        Overcast
        VerticalVisibility
    End Enum
    ''' <summary>
    ''' Weather phenomena and their qualifiers for intensity, proximity and descriptor share one
    ''' numbering, starting at NA = 0.
    ''' </summary>
    Public Enum ConditionEnum As Integer
        NA = 0
        drizzle
        rain
        snow
        snowGrains
        iceCrystals
        icePellets
        hail
        smallhailSnowpellets
        unknownPrecipitation
        mist
        fog
        smoke
        volcaniCash
        sand
        haze
        spray
        widespreaddust
        squall
        sandstorm
        duststorm
        wellDevelopedDustSandwhirls
        funnelCloud
        tornadoWaterspout
        light
        heavy
        invicinity
        shallow
        patches
        showers
        partialCondition
        thunderStorm
        blowing
        drifting
        freezing
    End Enum

    <CLSCompliant(False)> Public Sub New(Weather As WeatherObservation)
        myWeather = Weather
    End Sub


    Public Function RenderWeatherPicture() As Image
        ' This returns before the Try, so a missing observation gives the NA picture rather than
        ' Nothing.
        If myWeather Is Nothing Then Return My.Resources.w_NA
        Dim myPicture As Image = Nothing
        Dim SS As SunriseAndSunset = Nothing
        Dim sunStart As Date
        Dim sunStop As Date
        Dim sunNoon As Date
        Try
            SS = New SunriseAndSunset
            ' The observation's date and position set the day, but the test below compares against
            ' the current UTC clock, not ObservationTime. If this call throws, the Catch leaves
            ' myPicture as Nothing.
            SS.CalculateSolarTimes(myWeather.Latitude, myWeather.Longitude, myWeather.ObservationTime, sunStart, sunNoon, sunStop)

            'ZJISTIT JESTLI JE DEN NEBO TMA
            If Date.UtcNow > sunStart And Date.UtcNow < sunStop Then
                'je den
                Select Case myWeather.Clouds.ToLower
                    ' The cloud text is lowercased first, so matching ignores case; scattered and
                    ' broken clouds share one picture.
                    Case "clear sky" : myPicture = My.Resources.w_jasno
                    Case "few clouds" : myPicture = My.Resources.w_polojasno
                    Case "scattered clouds" : myPicture = My.Resources.w_hodne_mraku
                    Case "broken clouds" : myPicture = My.Resources.w_hodne_mraku
                    Case "overcast" : myPicture = My.Resources.w_zatazeno
                    Case "vertical visibility" : myPicture = My.Resources.w_NA
                    ' Vertical visibility and any unlisted cloud text both fall back to the NA
                    ' picture.
                    Case Else : myPicture = My.Resources.w_NA
                End Select

            Else
                'je noc
                Select Case myWeather.Clouds.ToLower
                    ' The night branch mirrors the day mapping, using the _n variant of each
                    ' picture.
                    Case "clear sky" : myPicture = My.Resources.w_jasno_n
                    Case "few clouds" : myPicture = My.Resources.w_polojasno_n
                    Case "scattered clouds" : myPicture = My.Resources.w_hodne_mraku_n
                    Case "broken clouds" : myPicture = My.Resources.w_hodne_mraku_n
                    Case "overcast" : myPicture = My.Resources.w_zatazeno_n
                    Case "vertical visibility" : myPicture = My.Resources.w_NA_n
                    Case Else : myPicture = My.Resources.w_NA_n
                End Select
            End If

        Catch ex As Exception

        End Try

        Return myPicture
    End Function

    Public Function RenderWindImage() As Image
        Dim myPicture As Image = Nothing
        Dim myGraphic As Graphics = Nothing
        Dim centerX As Single = 0
        Dim centerY As Single = 0
        Try

            ' This is assigned before myWeather is touched, so a Nothing observation still returns
            ' the bare compass through the Catch. A wind speed of 0 or less also returns it
            ' without an arrow.
            myPicture = My.Resources.compass
            If myWeather.WindSpeed > 0 Then
                myGraphic = Graphics.FromImage(myPicture)
                ' The arrow turns about its own centre: the origin moves to the arrow's half width
                ' and height, rotates by WindDirection degrees, and the image is drawn offset back
                ' by the same half sizes.
                centerX = (My.Resources.arrow_blue_outline_35.Width / 2)
                centerY = (My.Resources.arrow_blue_outline_35.Height / 2)
                myGraphic.TranslateTransform(centerX, centerY)
                myGraphic.RotateTransform(CSng(myWeather.WindDirection))
                myGraphic.DrawImage(My.Resources.arrow_blue_outline_35, -centerX, -centerY, My.Resources.arrow_blue_outline_35.Width, My.Resources.arrow_blue_outline_35.Height)
                myGraphic.Dispose()
            End If

        Catch ex As Exception

        End Try
        Return (myPicture)
    End Function
    Public Function GetWindDirString() As String
        Dim myWindDir As String = ""
        Dim AWindDirNumber As Double = 0
        Try
            ' Each 45° sector maps to one of eight points, and Math.Round rounds halves to even.
            ' For example, 100° gives 2.22, which rounds to 2, E; 337.5° gives 7.5, which rounds
            ' to 8, N; 22.5° gives 0.5, which rounds to 0, N.
            AWindDirNumber = System.Math.Round(myWeather.WindDirection / 45)
            Select Case AWindDirNumber
                Case 0 : myWindDir = "N"
                ' Both 0 and 8 mean north, which covers directions near 360°. Results outside 0 to
                ' 8 match no case and leave the empty string.
                Case 8 : myWindDir = "N"
                Case 1 : myWindDir = "NE"
                Case 2 : myWindDir = "E"
                Case 3 : myWindDir = "SE"
                Case 4 : myWindDir = "S"
                Case 5 : myWindDir = "SW"
                Case 6 : myWindDir = "W"
                Case 7 : myWindDir = "NW"
            End Select
        Catch ex As Exception

        End Try
        ' The result is empty when the direction is out of range or the observation is Nothing.
        Return myWindDir
    End Function
End Class
