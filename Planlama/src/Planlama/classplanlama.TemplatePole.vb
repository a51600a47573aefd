' Finds the selected planning pole in the active drawing and collects the conductor polylines that
' end at it, storing both in the shared fields TemplateTaslakdirek and TemplateTaslakiletken. A
' first pass over visible, unfrozen layers picks the pole. Only when a pole is found does a second
' pass over the same layers gather conductors near its origin, keeping one polyline per label.
' Callers read the two shared fields after calling TaslakDirekIletkenBelirle.
Imports ObjLib.AfExcel
Imports ObjLib.AfMSAccess
Imports ObjLib.AfPowerPoint
Imports ObjLib.AfWord
Imports System.Math
Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama
    Public Shared Sub TaslakDirekIletkenBelirle()
        ' The pole and the conductor list are both reset here, so labels gathered in
        ' earlier calls do not carry over.
        TemplateTaslakdirek = Nothing
        TemplateTaslakiletken = Nothing
        ' The layer collection is reached by late-bound property gets on the active document,
        ' using three member names supplied by UiStrings.
        For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.MemberPath1(), CallType.Get), Localization.UiStrings.MemberPath2(), CallType.Get), Localization.UiStrings.MemberPath3(), CallType.Get)
            If layer.IsVisible = True And layer.isFrozen = False Then

                For Each handlentity As IntPtr In layer.CollectionEntities
                    Dim handleobj As Runtime.InteropServices.GCHandle
                    ' Each stored IntPtr is turned back into its GCHandle to reach the managed
                    ' entity; handles whose target is Nothing are skipped.
                    handleobj = Runtime.InteropServices.GCHandle.FromIntPtr(handlentity)
                    Dim entityv As Entity = handleobj.Target
                    If Not entityv Is Nothing Then

                        If entityv.Selected = True Then
                            Select Case entityv.Type
                                Case EntTypeEnum.AcBlockInsert
                                    Dim sl1 As BlockInsert = entityv
                                    If entityv.TypeAlt = EntityType.planlama_direk Then
                                        TemplateTaslakdirek = entityv
                                        ' Exit For leaves only the entity loop, so a selected pole
                                        ' on a later visible layer replaces this one and the last
                                        ' match wins.
                                        Exit For
                                    End If
                            End Select
                        End If
                    End If
                Next
            End If
        Next
        ' Without a selected pole, the conductor list stays Nothing.
        If TemplateTaslakdirek Is Nothing = False Then
            Dim dirmerkez As Vector = TemplateTaslakdirek.Origin

            ' The pole's bounding-box width serves as the search radius for conductor ends.
            Dim dirwidth As Double = TemplateTaslakdirek.BOundingBox.Width


            For Each layer As ObjLib.Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, Localization.UiStrings.MemberPath1(), CallType.Get), Localization.UiStrings.MemberPath2(), CallType.Get), Localization.UiStrings.MemberPath3(), CallType.Get)
                If layer.IsVisible = True And layer.isFrozen = False Then

                    For Each handlentity As IntPtr In layer.CollectionEntities
                        Dim handleobj As Runtime.InteropServices.GCHandle
                        handleobj = Runtime.InteropServices.GCHandle.FromIntPtr(handlentity)
                        Dim entityv As Entity = handleobj.Target
                        If Not entityv Is Nothing Then
                            ' Unlike the pole search, this pass does not require conductors to be
                            ' selected.
                            Select Case entityv.Type
                                Case EntTypeEnum.AcPolyline
                                    If entityv.TypeAlt = EntityType.iletken Then
                                        Dim lw As PolyLineObj = entityv
                                        ' Both ends are read by index, so the polyline must have
                                        ' at least one point.
                                        Dim basp As Vector = lw.Points(0).Location
                                        Dim sonp As Vector = lw.Points(lw.Points.Count - 1).Location
                                        ' Example: with the pole origin at (10,0) and width 4, an
                                        ' end at (12,0) is 2 away and qualifies, while one at
                                        ' (14,0) is exactly 4 away and does not.
                                        If (basp - dirmerkez).Lenght < dirwidth Or (sonp - dirmerkez).Lenght < dirwidth Then

                                            Dim varmi As Boolean = False
                                            If TemplateTaslakiletken Is Nothing = True Then
                                                ' The list is created only when the first qualifying
                                                ' conductor appears.
                                                TemplateTaslakiletken = New List(Of PolyLineObj)
                                            End If
                                            ' Duplicates are judged by Etiket, so a polyline with
                                            ' the same label as one already kept is dropped even
                                            ' if it is a different object.
                                            For Each pl As PolyLineObj In TemplateTaslakiletken
                                                If pl.Etiket = lw.Etiket Then
                                                    varmi = True
                                                End If
                                            Next
                                            If varmi = False Then
                                                TemplateTaslakiletken.Add(entityv)

                                            End If
                                        End If

                                    End If

                            End Select
                        End If

                    Next
                End If
            Next


        End If


    End Sub

End Class
End Namespace
