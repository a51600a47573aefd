' Lists the blocks, dimension styles, line types and layers of a chosen DXF or DWG file so they
' can be dragged or sent into the active document. A tree-view selection string of the form
' "kind|path" is split into a wanted kind and a file path. The file is loaded through
' ReadBlockList, with DWG first converted to DXF by an external program. One of the Check...Update
' methods then fills ListView1 and sets DesignCenterTypeid. For blocks, each block is drawn into a
' 32 x 32 OpenGL control and read back as its icon. The type id is then put in front of every
' dragged or menu-sent item name.
Imports Tao.OpenGl
Public Class FormDesignCenter

    ''' <summary>
    ''' Path part of the last "kind|path" selection. It is compared with CurrentFilepathKind so the
    ''' same file is not loaded twice.
    ''' </summary>
    Dim CurrentFileNameListviewPath As String
    ''' <summary>
    ''' Kind part of the selection. It is matched against the ThirdDocVariables strings to choose
    ''' which list to build.
    ''' </summary>
    Dim WantDrawKind As String
    ''' <summary>
    ''' Path of the file whose data ReadBlockList currently holds. It is cleared after a failed load
    ''' so the next selection of that file tries again.
    ''' </summary>
    Dim CurrentFilepathKind As String
    ''' <summary>
    ''' Category now shown: 0 none, 1 blocks, 2 dimension styles, 3 line types, 4 layers. It
    ''' prefixes item names on drag or menu send, and 0 keeps the context menu from opening.
    ''' </summary>
    Dim DesignCenterTypeid As Integer
    ''' <summary>
    ''' Set by dwgdxfac when loading threw, and read straight after each call to it.
    ''' </summary>
    Dim LastLoadFailed As Boolean

    Sub New()
        MyBase.New()

        Call InitializeComponent()
    End Sub

    ''' <summary>
    ''' Splits "kind|path". With no "|" both fields stay empty, so the after-select handler lists
    ''' nothing unless its own argument carries the "|".
    ''' </summary>
    Private Sub GetKind(ByVal FilepathAndKind As String) Handles TreeViewExplorer3.FileChanged
        CurrentFileNameListviewPath = ""
        WantDrawKind = ""
        Dim i As String() = FilepathAndKind.Split("|")
        If i.Count > 1 Then
            CurrentFileNameListviewPath = i(1)
            WantDrawKind = i(0)

        End If
    End Sub
    ''' <summary>
    ''' Renders one icon per listable block, in collection order, and keys each image by block name.
    ''' The name filter matches the first filter in CheckSembolUpdate, so image i belongs to the
    ''' i-th block that passes it.
    ''' </summary>
    Public Sub BlockImageUpdate(ByVal MyBlokCollection As Collection)

        BlockInsertImageList.Images.Clear()
        BlockInsertImageList.ImageSize = New System.Drawing.Size(32, 32)
        ' The GL context must be current before any gl call. Sizing the control to 32 x 32 makes
        ' the viewport match the area read back below.
        SimpleOpenGlControl1.MakeCurrent()
        'And initialise the viewport. GL.Viewport expects pixels, so we need to convert first
        SimpleOpenGlControl1.Focus()
        SimpleOpenGlControl1.Size = New System.Drawing.Size(32, 32)
        Gl.glViewport(0, 0, _
                        SimpleOpenGlControl1.Width, _
                        SimpleOpenGlControl1.Height)

        ListView1.Items.Clear()

        ' The image list is detached while its images are rebuilt and attached again by
        ' CheckSembolUpdate.
        ListView1.LargeImageList = Nothing
        Dim ms As Bitmap = Nothing
        ' The bits to copy to and
        ' from the bitmaps.
        Dim pix_bytes(32 * 32 * 3 - 1) As Byte
        ' The buffer holds 32 x 32 pixels at 3 bytes each, 3072 bytes. A 32-pixel row is 96 bytes,
        ' a multiple of 4, so GL's default pack alignment and the bitmap's row stride agree and
        ' one copy fills the bitmap.
        For Each ActualBlock As Block In MyBlokCollection
            ' Names with "*" or the MARK_2, MARK_3 or MARK_4 markers get no icon and therefore no
            ' list item.
            If (ActualBlock.Name.Contains("*") Or ActualBlock.Name.Contains("MARK_2") Or ActualBlock.Name.Contains("MARK_3") Or ActualBlock.Name.Contains("MARK_4")) = False Then
                Gl.glDrawBuffer(Gl.GL_BACK)

                ' Blockdraw multiplies glOrtho onto the current matrix, so it is reset for each
                ' block to keep windows from piling up.
                Gl.glLoadIdentity()

                Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
                Try
                    Blockdraw(ActualBlock)
                Catch ex As Exception
                    ' Close an open begin/end pair and unwind pushed matrices.
                    Gl.glEnd()
                    ' Popping stops at depth 1 so the base matrix stays. For example, a depth of 3
                    ' runs the loop for 3 and 2, which pops twice.
                    Dim depth(0) As Integer
                    Gl.glGetIntegerv(Gl.GL_MODELVIEW_STACK_DEPTH, depth)
                    For d As Integer = depth(0) To 2 Step -1
                        Gl.glPopMatrix()
                    Next
                End Try


                ' Swap the buffers. This shows what we've just drawn.
                Gl.glFlush()

                ' Swapping moves the rendered back buffer to the front, which is why the read
                ' below uses GL_FRONT.
                SimpleOpenGlControl1.SwapBuffers()
                SimpleOpenGlControl1.Invalidate()


                Gl.glReadBuffer(Gl.GL_FRONT)
                ms = New Bitmap(32, 32)

                Gl.glPixelStorei(Gl.GL_PACK_SWAP_BYTES, 1)
                ' GL_BGR_EXT with unsigned bytes gives B, G, R per pixel. That is the byte order
                ' Format24bppRgb keeps in memory, so no channel swap is needed.
                Gl.glReadPixels(0, 0, _
                   32, 32, _
                   Gl.GL_BGR_EXT, Gl.GL_UNSIGNED_BYTE, _
                   pix_bytes)

                Dim bm_data As _
                    System.Drawing.Imaging.BitmapData = ms.LockBits( _
                        New Rectangle(New Point(0, 0), ms.Size), _
                        Drawing.Imaging.ImageLockMode.WriteOnly, _
                        Drawing.Imaging.PixelFormat.Format24bppRgb)
                System.Runtime.InteropServices.Marshal.Copy( _
                    pix_bytes, 0, bm_data.Scan0, pix_bytes.Length)
                ms.UnlockBits(bm_data)
                ' GL returns rows from the bottom up while bitmaps store them top down, so the
                ' image is flipped vertically.
                ms.RotateFlip(RotateFlipType.RotateNoneFlipY)
                BlockInsertImageList.Images.Add(ActualBlock.Name, ms)
                ms = Nothing

            End If
        Next
        ' The main drawing is reloaded and rendered after the icon pass. Errors there are ignored
        ' so the icons are still kept.
        Try
            Class1.ActiveDoc1.Drawing.Reload()
            Class1.ActiveDoc1.Drawing.Render()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets an orthographic window around the block from BBox1 as the corner and BBoxGen as the
    ''' size, with a 10% margin. It then draws a red cross at the origin and every entity. Each
    ''' entity is colored from its own color or its layer's color and drawn by type.
    ''' </summary>
    Public Sub Blockdraw(ByVal Mainblok As Block)

        ' For an 200 x 100 box both ranges span 240 units (BBox1 -20 to +220), and for 100 x 200
        ' both span 230. So the window is always square for the square 32 x 32 viewport.
        Gl.glScaled(1, 1, 1)
        Dim minpointline As Double = 0

        ' The larger side picks the window and the cross size. A 200 x 100 box gives minpointline
        ' 20, so each cross arm reaches 20 units from the origin.
        If Mainblok.BBoxGen.X > Mainblok.BBoxGen.Y Then
            Call Gl.glOrtho(Mainblok.BBox1.X - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.X + Mainblok.BBoxGen.X * 1.1, Mainblok.BBox1.Y - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.Y + Mainblok.BBoxGen.X * 1.1, -100000, 100000)
            minpointline = Mainblok.BBoxGen.X / 10
        Else
            Call Gl.glOrtho(Mainblok.BBox1.X - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.X + Mainblok.BBoxGen.Y * 1.1, Mainblok.BBox1.Y - Mainblok.BBoxGen.X * 0.1, Mainblok.BBox1.Y + Mainblok.BBoxGen.Y * 1.1, -100000, 100000)
            minpointline = Mainblok.BBoxGen.Y / 10
        End If

        Gl.glLineWidth(1)
        Gl.glColor3f(1, 0, 0)
        Gl.glBegin(Gl.GL_LINES)

        Gl.glVertex3f(-minpointline, 0, 0)
        Gl.glVertex3f(minpointline, 0, 0)
        Gl.glVertex3f(0, -minpointline, 0)
        Gl.glVertex3f(0, minpointline, 0)
        Gl.glEnd()
        Gl.glLineWidth(1)
        Gl.glPushMatrix()

        ' Objects holds GCHandle pointers, and each one is turned back into its Entity here.
        For Each ObjPtr As IntPtr In Mainblok.Objects
            Dim ActualObject As Entity = Runtime.InteropServices.GCHandle.FromIntPtr(ObjPtr).Target
            ' Index 256 takes the layer's color. Pure black is replaced by white so it stays
            ' visible on the black clear color set in the Load handler.
            If ActualObject._Color.Index = 256 Then
                Gl.glColor3f(ActualObject._Layer.color.gl_r, ActualObject._Layer.color.gl_g, ActualObject._Layer.color.gl_b)
                If ActualObject._Layer.color.gl_r = 0 And ActualObject._Layer.color.gl_g = 0 And ActualObject._Layer.color.gl_b = 0 Then
                    Gl.glColor3f(1, 1, 1)
                End If
            Else
                Gl.glColor3f(ActualObject._Color.gl_r, ActualObject._Color.gl_g, ActualObject._Color.gl_b)
                If ActualObject._Color.gl_r = 0 And ActualObject._Color.gl_g = 0 And ActualObject._Color.gl_b = 0 Then
                    Gl.glColor3f(1, 1, 1)
                End If
            End If
            Select Case ActualObject.Type
                Case EntityType.Text
                    Dim GetText As TextObj = ActualObject
                    ' Texts that carry an attribute name are skipped in the icon.
                    If GetText.AttributeName = "" Then
                        GetText.drawalt()
                    Else

                    End If

                ' Nested inserts draw inside their own push and pop, so any transform they apply
                ' does not reach later entities.
                Case EntityType.Insert
                    Dim GetText As BlockInsert = ActualObject
                    Gl.glPushMatrix()
                    GetText.drawalt()

                    Gl.glPopMatrix()
                Case EntityType.Image
                    Dim imagefill As Images = ActualObject
                    Gl.glPushMatrix()
                    ' The image is placed at its origin and rotated by _Rotation degrees about Z.
                    ' Each polygon point gets its texture coordinate scaled by ImageScaleX and
                    ' ImageScaley.
                    Gl.glTranslated(imagefill._origin.X, imagefill._origin.Y, 0)
                    Gl.glRotated(imagefill._Rotation, 0.0#, 0.0#, 1.0#)
                    Gl.glEnable(Gl.GL_ALPHA_TEST)
                    If imagefill._ImageName Is Nothing = False Then
                        Dim LoadIm As InstalledImageStructure = Class1.ActiveDoc1.GetGLImage(imagefill._ImageName)
                        ' Map images are drawn with alpha from mapcoloralpha so the alpha test can
                        ' drop faint texels.
                        If LoadIm.MapImage Then
                            Gl.glColor4f(1.0#, 1.0#, 1.0#, Class1.mapcoloralpha)

                        End If
                        Gl.glEnable(Gl.GL_TEXTURE_2D)
                        Gl.glBindTexture(Gl.GL_TEXTURE_2D, LoadIm.ID)
                        Gl.glBegin(Gl.GL_POLYGON)

                        For ptstep As Integer = 0 To imagefill.Points.Count - 1
                            Gl.glTexCoord2f((imagefill.TextCoordinate(ptstep)).X * imagefill.ImageScaleX, (imagefill.TextCoordinate(ptstep)).Y * imagefill.ImageScaley)

                            Gl.glVertex3f(imagefill.Points(ptstep).X, imagefill.Points(ptstep).Y, 0)

                        Next
                        Gl.glEnd()
                        Gl.glDisable(Gl.GL_TEXTURE_2D)

                    End If
                    Gl.glDisable(Gl.GL_ALPHA_TEST)
                    Gl.glPopMatrix()
                Case Else
                    Gl.glPushMatrix()
                    ActualObject.Draw()
                    Gl.glPopMatrix()

            End Select
        Next
        ' Matches the push before the entity loop, returning the matrix stack to its depth on
        ' entry.
        Gl.glPopMatrix()

    End Sub

    ''' <summary>
    ''' Builds the icons first, then the items. "it" counts every block passing the first filter,
    ''' just as images are added, so it stays equal to the image index even when the second filter
    ''' hides a block. For blocks A, "_$X" and B, the images are 0, 1 and 2, and the items are A at
    ''' 0 and B at 2.
    ''' </summary>
    Public Sub CheckSembolUpdate()
        BlockImageUpdate(ReadBlockList.MyBlokCollection)
        DesignCenterTypeid = 1
        Dim intIconNumber As Integer = 0  ' Set a counter to zero
        Dim it As Integer = -1

        '   'Populate dwg ListView with the 'Drawingsfiles Array
        For Each ActualBlock As Block In ReadBlockList.MyBlokCollection
            If (ActualBlock.Name.Contains("*") Or ActualBlock.Name.Contains("MARK_2") Or ActualBlock.Name.Contains("MARK_3") Or ActualBlock.Name.Contains("MARK_4")) = False Then
                it += 1
                ' Hides names starting with "_$" or containing DIMARR or PELCHEINIZECOMP, though
                ' their images still take up an index.
                If Microsoft.VisualBasic.Left(ActualBlock.Name, 2) <> "_$" And ActualBlock.Name.Contains("DIMARR") = False And ActualBlock.Name.Contains("PELCHEINIZECOMP") = False Then
                    Dim lvItem As ListViewItem
                    Dim NewString As String = ActualBlock.Name
                    ' Add the Name of the Block to the ListView Item
                    Dim ImageIndex As Integer = it

                    lvItem = New ListViewItem(NewString, ImageIndex)

                    ' Increase counter, read next Name
                    ListView1.Items.Add(lvItem)

                    ' Explicitly destroy lvItem.
                    ' Although it is never  used again, each iteration
                    ' Creates a new variable which wastes memory.
                    lvItem = Nothing
                End If
            End If
        Next

        ' Set appearance of ListView
        ListView1.View = View.LargeIcon
        ListView1.TileSize = New Drawing.Size(120, 65)
        ListView1.ForeColor = Color.White
        ListView1.BackColor = Color.FromArgb(0, 0, 0)

        ' The image list is attached only after it is full, so the view resolves the item image
        ' indexes against the finished list.
        ListView1.LargeImageList = BlockInsertImageList
    End Sub

    ''' <summary>
    ''' Every layer item uses the single image at index 0. The black-on-white colors undo the
    ''' white-on-black scheme used for blocks.
    ''' </summary>
    Public Sub CheckLayersUpdate()
        BlockInsertImageList.Images.Clear()
        BlockInsertImageList.ImageSize = New System.Drawing.Size(32, 32)
        BlockInsertImageList.Images.Add("Tabaka", My.Resources.Tabaka)
        DesignCenterTypeid = 4
        'Populate dwg ListView with the 'Drawingsfiles Array
        For Each lay As Layers In ReadBlockList.MyLayerCollection
            Dim lvItem As ListViewItem
            '  ' Add the Name of the Block to the ListView Item
            lvItem = New ListViewItem(lay.Name, 0)
            ListView1.Items.Add(lvItem)
            lvItem = Nothing
        Next
        ' Set appearance of ListView
        ListView1.View = View.LargeIcon
        ListView1.TileSize = New Drawing.Size(120, 65)
        ListView1.ForeColor = Color.Black
        ListView1.BackColor = Color.FromArgb(255, 255, 255)
        ListView1.LargeImageList = BlockInsertImageList
    End Sub
    ''' <summary>
    ''' Same pattern as the layer list, with one shared ruler image for every dimension style.
    ''' </summary>
    Public Sub CheckDimentionUpdate()
        BlockInsertImageList.Images.Clear()
        BlockInsertImageList.ImageSize = New System.Drawing.Size(32, 32)
        BlockInsertImageList.Images.Add("Ruler", My.Resources.Ruler)
        DesignCenterTypeid = 2
        'Populate dwg ListView with the 'Drawingsfiles Array
        For Each lay As DimensionStyle In ReadBlockList.MyDimentionStyles
            Dim lvItem As ListViewItem
            '  ' Add the Name of the Block to the ListView Item
            lvItem = New ListViewItem(lay.name, 0)
            ListView1.Items.Add(lvItem)
            lvItem = Nothing
        Next
        ' Set appearance of ListView
        ListView1.View = View.LargeIcon
        ListView1.TileSize = New Drawing.Size(120, 65)
        ListView1.ForeColor = Color.Black
        ListView1.BackColor = Color.FromArgb(255, 255, 255)
        ListView1.LargeImageList = BlockInsertImageList
    End Sub
    ''' <summary>
    ''' Same pattern again, with one shared image for every line type.
    ''' </summary>
    Public Sub CheckLineTypeUpdate()
        BlockInsertImageList.Images.Clear()
        BlockInsertImageList.ImageSize = New System.Drawing.Size(32, 32)
        BlockInsertImageList.Images.Add("Lineweightimage", My.Resources.LineTypeStyle)
        DesignCenterTypeid = 3
        'Populate dwg ListView with the 'Drawingsfiles Array
        For Each lay As CizgiTipi In ReadBlockList.MyLineTypeCollection
            Dim lvItem As ListViewItem
            '  ' Add the Name of the Block to the ListView Item
            lvItem = New ListViewItem(lay.name, 0)
            ListView1.Items.Add(lvItem)
            lvItem = Nothing
        Next
        ' Set appearance of ListView
        ListView1.View = View.LargeIcon
        ListView1.TileSize = New Drawing.Size(120, 65)
        ListView1.ForeColor = Color.Black
        ListView1.BackColor = Color.FromArgb(255, 255, 255)
        ListView1.LargeImageList = BlockInsertImageList
    End Sub
    ''' <summary>
    ''' The black clear color is what Blockdraw's black-to-white substitution relies on. Leaving
    ''' MODELVIEW current means Blockdraw's glOrtho and the caller's glLoadIdentity act on that
    ''' matrix.
    ''' </summary>
    Private Sub SimpleOpenGlControl1_Load(sender As System.Object, e As System.EventArgs) Handles SimpleOpenGlControl1.Load
        Gl.glClearColor(0, 0, 0, 1)

        Gl.glViewport(0, 0, _
                        SimpleOpenGlControl1.Width, _
                        SimpleOpenGlControl1.Height)

        Gl.glMatrixMode(Gl.GL_PROJECTION)

        Gl.glLoadIdentity()

        Gl.glMatrixMode(Gl.GL_MODELVIEW)
    End Sub

    ''' <summary>
    ''' The GL control is released before the main document redraws. Any error is ignored so closing
    ''' is not blocked.
    ''' </summary>
    Private Sub FormDesignCenter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            SimpleOpenGlControl1.Dispose()
            Class1.ActiveDoc1.Render()
            Class1.ActiveDoc1.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Parses the selection, loads the file only when its path differs from the loaded one, then
    ''' rebuilds the list for the wanted kind. DesignCenterTypeid is reset first so the menu stays
    ''' closed if nothing gets listed.
    ''' </summary>
    Private Sub TreeViewExplorer3_AfterSelectNew(ByVal FilePath As String) Handles TreeViewExplorer3.AfterSelectNew
        System.Windows.Forms.Application.UseWaitCursor = True
        DesignCenterTypeid = 0

        Me.Cursor = Cursors.AppStarting

        Try

            If FilePath <> "" Then

                If FilePath.Contains("|") = True Then
                    Dim i As String() = FilePath.Split("|")
                    CurrentFileNameListviewPath = i(1)
                    WantDrawKind = i(0)
                    FilePath = CurrentFileNameListviewPath
                End If
                ' Both parts must be set, either from this path's "|" or from an earlier GetKind
                ' call.
                If CurrentFileNameListviewPath <> "" And WantDrawKind <> "" Then

                    'Check whether file changed or not
                    If CurrentFilepathKind <> FilePath Then
                        dwgdxfac(FilePath)
                        ' After a failed load the list is emptied and the loaded path forgotten,
                        ' so choosing the file again retries. Exit Try skips straight to restoring
                        ' the cursor.
                        If LastLoadFailed = True Then
                            ListView1.Items.Clear()
                            CurrentFilepathKind = ""
                            Exit Try
                        End If
                        CurrentFilepathKind = FilePath

                    End If
                    ' The list is cleared for a reloaded or a reused file alike, since each Check
                    ' method only adds items.
                    ListView1.Items.Clear()
                    Select Case WantDrawKind
                        Case ThirdDocVariables.SembolStr
                            CheckSembolUpdate()
                        Case ThirdDocVariables.DimentionDesingstr
                            CheckDimentionUpdate()
                        Case ThirdDocVariables.LayerDesignstr
                            CheckLayersUpdate()
                        Case ThirdDocVariables.LineTypeDesignstr
                            CheckLineTypeUpdate()
                    End Select

                End If
                ' Runs whenever the path is not empty, even when no list was built. The next
                ' selection of the same file then skips reloading.
                CurrentFilepathKind = CurrentFileNameListviewPath
            End If

        Catch ex As Exception
        End Try
        ' The empty catch lets the cursor be restored even when loading or listing threw.
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.UseWaitCursor = False

    End Sub

    Private Sub FormDesignCenter_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        Try
            Class1.ActiveDoc1.Drawing.Reload()
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Loads a file's tables into ReadBlockList, and sets LastLoadFailed if anything throws. Only
    ''' names whose last four characters, lowercased, match the DXF or DWG string are handled; other
    ''' names change nothing and count as success. A DXF is read directly. A DWG is copied to a
    ''' folder under the startup path, converted by the program whose path comes from settings, read
    ''' back as DXF from the system temp folder, and its copy is deleted.
    ''' </summary>
    Public Sub dwgdxfac(ByVal FileName As String)
        LastLoadFailed = False
        Try
            ' Make sure that the file selected is a matching file

            If (Microsoft.VisualBasic.Right(LCase(FileName), 4) = ThirdDocVariables.DXFStr) Or (Microsoft.VisualBasic.Right(LCase(FileName), 4) = ThirdDocVariables.DWGStr) Then 'Draw DXF
                Dim FileNameonly As String = System.IO.Path.GetFileName(FileName)
                Dim filepath As String = System.IO.Path.GetDirectoryName(FileName)
                If Microsoft.VisualBasic.Right(LCase(FileNameonly), 4) = ThirdDocVariables.DXFStr Then
                    Call ObjLib.ReadBlockList.opendxfBlocks(FileName)
                End If
                If Microsoft.VisualBasic.Right(LCase(FileNameonly), 4) = ThirdDocVariables.DWGStr Then ' open the dwg file with dwg2dxf
                    Dim ODATranslatorsAddr As String = GetSetting(Class1.DoubleCadGeneralString, ThirdDocVariables.DWG2DXFRegValueStr, ThirdDocVariables.DWG2DXFDefaultPathStr, "")
                    If ODATranslatorsAddr <> "" Then

                        ' The converter runs only if its stored path contains the expected
                        ' executable name and the file exists. Otherwise nothing loads and no
                        ' failure is flagged.
                        If ODATranslatorsAddr.Contains(ThirdDocVariables.DWG2DXFEXEStr) And System.IO.File.Exists(ODATranslatorsAddr) = True Then
                            If System.IO.Directory.Exists(Application.StartupPath + ThirdDocVariables.TempFolderStr) = False Then  'exports klasorunu olustur
                                System.IO.Directory.CreateDirectory(Application.StartupPath + ThirdDocVariables.TempFolderStr)
                            End If
                            Dim TempFolderPath As String = Application.StartupPath + ThirdDocVariables.TempFolderStr
                            Dim TEMPPath As String = System.IO.Path.GetTempPath
                            Dim FileNametmep As String = TempFolderPath + ThirdDocVariables.TempCopiedFileStr
                            Try
                                ' Old copies and outputs from an earlier run are removed first,
                                ' because File.Copy without overwrite throws if the target already
                                ' exists. Errors here are ignored.
                                If System.IO.File.Exists(TempFolderPath + ThirdDocVariables.TempCopiedFileStr) = True Then System.IO.File.Delete(TempFolderPath + ThirdDocVariables.TempCopiedFileStr)
                                If System.IO.File.Exists(TEMPPath + ThirdDocVariables.TempFileToTranStr) = True Then System.IO.File.Delete(TEMPPath + ThirdDocVariables.TempFileToTranStr)
                            Catch ex As Exception
                            End Try


                            System.IO.File.Copy(FileName, FileNametmep)
                            ' Shell with Wait set to True blocks until the converter exits, so its
                            ' DXF output exists before the next line reads it.
                            Shell(QuoteArg(ODATranslatorsAddr) + ThirdDocVariables.SpaceStr + QuoteArg(TempFolderPath) + ThirdDocVariables.SpaceStr + QuoteArg(TEMPPath) + ThirdDocVariables.ReplaceAcadVersionStr, AppWinStyle.Hide, True)
                            ' The output name is the temp copy's name without extension plus the
                            ' DXF extension, inside the system temp folder.
                            Call ObjLib.ReadBlockList.opendxfBlocks(TEMPPath + ThirdDocVariables.BackSlashStr + System.IO.Path.GetFileNameWithoutExtension(FileNametmep) + ThirdDocVariables.DXFStr)
                            System.IO.File.Delete(FileNametmep)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LastLoadFailed = True

        End Try
    End Sub

    ''' <summary>
    ''' Wraps a command-line argument in quotes. For example, C:\out\ becomes "C:\out\\", with the
    ''' backslash doubled so the closing quote is not escaped.
    ''' </summary>
    Private Function QuoteArg(ByVal s As String) As String
        ' A trailing backslash is doubled so it does not escape the closing quote.
        If s.EndsWith("\") Then s &= "\"
        Return Chr(34) & s & Chr(34)
    End Function

    ''' <summary>
    ''' Opens the context menu on a right click only when items are selected and a category is
    ''' shown. The menu item's label is set per category.
    ''' </summary>
    Private Sub ListView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If ListView1.SelectedItems.Count > 0 Then
                If DesignCenterTypeid > 0 Then
                    Select Case DesignCenterTypeid
                        Case 1
                            BlocksToolStripMenuItem.Text = "穩獱猂獯癴攠兾"
                        Case 2
                            BlocksToolStripMenuItem.Text = "穩獱猂獯癴攠人"
                        Case 3
                            BlocksToolStripMenuItem.Text = "穩獱猂獯癴攠丒"
                        Case 4
                            BlocksToolStripMenuItem.Text = "穩獱猂獯癴攠丷"
                    End Select

                    ContextMenuStrip1.Show(System.Windows.Forms.Cursor.Position)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Drag data is a Collection of strings, each made of the type id followed by the item name; a
    ''' block DOOR becomes "1DOOR". It is sent as Text-format data with the Move effect.
    ''' </summary>
    Private Sub ListView1_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        Dim SelectedItemcollect As New Microsoft.VisualBasic.Collection
        Dim Nitem As Integer = 0

        For Each lvitem0 As ListViewItem In sender.SelectedItems
            SelectedItemcollect.Add(DesignCenterTypeid & lvitem0.Text)
            Nitem += 1
        Next
        sender.DoDragDrop(New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.Text, SelectedItemcollect), System.Windows.Forms.DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' Sends the selected items to ActiveDoc1.Blocks using the same id-plus-name encoding as a
    ''' drag.
    ''' </summary>
    Private Sub BlocksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BlocksToolStripMenuItem.Click
        If DesignCenterTypeid > 0 Then
            Select Case DesignCenterTypeid
                Case 1, 2, 3, 4
                    Dim SelectedItemcollect As New Microsoft.VisualBasic.Collection
                    Dim Nitem As Integer = 0

                    For Each lvitem0 As ListViewItem In ListView1.SelectedItems
                        SelectedItemcollect.Add(DesignCenterTypeid & lvitem0.Text)
                        Nitem += 1
                    Next
                    Class1.ActiveDoc1.Blocks(SelectedItemcollect)
            End Select
        End If

    End Sub
End Class
