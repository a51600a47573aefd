' Builds a J-factor record from one or two palette entries picked in two owner-drawn combo boxes,
' and attaches it to the selected polylines of the active document. Each time the form is
' activated, it collects the qualifying polylines into PaletteLoader.PolyLines, and OkButton_Click
' then rewrites their records. j_prop_isle loads a stored record back into the controls. The four
' radio buttons set secili_fay_renk_index, which chooses both the parameter column that is summed
' into the total and the column drawn bold in the lists. Every item position is offset by one
' leading blank item that FormJ_Load adds, and the draw handlers and index lookups depend on that
' offset.
Imports App.Drawing

Namespace galneza
Public Class FormJ

    ''' <summary>
    ''' Selected parameter column, from 0 to 3, set by the Low, Medium, Advanced and Commercial
    ''' radios. It indexes each entry's Parameters for the total, picks the bold column when
    ''' drawing, and is stored as jfaktoru_gelismislik.
    ''' </summary>
    Private secili_fay_renk_index As Integer = 0
    ''' <summary>
    ''' Bold copy of the form font, built once and shared by both draw handlers to mark the column
    ''' of secili_fay_renk_index.
    ''' </summary>
    Private secili_fay_renk_bold As New Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Bold)


    'methods programmatically

    Public Sub New()

        ' Bu çağrı Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra başlangıç bildirimlerinizi ekleyiniz.
    End Sub

    'methods manual

    Private Sub FormJ_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Held True while the dialog is open and set back to False in FormJ_Closing.
        ObjLib.ActiveDocumentHost.iletken_J_renk_goster = True

        ' Owner drawing sends every item through the DrawItem handlers, so the text of the items
        ' themselves is never shown.
        Me.LeftComboBox.DrawMode = DrawMode.OwnerDrawFixed
        Me.LeftComboBox.DropDownHeight = 200
        Me.RightComboBox.DrawMode = DrawMode.OwnerDrawFixed
        Me.RightComboBox.DropDownHeight = 200

        ' Position 0 is a blank item meaning no entry. Each later position n stands for
        ' PaletteLoader.Entries(n - 1), which is why every lookup in this form adds or subtracts
        ' one.
        Me.LeftComboBox.Items.Add(App2.AttributeKeys.BlankText())
        Me.RightComboBox.Items.Add(App2.AttributeKeys.BlankText())

        ' One placeholder per palette entry keeps the item count at Entries.Count + 1; what gets
        ' drawn comes from Entries, not from these items.
        For Each iletken As PaletteLoader.PaletteEntry In PaletteLoader.Entries

            Me.LeftComboBox.Items.Add(App2.AttributeKeys.BlankText())
            Me.RightComboBox.Items.Add(App2.AttributeKeys.BlankText())

        Next

        ' The same three late-bound document calls also end both paths of OkButton_Click; only the
        ' first takes an argument, False.
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod1(), CallType.Method, False)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod2(), CallType.Method)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod3(), CallType.Method)

    End Sub
    ''' <summary>
    ''' A double-sided record uses the left entry for both halves, so the right selector is hidden
    ''' and OkButton_Click ignores its selection while this box is checked.
    ''' </summary>
    Private Sub DoubleSidedCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DoubleSidedCheckBox.CheckedChanged

        If DoubleSidedCheckBox.Checked = True Then

            Me.RightLabel.Visible = False
            Me.RightComboBox.Visible = False

        Else
            Me.RightLabel.Visible = True
            Me.RightComboBox.Visible = True
        End If

    End Sub
    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs every time the form gains focus, so the target list is rebuilt from the current
    ''' selection instead of being kept from an earlier activation.
    ''' </summary>
    Private Sub FormJ_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        PaletteLoader.PolyLines.Clear()
        ' Reaches the document's layer list through three chained late-bound property reads whose
        ' names come from App2.AttributeKeys.
        For Each layer As Object In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentProperty(), CallType.Get), App2.AttributeKeys.LayersProperty(), CallType.Get), App2.AttributeKeys.LayerListProperty(), CallType.Get)

            ' A layer is searched only when its first check property is true and its second and
            ' third are false. The non-short-circuit And reads all three properties for every
            ' layer.
            If CallByName(layer, App2.AttributeKeys.LayerCheckProperty1(), CallType.Get) And CallByName(layer, App2.AttributeKeys.LayerCheckProperty2(), CallType.Get) = False And CallByName(layer, App2.AttributeKeys.LayerCheckProperty3(), CallType.Get) = False Then

                ' The layer hands out entities as IntPtr handles; GCHandle.FromIntPtr turns each
                ' back into the managed Entity it refers to.
                For Each handlePtr As IntPtr In CallByName(layer, App2.AttributeKeys.LayerEntitiesProperty(), CallType.Get)

                    Dim handle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(handlePtr)
                    Dim obj As ObjLib.Entity = handle.Target

                    ' Only selected polylines whose TypeAlt is iletken are gathered; other
                    ' entities on the layer are skipped.
                    If obj.Selected AndAlso obj.Type = ObjLib.EntityType.otPolyLine AndAlso obj.TypeAlt = EntityType.iletken Then

                        Dim polyline As ObjLib.PolyLineObj
                        polyline = obj

                        ' A polyline without a J-factor record gets an empty one here, so the
                        ' ContainsKey checks in OkButton_Click hold for every collected polyline.
                        If Not polyline.Attributes.ContainsKey(App2.AttributeKeys.JFactorAttributeKey()) Then

                            Dim zemin_jB As New ObjLib.AttributeStructureShort
                            zemin_jB.Name = App2.AttributeKeys.JFactorAttributeKey()
                            zemin_jB.DefaultValue = New ObjLib.EdsHatBagliBilgi
                            polyline.Attributes.Item(App2.AttributeKeys.JFactorAttributeKey()) = zemin_jB

                        End If

                        PaletteLoader.PolyLines.Add(polyline)

                    End If

                Next

            End If

        Next

        ' OK stays disabled unless at least one polyline was collected.
        OkButton.Enabled = False
        If PaletteLoader.PolyLines.Count > 0 Then
            OkButton.Enabled = True
        End If

    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click

        ' If neither box has a selection (SelectedIndex -1 on both), the records are cleared
        ' instead of set. Picking the blank item gives index 0, which takes the main path below
        ' instead.
        If LeftComboBox.SelectedIndex < 0 And RightComboBox.SelectedIndex < 0 Then
            'yoksa bile yine J - faktoru silinsin

            For Each fay As ObjLib.PolyLineObj In PaletteLoader.PolyLines

                Dim JBilgileri As ObjLib.EdsHatBagliBilgi

                If fay.Attributes.ContainsKey(App2.AttributeKeys.JFactorAttributeKey()) Then

                    ' The stored value is read before the entry is removed, then reset field by
                    ' field and stored again under the same key in a new AttributeStructureShort.
                    JBilgileri = fay.Attributes.Item(App2.AttributeKeys.JFactorAttributeKey()).DefaultValue

                    fay.Attributes.Remove(App2.AttributeKeys.JFactorAttributeKey())

                    'J - yoksa burada sifirlansin
                    JBilgileri.jfaktoru_cift = False
                    JBilgileri.jfaktoru_sol = App2.AttributeKeys.BlankText()
                    JBilgileri.jfaktoru_sag = App2.AttributeKeys.BlankText()
                    JBilgileri.jfaktoru_gelismislik = 0
                    JBilgileri.jfaktoru_toplam = 0.0

                    Dim zemin_jB As New ObjLib.AttributeStructureShort
                    zemin_jB.Name = App2.AttributeKeys.JFactorAttributeKey()
                    zemin_jB.DefaultValue = JBilgileri
                    fay.Attributes.Item(App2.AttributeKeys.JFactorAttributeKey()) = zemin_jB

                End If

            Next

            CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod1(), CallType.Method, False)
            CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod2(), CallType.Method)
            CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod3(), CallType.Method)

            Exit Sub

        End If

        'ETAP - iletkenden gelen parametreleri yadda tut
        Dim sol_etap_iletken As PaletteLoader.PaletteEntry
        Dim sag_etap_iletken As PaletteLoader.PaletteEntry
        Dim sol As String = App2.AttributeKeys.BlankText()
        Dim sag As String = App2.AttributeKeys.BlankText()
        Dim renk As ObjLib.Vector

        ' Index 0 is the blank item, so sol stays BlankText; index n picks Entries(n - 1), for
        ' example index 3 gives Entries(2).
        If LeftComboBox.SelectedIndex > -1 Then

            If LeftComboBox.SelectedIndex > 0 Then

                sol_etap_iletken = PaletteLoader.Entries(LeftComboBox.SelectedIndex - 1)
                sol = sol_etap_iletken.Name

            End If

        End If

        ' The right selection is read only for single-sided records; when double-sided, sag stays
        ' BlankText.
        If RightComboBox.SelectedIndex > -1 AndAlso DoubleSidedCheckBox.Checked = False Then

            If RightComboBox.SelectedIndex > 0 Then

                sag_etap_iletken = PaletteLoader.Entries(RightComboBox.SelectedIndex - 1)
                sag = sag_etap_iletken.Name

            End If

        End If

        Dim toplam As Double = 0

        For Each iletken As PaletteLoader.PaletteEntry In PaletteLoader.Entries

            ' deger is this entry's value in the selected column, and each side adds half of it. A
            ' single-sided pair with left value 4 and right value 6 gives 2 + 3 = 5, while a
            ' double-sided pick of value 4 adds the left half twice, 2 + 2 = 4. Matching is by
            ' Name, so every entry sharing the chosen name adds its own half.
            Dim deger As Double = iletken.Parameters(secili_fay_renk_index)

            ' The Parameters test decides whether a left entry was picked, since sol_etap_iletken
            ' is assigned only when the left index is above 0.
            If sol_etap_iletken.Parameters IsNot Nothing Then

                If iletken.Name = sol Then

                    toplam += deger * 0.5

                    ' The colour comes from the left match only; with no left entry, renk keeps
                    ' its default value.
                    renk = iletken.Color

                    If DoubleSidedCheckBox.Checked = True Then

                        toplam += deger * 0.5

                    End If

                End If

            End If

            If sag_etap_iletken.Parameters IsNot Nothing Then

                If iletken.Name = sag Then

                    toplam += deger * 0.5

                End If

            End If

        Next

        'setting the user fields with etap
        For Each fay As ObjLib.PolyLineObj In PaletteLoader.PolyLines

            ' Every polyline collected in FormJ_Activated gets an identical, freshly built record
            ' that replaces whatever it held.
            If fay.Attributes.ContainsKey(App2.AttributeKeys.JFactorAttributeKey()) Then

                Dim JfaktoruPoly As New ObjLib.EdsHatBagliBilgi
                JfaktoruPoly.jfaktoru_cift = DoubleSidedCheckBox.Checked
                JfaktoruPoly.jfaktoru_sol = sol
                JfaktoruPoly.jfaktoru_sag = sag
                ' The stored column index is what j_prop_isle later uses to check the matching
                ' radio button.
                JfaktoruPoly.jfaktoru_gelismislik = secili_fay_renk_index
                JfaktoruPoly.jfaktoru_toplam = toplam
                JfaktoruPoly.jrenk = renk

                Dim zemin_jFaktoru As New ObjLib.AttributeStructureShort
                zemin_jFaktoru.Name = App2.AttributeKeys.JFactorAttributeKey()
                zemin_jFaktoru.DefaultValue = JfaktoruPoly
                fay.Attributes.Item(App2.AttributeKeys.JFactorAttributeKey()) = zemin_jFaktoru

            End If

        Next

        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod1(), CallType.Method, False)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod2(), CallType.Method)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.DocumentMethod3(), CallType.Method)

    End Sub

    Private Sub FormJ_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Clears the host flag raised in FormJ_Load.
        ObjLib.ActiveDocumentHost.iletken_J_renk_goster = False

    End Sub

    ''' <summary>
    ''' Loads a polyline's stored J-factor record into the controls. Both boxes are first reset to
    ''' the blank item, which needs the items added in FormJ_Load; without them, setting index 0
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub j_prop_isle(ByVal poly As ObjLib.PolyLineObj)

        'clear all selections
        LeftComboBox.SelectedIndex = 0
        RightComboBox.SelectedIndex = 0

        If poly.Attributes.ContainsKey(App2.AttributeKeys.JFactorAttributeKey()) = True Then

            'uf degerlerini doldur, combobox degerlerini reload yap, klasik
            Dim JfaktoruPoly As ObjLib.EdsHatBagliBilgi = poly.Attributes.Item(App2.AttributeKeys.JFactorAttributeKey()).DefaultValue
            DoubleSidedCheckBox.Checked = JfaktoruPoly.jfaktoru_cift
            LeftComboBox.Text = JfaktoruPoly.jfaktoru_sol
            RightComboBox.Text = JfaktoruPoly.jfaktoru_sag
            ' Checking a radio fires its CheckedChanged handler, which updates
            ' secili_fay_renk_index and redraws both lists. A stored value outside 0 to 3 leaves
            ' the radios unchanged.
            If JfaktoruPoly.jfaktoru_gelismislik = 0 Then
                LowRadio.Checked = True
            ElseIf JfaktoruPoly.jfaktoru_gelismislik = 1 Then
                MediumRadio.Checked = True
            ElseIf JfaktoruPoly.jfaktoru_gelismislik = 2 Then
                AdvancedRadio.Checked = True
            ElseIf JfaktoruPoly.jfaktoru_gelismislik = 3 Then
                CommercialRadio.Checked = True
            End If

            ' count is the entry's position in Entries, and the item position is one more because
            ' of the leading blank. A stored name that matches no entry leaves the box on the
            ' blank item.
            Dim count As Integer = 0
            For Each iletken As PaletteLoader.PaletteEntry In PaletteLoader.Entries
                If iletken.Name = JfaktoruPoly.jfaktoru_sol Then
                    LeftComboBox.SelectedIndex = count + 1
                    LeftComboBox.Invalidate()
                    Exit For
                End If
                count += 1
            Next
            count = 0
            For Each iletken As PaletteLoader.PaletteEntry In PaletteLoader.Entries
                If iletken.Name = JfaktoruPoly.jfaktoru_sag Then
                    RightComboBox.SelectedIndex = count + 1
                    RightComboBox.Invalidate()
                    Exit For
                End If
                count += 1
            Next

        End If

    End Sub
    ''' <summary>
    ''' Item -1 (no item) and item 0 (the blank) get only a cleared background. Every other item
    ''' draws a colour swatch, its name and four parameter columns.
    ''' </summary>
    Private Sub LeftComboBox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles LeftComboBox.DrawItem

        e.DrawBackground()

        Dim indexListe As Integer = e.Index

        If indexListe >= 1 Then 'bos seferi gec

            indexListe = e.Index - 1

            Dim iletken As PaletteLoader.PaletteEntry = PaletteLoader.Entries(indexListe)

            ' Colour components are scaled from the range 0 to 1 up to 0 to 255, for example 0.5
            ' gives CInt(127.5) = 128. Color.FromArgb throws ArgumentException for any result
            ' outside 0 to 255.
            Dim brush1 As New SolidBrush(Color.FromArgb(CInt(iletken.Color.X * 255), CInt(iletken.Color.Y * 255), CInt(iletken.Color.Z * 255)))
            e.Graphics.FillRectangle(brush1, e.Bounds.X + 1, e.Bounds.Y + 1, 10, 10)
            brush1.Dispose()
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 10, 10)

            'category
            e.Graphics.DrawString(iletken.Name, Me.Font, System.Drawing.Brushes.Black, e.Bounds.X + 13, e.Bounds.Y + 1)

            Dim bold_a, bold_r, bold_y, bold_tp As Font
            bold_a = Me.Font
            bold_r = Me.Font
            bold_y = Me.Font
            bold_tp = Me.Font

            Select Case secili_fay_renk_index

                Case 0
                    bold_a = secili_fay_renk_bold
                Case 1
                    bold_r = secili_fay_renk_bold
                Case 2
                    bold_y = secili_fay_renk_bold
                Case 3
                    bold_tp = secili_fay_renk_bold
            End Select

            ' Columns start at Bounds.X + 203 and sit 30 pixels apart; the one matching
            ' secili_fay_renk_index is drawn with the bold font.
            e.Graphics.DrawString(CStr(iletken.Parameters(0)), bold_a, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 50, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(1)), bold_r, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 80, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(2)), bold_y, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 110, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(3)), bold_tp, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 140, e.Bounds.Y + 1)

            ' The focus rectangle is drawn unless the item state asks for none.
            If (e.State And DrawItemState.NoFocusRect) = 0 Then
                e.DrawFocusRectangle()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Same drawing as LeftComboBox_DrawItem for the right selector, so a layout change must be
    ''' made in both handlers to keep the lists alike.
    ''' </summary>
    Private Sub RightComboBox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles RightComboBox.DrawItem

        e.DrawBackground()

        Dim indexListe As Integer = e.Index

        If indexListe >= 1 Then 'bos seferi gec

            indexListe = e.Index - 1

            Dim iletken As PaletteLoader.PaletteEntry = PaletteLoader.Entries(indexListe)

            Dim brush1 As New SolidBrush(Color.FromArgb(CInt(iletken.Color.X * 255), CInt(iletken.Color.Y * 255), CInt(iletken.Color.Z * 255)))
            e.Graphics.FillRectangle(brush1, e.Bounds.X + 1, e.Bounds.Y + 1, 10, 10)
            brush1.Dispose()
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 10, 10)

            'category
            e.Graphics.DrawString(iletken.Name, Me.Font, System.Drawing.Brushes.Black, e.Bounds.X + 13, e.Bounds.Y + 1)

            Dim bold_a, bold_r, bold_y, bold_tp As Font
            bold_a = Me.Font
            bold_r = Me.Font
            bold_y = Me.Font
            bold_tp = Me.Font

            Select Case secili_fay_renk_index

                Case 0
                    bold_a = secili_fay_renk_bold
                Case 1
                    bold_r = secili_fay_renk_bold
                Case 2
                    bold_y = secili_fay_renk_bold
                Case 3
                    bold_tp = secili_fay_renk_bold
            End Select

            e.Graphics.DrawString(CStr(iletken.Parameters(0)), bold_a, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 50, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(1)), bold_r, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 80, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(2)), bold_y, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 110, e.Bounds.Y + 1)
            e.Graphics.DrawString(CStr(iletken.Parameters(3)), bold_tp, System.Drawing.Brushes.Black, e.Bounds.X + 13 + 140 + 140, e.Bounds.Y + 1)

            If (e.State And DrawItemState.NoFocusRect) = 0 Then
                e.DrawFocusRectangle()
            End If

        End If

    End Sub

    Private Sub FormJ_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged

    End Sub
    ''' <summary>
    ''' Acts only when this button becomes checked, so the handler fired for the button being
    ''' unchecked does nothing. Invalidating both lists makes the bold column follow the new index.
    ''' </summary>
    Private Sub MediumRadio_CheckedChanged(sender As Object, e As EventArgs) Handles MediumRadio.CheckedChanged
        If MediumRadio.Checked = True Then

            secili_fay_renk_index = 1
            LeftComboBox.Invalidate()
            RightComboBox.Invalidate()

        End If
    End Sub
    ''' <summary>
    ''' Column 0; like the other radio handlers, it updates the index and redraws both lists.
    ''' </summary>
    Private Sub LowRadio_CheckedChanged(sender As Object, e As EventArgs) Handles LowRadio.CheckedChanged
        If LowRadio.Checked = True Then

            secili_fay_renk_index = 0
            LeftComboBox.Invalidate()
            RightComboBox.Invalidate()

        End If
    End Sub
    ''' <summary>
    ''' Column 2, with the same update and redraw as the other radio handlers.
    ''' </summary>
    Private Sub AdvancedRadio_CheckedChanged(sender As Object, e As EventArgs) Handles AdvancedRadio.CheckedChanged
        If AdvancedRadio.Checked = True Then

            secili_fay_renk_index = 2
            LeftComboBox.Invalidate()
            RightComboBox.Invalidate()

        End If
    End Sub
    ''' <summary>
    ''' Column 3, with the same update and redraw as the other radio handlers.
    ''' </summary>
    Private Sub CommercialRadio_CheckedChanged(sender As Object, e As EventArgs) Handles CommercialRadio.CheckedChanged
        If CommercialRadio.Checked = True Then

            secili_fay_renk_index = 3
            LeftComboBox.Invalidate()
            RightComboBox.Invalidate()

        End If
    End Sub


End Class
End Namespace
