' Adds grounding symbols, finds pole inserts, refreshes the route and builds drawing objects, all
' on the active drawing reached through late-bound CallByName chains from AppSession.
' topraklamagonder places grounding symbols on a planning pole block unless a label insert with
' the same grounding id already sits on a visible, unfrozen layer. guzergah_nokta_kaydir_Update
' works in two steps: it snaps each pole to the nearest elevation point, then drops route point
' ids that lie off the straight line between neighbouring poles and rebuilds the route polyline.
' The factory methods wrap constructors, and YeniDirekYap reads the shared direkBoyu and
' direkTipAdi fields, so these must be set before it is called. Option Compare Text makes every
' string comparison below, including the Select Case tests, ignore case.
Option Compare Text

Imports ObjLib
Imports ProjectText
Imports Drafting
Imports System.Math
Imports System.Runtime.InteropServices

Namespace EnhProfil
Partial Public Class EnhProfil
    ''' <summary>
    ''' Pole height as text. YeniDirekYap turns it into a number with CDbl, so text that is not
    ''' numeric throws InvalidCastException there.
    ''' </summary>
    Public Shared direkBoyu As String
    ''' <summary>
    ''' Type name handed unchanged to every pole built by YeniDirekYap.
    ''' </summary>
    Public Shared direkTipAdi As String


    ''' <summary>
    ''' Reads the grounding id and grounding type from the planning pole's attributes and checks
    ''' whether a grounding label with that id already exists. Only if none is found does it add one
    ''' symbol below the pole, or three symbols when the type matches TextResources.mI.
    ''' </summary>
    Public Shared Sub topraklamagonder(planlamaDirek As BlockInsert, direk1 As Direk)
        Dim directopraklamaid As Integer = planlamaDirek.Attributes(TextResources.Nj).DefaultValue
        Dim topraklamaTipi As String = planlamaDirek.Attributes(TextResources.mH).DefaultValue
        ' The anchor is the UTM X/Y of the pole's elevation point, with Z dropped. SomeNokta must
        ' be set here; guzergah_nokta_kaydir_Update clears it on poles it cannot snap.
        Dim startPt As New Vector(direk1.SomeNokta.utm.X, direk1.SomeNokta.utm.Y, 0)
        Dim isAlreadyTopraklanmis As Boolean = False

        ' Entity collections hold GCHandle pointers, so each pointer is turned back into its
        ' Entity through GCHandle.FromIntPtr before its type is checked.
        For Each lay1 As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.fP, CallType.Get)
            If lay1.IsVisible And lay1.isFrozen = False Then
                For Each ent1Ptr As IntPtr In lay1.CollectionEntities
                    Dim handle1 As GCHandle = GCHandle.FromIntPtr(ent1Ptr)
                    Dim ent1 As Entity = handle1.Target
                    If ent1.Type = EntityType.Insert Then
                        If ent1.TypeAlt = EntityType.planlama_text_etiket Then
                            Dim blockinsert1 As BlockInsert = ent1
                            If blockinsert1.blok1.Name = TextResources.nP Then
                                Dim direk__topraklama__kot_id2 As Integer = blockinsert1.Attributes(TextResources.Nj).DefaultValue
                                If directopraklamaid = direk__topraklama__kot_id2 Then
                                    isAlreadyTopraklanmis = True
                                    ' This leaves only the entity loop; the check after that loop
                                    ' then leaves the layer loop, so the scan stops at the first
                                    ' match.
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
                If isAlreadyTopraklanmis Then Exit For
            End If

        Next

        Dim laynm1 As String = ""
        laynm1 = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV, CallType.Get), TextResources.ng, CallType.Get, TextResources.mh, TextResources.nf, HesaplaTipi.ENH)
        Dim actLayer As Layers = CType(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.Fv, CallType.Get, laynm1), Layers)
        Dim LineType1 As CizgiTipi = CType(CallByName(AppSession.ActiveDoc1, TextResources.FY, CallType.Get, 1), CizgiTipi)
        If Not isAlreadyTopraklanmis Then
            Dim blokOrigin As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.fb, CallType.Get), TextResources.Li, CallType.Get), TextResources.nI, CallType.Get)
            Dim yenipoly1 As New PolylineVertex
            ' Places the vertex relative to the block origin read from the document, so the symbol
            ' offsets below are measured in that frame.
            yenipoly1.Location = startPt - CType(blokOrigin, Vector)
            Dim m1 As Vector = yenipoly1.Location

            ' Multiplying by 3 and dividing by 3 gives a net factor of 1, so the main symbol sits
            ' one unit below. For example, m1 = (10,20,0) gives pt1 = (10,19,0).
            Dim pt1 As Vector = m1 - New Vector(0, 1, 0) * 3 / 3
            Dim pt3 As Vector = New Vector(0, 0, 0)
            Dim isaret1 As String = planlamaDirek.Attributes(TextResources.mk).DefaultValue
            ' Every symbol gets colour 32, the grounding id and the same marker attribute. The
            ' duplicate check at the top matches on this id through inserts named
            ' TextResources.nP.
            planlamaDirek.direk_topraklama__sembol_ekle(pt1, pt3, TextResources.nP, directopraklamaid, New AciColor(32), isaret1)

            ' The side symbols sit one unit left and right, with Z values of -90 and 90 in the
            ' second vector. For m1 = (10,20,0) they go at (9,20,0) and (11,20,0).
            If topraklamaTipi = TextResources.mI Then
                pt1 = m1 - New Vector(1, 0, 0) * 3 / 3
                pt3 = New Vector(0, 0, -90)
                planlamaDirek.direk_topraklama__sembol_ekle(pt1, pt3, TextResources.np, directopraklamaid, New AciColor(32), isaret1)
                pt1 = m1 - New Vector(-1, 0, 0) * 3 / 3
                pt3 = New Vector(0, 0, 90)
                planlamaDirek.direk_topraklama__sembol_ekle(pt1, pt3, TextResources.nQ, directopraklamaid, New AciColor(32), isaret1)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds or updates an attribute. A missing name is added first, so the read that follows cannot
    ''' fail on a missing key.
    ''' </summary>
    Public Shared Sub attribueUpdate(name As String, value As String, BlockInsert1 As BlockInsert)

        If Not BlockInsert1.Attributes.ContainsKey(name) Then
            Dim NewAttrib1 As New AttributeStructureShort
            NewAttrib1.Name = name
            NewAttrib1.DefaultValue = value
            BlockInsert1.Attributes.Add(name, NewAttrib1)

        End If

        ' The entry is read, changed and stored back, so the new value lands in the dictionary
        ' whether the entry is a value type or a reference type.
        Dim acikGosteribilir1 As AttributeStructureShort = BlockInsert1.Attributes(name)
        acikGosteribilir1.DefaultValue = value
        BlockInsert1.Attributes(name) = acikGosteribilir1

    End Sub

    ''' <summary>
    ''' Returns the first planning pole insert whose type attribute matches TextResources.mh or
    ''' TextResources.mI and whose origin, shifted by the document offset, lies less than 1 unit
    ''' from KotPtCoord in both X and Y. For example, origin (100,200), offset (5,0) and target
    ''' (105.4,199.7) match. Layers are scanned whatever their visibility. Any exception is
    ''' swallowed, and both that case and "no match" return Nothing.
    ''' </summary>
    Public Shared Function getInsertObj(KotPtCoord As Vector) As BlockInsert
        ' The offset is read once, before the scan, and is added to every candidate's origin.
        Dim tasimalar1 As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.Li, CallType.Get), TextResources.LJ, CallType.Get)
        Try
            For Each lay1 As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.fP, CallType.Get)
                For Each ent1Ptr As IntPtr In lay1.CollectionEntities
                    Dim handle1 As GCHandle = GCHandle.FromIntPtr(ent1Ptr)
                    Dim ent1 As Entity = handle1.Target
                    If ent1.Type = EntityType.Insert Then
                        If ent1.TypeAlt = EntityType.planlama_direk Then
                            Dim blockinsert1 As BlockInsert = ent1

                            Dim InsertTipi As String = blockinsert1.Attributes(TextResources.mH).DefaultValue

                            If InsertTipi = TextResources.mh Or InsertTipi = TextResources.mI Then
                                Dim pt1 As Vector = blockinsert1.Origin + CType(tasimalar1, Vector)
                                If Abs(pt1.X - KotPtCoord.X) < 1 AndAlso Abs(pt1.Y - KotPtCoord.Y) < 1 Then

                                    Return blockinsert1
                                End If

                            End If

                        End If
                    End If
                Next
            Next
        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Only delegates to ProfileDrawer.RebuildProfileMap.
    ''' </summary>
    Public Shared Sub RegenEnhProfil()
        ProfileDrawer.RebuildProfileMap()

    End Sub


    ''' <summary>
    ''' Reads the trace id from the main form, runs a fixed series of late-bound document calls,
    ''' then hands the id to ProfileDrawer.UpdateRouteMap. With no active document it does nothing.
    ''' </summary>
    Public Shared Sub guzergahupdate()
        If AppSession.ActiveDoc1 Is Nothing Then Exit Sub

        Dim ptTraceId As Object = CallByName(AppSession.ActiveMainform1, TextResources.gh, CallType.Get)

        If AppSession.ActiveDoc1 Is Nothing Then Exit Sub

        ' The results of these four calls are thrown away; they run only for what the called
        ' getters and methods do.
        CallByName(AppSession.ActiveMainform1, TextResources.lO, CallType.Get)
        CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.Li, CallType.Get), TextResources.LJ, CallType.Get)
        CallByName(CallByName(AppSession.ActiveDoc1, TextResources.fo, CallType.Get), TextResources.lA, CallType.Method)
        CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Lg, CallType.Get), TextResources.lA, CallType.Method)
        ProfileDrawer.UpdateRouteMap(ptTraceId)

    End Sub

    Public Function YeniEnhProfilYap(ID As Integer, pt As Vector, layerName As Layers, colors As AciColor, CizgiKalinlik As LineWeight) As ENH_profil
        Return New ENH_profil(ID, pt, layerName, colors, CizgiKalinlik)
    End Function

    ''' <summary>
    ''' The pole's line weight is always LineWeight.ByLayer, whatever CizgiKalinlik holds. Its
    ''' height and type name come from the shared fields.
    ''' </summary>
    Public Function YeniDirekYap(ID As Integer, pt1 As Vector, pt2 As Vector, yeniSablon As Enhsablon, layerName As Layers, colors As AciColor, CizgiKalinlik As LineWeight, CizgiTip As CizgiTipi) As Direk
        Return New Direk(ID, pt1, pt2, yeniSablon, CDbl(direkBoyu), direkTipAdi, layerName, colors, CizgiTip, LineWeight.ByLayer)
    End Function

    ''' <summary>
    ''' Builds a template at origin (0,0,0) that copies the name, conductor type, region, a_ort and
    ''' chain settings of the document's active template, then sets the ID and regenerates it. An
    ''' active template must exist, or reading its members throws.
    ''' </summary>
    Public Function YeniSablonYap(ID As Integer, layerName As Layers, colors As AciColor, CizgiKalinlik As LineWeight) As Enhsablon
        Dim aktifSablon As Enhsablon = CType(CallByName(AppSession.ActiveDoc1, TextResources.ld, CallType.Get), Enhsablon)
        Dim sablon1 As New Enhsablon(ID, New Vector(0, 0, 0), layerName, colors, CizgiKalinlik, aktifSablon.iletkenTipi, aktifSablon.bolgeno, aktifSablon.a_ort, 1, 1, aktifSablon.mesnet_zincir) With {.Name = aktifSablon.Name}
        sablon1.ID = ID
        sablon1.regen()
        Return sablon1
    End Function

    ''' <summary>
    ''' Shows the new function in the tab's toolstrip, then calls a main form getter chain so the
    ''' form picks up the change.
    ''' </summary>
    Public Sub ChangeDirekFunction(fonksiyon As String)
        ENHTabForm.ToolStripFonksiyon.Text = fonksiyon
        CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR, CallType.Get), TextResources.nq, CallType.Get)
    End Sub

    ''' <summary>
    ''' Moves the pole-height combo one step up or down, depending on the key letter. Going up works
    ''' until the last item: with 5 items, index 3 moves to 4, and index 4 stays. Going down only
    ''' moves while the index is at least 2, so the index never drops below 1. When no step is
    ''' taken, including for an unknown letter, the combo's current Text is returned.
    ''' </summary>
    Public Function GetDirekTepeNext(harf As String) As String
        Select Case harf
            Case TextResources.EZ, TextResources.eZ
                If ENHTabForm.ToolStripDirekBoy.SelectedIndex + 1 <= ENHTabForm.ToolStripDirekBoy.Items.Count - 1 Then
                    ENHTabForm.ToolStripDirekBoy.SelectedIndex = ENHTabForm.ToolStripDirekBoy.SelectedIndex + 1
                    Return CStr(ENHTabForm.ToolStripDirekBoy.Items(ENHTabForm.ToolStripDirekBoy.SelectedIndex))
                End If
            Case TextResources.lS, TextResources.fa
                If ENHTabForm.ToolStripDirekBoy.SelectedIndex - 1 > 0 Then
                    ENHTabForm.ToolStripDirekBoy.SelectedIndex = ENHTabForm.ToolStripDirekBoy.SelectedIndex - 1
                    Return CStr(ENHTabForm.ToolStripDirekBoy.Items(ENHTabForm.ToolStripDirekBoy.SelectedIndex))
                End If
        End Select
        Return ENHTabForm.ToolStripDirekBoy.Text
    End Function

    Public Function enhMontajListesiBitir(ID As Integer, pt1 As Vector, layerName As Layers, colors As AciColor, CizgiKalinlik As LineWeight, CizgiTip As CizgiTipi) As EnhMontajListesi
        ' The constructor takes the line type before the line weight, which is the reverse of this
        ' method's parameter order.
        Return New EnhMontajListesi(ID, pt1, layerName, colors, CizgiTip, CizgiKalinlik)
    End Function

    Public Function enhDirekListesiBitir(ID As Integer, pt1 As Vector, layerName As Layers, colors As AciColor, CizgiKalinlik As LineWeight, CizgiTip As CizgiTipi) As Enh_Direk_Listesi
        Return New Enh_Direk_Listesi(ID, pt1, layerName, colors, CizgiTip, CizgiKalinlik)
    End Function

    ''' <summary>
    ''' Builds a route from a polyline whose vertex Z values hold point ids. For each vertex it
    ''' scans the layers from the TextResources.nR chain and adds the id once for every Point entity
    ''' with that ID, so a vertex with no match adds nothing. The route is stored only if it has at
    ''' least one id, and the document's route list is created on first use.
    ''' </summary>
    Public Sub guzergahCollectionnoktaEkle(pline As PolyLineObj)
        Dim guzergah1 As New MapGuzergah
        guzergah1.myPtIDs = New List(Of Integer)
        guzergah1.PolylineObj = pline
        For Each vertex1 As PolylineVertex In pline.Points
            ' CInt rounds to the nearest integer, and a .5 value goes to the even neighbour. For
            ' example, 12.0 gives id 12.
            Dim ptId As Integer = CInt(vertex1.Location.Z)
            For Each lay1 As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.nR, CallType.Get)
                For Each ent1Ptr As IntPtr In lay1.CollectionEntities
                    Dim handle1 As GCHandle = GCHandle.FromIntPtr(ent1Ptr)
                    Dim ent1 As Entity = handle1.Target
                    If ent1.Type = EntityType.Point AndAlso ent1.ID = ptId Then
                        Dim pointEnt1 As PointEnt = CType(ent1, PointEnt)
                        guzergah1.myPtIDs.Add(ent1.ID)
                    End If
                Next
            Next
        Next
        If guzergah1.myPtIDs.Count > 0 Then
            If CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Get) Is Nothing Then
                CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Set, New List(Of MapGuzergah))
            End If
            CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Get), TextResources.Ea, CallType.Method, guzergah1)
        End If
    End Sub

    ''' <summary>
    ''' Snaps each pole to the nearest elevation point, then prunes the first route's point ids
    ''' between consecutive poles and rebuilds its polyline from the ids that remain. It does
    ''' nothing when the document has no profile object.
    ''' </summary>
    Public Sub guzergah_nokta_kaydir_Update()
        If CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get) IsNot Nothing Then
            Dim kotNoktalari As KotPtStructure() = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.fD, CallType.Get), KotPtStructure())
            Dim direkler As List(Of Direk) = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.Lh, CallType.Get), List(Of Direk))
            For d As Integer = 0 To direkler.Count - 1
                Dim direk1 As Direk = direkler(d)
                ' Cleared first, so any pole that finds no elevation point within 1 unit is left
                ' with SomeNokta = Nothing.
                direk1.SomeNokta = Nothing
                Dim enKisaMesafe As Double = 10000
                Dim enYakinIndex As Integer = -1
                For i As Integer = 0 To kotNoktalari.Count - 1
                    ' Compares positions in drawing units. For example, with BastanMesafe 120 and
                    ' YatayOlcek 0.5 the point sits at 60, so a pole at X 60.4 is 0.4 away and is
                    ' snapped.
                    Dim mesafe As Double = Abs(kotNoktalari(i).BastanMesafe * YatayOlcek - direk1.StartPt.X)
                    If mesafe < enKisaMesafe Then
                        enKisaMesafe = mesafe
                        enYakinIndex = i
                    End If
                Next
                If enYakinIndex > -1 And enKisaMesafe < 1 Then
                    direk1.SomeNokta = kotNoktalari(enYakinIndex)
                    direk1.DirekBastanMesafe = direk1.SomeNokta.BastanMesafe
                    direk1.StartPt.X = direk1.DirekBastanMesafe * YatayOlcek
                    ' KotBul's Z acts as a found flag. Only when Z is above -1 are X and Y
                    ' replaced; otherwise the snapped X and the old Y stay.
                    Dim kot1 As Vector = direk1.KotBul(direk1.StartPt.X)
                    If kot1.Z > -1 Then
                        direk1.StartPt.X = kot1.X
                        direk1.StartPt.Y = kot1.Y
                    End If
                    direk1.regen()
                End If
            Next
            ' Only the route at index 0 is pruned, and only if the route list exists and is not
            ' empty.
            If CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Get) IsNot Nothing AndAlso CallByName(CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Get), TextResources.LH, CallType.Get) > 0 Then
                Dim guzergah1 As MapGuzergah = CType(CallByName(AppSession.ActiveDoc1, TextResources.LG, CallType.Get, 0), MapGuzergah)
                If guzergah1.PolylineObj IsNot Nothing Then
                    Dim pline1 As PolyLineObj = guzergah1.PolylineObj
                    Dim oncekiDirekBulundu As Boolean = False
                    Dim oncekiDirekId As Integer = 0
                    Dim aradakiNoktalar As New List(Of Integer)
                    Dim silinecekler As New List(Of Integer)
                    ' Walks the ids in route order. Non-pole points seen after a pole are
                    ' collected, and when the next pole arrives each collected point is tested
                    ' against the straight segment between the two poles.
                    For s As Integer = 0 To guzergah1.myPtIDs.Count - 1
                        Dim ptId As Integer = guzergah1.myPtIDs(s)
                        Dim nokta1 As MapNokta = getPt(CStr(ptId))
                        ' Ids with no map point are skipped: they are neither collected nor
                        ' removed.
                        If nokta1 IsNot Nothing Then
                            Select Case nokta1.Tip
                                Case PointKind.Direk, PointKind.MevcutDirek, PointKind.KoseDirek
                                    If oncekiDirekBulundu Then
                                        Dim noktaBas As MapNokta = getPt(CStr(oncekiDirekId))
                                        Dim noktaSon As MapNokta = getPt(CStr(ptId))
                                        Dim araMesafe As Double = Sqrt((noktaBas.NoktaEnt.X - noktaSon.NoktaEnt.X) ^ 2 + (noktaBas.NoktaEnt.Y - noktaSon.NoktaEnt.Y) ^ 2)
                                        For Each araId As Integer In aradakiNoktalar
                                            Dim araNokta As MapNokta = getPt(CStr(araId))
                                            Dim mesafeBas As Double = Sqrt((araNokta.NoktaEnt.X - noktaBas.NoktaEnt.X) ^ 2 + (araNokta.NoktaEnt.Y - noktaBas.NoktaEnt.Y) ^ 2)
                                            Dim mesafeSon As Double = Sqrt((araNokta.NoktaEnt.X - noktaSon.NoktaEnt.X) ^ 2 + (araNokta.NoktaEnt.Y - noktaSon.NoktaEnt.Y) ^ 2)
                                            ' A point is off the segment when its distances to
                                            ' both poles add up to more than the span plus 0.01.
                                            ' For poles (0,0) and (10,0), the point (5,0.5) gives
                                            ' 5.0249 + 5.0249 = 10.0499 and is marked, while (5,0)
                                            ' gives exactly 10 and stays.
                                            If Abs(mesafeBas + mesafeSon - araMesafe) > 0.01 Then
                                                Dim direkteVar As Boolean = False
                                                For k As Integer = 0 To direkler.Count - 1
                                                    If direkler(k).SomeNokta.Kotmapid = araNokta.NoktaEnt.ID Then
                                                        direkteVar = True
                                                        Exit For
                                                    End If
                                                Next
                                                ' An off-segment point is still kept if some pole's
                                                ' elevation point has its id.
                                                If Not direkteVar Then
                                                    silinecekler.Add(araId)
                                                End If
                                            End If
                                        Next
                                        aradakiNoktalar.Clear()
                                    End If
                                    oncekiDirekBulundu = True
                                    oncekiDirekId = ptId
                                    aradakiNoktalar.Clear()
                                Case Else
                                    If oncekiDirekBulundu Then
                                        aradakiNoktalar.Add(ptId)
                                    End If
                            End Select
                        End If
                    Next
                    ' List.Remove deletes only the first occurrence, so a duplicated id loses one
                    ' copy for each time it was marked.
                    For Each silId As Integer In silinecekler
                        guzergah1.myPtIDs.Remove(silId)
                    Next
                    silinecekler = Nothing
                    ' The new array has one vertex per remaining id, and an empty id list gives an
                    ' empty array. The rebuilt vertices get Z = 0, so the ids now live only in
                    ' myPtIDs.
                    pline1.Points = New PolylineVertex(guzergah1.myPtIDs.Count - 1) {}
                    For n As Integer = 0 To guzergah1.myPtIDs.Count - 1
                        Dim nokta2 As MapNokta = getPt(CStr(guzergah1.myPtIDs(n)))
                        If nokta2 IsNot Nothing Then
                            pline1.Points(n).Location = New Vector(nokta2.NoktaEnt._x, nokta2.NoktaEnt._y, 0)
                        End If
                    Next
                    CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get)
                    ' Regenerates the polyline before its bounding box is updated, once the points
                    ' have been replaced.
                    pline1.regen()
                    pline1.BBoxupdate()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
