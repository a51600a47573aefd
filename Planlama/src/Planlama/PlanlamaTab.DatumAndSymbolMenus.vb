' Handles menu and toolbar events of the planning tab: switching the active datum, building a
' right-click menu that lists visible CustomPanel controls, importing chosen files through
' FormCBS, labelling selected points, and starting block or armature placement. Most handlers
' first call classplanlama.layerleriekle. They then either set BlockInsertForm and ActiveDoc1
' state before starting the document's point-insertion mode, or open a modal form and read its
' results after it closes. Datum 0 on ActiveDoc1 gates several actions: the file import refuses to
' run, and three combo choices enable ToolStripButton3 only while it holds. Layer entities are
' stored as IntPtr values and turned back into objects through GCHandle.FromIntPtr.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ObjLib.DocumentHost
Imports App.Symbols

Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

#Region "Context Menu create"

    ''' <summary>
    ''' Combo items are matched against RM.GetString results, so the item texts must equal those
    ''' keys' strings exactly; an item matching no case changes nothing.
    ''' </summary>
    Private Sub OnDatumComboChanged(sender As Object, e As EventArgs) Handles ToolStripComboDatum.SelectedIndexChanged

        Select Case (ToolStripComboDatum.SelectedItem)
            ' Resets to datum 0: hides the active layer's map and grid, disables the map controls,
            ' and shifts every entity in visible, unfrozen KML layers back by the active layer's
            ' DeltaCenter. For example, a DeltaCenter of (500, 200) moves each entity by (-500,
            ' -200, 0).
            Case RM.GetString("ED50_00")
                ActiveDoc1.Datum = 0
                ActiveDoc1.TVLayers.ActiveTVLayer.MapVisible = False
                ActiveDoc1.TVLayers.ActiveTVLayer.GridVisible = False
                ActiveDoc1.TVLayers.ActiveTVLayer.ActiveLevel = 1
                ToolHaritaCheckButton.Checked = False
                ToolHaritaCheckButton.Enabled = False
                ToolButtonHarita.Enabled = False
                ToolHaritaCheckButton.Image = ResourceAccessor.Image013()
                Me.ToolStripButton3.Enabled = False

                Dim TVlayer As Layers

                For Each TVlayer In ActiveDoc1.KMLLayers.LayerTable.Values
                    If TVlayer.IsVisible = True And TVlayer.isFrozen = False Then
                        For Each EntPtr As IntPtr In TVlayer.CollectionEntities
                            Dim EntColl As Entity = CType(GCHandle.FromIntPtr(EntPtr).Target, Entity)
                            ' DeltaCenter is zeroed only after the loop, so every entity receives
                            ' the same shift; regen and BBoxupdate are called on each entity after
                            ' its move.
                            EntColl.MoveEnd(-ActiveDoc1.TVLayers.ActiveTVLayer.DeltaCenter.X, -ActiveDoc1.TVLayers.ActiveTVLayer.DeltaCenter.Y, 0.0)
                            EntColl.regen()
                            EntColl.BBoxupdate()
                        Next
                    End If
                Next

                ' Because the offset is zeroed here, choosing this case again moves entities by
                ' (0, 0, 0), so the shift is not applied twice.
                ActiveDoc1.TVLayers.ActiveTVLayer.DeltaCenter = New Vector(0, 0, 0)

            Case RM.GetString("WGS84_21")
                ' The confirmation appears only when Datum is not already 4326. On Yes, wgs84_ayar
                ' runs and the combo is disabled, so this choice cannot be changed again from the
                ' combo.
                If ActiveDoc1.Datum <> 4326 Then
                    If MsgBox(RM.GetString("vsg_10"), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        wgs84_ayar()
                        ToolStripComboDatum.Enabled = False
                        ToolButtonHarita.Enabled = True
                        Me.ToolStripButton3.Enabled = False
                        ToolHaritaCheckButton.Enabled = True
                    End If
                End If

            Case RM.GetString("ITRF96_28")
                ' ToolStripButton3 is enabled only while Datum is still 0; the two cases below
                ' follow the same rule.
                If ActiveDoc1.Datum = 0 Then
                    Me.ToolStripButton3.Enabled = True
                End If

            Case RM.GetString("ED50_Gas_08_78")
                If ActiveDoc1.Datum = 0 Then
                    Me.ToolStripButton3.Enabled = True
                End If

            Case RM.GetString("Ed50_Gas_06_78")
                If ActiveDoc1.Datum = 0 Then
                    Me.ToolStripButton3.Enabled = True
                End If

        End Select

    End Sub

    Private Sub OnTabMouseClick(sender As Object, e As MouseEventArgs) Handles TabPlanlama.MouseClick
        tabContextMenu(Me.TabPlanlama, e)
    End Sub
    ''' <summary>
    ''' Acts only on a right-click. It builds a new ContextMenuStrip with one checkable item per
    ''' visible CustomPanel, then a separator and a cb_2 item. Clicks go to a TabMenuContext bound
    ''' to this tab.
    ''' </summary>
    Public Sub tabContextMenu(Tab1 As TabPage, e As MouseEventArgs) ' çizgilik obje varken tabların üstüne Context Menu 
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            Dim ContextMenuStripReaderr As New ContextMenuStrip()
            ContextMenuStripReaderr.Renderer = DocumentHost.ColorClass

            Dim controlList As New ArrayList
            For Each Ctrl As Control In Tab1.Controls
                ' The exact type comparison means subclasses of CustomPanel are not listed.
                If (Ctrl.GetType() Is GetType(CustomPanel)) AndAlso Ctrl.Visible = True Then
                    Dim Tpcpnl As CustomPanel = CType(Ctrl, CustomPanel)
                    controlList.Add(Ctrl)
                End If
            Next

            For Each Ctrl As CustomPanel In controlList
                Dim OptionStr As String = RM.GetString("olm_3")
                ' A panel without a Tag is given the toolbox string. The option string comes from
                ' ReferansForm.PanelOptionStr when a form is attached, and from the Tag otherwise.
                If Ctrl.Tag Is Nothing Then Ctrl.Tag = RM.GetString("toolbox")
                If Ctrl.ReferansForm IsNot Nothing Then
                    OptionStr = Ctrl.ReferansForm.PanelOptionStr
                Else
                    OptionStr = CStr(Ctrl.Tag)
                End If
                ' The option string is semicolon-separated as checked flag, name, Panel_sira and
                ' Panel_pageIndex. For example, "1;Layers;2;0" gives a checked item named Layers.
                ' A flag other than 1 leaves the item unchecked. Fewer than four fields, or a
                ' non-numeric first, third or fourth field, throws here.
                Dim Stringlerim = OptionStr.Split(";")
                Dim optionCheckedOrNot As Integer = CInt(Stringlerim(0))
                Dim Panel_Name As String = CStr(Stringlerim(1))
                Dim Panel_sira As Integer = CInt(Stringlerim(2))
                Dim Panel_pageIndex As Integer = CInt(Stringlerim(3))

                Dim Panel_Menu_ItemM As New ToolStripMenuItem
                Panel_Menu_ItemM.Text = Panel_Name
                Panel_Menu_ItemM.Checked = CBool(IIf(optionCheckedOrNot = 1, True, False))
                Panel_Menu_ItemM.Tag = Panel_Name
                ContextMenuStripReaderr.Items.Add(Panel_Menu_ItemM)
            Next

            Dim toolstrip As New ToolStripSeparator
            ContextMenuStripReaderr.Items.Add(toolstrip)
            Dim ToggleControlBox As New ToolStripMenuItem 'Parametreler penceresi yönetimi
            ToggleControlBox.Text = RM.GetString("cb_2")
            ToggleControlBox.Tag = RM.GetString("cb_2")
            ContextMenuStripReaderr.Items.Add(ToggleControlBox)

            ' The handler receives item clicks together with the HostTab it was created with, so
            ' each menu is tied to the tab that opened it.
            Dim menuContext As New TabMenuContext With {.HostTab = Tab1}
            AddHandler ContextMenuStripReaderr.ItemClicked, AddressOf menuContext.OnToolStripItemClicked
            ' The click point is offset by the form's Left and Top before PointToScreen, and the
            ' menu opens at that screen point with this form as owner.
            ContextMenuStripReaderr.Show(Me, Tab1.PointToScreen(New Point(e.X - Me.Left, e.Y - Me.Top)))
            controlList = Nothing
            ContextMenuStripReaderr = Nothing
        End If
    End Sub
#End Region
#Region "pointler için açıklama ekle"

    ''' <summary>
    ''' Datum 0 stops the import with a message. Otherwise, each chosen file whose last three
    ''' lowercase characters equal the letter_ string opens its own modal FormCBS, with source 4326
    ''' and the current datum as target.
    ''' </summary>
    Private Sub OnOpenCbsFilesClick(sender As Object, e As EventArgs) Handles KmlMenuItem.Click
        classplanlama.layerleriekle()
        If ActiveDoc1.Datum = 0 Then
            MsgBox(RM.GetString("ms_30"), MsgBoxStyle.OkOnly)
            Exit Sub
        Else
            Dim OfdFilter As String = RM.GetString("Files_")
            OfdFilter = RM.GetString("ofd_31")
            Dim ofd As OpenFileDialog = New OpenFileDialog

            ofd.Title = RM.GetString("title_text1")
            ofd.InitialDirectory = IO.Directory.GetCurrentDirectory
            ofd.Multiselect = True
            ofd.Filter = OfdFilter
            Dim locationofthePoints As String

            Select Case ofd.ShowDialog(Me)
                Case Windows.Forms.DialogResult.OK
                    For Each locationofthePoints In ofd.FileNames
                        ' The current directory follows each file, so the next dialog starts in
                        ' the last folder used, because InitialDirectory reads it.
                        IO.Directory.SetCurrentDirectory(IO.Path.GetDirectoryName(locationofthePoints))
                        ' Only the last three characters are compared, so a longer extension is
                        ' matched on its tail alone.
                        Dim extends As String = Microsoft.VisualBasic.Strings.Right((locationofthePoints.ToString.ToLower), 3)

                        Select Case extends
                            Case RM.GetString("letter_")
                                Dim FormcsvForm As FormCBS = New FormCBS
                                FormcsvForm.PATH1 = locationofthePoints
                                FormcsvForm.KaynakEpsg = 4326
                                FormcsvForm.HedefEpgs = ActiveDoc1.Datum
                                FormcsvForm.Label2.Text = locationofthePoints
                                FormcsvForm.onizlemetab()
                                FormcsvForm.ShowDialog()
                                ' Forms shown with ShowDialog are not disposed when they close, so
                                ' each FormCBS is disposed here before the next file.
                                FormcsvForm.Dispose()
                        End Select
                    Next
            End Select
            ofd = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Runs on every activation, so the info message appears each time the form gains focus while
    ''' ShowInfo stays true.
    ''' </summary>
    Private Sub OnMainformActivated(sender As Object, e As EventArgs) Handles Me.Activated
        If ActiveMainform1.ShowInfo Then
            EntityExporter.ShowInfoMessage()
        End If
    End Sub

    Private Sub OnLabelPointsClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        secilinoktalara_etiket_ekle()
    End Sub

    ''' <summary>
    ''' Collects first and draws afterwards. Selected point entities in visible, unfrozen TV layers
    ''' whose Etiket equals the ED50_00 string are gathered, and then a label is drawn at each
    ''' point's x and y. DrawLabel therefore never runs while the layer collections are being
    ''' enumerated.
    ''' </summary>
    Public Sub secilinoktalara_etiket_ekle()
        Try
            Dim SecilenNoktalar As New List(Of PointEnt)
            Dim TVlayer As Layers

            For Each TVlayer In ActiveDoc1.TVLayers.LayerTable.Values
                If TVlayer.IsVisible = True And TVlayer.isFrozen = False Then
                    For Each EntPtr As IntPtr In TVlayer.CollectionEntities
                        Dim EntHandle As GCHandle = GCHandle.FromIntPtr(EntPtr)
                        Dim EntColl As Entity = CType(EntHandle.Target, Entity)
                        If EntColl.Selected Then
                            Select Case EntColl.Type
                                Case EntityType.Point
                                    Dim Nokta As PointEnt = CType(EntColl, PointEnt)
                                    If Nokta.Etiket = RM.GetString("ED50_00") Then
                                        SecilenNoktalar.Add(Nokta)
                                    End If
                            End Select
                        End If
                    Next
                End If
            Next

            For Each Nokta As PointEnt In SecilenNoktalar
                ' CommandMode is set to -103 only around each DrawLabel call and is set back to 0
                ' after it.
                ActiveDoc1.CommandMode = -103
                ActiveDoc1.DrawLabel(New Vector(Nokta._x, Nokta._y, 0))
                ActiveDoc1.CommandMode = 0
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Armaturları ekle menü"

    ''' <summary>
    ''' The three armature handlers share a setup: layers are added, MalzemeAttributeList is
    ''' cleared, and an ArmaturForm is shown modally with its ArmaturTuru taken from a resource key.
    ''' </summary>
    Private Sub OnArmaturAddClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem20.Click
        classplanlama.layerleriekle()
        classplanlama.MalzemeAttributeList.Clear()

        Dim FormArmatur As ArmaturForm = New ArmaturForm
        FormArmatur.StartPosition = FormStartPosition.Manual
        ' Centres the form horizontally on the cursor with its top at the cursor. For example,
        ' cursor X 800 and form width 300 put the left edge at 650.
        FormArmatur.Location = New Point(System.Windows.Forms.Cursor.Position.X - (FormArmatur.Width / 2), System.Windows.Forms.Cursor.Position.Y)
        FormArmatur.ArmaturTuru = RM.GetString("Pb")
        FormArmatur.GroupPozisyon.Visible = True
        FormArmatur.ShowDialog()

    End Sub
    Private Sub OnArmaturInsertBlockClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem21.Click
        classplanlama.layerleriekle()
        classplanlama.MalzemeAttributeList.Clear()

        Dim FormArmatur As ArmaturForm = New ArmaturForm
        FormArmatur.StartPosition = FormStartPosition.Manual
        FormArmatur.Location = New Point(System.Windows.Forms.Cursor.Position.X - (FormArmatur.Width / 2), System.Windows.Forms.Cursor.Position.Y)
        FormArmatur.ArmaturTuru = RM.GetString("LB")
        FormArmatur.GroupPozisyon.Visible = True
        FormArmatur.ShowDialog()

        ' Read after ShowDialog returns: the form's Blocklocation and TesisDurumu choose the block
        ' to insert. TesisDurumu 0 and 1 give the same name, as do 3 and 4. Any other value keeps
        ' whatever BlockName was set before.
        BlockInsertForm.Blocklocation = FormArmatur.Blocklocation
        Select Case FormArmatur.TesisDurumu
            Case 0
                BlockInsertForm.BlockName = RM.GetString("A")
            Case 1
                BlockInsertForm.BlockName = RM.GetString("A")
            Case 2
                BlockInsertForm.BlockName = RM.GetString("armstallJUMPERLAMPN")
            Case 3
                BlockInsertForm.BlockName = RM.GetString("B")
            Case 4
                BlockInsertForm.BlockName = RM.GetString("B")
        End Select

        ' Ortho off, then InsertPoint, then DrawingMode, then PlanSatirView: the same sequence the
        ' Koruma handlers use to start placing a block.
        ActiveDoc1.SetOrthoMode = False
        ActiveDoc1.InsertPoint()
        ActiveDoc1.DrawingMode = EntityType.planlama_text_etiket
        ActiveMainform1.PlanSatirView()
    End Sub

    Private Sub OnArmaturPlaceClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click
        classplanlama.layerleriekle()
        classplanlama.MalzemeAttributeList.Clear()

        Dim FormArmatur As ArmaturForm = New ArmaturForm

        FormArmatur.StartPosition = FormStartPosition.Manual
        FormArmatur.Location = New Point(System.Windows.Forms.Cursor.Position.X - (FormArmatur.Width / 2), System.Windows.Forms.Cursor.Position.Y)
        FormArmatur.ArmaturTuru = RM.GetString("tt3")
        FormArmatur.GroupPozisyon.Visible = True
        FormArmatur.ShowDialog()


        BlockInsertForm.Blocklocation = FormArmatur.Blocklocation

        ' Uses the same TesisDurumu mapping as the insert-block menu, but with different resource
        ' keys.
        Select Case FormArmatur.TesisDurumu
            Case 0
                BlockInsertForm.BlockName = RM.GetString("IF")
            Case 1
                BlockInsertForm.BlockName = RM.GetString("IF")
            Case 2
                BlockInsertForm.BlockName = RM.GetString("LABEL")
            Case 3
                BlockInsertForm.BlockName = RM.GetString("B")
            Case 4
                BlockInsertForm.BlockName = RM.GetString("tt5")
        End Select

    End Sub
#End Region

#Region "Koruma"
    ''' <summary>
    ''' Sets the block name and marks isletmeToprTesis as Mevcut before point insertion starts, so
    ''' both values are in place when the insert runs.
    ''' </summary>
    Private Sub OnIsletmeBlockClick(sender As Object, e As EventArgs) Handles OperationsMenuItem.Click
        classplanlama.layerleriekle()
        BlockInsertForm.BlockName = RM.GetString("IsletmeBlok")
        classplanlama.isletmeToprTesis = HesaplaTipi.Mevcut
        ActiveDoc1.SetOrthoMode = False
        ActiveDoc1.InsertPoint()
        ActiveDoc1.DrawingMode = EntityType.planlama_text_etiket
        ActiveMainform1.PlanSatirView()
    End Sub

    ''' <summary>
    ''' Mirrors the handler above, but sets the Fgf block name and marks KorumaToprTesis as Mevcut.
    ''' </summary>
    Private Sub OnKorumaBlockClick(sender As Object, e As EventArgs) Handles ProtectionMenuItem.Click
        classplanlama.layerleriekle()
        BlockInsertForm.BlockName = RM.GetString("Fgf")
        classplanlama.KorumaToprTesis = HesaplaTipi.Mevcut
        ActiveDoc1.SetOrthoMode = False
        ActiveDoc1.InsertPoint()
        ActiveDoc1.DrawingMode = EntityType.planlama_text_etiket
        ActiveMainform1.PlanSatirView()
    End Sub
#End Region

#Region "klemens ekle"

    ''' <summary>
    ''' Any item in the building drop-down prepares block drawing. Drawing mode and colour are set
    ''' to planlama_yatay_delgi, and BlokPanel gets the KleMsString_ string plus the clicked item's
    ''' text.
    ''' </summary>
    Private Sub OnPlanMenuItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles BuildingDropDownButton.DropDownItemClicked
        Dim BlkNAme As String = RM.GetString("Text")
        ActiveDoc1.DrawingMode = EntityType.planlama_yatay_delgi
        ActiveDoc1.ColorObject = EntityType.planlama_yatay_delgi
        ActiveDoc1.Density(RM.GetString("BTW"))
        BlkNAme = RM.GetString("KleMsString_") + e.ClickedItem.Text
        ActiveMainform1.BlokPanel.BlokText = BlkNAme
        ActiveMainform1.BlokPanel.BlokChecked = True
        ActiveMainform1.BlokPanel.KacakChecked = True
        ' Clearing first leaves BlokList with a single entry: the block name wrapped in the
        ' BlokOnEk prefix and the BlokSonEk suffix.
        ActiveMainform1.BlokPanel.BlokList.Clear()
        ActiveMainform1.BlokPanel.BlokList.Add(RM.GetString("BlokOnEk") & BlkNAme & RM.GetString("BlokSonEk"))
        ActiveMainform1.BlokPanel.HesapTipi = HesaplaTipi.MalzemeMontaj
    End Sub
#End Region

End Class
End Namespace
