''' <summary>
''' Fills a search dialog's property list according to the chosen object type. Changing the
''' object-type combo clears the property list box and refills it with four common properties
''' followed by a fixed set for that type. When the form loads, the load handler selects the first
''' entry of each selector. Setting the object-type index during load can raise the change handler,
''' which fills the list box before its first item is selected, so the load steps must stay in that
''' order.
''' </summary>
Public Class QuickSearchForm
    ''' <summary>
    ''' ComboApplyTo, ComboObjectType, ComboOperator and ListBoxProperties are indexed without a
    ''' check, so each must already hold at least one item; setting index 0 on an empty list throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub QuickSearchForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.ComboApplyTo.SelectedIndex = 0
        ' When this moves the combo from no selection to index 0, it raises
        ' ComboObjectType_SelectedIndexChanged, which fills ListBoxProperties; it must run before
        ' the list-box selection below.
        Me.ComboObjectType.SelectedIndex = 0
        Me.ComboOperator.SelectedIndex = 0
        ' ComboValue may start empty, so it is selected only when it has items; otherwise its
        ' index stays at -1.
        If Me.ComboValue.Items.Count > 0 Then Me.ComboValue.SelectedIndex = 0
        ' Depends on the list filled by the handler above; index 0 is CommonProperty1, which heads
        ' the list in every branch.
        Me.ListBoxProperties.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Every branch adds the four common properties first, so indexes 0 to 3 mean the same property
    ''' for every type, and the type-specific entries start at index 4.
    ''' </summary>
    Private Sub ComboObjectType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboObjectType.SelectedIndexChanged
        ' Clearing also drops the selected property, and this handler never selects one again, so
        ' after a later type change no property is selected until the user picks one.
        Me.ListBoxProperties.Items.Clear()
        ' SelectedItem is an Object compared against the strings from UiStrings; a value matching
        ' no Case leaves the list empty after the clear above.
        Select Case Me.ComboObjectType.SelectedItem
            ' Only the common properties: 4 entries.
            Case UiStrings.ObjectType1()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())
            ' 4 common plus Property05 to Property15, 15 entries in all.
            Case UiStrings.ObjectType2()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())

                Me.ListBoxProperties.Items.Add(UiStrings.Property05())
                Me.ListBoxProperties.Items.Add(UiStrings.Property06())
                Me.ListBoxProperties.Items.Add(UiStrings.Property07())
                Me.ListBoxProperties.Items.Add(UiStrings.Property08())
                Me.ListBoxProperties.Items.Add(UiStrings.Property09())
                Me.ListBoxProperties.Items.Add(UiStrings.Property10())
                Me.ListBoxProperties.Items.Add(UiStrings.Property11())
                Me.ListBoxProperties.Items.Add(UiStrings.Property12())
                Me.ListBoxProperties.Items.Add(UiStrings.Property13())
                Me.ListBoxProperties.Items.Add(UiStrings.Property14())
                Me.ListBoxProperties.Items.Add(UiStrings.Property15())


            ' 4 common plus Property16 to Property23, 12 entries.
            Case UiStrings.ObjectType3()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())


                Me.ListBoxProperties.Items.Add(UiStrings.Property16())
                Me.ListBoxProperties.Items.Add(UiStrings.Property17())
                Me.ListBoxProperties.Items.Add(UiStrings.Property18())
                Me.ListBoxProperties.Items.Add(UiStrings.Property19())
                Me.ListBoxProperties.Items.Add(UiStrings.Property20())
                Me.ListBoxProperties.Items.Add(UiStrings.Property21())
                Me.ListBoxProperties.Items.Add(UiStrings.Property22())
                Me.ListBoxProperties.Items.Add(UiStrings.Property23())

            ' 9 entries; Property14 comes after Property26 rather than in numeric order, which
            ' puts it at index 7.
            Case UiStrings.ObjectType4()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())

                Me.ListBoxProperties.Items.Add(UiStrings.Property24())
                Me.ListBoxProperties.Items.Add(UiStrings.Property25())
                Me.ListBoxProperties.Items.Add(UiStrings.Property26())
                Me.ListBoxProperties.Items.Add(UiStrings.Property14())

                Me.ListBoxProperties.Items.Add(UiStrings.Property27())

            ' The longest list, at 18 entries, reuses Property05 to Property10 from the second
            ' type but inserts Property28 to Property30 after Property07, so Property08 lands at
            ' index 10 here and at index 7 there.
            Case UiStrings.ObjectType5()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())
                Me.ListBoxProperties.Items.Add(UiStrings.Property05())
                Me.ListBoxProperties.Items.Add(UiStrings.Property06())
                Me.ListBoxProperties.Items.Add(UiStrings.Property07())
                Me.ListBoxProperties.Items.Add(UiStrings.Property28())
                Me.ListBoxProperties.Items.Add(UiStrings.Property29())
                Me.ListBoxProperties.Items.Add(UiStrings.Property30())
                Me.ListBoxProperties.Items.Add(UiStrings.Property08())
                Me.ListBoxProperties.Items.Add(UiStrings.Property09())
                Me.ListBoxProperties.Items.Add(UiStrings.Property10())

                ' Property31 and Property26 in this closing group also appear for the seventh
                ' type.
                Me.ListBoxProperties.Items.Add(UiStrings.Property31())
                Me.ListBoxProperties.Items.Add(UiStrings.Property32())
                Me.ListBoxProperties.Items.Add(UiStrings.Property33())
                Me.ListBoxProperties.Items.Add(UiStrings.Property34())
                Me.ListBoxProperties.Items.Add(UiStrings.Property26())

            ' 11 entries; Property23 and Property16 to Property18 also appear for the third type,
            ' but here Property23 comes first.
            Case UiStrings.ObjectType6()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())
                Me.ListBoxProperties.Items.Add(UiStrings.Property35())
                Me.ListBoxProperties.Items.Add(UiStrings.Property36())
                Me.ListBoxProperties.Items.Add(UiStrings.Property37())
                Me.ListBoxProperties.Items.Add(UiStrings.Property23())
                Me.ListBoxProperties.Items.Add(UiStrings.Property16())
                Me.ListBoxProperties.Items.Add(UiStrings.Property17())
                Me.ListBoxProperties.Items.Add(UiStrings.Property18())

            ' 10 entries: Property28 to Property31 and Property26 also appear for the fifth type,
            ' and Property38 appears in no other branch.
            Case UiStrings.ObjectType7()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())
                Me.ListBoxProperties.Items.Add(UiStrings.Property28())
                Me.ListBoxProperties.Items.Add(UiStrings.Property29())
                Me.ListBoxProperties.Items.Add(UiStrings.Property30())
                Me.ListBoxProperties.Items.Add(UiStrings.Property31())
                Me.ListBoxProperties.Items.Add(UiStrings.Property38())

                Me.ListBoxProperties.Items.Add(UiStrings.Property26())

            ' The shortest type-specific list, with 7 entries: the common four plus Property16 to
            ' Property18, which the third and sixth types also include.
            Case UiStrings.ObjectType8()
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty1())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty2())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty3())
                Me.ListBoxProperties.Items.Add(UiStrings.CommonProperty4())

                Me.ListBoxProperties.Items.Add(UiStrings.Property16())
                Me.ListBoxProperties.Items.Add(UiStrings.Property17())
                Me.ListBoxProperties.Items.Add(UiStrings.Property18())


        End Select

    End Sub
End Class
