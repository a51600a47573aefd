' Fetches elevations for a set of coordinate points from whichever elevation service is active. It
' also fetches a driving route through the current route's origin, destination and via points.
' Both use plain HTTP GET requests with hand-built query strings. Replies are parsed by string
' splitting or XML lookup, so each branch depends on the exact layout of its service's reply.
' Elevations are written into the Z of the caller's own array, in reply order. The route function
' stores distance, time, waypoint order and projected polyline vertices on the shared route
' object, then refreshes the active drawing.
Imports System.Math

Imports System.Windows.Forms
Imports System.Xml
Imports ObjLib
Imports ObjLib.DrawingSession

Partial Public Class setcadmapclass


    ''' <summary>
    ''' Picks one branch by the active provider's title. A matching branch returns the same array
    ''' with Z filled in, or shows the error and returns Nothing, so the last branch runs only when
    ''' no title matched. Coordinates go out with commas swapped to dots. The reply's dots are
    ''' turned into commas before CDbl, so parsing follows the current culture.
    ''' </summary>
    Public Shared Function map_get_elevation(pointarray1() As ObjLib.Vector) As ObjLib.Vector()
        Dim elvstr As String = ""
        If ActiveElevationProvider.Title = "Google" Then
            For i1 As Integer = 0 To pointarray1.Count - 1
                ' Builds "X,Y|X,Y|..." with no pipe after the last pair; e.g. points (41.1, 29.2)
                ' and (41.3, 29.4) give "41.1,29.2|41.3,29.4" even where the culture writes
                ' "41,1".
                elvstr = elvstr + pointarray1(i1).X.ToString.Replace(",", ".") + "," + pointarray1(i1).Y.ToString.Replace(",", ".")
                If i1 < pointarray1.Count - 1 Then
                    elvstr = elvstr + "|"
                End If
            Next
            Dim RequestURL As String = ActiveElevationProvider.domain + "json?" + elvstr


            Try
                Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(RequestURL)
                request.Timeout = 10000
                request.ReadWriteTimeout = 10000
                Using resStream As System.IO.Stream = request.GetResponse().GetResponseStream()
                    Dim geresult As String = New System.IO.StreamReader(resStream, System.Text.Encoding.UTF8).ReadToEnd()


                    Dim resultlist As New List(Of ObjLib.Vector)
                    ' Each result object ends at a closing brace, so every chunk holding an
                    ' "elevation" key maps to the next point in order; extra results overrun the
                    ' array and land in the Catch.
                    Dim ss() As String = geresult.Split("}")
                    Dim i1 As Integer = 0

                    For Each s As String In ss
                        If s.Contains("""elevation""") Then


                            Dim ss1() As String = s.Split(",")
                            For j As Integer = 0 To ss1.Count - 1
                                If ss1(j).Contains("""elevation""") Then
                                    ' The value is the text after the last colon, e.g. a field
                                    ' "elevation": 1608.6 gives " 1608.6", which becomes "1608,6"
                                    ' before conversion.
                                    Dim ss2() As String = ss1(j).Split(":")
                                    pointarray1(i1).Z = CDbl(ss2(ss2.Count - 1).Replace(".", ","))
                                End If
                            Next


                            i1 = 1 + i1
                        End If
                    Next

                    Return pointarray1
                End Using
            Catch e As Exception
                MsgBox(e.Message)
                Exit Function
            End Try
        End If
        If ActiveElevationProvider.Title = "GOogle, daha yava" Then


            For i1 As Integer = 0 To pointarray1.Count - 1
                elvstr = elvstr + pointarray1(i1).X.ToString.Replace(",", ".") + "," + pointarray1(i1).Y.ToString.Replace(",", ".")
                If i1 < pointarray1.Count - 1 Then
                    elvstr = elvstr + "|"
                End If
            Next
            Dim RequestURL As String = ActiveElevationProvider.domain + "json?" + elvstr


            Try
                Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(RequestURL)
                request.Timeout = 10000
                request.ReadWriteTimeout = 10000
                Using resStream As System.IO.Stream = request.GetResponse().GetResponseStream()
                    Dim geresult As String = New System.IO.StreamReader(resStream, System.Text.Encoding.UTF8).ReadToEnd()


                    Dim resultlist As New List(Of ObjLib.Vector)
                    ' This branch reads the reply line by line and expects each "elevation" key on
                    ' its own line.
                    Dim ss() As String = geresult.Split(vbLf)
                    Dim i1 As Integer = 0

                    For Each s As String In ss
                        If s.Contains("""elevation""") Then
                            ' Takes the text after the first colon and strips the trailing comma
                            ' and carriage return, so a line ending in "12.5," yields "12,5"
                            ' before conversion.
                            Dim val As Double = CDbl(s.Split(":")(1).Replace(",", "").Replace(vbCr, "").Replace(".", ","))

                            pointarray1(i1).Z = val

                            i1 = 1 + i1
                        End If

                    Next

                    Return pointarray1
                End Using
            Catch e As Exception
                MsgBox(e.Message)
                Exit Function
            End Try
        End If


        If ActiveElevationProvider.Title = "Open_elevation" Then
            ' Sends X values and Y values as two separate comma lists; Left drops the trailing
            ' comma of each, e.g. two points give "locations=41.1,41.3&longitudes=29.2,29.4".
            elvstr = "locations="
            For i1 As Integer = 0 To pointarray1.Count - 1
                elvstr = elvstr + pointarray1(i1).X.ToString.Replace(",", ".") + ","
            Next
            elvstr = Microsoft.VisualBasic.Left(elvstr, Len(elvstr) - 1)
            elvstr = elvstr + "&longitudes="
            For i1 As Integer = 0 To pointarray1.Count - 1
                elvstr = elvstr + pointarray1(i1).Y.ToString.Replace(",", ".") + ","
            Next

            elvstr = Microsoft.VisualBasic.Left(elvstr, Len(elvstr) - 1)
            Dim apikey As String = ActiveElevationProvider.apiKey

            elvstr = elvstr.Replace("|", ",")


            Dim RequestURL As String = ActiveElevationProvider.domain + elvstr


            Try
                Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(RequestURL)
                request.Timeout = 10000
                request.ReadWriteTimeout = 10000
                Using resStream As System.IO.Stream = request.GetResponse().GetResponseStream()
                    ' Only the text between the first "[" and the next "]" is kept, and each
                    ' comma-separated number in it becomes the Z of the point at the same index.
                    Dim geresult1 As String = New System.IO.StreamReader(resStream, System.Text.Encoding.UTF8).ReadToEnd().Split("[")(1).Split("]")(0)


                    Dim i1 As Integer = 0
                    For Each s2 As String In geresult1.Split(",")
                        pointarray1(i1).Z = CDbl(s2.Replace(".", ","))
                        i1 = 1 + i1
                    Next

                    Return pointarray1
                End Using
            Catch e As Exception
                MsgBox(e.Message)
                Exit Function
            End Try
        End If
        ' elvstr is still empty here, since every earlier branch that built it has returned; pairs
        ' are joined with plain commas, so two points give "X1,Y1,X2,Y2".
        For i1 As Integer = 0 To pointarray1.Count - 1
            elvstr = elvstr + pointarray1(i1).X.ToString.Replace(",", ".") + "," + pointarray1(i1).Y.ToString.Replace(",", ".")
            If i1 < pointarray1.Count - 1 Then
                elvstr = elvstr + ","
            End If
        Next

        Dim apiKey1 As String = ActiveElevationProvider.apiKey
        ' The request is skipped when the provider needs a key and none is set; the function then
        ' ends without a Return and yields Nothing, as it also does after a caught error in this
        ' branch.
        If Not ActiveElevationProvider.apikeyrequired Or apiKey1 <> "" Then
            Dim RequestURLa As String = My.Settings.ElevationListUrl + "?key=" + apiKey1 + "&points=" + elvstr


            Try
                Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(RequestURLa)
                request.Timeout = 10000
                request.ReadWriteTimeout = 10000
                Using resStream As System.IO.Stream = request.GetResponse().GetResponseStream()
                    Dim geresult As String = New System.IO.StreamReader(resStream, System.Text.Encoding.UTF8).ReadToEnd()

                    Dim resultlist As New List(Of ObjLib.Vector)
                    ' Drops everything before the first "[" and splits into objects; for each one
                    ' holding an "elevations" key, the value after the colon of its last comma
                    ' field becomes the next point's Z.
                    Dim ss() As String = geresult.Split("[")(1).Split("}")
                    Dim i1 As Integer = 0
                    For Each s As String In ss
                        If s.Contains("""elevations""") Then
                            Dim ss1() As String = s.Split(",")
                            Dim ss2() As String = ss1(ss1.Count - 1).Split(":")
                            Dim d As Double = CDbl(ss2(1).Replace(".", ","))
                            pointarray1(i1).Z = d
                            i1 = 1 + i1
                        End If
                    Next



                    Return pointarray1
                End Using
            Catch e As Exception
                MsgBox(e.Message)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Requests a driving route for the shared route object and returns "km|minutes", each rounded
    ''' to two places, or Nothing on any error.
    ''' </summary>
    Public Shared Function Map_get_Route_google(optmstr As String) As String
        Dim sonuc As String = ""


        Dim tobj = ObjLib.DrawingSession.ActiveMainform1.aMap.getMap.getRoute
        Dim strurl As String = "origin=" + tobj.getOrigin.X.ToString.Replace(",", ".") + "," + tobj.getOrigin.Y.ToString.Replace(",", ".") &
   "&destination=" + tobj.getDestination.X.ToString.Replace(",", ".") + "," + tobj.getDestination.Y.ToString.Replace(",", ".")


        ' The caller's string is inserted right after the destination, and the via points follow
        ' it each prefixed by "|", so it must supply the parameter text those points extend.
        strurl = strurl + optmstr

        Dim nn As Integer = 0
        For Each p As ObjLib.Vector In tobj.getViaPoints
            strurl = strurl + "|" + p.X.ToString.Replace(",", ".") + "," + p.Y.ToString.Replace(",", ".")
            nn = 1 + nn
            ' nn counts points already added, so the loop stops after the 24th via point.
            If nn > 23 Then
                Exit For
            End If
        Next

        Dim GoogleRouteURL As String = My.Settings.DirectionsUrl + strurl + "&sensor=false&mode=driving"
        Try

            Dim geresult As String
            Using client1 As New System.Net.WebClient()
                geresult = client1.DownloadString(GoogleRouteURL)
            End Using
            Dim xm As New XmlDocument()
            xm.LoadXml(geresult)

            ' Only elements exactly three levels below each step element are examined; names other
            ' than the polyline, distance and duration fall through the empty cases.
            Dim xm1 As XmlNodeList = xm.GetElementsByTagName("step")


            Dim sodx As Double = 0
            Dim sody As Double = 0
            Dim xv As New List(Of ObjLib.Vector)
            For Each node1 As XmlNode In xm1

                For Each node2 As XmlNode In node1
                    For Each node3 As XmlNode In node2

                        For Each node4 As XmlNode In node3
                            Select Case node4.Name
                                Case "end_location"
                                Case "weight"
                                Case "coord"
                                Case "start_location"

                                Case "overview_polyline" 'eger olursa <points> sonrasi var
                                    Dim arr As System.Collections.ObjectModel.Collection(Of Double) = decodePolyline(node4.ChildNodes(0).InnerText)

                                    ' The decoded list holds pairs; the first value of each pair
                                    ' goes to X and the second to Y, after a round trip through
                                    ' text with dots turned into commas.
                                    For i1 As Integer = 0 To arr.Count - 2 Step 2
                                        Dim stry1 As String = arr(i1).ToString
                                        Dim strx1 As String = arr(i1 + 1).ToString

                                        xv.Add(New ObjLib.Vector(CDbl(stry1.Replace(".", ",")), CDbl(strx1.Replace(".", ",")), 0))
                                    Next


                                Case "distance"

                                    ' The first child of these nodes is parsed as a number and
                                    ' summed over all steps: metres into sody, seconds into sodx.
                                    sody = sody + CDbl(Replace(node4.ChildNodes(0).InnerText, ".", ","))


                                Case "duration"

                                    sodx = sodx + CDbl(Replace(node4.ChildNodes(0).InnerText, ".", ","))
                            End Select
                        Next
                    Next
                Next
            Next
            tobj = ObjLib.DrawingSession.ActiveMainform1.aMap.getMap.getRoute
            tobj.setDistance = sody
            tobj.setTime = sodx
            ' The order starts at 0 and adds one entry per child of each geocoded_waypoint element
            ' (its value plus one). It ends with the count so far, e.g. [0, 1, 2] gets 3 appended.
            tobj.getWaypointOrder.Add(0)

            Dim xmn As XmlNodeList = xm.GetElementsByTagName("geocoded_waypoint")
            For Each no As XmlNode In xmn
                For Each no1 As XmlNode In no
                    tobj.getWaypointOrder.Add(Val(no1.Value) + 1)
                Next
            Next

            tobj.getWaypointOrder.Add(tobj.getWaypointOrder.Count)
            ObjLib.DrawingSession.ActiveMainform1.aMap.getMap.getRoute = tobj


            ' Divides metres by 1000 and seconds by 60; e.g. 12340 m and 930 s give "12.34|15.5",
            ' written with the current culture's decimal separator.
            sonuc = CStr(Math.Round((sody / 1000), 2)) + "|" + CStr(Math.Round(sodx / 60, 2))
            xm = Nothing

            Dim aa1 As New ObjLib.Vector(yatayKaydir, dikeyKaydir, 0)
            Dim cizgitips As ObjLib.CizgiTipi = ObjLib.DrawingSession.ActiveDoc1.getDatabase.getCizgiTipi
            Dim layers As ObjLib.Layers = ObjLib.DrawingSession.ActiveDoc1.getDatabase.getLayers.add(MAP_LAYER)


            Dim clatlng1 As New DotNetCoords.LatLng(centerLatLng.X, centerLatLng.Y)
            Dim cc1 As DotNetCoords.UtmRef = clatlng1.ToUtmRef

            tobj = ObjLib.DrawingSession.ActiveMainform1.aMap.getMap.getRoute
            For i1 As Integer = 0 To xv.Count - 1

                Dim dx As Double = xv(i1).X

                ' Swaps the stored pair back, so the second decoded value of each pair becomes X
                ' before projection.
                Dim kucukvec As New ObjLib.Vector(xv(i1).Y, dx, 0)
                ' Scales by 1e8, subtracts the shared offset kaydirvec, then applies the shared
                ' horizontal and vertical scales. The vertices line up with the map only when
                ' those shared values match the displayed map. Vertices are appended to the
                ' route's existing list; nothing here clears it.
                Dim uu As ObjLib.Vector = kucukvec * 100000000.0 - CType(kaydirvec, ObjLib.Vector)
                uu.X = uu.X * yatayscale
                uu.Y = uu.Y * dikeyscale
                tobj.getVectors.Add(uu)

            Next
            ObjLib.DrawingSession.ActiveMainform1.aMap.getMap.getRoute = tobj

            ' Updates, zooms to all and redraws the active document so the new route appears.
            ObjLib.DrawingSession.ActiveDoc1.update(False)
            ObjLib.DrawingSession.ActiveDoc1.zoomAll()
            ObjLib.DrawingSession.ActiveDoc1.redraw()

            Return sonuc

        Catch e As Exception
            MsgBox(e.Message)

        End Try

    End Function


End Class
