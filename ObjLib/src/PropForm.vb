''' <summary>
''' Shows drawing entities in a property grid and writes edited values back into them. A tool-strip
''' combo box narrows a multi-selection: propDropDownChane keeps the entities in
''' PropertyGridObjeArray whose Type matches the chosen entry and shows them through
''' selectedObjects. Before the first filter it stores the unfiltered array in tanimlar, so that
''' choosing entry 0 can restore it. When a grid value changes, OnPropertyGridChanged maps the grid
''' label to an attribute key, updates that attribute on the entity, and regenerates and redraws the
''' active document. showEngelProp fills the grid with custom items and records the polyline in
''' CustomObject_selected, which then becomes the target of edits.
''' </summary>
Public Class PropForm

    Public objectDropDown As ToolStripComboBox
    ''' <summary>
    ''' Backing field for selectedObject. Its setter also clears tanimlar.
    ''' </summary>
    Private _selectedObject As Object
    ''' <summary>
    ''' Holds the array last given to the grid through selectedObjects, so it can hold a filtered
    ''' subset rather than the full selection.
    ''' </summary>
    Private _selectedObjects() As Object
    Public FormGraphics As Graphics
    ''' <summary>
    ''' The pool the type filter searches. Only elements that are Entity instances can be picked
    ''' from it.
    ''' </summary>
    Public PropertyGridObjeArray() As Object
    Private arrays As Object
    Private arrays2() As Object
    ''' <summary>
    ''' Holds the unfiltered selection that entry 0 of the combo box restores. It is filled from
    ''' _selectedObjects on the first filter pass and cleared by the selectedObject setter.
    ''' </summary>
    Private tanimlar() As Object
    ''' <summary>
    ''' True once a filter has been applied. The selectedObjects setter resets it, so it must be set
    ''' again after each filtered assignment.
    ''' </summary>
    Private filtreli As Boolean

    Sub New()
        InitializeComponent()
        ' The object-type picker on the grid's tool strip; propDropDownChane filters the grid by it.
        objectDropDown = New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        formPropGrid.ToolStrip.Items.Add(objectDropDown)
        AddHandler objectDropDown.SelectedIndexChanged, AddressOf propDropDownChane
    End Sub

    ''' <summary>
    ''' ReDim (0) leaves one-element arrays that hold Nothing, not Nothing itself.
    ''' PropertyGridObjeArray therefore stays non-Nothing, and the filter loop meets a single
    ''' Nothing element, which it skips.
    ''' </summary>
    Public Sub clearSelection()
        ReDim _selectedObjects(0)
        ReDim PropertyGridObjeArray(0)
        ReDim arrays2(0)
        ReDim tanimlar(0)
    End Sub

    Private Sub Form_OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.DoubleBuffered = True
        ' Seeds tanimlar with whatever PropertyGridObjeArray holds when the form loads.
        tanimlar = PropertyGridObjeArray
        formPropGrid.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Expands the item labelled "Özellikler" and, below it, the children labelled "Parça
    ''' Bilgileri" or "Metraj". It returns without change when no grid item is selected.
    ''' </summary>
    Public Sub PropertyRootShow()
        Dim lastItem As GridItem = formPropGrid.SelectedGridItem
        If lastItem Is Nothing Then
            Return
        End If

        ' Climbs to the root so the search covers the whole tree, whichever row happens to be
        ' selected.
        While lastItem.Parent IsNot Nothing
            lastItem = lastItem.Parent
        End While


        For Each gi As GridItem In lastItem.GridItems
            If gi.Label = "Özellikler" Then

                gi.Expanded = True 'This expands the root
                For Each gi2 As GridItem In gi.GridItems
                    If gi2.Label = "Parça Bilgileri" Or gi2.Label = "Metraj" Then
                        gi2.Expanded = True
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

    Public degisiklikYapma As Boolean
    ''' <summary>
    ''' When degisiklikYapma is set, one call only clears it and returns. ComboBoxGuncelle sets it
    ''' before the next index change.
    ''' </summary>
    Public Sub propDropDownChane(sender As Object, e As EventArgs)
        ' Any exception ends the handler silently. Changes made before the failing step stay in
        ' place.
        Try
            If degisiklikYapma = True Then
                degisiklikYapma = False
                Exit Sub
            End If
            ' The sender is read late-bound. Entry 0 restores tanimlar when it is held, and
            ' otherwise re-assigns the current _selectedObjects.
            If sender.SelectedIndex = 0 And PropertyGridObjeArray IsNot Nothing Then
                If tanimlar Is Nothing Then
                    selectedObjects = _selectedObjects
                    tanimlar = Nothing
                Else
                    selectedObjects = tanimlar
                End If
                formPropGrid.Invalidate()
                Exit Sub
            ElseIf sender.selectedIndex > 0 Then

                degisiklikYapma = False
                Dim selectedText As Object = sender.selectedIndex

                ' When no name matches, index stays 0, so only entities whose Type equals 0 are
                ' picked. Each test compares against one exact string, so at most one assignment
                ' takes effect.
                Dim index As Integer = 0
                If sender.SelectedItem.Equals("Nokta") Then
                    index = 44
                End If
                If sender.SelectedItem.Equals("Çizgi") Then
                    index = 4
                End If
                If sender.SelectedItem.Equals("Daire") Then
                    index = 41
                End If
                If sender.SelectedItem.Equals("Elips") Then
                    index = 42
                End If
                If sender.SelectedItem.Equals("Text") Then
                    index = 19
                End If
                If sender.SelectedItem.Equals("Pattern") Then
                    index = 190
                End If
                If sender.SelectedItem.Equals("Arc") Then
                    index = 191
                End If
                If sender.SelectedItem.Equals("Pin") Then
                    index = 192
                End If
                If sender.SelectedItem.Equals("Renders") Then
                    index = 193
                End If
                If sender.SelectedItem.Equals("CustomObject") Then
                    index = 45
                End If
                If sender.SelectedItem.Equals("Dimension") Then
                    index = 10
                End If
                If sender.SelectedItem.Equals("PictureObj") Then
                    index = 40
                End If
                If sender.SelectedItem.Equals("Blok") Then
                    index = 9
                End If
                If sender.SelectedItem.Equals("Geometry") Then
                    index = 18
                End If
                If sender.SelectedItem.Equals("Block") Then
                    index = 1
                End If
                If sender.SelectedItem.Equals("Spline") Then
                    index = 13
                End If
                If sender.SelectedItem.Equals("Solid") Then
                    index = 2
                End If
                If sender.SelectedItem.Equals("PolyLine") Then
                    index = 3
                End If
                If sender.SelectedItem.Equals("Leader") Then
                    index = 14
                End If
                If sender.SelectedItem.Equals("Region") Then
                    index = 7
                End If
                Dim secilenVarMi As Integer = 0
                ReDim arrays2(0)
                ' Elements that are Nothing or not an Entity are skipped.
                For Each obj As Object In PropertyGridObjeArray
                    Dim ent As Entity = TryCast(obj, Entity)
                    If ent IsNot Nothing AndAlso ent.Type = index Then
                        ' The array grows by one slot per match. On the first match, ReDim
                        ' Preserve arrays2(0) stores at slot 0 and the counter becomes 1. On the
                        ' second, arrays2(1) is added.
                        ReDim Preserve arrays2(secilenVarMi)
                        arrays2(secilenVarMi) = ent
                        secilenVarMi += 1
                    End If
                Next
            End If

            ' The unfiltered set is saved only on the first filter pass. On later passes
            ' _selectedObjects already holds a filtered array, and copying it would lose the
            ' original selection.
            If Not filtreli Then tanimlar = _selectedObjects
            selectedObjects = arrays2
            ' This must follow the assignment above, because the selectedObjects setter sets
            ' filtreli back to False.
            filtreli = True
            formPropGrid.SuspendLayout()
            formPropGrid.Invalidate()
            formPropGrid.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Widens the combo box to the form width minus 80. AutoSize is turned off so the width is
    ''' kept. The Nothing check covers Resize events raised before the constructor creates the combo
    ''' box.
    ''' </summary>
    Private Sub OnDockPanelLayoutChange(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Try
            If objectDropDown IsNot Nothing Then
                objectDropDown.AutoSize = False
                objectDropDown.Width = Me.Width - 80
                formPropGrid.Invalidate()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Property selectedObject() As Object
        Get
            Return _selectedObject
        End Get
        Set(ByVal value As Object)
            ' Clearing tanimlar means a later entry-0 selection falls back to _selectedObjects
            ' instead of an older saved set.
            _selectedObject = value
            tanimlar = Nothing

            formPropGrid.SelectedObject = value
            formPropGrid.Invalidate()
            If formPropGrid.SelectedObject IsNot Nothing Then

                Dim tip As Type = formPropGrid.SelectedObject.GetType()

                Dim leyar As Type = formPropGrid.SelectedObject.GetType()
            End If
        End Set
    End Property

    Public Property selectedObjects() As Object()
        Get
            Return _selectedObjects
        End Get
        Set(ByVal value() As Object)
            ' Resets the filter flag, loads the grid, then expands the known categories through
            ' PropertyRootShow.
            Try
                filtreli = False
                _selectedObjects = value
                formPropGrid.SelectedObjects = value
                Dim root As GridItem = formPropGrid.SelectedGridItem
                If root IsNot Nothing Then
                    If root.GridItems IsNot Nothing Then
                        ' The inner Try keeps a failure in the category loop from skipping the
                        ' Invalidate and PropertyRootShow calls that follow.
                        Try
                            For Each gi As Object In root.GridItems

                                If gi.PropertyDescriptor.Category = "Parça Bilgileri" Or gi.PropertyDescriptor.Category = "Metraj" Then
                                    gi.PropertyDescriptor.ShouldSerializeValue = True
                                End If

                            Next
                        Catch ex As Exception
                        End Try
                    End If
                End If
                formPropGrid.Invalidate()
                PropertyRootShow()
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Replaces the list with the single entry SecType and selects it. The flag is raised before
    ''' the list changes, so propDropDownChane skips one selection-change event instead of restoring
    ''' a selection.
    ''' </summary>
    Sub ComboBoxGuncelle(SecType As String)
        degisiklikYapma = True
        objectDropDown.Items.Clear()
        objectDropDown.Items.Add(SecType)
        objectDropDown.SelectedIndex = 0
    End Sub

    'Degiştirildiğinde Gerçekleşen Olay
    Private Sub OnPropertyGridChanged(ByVal sender As Object, ByVal e As PropertyValueChangedEventArgs) Handles formPropGrid.PropertyValueChanged
        Try


            'Seçili Olanlar
            If Class1.PropertyForm.selectedObjects IsNot Nothing AndAlso Class1.PropertyForm.selectedObjects.Count > 0 And Class1.PropertyForm.CustomObject_selected Is Nothing Then

            End If

            Dim ent As Entity = Nothing
            ' Source priority is the custom object, then the first object shown in the grid,
            ' then selectedObject. With several objects selected, only index 0 is written back.
            If Class1.PropertyForm.CustomObject_selected IsNot Nothing Then

                ent = Class1.PropertyForm.CustomObject_selected
            Else
                If formPropGrid.SelectedObjects.Length > 0 Then
                    ' This is an implicit conversion from Object. If the first grid object is not
                    ' an Entity, it throws, and the Catch shows the message.
                    ent = formPropGrid.SelectedObjects(0)
                ElseIf formPropGrid.SelectedObject IsNot Nothing Then
                    ent = Class1.PropertyForm.selectedObject
                End If
            End If

            ' With no source entity the handler returns before the document redraw at its end.
            If ent Is Nothing Then Exit Sub
            Select Case ent.Type

                ' Solid entities get no write-back but still reach the document redraw.
                Case EntityType.Solid

                Case EntityType.Insert
                    Dim bi As BlockInsert = CType(ent, BlockInsert)
                    If bi.Attributes IsNot Nothing Then
                        If bi.Attributes.Count > 0 Then
                            ' The key defaults to the grid label. The Select only renames labels
                            ' whose attribute name differs, for example "Seçili Renk" becomes
                            ' "Seçi Renk". "Büyüklük Değiştirsin" sets ShowLabel and keeps the
                            ' label as the key.
                            Dim attKey As String = e.ChangedItem.Label
                            Select Case e.ChangedItem.Label
                                Case "Büyüklük Değiştirsin"
                                    bi.ShowLabel = e.ChangedItem.Value
                                Case "Etiket"
                                    attKey = "Etiketler"
                                Case "Kesit Blok Tipi"
                                    attKey = "KesitTipi"
                                Case "Renk"
                                    attKey = "Renk"
                                Case "Semboller"
                                    attKey = "Semboller"
                                Case "Hesap Tipi"
                                    attKey = "Hesap Tipi"
                                Case "Seçili Renk"
                                    attKey = "Seçi Renk"
                                Case "Kesit Blok Ölçeği"
                                    attKey = "Kesit Blok Ölçeği"
                            End Select
                            For i = 0 To bi.Attributes.Count - 1
                                Dim att As AttributeStructureShort = bi.Attributes.Values(i)
                                If bi.Attributes.Values(i).Name = attKey Then
                                    ' Captures the old calculation type before the overwrite so a
                                    ' real change can be detected. For other keys it is Nothing.
                                    Dim eskiDeger = If(attKey = "Hesap Tipi", CType(att.DefaultValue, HesaplaTipi), Nothing)

                                    att.DefaultValue = e.ChangedItem.Value
                                    ' Removing the entry and adding it again under attKey replaces
                                    ' the stored attribute with the updated copy.
                                    bi.Attributes.Remove(attKey)
                                    bi.Attributes.Add(attKey, att)

                                    ' Block swapping applies only to blocks whose name contains
                                    ' Eklenti_kesitTipi. BlokIsmi strips the three suffixes to get
                                    ' the base name, and one suffix is added back: Mevcut gives
                                    ' malzeme, MalzemeMontaj or Montaj give montaj, and Demontaj
                                    ' or DemontajdanMontaj give demontaj. Other values keep the
                                    ' current block. A failed lookup is swallowed, and the
                                    ' attribute stays updated.
                                    If bi.blok1.Name.Contains(BlockInsert.Eklenti_kesitTipi) = True Then
                                        Dim BlokIsmi = bi.blok1.Name.Replace(BlockInsert.Eklenti_montaj, "").Replace(BlockInsert.Eklenti_malzeme, "").Replace(BlockInsert.Eklenti_demontaj, "")

                                        Try
                                            If attKey = "Hesap Tipi" Then
                                                If eskiDeger <> e.ChangedItem.Value Then
                                                    Dim yeniDeger = e.ChangedItem.Value
                                                    If yeniDeger = HesaplaTipi.Mevcut Then
                                                        bi.blok1 = Class1.ActiveDoc1.Blocks.Item(BlokIsmi & BlockInsert.Eklenti_malzeme)
                                                    ElseIf yeniDeger = HesaplaTipi.MalzemeMontaj OrElse yeniDeger = HesaplaTipi.Montaj Then
                                                        bi.blok1 = Class1.ActiveDoc1.Blocks.Item(BlokIsmi & BlockInsert.Eklenti_montaj)
                                                    ElseIf yeniDeger = HesaplaTipi.Demontaj OrElse yeniDeger = HesaplaTipi.DemontajdanMontaj Then
                                                        bi.blok1 = Class1.ActiveDoc1.Blocks.Item(BlokIsmi & BlockInsert.Eklenti_demontaj)
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    bi.regen()
                                    ' Returning here skips the document-wide Invalidate, Regen and
                                    ' Refresh at the end of the handler. Only the insert itself is
                                    ' regenerated.
                                    Exit Sub
                                End If
                            Next
                            ' Reached only when no attribute name matched attKey.
                            bi.regen()
                        End If
                    End If
                Case EntityType.PolyLine
                    Select Case ent.TypeAlt
                        Case EntityType.iletken
                            Dim pl2 As PolyLineObj = CType(ent, PolyLineObj)
                            If pl2.Attributes IsNot Nothing Then
                                If pl2.Attributes.Count > 0 Then
                                    ' Several labels share one key. "Kesit Blok Tipi" and "Çizgi
                                    ' Kalınlığı" both write "Kalınlık", and "Seçili Renk" writes
                                    ' "Renk".
                                    Dim attKey As String = e.ChangedItem.Label
                                    Select Case e.ChangedItem.Label
                                        Case "Parça Uzunluğu Göster"
                                            pl2.ShowLabel = e.ChangedItem.Value
                                        Case "Kesit Blok Tipi"
                                            attKey = "Kalınlık"
                                        Case "Renk"
                                            attKey = "Renk"
                                        Case "Seçili Renk"
                                            attKey = "Renk"
                                        Case "Çizgi Kalınlığı"
                                            attKey = "Kalınlık"
                                        Case "Etiket Kaydır"
                                            attKey = "Etiket Kaydır"
                                            ' Besides the attribute, the value is copied into
                                            ' Etiket.
                                            pl2.Etiket = e.ChangedItem.Value
                                        Case "Kesit Blok Ölçeği"
                                            attKey = "Kesit Blok Ölçeği"
                                        Case "Hesap Tipi"
                                            attKey = "Hesap Tipi"
                                    End Select
                                    For i = 0 To pl2.Attributes.Count - 1
                                        Dim att As AttributeStructureShort = pl2.Attributes.Values(i)
                                        If pl2.Attributes.Values(i).Name = attKey Then
                                            att.DefaultValue = e.ChangedItem.Value
                                            pl2.Attributes.Remove(attKey)
                                            pl2.Attributes.Add(attKey, att)
                                            pl2.regen()
                                            Invalidate()
                                            Exit For

                                        End If
                                    Next

                                    ' Runs whether or not an attribute matched, and the document
                                    ' is then redrawn below.
                                    pl2.regen()
                                End If

                            End If
                        ' Covers polylines whose TypeAlt is above 299, which are the ones
                        ' showEngelProp lays out. Field 0 of Etiket holds Tip and field 1 holds
                        ' Uzunluk. "Diğer" changes nothing. An Etiket with fewer than two fields
                        ' throws here, and the Catch shows the message.
                        Case Is > 299
                            Dim eng As PolyLineObj = CType(ent, PolyLineObj)
                            Dim etiketMetin As String()
                            etiketMetin = eng.Etiket.Split("|")
                            Select Case e.ChangedItem.Label
                                Case "Tip"
                                    etiketMetin(0) = e.ChangedItem.Value

                                Case "Uzunluk"
                                    etiketMetin(1) = e.ChangedItem.Value

                                Case "Diğer"
                            End Select

                            ' The label is rebuilt with a "|" between fields. For example, the
                            ' fields A, 3 and 0 give "A|3|0".
                            eng.Etiket = ""
                            For i = 0 To etiketMetin.Count - 1
                                eng.Etiket += etiketMetin(i) & If(i < etiketMetin.Count - 1, "|", "")
                            Next
                    End Select

            End Select

            Class1.ActiveDoc1.Invalidate(False)
            Class1.ActiveDoc1.Regen()
            Class1.ActiveDoc1.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Set by showEngelProp. While it is non-Nothing, OnPropertyGridChanged edits this entity
    ''' instead of the grid selection. This class never clears it.
    ''' </summary>
    Public CustomObject_selected As Entity

    ''' <summary>
    ''' Writes edits back to CustomObject_selected by direct key lookup. Its label-to-key mapping
    ''' differs from OnPropertyGridChanged: for polylines, "Sembol Rengi" maps to "Kalınlık", and
    ''' for inserts it maps to "KesitTipi". It calls PropGridisle instead of redrawing the document,
    ''' and it swallows exceptions silently.
    ''' </summary>
    Private Sub OnPropertyGridChanged2(ByVal sender As Object, ByVal e As PropertyValueChangedEventArgs)
        Try
            If CustomObject_selected IsNot Nothing Then
                Dim ent As Entity = CustomObject_selected
                Select Case ent.Type

                    Case EntityType.PolyLine
                        Dim eng As PolyLineObj = CType(ent, PolyLineObj)

                        If eng.Attributes IsNot Nothing Then
                            If eng.Attributes.Count > 0 Then
                                Dim attKey As String = e.ChangedItem.Label
                                Select Case e.ChangedItem.Label
                                    Case "Seçili Renk"
                                        attKey = "Seçi Renk"
                                    Case "Renk"
                                        attKey = "Renk"
                                    Case "Kesit Blok Tipi"
                                        attKey = "Kesit Blok Tipi"
                                    Case "Çizgi Kalınlığı", "Sembol Rengi"
                                        attKey = "Kalınlık"
                                    Case "Etiket Kaydır"
                                        attKey = "Etiket Kaydır"
                                End Select
                                ' A label with no matching key leaves the attributes untouched.
                                If eng.Attributes.Keys.Contains(attKey) Then
                                    Dim att As AttributeStructureShort = eng.Attributes.Item(attKey)
                                    att.DefaultValue = e.ChangedItem.Value
                                    eng.Attributes(attKey) = att
                                    If attKey = "Etiket Kaydır" Then
                                        eng.Etiket = e.ChangedItem.Value
                                    End If
                                    eng.PropGridisle()
                                End If
                            End If

                        End If
                        ' ShowLabel is applied even when the polyline has no attributes.
                        If e.ChangedItem.Label = "Parça Uzunluğu Göster" Then
                            eng.ShowLabel = e.ChangedItem.Value
                        End If
                    Case EntityType.Insert
                        Dim biklmn As BlockInsert = CType(ent, BlockInsert)
                        If biklmn.Attributes IsNot Nothing Then
                            If biklmn.Attributes.Count > 0 Then
                                Dim attKey As String = e.ChangedItem.Label
                                Select Case e.ChangedItem.Label
                                    Case "Seçili Renk"
                                        attKey = "Seçi Renk"
                                    Case "Renk"
                                        attKey = "Renk"
                                    Case "Semboller"
                                        attKey = "Semboller"
                                    Case "Sembol Rengi"
                                        attKey = "KesitTipi"

                                End Select
                                If biklmn.Attributes.Keys.Contains(attKey) Then
                                    Dim att As AttributeStructureShort = biklmn.Attributes.Item(attKey)
                                    att.DefaultValue = e.ChangedItem.Value
                                    biklmn.Attributes(attKey) = att
                                    biklmn.PropGridisle()
                                End If
                            End If

                        End If

                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears the grid and adds Tip, Açıklama, Uzunluk and Çevre items in the "Etiket" category,
    ''' taken from the pipe-separated Etiket and from defaultvalue.
    ''' </summary>
    Public Sub showEngelProp(PolyLineObj As PolyLineObj, defaultvalue As String)
        With formPropGrid
            .Item.Clear()
            ' An empty Etiket is seeded with "|0|0" so that the three Split indexes exist. For
            ' example, "A|3|0" gives Tip "A", uzunluk 3 and miktar "0".
            If PolyLineObj.Etiket = "" Then PolyLineObj.Etiket = "|0|0"
            ' Implicit conversion from String to Double. A non-numeric field throws, and nothing
            ' in this method catches it.
            Dim uzunluk As Double = PolyLineObj.Etiket.Split("|")(1)
            Dim etiket As String = PolyLineObj.Etiket.Split("|")(0)
            Dim miktar As String = PolyLineObj.Etiket.Split("|")(2)

            .Item.Add("Tip", etiket, False, "Etiket", "", True)

            .Item.Add("Açıklama", defaultvalue, True, "Etiket", "", True)


            Dim cevre As Double = 0

            ' Çevre is a fixed value chosen by TypeAlt, for example 12.5 for 312. Codes not listed
            ' leave it at 0.
            Select Case PolyLineObj.TypeAlt
                Case 302
                    cevre = 5

                Case 320
                    cevre = 5


                Case 310
                    cevre = 11

                Case 316
                    cevre = 15

                Case 301
                    cevre = 6

                Case 321
                    cevre = 7

                Case 303
                    cevre = 7

                Case 304
                    cevre = 9


                Case 313
                    cevre = 14

                Case 312
                    cevre = 12.5


                Case 309
                    cevre = 9

                Case 314
                    cevre = 2.5
                Case 306
                    cevre = 3.5
                Case 307
                    cevre = 3
                Case 311
                    cevre = 3
                Case 322
                    cevre = 9
                Case 308
                    cevre = 3
                Case 323
                    cevre = 3.5
                Case 324
                    cevre = 5
                Case 325
                    cevre = 8
                Case 326
                    cevre = 5
                Case 327
                    cevre = 0
            End Select


            .Item.Add("Uzunluk", uzunluk, False, "Etiket", "", True)


            .Item.Add("Çevre", cevre, False, "Etiket", "", True)

            .Refresh()
        End With
        ' Switches the grid to the custom items. Recording the polyline afterwards routes the next
        ' value change to it through the TypeAlt above 299 branch of OnPropertyGridChanged.
        formPropGrid.ShowCustomProperties = True
        Me.CustomObject_selected = PolyLineObj
    End Sub
End Class
