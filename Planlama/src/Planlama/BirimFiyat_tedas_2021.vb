' Loads a unit-price catalogue from an embedded resource and an optional user file, one
' tab-separated line per entry, and turns it into category and material records that then fill
' WinForms TreeView controls. ReadBirimFiyat must run first. It fills BF_satircollection with the
' raw lines, builds publiccollection_categori from them, and builds publiccollection through
' yenimalzemeyap. GetPozList and GetPozListByName then recurse over the categories, adding
' category nodes and recording them in the Shared lists bulunanNodeler and kullanilanPozlar.
' GetAltPozList, GetAltPozListByName and the four Root_ readers hang child nodes under those
' category nodes. Nothing in this class clears the two Shared lists, so their entries carry over
' between calls and between instances.
Option Strict Off
Imports System.IO
Imports System.Reflection
Imports ObjLib
Imports Localization

Namespace Planlama
''' <summary>
''' Each instance parses the catalogue at most once, guarded by DocumentLoaded. A new instance reads
''' both files again, while the Shared tree-building lists stay as they were.
''' </summary>
Public Class BirimFiyat_tedas_2021


    ''' <summary>
    ''' Raw catalogue lines, trimmed, with lines equal to UiStrings.Bx() skipped. Resource lines
    ''' come first and user-file lines after them. ReadBirimFiyat then appends one more line, and
    ''' the later loops rely on that extra last entry.
    ''' </summary>
    Public BF_satircollection As New List(Of String)
    Public BirimFiyat_Kurum As String = UiStrings.CJ()
    Public BirimFiyat_Yil As String = UiStrings.CK()
    Dim eskidugum As TreeNode = Nothing
    Dim aktifdugum As TreeNode = Nothing
    ''' <summary>
    ''' GetAnaPozList clears and refills this same list and returns it. A list reference a caller
    ''' kept from an earlier call therefore changes on the next call.
    ''' </summary>
    Private dummy_list As New List(Of String)
    ''' <summary>
    ''' Category nodes added by GetPozList and GetPozListByName. GetAltPozList and
    ''' GetAltPozListByName scan it to decide whether a category still has subcategories shown, in
    ''' which case it gets no leaf items.
    ''' </summary>
    Public Shared bulunanNodeler As New List(Of TreeNode)
    ''' <summary>
    ''' Category codes already placed in a tree. Checking it before adding a node stops the
    ''' recursive builders from adding the same category twice, both within one recursion and across
    ''' later calls.
    ''' </summary>
    Public Shared kullanilanPozlar As New List(Of String)
    ''' <summary>
    ''' VB Collection of malzeme records keyed by their code (IDs). yenimalzemeyap keeps only the
    ''' first record seen for each code.
    ''' </summary>
    Public publiccollection As New Collection
    ''' <summary>
    ''' VB Collection of MalzemeKategoriTip entries keyed by Pozno, filled by the first pass of
    ''' ReadBirimFiyat.
    ''' </summary>
    Public publiccollection_categori As New Collection
    Public TarifCollection As New Collection
    Public DirekCollection As New List(Of String)
    ''' <summary>
    ''' Filled only by AddMalzeme. No method in this class reads it.
    ''' </summary>
    Public MetrajPozlari As New List(Of MetrajPozTip)
    ''' <summary>
    ''' Code given to the previous yenimalzemeyap call. eskipozadi_say counts consecutive calls with
    ''' that same code and restarts at 0 when the code changes. For example, three lines with code A
    ''' followed by one with code B leave the count at 1.
    ''' </summary>
    Public eskipozadi As String = UiStrings.Bx()
    Public eskipozadi_say As Integer = 0

    ''' <summary>
    ''' Set to True at the end of ReadBirimFiyat, so later calls on the same instance return without
    ''' re-reading or re-clearing anything.
    ''' </summary>
    Public DocumentLoaded As Boolean

    ''' <summary>
    ''' Converts BuyukAralikli to the integer 1 or 0 that MetrajPozTip takes, and always passes 0 as
    ''' the constructor's fourth argument.
    ''' </summary>
    Sub AddMalzeme(Adi As String, poz As String, metrajmiktari As Double, CiftDirek As Boolean, BuyukAralikli As Boolean, HesaplamaYontemi As Integer)
        Dim inttip As Integer = 0
        If BuyukAralikli Then inttip = 1
        Dim yenimalzeme As New MetrajPozTip(Adi, poz, metrajmiktari, 0, CiftDirek, inttip, HesaplamaYontemi)
        MetrajPozlari.Add(yenimalzeme)
    End Sub

    ''' <summary>
    ''' Matching is done on the lowercased text with every occurrence of UiStrings.FB() removed.
    ''' Text that matches no case falls back to olcutip.adet, so an unknown unit never raises.
    ''' Several strings share one result: bLa and bLC both give adet, bLG and bLi both give paket,
    ''' and bLH and bLh both give litre.
    ''' </summary>
    Function GetOlcuTip(TipStr As String) As olcutip
        TipStr = LCase(TipStr).Replace(UiStrings.FB(), UiStrings.Bx())
        Dim olcutype As olcutip
        Select Case TipStr

            Case UiStrings.bLa()
                olcutype = olcutip.adet

            Case UiStrings.bLB()
                olcutype = olcutip.takim

            Case UiStrings.bLb()
                olcutype = olcutip.sistem

            Case UiStrings.bLC()
                olcutype = olcutip.adet

            Case UiStrings.bLc()
                olcutype = olcutip.cubuk

            Case UiStrings.bLD()
                olcutype = olcutip.metre

            Case UiStrings.bLd()
                olcutype = olcutip.m3

            Case UiStrings.bLE()
                olcutype = olcutip.m2

            Case UiStrings.bLe()
                olcutype = olcutip.kg

            Case UiStrings.bLF()
                olcutype = olcutip.tonuzunlugum

            Case UiStrings.bLf()
                olcutype = olcutip.BAGASAYISI

            Case UiStrings.bLG()
                olcutype = olcutip.paket

            Case UiStrings.bLg()
                olcutype = olcutip.BAGASAYISI_CEM42

            Case UiStrings.bLH(), UiStrings.bLh()
                olcutype = olcutip.litre

            Case UiStrings.bLI()
                olcutype = olcutip.AKSBAGASAYISI_YG14

            Case UiStrings.bLi()
                olcutype = olcutip.paket

            Case UiStrings.bLJ()
                olcutype = olcutip.AKSBAGASAYISI

            Case UiStrings.bLj()
                olcutype = olcutip.DIREKCIVATA

            Case UiStrings.bLK()
                olcutype = olcutip.TRAVERSBAGI

            Case Else
                olcutype = olcutip.adet
        End Select

        Return olcutype
    End Function

    ''' <summary>
    ''' Reverse of GetOlcuTip, returning one canonical string per enum value. Because several
    ''' strings collapse to one value, a round trip is not always the identity. Text matching bLC
    ''' becomes adet, and adet comes back as bLa.
    ''' </summary>
    Function GetOlcuTipStr(Tip As olcutip) As String
        Select Case Tip

            Case olcutip.adet
                Return UiStrings.bLa()

            Case olcutip.takim

                Return UiStrings.bLB()

            Case olcutip.sistem

                Return UiStrings.bLb()

            Case olcutip.cubuk

                Return UiStrings.bLc()

            Case olcutip.metre

                Return UiStrings.bLD()

            Case olcutip.m3

                Return UiStrings.bLd()

            Case olcutip.m2

                Return UiStrings.bLE()

            Case olcutip.kg

                Return UiStrings.bLe()

            Case olcutip.tonuzunlugum

                Return UiStrings.bLF()

            Case olcutip.BAGASAYISI

                Return UiStrings.bLf()

            Case olcutip.paket
                Return UiStrings.bLG()

            Case olcutip.BAGASAYISI_CEM42

                Return UiStrings.bLg()

            Case olcutip.AKSBAGASAYISI_YG14

                Return UiStrings.bLI()

            Case olcutip.AKSBAGASAYISI

                Return UiStrings.bLJ()

            Case olcutip.DIREKCIVATA

                Return UiStrings.bLj()

            Case olcutip.TRAVERSBAGI

                Return UiStrings.bLK()


            Case Else
                Return UiStrings.bLa()
        End Select


    End Function

    ''' <summary>
    ''' Runs in three stages: read the resource and then the user file into BF_satircollection,
    ''' build category entries from adjacent line pairs, and build material records from every line.
    ''' All three collections are cleared first, but only on the first call, because of
    ''' DocumentLoaded.
    ''' </summary>
    Public Sub ReadBirimFiyat()
        If DocumentLoaded = False Then
            BF_satircollection.Clear()
            publiccollection.Clear()
            publiccollection_categori.Clear()

            ' The manifest resource name is the executing assembly's name, then UiStrings.FB(),
            ' then this file name. If no resource has that name, GetManifestResourceStream returns
            ' Nothing and the StreamReader constructor throws.
            Dim baglamadosyasi As String = UiStrings.bLk()

            Dim _assembly = [Assembly].GetExecutingAssembly()
            Using stream = _assembly.GetManifestResourceStream(_assembly.GetName().Name & UiStrings.FB() & baglamadosyasi)
                ' The embedded catalogue is decoded as Windows code page 1254 (Turkish), while the
                ' user file further down is read as UTF-8.
                Using reader = New StreamReader(stream, System.Text.Encoding.GetEncoding(1254))
                    While (reader.Peek() >= 0)

                        Dim str1 As String = Trim(reader.ReadLine()).Trim

                        If str1 = UiStrings.Bx() Then
                            Continue While
                        End If
                        BF_satircollection.Add(str1)

                    End While
                End Using
            End Using

            Dim varsayilanOlsunmu As Boolean = False
            ' The user file path is a registry value read through GetSetting, with UiStrings.Bx()
            ' as the default when the value is missing, plus the bLL suffix. When the file does
            ' not exist, only the resource lines are used.
            Dim oncekidosya As String = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.bLL()
            If IO.File.Exists(oncekidosya) Then
                Dim fs As StreamReader
                fs = My.Computer.FileSystem.OpenTextFileReader(oncekidosya, System.Text.Encoding.UTF8)

                Do While fs.Peek() >= 0
                    Dim bd_readLine As String = fs.ReadLine.Trim

                    If bd_readLine <> UiStrings.Bx() Then

                        ' Records whether any user line contains the bLl text. This decides the
                        ' append step below.
                        If bd_readLine.Contains(UiStrings.bLl()) Then
                            varsayilanOlsunmu = True
                        End If

                        BF_satircollection.Add(bd_readLine)
                    End If
                Loop
                fs.Close()
            End If


            ' When the user file exists but contains no bLl line, two fixed lines are appended to
            ' it. They are not in BF_satircollection yet, so they take effect only when a new
            ' instance loads the file again.
            If varsayilanOlsunmu = False Then
                If System.IO.File.Exists(oncekidosya) Then
                    Dim writer1 As New System.IO.StreamWriter(oncekidosya, True)

                    writer1.WriteLine(UiStrings.bLM())
                    writer1.WriteLine(UiStrings.bLm())
                    writer1.Close()
                End If


            End If



            publiccollection_categori.Clear()
            ' Each line is paired with the next one, so the upper bound is Count - 2 to keep i + 1
            ' in range. The final line is therefore only ever seen as the following line, never as
            ' a category itself.
            For i = 0 To BF_satircollection.Count - 2
                Dim Str1 As String = BF_satircollection(i)
                Dim Str2 As String = BF_satircollection(i + 1)

                Dim StrSplit1() As String = Str1.Split(vbTab)

                If StrSplit1.Count > 1 Then
                    Dim strsplit2() As String = Str2.Split(vbTab)

                    ' A following line with no tab counts as a continuation of the name. It is
                    ' joined to field 1 with UiStrings.bz(), and Str1 is rebuilt from fields 0 and
                    ' 1 only, so any later fields are dropped for this pass.
                    If strsplit2.Count = 1 Then
                        StrSplit1(1) += UiStrings.bz() + strsplit2(0)

                        Str1 = StrSplit1(0) + UiStrings.Ix() + StrSplit1(1)

                    End If


                    Dim strSpliter As String = Str1.Split(vbTab)(0).Trim
                    Dim strSpliterDigit As String = Str1.Split(vbTab)(1).Trim


                    ' Drops one trailing UiStrings.FB() character from the code, so the key
                    ' matches the code that the material pass derives the same way.
                    If Right(strSpliter, 1) = UiStrings.FB() Then
                        strSpliter = Left(strSpliter, strSpliter.Length - 1)
                    End If


                    ' Collection.Contains with a string checks keys, and this check keeps Add from
                    ' throwing on a duplicate Pozno. Names equal, after lowercasing, to bLN are
                    ' never turned into categories.
                    If Not publiccollection_categori.Contains(strSpliter) Then
                        If strSpliterDigit.ToLower <> UiStrings.bLN() Then
                            Dim yenikategori As New MalzemeKategoriTip
                            yenikategori.Pozno = strSpliter
                            yenikategori.Pozadi = strSpliterDigit
                            ' A line with exactly two fields (code and name) always becomes a
                            ' category. The count comes from the original line, before the
                            ' continuation merge. A longer line becomes a category only when the
                            ' part of its code before the first "-" is not already a key. For
                            ' example, a longer line coded X-1 is skipped once X exists.
                            If StrSplit1.Count = 2 Then

                                publiccollection_categori.Add(item:=yenikategori, Key:=yenikategori.Pozno)

                            ElseIf publiccollection_categori.Contains(yenikategori.Pozno.Split("-"c)(0)) = False Then
                                publiccollection_categori.Add(item:=yenikategori, Key:=yenikategori.Pozno)
                            End If


                        End If

                    End If


                End If

            Next

            ' This extra entry lets the loop below keep the Count - 2 bound and still reach the
            ' last real catalogue line. GetAltPozListByName relies on the same bound.
            BF_satircollection.Add(UiStrings.bLn())
            For i = 0 To BF_satircollection.Count - 2
                Dim Str1 As String = BF_satircollection(i)

                Dim StrSplit() As String = Str1.Split(vbTab)
                ' Lines with 3 to 5 fields need code, name and unit all to differ from
                ' UiStrings.Bx(). Lines with 7 or more fields need code and name, plus at least
                ' one of fields 2 to 4. A line with exactly 6 fields matches neither branch and
                ' produces no material.
                If StrSplit.Count > 2 Then

                    If StrSplit.Count < 6 Then

                        If StrSplit(0) <> UiStrings.Bx() And StrSplit(1) <> UiStrings.Bx() And StrSplit(2) <> UiStrings.Bx() Then
                            Dim strpoz As String = Str1.Split(vbTab)(0).Trim
                            If Right(strpoz, 1) = UiStrings.FB() Then
                                strpoz = Left(strpoz, strpoz.Length - 1)
                            End If

                            ' Field 1 is passed as the category name, so yenimalzemeyap stores the
                            ' same text as both Malzemeadi and pozno_kategori.
                            yenimalzemeyap(StrSplit, strpoz, StrSplit(1))

                        End If

                    End If
                    If StrSplit.Count > 6 Then

                        If StrSplit(0) <> UiStrings.Bx() And StrSplit(1) <> UiStrings.Bx() _
                            AndAlso (StrSplit(2) <> UiStrings.Bx() _
                            Or StrSplit(3) <> UiStrings.Bx() _
                            Or StrSplit(4) <> UiStrings.Bx()) Then

                            Dim strpoz As String = Str1.Split(vbTab)(0).Trim
                            If Right(strpoz, 1) = UiStrings.FB() Then
                                strpoz = Left(strpoz, strpoz.Length - 1)
                            End If

                            yenimalzemeyap(StrSplit, strpoz, StrSplit(1))


                        End If

                    End If

                End If
            Next

            DocumentLoaded = True

        End If
    End Sub

    ''' <summary>
    ''' Builds one malzeme from a split line. Field 0 is the code (given already stripped), field 1
    ''' the name, field 2 the unit, field 3 the material price, fields 4 to 6 Montaj1 to Montaj3,
    ''' fields 7 to 9 ihzarat1 to ihzarat3, and fields 10 to 12 demontaj1 to demontaj3. CDbl parses
    ''' with the current culture and throws InvalidCastException on text it cannot convert.
    ''' </summary>
    Public Sub yenimalzemeyap(Str1 As String(), aktifpoz As String, aktifpozAdi As String)

        If eskipozadi <> aktifpoz Then
            eskipozadi_say = 0
        End If

        Dim newmalzeme As New malzeme
        newmalzeme.pozno = aktifpoz
        newmalzeme.Malzemeadi = Str1(1)

        newmalzeme.pozno_adi = aktifpoz
        newmalzeme.pozno_kategori = aktifpozAdi

        ' An unrecognised unit text becomes olcutip.adet, through the Case Else in GetOlcuTip.
        newmalzeme.Olcu = GetOlcuTip(Str1(2))


        newmalzeme.pozno_eski = UiStrings.Bx()

        ' The code doubles as the collection key. A later line with the same code builds a record
        ' that the Contains check below then discards, so the first line for a code wins.
        newmalzeme.IDs = aktifpoz
        eskipozadi = aktifpoz
        eskipozadi_say += 1
        ' Each index is read only after checking the array length, and the checks are nested so no
        ' index can go out of range. For example, a 5-field line sets Fiyat_malzeme from field 3
        ' and Montaj1 from field 4 and leaves every later amount at its default.
        If Str1.Count > 3 Then
            If Str1(3) <> UiStrings.Bx() Then newmalzeme.Fiyat_malzeme = CDbl(Str1(3))

        End If
        If Str1.Count > 4 Then
            If Str1(4) <> UiStrings.Bx() Then newmalzeme.Montaj1 = CDbl(Str1(4))

            If Str1.Count > 5 Then
                If Str1(5) <> UiStrings.Bx() Then newmalzeme.Montaj2 = CDbl(Str1(5))

                If Str1.Count > 6 Then
                    If Str1(6) <> UiStrings.Bx() Then newmalzeme.Montaj3 = CDbl(Str1(6))


                    If Str1.Count > 7 Then
                        If Str1(7) <> UiStrings.Bx() Then newmalzeme.ihzarat1 = CDbl(Str1(7))


                        If Str1.Count > 8 Then
                            If Str1(8) <> UiStrings.Bx() Then newmalzeme.ihzarat2 = CDbl(Str1(8))

                            If Str1.Count > 9 Then
                                If Str1(9) <> UiStrings.Bx() Then newmalzeme.ihzarat3 = CDbl(Str1(9))

                                If Str1.Count > 10 Then
                                    If Str1(10) <> UiStrings.Bx() Then newmalzeme.demontaj1 = CDbl(Str1(10))

                                    If Str1.Count > 11 Then
                                        If Str1(11) <> UiStrings.Bx() Then newmalzeme.demontaj2 = CDbl(Str1(11))

                                        If Str1.Count > 12 Then
                                            If Str1(12) <> UiStrings.Bx() Then newmalzeme.demontaj3 = CDbl(Str1(12))


                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


        If publiccollection.Contains(newmalzeme.IDs) = False Then
            publiccollection.Add(item:=newmalzeme, Key:=newmalzeme.IDs)

        End If


    End Sub

    ''' <summary>
    ''' Returns whole raw lines, not codes. A line qualifies when its first field contains no
    ''' UiStrings.FB(), passes IsNumeric and has a nonzero Val. A first field evaluating to 3
    ''' qualifies, and one evaluating to 0 does not. A second test also admits a first field that
    ''' contains bLo and has Val equal to 7.5.
    ''' </summary>
    Public Overloads Function GetAnaPozList() As List(Of String)
        dummy_list.Clear()

        For Each localMalzemeKategorisi In BF_satircollection

            Dim Strsplit0() As String = localMalzemeKategorisi.Split(vbTab)
            If Strsplit0(0).Contains(UiStrings.FB()) = False Then
                If IsNumeric(Strsplit0(0)) Then
                    If Val(Strsplit0(0)) <> 0 Then dummy_list.Add(localMalzemeKategorisi)
                End If
            End If
            If Strsplit0(0).Contains(UiStrings.bLo()) Then
                If IsNumeric(Strsplit0(0)) Then
                    If Val(Strsplit0(0)) = 7.5 Then dummy_list.Add(localMalzemeKategorisi)
                End If
            End If
        Next

        Return dummy_list


    End Function


    ''' <summary>
    ''' Recursive. It adds under node, or at the tree root when node is Nothing, every category
    ''' whose code starts with ArananPoz. Each added node gets its materials, then the same search
    ''' repeats one level deeper using that category's code. kullanilanPozlar keeps a category from
    ''' being added again during the recursion.
    ''' </summary>
    Public Sub GetPozList(ArananPoz As String, node As TreeNode, level As Integer, treeview1 As TreeView)

        If ArananPoz.Trim <> UiStrings.Bx() Then

            Dim nodeyapildi As Boolean = False

            For Each i In publiccollection_categori


                Dim localMalzemeKategorisi As MalzemeKategoriTip = i
                ' Replacing bq with FB and then splitting on "." lets both separator styles count
                ' as segment breaks. yazilacakkategori rebuilds the code with FB after every
                ' segment, so it can be compared as a prefix.
                Dim localMalzemeKategorisiSplit() As String = localMalzemeKategorisi.Pozno.Replace(UiStrings.bq(), UiStrings.FB()).Split("."c)

                If localMalzemeKategorisiSplit.Count >= level Then

                    Dim yazilacakkategori As String = UiStrings.Bx()
                    For kategori_satili_sayisi As Integer = 0 To localMalzemeKategorisiSplit.Count - 1
                        yazilacakkategori += localMalzemeKategorisiSplit(kategori_satili_sayisi) + UiStrings.FB()
                    Next

                    ' Skips the category whose code followed by UiStrings.FB() equals the search
                    ' text. The test below is a plain prefix comparison of the normalised search
                    ' text, plus FB, against the rebuilt code.
                    If ArananPoz <> localMalzemeKategorisi.Pozno + UiStrings.FB() Then

                        Dim sorgu1 As String = ArananPoz.Replace(UiStrings.bq(), UiStrings.FB()) + UiStrings.FB()


                        If sorgu1 = Left(yazilacakkategori, Len(sorgu1)) Then
                            If kullanilanPozlar.Contains(localMalzemeKategorisi.Pozno) Then
                            Else
                                ' The code is marked as used before the recursive call, so deeper
                                ' calls, which scan the same categories, cannot add this category
                                ' again under its own node.
                                kullanilanPozlar.Add(localMalzemeKategorisi.Pozno)

                                Dim neWtv1 As New TreeNode

                                neWtv1.Tag = UiStrings.Bx()
                                neWtv1.Text = localMalzemeKategorisi.Pozno + UiStrings.cy() + localMalzemeKategorisi.Pozadi

                                If node IsNot Nothing Then
                                    node.Nodes.Add(neWtv1)

                                Else
                                    treeview1.Nodes.Add(neWtv1)

                                End If

                                nodeyapildi = True
                                bulunanNodeler.Add(neWtv1)
                                ' Materials are attached before the deeper call. This lets
                                ' GetAltPozList check bulunanNodeler while this node's
                                ' subcategories are not yet in it.
                                GetAltPozList(neWtv1, treeview1)

                                GetPozList(localMalzemeKategorisi.Pozno, neWtv1, level + 1, treeview1)

                            End If
                        End If


                    End If


                End If

            Next

            ' In a top-level call where no category matched as a descendant, the category whose
            ' code equals ArananPoz exactly is added as a root with its materials. This fallback
            ' does not record it in kullanilanPozlar or bulunanNodeler.
            If nodeyapildi = False And node Is Nothing Then
                For Each i In publiccollection_categori


                    Dim localMalzemeKategorisi As MalzemeKategoriTip = i
                    If localMalzemeKategorisi.Pozno = ArananPoz Then
                        Dim neWtv1 As New TreeNode

                        neWtv1.Tag = UiStrings.Bx()
                        neWtv1.Text = localMalzemeKategorisi.Pozno + UiStrings.cy() + localMalzemeKategorisi.Pozadi

                        treeview1.Nodes.Add(neWtv1)
                        GetAltPozList(neWtv1, treeview1)
                        Exit For


                    End If

                Next
            End If


            ' In nested calls, a search code starting with one of four three-character codes makes
            ' the parent node's children be replaced by a tree read from a file. Which file
            ' depends on the first three characters of node.Text. This runs after the recursion
            ' above, so the Clear also discards every child that recursion and GetAltPozList
            ' added.
            If node IsNot Nothing Then
                If Left(ArananPoz, 3) = UiStrings.aNt() Or Left(ArananPoz, 3) = UiStrings.aNU() Or Left(ArananPoz, 3) = UiStrings.Bsi() Or Left(ArananPoz, 3) = UiStrings.bjC() Then
                    Select Case Left(node.Text, 3)
                        Case UiStrings.aNt()
                            node.Nodes.Clear()
                            Root_demirdirekekle(node)
                        Case UiStrings.aNU()
                            node.Nodes.Clear()
                            Root_demir_civatali_ekle(node)
                        Case UiStrings.Bsi()
                            node.Nodes.Clear()
                            Root_demirTraversekle(node)
                        Case UiStrings.bjC()
                            node.Nodes.Clear()
                            Root_galvanizTraversekle(node)
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The category code is taken from the node text before the first "_". If any found node's text
    ''' before "-" contains that code followed by bq, the category counts as having subcategories
    ''' and gets no materials. Otherwise it gets every material whose parent code equals this code.
    ''' </summary>
    Public Sub GetAltPozList(node As TreeNode, treeview1 As TreeView)

        Dim aranacakpoz As String = node.Text.Split("_"c)(0)

        Dim altdaki As Boolean = True
        For Each kontrolNode In bulunanNodeler
            Dim kontrolPozString As String = kontrolNode.Text.Split("-"c)(0)
            If aranacakpoz <> kontrolPozString Then
                If kontrolPozString.Contains(aranacakpoz + UiStrings.bq()) Then
                    altdaki = False
                    Exit For
                End If
            End If
        Next

        If altdaki = True Then

            For Each i In publiccollection

                Dim localMalzeme As malzeme = i

                ' Contains followed by the Left test amounts to a starts-with check on the
                ' material code.
                If localMalzeme.pozno.Contains(aranacakpoz) Then
                    If Left(localMalzeme.pozno, Len(aranacakpoz)) = aranacakpoz Then
                        Dim ustpoz = localMalzeme.pozno

                        ' Scans from the second-to-last character back to the first for a bq
                        ' character, and takes everything before it as the parent code. If there
                        ' is no such character, ustpoz stays the full code, so a material whose
                        ' code equals the category code is attached as well. For code X, a
                        ' material X+bq+3 has parent X and is added, while X+bq+3+bq+1 has parent
                        ' X+bq+3 and is not.
                        For j = localMalzeme.pozno.Length - 1 To 1 Step -1
                            If Mid(localMalzeme.pozno, j, 1) = UiStrings.bq() Then
                                ustpoz = Mid(localMalzeme.pozno, 1, j - 1)
                                Exit For
                            End If
                        Next

                        If aranacakpoz = ustpoz Then
                            Dim neWtv1 As New TreeNode
                            ' Material nodes carry their code in Tag, while category nodes carry
                            ' UiStrings.Bx(). That difference is what tells the two kinds apart in
                            ' the tree.
                            neWtv1.Tag = localMalzeme.pozno

                            neWtv1.Text = localMalzeme.Malzemeadi
                            node.Nodes.Add(neWtv1)

                        End If

                    End If


                End If

            Next


        End If

    End Sub

    ''' <summary>
    ''' For every found node with no found sub-node, it adds one child per raw catalogue line of at
    ''' least three fields whose code lies under that node's code. Because it reads raw lines rather
    ''' than publiccollection, lines filtered out by ReadBirimFiyat can appear here, and a code that
    ''' repeats appears once per line.
    ''' </summary>
    Public Sub GetAltPozListByName(ArananPozString As String, treeview1 As TreeView)

        For Each i In bulunanNodeler

            Dim node As TreeNode = i
            Dim aranacakpoz As String = node.Text.Split("-"c)(0)


            Dim altdaki As Boolean = True
            For Each kontrolNode In bulunanNodeler
                Dim kontrolPozString As String = kontrolNode.Text.Split("-"c)(0)
                If aranacakpoz <> kontrolPozString Then
                    ' A found node counts as a parent when another found node's code contains this
                    ' code followed by either FB or bq.
                    If kontrolPozString.Contains(aranacakpoz + UiStrings.FB()) Or kontrolPozString.Contains(aranacakpoz + UiStrings.bq()) Then
                        altdaki = False
                        Exit For
                    End If
                End If
            Next

            If altdaki = True Then


                Dim aranacakpozSplit_aranoktali() As String = aranacakpoz.Split("."c)
                Dim pozsay_aranacakpozSplit_aranoktali As Integer = aranacakpozSplit_aranoktali.Count

                ' The Count - 2 bound skips the last entry, which is the extra line ReadBirimFiyat
                ' appends.
                For i1 = 0 To BF_satircollection.Count - 2

                    Dim Str1 As String = BF_satircollection(i1)

                    Dim StrSplit() As String = Str1.Split(vbTab)
                    If StrSplit.Count > 2 Then

                        Dim kategoripoz1() As String = StrSplit(0).Replace(UiStrings.bq(), UiStrings.FB()).Split("."c)

                        Dim devamet1 As Boolean = True
                        For idevampoz = 0 To kategoripoz1.Count - 1


                            ' Compares position by position, only for as many segments as the
                            ' search code has. A line segment is compared using only its part
                            ' before "-". For example, a search code with 2 segments matched
                            ' against a line code with 3 segments compares segments 0 and 1 and
                            ' ignores the third.
                            If idevampoz <= aranacakpozSplit_aranoktali.Count - 1 Then
                                If aranacakpozSplit_aranoktali(idevampoz) <> kategoripoz1(idevampoz).Split("-"c)(0) Then

                                    devamet1 = False
                                    Exit For

                                End If
                            End If
                        Next


                        If devamet1 = True Then
                            If StrSplit(0).Replace(UiStrings.bq(), UiStrings.FB()).Contains(aranacakpoz.Replace(UiStrings.bq(), UiStrings.FB())) Then

                                ' Requires the line code to have at least as many segments as the
                                ' search code. Together with the checks above, this means lines at
                                ' or below that category are taken.
                                If kategoripoz1.Count >= pozsay_aranacakpozSplit_aranoktali Then

                                    Dim neWtv1 As New TreeNode
                                    neWtv1.Tag = StrSplit(0)


                                    neWtv1.Text = StrSplit(1)

                                    node.Nodes.Add(neWtv1)


                                End If

                            End If
                        End If


                    End If
                Next

            End If
        Next

    End Sub


    ''' <summary>
    ''' Name search, case-insensitive on Pozadi. On the first match with node Nothing, one top-level
    ''' node is created, and it is reused for the rest of the loop because node is then set. Each
    ''' match gets its own child node, is recorded in bulunanNodeler, and is searched again one
    ''' level deeper with the same text. Only categories whose names also contain the text are
    ''' followed down.
    ''' </summary>
    Public Sub GetPozListByName(ArananPozString As String, ArananPoz As String, node As TreeNode, level As Integer, treeview1 As TreeView)

        If ArananPozString.Trim <> UiStrings.Bx() Then
            For Each i In publiccollection_categori


                Dim localMalzemeKategorisi As MalzemeKategoriTip = i

                If localMalzemeKategorisi.Pozadi.ToLower.Contains(ArananPozString.ToLower) Or localMalzemeKategorisi.Pozadi.ToLower.Contains(ArananPozString.ToLower) Then
                    Dim localMalzemeKategorisiSplit() As String = localMalzemeKategorisi.Pozno.Replace(UiStrings.bq(), UiStrings.FB()).Split("."c)

                    ' The category must have more segments than the current level, so every
                    ' recursive step, at level + 1, only accepts deeper codes.
                    If localMalzemeKategorisiSplit.Count - 1 >= level Then

                        If kullanilanPozlar.Contains(localMalzemeKategorisi.Pozno) Then
                        Else

                            kullanilanPozlar.Add(localMalzemeKategorisi.Pozno)
                            If node Is Nothing Then

                                node = New TreeNode
                                node.Tag = UiStrings.Bx()
                                node.Text = localMalzemeKategorisi.Pozno + UiStrings.bz() + localMalzemeKategorisi.Pozadi
                                treeview1.Nodes.Add(node)

                            End If


                            Dim RootAna = New TreeNode
                            RootAna.Tag = UiStrings.Bx()
                            RootAna.Text = localMalzemeKategorisi.Pozno + UiStrings.bq() + localMalzemeKategorisi.Pozadi
                            node.Nodes.Add(RootAna)
                            bulunanNodeler.Add(RootAna)




                            ' When the parent code equals one of three fixed codes, every sibling
                            ' of node whose text before "-" matches one of those codes has its
                            ' children rebuilt from the matching file. Only aNt, aNU and Bsi are
                            ' checked here, whereas GetPozList also handles bjC.
                            If ArananPoz = UiStrings.aNt() Or ArananPoz = UiStrings.aNU() Or ArananPoz = UiStrings.Bsi() Then

                                For Each nodeSon As TreeNode In node.Parent.Nodes
                                    Dim nodename As String = nodeSon.Text.Split("-"c)(0)

                                    If nodename = UiStrings.aNt() Then
                                        nodeSon.Nodes.Clear()
                                        Root_demirdirekekle(nodeSon)
                                    ElseIf nodename = UiStrings.aNU() Then
                                        nodeSon.Nodes.Clear()
                                        Root_demir_civatali_ekle(nodeSon)
                                    ElseIf nodename = UiStrings.Bsi() Then
                                        nodeSon.Nodes.Clear()
                                        Root_demirTraversekle(nodeSon)
                                    End If


                                Next

                            End If


                            GetPozListByName(ArananPozString, localMalzemeKategorisi.Pozno, RootAna, level + 1, treeview1)

                        End If


                    End If


                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Builds a tree under RootAna from a text file whose path is a registry value plus the bLR
    ''' suffix. The first line becomes the first top-level child, with Fb removed. Later lines
    ''' without Lb are headings whose depth comes from their prefix. Lines with Lb are items whose
    ''' depth comes from how many bq characters lead them.
    ''' </summary>
    Public Sub Root_demir_civatali_ekle(RootAna As TreeNode)

        Dim Demirdireksekontrolfoldername = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.bLR()
        If System.IO.File.Exists(Demirdireksekontrolfoldername) Then
            Dim dugum1 As TreeNode = Nothing
            Dim dugum2 As TreeNode = Nothing
            Dim dugum3 As TreeNode = Nothing
            Dim dugum4 As TreeNode = Nothing
            Dim dugum5 As TreeNode = Nothing
            Dim dugum6 As TreeNode = Nothing
            Dim dugum7 As TreeNode = Nothing
            Dim is_yapildi As Boolean = False

            Dim fs As StreamReader
            fs = My.Computer.FileSystem.OpenTextFileReader(Demirdireksekontrolfoldername, System.Text.Encoding.UTF8)

            Do While fs.Peek() >= 0

                Dim bd_readLine As String = fs.ReadLine
                ' dugum1 is only Nothing before the first line, so this branch runs once.
                ' is_yapildi then stays True, and after that only the Lb test chooses between
                ' heading and item.
                If dugum1 Is Nothing Then
                    dugum1 = New TreeNode
                    dugum1.Text = bd_readLine.Replace(UiStrings.Fb(), UiStrings.Bx())
                    RootAna.Nodes.Add(dugum1)

                    dugum2 = Nothing
                    dugum3 = Nothing
                    dugum4 = Nothing
                    dugum5 = Nothing
                    dugum6 = Nothing
                    dugum7 = Nothing
                    is_yapildi = True

                Else
                    If bd_readLine.ToLower.Contains(UiStrings.Lb()) = False And is_yapildi = True Then


                        ' Prefixes are tested longest first, from 7 characters down to 1, so a
                        ' deeper heading is not taken for a shallower one. Each new heading hangs
                        ' under the latest heading one level up. The file must therefore introduce
                        ' levels in order, or that parent variable is still Nothing. Replace
                        ' removes every occurrence of the prefix, not only the leading one.
                        If Left(bd_readLine, 7) = UiStrings.bLr() Then
                            dugum7 = New TreeNode
                            dugum7.Text = bd_readLine.Replace(UiStrings.bLr(), UiStrings.Bx())
                            dugum6.Nodes.Add(dugum7)
                        ElseIf Left(bd_readLine, 6) = UiStrings.bLS() Then
                            dugum6 = New TreeNode
                            dugum6.Text = bd_readLine.Replace(UiStrings.bLS(), UiStrings.Bx())
                            dugum5.Nodes.Add(dugum6)
                        ElseIf Left(bd_readLine, 5) = UiStrings.bLs() Then
                            dugum5 = New TreeNode
                            dugum5.Text = bd_readLine.Replace(UiStrings.bLs(), UiStrings.Bx())
                            dugum4.Nodes.Add(dugum5)
                        ElseIf Left(bd_readLine, 4) = UiStrings.bLT() Then
                            dugum4 = New TreeNode
                            dugum4.Text = bd_readLine.Replace(UiStrings.bLT(), UiStrings.Bx())
                            dugum3.Nodes.Add(dugum4)
                        ElseIf Left(bd_readLine, 3) = UiStrings.bLt() Then
                            dugum3 = New TreeNode
                            dugum3.Text = bd_readLine.Replace(UiStrings.bLt(), UiStrings.Bx())
                            dugum2.Nodes.Add(dugum3)
                        ElseIf Left(bd_readLine, 2) = UiStrings.BIh() Then
                            dugum2 = New TreeNode
                            dugum2.Text = bd_readLine.Replace(UiStrings.BIh(), UiStrings.Bx())
                            dugum1.Nodes.Add(dugum2)
                        ElseIf Left(bd_readLine, 1) = UiStrings.bq() Then
                            dugum1 = New TreeNode
                            dugum1.Text = bd_readLine.Replace(UiStrings.bq(), UiStrings.Bx())
                            RootAna.Nodes.Add(dugum1)
                        End If
                    Else


                        ' Counts leading bq characters, stopping at the first other character, and
                        ' uses the count as the item's depth. A count of 3 puts the item under the
                        ' latest depth-2 heading. A count not listed in the Select adds the line
                        ' nowhere.
                        Dim kactane_tab_var As Integer = 0
                        For i = 0 To 100
                            If Mid(bd_readLine(i), 1) = UiStrings.bq() Then
                                kactane_tab_var += 1
                            Else
                                Exit For

                            End If
                        Next

                        Dim ilknode As New TreeNode
                        ilknode.Text = bd_readLine
                        ' The item's Tag is the second ";" field of the line, so every item line
                        ' needs at least one ";" or the index throws.
                        ilknode.Tag = bd_readLine.Split(";"c)(1)

                        Select Case kactane_tab_var
                            Case 7
                                dugum6.Nodes.Add(ilknode)
                            Case 6
                                dugum5.Nodes.Add(ilknode)
                            Case 5
                                dugum4.Nodes.Add(ilknode)
                            Case 4
                                dugum3.Nodes.Add(ilknode)
                            Case 3
                                dugum2.Nodes.Add(ilknode)
                            Case 2
                                dugum1.Nodes.Add(ilknode)

                        End Select


                    End If

                End If

            Loop
            fs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same format and parsing as Root_demir_civatali_ekle, reading the file at the bLU suffix. The
    ''' first line is added as it is, without removing Fb.
    ''' </summary>
    Public Sub Root_galvanizTraversekle(RootAna As TreeNode)
        Dim Demirdireksekontrolfoldername = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.bLU()
        If System.IO.File.Exists(Demirdireksekontrolfoldername) Then
            Dim dugum1 As TreeNode = Nothing
            Dim dugum2 As TreeNode = Nothing
            Dim dugum3 As TreeNode = Nothing
            Dim dugum4 As TreeNode = Nothing
            Dim dugum5 As TreeNode = Nothing
            Dim dugum6 As TreeNode = Nothing
            Dim dugum7 As TreeNode = Nothing
            Dim is_yapildi As Boolean = False

            Dim fs As StreamReader
            fs = My.Computer.FileSystem.OpenTextFileReader(Demirdireksekontrolfoldername, System.Text.Encoding.UTF8)

            Do While fs.Peek() >= 0

                Dim bd_readLine As String = fs.ReadLine
                If dugum1 Is Nothing Then

                    dugum1 = New TreeNode
                    dugum1.Text = bd_readLine
                    RootAna.Nodes.Add(dugum1)


                    dugum2 = Nothing
                    dugum3 = Nothing
                    dugum4 = Nothing
                    dugum5 = Nothing
                    dugum6 = Nothing
                    dugum7 = Nothing
                    is_yapildi = True

                Else
                    If bd_readLine.ToLower.Contains(UiStrings.Lb()) = False And is_yapildi = True Then


                        If Left(bd_readLine, 7) = UiStrings.bLr() Then
                            dugum7 = New TreeNode
                            dugum7.Text = bd_readLine.Replace(UiStrings.bLr(), UiStrings.Bx())
                            dugum6.Nodes.Add(dugum7)
                        ElseIf Left(bd_readLine, 6) = UiStrings.bLS() Then
                            dugum6 = New TreeNode
                            dugum6.Text = bd_readLine.Replace(UiStrings.bLS(), UiStrings.Bx())
                            dugum5.Nodes.Add(dugum6)
                        ElseIf Left(bd_readLine, 5) = UiStrings.bLs() Then
                            dugum5 = New TreeNode
                            dugum5.Text = bd_readLine.Replace(UiStrings.bLs(), UiStrings.Bx())
                            dugum4.Nodes.Add(dugum5)
                        ElseIf Left(bd_readLine, 4) = UiStrings.bLT() Then
                            dugum4 = New TreeNode
                            dugum4.Text = bd_readLine.Replace(UiStrings.bLT(), UiStrings.Bx())
                            dugum3.Nodes.Add(dugum4)
                        ElseIf Left(bd_readLine, 3) = UiStrings.bLt() Then
                            dugum3 = New TreeNode
                            dugum3.Text = bd_readLine.Replace(UiStrings.bLt(), UiStrings.Bx())
                            dugum2.Nodes.Add(dugum3)
                        ElseIf Left(bd_readLine, 2) = UiStrings.BIh() Then
                            dugum2 = New TreeNode
                            dugum2.Text = bd_readLine.Replace(UiStrings.BIh(), UiStrings.Bx())
                            dugum1.Nodes.Add(dugum2)
                        ElseIf Left(bd_readLine, 1) = UiStrings.bq() Then
                            dugum1 = New TreeNode
                            dugum1.Text = bd_readLine.Replace(UiStrings.bq(), UiStrings.Bx())
                            RootAna.Nodes.Add(dugum1)
                        End If
                    Else


                        Dim kactane_tab_var As Integer = 0
                        For i = 0 To 100
                            If Mid(bd_readLine(i), 1) = UiStrings.bq() Then
                                kactane_tab_var += 1
                            Else
                                Exit For

                            End If
                        Next

                        Dim ilknode As New TreeNode
                        ilknode.Text = bd_readLine
                        ilknode.Tag = bd_readLine.Split(";"c)(1)

                        Select Case kactane_tab_var
                            Case 7
                                dugum6.Nodes.Add(ilknode)
                            Case 6
                                dugum5.Nodes.Add(ilknode)
                            Case 5
                                dugum4.Nodes.Add(ilknode)
                            Case 4
                                dugum3.Nodes.Add(ilknode)
                            Case 3
                                dugum2.Nodes.Add(ilknode)
                            Case 2
                                dugum1.Nodes.Add(ilknode)

                        End Select


                    End If

                End If

            Loop
            fs.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same format and parsing as Root_demir_civatali_ekle, reading the file at the bLu suffix. The
    ''' first line is added unchanged.
    ''' </summary>
    Public Sub Root_demirTraversekle(RootAna As TreeNode)
        Dim Demirdireksekontrolfoldername = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.bLu()
        If System.IO.File.Exists(Demirdireksekontrolfoldername) Then
            Dim dugum1 As TreeNode = Nothing
            Dim dugum2 As TreeNode = Nothing
            Dim dugum3 As TreeNode = Nothing
            Dim dugum4 As TreeNode = Nothing
            Dim dugum5 As TreeNode = Nothing
            Dim dugum6 As TreeNode = Nothing
            Dim dugum7 As TreeNode = Nothing
            Dim is_yapildi As Boolean = False

            Dim fs As StreamReader
            fs = My.Computer.FileSystem.OpenTextFileReader(Demirdireksekontrolfoldername, System.Text.Encoding.UTF8)

            Do While fs.Peek() >= 0

                Dim bd_readLine As String = fs.ReadLine
                If dugum1 Is Nothing Then

                    dugum1 = New TreeNode
                    dugum1.Text = bd_readLine
                    RootAna.Nodes.Add(dugum1)


                    dugum2 = Nothing
                    dugum3 = Nothing
                    dugum4 = Nothing
                    dugum5 = Nothing
                    dugum6 = Nothing
                    dugum7 = Nothing
                    is_yapildi = True

                Else
                    If bd_readLine.ToLower.Contains(UiStrings.Lb()) = False And is_yapildi = True Then


                        If Left(bd_readLine, 7) = UiStrings.bLr() Then
                            dugum7 = New TreeNode
                            dugum7.Text = bd_readLine.Replace(UiStrings.bLr(), UiStrings.Bx())
                            dugum6.Nodes.Add(dugum7)
                        ElseIf Left(bd_readLine, 6) = UiStrings.bLS() Then
                            dugum6 = New TreeNode
                            dugum6.Text = bd_readLine.Replace(UiStrings.bLS(), UiStrings.Bx())
                            dugum5.Nodes.Add(dugum6)
                        ElseIf Left(bd_readLine, 5) = UiStrings.bLs() Then
                            dugum5 = New TreeNode
                            dugum5.Text = bd_readLine.Replace(UiStrings.bLs(), UiStrings.Bx())
                            dugum4.Nodes.Add(dugum5)
                        ElseIf Left(bd_readLine, 4) = UiStrings.bLT() Then
                            dugum4 = New TreeNode
                            dugum4.Text = bd_readLine.Replace(UiStrings.bLT(), UiStrings.Bx())
                            dugum3.Nodes.Add(dugum4)
                        ElseIf Left(bd_readLine, 3) = UiStrings.bLt() Then
                            dugum3 = New TreeNode
                            dugum3.Text = bd_readLine.Replace(UiStrings.bLt(), UiStrings.Bx())
                            dugum2.Nodes.Add(dugum3)
                        ElseIf Left(bd_readLine, 2) = UiStrings.BIh() Then
                            dugum2 = New TreeNode
                            dugum2.Text = bd_readLine.Replace(UiStrings.BIh(), UiStrings.Bx())
                            dugum1.Nodes.Add(dugum2)
                        ElseIf Left(bd_readLine, 1) = UiStrings.bq() Then
                            dugum1 = New TreeNode
                            dugum1.Text = bd_readLine.Replace(UiStrings.bq(), UiStrings.Bx())
                            RootAna.Nodes.Add(dugum1)
                        End If
                    Else


                        Dim kactane_tab_var As Integer = 0
                        For i = 0 To 100
                            If Mid(bd_readLine(i), 1) = UiStrings.bq() Then
                                kactane_tab_var += 1
                            Else
                                Exit For

                            End If
                        Next

                        Dim ilknode As New TreeNode
                        ilknode.Text = bd_readLine
                        ilknode.Tag = bd_readLine.Split(";"c)(1)

                        Select Case kactane_tab_var
                            Case 7
                                dugum6.Nodes.Add(ilknode)
                            Case 6
                                dugum5.Nodes.Add(ilknode)
                            Case 5
                                dugum4.Nodes.Add(ilknode)
                            Case 4
                                dugum3.Nodes.Add(ilknode)
                            Case 3
                                dugum2.Nodes.Add(ilknode)
                            Case 2
                                dugum1.Nodes.Add(ilknode)

                        End Select


                    End If

                End If

            Loop
            fs.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same format and parsing as Root_demir_civatali_ekle, reading the file at the bLV suffix. The
    ''' one addition is that an item with a single leading bq goes directly under RootAna.
    ''' </summary>
    Public Sub Root_demirdirekekle(RootAna As TreeNode)

        Dim Demirdireksekontrolfoldername = GetSetting(UiStrings.bv(), UiStrings.bW(), UiStrings.bw(), UiStrings.Bx()) + UiStrings.bLV()
        If System.IO.File.Exists(Demirdireksekontrolfoldername) Then
            Dim dugum1 As TreeNode = Nothing
            Dim dugum2 As TreeNode = Nothing
            Dim dugum3 As TreeNode = Nothing
            Dim dugum4 As TreeNode = Nothing
            Dim dugum5 As TreeNode = Nothing
            Dim dugum6 As TreeNode = Nothing
            Dim dugum7 As TreeNode = Nothing
            Dim is_yapildi As Boolean = False

            Dim fs As StreamReader
            fs = My.Computer.FileSystem.OpenTextFileReader(Demirdireksekontrolfoldername, System.Text.Encoding.UTF8)

            Do While fs.Peek() >= 0

                Dim bd_readLine As String = fs.ReadLine
                If dugum1 Is Nothing Then
                    dugum1 = New TreeNode
                    dugum1.Text = bd_readLine.Replace(UiStrings.Fb(), UiStrings.Bx())
                    RootAna.Nodes.Add(dugum1)

                    dugum2 = Nothing
                    dugum3 = Nothing
                    dugum4 = Nothing
                    dugum5 = Nothing
                    dugum6 = Nothing
                    dugum7 = Nothing
                    is_yapildi = True

                Else
                    If bd_readLine.ToLower.Contains(UiStrings.Lb()) = False And is_yapildi = True Then


                        If Left(bd_readLine, 7) = UiStrings.bLr() Then
                            dugum7 = New TreeNode
                            dugum7.Text = bd_readLine.Replace(UiStrings.bLr(), UiStrings.Bx())
                            dugum6.Nodes.Add(dugum7)
                        ElseIf Left(bd_readLine, 6) = UiStrings.bLS() Then
                            dugum6 = New TreeNode
                            dugum6.Text = bd_readLine.Replace(UiStrings.bLS(), UiStrings.Bx())
                            dugum5.Nodes.Add(dugum6)
                        ElseIf Left(bd_readLine, 5) = UiStrings.bLs() Then
                            dugum5 = New TreeNode
                            dugum5.Text = bd_readLine.Replace(UiStrings.bLs(), UiStrings.Bx())
                            dugum4.Nodes.Add(dugum5)
                        ElseIf Left(bd_readLine, 4) = UiStrings.bLT() Then
                            dugum4 = New TreeNode
                            dugum4.Text = bd_readLine.Replace(UiStrings.bLT(), UiStrings.Bx())
                            dugum3.Nodes.Add(dugum4)
                        ElseIf Left(bd_readLine, 3) = UiStrings.bLt() Then
                            dugum3 = New TreeNode
                            dugum3.Text = bd_readLine.Replace(UiStrings.bLt(), UiStrings.Bx())
                            dugum2.Nodes.Add(dugum3)
                        ElseIf Left(bd_readLine, 2) = UiStrings.BIh() Then
                            dugum2 = New TreeNode
                            dugum2.Text = bd_readLine.Replace(UiStrings.BIh(), UiStrings.Bx())
                            dugum1.Nodes.Add(dugum2)
                        ElseIf Left(bd_readLine, 1) = UiStrings.bq() Then
                            dugum1 = New TreeNode
                            dugum1.Text = bd_readLine.Replace(UiStrings.bq(), UiStrings.Bx())
                            RootAna.Nodes.Add(dugum1)
                        End If
                    Else


                        Dim kactane_tab_var As Integer = 0
                        For i = 0 To 100
                            If Mid(bd_readLine(i), 1) = UiStrings.bq() Then
                                kactane_tab_var += 1
                            Else
                                Exit For

                            End If
                        Next

                        Dim ilknode As New TreeNode
                        ilknode.Text = bd_readLine
                        ilknode.Tag = bd_readLine.Split(";"c)(1)

                        Select Case kactane_tab_var
                            Case 7
                                dugum6.Nodes.Add(ilknode)
                            Case 6
                                dugum5.Nodes.Add(ilknode)
                            Case 5
                                dugum4.Nodes.Add(ilknode)
                            Case 4
                                dugum3.Nodes.Add(ilknode)
                            Case 3
                                dugum2.Nodes.Add(ilknode)
                            Case 2
                                dugum1.Nodes.Add(ilknode)

                            ' Only this reader handles depth 1, putting the item beside the
                            ' top-level headings instead of under one of them.
                            Case 1
                                RootAna.Nodes.Add(ilknode)


                        End Select


                    End If

                End If

            Loop
            fs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds under node every material whose code contains the given text anywhere, not only as a
    ''' prefix. Each node shows the code, UiStrings.cy() and the name, and keeps the code in Tag.
    ''' The order follows insertion into publiccollection.
    ''' </summary>
    Private Sub bulon_civataekle(bulon_civata_poz_no_global As String, node As TreeNode, treeview1 As TreeView)
        For Each i In publiccollection

            Dim localMalzeme As malzeme = i

            If localMalzeme.pozno.Contains(bulon_civata_poz_no_global) Then
                Dim neWtv1 As New TreeNode
                neWtv1.Tag = localMalzeme.pozno

                neWtv1.Text = localMalzeme.pozno + UiStrings.cy() + localMalzeme.Malzemeadi

                node.Nodes.Add(neWtv1)

            End If

        Next

    End Sub


End Class
End Namespace
