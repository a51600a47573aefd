' Stand-in for the DotNetCoords library (UTMRef), which no package registry serves. Only the members
' that the program calls are here. The UTM projection is done by ProjNET.
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

Namespace DotNetCoords

    ''' <summary>
    ''' A UTM reference on WGS84: longitude zone 1..60, latitude band letter C..X (N and above
    ''' are in the northern hemisphere), easting and northing in metres.
    ''' </summary>
    Public Class UTMRef

        Private Const Bands As String = "CDEFGHJKLMNPQRSTUVWX"

        Private ReadOnly _lngZone As Integer
        Private ReadOnly _latZone As Char
        Private ReadOnly _easting As Double
        Private ReadOnly _northing As Double

        Public Sub New(ByVal lngZone As Integer, ByVal latZone As Char, ByVal easting As Double, ByVal northing As Double)
            If lngZone < 1 OrElse lngZone > 60 Then Throw New ArgumentOutOfRangeException(NameOf(lngZone))
            If Bands.IndexOf(Char.ToUpperInvariant(latZone)) < 0 Then Throw New ArgumentOutOfRangeException(NameOf(latZone))
            _lngZone = lngZone
            _latZone = Char.ToUpperInvariant(latZone)
            _easting = easting
            _northing = northing
        End Sub

        Public ReadOnly Property LngZone As Integer
            Get
                Return _lngZone
            End Get
        End Property

        Public ReadOnly Property LatZone As Char
            Get
                Return _latZone
            End Get
        End Property

        Public ReadOnly Property Easting As Double
            Get
                Return _easting
            End Get
        End Property

        Public ReadOnly Property Northing As Double
            Get
                Return _northing
            End Get
        End Property

        Public Function ToLatLng() As LatLng
            Dim lonLat As Double() = Transform(_lngZone, _latZone >= "N"c, False, _easting, _northing)
            Return New LatLng(lonLat(1), lonLat(0))
        End Function

        Public Overrides Function ToString() As String
            Return _lngZone & _latZone & " " & _easting.ToString("0.###", Globalization.CultureInfo.InvariantCulture) & " " & _northing.ToString("0.###", Globalization.CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function LatitudeBand(ByVal latitude As Double) As Char
            Dim i As Integer = CInt(Math.Floor((latitude + 80.0) / 8.0))
            If i < 0 Then i = 0
            If i > Bands.Length - 1 Then i = Bands.Length - 1
            Return Bands(i)
        End Function

        Private Shared ReadOnly Cache As New Dictionary(Of String, ICoordinateTransformation)

        ''' <summary>
        ''' Geographic WGS84 (longitude, latitude) to UTM (easting, northing) when toUtm is set,
        ''' else the reverse.
        ''' </summary>
        Friend Shared Function Transform(ByVal zone As Integer, ByVal north As Boolean, ByVal toUtm As Boolean, ByVal x As Double, ByVal y As Double) As Double()
            Dim key As String = zone & If(north, "N", "S") & If(toUtm, ">", "<")
            Dim ct As ICoordinateTransformation = Nothing
            SyncLock Cache
                If Not Cache.TryGetValue(key, ct) Then
                    Dim utm As CoordinateSystem = ProjectedCoordinateSystem.WGS84_UTM(zone, north)
                    Dim geo As CoordinateSystem = GeographicCoordinateSystem.WGS84
                    Dim factory As New CoordinateTransformationFactory()
                    ct = If(toUtm, factory.CreateFromCoordinateSystems(geo, utm), factory.CreateFromCoordinateSystems(utm, geo))
                    Cache.Add(key, ct)
                End If
            End SyncLock
            Return ct.MathTransform.Transform(New Double() {x, y})
        End Function
    End Class

End Namespace
