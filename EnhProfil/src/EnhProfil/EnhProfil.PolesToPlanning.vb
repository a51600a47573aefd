' Rebuilds the pole blocks of the active document from its pole list. It first removes the old
' pole blocks and the selected conductor polylines from each layer, along with the label texts or
' label blocks tied to them by an id attribute, and keeps the removed pole blocks in a list. Then,
' for each pole, it picks a block name, layer and property values from the pole's project kind and
' carrier type, inserts a new block at the pole position and writes the pole's data into the
' block's attributes. It reuses flags from an old block found at the same spot. A last pass hands
' consecutive pole pairs to iletkengonder. Option Compare Text makes the string = comparisons here
' case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices

Namespace EnhProfil
    Partial Public Class EnhProfil

        ''' <summary>
        ''' Needs the document object read through the Dr chain; without it the routine shows a
        ''' message and does nothing. Errors in the main part are caught and shown in a message box,
        ''' which ends the run.
        ''' </summary>
        Public Shared Sub direkleri_Planlamaya_Gonder()
            Dim bos As Object
            If CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get) Is Nothing Then
                MsgBox(TextResources.Lz())
                Exit Sub
            End If
            ' Default carried to the main form when a pole has nothing else to give. It is
            ' overwritten per pole from Direk_Tesis_Durumu.
            Dim traversdici As ObjLib.HesaplaTipi = ObjLib.HesaplaTipi.Yoket
            ' This block runs only when the value read through this property chain is zero. Its
            ' exceptions are shown, but the routine still goes on to the removal pass below.
            If CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get), TextResources.LH(), CallType.Get) = 0 Then
                Try
                    Dim p As ObjLib.ProjeBilgiTip = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.NE(), CallType.Get), ObjLib.ProjeBilgiTip)
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.Ne(), CallType.Method, 1, 1)
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.NF(), CallType.Method)
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.Nf(), CallType.Let, False)
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.NG(), CallType.Method)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            ' From here on, any exception stops all remaining work. Removals already made stay in
            ' effect.
            Try
                CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.Ng(), CallType.Method)
                Dim pro As New List(Of ObjLib.BlockInsert)
                Dim pb As ObjLib.ProjeBilgiTip = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.DS(), CallType.Get), ObjLib.ProjeBilgiTip)
                ' Lazily fills the NH member from Nh when it is still Nothing, then calls NI on
                ' it. On later runs, when NH is set, both steps are skipped.
                If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.NH(), CallType.Get) Is Nothing Then
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.NH(), CallType.Let, CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.Nh(), CallType.Get))
                    CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.NH(), CallType.Get), TextResources.NI(), CallType.Method)
                End If
                ' *****************************************************************************************************
                For Each x As ObjLib.Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                    ' Handles to delete are gathered here. The layer is only changed after its
                    ' scan ends, so the list being enumerated is not modified mid-loop.
                    Dim slist = New ArrayList
                    ' Entities are stored as GCHandle pointers. FromIntPtr(...).Target gives back
                    ' the managed Entity object.
                    For Each ptr As IntPtr In x.CollectionEntities
                        Dim e As ObjLib.Entity = CType(GCHandle.FromIntPtr(ptr).Target, ObjLib.Entity)
                        Select Case e.Type
                            Case ObjLib.EntityType.PolyLine
                                ' Only polylines flagged as iletken are candidates. A missing Ni
                                ' attribute leaves goster at the dK value, so such a polyline is
                                ' then selected only through the NJ key.
                                If e.TypeAlt = ObjLib.EntityType.iletken Then
                                    Dim goster As String = TextResources.dK()
                                    If e.Attributes.ContainsKey(TextResources.Ni()) Then
                                        goster = CStr(e.Attributes(TextResources.Ni()).DefaultValue)
                                    End If
                                    ' A polyline is removed if it has an NJ attribute or its Ni
                                    ' value equals mh. Or (not OrElse) evaluates both sides, which
                                    ' is harmless here.
                                    If e.Attributes.ContainsKey(TextResources.NJ()) Or goster = TextResources.mh() Then
                                        slist.Add(e.Handle)
                                        ' The label id comes from the Nj attribute. If that
                                        ' attribute is absent it stays 0, and then only labels
                                        ' whose Uniqid is 0 are picked up.
                                        Dim gosid As Integer = 0
                                        If e.Attributes.ContainsKey(TextResources.Nj()) Then
                                            gosid = CInt(e.Attributes(TextResources.Nj()).DefaultValue)
                                        End If
                                        For Each x2 As ObjLib.Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                                            For Each ptr2 As IntPtr In x2.CollectionEntities
                                                Dim e2 As ObjLib.Entity = CType(GCHandle.FromIntPtr(ptr2).Target, ObjLib.Entity)
                                                ' Polyline labels are matched only as Text entities
                                                ' of the label kind, by comparing Uniqid with the
                                                ' id.
                                                If e2.Type = ObjLib.EntityType.Text AndAlso e2.TypeAlt = ObjLib.EntityType.planlama_text_etiket AndAlso CType(e2, ObjLib.TextObj).Uniqid = gosid Then
                                                    slist.Add(e2.Handle)
                                                End If
                                            Next
                                        Next
                                    End If
                                End If
                            Case ObjLib.EntityType.Insert
                                ' Only pole blocks that carry the NJ key are removed. Blocks
                                ' created below get that key added, so the next run can find and
                                ' replace them.
                                If e.TypeAlt = ObjLib.EntityType.planlama_direk AndAlso e.Attributes.ContainsKey(TextResources.NJ()) Then
                                    slist.Add(e.Handle)
                                    ' Removed pole blocks are kept in pro so the placement loop
                                    ' can recover their flags and NK value by position.
                                    pro.Add(CType(e, ObjLib.BlockInsert))
                                    Dim gosid As Integer = 0
                                    If e.Attributes.ContainsKey(TextResources.Nj()) Then
                                        gosid = CInt(e.Attributes(TextResources.Nj()).DefaultValue)
                                    End If
                                    For Each x2 As ObjLib.Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.fP(), CallType.Get)
                                        For Each ptr2 As IntPtr In x2.CollectionEntities
                                            Dim e2 As ObjLib.Entity = CType(GCHandle.FromIntPtr(ptr2).Target, ObjLib.Entity)
                                            ' Pole labels can be either plain text, matched by
                                            ' Uniqid, or label blocks, matched by their Nj
                                            ' attribute value.
                                            Select Case e2.Type
                                                Case ObjLib.EntityType.Text
                                                    If e2.TypeAlt = ObjLib.EntityType.planlama_text_etiket Then
                                                        If CType(e2, ObjLib.TextObj).Uniqid = gosid Then
                                                            slist.Add(e2.Handle)
                                                        End If
                                                    End If
                                                Case ObjLib.EntityType.Insert
                                                    If e2.TypeAlt = ObjLib.EntityType.planlama_text_etiket Then
                                                        If e2.Attributes IsNot Nothing Then
                                                            If e2.Attributes.ContainsKey(TextResources.Nj()) Then
                                                                Dim secid As Object = e2.Attributes(TextResources.Nj()).DefaultValue
                                                                ' Compares an Integer with an Object. The comparison
                                                                ' is resolved at run time, so a numeric string such
                                                                ' as "12" also matches id 12.
                                                                If gosid = secid Then
                                                                    slist.Add(e2.Handle)
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    Next
                                End If
                        End Select
                    Next
                    For i = 0 To slist.Count - 1
                        ' Removal goes through each entity's own _Layer, so labels found on other
                        ' layers are removed from the layer that holds them, not from x.
                        CType(GCHandle.FromIntPtr(CType(slist(i), IntPtr)).Target, ObjLib.Entity)._Layer.CollectionEntities.Remove(CType(slist(i), IntPtr))
                    Next
                    slist = Nothing
                Next
                ' *****************************************************************************************************
                Dim pdr As ENH_profil = CType(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), ENH_profil)
                Dim bou As Object = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.Li(), CallType.Get), TextResources.LJ(), CallType.Get)
                ' dlist is read again after DirekOlmayanNoktaEkle runs, so the matching below sees
                ' the points that call leaves in place.
                Dim dlist As ObjLib.KotPtStructure() = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.fD(), CallType.Get), ObjLib.KotPtStructure())
                Dim dl As ObjLib.Layers = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.MG(), CallType.Get), ObjLib.Layers)
                ' If the value read through this chain is zero, the routine stops here, after the
                ' old blocks are already gone.
                If CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get), TextResources.LH(), CallType.Get) = 0 Then Exit Sub
                Dim iki As ObjLib.Direk = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get, 0), ObjLib.Direk)
                Dim direkostr As String = TextResources.dK()
                Dim direkozell As ObjLib.DirekOzellikFlag = ObjLib.DirekOzellikFlag.YokBirsey
                Dim ayarDegeri1 As Double = CDbl(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dj(), CallType.Get))
                Dim ayarDegeri2 As Double = CDbl(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dJ(), CallType.Get))
                DirekOlmayanNoktaEkle()
                ' Re-reads the point list after the call above, which may change it; the earlier
                ' read at 106 is replaced.
                dlist = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.fD(), CallType.Get), ObjLib.KotPtStructure())
                ' Becomes True once a pole numbered 0 is of the separation kind. From then on,
                ' displayed pole numbers are DirekNo itself instead of DirekNo + 1.
                Dim ayirimvar As Boolean = False
                For Each c As ObjLib.Direk In CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get)
                    Dim poleBlock As ObjLib.BlockInsert = Nothing
                    iki = c
                    If c.DirekNo = 0 AndAlso c.Direktasiyicitip = ObjLib.direktasimatip.AyirmaDireği Then
                        ayirimvar = True
                    End If
                    Dim yd As ObjLib.Vector = c.SomeNokta.utm
                    ' Reset for each pole, so values from an earlier pole's match never leak into
                    ' an unmatched pole.
                    direkostr = TextResources.dK()
                    direkozell = ObjLib.DirekOzellikFlag.YokBirsey
                    Dim bulundu As Boolean = False
                    ' Finds an old block at this pole's spot within 1 unit in X and Y. Example: yd
                    ' = (500, 300) and bou = (100, 50); an old origin of (399.6, 250.3) gives
                    ' (499.6, 300.3), which matches. The first match wins.
                    For Each d2 As ObjLib.BlockInsert In pro
                        Dim t = CStr(d2.Attributes(TextResources.mH()).DefaultValue)

                        ' Only old blocks whose mH attribute equals mh or mI are considered. These
                        ' are the two values written into GenelDirekTipi below.
                        If t = TextResources.mh() Or t = TextResources.mI() Then
                            Dim oldBlockPos As ObjLib.Vector = d2.Origin + CType(bou, ObjLib.Vector)
                            If Math.Abs(oldBlockPos.X - yd.X) < 1 AndAlso Math.Abs(oldBlockPos.Y - yd.Y) < 1 Then
                                direkostr = CStr(d2.Attributes(TextResources.NK()).DefaultValue)

                                ' Keeps the old block's NK value and its flag set, read from mO as
                                ' an integer. Both are reapplied to the new block further down.
                                direkozell = CType(CInt(d2.Attributes(TextResources.mO()).DefaultValue), ObjLib.DirekOzellikFlag)
                                bulundu = True
                                Exit For
                            End If
                        End If
                    Next
                    If poleBlock Is Nothing Then
                        Dim vgodlu As Boolean = False
                        ' The pole qualifies if its position lies within 0.01 in X and Y of a
                        ' point in dlist.
                        For Each di As ObjLib.KotPtStructure In dlist
                            If Math.Abs(di.utm.X - c.SomeNokta.utm.X) < 0.01 AndAlso Math.Abs(di.utm.Y - c.SomeNokta.utm.Y) < 0.01 Then
                                vgodlu = True
                                Exit For
                            End If
                        Next
                        bos = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get)
                        ' Inner poles need a dlist match; otherwise a message naming the pole is
                        ' shown and no block is made. Example: if the value read is 10, poles 0
                        ' and 9 are always placed, while poles 1 to 8 need a match.
                        If (Not (vgodlu) And c.DirekNo > 0) And c.DirekNo < CallByName(bos, TextResources.LH(), CallType.Get) - 1 Then
                            If Not ayirimvar Then
                                ' The number shown follows the same rule as the mM attribute
                                ' written later: DirekNo + 1, or DirekNo once a separation pole at
                                ' 0 was seen.
                                MsgBox(CStr(c.DirekNo + 1) & TextResources.Nk())
                            Else
                                MsgBox(CStr(c.DirekNo) & TextResources.Nk())
                            End If
                        Else
                            ' Default target layer is NL. It is switched to NM for separation
                            ' poles and to Nn for transformer poles.
                            Dim direklayer = CType(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.NL()), ObjLib.Layers)
                            Dim dirlayer As Object = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.FZ())
                            ' The main form is told the pole's project type before the property
                            ' values and the block are handed to it.
                            CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.ND(), CallType.Let, c.TipProje)
                            ' Starts from the default value and fills only the fields that apply.
                            ' TrafoGerilim1 and TrafoGerilim2 are set only on the non-Tesis
                            ' transformer branch.
                            Dim dproperty As ObjLib.DirekProp = Nothing
                            dproperty.DirekCinsi = TextResources.fu()
                            bos = CallByName(c.TipProje, TextResources.Gu(), CallType.Get)
                            ' Picks DirekCinsi from the project kind. For Hat, the fv value
                            ' replaces fu when the project's pole type string equals MJ. Any kind
                            ' not listed keeps fu.
                            If bos = ObjLib.DirekCesitType.Hat Then
                                dproperty.DirekCinsi = TextResources.fu()
                                If pb.projeDirekTipstr = TextResources.MJ() Then
                                    dproperty.DirekCinsi = TextResources.fv()
                                End If
                            ElseIf bos = ObjLib.DirekCesitType.Tesis Then
                                dproperty.DirekCinsi = TextResources.fU()
                            ElseIf bos = ObjLib.DirekCesitType.AGTesisatTipProjesi Then
                                dproperty.DirekCinsi = TextResources.fW()
                            ElseIf bos = ObjLib.DirekCesitType.YgTrafoTipProjesi_ Then
                                dproperty.DirekCinsi = TextResources.fv()
                            ElseIf bos = ObjLib.DirekCesitType.Yok Then
                                dproperty.DirekCinsi = TextResources.Nl()
                            End If
                            If c.Direktasiyicitip = ObjLib.direktasimatip.AyirmaDireği Then
                                direklayer = CType(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.NM()), ObjLib.Layers)
                            End If

                            ' Starts from the pole's own state. A separation pole overrides it to
                            ' zayif before it is passed to the main form.
                            traversdici = c.Direk_Tesis_Durumu
                            Dim blockAdi = TextResources.Nm()
                            ' On Tesis projects, transformer poles get block NN on layer Nn. Other
                            ' poles get NO, or No for separation poles. Outside Tesis, transformer
                            ' poles also get NN/Nn, and the rest keep the Nm default.
                            If CallByName(c.TipProje, TextResources.Gu(), CallType.Get) = ObjLib.DirekCesitType.Tesis Then
                                dproperty.DirekCinsi = TextResources.fU()
                                If c.Direktasiyicitip = ObjLib.direktasimatip.Trafo Then
                                    dproperty.GenelDirekTipi = TextResources.mI()
                                    blockAdi = TextResources.NN()
                                    direklayer = CType(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.Nn()), ObjLib.Layers)
                                    dproperty.TrafoGucu = c.TrafoGucu

                                Else
                                    blockAdi = TextResources.NO()
                                    dproperty.GenelDirekTipi = TextResources.mh()
                                    dproperty.TrafoGucu = 0
                                    If c.Direktasiyicitip = ObjLib.direktasimatip.AyirmaDireği Then
                                        blockAdi = TextResources.No()
                                    End If

                                End If
                            ElseIf c.Direktasiyicitip = ObjLib.direktasimatip.Trafo Then
                                dproperty.GenelDirekTipi = TextResources.mI()
                                blockAdi = TextResources.NN()
                                direklayer = CType(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.Nn()), ObjLib.Layers)
                                dproperty.TrafoGucu = c.TrafoGucu
                                dproperty.TrafoGerilim1 = TextResources.NP()
                                dproperty.TrafoGerilim2 = TextResources.Np()

                            Else
                                dproperty.GenelDirekTipi = TextResources.mh()
                                dproperty.TrafoGucu = 0
                            End If
                            ' Property values and traversdici are set on the main form before the
                            ' NR and Nr calls that receive the new block, so they are in place
                            ' when those calls run.
                            CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.NQ(), CallType.Let, dproperty)
                            If c.Direktasiyicitip = ObjLib.direktasimatip.AyirmaDireği Then
                                traversdici = ObjLib.HesaplaTipi.zayif
                            End If
                            CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.Nq(), CallType.Let, traversdici)
                            ' The block is placed at the pole position minus bou, the inverse of
                            ' the offset used when matching old blocks, with unit scale and zero
                            ' rotation.
                            poleBlock = New ObjLib.BlockInsert(yd - CType(bou, ObjLib.Vector), New ObjLib.Vector(1, 1, 1), New ObjLib.Vector(0, 0, 0), blockAdi, AppSession.GetGlID(), direklayer, New ObjLib.AciColor(256), CType(dirlayer, ObjLib.CizgiTipi), ObjLib.LineWeight.ByLayer)
                            ' Marking the block as planlama_direk lets a later run pick it up in
                            ' the removal pass.
                            poleBlock.TypeAlt = ObjLib.EntityType.planlama_direk
                            poleBlock.BBoxupdate()
                            poleBlock.regen()
                            poleBlock.ShowLabel = True
                            CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.NR(), CallType.Method, poleBlock)
                            CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.Nr(), CallType.Method, poleBlock)
                            ' Labels are added after the NR and Nr calls. The bounding box is
                            ' updated again because the labels change the block's extent.
                            poleBlock.direk_etiket_ekle(poleBlock)
                            poleBlock.BBoxupdate()

                            If poleBlock IsNot Nothing Then

                                ' Adds an NJ attribute when the block definition has none. The
                                ' removal pass only selects pole blocks that carry this key.
                                If Not poleBlock.Attributes.ContainsKey(TextResources.NJ()) Then
                                    Dim attr As ObjLib.AttributeStructureShort = Nothing
                                    attr.Name = TextResources.NJ()
                                    attr.DefaultValue = TextResources.dq()
                                    poleBlock.Attributes.Add(TextResources.NJ(), attr)
                                End If

                                ' Repeats the project kind mapping for the mk attribute.
                                ' ozelsablonum marks the two cases using fv; for those, the pole
                                ' type attribute gets an NS prefix.
                                Dim dDirektasiyicitip As ObjLib.DirekCesitType = CType(CallByName(c.TipProje, TextResources.Gu(), CallType.Get), ObjLib.DirekCesitType)
                                Dim ozelsablonum As Boolean = False
                                Select Case dDirektasiyicitip
                                    Case ObjLib.DirekCesitType.AGTesisatTipProjesi
                                        attribueUpdate(TextResources.mk(), TextResources.fW(), poleBlock)
                                    Case ObjLib.DirekCesitType.Tesis
                                        attribueUpdate(TextResources.mk(), TextResources.fU(), poleBlock)
                                    Case ObjLib.DirekCesitType.Hat
                                        If pb.projeDirekTipstr = TextResources.MJ() Then
                                            attribueUpdate(TextResources.mk(), TextResources.fv(), poleBlock)
                                            ozelsablonum = True
                                        Else
                                            attribueUpdate(TextResources.mk(), TextResources.fu(), poleBlock)

                                        End If
                                    Case ObjLib.DirekCesitType.YgTrafoTipProjesi_
                                        attribueUpdate(TextResources.mk(), TextResources.fv(), poleBlock)
                                        ozelsablonum = True
                                    Case ObjLib.DirekCesitType.Yok
                                        attribueUpdate(TextResources.mk(), TextResources.Nl(), poleBlock)

                                End Select
                                If Not ozelsablonum Then
                                    attribueUpdate(TextResources.mJ(), c.DirekTipi, poleBlock)
                                Else
                                    ' In the fv cases, the stored pole type is NS followed by
                                    ' DirekTipi with every Ey occurrence replaced by dK.
                                    attribueUpdate(TextResources.mJ(), TextResources.NS() + c.DirekTipi.Replace(TextResources.Ey(), TextResources.dK()), poleBlock)

                                End If
                                If Not ayirimvar Then
                                    attribueUpdate(TextResources.mM(), CStr(c.DirekNo + 1), poleBlock)
                                Else
                                    attribueUpdate(TextResources.mM(), CStr(c.DirekNo), poleBlock)
                                End If
                                Dim sabstrr As String = TextResources.dK()

                                ' Joins seven fields of the template curve with the GV separator.
                                ' The conductor type is written as its integer value.
                                With c.SablonEgrisi

                                    sabstrr = .ozelSablon & TextResources.GV() & .ozel_sicaklik & TextResources.GV() & .Ozel_MaxParabol & TextResources.GV() & .Ozel_MinParabol & TextResources.GV() & .bolgeno & TextResources.GV() & .a_ort & TextResources.GV() & CInt(.iletkenTipi)
                                End With
                                ' Resets traversdici to the pole's own state, so the NA and mz
                                ' attributes below do not carry the separation-pole override.
                                traversdici = c.Direk_Tesis_Durumu
                                attribueUpdate(TextResources.mL(), CStr(c.SablonEgrisi.bolgeno), poleBlock)

                                attribueUpdate(TextResources.mK(), CStr(c.DirekBoyu), poleBlock)
                                attribueUpdate(TextResources.mi(), CStr(Val(CallByName(c.TipProje, TextResources.iI(), CallType.Get))), poleBlock)
                                attribueUpdate(TextResources.ml(), sabstrr, poleBlock)
                                attribueUpdate(TextResources.mn(), CStr(c.SablonBoyu), poleBlock)
                                attribueUpdate(TextResources.mN(), CStr(c.SablonBoyuOzel), poleBlock)
                                attribueUpdate(TextResources.mj(), CStr(c.Direktasiyicitip), poleBlock)
                                attribueUpdate(TextResources.Ns(), CStr(c.Direktasiyicitip), poleBlock)

                                attribueUpdate(TextResources.mP(), CStr(c.TraversTertipTipi), poleBlock)
                                attribueUpdate(TextResources.mp(), c.TraversTipi, poleBlock)
                                attribueUpdate(TextResources.mQ(), c.TraversTipiOrta, poleBlock)
                                attribueUpdate(TextResources.mq(), c.TraversTipiAlt, poleBlock)

                                attribueUpdate(TextResources.mR(), c.izolatorTipi_sol, poleBlock)
                                attribueUpdate(TextResources.mr(), c.izolatorTipi_orta, poleBlock)
                                attribueUpdate(TextResources.mS(), c.izolatorTipi_sag, poleBlock)
                                attribueUpdate(TextResources.ms(), CStr(c.TemelTipNo), poleBlock)
                                attribueUpdate(TextResources.mt(), CStr(c.GevsekBag), poleBlock)
                                attribueUpdate(TextResources.mT(), CStr(c.ayirimMesafe), poleBlock)

                                attribueUpdate(TextResources.mw(), CStr(c.BransmanTraversTepe), poleBlock)
                                attribueUpdate(TextResources.mX(), CStr(c.BransmanTravers), poleBlock)
                                attribueUpdate(TextResources.mx(), c.BransmanTraversTipi, poleBlock)

                                attribueUpdate(TextResources.mU(), CStr(c.TrafoGucu), poleBlock)
                                attribueUpdate(TextResources.mv(), CStr(c.YeraltiGecisi), poleBlock)
                                attribueUpdate(TextResources.mW(), c.YeraltiKabloKesiti, poleBlock)

                                attribueUpdate(TextResources.mY(), CStr(c.Seksiyoner), poleBlock)
                                attribueUpdate(TextResources.my(), CStr(c.SeksiyonerTipi), poleBlock)
                                attribueUpdate(TextResources.mZ(), CStr(c.SeksiyonerBoyu), poleBlock)

                                ' Each attribueUpdate call writes one attribute of poleBlock,
                                ' keyed by a TextResources name, mostly as the CStr form of a pole
                                ' field.
                                attribueUpdate(TextResources.mZ(), CStr(c.SeksiyonerBoyu), poleBlock)
                                attribueUpdate(TextResources.NA(), CStr(CInt(traversdici)), poleBlock)

                                attribueUpdate(TextResources.Na(), CStr(c.Direk_Travers_Tesis_Durumu), poleBlock)
                                attribueUpdate(TextResources.NB(), CStr(c.Direk_iletken_Tesis_Durumu), poleBlock)
                                attribueUpdate(TextResources.mz(), CStr(CInt(traversdici)), poleBlock)
                                attribueUpdate(TextResources.Nb(), CStr(c.DirekTraversTolerans), poleBlock)

                                ' Builds the flag set from the matched old block's flags, or from
                                ' YokBirsey when none matched. Each add and subtract is guarded by
                                ' HasFlag, so no flag is added twice or removed when absent.
                                If poleBlock.Attributes.ContainsKey(TextResources.mO()) Then
                                    Dim direkozel As ObjLib.AttributeStructureShort = poleBlock.Attributes(TextResources.mO())
                                    Dim secim As ObjLib.DirekOzellikFlag = direkozell
                                    ' Kilitli is added when the pole is locked. A lock inherited
                                    ' from the old block is kept even if the pole itself is not
                                    ' locked.
                                    If Not c.Kilitli = 0 Then
                                        If Not secim.HasFlag(ObjLib.DirekOzellikFlag.Kilitli) Then
                                            secim += ObjLib.DirekOzellikFlag.Kilitli
                                        End If
                                    End If
                                    ' Both multi-pole flags are cleared first, then set again from
                                    ' ikizDirek: 1 gives Çift_direk and 2 gives iç_çoklu_direk.
                                    ' Example: old flags Kilitli+Çift_direk with ikizDirek 2 give
                                    ' Kilitli+iç_çoklu_direk.
                                    If secim.HasFlag(ObjLib.DirekOzellikFlag.iç_çoklu_direk) Then
                                        secim -= (ObjLib.DirekOzellikFlag.iç_çoklu_direk)

                                    End If
                                    If secim.HasFlag(ObjLib.DirekOzellikFlag.Çift_direk) Then
                                        secim -= (ObjLib.DirekOzellikFlag.Çift_direk)
                                    End If
                                    If c.ikizDirek = 1 Then
                                        secim += (ObjLib.DirekOzellikFlag.Çift_direk)
                                    ElseIf c.ikizDirek = 2 Then
                                        secim += (ObjLib.DirekOzellikFlag.iç_çoklu_direk)
                                    End If
                                    ' The flag set is stored in the local attribute copy.
                                    direkozel.DefaultValue = secim
                                    If bulundu = True Then
                                        If secim.HasFlag(ObjLib.DirekOzellikFlag.Kilitli) Then
                                            secim -= ObjLib.DirekOzellikFlag.Kilitli

                                        End If

                                    End If
                                    If secim.HasFlag(ObjLib.DirekOzellikFlag.Kilitli) Then
                                        secim -= ObjLib.DirekOzellikFlag.Kilitli

                                    End If

                                    ' The attribute is a copy, so it must be written back for the
                                    ' change to reach the block.
                                    poleBlock.Attributes(TextResources.mO()) = direkozel
                                End If


                                ' Block names containing NT get extra attributes. NZ and Nz reuse
                                ' the NP and Np values also given to TrafoGerilim1 and
                                ' TrafoGerilim2.
                                If blockAdi.Contains(TextResources.NT()) Then
                                    attribueUpdate(TextResources.Nt(), CStr(c.Direk_Tesis_Durumu), poleBlock)
                                    attribueUpdate(TextResources.mu(), CStr(c.TrafoGucu), poleBlock)

                                    attribueUpdate(TextResources.NU(), TextResources.Nu(), poleBlock)
                                    attribueUpdate(TextResources.NV(), TextResources.Nv(), poleBlock)
                                    attribueUpdate(TextResources.NW(), TextResources.Nw(), poleBlock)
                                    attribueUpdate(TextResources.NX(), TextResources.Nx(), poleBlock)
                                    attribueUpdate(TextResources.NY(), TextResources.Ny(), poleBlock)
                                    attribueUpdate(TextResources.NZ(), TextResources.NP(), poleBlock)
                                    attribueUpdate(TextResources.Nz(), TextResources.Np(), poleBlock)

                                End If

                                If Not poleBlock Is Nothing Then

                                    ' nA is set to -1000 only while topraklamagonder runs, and is
                                    ' returned to 0 right after it.
                                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.nA(), CallType.Let, -1000)

                                    topraklamagonder(poleBlock, c)
                                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.nA(), CallType.Let, 0)
                                End If
                                ' Labels and geometry are refreshed only after every attribute is
                                ' written, so they reflect the final values.
                                poleBlock.direk_etiket_guncelle()
                                poleBlock.regen()
                                CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.na(), CallType.Method, c, poleBlock)
                                ' When the old block at this spot was locked, its NK value
                                ' replaces the new one, so a locked pole keeps its earlier NK.
                                If bulundu Then
                                    If poleBlock.Attributes IsNot Nothing Then
                                        Dim dirkozel As ObjLib.AttributeStructureShort = poleBlock.Attributes(TextResources.NK())
                                        If direkozell.HasFlag(ObjLib.DirekOzellikFlag.Kilitli) Then
                                            dirkozel.DefaultValue = direkostr
                                            poleBlock.Attributes(TextResources.NK()) = dirkozel
                                        End If
                                    End If


                                End If

                            End If
                        End If
                    End If

                Next
                ' Conductor pass. iki holds the previous pole and circ the current one. With poles
                ' 0, 1, 2 in that order, iletkengonder gets (0,1) then (1,2); pole 0 only seeds
                ' iki.
                iki = CType(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get, 0), ObjLib.Direk)
                Dim iletkenGecmisi As ObjLib.iletken_history_type = CType(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.nB(), CallType.Get), ObjLib.iletken_history_type)
                For Each circ As ObjLib.Direk In CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get), TextResources.Lh(), CallType.Get)
                    If circ.DirekNo > 0 Then
                        ' Before each pair, the cable type, circuit count and cable count in the
                        ' history value are cleared. The value is written back to the main form so
                        ' iletkengonder starts from these cleared entries.
                        iletkenGecmisi.ComboKabloTipi = TextResources.dK()
                        iletkenGecmisi.ComboDevreAdedi_ = 0
                        iletkenGecmisi.ComboKabloAdedi = 0
                        CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.nB(), CallType.Let, iletkenGecmisi)
                        iletkengonder(iki, circ)
                    End If
                    iki = circ

                Next
                ' Releases the list of old blocks once all poles and conductor pairs are done.
                pro = Nothing
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Sub

    End Class
End Namespace
