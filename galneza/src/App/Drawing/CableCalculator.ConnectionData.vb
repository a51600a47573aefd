' Gathers pole block inserts and connection polylines from the active drawing, then ties each
' qualifying block in SpareBlocks to the primary lines that end inside it. CollectConnectionData
' fills Blocks, PrimaryLines and SecondaryLines and makes sure each collected line carries a
' direkHatBagliBilgi attribute. LinkPolyLinesToBlocks depends on that attribute, so
' CollectConnectionData must run first. For each block, the linking step orders the nearby lines
' by their angle, writes the block's TrID and voltage values into each line, and calls
' AssignCircuitNumbers once per line with a numbered prefix. It also records the joined line IDs
' on the block in nextDirekAyirma.
Imports ObjLib
Imports galneza

Namespace App.Drawing
Partial Module CableCalculator

    ''' <summary>
    ''' Rebuilds Blocks, PrimaryLines and SecondaryLines from scratch in two passes over the layers.
    ''' It also adds missing attributes as a side effect, so it changes the entities it reads, not
    ''' only the three lists.
    ''' </summary>
    Sub CollectConnectionData()
        Blocks.Clear()
        ' Layer filtering compares against the upper-cased layer name, so the kesilecek_alanlar
        ' exclusion beats every inclusion test below it.
        For Each l As Layers In ActiveDocumentHost.ActiveDoc1.Layers.GetData.CollectionLayer
            If Not l.Name.ToUpper.Contains(edsLayer.kesilecek_alanlar) Then
                If l.Name.ToUpper.Contains(edsLayer.direkler) Or
                        l.Name.ToUpper.Contains(edsLayer.direk_etiket) Or
                        l.Name.ToUpper.Contains(edsLayer.enerjili_direkler) Then
                    For Each h As IntPtr In l.CollectionEntities
                        ' Each layer stores its entities as GCHandle pointers, so every entity is
                        ' recovered through the handle's Target.
                        Dim gc = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                        Dim _ent As Entity = gc.Target
                        If _ent.Type = EntityType.Insert AndAlso _ent.TypeAlt = EntityType.planlama_direk Then
                            Dim _ins As BlockInsert = _ent
                            If _ins.Attributes IsNot Nothing Then
                                ' Only inserts that carry EtiketOffset go into Blocks. The direkNO
                                ' check below still applies to every matching insert, whether or
                                ' not it was added to Blocks.
                                If _ins.Attributes.ContainsKey(edsAtt.EtiketOffset) Then
                                    Blocks.Add(_ins)
                                End If
                                ' A missing direkNO is created with an empty default, so later
                                ' lookups of this key on these inserts find an entry.
                                If Not _ins.Attributes.ContainsKey(edsAtt.direkNO) Then
                                    Dim newAtt As New AttributeStructureShort
                                    newAtt.Name = edsAtt.direkNO
                                    newAtt.DefaultValue = EMPTY_STRING
                                    _ins.Attributes(edsAtt.direkNO) = newAtt
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' The second pass collects connection polylines, so both lists are cleared before it
        ' starts.
        PrimaryLines.Clear()
        SecondaryLines.Clear()
        For Each l As Layers In ActiveDocumentHost.ActiveDoc1.Layers.GetData.CollectionLayer
            If Not l.Name.ToUpper.Contains(edsLayer.kesilecek_alanlar) Then
                If l.Name.ToUpper.Contains(edsLayer.direk_baglanti) Or
                        l.Name.ToUpper.Contains(edsLayer.enerjili_direk_baglanti) Then
                    For Each h As IntPtr In l.CollectionEntities
                        Dim gc = Runtime.InteropServices.GCHandle.FromIntPtr(h)
                        Dim _ent As Entity = gc.Target
                        ' Only polylines whose TypeAlt is iletken or planlama_load are taken. The
                        ' first becomes a primary line and the second a secondary line.
                        If _ent.Type = EntityType.PolyLine AndAlso (_ent.TypeAlt = EntityType.iletken Or _ent.TypeAlt = EntityType.planlama_load) Then
                            Dim plo As PolyLineObj = _ent
                            ' These two layer tests are case-sensitive and independent. When a
                            ' layer name matches both, the second label overwrites the first. The
                            ' same attribute object is removed and added back under the same key
                            ' with its new default.
                            If _ent.Attributes.ContainsKey(edsAtt.direkBagliHat) Then
                                If _ent._Layer.Name.Contains(edsLayer.enerjili_direk_baglanti) Then
                                    Dim att = _ent.Attributes(edsAtt.direkBagliHat)
                                    att.DefaultValue = atn.enerjilidirekhatetiketi
                                    _ent.Attributes.Remove(edsAtt.direkBagliHat)
                                    _ent.Attributes.Add(edsAtt.direkBagliHat, att)
                                End If
                                If _ent._Layer.Name.Contains(edsLayer.direk_baglanti) Then
                                    Dim att = _ent.Attributes(edsAtt.direkBagliHat)
                                    att.DefaultValue = atn.direkhatetiketi
                                    _ent.Attributes.Remove(edsAtt.direkBagliHat)
                                    _ent.Attributes.Add(edsAtt.direkBagliHat, att)
                                End If
                            End If
                            ' Both branches sort the line into the same list. The Else branch only
                            ' first attaches an empty EdsHatBagliBilgi, so every collected line
                            ' leaves with that attribute.
                            If plo.Attributes.ContainsKey(edsAtt.direkHatBagliBilgi) Then
                                If _ent.TypeAlt = EntityType.iletken Then
                                    PrimaryLines.Add(plo)
                                Else
                                    SecondaryLines.Add(plo)
                                End If
                            Else
                                Dim at As AttributeStructureShort
                                at = New AttributeStructureShort
                                at.Name = edsAtt.direkHatBagliBilgi
                                at.DefaultValue = New EdsHatBagliBilgi
                                plo.Attributes(edsAtt.direkHatBagliBilgi) = at
                                If _ent.TypeAlt = EntityType.iletken Then
                                    PrimaryLines.Add(plo)
                                Else
                                    SecondaryLines.Add(plo)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each block in SpareBlocks that passes the type test and has a non-zero pole number,
    ''' writes link data into the PrimaryLines that touch the block. It reads PrimaryLines and
    ''' SecondaryLines as CollectConnectionData left them.
    ''' </summary>
    Sub LinkPolyLinesToBlocks()


        For Each b As BlockInsert In SpareBlocks

            Dim tip = atn.direk
            ' Blocks whose definition name contains DivCaper keep the default type atn.direk even
            ' when they have a direkTipi attribute. The plain And evaluates both sides.
            If _
        b.Attributes.ContainsKey(edsAtt.direkTipi) And Not b.blok1.Name.ToUpper.Contains(atn.DivCaper) Then
                tip = CStr(b.Attributes(edsAtt.direkTipi).DefaultValue)
            End If

            ' A block with an empty type is skipped unless edsClass.gecici_enerji is set.
            If tip <> EMPTY_STRING Or edsClass.gecici_enerji Then
                Dim TrID As Integer
                Dim dno As Integer = 0

                ' nextDirekAyirma is created empty here and overwritten at the end only when at
                ' least one line is found near the block. Otherwise an existing value stays as it
                ' was.
                If Not b.Attributes.ContainsKey(edsAtt.nextDirekAyirma) Then
                    Dim at As AttributeStructureShort
                    at = New AttributeStructureShort
                    at.Name = edsAtt.nextDirekAyirma
                    at.DefaultValue = EMPTY_STRING
                    b.Attributes(edsAtt.nextDirekAyirma) = at
                End If
                ' Val reads the leading numeric part of a string. For example, Val("12abc") gives
                ' 12 and a non-numeric string gives 0.
                TrID = b.Attributes(edsAtt.TrNo).DefaultValue
                ' When direkNO is absent it is added as 0, and dno stays 0. An EnerjiliDirekNo
                ' attribute takes priority over direkNO when both exist.
                If b.Attributes.ContainsKey(edsAtt.direkNO) Then
                    dno = Val(b.Attributes(edsAtt.direkNO).DefaultValue)
                Else
                    Dim w As AttributeStructureShort
                    w = New AttributeStructureShort
                    w.Name = edsAtt.direkNO
                    w.DefaultValue = 0
                    b.Attributes.Add(edsAtt.direkNO, w)
                End If
                If b.Attributes.ContainsKey(edsAtt.EnerjiliDirekNo) Then
                    dno = Val(b.Attributes(edsAtt.EnerjiliDirekNo).DefaultValue)
                End If
                Dim gerilim0 = b.Attributes(edsAtt.HatGer0).DefaultValue
                Dim gerilim1 = b.Attributes(edsAtt.Hatger1).DefaultValue
                ' Missing voltage values fall back to atn.DefaultEnKesit and atn.DefaultBoyKesit
                ' before conversion.
                If gerilim0 Is Nothing Then gerilim0 = atn.DefaultEnKesit
                If gerilim1 Is Nothing Then gerilim1 = atn.DefaultBoyKesit
                ' The character swap runs before Val, which accepts only a period as its decimal
                ' separator and stops at the first character it cannot read.
                Dim ger0 As Double = Val(gerilim0.ToString.Replace(atn.PointChar, atn.ChangedPointChar))
                Dim ger1 As Double = Val(gerilim1.ToString.Replace(atn.PointChar, atn.ChangedPointChar))
                'elk bilgisini direğe yaz 
                If dno Then
                    ' This block runs only when dno is non-zero, so a block without a usable pole
                    ' number is left without links. The concatenated line IDs for this block
                    ' collect in direkbaglantietiketi.
                    Dim direkbaglantietiketi As String = EMPTY_STRING
                    Dim pls As Generic.Stack(Of PolyLineObj)
                    For Each plo In PrimaryLines
                        pls = New Generic.Stack(Of PolyLineObj)
                        If plo.Attributes IsNot Nothing Then
                            ' The key is read without a check because CollectConnectionData
                            ' guarantees direkHatBagliBilgi on every primary line. The value is
                            ' then rewrapped in a fresh attribute object.
                            Dim _etitem = CType(plo.Attributes.Item(edsAtt.direkHatBagliBilgi).DefaultValue, EdsHatBagliBilgi)
                            plo.Attributes.Remove(edsAtt.direkHatBagliBilgi)
                            Dim at As AttributeStructureShort
                            at = New AttributeStructureShort
                            at.Name = edsAtt.direkHatBagliBilgi
                            at.DefaultValue = _etitem
                            plo.Attributes(edsAtt.direkHatBagliBilgi) = at
                            ' Adding direkNO as 0 here ensures the later direkNO update finds the
                            ' key on every primary line.
                            If Not plo.Attributes.ContainsKey(edsAtt.direkNO) Then
                                Dim attdno As New AttributeStructureShort
                                attdno.Name = edsAtt.direkNO
                                attdno.DefaultValue = 0

                                plo.Attributes.Add(edsAtt.direkNO, attdno)
                            End If
                        End If
                    Next
                    ' Because this loop sits inside the block loop, every secondary line is
                    ' recoloured to gray, regenerated and relabelled once for each block that
                    ' reaches this point.
                    For Each plo In SecondaryLines
                        If plo.Attributes IsNot Nothing Then
                            pls = New Generic.Stack(Of PolyLineObj)
                            If plo.Attributes.ContainsKey(edsAtt.direkHatBagliBilgi) Then
                                Dim _pont = plo.Attributes.Item(edsAtt.direkHatBagliBilgi)
                                Dim _etitem = CType(_pont.DefaultValue, EdsHatBagliBilgi)
                                plo._Color = New AciColor(0.2, 0.2, 0.2)
                                plo.regen()
                                plo.direk_etiket_guncelle()
                                _pont.DefaultValue = _etitem
                                plo.Attributes(edsAtt.direkHatBagliBilgi) = _pont
                            End If
                        End If
                    Next
                    'hatları ayır, direğin uzunluk yönündekilerini al.
                    Dim bulunanlar As New List(Of PolyLineObj)
                    Dim hatPointVektorLength As New List(Of Double)
                    ' Despite its name, minLength tracks the smallest angle seen, paired with
                    ' minIndex. maxAngle and maxIndex track the largest angle.
                    Dim minLength As Double = 100000000000
                    Dim minIndex = 0
                    Dim maxAngle As Double = 0
                    Dim maxIndex = 0
                    For Each plo In PrimaryLines
                        pls = New Generic.Stack(Of PolyLineObj)
                        Dim pid = plo.ID
                        If plo.Attributes IsNot Nothing Then
                            If plo.Attributes.ContainsKey(edsAtt.direkHatBagliBilgi) Then
                                Dim _etitem = CType(plo.Attributes.Item(edsAtt.direkHatBagliBilgi).DefaultValue, EdsHatBagliBilgi)
                                ' Each end of a primary line is tested separately. An end counts
                                ' as touching when it lies closer to b.Origin than half the
                                ' block's bounding box width.
                                Dim p1 = plo.Points(0).Location
                                Dim p2 As Vector
                                ' bulunanlar and hatPointVektorLength always grow together, so
                                ' index i in one matches index i in the other. A line with both
                                ' ends inside the block is added twice.
                                If (p1 - b.Origin).Lenght < b.BOundingBox.Width / 2 Then
                                    bulunanlar.Add(plo)
                                    p2 = plo.Points(1).Location
                                    ' The angle measures the line leaving the block: from the
                                    ' x-axis to the direction from the near end toward its
                                    ' neighbouring vertex.
                                    Dim angle = ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), (p2 - p1).norm)
                                    hatPointVektorLength.Add(angle)
                                    If angle < minLength Then
                                        minIndex = hatPointVektorLength.Count - 1
                                        minLength = angle
                                    End If
                                    If angle > maxAngle Then
                                        maxIndex = hatPointVektorLength.Count - 1
                                        maxAngle = angle
                                    End If
                                End If
                                ' The far end uses the second-to-last vertex as its neighbour, so
                                ' the direction again points away from the block.
                                p1 = plo.Points(plo.Points.Count - 1).Location
                                If (p1 - b.Origin).Lenght < b.BOundingBox.Width / 2 Then
                                    bulunanlar.Add(plo)
                                    p2 = plo.Points(plo.Points.Count - 2).Location
                                    Dim angle = ActiveDocumentHost.GetAngle(New Vector(1, 0, 0), (p2 - p1).norm)
                                    hatPointVektorLength.Add(angle)
                                    If angle < minLength Then
                                        minIndex = hatPointVektorLength.Count - 1
                                        minLength = angle
                                    End If
                                    If angle > maxAngle Then
                                        maxIndex = hatPointVektorLength.Count - 1
                                        maxAngle = angle
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' siraceReference holds the indices already placed, and siralanmisBulunanlar
                    ' holds the lines in their chosen order.
                    Dim siralanmisBulunanlar As New List(Of PolyLineObj)
                    Dim siraceReference As New List(Of Integer)
                    If bulunanlar.Count > 0 Then

                        ' The order starts with the smallest angle, then the largest, then the
                        ' remaining angles in descending order. For angles [30, 170, 90, 10], the
                        ' order is 10, 170, 90, 30.
                        siralanmisBulunanlar.Add(bulunanlar(minIndex))
                        siraceReference.Add(minIndex)
                        If minIndex <> maxIndex Then
                            siralanmisBulunanlar.Add(bulunanlar(maxIndex))
                            siraceReference.Add(maxIndex)
                        End If
                        Dim m = 0
                        ' The iteration cap of 1000 bounds the loop even if no unused index is
                        ' ever found.
                        Do
                            m += 1
                            Dim mindegrind As Integer = -1
                            Dim fark As Double = 1000000.0
                            For i = 0 To hatPointVektorLength.Count - 1
                                ' The loop picks the unused angle closest below the current
                                ' maxAngle. Ties go to the lower index because the comparison is
                                ' strict.
                                If maxAngle - hatPointVektorLength(i) < fark AndAlso Not siraceReference.Contains(i) Then
                                    fark = maxAngle - hatPointVektorLength(i)
                                    mindegrind = i
                                End If
                            Next
                            ' The exit check follows the search, so the final pass ends here
                            ' without adding anything.
                            If siraceReference.Count = bulunanlar.Count Then Exit Do
                            If mindegrind <> -1 Then
                                siralanmisBulunanlar.Add(bulunanlar(mindegrind))
                                maxAngle = hatPointVektorLength(mindegrind)
                                siraceReference.Add(mindegrind)
                            End If
                        Loop While m <= 1000
                        '---------direk etiketini de yazalım.
                        Labels2.Clear()
                        ' counter numbers only the lines actually linked, and it selects the
                        ' prefix passed to AssignCircuitNumbers.
                        Dim counter As Integer = 0
                        For Each plo In siralanmisBulunanlar
                            pls = New Generic.Stack(Of PolyLineObj)
                            If plo.Attributes.ContainsKey(edsAtt.direkHatBagliBilgi) Then
                                Dim _etitem = CType(plo.Attributes.Item(edsAtt.direkHatBagliBilgi).DefaultValue, EdsHatBagliBilgi)
                                Dim p1 = plo.Points(0).Location
                                Dim e = plo.Points.Count - 1
                                Dim p2 = plo.Points(e).Location

                                ' A line whose first vertex is near the block is linked as it is.
                                ' Both the TrID field and the BagliDirekNo field receive TrID.
                                If (p1 - b.Origin).Lenght < b.BOundingBox.Width / 2 Then
                                    direkbaglantietiketi += CStr(plo.ID) & atn.AyrimDelimeter
                                    pls.Push(plo)
                                    Dim _altplo As New AttributeStructureShort
                                    _altplo.Name = edsAtt.direkHatBagliBilgi
                                    ' The voltage values for this block are stored in the line's
                                    ' EdsHatBagliBilgi, and direkNO on the line is set to TrID.
                                    _etitem.BagliTrID = TrID
                                    _etitem.Enerjili = True
                                    _etitem.BagliDirekNo = TrID
                                    _etitem.Gerilim0 = ger0
                                    _etitem.Gerilim1 = ger1
                                    _altplo.DefaultValue = _etitem
                                    plo.Attributes(edsAtt.direkHatBagliBilgi) = _altplo

                                    If plo.Attributes.ContainsKey(edsAtt.direkNO) Then
                                        Dim _altTr = plo.Attributes.Item(edsAtt.direkNO)
                                        _altTr.DefaultValue = TrID
                                        plo.Attributes(edsAtt.direkNO) = _altTr
                                    End If
                                ElseIf (p2 - b.Origin).Lenght < b.BOundingBox.Width / 2 Then
                                    ' When only the last vertex is near the block, the vertices
                                    ' are reversed so the block end becomes vertex 0. The bounding
                                    ' box is then updated and the polyline regenerated before
                                    ' linking.
                                    Dim plp As New List(Of PolylineVertex)

                                    ' For example, vertices A, B, C become C, B, A.
                                    For i = plo.Points.Count - 1 To 0 Step -1
                                        plp.Add(plo.Points(i))
                                    Next
                                    plo.Points = plp.ToArray
                                    plp = Nothing
                                    plo.BBoxupdate()
                                    plo.regen()
                                    direkbaglantietiketi += CStr(plo.ID) & atn.AyrimDelimeter
                                    pls.Push(plo)
                                    Dim _altplo As New AttributeStructureShort
                                    _altplo.Name = edsAtt.direkHatBagliBilgi
                                    _etitem.BagliTrID = TrID
                                    _etitem.Enerjili = True
                                    _etitem.BagliDirekNo = TrID
                                    _etitem.Gerilim0 = ger0
                                    _etitem.Gerilim1 = ger1
                                    _altplo.DefaultValue = _etitem
                                    plo.Attributes(edsAtt.direkHatBagliBilgi) = _altplo
                                    If plo.Attributes.ContainsKey(edsAtt.direkNO) Then
                                        Dim _altTr = plo.Attributes.Item(edsAtt.direkNO)
                                        _altTr.DefaultValue = TrID
                                        plo.Attributes(edsAtt.direkNO) = _altTr
                                    End If
                                End If
                                ' pls holds at most this one line, so AssignCircuitNumbers is
                                ' called once per linked line.
                                If pls.Count > 0 Then
                                    counter += 1
                                    ' Counters 1 to 15 map to a numbered prefix. Above 15, no case
                                    ' matches, and the prefix stays at its initial value of
                                    ' atn.OneBoru.
                                    Dim prefix As String = atn.OneBoru
                                    Select Case counter
                                        Case 1
                                            prefix = atn.OneBoru
                                        Case 2
                                            prefix = atn.IkiBoru
                                        Case 3
                                            prefix = atn.UcBoru
                                        Case 4
                                            prefix = atn.DortBoru
                                        Case 5
                                            prefix = atn.BesBoru
                                        Case 6
                                            prefix = atn.AltıBoru
                                        Case 7
                                            prefix = atn.YediBoru
                                        Case 8
                                            prefix = atn.SekizBoru
                                        Case 9
                                            prefix = atn.DokuzBoru
                                        Case 10
                                            prefix = atn.OnBoru
                                        Case 11
                                            prefix = atn.OnBirBoru
                                        Case 12
                                            prefix = atn.OnIkiBoru
                                        Case 13
                                            prefix = atn.OnUcBoru
                                        Case 14
                                            prefix = atn.OnDortBoru
                                        Case 15
                                            prefix = atn.OnBesBoru

                                    End Select
                                    ' The label passed to AssignCircuitNumbers is the prefix
                                    ' joined with atn.HatTipiEtiketJumaText.
                                    AssignCircuitNumbers(b, pls, prefix & atn.HatTipiEtiketJumaText)
                                End If
                            End If

                            pls = Nothing
                        Next
                        ' The stored value lists each linked line's ID in order, each followed by
                        ' the delimiter. For example, IDs 12 and 40 give "12", delimiter, "40",
                        ' delimiter.
                        Dim _at As New AttributeStructureShort
                        _at.Name = edsAtt.nextDirekAyirma
                        _at.DefaultValue = direkbaglantietiketi
                        b.Attributes(edsAtt.nextDirekAyirma) = _at
                    End If
                End If
            End If


        Next

    End Sub
End Module
End Namespace
