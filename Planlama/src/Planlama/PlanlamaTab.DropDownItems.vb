' Handlers for the planning tab's drop-down buttons and menu items put the active document into a
' cabling mode and prepare the canvas or conductor settings to match. Each cabling handler first
' sets the document's CurrentStateType and CurrentState to a cable entity type and calls
' Akm("Kablolama"). The drop-down handlers then arm polyline drawing on
' DocumentHost.ActiveMainform1.Canvas and show a message naming the chosen cabling. The menu
' handlers instead write the conductor choice into classplanlama.aktif_iletkenbilgi and switch the
' active layer. The remaining handlers open the kilometric dialog, collect selected special
' polylines for a material list, and toggle the Kesisimler layer, refreshing through Layersmenu,
' YeniCizLayerGorunum and Redraw.
Imports System.Drawing.Imaging
Imports System.Object
Imports Tao.OpenGl
Imports SharpKml
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits Form

    ''' <summary>
    ''' Every item in this drop-down selects the ModuleKablolar800 cable type. Only the label shown
    ''' to the user depends on which item was clicked.
    ''' </summary>
    Private Sub RunSelectedPlanItem(sender As Object, e As ToolStripItemClickedEventArgs) Handles TransformerDropDownButton.DropDownItemClicked
        Dim ComboBoxRegion1 As String = Localization.UiStrings.Bos
        DocumentHost.ActiveDoc1.CurrentStateType = EntityType.ModuleKablolar800
        DocumentHost.ActiveDoc1.CurrentState = EntityType.ModuleKablolar800
        DocumentHost.ActiveDoc1.Akm("Kablolama")

        ' The label is the Kablolama prefix followed by the clicked item's text. An item with text
        ' X yields Kablolama & X, which is stored as SecilenKablotajOlayi and placed between the
        ' message prefix and suffix.
        ComboBoxRegion1 = Localization.UiStrings.Kablolama & e.ClickedItem.Text
        DocumentHost.ActiveMainform1.Canvas.SecilenKablotajOlayi = ComboBoxRegion1
        ' Both drawing flags are set before CanvasMenu.Calistir is invoked.
        DocumentHost.ActiveMainform1.Canvas.CizimCalisiyor = True
        DocumentHost.ActiveMainform1.Canvas.drawPoly = True
        DocumentHost.ActiveMainform1.Canvas.CanvasMenu.Calistir()
        DocumentHost.ActiveMainform1.Canvas.CanvasMenu.MesajYaz(Localization.UiStrings.KablolamaMesajOn & ComboBoxRegion1 & Localization.UiStrings.KablolamaMesajSon)
        ' Clearing the calculation type means no calculation mode stays active while cabling is
        ' drawn.
        DocumentHost.ActiveMainform1.Canvas.AktifHesaplaTipi = HesaplaTipi.Yok

    End Sub

    ''' <summary>
    ''' The branch is chosen by the clicked item's Tag, not its text.
    ''' </summary>
    Private Sub RunTaggedPlanItem(sender As Object, e As ToolStripItemClickedEventArgs) Handles MapDropDownButton.DropDownItemClicked

        Dim ComboBoxRegion1 As String = Localization.UiStrings.Bos
        ' The Object Tag is compared with strings through late binding. If it matches neither
        ' value, the document state is left unchanged and the label stays Bos, but the canvas
        ' below is still armed with that label.
        Dim secilen As Object = e.ClickedItem.Tag

        ' An Ag tag selects cable type 400 with the IletkenAg label.
        If (secilen = (Localization.UiStrings.Ag)) Then
            DocumentHost.ActiveDoc1.CurrentStateType = EntityType.ModuleKablolar400
            DocumentHost.ActiveDoc1.CurrentState = EntityType.ModuleKablolar400
            DocumentHost.ActiveDoc1.Akm("Kablolama")
            ComboBoxRegion1 = Localization.UiStrings.IletkenAg

        ElseIf (secilen = Localization.UiStrings.IletkenBina) Then
            ' An IletkenBina tag selects cable type 410 with the IletkenBinaAlcak label.
            DocumentHost.ActiveDoc1.CurrentStateType = EntityType.ModuleKablolar410
            DocumentHost.ActiveDoc1.CurrentState = EntityType.ModuleKablolar410
            DocumentHost.ActiveDoc1.Akm("Kablolama")
            ComboBoxRegion1 = Localization.UiStrings.IletkenBinaAlcak

        End If
        DocumentHost.ActiveMainform1.Canvas.SecilenKablotajOlayi = ComboBoxRegion1
        DocumentHost.ActiveMainform1.Canvas.CizimCalisiyor = True
        DocumentHost.ActiveMainform1.Canvas.drawPoly = True
        DocumentHost.ActiveMainform1.Canvas.CanvasMenu.Calistir()
        DocumentHost.ActiveMainform1.Canvas.CanvasMenu.MesajYaz(Localization.UiStrings.KablolamaMesajOn & ComboBoxRegion1 & Localization.UiStrings.KablolamaMesajSon)
        DocumentHost.ActiveMainform1.Canvas.AktifHesaplaTipi = HesaplaTipi.Yok
    End Sub

    ''' <summary>
    ''' Sets cable type 400 and records the conductor arrangement, network type and laying method
    ''' without arming canvas drawing.
    ''' </summary>
    Private Sub SelectPrimaryCableLayer(sender As Object, e As EventArgs) Handles MenuItemThirtyOne.Click

        Dim ComboBoxRegion1 As String = Localization.UiStrings.Bos

        DocumentHost.ActiveDoc1.CurrentStateType = EntityType.ModuleKablolar400
        DocumentHost.ActiveDoc1.CurrentState = EntityType.ModuleKablolar400
        DocumentHost.ActiveDoc1.Akm("Kablolama")
        ComboBoxRegion1 = Localization.UiStrings.IletkenAg

        classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi = ComboBoxRegion1
        classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = Localization.UiStrings.SecilenSebeke
        classplanlama.aktif_iletkenbilgi.DosemeSekli = Localization.UiStrings.SecilenDoseme

        ' The network conductor layer is made active, and the shared material attribute list is
        ' emptied afterwards.
        aktiflayeryap(Localization.UiStrings.IletkenAgKatman)
        classplanlama.MalzemeAttributeList.Clear()
    End Sub

    ''' <summary>
    ''' Unlike the primary variant, this also runs the canvas menu and resets the calculation type
    ''' before switching to the building conductor layer.
    ''' </summary>
    Private Sub SelectSecondaryCableLayer(sender As Object, e As EventArgs) Handles MenuItemThirtyTwo.Click

        Dim ComboBoxRegion1 As String = Localization.UiStrings.Bos
        DocumentHost.ActiveDoc1.CurrentStateType = EntityType.ModuleKablolar410
        DocumentHost.ActiveDoc1.CurrentState = EntityType.ModuleKablolar410
        DocumentHost.ActiveDoc1.Akm("Kablolama")
        ComboBoxRegion1 = Localization.UiStrings.IletkenBinaAlcak

        classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi = ComboBoxRegion1
        classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = Localization.UiStrings.SecilenSebeke
        classplanlama.aktif_iletkenbilgi.DosemeSekli = Localization.UiStrings.SecilenDoseme

        DocumentHost.ActiveMainform1.Canvas.CanvasMenu.Calistir()
        DocumentHost.ActiveMainform1.Canvas.AktifHesaplaTipi = HesaplaTipi.Yok
        aktiflayeryap(Localization.UiStrings.IletkenBinaKatman)
        classplanlama.MalzemeAttributeList.Clear()
    End Sub

    Private Sub OpenKilometrikDialog(sender As Object, e As EventArgs) Handles ToolStripButtonKm.Click

        Dim frm As New FormKilometrik
        ' When the setting is absent, GetSetting returns the Bos default, so the title then ends
        ' with just the two parenthesis strings.
        Dim mesaj As String = GetSetting(Localization.UiStrings.GENELAYARLAR, Localization.UiStrings.GENEL, Localization.UiStrings.ITMK, Localization.UiStrings.Bos)
        frm.Text = frm.Text & Localization.UiStrings.PARANTEZAC & mesaj & Localization.UiStrings.PARANTEZKAPAT
        classplanlama.MalzemeAttributeList.Clear()
        ' The dialog is modal and is disposed only after it closes.
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Only selected entities on visible, unfrozen layers are gathered, and only those that are
    ''' PolyLine entities with TypeAlt ModuleSyno.
    ''' </summary>
    Private Sub ProcessVisibleSelectedEntities(sender As Object, e As EventArgs) Handles ToolStripMenuItem44.Click

        Try
            ' Starting from an empty collection keeps handles from an earlier run out of this one.
            DocumentHost.ActiveDoc1.Layers.OzelCizgiSembol.Clear()
            For Each layer As Layers In DocumentHost.ActiveDoc1.Layers.LayerDictionary.Values
                If layer.IsVisible = True And Not layer.isFrozen Then
                    For Each handle As IntPtr In layer.CollectionEntities
                        ' Layer collections hold GCHandle pointers, and FromIntPtr recovers the
                        ' Entity each one refers to.
                        Dim hndl As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(handle)
                        Dim entity2 As Entity = CType(hndl.Target, Entity)
                        If entity2.Selected = True Then
                            If entity2.Type = EntityType.PolyLine And entity2.TypeAlt = EntityType.ModuleSyno Then
                                DocumentHost.ActiveDoc1.Layers.OzelCizgiSembol.Add(entity2.Handle)

                            End If
                        End If
                    Next
                End If
            Next

            ' At least two matching polylines are required. With two, the Syno material list is
            ' built; with zero or one, the warning is shown instead.
            If DocumentHost.ActiveDoc1.Layers.OzelCizgiSembol.Count > 1 Then
                DocumentHost.ActiveDoc1.malzemeListesiDict(Localization.UiStrings.Syno)

                ' The collection is emptied once the list is built, and the layer menu and view
                ' are then refreshed and redrawn.
                DocumentHost.ActiveDoc1.Layers.OzelCizgiSembol.Clear()

                DocumentHost.ActiveDoc1.Layersmenu(False)
                DocumentHost.ActiveDoc1.YeniCizLayerGorunum()
                DocumentHost.ActiveDoc1.Redraw()

            Else
                MsgBox(Localization.UiStrings.OzelMalzemeWarning)
            End If
        Catch ex As Exception
            ' Any failure during collection or list building is reported only as a message box.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A checked item means the Kesisimler layer is hidden, so each click flips the check and sets
    ''' visibility to the opposite state.
    ''' </summary>
    Private Sub ToggleLayerVisibility(sender As Object, e As EventArgs) Handles HideRouteMenuItem.Click

        If HideRouteMenuItem.Checked = True Then
            HideRouteMenuItem.Checked = False
            ' The check mark flips even when the layer is absent. In that case no refresh or
            ' redraw happens.
            If DocumentHost.ActiveDoc1.Layers.LayerDictionary.ContainsKey(Localization.UiStrings.Kesisimler) Then
                CType(DocumentHost.ActiveDoc1.Layers.LayerDictionary.Item(Localization.UiStrings.Kesisimler), Layers).IsVisible = True

                ' The layer menu is rebuilt, then the layer view is refreshed, then the document
                ' is redrawn.
                DocumentHost.ActiveDoc1.Layersmenu(False)
                DocumentHost.ActiveDoc1.YeniCizLayerGorunum()
                DocumentHost.ActiveDoc1.Redraw()

            End If
        Else
            HideRouteMenuItem.Checked = True
            If DocumentHost.ActiveDoc1.Layers.LayerDictionary.ContainsKey(Localization.UiStrings.Kesisimler) Then
                CType(DocumentHost.ActiveDoc1.Layers.LayerDictionary.Item(Localization.UiStrings.Kesisimler), Layers).IsVisible = False

                DocumentHost.ActiveDoc1.Layersmenu(False)
                DocumentHost.ActiveDoc1.YeniCizLayerGorunum()
                DocumentHost.ActiveDoc1.Redraw()

            End If
        End If

    End Sub

End Class
End Namespace
