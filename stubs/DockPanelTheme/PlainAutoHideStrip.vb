' Stand-in for a DockPanelSuite theme (see PlainTheme.vb): the auto-hide strip, which this plain theme
' leaves empty (it offers no auto-hide button). The panel lays it over its whole area; it keeps a zero
' size so that the dock windows beneath it stay visible (Mono does not clip child controls to a Region).
Imports WeifenLuo.WinFormsUI.Docking

Namespace DockPanelPlainTheme

    Friend Class PlainAutoHideStrip
        Inherits AutoHideStripBase

        Public Sub New(ByVal panel As DockPanel)
            MyBase.New(panel)
        End Sub

        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, 0, 0, specified)
        End Sub

        Protected Overrides Function MeasureHeight() As Integer
            Return 0
        End Function

        Protected Overrides Function GetTabBounds(ByVal tab As Tab) As Rectangle
            Return Rectangle.Empty
        End Function

        Protected Overrides Function HitTest(ByVal point As Point) As IDockContent
            Return Nothing
        End Function
    End Class

End Namespace
