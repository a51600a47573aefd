' Creates a new symbol BlockInsert next to this insert and fills in its attributes. The position
' comes first: plate symbols get a fixed offset chosen by the quarter index in rotatevec.X, and
' other symbols get a one-unit diagonal nudge away from any insert they would sit on. Next come
' the calculation type and the target layer, taken from Pw1 UI state, this insert's Islem
' attribute and markers in the symbol and layer names, with later rules overriding earlier ones.
' The new insert gets four attributes and a block-table entry whose name follows the final
' calculation type. For plate names it also builds a label and may seed the shared
' Pw1.DirekTabloListesi, whose rows then feed the records that are joined into EntityInfoString
' and stored on the new insert.
Partial Public Class BlockInsert
    Inherits Entity

#Region "PDMS SEmbol Ekleme"
    'Direk

    Public Sub direk_topraklama__sembol_ekle(ByVal origin1 As Vector, ByVal rotatevec As Vector, ByVal sembolad As String, ByVal ID_UNIQ As String, color1 As AciColor, ByVal direk_tip_adi As String)
        ' A new Random is created on every call; below it only ever yields -1 or 0, because the
        ' upper bound of Next is exclusive.
        Dim rnd As New Random
        Dim _ScaleVec As Vector
        Dim HesaplaTipi1 As HesaplaTipi
        Dim layer1 As Layers
        Dim ins As BlockInsert
        Dim attr As AttributeStructureShort
        Dim _UniqId As Integer

        'deplasman
        If sembolad.Contains(InstallEnginApp.TopraklamaPlakasi) Then

            ' rotatevec.X is used as a quarter index 0 to 3 that picks which side of this insert's
            ' origin the plate goes, 6 units away. Any other value keeps the origin1 the caller
            ' passed, but that point still goes through the overlap scan.
            Select Case rotatevec.X
                Case 0
                    origin1 = Me.Origin + New Vector(0, 6, 0)
                Case 1
                    origin1 = Me.Origin + New Vector(-6, 0, 0)
                Case 2
                    origin1 = Me.Origin + New Vector(0, -6, 0)
                Case 3
                    origin1 = Me.Origin + New Vector(6, 0, 0)
            End Select
            ' Every layer's entities are kept as GCHandle pointers, so each one is turned back
            ' into its Entity through FromIntPtr and Target.
            For Each LayerX As Layers In Class1.ActiveDoc1.Layers.CollectionLayers.Values
                For Each ptrx In LayerX.CollectionEntities
                    Dim hd1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ptrx)
                    Dim entx = DirectCast(hd1.Target, Entity)
                    If entx.Type = ObjectType.BLOCK_INSERT Then
                        ' Only X and Y are tested, as single-precision values. origin1 is moved
                        ' inside the loop, so each later insert is tested against the shifted
                        ' point, and a point covered by several inserts is shifted once per
                        ' covering insert: with index 0 and two covering inserts it moves 10 units
                        ' along -X.
                        If DirectCast(entx, BlockInsert).BOundingBox.Contains(New System.Drawing.PointF(CSng(origin1.X), CSng(origin1.Y))) Then
                            Select Case rotatevec.X
                                Case 0
                                    origin1 += New Vector(-5, 0, 0)
                                Case 1
                                    origin1 += New Vector(0, -5, 0)
                                Case 2
                                    origin1 += New Vector(-5, 0, 0)
                                Case 3
                                    origin1 += New Vector(0, -5, 0)
                            End Select
                        End If
                    End If
                Next
            Next
        Else
            ' For symbols that are not plates, the scan looks for any insert, other than those
            ' typed TopraklamaAcikKutu, whose origin lies within 1 unit of the requested point.
            For Each LayerX As Layers In Class1.ActiveDoc1.Layers.CollectionLayers.Values
                For Each ptrx In LayerX.CollectionEntities
                    Dim hd1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ptrx)
                    Dim entx = DirectCast(hd1.Target, Entity)
                    If entx.Type = ObjectType.BLOCK_INSERT Then
                        If entx.TypeAlt <> EntityType.TopraklamaAcikKutu Then
                            Dim cnt As BlockInsert = DirectCast(entx, BlockInsert)
                            Dim dst As Vector = cnt.Origin - origin1
                            If dst.Lenght < 1 Then
                                ' Next(-1, 1) returns -1 or 0, so rx ends up as -1 or +1 and sets
                                ' the sign of the whole offset.
                                Dim rx As Double = rnd.Next(-1, 1)
                                If rx < 0 Then
                                    rx = -1
                                Else
                                    rx = 1
                                End If
                                ' X and Y also start as -1 or 0. If both are 0, the loop draws
                                ' until X is -1, and any remaining 0 becomes 1. Each component is
                                ' therefore ±1: for example rx=-1, X=-1, Y=0 gives Y=1 and an
                                ' offset of (1,-1,0).
                                Dim X As Double = Math.Ceiling(rnd.Next(-1, 1))
                                Dim Y As Double = Math.Ceiling(rnd.Next(-1, 1))
                                If X = 0 And Y = 0 Then
                                    Do
                                        X = rnd.Next(-1, 1)
                                    Loop Until X <> 0
                                    X = Math.Ceiling(X)
                                End If
                                If X = 0 Then X = 1
                                If Y = 0 Then Y = 1
                                ' The new point is measured from the clashing insert's origin, not
                                ' from the requested point, so it ends up diagonally one unit from
                                ' that insert.
                                origin1 = cnt.Origin + rx * New Vector(X * 1, Y * 1, 0)
                                ' Exit For leaves only the entity loop of the current layer.
                                ' Inserts on later layers are still checked and can move the point
                                ' again.
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        End If


        ' rotatevec is passed unchanged as the third constructor argument, except for plate names,
        ' which get a zero vector there.
        _ScaleVec = rotatevec
        If sembolad.Contains(InstallEnginApp.TopraklamaPlakasi) Then
            _ScaleVec = New Vector(0, 0, 0)
        End If
        ' The color1 argument is overwritten here, so every insert and its label are built from
        ' ACI index 0 whatever the caller passed.
        color1 = New AciColor(CShort(0))
        HesaplaTipi1 = HesaplaTipi.MalzemeMontaj
        ' -1000 on DOUBLECLICKSembolType acts as the "nothing set" value. Only when it is
        ' something else can the three exact symbol names take their type from Pw1.
        If Class1.ActiveMainform1.Pw1.DOUBLECLICKSembolType <> -1000 Then
            If sembolad = InstallEnginApp.DirekKaydirmaNoktasi Then
                HesaplaTipi1 = Class1.ActiveMainform1.Pw1.DOUBLECLICKSembolType
            End If
            If sembolad = InstallEnginApp.DirekMontajAciklamasi20tk Then
                HesaplaTipi1 = Class1.ActiveMainform1.Pw1.DOUBLECLICKSembolTypeTk
            End If
            If sembolad = InstallEnginApp.DirekMontajAciklamasi20 Then
                HesaplaTipi1 = Class1.ActiveMainform1.Pw1.DOUBLECLICKSembolType20
            End If
        End If
        ' An Islem attribute already on this insert overrides the type chosen from Pw1.
        If Attributes.ContainsKey(ColumnNames.Islem) = True Then
            HesaplaTipi1 = CType(Attributes(ColumnNames.Islem).DefaultValue, HesaplaTipi)
        End If
        layer1 = Me._Layer
        ' The name markers below override both earlier choices. Only the first matching branch
        ' runs, so the order of these tests decides the outcome when a name carries more than one
        ' marker.
        If sembolad.Contains(InstallEnginApp.eskiYapilacaklar) Or layer1.Name.Contains(InstallEnginApp.eskiYapilacaklar_Katmani) Then
            If layer1.Name.Contains(InstallEnginApp.yeniyapilacaklar) Then
                ' The old-work layer is looked up only when the current layer name carries the
                ' new-work marker; otherwise this insert's own layer is kept.
                layer1 = Class1.ActiveDoc1.Layers.CollectionLayers.Item(layer1.Name.Replace(InstallEnginApp.yeniyapilacaklar, InstallEnginApp.eskiYapilacaklar))
            End If
            HesaplaTipi1 = HesaplaTipi.Mevcut
        ElseIf sembolad.Contains(InstallEnginApp.DemontajdanMontaj) Then
            layer1 = Class1.ActiveDoc1.Layers.CollectionLayers.Item(layer1.Name.Replace(InstallEnginApp.yeniyapilacaklar, InstallEnginApp.DemontajdanMontaj))
            HesaplaTipi1 = HesaplaTipi.DemontajdanMontaj
        ElseIf sembolad.Contains(InstallEnginApp.Demontaj) Then
            layer1 = Class1.ActiveDoc1.Layers.CollectionLayers.Item(layer1.Name.Replace(InstallEnginApp.yeniyapilacaklar, InstallEnginApp.Demontaj))
            HesaplaTipi1 = HesaplaTipi.Demontaj
            ' For this branch the symbol name is rewritten to the eskiYapilacaklar marker as well
            ' as the layer, so the block lookup below uses that form.
            sembolad = sembolad.Replace(InstallEnginApp.Demontaj, InstallEnginApp.eskiYapilacaklar)
        ElseIf sembolad.Contains(InstallEnginApp.yeniyapilacaklar) Then
            ' Each of the three other markers in the layer name is mapped back to
            ' yeniyapilacaklar, so a new-work symbol lands on the matching new-work layer wherever
            ' this insert sits.
            Dim yeniKatmanAdi As String = layer1.Name.Replace(InstallEnginApp.eskiYapilacaklar, InstallEnginApp.yeniyapilacaklar).Replace(InstallEnginApp.DemontajdanMontaj, InstallEnginApp.yeniyapilacaklar).Replace(InstallEnginApp.Demontaj, InstallEnginApp.yeniyapilacaklar)
            layer1 = Class1.ActiveDoc1.Layers.CollectionLayers.Item(yeniKatmanAdi)
            HesaplaTipi1 = HesaplaTipi.MalzemeMontaj
            sembolad = sembolad.Replace(InstallEnginApp.Demontaj, InstallEnginApp.yeniyapilacaklar).Replace(InstallEnginApp.DemontajdanMontaj, InstallEnginApp.yeniyapilacaklar).Replace(InstallEnginApp.eskiYapilacaklar, InstallEnginApp.yeniyapilacaklar)
        End If
        Dim _Scale As Double = Class1.ActiveMainform1.Pw1.SembolScale
        ' X and Y are scaled by the shared SembolScale while Z stays 1. The new insert keeps this
        ' insert's line type and takes its layer weight.
        ins = New BlockInsert(origin1, New Vector(1 * _Scale, 1 * _Scale, 1), _ScaleVec, sembolad, Class1.GetGlID, layer1, color1, MyLineType, LineWeight.ByLayer)
        ' Resetting attr to Nothing clears every field of the structure, so nothing from the
        ' previous attribute carries over into the next AddAttribute call.
        attr = Nothing
        attr.Name = ColumnNames.ID_UNIQ
        attr.DefaultValue = ID_UNIQ
        ins.AddAttribute(attr)
        ' This id is stored on the insert as SemboliliskiID and later copied to the label's
        ' Uniqid, which ties the two together.
        _UniqId = Class1.GetUniqID()
        attr = Nothing
        attr.Name = ColumnNames.SemboliliskiID
        attr.DefaultValue = _UniqId
        ins.AddAttribute(attr)
        attr = Nothing
        attr.Name = ColumnNames.Islem
        attr.DefaultValue = HesaplaTipi1
        ins.AddAttribute(attr)
        attr = Nothing
        attr.Name = ColumnNames.EntityInfoString
        ' EntityInfoString starts as String4Lines here and is replaced at the end of the method
        ' with the assembled records.
        attr.DefaultValue = InstallEnginApp.String4Lines
        ins.AddAttribute(attr)
        ins.TypeAlt = EntityType.DirekMontaj
        ins.BBoxupdate()
        ins.regen()
        ' The name is switched to the new-work marker when the type's numeric value is 0 and to
        ' the old-work marker otherwise. The later Contains tests and the block lookup all use
        ' this rewritten name.
        If HesaplaTipi1 = 0 Then
            sembolad = sembolad.Replace(InstallEnginApp.eskiYapilacaklar, InstallEnginApp.yeniyapilacaklar)
        Else
            sembolad = sembolad.Replace(InstallEnginApp.yeniyapilacaklar, InstallEnginApp.eskiYapilacaklar)
        End If

        ' If no block of that name exists, the insert keeps the name it was built with and no
        ' blok1 is bound.
        If Class1.ActiveDoc1.BlockTable.ContainsKey(sembolad) Then
            ins.BlockName = sembolad
            ins.blok1 = Class1.ActiveDoc1.BlockTable.Item(sembolad)
        End If
        Dim EntityInfoString As String = InstallEnginApp.String4Lines
        If sembolad.Contains(InstallEnginApp.TopraklamaPlakasi) Then
            With Me
                ' If this insert has no EntityInfoString attribute, the method returns here. The
                ' new insert then keeps String4Lines, and none of the later records are built.
                If Not .Attributes.ContainsKey(ColumnNames.EntityInfoString) Then Exit Sub

                ' The label height is half the shared text scale, using the document's signboard
                ' text style and the line type named by CizgiTipiAdi.
                Dim averYukseklikScale As Double = Class1.ActiveMainform1.Pw1.YaziScale * 0.5
                Dim textstyle As TextStylesInfo = Class1.ActiveDoc1.TextStyleTable.GetTextStyle(Class1.ActiveDoc1.TextStylesInfoLevha)
                Dim colrx As Object = Class1.ActiveDoc1.LineTypes.Item(InstallEnginApp.CizgiTipiAdi)
                Dim presit As Vector = ins.Origin
                Dim dondvc As Vector = New Vector(1, 0, 0)
                Dim EntityInfoOBJ As String = .Attributes(ColumnNames.EntityInfoString).DefaultValue

                If EntityInfoOBJ.Contains(InstallEnginApp.eklebolst) = True Then
                    Dim satsta() As String = EntityInfoOBJ.Split(CType("|", Char))
                End If
                ' rotatevec.Z is converted to its string form; with the dony marker removed and
                ' trimmed, it becomes the default label text.
                Dim SanD As String = rotatevec.Z
                Dim vsSANd As String = SanD.Replace(InstallEnginApp.dony, InstallEnginApp.String4Lines).Trim
                ' For connection-box names the label value instead comes from the registry through
                ' GetSetting, under key "A" plus Z, defaulting to 80. For example, Z=150 with
                ' nothing stored gives the text "80".
                If sembolad.Contains(InstallEnginApp.sastabaglantikutusuBlokName) Then
                    SanD = "A" + SanD
                    vsSANd = CInt(GetSetting(InstallEnginApp.MainProperyGridName, InstallEnginApp.sastabaglantikutusuAyarAdi, SanD, 80))
                End If
                ' An empty value or the oncesonracalinackik marker is replaced by
                ' oncesonraygiriplanan.
                If vsSANd = InstallEnginApp.String4Lines Or vsSANd = InstallEnginApp.oncesonracalinackik Then
                    vsSANd = InstallEnginApp.oncesonraygiriplanan
                End If
                Dim textsanM As New TextObj(New Vector(0, 0, 0), EntityType.DirekMontaj, Class1.GetGlID, ins._Layer, color1,
                                            CType(colrx, CizgiTipi), LineWeight.ByLayer, textstyle, CSng(averYukseklikScale), vsSANd, New Vector(0, 0, 0), False)
                ' The bounding box must be updated before the Origin line so that Width and Height
                ' reflect the text.
                textsanM.BBoxupdate()
                ' The text is centred on the new insert's origin by moving back half its width
                ' along X; a width of 10 shifts it 5 units. It is then offset by three text
                ' heights along the negated cross product of X and Z.
                textsanM.Origin = presit - dondvc * textsanM.BOundingBox.Width / 2 - 3 * dondvc.crossProduct(dondvc, New Vector(0, 0, 1)) * -1 * textsanM.BOundingBox.Height
                textsanM.Uniqid = _UniqId
                textsanM.EtiketTipi = EtiketType.ArmGucu
                textsanM.textStr = vsSANd & InstallEnginApp.OncesonrayetikettHesapla
                textsanM.TypeAlt = EntityType.DirekMontaj
                If sembolad.Contains(InstallEnginApp.eskiYapilacaklar) Then
                    ' Old-work labels use ACI 30. Others use a true color whose components are
                    ' given as fractions, here 0, 1 and 1.
                    textsanM._Color = New AciColor(CShort(30))
                Else
                    textsanM._Color = New AciColor(0 / 255, 255 / 255, 255 / 255)
                End If
                textsanM.BBoxupdate()
                textsanM.regen()
                ' The table list on Pw1 is shared between calls and is filled only when empty, so
                ' the first plate placed decides the rows that later plates read.
                If Class1.ActiveMainform1.Pw1.DirekTabloListesi.Count = 0 Then
                    With Class1.ActiveMainform1.Pw1
                        Dim tabloBaslik As String = InstallEnginApp.String4Lines
                        Dim tabloAciklama As String = sembolad
                        Dim tabloDegeri As Double
                        ' rotatevec.Z chooses the header and description for 70, 100, 150, 250 and
                        ' 400. Other values leave the header as String4Lines and the description
                        ' as the symbol name.
                        Select Case rotatevec.Z
                            Case 70
                                tabloBaslik = InstallEnginApp.Tablo70Baslik
                                tabloAciklama = InstallEnginApp.Tablo70Aciklama
                            Case 100
                                tabloBaslik = InstallEnginApp.Tablo100Baslik
                                tabloAciklama = InstallEnginApp.Tablo100Aciklama
                            Case 150
                                tabloBaslik = InstallEnginApp.Tablo150Baslik
                                tabloAciklama = InstallEnginApp.Tablo150Aciklama
                            Case 250
                                tabloBaslik = InstallEnginApp.Tablo250Baslik
                                tabloAciklama = InstallEnginApp.Tablo250Aciklama
                            Case 400
                                tabloBaslik = InstallEnginApp.Tablo400Baslik
                                tabloAciklama = InstallEnginApp.Tablo400Aciklama
                        End Select
                        tabloDegeri = CDbl(InstallEnginApp.TabloVarsayilanDeger)
                        ' Each row is made of fields joined by eklebolst, while the parsing below
                        ' splits on "|". The rows read back therefore rely on those separators
                        ' producing "|"-delimited fields.
                        .DirekTabloListesi.Add(tabloBaslik & InstallEnginApp.eklebolst & tabloAciklama & InstallEnginApp.eklebolst & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                        ' A second row is added only when the header contains the first or second
                        ' key and equals one of the listed headers, which makes the list longer
                        ' than one row.
                        If tabloBaslik.Contains(InstallEnginApp.TabloBaslikAnahtar1) Then
                            Select Case tabloBaslik
                                Case InstallEnginApp.Tablo70Baslik
                                    .DirekTabloListesi.Add(InstallEnginApp.Tablo70EkSatir & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.Tablo100Baslik
                                    .DirekTabloListesi.Add(InstallEnginApp.Tablo100EkSatir & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.Tablo150Baslik
                                    .DirekTabloListesi.Add(InstallEnginApp.Tablo150EkSatir & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.Tablo250Baslik
                                    .DirekTabloListesi.Add(InstallEnginApp.Tablo250EkSatir & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.Tablo400Baslik
                                    .DirekTabloListesi.Add(InstallEnginApp.Tablo400EkSatir & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                            End Select
                        End If
                        If tabloBaslik.Contains(InstallEnginApp.TabloBaslikAnahtar2) Then
                            Select Case tabloBaslik
                                Case InstallEnginApp.TabloBaslikA
                                    .DirekTabloListesi.Add(InstallEnginApp.TabloEkSatirA & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.TabloBaslikB
                                    .DirekTabloListesi.Add(InstallEnginApp.TabloEkSatirB & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                                Case InstallEnginApp.TabloBaslikC
                                    .DirekTabloListesi.Add(InstallEnginApp.TabloEkSatirC & tabloDegeri & InstallEnginApp.eklebolst & InstallEnginApp.String4Lines)
                            End Select
                        End If
                    End With
                End If
                ' The list always holds at least the row added above, so Item(0) exists here.
                Dim tabloSatiri As String = Class1.ActiveMainform1.Pw1.DirekTabloListesi.Item(0)
                If Class1.ActiveMainform1.Pw1.DirekTabloListesi.Count > 1 Then
                    ' With more than one row, EntityInfoString opens with a record built from
                    ' fields 0 and 1 of the first row, and the second row becomes the one parsed
                    ' for sizes.
                    EntityInfoString = InstallEnginApp.TabloOnEk & tabloSatiri.Split(CType("|", Char))(0) & InstallEnginApp.TabloAra & tabloSatiri.Split(CType("|", Char))(1) & InstallEnginApp.TabloSon & HesaplaTipi1 & InstallEnginApp.eklebolst
                    tabloSatiri = Class1.ActiveMainform1.Pw1.DirekTabloListesi.Item(1)
                End If
                Dim SectonDataCurrentFirst As Integer = 0
                Dim SectonDataCurrentSecond As Double = 0
                If tabloSatiri.Contains(InstallEnginApp.eklebolst) Then
                    If sembolad.Contains(InstallEnginApp.sastabaglantikutusuBlokName) = False Then
                        ' For other symbols, the first space-separated token of field 1 is taken
                        ' as the size, and only if it is numeric; otherwise the size stays 0.
                        If IsNumeric(tabloSatiri.Split(CType("|", Char))(1).Split(CType(" ", Char))(0)) Then SectonDataCurrentFirst = CInt(tabloSatiri.Split(CType("|", Char))(1).Split(CType(" ", Char))(0))
                    Else
                        ' For connection boxes, field 1 is split at "(". The first token after it
                        ' is the Double value and the third space token before it is the integer
                        ' index, so "a b 9 (2.5 x" gives 9 and 2.5.
                        SectonDataCurrentSecond = CDbl(tabloSatiri.Split(CType("|", Char))(1).Split(CType("(", Char))(1).Split(CType(" ", Char))(0))
                        SectonDataCurrentFirst = CInt(tabloSatiri.Split(CType("|", Char))(1).Split(CType("(", Char))(0).Split(CType(" ", Char))(2))
                    End If
                End If
                ' Only the first matching name family adds records. A size outside the listed
                ' cases adds nothing.
                If sembolad.Contains(InstallEnginApp.DirekTipi) Then
                    Select Case SectonDataCurrentFirst
                        Case 50
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST50ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 70
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST70ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 100
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST100ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 150
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST150ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 250
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST250ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 400
                            EntityInfoString = EntityInfoString & InstallEnginApp.ST400ModdTwin & HesaplaTipi1 & InstallEnginApp.eklebolst
                    End Select

                ElseIf sembolad.Contains(InstallEnginApp.Sastabaglantikutusu2Nonmeyve) = True Then
                    Select Case SectonDataCurrentFirst
                        Case 125
                            EntityInfoString = EntityInfoString & InstallEnginApp.eklebolendilimNX125Modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 250
                            EntityInfoString = EntityInfoString & InstallEnginApp.eklebolendilimNX250Modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 400
                            EntityInfoString = EntityInfoString & InstallEnginApp.eklebolendilimNX400Modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                    End Select
                ElseIf sembolad.Contains(InstallEnginApp.sastabaglantikutusuBlokName) Then
                    If SectonDataCurrentSecond = 0 Then
                        ' When the row gave no value, one is read from the registry keyed by the
                        ' index, defaulting to 0. The label text is then redrawn with that value.
                        SectonDataCurrentSecond = CDbl(GetSetting(InstallEnginApp.MainProperyGridName, InstallEnginApp.sastabaglantikutusuAyarAdi, CType(SectonDataCurrentFirst, String), CType(0, String)))
                    End If
                    textsanM.textStr = SectonDataCurrentSecond & InstallEnginApp.OncesonrayetikettHesapla
                    textsanM.regen()
                    ' The index is mapped to a group with a position inside it: 1-3 stays as is,
                    ' 4-7 subtracts 3, 8-11 subtracts 7, 12-14 subtracts 11 and 15 subtracts 14,
                    ' so 9 gives the ast250mod group at position 2. Subtraction binds tighter than
                    ' &, so it is computed before concatenation.
                    Select Case SectonDataCurrentFirst
                        Case 1, 2, 3
                            EntityInfoString = EntityInfoString & InstallEnginApp.ast70mod & SectonDataCurrentFirst & InstallEnginApp.eklebolKesiti & SectonDataCurrentFirst & InstallEnginApp.SastaBaglantikutusu & SectonDataCurrentSecond & InstallEnginApp.sxmmN2modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 4, 5, 6, 7
                            EntityInfoString = EntityInfoString & InstallEnginApp.ast150mod & SectonDataCurrentFirst - 3 & InstallEnginApp.eklebolKesiti & SectonDataCurrentFirst & InstallEnginApp.SastaBaglantikutusu & SectonDataCurrentSecond & InstallEnginApp.sxmmN2modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 8, 9, 10, 11
                            EntityInfoString = EntityInfoString & InstallEnginApp.ast250mod & SectonDataCurrentFirst - 7 & InstallEnginApp.eklebolKesiti & SectonDataCurrentFirst & InstallEnginApp.SastaBaglantikutusu & SectonDataCurrentSecond & InstallEnginApp.sxmmN2modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 12, 13, 14
                            EntityInfoString = EntityInfoString & InstallEnginApp.ast400mod & SectonDataCurrentFirst - 11 & InstallEnginApp.eklebolKesiti & SectonDataCurrentFirst & InstallEnginApp.SastaBaglantikutusu & SectonDataCurrentSecond & InstallEnginApp.sxmmN2modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                        Case 15
                            EntityInfoString = EntityInfoString & InstallEnginApp.ast2modd & SectonDataCurrentFirst - 14 & InstallEnginApp.eklebolKesiti & SectonDataCurrentFirst & InstallEnginApp.SastaBaglantikutusu & SectonDataCurrentSecond & InstallEnginApp.sxmmN2modd & HesaplaTipi1 & InstallEnginApp.eklebolst
                    End Select
                End If
            End With
        End If

        ' Each record below is made of five fields joined by eklebolendilim and ends with
        ' eklebolst. These three tests are separate Ifs, so a name containing several markers gets
        ' the records of each.
        If sembolad.Contains(InstallEnginApp.DirekMontajAciklamasi20) Then
            Dim _isaretAdi1 As String = InstallEnginApp.DirekMuhendislik
            Dim yerlesim As Integer = 5

            ' The first record's placement value is 5, or 15 when the caller's type name equals
            ' direkucanda. The second record always uses 1.
            If direk_tip_adi = InstallEnginApp.direkucanda Then
                yerlesim = 15
            End If

            Dim _isaretAdi2 As String = InstallEnginApp.DirekID
            Dim _isaretAdi22 As String = InstallEnginApp.EntityInfoKKN
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
            yerlesim = 1
            _isaretAdi2 = InstallEnginApp.DirekNO
            _isaretAdi22 = InstallEnginApp.DirekNoKKN
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
        End If

        ' Three records are appended with placement values 20, 10 and 1.
        If sembolad.Contains(InstallEnginApp.DirekMontajAciklamasi20tk) Then
            Dim _isaretAdi1 As String = InstallEnginApp.DirekTK
            Dim yerlesim As Integer = 20
            Dim _isaretAdi2 As String = InstallEnginApp.DirekTKID
            Dim _isaretAdi22 As String = InstallEnginApp.EntityInfoTK
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
            yerlesim = 10
            _isaretAdi2 = InstallEnginApp.DirekTKNO
            _isaretAdi22 = InstallEnginApp.EntityInfoTKNO
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
            yerlesim = 1
            _isaretAdi2 = InstallEnginApp.DirekNO
            _isaretAdi22 = InstallEnginApp.DirekNoKKN
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
        End If

        ' Three records are appended with placement values 15, 1 and 3.
        If sembolad.Contains(InstallEnginApp.DirekKaydirmaNoktasi) Then
            Dim _isaretAdi1 As String = InstallEnginApp.DirekKaydirma
            Dim yerlesim As Integer = 15
            Dim _isaretAdi2 As String = InstallEnginApp.DirekID
            Dim _isaretAdi22 As String = InstallEnginApp.EntityInfoKKN
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
            yerlesim = 1
            _isaretAdi2 = InstallEnginApp.DirekNO
            _isaretAdi22 = InstallEnginApp.DirekNoKKN
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst

            yerlesim = 3
            _isaretAdi2 = InstallEnginApp.DirekGerilimSeviyesi
            _isaretAdi22 = InstallEnginApp.DirekTipiBaslik
            ' The loop overwrites both fields on every row, so only the last table row reaches the
            ' third record. With an empty list the defaults from the two lines above remain. Each
            ' row needs at least two "|" fields.
            For Each line As Object In Class1.ActiveMainform1.Pw1.DirekTabloListesi
                Dim colns() As String = CStr(line).Split(CType("|", Char))
                _isaretAdi2 = colns(0)
                _isaretAdi22 = InstallEnginApp.BedenGoster & colns(1)
            Next
            EntityInfoString = EntityInfoString & _isaretAdi1 & InstallEnginApp.eklebolendilim & _isaretAdi2 & InstallEnginApp.eklebolendilim & _isaretAdi22 & InstallEnginApp.eklebolendilim & yerlesim & InstallEnginApp.eklebolendilim & HesaplaTipi1 & InstallEnginApp.eklebolst
        End If
        ' AttributeStructureShort is a value type, as the field assignments after Nothing show.
        ' The entry is therefore read into a copy, changed, and written back under the same key.
        If ins.Attributes.ContainsKey(ColumnNames.EntityInfoString) = True Then
            Dim _attr As AttributeStructureShort = ins.Attributes(ColumnNames.EntityInfoString)
            _attr.DefaultValue = EntityInfoString
            ins.Attributes(ColumnNames.EntityInfoString) = _attr
        End If
    End Sub
#End Region
End Class
