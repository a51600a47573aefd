' A settings dialog switches the drawing between two project states chosen in
' ComboProjeTesisDurumu and copies entities between paired layers whose names differ by the
' resource strings mdlScriptstr02485 and mdlScriptstr01116. Load inspects the mdlScriptstr01116
' layers to decide which controls are usable and which state is preselected. ButtonOK writes the
' chosen mode into ProjeAyarlari, swaps background and map opacity, and calls durumdegistir, which
' shows one layer family, hides the other and redraws. The three copy buttons share one pattern:
' scan visible, unfrozen, unlocked source layers, clone qualifying entities with fresh IDs and
' GCHandles, then add the clones to their target layers after the scan ends. EskiVektorselects
' links these steps: ButtonOK sets it, durumdegistir reads it, and Load uses it to pick the combo
' index.
Imports ObjLib
Imports ObjLib.ActiveDocumentHost
Imports App.Drawing
Imports System.Drawing.Drawing2D
Namespace galneza
''' <summary>
''' The values saved here, BackGroundYeni and MapOpacityYeni, are read back by a later ButtonOK
''' click that chooses the other state, so they carry the settings from one mode to the other.
''' </summary>
Public Class FormAyarlar
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.


    End Sub
    Private Sub FormAyarlar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo stays disabled unless an mdlScriptstr01116 layer is found below, so a drawing
        ' without that layer cannot switch state from this dialog.
        ComboProjeTesisDurumu.Enabled = False
        Dim ga = ActiveGlobalSettings
        ' BackGroundYeni is captured only while it is still Nothing, so the first background seen
        ' is kept even after ButtonOK has replaced the live setting with the (1,1,1) vector.
        If BackGroundYeni Is Nothing Then
            BackGroundYeni = ActiveGlobalSettings.Window_2D_Model_Space.background
        End If
        Dim sw As Boolean = False

        ' The collection-level Contains is only a gate; the loop below checks every layer whose
        ' name contains mdlScriptstr01116, so prefixed or suffixed variants count as well.
        If ActiveDoc1.ActiveLayout.Layers.Contains(My.Resources.mdlScriptstr01116) Then
            ' sw becomes True at the first such layer holding at least one entity; empty
            ' mdlScriptstr01116 layers leave it False.
            For Each item As Layers In ActiveDoc1.ActiveLayout.Layers.ci
                If item.Name.Contains(My.Resources.mdlScriptstr01116) Then
                    If item.CollectionEntities.Count > 0 Then
                        sw = True
                        Exit For
                    End If
                End If
            Next
            ' Once the layer exists, copying is disabled by default and turned back on below only
            ' when those layers are empty, which matches the guard at the top of
            ' ButtonCopyToNew_Click.
            ButtonCopyToNew.Enabled = False
            ComboProjeTesisDurumu.Enabled = True
            If sw = True Then

                ' Only an EskiVektorselects value of exactly 1 selects index 1; 0 or any other
                ' value selects index 0. Setting SelectedIndex can raise
                ' ComboProjeTesisDurumu_SelectedIndexChanged, which adjusts both copy-direction
                ' buttons.
                If ActiveMainform1.ProjeAyarlari.EskiVektorselects = 1 Then
                    ComboProjeTesisDurumu.SelectedIndex = 1
                Else

                    ComboProjeTesisDurumu.SelectedIndex = 0

                End If

            Else

                ' With the layer present but empty there is nothing to switch to yet, so the user
                ' is offered ButtonCopyToNew instead of the state choice.
                ComboProjeTesisDurumu.Enabled = False
                ButtonCopyToNew.Enabled = True


            End If
        End If
        ButtonMevcuttanYeniye.Visible = False
        ' This repeats the visibility rule of the SelectedIndexChanged handler for
        ' ButtonMevcuttanYeniye, so the button is correct even when Load leaves the index
        ' unchanged and the event does not fire.
        If ComboProjeTesisDurumu.Text = My.Resources.mdlScriptstr00459 Then


            ButtonMevcuttanYeniye.Visible = True
        End If
        ' A stored 0 is bumped to 1, so later code reading indexforentragetarama never sees 0
        ' after this dialog has loaded.
        If ActiveMainform1.ProjeAyarlari.indexforentragetarama = 0 Then
            ActiveMainform1.ProjeAyarlari.indexforentragetarama = 1
        End If
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        ' The state is chosen by comparing the combo's display text with the mdlScriptstr00459
        ' resource; any other text, including an empty one, takes the Case Else branch.
        Select Case ComboProjeTesisDurumu.Text
            Case My.Resources.mdlScriptstr00459

                ActiveMainform1.ProjeAyarlari.mapdeneme = HesaplaTipi.cadastre
                ActiveMainform1.ProjeAyarlari.EskiVektorselects = 0
                ' Before the background is overwritten, Load has already kept the earlier
                ' background in BackGroundYeni so the Case Else branch can restore it.
                BackGroundMevcut = New Vector(1, 1, 1)
                ActiveGlobalSettings.Window_2D_Model_Space.background = BackGroundMevcut


                ' A zero opacity is raised to 1 before it is saved. For example, ciziMiraci 0
                ' becomes 1, MapOpacityYeni stores 1, and the map is then drawn at 0.5; a later
                ' Case Else restores 1.
                If ActiveMainform1.ProjectSubmenu.ciziMiraci = 0 Then
                    ActiveMainform1.ProjectSubmenu.ciziMiraci = 1
                End If

                MapOpacityYeni = ActiveMainform1.ProjectSubmenu.ciziMiraci
                MapOpacityMevcut = 0.5
                ActiveMainform1.ProjectSubmenu.ciziMiraci = MapOpacityMevcut
                ActiveDoc1.UpdateFrozenLayers()
                ' mapdeneme is assigned again after UpdateFrozenLayers, so the value chosen here
                ' is the one in force when durumdegistir runs.
                ActiveMainform1.ProjeAyarlari.mapdeneme = HesaplaTipi.cadastre

            Case Else


                ' Attributes are synced before the mode flags change, which is also what Button2
                ' does on its own.
                BlockAttributeUpdater.SyncLoadAttributes()
                ActiveMainform1.ProjeAyarlari.mapdeneme = HesaplaTipi.pencere
                ActiveMainform1.ProjeAyarlari.EskiVektorselects = 1
                ActiveGlobalSettings.Window_2D_Model_Space.background = BackGroundYeni


                ' The saved opacity is restored with the same 0-to-1 rule, so an opacity never
                ' saved (still 0) also ends at 1.
                ActiveMainform1.ProjectSubmenu.ciziMiraci = MapOpacityYeni
                If ActiveMainform1.ProjectSubmenu.ciziMiraci = 0 Then
                    ActiveMainform1.ProjectSubmenu.ciziMiraci = 1
                End If
                ActiveDoc1.UpdateFrozenLayers()
                ActiveMainform1.ProjeAyarlari.mapdeneme = HesaplaTipi.pencere

        End Select

        ' durumdegistir must run after EskiVektorselects has been set above, because it chooses
        ' the layer family to show from that flag.
        durumdegistir()
        Close()
    End Sub

    ''' <summary>
    ''' Makes the layer family for the current EskiVektorselects the only one visible and editable,
    ''' updates the status label on tabedasformNew, and forces a full redraw. It is public and reads
    ''' the flag and the combo text, so both must already hold the intended state when it is called.
    ''' </summary>
    Public Sub durumdegistir()

        For Each lay As Layers In ActiveDoc1.ActiveLayout.Layers.ci

            ' When the flag is 0, layers whose names contain mdlScriptstr01116 are shown and
            ' unlocked and every other layer is hidden and locked; any nonzero value does the
            ' reverse.
            If ActiveMainform1.ProjeAyarlari.EskiVektorselects = 0 Then
                If lay.Name.Contains(My.Resources.mdlScriptstr01116) Then

                    lay.IsVisible = True
                    lay.IsLocked = False

                Else

                    lay.IsVisible = False
                    lay.IsLocked = True

                End If


            Else
                ' Every layer is touched in both branches, so any layer without mdlScriptstr01116
                ' in its name counts as the other family.
                If lay.Name.Contains(My.Resources.mdlScriptstr01116) Then
                    lay.IsVisible = False
                    lay.IsLocked = True

                Else

                    lay.IsVisible = True
                    lay.IsLocked = False

                End If

            End If

        Next

        ' The label copies the combo text; only the two known resource texts change its colour,
        ' and any other text keeps the previous colour.
        tabedasformNew.LabelDurum.Text = ComboProjeTesisDurumu.Text

        Select Case ComboProjeTesisDurumu.Text
            Case My.Resources.mdlScriptstr00459
                tabedasformNew.LabelDurum.ForeColor = Color.Red
            Case My.Resources.mdlScriptstr02480
                tabedasformNew.LabelDurum.ForeColor = Color.Black
            Case Else
        End Select

        ' Handles are cleared before the bounding box and regeneration calls so the redraw starts
        ' from the new visibility and lock state.
        ActiveDoc1.DeleteHandles(False)
        ActiveDoc1.UpdateBBox()
        ActiveDoc1.RegenAll()

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs the same attribute sync that ButtonOK performs for the non-mdlScriptstr00459 state,
    ''' without changing any mode flags.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BlockAttributeUpdater.SyncLoadAttributes()
    End Sub

    ''' <summary>
    ''' Copies entities from mdlScriptstr02485 layers onto their paired mdlScriptstr01116 layers,
    ''' locking each source layer, and renumbers duplicate mdlScriptstr02486 attribute values among
    ''' the new copies. On success it also switches the combo to the mdlScriptstr02480 state.
    ''' </summary>
    Private Sub ButtonCopyToNew_Click(sender As Object, e As EventArgs) Handles ButtonCopyToNew.Click
        Dim entityekleliste As New List(Of Entity)
        Dim silinecekler As New List(Of Entity)

        ' The copy is refused once any mdlScriptstr01116 layer already holds entities, so a second
        ' click does not duplicate the whole set; the button is also disabled at that point.
        If ActiveDoc1.ActiveLayout.Layers.Contains(My.Resources.mdlScriptstr01116) Then
            Dim sw As Boolean = False
            For Each item As Layers In ActiveDoc1.ActiveLayout.Layers.ci
                If item.Name.Contains(My.Resources.mdlScriptstr01116) Then
                    If item.CollectionEntities.Count > 0 Then
                        sw = True
                        Exit For
                    End If
                End If
            Next

            If sw = True Then
                MsgBox(My.Resources.mdlScriptstr02558)
                ButtonCopyToNew.Enabled = False
                Exit Sub
            End If

        End If


        For Each item As Layers In ActiveDoc1.ActiveLayout.Layers.ci
            If item.IsVisible And item.isFrozen = False And item.IsLocked = False Then
                ' A layer qualifies only if its name has mdlScriptstr02485 and lacks
                ' mdlScriptstr01116, so target layers are never treated as sources.
                If item.Name.Contains(My.Resources.mdlScriptstr02485) And item.Name.Contains(My.Resources.mdlScriptstr01116) = False Then
                    ' The source layer is locked before its entities are read, so once the copy is
                    ' done that layer is no longer editable.
                    item.IsLocked = True
                    Dim LayerYeni As Layers = Nothing
                    ' The target name swaps the first token for the second: a layer named "A_"
                    ' followed by mdlScriptstr02485 maps to "A_" followed by mdlScriptstr01116.
                    Dim yenilayername = item.Name.Replace(My.Resources.mdlScriptstr02485, My.Resources.mdlScriptstr01116)
                    ' Copying happens only when the target name is already present, and the layer
                    ' returned by Add becomes the owner of every clone from this source.
                    If ActiveDoc1.ActiveLayout.Layers.Contains(yenilayername) Then
                        LayerYeni = ActiveDoc1.ActiveLayout.Layers.Add(yenilayername)
                        ' CollectionEntities holds GCHandle pointers, so each entity is recovered
                        ' through GCHandle.FromIntPtr and its Target.
                        For Each entPtr As IntPtr In item.CollectionEntities
                            Dim entH As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entPtr)
                            Dim Entiss As Entity = CType(entH.Target, Entity)

                            ' Only block inserts, polylines and ellipses are copied; every other
                            ' entity type stays only on the source layer.
                            Select Case Entiss.TypeAlt

                                Case ObjType.BlockInsert, ObjType.PolyLine, ObjType.ELLIPSE
                                    ' Entities with attributes are copied only when they carry the
                                    ' mdlScriptstr02486 key, whose number is carried over to the
                                    ' clone. Entities with no attribute table at all go to the
                                    ' Else branch and are copied without a number.
                                    If Entiss.Attributes IsNot Nothing Then
                                        If Entiss.Attributes.ContainsKey(My.Resources.mdlScriptstr02486) Then
                                            Dim num As Integer = Entiss.Attributes(My.Resources.mdlScriptstr02486).DefaultValue

                                            silinecekler.Add(Entiss)
                                            Dim Eksentori As Entity = Nothing

                                            Dim eskitype As Integer = Entiss.TypeAlt

                                            ' TypeAlt is set to 0 only for the Clone call and then
                                            ' restored on both the source and the clone, so the
                                            ' source keeps its type and the clone ends with the
                                            ' same one.
                                            Entiss.TypeAlt = 0
                                            Entiss.Clone(Eksentori)
                                            Entiss.TypeAlt = eskitype
                                            Eksentori.TypeAlt = eskitype
                                            If Eksentori.Attributes.ContainsKey(My.Resources.mdlScriptstr02486) Then
                                                Dim newa As AttributeStructureShort = Eksentori.Attributes(My.Resources.mdlScriptstr02486)
                                                newa.DefaultValue = num
                                                Eksentori.Attributes(My.Resources.mdlScriptstr02486) = newa
                                            End If
                                            ' The clone gets a new global ID and its own GCHandle.
                                            ' Handle is the pointer later added to the target
                                            ' layer's CollectionEntities, and clearing tagH only
                                            ' drops the local copy while the allocated handle
                                            ' stays reachable through Handle.
                                            Dim ientore As Integer = GetGlID()
                                            Eksentori.ID = ientore
                                            Dim tagH As Runtime.InteropServices.GCHandle = Nothing
                                            tagH = Runtime.InteropServices.GCHandle.Alloc(Eksentori)
                                            Eksentori.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(tagH)
                                            Eksentori._Layer = LayerYeni

                                            ' The clone's colour is taken from the source layer's
                                            ' colour, not from the target layer.
                                            Eksentori._Color = Entiss._Layer.color

                                            entityekleliste.Add(Eksentori)
                                            tagH = Nothing

                                        End If

                                    Else

                                        ' Same cloning steps as above, minus the number handling,
                                        ' for entities with no attribute table.
                                        Dim Eksentori As Entity = Nothing
                                        Dim eskitype As Integer = Entiss.TypeAlt

                                        Entiss.TypeAlt = 0
                                        Entiss.Clone(Eksentori)
                                        Entiss.TypeAlt = eskitype
                                        Eksentori.TypeAlt = eskitype
                                        Dim ientore As Integer = GetGlID()
                                        Eksentori.ID = ientore
                                        Dim tagH As Runtime.InteropServices.GCHandle = Nothing
                                        tagH = Runtime.InteropServices.GCHandle.Alloc(Eksentori)
                                        Eksentori.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(tagH)
                                        Eksentori._Layer = LayerYeni

                                        Eksentori._Color = Entiss._Layer.color

                                        entityekleliste.Add(Eksentori)
                                        tagH = Nothing

                                    End If

                            End Select
                        Next

                    End If
                End If

            End If
        Next


        ' Renumbering pass over the clones only. Clone A is checked against every other clone
        ' whose layer name lacks mdlScriptstr02487; on a match A gets a GetUniqID value. For
        ' example, clones A and B both numbered 7: A is renumbered first, so when B is checked A
        ' no longer holds 7 and B keeps it.
        For Each kbbn As Entity In entityekleliste
            If kbbn.Attributes IsNot Nothing Then
                Dim newa As AttributeStructureShort = kbbn.Attributes(My.Resources.mdlScriptstr02486)
                Dim numara As Integer = newa.DefaultValue
                Dim deddegistir As Boolean = False
                For Each kbk As Entity In entityekleliste

                    ' The exclusion tests the other clone's layer name, not the one being
                    ' renumbered.
                    If kbk._Layer.Name.Contains(My.Resources.mdlScriptstr02487) = False Then

                        ' Read as (kbk.ID = kbbn.ID) = False, so this is true only when the two
                        ' IDs differ, which skips comparing a clone with itself.
                        If kbk.ID = kbbn.ID = False Then

                            If kbk.Attributes IsNot Nothing Then
                                Dim digerNumara As Integer = kbk.Attributes(My.Resources.mdlScriptstr02486).DefaultValue
                                If numara = digerNumara Then
                                    deddegistir = True
                                    Exit For
                                End If
                            End If

                        End If

                    End If

                Next

                If deddegistir = True Then

                    newa.DefaultValue = GetUniqID()
                    kbbn.Attributes(My.Resources.mdlScriptstr02486) = newa
                End If


            End If

        Next

        ' Clones are added to their layers only after the scan, so no entity collection grows
        ' while the loops above are enumerating it. Each new entity then has its geometry and
        ' bounding box refreshed before drawing.
        For Each Ents As Entity In entityekleliste

            Ents._Layer.CollectionEntities.Add(Ents.Handle)
            Ents.MoveEnd(0, 0, 0)
            Ents.BBoxupdate()
            Ents.regen()

            Ents.BBoxupdate()


            Select Case Ents.TypeAlt
                Case ObjType.PolyLine
                    Dim yeni As PolyLineObj = Ents
                Case ObjType.BlockInsert
                    Dim yeni As BlockInsert = Ents

            End Select

        Next

        ' After copying, the combo is set to the mdlScriptstr02480 state and enabled, while
        ' ButtonCopyToNew is disabled, as Load would do for filled mdlScriptstr01116 layers.
        ComboProjeTesisDurumu.Text = My.Resources.mdlScriptstr02480
        ComboProjeTesisDurumu.Enabled = True
        ButtonCopyToNew.Enabled = False

        entityekleliste = Nothing
        silinecekler = Nothing
    End Sub

    ''' <summary>
    ''' Copies polylines and block inserts from mdlScriptstr01116 layers back to their paired
    ''' mdlScriptstr02485 layers, but only those with no match on mdlScriptstr02487 layers.
    ''' Duplicate mdlScriptstr02486 numbers are first resolved on the source entities themselves,
    ''' and each copy gets labels through direk_etiket_ekle.
    ''' </summary>
    Private Sub ButtonMevcuttanYeniye_Click(sender As Object, e As EventArgs) Handles ButtonMevcuttanYeniye.Click


        Dim entityekleliste As New List(Of Entity)
        Dim silinecekler As New List(Of Entity)

        ' Source layers are not locked here, and the combo and buttons are left as they are.
        For Each item As Layers In ActiveDoc1.ActiveLayout.Layers.ci
            If item.IsVisible And item.isFrozen = False And item.IsLocked = False Then
                ' Any visible, unlocked layer whose name contains mdlScriptstr01116 is a source;
                ' the target name replaces that token with mdlScriptstr02485.
                If item.Name.Contains(My.Resources.mdlScriptstr01116) Then
                    Dim LayerEski As Layers = Nothing
                    Dim yenilayername = item.Name.Replace(My.Resources.mdlScriptstr01116, My.Resources.mdlScriptstr02485)

                    If ActiveDoc1.ActiveLayout.Layers.Contains(yenilayername) Then
                        LayerEski = ActiveDoc1.ActiveLayout.Layers.Add(yenilayername)
                        For Each entPtr As IntPtr In item.CollectionEntities
                            Dim entH As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entPtr)
                            Dim Entiss As Entity = CType(entH.Target, Entity)

                            Select Case Entiss.TypeAlt
                                Case ObjType.PolyLine, ObjType.BlockInsert
                                    ' Entities without an attribute table are skipped; the ones
                                    ' kept are expected to carry the mdlScriptstr02486 key, which
                                    ' is read directly.
                                    If Entiss.Attributes Is Nothing Then Continue For
                                    Dim num As Integer = Entiss.Attributes(My.Resources.mdlScriptstr02486).DefaultValue
                                    ' silinecekler collects every processed source entity across
                                    ' all source layers, so the duplicate check below spans layers
                                    ' and not just the current one.
                                    silinecekler.Add(Entiss)

                                    ' Each time an entity is added, every collected entity is
                                    ' rechecked against the others and a duplicate gets a
                                    ' GetUniqID value written into the source entity's own
                                    ' attribute. For example, the first entity numbered 5 stands
                                    ' alone; when a second 5 arrives, the first is renumbered and
                                    ' the second keeps 5.
                                    For Each kbbn As Entity In silinecekler
                                        Dim newa As AttributeStructureShort = kbbn.Attributes(My.Resources.mdlScriptstr02486)
                                        Dim numara As Integer = newa.DefaultValue
                                        Dim deddegistir As Boolean = False
                                        For Each kbk As Entity In silinecekler
                                            If kbk.ID <> kbbn.ID Then
                                                Dim digerNumara As Integer = kbk.Attributes(My.Resources.mdlScriptstr02486).DefaultValue
                                                If numara = digerNumara Then
                                                    deddegistir = True
                                                    Exit For
                                                End If
                                            End If
                                        Next

                                        If deddegistir = True Then
                                            newa.DefaultValue = GetUniqID()
                                            kbbn.Attributes(My.Resources.mdlScriptstr02486) = newa
                                            ' If the entity being copied was itself renumbered,
                                            ' num follows so the clone gets the new number and not
                                            ' the stale one.
                                            If kbbn Is Entiss Then num = newa.DefaultValue
                                        End If
                                    Next

                                    ' degistir is set only when the lookup returns Nothing,
                                    ' meaning no matching polyline or block was found on
                                    ' mdlScriptstr02487 layers; found entities are not copied.
                                    Dim degistir As Boolean = False
                                    Select Case Entiss.TypeAlt
                                        Case ObjType.PolyLine
                                            Dim ytt As PolyLineObj = Entiss
                                            Dim layren = BlockAttributeUpdater.FindPolyLineInOtherLayers(ytt, My.Resources.mdlScriptstr02487)
                                            If layren Is Nothing Then
                                                degistir = True
                                            End If

                                        Case ObjType.BlockInsert

                                            Dim ytt As BlockInsert = Entiss
                                            Dim layren = BlockAttributeUpdater.FindBlockInOtherLayers(ytt, My.Resources.mdlScriptstr02487)
                                            If layren Is Nothing Then
                                                degistir = True
                                            End If

                                    End Select


                                    ' The cloning steps match ButtonCopyToNew_Click: temporary
                                    ' TypeAlt 0 during Clone, the number carried over, a fresh ID
                                    ' and GCHandle, the target layer, and the source layer's
                                    ' colour.
                                    If degistir Then
                                        Dim Eskientori As Entity = Nothing
                                        Dim eskitype As Integer = Entiss.TypeAlt
                                        Entiss.TypeAlt = 0
                                        Entiss.Clone(Eskientori)
                                        Entiss.TypeAlt = eskitype
                                        Eskientori.TypeAlt = eskitype

                                        If Eskientori.Attributes.ContainsKey(My.Resources.mdlScriptstr02486) Then

                                            Dim newa As AttributeStructureShort = Eskientori.Attributes(My.Resources.mdlScriptstr02486)
                                            newa.DefaultValue = num
                                            Eskientori.Attributes(My.Resources.mdlScriptstr02486) = newa

                                        End If

                                        Eskientori.ID = GetGlID()
                                        Dim tagH As Runtime.InteropServices.GCHandle = Nothing
                                        tagH = Runtime.InteropServices.GCHandle.Alloc(Eskientori)
                                        Eskientori.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(tagH)
                                        Eskientori._Layer = LayerEski
                                        Eskientori._Color = Entiss._Layer.color

                                        entityekleliste.Add(Eskientori)
                                        tagH = Nothing


                                    End If

                            End Select
                        Next

                    End If

                End If

            End If

        Next

        ' As in ButtonCopyToNew_Click, insertion waits until the scan ends; here each polyline or
        ' block also gets direk_etiket_ekle called on itself after regeneration.
        For Each Ents As Entity In entityekleliste

            Ents._Layer.CollectionEntities.Add(Ents.Handle)
            Ents.MoveEnd(0, 0, 0)
            Ents.BBoxupdate()
            Ents.regen()

            Ents.BBoxupdate()


            Select Case Ents.TypeAlt
                Case ObjType.PolyLine
                    Dim yeni As PolyLineObj = Ents
                    yeni.direk_etiket_ekle(yeni)
                Case ObjType.BlockInsert
                    Dim yeni As BlockInsert = Ents
                    yeni.direk_etiket_ekle(yeni)

            End Select

        Next

        entityekleliste = Nothing
        silinecekler = Nothing

    End Sub

    ''' <summary>
    ''' Copies polylines and block inserts from mdlScriptstr02485 layers back to their
    ''' mdlScriptstr01116 pairs when the named-layer lookup finds no match on mdlScriptstr02487,
    ''' keeping each entity's number.
    ''' </summary>
    Private Sub ButtonYenidenMevcuda_Click(sender As Object, e As EventArgs) Handles ButtonYenidenMevcuda.Click


        Dim entityekleliste As New List(Of Entity)

        ' The reverse direction copies from mdlScriptstr02485 layers that are not mdlScriptstr01116
        ' layers. It uses the named-layer lookups, does not renumber and does not lock the source
        ' layers.
        For Each item As Layers In ActiveDoc1.ActiveLayout.Layers.ci
            If item.IsVisible And item.isFrozen = False And item.IsLocked = False Then
                If item.Name.Contains(My.Resources.mdlScriptstr01116) = False And item.Name.Contains(My.Resources.mdlScriptstr02485) Then
                    Dim LayerYeni As Layers = Nothing
                    Dim yenilayername = item.Name.Replace(My.Resources.mdlScriptstr02485, My.Resources.mdlScriptstr01116)

                    If ActiveDoc1.ActiveLayout.Layers.Contains(yenilayername) Then
                        LayerYeni = ActiveDoc1.ActiveLayout.Layers.Add(yenilayername)
                        For Each entPtr As IntPtr In item.CollectionEntities
                            Dim entH As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entPtr)
                            Dim Entiss As Entity = CType(entH.Target, Entity)

                            Select Case Entiss.TypeAlt
                                Case ObjType.PolyLine, ObjType.BlockInsert
                                    ' Unlike ButtonMevcuttanYeniye_Click, this also skips entities
                                    ' whose attributes lack the mdlScriptstr02486 key, so the read
                                    ' below always finds it.
                                    If Entiss.Attributes Is Nothing OrElse Entiss.Attributes.ContainsKey(My.Resources.mdlScriptstr02486) = False Then Continue For
                                    Dim num As Integer = Entiss.Attributes(My.Resources.mdlScriptstr02486).DefaultValue
                                    Dim degistir As Boolean = False
                                    ' Only the named-layer lookups are used here; a Nothing result
                                    ' means no match was found, and only then is the entity
                                    ' copied.
                                    Select Case Entiss.TypeAlt
                                        Case ObjType.PolyLine
                                            Dim ytt As PolyLineObj = Entiss
                                            Dim layren = BlockAttributeUpdater.FindPolyLineInNamedLayer(ytt, My.Resources.mdlScriptstr02487)
                                            If layren Is Nothing Then
                                                degistir = True
                                            End If

                                        Case ObjType.BlockInsert

                                            Dim ytt As BlockInsert = Entiss
                                            Dim layren = BlockAttributeUpdater.FindBlockInNamedLayer(ytt, My.Resources.mdlScriptstr02487)
                                            If layren Is Nothing Then
                                                degistir = True
                                            End If

                                    End Select


                                    ' The clone keeps the source number num unchanged, since this
                                    ' path runs no duplicate check.
                                    If degistir Then
                                        Dim Yenientori As Entity = Nothing
                                        Dim eskitype As Integer = Entiss.TypeAlt
                                        Entiss.TypeAlt = 0
                                        Entiss.Clone(Yenientori)
                                        Entiss.TypeAlt = eskitype
                                        Yenientori.TypeAlt = eskitype

                                        If Yenientori.Attributes.ContainsKey(My.Resources.mdlScriptstr02486) Then

                                            Dim newa As AttributeStructureShort = Yenientori.Attributes(My.Resources.mdlScriptstr02486)
                                            newa.DefaultValue = num
                                            Yenientori.Attributes(My.Resources.mdlScriptstr02486) = newa

                                        End If

                                        Yenientori.ID = GetGlID()
                                        Dim tagH As Runtime.InteropServices.GCHandle = Nothing
                                        tagH = Runtime.InteropServices.GCHandle.Alloc(Yenientori)
                                        Yenientori.Handle = Runtime.InteropServices.GCHandle.ToIntPtr(tagH)
                                        Yenientori._Layer = LayerYeni
                                        Yenientori._Color = Entiss._Layer.color

                                        entityekleliste.Add(Yenientori)
                                        tagH = Nothing


                                    End If

                            End Select
                        Next

                    End If

                End If

            End If

        Next

        ' New entities are added to their target layers, refreshed and labelled only after the
        ' scan, as in the other two copy handlers.
        For Each Ents As Entity In entityekleliste

            Ents._Layer.CollectionEntities.Add(Ents.Handle)
            Ents.MoveEnd(0, 0, 0)
            Ents.BBoxupdate()
            Ents.regen()

            Ents.BBoxupdate()


            Select Case Ents.TypeAlt
                Case ObjType.PolyLine
                    Dim yeni As PolyLineObj = Ents
                    yeni.direk_etiket_ekle(yeni)
                Case ObjType.BlockInsert
                    Dim yeni As BlockInsert = Ents
                    yeni.direk_etiket_ekle(yeni)

            End Select

        Next


    End Sub

    ''' <summary>
    ''' Exactly one copy-direction button ends up visible: ButtonMevcuttanYeniye when the text
    ''' equals mdlScriptstr00459, ButtonYenidenMevcuda for any other text.
    ''' </summary>
    Private Sub ComboProjeTesisDurumu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboProjeTesisDurumu.SelectedIndexChanged
        ButtonMevcuttanYeniye.Visible = False
        ButtonYenidenMevcuda.Visible = False

        If ComboProjeTesisDurumu.Text = My.Resources.mdlScriptstr00459 Then


            ButtonMevcuttanYeniye.Visible = True
        End If
        If ComboProjeTesisDurumu.Text <> My.Resources.mdlScriptstr00459 Then
            ButtonYenidenMevcuda.Visible = True
        End If
    End Sub
End Class
End Namespace
