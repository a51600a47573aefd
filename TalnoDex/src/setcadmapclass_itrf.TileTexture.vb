' Fetches one map tile over HTTP, addressed by tile column, row and zoom, and uploads its pixels
' into the OpenGL texture named by LayerId. It also draws rotated text through the drawing
' session's shared text object. The tile routine needs a current OpenGL context, since it binds
' and fills the texture directly.
Imports System.Math
Imports System.IO
Imports System.Net
Imports ObjLib
Imports ObjLib.Vector
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Tao.OpenGl

Imports Resources


Partial Public Class setcadmapclass_itrf
    Sub denemeharita(ix As Integer, iy As Integer, zoom2 As Integer)


        ' The URL is built by joining column, row and zoom between fixed string pieces, so ix 3,
        ' iy 5, zoom2 4 put 3, 5 and 4 into it in that order.
        Dim request = DirectCast(HttpWebRequest.Create(StringTable.CachedText256() & ix & StringTable.CachedText23() & iy & StringTable.CachedText24() & zoom2), HttpWebRequest)

        request.UserAgent = StringTable.CachedText94()

        Using response = DirectCast(request.GetResponse(), HttpWebResponse)

        ' Only OK, 301 and 302 statuses continue; any other status returns and leaves the texture
        ' unchanged.
        If response.StatusCode <> HttpStatusCode.OK AndAlso response.StatusCode <> HttpStatusCode.MovedPermanently AndAlso response.StatusCode <> HttpStatusCode.Found Then
            Return
        End If

        ' A content type without the expected prefix also returns before any GL call.
        If Not response.ContentType.StartsWith(StringTable.CachedText95(), StringComparison.OrdinalIgnoreCase) Then
            Return
        End If

        Using s = response.GetResponseStream
            Using bm As New Bitmap(s)
            Dim data As System.Drawing.Imaging.BitmapData
            Dim rect As New Rectangle(0, 0, 256, 256)
            ' The locked area is fixed at 256 by 256, so a smaller decoded image makes LockBits
            ' throw. Pixels are read as 32-bit ARGB, whose byte order matches the GL_BGRA_EXT
            ' format given to glTexImage2D.
            data = bm.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Gl.glEnable(Gl.GL_TEXTURE_2D)
            Gl.glBindTexture(Gl.GL_TEXTURE_2D, LayerId)
            Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, 256, 256, 0, Gl.GL_BGRA_EXT, Gl.GL_UNSIGNED_BYTE, data.Scan0)
            Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE) 'GL_REPLACE
            Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_S, Gl.GL_CLAMP_TO_EDGE)
            Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_WRAP_T, Gl.GL_CLAMP_TO_EDGE)
            ' Unlocking comes only after glTexImage2D because Scan0 is valid only while the bits
            ' stay locked.
            bm.UnlockBits(data)
            Gl.glDisable(Gl.GL_TEXTURE_2D)
            data = Nothing
            rect = Nothing
            End Using
        End Using
        End Using

    End Sub

    Private Shared Sub DrawText(ByVal text As String, ByVal baslangic As Vector, ByVal aciz As Double)
        Dim olcek As Double = DrawingSession.scaleFactor
        Dim TextObj As TextObj = DrawingSession.TextObj
        TextObj.textStr = text
        TextObj.Origin = baslangic
        TextObj.Angle.X = 0 : TextObj.Angle.Y = 0 : TextObj.Angle.Z = aciz
        ' Text is rendered only when ColorDrawing is False; otherwise the shared object's text,
        ' origin and angle change but nothing is drawn.
        If DrawingSession.ColorDrawing = False Then
            TextObj.dolgulutext = True
            TextObj.Outline = True
            TextObj._Filled = True

            Gl.glEnable(Gl.GL_LINE_SMOOTH)
            Gl.glHint(Gl.GL_LINE_SMOOTH_HINT, Gl.GL_NICEST)

            TextObj.dolgulu_Drawalt(New ObjLib.Vector(1, 1, 1), New ObjLib.Vector(0, 0, 0))
            ' The filled flag is cleared after drawing because TextObj is shared through
            ' DrawingSession, and later users would otherwise inherit it.
            TextObj.dolgulutext = False

            Gl.glDisable(Gl.GL_LINE_SMOOTH)
        End If

        TextObj = Nothing
    End Sub

    Structure MapRouteData
        Public Mode As Integer
        Public WayPoints As List(Of Vector)
    End Structure

    Structure wgsUtmKare
        Public pixelX, pixelY As Long
        Public zoom As Integer
        Public P1, P2, P3, P4 As Vector
        Public gltextureno As Long
    End Structure


End Class
