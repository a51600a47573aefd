''' <summary>
''' The view's part in drawing and editing: left and right clicks, mouse moves and keys go to the
''' document's commands (DrawingDocument.NoktaTiklandi, FareHareket, TusBasildi); after the entities the
''' document draws the selection, grips and the running command's preview (KomutOnizleme).
''' </summary>
Partial Public Class DrawingView

    ''' <summary>A command's prompt for the status bar.</summary>
    Public Event KomutMesaji(ByVal metin As String)

    Public Sub KomutMesajiGoster(ByVal metin As String)
        RaiseEvent KomutMesaji(metin)
    End Sub

    ''' <summary>Called by OnPaint after the entities.</summary>
    Private Sub EditCiz()
        Document.KomutOnizleme()
    End Sub

    Private Sub DrawingView_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If Document Is Nothing Then Return
        If e.Button <> MouseButtons.Left AndAlso e.Button <> MouseButtons.Right Then Return
        Focus()
        Document.NoktaTiklandi(ScreenToWorld(e.Location), e.Button = MouseButtons.Right, (ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub

    Private Sub DrawingView_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If Document IsNot Nothing Then Document.FareHareket(ScreenToWorld(e.Location))
    End Sub

    Private Sub DrawingView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If Document IsNot Nothing AndAlso Document.TusBasildi(e.KeyData) Then e.Handled = True
    End Sub

    ''' <summary>Enter, Escape and the arrows reach KeyDown too.</summary>
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Return True
    End Function

End Class
