' Helpers for a CAD-style planning tool, kept in one module whose fields persist between calls.
' ImportDrawing gets or creates a layer named after a file, and RebuildHistoryMenu refills a
' toolbar dropdown from in-memory history and stored settings. FindLayerByName makes a possibly
' renamed layer current, and BuildMaterialMenu uses it to start an entity selection.
' ShowPickerDialog opens a modal image picker whose mouse handlers call HitTestCell, which
' publishes the picked column and row through the public Selected* fields. Host objects are
' reached late-bound through CallByName, with member names supplied by Localization.UiStrings.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports Planlama

Namespace App.Symbols
''' <summary>
''' Module-level fields act as shared state: the picker fields are shared between ShowPickerDialog
''' and its event handlers, and ImportDrawing caches the active view position and layer settings
''' here.
''' </summary>
Module CableTools
    Public SelectedTreeNode As TreeNode
    Public CurrentFile As String
    ''' <summary>
    ''' The last argument is marshaled as an ANSI LPStr string.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Function SendMessage(ByVal p0 As IntPtr, ByVal p1 As Integer, ByVal p2 As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal p3 As String) As IntPtr
    End Function


    Public CategoryTree As New TreeView
    ''' <summary>
    ''' Keyed by the summary text built in BuildMaterialMenu, with the joined attribute list as the
    ''' value; ContainsKey is checked before adding, so each summary is stored once.
    ''' </summary>
    Public SavedTemplates As New Dictionary(Of String, String)
    Const DefaultSpacing As Integer = 12
    Dim tempX As Double, tempY As Double, tempWidth As Double, tempHeight As Double
    Public UseActiveDoc As Boolean
    ''' <summary>
    ''' Written by ImportDrawing each time it runs; they hold the line type, layer, colour and
    ''' weight it used for the most recent file.
    ''' </summary>
    Dim lineType As ObjLib.CizgiTipi, targetLayer As ObjLib.Layers
    Dim layerColor As ObjLib.AciColor, lineWeightValue As ObjLib.LineWeight
    Dim activePosition As ObjLib.Vector, activeHeight As Double, activeDepth As Double
    Public ItemStart As Integer, ItemCount As Integer, ItemOffset As Integer, ItemLimit As Integer
    ''' <summary>
    ''' Exists only while the dialog is shown; HitTestCell reads its Width and Height, so it must
    ''' run only from the picker's mouse handlers.
    ''' </summary>
    Dim pickerForm As Form
    ''' <summary>
    ''' Column boundaries in the picture's own pixel space (see imageSize). The 14 edges give 13
    ''' columns and the 9 row edges give 8 rows; HitTestCell tests each adjacent pair.
    ''' </summary>
    Dim cellColumnEdges() As Integer = {0, 343, 686, 1029, 1372, 1715, 2058, 2401, 2744, 3087, 3430, 3773, 4116, 4459}
    Dim cellRowEdges() As Integer = {0, 157, 461, 761, 1061, 1353, 1641, 1925, 2206}
    ''' <summary>
    ''' Per-column lookup tables indexed by the column number HitTestCell finds, so each needs at
    ''' least one entry per column.
    ''' </summary>
    Dim depthValues() As Integer = {27, 27, 27, 33, 33, 33, 33, 39, 39, 39, 39, 45, 45, 45}
    Dim nominalValues() As Integer = {27, 27, 30, 30, 33, 33, 36, 36, 39, 39, 42, 42, 45, 45}
    Dim auxValues() As Integer = {35, 35, 35, 36, 36, 36, 36, 37, 37, 37, 37, 38, 38, 38}
    ''' <summary>
    ''' Size of the source picture, used to convert between picture pixels and on-screen pixels of
    ''' the stretched PictureBox.
    ''' </summary>
    Dim imageSize = New Point(4561, 2489)
    ''' <summary>
    ''' Created once and reused by every picker dialog; ShowPickerDialog detaches it before
    ''' disposing its form so it is not disposed with it.
    ''' </summary>
    Dim cellPicture As New PictureBox
    ''' <summary>
    ''' Highlight in PictureBox coordinates. HitTestCell rewrites it only when both a column and a
    ''' row match, and it starts empty, so nothing is visible before the first hit.
    ''' </summary>
    Dim highlightRect As New Rectangle
    ''' <summary>
    ''' Picker results. HitTestCell resets the nominal and depth values to 0 on every call, so 0
    ''' after the dialog closes means no column was picked.
    ''' </summary>
    Public SelectedNominal As Integer, SelectedDepth As Integer, SelectedIndex As Integer

    ''' <summary>
    ''' The layer name is the file name without folder or extension, so "C:\plans\Panel1.dxf" maps
    ''' to layer "Panel1". With UseActiveDoc set, the handles held by that existing layer are
    ''' released first. Then the view position is cached, and the layer is reused if present or
    ''' created with the next LayerId.
    ''' </summary>
    Public Sub ImportDrawing(ByVal fileName As String)
        Dim importedLayer As Object

        If UseActiveDoc Then
            importedLayer = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).LayerGet(System.IO.Path.GetFileNameWithoutExtension(fileName))

            ' Each entry is treated as a GCHandle stored as an IntPtr; freeing it lets the
            ' referenced entity be collected. A failure on one pointer is swallowed, so the
            ' remaining handles are still freed.
            For Each n As IntPtr In importedLayer.GetHandleList
                Try
                    Dim handle As GCHandle = GCHandle.FromIntPtr(n)
                    Dim target As Entity = handle.Target
                    handle.Free()
                Catch ex As Exception
                End Try
            Next
            ' The list is cleared after freeing because calling FromIntPtr on an already freed
            ' handle throws, so a later pass over the same list would fail.
            CallByName(importedLayer.GetHandleList, Localization.UiStrings.ClearHandlesMember(), CallType.Method)
        End If


        ' Three separate late-bound lookups of the main view read the active X position, height
        ' and depth into module fields.
        activePosition = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.MainViewMember(), CallType.Get).aktif_X
        activeHeight = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.MainViewMember(), CallType.Get).aktif_Yukseklik
        activeDepth = CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.MainViewMember(), CallType.Get).aktif_Derinlik
        lineType = ObjLib.DocumentHost.ActiveDoc1.Cizgitipi(3)
        targetLayer = Nothing
        Dim layerName As String = System.IO.Path.GetFileNameWithoutExtension(fileName)
        ' The weight -3 is the value ApplyLineWeight maps to the default weight chosen in
        ' LineWeightForm.
        layerColor = New ObjLib.AciColor(256S)
        lineWeightValue = CType(-3, ObjLib.LineWeight)
        ' The existence check avoids adding a second layer with the same name. An existing layer
        ' is fetched and reused unchanged apart from the weight call at the end.
        If CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).LayerExist(layerName) = False Then
            targetLayer = New ObjLib.Layers(layerName, layerColor, False, False, True, lineType, lineWeightValue, True)
            ' The counter is incremented before it is assigned, so the new layer gets one past the
            ' last issued id; with LayerId 7, the new layer's GlID is 8.
            ObjLib.DocumentHost.ActiveDoc1.LayerId += 1
            targetLayer.GlID = ObjLib.DocumentHost.ActiveDoc1.LayerId
            CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).CurrentLayerAdd(targetLayer, targetLayer.Name)
        Else
            targetLayer = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).LayerGet(layerName)
        End If
        ' This runs for both new and reused layers, so the layer's own stored weight is always
        ' reapplied.
        targetLayer.LineKalinlikAyarla(targetLayer._LineWeight)
    End Sub

    ''' <summary>
    ''' Runs in three phases: it strips trailing non-history items, adds up to nine newest in-memory
    ''' history entries, and then tops up from stored settings. Each phase swallows errors, and the
    ''' outer Try also ends the whole rebuild silently if the toolbar objects are unavailable.
    ''' </summary>
    Public Sub RebuildHistoryMenu()
        Try
            ' Each pass looks only at the current last item and removes it only if it is a menu
            ' item whose Tag type differs from the history type. Once the last item does not
            ' match, later passes see the same item again, so at most nine removals happen.
            For pass As Integer = 1 To 9
                Try
                    Dim lastIndex As Integer = classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Count - 1

                    If lastIndex > -1 Then
                        Dim lastItem As System.Windows.Forms.ToolStripItem = classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Item(lastIndex)
                        Dim typeName As String = lastItem.GetType.Name
                        If typeName = Localization.UiStrings.MenuItemTypeName() Then
                            ' An item with a Nothing Tag throws here; the Catch ends that pass
                            ' without removing anything.
                            If Not lastItem.Tag.GetType.Name = Localization.UiStrings.HistoryTypeName() Then
                                If classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Contains(lastItem) Then
                                    classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Remove(lastItem)
                                End If
                                lastItem = Nothing
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try

            Next


            Dim addedCount As Integer = 0

            ' Walks back from the newest entry over at most nine positions. With Count 4, indices
            ' 3, 2, 1 and 0 are used, the negative ones are skipped by the guard, and addedCount
            ' ends at 4.
            For index As Integer = classplanlama.iletken_history.Count - 1 To classplanlama.iletken_history.Count - 9 Step -1
                If index > -1 Then
                    Try
                        ' Entries are taken by position from the history's values, so "newest"
                        ' means last in that collection's order.
                        Dim historyEntry = classplanlama.iletken_history.Values(index)
                        Dim menuItem As New ToolStripMenuItem
                        Dim installLabel = Localization.UiStrings.DefaultInstallLabel()
                        Select Case historyEntry.ComboTesisDurumu
                            Case CType(0, HesaplaTipi)
                                installLabel = Localization.UiStrings.InstallLabel0()
                            Case CType(3, HesaplaTipi)
                                installLabel = Localization.UiStrings.InstallLabel3()
                            Case CType(2, HesaplaTipi)
                                installLabel = Localization.UiStrings.InstallLabel2()
                            Case CType(4, HesaplaTipi)
                                installLabel = Localization.UiStrings.InstallLabel4()
                            Case CType(1, HesaplaTipi)
                                installLabel = Localization.UiStrings.InstallLabel1()
                        End Select
                        ' The label is built from the arrangement text, prefixed with the cable
                        ' count and separators when the count is above 0, then followed by AG2
                        ' when it is non-empty. The install label and network type are appended in
                        ' brackets.
                        Dim label = historyEntry.ComboIletkenTertibi
                        If historyEntry.ComboKabloAdedi > 0 Then
                            label = historyEntry.ComboKabloAdedi & Localization.UiStrings.CountSeparator() & label & Localization.UiStrings.ClosingText()
                        End If
                        If Not historyEntry.AG2 = Localization.UiStrings.EmptyText() Then
                            label &= Localization.UiStrings.SpaceText() & historyEntry.AG2
                        End If
                        menuItem.Text = label & Localization.UiStrings.DetailOpenText() & installLabel & Localization.UiStrings.DetailSeparatorText() & historyEntry.ComboSebekeTuru & Localization.UiStrings.ClosingText()
                        menuItem.Tag = historyEntry
                        menuItem.Visible = True
                        classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Add(menuItem)


                        addedCount += 1
                        ' historyEntry is declared inside the loop body, so each lambda captures
                        ' its own entry. Clicking starts the conductor command with it and stores
                        ' it on the toolbar button as the last used choice.
                        AddHandler menuItem.Click, Sub()
                                                       Dim tertib As String = historyEntry.ComboIletkenTertibi
                                                       classplanlama.PlanlamaTab.iletkenKomutBaslat(historyEntry)
                                                       classplanlama.PlanlamaTab.ToolStripButtonIletken.ToolTipText = tertib
                                                       classplanlama.PlanlamaTab.ToolStripButtonIletken.Tag = historyEntry
                                                   End Sub

                        ' A right-click removes the item and blanks every stored slot 1 to 9 whose
                        ' field 8 (the arrangement) equals the item text before TitleSeparator,
                        ' trimmed. The in-memory history itself is not touched.
                        AddHandler menuItem.MouseDown, Sub(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
                                                           If e.Button = System.Windows.Forms.MouseButtons.Right Then

                                                               classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Remove(menuItem)
                                                               For storedNumber As Integer = 1 To 9
                                                                   Dim storedParts() = GetSetting(Localization.UiStrings.SettingsAppName(), Localization.UiStrings.HistorySection(), Localization.UiStrings.HistoryKeyPrefix() & storedNumber, Localization.UiStrings.EmptyText()).Split(";"c)

                                                                   If storedParts.Count > 10 Then
                                                                       ' The menu text is split and trimmed late-bound on
                                                                       ' the sender. Stored records with 10 or fewer fields
                                                                       ' were already skipped by the length check above.
                                                                       If CallByName(CallByName(CallByName(sender, Localization.UiStrings.MenuTextMember(), CallType.Get), Localization.UiStrings.SplitMember(), CallType.Method, Localization.UiStrings.TitleSeparator())(0), Localization.UiStrings.TrimMember(), CallType.Get) = storedParts(8) Then
                                                                           SaveSetting(Localization.UiStrings.SettingsAppName(), Localization.UiStrings.HistorySection(), Localization.UiStrings.HistoryKeyPrefix() & storedNumber, Localization.UiStrings.EmptyText())
                                                                       End If
                                                                   End If

                                                               Next

                                                           End If
                                                       End Sub

                    Catch ex As Exception

                    End Try
                End If
            Next

            ' Stored keys are the prefix plus a number. Reading starts at the number equal to
            ' addedCount; with addedCount 4, keys 4 through 9 are tried.
            If addedCount < 9 Then
                Dim settingIndex As Integer = addedCount
                ' The For bounds are evaluated once, so addedCount rising inside this loop does
                ' not shorten it; settingIndex simply tracks slot.
                For slot As Integer = addedCount To 9
                    Try
                        Dim savedValue As String = GetSetting(Localization.UiStrings.SettingsAppName(), Localization.UiStrings.HistorySection(), Localization.UiStrings.HistoryKeyPrefix() & settingIndex, Localization.UiStrings.EmptyText())
                        If savedValue <> Localization.UiStrings.EmptyText() Then
                            ' A record is a ';'-separated list read as fields 0 to 12 in the order
                            ' assigned below. A record missing any of those fields raises an error
                            ' and is skipped by the Catch.
                            Dim parts() = savedValue.Split(";"c)
                            If parts.Count > 10 Then
                                Dim savedEntry As New iletken_history_type
                                savedEntry.AG2 = parts(0)
                                savedEntry.CheckGevsekBag = parts(1)
                                savedEntry.CheckToprak = parts(2)
                                savedEntry.CheckToprakKesit = parts(3)
                                savedEntry.ComboCinsi = parts(4)
                                savedEntry.ComboKabloAdedi = parts(5)
                                savedEntry.ComboGerilim = parts(6)
                                savedEntry.ComboTesisDurumu = parts(7)
                                savedEntry.ComboIletkenTertibi = parts(8)
                                savedEntry.ComboKabloTipi = parts(9)
                                savedEntry.ComboSebekeTuru = parts(10)
                                savedEntry.DosemeSekli = parts(11)
                                savedEntry.ComboDevreAdedi_ = parts(12)

                                Dim installLabel = Localization.UiStrings.DefaultInstallLabel()

                                Select Case savedEntry.ComboTesisDurumu
                                    Case CType(0, HesaplaTipi)
                                        installLabel = Localization.UiStrings.InstallLabel0()
                                    Case CType(3, HesaplaTipi)
                                        installLabel = Localization.UiStrings.InstallLabel3()
                                    Case CType(2, HesaplaTipi)
                                        installLabel = Localization.UiStrings.InstallLabel2()
                                    Case CType(4, HesaplaTipi)
                                        installLabel = Localization.UiStrings.InstallLabel4()
                                    Case CType(1, HesaplaTipi)
                                        installLabel = Localization.UiStrings.InstallLabel1()
                                End Select

                                ' Stored records with an empty arrangement produce no menu item,
                                ' though they still used up a slot number.
                                If Not savedEntry.ComboIletkenTertibi = Localization.UiStrings.EmptyText() Then

                                    Dim label = savedEntry.ComboIletkenTertibi
                                    If savedEntry.ComboKabloAdedi > 0 Then
                                        label = savedEntry.ComboKabloAdedi & Localization.UiStrings.CountSeparator() & label & Localization.UiStrings.ClosingText()
                                    End If
                                    If Not savedEntry.AG2 = Localization.UiStrings.EmptyText() Then
                                        label &= Localization.UiStrings.SpaceText() & savedEntry.AG2
                                    End If
                                    Dim menuItem As New ToolStripMenuItem
                                    menuItem.Text = label & Localization.UiStrings.DetailOpenText() & installLabel & Localization.UiStrings.DetailSeparatorText() & savedEntry.ComboSebekeTuru & Localization.UiStrings.ClosingText()
                                    menuItem.Tag = savedEntry
                                    menuItem.Visible = True
                                    classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Add(menuItem)

                                    addedCount += 1
                                    AddHandler menuItem.Click, Sub()
                                                                   Dim tertib As String = savedEntry.ComboIletkenTertibi
                                                                   classplanlama.PlanlamaTab.iletkenKomutBaslat(savedEntry)
                                                                   classplanlama.PlanlamaTab.ToolStripButtonIletken.ToolTipText = tertib
                                                                   classplanlama.PlanlamaTab.ToolStripButtonIletken.Tag = savedEntry
                                                               End Sub

                                    AddHandler menuItem.MouseDown, Sub(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
                                                                       If e.Button = System.Windows.Forms.MouseButtons.Right Then

                                                                           classplanlama.PlanlamaTab.ToolStripButtonIletken.DropDownItems.Remove(menuItem)
                                                                           For storedNumber As Integer = 1 To 9
                                                                               Dim storedParts() = GetSetting(Localization.UiStrings.SettingsAppName(), Localization.UiStrings.HistorySection(), Localization.UiStrings.HistoryKeyPrefix() & storedNumber, Localization.UiStrings.EmptyText()).Split(";"c)

                                                                               If storedParts.Count > 10 Then

                                                                                   If CallByName(CallByName(CallByName(sender, Localization.UiStrings.MenuTextMember(), CallType.Get), Localization.UiStrings.SplitMember(), CallType.Method, Localization.UiStrings.TitleSeparator())(0), Localization.UiStrings.TrimMember(), CallType.Get) = storedParts(8) Then
                                                                                       SaveSetting(Localization.UiStrings.SettingsAppName(), Localization.UiStrings.HistorySection(), Localization.UiStrings.HistoryKeyPrefix() & storedNumber, Localization.UiStrings.EmptyText())
                                                                                   End If

                                                                               End If

                                                                           Next

                                                                       End If
                                                                   End Sub


                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    ' The increment sits outside the Try, so a failing record still advances to
                    ' the next key.
                    settingIndex += 1
                Next
            End If

            ' Forces the toolbar button to repaint after its dropdown changed.
            classplanlama.PlanlamaTab.ToolStripButtonIletken.Invalidate()
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Returns the named layer after making it the document's current layer, or Nothing when there
    ''' is no active document or no such layer; it never creates a layer. layeradi is ByVal, so any
    ''' renaming is invisible to the caller.
    ''' </summary>
    Public Function FindLayerByName(ByVal layeradi As String) As ObjLib.Layers


        If ObjLib.DocumentHost.ActiveDoc1 Is Nothing Then Return Nothing
        ' The renaming applies only when the main options value incekeski is 0 and some sheet-part
        ' layer whose name contains ContourPrefix holds at least one entity.
        If CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.MainOptionsMember(), CallType.Get).incekeski = 0 Then
            Dim varsa As Boolean = False
            For Each _layer As ObjLib.Layers In CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).PaftaParcaLayerList
                If _layer.Name.Contains(Localization.UiStrings.ContourPrefix()) AndAlso _layer.CollectionEntities.Count > 0 Then
                    varsa = True
                    Exit For
                End If
            Next
            If varsa Then
                ' The AsphaltSuffix is swapped for ConcreteSuffix, then JointSuffix is appended
                ' unless already present. For example, "K" plus AsphaltSuffix becomes "K" plus
                ' ConcreteSuffix plus JointSuffix, and a second call does not double the suffix.
                If layeradi.Contains(Localization.UiStrings.AsphaltSuffix()) Then
                    layeradi = layeradi.Replace(Localization.UiStrings.AsphaltSuffix(), Localization.UiStrings.ConcreteSuffix())
                End If
                If Not layeradi.Contains(Localization.UiStrings.JointSuffix()) Then
                    layeradi &= Localization.UiStrings.JointSuffix()
                End If
            End If
        End If
        If ObjLib.DocumentHost.ActiveDoc1 Is Nothing Then Return Nothing
        Dim layerexist = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).LayerExist(layeradi)
        If layerexist Then


            Dim layerobj As ObjLib.Layers = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get).LayerGet(layeradi)

            ' Setting CurrentLayer is a side effect callers rely on; BuildMaterialMenu calls this
            ' only to switch layers and ignores the result.
            CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get).CurrentLayer = layerobj


            Return layerobj
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Builds a fresh form for each call around the shared PictureBox. The image is stretched to
    ''' fill the form, which is why HitTestCell has to rescale mouse positions. The results are read
    ''' from the Selected* fields after ShowDialog returns.
    ''' </summary>
    Public Sub ShowPickerDialog()
        pickerForm = New Form
        pickerForm.Text = Localization.UiStrings.CellPickerTitle()
        pickerForm.Size = New System.Drawing.Size(960, 524)
        pickerForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        cellPicture.Image = ResourceAccessor.Image103()
        cellPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        cellPicture.Dock = DockStyle.Fill
        pickerForm.StartPosition = FormStartPosition.CenterScreen
        pickerForm.Location = Cursor.Position
        pickerForm.Controls.Add(cellPicture)
        ' The handlers are removed on closing, so repeated calls do not stack duplicate handlers
        ' on the reused PictureBox.
        AddHandler pickerForm.FormClosing, Sub()
                                               RemoveHandler cellPicture.MouseMove, AddressOf OnPictureMouseMove
                                               RemoveHandler cellPicture.MouseUp, AddressOf OnPictureMouseUp
                                               RemoveHandler cellPicture.Paint, AddressOf OnPicturePaint
                                           End Sub

        AddHandler cellPicture.MouseMove, AddressOf OnPictureMouseMove
        AddHandler cellPicture.MouseUp, AddressOf OnPictureMouseUp
        AddHandler cellPicture.Paint, AddressOf OnPicturePaint
        pickerForm.ShowDialog()
        ' Detaching the picture before Dispose keeps the form from disposing the shared control
        ' together with its children.
        pickerForm.Controls.Remove(cellPicture)
        pickerForm.Dispose()
        pickerForm = Nothing

    End Sub

    Private Sub OnPictureMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        HitTestCell(e.Location, False)

    End Sub
    ''' <summary>
    ''' Maps a PictureBox point back into picture pixels and finds the column and row it falls in.
    ''' With selectCell set, it also stores the picked values. Edge comparisons are strict, so a
    ''' point exactly on an edge matches no column, and the Selected values stay 0.
    ''' </summary>
    Public Sub HitTestCell(ByVal location As Point, ByVal selectCell As Boolean)
        ' Example: a 960x524 form gives scaleX = 944/4561 ≈ 0.207 and scaleY = 484/2489 ≈ 0.1945.
        ' A mouse position of (100,50) then maps to picture point (483,257).
        Dim scaleX As Double = (pickerForm.Width - 16) / imageSize.x
        Dim scaleY As Double = (pickerForm.Height - 40) / imageSize.y

        Dim imagePoint = New Point(Int(location.X / scaleX), Int(location.Y / scaleY))
        Dim ind1 As Integer = -1
        Dim ind2 As Integer = -1

        ' For (483,257), column 1 (343 to 686) and row 1 (157 to 461) match. The highlight becomes
        ' about X 71, Y 31, width 71, height 59 in screen pixels.
        For col = 0 To cellColumnEdges.Count - 2
            If imagePoint.X > Int(cellColumnEdges(col)) AndAlso imagePoint.X < Int(cellColumnEdges(col + 1)) Then
                ind1 = col
                For row As Integer = 0 To cellRowEdges.Count - 2
                    If imagePoint.Y > Int(cellRowEdges(row)) AndAlso imagePoint.Y < Int(cellRowEdges(row + 1)) Then
                        highlightRect.X = cellColumnEdges(col) * scaleX
                        highlightRect.Y = cellRowEdges(row) * scaleY

                        highlightRect.Width = (cellColumnEdges(col + 1) - cellColumnEdges(col)) * scaleX
                        highlightRect.Height = (cellRowEdges(row + 1) - cellRowEdges(row)) * scaleY

                        ' If a column matches but no row does, ind2 stays -1 and the highlight
                        ' keeps its previous position.
                        ind2 = row
                        Exit For
                    End If
                Next
            End If
        Next
        SelectedNominal = 0
        SelectedDepth = 0
        ' Only the column drives the picked values. In the example, column 1 gives a nominal of 27
        ' and a depth of 27, and the row index 1 is stored as SelectedIndex.
        If ind1 > -1 Then

            cellPicture.Invalidate()
            If selectCell Then
                SelectedNominal = nominalValues(ind1)
                SelectedDepth = depthValues(ind1)

                SelectedIndex = ind2
            End If

        End If
    End Sub

    ''' <summary>
    ''' Any button release commits the cell under the pointer and closes the dialog, leaving the
    ''' results in the module fields.
    ''' </summary>
    Private Sub OnPictureMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        HitTestCell(e.Location, True)

        pickerForm.Close()

    End Sub

    ''' <summary>
    ''' Draws a translucent yellow fill (alpha 70) and a 4-pixel blue border over the current
    ''' highlight. The brush and pen are created and disposed on each paint.
    ''' </summary>
    Private Sub OnPicturePaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Using fillBrush As SolidBrush = New SolidBrush(Color.FromArgb(70, 255, 255, 0))
            e.Graphics.FillRectangle(fillBrush, highlightRect)
        End Using
        Using outlinePen As New Pen(Color.Blue, 4)
            e.Graphics.DrawRectangle(outlinePen, highlightRect)
        End Using

    End Sub

    ''' <summary>
    ''' Sets the entity's display thickness from a weight code. -1 copies the layer's thickness,
    ''' forcing the layer to at least 1 first. Every other code yields a factor that is scaled by
    ''' the screen setting and clamped to a minimum of 1.
    ''' </summary>
    Public Sub ApplyLineWeight(ByVal target As Entity, ByVal layer As Layers, ByVal weight As LineWeight)

        Dim factor As Single = 1
        Select Case weight
            Case CType(-1, LineWeight)
                If layer.Kalinlik = 0 Then layer.Kalinlik = 1
                target.kalinlik = layer.Kalinlik
                Exit Sub
            Case CType(-2, LineWeight)
                factor = 0.25!
            Case CType(-3, LineWeight)
                ' -3 defers to the default weight index configured in LineWeightForm.
                factor = LineWeightForm.getWeightfromType(CType(LineWeightForm.getdefaultweightIndex(), LineWeight))
            Case CType(0, LineWeight)
                factor = 0.01!
            Case LineWeight.Widht_005
                factor = 0.05!
            Case LineWeight.Widht_009
                factor = 0.09!
            Case LineWeight.Widht_013
                factor = 0.13!
            Case LineWeight.Widht_015
                factor = 0.15!
            Case LineWeight.Widht_018
                factor = 0.18!
            Case LineWeight.Widht_020
                factor = 0.2!
            Case LineWeight.Widht_025
                factor = 0.25!
            Case LineWeight.Widht_030
                factor = 0.3!
            Case LineWeight.Widht_035
                factor = 0.35!
            Case LineWeight.Widht_040
                factor = 0.4!
            Case LineWeight.Widht_050
                factor = 0.5!
            Case LineWeight.Widht_053
                factor = 0.53!
            Case LineWeight.Widht_060
                factor = 0.6!
            Case LineWeight.Widht_070
                factor = 0.7!
            Case LineWeight.Widht_080
                factor = 0.8!
            Case LineWeight.Widht_090
                factor = 0.9!
            Case LineWeight.Widht_100
                factor = 1!
            Case LineWeight.Widht_106
                factor = 1.06!
            Case LineWeight.Widht_120
                factor = 1.2!
            Case LineWeight.Widht_140
                factor = 1.4!
            Case LineWeight.Widht_158
                factor = 1.58!
            Case LineWeight.Widht_200
                factor = 2!
            Case LineWeight.Widht_211
                factor = 2.11!
        End Select
        ' Example: a factor of 0.5 with EkranKalinlikAyari 10 gives 5 / 2.645833333 ≈ 1.89. A code
        ' matching no case keeps factor 1.
        target.kalinlik = factor * ObjLib.DocumentHost.EkranKalinlikAyari / 2.645833333
        ' A factor of 0.13 with a setting of 10 gives about 0.49, so the clamp raises it to 1.
        If target.kalinlik < 1 Then target.kalinlik = 1
    End Sub


    ''' <summary>
    ''' Summarises the material attribute list into one text, switches to the switch or cable layer
    ''' depending on what it found, and starts an entity selection limited to conductor entities on
    ''' the current layer. An empty summary only shows a message.
    ''' </summary>
    Public Sub BuildMaterialMenu()
        classplanlama.layerleriekle()


        Dim menuText = Localization.UiStrings.EmptyText()
        Dim hasSwitchMaterial As Boolean = False

        For Each dede In classplanlama.MalzemeAttributeList
            If Not dede = Localization.UiStrings.EmptyText() Then
                ' Each non-empty entry must have at least three '|'-separated fields. For "p|ABC
                ' 1|3", the material is "ABC" (the first word of field 1) and the unit text is
                ' "3".
                Dim materialName = dede.Split("|"c)(1).Split(" "c)(0)
                Dim unitName = dede.Split("|"c)(2)

                ' The separator is added before every entry after the first, even when its
                ' material matches neither key list below.
                If Not menuText = Localization.UiStrings.EmptyText() Then
                    menuText &= Localization.UiStrings.ListSeparator()
                End If
                ' Only the primary keys set hasSwitchMaterial, which later selects the switch
                ' layer instead of the cable layer.
                Select Case materialName
                    Case Localization.UiStrings.PrimaryKey1()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix1()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey2()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix2()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey3()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix3()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey4()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix4()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey5()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix5()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey6()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix6()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey7()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix7()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey8()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix8()
                        hasSwitchMaterial = True
                    Case Localization.UiStrings.PrimaryKey9()
                        menuText &= unitName & Localization.UiStrings.PrimarySuffix9()
                        hasSwitchMaterial = True
                End Select

                Select Case materialName
                    Case Localization.UiStrings.SecondaryKey1()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix1()
                    Case Localization.UiStrings.SecondaryKey2()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix2()
                    Case Localization.UiStrings.SecondaryKey3()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix3()
                    Case Localization.UiStrings.SecondaryKey4()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix4()
                    Case Localization.UiStrings.SecondaryKey5()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix5()
                    Case Localization.UiStrings.SecondaryKey6()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix6()
                    Case Localization.UiStrings.SecondaryKey7()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix7()
                    Case Localization.UiStrings.SecondaryKey8()
                        menuText &= unitName & Localization.UiStrings.SecondarySuffix8()
                End Select
            End If
        Next

        If menuText = Localization.UiStrings.EmptyText() Then
            MsgBox(Localization.UiStrings.NoMaterialMessage())
            Exit Sub
        Else
            Dim tagText As String = Localization.UiStrings.EmptyText()
            ' The tag text joins every entry, empty ones included, each followed by ItemSeparator.
            For Each dede In classplanlama.MalzemeAttributeList
                tagText &= dede & Localization.UiStrings.ItemSeparator()

            Next
            If Not SavedTemplates.ContainsKey(menuText) And Not menuText = Localization.UiStrings.EmptyText() Then

                SavedTemplates.Add(menuText, tagText)
                Dim listitem As New ToolStripMenuItem
                listitem.Tag = tagText
                listitem.Text = menuText
            End If

            ' FindLayerByName may rename the layer name and returns Nothing if the layer is
            ' absent; in that case the current layer is left unchanged.
            If hasSwitchMaterial Then
                FindLayerByName(Localization.UiStrings.SwitchLayerName())
            Else
                FindLayerByName(Localization.UiStrings.CableLayerName())
            End If
            ' The summary is stored as the active conductor's arrangement, and layers are reloaded
            ' before the selection starts.
            classplanlama.aktif_iletkenbilgi.ComboIletkenTertibi = menuText
            classplanlama.layerleriekle()
            ObjLib.DocumentHost.ActiveDoc1.SelectObject(Localization.UiStrings.SelectionFilter())
            ObjLib.DocumentHost.ActiveDoc1.SelectEntityType = EntityType.iletken
            ObjLib.DocumentHost.ActiveDoc1.SelectOnlyCurrentLayer = True
            ObjLib.DocumentHost.ActiveDoc1.SelectOtherLayer = EntityType.iletken
            classplanlama.aktif_iletkenbilgi.ComboSebekeTuru = Localization.UiStrings.NetworkTypeValue()
            classplanlama.aktif_iletkenbilgi.DosemeSekli = Localization.UiStrings.LayingMethodValue()
        End If


    End Sub

    ''' <summary>
    ''' Returns a four-value array for codes 80901 to 80913 and Nothing for any other code, so
    ''' callers must check for Nothing. Several codes share identical values.
    ''' </summary>
    Public Function GetCellDimensions(ByVal cellType As HucreType) As Double()
        Select Case cellType
            Case CType(80901, HucreType)
                Return {750, 1400, 2250, 500}
            Case CType(80902, HucreType)
                Return {750, 1400, 2250, 500}
            Case CType(80903, HucreType)
                Return {750, 1400, 2250, 500}

            Case CType(80904, HucreType)
                Return {1000, 1400, 2250, 800}
            Case CType(80905, HucreType)
                Return {1500, 1400, 2250, 1000}
            Case CType(80906, HucreType)
                Return {750, 1400, 2250, 500}
            Case CType(80907, HucreType)
                Return {750, 1400, 2250, 300}

            Case CType(80908, HucreType)
                Return {1150, 1400, 2250, 800}
            Case CType(80909, HucreType)
                Return {750, 1400, 2250, 300}
            Case CType(80910, HucreType)
                Return {750, 1400, 2250, 500}

            Case CType(80911, HucreType)
                Return {1000, 1400, 2250, 800}
            Case CType(80912, HucreType)
                Return {750, 1400, 2250, 500}
            Case CType(80913, HucreType)
                Return {750, 1400, 2250, 500}
            Case Else
                Return Nothing

        End Select

    End Function


End Module
End Namespace
