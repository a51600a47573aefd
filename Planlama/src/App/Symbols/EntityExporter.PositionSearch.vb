' Resolves a position code and a heading text against the selected unit-price book and records one
' measurement item through PlanningState.AddMeasurementItems. ProcessPosition tries a fixed order
' of special cases: pole codes, codes matched by containment, an item with an averaged price, and
' steel pole types. Each case that matches records and returns; otherwise control falls through to
' a general search by code prefix and material name. If that search finds nothing, a second price
' book is loaded on demand and used to refine the code and heading, the search runs once more, and
' a message box reports any remaining failure. The book is reached only through late-bound
' CallByName calls, so its member names are resolved at run time.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports ObjLib
Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' The quantity passed on is adet*uzunluk in most branches; the pole branch passes uzunluk
    ''' alone and the two containment branches pass adet alone. aticagrupno is used only as a truth
    ''' value: any nonzero value sets tamik_arama for the general search.
    ''' </summary>
    Public Sub ProcessPosition(ByVal ara As String, ByVal citabaslik As String, ByVal adet As Double, ByVal uzunluk As Double, ByVal cetveltipi As ObjLib.HesaplaTipi, ByVal yazilacakOlcu As String, ByVal aticagrupno As Integer)

        ' For a heading containing the marker, only the text before the first pipe is kept for all
        ' later matching.
        If citabaslik.Contains(Localization.UiStrings.GK) Then
            Dim ekBilgi As String = citabaslik.Split("|")(1)
            citabaslik = citabaslik.Split("|")(0)
        End If

        Dim direk As Boolean = False
        ' These ten codes are treated as poles and never reach the book search.
        Select Case ara
            Case Localization.UiStrings.bjn, Localization.UiStrings.bjO, Localization.UiStrings.bjo, Localization.UiStrings.bjP, Localization.UiStrings.bjp, Localization.UiStrings.bjQ, Localization.UiStrings.bjq, Localization.UiStrings.bjR, Localization.UiStrings.bjr, Localization.UiStrings.bjS
                direk = True
        End Select

        If direk = True Then
            ' When a late-bound property of the book equals a fixed value, each pole code is
            ' swapped one-to-one for its counterpart; otherwise the code is kept as is.
            If CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.DD, CallType.Get) = Localization.UiStrings.Ck Then
                Select Case ara
                    Case Localization.UiStrings.bjn
                        ara = Localization.UiStrings.bjs
                    Case Localization.UiStrings.bjO
                        ara = Localization.UiStrings.bjT
                    Case Localization.UiStrings.bjo
                        ara = Localization.UiStrings.bjt
                    Case Localization.UiStrings.bjP
                        ara = Localization.UiStrings.bjU
                    Case Localization.UiStrings.bjp
                        ara = Localization.UiStrings.bju
                    Case Localization.UiStrings.bjQ
                        ara = Localization.UiStrings.bjV
                    Case Localization.UiStrings.bjq
                        ara = Localization.UiStrings.bjv
                    Case Localization.UiStrings.bjR
                        ara = Localization.UiStrings.bjW
                    Case Localization.UiStrings.bjr
                        ara = Localization.UiStrings.bjw
                    Case Localization.UiStrings.bjS
                        ara = Localization.UiStrings.bjX
                End Select
            End If
            ' The heading gets the same prefix that the general search treats as accept-any-match,
            ' and only the length is recorded, not adet*uzunluk.
            PlanningState.AddMeasurementItems(Localization.UiStrings.cy & citabaslik, ara, uzunluk, False, False, cetveltipi, Localization.UiStrings.Bx, Localization.UiStrings.Bx, yazilacakOlcu)
            Exit Sub
        End If

        ' For these four codes, the first material whose pozno contains the code is recorded with
        ' adet as the quantity; if none contains it, control falls through to the later checks.
        If ara = Localization.UiStrings.Bjs Or ara = Localization.UiStrings.jX Or ara = Localization.UiStrings.BjV Or ara = Localization.UiStrings.jz Then
            For Each Mlz As ObjLib.malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
                If Mlz.pozno.Contains(ara) Then
                    citabaslik = citabaslik.Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    PlanningState.AddMeasurementItems(citabaslik, ara, adet, False, False, cetveltipi, Localization.UiStrings.Bx, Localization.UiStrings.Bx, yazilacakOlcu)
                    Exit Sub
                End If
            Next
        End If

        ' Same handling as the block above, for a second set of four codes.
        If ara = Localization.UiStrings.Bjt Or ara = Localization.UiStrings.bjx Or ara = Localization.UiStrings.Bjv Or ara = Localization.UiStrings.bIW Then
            For Each Mlz As ObjLib.malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
                If Mlz.pozno.Contains(ara) Then
                    citabaslik = citabaslik.Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz).Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                    PlanningState.AddMeasurementItems(citabaslik, ara, adet, False, False, cetveltipi, Localization.UiStrings.Bx, Localization.UiStrings.Bx, yazilacakOlcu)
                    Exit Sub
                End If
            Next
        End If


        ' These two codes are special only when the heading equals one fixed value; any other
        ' heading goes on to the general search.
        If (ara = Localization.UiStrings.[is] Or ara = Localization.UiStrings.bgu) AndAlso citabaslik = Localization.UiStrings.bjM Then
            ' When the book's late-bound property has the fixed value, the code plus the bjY
            ' suffix is recorded directly, with the fifth argument True.
            If CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.Dc, CallType.Get) = Localization.UiStrings.cY Then
                PlanningState.AddMeasurementItems(Localization.UiStrings.bjM, ara & Localization.UiStrings.bjY, adet * uzunluk, False, True, cetveltipi, Localization.UiStrings.Bx, Localization.UiStrings.Bx, yazilacakOlcu)
            Else
                ' Otherwise an item keyed by the code plus bjy is built, but only when a
                ' late-bound check on the collection with that key returns False; when it returns
                ' True, control falls through to the general search.
                If CallByName(CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get), Localization.UiStrings.Di, CallType.Get, ara & Localization.UiStrings.bjy) = False Then
                    Dim demtox, tox As Double
                    For Each Mlz As ObjLib.malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
                        Dim Mlz2 As ObjLib.malzeme = Mlz
                        ' Candidates are materials whose pozno contains code plus bq but neither
                        ' code plus bjy nor code plus bjZ.
                        If Mlz2.pozno.Contains(ara & Localization.UiStrings.bq) = True And
                            Mlz2.pozno.Contains(ara & Localization.UiStrings.bjy) = False And
                            Mlz2.pozno.Contains(ara & Localization.UiStrings.bjZ) = False Then
                            ' After the replacements, the number is read from the third
                            ' comma-separated field of the name, taking its second space-separated
                            ' token; a name such as "A,B, 12 m" gives 12.
                            Dim demtox0 As Double = Mlz2.Malzemeadi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz).
                            Replace(Localization.UiStrings.La, Localization.UiStrings.bz).
                            Replace(Localization.UiStrings.La, Localization.UiStrings.bz).
                            Replace(Localization.UiStrings.La, Localization.UiStrings.bz).
                            Split(",")(2).Split(" ")(1)
                            ' demtox sums those numbers and tox sums the candidates' prices, so
                            ' the division below yields a price per unit of that number, pooled
                            ' over all candidates.
                            demtox += demtox0
                            tox += Mlz2.Fiyat_malzeme
                        End If
                    Next
                    ' Example: prices 100 and 300 over numbers 10 and 30 give 400 / 40 = 10.
                    Dim birimfiyatortalama As Double = tox / demtox
                    ' The template is fetched from the collection under the code plus bjY; its
                    ' category, assembly, preparation, dismantling and price-position fields are
                    ' copied into the new item.
                    Dim malz As ObjLib.malzeme = CallByName(CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get), Localization.UiStrings.DK, CallType.Get, ara & Localization.UiStrings.bjY)
                    Dim birimfiyatnormal As New ObjLib.malzeme
                    birimfiyatnormal.pozno = ara & Localization.UiStrings.bjy
                    birimfiyatnormal.pozno_adi = malz.pozno_adi
                    birimfiyatnormal.pozno_kategori = malz.pozno_kategori
                    ' The new item is counted per piece, named after the heading and priced at the
                    ' average; both pozno and IDs use the code plus bjy.
                    birimfiyatnormal.Olcu = ObjLib.olcutip.adet
                    birimfiyatnormal.Montaj1 = malz.Montaj1
                    birimfiyatnormal.Montaj2 = malz.Montaj2
                    birimfiyatnormal.Montaj3 = malz.Montaj3
                    birimfiyatnormal.Malzemeadi = citabaslik
                    birimfiyatnormal.ihzarat1 = malz.ihzarat1
                    birimfiyatnormal.ihzarat2 = malz.ihzarat2
                    birimfiyatnormal.ihzarat3 = malz.ihzarat3
                    birimfiyatnormal.IDs = ara & Localization.UiStrings.bjy
                    birimfiyatnormal.demontaj1 = malz.demontaj1
                    birimfiyatnormal.demontaj2 = malz.demontaj2
                    birimfiyatnormal.demontaj3 = malz.demontaj3
                    birimfiyatnormal.FiyatPozuIDs = malz.FiyatPozuIDs
                    birimfiyatnormal.Fiyat_malzeme = birimfiyatortalama
                    ' The same late-bound check guards the call that passes the new item and its
                    ' key to the collection.
                    If CallByName(CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get), Localization.UiStrings.Di, CallType.Get, ara & Localization.UiStrings.bjy) = False Then
                        CallByName(CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get), Localization.UiStrings.Dj, CallType.Method, birimfiyatnormal, ara & Localization.UiStrings.bjy)
                    End If
                    ' The item is recorded under its own name and key with the fifth argument
                    ' True, and the method returns.
                    PlanningState.AddMeasurementItems(birimfiyatnormal.Malzemeadi, birimfiyatnormal.IDs, adet * uzunluk, False, True, cetveltipi, Localization.UiStrings.Bx, Localization.UiStrings.Bx, yazilacakOlcu)
                    Exit Sub
                End If
            End If
        End If


        ' Under the same book condition, two codes containing a given substring are remapped and
        ' the heading is replaced with Bx before the later searches.
        If CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.Dc, CallType.Get) = Localization.UiStrings.cY Then
            If ara.Contains(Localization.UiStrings.bjz) Then
                Select Case ara
                    Case Localization.UiStrings.bKA
                        ara = Localization.UiStrings.bKB
                        citabaslik = Localization.UiStrings.Bx
                    Case Localization.UiStrings.bKa
                        ara = Localization.UiStrings.bKb
                        citabaslik = Localization.UiStrings.Bx
                End Select
            End If
        End If

        ' The four steel-pole codes resolve through the pole-type table: the type whose ADI
        ' matches the heading case-insensitively supplies a new code from poz, plus a display name
        ' built from ADI and Kg.
        Select Case ara
            Case Localization.UiStrings.bKC, Localization.UiStrings.bKc, Localization.UiStrings.bKD, Localization.UiStrings.bKd

                For Each demirdirek As Planlama.Direk_travers_tipleri.DirekTipleri In Planlama.Direk_travers_tipleri.DemirdirekTipleriCollection
                    If demirdirek.ADI.ToUpper = citabaslik.ToUpper Then
                        Dim zzAra As String = demirdirek.ADI & Localization.UiStrings.jx & demirdirek.Kg & Localization.UiStrings.Bju
                        ara = demirdirek.poz
                        For Each Mlz As ObjLib.malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
                            Dim Mlz2 As ObjLib.malzeme
                            Mlz2 = Mlz
                            ' Only an exact pozno match is recorded here. If no material matches,
                            ' Exit For leaves the type loop and the general search runs with the
                            ' code already replaced by the type's poz.
                            If Mlz2.pozno = ara Then
                                PlanningState.AddMeasurementItems(zzAra, Mlz2.IDs, adet * uzunluk, False, True, cetveltipi, Mlz2.Malzemeadi2, Mlz2.poz2, yazilacakOlcu)
                                Exit Sub
                            End If
                        Next
                        Exit For
                    End If
                Next

        End Select
TamamlandiDevam:

        Dim tamik_arama As Boolean = False
        If aticagrupno Then
            tamik_arama = True
        End If

        ' For codes without the lo substring, the heading is lowercased and stripped in the same
        ' way material names are normalised in the name test below.
        If ara.Contains(Localization.UiStrings.lo) = False Then
            citabaslik = citabaslik.ToLower.Replace(Localization.UiStrings.io, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)
        End If

        Dim bulunamadi As Boolean = False
' BUL2 is re-entered at most once, from the fallback block. bulunamadi is declared above the
' label, so its True value survives the jump, while bulundu is reset on each pass.
BUL2:
        Dim bulundu As Boolean = False
        For Each Mlz As ObjLib.malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.IY, CallType.Get)
            Dim Mlz2 As ObjLib.malzeme
            Mlz2 = Mlz
            ' A material qualifies when its pozno starts with the code; the first one that also
            ' passes the name rule is recorded and the loop ends.
            Select Case Microsoft.VisualBasic.Left(Mlz2.pozno, ara.Length)
                Case ara
                    Dim cetvel As Boolean = False
                    ' A heading that starts with the cy prefix accepts the first prefix match
                    ' without any name test.
                    If Microsoft.VisualBasic.Left(citabaslik, 1) = Localization.UiStrings.cy Then
                        cetvel = True
                    End If
                    If Mlz2.pozno.Contains(Localization.UiStrings.lo) = False Then
                        ' Both names are lowercased and stripped the same way, and the material
                        ' name must contain the heading.
                        If Mlz2.Malzemeadi.ToLower.Replace(Localization.UiStrings.io, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx).Contains(citabaslik.ToLower.Replace(Localization.UiStrings.io, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)) = True Or cetvel = True Then
                            PlanningState.AddMeasurementItems(Mlz2.Malzemeadi.Trim, Mlz2.IDs, adet * uzunluk, tamik_arama, False, cetveltipi, Mlz2.Malzemeadi2, Mlz2.poz2, yazilacakOlcu)
                            bulundu = True
                            Exit For
                        End If
                    Else
                        ' For codes containing lo, a Bx heading or a prefixed heading accepts the
                        ' match; a Bx heading is first replaced by the material's own name.
                        If citabaslik = Localization.UiStrings.Bx = True Or cetvel = True Then
                            If citabaslik = Localization.UiStrings.Bx = True Then citabaslik = Mlz2.Malzemeadi
                            PlanningState.AddMeasurementItems(citabaslik, Mlz2.IDs, adet * uzunluk, tamik_arama, False, cetveltipi, Mlz2.Malzemeadi2, Mlz2.poz2, yazilacakOlcu)
                            bulundu = True
                            Exit For
                        Else
                            ' Any other heading falls back to the same containment test used
                            ' above.
                            If Mlz2.Malzemeadi.ToLower.Replace(Localization.UiStrings.io, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx).Contains(citabaslik.ToLower.Replace(Localization.UiStrings.io, Localization.UiStrings.Bx).Replace(Localization.UiStrings.bz, Localization.UiStrings.Bx)) = True Or cetvel = True Then
                                PlanningState.AddMeasurementItems(Mlz2.Malzemeadi.Trim, Mlz2.IDs, adet * uzunluk, tamik_arama, False, cetveltipi, Mlz2.Malzemeadi2, Mlz2.poz2, yazilacakOlcu)
                                bulundu = True
                                Exit For
                            End If
                        End If
                    End If

            End Select

        Next

        ' The fallback runs once: the second price book is read if it is not yet loaded. Its first
        ' entry whose pozno starts with the code and whose name contains the lowercased heading
        ' supplies its full pozno as the new code, and the heading becomes Bx before the search
        ' repeats.
        If bulundu = False And bulunamadi = False Then
            bulunamadi = True
            If Planlama.classplanlama.bf_tedas_2021.DocumentLoaded = False Then
                Planlama.classplanlama.bf_tedas_2021.ReadBirimFiyat()
            End If
            For Each mlz As ObjLib.malzeme In Planlama.classplanlama.bf_tedas_2021.publiccollection
                Dim m As ObjLib.malzeme = mlz
                If Microsoft.VisualBasic.Left(m.pozno, ara.Length) = ara Then
                    If m.Malzemeadi.ToLower.Contains(citabaslik.ToLower) Then
                        ara = m.pozno
                        citabaslik = Localization.UiStrings.Bx
                        GoTo BUL2
                    End If
                End If
            Next
        End If

        If bulundu = False Then
            ' Reached when both passes fail, or when the second book offers no refinement; the
            ' message shows the current code and heading.
            MsgBox(Localization.UiStrings.bKe & ara & Localization.UiStrings.bz & citabaslik)
        End If

    End Sub

End Module
End Namespace
