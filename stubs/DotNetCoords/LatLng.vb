' Stand-in for the DotNetCoords library (LatLng), which no package registry serves. Only the members
' that the program calls are here. The UTM projection is done by ProjNET.
Namespace DotNetCoords

    ''' <summary>
    ''' A point on the WGS84 ellipsoid, in decimal degrees.
    ''' </summary>
    Public Class LatLng

        Private ReadOnly _lat As Double
        Private ReadOnly _lng As Double

        Public Sub New(ByVal latitude As Double, ByVal longitude As Double)
            _lat = latitude
            _lng = longitude
        End Sub

        ''' <summary>
        ''' The height is accepted as the callers pass it; the UTM conversion does not use it.
        ''' </summary>
        Public Sub New(ByVal latitude As Double, ByVal longitude As Double, ByVal height As Double)
            Me.New(latitude, longitude)
        End Sub

        Public ReadOnly Property Lat As Double
            Get
                Return _lat
            End Get
        End Property

        Public ReadOnly Property Lng As Double
            Get
                Return _lng
            End Get
        End Property

        ''' <summary>
        ''' The UTM reference of this point: the zone follows the longitude (with the Norway and
        ''' Svalbard exceptions), the latitude band letter runs C..X in 8 degree steps.
        ''' </summary>
        Public Function ToUtmRef() As UTMRef
            Dim zone As Integer = CInt(Math.Floor((_lng + 180.0) / 6.0)) + 1
            If zone > 60 Then zone = 60
            If zone < 1 Then zone = 1
            If _lat >= 56.0 AndAlso _lat < 64.0 AndAlso _lng >= 3.0 AndAlso _lng < 12.0 Then zone = 32
            If _lat >= 72.0 AndAlso _lat < 84.0 Then
                If _lng >= 0.0 AndAlso _lng < 9.0 Then
                    zone = 31
                ElseIf _lng >= 9.0 AndAlso _lng < 21.0 Then
                    zone = 33
                ElseIf _lng >= 21.0 AndAlso _lng < 33.0 Then
                    zone = 35
                ElseIf _lng >= 33.0 AndAlso _lng < 42.0 Then
                    zone = 37
                End If
            End If
            Dim xy As Double() = UTMRef.Transform(zone, _lat >= 0.0, True, _lng, _lat)
            Return New UTMRef(zone, UTMRef.LatitudeBand(_lat), xy(0), xy(1))
        End Function

        ''' <summary>
        ''' Great-circle distance to another point in kilometres (haversine, mean earth radius).
        ''' </summary>
        Public Function Distance(ByVal other As LatLng) As Double
            Const EarthRadiusKm As Double = 6371.0
            Dim f1 As Double = _lat * Math.PI / 180.0
            Dim f2 As Double = other._lat * Math.PI / 180.0
            Dim df As Double = f2 - f1
            Dim dl As Double = (other._lng - _lng) * Math.PI / 180.0
            Dim a As Double = Math.Sin(df / 2) ^ 2 + Math.Cos(f1) * Math.Cos(f2) * Math.Sin(dl / 2) ^ 2
            Return 2.0 * EarthRadiusKm * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1.0 - a))
        End Function

        Public Overrides Function ToString() As String
            Return _lat.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & _lng.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
