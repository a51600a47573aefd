' Fetches a route as XML from a web service and draws it into the active child window's Engine2d,
' and separately moves one block insert to a point from a fixed lat/lng table.
' Map_get_Route_google reads start, end and avoid points from Engine2d, builds the request, sums
' distance and duration, fills Routes and passes each encoded polyline through decodePolyline
' before scaling the points into drawing space with kaydirvec, yatayscale and dikeyscale.
' Map_konum_guncelle converts a lat/lng row to UTM and shifts it by yatayKaydir/dikeyKaydir. Both
' routines end with DrawAll, Selectallolanlar and Clear on the active document.
Imports System.Collections.ObjectModel
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices
Imports ObjLib
Imports DotNetCoords
Imports Resources

Partial Public Class setcadmapclass_itrf
    Dim _textObj As New TextObj
    Dim _sequence As Integer = 12000
    Public KocaeliKarasu As Double(,) = {{-59274.7310149963, 34232.5854909892}, {-59332.5158638781, 32262.6635532464}, {-60374.7681317527, 29423.2519257866}, {-57826.3985412154, 25832.3675543954}, {-56436.3787645587, 26237.7899834234}, {-54698.8540437379, 25716.5325746731}, {-54293.4316088797, 24963.6052064781}, {-52787.5768508349, 24152.760348422}, {-52497.9893973648, 23341.9154903659}, {-51745.0620183424, 23341.9154903659}, {-50586.7122044618, 22415.2356525876}, {-50123.3722789096, 20619.793466892}, {-47111.6627628201, 17839.7539535568}, {-47575.0026883723, 16970.9916056396}, {-48965.022465029, 16970.9916056396}, {-49949.6198068275, 17550.1665042511}, {-49949.3017680586, 18534.355527097}, {-50991.4985484658, 17781.0194061637}, {-52034.0133809583, 18302.276814914}, {-51918.1783995702, 16912.2570582464}, {-52613.1882878986, 16390.9996494961}, {-51049.4160391598, 14653.4749536616}, {-51165.5690726332, 12974.2765004267}, {-50296.8067122227, 12453.0190916764}, {-48848.6813423053, 12685.008542985}, {-48848.6813423053, 11989.9986646512}, {-45141.9619378874, 12511.2560734015}, {-42130.0643326316, 11237.3912431854}, {-37322.0281002053, 11469.6150860365}, {-34715.2317460972, 11874.9501740408}, {-34574.5962090029, 9209.93463439697}, {-32431.9138457658, 7067.28221009295}, {-27972.2670623256, 7009.3647202318}, {-25365.9799810943, 7356.8696593987}, {-22701.7754091689, 7820.20957828789}, {-21427.5906139003, 8746.88941606627}, {-22528.2877162159, 9789.69848656344}, {-21254.1029209473, 11063.8832635087}, {-20327.616025293, 12512.3803208096}, {-19400.8643772249, 13613.0790880155}, {-18995.3701588054, 14424.1908604241}, {-16968.186214357, 15756.5604960914}, {-17084.0211957451, 16683.2403338698}, {-17779.0310840734, 17436.1677020647}, {-16620.9478337535, 17436.4610065311}, {-16794.4337422749, 18420.7650297042}, {-15288.507227478, 18478.9503429346}, {-14941.0022833138, 19868.9700996021}, {-14130.1574135974, 20506.0624880748}, {-13319.5795602076, 20622.190758908}, {-12798.2508533819, 21433.3038814869}, {-12914.08583477, 22475.8186989876}, {-14071.197245656, 21911.4835676213}, {-15055.5455103375, 21911.0763821591}, {-15518.8854358898, 22548.1687706318}, {-15287.4645502306, 23417.3383040111}, {-15866.8885211454, 23996.9199402248}, {-16793.5683722498, 24170.6724098083}, {-17720.2482233543, 23939.0024503637}, {-16967.3208443319, 25097.3522475866}, {-18878.5980372348, 25271.1047171701}, {-21079.4626836079, 25213.1872273089}, {-22643.4209941888, 25386.6899121571}, {-24265.2968086913, 25502.2755619217}, {-26118.6565109002, 25676.0280315051}, {-27682.6148479345, 25849.5316259093}, {-29246.5731981946, 26023.035675092}, {-30463.0266175145, 26138.6226891912}, {-31505.7275779753, 26370.0451377884}, {-32895.9936872202, 26486.2864863065}, {-34402.0341334161, 26659.7919129895}, {-35386.6314752146, 27181.0493217399}, {-36603.1446462036, 27992.300113915}, {-37993.1644228603, 28571.4750125265}, {-39556.936671599, 29440.2373604437}, {-40599.6367524261, 29845.4132145165}, {-41700.0690756127, 30656.2580725726}, {-43321.7588150455, 31235.4329711841}, {-45290.9534986424, 31409.1854407675}, {-46912.8284996307, 31640.6092800308}, {-48592.6210045324, 31872.0335740661}, {-50677.3478358432, 32218.4808811656}, {-52762.7499286064, 32739.249180297}, {-54789.8621028974, 32970.9191397416}, {-56875.9556780691, 33432.1544993584}, {-58150.8876693861, 33720.7818676563}, {-59135.6718432004, 34068.0479234948}}
    Private ProviderNames As New List(Of String)
    Public LayerId As Integer = 0

    '«««««««««««««««««««««««««« routemapgoogle »»»»»»»»»»»»»»»»»»»»»»»»»»
    Public Shared Function Map_get_Route_google(ByVal optmstr As String) As String
        ' Returned on success as distance and duration; when an exception is caught the message is
        ' shown and the function ends without a Return, so callers receive Nothing.
        Dim routeInfo As String = StringTable.CachedText12()
        Dim origin2 = CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get).ActiveMdiChild1.Engine2d
        ' Each coordinate's ToString text has every CachedText18 replaced by CachedText19, and
        ' CachedText18 is then reused as the separator between X and Y.
        Dim url As String = StringTable.CachedText139() & origin2.StartPos.X.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & origin2.StartPos.Y.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText141() & origin2.EndPos.X.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & origin2.EndPos.Y.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19())
        ' optmstr is appended as is, after start and end, so it must already be in query form.
        url = url & optmstr
        Dim counter As Integer = 0
        ' The check runs after the counter increments, so at most 24 avoid points are sent; with
        ' 30 points, only the first 24 (indexes 0 to 23) are used and the rest are dropped.
        For Each way_avoid As Vector In origin2.WayAvoidpoints
            url = url & StringTable.CachedText111() & way_avoid.X.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19()) & StringTable.CachedText18() & way_avoid.Y.ToString.Replace(StringTable.CachedText18(), StringTable.CachedText19())
            counter = counter + 1
            If counter > 23 Then
                Exit For
            End If
        Next
        Dim urls As String = StringTable.CachedText144() & url & StringTable.CachedText145()
        Try
            Dim xmlstr As String
            ' DownloadString blocks until the whole response arrives; any network failure jumps to
            ' the Catch below, before Engine2d is changed.
            Using request As WebClient = New WebClient()
                xmlstr = request.DownloadString(urls)
            End Using
            Dim xmlurl As New XmlDocument
            ' With no resolver, external DTDs and entities named in the response are not fetched
            ' while parsing.
            xmlurl.XmlResolver = Nothing
            xmlurl.LoadXml(xmlstr)
            Dim nodes As XmlNodeList = xmlurl.GetElementsByTagName(StringTable.CachedText146())
            ' northingOK ends up as Cumulative_Distance and eastingOK as Cumulative_Duration; each
            ' sums every matching node across the whole response.
            Dim northingOK = 0.0
            Dim eastingOK = 0.0
            Dim points As New List(Of Vector)
            ' Only nodes exactly four levels below each matched element are examined, so a
            ' differently nested response yields no points and zero totals.
            For Each nod As XmlNode In nodes
                For Each n As XmlNode In nod
                    For Each no As XmlNode In n
                        For Each no_ As XmlNode In no
                            Select Case no_.Name
                                Case StringTable.CachedText150()
                                    ' If decodePolyline returns Nothing, coords.Count throws and
                                    ' the Catch reports it; otherwise the flat lat,lng list is
                                    ' paired into vectors with latitude in X and longitude in Y,
                                    ' after the points of earlier nodes.
                                    Dim coords = decodePolyline(no_.ChildNodes(0).InnerText)
                                    For i = 0 To coords.Count - 2 Step 2
                                        Dim eastingvalue = coords(i).ToString
                                        Dim northingValue = coords(i + 1).ToString
                                        ' The vector is built from strings, with the reverse of
                                        ' the replacement used when building the query.
                                        points.Add(New Vector(eastingvalue.Replace(StringTable.CachedText19(), StringTable.CachedText18()), northingValue.Replace(StringTable.CachedText19(), StringTable.CachedText18()), 0))
                                    Next
                                ' These cases have empty bodies, so matching nodes contribute
                                ' nothing.
                                Case StringTable.CachedText147()
                                Case StringTable.CachedText148()
                                Case StringTable.CachedText149()
                                Case StringTable.CachedText152()
                                Case StringTable.CachedText151()
                                    ' Replace yields a string that is converted implicitly to
                                    ' Double on addition; text that does not parse raises and ends
                                    ' the whole method in the Catch.
                                    northingOK = northingOK + Replace(no_.ChildNodes(0).InnerText, StringTable.CachedText19(), StringTable.CachedText18())
                                Case StringTable.CachedText153()
                                    eastingOK = eastingOK + Replace(no_.ChildNodes(0).InnerText, StringTable.CachedText19(), StringTable.CachedText18())
                            End Select
                        Next
                    Next
                Next
            Next
            Dim giydur_ As Object = CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get).ActiveMdiChild1.Engine2d
            giydur_.Cumulative_Duration = eastingOK
            giydur_.Cumulative_Distance = northingOK
            ' Routes gets 0, then each child value plus one, then a value read from Routes itself
            ' through CachedText158 after those Adds. Nothing here clears Routes first, so
            ' repeated calls append to earlier contents.
            giydur_.Routes.Add(0)
            nodes = xmlurl.GetElementsByTagName(StringTable.CachedText157())
            For Each wayp As XmlNode In nodes
                For Each r As XmlNode In wayp
                    ' Val gives 0 for unreadable or Nothing values (such as an element child's
                    ' Value), so those children add 1 rather than failing.
                    giydur_.Routes.Add(Val(r.Value) + 1)
                Next
            Next
            giydur_.Routes.Add(CallByName(giydur_.Routes, StringTable.CachedText158(), CallType.Get))
            ' The engine object is written back through the same late-bound property it was read
            ' from.
            CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get).ActiveMdiChild1.Engine2d = giydur_

            ' Kilometres, then minutes: for example, northingOK 12345 gives 12.35 and eastingOK 930
            ' gives 15.5.
            routeInfo = (Math.Round(northingOK / 1000.0, 2)) & StringTable.CachedText111() & (Math.Round(eastingOK / 60, 2))
            xmlurl = Nothing
            ' write the polyline on drawing
            Dim startPos_ As New Vector(yatayKaydir, dikeyKaydir, 0)
            Dim sablonci As CizgiTipi = DrawingSession.ActiveDoc1.Property1.Objectline
            Dim Pipe1 As Layers = CallByName(DrawingSession.ActiveDoc1.Property1.Layers, StringTable.CachedText39(), CallType.Get, StringTable.CachedText27())

            Dim origin3 As New DotNetCoords.LatLng(centerLatLng.X, centerLatLng.Y)
            Dim coord2 = origin3.ToUtmRef

            Dim varx2 = CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get).ActiveMdiChild1.Engine2d
            Dim i_ As Integer
            ' Swaps the axes, multiplies by 100000000 to undo decodePolyline's divide, subtracts
            ' kaydirvec, then scales each axis. A point with X 0.0000002 and Y 0.0000001 becomes
            ' (10, 20) before the shift.
            For i_ = 0 To points.Count - 1
                Dim northing__ As Double = points(i_).X
                Dim easting__ As Double = points(i_).Y
                Dim ln As New Vector(easting__, northing__, 0) '#### web wrong sequence bu betton sitelerde boyle easting_, northing_
                Dim varx__ = ln * 100000000 - CType(kaydirvec, Vector)
                varx__.X *= yatayscale
                varx__.Y *= dikeyscale
                ' Points are appended to the collection reached through CachedText159 on the
                ' engine, after any already there.
                CallByName(varx2, StringTable.CachedText159(), CallType.Get).Add(varx__)
            Next
            CallByName(DrawingSession.ActiveMainform1, StringTable.CachedText87(), CallType.Get).ActiveMdiChild1.Engine2d = varx2
            ' Redraws, then selects and clears, the same closing sequence used by
            ' Map_konum_guncelle.
            DrawingSession.ActiveDoc1.DrawAll(False)
            DrawingSession.ActiveDoc1.Selectallolanlar()
            DrawingSession.ActiveDoc1.Clear()
            Return routeInfo
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Decodes an encoded polyline into a flat list alternating latitude and longitude, each a
    ''' running sum of zigzag-encoded deltas divided by 100000000. Null input, or input equal to
    ''' CachedText12, gives Nothing rather than an empty list, so callers must check before reading
    ''' Count.
    ''' </summary>
    Public Shared Function decodePolyline(ByVal polyline As String) As Collection(Of Double)
        If polyline Is Nothing OrElse polyline = StringTable.CachedText12() Then
            Return Nothing
        End If
        Dim polylinechars As Char() = polyline.ToCharArray()
        Dim points As Collection(Of Double) = New Collection(Of Double)()
        Dim index As Integer = 0, currentLat As Integer = 0, currentLng As Integer = 0, next5bits, sum, shifter As Integer
        While index < polylinechars.Length
            ' calculate next latitude
            sum = 0
            shifter = 0
            Do
                ' Each character minus 63 holds five data bits, low group first; a value of 32 or
                ' more means another character follows. For example 'A' (65) gives 2 with no
                ' continuation.
                next5bits = AscW(polylinechars(index)) - 63
                index = index + 1
                sum = sum Or ((next5bits And 31) << shifter)
                shifter = shifter + 5
            Loop While next5bits >= 32 AndAlso index < polylinechars.Length

            ' A latitude that uses up the last character has no longitude after it and is dropped,
            ' so 'A' alone decodes to an empty list.
            If index >= polylinechars.Length Then
                Exit While
            End If

            ' Zigzag decoding: an odd sum means a negative delta. 'A' gives sum 2 and delta +1;
            ' '@' gives sum 1 and Not 0 = -1; so 'A@' yields the pair 0.00000001, -0.00000001.
            currentLat += If(sum And 1, Not (sum >> 1), (sum >> 1))
            ' calculate next longitude

            sum = 0
            shifter = 0
            Do
                next5bits = AscW(polylinechars(index)) - 63
                index = index + 1
                sum = sum Or ((next5bits And 31) << shifter)
                shifter = shifter + 5
            Loop While next5bits >= 32 AndAlso index < polylinechars.Length

            ' Only a longitude cut off mid-number is discarded; one that ends exactly at the last
            ' character is kept, completing the final pair.
            If index >= polylinechars.Length AndAlso next5bits >= 32 Then
                Exit While
            End If

            currentLng += If(sum And 1, Not (sum >> 1), sum >> 1)

            ' Latitude and longitude are appended together, so the list length is always even.
            points.Add(Convert.ToDouble(currentLat) / 100000000.0)
            points.Add(Convert.ToDouble(currentLng) / 100000000.0)
        End While
        Return points
    End Function

    ''' <summary>
    ''' Moves the first block insert on a visible, unfrozen layer to the current table row converted
    ''' to UTM, shifted by yatayKaydir/dikeyKaydir and rotated about Z, then refreshes the document.
    ''' </summary>
    Sub Map_konum_guncelle()
        Dim utmcoornew = StringTable.CachedText161() & 345302.44 & StringTable.CachedText58() & 4523267.96
        Dim utm = New CoordinateConversion()
        utm.utm2LatLon_(utmcoornew)

        Dim qqq = New DotNetCoords.UTMRef(36, "N"c, 345302.44, 4523267.96)

        Dim utmLatLng As DotNetCoords.LatLng = qqq.ToLatLng

        Dim url_(,) As String = New String(7, 1) {{40.734235, 30.326465}, {40.734345, 30.329009}, {40.734454, 30.330831}, {40.734016, 30.332942}, {40.733647, 30.334891}, {40.733464, 30.336556}, {40.733223, 30.339014}, {40.733188, 30.340167}}
        ' Each call advances the counter and wraps it at 8, so starting from 0 the rows are used
        ' in the order 1 through 7, then 0, across calls.
        _pendingRefreshes += 1
        If _pendingRefreshes = 8 Then
            _pendingRefreshes = 0
        End If
        For Each lay As Layers In DrawingSession.ActiveDoc1.Property1.Layers.CollectionEntities
            If lay.IsVisible And Not lay.isFrozen Then
                ' Entities are held as GCHandle pointers; FromIntPtr recovers the handle and its
                ' Target is cast to Entity, which throws if the target is some other type.
                For Each entPtr As IntPtr In lay.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                    Dim ent As Entity = CType(entHandle.Target, Entity)
                    If ent.Type = EntityType.BlockIns Then
                        Dim blockin = CType(ent, BlockInsert)
                        ' The request times out after 1000 ms; a timeout, an error status or a
                        ' reply without a space throws, and nothing in this Sub catches it.
                        Dim htmlreq As WebRequest = System.Net.WebRequest.Create(StringTable.CachedText163())
                        htmlreq.Timeout = 1000
                        Dim result As String
                        Using htmleadr As WebResponse = htmlreq.GetResponse()
                            Dim htmleads As System.IO.Stream = htmleadr.GetResponseStream()
                            Using htmlecoder As New StreamReader(htmleads)
                                result = htmlecoder.ReadToEnd()
                                htmlecoder.Close()
                            End Using
                            htmleadr.Close()
                        End Using
                        Dim latlngstr As String = result
                        Dim latstr As String = latlngstr.Split(CChar(" "))(0)
                        Dim lngstr As String = latlngstr.Split(CChar(" "))(1)
                        Dim lat = Val(latstr)
                        Dim lng = Val(lngstr)
                        ' The parsed reply is replaced by the current table row, so the block's
                        ' position depends only on the counter, though the reply must still arrive
                        ' and split.
                        lat = url_(_pendingRefreshes, 0)
                        lng = url_(_pendingRefreshes, 1)
                        ' The UTM result is shifted by the drawing offset first, so the rotation
                        ' below acts on the shifted value.
                        Dim pot = utm.latLon2UTM_(lat, lng)
                        blockin.Origin = pot - New Vector(yatayKaydir, dikeyKaydir, 0)

                        ' Rotates the origin about the Z axis by a fixed angle; BBoxupdate follows
                        ' so the block's bounds match its new origin before it is drawn.
                        blockin.Origin = RotateVectorEksende(blockin.Origin, New Vector(0, 0, 1), 0.020943951023931952)
                        blockin.BBoxupdate()

                        blockin.Draw()
                        blockin.regen()
                        ' Leaves both loops at once, so only the first matching block insert is
                        ' moved per call.
                        GoTo konumGuncellendi
                    End If
                Next
            End If
        Next
konumGuncellendi:
        utm = Nothing
        ' Document bounds are refreshed before DrawAll whether or not any block insert was found.
        DrawingSession.ActiveDoc1.BBoxupdate()

        DrawingSession.ActiveDoc1.DrawAll(False)
        DrawingSession.ActiveDoc1.Selectallolanlar()

        DrawingSession.ActiveDoc1.Clear()
    End Sub

End Class
