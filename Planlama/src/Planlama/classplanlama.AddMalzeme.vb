' Converts a requested material, given as a type code plus a name or encoded descriptor, into a
' priced entry from the currently selected unit-price book and appends it as a MetrajPozTip to the
' shared MetrajPozItems list. EnhAddMalzeme branches on MalzemeTip. Most branches build a search
' key from MalzemeAdi or MetrajMiktari2, then scan the book's material collection, which is read
' by late binding through CallByName on SecilenBirimFiyatKitabi. Every added item carries the
' caller's quantity, CiftDirek, the wide-span flag as 0 or 1, and HesaplamaYontemi, along with a
' per-branch MalzemeGenelTipi category string. SecilenBirimFiyatKitabi must already hold a book
' exposing the property named by IY(), or every lookup fails at run time.
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' MetrajMiktari2 is read only by codes 6 and 8, where it acts as a selector, and direkTipi
    ''' only by code 9. For each found material the constructor gets the material name first and its
    ''' ID second, then the quantity, a fixed 0, CiftDirek, buy and HesaplamaYontemi.
    ''' </summary>
    Public Shared Sub EnhAddMalzeme(ByVal MalzemeTip As Integer, ByVal MalzemeAdi As String, ByVal metrajmiktari As Double, ByVal MetrajMiktari2 As Double, ByVal CiftDirek As Boolean, ByVal BuyukAralikli As Boolean, ByVal HesaplamaYontemi As Integer, ByVal direkTipi As DirekCesitType)

        ' The constructor takes an integer in this slot, so the Boolean is turned into 0 or 1
        ' here.
        Dim buy As Integer = 0
        If BuyukAralikli = True Then buy = 1

        ' A material name equal to the Bx() sentinel returns before any lookup, so nothing is
        ' added and no message is shown.
        If MalzemeAdi = Localization.UiStrings.Bx() Then Exit Sub

        ' Type codes with no Case, such as 0, fall through and add nothing without a message.
        ' Codes 2 and 14 return explicitly with the same effect.
        Select Case MalzemeTip
            Case 11
                ' Both start at the Bx() sentinel. A name outside the four mapped below keeps the
                ' sentinel as the search key, and the exact-ID test then succeeds only if a book
                ' entry carries that value.
                Dim malzemekisaadi1 As String = Localization.UiStrings.Bx()
                Dim malzemeid As String = Localization.UiStrings.Bx()

                Select Case MalzemeAdi
                    Case Localization.UiStrings.FE()
                        malzemekisaadi1 = Localization.UiStrings.Ke()
                    Case Localization.UiStrings.HU()
                        malzemekisaadi1 = Localization.UiStrings.KF()
                    Case Localization.UiStrings.Hu()
                        malzemekisaadi1 = Localization.UiStrings.Kf()
                    Case Localization.UiStrings.HV()
                        malzemekisaadi1 = Localization.UiStrings.KG()
                End Select

                Dim MC0Id As String = Localization.UiStrings.Bx()
                ' This is an exact ID comparison with no Exit For, so the whole book is scanned
                ' and, when IDs repeat, the last match wins. The other branches stop at the first
                ' match.
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs = malzemekisaadi1 Then
                        MC0Id = malzeme1.IDs
                        malzemeid = malzeme1.Malzemeadi
                    End If
                Next

                ' The ID still equal to the sentinel means nothing matched. The user sees the
                ' requested name followed by the Kg() text, and nothing is added.
                If MC0Id = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                ' Unlike the other branches, the first constructor argument is the sentinel. The
                ' visible name is set on the next line instead, with the cy() prefix placed before
                ' the book's material name.
                Dim malzemedefdalga As New MetrajPozTip(Localization.UiStrings.Bx(), MC0Id, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga.MalzemeAdi = Localization.UiStrings.cy() & malzemeid
                malzemedefdalga.MalzemeGenelTipi = Localization.UiStrings.jO()
                MetrajPozItems.Add(malzemedefdalga)
            Case 2, 14
                Exit Sub


            Case 15
                Select Case MalzemeAdi
                    Case Localization.UiStrings.jM()
                End Select

                Dim MC31Id As String = Localization.UiStrings.Bx()
                Dim MS22Id As String = Localization.UiStrings.Bx()
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    ' Code 15 does not use MalzemeAdi in the search. It takes the first entry
                    ' whose ID contains KH() and whose name contains both Kh() and KI().
                    If malzeme1.IDs.Contains(Localization.UiStrings.KH()) AndAlso malzeme1.Malzemeadi.Contains(Localization.UiStrings.Kh()) AndAlso malzeme1.Malzemeadi.Contains(Localization.UiStrings.KI()) Then
                        MC31Id = malzeme1.IDs
                        MS22Id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC31Id = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga As New MetrajPozTip(MS22Id, MC31Id, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga.MalzemeGenelTipi = Localization.UiStrings.jo()
                MetrajPozItems.Add(malzemedefdalga)


            Case 12
                Select Case MalzemeAdi
                    Case Localization.UiStrings.jm()
                End Select

                Dim MC32Id As String = Localization.UiStrings.Bx()
                Dim MS21Id As String = Localization.UiStrings.Bx()
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    ' Code 12 follows the same pattern as code 15 and shares the Kh() name
                    ' condition. It differs in the ID text Ki() and the second name text KJ(), so
                    ' the two codes resolve to different entries.
                    If malzeme1.IDs.Contains(Localization.UiStrings.Ki()) AndAlso malzeme1.Malzemeadi.Contains(Localization.UiStrings.Kh()) AndAlso malzeme1.Malzemeadi.Contains(Localization.UiStrings.KJ()) Then
                        MC32Id = malzeme1.IDs
                        MS21Id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC32Id = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga As New MetrajPozTip(MS21Id, MC32Id, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga.MalzemeGenelTipi = Localization.UiStrings.jP()
                MetrajPozItems.Add(malzemedefdalga)


            Case 1
                ' Code 1 expects MalzemeAdi as "prefix/length". A name without "/" throws
                ' IndexOutOfRangeException on the next line, and a non-numeric length makes CDbl
                ' throw InvalidCastException.
                Dim kalipmalzkisaadi As String = MalzemeAdi.Split("/")(0)

                ' The length is scaled by 100 before matching. For example, "X/2.5" yields the
                ' prefix "X" and kalipboy 250. CDbl parses using the current culture's decimal
                ' separator.
                Dim kalipboy As Double = CDbl(MalzemeAdi.Split("/")(1)) * 100
                Dim MC1Id As String = Localization.UiStrings.Bx()
                Dim MS1id As String = Localization.UiStrings.Bx()
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    ' kalipboy is concatenated as text using the default Double formatting, for
                    ' example 250 becomes "250". A factor that is not exact in binary, such as
                    ' 2.55 giving 254.99999999999997, produces that longer text, and the name must
                    ' contain it followed by Kk().
                    If malzeme1.IDs.Contains(Localization.UiStrings.Kj()) AndAlso malzeme1.Malzemeadi.Contains(kalipmalzkisaadi & Localization.UiStrings.KK()) AndAlso malzeme1.Malzemeadi.Contains(kalipboy & Localization.UiStrings.Kk()) Then
                        MC1Id = malzeme1.IDs
                        MS1id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC1Id = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga As New MetrajPozTip(MS1id, MC1Id, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga.MalzemeGenelTipi = Localization.UiStrings.jp()
                MetrajPozItems.Add(malzemedefdalga)
            Case 10


                Dim MC10Adi As String
                Dim MS10Id As String
                If MalzemeAdi.Contains(Localization.UiStrings.GA()) Then
                    ' MalzemeAdi is read as "name;id" when it contains GA(). The text before the
                    ' first ";" becomes the name argument and the text after it becomes the ID
                    ' argument. No book lookup happens, so there is no not-found message.
                    MC10Adi = MalzemeAdi.Split(";")(0)
                    MS10Id = MalzemeAdi.Split(";")(1)
                End If

                Dim malzemedefdalga10 As New MetrajPozTip(MC10Adi, MS10Id, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga10.MalzemeGenelTipi = Localization.UiStrings.jQ()
                MetrajPozItems.Add(malzemedefdalga10)
                Exit Sub
            Case 4

                Dim MC4Adi As String = Localization.UiStrings.Bx()
                Dim MS4ID As String = Localization.UiStrings.Bx()
                ' Code 4 uses the same "name;id" split as code 10, but its variables start as the
                ' sentinel. A name without GA() is therefore still added, with the sentinel as
                ' both name and ID.
                If MalzemeAdi.Contains(Localization.UiStrings.GA()) Then
                    MC4Adi = MalzemeAdi.Split(";")(0)
                    MS4ID = MalzemeAdi.Split(";")(1)
                End If

                Dim malzemedefdalga4 As New MetrajPozTip(MC4Adi, MS4ID, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga4.MalzemeGenelTipi = Localization.UiStrings.jq()
                MetrajPozItems.Add(malzemedefdalga4)
                Exit Sub
            Case 3

                ' These two names map straight to fixed name and ID pairs and return at once,
                ' skipping the parsing and book search below.
                Select Case MalzemeAdi
                    Case Localization.UiStrings.iT()
                        Dim malzemedefdalga3direkt As New MetrajPozTip(Localization.UiStrings.KL(), Localization.UiStrings.Kl(), metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga3direkt.MalzemeGenelTipi = Localization.UiStrings.jR()
                        MetrajPozItems.Add(malzemedefdalga3direkt)
                        Exit Sub
                    Case Localization.UiStrings.it()
                        Dim malzemedefdalga3direkt As New MetrajPozTip(Localization.UiStrings.KM(), Localization.UiStrings.Km(), metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga3direkt.MalzemeGenelTipi = Localization.UiStrings.jR()
                        MetrajPozItems.Add(malzemedefdalga3direkt)
                        Exit Sub
                End Select

                ' Every occurrence of Fb() is removed before the name is split, so that text
                ' cannot end up inside any of the parsed parts.
                MalzemeAdi = MalzemeAdi.Replace(Localization.UiStrings.Fb(), Localization.UiStrings.Bx())

                ' The expected form is "material/type-length". For example, "A/B-1200" gives
                ' direkMalz "A", direkTip "B" and direkBoy "1200". A missing "/" or "-" throws
                ' IndexOutOfRangeException.
                Dim direkMalz As String = MalzemeAdi.Split("/")(0)
                Dim direkTip As String = MalzemeAdi.Split("/")(1).Split("-")(0)
                Dim direkBoy As String = MalzemeAdi.Split("/")(1).Split("-")(1)
                ' direkBoy is a String, so the Double quotient is implicitly converted back to
                ' text. "1200" becomes "12", while "1250" becomes "12.5" or "12,5" depending on
                ' the current culture.
                direkBoy = CDbl(direkBoy) / 100
                ' After replacing Fe() with FB(), FB() is appended if it is still absent. The
                ' length text therefore always contains FB(), and a whole number like "12" gains
                ' it at the end before it is used to match names.
                direkBoy = direkBoy.Replace(Localization.UiStrings.Fe(), Localization.UiStrings.FB())
                If direkBoy.Contains(Localization.UiStrings.FB()) = False Then direkBoy = direkBoy & Localization.UiStrings.FB()

                ' Material and type are joined with bq() to form the key that selects the ID
                ' fragment for this class of item. A key not listed below leaves sinifmalzid as
                ' the sentinel. KR() and Kr() both map to kb().
                Dim aranacakdirekadi As String = direkMalz & Localization.UiStrings.bq() & direkTip

                Dim sinifmalzid As String = Localization.UiStrings.Bx()

                Select Case aranacakdirekadi
                    Case Localization.UiStrings.KN()
                        sinifmalzid = Localization.UiStrings.KX()
                    Case Localization.UiStrings.Kn()
                        sinifmalzid = Localization.UiStrings.Kx()
                    Case Localization.UiStrings.KO()
                        sinifmalzid = Localization.UiStrings.KY()
                    Case Localization.UiStrings.Ko()
                        sinifmalzid = Localization.UiStrings.Ky()
                    Case Localization.UiStrings.Jp()
                        sinifmalzid = Localization.UiStrings.KZ()
                    Case Localization.UiStrings.KP()
                        sinifmalzid = Localization.UiStrings.Kz()
                    Case Localization.UiStrings.Kp()
                        sinifmalzid = Localization.UiStrings.kA()
                    Case Localization.UiStrings.KQ()
                        sinifmalzid = Localization.UiStrings.ka()
                    Case Localization.UiStrings.Kq()
                        sinifmalzid = Localization.UiStrings.kB()
                    Case Localization.UiStrings.KR()
                        sinifmalzid = Localization.UiStrings.kb()
                    Case Localization.UiStrings.Kr()
                        sinifmalzid = Localization.UiStrings.kb()
                    Case Localization.UiStrings.KS()
                        sinifmalzid = Localization.UiStrings.kC()
                    Case Localization.UiStrings.Ks()
                        sinifmalzid = Localization.UiStrings.kc()
                    Case Localization.UiStrings.KT()
                        sinifmalzid = Localization.UiStrings.kD()
                    Case Localization.UiStrings.Kt()
                        sinifmalzid = Localization.UiStrings.kd()
                    Case Localization.UiStrings.KU()
                        sinifmalzid = Localization.UiStrings.kE()
                    Case Localization.UiStrings.Ku()
                        sinifmalzid = Localization.UiStrings.ke()
                    Case Localization.UiStrings.KV()
                        sinifmalzid = Localization.UiStrings.kF()
                    Case Localization.UiStrings.Kv()
                        sinifmalzid = Localization.UiStrings.kf()
                    Case Localization.UiStrings.KW()
                        sinifmalzid = Localization.UiStrings.kG()
                    Case Localization.UiStrings.Kw()
                        sinifmalzid = Localization.UiStrings.kg()
                End Select

                Dim MC3Adi As String = Localization.UiStrings.Bx()
                Dim MS3ID As String = Localization.UiStrings.Bx()
                ' The search takes the first entry whose ID contains the class fragment and whose
                ' name contains the normalised length text. Book order therefore decides the
                ' result when several lengths share a prefix.
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(sinifmalzid) Then
                        Dim direkdis As String = malzeme1.Malzemeadi.Split(",")(0)
                        If malzeme1.Malzemeadi.Contains(direkBoy) Then
                            MC3Adi = malzeme1.IDs
                            MS3ID = malzeme1.Malzemeadi
                            Exit For
                        End If
                    End If
                Next
                If MC3Adi = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If

                Dim malzemedefdalga3 As New MetrajPozTip(MS3ID, MC3Adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga3.MalzemeGenelTipi = Localization.UiStrings.jR()
                MetrajPozItems.Add(malzemedefdalga3)

            Case 6
                Dim MC5adi As String = Localization.UiStrings.Bx()
                Dim MS5Id As String = Localization.UiStrings.Bx()
                Dim aranacakadi As String = Localization.UiStrings.Bx()
                ' Select Case on a Double compares exact values, so 4 selects hD() but 4.5 does
                ' not. Any value other than 1, 4, 5, 6 or 8 leaves the search text as the
                ' sentinel.
                Select Case MetrajMiktari2
                    Case 1
                        aranacakadi = Localization.UiStrings.hc()
                    Case 4
                        aranacakadi = Localization.UiStrings.hD()
                    Case 5
                        aranacakadi = Localization.UiStrings.hd()
                    Case 6
                        aranacakadi = Localization.UiStrings.hE()
                    Case 8
                        aranacakadi = Localization.UiStrings.he()
                End Select
                ' iJ() is the default ID fragment. Val reads only the leading number of
                ' MalzemeAdi, so "4 x" gives 4, and text with no leading digits gives 0, which
                ' keeps the default. Values 4 and 5 switch the fragment to ij().
                Dim sinifmalzid As String = Localization.UiStrings.iJ()
                Dim malzemeyuzeyi As Double = Val(MalzemeAdi)
                If malzemeyuzeyi = 4 Then
                    sinifmalzid = Localization.UiStrings.ij()
                ElseIf malzemeyuzeyi = 5 Then
                    sinifmalzid = Localization.UiStrings.ij()
                End If
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(sinifmalzid) AndAlso malzeme1.Malzemeadi.Contains(aranacakadi) Then
                        MC5adi = malzeme1.IDs
                        MS5Id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC5adi = Localization.UiStrings.Bx() Then
                    ' This message names the derived search text rather than MalzemeAdi, because
                    ' code 6 searches by that text.
                    MsgBox(aranacakadi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga5 As New MetrajPozTip(MS5Id, MC5adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga5.MalzemeGenelTipi = Localization.UiStrings.jr()
                MetrajPozItems.Add(malzemedefdalga5)
                Exit Sub
            Case 5
                Dim MC6adi As String = Localization.UiStrings.Bx()
                Dim MS6ID As String = Localization.UiStrings.Bx()
                Dim MC6Kodu As String = Localization.UiStrings.Bx()
                ' Each recognised name is replaced by a display text, which is used in the
                ' not-found message, and paired with an exact ID code. kh() and JK() share one
                ' pair. Any other name keeps the sentinel code.
                Select Case MalzemeAdi
                    Case Localization.UiStrings.kH()
                        MalzemeAdi = Localization.UiStrings.kI()
                        MC6Kodu = Localization.UiStrings.ki()
                    Case Localization.UiStrings.bf()
                        MalzemeAdi = Localization.UiStrings.kJ()
                        MC6Kodu = Localization.UiStrings.kj()
                    Case Localization.UiStrings.Jk()
                        MalzemeAdi = Localization.UiStrings.kK()
                        MC6Kodu = Localization.UiStrings.kk()
                    Case Localization.UiStrings.JL()
                        MalzemeAdi = Localization.UiStrings.kL()
                        MC6Kodu = Localization.UiStrings.kl()
                    Case Localization.UiStrings.kh(), Localization.UiStrings.JK()
                        MalzemeAdi = Localization.UiStrings.kM()
                        MC6Kodu = Localization.UiStrings.km()
                End Select
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs = MC6Kodu Then
                        MC6adi = malzeme1.IDs
                        MS6ID = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC6adi = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga6 As New MetrajPozTip(MS6ID, MC6adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga6.MalzemeGenelTipi = Localization.UiStrings.jS()
                MetrajPozItems.Add(malzemedefdalga6)
                Exit Sub
            Case 7
                Dim MC7adi As String = Localization.UiStrings.Bx()
                Dim MS7Id As String = Localization.UiStrings.Bx()
                Dim MC7Kodu As String = Localization.UiStrings.Bx()
                Dim Klemensol As String = Localization.UiStrings.Bx()

                ' Each pair of names sets three alternative texts. The search below accepts an
                ' entry whose name contains any of the three, as long as its ID contains kr().
                Select Case MalzemeAdi
                    Case Localization.UiStrings.kN(), Localization.UiStrings.Kc()
                        MalzemeAdi = Localization.UiStrings.ko()
                        Klemensol = Localization.UiStrings.kP()
                        MC7Kodu = Localization.UiStrings.kp()
                    Case Localization.UiStrings.kn(), Localization.UiStrings.kO()
                        MalzemeAdi = Localization.UiStrings.kQ()
                        Klemensol = Localization.UiStrings.kq()
                        MC7Kodu = Localization.UiStrings.kR()
                End Select

                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    ' Or here does not short-circuit, so all three Contains calls run. This is
                    ' harmless because none of them has side effects.
                    If malzeme1.IDs.Contains(Localization.UiStrings.kr()) AndAlso (malzeme1.Malzemeadi.Contains(MalzemeAdi) Or malzeme1.Malzemeadi.Contains(Klemensol) Or malzeme1.Malzemeadi.Contains(MC7Kodu)) Then
                        MC7adi = malzeme1.IDs
                        MS7Id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next
                If MC7adi = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If
                Dim malzemedefdalga7 As New MetrajPozTip(MS7Id, MC7adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga7.MalzemeGenelTipi = Localization.UiStrings.js()
                MetrajPozItems.Add(malzemedefdalga7)
                Exit Sub
            Case 8
                Dim MC8adi As String = Localization.UiStrings.Bx()
                Dim MS8Id As String = Localization.UiStrings.Bx()
                Dim aranacakadi As String = Localization.UiStrings.Bx()
                ' Only selector values 1, 4 and 5 set a search text. Other values keep the
                ' sentinel in the name test below.
                Select Case MetrajMiktari2
                    Case 1, 4, 5
                        aranacakadi = Localization.UiStrings.kS()
                End Select
                ' Four names are rewritten before the search. Any other name is matched as given.
                Select Case MalzemeAdi
                    Case Localization.UiStrings.Ka()
                        MalzemeAdi = Localization.UiStrings.ks()
                    Case Localization.UiStrings.KB()
                        MalzemeAdi = Localization.UiStrings.kT()
                    Case Localization.UiStrings.Kb()
                        MalzemeAdi = Localization.UiStrings.kt()
                    Case Localization.UiStrings.KC()
                        MalzemeAdi = Localization.UiStrings.kU()
                End Select
                ' Code 8 makes two independent passes over the book. The first adds the first
                ' entry whose ID contains ku(), under category jT(). The second adds the first
                ' entry whose ID contains kV(), under category jt(). Up to two items can be added.
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(Localization.UiStrings.ku()) AndAlso (malzeme1.Malzemeadi.Contains(MalzemeAdi) And malzeme1.Malzemeadi.Contains(aranacakadi)) Then
                        MC8adi = malzeme1.IDs
                        MS8Id = malzeme1.Malzemeadi
                        Dim malzemedefdalga8 As New MetrajPozTip(MS8Id, MC8adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga8.MalzemeGenelTipi = Localization.UiStrings.jT()
                        MetrajPozItems.Add(malzemedefdalga8)
                        Exit For
                    End If
                Next

                ' If neither pass finds a match, the branch ends at the Exit Sub below without a
                ' message, unlike most other codes.
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(Localization.UiStrings.kV()) AndAlso (malzeme1.Malzemeadi.Contains(MalzemeAdi) And malzeme1.Malzemeadi.Contains(aranacakadi)) Then
                        MC8adi = malzeme1.IDs
                        MS8Id = malzeme1.Malzemeadi
                        Dim malzemedefdalga8 As New MetrajPozTip(MS8Id, MC8adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga8.MalzemeGenelTipi = Localization.UiStrings.jt()
                        MetrajPozItems.Add(malzemedefdalga8)
                        Exit Sub
                    End If
                Next
                Exit Sub
            Case 9

                ' For the BaraDN post type, the quantity for the first item is forced to 15,
                ' whatever the caller passed.
                If direkTipi = DirekCesitType.BaraDN Then metrajmiktari = 15

                ' The first lookup adds the first entry whose ID contains kv() and whose name
                ' contains kW(), using the caller's quantity or the forced 15.
                Dim MC9adi As String = Localization.UiStrings.kv()
                Dim MS9ID As String = Localization.UiStrings.kW()
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(MC9adi) AndAlso malzeme1.Malzemeadi.Contains(MS9ID) Then
                        Dim bulunanId As String = malzeme1.IDs
                        Dim bulunanAdi As String = malzeme1.Malzemeadi
                        Dim malzemedefdalga9 As New MetrajPozTip(bulunanAdi, bulunanId, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga9.MalzemeGenelTipi = Localization.UiStrings.jU()
                        MetrajPozItems.Add(malzemedefdalga9)
                        Exit For
                    End If
                Next
                'direk temeli - raf maliyet - her direk icin var

                metrajmiktari = 1
                ' temel birimfiyati taban demir maliyet disindaki
                MC9adi = Localization.UiStrings.kw()
                MS9ID = Localization.UiStrings.kX()
                ' The second lookup always uses quantity 1 and matches on the ID fragment kw()
                ' alone. Neither lookup in code 9 shows a message on a miss, so zero, one or two
                ' items can be added.
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    If malzeme1.IDs.Contains(MC9adi) Then
                        Dim bulunanId As String = malzeme1.IDs
                        Dim bulunanAdi As String = malzeme1.Malzemeadi
                        Dim malzemedefdalga9 As New MetrajPozTip(bulunanAdi, bulunanId, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                        malzemedefdalga9.MalzemeGenelTipi = Localization.UiStrings.ju()
                        MetrajPozItems.Add(malzemedefdalga9)
                        Exit Sub
                    End If
                Next
                Exit Sub


            Case 13
                Dim MC30Adi As String
                Dim MS30Id As String
                Select Case MalzemeAdi
                    Case Localization.UiStrings.jN()
                End Select

                MC30Adi = Localization.UiStrings.Bx()
                MS30Id = Localization.UiStrings.Bx()
                For Each malzeme1 As malzeme In CallByName(SecilenBirimFiyatKitabi, Localization.UiStrings.IY(), CallType.Get)
                    ' Code 13 takes the first entry whose ID contains kv(), the same fragment as
                    ' code 9's first lookup, without the name condition. MalzemeAdi is therefore
                    ' used only in the not-found message.
                    If malzeme1.IDs.Contains(Localization.UiStrings.kv()) Then
                        MC30Adi = malzeme1.IDs
                        MS30Id = malzeme1.Malzemeadi
                        Exit For
                    End If
                Next


                If MC30Adi = Localization.UiStrings.Bx() Then
                    MsgBox(MalzemeAdi & Localization.UiStrings.Kg())
                    Exit Sub
                End If

                ' The item is added with the caller's quantity under category jV(). Code 13 adds
                ' at most this one item per call.
                Dim malzemedefdalga30 As New MetrajPozTip(MS30Id, MC30Adi, metrajmiktari, 0, CiftDirek, buy, HesaplamaYontemi)
                malzemedefdalga30.MalzemeGenelTipi = Localization.UiStrings.jV()
                MetrajPozItems.Add(malzemedefdalga30)
                Exit Sub
        End Select
    End Sub

End Class
End Namespace
