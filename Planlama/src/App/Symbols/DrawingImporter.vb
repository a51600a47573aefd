' Loads network geometry from a MySQL database into the active drawing, limited to the world-space
' rectangle currently visible in the main view. RunImport checks the project's SQL link, stores
' the view's two world corners and the replace flag in module fields, then calls one drawing
' routine for each filter flag that is set, in a fixed order. Each routine gets or creates its own
' layer, optionally frees that layer's existing entities through ReleaseHandles, builds a
' bounding-box query from the stored corners, and turns the returned rows into polylines or block
' inserts. All routines share the single module-level connection, opening it for their query and
' closing it afterwards, so inside RunImport they run one at a time.
Imports ObjLib
Imports ObjLib.DocumentHost
Imports MySql.Data.MySqlClient
Imports Localization

Namespace App.Symbols
Partial Module DrawingImporter
    ''' <summary>
    ''' One connection object, built once from a stored connection string, is reused by every draw
    ''' routine below; each routine opens it before its query and closes it after reading.
    ''' </summary>
    Public Connection As New MySqlConnection(UiStrings.bWn)
    Public Enabled As Boolean

    ''' <summary>
    ''' World coordinates of two opposite corners of the visible view, written by RunImport and
    ''' spliced into each routine's query as the bounding box; they keep the values of the most
    ''' recent RunImport call.
    ''' </summary>
    Dim cornerX1, cornerY1, cornerX2, cornerY2 As Double
    ''' <summary>
    ''' Read by ReleaseHandles; RunImport copies its replaceLayers argument here before any draw
    ''' routine runs, so old entities are cleared only when the caller asked for it.
    ''' </summary>
    Public ReplaceExisting As Boolean

    ''' <summary>
    ''' Offset subtracted from every multiplied database point, followed by per-axis scale factors;
    ''' every draw routine applies the same transform, so points from different routines line up.
    ''' </summary>
    Dim origin As Vector
    Dim scaleX, scaleY As Double
    ''' <summary>
    ''' Does nothing unless ReplaceExisting is True. Each entry in the layer's entity collection is
    ''' treated as a pointer to a GCHandle: the handle is resolved to its Entity target and then
    ''' freed. A failure on one entry is swallowed so the remaining entries are still visited, and
    ''' the layer's records are disposed only after every entry has been processed.
    ''' </summary>
    Public Sub ReleaseHandles(ByVal layerName As String)
        If ReplaceExisting = True Then
            ' The layer is held as Object, so the Entities access and the IntPtr conversion below
            ' are late-bound. Each draw routine creates or fetches the layer before calling here,
            ' so the lookup finds it.
            Dim layer As Object = ActiveDoc1.Project.Data.GetLayer(layerName)
            For Each item In layer.Entities
                Dim ent As IntPtr = item
                Try
                    ' FromIntPtr throws on a zero pointer; that case lands in the empty Catch and
                    ' the entry is skipped.
                    Dim gch As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ent)
                    Dim selectedEntity2 As ObjLib.Entity
                    selectedEntity2 = CType(gch.Target, ObjLib.Entity)
                    ' Freeing the handle drops the runtime's reference held through it, so the
                    ' entity can be collected once nothing else refers to it.
                    gch.Free()
                Catch exp As Exception
                End Try
            Next
            ' Runs after the loop, once every handle in the collection has been visited.
            layer.Entities.DisposeRecords()
        End If
    End Sub
    ''' <summary>
    ''' Drives one import pass. Returns at once, leaving the stored corners and ReplaceExisting
    ''' unchanged, when the project reports no SQL connection.
    ''' </summary>
    Public Sub RunImport(filter As Planlama.importFiltre, replaceLayers As Boolean, progress As ProgressBar)
        If ActiveDoc1.Project.Data.SqlBaglantiDurumu(UiStrings.dr) = False Then
            Exit Sub
        End If
        ' The two ScreenToWorld calls map a screen rectangle that starts half a viewport width
        ' left of OffsetX and spans one full viewport; for OffsetX 400, OffsetY 0 and an 800 by
        ' 600 viewport the screen corners are (0, 0) and (800, 600), converted at the current zoom
        ' into cornerX1/cornerY1 and cornerX2/cornerY2.
        ActiveMainform1.View.ScreenToWorld(ActiveMainform1.View.OffsetX + 0 - ActiveDoc1.Viewport.Width / 2, ActiveMainform1.View.OffsetY + 0, ActiveMainform1.View.Zoom, cornerX1, cornerY1)
        ActiveMainform1.View.ScreenToWorld(ActiveMainform1.View.OffsetX + ActiveDoc1.Viewport.Width - ActiveDoc1.Viewport.Width / 2, ActiveMainform1.View.OffsetY + ActiveDoc1.Viewport.Height, ActiveMainform1.View.Zoom, cornerX2, cornerY2)
        ' Must be set before any draw routine, because each one calls ReleaseHandles, which reads
        ' this flag.
        ReplaceExisting = replaceLayers
        ' The bar is reset and shown for the whole pass and reset and hidden at the end; an
        ' exception from a draw routine leaves it visible.
        progress.Value = 0
        progress.Visible = True
        ' Each filter flag selects one routine, and the selected routines run in the order written
        ' here, each opening and closing the shared connection in turn.
        If filter.OG_HAT = True Then
            DrawMediumVoltageLines(progress)
        End If
        If filter.AG_HAT = True Then
            DrawLineWork(progress)
        End If
        If filter.AG_Rekortman = True Then
            DrawCableWork(progress)
        End If
        If filter.OG_Kabin = True Then
            DrawKiosks(progress)
        End If
        If filter.OG_Trafo = True Then
            DrawTransformers(progress)
        End If
        If filter.OG_Kesici = True Then
            DrawBreakers(progress)
        End If
        If filter.OG_Ayirici = True Then
            DrawDisconnectors(progress)
        End If
        If filter.AG_Bina = True Then
            DrawFilledPolylines(progress)
        End If
        If filter.OG_MusterekDirek = True Then
            DrawAttributedBlocks(progress)
        End If
        If filter.OG_ENHDirek = True Then
            DrawLabeledBlocks(progress)
        End If
        If filter.AG_Direk = True Then
            DrawBlockInserts(progress)
        End If
        progress.Value = 0
        progress.Visible = False
    End Sub
    ''' <summary>
    ''' Imports one layer of open polylines. Rows inside the stored bounding box are read in order
    ''' and grouped by their id column: consecutive rows with the same id become the vertices of one
    ''' polyline, and a change of id finishes the current one.
    ''' </summary>
    Sub DrawLineWork(ByVal progress As ProgressBar)
        ' Gets the target layer, creating and registering it first when the project lacks it; a
        ' new layer takes the next value of the document's LastGlID counter as its GlID. Both
        ' branches reapply the layer's own line weight.
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.Blh
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ' Called once the layer is sure to exist, so old entities are cleared before any new ones
        ' are built.
        ReleaseHandles(UiStrings.Blh)
        ' The query text is glued from fixed fragments and the four corner values in the order Y1,
        ' Y2, X2, X1; each number's culture-formatted ToString text passes through the same
        ' Replace before it is spliced in.
        Dim query = UiStrings.bWu & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWV & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWv & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWW & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWw
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                ' An empty result skips all building, so the layer stays as ReleaseHandles left
                ' it.
                If reader.HasRows = True Then
                    ' previousId 0 means no row seen yet, so the first row always starts the
                    ' vertex list; a row whose id is itself 0 is appended to the current group the
                    ' same way.
                    Dim previousId = 0
                    Dim vertices As New List(Of PolylineVertex)
                    For Each record As IDataRecord In reader
                        ' CType throws when the id column is null or not numeric, and the
                        ' exception leaves this routine and RunImport.
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        ' Rows with ids 5, 5, 5, 7, 7 give one polyline of three vertices when the
                        ' first 7 arrives and a second of two vertices in the flush after the
                        ' loop; ids that return later, as in 5, 7, 5, are not merged and give
                        ' three polylines.
                        If recordId = previousId Or previousId = 0 Then
                            Dim pv As New PolylineVertex
                            ' Database coordinates are multiplied by 1e8, shifted by origin and
                            ' then scaled per axis; with x 0.000001, origin.X 50 and scaleX 2 the
                            ' drawing X is (100 - 50) × 2 = 100. Z is forced to 0 after scaling so
                            ' every vertex lies in the drawing plane.
                            Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                            locT.X *= scaleX
                            locT.Y *= scaleY
                            locT.Z = 0
                            pv.Location = locT
                            vertices.Add(pv)
                        Else
                            ' Reached only when the id has changed after at least one row, so
                            ' vertices holds the whole previous group.
                            Dim gld As Integer = GetGlID()
                            ' ToArray hands the polyline its own array, so clearing the list on
                            ' the next line does not empty it.
                            Dim bb As New PolyLineObj(3, gld, vertices.ToArray, False, layer, layerColor, False, lineType, LineWeight.ByLayer)
                            vertices.Clear()
                            ' Each finished polyline has its line weight, bounding box and
                            ' geometry refreshed before the next group starts.
                            bb.LineWeightUpdate()
                            bb.BBoxupdate()
                            bb.regen()
                            ' In this branch the id differs from the previous one, so the current
                            ' row becomes the first vertex of the next group; without it every
                            ' polyline after the first would lose its first vertex.
                            If recordId <> previousId Then
                                Dim pv As New PolylineVertex
                                Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                                locT.X *= scaleX
                                locT.Y *= scaleY
                                locT.Z = 0
                                pv.Location = locT
                                vertices.Add(pv)
                            End If
                        End If
                        ' Updated for every row, so the comparison above always looks at the
                        ' immediately preceding row.
                        previousId = recordId
                    Next
                    ' The last group never meets a changed id inside the loop, so it is flushed
                    ' here; without this the final polyline would be lost.
                    If vertices.Count > 0 Then
                        Dim gld As Integer = GetGlID()
                        Dim bb As New PolyLineObj(3, gld, vertices.ToArray, False, layer, layerColor, False, lineType, LineWeight.ByLayer)
                        vertices.Clear()
                        bb.LineWeightUpdate()
                        bb.BBoxupdate()
                        bb.regen()
                    End If
                End If
                ' The reader is disposed before the connection closes, and the connection stays
                ' open for the whole read.
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Same row-to-polyline grouping as DrawLineWork, on the layer named BlI and with query prefix
    ''' bWX instead of bWu; the rest of the query, the vertex transform and the polyline settings
    ''' are identical.
    ''' </summary>
    Sub DrawCableWork(ByVal progress As ProgressBar)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.BlI
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ' Clears old entities of this routine's own layer only, leaving the other layers
        ' untouched.
        ReleaseHandles(UiStrings.BlI)
        ' Bounding-box fragments and corner order match DrawLineWork, so both routines read the
        ' same visible rectangle.
        Dim query = UiStrings.bWX & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWV & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWv & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWW & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWw
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                If reader.HasRows = True Then
                    Dim previousId = 0
                    Dim vertices As New List(Of PolylineVertex)
                    For Each record As IDataRecord In reader
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        ' Grouping rule as in DrawLineWork: consecutive rows sharing an id form
                        ' one polyline, and the zero start value always accepts the first row.
                        If recordId = previousId Or previousId = 0 Then
                            Dim pv As New PolylineVertex
                            Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                            locT.X *= scaleX
                            locT.Y *= scaleY
                            locT.Z = 0
                            pv.Location = locT
                            vertices.Add(pv)
                        Else
                            Dim gld As Integer = GetGlID()
                            Dim bb As New PolyLineObj(3, gld, vertices.ToArray, False, layer, layerColor, False, lineType, LineWeight.ByLayer)
                            vertices.Clear()
                            bb.LineWeightUpdate()
                            bb.BBoxupdate()
                            bb.regen()
                            ' The current row opens the next group, so no vertex is dropped at a
                            ' group boundary.
                            If recordId <> previousId Then
                                Dim pv As New PolylineVertex
                                Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                                locT.X *= scaleX
                                locT.Y *= scaleY
                                locT.Z = 0
                                pv.Location = locT
                                vertices.Add(pv)
                            End If
                        End If
                        previousId = recordId
                    Next
                    ' Flushes the final group, which no id change inside the loop would finish.
                    If vertices.Count > 0 Then
                        Dim gld As Integer = GetGlID()
                        Dim bb As New PolyLineObj(3, gld, vertices.ToArray, False, layer, layerColor, False, lineType, LineWeight.ByLayer)
                        vertices.Clear()
                        bb.LineWeightUpdate()
                        bb.BBoxupdate()
                        bb.regen()
                    End If
                End If
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Builds filled, bordered polygons from grouped rows the same way DrawLineWork builds lines,
    ''' and tags each one with an attribute carrying its group's id. Its query ends with bWY instead
    ''' of bWw.
    ''' </summary>
    Sub DrawFilledPolylines(ByVal progress As ProgressBar)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.et
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ReleaseHandles(UiStrings.et)
        Dim query = UiStrings.bWx & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWV & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWv & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWW & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bWY
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                If reader.HasRows = True Then
                    Dim previousId = 0
                    Dim vertices As New List(Of PolylineVertex)
                    ' Keeps the most recent row appended to the current group, so a finished
                    ' group's attribute is read from it rather than from the row that starts the
                    ' next group.
                    Dim lastRecord As IDataRecord = Nothing
                    For Each record As IDataRecord In reader
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        If recordId = previousId Or previousId = 0 Then
                            Dim pv As New PolylineVertex
                            Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                            locT.X *= scaleX
                            locT.Y *= scaleY
                            locT.Z = 0
                            pv.Location = locT
                            vertices.Add(pv)
                            lastRecord = record
                        Else
                            Dim gld As Integer = GetGlID()
                            ' Unlike the line routines, both Boolean arguments are True here.
                            Dim bb As New PolyLineObj(3, gld, vertices.ToArray, True, layer, layerColor, True, lineType, LineWeight.ByLayer)
                            vertices.Clear()
                            bb.LineWeightUpdate()
                            bb.BBoxupdate()
                            ' Border on, a fill color with all three components 0.5 and alpha 0.5,
                            ' with Filled set before regen; the flush after the loop repeats the
                            ' same settings.
                            bb._Border = True
                            bb._Fillcolor = New AciColor(0.5, 0.5, 0.5)
                            bb._alpha = 0.5
                            bb.Filled = True
                            bb.regen()
                            ' The attribute is named after the id column and carries the value
                            ' read from lastRecord.
                            Dim attrb As New AttributeStructureShort With {
                                .Name = UiStrings.aLl,
                                .DefaultValue = lastRecord.Item(UiStrings.aLl)
                            }
                            bb.AddAttribute(attrb)

                            ' The row that ended the previous group becomes the first vertex of
                            ' the new one.
                            If recordId <> previousId Then
                                Dim pv As New PolylineVertex
                                Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
                                locT.X *= scaleX
                                locT.Y *= scaleY
                                locT.Z = 0
                                pv.Location = locT
                                vertices.Add(pv)
                            End If
                        End If
                        previousId = recordId
                    Next
                    ' The last group is flushed here with the same fill settings as inside the
                    ' loop.
                    If vertices.Count > 0 Then
                        Dim gld As Integer = GetGlID()
                        Dim bb As New PolyLineObj(3, gld, vertices.ToArray, True, layer, layerColor, True, lineType, LineWeight.ByLayer)
                        vertices.Clear()
                        bb.LineWeightUpdate()
                        bb.BBoxupdate()
                        bb._Border = True
                        bb._Fillcolor = New AciColor(0.5, 0.5, 0.5)
                        bb._alpha = 0.5
                        bb.Filled = True
                        bb.regen()
                        ' After the loop previousId holds the id of the last row read, which is
                        ' the id of this final group.
                        Dim attrb As New AttributeStructureShort With {
                            .Name = UiStrings.aLl,
                            .DefaultValue = previousId
                        }
                        bb.AddAttribute(attrb)
                    End If
                End If
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Places one block insert per row instead of grouping: each row's point goes through the same
    ''' 1e8, origin and scale transform and becomes the insertion point of block P at unit scale and
    ''' zero rotation, on a layer also named P. The query uses the bw fragments and ends with GA.
    ''' </summary>
    Sub DrawLabeledBlocks(ByVal progress As ProgressBar)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.P
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ReleaseHandles(UiStrings.P)
        ' Uses bwF as prefix and the bwf, bwG and bwg joiners, with corners in the same Y1, Y2,
        ' X2, X1 order as the polyline routines.
        Dim query = UiStrings.bwF & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwf & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwG & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwg & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.GA
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                If reader.HasRows = True Then
                    For Each record As IDataRecord In reader
                        ' CType throws on a null or non-numeric id, which ends the routine before
                        ' this row's block is placed.
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        Dim y = CType(record.Item(UiStrings.bWS), Double)
                        Dim x = CType(record.Item(UiStrings.bWr), Double)
                        Dim pv As New PolylineVertex
                        Dim locT As Vector = New Vector(x, y, 0) * 100000000.0 - origin
                        locT.X *= scaleX
                        locT.Y *= scaleY
                        locT.Z = 0
                        pv.Location = locT
                        Dim gld As Integer = GetGlID()
                        Dim blockName = UiStrings.P
                        ' Insertion point is the transformed row point; scale is 1 on all axes and
                        ' the rotation vector is zero.
                        Dim bb As New BlockInsert(locT, New Vector(1, 1, 1), New Vector(0, 0, 0), blockName, gld, layer, New AciColor(256), lineType, LineWeight.ByLayer)
                        ' The label is hidden and the bounding box refreshed before regen, as in
                        ' the other block routines.
                        bb.ShowLabel = False
                        bb.BBoxupdate()
                        bb.regen()
                        ' Two attributes copy the raw values of the id column and the bcZ column
                        ' unconverted, so a null in either is stored just as the reader returned
                        ' it.
                        Dim attrb As New AttributeStructureShort With {
                            .Name = UiStrings.aLl,
                            .DefaultValue = record.Item(UiStrings.aLl)
                        }
                        bb.AddAttribute(attrb)

                        attrb = New AttributeStructureShort With {
                        .Name = UiStrings.bcZ,
                        .DefaultValue = record.Item(UiStrings.bcZ)
                    }
                        bb.AddAttribute(attrb)

                    Next
                End If
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Same per-row block placement as DrawLabeledBlocks, with query prefix bwH, layer Bli and
    ''' block aw; the transform, scale, rotation and the two attributes are identical.
    ''' </summary>
    Sub DrawAttributedBlocks(ByVal progress As ProgressBar)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.Bli
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ReleaseHandles(UiStrings.Bli)
        ' Only the prefix differs from DrawLabeledBlocks; the joiners, corner order and GA ending
        ' are shared.
        Dim query = UiStrings.bwH & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwf & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwG & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwg & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.GA
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                If reader.HasRows = True Then
                    For Each record As IDataRecord In reader
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        Dim y = CType(record.Item(UiStrings.bWS), Double)
                        Dim x = CType(record.Item(UiStrings.bWr), Double)
                        Dim pv As New PolylineVertex
                        Dim locT As Vector = New Vector(x, y, 0) * 100000000.0 - origin
                        locT.X *= scaleX
                        locT.Y *= scaleY
                        locT.Z = 0
                        pv.Location = locT
                        Dim gld As Integer = GetGlID()
                        ' The block name differs from the layer name here, unlike
                        ' DrawLabeledBlocks, which uses P for both.
                        Dim blockName = UiStrings.aw
                        Dim bb As New BlockInsert(locT, New Vector(1, 1, 1), New Vector(0, 0, 0), blockName, gld, layer, New AciColor(256), lineType, LineWeight.ByLayer)
                        bb.ShowLabel = False
                        bb.BBoxupdate()
                        bb.regen()
                        ' Attributes mirror DrawLabeledBlocks: the id column first, then bcZ, both
                        ' copied raw from the row.
                        Dim attrb As New AttributeStructureShort With {
                            .Name = UiStrings.aLl,
                            .DefaultValue = record.Item(UiStrings.aLl)
                        }
                        bb.AddAttribute(attrb)

                        attrb = New AttributeStructureShort With {
                        .Name = UiStrings.bcZ,
                        .DefaultValue = record.Item(UiStrings.bcZ)
                    }
                        bb.AddAttribute(attrb)

                    Next
                End If
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Same per-row block placement as DrawLabeledBlocks, with query prefix bwh, layer B and block
    ''' ax; each row yields exactly one insert, so duplicate rows give stacked duplicate blocks.
    ''' </summary>
    Sub DrawBlockInserts(ByVal progress As ProgressBar)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerName = UiStrings.B
        Dim layerColor As New AciColor(256)
        Dim weight As LineWeight = -3
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, layerColor, False, False, True, lineType, weight, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ReleaseHandles(UiStrings.B)
        ' Only the prefix bwh differs from the other two block queries.
        Dim query = UiStrings.bwh & cornerY1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwf & cornerY2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwG & cornerX2.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bwg & cornerX1.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.GA
        Using conn = Connection
            Connection.Open()
            Using command As New MySqlCommand(query, Connection)
                Dim reader As MySqlDataReader = command.ExecuteReader
                If reader.HasRows = True Then
                    For Each record As IDataRecord In reader
                        Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                        Dim y = CType(record.Item(UiStrings.bWS), Double)
                        Dim x = CType(record.Item(UiStrings.bWr), Double)
                        Dim pv As New PolylineVertex
                        ' Same transform as every other routine: multiply by 1e8, subtract origin,
                        ' scale X and Y, and force Z to 0.
                        Dim locT As Vector = New Vector(x, y, 0) * 100000000.0 - origin
                        locT.X *= scaleX
                        locT.Y *= scaleY
                        locT.Z = 0
                        pv.Location = locT
                        Dim gld As Integer = GetGlID()
                        Dim blockName = UiStrings.ax
                        Dim bb As New BlockInsert(locT, New Vector(1, 1, 1), New Vector(0, 0, 0), blockName, gld, layer, New AciColor(256), lineType, LineWeight.ByLayer)
                        bb.ShowLabel = False
                        bb.BBoxupdate()
                        bb.regen()
                        ' The id column and bcZ are attached as two attributes in that order,
                        ' copied raw from the row.
                        Dim attrb As New AttributeStructureShort With {
                            .Name = UiStrings.aLl,
                            .DefaultValue = record.Item(UiStrings.aLl)
                        }
                        bb.AddAttribute(attrb)

                        attrb = New AttributeStructureShort With {
                        .Name = UiStrings.bcZ,
                        .DefaultValue = record.Item(UiStrings.bcZ)
                    }
                        bb.AddAttribute(attrb)

                    Next
                End If
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
End Module
End Namespace
