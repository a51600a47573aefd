' Draws a tree symbol in the current OpenGL frame, with the base at the origin and the apex at
' height h.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports DotNetCoords
Imports ObjLib
Imports Tao.OpenGl
Imports System.Xml.XPath

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits Entity

    ''' <summary>
    ''' Only the heights scale with h; the widths stay in fixed units. For example, h = 10 puts the
    ''' tier breaks at 2, 3.33, 5 and 8.33, with the apex at 10.
    ''' </summary>
    Public Sub agacciz(ByVal h)
        ' The trunk and three stepped tiers are filled as quads that reach from x = 0 to the
        ' right.
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(0, 0)
        Gl.glVertex2f(1, 0)
        Gl.glVertex2f(1, h / 5)
        Gl.glVertex2f(0, h / 5)
        Gl.glEnd()
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(0, h / 5)
        Gl.glVertex2f(5, h / 5)
        Gl.glVertex2f(3, h / 3)
        Gl.glVertex2f(0, h / 3)
        Gl.glEnd()
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(0, h / 3)
        Gl.glVertex2f(4, h / 3)
        Gl.glVertex2f(2, h / 2)
        Gl.glVertex2f(0, h / 2)
        Gl.glEnd()
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glVertex2f(0, h / 2)
        Gl.glVertex2f(3, h / 2)
        Gl.glVertex2f(1, h / 1.2)
        Gl.glVertex2f(0, h)
        Gl.glEnd()
        ' The outline retraces the right edge and then mirrors it at negative x, so it closes
        ' around both halves.
        Gl.glBegin(Gl.GL_LINE_LOOP)
        Gl.glVertex2f(1, 0)
        Gl.glVertex2f(1, h / 5)
        Gl.glVertex2f(5, h / 5)
        Gl.glVertex2f(3, h / 3)
        Gl.glVertex2f(4, h / 3)
        Gl.glVertex2f(2, h / 2)
        Gl.glVertex2f(3, h / 2)
        Gl.glVertex2f(1, h / 1.2)
        Gl.glVertex2f(0, h)
        Gl.glVertex2f(-1, h / 1.2)
        Gl.glVertex2f(-3, h / 2)
        Gl.glVertex2f(-2, h / 2)
        Gl.glVertex2f(-4, h / 3)
        Gl.glVertex2f(-3, h / 3)
        Gl.glVertex2f(-5, h / 5)
        Gl.glVertex2f(-1, h / 5)
        Gl.glVertex2f(-1, 0)
        Gl.glEnd()

    End Sub

End Class
End Namespace
