' Collects pole blocks and conductor polylines from the active drawing into the shared lists
' Blocks, PrimaryLines and SecondaryLines, then uses them to give chains of poles consecutive
' labels that are recorded in Labels2. LoadNetwork must run first, because it adds the s.Bw2 and
' s.Cp attributes that later code reads from each line without checking for them.
' AssignLabelsToLines picks, for each line, the block whose primary label (s.Pk, a "|"-separated
' list of line IDs) names that line, and hands it to NumberPoleChain. NumberPoleChain follows
' those IDs from pole to pole through FindPoleAtLineEnd until it reaches a block with its own s.bB
' value, takes the base name and start number from that value, and steps each number past labels
' already in Labels2. FindPoleAt, FindLineNear and GetLinesInBox skip the shared lists and scan
' the visible, unfrozen layers of the document directly.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports s = App2.AttributeKeys

Namespace App.Drawing
Partial Module CableCalculator

    ''' <summary>
    ''' Reloads the network before labelling, so Blocks matches the current drawing and every loaded
    ''' line has its s.Cp attribute. Each block then gets s.CO through ApplyPoleNumber and is
    ''' refreshed and regenerated.
    ''' </summary>
    Public Sub RebuildLabels(ByVal set_etiketi As Integer)
        LoadNetwork(set_etiketi)
        For Each ses_blok In Blocks
            ApplyPoleNumber(ses_blok, s.CO)
            ses_blok.direk_etiket_guncelle()
            ses_blok.regen()
        Next
    End Sub

    ''' <summary>
    ''' Collects the energized primary lines whose first vertex lies within half the block's
    ''' bounding-box width of the block origin. Returns that list in PrimaryLines order, or Nothing
    ''' if no line qualifies.
    ''' </summary>
    Private Function OrderLinesByAngle(ByVal esblok As ObjLib.BlockInsert) As List(Of ObjLib.PolyLineObj)
        Dim buyuk_hasta_ucu As New List(Of ObjLib.PolyLineObj)
        Dim hasta_ucu_koordinatlar As New List(Of Double)
        ' The minimum tracker starts very high, so the first angle always replaces it. The maximum
        ' starts at 0 with index 0, so index 0 stays the maximum when no angle is above 0.
        Dim birinci_bulundu As Double = 100000000000
        Dim buyuk_aci_indect As Integer = 0, bulunan_buyuk_aci As Double = 0, kucuk_aci_indect As Integer = 0
        For Each hatbagli_obj In PrimaryLines
            Dim hatb As EdsHatBagliBilgi = hatbagli_obj.Attributes(s.Cp).DefaultValue
            If hatb.Enerjili Then
                Dim ilk_nokta As Vector = hatbagli_obj.Points(0).Location, son_nokta As PolylineVertex = hatbagli_obj.Points(hatbagli_obj.Points.Count - 1)
                If (ilk_nokta - esblok.Origin).Lenght() < esblok.BOundingBox.Width / 2 Then
                    buyuk_hasta_ucu.Add(hatbagli_obj)
                    Dim noktaa_ugrak_son As Vector
                    ' The angle comes from the first segment, from vertex 0 to vertex 1, so each
                    ' qualifying line needs at least two vertices.
                    noktaa_ugrak_son = hatbagli_obj.Points(1).Location
                    Dim uzaklikacisi As Double
                    uzaklikacisi = ObjLib.ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), (noktaa_ugrak_son - ilk_nokta).norm)
                    hasta_ucu_koordinatlar.Add(uzaklikacisi)
                    If uzaklikacisi < birinci_bulundu Then
                        kucuk_aci_indect = hasta_ucu_koordinatlar.Count - 1
                        birinci_bulundu = uzaklikacisi
                    End If

                    If uzaklikacisi > bulunan_buyuk_aci Then
                        buyuk_aci_indect = hasta_ucu_koordinatlar.Count - 1
                        bulunan_buyuk_aci = uzaklikacisi
                    End If
                End If
            End If
        Next

        ' A greedy ordering is built here, starting with the smallest and largest angle. Example
        ' with angles [30, 10, 50]: min index 1, max index 2. The first pass picks index 0, since
        ' 50-30=20 is the smallest gap below 1000000 among unused indices. In the next pass
        ' min_uzak stays at 20 and no unused index is left, so the order is [1, 2, 0].
        If buyuk_hasta_ucu.Count > 0 Then
            Dim kucuk_buyuk_hasta_ucular As New List(Of ObjLib.PolyLineObj)
            Dim indectttler As New List(Of Integer)
            kucuk_buyuk_hasta_ucular.Add(buyuk_hasta_ucu.Item(kucuk_aci_indect))
            kucuk_buyuk_hasta_ucular.Add(buyuk_hasta_ucu.Item(buyuk_aci_indect))
            indectttler.Add(kucuk_aci_indect)
            indectttler.Add(buyuk_aci_indect)

            Dim min_uzak As Double = 1000000
            While True
                buyuk_aci_indect = -1
                For i = 0 To hasta_ucu_koordinatlar.Count - 1
                    ' min_uzak is not reset between passes, so each later pick must have a smaller
                    ' gap than the one before. Negative gaps, from angles above the current one,
                    ' also pass this test.
                    If bulunan_buyuk_aci - hasta_ucu_koordinatlar.Item(i) < min_uzak Then
                        If Not indectttler.Contains(i) Then
                            min_uzak = bulunan_buyuk_aci - hasta_ucu_koordinatlar.Item(i)
                            buyuk_aci_indect = i
                        End If
                    End If
                Next
                If buyuk_aci_indect = -1 Then
                    Exit While
                End If
                kucuk_buyuk_hasta_ucular.Add(buyuk_hasta_ucu.Item(buyuk_aci_indect))
                bulunan_buyuk_aci = hasta_ucu_koordinatlar.Item(buyuk_aci_indect)
                indectttler.Add(buyuk_aci_indect)
            End While
            kucuk_buyuk_hasta_ucular = Nothing
            indectttler = Nothing
            hasta_ucu_koordinatlar = Nothing
            ' The caller receives the collection list, not the greedy order; the three working
            ' lists are released here.
            Return buyuk_hasta_ucu
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Each pass over Blocks only looks at blocks whose s.bB value equals s.ai and whose primary
    ''' label names the line's ID. Among those it keeps the block with the most "|" entries, and
    ''' NumberPoleChain is run from it once per line.
    ''' </summary>
    Public Sub AssignLabelsToLines(ByVal hat_listesi As List(Of ObjLib.PolyLineObj))
        Dim hatlarin_eslestirme_inditleri As List(Of Integer) = New List(Of Integer)
        For Each csgi_obj In hat_listesi
            Dim hat_sayisi As Integer = 0, ucuk_blok_ese As ObjLib.BlockInsert = Nothing
            For Each blkeklebolok As ObjLib.BlockInsert In Blocks
                Dim ese_adi As String = blkeklebolok.Attributes(s.bB).DefaultValue
                Dim iddeger As Integer = blkeklebolok.ID
                If ese_adi = s.ai Then
                    Dim ese_adlar As String = ReadPrimaryLabel(blkeklebolok)
                    ' The entry count is checked before the ID test, so on equal counts the first
                    ' matching block in Blocks wins.
                    If ese_adlar <> s.ai AndAlso ese_adlar.Split("|").Count > hat_sayisi Then
                        Dim spl_eseler As String() = ese_adlar.Split("|")
                        If spl_eseler.Contains(CStr(csgi_obj.ID)) Then
                            ucuk_blok_ese = blkeklebolok
                            hat_sayisi = spl_eseler.Count
                        End If
                    End If
                End If
            Next
            If ucuk_blok_ese IsNot Nothing Then
                NumberPoleChain(ucuk_blok_ese)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks from uc_blok along the line IDs in its primary label, collecting poles until it meets
    ''' a block whose s.bB value differs from s.ai. That value becomes trf_adi, the source of the
    ''' base name and start number. Each collected pole then gets the next free label kb_trf &amp;
    ''' s.hb &amp; number &amp; suffix.
    ''' </summary>
    Public Sub NumberPoleChain(ByVal uc_blok As ObjLib.BlockInsert)
        Dim ese_ad_bak As String = ReadPrimaryLabel(uc_blok)
        Dim isim_bas As New List(Of String)
        Dim esseblok As ObjLib.BlockInsert = uc_blok
        Dim bslk As New List(Of ObjLib.BlockInsert)
        bslk.Add(esseblok)
        Dim trf_adi As String = s.ai
        Dim ese_parcalar As String() = ese_ad_bak.Split("|")
        For t = 0 To ese_parcalar.Count - 1
            ' Each "|" entry is converted to Integer, so an entry that is not numeric makes the
            ' conversion throw.
            Dim int_ As Integer = ese_parcalar(t)
            If esseblok IsNot Nothing Then
                ' The search moves on from the last pole found. Once no pole is found, esseblok
                ' stays Nothing and the remaining IDs are ignored.
                esseblok = FindPoleAtLineEnd(esseblok, int_)
                If esseblok IsNot Nothing Then
                    Dim sonkisiblok = esseblok.Attributes.Item(s.bB).DefaultValue
                    ' The terminating block is not added to the chain; only its s.bB value is
                    ' kept.
                    If sonkisiblok <> s.ai Then
                        trf_adi = sonkisiblok
                        Exit For
                    End If
                    bslk.Add(esseblok)
                End If
            End If
        Next

        ' bslk always holds at least uc_blok. Reversing it puts the pole found last, the one next
        ' to the terminating block, first in numbering order.
        If bslk.Count <> 0 Then
            bslk.Reverse()
            Dim eleman_list_son_eklenen As String = s.ai
            ' A trailing s.ia, compared in lower case, is removed from trf_adi and carried as a
            ' suffix on every generated label until a block name clears it.
            If Right(trf_adi, 1).ToLower() = s.ia Then
                trf_adi = Left(trf_adi, trf_adi.Length - 1)
                eleman_list_son_eklenen = s.ia
            End If
            ' The base is the text before the first "-". The start number is the second "-" field,
            ' read only when trf_adi contains s.hb; otherwise it starts at 0.
            Dim kb_trf As String = trf_adi.Split("-")(0), trf_otoyildiz As Integer = 0, taatt As String = s.ai
            If trf_adi.Contains(s.hb) Then
                trf_otoyildiz = trf_adi.Split("-")(1)
            End If
            ' Numbers below 10 are prefixed with s.aJ. For a start number of 10 or more, taatt
            ' keeps s.ai until the loop below changes it.
            If Val(trf_otoyildiz) < 10 Then
                taatt = s.aJ & trf_otoyildiz
            End If
            ' Steps to the first number whose label is not yet in Labels2. Example: if the label
            ' with number 9 is taken, the number becomes 10 and is used without the s.aJ prefix.
            While Labels2.Contains(kb_trf & s.hb & taatt & eleman_list_son_eklenen)
                trf_otoyildiz += 1
                If Val(trf_otoyildiz) < 10 Then
                    taatt = s.aJ & trf_otoyildiz
                Else
                    taatt = trf_otoyildiz
                End If
            End While
            ' Gathers, as integers, every line ID named in the primary labels of the chain's
            ' poles.
            Dim bblk_listesi_silahesleri As New List(Of Integer)
            For Each blkkb In bslk
                Dim eseadi As String = ReadPrimaryLabel(blkkb)
                If eseadi <> s.ai Then
                    For Each blkel In eseadi.Split("|")
                        bblk_listesi_silahesleri.Add(blkel)
                    Next
                End If
            Next

            Dim sira_say As Integer = 0
            For Each blok_def In bslk
                ' A non-zero sira_say from the previous pole pushes the number forward by
                ' sira_say+1. Otherwise the number stays, and the search below steps past the
                ' label just added to Labels2, so consecutive poles get consecutive free numbers.
                If sira_say <> 0 Then
                    trf_otoyildiz = trf_otoyildiz + (sira_say + 1)
                End If
                While True
                    If Val(trf_otoyildiz) < 10 Then
                        taatt = s.aJ & trf_otoyildiz
                    Else
                        taatt = trf_otoyildiz
                    End If
                    If Not Labels2.Contains(kb_trf & s.hb & taatt & eleman_list_son_eklenen) Then
                        Exit While
                    Else
                        trf_otoyildiz = trf_otoyildiz + 1
                    End If
                End While

                If sira_say <> 0 Then
                    sira_say = 0
                End If
                ' Finds the energized primary lines that start within half this pole's
                ' bounding-box width, using the same test as OrderLinesByAngle.
                Dim son_eklenen_kucuk As New List(Of String)
                For Each el As ObjLib.PolyLineObj In PrimaryLines
                    Dim son_nokta As Vector = el.Points(0).Location
                    If el.Attributes.ContainsKey(s.Cp) Then
                        Dim hatbagli_bilgi As EdsHatBagliBilgi = el.Attributes(s.Cp).DefaultValue
                        If hatbagli_bilgi.Enerjili Then
                            If (blok_def.Origin - son_nokta).Lenght() < blok_def.BOundingBox.Width / 2 Then
                                son_eklenen_kucuk.Add(el.ID)
                            End If
                        End If
                    End If
                Next
                ' Only when more than one line starts at the pole, each match with an entry in
                ' isim_bas adds one to sira_say for the next pole.
                If son_eklenen_kucuk.Count > 1 Then
                    For Each eless In son_eklenen_kucuk
                        For Each eleman In isim_bas
                            If Not bblk_listesi_silahesleri.Contains(eless) Then
                                If eleman.Contains(s.bC & eless & s.bC) Or eleman.Contains(eless & s.bC) Or eleman.Contains(s.bC & eless) Then
                                    sira_say = sira_say + 1
                                End If
                            End If
                        Next
                    Next
                End If
                ' The label is recorded in Labels2 with the suffix in force before the block-name
                ' check. Later poles in this call and later calls will therefore avoid it.
                Labels2.Add(kb_trf & s.hb & taatt & eleman_list_son_eklenen)
                ' When the block definition's name contains s.bA, the suffix is dropped from this
                ' pole's applied label and from all later poles in the chain.
                If blok_def.blok1.Name.Contains(s.bA) Then
                    eleman_list_son_eklenen = s.ai
                End If
                ApplyPoleNumber(blok_def, kb_trf & s.hb & taatt & eleman_list_son_eklenen)
            Next
            bslk = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Returns the s.Pk value, or s.ai when the block has no s.Pk attribute.
    ''' </summary>
    Function ReadPrimaryLabel(ByVal blk As ObjLib.BlockInsert) As String
        Dim isim As String = s.ai
        If blk.Attributes.ContainsKey(s.Pk) Then
            isim = blk.Attributes(s.Pk).DefaultValue
        End If
        ReadPrimaryLabel = isim
    End Function
    ''' <summary>
    ''' Same as ReadPrimaryLabel but for the s.Pv attribute.
    ''' </summary>
    Function ReadSecondaryLabel(ByVal blk As ObjLib.BlockInsert) As String
        Dim isim As String = s.ai
        If blk.Attributes.ContainsKey(s.Pv) Then
            isim = blk.Attributes(s.Pv).DefaultValue
        End If
        ReadSecondaryLabel = isim
    End Function
    ''' <summary>
    ''' Writes son_isim into the primary (s.Pk) or secondary (s.Pv) label, depending on what the
    ''' block already holds. A block with no s.Pk gets son_isim in s.Pk, and also in s.Pv if that is
    ''' missing.
    ''' </summary>
    Sub WriteLabel(ByVal etibg As ObjLib.BlockInsert, ByVal son_isim As String)
        Dim blok_isim As String = etibg.Attributes(s.By).DefaultValue

        If Not etibg.Attributes.ContainsKey(s.Pk) Then
            SetAttributeValue(etibg, s.Pk, son_isim)
            If Not etibg.Attributes.ContainsKey(s.Pv) Then
                SetAttributeValue(etibg, s.Pv, son_isim)
            End If
        Else
            Dim denemea As AttributeStructureShort = etibg.Attributes.Item(s.Pk)
            ' If the primary label holds s.ai, or the new name is s.ai, the primary is overwritten
            ' and any secondary is reset to s.ai, so both slots stay consistent.
            If denemea.DefaultValue = s.ai Or son_isim = s.ai Then
                denemea.DefaultValue = son_isim
                etibg.Attributes(s.Pk) = denemea
                If etibg.Attributes.ContainsKey(s.Pv) Then
                    denemea = etibg.Attributes.Item(s.Pv)
                    denemea.DefaultValue = s.ai
                    etibg.Attributes(s.Pv) = denemea
                End If
            Else
                ' Otherwise the primary is kept and son_isim goes into the secondary, which is
                ' created if absent.
                If Not etibg.Attributes.ContainsKey(s.Pv) Then
                    SetAttributeValue(etibg, s.Pv, son_isim)
                Else
                    denemea = etibg.Attributes.Item(s.Pv)
                    denemea.DefaultValue = son_isim
                    etibg.Attributes(s.Pv) = denemea
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns the first block, other than esblok, whose origin lies within 0.1 of either end of
    ''' primary line id, with the start end checked first. The s.PW property of the line's s.Cp
    ''' value must be true.
    ''' </summary>
    Function FindPoleAtLineEnd(ByVal esblok As ObjLib.BlockInsert, id As Integer) As ObjLib.BlockInsert
        For Each hatbagli_obj In PrimaryLines
            ' The And evaluates the late-bound s.PW read for every primary line, not just the one
            ' with the matching ID.
            If CallByName(hatbagli_obj.Attributes(s.Cp).DefaultValue, s.PW, CallType.Get) And hatbagli_obj.ID = id Then
                Dim ilk_nokta As Vector = hatbagli_obj.Points(0).Location, son_nokta As Vector = hatbagli_obj.Points(hatbagli_obj.Points.Count - 1).Location
                For Each blkt In Blocks
                    If blkt.ID <> esblok.ID Then
                        If (ilk_nokta - blkt.Origin).Lenght() < 0.1 Then
                            Return blkt
                        End If
                        If (son_nokta - blkt.Origin).Lenght() < 0.1 Then
                            Return blkt
                        End If
                    End If
                Next
                ' The search stops at the first line matching the ID, even when no block sits at
                ' its ends.
                Return Nothing
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first planning-pole insert on a visible, unfrozen layer whose bounding box
    ''' contains the point's X and Y. The pole's origin, with Z set to 0, must also lie less than
    ''' half the box width from the point.
    ''' </summary>
    Public Function FindPoleAt(ByVal icerde_eslesen_blok_bu As ObjLib.Vector) As ObjLib.BlockInsert
        Dim ptx As System.Drawing.PointF = New System.Drawing.PointF(icerde_eslesen_blok_bu.X, icerde_eslesen_blok_bu.Y)
        Dim secilen_en_buyuk_blok As ObjLib.BlockInsert = Nothing
        For Each lyr As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, s.aM, CallType.Get), s.am2, CallType.Get), s.aN, CallType.Get)
            If lyr.IsVisible = True And lyr.isFrozen = False Then
                For Each entt_ptr As IntPtr In lyr.CollectionEntities
                    Dim entt As GCHandle = GCHandle.FromIntPtr(entt_ptr)
                    Dim Entt1 As ObjLib.Entity = entt.Target
                    If Entt1.Type = EntityType.Insert AndAlso Entt1.TypeAlt = EntityType.planlama_direk Then
                        Dim blk As ObjLib.BlockInsert = Entt1
                        Dim konmum As ObjLib.Vector = blk.Origin
                        ' Only the block origin is flattened; the query point keeps its Z, so a
                        ' non-zero Z adds to the measured distance.
                        konmum.Z = 0
                        If blk.BOundingBox.Contains(ptx) Then
                            If (konmum - icerde_eslesen_blok_bu).Lenght < blk.BOundingBox.Width / 2 Then
                                secilen_en_buyuk_blok = blk
                                Return secilen_en_buyuk_blok
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Return secilen_en_buyuk_blok
    End Function

    ''' <summary>
    ''' A linear search of PrimaryLines by ID. Each line's s.Cp value is read through s.PW before
    ''' its ID is compared.
    ''' </summary>
    Public Function FindLineById(ByVal id As Integer) As PolyLineObj
        For Each hat_ As ObjLib.PolyLineObj In PrimaryLines
            CallByName(hat_.Attributes(s.Cp).DefaultValue, s.PW, CallType.Get)
            If hat_.ID = id Then
                Return hat_
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Scans the document rather than PrimaryLines, so it works before LoadNetwork. It returns the
    ''' first conductor polyline other than cizgi_id with either end within 0.01 of the point; this
    ''' tolerance is tighter than the 0.1 used in FindPoleAtLineEnd.
    ''' </summary>
    Public Function FindLineNear(ByVal noktaa As ObjLib.Vector, ByVal cizgi_id As Integer) As ObjLib.PolyLineObj
        For Each lyr As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, s.aM, CallType.Get), s.am2, CallType.Get), s.aN, CallType.Get)
            If lyr.IsVisible = True And lyr.isFrozen = False Then
                For Each entt_ptr As IntPtr In lyr.CollectionEntities
                    Dim entt As GCHandle = GCHandle.FromIntPtr(entt_ptr)
                    Dim entt1 As ObjLib.Entity = entt.Target
                    If entt1.ID <> cizgi_id Then
                        If entt1.Type = EntityType.PolyLine AndAlso entt1.TypeAlt = EntityType.iletken Then
                            Dim hatt As ObjLib.PolyLineObj = entt1
                            Dim ilknokta As Vector = hatt.Points(0).Location, sonnokta As Vector = hatt.Points(hatt.Points.Count - 1).Location
                            If (ilknokta - noktaa).Lenght < 0.01 Then
                                Return hatt
                            End If
                            If (sonnokta - noktaa).Lenght < 0.01 Then
                                Return hatt
                            End If
                        End If


                    End If

                Next
            End If

        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Collects every conductor polyline on a visible, unfrozen layer whose start or end XY lies
    ''' inside the block's bounding box. The ElseIf keeps a line whose two ends both lie inside from
    ''' being added twice.
    ''' </summary>
    Public Function GetLinesInBox(ByVal sirdaki_blok As ObjLib.BlockInsert) As List(Of ObjLib.PolyLineObj)
        Dim secilen_en_buyuk_blok As List(Of ObjLib.PolyLineObj) = New List(Of ObjLib.PolyLineObj)
        For Each lyr As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, s.aM, CallType.Get), s.am2, CallType.Get), s.aN, CallType.Get)
            If lyr.IsVisible = True And lyr.isFrozen = False Then
                For Each entt_ptr As IntPtr In lyr.CollectionEntities
                    Dim entt As GCHandle = GCHandle.FromIntPtr(entt_ptr)
                    Dim Entt1 As ObjLib.Entity = entt.Target
                    If Entt1.Type = EntityType.PolyLine AndAlso Entt1.TypeAlt = EntityType.iletken Then
                        Dim hatt As ObjLib.PolyLineObj = Entt1
                        Dim ilknokta As Vector = hatt.Points(0).Location, sonnokta As Vector = hatt.Points(hatt.Points.Count - 1).Location
                        If sirdaki_blok.BOundingBox.Contains(New System.Drawing.PointF(ilknokta.X, ilknokta.Y)) Then
                            secilen_en_buyuk_blok.Add(hatt)
                        ElseIf sirdaki_blok.BOundingBox.Contains(New System.Drawing.PointF(sonnokta.X, sonnokta.Y)) Then
                            secilen_en_buyuk_blok.Add(hatt)
                        End If
                    End If
                Next
            End If
        Next
        Return secilen_en_buyuk_blok
    End Function
    ''' <summary>
    ''' Rebuilds Blocks, PrimaryLines and SecondaryLines from the active document. Layer visibility
    ''' is not checked here, unlike in the Find functions.
    ''' </summary>
    Public Sub LoadNetwork(ByVal etiket_degr As Integer)
        Blocks.Clear()

        For Each lyr As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, s.aM, CallType.Get), s.am2, CallType.Get), s.aN, CallType.Get)
            ' A layer qualifies only if its upper-case name lacks s.BW and contains one of the
            ' listed names. The pole pass and the line pass use different name sets.
            If Not lyr.Name.ToUpper.Contains(s.BW) Then
                If lyr.Name.ToUpper.Contains(s.PL) = True Or lyr.Name.ToUpper.Contains(s.an2) = True Or lyr.Name.ToUpper.Contains(s.BU) = True Or lyr.Name.ToUpper.Contains(s.Bu2) = True Or lyr.Name.ToUpper.Contains(s.Bv2) = True Or lyr.Name.ToUpper.Contains(s.BV) = True Then
                    For Each entt_ptr As IntPtr In lyr.CollectionEntities
                        Dim entt As GCHandle = GCHandle.FromIntPtr(entt_ptr)

                        Dim Entt1 As ObjLib.Entity = entt.Target

                        If Entt1.Type = EntityType.Insert AndAlso Entt1.TypeAlt = EntityType.planlama_direk Then

                            Dim blk As ObjLib.BlockInsert = Entt1

                            ' Poles without attributes or without s.bB are left out, so every
                            ' block in Blocks has s.bB for AssignLabelsToLines and NumberPoleChain
                            ' to read.
                            If Not blk.Attributes Is Nothing AndAlso blk.Attributes.ContainsKey(s.bB) Then

                                ' A block that lacks s.Bw2 is given it here and added to Blocks
                                ' in the same load.
                                If blk.Attributes.ContainsKey(s.Bw2) Then
                                    Blocks.Add(blk)
                                End If
                                If Not blk.Attributes.ContainsKey(s.Bw2) Then

                                    Dim ttyp As New AttributeStructureShort
                                    ttyp.Name = s.Bw2
                                    ttyp.DefaultValue = s.ai
                                    blk.Attributes(s.Bw2) = ttyp
                                    Blocks.Add(blk)
                                End If
                            End If

                        End If
                    Next


                End If
            End If
        Next

        ' Both line lists are cleared only after the pole pass, so Blocks and the lines are
        ' refreshed together by each call.
        PrimaryLines.Clear()
        SecondaryLines.Clear()

        For Each lyr As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, s.aM, CallType.Get), s.am2, CallType.Get), s.aN, CallType.Get)
            If Not lyr.Name.ToUpper.Contains(s.BW) Then
                If lyr.Name.ToUpper.Contains(s.Pw2) = True Or lyr.Name.ToUpper.Contains(s.Bu2) = True Or lyr.Name.ToUpper.Contains(s.BU) = True Or lyr.Name.ToUpper.Contains(s.BV) = True Or lyr.Name.ToUpper.Contains(s.Bv2) = True Or lyr.Name.ToUpper.Contains(s.PX) = True Then
                    For Each entt_ptr As IntPtr In lyr.CollectionEntities
                        Dim entt As GCHandle = GCHandle.FromIntPtr(entt_ptr)
                        Dim Entt1 As ObjLib.Entity = entt.Target
                        ' Conductor (iletken) polylines go to PrimaryLines and planning-load
                        ' polylines go to SecondaryLines; other polylines are ignored.
                        If Entt1.Type = EntityType.PolyLine AndAlso (Entt1.TypeAlt = EntityType.iletken Or Entt1.TypeAlt = EntityType.planlama_load) Then
                            Dim hatt As ObjLib.PolyLineObj = Entt1
                            If Not hatt.Attributes Is Nothing Then
                                If Not hatt.Attributes.ContainsKey(s.Bw2) Then
                                    Dim attTS2Short As New AttributeStructureShort
                                    attTS2Short.Name = s.Bw2
                                    attTS2Short.DefaultValue = s.ai
                                    hatt.Attributes(s.Bw2) = attTS2Short

                                End If
                                ' Adding a fresh EdsHatBagliBilgi here guarantees the s.Cp
                                ' attribute that OrderLinesByAngle, FindPoleAtLineEnd and
                                ' FindLineById read without checking.
                                If Not hatt.Attributes.ContainsKey(s.Cp) Then
                                    Dim attTS2Short2 As New AttributeStructureShort
                                    attTS2Short2.Name = s.Cp
                                    attTS2Short2.DefaultValue = New ObjLib.EdsHatBagliBilgi
                                    hatt.Attributes(s.Cp) = attTS2Short2
                                End If
                                Dim bbgng As Integer = CInt(Val(hatt.Attributes(s.Bw2).DefaultValue))
                                If Entt1.TypeAlt = EntityType.iletken Then
                                    PrimaryLines.Add(hatt)
                                Else
                                    SecondaryLines.Add(hatt)
                                End If

                            End If
                        End If

                    Next
                End If
            End If

        Next
    End Sub
End Module
End Namespace
