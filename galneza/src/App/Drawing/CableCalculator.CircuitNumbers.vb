' Walks a transformer's cable network outward from the cables it feeds. Each line it reaches is
' marked as energised, along with its source line, the transformer and the voltages. It then
' records which poles sit at energised line ends, together with the route of line IDs back to the
' feeding cable. When the renumbering setting is on, the longest route ending at the first popped
' cable is taken as the trunk: its poles are numbered outward from the feed with gaps left for
' branches, and branches at named junction poles are handed to NumberPoleChain. State passes
' between the steps through each line's HatBilgiKey record and the route labels written on blocks,
' so the walk, the connection pass and the numbering must run in this order.
Imports ObjLib
Imports App2

Namespace App.Drawing
    Partial Module CableCalculator

        ''' <summary>
        ''' Takes the transformer block, a stack seeded with the cables it feeds, and a
        ''' voltage-level text that is placed inside every generated pole name. The stack is emptied
        ''' during the call, and ChainRecords, ConnectionRecords and Labels2 are written.
        ''' </summary>
        Public Sub AssignCircuitNumbers(trafoMerkezi As BlockInsert, enerjiVeren_kablo_list As Stack(Of PolyLineObj), gerilimseviye As String)
            Dim enerjiVeren_kablo_listesi_first_id = enerjiVeren_kablo_list(0).ID

            ' These are carried across loop iterations, not reset per cable. Once a pole or the
            ' transformer supplies nonzero voltages, every later cable keeps stamping them until
            ' another listed pole overrides them.
            Dim yeni_gerilim0 As Double = 0.0
            Dim yeni_gerilim1 As Double = 0.0

            ' Stays 0 when the transformer has no TrafoIDKey attribute, and Val also turns a
            ' non-numeric value into 0. Every later filter compares BagliTrID against this value.
            Dim trafoID As Integer = 0

            If trafoMerkezi.Attributes.ContainsKey(AttributeKeys.TrafoIDKey) Then
                trafoID = Val(trafoMerkezi.Attributes(AttributeKeys.TrafoIDKey).DefaultValue)
            End If


            ' Takes the ID of the first cable popped, which is the one the caller pushed last.
            ' Later, only routes ending in this cable compete to become the trunk.
            Dim enerjiVerenin_baglandigi_direkID As Integer = 0
            ' A depth-first walk. Each newly joined line is pushed back onto the same stack, and
            ' since a line is pushed only while Enerjili is False and is set True at once, the
            ' loop pushes each line at most once and so ends.
            While 0 < enerjiVeren_kablo_list.Count
                Dim enerjiVeren_kablo As PolyLineObj = enerjiVeren_kablo_list.Pop
                If enerjiVerenin_baglandigi_direkID = 0 Then
                    enerjiVerenin_baglandigi_direkID = enerjiVeren_kablo.ID
                End If
                Dim edsHatBilgi As EdsHatBagliBilgi = enerjiVeren_kablo.Attributes(AttributeKeys.HatBilgiKey).DefaultValue
                Dim kabloBaslangic = enerjiVeren_kablo.Points(0)
                ' Only the last vertex is used: other lines are matched against the point where
                ' this cable ends.
                Dim kabloBitis = enerjiVeren_kablo.Points(enerjiVeren_kablo.Points.Count - 1).Location

                ' A cable without a HatTip attribute is treated as OGDeger type.
                Dim hatTipi As String = AttributeKeys.OGDeger
                If enerjiVeren_kablo.Attributes.ContainsKey(AttributeKeys.HatTip) Then
                    hatTipi = enerjiVeren_kablo.Attributes(AttributeKeys.HatTip).DefaultValue
                End If

                Dim UseOriginalGerilimVeyaSeviye = False

                ' Looks for a pole block at the cable's end. If it is one of the five listed
                ' forms, its transformer voltages may replace the running ones, and it may stop
                ' the spread from this cable.
                Dim biriken_bir_direk = FindPoleAt(kabloBitis)
                If biriken_bir_direk IsNot Nothing Then
                    If biriken_bir_direk.Attributes.ContainsKey(AttributeKeys.alAppName) Then
                        Dim alAppNameValue As String = biriken_bir_direk.Attributes(AttributeKeys.alAppName).DefaultValue
                        Select Case alAppNameValue
                            Case AttributeKeys.CBFormDeger, AttributeKeys.CMBFormDeger, AttributeKeys.AGGFormDeger, AttributeKeys.NHBFormDeger, AttributeKeys.TRLFormDeger
                                Dim tPGerilim = biriken_bir_direk.Attributes(AttributeKeys.TrafoPrimerGerilimKey).DefaultValue
                                Dim tSGerilim = biriken_bir_direk.Attributes(AttributeKeys.TrafoSekonderGerilimKey).DefaultValue
                                ' Missing voltage attributes fall back to fixed keys before
                                ' parsing.
                                If tPGerilim Is Nothing Then
                                    tPGerilim = AttributeKeys.AralıkCDFemValue
                                End If
                                If tSGerilim Is Nothing Then
                                    tSGerilim = AttributeKeys.AralıkCDMkValue
                                End If

                                ' The decimal separator key is swapped before Val. Val reads only
                                ' a leading number written with a period, so unreadable text
                                ' becomes 0 and is ignored by the nonzero checks below.
                                Dim tP = tPGerilim.ToString.Replace(AttributeKeys.decimalSeperatorSon, AttributeKeys.DinamikCDecimalSeperator)
                                Dim tS = tSGerilim.ToString.Replace(AttributeKeys.decimalSeperatorSon, AttributeKeys.DinamikCDecimalSeperator)

                                Dim tPGerilimed = Val(tP)
                                Dim tSGerilimed = Val(tS)

                                Dim baglanildigi_sekonder_hat_baslangic_hesap As Boolean = False

                                ' The pole's voltages are left unused only for an NHB form pole
                                ' whose secondary parses to exactly 0.4, reached by a gedik or
                                ' underground cable. Every other listed form copies any nonzero
                                ' primary and secondary.
                                If alAppNameValue = AttributeKeys.NHBFormDeger And tSGerilimed = 0.4 Then
                                    If hatTipi = AttributeKeys.GedikDeger Or hatTipi = AttributeKeys.YeraltiKabloDeger Then
                                        baglanildigi_sekonder_hat_baslangic_hesap = True 'Nh baş alçak gerilimde hat tipi yeraltı kablo ya da gedik ise kablolar ok ters yönde gidiyor
                                    End If
                                End If

                                If baglanildigi_sekonder_hat_baslangic_hesap = False Then
                                    If tPGerilimed <> 0 Then
                                        yeni_gerilim0 = tPGerilimed
                                    End If

                                    If tSGerilimed <> 0 Then
                                        yeni_gerilim1 = tSGerilimed
                                    End If
                                End If


                                ' For any other line type this flag blocks the spreading step
                                ' below, so lines meeting at this pole are not energised from this
                                ' cable. Gedik and underground cables carry on through the pole.
                                If hatTipi <> AttributeKeys.GedikDeger And hatTipi <> AttributeKeys.YeraltiKabloDeger Then
                                    UseOriginalGerilimVeyaSeviye = True
                                End If
                        End Select
                    End If
                End If

                If UseOriginalGerilimVeyaSeviye = False Then

                    ' Falls back to the transformer's own voltages only while no primary has been
                    ' set yet. This assumes the transformer carries both voltage attributes.
                    If yeni_gerilim0 = 0 Then
                        Dim ycgerilim = Val(trafoMerkezi.Attributes(AttributeKeys.TrafoPrimerGerilimKey).DefaultValue.ToString.Replace(AttributeKeys.decimalSeperatorSon, AttributeKeys.DinamikCDecimalSeperator))
                        Dim gerilimse = Val(trafoMerkezi.Attributes(AttributeKeys.TrafoSekonderGerilimKey).DefaultValue.ToString.Replace(AttributeKeys.decimalSeperatorSon, AttributeKeys.DinamikCDecimalSeperator))
                        If ycgerilim <> 0 Then
                            yeni_gerilim0 = ycgerilim
                        End If
                        If gerilimse <> 0 Then
                            yeni_gerilim1 = gerilimse
                        End If

                    End If


                    ' Scans every primary line for one that is not yet energised and has an end
                    ' within 0.01 drawing units of this cable's end.
                    For Each hat_cizgisi In PrimaryLines

                        If hat_cizgisi.ID <> enerjiVeren_kablo.ID Then
                            Dim hatBaslangic = hat_cizgisi.Points(0).Location
                            Dim hatBitis = hat_cizgisi.Points(hat_cizgisi.Points.Count - 1).Location
                            Dim hatımıd = hat_cizgisi.ID

                            If hat_cizgisi.Attributes.ContainsKey(AttributeKeys.HatBilgiKey) = True Then

                                Dim hatOzellik = hat_cizgisi.Attributes(AttributeKeys.HatBilgiKey)
                                Dim hatbilgi As EdsHatBagliBilgi = hatOzellik.DefaultValue
                                If hatbilgi.Enerjili = False Then
                                    Dim ilk_nokta_bagli As Boolean = False
                                    ' Example: an end 0.005 away counts as joined; one 0.02 away
                                    ' does not.
                                    Dim fark = 0.01 ' 2 cm lik fark normal cizgiler icin olabilir.

                                    Dim fark1 = hatBaslangic - kabloBitis

                                    If fark1.Lenght < fark Then
                                        ilk_nokta_bagli = True
                                    Else
                                        ' If the far end touches instead, the vertex order is
                                        ' reversed so the line's first point sits at the junction.
                                        ' When this line is popped later, its last point is then
                                        ' the far end to search from, and the later pole lookups
                                        ' also use that last point.
                                        fark1 = hatBitis - kabloBitis

                                        If fark1.Lenght < fark Then
                                            ilk_nokta_bagli = True
                                            Dim l_nktlist As New List(Of PolylineVertex)
                                            For k = hat_cizgisi.Points.Count - 1 To 0 Step -1
                                                l_nktlist.Add(hat_cizgisi.Points(k))
                                            Next
                                            ' BBoxupdate and regen follow the vertex swap so the
                                            ' bounds and the drawing match the new order.
                                            hat_cizgisi.Points = l_nktlist.ToArray
                                            l_nktlist = Nothing
                                            hat_cizgisi.BBoxupdate()
                                            hat_cizgisi.regen()
                                        End If
                                    End If

                                    ' Stamps the feeding cable, transformer and voltages, then
                                    ' pushes the line so its own far end is searched on a later
                                    ' pop.
                                    If ilk_nokta_bagli Then
                                        hatbilgi.EnerjiAldigiHatID = enerjiVeren_kablo.ID
                                        hatbilgi.Enerjili = True
                                        hatbilgi.BagliTrID = trafoID
                                        hatbilgi.Gerilim0 = yeni_gerilim0
                                        hatbilgi.Gerilim1 = yeni_gerilim1
                                        If hat_cizgisi.Attributes.ContainsKey(AttributeKeys.secTrID) Then
                                            Dim s = hat_cizgisi.Attributes(AttributeKeys.secTrID)
                                            s.DefaultValue = trafoID
                                            hat_cizgisi.Attributes(AttributeKeys.secTrID) = s
                                        End If

                                        enerjiVeren_kablo_list.Push(hat_cizgisi) 'enerjilendirdiğimiz hattı listeye eklicez ki recursive bir şekilde devam etsin.
                                    End If

                                    ' Writing the record back into the attribute, and the
                                    ' attribute back into the dictionary, keeps the changes
                                    ' whether these are copies or references. For lines that did
                                    ' not join, it stores the same values again.
                                    hatOzellik.DefaultValue = hatbilgi
                                    hat_cizgisi.Attributes(AttributeKeys.HatBilgiKey) = hatOzellik

                                End If

                            End If

                        End If
                    Next
                End If
            End While


            ''DİREK_BAĞLANTILARI'nı BulUYORUM
            Dim ikici_direkbaglantilari As New List(Of String)

            ' Builds one record for each pole block lying within half its bounding-box width of
            ' the last point of an energised line of this transformer. A block near several such
            ' line ends gets several records.
            For Each blok As BlockInsert In Blocks
                For Each hatcizgisi In PrimaryLines
                    Dim hatBitis = hatcizgisi.Points(hatcizgisi.Points.Count - 1).Location
                    ' Unlike the walk above, a missing HatTip here counts as empty, so such a line
                    ' is recorded only at one of the five listed pole forms.
                    Dim HatTipi As String = AttributeKeys.BosIsaretDeger
                    If hatcizgisi.Attributes.ContainsKey(AttributeKeys.HatTip) Then
                        HatTipi = hatcizgisi.Attributes(AttributeKeys.HatTip).DefaultValue
                    End If

                    If hatcizgisi.Attributes.ContainsKey(AttributeKeys.HatBilgiKey) Then
                        Dim bag_direkBilgi As EdsHatBagliBilgi = hatcizgisi.Attributes(AttributeKeys.HatBilgiKey).DefaultValue
                        If bag_direkBilgi.Enerjili And bag_direkBilgi.BagliTrID = trafoID Then
                            Dim fark1 = blok.Origin - hatBitis
                            If fark1.Lenght < (blok.BOundingBox.Width / 2) Then
                                If blok.Attributes.ContainsKey(AttributeKeys.alAppName) Then
                                    Dim deger As String = blok.Attributes(AttributeKeys.alAppName).DefaultValue
                                    ' At the listed pole forms, gedik and underground lines are
                                    ' not recorded; at any other form, only OG, gedik or
                                    ' underground lines are.
                                    If deger = AttributeKeys.OGDeger OrElse deger = AttributeKeys.Konik_yuvarlak_30Deger OrElse deger = AttributeKeys.Konik_cokgen_30Deger OrElse deger = AttributeKeys.NHBItüDeger OrElse deger = AttributeKeys.NhdDeger Then
                                        If HatTipi <> AttributeKeys.GedikDeger And HatTipi <> AttributeKeys.YeraltiKabloDeger Then
                                            ' Record layout: block ID, transformer ID, line ID and
                                            ' the block's alAppName, joined by ayrac_.
                                            Dim va As String = blok.ID & AttributeKeys.ayrac_ & trafoID & AttributeKeys.ayrac_ & hatcizgisi.ID & AttributeKeys.ayrac_ & deger
                                            ikici_direkbaglantilari.Add(va)
                                        End If
                                    ElseIf HatTipi = AttributeKeys.OGDeger Or HatTipi = AttributeKeys.GedikDeger Or HatTipi = AttributeKeys.YeraltiKabloDeger Then
                                        Dim va As String = blok.ID & AttributeKeys.ayrac_ & trafoID & AttributeKeys.ayrac_ & hatcizgisi.ID & AttributeKeys.ayrac_ & deger
                                        ikici_direkbaglantilari.Add(va)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

            Next


            ' Tracks the route with the most IDs among the routes that end at the first popped
            ' cable.
            Dim en_cok_ameliyat = 0
            Dim orijinal_yol_sonbulunan As String = AttributeKeys.BosIsaretDeger
            Dim yollar As New List(Of String)

            For Each baglanti In ikici_direkbaglantilari
                ' Fields are cut on "|" and read as 0 block, 1 transformer and 2 line, so this
                ' relies on ayrac_ being that character.
                Dim vals() = baglanti.Split("|")
                Dim baglanan As Integer = Val(vals(2))
                Dim yol As String = baglanan
                Dim baglandigi_kabloID = vals(3)
                Dim c = 0


                While baglanan <> 0
                    Dim hatcizgisi = FindLineById2(baglanan)
                    If hatcizgisi IsNot Nothing Then
                        If hatcizgisi.Attributes.ContainsKey(AttributeKeys.HatBilgiKey) Then
                            Dim hatbilgi As EdsHatBagliBilgi = hatcizgisi.Attributes(AttributeKeys.HatBilgiKey).DefaultValue
                            If hatbilgi.EnerjiAldigiHatID = 0 Then
                                Exit While
                            End If
                            If hatbilgi.Enerjili And hatbilgi.BagliTrID = trafoID Then
                                baglanan = hatbilgi.EnerjiAldigiHatID
                                yol = yol & AttributeKeys.ayrac_ & baglanan
                            End If
                        End If
                    End If
                    ' Caps the walk at about 1000 steps. A line that is missing or belongs to
                    ' another transformer leaves baglanan unchanged, so in that case only this cap
                    ' ends the loop.
                    c += 1
                    If c > 1000 Then
                        Exit While
                    End If
                End While

                yollar.Add(yol)

                ' Finds the recorded block by ID; the transformer comparison holds for every
                ' record built above. It writes the route onto the block as its label and tags the
                ' block with the transformer ID.
                For Each bk In Blocks
                    If bk.ID = vals(0) And trafoID = vals(1) Then
                        WriteLabel(bk, yol)
                        If bk.Attributes.ContainsKey(AttributeKeys.secTrID) = False Then
                            SetAttributeValue(bk, AttributeKeys.secTrID, trafoID)
                        Else
                            Dim s = bk.Attributes(AttributeKeys.secTrID)
                            s.DefaultValue = trafoID
                            bk.Attributes(AttributeKeys.secTrID) = s
                        End If
                        Dim sy As Integer = 0
                        ' sy is the route's last ID, the feeding cable at its root. A route with a
                        ' single ID is just that line.
                        If yol.Contains(AttributeKeys.ayrac_) Then
                            Dim valss = yol.Split("|")
                            sy = Val(valss(valss.Count - 1))
                        Else
                            sy = yol
                        End If

                        ' Example: routes 7, 5, 2 and 4, 2 both end at cable 2, and with 2 as the
                        ' first popped cable the three-part route becomes the trunk. On a tie, the
                        ' earlier route is kept.
                        If sy = enerjiVerenin_baglandigi_direkID Then
                            Dim sj = yol.Split("|").Count
                            If sj > en_cok_ameliyat Then
                                orijinal_yol_sonbulunan = yol
                                en_cok_ameliyat = sj
                            End If
                        End If
                        Exit For
                    End If
                Next

            Next


            ' The routes and the raw records are kept in module collections.
            ChainRecords = yollar

            ConnectionRecords = ikici_direkbaglantilari

            ikici_direkbaglantilari = Nothing


            ' Pole renumbering runs only under this setting, and only when a trunk route was
            ' found.
            If galneza.edsClass.direk_no_guncelle Then
                Dim direk_no As Integer = 0
                If orijinal_yol_sonbulunan <> AttributeKeys.BosIsaretDeger Then

                    Dim orj = orijinal_yol_sonbulunan.Split("|") 'Bu noktadan baslayarak sayılar önemli saymaya baslıyoruz.
                    Dim bulunanlar As New List(Of String)


                    ' Branch routes are those not found as a run of whole IDs inside the trunk.
                    ' Example: with trunk 7, 5, 2, the route 5, 2 is dropped and 9, 5, 2 is kept.
                    For Each yol In yollar
                        If yol <> orijinal_yol_sonbulunan Then
                            If (AttributeKeys.ayrac_ & orijinal_yol_sonbulunan & AttributeKeys.ayrac_).Contains(AttributeKeys.ayrac_ & yol & AttributeKeys.ayrac_) = False Then
                                bulunanlar.Add(yol)
                            End If
                        End If
                    Next


                    Dim ilkid As Integer = Val(orj(0))

                    Dim blockIDlist As New List(Of BlockInsert)

                    ' Walks the trunk from its root cable toward its far end, so numbers grow away
                    ' from the feed.
                    For x = orj.Count - 1 To 0 Step -1

                        Dim hatcizgi = FindLineById2(Val(orj(x)))
                        If hatcizgi IsNot Nothing Then

                            Dim direklocation = hatcizgi.Points(hatcizgi.Points.Count - 1).Location
                            ' The pole is the first block whose origin lies within half its width
                            ' of the line's last point.
                            Dim blockdirek = FindPoleAt2(direklocation)
                            If blockdirek IsNot Nothing Then

                                Dim bulunanlar_teklenmis_list As New List(Of Integer)

                                ' Collects the lines fed directly by this trunk line that are not
                                ' on the trunk themselves, i.e. the side branches leaving this
                                ' pole.
                                For Each lhatcizgi In PrimaryLines
                                    If lhatcizgi.Attributes.ContainsKey(AttributeKeys.HatBilgiKey) Then
                                        Dim bhatbilgi As EdsHatBagliBilgi = lhatcizgi.Attributes(AttributeKeys.HatBilgiKey).DefaultValue

                                        If bhatbilgi.EnerjiAldigiHatID = hatcizgi.ID Then
                                            'recursive olup olmadığı kontrol ediliyor burada
                                            If orj.Contains(CStr(lhatcizgi.ID)) = False Then
                                                bulunanlar_teklenmis_list.Add(lhatcizgi.ID)
                                            End If
                                        End If
                                    End If
                                Next

                                ' Counts the branch routes that pass through any of those side
                                ' lines. Each such route stands for one recorded pole downstream
                                ' on that side.
                                Dim yanındaki_dirktn_sayisi = 0

                                For Each bteklenenid In bulunanlar_teklenmis_list

                                    For h = 0 To bulunanlar.Count - 1
                                        If bulunanlar(h).Split("|").Contains(CStr(bteklenenid)) Then
                                            yanındaki_dirktn_sayisi += 1

                                        End If
                                    Next


                                Next

                                bulunanlar_teklenmis_list = Nothing

                                If blockdirek.Attributes.ContainsKey(AttributeKeys.alSembolIsmi) Then

                                    If blockdirek.Attributes.ContainsKey(AttributeKeys.alAppName) Then

                                        Dim direkstr As String = blockdirek.Attributes(AttributeKeys.alAppName).DefaultValue

                                        ' Only poles whose name is still the empty marker get a
                                        ' number. Named poles keep their names and use up no
                                        ' number.
                                        If blockdirek.Attributes(AttributeKeys.alSembolIsmi).DefaultValue = AttributeKeys.BosIsaretDeger Then
                                            direk_no += 1

                                            Dim nodevam As String = direk_no.ToString
                                            ' Example: 7 becomes decimal0 followed by 7, while 12
                                            ' stays as it is.
                                            If direk_no < 10 Then
                                                nodevam = AttributeKeys.decimal0 + direk_no.ToString 've 0 ekleyecekse buraya ekliycez.
                                            End If

                                            Dim baslangic_Dinamik As String = AttributeKeys.BosIsaretDeger
                                            Dim son_Dinamik As String = AttributeKeys.BosIsaretDeger


                                            ' Round and polygonal conical poles get a fixed prefix
                                            ' or suffix; other forms get neither.
                                            Select Case direkstr
                                                Case AttributeKeys.Konik_yuvarlak_30Deger
                                                    baslangic_Dinamik = AttributeKeys.YuvarlakDirekHatBas
                                                Case AttributeKeys.Konik_cokgen_30Deger
                                                    son_Dinamik = AttributeKeys.CokgenDirekHatSon
                                            End Select


                                            blockIDlist.Add(blockdirek) 'en sonunda isim vermek icin ekliyorum.

                                            ' Name layout: prefix, the caller's voltage level, the
                                            ' number, then the suffix. The returned text, which
                                            ' may be the empty marker or an existing name, is
                                            ' added to Labels2 either way.
                                            Dim strr = ApplyPoleNumber(blockdirek, baslangic_Dinamik & gerilimseviye & nodevam & son_Dinamik)

                                            Labels2.Add(strr)

                                            ' Skips ahead by the branch count so the next trunk
                                            ' pole leaves room for side poles. Example: if this
                                            ' pole gets 3 and two branch routes pass its side
                                            ' lines, the next trunk pole gets 6.
                                            direk_no += yanındaki_dirktn_sayisi
                                        End If
                                    End If
                                End If

                            End If
                        End If

                    Next


                    Dim yeni_eklenecek_listesi As New List(Of BlockInsert)
                    Dim s_nolari As New List(Of String)

                    ' Reversed so the trunk poles are visited from the far end back toward the
                    ' feed.
                    blockIDlist.Reverse()
                    For Each bind In blockIDlist
                        Dim sin = ReadPrimaryLabel(bind)

                        For Each bk In Blocks
                            ' Looks for unnamed blocks whose route label contains this trunk
                            ' pole's whole route, i.e. blocks downstream of it. It then steps
                            ' along that label's line IDs with FindPoleAtLineEnd until it reaches
                            ' a block that already has a name. This assumes every block carries
                            ' alSembolIsmi.
                            If CStr(bk.Attributes(AttributeKeys.alSembolIsmi).DefaultValue) = AttributeKeys.BosIsaretDeger Then 'Baska bir ismi olmayan demektir.

                                Dim sinifd = ReadPrimaryLabel(bk)
                                If sinifd <> AttributeKeys.BosIsaretDeger AndAlso (AttributeKeys.ayrac_ & sinifd & AttributeKeys.ayrac_).Contains(AttributeKeys.ayrac_ & sin & AttributeKeys.ayrac_) Then
                                    Dim blc_find As BlockInsert = bk
                                    For Each blid In ReadPrimaryLabel(bk).Split("|")
                                        Dim blc_id As Integer = Val(blid)
                                        If blc_find IsNot Nothing Then
                                            blc_find = FindPoleAtLineEnd(blc_find, blc_id)
                                            If blc_find IsNot Nothing Then
                                                Dim iname = blc_find.Attributes(AttributeKeys.alSembolIsmi).DefaultValue
                                                If iname <> AttributeKeys.BosIsaretDeger Then
                                                    ' A block already queued ends the search for this
                                                    ' label without being added again.
                                                    If yeni_eklenecek_listesi.Contains(blc_find) = True Then
                                                        Exit For
                                                    End If
                                                    yeni_eklenecek_listesi.Add(blc_find)
                                                    s_nolari.Add(iname)
                                                    Exit For

                                                End If
                                            End If
                                        End If

                                    Next
                                End If
                            End If
                        Next
                    Next

                    ' Both lists are reversed together so each name stays paired with its block.
                    yeni_eklenecek_listesi.Reverse()
                    s_nolari.Reverse()


                    For Each bnd In yeni_eklenecek_listesi
                        ' OrderLinesByAngle supplies the lines at this junction pole; if it
                        ' returns Nothing, the pole is skipped.
                        Dim hts = OrderLinesByAngle(bnd)
                        If hts IsNot Nothing Then

                            For Each ht In hts

                                ' Wrapping the ID in separators stops 12 from matching inside 112.
                                ' The route is wrapped in separators too, so its first and last
                                ' IDs match this way as well.
                                If (AttributeKeys.ayrac_ & orijinal_yol_sonbulunan & AttributeKeys.ayrac_).Contains(AttributeKeys.ayrac_ & ht.ID & AttributeKeys.ayrac_) = False Then

                                    Dim hid = ht.ID

                                    Dim inss = 0
                                    ' Each pass looks among the unnamed blocks whose label
                                    ' contains this line's ID. It picks the one with the longest
                                    ' route, the deepest pole on that branch, and hands it to
                                    ' NumberPoleChain.
                                    Do

                                        Dim ayniseviyenin_farklisi = 0

                                        Dim Yeni_eklenecek_bkinsert As BlockInsert = Nothing

                                        For Each bk In Blocks

                                            Dim strvvv2 As String = bk.Attributes(AttributeKeys.alSembolIsmi).DefaultValue

                                            Dim bkid = bk.ID

                                            If strvvv2 = AttributeKeys.BosIsaretDeger Then
                                                If ReadPrimaryLabel(bk) <> AttributeKeys.BosIsaretDeger Then

                                                    Dim veills() = ReadPrimaryLabel(bk).Split("|")
                                                    If veills.Contains(CStr(ht.ID)) Then
                                                        ' The strictly greater test keeps the first block
                                                        ' found when two routes have the same length.
                                                        If veills.Count > ayniseviyenin_farklisi Then
                                                            ayniseviyenin_farklisi = veills.Count
                                                            Yeni_eklenecek_bkinsert = bk
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next

                                        ' Ends once no unnamed block remains on this branch. A
                                        ' chosen block that stays unnamed would be chosen again,
                                        ' so the counter limits the loop to 301 calls.
                                        If Yeni_eklenecek_bkinsert IsNot Nothing Then

                                            NumberPoleChain(Yeni_eklenecek_bkinsert)


                                            inss += 1
                                        Else
                                            Exit Do
                                        End If

                                    Loop While inss <= 300

                                End If
                            Next

                        End If
                    Next

                End If
            End If

            yollar = Nothing
        End Sub


        ''' <summary>
        ''' Returns the first block in Blocks whose origin lies closer than half its bounding-box
        ''' width to the point, or Nothing. Example: a block 4 units wide matches a point 1.5 away
        ''' but not one 2 away.
        ''' </summary>
        Public Function FindPoleAt2(konum As Vector) As BlockInsert
            For Each blok In Blocks
                If (blok.Origin - konum).Lenght < blok.BOundingBox.Width / 2 Then
                    Return blok
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A linear search of PrimaryLines that returns the first line with this ID, or Nothing;
        ''' the route walk and trunk loop check for Nothing.
        ''' </summary>
        Public Function FindLineById2(hatID As Integer) As PolyLineObj
            For Each hat In PrimaryLines
                If hat.ID = hatID Then
                    Return hat
                End If
            Next
            Return Nothing
        End Function


        ''' <summary>
        ''' Writes str as the pole's name and returns it, except in the two early-return cases,
        ''' which leave the name untouched.
        ''' </summary>
        Public Function ApplyPoleNumber(eDirekInsert As BlockInsert, str As String) As String

            Dim nktUclulukValue As DirekOzellikFlag
            ' njKULLAN is read as an integer and cast to the flag enum. The whole check is skipped
            ' when Numaralandir_kilitli_direk is on.
            If galneza.edsClass.Numaralandir_kilitli_direk = False AndAlso eDirekInsert.Attributes.ContainsKey(AttributeKeys.njKULLAN) Then
                nktUclulukValue = CInt(eDirekInsert.Attributes(AttributeKeys.njKULLAN).DefaultValue)
                'Uçlu nokta var, isim verme,manuel verilebilir
                If nktUclulukValue.HasFlag(DirekOzellikFlag.Uclunokta) Then
                    Return AttributeKeys.BosIsaretDeger
                End If

            End If

            ' Makes sure alSembolIsmi exists, so the reads below always find the key.
            If eDirekInsert.Attributes.ContainsKey(AttributeKeys.alSembolIsmi) = False Then
                SetAttributeValue(eDirekInsert, AttributeKeys.alSembolIsmi, AttributeKeys.BosIsaretDeger)
            End If

            If eDirekInsert.Attributes.ContainsKey(AttributeKeys.hesapla) Then

                ' With Numaralandir_mevcut_direk off, a pole whose hesapla type is Sayfa keeps its
                ' current name and returns it.
                Dim hesapType As HesaplaTipi = CInt(eDirekInsert.Attributes(AttributeKeys.hesapla).DefaultValue)
                If galneza.edsClass.Numaralandir_mevcut_direk = False Then
                    If hesapType = HesaplaTipi.Sayfa Then
                        Return eDirekInsert.Attributes(AttributeKeys.alSembolIsmi).DefaultValue
                    End If
                End If
            End If

            ' The name is stored only under the renumbering setting, but str is returned either
            ' way.
            If galneza.edsClass.direk_no_guncelle Then
                Dim sembolIsmi = eDirekInsert.Attributes(AttributeKeys.alSembolIsmi)
                sembolIsmi.DefaultValue = str
                eDirekInsert.Attributes(AttributeKeys.alSembolIsmi) = sembolIsmi
            End If

            ' regen runs even when nothing was written.
            eDirekInsert.regen()

            Return str
        End Function

        ''' <summary>
        ''' Adds a new attribute, named after its key, when it is absent. Otherwise it replaces only
        ''' DefaultValue on the existing entry and stores it back, keeping the entry's other fields.
        ''' </summary>
        Public Sub SetAttributeValue(bInsert As BlockInsert, strKey As String, strValue As String)

            If bInsert.Attributes.ContainsKey(strKey) = False Then
                Dim s = New AttributeStructureShort
                s.Name = strKey
                s.DefaultValue = strValue
                bInsert.Attributes.Add(strKey, s)

            Else
                Dim s = bInsert.Attributes(strKey)
                s.DefaultValue = strValue
                bInsert.Attributes(strKey) = s
            End If
        End Sub
    End Module
End Namespace
