' Turns a material description into at most one priced measurement entry. AddPriceItems first
' rewrites the item type to a category, then picks a branch by category. Each branch works out a
' position code and searches a price collection for the first matching entry, which it passes to
' PlanningState.AddMeasurementItems. Most branches search bf_tedas_2021.publiccollection, which is
' loaded on demand and shared by later calls. The pole branch first resolves a code through
' DemirdirekTipleriCollection, then looks it up in the list returned by SecilenBirimFiyatKitabi's
' IY property. FindPriceItem is a separate first-match lookup by position prefix and name.
Imports Planlama.classplanlama
Imports Planlama.Direk_travers_tipleri
Imports ObjLib

Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' All parameters are passed ByVal, so the many reassignments of voltage, itemType,
    ''' positionCode, region and materialName below only steer this call and never reach the caller.
    ''' Every search loop stops at its first hit, and the gL branch adds at most once, so one call
    ''' adds at most one measurement item.
    ''' </summary>
    Public Sub AddPriceItems(voltage As String, itemType As String, materialName As String, calculationType As HesaplaTipi, region As Integer, positionCode As String, optionFlag As Integer)

        Dim typeName As String
        Dim groupName As String


        ' Only Nothing is rejected here; an empty material name still goes through the branches
        ' below.
        If materialName Is Nothing Then Exit Sub

        ' The price list is loaded lazily and only when it is empty, so a load that yields no
        ' entries is tried again on every call.
        If bf_tedas_2021.publiccollection.Count = 0 Then
            bf_tedas_2021.ReadBirimFiyat()
        End If

        Try
            ' Many item-type variants are folded onto the categories gk, JJ and jk. A value with
            ' no Case here passes through unchanged and is matched directly by the category Select
            ' further down.
            typeName = itemType
            Select Case typeName

                Case Localization.UiStrings.bIw
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.bIX
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.bIx
                    itemType = Localization.UiStrings.JJ
                Case Localization.UiStrings.bIY
                    itemType = Localization.UiStrings.JJ
                Case Localization.UiStrings.bIy
                    itemType = Localization.UiStrings.JJ
                Case Localization.UiStrings.bIZ
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.bIz
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.biA
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.bia
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.biB
                    itemType = Localization.UiStrings.jk
                Case Localization.UiStrings.bib
                    itemType = Localization.UiStrings.jk
                Case Localization.UiStrings.biC
                    itemType = Localization.UiStrings.jk
                Case Localization.UiStrings.bic
                    itemType = Localization.UiStrings.jk
                Case Localization.UiStrings.biD
                    itemType = Localization.UiStrings.gk
                Case Localization.UiStrings.bid
                    itemType = Localization.UiStrings.jk
                Case Localization.UiStrings.biE
                    itemType = Localization.UiStrings.jk
            End Select
            ' This check runs after the mapping above, so a name containing akW always ends up as
            ' jK, whatever type was passed in.
            If materialName.Contains(Localization.UiStrings.akW) Then
                itemType = Localization.UiStrings.jK
            End If


            ' The category picks the branch. A category with no Case below adds nothing and
            ' returns quietly.
            groupName = itemType
            Select Case groupName
                ' For aNc the code depends only on whether the name contains biN. For aLO the
                ' first of four substrings found in the name wins. If none is found, the
                ' positionCode passed in by the caller is used for the search.
                Case Localization.UiStrings.aLO, Localization.UiStrings.aNc
                    If itemType = Localization.UiStrings.aNc Then
                        If Not materialName.Contains(Localization.UiStrings.biN) Then
                            positionCode = Localization.UiStrings.bin
                        Else
                            positionCode = Localization.UiStrings.biO
                        End If
                    End If
                    If itemType = Localization.UiStrings.aLO Then
                        If materialName.Contains(Localization.UiStrings.bio) Then
                            positionCode = Localization.UiStrings.biP
                        ElseIf materialName.Contains(Localization.UiStrings.bip) Then
                            positionCode = Localization.UiStrings.biQ
                        ElseIf materialName.Contains(Localization.UiStrings.biq) Then
                            positionCode = Localization.UiStrings.biR
                        ElseIf materialName.Contains(Localization.UiStrings.bir) Then
                            positionCode = Localization.UiStrings.biS
                        End If
                    End If
                    ' An entry matches when its pozno contains the code and its uppercased name,
                    ' with bz removed, contains materialName. Contains is ordinal and
                    ' case-sensitive, so materialName only matches text written in the same case
                    ' as the uppercased entry name.
                    For Each item As malzeme In bf_tedas_2021.publiccollection
                        With item
                            If .pozno.Contains(positionCode) Then
                                If .Malzemeadi.ToUpper.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx).Contains(materialName) Then
                                    Dim itemId As String = Localization.UiStrings.Bx
                                    If itemType = Localization.UiStrings.aNc Then
                                        itemId = Localization.UiStrings.bis
                                    Else
                                        itemId = Localization.UiStrings.biT
                                    End If
                                    ' The item is added with quantity 1, under the entry's trimmed
                                    ' name and an id chosen by category.
                                    PlanningState.AddMeasurementItems(.Malzemeadi.Trim, itemId, 1, 0, 0, calculationType, .Malzemeadi2, .poz2, voltage)

                                    Exit For
                                End If
                            End If
                        End With
                    Next

                ' The pole branch normalises the name and voltage, resolves a pole type to get a
                ' position code, and then prices that code from the selected price book.
                Case Localization.UiStrings.jK, Localization.UiStrings.jk, Localization.UiStrings.JJ, Localization.UiStrings.aLn

                    If region > 3 Then region = 3 'Case 4,5 Olsa bile 3 Bölge toptan fiyatla hesaplanıyor
                    Dim poleName As String = materialName

                    Select Case voltage
                        Case Localization.UiStrings.gj

                            poleName = materialName
                    End Select

                    If itemType = Localization.UiStrings.JJ Then
                        poleName = materialName.Replace(Localization.UiStrings.bq, Localization.UiStrings.Bx)
                    End If
                    If materialName.Contains(Localization.UiStrings.akW) Then
                        poleName = materialName
                    End If
                    ' isSpecial becomes true either when the incoming positionCode contains jw or
                    ' when the voltage is bII. It must be read before positionCode is cleared on
                    ' the next lines.
                    Dim isSpecial As Boolean = False

                    If voltage = Localization.UiStrings.eR Then voltage = Localization.UiStrings.gi

                    If positionCode.Contains(Localization.UiStrings.jw) Then
                        isSpecial = True

                    End If
                    ' positionCode is reset so that it leaves the pole-type loop different from Bx
                    ' only when a pole type matched. The check after the loop relies on that.
                    positionCode = Localization.UiStrings.Bx
                    If poleName.Contains(Localization.UiStrings.bie) Or poleName.Contains(Localization.UiStrings.biF) Then
                        poleName = poleName.Replace(Localization.UiStrings.OL, Localization.UiStrings.Bx)
                    End If

                    If poleName.Contains(Localization.UiStrings.bif) Or poleName.Contains(Localization.UiStrings.biG) Then
                        poleName = poleName.Replace(Localization.UiStrings.Jl, Localization.UiStrings.Bx)
                    End If
                    If voltage = Localization.UiStrings.bII Then
                        voltage = Localization.UiStrings.gi
                        isSpecial = True
                    End If

                    ' In the special case, a gj voltage is lowered to gi so that the pole-type
                    ' lookup compares against gi.
                    If isSpecial Then '46/100
                        If voltage = Localization.UiStrings.gj Then
                            voltage = Localization.UiStrings.gi
                        End If

                    End If

                    ' These name checks run after the special-case step, so a name containing bit,
                    ' biU or biu always ends with voltage gj and bq stripped from the name.
                    If poleName.Contains(Localization.UiStrings.bit) Then
                        poleName = poleName.Replace(Localization.UiStrings.bq, Localization.UiStrings.Bx)
                        voltage = Localization.UiStrings.gj
                    End If


                    If poleName.Contains(Localization.UiStrings.biU) Or poleName.Contains(Localization.UiStrings.biu) Then

                        poleName = poleName.Replace(Localization.UiStrings.bq, Localization.UiStrings.Bx)
                        voltage = Localization.UiStrings.gj

                    End If



                    ' A pole type matches when its Bolge is 0 (any region) or equals the clamped
                    ' region, its Gerilim equals the final voltage exactly, and its ADI equals the
                    ' normalised name exactly. On the first match, poleName becomes the display
                    ' name ADI & jx & Kg & Bju, and that name is passed to AddMeasurementItems
                    ' later.
                    For Each poleType As DirekTipleri In DemirdirekTipleriCollection
                        With poleType
                            If .Bolge = 0 Or .Bolge = region Then

                                If .Gerilim = voltage Then
                                    If .ADI = poleName Then
                                        poleName = .ADI & Localization.UiStrings.jx & .Kg & Localization.UiStrings.Bju
                                        positionCode = .poz
                                        ' For special poles, certain poz values are swapped for
                                        ' other codes. The ADI list is checked second, so it
                                        ' overrides the poz-based choice.
                                        If isSpecial Then

                                            Select Case .poz
                                                Case Localization.UiStrings.bgV
                                                    positionCode = Localization.UiStrings.Jj
                                                Case Localization.UiStrings.biv
                                                    positionCode = Localization.UiStrings.jL

                                            End Select

                                            Select Case .ADI

                                                Case Localization.UiStrings.biV, Localization.UiStrings.biW, Localization.UiStrings.biw, Localization.UiStrings.biX, Localization.UiStrings.bix
                                                    positionCode = Localization.UiStrings.jL
                                            End Select

                                        End If


                                        Exit For
                                    End If
                                End If
                            End If
                        End With
                    Next
                    ' When no pole type matched, the branch is left without adding anything.
                    If positionCode = Localization.UiStrings.Bx Then

                        Exit Select
                    End If

                    ' CallByName reads the IY property late-bound and enumerates what it returns.
                    ' Here the match is exact equality on pozno_eski, unlike the Contains checks
                    ' elsewhere. This branch passes the entry's IDs as the id and 1 as the fifth
                    ' argument.
                    For Each priceItem As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
                        With priceItem
                            If .pozno_eski = positionCode Then
                                PlanningState.AddMeasurementItems(poleName, .IDs, 1, 0, 1, calculationType, .Malzemeadi2, .poz2, voltage)
                                Exit For
                            End If
                        End With
                    Next

                ' The code is fixed to big, and the name match is the same uppercase and
                ' bz-removal test used in the first branch.
                Case Localization.UiStrings.aND
                    positionCode = Localization.UiStrings.big
                    For Each item As malzeme In bf_tedas_2021.publiccollection
                        With item
                            If .pozno.Contains(positionCode) Then
                                If .Malzemeadi.ToUpper.Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx).Contains(materialName) Then
                                    Dim itemId As String = Localization.UiStrings.Bx
                                    itemId = Localization.UiStrings.biT
                                    PlanningState.AddMeasurementItems(.Malzemeadi.Trim, itemId, 1, 0, 0, calculationType, .Malzemeadi2, .poz2, voltage)
                                    Exit For
                                End If
                            End If
                        End With
                    Next

                ' Starts from code bgu. Voltage bII is rewritten to gi, flagged as special and
                ' given code [is]; gJ gets bgv. The rewritten voltage is the one stored with the
                ' item.
                Case Localization.UiStrings.gk

                    Dim sectionValue As Double = 0
                    Dim isSpecialVoltage As Boolean = False
                    positionCode = Localization.UiStrings.bgu

                    If voltage = Localization.UiStrings.bII Then
                        voltage = Localization.UiStrings.gi
                        isSpecialVoltage = True
                        positionCode = Localization.UiStrings.[is]
                    End If

                    If voltage = Localization.UiStrings.gJ Then
                        positionCode = Localization.UiStrings.bgv
                    End If

                    ' Names containing FD but not bq are read as name/section. For example, a part
                    ' after the first slash of 2 gives sectionValue 2. A name with no slash, or a
                    ' non-numeric part after it, throws, and the exception ends up in the Catch.
                    If materialName.Contains(Localization.UiStrings.FD) And Not materialName.Contains(Localization.UiStrings.bq) Then
                        sectionValue = materialName.Split(New Char() {"/"c})(1)
                        materialName = materialName.Split(New Char() {"/"c})(0).Replace(Localization.UiStrings.Fe, Localization.UiStrings.FB)

                        Dim quantity As Integer = 1

                        For Each item As malzeme In bf_tedas_2021.publiccollection
                            With item
                                ' Here the part of pozno before the first '-' must equal the code
                                ' exactly, so longer codes that merely contain it are not matched.
                                If .pozno.Split(New Char() {"-"c})(0) = positionCode Then
                                    Dim normalizedName As String = .Malzemeadi.ToLower
                                    ' The entry name is lowercased and La is replaced by bz before
                                    ' the substring tests below.
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    normalizedName = normalizedName.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                                    ' nameParts(1) is indexed below only when the name has a
                                    ' comma; other entries are skipped.
                                    Dim nameParts As String() = normalizedName.Split(New Char() {","c})

                                    ' The section is scaled by 100 and matched as text against the
                                    ' second comma part. For example, sectionValue 2 gives 200, so
                                    ' that part must contain "200".
                                    Dim scaledValue As Double = sectionValue * 100

                                    ' The entry must contain materialName followed by KK. Entries
                                    ' with more than two comma parts also need LB in their second
                                    ' part; shorter entries need only the scaled section there.
                                    If normalizedName.Contains(materialName & Localization.UiStrings.KK) Then 'yekpare 150 lik bir obje var
                                        If nameParts.Count > 2 Then
                                            If nameParts(1).ToLower.Contains(Localization.UiStrings.LB) AndAlso nameParts(1).Contains(scaledValue) Then


                                                Dim itemId As String = Localization.UiStrings.Bx
                                                ' The id follows the voltage. A special voltage
                                                ' switches gi to jy, and a voltage with no Case
                                                ' keeps Bx.
                                                Select Case voltage
                                                    Case Localization.UiStrings.gI
                                                        itemId = Localization.UiStrings.biY
                                                    Case Localization.UiStrings.gi, Localization.UiStrings.eR
                                                        itemId = Localization.UiStrings.biY
                                                        If isSpecialVoltage Then itemId = Localization.UiStrings.jy
                                                    Case Localization.UiStrings.gj
                                                        itemId = Localization.UiStrings.jy

                                                End Select
                                                ' The fourth argument is 0 when optionFlag is 0 and
                                                ' 1 for any other value; for example, optionFlag 5
                                                ' gives 1.
                                                PlanningState.AddMeasurementItems(.Malzemeadi.Trim, itemId, quantity, If(optionFlag = 0, 0, 1), 0, calculationType, .Malzemeadi2, .poz2, voltage)
                                                Exit For
                                            End If
                                        Else
                                            ' Checking Count > 1 first keeps nameParts(1) in range
                                            ' when the entry name has no comma.
                                            If nameParts.Count > 1 AndAlso nameParts(1).Contains(scaledValue) Then
                                                Dim itemId As String = Localization.UiStrings.Bx
                                                Select Case voltage
                                                    Case Localization.UiStrings.gI
                                                        itemId = Localization.UiStrings.biY
                                                    Case Localization.UiStrings.gi, Localization.UiStrings.gj
                                                        itemId = Localization.UiStrings.jy
                                                End Select
                                                PlanningState.AddMeasurementItems(.Malzemeadi.Trim, itemId, quantity, If(optionFlag = 0, 0, 1), 0, calculationType, .Malzemeadi2, .poz2, voltage)
                                                Exit For

                                            End If

                                        End If


                                    End If


                                End If
                            End With
                        Next
                    Else
                        ' Names that contain bq take this path. A name with neither the slash form
                        ' nor bq adds nothing.
                        If materialName.Contains(Localization.UiStrings.bq) Then
                            Dim quantity As Integer = 1
                            ' When the name contains biH and the code contains biy but not biZ,
                            ' the code gets Oj appended and bq replaced by FB. biH is also dropped
                            ' from the name, so the search uses the adjusted pair.
                            If materialName.Contains(Localization.UiStrings.biH) Then
                                If positionCode.Contains(Localization.UiStrings.biy) And Not positionCode.Contains(Localization.UiStrings.biZ) Then
                                    positionCode = positionCode & Localization.UiStrings.Oj
                                    positionCode = positionCode.Replace(Localization.UiStrings.bq, Localization.UiStrings.FB)
                                    materialName = materialName.Replace(Localization.UiStrings.biH, Localization.UiStrings.Bx)
                                End If

                            End If

                            For Each item As malzeme In bf_tedas_2021.publiccollection
                                With item
                                    If .pozno.Contains(positionCode) Then
                                        ' Unlike the other branches, bz is not removed from the
                                        ' entry name before this uppercase comparison.
                                        If .Malzemeadi.ToUpper.Contains(materialName) Then
                                            Dim itemId As String = Localization.UiStrings.Bx
                                            itemId = Localization.UiStrings.biY
                                            PlanningState.AddMeasurementItems(.Malzemeadi.Trim, itemId, quantity, If(optionFlag = 0, 0, 1), 0, calculationType, .Malzemeadi2, .poz2, voltage)
                                            Exit For
                                        End If
                                    End If
                                End With
                            Next

                        End If
                    End If

                ' The name is reduced to a pole length. FB and FD are rewritten, and when bq is
                ' present only the text before the first '-' is kept.
                Case Localization.UiStrings.gL

                    materialName = materialName.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)
                    materialName = materialName.Replace(Localization.UiStrings.FD, Localization.UiStrings.bq)
                    If materialName.Contains(Localization.UiStrings.bq) Then

                        materialName = materialName.Split(New Char() {"-"c})(0)
                    End If


                    Dim poleLength As String = materialName

                    Dim materialTitle As String = Localization.UiStrings.Bx
                    positionCode = Localization.UiStrings.Bx
                    ' The String is compared against numeric Case values, so VB converts it to
                    ' Double. For example, "9" or "9.5" selects bJA and bij. Text that is not
                    ' numeric throws into the Catch.
                    Select Case poleLength

                        Case 8, 8.5
                            positionCode = Localization.UiStrings.biz
                            materialTitle = Localization.UiStrings.bii

                        Case 9, 9.5
                            positionCode = Localization.UiStrings.bJA
                            materialTitle = Localization.UiStrings.bij

                        Case 10, 10.5
                            positionCode = Localization.UiStrings.bJa
                            materialTitle = Localization.UiStrings.bik

                        Case 11, 11.5
                            positionCode = Localization.UiStrings.bJB
                            materialTitle = Localization.UiStrings.bil

                        Case 12, 12.5
                            positionCode = Localization.UiStrings.bJb
                            materialTitle = Localization.UiStrings.bim

                    End Select

                    ' Lengths outside 8 to 12.5 leave the code at Bx, and nothing is added.
                    If positionCode <> Localization.UiStrings.Bx Then
                        ' This branch passes the fixed title as the name and the code itself as
                        ' the id. It sends Bx for both secondary fields, since there is no price
                        ' entry to copy them from.
                        PlanningState.AddMeasurementItems(materialTitle, positionCode, 1, 0, 0, calculationType, Localization.UiStrings.Bx, Localization.UiStrings.Bx, voltage)

                    End If


            End Select


        Catch ex As Exception
            ' Any exception from any branch, including failed conversions, is shown in a message
            ' box and not rethrown, so the caller cannot tell whether an item was added.
            MsgBox(ex.Message)


        End Try

    End Sub

    ''' <summary>
    ''' Returns the first entry in the selected price book whose pozno starts with positionPrefix
    ''' and whose name contains materialName, ignoring case. Returns Nothing when no entry matches.
    ''' </summary>
    Public Function FindPriceItem(block As ObjLib.BlockInsert, positionPrefix As String, materialName As String) As malzeme

        For Each item As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
            With item

                ' Left returns the whole string when pozno is shorter than the prefix, so such an
                ' entry can never equal a longer prefix.
                If Left(.pozno, positionPrefix.Length) = positionPrefix Then
                    If .Malzemeadi.ToLower.Contains(materialName.ToLower) Then
                        Return item
                    End If

                End If

            End With
        Next
        Return Nothing

    End Function
End Module
End Namespace
