' Draws a set of angle and length annotations around the block insert e at point ip. It first
' makes sure the needed layers and a dashed line type exist. It then draws labelled arcs between
' the insert's sorted angles and a radial line for each vector of the shared direk_bagOrta list.
' It also draws a line with an arrowhead along e.BileskeVec, crosshair axes sized from the radial
' extents, and a repositioned clone of the block. Last comes a ruled text table of attribute
' values and per-entry details. Every size is multiplied by the scale sc taken from
' edsClass.VectorOlcek, and each drawn entity is built and then given its regen and BBoxupdate
' calls.
Imports App2
Imports galneza
Imports ObjLib
Namespace App.Drawing
Partial Module AngleDimensionTools
    ''' <summary>
    ''' Only the layer and line type setup runs when e.Attributes is Nothing; all drawing happens
    ''' inside that check. It reads state from the main form's direk_duzenle1 (nc and
    ''' direk_bagOrta), so that state must be filled before this is called.
    ''' </summary>
    Sub DrawAngleDimension(ByVal e As BlockInsert, ByVal ip As Vector)
        ' A ratio string equal to gcp is replaced by the iz() default, so the split below always
        ' gets a ratio string.
        If edsClass.VectorOlcek = gcp Then edsClass.VectorOlcek = iz()
        ' The scale is the reciprocal of one tenth of the ratio's denominator: "1/50" gives 1 /
        ' (50 * 0.1) = 0.2. The string must contain "/" or indexing the split throws.
        Dim sc As Double = 1 / (edsClass.VectorOlcek.Split("/")(1) * 0.1)
        Dim renk As New AciColor(256)
        Dim s = ActiveDocumentHost.ActiveDoc1.TextStylesInfos.Add(sin_styles.Style)
        ' This dashed line type is passed to every entity drawn below, whatever layer it goes on.
        Dim kesikli As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(isdurumu_1_kesikli)
        ' Text style l is built from the document's current style and is used for every TextObj
        ' and DrawText call.
        Dim l As TextStylesInfo = ActiveDocumentHost.ActiveDoc1.TextStylesInfos.Add(ActiveDocumentHost.ActiveDoc1.CurrentTextStyle)

        ' Each layer is created only when missing. The layer used as the drawing target then comes
        ' from Layers.Add with the same name.
        If ActiveDocumentHost.ActiveDoc1.Tables.Layers.ContainsKey(isdurumu) = False Then
            Dim lt1 = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(LineDashPattern_line)
            CreateLayer(isdurumu, lt1, New AciColor(7), LineWeight.Default)
        End If
        ' lay receives the arcs, radial lines, labels and table, and lay1 receives the crosshair
        ' axes. lay2 and lay3 are fetched, but nothing in this method draws on them.
        Dim lay As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Add(isdurumu)

        If ActiveDocumentHost.ActiveDoc1.Tables.Layers.ContainsKey(isdurumu_1) = False Then
            Dim lt2 = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(LineDashPattern_line)
            CreateLayer(isdurumu_1, lt2, New AciColor(1, 0, 0), LineWeight.Default)
        End If
        Dim lay1 As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Add(isdurumu_1)

        If ActiveDocumentHost.ActiveDoc1.Tables.Layers.ContainsKey(Premature) = False Then
            Dim lt3 = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(LineDashPattern_line)
            CreateLayer(Premature, lt3, New AciColor(0, 0, 1), LineWeight.Default)
        End If
        Dim lay2 As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Add(Premature)

        ' This dashed line type must exist before the izolasyon_beyaz layer below is created,
        ' because that layer is built with it.
        If ActiveDocumentHost.ActiveDoc1.LineTypes.Contains("ogb_Premature_KESIKLI") = False Then
            Dim yeniTip As New CizgiTipi
            yeniTip.name = "ogb_Premature_KESIKLI"
            yeniTip.LineTypeScale = 1
            yeniTip.description = AttributeKeys.ry()
            yeniTip.segments = New Collection
            LineTypeForm.CizgiTipiStringSegmentEkle(AttributeKeys.rZ(), 0.3, yeniTip.segments)
            For Each seg As CizgiTipiSegType In yeniTip.segments
                ' The pattern's total length adds absolute segment lengths, so a dash of 0.3 and a
                ' gap of -0.2 sum to 0.5.
                yeniTip.Lenght += Math.Abs(seg.length)
            Next
            ' The new id is one more than the current count of line types.
            yeniTip.id = ActiveDocumentHost.ActiveDoc1.LineTypes.Count + 1
            ActiveDocumentHost.ActiveDoc1.LineTypes.Insert(yeniTip, "ogb_Premature_KESIKLI")
            yeniTip = Nothing
        End If

        If ActiveDocumentHost.ActiveDoc1.Tables.Layers.ContainsKey(izolasyon_beyaz) = False Then
            Dim lt4 As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineTypes.Item("ogb_Premature_KESIKLI")
            CreateLayer(izolasyon_beyaz, lt4, New AciColor(0.5, 0.5, 0.5), LineWeight.Default)
        End If
        Dim lay3 As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Add(izolasyon_beyaz)

        If e.Attributes IsNot Nothing Then
            ' Each nc row is ";"-separated. Field 5 is read as an angle in degrees and field 6 as
            ' a label, both in the table loop near the end.
            Dim nc As List(Of String) = ActiveDocumentHost.ActiveMainform1.direk_duzenle1.nc
            Dim smvpB As Double = ActiveDocumentHost.ActiveDoc1.User.Settings.FontSizes.WorldSize
            Dim direkflag As DirekOzellikFlag = 0
            ' Flags and the matip type stay 0 when their attribute key is absent.
            If e.Attributes.ContainsKey(direktas) Then
                direkflag = e.Attributes(direktas).DefaultValue
            End If

            Dim isRack As Boolean = direkflag.HasFlag(DirekOzellikFlag.rack)

            Dim matip As direktasimatip = 0
            If e.Attributes.ContainsKey(direktasimatip_) Then
                matip = e.Attributes(direktasimatip_).DefaultValue
            End If


            ' An empty array keeps the sort and arc loops safe when direkBilgi is Nothing.
            Dim htd() As String = {}
            If e.direkBilgi IsNot Nothing Then
                htd = e.direkBilgi
            End If
            Dim pcal As List(Of String) = New List(Of String)

            Dim npar = gcp
            'Birleşme noktasındaki en küçük aciyı bulur. Seçilen rotanın yönü o olacak
            For Each hdt In htd
                ' 10000 is the starting ceiling, so an entry of 10000 or more is never picked and
                ' the previous pick is re-added instead.
                Dim hdtd = 10000.0
                For Each hdtp In htd
                    If pcal.Contains(hdtp) = False Then
                        If CDbl(hdtp) < hdtd Then
                            hdtd = CDbl(hdtp)
                            npar = hdtp
                        End If
                    End If
                Next
                pcal.Add(npar)
            Next

            ' Rd is the arc radius and Rt the larger radius where the degree labels sit.
            Dim Rd = 150 * sc
            Dim Rt = 190 * sc
            Dim Vcol As New Vector(0.4, 0.4, 0.4)

            ' Each angle pairs with the next one, and the last pairs with the first. Sorted 30,
            ' 120, 200 give arcs of 90, 80 and 190 degrees, which together close the full circle.
            For i = 0 To pcal.Count - 1
                Dim acs As Double = pcal(i)
                Dim acf As Double
                If i < pcal.Count - 1 Then
                    acf = pcal(i + 1)
                Else
                    acf = pcal(0)
                End If

                Dim ars = acs * Math.PI / 180
                Dim arf = acf * Math.PI / 180
                ' Equal neighbours are skipped, such as duplicates or a single angle paired with
                ' itself.
                If ars <> arf Then
                    ' The wrap arc ends past 360 degrees: 200 to 30 becomes 200 to 390.
                    If arf < ars Then arf = arf + 2 * Math.PI
                    ' Each arc is split into 30 equal angular steps.
                    Dim acd = (arf - ars) / 30
                    Dim plp As List(Of PolylineVertex) = New List(Of PolylineVertex)
                    Dim plv As PolylineVertex

                    ' The loop covers the start up to about one step short of the end. The exact
                    ' end point is appended after it, so the arc always ends on arf however the
                    ' floating steps add up.
                    For a As Double = ars To arf - acd Step acd
                        Dim x = ip.X + Rd * Math.Cos(a)
                        Dim y = ip.Y + Rd * Math.Sin(a)
                        plv = New PolylineVertex
                        plv.Location = New Vector(x, y, 0)
                        plp.Add(plv)
                    Next
                    Dim x1 = ip.X + Rd * Math.Cos(arf)
                    Dim y1 = ip.Y + Rd * Math.Sin(arf)
                    plv = New PolylineVertex
                    plv.Location = New Vector(x1, y1, 0)
                    plp.Add(plv)

                    ' One random colour is shared by the arc, its label and both arrowheads, so
                    ' each span reads as a group.
                    Dim acol As New AciColor(Math.Abs(Rnd() * 1), Math.Abs(Rnd() * 1), Math.Abs(Rnd() * 1))
                    Dim pol As New PolyLineObj(3, ActiveDocumentHost.GetGlID, plp.ToArray, False, lay, acol, False, kesikli)
                    pol.regen()
                    pol.BBoxupdate()
                    plp = Nothing
                    ' ars plus 15 of the 30 steps is the arc's midpoint angle, so the label sits
                    ' centred just outside the arc.
                    Dim spr = New Vector(ip.X + Rt * Math.Cos(ars + acd * 15), ip.Y + Rt * Math.Sin(ars + acd * 15), 0)
                    ' The span is given in degrees rounded to one decimal, for example 190.0.
                    Dim aci = Math.Round((arf - ars) * 180 / Math.PI, 1)
                    Dim txt = aci.ToString & sin_styles.derece
                    Dim t As New TextObj(spr, 7, ActiveDocumentHost.GetGlID, lay, acol, kesikli, LineWeight.ByLayer, l, 30 * sc, txt, New Vector(0, 0, 0), False)
                    t.regen()
                    t.BBoxupdate()

                    ' The two points are 0.001 rad apart on the arc, so each arrowhead follows the
                    ' arc's tangent at the start and end angle.
                    Dim vpr = New Vector(ip.X + Rd * Math.Cos(ars), ip.Y + Rd * Math.Sin(ars), 0)
                    Dim vpr2 = New Vector(ip.X + Rd * Math.Cos(ars - 0.001), ip.Y + Rd * Math.Sin(ars - 0.001), 0)
                    DrawArrowhead(vpr, vpr2, 20 * sc, sc, lay, acol, kesikli)

                    Dim vpr1 = New Vector(ip.X + Rd * Math.Cos(arf - 0.001), ip.Y + Rd * Math.Sin(arf - 0.001), 0)
                    Dim vpr3 = New Vector(ip.X + Rd * Math.Cos(arf), ip.Y + Rd * Math.Sin(arf), 0)
                    DrawArrowhead(vpr1, vpr3, 20 * sc, sc, lay, acol, kesikli)

                End If

            Next


            If e.Attributes.ContainsKey(art_m) Then
                With e.Attributes(art_m)
                    If .DefaultValue <> gcp Then
                        Dim x1 As Integer = CType(.DefaultValue.Split(faz), String()).Count - 1
                        For j As Integer = 0 To x1
                        Next

                    End If
                End With
            End If

            Dim direkdeger As Object
            If e.Attributes.ContainsKey(direkTip) AndAlso e.Attributes.ContainsKey(modul_) Then
                direkdeger = e.Attributes(modul_).DefaultValue
                If direkdeger = modul_süt1 OrElse direkdeger = modul_süt2 Then
                    Dim clayer = e.Attributes(direkTip).DefaultValue

                    Dim Kx1 As Double = Math.Cos(e.Angle.Z * Math.PI / 180)
                    Dim Ky1 As Double = Math.Sin(e.Angle.Z * Math.PI / 180)
                    Dim dxy As New Vector(Kx1, Ky1, 0)

                    Dim direkyonu As Vector
                    direkyonu = direkyonu.crossProduct(dxy, New Vector(0, 0, 1))

                End If


            End If



            Dim ipcal = ip

            ' Each vector holds an angle in degrees in X, a length in Y and an optional overriding
            ' length in Z.
            Dim bh As List(Of Vector) = ActiveDocumentHost.ActiveMainform1.direk_duzenle1.direk_bagOrta


            Dim minx = 0.0
            Dim miny = 0.0
            Dim maxx = 0.0
            Dim maxy = 0.0

            Dim lenx As New List(Of Vector)

            For Each ip1 In bh
                Dim ang = ip1.X * Math.PI / 180
                Dim d = ip1.Y
                ' For the uçluk type the length is fixed at 600, but a nonzero Z still wins: (45,
                ' 300, 0) draws 600 and (45, 300, 800) draws 800.
                If matip = direktasimatip.uçluk Then d = 600
                Dim h = ip1.Z
                If h <> 0 Then
                    d = h
                End If

                Dim vp = ipcal
                ' xp and yp are scaled offsets from ipcal. The extent tracking below uses these
                ' offsets, not absolute coordinates.
                Dim xp = d * Math.Cos(ang) * sc
                Dim yp = d * Math.Sin(ang) * sc
                Dim vp1 = ipcal + New Vector(xp, yp, 0)
                Dim li1 As New Line(vp, vp1, 0, ActiveDocumentHost.GetGlID, lay, New AciColor(1, 0, 1), kesikli, LineWeight.W70)
                li1.regen()
                li1.BBoxupdate()


                ' The endpoints are kept in bh order for the numbered labels drawn after the
                ' resultant line.
                lenx.Add(vp1)

                ' The maxima start at 0, so maxx and maxy are never negative. The minima start
                ' at 0, so minx and miny are never positive.
                If maxx < xp Then maxx = xp
                If maxy < yp Then maxy = yp
                If minx > xp Then minx = xp
                If miny > yp Then miny = yp

            Next

            Dim bileske_y = e.BileskeVec.norm
            ' art_m holds "key=value" segments, and an empty string leaves both lengths at 0.
            Dim str_a As String = If(e.Attributes.ContainsKey(art_m), e.Attributes(art_m).DefaultValue, String.Empty)
            Dim uzunluk As Double = 0
            Dim zuz As Double = 0

            ' With the faz marker present, the segments are split on "|". uzunluk becomes the
            ' largest value after "=", and zuz the largest value among segments containing nofaz_.
            ' Without the marker, a single "k=250" gives 250. Each segment must contain "=" or
            ' indexing throws.
            If str_a.Contains(faz) Then
                Dim strdzm() As String = str_a.Split("|")
                For Each strdzm1 In strdzm
                    If strdzm1.Split("=")(1) > uzunluk Then
                        uzunluk = strdzm1.Split("=")(1)
                    End If
                Next
                Dim nofaz As Integer = strdzm.Count - 1
                For i = 0 To nofaz
                    If strdzm(i).Contains(nofaz_) Then

                        If strdzm(i).Split("=")(1) > zuz Then
                            zuz = strdzm(i).Split("=")(1)
                        End If
                    End If
                Next


            ElseIf str_a.Contains("=") Then
                uzunluk = str_a.Split("=")(1)
            End If

            ' The end point lies uzunluk scaled units from ipcal along bileske_y.
            Dim izol_boyu = ipcal + (bileske_y * uzunluk) * sc

            Dim li As New Line(ipcal, izol_boyu, 0, ActiveDocumentHost.GetGlID, lay, New AciColor(1, 1, 1), kesikli, LineWeight.W70)
            li.regen()
            li.BBoxupdate()

            ' The arrowhead's first point is set back by an unscaled 70 along bileske_y, while its
            ' size is scaled.
            DrawArrowhead(izol_boyu - bileske_y * 70, izol_boyu, 70 * sc, sc, lay, New AciColor(1, 1, 1), kesikli)

            For i = 0 To lenx.Count - 1
                ' Labels read sin_styles.faz followed by a 1-based index, in the same order as the
                ' radial lines.
                Dim t23 As New TextObj(lenx(i), 7, ActiveDocumentHost.GetGlID, lay, New AciColor(1, 1, 1), kesikli, LineWeight.ByLayer, l, 50 * sc, sin_styles.faz & i + 1, New Vector(0, 0, 0), False)
                t23.regen()
                t23.BBoxupdate()
            Next

            ' This label is placed 70 scaled units beyond the end of the resultant line.
            Dim t24 As New TextObj(izol_boyu + bileske_y * 70 * sc, 7, ActiveDocumentHost.GetGlID, lay, New AciColor(1, 1, 1), kesikli, LineWeight.ByLayer, l, 50 * sc, sin_styles.foto, New Vector(0, 0, 0), False)
            t24.regen()
            t24.BBoxupdate()

            ' A zero extent on one side mirrors the other, so the axes stay symmetric: maxx 40
            ' with minx 0 gives minx -40.
            If minx = 0 Then minx = maxx * -1
            If maxx = 0 Then maxx = minx * -1
            If miny = 0 Then miny = maxy * -1
            If maxy = 0 Then maxy = miny * -1

            ' Each half-axis is at least 15 long. When both sides are 0, mirroring leaves 0 and
            ' these lines lift them to -15 and 15.
            If Math.Abs(minx) < 15.0 Then minx = -15
            If Math.Abs(maxx) < 15 Then maxx = 15

            If Math.Abs(miny) < 15.0 Then miny = -15
            If Math.Abs(maxy) < 15 Then maxy = 15

            ' The axes run 1.5 times past the extents: minx -40 puts the left end at -60.
            Dim vpx As Vector = ipcal + New Vector(minx, 0, 0) * 1.5
            Dim vpy As Vector = ipcal + New Vector(maxx, 0, 0) * 1.5
            Dim li2 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay1, renk, kesikli)
            li2.regen()
            li2.BBoxupdate()
            ' End decorations go on both ends of the horizontal axis, with a crossed pair 40
            ' scaled units past the right end.
            DrawBranchLines(vpx, sc, lay1, renk, kesikli, 70, 30, 70, -30)
            DrawBranchLines(vpy, sc, lay1, renk, kesikli, -70, 30, -70, -30)
            DrawOffsetLine(vpy + New Vector(40 * sc, 0, 0), sc, lay1, renk, kesikli, -20, -30, 20, 30)
            DrawOffsetLine(vpy + New Vector(40 * sc, 0, 0), sc, lay1, renk, kesikli, 20, -30, -20, 30)

            ' vpx and vpy are reused for the vertical axis, and its top gets a three-stroke mark
            ' 70 scaled units above it.
            vpx = ipcal + New Vector(0, miny, 0) * 1.5
            vpy = ipcal + New Vector(0, maxy, 0) * 1.5
            Dim li3 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay1, renk, kesikli)
            li3.regen()
            li3.BBoxupdate()
            DrawBranchLines(vpx, sc, lay1, renk, kesikli, -30, 70, 30, 70)
            DrawBranchLines(vpy, sc, lay1, renk, kesikli, -30, -70, 30, -70)
            DrawOffsetLine(vpy + New Vector(0, 70 * sc, 0), sc, lay1, renk, kesikli, -20, 30, 0, 0)
            DrawOffsetLine(vpy + New Vector(0, 70 * sc, 0), sc, lay1, renk, kesikli, 20, 30, 0, 0)
            DrawOffsetLine(vpy + New Vector(0, 70 * sc, 0), sc, lay1, renk, kesikli, 0, 0, 0, -30)

            'sembol oluşturalım
            Dim direnc As String = If(e.Attributes.ContainsKey(direkTip), e.Attributes(direkTip).DefaultValue, String.Empty)

            Dim Yildizb As BlockInsert = Nothing

            ' The clone gets a fresh id and a GCHandle. The handle's IntPtr is stored both as its
            ' Handle and in its layer's CollectionEntities.
            e.Clone(Yildizb)
            Yildizb.ID = ActiveDocumentHost.GetGlID
            Dim GChandle As New Runtime.InteropServices.GCHandle

            GChandle = Runtime.InteropServices.GCHandle.Alloc(Yildizb)
            Yildizb.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(GChandle)

            Yildizb._Layer.CollectionEntities.Add(Runtime.InteropServices.GCHandle.ToIntPtr(GChandle))

            ' Attributes and TypeAlt are cleared on the clone, and it is moved to ipcal before its
            ' bounds and geometry are rebuilt.
            Yildizb.Attributes = Nothing
            Yildizb.TypeAlt = Nothing
            Yildizb.Origin = ipcal
            Yildizb.BBoxupdate()
            Yildizb.regen()
            ' This resets only the local struct; the allocated handle stays in the layer list.
            GChandle = Nothing

            ' smvpV is the text height and smvp the row pitch. Labels sit at the panel's left edge
            ' and values 550 scaled units to their right, with the panel offset left and up from
            ' ip.
            Dim smvpV As Double = 50 * sc
            Dim smvp As Double = 100 * sc
            Dim ofsetpoint As New Vector(-2500 * sc, 500 * sc, 0)
            DrawText(matip.ToString, 25 * sc, ipcal + New Vector(50 * sc, -50 * sc, 0), lay, renk, kesikli, l)
            DrawText(direnc, 50 * sc, ipcal + New Vector(50 * sc, 50 * sc, 0), lay, renk, kesikli, l)

            DrawText(sin_styles.modul, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y, 0), lay, renk, kesikli, l)
            ' CInt rounds the cins value before it is shown.
            DrawText(CStr(CInt(e.Attributes("cins").DefaultValue)), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            DrawText(sin_styles.malzeme, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 1, 0), lay, renk, kesikli, l)
            DrawText(e.Attributes(malzeme_).DefaultValue, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 1, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            DrawText(sin_styles.unit, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 2, 0), lay, renk, kesikli, l)
            DrawText(edsClass.VectorOlcek, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 2, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            DrawText(sin_styles.direkdurumu, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 3, 0), lay, renk, kesikli, l)
            DrawText(direnc, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 3, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            DrawText(sin_styles.real_height, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 4, 0), lay, renk, kesikli, l)
            DrawText(zuz, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 4, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            DrawText(sin_styles.rowsinfo, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 5, 0), lay, renk, kesikli, l)
            DrawText(sin_styles.actions, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 6, 0), lay, renk, kesikli, l)
            DrawText(AttributeKeys.aEs(), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 7, 0), lay, renk, kesikli, l)

            ' The angle between +X and e.BileskeVec is converted to radians for splitting uzunluk
            ' into components.
            Dim szrad = ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), e.BileskeVec) * Math.PI / 180

            ' For the uçluk type the component rows multiply by 0, so they always show 0.
            If matip = direktasimatip.uçluk Then
                DrawText(Math.Abs(Math.Round(0 * Math.Cos(szrad), 0)), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 5, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
                DrawText(Math.Abs(Math.Round(0 * Math.Sin(szrad), 0)), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 6, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
                Dim lnV As String = Math.Abs(Math.Round(uzunluk, 0))
                Dim krstm As String = Math.Abs(Math.Round(zuz, 0))
                Dim st1 = gcp
                If zuz <> 0 Then
                    ' lnV is a string, and VB converts it for the subtraction: "300" with zuz 50
                    ' shows 250, then 50, then 300.
                    st1 = sin_styles.flatreal & lnV - zuz & sin_styles.uzunlukzufak & zuz & sin_styles.eqsign & lnV
                Else
                    st1 = sin_styles.flatreal & lnV & sin_styles.uzunlukzufak & zuz & sin_styles.eqsign & lnV
                End If

                DrawText(st1, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 7, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            Else
                ' Rows 5 and 6 show the absolute rounded components. For uzunluk 300 at 30 degrees
                ' they show 260 and 150.
                DrawText(Math.Abs(Math.Round(uzunluk * Math.Cos(szrad), 0)), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 5, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
                DrawText(Math.Abs(Math.Round(uzunluk * Math.Sin(szrad), 0)), smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 6, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
                Dim lnV As String = Math.Abs(Math.Round(uzunluk, 0))
                Dim krstm As String = Math.Abs(Math.Round(zuz, 0))
                Dim st1 = gcp
                If zuz <> 0 Then
                    st1 = sin_styles.slope & zuz & sin_styles.eqsign & lnV
                Else
                    st1 = sin_styles.slope & zuz & sin_styles.eqsign & lnV
                End If
                DrawText(st1, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * 7, 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
            End If

            '*************************************************
            '           faz bilgileri
            '*************************************************
            Dim fz = 0
            ' Each entry fills two rows: row 9 + 2fz - 1 and the row below it. fz 0 uses rows 8
            ' and 9, and fz 1 uses rows 10 and 11.
            For Each f4 In bh

                Dim fa = f4.X * Math.PI / 180
                Dim fb = f4.Y
                Dim fc = f4.Z
                DrawText((fz + 1) & sin_styles.facesinfot, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * (9 + (fz * 2 - 1)), 0), lay, renk, kesikli, l)
                DrawText((fz + 1) & sin_styles.Phase, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * (10 + (fz * 2 - 1)), 0), lay, renk, kesikli, l)

                ' faz hesaplama bilgileri
                '···································
                Dim fa1CalList As New List(Of String)
                For j As Integer = 0 To nc.Count - 1
                    Dim splitC() As String = nc(j).Split(";")
                    ' nc rows whose angle is within 5 degrees of this entry's angle contribute
                    ' their field 6 label once each. Every label, the last included, is followed
                    ' by sin_styles.toSplit.
                    If Math.Abs(CDbl(splitC(5)) - f4.X) < 5 Then
                        If fa1CalList.Contains(splitC(6)) = False Then fa1CalList.Add(splitC(6))
                    End If
                Next
                Dim fa1CalStr = gcp
                For j As Integer = 0 To fa1CalList.Count - 1
                    fa1CalStr = fa1CalStr & fa1CalList(j) & sin_styles.toSplit
                Next
                fa1CalList = Nothing

                DrawText(fa1CalStr, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * (9 + (fz * 2 - 1)), 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)
                Dim nh = gcp
                ' The height suffix appears only when Z is nonzero, rounded to a whole number.
                If fc <> 0 Then nh = sin_styles.highphase & Math.Round(fc, 0) & sin_styles.mt

                DrawText(Math.Round(fb, 0) & nh, smvpV, ip + New Vector(ofsetpoint.X, ofsetpoint.Y - smvp * (10 + (fz * 2 - 1)), 0) + New Vector(550, 0, 0) * sc, lay, renk, kesikli, l)

                fz += 1
            Next
            ' nrows + 1 rules are drawn, each 1.5 text heights above its row. Three entries give
            ' nrows 14 and 15 rules spanning -50 to 1400 scaled units.
            Dim nrows As Integer = 8 + bh.Count * 2
            For i As Integer = 0 To nrows
                vpx = ipcal + ofsetpoint + New Vector(-50 * sc, -i * smvp + smvpV * 1.5, 0)
                vpy = ipcal + ofsetpoint + New Vector(1400 * sc, -i * smvp + smvpV * 1.5, 0)
                Dim li1 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay, renk, kesikli)
                li1.regen()
                li1.BBoxupdate()
            Next
            ' Three vertical rules at -50, 450 and 1400 scaled units run from the top rule to the
            ' bottom one, boxing the label and value columns.
            vpx = ipcal + ofsetpoint + New Vector(-50 * sc, 0 * smvp + smvpV * 1.5, 0)
            vpy = ipcal + ofsetpoint + New Vector(-50 * sc, -nrows * smvp + smvpV * 1.5, 0)
            Dim li4 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay, renk, kesikli)
            li4.regen()
            li4.BBoxupdate()
            vpx = ipcal + ofsetpoint + New Vector(450 * sc, 0 * smvp + smvpV * 1.5, 0)
            vpy = ipcal + ofsetpoint + New Vector(450 * sc, -nrows * smvp + smvpV * 1.5, 0)
            Dim li5 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay, renk, kesikli)
            li5.regen()
            li5.BBoxupdate()
            vpx = ipcal + ofsetpoint + New Vector(1400 * sc, 0 * smvp + smvpV * 1.5, 0)
            vpy = ipcal + ofsetpoint + New Vector(1400 * sc, -nrows * smvp + smvpV * 1.5, 0)
            Dim li6 As New Line(vpx, vpy, 0, ActiveDocumentHost.GetGlID, lay, renk, kesikli)
            li6.regen()
            li6.BBoxupdate()


        End If

    End Sub


End Module
End Namespace
