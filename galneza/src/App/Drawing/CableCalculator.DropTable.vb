' Builds a connection table for one cable block, chosen by its entity ID, and appends it as a grid
' and a text note. It reads the block's cable number, gathers and labels every block on the line
' and table layers that carries that number, then walks the chain of cable IDs stored on the
' block. For each ID it reads the polyline's attributes and end-point offsets through
' FindLineById, AccumulateMaterialOffsets and FindPolyLine. It then merges consecutive records
' into rows and computes cumulative values, a derating factor and values from LookupCableVector
' and the cable type. Blocks, Grids and Notes live outside this method; it clears Blocks and
' appends to Grids and Notes.
Namespace App.Drawing
Partial Module CableCalculator

    ''' <summary>
    ''' g is the ID of the block insert whose table is built. A successful run appends one grid and
    ''' one note. It stops early, adding neither, when a chain field equals Ol.NothingStr or a cable
    ''' lacks its type attribute.
    ''' </summary>
    Public Sub BuildDropTable(ByVal g As Integer)
        '//burada d07_baglanti_tablo layerinin icine bakilacak..
        Dim ebob As Integer = 0
        Dim ebobu_bl As ObjLib.BlockInsert = Nothing
        For Each CurentLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.GetLayers.BLayers
            ' Only layers whose uppercased name contains Ol.d07bglnTbl are searched for block g.
            If CurentLayer.Name.ToUpper.Contains(Ol.d07bglnTbl) Then
                For Each CurentEntity As IntPtr In CurentLayer.CollectionEntities
                    ' Layer entities are held as GCHandle pointers; FromIntPtr(...).Target
                    ' recovers the managed entity object.
                    Dim EntHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(CurentEntity)
                    Dim Ent As ObjLib.Entity = EntHandle.Target
                    If Ent.Type = ObjLib.EntityType.BlockInsert Then
                        If Ent.ID = g Then
                            Dim bl1 As ObjLib.BlockInsert = Ent
                            If bl1.Attributes.ContainsKey(Ol.cableName) Then
                                Dim attr0 As String() = bl1.Attributes.Item(Ol.cableName).DefaultValue.Split(Ol.d_Separator)
                                ebobu_bl = bl1
                                ' Exiting here skips the assignment below, so ebob stays 0 and the
                                ' scans that follow match blocks whose cableName has a field "0".
                                If bl1.blok1.Name.Contains(Ol.kks_bas_kab) Then
                                    ' Exit For leaves only the entity loop, so the layer loop
                                    ' still runs over the remaining layers.
                                    Exit For
                                End If
                                ' Val reads the leading numeric part of the last field: a last
                                ' field of "12" gives 12, and a non-numeric one gives 0.
                                ebob = Val(attr0(attr0.Count - 1))
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ' Gets one entry per matching block: block ID, label and the raw cableName value, joined
        ' with Ol.d_Separator. Later code splits each entry and reads field 0 as the block ID,
        ' field 1 as the label and fields 2 onward as cable IDs.
        Dim baslikbilgileri As New List(Of String) 'burada basliklari toplayacagiz...
        ' Cleared once here and filled by both of the scans below.
        Blocks.Clear()
        ' Collects labels already in use, so the second scan can generate labels that do not
        ' collide with them.
        Dim kopuk_baglantiNoa As New List(Of String)
        For Each CurentLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.GetLayers.BLayers
            ' Both scans cover Ol.hat1 and Ol.d07bglnTbl layers and skip any layer whose
            ' uppercased name contains "_VD_".
            If CurentLayer.Name.ToUpper.Contains(Ol.hat1) Or CurentLayer.Name.ToUpper.Contains(Ol.d07bglnTbl) Then
                If Not CurentLayer.Name.ToUpper.Contains("_VD_") Then
                    For Each CurentEntity As IntPtr In CurentLayer.CollectionEntities
                        Dim EntHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(CurentEntity)
                        Dim Ent As ObjLib.Entity = EntHandle.Target
                        If Ent.Type = ObjLib.EntityType.BlockInsert Then
                            Dim bl1 As ObjLib.BlockInsert = Ent
                            If bl1.Attributes IsNot Nothing Then
                                If bl1.Attributes.ContainsKey(Ol.cableName) Then
                                    ' The match is exact field equality with CStr(ebob), so 12
                                    ' matches a field "12" but not "112".
                                    If CType(bl1.Attributes.Item(Ol.cableName).DefaultValue.Split(Ol.d_Separator), String()).Contains(CStr(ebob)) Then
                                        Blocks.Add(bl1)
                                        Dim baslikadi As String = bl1.Attributes.Item(Ol.StartTagName).DefaultValue
                                        ' This pass only gathers existing labels. Blank ones are
                                        ' filled in the next pass, after every used label is
                                        ' known.
                                        If baslikadi <> Ol.NothingStr Then
                                            kopuk_baglantiNoa.Add(baslikadi)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' Gets the cableName value of block g as seen on these layers. It stays Ol.NothingStr if g
        ' is not on them.
        Dim bulunankablolari As String = Ol.NothingStr
        For Each CurentLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.GetLayers.BLayers
            If CurentLayer.Name.ToUpper.Contains(Ol.hat1) Or CurentLayer.Name.ToUpper.Contains(Ol.d07bglnTbl) Then
                If Not CurentLayer.Name.ToUpper.Contains("_VD_") Then
                    For Each CurentEntity As IntPtr In CurentLayer.CollectionEntities
                        Dim EntHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(CurentEntity)
                        Dim Ent As ObjLib.Entity = EntHandle.Target
                        If Ent.Type = ObjLib.EntityType.BlockInsert Then
                            Dim bl1 As ObjLib.BlockInsert = Ent
                            If bl1.Attributes IsNot Nothing Then
                                If bl1.Attributes.ContainsKey(Ol.cableName) Then
                                    If CType(bl1.Attributes.Item(Ol.cableName).DefaultValue.Split(Ol.d_Separator), String()).Contains(CStr(ebob)) Then
                                        Blocks.Add(bl1)
                                        Dim baslikAttr As ObjLib.AttributeStructureShort = bl1.Attributes.Item(Ol.StartTagName)
                                        Dim baslikadi As String = baslikAttr.DefaultValue
                                        ' An unlabeled block gets Ol.direkNoOnEki followed by the
                                        ' smallest unused number. With prefix&0 and prefix&1
                                        ' taken, siraNo stops at 2.
                                        If baslikadi = Ol.NothingStr Then
                                            Dim siraNo As Integer = 0
                                            Do
                                                baslikadi = Ol.direkNoOnEki & siraNo
                                                If Not kopuk_baglantiNoa.Contains(baslikadi) Then
                                                    Exit Do
                                                End If
                                                siraNo = siraNo + 1
                                            Loop
                                            ' Adding the label reserves it, so the next unlabeled
                                            ' block gets the following number.
                                            kopuk_baglantiNoa.Add(baslikadi)
                                            ' The generated label is written back to the drawing
                                            ' only when edsClass.direk_no_guncelle is set;
                                            ' otherwise it appears only in the table.
                                            If galneza.edsClass.direk_no_guncelle Then
                                                baslikAttr.DefaultValue = baslikadi
                                                bl1.Attributes.Item(Ol.StartTagName) = baslikAttr
                                                bl1.regen()
                                            End If
                                        End If
                                        ' Every matching block gets an entry, labeled or
                                        ' generated, in the ID, label, cableName format.
                                        baslikbilgileri.Add(bl1.ID & Ol.d_Separator & baslikadi & Ol.d_Separator & bl1.Attributes.Item(Ol.cableName).DefaultValue)
                                        ' Only block g supplies the chain of cable IDs that the
                                        ' rest of the method walks.
                                        If Ent.ID = g Then
                                            bulunankablolari = bl1.Attributes.Item(Ol.cableName).DefaultValue
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        kopuk_baglantiNoa = Nothing

        ' The chain is split on '|'. Each element should be a numeric cable ID, since CType below
        ' converts it to Integer.
        Dim ebobbolmeno As String() = bulunankablolari.Split("|"c)
        Dim baslikBilgileri_stra As New List(Of String)
        Dim cable_infosstr As New List(Of String)

        For index As Integer = 0 To ebobbolmeno.Count - 1
            ' A field equal to Ol.NothingStr jumps straight to the cleanup at Kayla. Grouping and
            ' output are skipped, so nothing is added to Grids or Notes.
            If ebobbolmeno(index) = Ol.NothingStr Then
                GoTo Kayla
            End If
            Dim us As Integer = 0
            Dim blebobsi As Integer = CType(ebobbolmeno(index), Integer)
            ' IDs with no matching line produce no row and add no connection entries.
            Dim ebobblok As ObjLib.PolyLineObj = FindLineById(blebobsi)
            If ebobblok IsNot Nothing Then
                ' This attribute is read without a ContainsKey check. Its jfaktoru_toplam becomes
                ' field 8 of the row.
                Dim bar As ObjLib.EdsHatBagliBilgi = CType(ebobblok.Attributes.Item(Ol.eds_hat_bagli_ol_Key).DefaultValue, ObjLib.EdsHatBagliBilgi)
                Dim baslikAdiStr As String = Ol.NothingStr
                Dim hatminumrolmali As Integer = 0
                Dim cableQty As Integer = 0
                ' The row label comes from cableLinePartCode; if it holds the separator, only its
                ' first field is kept.
                If ebobblok.Attributes.ContainsKey(Ol.cableLinePartCode) Then
                    baslikAdiStr = ebobblok.Attributes.Item(Ol.cableLinePartCode).DefaultValue
                    If baslikAdiStr.Contains(Ol.d_Separator) Then
                        Dim ksldizi As String() = baslikAdiStr.Split("|"c)
                        baslikAdiStr = ksldizi(0)
                    End If

                    ' Only the first key containing the separator is parsed. A key with 4 fields
                    ' sets hatminumrolmali from field 3. A key with more than 6 sets it from field
                    ' 6, or to 0 when field 6 contains Ol.bykOlcu, and sets cableQty from field 2.
                    For Each attcol As KeyValuePair(Of String, ObjLib.AttributeStructureShort) In ebobblok.Attributes
                        If attcol.Key.Contains(Ol.d_Separator) Then
                            Dim strw As String() = attcol.Key.Split("|"c)
                            If strw.Count = 4 Then hatminumrolmali = CType(strw(3), Integer)
                            If strw.Count > 6 Then
                                If strw(6).Contains(Ol.bykOlcu) Then
                                    hatminumrolmali = 0
                                Else
                                    hatminumrolmali = CType(strw(6), Integer)
                                End If

                                cableQty = strw(2)
                            End If
                            Exit For
                        End If
                    Next
                End If
                ' The cable type and fault-reason strings become fields 9 and 10 of the row and
                ' are later passed to LookupCableVector.
                Dim ihtiyacStr As String = Ol.NothingStr
                If ebobblok.Attributes.ContainsKey(Ol.cableType) Then
                    ihtiyacStr = ebobblok.Attributes.Item(Ol.cableType).DefaultValue
                End If
                Dim arizaSebebiStr As String = Ol.NothingStr
                If ebobblok.Attributes.ContainsKey(Ol.arizaSebebiKey) Then
                    arizaSebebiStr = ebobblok.Attributes.Item(Ol.arizaSebebiKey).DefaultValue
                End If
                ' The line length becomes field 2 of the row and is what the grouping step adds
                ' up.
                Dim uzunlukStr As Object = ebobblok.Lenght
                Dim v As New ObjLib.Vector
                ' Offsets are taken at the line's last point. Z goes into us and X into a
                ' connection entry.
                v = AccumulateMaterialOffsets(ebobblok.Points(ebobblok.Points.Count - 1).Location)
                us = us + v.Z

                v.Z = 0
                Dim ebobNo As Integer = 0
                ' ebobNo is the ID of the first block whose first cable ID is this line; it stays
                ' 0 when there is none.
                For i = 0 To baslikbilgileri.Count - 1
                    Dim bstr() As String = baslikbilgileri(i).Split("|"c)
                    If bstr(2) = blebobsi Then
                        ebobNo = CType(bstr(0), Integer)

                        Exit For
                    End If
                Next
                ' Connection entries read "0|cable ID|X|us". Later stages sum fields 2 and 3 per
                ' cable ID. Only a non-zero X is recorded, and us is reset so the same Z is not
                ' counted twice.
                If v.X <> 0 Then
                    cable_infosstr.Add(0 & Ol.d_Separator &
                    blebobsi & Ol.d_Separator & v.X & Ol.d_Separator & us)
                    us = 0
                End If
                ' v.X is zeroed here and again before the row is built, so field 5 of the row is
                ' written as 0. The offsets reach the table only through cable_infosstr.
                v.X = 0
                v.Y = 0
                Dim bagliebob As Integer = 0
                Dim bagliolanCableSekilsiz As Boolean = False
                ' The last cable in the chain has no successor, so its bagliebob stays 0 and no
                ' junction totals are gathered for it.
                If index < ebobbolmeno.Count - 1 Then
                    Dim blglsets As Integer = CType(ebobbolmeno(index + 1), Integer)
                    Dim kacinci As Integer = 0
                    ' kacinci counts how often the next cable ID appears among the cable fields of
                    ' all entries.
                    For Each str As String In baslikbilgileri
                        Dim s() As String = str.Split("|"c)
                        For iCB As Integer = 2 To s.Count - 1
                            If s(iCB) = blglsets Then
                                kacinci = kacinci + 1
                            End If
                        Next
                        ' These compare the entry's cable ID fields one by one.
                        If Array.IndexOf(s, CStr(blebobsi), 2) < 0 Then
                            If Array.IndexOf(s, CStr(blglsets), 2) >= 0 Then
                                If s(2) <> blglsets Then
                                    Dim polyline As ObjLib.PolyLineObj = FindPolyLine(CType(s(2), Integer))
                                    Dim v1 As New ObjLib.Vector
                                    v1 = AccumulateMaterialOffsets(polyline.Points(polyline.Points.Count - 1).Location)
                                    us = us + v1.Z
                                    v1.Z = 0
                                    v.X += v1.X
                                End If
                            End If
                        End If
                    Next
                    ' More than two references to the next cable set bagliolanCableSekilsiz, which
                    ' is written as field 6.
                    If kacinci > 2 Then
                        bagliolanCableSekilsiz = True
                    End If
                    ' bagliebob is the block whose first cable is the next one. Field 7 holds
                    ' ebobNo and bagliebob joined by Ol.aramaKey_kopukbas.
                    For Each str As String In baslikbilgileri
                        Dim s() As String = str.Split("|"c)
                        If s(2) = blglsets Then
                            bagliebob = CType(s(0), Integer)
                            Exit For
                        End If
                    Next
                    ' The junction entry is filed under the next cable's ID, so it is summed into
                    ' that cable's row, not this one.
                    If v.X <> 0 Then
                        cable_infosstr.Add(0 & Ol.d_Separator &
                        blglsets & Ol.d_Separator & v.X & Ol.d_Separator & us)
                    End If
                    us = 0
                End If
                v.X = 0
                v.Y = 0
                ' The wraps nest. With cableQty 3, hatminumrolmali 2 and name N, the label becomes
                ' "2", Ol.d_bkYan, then "3", Ol.d_bkYan, N, Ol.d_kYan, and a closing Ol.d_kYan. A
                ' value of 1 or less for hatminumrolmali adds no wrap.
                If cableQty > 0 Then
                    baslikAdiStr = CType(cableQty, String) & Ol.d_bkYan & baslikAdiStr & Ol.d_kYan
                End If
                If hatminumrolmali > 1 Then
                    baslikAdiStr = CType(hatminumrolmali, String) & Ol.d_bkYan & baslikAdiStr & Ol.d_kYan
                End If

                ' Twelve values in order: cable ID, label, length, 0, 0, X (0), the shape flag,
                ' ebobNo/bagliebob, jfaktoru_toplam, cable type, fault reason and hatminumrolmali.
                baslikBilgileri_stra.Add(blebobsi & Ol.d_Separator &
                                         baslikAdiStr & Ol.d_Separator & uzunlukStr & Ol.d_Separator &
                                         0 & Ol.d_Separator & 0 & Ol.d_Separator & v.X & Ol.d_Separator &
                                         bagliolanCableSekilsiz & Ol.d_Separator &
                                         ebobNo & Ol.aramaKey_kopukbas & bagliebob & Ol.d_Separator &
                                         bar.jfaktoru_toplam & Ol.d_Separator & ihtiyacStr &
                                         Ol.d_Separator & arizaSebebiStr &
                                         Ol.d_Separator & hatminumrolmali)
            End If
        Next
        '//burada sadece baslikbilgileriSide_New olusturuyorum
        Dim ebob_Istisna_baslikbilgileri As New List(Of String())

        For Each gecici_str As String In baslikBilgileri_stra
            Dim strColl As String() = gecici_str.Split("|"c)
            ebob_Istisna_baslikbilgileri.Add(strColl)
        Next
        Dim ebob_Istisna_baslikbilgileri_temp As New List(Of String())

        ' The temp list was just created, so this branch always runs.
        If ebob_Istisna_baslikbilgileri_temp.Count = 0 Then
            Dim onceki_blogun_BaslikNumarasi As String = Ol.NothingStr
            Dim birikenUzunluk As Double = 0
            ' Item(0) requires at least one row. bashikNumarasi is the ID given to the next
            ' emitted row.
            Dim bashikNumarasi As Integer = CType(ebob_Istisna_baslikbilgileri.Item(0)(0), Integer)
            Dim son_bloguno As String = Ol.NothingStr
            Dim onceki_bashikNumarasi As Integer
            For i As Integer = 0 To ebob_Istisna_baslikbilgileri.Count - 1
                Dim bloguno As String = Ol.NothingStr
                Dim toplamuzunluk As Double = 0
                Dim sonrakiIndeks As Integer = 0
                ' For the last row, bloguno stays Ol.NothingStr and toplamuzunluk stays 0.
                ' onceki_blogun_BaslikNumarasi keeps the previous row's label, or Ol.NothingStr
                ' when there is only one row.
                If i < ebob_Istisna_baslikbilgileri.Count - 1 Then
                    sonrakiIndeks = i + 1
                    bloguno = ebob_Istisna_baslikbilgileri.Item(sonrakiIndeks)(1)
                    onceki_blogun_BaslikNumarasi = ebob_Istisna_baslikbilgileri.Item(i)(1)

                    ' Field 5 was written as 0, so toplamuzunluk is 0 here.
                    toplamuzunluk = CType(ebob_Istisna_baslikbilgileri.Item(i)(5), Double)
                    Dim blno As Integer = CType(ebob_Istisna_baslikbilgileri.Item(sonrakiIndeks)(0), Integer)
                End If

                Dim tksayisi As Double = 0
                Dim bsfoto As Double = 0
                Dim ebubuKoduStr As String = ebob_Istisna_baslikbilgileri.Item(i)(0)

                ' These sum the X and us values of connection entries filed under this row's cable
                ' ID.
                For Each gelistr As String In cable_infosstr
                    If ebubuKoduStr = gelistr.Split("|"c)(1) Then
                        tksayisi = tksayisi + CDbl(gelistr.Split("|"c)(2))
                        bsfoto = bsfoto + CDbl(gelistr.Split("|"c)(3))
                    End If
                Next

                '//blok numarasina itare ediyoruz.
                If bloguno = Ol.NothingStr Then
                    bloguno = onceki_blogun_BaslikNumarasi
                End If
                If i = 0 Then
                    son_bloguno = onceki_blogun_BaslikNumarasi
                End If
                ' A new output row starts when the label changes on either side, when connection
                ' entries exist, or when toplamuzunluk differs from tksayisi. Otherwise the row's
                ' length is held as pending.
                If son_bloguno <> onceki_blogun_BaslikNumarasi Or bloguno <> onceki_blogun_BaslikNumarasi Or tksayisi <> 0 Or bsfoto <> 0 Or toplamuzunluk <> tksayisi Then
                    son_bloguno = onceki_blogun_BaslikNumarasi
                    '//ayni baslik degilse yapilacak
                    If birikenUzunluk <> 0 Then
                        Dim ab() As String = ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)
                        ab(2) = Val(ab(2)) + birikenUzunluk
                        ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1) = ab
                        birikenUzunluk = 0
                        bashikNumarasi = CType(ebob_Istisna_baslikbilgileri.Item(i)(0), Integer)
                    End If

                    ' The length field is a string and is converted implicitly to Double here.
                    birikenUzunluk = birikenUzunluk + ebob_Istisna_baslikbilgileri.Item(i)(2)
                    onceki_bashikNumarasi = CType(ebob_Istisna_baslikbilgileri.Item(i)(0), Integer)

                    ' The copy keeps all twelve fields, then replaces field 0 with bashikNumarasi,
                    ' field 2 with this row's length and field 3 with 0.
                    Dim tempstrcoll(11) As String
                    For tt As Integer = 0 To ebob_Istisna_baslikbilgileri.Item(i).Length - 1
                        tempstrcoll(tt) = ebob_Istisna_baslikbilgileri.Item(i)(tt)
                    Next
                    tempstrcoll(2) = birikenUzunluk
                    tempstrcoll(3) = 0
                    tempstrcoll(0) = bashikNumarasi

                    ebob_Istisna_baslikbilgileri_temp.Add(tempstrcoll)
                    ' The next record's ID is prepared as the ID of the next emitted row.
                    If i < ebob_Istisna_baslikbilgileri.Count - 1 Then
                        bashikNumarasi = CType(ebob_Istisna_baslikbilgileri.Item(i + 1)(0), Integer)
                    End If
                    birikenUzunluk = 0
                Else
                    ' A merged record adds only its length. Its other fields are dropped unless it
                    ' is the last record.
                    Dim temp_carpwgey As Double = CType(ebob_Istisna_baslikbilgileri.Item(i)(2), Double)
                    birikenUzunluk = birikenUzunluk + temp_carpwgey
                End If

                ' The last record gets its own row, with field 7 naming its own block ID on both sides,
                ' when its label or field 8 differs from the last emitted row. Fields 4 and 5 are
                ' always 0 here. Otherwise its pending length goes to that row. If it was emitted
                ' above, birikenUzunluk is already 0 and the row is unchanged.
                If i = ebob_Istisna_baslikbilgileri.Count - 1 Then
                    If ebob_Istisna_baslikbilgileri_temp.Count > 0 Then
                        Dim bosa_dusmemisozle As Boolean = False
                        If ebob_Istisna_baslikbilgileri.Item(i)(1) <> ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(1) Then
                            bosa_dusmemisozle = True
                        End If
                        If ebob_Istisna_baslikbilgileri.Item(i)(8) <> ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(8) Then
                            bosa_dusmemisozle = True
                        End If
                        If ebob_Istisna_baslikbilgileri.Item(i)(4) <> 0 Then 'ihtiyac
                            bosa_dusmemisozle = True
                        End If
                        If ebob_Istisna_baslikbilgileri.Item(i)(5) <> 0 Then
                            bosa_dusmemisozle = True
                        End If

                        If bosa_dusmemisozle = True Then
                            ebob_Istisna_baslikbilgileri.Item(i)(2) = birikenUzunluk
                            ebob_Istisna_baslikbilgileri.Item(i)(3) = 0
                            Dim tempstrcoll(11) As String
                            For tt As Integer = 0 To ebob_Istisna_baslikbilgileri.Item(i).Length - 1
                                tempstrcoll(tt) = ebob_Istisna_baslikbilgileri.Item(i)(tt)
                            Next
                            tempstrcoll(0) = ebob_Istisna_baslikbilgileri.Item(i)(0)
                            tempstrcoll(2) = ebob_Istisna_baslikbilgileri.Item(i)(2)
                            tempstrcoll(3) = ebob_Istisna_baslikbilgileri.Item(i)(3)
                            tempstrcoll(4) = ebob_Istisna_baslikbilgileri.Item(i)(4)
                            tempstrcoll(5) = ebob_Istisna_baslikbilgileri.Item(i)(5)
                            tempstrcoll(7) = ebob_Istisna_baslikbilgileri.Item(i)(7).Split(";"c)(0) & Ol.aramaKey_kopukbas & ebob_Istisna_baslikbilgileri.Item(i)(7).Split(";"c)(0)

                            ebob_Istisna_baslikbilgileri_temp.Add(tempstrcoll)
                        Else
                            ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(2) = ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(2) + birikenUzunluk
                            ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(3) = ebob_Istisna_baslikbilgileri_temp.Item(ebob_Istisna_baslikbilgileri_temp.Count - 1)(3) + 0
                        End If
                    End If
                End If
            Next
        End If
        '        //temp yaptiysam tekrar eski haline cevirelim
        ebob_Istisna_baslikbilgileri = ebob_Istisna_baslikbilgileri_temp
        ebob_Istisna_baslikbilgileri_temp = Nothing

        '//forma atalim simdi
        Dim wvertb As Integer = 0
        ' The grid has 21 rows and 2n+2 columns for n grouped rows. Column 0 holds headers, column
        ' 1 holds summary text, and each grouped row fills one pair of columns.
        Dim teksilsizlik(20, (ebob_Istisna_baslikbilgileri.Count * 2) + 1) As String
        Dim toplam_uzunluk As Double = 0
        Dim toplamRulo As Double = 0
        Dim bagli_kablo_sayisi As Integer = 0
        Dim toplamRuloSayisi As Double = 0

        For i As Integer = 0 To ebob_Istisna_baslikbilgileri.Count - 1
            Dim ebob_Istisna_baslikbilgileri_row As String() = ebob_Istisna_baslikbilgileri.Item(i)
            ' indeks = 2n − 2i + 1 fills column pairs from the right. With n = 3: i = 0 uses
            ' columns 6 and 7, i = 1 uses 4 and 5, and i = 2 uses 2 and 3.
            Dim indeks As Integer = (ebob_Istisna_baslikbilgileri.Count * 2) - i * 2 + 1
            Dim uzunlukStringOfKablo As String
            Dim uzunluk_double As Double = ebob_Istisna_baslikbilgileri.Item(i)(2)
            Dim yu As Double = Math.Round(uzunluk_double, 2)
            uzunlukStringOfKablo = yu.ToString
            Dim kad As Double = 0
            Dim bsbilgisi As Integer = 0
            Dim kablotipiStr As String = Ol.NothingStr
            ' The block named by the first ';' part of field 7 supplies the start tag shown in the
            ' right-hand column of grid row 1.
            Dim fotobulunaninsertblok As ObjLib.BlockInsert = FindBlockById(CInt(ebob_Istisna_baslikbilgileri.Item(i)(7).Split(";"c)(0)))
            If fotobulunaninsertblok IsNot Nothing Then
                kablotipiStr = fotobulunaninsertblok.Attributes.Item(Ol.StartTagName).DefaultValue
            End If
            teksilsizlik(1, indeks) = kablotipiStr 'BLOK 

            If i <= ebob_Istisna_baslikbilgileri.Count - 1 Then 'baglanti kismi
                Dim ihtiyac As Double = ebob_Istisna_baslikbilgileri_row(3)
                Dim tesek As Double = ebob_Istisna_baslikbilgileri_row(4)


                ' kad and bsbilgisi re-sum the X and us values of connection entries for this
                ' row's cable ID.
                For Each baglantillars As String In cable_infosstr
                    Dim baglantilarstrc As String() = baglantillars.Split("|"c)
                    If ebob_Istisna_baslikbilgileri.Item(i)(0) = baglantilarstrc(1) Then
                        kad = kad + (CType(baglantilarstrc(2), Double))
                        bsbilgisi = bsbilgisi + CType(baglantilarstrc(3), Double)
                    End If
                Next

                teksilsizlik(0, indeks - 1) = ebob_Istisna_baslikbilgileri.Item(i)(1)
                teksilsizlik(1, indeks - 1) = 0
                teksilsizlik(2, indeks - 1) = uzunlukStringOfKablo
                teksilsizlik(3, indeks) = bsbilgisi
                teksilsizlik(4, indeks) = Math.Round(kad, 2)
                teksilsizlik(5, indeks) = 0

                ' toplam_uzunluk is a running total across rows in list order, so each column
                ' shows the total up to and including itself.
                toplam_uzunluk = toplam_uzunluk + kad

            End If
            teksilsizlik(6, indeks - 1) = Math.Round(toplam_uzunluk, 2)
            Dim k As Double = 1
            ' The running total of bsbilgisi picks k: 1 gives 1, 2 gives 0.96, and so on down to
            ' 9, which gives 0.72. Zero, negative values and values above 9 all give 0.7.
            bagli_kablo_sayisi = bagli_kablo_sayisi + bsbilgisi
            Select Case bagli_kablo_sayisi
                Case 1
                    k = 1
                Case 2
                    k = 0.96
                Case 3
                    k = 0.91
                Case 4
                    k = 0.87
                Case 5
                    k = 0.83
                Case 6
                    k = 0.8
                Case 7
                    k = 0.77
                Case 8
                    k = 0.74
                Case 9
                    k = 0.72
                Case Else
                    k = 0.7
            End Select
            teksilsizlik(7, indeks - 1) = k
            teksilsizlik(8, indeks - 1) = k * toplam_uzunluk
            ' Field 0 of the grouped row names the cable polyline.
            Dim TKablosu As ObjLib.PolyLineObj = FindPolyLine(CType(ebob_Istisna_baslikbilgileri.Item(i)(0), Integer))

            ' Without the type attribute a message shows and Exit Sub returns directly. The
            ' cleanup at Kayla is skipped, and nothing is added to Grids or Notes.
            If TKablosu.Attributes.ContainsKey(Ol.kablo_tipi_bag_key) = False Then
                MsgBox(TKablosu.ID & Ol.kablotipihatasi)
                Exit Sub
            End If

            Dim kablotip1 As ObjLib.kablotipleri = CType(TKablosu.Attributes.Item(Ol.kablo_tipi_bag_key).DefaultValue, ObjLib.kablotipleri)
            Dim mstr As String = TKablosu.Attributes.Item(Ol.cableType).DefaultValue
            ' Field 11 holds hatminumrolmali. A value of 4 gives a factor of 0.25; 0 or less
            ' leaves it at 1.
            Dim ruloSayisi As Integer = ebob_Istisna_baslikbilgileri.Item(i)(11)
            Dim ruloKatsayisi As Double = 1
            If ruloSayisi > 0 Then
                ruloKatsayisi = 1 / ruloSayisi
            End If
            ' The lookup gets the label, 3, False, fields 9 and 10, and the length. Its X and Y
            ' are both scaled by ruloKatsayisi.
            Dim ranst_m As ObjLib.Vector = LookupCableVector(ebob_Istisna_baslikbilgileri.Item(i)(1), 3, False, ebob_Istisna_baslikbilgileri.Item(i)(9), ebob_Istisna_baslikbilgileri.Item(i)(10), uzunluk_double)
            Dim ran_st_m As Double = ranst_m.X * ruloKatsayisi
            Dim ranmak_st_m As Double = ranst_m.Y * ruloKatsayisi

            teksilsizlik(9, indeks - 1) = Math.Round(ran_st_m, 2)
            ' Example: ran 200, k 0.96, cumulative 100 and length 500 give 200 × 0.96 × 100 × 500
            ' × 1e-7 = 0.96. The length string is converted implicitly.
            Dim i_max As Double = ran_st_m * k * toplam_uzunluk * uzunlukStringOfKablo * 0.0000001
            teksilsizlik(10, indeks - 1) = Math.Round(i_max, 2)
            ' The i_max values of all rows are summed and compared with 7 after the loop.
            toplamRuloSayisi = toplamRuloSayisi + i_max
            teksilsizlik(12, indeks - 1) = Math.Round(ranmak_st_m, 2)
            ' √3 × 34.5 ≈ 59.76, so k × cumulative = 120 gives f1 ≈ 2.01.
            Dim f1 As Double = k * toplam_uzunluk / (Math.Sqrt(3) * 34.5)
            ' The AkimTasimaHava value is kept only when the line's cableType equals
            ' Ol.rulo_Karot_Enterkonekter.Value0; any other value selects AkimTasimaToprak.X.
            Dim f2 As Double = kablotip1.AkimTasimaHava.X
            If mstr <> Ol.rulo_Karot_Enterkonekter.Value0 Then
                f2 = kablotip1.AkimTasimaToprak.X
            End If
            ' Both values are rounded to whole numbers. Ol.aramaKey_kucuk is used when f1 < f2,
            ' and Ol.aramaKey_buyuk otherwise, including when they are equal.
            If f1 < f2 Then
                teksilsizlik(13, indeks - 1) = Math.Round(f1, 0) & Ol.aramaKey_kucuk & Math.Round(f2, 0) & Ol.ampServisi

            Else
                teksilsizlik(13, indeks - 1) = Math.Round(f1, 0) & Ol.aramaKey_buyuk & Math.Round(f2, 0) & Ol.ampServisi
            End If

            ' Example: ranmak 300, k × cumulative 100 and length 200 give 300 × 10000 × 200 × 1e-9
            ' = 0.6.
            Dim p_loss As Double = ranmak_st_m * ((k * toplam_uzunluk) ^ 2) * uzunlukStringOfKablo * 0.000000001
            teksilsizlik(14, indeks - 1) = Math.Round(p_loss, 2)
            ' Example: 0.06912 / 480 × 125 ≈ 0.018. When k × cumulative is 0, p_loss is also 0 and
            ' d_max stays 0.
            Dim d_max As Double = 0
            If k * toplam_uzunluk <> 0 Then d_max = p_loss / (k * toplam_uzunluk) * 125
            teksilsizlik(15, indeks - 1) = Math.Round(d_max, 2)
            ' The d_max values of all rows are summed and compared with 5 after the loop.
            toplamRulo = toplamRulo + d_max

            wvertb = wvertb + 1
        Next

        ' The summaries go in column 1 of rows 11 and 16. A total of exactly 7, or exactly 5,
        ' still takes the first message.
        If toplamRuloSayisi <= 7 Then
            teksilsizlik(11, 1) = Ol.kabloRaporBas & Math.Round(toplamRuloSayisi, 2) & Ol.kablo_opg
        Else
            teksilsizlik(11, 1) = Ol.kabloRaporBas & Math.Round(toplamRuloSayisi, 2) & Ol.kablo_mug
        End If
        If toplamRulo <= 5 Then
            teksilsizlik(16, 1) = Ol.d_maxRaporBas & Math.Round(toplamRulo, 2) & Ol.d_max_uygun
        Else
            teksilsizlik(16, 1) = Ol.d_maxRaporBas & Math.Round(toplamRulo, 2) & Ol.d_max_asim
        End If

        ' Column 0 gets header labels. Rows 11 and 16 get none, since they carry summary text
        ' instead.
        teksilsizlik(0, 0) = Ol.uzunlukStr
        teksilsizlik(1, 0) = Ol.OLColumns 'kablo aks
        teksilsizlik(2, 0) = Ol.LenghtString
        teksilsizlik(3, 0) = Ol.iletken_no
        teksilsizlik(4, 0) = Ol.bkc_r
        teksilsizlik(5, 0) = Ol.toprak_faktoru
        teksilsizlik(6, 0) = Ol.t_str
        teksilsizlik(7, 0) = Ol.tiys
        teksilsizlik(8, 0) = Ol.zkac
        teksilsizlik(9, 0) = Ol.ran_st_m
        teksilsizlik(10, 0) = Ol.i_max
        teksilsizlik(12, 0) = Ol.ranmak_st_m
        teksilsizlik(13, 0) = Ol.f_otek
        teksilsizlik(14, 0) = Ol.p_loss
        teksilsizlik(15, 0) = Ol.d_max_birim
        Dim tabloStr As String = galneza.edsClass.olTablostr

        ' The note starts with a title from block g's start tag, then edsClass.olTablostr and
        ' Ol.tabloSonu, then the grid rows as text.
        Dim hataanalizistr As String = Ol.bilgionar & ebobu_bl.Attributes.Item(Ol.StartTagName).DefaultValue & Environment.NewLine & tabloStr & Ol.tabloSonu & Environment.NewLine & Environment.NewLine & Environment.NewLine

        Dim wt As Integer = 0
        ' Grid rows 0–16 are written; rows 17–20 never reach the text. Every cell, including the
        ' last, is followed by Ol.hucreAyirici, and unset cells concatenate as empty.
        Do
            For wc As Integer = 0 To (ebob_Istisna_baslikbilgileri.Count * 2) + 1
                hataanalizistr = hataanalizistr & teksilsizlik(wt, wc) & Ol.hucreAyirici
            Next
            hataanalizistr = hataanalizistr & Environment.NewLine
            wt = wt + 1
        Loop While wt <= 16

        ' This is set after the text is built, so the title appears only in the grid's row 0,
        ' column 1, not in the note.
        teksilsizlik(0, 1) = Ol.bilgionar & ebobu_bl.Attributes.Item(Ol.StartTagName).DefaultValue & Ol.baslikAyirici & tabloStr & Ol.baslikSonu


        ' Each successful call appends one grid and one note together, so their positions in Grids
        ' and Notes correspond.
        Grids.Add(teksilsizlik)
        Notes.Add(hataanalizistr)

Kayla:
        ebob_Istisna_baslikbilgileri = Nothing
        baslikBilgileri_stra = Nothing
        ObjLib.ActiveDocumentHost.ActiveDoc1.SelectAllElements(False)
        ObjLib.ActiveDocumentHost.ActiveDoc1.RefreshDisplay()
        ObjLib.ActiveDocumentHost.ActiveDoc1.RebuildElements()
    End Sub

End Module
End Namespace
