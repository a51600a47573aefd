' Declares the settings types marked for serialization, with Imports System supplying
' SerializableAttribute. GlobalSettingsStructure nests three GlobalSettingColors palettes, for 2D
' model space, layout and block editor, and one GlobalSettingColorsCommand palette, beside scalar
' display, selection, file and drafting options. Dim in a Structure declares a Public field, so
' every member can be read and written directly. ImageStructure, in its own region, is not part of
' this nesting.
Imports System
<Serializable()>
Public Structure GlobalSettingColors
    Dim background As Vector
    Dim Paperbackground As Vector
    Dim crosshair As Vector
    Dim GridMajorLine As Vector
    Dim GridMinorLine As Vector
    Dim GridAxisLine As Vector
    Dim AutoTrackVector As Vector
    Dim SnapMarker As Vector
    Dim DynamicDimLines As Vector
    Dim DraftingTooltip As Vector
    Dim DraftingTooltipBackground As Vector
End Structure
''' <summary>
''' The command-line palette has its own field set, so it is a separate type, held once in
''' Window_CommandLine.
''' </summary>
<Serializable()>
Public Structure GlobalSettingColorsCommand
    Dim Historybackground As Vector
    Dim HistoryText As Vector
    Dim ActiveTextBackground As Vector
    Dim ActiveText As Vector
    Dim TemporaryInfoBackground As Vector
    Dim TemporaryInfoText As Vector
    Dim CommandOptionKeyword As Vector
    Dim CommandOptionBackground As Vector
    Dim CommandOptionHighlight As Vector
End Structure
''' <summary>
''' Serialization walks the nested palettes, so GlobalSettingColors, GlobalSettingColorsCommand and
''' Vector must all stay serializable; if any one is not, serializing a GlobalSettingsStructure
''' throws.
''' </summary>
<Serializable()>
Public Structure GlobalSettingsStructure

    Dim Name As String

    Dim Window_ColorScheme As Integer
    Dim Window_2D_Model_Space As GlobalSettingColors
    Dim Window_Layout As GlobalSettingColors
    Dim Window_BlockEditor As GlobalSettingColors
    Dim Window_CommandLine As GlobalSettingColorsCommand
    Dim Window_PrinterPreview As Vector
    Dim Window_LayoutDisplayPageTab As Integer
    Dim Window_LayoutDisplayPrintableArea As Integer
    Dim Window_LayoutDisplayPaperBackground As Integer

    Dim Window_Cursor_CrosshairSize As Integer


    Dim Window_DisplayResArcSegment As Integer
    Dim Window_DisplayResPolyCurveSegment As Integer
    Dim Window_DisplayResAppearanceThreshold As Integer
    ''' <summary>
    ''' These switches, like most options here, are Integer rather than Boolean, so the meaning of
    ''' each number is set by the code that reads them.
    ''' </summary>
    Dim Window_DisplayPerformPanZoomRaster As Integer
    Dim Window_DisplayPerformHighlightRasterFrame As Integer
    Dim Window_DisplayPerformApplySolidFill As Integer
    Dim Window_DisplayShowTextBoundary As Integer

    Dim Selection_PickboxSize As Integer
    Dim Selection_Modes_SelectAfterCommand As Integer
    Dim Selection_Modes_UseShiftToAdd As Integer
    Dim Selection_Modes_ObjectGroup As Integer
    Dim Selection_Modes_SelectOnlyCurrentLayer As Integer
    Dim Selection_Modes_UnselectEntityAfterEdit As Integer
    Dim Selection_Modes_ObjectLimitPropPalette As Integer
    Dim Selection_Modes_SelectionColor As Vector

    Dim Selection_GripSize As Integer
    Dim Selection_Grips_showGrip As Integer
    Dim Selection_Grips_showTips As Integer
    Dim Selection_Grips_showSingleGripOnGroup As Integer
    Dim Selection_Grips_showBoundaryboxOnGroup As Integer
    Dim Selection_Grips_ObjectSelectionLimitofGrip As Integer

    Dim Selection_GripUnselectedColor As Vector
    Dim Selection_GripSelectedColor As Vector
    Dim Selection_GripHoverColor As Vector
    Dim Selection_GripBorderColor As Vector

    Dim Selection_Window_SelectionColor As Vector
    Dim Selection_Window_CrossingSelectionColor As Vector
    Dim Selection_Window_SelectionAreaOpacity As Integer

    Dim File_SetcadSaveAs As Integer
    Dim File_ExportSaveAs As Integer
    Dim File_ExportExplodeBlock As Integer
    Dim File_ExplodeDimention As Integer

    Dim File_NumberOfRecentlyOpenFile As Integer

    Dim File_Safety_AutomaticSave As Integer
    Dim File_Safety_EverMinutes As Integer
    Dim File_Safety_CreateBackupEverySave As Integer
    Dim File_Safety_BackupExtention As String
    Dim File_Safety_BackupPath As String
    Dim File_ConverterPath As String

    Dim Drafting_SnapBoxSize As Integer
    Dim Drafting_SnapSetting_Marker As Integer
    Dim Drafting_SnapSetting_Magnet As Integer
    Dim Drafting_SnapSetting_DisplaySnapAperture As Integer
    Dim Drafting_SnapApertureSize As Integer

    Dim Drafting_Autotrack_DispPolarTracVec As Integer
    Dim Drafting_Autotrack_DispFullScreenVec As Integer
    Dim Drafting_Autotrack_DispAutoTrackInfo As Integer
End Structure

#Region "GrafikDosyaBilgileri"
''' <summary>
''' Unlike the types above, ImageStructure has no Serializable attribute, keeps its insertion point
''' as vectorStructure rather than Vector, and uses a Long ID.
''' </summary>
Public Structure ImageStructure
    Dim Type As Integer
    Dim InsertPt As vectorStructure
    Dim ID As Long
    Dim ImageName As String
    Dim width As Integer
    Dim height As Integer
    Dim Factor As Double
    Dim Material As String
    Dim layer As String

End Structure
#End Region
