Imports DotNetCoords

''' <summary>
''' WGS84 latitude/longitude to and from UTM, through DotNetCoords (TalnoDex's map code converts with
''' it; Planlama's EntityExporter.ExternalFiles creates one).
''' </summary>
Public Class CoordinateConversion

    ''' <summary>
    ''' Reads "zone band easting,northing" (setcadmapclass.utmzone() followed by the two values) and
    ''' returns the point as (latitude, longitude, 0). The values are read with Val, so "." is the
    ''' decimal sign.
    ''' </summary>
    Public Function utm2LatLon_(utm As String) As Vector
        Dim parts As String() = utm.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim values As String() = parts(2).Split(","c)
        Dim ll As LatLng = New UTMRef(CInt(parts(0)), parts(1)(0), Val(values(0)), Val(values(1))).ToLatLng()
        Return New Vector(ll.Lat, ll.Lng, 0)
    End Function

    ''' <summary>
    ''' The UTM position of a point as (easting, northing, 0), in the zone its longitude falls in.
    ''' </summary>
    Public Function latLon2UTM_(lat As Double, lng As Double) As Vector
        Dim u As UTMRef = New LatLng(lat, lng).ToUtmRef()
        Return New Vector(u.Easting, u.Northing, 0)
    End Function

End Class
