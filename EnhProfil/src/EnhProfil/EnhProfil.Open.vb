' Loads a project from an XML file into the active document: the project header fields, map
' points, one route polyline, pole objects and ground obstacle polylines. setcadenhac reads the
' whole file into an XmlDocument, then walks its sections by tag name in a fixed order:
' ProjeBilgileri, NoktaList, PajHatStr, direkList, Engeller. The route section therefore runs
' after the points are loaded and looks up each of its IDs with getPtByID. State is shared through
' AppSession.ActiveDoc1 and AppSession.ActiveMainform1; document collections are cleared and
' refilled, and new entities take IDs from AppSession.GetGlID. Option Compare Text makes the = and
' Select Case string comparisons here case-insensitive, but String.Contains and
' GetElementsByTagName stay case-sensitive.
Option Compare Text

Imports EnhProfil
Imports ObjLib
Imports System.Xml
Imports System.IO
Imports System.Drawing.Drawing2D

Namespace EnhProfil
Partial Public Class EnhProfil

#Region "İş kalemleri"


    ''' <summary>
    ''' Reads the project file at path1 and rebuilds the document's points, route, poles and
    ''' obstacles from it. The project info object is built locally and stored in System_Variables
    ''' only at the very end.
    ''' </summary>
    Sub setcadenhac(path1 As String)

        ' The three map collections are created together, keyed on MapGuzergahlari alone. Later
        ' code clears MapNoktalari and MapEngelleri without a null check, so it relies on them
        ' being created alongside the route list.
        If AppSession.ActiveDoc1.MapGuzergahlari Is Nothing Then
            AppSession.ActiveDoc1.MapGuzergahlari = New List(Of MapGuzergah)
            AppSession.ActiveDoc1.MapNoktalari = New Dictionary(Of String, MapNokta)
            AppSession.ActiveDoc1.MapEngelleri = New List(Of MapEngel)
        End If

        ' Runs before the file is opened, so it still happens when the path is missing or the XML
        ' fails to load.
        Komutlariaktiveet()

        Dim doc1 As XmlDocument = New XmlDocument
        Dim nodeList As XmlNodeList
        Dim i As Integer

        ' FileMode.Open throws FileNotFoundException for a missing path. The Finally block closes
        ' the stream even when Load throws, for example XmlException on malformed XML.
        Dim gelenfileInfo As System.IO.FileStream = New FileStream(path1, FileMode.Open, FileAccess.Read)
        Try
            doc1.Load(gelenfileInfo)
        Finally
            gelenfileInfo.Dispose()
        End Try

        Dim srid As Integer = 0
        Dim projeID As Integer = 0

        ' The line type, color, line weight and layer of layer zero are copied once and reused for
        ' every point and polyline created below. Poles take their styling from System_Variables
        ' instead.
        Dim cz As CizgiTipi = AppSession.ActiveDoc1.LayerZero.LType
        Dim boyut As AciColor = AppSession.ActiveDoc1.LayerZero.LColor
        Dim cal As LineWeight = AppSession.ActiveDoc1.LayerZero.Lweight
        Dim yazi As Layers = AppSession.ActiveDoc1.LayerZero.Layer

        Dim ptx As Vector

        Dim ProjeBilgiileri As ProjeBilgiTip = New ProjeBilgiTip

        nodeList = doc1.GetElementsByTagName("ProjeBilgileri")
        ' Each direct child of a ProjeBilgileri element names a field, and each of that child's
        ' own child nodes, normally one text node, supplies a value. An empty element such as
        ' <Il/> has no child nodes and is skipped, and a field that appears twice keeps the last
        ' value read.
        For i = 0 To nodeList.Count - 1
            Dim Direk1 As Direk = New Direk

            For w1 = 0 To nodeList(i).ChildNodes.Count - 1
                For w2 = 0 To nodeList(i).ChildNodes.Item(w1).ChildNodes.Count - 1
                    Dim strName As String = nodeList(i).ChildNodes.Item(w1).Name
                    Dim strValue As String = nodeList(i).ChildNodes.Item(w1).ChildNodes(w2).InnerText

                    Select Case strName
                        Case "srid"
                            ' CInt converts numeric text with rounding, so "3.6" gives 4. Text
                            ' that is not numeric throws InvalidCastException, which aborts the
                            ' whole load at this point.
                            srid = CInt(strValue)
                        Case "ProjeIDs"
                            projeID = CInt(strValue)
                        Case "MapX"
                            ptx.X = CDbl(strValue)
                        Case "MapY"
                            ptx.Y = CDbl(strValue)

                        Case "TipProjeAdi"
                            ProjeBilgiileri.TipProjeAdi = strValue
                        Case "projeGerilim"
                            ProjeBilgiileri.projeGerilimstr = strValue
                        Case "projeiletken"
                            ProjeBilgiileri.projeiletkenstr = strValue
                        Case "projeDirekTip"
                            ProjeBilgiileri.projeDirekTipstr = strValue
                        Case "projeizolator"
                            ProjeBilgiileri.projeizolatorstr = strValue
                        Case "devresay"
                            ProjeBilgiileri.devresay = strValue
                        Case "bolge"
                            ProjeBilgiileri.bolge = strValue

                        Case "OnaylayanKurum"
                            ProjeBilgiileri.OnaylayanKurum = strValue
                        Case "OnaylayanKurumBirim"
                            ProjeBilgiileri.OnaylayanKurumBirim = strValue
                        Case "KontrolKurum"
                            ProjeBilgiileri.KontrolKurum = strValue
                        Case "KontrolKurumBirim"
                            ProjeBilgiileri.KontrolKurumBirim = strValue

                        Case "ProjeAdi"
                            ProjeBilgiileri.ProjeAdi = strValue
                        Case "Aciklama"
                            ProjeBilgiileri.aciklama = strValue
                        Case "Il"
                            ProjeBilgiileri.ili = strValue
                        Case "Ilce"
                            ProjeBilgiileri.ilcesi = strValue
                        Case "Mahalle"
                            ProjeBilgiileri.mahalle = strValue
                        Case "FirmaAdi"
                            ProjeBilgiileri.firmaAdi = strValue
                        Case "FirmaAdresi"
                            ProjeBilgiileri.firmaAdresi = strValue
                        Case "FirmaIletisim"
                            ProjeBilgiileri.firmailetisim = strValue
                        Case "FirmaVergiNo"
                            ProjeBilgiileri.firmaVergiNo = strValue
                        Case "FirmaVergiDairesi"
                            ProjeBilgiileri.firmaVergiDairesi = strValue
                        Case "ProjeLogo"
                            ProjeBilgiileri.ProjeLogo = strValue
                        Case "ProjeNo"
                            ProjeBilgiileri.ProjeNo = strValue
                        Case "ProjeTarih"
                            ProjeBilgiileri.ProjeTarih = strValue
                        Case "CizenAdi"
                            ProjeBilgiileri.CizenAdi = strValue
                        Case "CizenUnvani"
                            ProjeBilgiileri.CizenUnvani = strValue
                        Case "CizenOdaNo"
                            ProjeBilgiileri.CizenOdaNo = strValue
                        Case "CizenSMMNo"
                            ProjeBilgiileri.CizenSMMNo = strValue
                        Case "ElkMuhAdi"
                            ProjeBilgiileri.ElkMuhAdi = strValue
                        Case "ElkMuhUnvani"
                            ProjeBilgiileri.ElkMuhUnvani = strValue
                        Case "ElkMuhOdaNo"
                            ProjeBilgiileri.ElkMuhOdaNo = strValue
                        Case "ElkMuhSMMNo"
                            ProjeBilgiileri.ElkMuhSMMNo = strValue
                        Case "HarMuhAdi"
                            ProjeBilgiileri.HarMuhAdi = strValue
                        Case "HarMuhUnvani"
                            ProjeBilgiileri.HarMuhUnvani = strValue
                        Case "HarMuhOdaNo"
                            ProjeBilgiileri.HarMuhOdaNo = strValue
                        Case "HarMuhSMMNo"
                            ProjeBilgiileri.HarMuhSMMNo = strValue
                    End Select
                Next w2
            Next w1
        Next i

        ' Exiting here leaves the previous project info, SRID, points and routes in place.
        If projeID = 0 Then
            ' projeID stays 0 when there is no ProjeBilgileri or ProjeIDs element, or when its
            ' value rounds to 0.
            MsgBox("Proje No bulunamadı.")
            doc1 = Nothing
            gelenfileInfo.Dispose()
            nodeList = Nothing
            Exit Sub
        End If

        ' The route list is cleared only once the project ID check has passed.
        AppSession.ActiveDoc1.MapGuzergahlari.Clear()

        If AppSession.ActiveDoc1.selectedObjectProps IsNot Nothing Then
            ' This points the property grid at the project info already held in System_Variables.
            ' The newly read ProjeBilgiileri only replaces it at the end of the method.
            AppSession.ActiveDoc1.selectedObjectProps.SelectedObject = AppSession.ActiveDoc1.System_Variables.ProjeBilgiileri.Ozellikler
        End If

        AppSession.ActiveDoc1.SRID = srid

        ' The label comes only from srid 1 through 7, so srid 3 gives "KS-3". Any other value,
        ' including 4326, falls to Case Else and gives "KS-0".
        If srid <> 0 Then
            Select Case srid
                Case 0
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-0"
                Case 1
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-1"
                Case 2
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-2"
                Case 3
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-3"
                Case 4
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-4"
                Case 5
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-5"
                Case 6
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-6"
                Case 7
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-7"
                Case Else
                    AppSession.ActiveDoc1.defaultCRSShow = "KS-0"
            End Select

            If AppSession.ActiveMainform1.GL_RulerPanel IsNot Nothing Then
                AppSession.ActiveMainform1.GL_RulerPanel.Invalidate()
            End If

            ' 4326 turns on grid display and snapping and updates labels through Application1. Any
            ' other non-zero SRID shows the grid and then updates labels, redraws the grid and
            ' ruler, and refreshes through the Renderer.
            If AppSession.ActiveDoc1.SRID = 4326 Then 'WGS84
                AppSession.ActiveDoc1.LayerZero.Grid.Visible = True
                AppSession.ActiveDoc1.LayerZero.Grid.SnapOn = True
                AppSession.ActiveDoc1.LayerZero.Grid.GridTip = 2
                AppSession.ActiveMainform1.Application1.update_coord_system_labels(AppSession.ActiveDoc1.defaultCRSShow, False)
            ElseIf AppSession.ActiveDoc1.SRID <> 0 Then
                AppSession.ActiveDoc1.LayerZero.Grid.Visible = True
                AppSession.ActiveMainform1.Renderer.update_coord_system_labels(AppSession.ActiveDoc1.defaultCRSShow, False)
                AppSession.ActiveMainform1.Renderer.drawgrid()
                AppSession.ActiveMainform1.Renderer.drawruler()
                AppSession.ActiveMainform1.Renderer.Refresh()
            End If
        End If

        Dim mapOrijin, ozelolcekx, ozelolcekv
        Dim noktaEtiket As String
        Dim mapx, mapy, alt As Double
        Dim kaynakEpsg, hedefEpsg As Integer
        ' Origin and the two axis scales come from the main form's setup data. They are declared
        ' without a type, so the subtraction and multiplication on them later are late-bound. They
        ' are used only for points whose target EPSG is 4326.
        mapOrijin = AppSession.ActiveMainform1.M_KurulumBilgileri.m_map1
        ozelolcekx = AppSession.ActiveMainform1.M_KurulumBilgileri.olcekx
        ozelolcekv = AppSession.ActiveMainform1.M_KurulumBilgileri.olceky
        noktaEtiket = ""
        ' ptout is untyped as well, which is why the code casts it back to Vector with CType
        ' before use.
        Dim ptout
        AppSession.ActiveDoc1.MapNoktalari.Clear()
        nodeList = doc1.GetElementsByTagName("NoktaList")
        ' Each child of a NoktaList element is one point, and that child's own children carry its
        ' fields.
        For i = 0 To nodeList.Count - 1
            Dim myMapnokta As MapNokta
            For j = 0 To nodeList(i).ChildNodes.Count - 1
                ' mapx, mapy, alt, kaynakEpsg, hedefEpsg and noktaEtiket are declared outside this
                ' loop. A point missing one of these elements therefore inherits the previous
                ' point's value, and the first point gets 0 or "".
                myMapnokta = New MapNokta

                For w1 = 0 To nodeList(i).ChildNodes.Item(j).ChildNodes.Count - 1
                    Dim strName As String = nodeList(i).ChildNodes.Item(j).ChildNodes(w1).Name
                    Dim strValue As String = nodeList(i).ChildNodes.Item(j).ChildNodes(w1).InnerText


                    Select Case strName
                        Case "ProjeID"
                            noktaEtiket = strValue
                        Case "ID"
                            myMapnokta.ID = CInt(strValue)
                        Case "Tag"
                            Dim NoktaTipi As String
                            NoktaTipi = strValue
                            Select Case NoktaTipi
                                ' The tag text is compared with the enum member names,
                                ' case-insensitively. Any unrecognised or empty tag is stored as
                                ' the general MapNokta kind.
                                Case PointKind.Direk.ToString
                                    myMapnokta.Tip = PointKind.Direk
                                Case PointKind.Izolator.ToString
                                    myMapnokta.Tip = PointKind.Izolator
                                Case PointKind.Boru.ToString
                                    myMapnokta.Tip = PointKind.Boru
                                Case PointKind.PartNokta.ToString
                                    myMapnokta.Tip = PointKind.PartNokta
                                Case Else
                                    myMapnokta.Tip = PointKind.MapNokta 'Genel anlamda noktalar. 
                            End Select


                        Case "nDD_MapX"
                            ' Double.Parse uses the current culture, so the decimal separator in
                            ' the file must match the running culture's. Otherwise the value
                            ' parses to a different number or throws FormatException.
                            mapx = Double.Parse(strValue)
                        Case "nDD_MapY"
                            mapy = Double.Parse(strValue)
                        Case "nDD_Alt"
                            alt = Double.Parse(strValue)
                        Case "Srid_kaynak"
                            kaynakEpsg = CInt(strValue)
                        Case "Srid_hedef"
                            hedefEpsg = CInt(strValue)
                    End Select


                Next
                ' Without a 4326 target the file's X, Y and altitude are used unchanged as drawing
                ' coordinates.
                ptout = New Vector(mapx, mapy, alt)

                If hedefEpsg = 4326 Then
                    Dim mm = {mapx, mapy}, alt1 = {alt}
                    ' The X/Y pair and the altitude go in as arrays, and the first two elements of
                    ' the result are taken as the converted X and Y. The original altitude is
                    ' kept.
                    Dim pt2 = coord_ozel.ConvertCoord(kaynakEpsg, hedefEpsg, mm, alt1)
                    ptout = New Vector(pt2(0), pt2(1), alt)

                    ' The converted values, read back through nDD_MapX and nDD_MapY, are
                    ' multiplied by 1e8 before the origin is subtracted and each axis is scaled.
                    ' For example, 32.5 becomes 3,250,000,000 at this step. Z is zeroed for the
                    ' scaling and the altitude put back through yukseklik (Z).
                    Dim obj = New Vector(CDbl(ptout.nDD_MapX), CDbl(ptout.nDD_MapY), 0) * 100000000.0
                    ptout = obj - CType(mapOrijin, Vector)
                    ptout.X *= ozelolcekx
                    ptout.Y *= ozelolcekv
                    ptout.yukseklik = alt

                End If

                Dim newGLID = AppSession.GetGlID()
                ' The point entity is created with the layer, color and weight read from layer
                ' zero. Rotation is passed as 0.
                Dim ptEnItem As PointEnt = New PointEnt(CType(ptout, Vector), 0, newGLID, yazi, boyut, cal)
                ptEnItem.kaynak_epsg = kaynakEpsg
                ptEnItem.hedef_epsg = hedefEpsg
                ptEnItem.label = noktaEtiket
                ptEnItem.BBoxupdate()
                ptEnItem.regen()
                myMapnokta.NoktaEnt = ptEnItem
                ' The dictionary key is the point's label, taken from its ProjeID element.
                ' Dictionary.Add throws ArgumentException if two points share a label, including
                ' two points that both lack a ProjeID and inherit the same one.
                AppSession.ActiveDoc1.MapNoktalari.Add(ptEnItem.label, myMapnokta)
                ptEnItem = Nothing
            Next j
        Next i
        ' The route list is cleared a second time, so the document ends up with exactly the one
        ' route built below.
        AppSession.ActiveDoc1.MapGuzergahlari.Clear()

        Dim mapguzergah As MapGuzergah = New MapGuzergah
        ' All PajHatStr entries append their IDs to this single route. Several entries therefore
        ' become one continuous list in file order.
        mapguzergah.myPtIDs = New List(Of Integer)
        AppSession.ActiveDoc1.MapGuzergahlari.Add(mapguzergah)
        nodeList = doc1.GetElementsByTagName("PajHatStr")


        For i = 0 To nodeList.Count - 1
            ' Only the text of the first child node is read. Any entry whose text lacks the
            ' "ExpDep" marker is ignored entirely.
            Dim dizi1 As String = nodeList(i).ChildNodes(0).InnerText
            If dizi1.Contains("ExpDep") Then
                ' For example "ExpDep|3|7|12" splits into "ExpDep", "3", "7", "12", which adds the
                ' IDs 3, 7 and 12.
                Dim s() As String = dizi1.Split("|")
                ' Every non-empty piece between the "|" separators that does not hold the marker
                ' text goes through CInt, which throws on text that is not numeric.
                For j2 = 0 To s.Count - 1

                    If s(j2) <> "" AndAlso Not s(j2).Contains("ExpDep") Then
                        mapguzergah.myPtIDs.Add(CInt(s(j2)))
                    End If
                Next
            End If
        Next

        'Poly objesi çiziliyor.

        Dim vertexListe As New List(Of PolylineVertex)
        For i1 = 0 To mapguzergah.myPtIDs.Count - 1
            ' Each ID from the file is resolved to a loaded point, and that point's NoktaEnt
            ' fields are read directly.
            Dim projePtObj As MapNokta = getPtByID(mapguzergah.myPtIDs(i1))
            Dim newvertex As New PolylineVertex
            ' Only the X and Y of the point entity are used, so the route is drawn flat at Z = 0.
            newvertex.Location = New Vector(projePtObj.NoktaEnt._x, projePtObj.NoktaEnt._y, 0)
            ' The stored ID is replaced with the point entity's own ID. After this loop myPtIDs
            ' holds entity IDs rather than the IDs written in the file.
            mapguzergah.myPtIDs(i1) = projePtObj.NoktaEnt.ID
            vertexListe.Add(newvertex)
        Next
        ' A route without points draws no line.
        If vertexListe.Count > 0 Then
            Dim newGlIDPl = AppSession.GetGlID()

            ' The route polyline uses the layer and line type from layer zero but a fixed
            ' AciColor(1, 1, 0) in place of layer zero's color. Its TypeAlt marks it as
            ' enh_guzergah.
            Dim POLObj As PolyLineObj = New PolyLineObj(0, newGlIDPl, vertexListe.ToArray, False, yazi, New AciColor(1, 1, 0), False, cz, 70)
            POLObj.TypeAlt = EntityType.enh_guzergah
            POLObj.BBoxupdate()
            POLObj.regen()
        End If


        nodeList = doc1.GetElementsByTagName("direkList") 'Yeni model

        ' Each direkList element becomes one Direk, and its fields use the same name/child-text
        ' pattern as ProjeBilgileri.
        For i = 0 To nodeList.Count - 1
            Dim Direk1 As Direk = New Direk 'Yeni bir direk yazılacak

            For w1 = 0 To nodeList(i).ChildNodes.Count - 1
                For w2 = 0 To nodeList(i).ChildNodes.Item(w1).ChildNodes.Count - 1
                    Dim strName As String = nodeList(i).ChildNodes.Item(w1).Name
                    Dim strValue As String = nodeList(i).ChildNodes.Item(w1).ChildNodes(w2).InnerText

                    Select Case strName
                        Case "X"
                            Direk1.StartPt.X = Double.Parse(strValue)
                        Case "Y"
                            Direk1.StartPt.Y = Double.Parse(strValue)
                        Case "TipProje"
                            ' An unknown name shows a message box for that pole and leaves the
                            ' field unset. Parsing then continues with the next field.
                            If enhTipProjeCollection.Contains(strValue) Then
                                Direk1.TipProje = enhTipProjeCollection.Item(strValue)
                            Else
                                MsgBox(strValue & " isminde bir direk tipi bulunamadı.")
                            End If

                        Case "SablonAdi"
                            If enhSablonCollection.Contains(strValue) Then
                                Direk1.SablonEgrisi = enhSablonCollection.Item(strValue)
                            Else
                                MsgBox(strValue & " isminde bir şablon bulunamadı.")
                            End If

                        Case "DirekTip"
                            Direk1.DirekTipi = strValue
                            ' "12/1000" gives DirekBoyu "12" and DirekTepeKuvveti "1000". Without
                            ' a slash, "AG-9" gives DirekBoyu "9". Contains is case-sensitive
                            ' here, so "ag-9" sets no length.
                            If Direk1.DirekTipi.Contains("/") Then
                                Direk1.DirekBoyu = Direk1.DirekTipi.Split("/")(0)
                                Direk1.DirekTepeKuvveti = Direk1.DirekTipi.Split("/")(1)
                            Else
                                If Direk1.DirekTipi.Contains("AG-") Then
                                    Direk1.DirekBoyu = Direk1.DirekTipi.Split("-")(1)
                                End If
                            End If
                        Case "DirekGovde" 'O gövde boyunun bir zararı gözükmüyor.
                            ' The element's value is ignored, and SablonBoyu is always set to 0
                            ' when this element is present.
                            Direk1.SablonBoyu = 0
                        Case "SablonBoyuOzel"
                            Direk1.SablonBoyuOzel = strValue

                        Case "DirekTaO"
                            ' Values are matched to enum member names case-insensitively. A value
                            ' matching no member leaves Direktasiyicitip at its default, and the
                            ' same holds for the traverse and foundation enums below.
                            Select Case strValue
                                Case direktasimatip.Bilye.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.Bilye
                                Case direktasimatip.BuzlanmaHalkasi.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.BuzlanmaHalkasi
                                Case direktasimatip.Harici.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.Harici
                                Case direktasimatip.OdaciliBilye.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.OdaciliBilye
                                Case direktasimatip.OdaciliKolaV.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.OdaciliKolaV
                                Case direktasimatip.Silindir.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.Silindir
                                Case direktasimatip.Sive.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.Sive
                                Case direktasimatip.TarakPakti.ToString
                                    Direk1.Direktasiyicitip = direktasimatip.TarakPakti
                            End Select

                        Case "traversTertip"
                            Select Case strValue
                                Case TraversTertipTip.F.ToString
                                    Direk1.TraversTertipTipi = TraversTertipTip.F
                                Case TraversTertipTip.Fh.ToString
                                    Direk1.TraversTertipTipi = TraversTertipTip.Fh
                                Case TraversTertipTip.Fk.ToString
                                    Direk1.TraversTertipTipi = TraversTertipTip.Fk
                                Case TraversTertipTip.FZH.ToString
                                    Direk1.TraversTertipTipi = TraversTertipTip.FZH
                                Case TraversTertipTip.O.ToString
                                    Direk1.TraversTertipTipi = TraversTertipTip.O
                            End Select
                        Case "traversTipi"
                            Direk1.TraversTipi = strValue


                        Case "traversTipiOrta"
                            Direk1.TraversTipiOrta = strValue

                        Case "traversTipiAlt"
                            Direk1.TraversTipiAlt = strValue
                        ' traversTipiSagSol, izolatorSol and izolatorOrta are accepted but set
                        ' nothing.
                        Case "traversTipiSagSol"

                        Case "izolatorTipiSol"
                            Direk1.izolatorTipi_sol = strValue
                        Case "izolatorSol"

                        Case "izolatorTipiOrta"
                            Direk1.izolatorTipi_orta = strValue
                        Case "izolatorOrta"

                        Case "izolatorTipiSag"
                            Direk1.izolatorTipi_sag = strValue
                        Case "Seksiyoner"
                            Direk1.Seksiyoner = strValue
                        Case "YeraltiGecisi"
                            Direk1.YeraltiGecisi = strValue
                        Case "YTKablo"
                            Direk1.YeraltiKabloKesiti = strValue
                        Case "TemelTipi"
                            Select Case strValue
                                Case enhZeminTip.BuNed.ToString
                                    Direk1.TemelZeminTip = enhZeminTip.BuNed
                                Case enhZeminTip.Kaya.ToString
                                    Direk1.TemelZeminTip = enhZeminTip.Kaya
                                Case enhZeminTip.Standard.ToString
                                    Direk1.TemelZeminTip = enhZeminTip.Standard
                            End Select
                        Case "DirekTesisDurum"
                            Direk1.Direk_Tesis_Durumu = strValue
                        Case "DirekIlTesisDurum"
                            Direk1.Direk_iletken_Tesis_Durumu = strValue
                        Case "TrafoGuc"
                            ' TrafoGuc and KotOteleme are parsed with the current culture.
                            ' Malformed text throws FormatException.
                            Direk1.TrafoGucu = Double.Parse(strValue)
                        Case "KotOteleme"
                            Direk1.KotOteleme = Double.Parse(strValue)
                    End Select
                Next w2
            Next w1
            ' Every pole gets a fresh ID and the electrical symbol layer, color, line type, scale
            ' and weight from System_Variables. Any styling in the file is not used.
            Direk1.ID = AppSession.GetGlID()
            Direk1.Type = EntityType.ENH_Direk
            Direk1.TextObj.TextStyle = AppSession.ActiveDoc1.TextStyleCollection.Standard
            Direk1._Layer = AppSession.ActiveDoc1.System_Variables.ElektrikSembolLayer

            Direk1._Color = AppSession.ActiveDoc1.System_Variables.ElektrikSembolColor
            Direk1.MyLineType = AppSession.ActiveDoc1.System_Variables.ElektrikSembolLType
            Direk1._LineTypeScale = AppSession.ActiveDoc1.System_Variables.ElektrikSembolLTypeScale
            Direk1._LineWeight = AppSession.ActiveDoc1.System_Variables.ElektrikSembolLWeight
            ' regen runs before BBoxupdate here, which is the reverse of the order used for points
            ' and polylines in this method.
            Direk1.regen()
            Direk1.BBoxupdate()
            Dim gc1 As System.Runtime.InteropServices.GCHandle
            ' GCHandle.Alloc makes a normal handle that keeps Direk1 reachable until the handle is
            ' freed. The IntPtr from ToIntPtr is what the layer stores, and GCHandle.FromIntPtr
            ' turns it back into the object.
            gc1 = System.Runtime.InteropServices.GCHandle.Alloc(Direk1)
            Direk1.Handle = System.Runtime.InteropServices.GCHandle.ToIntPtr(gc1)
            ' The pole's handle is registered with its layer only when GetGlID returned a positive
            ' ID.
            If Direk1.ID > 0 Then
                Direk1._Layer.CollectionEntities.Add(System.Runtime.InteropServices.GCHandle.ToIntPtr(gc1))
            End If
            ' This resets only the local structure; the allocated handle itself stays alive.
            gc1 = Nothing

        Next i

        'Zemin Sembolleri çiziliyor
#Region "Zemin sembolleri doğrudan ekleniyor"

        AppSession.ActiveDoc1.MapEngelleri.Clear()
        nodeList = doc1.GetElementsByTagName("Engeller")
        For i = 0 To nodeList.Count - 1
            Dim myMapEngel As MapEngel = New MapEngel

            Dim engelTip As String = ""
            Dim engelLbl As String = ""
            Dim engelasal As String = ""
            Dim engelaralik As Double = 0
            Dim zeminalpha As Double = 0
            Dim myptler As List(Of Vector)
            ' Unlike NoktaList, each child of an Engeller element is a field directly, named by
            ' the child and valued by that child's inner nodes.
            For j = 0 To nodeList(i).ChildNodes.Count - 1
                For w1 = 0 To nodeList(i).ChildNodes.Item(j).ChildNodes.Count - 1
                    Dim strName As String = nodeList(i).ChildNodes.Item(j).Name
                    Dim strValue As String = nodeList(i).ChildNodes.Item(j).ChildNodes(w1).InnerText

                    Select Case strName
                        Case "engelID"
                            myMapEngel.ID = CInt(strValue)
                        Case "engeltype"
                            myMapEngel.Type = CInt(strValue)
                        Case "engelTip"
                            engelTip = strValue
                        Case "engelaralik"
                            engelaralik = Double.Parse(strValue)
                        Case "engelasal"
                            engelasal = strValue
                        Case "engelLbl"
                            engelLbl = strValue
                        Case "zeminalpha"
                            zeminalpha = CDbl(strValue)
                        Case "vertices"

                        Case "NoktaList"
                            'strValue su şekildedir. :x-tab ynokta-tab zyükseklik-kesirölçü|x-y-z|x-y-z| (rapor kısımındakine benzer)
                            myptler = New List(Of Vector)
                            ' For example "10.5<tab>20.25<tab>3|11<tab>21<tab>3" yields two
                            ' points, (10.5, 20.25, 0) and (11, 21, 0). Pieces without exactly
                            ' three tab-separated parts, such as an empty trailing piece, are
                            ' skipped.
                            Dim sayisalptler() As String = strValue.Split("|")
                            For w2 = 0 To sayisalptler.Count - 1
                                Dim sayisalptinfo() As String = sayisalptler(w2).Split(vbTab)

                                If sayisalptinfo.Count = 3 Then
                                    Dim x = Double.Parse(sayisalptinfo(0))
                                    Dim y = Double.Parse(sayisalptinfo(1))
                                    ' z is an Integer 0, so the third field in the file is never
                                    ' used. Every obstacle vertex lies at zero height.
                                    Dim z = 0

                                    ptout = New Vector(x, y, z)

                                    ' kaynakEpsg and hedefEpsg are not read from the obstacle.
                                    ' They hold whatever the last point in the NoktaList section
                                    ' set.
                                    If hedefEpsg = 4326 Then
                                        Dim mm = {x, y}, alt1 As Double() = {z}
                                        Dim pt2 = coord_ozel.ConvertCoord(kaynakEpsg, hedefEpsg, mm, alt1)
                                        ptout = New Vector(pt2(0), pt2(1), z)

                                        ' Same transform as for points: the converted values are
                                        ' scaled by 1e8, the origin is subtracted and each axis is
                                        ' multiplied by its own scale.
                                        Dim obj = New Vector(CDbl(ptout.nDD_MapX), CDbl(ptout.nDD_MapY), 0) * 100000000.0
                                        ptout = obj - CType(mapOrijin, Vector)
                                        ptout.X *= ozelolcekx
                                        ptout.Y *= ozelolcekv
                                        ptout.yukseklik = z
                                    End If
                                    myptler.Add(CType(ptout, Vector))
                                End If
                            Next
                            myMapEngel.ptler = myptler

                    End Select
                Next w1
            Next j

            ' With engelTip "A", engelaralik 5 and engelasal "B" the label becomes
            ' "AExpDep5ExpDepBSembolü". The Double is formatted with the current culture.
            myMapEngel.label = engelTip & "ExpDep" & engelaralik & "ExpDep" & engelasal & "Sembolü"

            vertexListe = New List(Of PolylineVertex)

            ' Vertices are copied in file order, so the polyline follows the point order in
            ' NoktaList.
            For j3 = 0 To myMapEngel.ptler.Count - 1
                Dim newVertex As PolylineVertex
                newVertex = New PolylineVertex
                newVertex.Location = myMapEngel.ptler.Item(j3)
                vertexListe.Add(newVertex)
            Next

            Dim newGlID As Integer = AppSession.GetGlID()
            ' Obstacle polylines take layer zero's color, unlike the route, which uses a fixed
            ' color.
            Dim POLObjA As PolyLineObj = New PolyLineObj(0, newGlID, vertexListe.ToArray, False, yazi, boyut, False, cz, 70)
            ' TypeAlt comes straight from the engeltype number in the file.
            POLObjA.TypeAlt = myMapEngel.Type
            POLObjA.Etiket = myMapEngel.label
            ' Under Option Compare Text "kapalı" also matches. Any other value leaves the polyline
            ' open and unfilled.
            If engelLbl = "Kapalı" Then
                POLObjA._Closed = True
                POLObjA._Filled = True
                POLObjA._Border = True 'Kesinlikle kapalı olarak çiziliyor.
            End If

            ' A missing or zero zeminalpha is replaced with 1 before it is stored.
            If zeminalpha = 0 Then zeminalpha = 1
            POLObjA._alpha = zeminalpha

            POLObjA.BBoxupdate()
            POLObjA.regen()
        Next
#End Region

        ' Project info is stored only after every section has been read. An exception thrown while
        ' parsing points, poles or obstacles leaves the previous project info in place, while the
        ' collections cleared above stay cleared.
        AppSession.ActiveDoc1.System_Variables.ProjeBilgiileri = ProjeBilgiileri
        doc1 = Nothing
        gelenfileInfo.Dispose()
        nodeList = Nothing
    End Sub

#End Region


End Class

End Namespace
