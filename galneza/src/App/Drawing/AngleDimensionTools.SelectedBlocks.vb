' Collects block inserts whose manufacturing-area attribute is one of four placement values. It
' takes them only from layers that are visible, unfrozen and unlocked, and whose names do not
' contain "EDS_BITIRME". When the selection setting is on, only selected blocks are kept. The
' blocks are sorted by basket number and an angle dimension is drawn for each in a grid of columns
' below a base point, with spacing derived from the scale's denominator. A helper adds a named
' layer only when it is absent and gives it the next value of the document's layer counter as its
' id.
Imports System.Math
Imports galneza

Namespace App.Drawing
Partial Module AngleDimensionTools

#Region "Dikey Konumlandirma"

    Sub ExportSelectedBlocks(ByVal PointBasePoint As ObjLib.Vector)
        ' When true, only entities currently selected are gathered; otherwise every qualifying
        ' block on the eligible layers is taken.
        Dim vectorcizgiyok As Boolean = edsClass.VectorSeciliNesneler
        Dim Olcek As String = edsClass.VectorOlcek

        Clipboard.SetText(VectorPath)

        Dim selectedObjects As New List(Of ObjLib.BlockInsert)
        Dim Yatay_Allari As New List(Of String)
        For Each tLayer As ObjLib.Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.Layers.Container.Values
            If tLayer.IsVisible And tLayer.isFrozen = False And tLayer.IsLocked = False Then
                If tLayer.Name.Contains("EDS_BITIRME") = False Then
                    ' Entities are stored as GCHandle pointers, so each is resolved back to its
                    ' managed object before its type is checked.
                    For Each ptr As IntPtr In tLayer.CollectionEntities
                        Dim gch = Runtime.InteropServices.GCHandle.FromIntPtr(ptr)
                        Dim ent = CType(gch.Target, ObjLib.Entity)
                        If ent.TypeAlt = ObjLib.EntityType.Insert Then
                            Dim tBlock As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                            Dim imalatYeri As String = If(tBlock.Attributes.ContainsKey(AttributeImalatAlan), tBlock.Attributes(AttributeImalatAlan).DefaultValue, String.Empty)
                            If imalatYeri = SEPETYERLESIM_DIKEY OrElse imalatYeri = SEPETYERLESIM_YATAYSAG OrElse imalatYeri = SEPETYERLESIM_YATAYSOL OrElse imalatYeri = SEPETYERLESIM_DIGER Then

                                If vectorcizgiyok Then
                                    If ent.Selected Then
                                        Dim block As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)

                                        ' The key puts the basket number first so sorting groups
                                        ' by it; the loop below recovers the handle as the field
                                        ' after the first tab.
                                        Yatay_Allari.Add(block.Attributes(AttributeSepetNo).DefaultValue & SECIMEYAPISTIR & block.Handle.ToString)
                                        selectedObjects.Add(block)

                                    End If
                                Else
                                    Dim block As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)

                                    Yatay_Allari.Add(block.Attributes(AttributeSepetNo).DefaultValue & SECIMEYAPISTIR & block.Handle.ToString)
                                    selectedObjects.Add(block)

                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' This is a string sort, so basket numbers order by text: "10" comes before "2".
        Yatay_Allari.Sort()

        ' This replaces only the local copy of the scale, not the shared setting.
        If Olcek = "GOSTERILMEYECEK" Then Olcek = EDSVARSAYILANOLCEK


        ' The denominator after "/" is converted implicitly. For "1/50", carpim = 1/(50*0.1) =
        ' 0.2, so birakma below becomes 1500*0.2 = 300.
        Dim carpim As Double = 1 / (Olcek.Split("/")(1) * 0.1)

        ' At the real scale the multiplier is forced to 1, which gives a vertical step of 1500.
        If Olcek = GercekOlcek Then carpim = 1

        Dim birakma As Integer = 1500 * carpim
        Dim yaziList As New List(Of String)
        Dim blockCounter As Integer = 0
        Dim sutunno As Integer = 0
        ' Column width defaults to 200 for any denominator that is not listed below.
        Dim genislik As Integer = 200


        ' The string denominator is compared with integer cases through implicit conversion.
        Select Case Olcek.Split("/")(1)
            Case 100
                genislik = 400
            Case 200
                genislik = 200
            Case 300
                genislik = 150
            Case 400
                genislik = 100
            Case 500
                genislik = 100

        End Select



        For Each item As String In Yatay_Allari

            Dim YatayAlanHandle As String = item.Split(vbTab)(1)

            Dim Block As ObjLib.BlockInsert = Nothing

            ' This is a linear search by handle; the jump leaves the loop at the first match, and
            ' Block stays Nothing if no handle matches.
            For Each tmpBlock As ObjLib.BlockInsert In selectedObjects

                If tmpBlock.Handle.ToString = YatayAlanHandle Then

                    Block = tmpBlock
                    GoTo devamet

                End If


            Next

devamet:


            If Block IsNot Nothing Then

                blockCounter += 1
                Dim SepetNO_ As String = Block.Attributes(AttributeSepetNo).DefaultValue
                Dim ImalatAlan_ As String = Block.Attributes(AttributeImalatAlan).DefaultValue
                Dim AktarimAraligi_ As Integer = Block.Attributes(AttributeAktarimAraligi).DefaultValue
                Dim sureYazi = ObjLib.ActiveDocumentHost.ActiveMainform1.Hesaplamalar.SurelerYazmaislemi(Block)
                Dim dosyaYolu As String = VectorPath & Block.Attributes(AttributeDosyaAdi).DefaultValue
                Dim YatayKonumlandirma As ObjLib.direktasimatip = Block.Attributes(AttributeRotasyonTipi).DefaultValue
                Dim sonuc As String = ObjLib.ActiveDocumentHost.ActiveMainform1.Hesaplamalar.BitirmeSurelerinHesaplamasi(YatayKonumlandirma, ImalatAlan_)
                If Block.Attributes.ContainsKey(AttributeEuclidDistans) Then
                    Dim EuclidDistance As String = Block.Attributes(AttributeEuclidDistans).DefaultValue
                End If
                Dim EuclidDistanceSure As Double = 0
                ' The value has the form "name=number"; when it is marked as multiple, entries are
                ' separated by "|" and the largest number wins. For example, "a=3|b=7" gives 7. A
                ' value without "=" makes the index lookup throw.
                If Block.Attributes.ContainsKey(AttributeEuclidDistance) Then
                    Dim Distance As String = Block.Attributes(AttributeEuclidDistance).DefaultValue
                    If Distance <> GOSTERILMEYECEK Then

                        If Distance.Contains(COKLU) Then
                            Dim tmpEclidList = Distance.Split("|")
                            For i As Integer = 0 To tmpEclidList.Count - 1
                                If tmpEclidList(i).Split("=")(1) > EuclidDistanceSure Then EuclidDistanceSure = tmpEclidList(i).Split("=")(1)
                            Next
                        Else
                            EuclidDistanceSure = Distance.Split("=")(1)
                        End If

                        ' X advances one column width per column, and Y steps down by birakma.
                        ' Because the counter is incremented first, the first block sits one step
                        ' below the base point.
                        Dim tmpbasepoint = PointBasePoint + New ObjLib.Vector(sutunno * genislik, blockCounter * birakma * -1, 0)

                        DrawAngleDimension(Block, tmpbasepoint)

                        ' Since the counter is at least 1 here, any birakma of 146 or more
                        ' satisfies 2*birakma > 290. For example, with 300, every block starts a
                        ' new column at the top.
                        If (blockCounter + 1) * birakma > 290 Then
                            blockCounter = 0
                            sutunno += 1
                        End If

                    Else
                        ' A block whose distance is marked as not shown is not drawn; the user is
                        ' told its basket number instead.
                        If Block.Attributes.ContainsKey(AttributeSepetNo) Then
                            MsgBox(CStr(Block.Attributes(AttributeSepetNo).DefaultValue) & EDSUYARIYATAYBIRLESTIR)

                        End If
                    End If
                End If
            End If
        Next

        ' Zoom is switched off before the view is fitted to all content and redrawn.
        ObjLib.ActiveDocumentHost.ActiveDoc1.ZoomEnabled(False)
        ObjLib.ActiveDocumentHost.ActiveDoc1.ZoomExtend()
        ObjLib.ActiveDocumentHost.ActiveDoc1.Redraw()
    End Sub


    ''' <summary>
    ''' Does nothing if a layer with this name already exists, so repeated calls are harmless.
    ''' </summary>
    Private Sub CreateLayer(ByVal LayerName As String, ByVal LineType As ObjLib.CizgiTipi, ByVal LineColor As ObjLib.AciColor, ByVal LineWeight As ObjLib.LineWeight)
        If ObjLib.ActiveDocumentHost.ActiveDoc1.Layers.Container.CheckIfLayerExist(LayerName) = False Then

            Dim tmpLayer As New ObjLib.Layers(LayerName, LineColor, False, False, True, LineType, LineWeight, True)
            ' The counter is incremented before it is assigned, so each new layer gets an id one
            ' higher than the last one created.
            ObjLib.ActiveDocumentHost.ActiveDoc1.LayersCounter += 1
            tmpLayer.GlID = ObjLib.ActiveDocumentHost.ActiveDoc1.LayersCounter
            tmpLayer.LineKalinlikAyarla(LineWeight)
            ' The container is keyed by layer name, which is the same key checked above.
            ObjLib.ActiveDocumentHost.ActiveDoc1.Layers.Container.Add(tmpLayer.Name, tmpLayer)

        End If

    End Sub
#End Region

End Module
End Namespace
