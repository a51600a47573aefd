' Builds one delimited text row per qualifying block insert in the active drawing when the channel
' list menu is clicked, and passes the rows to AngleDimensionTools.ExportLines. A first pass over
' the layers gathers the blocks, each with a sort key made of its code attribute and handle. After
' sorting, each key is resolved back to its block. The block is then matched against nearby
' conductor polylines for a name and given to CableCalculator, which sums loads at its origin.
' ppernode's Expanded flag is set to True for the run and back to False after the export.
Imports ObjLib
Imports App.Drawing

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles the menu click and runs the whole export in one pass, with no input from the user.
    ''' The Expanded reset at the end is reached only when nothing above throws, because there is no
    ''' Try/Finally.
    ''' </summary>
    Private Sub ExportBlockTable(sender As Object, e As EventArgs) Handles ChannelListMenu.Click
        ObjLib.ActiveDocumentHost.ActiveMainform1.ppernode.Expanded = True
        Clipboard.SetText(My.Resources.obraltyapi_secilir)


        ' The two lists are filled together: icerial holds the blocks and icerikodu holds their
        ' text keys, which are later matched back to the blocks by handle.
        Dim icerial As New List(Of BlockInsert)
        Dim icerikodu As New List(Of String)
        For Each curlayer As Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
            If Not curlayer.Name.Contains(My.Resources.curvaltyapi) Then
                For Each objemz In curlayer.CollectionEntities
                    ' Layer entities are stored as GCHandle pointers, so each one is turned back
                    ' into its managed object through FromIntPtr and Target before its type can be
                    ' checked.
                    Dim eachgchdl As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(objemz)
                    Dim eachobj As Entity = eachgchdl.Target
                    If eachobj.TypeAlt = EntityType.planlama_direk Then
                        ' This is a narrowing conversion that throws if an entity whose TypeAlt is
                        ' planlama_direk is not really a BlockInsert.
                        Dim ablockinsert As BlockInsert = eachobj
                        If Not ablockinsert.Attributes Is Nothing Then
                            If ablockinsert.Attributes.ContainsKey(My.Resources.attrkullanici) Then
                                Dim kullanici As String = ablockinsert.Attributes.Item(My.Resources.attrkullanici).DefaultValue
                                If kullanici = My.Resources.nesnekullanici_orgut Then
                                    icerial.Add(ablockinsert)
                                    ' The key starts with the code attribute, so sorting orders
                                    ' the rows by code. The handle comes after the delimiter, so
                                    ' blocks with equal codes are still told apart.
                                    icerikodu.Add(ablockinsert.Attributes.Item(My.Resources.attrkoduekle).DefaultValue & My.Resources.delimeterkullan & ablockinsert.Handle.ToString)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ' Sorting uses ordinary string order, not numeric order. For example, the code "10" sorts
        ' before "9".
        icerikodu.Sort()
        Dim textorclardan As New List(Of String)
        Dim altyapiindex As Integer = 0
        For Each adets In icerikodu
            ' The handle is recovered by splitting on a tab. This works only when delimeterkullan
            ' separates the two parts with a tab and the code value itself holds no tab.
            Dim handlemetni As String = adets.Split(ControlChars.Tab)(1)
            Dim dobj As BlockInsert = Nothing
            ' This is a linear search by handle text. Only the first match is used, so if two
            ' blocks shared a handle string, the first one collected would win.
            For Each baloz In icerial
                If baloz.Handle.ToString = handlemetni Then
                    dobj = baloz
                    Exit For
                End If
            Next
            If Not dobj Is Nothing Then
                ' The counter grows only for keys that resolved to a block, so row numbers start
                ' at 1 and have no gaps.
                altyapiindex += 1
                Dim fazkodu As String = dobj.Attributes.Item(My.Resources.attrkoduekle).DefaultValue
                Dim sekilkodu As String = dobj.Attributes.Item(My.Resources.attrkullanici).DefaultValue
                Dim voltaj As Integer = dobj.Attributes.Item(My.Resources.attrvoltaj).DefaultValue
                Dim bassicil As String = My.Resources.obraltyapi_secilir & dobj.Attributes.Item(My.Resources.attrsicilekle).DefaultValue
                Dim xmemtip As direktasimatip = dobj.Attributes.Item(My.Resources.attrxmemtip).DefaultValue
                Dim gonderitxt As String = ObjLib.ActiveDocumentHost.ActiveMainform1.ppernode.PPROSF_Enterprise_Image_Name(xmemtip, sekilkodu)

                Dim xofset As String = "000"
                If dobj.Attributes.ContainsKey(My.Resources.attrxoffset) Then xofset = dobj.Attributes.Item(My.Resources.attrxoffset).DefaultValue

                ' The name starts as the nesneismi_yokohur resource. Every later match overwrites
                ' it, so the last polyline matched across both searches below decides the value.
                Dim altyapiAdi As String = My.Resources.nesneismi_yokohur
                For Each alcurlayer As Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                    ' Only visible, unfrozen layers take part in the first name search.
                    If alcurlayer.IsVisible And Not alcurlayer.isFrozen Then
                        For Each exobjgchdl In alcurlayer.CollectionEntities
                            Dim alaeachgchdl As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(exobjgchdl)
                            Dim alaeachobj As Entity = alaeachgchdl.Target
                            If Not alaeachobj Is Nothing Then
                                Select Case alaeachobj.Type
                                    Case EntityType.PolyLine
                                        If alaeachobj.TypeAlt = EntityType.iletken Then
                                            Dim alobjPolyline As PolyLineObj = alaeachobj
                                            Dim katmankodu As String = alobjPolyline.Attributes.Item(My.Resources.attrkatmankodu).DefaultValue
                                            Dim katmanismi As String = alobjPolyline.Attributes.Item(My.Resources.attrkatmanismi).DefaultValue
                                            Dim ekspozisyon As Boolean = False
                                            If alobjPolyline.Attributes.ContainsKey(My.Resources.attrekspozisyon) Then
                                                Dim atrekspozisyon As AttributeStructureShort = alobjPolyline.Attributes.Item(My.Resources.attrekspozisyon)
                                                If Not atrekspozisyon.DefaultValue Is Nothing Then
                                                    ekspozisyon = atrekspozisyon.DefaultValue
                                                End If
                                            End If
                                            ' A polyline counts only when its katmanismi is one of
                                            ' the four listed resources and its katmankodu equals
                                            ' nesneetiket_nolu.
                                            If katmanismi = My.Resources.nesnekisaltma_amenajmantesisataturkiye OrElse
                                            katmanismi = My.Resources.nesnekisaltma_tahttopraksistesisatyer OrElse
                                            katmanismi = My.Resources.nesnekullanici_orgut OrElse
                                            katmanismi = My.Resources.nesnekisaltma_acikalanmevkii Then
                                                If katmankodu = My.Resources.nesneetiket_nolu Then
                                                    Dim sayac As Integer = 0
                                                    ' A match needs the polyline's first point to lie
                                                    ' inside the block's bounding box. Otherwise the
                                                    ' last point is tested below.
                                                    If dobj.BOundingBox.Contains(New Drawing.PointF(alobjPolyline.Points(0).Location.X, alobjPolyline.Points(0).Location.Y)) Then
                                                        altyapiAdi = alobjPolyline.Etiket
                                                    End If
                                                    If sayac = 0 Then
                                                        If dobj.BOundingBox.Contains(New Drawing.PointF(alobjPolyline.Points(alobjPolyline.Points.Count - 1).Location.X, alobjPolyline.Points(alobjPolyline.Points.Count - 1).Location.Y)) Then
                                                            altyapiAdi = alobjPolyline.Etiket
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                End Select
                            End If
                        Next
                    End If
                Next

                Dim act As String = My.Resources.nesneismi_yokohur
                act += altyapiindex & My.Resources.delimeterkullan
                act += fazkodu & My.Resources.delimeterkullan

                ' The second name search runs over SortedLayers whose upper-cased name contains
                ' katmanhat and does not contain katmanharici. A hit here replaces any name found
                ' by the first search.
                For Each hatlayer As Layers In ObjLib.ActiveDocumentHost.ActiveDoc1.Document.Tables.SortedLayers
                    If Not hatlayer.Name.ToUpper.Contains(My.Resources.katmanharici) AndAlso hatlayer.Name.ToUpper.Contains(My.Resources.katmanhat) Then
                        For Each hatobjptr In hatlayer.CollectionEntities
                            Dim hatgchdl As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(hatobjptr)
                            Dim hatobj As Entity = hatgchdl.Target
                            If hatobj.Type = EntityType.PolyLine AndAlso hatobj.TypeAlt = EntityType.iletken Then
                                Dim hatPolyline As PolyLineObj = hatobj
                                ' An endpoint counts as touching when its distance from the block
                                ' origin is less than the bounding box width; the height is not
                                ' used. For example, with a width of 10, an endpoint 6 units away
                                ' matches and one 12 units away does not.
                                Dim mesafe As Vector = hatPolyline.Points(0).Location - dobj.Origin
                                If mesafe.Lenght() < dobj.BOundingBox.Width Then
                                    altyapiAdi = hatPolyline.Etiket
                                Else
                                    mesafe = hatPolyline.Points(hatPolyline.Points.Count - 1).Location - dobj.Origin
                                    If mesafe.Lenght() < dobj.BOundingBox.Width Then
                                        altyapiAdi = hatPolyline.Etiket
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

                act += altyapiAdi & My.Resources.delimeterkullan
                act += bassicil & My.Resources.delimeterkullan
                ' These two delimiters add two empty fields in fixed positions, which keeps the
                ' later columns in place.
                act += My.Resources.delimeterkullan
                act += My.Resources.delimeterkullan

                Dim orijinkod As String = My.Resources.nesneismi_yokohur
                If dobj.Attributes.ContainsKey(My.Resources.attrtipkodu) Then orijinkod = dobj.Attributes.Item(My.Resources.attrtipkodu).DefaultValue
                act += orijinkod & My.Resources.delimeterkullan

                ' The log is cleared first because SumLoadsAtPoint adds to it. Without the clear,
                ' entries from the previous block would be counted again.
                CableCalculator.CalculationLog.Clear()
                CableCalculator.SumLoadsAtPoint(dobj.Origin)
                Dim toplamuzunluk As Double = 0.0
                For Each targetcoord In CableCalculator.CalculationLog
                    ' Each log entry is read as type|length|extra|calculation type. Val returns 0
                    ' when the length text does not start with a number.
                    Dim xparcoord() As String = targetcoord.Split("|"c)
                    Dim xboyut As Double = Val(xparcoord(1))
                    toplamuzunluk += xboyut
                Next
                ' Worked example: the entries "a|12.5|x|0" and "b|7.5|y|2" give a count of 2 and a
                ' total of 20. Entries whose type matches none of the branches below are still
                ' counted here.
                act += CableCalculator.CalculationLog.Count & My.Resources.delimeterkullan
                act += toplamuzunluk & My.Resources.delimeterkullan
                Dim müstahdemstr As String = My.Resources.nesneismi_yokohur
                If dobj.Attributes.ContainsKey(My.Resources.attrmsdm) Then müstahdemstr = dobj.Attributes.Item(My.Resources.attrmsdm).DefaultValue
                act += müstahdemstr & My.Resources.delimeterkullan
                Dim sahiptipi As String = My.Resources.nesneismi_yokohur

                For Each parcoords In CableCalculator.CalculationLog
                    Dim xparcoord() As String = parcoords.Split("|"c)
                    Dim koordtipi As String = xparcoord(0)
                    Dim koordboyu As String = xparcoord(1)
                    Dim koordek As String = xparcoord(2)
                    ' The fourth field is converted to HesaplaTipi and then chooses the surface
                    ' text. Values 0 and 1 both give sehir_hszemin_tur, 2 gives koy_hszemin_tur, 3
                    ' gives merkez_hszemin_tur and 4 gives erisimsiz_hszemin_tur. Any other value
                    ' keeps bilinmez_hszemin_tur.
                    Dim hesaplatipi As ObjLib.HesaplaTipi = xparcoord(3)
                    Dim mhszemin As String = My.Resources.bilinmez_hszemin_tur
                    Select Case hesaplatipi
                        Case 0
                            mhszemin = My.Resources.sehir_hszemin_tur
                        Case 1
                            mhszemin = My.Resources.sehir_hszemin_tur
                        Case 3
                            mhszemin = My.Resources.merkez_hszemin_tur
                        Case 2
                            mhszemin = My.Resources.koy_hszemin_tur
                        Case 4
                            mhszemin = My.Resources.erisimsiz_hszemin_tur
                    End Select

                    ' The branches are tested in order, 10m, 60m, 50m and then 40m, by substring
                    ' match. A type text such as "110m" therefore takes the 10m branch, and a type
                    ' matching none of them adds nothing to sahiptipi.
                    If koordtipi.Contains("10m") Then
                        sahiptipi += My.Resources.attrdeger_10m & koordboyu & My.Resources.ayirac & mhszemin & My.Resources.obraltyapi_secilir
                    ElseIf koordtipi.Contains("60m") Then
                        sahiptipi += My.Resources.attrdeger_60m & koordboyu & My.Resources.ayirac & mhszemin & My.Resources.obraltyapi_secilir

                    ElseIf koordtipi.Contains("50m") Then
                        sahiptipi += My.Resources.attrdeger_50m & koordboyu & My.Resources.ayirac & mhszemin & My.Resources.obraltyapi_secilir

                    ElseIf koordtipi.Contains("40m") Then
                        sahiptipi += My.Resources.attrdeger_40m & koordboyu & My.Resources.ayirac & mhszemin & My.Resources.obraltyapi_secilir

                    End If

                Next

                ' All matching log entries are joined into this one field, each ending with the
                ' obraltyapi_secilir resource.
                act += sahiptipi & My.Resources.delimeterkullan

                textorclardan.Add(act)

            End If
        Next

        ' The rows are exported in sorted key order, one row for each block that resolved.
        AngleDimensionTools.ExportLines(textorclardan)
        textorclardan = Nothing


        ObjLib.ActiveDocumentHost.ActiveMainform1.ppernode.Expanded = False
    End Sub
End Class
End Namespace
