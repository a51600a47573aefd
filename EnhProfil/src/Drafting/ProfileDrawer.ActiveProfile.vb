' Feeds the document's active profile entity with route points, keeps a single profile entity in
' the model, and applies view scales to that profile. All work goes through late-bound CallByName
' calls whose member names come from TextResources, on AppSession's active document and main form.
' The active profile property is state shared by every routine here and is read again at each use
' rather than cached. Reset chooses or rebuilds that property first, and export and scaling only
' act once it is set. Point lookup uses the module's PointsById map, and a reset with no routes
' clears PointsByName.
Option Compare Text
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ProjectText

Namespace Drafting
    Partial Module ProfileDrawer

        ''' <summary>
        ''' Builds coordinate records for the points of the first route only and hands them to the
        ''' active profile. Nothing happens when the document has no routes.
        ''' </summary>
        Public Sub ExportProfilePoints()
            Dim kaynak As Object
            Dim ofset As Object
            Dim myguz As MapGuzergah
            Dim templist As List(Of KotPtStructure)
            ' Any positive count enters the branch; a count of zero leaves the profile untouched.
            If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RouteListName(), CallType.Get), TextResources.CountName(), CallType.Get) > 0 Then
                kaynak = CallByName(AppSession.ActiveMainform1, TextResources.PointSourceName(), CallType.Get)
                Dim firstValue As Object = CallByName(AppSession.ActiveMainform1, TextResources.MainformFirstValueName(), CallType.Get)
                Dim secondValue As Object = CallByName(AppSession.ActiveMainform1, TextResources.MainformSecondValueName(), CallType.Get)
                ' The model origin object supplies the X and Y offsets added to each point below.
                ofset = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ModelName(), CallType.Get), TextResources.OriginOwnerName(), CallType.Get), TextResources.OriginName(), CallType.Get)
                Dim firstIndex As Integer = CInt(CallByName(AppSession.ActiveDoc1, TextResources.FirstIndexName(), CallType.Get))
                Dim secondIndex As Integer = CInt(CallByName(AppSession.ActiveDoc1, TextResources.SecondIndexName(), CallType.Get))
                ' The trailing 0 is passed as the index argument of the late-bound Get, so the
                ' result is the route at position 0.
                myguz = CallByName(AppSession.ActiveDoc1, TextResources.RouteListName(), CallType.Get, 0)
                templist = New List(Of KotPtStructure)
                ' Route point IDs are resolved through the point source. IDs it returns Nothing
                ' for are dropped silently, so the list can be shorter than the route.
                For Each ptid As Integer In myguz.myPtIDs
                    Dim mynokta As MapNokta
                    mynokta = CallByName(kaynak, TextResources.PointByIdName(), CallType.Get, ptid)
                    If mynokta Is Nothing = False Then
                        Dim kotpt As New KotPtStructure
                        ' Planar position is the point entity's own X and Y shifted by the origin
                        ' offset, with Z fixed at 0 in the vector. Example: entity X 100 with
                        ' offset X 500000 gives 500100. Elevation is kept separately from the
                        ' point's UTM coordinate.
                        kotpt.utm = New Vector(CDbl(mynokta.NoktaEnt._x + CallByName(ofset, TextResources.OffsetXName(), CallType.Get)), CDbl(mynokta.NoktaEnt._y + CallByName(ofset, TextResources.OffsetYName(), CallType.Get)), 0)
                        kotpt.z = mynokta.utmCoord.Z
                        kotpt.label = mynokta.NoktaEnt.label
                        kotpt.Kotmapid = mynokta.NoktaEnt.ID
                        templist.Add(kotpt)
                    End If
                Next
                ' The profile is updated only when at least one point was resolved and a profile
                ' exists, so an empty list keeps the profile's previous points.
                If templist.Count <> 0 AndAlso CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get) Is Nothing = False Then
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfilePointsName(), CallType.Set, templist.ToArray())
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileUpdateName(), CallType.Method)
                    templist = Nothing
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing for an unknown ID instead of throwing.
        ''' </summary>
        Public Function FindPointById(ByVal id As Integer) As MapNokta
            If PointsById.ContainsKey(id) Then
                Return PointsById(id)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Picks a profile entity from the model layers and deletes any other profile entities.
        ''' With no routes it tears the profile down and rebuilds the map. Otherwise it ensures a
        ''' profile exists, enables the tab form tools and redraws the document.
        ''' </summary>
        Public Sub ResetProfileEntities()
            Dim silinecekList As List(Of Entity)
            ' Passing an Object array makes it the argument list itself, so the property receives
            ' a single Nothing and the active profile is cleared before the scan.
            CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Set, New Object() {Nothing})
            For Each layer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ModelName(), CallType.Get), TextResources.LayerTableName(), CallType.Get), TextResources.LayerItemsName(), CallType.Get)
                For Each entPtr As IntPtr In layer.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                    Dim ent As Entity = entHandle.Target
                    Select Case ent.Type
                        Case EntityType.ENH_Profile
                            Dim pilotobj As EnhProfil.ENH_profil = CType(CObj(ent), EnhProfil.ENH_profil)
                            CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Set, pilotobj)
                            ' Exit For leaves only the entity loop, so the outer loop goes on, and
                            ' a later layer holding a profile replaces the one chosen here.
                            Exit For
                    End Select
                Next
            Next

            ' Entities to delete are gathered first and removed in a separate loop, so no layer
            ' collection changes while it is being enumerated.
            silinecekList = New List(Of Entity)
            If CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get) Is Nothing = False Then
                For Each layer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ModelName(), CallType.Get), TextResources.LayerTableName(), CallType.Get), TextResources.LayerItemsName(), CallType.Get)
                    For Each entPtr As IntPtr In layer.CollectionEntities
                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                        Dim ent As Entity = entHandle.Target
                        Select Case ent.Type
                            Case EntityType.ENH_Profile
                                ' Compares each profile entity's ID with the chosen profile's ID,
                                ' so every profile entity except the chosen one is marked.
                                If ent.ID <> CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileIdName(), CallType.Get) Then
                                    silinecekList.Add(ent)
                                End If
                        End Select
                    Next
                Next
            End If

            ' Each entity is removed from its own layer's collection by its handle.
            For Each silinecek As Entity In silinecekList
                silinecek._Layer.CollectionEntities.Remove(silinecek.Handle)
            Next
            silinecekList = Nothing

            ' With no routes left, the active profile is emptied, cleared and removed from its
            ' owner's collection. The property is then reset, point names are cleared, and the
            ' routine returns after rebuilding the map.
            If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.RouteListName(), CallType.Get), TextResources.CountName(), CallType.Get) = 0 Then
                If CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get) Is Nothing = False Then
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfilePointsName(), CallType.Set, New Object() {Nothing})
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileClearName(), CallType.Method)
                    ' Removal uses the profile's own handle on its owner's collection, and it must
                    ' come before the property is set to Nothing below.
                    CallByName(CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileOwnerName(), CallType.Get), TextResources.ProfileCollectionName(), CallType.Get), TextResources.RemoveName(), CallType.Method, CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileHandleName(), CallType.Get))
                    CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Set, New Object() {Nothing})
                End If
                If PointsByName Is Nothing = False Then
                    PointsByName.Clear()
                End If
                ' The message box blocks until dismissed, and only then is the map rebuilt.
                MsgBox(TextResources.ProfileResetMessage())
                RebuildProfileMap()
                CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileRedrawName(), CallType.Method)
                Exit Sub
            End If

            ' If no profile entity survived the scan, the view is set up and the document
            ' refreshed, then the layers are searched again under the same rules as the first
            ' scan.
            If CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get) Is Nothing Then
                ' The arguments 2 and 4 are passed unchanged to the view's setup method.
                CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.ViewSetupName(), CallType.Method, 2, 4)
                CallByName(AppSession.ActiveDoc1, TextResources.DocumentRefreshName(), CallType.Method)
                For Each layer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ModelName(), CallType.Get), TextResources.LayerTableName(), CallType.Get), TextResources.LayerItemsName(), CallType.Get)
                    For Each entPtr As IntPtr In layer.CollectionEntities
                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(entPtr)
                        Dim ent As Entity = entHandle.Target
                        Select Case ent.Type
                            Case EntityType.ENH_Profile
                                Dim pilotobj As EnhProfil.ENH_profil = CType(CObj(ent), EnhProfil.ENH_profil)
                                CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Set, pilotobj)
                                Exit For
                        End Select
                    Next
                Next
            End If

            ' These tab form tools are enabled whenever a reset reaches this point, that is,
            ' whenever at least one route exists.
            EnhProfil.EnhProfil.ENHTabForm.ToolStripYenile.Enabled = True
            EnhProfil.EnhProfil.ENHTabForm.ToolStripComboTipProje.Enabled = True
            EnhProfil.EnhProfil.ENHTabForm.ToolStripGotur.Enabled = True
            EnhProfil.EnhProfil.ENHTabForm.ToolStripSil.Enabled = True
            EnhProfil.EnhProfil.ENHTabForm.ToolStripExport.Enabled = True
            EnhProfil.EnhProfil.ENHTabForm.ToolStripSettings.Enabled = True
            ' Regenerate, update and repaint run in this order to refresh the display.
            CallByName(AppSession.ActiveDoc1, TextResources.DocumentRegenName(), CallType.Method, False)
            CallByName(AppSession.ActiveDoc1, TextResources.DocumentUpdateName(), CallType.Method)
            CallByName(AppSession.ActiveDoc1, TextResources.DocumentRepaintName(), CallType.Method)
        End Sub

        ''' <summary>
        ''' Sets the view's horizontal scale from the section string and its vertical scale from the
        ''' sheet string. The old and new values then go to the active profile. Nothing happens when
        ''' the main form has no view.
        ''' </summary>
        Public Sub ApplyRateStrings(ByVal section As String, ByVal paftano As String)
            If CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get) Is Nothing = False Then

                ' The current scales are captured before they are overwritten, because the profile
                ' setters below receive both old and new values.
                Dim x As Double = CDbl(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.HorizontalScaleName(), CallType.Get))
                Dim y As Double = CDbl(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.VerticalScaleName(), CallType.Get))
                Dim dizi() As String
                ' Each string must contain the separator so that index 1 exists, or the access
                ' throws. Under Option Compare Text the default check ignores case.
                dizi = Split(section, TextResources.FieldSeparator())
                If dizi(1) = TextResources.DefaultScaleText() Then
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.HorizontalScaleName(), CallType.Set, 1)
                Else
                    ' The scale is 1000 divided by the number in the second field. Example: a
                    ' field of 500 gives 1/500*1000 = 2, and 2000 gives 0.5. Val reads only the
                    ' leading numeric part of the field.
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.HorizontalScaleName(), CallType.Set, 1 / Val(dizi(1)) * 1000)
                End If

                dizi = Split(paftano, TextResources.FieldSeparator())
                If dizi(1) = TextResources.DefaultScaleText() Then
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.VerticalScaleName(), CallType.Set, 1)
                Else
                    CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.VerticalScaleName(), CallType.Set, 1 / Val(dizi(1)) * 1000)
                End If

                ' The profile is rescaled and redrawn only when one is active. The view scales are
                ' changed either way.
                If CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get) Is Nothing = False Then
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.SetHorizontalScaleName(), CallType.Method, x, CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.HorizontalScaleName(), CallType.Get))
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.SetVerticalScaleName(), CallType.Method, y, CallByName(CallByName(AppSession.ActiveMainform1, TextResources.MainformViewName(), CallType.Get), TextResources.VerticalScaleName(), CallType.Get))
                    CallByName(CallByName(AppSession.ActiveDoc1, TextResources.ActiveProfileName(), CallType.Get), TextResources.ProfileRedrawName(), CallType.Method)
                End If

                ' The document refresh runs even without an active profile, so a view scale change
                ' is still shown.
                CallByName(AppSession.ActiveDoc1, TextResources.DocumentRegenName(), CallType.Method, False)
                CallByName(AppSession.ActiveDoc1, TextResources.DocumentUpdateName(), CallType.Method)
                CallByName(AppSession.ActiveDoc1, TextResources.DocumentRepaintName(), CallType.Method)

            End If
        End Sub

    End Module
End Namespace
