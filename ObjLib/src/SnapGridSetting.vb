''' <summary>
''' Dialog that edits the active drawing's snap and grid spacing, grid visibility, polar tracking
''' angles and object snap toggles, all held on ActiveDoc1. Load copies every setting into the
''' controls and sets their captions through GetStr. saveMySetting, reached from OK or the Escape
''' key, checks the numeric fields, writes the values back, redraws and closes. The polar angle list
''' is different: New and Delete change ActiveDoc1.polarProp at once and rebuild ListBox1 from it,
''' so those edits remain even after Cancel. Each object snap checkbox shows dark blue when checked
''' and black when not, kept in step by its own handler and by CheckColorValidate.
''' </summary>
Public Class SnapGridSetting
    ' Text constants whose value is not in the repository hold their own name.
    Private Const GetStr_96 As String = "GetStr_96"
    Private Const GetStr_97 As String = "GetStr_97"
    Private Const GetStr_98 As String = "GetStr_98"
    Private Const GetStr_99 As String = "GetStr_99"
    Private Const GetStr_100 As String = "GetStr_100"
    Private Const GetStr_101 As String = "GetStr_101"
    Private Const GetStr_102 As String = "GetStr_102"
    Private Const GetStr_103 As String = "GetStr_103"
    Private Const GetStr_104 As String = "GetStr_104"
    Private Const GetStr_105 As String = "GetStr_105"
    Private Const GetStr_106 As String = "GetStr_106"
    Private Const GetStr_107 As String = "GetStr_107"
    Private Const GetStr_108 As String = "GetStr_108"
    Private Const GetStr_109 As String = "GetStr_109"
    Private Const GetStr_110 As String = "GetStr_110"
    Private Const GetStr_111 As String = "GetStr_111"
    Private Const GetStr_112 As String = "GetStr_112"
    Private Const GetStr_113 As String = "GetStr_113"
    Private Const GetStr_114 As String = "GetStr_114"
    Private Const GetStr_115 As String = "GetStr_115"
    Private Const GetStr_116 As String = "GetStr_116"
    Private Const GetStr_117 As String = "GetStr_117"
    Private Const GetStr_118 As String = "GetStr_118"
    Private Const GetStr_119 As String = "GetStr_119"
    Private Const GetStr_120 As String = "GetStr_120"
    Private Const GetStr_121 As String = "GetStr_121"
    Private Const GetStr_122 As String = "GetStr_122"
    Private Const GetStr_123 As String = "GetStr_123"
    Private Const GetStr_124 As String = "GetStr_124"
    Private Const GetStr_125 As String = "GetStr_125"
    Private Const GetStr_126 As String = "GetStr_126"
    Private Const GetStr_127 As String = "GetStr_127"
    Private Const GetStr_128 As String = "GetStr_128"
    Private Const GetStr_129 As String = "GetStr_129"
    Private Const GetStr_130 As String = "GetStr_130"
    Private Const GetStr_131 As String = "GetStr_131"
    Private Const GetStr_132 As String = "GetStr_132"
    Private Const GetStr_133 As String = "GetStr_133"
    Private Const GetStr_134 As String = "GetStr_134"
    Private Const GetStr_135 As String = "GetStr_135"
    Private Const GetStr_136 As String = "GetStr_136"
    Private Const GetStr_137 As String = "GetStr_137"
    Private Const Cancel_2 As String = "Cancel_2"
    Private Const Ellipse3p_28 As String = "Ellipse3p_28"
    ''' <summary>
    ''' Opening tab, read only once in Load. Values 0, 1 and 2 pick that tab; any other value leaves
    ''' TabControl1 on its designer default.
    ''' </summary>
    Public ActiveTab As Integer
    Public Sub New()
        ' Defaults to the first tab. A caller that wants another tab must set ActiveTab after
        ' construction and before the form is shown, so that Load sees it.
        ActiveTab = 0
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub SnapGridSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ActiveDoc1.SnapGap.X
        TextBox2.Text = ActiveDoc1.SnapGap.Y
        ' Grid X goes to TextBox6 and grid Y to TextBox5, the reverse of their numbering.
        ' saveMySetting reads them the same way round.
        TextBox6.Text = ActiveDoc1.GridGap.X
        TextBox5.Text = ActiveDoc1.GridGap.Y
        ' GridGap.Z holds the bold line count, and the index counts down from 30; for example, Z =
        ' 5 selects index 25. Saving reads the selected text with Val, not the index. The two
        ' agree only if index i holds the text 30 - i.
        BoldLineEvery.SelectedIndex = 30 - Val(ActiveDoc1.GridGap.Z)
        CheckBoxSnapToGridNodes.Checked = ActiveDoc1.SnapToGridNodes
        CheckBoxShowGrid.Checked = ActiveDoc1.GridVisible
        ComboBox3.SelectedIndex = ActiveDoc1.SnapShape
        ComboBox4.SelectedIndex = ActiveDoc1.SnapType
        ' Set through Text rather than SelectedIndex, so an angle that is not one of the combo's
        ' items still shows. Saving parses it back with Double.TryParse.
        ComboIncreamentAngles.Text = ActiveDoc1.SnapAngle
        ListBox1.Items.Clear()
        ' Reads PolarAngleInc entries through polarProp's indexer, starting at 0; a count of 0
        ' leaves the list empty. New and Delete run this same rebuild.
        For m = 0 To ActiveDoc1.polarProp.PolarAngleInc - 1
            ListBox1.Items.Add(ActiveDoc1.polarProp(m))
        Next
        If ActiveDoc1.PolarTrackingOn Then
            CheckBoxPolarTrackingOn.Checked = True
        Else
            CheckBoxPolarTrackingOn.Checked = False
        End If
        ' Values outside 0 to 2 fall through with no case, so the tab control stays where the
        ' designer left it.
        Select Case ActiveTab
            Case 0
                TabControl1.SelectedIndex = 0
            Case 1
                TabControl1.SelectedIndex = 1
            Case 2
                TabControl1.SelectedIndex = 2
        End Select

        ' Any PolarMeaure other than 0 shows as relative. Saving writes back only 0 or 1, so a
        ' stored 2 becomes 1 after OK.
        If ActiveDoc1.PolarMeaure = 0 Then
            RadioButtonAbsolute.Checked = True
        Else
            RadioButtonRelativetoLastSegment.Checked = True
        End If
        ' CheckObjectSnapOn carries PolarLimitTicks and ObjectSnapTrackingOn carries PolarLimit.
        ' saveMySetting writes them back in the same pairing, so both sides must change together
        ' if either control is rebound.
        CheckObjectSnapOn.Checked = ActiveDoc1.PolarLimitTicks
        ObjectSnapTrackingOn.Checked = ActiveDoc1.PolarLimit
        Dim snp As ObjSnaps
        snp = ActiveDoc1.Snaps
        ' Each of the thirteen snap flags maps to one checkbox. Setting Checked here raises that
        ' box's CheckStateChanged handler, which colours it.
        CheckEnd.Checked = snp.Endpoint
        CheckMid.Checked = snp.Midpoint
        CheckCenter.Checked = snp.Center
        CheckNode.Checked = snp.Node
        checkQuadrant.Checked = snp.Quadrant
        CheckIntersection.Checked = snp.Intersection
        CheckExtention.Checked = snp.Extension
        CheckInsertion.Checked = snp.Insertion
        CheckPerpendicular.Checked = snp.Perpendicular
        CheckTangent.Checked = snp.Tangent
        CheckNearest.Checked = snp.Nearest
        CheckApparent.Checked = snp.ApparentIntersection
        CheckParallel.Checked = snp.Parallel


        ' Captions are fetched by key through GetStr after the values are loaded. Changing a key
        ' constant changes only the caption, never the setting.
        TabGrid.Text = GetStr(GetStr_96)
        TabPolar.Text = GetStr(GetStr_97)
        TabSnap.Text = GetStr(GetStr_98)
        GroupBoxSnapSpacing.Text = GetStr(GetStr_99)
        LabelSnapXSpacing.Text = GetStr(GetStr_100)
        LabelSnapYSpacing.Text = GetStr(GetStr_101)
        GroupBoxGridSpacing.Text = GetStr(GetStr_102)
        LabelGridXSpacing.Text = GetStr(GetStr_103)
        LabelGridYSpacing.Text = GetStr(GetStr_104)
        LabelBoldLineEvery.Text = GetStr(GetStr_105)
        LabelGridType.Text = GetStr(GetStr_106)
        LabelGridBoldType.Text = GetStr(GetStr_107)
        CheckBoxSnapToGridNodes.Text = GetStr(GetStr_108)
        ' These keys are passed as literal text rather than through constants.
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCancel.Text = GetStr(Cancel_2)
        CheckBoxPolarTrackingOn.Text = GetStr(GetStr_109)
        GroupBoxPolarAngleSetting.Text = GetStr(GetStr_110)
        LabelIncreamentAngle.Text = GetStr(GetStr_111)
        LabelAdditionalAngle.Text = GetStr(GetStr_112)
        ButtonNew.Text = GetStr(GetStr_113)
        ButtonDelete.Text = GetStr(GetStr_114)
        GroupBoxPolarAngleMeasurement.Text = GetStr(GetStr_115)
        RadioButtonAbsolute.Text = GetStr(GetStr_116)
        RadioButtonRelativetoLastSegment.Text = GetStr(GetStr_117)
        CheckObjectSnapOn.Text = GetStr(GetStr_118)
        ObjectSnapTrackingOn.Text = GetStr(GetStr_122)

        ' Every snap checkbox and the Select All and Clear All buttons get a "~" in front of the
        ' fetched caption; no other control does.
        CheckEnd.Text = "~" & GetStr("CheckEnd")
        CheckMid.Text = "~" & GetStr("CheckMid")
        CheckCenter.Text = "~" & GetStr(GetStr_120)
        CheckNode.Text = "~" & GetStr(GetStr_119)
        checkQuadrant.Text = "~" & GetStr(GetStr_123)
        CheckIntersection.Text = "~" & GetStr(GetStr_124)
        CheckExtention.Text = "~" & GetStr(GetStr_125)
        CheckInsertion.Text = "~" & GetStr(GetStr_126)
        CheckPerpendicular.Text = "~" & GetStr(GetStr_121)
        CheckTangent.Text = "~" & GetStr(GetStr_127)
        CheckNearest.Text = "~" & GetStr(GetStr_128)
        CheckApparent.Text = "~" & GetStr(GetStr_129)
        CheckParallel.Text = "~" & GetStr(GetStr_130)
        ButtonSelectAll.Text = "~" & GetStr(GetStr_131)
        ButtonClearAll.Text = "~" & GetStr(GetStr_132)
        ' The window title comes from the same caption lookup.
        Me.Text = GetStr(GetStr_133)
    End Sub

    ''' <summary>
    ''' OK only starts the save. The form closes inside saveMySetting, and only when every check
    ''' passes.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        saveMySetting()
    End Sub

    ''' <summary>
    ''' Checks the four spacing fields, the bold line count and the increment angle in order and stops at the first
    ''' failure, leaving the dialog open with focus on that field. Only when all pass are the rest
    ''' written, the drawing redrawn and the form closed.
    ''' </summary>
    Sub saveMySetting()
        ' SnapGap is stored as soon as both snap fields parse, before the grid fields are checked.
        ' If snap X is "2", snap Y is "3" and grid X is "abc", SnapGap becomes (2, 3) while the
        ' dialog stays open.
        Dim SPT As Vector
        ' Each failed parse shows the same GetStr_134 message and puts focus back in the field
        ' that failed.
        If SPT.toDouble(TextBox1.Text, SPT.X) = False Then
            MsgBox(GetStr(GetStr_134), , )
            TextBox1.Focus()
            Exit Sub
        End If
        If SPT.toDouble(TextBox2.Text, SPT.Y) = False Then
            MsgBox(GetStr(GetStr_134), , )
            TextBox2.Focus()
            Exit Sub
        End If
        ActiveDoc1.SnapGap = SPT
        Dim GPT As Vector
        If GPT.toDouble(TextBox6.Text, GPT.X) = False Then
            MsgBox(GetStr(GetStr_134), , )
            TextBox6.Focus()
            Exit Sub
        End If
        If GPT.toDouble(TextBox5.Text, GPT.Y) = False Then
            MsgBox(GetStr(GetStr_134), , )
            TextBox5.Focus()
            Exit Sub
        End If
        ' Val reads only the leading number, so "", "abc" and "0" all give 0 and are rejected,
        ' while "5x" gives 5 and passes.
        If Val(BoldLineEvery.Text) = 0 Then
            MsgBox(GetStr(GetStr_135), , )
            BoldLineEvery.Focus()
            Exit Sub
        End If
        Dim SnapAng As Double
        ' Double.TryParse uses the current culture; empty text fails and keeps the dialog open.
        If Double.TryParse(ComboIncreamentAngles.Text, SnapAng) = False Then
            MsgBox(GetStr(GetStr_134), , )
            ComboIncreamentAngles.Focus()
            Exit Sub
        End If
        ' The same Val result checked above becomes the bold line count stored in Z. For example,
        ' "5" stores 5, which Load turns into index 25 next time.
        GPT.Z = Val(BoldLineEvery.Text)
        ActiveDoc1.GridGap = GPT
        ' GridType is set to 0 on every save; no control on this form feeds it.
        ActiveDoc1.GridType = 0
        If CheckBoxSnapToGridNodes.Checked = True Then
            ActiveDoc1.SnapToGridNodes = True
        Else
            ActiveDoc1.SnapToGridNodes = False
        End If
        If ObjectSnapTrackingOn.Checked = True Then
            ActiveDoc1.PolarLimit = True
        Else
            ActiveDoc1.PolarLimit = False
        End If
        If CheckBoxShowGrid.Checked = True Then
            ActiveDoc1.GridVisible = True
        Else
            ActiveDoc1.GridVisible = False
        End If
        ' SelectedIndex is stored unchecked, so an empty selection is written as -1.
        ActiveDoc1.SnapShape = ComboBox3.SelectedIndex
        ActiveDoc1.SnapType = ComboBox4.SelectedIndex
        ActiveDoc1.SnapAngle = SnapAng
        If CheckBoxPolarTrackingOn.Checked = True Then
            ActiveDoc1.PolarTrackingOn = True
        Else
            ActiveDoc1.PolarTrackingOn = False
        End If
        If RadioButtonAbsolute.Checked = True Then
            ActiveDoc1.PolarMeaure = 0
        Else
            ActiveDoc1.PolarMeaure = 1
        End If
        ActiveDoc1.PolarLimitTicks = CheckObjectSnapOn.Checked
        ' A fresh ObjSnaps is filled from the thirteen boxes and replaces ActiveDoc1.Snaps whole.
        ' Any member not assigned here keeps whatever New gives it.
        Dim SnapOp As New ObjSnaps
        SnapOp.Endpoint = CheckEnd.Checked
        SnapOp.Midpoint = CheckMid.Checked
        SnapOp.Center = CheckCenter.Checked
        SnapOp.Node = CheckNode.Checked
        SnapOp.Quadrant = checkQuadrant.Checked
        SnapOp.Intersection = CheckIntersection.Checked
        SnapOp.Extension = CheckExtention.Checked
        SnapOp.Insertion = CheckInsertion.Checked
        SnapOp.Perpendicular = CheckPerpendicular.Checked
        SnapOp.Tangent = CheckTangent.Checked
        SnapOp.Nearest = CheckNearest.Checked
        SnapOp.ApparentIntersection = CheckApparent.Checked
        SnapOp.Parallel = CheckParallel.Checked
        ActiveDoc1.Snaps = SnapOp
        ' The redraw comes after every field is written, so it uses the new settings. Close comes
        ' last, after the main form's refresh.
        ActiveDoc1.redrawall()
        ActiveMainform1.RefershReflist()
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Escape runs the full save, just like OK. A failed check keeps the form open; otherwise the
    ''' changes are applied and the form closes.
    ''' </summary>
    Private Sub SnapGridSetting_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then saveMySetting()
    End Sub

    ''' <summary>
    ''' Gives the same Escape behaviour when the tab control has focus.
    ''' </summary>
    Private Sub TabControl1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabControl1.KeyDown

        If e.KeyCode = Keys.Escape Then saveMySetting()
    End Sub
    ''' <summary>
    ''' Swallows the culture's group separator key (for example "," in en-US) by marking the key as
    ''' handled. Only typed keys pass through KeyPress, so pasted text is not filtered.
    ''' Convert.ToChar needs the separator to be exactly one character.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Same group separator filter as TextBox1, for snap Y.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Same group separator filter, for grid X.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Same group separator filter, for grid Y.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim sep As String
        sep = Convert.ToChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        If e.KeyChar = sep Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a polar angle to the document straight away, not at save time, so Cancel does not undo
    ''' it.
    ''' </summary>
    Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        Dim A As Double
        Dim AText As String
        ' The prompt, title and default text are passed as the constants themselves. Cancelling
        ' the box returns "", which fails the parse below and exits.
        AText = InputBox(GetStr_136, GetStr_137,
                     Ellipse3p_28, -1, -1)
        If Double.TryParse(AText, A) = False Then Exit Sub
        ' Contains matches with each item's Equals, so a duplicate is caught only when the listed
        ' item equals the boxed Double A. If it matches, nothing is added, but the list is still
        ' rebuilt.
        If ListBox1.Items.Contains(A) = False Then
            ActiveDoc1.polarProp.addPolarAngle(A)
        End If

        ' Rebuilds from polarProp rather than adding A locally, so the list shows whatever order
        ' and content addPolarAngle produced.
        ListBox1.Items.Clear()
        For m = 0 To ActiveDoc1.polarProp.PolarAngleInc - 1
            ListBox1.Items.Add(ActiveDoc1.polarProp(m))
        Next
    End Sub

    ''' <summary>
    ''' The LabelAdditionalAngle checkbox gates the New button: New is enabled only while the box is
    ''' checked.
    ''' </summary>
    Private Sub LabelAdditionalAngle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelAdditionalAngle.CheckedChanged
        If LabelAdditionalAngle.Checked = True Then
            ButtonNew.Enabled = True
        Else
            ButtonNew.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' With no selection (SelectedIndex -1), nothing is removed and the list is just rebuilt. The
    ''' selected item object itself is passed to removePolarAngle, and the change reaches the
    ''' document at once.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDelete.Click
        If ListBox1.SelectedIndex > -1 Then ActiveDoc1.polarProp.removePolarAngle(ListBox1.SelectedItem)
        ' Clearing the items also clears the selection, so a second Delete press does nothing
        ' until an item is picked again.
        ListBox1.Items.Clear()
        For m = 0 To ActiveDoc1.polarProp.PolarAngleInc - 1
            ListBox1.Items.Add(ActiveDoc1.polarProp(m))
        Next
    End Sub

    ''' <summary>
    ''' Enables Delete once an angle is selected while the additional-angle box is checked; this
    ''' handler never disables it.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If LabelAdditionalAngle.Checked = True Then
            ButtonDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Recolours all thirteen snap boxes in one pass, using the same rule as their individual
    ''' handlers: dark blue when checked, black when not.
    ''' </summary>
    Public Sub CheckColorValidate()
        If CheckEnd.Checked Then
            CheckEnd.ForeColor = Color.DarkBlue
        Else
            CheckEnd.ForeColor = Color.Black
        End If
        If CheckMid.Checked Then
            CheckMid.ForeColor = Color.DarkBlue
        Else
            CheckMid.ForeColor = Color.Black
        End If
        If CheckCenter.Checked Then
            CheckCenter.ForeColor = Color.DarkBlue
        Else
            CheckCenter.ForeColor = Color.Black
        End If
        If CheckNode.Checked Then
            CheckNode.ForeColor = Color.DarkBlue
        Else
            CheckNode.ForeColor = Color.Black
        End If
        If checkQuadrant.Checked Then
            checkQuadrant.ForeColor = Color.DarkBlue
        Else
            checkQuadrant.ForeColor = Color.Black
        End If
        If CheckIntersection.Checked Then
            CheckIntersection.ForeColor = Color.DarkBlue
        Else
            CheckIntersection.ForeColor = Color.Black
        End If
        If CheckExtention.Checked Then
            CheckExtention.ForeColor = Color.DarkBlue
        Else
            CheckExtention.ForeColor = Color.Black
        End If
        If CheckInsertion.Checked Then
            CheckInsertion.ForeColor = Color.DarkBlue
        Else
            CheckInsertion.ForeColor = Color.Black
        End If
        If CheckPerpendicular.Checked Then
            CheckPerpendicular.ForeColor = Color.DarkBlue
        Else
            CheckPerpendicular.ForeColor = Color.Black
        End If
        If CheckTangent.Checked Then
            CheckTangent.ForeColor = Color.DarkBlue
        Else
            CheckTangent.ForeColor = Color.Black
        End If
        If CheckNearest.Checked Then
            CheckNearest.ForeColor = Color.DarkBlue
        Else
            CheckNearest.ForeColor = Color.Black
        End If
        If CheckApparent.Checked Then
            CheckApparent.ForeColor = Color.DarkBlue
        Else
            CheckApparent.ForeColor = Color.Black
        End If
        If CheckParallel.Checked Then
            CheckParallel.ForeColor = Color.DarkBlue
        Else
            CheckParallel.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' CheckStateChanged fires on every real change, whether from the user, Load, or Select All and
    ''' Clear All, so the colour follows the state.
    ''' </summary>
    Private Sub CheckEnd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckEnd.CheckStateChanged
        If CheckEnd.Checked Then
            CheckEnd.ForeColor = Color.DarkBlue
        Else
            CheckEnd.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckMid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckMid.CheckStateChanged
        If CheckMid.Checked Then
            CheckMid.ForeColor = Color.DarkBlue
        Else
            CheckMid.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckCenter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCenter.CheckStateChanged
        If CheckCenter.Checked Then
            CheckCenter.ForeColor = Color.DarkBlue
        Else
            CheckCenter.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckNode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNode.CheckStateChanged
        If CheckNode.Checked Then
            CheckNode.ForeColor = Color.DarkBlue
        Else
            CheckNode.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckQuadrant_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkQuadrant.CheckStateChanged
        If checkQuadrant.Checked Then
            checkQuadrant.ForeColor = Color.DarkBlue
        Else
            checkQuadrant.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckInt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckIntersection.CheckStateChanged
        If CheckIntersection.Checked Then
            CheckIntersection.ForeColor = Color.DarkBlue
        Else
            CheckIntersection.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckExt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckExtention.CheckStateChanged
        If CheckExtention.Checked Then
            CheckExtention.ForeColor = Color.DarkBlue
        Else
            CheckExtention.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckInsert_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckInsertion.CheckStateChanged
        If CheckInsertion.Checked Then
            CheckInsertion.ForeColor = Color.DarkBlue
        Else
            CheckInsertion.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckPer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckPerpendicular.CheckStateChanged
        If CheckPerpendicular.Checked Then
            CheckPerpendicular.ForeColor = Color.DarkBlue
        Else
            CheckPerpendicular.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckTan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckTangent.CheckStateChanged
        If CheckTangent.Checked Then
            CheckTangent.ForeColor = Color.DarkBlue
        Else
            CheckTangent.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckNearest_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNearest.CheckStateChanged
        If CheckNearest.Checked Then
            CheckNearest.ForeColor = Color.DarkBlue
        Else
            CheckNearest.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckApp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckApparent.CheckStateChanged
        If CheckApparent.Checked Then
            CheckApparent.ForeColor = Color.DarkBlue
        Else
            CheckApparent.ForeColor = Color.Black
        End If
    End Sub

    Private Sub CheckPar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckParallel.CheckStateChanged
        If CheckParallel.Checked Then
            CheckParallel.ForeColor = Color.DarkBlue
        Else
            CheckParallel.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the form gains focus, so every box's colour matches its state even when a
    ''' box's value did not change in Load.
    ''' </summary>
    Private Sub SnapGridSetting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        CheckColorValidate()
    End Sub

    ''' <summary>
    ''' Each box that actually changes raises its own handler and turns dark blue; boxes already
    ''' checked raise nothing. Nothing reaches the document until the save.
    ''' </summary>
    Private Sub ButtonSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSelectAll.Click
        CheckEnd.Checked = True
        CheckMid.Checked = True
        CheckCenter.Checked = True
        CheckNode.Checked = True
        checkQuadrant.Checked = True
        CheckIntersection.Checked = True
        CheckExtention.Checked = True
        CheckInsertion.Checked = True
        CheckPerpendicular.Checked = True
        CheckTangent.Checked = True
        CheckNearest.Checked = True
        CheckApparent.Checked = True
        CheckParallel.Checked = True
    End Sub

    ''' <summary>
    ''' Clears all thirteen boxes; each one that changes turns black through its handler. The
    ''' document is untouched until OK or Escape saves.
    ''' </summary>
    Private Sub ButtonClearAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClearAll.Click
        CheckEnd.Checked = False
        CheckMid.Checked = False
        CheckCenter.Checked = False
        CheckNode.Checked = False
        checkQuadrant.Checked = False
        CheckIntersection.Checked = False
        CheckExtention.Checked = False
        CheckInsertion.Checked = False
        CheckPerpendicular.Checked = False
        CheckTangent.Checked = False
        CheckNearest.Checked = False
        CheckApparent.Checked = False
        CheckParallel.Checked = False
    End Sub
End Class
