' Partial form class holding the EnhProfil tab's toolbar control fields, accessors that hand the
' toolbar buttons to other code, a helper that reads the active document's current layer and
' drawing settings, and a focus handler for the tab. The accessors return the form's own control
' instances, so callers toggle the real buttons. LayerAyarla reads from ActiveDoc1.Ronesans and
' writes its results back through ByRef parameters.
Imports ObjLib
Imports ObjLib.AppSession
Imports DotNetCoords
Imports Tao.OpenGl
Imports System.Reflection.Emit

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in this partial class can bind to the controls
    ''' that InitializeComponent creates and places.
    ''' </summary>
    Friend WithEvents ToolStripSettings As ToolStripButton
    Friend WithEvents ToolStripLabel5 As ToolStripLabel
    Friend WithEvents ToolStripLabel6 As ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripGotur As ToolStripButton
    Friend WithEvents ToolStripSil As ToolStripButton
    Friend WithEvents ToolStripLabel7 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripLabel8 As ToolStripLabel
    Friend WithEvents ToolStripLabel9 As ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripexport As ToolStripButton
    Friend WithEvents ToolStripLabel10 As ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton2 As ToolStripDropDownButton
    Friend WithEvents TnToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AkrToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripSeparatorMenu1 As ToolStripSeparator
    Friend WithEvents DirekDagitimListesiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SehimCetveliToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AgawHesabiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel11 As ToolStripLabel
    Friend WithEvents DirekKoordinatListesiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents AmaxDfdsHesaplariToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton4 As ToolStripDropDownButton
    Friend WithEvents OtomatikDirekYerlestirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel12 As ToolStripLabel

    ''' <summary>
    ''' The buttons the commands switch on and off, as InitializeComponent builds them.
    ''' </summary>
    Friend Function GetRefreshButton() As ToolStripButton
        ' Returns the live control reference, so a caller that sets Enabled or Checked changes the
        ' button shown on the toolbar.
        Return ToolStripYenile
    End Function
    Friend Function GetDirectFetchButton() As ToolStripButton
        Return ToolStripButtonDirekAl
    End Function
    Friend Function GetToolStripSil() As ToolStripButton
        Return ToolStripSil
    End Function
    Friend Function GetToolStripGotur() As ToolStripButton
        Return ToolStripGotur
    End Function
    Friend Function GetToolStripExport() As ToolStripButton
        Return ToolStripExport
    End Function
    Friend Function GetToolStripSettings() As ToolStripButton
        Return ToolStripSettings
    End Function

    ''' <summary>
    ''' Returns four results through ByRef parameters. If Ronesans.Layers is Nothing, none are
    ''' assigned, and the caller's variables keep whatever they held before the call.
    ''' </summary>
    Sub LayerAyarla(ByRef layername As Layers, ByRef colors As AciColor, ByRef CizgiTip As CizgiTipi, ByRef CizgiKalinlik As LineWeight)
        If ActiveDoc1.Ronesans.Layers IsNot Nothing Then
            ' Falls back to the layer named "0" when no current layer is set, so the name lookup
            ' on the next line never reads Nothing.Name.
            If ActiveDoc1.Ronesans.Currentlayer Is Nothing Then ActiveDoc1.Ronesans.Currentlayer = ActiveDoc1.Ronesans.Layers.Item("0")
            ' Resolves the layer by name through the Layers collection, so the caller gets the
            ' collection's entry for that name.
            layername = ActiveDoc1.Ronesans.Layers.Item(ActiveDoc1.Ronesans.Currentlayer.Name)
            ' Color, line type and weight come from the document-wide Ronesans settings, not from
            ' the layer found above.
            colors = ActiveDoc1.Ronesans.Color
            CizgiTip = ActiveDoc1.Ronesans.Tip
            CizgiKalinlik = ActiveDoc1.Ronesans.Kalinlik
        End If
    End Sub

    Private Sub FocusToolstrip(sender As Object, e As EventArgs) Handles TabENHProfile.Enter
        ' When the tab receives focus, passes it to ToolstripEnh, so keyboard input after entering
        ' the tab goes to the toolbar.
        ToolstripEnh.Focus()
    End Sub
End Class
End Namespace
