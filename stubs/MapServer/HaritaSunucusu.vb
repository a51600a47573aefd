' Stand-in for the outside map services that the web map (TalnoDex.setcadmapclass) calls. It listens on
' 127.0.0.1 and answers four kinds of request, each in the form that the program's reader takes:
'   GET /{z}/{x}/{y}.png                     a 256 x 256 tile drawn for that tile address
'   GET .../json?lat,lng|lat,lng             elevations (the "Google" elevation provider of MapProviders.ini)
'   GET .../Elevation/List?points=lat,lng,…  elevations (the elevation list service the code names)
'   GET .../directions/xml?origin=…          a route through the requested points
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Namespace MapServer

    Public Class HaritaSunucusu

        Public Const VarsayilanPort As Integer = 18093
        Public Shared ReadOnly VarsayilanIzgara As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "elevation.asc")
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>Driving speed the route's durations are worked out with, in metres per second (50 km/h).</summary>
        Private Const Hiz As Double = 50000.0 / 3600.0

        Private ReadOnly _dinleyici As New HttpListener()
        Private ReadOnly _izgara As YukseklikIzgarasi

        Public Sub New(ByVal port As Integer, ByVal izgaraDosyasi As String)
            _dinleyici.Prefixes.Add("http://127.0.0.1:" & port & "/")
            _izgara = New YukseklikIzgarasi(izgaraDosyasi)
        End Sub

        Public Sub Baslat()
            _dinleyici.Start()
            Dim t As New Thread(AddressOf Dinle) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub Durdur()
            _dinleyici.Close()
        End Sub

        Private Sub Dinle()
            While _dinleyici.IsListening
                Dim ctx As HttpListenerContext
                Try
                    ctx = _dinleyici.GetContext()
                Catch ex As Exception
                    Return
                End Try
                ThreadPool.QueueUserWorkItem(Sub() Cevapla(ctx))
            End While
        End Sub

        Private Sub Cevapla(ByVal ctx As HttpListenerContext)
            Dim yol As String = ctx.Request.Url.AbsolutePath
            Dim sorgu As String = Uri.UnescapeDataString(ctx.Request.Url.Query.TrimStart("?"c))
            Try
                Dim parcalar As String() = yol.Trim("/"c).Split("/"c)
                If yol.EndsWith("/json", StringComparison.OrdinalIgnoreCase) Then
                    Yaz(ctx, "application/json", Encoding.UTF8.GetBytes(GoogleYukseklik(sorgu)))
                ElseIf yol.EndsWith("/Elevation/List", StringComparison.OrdinalIgnoreCase) Then
                    Yaz(ctx, "application/json", Encoding.UTF8.GetBytes(ListeYukseklik(Parametre(sorgu, "points"))))
                ElseIf yol.EndsWith("/directions/xml", StringComparison.OrdinalIgnoreCase) Then
                    Yaz(ctx, "application/xml", Encoding.UTF8.GetBytes(Rota(sorgu)))
                ElseIf parcalar.Length >= 3 AndAlso TileAdresi(parcalar) IsNot Nothing Then
                    Dim zxy As Integer() = TileAdresi(parcalar)
                    Yaz(ctx, "image/png", Tile(zxy(0), zxy(1), zxy(2)))
                Else
                    ctx.Response.StatusCode = 404
                    ctx.Response.Close()
                End If
            Catch ex As Exception
                ctx.Response.StatusCode = 400
                Yaz(ctx, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
            End Try
        End Sub

        Private Shared Sub Yaz(ByVal ctx As HttpListenerContext, ByVal tur As String, ByVal veri As Byte())
            ctx.Response.ContentType = tur
            ctx.Response.ContentLength64 = veri.Length
            ctx.Response.OutputStream.Write(veri, 0, veri.Length)
            ctx.Response.Close()
        End Sub

        ''' <summary>The value of one name=value pair of a query, or "" when it is absent.</summary>
        Private Shared Function Parametre(ByVal sorgu As String, ByVal ad As String) As String
            For Each p In sorgu.Split("&"c)
                Dim i = p.IndexOf("="c)
                If i > 0 AndAlso String.Equals(p.Substring(0, i), ad, StringComparison.OrdinalIgnoreCase) Then Return p.Substring(i + 1)
            Next
            Return ""
        End Function

        ''' <summary>"lat,lng" as (lat, lng).</summary>
        Private Shared Function Nokta(ByVal s As String) As Double()
            Dim a = s.Split(","c)
            Return {Double.Parse(a(0), Inv), Double.Parse(a(1), Inv)}
        End Function

        ''' <summary>
        ''' The Google elevation form: the query is the points as "lat,lng" joined by "|" (a leading
        ''' "locations=" is also taken); the answer lists one result per point, in request order.
        ''' </summary>
        Private Function GoogleYukseklik(ByVal sorgu As String) As String
            Dim liste = Parametre(sorgu, "locations")
            If liste = "" Then liste = sorgu
            Dim sb As New StringBuilder("{""results"":[")
            Dim ilk = True
            For Each p In liste.Split("|"c)
                If p.Trim() = "" Then Continue For
                Dim n = Nokta(p)
                If Not ilk Then sb.Append(",")
                ilk = False
                sb.AppendFormat(Inv, "{{""elevation"":{0},""location"":{{""lat"":{1},""lng"":{2}}},""resolution"":{3}}}",
                                _izgara.Yukseklik(n(0), n(1)), n(0), n(1), _izgara.HucreMetre)
            Next
            sb.Append("],""status"":""OK""}")
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The elevation list form: points as one flat "lat,lng,lat,lng" list; the answer holds one
        ''' object with an "elevations" value per point, in request order.
        ''' </summary>
        Private Function ListeYukseklik(ByVal noktalar As String) As String
            Dim a = noktalar.Split(","c)
            Dim sb As New StringBuilder("{""resourceSets"":[")
            For i = 0 To a.Length - 2 Step 2
                If i > 0 Then sb.Append(",")
                sb.AppendFormat(Inv, "{{""elevations"":{0}}}", _izgara.Yukseklik(Double.Parse(a(i), Inv), Double.Parse(a(i + 1), Inv)))
            Next
            sb.Append("],""statusCode"":200}")
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' A route along straight legs: origin, the via points (after the destination or in
        ''' "waypoints", an "optimize:…" entry skipped), destination. Each leg is one step holding its
        ''' length in metres, its duration in seconds at 50 km/h and its two ends as an encoded
        ''' polyline, three levels below the step as the program's reader looks for them; one
        ''' geocoded_waypoint per via point holds its index.
        ''' </summary>
        Private Shared Function Rota(ByVal sorgu As String) As String
            Dim noktalar As New List(Of Double())
            noktalar.Add(Nokta(Parametre(sorgu, "origin")))
            Dim hedef = Parametre(sorgu, "destination").Split("|"c)
            Dim aralar As New List(Of String)(hedef.Skip(1))
            aralar.AddRange(Parametre(sorgu, "waypoints").Split("|"c))
            For Each v In aralar
                If v <> "" AndAlso Not v.StartsWith("optimize", StringComparison.OrdinalIgnoreCase) Then noktalar.Add(Nokta(v))
            Next
            noktalar.Add(Nokta(hedef(0)))

            Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><DirectionsResponse><status>OK</status>")
            For i = 1 To noktalar.Count - 2
                sb.Append("<geocoded_waypoint>").Append(i - 1).Append("</geocoded_waypoint>")
            Next
            sb.Append("<route>")
            For i = 1 To noktalar.Count - 1
                Dim a = noktalar(i - 1), b = noktalar(i)
                Dim metre = Math.Round(Mesafe(a, b))
                sb.Append("<step><leg><segment>")
                sb.AppendFormat(Inv, "<distance><value>{0}</value></distance><duration><value>{1}</value></duration>", metre, Math.Round(metre / Hiz))
                sb.Append("<overview_polyline><points>").Append(System.Security.SecurityElement.Escape(PolylineKodla({a, b}))).Append("</points></overview_polyline>")
                sb.Append("</segment></leg></step>")
            Next
            sb.Append("</route></DirectionsResponse>")
            Return sb.ToString()
        End Function

        ''' <summary>Great-circle distance in metres (haversine, mean earth radius).</summary>
        Private Shared Function Mesafe(ByVal a As Double(), ByVal b As Double()) As Double
            Dim f1 = a(0) * Math.PI / 180, f2 = b(0) * Math.PI / 180
            Dim df = f2 - f1, dl = (b(1) - a(1)) * Math.PI / 180
            Dim h = Math.Sin(df / 2) ^ 2 + Math.Cos(f1) * Math.Cos(f2) * Math.Sin(dl / 2) ^ 2
            Return 2 * 6371000.0 * Math.Atan2(Math.Sqrt(h), Math.Sqrt(1 - h))
        End Function

        ''' <summary>
        ''' The encoded polyline form (1e-5 degree steps; each value the difference from the previous
        ''' point, sign in the low bit, in 5-bit groups low first, 0x20 marking a following group, plus 63).
        ''' </summary>
        Private Shared Function PolylineKodla(ByVal noktalar As IEnumerable(Of Double())) As String
            Dim sb As New StringBuilder()
            Dim onceki = {0L, 0L}
            For Each p In noktalar
                For k = 0 To 1
                    Dim v As Long = CLng(Math.Round(p(k) * 100000.0))
                    Dim d As Long = v - onceki(k)
                    onceki(k) = v
                    Dim u As Long = If(d < 0, Not (d << 1), d << 1)
                    While u >= &H20
                        sb.Append(ChrW(CInt((&H20 Or (u And &H1F)) + 63)))
                        u >>= 5
                    End While
                    sb.Append(ChrW(CInt(u + 63)))
                Next
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The z, x, y of a path ending in z/x/y (the y may carry an image extension), or Nothing.</summary>
        Private Shared Function TileAdresi(ByVal parcalar As String()) As Integer()
            Dim n = parcalar.Length
            Dim z, x, y As Integer
            If Integer.TryParse(parcalar(n - 3), z) AndAlso Integer.TryParse(parcalar(n - 2), x) AndAlso
               Integer.TryParse(Path.GetFileNameWithoutExtension(parcalar(n - 1)), y) AndAlso
               z >= 0 AndAlso z <= 30 AndAlso x >= 0 AndAlso y >= 0 AndAlso x < (1L << z) AndAlso y < (1L << z) Then Return {z, x, y}
            Return Nothing
        End Function

        ''' <summary>
        ''' A tile drawn for its address: a checker colour by x+y, a 64-pixel grid, the border and
        ''' the address written in the middle.
        ''' </summary>
        Private Shared Function Tile(ByVal z As Integer, ByVal x As Integer, ByVal y As Integer) As Byte()
            Using bmp As New Bitmap(256, 256, PixelFormat.Format32bppArgb), g = Graphics.FromImage(bmp)
                g.Clear(If((x + y) Mod 2 = 0, Color.FromArgb(222, 236, 214), Color.FromArgb(206, 222, 236)))
                Using ince As New Pen(Color.FromArgb(170, 180, 170)), kalin As New Pen(Color.FromArgb(90, 100, 90), 2)
                    For k = 64 To 192 Step 64
                        g.DrawLine(ince, k, 0, k, 256)
                        g.DrawLine(ince, 0, k, 256, k)
                    Next
                    g.DrawRectangle(kalin, 1, 1, 254, 254)
                End Using
                Using f As New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold)
                    Dim yazi = z & "/" & x & "/" & y
                    Dim boy = g.MeasureString(yazi, f)
                    g.DrawString(yazi, f, Brushes.Black, (256 - boy.Width) / 2, (256 - boy.Height) / 2)
                End Using
                Using ms As New MemoryStream()
                    bmp.Save(ms, ImageFormat.Png)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' Heights read from an ESRI ASCII grid of whole metres (ncols, nrows, xllcenter/xllcorner,
    ''' yllcenter/yllcorner, cellsize in degrees, NODATA_value, then the rows from north to south).
    ''' A point's height is the bilinear blend of the four samples around it, in whole metres; points
    ''' outside the grid take its nearest edge.
    ''' </summary>
    Public Class YukseklikIzgarasi

        Private ReadOnly _h As Double(,)
        Private ReadOnly _x0, _y0, _hucre As Double
        Private ReadOnly _nc, _nr As Integer

        Public Sub New(ByVal dosya As String)
            Dim basliklar As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
            Dim degerler As New List(Of Double)
            For Each satir In File.ReadAllLines(dosya)
                Dim p = satir.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If p.Length = 0 Then Continue For
                If p.Length = 2 AndAlso Char.IsLetter(p(0)(0)) Then
                    basliklar(p(0)) = Double.Parse(p(1), CultureInfo.InvariantCulture)
                Else
                    degerler.AddRange(p.Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)))
                End If
            Next
            _nc = CInt(basliklar("ncols"))
            _nr = CInt(basliklar("nrows"))
            _hucre = basliklar("cellsize")
            ' Corner coordinates name the outer edge of the first cell, centre ones its sample.
            _x0 = If(basliklar.ContainsKey("xllcenter"), basliklar("xllcenter"), basliklar("xllcorner") + _hucre / 2)
            _y0 = If(basliklar.ContainsKey("yllcenter"), basliklar("yllcenter"), basliklar("yllcorner") + _hucre / 2)
            ReDim _h(_nr - 1, _nc - 1)
            For r = 0 To _nr - 1
                For c = 0 To _nc - 1
                    _h(_nr - 1 - r, c) = degerler(r * _nc + c)
                Next
            Next
        End Sub

        ''' <summary>Size of a cell in metres north-south, the answer's resolution.</summary>
        Public ReadOnly Property HucreMetre As Double
            Get
                Return Math.Round(_hucre * 111320.0, 1)
            End Get
        End Property

        Public Function Yukseklik(ByVal enlem As Double, ByVal boylam As Double) As Double
            Dim fx = Math.Min(Math.Max((boylam - _x0) / _hucre, 0), _nc - 1)
            Dim fy = Math.Min(Math.Max((enlem - _y0) / _hucre, 0), _nr - 1)
            Dim c0 = Math.Min(CInt(Math.Floor(fx)), _nc - 2), r0 = Math.Min(CInt(Math.Floor(fy)), _nr - 2)
            Dim tx = fx - c0, ty = fy - r0
            Dim h = (_h(r0, c0) * (1 - tx) + _h(r0, c0 + 1) * tx) * (1 - ty) + (_h(r0 + 1, c0) * (1 - tx) + _h(r0 + 1, c0 + 1) * tx) * ty
            Return Math.Round(h)
        End Function

    End Class

End Namespace
