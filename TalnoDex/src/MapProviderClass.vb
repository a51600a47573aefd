' Builds tile request URLs for a map provider from its URL format, domain and subdomain list, and
' converts between tile x/y coordinates and quadkeys. TileStringRender must run after the public
' fields are set. It derives the URL prefix, picks one of four tile layouts from markers in
' urlformat, and fills the subdomain array. GetTileString then reads that private state to
' assemble a URL for a zoom level and tile. One of its layouts uses the shared quadkey conversion.
Imports System.Math
Imports Resources
Public Class MapProviderClass


    Public Title As String  ' Name for Map Provider
    Public urlformat As String ' URL Strings
    Public domain As String 'Call domains in URL
    Public subdomains As String
    Public Credits As String
    Public minZoomLevel As Integer
    Public maxZoomLevel As Integer
    Public apiKey As String 'API key required for provider
    Public apikeyrequired As Boolean
    Public MapType As String  'base or custom aerial, Road, Terrain, hybrid etc
    ''' <summary>
    ''' Part of urlformat before the tile marker, set by TileStringRender and placed at the front of
    ''' URLs in layouts 0 to 2.
    ''' </summary>
    Dim urlbase As String
    Dim TileStringType As String
    Dim subdomainarray() As String
    ''' <summary>
    ''' Layout code 0 to 3 set by TileStringRender, which GetTileString's Select Case branches on.
    ''' </summary>
    Dim tiletype As Integer
    Public Data As String = StringTable.CachedText12()
    Public MapApiString As String
    Public MapApiString1 As String
    Public MapApiString2 As String
    Public MapApiString3 As String

    Public Sub TileStringRender()

        ' Any exception is swallowed, so the fields keep whatever was assigned before it.
        Try
            urlbase = StringTable.CachedText13()
            Dim tilepostition As Integer = urlformat.IndexOf(StringTable.CachedText14())
            ' A marker at index 0, or not found (-1), keeps the default prefix.
            If tilepostition > 0 Then
                urlbase = Left(urlformat, tilepostition)
            End If
            ' Markers are tested in order, so the first match wins, and a format with none gets
            ' the quadkey layout 3.
            If urlformat.Contains(StringTable.CachedText15()) Then
                tiletype = 0
            ElseIf urlformat.Contains(StringTable.CachedText16()) Then
                tiletype = 1
            ElseIf urlformat.Contains(StringTable.CachedText17()) Then
                tiletype = 2
            Else
                tiletype = 3
            End If
            ' One default entry, replaced by the comma-split parts only when the list contains the
            ' CachedText18 marker, so index 0 exists once this runs.
            subdomainarray = {StringTable.CachedText12()}
            If Not subdomains = StringTable.CachedText12() Then
                If subdomains.Contains(StringTable.CachedText18()) Then
                    subdomainarray = subdomains.Split(","c)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' SubDomain is converted to an integer index into subdomainarray, so it must be numeric text
    ''' within range. Layout 0 orders zoom, x, y; layout 1 orders x, y, zoom; layout 2 orders zoom,
    ''' y, x.
    ''' </summary>
    Public Function GetTileString(SubDomain As String, zoom As Integer, x As Integer, y As Integer) As String
        Select Case tiletype
            Case 0
                GetTileString = urlbase & subdomainarray(SubDomain) & StringTable.CachedText19() & domain & StringTable.CachedText20() & zoom & StringTable.CachedText20() & x & StringTable.CachedText20() & y & StringTable.CachedText21()
            Case 1
                GetTileString = urlbase & subdomainarray(SubDomain) & StringTable.CachedText19() & domain & StringTable.CachedText22() & x & StringTable.CachedText23() & y & StringTable.CachedText24() & zoom
            Case 2
                If Not subdomainarray(SubDomain) = StringTable.CachedText12() Then
                    GetTileString = urlbase & subdomainarray(SubDomain) & StringTable.CachedText19() & domain & StringTable.CachedText20() & zoom & StringTable.CachedText20() & y & StringTable.CachedText20() & x & StringTable.CachedText21()
                Else
                    ' With the default subdomain entry, the prefix joins the domain directly, with
                    ' no subdomain or separator.
                    GetTileString = urlbase & domain & StringTable.CachedText20() & zoom & StringTable.CachedText20() & y & StringTable.CachedText20() & x & StringTable.CachedText21()
                End If
            Case 3
                Dim quadkey As String
                quadkey = TileXYToQuadKey(x, y, zoom)
                Dim temp As String
                ' Here domain is a template: the subdomain and the quadkey replace two placeholder
                ' tokens, and urlbase is not used.
                temp = domain
                If Not subdomainarray(SubDomain) = StringTable.CachedText12() Then
                    temp = temp.Replace(StringTable.CachedText25(), subdomainarray(SubDomain))
                End If

                GetTileString = temp.Replace(StringTable.CachedText26(), quadkey)
            Case Else
                GetTileString = StringTable.CachedText12()
        End Select

    End Function
    ''' <summary>
    ''' One digit per level, from the highest bit down; an x bit adds 1 and a y bit adds 2. For x=3,
    ''' y=5 at level 3, the masks 4, 2, 1 add 2, 1 and 3 to the starting digit.
    ''' </summary>
    Public Shared Function TileXYToQuadKey(tileX As Integer, tileY As Integer, levelOfDetail As Integer) As String
        Dim quadKey As New Text.StringBuilder()
        For i As Integer = levelOfDetail To 1 Step -1
            Dim digit As String = StringTable.CachedText27()
            Dim mask As Integer = 1 << (i - 1)
            If ((tileX And mask) <> 0) Then
                digit = digit + 1
            End If
            If ((tileY And mask) <> 0) Then
                digit = digit + 1
                digit = digit + 1
            End If
            quadKey.Append(digit)
        Next
        Return quadKey.ToString()
    End Function

    ''' <summary>
    ''' Inverse of TileXYToQuadKey. For "213": '2' sets y bit 4, '1' sets x bit 2, and '3' sets both
    ''' bit 1, giving x=3, y=5 at level 3.
    ''' </summary>
    Public Sub QuadKeyToTileXY(quadKey As String, ByRef tileX As Integer, ByRef tileY As Integer, ByRef levelOfDetail As Integer)
        tileX = 0
        tileY = 0
        levelOfDetail = quadKey.Length
        For i As Integer = levelOfDetail To 1 Step -1
            Dim mask As Integer = 1 << (i - 1)
            Select Case (quadKey(levelOfDetail - i))
                Case "0"

                Case "1"
                    tileX = tileX Or mask
                    Exit Select
                Case "2"
                    tileY = tileY Or mask
                    Exit Select
                Case "3"
                    tileX = tileX Or mask
                    tileY = tileY Or mask
                    Exit Select
                ' Any character other than 0 to 3 throws.
                Case Else
                    Throw New ArgumentException(StringTable.CachedText28())
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns the part count when the marker is present, for example 3 for three parts. Otherwise
    ''' it returns 0, including for a list without the marker, where the unassigned result defaults
    ''' to 0.
    ''' </summary>
    Public Function GetSubdomains() As Integer
        If Not subdomains = StringTable.CachedText12() Then
            If subdomains.Contains(StringTable.CachedText18()) Then
                GetSubdomains = subdomains.Split(","c).Count()
            End If
        Else
            GetSubdomains = 0
        End If
    End Function
End Class
