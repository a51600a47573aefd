' Three menu handlers export report lines for drawing entities on visible, unfrozen layers. The
' point export writes labelled coordinates, one leader export writes the first leader vertex, and
' the other converts that vertex to WGS 84 latitude and longitude. Each export first collects the
' entities with a sort key of label plus handle and sorts the keys. It then resolves each key back
' to its entity by handle, shifts X and Y by an offset read from the active document, and passes
' the lines to BuildReport. The remaining handlers check a main-form flag before showing a demo
' message, or open PoleVoltageForm in one of two modes.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Namespace galneza
Partial Public Class tabedasform
	Inherits System.Windows.Forms.Form

	Private Sub ExportPointCoordinates(sender As Object, e As EventArgs) Handles ElevationPointsMenu.Click
		Dim points As New List(Of ObjLib.PointEnt)()
		Dim keys As New List(Of String)()
		' Layers come from a late-bound property chain on the active document; a layer contributes
		' only when it is visible and not frozen.
		For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.ci(), CallType.Get)
			If layer.IsVisible And Not layer.isFrozen Then
				For Each entityPointer As IntPtr In layer.CollectionEntities
					' Each layer stores its entities as GCHandle pointers, so the handle's Target
					' has to be recovered and cast before the type can be tested.
					Dim entityHandle As GCHandle = GCHandle.FromIntPtr(entityPointer)
					Dim entity As ObjLib.Entity = CType(entityHandle.Target, ObjLib.Entity)
					If entity.Type = EntityType.Point Then
						Dim point As ObjLib.PointEnt = DirectCast(entity, ObjLib.PointEnt)
						points.Add(point)
						' The key puts the label before the handle, so sorting orders points by
						' label and breaks ties by handle text. Both are compared as strings, so
						' handle "10" sorts before "9".
						keys.Add(point.label & App2.AttributeKeys.cc() & DirectCast(point, ObjLib.Entity).Handle.ToString())
					End If
				Next
			End If
		Next
		' The sort fixes the order of the output lines; the points list keeps collection order and
		' is used only for lookup.
		keys.Sort()
		' The same offset pair is added to every exported X and Y, but never to Z.
		Dim offsetX As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.ET(), CallType.Get))
		Dim offsetY As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.Et(), CallType.Get))
		Dim lines As New List(Of String)()
		For Each key As String In keys
			' The handle is read as the second tab-separated field of the key. A label that itself
			' contains a tab would shift this field, and the lookup would then find nothing.
			Dim handleText As String = key.Split(ControlChars.Tab)(1)
			Dim found As ObjLib.PointEnt = Nothing
			' This is a linear scan per key, and the first entity whose handle text matches wins.
			For Each candidate As ObjLib.PointEnt In points
				If DirectCast(candidate, ObjLib.Entity).Handle.ToString() = handleText Then
					found = candidate
					Exit For
				End If
			Next
			' A key that matches no entity produces no line, so the output can be shorter than the
			' number of collected points.
			If found IsNot Nothing Then
				Dim line As String = App2.AttributeKeys.ai()
				line = line & found.Etiket & App2.AttributeKeys.bC()
				' Math.Round defaults to round-half-to-even. For example, _x = 100.125 with a zero
				' offset gives 100.12, and CStr then formats the result in the current culture.
				line = line & CStr(Math.Round(found._x + offsetX, 2)) & App2.AttributeKeys.bC()
				line = line & CStr(Math.Round(found._y + offsetY, 2)) & App2.AttributeKeys.bC()
				line = line & CStr(Math.Round(found._z, 2)) & App2.AttributeKeys.bC()
				line &= App2.AttributeKeys.cc()
				lines.Add(line)
			End If
		Next
		App.Drawing.AngleDimensionTools.BuildReport(lines, CStr(0))
		lines = Nothing
	End Sub

	Private Sub ExportLeaderPositions(sender As Object, e As EventArgs) Handles LeaderCoordinatePointsItrfMenu.Click
		Dim leaders As New List(Of ObjLib.Leader)()
		Dim keys As New List(Of String)()
		For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.ci(), CallType.Get)
			If layer.IsVisible And Not layer.isFrozen Then
				For Each entityPointer As IntPtr In layer.CollectionEntities
					Dim entityHandle As GCHandle = GCHandle.FromIntPtr(entityPointer)
					Dim entity As ObjLib.Entity = CType(entityHandle.Target, ObjLib.Entity)
					' Only leaders whose TypeAlt is above 2 are exported, and DimText serves as
					' both their label and their sort prefix.
					If entity.Type = EntityType.Leader AndAlso entity.TypeAlt > 2 Then
						Dim leader As ObjLib.Leader = DirectCast(entity, ObjLib.Leader)
						leaders.Add(leader)
						keys.Add(leader.DimText & App2.AttributeKeys.cc() & DirectCast(leader, ObjLib.Entity).Handle.ToString())
					End If
				Next
			End If
		Next
		keys.Sort()
		Dim offsetX As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.ET(), CallType.Get))
		Dim offsetY As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.Et(), CallType.Get))
		Dim lines As New List(Of String)()
		For Each key As String In keys
			Dim handleText As String = key.Split(ControlChars.Tab)(1)
			Dim found As ObjLib.Leader = Nothing
			For Each candidate As ObjLib.Leader In leaders
				If DirectCast(candidate, ObjLib.Entity).Handle.ToString() = handleText Then
					found = candidate
					Exit For
				End If
			Next
			If found IsNot Nothing Then
				Dim line As String = App2.AttributeKeys.ai()
				line = line & found.DimText & App2.AttributeKeys.bC()
				' Only the first vertex of the leader is reported, so this fails if a leader has
				' no points.
				line = line & CStr(Math.Round(found.points(0).Location.X + offsetX, 2)) & App2.AttributeKeys.bC()
				line = line & CStr(Math.Round(found.points(0).Location.Y + offsetY, 2)) & App2.AttributeKeys.bC()
				line &= App2.AttributeKeys.cc()
				lines.Add(line)
			End If
		Next
		App.Drawing.AngleDimensionTools.BuildReport(lines, CStr(0))
		lines = Nothing
	End Sub

	Private Sub ExportLeaderCoordinates(sender As Object, e As EventArgs) Handles Wgs84Menu.Click
		' The collection, sorting and lookup steps are identical to ExportLeaderPositions; only
		' the coordinate output differs.
		Dim leaders As New List(Of ObjLib.Leader)()
		Dim keys As New List(Of String)()
		For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.ci(), CallType.Get)
			If layer.IsVisible And Not layer.isFrozen Then
				For Each entityPointer As IntPtr In layer.CollectionEntities
					Dim entityHandle As GCHandle = GCHandle.FromIntPtr(entityPointer)
					Dim entity As ObjLib.Entity = CType(entityHandle.Target, ObjLib.Entity)
					If entity.Type = EntityType.Leader AndAlso entity.TypeAlt > 2 Then
						Dim leader As ObjLib.Leader = DirectCast(entity, ObjLib.Leader)
						leaders.Add(leader)
						keys.Add(leader.DimText & App2.AttributeKeys.cc() & DirectCast(leader, ObjLib.Entity).Handle.ToString())
					End If
				Next
			End If
		Next
		keys.Sort()
		Dim offsetX As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.ET(), CallType.Get))
		Dim offsetY As Double = CDbl(CallByName(CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Eu(), CallType.Get), App2.AttributeKeys.EV(), CallType.Get), App2.AttributeKeys.rl(), CallType.Get), App2.AttributeKeys.Et(), CallType.Get))
		Dim lines As New List(Of String)()
		For Each key As String In keys
			Dim handleText As String = key.Split(ControlChars.Tab)(1)
			Dim found As ObjLib.Leader = Nothing
			For Each candidate As ObjLib.Leader In leaders
				If DirectCast(candidate, ObjLib.Entity).Handle.ToString() = handleText Then
					found = candidate
					Exit For
				End If
			Next
			If found IsNot Nothing Then
				Dim line As String = App2.AttributeKeys.ai()
				line = line & found.DimText & App2.AttributeKeys.bC()
				' The offset is applied before conversion, so the source coordinates passed to
				' ConvertCoord are the shifted drawing values.
				Dim sourcePoint As Double() = {found.points(0).Location.X + offsetX, found.points(0).Location.Y + offsetY}
				Dim heights As Double() = New Double(0) {}
				' The source coordinate system code is read from a document property. The target
				' is 4326, the EPSG code for WGS 84 geographic coordinates. The heights array
				' holds one value for the single point.
				Dim converted As Double() = ObjLib.coord_ozel.ConvertCoord(CInt(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.dH(), CallType.Get)), 4326, sourcePoint, heights)
				Dim geoPoint As New ObjLib.Vector(converted(0), converted(1), 0.0)
				' The output puts geoPoint.Y first and then X, built from converted(1) and
				' converted(0), both rounded to 8 decimals. The Replace call swaps one separator
				' string in the culture-formatted number for another.
				line = line & Math.Round(geoPoint.Y, 8).ToString().Replace(App2.AttributeKeys.ak(), App2.AttributeKeys.hD()) & App2.AttributeKeys.bC()
				line = line & Math.Round(geoPoint.X, 8).ToString().Replace(App2.AttributeKeys.ak(), App2.AttributeKeys.hD()) & App2.AttributeKeys.bC()
				line &= App2.AttributeKeys.cc()
				lines.Add(line)
			End If
		Next
		App.Drawing.AngleDimensionTools.BuildReport(lines, CStr(0))
		lines = Nothing
	End Sub

	Private Sub ShowDemoWarning(sender As Object, e As EventArgs)
		' DemoMessage is shown only when this late-bound Boolean property of the main form is
		' true; nothing else happens otherwise.
		If CBool(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.WR(), CallType.Get)) Then
			DemoMessage()
		End If
	End Sub

	Private Sub ShowDemoWarningAlt(sender As Object, e As EventArgs)
		If CBool(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.WR(), CallType.Get)) Then
			DemoMessage()
		End If
	End Sub

	Private Sub OpenEdasForm(sender As Object, e As EventArgs) Handles VoltageDropMenuItem.Click
		' A method is invoked on an object reached from the main form before the new form is
		' created.
		CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.Ls(), CallType.Method)
		' The voltage button and Excel button are shown and the numbering button is hidden. The
		' two opener handlers differ only in the SecilenNoktaGerilimDusumu flag.
		Dim secili_cebir_form As New PoleVoltageForm()
		secili_cebir_form.SecilenNoktaGerilimDusumu = False
		secili_cebir_form.ButtonGerilim.Visible = True
		secili_cebir_form.ButtonNumaralandirma.Visible = False
		secili_cebir_form.VoltageExcelButton.Visible = True
		secili_cebir_form.Text = App2.AttributeKeys.zy()

		' Show with the main form as owner opens the form modelessly, so this handler returns at
		' once and a new instance is created on each click.
		secili_cebir_form.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)

	End Sub

	Private Sub OpenEdasFormWithPointVoltageDrop(sender As Object, e As EventArgs) Handles SeçilenNoktaGerilimDüşümüHesabıToolStripMenuItem.Click
		CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.Ls(), CallType.Method)
		Dim secili_cebir_form As New PoleVoltageForm()
		' Setting this flag to True is the only difference from OpenEdasForm.
		secili_cebir_form.SecilenNoktaGerilimDusumu = True
		secili_cebir_form.ButtonGerilim.Visible = True
		secili_cebir_form.ButtonNumaralandirma.Visible = False
		secili_cebir_form.VoltageExcelButton.Visible = True
		secili_cebir_form.Text = App2.AttributeKeys.zy()

		secili_cebir_form.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)

	End Sub

	Private Sub ShowDemoWarningThird(sender As Object, e As EventArgs)
		If CBool(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.WR(), CallType.Get)) Then
			DemoMessage()
		End If
	End Sub

	''' <summary>
	''' This variant has the same flag check as the other demo warnings but is tied to clicks on
	''' LabelDurum.
	''' </summary>
	Private Sub ShowDemoWarningFourth(sender As Object, e As EventArgs) Handles LabelDurum.Click
		If CBool(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.WR(), CallType.Get)) Then
			DemoMessage()
		End If
	End Sub

End Class
End Namespace
