' Imports a line-oriented text file of "key = value" records into the active document, then fits
' pole heights to the route's elevation profile. setcad_bpro_ac reads every line once, decoded
' with Windows code page 1254, and then makes five separate passes over that list: obstacle-point
' triples, scale ratios for the profile view, per-record project-type and template lookups, Direk
' entities built from those lookups, and finally points and obstacles. The ratio pass must come
' before the Direk pass because each Direk's X is multiplied by dJpoint. The lookup pass must also
' come before it because Direk records resolve their types by ID. After the import, the active
' route gets an elevation-point array, automatic elevation and traverse ID ordering, and each
' Direk's Y is taken from where a vertical line at its X crosses that profile. Option Compare Text
' makes every string =, <> and Select Case here case-insensitive, while String.Contains stays
' ordinal and case-sensitive.
Option Compare Text

Imports ObjLib
Imports ProjectText
Imports DotNetCoords

Namespace EnhProfil


    Partial Public Class EnhProfil

        ''' <summary>
        ''' Every record line read by index must contain "=", because Split("="c)(1) throws
        ''' IndexOutOfRangeException otherwise. A record whose expected follow-up lines run past the
        ''' last line makes Lines.Item throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub setcad_bpro_ac(ByVal PATH1 As String)

            ' When the path does not exist, every import pass is skipped, but the profile fitting
            ' after End If still runs on whatever the document already holds.
            If System.IO.File.Exists(PATH1) = True Then

                Komutlariaktiveet()

                ' When the document has no route yet, a single route with an empty point-ID list
                ' is created so that Guzergahlar(0) has an element to index.
                If AppSession.ActiveDoc1.Guzergahlar.Count = 0 Then
                    AppSession.ActiveDoc1.Guzergahlar.Clear()
                    Dim kt1 As New MapGuzergah
                    AppSession.ActiveDoc1.Guzergahlar.Add(kt1)
                    AppSession.ActiveDoc1.Guzergahlar(0).myPtIDs = New List(Of Integer)
                End If

                Dim act_guzer = AppSession.ActiveDoc1.Guzergahlar(0)

                ' Engeller_Coll gets one string per obstacle-point record: its ID, PT1 and PT2
                ' joined by IdSeparator. The obstacle pass splits these entries back apart to
                ' match body lines.
                Dim Noktalar_Coll As New Collection
                Dim Engeller_Coll As New Collection

                Dim Lines As New List(Of String)
                ' The whole file is read into memory before any parsing, so the later passes can
                ' move forward by index freely, and the stream is closed before parsing starts.
                Dim FS As New System.IO.FileStream(PATH1, System.IO.FileMode.Open)

                Dim sread As New System.IO.StreamReader(FS, System.Text.Encoding.GetEncoding(1254))

                ' Peek returns -1 at end of stream, so the loop stops after the last line;
                ' ReadLine strips the line terminators.
                Do While sread.Peek >= 0
                    Lines.Add(sread.ReadLine())
                Loop
                FS.Close()
                sread.Close()


                ' First pass: a line whose first three characters equal NOK starts a three-line
                ' record, with the ID on that line, PT1 on the next and PT2 on the one after. The
                ' counter is advanced past the two consumed lines, and because VB lets a For body
                ' change its counter, Next resumes after the record.
                For k22 As Integer = 0 To Lines.Count - 1

                    Dim str2 As String = Lines.Item(k22)

                    ' Left returns the whole string when it is shorter than the count, and under
                    ' Option Compare Text the comparison ignores case. Only lines matching both
                    ' the two- and three-character prefixes are treated as records here.
                    If Left(str2, 2).ToUpper = TextResources.NO Then
                        If Left(str2, 3).ToUpper = TextResources.NOK Then

                            Dim ID1 As String = str2.Split("="c)(1).Trim
                            k22 += 1
                            str2 = Lines.Item(k22)
                            Dim PT1 As String = str2.Split("="c)(1).Trim
                            k22 += 1
                            str2 = Lines.Item(k22)
                            Dim PT2 As String = str2.Split("="c)(1).Trim
                            Engeller_Coll.Add(ID1 & TextResources.IdSeparator & PT1 & TextResources.IdSeparator & PT2, , , )

                        End If

                    End If

                Next


                ' Second pass: sets the profile view's horizontal and vertical scale factors from
                ' ratio lines; when a ratio appears more than once, the last occurrence wins.
                For k2 As Integer = 0 To Lines.Count - 1

                    Dim str2 As String = Lines.Item(k2)


                    ' The RATIO_H exclusion keeps the vertical-ratio line out of this branch,
                    ' which matters whenever RATIO_H contains RATIO_ as a substring.
                    If str2.Contains(TextResources.RATIO_) AndAlso Not str2.Contains(TextResources.RATIO_H) Then

                        Dim rv1 As String = str2.Split("="c)(1).Trim

                        ' The factor is 1000 divided by the ratio: a ratio of 500 gives dJpoint 2,
                        ' and 2000 gives 0.5. A ratio of 0 gives Infinity rather than an exception
                        ' because / is floating-point division, and CDbl parses with the current
                        ' culture.
                        AppSession.ActiveMainform1.ProfilView.dJpoint = 1 / CDbl(rv1) * 1000

                    End If

                    If str2.Contains(TextResources.RATIO_H) Then
                        Dim rv1 As String = str2.Split("="c)(1).Trim
                        ' Same conversion for the vertical factor: a ratio of 100 gives Hpoint 10.
                        AppSession.ActiveMainform1.ProfilView.Hpoint = 1 / CDbl(rv1) * 1000

                    End If
                Next

                ' Both lookups are keyed by the record ID from the KOT line. Collection keys
                ' compare case-insensitively, and adding the same ID twice throws
                ' ArgumentException.
                Dim TipProjeCol1 As New Collection
                Dim SablonColl1 As New Collection
                For k2 As Integer = 0 To Lines.Count - 1
                    Dim str2 As String = Lines.Item(k2)


                    ' Third pass: a line whose first twelve characters equal KOT and that contains
                    ' Nokta opens a record whose attribute lines run until the next line
                    ' containing Nokta.
                    If Left(str2, 12).ToUpper = TextResources.KOT AndAlso str2.Contains(TextResources.Nokta) Then

                        Dim isID As String = str2.Split("="c)(1).Trim

                        Dim TipProje As String = TextResources.EMPTY_ 'Hat Çeşidi
                        Dim SablonEgrisi As String = TextResources.EMPTY_ 'Şablon Eğrisi
                        Dim Zemin As String = TextResources.EMPTY_
                        Dim HattinAltindakiIletkenSayisi As Integer = 0
                        Dim HatAdd As Double = 0

                        ' Body lines are uppercased before Contains, which is ordinal, so an
                        ' attribute key with lowercase letters cannot match in this loop.
                        For sx As Integer = k2 + 1 To Lines.Count - 1

                            str2 = Lines.Item(sx).ToUpper

                            If str2.Contains(TextResources.Nokta) Then
                                ' Setting k2 to sx - 1 makes the outer Next land exactly on the
                                ' next header line, so that line is examined as a record start
                                ' rather than skipped.
                                k2 = sx - 1
                                Exit For
                            End If

                            If str2.Contains(TextResources.HAT_TIP) Then

                                TipProje = str2.Split("="c)(1).Trim
                            End If


                            If str2.Contains(TextResources.AR_SEKLI) Then
                                Dim ardeger As String = str2.Split("="c)(1).Trim

                            End If

                            If str2.Contains(TextResources.SABLON_EGRISI) Then
                                SablonEgrisi = str2.Split("="c)(1).Trim
                            End If

                            If str2.Contains(TextResources.Zemin_) Then

                                Zemin = str2.Split("="c)(1).Trim

                            End If
                            If str2.Contains(TextResources.HAT_ALTI_ILETKEN_SAYISI) Then
                                HattinAltindakiIletkenSayisi = CInt(str2.Split("="c)(1).Trim)
                            End If
                            If str2.Contains(TextResources.HAT_ROTASYON) Then
                                Dim HatRotasyon = CDbl(str2.Split("="c)(1).Trim)
                            End If
                            If str2.Contains(TextResources.HAT_SAPMASI) Then
                                Dim HatSapmasi As String = str2.Split("="c)(1).Trim
                            End If
                            If str2.Contains(TextResources.HAT_ARTALMASI) Then
                                HatAdd = CDbl(str2.Split("="c)(1).Trim)
                            End If

                            ' Keeping k2 in step with sx means that when the inner loop runs to
                            ' the end of the list, the outer loop also ends instead of re-scanning
                            ' those body lines.
                            k2 = sx

                        Next

                        Dim ff As String = TextResources.EMPTY_


                        ' Maps line type, template curve and ground to an EnhTipProje name. For
                        ' example, ARM with template ROC on SAGLAM_ZEMIN gives MBoru, while ARM
                        ' with another template on other ground gives LBoru_MBoru_Takviye. BOM
                        ' without ROC, and the NOR, Conv and DIGER_HAT types, leave ff empty.
                        Select Case TipProje

                            Case TextResources.ARM

                                If SablonEgrisi = TextResources.ROC Then
                                    If Zemin = TextResources.SAGLAM_ZEMIN Then
                                        ff = EnhTipProje.MBoru.ToString
                                    Else
                                        ff = EnhTipProje.MBoru_Takviye.ToString
                                    End If
                                ElseIf Zemin = TextResources.SAGLAM_ZEMIN Then
                                    ff = EnhTipProje.LBoru_MBoru.ToString
                                Else
                                    ff = EnhTipProje.LBoru_MBoru_Takviye.ToString
                                End If

                            Case TextResources.BOM

                                If SablonEgrisi = TextResources.ROC Then
                                    If Zemin = TextResources.SAGLAM_ZEMIN Then
                                        ff = EnhTipProje.Bom.ToString
                                    Else
                                        ff = EnhTipProje.Bom_Takviye.ToString
                                    End If
                                End If

                            Case TextResources.NOR

                            Case TextResources.Conv

                            Case TextResources.DIGER_HAT

                        End Select



                        ' Only names present in enhTipProjeCollection are recorded, so a record
                        ' with an empty or unknown ff gets no entry, and a Direk that later
                        ' references its ID fails on the lookup.
                        If enhTipProjeCollection.Contains(ff) Then
                            TipProjeCol1.Add(enhTipProjeCollection.Item(ff), isID.ToString, , )

                        End If



                        ' The template key is conductor count, KEY_SEP1, conductor kind name,
                        ' KEY_SEP2, HatAdd and KEY_END. With 3 conductors, type ARM and HatAdd
                        ' 1.5, this is "3" & KEY_SEP1 & "Arm_Roc" & KEY_SEP2 & "1.5" & KEY_END.
                        ' The Double is turned into text with the current culture, so its decimal
                        ' separator must match the keys in enhSablonCollection.
                        Dim gg As String = TextResources.EMPTY_
                        Select Case TipProje
                            Case TextResources.ARM

                                gg = HattinAltindakiIletkenSayisi & TextResources.KEY_SEP1 & iletkentip.Arm_Roc.ToString & TextResources.KEY_SEP2 & HatAdd & TextResources.KEY_END

                            Case TextResources.BOM

                                gg = HattinAltindakiIletkenSayisi & TextResources.KEY_SEP1 & iletkentip.bom_ROC.ToString & TextResources.KEY_SEP2 & HatAdd & TextResources.KEY_END

                            Case TextResources.NOR

                                gg = HattinAltindakiIletkenSayisi & TextResources.KEY_SEP1 & iletkentip.Nor_Roc.ToString & TextResources.KEY_SEP2 & HatAdd & TextResources.KEY_END

                            Case TextResources.Conv

                                gg = HattinAltindakiIletkenSayisi & TextResources.KEY_SEP1 & iletkentip.Conv_ROC.ToString & TextResources.KEY_SEP2 & HatAdd & TextResources.KEY_END

                            Case TextResources.DIGER_HAT

                                gg = HattinAltindakiIletkenSayisi & TextResources.KEY_SEP1 & iletkentip.Diger.ToString & TextResources.KEY_SEP2 & HatAdd & TextResources.KEY_END

                        End Select


                        ' As with project types, an ID with no matching template gets no entry
                        ' here.
                        If enhSablonCollection.Contains(gg) Then
                            SablonColl1.Add(enhSablonCollection.Item(gg), isID.ToString, , )
                        End If


                    End If


                Next


                ' Fourth pass: each line whose first six characters equal Dir and that contains
                ' Traver starts a Direk record whose body runs until the next line containing
                ' Traver.
                For t3 As Integer = 0 To Lines.Count - 1


                    Dim str3 As String = Lines.Item(t3)


                    ' The header test runs on the line as read, while the body lines below are
                    ' uppercased before their Contains checks.
                    If Left(str3, 6).ToUpper = TextResources.Dir AndAlso str3.Contains(TextResources.Traver) Then

                        Dim Direk_ As New Direk()
                        For sy As Integer = t3 + 1 To Lines.Count - 1
                            str3 = Lines.Item(sy).ToUpper

                            ' Same resume logic as the KOT pass: the outer loop continues at this
                            ' next header line.
                            If str3.Contains(TextResources.Traver) Then

                                t3 = sy - 1

                                Exit For
                            End If

                            If str3.Contains(TextResources.ISLEM_NO) Then
                                Dim isID As String = str3.Split("="c)(1).Trim
                                ' ISLEM_NO links the Direk to the KOT record with the same ID.
                                ' Collection.Item with a missing key throws ArgumentException, so
                                ' every referenced ID must have received both a project type and a
                                ' template in the previous pass.
                                Direk_.TipProje = TipProjeCol1.Item(isID)
                                Direk_.SablonEgrisi = SablonColl1.Item(isID)
                            End If


                            ' Materials not matched by any branch fall back to merkezi_dip_beton.
                            If str3.Contains(TextResources.Direktasiyici_Materiali) Then
                                Dim pcc As String = str3.Split("="c)(1).Trim
                                If pcc = TextResources.ahsap Then

                                    Direk_.Direktasiyicitip = direktasimatip.ahsap
                                ElseIf pcc = TextResources.Trafo_Dikme Then

                                    Direk_.Direktasiyicitip = direktasimatip.trafo_dikme
                                ElseIf pcc = TextResources.Demir_Kafes Then

                                    Direk_.Direktasiyicitip = direktasimatip.demirkafes
                                ElseIf pcc = TextResources.Kutle_Beton Then

                                    Direk_.Direktasiyicitip = direktasimatip.kutle_beton
                                ElseIf pcc = TextResources.Merkezi_Dip_Beton Then

                                    Direk_.Direktasiyicitip = direktasimatip.merkezi_dip_beton
                                Else
                                    Direk_.Direktasiyicitip = direktasimatip.merkezi_dip_beton
                                End If

                            End If
                            If str3.Contains(TextResources.PT1_) Then

                                ' The file position is scaled into profile units with dJpoint from
                                ' the ratio pass: a value of 120 with dJpoint 2 gives X = 240. The
                                ' string operand is converted to Double implicitly, and Y is
                                ' filled in later from the profile.
                                Direk_.StartPt.X = str3.Split("="c)(1).Trim * AppSession.ActiveMainform1.ProfilView.dJpoint
                            End If

                            If str3.Contains(TextResources.Direk_Tesis_Durumu) Then
                                Dim pcc As String = str3.Split("="c)(1).Trim
                                If pcc = TextResources.MEVCUT Then
                                    Direk_.Direk_Tesis_Durumu = HesaplaTipi.Mevcut
                                Else
                                    Direk_.Direk_Tesis_Durumu = HesaplaTipi.Mevcut
                                End If


                            End If
                            ' Any value other than DEGIL marks the pole as sectioned; DEGIL leaves
                            ' Seksiyoner as the new Direk had it.
                            If str3.Contains(TextResources.HAT_SEKSIYONERLI_FLAG) Then
                                Dim pcc As String = str3.Split("="c)(1).Trim
                                If pcc = TextResources.DEGIL Then

                                Else
                                    Direk_.Seksiyoner = True
                                End If
                            End If

                            ' Only NORMAL_ZEMIN yields NormalZemin; every other value, including
                            ' an empty one, yields UygunsuzZemin.
                            If str3.Contains(TextResources.DIREK_TEMEL_ZEMIN_TIP) Then

                                Dim pcc As String = str3.Split("="c)(1).Trim
                                If pcc = TextResources.NORMAL_ZEMIN Then
                                    Direk_.TemelZeminTip = enhZeminTip.NormalZemin
                                Else
                                    Direk_.TemelZeminTip = enhZeminTip.UygunsuzZemin
                                End If

                            End If

                            If str3.Contains(TextResources.DIREK_BOYU) Then
                                Dim pcc As Double = CDbl(str3.Split("="c)(1).Trim)
                                ' The stored height adds 2.2 to the file value and truncates with
                                ' Int, so 9.5 becomes Int(11.7) = 11.
                                Direk_.DirekBoyu = Int(pcc + 2.2)
                            End If

                            ' The two reinforcement arrangements also upgrade the project type:
                            ' MBoru becomes MBoru_Takviye and LBoru_MBoru becomes
                            ' LBoru_MBoru_Takviye. The check reads the TipProje set from ISLEM_NO,
                            ' so the result depends on that line coming earlier in the same
                            ' record.
                            If str3.Contains(TextResources.TraversTertip) Then
                                Dim pcc As String = str3.Split("="c)(1).Trim

                                If pcc = TextResources.___Takviye_Traversler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.takviye_traverler_

                                    If Direk_.TipProje.Tip = EnhTipProje.MBoru Then
                                        Dim ff As String = EnhTipProje.MBoru_Takviye.ToString
                                        Direk_.TipProje = enhTipProjeCollection.Item(ff)
                                    End If
                                    ' After the first upgrade, Tip is MBoru_Takviye, so this
                                    ' second test cannot also fire for the same pole.
                                    If Direk_.TipProje.Tip = EnhTipProje.LBoru_MBoru Then
                                        Dim ff As String = EnhTipProje.LBoru_MBoru_Takviye.ToString
                                        Direk_.TipProje = enhTipProjeCollection.Item(ff)

                                    End If


                                ElseIf pcc = TextResources.Dikey_Kısa_Ortalama_Traversler Then
                                    Direk_.TraversTertipTipi = TraversTertipTip.dikey_kısa_ortalama_traverslerle_takviye_edilmiş_direkler
                                ElseIf pcc = TextResources.Band_Traversler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.band_traverslerle_takviye_edilmiş_çelik_borudan_direkler
                                ElseIf pcc = TextResources.Kısa_Traversler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.kısa_traversler_ile_takviye_edilmiş_çelik_borudan_direkler
                                ElseIf pcc = TextResources.Uzun_Traversler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.uzun_traversler_ile_takviye_edilmiş_çelik_borudan_direkler
                                ElseIf pcc = TextResources.Konsol_Takviye_Edilmiş_Direkler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.konsol_takviye_edilmiş_direkler
                                ElseIf pcc = TextResources.Diger_Traversler Then

                                    Direk_.TraversTertipTipi = TraversTertipTip.diger_traversler
                                ElseIf pcc = TextResources.Takviye_Traversler Then
                                    Direk_.TraversTertipTipi = TraversTertipTip.takviye_traversler
                                    If Direk_.TipProje.Tip = EnhTipProje.MBoru Then
                                        Dim ff As String = EnhTipProje.MBoru_Takviye.ToString
                                        Direk_.TipProje = enhTipProjeCollection.Item(ff)
                                    End If
                                    If Direk_.TipProje.Tip = EnhTipProje.LBoru_MBoru Then
                                        Dim ff As String = EnhTipProje.LBoru_MBoru_Takviye.ToString
                                        Direk_.TipProje = enhTipProjeCollection.Item(ff)

                                    End If

                                End If

                            End If

                            t3 = sy

                        Next

                        ' Each Direk gets a new ID from GetGlID and copies layer, colour, line
                        ' type, line-type scale and line weight from the active route, so
                        ' ActiveGuzergah must be set before the import.
                        Direk_.ID = AppSession.GetGlID()

                        Direk_.Type = EntityType.ENH_Direk

                        Direk_.TextObj.TextStyle = AppSession.ActiveDoc1.TextStyles.Normal

                        Direk_._Layer = AppSession.ActiveDoc1.ActiveGuzergah._Layer


                        Direk_._Color = AppSession.ActiveDoc1.ActiveGuzergah._Color


                        Direk_.MyLineType = AppSession.ActiveDoc1.ActiveGuzergah.MyLineType


                        Direk_._LineTypeScale = AppSession.ActiveDoc1.ActiveGuzergah._LineTypeScale


                        Direk_._LineWeight = AppSession.ActiveDoc1.ActiveGuzergah._LineWeight


                        Direk_.regen()

                        Direk_.BBoxupdate()
                        Dim gch As New System.Runtime.InteropServices.GCHandle
                        ' GCHandle.Alloc creates a normal handle that keeps the Direk reachable
                        ' for the garbage collector, and ToIntPtr gives an IntPtr that
                        ' GCHandle.FromIntPtr can turn back into the object. That IntPtr is stored
                        ' on the Direk and is added to the layer's entity list only when the ID is
                        ' positive. Clearing gch afterwards only resets the local structure; the
                        ' handle stays allocated.
                        gch = Runtime.InteropServices.GCHandle.Alloc(Direk_)
                        Direk_.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(gch)
                        If Direk_.ID > 0 Then
                            Direk_._Layer.CollectionEntities.Add(Runtime.InteropServices.GCHandle.ToIntPtr(gch))

                        End If
                        gch = Nothing


                    End If

                Next


                ' The per-ID lookups are no longer needed once all Direk records are built.
                TipProjeCol1 = Nothing
                SablonColl1 = Nothing


                ' Fifth pass: dispatches on the first two characters of each line to read points,
                ' Hsan records and obstacles, and each case advances t2 over the lines it
                ' consumes.
                For t2 As Integer = 0 To Lines.Count - 1

                    Dim str2 As String = Lines.Item(t2)
                    Select Case Left(str2, 2).ToUpper
                        Case TextResources.NOKTA_KOD

                            '************************** Nokta Oku ***************************************

                            If str2.Contains(TextResources.Noktalari_Kullanim_Disi) = False Then

                                ' Point records flagged with Noktalari_Kullanim_Disi are skipped.
                                ' Otherwise the first two lines after the header are passed over,
                                ' the third holds X, the fourth Y and the fifth the type code.
                                Dim pt1 As New MapNokta

                                t2 += 1
                                str2 = Lines.Item(t2)
                                t2 += 1
                                str2 = Lines.Item(t2)
                                t2 += 1
                                str2 = Lines.Item(t2)

                                Dim ConX As Double = str2.Split("="c)(1).Trim
                                t2 += 1
                                str2 = Lines.Item(t2)

                                Dim ConY As Double = str2.Split("="c)(1).Trim
                                Dim FalseEastingGauss As Double = 4.00878E-05
                                Dim FalseNorthingGauss As Double = 3.010984668
                                Dim central_meridan As Double = 0.9996
                                Dim latlong As Object

                                Dim Zone As Integer = 35


                                ' DotNetCoords converts the pair, taken as a UTM easting and
                                ' northing in longitude zone 35 and latitude band S, to latitude
                                ' and longitude.
                                latlong = New UTMRef(Zone, "S"c, ConX, ConY).ToLatLng()


                                Dim Lng As Double = latlong.Lng * central_meridan + FalseEastingGauss
                                Dim Lat As Double = latlong.Lat * central_meridan + FalseNorthingGauss

                                t2 += 1
                                str2 = Lines.Item(t2)

                                Dim rv As String = str2.Split("="c)(1).Trim


                                ' Type codes are matched as text after trimming, so "0" matches
                                ' but "00" does not. Codes 0 and 3 both give KirikAciliBaglanti,
                                ' and any other code leaves Tip as constructed.
                                If rv = CStr(0) Then
                                    pt1.Tip = PointKind.KirikAciliBaglanti

                                ElseIf rv = CStr(1) Then
                                    pt1.Tip = PointKind.KirikAciliYatayBaglanti

                                ElseIf rv = CStr(2) Then
                                    pt1.Tip = PointKind.DirekBorduIletkenBaglantilari

                                ElseIf rv = CStr(3) Then
                                    pt1.Tip = PointKind.KirikAciliBaglanti

                                ElseIf rv = CStr(4) Then
                                    pt1.Tip = PointKind.AyrikUclarınımekanikOlarakBaglandigiPenceresiz
                                ElseIf rv = CStr(5) Then
                                    pt1.Tip = PointKind.AyrikUclarınımekanikOlarakBaglandigiPencereli

                                End If

                                ' The key passed is str2, which at this point holds the type-code
                                ' line.
                                AppSession.ActiveDoc1.Noktalar.Add(str2, pt1)

                            End If


                        ' Hsan records span three lines (label, h, point ID), and t2 is advanced
                        ' over the two follow-up lines so they are not dispatched again.
                        Case TextResources.Hsan


                            Dim lbl As String = str2.Split("="c)(1).Trim
                            t2 += 1
                            str2 = Lines.Item(t2)

                            Dim h As String = str2.Split("="c)(1).Trim
                            t2 += 1
                            str2 = Lines.Item(t2)

                            Dim NoktaID As String = str2.Split("="c)(1).Trim

                        Case TextResources.NO

                            ' NOK lines share the NO prefix, so they are excluded here, having
                            ' been read in the first pass. And does not short-circuit, so both
                            ' tests are evaluated.
                            If Left(str2, 3).ToUpper <> TextResources.NOK And str2.Contains(TextResources.Nokta) Then

                                '************************** Engel Oku ***************************************

                                Dim Engel_ As New MapEngel
                                ' The header holds the obstacle ID, followed by a terrain-symbol
                                ' code line, a label line and an h line.
                                Engel_.ID = CInt(str2.Split("="c)(1).Trim)

                                t2 += 1
                                str2 = Lines.Item(t2)
                                Dim rv As String = str2.Split("="c)(1).Trim

                                ' Several codes map to the same symbol; for example, 3, 4, 30 and
                                ' 38 all give Kayalik. Codes without an assigning branch keep the
                                ' Type the MapEngel constructor gives.
                                If rv = CStr(1) Then
                                    Engel_.Type = ZeminSembolTip.Direnk
                                ElseIf rv = CStr(2) Then
                                    Engel_.Type = ZeminSembolTip.Govde
                                ElseIf rv = CStr(3) Then
                                    Engel_.Type = ZeminSembolTip.Kayalik
                                ElseIf rv = CStr(4) Then
                                    Engel_.Type = ZeminSembolTip.Kayalik
                                ElseIf rv = CStr(5) Then
                                    Engel_.Type = ZeminSembolTip.Do_al
                                ElseIf rv = CStr(6) Then
                                    Engel_.Type = ZeminSembolTip.Do_al
                                ElseIf rv = CStr(7) Then
                                    Engel_.Type = ZeminSembolTip.Bitki_rtusu
                                ElseIf rv = CStr(8) Then
                                    Engel_.Type = ZeminSembolTip.Da
                                ElseIf rv = CStr(9) Then
                                    Engel_.Type = ZeminSembolTip.Da
                                ElseIf rv = CStr(10) Then
                                    Engel_.Type = ZeminSembolTip.Sulak
                                ElseIf rv = CStr(11) Then
                                    Engel_.Type = ZeminSembolTip.EnliBoruHatti
                                ElseIf rv = CStr(12) Then
                                    Engel_.Type = ZeminSembolTip.Ormali
                                ElseIf rv = CStr(13) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(14) Then
                                    Engel_.Type = ZeminSembolTip.Kaya_Bitki_Örtüsü
                                ElseIf rv = CStr(15) Then
                                    Engel_.Type = ZeminSembolTip.Kumlu
                                ElseIf rv = CStr(16) Then
                                    Engel_.Type = ZeminSembolTip.Org
                                ElseIf rv = CStr(17) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(18) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(19) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(20) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(21) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(22) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(23) Then
                                ElseIf rv = CStr(24) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(25) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(26) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(27) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(28) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(29) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(30) Then
                                    Engel_.Type = ZeminSembolTip.Kayalik
                                ElseIf rv = CStr(31) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(32) Then
                                    Engel_.Type = ZeminSembolTip.Org
                                ElseIf rv = CStr(33) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(34) Then
                                ElseIf rv = CStr(35) Then
                                ElseIf rv = CStr(36) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(37) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(38) Then
                                    Engel_.Type = ZeminSembolTip.Kayalik
                                ElseIf rv = CStr(39) Then
                                    Engel_.Type = ZeminSembolTip.Bos
                                ElseIf rv = CStr(40) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(41) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(42) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                ElseIf rv = CStr(43) Then
                                    Engel_.Type = ZeminSembolTip.Govde
                                ElseIf rv = CStr(44) Then
                                    Engel_.Type = ZeminSembolTip.Diger
                                ElseIf rv = CStr(45) Then
                                    Engel_.Type = ZeminSembolTip.Fabrika_Ic
                                End If

                                t2 += 1
                                str2 = Lines.Item(t2)
                                Dim aalabel = str2.Split("="c)(1).Trim
                                Engel_.label = aalabel

                                t2 += 1
                                str2 = Lines.Item(t2)
                                Dim aah = str2.Split("="c)(1).Trim
                                ' CDbl throws InvalidCastException on a non-numeric h value.
                                Engel_.h = CDbl(aah)
                                Engel_.ptler = New List(Of Vector)
                                ' Lines after h belong to the obstacle while they start with NO,
                                ' not NOK, and do not contain Nokta. The first other line ends the
                                ' body, and since t2 trails twm by one, the outer loop handles
                                ' that line next.
                                For twm As Integer = t2 + 1 To Lines.Count - 1
                                    str2 = Lines.Item(twm)
                                    If Not (Left(str2, 3).ToUpper <> TextResources.NOK And Left(str2, 2).ToUpper = TextResources.NO And str2.Contains(TextResources.Nokta) = False) Then
                                        Exit For
                                    End If


                                    If str2.Contains(TextResources.Engel_Nokta_) Then

                                        Dim lblinfo As Boolean = True
                                        For Each kvp2 As String In Engeller_Coll

                                            Dim varray As String() = kvp2.Split("_"c)
                                            Dim ID2 As String = varray(1)
                                            Dim elev As String = varray(2)

                                            ' Matching compares the untrimmed text after "="
                                            ' against the first "_"-separated part of each stored
                                            ' entry, ignoring case under Option Compare Text. Each
                                            ' entry needs at least three such parts, or varray(2)
                                            ' throws.
                                            If varray(0) = str2.Split("="c)(1) Then

                                                Exit For
                                            End If

                                        Next


                                    End If


                                    t2 = twm


                                Next


                                ' The obstacle is added once all of its body lines have been
                                ' consumed.
                                AppSession.ActiveDoc1.Engeller.Add(Engel_)

                            End If



                    End Select

                Next

                For Each TABLES As MapNokta In Noktalar_Coll
                    Dim tpp As PointKind = TABLES.Tip
                Next

                For Each TABLES As MapNokta In Noktalar_Coll
                    Dim tpp As PointKind = TABLES.Tip
                Next

                For Each TABLES As MapNokta In Noktalar_Coll
                    Dim tpp As PointKind = TABLES.Tip
                Next

                For Each TABLES As MapNokta In Noktalar_Coll
                    Dim tpp As PointKind = TABLES.Tip
                Next

                Noktalar_Coll = Nothing

            End If

            ' Profile fitting runs even when the path was missing, as long as the document has a
            ' route and an active route.
            If AppSession.ActiveDoc1.Guzergahlar.Count > 0 AndAlso AppSession.ActiveDoc1.ActiveGuzergah IsNot Nothing Then

                ' Point IDs come from the first route, while the resulting array is written to
                ' ActiveGuzergah, and the code does not require these to be the same route.
                Dim lastguzergah As MapGuzergah = AppSession.ActiveDoc1.Guzergahlar(0)

                Dim list1 As New List(Of KotPtStructure)


                ' IDs that getPt cannot resolve are skipped, so the array length equals the number
                ' of IDs resolved, each adding a newly constructed KotPtStructure.
                For Each ptinmyle As Integer In lastguzergah.myPtIDs
                    Dim myDirect3 = Me.getPt(CStr(ptinmyle))

                    If myDirect3 IsNot Nothing Then
                        Dim tt1 As New KotPtStructure

                        list1.Add(tt1)
                    End If


                Next


                ' Otomatikkotla runs after the array is assigned, so it works on these entries.
                AppSession.ActiveDoc1.ActiveGuzergah.KotNoktalari = list1.ToArray
                AppSession.ActiveDoc1.ActiveGuzergah.Otomatikkotla()
                list1 = Nothing


                If AppSession.ActiveDoc1.ActiveGuzergah IsNot Nothing Then
                    AppSession.ActiveDoc1.ActiveGuzergah.OrganizeTraversIDs()
                End If

                ' Each pole gets its Y from the profile. A vertical segment from y = 10000 to y =
                ' -10000 at the pole's X is intersected with consecutive KotNoktalari segments,
                ' and the first hit passing both tests is kept. For a pole at X 240 and a segment
                ' from (200, 50) to (300, 70), the crossing is at Y = 50 + 40/100 × 20 = 58. Poles
                ' with no hit keep their current Y.
                For Each d As Direk In AppSession.ActiveDoc1.ActiveGuzergah.Direkler

                    Dim _vector2 As Vector() = New Vector(1) {}
                    Dim vector3 As Vector() = New Vector(1) {}

                    vector3(0) = New Vector(d.StartPt.X, 10000, 0)
                    vector3(1) = New Vector(d.StartPt.X, -10000, 0)

                    ' The index runs to Length - 2 so that i + 1 stays in range, and with fewer
                    ' than two points no segment is tested. i is declared As Object, so i + 1 and
                    ' the indexing are resolved at run time.
                    For i As Object = 0 To AppSession.ActiveDoc1.ActiveGuzergah.KotNoktalari.Length - 2

                        _vector2(0) = AppSession.ActiveDoc1.ActiveGuzergah.KotNoktalari(i).Yer_Vektoru

                        _vector2(1) = AppSession.ActiveDoc1.ActiveGuzergah.KotNoktalari(i + 1).Yer_Vektoru


                        Dim ptx As Vector
                        Dim vb As Boolean
                        ' Both tests must succeed. The same ptx is passed to both calls, and its Y
                        ' is what the pole receives.
                        If AppSession.intersection_line_line_no_bbox(_vector2(0), _vector2(1), vector3(0), vector3(1), ptx, vb) Then

                            If AppSession.IntersectionBoundControl(_vector2(0), _vector2(1), vector3(0), vector3(1), ptx) Then
                                d.StartPt.Y = ptx.Y
                                Exit For
                            End If

                        End If
                    Next


                Next

            End If


        End Sub


    End Class

End Namespace
