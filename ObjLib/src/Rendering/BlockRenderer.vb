Imports Tao.OpenGl

Namespace Global.Rendering
    ''' <summary>
    ''' Draws a block definition into the current GL context: the preview of BlocksManager and the
    ''' block thumbnails of Class1.BlockImageUpdate.
    ''' </summary>
    Public Class BlockRenderer
        ''' <summary>
        ''' The caller clears and loads the identity matrix first. The window is a square around the
        ''' block's box, a tenth of the larger side wider on each side, so the block keeps its
        ''' proportions; the entities are drawn relative to the block origin.
        ''' </summary>
        Public Shared Sub drawBlock(ByVal blok As ObjLib.Block)
            blok.bboxupdate()
            Dim kenar As Double = Math.Max(blok.BBoxGen.X, blok.BBoxGen.Y)
            If kenar <= 0 Then kenar = 1
            Dim merkezX As Double = blok.BBox1.X + blok.BBoxGen.X / 2
            Dim merkezY As Double = blok.BBox1.Y + blok.BBoxGen.Y / 2
            Dim yari As Double = kenar * 0.6
            Gl.glOrtho(merkezX - yari, merkezX + yari, merkezY - yari, merkezY + yari, -100000, 100000)
            Gl.glPushMatrix()
            Gl.glTranslated(-blok.Origin.X, -blok.Origin.Y, -blok.Origin.Z)
            blok.drawalt(0)
            Gl.glPopMatrix()
        End Sub
    End Class
End Namespace
