' Two click handlers on the form annotate the entities the user has selected in the drawing. Each
' handler walks the visible, unfrozen layers, turns each stored IntPtr back into its Entity
' through GCHandle, and keeps the handles of selected entities that pass its filter. It then finds
' or creates the SEC17 layer and reads the text style named by TextStyleName. For each kept entity
' it builds new geometry on that layer, and at the end it calls esnek_cizim_temizle, regen and
' Refresh on the active document. AddCoordinateLabels writes X and Y values beside grid inserts,
' and AddNumberedLeaders places numbered leaders at grid inserts and at the vertices of marked
' polylines.
Imports ObjLib
Imports ObjLib.ActiveDocumentHost

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only selected block inserts whose TypeAlt is GRID get a label. The handles are collected
    ''' first and the new objects are built afterwards, so the layer collections are not changed
    ''' while they are being enumerated.
    ''' </summary>
    Private Sub AddCoordinateLabels(sender As Object, e As EventArgs) Handles CoordinateSystemMenuItem.Click
        ActiveMainform1.ActiveDrawingCtrl.ClearObjectSnap()
        Dim ucizgiler As New List(Of IntPtr)
        For Each nesne As Layers In ActiveDoc1.Layers.CollectionLayers.Values
            ' Entities on hidden or frozen layers are skipped even if they are selected, so they
            ' never get annotations.
            If nesne.IsVisible = True And nesne.isFrozen = False Then
                For Each glptrnesne As IntPtr In nesne.CollectionEntities
                    Dim trg As Entity = CType(Runtime.InteropServices.GCHandle.FromIntPtr(glptrnesne).Target, Entity)
                    If trg.Selected = True Then
                        Select Case trg.Type
                            Case Is = ObjectType.BlockInsert
                                If trg.TypeAlt = CADEditorType.GRID Then
                                    ucizgiler.Add(glptrnesne)
                                End If
                        End Select

                    End If
                Next
            End If
        Next
        ' An empty selection stops the handler before the layer is created, so the document is
        ' left unchanged.
        If ucizgiler.Count = 0 Then
            MsgBox(SEC1)
            Exit Sub
        End If
        Dim nlayer As Layers = Nothing
        Dim clayer As CizgiTipi
        clayer = ActiveDoc1.GetLTbyID(1)
        ' The annotation layer is looked up by the key SEC17 and is created only the first time.
        ' LayerGID is incremented before it is assigned, so the new layer takes the next id and no
        ' existing one.
        If ActiveDoc1.Layers.CollectionLayers.ContainsKey(SEC17) = False Then
            nlayer = New Layers(SEC17, New AciColor(0.5, 0.5, 0.5), False, False, True, clayer, LineWeight.Default, True)
            ActiveDoc1.LayerGID += 1
            nlayer.GlID = ActiveDoc1.LayerGID
            ActiveDoc1.Layers.CollectionLayers.Add(nlayer.Name, nlayer)
            nlayer.LineKalinlikAyarla(nlayer._LineWeight)
        Else
            nlayer = ActiveDoc1.Layers.CollectionLayers.Item(SEC17)
        End If

        Dim CurTS As TextStylesInfo = ActiveDoc1.TextStyles.Item(TextStyleName)
        For Each ucizginin_ptri As IntPtr In ucizgiler
            Dim BlockInsert As BlockInsert = CType(Runtime.InteropServices.GCHandle.FromIntPtr(ucizginin_ptri).Target, BlockInsert)
            Dim vertexler As New List(Of PolylineVertex)

            Dim nvertex As New PolylineVertex
            nvertex.Location = BlockInsert.Origin
            vertexler.Add(nvertex)

            Dim nvertex1 As New PolylineVertex
            ' The label line runs 10 units along +X from the insert origin, and its end point
            ' anchors the X text.
            nvertex1.Location = BlockInsert.Origin + New Vector(10.0, 0.0, 0.0)
            vertexler.Add(nvertex1)

            Dim yeni_pline As New PolyLineObj(0, GetGlID, vertexler.ToArray, False, nlayer, New AciColor(256), False, clayer, LineWeight.Default)
            yeni_pline.BBoxupdate()
            yeni_pline.regenVertex()
            yeni_pline.regen()
            vertexler = Nothing
            Dim Noktao As Integer = ActiveMainform1.ActiveDrawingCtrl.Precision
            ' The printed value is the insert's position plus the document's coordinate origin,
            ' rounded to the drawing precision. For example, an origin X of 12.3456 with a
            ' coordinate origin X of 100 and a precision of 2 gives 112.35.
            Dim xdegerii As Double = Math.Round(BlockInsert.Origin.X + ActiveDoc1.DocSettings.Coordinates.Origin.X, Noktao)

            Dim ydegerii As Double = Math.Round(BlockInsert.Origin.Y + ActiveDoc1.DocSettings.Coordinates.Origin.Y, Noktao)

            Dim degeri As Double = xdegerii
            Dim yeni_text = New TextObj(nvertex1.Location, 0, GetGlID(), nlayer, New AciColor(256), clayer, LineWeight.Default, CurTS, 1.0F, degeri, New Vector(0.0, 0.0, 0.0), False)
            yeni_text.BBoxupdate()

            yeni_text.regen()
            degeri = ydegerii
            ' The Y text sits 3 units below the X text, at the same line end point.
            Dim yeni_textt = New TextObj(nvertex1.Location + New Vector(0.0, -3.0, 0.0), 0, GetGlID(), nlayer, New AciColor(256), clayer, LineWeight.Default, CurTS, 1.0F, degeri, New Vector(0.0, 0.0, 0.0), False)
            yeni_textt.BBoxupdate()

            yeni_textt.regen()
        Next
        ucizgiler = Nothing
        ' The redraw steps run once, after all labels are built, and not once per object.
        ActiveDoc1.esnek_cizim_temizle(False)
        ActiveDoc1.regen()
        ActiveDoc1.Refresh()
    End Sub
    ''' <summary>
    ''' The counter in txt_dim runs across every collected entity in the order the entities were
    ''' collected. Grid inserts get one leader each, and marked polylines get one leader per vertex.
    ''' </summary>
    Private Sub AddNumberedLeaders(sender As Object, e As EventArgs) Handles ButtonThirteen.Click
        ActiveMainform1.ActiveDrawingCtrl.ClearObjectSnap()
        Dim ucizgiler As New List(Of IntPtr)
        For Each nesne As Layers In ActiveDoc1.Layers.CollectionLayers.Values
            If nesne.IsVisible = True And nesne.isFrozen = False Then
                For Each glptrnesne As IntPtr In nesne.CollectionEntities
                    Dim trg As Entity = CType(Runtime.InteropServices.GCHandle.FromIntPtr(glptrnesne).Target, Entity)
                    If trg.Selected = True Then
                        Select Case trg.Type
                            Case Is = ObjectType.BlockInsert
                                If trg.TypeAlt = CADEditorType.GRID Then
                                    ucizgiler.Add(glptrnesne)
                                End If
                            Case Is = ObjectType.Polyline
                                If trg.TypeAlt = CADEditorType.LINE Then
                                    Dim pline As PolyLineObj = DirectCast(trg, PolyLineObj)
                                    ' AndAlso makes the key and value checks run only when
                                    ' Attributes exists. Only polylines whose numbering attribute
                                    ' is present and differs from NumberingAttributeNone qualify.
                                    If pline.Attributes IsNot Nothing AndAlso pline.Attributes.ContainsKey(NumberingAttributeKey) AndAlso pline.Attributes(NumberingAttributeKey).DefaultValue <> NumberingAttributeNone Then
                                        ucizgiler.Add(glptrnesne)
                                    End If
                                End If
                        End Select

                    End If
                Next
            End If
        Next
        If ucizgiler.Count = 0 Then
            MsgBox(SEC1)
            Exit Sub
        End If
        Dim nlayer As Layers = Nothing
        Dim clayer As CizgiTipi
        clayer = ActiveDoc1.GetLTbyID(1)
        If ActiveDoc1.Layers.CollectionLayers.ContainsKey(SEC17) = False Then
            nlayer = New Layers(SEC17, New AciColor(0.5, 0.5, 0.5), False, False, True, clayer, LineWeight.Default, True)
            ActiveDoc1.LayerGID += 1
            nlayer.GlID = ActiveDoc1.LayerGID
            ActiveDoc1.Layers.CollectionLayers.Add(nlayer.Name, nlayer)
            nlayer.LineKalinlikAyarla(nlayer._LineWeight)
        Else
            nlayer = ActiveDoc1.Layers.CollectionLayers.Item(SEC17)
        End If

        Dim CurTS As TextStylesInfo = ActiveDoc1.TextStyles.Item(TextStyleName)
        ' The user's entry is split at its first digit. The text before the digit becomes the
        ' label prefix, and Val of the remainder becomes the starting number. For example, "A12"
        ' gives the prefix "A" and the start 12, and "P" gives the prefix "P" with no number.
        Dim txt As String = InputBox(GetStr(SEC5), SEC7, Nothing)
        Dim bulundu As Boolean = False
        Dim txt_dim As Integer = 0
        Dim txt_on As String = txt
        For i As Integer = 1 To txt.Length
            If IsNumeric(Mid(txt, i, 1)) Then
                txt_on = Mid(txt, 1, i - 1)
                txt_dim = CInt(Val(Mid(txt, i, txt.Length - i + 1)))
                txt = txt_on & (txt_dim + 1)
                bulundu = True
                Exit For
            End If
        Next
        ' Input without a digit, or input whose number is 0, starts counting at 1. An empty entry
        ' leaves txt_on empty, so the labels are the bare numbers "1", "2", and so on.
        If Not bulundu Or txt_dim = 0 Then
            txt_dim = 1
        End If
        For Each ucizginin_ptri As IntPtr In ucizgiler
            Dim trg As Entity = CType(Runtime.InteropServices.GCHandle.FromIntPtr(ucizginin_ptri).Target, Entity)
            Select Case trg.Type
                Case Is = ObjectType.BlockInsert
                    Dim BlockInsert = DirectCast(trg, BlockInsert)
                    Dim vertexler As New List(Of PolylineVertex)

                    Dim nvertex As New PolylineVertex
                    nvertex.Location = BlockInsert.Origin
                    vertexler.Add(nvertex)

                    Dim nvertex1 As New PolylineVertex
                    ' The leader for a grid insert is three points: the origin, then (10,5) for
                    ' the elbow, then a 10-unit horizontal tail.
                    nvertex1.Location = BlockInsert.Origin + New Vector(10.0, 5.0, 0.0)
                    vertexler.Add(nvertex1)
                    Dim nvertex2 As New PolylineVertex
                    nvertex2.Location = BlockInsert.Origin + New Vector(20.0, 5.0, 0.0)
                    vertexler.Add(nvertex2)

                    ' The label is built before the counter is incremented. With the input "A12"
                    ' and two grid inserts, the labels are "A12" and "A13".
                    txt = txt_on & txt_dim
                    txt_dim = txt_dim + 1
                    Dim nozley_polyline As New Leader(ObjectType.Leader, GetGlID, vertexler.ToArray, txt, nlayer, New AciColor(256), False, clayer, LineWeight.Default)
                    nozley_polyline.TypeAlt = CADEditorType.LEADER
                    nozley_polyline.DimText = txt

                    nozley_polyline.BBoxupdate()
                    nozley_polyline.regen()

                    vertexler = Nothing
                Case Is = ObjectType.Polyline
                    Dim pline = DirectCast(trg, PolyLineObj)
                    ' Each polyline vertex gets its own leader, with a smaller elbow at (5,3) and
                    ' a tail at (10,3) relative to that vertex. Each of these leaders also uses up
                    ' one number.
                    For j As Integer = 0 To pline.Points.Count - 1
                        Dim vertexler As New List(Of PolylineVertex)

                        Dim nvertex As New PolylineVertex
                        nvertex.Location = pline.Points(j).Location
                        vertexler.Add(nvertex)

                        Dim nvertex1 As New PolylineVertex
                        nvertex1.Location = pline.Points(j).Location + New Vector(5.0, 3.0, 0.0)
                        vertexler.Add(nvertex1)
                        Dim nvertex2 As New PolylineVertex
                        nvertex2.Location = pline.Points(j).Location + New Vector(10.0, 3.0, 0.0)
                        vertexler.Add(nvertex2)

                        txt = txt_on & txt_dim
                        txt_dim = txt_dim + 1
                        Dim nozley_polyline As New Leader(ObjectType.Leader, GetGlID, vertexler.ToArray, txt, nlayer, New AciColor(256), False, clayer, LineWeight.Default)
                        nozley_polyline.TypeAlt = CADEditorType.LEADER
                        nozley_polyline.DimText = txt

                        nozley_polyline.BBoxupdate()
                        nozley_polyline.regen()

                        vertexler = Nothing
                    Next
            End Select
        Next
        ucizgiler = Nothing
        ' The refresh sequence here is the same one AddCoordinateLabels runs after building its
        ' labels.
        ActiveDoc1.esnek_cizim_temizle(False)
        ActiveDoc1.regen()
        ActiveDoc1.Refresh()
    End Sub
End Class

End Namespace
