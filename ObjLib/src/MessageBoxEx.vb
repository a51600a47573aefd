' Shows a purge confirmation dialog whose question is built from PurgeName and PurgeItem when the
' form loads, then closes with Result set by whichever of four buttons was clicked. Callers set
' both strings before showing the form and read Result after it closes.
Imports ObjLib.ObjLang.ObjLng


Public Class MessageBoxEx
    Private Const defQuestionMark As String = "?"
    ' Text constants whose value is not in the repository hold their own name.
    Private Const grCondapsQuest As String = "grCondapsQuest"

    Public Sub New()

        ' This call is required by the Windows Form Designer. 
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' A close without a button click, such as from the title bar, leaves Result at its prior
    ''' value.
    ''' </summary>
    Public Result As MsgBoxResult
    ''' <summary>
    ''' Read only in Load, so changes made after the form is shown do not reach the label.
    ''' </summary>
    Public PurgeItem As String
    Public PurgeName As String
    ''' <summary>
    ''' The hover border appears only while the pointer is over the button, giving flat buttons
    ''' visible feedback.
    ''' </summary>
    Private Sub ButtonAll_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAll.MouseEnter
        ButtonAll.FlatAppearance.BorderSize = 1
    End Sub

    Private Sub ButtonAll_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAll.MouseLeave
        ButtonAll.FlatAppearance.BorderSize = 0
    End Sub

    Private Sub Buttonskip_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonskip.MouseEnter
        Buttonskip.FlatAppearance.BorderSize = 1
    End Sub

    Private Sub Buttonskip_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonskip.MouseLeave
        Buttonskip.FlatAppearance.BorderSize = 0
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Result = MsgBoxResult.Ok
        Close()
    End Sub

    Private Sub ButtonAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAll.Click
        ' The All button reports Retry and Skip reports Ignore, so callers must test for those
        ' values.
        Result = MsgBoxResult.Retry
        Close()
    End Sub

    Private Sub Buttonskip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonskip.Click
        Result = MsgBoxResult.Ignore
        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Result = MsgBoxResult.Cancel
        Close()
    End Sub

    Private Sub MessageBoxEx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The parts are joined without separators, so any spacing must come from PurgeName or
        ' PurgeItem.
        LabelPurgeMessage.Text = PurgeName & grCondapsQuest & PurgeItem & defQuestionMark

    End Sub
End Class
