Imports ObjLib
Imports ObjLib.DocumentHost
Imports MySql.Data.MySqlClient
Imports Localization

Namespace App.Symbols
Partial Module DrawingImporter
    ' Layer, block and table-query names of the five medium-voltage imports. Their text is not in
    ' the repository, so each holds its own name as a key.
    Private Const OgHatKatmani As String = "OgHatKatmani"
    Private Const OgHatSorgusu As String = "OgHatSorgusu"
    Private Const KabinKatmani As String = "KabinKatmani"
    Private Const KabinSorgusu As String = "KabinSorgusu"
    Private Const TrafoKatmani As String = "TrafoKatmani"
    Private Const TrafoSorgusu As String = "TrafoSorgusu"
    Private Const KesiciKatmani As String = "KesiciKatmani"
    Private Const KesiciSorgusu As String = "KesiciSorgusu"
    Private Const AyiriciKatmani As String = "AyiriciKatmani"
    Private Const AyiriciSorgusu As String = "AyiriciSorgusu"

    ''' <summary>
    ''' Medium-voltage lines: one open polyline per feature id, like DrawLineWork.
    ''' </summary>
    Sub DrawMediumVoltageLines(ByVal progress As ProgressBar)
        DrawPolylineLayer(OgHatKatmani, OgHatSorgusu)
    End Sub

    ''' <summary>
    ''' Kiosks, transformers, breakers and disconnectors: one block insert per row, like
    ''' DrawLabeledBlocks. The block name is the same as the layer name.
    ''' </summary>
    Sub DrawKiosks(ByVal progress As ProgressBar)
        DrawBlockLayer(KabinKatmani, KabinSorgusu)
    End Sub

    Sub DrawTransformers(ByVal progress As ProgressBar)
        DrawBlockLayer(TrafoKatmani, TrafoSorgusu)
    End Sub

    Sub DrawBreakers(ByVal progress As ProgressBar)
        DrawBlockLayer(KesiciKatmani, KesiciSorgusu)
    End Sub

    Sub DrawDisconnectors(ByVal progress As ProgressBar)
        DrawBlockLayer(AyiriciKatmani, AyiriciSorgusu)
    End Sub

    ''' <summary>
    ''' Finds or creates the import layer and clears an earlier import from it, as each draw method
    ''' does.
    ''' </summary>
    Private Function ImportLayer(ByVal layerName As String, ByVal lineType As CizgiTipi) As Layers
        Dim layer As Layers
        If ActiveDoc1.Project.Data.LayerVarmi(layerName) = False Then
            layer = New Layers(layerName, New AciColor(256), False, False, True, lineType, LineWeight.Default1, True)
            ActiveDoc1.LastGlID += 1
            layer.GlID = ActiveDoc1.LastGlID
            layer.LineKalinlikAyarla(layer._LineWeight)
            ActiveDoc1.Project.Data.AddNewLayer(layer, layer.Name)
        Else
            layer = ActiveDoc1.Project.Data.GetLayer(layerName)
            layer.LineKalinlikAyarla(layer._LineWeight)
        End If
        ReleaseHandles(layerName)
        Return layer
    End Function

    ''' <summary>
    ''' The view's corners go in as parameters, in the Y1, Y2, X2, X1 order of the fragments.
    ''' </summary>
    Private Function BoxCommand(ByVal query As String) As MySqlCommand
        Dim command As New MySqlCommand(query, Connection)
        command.Parameters.AddWithValue("@y1", cornerY1)
        command.Parameters.AddWithValue("@y2", cornerY2)
        command.Parameters.AddWithValue("@x2", cornerX2)
        command.Parameters.AddWithValue("@x1", cornerX1)
        Return command
    End Function

    ''' <summary>
    ''' A database position (scaled by 1e8, shifted by origin, scaled per axis, Z 0).
    ''' </summary>
    Private Function ImportPoint(ByVal record As IDataRecord) As Vector
        Dim locT As Vector = New Vector(CType(record.Item(UiStrings.bWr), Double), CType(record.Item(UiStrings.bWS), Double), 0) * 100000000.0 - origin
        locT.X *= scaleX
        locT.Y *= scaleY
        locT.Z = 0
        Return locT
    End Function

    Private Sub DrawPolylineLayer(ByVal layerName As String, ByVal queryPrefix As String)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layerColor As New AciColor(256)
        Dim layer As Layers = ImportLayer(layerName, lineType)
        Dim query = queryPrefix & "@y1" & UiStrings.bWV & "@y2" & UiStrings.bWv & "@x2" & UiStrings.bWW & "@x1" & UiStrings.bWw
        Using conn = Connection
            Connection.Open()
            Using command As MySqlCommand = BoxCommand(query)
                Dim reader As MySqlDataReader = command.ExecuteReader
                ' Rows of one id come back contiguous; a polyline is built whenever the id
                ' changes and once more for the last id.
                Dim previousId = 0
                Dim vertices As New List(Of PolylineVertex)
                For Each record As IDataRecord In reader
                    Dim recordId = CType(record.Item(UiStrings.aLl), Integer)
                    If recordId <> previousId AndAlso previousId <> 0 Then
                        AddImportedPolyline(vertices, layer, layerColor, lineType)
                    End If
                    Dim pv As New PolylineVertex
                    pv.Location = ImportPoint(record)
                    vertices.Add(pv)
                    previousId = recordId
                Next
                If vertices.Count > 0 Then AddImportedPolyline(vertices, layer, layerColor, lineType)
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub

    Private Sub AddImportedPolyline(ByVal vertices As List(Of PolylineVertex), ByVal layer As Layers, ByVal layerColor As AciColor, ByVal lineType As CizgiTipi)
        Dim bb As New PolyLineObj(3, GetGlID(), vertices.ToArray, False, layer, layerColor, False, lineType, LineWeight.ByLayer)
        vertices.Clear()
        bb.LineWeightUpdate()
        bb.BBoxupdate()
        bb.regen()
    End Sub

    Private Sub DrawBlockLayer(ByVal layerName As String, ByVal queryPrefix As String)
        Dim lineType = ActiveDoc1.CreateLineTypeMerge(3)
        Dim layer As Layers = ImportLayer(layerName, lineType)
        Dim query = queryPrefix & "@y1" & UiStrings.bwf & "@y2" & UiStrings.bwG & "@x2" & UiStrings.bwg & "@x1" & UiStrings.GA
        Using conn = Connection
            Connection.Open()
            Using command As MySqlCommand = BoxCommand(query)
                Dim reader As MySqlDataReader = command.ExecuteReader
                For Each record As IDataRecord In reader
                    Dim bb As New BlockInsert(ImportPoint(record), New Vector(1, 1, 1), New Vector(0, 0, 0), layerName, GetGlID(), layer, New AciColor(256), lineType, LineWeight.ByLayer)
                    bb.ShowLabel = False
                    bb.BBoxupdate()
                    bb.regen()
                    bb.AddAttribute(New AttributeStructureShort With {.Name = UiStrings.aLl, .DefaultValue = record.Item(UiStrings.aLl)})
                    bb.AddAttribute(New AttributeStructureShort With {.Name = UiStrings.bcZ, .DefaultValue = record.Item(UiStrings.bcZ)})
                Next
                reader.Dispose()
            End Using
            Connection.Close()
        End Using
    End Sub
End Module
End Namespace
