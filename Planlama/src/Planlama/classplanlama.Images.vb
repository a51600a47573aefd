' Turns parts of the page background into georeferenced images. Two routines project a world
' rectangle to screen pixels and copy that region out of activepagebackgroundimage into a new
' bitmap. Each then registers the bitmap under a fresh IMAGEn name with a texture, appends an
' Images entity covering the rectangle to MapRectsImages and refreshes MapRectsImages_source. The
' two differ only in the order of their AddImage and UpdateImage calls. A third routine draws the
' background texture directly as a quad at four geo corners reprojected from EPSG 4326. The
' copying routines index the bitmap with screen coordinates from WorldToScreen, so it must match
' the current client area and view, and the drawing routine needs a current OpenGL context.
Imports Planlama
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports System.Drawing.Imaging
Imports ObjLib
Namespace Planlama


Partial Public Class classplanlama

    ''' <summary>
    ''' Cuts the screen pixels covered by the world rectangle kutu1 out of activepagebackgroundimage
    ''' and stores them as a new named document image with its own texture. It then appends an
    ''' Images entity spanning kutu1's four world corners to MapRectsImages. If the projected box
    ''' reaches outside the client area, it shows a message box and adds nothing.
    ''' </summary>
    Sub map_wgs84_to_screen_image_rectcopy(ByVal kutu1 As RectangleF)
        Dim orjbmp As Bitmap
        orjbmp = activepagebackgroundimage

        ' Corners go round from (X,Y) in the order later paired with texture coordinates
        ' (0,0),(1,0),(1,1),(0,1), so each world corner gets the matching image corner.
        Dim p0 As New Vector(kutu1.X, kutu1.Y, 0)
        Dim p1 As New Vector(kutu1.X + kutu1.Width, kutu1.Y, 0)
        Dim p2 As New Vector(kutu1.X + kutu1.Width, kutu1.Y + kutu1.Height, 0)
        Dim p3 As New Vector(kutu1.X, kutu1.Y + kutu1.Height, 0)


        Dim t0 As Vector = WorldToScreen(p0.X, p0.Y, p0.Z)
        Dim t1 As Vector = WorldToScreen(p1.X, p1.Y, p1.Z)
        Dim t2 As Vector = WorldToScreen(p2.X, p2.Y, p2.Z)
        Dim t3 As Vector = WorldToScreen(p3.X, p3.Y, p3.Z)


        ' Flipping against the client height turns the projected Y into a top-down bitmap row;
        ' with a height of 600, a projected Y of 100 becomes row 500.
        t0.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t0.Y
        t1.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t1.Y
        t2.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t2.Y
        t3.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t3.Y

        ' The ±100000 starting values act as sentinels that any corner inside that range replaces;
        ' assigning the projected coordinates into Integer rounds them to whole pixels.
        Dim minx, miny, maxx, maxy As Integer
        minx = 100000
        miny = 100000
        maxx = -100000
        maxy = -100000

        If t0.X < minx Then minx = t0.X
        If t1.X < minx Then minx = t1.X
        If t2.X < minx Then minx = t2.X
        If t3.X < minx Then minx = t3.X

        If t0.Y < miny Then miny = t0.Y
        If t1.Y < miny Then miny = t1.Y
        If t2.Y < miny Then miny = t2.Y
        If t3.Y < miny Then miny = t3.Y


        If t0.X > maxx Then maxx = t0.X
        If t1.X > maxx Then maxx = t1.X
        If t2.X > maxx Then maxx = t2.X
        If t3.X > maxx Then maxx = t3.X

        If t0.Y > maxy Then maxy = t0.Y
        If t1.Y > maxy Then maxy = t1.Y
        If t2.Y > maxy Then maxy = t2.Y
        If t3.Y > maxy Then maxy = t3.Y


        ' Worked example: corners at (120,450),(320,450),(320,300),(120,300) give minx 120, maxx
        ' 320, miny 300 and maxy 450, a 200x150 box. The loops below copy columns 120..319 and
        ' rows 300..449, so maxx and maxy are exclusive.
        Dim el As Rectangle
        el = New Rectangle(minx, miny, maxx - minx, maxy - miny)


        ' Every edge must lie strictly inside the client area: minx and miny positive, maxx (minx
        ' + width) below the client width and maxy below the client height. Pixels are read from
        ' orjbmp by screen coordinates, so orjbmp must be at least client-sized for these checks
        ' to keep reads in range.
        If minx > 0 And miny > 0 And maxx > 0 And maxy > 0 Then

            If minx + el.Width < ActiveDoc1.ActiveScreen.ClientRectangle.Width Then
                If miny < ActiveDoc1.ActiveScreen.ClientRectangle.Height And maxy < ActiveDoc1.ActiveScreen.ClientRectangle.Height Then



                    ' A box of zero width or height reaches this constructor with a zero size,
                    ' which System.Drawing rejects with an ArgumentException.
                    Dim outbmp As New Bitmap(el.Width, el.Height)

                    ' A new Bitmap defaults to 32bpp ARGB, so each locked row is exactly Width*4
                    ' bytes with no padding, which the buffer size and the index2 formula rely on.
                    Dim bmpdat2 As BitmapData = outbmp.LockBits(New Rectangle(0, 0, maxx - minx, maxy - miny), ImageLockMode.WriteOnly, outbmp.PixelFormat)

                    Dim endindex2 As Integer = (el.Width * el.Height * 4) - 1
                    Dim myBytes2(0 To endindex2) As Byte

                    Dim Scan02 As IntPtr = bmpdat2.Scan0


                    ' The source is read under the same packed 4-bytes-per-pixel layout, so
                    ' activepagebackgroundimage must be 32 bits per pixel for the whole-buffer
                    ' copy and index1 to land on pixel boundaries.
                    Dim bmpdat1 As BitmapData = orjbmp.LockBits(New Rectangle(0, 0, orjbmp.Width, orjbmp.Height), ImageLockMode.ReadOnly, orjbmp.PixelFormat)


                    Dim endindex1 As Integer = (orjbmp.Width * orjbmp.Height * 4) - 1
                    Dim myBytes1(0 To endindex1) As Byte
                    Dim Scan01 As IntPtr = bmpdat1.Scan0

                    Marshal.Copy(Scan01, myBytes1, 0, endindex1 + 1)

                    ' Destination rows are written bottom-up (row Height-1-(j-miny)). In the
                    ' example, source row 300, column 120 lands at byte (149*200+0)*4 = 119200.
                    ' Bytes 0 and 2 are exchanged, swapping red and blue while green and alpha
                    ' stay in place.
                    For j = miny To maxy - 1
                        For i = minx To maxx - 1
                            Dim index1 As Integer = (((j) * orjbmp.Width) + (i)) * 4
                            Dim index2 As Integer = (((bmpdat2.Height - 1 - (j - miny)) * bmpdat2.Width) + (i - minx)) * 4

                            myBytes2(index2 + 3) = myBytes1(index1 + 3)
                            myBytes2(index2 + 0) = myBytes1(index1 + 2)
                            myBytes2(index2 + 1) = myBytes1(index1 + 1)
                            myBytes2(index2 + 2) = myBytes1(index1 + 0)

                        Next

                    Next

                    ' The filled buffer goes back into outbmp before either lock is released.
                    Marshal.Copy(myBytes2, 0, Scan02, endindex2 + 1)

                    orjbmp.UnlockBits(bmpdat1)
                    outbmp.UnlockBits(bmpdat2)

                    Dim curimagestr As New InstalledImageStructure

                    Dim ContImageName As Integer = 0


                    ' The starting _newimagename value is replaced on the first pass. The loop
                    ' tries IMAGE1, IMAGE2 and so on, keeping the first name for which FindImage
                    ' returns False.
                    Dim ImageName As String = DocumentHost.ActiveDoc1._newimagename
                    Dim yenidir As Boolean = True
                    Do While yenidir = True
                        ContImageName = ContImageName + 1
                        ImageName = "IMAGE" & ContImageName

                        If DocumentHost.ActiveDoc1.FindImage(ImageName) = False Then
                            yenidir = False
                            Exit Do
                        End If
                    Loop

                    curimagestr.imageName = ImageName


                    ' outbmps is the same Bitmap object as outbmp, so this flips the rows written
                    ' above in place. Together with the bottom-up row writing, the stored image
                    ' keeps the screen's top-to-bottom order.
                    Dim outbmps As Bitmap
                    outbmps = outbmp
                    outbmps.RotateFlip(RotateFlipType.RotateNoneFlipY)


                    curimagestr.image = outbmps
                    ' When AddImage returns False, UpdateImage stores the structure instead. The
                    ' later UpdateImage repeats the store after epsgcode is set, so the saved
                    ' record carries the active EPSG as well as the texture ID.
                    curimagestr.ID = ObjLib.DocumentHost.GetTextureID()
                    If DocumentHost.ActiveDoc1.AddImage(curimagestr.imageName) = False Then
                        DocumentHost.ActiveDoc1.UpdateImage(curimagestr)
                    End If
                    ObjLib.DocumentHost.LoadTexture(outbmps, curimagestr.ID)
                    curimagestr.epsgcode = DocumentHost.ActiveDoc1.ActiveEPSG()
                    DocumentHost.ActiveDoc1.UpdateImage(curimagestr)

                    Dim org As New Vector(0, 0, 0)

                    ' The entity's geometry uses the unprojected world corners, while ptxmllist
                    ' maps each one to the matching unit-square texture corner, so the captured
                    ' pixels stretch back over kutu1.
                    Dim ptlist(0 To 3) As Vector
                    ptlist(0) = p0
                    ptlist(1) = p1
                    ptlist(2) = p2
                    ptlist(3) = p3

                    Dim ptxmllist(0 To 3) As Vector
                    ptxmllist(0) = New Vector(0, 0, 0)
                    ptxmllist(1) = New Vector(1, 0, 0)
                    ptxmllist(2) = New Vector(1, 1, 0)
                    ptxmllist(3) = New Vector(0, 1, 0)

                    ' Aspect ratio is the captured bitmap's width over its height; the 200x150
                    ' example gives about 1.333.
                    Dim actvsyomt As Double = curimagestr.image.Width / curimagestr.image.Height
                    Dim newimage As New Images(0, org, ptlist, ptxmllist, DocumentHost.ActiveDoc1.Layers(DocumentHost.ActiveDoc1.ActiveLayer), actvsyomt,
                                               DocumentHost.activeImage, New AciColor(ACI.BYLAYER), DocumentHost.ActiveDoc1.GetLineTypeByName(LineTypes.Solid))

                    newimage._ImageName = curimagestr.imageName
                    newimage.BBoxupdate()
                    newimage.regen()

                    ' MapRectsImages_source is re-read from the document after each addition, so
                    ' it also lists the newly registered image.
                    MapRectsImages.Add(newimage)
                    MapRectsImages_source = DocumentHost.ActiveDoc1.ImageSources()
                Else
                    ' Each failing bounds test shows the same localized load-error message and
                    ' leaves MapRectsImages unchanged.
                    MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
                End If
            Else
                MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
            End If

        Else
            MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
        End If

    End Sub
    ''' <summary>
    ''' Performs the same capture, naming and entity construction as
    ''' map_wgs84_to_screen_image_rectcopy; only the order of calls that register the image record
    ''' differs.
    ''' </summary>
    Sub map_wgs84_to_screen_image_rect(ByVal kutu1 As RectangleF)
        Dim orjbmp As Bitmap
        orjbmp = activepagebackgroundimage

        Dim p0 As New Vector(kutu1.X, kutu1.Y, 0)
        Dim p1 As New Vector(kutu1.X + kutu1.Width, kutu1.Y, 0)
        Dim p2 As New Vector(kutu1.X + kutu1.Width, kutu1.Y + kutu1.Height, 0)
        Dim p3 As New Vector(kutu1.X, kutu1.Y + kutu1.Height, 0)


        Dim t0 As Vector = WorldToScreen(p0.X, p0.Y, p0.Z)
        Dim t1 As Vector = WorldToScreen(p1.X, p1.Y, p1.Z)
        Dim t2 As Vector = WorldToScreen(p2.X, p2.Y, p2.Z)
        Dim t3 As Vector = WorldToScreen(p3.X, p3.Y, p3.Z)


        t0.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t0.Y
        t1.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t1.Y
        t2.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t2.Y
        t3.Y = ActiveDoc1.ActiveScreen.ClientRectangle.Height - t3.Y

        Dim minx, miny, maxx, maxy As Integer
        minx = 100000
        miny = 100000
        maxx = -100000
        maxy = -100000

        If t0.X < minx Then minx = t0.X
        If t1.X < minx Then minx = t1.X
        If t2.X < minx Then minx = t2.X
        If t3.X < minx Then minx = t3.X

        If t0.Y < miny Then miny = t0.Y
        If t1.Y < miny Then miny = t1.Y
        If t2.Y < miny Then miny = t2.Y
        If t3.Y < miny Then miny = t3.Y


        If t0.X > maxx Then maxx = t0.X
        If t1.X > maxx Then maxx = t1.X
        If t2.X > maxx Then maxx = t2.X
        If t3.X > maxx Then maxx = t3.X

        If t0.Y > maxy Then maxy = t0.Y
        If t1.Y > maxy Then maxy = t1.Y
        If t2.Y > maxy Then maxy = t2.Y
        If t3.Y > maxy Then maxy = t3.Y


        Dim el As Rectangle
        el = New Rectangle(minx, miny, maxx - minx, maxy - miny)


        If minx > 0 And miny > 0 And maxx > 0 And maxy > 0 Then

            If minx + el.Width < ActiveDoc1.ActiveScreen.ClientRectangle.Width Then
                If miny < ActiveDoc1.ActiveScreen.ClientRectangle.Height And maxy < ActiveDoc1.ActiveScreen.ClientRectangle.Height Then


                    Dim outbmp As New Bitmap(el.Width, el.Height)

                    Dim bmpdat2 As BitmapData = outbmp.LockBits(New Rectangle(0, 0, maxx - minx, maxy - miny), ImageLockMode.WriteOnly, outbmp.PixelFormat)

                    Dim endindex2 As Integer = (el.Width * el.Height * 4) - 1
                    Dim myBytes2(0 To endindex2) As Byte

                    Dim Scan02 As IntPtr = bmpdat2.Scan0


                    Dim bmpdat1 As BitmapData = orjbmp.LockBits(New Rectangle(0, 0, orjbmp.Width, orjbmp.Height), ImageLockMode.ReadOnly, orjbmp.PixelFormat)


                    Dim endindex1 As Integer = (orjbmp.Width * orjbmp.Height * 4) - 1
                    Dim myBytes1(0 To endindex1) As Byte
                    Dim Scan01 As IntPtr = bmpdat1.Scan0

                    Marshal.Copy(Scan01, myBytes1, 0, endindex1 + 1)

                    For j = miny To maxy - 1
                        For i = minx To maxx - 1
                            Dim index1 As Integer = (((j) * orjbmp.Width) + (i)) * 4
                            Dim index2 As Integer = (((bmpdat2.Height - 1 - (j - miny)) * bmpdat2.Width) + (i - minx)) * 4

                            myBytes2(index2 + 3) = myBytes1(index1 + 3)
                            myBytes2(index2 + 0) = myBytes1(index1 + 2)
                            myBytes2(index2 + 1) = myBytes1(index1 + 1)
                            myBytes2(index2 + 2) = myBytes1(index1 + 0)

                        Next

                    Next

                    Marshal.Copy(myBytes2, 0, Scan02, endindex2 + 1)

                    orjbmp.UnlockBits(bmpdat1)
                    outbmp.UnlockBits(bmpdat2)

                    Dim curimagestr As New InstalledImageStructure

                    Dim ContImageName As Integer = 0


                    Dim ImageName As String = DocumentHost.ActiveDoc1._newimagename
                    Dim yenidir As Boolean = True
                    Do While yenidir = True
                        ContImageName = ContImageName + 1
                        ImageName = "IMAGE" & ContImageName

                        If DocumentHost.ActiveDoc1.FindImage(ImageName) = False Then
                            yenidir = False
                            Exit Do
                        End If
                    Loop

                    curimagestr.imageName = ImageName


                    Dim outbmps As Bitmap
                    outbmps = outbmp
                    outbmps.RotateFlip(RotateFlipType.RotateNoneFlipY)


                    curimagestr.image = outbmps
                    curimagestr.ID = ObjLib.DocumentHost.GetTextureID()
                    ' The loop picked a name for which FindImage returned False, so this by-name
                    ' UpdateImage runs before AddImage and stores the record with its texture ID
                    ' but no epsgcode. AddImage and the final UpdateImage then store it again with
                    ' the EPSG code set.
                    If DocumentHost.ActiveDoc1.FindImage(curimagestr.imageName) = False Then
                        DocumentHost.ActiveDoc1.UpdateImage(curimagestr, curimagestr.imageName)
                    End If
                    ObjLib.DocumentHost.LoadTexture(outbmps, curimagestr.ID)
                    curimagestr.epsgcode = DocumentHost.ActiveDoc1.ActiveEPSG()
                    DocumentHost.ActiveDoc1.AddImage(curimagestr.imageName)
                    DocumentHost.ActiveDoc1.UpdateImage(curimagestr, curimagestr.imageName)

                    Dim org As New Vector(0, 0, 0)

                    Dim ptlist(0 To 3) As Vector
                    ptlist(0) = p0
                    ptlist(1) = p1
                    ptlist(2) = p2
                    ptlist(3) = p3

                    Dim ptxmllist(0 To 3) As Vector
                    ptxmllist(0) = New Vector(0, 0, 0)
                    ptxmllist(1) = New Vector(1, 0, 0)
                    ptxmllist(2) = New Vector(1, 1, 0)
                    ptxmllist(3) = New Vector(0, 1, 0)

                    Dim actvsyomt As Double = curimagestr.image.Width / curimagestr.image.Height
                    Dim newimage As New Images(0, org, ptlist, ptxmllist, DocumentHost.ActiveDoc1.Layers(DocumentHost.ActiveDoc1.ActiveLayer), actvsyomt,
                                               DocumentHost.activeImage, New AciColor(ACI.BYLAYER), DocumentHost.ActiveDoc1.GetLineTypeByName(LineTypes.Solid))

                    newimage._ImageName = curimagestr.imageName
                    newimage.BBoxupdate()
                    newimage.regen()

                    MapRectsImages.Add(newimage)
                    MapRectsImages_source = DocumentHost.ActiveDoc1.ImageSources()
                Else
                    MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
                End If
            Else
                MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
            End If

        Else
            MsgBox(DocumentHost.Lang.LANG_MAINFORM_IMAGE_LOAD_ERROR)
        End If


    End Sub

    ''' <summary>
    ''' Draws the texture activepagebackgroundimage_gl straight into the current OpenGL context as a
    ''' quad. Its corners are GeoCorner0..3, converted from EPSG 4326 into the document's active
    ''' EPSG. A GL context must be current when this is called, and texturing is left disabled
    ''' afterwards.
    ''' </summary>
    Sub map_wgs84_to_screen_image_deneme()

        Dim orjbmp As Bitmap = activepagebackgroundimage


        Dim activeEPSG As Object = ActiveDoc1.ActiveEPSG
        Dim activeScale As Integer = ActiveDoc1.ActiveScale
        Dim activeLocation As Object = ActiveDoc1.ActiveScreen.ActiveCamera.pos


        Dim origin1 As Object = ActiveMainform1.ActiveDocument()

        Dim fromEPSG_heightmap As Integer = 4326
        Dim toCoordSys_heightmap As Integer = CInt(activeEPSG)
        ' Each GeoCorner's Y is passed as the first vector component and its X as the second. The
        ' camera position is handed to the converter together with both EPSG codes.
        Dim fromCoordinates1_heightmap As Vector = New Vector(GeoCorner0.Y, GeoCorner0.X)
        Dim fromCoordinates2_heightmap As Vector = New Vector(GeoCorner1.Y, GeoCorner1.X)
        Dim fromCoordinates3_heightmap As Vector = New Vector(GeoCorner2.Y, GeoCorner2.X)
        Dim fromCoordinates4_heightmap As Vector = New Vector(GeoCorner3.Y, GeoCorner3.X)

        ' The converted corners are late-bound Objects whose X and Y are read directly as vertex
        ' coordinates below.
        Dim xsources1 As Object = mapConvert_LatLon_to_Utm(fromEPSG_heightmap, toCoordSys_heightmap, fromCoordinates1_heightmap, activeLocation)
        Dim xsources2 As Object = mapConvert_LatLon_to_Utm(fromEPSG_heightmap, toCoordSys_heightmap, fromCoordinates2_heightmap, activeLocation)
        Dim xsources3 As Object = mapConvert_LatLon_to_Utm(fromEPSG_heightmap, toCoordSys_heightmap, fromCoordinates3_heightmap, activeLocation)
        Dim xsources4 As Object = mapConvert_LatLon_to_Utm(fromEPSG_heightmap, toCoordSys_heightmap, fromCoordinates4_heightmap, activeLocation)

        Gl.glEnable(Gl.GL_TEXTURE_2D)
        Gl.glBindTexture(Gl.GL_TEXTURE_2D, activepagebackgroundimage_gl)

        ' A white vertex colour keeps the texture untinted under OpenGL's default GL_MODULATE
        ' texture environment.
        Gl.glColor3f(1.0, 1.0, 1.0)
        ' The quad is drawn as two triangles, corners 1-2-3 and 3-4-1. Corners 1 to 4 get texture
        ' coordinates (0,0),(1,0),(1,1),(0,1), so corner 1 receives the texture's (0,0) corner.
        Gl.glBegin(Gl.GL_TRIANGLES)
        Gl.glTexCoord2f(0.0, 0.0)
        Gl.glVertex3f(xsources1.X, xsources1.Y, 0.0)
        Gl.glTexCoord2f(1.0, 0.0)
        Gl.glVertex3f(xsources2.X, xsources2.Y, 0.0)
        Gl.glTexCoord2f(1.0, 1.0)
        Gl.glVertex3f(xsources3.X, xsources3.Y, 0.0)
        Gl.glTexCoord2f(1.0, 1.0)
        Gl.glVertex3f(xsources3.X, xsources3.Y, 0.0)
        Gl.glTexCoord2f(0.0, 1.0)
        Gl.glVertex3f(xsources4.X, xsources4.Y, 0.0)
        Gl.glTexCoord2f(0.0, 0.0)
        Gl.glVertex3f(xsources1.X, xsources1.Y, 0.0)


        Gl.glEnd()

        Gl.glDisable(Gl.GL_TEXTURE_2D)

    End Sub


End Class

End Namespace
