' Lets the user pick a conductor arrangement from a shared selection dialog, applies chosen
' settings to a selected polyline cable, and looks up grounding values with stored overrides. The
' two picker functions reuse one lazily created form held in the shared field iletkenform and read
' its first added entry after the modal dialog closes. secilen_cizgi_guncelle works through shared
' state (MalzemeAttributeList, aktif_iletkenbilgi, tesistipi) and the active document's layers. It
' rewrites the cable's material list, label and flag attributes, moves the cable and its matching
' text labels together, then refreshes pole labels. GetTopraklamaDegerler combines a fixed default
' table with a value saved in application settings.
Imports ObjLib
Imports App.Symbols

Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' Returns the first entry the user added in the conductor dialog, or the None resource when
    ''' the dialog closes with nothing added. The form is created once and kept in iletkenform, so
    ''' its state carries over between calls; clearing EklenenKesitList first keeps an entry from an
    ''' earlier call from being returned.
    ''' </summary>
    Public Shared Function iletkenGetir() As String
        If iletkenform Is Nothing Then
            iletkenform = New iletkensecimi
        End If
        iletkenform.EklenenKesitList.Clear()
        ' Caption and width are set for conductor-arrangement mode before showing. The caption is
        ' switched back to the material-selection text after the dialog closes, but the width
        ' stays 310 for later uses of the same form.
        iletkenform.GroupBoxKesit.Text = My.Resources.iletkentertibi
        iletkenform.Width = 310
        ' ShowDialog blocks until the form closes, so the list read below holds what was added in
        ' this session.
        iletkenform.ShowDialog()
        iletkenform.GroupBoxKesit.Text = My.Resources.MalzemeSecimi
        Dim kesit_txt As String

        If iletkenform.EklenenKesitList.Count = 0 Then
            kesit_txt = My.Resources.None
        Else
            ' Only the first entry is returned even when several were added.
            kesit_txt = iletkenform.EklenenKesitList.Item(0)

        End If
        Return kesit_txt
    End Function
    ''' <summary>
    ''' Same flow as iletkenGetir, but presets the network-type and laying-method combos to the
    ''' Cebri and Asma resources and saves both to application settings before showing the dialog.
    ''' </summary>
    Public Shared Function iletkenGetirenh() As String
        If iletkenform Is Nothing Then
            iletkenform = New iletkensecimi
        End If
        iletkenform.EklenenKesitList.Clear()
        iletkenform.GroupBoxKesit.Text = My.Resources.iletkentertibi
        iletkenform.Width = 310
        iletkenform.ComboSebekeTuru.Text = My.Resources.Cebri
        iletkenform.ComboDosemeSekli.Text = My.Resources.Asma
        ' SaveSetting writes to the per-user store read by VB's GetSetting, so these two values
        ' persist even when the user picks nothing.
        SaveSetting(My.Resources.settings, My.Resources.ayarlar, My.Resources.sebeketuru, My.Resources.Cebri)
        SaveSetting(My.Resources.settings, My.Resources.ayarlar, My.Resources.dosemesekli, My.Resources.Asma)

        iletkenform.ShowDialog()
        iletkenform.GroupBoxKesit.Text = My.Resources.MalzemeSecimi
        Dim kesit_txt As String

        If iletkenform.EklenenKesitList.Count = 0 Then
            kesit_txt = My.Resources.None
        Else
            kesit_txt = iletkenform.EklenenKesitList.Item(0)

        End If
        Return kesit_txt
    End Function
    Public Shared Sub secilen_cizgi_guncelle(ByVal SecilenKablo As PolyLineObj,
                                             ByVal iletkenTertibi As String,
                                             ByVal KabloTipi As String,
                                             ByVal KabloAdedi As Integer,
                                             ByVal DevreAdedi As Integer,
                                             ByVal DosemeSekli As String,
                                             ByVal Gerilim As String,
                                             ByVal Cinsi As String,
                                             ByVal SebekeTuru As String,
                                             ByVal Tesis As ObjLib.HesaplaTipi,
                                             ByVal ToprakChecked As Boolean,
                                             ByVal ToprakKesiti As String,
                                             ByVal kilitliChecked As Boolean,
                                             ByVal CheckGevsekBag As Boolean,
                                             ByVal CheckAnahat As Boolean,
                                             ByVal CheckBoxSehim As Boolean)
        ' The conductor-type attribute is kept aside before Clear so it can be put back later. Its
        ' DefaultValue is the unique id used below to find this cable's text labels.
        Dim iletken_attr As AttributeStructureShort = SecilenKablo.Attributes(My.Resources.iletkentipi)
        SecilenKablo.Attributes.Clear()
        Dim iletkenTertibiString As String = iletkenTertibi

        ' MalzemeAttributeList is shared, so each call replaces the previous cable's material
        ' entries.
        MalzemeAttributeList.Clear()

        ' An overhead cable with a cable type gets a single entry. It starts with the text before
        ' the first tab in KabloTipi, followed by arrangement, cable count, voltage, kind, network
        ' type and circuit count joined with the semicolon resource. The grounding flag and
        ' cross-section come last, each behind its own separator resource.
        If DosemeSekli = My.Resources.Asma And Not KabloTipi = My.Resources.None Then
            MalzemeAttributeList.Add(KabloTipi.Split(vbTab)(0) & My.Resources.semicolon & iletkenTertibiString & My.Resources.semicolon & CStr(KabloAdedi) & My.Resources.semicolon & Gerilim & My.Resources.semicolon & Cinsi & My.Resources.semicolon & SebekeTuru & My.Resources.semicolon & CStr(DevreAdedi) & My.Resources.toprak_ayrac & CStr(ToprakChecked) & My.Resources.kesit_ayrac & ToprakKesiti)
        Else
            ' Otherwise materials come from pozlariayikla as one tab-separated string, and the
            ' loop stops at Count - 2, so the last tab field is never added. For "A<tab>B<tab>"
            ' the split gives A, B and an empty string, and only A and B are added.
            Dim ayikla As String = pozlariayikla(iletkenTertibiString, CStr(DevreAdedi), CStr(DevreAdedi), DosemeSekli, SebekeTuru)
            Dim MalzemeArray() As String = ayikla.Split(vbTab)
            For j = 0 To MalzemeArray.Count - 2
                ' With zero circuits an entry is kept as returned. Otherwise the circuit count is
                ' appended after the semicolon resource, e.g. "A" with 2 circuits becomes A,
                ' separator, "2".
                If DevreAdedi = 0 Then
                    MalzemeAttributeList.Add(MalzemeArray(j))
                Else
                    MalzemeAttributeList.Add(MalzemeArray(j) & My.Resources.semicolon & CStr(DevreAdedi))
                End If
            Next
        End If

        ' The grounding suffix is added after the material list is built, and only for the
        ' grounded network type with grounding ticked. The material entries above therefore hold
        ' the arrangement without it, while the label and active info below get it.
        If SebekeTuru = My.Resources.sebeketuru_topraklamali Then
            If ToprakChecked Then
                iletkenTertibiString = iletkenTertibiString & My.Resources.topraklama & ToprakKesiti
            End If
        End If
        aktif_iletkenbilgi.ComboIletkenTertibi = iletkenTertibiString
        SecilenKablo.Etiket = iletkenTertibiString
        tesistipi = Tesis
        ' Attributes were cleared above. The flag updates further down only touch keys present
        ' after this call, and missing keys are not created, except the one handled for the
        ' underground-overhead method.
        EntityExporter.ApplyConductorAttributes(SecilenKablo)
        Dim kabloLayer As ObjLib.Layers = DocumentHost.ActiveDoc1.ActiveDocument.CollectionLayers.Item(getLayerTipi_iletken(SebekeTuru, DosemeSekli, Tesis))
        ' Cables on a layer whose name contains the TranzitHatHatDegisecek resource keep their
        ' layer. Any other cable is moved to kabloLayer by swapping its handle between the two
        ' layers' entity lists, and its line type and weight are reset.
        If Not SecilenKablo._Layer.Name.Contains(My.Resources.TranzitHatHatDegisecek) Then
            SecilenKablo._Layer.CollectionEntities.Remove(SecilenKablo.Handle)
            kabloLayer.CollectionEntities.Add(SecilenKablo.Handle)
            SecilenKablo._Layer = kabloLayer
            SecilenKablo.MyLineType = DocumentHost.ActiveDoc1.CollectionCizgiTipi(1)
            SecilenKablo._LineWeight = -1
            SecilenKablo.Attributes.Remove(My.Resources.iletkentipi)
            ' Remove then Add puts back the saved conductor-type attribute, replacing any entry
            ' created under that key since the Clear.
            SecilenKablo.Attributes.Add(My.Resources.iletkentipi, iletken_attr)


            Dim iletken_uniqid = iletken_attr.DefaultValue

            ' Labels are gathered first and moved in a second loop, so no layer's entity
            ' collection is changed while it is being enumerated.
            Dim sectik = New List(Of TextObj)
            For Each aktiflayer As ObjLib.Layers In DocumentHost.ActiveDoc1.ActiveDocument.CollectionLayers.Values
                ' Only visible, unfrozen layers are searched, so labels on hidden or frozen layers
                ' stay where they are.
                If aktiflayer.IsVisible And Not aktiflayer.isFrozen Then
                    For Each Handle As IntPtr In aktiflayer.CollectionEntities
                        ' Each entity handle is a GCHandle pointer, and FromIntPtr(...).Target
                        ' gets the managed entity back.
                        Dim entitymemory As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(Handle)
                        Dim entity As ObjLib.Entity = entitymemory.Target
                        Select Case entity.Type
                            Case EntityType.Text
                                If entity.TypeAlt = EntityType.planlama_text_etiket Then
                                    Dim str As TextObj = entity
                                    ' A label belongs to this cable when its Uniqid equals the
                                    ' saved conductor attribute's DefaultValue.
                                    If str.Uniqid = iletken_uniqid Then
                                        sectik.Add(str)
                                    End If
                                End If
                        End Select

                    Next
                End If
            Next

            For Each str As TextObj In sectik
                ' The handle is rebuilt as an IntPtr from its numeric string form, giving the same
                ' value. It is removed from the label's old layer and added to the cable's new
                ' layer.
                str._Layer.CollectionEntities.Remove(CType(CLng(str.Handle.ToString()), IntPtr))
                SecilenKablo._Layer.CollectionEntities.Add(CType(CLng(str.Handle.ToString()), IntPtr))
                str._Layer = SecilenKablo._Layer
            Next
            sectik = Nothing
        Else
            ' Transit cables stay on their layer, which then becomes the target for the pole
            ' labels moved below.
            kabloLayer = SecilenKablo._Layer
            SecilenKablo.Attributes.Remove(My.Resources.iletkentipi)
            SecilenKablo.Attributes.Add(My.Resources.iletkentipi, iletken_attr)
        End If


        Dim att As AttributeStructureShort

        ' Each flag is read, set and stored back under the same key. A cable without the key gets
        ' no flag.
        If SecilenKablo.Attributes.ContainsKey(My.Resources.gevsekbag) Then
            att = SecilenKablo.Attributes.Item(My.Resources.gevsekbag)
            att.DefaultValue = CheckGevsekBag
            SecilenKablo.Attributes.Item(My.Resources.gevsekbag) = att
        End If
        If SecilenKablo.Attributes.ContainsKey(My.Resources.anahath) Then
            att = SecilenKablo.Attributes.Item(My.Resources.anahath)
            att.DefaultValue = CheckAnahat
            SecilenKablo.Attributes.Item(My.Resources.anahath) = att
        End If
        If SecilenKablo.Attributes.ContainsKey(My.Resources.kilitli) Then
            att = SecilenKablo.Attributes.Item(My.Resources.kilitli)
            att.DefaultValue = kilitliChecked
            SecilenKablo.Attributes.Item(My.Resources.kilitli) = att
        End If
        Dim att1 As AttributeStructureShort
        ' For the underground-overhead laying method, the elleveyigeridatmadurumu attribute is
        ' created with False when missing. The following check therefore always succeeds, and the
        ' sag checkbox value is stored.
        If DosemeSekli = My.Resources.YeralticiAsma Then

            If Not SecilenKablo.Attributes.ContainsKey(My.Resources.elleveyigeridatmadurumu) Then
                Dim att2 As New AttributeStructureShort
                att2.DefaultValue = False
                SecilenKablo.Attributes.Add(My.Resources.elleveyigeridatmadurumu, att2)
            End If
            If SecilenKablo.Attributes.ContainsKey(My.Resources.elleveyigeridatmadurumu) Then
                att1 = SecilenKablo.Attributes.Item(My.Resources.elleveyigeridatmadurumu)
                att1.DefaultValue = CheckBoxSehim
                SecilenKablo.Attributes.Item(My.Resources.elleveyigeridatmadurumu) = att1
            End If
        End If

        ' A second scan over visible, unfrozen layers finds this cable's labels of type DirekNo.
        ' It sets their text to the arrangement string, grounding suffix included, and redraws
        ' them; as before, they are collected now and moved afterwards.
        Dim sectik2 As New List(Of TextObj)

        For Each aktiflayer As ObjLib.Layers In DocumentHost.ActiveDoc1.ActiveDocument.CollectionLayers.Values
            If aktiflayer.IsVisible And Not aktiflayer.isFrozen Then
                For Each Handle As IntPtr In aktiflayer.CollectionEntities
                    Dim entitymemory As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(Handle)
                    Dim entity As ObjLib.Entity = entitymemory.Target
                    Select Case entity.Type
                        Case EntityType.Text
                            If entity.TypeAlt = EntityType.planlama_text_etiket Then
                                Dim str As TextObj = entity
                                If str.Uniqid = iletken_attr.DefaultValue Then
                                    Dim newetiket As EtiketType = str.EtiketTipi
                                    If newetiket = EtiketType.DirekNo Then
                                        str.textStr = iletkenTertibiString
                                        str.BBoxupdate()
                                        str.regen()
                                        sectik2.Add(str)
                                    End If
                                End If
                            End If
                    End Select

                Next
            End If
        Next

        ' These labels go to kabloLayer, which is the new layer for moved cables or the cable's
        ' own layer for transit ones. They are redrawn after the move.
        For Each str As TextObj In sectik2
            str._Layer.CollectionEntities.Remove(str.Handle)
            kabloLayer.CollectionEntities.Add(str.Handle)
            str._Layer = kabloLayer
            str.regen()
        Next
        ' Pole labels are refreshed last, after the cable's attributes, layer and labels have been
        ' updated.
        SecilenKablo.direk_etiket_guncelle()


    End Sub
    ''' <summary>
    ''' Returns a grounding value for three indices. A default is chosen from the fixed table below
    ''' and passed to GetSetting, so a value saved under the key index1, separator, index2,
    ''' separator, index3 in the grounding settings section takes precedence. Example: (1, 2, 3)
    ''' gives default 40, which is returned when nothing is stored under that key.
    ''' </summary>
    Public Shared Function GetTopraklamaDegerler(index1 As Integer, index2 As Integer, index3 As Integer) As Double
        Dim topraklamaKey As String = CStr(index1) & My.Resources.topraklama_key_seperator & CStr(index2) & My.Resources.topraklama_key_seperator & CStr(index3)
        ' Any index combination not in the table keeps the default 0, e.g. (7, 1, 1) or (1, 4, 1).
        Dim topraklamaValue As Double = 0
        Select Case index1
            Case 1
                Select Case index2
                    Case 1
                        Select Case index3
                            Case 1
                                topraklamaValue = 4
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 30
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 20
                            Case 6
                                topraklamaValue = 0
                        End Select
                    Case 2
                        Select Case index3
                            Case 1
                                topraklamaValue = 4
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 40
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 20
                            Case 6
                                topraklamaValue = 0
                        End Select
                    Case 3
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 20
                            Case 4
                                topraklamaValue = 15
                            Case 5
                                topraklamaValue = 20
                            Case 6
                                topraklamaValue = 0
                        End Select
                End Select
            Case 2
                Select Case index2
                    Case 1
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                    Case 2
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                    Case 3
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 15
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                End Select

            Case 3
                Select Case index2
                    Case 1
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                    Case 2
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                    Case 3
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 1
                            Case 3
                                topraklamaValue = 15
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 30
                            Case 6
                                topraklamaValue = 1
                        End Select
                End Select

            ' For index1 5 and 6 the table ignores index2, so (5, 1, 5) and (5, 9, 5) both give
            ' 20. Index2 still goes into the settings key, so those two calls read different
            ' stored entries.
            Case 5
                Select Case index3
                    Case 1
                        topraklamaValue = 0
                    Case 2
                        topraklamaValue = 1
                    Case 3
                        topraklamaValue = 0
                    Case 4
                        topraklamaValue = 0
                    Case 5
                        topraklamaValue = 20
                    Case 6
                        topraklamaValue = 0
                End Select

            Case 6
                Select Case index3
                    Case 1
                        topraklamaValue = 0
                    Case 2
                        topraklamaValue = 1
                    Case 3
                        topraklamaValue = 0
                    Case 4
                        topraklamaValue = 0
                    Case 5
                        topraklamaValue = 20
                    Case 6
                        topraklamaValue = 0
                End Select
            ' Case 4 comes after 5 and 6 here. Select Case order does not change the result
            ' because no two cases overlap.
            Case 4
                Select Case index2
                    Case 1
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 0
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 0
                            Case 6
                                topraklamaValue = 0
                        End Select
                    Case 2
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 0
                            Case 3
                                topraklamaValue = 5
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 0
                            Case 6
                                topraklamaValue = 0
                        End Select
                    Case 3
                        Select Case index3
                            Case 1
                                topraklamaValue = 1
                            Case 2
                                topraklamaValue = 0
                            Case 3
                                topraklamaValue = 15
                            Case 4
                                topraklamaValue = 0
                            Case 5
                                topraklamaValue = 0
                            Case 6
                                topraklamaValue = 0
                        End Select
                End Select
        End Select
        ' GetSetting returns a string that is converted to Double on assignment, using the current
        ' culture's number format. A stored value that cannot be read as a number makes that
        ' conversion fail.
        Dim topraklama_cred As Double = GetSetting(My.Resources.settings, My.Resources.ayarlar_topraklama, topraklamaKey, CStr(topraklamaValue))
        Return topraklama_cred
    End Function

End Class
End Namespace
