''' <summary>
''' Options form logic — global settings management, color selection, event handlers
''' </summary>
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guard flag checked first by every colour and opacity handler in this file. It is raised
    ''' around the list rebuild in the delete handler, so the selection events fired by that rebuild
    ''' do not write colours into LoadedProfile.
    ''' </summary>
    Dim RefillingList As Boolean
    ''' <summary>
    ''' Profile whose values are shown on the form. The colour and opacity handlers write straight
    ''' into its fields, and the close handler makes it the active profile.
    ''' </summary>
    Dim LoadedProfile As GlobalSettingsStructure

    ''' <summary>
    ''' Loads the picked profile into the form and makes it active. The list holds profile names,
    ''' which are also the keys of GlobalSettingsCollection, so the name picked doubles as the
    ''' lookup key.
    ''' </summary>
    Private Sub DropBoxSelectedIndexChanged(sender As Object, e As EventArgs) Handles GlobalSettings_Window.SelectedIndexChanged

        Try
            ' With no selection, the first entry is selected before the lookup. If the list is
            ' empty, Items(0) throws, and the empty Catch leaves the form unchanged.
            If GlobalSettings_Window.SelectedItem Is Nothing Then
                GlobalSettings_Window.SelectedItem = GlobalSettings_Window.Items(0)


            End If
            ' A name with no key in the collection throws here. The catch then skips the remaining
            ' steps, so the form, name box and active profile keep their earlier values.
            Me.LoadedProfile = GlobalSettingsCollection.Item(GlobalSettings_Window.SelectedItem)
            Me.LoadDataToForm(LoadedProfile)
            Me.Name_Global_Settings1.Text = LoadedProfile.Name
            ActiveGlobalSettings = LoadedProfile
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Adds a profile built from the defaults under a name the user confirms. The name is first
    ''' offered with a numeric suffix that is not yet taken as a key.
    ''' </summary>
    Private Sub Drop_Box1_Add_row_Click(sender As Object, e As EventArgs) Handles Drop_Box1_Add_row.Click
        Dim iext As Integer = 0
        Dim fadde As Boolean = False
        ' Tries suffixes 1, 2, 3… until the name is free. For example, if NewProfileName & 1 and
        ' NewProfileName & 2 are both keys, the loop stops at iext = 3 and offers that name.
        Do Until fadde = True
            iext += 1
            If GlobalSettingsCollection.Contains(TextKeys.NewProfileName & iext) = False Then
                fadde = True
            End If

        Loop
        fadde = False
        Dim name As String = TextKeys.NewProfileName & iext
        ' Prompts until the typed name is not already a key. On a clash the prompt reopens,
        ' prefilled with the rejected text so the user can edit it. Keys of a VB Collection
        ' compare without regard to case, so a name differing only in case also counts as taken.
        Do Until fadde = True

            Dim inputer As String = InputBox(TextKeys.NewProfilePrompt, TextKeys.ProfileDialogTitle, name)
            ' InputBox returns an empty string on Cancel, and VB treats an empty string as equal
            ' to Nothing. So both Cancel and an emptied box leave without adding anything.
            If inputer = Nothing Then
                Exit Sub

            End If


            If GlobalSettingsCollection.Contains(inputer) = False Then
                fadde = True
                name = inputer
                Exit Do
            End If
            name = inputer

        Loop
        ' The new profile starts from the library defaults. Only its name differs.
        Dim pg As GlobalSettingsStructure = ObjLib.Class1.GetDefaultProfileData
        pg.Name = name
        ' The name is stored both as the profile's Name and as its collection key, which keeps the
        ' list text usable for lookup.
        GlobalSettingsCollection.Add(pg, pg.Name)
        GlobalSettings_Window.Items.Add(pg.Name)
        ' The new entry is last in the list, so Count - 1 selects it. It is then loaded back from
        ' the collection by that name.
        GlobalSettings_Window.SelectedItem = GlobalSettings_Window.Items(GlobalSettings_Window.Items.Count - 1)
        Me.LoadedProfile = GlobalSettingsCollection.Item(GlobalSettings_Window.SelectedItem)
        Me.LoadDataToForm(LoadedProfile)
    End Sub
    ''' <summary>
    ''' Renames the selected profile. The entry at index 0 is never renamed here; the delete handler
    ''' has the same guard.
    ''' </summary>
    Private Sub Drop_Box1_Rename_Click(sender As Object, e As EventArgs) Handles Drop_Box1_Rename.Click
        If GlobalSettings_Window.SelectedIndex = 0 Then
            Exit Sub

        End If
        Dim profilstruc As GlobalSettingsStructure
        profilstruc = GlobalSettingsCollection.Item(GlobalSettings_Window.SelectedItem)
        Dim fadde As Boolean = False
        fadde = False
        Dim name As String = profilstruc.Name
        ' Same confirm loop as when adding. The profile's own current name is already a key, so
        ' typing it unchanged reopens the prompt; only Cancel or an empty entry leaves the name as
        ' it was.
        Do Until fadde = True

            Dim inputer As String = InputBox(TextKeys.RenameProfilePrompt, TextKeys.ProfileDialogTitle, name)
            If inputer = Nothing Then
                Exit Sub

            End If


            If GlobalSettingsCollection.Contains(inputer) = False Then
                fadde = True
                name = inputer

                Exit Do
            End If
            name = inputer

        Loop
        Dim oldname As String = profilstruc.Name
        profilstruc.Name = name
        ' The list entry is replaced in place, so its index still matches the profile's position
        ' in the collection.
        GlobalSettings_Window.Items(GlobalSettings_Window.SelectedIndex) = name
        GlobalSettings_Window.Invalidate()

        ' A Collection key cannot be changed once added, so the set is rebuilt in its old order.
        ' The renamed profile is put in at its old position under the new key. For example,
        ' renaming B to D in A, B, C gives A, D, C.
        Dim newcol As New Collection
        For Each al As GlobalSettingsStructure In GlobalSettingsCollection
            If al.Name <> oldname Then
                newcol.Add(al, al.Name)
            Else
                ' The edited local profilstruc goes in, not the element being iterated, so the new
                ' name and the new key agree.
                newcol.Add(profilstruc, profilstruc.Name)
            End If

        Next
        GlobalSettingsCollection = newcol
        newcol = Nothing

    End Sub

    Private Sub FormOptions_LoadGlobalSettings(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The profile list is filled from the profile set, as the delete handler refills it. If the
        ' set is empty or a name has no key in it, the exception is swallowed and the remaining
        ' steps are skipped without any message.
        Try
            ' The list is filled only when it is empty, so entries already present are not added a
            ' second time.
            If GlobalSettings_Window.Items.Count = 0 Then
                For Each ale As GlobalSettingsStructure In GlobalSettingsCollection
                    GlobalSettings_Window.Items.Add(ale.Name)
                Next
            End If
            If GlobalSettings_Window.SelectedItem Is Nothing Then
                GlobalSettings_Window.SelectedItem = GlobalSettings_Window.Items(0)
            End If
            Me.LoadedProfile = GlobalSettingsCollection.Item(GlobalSettings_Window.SelectedItem)
            Me.LoadDataToForm(LoadedProfile)
            Me.Name_Global_Settings1.Text = LoadedProfile.Name
            ActiveGlobalSettings = LoadedProfile
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FormOptions_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Whatever profile was last loaded into LoadedProfile becomes the active one on close, including any
        ' colour edits made to it.
        ActiveGlobalSettings = LoadedProfile
        ' Late-bound call to the method on ActiveDoc1 whose name is stored in
        ' TextKeys.ClosingDocumentMethod. If ActiveDoc1 has no such method, CallByName throws a
        ' MissingMemberException.
        CallByName(ActiveDoc1, TextKeys.ClosingDocumentMethod, CallType.Method)
    End Sub

    ''' <summary>
    ''' Removes the selected profile, then reloads the list and shows the first profile. Index 0 is
    ''' never deleted, so the set keeps a first entry to fall back to.
    ''' </summary>
    Private Sub Drop_Box1_Delete_Click(sender As Object, e As EventArgs) Handles Drop_Box1_Delete.Click
        If GlobalSettings_Window.SelectedIndex = 0 Then
            Exit Sub

        End If

        ' Profiles are matched by Name. The rebuilt set keeps every other profile, in the same
        ' order and under the same keys.
        Dim profilstruc As GlobalSettingsStructure = GlobalSettingsCollection.Item(GlobalSettings_Window.SelectedItem)
        Dim newcol As New Collection
        For Each als As GlobalSettingsStructure In GlobalSettingsCollection
            If als.Name <> profilstruc.Name Then
                newcol.Add(als, als.Name)
            End If
        Next
        ' a nmegváltztóját példányát nem rakjuk vissza szal néki
        GlobalSettingsCollection = newcol
        newcol = Nothing
        ' While RefillingList is True, the colour handlers return without writing into LoadedProfile.
        Me.RefillingList = True
        ' Clearing and refilling the list fires selection events. The RefillingList guard stops
        ' the colour handlers from acting on them.
        GlobalSettings_Window.Items.Clear()
        For Each ale As GlobalSettingsStructure In GlobalSettingsCollection
            GlobalSettings_Window.Items.Add(ale.Name)
        Next
        Me.RefillingList = False
        ' After the refill, the first profile is selected, loaded into the form, named in the name
        ' box and made active. This is the same sequence as the load handler.
        GlobalSettings_Window.SelectedIndex = 0
        Me.LoadedProfile = GlobalSettingsCollection.Item(GlobalSettings_Window.Items(0))
        Me.LoadDataToForm(LoadedProfile)
        Me.Name_Global_Settings1.Text = LoadedProfile.Name
        ActiveGlobalSettings = LoadedProfile
    End Sub

    ''' <summary>
    ''' Sets the localized captions of the main window's controls and of this form. Each text comes
    ''' from GetStr with the matching TextKeys entry.
    ''' </summary>
    Public Sub LanguageSetting()

        ' These buttons are the main window's ribbon, so their texts are set there.
        With ActiveMainform1
        .cbb_available_dimensionstyle.Text = GetStr(TextKeys.cbb_available_dimensionstyle)
        .cbh_available_multipointlinetype.Text = GetStr(TextKeys.cbh_available_multipointlinetype)
        .button4.Text = GetStr(TextKeys.button4)
        .A2.Text = GetStr(TextKeys.A2)
        .SplitButton8.Text = GetStr(TextKeys.SplitButton8)
        .SplitButton6.Text = GetStr(TextKeys.SplitButton6)
        .Button5.Text = GetStr(TextKeys.Button5)
        .SplitButton4.Text = GetStr(TextKeys.SplitButton4)
        .SplitButton2.Text = GetStr(TextKeys.SplitButton2)
        .Btn_SplitButton1.Text = GetStr(TextKeys.Btn_SplitButton1)
        .Split_Button3_zoom.Text = GetStr(TextKeys.Split_Button3_zoom)
        .SplitButton12.Text = GetStr(TextKeys.SplitButton12)
        .holico5sp.Text = GetStr(TextKeys.holico5sp)
        .SplitButton13.Text = GetStr(TextKeys.SplitButton13)
        .A3.Text = GetStr(TextKeys.A3)
        .SplitButton1.Text = GetStr(TextKeys.SplitButton1)
        .TreeNodeProp.Text = GetStr(TextKeys.TreeNodeProp)
        .SplitButton3.Text = GetStr(TextKeys.SplitButton3)
        .Button8.Text = GetStr(TextKeys.Button8)
        .BooleanSnapSplitButton.Text = GetStr(TextKeys.BooleanSnapSplitButton)
        .ButtonAutoProp.Text = GetStr(TextKeys.ButtonAutoProp)
        .Select_ProjMode.Text = GetStr(TextKeys.Select_ProjMode)
        .PropBuildMode.Text = GetStr(TextKeys.PropBuildMode)
        .Btn_VectorLine_Draw.Text = GetStr(TextKeys.Btn_VectorLine_Draw)
        .UV_btn.Text = GetStr(TextKeys.UV_btn)
        .Btn_XYZ_Draw.Text = GetStr(TextKeys.Btn_XYZ_Draw)
        .btn_XYZ_Locate.Text = GetStr(TextKeys.btn_XYZ_Locate)
        .SplitButton7.Text = GetStr(TextKeys.SplitButton7)
        .SplitButton9.Text = GetStr(TextKeys.SplitButton9)
        .Split_Cut_Group.Text = GetStr(TextKeys.Split_Cut_Group)
        .Btn_Circle_Draw.Text = GetStr(TextKeys.Btn_Circle_Draw)
        .LineFillting.Text = GetStr(TextKeys.LineFillting)
        .IndexerButton.Text = GetStr(TextKeys.IndexerButton)
        .Btn_Polyline_Draw.Text = GetStr(TextKeys.Btn_Polyline_Draw)
        .Button_PtInPolygon.Text = GetStr(TextKeys.Button_PtInPolygon)
        .Btn_Offset.Text = GetStr(TextKeys.Btn_Offset)
        .btn_SelectBuilder.Text = GetStr(TextKeys.btn_SelectBuilder)
        .Split_Button4.Text = GetStr(TextKeys.Split_Button4)
        .ESRIJoin.Text = GetStr(TextKeys.ESRIJoin)
        .ToolButton1.Text = GetStr(TextKeys.ToolButton1)
        .ToolButton2.Text = GetStr(TextKeys.ToolButton2)
        .ToolButton3.Text = GetStr(TextKeys.ToolButton3)
        .ToolButton4.Text = GetStr(TextKeys.ToolButton4)
        .ToolButton5.Text = GetStr(TextKeys.ToolButton5)
        .ToolButton6.Text = GetStr(TextKeys.ToolButton6)
        .ToolButton7.Text = GetStr(TextKeys.ToolButton7)
        .ToolButton8.Text = GetStr(TextKeys.ToolButton8)
        ' ToolButton9 gets its caption from the SplitButton22 key, the same text given to
        ' SplitButton22 on the next line.
        .ToolButton9.Text = GetStr(TextKeys.SplitButton22)
        .SplitButton22.Text = GetStr(TextKeys.SplitButton22)
        .SplitButton23.Text = GetStr(TextKeys.SplitButton23)
        .SplitButton21.Text = GetStr(TextKeys.SplitButton21)
        .SplitButtonGroupReorder.Text = GetStr(TextKeys.SplitButtonGroupReorder)
        .SM_Button4.Text = GetStr(TextKeys.SM_Button4)
        .SplitButtonDesign.Text = GetStr(TextKeys.SplitButtonDesign)
        .btn_AreaSelectDrawCircleSector_ErrorProp.Text = GetStr(TextKeys.btn_AreaSelectDrawCircleSector_ErrorProp)
        .ButtonGroupAddPartProperti.Text = GetStr(TextKeys.ButtonGroupAddPartProperti)
        .ItemTriangulate.Text = GetStr(TextKeys.ItemTriangulate)
        .RowInterpolation.Text = GetStr(TextKeys.RowInterpolation)
        .btn_SnapRadial_Move.Text = GetStr(TextKeys.btn_SnapRadial_Move)
        .SplitButton11.Text = GetStr(TextKeys.SplitButton11)
        .CCreatePerpline.Text = GetStr(TextKeys.CCreatePerpline)
        .RowsectionsegSearch.Text = GetStr(TextKeys.RowsectionsegSearch)
        .btn_Distance_And_Angle_To_Orig.Text = GetStr(TextKeys.btn_Distance_And_Angle_To_Orig)
        .SplitScale.Text = GetStr(TextKeys.SplitScale)
        .MaterialToPoint.Text = GetStr(TextKeys.MaterialToPoint)
        .SplitButtonSetIndex.Text = GetStr(TextKeys.SplitButtonSetIndex)
        .Splitbutton25.Text = GetStr(TextKeys.Splitbutton25)
        .Button_TestSort.Text = GetStr(TextKeys.Button_TestSort)
        .SM_Btn_Overtimization.Text = GetStr(TextKeys.SM_Btn_Overtimization)
        .SM_Btn_OverTimAreaSelect.Text = GetStr(TextKeys.SM_Btn_OverTimAreaSelect)
        .SM_Init.Text = GetStr(TextKeys.SM_Init)
        .SM_ButtonIndexing.Text = GetStr(TextKeys.SM_ButtonIndexing)
        .SM_sub_ButtonAlap.Text = GetStr(TextKeys.SM_sub_ButtonAlap)
        .SM_Btn_GetMod.Text = GetStr(TextKeys.SM_Btn_GetMod)
        .buttonScrewer.Text = GetStr(TextKeys.buttonScrewer)
        .SM_BooleanSubdiveThePoint.Text = GetStr(TextKeys.SM_BooleanSubdiveThePoint)
        .SM_sub_changeWidth.Text = GetStr(TextKeys.SM_sub_changeWidth)
        .SplitButton17.Text = GetStr(TextKeys.SplitButton17)
        .SM_Btn_SectionMirror.Text = GetStr(TextKeys.SM_Btn_SectionMirror)
        .ToolButton10.Text = GetStr(TextKeys.ToolButton10)
        .SM_MultiPoint.Text = GetStr(TextKeys.SM_MultiPoint)
        .SM_ConfirmLevelMenu.Text = GetStr(TextKeys.SM_ConfirmLevelMenu)
        .SM_LandScapeDraw.Text = GetStr(TextKeys.SM_LandScapeDraw)
        .SM_Pen.Text = GetStr(TextKeys.SM_Pen)
        .SM_ForceUnReadPoints.Text = GetStr(TextKeys.SM_ForceUnReadPoints)
        End With
        ' The options form's own title is set last.
        Me.Text = GetStr(TextKeys.FormOptionsTitle)


    End Sub

    ''' <summary>
    ''' Returns a colour only when the last combo entry is picked. That entry opens the colour
    ''' dialog; any other pick, or closing the dialog without a colour, returns Nothing, which is an
    ''' empty Color.
    ''' </summary>
    Function comboselectcolor(ComboControl1 As ComboBox) As Color

        If ComboControl1.SelectedIndex = ComboControl1.Items.Count - 1 Then
            Dim ff As New ColorForm
            ' Centres the dialog on the mouse pointer. Width / 2 is a Double, and the Point
            ' conversion rounds it; for example, a pointer at X 500 and a dialog 300 wide give a
            ' left edge of 350.
            ff.Location = New Point(Cursor.Position.X - ff.Width / 2, Cursor.Position.Y - ff.Height / 2)
            ff.ShowDialog()
            If ff.outColor IsNot Nothing Then

                ' The combo entry is refreshed with the picked colour as 0–1 components, so the
                ' combo shows what was chosen.
                ComboColorUpdate(ComboControl1, New Vector(ff.outColor.R / 255, ff.outColor.G / 255, ff.outColor.B / 255))
                ' FromArgb with three arguments sets alpha to 255. The result therefore never
                ' equals the empty Color, and callers can test it against Nothing, even for pure
                ' black.
                Return Color.FromArgb(ff.outColor.R, ff.outColor.G, ff.outColor.B)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Stores the selection colour as a vector of 0–1 components. The colour comes from the picked
    ''' combo entry, or from the dialog when the last entry is picked.
    ''' </summary>
    Private Sub Combo_Solid_Color_BOrder_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Color_BOrder.SelectedIndexChanged

        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Color_BOrder.Items(Me.Combo_Solid_Color_BOrder.SelectedIndex)
        ' Colour of the preset entry, used whenever no custom colour comes back from
        ' comboselectcolor.
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Color_BOrder.SelectedIndex)


        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Color_BOrder)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        ' Scales bytes to 0–1. For example, (255, 128, 0) becomes (1, about 0.502, 0).
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_Modes_SelectionColor = co

    End Sub
    ''' <summary>
    ''' Same steps as the handler above. The result goes to the window selection colour.
    ''' </summary>
    Private Sub Combo_Solid_Color_Box_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Color_BOrder2.SelectedIndexChanged
        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Color_BOrder2.Items(Me.Combo_Solid_Color_BOrder2.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Color_BOrder2.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Color_BOrder2)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_Window_SelectionColor = co

    End Sub
    ''' <summary>
    ''' Same steps again. The result goes to the crossing selection colour.
    ''' </summary>
    Private Sub Combo_Solid_Color_Box_CrossingSelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Color_BOrder3.SelectedIndexChanged
        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Color_BOrder3.Items(Me.Combo_Solid_Color_BOrder3.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Color_BOrder3.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Color_BOrder3)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_Window_CrossingSelectionColor = co

    End Sub
    ''' <summary>
    ''' Val reads the leading number of the picked entry's text, so "50 %" gives 50. Text that does
    ''' not start with a number gives 0.
    ''' </summary>
    Private Sub Combo_Solid_Color_Box_AlphaIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Color_Box_Alpha.SelectedIndexChanged

        If RefillingList = True Then Exit Sub

        Me.LoadedProfile.Selection_Window_SelectionAreaOpacity = Val(Me.Combo_Solid_Color_Box_Alpha.SelectedItem)

    End Sub
    ''' <summary>
    ''' Same colour steps. The result goes to the colour for unselected grips.
    ''' </summary>
    Private Sub Combo_Solid_Grip_Unselected_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Grip_Unselected.SelectedIndexChanged
        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Grip_Unselected.Items(Me.Combo_Solid_Grip_Unselected.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Grip_Unselected.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Grip_Unselected)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_GripUnselectedColor = co

    End Sub
    ''' <summary>
    ''' Same colour steps. The result goes to the colour for selected grips.
    ''' </summary>
    Private Sub Combo_Solid_Grip_Selected_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Grip_Selected.SelectedIndexChanged
        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Grip_Selected.Items(Me.Combo_Solid_Grip_Selected.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Grip_Selected.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Grip_Selected)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_GripSelectedColor = co

    End Sub

    ''' <summary>
    ''' Same colour steps. The result goes to the grip hover colour.
    ''' </summary>
    Private Sub Combo_Solid_Grip_Hover_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Grip_Hover.SelectedIndexChanged

        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Grip_Hover.Items(Me.Combo_Solid_Grip_Hover.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Grip_Hover.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Grip_Hover)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_GripHoverColor = co

    End Sub
    ''' <summary>
    ''' Same colour steps. The result goes to the grip border colour.
    ''' </summary>
    Private Sub Combo_Solid_Grip_Border_SelectIndexCHanged(sender As Object, e As EventArgs) Handles Combo_Solid_Grip_Border.SelectedIndexChanged

        If RefillingList = True Then Exit Sub


        Dim f As ListViewItem

        f = Me.Combo_Solid_Grip_Border.Items(Me.Combo_Solid_Grip_Border.SelectedIndex)
        Dim col As Color = Me.GetItemColor(f, Me.Combo_Solid_Grip_Border.SelectedIndex)

        Dim col2 As Color = Me.comboselectcolor(Me.Combo_Solid_Grip_Border)
        If col2 = Nothing Then
        Else
            col = col2
        End If
        Dim co As New Vector(col.R, col.G, col.B)
        co /= 255

        Me.LoadedProfile.Selection_GripBorderColor = co

    End Sub

    ''' <summary>
    ''' Enter commits the drive text to the VB program settings store. Other keys fall through
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles Drive_BlutoothText.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The text is lowercased before both checks, so a part containing capital letters can
            ' never match. And evaluates both checks; it does not short-circuit.
            If Me.Drive_BlutoothText.Text.ToLower.Contains(TextKeys.BluetoothDrivePart1) And Me.Drive_BlutoothText.Text.ToLower.Contains(TextKeys.BluetoothDrivePart2) Then
                SaveSetting(TextKeys.RegistryAppName, TextKeys.RegistrySection, TextKeys.BluetoothDriveKey, Me.Drive_BlutoothText.Text)
            Else
                ' On a failed check, the default drive is stored in place of the typed text, and
                ' the user is told why.
                SaveSetting(TextKeys.RegistryAppName, TextKeys.RegistrySection, TextKeys.BluetoothDriveKey, TextKeys.DefaultBluetoothDrive)
                MsgBox(GetStr(TextKeys.InvalidBluetoothDrive) & TextKeys.InvalidBluetoothDriveHint)
            End If


            ' Marks Enter as handled, so the control does no further processing of that key.
            e.Handled = True
        End If


    End Sub

End Class
