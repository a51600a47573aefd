Public Class ImageForm
    ' A file-dialog filter needs "description|pattern"; the description is not in the repository.
    Private Const imageDialogFilter As String = "imageDialogFilter|*.*"
    ' Text constants whose value is not in the repository hold their own name.
    Private Const imageFormMsgNameExists As String = "imageFormMsgNameExists"
    Private Const tipimage As String = "tipimage"
    Private Const imageFormMsgToDelete As String = "imageFormMsgToDelete"
    Private Const imageFormMsgToDeleteFail As String = "imageFormMsgToDeleteFail"
    Private Const imageFormText As String = "imageFormText"
    Private Const imageFormLabelName As String = "imageFormLabelName"
    Private Const imageFormButtonNew As String = "imageFormButtonNew"
    Private Const imageFormButtonDelete As String = "imageFormButtonDelete"
    Private Const imageFormGroupBoxInsert As String = "imageFormGroupBoxInsert"
    Private Const imageFormCheckBoxInsertPt As String = "imageFormCheckBoxInsertPt"
    Private Const imageFormGroupBoxScale As String = "imageFormGroupBoxScale"
    Private Const imageFormCheckBoxScale As String = "imageFormCheckBoxScale"
    Private Const imageFormButtonOK As String = "imageFormButtonOK"
    Private Const imageFormButtonCancel As String = "imageFormButtonCancel"
    Private Const imageFormGroupBoxRatio As String = "imageFormGroupBoxRatio"
    Private Const imageFormCheckBoxRatio As String = "imageFormCheckBoxRatio"

    Private Sub ImageForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ComboBoxImages.Text = activeImage


        ' The checkbox means "not fixed", so its state is the inverse of ImageOriginFix.
        ' ButtonOK_Click writes it back the same way.
        If ImageOriginFix = False Then
            CheckBoxInsertPt.Checked = True
        Else
            CheckBoxInsertPt.Checked = False
        End If

        TextBoxX.Text = ImageOrigin.X
        TextBoxY.Text = ImageOrigin.Y
        TextBoxZ.Text = ImageOrigin.Z


        If ImageScaleFix = False Then
            CheckBoxScale.Checked = True
        Else
            CheckBoxScale.Checked = False
        End If

        TextBoxScale.Text = ImageScale


        If ImageRatio = True Then
            CheckBoxRatio.Checked = True
        Else
            CheckBoxRatio.Checked = False
        End If

        ListViewUpdate()


        '+++++++++++++++++++++++++++++++++
        'Diller
        '+++++++++++++++++++++++++++++++++

        Me.Text = GetStr(imageFormText)
        LabelName.Text = GetStr(imageFormLabelName)
        ButtonNew.Text = GetStr(imageFormButtonNew)
        ButtonDelete.Text = GetStr(imageFormButtonDelete)
        GroupBoxInsert.Text = GetStr(imageFormGroupBoxInsert)
        CheckBoxInsertPt.Text = GetStr(imageFormCheckBoxInsertPt)
        GroupBoxScale.Text = GetStr(imageFormGroupBoxScale)
        CheckBoxScale.Text = GetStr(imageFormCheckBoxScale)
        ButtonOK.Text = GetStr(imageFormButtonOK)
        ButtonCancel.Text = GetStr(imageFormButtonCancel)
        GroupBoxRatio.Text = GetStr(imageFormGroupBoxRatio)
        CheckBoxRatio.Text = GetStr(imageFormCheckBoxRatio)

    End Sub

    Sub ListViewUpdate()

        'Eğer çizim içinde görsel yoksa yeni bir görsel ekleme ekranı açsın
        If ActiveDoc1.Images.Count = 0 Then
            ' openFileNew calls back into this method after it adds an image. The list is then
            ' filled twice, with the same result. If the user cancels, the list stays empty.
            openFileNew()
        End If

        ComboBoxImages.Items.Clear()

        For Each imageOb As InstalledImageStructure In ActiveDoc1.Images
            ComboBoxImages.Items.Add(imageOb.imageName)
        Next

        ' This selects the last name, which after an add is usually the new image. With an empty
        ' list the index becomes -1 and nothing is selected. Setting the index raises
        ' SelectedIndexChanged, which redraws the preview.
        ComboBoxImages.SelectedIndex = ComboBoxImages.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Format32bppArgb keeps its bytes in B, G, R, A order in memory, which is why the upload uses
    ''' GL_BGRA_EXT. Any texture already under id is deleted first, so calling this again with the
    ''' same id replaces it. It needs a current OpenGL context, and it leaves texturing disabled
    ''' with id still bound.
    ''' </summary>
    Public Shared Sub LoadTexture(ByVal Image As System.Drawing.Bitmap, ByVal id As Integer)

        'Bitmap Image nesnesini verileri rastgele erişilebilir bir bellek alanına kilitleyerek OpenGL kullanılabilir hale getirmek için
        'OpenGL texture nesnesine dönüştürür

        'System.Drawing.Bitmap Image      : Texture'a dönüştürülecek image
        'System.Drawing.Int32 id          : Ürettiğimiz texture nesnesi için benzersiz id

        'For better understanding of this class i have created a new Tao.OpenGL application using the NeHe's openGL tutorial 06.
        'This is the link for the turorial: http://nehe.gamedev.net/data/lessons/lesson.asp?lesson=06

        'Wiki reference:  
        'Public methods are methods that can be called from other 
        'classes and assemblies. Private methods can only be called from within the class you implement them in.
        'As a developer, your challenge is to think what methods needs to be private and what need to be public.
        Dim BoundRectangle As Rectangle = New Rectangle(0, 0, Image.Width, Image.Height)

        'WiKi reference:
        'Locks a Bitmap into system memory. Note:  This 
        'method is not supported in the .NET Compact Framework.
        Dim bmpData As Imaging.BitmapData = Image.LockBits(BoundRectangle, _
        Imaging.ImageLockMode.ReadOnly, _
        Imaging.PixelFormat.Format32bppArgb)

        'Delete The Texture
        Tao.OpenGl.Gl.glDeleteTextures(1, id)


        'Enble Texture mapping
        Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_TEXTURE_2D)

        'Start of the new Texture.
        Tao.OpenGl.Gl.glBindTexture(Tao.OpenGl.Gl.GL_TEXTURE_2D, id)

        'We set the active texture to our new texture
        Tao.OpenGl.Gl.glTexImage2D(Tao.OpenGl.Gl.GL_TEXTURE_2D, _
            0, _
            Tao.OpenGl.Gl.GL_RGBA, _
            Image.Width, _
            Image.Height, _
            0, _
            Tao.OpenGl.Gl.GL_BGRA_EXT, _
            Tao.OpenGl.Gl.GL_UNSIGNED_BYTE, _
            bmpData.Scan0)

        Tao.OpenGl.Gl.glTexEnvf(Tao.OpenGl.Gl.GL_TEXTURE_ENV, Tao.OpenGl.Gl.GL_TEXTURE_ENV_MODE, Tao.OpenGl.Gl.GL_REPLACE)

        Tao.OpenGl.Gl.glTexEnvf(Tao.OpenGl.Gl.GL_TEXTURE_ENV, Tao.OpenGl.Gl.GL_TEXTURE_ENV_MODE, Tao.OpenGl.Gl.GL_MODULATE)

        Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_MAG_FILTER, Tao.OpenGl.Gl.GL_LINEAR)

        Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_MIN_FILTER, Tao.OpenGl.Gl.GL_LINEAR)

        'De-lock our image meaning: Method is not suported in .NET Compact Framework
        Image.UnlockBits(bmpData)

        'Release our image reference
        Image = Nothing

        'Release our bitmap data reference
        bmpData = Nothing

        'Release Rectangle
        BoundRectangle = Nothing

        'Disable Texture mapping.
        Tao.OpenGl.Gl.glDisable(Tao.OpenGl.Gl.GL_TEXTURE_2D)




    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBoxImages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxImages.SelectedIndexChanged
        Try
            If ActiveDoc1.Images(ComboBoxImages.Text).image IsNot Nothing Then
                Dim sourceBitmap As Bitmap = ActiveDoc1.Images(ComboBoxImages.Text).image
                Dim cloneRect As Rectangle = New Rectangle(0, 0, sourceBitmap.Width, sourceBitmap.Height)
                Dim format As Imaging.PixelFormat = sourceBitmap.PixelFormat
                ' Work on a clone so the flip below leaves the document's bitmap untouched.
                Dim cloneBitmap As Bitmap = sourceBitmap.Clone(cloneRect, format)
                Using g As Graphics = PictureBoxPrev.CreateGraphics
                    g.DrawImage(cloneBitmap, 0, 0)
                End Using
                Dim oldPreview As Image = PictureBoxPrev.Image
                PictureBoxPrev.Image = cloneBitmap
                If oldPreview IsNot Nothing Then oldPreview.Dispose()
                ' The stored bitmap was flipped when it was loaded. Flipping this copy again shows
                ' the preview upright.
                PictureBoxPrev.Image.RotateFlip(RotateFlipType.Rotate180FlipX)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        openFileNew()

    End Sub

    Sub openFileNew()

        Dim ofd As New OpenFileDialog
        ofd.Filter = imageDialogFilter
        ofd.InitialDirectory = IO.Directory.GetCurrentDirectory
        If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then


            Dim DosyaAdi As String = ofd.FileName
            Dim Name As String = IO.Path.GetFileName(DosyaAdi)
            Dim dir As String = IO.Path.GetDirectoryName(DosyaAdi)
            Dim imageOb As InstalledImageStructure
            imageOb.imageName = Name

            ' Names are compared by file name only. A file with the same name from another folder
            ' is refused.
            If ActiveDoc1.Images.ContainsKey(imageOb.imageName) = False Then

                Dim newBMP As Bitmap = Nothing
                Try
                    newBMP = New Bitmap(DosyaAdi)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Return
                End Try
                ' Rotate180FlipX is the same as a vertical flip. It puts the first row of the file
                ' at the bottom, which is where OpenGL expects the first texture row. Every other
                ' use of the stored image has to allow for this.
                newBMP.RotateFlip(RotateFlipType.Rotate180FlipX)
                imageOb.image = newBMP

                Dim id As Integer = GetTextureID()
                imageOb.ID = id


                ActiveDoc1.Images.addImage(imageOb, imageOb.imageName)

                LoadTexture(newBMP, id)

                newBMP = Nothing
                imageOb = Nothing

                ListViewUpdate()

            Else
                MsgBox(GetStr(imageFormMsgNameExists))
            End If
            ' InitialDirectory reads the current directory, so the next dialog opens in this
            ' folder. This runs even when the name was refused.
            System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(DosyaAdi))
        End If


    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        Dim x, y, z, s As Double
        If Not Double.TryParse(TextBoxX.Text, x) OrElse Not Double.TryParse(TextBoxY.Text, y) OrElse Not Double.TryParse(TextBoxZ.Text, z) OrElse Not Double.TryParse(TextBoxScale.Text, s) Then
            Beep()
            Return
        End If

        activeImage = ComboBoxImages.Text

        If CheckBoxInsertPt.Checked = False Then
            ImageOriginFix = True
        Else
            ImageOriginFix = False
        End If


        ' The values were read with the current culture at the start. If any field could not be
        ' read, nothing has been stored.
        ImageOrigin.X = x
        ImageOrigin.Y = y
        ImageOrigin.Z = z


        If CheckBoxScale.Checked = False Then
            ImageScaleFix = True
        Else
            ImageScaleFix = False
        End If

        ImageScale = s

        ' A zero or negative scale is replaced by 1, and the box shows the corrected value.
        If ImageScale <= 0 Then
            ImageScale = 1
            TextBoxScale.Text = "1"
        End If

        If CheckBoxRatio.Checked = True Then
            ImageRatio = True
        Else
            ImageRatio = False
        End If


        Dim img As Image = ActiveDoc1.Images(ComboBoxImages.Text).image
        If img IsNot Nothing Then
            ' With "/" this is a Double division, for example 800 x 600 gives 1.333.
            imageWidt_Height = img.Width / img.Height
        End If
        ActiveDoc1.changeActiveFileType(tipimage)
        Me.Close()

    End Sub


    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If MsgBox(ComboBoxImages.Text & GetStr(imageFormMsgToDelete), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

            'Bu görsel kullanılıyormu? kontrol edip varsa silinemez.
            For Each sayfa As SayfaStructure In ActiveDoc1.Sayfalar.CK

                For Each katman As Layers In sayfa.LayerCollection.Values

                    For Each ptr As IntPtr In katman.CollectionEntities

                        Dim handle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr)
                        Dim obj As Entity = handle.Target

                        ' An image still used by any entity on any page or layer cannot be
                        ' deleted. The first match stops the whole search.
                        If obj.Type = ObjLib.EntityType.Images AndAlso CType(obj, Images).ImageName = ComboBoxImages.Text Then
                            MsgBox(GetStr(imageFormMsgToDeleteFail))
                            Return
                        End If

                    Next

                Next

            Next

            ' This is reached only when no entity uses the selected name.
            ActiveDoc1.Images.deleteImage(ComboBoxImages.Text)

            ListViewUpdate()
        End If
    End Sub

    ''' <summary>
    ''' A checked box means the origin is not entered by hand, so the coordinate boxes are locked.
    ''' </summary>
    Private Sub CheckBoxInsertPt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxInsertPt.CheckedChanged
        If CheckBoxInsertPt.Checked = True Then
            TextBoxX.Enabled = False
            TextBoxZ.Enabled = False
            TextBoxY.Enabled = False
        Else
            TextBoxX.Enabled = True
            TextBoxZ.Enabled = True
            TextBoxY.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxScale.CheckedChanged
        If CheckBoxScale.Checked = True Then
            TextBoxScale.Enabled = False


        Else
            TextBoxScale.Enabled = True
        End If
    End Sub


    Private Sub ImageForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub
End Class
