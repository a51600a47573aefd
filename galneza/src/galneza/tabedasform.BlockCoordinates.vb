' Click handlers on a partial form class that export block coordinates and switch editing state.
' The export handler first scans every visible, unfrozen, unlocked layer and collects block
' inserts whose point-type attribute matches a fixed set of resource values. It then turns each
' collected block into one delimited text line: its description, its position converted to
' EPSG:4326, and a label built from its attributes. All lines go to
' AngleDimensionTools.BuildReport. The other handlers open a FormSalt window at the cursor, reset
' drawing modes, pass the selected block to the line form, and create or activate a label layer.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports App.Drawing

Namespace galneza
    Partial Public Class tabedasform
        Inherits Form

        Private Sub ExportBlockCoordinates(sender As Object, e As EventArgs) Handles CoordinatePointsMenu.Click

            ' In demo mode the handler stops before it touches the clipboard or scans anything.
            If ActiveDocumentHost.ActiveMainform1.CaizDemo() Then
                DemoMessage()
                Exit Sub
            End If
            Clipboard.SetText(My.TextResource1_tr.String18)
            Dim BeyintList As New List(Of BlockInsert)
            Dim self_check As Boolean = False
            ' When SeciliBeyintIndex is 0, only layers whose name contains OGMESELTIP are scanned.
            ' Otherwise only layers whose name lacks it are scanned, because the Boolean result of
            ' Contains is compared with self_check.
            If ActiveDocumentHost.ActiveMainform1.CaizEdasForm.SeciliBeyintIndex = 0 Then self_check = True
            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.LayerTable.CollectionLayers.Values
                If layer.IsVisible And Not layer.isFrozen And Not layer.IsLocked Then
                    If layer.Name.Contains(My.TextResource1_tr.OGMESELTIP) = self_check Then
                        For Each entityPtr As IntPtr In layer.CollectionEntities
                            ' Layer entity collections hold GCHandle pointers, so each pointer is
                            ' turned back into its managed Entity before its type is checked.
                            Dim entity1 As GCHandle = GCHandle.FromIntPtr(entityPtr)
                            Dim entity As Entity = entity1.Target
                            If entity.TypeAlt = TipBilgisi.BlockInsert Then
                                ' This narrowing assignment is only reached after TypeAlt has
                                ' identified the entity as a block insert.
                                Dim bi As BlockInsert = entity
                                If bi.Attributes IsNot Nothing Then
                                    ' Blocks without a NOKTATIPI attribute are skipped here, so
                                    ' the later NOKTATIPI lookup for collected blocks cannot miss.
                                    If bi.Attributes.ContainsKey(My.TextResource1_tr.NOKTATIPI) Then
                                        Dim val As String
                                        val = bi.Attributes(My.TextResource1_tr.NOKTATIPI).DefaultValue
                                        Select Case val
                                            ' A block is collected only when its point type equals
                                            ' one of these nine resource values; any other value
                                            ' drops it.
                                            Case My.TextResource1_tr.topografikkose, My.TextResource1_tr.topografikkose1, My.TextResource1_tr.topografikkose2, My.TextResource1_tr.String4, My.TextResource1_tr.topografikkose3, My.TextResource1_tr.topografikkose4, My.TextResource1_tr.topografikkose5, My.TextResource1_tr.topografikkose6, My.TextResource1_tr.topografikkose7
                                                BeyintList.Add(bi)
                                        End Select

                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            Dim sonuclist As New List(Of String)
            Dim index As Integer = 0
            For Each bi As BlockInsert In BeyintList
                index = index + 1
                ' These lookups have no ContainsKey guard, so every collected block is expected to
                ' carry the ACIKLAMA, hesaplatipi, UKS_NO and FFFF attributes.
                Dim LiderAciklama As String = bi.Attributes(My.TextResource1_tr.ACIKLAMA).DefaultValue
                Dim noktatipi As String = bi.Attributes(My.TextResource1_tr.NOKTATIPI).DefaultValue
                Dim hesapla As HesaplaTipi
                ' The attribute text is converted implicitly into the HesaplaTipi enum and drives
                ' the label prefix chosen below.
                hesapla = bi.Attributes(My.TextResource1_tr.hesaplatipi).DefaultValue

                Dim DegisenBlok As Object = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.Modify_Block(bi)
                Dim EtiketAdı As String = My.TextResource1_tr.String18 & bi.Attributes(My.TextResource1_tr.UKS_NO).DefaultValue
                Dim ImalatTipi As direktasimatip
                ImalatTipi = bi.Attributes(My.TextResource1_tr.FFFF).DefaultValue
                Dim SecilenGrup As String = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.COMBO_SECTIGI_GRUP(ImalatTipi, noktatipi)
                Dim KaynakNoktadakiHat As String = ""
                If bi.Attributes.ContainsKey(My.TextResource1_tr.jsondaoncekinokta) Then
                    KaynakNoktadakiHat = bi.Attributes(My.TextResource1_tr.jsondaoncekinokta).DefaultValue
                End If

                Dim CbKullanılacakImlt As String = ""
                ' The label is built only when the yagisdokumhesaplatipi attribute exists;
                ' otherwise an empty string is appended to the line.
                If bi.Attributes.ContainsKey(My.TextResource1_tr.yagisdokumhesaplatipi) Then
                    ' Each of the four HesaplaTipi cases gives a different prefix; any other value
                    ' leaves the prefix empty, though suffixes can still follow.
                    Select Case hesapla
                        Case HesaplaTipi.Normal_Hesapla
                            CbKullanılacakImlt = My.TextResource1_tr.hm
                        Case HesaplaTipi.Y
                            CbKullanılacakImlt = My.TextResource1_tr.hs
                        Case HesaplaTipi.D
                            CbKullanılacakImlt = My.TextResource1_tr.hsd
                        Case HesaplaTipi.Yok
                            CbKullanılacakImlt = My.TextResource1_tr.hsy
                    End Select

                    Dim ımıtext As Object = bi.Attributes(My.TextResource1_tr.yagisdokumhesaplatipi).DefaultValue
                    ' The attribute value is appended after the String18 separator unless it
                    ' equals hesaplatipi1, in which case the label keeps only its prefix.
                    If ımıtext <> My.TextResource1_tr.hesaplatipi1 Then
                        CbKullanılacakImlt &= My.TextResource1_tr.String18 & ımıtext
                    End If
                    ' Only blocks of point type String4 get the imalatacisi value, wrapped between
                    ' String21 and String22.
                    If noktatipi = My.TextResource1_tr.String4 Then
                        If bi.Attributes.ContainsKey(My.TextResource1_tr.imalatacisi) Then
                            CbKullanılacakImlt &= My.TextResource1_tr.String21 & bi.Attributes(My.TextResource1_tr.imalatacisi).DefaultValue & My.TextResource1_tr.String22
                        End If
                    End If
                End If

                Dim diger_hat_anaesik_mesafesi As Double = 0
                If bi.Attributes.ContainsKey(My.TextResource1_tr.diggerkuyulariletenhatmesafe) Then
                    Dim val As String = bi.Attributes(My.TextResource1_tr.diggerkuyulariletenhatmesafe).DefaultValue
                    If val.Contains(My.TextResource1_tr.lg) Then
                        Dim thval As String() = val.Split("|")
                        For si As Integer = 0 To thval.Count - 1
                            If CDbl(thval(si).Split("=")(1)) > diger_hat_anaesik_mesafesi Then diger_hat_anaesik_mesafesi = CDbl(thval(si).Split("=")(1))
                        Next
                    ElseIf val.Contains(My.TextResource1_tr.cpma) Then
                        diger_hat_anaesik_mesafesi = CDbl(val.Split("=")(1))
                    End If
                End If


                Dim adres As List(Of String)
                adres = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.obruadreshesapla()
                Dim komsuApsinList As List(Of String)
                Dim komsuApHesaplaTipleri As List(Of String)
                Dim komsuApDurumlar As List(Of String)
                Dim komsuApIckotlar As List(Of String)
                komsuApsinList = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.komsuApsinBul()
                komsuApHesaplaTipleri = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.komsuApHesaplaBul()
                komsuApDurumlar = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.komsuApDurumBul()
                komsuApIckotlar = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.komsuiletigiApIckotBul()
                Dim BinaList As List(Of PolyLineObj)
                BinaList = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.komsuBinalar()


                Dim sonuc As String = ""
                ' The page-match origin is added to the block origin to get absolute document
                ' coordinates. For example, a block X of 12.5 with an origin X of 500000 gives
                ' 500012.5 before conversion.
                Dim NoktaKoordinati1 As Double = ActiveDocumentHost.ActiveDoc1.ImportSettings.PageMatch.Origin.X
                Dim NoktaKoordinati2 As Double = ActiveDocumentHost.ActiveDoc1.ImportSettings.PageMatch.Origin.Y
                ' Fields follow a fixed order: description, then the first and second converted
                ' coordinates, each ended by the lg separator, then the label with no trailing
                ' separator.
                sonuc = sonuc & LiderAciklama & My.TextResource1_tr.lg

                Dim orgdmacar() As Double = {bi.Origin.X + NoktaKoordinati1, bi.Origin.Y + NoktaKoordinati2}
                Dim orgdmac(0) As Double
                ' The absolute position is converted from the document's coordinate system to
                ' EPSG:4326, and the first two elements of the result are used.
                Dim orgtrmac() As Double = coord_ozel.ConvertCoord(ActiveDocumentHost.ActiveDoc1.CoordinateSystem, 4326, orgdmacar, orgdmac)

                ' Only X and Y are converted; Z is copied unchanged from the block origin and is
                ' not written to the line.
                Dim NoktaKoordinatlari As New Vector(orgtrmac(0), orgtrmac(1), bi.Origin.Z)
                ' Coordinates are rounded to 8 decimals, and the String27 text is then replaced
                ' with String28 in the number's string form.
                sonuc = sonuc & Math.Round(NoktaKoordinatlari.X, 8).ToString().Replace(My.TextResource1_tr.String27, My.TextResource1_tr.String28) & My.TextResource1_tr.lg
                sonuc = sonuc & Math.Round(NoktaKoordinatlari.Y, 8).ToString().Replace(My.TextResource1_tr.String27, My.TextResource1_tr.String28) & My.TextResource1_tr.lg
                sonuc &= CbKullanılacakImlt

                sonuclist.Add(sonuc)
            Next
            ' The report gets one line per collected block, in the order the layers and entities
            ' were enumerated.
            AngleDimensionTools.BuildReport(sonuclist, 4326)
            sonuclist = Nothing

        End Sub

        Private Sub ShowSaltForm(sender As Object, e As EventArgs) Handles ButtonFifteen.Click
            ' A missing window is created, and a hidden one is disposed and replaced. A window
            ' that is already visible is reused, moved to the cursor and shown again with the main
            ' form as owner.
            If edsClass.FormSaltYeni Is Nothing Then
                edsClass.FormSaltYeni = New FormSalt
            ElseIf Not edsClass.FormSaltYeni.Visible Then
                edsClass.FormSaltYeni.Dispose()
                edsClass.FormSaltYeni = Nothing
                edsClass.FormSaltYeni = New FormSalt
            End If
            edsClass.FormSaltYeni.Location = New System.Drawing.Point(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
            edsClass.FormSaltYeni.Show(ActiveDocumentHost.ActiveMainform1)
        End Sub

        Private Sub ResetDrawType(sender As Object, e As EventArgs) Handles MenuItemTwelve.Click
            Try
                ' The working mode and the selection mode are both set to DrawType.Z, and any
                ' failure is shown in a message box.
                ActiveDocumentHost.ActiveDoc1.WorkingMode = DrawType.Z
                ActiveDocumentHost.ActiveDoc1.SecimYapabilirMi = DrawType.Z

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try


        End Sub

        Private Sub ProcessSelectedBlock(sender As Object, e As EventArgs) Handles MenuItemEleven.Click
            Try

                ' With no selected block, the user is told so and nothing else runs.
                If ActiveDocumentHost.ActiveMainform1.CaizEdasForm.SeciliBeyint Is Nothing Then MsgBox(My.TextResource1_tr.String29) : Exit Sub
                Dim secilibeyint As BlockInsert = ActiveDocumentHost.ActiveMainform1.CaizEdasForm.SeciliBeyint
                ActiveDocumentHost.ActiveMainform1.CaizHatForm.AktifBeyinOk(secilibeyint)

                ' After the block is passed to AktifBeyinOk, the selection is cleared, the view is
                ' redrawn and the selection is re-added. Any exception in this sequence is
                ' swallowed silently.
                ActiveDocumentHost.ActiveDoc1.Selected_clearAll(False)
                ActiveDocumentHost.ActiveDoc1.Draw()
                ActiveDocumentHost.ActiveDoc1.Selected_Add()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub CreateHighlightLayer(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
            Dim layer As Layers = Nothing
            Dim cizgitipi As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineType_GET(1)
            ' The label layer is created only once, with a grey colour and line type 1. When it
            ' already exists, the stored instance is reused.
            If ActiveDocumentHost.ActiveDoc1.LayerTable.CollectionLayers.ContainsKey(MY_ETIKET_GATE.KatmanAdi) = False Then
                layer = New Layers(MY_ETIKET_GATE.KatmanAdi, New AciColor(0.5, 0.5, 0.5), False, False, True, cizgitipi, LineWeight.Default, True)
                ' GlobalLayerId is incremented before it is assigned, so the new layer gets an id
                ' that no earlier layer has used.
                ActiveDocumentHost.ActiveDoc1.GlobalLayerId += 1
                layer.GlID = ActiveDocumentHost.ActiveDoc1.GlobalLayerId
                ActiveDocumentHost.ActiveDoc1.LayerTable.CollectionLayers.Add(layer.Name, layer)
                layer.LineKalinlikAyarla(layer._LineWeight)
            Else
                layer = ActiveDocumentHost.ActiveDoc1.LayerTable.CollectionLayers.Item(MY_ETIKET_GATE.KatmanAdi)
            End If
            If ActiveDocumentHost.ActiveDoc1 IsNot Nothing Then
                ' The layer becomes the active layer and is forced visible. LeaderEtiketiOk is
                ' then cleared before SelectLayer is called with bmdstr.
                ActiveDocumentHost.ActiveDoc1.LayerTable.AktifKatman = layer
                If layer.IsVisible = False Then layer.IsVisible = True
                edsClass.LeaderEtiketiOk = ""
                ActiveDocumentHost.ActiveDoc1.SelectLayer(MY_ETIKET_GATE.bmdstr)
            End If
        End Sub


    End Class
End Namespace
