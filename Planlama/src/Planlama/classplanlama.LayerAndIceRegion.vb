' Helpers on the planning class that act on the active document and main form held by
' DocumentHost. addLayer registers a named layer only when it is missing, giving it the next
' document-wide GlID. GetBuzYukuBolge turns a drawing point into CRS 4326 coordinates and passes
' them to a projection object reached through late-bound CallByName. It then sorts the Z value
' returned for that point into one of four zones. ConvertMapCoordtoPolyline reads a delimited
' coordinate text file and builds a polyline from it, mapped into the active view's origin and
' scale and styled with the layer table's current settings.
Imports ObjLib
Imports System.Text

Namespace Planlama
Partial Public Class classplanlama


    ''' <summary>
    ''' When a layer with that name already exists, only a lookup happens, so repeated calls with
    ''' the same name add no duplicate and ignore the given color, weight and line type.
    ''' </summary>
    Public Shared Sub addLayer(ByVal Layername As String, ByVal color1 As AciColor,
                       ByVal weight1 As ObjLib.LineWeight, ByVal CizgiTipi1 As CizgiTipi)
        Dim layer1 As Layers = Nothing
        If ObjLib.DocumentHost.ActiveDoc1.Layers.Exist(Layername) = False Then
            ' The color is set to be used as an ACI index rather than a true color before the
            ' layer takes it.
            color1.UseTrueColor = False
            layer1 = New Layers(Layername, color1, False, False, True, CizgiTipi1, weight1, True)
            ' The counter is increased first and then read, so each new layer takes the next id; a
            ' count of 41 gives this layer 42.
            ObjLib.DocumentHost.ActiveDoc1.GlIDCount += 1
            layer1.GlID = ObjLib.DocumentHost.ActiveDoc1.GlIDCount
            ' The layer is keyed by its name, which is the key the Exist check above searches.
            ObjLib.DocumentHost.ActiveDoc1.Layers.Add(layer1.Name, layer1)
            layer1.LineKalinlikAyarla(layer1._LineWeight)
        Else
            layer1 = ObjLib.DocumentHost.ActiveDoc1.Layers.Item((Layername))
        End If
    End Sub
    Public Shared Function GetBuzYukuBolge(ByVal pt As Vector) As Vector
        Try
            ' Property names for these late-bound lookups come from Localization.UiStrings.
            ' dip_ofs, dip_x and dip_y feed the CRS 4326 branch, and minspt supplies the offset
            ' for the other branch.
            Dim dd = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.fq(), CallType.Get)
            Dim prj = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.fR(), CallType.Get)
            Dim dip_ofs = CallByName(prj, Localization.UiStrings.fr(), CallType.Get)
            Dim dip_x = CallByName(prj, Localization.UiStrings.fS(), CallType.Get)
            Dim dip_y = CallByName(prj, Localization.UiStrings.fs(), CallType.Get)
            Dim minspt = CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.fT(), CallType.Get)
            Dim dbl_arr() As Vector
            ' When this projection property is unset, a method on prj is first called with an
            ' object from the active view and False. If that throws, the message is shown and a
            ' zero vector is returned.
            If CallByName(prj, Localization.UiStrings.ft(), CallType.Get) Is Nothing Then
                Try
                    Dim mp = CallByName(ObjLib.DocumentHost.ActiveMainform1.ActiveMdiChild.ViewObject(1), Localization.UiStrings.by(), CallType.Get)
                    CallByName(prj, Localization.UiStrings.fu(), CallType.Method, mp, False)
                Catch ex1 As Exception
                    MsgBox(ex1.Message)
                    Return New Vector(0, 0, 0)
                End Try
            End If
            Dim use_arr As New List(Of Vector)
            ' A document already in CRS 4326 has its point divided by dip_x and dip_y, shifted by
            ' dip_ofs and divided by 100000000. Any other CRS is shifted by minspt and converted
            ' with ConvertCoord.
            If ObjLib.DocumentHost.ActiveDoc1.CrsId = 4326 Then
                Dim newx, newy As Double
                newx = (((pt.X / dip_x) + dip_ofs.OffsetX)) / 100000000
                newy = (((pt.Y / dip_y) + dip_ofs.OffsetY)) / 100000000

                use_arr.Add(New Vector(newx, newy, 0))
            Else
                Dim dip_arr() As Double = New Double() {pt.X + minspt.OffsetX, pt.Y + minspt.OffsetY}
                Dim d As Integer = 0

                Dim z() As Double = New Double() {d}
                Dim dipz = ObjLib.coord_ozel.ConvertCoord(ObjLib.DocumentHost.ActiveDoc1.CrsId, 4326, dip_arr, z)
                ' Index 1 of the ConvertCoord result becomes X and index 0 becomes Y, so the pair
                ' is swapped; Z is fixed at 0.
                Dim addvecz As New ObjLib.Vector(dipz(1), dipz(0), d)
                use_arr.Add(addvecz)
            End If
            ' The point list is passed as an argument to a property getter on prj. Only the first
            ' returned vector's Z is used afterwards.
            dbl_arr = CallByName(prj, Localization.UiStrings.fv(), CallType.Get, use_arr.ToArray)
            Dim konum1 = CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.fR(), CallType.Get), Localization.UiStrings.fW(), CallType.Get, use_arr(0).X, use_arr(0).Y)

            If dbl_arr Is Nothing Then
                MsgBox(Localization.UiStrings.fw())
                Return New Vector(0, 0, 0)
            End If
            Dim BuyuklukBolgesi As Integer = 1
            Dim yukseklik = dbl_arr(0).Z
            ' Elevation bands map to zones: 0–600 is 1, above 600 up to 900 is 2, above 900 up to
            ' 1600 is 3, and anything else, including negative or above 1600, is 4. For example,
            ' 750 gives zone 2.
            If yukseklik >= 0 AndAlso yukseklik <= 600 Then
                BuyuklukBolgesi = 1
            ElseIf yukseklik > 600 AndAlso yukseklik <= 900 Then
                BuyuklukBolgesi = 2
            ElseIf yukseklik > 900 AndAlso yukseklik <= 1600 Then
                BuyuklukBolgesi = 3
            Else
                BuyuklukBolgesi = 4
            End If

            MsgBox(Localization.UiStrings.fX() & dbl_arr(0).Z & Localization.UiStrings.fx())
            BuzyukuBolge = BuyuklukBolgesi
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' PATH1 names a text file with one point per line. The first two fields are required, and a
    ''' third field, when present, becomes the vertex Z.
    ''' </summary>
    Public Shared Function ConvertMapCoordtoPolyline(ByVal PATH1)
        Dim cizgitipi1 As CizgiTipi = ObjLib.DocumentHost.ActiveDoc1.Layers.Curltype
        Dim color1 As AciColor = ObjLib.DocumentHost.ActiveDoc1.Layers.CurColor
        Dim weigth1 As LineWeight = ObjLib.DocumentHost.ActiveDoc1.Layers.CurLweight
        Dim layer1 As Layers = ObjLib.DocumentHost.ActiveDoc1.Layers.CurLayer
        ' The active child window supplies the view origin and the per-axis scale factors that map
        ' each file coordinate into view space.
        Dim viewpt = CallByName(ObjLib.DocumentHost.ActiveMainform1.ActiveMdiChild, Localization.UiStrings.fr(), CallType.Get)
        Dim scalex = CallByName(ObjLib.DocumentHost.ActiveMainform1.ActiveMdiChild, Localization.UiStrings.fS(), CallType.Get)
        Dim scaley = CallByName(ObjLib.DocumentHost.ActiveMainform1.ActiveMdiChild, Localization.UiStrings.fs(), CallType.Get)
        Dim Params_files As New List(Of String)

        Dim filestream1 As System.IO.FileStream
        Dim streamreader1 As System.IO.StreamReader

        filestream1 = New System.IO.FileStream(PATH1, IO.FileMode.Open)
        ' The file is decoded with code page 1254 instead of the StreamReader default.
        streamreader1 = New System.IO.StreamReader(filestream1, System.Text.Encoding.GetEncoding(1254))
        Try

        Dim a_arr() As String
        Dim aVal1 As Double
        Dim bVal1 As Double
        Dim cVal1 As Double
        Dim closed1 As Boolean = False
        Dim is_nam2 As Boolean = False
        Dim pts(0) As PolylineVertex
        ' ct starts at -1 so the first line fills the slot pts already has, and each later line
        ' grows the array by one. An empty file leaves a single default vertex.
        Dim ct As Integer = -1

        While streamreader1.Peek >= 0

            a_arr = Split(streamreader1.ReadLine, Localization.UiStrings.GA())
            ct += 1
            If ct > 0 Then
                ReDim Preserve pts(ct)
            End If

            ' A localized character is replaced before parsing because Val accepts only a period
            ' as the decimal point and stops at the first character it cannot read.
            a_arr(0) = a_arr(0).Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe())
            ' A line with fewer than two fields throws here, and the Finally still closes the
            ' file.
            a_arr(1) = a_arr(1).Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe())

            aVal1 = Val(a_arr(0))
            bVal1 = Val(a_arr(1))
            cVal1 = 0
            If a_arr.Count > 2 Then
                a_arr(2) = a_arr(2).Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe())
                cVal1 = Val(a_arr(2))
            End If

            ' The second field becomes X and the first becomes Y, multiplied by 100000000. For
            ' example, fields 40 and 30 with a zero origin and scale 1 give X 3000000000 and Y
            ' 4000000000.
            Dim pt1 As ObjLib.Vector = New ObjLib.Vector(bVal1, aVal1, 0) * 100000000
            Dim pt2 = pt1 - CType(viewpt, ObjLib.Vector)
            pt2.X *= scalex
            pt2.Y *= scaley
            ' Z is set after the shift and scaling, so the third field is stored unchanged.
            pt2.Z = cVal1
            pts(ct).Location = pt2
        End While
        ' The polyline stays open because closed1 is never changed, and it uses the current line
        ' type, color and weight before being regenerated.
        Dim pl1 = New PolyLineObj(3, ObjLib.DocumentHost.GetGlID, pts, closed1, layer1, color1,
                                       is_nam2, cizgitipi1, weigth1)
        pl1.regen()

        Finally
        filestream1.Close()
        streamreader1.Close()
        End Try

    End Function


End Class
End Namespace
