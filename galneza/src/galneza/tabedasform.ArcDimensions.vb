' Builds a tree list of spare blocks, opens the numbering and colour forms, runs main-form
' commands reached by name, and draws angle dimensions around selected poles. DrawArcDimensions
' takes the user's selection from the layers of the active document and resolves each entity
' through its GCHandle. It sorts each pole's angle strings, makes sure the arc-dimension layer
' exists, and adds an arc, two arrowheads and a label per drawn gap. It regenerates and refreshes
' the document once, after all poles are done. Shared state includes TreeNodes,
' edsClass.form_NumaralandırManuel, ObjLib.ActiveDocumentHost and CableCalculator.SpareBlocks.
Option Explicit On
Option Strict Off

Imports System.Runtime.InteropServices
Imports App.Drawing
Imports App2

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills TreeNodes in two passes over CableCalculator.SpareBlocks using a TreeView that is
    ''' never shown. The first pass covers blocks whose name contains the excluded name and the
    ''' second covers the rest. The local view is not cleared between passes, so TreeNodes ends with
    ''' the first-pass nodes followed by the second-pass nodes.
    ''' </summary>
    Public Sub TreeList()
        Dim trw As New TreeView
        ' Both collection calls run before SpareBlocks is read below.
        NetworkPlanner.CollectDistributionBlocks(AttributeKeys.DistributionBlockKey())
        NetworkPlanner.CollectAllDistributionBlocks(AttributeKeys.AllDistributionBlockKey())

        For Each blk In CableCalculator.SpareBlocks
            If blk.blok1.Name.Contains(AttributeKeys.ExcludedBlockName()) Then
                ' A block with no label attribute falls back to the default node text.
                Dim deg = AttributeKeys.DefaultNodeText()

                If blk.Attributes.ContainsKey(AttributeKeys.NodeLabelTag()) Then
                    deg = blk.Attributes(AttributeKeys.NodeLabelTag()).DefaultValue
                End If

                Dim branch As New TreeNode
                ' The node text is label, separator and ID plus the excluded suffix; the second
                ' pass builds the same text without the suffix.
                branch.Text = deg & AttributeKeys.NodeSeparator() & CStr(blk.ID) & AttributeKeys.ExcludedNodeSuffix()

                trw.Nodes.Add(branch)

            End If
        Next

        TreeNodes.Clear()
        For Each detailNode As Windows.Forms.TreeNode In trw.Nodes
            ' The node is selected so the suffix test below reads this node's text.
            trw.SelectedNode = detailNode
            TreeNodes.Add(detailNode)

            Dim bc As Boolean = False
            If Not (trw.SelectedNode Is Nothing) Then
                If trw.SelectedNode.Text.Contains(AttributeKeys.ExcludedNodeSuffix()) Then
                    bc = True
                End If
            End If

            If bc = True Then
                ' The active document is refreshed once for each node whose text holds the suffix,
                ' not once per pass.
                CableCalculator.RefreshActiveDoc()
            End If

        Next

        ' Clearing here drops the first-pass nodes that were just added; they return in the final
        ' loop because the view still holds them.
        TreeNodes.Clear()
        For Each blk In CableCalculator.SpareBlocks
            If Not blk.blok1.Name.Contains(AttributeKeys.ExcludedBlockName()) Then
                Dim deg = AttributeKeys.DefaultNodeText()

                If blk.Attributes.ContainsKey(AttributeKeys.NodeLabelTag()) Then
                    deg = blk.Attributes(AttributeKeys.NodeLabelTag()).DefaultValue
                End If

                Dim branch As New TreeNode
                branch.Text = deg & AttributeKeys.NodeSeparator() & CStr(blk.ID)

                trw.Nodes.Add(branch)
            End If
        Next

        For Each detailNode As Windows.Forms.TreeNode In trw.Nodes
            trw.SelectedNode = detailNode
            TreeNodes.Add(detailNode)
        Next

    End Sub
    ''' <summary>
    ''' Reuses PoleVoltageForm in numbering mode. The voltage button, Excel button and low-voltage
    ''' check are hidden, the numbering button and group are shown, and the form is owned by the
    ''' main form.
    ''' </summary>
    Private Sub OpenNumberingForm(sender As Object, e As EventArgs) Handles DirectNumberingMenuItem.Click
        Dim frm As New PoleVoltageForm
        frm.ButtonGerilim.Visible = False
        frm.ButtonNumaralandirma.Visible = True

        frm.VoltageExcelButton.Visible = False
        frm.NumberGroup.Visible = True
        frm.TrLowVoltageExitCheck.Visible = False

        frm.Text = AttributeKeys.NumberingTitle()
        frm.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)
    End Sub
    ''' <summary>
    ''' Uses the same numbering setup as OpenNumberingForm and differs only in the window title.
    ''' </summary>
    Private Sub OpenAlternateNumberingForm(sender As Object, e As EventArgs) Handles ButtonSeventeen.Click
        Dim frm As New PoleVoltageForm
        frm.ButtonGerilim.Visible = False
        frm.ButtonNumaralandirma.Visible = True

        frm.VoltageExcelButton.Visible = False
        frm.NumberGroup.Visible = True
        frm.TrLowVoltageExitCheck.Visible = False

        frm.Text = AttributeKeys.AlternateNumberingTitle()
        frm.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)

    End Sub

    Private Sub RunMainformCommand(sender As Object, e As EventArgs) Handles ButtonFourteen.Click
        Try
            ' Both the tools object and its export command are reached by name at run time. Any
            ' failure is shown to the user and the panel stays open.
            CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.MainformTools(), CallType.Get), AttributeKeys.ExportImageCommand(), CallType.Method)
        Catch ex As Exception
            ' The exception text is the only feedback; nothing is logged.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws an angle dimension at each selected pole that has angle data, working in three stages:
    ''' gathering the poles, preparing the layer, line type and text style, then drawing the
    ''' geometry.
    ''' </summary>
    Private Sub DrawArcDimensions(sender As Object, e As EventArgs) Handles ButtonTwelve.Click
        ' The start command is invoked by name before the selection is read.
        CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.MainformTools(), CallType.Get), AttributeKeys.ArcDimensionStartCommand(), CallType.Method)
        Dim selectedIds As New List(Of IntPtr)
        Dim arcLayer As ObjLib.Layers
        Dim lineType As ObjLib.CizgiTipi
        Dim textStyle As ObjLib.TextStylesInfo

        ' Only visible, unfrozen layers are scanned, so selected entities on hidden or frozen
        ' layers are ignored. Entities are stored as GCHandle pointers and resolved to their
        ' targets here.
        For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocumentData(), CallType.Get), AttributeKeys.LayerTable(), CallType.Get), AttributeKeys.LayerValues(), CallType.Get)
            If layer.IsVisible And Not layer.isFrozen Then
                For Each handle As IntPtr In layer.CollectionEntities
                    Dim gch As GCHandle = GCHandle.FromIntPtr(handle)
                    Dim ent As ObjLib.Entity = CType(gch.Target, ObjLib.Entity)
                    If ent.Selected Then
                        Select Case ent.Type
                            Case EntityType.Insert
                                ' Only inserts whose alternate type is planlama_direk are kept.
                                ' Their handles are stored, not the objects, and are resolved
                                ' again later as BlockInsert.
                                If ent.TypeAlt = EntityType.planlama_direk Then
                                    selectedIds.Add(handle)
                                End If
                        End Select
                    End If
                Next
            End If
        Next

        arcLayer = Nothing
        ' Line type index 1 is fetched by name and used for the layer and for every entity drawn
        ' below.
        lineType = CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.LineTypes(), CallType.Get, 1)

        ' If the arc layer is missing, it is created in grey. The document's id counter is
        ' incremented, the new value becomes the layer's GlID, and the layer is added to the table
        ' under its name. Otherwise the existing layer is fetched by name.
        If CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocumentData(), CallType.Get), AttributeKeys.LayerTable(), CallType.Get), AttributeKeys.ContainsKeyMember(), CallType.Get, AttributeKeys.ArcDimensionLayer()) = False Then
            arcLayer = New ObjLib.Layers(AttributeKeys.ArcDimensionLayer(), New ObjLib.AciColor(0.5, 0.5, 0.5), False, False, True, lineType, ObjLib.LineWeight.Default, True)
            CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GlIdCounter(), CallType.Let, CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GlIdCounter(), CallType.Get) + 1)
            arcLayer.GlID = CInt(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GlIdCounter(), CallType.Get))
            Dim layerTable As Object = CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocumentData(), CallType.Get), AttributeKeys.LayerTable(), CallType.Get)
            CallByName(layerTable, AttributeKeys.AddMember(), CallType.Method, arcLayer.Name, arcLayer)
            arcLayer.LineKalinlikAyarla(CInt(arcLayer._LineWeight))
        Else
            arcLayer = CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.DocumentData(), CallType.Get), AttributeKeys.LayerTable(), CallType.Get), AttributeKeys.ItemMember(), CallType.Get, AttributeKeys.ArcDimensionLayer())
        End If

        textStyle = CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.TextStyles(), CallType.Get), AttributeKeys.ItemMember(), CallType.Get, AttributeKeys.ArcDimensionTextStyle())

        For Each handle As IntPtr In selectedIds
            Dim gch As GCHandle = GCHandle.FromIntPtr(handle)
            Dim pole As ObjLib.BlockInsert = CType(gch.Target, ObjLib.BlockInsert)
            Dim angles As String() = New String() {}
            ' Pole info is loaded on demand. It is checked again afterwards because the load may
            ' still leave it as Nothing, and such poles are skipped.
            If pole.direkBilgi Is Nothing Then
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.MainformTools(), CallType.Get), AttributeKeys.LoadPoleInfoCommand(), CallType.Method, pole)
            End If
            If pole.direkBilgi IsNot Nothing Then
                angles = pole.direkBilgi
                ' At least two angles are needed to form a gap.
                If angles.Count() > 1 Then
                    Dim sortedAngles As New List(Of String)
                    Dim smallestAngle As String = AttributeKeys.EmptyAngle()
                    Dim minSpan As Double
                    Dim startIndex, endIndex As Integer
                    Dim nextAngle, innerRadius, textRadius As Double

                    ' Selection sort: each outer pass picks the smallest angle string not yet
                    ' taken, so sortedAngles always has as many entries as angles. With duplicates
                    ' such as {"30","30","90"}, the last pass finds nothing new and appends the
                    ' previous pick again, giving {"30","90","90"}. Angles of 10000 or more are
                    ' never picked.
                    For Each angleItem As String In angles
                        Dim minValue As Double = 10000
                        For Each angleText As String In angles
                            If Not sortedAngles.Contains(angleText) AndAlso CDbl(angleText) < minValue Then
                                minValue = CDbl(angleText)
                                smallestAngle = angleText
                            End If
                        Next
                        sortedAngles.Add(smallestAngle)
                    Next

                    ' Finds the smallest gap between neighbours, wrapping from the last angle to
                    ' the first with 2π added when the end is below the start. For {30, 90, 200}
                    ' the gaps are 60, 110 and 190 (200 to 30 is 390 − 200), so startIndex is 0.
                    minSpan = 10000000.0
                    startIndex = 0
                    endIndex = 0
                    For i As Integer = 0 To sortedAngles.Count - 1
                        Dim currentAngle As Double = CDbl(sortedAngles(i))
                        If i < sortedAngles.Count - 1 Then
                            nextAngle = CDbl(sortedAngles(i + 1))
                        Else
                            nextAngle = CDbl(sortedAngles(0))
                        End If
                        Dim startRad As Double = currentAngle * Math.PI / 180
                        Dim endRad As Double = nextAngle * Math.PI / 180
                        If startRad <> endRad AndAlso endRad < startRad Then
                            endRad = endRad + 2 * Math.PI
                        End If
                        If endRad - startRad < minSpan Then
                            minSpan = endRad - startRad
                            startIndex = i
                        End If
                    Next

                    ' The smallest gap is used only for two angles. For {30, 300} the gaps are 270
                    ' and 90, so the single 90° arc from 300 to 30 is drawn. With three or more
                    ' angles every gap from index 0 to the last is drawn and the search result is
                    ' discarded.
                    If angles.Count() = 2 Then
                        endIndex = startIndex
                    Else
                        startIndex = 0
                        endIndex = angles.Count() - 1
                    End If

                    ' The arc is drawn at radius 8 and the label at radius 9, just outside it,
                    ' both centred on the pole origin.
                    innerRadius = 8
                    textRadius = 9

                    For j As Integer = startIndex To endIndex
                        Dim startAngle As Double = CDbl(sortedAngles(j))
                        If j < sortedAngles.Count - 1 Then
                            nextAngle = CDbl(sortedAngles(j + 1))
                        Else
                            nextAngle = CDbl(sortedAngles(0))
                        End If
                        Dim arcStart As Double = startAngle * Math.PI / 180
                        Dim arcEnd As Double = nextAngle * Math.PI / 180
                        ' Equal neighbouring angles give no arc, which also keeps stepSize from
                        ' being zero in the loop.
                        If arcStart <> arcEnd Then
                            If arcEnd < arcStart Then
                                arcEnd = arcEnd + 2 * Math.PI
                            End If
                            ' Each arc is split into 30 steps. The floating-point loop may stop
                            ' one step short, so the exact end point is appended separately
                            ' afterwards.
                            Dim stepSize As Double = (arcEnd - arcStart) / 30
                            Dim arcVertices As New List(Of ObjLib.PolylineVertex)
                            Dim tip, unitDir, normal As ObjLib.Vector
                            Dim p1, p2, p3 As ObjLib.PolylineVertex

                            For angle As Double = arcStart To arcEnd - stepSize Step stepSize
                                Dim arcPoint As New ObjLib.Vector(pole.Origin.X + innerRadius * Math.Cos(angle), pole.Origin.Y + innerRadius * Math.Sin(angle), 0)
                                Dim vertex As New ObjLib.PolylineVertex
                                vertex.Location = arcPoint
                                arcVertices.Add(vertex)
                            Next

                            Dim lastPoint As New ObjLib.Vector(pole.Origin.X + innerRadius * Math.Cos(arcEnd), pole.Origin.Y + innerRadius * Math.Sin(arcEnd), 0)
                            Dim lastVertex As New ObjLib.PolylineVertex
                            lastVertex.Location = lastPoint
                            arcVertices.Add(lastVertex)

                            ' Open polyline on the arc layer. The bounding box, vertices and
                            ' display are updated in that order right after construction.
                            Dim arcLine As New ObjLib.PolyLineObj(0, ObjLib.ActiveDocumentHost.GetGlID(), arcVertices.ToArray(), False, arcLayer, New ObjLib.AciColor(256S), False, lineType, ObjLib.LineWeight.Default)
                            arcLine.BBoxupdate()
                            arcLine.regenVertex()
                            arcLine.regen()

                            ' The start arrowhead's tip sits on the first vertex and it points
                            ' back toward the second vertex. Its base lies 1.1 along the arc,
                            ' widened 0.5 each way by the in-plane normal (direction × Z).
                            tip = arcVertices(0).Location
                            Dim direction As ObjLib.Vector = arcVertices(1).Location - tip
                            unitDir = direction.norm()
                            normal = unitDir.crossProduct(unitDir, New ObjLib.Vector(0, 0, 1))
                            p1 = New ObjLib.PolylineVertex
                            p1.Location = tip
                            p2 = New ObjLib.PolylineVertex
                            p2.Location = tip + unitDir * 1.1 + normal * 0.5
                            p3 = New ObjLib.PolylineVertex
                            p3.Location = tip + unitDir * 1.1 - normal * 0.5
                            ' Closed triangle with a grey fill, updated the same way as the arc.
                            Dim startArrow As New ObjLib.PolyLineObj(0, ObjLib.ActiveDocumentHost.GetGlID(), New ObjLib.PolylineVertex() {p1, p2, p3}, True, arcLayer, New ObjLib.AciColor(256S), True, lineType, ObjLib.LineWeight.Default)
                            startArrow._Fillcolor = New ObjLib.AciColor(0.5, 0.5, 0.5)
                            startArrow.BBoxupdate()
                            startArrow.regenVertex()
                            startArrow.regen()

                            ' The end arrowhead mirrors the first one, aiming from the last vertex
                            ' toward the second-to-last so its base lies back along the arc.
                            tip = arcVertices(arcVertices.Count - 1).Location
                            direction = arcVertices(arcVertices.Count - 2).Location - tip
                            unitDir = direction.norm()
                            normal = unitDir.crossProduct(unitDir, New ObjLib.Vector(0, 0, 1))
                            p1 = New ObjLib.PolylineVertex
                            p1.Location = tip
                            p2 = New ObjLib.PolylineVertex
                            p2.Location = tip + unitDir * 1.1 + normal * 0.5
                            p3 = New ObjLib.PolylineVertex
                            p3.Location = tip + unitDir * 1.1 - normal * 0.5
                            Dim endArrow As New ObjLib.PolyLineObj(0, ObjLib.ActiveDocumentHost.GetGlID(), New ObjLib.PolylineVertex() {p1, p2, p3}, True, arcLayer, New ObjLib.AciColor(256S), True, lineType, ObjLib.LineWeight.Default)
                            endArrow._Fillcolor = New ObjLib.AciColor(0.5, 0.5, 0.5)
                            endArrow.BBoxupdate()
                            endArrow.regenVertex()
                            endArrow.regen()

                            ' The vertex list has already been copied into the arc polyline by
                            ' ToArray, so only the local reference is dropped.
                            arcVertices = Nothing

                            ' The label sits at the arc's middle, 15 of 30 steps from the start.
                            ' It shows the gap in degrees rounded to one decimal; for example, 300
                            ' to 30 gives "90".
                            Dim textPoint As New ObjLib.Vector(pole.Origin.X + textRadius * Math.Cos(arcStart + 15 * stepSize), pole.Origin.Y + textRadius * Math.Sin(arcStart + 15 * stepSize), 0)
                            Dim angleValue As Double = Math.Round((arcEnd - arcStart) * 180 / Math.PI, 1)
                            Dim labelText As String = angleValue.ToString()
                            Dim angleLabel As New ObjLib.TextObj(textPoint, 0, ObjLib.ActiveDocumentHost.GetGlID(), arcLayer, New ObjLib.AciColor(256S), lineType, ObjLib.LineWeight.Default, textStyle, 1.0F, labelText, New ObjLib.Vector(0, 0, 0), False)
                            angleLabel.BBoxupdate()
                            angleLabel.regen()
                        End If
                    Next
                    sortedAngles = Nothing
                End If
            End If
        Next

        selectedIds = Nothing
        ' Regenerate, refresh and view update run once after every pole, not per entity.
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.RegenerateCommand(), CallType.Method, False)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.RefreshCommand(), CallType.Method)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.UpdateViewCommand(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Opens the colour picker at the mouse position, owned by the main form.
    ''' </summary>
    Private Sub ShowColorPicker(sender As Object, e As EventArgs) Handles ColorizeButton.Click
        Dim frm As New FormRenk
        frm.Location = Cursor.Position
        frm.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)
    End Sub

    ''' <summary>
    ''' Only one manual numbering form is kept. Any open one is closed and cleared before a new one
    ''' is placed at the cursor, with a manual start position so that Location takes effect.
    ''' </summary>
    Private Sub ShowManualNumberingForm(sender As Object, e As EventArgs) Handles ButtonEight.Click
        If edsClass.form_NumaralandırManuel IsNot Nothing Then
            edsClass.form_NumaralandırManuel.Close()
            edsClass.form_NumaralandırManuel = Nothing
        End If

        edsClass.form_NumaralandırManuel = New NumaralandırManuel
        edsClass.form_NumaralandırManuel.StartPosition = FormStartPosition.Manual
        edsClass.form_NumaralandırManuel.Location = Cursor.Position
        edsClass.form_NumaralandırManuel.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)
    End Sub

End Class

End Namespace
