' Picks the options for placing a vector and arms the active document for it. Load puts a default
' scale text in the combo. OK runs a method and sets a property on the active document through
' late binding. If either call throws, the message is shown and the form stays open.
Imports ObjLib

Namespace galneza
Public Class VectorForm

    Private Sub VectorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.ComboOlcek.Text = App2.AttributeKeys.JZ()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        Try
            ' This invokes the method named by the first key on the active document, passing the
            ' second key's string as its only argument.
            CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.jD(), CallType.Method, App2.AttributeKeys.jd())

            CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.Gr(), CallType.Set, DrawType.EdsVectorPickPoint)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return
        End Try



        ' These values are stored only when the document calls above succeed.
        edsClass.VectorSeciliNesneler = Me.CheckSecili.Checked
        ' The scale is kept as the raw combo text and is not parsed here.
        edsClass.VectorOlcek = Me.ComboOlcek.Text
        Me.Close()
    End Sub



End Class
End Namespace
