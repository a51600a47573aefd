' Loads the saved settings profiles from a binary file beside the executable, shows the active
' profile in the form's controls, and on OK copies the controls back into that profile, rewrites
' the file and closes. The converter path and the open-after-load flag are kept in the per-user
' registry through GetSetting and SaveSetting rather than only in the profile. Colour combo boxes
' are owner-drawn: ComboColorsFill builds items whose Tag is a named colour constant or an "R,G,B"
' string, GetItemColor turns a Tag into a Color, and ComboColorDrawItem paints a swatch and the
' tag text. ComboColorUpdate links these: it turns a 0..1 Vector into RGB, records it in
' _ColorCollection, rebuilds one combo and selects the matching entry. _OnLoading is raised while
' controls are changed from code.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports VectorStructure
Imports System.Timers


Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form
    ' GetItemColor splits the custom "R,G,B" colour strings on commas.
    Private Const ColorDelimeter As String = ","
    ' A file-dialog filter needs "description|pattern"; the description is not in the repository.
    Private Const txtETMEXE As String = "txtETMEXE|*.*"
    ''' <summary>
    ''' Placeholder for the hidden table of tab names: returns the number as its key.
    ''' </summary>
    Private Shared Function TabConf(ByVal n As Integer) As String
        ' TabConf(8) therefore yields "8", the text the selection-condition handler compares with
        ' the selected tab's Name.
        Return CStr(n)
    End Function
    ' Text constants whose value is not in the repository hold their own name.
    Private Const conLayerColorRed As String = "conLayerColorRed"
    Private Const conLayerColorYellow As String = "conLayerColorYellow"
    Private Const conLayerColorGreen As String = "conLayerColorGreen"
    Private Const conLayerColorCyan As String = "conLayerColorCyan"
    Private Const conLayerColorBlue As String = "conLayerColorBlue"
    Private Const conLayerColorMagenta As String = "conLayerColorMagenta"
    Private Const conLayerColorWhite As String = "conLayerColorWhite"
    Private Const conLayerColorGray As String = "conLayerColorGray"
    Private Const conLayerColorLtGray As String = "conLayerColorLtGray"
    Private Const conLayerColorBlack As String = "conLayerColorBlack"
    Private Const conLayerColorByBlock As String = "conLayerColorByBlock"
    Private Const conLayerColorByLayer As String = "conLayerColorByLayer"
    Private Const conLayerColorFromDialog As String = "conLayerColorFromDialog"
    Private Const strETDrawingStgCvr As String = "strETDrawingStgCvr"
    Private Const strETMEXE As String = "strETMEXE"
    Private Const AppName As String = "AppName"
    Private Const objectArxapp As String = "objectArxapp"
    Private Const EtdrawingNode As String = "EtdrawingNode"
    Private Const EtdrawingPath As String = "EtdrawingPath"
    Private Const defaultEtdrawingPath As String = "defaultEtdrawingPath"
    Private Const strwrongPname As String = "strwrongPname"
    Private Const strwrongETMEXE As String = "strwrongETMEXE"
    Private Const ProgramSetiingName As String = "ProgramSetiingName"
    Private Const ProgramOnSavedAfterFileLoaded As String = "ProgramOnSavedAfterFileLoaded"
    Private Const dataUserProfileListName As String = "dataUserProfileListName"
    Private Const dataUserTemporarilySaveed As String = "dataUserTemporarilySaveed"

    ''' <summary>
    ''' Set to True before controls are filled or selected from code and back to False afterwards,
    ''' marking those changes as not made by the user.
    ''' </summary>
    Dim _OnLoading As Boolean
    ''' <summary>
    ''' Working profile for the form: LoadProfiles fills it, the crosshair scroll handler and OK
    ''' edit it, and OK stores it back into GlobalSettingsCollection under its Name.
    ''' </summary>
    Dim _OptionStr As GlobalSettingsStructure
    ''' <summary>
    ''' Custom colour strings keyed by their own text, so each appears once; it lives as long as the
    ''' form, so colours added for one combo are also listed in every combo filled later.
    ''' </summary>
    Dim _ColorCollection As New Collection

    ''' <summary>
    ''' Runs LoadProfiles first so _OptionStr and the controls hold the active profile before the
    ''' registry values below are applied over them.
    ''' </summary>
    Private Sub FormOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load, Me.Closing

        'Load all of the program option into list,
        'and load all of the option into the flexgrid

        _OnLoading = True 'Block anyclick event;

        LoadProfiles()        ' Load profiles into the combobox
        LanguageSetting()

        If _OptionStr.Selection_Modes_UseShiftToAdd <> 0 Then
            Me.CheckShiftEdit.Checked = True
        End If

        ' GetSetting returns the fourth argument when the key is missing; this value replaces the
        ' File_ConverterPath that LoadDataToForm put in the same box.
        Me.txtFile_ConvPath.Text = GetSetting(objectArxapp, EtdrawingNode, EtdrawingPath, defaultEtdrawingPath)
        ' GetSetting returns text; with Option Strict Off the If converts "True"/"False" to
        ' Boolean, and the default True leaves the box checked until a value has been saved.
        If GetSetting(objectArxapp, ProgramSetiingName, ProgramOnSavedAfterFileLoaded, True) Then
            Me.CheckDwgDxfFileOpen.Checked = True
        Else
            Me.CheckDwgDxfFileOpen.Checked = False
        End If

        _OnLoading = False

    End Sub

    ''' <summary>
    ''' Re-reads the profile file when present, lists every profile name, selects the active one and
    ''' shows it; if the file is absent the existing GlobalSettingsCollection is listed as it is.
    ''' </summary>
    Public Sub LoadProfiles()       ' Load Profiles into Listbox
        Dim GlobalProfleStr As GlobalSettingsStructure
        Dim GlobalSettingFStream As FileStream

        _OnLoading = True ' block anyclick event

        ListSetConfig.Items.Clear()

        ' StartupPath and the file name are joined by plain concatenation, with no separator
        ' inserted between them.
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & dataUserProfileListName) Then
            Dim GlobalSettingBinaryF As BinaryFormatter = New BinaryFormatter
            GlobalSettingFStream = New FileStream(System.Windows.Forms.Application.StartupPath & dataUserProfileListName, FileMode.Open)
            ' The whole collection is replaced by the deserialised one; DirectCast throws if the
            ' file holds any other type.
            GlobalSettingsCollection = DirectCast(GlobalSettingBinaryF.Deserialize(GlobalSettingFStream), Collection)
            GlobalSettingFStream.Close()
        End If

        ' Collection enumeration follows insertion order, which is the order the OK handler wrote
        ' the profiles in.
        For Each GlobalProfleStr In GlobalSettingsCollection

            ListSetConfig.Items.Add(GlobalProfleStr.Name)

        Next GlobalProfleStr

        _OnLoading = False

        ListSetConfig.SelectedItem = ActiveGlobalSettings.Name
        ' Topic index 0 is chosen before LoadDataToForm, which passes this index on to
        ' listboxContextSelectedChanges.
        Me.OPGridTopicList.SelectedIndex = 0

        ' Item with a String uses it as the key, so this lookup relies on each profile being
        ' stored under its Name, as the OK handler does; a missing key throws.
        _OptionStr = GlobalSettingsCollection.Item(ListSetConfig.SelectedItem)
        txtProfileName2.Text = _OptionStr.Name

        Call LoadDataToForm(_OptionStr)

    End Sub
    ''' <summary>
    ''' Rebuilds the list in a fixed order: ten named entries, then the custom strings in insertion
    ''' order, then the dialog entry last. With two custom colours the list has 13 items and the
    ''' dialog entry is index 12.
    ''' </summary>
    Public Sub ComboColorsFill(ByVal ComboBox1 As ComboBox)
        Dim lviColor As ListViewItem
        Dim strColor As String

        _OnLoading = True

        ' Clearing first lets the method be called again for the same combo without duplicating
        ' entries.
        ComboBox1.Items.Clear()

        ' Add standard colors to the ComboBox Control.
        lviColor = New ListViewItem()
        ' Items carry no text; the Tag alone decides both the drawn swatch and the drawn label.
        lviColor.Tag = conLayerColorRed
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorYellow
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorGreen
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorCyan
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorBlue
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorMagenta
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorWhite
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorBlack
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorByBlock
        ComboBox1.Items.Add(lviColor)

        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorByLayer
        ComboBox1.Items.Add(lviColor)

        ' Add the custom color strings from the _ColorCollection to the ComboBox control.
        For Each strColor In _ColorCollection

            ' The "R,G,B" string itself is the Tag, so GetItemColor parses it back into the same
            ' colour.
            lviColor = New ListViewItem()
            lviColor.Tag = strColor
            ComboBox1.Items.Add(lviColor)

        Next

        ' Added last so it always follows the custom colours; ComboColorDrawItem draws it without
        ' a swatch.
        lviColor = New ListViewItem()
        lviColor.Tag = conLayerColorFromDialog
        ComboBox1.Items.Add(lviColor)

        _OnLoading = False
    End Sub

    ''' <summary>
    ''' Copies every profile field into its control; integer flags count as checked when nonzero,
    ''' matching the -1/0 values the OK handler writes.
    ''' </summary>
    Private Sub LoadDataToForm(ByVal GlobalSettings As GlobalSettingsStructure)    'Load the GlobalSetting into Form text
        ' The profile loaded is the working copy the colour rows show and edit.
        newData = GlobalSettings
        'Display Tab
        CbColorTheme.SelectedIndex = GlobalSettings.Window_ColorScheme

        ' Called with the topic index LoadProfiles set just before this method runs.
        listboxContextSelectedChanges(Me.OPGridTopicList.SelectedIndex)

        CheckLayoutSheet.Checked = (GlobalSettings.Window_LayoutDisplayPageTab <> 0)
        CheckDspPrintArea.Checked = (GlobalSettings.Window_LayoutDisplayPrintableArea <> 0)
        CheckDsPrBackground.Checked = (GlobalSettings.Window_LayoutDisplayPaperBackground <> 0)
        ' ScrollBar.Value throws ArgumentOutOfRangeException when the stored size lies outside the
        ' bar's Minimum..Maximum, so stored sizes must fit the bars' ranges.
        ScrollBarCrossSize.Value = GlobalSettings.Window_Cursor_CrosshairSize
        TextArcCreaseSeg.Text = CStr(GlobalSettings.Window_DisplayResArcSegment)
        TextPolyCurveSeg.Text = CStr(GlobalSettings.Window_DisplayResPolyCurveSegment)
        TextDspAppearThres.Text = CStr(GlobalSettings.Window_DisplayResAppearanceThreshold)
        CheckAutoRasterPerform.Checked = (GlobalSettings.Window_DisplayPerformPanZoomRaster <> 0)
        CheckPerformHighlight.Checked = (GlobalSettings.Window_DisplayPerformHighlightRasterFrame <> 0)
        CheckPerformFill.Checked = (GlobalSettings.Window_DisplayPerformApplySolidFill <> 0)
        CheckShowTxtBndry.Checked = (GlobalSettings.Window_DisplayShowTextBoundary <> 0)

        'Selecting Tab
        ScrollPickBoxSize.Value = GlobalSettings.Selection_PickboxSize
        CheckSelectAfterCommand.Checked = (GlobalSettings.Selection_Modes_SelectAfterCommand <> 0)
        CheckShiftEdit.Checked = (GlobalSettings.Selection_Modes_UseShiftToAdd <> 0)
        CheckSelectObjectGrouping.Checked = (GlobalSettings.Selection_Modes_ObjectGroup <> 0)
        CheckSlctCurrentLayer.Checked = (GlobalSettings.Selection_Modes_SelectOnlyCurrentLayer <> 0)
        CheckUnselectEntityAftr.Checked = (GlobalSettings.Selection_Modes_UnselectEntityAfterEdit <> 0)
        txtSlctObjectLimit.Text = CStr(GlobalSettings.Selection_Modes_ObjectLimitPropPalette)
        ' Only the Vector's text is placed in the combo here; selecting the matching colour item
        ' is done by ComboColorUpdate.
        CmbSlctSelectColor.Text = GlobalSettings.Selection_Modes_SelectionColor.ToString
        'Process Tab
        ScrollBarGripSize.Value = GlobalSettings.Selection_GripSize
        CheckGripsGrip.Checked = (GlobalSettings.Selection_Grips_showGrip <> 0)
        CheckGripsTips.Checked = (GlobalSettings.Selection_Grips_showTips <> 0)
        CheckGripSingleGripOnGroup.Checked = (GlobalSettings.Selection_Grips_showSingleGripOnGroup <> 0)
        CheckBoundaryBoxOnGroup.Checked = (GlobalSettings.Selection_Grips_showBoundaryboxOnGroup <> 0)
        txtGripObjSlctLimit.Text = CStr(GlobalSettings.Selection_Grips_ObjectSelectionLimitofGrip)

        CmbGripSelectSelectionColor.Text = GlobalSettings.Selection_Window_SelectionColor.ToString
        CmbGripSelectCrossingColor.Text = GlobalSettings.Selection_Window_CrossingSelectionColor.ToString
        ' FindStringExact returns -1 when no item text equals the stored opacity, and
        ' SelectedIndex -1 leaves the combo with no selection.
        CmbSlctAreaColor.SelectedIndex = CmbSlctAreaColor.FindStringExact((GlobalSettings.Selection_Window_SelectionAreaOpacity))

        ' These two combos start at their first item every time; no profile field is read for
        ' them.
        CmbGrip_ON_Grip.SelectedIndex = 0
        cmbGripLineColorONHover.SelectedIndex = 0
        'FILE
        CheckExportExplodeBlock.Checked = (GlobalSettings.File_ExportExplodeBlock <> 0)

        CheckExplodeDimention.Checked = (GlobalSettings.File_ExplodeDimention <> 0)
        txtRecentFile.Text = CStr(GlobalSettings.File_NumberOfRecentlyOpenFile)

        CheckAutoSave.Checked = (GlobalSettings.File_Safety_AutomaticSave <> 0)
        txtTimeToSave.Text = CStr(GlobalSettings.File_Safety_EverMinutes)
        CheckSaveEvery30Minute.Checked = (GlobalSettings.File_Safety_CreateBackupEverySave <> 0)
        txtBackupExt.Text = GlobalSettings.File_Safety_BackupExtention
        txtBackupPath.Text = GlobalSettings.File_Safety_BackupPath
        txtFile_ConvPath.Text = GlobalSettings.File_ConverterPath

        'Snap and Track
        ScrollBoxSize.Value = GlobalSettings.Drafting_SnapBoxSize
        CheckSnapMark.Checked = (GlobalSettings.Drafting_SnapSetting_Marker <> 0)
        CheckSnapMagnet.Checked = (GlobalSettings.Drafting_SnapSetting_Magnet <> 0)
        CheckSnpApershow.Checked = (GlobalSettings.Drafting_SnapSetting_DisplaySnapAperture <> 0)
        ScrollSnpApertureSize.Value = GlobalSettings.Drafting_SnapApertureSize
        CheckDispPolatTracVec.Checked = (GlobalSettings.Drafting_Autotrack_DispPolarTracVec <> 0)
        CheckDispFullScreenVec.Checked = (GlobalSettings.Drafting_Autotrack_DispFullScreenVec <> 0)
        CheckDispAutoTrackInfo.Checked = (GlobalSettings.Drafting_Autotrack_DispAutoTrackInfo <> 0)
    End Sub

    ''' <summary>
    ''' Lets the user pick the converter executable; an accepted path is shown and saved to the
    ''' registry at once, a rejected one resets the registry to the default path and shows a
    ''' message, and cancelling saves nothing.
    ''' </summary>
    Private Sub cmbBrowseBtn_Click_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBrowseBtn.Click
        Dim objOpenFileDialog As OpenFileDialog

        ' The wait cursor covers the whole time the dialog is open.
        Application.UseWaitCursor = True

        objOpenFileDialog = New OpenFileDialog

        objOpenFileDialog.Title = strETDrawingStgCvr
        objOpenFileDialog.Filter = txtETMEXE

        If objOpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            ' The chosen path is lower-cased before both Contains checks, and And evaluates both
            ' checks before combining them.
            If objOpenFileDialog.FileName.ToLower.Contains(AppName) And objOpenFileDialog.FileName.ToLower.Contains(strETMEXE) Then
                Me.txtFile_ConvPath.Text = objOpenFileDialog.FileName
                ' Saved immediately rather than on OK, so Cancel does not undo this registry
                ' change.
                SaveSetting(objectArxapp, EtdrawingNode, EtdrawingPath, Me.txtFile_ConvPath.Text)
            Else
                SaveSetting(objectArxapp, EtdrawingNode, EtdrawingPath, defaultEtdrawingPath)
                ' The message is GetStr's text for the first constant followed by the second
                ' constant as it stands.
                MsgBox(GetStr(strwrongPname) & strwrongETMEXE)
            End If

        End If

        Application.UseWaitCursor = False

        objOpenFileDialog = Nothing

    End Sub
    ''' <summary>
    ''' Order matters: registry values, then checkbox and text values into _OptionStr, then the
    ''' autosave timer, then ActiveGlobalSettings and the collection, then the notification, then
    ''' backup and rewrite of the file, then Close. Any exception jumps to the empty Catch, so later
    ''' steps are skipped and the form stays open.
    ''' </summary>
    Private Sub OKButton_Click_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonOK.Click

        Try
            ' Checkboxes map to -1 when checked and 0 when clear, the same values LoadDataToForm
            ' tests with <> 0.
            If Me.CheckDwgDxfFileOpen.Checked Then
                SaveSetting(objectArxapp, ProgramSetiingName, ProgramOnSavedAfterFileLoaded, True)
            Else
                SaveSetting(objectArxapp, ProgramSetiingName, ProgramOnSavedAfterFileLoaded, False)
            End If

            SaveSetting(objectArxapp, EtdrawingNode, EtdrawingPath, Me.txtFile_ConvPath.Text)


            If Me.CheckSnpApershow.Checked = True Then
                _OptionStr.Drafting_SnapSetting_DisplaySnapAperture = -1
            Else
                _OptionStr.Drafting_SnapSetting_DisplaySnapAperture = 0
            End If

            ' Text is parsed as Double in the current culture and then rounded by CInt to even on
            ' halves: "12.5" gives 12 and "13.5" gives 14; text that is not numeric throws.
            _OptionStr.Window_DisplayResAppearanceThreshold = CInt(System.Double.Parse(TextDspAppearThres.Text))
            _OptionStr.Window_DisplayResArcSegment = CInt(System.Double.Parse(TextArcCreaseSeg.Text))
            _OptionStr.Window_DisplayResPolyCurveSegment = CInt(System.Double.Parse(TextPolyCurveSeg.Text))

            If Me.CheckAutoRasterPerform.Checked = True Then
                _OptionStr.Window_DisplayPerformPanZoomRaster = -1
            Else
                _OptionStr.Window_DisplayPerformPanZoomRaster = 0
            End If

            If Me.CheckPerformHighlight.Checked = True Then
                _OptionStr.Window_DisplayPerformHighlightRasterFrame = -1
            Else
                _OptionStr.Window_DisplayPerformHighlightRasterFrame = 0
            End If

            If Me.CheckPerformFill.Checked = True Then
                _OptionStr.Window_DisplayPerformApplySolidFill = -1
            Else
                _OptionStr.Window_DisplayPerformApplySolidFill = 0
        End If

        If Me.CheckShowTxtBndry.Checked = True Then
            _OptionStr.Window_DisplayShowTextBoundary = -1
            Else
            _OptionStr.Window_DisplayShowTextBoundary = 0
            End If

            If Me.CheckShiftEdit.Checked = True Then
                _OptionStr.Selection_Modes_UseShiftToAdd = -1
            Else
                _OptionStr.Selection_Modes_UseShiftToAdd = 0
            End If


            If Me.CheckUnselectEntityAftr.Checked = True Then
                _OptionStr.Selection_Modes_UnselectEntityAfterEdit = -1
            Else
                _OptionStr.Selection_Modes_UnselectEntityAfterEdit = 0
            End If


            ' Integer.Parse rejects fractions, so "2.5" throws; a parsed 0 or -3 is raised to 1,
            ' making one minute the shortest interval.
            _OptionStr.File_Safety_EverMinutes = Integer.Parse(txtTimeToSave.Text)

            If _OptionStr.File_Safety_EverMinutes < 1 Then
                _OptionStr.File_Safety_EverMinutes = 1
            End If

            ' Only the unchecked branch writes File_Safety_AutomaticSave here; it also stops the
            ' timer and detaches SaveFileAutomaticly, and RemoveHandler does nothing if that
            ' handler was not attached.
            If Me.CheckAutoSave.Checked = True Then
                SaveFileStart(_OptionStr)
            Else
                _OptionStr.File_Safety_AutomaticSave = 0
                TimerSave.Enabled = False
                RemoveHandler TimerSave.Tick, AddressOf SaveFileAutomaticly
            End If

            If Me.CheckSaveEvery30Minute.Checked = True Then
                _OptionStr.File_Safety_CreateBackupEverySave = -1
            Else
                _OptionStr.File_Safety_CreateBackupEverySave = 0
            End If

            If Me.CheckSnapMark.Checked = True Then
                _OptionStr.Drafting_SnapSetting_Marker = -1
            Else
                _OptionStr.Drafting_SnapSetting_Marker = 0
            End If

            If Me.CheckSnapMagnet.Checked = True Then
                _OptionStr.Drafting_SnapSetting_Magnet = -1
            Else
                _OptionStr.Drafting_SnapSetting_Magnet = 0
            End If

            If Me.CheckSnpApershow.Checked = True Then
                _OptionStr.Drafting_SnapSetting_DisplaySnapAperture = -1
            Else
                _OptionStr.Drafting_SnapSetting_DisplaySnapAperture = 0
            End If

            If Me.CheckDispPolatTracVec.Checked = True Then
                _OptionStr.Drafting_Autotrack_DispPolarTracVec = -1
            Else
                _OptionStr.Drafting_Autotrack_DispPolarTracVec = 0
            End If


            If Me.CheckDispFullScreenVec.Checked = True Then
                _OptionStr.Drafting_Autotrack_DispFullScreenVec = -1
            Else
                _OptionStr.Drafting_Autotrack_DispFullScreenVec = 0
            End If

            If Me.CheckDispAutoTrackInfo.Checked = True Then
                _OptionStr.Drafting_Autotrack_DispAutoTrackInfo = -1
            Else
                _OptionStr.Drafting_Autotrack_DispAutoTrackInfo = 0
            End If

            ' The active settings take the edited profile before the stored collection is rebuilt.
            ActiveGlobalSettings = _OptionStr

            ' The replacement collection keeps the original order and swaps in the edited profile
            ' by name: with profiles A, B and C and B edited, it holds A, the edited B, then C,
            ' each keyed by its Name. Two profiles sharing a name would make Add throw.
            Dim GlobalConfigCollection As New Collection

            For Each GlobalProfleStr As GlobalSettingsStructure In GlobalSettingsCollection
                If GlobalProfleStr.Name <> _OptionStr.Name Then
                    GlobalConfigCollection.Add(GlobalProfleStr, GlobalProfleStr.Name)
                Else
                    GlobalConfigCollection.Add(_OptionStr, _OptionStr.Name)
                End If
            Next GlobalProfleStr

            GlobalSettingsCollection = GlobalConfigCollection
            'Give Message to ModifySetting Function

            GlobalConfigCollection = Nothing

            ' By this point both ActiveGlobalSettings and GlobalSettingsCollection hold the edited
            ' profile.
            ActiveDoc1.Call_ModifySetting()

            ' The current file is copied to the temporary name and then deleted; an older
            ' temporary copy is removed first because File.Copy without overwrite throws when the
            ' target exists. The previous profiles thus remain in the temporary file while the new
            ' one is written.
            If File.Exists(Application.StartupPath & dataUserProfileListName) Then
                If File.Exists(Application.StartupPath & dataUserTemporarilySaveed) Then
                    File.Delete(Application.StartupPath & dataUserTemporarilySaveed)
                End If
                File.Copy(Application.StartupPath & dataUserProfileListName, Application.StartupPath & dataUserTemporarilySaveed)
                File.Delete(Application.StartupPath & dataUserProfileListName)
        End If

            Dim GlobalSettingBinaryF As BinaryFormatter = New BinaryFormatter
        ' FileMode.Create starts an empty file and FileShare.None keeps other opens out while the
        ' collection is written.
        Dim GlobalSettingFStream As New FileStream(Application.StartupPath & dataUserProfileListName, FileMode.Create, FileAccess.Write, FileShare.None)

            GlobalSettingBinaryF.Serialize(GlobalSettingFStream, GlobalSettingsCollection)
            GlobalSettingFStream.Close()

            ' Reached only when every step above succeeded.
            Me.Close()
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes without storing _OptionStr in the collection or the file, though the converter path
    ''' saved by browsing and the crosshair size already in _OptionStr remain.
    ''' </summary>
    Private Sub CancelButton_Click_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

#Region "ColorPanel"
    ''' <summary>
    ''' Scales each Vector component by 255 and rounds with CInt: (1, 0.5, 0) gives 255, 128 (127.5
    ''' rounds to even) and 0, stored as "255,128,0". Components outside 0..1 give values FromArgb
    ''' rejects with an exception. The string is recorded, the combo rebuilt, and the first item
    ''' with the same RGB selected.
    ''' </summary>
    Public Sub ComboColorUpdate(ByVal ComboControl1 As ComboBox, ByVal ColorName As Vector)

        Dim intRed As Integer
        Dim intBlue As Integer
        Dim intGreen As Integer
        Dim ColorSearch As System.Drawing.Color

        intRed = CInt(ColorName.X * 255)
        intGreen = CInt(ColorName.Y * 255)
        intBlue = CInt(ColorName.Z * 255)


        ColorSearch = System.Drawing.Color.FromArgb(intRed, intGreen, intBlue)
        ' Recording before the refill guarantees the list holds an entry for this colour, so the
        ' scan below always finds a match.
        AddcolorCollection(intRed & ColorDelimeter & intGreen & ColorDelimeter & intBlue)
        ComboColorsFill(ComboControl1)

        Dim item As ListViewItem
        Dim ColorCompare As Drawing.Color
        ' Nothing gives the empty Color, whose R, G and B are 0.
        ColorCompare = Nothing

        ' Named entries come first, so (1, 0, 0) gives "255,0,0" and selects the Red entry at
        ' index 0; (0, 1, 0) gives 0,255,0, which differs from Color.Green (0,128,0), so the
        ' custom entry is selected instead.
        For Index As Integer = 0 To ComboControl1.Items.Count - 1
            item = DirectCast(ComboControl1.Items(Index), ListViewItem)

            If Not (item.Tag Is Nothing) Then

                ColorCompare = GetItemColor(item, Index)

                ' Only R, G and B are compared, so alpha never affects the match; And evaluates
                ' all three comparisons.
                If ColorSearch.R = ColorCompare.R And ColorSearch.G = ColorCompare.G And ColorSearch.B = ColorCompare.B Then
                    ' The flag brackets the programmatic selection so it is not taken for a user
                    ' choice.
                    _OnLoading = True              ' block anyclick event
                    ComboControl1.SelectedIndex = Index
                    _OnLoading = False

                    ' Leaves the scan at the first match, keeping the earliest index when a named
                    ' entry and a custom entry share a colour.
                    GoTo exitloop
                End If
            End If
        Next Index
exitloop:


    End Sub
    Private Sub ComboColorThemeSelect_Draw(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles ComboColorThemeSelect.DrawItem


        ComboColorDrawItem(ComboColorThemeSelect, eventArgs)

    End Sub
    ''' <summary>
    ''' Paints one item: background, a 20-pixel-wide swatch 4 pixels from the left, the Tag text
    ''' beginning 32 pixels right of the item's left edge, and the focus rectangle. Index -1, used
    ''' for the empty edit area, draws nothing.
    ''' </summary>
    Public Sub ComboColorDrawItem(ByVal ComboBox1 As ComboBox, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        If e.Index <> -1 Then

            Dim Color As System.Drawing.Color = Nothing
            Dim item As ListViewItem
            Dim fontSize As Single = 0
            Dim stringtag As String
            Dim Colorfont As System.Drawing.Font
            Dim ColorFontFamily As FontFamily = Nothing

            stringtag = ""
            ColorFontFamily = FontFamily.GenericSansSerif
            fontSize = 8

            item = DirectCast(ComboBox1.Items(e.Index), ListViewItem)

            ' CStr of a Nothing tag gives an empty string, so such an item shows no label.
            stringtag = CStr(item.Tag)

            Color = GetItemColor(item, e.Index)

            Colorfont = New System.Drawing.Font(ColorFontFamily, CSng(fontSize), FontStyle.Regular)


            e.DrawBackground()

            Dim Startpoint As System.Drawing.Rectangle
            Startpoint = New System.Drawing.Rectangle(4, e.Bounds.Top + 2, 20, e.Bounds.Height - 5)

            ' With Option Strict Off the Tag is compared as text; only the dialog entry omits the
            ' swatch and outline.
            If item.Tag <> conLayerColorFromDialog Then
                ' The by-block and by-layer entries get the empty Color, whose alpha is 0, so
                ' their fill is invisible and only the gray outline shows.
                e.Graphics.FillRectangle(New SolidBrush(Color), Startpoint)
                e.Graphics.DrawRectangle(Pens.Gray, Startpoint)

            End If

            Colorfont = New System.Drawing.Font(ColorFontFamily, CSng(fontSize), FontStyle.Regular)

            e.Graphics.DrawString(stringtag, Colorfont, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(e.Bounds.X + Startpoint.Width + 12, e.Bounds.Y + 1, e.Bounds.Width, e.Bounds.Height))

            e.DrawFocusRectangle()

            Colorfont = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Maps an item's Tag to a colour. The dialog entry, the by-block and by-layer entries (no colour of
    ''' their own) and a Nothing tag return the empty colour.
    ''' Any other tag must be "R,G,B" split on commas, or CInt throws.
    ''' </summary>
    Public Function GetItemColor(ByVal item As ListViewItem, ByVal index As Integer) As System.Drawing.Color

        ' Starts as the empty Color, which the by-block, by-layer and dialog branches and a
        ' Nothing tag return unchanged.
        GetItemColor = Nothing
        Dim ColorArray() As String
        Select Case item.Tag

            Case conLayerColorRed
                GetItemColor = System.Drawing.Color.Red

            Case conLayerColorYellow
                GetItemColor = System.Drawing.Color.Yellow

            Case conLayerColorGreen
                GetItemColor = System.Drawing.Color.Green

            Case conLayerColorCyan
                GetItemColor = System.Drawing.Color.Cyan

            Case conLayerColorBlue
                GetItemColor = System.Drawing.Color.Blue

            Case conLayerColorMagenta
                GetItemColor = System.Drawing.Color.Magenta

            Case conLayerColorWhite
                GetItemColor = System.Drawing.Color.White

            Case conLayerColorGray
                GetItemColor = System.Drawing.Color.Gray

            Case conLayerColorLtGray
                GetItemColor = System.Drawing.Color.LightGray

            Case conLayerColorBlack
                GetItemColor = System.Drawing.Color.Black

            Case conLayerColorFromDialog, conLayerColorByBlock, conLayerColorByLayer

            Case Else
                If Not (item.Tag Is Nothing) Then
                    ' "255,128,0" splits into three parts giving RGB 255, 128, 0; fewer than three
                    ' parts throws IndexOutOfRangeException and a value outside 0..255 makes
                    ' FromArgb throw.
                    ColorArray = item.Tag.ToString.Split(","c)
                    GetItemColor = System.Drawing.Color.FromArgb(CInt(ColorArray(0)), CInt(ColorArray(1)), CInt(ColorArray(2)))

                End If
        End Select

    End Function
    ''' <summary>
    ''' The string is its own key, so Contains blocks exact repeats; "255,0,0" and "255, 0, 0" are
    ''' still stored as two entries.
    ''' </summary>
    Public Sub AddcolorCollection(ByVal ColorString As String)
        If Not (_ColorCollection.Contains(ColorString)) Then
            _ColorCollection.Add(ColorString, ColorString)
        End If
    End Sub
    Private Sub CmbSlctAreaColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbSlctAreaColor.DrawItem

        ComboColorDrawItem(ComboColorThemeSelect, eventArgs)

    End Sub
    ''' <summary>
    ''' Each DrawItem handler forwards to ComboColorDrawItem with its own combo, so every colour
    ''' combo shares one drawing routine.
    ''' </summary>
    Private Sub CmbGripOptGripColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptGripColor.DrawItem

        ComboColorDrawItem(CmbGripOptGripColor, eventArgs)

    End Sub
    Private Sub CmbGripLineColor_Draw(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripLineColor.DrawItem

        ComboColorDrawItem(CmbGripLineColor, eventArgs)

    End Sub
    Private Sub CmbGripOptGripHighlight_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptGripHighlight.DrawItem

        ComboColorDrawItem(CmbGripOptGripHighlight, eventArgs)

    End Sub
    Private Sub CmbGripOptTips_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptTips.DrawItem

        ComboColorDrawItem(CmbGripOptTips, eventArgs)

    End Sub
    Private Sub CmbGripOptTipsBG_Draw(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptTipsBG.DrawItem

        ComboColorDrawItem(CmbGripOptTipsBG, eventArgs)

    End Sub
    Private Sub CmbColorOption1_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbColorOption1.DrawItem

        ComboColorDrawItem(CmbColorOption1, eventArgs)

    End Sub
    Private Sub CmbColorOption2_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbColorOption2.DrawItem

        ComboColorDrawItem(CmbColorOption2, eventArgs)

    End Sub
    Private Sub CmbColorOption3_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbColorOption3.DrawItem

        ComboColorDrawItem(CmbColorOption3, eventArgs)

    End Sub
    Private Sub CmbColorOption4_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbColorOption4.DrawItem

        ComboColorDrawItem(CmbColorOption4, eventArgs)

    End Sub
    Private Sub CmbColorOption5_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbColorOption5.DrawItem

        ComboColorDrawItem(CmbColorOption5, eventArgs)

    End Sub


    ''' <summary>
    ''' Both the label and the working profile change as the bar moves, so the new crosshair size is
    ''' in _OptionStr before OK is pressed.
    ''' </summary>
    Private Sub ScrollBarCrossSize_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ScrollBarCrossSize.Scroll

        TextDspCrossSize.Text = ScrollBarCrossSize.Value

        _OptionStr.Window_Cursor_CrosshairSize = ScrollBarCrossSize.Value

    End Sub
    Private Sub CmbGripOptSelectControl1_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptSelectControl1.DrawItem
        ComboColorDrawItem(CmbGripOptSelectControl1, eventArgs)

    End Sub
    Private Sub CmbGripOptSelectControl2_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripOptSelectControl2.DrawItem
        ComboColorDrawItem(CmbGripOptSelectControl2, eventArgs)

    End Sub
    Private Sub CmbGrip_ON_Sel_Gp_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGrip_ON_Sel_Gp.DrawItem
        ComboColorDrawItem(CmbGrip_ON_Sel_Gp, eventArgs)

    End Sub
    Private Sub CmbGrip_ON_HowerColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGrip_ON_HowerColor.DrawItem
        ComboColorDrawItem(CmbGrip_ON_HowerColor, eventArgs)

    End Sub
    ''' <summary>
    ''' Runs only when the selected tab's Name equals TabConf(8). Each call rebuilds one combo and
    ''' adds that colour to the shared _ColorCollection, so combos refreshed later also list the
    ''' colours added by earlier calls, while earlier combos do not receive later ones.
    ''' </summary>
    Private Sub CmbGripOptSelectionCondition_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbGripOptSelectionCondition.SelectionChangeCommitted
        Dim selectedTab As String = Grip_Sel_Tab_control.SelectedTab.Name
        If selectedTab = TabConf(8) Then
            ComboColorUpdate(CmbSlctSelectColor, _OptionStr.Selection_Modes_SelectionColor)
            ComboColorUpdate(CmbGripOptSelectControl2, _OptionStr.Selection_GripUnselectedColor)

            ComboColorUpdate(CmbGripOptSelectControl1, _OptionStr.Selection_GripSelectedColor)
            ComboColorUpdate(CmbGrip_ON_Sel_Gp, _OptionStr.Selection_GripHoverColor)
            ComboColorUpdate(CmbGrip_ON_HowerColor, _OptionStr.Selection_GripBorderColor)
            ComboColorUpdate(CmbGripSelectSelectionColor, _OptionStr.Selection_Window_SelectionColor)

            ComboColorUpdate(CmbGripSelectCrossingColor, _OptionStr.Selection_Window_CrossingSelectionColor)

        End If

    End Sub
    Private Sub CmbSlctSelectColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbSlctSelectColor.DrawItem

        ComboColorDrawItem(CmbSlctSelectColor, eventArgs)

    End Sub
    Private Sub CmbGripSelectSelectionColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripSelectSelectionColor.DrawItem

        ComboColorDrawItem(CmbGripSelectSelectionColor, eventArgs)

    End Sub
    Private Sub CmbGripSelectCrossingColor_DrawItem(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DrawItemEventArgs) Handles CmbGripSelectCrossingColor.DrawItem

        ComboColorDrawItem(CmbGripSelectCrossingColor, eventArgs)

    End Sub
    ''' <summary>
    ''' Re-runs the topic refresh with the topic currently selected in OPGridTopicList.
    ''' </summary>
    Private Sub Grip_Sel_Tab_control_Selected(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grip_Sel_Tab_control.Selected

        listboxContextSelectedChanges(Me.OPGridTopicList.SelectedIndex)


    End Sub
#End Region
End Class
