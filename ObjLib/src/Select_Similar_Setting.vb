' Edits the shared flag set DBSettings.similarselect through a dialog, and uses those flags to
' grow the current drawing selection. Load copies the flags into the checkboxes, OK rebuilds the
' flags from them, and Cancel closes with the flags unchanged. selectsimilar reads the selected
' entities through their GCHandle pointers and gathers the distinct value of each enabled
' property. It then scans the entities on visible, unfrozen layers that hold a selected entity,
' and selects those that match on every enabled property. Finally it redraws the document and
' refreshes the property form's object array.
Imports System.Runtime.InteropServices

Public Class Select_Similar_Setting

	Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Creates and shows a separate instance centred on its parent, then disposes it once the modal
	''' dialog returns.
	''' </summary>
	Sub showd()
		Dim frm As New Select_Similar_Setting With {
			.StartPosition = FormStartPosition.CenterParent
		}
		frm.ShowDialog()
		frm.Dispose()
	End Sub

	''' <summary>
	''' Only sets checks; a box whose flag is absent keeps its designer state.
	''' </summary>
	Private Sub Select_Similar_Setting_Load(sender As Object, e As EventArgs) Handles Me.Load
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Color) Then CheckColor.Checked = True
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Layer) Then CheckLayer.Checked = True
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipi) Then CheckLineType.Checked = True
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipiScale) Then CheckLineTypeScale.Checked = True
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Width) Then CheckLineWeight.Checked = True
		If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Name) Then CheckName.Checked = True
	End Sub

	Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
		' Assigning Nothing clears every flag before the checked boxes are ORed back in, so with
		' no box checked the setting ends up empty.
		DBSettings.similarselect = Nothing
		If CheckColor.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.Color
		If CheckLayer.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.Layer
		If CheckLineType.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.CizgiTipi
		If CheckLineTypeScale.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.CizgiTipiScale
		If CheckLineWeight.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.Width
		If CheckName.Checked Then DBSettings.similarselect = DBSettings.similarselect Or DBSettings.SimilarSelectSetting.Name
		Me.Close()
	End Sub


	Sub selectsimilar()
		' With nothing selected there are no reference values to compare against.
		If ActiveDoc1.SelectedObjects.Count = 0 Then
			Exit Sub
		End If
		Dim selectcoll As New List(Of Layers)
		Dim collcolor As New List(Of Vector)
		Dim collcizgitipi As New List(Of CizgiTipi)
		Dim collwidth As New List(Of Integer)
		Dim collcizgitipislace As New List(Of Double)
		Dim collname As New List(Of Integer)

		ActiveDoc1.SelectedObjects.Invalidate()

		For i = 0 To ActiveDoc1.SelectedObjects.Count - 1
			' SelectedObjects stores GCHandle pointers, and FromIntPtr recovers the Entity each
			' one refers to.
			Dim gc As GCHandle = GCHandle.FromIntPtr(ActiveDoc1.SelectedObjects(i))
			Dim ent As Entity = gc.Target
			' Layers are always collected, whatever the Layer flag, because the later scan only
			' visits these layers.
			If Not selectcoll.Contains(ent._Layer) Then selectcoll.Add(ent._Layer)
			If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Color) Then
				' Colours are compared as a Vector of the GL red, green and blue components, so
				' Contains relies on Vector equality.
				Dim col As New Vector(ent._Color.gl_r, ent._Color.gl_g, ent._Color.gl_b)
				If Not collcolor.Contains(col) Then collcolor.Add(col)
			End If
			If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipi) Then
				If Not collcizgitipi.Contains(ent.MyLineType) Then collcizgitipi.Add(ent.MyLineType)
			End If
			If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Width) Then
				If Not collwidth.Contains(ent._LineWeight) Then collwidth.Add(ent._LineWeight)
			End If
			If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipiScale) Then
				If Not collcizgitipislace.Contains(ent._LineTypeScale) Then collcizgitipislace.Add(ent._LineTypeScale)
			End If
			If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Name) Then
				If Not collname.Contains(ent.Type) Then collname.Add(ent.Type)
			End If
		Next

		' Only layers that are visible, not frozen and hold a selected entity are scanned, so
		' entities elsewhere are never added even when the Layer flag is off.
		For Each lay As Layers In ActiveDoc1.Project.Layers
			If lay.IsVisible And Not lay.isFrozen Then
				If selectcoll.Contains(lay) Then
					For Each ptr In lay.CollectionEntities
						Dim gc As GCHandle = GCHandle.FromIntPtr(ptr)
						Dim ent As Entity = gc.Target
						' status collects the flags this entity satisfies; each flag is added at
						' most once, so += acts like Or. For example, with settings Color|Width,
						' an entity whose colour matches but whose width does not gets status
						' Color, which is not equal to the settings, so it is skipped.
						Dim status As DBSettings.SimilarSelectSetting = Nothing
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Layer) Then
							If selectcoll.Contains(ent._Layer) Then
								status += DBSettings.SimilarSelectSetting.Layer
							End If
						End If
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Color) Then
							Dim col As New Vector(ent._Color.gl_r, ent._Color.gl_g, ent._Color.gl_b)
							If collcolor.Contains(col) Then
								status += DBSettings.SimilarSelectSetting.Color
							End If
						End If
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipi) Then
							If collcizgitipi.Contains(ent.MyLineType) Then
								status += DBSettings.SimilarSelectSetting.CizgiTipi
							End If
						End If
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Width) Then
							If collwidth.Contains(ent._LineWeight) Then
								status += DBSettings.SimilarSelectSetting.Width
							End If
						End If
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.CizgiTipiScale) Then
							If collcizgitipislace.Contains(ent._LineTypeScale) Then
								status += DBSettings.SimilarSelectSetting.CizgiTipiScale
							End If
						End If
						If DBSettings.similarselect.HasFlag(DBSettings.SimilarSelectSetting.Name) Then
							If collname.Contains(ent.Type) Then
								status += DBSettings.SimilarSelectSetting.Name
							End If
						End If
						If status = DBSettings.similarselect Then
							ActiveDoc1.SelectedObjects.Add(ent)
							' The entity's handle is registered only when FindID does not already
							' report it, so it is never listed twice.
							If ActiveDoc1.SelectedObjects.FindID(ent.Handle) = False Then ActiveDoc1.SelectedObjects.AddUUID(ent.Handle)
							ent.Selected = True
						End If
					Next
				End If
			End If
		Next

		selectcoll = Nothing
		collcolor = Nothing
		collcizgitipi = Nothing
		collwidth = Nothing
		collcizgitipislace = Nothing


		ActiveDoc1.ReDrawEntites(False)
		ActiveDoc1.FinishAddToCollection()
		ActiveDoc1.ReDrawEntites(True)


		If PropertyForm IsNot Nothing Then
			If PropertyForm.Visible Then
				If PropertyForm.PropertyGridObjeArray IsNot Nothing Then
					' The grid is refreshed only while the form is visible and already showing
					' objects; the array is resized to the new selection count.
					If PropertyForm.PropertyGridObjeArray.Count > 0 Then
						Try
							ReDim PropertyForm.PropertyGridObjeArray(ActiveDoc1.SelectedObjects.Count - 1)

							Dim iz As Integer = 0
							For Each handle As IntPtr In ActiveDoc1.SelectedObjects
								Dim gc As GCHandle = GCHandle.FromIntPtr(handle)
								Dim ent As Entity = gc.Target
								PropertyForm.PropertyGridObjeArray(iz) = New Object
								PropertyForm.PropertyGridObjeArray(iz) = ent
								iz += 1
								' Copying stops once iz passes 10000, leaving any later slots
								' empty.
								If iz > 10000 Then Exit For
							Next
							PropertyForm.selectedObjects = PropertyForm.PropertyGridObjeArray
						Catch ex As Exception

						End Try
					End If
				End If
			End If
		End If


	End Sub


End Class
