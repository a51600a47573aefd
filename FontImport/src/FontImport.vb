' Edits a document's text styles in a dialog. It copies the active document's styles into the
' textStyles dictionary, lists them in ListBox1, and shows the selected style's font, size, width
' factor, oblique angle and flags in the controls. Selecting a row loads that style into the
' controls under the ignoreHandlers flag, user edits set IsCurrentStyleDirty and enable Apply, and
' TextStyleDegisiklikYap writes the controls back into the shown style object. Apply also rebinds
' the document's Text and MText entities to the edited styles and regenerates them. The
' ButtonCancel caption doubles as a commit flag: when it reads the Apply text, closing hands
' textStyles back to the document.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports ObjLib
Imports Glyphs

Namespace FontImport
Partial Public Class FontImport
    Dim sFontName As String
    ''' <summary>
    ''' Key of the single column that ListBox1 gets in the Load handler.
    ''' </summary>
    Const Deyis As String = "Deyis"
    Dim styleSayisi As Integer

    Public privateFonts As PrivateFontCollection = New PrivateFontCollection

    Dim SelectedFontSize As Double
    Dim StylewidthFactor As Double
    Dim FontBeforeEdit As String = LString.Global_String
    ''' <summary>
    ''' Holds the row text captured when an in-place rename starts; AfterLabelEdit overwrites it
    ''' with the new label before renaming.
    ''' </summary>
    Dim FontAfterEdit As String = LString.Global_String

    ''' <summary>
    ''' Working set of styles keyed by style name; every fill of ListBox1 adds rows in the order of
    ''' its Values, and row indexes are turned back into styles by that same order.
    ''' </summary>
    Dim textStyles As Dictionary(Of String, TextStylesInfo)
    ''' <summary>
    ''' Set while code fills or changes controls, so the change handlers don't mark the style dirty
    ''' or treat the change as a user action.
    ''' </summary>
    Dim ignoreHandlers As Boolean
    ''' <summary>
    ''' Name of the style shown in the controls, used as the dictionary key for delete and rename.
    ''' </summary>
    Dim SelectedStyleNameBeforCangeText As String = LString.Global_String
    Dim currentStyleNameAfterChange As String = LString.Global_String
    ''' <summary>
    ''' True once a control was changed for the shown style and not yet written back; checked before
    ''' switching rows.
    ''' </summary>
    Dim IsCurrentStyleDirty As Boolean
    ''' <summary>
    ''' The style object shown in the controls; TextStyleDegisiklikYap writes into it, and most
    ''' change handlers and the preview stay idle while it is Nothing.
    ''' </summary>
    Dim SelectedStyleBeforeCangeText As TextStylesInfo
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FontImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The whole setup runs only when an active document exists; otherwise the form opens with
        ' unfilled controls.
        If FontBuilder.ActiveDocument IsNot Nothing Then
            ComboFontName.Items.Clear()
            FontComboFill()

            ' Setting the index fires ComboFontName's SelectedIndexChanged with ignoreHandlers
            ' already cleared by FontComboFill; with no fonts loaded, index 0 is the AddFont
            ' entry.
            ComboFontName.SelectedIndex = 0

            ListBox1.Items.Clear()

            ListBox1.MultiSelect = False
            ListBox1.View = View.Details
            ' One column, 24 pixels narrower than the control, with the header hidden below, so
            ' the list view looks like a plain list.
            ListBox1.Columns.Add(Deyis, ListBox1.Width - 24, HorizontalAlignment.Left)
            ListBox1.HeaderStyle = ColumnHeaderStyle.None

            textStyles = New Dictionary(Of String, TextStylesInfo)
            Dim currentTextStyleListViewItem As ListViewItem = Nothing
            Dim txtyls As Dictionary(Of String, TextStylesInfo) = FontBuilder.ActiveDocument.TextStyles
            ' The local dictionary gets the style objects the document's TextStyles property
            ' yields, keyed by Name; two styles with the same Name would make Add throw.
            For Each style As TextStylesInfo In txtyls.Values

                ListBox1.Items.Add(style.Name)

                textStyles.Add(style.Name, style)

                If style.Name = FontBuilder.ActiveDocument.CurrentTextStyleName Then
                    currentTextStyleListViewItem = ListBox1.Items(ListBox1.Items.Count - 1)
                End If
            Next
            ' Falls back to the first row when no style matches the current name; this needs at
            ' least one style, since Items(0) throws on an empty list.
            If currentTextStyleListViewItem Is Nothing Then
                currentTextStyleListViewItem = ListBox1.Items(0)
            End If
            Label6.Text = FontBuilder.ActiveDocument.CurrentTextStyleName
            ' Selecting the row raises ListBox1's SelectedIndexChanged, which loads that style
            ' into the controls and sets SelectedStyleBeforeCangeText.
            currentTextStyleListViewItem.Selected = True

            FontGoster()

            LabelCurrentTextStyle.Text = Class1.GetStr(LString.FontImport_lblCurrentTextStyle_Text)
            GroupBoxFont.Text = Class1.GetStr(LString.FontImport_groupBox1_Text)
            LabelFontName.Text = Class1.GetStr(LString.FontImport_LabelFontName_Text)
            LabelHeight.Text = Class1.GetStr(LString.FontImport_LabelFontc_Text)
            LabelPreview.Text = Class1.GetStr(LString.FontImport_Label7_Text)
            ButtonSetCurrent.Text = Class1.GetStr(LString.FontImport_ButtonSetCurrent_Text)
            ButtonNew.Text = Class1.GetStr(LString.FontImport_ButtonNew_Text)
            ButtonDelete.Text = Class1.GetStr(LString.FontImport_ButtonDelete_Text)
            ButtonApply.Text = Class1.GetStr(LString.FontImport_ButtonAply_Text)
            ButtonCancel.Text = Class1.GetStr(LString.FontImport_Button2_Text)
            Me.Text = Class1.GetStr(LString.FontImport_FontImport_FontImport_Text)
            ' Apply starts disabled whatever the earlier steps set, since nothing has been edited
            ' yet.
            ButtonApply.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' yemçimde olan fontların komboboxa yaz
    ''' </summary>
    Sub FontComboFill()
        ' Every font name in Class1.FontCollections comes first and the AddFont entry last;
        ' FontDialog relies on that order when it picks index Count - 2.
        Try
            ' The combo's change handler must not react to its items being rebuilt.
            Me.ignoreHandlers = True
            Me.ComboFontName.Items.Clear()
            For Each f As FontConnectionInfo In Class1.FontCollections
                Me.ComboFontName.Items.Add(f.FontName)
            Next f
            Me.ComboFontName.Items.Add(LString.FontImport_AddFont)
            Me.ignoreHandlers = False
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtFontImport_ContentChanged()
    End Sub
    ''' <summary>
    ''' Font yukleme
    ''' </summary>
    Sub FontDialog()
        ' Opens the system font dialog, imports the chosen font through
        ' YeniFontimportClass.FontYukle, refills the combo and selects the new entry; any
        ' exception is shown in a message box.
        Try
            Me.Cursor = Cursors.AppStarting

            Dim s As New FontDialog
            If (s.ShowDialog() = DialogResult.OK) Then
                Dim selectedFontName As String = s.Font.Name
                ' The duplicate test uses the plain family name, before any style suffix is
                ' appended.
                If Class1.FontCollections.Contains(selectedFontName) Then
                    MsgBox(LString.FontImport_MyFontImpor_Font_zaten_yüklü_olduğu_görülmüştür)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' A non-regular choice gets the style's text appended after the
                ' FontImport_MyFontImpor_ separator; bold italic, for example, appends "Bold,
                ' Italic".
                If s.Font.Style <> FontStyle.Regular Then
                    selectedFontName = s.Font.Name & LString.FontImport_MyFontImpor_ + s.Font.Style.ToString
                End If

                YeniFontimportClass.FontYukle(selectedFontName, Me.Label4)
                s = Nothing
                Me.ignoreHandlers = True
                FontComboFill()
                ' Picks the entry just before AddFont: with four fonts the combo holds five items
                ' and index 3 is chosen.
                Me.ComboFontName.SelectedIndex = Me.ComboFontName.Items.Count - 2
                Me.ignoreHandlers = False
                MsgBox(selectedFontName & LString.FontImport_yüklendi_Fontunuz_Font_Dizinine & Application.StartupPath + LString.FontImport_kopyalandı)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs on every path except the duplicate exit, which resets the cursor itself.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Font Preview
    ''' </summary>
    Sub FontGoster()
        ' Only invalidates; the drawing happens in FontImport_Paint.
        PicturePreview.Invalidate()
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.textStyles = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds a new style from the current control values under a unique name the user confirms,
    ''' adds it to textStyles and ListBox1, and makes it the shown style.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        Try
            Dim newDescriptionNumber As Integer = 0
            Dim descriptionExists As Boolean = False
            ' Finds the lowest free number: with FontImport_Style plus 1 and plus 2 taken, the
            ' loop stops at 3.
            While Not descriptionExists
                newDescriptionNumber += 1
                If Not textStyles.ContainsKey(LString.FontImport_Style + newDescriptionNumber.ToString) Then
                    descriptionExists = True
                End If
            End While

            descriptionExists = False
            Dim input As String = LString.FontImport_Style + newDescriptionNumber.ToString
            ' Keeps asking until the name is not already a key; the last answer is offered again
            ' as the default.
            Do While Not descriptionExists
                input = InputBox(LString.FontImport_NewInput, LString.FontImport_FontImport_FontImport_Text, input)

                ' InputBox returns an empty string on Cancel, and VB string equality treats that
                ' as equal to vbNullString, so an empty answer ends without adding anything.
                If input = vbNullString Then
                    Exit Sub
                End If

                If Not textStyles.ContainsKey(input) Then
                    descriptionExists = True
                    Exit Do
                End If
            Loop

            ' Only the font name, size, width factor and oblique angle come from the controls. A
            ' value that does not parse throws, and the Catch drops the new style and shows the
            ' error message.
            Dim newTextStyle As New TextStylesInfo
            newTextStyle.FontName = ComboFontName.Text
            newTextStyle.FontSize = CSng(Double.Parse(TextBoxFontsize.Text))
            newTextStyle.widthFactor = Double.Parse(TextBoxWidtFactor.Text)
            newTextStyle.obliqueAngle = Double.Parse(TextBoxObliqueAngle.Text) * Math.PI / 180
            newTextStyle.SetCadFont = FontAl(newTextStyle.FontName)
            newTextStyle.windowsFont = New Font(newTextStyle.FontName, 1, FontStyle.Regular)
            newTextStyle.Name = input

            textStyles.Add(input, newTextStyle)

            ' Suppresses ListBox1's SelectedIndexChanged while the row is added and selected, so
            ' the controls are not reloaded; the shown-style fields are set by hand below.
            ignoreHandlers = True

            ListBox1.Items.Add(input)
            ListBox1.Items.Item(ListBox1.Items.Count - 1).Selected = True

            SelectedStyleNameBeforCangeText = textStyles.Item(input).Name

            SelectedStyleBeforeCangeText = textStyles.Item(SelectedStyleNameBeforCangeText)

            ' The new style already matches the controls, so nothing is unsaved.
            IsCurrentStyleDirty = False

            ButtonApply.Enabled = True

            ' Restores the plain caption, so closing through ButtonCancel does not commit until
            ' Apply or Set Current runs again.
            ButtonCancel.Text = Class1.GetStr(LString.FontImport_Button2_Text)

            ignoreHandlers = False

            newTextStyle = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Swallows the current culture's group separator key, for example the comma under en-US, so
    ''' that character can't be typed into the size box.
    ''' </summary>
    Private Sub ComboBoxHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxFontsize.KeyPress
        Dim sep As String = System.Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator).ToString

        If (e.KeyChar = sep) Then
            e.Handled = True
        End If
    End Sub
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Edits count only when handlers are not suppressed and a style is shown.
        If Not (ignoreHandlers Or SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Writes the controls into the shown style, then rebinds and regenerates text entities so the
    ''' drawing reflects the edited styles.
    ''' </summary>
    Private Sub ButtonApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonApply.Click
        IsCurrentStyleDirty = False

        ButtonApply.Enabled = False

        ' The Apply caption marks that closing through ButtonCancel must commit textStyles to the
        ' document.
        ButtonCancel.Text = Class1.GetStr(LString.FontImport_ButtonApply_Text)
        TextStyleDegisiklikYap(SelectedStyleBeforeCangeText)
        Dim docLayers As Dictionary(Of String, Layers) = Class1.ActiveDoc1.layers
        For Each layer As Layers In docLayers.Values
            For Each eb As IntPtr In layer.CollectionEntities
                ' Each entry of CollectionEntities is a GCHandle pointer; FromIntPtr turns it back
                ' into its Entity.
                Dim gc As GCHandle = GCHandle.FromIntPtr(eb)
                Dim en As Entity = CType(gc.Target, Entity)
                If en.Type = EntityType.Text Then
                    Dim tx As TextObj = CType(en, TextObj)
                    ' Only entities whose style name is a key get the local object; the others
                    ' keep their style but are still regenerated.
                    If Me.textStyles.ContainsKey(tx.TextStyle.Name) Then tx.TextStyle = Me.textStyles(tx.TextStyle.Name)
                    en.regen()
                    en.BBoxupdate()
                End If
                If en.Type = EntityType.MText Then
                    Dim mt As Mtext = CType(en, Mtext)
                    If Me.textStyles.ContainsKey(mt.TextStyle.Name) Then mt.TextStyle = Me.textStyles(mt.TextStyle.Name)
                    en.regen()
                    en.BBoxupdate()
                End If
            Next
        Next
        ' The document-level refresh, regen and bounding box update run once, after all entities
        ' are updated.
        Class1.ActiveDoc1.Refresh(False)
        Class1.ActiveDoc1.regen()
        Class1.ActiveDoc1.BBoxupdate()
    End Sub
    ''' <summary>
    ''' Looks the name up in Class1.FontCollections and returns Nothing when the name is missing or
    ''' the lookup throws.
    ''' </summary>
    Public Function FontAl(fontName As String) As FontConnectionInfo
        Try

            If Class1.FontCollections.Contains(fontName) Then
                Dim fi As FontConnectionInfo = Class1.FontCollections.Item(fontName)
                Return fi
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Draws a fixed sample string in the combo's font, with the checked bold or italic style, as
    ''' filled outlines on a white background.
    ''' </summary>
    Private Sub FontImport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicturePreview.Paint
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then


            ' The four checks cover every bold and italic combination, so pn ends as Regular,
            ' Bold, Italic or both.
            Dim pn As FontStyle = FontStyle.Regular
            If CheckBold.Checked = False And Checkitalic.Checked = False Then
                pn = FontStyle.Regular
            End If
            If CheckBold.Checked = True And Checkitalic.Checked = False Then
                pn = FontStyle.Bold
            End If
            If CheckBold.Checked = False And Checkitalic.Checked = True Then
                pn = FontStyle.Italic
            End If
            If CheckBold.Checked = True And Checkitalic.Checked = True Then
                pn = FontStyle.Bold Or FontStyle.Italic
            End If
            ' Both fonts are 1 mm in size; one supplies the family for the path, the other the
            ' measurement for the starting x.
            Dim selectedFam As Font = New Font(ComboFontName.Text, 1, pn, GraphicsUnit.Millimeter)

            Dim fam As Font = New Font(ComboFontName.Text, 1, pn, GraphicsUnit.Millimeter)
            ' The previous path lives on FontBuilder between paints, so it is disposed before
            ' being replaced.
            If FontBuilder.GlyphPath IsNot Nothing Then FontBuilder.GlyphPath.Dispose()
            FontBuilder.GlyphPath = Nothing

            FontBuilder.GlyphPath = New GraphicsPath()

            ' Glyphs are added at an em size of 30; the origin x is the sample's measured width in
            ' the 1 mm font, and y sits 20 pixels above the box's vertical middle.
            FontBuilder.GlyphPath.AddString("ÖAaZz©ÇçÖö∂÷@#%^&()_-+=:;!>*", selectedFam.FontFamily, CInt(pn), 30, New Point(TextRenderer.MeasureText("ÖAaZz©ÇçÖö∂÷@#%^&()_-+=:;!>*", fam).Width, CInt(PicturePreview.Height / 2 - 20)), StringFormat.GenericTypographic)
            selectedFam.Dispose()
            fam.Dispose()

            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.Clear(Color.White)

            e.Graphics.FillPath(Brushes.Black, FontBuilder.GlyphPath)
        End If
    End Sub

    ''' <summary>
    ''' Removes the shown style from textStyles by its name and rebuilds the rows from what remains.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If (ListBox1.SelectedIndices.Count > 0) Then
            ' The FontImport_NewInput style can't be deleted.
            If SelectedStyleNameBeforCangeText = LString.FontImport_NewInput Then
                Exit Sub
            End If
            Dim removedStyleIndex As Integer = ListBox1.SelectedIndices.Item(0)
            Me.textStyles.Remove(SelectedStyleNameBeforCangeText)
            ListBox1.Items.Clear()
            For Each style As TextStylesInfo In Me.textStyles.Values
                ListBox1.Items.Add(style.Name)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Sets the document's current style right away, unlike other edits, which wait for closing,
    ''' and sets the caption that makes closing commit textStyles.
    ''' </summary>
    Private Sub ButtonSetCurrent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSetCurrent.Click
        If SelectedStyleBeforeCangeText IsNot Nothing Then
            FontBuilder.ActiveDocument.CurrentTextStyleName = SelectedStyleBeforeCangeText.Name
            Label6.Text = SelectedStyleBeforeCangeText.Name
            ButtonApply.Enabled = False
            ButtonCancel.Text = Class1.GetStr(LString.FontImport_ButtonApply_Text)
        End If
    End Sub

    Private Sub ComboBoxHeight_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboFontName.DrawItem


    End Sub


    ''' <summary>
    ''' Runs on every mouse move over the form and selects the first row when none is selected; on
    ''' an empty list the access throws and the Catch ignores it.
    ''' </summary>
    Private Sub ComboBoxHeight_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Try
            If ListBox1.SelectedItems.Count = 0 Then
                ListBox1.Items.Item(0).Selected = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CanvasImgPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicturePreview.Click
    End Sub

    ''' <summary>
    ''' Marks the shown style dirty and enables Apply; the flag and text handlers below use the same
    ''' guard.
    ''' </summary>
    Private Sub TextBoxObliqueAngle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxObliqueAngle.TextChanged
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
        End If
    End Sub

    Private Sub TextBoxWidthfactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxWidtFactor.TextChanged
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxBackwards_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxBackwards.CheckedChanged
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxUpside_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxUpside.CheckedChanged
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The checkbox handlers also return focus to ListBox1 after a change.
    ''' </summary>
    Private Sub CheckUnderline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckUnderline.CheckedChanged
        If Not (Me.ignoreHandlers Or Me.SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            ListBox1.Focus()
        End If
    End Sub

    Private Sub CheckStrikeOut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStrikeOut.CheckedChanged
        If Not (ignoreHandlers Or SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            ListBox1.Focus()
        End If
    End Sub



    Private Sub Checkitalic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Checkitalic.CheckedChanged
        If Not (ignoreHandlers Or SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            ListBox1.Focus()
        End If
    End Sub

    Private Sub CheckBold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBold.CheckedChanged
        If Not (ignoreHandlers Or SelectedStyleBeforeCangeText Is Nothing) Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            ListBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Copies every control value into Stil1 in place; Apply and the save prompt on a row change
    ''' both call it with the shown style.
    ''' </summary>
    Public Sub TextStyleDegisiklikYap(Stil1 As TextStylesInfo)
        Try
            ' The caption goes to plain first and to the Apply text only after every value is
            ' written, so a failed parse leaves the plain caption.
            ButtonApply.Enabled = False
            ButtonCancel.Text = Class1.GetStr(LString.FontImport_Button2_Text)

            Dim selected As TextStylesInfo
            selected = Stil1

            ' Size, width factor and angle go through Double.Parse with the current culture; text
            ' that doesn't parse jumps to the Catch, and fields after the failing one keep their
            ' old values.
            selected.FontSize = CSng(Double.Parse(TextBoxFontsize.Text))
            selected.FontName = ComboFontName.SelectedItem
            selected.SetCadFont = FontAl(CStr(ComboFontName.SelectedItem))
            selected.widthFactor = Double.Parse(TextBoxWidtFactor.Text)
            ' The box holds degrees and the style holds radians: 30 becomes 30 × π / 180 ≈ 0.5236.
            selected.obliqueAngle = Double.Parse(TextBoxObliqueAngle.Text) * Math.PI / 180
            ' Clamps to ±85 degrees, π / 2 × 85 / 90 ≈ 1.4835 radians; an entry of 90 shows as 85
            ' when the style is next loaded.
            If selected.obliqueAngle > Math.PI / 2 * 85 / 90 Then
                selected.obliqueAngle = Math.PI / 2 * 85 / 90
            End If
            If selected.obliqueAngle < -Math.PI / 2 * 85 / 90 Then
                selected.obliqueAngle = -Math.PI / 2 * 85 / 90
            End If
            If CheckBold.Checked = False And Checkitalic.Checked = False Then
                selected.FontStyle = FontStyle.Regular
            End If
            If CheckBold.Checked = True And Checkitalic.Checked = False Then
                selected.FontStyle = FontStyle.Bold
            End If
            If CheckBold.Checked = False And Checkitalic.Checked = True Then
                selected.FontStyle = FontStyle.Italic
            End If
            If CheckBold.Checked = True And Checkitalic.Checked = True Then
                selected.FontStyle = FontStyle.Bold Or FontStyle.Italic
            End If
            If CheckStrikeOut.Checked Then
                selected.isStrikeout = True
            Else
                selected.isStrikeout = False
            End If
            If CheckUnderline.Checked Then
                selected.isUnderline = True
            Else
                selected.isUnderline = False
            End If
            If CheckBoxBackwards.Checked Then
                selected.isBackward = True
            Else
                selected.isBackward = False
            End If
            If CheckBoxUpside.Checked Then
                selected.isUpsideDown = True
            Else
                selected.isUpsideDown = False
            End If
            ' Clears only the local reference; Stil1 keeps the written values.
            selected = Nothing
            IsCurrentStyleDirty = False

            ButtonApply.Enabled = False

            ButtonCancel.Text = Class1.GetStr(LString.FontImport_ButtonApply_Text)
            PicturePreview.Invalidate()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub


    ''' <summary>
    ''' Invalidates the preview on every font change, including ones made by code while handlers are
    ''' suppressed.
    ''' </summary>
    Private Sub ComboBoxHeight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFontName.SelectedIndexChanged

        Me.PicturePreview.Invalidate()

        If Not ignoreHandlers Then

            ' Choosing the trailing AddFont entry starts the import instead of changing the
            ' style's font.
            If ComboFontName.SelectedItem = LString.FontImport_AddFont Then

                FontDialog()
                ' After the import, the style rows are rebuilt from textStyles under suppression.
                ignoreHandlers = True
                If textStyles IsNot Nothing Then
                    Me.ListBox1.Items.Clear()
                    For Each style As TextStylesInfo In Me.textStyles.Values
                        Me.ListBox1.Items.Add(style.Name)
                    Next
                End If
                Me.ignoreHandlers = False

            Else
                IsCurrentStyleDirty = True
                ButtonApply.Enabled = True
                PicturePreview.Invalidate()
                CheckBold.Enabled = True
                Checkitalic.Enabled = True

                ' Single-stroke fonts get no bold or italic, so both boxes are disabled; other
                ' fonts keep them enabled from the lines above.
                If Class1.FontCollections.Contains(ComboFontName.SelectedItem) Then
                    Dim fia As FontConnectionInfo = Class1.FontCollections.Item(ComboFontName.SelectedItem)
                    If fia.isSingleStroke Then
                        CheckBold.Enabled = False
                        Checkitalic.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the pointer enters the font combo and clears the suppression flag.
    ''' </summary>
    Private Sub ComboBoxHeight_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFontName.MouseEnter
        ignoreHandlers = False
    End Sub

    ''' <summary>
    ''' Captures the row's text before an in-place rename.
    ''' </summary>
    Private Sub ListBox1_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListBox1.BeforeLabelEdit
        FontBeforeEdit = ListBox1.SelectedItems.Item(0).Text
    End Sub

    ''' <summary>
    ''' Entering Set Current with no row selected selects the first row, so the button acts on a
    ''' shown style; the Apply handler below does the same.
    ''' </summary>
    Private Sub ComboBoxHeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSetCurrent.Enter
        If ListBox1.SelectedItems.Count = 0 Then
            ListBox1.Items.Item(0).Selected = True
        End If

    End Sub

    Private Sub ButtonOK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonApply.Enter
        If ListBox1.SelectedItems.Count = 0 Then
            ListBox1.Items.Item(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Renames the shown style unless the edit started on the FontImport_NewInput entry, then
    ''' rebuilds every row from textStyles.
    ''' </summary>
    Private Sub ListBox1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListBox1.AfterLabelEdit
        If FontBeforeEdit <> LString.FontImport_NewInput Then
            Dim cmbItmIndx As Integer = ListBox1.SelectedIndices.Item(0)

            Dim ftNm As String = ComboFontName.SelectedItem

            ' e.Label is Nothing when the edit was cancelled or left unchanged, and then the
            ' captured old text stays.
            If Not e.Label Is Nothing Then
                FontBeforeEdit = e.Label
            End If
            ' Renames only when the new name differs, the old key exists and the new key is free;
            ' renaming to a name already in use leaves the dictionary as it was, and the rebuilt
            ' rows show the old name.
            If FontBeforeEdit IsNot Nothing AndAlso SelectedStyleNameBeforCangeText IsNot Nothing AndAlso FontBeforeEdit <> SelectedStyleNameBeforCangeText AndAlso textStyles.ContainsKey(SelectedStyleNameBeforCangeText) AndAlso Not textStyles.ContainsKey(FontBeforeEdit) Then
                SelectedStyleBeforeCangeText.Name = FontBeforeEdit
                ' The key has to change along with Name, so the same object is removed and added
                ' again under the new name.
                textStyles.Remove(SelectedStyleNameBeforCangeText)
                textStyles.Add(FontBeforeEdit, SelectedStyleBeforeCangeText)
                SelectedStyleNameBeforCangeText = FontBeforeEdit
            End If

        End If

        ' Rebuilding from textStyles replaces the list view's own edited label with the names as
        ' stored.
        ListBox1.Items.Clear()

        For Each style As TextStylesInfo In Me.textStyles.Values

            ListBox1.Items.Add(style.Name)

        Next

    End Sub

    ''' <summary>
    ''' Loads the style of the newly selected row into the controls, first offering to save unsaved
    ''' edits of the style shown before.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ignoreHandlers Then
            Exit Sub
        End If

        ' A selection change also fires with nothing selected, between deselect and select; that
        ' call does nothing.
        If ListBox1.SelectedIndices.Count = 0 Then

            Exit Sub
        End If

        ' The row index is mapped to a style by its position in textStyles.Values, which holds
        ' because every fill of ListBox1 follows that order.
        SelectedStyleNameBeforCangeText = textStyles.Values.ElementAtOrDefault(ListBox1.SelectedIndices.Item(0)).Name

        If SelectedStyleBeforeCangeText IsNot Nothing Then
            ' The controls still hold the old style's values here, so saving writes those values
            ' into the old style before they are replaced.
            If (SelectedStyleBeforeCangeText.Name <> SelectedStyleNameBeforCangeText And IsCurrentStyleDirty) Then
                If System.Windows.Forms.MessageBox.Show(LString.FontImport_Category_Change_Apply_Message, LString.FontImport_FontImport_FontImport_Text, System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                    'Save
                    TextStyleDegisiklikYap(SelectedStyleBeforeCangeText)


                End If
            End If
        End If

        ' Declining the prompt drops the edits, which were never written into the style.
        IsCurrentStyleDirty = False

        SelectedStyleBeforeCangeText = textStyles.Item(SelectedStyleNameBeforCangeText)
        ' The FontImport_NewInput row can't be renamed in place.
        If ListBox1.SelectedItems.Item(0).Text = LString.FontImport_NewInput Then
            ListBox1.LabelEdit = False
        Else
            ListBox1.LabelEdit = True
        End If


        PicturePreview.Invalidate()

        ' Everything until the flag is cleared sets controls from the style and must not count as
        ' an edit.
        ignoreHandlers = True
        ComboFontName.SelectedItem = SelectedStyleBeforeCangeText.FontName

        CheckBold.Checked = False
        Checkitalic.Checked = False
        ' Only exact Bold, Italic or Bold plus Italic values tick boxes; any other value leaves
        ' both clear.
        If SelectedStyleBeforeCangeText.FontStyle <> FontStyle.Regular Then
            If SelectedStyleBeforeCangeText.FontStyle = FontStyle.Bold Then
                CheckBold.Checked = True
            End If
            If SelectedStyleBeforeCangeText.FontStyle = FontStyle.Italic Then
                Checkitalic.Checked = True
            End If
            If SelectedStyleBeforeCangeText.FontStyle = (FontStyle.Bold Or FontStyle.Italic) Then
                CheckBold.Checked = True
                Checkitalic.Checked = True
            End If
        End If


        TextBoxFontsize.Text = SelectedStyleBeforeCangeText.FontSize

        TextBoxWidtFactor.Text = SelectedStyleBeforeCangeText.widthFactor

        ' Radians back to degrees: 0.5236 shows as about 30.
        TextBoxObliqueAngle.Text = SelectedStyleBeforeCangeText.obliqueAngle * 180 / Math.PI

        CheckStrikeOut.Checked = False
        CheckUnderline.Checked = False
        CheckBoxBackwards.Checked = False
        CheckBoxUpside.Checked = False
        If SelectedStyleBeforeCangeText.isStrikeout Then
            CheckStrikeOut.Checked = True
        End If
        If SelectedStyleBeforeCangeText.isUnderline Then
            CheckUnderline.Checked = True
        End If
        If SelectedStyleBeforeCangeText.isBackward Then
            CheckBoxBackwards.Checked = True
        End If
        If SelectedStyleBeforeCangeText.isUpsideDown Then
            CheckBoxUpside.Checked = True

        End If

        CheckBold.Enabled = True
        Checkitalic.Enabled = True

        ' Bold and italic stay disabled when the style's font name equals FontImport_NewInput.
        If SelectedStyleBeforeCangeText.FontName = LString.FontImport_NewInput Then
            CheckBold.Enabled = False
            Checkitalic.Enabled = False
        End If

        ignoreHandlers = False

        ButtonSetCurrent.Enabled = True
        ButtonDelete.Enabled = True
        ' Delete is disabled for the FontImport_NewInput style, as in ButtonDelete_Click.
        If SelectedStyleBeforeCangeText.Name = LString.FontImport_NewInput Then
            ButtonDelete.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Commits only when the caption holds the Apply text, which Apply, Set Current or a saved edit
    ''' sets; otherwise textStyles is discarded. Any exception still closes the form.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Try
            If ButtonCancel.Text = Class1.GetStr(LString.FontImport_ButtonApply_Text) Then
                ' The current style name changes only when currentStyleNameAfterChange is a key of
                ' textStyles.
                If Me.textStyles.ContainsKey(currentStyleNameAfterChange) Then

                    FontBuilder.ActiveDocument.CurrentTextStyleName = currentStyleNameAfterChange

                End If

                ' The document gets the local dictionary object itself, with its renames and
                ' deletions.
                FontBuilder.ActiveDocument.TextStyles = Me.textStyles
            End If

            Me.textStyles = Nothing

            Me.Close()
        Catch ex As Exception
            Me.Close()

        End Try
    End Sub

    Private Sub PicturePreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicturePreview.Click
        PicturePreview.Invalidate()
    End Sub

    Private LabelBoldCounter As Integer

    ''' <summary>
    ''' Draws the default background and text, plus a gray rectangle inset by one pixel on each side
    ''' of the selected row.
    ''' </summary>
    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ListBox1.DrawItem
        e.DrawBackground()
        Dim s As ListViewItem = ListBox1.Items(LabelBoldCounter)

        If e.Item.Selected Then
            e.Graphics.DrawRectangle(Pens.Gray, New Rectangle(e.Item.Bounds.X + 1, e.Item.Bounds.Y + 1, e.Item.Bounds.Width - 2, e.Item.Bounds.Height - 2))
        End If

        e.DrawText()
    End Sub

    ''' <summary>
    ''' Size changes mark the style dirty and redraw the preview; this handler and the two size
    ''' handlers below check only ignoreHandlers, not whether a style is shown.
    ''' </summary>
    Private Sub TextBoxFontsize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxFontsize.SelectedIndexChanged
        If Not ignoreHandlers Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            PicturePreview.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Once the form is shown, it stops staying above other windows.
    ''' </summary>
    Private Sub FontImport_Load_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        TopMost = False

    End Sub

    Private Sub ComboBoxHeight_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxFontsize.SelectedValueChanged
        If Not ignoreHandlers Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            PicturePreview.Invalidate()

        End If
    End Sub

    Private Sub TextBoxFontsize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxFontsize.TextChanged
        If Not ignoreHandlers Then
            IsCurrentStyleDirty = True
            ButtonApply.Enabled = True
            PicturePreview.Invalidate()

        End If
    End Sub

End Class
End Namespace
