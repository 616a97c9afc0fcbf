' Stand-in for the Gavaghan.Geodesy library: geodesic distance on an ellipsoid (Vincenty's inverse formula).
Namespace Gavaghan.Geodesy

    ''' <summary>An angle in degrees.</summary>
    Public Structure Angle
        Public ReadOnly Degrees As Double

        Public Sub New(degrees As Double)
            Me.Degrees = degrees
        End Sub

        Public ReadOnly Property Radians As Double
            Get
                Return Degrees * Math.PI / 180.0
            End Get
        End Property
    End Structure

    ''' <summary>A reference ellipsoid given by its semi-major axis (metres) and flattening.</summary>
    Public Class Ellipsoid
        Public ReadOnly SemiMajorAxis As Double
        Public ReadOnly Flattening As Double

        Public Sub New(semiMajorAxis As Double, flattening As Double)
            Me.SemiMajorAxis = semiMajorAxis
            Me.Flattening = flattening
        End Sub

        Public Shared ReadOnly WGS84 As New Ellipsoid(6378137.0, 1 / 298.257223563)
    End Class

    ''' <summary>A point given by latitude and longitude.</summary>
    Public Class GlobalCoordinates
        Public Property Latitude As Angle
        Public Property Longitude As Angle

        Public Sub New()
        End Sub

        Public Sub New(latitude As Angle, longitude As Angle)
            Me.Latitude = latitude
            Me.Longitude = longitude
        End Sub
    End Class

    ''' <summary>The geodesic between two points.</summary>
    Public Class GeodeticCurve
        ''' <summary>Length of the geodesic in metres.</summary>
        Public ReadOnly EllipsoidalDistance As Double

        ''' <summary>
        ''' Only the distance is kept; the Gavaghan GeodeticCurve also carries the start and end
        ''' azimuths.
        ''' </summary>
        Public Sub New(distance As Double)
            EllipsoidalDistance = distance
        End Sub
    End Class

    Public Class GeodeticCalculator

        ''' <summary>Vincenty's inverse problem: the geodesic distance between two points.</summary>
        Public Function CalculateGeodeticCurve(ellipsoid As Ellipsoid, start As GlobalCoordinates, [end] As GlobalCoordinates) As GeodeticCurve
            Dim a As Double = ellipsoid.SemiMajorAxis
            Dim f As Double = ellipsoid.Flattening
            Dim b As Double = a * (1 - f)
            Dim L As Double = [end].Longitude.Radians - start.Longitude.Radians
            ' reduced latitudes
            Dim U1 As Double = Math.Atan((1 - f) * Math.Tan(start.Latitude.Radians))
            Dim U2 As Double = Math.Atan((1 - f) * Math.Tan([end].Latitude.Radians))
            Dim sinU1 As Double = Math.Sin(U1), cosU1 As Double = Math.Cos(U1)
            Dim sinU2 As Double = Math.Sin(U2), cosU2 As Double = Math.Cos(U2)

            Dim lambda As Double = L, lambdaPrev As Double
            Dim sinSigma, cosSigma, sigma, cosSqAlpha, cos2SigmaM As Double
            Dim iter As Integer = 0
            Do
                Dim sinLambda As Double = Math.Sin(lambda), cosLambda As Double = Math.Cos(lambda)
                sinSigma = Math.Sqrt((cosU2 * sinLambda) ^ 2 + (cosU1 * sinU2 - sinU1 * cosU2 * cosLambda) ^ 2)
                If sinSigma = 0 Then Return New GeodeticCurve(0) ' same point
                cosSigma = sinU1 * sinU2 + cosU1 * cosU2 * cosLambda
                sigma = Math.Atan2(sinSigma, cosSigma)
                Dim sinAlpha As Double = cosU1 * cosU2 * sinLambda / sinSigma
                cosSqAlpha = 1 - sinAlpha * sinAlpha
                ' on the equator cosSqAlpha is 0 and cos2SigmaM is taken as 0
                cos2SigmaM = If(cosSqAlpha = 0, 0, cosSigma - 2 * sinU1 * sinU2 / cosSqAlpha)
                Dim C As Double = f / 16 * cosSqAlpha * (4 + f * (4 - 3 * cosSqAlpha))
                lambdaPrev = lambda
                lambda = L + (1 - C) * f * sinAlpha * (sigma + C * sinSigma * (cos2SigmaM + C * cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM)))
                iter += 1
            Loop While Math.Abs(lambda - lambdaPrev) > 0.000000000001 AndAlso iter < 200

            Dim uSq As Double = cosSqAlpha * (a * a - b * b) / (b * b)
            Dim AA As Double = 1 + uSq / 16384 * (4096 + uSq * (-768 + uSq * (320 - 175 * uSq)))
            Dim BB As Double = uSq / 1024 * (256 + uSq * (-128 + uSq * (74 - 47 * uSq)))
            Dim deltaSigma As Double = BB * sinSigma * (cos2SigmaM + BB / 4 * (cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM) -
                BB / 6 * cos2SigmaM * (-3 + 4 * sinSigma * sinSigma) * (-3 + 4 * cos2SigmaM * cos2SigmaM)))
            Return New GeodeticCurve(b * AA * (sigma - deltaSigma))
        End Function
    End Class

End Namespace
