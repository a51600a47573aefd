' Builds the measurement and price items for a set of drawing entities that arrive as GCHandle
' pointers. PlanningState.MeasurementItems is replaced first. Each entity is then recovered from
' its handle and dispatched on TypeAlt. Channel polylines add length and cross-section items
' through PlanningState.AddMeasurementItems, and drilling polylines add one length item per
' matching attribute key. Conductor polylines are passed to ApplyPolylineMaterials, while
' text-label and pole blocks are priced through ProcessPosition and AddPriceItems from their
' attributes and from a list of semicolon-separated accessory rows. Nearly every value comes from
' an attribute's DefaultValue text through late-bound Visual Basic conversions, so a missing or
' malformed attribute throws inside the per-entity Try, is shown in a message box, and processing
' moves on to the next entity.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports ObjLib
Imports Planlama

Namespace App.Symbols
Partial Module EntityExporter


    ''' <summary>
    ''' Each pointer must come from GCHandle.ToIntPtr on a live handle whose target is an
    ''' ObjLib.Entity. The FromIntPtr call and the cast at the top of the loop sit outside the Try.
    ''' A zero pointer or a target of another type therefore throws out of this method, and the
    ''' remaining entities are not processed.
    ''' </summary>
    Public Sub CalculateQuantities(ByVal ListofEntityHandles As List(Of IntPtr))
        ' PlanningState.MeasurementItems gets a fresh empty list on every call, so whatever it
        ' held from an earlier call is no longer reachable through that property.
        PlanningState.MeasurementItems = Nothing
        PlanningState.MeasurementItems = New List(Of Planlama.MetrajPozTip)

        ' Raised for channel and conductor polylines, and for text-label and pole blocks that
        ' carry the Hd attribute. Drilling polylines and the empty cases near the end do not raise
        ' it. The value stays local to this method.
        Dim recordcount As Integer = 0
        For Each entityhandle In ListofEntityHandles

            Dim entityGcHandle As GCHandle = GCHandle.FromIntPtr(entityhandle)
            ' If the handle's target is Nothing, the cast succeeds and the first use of ett,
            ' reading TypeAlt inside the Try, throws and is reported there.
            Dim ett As ObjLib.Entity = DirectCast(entityGcHandle.Target, ObjLib.Entity)

            ' One Try per entity: a failure in any branch is caught below, but items already added
            ' for that entity by earlier calls in the same branch are not taken back.
            Try
                ' Dispatch uses TypeAlt; the text-label branch also checks the drawing Type.
                ' Subtypes not listed here fall through with no effect, the same as the explicit
                ' empty cases at the end.
                Select Case ett.TypeAlt
                    ' Both channel subtypes share this branch and differ only in which description
                    ' and code the final volume item uses.
                    Case EntityType.planlama_kanal_toprak, EntityType.planlama_kanal_tuvanen

                        ' Counted before the cast, so a channel entity that is not a PolyLineObj
                        ' is still counted even though the cast then throws.
                        recordcount = recordcount + 1
                        Dim ent1 = DirectCast(ett, ObjLib.PolyLineObj)

                        ' This branch never reads Hd, so every item it adds receives HesaplaTipii
                        ' as declared here, the default value Nothing.
                        Dim HesaplaTipii As HesaplaTipi = Nothing
                        ' HE is read with no ContainsKey check, so a channel polyline without it
                        ' fails here and is reported by the Catch without adding any item.
                        Dim BirimFiyatTipi1 As String = ent1.Attributes.Item(Localization.UiStrings.HE).DefaultValue
                        ' The test looks for GK, but the split always uses the pipe character and
                        ' keeps the part before the first pipe: "A|B|C" becomes "A". A value that
                        ' contains GK but no pipe is kept whole.
                        If BirimFiyatTipi1.Contains(Localization.UiStrings.GK) Then
                            BirimFiyatTipi1 = BirimFiyatTipi1.Split("|")(0)
                        End If

                        Dim Lenght As Double = ent1.Lenght
                        ' Only BTj is tested. When it is missing, both BTj and BTk are created
                        ' with the value Bx, which writes new attributes into the entity itself.
                        ' An entity that already has BTj must also have BTk, since BTk is read
                        ' below without a check.
                        If ent1.Attributes.ContainsKey(Localization.UiStrings.BTj) = False Then
                            AddAttributeToEntity(Localization.UiStrings.BTj, Localization.UiStrings.Bx, ent1)
                            AddAttributeToEntity(Localization.UiStrings.BTk, Localization.UiStrings.Bx, ent1)
                        End If

                        Dim SiyirmaT As String = ent1.Attributes.Item(Localization.UiStrings.BTj).DefaultValue

                        ' SiyirmaH feeds both the volume formula below and the description of the
                        ' volume item at the end of this branch.
                        Dim SiyirmaH As String = ent1.Attributes.Item(Localization.UiStrings.BTk).DefaultValue

                        Dim SiyirmaH1 As Integer = 0
                        ' BTL is optional. Val reads only the leading number in invariant format,
                        ' so "3 m" gives 3, "2,5" gives 2 and non-numeric text gives 0. Assigning
                        ' the Double to an Integer then rounds half to even, so "2.5" gives 2.
                        If ent1.Attributes.ContainsKey(Localization.UiStrings.BTL) Then SiyirmaH1 = Val(ent1.Attributes.Item(Localization.UiStrings.BTL).DefaultValue)

                        ' Stays 0 unless SiyirmaH contains Fe, and the volume item at the end of
                        ' the branch is added with this value either way.
                        Dim SiyirmaY As Double = 0
                        ' The test is on Fe but the split is on a comma. At least three
                        ' comma-separated numeric fields are needed, or the indexing or CDbl
                        ' throws. CDbl follows the current culture.
                        If SiyirmaH.Contains(Localization.UiStrings.Fe) Then
                            Dim DD() As String = SiyirmaH.Split(CChar(","))
                            Dim H1 As Double = CDbl(DD(0)) / 100
                            Dim H2 As Double = CDbl(DD(1)) / 100
                            Dim H3 As Double = CDbl(DD(2)) / 100
                            ' Each field is divided by 100, the mean of the first two is
                            ' multiplied by the third and by the length, and the result is rounded
                            ' to two decimals. For a value "40,60,80" that passes the Fe test and
                            ' a length of 10: H1 = 0.4, H2 = 0.6, H3 = 0.8, and (0.4 + 0.6) * 0.8
                            ' / 2 * 10 = 4.
                            SiyirmaY = Math.Round((H1 + H2) * H3 / 2 * Lenght, 2)
                        End If
                        'KABLO VE BORU MANSET VARSA
                        If ent1.Attributes.ContainsKey(Localization.UiStrings.BTl) Then
                            ' A value equal to Bx skips the sleeve item. Any other value must
                            ' split into at least two parts below.
                            Dim manset = ent1.Attributes.Item(Localization.UiStrings.BTl).DefaultValue
                            If manset <> Localization.UiStrings.Bx Then
                                ' Both lines call the member named Gj on the attribute text
                                ' through late binding, with GK as the argument, and take elements
                                ' 0 and 1 of the result. Fewer than two elements throws, and the
                                ' channel's remaining items are not added.
                                Dim mansetfirst = CallByName(manset, Localization.UiStrings.Gj, CallType.Get, Localization.UiStrings.GK)(0)
                                Dim mansettype = CallByName(manset, Localization.UiStrings.Gj, CallType.Get, Localization.UiStrings.GK)(1)
                                Dim code = Localization.UiStrings.Bx
                                ' BTG and BTg map the five sleeve types to the same five codes.
                                ' Any other pair leaves code at Bx, and the sleeve item is still
                                ' added with that code.
                                Select Case mansetfirst
                                    Case Localization.UiStrings.BTG
                                        Select Case mansettype
                                            Case Localization.UiStrings.ng
                                                code = Localization.UiStrings.bHV
                                            Case Localization.UiStrings.[on]
                                                code = Localization.UiStrings.bHv
                                            Case Localization.UiStrings.qC
                                                code = Localization.UiStrings.bHW
                                            Case Localization.UiStrings.RT
                                                code = Localization.UiStrings.bHw
                                            Case Localization.UiStrings.ni
                                                code = Localization.UiStrings.bHX
                                        End Select
                                    Case Localization.UiStrings.BTg
                                        Select Case mansettype
                                            Case Localization.UiStrings.ng
                                                code = Localization.UiStrings.bHV
                                            Case Localization.UiStrings.[on]
                                                code = Localization.UiStrings.bHv
                                            Case Localization.UiStrings.qC
                                                code = Localization.UiStrings.bHW
                                            Case Localization.UiStrings.RT
                                                code = Localization.UiStrings.bHw
                                            Case Localization.UiStrings.ni
                                                code = Localization.UiStrings.bHX
                                        End Select
                                End Select
                                ' A missing or zero BTL count is treated as 1, so the quantity is
                                ' the plain length.
                                If SiyirmaH1 = 0 Then SiyirmaH1 = 1
                                ' The description embeds the count and the length rounded to a
                                ' whole number, while the quantity uses the unrounded length.
                                ' Count 2 and length 12.4 give a description with 2 and 12 and a
                                ' quantity of 24.8. Math.Round rounds half to even, so a length of
                                ' 12.5 shows as 12.
                                PlanningState.AddMeasurementItems(Localization.UiStrings.bgL & CStr(SiyirmaH1) & Localization.UiStrings.Fd & CStr(Math.Round(Lenght)) & Localization.UiStrings.bgl, code, SiyirmaH1 * Lenght, False, False, HesaplaTipii, Localization.UiStrings.Bx, Localization.UiStrings.Bx, Localization.UiStrings.Bx)

                            End If
                        End If
                        ' Runs for every channel polyline, whether or not a sleeve item was added.
                        ' It comes after the sleeve item and before the volume item.
                        classplanlama.GetKanalKablolari(ent1)
                        ' The outer Case admits only the two channel subtypes, so Case Else here
                        ' means planlama_kanal_tuvanen.
                        Select Case ett.TypeAlt
                            Case EntityType.planlama_kanal_toprak
                                ' The description carries SiyirmaH with each Fe replaced by Fd.
                                ' The quantity is SiyirmaY, which is 0 when SiyirmaH did not
                                ' contain Fe.
                                PlanningState.AddMeasurementItems(Localization.UiStrings.bgM & SiyirmaH.Replace(Localization.UiStrings.Fe, Localization.UiStrings.Fd) & Localization.UiStrings.HM, Localization.UiStrings.bHx, SiyirmaY, False, False, HesaplaTipii, Localization.UiStrings.Bx, Localization.UiStrings.Bx, Localization.UiStrings.Bx)
                            Case Else
                                PlanningState.AddMeasurementItems(Localization.UiStrings.bgN & SiyirmaH.Replace(Localization.UiStrings.Fe, Localization.UiStrings.Fd) & Localization.UiStrings.HM, Localization.UiStrings.bHY, SiyirmaY, False, False, HesaplaTipii, Localization.UiStrings.Bx, Localization.UiStrings.Bx, Localization.UiStrings.Bx)
                        End Select


                    ' Both drilling subtypes share this branch; the subtype only chooses which of
                    ' two code sets the key text is matched against.
                    Case EntityType.planlama_yatay_delgi, EntityType.planlama_yon_yatay_delgi

                        Dim ent = DirectCast(ett, ObjLib.PolyLineObj)

                        ' Unlike the channel branch, Hd is required here and converted with CInt,
                        ' so a missing or non-numeric Hd stops this entity before any item is
                        ' added.
                        Dim HesaplaTipii As HesaplaTipi = CInt(ent.Attributes.Item(Localization.UiStrings.Hd).DefaultValue)
                        Dim BirimFiyatTipi As String = ent.Attributes.Item(Localization.UiStrings.HE).DefaultValue
                        If BirimFiyatTipi.Contains(Localization.UiStrings.GK) Then
                            BirimFiyatTipi = BirimFiyatTipi.Split("|")(0)
                        End If

                        Dim Lenght As Double = ent.Lenght
                        ' The ir value is passed unchanged as the last argument of every item this
                        ' branch adds.
                        Dim Boruc As String = ent.Attributes.Item(Localization.UiStrings.ir).DefaultValue
                        ' Set once per entity and not reset between keys. A matching key whose
                        ' text fits none of the four patterns is therefore added with the code
                        ' chosen for an earlier key of the same entity, or with Bx if there was
                        ' none.
                        Dim DuzeltmeKey As String = Localization.UiStrings.Bx

                        ' The items come from attribute keys rather than values. A key of the form
                        ' "name|text" is split on the pipe: the name selects the key and the text
                        ' becomes the item description. A key "X|Y|Z" yields name X and text Y.
                        For Each key In ent.Attributes.Keys
                            ' Keys are filtered on GK, but the split uses the pipe, so a key that
                            ' holds GK without a pipe has no second part and throws at desc(1).
                            If key.Contains(Localization.UiStrings.GK) Then
                                Dim desc() As String = key.Split("|")

                                Dim AttributeValue As String = desc(1)
                                Dim AttributeKey As String = desc(0)


                                ' Every key whose name equals lL adds its own item carrying the
                                ' full length. Two such keys on one polyline give two items, each
                                ' for the whole length.
                                If AttributeKey = Localization.UiStrings.lL Then
                                    ' The four patterns are tried in order and the first match
                                    ' wins, so text containing both bgO and bgP takes the bgO
                                    ' code.
                                    If ett.TypeAlt = EntityType.planlama_yatay_delgi Then

                                        If desc(1).Contains(Localization.UiStrings.bgO) Then

                                            DuzeltmeKey = Localization.UiStrings.bHy

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgP) Then

                                            DuzeltmeKey = Localization.UiStrings.bHZ

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgQ) Then

                                            DuzeltmeKey = Localization.UiStrings.bHz

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgR) Then

                                            DuzeltmeKey = Localization.UiStrings.bhA

                                        End If

                                    Else

                                        ' The directional subtype uses a parallel set of four
                                        ' codes for the same four patterns.
                                        If desc(1).Contains(Localization.UiStrings.bgO) Then

                                            DuzeltmeKey = Localization.UiStrings.bha

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgP) Then

                                            DuzeltmeKey = Localization.UiStrings.bhB

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgQ) Then

                                            DuzeltmeKey = Localization.UiStrings.bhb

                                        ElseIf desc(1).Contains(Localization.UiStrings.bgR) Then

                                            DuzeltmeKey = Localization.UiStrings.bhC

                                        End If

                                    End If

                                    ' The quantity is the whole polyline length, the two Bx
                                    ' arguments are fixed, and Boruc comes from ir.
                                    PlanningState.AddMeasurementItems(desc(1), DuzeltmeKey, Lenght, False, False, HesaplaTipii, Localization.UiStrings.Bx, Localization.UiStrings.Bx, Boruc)

                                End If
                            End If
                        Next

                    Case EntityType.iletken

                        ' Counted before the cast and before the layer test, so conductors on gG
                        ' layers are counted even when they add nothing.
                        recordcount = recordcount + 1

                        Dim ent = DirectCast(ett, ObjLib.PolyLineObj)
                        ' A conductor with no attributes collection is skipped silently.
                        If ent.Attributes IsNot Nothing Then
                            If ent._Layer.Name.Contains(Localization.UiStrings.gG()) Then
                                ' On layers whose name contains gG, a conductor is processed only
                                ' when Oq exists and converts to 1. AndAlso keeps CInt from
                                ' running on a missing Oq, and a non-numeric Oq throws. Conductors
                                ' on such layers with any other Oq add nothing.
                                If ent.Attributes.ContainsKey(Localization.UiStrings.Oq) AndAlso CInt(ent.Attributes.Item(Localization.UiStrings.Oq).DefaultValue) = 1 Then
                                    ' Hd is set to DemontajdanMontaj only for the
                                    ' ApplyPolylineMaterials call. Afterwards it is left at
                                    ' Demontaj, not restored to its earlier value, so this
                                    ' method changes the entity itself.
                                    UpdateAttributeValue(Localization.UiStrings.Hd, ObjLib.HesaplaTipi.DemontajdanMontaj, ent)
                                    ApplyPolylineMaterials(ent)
                                    UpdateAttributeValue(Localization.UiStrings.Hd, ObjLib.HesaplaTipi.Demontaj, ent)
                                End If

                            Else
                                ' On any other layer, ApplyPolylineMaterials runs with the
                                ' entity's Hd left as it is.
                                ApplyPolylineMaterials(ent)
                            End If
                        End If

                    ' Only text labels that are block inserts are priced; a label of any other
                    ' drawing Type matches no case and adds nothing.
                    Case EntityType.planlama_text_etiket
                        Select Case ett.Type
                            Case EntityType.Insert
                                Dim ent = DirectCast(ett, ObjLib.BlockInsert)
                                ' Labels without Hd are skipped without being counted.
                                If ent.Attributes IsNot Nothing AndAlso ent.Attributes.ContainsKey(Localization.UiStrings.Hd) Then

                                    ' Under Option Strict Off the text is converted to Integer
                                    ' implicitly. Non-numeric text throws, and a fractional number
                                    ' rounds half to even.
                                    Dim HesaplaTipii As Integer = ent.Attributes.Item(Localization.UiStrings.Hd).DefaultValue
                                    recordcount = recordcount + 1

                                    ' The jn attribute is turned into rows by calling the member
                                    ' named Gj on its text with GK through late binding, and the
                                    ' result is used as a string array.
                                    Dim strtoplam() As String = CallByName(ent.Attributes.Item(Localization.UiStrings.jn).DefaultValue, Localization.UiStrings.Gj, CallType.Get, Localization.UiStrings.GK)

                                    ' The upper bound Count - 2 leaves the last element unread:
                                    ' three elements give rows 0 and 1, and one element gives
                                    ' none.
                                    For i As Integer = 0 To strtoplam.Count - 2

                                        ' Row layout: fields 1 and 2 are the two texts passed to
                                        ' ProcessPosition, field 3 is the quantity, and an
                                        ' optional field 4 is the HesaplaTipi. Field 0 is not
                                        ' used.
                                        Dim desc() As String = strtoplam(i).Split(";")

                                        ' Fields 1 to 3 are read; a four-field row has no field 4
                                        ' and keeps the block's own HesaplaTipii.
                                        If desc.Count > 3 Then

                                            ' Converted to Integer, so in a culture with a period
                                            ' decimal separator "2.5" becomes 2 with half-to-even
                                            ' rounding. The pole branch reads the same field as a
                                            ' Double.
                                            Dim TopMiktar As Integer = desc(3)
                                            Dim TopSiyirmaA As String = desc(1)
                                            Dim TopSiyirmaG As String = desc(2)
                                            ' Field 4, when present, overrides the block's Hd for
                                            ' this row only; HesaplaTipii itself is not changed in
                                            ' this branch.
                                            Dim HesaplaTipiiTop As HesaplaTipi = If(desc.Count > 4, CInt(desc(4)), HesaplaTipii)
                                            ' The selected book is read through late binding and
                                            ' its DD member is compared with Ck. The two sides
                                            ' then map field 1 in opposite directions through the
                                            ' same collection.
                                            If CallByName(classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.DD, CallType.Get) = Localization.UiStrings.Ck Then
                                                ' When field 1 lacks lo, the collection is searched
                                                ' for the first entry whose bhc member equals it.
                                                ' Field 1 is then replaced by element 0 of the
                                                ' result of calling OU with bq on that entry's bhD
                                                ' member. Without a match, field 1 is kept as it is.
                                                If TopSiyirmaA.Contains(Localization.UiStrings.lo) = False Then
                                                    For Each ti In classplanlama.bf_tedas_2021.publiccollection
                                                        If CallByName(ti, Localization.UiStrings.bhc, CallType.Get) = TopSiyirmaA Then
                                                            TopSiyirmaA = CallByName(CallByName(ti, Localization.UiStrings.bhD, CallType.Get), Localization.UiStrings.OU, CallType.Get, Localization.UiStrings.bq)(0)
                                                            Exit For
                                                        End If
                                                    Next
                                                    ' After the lookup, the single value bhd is renamed
                                                    ' to bhE.
                                                    If TopSiyirmaA = Localization.UiStrings.bhd Then
                                                        TopSiyirmaA = Localization.UiStrings.bhE
                                                    End If
                                                End If
                                                ' Field 2 is kept only when field 1 is mf, with
                                                ' every cy replaced by Bx. For any other name it
                                                ' becomes Bx.
                                                If TopSiyirmaA = Localization.UiStrings.mf Then
                                                    TopSiyirmaG = TopSiyirmaG.Replace(Localization.UiStrings.cy, Localization.UiStrings.Bx)
                                                Else
                                                    TopSiyirmaG = Localization.UiStrings.Bx
                                                End If


                                                ' The quantity goes in the third argument with 1 in
                                                ' the fourth; gI and 0 are fixed for accessory rows.
                                                ProcessPosition(TopSiyirmaA, TopSiyirmaG, TopMiktar, 1, HesaplaTipiiTop, Localization.UiStrings.gI, 0)

                                            Else
                                                ' These two tests together clear field 2 whenever it
                                                ' equals field 1, since the prefixed text then
                                                ' always contains cy. They also clear it whenever it
                                                ' already contains cy. For field 1 "P" and field 2
                                                ' "P", field 2 ends as Bx.
                                                If TopSiyirmaG = TopSiyirmaA Then
                                                    TopSiyirmaG = Localization.UiStrings.cy & TopSiyirmaG

                                                End If
                                                If TopSiyirmaG.Contains(Localization.UiStrings.cy) Then
                                                    TopSiyirmaG = Localization.UiStrings.Bx

                                                End If
                                                ' This side maps in the other direction: only names
                                                ' containing lo are looked up, matched against bhD,
                                                ' and replaced from bhc.
                                                If TopSiyirmaA.Contains(Localization.UiStrings.lo) Then
                                                    For Each ti In classplanlama.bf_tedas_2021.publiccollection
                                                        If CallByName(ti, Localization.UiStrings.bhD, CallType.Get) = TopSiyirmaA Then
                                                            TopSiyirmaA = CallByName(CallByName(ti, Localization.UiStrings.bhc, CallType.Get), Localization.UiStrings.OU, CallType.Get, Localization.UiStrings.bq)(0)
                                                            Exit For
                                                        End If
                                                    Next
                                                End If

                                                ProcessPosition(TopSiyirmaA, TopSiyirmaG, TopMiktar, 1, HesaplaTipiiTop, Localization.UiStrings.gI, 0)

                                            End If

                                        End If
                                    Next
                                End If
                        End Select
                    ' Pole blocks are priced from the block name, layer name and attributes, and
                    ' then from the same accessory row list as text labels.
                    Case EntityType.planlama_direk
                        ' DirectCast throws for a non-block entity of this subtype, and the Catch
                        ' reports it.
                        Dim ent = DirectCast(ett, ObjLib.BlockInsert)
                        If ent.Attributes IsNot Nothing Then
                            ' Poles without Hd add nothing and are not counted.
                            If ent.Attributes.ContainsKey(Localization.UiStrings.Hd) Then

                                Dim HesaplaTipii As HesaplaTipi = CInt(ent.Attributes.Item(Localization.UiStrings.Hd).DefaultValue)

                                recordcount = recordcount + 1

                                ' Under Option Strict Off, FE is converted to a number for this
                                ' comparison. On a match, the block is priced as
                                ' DemontajdanMontaj instead of its Hd value.
                                If ent._Layer.Name.Contains(Localization.UiStrings.gG()) Then
                                    If ent.Attributes.ContainsKey(Localization.UiStrings.Oq) Then
                                        If (CInt(ent.Attributes.Item(Localization.UiStrings.Oq).DefaultValue) = Localization.UiStrings.FE) Then
                                            HesaplaTipii = ObjLib.HesaplaTipi.DemontajdanMontaj
                                        End If
                                    End If
                                End If

                                ' Starts at Bx and is set by the block-name chain below.
                                ' Combinations the chain does not cover keep Bx and reach
                                ' ProcessPosition or AddPriceItems with it.
                                Dim BirimFiyatTipi As String = Localization.UiStrings.Bx
                                ' Ne, aLN, ir and NE are read without ContainsKey checks, so a
                                ' pole lacking any of them adds no items at all.
                                Dim AnaAciklama As String = ent.Attributes.Item(Localization.UiStrings.Ne).DefaultValue
                                Dim BOrucAdedi As String = ent.Attributes.Item(Localization.UiStrings.aLN).DefaultValue
                                Dim BOrucc As String = ent.Attributes.Item(Localization.UiStrings.ir).DefaultValue
                                Dim attrOzellik = ent.Attributes.Item(Localization.UiStrings.NE)
                                ' NE is converted with CInt and held as a DirekOzellikFlag value,
                                ' which is tested with HasFlag further down.
                                Dim DirektOzellik As ObjLib.DirekOzellikFlag = CInt(ent.Attributes.Item(Localization.UiStrings.NE).DefaultValue)
                                Dim bandovarmi As Boolean = False
                                ' Only the presence of Nf matters; its value is never read.
                                If ent.Attributes.ContainsKey(Localization.UiStrings.Nf) Then
                                    bandovarmi = True
                                End If
                                ' BlName starts as the block definition's name and is rewritten to
                                ' one of the category values eQ, er, et, aD or eu that the Select
                                ' below dispatches on. The tests run in order and the first
                                ' contained text wins. A name matching none stays unchanged, and
                                ' no step here produces eR.
                                Dim BlName As String = ent.blok1.Name


                                ' Inside the bfp group the price type depends on the layer. Layers
                                ' with bfq, bfr or bgU choose by AnaAciklama and by whether Nf is
                                ' present. Layers with bfR set a value only when AnaAciklama is
                                ' gk. Layers with NG always take [is], and any other layer keeps
                                ' Bx.
                                If BlName.Contains(Localization.UiStrings.bfp) Then
                                    BlName = Localization.UiStrings.eQ
                                    If ent._Layer.Name.Contains(Localization.UiStrings.bfq) Or ent._Layer.Name.Contains(Localization.UiStrings.bfr) Or ent._Layer.Name.Contains(Localization.UiStrings.bgU) Then
                                        ' Example: on a bfq layer with AnaAciklama equal to gk,
                                        ' the result is [is] when Nf is present and bgu when it is
                                        ' absent.
                                        If AnaAciklama = Localization.UiStrings.gk Then

                                            BirimFiyatTipi = Localization.UiStrings.bgu
                                            If bandovarmi = True Then
                                                BirimFiyatTipi = Localization.UiStrings.[is]

                                            End If
                                        Else
                                            BirimFiyatTipi = Localization.UiStrings.bgV
                                            If bandovarmi = True Then
                                                BirimFiyatTipi = Localization.UiStrings.Jj

                                            End If
                                        End If


                                    ElseIf ent._Layer.Name.Contains(Localization.UiStrings.bfR) Then
                                        If AnaAciklama = Localization.UiStrings.gk Then

                                            BirimFiyatTipi = Localization.UiStrings.bgv

                                        End If

                                    ElseIf ent._Layer.Name.Contains(Localization.UiStrings.NG) Then
                                        BirimFiyatTipi = Localization.UiStrings.[is]

                                    End If

                                ElseIf BlName.Contains(Localization.UiStrings.Nb) Then
                                    ' Nb-named blocks join the eQ group but, unlike bfp-named
                                    ' ones, leave the price type at Bx.
                                    BlName = Localization.UiStrings.eQ

                                ElseIf BlName.Contains(Localization.UiStrings.mu) Then
                                    ' mu blocks become er, with aRe as the fallback when the tests
                                    ' under er find nothing.
                                    BlName = Localization.UiStrings.er
                                    BirimFiyatTipi = Localization.UiStrings.aRe

                                ElseIf BlName.Contains(Localization.UiStrings.ND) Then
                                    ' ND and Nc blocks both start from lL but go to different
                                    ' cases. The et case prices the aLN token and ignores this
                                    ' value, while the aD case resets it.
                                    BlName = Localization.UiStrings.et
                                    BirimFiyatTipi = Localization.UiStrings.lL

                                ElseIf BlName.Contains(Localization.UiStrings.Nc) Then
                                    BlName = Localization.UiStrings.aD
                                    BirimFiyatTipi = Localization.UiStrings.lL

                                ElseIf BlName.Contains(Localization.UiStrings.mv) Then
                                    BlName = Localization.UiStrings.eu
                                    BirimFiyatTipi = Localization.UiStrings.bhe

                                    ' For eu blocks the result is bhF when AnaAciklama equals aNK
                                    ' and bhe otherwise.
                                    If AnaAciklama = Localization.UiStrings.aNK Then

                                        BirimFiyatTipi = Localization.UiStrings.bhF

                                    Else

                                        BirimFiyatTipi = Localization.UiStrings.bhe

                                    End If
                                End If

                                ' Set to 1 or 2 only in the eR and eQ cases. The aD case passes it
                                ' unchanged, so it is always 0 there.
                                Dim DirektOzellikInteger As Integer = 0
                                Select Case BlName
                                    Case Localization.UiStrings.eu 'DIREK VE TRAFO AKSESUARLARI
                                        ' eu blocks add exactly one item of quantity 1.
                                        ProcessPosition(BirimFiyatTipi, Localization.UiStrings.Bx, 1, 1, HesaplaTipii, BOrucc, 0)

                                    Case Localization.UiStrings.et 'KANAL BORU
                                        ' The first space-separated token of the aLN text is the
                                        ' item name: "X 3" gives "X". The rest of the text is not
                                        ' read here.
                                        Dim AnaTip As String = BOrucAdedi.Split(" ")(0)
                                        ' The token is priced only when it is not Bx and contains
                                        ' none of bgW, bgw or bgX.
                                        If (AnaTip <> Localization.UiStrings.Bx And AnaTip.Contains(Localization.UiStrings.bgW) = False And AnaTip.Contains(Localization.UiStrings.bgw) = False And AnaTip.Contains(Localization.UiStrings.bgX) = False) Then
                                            ProcessPosition(AnaTip, Localization.UiStrings.Bx, 1, 1, HesaplaTipii, BOrucc, 0)
                                            ' The alS text is passed to the member named aMd,
                                            ' called by late binding with FB and Fe, and the
                                            ' result is converted to Double. A missing alS throws
                                            ' after the token item has already been added, and the
                                            ' sleeves and accessory rows are then skipped.
                                            Dim manset_think2 As Double = CallByName(ent.Attributes.Item(Localization.UiStrings.alS).DefaultValue, Localization.UiStrings.aMd, CallType.Get, Localization.UiStrings.FB, Localization.UiStrings.Fe)
                                            ' The value is halved and floored: 5 gives 2, and 1
                                            ' gives 0, in which case no sleeve item is added.
                                            manset_think2 = Math.Floor(manset_think2 / 2)

                                            ' Only three token values get sleeves. Here the count
                                            ' goes in the fourth argument with 1 as the third, the
                                            ' reverse of the accessory rows.
                                            Select Case AnaTip  'MANSET EKLEME
                                                Case Localization.UiStrings.bhf
                                                    If manset_think2 > 0 Then ProcessPosition(Localization.UiStrings.bhH, Localization.UiStrings.Bx, 1, manset_think2, HesaplaTipii, BOrucc, 0)
                                                Case Localization.UiStrings.bhG
                                                    If manset_think2 > 0 Then ProcessPosition(Localization.UiStrings.bhh, Localization.UiStrings.Bx, 1, manset_think2, HesaplaTipii, BOrucc, 0)
                                                Case Localization.UiStrings.bhg
                                                    If manset_think2 > 0 Then ProcessPosition(Localization.UiStrings.bhI, Localization.UiStrings.Bx, 1, manset_think2, HesaplaTipii, BOrucc, 0)
                                            End Select
                                        End If

                                    Case Localization.UiStrings.er    'KOLON
                                        ' For columns the price type is chosen from AnaAciklama
                                        ' and then from the aLN text. Within each group the
                                        ' Contains tests run in order and the first match wins. If
                                        ' nothing matches, the value left by the name chain is
                                        ' used, which is aRe for mu-named blocks.
                                        Select Case AnaAciklama
                                            Case Localization.UiStrings.aNH
                                                'LAMBA KOLONU
                                                If BOrucAdedi.Contains(Localization.UiStrings.bhi) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhJ
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhj) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhK
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhk) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhL
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhl) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhM
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhm) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhN
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhn) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhO
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bho) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhP
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhp) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhQ
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhq) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhR
                                                End If
                                            Case Localization.UiStrings.aNh
                                                'DONATI KOLONU
                                                If BOrucAdedi.Contains(Localization.UiStrings.bhi) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhr
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhj) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhS
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhk) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhs
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhl) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhT
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhm) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bht
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhn) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhU
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bho) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhu
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhp) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhV
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhq) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhv
                                                End If
                                            ' The aNI and aNi groups test bhW and bhX before bhi
                                            ' and bhj, so text containing both kinds resolves by
                                            ' the first pair.
                                            Case Localization.UiStrings.aNI
                                                'TAS KOLONU
                                                If BOrucAdedi.Contains(Localization.UiStrings.bhW) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhw
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhX) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhx
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhi) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhY
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhj) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhy
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhZ) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bhz
                                                End If
                                            Case Localization.UiStrings.aNi
                                                If BOrucAdedi.Contains(Localization.UiStrings.bhW) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIA
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhX) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIa
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhi) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIB
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhj) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIb
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bhZ) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIC
                                                End If
                                            Case Localization.UiStrings.aNd
                                                If BOrucAdedi.Contains(Localization.UiStrings.bIc) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bID
                                                End If
                                            Case Localization.UiStrings.aNJ
                                                If BOrucAdedi.Contains(Localization.UiStrings.bId) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIE
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bIe) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIF
                                                End If
                                            Case Localization.UiStrings.aNj
                                                If BOrucAdedi.Contains(Localization.UiStrings.bId) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIf
                                                ElseIf BOrucAdedi.Contains(Localization.UiStrings.bIe) Then
                                                    BirimFiyatTipi = Localization.UiStrings.bIG
                                                End If
                                        End Select
                                        ' Exactly one column item of quantity 1 is added,
                                        ' whichever group or fallback applied.
                                        ProcessPosition(BirimFiyatTipi, Localization.UiStrings.Bx, 1, 1, HesaplaTipii, BOrucc, 0)
                                    Case Localization.UiStrings.eR
                                        ' gU and gv are both required here. A gv equal to Bx is
                                        ' treated as bIH. The price type is bIh when gv contains
                                        ' bIH and bIg otherwise, so a gv equal to Bx ends as bIh.
                                        Dim BirimFiyatSec As String = ent.Attributes.Item(Localization.UiStrings.gU).DefaultValue
                                        Dim KitapSec As String = ent.Attributes.Item(Localization.UiStrings.gv).DefaultValue
                                        Dim HesaplaTipi1 As ObjLib.HesaplaTipi = HesaplaTipii
                                        BirimFiyatTipi = Localization.UiStrings.bIg
                                        If KitapSec = Localization.UiStrings.Bx Then KitapSec = Localization.UiStrings.bIH
                                        If KitapSec.Contains(Localization.UiStrings.bIH) Then BirimFiyatTipi = Localization.UiStrings.bIh

                                        ' The description passed on is gU followed by bHL.
                                        Dim AnaAciklama1 As String = BirimFiyatSec & Localization.UiStrings.bHL
                                        Dim miktar1 As Integer = 1
                                        DirektOzellikInteger = 0
                                        ' MevcutDireizlem is tested first, so a pole carrying both
                                        ' flags is sent as 1, and one with neither flag as 0.
                                        If DirektOzellik.HasFlag(ObjLib.DirekOzellikFlag.MevcutDireizlem) Then
                                            DirektOzellikInteger = 1
                                        ElseIf DirektOzellik.HasFlag(ObjLib.DirekOzellikFlag.YeniDireizlem) Then
                                            DirektOzellikInteger = 2
                                        End If
                                        ProcessPosition(BirimFiyatTipi, AnaAciklama1, miktar1, 1, HesaplaTipi1, BOrucc, DirektOzellikInteger)
                                    Case Localization.UiStrings.aD
                                        Dim BirimFiyatSecim As String = ent.Attributes.Item(Localization.UiStrings.gU).DefaultValue
                                        Dim Ozellik1 As String = ent.Attributes.Item(Localization.UiStrings.gz).DefaultValue
                                        Dim Ozellik2 As String = ent.Attributes.Item(Localization.UiStrings.HA).DefaultValue
                                        If Ozellik1 = Localization.UiStrings.Bx Then Ozellik1 = Localization.UiStrings.fB
                                        If Ozellik2 = Localization.UiStrings.Bx Then Ozellik2 = Localization.UiStrings.fB
                                        BirimFiyatTipi = Localization.UiStrings.Bx
                                        ' gz and HA default to fB when equal to Bx and are joined
                                        ' with FD. Only four joined keys give a price type; any
                                        ' other combination adds nothing for this pole.
                                        Dim OzellikKey As String = Ozellik1 & Localization.UiStrings.FD & Ozellik2
                                        Select Case OzellikKey
                                            Case Localization.UiStrings.bHl
                                                BirimFiyatTipi = Localization.UiStrings.bHn
                                            Case Localization.UiStrings.bHM
                                                BirimFiyatTipi = Localization.UiStrings.bHO
                                            Case Localization.UiStrings.bHm
                                                BirimFiyatTipi = Localization.UiStrings.bHo
                                            Case Localization.UiStrings.bHN
                                                BirimFiyatTipi = Localization.UiStrings.bHP
                                        End Select
                                        If BirimFiyatTipi <> Localization.UiStrings.Bx Then
                                            ' This case takes its HesaplaTipi from gt, not from
                                            ' Hd, so the layer-based DemontajdanMontaj override
                                            ' above does not reach it. gt is required only when a
                                            ' key matched.
                                            Dim HesaplaTipi2 As ObjLib.HesaplaTipi = CInt(ent.Attributes.Item(Localization.UiStrings.gt).DefaultValue)
                                            Dim AnaAciklama2 As String = BirimFiyatSecim & Localization.UiStrings.bHL
                                            Dim miktar2 As Integer = 1
                                            ProcessPosition(BirimFiyatTipi, AnaAciklama2, miktar2, 1, HesaplaTipi2, BOrucc, DirektOzellikInteger)
                                        End If
                                    Case Localization.UiStrings.eQ
                                        ' aLm is converted implicitly to Integer, so a fractional
                                        ' count rounds half to even.
                                        Dim Miktar As Integer = ent.Attributes.Item(Localization.UiStrings.aLm).DefaultValue
                                        DirektOzellikInteger = 0
                                        If DirektOzellik.HasFlag(ObjLib.DirekOzellikFlag.MevcutDireizlem) Then
                                            DirektOzellikInteger = 1
                                        ElseIf DirektOzellik.HasFlag(ObjLib.DirekOzellikFlag.YeniDireizlem) Then
                                            DirektOzellikInteger = 2
                                        End If
                                        ' With BOrucc equal to eR and Nf present, BOrucc becomes
                                        ' bII for AddPriceItems and the later items, and the eR
                                        ' test further down then sees bII instead.
                                        If BOrucc = Localization.UiStrings.eR Then
                                            If bandovarmi Then
                                                BOrucc = Localization.UiStrings.bII

                                            End If
                                        End If

                                        ' Case clauses are tried in order, so DemontajdanMontaj
                                        ' reaches AddPriceItems even if its numeric value lies
                                        ' within the Demontaj to Diger range listed next.
                                        Select Case HesaplaTipii
                                            Case ObjLib.HesaplaTipi.DemontajdanMontaj
                                                AddPriceItems(BOrucc, AnaAciklama, BOrucAdedi, HesaplaTipii, Miktar, BirimFiyatTipi, DirektOzellikInteger)
                                            ' Demontaj to Diger (dismantled, existing, soon, later, other)
                                            ' adds no price items for the pole.
                                            Case ObjLib.HesaplaTipi.Demontaj To ObjLib.HesaplaTipi.Diger
                                            Case Else
                                                AddPriceItems(BOrucc, AnaAciklama, BOrucAdedi, HesaplaTipii, Miktar, BirimFiyatTipi, DirektOzellikInteger)
                                        End Select
                                        ' This item depends only on AnaAciklama, so it is added
                                        ' even when the HesaplaTipi range above suppressed
                                        ' AddPriceItems.
                                        If AnaAciklama <> Localization.UiStrings.gk Then ProcessPosition(Localization.UiStrings.bIi, Localization.UiStrings.Bx, 1, 1, HesaplaTipii, BOrucc, 0)
                                        If BOrucc = Localization.UiStrings.eR Then  ' AG Hatta
                                            ' The numeric check on gU is only a warning naming the
                                            ' block; processing continues with the accessory rows.
                                            If Not IsNumeric(CStr(ent.Attributes.Item(Localization.UiStrings.gU).DefaultValue)) Then
                                                MsgBox(ent.BlockName & Localization.UiStrings.bHp, MsgBoxStyle.OkOnly, Nothing)

                                            End If

                                        End If


                                End Select

                                ' The block value, after the layer override, is kept so that each
                                ' row without a fifth field falls back to it rather than to the
                                ' value left by the previous row.
                                Dim BlokHesaplaTipii As HesaplaTipi = HesaplaTipii
                                ' Same row format and same unread last element as the text-label
                                ' branch.
                                Dim strtoplam() As String = CallByName(ent.Attributes.Item(Localization.UiStrings.jn).DefaultValue, Localization.UiStrings.Gj, CallType.Get, Localization.UiStrings.GK)
                                For i As Integer = 0 To strtoplam.Count - 2

                                    Dim desc() As String = strtoplam(i).Split(";")

                                    ' Fields 1 to 3 are read; a four-field row has no field 4
                                    ' and keeps the block's own HesaplaTipii.
                                    If desc.Count > 3 Then

                                        ' Read as a Double here, so "2.5" stays 2.5.
                                        Dim TopMiktar As Double = desc(3)
                                        ' This overwrites the block-level HesaplaTipii, including
                                        ' the DemontajdanMontaj override from the
                                        ' layer check, so each accessory row uses its own field 4.
                                        ' The main block item was already added with the earlier
                                        ' value. Moving this loop ahead of the Select above would
                                        ' make the main item use the last row's value.
                                        HesaplaTipii = If(desc.Count > 4, CInt(desc(4)), BlokHesaplaTipii)
                                        Dim TopSiyirmaA As String = desc(1)
                                        Dim TopSiyirmaG As String = desc(2)
                                        ' On this side an item is added only when TipiKontrol ends
                                        ' True. A row whose name is neither found in the
                                        ' collection nor recognized by the fallback tests below is
                                        ' dropped without a message.
                                        If CallByName(classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.DD, CallType.Get) = Localization.UiStrings.Ck Then
                                            Dim TipiKontrol As Boolean = False
                                            ' Names containing lo are accepted as they are. Others
                                            ' are looked up by bhc as in the text-label branch,
                                            ' and a match counts as recognized.
                                            If TopSiyirmaA.Contains(Localization.UiStrings.lo) = False Then
                                                For Each ti In classplanlama.bf_tedas_2021.publiccollection
                                                    If CallByName(ti, Localization.UiStrings.bhc, CallType.Get) = TopSiyirmaA Then
                                                        TopSiyirmaA = CallByName(CallByName(ti, Localization.UiStrings.bhD, CallType.Get), Localization.UiStrings.OU, CallType.Get, Localization.UiStrings.bq)(0)
                                                        TipiKontrol = True
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                TipiKontrol = True
                                            End If
                                            If TipiKontrol = False Then

                                                ' Two fallback chains run one after the other on
                                                ' unmatched names. The second chain tests the value
                                                ' left by the first, so a replacement from the first
                                                ' chain is replaced again if it contains one of the
                                                ' second chain's texts.
                                                If TopSiyirmaA.Contains(Localization.UiStrings.bIJ) Then
                                                    TopSiyirmaA = Localization.UiStrings.bIj
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.bIK) Then
                                                    TopSiyirmaA = Localization.UiStrings.aRp
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.bIk) Then
                                                    TopSiyirmaA = Localization.UiStrings.LF
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.bIL) Then
                                                    TopSiyirmaA = Localization.UiStrings.Lf
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.bIl) Then
                                                    TopSiyirmaA = Localization.UiStrings.LG
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.bIM) Then
                                                    TopSiyirmaA = Localization.UiStrings.Lg
                                                    TipiKontrol = True
                                                End If
                                                If TopSiyirmaA.Contains(Localization.UiStrings.aMp) Then

                                                    TopSiyirmaA = Localization.UiStrings.bIm
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMQ) Then
                                                    TopSiyirmaA = Localization.UiStrings.bIN
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMq) Then
                                                    TopSiyirmaA = Localization.UiStrings.bIn
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMR) Then
                                                    ' Within each of these groups, one exact name gets
                                                    ' its own code and every other name containing the
                                                    ' group text gets the group's second code. For
                                                    ' example, aqV, when it contains aMR, gives bIO, and
                                                    ' any other text containing aMR gives bIo.
                                                    If TopSiyirmaA = Localization.UiStrings.aqV Then
                                                        TopSiyirmaA = Localization.UiStrings.bIO
                                                    Else
                                                        TopSiyirmaA = Localization.UiStrings.bIo
                                                    End If
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMr) Then
                                                    If TopSiyirmaA = Localization.UiStrings.aqv Then
                                                        TopSiyirmaA = Localization.UiStrings.bIP
                                                    Else
                                                        TopSiyirmaA = Localization.UiStrings.bIp
                                                    End If
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMS) Then
                                                    If TopSiyirmaA = Localization.UiStrings.aqW Then
                                                        TopSiyirmaA = Localization.UiStrings.bIQ
                                                    Else
                                                        TopSiyirmaA = Localization.UiStrings.bIq
                                                    End If
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMs) Then
                                                    If TopSiyirmaA = Localization.UiStrings.aqw Then
                                                        TopSiyirmaA = Localization.UiStrings.bIR
                                                    Else
                                                        TopSiyirmaA = Localization.UiStrings.bIr
                                                    End If
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.aMT) Then
                                                    If TopSiyirmaA = Localization.UiStrings.aqX Then
                                                        TopSiyirmaA = Localization.UiStrings.bIS
                                                    Else
                                                        TopSiyirmaA = Localization.UiStrings.bIs
                                                    End If
                                                    TipiKontrol = True
                                                ElseIf TopSiyirmaA.Contains(Localization.UiStrings.amD) Then
                                                    ' For amD only three exact names are recognized. Any
                                                    ' other text containing amD stays unrecognized
                                                    ' unless the first chain already set TipiKontrol.
                                                    If TopSiyirmaA = Localization.UiStrings.bIT Then
                                                        'KENET
                                                        TopSiyirmaA = Localization.UiStrings.bIt
                                                        TipiKontrol = True
                                                    ElseIf TopSiyirmaA = Localization.UiStrings.bIU Then
                                                        'SIPER
                                                        TopSiyirmaA = Localization.UiStrings.bIu
                                                        TipiKontrol = True
                                                    ElseIf TopSiyirmaA = Localization.UiStrings.bIV Then
                                                        'TRAFOMERKEZI KAPISI
                                                        TopSiyirmaA = Localization.UiStrings.bIv
                                                        TipiKontrol = True
                                                    End If
                                                End If
                                            End If
                                            If TipiKontrol Then
                                                ' Names in this list keep field 2, prefixed with cy,
                                                ' as the second text. Every other name is sent with
                                                ' Bx there, so field 2 is dropped for them.
                                                Select Case TopSiyirmaA
                                                    Case Localization.UiStrings.BjV, Localization.UiStrings.jz, Localization.UiStrings.Bjv, Localization.UiStrings.bIW, Localization.UiStrings.LF, Localization.UiStrings.Lf, Localization.UiStrings.LG, Localization.UiStrings.Lg, Localization.UiStrings.bIj, Localization.UiStrings.aRp
                                                        ProcessPosition(TopSiyirmaA, Localization.UiStrings.cy & TopSiyirmaG, TopMiktar, 1, HesaplaTipii, Localization.UiStrings.gI, 0)
                                                    Case Else
                                                        ProcessPosition(TopSiyirmaA, Localization.UiStrings.Bx, TopMiktar, 1, HesaplaTipii, Localization.UiStrings.gI, 0)
                                                End Select
                                            End If

                                        Else

                                            ' This side repeats the text-label handling: field 2
                                            ' is cleared when it equals field 1 or contains cy,
                                            ' and names containing lo are mapped back through bhD
                                            ' and bhc.
                                            If TopSiyirmaG = TopSiyirmaA Then
                                                TopSiyirmaG = Localization.UiStrings.cy & TopSiyirmaG

                                            End If
                                            If TopSiyirmaG.Contains(Localization.UiStrings.cy) Then
                                                TopSiyirmaG = Localization.UiStrings.Bx

                                            End If
                                            If TopSiyirmaA.Contains(Localization.UiStrings.lo) Then
                                                For Each ti In classplanlama.bf_tedas_2021.publiccollection
                                                    If CallByName(ti, Localization.UiStrings.bhD, CallType.Get) = TopSiyirmaA Then
                                                        TopSiyirmaA = CallByName(CallByName(ti, Localization.UiStrings.bhc, CallType.Get), Localization.UiStrings.OU, CallType.Get, Localization.UiStrings.bq)(0)
                                                        Exit For
                                                    End If
                                                Next

                                            End If
                                            ' Differs from the text-label branch in the quantity,
                                            ' which is a Double, and in HesaplaTipii, which here
                                            ' holds the row's own value.
                                            ProcessPosition(TopSiyirmaA, TopSiyirmaG, TopMiktar, 1, HesaplaTipii, Localization.UiStrings.gI, 0)

                                        End If

                                    End If
                                Next
                            End If
                        End If


                    ' These subtypes, and the type numbered 766, are matched explicitly and add
                    ' nothing. Any subtype not listed anywhere also adds nothing, since the Select
                    ' has no Case Else.
                    Case EntityType.planlama_trafo
                    Case EntityType.planlama_kabin
                    Case EntityType.planlama_pano
                    Case EntityType.enh_guzergah
                    Case 766
                End Select
            Catch ex As Exception
                ' Only the exception message is shown; the loop then continues with the next
                ' handle.
                MsgBox(ex.Message)
            End Try


        Next

    End Sub

End Module
End Namespace
