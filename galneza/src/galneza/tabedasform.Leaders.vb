' Builds leader annotations on a shared grey layer named by LTVBavaname, which both click handlers
' create and register if the document lacks it, or fetch if it exists. The first handler makes
' that layer current and visible, sets LeaderEtiketiOk and hands control to ActiveDoc1.jacket. The
' second collects selected multi-vertex polylines and multi-text block inserts from visible,
' unfrozen layers and asks for a label. It then adds one three-point leader per block insert and
' per polyline vertex, numbering labels upward from the typed number. Afterwards it clears the
' selection, redraws and zooms to extents.
Imports ObjLib

Namespace galneza
Partial Public Class tabedasform
    Inherits System.Windows.Forms.Form

    ' Lider cizimini baslatir
    Private Sub CreateLeaderLayer(sender As Object, e As EventArgs) Handles ButtonThree.Click
        Dim lay1 As Layers = Nothing
        Dim cl1 As CizgiTipi = ActiveDoc1.GetLtypeByName(1)
        If ActiveDoc1.aktifDocument.Tables.containsLayerName(LTVBavaname) = False Then
            lay1 = New Layers(LTVBavaname, New AciColor(0.5, 0.5, 0.5), False, False, True, cl1, LineWeight.Default, True)
            ' The document counter is incremented before it is copied, so the new layer gets an id
            ' no earlier object has used.
            ActiveDoc1.glid += 1
            lay1.GlID = ActiveDoc1.glid
            ActiveDoc1.aktifDocument.Tables.Add(lay1.Name, lay1)
            ' Line weight is applied only after the layer is in the table.
            lay1.LineKalinlikAyarla(lay1._LineWeight)
        Else
            lay1 = ActiveDoc1.aktifDocument.Tables.getLayerByName(LTVBavaname)
        End If
        If ActiveDoc1 IsNot Nothing Then
            ' The layer is assigned to Entities and forced visible.
            ActiveDoc1.aktifDocument.Entities = lay1
            If lay1.IsVisible = False Then
                lay1.IsVisible = True
            End If
            LeaderEtiketiOk = vbStr
            ActiveDoc1.jacket("")
        End If
    End Sub

    ' Polyline dan baska uzantili yazilari ayni uzantiyla devam eden baska yazilara donusturur
    Private Sub CreateLeadersFromSelection(sender As Object, e As EventArgs) Handles ButtonFive.Click
        ' The log is saved before any entity is read or created.
        ActiveMainform1.XneticPLugin.SaveToLog()
        Dim multi As New List(Of System.IntPtr)
        For Each la As Layers In ActiveDoc1.aktifDocument.Tables.Items
            If la.IsVisible = True And la.isFrozen = False Then
                For Each ent1 As IntPtr In la.CollectionEntities
                    ' Entities are held as GCHandle pointers; FromIntPtr recovers each object
                    ' without freeing the handle.
                    Dim gch1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(ent1)
                    Dim entmp As Entity = gch1.Target
                    If entmp.Selected = True Then
                        Select Case entmp.Type
                            ' Selected hatches are collected by neither branch.
                            Case Is = Domain.hatch
                            Case Is = Domain.polyline
                                If entmp.TypeAlt = etn.MVertex Then
                                    Dim plent As PolyLineObj = entmp
                                    If plent.Attributes IsNot Nothing Then
                                        If plent.Attributes.ContainsKey(TextKey) Then
                                            ' Polylines whose TextKey attribute equals TextNum are
                                            ' skipped, as are those with no attributes.
                                            If plent.Attributes(TextKey).DefaultValue <> TextNum Then
                                                multi.Add(ent1)
                                            End If
                                        End If
                                    End If
                                End If
                            Case Is = Domain.blockinsert
                                If entmp.TypeAlt = etn.MultiText Then
                                    multi.Add(ent1)
                                End If
                        End Select
                    End If
                Next
            End If
        Next
        ' With nothing collected the user is told and no prompt is shown.
        If multi.Count = 0 Then
            MsgBox(klasYapErr1)
            Exit Sub
        End If
        Dim ki As String = InputBox(ActiveDocumentHost.GetStr(leadTekraryazi), klasYapErr2, vbStr)
        ' An empty answer, which is also what a cancelled InputBox returns, stops before anything
        ' is created.
        If ki = "" Then Exit Sub
        Dim lay1 As Layers = Nothing
        Dim cl1 As CizgiTipi = ActiveDoc1.GetLtypeByName(1)
        If ActiveDoc1.aktifDocument.Tables.containsLayerName(LTVBavaname) = False Then
            lay1 = New Layers(LTVBavaname, New AciColor(0.5, 0.5, 0.5), False, False, True, cl1, LineWeight.Default, True)
            ActiveDoc1.glid += 1
            lay1.GlID = ActiveDoc1.glid
            ActiveDoc1.aktifDocument.Tables.Add(lay1.Name, lay1)
            lay1.LineKalinlikAyarla(lay1._LineWeight)
        Else
            lay1 = ActiveDoc1.aktifDocument.Tables.getLayerByName(LTVBavaname)
        End If
        Dim txtstyl As TextStylesInfo = ActiveDoc1.TextStyles.getLayerByName(TextAdet)
        Dim result As Boolean = False
        Dim tekrar As Integer = 0
        Dim temp As String = ki
        ' The text is split at its first digit: "A12" gives temp "A" and tekrar 12; Val reads the
        ' leading number of the rest.
        For i As Integer = 1 To ki.Length
            If IsNumeric(Mid(ki, i, 1)) = True Then
                temp = Mid(ki, 1, i - 1)
                tekrar = Val(Mid(ki, i, (ki.Length - i) + 1))
                ki = temp & (tekrar + 1)
                result = True
                Exit For
            End If
        Next
        ' With no digit ("AB") or a zero ("A0"), numbering starts at 1.
        If result = False Or tekrar = 0 Then tekrar = 1
        For Each dr As IntPtr In multi
            Dim gch1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(dr)
            Dim entmp As Entity = gch1.Target
            Select Case entmp.Type
                Case Is = Domain.hatch
                Case Is = Domain.blockinsert
                    Dim plent As BlockInsert = entmp
                    Dim pts1 As New List(Of PolylineVertex)
                    Dim vx1 As New PolylineVertex
                    vx1.Location = plent.Origin
                    pts1.Add(vx1)
                    vx1 = New PolylineVertex
                    ' Points run from the insert origin up to (10,5) and then level to (20,5),
                    ' giving a slanted leg and a horizontal shoulder.
                    vx1.Location = plent.Origin + New Vector(10, 5, 0)
                    pts1.Add(vx1)
                    vx1 = New PolylineVertex
                    vx1.Location = plent.Origin + New Vector(20, 5, 0)
                    pts1.Add(vx1)
                    ' The label is built before incrementing, so "A12" numbers the leaders A12,
                    ' A13 and so on across all collected entities.
                    ki = temp & tekrar
                    tekrar += 1
                    ' Each leader gets a fresh id from ActiveDocumentHost.GetGlID and is placed on
                    ' the leader layer.
                    Dim lid As New Leader(18, ActiveDocumentHost.GetGlID(), pts1.ToArray, ki, lay1, New AciColor(CShort(256)), False, cl1, LineWeight.Default)
                    lid.TypeAlt = 3
                    lid.DimText = ki
                    ' The bounding box is updated before regen so the regenerated leader uses the
                    ' new extents.
                    lid.BBoxupdate()
                    lid.regen()
                    pts1 = Nothing
                Case Is = Domain.polyline
                    Dim plent As PolyLineObj = entmp
                    ' Every vertex gets its own leader, with shorter offsets (5,3) and (10,3) than
                    ' block inserts.
                    For i As Integer = 0 To plent.Points.Count - 1
                        Dim pts1 As New List(Of PolylineVertex)
                        Dim vx1 As New PolylineVertex
                        vx1.Location = plent.Points(i).Location
                        pts1.Add(vx1)
                        vx1 = New PolylineVertex
                        vx1.Location = plent.Points(i).Location + New Vector(5, 3, 0)
                        pts1.Add(vx1)
                        vx1 = New PolylineVertex
                        vx1.Location = plent.Points(i).Location + New Vector(10, 3, 0)
                        pts1.Add(vx1)
                        ki = temp & tekrar
                        tekrar += 1
                        Dim lid As New Leader(18, ActiveDocumentHost.GetGlID(), pts1.ToArray, ki, lay1, New AciColor(CShort(256)), False, cl1, LineWeight.Default)
                        lid.TypeAlt = 3
                        lid.DimText = ki
                        lid.BBoxupdate()
                        lid.regen()
                        pts1 = Nothing
                    Next
            End Select
        Next
        multi = Nothing
        ' The selection is cleared, then the drawing is refreshed and zoomed so all new leaders
        ' show.
        ActiveDoc1.SetSelectedAll(False)
        ActiveDoc1.RefreshDrawing()
        ActiveDoc1.zoomExtents()
    End Sub
End Class
End Namespace
