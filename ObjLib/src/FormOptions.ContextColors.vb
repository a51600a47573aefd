' Lets the user edit the colors of five drawing contexts, plus the pickbox, grip, snap aperture
' and snap box sizes, all held in the working settings object newData. A context index drives
' listboxContextSelectedChanges, which shows as many label/combo rows as that context has colors
' and loads each combo from newData. When a combo entry is picked, its handler resolves the entry
' to a color and passes it to UpdateItemColor, which writes it back into the newData field implied
' by the combo's name and the context selected in listboxContexts. RestoreColors overwrites a
' context with fixed defaults, and the reset handlers then redraw the rows. The size spinners snap
' their values and repaint small preview panels whose Paint handlers read the same newData.
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, every picN SelectedIndexChanged handler does nothing, so code that fills or
    ''' reselects the combos can set it to keep those changes from being written back into newData.
    ''' </summary>
    Dim IgnoreChanges As Boolean
    ''' <summary>
    ''' Working copy of the settings that every handler here reads and writes; colors are kept as
    ''' Vector values whose X, Y and Z components are red, green and blue scaled to the 0 to 1
    ''' range.
    ''' </summary>
    Dim newData As GlobalSettingsStructure

    ''' <summary>
    ''' Shows the rows for one context and loads them from newData: contexts 0 and 2 use rows 1 to
    ''' 10, context 1 uses rows 1 to 11, context 3 uses rows 1 to 9, and context 4 uses only row 1.
    ''' Row 1 is never hidden here, so any other index leaves row 1 visible with whatever text it
    ''' had. The row order in each case fixes the slot numbers that UpdateItemColor uses to write
    ''' the color back.
    ''' </summary>
    Public Sub listboxContextSelectedChanges(ByVal index As Integer)
        ' Layout is suspended so that the twenty Visible changes and the text updates produce one
        ' layout pass at ResumeLayout instead of one pass per change.
        SplitContainer1.SuspendLayout()
        ' Every optional row is hidden first, and each case then shows only the rows it fills.
        ' Without this, rows left over from an eleven-row context would stay visible after
        ' switching to a shorter one.
        lbl2.Visible = False
        lbl3.Visible = False
        lbl4.Visible = False
        lbl5.Visible = False
        lbl6.Visible = False
        lbl7.Visible = False
        lbl8.Visible = False
        lbl9.Visible = False
        lbl10.Visible = False
        lbl11.Visible = False
        pic2.Visible = False
        pic3.Visible = False
        pic4.Visible = False
        pic5.Visible = False
        pic6.Visible = False
        pic7.Visible = False
        pic8.Visible = False
        pic9.Visible = False
        pic10.Visible = False
        pic11.Visible = False
        Select Case index
            Case 0
                lbl2.Visible = True
                lbl3.Visible = True
                lbl4.Visible = True
                lbl5.Visible = True
                lbl6.Visible = True
                lbl7.Visible = True
                lbl8.Visible = True
                lbl9.Visible = True
                lbl10.Visible = True
                pic2.Visible = True
                pic3.Visible = True
                pic4.Visible = True
                pic5.Visible = True
                pic6.Visible = True
                pic7.Visible = True
                pic8.Visible = True
                pic9.Visible = True
                pic10.Visible = True
                ' Row n here is slot n-1 in UpdateItemColor, for example pic1 is background (slot
                ' 0) and pic10 is DraftingTooltipBackground (slot 9).
                With newData.Window_2D_Model_Space
                    lbl1.Text = language.SettingsColor_background
                    ComboColorUpdate(pic1, .background)
                    lbl2.Text = language.SettingsColor_crosshair
                    ComboColorUpdate(pic2, .crosshair)
                    lbl3.Text = language.SettingsColor_GridMajorLine
                    ComboColorUpdate(pic3, .GridMajorLine)
                    lbl4.Text = language.SettingsColor_GridMinorLine
                    ComboColorUpdate(pic4, .GridMinorLine)
                    lbl5.Text = language.SettingsColor_GridAxisLine
                    ComboColorUpdate(pic5, .GridAxisLine)
                    lbl6.Text = language.SettingsColor_AutoTrackVector
                    ComboColorUpdate(pic6, .AutoTrackVector)
                    lbl7.Text = language.SettingsColor_SnapMarker
                    ComboColorUpdate(pic7, .SnapMarker)
                    lbl8.Text = language.SettingsColor_DynamicDimLines
                    ComboColorUpdate(pic8, .DynamicDimLines)
                    lbl9.Text = language.SettingsColor_DraftingTooltip
                    ComboColorUpdate(pic9, .DraftingTooltip)
                    lbl10.Text = language.SettingsColor_DraftingTooltipBackground
                    ComboColorUpdate(pic10, .DraftingTooltipBackground)
                End With
            ' Layout has one extra color, Paperbackground, in row 2, so every later color sits one
            ' row lower than in Model Space and row 11 is needed.
            Case 1
                lbl2.Visible = True
                lbl3.Visible = True
                lbl4.Visible = True
                lbl5.Visible = True
                lbl6.Visible = True
                lbl7.Visible = True
                lbl8.Visible = True
                lbl9.Visible = True
                lbl10.Visible = True
                lbl11.Visible = True
                pic2.Visible = True
                pic3.Visible = True
                pic4.Visible = True
                pic5.Visible = True
                pic6.Visible = True
                pic7.Visible = True
                pic8.Visible = True
                pic9.Visible = True
                pic10.Visible = True
                pic11.Visible = True
                With newData.Window_Layout
                    lbl1.Text = language.SettingsColor_background
                    ComboColorUpdate(pic1, .background)
                    lbl2.Text = language.SettingsColor_Paperbackground
                    ComboColorUpdate(pic2, .Paperbackground)
                    lbl3.Text = language.SettingsColor_crosshair
                    ComboColorUpdate(pic3, .crosshair)
                    lbl4.Text = language.SettingsColor_GridMajorLine
                    ComboColorUpdate(pic4, .GridMajorLine)
                    lbl5.Text = language.SettingsColor_GridMinorLine
                    ComboColorUpdate(pic5, .GridMinorLine)
                    lbl6.Text = language.SettingsColor_GridAxisLine
                    ComboColorUpdate(pic6, .GridAxisLine)
                    lbl7.Text = language.SettingsColor_AutoTrackVector
                    ComboColorUpdate(pic7, .AutoTrackVector)
                    lbl8.Text = language.SettingsColor_SnapMarker
                    ComboColorUpdate(pic8, .SnapMarker)
                    lbl9.Text = language.SettingsColor_DynamicDimLines
                    ComboColorUpdate(pic9, .DynamicDimLines)
                    lbl10.Text = language.SettingsColor_DraftingTooltip
                    ComboColorUpdate(pic10, .DraftingTooltip)
                    lbl11.Text = language.SettingsColor_DraftingTooltipBackground
                    ComboColorUpdate(pic11, .DraftingTooltipBackground)

                End With
            ' Block Editor has the same ten colors in the same row order as Model Space.
            Case 2
                lbl2.Visible = True
                lbl3.Visible = True
                lbl4.Visible = True
                lbl5.Visible = True
                lbl6.Visible = True
                lbl7.Visible = True
                lbl8.Visible = True
                lbl9.Visible = True
                lbl10.Visible = True
                pic2.Visible = True
                pic3.Visible = True
                pic4.Visible = True
                pic5.Visible = True
                pic6.Visible = True
                pic7.Visible = True
                pic8.Visible = True
                pic9.Visible = True
                pic10.Visible = True
                With newData.Window_BlockEditor
                    lbl1.Text = language.SettingsColor_background
                    ComboColorUpdate(pic1, .background)
                    lbl2.Text = language.SettingsColor_crosshair
                    ComboColorUpdate(pic2, .crosshair)
                    lbl3.Text = language.SettingsColor_GridMajorLine
                    ComboColorUpdate(pic3, .GridMajorLine)
                    lbl4.Text = language.SettingsColor_GridMinorLine
                    ComboColorUpdate(pic4, .GridMinorLine)
                    lbl5.Text = language.SettingsColor_GridAxisLine
                    ComboColorUpdate(pic5, .GridAxisLine)
                    lbl6.Text = language.SettingsColor_AutoTrackVector
                    ComboColorUpdate(pic6, .AutoTrackVector)
                    lbl7.Text = language.SettingsColor_SnapMarker
                    ComboColorUpdate(pic7, .SnapMarker)
                    lbl8.Text = language.SettingsColor_DynamicDimLines
                    ComboColorUpdate(pic8, .DynamicDimLines)
                    lbl9.Text = language.SettingsColor_DraftingTooltip
                    ComboColorUpdate(pic9, .DraftingTooltip)
                    lbl10.Text = language.SettingsColor_DraftingTooltipBackground
                    ComboColorUpdate(pic10, .DraftingTooltipBackground)
                End With
            ' Command Line has nine colors of its own, starting with the history background in row
            ' 1, so rows 10 and 11 stay hidden.
            Case 3
                lbl2.Visible = True
                lbl3.Visible = True
                lbl4.Visible = True
                lbl5.Visible = True
                lbl6.Visible = True
                lbl7.Visible = True
                lbl8.Visible = True
                lbl9.Visible = True
                pic2.Visible = True
                pic3.Visible = True
                pic4.Visible = True
                pic5.Visible = True
                pic6.Visible = True
                pic7.Visible = True
                pic8.Visible = True
                pic9.Visible = True

                With newData.Window_CommandLine
                    lbl1.Text = language.SettingsColor_Historybackground
                    ComboColorUpdate(pic1, .Historybackground)
                    lbl2.Text = language.SettingsColor_HistoryText
                    ComboColorUpdate(pic2, .HistoryText)
                    lbl3.Text = language.SettingsColor_ActiveTextBackground
                    ComboColorUpdate(pic3, .ActiveTextBackground)
                    lbl4.Text = language.SettingsColor_ActiveText
                    ComboColorUpdate(pic4, .ActiveText)
                    lbl5.Text = language.SettingsColor_TemporaryInfoBackground
                    ComboColorUpdate(pic5, .TemporaryInfoBackground)
                    lbl6.Text = language.SettingsColor_TemporaryInfoText
                    ComboColorUpdate(pic6, .TemporaryInfoText)
                    lbl7.Text = language.SettingsColor_CommandOptionKeyword
                    ComboColorUpdate(pic7, .CommandOptionKeyword)
                    lbl8.Text = language.SettingsColor_CommandOptionBackground
                    ComboColorUpdate(pic8, .CommandOptionBackground)
                    lbl9.Text = language.SettingsColor_CommandOptionHighlight
                    ComboColorUpdate(pic9, .CommandOptionHighlight)
                End With
            ' Print preview has a single color, stored directly as one Vector in
            ' Window_PrinterPreview and shown in pic1. No rows are made visible in this case.
            Case 4
                lbl1.Text = language.SettingsColor_background
                lbl2.Text = language.SettingsColor_Historybackground

                ComboColorUpdate(pic1, newData.Window_PrinterPreview)
        End Select
        SplitContainer1.ResumeLayout()
    End Sub

    Private Sub UnusedEventHandler(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Restores the defaults of all five contexts, then redraws the currently selected context so
    ''' its combos show the new values. The size settings are not touched.
    ''' </summary>
    Private Sub ResetAllColorsToDefault(sender As Object, e As EventArgs) Handles DisplayRestoreAll.Click
        RestoreColors(0)
        RestoreColors(1)
        RestoreColors(2)
        RestoreColors(3)
        RestoreColors(4)
        listboxContextSelectedChanges(listboxContexts.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Writes the fixed defaults of one context into newData. Each default is given as 0 to 255 RGB
    ''' and divided by 255.0 to match the 0 to 1 storage, for example (0, 152, 0) / 255.0 is about
    ''' (0, 0.596, 0). An index outside 0 to 4 changes nothing. The controls are not refreshed here,
    ''' so callers call listboxContextSelectedChanges afterwards.
    ''' </summary>
    Public Sub RestoreColors(ByVal index As Integer)
        With newData
            Select Case index
                Case 0 'Model Space
                    With .Window_2D_Model_Space
                        .background = (New Vector(0, 0, 0)) / 255.0
                        .crosshair = (New Vector(255, 255, 255)) / 255.0
                        .GridMajorLine = (New Vector(72, 78, 104)) / 255.0
                        .GridMinorLine = (New Vector(50, 54, 71)) / 255.0
                        .GridAxisLine = (New Vector(70, 76, 93)) / 255.0
                        .AutoTrackVector = (New Vector(0, 152, 0)) / 255.0
                        .SnapMarker = (New Vector(0, 152, 0)) / 255.0
                        .DynamicDimLines = (New Vector(149, 155, 154)) / 255.0
                        .DraftingTooltip = (New Vector(0, 0, 0)) / 255.0
                        .DraftingTooltipBackground = (New Vector(152, 152, 152)) / 255.0
                    End With
                ' Layout also restores Paperbackground, which the other drawing contexts do not
                ' have.
                Case 1 'Layout
                    With .Window_Layout
                        .background = (New Vector(255, 255, 255)) / 255.0
                        .Paperbackground = (New Vector(137, 137, 137)) / 255.0
                        .crosshair = (New Vector(0, 0, 0)) / 255.0
                        .GridMajorLine = (New Vector(156, 174, 233)) / 255.0
                        .GridMinorLine = (New Vector(156, 174, 233)) / 255.0
                        .GridAxisLine = (New Vector(156, 174, 233)) / 255.0
                        .AutoTrackVector = (New Vector(0, 203, 0)) / 255.0
                        .SnapMarker = (New Vector(0, 203, 0)) / 255.0
                        .DynamicDimLines = (New Vector(203, 203, 203)) / 255.0
                        .DraftingTooltip = (New Vector(126, 126, 126)) / 255.0
                        .DraftingTooltipBackground = (New Vector(188, 93, 0)) / 255.0
                    End With
                Case 2 'Block Editor
                    With .Window_BlockEditor
                        .background = (New Vector(157, 157, 157)) / 255.0
                        .crosshair = (New Vector(0, 0, 0)) / 255.0
                        .GridMajorLine = (New Vector(126, 143, 199)) / 255.0
                        .GridMinorLine = (New Vector(126, 143, 199)) / 255.0
                        .GridAxisLine = (New Vector(139, 140, 139)) / 255.0
                        .AutoTrackVector = (New Vector(0, 203, 0)) / 255.0
                        .SnapMarker = (New Vector(0, 203, 0)) / 255.0
                        .DynamicDimLines = (New Vector(183, 183, 183)) / 255.0
                        .DraftingTooltip = (New Vector(126, 126, 126)) / 255.0
                        .DraftingTooltipBackground = (New Vector(255, 255, 255)) / 255.0
                    End With
                Case 3 'Command Line
                    With .Window_CommandLine
                        .Historybackground = (New Vector(199, 198, 199)) / 255.0
                        .HistoryText = (New Vector(0, 0, 0)) / 255.0
                        .ActiveTextBackground = (New Vector(255, 255, 255)) / 255.0
                        .ActiveText = (New Vector(0, 0, 0)) / 255.0
                        .TemporaryInfoBackground = (New Vector(100, 100, 100)) / 255.0
                        .TemporaryInfoText = (New Vector(255, 255, 255)) / 255.0
                        .CommandOptionKeyword = (New Vector(0, 0, 255)) / 255.0
                        .CommandOptionBackground = (New Vector(209, 209, 208)) / 255.0
                        .CommandOptionHighlight = (New Vector(178, 178, 179)) / 255.0
                    End With
                ' Print preview holds one Vector instead of a group of named colors, so it is
                ' assigned directly.
                Case 4 'PrintPreview
                    .Window_PrinterPreview = (New Vector(255, 255, 255)) / 255.0
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Resets only the selected context. With no selection, SelectedIndex is -1, RestoreColors
    ''' matches no case and the redraw leaves the rows as they are.
    ''' </summary>
    Private Sub ResetSelectedColorsToDefault(sender As Object, e As EventArgs) Handles DisplayRestoreContext.Click
        RestoreColors(listboxContexts.SelectedIndex)
        listboxContextSelectedChanges(listboxContexts.SelectedIndex)
    End Sub


    ''' <summary>
    ''' Turns the entry picked in row 1 into a color through GetItemColor, passing the item and its
    ''' index, and stores it with UpdateItemColor. The handlers for pic2 to pic11 below follow the
    ''' same steps for their own combo.
    ''' </summary>
    Private Sub pic1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic1.SelectedIndexChanged
        ' Skipped while IgnoreChanges is set, so filling the combo in code does not overwrite
        ' newData.
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic1.Items.Item(Me.pic1.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic1.SelectedIndex)
            Me.UpdateItemColor(pic1, col)

        End If
    End Sub
    ''' <summary>
    ''' Same steps as row 1, for the color shown in row 2 of the current context.
    ''' </summary>
    Private Sub pic2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic2.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic2.Items.Item(Me.pic2.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic2.SelectedIndex)
            Me.UpdateItemColor(pic2, col)
        End If
    End Sub

    Private Sub pic3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic3.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic3.Items.Item(Me.pic3.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic3.SelectedIndex)
            Me.UpdateItemColor(pic3, col)
        End If
    End Sub

    Private Sub pic4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic4.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic4.Items.Item(Me.pic4.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic4.SelectedIndex)
            Me.UpdateItemColor(pic4, col)
        End If
    End Sub

    Private Sub pic5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic5.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic5.Items.Item(Me.pic5.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic5.SelectedIndex)
            Me.UpdateItemColor(pic5, col)
        End If
    End Sub

    Private Sub pic6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic6.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic6.Items.Item(Me.pic6.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic6.SelectedIndex)
            Me.UpdateItemColor(pic6, col)
        End If
    End Sub

    Private Sub pic7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic7.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic7.Items.Item(Me.pic7.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic7.SelectedIndex)
            Me.UpdateItemColor(pic7, col)
        End If
    End Sub

    Private Sub pic8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic8.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic8.Items.Item(Me.pic8.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic8.SelectedIndex)
            Me.UpdateItemColor(pic8, col)
        End If
    End Sub

    Private Sub pic9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic9.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic9.Items.Item(Me.pic9.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic9.SelectedIndex)
            Me.UpdateItemColor(pic9, col)
        End If
    End Sub

    Private Sub pic10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic10.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic10.Items.Item(Me.pic10.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic10.SelectedIndex)
            Me.UpdateItemColor(pic10, col)
        End If
    End Sub

    ''' <summary>
    ''' Row 11 is shown only for the Layout context, where it holds DraftingTooltipBackground.
    ''' </summary>
    Private Sub pic11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pic11.SelectedIndexChanged
        If IgnoreChanges = False Then
            Dim selItem As System.Windows.Forms.ListViewItem = CType(Me.pic11.Items.Item(Me.pic11.SelectedIndex), System.Windows.Forms.ListViewItem)
            Dim col As System.Drawing.Color = Me.GetItemColor(selItem, pic11.SelectedIndex)
            Me.UpdateItemColor(pic11, col)
        End If
    End Sub

    ''' <summary>
    ''' Stores a color chosen in one of the pic combos into newData. If the chosen entry is the last
    ''' item in the combo, a ColorForm dialog is opened and its color, if any, replaces color1 and
    ''' is shown in the combo. The color is then scaled to a 0 to 1 Vector, and the combo's slot and
    ''' the selected context decide which field receives it.
    ''' </summary>
    Public Sub UpdateItemColor(ByVal ComboControl1 As ComboBox, color1 As System.Drawing.Color)
        If ComboControl1.SelectedIndex = ComboControl1.Items.Count - 1 Then
            Dim ColorDialog = New ColorForm
            ' Centers the dialog on the mouse pointer by shifting it up and left by half its own
            ' width and height.
            ColorDialog.Location = New System.Drawing.Point(System.Windows.Forms.Cursor.Position.X - ColorDialog.Width / 2, System.Windows.Forms.Cursor.Position.Y - ColorDialog.Height / 2)
            ColorDialog.ShowDialog()
            ' If outColor is Nothing, color1 keeps the value the caller passed in for the last
            ' entry, and that value is what gets stored below.
            If ColorDialog.outColor IsNot Nothing Then
                ComboColorUpdate(ComboControl1, New Vector(ColorDialog.outColor.R / 255, ColorDialog.outColor.G / 255, ColorDialog.outColor.B / 255))
                ' Rebuilt from R, G and B only, so the stored color is fully opaque whatever alpha
                ' the dialog color had.
                color1 = Drawing.Color.FromArgb(ColorDialog.outColor.R, ColorDialog.outColor.G, ColorDialog.outColor.B)
            End If

        End If
        ' Scales 0 to 255 channels to the 0 to 1 range, for example (255, 128, 0) becomes about
        ' (1, 0.502, 0).
        Dim vec As Vector = New Vector(color1.R, color1.G, color1.B) / 255.0
        ' The slot comes from the last character of the control's name minus one, for example
        ' "pic7" gives 7 - 1 = 6. It must agree with the row order set in
        ' listboxContextSelectedChanges.
        Dim index = Int(Strings.Right(ComboControl1.Name, 1)) - 1
        ' The context comes from listboxContexts.SelectedIndex, not from the combo. A slot with no
        ' matching case in that context, such as slot 10 outside Layout, writes nothing.
        Select Case listboxContexts.SelectedIndex
            Case 0 'Model Space
                With newData.Window_2D_Model_Space
                    Select Case index
                        Case 0
                            .background = vec
                        Case 1
                            .crosshair = vec
                        Case 2
                            .GridMajorLine = vec
                        Case 3
                            .GridMinorLine = vec
                        Case 4
                            .GridAxisLine = vec
                        Case 5
                            .AutoTrackVector = vec
                        Case 6
                            .SnapMarker = vec
                        Case 7
                            .DynamicDimLines = vec
                        Case 8
                            .DraftingTooltip = vec
                        Case 9
                            .DraftingTooltipBackground = vec
                    End Select
                End With
            ' Layout slots are shifted by one from slot 1 on, because Paperbackground takes slot
            ' 1.
            Case 1 'Layout
                With newData.Window_Layout
                    Select Case index
                        Case 0
                            .background = vec
                        Case 1
                            .Paperbackground = vec
                        Case 2
                            .crosshair = vec
                        Case 3
                            .GridMajorLine = vec
                        Case 4
                            .GridMinorLine = vec
                        Case 5
                            .GridAxisLine = vec
                        Case 6
                            .AutoTrackVector = vec
                        Case 7
                            .SnapMarker = vec
                        Case 8
                            .DynamicDimLines = vec
                        Case 9
                            .DraftingTooltip = vec
                        Case 10
                            .DraftingTooltipBackground = vec

                    End Select
                End With
            Case 2 'Block Editor
                With newData.Window_BlockEditor
                    Select Case index
                        Case 0
                            .background = vec
                        Case 1
                            .crosshair = vec
                        Case 2
                            .GridMajorLine = vec
                        Case 3
                            .GridMinorLine = vec
                        Case 4
                            .GridAxisLine = vec
                        Case 5
                            .AutoTrackVector = vec
                        Case 6
                            .SnapMarker = vec
                        Case 7
                            .DynamicDimLines = vec
                        Case 8
                            .DraftingTooltip = vec
                        Case 9
                            .DraftingTooltipBackground = vec
                    End Select
                End With
            Case 3 'Command Line
                With newData.Window_CommandLine
                    Select Case index
                        Case 0
                            .Historybackground = vec
                        Case 1
                            .HistoryText = vec
                        Case 2
                            .ActiveTextBackground = vec
                        Case 3
                            .ActiveText = vec
                        Case 4
                            .TemporaryInfoBackground = vec
                        Case 5
                            .TemporaryInfoText = vec
                        Case 6
                            .CommandOptionKeyword = vec
                        Case 7
                            .CommandOptionBackground = vec
                        Case 8
                            .CommandOptionHighlight = vec
                    End Select
                End With
            ' Print preview has only one color, so the slot is ignored and any row writes
            ' Window_PrinterPreview.
            Case 4 'PrintPreview
                newData.Window_PrinterPreview = vec
        End Select
    End Sub


    ''' <summary>
    ''' Rounds the pickbox size down to a multiple of 4 using Mod, for example 7 Mod 4 = 3 gives 4
    ''' and 9 gives 8. Panel3 is then invalidated so its preview redraws at the new size.
    ''' </summary>
    Private Sub UpDown2_ValueChanged(sender As Object, e As EventArgs) Handles UpDown2.ValueChanged
        Dim val = UpDown2.Value Mod 4
        newData.Selection_PickboxSize = UpDown2.Value - val
        ' A rounded result under 3, which as a multiple of 4 means 0 or less (from inputs 0 to 3),
        ' is raised to 2.
        If newData.Selection_PickboxSize < 3 Then
            newData.Selection_PickboxSize = 2
        End If

        Panel3.Invalidate()
    End Sub
    ''' <summary>
    ''' Same rounding and lower limit of 2 for the grip size, followed by a repaint of Panel5, which
    ''' draws the grip preview.
    ''' </summary>
    Private Sub UpDown4_ValueChanged(sender As Object, e As EventArgs) Handles UpDown4.ValueChanged
        Dim val = UpDown4.Value Mod 4
        newData.Selection_GripSize = UpDown4.Value - val
        If newData.Selection_GripSize < 3 Then
            newData.Selection_GripSize = 2
        End If
        Panel5.Invalidate()
    End Sub

    ''' <summary>
    ''' Same rounding and lower limit of 2 for the snap aperture size, followed by a repaint of
    ''' Panel9.
    ''' </summary>
    Private Sub UpDown5_ValueChanged(sender As Object, e As EventArgs) Handles UpDown5.ValueChanged
        Dim val = UpDown5.Value Mod 4
        newData.Drafting_SnapApertureSize = UpDown5.Value - val
        If newData.Drafting_SnapApertureSize < 3 Then
            newData.Drafting_SnapApertureSize = 2
        End If
        Panel9.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws the pickbox preview as an outlined val by val square centered in Panel3. For example,
    ''' size 8 in a 40 by 40 panel gives a square at (16, 16) with sides of 8.
    ''' </summary>
    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint
        Dim val = newData.Selection_PickboxSize
        Dim rect = New Rectangle(Panel3.Width / 2 - val / 2, Panel3.Height / 2 - val / 2, val, val)
        ' Uses the Model Space crosshair color, multiplying each 0 to 1 component by 255 to get
        ' back to FromArgb channel values.
        Dim col As System.Drawing.Color = Drawing.Color.FromArgb(newData.Window_2D_Model_Space.crosshair.X * 255, newData.Window_2D_Model_Space.crosshair.Y * 255, newData.Window_2D_Model_Space.crosshair.Z * 255)
        e.Graphics.DrawRectangle(New Pen(New SolidBrush(col)), rect)
    End Sub

    ''' <summary>
    ''' Same rounding and lower limit of 2 for the snap box size; after storing the value, Panel12
    ''' is invalidated.
    ''' </summary>
    Private Sub UpDown6_ValueChanged(sender As Object, e As EventArgs) Handles UpDown6.ValueChanged
        Dim val = UpDown6.Value Mod 4
        newData.Drafting_SnapBoxSize = UpDown6.Value - val
        If newData.Drafting_SnapBoxSize < 3 Then
            newData.Drafting_SnapBoxSize = 2
        End If
        Panel12.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws the grip preview as a filled square of the grip size in the unselected grip color,
    ''' converted from 0 to 1 back to 0 to 255 channels.
    ''' </summary>
    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint
        Dim val = newData.Selection_GripSize
        Dim rect = New Rectangle(Panel5.Width / 2 - val / 2, Panel5.Height / 2 - val / 2, val, val)
        Dim col As System.Drawing.Color = Drawing.Color.FromArgb(newData.Selection_GripUnselectedColor.X * 255, newData.Selection_GripUnselectedColor.Y * 255, newData.Selection_GripUnselectedColor.Z * 255)
        e.Graphics.FillRectangle(New SolidBrush(col), rect)
    End Sub
    ''' <summary>
    ''' Draws the snap box size as a white outlined square. Its position is computed from Panel5's
    ''' width and height.
    ''' </summary>
    Private Sub Panel6_Paint(sender As Object, e As PaintEventArgs) Handles Panel6.Paint
        Dim val = newData.Drafting_SnapBoxSize
        Dim rect = New Rectangle(Panel5.Width / 2 - val / 2, Panel5.Height / 2 - val / 2, val, val)
        Dim col As System.Drawing.Color = Drawing.Color.FromArgb(255, 255, 255)
        e.Graphics.DrawRectangle(New Pen(New SolidBrush(col)), rect)
    End Sub
    ''' <summary>
    ''' Draws the snap aperture size as a white outlined square, positioned in the same way as the
    ''' snap box preview.
    ''' </summary>
    Private Sub Panel9_Paint(sender As Object, e As PaintEventArgs) Handles Panel9.Paint
        Dim val = newData.Drafting_SnapApertureSize
        Dim rect = New Rectangle(Panel5.Width / 2 - val / 2, Panel5.Height / 2 - val / 2, val, val)
        Dim col As System.Drawing.Color = Drawing.Color.FromArgb(255, 255, 255)
        e.Graphics.DrawRectangle(New Pen(New SolidBrush(col)), rect)
    End Sub

    ''' <summary>
    ''' Makes the default profile the working copy and puts it into GlobalSettingsCollection in
    ''' place of the entry with the same Name. The other entries are copied in their original order
    ''' and keyed by their names.
    ''' </summary>
    Private Sub LoadProfileDataFromFirstColorProfile(sender As Object, e As EventArgs)
        Dim data As GlobalSettingsStructure = GetDefaultProfileData()
        ' Replacing newData discards any edits not yet saved from the working copy.
        newData = data
        ' A new Collection is built because Microsoft.VisualBasic.Collection cannot replace an
        ' item in place. Names must be unique, since Add raises an error on a duplicate key.
        Dim newCollection = New Collection
        For Each gss As GlobalSettingsStructure In GlobalSettingsCollection
            ' If no entry has the default profile's name, nothing is added, and the new collection
            ' is only a copy of the old one.
            If gss.Name = data.Name Then
                newCollection.Add(data, data.Name)
            Else
                newCollection.Add(gss, gss.Name)
            End If
        Next
        ' The rebuilt collection takes the place of the old one, so later readers see the default
        ' profile in the same position as the entry it replaced.
        GlobalSettingsCollection = newCollection
        newCollection = Nothing
    End Sub

End Class
