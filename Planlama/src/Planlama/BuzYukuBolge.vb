' Lets the user pick a region by clicking a picture. The pointer position reads a pixel from
' PictureBox1's bitmap, and that pixel's red and then green channel are mapped to one of the
' skarcim.buzyukbolge values. Moving the pointer only previews the value in the form title, while
' a click stores it in RegionCode and closes the form. Both handlers hold the same colour
' thresholds, so a change to one must be made in the other as well.
Namespace Planlama
Public Class BuzYukuBolge
    ''' <summary>
    ''' Callers can read this after the form closes; it keeps its starting value if the form closes
    ''' without a click.
    ''' </summary>
    Public RegionCode As Integer = 1 'ilk değer
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub PictureBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseDown
        Dim orjColor As Color = CType(PictureBox1.Image, Bitmap).GetPixel(e.X, e.Y)
        ' Cases are tested top-down, so each bound is an upper limit above the previous one; for
        ' example R 210 passes "< 200" and lands in "< 250", where G 90 gives buzyukbolge4.
        Select Case orjColor.R
            Case Is < 60
                RegionCode = skarcim.buzyukbolge4
            Case Is < 120
                RegionCode = skarcim.buzyukbolge3
            Case Is < 155
                RegionCode = skarcim.buzyukbolge2
            Case Is < 170
                RegionCode = skarcim.buzyukbolge4
            Case Is < 180
                RegionCode = skarcim.buzyukbolge4
            Case Is < 200 'R
                If orjColor.G < 200 Then  'G
                    RegionCode = skarcim.buzyukbolge3
                Else
                    RegionCode = skarcim.buzyukbolge4
                End If
            Case Is < 250
                If orjColor.G < 100 Then  'G
                    RegionCode = skarcim.buzyukbolge4
                Else
                    RegionCode = skarcim.buzyukbolge
                End If
            ' Reached only for R 250 to 255; here green alone decides, so G 160 gives
            ' buzyukbolge4.
            Case Else
                Select Case orjColor.G
                    Case Is < 150
                        RegionCode = skarcim.buzyukbolge3
                    Case Is < 200
                        RegionCode = skarcim.buzyukbolge4
                    Case Else
                        RegionCode = skarcim.buzyukbolge
                End Select
        End Select
        Me.Text = skarcim.buz_yuk_bolgesi & RegionCode
        Me.Close()
    End Sub

    ''' <summary>
    ''' Repeats the click handler's classification into a local, so RegionCode changes only on a
    ''' click.
    ''' </summary>
    Private Sub PictureBox2_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseMove
        Dim orjColor As Color = CType(PictureBox1.Image, Bitmap).GetPixel(e.X, e.Y)
        Dim lbolge As Integer = 1 'ilk değer
        Select Case orjColor.R
            Case Is < 60
                lbolge = skarcim.buzyukbolge4
            Case Is < 120
                lbolge = skarcim.buzyukbolge3
            Case Is < 155
                lbolge = skarcim.buzyukbolge2
            Case Is < 170
                lbolge = skarcim.buzyukbolge4
            Case Is < 180
                lbolge = skarcim.buzyukbolge4
            Case Is < 200 'R
                If orjColor.G < 200 Then  'G
                    lbolge = skarcim.buzyukbolge3
                Else
                    lbolge = skarcim.buzyukbolge4
                End If
            Case Is < 250
                If orjColor.G < 100 Then  'G
                    lbolge = skarcim.buzyukbolge4
                Else
                    lbolge = skarcim.buzyukbolge
                End If
            Case Else
                Select Case orjColor.G
                    Case Is < 150
                        lbolge = skarcim.buzyukbolge3
                    Case Is < 200
                        lbolge = skarcim.buzyukbolge4
                    Case Else
                        lbolge = skarcim.buzyukbolge
                End Select
        End Select
        Me.Text = skarcim.buz_yuk_bolgesi & lbolge
    End Sub

End Class
End Namespace
