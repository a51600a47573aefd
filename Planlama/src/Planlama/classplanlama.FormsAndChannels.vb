' Opens the shared planning forms and measures the cables that run through a trench polyline.
' GetKanalKablolari builds a closed outline from the trench's two side point lists. It then scans
' every visible, unfrozen layer for cable entities of the buyuksanayici installation type and
' measures how much of each lies inside that outline, returning one joined text entry per cable.
' showKanal passes that list and the trench length to FormKanal. GetKanalmetrekup splits such
' entries on "|", totals cable counts by category and codes a width, depth and excavation figure
' into one string. The form helpers keep their forms in shared fields, so each call either
' replaces or reuses the previous instance.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ObjLib.DocumentHost
Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' Sets CubeNo to value on polylines and block inserts, on visible unfrozen layers, whose
    ''' odaklamakutu attribute default equals lname. Other entity types, and entities without that
    ''' attribute, keep their CubeNo.
    ''' </summary>
    Public Sub PlanlamaKlasorCheck(lname As String, value As Integer)
        'Layer kontrolu
        For Each aclayer As Layers In ActiveDoc1.Layers.CollectionLayers
            ' And does not short-circuit, so both flags are read, but any layer that is hidden or
            ' frozen is skipped with all its entities.
            If aclayer.IsVisible And aclayer.isFrozen = False Then
                For Each entPointer In aclayer.CollectionEntities
                    ' Layers hold entities as GCHandle pointers, so each pointer is turned back
                    ' into a handle and its Target is the managed entity.
                    Dim gchandle As GCHandle = GCHandle.FromIntPtr(entPointer)
                    Dim ent As Entity = gchandle.Target
                    Select Case ent.Type
                        Case entTypeEnum.POLYLINEOBJ
                            Dim poly As PolyLineObj = ent
                            ' Attributes can be Nothing. Checking it and then ContainsKey first
                            ' keeps entities without the key from failing on the indexer.
                            If poly.Attributes IsNot Nothing Then
                                If poly.Attributes.ContainsKey(odaklamakutu) Then
                                    If poly.Attributes(odaklamakutu).DefaultValue = lname Then
                                        ent.CubeNo = value
                                    End If
                                End If
                            End If
                        Case entTypeEnum.BLOCKINSERT
                            Dim blok As BlockInsert = ent
                            If blok.Attributes IsNot Nothing Then
                                If blok.Attributes.ContainsKey(odaklamakutu) Then
                                    If blok.Attributes(odaklamakutu).DefaultValue = lname Then
                                        ent.CubeNo = value
                                    End If
                                End If
                            End If
                    End Select
                Next
            End If

        Next
    End Sub
    ''' <summary>
    ''' Closes any previous conductor form and shows a fresh, non-modal one owned by the main form,
    ''' so repeated calls never stack two of these windows. Settings are loaded after Show.
    ''' </summary>
    Public Shared Sub showiletkenForm(gerilimseviye As String, havai As String)
        Try
            If iletkenform IsNot Nothing Then
                iletkenform.Close()
            End If
            iletkenform = New iletkensecimi()
        Catch ex As Exception
        End Try
        iletkenform.Show(ActiveMainform1)
        iletkenform.iletkenloadsettings()
    End Sub
    ''' <summary>
    ''' Rebuilds the fixture form for the given block. It sets a red OK button with the
    ''' [Global].addLayer caption, hides the position group and enables the type combo. It then
    ''' binds the block and fills the grid before the form is placed and shown.
    ''' </summary>
    Public Shared Sub showArmaturForm(secilenArm As BlockInsert)
        Try

            If ArmForm IsNot Nothing Then
                ArmForm.Close()
            End If
            ArmForm = New ArmaturForm()

        Catch ex As Exception
        End Try
        ArmForm.ButtonOK.ForeColor = Color.White
        ArmForm.ButtonOK.BackColor = Color.Red
        ArmForm.ButtonOK.Text = [Global].addLayer
        ArmForm.GroupPozisyon.Visible = False
        ArmForm.ComboTuru.Enabled = True
        ArmForm.SecilenArmatur = secilenArm
        ArmForm.Grideisle(secilenArm)
        ArmForm.StartPosition = FormStartPosition.Manual
        ' Centres the form on the mouse pointer. For example, with the cursor at (800,600) and a
        ' 400×300 form, the form is placed at (600,450).
        ArmForm.Location = New Point(Cursor.Position.X - ArmForm.Width / 2, Cursor.Position.Y - ArmForm.Height / 2)
        ArmForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Modal variant: the form is recreated and loaded before ShowDialog, because ShowDialog blocks
    ''' the caller until the form is closed.
    ''' </summary>
    Public Shared Sub showiletkenFormModal()
        Try
            If iletkenform IsNot Nothing Then
                iletkenform.Close()
            End If
            iletkenform = New iletkensecimi()
        Catch ex As Exception
        End Try
        iletkenform.ButtonDraw.Text = Add
        iletkenform.iletkenloadsettings()
        iletkenform.ShowDialog()
    End Sub
    ''' <summary>
    ''' islemyapma stays True while the form is created, shown and its type combo set, and becomes
    ''' False only after the grid reset. The pole form is created once and centred on the primary
    ''' screen, then reused on later calls.
    ''' </summary>
    Public Shared Sub direkFormShow(secim_sembol As String)
        islemyapma = True
        Try
            If DirekPropertyForm Is Nothing Then
                DirekPropertyForm = New DirekProperty
                DirekPropertyForm.Location = New Point((Screen.PrimaryScreen.Bounds.Width / 2) - (DirekPropertyForm.Width / 2), (Screen.PrimaryScreen.Bounds.Height / 2) - (DirekPropertyForm.Height / 2))
            End If
        Catch ex As Exception
        End Try
        ' Size and showing are applied only while the form is hidden, so a call on an open form
        ' just refreshes its contents. When secim_sembol equals Localization.UiStrings.Bx the form
        ' opens modally with the Add caption. In that case the steps below run only after the
        ' dialog closes.
        If DirekPropertyForm.Visible = False Then
            DirekPropertyForm.Size = New Size(362, 510)
            If secim_sembol <> Localization.UiStrings.Bx Then
                DirekPropertyForm.Show(ActiveMainform1)
            Else
                DirekPropertyForm.OkButton.Text = Add
                DirekPropertyForm.ShowDialog()
            End If
        End If
        DirekPropertyForm.DirekTipCombo.Text = secim_sembol
        DirekPropertyForm.GrideisleReset()
        islemyapma = False
        ' Only the tunel, HatBoru/ikizBoru/payandaTalep and KesmeAyirma symbols fill a tree. Any
        ' other symbol leaves the tree as the reset left it.
        Select Case secim_sembol
            Case tunel
                DirekPropertyForm.trDoldurDirek()
            Case HatBoru, ikizBoru, payandaTalep
                DirekPropertyForm.trdoldurkabin()
            Case KesmeAyirma
                DirekPropertyForm.trdoldurIM()
        End Select
    End Sub
    ''' <summary>
    ''' The cable list is computed synchronously from the whole drawing before the modal trench
    ''' dialog opens. The dialog gets the trench object, that list and the trench's own Lenght.
    ''' </summary>
    Public Shared Sub showKanal(kanal As PolyLineObj)
        Dim frm As New FormKanal
        frm.kanal_obj = kanal
        frm.KanalKablolari = GetKanalKablolari(kanal)
        frm.KanalUzunlugu = kanal.Lenght
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens a new FormTalep modally. The caller waits until it closes.
    ''' </summary>
    Public Shared Sub showTalepForm(kanal As PolyLineObj)
        Dim frm As New FormTalep
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Unlike showiletkenForm, this reuses the existing conductor form and creates one only if none
    ''' exists. If the form is already visible the call does nothing, so the selected conductor is
    ''' not replaced.
    ''' </summary>
    Public Sub showiletkensecimi(iletkenobj As PolyLineObj)

        Try

            If iletkenform Is Nothing Then
                iletkenform = New iletkensecimi()
            End If

        Catch ex As Exception

        End Try
        If Not iletkenform.Visible Then
            iletkenform.Secileniletken = iletkenobj
            iletkenform.Show(ActiveMainform1)
            iletkenform.Grideisle()
        End If


    End Sub
    ''' <summary>
    ''' Returns one entry per buyuksanayici cable that touches the trench outline. Each entry holds,
    ''' joined by KanalkablolariAyirici: the trench TypeAlt, cable type, installation name, count,
    ''' length inside the trench rounded to 2 places, then trafoisim, trafoid, trafotesisatismi,
    ''' kablois and kabloismi. Cables that do not match add nothing, so the list can be empty.
    ''' </summary>
    Public Shared Function GetKanalKablolari(kanal As PolyLineObj) As List(Of String)
        Dim result As New List(Of String)
        Dim points1 As List(Of Vector) = kanal.GetKanalPointList1
        Dim points2 As List(Of Vector) = kanal.GetKanalPointList2
        Dim temppoints As New List(Of Vector)
        ' The outline is one ring: side 1 forwards, side 2 backwards, then the first point of side
        ' 1 again to close it. For example, A0 A1 A2 and B0 B1 B2 give A0 A1 A2 B2 B1 B0 A0. Side
        ' 1 must have at least one point, or Item(0) throws.
        For index1 = 0 To points1.Count - 1
            temppoints.Add(points1.Item(index1))
        Next
        For index1 = points2.Count - 1 To 0 Step -1
            temppoints.Add(points2.Item(index1))
        Next
        temppoints.Add(points1.Item(0))
        Dim partial_regions As New List(Of Region)
        'ust seviye.bolge olusturuluyor.
        Dim FullRegion As New GraphicsPath
        Dim temp_path As New List(Of PointF)
        For index = 0 To temppoints.Count - 1
            temp_path.Add(New PointF(temppoints.Item(index).X, temppoints.Item(index).Y))
        Next
        ' Only X and Y are used, as single-precision values. RegFull is used from here on for all
        ' inside tests.
        FullRegion.AddPolygon(temp_path.ToArray)
        Dim RegFull = New Region(FullRegion)
        For Each aclayer As Layers In ActiveDoc1.Layers.CollectionLayers
            If aclayer.IsVisible And aclayer.isFrozen = False Then
                For Each entPointer In aclayer.CollectionEntities
                    Dim gchandle As GCHandle = GCHandle.FromIntPtr(entPointer)
                    Dim ent As Entity = gchandle.Target
                    ' Cables are matched on TypeAlt, not on Type as in PlanlamaKlasorCheck, and
                    ' are then handled as polylines.
                    Select Case ent.TypeAlt
                        Case entTypeEnum.CABLEOBJ
                            Dim poly As PolyLineObj = ent
                            ' The voltage, cable type, installation type and installation number
                            ' attributes are read without a ContainsKey check. A cable missing any
                            ' of them makes the indexer fail. kablonunIsmi and kablonunkodu are
                            ' optional and keep their defaults.
                            Dim gerilimseviye = CInt(poly.Attributes(gerilimseviyesi_).DefaultValue)
                            Dim kablotur = CStr(poly.Attributes(kablonunTuru).DefaultValue)
                            Dim kablois = 0
                            Dim kabloismi = Localization.UiStrings.Bx
                            If poly.Attributes.ContainsKey(kablonunIsmi) Then
                                kablois = poly.Attributes(kablonunIsmi).DefaultValue
                            End If
                            If poly.Attributes.ContainsKey(kablonunkodu) Then
                                kabloismi = poly.Attributes(kablonunkodu).DefaultValue
                            End If
                            ' A cable type stored with a bar keeps only the text before the first
                            ' bar.
                            If kablotur.Contains("|") Then
                                kablotur = kablotur.Split("|")(0)
                            End If

                            Dim kablotesisati = CStr(poly.Attributes(tesisatturu).DefaultValue)
                            Dim kablotesisatino = CStr(poly.Attributes(tesisatno).DefaultValue)
                            Dim tesisatisimi = Localization.UiStrings.Bx
                            Dim kablosayisi = 1
                            Dim trafoisim = Localization.UiStrings.Bx
                            Dim trafoid = Localization.UiStrings.Bx
                            Dim trafotesisatismi = Localization.UiStrings.Bx
                            ' Only cables whose installation type equals buyuksanayici are
                            ' measured. All other cables are left out of the result.
                            If kablotesisati = buyuksanayici Then
                                ' Each attribute whose key contains a bar and whose default is set
                                ' overwrites the fields below, so the last such attribute wins.
                                ' The key needs at least six bar-separated parts or the Split
                                ' indexing throws. For example, "T|C|3|R|7|E" gives name T, type
                                ' C, count 3, trafoisim R, trafoid 7 and trafotesisatismi E.
                                For Each att In poly.Attributes
                                    If att.Value.DefaultValue IsNot Nothing AndAlso att.Key.Contains("|") Then
                                        tesisatisimi = att.Key.Split("|")(0)
                                        kablotur = att.Key.Split("|")(1)
                                        ' A count part equal to Localization.UiStrings.Bx, or one
                                        ' that converts to 0, becomes 1. Any other part is
                                        ' converted implicitly and must be numeric.
                                        If att.Key.Split("|")(2) = Localization.UiStrings.Bx Then
                                            kablosayisi = 1
                                        Else
                                            kablosayisi = att.Key.Split("|")(2)
                                        End If
                                        If kablosayisi = 0 Then
                                            kablosayisi = 1
                                        End If
                                        trafoisim = att.Key.Split("|")(3)
                                        trafoid = att.Key.Split("|")(4)
                                        trafotesisatismi = att.Key.Split("|")(5)
                                    End If
                                Next
                                ' A vertex is flagged 1 when it lies inside the outline, or when
                                ' the midpoint of the segment back to the previous vertex does.
                                ' The midpoint fallback catches segments that dip into the trench
                                ' between two outside vertices.
                                Dim PointsIndex(poly.Points.Count - 1) As Integer
                                For k = 0 To poly.Points.Count - 1
                                    Dim point_start = New PointF(poly.Points(k).Location.X, poly.Points(k).Location.Y)
                                    Dim middlepoint As PointF
                                    If k > 0 Then
                                        Dim point_end = New PointF(poly.Points(k - 1).Location.X, poly.Points(k - 1).Location.Y)
                                        middlepoint = New PointF((point_start.X + point_end.X) / 2, (point_start.Y + point_end.Y) / 2)
                                    End If
                                    If RegFull.IsVisible(point_start) Then
                                        PointsIndex(k) = 1
                                    Else
                                        If RegFull.IsVisible(middlepoint) Then
                                            PointsIndex(k) = 1
                                        End If
                                    End If
                                Next
                                ' Finds the first run of flagged vertices. With flags 0,1,1,0,1,
                                ' indexstart is 1 and indexend is 2, and the later run at 4 is
                                ' ignored. If the run reaches the last vertex, indexend keeps
                                ' Count−1.
                                Dim indexstart As Integer = -1
                                Dim indexend As Integer = poly.Points.Count - 1
                                For k = 0 To poly.Points.Count - 1
                                    If PointsIndex(k) = 1 Then
                                        If indexstart = -1 Then
                                            indexstart = k
                                        End If
                                    Else
                                        If indexstart <> -1 Then
                                            indexend = k - 1
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' Adds up the segments inside the run. In the example above that
                                ' is only the segment from vertex 1 to vertex 2.
                                Dim totalLenght As Double = 0
                                If indexstart > -1 Then
                                    For k = indexstart To indexend - 1
                                        Dim p1 As Vector = poly.Points(k).Location
                                        Dim p2 As Vector = poly.Points(k + 1).Location
                                        totalLenght += (p1 - p2).Lenght()
                                    Next
                                End If
                                ' No vertex was flagged, so indexend was never changed. Here the
                                ' cable may still cross the trench without a vertex inside, so
                                ' every cable segment is tested against every outline edge.
                                If indexstart = -1 And indexend = poly.Points.Count - 1 Then
                                    Dim listp As New List(Of Vector)
                                    For k = 0 To poly.Points.Count - 2
                                        Dim p1 As Vector = poly.Points(k).Location
                                        Dim p2 As Vector = poly.Points(k + 1).Location
                                        For index = 0 To temppoints.Count - 2
                                            Dim p3 As Vector = temppoints(index)
                                            Dim p4 As Vector = temppoints(index + 1)
                                            ' The edge direction crossed with the Z axis and
                                            ' negated gives a perpendicular in the drawing plane.
                                            ' The edge is widened by 0.4 on each side into a
                                            ' rectangle that a crossing must fall in.
                                            Dim dir As Vector = (p4 - p3).norm
                                            Dim vertical As Vector = dir.crossProduct(dir, New Vector(0, 0, 1)) * -1
                                            Dim lefttop As Vector = p3 + vertical * (0.4)
                                            Dim leftdown As Vector = p3 - vertical * 0.4
                                            Dim righttop As Vector = p4 + vertical * (0.4)
                                            Dim rightdown As Vector = p4 - vertical * 0.4
                                            Dim FullRegion1 As New GraphicsPath
                                            Dim temp_path1 As New List(Of PointF)
                                            temp_path1.Add(New PointF(lefttop.X, lefttop.Y))
                                            temp_path1.Add(New PointF(righttop.X, righttop.Y))
                                            temp_path1.Add(New PointF(rightdown.X, rightdown.Y))
                                            temp_path1.Add(New PointF(leftdown.X, leftdown.Y))

                                            FullRegion1.AddPolygon(temp_path1.ToArray)
                                            Dim reg = New Region(FullRegion1)
                                            Dim inter As Vector
                                            Dim res As Boolean
                                            ' A result from the line intersection is accepted only
                                            ' if it lies in the edge rectangle and on the cable
                                            ' segment itself.
                                            res = ObjLib.DocumentHost.intersection_line_line_no_bbox(p1, p2, p3, p4, inter, False)
                                            If res = True Then
                                                If reg.IsVisible(New PointF(inter.X, inter.Y)) Then
                                                    Dim dif As Double = (p1 - p2).Lenght()
                                                    Dim dif1 As Double = (p1 - inter).Lenght()
                                                    Dim dif2 As Double = (p2 - inter).Lenght()
                                                    ' The two distances to the crossing add up to the
                                                    ' segment length only when the crossing lies between
                                                    ' p1 and p2. For p1 (0,0) and p2 (10,0), a crossing
                                                    ' at (4,0) gives 4+6−10=0 and is kept, while (12,0)
                                                    ' gives 12+2−10=4 and is rejected.
                                                    If Math.Abs(dif1 + dif2 - dif) < 0.3 Then
                                                        listp.Add(inter)
                                                    End If
                                                End If
                                            End If
                                            ' The rectangle's Region and GraphicsPath are GDI+
                                            ' objects, so they are disposed on every edge pass
                                            ' rather than left for finalisation.
                                            reg.Dispose()
                                            FullRegion1.Dispose()
                                        Next
                                    Next
                                    ' Only the distance between the first two crossings is used.
                                    ' If fewer than two are found, no entry is added for this
                                    ' cable.
                                    If listp.Count > 1 Then
                                        totalLenght = (listp(0) - listp(1)).Lenght
                                        result.Add(kanal.TypeAlt & KanalkablolariAyirici & kablotur & KanalkablolariAyirici & tesisatisimi & KanalkablolariAyirici & kablosayisi & KanalkablolariAyirici & Math.Round(totalLenght, 2) & KanalkablolariAyirici & trafoisim _
                                                    & KanalkablolariAyirici & trafoid & KanalkablolariAyirici & trafotesisatismi & KanalkablolariAyirici & kablois & KanalkablolariAyirici & kabloismi)
                                    End If
                                Else
                                    ' The cable enters the trench on the segment from indexstart-1
                                    ' to indexstart, and only the part from the crossing to the
                                    ' inside vertex is added, or the part between two crossings
                                    ' when that vertex lies outside. The tolerance here is 0.1,
                                    ' tighter than the 0.3 used for cables that only pass through.
                                    If indexstart > 0 Then
                                        Dim giriskesisim As New List(Of Vector)
                                        ' This loop runs once, on the segment from indexstart−1 to
                                        ' indexstart.
                                        For k = indexstart - 1 To indexstart - 1
                                            Dim p1 As Vector = poly.Points(k).Location
                                            Dim p2 As Vector = poly.Points(k + 1).Location
                                            For index = 0 To temppoints.Count - 2
                                                Dim p3 As Vector = temppoints(index)
                                                Dim p4 As Vector = temppoints(index + 1)
                                                Dim dir As Vector = (p4 - p3).norm
                                                Dim vertical As Vector = dir.crossProduct(dir, New Vector(0, 0, 1)) * -1
                                                Dim lefttop As Vector = p3 + vertical * (0.4)
                                                Dim leftdown As Vector = p3 - vertical * 0.4
                                                Dim righttop As Vector = p4 + vertical * (0.4)
                                                Dim rightdown As Vector = p4 - vertical * 0.4

                                                Dim FullRegion1 As New GraphicsPath
                                                Dim temp_path1 As New List(Of PointF)
                                                temp_path1.Add(New PointF(lefttop.X, lefttop.Y))
                                                temp_path1.Add(New PointF(righttop.X, righttop.Y))
                                                temp_path1.Add(New PointF(rightdown.X, rightdown.Y))
                                                temp_path1.Add(New PointF(leftdown.X, leftdown.Y))
                                                FullRegion1.AddPolygon(temp_path1.ToArray)
                                                Dim reg = New Region(FullRegion1)

                                                Dim inter As Vector
                                                Dim res As Boolean
                                                res = ObjLib.DocumentHost.intersection_line_line_no_bbox(p1, p2, p3, p4, inter, False)
                                                If res = True Then
                                                    If reg.IsVisible(New PointF(inter.X, inter.Y)) Then
                                                        Dim dif As Double = (p1 - p2).Lenght()
                                                        Dim dif1 As Double = (p1 - inter).Lenght()
                                                        Dim dif2 As Double = (p2 - inter).Lenght()
                                                        If Math.Abs(dif1 + dif2 - dif) < 0.1 Then
                                                            If RegFull.IsVisible(New PointF(p2.X, p2.Y)) Then
                                                                totalLenght += (p2 - inter).Lenght
                                                            Else
                                                                giriskesisim.Add(inter)
                                                            End If
                                                        End If

                                                    End If
                                                End If
                                                reg.Dispose()
                                                FullRegion1.Dispose()
                                            Next
                                        Next
                                        If giriskesisim.Count > 1 Then
                                            totalLenght += (giriskesisim(0) - giriskesisim(1)).Lenght
                                        End If
                                    End If
                                    ' The cable leaves the trench on the segment from indexend to
                                    ' indexend+1. The part from vertex indexend to the crossing is
                                    ' added, with the same 0.1 tolerance. For example, a vertex at
                                    ' (2,0) and a crossing at (5,0) add 3.
                                    If indexend < poly.Points.Count - 1 Then
                                        For k = indexend To indexend
                                            Dim p1 As Vector = poly.Points(k).Location
                                            Dim p2 As Vector = poly.Points(k + 1).Location
                                            For index = 0 To temppoints.Count - 2
                                                Dim p3 As Vector = temppoints(index)
                                                Dim p4 As Vector = temppoints(index + 1)
                                                Dim dir As Vector = (p4 - p3).norm
                                                Dim vertical As Vector = dir.crossProduct(dir, New Vector(0, 0, 1)) * -1
                                                Dim lefttop As Vector = p3 + vertical * (0.4)
                                                Dim leftdown As Vector = p3 - vertical * 0.4
                                                Dim righttop As Vector = p4 + vertical * (0.4)
                                                Dim rightdown As Vector = p4 - vertical * 0.4
                                                Dim FullRegion1 As New GraphicsPath
                                                Dim temp_path1 As New List(Of PointF)
                                                temp_path1.Add(New PointF(lefttop.X, lefttop.Y))
                                                temp_path1.Add(New PointF(righttop.X, righttop.Y))
                                                temp_path1.Add(New PointF(rightdown.X, rightdown.Y))
                                                temp_path1.Add(New PointF(leftdown.X, leftdown.Y))


                                                FullRegion1.AddPolygon(temp_path1.ToArray)
                                                Dim reg = New Region(FullRegion1)
                                                Dim inter As Vector
                                                Dim res As Boolean
                                                res = ObjLib.DocumentHost.intersection_line_line_no_bbox(p1, p2, p3, p4, inter, False)
                                                If res = True Then
                                                    If reg.IsVisible(New PointF(inter.X, inter.Y)) Then
                                                        Dim dif As Double = (p1 - p2).Lenght()
                                                        Dim dif1 As Double = (p1 - inter).Lenght()
                                                        Dim dif2 As Double = (p2 - inter).Lenght()
                                                        If Math.Abs(dif1 + dif2 - dif) < 0.1 Then
                                                            totalLenght += (p1 - inter).Lenght
                                                        End If

                                                    End If
                                                End If
                                                reg.Dispose()
                                                FullRegion1.Dispose()
                                            Next
                                        Next
                                    End If
                                    ' In this branch an entry is always added, even when no
                                    ' crossing matched and the length stays 0.
                                    result.Add(kanal.TypeAlt & KanalkablolariAyirici & kablotur & KanalkablolariAyirici & tesisatisimi & KanalkablolariAyirici & kablosayisi & KanalkablolariAyirici & Math.Round(totalLenght, 2) & KanalkablolariAyirici & trafoisim _
                                                & KanalkablolariAyirici & trafoid & KanalkablolariAyirici & trafotesisatismi & KanalkablolariAyirici & kablois & KanalkablolariAyirici & kabloismi)
                                End If
                            End If
                    End Select
                Next
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Sums the count field of each entry into three totals, chosen by field 7 (for
    ''' GetKanalKablolari entries, trafotesisatismi). Entries in any other category are skipped.
    ''' From the two energised totals it derives the trench width and depth, then an excavation
    ''' figure from KanalUzunlugu.
    ''' </summary>
    Public Shared Function GetKanalmetrekup(KanalKablolari As List(Of String), kanalTipiID As Integer, KanalUzunlugu As Double) As String
        Dim toplam_dogrudan_ogutulen_ag_kesiti As Integer = 0
        Dim toplam_dogrudan_ogutulen_odak_kesiti As Integer = 0
        Dim toplam_dogrudan_ogutulmeyen_ag_kesiti As Integer = 0
        Dim kablo_uzunluk_toplam As Double = 0
        For Each kanalkablosu As String In KanalKablolari
            Dim arr = kanalkablosu.Split("|"c)
            ' Field 4 is read with CDbl under the current culture. Math.Round output joined with &
            ' also follows that culture, so both sides must run under the same one.
            kablo_uzunluk_toplam += CDbl(arr(4))
            Dim kablo_tip_detaylari = arr(1).Split("(")
            Select Case arr(7)
                Case Enerjili
                    toplam_dogrudan_ogutulen_odak_kesiti += arr(3)
                Case OgEnerjili, trafoEnerji
                    toplam_dogrudan_ogutulen_ag_kesiti += arr(3)
                Case topraklamaKablosu
                    toplam_dogrudan_ogutulmeyen_ag_kesiti += arr(3)
                Case Else
                    Continue For
            End Select

            Continue For

        Next
        Dim Aggucu1 As Single = 4
        Dim Odakgucu As Single = 6
        Dim ogdekioge As Integer = 7
        Dim ogdekioglech As Integer = 7
        Dim zemindirenc = 80
        If Aggucu1 > 7 Then
            ogdekioge = CInt(Aggucu1)
            ogdekioglech = CInt(Aggucu1)
        End If
        Dim iki_toplam_kablo_adent As Integer = 1
        ' When the two energised counts together exceed 5, an extra ogdekioge spacing is added to
        ' the width below.
        If (toplam_dogrudan_ogutulen_ag_kesiti + toplam_dogrudan_ogutulen_odak_kesiti) > 5 Then
            iki_toplam_kablo_adent = 2
        End If
        ' The sum of cable widths and spacings, in the same units as the minimum of 40, is rounded
        ' up to the next 10. With ag=2 and odak=1: 8+6+(2×7)+14+0=42, which becomes 50.
        Dim genisilk As Double = Math.Ceiling((((toplam_dogrudan_ogutulen_ag_kesiti * Aggucu1) + (toplam_dogrudan_ogutulen_odak_kesiti * Odakgucu) +
                                                 ((toplam_dogrudan_ogutulen_ag_kesiti + toplam_dogrudan_ogutulen_odak_kesiti - 1) * ogdekioge) + (2 * ogdekioglech) + ((iki_toplam_kablo_adent - 1) * ogdekioge)) / 10)) * 10
        ' With no energised cables the sum is 0+0−7+14=7, which rounds up to 10 and is then raised
        ' to 40.
        If genisilk < 40 Then
            genisilk = 40
        End If
        Dim derinlik As Double = genisilk + 20
        Dim kalormitik_oran As Integer = 50
        ' Excavation is the length times (width+depth)/100, times zemindirenc, times 0.01, halved
        ' and rounded to 2 places. For length 10, width 50 and depth 70: 10×1.2×80×0.01/2=4.8.
        Dim hafriyat_derinligi As Double = Math.Round(KanalUzunlugu * ((genisilk / 100) + (derinlik / 100)) * zemindirenc * 0.01 / 2, 2)
        ' The result is the [Global] code strings with width, depth, soil value, excavation and
        ' kalormitik_oran placed between them in that fixed order.
        Dim metrekup As String = [Global].KanalKodu & genisilk & [Global].GenislikKodu & derinlik & [Global].DerinlikKodu & zemindirenc & [Global].zeminKodu _
            & hafriyat_derinligi & [Global].hafriyatKodu & kalormitik_oran
        Return metrekup
    End Function

    Sub iletkenEnerjilendirmeyeGonder()

    End Sub

End Class
End Namespace
