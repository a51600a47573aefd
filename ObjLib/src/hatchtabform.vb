''' <summary>
''' Hatch tab toolbar where the user picks a hatch pattern name from the Resimler image list, or a
''' picture from Desenler1, along with an angle and a scale, and writes the choice into ActiveDoc1.
''' Every change ends in hatchupdate. That method either sends DoMatchHatch when HatchSecimID is
''' set, or copies the angle and pattern name into the shared TaslakHatch draft and has the document
''' rebuild and redraw it. The shared _islemyap flag gates hatchupdate and the pattern combo
''' handler: mouse-enter handlers and the popup open it, and mouse-leave, the toolstrip's MouseEnter
''' and popup focus loss close it. Because of this flag, list fills done by code, such as those in
''' imageListGuncelle on Load, do not redraw the drawing.
''' </summary>
Public Class HatchTabForm

    ''' <summary>
    ''' When this is Nothing and HatchSecimID is 0, hatchupdate only leaves the new settings on
    ''' ActiveDoc1 and draws nothing.
    ''' </summary>
    Public Shared TaslakHatch As Hatch                                              'Tekrar kullanılacak Hatch obje
    Public Shared HatchRegionsPrev As Collection                                    'Tekrar kullanılacak HatchRegions nesnesi
    Public Shared HatchSegmentsPrev As Collection                                   'Tekrar kullanılacak HatchSegments nesnesi

    ''' <summary>
    ''' A new borderless form is put here on each popup click, and the popup's Click and LostFocus
    ''' handlers close whichever form this field holds at that moment.
    ''' </summary>
    Dim popHatch As Form = Nothing                                                  'Popup Hatch List için kullanılacak Form objesi
    ''' <summary>
    ''' Gate for hatchupdate and the combo's SelectedIndexChanged. True means the change comes from
    ''' the user pointing at a control, so the draft should be redrawn.
    ''' </summary>
    Public Shared _islemyap As Boolean

    Sub New()

        ' Bu çağrı Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Resim listesinden istenen resimlerin seçilmesini sağlar.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub imageListGuncelle()
        'ListView içindeki ImageListe resimlerini yükler.
        If Not ActiveDoc1 Is Nothing Then
            ' In image mode this check is skipped, so the lists are always rebuilt from Desenler1.
            If ActiveDoc1.IsPattern = False Then
                ' More than five names, the first of them a pattern name, is taken to mean the lists
                ' are already filled. Only the current pattern is reselected, and the method returns
                ' without reloading, even when no item matches.
                If ToolHatchHatchPattern.Items.Count > 5 AndAlso ActiveMainform1.Resimler.Images.ContainsKey(CStr(ToolHatchHatchPattern.Items(0))) Then
                    Dim i As Integer
                    For i = 0 To ToolHatchListView1.Items.Count - 1
                        If ToolHatchListView1.Items(i).Text = ActiveDoc1.PatternName Then
                            ToolHatchListView1.Items(i).Selected = True
                            ToolHatchListView1.Items(i).EnsureVisible()
                            ToolHatchListView1.FocusedItem = ToolHatchListView1.Items(i)
                            Exit Sub
                        End If
                    Next
                    Exit Sub
                End If
            End If

            ' Resimler feeds the pattern list and Desenler1 the picture list, each for both small
            ' and large icon views.
            Dim img1 As ImageList = ActiveMainform1.Resimler
            Dim img2 As ImageList = ActiveMainform1.Desenler1
            ToolHatchListView1.SmallImageList = img1
            ToolHatchListViewPicture.SmallImageList = img2
            ToolHatchListView1.LargeImageList = img1
            ToolHatchListViewPicture.LargeImageList = img2
            ToolHatchListView1.Items.Clear()
            ToolHatchListViewPicture.Items.Clear()
            ToolHatchListView1.TileSize = New Size(5, 5)

            'ImageList Resimlerin Listviewe eklenmesi yapıldı.
            Dim x As Integer = 0
            ' x counts up with each key, so an item's image index is the position of its key in
            ' Keys.
            For Each key As String In img1.Images.Keys
                Dim i = New ListViewItem(key, x)
                x = x + 1
                ToolHatchListView1.Items.Add(i)
                i = Nothing
            Next
            x = 0
            For Each key As String In img2.Images.Keys
                Dim i = New ListViewItem(key, x)
                x = x + 1
                ToolHatchListViewPicture.Items.Add(i)
                i = Nothing
            Next
            'Hatch Türü Güncelleniyor.
            ToolHatchHatchPattern.Items.Clear()
            ' The combo gets the same names as the list in use: pattern names in pattern mode,
            ' picture names in image mode.
            If ActiveDoc1.IsPattern = False Then
                For Each Str As String In ActiveMainform1.Resimler.Images.Keys
                    ToolHatchHatchPattern.Items.Add(Str)
                Next
            Else
                For Each Str As String In img2.Images.Keys
                    ToolHatchHatchPattern.Items.Add(Str)
                Next
            End If

            ' Selecting the first name raises the combo's SelectedIndexChanged, which changes
            ' PatternName only while _islemyap is True, so a fill made without the pointer on a
            ' control leaves the document as it was.
            ToolHatchHatchPattern.SelectedIndex = 0

            'Resim aşağısı gradient renklendir.
            Dim bmp As New Bitmap(Screen.PrimaryScreen.Bounds.Width, ToolHatchToolStrip.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim r As New Rectangle(0, 0, Screen.PrimaryScreen.Bounds.Width, Me.Height)
            Dim gr As New Drawing2D.LinearGradientBrush(r, Color.FromArgb(80, 80, 80), Color.FromArgb(70, 70, 70), Drawing2D.LinearGradientMode.Vertical)

            Dim g As Graphics = Drawing.Graphics.FromImage(bmp)
            g.FillRectangle(gr, r)
            g.Dispose()
            gr.Dispose()
            bmp.Dispose()
        End If

    End Sub

    Private Sub ToolHatchButtonPick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchButtonPick.Click
        'Hatch Listeden Seç işlemi yapılıyor.
        pickButton()
    End Sub

    ''' <summary>
    ''' Unlike hatchupdate, this ignores _islemyap and always sends the message.
    ''' </summary>
    Sub pickButton()
        ' Empty or non-numeric angle or scale text leaves the stored value. A scale of 0 becomes 1,
        ' so "0" is sent as 1. All values are set before the message is sent.
        ActiveDoc1.PatternName = ToolHatchHatchPattern.Text
        Dim deger As Double
        If Double.TryParse(ToolHatchHatchAngle.Text, deger) Then ActiveDoc1.HatchAngle = deger
        If Double.TryParse(ToolHatchHatchScale.Text, deger) Then ActiveDoc1.HatchScale = deger
        If ActiveDoc1.HatchScale = 0 Then
            ActiveDoc1.HatchScale = 1
        End If
        ActiveDoc1.SendMessage(Msg.HatchSelectedPickFromList)
    End Sub

    Private Sub ToolHatchButtonPick_Click2(ByVal sender As Object, ByVal e As System.EventArgs)
        'Hatch Listeden select işlemi yapılıyor.
        ActiveDoc1.SelectSelected()
    End Sub

    ''' <summary>
    ''' Stores the picture name in both Class1.activeImage and PatternName, then mirrors it in the
    ''' combo. When the selection becomes empty, SelectedItems(0) throws and the empty Catch ends
    ''' the handler, so PatternName keeps the last name until an event arrives with an item
    ''' selected.
    ''' </summary>
    Private Sub ToolHatchListViewPicture_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchListViewPicture.SelectedIndexChanged
        Try
            Class1.activeImage = ToolHatchListViewPicture.SelectedItems(0).Text
            ActiveDoc1.PatternName = ToolHatchListViewPicture.SelectedItems(0).Text

            If _islemyap Then hatchupdate()
            ToolHatchHatchPattern.Text = ActiveDoc1.PatternName
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same path as the picture list, without setting Class1.activeImage.
    ''' </summary>
    Private Sub ToolHatchListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchListView1.SelectedIndexChanged
        Try
            ActiveDoc1.PatternName = ToolHatchListView1.SelectedItems(0).Text

            If _islemyap Then hatchupdate()
            ToolHatchHatchPattern.Text = ActiveDoc1.PatternName
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolHatchHatchAngle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchHatchAngle.SelectedIndexChanged
        If ActiveDoc1 Is Nothing Then Exit Sub
        ' Val reads the leading number with a dot as decimal mark: "30.5" gives 30.5, "45°" gives
        ' 45, and empty or non-numeric text gives 0.
        ActiveDoc1.HatchAngle = Val(ToolHatchHatchAngle.Text)
        If _islemyap Then hatchupdate()
    End Sub

    ''' <summary>
    ''' With HatchSecimID nonzero, the settings go to the document by message and the draft is not
    ''' touched. Otherwise the draft takes the document's angle and pattern name (its scale is not
    ''' copied here), is rebuilt, reselected and redrawn. Because the gate is checked inside,
    ''' callers may call it without checking _islemyap themselves.
    ''' </summary>
    Sub hatchupdate()
        If _islemyap Then

            If HatchSecimID <> 0 Then
                ActiveDoc1.SendMessage(Msg.DoMatchHatch)
                Exit Sub
            End If
            If Not TaslakHatch Is Nothing Then
                TaslakHatch.HatchAngle = ActiveDoc1.HatchAngle
                TaslakHatch.PatternName = ActiveDoc1.PatternName
                ActiveDoc1.HatchRebuild()
                ActiveDoc1.SelectByPosition(False)
                ActiveDoc1.DrawLines()
                ActiveDoc1.Draw()
            End If

        End If
    End Sub
    Private Sub ToolHatchHatchScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchHatchScale.SelectedIndexChanged
        If ActiveDoc1 Is Nothing Then Exit Sub
        If _islemyap = False Then
            Exit Sub
        End If

        ' Double.Parse uses the current culture. A zero is stored as 1 and the box is rewritten to
        ' "1", which raises TextChanged and stores 1 again before hatchupdate runs.
        ActiveDoc1.HatchScale = Double.Parse(ToolHatchHatchScale.Text)
        If ActiveDoc1.HatchScale = 0 Then
            ActiveDoc1.HatchScale = 1
            ToolHatchHatchScale.Text = CStr(1)
        End If
        hatchupdate()
    End Sub
    ''' <summary>
    ''' Opens a popup that lists copies of whichever list is shown: the picture list when
    ''' ToolHatchListViewPicture is visible, otherwise the pattern list. The gate is opened here and
    ''' stays open until the popup loses focus.
    ''' </summary>
    Private Sub ToolHatchListPopUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchButtonAdditional.Click
        'PopUpListBox tıkladığında gerçekleşecek event'ları tutar.
        Dim popUp As New ListView
        Dim real As ToolStripComboBox = ToolHatchHatchPattern
        _islemyap = True
        If Not ToolHatchListViewPicture.Visible Then
            popHatch = New Form
            popHatch.FormBorderStyle = FormBorderStyle.None
            popHatch.Size = New Size(ToolHatchListView1.Bounds.Width, 400)
            popHatch.StartPosition = FormStartPosition.Manual
            ' The pattern popup opens 97 pixels below the tab's top, and the picture popup opens 8
            ' pixels below the tab's bottom edge.
            popHatch.Location = New Point(ToolHatchListView1.Bounds.Left + 4, TabHatch.Bounds.Top + 97)
            popUp.View = View.LargeIcon
            popUp.LargeImageList = CType(ActiveMainform1.Resimler, ImageList)
            popUp.TileSize = New Size(20, 20)
            popUp.ForeColor = Color.White
            For Each item As ListViewItem In ToolHatchListView1.Items
                Dim copyItem As ListViewItem = CType(item.Clone(), ListViewItem)
                For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                    copyItem.SubItems.Add(New ListViewItem.ListViewSubItem(copyItem, subItem.Text, subItem.ForeColor, subItem.BackColor, subItem.Font))
                Next
                popUp.Items.Add(copyItem)
            Next
        Else
            popHatch = New Form
            popHatch.FormBorderStyle = FormBorderStyle.None
            popHatch.Size = New Size(ToolHatchListViewPicture.Bounds.Width, 400)
            popHatch.StartPosition = FormStartPosition.Manual
            popHatch.Location = New Point(ToolHatchListViewPicture.Bounds.Left + 4, TabHatch.Bounds.Top + TabHatch.Bounds.Height + 8)
            popUp.View = View.LargeIcon
            popUp.LargeImageList = CType(ActiveMainform1.Desenler1, ImageList)
            For Each item As ListViewItem In ToolHatchListViewPicture.Items
                Dim copyItem As ListViewItem = CType(item.Clone(), ListViewItem)
                For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                    copyItem.SubItems.Add(New ListViewItem.ListViewSubItem(copyItem, subItem.Text, subItem.ForeColor, subItem.BackColor, subItem.Font))
                Next
                popUp.Items.Add(copyItem)
            Next
        End If
        ' A pick writes the name into the combo through real and then reads the combo text back
        ' into PatternName. An event with nothing selected is ignored.
        AddHandler popUp.SelectedIndexChanged,
            Sub(obj As Object, args As EventArgs)
                If popUp.SelectedItems.Count = 0 Then Return
                real.Text = popUp.SelectedItems(0).Text
                ActiveDoc1.PatternName = ToolHatchHatchPattern.Text
            End Sub
        AddHandler popUp.Click,
            Sub(obj As Object, args As EventArgs)
                popHatch.Close()
            End Sub

        ' Closing the gate here means later list changes made by code do not redraw the draft.
        AddHandler popUp.LostFocus,
            Sub(obj As Object, args As EventArgs)
                popHatch.Close()
                _islemyap = False
            End Sub
        popUp.Dock = DockStyle.Fill
        popHatch.Controls.Add(popUp)
        popHatch.Show(ActiveMainform1)
        ' Focusing the list lets LostFocus fire once the user clicks elsewhere.
        popUp.Focus()
    End Sub

    ''' <summary>
    ''' Only stores the scale and redraws nothing. Unlike pickButton and the SelectedIndexChanged
    ''' path, a typed 0 is stored as it is.
    ''' </summary>
    Private Sub ToolHatchHatchScale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchHatchScale.TextChanged
        If _islemyap = False Then Exit Sub
        ' Empty text is skipped, for example while the box is being cleared.
        If ToolHatchHatchScale.Text <> "" Then
            If Not ActiveDoc1 Is Nothing Then
                ' Commas become dots before parsing with the invariant culture; text that does not
                ' parse is skipped.
                Dim deger As Double
                If Double.TryParse(Replace(ToolHatchHatchScale.Text, ",", "."), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, deger) Then ActiveDoc1.HatchScale = deger
            End If
        End If
    End Sub
    ''' <summary>
    ''' Swaps the pattern list and the angle and scale fields for the picture list, and widens the
    ''' separator margin to 145 pixels.
    ''' </summary>
    Private Sub ToolHatchButtonAdditional_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolHatchListView1.Visible = False

        ToolHatchLabelScale.Visible = False
        ToolHatchLabelAngel.Visible = False
        ToolHatchHatchAngle.Visible = False
        ToolHatchHatchScale.Visible = False
        ToolHatchSeparator4.Margin = New Padding(145, 0, 0, 0)

        ToolHatchListViewPicture.Location = New Point(325, 3)
        ToolHatchListViewPicture.Visible = True
    End Sub
    ''' <summary>
    ''' Undoes ToolHatchButtonAdditional_Click: shows the pattern list and fields again, restores
    ''' the 5-pixel margin and hides the picture list.
    ''' </summary>
    Private Sub ToolHatchListBoxPrimA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolHatchListView1.Visible = True
        ToolHatchLabelScale.Visible = True
        ToolHatchLabelAngel.Visible = True
        ToolHatchHatchAngle.Visible = True
        ToolHatchHatchScale.Visible = True
        ToolHatchSeparator4.Margin = New Padding(5, 0, 0, 0)
        ToolHatchListViewPicture.Visible = False

    End Sub
    Private Sub ToolStripHatch_DockLocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The tab is removed before ExitHatch is sent, and AllContoursSelected is cleared after
    ''' sending it.
    ''' </summary>
    Private Sub ToolStripButtonHatchClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonClose.Click
        HatchTabPageRemove(TabHatch)
        ActiveDoc1.SendMessage(Msg.ExitHatch)

        ActiveDoc1.AllContoursSelected = 0

    End Sub
    ''' <summary>
    ''' Looks up each caption by key through GetStr. Load calls this before the lists are filled.
    ''' </summary>
    Sub LanguageSettings()
        ToolHatchButtonPick.Text = GetStr("seç")
        ToolHatchLabelAngel.Text = GetStr("açı")
        ToolHatchLabelScale.Text = GetStr("ölçek")
        ToolStripButtonClose.Text = GetStr("kapat")
    End Sub
    ''' <summary>
    ''' Stores the chosen name, then lets hatchupdate redraw the draft or send DoMatchHatch.
    ''' </summary>
    Private Sub ToolHatchHatchPattern_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchHatchPattern.SelectedIndexChanged
        If _islemyap = False Then Exit Sub
        If Not ActiveDoc1 Is Nothing Then
            ActiveDoc1.PatternName = ToolHatchHatchPattern.Text
            hatchupdate()
        End If
    End Sub
    Private Sub ToolStripButtonHatchClose_Click2(ByVal sender As Object, ByVal e As EventArgs)
        ActiveDoc1.SendMessage(Msg.Hatch_Pattern)
    End Sub
    Private Sub ToolHatchHatchAngle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolHatchHatchAngle.MouseEnter
        _islemyap = True
    End Sub

    ''' <summary>
    ''' Enter always stores the angle. The draft is updated and the key swallowed only while the
    ''' gate is open; otherwise the Enter key reaches the control.
    ''' </summary>
    Private Sub ToolHatchHatchAngle_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolHatchHatchAngle.KeyDown
        If e.KeyCode = Keys.Enter Then
            ActiveDoc1.HatchAngle = Val(ToolHatchHatchAngle.Text)
            If _islemyap Then
                hatchupdate()
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    Private Sub ToolHatchHatchScale_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolHatchHatchScale.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The comma is replaced because Val stops at it: "1,5" would give 1, while "1.5" gives
            ' 1.5. On this path a zero is not turned into 1.
            ActiveDoc1.HatchScale = Val(Replace(ToolHatchHatchScale.Text, ",", "."))
            If _islemyap Then
                hatchupdate()
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the pattern view, then refills it. The refill keeps the lists and only reselects
    ''' when imageListGuncelle finds them already loaded.
    ''' </summary>
    Private Sub pattern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolHatchListView1.Visible = True
        ToolHatchLabelScale.Visible = True
        ToolHatchLabelAngel.Visible = True
        ToolHatchHatchAngle.Visible = True
        ToolHatchHatchScale.Visible = True
        ToolHatchSeparator4.Margin = New Padding(5, 0, 0, 0)
        ToolHatchListViewPicture.Visible = False

        'İmageList'in içini doldurur.
        imageListGuncelle()
    End Sub
    ''' <summary>
    ''' Reloads only when ActiveDoc1.Desenler1 holds images: Class1.OpenImages runs first, then
    ''' imageListGuncelle, which always rebuilds in image mode, and PatternName takes the combo's
    ''' first picture name. The picture list then takes the pattern list's place and size even when
    ''' nothing was reloaded.
    ''' </summary>
    Sub radioimagelistguncelle()
        'ListView içindeki ImageListe resimlerini yükler.
        If ActiveDoc1.Desenler1.Images.Count > 0 Then
            Class1.OpenImages()
            imageListGuncelle()
            ActiveDoc1.PatternName = ToolHatchHatchPattern.Text
        End If

        ToolHatchListView1.Visible = False
        ToolHatchListViewPicture.Location = ToolHatchListView1.Location
        ToolHatchListViewPicture.Size = ToolHatchListView1.Size
        ToolHatchListViewPicture.Visible = True


    End Sub
    ''' <summary>
    ''' After image mode the combo holds picture names, and the first of them is not a key in
    ''' Resimler unless a picture shares a pattern's name. In that case imageListGuncelle rebuilds
    ''' the pattern lists; otherwise it only reselects PatternName.
    ''' </summary>
    Sub radiopatternguncelle()
        'ToolHatchListView1 içindeki ImageListe resimlerini yükler.

        ToolHatchListView1.Visible = True
        ToolHatchLabelScale.Visible = True
        ToolHatchLabelAngel.Visible = True
        ToolHatchHatchAngle.Visible = True
        ToolHatchHatchScale.Visible = True
        ToolHatchSeparator4.Margin = New Padding(5, 0, 0, 0)
        ToolHatchListViewPicture.Visible = False

        imageListGuncelle()

    End Sub

    'HatchTabForm'da Radio Button ile Hatch Türü İmage Hatch'e çevrilmesi sağlanıyor.
    Private Sub ToolHatchButtonListPattern_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' IsPattern is set before the refresh because imageListGuncelle reads it to choose which
        ' names the combo gets.
        If Not ActiveDoc1 Is Nothing Then
            ActiveDoc1.IsPattern = False
            radiopatternguncelle()
            If _islemyap Then hatchupdate()
        End If
    End Sub
    ''' <summary>
    ''' Image mode: IsPattern is set first so the refill loads picture names.
    ''' </summary>
    Private Sub ToolHatchButtonListImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ActiveDoc1 Is Nothing Then
            ActiveDoc1.IsPattern = True
            radioimagelistguncelle()
            If _islemyap Then hatchupdate()
        End If
    End Sub
    ''' <summary>
    ''' Entering and leaving a list, the pick button or the combo opens and closes the gate. The
    ''' angle and scale boxes only open it on entry.
    ''' </summary>
    Private Sub ToolHatchListView1_MouseEnter(sender As Object, e As EventArgs) Handles ToolHatchListView1.MouseEnter
        _islemyap = True
    End Sub

    Private Sub ToolHatchListView1_MouseLeave(sender As Object, e As EventArgs) Handles ToolHatchListView1.MouseLeave
        _islemyap = False
    End Sub

    Private Sub ToolHatchButtonPick_MouseEnter(sender As Object, e As EventArgs) Handles ToolHatchButtonPick.MouseEnter
        _islemyap = True
    End Sub

    Private Sub ToolHatchButtonPick_MouseLeave(sender As Object, e As EventArgs) Handles ToolHatchButtonPick.MouseLeave
        _islemyap = False
    End Sub

    Private Sub ToolHatchHatchPattern_MouseEnter(sender As Object, e As EventArgs)
        _islemyap = True
    End Sub

    Private Sub ToolHatchHatchPattern_MouseLeave(sender As Object, e As EventArgs) Handles ToolHatchHatchPattern.MouseLeave
        _islemyap = False
    End Sub

    Private Sub ToolHatchHatchScale_MouseEnter(sender As Object, e As EventArgs) Handles ToolHatchHatchScale.MouseEnter
        _islemyap = True
    End Sub

    Private Sub ToolHatchHatchPattern_MouseEnter_2(sender As Object, e As EventArgs) Handles ToolHatchHatchPattern.MouseEnter
        _islemyap = True
    End Sub

    Private Sub ToolHatchListViewPicture_MouseEnter(sender As Object, e As EventArgs) Handles ToolHatchListViewPicture.MouseEnter
        _islemyap = True
    End Sub

    Private Sub ToolHatchListViewPicture_MouseLeave(sender As Object, e As EventArgs) Handles ToolHatchListViewPicture.MouseLeave
        _islemyap = False
    End Sub

    Private Sub HatchTabForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LanguageSettings()
        imageListGuncelle()
    End Sub

    ''' <summary>
    ''' Entering the bare toolstrip closes the gate. This also covers moving off the angle and scale
    ''' boxes, which have no MouseLeave handler.
    ''' </summary>
    Private Sub ToolHatchToolStrip_MouseEnter(sender As Object, e As EventArgs) Handles ToolHatchToolStrip.MouseEnter
        _islemyap = False
    End Sub
End Class
