' Turns one material choice, given as a type code and a name, into a quantity line appended to the
' shared MetrajPozItems list. EnhAddMalzeme_2025 branches on MalzemeTip and turns MalzemeAdi into
' a search key; for some types it also uses MetrajMiktari2 or direkTipi. It resolves that key
' against the selected price book SecilenBirimFiyatKitabi.Collection, or, for types 1 and 3,
' against bf_tedas_2021.publiccollection, which it loads on first use. Some branches build the
' line from fixed IDs or from text split out of MalzemeAdi, with no lookup. When a required lookup
' finds nothing, a message box names the material and the method returns without adding anything,
' while several branches add nothing and show no message. Because MetrajPozItems is only appended
' to, repeated calls accumulate lines, including duplicates.
Imports Planlama.ModuleTedas

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Adds at most two lines per call: types 8 and 9 can add two, and every other branch adds one.
    ''' Every line is built with unit olcutip.adet, the caller's CiftDirek, BuyukAralikli as 0 or 1,
    ''' and HesaplamaYontemi cast to ObjLib.HesaplaTipi without a range check, so an integer outside
    ''' the enum passes through as that number. MalzemeTip values not listed below, such as 2 or 14,
    ''' fall through the Select and return silently. Nothing is returned, so the caller sees the
    ''' outcome only in MetrajPozItems.
    ''' </summary>
    Public Shared Sub EnhAddMalzeme_2025(ByVal MalzemeTip As Integer, ByVal MalzemeAdi As String, ByVal metrajmiktari As Double, ByVal MetrajMiktari2 As Double, Optional ByVal CiftDirek As Boolean = False, Optional ByVal BuyukAralikli As Boolean = False, Optional ByVal HesaplamaYontemi As Integer = 0, Optional ByVal direkTipi As ObjLib.DirekCesitType = ObjLib.DirekCesitType.Yok)
        ' MetrajPozTip takes this flag as an Integer, so the Boolean is mapped to 0 or 1 once here
        ' and reused by every branch below.
        Dim BuyukAralikli_ As Integer = 0
        If BuyukAralikli Then BuyukAralikli_ = 1
        ' A MalzemeAdi equal to Bx skips the whole body, so such a call adds nothing and shows no
        ' message, whatever MalzemeTip is.
        If MalzemeAdi <> Localization.UiStrings.Bx Then
            ' Types 3, 5 and 8 rewrite MalzemeAdi before using it. The parameter is ByVal, so the
            ' caller's string is unchanged.
            Select Case MalzemeTip
                Case 11
                    ' Type 11 turns one of five names into a fixed ID, with fB and FE sharing kx,
                    ' and then takes the book's name for that ID. Unlisted names keep
                    ' trafomerkezipoz_id at its starting value.
                    Dim trafomerkezipoz_id As String = Localization.UiStrings.Bx
                    Dim trafomerkezipoz_text As String = Localization.UiStrings.Bx
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.fB, Localization.UiStrings.FE
                            trafomerkezipoz_id = Localization.UiStrings.kx
                        Case Localization.UiStrings.HU
                            trafomerkezipoz_id = Localization.UiStrings.kY
                        Case Localization.UiStrings.Hu
                            trafomerkezipoz_id = Localization.UiStrings.ky
                        Case Localization.UiStrings.HV
                            trafomerkezipoz_id = Localization.UiStrings.kZ
                    End Select
                    Dim poz_no As String = Localization.UiStrings.Bx
                    ' This loop has no Exit For, unlike the other lookups, so if the book holds
                    ' several items with this ID, the last one sets both poz_no and the text.
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.IDs = trafomerkezipoz_id Then
                            poz_no = item.IDs
                            trafomerkezipoz_text = item.Malzemeadi
                        End If
                    Next
                    ' On a miss, the message joins the caller's MalzemeAdi with Kg, and the method
                    ' returns before anything is added. The later branches follow the same
                    ' pattern.
                    If poz_no = Localization.UiStrings.Bx Then

                        MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                        Exit Sub
                    End If
                    ' The name argument is passed as Bx here. The display name is set on the next
                    ' line as cy followed by the book text, so both steps are needed for the line
                    ' to carry a name.
                    Dim mtmp As New MetrajPozTip(Localization.UiStrings.Bx, poz_no, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp.MalzemeAdi = Localization.UiStrings.cy & trafomerkezipoz_text
                    mtmp.MalzemeGenelTipi = Localization.UiStrings.jO
                    MetrajPozItems.Add(mtmp)

                Case 15
                    ' Type 15 handles only the name jM; any other name adds nothing and shows no
                    ' message. The lookup takes the first item whose ID equals kz.
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.jM
                            Dim altgerilimkablo_id As String = Localization.UiStrings.Bx
                            Dim altgerilimkablo_text As String = Localization.UiStrings.Bx
                            For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                                If item.IDs = Localization.UiStrings.kz Then
                                    altgerilimkablo_id = item.IDs
                                    altgerilimkablo_text = item.Malzemeadi
                                    Exit For
                                End If
                            Next
                            If altgerilimkablo_id = Localization.UiStrings.Bx Then

                                MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                                Exit Sub
                            End If
                            ' Here, as in types 11, 12, 13, 1, 6, 5 and 7, the name is the first
                            ' argument and the ID the second.
                            Dim mtmp As New MetrajPozTip(altgerilimkablo_text, altgerilimkablo_id, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp.MalzemeGenelTipi = Localization.UiStrings.jo
                            MetrajPozItems.Add(mtmp)
                    End Select
                Case 12

                    ' Type 12 has the same shape: only jm is handled, matched against the first
                    ' item with ID LA, and other names pass silently.
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.jm
                            Dim dogalgazpoz_id As String = Localization.UiStrings.Bx
                            Dim dogalgazpoz_text As String = Localization.UiStrings.Bx
                            For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                                If item.IDs = Localization.UiStrings.LA Then
                                    dogalgazpoz_id = item.IDs
                                    dogalgazpoz_text = item.Malzemeadi
                                    Exit For
                                End If
                            Next
                            If dogalgazpoz_id = Localization.UiStrings.Bx Then

                                MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                                Exit Sub
                            End If
                            Dim mtmp As New MetrajPozTip(dogalgazpoz_text, dogalgazpoz_id, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp.MalzemeGenelTipi = Localization.UiStrings.jP
                            MetrajPozItems.Add(mtmp)

                    End Select
                Case 1
                    ' Type 1 expects MalzemeAdi as two parts joined by "/": the part before it is
                    ' matched as text, and the part after it is read as a number. A name without
                    ' "/" throws IndexOutOfRangeException, and a non-numeric second part throws on
                    ' conversion.
                    Dim direk_cinsi As String = MalzemeAdi.Split("/")(0)
                    ' Multiplying the string by 100 relies on implicit conversion with the current
                    ' culture. For example, a second part of "1" gives gerilim 100. That number is
                    ' turned back into text ("100") for the Contains checks below, so a fractional
                    ' result prints with the culture's decimal separator.
                    Dim gerilim As Double = MalzemeAdi.Split("/")(1) * 100
                    Dim direk_pozno As String = Localization.UiStrings.Bx()
                    Dim direk_pozadi As String = Localization.UiStrings.Bx()
                    ' The 2021 book is read only when its collection is empty, so later calls
                    ' reuse the filled publiccollection.
                    If bf_tedas_2021.publiccollection.Count = 0 Then bf_tedas_2021.ReadBirimFiyat()
                    For Each item As ObjLib.malzeme In bf_tedas_2021.publiccollection
                        ' Only items whose pozno, up to the first "-", equals [is] are considered.
                        ' Each such name is lowercased and passed through the La-to-bz
                        ' replacements before it is split on commas.
                        If item.pozno.Split("-")(0) = Localization.UiStrings.[is] Then
                            Dim malzeme_adi As String = item.Malzemeadi.ToLower
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            malzeme_adi = malzeme_adi.Replace(Localization.UiStrings.La, Localization.UiStrings.bz)
                            Dim sp() As String = malzeme_adi.Split(",")
                            Dim tmpgerilim As Double = gerilim
                            ' The sp.Count > 2 test makes sure sp(1) exists before it is read. A
                            ' match needs direk_cinsi followed by KK anywhere in the name, and LB
                            ' plus gerilim followed by Lb in the second comma field. It sets the
                            ' fixed ID jy together with the 2021 item's original-case name.
                            If (malzeme_adi.Contains(direk_cinsi & Localization.UiStrings.KK) AndAlso sp.Count > 2 AndAlso sp(1).ToLower.Contains(Localization.UiStrings.LB) AndAlso sp(1).Contains(tmpgerilim & Localization.UiStrings.Lb)) Then
                                direk_pozno = Localization.UiStrings.jy
                                direk_pozadi = item.Malzemeadi
                                Exit For
                            End If
                        End If
                    Next
                    ' This search runs whether or not the 2021 search matched, and a hit
                    ' overwrites both values, so the selected book wins. The 2021 result survives
                    ' only when no item here has pozno_eski containing Kj and a name holding both
                    ' direk_cinsi & KK and gerilim & bz.
                    For Each malz As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If malz.pozno_eski.Contains(Localization.UiStrings.Kj) AndAlso malz.Malzemeadi.Contains(direk_cinsi & Localization.UiStrings.KK) AndAlso malz.Malzemeadi.Contains(gerilim & Localization.UiStrings.bz) Then
                            direk_pozno = malz.IDs
                            direk_pozadi = malz.Malzemeadi
                            Exit For
                        End If
                    Next
                    ' A value still equal to Bx here means neither of the two searches matched.
                    If direk_pozno = Localization.UiStrings.Bx Then

                        MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                        Exit Sub
                    End If
                    Dim mtmp2 As New MetrajPozTip(direk_pozadi, direk_pozno, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp2.MalzemeGenelTipi = Localization.UiStrings.jp
                    MetrajPozItems.Add(mtmp2)
                Case 10
                    ' Type 10 does no book lookup: a MalzemeAdi containing GA is split on ";" into
                    ' the pozno and then the name. Without GA both variables stay Nothing, yet a
                    ' line is still added. If GA is present but the split gives only one part,
                    ' index 1 throws.
                    Dim tel_pozno As String
                    Dim tel_pozadi As String
                    If MalzemeAdi.Contains(Localization.UiStrings.GA) Then
                        tel_pozno = MalzemeAdi.Split(";")(0)
                        tel_pozadi = MalzemeAdi.Split(";")(1)
                    End If
                    ' The pozno goes in the first argument and the name in the second, an order
                    ' used only by types 10 and 4.
                    Dim mtmp As New MetrajPozTip(tel_pozno, tel_pozadi, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp.MalzemeGenelTipi = Localization.UiStrings.jQ
                    MetrajPozItems.Add(mtmp)
                    Exit Sub
                Case 4
                    ' Type 4 works like type 10 but starts both values at Bx, so a name without GA
                    ' still adds a line with those values. After the split, a name equal to jX is
                    ' replaced by jz before the line is built.
                    Dim direk_pozno As String = Localization.UiStrings.Bx()
                    Dim direk_pozadi As String = Localization.UiStrings.Bx()
                    If MalzemeAdi.Contains(Localization.UiStrings.GA) Then
                        direk_pozno = MalzemeAdi.Split(";")(0)
                        direk_pozadi = MalzemeAdi.Split(";")(1)
                    End If
                    If direk_pozadi = Localization.UiStrings.jX Then direk_pozadi = Localization.UiStrings.jz
                    Dim mtmp As New MetrajPozTip(direk_pozno, direk_pozadi, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp.MalzemeGenelTipi = Localization.UiStrings.jq
                    MetrajPozItems.Add(mtmp)

                Case 3
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.LC, Localization.UiStrings.iT
                            ' Two pairs of names map straight to fixed name and ID pairs (LD/Ld
                            ' and LE/Le) with no book lookup, so these names add a line whenever
                            ' they reach this point.
                            Dim mtmp As New MetrajPozTip(Localization.UiStrings.LD, Localization.UiStrings.Ld, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp.MalzemeGenelTipi = Localization.UiStrings.jR
                            MetrajPozItems.Add(mtmp)

                        Case Localization.UiStrings.Lc, Localization.UiStrings.it
                            Dim mtmp As New MetrajPozTip(Localization.UiStrings.LE, Localization.UiStrings.Le, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp.MalzemeGenelTipi = Localization.UiStrings.jR
                            MetrajPozItems.Add(mtmp)
                        Case Else


                            ' Every other type 3 name is parsed as kesit/uzunluk-derinlik after
                            ' every Fb is removed. For example, "K/12-150" gives kesit "K",
                            ' uzunluk "12" and derinlik "150". A missing "/" or "-" throws
                            ' IndexOutOfRangeException, and a non-numeric derinlik throws in CDbl.
                            MalzemeAdi = MalzemeAdi.Replace(Localization.UiStrings.Fb, Localization.UiStrings.Bx)

                            Dim kesit As String = MalzemeAdi.Split("/")(0)
                            Dim uzunluk As String = MalzemeAdi.Split("/")(1).Split("-")(0)
                            Dim derinlik As String = MalzemeAdi.Split("/")(1).Split("-")(1)
                            ' derinlik is divided by 100 and turned back into text, so 150 becomes
                            ' 1.5 in the current culture's format. Every Fe is then replaced with
                            ' FB, and FB is appended when absent, so a whole result such as 200 /
                            ' 100 = 2 still carries FB. This text is the substring searched for in
                            ' the book names below.
                            derinlik = CStr(CDbl(derinlik) / 100)
                            derinlik = derinlik.Replace(Localization.UiStrings.Fe, Localization.UiStrings.FB)
                            If Not derinlik.Contains(Localization.UiStrings.FB) Then derinlik = derinlik & Localization.UiStrings.FB
                            ' The key joins kesit, bq and uzunluk. It picks the 2021 pozno
                            ' fragment elpoz_no_bf and the ID elpoz_metre_bf that the line will
                            ' carry. Keys missing from the table leave both at Bx.
                            Dim direk_turu_uzunlugu As String = kesit & Localization.UiStrings.bq & uzunluk
                            Dim elpoz_no_bf As String = Localization.UiStrings.Bx
                            Dim elpoz_metre_bf As String = Localization.UiStrings.Bx
                            Select Case direk_turu_uzunlugu
                                Case Localization.UiStrings.KN
                                    elpoz_no_bf = Localization.UiStrings.KX
                                    elpoz_metre_bf = Localization.UiStrings.LF
                                Case Localization.UiStrings.Kn
                                    elpoz_no_bf = Localization.UiStrings.Kx
                                    elpoz_metre_bf = Localization.UiStrings.LF
                                Case Localization.UiStrings.KO
                                    elpoz_no_bf = Localization.UiStrings.KY
                                    elpoz_metre_bf = Localization.UiStrings.LF
                                Case Localization.UiStrings.Ko
                                    elpoz_no_bf = Localization.UiStrings.Ky
                                    elpoz_metre_bf = Localization.UiStrings.LF
                                Case Localization.UiStrings.Jp
                                    elpoz_no_bf = Localization.UiStrings.KZ
                                    elpoz_metre_bf = Localization.UiStrings.LF
                                Case Localization.UiStrings.KP
                                    elpoz_no_bf = Localization.UiStrings.Kz
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                Case Localization.UiStrings.Kp
                                    elpoz_no_bf = Localization.UiStrings.kA
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                Case Localization.UiStrings.KQ
                                    elpoz_no_bf = Localization.UiStrings.ka
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                Case Localization.UiStrings.Kq
                                    elpoz_no_bf = Localization.UiStrings.kB
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                Case Localization.UiStrings.KR
                                    elpoz_no_bf = Localization.UiStrings.kb
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                ' Kr maps to the same fragment kb as KR above, but both share the
                                ' LF-free metre ID Lf.
                                Case Localization.UiStrings.Kr
                                    elpoz_no_bf = Localization.UiStrings.kb
                                    elpoz_metre_bf = Localization.UiStrings.Lf
                                Case Localization.UiStrings.KS
                                    elpoz_no_bf = Localization.UiStrings.kC
                                    elpoz_metre_bf = Localization.UiStrings.LG
                                Case Localization.UiStrings.Ks
                                    elpoz_no_bf = Localization.UiStrings.kc
                                    elpoz_metre_bf = Localization.UiStrings.LG
                                Case Localization.UiStrings.KT
                                    elpoz_no_bf = Localization.UiStrings.kD
                                    elpoz_metre_bf = Localization.UiStrings.LG
                                Case Localization.UiStrings.Kt
                                    elpoz_no_bf = Localization.UiStrings.kd
                                    elpoz_metre_bf = Localization.UiStrings.LG
                                Case Localization.UiStrings.KU
                                    elpoz_no_bf = Localization.UiStrings.kE
                                    elpoz_metre_bf = Localization.UiStrings.LG
                                Case Localization.UiStrings.Ku
                                    elpoz_no_bf = Localization.UiStrings.ke
                                    elpoz_metre_bf = Localization.UiStrings.Lg
                                Case Localization.UiStrings.KV
                                    elpoz_no_bf = Localization.UiStrings.kF
                                    elpoz_metre_bf = Localization.UiStrings.Lg
                                Case Localization.UiStrings.Kv
                                    elpoz_no_bf = Localization.UiStrings.kf
                                    elpoz_metre_bf = Localization.UiStrings.Lg
                                Case Localization.UiStrings.KW
                                    elpoz_no_bf = Localization.UiStrings.kG
                                    elpoz_metre_bf = Localization.UiStrings.Lg
                                Case Localization.UiStrings.Kw
                                    elpoz_no_bf = Localization.UiStrings.kg
                                    elpoz_metre_bf = Localization.UiStrings.Lg
                            End Select

                            Dim malzemeadi_bf As String = Localization.UiStrings.Bx
                            Dim malzemeid As String = Localization.UiStrings.Bx
                            ' Type 3 uses the same lazy load and the same 2021 collection as type
                            ' 1.
                            If bf_tedas_2021.publiccollection.Count = 0 Then bf_tedas_2021.ReadBirimFiyat()
                            ' First pass: the first 2021 item whose pozno contains the fragment
                            ' and whose name contains the derinlik text is taken. The test uses
                            ' containment, not equality, so the depth text can also match inside a
                            ' longer number in the name.
                            For Each item As ObjLib.malzeme In bf_tedas_2021.publiccollection

                                If item.pozno.Contains(elpoz_no_bf) Then
                                    Dim sp() As String = item.Malzemeadi.Split(",")
                                    If item.Malzemeadi.Contains(derinlik) = True Then
                                        malzemeid = item.IDs
                                        malzemeadi_bf = item.Malzemeadi
                                        Exit For
                                    End If
                                End If
                            Next
                            If malzemeid = Localization.UiStrings.Bx Then
                                ' Fallback when no item carries the exact depth: the search
                                ' repeats with the depth raised by 0.2, so 1.5 is retried as 1.7.
                                ' Only this one step up is tried. The FB text is turned back into
                                ' Fe first so that CDbl can parse it. The Double is then turned
                                ' back into text and rewritten to contain FB, as above.
                                Dim derinlik_bir_fazlasi As Double = CDbl(derinlik.Replace(Localization.UiStrings.FB, Localization.UiStrings.Fe)) + 0.2
                                Dim derinlik_bir_fazlasi_text As String = CStr(derinlik_bir_fazlasi).Replace(Localization.UiStrings.Fe, Localization.UiStrings.FB)
                                If Not derinlik_bir_fazlasi_text.Contains(Localization.UiStrings.FB) Then derinlik_bir_fazlasi_text = derinlik_bir_fazlasi_text & Localization.UiStrings.FB
                                ' The retry uses the same two tests as the first pass, only with
                                ' the raised depth text.
                                For Each item As ObjLib.malzeme In bf_tedas_2021.publiccollection

                                    If item.pozno.Contains(elpoz_no_bf) Then
                                        Dim sp() As String = item.Malzemeadi.Split(",")
                                        If item.Malzemeadi.Contains(derinlik_bir_fazlasi_text) = True Then
                                            malzemeid = item.IDs
                                            malzemeadi_bf = item.Malzemeadi
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If

                            ' Still Bx after both passes means neither depth matched: the message
                            ' is shown and the method returns.
                            If malzemeid = Localization.UiStrings.Bx Then
                                MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                                Exit Sub
                            End If
                            ' The found item's IDs serves only as the found flag above. The line
                            ' carries the book name, but its ID is elpoz_metre_bf from the table.
                            Dim mtmp As New MetrajPozTip(malzemeadi_bf, elpoz_metre_bf, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp.MalzemeGenelTipi = Localization.UiStrings.jR
                            MetrajPozItems.Add(mtmp)
                    End Select
                Case 6
                    Dim id_arti_1 As String = Localization.UiStrings.Bx
                    Dim adi_arti1 As String = Localization.UiStrings.Bx
                    Dim uygunadi As String = Localization.UiStrings.Bx

                    ' Type 6 chooses by MetrajMiktari2, a Double compared with exact whole
                    ' numbers. The values 1, 4, 5, 6 and 8 are mapped, while 2 or 4.5 leave
                    ' uygunadi and id_arti_1 at Bx.
                    Select Case MetrajMiktari2

                        Case 1
                            uygunadi = Localization.UiStrings.hc
                            id_arti_1 = Localization.UiStrings.LH
                        Case 4
                            uygunadi = Localization.UiStrings.hD
                            id_arti_1 = Localization.UiStrings.Lh
                        Case 5
                            uygunadi = Localization.UiStrings.hd
                            id_arti_1 = Localization.UiStrings.LI
                        Case 6
                            uygunadi = Localization.UiStrings.hE
                            id_arti_1 = Localization.UiStrings.Li
                        Case 8

                            uygunadi = Localization.UiStrings.he
                            id_arti_1 = Localization.UiStrings.LJ

                    End Select

                    ' An item must match the ID exactly and its name must contain uygunadi. A miss
                    ' does not reset id_arti_1, so the check below stops only unlisted
                    ' MetrajMiktari2 values. A listed value whose ID is not in the book adds a
                    ' line with the table ID and adi_arti1 still at Bx.
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.IDs = id_arti_1 AndAlso item.Malzemeadi.Contains(uygunadi) Then
                            id_arti_1 = item.IDs
                            adi_arti1 = item.Malzemeadi
                            Exit For
                        End If
                    Next
                    If id_arti_1 = Localization.UiStrings.Bx Then

                        ' The message here names uygunadi rather than MalzemeAdi.
                        MsgBox(uygunadi & Localization.UiStrings.Kg)
                        Exit Sub

                    End If
                    Dim mtmp_arti_1 As New MetrajPozTip(adi_arti1, id_arti_1, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp_arti_1.MalzemeGenelTipi = Localization.UiStrings.jr
                    MetrajPozItems.Add(mtmp_arti_1)
                Case 5
                    Dim id_bagla As String = Localization.UiStrings.Bx
                    ' Type 5 maps each listed name to an ID: Lj and kH share LK, and kh and JK
                    ' share LM. It also replaces MalzemeAdi with a fixed name, which only the
                    ' failure message uses.
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.Lj
                            id_bagla = Localization.UiStrings.LK
                            MalzemeAdi = Localization.UiStrings.kI
                        Case Localization.UiStrings.kH
                            id_bagla = Localization.UiStrings.LK
                            MalzemeAdi = Localization.UiStrings.kI
                        Case Localization.UiStrings.bf
                            id_bagla = Localization.UiStrings.Lk
                            MalzemeAdi = Localization.UiStrings.kJ
                        Case Localization.UiStrings.Jk
                            id_bagla = Localization.UiStrings.LL
                            MalzemeAdi = Localization.UiStrings.kK
                        Case Localization.UiStrings.JL
                            id_bagla = Localization.UiStrings.Ll
                            MalzemeAdi = Localization.UiStrings.kL
                        Case Localization.UiStrings.kh
                            id_bagla = Localization.UiStrings.LM
                            MalzemeAdi = Localization.UiStrings.kM
                        Case Localization.UiStrings.JK
                            id_bagla = Localization.UiStrings.LM
                            MalzemeAdi = Localization.UiStrings.kM

                    End Select
                    ' These result variables are kept separate from id_bagla, so the check below
                    ' reports any mapped ID the book does not hold.
                    Dim id_bagla2 As String = Localization.UiStrings.Bx
                    Dim adi_bagla2 As String = Localization.UiStrings.Bx
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.IDs = id_bagla Then
                            id_bagla2 = item.IDs
                            adi_bagla2 = item.Malzemeadi
                            Exit For
                        End If
                    Next
                    If id_bagla2 = Localization.UiStrings.Bx Then
                        MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                        Exit Sub
                    End If

                    Dim mtmp_bagla As New MetrajPozTip(adi_bagla2, id_bagla2, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp_bagla.MalzemeGenelTipi = Localization.UiStrings.jS
                    MetrajPozItems.Add(mtmp_bagla)
                Case 7
                    Dim topraklamapozno As String = Localization.UiStrings.Bx
                    Dim topraklamapozadı As String = Localization.UiStrings.Bx
                    Select Case MalzemeAdi
                        ' Each earthing name maps to one fixed ID, kn and kO to one chosen by the
                        ' pole type. Unlisted names keep Bx and end in the message below.
                        Case Localization.UiStrings.Lm, Localization.UiStrings.Kc
                            topraklamapozno = Localization.UiStrings.LR
                        Case Localization.UiStrings.kn, Localization.UiStrings.kO
                            If direkTipi <> Localization.UiStrings.gk Then
                                topraklamapozno = Localization.UiStrings.Lr
                            Else
                                topraklamapozno = Localization.UiStrings.LS
                            End If
                        Case Localization.UiStrings.LN
                            topraklamapozno = Localization.UiStrings.Ls
                        Case Localization.UiStrings.Ln
                            topraklamapozno = Localization.UiStrings.LT
                        Case Localization.UiStrings.LO
                            topraklamapozno = Localization.UiStrings.Lt
                        Case Localization.UiStrings.Lo
                            topraklamapozno = Localization.UiStrings.LU
                        Case Localization.UiStrings.LP
                            topraklamapozno = Localization.UiStrings.Lu
                        Case Localization.UiStrings.Lp
                            topraklamapozno = Localization.UiStrings.LV
                        Case Localization.UiStrings.LQ
                            topraklamapozno = Localization.UiStrings.Lv
                        Case Localization.UiStrings.Lq, Localization.UiStrings.KB
                            topraklamapozno = Localization.UiStrings.LW
                        Case Localization.UiStrings.KC
                            topraklamapozno = Localization.UiStrings.Lw
                        Case Localization.UiStrings.Ka
                            topraklamapozno = Localization.UiStrings.LX
                        Case Localization.UiStrings.Kb
                            topraklamapozno = Localization.UiStrings.Lx
                    End Select

                    ' As in type 6, a miss leaves topraklamapozno at its mapped ID. A listed name
                    ' whose ID is absent from the book adds a line whose name is still Bx, and
                    ' only names outside the table reach the message.
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.IDs = topraklamapozno Then
                            topraklamapozno = item.IDs
                            topraklamapozadı = item.Malzemeadi
                            Exit For
                        End If
                    Next
                    If topraklamapozno = Localization.UiStrings.Bx Then
                        MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                        Exit Sub
                    End If
                    Dim mtmp_bagla As New MetrajPozTip(topraklamapozadı, topraklamapozno, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                    mtmp_bagla.MalzemeGenelTipi = Localization.UiStrings.js
                    MetrajPozItems.Add(mtmp_bagla)

                Case 8
                    Dim trafopoz_id As String = Localization.UiStrings.Bx
                    Dim trafopoz_text As String = Localization.UiStrings.Bx
                    Dim trafokw As String = Localization.UiStrings.Bx
                    ' trafokw is set to kS only when MetrajMiktari2 is exactly 1, 4 or 5; other
                    ' values leave it at Bx.
                    Select Case MetrajMiktari2
                        Case 1, 4, 5
                            trafokw = Localization.UiStrings.kS
                    End Select

                    ' Four names are swapped for the text searched in book names; any other
                    ' MalzemeAdi is searched as given.
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.Ka
                            MalzemeAdi = Localization.UiStrings.ks
                        Case Localization.UiStrings.KB
                            MalzemeAdi = Localization.UiStrings.kT
                        Case Localization.UiStrings.Kb
                            MalzemeAdi = Localization.UiStrings.kt
                        Case Localization.UiStrings.KC
                            MalzemeAdi = Localization.UiStrings.kU
                    End Select
                    ' Two separate searches follow. Each adds the first item whose pozno_eski
                    ' contains its code (ku, then kV) and whose name contains both MalzemeAdi and
                    ' trafokw, so one call can add two lines (types jT and jt), one line or none.
                    ' A miss shows no message. And does not short-circuit, so both Contains calls
                    ' run.
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.pozno_eski.Contains(Localization.UiStrings.ku) AndAlso (item.Malzemeadi.Contains(MalzemeAdi) And item.Malzemeadi.Contains(trafokw)) Then
                            trafopoz_id = item.IDs
                            trafopoz_text = item.Malzemeadi
                            Dim mtmp_topraklamakablo As New MetrajPozTip(trafopoz_text, trafopoz_id, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp_topraklamakablo.MalzemeGenelTipi = Localization.UiStrings.jT
                            MetrajPozItems.Add(mtmp_topraklamakablo)
                            Exit For
                        End If
                    Next

                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.pozno_eski.Contains(Localization.UiStrings.kV) AndAlso (item.Malzemeadi.Contains(MalzemeAdi) And item.Malzemeadi.Contains(trafokw)) Then
                            trafopoz_id = item.IDs
                            trafopoz_text = item.Malzemeadi
                            Dim mtmp_topraklamakablo As New MetrajPozTip(trafopoz_text, trafopoz_id, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp_topraklamakablo.MalzemeGenelTipi = Localization.UiStrings.jt
                            MetrajPozItems.Add(mtmp_topraklamakablo)

                            ' Returning here ends the method just as leaving the Select would.
                            Exit Sub
                        End If
                    Next
                Case 9
                    ' Type 9 adds up to two lines and never shows a failure message. When
                    ' direkTipi is Yok, the first line's quantity is forced to 15, replacing the
                    ' caller's metrajmiktari.
                    If direkTipi = ObjLib.DirekCesitType.Yok Then
                        metrajmiktari = 15
                    End If
                    Dim trtopraklamapoz_id_2 As String = Localization.UiStrings.kv
                    Dim trtopraklamapoz_text_2 As String = Localization.UiStrings.kW
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        ' The first line needs pozno_eski containing kv and a name containing kW;
                        ' only the first such item is used.
                        If item.pozno_eski.Contains(trtopraklamapoz_id_2) AndAlso item.Malzemeadi.Contains(trtopraklamapoz_text_2) Then

                            Dim trtopraklamapoz_id_linq As String = item.IDs
                            Dim trtopraklamapoz_text_linq As String = item.Malzemeadi
                            Dim mtmp_trtopraklamamalzeme As New MetrajPozTip(trtopraklamapoz_text_linq, trtopraklamapoz_id_linq, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp_trtopraklamamalzeme.MalzemeGenelTipi = Localization.UiStrings.jU
                            MetrajPozItems.Add(mtmp_trtopraklamamalzeme)
                            Exit For
                        End If
                    Next
                    ' The second line has quantity 1 whatever the caller passed. It matches on
                    ' pozno_eski containing kw alone and takes the first such item.
                    metrajmiktari = 1
                    Dim trtopraklamapoz_id As String = Localization.UiStrings.kw
                    Dim trtopraklamapoz_text As String = Localization.UiStrings.kX
                    For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                        If item.pozno_eski.Contains(trtopraklamapoz_id) Then

                            Dim trtopraklamapoz_id_linq As String = item.IDs
                            Dim trtopraklamapoz_text_linq As String = item.Malzemeadi
                            Dim mtmp_trtopraklamamalzeme As New MetrajPozTip(trtopraklamapoz_text_linq, trtopraklamapoz_id_linq, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp_trtopraklamamalzeme.MalzemeGenelTipi = Localization.UiStrings.ju
                            MetrajPozItems.Add(mtmp_trtopraklamamalzeme)
                            Exit For
                        End If
                    Next
                Case 13
                    ' Type 13 handles only jN and takes the first item with ID LY; other names add
                    ' nothing and show no message.
                    Select Case MalzemeAdi
                        Case Localization.UiStrings.jN
                            Dim trennoktapoz_id As String = Localization.UiStrings.Bx
                            Dim trennoktapoz_text As String = Localization.UiStrings.Bx

                            For Each item As ObjLib.malzeme In SecilenBirimFiyatKitabi.Collection
                                If item.IDs = Localization.UiStrings.LY Then
                                    trennoktapoz_id = item.IDs
                                    trennoktapoz_text = item.Malzemeadi
                                    Exit For
                                End If
                            Next
                            If trennoktapoz_id = Localization.UiStrings.Bx Then
                                MsgBox(MalzemeAdi & Localization.UiStrings.Kg)
                                Exit Sub
                            End If
                            Dim mtmp_trennokta As New MetrajPozTip(trennoktapoz_text, trennoktapoz_id, metrajmiktari, ObjLib.olcutip.adet, CiftDirek, BuyukAralikli_, CType(HesaplamaYontemi, ObjLib.HesaplaTipi))
                            mtmp_trennokta.MalzemeGenelTipi = Localization.UiStrings.jV
                            MetrajPozItems.Add(mtmp_trennokta)

                    End Select
            End Select
        End If
    End Sub

End Class
End Namespace
