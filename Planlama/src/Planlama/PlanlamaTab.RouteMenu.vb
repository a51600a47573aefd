' Menu and toolbar handlers for the planning form. One handler removes selected map points from
' the first route and redraws that route as a polyline. Another runs automatic route drawing and
' refreshes the route panel. Several arm a drawing command by storing a symbol type on the active
' document, and the rest switch the map view type and persist the choice with SaveSetting. The
' handlers share the ActiveDoc1 and ActiveMainform1 state. Those that change geometry finish by
' clearing the map view, then calling Regen, Redraw and Invalidate in that order.
Imports ObjLib
Imports ObjLib.DocumentHost
Imports System.ComponentModel.ByteConverter
Imports System.Runtime.InteropServices
Imports SharpKml.Base
Imports SharpKml.Dom
Imports SharpKml.Engine

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes selected map points from the first route, then draws the remaining route points as
    ''' one polyline. It reuses the first MultiLineString polyline found on a visible, unfrozen
    ''' layer, or creates one if none is found.
    ''' </summary>
    Private Sub BuildRoutePolyline(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeSelectedRoutesMenuItem.Click
        If ActiveDoc1 Is Nothing Then Exit Sub
        Dim Mf = ActiveMainform1.GetForm()
        Dim DocMain = ActiveMainform1.GetDocMain()

        Dim Guzergah1 As MapGuzergah = Nothing
        ' The first route in MyGuzergahlar is the one edited. When the list is empty, NewGuz is
        ' asked to create one, and a newly created route with no point IDs aborts with message
        ' 4001.
        If ActiveDoc1.MyGuzergahlar.Count > 0 Then
            Guzergah1 = ActiveDoc1.MyGuzergahlar(0)
        Else
            Mf.NewGuz()
            If ActiveDoc1.MyGuzergahlar.Count > 0 Then
                Guzergah1 = ActiveDoc1.MyGuzergahlar(0)
                If Guzergah1.myPtIDs.Count = 0 Then
                    MsgBox(dil.getString(4001))
                    Exit Sub
                End If
            End If
        End If

        Dim PolylineObj As PolyLineObj = Nothing
        Dim ActLayer = ActiveDoc1.ActLayout.CurrentLayers.ActiveLayer
        Dim MapPointsSelected As New List(Of ObjLib.PointEnt)
        Mf.NewGuz()

        ' Scans only visible, unfrozen layers. Selected PNT2 points are collected, and the first
        ' POLYLINE whose TypeAlt is MultiLineString is kept for reuse, so a polyline created
        ' further down is found again on the next run.
        For Each layer1 As ObjLib.Layers In ActiveDoc1.ActLayout.LayersCollection.Items
            If layer1.IsVisible And layer1.isFrozen = False Then
                For Each adrs As IntPtr In layer1.CollectionEntities
                    ' Layer entities are stored as GCHandle addresses; FromIntPtr recovers the
                    ' handle, and its Target gives the entity object.
                    Dim Handle1 As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(adrs)
                    Dim Ent1 As ObjLib.Entity = Handle1.Target
                    If Ent1.Type = ObjLib.EntityType.PNT2 Then
                        If Ent1.Selected Then
                            Dim pnt1 As PointEnt = Ent1
                            MapPointsSelected.Add(pnt1)
                        End If

                    ElseIf Ent1.Type = ObjLib.EntityType.POLYLINE Then
                        If PolylineObj Is Nothing Then
                            If Ent1.TypeAlt = ObjLib.EntityType.MultiLineString Or
                                Ent1.TypeAlt = ObjLib.EntityType.MultiLineString Then
                                PolylineObj = Ent1
                            End If
                        End If

                    End If
                Next
            End If
        Next

        Dim statusMsgShowed = False

        For Each pnt1 As PointEnt In MapPointsSelected
            If pnt1.Selected Then
                ' Points whose label contains either localized string 2163 or 2164 are never
                ' removed from the route.
                If Not (pnt1.label.Contains(dil.getString(2163)) = True Or pnt1.label.Contains(dil.getString(2164)) = True) Then
                    ' The count is checked again for each point, so removals stop once the route
                    ' is down to two IDs, and the route keeps at least two points. Example: with
                    ' four IDs on the route and three eligible selected points that are on it, two
                    ' are removed. The third raises message 4002, which statusMsgShowed limits to
                    ' once per run.
                    If Guzergah1.myPtIDs.Count > 2 Then
                        pnt1.Selected = False
                        ' The point is deselected even when getPt finds nothing. Only a found
                        ' point gets the map entity in NoktaEnt and has its ID taken off the
                        ' route.
                        Dim pointt = getPt(pnt1.ID)
                        If pointt IsNot Nothing Then
                            pointt.NoktaEnt = pnt1
                            Guzergah1.myPtIDs.Remove(pnt1.ID)
                        End If
                    Else
                        If Not statusMsgShowed Then
                            MsgBox(dil.getString(4002))
                            statusMsgShowed = True
                        End If
                    End If

                End If
            End If
        Next

        Dim pntss As New List(Of ObjLib.PolylineVertex)
        ' Vertices follow the route's ID order. IDs that getPt cannot resolve are skipped, and
        ' every vertex gets Z = 0.
        For i As Int32 = 0 To Guzergah1.myPtIDs.Count - 1
            Dim ptr1 = getPt(Guzergah1.myPtIDs(i))
            If ptr1 IsNot Nothing Then
                Dim vert As New ObjLib.PolylineVertex()
                vert.Location = New ObjLib.Vector(ptr1.NoktaEnt._x, ptr1.NoktaEnt._y, 0)
                pntss.Add(vert)
            End If
        Next

        ' A new polyline goes on the layer returned by AddToLayers for localized name 2002, with
        ' ACI color 256. It is tagged MultiLineString so the layer scan above picks it up next
        ' time. An existing polyline just has its points replaced.
        If PolylineObj Is Nothing Then
            PolylineObj = (New ObjLib.PolyLineObj)
            Dim entid As Int32 = GetGlID()
            PolylineObj = New ObjLib.PolyLineObj(ObjLib.EntityType.POLYLINE, entid, pntss.ToArray(), False, ActiveDoc1.ActLayout.LayersCollection.AddToLayers(dil.getString(2002)), New AciColor(CType(256, Int16)), False, ActiveDoc1.DefaultLineType(1), ObjLib.LineWeight.Weight080)
            PolylineObj.TypeAlt = ObjLib.EntityType.MultiLineString
        Else
            PolylineObj.Points = pntss.ToArray
        End If
        ' Color, 50% alpha and line weight are applied to both new and reused polylines, so any
        ' earlier styling is overwritten on every run.
        PolylineObj._Color = New ObjLib.AciColor(1.0!, 1.0!, 0.0!)
        PolylineObj._alpha = 0.5
        PolylineObj._LineWeight = ObjLib.LineWeight.Weight080
        PolylineObj.regen()
        PolylineObj.BBoxupdate()

        pntss = Nothing


        ' Remove followed by Insert(0) keeps the edited route at index 0, the slot this handler
        ' reads at its start.
        ActiveDoc1.MyGuzergahlar.Remove(Guzergah1)
        ActiveDoc1.MyGuzergahlar.Insert(0, Guzergah1)
        ' The map view is cleared and the object list refreshed before the document is regenerated
        ' and repainted.
        Mf.mapview2Dclear()

        MapPointsSelected = Nothing

        ActiveDoc1.MainControl.refreshobjlist()

        ActiveDoc1.Regen(False)
        ActiveDoc1.Redraw()
        ActiveDoc1.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs automatic route drawing on the layer named by string 2003, after layerleriekle has run.
    ''' It then refreshes the route panel if it exists; otherwise it selects the tab and shows the
    ''' panel. The wait cursor covers only these steps and is turned off before the map is redrawn.
    ''' </summary>
    Private Sub RunAutoRouteAndRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtomatikGuzergahCizMenuItem.Click
        Application.UseWaitCursor = True
        Dim Mf = ActiveMainform1.GetForm()
        classplanlama.layerleriekle()
        aktiflayeryap(dil.getString(2003))
        otomatik_guzergah_ciz()
        If ActiveDoc1.GuzergahPanel IsNot Nothing Then
            ActiveDoc1.GuzergahPanel.RefreshGuzergahlar()
        Else
            ActiveMainform1.MainTabs.SelectTab(2, 4)
            ActiveDoc1.ShowGuzergahPanel()
        End If
        Application.UseWaitCursor = False

        Mf.mapview2Dclear()
        ActiveDoc1.Regen(False)
        ActiveDoc1.Redraw()
        ActiveDoc1.Invalidate()

    End Sub

    ''' <summary>
    ''' Arms the ground-symbol drawing command: it activates layer 2165 and copies the clicked
    ''' drop-down item's Tag into ActualZeminObjDrawType.
    ''' </summary>
    Private Sub SelectGroundSymbol(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripEngel.DropDownItemClicked
        ActiveDoc1.ActObjCmd(dil.getString(1786))
        Dim type As ZeminSembolTip = 0
        Dim Mf = ActiveMainform1.GetForm()
        classplanlama.layerleriekle()
        aktiflayeryap(dil.getString(2165))

        ' Tag is compared with each ZeminSembolTip member in turn; a tag matching none leaves type
        ' at 0. Example: an item tagged radiotower sets type to radiotower.
        Dim ItemTag = e.ClickedItem.Tag
        If ItemTag = ZeminSembolTip.zone_green Then
            type = ZeminSembolTip.zone_green
        ElseIf ItemTag = ZeminSembolTip.area1_green Then
            type = ZeminSembolTip.area1_green
        ElseIf ItemTag = ZeminSembolTip.circle_a_green Then
            type = ZeminSembolTip.circle_a_green
        ElseIf ItemTag = ZeminSembolTip.greenarrow_border Then
            type = ZeminSembolTip.greenarrow_border
        ElseIf ItemTag = ZeminSembolTip.zone_yellow Then
            type = ZeminSembolTip.zone_yellow
        ElseIf ItemTag = ZeminSembolTip.area1_yellow Then
            type = ZeminSembolTip.area1_yellow
        ElseIf ItemTag = ZeminSembolTip.circle_a_yellow Then
            type = ZeminSembolTip.circle_a_yellow
        ElseIf ItemTag = ZeminSembolTip.circle_a_brown Then
            type = ZeminSembolTip.circle_a_brown
        ElseIf ItemTag = ZeminSembolTip.circle_a_gray Then
            type = ZeminSembolTip.circle_a_gray
        ElseIf ItemTag = ZeminSembolTip.circle_a_cyan Then
            type = ZeminSembolTip.circle_a_cyan
        ElseIf ItemTag = ZeminSembolTip.area1_cyan Then
            type = ZeminSembolTip.area1_cyan
        ElseIf ItemTag = ZeminSembolTip.circle_a_blue Then
            type = ZeminSembolTip.circle_a_blue
        ElseIf ItemTag = ZeminSembolTip.area1_gray Then
            type = ZeminSembolTip.area1_gray
        ElseIf ItemTag = ZeminSembolTip.circle_a_white Then
            type = ZeminSembolTip.circle_a_white
        ElseIf ItemTag = ZeminSembolTip.circle_a_red Then
            type = ZeminSembolTip.circle_a_red
        ElseIf ItemTag = ZeminSembolTip.radiotower Then
            type = ZeminSembolTip.radiotower
        ElseIf ItemTag = ZeminSembolTip.wall_yellow Then
            type = ZeminSembolTip.wall_yellow
        ElseIf ItemTag = ZeminSembolTip.fence_brown Then
            type = ZeminSembolTip.fence_brown
        ElseIf ItemTag = ZeminSembolTip.plaque_red Then
            type = ZeminSembolTip.plaque_red
        ElseIf ItemTag = ZeminSembolTip.ground_filter_green Then
            type = ZeminSembolTip.ground_filter_green
        ElseIf ItemTag = ZeminSembolTip.ground_filter_yellow Then
            type = ZeminSembolTip.ground_filter_yellow
        ElseIf ItemTag = ZeminSembolTip.dangerousplaces Then
            type = ZeminSembolTip.dangerousplaces
        End If
        ActiveDoc1.ActualZeminObjDrawType = type

    End Sub

    ''' <summary>
    ''' This handler and the next four share one pattern: command 4100, a ZeminSvgTip value in
    ''' ActualZeminObjDrawType, and DrawTag = 2. The same property receives ZeminSembolTip values in
    ''' SelectGroundSymbol, which does not set DrawTag.
    ''' </summary>
    Private Sub SetStateMinus100(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStart.Click
        ActiveDoc1.ActObjCmd(dil.getString(4100))
        ActiveDoc1.ActualZeminObjDrawType = ZeminSvgTip.start
        ActiveDoc1.DrawTag = 2
    End Sub

    Private Sub SetStateMinus104(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFinish.Click
        ActiveDoc1.ActObjCmd(dil.getString(4100))
        ActiveDoc1.ActualZeminObjDrawType = ZeminSvgTip.finishcircle
        ActiveDoc1.DrawTag = 2
    End Sub
    Private Sub SetStateMinus103(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCross.Click
        ActiveDoc1.ActObjCmd(dil.getString(4100))
        ActiveDoc1.ActualZeminObjDrawType = ZeminSvgTip.cross
        ActiveDoc1.DrawTag = 2
    End Sub
    Private Sub SetStateMinus102(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripKazik.Click
        ActiveDoc1.ActObjCmd(dil.getString(4100))
        ActiveDoc1.ActualZeminObjDrawType = ZeminSvgTip.pick
        ActiveDoc1.DrawTag = 2
    End Sub
    Private Sub SetStateMinus101(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSome.Click
        ActiveDoc1.ActObjCmd(dil.getString(4100))
        ActiveDoc1.ActualZeminObjDrawType = ZeminSvgTip.some
        ActiveDoc1.DrawTag = 2
    End Sub
    ''' <summary>
    ''' Switches the map view type and persists it under application 1797, section 1798. Key 1801
    ''' stores the view name passed to mapviewtype, and key 1802 stores a second value, 1803 in this
    ''' profile.
    ''' </summary>
    Private Sub ApplyProfileOne(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1800))
        ' SaveSetting writes to the per-user Visual Basic program settings area of the registry,
        ' so the chosen view is kept between runs.
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1800))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1803))
    End Sub

    ''' <summary>
    ''' Same as ApplyProfileOne, except that key 1802 gets 1809, as in ApplyProfileThree; the other
    ''' profiles store 1803.
    ''' </summary>
    Private Sub ApplyProfileTwo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1804))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1804))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1809))
    End Sub

    Private Sub ApplyProfileThree(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1806))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1806))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1809))
    End Sub

    Private Sub ApplyProfileFour(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1810))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1810))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1803))
    End Sub

    Private Sub ApplyProfileFive(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1812))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1812))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1803))
    End Sub

    ''' <summary>
    ''' Unlike the other profile handlers, this one runs layerleriekle before switching the view.
    ''' </summary>
    Private Sub ApplyProfileSix(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        classplanlama.layerleriekle()
        ActiveMainform1.MapForm.mapviewtype(dil.getString(1814))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1801), dil.getString(1814))
        SaveSetting(dil.getString(1797), dil.getString(1798), dil.getString(1802), dil.getString(1803))
    End Sub

End Class
End Namespace
