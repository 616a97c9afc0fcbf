Imports BenjaminSchroeter.GeoNames

''' <summary>
''' Wraps one GeoNames weather observation and turns it into display items: a sky image, a compass
''' image with a wind arrow and an eight-point direction label.
''' </summary>
Public Class WeatherMETAR

    ''' <summary>
    ''' Mixes precipitation and obscuration types with qualifiers such as light, heavy, showers and
    ''' freezing in one list. NA comes first, so it is the default value 0.
    ''' </summary>
    Public Enum ConditionEnum
        NA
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


    ''' <summary>
    ''' Members follow the cloud-cover phrases that RenderWeatherPicture matches as text.
    ''' </summary>
    Public Enum CloudsEnum
        NA  '0
        ClearSky
        FewClouds
        ScatteredClouds
        BrokenClouds
        Overcast
        VerticalVisibility
    End Enum


    ''' <summary>
    ''' May be Nothing. RenderWeatherPicture checks for it; the other members rely on their Catch
    ''' blocks and return their default results.
    ''' </summary>
    Private myWeather As WeatherObservation = Nothing
    <CLSCompliant(False)> _
    Sub New(ByVal Weather As WeatherObservation)
        myWeather = Weather
    End Sub

    ''' <summary>
    '''         Returns proper weather image according to cloud cover.
    ''' </summary>
    ''' <returns>Proper weather image according to cloud cover.</returns>
    Public Function RenderWeatherPicture() As Image
        If myWeather Is Nothing Then Return My.Resources.w_NA
        Dim returnImage As Image = Nothing
        Dim SR As DateTime = Nothing
        Dim SS As DateTime = Nothing
        Dim TC As DateTime = Nothing
        Dim SaS As SunriseAndSunset = Nothing
        Try

            SaS = New SunriseAndSunset
            ' Solar times are computed for the observation's position and time. The day test below
            ' then uses the values held in SR and TC after this call.
            SaS.CalculateSolarTimes(CDbl(myWeather.Latitude), CDbl(myWeather.Longitude), myWeather.ObservationTime, SR, SS, TC)

            'Is day
            If (Date.UtcNow > SR And Date.UtcNow < TC) Then
                ' The cloud text is lower-cased first, so matching ignores case. Scattered and
                ' broken clouds share one image, and vertical visibility falls back to the
                ' not-available image, the same as unknown text.
                Select Case myWeather.Clouds.ToLower

                    Case "clear sky"
                        returnImage = My.Resources.w_jasno
                    Case "few clouds"
                        returnImage = My.Resources.w_polojasno
                    Case "scattered clouds"
                        returnImage = My.Resources.w_hodne_mraku
                    Case "broken clouds"
                        returnImage = My.Resources.w_hodne_mraku
                    Case "overcast"
                        returnImage = My.Resources.w_zatazeno
                    Case "vertical visibility"
                        returnImage = My.Resources.w_NA
                    Case Else
                        returnImage = My.Resources.w_NA
                End Select
                'Is night
            Else
                Select Case myWeather.Clouds.ToLower
                    Case "clear sky"
                        returnImage = My.Resources.w_jasno_n
                    Case "few clouds"
                        returnImage = My.Resources.w_polojasno_n
                    Case "scattered clouds"
                        returnImage = My.Resources.w_hodne_mraku_n
                    Case "broken clouds"
                        returnImage = My.Resources.w_hodne_mraku_n
                    Case "overcast"
                        returnImage = My.Resources.w_zatazeno_n
                    Case "vertical visibility"
                        returnImage = My.Resources.w_NA_n
                    Case Else
                        returnImage = My.Resources.w_NA_n
                End Select
            End If
        Catch ex As Exception

        End Try
        ' If anything throws, for example because the Clouds string is missing, Nothing is
        ' returned rather than a fallback image.
        Return returnImage
    End Function
    Public Function RenderWindImage() As Image
        Dim returnImage As Image = Nothing
        Dim dc As Graphics = Nothing
        Dim CxF As Single = 0
        Dim CyF As Single = 0
        Try
            ' The compass resource is the base image. At zero or negative wind speed it is
            ' returned with no arrow, and if myWeather is Nothing the speed check throws and the
            ' Catch returns the plain compass.
            returnImage = My.Resources.compass
            If Not (myWeather.WindSpeed <= 0) Then
                dc = Graphics.FromImage(returnImage)
                CxF = CSng(My.Resources.arrow_blue_outline_35.Width / 2)
                CyF = CSng(My.Resources.arrow_blue_outline_35.Height / 2)
                ' Moves the origin to the arrow's half-size and rotates there by the wind
                ' direction in degrees, clockwise in GDI+. Drawing at minus half-size then centres
                ' the arrow on that pivot, so it turns around its own middle.
                dc.TranslateTransform(CxF, CyF)
                dc.RotateTransform(CSng(myWeather.WindDirection))
                dc.DrawImage(My.Resources.arrow_blue_outline_35, -CxF, -CyF, My.Resources.arrow_blue_outline_35.Width, My.Resources.arrow_blue_outline_35.Height)
                dc.Dispose()
            End If
        Catch ex As Exception

        End Try
        Return returnImage
    End Function

    Public Function GetWindDirString() As String
        Dim returnString As String = ""
        Dim WindDirectionOrdinal As Double = 0
        Try
            ' Splits the circle into 45-degree sectors: 350° gives 7.78, which rounds to 8 and
            ' yields "N". 67.5° gives 1.5, which rounds to the even 2 and yields "E".
            WindDirectionOrdinal = Math.Round(myWeather.WindDirection / 45)
            ' Only ordinals 0 to 8 match, so a direction below -22.5° or above 382.5° leaves the
            ' string empty.
            Select Case WindDirectionOrdinal
                Case 0, 8
                    returnString = "N"
                Case 1
                    returnString = "NE"
                Case 2
                    returnString = "E"
                Case 3
                    returnString = "SE"
                Case 4
                    returnString = "S"
                Case 5
                    returnString = "SW"
                Case 6
                    returnString = "W"
                Case 7
                    returnString = "NW"

            End Select
        Catch ex As Exception

        End Try
        Return returnString
    End Function

End Class
