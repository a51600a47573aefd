' Whenever this docked form is activated, it reads a late-bound flag on the active main form and
' shows an info message when that flag is true.
Imports Tao.OpenGl
Imports System.Math
Imports WeifenLuo
Imports WeifenLuo.WinFormsUI
Imports WeifenLuo.WinFormsUI.Docking
Imports MySql.Data.MySqlClient
Imports Localization
Imports ObjLib
Imports App.Symbols
Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits DockContent

    Private Sub CheckActiveMainform(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' CallByName resolves the member at run time, so a missing member fails only on
        ' activation, not at compile time.
        If CBool(CallByName(DocumentHost.ActiveMainform1, UiStrings.gE(), CallType.Get)) Then
            EntityExporter.ShowInfoMessage()
        End If
    End Sub
End Class
End Namespace
