' Groups drawing entities into a Block that can be drawn with OpenGL, printed with GDI+, cloned
' and measured. It also holds a toolstrip renderer with two colour tables, and a type converter
' that maps enum values to their Description text. The block stores its members only as IntPtr
' values made from GCHandles. Each Block method therefore first resolves every pointer with
' GCHandle.FromIntPtr(...).Target and casts it to Entity, and fails on any entry that is not such
' a handle. Draw records the members into display list ID through drawalt. Print sends them to a
' Graphics, and bboxupdate recomputes the extents relative to Origin into BBox1 and BBoxGen.
Imports ObjLib.Entity
Imports ObjLib.PolyLineObj
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.ComponentModel
Imports Tao.OpenGl
''' <summary>
''' A named group of entities held by GCHandle pointers, with an OpenGL display list number, an
''' origin and cached extents that bboxupdate refreshes.
''' </summary>
Public Class Block
    Public Name As String
    ''' <summary>
    ''' Used by Draw as the OpenGL display list name, so two blocks sharing an ID overwrite each
    ''' other's compiled list.
    ''' </summary>
    Public ID As Integer
    ''' <summary>
    ''' Each entry must be a pointer from GCHandle.ToIntPtr whose target is an Entity; every method
    ''' here resolves entries that way and casts the target.
    ''' </summary>
    Public Objects As New List(Of IntPtr)
    ''' <summary>
    ''' After bboxupdate, holds the lower-left corner of the members' extents measured from Origin.
    ''' </summary>
    Public BBox1 As New Vector
    ''' <summary>
    ''' After bboxupdate, holds the width and height of the extents, each at least 0.01 because
    ''' bboxupdate floors tiny sizes.
    ''' </summary>
    Public BBoxGen As New Vector
    Public Fixscale As Boolean
    Public Scale As Vector
    Public FixsHeight As Double
    ''' <summary>
    ''' Subtracted from every member corner in bboxupdate, so BBox1 is relative to this point.
    ''' </summary>
    Public Origin As New Vector
    Public Cathegory As String = "x"
    Public Handledxf As String
    Public colorfilled As AciColor

    ''' <summary>
    ''' Stores only the entity's existing Handle, so the entity must already own a GCHandle pointer.
    ''' The block refers to the same object rather than a copy, and later edits to the entity show
    ''' up in the block.
    ''' </summary>
    Public Sub AddEntity(ByVal Object1 As Entity, ByVal BasePt As Vector)

        Me.Objects.Add(Object1.Handle)

    End Sub
    ''' <summary>
    ''' Returns a copy whose member list holds new clones of every entity, each with its own newly
    ''' allocated GCHandle. The copy never shares entity objects with the original.
    ''' </summary>
    Function Clone() As Block
        Dim kopya As Block
        ' MemberwiseClone copies every field as it stands, so reference-type fields still point at
        ' the same objects as in the original.
        kopya = CType(Me.MemberwiseClone, Block)
        ' Without a fresh list, the copy would share the original's List object, and adding
        ' members to one block would change the other.
        kopya.Objects = New List(Of IntPtr)
        For Each Mn As IntPtr In Me.Objects
            Dim ent As Entity
            ent = CType(GCHandle.FromIntPtr(Mn).Target, Entity)
            Dim clon As Entity = Nothing
            ' clon starts as Nothing and is used afterwards as the copy, so Entity.Clone is
            ' expected to set it. If it stays Nothing, the clon.Handle assignment below throws.
            ent.Clone(clon)
            Dim x As Runtime.InteropServices.GCHandle
            x = New Runtime.InteropServices.GCHandle
            ' A normal GCHandle keeps the clone reachable until the handle is freed, so the
            ' pointer stored below stays valid to resolve.
            x = GCHandle.Alloc(clon)
            ' The clone's own Handle and the list entry hold the same pointer, matching how
            ' AddEntity fills Objects from an entity's Handle.
            clon.Handle = GCHandle.ToIntPtr(x)
            x = Nothing
            kopya.Objects.Add(clon.Handle)

        Next

        Clone = kopya
    End Function

    ''' <summary>
    ''' Rebuilds display list ID from the current members. With GL_COMPILE the commands are
    ''' recorded, not executed, so the block appears only when the list is later called, and a
    ''' current GL context is needed.
    ''' </summary>
    Public Sub Draw()

        ' Drops the previous contents of list ID so the recompiled list reflects the members as
        ' they are now.
        Gl.glDeleteLists(ID, 1)
        Gl.glNewList(ID, Gl.GL_COMPILE)
        Gl.glPushMatrix()

        drawalt(0)
        Gl.glPopMatrix()
        Gl.glEndList()

    End Sub

    ' draw this block
    Public Sub drawalt(ByVal colorVar As Integer)

        ' Resolves each member and dispatches on its Type. Every case that draws wraps its work in
        ' a push and pop of the matrix, so one member's transforms do not carry over to the next
        ' member in the recorded list.
        For Each Mn As IntPtr In Me.Objects

            Dim ent As Entity

            Dim hg As Runtime.InteropServices.GCHandle = GCHandle.FromIntPtr(Mn)
            ent = CType(hg.Target, Entity)

            ' Every member's ID is set to 0 before it draws. Inserts alone hold 1 while they draw
            ' and go back to 0 after, so every member ends the loop with ID 0.
            ent.ID = 0

            Select Case ent.Type
                Case EntityType.PolyLine
                    Dim pline As PolyLineObj
                    pline = CType(ent, PolyLineObj)

                    Gl.glPushMatrix()


                    ' Unfilled polylines draw only their outline. Filled ones draw the fill first
                    ' and then, if _Border is set, the outline, so the border lies on top of the
                    ' fill.
                    If pline._Filled = False Then
                        pline.drawalt()
                    Else
                        pline.Drawaltfilled()
                        If pline._Border Then pline.drawalt()
                    End If

                    Gl.glPopMatrix()
                Case EntityType.Text

                    Dim tx As TextObj
                    tx = CType(ent, TextObj)
                    If tx.AttributeName <> "x" Then


                    End If


                ' Under OpenGL's matrix order, insert points are scaled first, then rotated about
                ' Z by Angle.Z degrees, then moved to Origin. For example, Scale (2,2), angle 90
                ' and Origin (10,5) take point (1,0) to (2,0), then (0,2), then (10,7).
                Case EntityType.Insert

                    Dim st As BlockInsert
                    st = CType(ent, BlockInsert)
                    st.ID = 1
                    Gl.glPushMatrix()
                    Gl.glTranslated(st.Origin.X, st.Origin.Y, st.Origin.Z)
                    ' A zero angle skips the rotation call. The result is the same, since rotating
                    ' by 0 degrees changes nothing.
                    If st.Angle.Z <> 0 Then
                        Gl.glRotated(st.Angle.Z, 0, 0, 1)
                    End If
                    ' Only X and Y are scaled; Z keeps factor 1, so insert scale never flattens or
                    ' stretches depth.
                    Gl.glScalef(st.Scale.X, st.Scale.Y, 1)
                    st.drawalt()
                    Gl.glPopMatrix()

                    st.ID = 0

                ' Images are moved to their XY origin and rotated by _Rotation degrees about Z,
                ' then drawn as one textured polygon. Alpha testing is enabled around the image
                ' and switched off again whether or not a texture was drawn.
                Case EntityType.Image
                    ' DrawImage
                    Dim img As Images
                    img = CType(ent, Images)

                    Gl.glPushMatrix()

                    Gl.glTranslated(img._origin.X, img._origin.Y, 0)
                    Gl.glRotated(img._Rotation, 0, 0, 1)

                    Gl.glEnable(Gl.GL_ALPHA_TEST)
                    ' This is a reference test against Nothing, so only an image with no name at
                    ' all skips the texture path.
                    If img._ImageName IsNot vbNullString Then
                        Dim imgInfo As New InstalledImageStructure

                        ' An image whose name is not installed in the active document's image
                        ' manager draws nothing, and the member is passed over without error.
                        If ActiveDoc1.ImageManager.InstalledImages(img._ImageName) Then


                            imgInfo = ActiveDoc1.ImageManager.GetImageinfo(img._ImageName)

                            ' For map images while ColorDrawing is off, the colour is set to white
                            ' with alpha mapcoloralpha. Under OpenGL's default modulate texture
                            ' mode, this keeps the texture colours and scales only their alpha.
                            If imgInfo.MapImage = True And ColorDrawing = False Then
                                Gl.glColor4f(1.0, 1.0, 1.0, mapcoloralpha)
                            End If

                            Gl.glEnable(Gl.GL_TEXTURE_2D)
                            Gl.glBindTexture(Gl.GL_TEXTURE_2D, imgInfo.ID)


                            Gl.glBegin(Gl.GL_POLYGON)
                            Dim I As Integer


                            For I = 0 To img.Points.Count - 1
                                Gl.glTexCoord2f(img.TextCoordinate(I).X * img.ImageScaleX, img.TextCoordinate(I).Y * img.ImageScaley)
                                Gl.glVertex3f(img.Points(I).X, img.Points(I).Y, 0)

                            Next


                            Gl.glEnd()
                            Gl.glDisable(Gl.GL_TEXTURE_2D)
                        End If
                    End If
                    Gl.glDisable(Gl.GL_ALPHA_TEST)
                    Gl.glPopMatrix()


                ' Other entity types draw with the shared ColorDrawing flag forced to True. The
                ' previous value is put back afterwards, so the caller's setting is unchanged once
                ' the member has drawn.
                Case Else
                    Dim cc As Boolean = ColorDrawing
                    ColorDrawing = True
                    Gl.glPushMatrix()
                    ent.drawalt()
                    Gl.glPopMatrix()
                    ColorDrawing = cc
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Prints each member to Gr with pen1 and scale1, passing a zero vector as each member's
    ''' offset.
    ''' </summary>
    Sub Print(ByVal Gr As Drawing.Graphics,
               ByVal pen1 As Drawing.Pen, ByVal Panpt As Vector, scale1 As Vector)
        For Each Mn As IntPtr In Me.Objects
            Dim ent As Entity
            Dim hg As Runtime.InteropServices.GCHandle = GCHandle.FromIntPtr(Mn)
            ent = CType(hg.Target, Entity)

            ' leggo l'oggetto priancipale  dalla fiugura.
            Dim restoreFill As Boolean = False
            Dim oldFill As AciColor = Nothing

            If ent.Type = EntityType.PolyLine Then
                Dim pline As PolyLineObj
                pline = CType(ent, PolyLineObj)
                ' This overwrites the polyline's stored fill colour with the pen colour. The
                ' original colour is put back after printing.
                If pline.Filled = True Then
                    ' The original fill is kept so the line after ent.Print can put it back,
                    ' leaving the stored polyline unchanged once printing ends.
                    oldFill = pline._Fillcolor
                    restoreFill = True
                    ' Only the pen's red, green and blue are copied; its alpha does not reach the
                    ' fill colour.
                    pline._Fillcolor = New AciColor(pen1.Color.R, pen1.Color.G, pen1.Color.B)

                End If


            End If
            ent.Print(Gr, pen1, New Vector(0, 0, 0), scale1)
            ' restoreFill is True only for members that went through the PolyLine branch, so this
            ' cast always meets a PolyLineObj.
            If restoreFill Then CType(ent, PolyLineObj)._Fillcolor = oldFill
        Next

    End Sub
    ''' <summary>
    ''' Recomputes the members' extents relative to Origin, skipping Text members. BBox1 receives
    ''' the lower-left corner and BBoxGen the width and height. An empty block leaves both
    ''' unchanged.
    ''' </summary>
    Sub bboxupdate()

        If Me.Objects.Count > 0 Then
            ' Starting the minimum at 1e11 and the maximum at -1e11 lets any real coordinate
            ' replace them. If every member is Text, they stay put and BBoxGen becomes 2e11 in
            ' both directions.
            BBox1.x = 100000000000
            BBox1.y = 100000000000
            Dim BBox2 As New Vector
            BBox2.x = -100000000000
            BBox2.y = -100000000000

            ' An exception from any member ends the loop. The extents gathered up to that point
            ' are still turned into BBoxGen below.
            Try


                For Each Mn As IntPtr In Me.Objects
                    Dim ent As Entity
                    Dim hg As Runtime.InteropServices.GCHandle = GCHandle.FromIntPtr(Mn)
                    ent = CType(hg.Target, Entity)


                    If ent.Type <> EntityType.Text Then
                        ' Both corners are tested against the minimum and the maximum, so boxes
                        ' with negative width or height still count. For example, x 5, y 2, width
                        ' 3, height 4 and Origin (1,1) give p1 (4,1) and p2 (7,5).
                        Dim p1 As Vector = New Vector(ent.BOundingBox.x, ent.BOundingBox.y, 0) - Me.Origin

                        Dim p2 As New Vector


                        p2.x = ent.BOundingBox.x + ent.BOundingBox.Width - Me.Origin.x
                        p2.y = ent.BOundingBox.y + ent.BOundingBox.Height - Me.Origin.y
                        If p1.x < BBox1.x Then BBox1.x = p1.x
                        If p1.y < BBox1.y Then BBox1.y = p1.y
                        If p1.x > BBox2.x Then BBox2.x = p1.x
                        If p1.y > BBox2.y Then BBox2.y = p1.y

                        If p2.x < BBox1.x Then BBox1.x = p2.x
                        If p2.y < BBox1.y Then BBox1.y = p2.y

                        If p2.x > BBox2.x Then BBox2.x = p2.x
                        If p2.y > BBox2.y Then BBox2.y = p2.y
                    End If

                Next
            Catch ex As Exception

            End Try

            Dim distx As Double
            Dim disty As Double

            distx = Math.Abs(BBox1.x - BBox2.x)
            disty = Math.Abs(BBox1.y - BBox2.y)
            ' Sizes under 0.001 are raised to 0.01 so a flat block still has a nonzero extent. For
            ' example, a lone horizontal line from x 0 to 10 gives BBoxGen (10, 0.01).
            If distx < 0.001 Then distx = 0.01
            If disty < 0.001 Then disty = 0.01

            Me.BBoxGen.x = (distx)
            Me.BBoxGen.y = disty
        End If

    End Sub
End Class
''' <summary>
''' Toolstrip renderer built on ColorTableBlack. Both overrides only call the base, so painting
''' matches ProfessionalToolStripRenderer with that colour table.
''' </summary>
Public Class ColorClass
    Inherits System.Windows.Forms.ToolStripProfessionalRenderer
    Sub New()
        MyBase.New(New ColorTableBlack)
    End Sub

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)

        MyBase.OnRenderToolStripBackground(e)
    End Sub
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)

        MyBase.OnRenderToolStripBorder(e)

    End Sub

    ''' <summary>
    ''' Changes only the grip and separator colours and makes the toolstrip border transparent;
    ''' every other colour comes from the base ProfessionalColorTable.
    ''' </summary>
    Class ColorTableBlack
        Inherits System.Windows.Forms.ProfessionalColorTable

        Public Overrides ReadOnly Property GripDark() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(111, 111, 111)
            End Get
        End Property

        Public Overrides ReadOnly Property GripLight() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property

        Public Overrides ReadOnly Property SeparatorDark() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(200, 200, 200)
            End Get
        End Property

        Public Overrides ReadOnly Property SeparatorLight() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(235, 235, 235)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripBorder() As Drawing.Color
            Get
                ' A transparent border colour leaves the toolstrip's border line invisible.
                Return Drawing.Color.Transparent
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A fuller colour table, mostly in greys. Several properties return other properties rather
    ''' than fixed colours, so changing the property they read also changes them.
    ''' </summary>
    Class ColorTableGray
        Inherits System.Windows.Forms.ProfessionalColorTable

        Public Overrides ReadOnly Property ButtonSelectedHighlight() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlightBorder() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedHighlight() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedHighlightBorder() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedHighlight() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property

        Public Overrides ReadOnly Property ButtonCheckedHighlightBorder() As Drawing.Color
            'Border of CheckState.Checked Item
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedBorder() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(155, 155, 155)
            End Get
        End Property

        Public Overrides ReadOnly Property ButtonSelectedBorder() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(000, 000, 000)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(150, 150, 125)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(150, 150, 195)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(150, 150, 255)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(155, 155, 155)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(195, 195, 195)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(255, 255, 255)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(155, 100, 155)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(250, 150, 250)
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(255, 200, 255)
            End Get
        End Property
        Public Overrides ReadOnly Property CheckBackground() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(198, 198, 198)
            End Get
        End Property
        Public Overrides ReadOnly Property CheckSelectedBackground() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(158, 158, 158)
            End Get
        End Property

        Public Overrides ReadOnly Property CheckPressedBackground() As Drawing.Color
            Get
                ' Pressed check background follows CheckSelectedBackground, currently
                ' (158,158,158).
                Return CheckSelectedBackground
            End Get
        End Property


        Public Overrides ReadOnly Property GripDark() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(111, 111, 111)
            End Get
        End Property
        Public Overrides ReadOnly Property GripLight() As Drawing.Color
            Get
                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(158, 158, 158)
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(158, 158, 158)
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd() As Drawing.Color
            Get

                Return Drawing.Color.FromArgb(158, 158, 158)
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As Drawing.Color
            Get
                ' The three revealed image-margin colours all end at ImageMarginGradientBegin.
                ' Middle and End read Begin, so all three give (158,158,158).
                Return ImageMarginGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle() As Drawing.Color
            Get
                Return ImageMarginRevealedGradientBegin
            End Get

        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd() As Drawing.Color
            Get
                Return ImageMarginRevealedGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(255, 0, 100)
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientEnd() As Drawing.Color
            Get

                Return Drawing.Color.FromArgb(70, 70, 70)
            End Get
        End Property


        Public Overrides ReadOnly Property MenuItemSelected() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(155, 155, 155)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemBorder() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(200, 200, 200)
            End Get
        End Property



        Public Overrides ReadOnly Property MenuBorder() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(230, 230, 230)
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Drawing.Color
            Get

                ' Selected menu items reuse the selected-button gradient, running from
                ' (155,155,155) to white.
                Return ButtonSelectedGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Drawing.Color
            Get
                Return ButtonSelectedGradientEnd
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(150, 150, 150)
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(130, 130, 130)
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(100, 100, 100)
            End Get
        End Property
        Public Overrides ReadOnly Property RaftingContainerGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(050, 050, 050)
            End Get
        End Property
        Public Overrides ReadOnly Property RaftingContainerGradientEnd() As Drawing.Color
            Get

                Return Drawing.Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorDark() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(111, 111, 111)
            End Get
        End Property

        Public Overrides ReadOnly Property SeparatorLight() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(185, 185, 185)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripBorder() As Drawing.Color
            Get
                Return Drawing.Color.Transparent
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripDropDownBackground() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(188, 188, 188)
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(100, 100, 100)
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(88, 88, 88)
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(50, 50, 50)
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(100, 100, 100)
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(255, 255, 255)
            End Get
        End Property


        Public Overrides ReadOnly Property ToolStripPanelGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(100, 100, 100)
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripPanelGradientEnd() As Drawing.Color
            Get
                ' Follows MenuStripGradientEnd, so the panel gradient ends at (70,70,70).
                Return MenuStripGradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientBegin() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(100, 100, 100)
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientMiddle() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(88, 88, 88)
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientEnd() As Drawing.Color
            Get
                Return Drawing.Color.FromArgb(50, 50, 50)
            End Get
        End Property
    End Class

End Class
''' <summary>
''' TypeConverter that shows enum values as the text of their Description attributes, falling back
''' to field names, and turns such text back into enum values.
''' </summary>
Public Class EnumDescriptionTypeConverter
    Inherits EnumConverter

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EnumDescriptionTypeConverter"/> class.
    ''' </summary>
    ''' <param name="type">The type.</param>
    Public Sub New(type As Type)
        MyBase.New(type)
    End Sub

    ''' <summary>
    ''' Determines whether this instance can convert from the specified context.
    ''' </summary>
    ''' <param name="context">The context.</param>
    ''' <param name="sourceType">Type of the source.</param>
    ''' <returns>
    '''   <c>true</c> if this instance [can convert from] the specified context; otherwise, <c>false</c>.
    ''' </returns>
    Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
        ' Accepts strings, plus whatever source types the standard Enum converter accepts.
        Return sourceType Is GetType(String) OrElse TypeDescriptor.GetConverter(GetType([Enum])).CanConvertFrom(context, sourceType)
    End Function

    ''' <summary>
    ''' Converts from.
    ''' </summary>
    ''' <param name="context">The context.</param>
    ''' <param name="culture">The culture.</param>
    ''' <param name="value">The value.</param>
    ''' <returns></returns>
    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
        ' Strings go to GetEnumValue, matched by description or field name. An Enum value yields
        ' its description string rather than an enum, and any other value goes to the base
        ' converter. A string matching nothing comes back as the same string.
        Return If(TypeOf value Is String, GetEnumValue(EnumType, DirectCast(value, String)), If(TypeOf value Is [Enum], GetEnumDescription(DirectCast(value, [Enum])), MyBase.ConvertFrom(context, culture, value)))
    End Function

    ''' <summary>
    ''' Converts to.
    ''' </summary>
    ''' <param name="context">The context.</param>
    ''' <param name="culture">The culture.</param>
    ''' <param name="value">The value.</param>
    ''' <param name="destinationType">Type of the destination.</param>
    ''' <returns></returns>
    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
        ' An enum converted to String yields its description. A String is treated as a field name
        ' of EnumType and replaced by that field's description. Everything else goes to the base
        ' converter.
        Return If(TypeOf value Is [Enum] AndAlso destinationType Is GetType(String), GetEnumDescription(DirectCast(value, [Enum])), If(TypeOf value Is String AndAlso destinationType Is GetType(String), GetEnumDescription(EnumType, DirectCast(value, String)), MyBase.ConvertTo(context, culture, value, destinationType)))
    End Function


#Region "Public Overloads Shared Methods"

    ''' <summary>
    ''' Returns the Description of the Enum Attribute
    ''' </summary>
    ''' <param name="value">The enum value</param>
    ''' <returns></returns>
    Public Overloads Shared Function GetEnumDescription(value As [Enum]) As String
        ' The value-based scan runs first. Any exception returns "x"; for example, a combined
        ' flags value whose ToString is "A, B" matches no field, GetField then returns Nothing,
        ' and the resulting exception ends here.
        Try
            ' A value with several names (LineWeight.W5 and its aliases) takes the description of
            ' the name that has one, whichever name ToString picks.
            For Each f As Reflection.FieldInfo In value.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                If f.GetValue(Nothing).Equals(value) AndAlso f.IsDefined(GetType(DescriptionAttribute), False) Then Return DirectCast(f.GetCustomAttributes(GetType(DescriptionAttribute), False)(0), DescriptionAttribute).Description
            Next
            ' Reached only when no field holding this value has a Description, so the ToString
            ' field has none either and its name is returned; an undecorated member Foo gives
            ' "Foo".
            Dim descAttributes As DescriptionAttribute() = DirectCast(value.[GetType]().GetField(value.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            Return If(descAttributes.Length > 0, descAttributes(0).Description, value.ToString())
        Catch
        End Try
        Return "x"
    End Function

    ''' <summary>
    ''' GetObjEnumDescription based on Type and Enum Name
    ''' </summary>
    ''' <param name="value">The type.</param>
    ''' <param name="name">The name.</param>
    ''' <returns></returns>
    Public Overloads Shared Function GetEnumDescription(value As Type, name As String) As String
        ' name must match a field name exactly. An unknown name makes GetField return Nothing, and
        ' the call on it throws, since nothing here catches it.
        Dim descAttributes As DescriptionAttribute() = DirectCast(value.GetField(name).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        Return If(descAttributes.Length > 0, descAttributes(0).Description, name)
    End Function

    ''' <summary>
    ''' Gets the enum value from string description.
    ''' </summary>
    ''' <param name="value">The type.</param>
    ''' <param name="description">The description.</param>
    ''' <returns></returns>
    Public Overloads Shared Function GetEnumValue(value As Type, description As String) As Object
        ' Fields are checked one by one, description before name, and the first field matching
        ' either way wins; a description equal to another member's name can return the earlier
        ' field. For static enum fields, the argument passed to GetValue is ignored.
        For Each m As Reflection.FieldInfo In value.GetFields()
            Dim descAttributes As DescriptionAttribute() = DirectCast(m.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

            If descAttributes.Length > 0 Then
                If descAttributes(0).Description = description Then
                    Return m.GetValue(m.Name)
                End If
            End If
            If m.Name = description Then
                Return m.GetValue(m.Name)
            End If
        Next
        ' With no match, the input string is returned unchanged, so callers such as ConvertFrom
        ' receive a String rather than an enum value.
        Return description
    End Function

#End Region

End Class
