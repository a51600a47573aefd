' Handles clicks on a tab page's context menu whose page holds CustomPanel controls, each carrying
' a semicolon-separated state string in its Tag or in a late-bound property of its ReferansForm.
' One item tag triggers a pass that moves each referenced form's ToolStrip into its panel, calls a
' method on that form by name, and drops the reference. Any other item updates the state of the
' panel whose name matches the item's Tag. Each path ends by asking DocumentHost to re-lay out the
' panels.
Imports ObjLib.Common
Imports ObjLib.ObjLib.FormCreator
Imports ObjLib.My.Resources
Imports ObjLib
Imports Tao.OpenGl
Imports WeifenLuo.WinFormsUI.Docking


Namespace Planlama
Partial Public Class PlanlamaTab
    Inherits System.Windows.Forms.Form

    Partial Friend NotInheritable Class TabMenuContext
        ''' <summary>
        ''' Must be set before the handler runs, since both paths enumerate its controls.
        ''' </summary>
        Public HostTab As TabPage

        Friend Sub OnToolStripItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)
            Dim menuItem As ToolStripMenuItem = CType(e.ClickedItem, ToolStripMenuItem)
            If e.ClickedItem.Tag = Localization.UiStrings.bVU() Then
                For Each tabControl As Control In HostTab.Controls
                    If tabControl.GetType() Is GetType(CustomPanel) Then
                        Dim panel As CustomPanel = CType(tabControl, CustomPanel)
                        ' The panel name is the second field of the Tag, so a Tag without a
                        ' semicolon makes index 1 throw.
                        Dim panelName As String = panel.Tag.ToString().Split(";"c)(1)
                        panel.Tag = Localization.UiStrings.bwi() & panelName & Localization.UiStrings.bwJ()
                        If panel.ReferansForm IsNot Nothing Then
                            Dim panelToolStrip As ToolStrip = Nothing
                            ' Reads a control collection from the form by property name and keeps
                            ' the first ToolStrip whose Tag differs from the excluded value.
                            For Each formControl As Control In CType(CallByName(panel.ReferansForm, Localization.UiStrings.bwj(), CallType.Get), IEnumerable)
                                If formControl.GetType() Is GetType(ToolStrip) AndAlso formControl.Tag <> Localization.UiStrings.fB() Then
                                    panelToolStrip = CType(formControl, ToolStrip)
                                    Exit For
                                End If
                            Next
                            ' Undocked, with width fixed at 1000 and left at 0, so it sits inside
                            ' the panel rather than filling it.
                            panelToolStrip.Dock = DockStyle.None
                            panelToolStrip.AutoSize = False
                            panelToolStrip.Left = 0
                            panelToolStrip.Width = 1000
                            panel.Controls.Add(panelToolStrip)
                            panelToolStrip.Visible = True
                            panelToolStrip.BringToFront()
                            CallByName(panel.ReferansForm, Localization.UiStrings.bwK(), CallType.Method)
                            ' With the reference cleared, later clicks read state from panel.Tag
                            ' instead of the form.
                            panel.ReferansForm = Nothing
                        End If
                    End If
                Next
                DocumentHost.panellerResize(CType(CallByName(CallByName(DocumentHost.ActiveMainform1, Localization.UiStrings.bKK(), CallType.Get), Localization.UiStrings.bwk(), CallType.Get), TabPage))
                Return
            End If

            For Each tabControl As Control In HostTab.Controls
                If tabControl.GetType() Is GetType(CustomPanel) Then
                    Dim panel As CustomPanel = CType(tabControl, CustomPanel)
                    Dim state As String = Localization.UiStrings.Bx()
                    If panel.ReferansForm Is Nothing Then
                        state = CStr(panel.Tag)
                    Else
                        state = CStr(CallByName(panel.ReferansForm, Localization.UiStrings.bVt(), CallType.Get))
                    End If
                    ' For example, "1;Stock;10;20" gives flag 1, name Stock and numbers 10 and 20;
                    ' fewer than four fields, or non-numeric ones, make the indexing or CInt
                    ' throw.
                    Dim parts As String() = state.Split(";"c)
                    Dim flag As Integer = CInt(parts(0))
                    Dim panelName As String = parts(1)
                    Dim firstNumber As Integer = CInt(parts(2))
                    Dim secondNumber As Integer = CInt(parts(3))
                    If menuItem.Tag = panelName Then
                        ' The prefix depends on whether the flag is zero, and both numbers are
                        ' written back unchanged.
                        If flag <> 0 Then
                            state = Localization.UiStrings.bwL() & panelName & Localization.UiStrings.GA() & CStr(firstNumber) & Localization.UiStrings.GA() & CStr(secondNumber)
                        Else
                            state = Localization.UiStrings.bwi() & panelName & Localization.UiStrings.GA() & CStr(firstNumber) & Localization.UiStrings.GA() & CStr(secondNumber)
                        End If
                        ' Stored on the panel and, when present, on the form, so both sources
                        ' return the same state.
                        panel.Tag = state
                        If panel.ReferansForm IsNot Nothing Then
                            CallByName(panel.ReferansForm, Localization.UiStrings.bVt(), CallType.Let, state)
                        End If
                        DocumentHost.panellerResize(HostTab)
                        ' Stops at the first panel whose name matches the clicked item's Tag.
                        Return
                    End If
                End If
            Next
        End Sub
    End Class

End Class
End Namespace
