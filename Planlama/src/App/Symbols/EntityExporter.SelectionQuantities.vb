' Builds a fresh quantity list from the entities the user selected, which arrive as GCHandle
' pointers. For each entity, the sub-type, layer name, block name and attributes pick a material
' or position code and a quantity. These are recorded through PlanningState.AddMeasurementItems,
' ProcessPosition, ProcessMaterial, AddPolylineMaterials and GetKanalKablolari. The price book in
' SecilenBirimFiyatKitabi is loaded first if it is empty. PlanningState.MeasurementItems is then
' replaced, so each call reflects only the current selection. Block inserts also expand a sub-item
' list held in their jn attribute, and an error on one entity is shown without stopping the rest.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports ObjLib
Imports Planlama
Imports Planlama.classplanlama
Imports Localization

#End Region

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Each pointer must come from GCHandle.ToIntPtr on a handle that is still allocated when this
    ''' runs. The handles are only read here and never freed, so releasing them stays with the
    ''' caller.
    ''' </summary>
    Sub ProcessHandles(ByVal XSecilentypename As List(Of IntPtr))

        ' Runs only when no book is loaded, so the load happens once. Later calls reuse the books
        ' already in SecilenBirimFiyatKitabi.Kitaplar.
        If SecilenBirimFiyatKitabi.Kitaplar.Count = 0 Then

            ' OrnekMetraj1 takes a TreeView as its second argument, so a throwaway control is
            ' built only to satisfy it and is released straight after the call.
            Dim hesaplaoku As New TreeView
            hesaplaoku.Nodes.Clear()
            SecilenBirimFiyatKitabi.OrnekMetraj1(UiStrings.hH(), hesaplaoku)
            hesaplaoku = Nothing
        End If

        ' The list is rebuilt from scratch on every call rather than appended to. Two calls in a
        ' row therefore never sum their quantities.
        PlanningState.MeasurementItems = Nothing
        PlanningState.MeasurementItems = New List(Of MetrajPozTip)
        Dim TBant As Integer = 0


        ' Entities are handled in the order of the pointer list. Items are appended in that same
        ' order.
        For Each SecilenPtr As IntPtr In XSecilentypename
            ' This line sits outside the Try below. A zero or stale pointer therefore ends the
            ' whole call instead of skipping one entity.
            Dim handl As GCHandle = GCHandle.FromIntPtr(SecilenPtr)
            ' Late-bound assignment from Object. If the handle's target is Nothing, the TypeAlt
            ' read below throws inside the Try and only this entity is skipped.
            Dim SecilenEntity As Entity = handl.Target
            ''secilen objelerden açıklamaları seçilmiş obje nin tipine göre doldurur
            Try
                ' Entity kinds not listed here fall through without adding anything.
                Select Case SecilenEntity.TypeAlt


                    Case ObjType.BANT, ObjType.KESFEBANT
                        TBant += 1
                        ' Bands are assumed to be polylines. Any other object type makes this
                        ' implicit conversion throw, and the catch below reports it.
                        Dim TSecilenEntity As PolyLineObj = SecilenEntity
                        Dim TReturnRefresh As HesaplaTipi = HesaplaTipi.NULL
                        ' When the note holds the GK marker, only the text before the first "|" is
                        ' kept.
                        Dim BandNot As String = TSecilenEntity.Attributes(UiStrings.HE()).DefaultValue
                        If BandNot.Contains(UiStrings.GK()) Then
                            BandNot = BandNot.Split("|")(0)
                        End If
                        Dim TLength As Double = TSecilenEntity.Lenght
                        ' Only the first key is checked, but both keys are added together, so the
                        ' two reads just below find entries on an entity that never had them.
                        If Not TSecilenEntity.Attributes.ContainsKey(UiStrings.BTj()) Then
                            AddAttributeToEntity(UiStrings.BTj(), UiStrings.Bx(), TSecilenEntity)
                            AddAttributeToEntity(UiStrings.BTk(), UiStrings.Bx(), TSecilenEntity)
                        End If
                        Dim BantCinsi As String = TSecilenEntity.Attributes(UiStrings.BTj()).DefaultValue
                        Dim BantGeometri As String = TSecilenEntity.Attributes(UiStrings.BTk()).DefaultValue
                        ' The channel count defaults to 1 when the BTL attribute is absent. Val
                        ' turns a non-numeric value into 0, which is lifted back to 1 before the
                        ' item is recorded.
                        Dim BantKanalSayisi = 1
                        If TSecilenEntity.Attributes.ContainsKey(UiStrings.BTL()) Then
                            BantKanalSayisi = Val(TSecilenEntity.Attributes(UiStrings.BTL()).DefaultValue)
                        End If
                        Dim ToplamBeton = 0.0
                        Dim beton1, beton2, beton3 As Double
                        ' The concrete total stays 0 unless the geometry text carries the Fe
                        ' marker, and the concrete item below is still recorded with that 0.
                        If BantGeometri.Contains(UiStrings.Fe()) Then
                            'beton hesabý yapmak için 
                            Dim temp() As String = BantGeometri.Split(",")
                            beton1 = temp(0) / 100
                            beton2 = temp(1) / 100
                            beton3 = temp(2) / 100
                            ' Trapezoid area times length, where the first two parts are the
                            ' parallel sides and the third is the height, each divided by 100. For
                            ' example, "30,50,40" on a 100-unit band gives (0.3+0.5)*0.4/2*100 =
                            ' 16.00, rounded to two decimals.
                            ToplamBeton = Math.Round(((beton1 + beton2) * beton3 / 2) * TLength, 2)

                        End If

                        If TSecilenEntity.Attributes.ContainsKey(UiStrings.BTl()) Then
                            Dim TMalzemeDict = TSecilenEntity.Attributes(UiStrings.BTl()).DefaultValue
                            ' When the material attribute holds the Bx value, no material item is
                            ' recorded, but cable and concrete processing below still run.
                            If TMalzemeDict <> UiStrings.Bx() Then
                                Dim MetrajMalzemeTipi As String
                                ' A late-bound call of the member named by Gj on the material
                                ' text, with GK as its argument. Element 0 is the requirement
                                ' group and element 1 is the specification, so the result must
                                ' have at least two elements.
                                Dim MalzeneGeregi = CallByName(TMalzemeDict, UiStrings.Gj(), CallType.Get, UiStrings.GK())(0)
                                Dim MalzemeSpec = CallByName(TMalzemeDict, UiStrings.Gj(), CallType.Get, UiStrings.GK())(1)
                                ' Pairs of group and specification that match none of the cases
                                ' below keep this initial value. An item is still recorded for
                                ' them.
                                MetrajMalzemeTipi = UiStrings.Bx()
                                Select Case MalzeneGeregi

                                    Case UiStrings.BTG()
                                        Select Case MalzemeSpec
                                            Case UiStrings.ng()
                                                MetrajMalzemeTipi = UiStrings.bgG()
                                            Case UiStrings.[on]()
                                                MetrajMalzemeTipi = UiStrings.bgg()
                                            Case UiStrings.qC()
                                                MetrajMalzemeTipi = UiStrings.bgH()
                                            Case UiStrings.RT()
                                                MetrajMalzemeTipi = UiStrings.bgh()
                                            Case UiStrings.ni()
                                                MetrajMalzemeTipi = UiStrings.bgI()
                                        End Select
                                    Case UiStrings.BTg()
                                        Select Case MalzemeSpec
                                            Case UiStrings.ng()
                                                MetrajMalzemeTipi = UiStrings.bgi()
                                            Case UiStrings.[on]()
                                                MetrajMalzemeTipi = UiStrings.bgJ()
                                            Case UiStrings.qC()
                                                MetrajMalzemeTipi = UiStrings.bgj()
                                            Case UiStrings.RT()
                                                MetrajMalzemeTipi = UiStrings.bgK()
                                            Case UiStrings.ni()
                                                MetrajMalzemeTipi = UiStrings.bgk()
                                        End Select

                                End Select
                                ' Guards against a count that Val turned into 0, so the quantity
                                ' below is never zeroed.
                                If BantKanalSayisi = 0 Then
                                    BantKanalSayisi = 1
                                End If
                                ' The quantity is channels times length, while the description
                                ' uses the rounded length. For example, 3 channels on 120.4 gives
                                ' a quantity of 361.2 and 120 in the text.
                                PlanningState.AddMeasurementItems(UiStrings.bgL() & BantKanalSayisi & UiStrings.Fd() & Math.Round(TLength) & UiStrings.bgl(), MetrajMalzemeTipi, BantKanalSayisi * TLength, False, False, TReturnRefresh, UiStrings.Bx(), UiStrings.Bx(), UiStrings.Bx())


                            End If
                        End If
                        ' Called for every band, whether or not a material item was recorded
                        ' above.
                        GetKanalKablolari(TSecilenEntity)
                        ' BANT and KESFEBANT record the same concrete total but with different
                        ' description prefixes and codes. The geometry separators Fe are swapped
                        ' for Fd in the text.
                        Select Case SecilenEntity.TypeAlt
                            Case ObjType.BANT
                                PlanningState.AddMeasurementItems(UiStrings.bgM() & BantGeometri.Replace(UiStrings.Fe(), UiStrings.Fd()) & UiStrings.HM(), UiStrings.bgm(), ToplamBeton, False, False, TReturnRefresh, UiStrings.Bx(), UiStrings.Bx(), UiStrings.Bx())
                            Case ObjType.KESFEBANT
                                PlanningState.AddMeasurementItems(UiStrings.bgN() & BantGeometri.Replace(UiStrings.Fe(), UiStrings.Fd()) & UiStrings.HM(), UiStrings.bgn(), ToplamBeton, False, False, TReturnRefresh, UiStrings.Bx(), UiStrings.Bx(), UiStrings.Bx())
                        End Select
                    Case EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi
                        Dim TSecilenEntity As PolyLineObj = SecilenEntity
                        ' Unlike bands, drill paths take their calculation type from the Hd
                        ' attribute. That attribute must exist, or the entity is skipped by the
                        ' catch.
                        Dim TReturnRefresh As HesaplaTipi = SecilenEntity.Attributes(UiStrings.Hd()).DefaultValue
                        Dim BandNot As String = TSecilenEntity.Attributes(UiStrings.HE()).DefaultValue
                        If BandNot.Contains(UiStrings.GK()) Then
                            BandNot = BandNot.Split("|")(0)
                        End If
                        Dim TLength As Double = TSecilenEntity.Lenght

                        Dim BantCinsi As String = TSecilenEntity.Attributes(UiStrings.ir()).DefaultValue
                        Dim key As String
                        Dim MetrajMalzemeTipi = UiStrings.Bx()
                        ' Only keys containing the GK marker are looked at. Each key splits into a
                        ' name (part 0) and a description (part 1), and only names equal to lL
                        ' produce items.
                        For Each k In TSecilenEntity.Attributes.Keys
                            If k.Contains(UiStrings.GK()) Then
                                Dim tarr = k.Split("|")
                                Dim d = tarr(1)
                                key = tarr(0)
                                If key = UiStrings.lL() Then
                                    key = tarr(0)

                                    ' The two drill kinds use the same four markers but map them
                                    ' to different material codes. The first marker found in the
                                    ' description wins, in the order bgO, bgP, bgQ, bgR.
                                    If SecilenEntity.TypeAlt = EntityType.planlama_yatay_delgi Then
                                        ' MetrajMalzemeTipi is declared outside the key loop. A
                                        ' description that contains none of the markers reuses the
                                        ' code chosen for an earlier key, or the initial Bx value
                                        ' if no key has matched yet.
                                        If d.Contains(UiStrings.bgO()) Then
                                            MetrajMalzemeTipi = UiStrings.bgo()
                                        ElseIf d.Contains(UiStrings.bgP()) Then
                                            MetrajMalzemeTipi = UiStrings.bgp()
                                        ElseIf d.Contains(UiStrings.bgQ()) Then
                                            MetrajMalzemeTipi = UiStrings.bgq()
                                        ElseIf d.Contains(UiStrings.bgR()) Then
                                            MetrajMalzemeTipi = UiStrings.bgr()
                                        End If
                                    Else
                                        If d.Contains(UiStrings.bgO()) Then
                                            MetrajMalzemeTipi = UiStrings.bgS()
                                        ElseIf d.Contains(UiStrings.bgP()) Then
                                            MetrajMalzemeTipi = UiStrings.bgs()
                                        ElseIf d.Contains(UiStrings.bgQ()) Then
                                            MetrajMalzemeTipi = UiStrings.bgT()
                                        ElseIf d.Contains(UiStrings.bgR()) Then
                                            MetrajMalzemeTipi = UiStrings.bgt()
                                        End If

                                    End If
                                    ' Each matching key records its own item over the full path
                                    ' length. Several such keys therefore add the length several
                                    ' times.
                                    PlanningState.AddMeasurementItems(d, MetrajMalzemeTipi, TLength, False, False, TReturnRefresh, UiStrings.Bx(), UiStrings.Bx(), BantCinsi)

                                End If
                            End If


                        Next
                    Case ObjType.KANAL

                        TBant += 1
                        Dim TSecilenEntity As PolyLineObj = SecilenEntity

                        If TSecilenEntity.Attributes IsNot Nothing Then
                            ' On layers whose name contains gG, materials are added only when the
                            ' Oq attribute equals 1. Such layers with no Oq key, or another value,
                            ' add nothing.
                            If TSecilenEntity._Layer.Name.Contains(UiStrings.gG()) Then
                                If TSecilenEntity.Attributes.ContainsKey(UiStrings.Oq()) Then
                                    If CInt(TSecilenEntity.Attributes(UiStrings.Oq()).DefaultValue) = 1 Then

                                        ' The order matters. The materials are computed while Hd
                                        ' holds BorutekBorucuhur_, and Hd is then left at
                                        ' BorutekBorusuhur_ rather than restored to its earlier
                                        ' value.
                                        UpdateAttributeValue(UiStrings.Hd(), HesaplaTipi.BorutekBorucuhur_, TSecilenEntity)
                                        AddPolylineMaterials(TSecilenEntity)
                                        UpdateAttributeValue(UiStrings.Hd(), HesaplaTipi.BorutekBorusuhur_, TSecilenEntity)
                                    End If


                                End If
                            Else
                                AddPolylineMaterials(TSecilenEntity)
                            End If

                        End If


                    Case ObjType.BLKREFERANS

                        ' Only true block references of this sub-type are handled, and only those
                        ' that carry an Hd calculation type.
                        If SecilenEntity.Type = ObjType.BLKREF Then
                            Dim TSecilenEntity As BlockInsert = SecilenEntity
                            If TSecilenEntity.Attributes IsNot Nothing Then
                                If TSecilenEntity.Attributes.ContainsKey(UiStrings.Hd()) Then
                                    Dim ReturnRefresh As HesaplaTipi = TSecilenEntity.Attributes(UiStrings.Hd()).DefaultValue
                                    TBant += 1
                                    ' The sub-item list comes from a late-bound call on the jn
                                    ' attribute. The loop stops at Count - 2, so the last element
                                    ' is never processed.
                                    Dim AltBlokAttributi As String() = CallByName(TSecilenEntity.Attributes(UiStrings.jn()).DefaultValue, UiStrings.Gj(), CallType.Get, UiStrings.GK())
                                    For k = 0 To AltBlokAttributi.Count - 2
                                        ' Entries need at least four ";"-separated fields: field 1
                                        ' is the position, field 2 the sub-description and field 3
                                        ' the quantity. Shorter entries are skipped.
                                        Dim j() = AltBlokAttributi(k).Split(";")
                                        If j.Count > 3 Then
                                            ' Here the quantity is rounded to Integer, using
                                            ' banker's rounding: "2.5" becomes 2 and "3.5" becomes
                                            ' 4. The attributed-block loop further down keeps it
                                            ' as Double.
                                            Dim jMIkt As Integer = j(3)
                                            Dim ist = j(1)
                                            Dim bul = j(2)
                                            ' A sub-description equal to its position is prefixed
                                            ' with cy, so the next test blanks it. Any
                                            ' sub-description that already contains cy is blanked
                                            ' too. For example, position "X" with sub-description
                                            ' "X" ends up as Bx.
                                            If bul = ist Then
                                                bul = UiStrings.cy() & bul
                                            End If
                                            If bul.Contains(UiStrings.cy()) Then
                                                bul = UiStrings.Bx()
                                            End If
                                            ProcessPosition(ist, bul, jMIkt, 1, ReturnRefresh, UiStrings.gI(), 0)
                                        End If
                                    Next
                                End If
                            End If
                        End If


                    Case ObjType.BLKREFERANSATTRIBESIZ

                        Dim TSecilenEntity As BlockInsert = SecilenEntity

                        If TSecilenEntity.Attributes IsNot Nothing Then
                            If TSecilenEntity.Attributes.ContainsKey(UiStrings.Hd()) Then

                                ' Every block that reaches this point adds its sub-item list at
                                ' the end of this case, whatever its block name.
                                Dim ReturnRefresh As HesaplaTipi = TSecilenEntity.Attributes(UiStrings.Hd()).DefaultValue
                                TBant += 1
                                ' On gG layers, the calculation type is overridden only in this
                                ' local copy when Oq matches FE. Unlike the KANAL case, the
                                ' attribute itself is left unchanged.
                                If TSecilenEntity._Layer.Name.Contains(UiStrings.gG()) Then
                                    If TSecilenEntity.Attributes.ContainsKey(UiStrings.Oq()) Then
                                        If CInt(TSecilenEntity.Attributes(UiStrings.Oq()).DefaultValue) = UiStrings.FE() Then
                                            ReturnRefresh = HesaplaTipi.BorutekBorucuhur_
                                        End If
                                    End If
                                End If


                                Dim MetrajMalzemeTipi As String = UiStrings.Bx()
                                ' The Ne, aLN, ir and NE keys are read without checks. A block
                                ' missing any of them is skipped through the catch.
                                Dim Malzemeciftli As String = TSecilenEntity.Attributes(UiStrings.Ne()).DefaultValue
                                Dim MalzemeGeregi As String = TSecilenEntity.Attributes(UiStrings.aLN()).DefaultValue
                                Dim BlokCinsi As String = TSecilenEntity.Attributes(UiStrings.ir()).DefaultValue
                                Dim MalzemeFlagi = TSecilenEntity.Attributes(UiStrings.NE())

                                Dim DirekOzellikleri As DirekOzellikFlag = TSecilenEntity.Attributes(UiStrings.NE()).DefaultValue

                                ' Only the presence of the Nf key counts; its value is never read.
                                Dim _MalzemeKosulu As Boolean = False
                                If TSecilenEntity.Attributes.ContainsKey(UiStrings.Nf()) Then
                                    _MalzemeKosulu = True
                                End If

                                Dim bloadi As String = TSecilenEntity.blok1.Name

                                ' The block name is classified by substring, and the first test
                                ' that matches wins. A name matching none of the tests keeps its
                                ' own text, which the Select below then compares directly.
                                If bloadi.Contains(UiStrings.bfp()) Or bloadi.Contains(UiStrings.Nb()) Then
                                    bloadi = UiStrings.eQ()

                                    ' For these three layer families the code depends on whether
                                    ' Malzemeciftli equals gk. The presence of Nf then replaces
                                    ' that choice with [is] or Jj.
                                    If TSecilenEntity._Layer.Name.Contains(UiStrings.bfq()) Or TSecilenEntity._Layer.Name.Contains(UiStrings.bfr()) Or TSecilenEntity._Layer.Name.Contains(UiStrings.bgU()) Then
                                        If Malzemeciftli = UiStrings.gk() Then
                                            MetrajMalzemeTipi = UiStrings.bgu()
                                            If _MalzemeKosulu Then
                                                MetrajMalzemeTipi = UiStrings.[is]()
                                            End If
                                        Else
                                            MetrajMalzemeTipi = UiStrings.bgV()
                                            If _MalzemeKosulu Then
                                                MetrajMalzemeTipi = UiStrings.Jj()
                                            End If
                                        End If

                                    ElseIf TSecilenEntity._Layer.Name.Contains(UiStrings.bfR()) Then
                                        ' On bfR layers, a block whose Malzemeciftli is not gk
                                        ' keeps the initial Bx code.
                                        If Malzemeciftli = UiStrings.gk() Then
                                            MetrajMalzemeTipi = UiStrings.bgv()
                                        End If

                                    ElseIf TSecilenEntity._Layer.Name.Contains(UiStrings.NG()) Then

                                        MetrajMalzemeTipi = UiStrings.[is]()
                                    End If

                                ElseIf bloadi.Contains(UiStrings.mu()) Then
                                    bloadi = UiStrings.er()
                                    MetrajMalzemeTipi = UiStrings.aRe()
                                ElseIf bloadi.Contains(UiStrings.ND()) Then
                                    bloadi = UiStrings.et()
                                    MetrajMalzemeTipi = UiStrings.lL()
                                ElseIf bloadi.Contains(UiStrings.Nc()) Then
                                    bloadi = UiStrings.aD()
                                    MetrajMalzemeTipi = UiStrings.lL()
                                End If

                                ' Only the eR and eQ cases set this value. The aD case and the
                                ' sub-item loop for other blocks pass the initial 0.
                                Dim _EklendiAYdinlat As Integer = 0
                                Select Case bloadi

                                    Case UiStrings.et()
                                        ' When any of the three markers appears, the text is
                                        ' rebuilt as GA, Malzemeciftli, GA, then the original from
                                        ' its fourth character on. For example, "ABCDEF" keeps
                                        ' "DEF". Mid clamps the over-long count to the end of the
                                        ' string.
                                        If MalzemeGeregi.Contains(UiStrings.bgW()) Or MalzemeGeregi.Contains(UiStrings.bgw()) Or MalzemeGeregi.Contains(UiStrings.bgX()) Then
                                            MalzemeGeregi = UiStrings.GA() & Malzemeciftli & UiStrings.GA() & Mid(MalzemeGeregi, 4, MalzemeGeregi.Length)
                                        End If

                                    Case UiStrings.er()
                                        Dim AltPoz As String = UiStrings.Bx()
                                        ' The code is picked by Malzemeciftli and then
                                        ' MalzemeGeregi. Pairs that match no case keep the aRe
                                        ' code set during name classification.
                                        Select Case Malzemeciftli
                                            Case UiStrings.aNd()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.aNd()
                                                        MetrajMalzemeTipi = UiStrings.amb()
                                                End Select
                                            Case UiStrings.aNE()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.anX()
                                                        MetrajMalzemeTipi = UiStrings.bgx()
                                                End Select
                                            Case UiStrings.aNe()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.anx()
                                                        MetrajMalzemeTipi = UiStrings.bgY()
                                                    Case UiStrings.anY()
                                                        MetrajMalzemeTipi = UiStrings.bgy()
                                                End Select
                                            Case UiStrings.aNF()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.any()
                                                        MetrajMalzemeTipi = UiStrings.bgZ()
                                                    Case UiStrings.anZ()
                                                        MetrajMalzemeTipi = UiStrings.bgz()
                                                    Case UiStrings.anz()
                                                        MetrajMalzemeTipi = UiStrings.bHA()
                                                    Case UiStrings.aOA()
                                                        MetrajMalzemeTipi = UiStrings.bHa()
                                                    Case UiStrings.aOa()
                                                        MetrajMalzemeTipi = UiStrings.bHB()
                                                End Select
                                            Case UiStrings.aNf()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.any()
                                                        MetrajMalzemeTipi = UiStrings.bHb()
                                                    Case UiStrings.aOA()
                                                        MetrajMalzemeTipi = UiStrings.bHC()
                                                    Case UiStrings.aOa()
                                                        MetrajMalzemeTipi = UiStrings.bHc()
                                                End Select
                                            Case UiStrings.aNG()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.aOB()
                                                        MetrajMalzemeTipi = UiStrings.bHD()
                                                    Case UiStrings.aOb()
                                                        MetrajMalzemeTipi = UiStrings.bHd()
                                                    Case UiStrings.aOC()
                                                        MetrajMalzemeTipi = UiStrings.bHE()
                                                    Case UiStrings.aOc()
                                                        MetrajMalzemeTipi = UiStrings.bHe()
                                                    Case UiStrings.aOD()
                                                        MetrajMalzemeTipi = UiStrings.bHF()
                                                    Case UiStrings.aOd()
                                                        MetrajMalzemeTipi = UiStrings.bHf()
                                                    Case UiStrings.aOE()
                                                        MetrajMalzemeTipi = UiStrings.bHG()
                                                    Case UiStrings.aOe()
                                                        MetrajMalzemeTipi = UiStrings.bHg()
                                                    Case UiStrings.aOF()
                                                        MetrajMalzemeTipi = UiStrings.bHH()
                                                End Select
                                            Case UiStrings.aNg()
                                                Select Case MalzemeGeregi
                                                    Case UiStrings.aOB()
                                                        MetrajMalzemeTipi = UiStrings.bHh()
                                                    Case UiStrings.aOb()
                                                        MetrajMalzemeTipi = UiStrings.bHI()
                                                    Case UiStrings.aOC()
                                                        MetrajMalzemeTipi = UiStrings.bHi()
                                                    Case UiStrings.aOc()
                                                        MetrajMalzemeTipi = UiStrings.bHJ()
                                                    Case UiStrings.aOD()
                                                        MetrajMalzemeTipi = UiStrings.bHj()
                                                    Case UiStrings.aOd()
                                                        MetrajMalzemeTipi = UiStrings.bHK()
                                                    Case UiStrings.aOE()
                                                        MetrajMalzemeTipi = UiStrings.bHk()
                                                End Select
                                        End Select
                                        ' One unit is always recorded here, with an empty
                                        ' sub-position and a multiplier of 1.
                                        ProcessPosition(MetrajMalzemeTipi, AltPoz, 1, 1, ReturnRefresh, BlokCinsi, 0)

                                    Case UiStrings.eR()
                                        Dim Tip As String = TSecilenEntity.Attributes(UiStrings.gU()).DefaultValue
                                        Dim HesapTipi As HesaplaTipi = TSecilenEntity.Attributes(UiStrings.gt()).DefaultValue
                                        Dim Aciklama As String = Tip & UiStrings.bHL()
                                        Dim Adet As Integer = 1
                                        _EklendiAYdinlat = 0
                                        ' CiftDevre is tested first, so a block flagged with both
                                        ' CiftDevre and UcDevre gets 1.
                                        If DirekOzellikleri.HasFlag(DirekOzellikFlag.CiftDevre) Then
                                            _EklendiAYdinlat = 1
                                        ElseIf DirekOzellikleri.HasFlag(DirekOzellikFlag.UcDevre) Then
                                            _EklendiAYdinlat = 2
                                        End If
                                        ' The code passed here is whatever MetrajMalzemeTipi held
                                        ' after name classification, because this case does not
                                        ' set it.
                                        ProcessPosition(MetrajMalzemeTipi, Aciklama, Adet, 1, HesapTipi, BlokCinsi, _EklendiAYdinlat)

                                    Case UiStrings.aD()
                                        Dim Tip As String = TSecilenEntity.Attributes(UiStrings.gU()).DefaultValue
                                        Dim Ozellik1 As String = TSecilenEntity.Attributes(UiStrings.gz()).DefaultValue
                                        Dim Ozellik2 As String = TSecilenEntity.Attributes(UiStrings.HA()).DefaultValue
                                        ' Missing properties are replaced by fB before they are
                                        ' joined with FD. This lets blocks with one or both
                                        ' properties unset still match a combination.
                                        If Ozellik1 = UiStrings.Bx() Then
                                            Ozellik1 = UiStrings.fB()
                                        End If
                                        If Ozellik2 = UiStrings.Bx() Then
                                            Ozellik2 = UiStrings.fB()
                                        End If
                                        MetrajMalzemeTipi = UiStrings.Bx()
                                        Dim Kombinasyon As String = Ozellik1 & UiStrings.FD() & Ozellik2
                                        Select Case Kombinasyon
                                            Case UiStrings.bHl()
                                                MetrajMalzemeTipi = UiStrings.bHn()
                                            Case UiStrings.bHM()
                                                MetrajMalzemeTipi = UiStrings.bHO()
                                            Case UiStrings.bHm()
                                                MetrajMalzemeTipi = UiStrings.bHo()
                                            Case UiStrings.bHN()
                                                MetrajMalzemeTipi = UiStrings.bHP()
                                        End Select
                                        ' Combinations outside the four listed ones record nothing
                                        ' for this block, though its sub-item list below is still
                                        ' processed.
                                        If MetrajMalzemeTipi <> UiStrings.Bx() Then
                                            Dim HesapTipi As HesaplaTipi = TSecilenEntity.Attributes(UiStrings.gt()).DefaultValue
                                            Dim Aciklama As String = Tip & UiStrings.bHL()
                                            Dim Adet As Integer = 1
                                            ProcessPosition(MetrajMalzemeTipi, Aciklama, Adet, 1, HesapTipi, BlokCinsi, _EklendiAYdinlat)
                                        End If

                                    Case UiStrings.eQ()
                                        Dim MalzemeAdedi As Integer = TSecilenEntity.Attributes(UiStrings.aLm()).DefaultValue
                                        _EklendiAYdinlat = 0
                                        If DirekOzellikleri.HasFlag(DirekOzellikFlag.CiftDevre) Then
                                            _EklendiAYdinlat = 1
                                        ElseIf DirekOzellikleri.HasFlag(DirekOzellikFlag.UcDevre) Then
                                            _EklendiAYdinlat = 2
                                        End If
                                        ' Select Case takes the first case that matches.
                                        ' BorutekBorucuhur_ is listed first so it reaches
                                        ' ProcessMaterial even if its value lies in 4 to 7. Every
                                        ' other value from 4 to 7 adds no material here.
                                        Select Case ReturnRefresh
                                            Case HesaplaTipi.BorutekBorucuhur_
                                                ProcessMaterial(BlokCinsi, Malzemeciftli, MalzemeGeregi, ReturnRefresh, MalzemeAdedi, MetrajMalzemeTipi, _EklendiAYdinlat)
                                            Case 4 To 7
                                            Case Else
                                                ProcessMaterial(BlokCinsi, Malzemeciftli, MalzemeGeregi, ReturnRefresh, MalzemeAdedi, MetrajMalzemeTipi, _EklendiAYdinlat)
                                        End Select
                                        ' A block whose Malzemeciftli is not gk also gets one Ny
                                        ' position at its own calculation type.
                                        If Malzemeciftli <> UiStrings.gk() Then
                                            ProcessPosition(UiStrings.Ny(), UiStrings.Bx(), 1, 1, ReturnRefresh, BlokCinsi, 0)
                                        End If
                                        ' Only warns when the eR-kind block's gU value is not
                                        ' numeric. Its items are already recorded and processing
                                        ' carries on.
                                        If BlokCinsi = UiStrings.eR() AndAlso Not IsNumeric(CStr(TSecilenEntity.Attributes(UiStrings.gU()).DefaultValue)) Then
                                            MsgBox(TSecilenEntity.BlockName & UiStrings.bHp())
                                        End If

                                End Select

                                Dim AltBlokAttributi As String() = CallByName(TSecilenEntity.Attributes(UiStrings.jn()).DefaultValue, UiStrings.Gj(), CallType.Get, UiStrings.GK())
                                ' The same expansion as in the BLKREFERANS case. Here the quantity
                                ' stays Double and the block kind and circuit count are passed on.
                                ' For example, "a;P1;P1;2.5;3" records P1 with a blank
                                ' sub-description, 2.5 units and calculation type 3.
                                For k = 0 To AltBlokAttributi.Count - 2
                                    Dim j() = AltBlokAttributi(k).Split(";")
                                    If j.Count > 3 Then
                                        Dim jMiktar As Double = j(3)
                                        ' A fifth field (index 4), when present, gives the
                                        ' calculation type. A four-field entry keeps the block's
                                        ' own calculation type.
                                        Dim jRefresh As HesaplaTipi = ReturnRefresh
                                        If j.Count > 4 Then
                                            ' The fifth field must convert to a HesaplaTipi value.
                                            ' A non-numeric field throws and ends this entity's
                                            ' remaining sub-items.
                                            jRefresh = j(4)
                                        End If
                                        Dim ist = j(1)
                                        Dim bul = j(2)
                                        If bul = ist Then
                                            bul = UiStrings.cy() & bul
                                        End If
                                        If bul.Contains(UiStrings.cy()) Then
                                            bul = UiStrings.Bx()
                                        End If
                                        ProcessPosition(ist, bul, jMiktar, 1, jRefresh, BlokCinsi, _EklendiAYdinlat)
                                    End If
                                Next
                            End If

                        End If


                End Select

            Catch ex As Exception
                ' Items added for this entity before the failure stay in the list. The loop then
                ' moves on to the next handle.
                MsgBox(ex.Message)
            End Try
        Next

    End Sub

End Module
End Namespace
