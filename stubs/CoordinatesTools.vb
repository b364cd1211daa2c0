' Stand-in for the CoordinatesTools geodesy library: small classes that hand the WGS84 direct and inverse geodesic problems to GeographicLib.NET.
Namespace CoordinatesTools

    ''' <summary>An angle in degrees; a Double converts to it, and it prints its degrees.</summary>
    Public Structure Angle
        Private ReadOnly _degrees As Double

        Private Sub New(ByVal degrees As Double)
            _degrees = degrees
        End Sub

        Public ReadOnly Property Degrees As Double
            Get
                Return _degrees
            End Get
        End Property

        Public Shared Widening Operator CType(ByVal degrees As Double) As Angle
            Return New Angle(degrees)
        End Operator

        Public Overrides Function ToString() As String
            Return _degrees.ToString()
        End Function
    End Structure

    ''' <summary>A reference ellipsoid, holding the geodesic that solves problems on it.</summary>
    Public Class Ellipsoid
        Public Shared ReadOnly WGS84 As New Ellipsoid(GeographicLib.Geodesic.WGS84)

        Friend ReadOnly Geodesic As GeographicLib.Geodesic

        Private Sub New(ByVal geodesic As GeographicLib.Geodesic)
            Me.Geodesic = geodesic
        End Sub
    End Class

    Public Class GlobalCoordinates
        Private ReadOnly _latitude As Angle
        Private ReadOnly _longitude As Angle

        Public Sub New(ByVal latitude As Angle, ByVal longitude As Angle)
            _latitude = latitude
            _longitude = longitude
        End Sub

        Public ReadOnly Property Latitude As Angle
            Get
                Return _latitude
            End Get
        End Property

        Public ReadOnly Property Longitude As Angle
            Get
                Return _longitude
            End Get
        End Property
    End Class

    ''' <summary>The geodesic between two points: the start azimuth (0 to 360, clockwise from north) and the length in metres.</summary>
    Public Class GeodeticCurve
        Private ReadOnly _distance As Double
        Private ReadOnly _azimuth As Angle

        Friend Sub New(ByVal distance As Double, ByVal azimuth As Angle)
            _distance = distance
            _azimuth = azimuth
        End Sub

        Public ReadOnly Property EllipsoidalDistance As Double
            Get
                Return _distance
            End Get
        End Property

        Public ReadOnly Property Azimuth As Angle
            Get
                Return _azimuth
            End Get
        End Property
    End Class

    Public Class GeodeticCalculator

        ''' <summary>The point reached from start along startBearing after distance metres.</summary>
        Public Function CalculateEndingGlobalCoordinates(ByVal ellipsoid As Ellipsoid, ByVal start As GlobalCoordinates, ByVal startBearing As Angle, ByVal distance As Double) As GlobalCoordinates
            Dim lat2, lon2 As Double
            ellipsoid.Geodesic.Direct(start.Latitude.Degrees, start.Longitude.Degrees, startBearing.Degrees, distance, lat2, lon2)
            Return New GlobalCoordinates(lat2, lon2)
        End Function

        Public Function CalculateGeodeticCurve(ByVal ellipsoid As Ellipsoid, ByVal start As GlobalCoordinates, ByVal [end] As GlobalCoordinates) As GeodeticCurve
            Dim distance, azi1, azi2 As Double
            ellipsoid.Geodesic.Inverse(start.Latitude.Degrees, start.Longitude.Degrees, [end].Latitude.Degrees, [end].Longitude.Degrees, distance, azi1, azi2)
            If azi1 < 0 Then azi1 += 360.0
            Return New GeodeticCurve(distance, azi1)
        End Function
    End Class

End Namespace
