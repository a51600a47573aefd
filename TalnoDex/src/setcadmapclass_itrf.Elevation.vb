' Reads a semicolon-separated coordinate file into drawing points, collects the map positions of
' selected block inserts, and fills the Z of those positions from an elevation web service.
' OpenTASKS converts each latitude/longitude row to UTM, shifts it by the view offset, rotates it
' about the Z axis and adds point entities to a layer named after the file.
' Map_get_selected_points undoes the drawing scale and offset on insert origins, so its output is
' in map units. map_get_elevation takes such points and writes each returned elevation into the Z
' of the same array, in response order. All of these share ActiveDoc1 and the shared offset and
' scale fields.
Imports ObjLib.DrawingSession
Imports System.Math
Imports ObjLib
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net.Sockets
Imports System.Net
Imports DotNetCoords
Imports System.Data.OleDb
Imports System.Data.Common
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports ObjLib.DrawingSession.Units
Imports System.IO
Imports System.Threading.Thread
Imports System.Security.Cryptography

Partial Public Class setcadmapclass_itrf

    ''' <summary>
    ''' Each line needs at least five fields: field 1 is a point count and fields 3 and 4 are
    ''' latitude and longitude. A line with an empty field 3 adds nothing, and a line with fewer
    ''' fields throws; the Finally block still closes the file.
    ''' </summary>
    Sub OpenTASKS(ByVal PATH1 As String, ByVal colors1 As AciColor)

        Dim kaydirvec1 As New Vector(yatayKaydir, dikeyKaydir, 0)
        Dim ltype1 As CizgiTipi = ActiveDoc1.linetypes.Item("CONTINUOUS")
        Dim layer1 As Layers = Nothing
        Dim layername1 As String = System.IO.Path.GetFileNameWithoutExtension(PATH1)
        ' The layer is created only once. layers_nextglid is incremented before it is assigned, so
        ' each new layer gets an id one above the last.
        If ActiveDoc1.layers.Compare(layername1) = False Then
            layer1 = New Layers(layername1, New AciColor(3), False, False, True, ltype1, 211, True)
            ActiveDoc1.layers_nextglid += 1
            layer1.glid = ActiveDoc1.layers_nextglid
            ActiveDoc1.layers.Add(layer1, layer1.Name)
        End If
        ' The layer is looked up by name, so this works whether it was just created or already
        ' existed.
        Dim layer2 = ActiveDoc1.layers.Item(layername1)

        Dim points1() As String
        Dim satir As String
        Dim reader1 As StreamReader
        Dim stream1 As FileStream
        Dim arraylist1 As New List(Of String)

        stream1 = New FileStream(PATH1, FileMode.Open)
        ' The file is decoded with code page 1254, not the default encoding.
        reader1 = New StreamReader(stream1, Encoding.GetEncoding(1254))
        Try

        Do While reader1.Peek >= 0

            satir = reader1.ReadLine

            points1 = Split(satir, ";")

            ' Val yields 0 for non-numeric text, so the loop below then runs zero times. A count
            ' of 3 gives the base point plus two scattered points.
            Dim realdouble = Val(points1(1))
            If points1(3) <> "" Then
                Dim latitude = points1(3)
                Dim longitude = points1(4)
                Dim latlong1 = New LatLng(latitude, longitude)
                Dim utm1 = latlong1.ToUtmRef()

                Dim currentPoint1 = New Vector(utm1.Easting, utm1.Northing)

                ' The fixed angle is converted from degrees to radians. The offset is subtracted
                ' before rotating, so the rotation pivots on the shifted origin.
                Dim rotvec = 64.80545304 * (PI / 180)
                Dim rot1 = RotateVectorEksende(currentPoint1 - kaydirvec1, New Vector(0, 0, 1), rotvec)

                Dim uniqueid2 = ObjLib.DrawingSession.GetGlID
                ' Each entity takes a fresh id from GetGlID and is regenerated after construction.
                Dim new_point3 = New ObjLib.PointEnt(rot1, 0, uniqueid2, layer2, colors1, -1)
                new_point3.regen()

                For i As Integer = 2 To realdouble
                    ' Each extra point lies within 0 to 100 units of the base point in X and Y,
                    ' and 1 unit above it in Z.
                    Dim nextpoint = rot1 + New Vector(100 * Rnd(1), 100 * Rnd(1), 1)
                    uniqueid2 = ObjLib.DrawingSession.GetGlID
                    new_point3 = New ObjLib.PointEnt(nextpoint, 0, uniqueid2, layer2, colors1, -1)
                    new_point3.regen()
                Next
            End If


        Loop

        Finally
        stream1.Close()
        reader1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the provider's zoom range into the shared limits; with Nothing the previous limits
    ''' stay.
    ''' </summary>
    Shared Sub MapGetUrl(ByVal ActiveMapProvider As MapProviderClass)
        If ActiveMapProvider IsNot Nothing Then
            MapZoomMin = ActiveMapProvider.minZoomLevel
            MapZoomMax = ActiveMapProvider.maxZoomLevel
        End If

    End Sub

    ''' <summary>
    ''' Returns "arcgis" or "arcgis_indexed" for the listed provider names and an empty string for
    ''' any other provider.
    ''' </summary>
    Private Shared Function GetMapTypeKey(ByVal provider1 As MapProviderClass) As String
        Dim str1 As String
        Dim latd1 As Double
        Dim lngd1 As Double
        setcadmapclass_itrf.PixelXYToLatLong(panx, pany, zoom, latd1, lngd1)
        str1 = ""
        Select Case setcadmapclass_itrf.MapProvider
            Case "ARCGIS", "ARCGIS_HILLSHADE", "ARCGIS_World_Street_Map"
                str1 = "arcgis"
            Case "ARCGIS_INDEXED"
                str1 = "arcgis_indexed"
        End Select
        Return str1
    End Function

    ''' <summary>
    ''' Converts each origin back to map units. For example, Origin.X 500 with yatayscale 2 and
    ''' kaydirvec.X 1000 gives 1250.
    ''' </summary>
    Shared Function Map_get_selected_points() As List(Of Vector)

        Dim pointlist1 As New List(Of Vector)

        For Each layer1 As ObjLib.Layers In ActiveDoc1.layers.List_layers

            If layer1.IsVisible = True And layer1.isFrozen = False Then

                For Each entptr1 As IntPtr In layer1.CollectionEntities

                    Dim h As GCHandle = GCHandle.FromIntPtr(entptr1)
                    Dim ent1 As Entity = h.Target

                    If ent1.Selected = True Then
                        If ent1.Type = ObjLib.EntityType.Insert Then
                            Dim blokinsert1 As BlockInsert = ent1
                            Dim point12 = New Vector((blokinsert1.Origin.X / yatayscale) + kaydirvec.X, (blokinsert1.Origin.Y / dikeyscale) + kaydirvec.Y)
                            If blokinsert1.blok1.Name.Contains("MAPCURRENTPOSITION") Then
                                pointlist1.Add(point12)
                                ' The jump happens at the first selected MAPCURRENTPOSITION
                                ' insert, so at most one such point is added, and it sits at index
                                ' 0.
                                GoTo outer
                            End If
                        End If
                    End If
                Next

            End If
        Next

outer:
        ' The second pass adds every other selected insert on visible, unfrozen layers, in layer
        ' order.
        For Each layer1 As ObjLib.Layers In ActiveDoc1.layers.List_layers

            If layer1.IsVisible = True And layer1.isFrozen = False Then

                For Each entptr1 As IntPtr In layer1.CollectionEntities

                    Dim h As GCHandle = GCHandle.FromIntPtr(entptr1)
                    Dim ent1 As Entity = h.Target

                    If ent1.Selected = True Then
                        If ent1.Type = ObjLib.EntityType.Insert Then
                            Dim blokinsert1 As BlockInsert = ent1
                            If blokinsert1.blok1.Name.Contains("MAPCURRENTPOSITION") = False Then
                                Dim point12 = New Vector((blokinsert1.Origin.X / yatayscale) + kaydirvec.X, (blokinsert1.Origin.Y / dikeyscale) + kaydirvec.Y)
                                pointlist1.Add(point12)
                            End If

                        End If
                    End If

                Next

            End If
        Next

        Return pointlist1
    End Function
    ''' <summary>
    ''' The provider is chosen by ActiveElevationProvider.Title. The same array is returned with its
    ''' Z values set. The function returns Nothing when a request fails or a required key is empty.
    ''' </summary>
    Shared Function map_get_elevation(ByVal pointarray1() As Vector) As Vector()

        Dim str1 As String = ""
        Dim providername1 As String

        If ActiveElevationProvider.Title = "OPEN ELEVATION" Then

            For i As Integer = 0 To pointarray1.Count - 1
                ' Commas become dots so that a comma-decimal culture does not break the coordinate
                ' pairs. Pairs are joined as "x,y|x,y".
                str1 = str1 & pointarray1(i).X.ToString.Replace(",", ".") & "," & pointarray1(i).Y.ToString.Replace(",", ".")
                If i < pointarray1.Count - 1 Then
                    str1 = str1 & "|"
                End If
            Next

            providername1 = "https://api.open-elevation.com/api/v1/lookup?locations=" + str1

            Try

                Dim wb As New WebClient
                Dim webData1 As String = wb.DownloadString(providername1)
                wb.Dispose()

                Dim vectorlist1 As New List(Of Vector)

                ' Parsing relies on one JSON key per line. The nth "elevation" line sets the Z of
                ' the nth point.
                Dim textlines = webData1.Split(vbLf)
                Dim counter As Integer = 0
                For Each textline1 In textlines
                    If textline1.Contains("elevation") Then

                        ' The trailing comma is stripped before converting, and the value is parsed
                        ' with dot decimals whatever the culture.
                        Dim elev1 As Double = Double.Parse(textline1.Split(":")(1).Replace(",", "").Replace(vbCrLf, ""), System.Globalization.CultureInfo.InvariantCulture)
                        pointarray1(counter).Z = elev1
                        counter += 1
                    End If

                Next
                ' This is the input array itself, modified in place.
                Return pointarray1
            Catch ex As Exception
                ' After the message the function falls through and returns Nothing.
                MsgBox(ex.Message)
            End Try

        ElseIf ActiveElevationProvider.Title = "Open Elevation API" Then
            For i As Integer = 0 To pointarray1.Count - 1
                str1 = str1 & pointarray1(i).X.ToString.Replace(",", ".") & "," & pointarray1(i).Y.ToString.Replace(",", ".")
                If i < pointarray1.Count - 1 Then
                    str1 = str1 & "|"
                End If
            Next


            Dim apikey1 As String = ActiveElevationProvider.apiKey
            ' Pipes become commas, so this service receives one flat comma-separated list of
            ' coordinates.
            str1 = str1.Replace("|", ",")
            providername1 = "https://api.openelevationapi.com/api/v3/lookup?q=" + str1
            Try

                Dim wb As New WebClient
                Dim webData1 As String = wb.DownloadString(providername1)
                wb.Dispose()

                Dim serializer As New JavaScriptSerializer()

                ' Json.NET gives the "elevations" value as a JSON array, and each element's
                ' elevation is read by late binding.
                Dim obj1 = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(webData1)
                Dim obj2 As Object = obj1("elevations")
                Dim counter As Integer = 0

                For Each elev1 In obj2
                    pointarray1(counter).Z = elev1.elevation
                    counter += 1
                Next
                Return pointarray1

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else

            ' The pairs are joined with plain commas, giving one flat list.
            For i As Integer = 0 To pointarray1.Count - 1
                str1 = str1 & pointarray1(i).X.ToString.Replace(",", ".") & "," & pointarray1(i).Y.ToString.Replace(",", ".")
                If i < pointarray1.Count - 1 Then
                    str1 = str1 & ","
                End If
            Next

            Dim apikey1 As String = ActiveElevationProvider.apiKey
            If ActiveElevationProvider.apikeyrequired = True Then
                ' When a key is required but empty, no request is made and Nothing is returned.
                If apikey1 = "" Then
                    Exit Function
                End If
            End If

            ' The domain text is followed directly by "api-key=", so any query separator must
            ' already be part of domain.
            providername1 = ActiveElevationProvider.domain + "api-key=" + apikey1 & "&locations=" + str1


            Try

                Dim wb As New WebClient
                Dim webData1 As String = wb.DownloadString(providername1)
                wb.Dispose()

                Dim vectorlist1 As New List(Of Vector)

                ' The text after the first "[" is split at each "}", one chunk per result object.
                ' The value after the last comma's colon is taken as the elevation. For example, a
                ' chunk ending in "elevation":12.5 gives 12.5, so elevation must be the last key
                ' in each object.
                Dim textlines = webData1.Split("[")(1).Split("}")
                Dim counter As Integer = 0
                For Each textline1 In textlines
                    If textline1.Contains("elevation") Then
                        Dim textline2 = textline1.Split(",")
                        Dim elev1 As Double = Double.Parse(textline2(textline2.Count - 1).Split(":")(1), System.Globalization.CultureInfo.InvariantCulture)
                        pointarray1(counter).Z = elev1
                        counter += 1
                    End If
                Next
                Return pointarray1
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If

    End Function


End Class
