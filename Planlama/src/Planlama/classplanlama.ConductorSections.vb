' Handles conductor cross-sections on polylines in the active drawing. iletkenKesitOgAgAyarla
' scans the visible, unfrozen layers for other 3D polylines whose end points lie within 0.01 of
' the given line's end points. For a distribution line, it appends each overlapping
' direct-distribution line's section to its own section attribute and blanks that line's label
' through etiket_show_on_off. A direct-distribution line lying on a distribution line has its own
' label blanked instead. Entities are reached by turning the IntPtr values in each layer's
' collection back into GCHandles. GetKesitAdlari is shared and separate from the drawing: it
' breaks a section string into count, section and content entries.
Imports SharpKml.Base
Imports SharpKml.Dom
Imports ObjLib
Imports Localization
Imports SharpKml.Dom.GX

Namespace Planlama
    Partial Public Class classplanlama

        ''' <summary>
        ''' Takes a polyline and finds the lines laid along it. The branch is chosen by its
        ''' usage-type attribute: Dagitim rebuilds its section text, DirekDagitim may blank its own
        ''' label. If the section attribute is absent, nothing changes.
        ''' </summary>
        Sub iletkenKesitOgAgAyarla(ByVal pline1 As PolyLineObj)
            ' The empty Catch swallows any exception, including a missing attribute key. The
            ' section is written back only after the full scan, so a failure mid-scan leaves it as
            ' it was. Labels already blanked by then stay blanked.
            Try
                If pline1.Attributes.ContainsKey(UiStrings.GercekKesitAg()) Then
                    Dim KesitAg As ObjLib.AttributeStructureShort = pline1.Attributes.Item(UiStrings.GercekKesitAg())
                    Dim KAg As String = KesitAg.DefaultValue
                    ' Keeps only the text before the first "|". Sections appended after a "|" by
                    ' an earlier call are dropped, and this pass rebuilds them from the lines it
                    ' finds now.
                    If KAg.Contains(UiStrings.Ayrac()) Then
                        KAg = KAg.Split("|")(0)
                    End If
                    If KAg.Contains(UiStrings.Ayrac()) Then
                        KAg = KAg.Split("|")(0)
                    End If
                    ' Read without a key check; a missing key throws and ends in the Catch below.
                    Dim KabloKullanimTuru As String = pline1.Attributes.Item(UiStrings.GercekKabloKullanimTuru()).DefaultValue
                    If KabloKullanimTuru = UiStrings.Dagitim() Then
                        ' The layer collection is fetched late-bound: three property gets by name,
                        ' chained from ActiveDoc1. Only visible, unfrozen layers are searched.
                        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.AktifDokumanUye1(), CallType.Get), UiStrings.AktifDokumanUye2(), CallType.Get), UiStrings.KatmanlarUye(), CallType.Get)
                            If lay.IsVisible And lay.isFrozen = False Then
                                For Each entID In lay.CollectionEntities
                                    ' Each entry is a pointer to a GCHandle. FromIntPtr recovers
                                    ' the handle and Target gives the entity; the handle is not
                                    ' freed here.
                                    Dim EntGC As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entID)
                                    Dim Ent As ObjLib.Entity = EntGC.Target
                                    ' Skips the polyline itself, which would otherwise match its
                                    ' own end points.
                                    If Not Ent.ID = pline1.ID Then
                                        Select Case Ent.Type
                                            Case ObjLib.EntityType.PLine
                                                Select Case Ent.TypeAlt
                                                    Case ObjLib.EntityType.Poly3dObj

                                                        'ist Ent gleich
                                                        Dim pline2 As ObjLib.PolyLineObj = Ent
                                                        Dim Kabloyol As Boolean = False
                                                        ' Same-direction match: first point near first point
                                                        ' and last near last, each distance under 0.01. For
                                                        ' example, starts 0.005 apart and ends 0.002 apart
                                                        ' count as one route.
                                                        If (pline2.Points(0).Location - pline1.Points(0).Location).Lenght < 0.01 Then
                                                            If (pline2.Points(pline2.Points.Count - 1).Location - pline1.Points(pline1.Points.Count - 1).Location).Lenght < 0.01 Then
                                                                Kabloyol = True
                                                            End If
                                                        End If
                                                        ' Reversed match: pline2's last point on pline1's
                                                        ' first and its first point on pline1's last, so the
                                                        ' lines may be drawn in opposite directions.
                                                        If (pline2.Points(pline2.Points.Count - 1).Location - pline1.Points(0).Location).Lenght < 0.01 Then
                                                            If (pline2.Points(0).Location - pline1.Points(pline1.Points.Count - 1).Location).Lenght < 0.01 Then
                                                                Kabloyol = True
                                                            End If
                                                        End If
                                                        If (pline2.Points(0).Location - pline1.Points(pline1.Points.Count - 1).Location).Lenght < 0.01 Then
                                                            If (pline2.Points(pline2.Points.Count - 1).Location - pline1.Points(0).Location).Lenght < 0.01 Then
                                                                Kabloyol = True
                                                            End If
                                                        End If

                                                        ' An overlapping line contributes only if its usage
                                                        ' type is DirekDagitim; any other type clears the
                                                        ' flag.
                                                        If Kabloyol Then
                                                            If CStr(pline2.Attributes.Item(UiStrings.GercekKabloKullanimTuru()).DefaultValue) <> UiStrings.DirekDagitim() Then
                                                                Kabloyol = False
                                                            End If
                                                        End If

                                                        If Kabloyol Then
                                                            If pline2.Attributes.ContainsKey(UiStrings.GercekKabloKullanimTuru()) Then
                                                                Dim KesitAg2 As ObjLib.AttributeStructureShort = pline2.Attributes.Item(UiStrings.GercekKesitAg())
                                                                ' The calculation type of pline2 sets how its
                                                                ' section is joined on. With KAg "A" and section
                                                                ' "B", types 0 and 1 give A, Ayrac, B. Type 3 puts B
                                                                ' between Capitaliac and CapitaliacSon, and type 2
                                                                ' between the DoubleCapitaliac pair. Any other value
                                                                ' puts B between Interbus and KapanisParantezi.
                                                                ' Several matches append in layer and entity order.
                                                                Select Case CType(pline2.Attributes.Item(UiStrings.GercekHesaplaTipi()).DefaultValue, ObjLib.HesaplaTipi)
                                                                    Case 0, 1
                                                                        KAg &= UiStrings.Ayrac() & KesitAg2.DefaultValue
                                                                    Case 3
                                                                        KAg &= UiStrings.Capitaliac() & KesitAg2.DefaultValue & UiStrings.CapitaliacSon()
                                                                    Case 2
                                                                        KAg &= UiStrings.DoubleCapitaliac() & KesitAg2.DefaultValue & UiStrings.DoubleCapitaliacSon()
                                                                    Case Else
                                                                        KAg &= UiStrings.Interbus() & KesitAg2.DefaultValue & UiStrings.KapanisParantezi()
                                                                End Select
                                                                'etiket-show on/off
                                                                etiket_show_on_off(pline2)
                                                            End If
                                                        End If
                                                End Select


                                        End Select
                                    End If
                                Next
                            End If
                        Next
                        ' Written and regenerated once, after all layers are scanned. It is
                        ' written even with no matches, leaving just the trimmed first segment.
                        KesitAg.DefaultValue = KAg
                        pline1.Attributes.Item(UiStrings.GercekKesitAg()) = KesitAg
                        pline1.regen()
                    End If
                    If KabloKullanimTuru = UiStrings.DirekDagitim() Then
                        ' Set by any match. The label is blanked once after the scan, not once per
                        ' matching line.
                        Dim okunanbirkez As Boolean = False
                        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.AktifDokumanUye1(), CallType.Get), UiStrings.AktifDokumanUye2(), CallType.Get), UiStrings.KatmanlarUye(), CallType.Get)
                            If lay.IsVisible And lay.isFrozen = False Then
                                For Each entID In lay.CollectionEntities
                                    Dim EntGC As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entID)
                                    Dim Ent As ObjLib.Entity = EntGC.Target
                                    If Not Ent.ID = pline1.ID Then
                                        Select Case Ent.Type
                                            Case ObjLib.EntityType.PLine
                                                Select Case Ent.TypeAlt
                                                    Case ObjLib.EntityType.Poly3dObj
                                                        'ist Ent gleich
                                                        Dim pline2 As ObjLib.PolyLineObj = Ent
                                                        ' Only a same-direction overlap counts here. The
                                                        ' Dagitim branch also accepts a reversed one.
                                                        If (pline2.Points(0).Location - pline1.Points(0).Location).Lenght < 0.01 Then
                                                            If (pline2.Points(pline2.Points.Count - 1).Location - pline1.Points(pline1.Points.Count - 1).Location).Lenght < 0.01 Then
                                                                If pline2.Attributes.ContainsKey(UiStrings.GercekKabloKullanimTuru()) Then
                                                                    If CStr(pline2.Attributes.Item(UiStrings.GercekKabloKullanimTuru()).DefaultValue) = UiStrings.Dagitim() Then
                                                                        okunanbirkez = True
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                        End Select
                                    End If
                                Next
                            End If
                        Next
                        If okunanbirkez Then
                            etiket_show_on_off(pline1)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Finds the stroke label whose unique id equals the polyline's EtiketKontrolNosu attribute
        ''' and blanks its text for the Transform and dispose label types. A polyline without that
        ''' attribute is left alone. There is no exception handling, so errors reach the caller.
        ''' </summary>
        Sub etiket_show_on_off(pline1 As PolyLineObj)
            If pline1.Attributes.ContainsKey(UiStrings.EtiketKontrolNosu()) Then
                ' The attribute value is converted to Long. The label's Uniqid, passed through
                ' CInt, is widened to Long for the compare below.
                Dim texuniqid As Long = pline1.Attributes.Item(UiStrings.EtiketKontrolNosu()).DefaultValue
                'findet strokenlabel
                For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.AktifDokumanUye1(), CallType.Get), UiStrings.AktifDokumanUye2(), CallType.Get), UiStrings.KatmanlarUye(), CallType.Get)
                    ' Only the visible, unfrozen layer with the same name as the polyline's layer
                    ' is searched. A label on any other layer is not found.
                    If lay.IsVisible And lay.isFrozen = False AndAlso lay.Name = pline1._Layer.Name Then
                        For Each entID In lay.CollectionEntities
                            Dim EntGC As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entID)
                            Dim Ent As ObjLib.Entity = EntGC.Target
                            Select Case Ent.Type
                                Case ObjLib.EntityType.TextMText
                                    Select Case Ent.TypeAlt
                                        Case ObjLib.EntityType.strokeLabelObj
                                            Dim tex As ObjLib.TextObj = Ent
                                            If CInt(tex.Uniqid) = texuniqid Then
                                                ' Transform and dispose labels both get EtiketYok as
                                                ' text. Other label types keep their text but still
                                                ' get the bounds update and regen below.
                                                Select Case tex.EtiketTipi
                                                    Case ObjLib.EtiketType.Transform
                                                        tex.textStr = UiStrings.EtiketYok()
                                                    Case ObjLib.EtiketType.dispose
                                                        tex.textStr = UiStrings.EtiketYok()
                                                End Select
                                                ' Bounds are recomputed for the changed text before
                                                ' the label is regenerated.
                                                tex.BBoxupdate()
                                                tex.regen()
                                            End If
                                    End Select
                            End Select
                        Next
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Splits a section string into "count|section|content" entries, using Ayrac between
        ''' fields. Full parsing happens only when dosemesekli equals Egecduvari. kabloicerik is
        ''' ByRef and is reassigned for each entry, so the caller sees the value from the last
        ''' entry.
        ''' </summary>
        Public Shared Function GetKesitAdlari(kesitttt As String, dosemesekli As String, ByVal devreadedi As Integer, ByRef kabloicerik As String) As List(Of String)
            Dim s As String
            Dim liste As New List(Of String)
            ' Split on "+" always yields at least one part; an empty string gives one empty part.
            Dim kablolar() As String = kesitttt.Split("+")
            Dim kablokesitler As New List(Of String)
            Dim carpan As Integer = 1
            If dosemesekli = UiStrings.Egecduvari() Then
                For dd As Integer = 0 To kablolar.Count - 1
                    carpan = 1
                    Dim kab As String = kablolar(dd).ToLower

                    ' With the marker present, the text before the first "(" is the multiplier,
                    ' converted implicitly to Integer. A part like "3(abc)" gives carpan 3 and kab
                    ' "abc". Non-numeric text throws InvalidCastException, which nothing here
                    ' catches. A zero becomes 1 so the multiplier is never 0.
                    If kab.Contains(UiStrings.Capitali()) Then
                        carpan = kab.Split("(")(0)
                        If carpan = 0 Then
                            carpan = 1
                        End If
                        kab = kab.Split("(")(1).Replace(UiStrings.KapanisParantezi(), UiStrings.BosBirakString())
                    End If
                    ' Normalises the lowercase cable-type spellings before the markers are tested.
                    kab = kab.Replace(UiStrings.YYY(), UiStrings.YY())
                    kab = kab.Replace(UiStrings.YYY2(), UiStrings.YY2())
                    kab = kab.Replace(UiStrings.YYY5(), UiStrings.YY5())
                    kab = kab.Replace(UiStrings.NYY(), UiStrings.N_YY())

                    ' Content-marked parts are kept without a multiplier suffix. A part with the
                    ' Capital marker is split on "/" into two entries, each with the multiplier:
                    ' "a/b" with carpan 2 gives "a" and "b", each followed by Ayrac and 2. Only
                    ' the first two "/" pieces are kept.
                    If kab.Contains(UiStrings.KabloIcerikIsareti()) Then
                        kablokesitler.Add(kab)
                    ElseIf kab.Contains(UiStrings.Capital()) Then
                        kablokesitler.Add(kab.Split("/")(0) & UiStrings.Ayrac() & carpan)
                        kablokesitler.Add(kab.Split("/")(1) & UiStrings.Ayrac() & carpan)
                    Else
                        kablokesitler.Add(kab & UiStrings.Ayrac() & carpan)
                    End If

                Next
                kablolar = kablokesitler.ToArray
                ' The marker is tested on the original, non-lowercased string. If present, the
                ' parsed list is replaced by the whole string as one entry. That entry may then be
                ' swapped for a matching key from ResourceKeys.
                If kesitttt.Contains(UiStrings.BeyazKabloCevrilmisi()) Then
                    kablolar = {kesitttt}
                    Dim kablokesitlerisplited As String() = kesitttt.Split("+")
                    If kablokesitlerisplited.Count = 0 Then
                        For Each kablokesitlifr In ResourceKeys
                            If kablokesitlifr.Contains(kesitttt) Then
                                kesitttt = kablokesitlifr
                                kabloicerik = kesitttt
                                kablolar = {kabloicerik}
                                Exit For
                            End If
                        Next
                    ElseIf kablokesitlerisplited.Count = 1 Then
                        ' Single part: BeyazKabloEki is replaced with EtiketYok, and the first key
                        ' containing the result wins. That key becomes kesitttt, kabloicerik and
                        ' the only entry. With no match, the raw string stays the only entry.
                        For Each kablokesitlifr In ResourceKeys
                            If kablokesitlifr.Contains(kesitttt.Replace(UiStrings.BeyazKabloEki(), UiStrings.EtiketYok())) Then
                                kesitttt = kablokesitlifr
                                kabloicerik = kesitttt
                                kablolar = {kabloicerik}
                                Exit For
                            End If
                        Next
                    Else
                        ' Several parts: the key is matched on the first "+" part alone.
                        For Each kablokesitlifr In ResourceKeys
                            If kablokesitlifr.Contains(kesitttt.Split("+")(0)) Then
                                kesitttt = kablokesitlifr
                                kabloicerik = kesitttt
                                kablolar = {kabloicerik}
                                Exit For
                            End If
                        Next
                    End If
                End If

                For dd As Integer = 0 To kablolar.Count - 1
                    Dim sayi As Integer = 1
                    Dim kesitfrfr As String = UiStrings.BosBirakString()
                    ' Lowercases the entry and drops everything from the first "|", including any
                    ' multiplier suffix added by the first loop.
                    Dim yazilsinlazimdir As String = kablolar(dd).ToLower.Split("|")(0)
                    If yazilsinlazimdir.Contains(UiStrings.KabloIcerikIsareti()) Then
                        sayi = 1
                        kesitfrfr = yazilsinlazimdir
                    ElseIf yazilsinlazimdir.Contains(UiStrings.CarpiIsareti()) And Not yazilsinlazimdir.Contains(UiStrings.Poz()) Then
                        sayi = yazilsinlazimdir.Split("x")(0)
                        kesitfrfr = yazilsinlazimdir.Split("x")(1)
                    ElseIf Not yazilsinlazimdir.Contains(UiStrings.Poz()) Then
                        ' For the listed cable types, the first character is the count and the
                        ' rest is the section. "3abc" gives sayi 3 and section "abc". A non-digit
                        ' first character throws on the Integer conversion.
                        If yazilsinlazimdir.Contains(UiStrings.NA2XS2Y()) Or yazilsinlazimdir.Contains(UiStrings.NYYKablo()) Or yazilsinlazimdir.Contains(UiStrings.TwistedCable()) Or yazilsinlazimdir.Contains(UiStrings.ArmoredCable()) Or yazilsinlazimdir.Contains(UiStrings.YMvK()) Then
                            sayi = Left(yazilsinlazimdir, 1)
                            kesitfrfr = Right(yazilsinlazimdir, Len(yazilsinlazimdir) - 1)
                        Else
                            sayi = 1
                            kesitfrfr = yazilsinlazimdir
                        End If
                    Else
                        sayi = 1
                        kesitfrfr = yazilsinlazimdir
                    End If
                    kesitfrfr = kesitfrfr.Trim
                    Dim mm As String = UiStrings.BosBirakString()
                    ' Plain sections are mapped to a target name. An unmatched section leaves mm
                    ' as BosBirakString, and the entry is marked KabloIcerikYok.
                    If Not kesitfrfr.Contains(UiStrings.KabloIcerikIsareti()) Then
                        Select Case kesitfrfr
                            Case UiStrings.KesitKaynak1()
                                mm = UiStrings.KesitHedef1()
                            Case UiStrings.KesitKaynak2(), UiStrings.KesitKaynak2B()
                                mm = UiStrings.KesitHedef2()
                            Case UiStrings.KesitKaynak3(), UiStrings.KesitKaynak3B()
                                mm = UiStrings.KesitHedef3()
                            Case UiStrings.KesitKaynak4(), UiStrings.KesitKaynak4B()
                                mm = UiStrings.KesitHedef4()
                            Case UiStrings.KesitKaynak5(), UiStrings.DoubleCapitaliacSon()
                                mm = UiStrings.KesitHedef5()
                            Case UiStrings.KesitKaynak6()
                                mm = UiStrings.KesitHedef6()
                            Case UiStrings.KesitKaynak7()
                                mm = UiStrings.KesitHedef7()
                            Case UiStrings.KesitKaynak8()
                                mm = UiStrings.KesitHedef8()
                            Case UiStrings.KesitKaynak9()
                                mm = UiStrings.KesitHedef9()
                        End Select
                        kabloicerik = UiStrings.KabloIcerikYok()
                    Else
                        ' Content-marked sections pass through unmapped and are marked
                        ' KabloIcerikVar.
                        mm = kesitfrfr
                        kabloicerik = UiStrings.KabloIcerikVar()
                    End If

                    ' Each entry's circuit count is devreadedi times carpan, taken afresh for
                    ' every entry: with devreadedi 2 and carpan 3, a line with sayi 4 gets
                    ' 6*4 = 24 whatever came before it. carpan is the value left from the last
                    ' '+' part of the first loop.
                    Dim devre As Integer = devreadedi
                    ' A devreadedi of 0 does not zero the count, since devre falls back to carpan
                    ' alone.
                    If carpan <> 0 Then
                        If devreadedi = 0 Then
                            devre = carpan
                        Else
                            devre = carpan * devreadedi
                        End If
                    End If

                    ' For example, devre 2 and sayi 3 give "6", Ayrac, mm, Ayrac, kabloicerik.
                    liste.Add(devre * sayi & UiStrings.Ayrac() & mm & UiStrings.Ayrac() & kabloicerik)
                Next
                s = UiStrings.BosBirakString()
                For ss As Integer = 0 To liste.Count - 1
                    s &= liste(ss) & Environment.NewLine
                Next
            Else
                ' Other laying types are not parsed: one entry of devreadedi, Ayrac and the raw
                ' string, and kabloicerik is left untouched.
                liste.Add(devreadedi & UiStrings.Ayrac() & kesitttt)
            End If
            Return liste
        End Function

    End Class
End Namespace
