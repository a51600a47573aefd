' Clips the screen footprint of a four-point outline out of the active page background image and
' registers the result as a new textured image patch. The outline's world points are projected
' with WorldToScreen, flipped against the view height, and reduced to a bounding rectangle. If
' that rectangle passes the window test, the pixels are copied into a new bitmap, stored under a
' fresh name in the document's image store and loaded as a texture. An Images patch then maps the
' four world points to the texture's corners. The camera, the layers collection, the patch handle
' and the datum points are placed on the clipboard. Every document member is reached late-bound
' through CallByName on DocumentHost.ActiveDoc1, using member names from UiStrings.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports ObjLib
Imports Localization

Namespace Planlama
Partial Public Class classplanlama
    ' Shared

    Public Sub map_wgs84_to_screen_image(pline As PolyLineObj)
        ' The pixel loops below read this image as 4 bytes per pixel, so its pixel format must use
        ' 4 bytes per pixel.
        Dim image = activepagebackgroundimage

        ' Only the first four points are used, in order, and they become the corners matched to
        ' texture coordinates (0,0), (1,0), (1,1) and (0,1) below, so the outline needs at least
        ' four points.
        Dim earthpt1 = pline.Points(0).Location
        Dim earthpt2 = pline.Points(1).Location
        Dim earthpt3 = pline.Points(2).Location
        Dim earthpt4 = pline.Points(3).Location

        Dim projpt1 = WorldToScreen(earthpt1.X, earthpt1.Y, earthpt1.Z)
        Dim projpt2 = WorldToScreen(earthpt2.X, earthpt2.Y, earthpt2.Z)
        Dim projpt3 = WorldToScreen(earthpt3.X, earthpt3.Y, earthpt3.Z)
        Dim projpt4 = WorldToScreen(earthpt4.X, earthpt4.Y, earthpt4.Z)

        ' Each projected Y is subtracted from the view height to count it from the top edge. With
        ' a height of 600 and a projected Y of 150, the result is 450.
        projpt1.Y = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get) - projpt1.Y
        projpt2.Y = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get) - projpt2.Y
        projpt3.Y = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get) - projpt3.Y
        projpt4.Y = CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get) - projpt4.Y

        ' The sentinels start far outside normal screen values so the first point's coordinates
        ' replace them.
        Dim mbr_minX As Integer = 100000
        Dim mbr_minY As Integer = 100000
        Dim mbr_maxX As Integer = -100000
        Dim mbr_maxY As Integer = -100000

        'determine screen mbr of image
        If projpt1.X < mbr_minX Then mbr_minX = projpt1.X
        If projpt2.X < mbr_minX Then mbr_minX = projpt2.X
        If projpt3.X < mbr_minX Then mbr_minX = projpt3.X
        If projpt4.X < mbr_minX Then mbr_minX = projpt4.X
        If projpt1.Y < mbr_minY Then mbr_minY = projpt1.Y
        If projpt2.Y < mbr_minY Then mbr_minY = projpt2.Y
        If projpt3.Y < mbr_minY Then mbr_minY = projpt3.Y
        If projpt4.Y < mbr_minY Then mbr_minY = projpt4.Y
        If projpt1.X > mbr_maxX Then mbr_maxX = projpt1.X
        If projpt2.X > mbr_maxX Then mbr_maxX = projpt2.X
        If projpt3.X > mbr_maxX Then mbr_maxX = projpt3.X
        If projpt4.X > mbr_maxX Then mbr_maxX = projpt4.X
        If projpt1.Y > mbr_maxY Then mbr_maxY = projpt1.Y
        If projpt2.Y > mbr_maxY Then mbr_maxY = projpt2.Y
        If projpt3.Y > mbr_maxY Then mbr_maxY = projpt3.Y
        If projpt4.Y > mbr_maxY Then mbr_maxY = projpt4.Y

        ' Width and height are max minus min, so the rectangle spans min inclusive to max
        ' exclusive, matching the copy loops.
        Dim mbr_rect As New Rectangle(mbr_minX, mbr_minY, mbr_maxX - mbr_minX, mbr_maxY - mbr_minY)

        'find intersection of mbr with screen window
        If mbr_minX > 0 And mbr_minY > 0 And mbr_maxX > 0 And mbr_maxY > 0 _
            AndAlso mbr_minX + mbr_rect.Width < CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.WidthMemberName(), CallType.Get) _
            AndAlso (mbr_minY < CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get) And mbr_maxY < CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ViewMemberName(), CallType.Get), UiStrings.HeightMemberName(), CallType.Get)) Then

            'crop original image to the window mbr
            Dim newBmp As New Bitmap(mbr_rect.Width, mbr_rect.Height)
            Dim newrect As New Rectangle(0, 0, mbr_maxX - mbr_minX, mbr_maxY - mbr_minY)

            ' The new bitmap has the default 32-bit pixel format, which matches the 4-byte stride
            ' used for newbuffer.
            Dim newData As Imaging.BitmapData = newBmp.LockBits(newrect, Imaging.ImageLockMode.WriteOnly, newBmp.PixelFormat)
            ' VB array bounds are last indexes, hence the minus one. A 10x5 crop gives 200 bytes,
            ' indexed 0 to 199.
            Dim scan_size As Integer = mbr_rect.Width * mbr_rect.Height * 4 - 1
            Dim newbuffer() As Byte = New Byte(scan_size) {}
            Dim newscan0 As IntPtr = newData.Scan0

            'assign data to newbuffer
            Dim mybmpdata As New Rectangle(0, 0, image.Width, image.Height)
            Dim bitmapData As Imaging.BitmapData = image.LockBits(mybmpdata, Imaging.ImageLockMode.ReadOnly, image.PixelFormat)
            Dim scan0 As IntPtr = bitmapData.Scan0
            Dim image_scan_size As Integer = image.Width * image.Height * 4 - 1
            Dim buffer() As Byte = New Byte(image_scan_size) {}
            ' The whole source image is copied into managed memory. Offsets computed as r *
            ' image.Width * 4 assume each row is exactly width times 4 bytes long.
            Marshal.Copy(scan0, buffer, 0, image_scan_size + 1)

            For r As Integer = mbr_minY To mbr_maxY - 1
                For s As Integer = mbr_minX To mbr_maxX - 1
                    Dim pos As Integer = (r * image.Width + s) * 4
                    ' Destination rows are reversed: source row mbr_minY lands on the last row.
                    ' With a crop height of 5, r = mbr_minY + 1 goes to destination row 3.
                    ' RotateFlip further down turns the image back upright.
                    Dim pos2 As Integer = ((newData.Height - 1 - (r - mbr_minY)) * newData.Width + (s - mbr_minX)) * 4

                    ' Alpha stays in place while bytes 0 and 2 trade places, which exchanges the
                    ' first and third colour channels.
                    newbuffer(pos2 + 3) = buffer(pos + 3)
                    newbuffer(pos2 + 0) = buffer(pos + 2)
                    newbuffer(pos2 + 1) = buffer(pos + 1)
                    newbuffer(pos2 + 2) = buffer(pos + 0)
                Next
            Next

            ' The buffer must be written into the locked memory before UnlockBits, or the new
            ' bitmap keeps its blank pixels.
            Marshal.Copy(newbuffer, 0, newscan0, scan_size + 1)
            image.UnlockBits(bitmapData)
            newBmp.UnlockBits(newData)

            CallByName(DocumentHost.ActiveDoc1, UiStrings.SnapshotStateMemberName(), CallType.Let, 0)
            'image'i sakla.
            MsgBox(UiStrings.SelectImageToSaveText())
            Dim fn As New InstalledImageStructure
            Dim i As Integer = 0
            Dim name As String = UiStrings.InitialImageName()
            Dim TekrarKontrol As Boolean = True
            ' A counter is appended to the prefix until the image store reports the name as
            ' unused. If prefix1 and prefix2 exist, the name becomes prefix3, so the initial name
            ' is always replaced.
            Do While TekrarKontrol
                i += 1
                name = UiStrings.ImageNamePrefix() & i
                If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ImageStoreMemberName(), CallType.Get), UiStrings.ImageNameExistsMemberName(), CallType.Get, name) = False Then
                    TekrarKontrol = False
                    Exit Do
                End If
            Loop
            fn.imageName = name
            Dim img As Bitmap = newBmp
            ' This vertical flip undoes the row reversal made during copying.
            img.RotateFlip(RotateFlipType.RotateNoneFlipY)
            fn.image = img
            ' The texture ID is taken from the host here, and LoadTexture below binds the bitmap
            ' to that same ID.
            fn.ID = DocumentHost.GetTextureID()
            If CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ImageStoreMemberName(), CallType.Get), UiStrings.ImageNameExistsMemberName(), CallType.Get, fn.imageName) = False Then
                CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ImageStoreMemberName(), CallType.Get), UiStrings.AddImageMemberName(), CallType.Method, fn, fn.imageName)   'projeye fn ekle.
            End If
            DocumentHost.LoadTexture(img, fn.ID)           'teksture yarat.

            ' The image records the document's EPSG code, so the stored entry carries the
            ' project's coordinate system.
            fn.epsgcode = CallByName(DocumentHost.ActiveDoc1, UiStrings.EpsgCodeMemberName(), CallType.Get)   'projenin epsgcode u belirleniyor.

            ' A texture ID is assigned by name, then fn, now carrying the EPSG code, is passed
            ' again to the store's add member under the same name.
            CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ImageStoreMemberName(), CallType.Get), UiStrings.AssignTextureIdMemberName(), CallType.Method, fn.imageName)
            CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.ImageStoreMemberName(), CallType.Get), UiStrings.AddImageMemberName(), CallType.Method, fn, fn.imageName)

            Dim earthorigin As New Vector(0, 0, 0)
            Dim earthpts(3) As Vector
            earthpts(0) = earthpt1
            earthpts(1) = earthpt2
            earthpts(2) = earthpt3
            earthpts(3) = earthpt4

            Dim texcoord(3) As Vector
            texcoord(0) = New Vector(0, 0, 0)
            texcoord(1) = New Vector(1, 0, 0)
            texcoord(2) = New Vector(1, 1, 0)
            texcoord(3) = New Vector(0, 1, 0)

            ' The aspect ratio comes from the cropped, flipped bitmap. For example, 400x200 gives
            ' 2.
            Dim aspect_ratio As Double = fn.image.Width / fn.image.Height

            ' The patch uses origin zero, the four world corners, unit-square texture coordinates,
            ' layer item 1, line type 1, colour index 256 and the default line weight.
            Dim mypatch As New Images(0, earthorigin, earthpts, texcoord, CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.LayerOwnerMemberName(), CallType.Get), UiStrings.LayerTableMemberName(), CallType.Get), UiStrings.LayerItemMemberName(), CallType.Get, 1), aspect_ratio, DocumentHost.activeImage, New AciColor(256), CallByName(DocumentHost.ActiveDoc1, UiStrings.LineTypeMemberName(), CallType.Get, 1), LineWeight.Default)
            mypatch._ImageName = fn.imageName


            ' The bounding box is refreshed before regen so regeneration works from the patch's
            ' current extent.
            mypatch.BBoxupdate()
            mypatch.regen()

            Dim clpdataobj As New DataObject

            clpdataobj.SetData(UiStrings.CameraClipboardFormat(), CallByName(DocumentHost.ActiveDoc1, UiStrings.CameraMemberName(), CallType.Get))
            Dim layers1 As New Collection
            For Each j As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.LayerOwnerMemberName(), CallType.Get), UiStrings.LayerTableMemberName(), CallType.Get), UiStrings.LayerListMemberName(), CallType.Get)

            Next
            clpdataobj.SetData(UiStrings.LayersClipboardFormat(), layers1)

            Dim entities As New Collection
            ' The handle's string form is the key, so the entity can be looked up by handle text.
            entities.Add(mypatch.Handle, mypatch.Handle.ToString)
            clpdataobj.SetData(UiStrings.EntitiesClipboardFormat(), entities)

            Dim bilgiler As New Collection
            For Each d In CallByName(DocumentHost.ActiveDoc1, UiStrings.DatumPointsMemberName(), CallType.Get)
                Dim ptr As GCHandle = Nothing
                Dim obj As Object = d
                ' Each datum point is wrapped in a GCHandle and passed as an IntPtr keyed by its
                ' description. Two points with the same description would make Collection.Add
                ' throw.
                ptr = GCHandle.Alloc(obj)
                bilgiler.Add(GCHandle.ToIntPtr(ptr), CStr(CallByName(obj, UiStrings.DescriptionMemberName(), CallType.Get)))
            Next

            clpdataobj.SetData(UiStrings.DatumPointsClipboardFormat(), bilgiler)

            'Clipboard a güncellenen objeyi göster
            Clipboard.SetDataObject(clpdataobj)
        Else
            ' This message appears when the bounding rectangle fails any bound of the window test.
            MsgBox(UiStrings.ImageOutsideText())
        End If
    End Sub

End Class
End Namespace
