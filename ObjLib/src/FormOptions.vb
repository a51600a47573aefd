' Holds the designer-side declarations of a settings dialog: the controls, the private settings
' state, the constructor and disposal. Each control is a WithEvents field, so any handler in this
' partial class that names one in a Handles clause is attached when the field is assigned. The
' constructor runs InitializeComponent before InitializeOptionPages, so the page setup runs once
' the controls already exist. Disposal releases the component container and then hands off to the
' base Form.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents means that reassigning a field detaches handlers from the old
    ''' control and attaches them to the new one. Code that swaps controls at run time keeps its
    ''' event wiring this way.
    ''' </summary>
    Friend WithEvents DisplayRestoreAll As System.Windows.Forms.Button
    Friend WithEvents DisplayRestoreContext As System.Windows.Forms.Button
    Friend WithEvents CheckDisplayShowTextBoundary As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDisplaySolidFill As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDisplayHighligtimageframe As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPanZoomRasterimage As System.Windows.Forms.CheckBox
    Friend WithEvents PictureGripPrev As Windows.Forms.PictureBox

    Friend WithEvents PictureSelectPixBox As Windows.Forms.PictureBox
    Friend WithEvents CheckSelectObjectGroup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxVisualEffects As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxObjectSelectionLimitGrip As System.Windows.Forms.TextBox
    Friend WithEvents LabelObjSelectionLimitGrip As System.Windows.Forms.Label
    Friend WithEvents CheckBoxGripsShowBoundaryBoxGroups As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGripsShowSingleGroups As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGripsTipsShow As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSelectionColor As System.Windows.Forms.Label
    Friend WithEvents ComboSelectionColor As System.Windows.Forms.ComboBox
    Friend WithEvents TextObjectLimitProperty As System.Windows.Forms.TextBox
    Friend WithEvents LabelObjectLimitPalet As System.Windows.Forms.Label
    Friend WithEvents LabelSelectionAreaOpacity As System.Windows.Forms.Label
    Friend WithEvents ComboWindowSelectionAreaOpacity As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCrossingSelectionColor As System.Windows.Forms.Label
    Friend WithEvents ComboWindowCrossSelectionColor As System.Windows.Forms.ComboBox
    Friend WithEvents LabelWindowSelectionColor As System.Windows.Forms.Label
    Friend WithEvents ComboWindowSelectionColor As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxFileOpen As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxNumberRecentlyFiles As System.Windows.Forms.TextBox
    Friend WithEvents LabelNumberofFilesOpened As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFileSafety As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxFileSafetyExtention As System.Windows.Forms.TextBox
    Friend WithEvents LabelFileExtention As System.Windows.Forms.Label
    Friend WithEvents TextBoxFileSafetySaveMinutes As System.Windows.Forms.TextBox
    Friend WithEvents LabelSaveEveryMinute As System.Windows.Forms.Label
    Friend WithEvents CheckFileSafetyBackup As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFileSafetyAutomaticSave As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxExport As System.Windows.Forms.GroupBox
    Friend WithEvents CheckFileExportExplodeDimention As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFileExportExplodeBlock As System.Windows.Forms.CheckBox
    Friend WithEvents LabelExportSaveAs As System.Windows.Forms.Label
    Friend WithEvents ComboFileExportSaveas As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSaveAs As System.Windows.Forms.Label
    Friend WithEvents ComboFileSave As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxAutoTrack As System.Windows.Forms.GroupBox
    Friend WithEvents CheckAutotrackInfo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutotrackPolar As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutotrackFullScreen As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSnapSettings As System.Windows.Forms.GroupBox
    Friend WithEvents CheckDraftingDisplaySnapAperture As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDraftingMarker As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDraftingMagnet As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSnapAperture As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBarApertureSize As System.Windows.Forms.TrackBar
    Friend WithEvents CheckDwgDxfFileOpen As Windows.Forms.CheckBox

    ''' <summary>
    ''' A Boolean field starts as False, so the flag reads "not done" until other code sets it.
    ''' </summary>
    Private PropFlagGlobalSettingAlreadyDone As Boolean
    ''' <summary>
    ''' This is a separate field from any shared settings object. Whether it holds a copy or a
    ''' reference depends on whether ObjLib.GlobalSettingsStructure is a structure or a class.
    ''' </summary>
    Private PobjGlobalSettings As ObjLib.GlobalSettingsStructure
    ''' <summary>
    ''' It is created together with the form, so it is never Nothing when first used. A VB
    ''' Collection is indexed from 1 and can take string keys. Adding a duplicate key raises an
    ''' error.
    ''' </summary>
    Private colProfileToBeChanged As New Collection


    Public Sub New()

        ' This call must come first, because InitializeOptionPages may read or configure controls
        ' that do not exist before it.
        Me.InitializeComponent()
        Me.InitializeOptionPages()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose, when disposing is True, and
            ' not during finalization. The Nothing check covers a form whose designer never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
