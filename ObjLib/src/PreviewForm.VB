Imports System.Drawing.Printing


Public Class PreviewForm
  Private Sub PreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.ToolStripComboBox1.SelectedIndex = 0
    Me.PrinterPreviewPrint.Text = Class1.GetStr("PrinterPreviewPrint")
    Me.PrinterPreviewZoom.Text = Class1.GetStr("PrinterPreviewZoom")
    Me.PrinterPreviewClose.Text = Class1.GetStr("PrinterPreviewClose")
    Me.Text = Class1.GetStr(ama.amq.rs())
  End Sub
  Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterPreviewClose.Click
    Me.Close()
  End Sub
  Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
    '   Set the Zoom property with the zoomfactor of the ToolStripComboBox.
    Dim SelectedZoom As String
    SelectedZoom = Me.ToolStripComboBox1.Text
    If SelectedZoom = ama.amq.rn() Then
      Me.PrintPreviewControl1.AutoZoom = True
    Else
      Me.PrintPreviewControl1.AutoZoom = False
      Dim Rv As Single = Val(Me.ToolStripComboBox1.Text) / 100
      Me.PrintPreviewControl1.Zoom = Rv
    End If
    Me.PrintPreviewControl1.Invalidate()
    Me.PrintPreviewControl1.Focus()
  End Sub
  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterPreviewPrint.Click
    Me.PrintPreviewControl1.Document.Print()
  End Sub
  Private Sub ToolStripComboBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click
  End Sub
  Private Sub PrintPreviewControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewControl1.Click
  End Sub
  Private Sub PrintPreviewControl1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewControl1.MouseEnter
    Me.PrintPreviewControl1.Focus()
  End Sub
  Private Sub PrintPreviewControl1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrintPreviewControl1.MouseWheel
    If e.Delta > 0 Then
      Me.PrintPreviewControl1.Zoom += 0.1
    Else
      If Me.PrintPreviewControl1.Zoom > 0.2 Then
        Me.PrintPreviewControl1.Zoom -= 0.1
      End If
    End If
    If Me.PrintPreviewControl1.Zoom < 0.0 Then
      Me.PrintPreviewControl1.Zoom = 0.1
    End If
    If Me.PrintPreviewControl1.Zoom > 10.0 Then
      Me.PrintPreviewControl1.Zoom = 10.0
    End If
  End Sub
  Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
    Me.Close()

  End Sub
End Class
