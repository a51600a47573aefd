' Writes and reads a document's project-profile object, and writes an entity's attribute list,
' through VB file numbers with FilePut and FileGet. save_entities_enh_profile writes a header (id
' 46, a zero vector, the 772 marker and a count of 38) followed by 38 name/value records built by
' attkaydet. open_entities_enh_profile reads the vector, marker and count, then fills a
' ProjeBilgiTip from attOku records in the same field order, so both sides must keep that order in
' step. SaveEntityAttributes writes the marker, a record count and one record per attribute,
' leaving out the ID attribute and an empty line-info attribute.
Imports Obj
Imports Obj.uzmanlik

Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Receives the ProjeBilgiTip built by open_entities_enh_profile once all of its records have
    ''' been read.
    ''' </summary>
    Private cjm As ProjeBilgiTip

    ''' <summary>
    ''' Each attOku call consumes one record, so the assignments below must stay in the same order
    ''' as the attkaydet calls in save_entities_enh_profile.
    ''' </summary>
    Public Sub open_entities_enh_profile(ByVal Fileno As Integer)

        Dim lay As Layers = CallByName(ActiveDoc1.Layers.Layer, ama.amq.cH(), CallType.Get, ama.amq.BW())
        Dim edsLayer As Object = Nothing
        ' Only the two inspector product builds create this layer, switch it off, lock it and hand
        ' it to the document through a late-bound setter; any other product leaves edsLayer as
        ' Nothing and the document unchanged.
        Select Case My.Application.Info.ProductName
            Case "ObjInspector", "ObjInspector_Enh"
                edsLayer = CallByName(ActiveMainform1, ama.amq.CC(), CallType.Get).CreateLayer(GetGlID(), New Vector(0.0, 0.0, 0.0), lay, New AciColor(1.0F, 1.0F, 1.0F), LineWeight.ByLayer)
                edsLayer.LayerOff()
                edsLayer.Lock()
                CallByName(ActiveDoc1, ama.amq.adM(), CallType.Set, edsLayer)
        End Select

        Dim projectInfo As New ProjeBilgiTip
        Dim trip As New Vector
        ' Matches the zero vector written in the header; the value read is not used afterwards.
        FileGet(Fileno, trip)
        Dim ktip As Integer
        ' Reads past the 772 marker, then reads the stored record count, which the save side
        ' writes as 38.
        FileGet(Fileno, 772) : FileGet(Fileno, ktip)

        ' The first 35 reads map one-to-one to the first 35 attkaydet calls on the save side.
        projectInfo.TipProjeAdi = attOku(Fileno).DefaultValue
        projectInfo.bolge = attOku(Fileno).DefaultValue
        projectInfo.projeiletkenstr = attOku(Fileno).DefaultValue
        projectInfo.projeizolatorstr = attOku(Fileno).DefaultValue
        projectInfo.projeGerilimstr = attOku(Fileno).DefaultValue
        projectInfo.devresay = attOku(Fileno).DefaultValue

        projectInfo.OnaylayanKurum = attOku(Fileno).DefaultValue
        projectInfo.OnaylayanKurumBirim = attOku(Fileno).DefaultValue
        projectInfo.KontrolKurum = attOku(Fileno).DefaultValue
        projectInfo.KontrolKurumBirim = attOku(Fileno).DefaultValue

        projectInfo.ProjeAdi = attOku(Fileno).DefaultValue
        projectInfo.aciklama = attOku(Fileno).DefaultValue
        projectInfo.ili = attOku(Fileno).DefaultValue
        projectInfo.ilcesi = attOku(Fileno).DefaultValue
        projectInfo.mahalle = attOku(Fileno).DefaultValue

        projectInfo.firmaAdi = attOku(Fileno).DefaultValue
        projectInfo.firmaAdresi = attOku(Fileno).DefaultValue
        projectInfo.firmailetisim = attOku(Fileno).DefaultValue
        projectInfo.firmaVergiNo = attOku(Fileno).DefaultValue
        projectInfo.firmaVergiDairesi = attOku(Fileno).DefaultValue
        projectInfo.ProjeLogo = attOku(Fileno).DefaultValue
        projectInfo.ProjeNo = attOku(Fileno).DefaultValue
        projectInfo.ProjeTarih = attOku(Fileno).DefaultValue

        projectInfo.CizenAdi = attOku(Fileno).DefaultValue
        projectInfo.CizenUnvani = attOku(Fileno).DefaultValue
        projectInfo.CizenOdaNo = attOku(Fileno).DefaultValue
        projectInfo.CizenSMMNo = attOku(Fileno).DefaultValue

        projectInfo.ElkMuhAdi = attOku(Fileno).DefaultValue
        projectInfo.ElkMuhUnvani = attOku(Fileno).DefaultValue
        projectInfo.ElkMuhOdaNo = attOku(Fileno).DefaultValue
        projectInfo.ElkMuhSMMNo = attOku(Fileno).DefaultValue

        projectInfo.HarMuhAdi = attOku(Fileno).DefaultValue
        projectInfo.HarMuhUnvani = attOku(Fileno).DefaultValue
        projectInfo.HarMuhOdaNo = attOku(Fileno).DefaultValue
        projectInfo.HarMuhSMMNo = attOku(Fileno).DefaultValue

        ' Example: a count of 38, as saved, gives 35 fixed reads, the 36th into Gerilimindex, and
        ' the loop from 37 to 38 discards two more. With a count of 35 or less, only the 35 fixed
        ' reads happen.
        If ktip > 35 Then
            projectInfo.Gerilimindex = attOku(Fileno).DefaultValue
            ' Any further records up to the stored count are read and not kept, so the next
            ' object starts at the right offset.
            For i As Integer = 37 To ktip
                attOku(Fileno)
            Next
        End If

        cjm = projectInfo

    End Sub

    ''' <summary>
    ''' When the document's project data has no TipProjeAdi, nothing is written at all, so no header
    ''' appears without its records.
    ''' </summary>
    Public Sub save_entities_enh_profile(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)

        If CallByName(CallByName(ActiveDoc1, ama.amq.adM(), CallType.Get), ama.amq.adm(), CallType.Get).TipProjeAdi Is Nothing = False Then
            Const objectid = 46

            ' Header order is object id, zero vector, the 772 marker, then the record count.
            FilePut(Fileno, objectid)  'oap_obj id
            Dim plan As New Vector(0.0, 0.0, 0.0)
            FilePut(Fileno, plan)

            Dim ktip As Integer = 772
            FilePut(Fileno, ktip)

            ' Must equal the number of attkaydet calls below: 35 direct fields plus three fetched
            ' by property name makes 38.
            Dim kod As Integer = 38
            FilePut(Fileno, kod)

            ' The project data is reached late-bound through two property names on ActiveDoc1, so
            ' its members are resolved at run time.
            Dim projeBilgileri As Object = CallByName(CallByName(ActiveDoc1, ama.amq.adM(), CallType.Get), ama.amq.adm(), CallType.Get)

            attkaydet(Fileno, ama.amq.aEQ(), projeBilgileri.TipProjeAdi)
            attkaydet(Fileno, ama.amq.aEq(), projeBilgileri.bolge)
            attkaydet(Fileno, ama.amq.aER(), projeBilgileri.projeiletkenstr)
            attkaydet(Fileno, ama.amq.aEr(), projeBilgileri.projeizolatorstr)
            attkaydet(Fileno, ama.amq.aES(), projeBilgileri.projeGerilimstr)
            attkaydet(Fileno, ama.amq.aEs(), projeBilgileri.devresay)

            attkaydet(Fileno, ama.amq.aET(), projeBilgileri.OnaylayanKurum)
            attkaydet(Fileno, ama.amq.aEt(), projeBilgileri.OnaylayanKurumBirim)
            attkaydet(Fileno, ama.amq.aEU(), projeBilgileri.KontrolKurum)
            attkaydet(Fileno, ama.amq.aEu(), projeBilgileri.KontrolKurumBirim)

            attkaydet(Fileno, ama.amq.aEV(), projeBilgileri.ProjeAdi)
            attkaydet(Fileno, ama.amq.aEv(), projeBilgileri.aciklama)
            attkaydet(Fileno, ama.amq.aEW(), projeBilgileri.ili)
            attkaydet(Fileno, ama.amq.aEw(), projeBilgileri.ilcesi)
            attkaydet(Fileno, ama.amq.aEX(), projeBilgileri.mahalle)

            attkaydet(Fileno, ama.amq.aEx(), projeBilgileri.firmaAdi)
            attkaydet(Fileno, ama.amq.aEY(), projeBilgileri.firmaAdresi)
            attkaydet(Fileno, ama.amq.aEy(), projeBilgileri.firmailetisim)
            attkaydet(Fileno, ama.amq.aEZ(), projeBilgileri.firmaVergiNo)
            attkaydet(Fileno, ama.amq.aEz(), projeBilgileri.firmaVergiDairesi)
            attkaydet(Fileno, ama.amq.aeA(), projeBilgileri.ProjeLogo)
            attkaydet(Fileno, ama.amq.aea(), projeBilgileri.ProjeNo)
            attkaydet(Fileno, ama.amq.aeB(), projeBilgileri.ProjeTarih)

            attkaydet(Fileno, ama.amq.aeb(), projeBilgileri.CizenAdi)
            attkaydet(Fileno, ama.amq.aeC(), projeBilgileri.CizenUnvani)
            attkaydet(Fileno, ama.amq.aec(), projeBilgileri.CizenOdaNo)
            attkaydet(Fileno, ama.amq.aeD(), projeBilgileri.CizenSMMNo)

            attkaydet(Fileno, ama.amq.aed(), projeBilgileri.ElkMuhAdi)
            attkaydet(Fileno, ama.amq.aeE(), projeBilgileri.ElkMuhUnvani)
            attkaydet(Fileno, ama.amq.aee(), projeBilgileri.ElkMuhOdaNo)
            attkaydet(Fileno, ama.amq.aeF(), projeBilgileri.ElkMuhSMMNo)

            attkaydet(Fileno, ama.amq.aef(), projeBilgileri.HarMuhAdi)
            attkaydet(Fileno, ama.amq.aeG(), projeBilgileri.HarMuhUnvani)
            attkaydet(Fileno, ama.amq.aeg(), projeBilgileri.HarMuhOdaNo)
            attkaydet(Fileno, ama.amq.aeH(), projeBilgileri.HarMuhSMMNo)
            ' These three values are fetched by property name at run time. On reading, the first
            ' lands in Gerilimindex and the other two are consumed by the discard loop.
            attkaydet(Fileno, ama.amq.aeh(), CallByName(projeBilgileri, ama.amq.aeI(), CallType.Get))
            attkaydet(Fileno, ama.amq.aei(), CallByName(projeBilgileri, ama.amq.aeJ(), CallType.Get))
            attkaydet(Fileno, ama.amq.aej(), CallByName(projeBilgileri, ama.amq.aeK(), CallType.Get))

        End If

    End Sub


    ''' <summary>
    ''' Writes a leading count before the records, so the decrements here must stay in step with the
    ''' skip rules in the loop below.
    ''' </summary>
    Private Sub SaveEntityAttributes(ByVal obje As Entity, ByVal Fileno As Integer)

        ' A Nothing entity writes nothing, not even the marker.
        If obje Is Nothing = True Then Exit Sub

        Dim toplamatt As Integer = 0
        If obje.Attributes Is Nothing = False Then
            toplamatt = obje.Attributes.Values.Count

            ' The line-info attribute is taken off the count when it carries no data: either j
            ' factor is Nothing and both TopluYuk_P and TopluYuk_R are zero. This is the exact
            ' inverse of the kayitet test below.
            If obje.Attributes.ContainsKey(ama.amq.aEL()) Then

                Dim aktHatBilgi As New EdsHatBagliBilgi
                aktHatBilgi = obje.Attributes(ama.amq.aEL()).DefaultValue

                If (aktHatBilgi.jfaktoru_sol Is Nothing Or aktHatBilgi.jfaktoru_sag Is Nothing) _
                    And aktHatBilgi.TopluYuk_P = 0 And aktHatBilgi.TopluYuk_R = 0 Then
                    toplamatt = toplamatt - 1
                End If
            End If

            ' The ID attribute is never written, so it comes off the count whenever it is present.
            If obje.Attributes.ContainsKey(ama.amq.aek()) Then
                toplamatt = toplamatt - 1
            End If

        End If
        'toplam att. said.
        FilePut(Fileno, 772)
        ' Example: three attributes, one of them the ID and one an empty line-info, give a count
        ' of 1 and exactly one record below. When Attributes is Nothing, the count is 0 and no
        ' records follow.
        FilePut(Fileno, toplamatt)

        If toplamatt > 0 Then
            For i As Integer = 0 To obje.Attributes.Values.Count - 1
                Dim bagliatt As AttributeStructureShort = obje.Attributes.Values.ElementAtOrDefault(i)

                If bagliatt.Name <> ama.amq.aek() Then 'İD hariç diğer attributleri kaydet.
                    If bagliatt.Name <> ama.amq.aEL() Then
                        ' Name and value are UTF-8 encoded with the aEm suffix appended. The
                        ' length written is the array's upper index, one less than its byte count,
                        ' and it counts bytes, so a non-ASCII character can add more than one.
                        Dim atadi() As Byte = System.Text.Encoding.UTF8.GetBytes(bagliatt.Name & ama.amq.aEm())
                        Dim atdegeri() As Byte = System.Text.Encoding.UTF8.GetBytes(bagliatt.DefaultValue & ama.amq.aEm())
                        ' Record layout is insertion point, name length, name bytes, value length,
                        ' value bytes, then the attribute Type.
                        FilePut(Fileno, bagliatt.InsertPt)
                        FilePut(Fileno, atadi.Count - 1)
                        FilePut(Fileno, atadi)
                        FilePut(Fileno, atdegeri.Count - 1)
                        FilePut(Fileno, atdegeri)
                        FilePut(Fileno, bagliatt.Type)
                    Else
                        Dim aktHatBilgi As New EdsHatBagliBilgi
                        aktHatBilgi = bagliatt.DefaultValue

                        Dim kayitet As Boolean = False
                        ' kayitet becomes True when both j factors are set or either load value is
                        ' nonzero; otherwise the record is dropped, matching the count decrement
                        ' above.
                        If aktHatBilgi.jfaktoru_sol Is Nothing Or aktHatBilgi.jfaktoru_sag Is Nothing Then
                        Else
                            kayitet = True
                        End If

                        If aktHatBilgi.TopluYuk_P = 0 And aktHatBilgi.TopluYuk_R = 0 Then
                        Else
                            kayitet = True
                        End If

                        If kayitet = True Then


                            ' The line info is flattened into one string. Each field is preceded
                            ' by its own separator from ama.amq, in this fixed order, ending with
                            ' jrenk's X, Y and Z joined by Zn.
                            Dim aktHatBilgiAtt As String = ama.amq.ael() & aktHatBilgi.BagliDirekNo & ama.amq.aeM() & aktHatBilgi.BagliHatIDler & ama.amq.aem() & aktHatBilgi.BagliTrID & ama.amq.aeN() & aktHatBilgi.EnerjiAldigiHatID & ama.amq.aen() & aktHatBilgi.Enerjili & ama.amq.aeO() & aktHatBilgi.jfaktoru_cift & ama.amq.aeo() & aktHatBilgi.jfaktoru_gelismislik & ama.amq.aeP() & aktHatBilgi.jfaktoru_sag & ama.amq.aep() & aktHatBilgi.jfaktoru_sol & ama.amq.aeQ() & aktHatBilgi.jfaktoru_toplam & ama.amq.aeq() & aktHatBilgi.TopluYuk_diversite & ama.amq.aeR() & aktHatBilgi.TopluYuk_Faz & ama.amq.aer() & aktHatBilgi.TopluYuk_P & ama.amq.aeS() & aktHatBilgi.TopluYuk_R & ama.amq.aes() & aktHatBilgi.TopluYuk_tarifetipi & ama.amq.aeT() & aktHatBilgi.jrenk.X & ama.amq.Zn() & aktHatBilgi.jrenk.Y & ama.amq.Zn() & aktHatBilgi.jrenk.Z

                            Dim atadi() As Byte = System.Text.Encoding.UTF8.GetBytes(bagliatt.Name & ama.amq.aEm())
                            Dim atdegeri() As Byte = System.Text.Encoding.UTF8.GetBytes(aktHatBilgiAtt & ama.amq.aEm())
                            FilePut(Fileno, bagliatt.InsertPt)
                            FilePut(Fileno, atadi.Count - 1)
                            FilePut(Fileno, atadi)
                            FilePut(Fileno, atdegeri.Count - 1)
                            FilePut(Fileno, atdegeri)
                            FilePut(Fileno, bagliatt.Type)

                        End If
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes one name/value record with the same layout as SaveEntityAttributes, but with a zero
    ''' insertion point and no Type field. A Nothing value is replaced by the string from BH before
    ''' encoding.
    ''' </summary>
    Public Sub attkaydet(Fileno As Integer, adi As String, deger As Object)
        If deger Is Nothing Then deger = ama.amq.BH()
        Dim atadi() As Byte = System.Text.Encoding.UTF8.GetBytes(adi & ama.amq.aEm())
        Dim atdeger() As Byte = System.Text.Encoding.UTF8.GetBytes(deger & ama.amq.aEm())
        FilePut(Fileno, New Vector(0.0, 0.0, 0.0))
        FilePut(Fileno, atadi.Count - 1)
        FilePut(Fileno, atadi)
        FilePut(Fileno, atdeger.Count - 1)
        FilePut(Fileno, atdeger)
    End Sub

End Class
