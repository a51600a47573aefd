''' <summary>
''' Dialog that either collects settings for a new attribute definition or, when BlockInsertSelected
''' is set before it is shown, edits the default values of that insert's attributes.
''' </summary>
Public Class AttributeForm

    Public BlockInsertSelected As BlockInsert                   ' Defines the selected blockinsert object
    ''' <summary>
    ''' While True, updateattribute does nothing, so controls filled from code do not write back
    ''' into the document's definition.
    ''' </summary>
    Private _Att As Boolean                                     ' Defines a variable to lock events


    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' These shared fields carry the dialog's result to the caller after it closes, and they keep
    ''' their values between openings.
    ''' </summary>
    Public Shared Type As Integer
    Public Shared AttributeName As String
    Public Shared DefaultValue As String
    Public Shared Promt As String
    Public Shared TextStyle As TextStylesInfo
    Public Shared TextJustification As String
    Public Shared TextHeight As Double
    Public Shared TextRotation As Double
    Public Shared Invisible As Boolean
    Public Shared Verify As Boolean
    Public Shared LockPosition As Boolean
    Public Shared Constant As Boolean
    Public Shared SpecifyOnScreen As Boolean

    Public Shared InsertPt As New Vector
    Public Shared TypeValue As System.Type = GetType(String)
    ''' <summary>
    ''' Set to True only when a new definition is accepted, so after Close a caller can tell accept
    ''' from cancel.
    ''' </summary>
    Public Shared AttributeMode As Boolean = False
    ''' <summary>
    ''' Two modes, chosen by ButtonNew.Tag, which the Load handler sets: update the selected
    ''' insert's default value, or store the new-definition fields and close.
    ''' </summary>
    Private Sub buttonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click

        If ButtonNew.Tag = "Update.Attribute.Name" Then
            ' The button stays off until TextBox1 is edited again, since its TextChanged handler
            ' enables it.
            ButtonNew.Enabled = False
            If BlockInsertSelected.Attributes IsNot Nothing Then
                For Each attributePtr As IntPtr In BlockInsertSelected.blok1.Objects
                    Dim attributedefault1 As Entity = Runtime.InteropServices.GCHandle.FromIntPtr(attributePtr).Target
                    Select Case attributedefault1.Type
                        Case ObjectType.Text
                            Dim textEnt As TextObj = attributedefault1
                            If textEnt.AttributeName = LabelSelectedAttributeTag.Text Then
                                ' Linear search over the insert's attributes by name; the first
                                ' entry whose name matches the tag is edited.
                                For indexattribute As Integer = 0 To BlockInsertSelected.Attributes.Values.Count - 1
                                    If BlockInsertSelected.Attributes.Values(indexattribute).Name = textEnt.AttributeName Then
                                        Dim attributedefault As AttributeStructureShort

                                        attributedefault = BlockInsertSelected.Attributes.Values(indexattribute)
                                        attributedefault.DefaultValue = TextBox1.Text
                                        ' The entry is removed and added back under the same name
                                        ' so the collection holds the edited value.
                                        BlockInsertSelected.Attributes.Remove(textEnt.AttributeName)
                                        BlockInsertSelected.Attributes.Add(attributedefault.Name, attributedefault)
                                        ' Stop here because the collection has just been changed,
                                        ' so positions in Values may no longer match the loop
                                        ' index.
                                        Exit For
                                    End If
                                Next
                            End If
                    End Select
                Next
            End If
            ' Attribute entities of every unlocked insert in the model are regenerated, not only
            ' the selected one; locked inserts keep their old display.
            For Each blk In ActiveDoc1.Model.Blocks.BlockInserts
                If blk.Locked = False Then
                    For Each ent1 As Entity In blk.Entities
                        If ent1.Type = ObjectType.Attribute Then
                            ent1.regen()
                        End If
                    Next
                End If
            Next
            ' The model is regenerated first, then the drawing and the view are refreshed, so the
            ' refresh shows the new values.
            ActiveDoc1.RegenerateModel(False)
            ActiveDoc1.UpdateDrawing()
            ActiveDoc1.UpdateCurrentView()
        Else
            ' The prompt placeholder and "Attrib.name" are not accepted as names; the box is reset
            ' and focused so the user must type a real tag.
            Dim height As Double
            Dim rotation As Double
            If ComboAttributeName.Text = GetStr("ActLToolsPointNamePromt") Or Trim(ComboAttributeName.Text) = "Attrib.name" Then
                MsgBox(GetStr("ActLToolsPointNamePromt"))
                ComboAttributeName.Text = "Attrib.name"
                ComboAttributeName.Focus()
            ElseIf Not Double.TryParse(TextBoxHeight.Text, height) Then
                TextBoxHeight.Focus()
            ElseIf Not Double.TryParse(TextBoxRotation.Text, rotation) Then
                TextBoxRotation.Focus()
            Else
                AttributeName = ComboAttributeName.Text
                Promt = AttributePrompt.Text
                DefaultValue = AttributeDefaultValue.Text
                TextStyle = ActiveDoc1.Objects.GetTextStyle(ComboTextStyle.Text)
                ' The selected index is stored as text; with no selection this is "-1".
                TextJustification = ComboJustification.SelectedIndex
                ' Height and rotation were checked as numbers before any field was set.
                TextHeight = height
                TextRotation = rotation
                Invisible = CheckBoxInvisible.Checked
                Verify = CheckBoxVerify.Checked
                LockPosition = CheckBoxLockPosition.Checked
                Constant = CheckBoxConstant.Checked

                ' Coordinates that do not parse become 0 rather than raising an error.
                Double.TryParse(TextBoxX.Text, InsertPt.X)
                Double.TryParse(TextBoxY.Text, InsertPt.Y)
                Double.TryParse(TextBoxZ.Text, InsertPt.Z)

                SpecifyOnScreen = CheckBoxSpecifyOnScreen.Checked
                AttributeMode = True
                ' The current command is ended before the form closes, after AttributeMode and the
                ' shared fields have been set.
                ActiveDoc1.Execute("AC_ESCAPE")
                Me.Close()
            End If
        End If
    End Sub

    ' Defines a procedure wich loads the form
    Private Sub formAttributeDefination_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the combo is filled, because setting SelectedIndex below raises
        ' SelectedIndexChanged.
        _Att = True                                         ' Locks events, the events are locked while the form is loading
        ComboTextStyle.Items.Clear()                        ' Clears the text style combo

        ' Loops through the items in the active document and adds their names to the combo
        For Each attributeblock In ActiveDoc1.Objects.AttributeBlocks
            ComboTextStyle.Items.Add(attributeblock.Name)
        Next

        ' This throws when there are no attribute blocks, since index 0 does not exist in an empty
        ' list.
        ComboTextStyle.SelectedIndex = 0                    ' Makes the first item the default value of the combo box
        _Att = False                                        ' Unlocks the events
        ButtonNew.Tag = "ActGToolsBoundNew"                 ' Changes the default name of the button based on certain conditions

        ' Changes the default value of the new button based on certain conditions
        If BlockInsertSelected IsNot Nothing Then           ' Checks if the attribute is the selected object
            ButtonNew.Tag = "Update.Attribute.Name"         ' Changes the text of the button to update
            ButtonNew.Text = "Update.Attribute.Name"
            Label3.Text = BlockInsertSelected.blok1.Name    ' Makes the default value of the name label to the name of the block
            attributeListele()                              ' Fills the list of attributes from the selected object
        Else                                                ' If the attribute is not the selected object
            ' With no insert selected only the properties tab is left, which then becomes index 0.
            ' The properties tab is selected first: Mono shows no page when the selected one is removed.
            TabControl1.SelectedTab = TabPageProperties
            TabControl1.TabPages.Remove(TabPageAttributes)  ' hides the attributes tab
        End If
    End Sub
    ' Defines a procedure to display the attribute tags in the listview
    Sub attributeListele()

        ListView1.View = View.Details                       ' Sets the details style to listview
        ListView1.LabelEdit = False                         ' Sets the label edit to false so the user cannot directly edit the listview item
        ListView1.AllowColumnReorder = False                ' Allows the user to reorder the columns to false in the listview
        ListView1.FullRowSelect = True                      ' Enables full row select in the listview
        ListView1.Sorting = SortOrder.Ascending             ' Sets the default sorting to acsending
        ListView1.Columns.Clear()                           ' Clears all columns from listview
        ListView1.Columns.Add(GetStr("Tag"), 60, HorizontalAlignment.Left)         ' Adds a column tag of a fixed size to listview
        ListView1.Columns.Add(GetStr("ActGLPNPromt"), 120, HorizontalAlignment.Left)   ' Adds a column promt of a fixed size to listview
        ListView1.Columns.Add(GetStr("DefaultValue"), 60, HorizontalAlignment.Left)    ' Adds a column default of a fixed size to listview
        ListView1.Items.Clear()                             ' Removes all the items from listview

        If BlockInsertSelected.Attributes IsNot Nothing Then
            Dim prompt As String

            For Each attributePtr As IntPtr In BlockInsertSelected.blok1.Objects
                Dim attributedefault1 As Entity = Runtime.InteropServices.GCHandle.FromIntPtr(attributePtr).Target
                Select Case attributedefault1.Type
                    Case ObjectType.Text
                        Dim textEnt As TextObj = attributedefault1
                        If textEnt.AttributeName <> GetStr("assnp.rowprevious") Then
                            For indexattribute As Integer = 0 To BlockInsertSelected.Attributes.Values.Count - 1
                                If BlockInsertSelected.Attributes.Values(indexattribute).Name = textEnt.AttributeName Then
                                    prompt = BlockInsertSelected.Attributes.Values(indexattribute).Promt

                                    'Loads the attribute definition based on the attributes count and attribute tags
                                    Dim item As AttributeStructure = ActiveDoc1.GetAttributeDefinition(textEnt.AttributeName)
                                    Dim lvitem1 As New ListViewItem(item.Name, 0)

                                    Dim attributedefault As AttributeStructureShort

                                    attributedefault = BlockInsertSelected.Attributes.Values(indexattribute)
                                    lvitem1.SubItems.Add(item.Promt)
                                    lvitem1.SubItems.Add(attributedefault.DefaultValue)
                                    ListView1.Items.Add(lvitem1)
                                    lvitem1 = Nothing
                                End If
                            Next
                        End If
                End Select
            Next
            ListView1.Items.Clear()
            ' The list is filled from the insert's attributes, one row each: tag, prompt from the
            ' document definition, and the default value held by the insert.
            For indexattribute As Integer = 0 To BlockInsertSelected.Attributes.Values.Count - 1
                prompt = BlockInsertSelected.Attributes.Values(indexattribute).Name

                'Loads the attribute definition based on the attributes count and attribute tags
                Dim item As AttributeStructure = ActiveDoc1.GetAttributeDefinition(prompt)
                Dim lvitem As New ListViewItem(item.Name, 0)

                Dim attributedefault As AttributeStructureShort

                attributedefault = BlockInsertSelected.Attributes.Values(indexattribute)
                lvitem.SubItems.Add(item.Promt)
                lvitem.SubItems.Add(attributedefault.DefaultValue)
                ListView1.Items.Add(lvitem)
                lvitem = Nothing
            Next
        End If

        ' Selecting the first row raises SelectedIndexChanged, which fills the property controls
        ' from that attribute's definition.
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
            ListView1.Select()
        End If
    End Sub

    ' Defines a procedure which occurs when updating the attributes
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        updateattribute()
    End Sub
    ' Defines a procedure to update the attributes
    Sub updateattribute()
        ' While an insert's attributes are edited, every edit to a bound control writes the whole
        ' form into the document definition at once, so those changes are kept even if the dialog
        ' is then cancelled.
        If _Att = False Then
            ButtonNew.Enabled = True

            ' Only a definition that already exists is changed; a tag with no definition updates
            ' nothing, nor does a new definition's tag that names an existing one.
            If BlockInsertSelected IsNot Nothing AndAlso ActiveDoc1.AttributeDefinitionExists(ComboAttributeName.Text) Then

                Dim attribute As AttributeStructure = ActiveDoc1.GetAttributeDefinition(ComboAttributeName.Text)

                attribute.Name = ComboAttributeName.Text
                attribute.Promt = AttributePrompt.Text
                attribute.DefaultValue = AttributeDefaultValue.Text
                If ComboTextStyle.Text <> GetStr("Attrib.name") Then
                    attribute.TextStyle = ActiveDoc1.GetTextStyle(ComboTextStyle.Text)
                    attribute.TextJustification = ComboJustification.SelectedIndex
                    ' Height and rotation keep their previous values while the text is not a number.
                    Dim numberValue As Double
                    If Double.TryParse(TextBoxHeight.Text, numberValue) Then attribute.TextHeight = numberValue
                    If Double.TryParse(TextBoxRotation.Text, numberValue) Then attribute.TextRotation = numberValue
                    attribute.Invisible = CheckBoxInvisible.Checked
                    attribute.Verify = CheckBoxVerify.Checked
                    attribute.Lock = CheckBoxLockPosition.Checked
                    attribute.Constant = CheckBoxConstant.Checked
                    ' Val reads only the leading number and gives 0 for non-numeric text, for
                    ' example "12abc" gives 12 and "abc" gives 0.
                    attribute.InsertPt.X = Val(TextBoxX.Text)
                    attribute.InsertPt.Y = Val(TextBoxY.Text)
                    attribute.InsertPt.Z = Val(TextBoxZ.Text)
                End If

                ' The definition is looked up by the typed name, so renaming through this call
                ' keeps the same name.
                ActiveDoc1.UpdateAttributeDefinition(ComboAttributeName.Text, attribute, attribute.Name)

            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Runs on focus, not on a text change: the placeholder is swapped for "Attrib.name", and that
    ''' change raises TextChanged and so updateattribute.
    ''' </summary>
    Private Sub label5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAttributeName.GotFocus
        If ComboAttributeName.Text = GetStr("ActLToolsPointNamePromt") Then
            ComboAttributeName.Text = "Attrib.name"
        End If
    End Sub
    Sub LanguageSettings()
        GroupBoxInsertionPoint.Text = GetStr("insertionpoint.prompt")
        CheckBoxSpecifyOnScreen.Text = GetStr("specifyonscreen")
        GroupBoxMode.Text = GetStr("AFGBoxMode")
        CheckBoxVerify.Text = GetStr("Verify")
        CheckBoxInvisible.Text = GetStr("FAHidden")
        GroupBoxAttribute.Text = GetStr("Attribute.Header")
        AttributeLabelTag.Text = GetStr("AFLTagLabel")
        AttributeLabelPropmt.Text = GetStr("AttributePromtLabel")
        AttributeLabelDefault.Text = GetStr("ALDefaultValuePromt.Text")
        LabelJustification.Text = GetStr("justify")
        GroupBoxTextSettings.Text = GetStr("AFGBoxTSettings")
        LabelRotation.Text = GetStr("ALRotationName")
        LabelTextHeight.Text = GetStr("TH")
        LabelTextStyle.Text = GetStr("TS")
        ButtonNew.Text = GetStr("formcadgtools.ok.text")
        ButtonCancel.Text = GetStr("cancel")
        Me.Text = GetStr("Attribute.Header")
    End Sub

    Private Sub CheckBoxSpecifyOnScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSpecifyOnScreen.CheckedChanged

        ' Coordinates can be typed only when the point is not picked on screen.
        If CheckBoxSpecifyOnScreen.Checked = True Then   ' Enables or disables based on the checkstate
            TextBoxX.Enabled = False
            TextBoxY.Enabled = False
            TextBoxZ.Enabled = False
        Else
            TextBoxX.Enabled = True
            TextBoxY.Enabled = True
            TextBoxZ.Enabled = True
        End If
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ComboLayerName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAttributeName.TextChanged
        updateattribute()
    End Sub


    Private Sub TextBoxPromt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttributePrompt.TextChanged
        updateattribute()
    End Sub

    Private Sub TextBoxDefaultValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttributeDefaultValue.TextChanged
        updateattribute()
    End Sub

    Private Sub ComboTextStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTextStyle.SelectedIndexChanged
        updateattribute()
    End Sub

    Private Sub TextBoxHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHeight.TextChanged
        updateattribute()
    End Sub

    Private Sub TextBoxRotation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRotation.TextChanged
        updateattribute()
    End Sub

    Private Sub CheckBoxInvisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxInvisible.CheckedChanged
        updateattribute()
    End Sub

    Private Sub CheckBoxVerify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVerify.CheckedChanged
        updateattribute()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            Dim selectedauai As Integer = 0
            ' The focused row is used when there is one, otherwise the first selected index; any
            ' exception here is shown in a message box and not raised further.
            If ListView1.FocusedItem Is Nothing Then
                selectedauai = ListView1.SelectedIndices(0)
            Else
                selectedauai = ListView1.FocusedItem.Index
            End If
            LabelSelectedAttributeTag.Text = ListView1.Items(selectedauai).Text

            Dim definitionauai = ActiveDoc1.AttributeDefinitions.GetAttributeDefinition(LabelSelectedAttributeTag.Text)
            Dim attributedefault As AttributeStructure
            attributedefault = definitionauai
            TextBox1.Enabled = True
            ' A constant attribute's value cannot be edited from this list.
            If attributedefault.Constant = True Then
                TextBox1.Enabled = False
            End If
            TextBox1.Text = ListView1.Items(selectedauai).SubItems(2).Text
            ' Must come after TextBox1 is set, because that assignment raises TextChanged, which
            ' enables the button.
            ButtonNew.Enabled = False

            ' Locks updates so that filling the controls below does not write back into the
            ' definition.
            _Att = True

            ComboAttributeName.Text = attributedefault.Name
            AttributePrompt.Text = attributedefault.Promt
            AttributeDefaultValue.Text = attributedefault.DefaultValue
            If attributedefault.TextStyle IsNot Nothing Then
                ComboTextStyle.Text = attributedefault.TextStyle.Name
            End If

            ComboJustification.Text = attributedefault.TextJustification

            TextBoxHeight.Text = attributedefault.TextHeight
            TextBoxRotation.Text = attributedefault.TextRotation
            CheckBoxInvisible.Checked = attributedefault.Invisible
            CheckBoxVerify.Checked = attributedefault.Verify
            CheckBoxLockPosition.Checked = attributedefault.Lock
            CheckBoxConstant.Checked = attributedefault.Constant

            ComboJustification.Text = attributedefault.TextJustification

            If attributedefault.TextStyle IsNot Nothing Then
                ComboTextStyle.Text = attributedefault.TextStyle.Name
            End If

            TextBoxX.Text = attributedefault.InsertPt.X
            TextBoxY.Text = attributedefault.InsertPt.Y
            TextBoxZ.Text = attributedefault.InsertPt.Z

            ' If anything above throws, _Att stays True and later edits of the property controls
            ' are not saved.
            _Att = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Index 0 is the attributes tab only when that tab was not removed while loading.
        If TabControl1.SelectedIndex = 0 Then
            ListView1.Select()
        End If
    End Sub

    Private Sub AttributeForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Saved on every close, cancel included; StartPosition is Manual, so the form's position
        ' is not chosen by Windows.
        lastattributeLocation = Me.Location

    End Sub

    Private Sub CheckBoxConstant_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxConstant.CheckedChanged
        updateattribute()
    End Sub

    Private Sub CheckBoxLockPosition_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxLockPosition.CheckedChanged
        updateattribute()
    End Sub

    Private Sub TextBoxDefinitionValue_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Editing the selected attribute's value enables the update button again.
        ButtonNew.Enabled = True
    End Sub

End Class
