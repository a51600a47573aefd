' Moves the text labels that belong to planning poles so that they do not sit on top of the
' conductor lines leaving each pole. direketiketduzenle walks the visible, non-frozen layers and
' passes each eligible pole to diregeBagliEtiketDuzenle. That routine gathers the directions of
' the conductors ending at the pole and finds the pole's labels by their label id. If the current
' label direction is too close to a conductor, it picks a clear direction from a fixed set of
' angles and moves the labels there. The caller refreshes the document once, after all poles are
' done.
Imports ObjLib
Imports Tao.OpenGl
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports WeifenLuo.WinFormsUI
Imports System.Math
Imports System.ComponentModel

Namespace Planlama
Partial Public Class classplanlama
#Region "Mozaik"
    Public Shared Sub direketiketduzenle()
        For Each tabakalar1 As Layers In DocumentHost.ActiveDoc1.Drawing.LayerTable.CollectionLayers
            If tabakalar1.IsVisible And Not (tabakalar1.isFrozen) Then
                If tabakalar1.IsVisible Then
                    For Each nesneIsaretci As IntPtr In tabakalar1.CollectionEntities
                        ' Each entry in the layer collection is a GCHandle pointer, so the managed
                        ' entity is recovered from the handle's Target.
                        Dim nesneonunde As GCHandle = GCHandle.FromIntPtr(nesneIsaretci)
                        Select Case CType(nesneonunde.Target, Entity).Type

                            Case EntityType.Insert
                                If CType(nesneonunde.Target, Entity).TypeAlt = EntityType.planlama_direk Then
                                    Dim direk1 As BlockInsert = CType(nesneonunde.Target, BlockInsert)
                                    ' A pole with no status attribute counts as Normal.
                                    Dim durum1 As String = Özellikler.Genel.Normal
                                    If direk1.Attributes.ContainsKey(Özellikler.Attribute.DurumNO) Then
                                        durum1 = direk1.Attributes(Özellikler.Attribute.DurumNO).DefaultValue
                                    End If
                                    ' Poles marked as newly added, to be added, to be built,
                                    ' awaiting coordinate edits or to be removed are skipped, and
                                    ' their labels stay where they are.
                                    If durum1 <> Özellikler.Durumlar.Yeni_Eklendi AndAlso durum1 <> Özellikler.Durumlar.Yeni_Eklenecek AndAlso durum1 <> Özellikler.Durumlar.Yeni_Yapılacak AndAlso durum1 <> Özellikler.Durumlar.Koordinat_Duzenlenecek AndAlso durum1 <> Özellikler.Durumlar.Sokulup_cikarilacak Then
                                        diregeBagliEtiketDuzenle(direk1)
                                    End If

                                End If

                        End Select
                    Next
                End If
            End If
        Next
        ' Status, redraw and the changed flag are updated once after the whole loop, not once per
        ' pole.
        DocumentHost.ActiveDoc1.StatusUpdate(False)
        DocumentHost.ActiveDoc1.FullRedraw()
        DocumentHost.ActiveDoc1.DosyaDegisti()
    End Sub
    ''' <summary>
    ''' Bir direğe bağlı etiketi düzenler ve direk etrafında dikkat etmesini sağlar
    ''' </summary>
    Public Shared Sub diregeBagliEtiketDuzenle(ByVal direk1 As BlockInsert)
        ' Conductor ends are matched to this origin within 0.01 on X and Y only.
        Dim direkÖnemliKoordinat1 As Vector = direk1.Origin
        If Not (direk1.blok1.Name.Contains("") Or direk1.blok1.Name.Contains("") Or direk1.blok1.Name.Contains("") Or direk1.blok1.Name.Contains("") Or direk1.blok1.Name.Contains("")) Then
            Dim ciziler1 As New List(Of Vector)
            Dim etiketid As Integer = 0
            Dim yeniEtiketYönü As New Vector
            Dim etiketler1 As New List(Of TextObj)
            '********************************************ilk kabaca ciz bağlantınları buluyoruz
            If direk1.Attributes.ContainsKey(Özellikler.Attribute.Etiketid) Then
                ' The label id links the pole to its label texts through their Uniqid. It stays 0
                ' when the attribute is missing.
                etiketid = direk1.Attributes(Özellikler.Attribute.Etiketid).DefaultValue
            End If
            For Each tabakalar1 As Layers In DocumentHost.ActiveDoc1.Drawing.LayerTable.CollectionLayers
                ' Unlike the caller, this scan also skips locked layers, so conductors and labels
                ' on locked layers are ignored.
                If tabakalar1.IsVisible And Not (tabakalar1.isFrozen) And Not (tabakalar1.IsLocked) Then
                    For Each nesneIsaretci As IntPtr In tabakalar1.CollectionEntities
                        Dim nesneonunde As GCHandle = GCHandle.FromIntPtr(nesneIsaretci)
                        Select Case CType(nesneonunde.Target, Entity).Type
                            Case EntityType.PolyLine 'polyline ise
                                If CType(nesneonunde.Target, Entity).TypeAlt = EntityType.iletken Then
                                    Dim poline1 As PolyLineObj = CType(nesneonunde.Target, PolyLineObj)
                                    If Abs(poline1.Points(0).Location.X - direkÖnemliKoordinat1.X) < 0.01 AndAlso
                                Abs(poline1.Points(0).Location.Y - direkÖnemliKoordinat1.Y) < 0.01 AndAlso
                                (poline1.TypeAlt = EntityType.iletken) AndAlso
                                Not (DocumentHost.ActiveMainform1.BaglantiBulucu Is Nothing) Then
                                        ' The direction is the chord from the first to the last
                                        ' point, so middle vertices are ignored. For a pole at
                                        ' (0,0) and a far end at (10,0), the chord gives (-10,0),
                                        ' its norm is (-1,0), and negating it gives (1,0),
                                        ' pointing away from the pole.
                                        Dim cizgi1 As Vector = poline1.Points(0).Location - poline1.Points(poline1.Points.Count - 1).Location
                                        Dim cizgi11 As Vector = cizgi1.norm
                                        ciziler1.Add(cizgi11 * -1)
                                    End If
                                    If Abs(poline1.Points(poline1.Points.Count - 1).Location.X - direkÖnemliKoordinat1.X) < 0.01 AndAlso
                                Abs(poline1.Points(poline1.Points.Count - 1).Location.Y - direkÖnemliKoordinat1.Y) < 0.01 AndAlso
                                (poline1.TypeAlt = EntityType.iletken) AndAlso
                                Not (DocumentHost.ActiveMainform1.BaglantiBulucu Is Nothing) Then
                                        ' This is the mirror case, where the polyline ends at the
                                        ' pole. Negating the chord again gives a direction
                                        ' pointing from the pole toward the far end.
                                        Dim cizgi1 As Vector = poline1.Points(poline1.Points.Count - 1).Location - poline1.Points(0).Location
                                        Dim cizgi11 As Vector = cizgi1.norm
                                        ciziler1.Add(cizgi11 * -1)
                                    End If
                                End If
                            Case EntityType.Text
                                If CType(nesneonunde.Target, Entity).TypeAlt = EntityType.planlama_text_etiket Then
                                    Dim yazi1 As TextObj = CType(nesneonunde.Target, TextObj)
                                    If yazi1.Uniqid = etiketid Then
                                        Dim vektör1 As Vector = yazi1.Origin - direk1.Origin
                                        ' If several texts share the label id, the direction of
                                        ' the last one found is used, but all of them are moved.
                                        yeniEtiketYönü = vektör1.norm
                                        etiketler1.Add(yazi1)
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
            Dim fonksiyon1 As Boolean = False
            For Each cizi1 As Vector In ciziler1
                ' The dot product is clamped to [-1,1] so that rounding cannot make Acos return
                ' NaN. A label within 40 degrees of any conductor counts as blocked.
                Dim derece1 As Double = Math.Acos(Math.Max(-1.0, Math.Min(1.0, cizi1.dot_product(cizi1, yeniEtiketYönü)))) * 180 / PI
                If derece1 < 40 Then
                    fonksiyon1 = True
                End If
            Next
            Dim yeniEtiketYönü1 As New Vector
            ' Labels are moved only when blocked. A label already clear of all conductors is left
            ' untouched.
            If fonksiyon1 = True Then

                Dim bedava1 As Boolean = False
                ' First try quarter turns from +X, given by (cos i, -sin i). For example, i = PI/2
                ' gives (0,-1). The first direction at least 40 degrees from every conductor is
                ' kept.
                For i As Double = 0 To PI * 2 Step PI / 2
                    yeniEtiketYönü1 = New Vector(Cos(i), -Sin(i), 0)
                    fonksiyon1 = False
                    For Each cizi1 As Vector In ciziler1
                        Dim derece1 As Double = Math.Acos(Math.Max(-1.0, Math.Min(1.0, cizi1.dot_product(cizi1, yeniEtiketYönü1)))) * 180 / PI
                        If derece1 < 40 Then
                            fonksiyon1 = True
                        End If
                    Next
                    If fonksiyon1 = False Then
                        bedava1 = True
                        Exit For
                    End If
                Next
                If bedava1 = False Then
                    ' If no quarter turn is clear, try 22.5 degree steps instead. If none of these
                    ' is clear either, the last direction tried stays in yeniEtiketYönü1.
                    For i As Double = 0 To PI * 2 Step PI / 8
                        yeniEtiketYönü1 = New Vector(Cos(i), -Sin(i), 0)
                        fonksiyon1 = False
                        For Each cizi1 As Vector In ciziler1
                            Dim derece1 As Double = Math.Acos(Math.Max(-1.0, Math.Min(1.0, cizi1.dot_product(cizi1, yeniEtiketYönü1)))) * 180 / PI
                            If derece1 < 40 Then
                                fonksiyon1 = True
                            End If
                        Next
                        If fonksiyon1 = False Then
                            Exit For
                        End If
                    Next
                End If
                ' The distance from the pole is 1.2 times the pole's bounding-box width plus the
                ' first label's font size. For example, with width 2, font size 0.5 and direction
                ' (1,0), the anchor is the origin plus (2.9,0).
                Dim yeniEtiketKoord1 As Vector = direk1.Origin + yeniEtiketYönü1 * CDbl(direk1.BoundingBox.Width) * 1.2 + yeniEtiketYönü1 * CDbl(etiketler1(0).FontSize)
                For Each etiketonunde As TextObj In etiketler1
                    If etiketonunde.EtiketTipi = EtiketType.Kullanici Then
                        ' User labels are centred horizontally on the anchor.
                        etiketonunde.Origin = yeniEtiketKoord1 - New Vector(etiketonunde.BoundingBox.Width / 2, 0, 0)

                    Else
                        ' Other labels are also centred but dropped by 1.5 times the first label's
                        ' font size, so they sit one line below.
                        etiketonunde.Origin = yeniEtiketKoord1 - New Vector(etiketonunde.BoundingBox.Width / 2, etiketler1(0).FontSize * 1.5, 0)
                    End If
                    ' The bounding box is recomputed after moving the origin so that the next
                    ' width and hit-test values match the new position.
                    etiketonunde.BBoxupdate()
                    etiketonunde.regen()
                Next
            End If
            etiketler1 = Nothing
            ciziler1 = Nothing
        End If
    End Sub
#End Region
End Class
End Namespace
