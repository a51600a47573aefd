' Loads a feeder's measured hourly load data and network tables, prepares the drawn network and
' runs a power-flow calculation for the chosen date range. Button3_Click drives the whole
' sequence. verioku reads the analyzer match, the hourly analyzer and transformer readings and the
' embedded cable table, then resets branches and nodes. veriHazirla ties transformer blocks and
' their feed paths to nodes, runs the power flow and sizes the report vectors. tekhatyap finishes
' the calculation. The steps share NetworkPlanner, AnalizorYukProfili, TrafoYukProfili,
' KesitDirencBilgileri and PowerFlowObj, so verioku must run before veriHazirla, because the
' report vector length comes from the analyzer profile.
Imports App.Drawing
Imports ObjLib

Namespace galneza
Public Class DataForm
    ''' <summary>
    ''' Runs in a fixed order: the layer is shown and node lines are reset, then source blocks are
    ''' collected and analysed before any file is read, because veriHazirla later uses
    ''' NetworkPlanner.SourceBlocks, Nodes and Branches as they stand after these calls.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ObjLib.ActiveDocumentHost.ActiveDoc1.LayerVisible = True
        ResetNodeHatlar()

        NetworkPlanner.CollectSourceBlocks()
        NetworkPlanner.RunAnalysis(New ProgressBar)
        verioku()
        ' verioku sets WarningCount from the analyzer file, and zero means no row matched the
        ' feeder id. The remaining steps are then skipped, so no power flow runs without load
        ' data.
        If NetworkPlanner.WarningCount = 0 Then Exit Sub
        veriHazirla()
        tekhatyap()

    End Sub


    Sub verioku()
        NetworkPlanner.StartTime = DateTimePicker1.Value
        NetworkPlanner.EndTime = DateTimePicker2.Value
        ' CInt throws if TextFiderID does not hold a number, so the handler fails before any data
        ' is cleared.
        NetworkPlanner.IterationCount = CInt(TextFiderID.Text)

        ' The day count includes both ends. For example, a start on the 1st and an end on the 3rd
        ' gives 2 + 1 = 3 days, so each hourly array below gets 72 slots, indexed 0 to 71.
        Dim donemgunsayisi As Integer = DateDiff(DateInterval.Day, NetworkPlanner.StartTime.Date, NetworkPlanner.EndTime.Date) + 1
        'veritabani bilgileri sifirlaniyor
        AnalizorYukProfili.Clear()
        'yuke aktarilacak analizor seriNo bulunuyor
        NetworkPlanner.WarningCount = 0

        ' The first file maps a feeder id in column 0 to an analyzer number in column 1. Lines
        ' containing split_str are skipped. Every matching line overwrites WarningCount and shows
        ' a message, so the last match wins.
        Using sr As New IO.StreamReader(veritabanilocationAnalizorMucevher) ' öntanımlı kodlama UTF8 kullanır. 
            Do While sr.Peek <> -1
                Dim s As String = sr.ReadLine
                If Not s.Contains(split_str) Then
                    Dim strArray() As String = s.Split(vbTab)
                    ' Unlike the later loops, this one does not filter empty lines, so every line
                    ' without split_str must begin with a number for CDbl.
                    Dim fiderID As Double = CDbl(strArray(0))
                    If fiderID = NetworkPlanner.IterationCount Then
                        NetworkPlanner.WarningCount = CInt(strArray(1))
                        MsgBox(CStr(NetworkPlanner.WarningCount) & " analizor bulundu")
                    End If

                End If

            Loop

        End Using
        ' Without a matching analyzer no readings are loaded. AnalizorYukProfili then stays empty,
        ' and the click handler stops before veriHazirla.
        If NetworkPlanner.WarningCount = 0 Then
            MsgBox(" analizor bulanmadi, işlem iptal...")
            Exit Sub
        End If
        ' Reads the second file's tab-separated rows: serial, timestamp, P, Q, S and V. Empty
        ' lines and lines containing split_str are skipped.
        Using sr As New IO.StreamReader(veritabanilocationAnalizorVeri) ' öntanımlı kodlama UTF8 kullanır. 
            Do While sr.Peek <> -1
                Dim s As String = sr.ReadLine
                If s <> "" And Not s.Contains(split_str) Then
                    Dim strArray() As String = s.Split(vbTab)
                    ' Blank value fields from column 2 on are filled with a fixed numeric text,
                    ' because Double.Parse throws on an empty string.
                    For pp As Integer = 2 To strArray.Count - 1
                        If strArray(pp).Trim = "" Then
                            strArray(pp) = "999999999"
                        End If

                    Next


                    Dim analizorserino As String = strArray(0)
                    Dim cekilenaralik As Date = CDate(strArray(1))
                    Dim p As Double = Double.Parse(strArray(2))
                    Dim q As Double = Double.Parse(strArray(3))
                    Dim s1 As Double = Double.Parse(strArray(4))
                    Dim v As Double = Double.Parse(strArray(5))

                    ' Gives the day offset from StartTime. A row dated before StartTime gives a
                    ' negative value, but the range test below drops such rows.
                    Dim gunnumarasi As Long = DateDiff(DateInterval.Day, NetworkPlanner.StartTime.Date, cekilenaralik.Date)


                    If analizorserino = NetworkPlanner.WarningCount Then

                        ' Only rows dated from StartTime to EndTime, inclusive, are stored, which
                        ' keeps idx inside the arrays sized from donemgunsayisi.
                        If cekilenaralik.Date >= NetworkPlanner.StartTime.Date And cekilenaralik.Date <= NetworkPlanner.EndTime.Date Then

                            Dim trsaati As TimeSpan = cekilenaralik.TimeOfDay

                            Dim saat_Bilgisi As Integer = trsaati.Hours

                            ' Gives the hour slot. For example, with a start on the 1st, a reading
                            ' on the 2nd at 14:30 gives 1 * 24 + 14 = 38. Minutes are dropped, so
                            ' two readings in the same hour share a slot and the later line
                            ' overwrites the earlier one.
                            Dim idx As Integer = gunnumarasi * 24 + saat_Bilgisi

                            ' The first in-range row for a serial allocates all four arrays at
                            ' full period length. Hours with no reading keep the default 0.
                            If Not AnalizorYukProfili.ContainsKey(analizorserino) Then
                                Dim y As New YukProfili
                                y.p = New Double(donemgunsayisi * 24 - 1) {}
                                y.q = New Double(donemgunsayisi * 24 - 1) {}
                                y.s = New Double(donemgunsayisi * 24 - 1) {}
                                y.v = New Double(donemgunsayisi * 24 - 1) {}
                                y.p(idx) = p
                                y.q(idx) = q
                                y.s(idx) = s1
                                y.v(idx) = v
                                AnalizorYukProfili.Add(analizorserino, y)

                            Else
                                Dim y As YukProfili = AnalizorYukProfili(analizorserino)
                                y.p(idx) = p
                                y.q(idx) = q
                                y.s(idx) = s1
                                y.v(idx) = v
                            End If

                        End If
                    End If

                End If

            Loop

        End Using
        ' The transformer file follows the header text above: the code is in column 0 and the date
        ' in column 2, with P, Q and S in columns 3 to 5. Column 1 is not read, and there is no
        ' split_str filter here.
        TrafoYukProfili.Clear()
        Using sr As New IO.StreamReader(veritabaniLocationDs40) ' öntanımlı kodlama UTF8 kullanır. 
            Do While sr.Peek <> -1
                Dim s As String = sr.ReadLine
                '"Trafo_AEK_Kodu,	Trafo_TR_CBS_Kodu,	Tarih,	P(kW),	Q(kvar),	S(kVA)"
                If s <> "" Then
                    Dim strArray() As String = s.Split(vbTab)
                    For pp As Integer = 3 To strArray.Count - 1
                        If strArray(pp).Trim = "" Then
                            strArray(pp) = "999999999"
                        End If
                    Next

                    Dim trafoAEKKodu As String = strArray(0)
                    Dim cekilenaralik As Date = CDate(strArray(2))
                    Dim p As Double = Double.Parse(strArray(3))
                    Dim q As Double = Double.Parse(strArray(4))
                    Dim s1 As Double = Double.Parse(strArray(5))
                    Dim gunnumarasi As Long = DateDiff(DateInterval.Day, NetworkPlanner.StartTime.Date, cekilenaralik.Date)


                    If cekilenaralik.Date >= NetworkPlanner.StartTime.Date And cekilenaralik.Date <= NetworkPlanner.EndTime.Date Then

                        Dim trsaati As TimeSpan = cekilenaralik.TimeOfDay

                        Dim saat_Bilgisi As Integer = trsaati.Hours

                        Dim idx As Integer = gunnumarasi * 24 + saat_Bilgisi

                        If Not TrafoYukProfili.ContainsKey(trafoAEKKodu) Then
                            Dim y As New YukProfili
                            ' The transformer profile also allocates zero-filled p_uretim and
                            ' q_uretim arrays that this loop never writes. Unlike the analyzer
                            ' profile, it has no v array.
                            y.p = New Double(donemgunsayisi * 24 - 1) {}
                            y.q = New Double(donemgunsayisi * 24 - 1) {}
                            y.s = New Double(donemgunsayisi * 24 - 1) {}
                            y.p_uretim = New Double(donemgunsayisi * 24 - 1) {}
                            y.q_uretim = New Double(donemgunsayisi * 24 - 1) {}
                            y.p(idx) = p
                            y.q(idx) = q
                            y.s(idx) = s1
                            TrafoYukProfili.Add(trafoAEKKodu, y)

                        Else
                            Dim y As YukProfili = TrafoYukProfili(trafoAEKKodu)
                            y.p(idx) = p
                            y.p(idx) = p
                            y.q(idx) = q
                            y.s(idx) = s1

                        End If

                    End If
                End If

            Loop

        End Using

        KesitDirencBilgileri.Clear()

        Dim strFile As String = yrbikesitler
        Dim [assembly] As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        ' The cable table is an embedded resource whose name is built from the assembly name,
        ' projectlocationResources and yrbikesitler. It is read with the Windows-1254 code page,
        ' not the UTF-8 default used for the data files.
        Using st As IO.Stream = [assembly].GetManifestResourceStream([assembly].GetName().Name & projectlocationResources & strFile)
            Using sr As New IO.StreamReader(st, System.Text.Encoding.GetEncoding(1254))
                Do While sr.Peek >= 0
                    Dim strArray() As String = Split(sr.ReadLine.Trim, vbTab)
                    ' Only lines whose first character equals split_str are table rows. Column 0
                    ' without the marker is the conductor name, and column 1 equal to 3 marks
                    ' three-phase. Columns 2 to 4 give the maximum current, resistance and
                    ' reactance.
                    If Strings.Left(strArray(0), 1) = split_str Then
                        Dim kesidirenc As New KabloKesitBilgisi
                        kesidirenc.iletken = strArray(0).Replace(split_str, "")
                        If CDbl(strArray(1)) = 3 Then
                            kesidirenc.Trifaze = True
                        Else
                            kesidirenc.Trifaze = False
                        End If

                        kesidirenc.MaxAkim = CDbl(strArray(2))
                        kesidirenc.Direnc = CDbl(strArray(3))
                        kesidirenc.Reactance = CDbl(strArray(4))
                        KesitDirencBilgileri.Add(kesidirenc.iletken, kesidirenc)
                        kesidirenc = Nothing

                    End If
                Loop
            End Using
        End Using

        ' Each branch's processed flag, P, R and length are reset for a new run. R is taken from
        ' the cable table by the branch's Kesit code, and a code that is not found leaves R at 0.
        ' Such codes are collected once each in bulunamayankodlar.
        Dim bulunamayankodlar As New List(Of String)
        For Each ogHat As PlanlamaOgHat In NetworkPlanner.Branches
            ogHat.islemgordu = False
            ogHat.P = 0
            ogHat.R = 0
            ogHat.Uzunluk = 0
            If KesitDirencBilgileri.ContainsKey(ogHat.Kesit) Then
                ogHat.R = KesitDirencBilgileri(ogHat.Kesit).Direnc

            Else
                If Not bulunamayankodlar.Contains(ogHat.Kesit) Then
                    bulunamayankodlar.Add(ogHat.Kesit)
                End If

            End If
        Next



        ' Node processed flags are cleared so that the later analysis starts from an unvisited
        ' network.
        For Each bus As PlanlamaNodes In NetworkPlanner.Nodes
            bus.islemgordu = False
        Next

    End Sub
    Sub veriHazirla()

        ' These collections are read further down. Clearing them first keeps results from an
        ' earlier click out of this run.
        TrafoBeslemeYollari.Clear()
        Baraisaretleri.Clear()
        YenibaraArasiHatCollection.Clear()
        If PowerFlowObj Is Nothing Then
            PowerFlowObj = New PowerAnaliz
        End If
        Dim trafolar As List(Of BlockInsert) = PowerFlowObj.trafolar
        trafolar.Clear()
        ' For each source block, looks for a node within twice the planner tolerance of its
        ' origin. Each hit replaces HesaplanacakFiderBasiNode, so with several source blocks the
        ' last match wins, and with no match the previous value stays.
        For Each b As BlockInsert In NetworkPlanner.SourceBlocks

            Dim hesaplananbara As PlanlamaNodes = Nothing
            Dim en_yakinbara As PlanlamaNodes = PlanningNodeLookup.FindNodeNear(b.Origin, NetworkPlanner.Tolerance * 2)
            If Not en_yakinbara Is Nothing Then hesaplananbara = en_yakinbara
            If Not hesaplananbara Is Nothing Then HesaplanacakFiderBasiNode = hesaplananbara
        Next

        ' Counts the branches touching each node with a nested pass over nodes and branches. A
        ' branch whose two ends are the same node counts once because of the Or.
        For Each bus As PlanlamaNodes In NetworkPlanner.Nodes
            For Each obj As PlanlamaOgHat In NetworkPlanner.Branches
                If obj.BagliNode1.ID = bus.ID Or obj.BagliNode2.ID = bus.ID Then
                    bus.BagliHatSayisi += 1
                End If
            Next
        Next


        ' Transformer blocks are found by layer: any layer whose upper-cased name contains
        ' layer_TrName is scanned. Entities are held as GCHandle pointers and turned back into
        ' objects, and only block entities are added to trafolar and given a feed path.
        For Each l As Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.Document.LayerTable.CollectionLayers
            If l.Name.ToUpper.Contains(layer_TrName) Then
                For Each ptr As IntPtr In l.CollectionEntities
                    Dim e As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ptr)
                    Dim obj As Entity = CType(e.Target, Entity)
                    If obj.Type = EntityTypes.anafi_Block Then

                        Dim block As BlockInsert = CType(obj, BlockInsert)
                        trafolar.Add(block)
                        NetworkPlanner.BuildTransformerPath(block)

                    End If
                Next
            End If
        Next

        'trafobeslemekolonlar
        Dim TrafoGruplari As New List(Of List(Of PlanlamaNodes))

        ' Splits each feed path into runs between marked nodes. A marked node closes the open run,
        ' adding itself, and then starts a new run. Nodes in between are added only while a run is
        ' open. For example, with A, B and C marked, the path A,x,B,y,C,z gives [A,x,B] and
        ' [B,y,C]. Nodes before A are not kept, and the open run [C,z] is discarded.
        For Each kvp As KeyValuePair(Of String, List(Of Integer)) In TrafoBeslemeYollari
            Dim kg As Boolean = False
            Dim grup As List(Of PlanlamaNodes) = Nothing
            For Each ind As Integer In kvp.Value
                Dim nod As PlanlamaNodes = PlanningNodeLookup.FindNodeById(ind)
                If Baraisaretleri.Contains(nod) Then
                    If kg Then
                        kg = False
                        grup.Add(nod)
                        TrafoGruplari.Add(grup)

                        grup = New List(Of PlanlamaNodes)
                        kg = True
                        grup.Add(nod)
                    Else

                        grup = New List(Of PlanlamaNodes)
                        kg = True
                        grup.Add(nod)
                    End If

                Else
                    If kg Then
                        grup.Add(nod)
                    End If

                End If
            Next
            grup = Nothing

        Next
        ' A run is kept only if no stored run has the same length and the same node IDs in the
        ' same order. The same run in reverse order counts as a new one.
        For Each ks As List(Of PlanlamaNodes) In TrafoGruplari
            Dim bb As Integer = ks(0).ID
            Dim yy As Integer = ks(ks.Count - 1).ID
            Dim say As Integer = 0
            For Each kk As List(Of PlanlamaNodes) In YenibaraArasiHatCollection
                Dim bb2 As Integer = kk(0).ID
                Dim yy2 As Integer = kk(kk.Count - 1).ID
                If bb = bb2 And yy = yy2 And ks.Count = kk.Count Then
                    Dim control As Boolean = True
                    For ss As Integer = 0 To ks.Count - 1
                        If ks(ss).ID <> kk(ss).ID Then
                            control = False
                            Exit For
                        End If
                    Next
                    If control Then
                        say += 1
                    End If

                End If

            Next
            If say = 0 Then
                YenibaraArasiHatCollection.Add(ks)
            End If
        Next

        For Each bus As PlanlamaNodes In NetworkPlanner.Nodes
            bus.Bagli_tr_cbs_Kodlari = Nothing
        Next

        ' For each feed path, finds the node for each ID by a linear search. The transformer code
        ' is added to the first marked node along the path that does not yet list it, and Exit For
        ' then moves on to the next path.
        For Each kvp As KeyValuePair(Of String, List(Of Integer)) In TrafoBeslemeYollari
            For Each ind As Integer In kvp.Value
                Dim en_yakn_beslemeBencodSatrBara As PlanlamaNodes = Nothing
                For Each bnd As PlanlamaNodes In NetworkPlanner.Nodes
                    If bnd.ID = ind Then
                        en_yakn_beslemeBencodSatrBara = bnd
                        Exit For
                    End If
                Next
                If Baraisaretleri.Contains(en_yakn_beslemeBencodSatrBara) Then
                    If en_yakn_beslemeBencodSatrBara.Bagli_tr_cbs_Kodlari Is Nothing Then
                        en_yakn_beslemeBencodSatrBara.Bagli_tr_cbs_Kodlari = New List(Of String)
                    End If
                    If Not en_yakn_beslemeBencodSatrBara.Bagli_tr_cbs_Kodlari.Contains(kvp.Key) Then
                        en_yakn_beslemeBencodSatrBara.Bagli_tr_cbs_Kodlari.Add(kvp.Key)
                        Exit For
                    End If

                End If
            Next

        Next

        TrafoGruplari = Nothing
        If PowerFlowObj Is Nothing Then
            PowerFlowObj = New PowerAnaliz
        End If
        NetworkPlanner.RunPowerFlowAnalysis()

        ' The click handler only gets here after an analyzer was matched, so this catches the case
        ' where no reading row had that serial and an in-range date.
        If AnalizorYukProfili.Count = 0 Then
            MsgBox("Secilen Analizor Yuk Profili olusturmadı")
            Exit Sub
        End If
        Dim reportPwFlow As LossReport = PowerFlowObj.hattaOlusacakKayipNoktalari
        ' All four report vectors take the hour-slot count of the first analyzer profile. For
        ' example, 3 days give 72 slots, so New Vector(71) {} holds 72 elements, one per hour.
        reportPwFlow.TrLoss = New Vector(AnalizorYukProfili.Values(0).p.Count - 1) {}
        reportPwFlow.AnalizorPower = New Vector(AnalizorYukProfili.Values(0).p.Count - 1) {}
        reportPwFlow.LineLoss = New Vector(AnalizorYukProfili.Values(0).p.Count - 1) {}
        reportPwFlow.MinMaxV = New Vector(AnalizorYukProfili.Values(0).p.Count - 1) {}

        PowerFlowObj.hattaOlusacakKayipNoktalari = reportPwFlow
    End Sub


    ''' <summary>
    ''' Creates PowerFlowObj if veriHazirla did not, so this can run on its own, then hands over to
    ''' tekHatDogruHesap with the argument 7.
    ''' </summary>
    Sub tekhatyap()

        If PowerFlowObj Is Nothing Then
            PowerFlowObj = New PowerAnaliz
        End If
        PowerFlowObj.tekHatDogruHesap(7)



    End Sub
End Class
End Namespace
