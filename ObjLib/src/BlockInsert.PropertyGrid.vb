' Fills the property grid on PropertyForm with this block insert's attributes, and does so only
' when the form exists and is visible. PropGridisle clears the grid, walks every entry of
' Attributes, and decides for each one whether to show it, under which name and with which list of
' allowed choices, based first on blok1.Name and then on the attribute name. Some choice lists
' depend on the current values of other attributes, so the grid offers the matching list only
' after it is rebuilt. Last, it adds a ShowLabel entry, refreshes the grid and records this
' instance on the form.
Imports PropertyGridEx

Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' Nothing happens when Attributes is Nothing, PropertyForm is Nothing or the form is hidden.
    ''' In those cases the grid keeps whatever it showed before.
    ''' </summary>
    Public Sub PropGridisle()
        With Me
            If .Attributes IsNot Nothing Then
                If Not PropertyForm Is Nothing Then
                    ' kontrola, zda nejaký PropertyFormº neni otevøený.
                    If PropertyForm.Visible = True Then
                        Dim Povolene_hodnot_kota_Stredni() As String = {mms.mm1, mms.mm2}
                        ' Povolene_typu_kot is offered for the mms.mm106 attribute in both
                        ' branches of the block-name switch.
                        Dim Povolene_typu_kot() As String = {mms.mm3, mms.mm4, mms.mm5, mms.mm6, mms.mm7, mms.mm8, mms.mm9, mms.mm10, mms.mm11, mms.mm12, mms.mm13, mms.mm14, mms.mm15, mms.mm16, mms.mm17, mms.mm18, mms.mm19, mms.mm20, mms.mm21, mms.mm22}
                        Dim Povolene_hodnot_odsazeni_textu() As String = {mms.mm23, mms.mm24, mms.mm25, mms.mm26, mms.mm27}
                        Dim Povolene_hodnot_styl_kot() As String = {mms.mm28, mms.mm29, mms.mm30}
                        ' Nazvy_veci is the choice list for mms.mm118 when mms.mm116 holds
                        ' mms.mm28. Its entries are the values tested in the numeric-range switch
                        ' further down.
                        Dim Nazvy_veci() As String = {mms.mm31, mms.mm32, mms.mm33, mms.mm34, mms.mm35, mms.mm36, mms.mm37, mms.mm38, mms.mm39, mms.mm40, mms.mm41, mms.mm42, mms.mm43, mms.mm44, mms.mm45, mms.mm46, mms.mm3}
                        Dim Nazvy_veci_typu_lomena_kota() As String = {mms.mm47, mms.mm48, mms.mm49, mms.mm50, mms.mm32, mms.mm51, mms.mm33, mms.mm52, mms.mm34, mms.mm53}
                        Dim Nazvy_veci_typu_lomena_kota_Plus_Minus() As String = {mms.mm32, mms.mm33, mms.mm34, mms.mm35, mms.mm36, mms.mm37, mms.mm38, mms.mm39, mms.mm40, mms.mm41, mms.mm42}
                        Dim Nazvu_veci_kot_typu_Kota_Stredni() As String = {mms.mm28, mms.mm29, mms.mm30}
                        Dim Nazvy_veci_typu_kota_stredni_Umisteni_kat_tolerance As String() = {mms.mm54, mms.mm55, mms.mm56, mms.mm57}
                        Dim Nazvy_veci_typu_kota_stredni_Umisteni_kat_tolerance_Plus_Minus As String() = {mms.mm54, mms.mm55, mms.mm56, mms.mm57}
                        Dim Povolene_hodnot_osy_X() As String = {mms.mm58, mms.mm59, mms.mm60, mms.mm61, mms.mm62, mms.mm63, mms.mm64, mms.mm65, mms.mm66, mms.mm67, mms.mm68, mms.mm69, mms.mm70, mms.mm71, mms.mm72, mms.mm73, mms.mm74, mms.mm75, mms.mm76, mms.mm77, mms.mm78, mms.mm79, mms.mm80, mms.mm81, mms.mm82, mms.mm83, mms.mm84, mms.mm85, mms.mm86, mms.mm87, mms.mm88, mms.mm89, mms.mm90, mms.mm91, mms.mm92}

                        ' These numeric lists are offered for mms.mm122, and the value of
                        ' mms.mm118 picks which one. Each starts at a different lower bound:
                        ' x_levy runs 1.5, 2, 2.5 … 35 (37 values), while z_pravy runs 6 to 25 in
                        ' whole steps (20 values).
                        Dim Povolene_hodnot_pomer_mer_x_levy() As Double = {1.5, 2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35}
                        Dim Povolene_hodnot_pomer_mer_x_pravy() As Double = {2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35}
                        Dim Povolene_hodnot_pomer_mer_y_levy() As Double = {2, 2.5, 3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33}
                        Dim Povolene_hodnot_pomer_mer_y_pravy() As Double = {3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30}
                        Dim Povolene_hodnot_pomer_mer_s_levy() As Double = {3, 3.5, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26}
                        Dim Povolene_hodnot_pomer_mer_s_pravy() As Double = {4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26}
                        Dim Povolene_hodnot_pomer_mer_z_pravy() As Double = {6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25}

                        ' vyèistìní PropertyGrid    
                        PropertyForm.formPropGrid.Item.Clear()

                        ' Items appear in the grid in the enumeration order of Attributes.Values,
                        ' because each Add appends to the end.
                        For Each attr As AttributeStructureShort In .Attributes.Values
                            ' An attribute with no TypeValue is treated as a string.
                            If attr.TypeValue Is Nothing Then
                                attr.TypeValue = GetType(String)
                            End If

                            ' Blocks named in the first case get only a fixed subset of their
                            ' attributes in the grid. That inner Select has no Case Else, so any
                            ' attribute not listed there is left out.
                            Select Case .blok1.Name
                                Case mms.mm93, mms.mm94, mms.mm95, mms.mm96, mms.mm97, mms.mm98, mms.mm99, mms.mm100, mms.mm101
                                    Select Case attr.Name
                                        Case mms.mm102
                                            ' mms.mm102 is shown here under the name mms.mm107,
                                            ' while for every other block it is not shown at all.
                                            PropertyForm.formPropGrid.Item.Add(mms.mm107, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                        Case mms.mm103, mms.mm104
                                            ' vstupni hodnoty se uz nemuzou prepsat.
                                        Case mms.mm105
                                            PropertyForm.formPropGrid.Item.Add(mms.mm105, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                        Case mms.mm106
                                            PropertyForm.formPropGrid.Item.Add(mms.mm110, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                            ' Count - 1 addresses the item just added. This line
                                            ' relies on Add appending to the end, so it must stay
                                            ' directly after that Add.
                                            PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_typu_kot, False)
                                    End Select

                                Case Else
                                    Select Case attr.Name
                                        Case mms.mm111
                                            PropertyForm.formPropGrid.Item.Add(mms.mm112, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                            PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_odsazeni_textu, False)
                                        Case mms.mm102, mms.mm134, mms.mm105
                                            ' vstupni hodnoty se uz nemuzou prepsat.
                                        Case mms.mm113
                                            PropertyForm.formPropGrid.Item.Add(mms.mm114, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                            PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_kota_Stredni, False)
                                        Case mms.mm106
                                            ' This is the same attribute as in the first group,
                                            ' but it is added with mms.mm115 instead of mms.mm108
                                            ' as the fourth argument.
                                            PropertyForm.formPropGrid.Item.Add(mms.mm110, attr.DefaultValue, False, mms.mm115, mms.mm109, True)
                                            PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_typu_kot, False)
                                        Case mms.mm116
                                            PropertyForm.formPropGrid.Item.Add(mms.mm117, attr.DefaultValue, False, mms.mm117, mms.mm109, True)
                                            PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_styl_kot, False)
                                        Case mms.mm118
                                            PropertyForm.formPropGrid.Item.Add(mms.mm119, attr.DefaultValue, False, mms.mm120, mms.mm109, True)
                                            ' The list for mms.mm118 follows the current value of
                                            ' mms.mm116, so this case assumes that attribute
                                            ' exists on the block. Example: if mms.mm116 holds
                                            ' mms.mm30, the grid offers
                                            ' Nazvy_veci_typu_lomena_kota. If it holds none of the
                                            ' four tested values, no Choices are set and the entry
                                            ' has no list.
                                            Dim puvodni_hodnota As Object = .Attributes(mms.mm116).DefaultValue
                                            Select Case puvodni_hodnota
                                                Case mms.mm28
                                                    PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Nazvy_veci, False)
                                                Case mms.mm30
                                                    PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Nazvy_veci_typu_lomena_kota, False)
                                                Case mms.mm29, mms.mm121
                                                    PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Nazvy_veci_typu_lomena_kota_Plus_Minus, False)
                                            End Select
                                        Case mms.mm122
                                            ' mms.mm122 goes into the grid only when mms.mm116
                                            ' equals mms.mm28. For any other value this attribute
                                            ' is not shown, and mms.mm118 is not read.
                                            If .Attributes(mms.mm116).DefaultValue = mms.mm28 Then
                                                Dim hodnotaL1 As Object
                                                hodnotaL1 = .Attributes(mms.mm118).DefaultValue

                                                PropertyForm.formPropGrid.Item.Add(mms.mm122, attr.DefaultValue, False, mms.mm120, mms.mm109, True)
                                                ' The mms.mm118 value picks the numeric range.
                                                ' Example: a value of mms.mm37 yields
                                                ' Povolene_hodnot_pomer_mer_y_levy, which offers 2
                                                ' to 33. mms.mm31, which Nazvy_veci also offers,
                                                ' matches no case here, so the item gets no list.
                                                Select Case hodnotaL1
                                                    Case mms.mm123, mms.mm32, mms.mm33
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_x_levy, False)
                                                    Case mms.mm34, mms.mm35, mms.mm36
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_x_pravy, False)
                                                    Case mms.mm37, mms.mm38
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_y_levy, False)
                                                    Case mms.mm39, mms.mm40
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_y_pravy, False)
                                                    Case mms.mm41
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_s_levy, False)
                                                    Case mms.mm42, mms.mm43
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_s_pravy, False)
                                                    Case mms.mm44, mms.mm45, mms.mm46, mms.mm3
                                                        PropertyForm.formPropGrid.Item(PropertyForm.formPropGrid.Item.Count - 1).Choices = New CustomChoices(Povolene_hodnot_pomer_mer_z_pravy, False)
                                                End Select
                                            End If
                                        Case mms.mm124
                                            ' Unlike the neighbouring cases, this one keeps the
                                            ' attribute name as its display name and attaches no
                                            ' choice list.
                                            PropertyForm.formPropGrid.Item.Add(mms.mm124, attr.DefaultValue, False, mms.mm108, mms.mm109, True)
                                        Case mms.mm125
                                            PropertyForm.formPropGrid.Item.Add(mms.mm126, attr.DefaultValue, False, mms.mm127, mms.mm109, True)
                                        Case mms.mm128
                                            PropertyForm.formPropGrid.Item.Add(mms.mm129, attr.DefaultValue, False, mms.mm130, mms.mm109, True)
                                        Case mms.mm131
                                            PropertyForm.formPropGrid.Item.Add(mms.mm132, attr.DefaultValue, False, mms.mm133, mms.mm109, True)
                                        ' Any attribute not handled above is shown under its own
                                        ' name, with mms.mm135 as the fourth argument and no
                                        ' choice list.
                                        Case Else
                                            PropertyForm.formPropGrid.Item.Add(attr.Name, attr.DefaultValue, False, mms.mm135, mms.mm109, True)
                                    End Select
                            End Select

                        Next

                        ' This is added after the loop, so the ShowLabel entry is always the last
                        ' item. It is added even when no attribute produced an item.
                        PropertyForm.formPropGrid.Item.Add(mms.mm136, ShowLabel, False, mms.mm136, mms.mm109, True)

                        ' Refresh and ShowCustomProperties come after all the Adds, so the grid is
                        ' redrawn with the rebuilt list.
                        PropertyForm.formPropGrid.Refresh()
                        PropertyForm.formPropGrid.ShowCustomProperties = True
                        ' Records this insert on the form as the object whose values the grid now
                        ' holds. A later call for another visible insert overwrites it.
                        PropertyForm.CustomObject_selected = Me
                    End If
                End If
            End If
        End With
    End Sub
End Class
