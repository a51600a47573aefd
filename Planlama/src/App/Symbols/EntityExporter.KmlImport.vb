' Brings geographic XML data into the active drawing. ImportKmz opens a KMZ archive, loads a
' matching entry as an XmlDocument and passes it to a preview form. ImportLayers walks a loaded
' document, finds or creates a layer for each entry from its first child's text, and turns each
' coordinate list into a vertex record. AddPolyline reprojects and, for EPSG 4326 targets, scales
' a point list, then builds and regenerates one polyline entity. All three reach the active
' document and main form through DocumentHost, mostly with late-bound CallByName calls.
Imports System.IO
Imports SharpKml.Engine
Imports SharpKml.Base
Imports System.Xml
Imports ObjLib

Namespace App.Symbols
Partial Module EntityExporter

    Public Sub ImportLayers(document As XmlDocument, sourcePath As String, sourceEpsg As Integer, targetEpsg As Integer, Optional progress As ProgressBar = Nothing)

        ' These late-bound property reads discard their values, so any effect comes only from the
        ' getters themselves.
        CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.fr(), CallType.Get)
        CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.fS(), CallType.Get)
        CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bu(), CallType.Get), Localization.UiStrings.fs(), CallType.Get)
        CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.fT(), CallType.Get)

        ' The indexed property is read with argument 1, and the result is cast to a line type.
        ' Every layer created below is given this line type.
        Dim lineType As ObjLib.CizgiTipi = CType(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get, 1), ObjLib.CizgiTipi)
        Dim lineTypes As Collection = DocumentHost.OpenLineTypesFromResource()

        ' The line type named by DJ is copied from the resource collection only when the document
        ' reports it as absent and the resource collection holds it. This prevents both a
        ' duplicate add and a lookup of a missing key.
        If CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get), Localization.UiStrings.Di(), CallType.Get, Localization.UiStrings.DJ()) = False AndAlso lineTypes.Contains(Localization.UiStrings.DJ()) Then
            Dim loadedType As ObjLib.CizgiTipi = CType(lineTypes(Localization.UiStrings.DJ()), ObjLib.CizgiTipi)
            CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.DI(), CallType.Get), Localization.UiStrings.Dj(), CallType.Method, loadedType, loadedType.name)
        End If

        ' CType on a reference type does not copy, so layers added at the end of the entry loop go
        ' straight into the document's own dictionary.
        Dim layerstyles As Dictionary(Of String, ObjLib.Layers) = CType(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.cZ(), CallType.Get), Localization.UiStrings.cz(), CallType.Get), Dictionary(Of String, ObjLib.Layers))
        Dim sl As Layers = Nothing


        Dim filename As String = Path.GetFileNameWithoutExtension(sourcePath)
        Dim lineColor As New AciColor(256) ' inherited from layer
        Dim layerLineWeight As LineWeight = -1 ' (inherited from layer)

        Dim root As XmlElement = document.DocumentElement
        Dim entryNodes As XmlNodeList
        Dim ls As XmlNodeList
        entryNodes = root.GetElementsByTagName(Localization.UiStrings.bw())
        ls = root.GetElementsByTagName(Localization.UiStrings.BMm())
        Dim sozluk As New Dictionary(Of String, String)

        ' For each node from the second tag search, txt is rebuilt from the Bx prefix. Labelled
        ' inner texts of grandchildren are appended under three kinds of child. Child names are
        ' compared case-sensitively, and grandchild names are compared after ToLower.
        For lsc = 0 To ls.Count - 1


            ' A node with no children makes FirstChild Nothing, which throws here.
            Dim cin As String = ls(lsc).FirstChild.InnerXml.Trim


            Dim txt As String = Localization.UiStrings.Bx()


            For lscc = 0 To ls(lsc).ChildNodes.Count - 1

                Select Case ls(lsc).ChildNodes(lscc).Name

                    Case Localization.UiStrings.bCQ()
                        For lsccc = 0 To ls(lsc).ChildNodes(lscc).ChildNodes.Count - 1
                            Select Case ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).Name.ToLower

                                Case Localization.UiStrings.bCr(), Localization.UiStrings.bCS()
                                    txt += Localization.UiStrings.bCT() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                                Case Localization.UiStrings.bCs()
                                    txt += Localization.UiStrings.bCt() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                            End Select

                        Next
                    Case Localization.UiStrings.bCq()
                        For lsccc = 0 To ls(lsc).ChildNodes(lscc).ChildNodes.Count - 1
                            Select Case ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).Name.ToLower

                                Case Localization.UiStrings.bCU()
                                    txt += Localization.UiStrings.bCu() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                                Case Localization.UiStrings.bCs()
                                    txt += Localization.UiStrings.bCV() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                            End Select

                        Next
                    Case Localization.UiStrings.bCR()
                        For lsccc = 0 To ls(lsc).ChildNodes(lscc).ChildNodes.Count - 1
                            Select Case ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).Name.ToLower

                                Case Localization.UiStrings.bCU()
                                    txt += Localization.UiStrings.bCW() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                                Case Localization.UiStrings.bCv()
                                    txt += Localization.UiStrings.bCw() + ls(lsc).ChildNodes(lscc).ChildNodes(lsccc).InnerText
                            End Select

                        Next
                End Select
            Next


        Next

        ' The text of each entry's first child names its layer. The remaining children are then
        ' scanned for attribute blocks and coordinate lists.
        For i As Integer = 0 To entryNodes.Count - 1

            Dim tt As String = entryNodes(i).ChildNodes(0).InnerText

            ' Ten fixed names are replaced before the lookup. The checks run in order on the
            ' updated tt, so one replacement could feed a later check.
            If tt = Localization.UiStrings.BMA() Then tt = Localization.UiStrings.BlI()
            If tt = Localization.UiStrings.BMB() Then tt = Localization.UiStrings.Bli()
            If tt = Localization.UiStrings.BMC() Then tt = Localization.UiStrings.P()
            If tt = Localization.UiStrings.BMD() Then tt = Localization.UiStrings.et()
            If tt = Localization.UiStrings.Blz() Then tt = Localization.UiStrings.Blh()
            If tt = Localization.UiStrings.BMd() Then tt = Localization.UiStrings.Blj()
            If tt = Localization.UiStrings.BlZ() Then tt = Localization.UiStrings.BlH()
            If tt = Localization.UiStrings.BME() Then tt = Localization.UiStrings.BlK()
            If tt = Localization.UiStrings.BMe() Then tt = Localization.UiStrings.eJ()
            If tt = Localization.UiStrings.BMF() Then tt = Localization.UiStrings.ej()

            ' A missing layer is created with colour 7, the line type read above, and weight -1.
            ' It is then registered under its Name, so later entries with the same text reuse it.
            If layerstyles.ContainsKey(tt) = False Then

                sl = New Layers(tt, New AciColor(7), False, False, True, lineType, layerLineWeight, True)
                ' The document counter is incremented before it is read back. Each new layer
                ' therefore gets the next number as its GlID, and two layers never share one.
                CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.fQ(), CallType.Let, CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.fQ(), CallType.Get) + 1)
                sl.GlID = CInt(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.fQ(), CallType.Get))

                layerstyles.Add(sl.Name, sl)
            Else
                sl = layerstyles.Item(tt)
            End If

            Dim liste2 As XmlNodeList = entryNodes(i).ChildNodes

            Dim oz = New Dictionary(Of String, String)
            ' The loop starts at index 1 because child 0 is the name already used for the layer.
            For a1 As Integer = 1 To liste2.Count - 1
                Dim childNode As XmlNode = liste2(a1)
                For Each b2 As XmlNode In childNode.ChildNodes
                    Dim bk As String = b2.Name
                    Select Case bk
                        ' oz is emptied and refilled for each such block. Each key is the text
                        ' between the first two double quotes of the element's markup, which is
                        ' its first attribute value, and each value is the element's inner text.
                        ' An element with no quote fails the index, and a repeated key makes
                        ' Dictionary.Add throw. Every child at both levels must be an element, or
                        ' the For Each cast fails.
                        Case Localization.UiStrings.BMR()
                            oz.Clear()
                            For Each b1 As XmlElement In b2.ChildNodes
                                For Each p1 As XmlElement In b1.ChildNodes
                                    Dim outerXmlParcalari As String() = p1.OuterXml.Split("""")
                                    oz.Add(outerXmlParcalari(1), p1.InnerText)
                                Next
                            Next
                        Case Localization.UiStrings.bCX()
                            ' Points are whitespace-separated "x,y[,z]" groups, and only x and y are
                            ' used. A group without a comma makes the index below
                            ' throw. Val returns 0 for text that is not numeric and always reads
                            ' "." as the decimal point.
                            Dim txt() = b2.InnerText.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                            ' A list with fewer than two points is skipped and adds nothing.
                            If txt.Count > 1 Then
                                Dim record As BlockRecord = Nothing

                                ' For example, "1,2,0 3,4,0" splits into two groups, so Vertices
                                ' has indices 0 and 1, holding (1,2,0) and (3,4,0).
                                ReDim record.Vertices(txt.Count - 1)
                                For i1 As Integer = 0 To txt.Count - 1
                                    Dim koordinatParcalari As String() = txt(i1).Split(",")

                                    record.Vertices(i1) = New Vector(Val(koordinatParcalari(0)), Val(koordinatParcalari(1)), 0)
                                Next
                                RegisteredHandlers.Add(record)
                                record = Nothing

                            End If

                    End Select
                Next

            Next

        Next

    End Sub
    Public Sub AddPolyline(entityType As String, points As List(Of ObjLib.Vector), sourceEpsg As Integer, targetEpsg As Integer, origin As ObjLib.Vector, scaleX As Double, scaleY As Double, offset As ObjLib.Vector, layer As ObjLib.Layers, color As ObjLib.AciColor, lineType As ObjLib.CizgiTipi, weight As ObjLib.LineWeight)

        ' Work is done only when entityType matches bDy; any other value returns without adding
        ' anything.
        Select Case entityType
            Case Localization.UiStrings.bDy()
                Dim closed As Boolean = False
                Dim isPolyface As Boolean = False
                Dim vertices As New List(Of ObjLib.PolylineVertex)

                For Each v2f As ObjLib.Vector In points


                    Dim rx As Double = v2f.X
                    Dim ry As Double = v2f.Y
                    ' Z is forced to 0 for every vertex, whatever the input point holds.
                    Dim rz As Integer = 0

                    Dim t1 As New ObjLib.Vector(rx, ry, rz) ' this is the raw coordinate (unprojected)

                    ' reproject (if necessary)
                    If sourceEpsg <> targetEpsg Then
                        Dim sourceXY() As Double = {rx, ry}
                        Dim heights() As Double = {rz}

                        ' Only the first two values returned by the conversion are used, and the
                        ' height stays 0.
                        Dim projected() As Double = ObjLib.coord_ozel.ConvertCoord(sourceEpsg, targetEpsg, sourceXY, heights)

                        t1 = New ObjLib.Vector(projected(0), projected(1), rz) ' this is the projected coordinate

                        ' The origin is subtracted only after a reprojection, and only when this
                        ' nested document value is non-zero.
                        If CallByName(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.bT(), CallType.Get), Localization.UiStrings.bt(), CallType.Get), Localization.UiStrings.fT(), CallType.Get), Localization.UiStrings.Fd(), CallType.Get) <> 0 Then
                            t1.X -= origin.X
                            t1.Y -= origin.Y

                        End If
                    End If

                    ' For EPSG 4326 targets, Y is treated as latitude and selects a vertical
                    ' factor by band. Lower bounds are exclusive, so a Y of exactly 48 gets
                    ' 0.00125. scaleY is overwritten in place, so a point with Y of 20 or less
                    ' keeps the factor chosen for the previous point, or the caller's value if no
                    ' earlier point set one.
                    If targetEpsg = 4326 Then

                        Dim yukseklik As Double = t1.Y
                        If yukseklik > 48 Then
                            scaleY = 0.0013

                        ElseIf yukseklik > 46 Then
                            scaleY = 0.00125

                        ElseIf yukseklik > 44 Then
                            scaleY = 0.0012

                        ElseIf yukseklik > 42 Then
                            scaleY = 0.00111144744
                        ElseIf yukseklik > 40 Then
                            scaleY = 0.001111447408627534
                        ElseIf yukseklik > 38 Then
                            scaleY = 0.001080723704313767

                        ElseIf yukseklik > 36 Then
                            scaleY = 0.001050183850824416

                        ElseIf yukseklik > 20 Then
                            scaleY = 0.00105

                        End If
                        ' The offset is subtracted after the 100000000 multiplier and before the
                        ' axis factors. For example, X=30 and Y=41 with a zero offset and scaleX
                        ' 0.001 give X=3,000,000 and Y≈4,556,934.38.
                        t1 = New ObjLib.Vector(t1.X, t1.Y, 0) * 100000000 - offset
                        t1.X *= scaleX
                        t1.Y *= scaleY


                    End If
                    Dim op As New ObjLib.PolylineVertex
                    op.Location = t1
                    vertices.Add(op)

                Next
                ' The polyline is always open and never a polyface. Its id is drawn from
                ' DocumentHost.GetGlID.
                Dim pl = New ObjLib.PolyLineObj(3, DocumentHost.GetGlID, vertices.ToArray, closed, layer, color, isPolyface, lineType, weight)

                vertices = Nothing


                ' The bounding box is updated from the new vertices before regen runs.
                pl.BBoxupdate()

                pl.regen()

        End Select
    End Sub


    Public Sub ImportKmz(kmzPath As String, sourceEpsg As Integer, targetEpsg As Integer)

        ' This call runs before the archive is opened, so it takes effect even when the archive
        ' holds no matching entry.
        Planlama.classplanlama.layerleriekle()

        Dim dw As XmlDocument = Nothing

        ' The stream is opened outside the Try, so a missing file throws before the Finally block
        ' is entered.
        Dim fs2 As New FileStream(kmzPath, FileMode.Open)


        Dim kmz As KmzFile = Nothing
        Try
            kmz = KmzFile.Open(fs2)


            ' Each archive entry with the BmA extension is loaded into a new XmlDocument. When
            ' several entries match, the last one read replaces the earlier ones.
            For Each dd7 As String In kmz.Files

                If Path.GetExtension(dd7).ToLower = Localization.UiStrings.BmA() Then

                    dw = New XmlDocument
                    Dim fs As New System.IO.MemoryStream(kmz.ReadFile(dd7))
                    dw.Load(fs)
                    fs.Close()

                End If

            Next
        Finally
            ' The Finally block closes the file stream and disposes the archive even if reading or
            ' parsing throws.
            fs2.Close()

            If kmz IsNot Nothing Then kmz.Dispose()
        End Try

        ' When no entry matched, dw stays Nothing and no form is shown.
        If Not dw Is Nothing Then

            Dim ff As New Planlama.FormCBS

            With ff
                .PATH1 = kmzPath
                .HedefEpgs = targetEpsg
                .KaynakEpsg = sourceEpsg
                .Label2.Text = .PATH1


                ' The preview is loaded from the parsed document before the modal dialog opens.
                ' The form is disposed only after the dialog closes.
                .onizlemekml(dw)

                .ShowDialog()
                .Dispose()
            End With
        End If

    End Sub

End Module
End Namespace
