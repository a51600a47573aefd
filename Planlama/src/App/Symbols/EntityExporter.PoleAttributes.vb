' Copies values from a DirekProp object into the named attributes of a BlockInsert, choosing which
' attributes to write by comparing GenelDirekTipi against resource strings. UpdatePoleBlock drives
' the work and writes nearly every value through SetBlockAttribute, which only overwrites keys
' that already exist and shows a message for a missing key. Because of that, it first adds any key
' that might be absent, either through AddAttributeToEntity or through a direct AddAttribute, and
' only then sets it. Attributes are value-type structures, so each change is read out of the
' dictionary, modified and written back. The code reads and writes shared state on classplanlama,
' such as KofreGuc, SonDirekPt, secilenSembolProp and the strings for the two TrafoYapiStruct
' attributes.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports Planlama

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Writes direk's values into blok's attributes. In BakimModu it may instead remove blok and
    ''' return early. After a successful write it clears direk.DirekNo and resets blok's colour.
    ''' </summary>
    Public Sub UpdatePoleBlock(direk As DirekProp, blok As BlockInsert)
        ' Only in BakimModu, this counts every INSERT entity on every layer whose TypeAlt is
        ' Direk. Layers hold entities as GCHandle pointers, so each one is turned back into its
        ' managed Entity through FromIntPtr before its type is checked.
        If DocumentHost.ActiveMainform1.BakimModu Then
            Dim direksayisi As Integer
            For Each layer As Layers In DocumentHost.ActiveDoc1.Drawing.Layers.CollectionLayerOrdered
                If layer.CollectionEntities.Count > 0 Then
                    For Each entptr In layer.CollectionEntities
                        Dim gch As GCHandle = GCHandle.FromIntPtr(entptr)
                        Dim ent As Entity = CType(gch.Target, Entity)
                        Select Case ent.Type
                            Case EntityType.INSERT
                                If CType(ent, ObjLib.BlockInsert).TypeAlt = ObjLib.EntityType.Direk Then
                                    direksayisi += 1
                                End If
                        End Select
                    Next
                End If
            Next
            ' The limit is strict. A count of 10 lets the update go on, while 11 removes blok from
            ' its own layer by handle, shows both messages and exits, leaving direk and blok's
            ' attributes unchanged.
            If direksayisi > 10 Then
                blok._Layer.CollectionEntities.Remove(blok.Handle)
                MsgBox(My.Resources.Dil.MsgDirekSayisi)
                ShowInfoMessage()
                Exit Sub
            End If
        End If

        ' When GenelDirekTipi is Nothing, no attribute is written, and the DirekNo reset and
        ' colour change at the end are skipped as well.
        If direk.GenelDirekTipi IsNot Nothing Then
            ' The string is matched against resource values in order and only the first matching
            ' case runs, so every type not named in the first two cases falls into Case Else.
            Select Case direk.GenelDirekTipi
                Case My.Resources.Dil.IpLcRepresenterDm
                    SetBlockAttribute(PrjAttName.Tipi, direk.GenelDirekTipi, blok)
                    SetBlockAttribute(PrjAttName.No, direk.DirekNo, blok)
                    SetBlockAttribute(PrjAttName.CBS_ID, direk.CBS_ID, blok)
                Case My.Resources.Dil.KpRepresenterDm
                    SetBlockAttribute(PrjAttName.Tipi, direk.GenelDirekTipi, blok)
                    SetBlockAttribute(PrjAttName.No, direk.DirekNo, blok)
                    SetBlockAttribute(PrjAttName.CBS_ID, direk.CBS_ID, blok)
                    SetBlockAttribute(PrjAttName.DirekDurumu, direk.TesisDurumu, blok)
                    SetBlockAttribute(PrjAttName.DirekCinsi, direk.DirekCinsi, blok)
                    ' The key is added before it is set because SetBlockAttribute never creates
                    ' keys; without this, a block lacking it would raise the missing-attribute
                    ' message.
                    If blok.Attributes.ContainsKey(PrjAttName.ENH_DIREK_KOFRE_GUC) = False Then
                        AddAttributeToEntity(PrjAttName.ENH_DIREK_KOFRE_GUC, classplanlama.KofreGuc, blok)
                    End If
                    SetBlockAttribute(PrjAttName.ENH_DIREK_KOFRE_GUC, classplanlama.KofreGuc, blok)
                ' This branch serves every other type. The nested checks below add extra attribute
                ' groups for particular types, and the common attributes after them are written
                ' for all types.
                Case Else
                    Dim SablonSecimTipi As Integer
                    ' When direk carries no ENH_DIREK_TIP_PROJE, the block's current value is
                    ' copied into it, so the write further down puts the same value back instead
                    ' of Nothing.
                    If direk.ENH_DIREK_TIP_PROJE Is Nothing AndAlso blok.Attributes.ContainsKey(PrjAttName.ENH_DIREK_TIP_PROJE) Then
                        direk.ENH_DIREK_TIP_PROJE = CType(blok.Attributes(PrjAttName.ENH_DIREK_TIP_PROJE).DefaultValue, String)
                    End If
                    Dim oTipProje = blok.Attributes(PrjAttName.NITELIK)
                    SablonSecimTipi = CType(blok.Attributes(PrjAttName.NITELIK).DefaultValue, Integer)
                    SetBlockAttribute(PrjAttName.Tipi, direk.GenelDirekTipi, blok)
                    If direk.GenelDirekTipi = My.Resources.Dil.AgacDm Then
                        ' TOPLU_YUK and DIVERSITE are added together, with defaults 0 and 1, and
                        ' only the presence of TOPLU_YUK is checked. Both are then overwritten
                        ' from direk.
                        If blok.Attributes.ContainsKey(PrjAttName.ENH_DIREK_TOPLU_YUK) = False Then
                            AddAttributeToEntity(PrjAttName.ENH_DIREK_TOPLU_YUK, 0, blok)
                            AddAttributeToEntity(PrjAttName.ENH_DIREK_DIVERSITE, 1, blok)
                        End If
                        SetBlockAttribute(PrjAttName.ENH_DIREK_TOPLU_YUK, direk.TrafoMuhtemelTopluYuk, blok)
                        SetBlockAttribute(PrjAttName.ENH_DIREK_DIVERSITE, direk.TrafoDiversite, blok)
                    End If
                    If direk.GenelDirekTipi = My.Resources.Dil.BetonDm Then
                        SetBlockAttribute(PrjAttName.KOLUAyAcisi, direk.AydKonsolAci, blok)
                        SetBlockAttribute(PrjAttName.ENH_DIREK_AYDINLATMA_OZEL_ACIK, direk.AydArmaturAci, blok)
                    End If
                    If direk.GenelDirekTipi = My.Resources.Dil.CelikDm Or direk.GenelDirekTipi = My.Resources.Dil.KompozitDm Then
                        ' The whole group is written only when the block already has
                        ' ENH_DIREK_TIP_PROJE. Blocks without it skip the group silently instead
                        ' of raising one message per missing key.
                        If blok.Attributes.ContainsKey(PrjAttName.ENH_DIREK_TIP_PROJE) Then
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TIP_PROJE, direk.ENH_DIREK_TIP_PROJE, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_SABLON, direk.ENH_DIREK_SABLON, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_SABLON_BOYU, direk.ENH_DIREK_SABLON_BOYU, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_SABLON_BOYU_OZEL, direk.ENH_DIREK_SABLON_BOYU_OZEL, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_FONKSIYON, direk.ENH_DIREK_FONKSIYON, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TRAVERS_TERTIP, direk.ENH_DIREK_TRAVERS_TERTIP, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TRAVERS_TIP_UST, direk.ENH_DIREK_TRAVERS_TIP_UST, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TRAVERS_TIP_ORTA, direk.ENH_DIREK_TRAVERS_TIP_ORTA, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TRAVERS_TIP_ALT, direk.ENH_DIREK_TRAVERS_TIP_ALT, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_TIP_SOL, direk.ENH_DIREK_IZOLATOR_TIP_SOL, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_TIP_ORTA, direk.ENH_DIREK_IZOLATOR_TIP_ORTA, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_TIP_SAG, direk.ENH_DIREK_IZOLATOR_TIP_SAG, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_SOL, direk.ENH_DIREK_IZOLATOR_SOL, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_ORTA, direk.ENH_DIREK_IZOLATOR_ORTA, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_IZOLATOR_SAG, direk.ENH_DIREK_IZOLATOR_SAG, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TEMEL_TIP, direk.ENH_DIREK_TEMEL_TIP, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_AYIRIM_MESAFE, direk.ENH_DIREK_AYIRIM_MESAFE, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_TRAFO_GUCU, direk.ENH_DIREK_TRAFO_GUCU, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_YERALTI_GECISI, direk.ENH_DIREK_YERALTI_GECISI, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_YERALTI_KESIT, direk.ENH_DIREK_YERALTI_KESIT, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_GEVSEK_BAG, direk.ENH_DIREK_GEVSEK_BAG, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_GEVSEK_BAG_TRV, direk.ENH_DIREK_GEVSEK_BAG_TRV, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_GEVSEK_BAG_TEPE, direk.ENH_DIREK_GEVSEK_BAG_TEPE, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_SEKSIYONER_TIP, direk.ENH_DIREK_SEKSIYONER_TIP, blok)
                            SetBlockAttribute(PrjAttName.ENH_DIREK_SEKSIYONER_YUKSEKLIK, direk.ENH_DIREK_SEKSIYONER_YUKSEKLIK, blok)
                        End If
                    End If
                    ' Stores this block's origin in shared state on classplanlama, where other
                    ' code can read it.
                    classplanlama.SonDirekPt = blok.Origin
                    SetBlockAttribute(PrjAttName.No, direk.DirekNo, blok)
                    SetBlockAttribute(PrjAttName.CBS_ID, direk.CBS_ID, blok)
                    SetBlockAttribute(PrjAttName.DirekCinsi, direk.DirekCinsi, blok)
                    SetBlockAttribute(PrjAttName.TYP_PROJE_YAZI, direk.DirekTipiAdi, blok)
                    If direk.DirekFlag.HasFlag(DirekOzellikFlag.DirekSeksiyoneri) Then
                    End If
                    SetBlockAttribute(PrjAttName.DirekDurumu, direk.TesisDurumu, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_DURUM_KODU, direk.DurumKodu, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_MULKIYETI, direk.Mulkiyet, blok)
                    ' The position is stored as one string, X, Y and Z joined by ConstDelimiter.
                    ' For example, coordinates 1, 2, 3 become "1", the delimiter, "2", the
                    ' delimiter, "3".
                    SetBlockAttribute(PrjAttName.ENH_DIREK_KONUM, direk.Koordinat.X & My.Resources.Dil.ConstDelimiter & direk.Koordinat.Y & My.Resources.Dil.ConstDelimiter & direk.Koordinat.Z, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_BOLGE, direk.Bolge, blok)
                    SetBlockAttribute(PrjAttName.NITELIK, direk.DirekFlag, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_SEKSIYONER_BOYU, direk.DirekSeksiyonerBoyu, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_POTANS_BOYU, direk.DirekPotansBoyu, blok)
                    ' This attribute is created with a default of Dil.Bos when missing, so the
                    ' SetBlockAttribute call that follows always finds the key.
                    If blok.Attributes.ContainsKey(PrjAttName.ENH_DIREK_POTANSILAVE_YUK) = False Then
                        Dim att As AttributeStructureShort = Nothing
                        att.Name = PrjAttName.ENH_DIREK_POTANSILAVE_YUK
                        att.DefaultValue = My.Resources.Dil.Bos
                        blok.AddAttribute(att)
                    End If
                    SetBlockAttribute(PrjAttName.ENH_DIREK_POTANSILAVE_YUK, direk.DirekPotansilaveyuk, blok)

                    If direk.GenelDirekTipi = My.Resources.Dil.CelikKafesDm Or direk.GenelDirekTipi = My.Resources.Dil.KompozitDm Then
                        Dim izotype = direk.DirekIzolatorType
                        ' When direk has no insulator type, one is built from the shared
                        ' IzolatorMalzCesidi and IzolatorSistipi joined by IzolSysTipiDelimiter.
                        ' It is stored back on direk, so later calls reuse it.
                        If izotype = classplanlama.Bos Then
                            Dim IzolatorType As String()
                            izotype = classplanlama.IzolatorMalzCesidi & My.Resources.Dil.IzolSysTipiDelimiter & classplanlama.IzolatorSistipi
                            IzolatorType = izotype.Split(New Char() {";"c})
                            direk.DirekIzolatorType = izotype
                        End If
                        SetBlockAttribute(PrjAttName.IzolatorTipi, direk.DirekIzolatorType, blok)
                    End If

                    If CType(blok.Attributes(PrjAttName.TrafoSecimModu).DefaultValue, Integer) = 1 Then

                    End If

                    ' Only these four types get the Trafo attribute group.
                    If direk.GenelDirekTipi = My.Resources.Dil.KompozitDm Or direk.GenelDirekTipi = My.Resources.Dil.MrtDm _
                            Or direk.GenelDirekTipi = My.Resources.Dil.BetonKoseDm Or direk.GenelDirekTipi = My.Resources.Dil.AgacKoseDm Then
                        ' When TrafoAdi is missing, Trafolar.DirekEkleTrafo receives the block
                        ' before any Trafo value is written. The writes below still go through
                        ' SetBlockAttribute, so a key that is still absent produces a message
                        ' rather than an entry.
                        If blok.Attributes.ContainsKey(PrjAttName.TrafoAdi) = False Then
                            DocumentHost.ActiveMainform1.Trafolar.DirekEkleTrafo(blok)
                        End If
                        SetBlockAttribute(PrjAttName.TrafoAdi, direk.TrafoAdi, blok)
                        SetBlockAttribute(PrjAttName.TrafoCBSKodu, direk.TrafoCBSKodu, blok)
                        SetBlockAttribute(PrjAttName.TrafoTesisDurumu, direk.TrafoTesisDurumu, blok)
                        SetBlockAttribute(PrjAttName.TrafoGucu, direk.TrafoGucu, blok)
                        SetBlockAttribute(PrjAttName.TrafoCinsi, direk.TrafoCinsi, blok)
                        SetBlockAttribute(PrjAttName.TrafoBaglantiGrubu, direk.TrafoBaglantiGrubu, blok)
                        SetBlockAttribute(PrjAttName.TrafoSargiTipi, direk.TrafoSargiTipi, blok)
                        SetBlockAttribute(PrjAttName.TrafoUk, direk.TrafoUk, blok)
                        SetBlockAttribute(PrjAttName.TrafoUkr, direk.TrafoUkr, blok)
                        SetBlockAttribute(PrjAttName.TrafoPk, direk.TrafoPk, blok)
                        SetBlockAttribute(PrjAttName.TrafoBagliYukToplami, direk.TrafoBagliYukToplami, blok)
                        SetBlockAttribute(PrjAttName.TrafoMuhtemelTopluYuk, direk.TrafoMuhtemelTopluYuk, blok)
                        SetBlockAttribute(PrjAttName.TrafoCosq, direk.TrafoCosq, blok)
                        SetBlockAttribute(PrjAttName.Diversite, direk.TrafoDiversite, blok)
                        SetBlockAttribute(PrjAttName.TrafoGerilim1, direk.TrafoGerilim1, blok)
                        SetBlockAttribute(PrjAttName.TrafoGerilim2, direk.TrafoGerilim2, blok)
                        SetBlockAttribute(PrjAttName.TrafoKullanimYili, direk.TrafoimalYili, blok)
                        ' TrafoSokakCikisi is created with a default of False before being set
                        ' from direk.
                        If blok.Attributes.ContainsKey(PrjAttName.TrafoSokakCikisi) = False Then
                            AddAttributeToEntity(PrjAttName.TrafoSokakCikisi, False, blok)
                        End If
                        SetBlockAttribute(PrjAttName.TrafoSokakCikisi, direk.TrafoSokakCikisi, blok)

                        ' Both KISA_DEVRE keys are created when absent, with defaults Bos and 0,
                        ' so the two writes after them find their keys.
                        If blok.Attributes.ContainsKey(PrjAttName.KISA_DEVRE_AKIM_TIP) = False Then
                            Dim att As AttributeStructureShort = Nothing
                            att.Name = PrjAttName.KISA_DEVRE_AKIM_TIP
                            att.DefaultValue = classplanlama.Bos
                            blok.AddAttribute(att)
                        End If

                        If blok.Attributes.ContainsKey(PrjAttName.KISA_DEVRE_AKIM_GUC) = False Then
                            Dim att As AttributeStructureShort = Nothing
                            att.Name = PrjAttName.KISA_DEVRE_AKIM_GUC
                            att.DefaultValue = 0
                            blok.AddAttribute(att)
                        End If
                        SetBlockAttribute(PrjAttName.KISA_DEVRE_AKIM_TIP, direk.KisaDevreBarasi, blok)
                        SetBlockAttribute(PrjAttName.KISA_DEVRE_AKIM_GUC, direk.KisaDevreGucu, blok)

                        ' The two TrafoYapiStruct attributes are updated from shared classplanlama
                        ' strings only when present, and directly rather than through
                        ' SetBlockAttribute, so a missing key produces no message.
                        If blok.Attributes.ContainsKey(PrjAttName.TrafoYapiStruct_Ana) Then
                            Dim att As AttributeStructureShort = blok.Attributes(PrjAttName.TrafoYapiStruct_Ana)
                            att.DefaultValue = classplanlama.trafo_salt_str_ana
                            blok.Attributes(PrjAttName.TrafoYapiStruct_Ana) = att
                        End If

                        If blok.Attributes.ContainsKey(PrjAttName.TrafoYapiStruct) Then
                            Dim att As AttributeStructureShort = blok.Attributes(PrjAttName.TrafoYapiStruct)
                            att.DefaultValue = classplanlama.trafo_salt_str
                            blok.Attributes(PrjAttName.TrafoYapiStruct) = att
                        End If
                    End If

                    ' For these five types, a block lacking TrafoYapiStruct_Ana gets both
                    ' structure keys with Bos defaults. For KompozitDm, MrtDm and BetonKoseDm this
                    ' runs after the update above, so a block that had no keys ends with Bos
                    ' rather than the shared strings.
                    If direk.GenelDirekTipi = My.Resources.Dil.KompozitDm Or direk.GenelDirekTipi = My.Resources.Dil.MrtDm Or direk.GenelDirekTipi = My.Resources.Dil.BetonHatDm Or direk.GenelDirekTipi = My.Resources.Dil.AgacHatDm Or direk.GenelDirekTipi = My.Resources.Dil.BetonKoseDm Then
                        If blok.Attributes.ContainsKey(PrjAttName.TrafoYapiStruct_Ana) = False Then
                            Dim att As AttributeStructureShort = Nothing
                            att.Name = PrjAttName.TrafoYapiStruct_Ana
                            Dim str As String = classplanlama.Bos
                            str = classplanlama.Bos
                            att.DefaultValue = str
                            blok.AddAttribute(att)
                            att = Nothing
                            att.Name = PrjAttName.TrafoYapiStruct
                            att.DefaultValue = classplanlama.Bos
                            blok.AddAttribute(att)
                        End If
                    End If

                    ' Entries of MalzemePozList are joined with no separator. For example, "A" and
                    ' "B" give Bos followed by "AB".
                    Dim MalzemePozStr$ = classplanlama.Bos
                    If direk.MalzemePozList IsNot Nothing Then
                        For Each pozstr In direk.MalzemePozList
                            MalzemePozStr += pozstr
                        Next
                    End If
                    SetBlockAttribute(PrjAttName.Pozlar, MalzemePozStr, blok)

                    ' Unlike the list above, each entry of DirekTopluYukProfili is followed by
                    ' ConstDelimiter. For example, "x" and "y" give "x", the delimiter, "y", the
                    ' delimiter, with a trailing delimiter.
                    Dim DirektenBeslenenTgmStr$ = classplanlama.Bos
                    If direk.MalzemePozList IsNot Nothing Then
                        For Each TgmStr In direk.DirekTopluYukProfili
                            DirektenBeslenenTgmStr = DirektenBeslenenTgmStr & TgmStr & My.Resources.Dil.ConstDelimiter
                        Next
                    End If
                    SetBlockAttribute(PrjAttName.DirektenBeslenenTgmStr, DirektenBeslenenTgmStr, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_EKSTRAKABLOPAYI, direk.DirekEkstraKabloPayi, blok)
                    ' This changes the flag on classplanlama.secilenSembolProp, not on direk.
                    ' DirekFlag was already written to NITELIK earlier, so the change does not
                    ' reach this block's attributes.
                    SetPoleFlag(DirekOzellikFlag.EkstraKabloKilitlendi, direk.DirekEkstraKabloPayiKilit)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_MEKANIK_TEPE_KUVVETI, direk.DirekTepeKuvveti, blok)
                    SetBlockAttribute(PrjAttName.ENH_DIREK_Z_CERKUVVETI, direk.DirekCerKuvvetleri, blok)
            End Select
            ' This runs after any case has written its attributes. It clears direk.DirekNo to Bos
            ' and gives blok a new AciColor built from 256.
            direk.DirekNo = classplanlama.Bos
            blok._Color = New AciColor(256)
        End If
    End Sub

    ''' <summary>
    ''' Sets or clears one bit of the shared secilenSembolProp.DirekFlag. The bit is added when
    ''' secilen is True and subtracted when it is False.
    ''' </summary>
    Public Sub SetPoleFlag(DirekFlag As DirekOzellikFlag, secilen As Boolean)

        ' The constant lets the Boolean Select Case read as two branches: True sets the flag, and
        ' anything else clears it.
        Const durum_guncelle As Boolean = True
        Select Case secilen
            Case durum_guncelle
                ' HasFlag is checked first because plain addition and subtraction only behave as
                ' bit set and clear when the bit state is known. For example, adding 4 to a value
                ' that already contains 4 would carry into the bit for 8.
                If classplanlama.secilenSembolProp.DirekFlag.HasFlag(DirekFlag) = False Then
                    classplanlama.secilenSembolProp.DirekFlag += DirekFlag
                End If
            Case Else
                If classplanlama.secilenSembolProp.DirekFlag.HasFlag(DirekFlag) Then
                    classplanlama.secilenSembolProp.DirekFlag -= DirekFlag
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the DefaultValue of an existing attribute. The structure is copied out, changed and
    ''' stored back, because changing the copy alone would leave the dictionary unchanged. A missing
    ''' key is never created; the user sees a message naming kod instead.
    ''' </summary>
    Public Sub SetBlockAttribute(kod As String, kod_deger As String, blk As BlockInsert)
        If blk.Attributes.ContainsKey(kod) Then
            Dim att As AttributeStructureShort = blk.Attributes(kod)
            att.DefaultValue = kod_deger
            blk.Attributes(kod) = att
        Else
            MsgBox(My.Resources.Dil.ProjedeEksikSembol & kod & My.Resources.Dil.ProjeAttribute)
        End If
    End Sub

    ''' <summary>
    ''' Builds a new attribute structure with the given name and value, and adds it through a
    ''' late-bound AddAttribute call on blk. It does not check for duplicates, so callers test
    ''' ContainsKey first.
    ''' </summary>
    Public Sub AddAttributeToEntity(kod As String, kod_deger As Object, blk As Object)
        Dim att5 As AttributeStructureShort = Nothing
        att5.Name = kod
        att5.DefaultValue = kod_deger
        blk.AddAttribute(att5)
    End Sub

    ''' <summary>
    ''' Read-modify-write of one attribute's value through late binding on blk. Unlike
    ''' SetBlockAttribute, it neither checks that the key exists nor shows a message, and it accepts
    ''' any object as the value.
    ''' </summary>
    Public Sub UpdateAttributeValue(kod_key As String, kod_deger As Object, blk As Object)
        Dim att5 As AttributeStructureShort = blk.Attributes.Item(kod_key)
        att5.DefaultValue = kod_deger
        blk.Attributes.Item(kod_key) = att5

    End Sub

End Module
End Namespace
