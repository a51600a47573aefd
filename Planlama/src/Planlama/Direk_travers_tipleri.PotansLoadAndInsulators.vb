' Turns a pole's settings into delimited text fields for its component, its potans load and its
' insulators. GetPotansYuk walks nested Select Case tables keyed by the pole's general type, the
' carrier type read from the block attribute, the potans length and the region (Bolge). It returns
' comp, bloktext and the shared ScriptText joined by UiStrings.GK. get_ag_tevzi_Travers_izolator
' joins crossarm text from the AG tasiyici or nihayet helpers with insulator text from one of two
' getAgIzolator routines, chosen by a late-bound property of the selected unit-price book.
' GetizolatorTipi builds insulator quantity text whose counts are multiples of a phase count
' parsed from the kesitdetay string. ScriptText is class state written by GetPotansYuk, so its
' value can carry over from one call to the next.
Imports ObjLib
Namespace Planlama
Partial Public Class Direk_travers_tipleri

#Region "Enumaratorler ve structlar"

    ''' <summary>
    ''' Plain value-type record of pole-type data: name, type, project type, voltage, region,
    ''' weight, item code and four Double values. None of the methods shown here read or write it.
    ''' </summary>
    Structure DirekTipleri
        Public ADI As String

        ''' <summary>
        ''' Genel yatay veya düşey direk tipi bilgisi Pd-Pv ....
        ''' </summary>
        Public Tipi As String

        ''' <summary>
        ''' TG4...TG12...Oue36Cu ....
        ''' </summary>
        Public TipProje As String

        Public Gerilim As String
        Public Bolge As Integer
        Public Kg As Double
        Public poz As String
        Public P_Tepe_Eks_kuv As Double

        Public Pw_Tepe_Eks_kuv As Double
        Public P_Tepe_Eks_zayif As Double
        Public Pw_Tepe_Eks_zayif As Double

    End Structure


#End Region


#Region "Direk Tiplerini Hesaplayan Fonksiyonlar"

    ''' <summary>
    ''' direk üzerinde komponentlara bakılarak Component ismi Belirleniyor
    ''' </summary>
    ''' <param name="SecilenDirek">Direk Kesit projesi üzerinde seçilen direk</param>
    ''' <param name="direk1">Projede oluşturulmuş direk bilgileri</param>
    ''' <remarks></remarks>
    Public Shared Function GetPotansYuk(ByVal SecilenDirek As ObjLib.DirekProp, ByVal direk1 As ObjLib.BlockInsert) As String
        ' A missing block returns the Bx string at once. That result leaves ScriptText untouched
        ' and lacks the GK-joined three-field form that the other paths return.
        If direk1 Is Nothing Then
            Return Localization.UiStrings.Bx
        End If
        Dim Genel As String = SecilenDirek.GenelDirekTipi
        ' The carrier type comes from the block's alT attribute, and its DefaultValue is converted
        ' implicitly to the direktasimatip enum before the tables below are chosen.
        Dim secilenTraversTip As ObjLib.direktasimatip = direk1.Attributes(Localization.UiStrings.alT).DefaultValue
        Dim potansTipi As Double = SecilenDirek.DirekPotansBoyu
        ' A potans length of 0 is read as 50, so an unset length takes the 50 rows. A length other
        ' than 50, 100, 150 or 200 matches no Case and leaves comp and bloktext at Bx.
        If potansTipi = 0 Then potansTipi = 50
        Dim Bolge As Integer = SecilenDirek.Bolge
        ' comp and bloktext start as Bx and change only when a Case matches. Any unmatched general
        ' type, carrier type, length or region returns Bx in those fields.
        Dim bloktext As String = Localization.UiStrings.Bx
        Dim comp As String = Localization.UiStrings.Bx
        ' Picks between the two yatay load tables below. With the True set here, the first table
        ' in each If is the one taken.
        Dim add_yatay_text As Boolean = True
        ' Branch for general type gI; gi is handled further down, and any other value returns the
        ' defaults.
        If Genel = Localization.UiStrings.gI Then
            ' YAD and KFU rows set comp and bloktext only. ScriptText is not assigned on these
            ' paths, so the third returned field is whatever ScriptText held before the call.
            Select Case secilenTraversTip
                Case direktasimatip.YAD, direktasimatip.KFU
                    Select Case potansTipi
                        ' Length 50 does not depend on region: one component and load text 40.
                        Case 50

                            comp = Localization.UiStrings.BkX
                            bloktext = "40"
                        Case 100

                            ' At length 100 only region 1 uses Bkx. All other regions, including
                            ' values outside 1 to 5, get BkY, and the load text is 69 either way.
                            If Bolge = 1 Then
                                comp = Localization.UiStrings.Bkx
                                bloktext = "69"
                            Else
                                comp = Localization.UiStrings.BkY
                                bloktext = "69"
                            End If
                        Case 150

                            ' Regions 1 and 2 share Bky, and any other region takes BkZ. The load
                            ' text is 98 in both cases.
                            If Bolge = 2 OrElse Bolge = 1 Then
                                comp = Localization.UiStrings.Bky
                                bloktext = "98"
                            Else
                                comp = Localization.UiStrings.BkZ
                                bloktext = "98"
                            End If
                        Case 200

                            ' Same split as length 150, using Bkz or BLA and load text 127.
                            If Bolge = 2 OrElse Bolge = 1 Then
                                comp = Localization.UiStrings.Bkz
                                bloktext = "127"
                            Else
                                comp = Localization.UiStrings.BLA
                                bloktext = "127"
                            End If
                    End Select
                ' KAY and KFK choose comp by length, then bloktext and ScriptText by region. A
                ' region outside 1 to 5 sets comp but leaves bloktext at Bx and ScriptText
                ' unchanged.
                Case direktasimatip.KAY, direktasimatip.KFK
                    Select Case potansTipi

                        ' Example: length 50 in region 3 gives comp BLa, load text 39 and
                        ' ScriptText BLC.
                        Case 50

                            comp = Localization.UiStrings.BLa
                            Select Case Bolge
                                Case 1
                                    bloktext = "15"

                                    ScriptText = Localization.UiStrings.BLB
                                Case 2
                                    bloktext = "28"

                                    ScriptText = Localization.UiStrings.BLb
                                Case 3
                                    bloktext = "39"

                                    ScriptText = Localization.UiStrings.BLC
                                ' Regions 4 and 5 share the largest row of each region table.
                                Case 4, 5
                                    bloktext = "62"

                                    ScriptText = Localization.UiStrings.BLc

                            End Select
                        ' Same region layout as length 50, with the BLD component and larger load
                        ' texts (43 to 168).
                        Case 100

                            comp = Localization.UiStrings.BLD
                            Select Case Bolge
                                Case 1
                                    bloktext = "43"

                                    ScriptText = Localization.UiStrings.BLd
                                Case 2
                                    bloktext = "77"

                                    ScriptText = Localization.UiStrings.BLE
                                Case 3
                                    bloktext = "109"

                                    ScriptText = Localization.UiStrings.BLe
                                Case 4, 5
                                    bloktext = "168"

                                    ScriptText = Localization.UiStrings.BLF

                            End Select
                        ' Lengths 150 and 200 share one table here, while the YAD/KFU tables give
                        ' them separate rows.
                        Case 150, 200

                            comp = Localization.UiStrings.BLf
                            Select Case Bolge
                                Case 1
                                    bloktext = "83"

                                    ScriptText = Localization.UiStrings.BLG
                                Case 2
                                    bloktext = "147"

                                    ScriptText = Localization.UiStrings.BLg
                                Case 3
                                    bloktext = "206"

                                    ScriptText = Localization.UiStrings.BLH
                                Case 4, 5
                                    bloktext = "314"

                                    ScriptText = Localization.UiStrings.BLh

                            End Select
                    End Select

                ' KAK has a table only for length 50. Any other length returns Bx immediately
                ' instead of the joined three-field result.
                Case direktasimatip.KAK
                    If potansTipi = 50 Then
                        comp = Localization.UiStrings.BLI
                        Select Case Bolge
                            Case 1
                                bloktext = "15"

                                ScriptText = Localization.UiStrings.BLi
                            Case 2
                                bloktext = "28"

                                ScriptText = Localization.UiStrings.BLJ
                            Case 3
                                bloktext = "39"

                                ScriptText = Localization.UiStrings.BLj
                            Case 4, 5
                                bloktext = "62"

                                ScriptText = Localization.UiStrings.BLK

                        End Select
                    Else
                        Return Localization.UiStrings.Bx
                    End If
            End Select

        ElseIf Genel = Localization.UiStrings.gi Then
            ''bu yatay travers
            Select Case secilenTraversTip
                ' Yatay travers, YAD/KFU: the first table depends only on length and has no 200
                ' row. Length 200 therefore keeps comp and bloktext at Bx. As in the gI branch,
                ' ScriptText is not set here.
                Case direktasimatip.YAD, direktasimatip.KFU
                    If add_yatay_text Then
                        Select Case potansTipi
                            Case 50

                                comp = Localization.UiStrings.BLk
                                bloktext = "55"
                            Case 100

                                comp = Localization.UiStrings.BLL
                                bloktext = "74"
                            Case 150

                                comp = Localization.UiStrings.BLl
                                bloktext = "94"
                        End Select
                    Else
                        ' Second YAD/KFU table: length 50 gives 129, and lengths 100 to 200 give
                        ' 176, with BLM only for region 3.
                        Select Case potansTipi
                            Case 50

                                comp = Localization.UiStrings.BLk
                                bloktext = "129"
                            Case 100, 150, 200
                                Select Case Bolge
                                    Case 1, 2
                                        comp = Localization.UiStrings.BLL
                                        bloktext = "176"
                                    Case 3
                                        comp = Localization.UiStrings.BLM
                                        bloktext = "176"
                                    Case 4, 5
                                        comp = Localization.UiStrings.BLL
                                        bloktext = "176"
                                End Select
                        End Select
                    End If
                ' KAY/KFK yatay: comp is fixed per length group (BLm for 50, BLP for 100 to 200),
                ' while the region picks bloktext and ScriptText.
                Case direktasimatip.KAY, direktasimatip.KFK
                    If add_yatay_text Then
                        Select Case potansTipi
                            Case 50

                                Select Case Bolge
                                    Case 1
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "8"

                                        ScriptText = Localization.UiStrings.BLN
                                    Case 2
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "18"

                                        ScriptText = Localization.UiStrings.BLn
                                    Case 3
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "23"

                                        ScriptText = Localization.UiStrings.BLO
                                    Case 4, 5
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "34"

                                        ScriptText = Localization.UiStrings.BLo

                                End Select
                            ' Example: length 150 in region 2 gives BLP, 33 and ScriptText BLQ,
                            ' the same as lengths 100 and 200.
                            Case 100, 150, 200

                                Select Case Bolge
                                    Case 1
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "15"

                                        ScriptText = Localization.UiStrings.BLp
                                    Case 2
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "33"

                                        ScriptText = Localization.UiStrings.BLQ
                                    Case 3
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "42"

                                        ScriptText = Localization.UiStrings.BLq
                                    Case 4, 5
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "63"

                                        ScriptText = Localization.UiStrings.BLR

                                End Select

                        End Select
                    Else
                        ' Second KAY/KFK table, with the same comp choices and larger load texts.
                        ' For example, regions 4 and 5 at length 50 give 47 instead of 34.
                        Select Case potansTipi
                            Case 50

                                Select Case Bolge
                                    Case 1
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "14"

                                        ScriptText = Localization.UiStrings.BLr
                                    Case 2
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "30"

                                        ScriptText = Localization.UiStrings.BLS
                                    Case 3
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "33"

                                        ScriptText = Localization.UiStrings.BLs
                                    Case 4, 5
                                        comp = Localization.UiStrings.BLm
                                        bloktext = "47"

                                        ScriptText = Localization.UiStrings.BLT

                                End Select

                            Case 100, 150, 200
                                Select Case Bolge
                                    Case 1
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "25"

                                        ScriptText = Localization.UiStrings.BLt
                                    Case 2
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "55"

                                        ScriptText = Localization.UiStrings.BLU
                                    Case 3
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "60"

                                        ScriptText = Localization.UiStrings.BLu
                                    Case 4, 5
                                        comp = Localization.UiStrings.BLP
                                        bloktext = "86"

                                        ScriptText = Localization.UiStrings.BLV
                                End Select
                        End Select
                    End If
                ' KAK yatay does not look at the potans length at all. Any length, even one that
                ' no other branch accepts, gets a row chosen by region alone.
                Case direktasimatip.KAK
                    If add_yatay_text Then
                        Select Case Bolge
                            Case 1
                                comp = Localization.UiStrings.BLv
                                bloktext = "8"

                                ScriptText = Localization.UiStrings.BLW
                            Case 2
                                comp = Localization.UiStrings.BLv
                                bloktext = "18"

                                ScriptText = Localization.UiStrings.BLw
                            Case 3
                                comp = Localization.UiStrings.BLv
                                bloktext = "23"

                                ScriptText = Localization.UiStrings.BLX
                            Case 4, 5
                                comp = Localization.UiStrings.BLv
                                bloktext = "34"

                                ScriptText = Localization.UiStrings.BLx

                        End Select
                    Else
                        ' Second KAK table; only region 3 switches comp to BLZ.
                        Select Case Bolge
                            Case 1
                                comp = Localization.UiStrings.BLv
                                bloktext = "14"

                                ScriptText = Localization.UiStrings.BLY
                            Case 2
                                comp = Localization.UiStrings.BLv
                                bloktext = "30"

                                ScriptText = Localization.UiStrings.BLy
                            Case 3
                                comp = Localization.UiStrings.BLZ
                                bloktext = "33"

                                ScriptText = Localization.UiStrings.BLz
                            Case 4, 5
                                comp = Localization.UiStrings.BLv
                                bloktext = "47"

                                ScriptText = Localization.UiStrings.BlA

                        End Select
                    End If
            End Select

        End If
        ' Result is comp, bloktext and ScriptText joined by GK, so callers can split on GK into
        ' three fields. ScriptText here is the shared field's current value, which an earlier call
        ' may have set.
        Return comp & Localization.UiStrings.GK & bloktext & Localization.UiStrings.GK & ScriptText
    End Function

    ''' <summary>
    ''' Builds crossarm text and insulator text for a pole and joins them with GK. Only general type
    ''' gI produces content; for any other value both parts stay at Bx.
    ''' </summary>
    Public Shared Function get_ag_tevzi_Travers_izolator(ByVal secilendirek As ObjLib.BlockInsert, ByVal genel As String, ByVal bolge As Integer, ByVal MesnetZincir As Integer, ByVal direk_aciklik As Double, ByVal direkTipi As String, ByVal tip As String, ByVal traversadedi As Integer, ByVal traversadediAster As Integer, ByVal kesitdetay1 As String, ByVal iletken As String, ByVal asterSay1 As Integer, ByVal devreadedi As Integer, ByVal acii As String, ByVal direktasimatip As ObjLib.direktasimatip, ByVal diregebagliAgiletkenler As List(Of String)) As String
        Dim traversText As String = Localization.UiStrings.Bx
        Dim izolatorText As String = Localization.UiStrings.Bx
        If genel = Localization.UiStrings.gI Then
            ' The double-circuit, aster and potans flags, the potans length 50 and the pole angle
            ' 180 are fixed here rather than taken from the arguments. The crossarm helpers
            ' therefore receive these same values on every call.
            Dim ciftDevre As Boolean = False
            Dim asterVar As Boolean = False
            Dim potansVar As Boolean = True
            Dim potansBoyu As Integer = 50
            Dim direkAcisi As Integer = 180
            ' YAD and KFU go to the tasiyici helper. Every other carrier type goes to the nihayet
            ' helper, which also receives the aster crossarm count.
            If direktasimatip = ObjLib.direktasimatip.YAD Or direktasimatip = ObjLib.direktasimatip.KFU Then
                traversText &= Get_AG_Travers_tasiyici(genel, tip, ciftDevre, asterVar, direktasimatip, potansVar, bolge, potansBoyu, direk_aciklik, direkAcisi, traversadedi, direkTipi)
            Else
                traversText &= Get_AG_Travers_Nihayet(genel, tip, ciftDevre, asterVar, direktasimatip, potansVar, bolge, potansBoyu, direk_aciklik, direkAcisi, traversadedi, direkTipi, traversadediAster)
            End If
            ' The unit-price book is read late-bound through CallByName on property DD. Unless the
            ' value equals Ck, getAgIzolator is used; otherwise the second izolator routine is
            ' used. A missing DD member fails at run time.
            If CallByName(classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.DD, CallType.Get) <> Localization.UiStrings.Ck Then
                izolatorText &= getAgIzolator(secilendirek, tip, diregebagliAgiletkenler, direktasimatip)
            Else
                izolatorText &= getAgIzolator_2025(secilendirek, tip, diregebagliAgiletkenler, direktasimatip)
            End If
        End If
        ' Always returns two GK-separated fields, even when both are still Bx.
        Return traversText & Localization.UiStrings.GK & izolatorText
    End Function

    ''' <summary>
    ''' Returns insulator quantity text for the gi general type by joining UiStrings pieces with
    ''' counts scaled from the phase count. Any other general type returns Bx.
    ''' </summary>
    Public Shared Function GetizolatorTipi(ByVal GenelTip As String, ByVal tip As String, ByVal izolator As ObjLib.izolatormesnetgergitip, ByVal kesitdetay As String, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal sira As Integer, ByVal direk_acisi As Double, ByVal solmalzeme As Integer, ByVal sagmalzeme As Integer, ByVal potansvar As Boolean) As String
        Dim sonuc As String = Localization.UiStrings.Bx
        ' An undefined insulator type is handled as a single support (TekMesnet).
        If izolator = izolatormesnetgergitip.Tanimsiz Then
            izolator = izolatormesnetgergitip.TekMesnet
        End If
        ' Phase count is the number of '|' separators, because Split yields one more part than
        ' there are separators. For example, "A|B|C|" gives 4 parts and fazSayisi 3. A Nothing
        ' kesitdetay throws here.
        Dim fazSayisi As Integer = kesitdetay.Split("|"c).Count() - 1
        ' A string with no separator, including an empty one, gives 0 and falls back to 3 phases.
        If fazSayisi = 0 Then
            fazSayisi = 3
        End If
        Dim jamperAtlama = classplanlama.OgJamperAtlama
        Dim solMalzemeVar As Boolean = False
        ' Only the exact value 1 marks left material as present; 0, 2 and negative values all
        ' count as absent.
        If solmalzeme = 1 Then
            solMalzemeVar = True
        End If
        ' Only gi has cases here; any other GenelTip leaves sonuc at Bx.
        Select Case GenelTip
            Case Localization.UiStrings.gi
                Select Case izolator
                    ' Mesnet types use fazSayisi for both counts and double it for CiftMesnet.
                    ' With 3 phases the counts are 3 and 3, or 6 and 6.
                    Case izolatormesnetgergitip.TekMesnet
                        sonuc = sonuc & Localization.UiStrings.Bjj & fazSayisi & Localization.UiStrings.Bla & fazSayisi & Localization.UiStrings.BlB
                    Case izolatormesnetgergitip.CiftMesnet
                        sonuc = sonuc & Localization.UiStrings.Bjj & 2 * fazSayisi & Localization.UiStrings.Bla & 2 * fazSayisi & Localization.UiStrings.BlB
                    ' Without left material, the first count is 3 times fazSayisi when kesitdetay
                    ' contains he, otherwise 4 times. With left material it is fazSayisi alone,
                    ' and the second count is always fazSayisi.
                    Case izolatormesnetgergitip.TekDurdurucu
                        If Not solMalzemeVar Then
                            If kesitdetay.Contains(Localization.UiStrings.he) Then
                                sonuc = sonuc & Localization.UiStrings.Bjj & 3 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.BlC
                            Else
                                sonuc = sonuc & Localization.UiStrings.Bjj & 4 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.BlC
                            End If
                        Else
                            sonuc = sonuc & Localization.UiStrings.Bjj & fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.BlC
                        End If
                    ' CiftDurdurucu doubles each multiplier and uses the Bld suffix. With 3
                    ' phases, no he and no left material, the counts are 24 and 3.
                    Case izolatormesnetgergitip.CiftDurdurucu
                        If Not solMalzemeVar Then
                            If kesitdetay.Contains(Localization.UiStrings.he) Then
                                sonuc = sonuc & Localization.UiStrings.Bjj & 6 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.Bld
                            Else
                                sonuc = sonuc & Localization.UiStrings.Bjj & 8 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.Bld
                            End If
                        Else
                            sonuc = sonuc & Localization.UiStrings.Bjj & 2 * fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.Bld
                        End If
                    ' Gergi text tests hE before he, so a kesitdetay containing both gets the hE
                    ' wording. The Blc/BlF pair is used when neither is present.
                    Case izolatormesnetgergitip.TekGergi
                        Select Case direk_fonksiyonu
                            ' The KAK arm builds exactly the same text as the Case Else arm below.
                            Case direktasimatip.KAK
                                If Not solMalzemeVar Then
                                    If kesitdetay.Contains(Localization.UiStrings.hE) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 3 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.BlE
                                    ElseIf kesitdetay.Contains(Localization.UiStrings.he) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 3 * fazSayisi & Localization.UiStrings.Ble & fazSayisi & Localization.UiStrings.BlE
                                    Else
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 4 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.BlF
                                    End If
                                Else
                                    sonuc = sonuc & Localization.UiStrings.Bjj & fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.BlF
                                End If
                            Case Else
                                If Not solMalzemeVar Then
                                    If kesitdetay.Contains(Localization.UiStrings.hE) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 3 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.BlE
                                    ElseIf kesitdetay.Contains(Localization.UiStrings.he) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 3 * fazSayisi & Localization.UiStrings.Ble & fazSayisi & Localization.UiStrings.BlE
                                    Else
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 4 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.BlF
                                    End If
                                Else
                                    sonuc = sonuc & Localization.UiStrings.Bjj & fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.BlF
                                End If
                        End Select
                    ' CiftGergi follows TekGergi with every multiplier doubled (6 and 8, or 2 with
                    ' left material) and the Blf suffix in every arm.
                    Case izolatormesnetgergitip.CiftGergi
                        Select Case direk_fonksiyonu
                            ' As with TekGergi, the KAK arm matches the Case Else arm text for
                            ' text.
                            Case direktasimatip.KAK
                                If Not solMalzemeVar Then
                                    If kesitdetay.Contains(Localization.UiStrings.hE) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 6 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.Blf
                                    ElseIf kesitdetay.Contains(Localization.UiStrings.he) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 6 * fazSayisi & Localization.UiStrings.Ble & fazSayisi & Localization.UiStrings.Blf
                                    Else
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 8 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.Blf
                                    End If
                                Else
                                    sonuc = sonuc & Localization.UiStrings.Bjj & 2 * fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.Blf
                                End If
                            Case Else
                                If Not solMalzemeVar Then
                                    If kesitdetay.Contains(Localization.UiStrings.hE) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 6 * fazSayisi & Localization.UiStrings.Blb & fazSayisi & Localization.UiStrings.Blf
                                    ElseIf kesitdetay.Contains(Localization.UiStrings.he) Then
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 6 * fazSayisi & Localization.UiStrings.Ble & fazSayisi & Localization.UiStrings.Blf
                                    Else
                                        sonuc = sonuc & Localization.UiStrings.Bjj & 8 * fazSayisi & Localization.UiStrings.Blc & fazSayisi & Localization.UiStrings.Blf
                                    End If
                                Else
                                    sonuc = sonuc & Localization.UiStrings.Bjj & 2 * fazSayisi & Localization.UiStrings.BlD & fazSayisi & Localization.UiStrings.Blf
                                End If
                        End Select
                End Select
        End Select
        ' sonuc starts at Bx and gets at most one piece appended, so the result is Bx alone when
        ' no case matched.
        Return sonuc
    End Function

#End Region
End Class
End Namespace
