' Refreshes the text of the label objects that belong to this pole block, using the block's
' attributes. It reads the block's label reference and its two show flags. It then walks every
' entity on the visible, unfrozen layer whose name matches the block's own layer, and for each
' label text whose Uniqid equals that reference it builds a new string according to the label's
' EtiketTipi. Most label types follow the same sequence: set the text, move the label to the
' block's layer, refresh both bounding boxes, set the text again, swap in Mod_adi_yok when its
' show flag is off, and copy the block colour. Every matched label is then re-measured and
' regenerated, and any label gathered in entitylist is moved into this block's layer collection.
Imports System.Runtime.InteropServices

Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' Updates labels in place and returns nothing. With no Attributes, or no EtiketRef attribute,
    ''' it exits before touching any entity.
    ''' </summary>
    Public Sub direk_etiket_guncelle()

        If Attributes Is Nothing Then Exit Sub


        If Not Attributes.ContainsKey(dxfattdir.EtiketRef) Then
            Exit Sub
        End If

        ' The EtiketRef value is converted to Long and is the key that ties labels to this block:
        ' only labels whose Uniqid converts to the same Long are rewritten further down.
        Dim yukseklik As Long = Attributes(dxfattdir.EtiketRef).DefaultValue
        ' The render text size is written back as the label height for the Tr_v1_v2 and KabinTipi
        ' labels, so those two label types take the current render size instead of keeping their
        ' own height.
        Dim Etiketyazi_boyutu As Double = ActiveMainform1.get_rendertextsize

        ' Both show flags default to True, so labels stay visible when the block carries no
        ' visibility attributes.
        Dim ilkisim_goster As Boolean = True
        Dim ikincisim_goster As Boolean = True

        ' Only the first key is checked, but both values are read, so a block with
        ' goster_ilk_etiket must also carry goster_ikinci_etiket. The first flag governs the Adi,
        ' DirekTipi and KabinTipi labels, and the second governs the rest.
        If (Attributes.ContainsKey(dxfattdir.goster_ilk_etiket)) Then
            ilkisim_goster = Attributes(dxfattdir.goster_ilk_etiket).DefaultValue
            ikincisim_goster = Attributes(dxfattdir.goster_ikinci_etiket).DefaultValue
        End If

        If Attributes.ContainsKey(dxfatt.ObjOzellikFlag) Then
            Dim secili_aracflag As DirekOzellikFlag = Attributes(dxfatt.ObjOzellikFlag).DefaultValue
            Dim Toprak_Koruma As Boolean = secili_aracflag.HasFlag(DirekOzellikFlag.ToprakKoruma)
            Dim ToprakIsletme As Boolean = secili_aracflag.HasFlag(DirekOzellikFlag.ToprakIsletme)
            Dim Parafudr As Boolean = secili_aracflag.HasFlag(DirekOzellikFlag.Parafudr)
            Dim Armatur As Boolean = secili_aracflag.HasFlag(DirekOzellikFlag.Armatur)

        End If

        Dim entitylist As New List(Of Entity)

        Dim TempList As New ArrayList

        ' Layers that are hidden or frozen are skipped entirely, so labels on them keep their old
        ' text until the layer is shown again and this method runs once more.
        For Each layer1 As Layers In ActiveDoc1.Layers
            If layer1.IsVisible = True And layer1.isFrozen = False Then
                ' Layers are matched by name, not by reference, so a label is found only when it
                ' sits on a layer with the same name as the block's layer.
                If layer1.Name = Me._Layer.Name Then

                    ' Each collection entry is a GCHandle stored as an IntPtr. It is turned back
                    ' into the managed Entity through its Target, and entries whose target is gone
                    ' come back as Nothing and are skipped.
                    For Each entityptr As IntPtr In layer1.CollectionEntities
                        Dim entityhandle As GCHandle = GCHandle.FromIntPtr(entityptr)
                        Dim entityin As Entity = DirectCast(entityhandle.Target, Entity)

                        If entityin Is Nothing Then Continue For

                        Select Case entityin.Type


                            Case AcadObjectType.acDbText
                                ' Labels are text objects of subtype planlama_text_etiket. Any other text on the
                                ' layer is never touched.
                                If entityin.TypeAlt <> EntityType.planlama_text_etiket Then
                                    Continue For
                                End If

                                Dim TextEntity = DirectCast(entityin, TextObj)

                                Dim entityyazi As String = TextEntity.textStr
                                Dim entitytextsize = TextEntity.FontSize


                                ' The label's Uniqid goes through CLng before the comparison with
                                ' yukseklik. For example, with an EtiketRef of 42, only labels
                                ' whose Uniqid converts to 42 go on to the EtiketTipi dispatch.
                                If CLng(TextEntity.Uniqid) <> yukseklik Then Continue For

                                Dim TextPoint As Vector = Origin
                                Dim TextRotation As Vector = New Vector(1, 0, 0)


                                ' The label's own EtiketTipi chooses which attributes feed its
                                ' text. Tr_dyn, Tr_uk, Tr_ur and any type not listed change
                                ' nothing here and only get the shared bounding box and regen
                                ' calls after the Select.
                                Select Case TextEntity.EtiketTipi

                                    Case EtiketType.Adi

                                        ' ModulAdi is read without a ContainsKey check, so any
                                        ' block that owns an Adi label must carry that attribute.
                                        Dim Temp_EtiketAdi As String = Attributes(dxfatt.ModulAdi).DefaultValue

                                        ' When the module name holds the Mod_adi_yok placeholder,
                                        ' the label shows dxfatt.ModulAdi instead of that
                                        ' placeholder.
                                        If Temp_EtiketAdi = dxfatt.Mod_adi_yok Then
                                            Temp_EtiketAdi = dxfatt.ModulAdi
                                        End If

                                        TextEntity.textStr = Temp_EtiketAdi

                                        Dim oran As Double = TextEntity.Height / Etiketyazi_boyutu

                                        TextEntity._Layer = _Layer
                                        ' The two bounding box refreshes run while textStr still
                                        ' holds the real name, before the visibility override
                                        ' below. The text is then assigned again right after them,
                                        ' and that order is repeated in every branch.
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = Temp_EtiketAdi
                                        ' When the first flag is off, the label keeps its object
                                        ' and position but shows Mod_adi_yok in place of the name.
                                        If (ilkisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If


                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If

                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If

                                    Case EtiketType.DirekTipi

                                        ' fusesetiketrenk holds the reference text that is cut
                                        ' into words below. When neither format applies, that text
                                        ' goes onto the label unchanged.
                                        Dim Temp_pano_etiket As String = Attributes(dxfattdir.fusesetiketrenk).DefaultValue
                                        Dim pano_genelismi As String = Attributes(dxfattdir.PanoDirekGenelismi).DefaultValue

                                        ' The word-position formats apply only when the block's
                                        ' general name equals genelismi_seri. A sunta type that
                                        ' lacks a second word yields ozel_etiket_yok, which then
                                        ' triggers the foundation lookup further down.
                                        If pano_genelismi = dxfattdir.genelismi_seri Then


                                            Dim direk_tipi As String = Attributes(dxfattdir.OGTipi).DefaultValue
                                            ' The reference is split on single spaces, so
                                            ' consecutive spaces produce empty words that still
                                            ' count toward the positions. For example, "A B C D E
                                            ' F" has six words, so an Ahsap type with Count 6 > 5
                                            ' reads word 5, "F".
                                            Dim plan_referans_parcalari As String() = Temp_pano_etiket.Split(" ")


                                            ' The type is chosen by its first two characters only.
                                            ' Each type reads fixed word positions of the
                                            ' space-split reference. A reference with too few
                                            ' words for the highest position read falls back to
                                            ' the matching _yok text.
                                            Select Case Left(direk_tipi, 2)
                                                Case Is = dxfatt.OGTipiTanimlari.Ahsap
                                                    If plan_referans_parcalari.Count > 5 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.Ahsap + plan_referans_parcalari(5)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.ahsap_yok
                                                    End If
                                                Case Is = dxfatt.OGTipiTanimlari.Beton
                                                    ' Beton needs at least eight words, because it reads
                                                    ' words 1 and 7. For example, with "a b c d e f g h"
                                                    ' the label becomes icbeton + "b" + metre + "h" +
                                                    ' metrebeton.
                                                    If plan_referans_parcalari.Count > 7 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.icbeton + plan_referans_parcalari(1) + dxfattOGRalasels.metre + plan_referans_parcalari(7) + dxfattOGRalasels.metrebeton
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.icbeton_yok
                                                    End If
                                                Case Is = dxfatt.OGTipiTanimlari.cubuk
                                                    If plan_referans_parcalari.Count > 5 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.cubuk + plan_referans_parcalari(1) + dxfattOGRalasels.metre + plan_referans_parcalari(5)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.cubuk_yok
                                                    End If
                                                Case Is = dxfatt.OGTipiTanimlari.celik
                                                    If plan_referans_parcalari.Count > 3 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.celik + plan_referans_parcalari(3)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.celik_yok
                                                    End If
                                                Case Is = dxfatt.OGTipiTanimlari.betonpike
                                                    If plan_referans_parcalari.Count > 3 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.icbetonpike + plan_referans_parcalari(3)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.icbetonpike_yok
                                                    End If
                                                ' alasvar and berdart need only three words and both
                                                ' read words 1 and 2. They differ only in the prefix
                                                ' constant and in the _yok fallback used when the
                                                ' reference is too short.
                                                Case Is = dxfatt.OGTipiTanimlari.alasvar
                                                    If plan_referans_parcalari.Count > 2 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.icbeton + plan_referans_parcalari(1) + dxfattOGRalasels.metre + plan_referans_parcalari(2)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.icbeton_yok
                                                    End If
                                                Case Is = dxfatt.OGTipiTanimlari.berdart
                                                    If plan_referans_parcalari.Count > 2 Then
                                                        Temp_pano_etiket = dxfattOGRalasels.betonberdart + plan_referans_parcalari(1) + dxfattOGRalasels.metre + plan_referans_parcalari(2)
                                                    Else
                                                        Temp_pano_etiket = dxfattOGRalasels.betonberdart_yok
                                                    End If
                                                Case dxfatt.OGTipiTanimlari.sunta
                                                    If plan_referans_parcalari.Count > 1 Then
                                                        Temp_pano_etiket = plan_referans_parcalari(1)
                                                    Else
                                                        Temp_pano_etiket = dxfatt.EtiketOzelDegerler.ozel_etiket_yok
                                                    End If
                                            End Select
                                        End If

                                        ' This format compares the full type text, not its first
                                        ' two characters. Types not named here keep the reference
                                        ' text unchanged. Each named type starts the label with
                                        ' the first word of the reference; for example, "12 X"
                                        ' gives "12m TORPIDO".
                                        If pano_genelismi = "ALAS/CIVATA" Then


                                            Dim direk_tipi As String = Attributes(dxfattdir.OGTipi).DefaultValue
                                            ' The copy is taken before any Select branch runs.
                                            ' Temp_pano_etiket is still unchanged when the
                                            ' Contains tests and Split calls inside the branch
                                            ' read it, so both variables hold the same text there.
                                            Dim temp_pano_referans As String = Temp_pano_etiket
                                            Select Case direk_tipi
                                                Case "AHSAP"
                                                    Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                Case "İÇ BETON"
                                                    Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                Case "ÇUBUK"
                                                    Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                Case "ÇELİK"
                                                    Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                Case "YAPIŞIK ALAÇIVILI BETON DİREK"
                                                    Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                Case "İÇ BETON PİKE", "ÇİFTE ÇINKO KAPLI ÇELİK BORU DİREK", "YAPIŞIK ALAÇIVILI İÇ ÇELİK BORU DİREK"
                                                    If Temp_pano_etiket.Contains("SABİTLEME") Then
                                                        ' After " YATAY" is removed, the third piece cut at
                                                        ' "(" is kept and " YATAY" is added back. For
                                                        ' example, "10 (P) (Q SABİTLEME YATAY" gives "10m
                                                        ' TORPIDO/Q SABİTLEME YATAY". A text with fewer than
                                                        ' two "(" makes the index raise an exception.
                                                        Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO/" + Temp_pano_etiket.Replace(" YATAY", String.Empty).Split("(")(2) + " YATAY"

                                                    Else
                                                        If Temp_pano_etiket.Contains("SEKİZ KÖŞE") Then
                                                            ' This keeps everything after the first "(". For
                                                            ' example, "8 (SEKİZ KÖŞE X" gives "8m TORPIDO/SEKİZ
                                                            ' KÖŞE X", and a text without "(" raises an
                                                            ' exception at the index.
                                                            Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO/" + Temp_pano_etiket.Split("(")(1)
                                                        Else

                                                            Temp_pano_etiket = temp_pano_referans.Split(" ")(0) + "m TORPIDO"
                                                        End If
                                                    End If
                                            End Select

                                        End If


                                        ' The foundation quantities are looked up only when the
                                        ' label would otherwise show ozel_etiket_yok. That happens
                                        ' when the raw reference already equals it, or when a
                                        ' too-short sunta reference produced it above.
                                        If Temp_pano_etiket = dxfatt.EtiketOzelDegerler.ozel_etiket_yok Then

                                            ' Quantities are concatenated onto bos_deger.
                                            ' Comparing against bos_deger at the end therefore
                                            ' tells whether any quantity was found at all.
                                            Dim atanacak_deger As String = dxfatt.EtiketOzelDegerler.bos_deger

                                            If Attributes.ContainsKey(dxfatt.Direk.DirekTemelTekne) Then

                                                ' The DirekTemelTekne value is turned into a list
                                                ' with the Ayirac separator. Each entry is a
                                                ' ';'-separated record whose second field is read as
                                                ' a material position number.
                                                Dim temellist As Object = Attributes(dxfatt.Direk.DirekTemelTekne).DefaultValue.ToList(dxfatt.EtiketOzelDegerler.Ayirac)

                                                For Each sabitlemestr As String In temellist

                                                    If sabitlemestr = dxfatt.bos_deger Then
                                                        Continue For
                                                    End If

                                                    ' An entry that is not bos_deger but has no ';'
                                                    ' raises an exception at index 1.
                                                    Dim malign As String = sabitlemestr.Split(";")(1)
                                                    Dim malzeme_varmi = False

                                                    If malign <> dxfatt.bos_deger Then
                                                        ' The four Contains tests only decide whether to
                                                        ' search at all. The search itself below needs an
                                                        ' exact match between the same field and a project
                                                        ' material's pozno, so the field must pass both
                                                        ' tests.
                                                        If malign.Contains(dxfatt.MalzemeAdiTemel.Tekne) Then
                                                            malzeme_varmi = True
                                                        ElseIf malign.Contains(dxfatt.MalzemeAdiTemel.tekneurdan) Then
                                                            malzeme_varmi = True
                                                        ElseIf malign.Contains(dxfatt.MalzemeAdiTemel.tekneurdanoge) Then
                                                            malzeme_varmi = True
                                                        ElseIf malign.Contains(dxfatt.MalzemeAdiTemel.Temel) Then
                                                            malzeme_varmi = True
                                                        End If


                                                        If malzeme_varmi = True Then
                                                            For Each mlz As malzeme In ActiveMainform1.CizilenProje1.ProjeMalzemeListesi
                                                                If mlz.pozno = malign Then
                                                                    ' The first space-separated word of the trimmed
                                                                    ' material name is converted to Double. For example,
                                                                    ' a name starting with "1.5" adds "1.5" followed by
                                                                    ' toprak_adi. A name whose first word is not numeric
                                                                    ' raises an exception here.
                                                                    Dim toprak_miktar As Double = mlz.Malzemeadi.Trim.Split(" ")(0)
                                                                    atanacak_deger += toprak_miktar & dxfatt.toprak_adi
                                                                    ' Only the first material with a matching pozno
                                                                    ' counts. Several foundation entries can each add a
                                                                    ' quantity, so the label can hold more than one
                                                                    ' quantity back to back.
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                Next


                                            End If

                                            ' If no entry produced a quantity, the label keeps
                                            ' ozel_etiket_yok rather than showing bos_deger.
                                            If atanacak_deger <> dxfatt.bos_deger Then
                                                Temp_pano_etiket = atanacak_deger
                                            End If

                                        End If


                                        TextEntity.textStr = Temp_pano_etiket
                                        ' Unlike the check at the top of the method, this read has
                                        ' no ContainsKey guard, so a block with a DirekTipi label
                                        ' must carry ObjOzellikFlag.
                                        Dim entityflag As DirekOzellikFlag = Attributes(dxfatt.ObjOzellikFlag).DefaultValue


                                        TextEntity._Layer = _Layer
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = Temp_pano_etiket


                                        ' The visibility override runs before the flag marks
                                        ' below. A hidden label with a muflu flag therefore shows
                                        ' direk_muflu_ibaresi followed by Mod_adi_yok, not a bare
                                        ' Mod_adi_yok.
                                        If (ilkisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If

                                        ' Either of the two muflu flags adds the same prefix.
                                        ' Potans adds a suffix, so a block with both MufluDikey
                                        ' and Potans gets direk_muflu_ibaresi + text +
                                        ' direkpotans_ibaresi.
                                        If entityflag.HasFlag(DirekOzellikFlag.MufluYatay) Or entityflag.HasFlag(DirekOzellikFlag.MufluDikey) Then
                                            TextEntity.textStr = dxfattOGRalasels.direk_muflu_ibaresi + TextEntity.textStr
                                        End If
                                        If entityflag.HasFlag(DirekOzellikFlag.Potans) Then
                                            TextEntity.textStr += dxfattOGRalasels.direkpotans_ibaresi
                                        End If

                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If

                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If


                                    ' DirekNo and PanoAdi labels both show the PanoAdi attribute
                                    ' unchanged and follow the second show flag. They differ only
                                    ' in which label type selects this path.
                                    Case EtiketType.DirekNo
                                        Dim pano_yazi As String = Attributes(dxfattdir.PanoAdi).DefaultValue

                                        TextEntity.textStr = pano_yazi
                                        TextEntity._Layer = _Layer
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = pano_yazi
                                        If (ikincisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If
                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If

                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If

                                    Case EtiketType.PanoAdi
                                        Dim pano_yazi As String = Attributes(dxfattdir.PanoAdi).DefaultValue

                                        TextEntity.textStr = pano_yazi
                                        TextEntity._Layer = _Layer
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = pano_yazi
                                        If (ikincisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If
                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If

                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If

                                    Case EtiketType.Tr_v1_v2

                                        ' The label is rewritten only when DUrunu is one of the
                                        ' four distribution values, TrGucu_deger exists and the
                                        ' original power is above 150. In every other case the
                                        ' text stays as it was, though the shared re-measure and
                                        ' regen below still run.
                                        If Attributes.ContainsKey(dxfattdir.DUrunu) Then
                                            Dim dagitim_urunu As String = Attributes(dxfattdir.DUrunu).DefaultValue
                                            If dagitim_urunu = dxfattdir.dagitimtrafotxt OrElse dagitim_urunu = dxfattdir.dagitim_urunu_truva_sabit_deger OrElse dagitim_urunu = dxfattdir.dagitim_urunu_sabit_deger_3 OrElse dagitim_urunu = dxfattdir.dagitim_urunu_sabit_deger_4 Then
                                                If Attributes.ContainsKey(dxfattdir.TrGucu_deger) Then
                                                    ' Val reads only the leading number and yields 0 for
                                                    ' text that does not start with one. For example,
                                                    ' "250 kVA" gives 250, and an empty value gives 0,
                                                    ' which skips the rewrite.
                                                    Dim trgucu_orijinal As Double = Val(Attributes(dxfattdir.TrGucu_deger).DefaultValue)
                                                    Dim trgucu_girilen As Double = Val(Attributes(dxfattdir.TrGucu_girilen).DefaultValue)
                                                    Dim trgucu_ref_girilen_string = "-"
                                                    If Attributes.ContainsKey(dxfatt.TrafoKVA) Then
                                                        trgucu_ref_girilen_string = Attributes(dxfatt.TrafoKVA).DefaultValue
                                                    End If

                                                    Dim trgucu_degerleri As String


                                                    ' For example, an original power of 250 with an
                                                    ' entered power of 160 gives "250" & TrGucueki &
                                                    ' "160" & hiseli. A value of exactly 150 leaves the
                                                    ' label untouched.
                                                    If trgucu_orijinal > 150 Then
                                                        trgucu_degerleri = trgucu_orijinal & dxfattdir.TrGucueki & trgucu_girilen & dxfattdir.hiseli
                                                        TextEntity.textStr = trgucu_degerleri
                                                        TextEntity.Height = Etiketyazi_boyutu

                                                        TextEntity._Layer = _Layer
                                                        TextEntity.BBoxupdate2()
                                                        TextEntity.BBoxupdate()
                                                        TextEntity.textStr = trgucu_degerleri

                                                        If (ikincisim_goster = False) Then
                                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                                        End If

                                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                                            entitylist.Add(TextEntity)
                                                        End If

                                                        If TextEntity._Color.Index <> _Color.Index Then
                                                            TextEntity._Color = _Color
                                                        End If


                                                    End If

                                                End If
                                            End If
                                        End If

                                    Case EtiketType.TrGucu

                                        ' The Guc_deger block and the TrGucu_ref block below run
                                        ' independently. When both attributes exist, the second
                                        ' one writes last and its text is what the label keeps.
                                        If Attributes.ContainsKey(dxfattdir.Guc_deger) Then
                                            Dim trgucuyazi As String = Attributes(dxfattdir.Guc_deger).DefaultValue & dxfattdir.TrGucu_ibare
                                            TextEntity.textStr = trgucuyazi
                                            TextEntity._Layer = _Layer
                                            TextEntity.BBoxupdate2()
                                            TextEntity.BBoxupdate()
                                            TextEntity.textStr = trgucuyazi
                                            If (ikincisim_goster = False) Then
                                                TextEntity.textStr = dxfatt.Mod_adi_yok
                                            End If
                                            If TextEntity._Layer.Name <> _Layer.Name Then
                                                entitylist.Add(TextEntity)
                                            End If
                                            If TextEntity._Color.Index <> _Color.Index Then
                                                TextEntity._Color = _Color
                                            End If
                                        End If


                                        If Attributes.ContainsKey(dxfattdir.TrGucu_ref) Then
                                            Dim trgucuyazi As String = Attributes(dxfattdir.TrGucu_ref).DefaultValue & dxfattdir.TrGucu_ref_ibare

                                            If Attributes.ContainsKey(dxfattdir.TrGucu_genelzemin) Then
                                                ' A non-zero general ground value replaces the
                                                ' reference value in the label, while the same
                                                ' TrGucu_ref_ibare suffix is kept.
                                                Dim tempgenelzemin As Double = Attributes(dxfattdir.TrGucu_genelzemin).DefaultValue
                                                If tempgenelzemin <> 0 Then
                                                    trgucuyazi = tempgenelzemin & dxfattdir.TrGucu_ref_ibare
                                                End If
                                            End If

                                            If Attributes.ContainsKey(dxfattdir.DUrunu) Then
                                                Dim dagitim_urunu As String = Attributes(dxfattdir.DUrunu).DefaultValue
                                                ' The power-above-150 replacement applies only to
                                                ' the dagitimtrafotxt product. The Tr_v1_v2 label
                                                ' above also accepts three other product values.
                                                If dagitim_urunu = dxfattdir.dagitimtrafotxt Then
                                                    If Attributes.ContainsKey(dxfattdir.TrGucu_deger) Then
                                                        Dim trgucu_orijinal As String = Attributes(dxfattdir.TrGucu_deger).DefaultValue
                                                        Dim trgucu_ref_girilen As String = Attributes(dxfattdir.TrGucu_girilen).DefaultValue

                                                        ' bos_deger is swapped for sifir_deger before CDbl,
                                                        ' so an empty power attribute does not reach the
                                                        ' conversion. Any other non-numeric text makes CDbl
                                                        ' raise an exception, which differs from the Val
                                                        ' parsing used for Tr_v1_v2.
                                                        If trgucu_orijinal = dxfatt.bos_deger Then
                                                            trgucu_orijinal = dxfatt.sifir_deger
                                                        End If

                                                        If trgucu_ref_girilen = dxfatt.bos_deger Then
                                                            trgucu_ref_girilen = dxfatt.sifir_deger
                                                        End If

                                                        Dim trgucu_orijinal_int As Double = CDbl(trgucu_orijinal)
                                                        Dim Trafo_kw_ibaresi = dxfatt.bos_deger
                                                        If Attributes.ContainsKey(dxfatt.TrafoKVA) Then Trafo_kw_ibaresi = Attributes(dxfatt.TrafoKVA).DefaultValue

                                                        ' Above 150 the whole text becomes yeni_tr_ref &
                                                        ' TrafoKVA & made_in, and TrafoKVA falls back to
                                                        ' bos_deger when absent. At or below 150, the
                                                        ' TrGucu_ref or general ground text built above is
                                                        ' kept.
                                                        If trgucu_orijinal_int > 150 Then
                                                            trgucuyazi = dxfattdir.yeni_tr_ref & Trafo_kw_ibaresi & dxfattdir.made_in
                                                        End If
                                                    End If
                                                End If
                                            End If

                                            TextEntity.textStr = trgucuyazi
                                            TextEntity._Layer = _Layer
                                            TextEntity.BBoxupdate2()
                                            TextEntity.BBoxupdate()
                                            TextEntity.textStr = trgucuyazi
                                            If (ikincisim_goster = False) Then
                                                TextEntity.textStr = dxfatt.Mod_adi_yok
                                            End If
                                            If TextEntity._Layer.Name <> _Layer.Name Then
                                                entitylist.Add(TextEntity)
                                            End If
                                            If TextEntity._Color.Index <> _Color.Index Then
                                                TextEntity._Color = _Color
                                            End If

                                        End If

                                    Case EtiketType.ArmGucu, EtiketType.PrizGucu, EtiketType.PanoGucu
                                        ' All three power label types show Guc_deger unchanged. It
                                        ' is read without a ContainsKey check, so blocks with
                                        ' these labels must carry it.
                                        Dim Aksiyon_etiketi As String = Attributes(dxfattdir.Guc_deger).DefaultValue

                                        TextEntity.textStr = Aksiyon_etiketi
                                        TextEntity._Layer = _Layer
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = Aksiyon_etiketi
                                        If (ikincisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If
                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If
                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If

                                    Case EtiketType.KabinTipi
                                        ' KabinTipi shows the same fusesetiketrenk reference that
                                        ' DirekTipi starts from, but without any word-position
                                        ' formatting. It follows the first show flag.
                                        Dim Aksiyon_etiketi As String = Attributes(dxfattdir.fusesetiketrenk).DefaultValue

                                        TextEntity.textStr = Aksiyon_etiketi
                                        TextEntity._Layer = _Layer
                                        TextEntity.BBoxupdate2()
                                        TextEntity.BBoxupdate()
                                        TextEntity.textStr = Aksiyon_etiketi
                                        If (ilkisim_goster = False) Then
                                            TextEntity.textStr = dxfatt.Mod_adi_yok
                                        End If

                                        ' The height is reset after the boxes were refreshed; the
                                        ' re-measure after the Select runs with the new height.
                                        TextEntity.Height = Etiketyazi_boyutu

                                        If TextEntity._Layer.Name <> _Layer.Name Then
                                            entitylist.Add(TextEntity)
                                        End If
                                        If TextEntity._Color.Index <> _Color.Index Then
                                            TextEntity._Color = _Color
                                        End If


                                    Case EtiketType.Tr_dyn

                                    Case EtiketType.Tr_uk

                                    Case EtiketType.Tr_ur

                                End Select
                                ' Every label that passed the Uniqid match, including the three
                                ' Tr_ types with empty branches, is re-measured after its final
                                ' text and height are set, then regenerated for display.
                                TextEntity.BBoxupdate()

                                TextEntity.regen()



                        End Select
                    Next
                End If
            End If
        Next


        For i As Integer = 0 To TempList.Count - 1
            _Layer.CollectionEntities.Remove(TempList.Item(i))
        Next

        ' Each collected label is moved between layer collections by its Handle: it is removed
        ' from the collection of the layer it reports and added to this block's layer, and it
        ' takes the block colour.
        For Each entityin As Entity In entitylist
            entityin._Layer.CollectionEntities.Remove(entityin.Handle)

            entityin._Color = _Color

            _Layer.CollectionEntities.Add(entityin.Handle)

        Next
        entitylist = Nothing
        TempList = Nothing

    End Sub

End Class
