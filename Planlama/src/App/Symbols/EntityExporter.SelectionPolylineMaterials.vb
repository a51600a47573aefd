' Turns one polyline's attributes into material, labour and equipment entries for the planning
' totals. It first reads the calculation type and a run length (the polyline length, or OzelMetre
' when that is non-zero), then looks for blocks near both endpoints to get a join flag and an
' extra count. Each attribute key that contains the key separator is split into fields, and the
' fields choose a route: position-marker keys, equipment keys, or plain position keys. Each route
' then either prices the entry directly or first resolves it against the selected price book.
' Results go out through ProcessPosition, ProcessEstimateRows and
' PlanningState.AddMeasurementItems, and any entry that cannot be matched is reported with a
' MsgBox and skipped.
Imports System.Math
Imports ObjLib
Imports Planlama
Imports UiStrings = Localization.UiStrings

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Needs at least one point in polyline.Points, and needs the calculation-type and
    ''' material-type attributes to be present. iscilikbirimi and the PlanningState scale fields are
    ''' the only values here that carry from one key to the next.
    ''' </summary>
    Private Sub AddPolylineMaterials(polyline As PolyLineObj)


        ' The same hesaplatipi is passed unchanged to every ProcessPosition, ProcessEstimateRows
        ' and AddMeasurementItems call below.
        Dim hesaplatipi As HesaplaTipi = CType(polyline.Attributes(UiStrings.CalcTypeAttribute).DefaultValue, HesaplaTipi)

        Dim malzemecinsi As String = polyline.Attributes(UiStrings.MaterialTypeAttribute).DefaultValue
        If malzemecinsi.Contains(UiStrings.KeySeparator) Then
            malzemecinsi = malzemecinsi.Split("|")(0)
        End If

        ' iscilikfiyati is the length multiplier used for every key. For example, with Lenght 37.4
        ' and OzelMetre 40 it becomes 40, and with OzelMetre 0 it stays 37.4.
        Dim iscilikfiyati As Double = polyline.Lenght

        ' Only the equipment branch in this method assigns iscilikbirimi. Because it is declared
        ' outside the loop, a unit set by one key is still there when later keys reach the cover
        ' checks.
        Dim iscilikbirimi As String = UiStrings.EmptyText

        If polyline.OzelMetre <> 0.0 Then
            iscilikfiyati = polyline.OzelMetre
        End If

        Dim baslangic = polyline.Points(0).Location

        Dim bitis = polyline.Points(polyline.Points.Count - 1).Location
        ' Both ends use the same offset vector. Either result can be Nothing, and every use below
        ' checks for that before reading attributes.
        Dim baslangicblok = FindNearbyBlock(baslangic, New Vector(-100000000, -100000000, 0.0))
        Dim bitisblok = FindNearbyBlock(bitis, New Vector(-100000000, -100000000, 0.0))

        ' Only the start block decides birlestirme, and only the plain-position branch near the
        ' end of the loop reads it.
        Dim birlestirme As Boolean = False

        If baslangicblok IsNot Nothing Then
            If baslangicblok.Attributes.ContainsKey(UiStrings.JoinAttribute) Then
                If CStr(baslangicblok.Attributes(UiStrings.JoinAttribute).DefaultValue) = UiStrings.JoinValue Then
                    birlestirme = True
                End If
            End If
        End If

        ' ekmalzemesayisi adds the extra counts of both end blocks. For example, "2" at the start
        ' and "1" at the end give 3. Val turns non-numeric text into 0, so such a value adds
        ' nothing.
        Dim ekmalzemesayisi As Double = 0.0

        If baslangicblok IsNot Nothing Then
            If baslangicblok.Attributes.ContainsKey(UiStrings.ExtraCountAttribute) Then

                ekmalzemesayisi = Val(baslangicblok.Attributes(UiStrings.ExtraCountAttribute).DefaultValue)

            End If
        End If
        If bitisblok IsNot Nothing Then
            If bitisblok.Attributes.ContainsKey(UiStrings.ExtraCountAttribute) Then

                ekmalzemesayisi += Val(bitisblok.Attributes(UiStrings.ExtraCountAttribute).DefaultValue)

            End If
        End If

        ' Keys without the separator are ignored. Within a key, c(0) is matched against position,
        ' equipment and book markers, c(1) holds the name text, c(2) a factor or code, and c(6)
        ' and c(7) are optional trailing fields.
        For Each anahtar In polyline.Attributes.Keys

            If anahtar.Contains(UiStrings.KeySeparator) Then
                Dim c = anahtar.Split("|")

                Dim pozno As String = c(0)

                If pozno.Contains(UiStrings.PositionMarkerA) Or pozno.Contains(UiStrings.PositionMarkerB) Then

                    ' An empty factor is swapped for DefaultFactor before CInt runs. Any factor
                    ' that ends up as 0 is raised to 1 further down.
                    If c(2) = UiStrings.EmptyText Then

                        c(2) = UiStrings.DefaultFactor

                    End If

                    Dim katsayi As Integer = CInt(c(2))

                    Dim hesaplasayisi As Integer = 0

                    ' c(6) is read only when the key has at least seven fields. The placeholder
                    ' text counts as 0, which later becomes 1. With katsayi 2 and c(6) = "3", the
                    ' quantity passed on is 6.
                    If c.Count > 6 Then
                        If c(6).Contains(UiStrings.CountPlaceholder) Then
                            hesaplasayisi = 0
                        Else
                            hesaplasayisi = CInt(c(6))
                        End If
                    End If

                    ' hsg picks which "(" segment becomes the name: the third when the inner
                    ' marker is present, the second when only the name marker is present,
                    ' otherwise the first. For example, "X(Y(Z" with the inner marker yields "Z".
                    ' That segment must exist.
                    Dim b = c(1).Split("(")


                    Dim hsg = 0

                    If c(1).Contains(UiStrings.InnerNameMarker) Then
                        hsg = 2
                    Else
                        If c(1).Contains(UiStrings.NameMarker) Then
                            hsg = 1
                        End If
                    End If

                    ' c(1) is overwritten with the cleaned name, so the book comparisons and error
                    ' messages further down see the cleaned text rather than the raw field.
                    c(1) = b(hsg).Replace(UiStrings.NameMarker, UiStrings.EmptyText).Trim

                    Dim malzemeadi As String = CStr(c(1))

                    If katsayi = 0 Then
                        katsayi = 1
                    End If
                    If hesaplasayisi = 0 Then
                        hesaplasayisi = 1
                    End If

                    ' Without the book marker, the entry is priced directly. The material key
                    ' repeats the cleaned name on both sides of the separator.
                    If pozno.Contains(UiStrings.PriceBookMarker) = False Then

                        ProcessPosition(pozno, CStr(malzemeadi & UiStrings.KeySeparator & malzemeadi), hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)

                        ' The extra entry reuses the same quantity and material key but takes
                        ' ekmalzemesayisi in place of the run length. The rewritten pozno is local
                        ' to this iteration, so later keys are not affected.
                        If ekmalzemesayisi <> 0 Then
                            pozno = pozno.Replace(UiStrings.ExtraSourceCode, UiStrings.ExtraTargetCode)
                            ProcessPosition(pozno, CStr(malzemeadi & UiStrings.KeySeparator & malzemeadi), hesaplasayisi * katsayi, ekmalzemesayisi, hesaplatipi, iscilikbirimi, 0)
                        End If
                        ' Cover items are added only when the unit is one of the two cover units
                        ' and c(7) carries the cover marker. c(7) has the form "label:flag;type",
                        ' and CBool must be able to parse the flag.
                        If iscilikbirimi = UiStrings.CoverUnitA Or iscilikbirimi = UiStrings.CoverUnitB Then
                            If c.Count > 7 Then
                                If c(7).Contains(UiStrings.CoverMarker) Then

                                    Dim ozelmetrelist = c(7).Split(";")
                                    Dim kapak As Boolean = CBool(ozelmetrelist(0).Split(":")(1))

                                    If kapak = True Then

                                        Dim kapakturu As String = ozelmetrelist(1)

                                        ' The four cover types map to three positions here,
                                        ' because types B and C share CoverPositionB and differ
                                        ' only in material. Any other type adds nothing.
                                        Select Case kapakturu
                                            Case UiStrings.CoverTypeA
                                                ProcessPosition(UiStrings.CoverPositionA, UiStrings.EmptyText, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                            Case UiStrings.CoverTypeB
                                                ProcessPosition(UiStrings.CoverPositionB, UiStrings.CoverMaterialB, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                            Case UiStrings.CoverTypeC
                                                ProcessPosition(UiStrings.CoverPositionB, UiStrings.CoverMaterialC, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                            Case UiStrings.CoverTypeD
                                                ProcessPosition(UiStrings.CoverPositionC, UiStrings.CoverMaterialD, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                        End Select

                                    End If

                                End If

                            End If

                        End If


                    Else

                        ' The price book is read late-bound through CallByName. When its type
                        ' member differs from PriceBookTypeValue, pozno is resolved through
                        ' classplanlama's public item collection. Otherwise the book's own
                        ' material list is used instead.
                        If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookTypeMember, CallType.Get) <> UiStrings.PriceBookTypeValue Then
                            Dim pozbulundu As Boolean = False
                            For Each kalem As Object In classplanlama.bf_tedas_2021.publiccollection
                                Dim parcalar As Object = CallByName(CallByName(kalem, UiStrings.ItemCodeMember, CallType.Get), UiStrings.SplitMember, CallType.Get, UiStrings.PartSeparator)
                                ' The third code part is floored to hundreds before comparing. For
                                ' example, 245 gives Floor(2.45) = 2, then 200, so item "a.b.245"
                                ' matches a pozno of a, b and 200 joined by PartSeparator.
                                Dim yuvarlanmis As Integer = CInt(Math.Round(Math.Floor(parcalar(2) / 100), 0) * 100)
                                ' Both the rebuilt code and the item name must match the cleaned
                                ' c(1). The first item that satisfies both wins.
                                If parcalar(0) & UiStrings.PartSeparator & parcalar(1) & UiStrings.PartSeparator & yuvarlanmis = pozno AndAlso CallByName(CallByName(kalem, UiStrings.ItemMember, CallType.Get), UiStrings.ItemNameMember, CallType.Get) = c(1) Then

                                    pozno = CStr(CallByName(kalem, UiStrings.PositionMember, CallType.Get))
                                    pozbulundu = True
                                    Exit For
                                End If
                            Next


                            If pozbulundu = False Then
                                ' On no match, nothing is added for this key, and the loop goes on
                                ' to the next key.
                                MsgBox(c(0) & UiStrings.MessageSeparator & c(1) & UiStrings.PositionNotFoundMessage)
                            Else
                                malzemeadi = c(1).Split(" ")(0)


                                ' The resolved item is added with katsayi alone as quantity and no
                                ' material name. The cover calls below still use hesaplasayisi *
                                ' katsayi.
                                ProcessPosition(pozno, UiStrings.EmptyText, katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)

                                If iscilikbirimi = UiStrings.CoverUnitA Or iscilikbirimi = UiStrings.CoverUnitB Then
                                    If c.Count > 7 Then
                                        If c(7).Contains(UiStrings.CoverMarker) Then

                                            Dim ozelmetrelist = c(7).Split(";")
                                            Dim kapak As Boolean = CBool(ozelmetrelist(0).Split(":")(1))

                                            If kapak = True Then

                                                Dim kapakturu As String = ozelmetrelist(1)

                                                Select Case kapakturu
                                                    Case UiStrings.CoverTypeA
                                                        ProcessPosition(UiStrings.CoverPositionA, UiStrings.EmptyText, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeB
                                                        ProcessPosition(UiStrings.CoverPositionB, UiStrings.CoverMaterialB, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeC
                                                        ProcessPosition(UiStrings.CoverPositionB, UiStrings.CoverMaterialC, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeD
                                                        ProcessPosition(UiStrings.CoverPositionC, UiStrings.CoverMaterialD, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                End Select

                                            End If

                                        End If

                                    End If

                                End If
                            End If

                        Else

                            ' Both sides of the name comparison go through the same chain:
                            ' upper-case, strip the three noise strings and PartSeparator, trim,
                            ' then strip MessageSeparator. Names therefore match despite
                            ' differences in case or those fragments.
                            malzemeadi = malzemeadi.ToUpper.Replace(UiStrings.NameNoiseA, UiStrings.EmptyText).Replace(UiStrings.NameNoiseB, UiStrings.EmptyText).Replace(UiStrings.NameNoiseC, UiStrings.EmptyText).Replace(UiStrings.PartSeparator, UiStrings.EmptyText).Trim.Replace(UiStrings.MessageSeparator, UiStrings.EmptyText)
                            Dim pozbulundu As Boolean = False
                            For Each malzeme1 As malzeme In CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MaterialsMember, CallType.Get)
                                Dim spl = malzeme1.pozno.Split(".")
                                ' Book entries use "." as their separator, and their third part is
                                ' floored to hundreds as at 157 before being compared with pozno.
                                Dim pzno As Integer = Math.Round(Math.Floor(spl(2) / 100), 0) * 100
                                If spl(0) & UiStrings.PartSeparator & spl(1) & UiStrings.PartSeparator & CStr(pzno) = pozno Then


                                    If malzeme1.Malzemeadi.ToUpper.Replace(UiStrings.NameNoiseA, UiStrings.EmptyText).Replace(UiStrings.NameNoiseB, UiStrings.EmptyText).Replace(UiStrings.NameNoiseC, UiStrings.EmptyText).Replace(UiStrings.PartSeparator, UiStrings.EmptyText).Trim.Replace(UiStrings.MessageSeparator, UiStrings.EmptyText) = malzemeadi Then


                                        ' The entry is added straight to the measurement list,
                                        ' bypassing ProcessPosition. The quantity is katsayi times
                                        ' the run length; for example, 2 * 40 gives 80.
                                        PlanningState.AddMeasurementItems(malzeme1.Malzemeadi.Trim, malzeme1.IDs, katsayi * iscilikfiyati, False, False, hesaplatipi, malzeme1.Malzemeadi2, malzeme1.poz2, iscilikbirimi)

                                        pozbulundu = True
                                        Exit For
                                    End If

                                End If
                            Next
                            If pozbulundu = False Then
                                MsgBox(pozno & UiStrings.MaterialNotFoundPrefix & c(1) & UiStrings.MaterialNotFoundSuffix)
                            Else
                                ' The book path uses four separate BookCoverPosition codes rather
                                ' than the three shared cover positions of the other paths.
                                If iscilikbirimi = UiStrings.CoverUnitA Or iscilikbirimi = UiStrings.CoverUnitB Then
                                    If c.Count > 7 Then
                                        If c(7).Contains(UiStrings.CoverMarker) Then

                                            Dim ozelmetrelist = c(7).Split(";")
                                            Dim kapak As Boolean = CBool(ozelmetrelist(0).Split(":")(1))

                                            If kapak = True Then

                                                Dim kapakturu As String = ozelmetrelist(1)

                                                Select Case kapakturu
                                                    Case UiStrings.CoverTypeA
                                                        ProcessPosition(UiStrings.BookCoverPositionA, UiStrings.EmptyText, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeB
                                                        ProcessPosition(UiStrings.BookCoverPositionB, UiStrings.CoverMaterialB, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeC
                                                        ProcessPosition(UiStrings.BookCoverPositionC, UiStrings.CoverMaterialC, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                    Case UiStrings.CoverTypeD
                                                        ProcessPosition(UiStrings.BookCoverPositionD, UiStrings.CoverMaterialD, hesaplasayisi * katsayi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)
                                                End Select

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                Else
                    ' For equipment keys, the number before the first "-" in c(1) selects the
                    ' handling. CInt requires that part to be numeric.
                    If pozno.Contains(UiStrings.EquipmentMarker) Then

                        Dim ilk As Integer = CInt(c(1).Split("-")(0))
                        Dim msgtext As String = UiStrings.EmptyText
                        Dim pozname As String = UiStrings.EmptyText
                        iscilikbirimi = UiStrings.EquipmentUnit
                        ' The alternate unit is chosen by a case-insensitive check on the whole
                        ' key, not just one field.
                        If anahtar.ToLower.Contains(UiStrings.AlternateUnitKeyword) Then
                            iscilikbirimi = UiStrings.AlternateUnit
                        End If
                        ' Both planning fields are cleared for every equipment key. ScaleFactor is
                        ' then 500 when ilk is 1, 200 when it is 3, and 0 for every other value.
                        PlanningState.ScaleFactor = 0.0
                        PlanningState.BaseQuantity = 0.0
                        Select Case ilk
                            Case 1
                                PlanningState.ScaleFactor = CDbl(500)
                            Case 3
                                PlanningState.ScaleFactor = CDbl(200)
                        End Select

                        ' Case 0 rounds the length up, so 37.2 becomes 38. Cases 23 and 24 add a
                        ' single unit with length 1. Case 10 adds a tool item. Every other number,
                        ' including 1 and 3, passes the whole field array on to
                        ' ProcessEstimateRows.
                        Select Case ilk
                            Case 0
                                ProcessPosition(c(2), c(3), 1, Ceiling(iscilikfiyati), hesaplatipi, iscilikbirimi, 0)

                            Case 23
                                Dim pzadi As String = UiStrings.EmptyText
                                If c(0).Contains(UiStrings.ExcavationMarker) Then
                                    pzadi = UiStrings.ExcavationPositionA
                                Else
                                    pzadi = UiStrings.ExcavationPositionB
                                End If
                                ProcessPosition(pzadi, c(2), 1, 1, hesaplatipi, iscilikbirimi, 0)
                            Case 24
                                ProcessPosition(UiStrings.ExtraEquipmentPosition, c(2), 1, 1, hesaplatipi, iscilikbirimi, 0)

                            Case 10
                                Dim tipi As String = UiStrings.EmptyText
                                ' A tool type outside the four listed ones leaves tipi empty, but
                                ' the item is still added.
                                Select Case c(2)
                                    Case UiStrings.ToolTypeA
                                        tipi = UiStrings.ToolNameA
                                    Case UiStrings.ToolTypeB
                                        tipi = UiStrings.ToolNameB
                                    Case UiStrings.ToolTypeC
                                        tipi = UiStrings.ToolNameC
                                    Case UiStrings.ToolTypeD
                                        tipi = UiStrings.ToolNameD
                                End Select
                                PlanningState.AddMeasurementItems(UiStrings.ToolPrefix & c(2), tipi, Ceiling(iscilikfiyati), False, False, hesaplatipi, UiStrings.EmptyText, UiStrings.EmptyText, iscilikbirimi)

                            Case Else
                                ProcessEstimateRows(c, hesaplatipi, iscilikfiyati, pozno, iscilikbirimi)

                        End Select

                    Else

                        If pozno.Contains(UiStrings.PriceBookMarker) = False Then
                            ' The join rewrites apply only when the start block carried the join
                            ' value. Both replacements can hit the same pozno.
                            If birlestirme = True Then
                                If pozno.Contains(UiStrings.JoinSourceA) Then
                                    pozno = pozno.Replace(UiStrings.JoinSourceA, UiStrings.JoinTargetA)
                                End If
                                If pozno.Contains(UiStrings.JoinSourceB) Then
                                    pozno = pozno.Replace(UiStrings.JoinSourceB, UiStrings.JoinTargetB)
                                End If
                            End If

                            ' c(2) is converted directly here. Unlike the position-marker path,
                            ' there is no fallback for empty text.
                            ProcessPosition(pozno, UiStrings.EmptyText, CDbl(c(2)), iscilikfiyati, hesaplatipi, iscilikbirimi, 0)


                        Else

                            Dim name As String = c(1).Split(" ")(0)
                            Dim malzemesayisi As Integer = CInt(c(2))

                            If CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.PriceBookTypeMember, CallType.Get) <> UiStrings.PriceBookTypeValue Then

                                ' FindNameByCode returns empty text when c(0) cannot be resolved,
                                ' which is treated as not found.
                                pozno = FindNameByCode(c(0))

                                If pozno = UiStrings.EmptyText Then
                                    MsgBox(c(0) & UiStrings.MessageSeparator & c(1) & UiStrings.PositionNotFoundMessage)
                                Else

                                    ' Only the text before the first "-" is kept. The suffix
                                    ' checks then run in order, so when both suffixes are present,
                                    ' SuffixNameB decides the name.
                                    If pozno.Contains(UiStrings.CodeDashMarker) Then
                                        pozno = pozno.Split("-")(0)
                                    End If

                                    If pozno.Contains(UiStrings.SuffixA) Then
                                        pozno = pozno.Replace(UiStrings.SuffixA, UiStrings.EmptyText)
                                        name = UiStrings.SuffixNameA
                                    End If
                                    If pozno.Contains(UiStrings.SuffixB) Then
                                        pozno = pozno.Replace(UiStrings.SuffixB, UiStrings.EmptyText)
                                        name = UiStrings.SuffixNameB
                                    End If
                                    ' The material key pairs the name with the original c(0) code
                                    ' rather than with the resolved pozno.
                                    ProcessPosition(pozno, name & UiStrings.KeySeparator & c(0), malzemesayisi, iscilikfiyati, hesaplatipi, iscilikbirimi, 0)

                                End If

                            Else

                                Dim pozbulundu As Boolean = False
                                ' This lookup needs an exact pozno match, with no rounding to
                                ' hundreds as at 212. The name only has to occur somewhere in
                                ' Malzemeadi, and the first such entry wins.
                                For Each malzeme1 As malzeme In CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.MaterialsMember, CallType.Get)
                                    If malzeme1.pozno = pozno Then
                                        If malzeme1.Malzemeadi.Contains(name) Then

                                            PlanningState.AddMeasurementItems(malzeme1.Malzemeadi.Trim, malzeme1.IDs, malzemesayisi * iscilikfiyati, False, False, hesaplatipi, malzeme1.Malzemeadi2, malzeme1.poz2, iscilikbirimi)

                                            pozbulundu = True
                                            Exit For
                                        End If

                                    End If
                                Next
                                If pozbulundu = False Then
                                    MsgBox(pozno & UiStrings.MaterialNotFoundPrefix & c(1) & UiStrings.MaterialNotFoundSuffix)
                                End If

                            End If
                        End If
                    End If

                End If


            End If
        Next

    End Sub

End Module
End Namespace
