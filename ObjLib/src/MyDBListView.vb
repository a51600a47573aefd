''' <summary>
''' This class is used to prevent the flickering when the ListView is refreshed twice consecutively.
''' This is Microsoft's recommendation based on article http://support.microsoft.com/kb/188253 
''' any control that derives from ListView control must handle both DoubleBuffered and AllPaintingInWmPaint properties.
''' Note: This is related to the winforms controls themselves, not properties of your form.
''' </summary>
''' <remarks></remarks>
Public Class MyDBListView
    Inherits ListView

    ''' <summary>
    ''' Windows erase-background message.
    ''' </summary>
    Private Const WM_ERASEBKGND As Integer = &H14

    Public Sub New()

        ' Painting happens only in WM_PAINT into an off-screen buffer, avoiding flicker between
        ' erase and draw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.OptimizedDoubleBuffer, True)

        ' Without this style OnNotifyMessage is never called.
        Me.SetStyle(ControlStyles.EnableNotifyMessage, True)

    End Sub


    Protected Overrides Sub OnNotifyMessage(ByVal m As Message)
        If m.Msg <> WM_ERASEBKGND Then
            MyBase.OnNotifyMessage(m)
        End If
    End Sub


End Class
