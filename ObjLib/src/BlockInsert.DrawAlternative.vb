' Draws a block reference with OpenGL by walking the entity handles of its block definition and
' drawing each entity in the definition's own coordinates. Before each entity it picks a GL colour
' and, when KalinlikGoster is on, a line and point width. These come from the entity, from this
' reference or from this reference's layer. It then dispatches on the entity type: attribute texts
' are filled from this reference's Attributes and the document's layouts, nested references
' recurse through drawalt under their own matrix, images become textured polygons, and polylines,
' circles and arcs get their fill colour in ColorFillDrawing. ColorDrawing is toggled around child
' draws and put back to its entry value after every entity.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl

Partial Public Class BlockInsert
    Inherits Entity

#Region "Draw Alternative"

    ''' <summary>
    ''' The Insert case below pushes a matrix, translates, rotates and scales before calling this on
    ''' a nested reference, so everything here is emitted in block-definition coordinates under that
    ''' matrix.
    ''' </summary>
    Overrides Sub drawalt()
        ' Set to 1 when ColorDrawing was False as an entity began, meaning this method chose the
        ' colour; the type cases then use it to force ColorDrawing off and back on around child
        ' draws.
        Dim fr As Integer = 0
        ' Kept so the flag can be restored after every entity, which stops one child's toggling
        ' from carrying over into the next child.
        Dim entryColorDrawing As Boolean = ColorDrawing
        Dim showLineWeight As Boolean = False
        ' The definition is looked up by BlockName once and cached in blok1; an unknown name makes
        ' the whole reference draw nothing.
        If blok1 Is Nothing Then
            If Not ActiveDoc1.Blocks.ContainsKey(BlockName) Then Exit Sub
            blok1 = ActiveDoc1.Blocks.Item(BlockName)
        End If
        If ActiveDoc1.KalinlikGoster = True Then showLineWeight = True
        ' Moves the definition so its Origin sits at the current matrix origin: with Origin
        ' (10,5), a definition point at (12,5) is emitted at (2,0) before the caller's transform
        ' applies.
        Gl.glTranslatef(-blok1.Origin.X, -blok1.Origin.Y, 0)
        For Each ent1 In blok1.Objects
            ' Objects holds GCHandle pointers, and Target gives back the entity object itself, so
            ' the ID, text, alpha and scale changes below stay on the definition's entity.
            Dim ent As Entity = GCHandle.FromIntPtr(ent1).Target
            ent.ID = 0
            fr = 0
            ' A colour is chosen only when ColorDrawing is False; otherwise the GL colour the
            ' caller already set stays in force for this entity.
            If ColorDrawing = False Then
                ' The active drawing colour is the fallback, and it is what the entity gets
                ' whenever this reference uses true colour, since the branch below is then
                ' skipped.
                Gl.glColor3f(colorActivedrawingcolor.gl_r, colorActivedrawingcolor.gl_g, colorActivedrawingcolor.gl_b)
                ' Example with the reference at index 5: an entity at index 3 keeps its own
                ' colour, while the same entity at index 0 takes the reference's index-5 colour.
                If Me._Color.UseTrueColor = False Then
                    If ent._Color.UseTrueColor Then
                        Gl.glColor3f(ent.Color.gl_r, ent.Color.gl_g, ent.Color.gl_b)
                    Else
                        ' Index 256 takes the layer colour of this reference, not the entity's own
                        ' layer. Index 0 takes this reference's own colour, or its layer colour when
                        ' the reference itself is 0 or 256.
                        If ent._Color.Index = 256 Then
                            Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                        ElseIf ent._Color.Index = 0 Then
                            If Me._Color.Index = 256 Or Me._Color.Index = 0 Then
                                Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                            Else
                                Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                            End If
                        Else
                            Gl.glColor3f(ent.Color.gl_r, ent.Color.gl_g, ent.Color.gl_b)
                        End If
                    End If
                End If
                ' Marks this entity as coloured here; ColorDrawing is already False at this point.
                fr = 1
                ColorDrawing = False
            End If
            If showLineWeight = True Then
                ' A ByLayer entity uses the width of this reference's layer, not of the entity's
                ' own layer.
                If ent._LineWeight <> LineWeight.ByLayer Then
                    ' An entity with an explicit weight always sets its own width.
                    Gl.glLineWidth(CType(ent.kalinlik, Single))
                    Gl.glPointSize(CType(ent.kalinlik, Single))
                Else
                    Gl.glLineWidth(CType(Me._Layer.Kalinlik, Single))
                    Gl.glPointSize(CType(Me._Layer.Kalinlik, Single))
                End If
            End If
            Select Case ent.Type
                Case EntityType.Text 'text
                    Try
                        Dim txt As TextObj = ent
                        ' The origin is saved so the insertion offset and justification shifts can
                        ' be undone after drawing; the string, size, angle and scale written below
                        ' are not put back.
                        Dim Memo As Vector = txt.Origin
                        ' Texts whose AttributeName is the default hmlanguage.BH are drawn as plain
                        ' text with Draw. The rest are drawn only when both this reference's
                        ' Attributes and the document's layouts hold the name.
                        If txt.AttributeName <> hmlanguage.BH Then
                            If Attributes IsNot Nothing Then
                                If Attributes.ContainsKey(txt.AttributeName) Then
                                    If ActiveDoc1.layouts IsNot Nothing Then
                                        If ActiveDoc1.layouts.ContainsKey(txt.AttributeName) Then
                                            Dim attr1 As AttributeStructure
                                            attr1 = ActiveDoc1.layouts.Item(txt.AttributeName)
                                            ' A zero layout height falls back to 2.5 so the text
                                            ' keeps a visible size.
                                            If attr1.TextHeight = 0 Then attr1.TextHeight = 2.5
                                            If attr1.Invisible = False Then
                                                ' The value comes from this reference's own
                                                ' Attributes entry, and its DefaultValue becomes the
                                                ' text that is drawn.
                                                Dim attrValue As AttributeStructureShort = Attributes(txt.AttributeName)
                                                Dim defalt As Object = attrValue.DefaultValue
                                                txt.textStr = defalt
                                                txt.FontSize = CSng(attr1.TextHeight)
                                                txt.Angle.X = 0
                                                txt.Angle.Y = 0
                                                txt.Angle.Z = attr1.TextRotation
                                                ' The attribute's insertion point is added to the
                                                ' definition text's origin.
                                                txt.Origin += attrValue.InsertPt
                                                ' A zero scale component is treated as 1.
                                                If txt.Scale.X = 0 Then txt.Scale.X = 1
                                                If txt.Scale.Y = 0 Then txt.Scale.Y = 1
                                                ' Val reads a leading number from the stored
                                                ' justification; a non-numeric value or one outside
                                                ' 1 to 9 matches no case and leaves the origin as
                                                ' for case 1.
                                                Dim justification As Double = Val(attr1.TextJustification)
                                                ' Cases 2, 5 and 8 shift left by half the width and
                                                ' 3, 6 and 9 by the full width; 4 to 6 shift down by
                                                ' half the height and 7 to 9 by the full height.
                                                ' Both are divided by the absolute scale of this
                                                ' reference. With width 10, height 4 and Scale
                                                ' (2,2), case 5 moves the origin by (-2.5, -1).
                                                Select Case justification
                                                    Case 1 'left up
                                                    Case 2 'center
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width / 2) / System.Math.Abs(Scale.X), 0, 0)
                                                    Case 3 'right
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width) / System.Math.Abs(Scale.X), 0, 0)
                                                    Case 4 'middle left
                                                        txt.Origin -= New Vector(0, (txt.BOundingBox.Height / 2) / System.Math.Abs(Scale.Y), 0)
                                                    Case 5 'middle center
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width / 2) / System.Math.Abs(Scale.X), (txt.BOundingBox.Height / 2) / System.Math.Abs(Scale.Y), 0)
                                                    Case 6 'middle right
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width) / System.Math.Abs(Scale.X), (txt.BOundingBox.Height / 2) / System.Math.Abs(Scale.Y), 0)
                                                    Case 7 ' bottom left
                                                        txt.Origin -= New Vector(0, (txt.BOundingBox.Height) / System.Math.Abs(Scale.Y), 0)
                                                    Case 8 ' bottom center
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width / 2) / System.Math.Abs(Scale.X), (txt.BOundingBox.Height) / System.Math.Abs(Scale.Y), 0)
                                                    Case 9 ' bottom right
                                                        txt.Origin -= New Vector((txt.BOundingBox.Width) / System.Math.Abs(Scale.X), (txt.BOundingBox.Height) / System.Math.Abs(Scale.Y), 0)

                                                End Select
                                                ' Rebuilds the bounding box after the shifts so it
                                                ' matches the moved origin.
                                                txt.BBoxupdate()
                                                ' When this reference is mirrored in X, the text is
                                                ' turned a half-turn about Z and given 180 and -180
                                                ' about Y and X.
                                                If Scale.X < 0 Then
                                                    txt.Angle.Z += -180
                                                    txt.Angle.Y = 180
                                                    txt.Angle.X = -180
                                                End If
                                                ' Push and pop keep the text's own transforms from
                                                ' reaching the next entity.
                                                Gl.glPushMatrix()
                                                txt.drawalt()
                                                Gl.glPopMatrix()
                                                txt.Origin = Memo
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Texts carrying the default attribute name are drawn as they are
                            ' stored, with no attribute handling.
                            Gl.glPushMatrix()
                            txt.Draw()
                            Gl.glPopMatrix()
                        End If
                    Catch ex As Exception
                        ' Any failure in the text path is shown to the user and the loop goes on
                        ' with the next entity.
                        MsgBox(ex.Message)
                    End Try
                Case EntityType.Insert
                    ' Front faces are switched to outline mode, and this is not reset afterwards
                    ' here.
                    Gl.glPolygonMode(Gl.GL_FRONT, Gl.GL_LINE)
                    Dim Block1 As BlockInsert = ent
                    ' The nested reference carries ID 1 while it draws and is set back to 0
                    ' afterwards.
                    Block1.ID = 1
                    Gl.glPushMatrix()
                    Gl.glTranslated(Block1.Origin.X, Block1.Origin.Y, 0)
                    ' Rotation is skipped when it is zero; Z scale stays 1, so only X and Y are
                    ' scaled.
                    If Block1.Angle.Z <> 0 Then
                        Gl.glRotated(Block1.Angle.Z, 0, 0, 1)
                    End If
                    Gl.glScalef(Block1.Scale.X, Block1.Scale.Y, 1)
                    ' Recurses: the nested call saves and restores ColorDrawing against its own
                    ' entry value and resets line width and point size to 1 when it returns.
                    Block1.drawalt()
                    Gl.glPopMatrix()
                    Block1.ID = 0
                Case EntityType.Hatch
                    ' Hatches go through Draw rather than drawalt; when fr is 1, ColorDrawing is
                    ' False during the draw and set True after, and then reset to the entry value
                    ' at the end of the loop body.
                    If fr = 1 Then ColorDrawing = False
                    Gl.glPushMatrix()
                    ent.Draw()
                    Gl.glPopMatrix()
                    If fr = 1 Then ColorDrawing = True
                Case EntityType.Image 'image
                    Dim imageBlock As Images = ent
                    Gl.glPushMatrix()
                    ' Image placement uses the image's own origin and rotation under a pushed
                    ' matrix.
                    Gl.glTranslated(imageBlock._origin.X, imageBlock._origin.Y, 0)
                    Gl.glRotated(imageBlock._Rotation, 0, 0, 1)
                    ' Alpha test is turned off again after the image, while blending stays
                    ' enabled.
                    Gl.glEnable(Gl.GL_ALPHA_TEST)
                    Gl.glEnable(Gl.GL_BLEND)
                    ' A missing image name, or one not in imagebase, draws nothing but still
                    ' changes the alpha test and blend state.
                    If imageBlock._ImageName IsNot Nothing Then
                        If ActiveDoc1.imagebase.ContainsKey(imageBlock._ImageName) Then
                            Dim im1 As InstalledImageStructure = ActiveDoc1.imagebase.Item(imageBlock._ImageName)
                            ' When this method chose the colour, MapImage is forced True so the
                            ' texture path below runs, and it is set back to False before the
                            ' polygon.
                            If fr = 1 Then
                                ColorDrawing = False
                                im1.MapImage = True
                            End If
                            If im1.MapImage = True And ColorDrawing = False Then
                                ' White keeps the texture from being tinted under the default
                                ' modulate mode.
                                Gl.glColor3f(1, 1, 1)
                                Gl.glEnable(Gl.GL_TEXTURE_2D)
                                Gl.glBindTexture(Gl.GL_TEXTURE_2D, im1.ID)
                            End If
                            ' CompilingDisplayList binds the texture even when the colour path above did not.
                            If CompilingDisplayList Then
                                Gl.glEnable(Gl.GL_TEXTURE_2D)
                                Gl.glBindTexture(Gl.GL_TEXTURE_2D, im1.ID)
                            End If
                            If fr = 1 Then
                                ColorDrawing = True
                                im1.MapImage = False
                            End If
                            Gl.glBegin(Gl.GL_POLYGON)
                            ' Each vertex takes the TextCoordinate of the same index scaled by
                            ' ImageScaleX and ImageScaley, so TextCoordinate needs at least as
                            ' many entries as Points.
                            For i As Integer = 0 To imageBlock.Points.Count - 1
                                Gl.glTexCoord2f(imageBlock.TextCoordinate(i).X * imageBlock.ImageScaleX, imageBlock.TextCoordinate(i).Y * imageBlock.ImageScaley)
                                Gl.glVertex3f(imageBlock.Points(i).X, imageBlock.Points(i).Y, 0)
                            Next
                            Gl.glEnd()
                            Gl.glDisable(Gl.GL_TEXTURE_2D)
                        End If
                    End If
                    Gl.glDisable(Gl.GL_ALPHA_TEST)

                    Gl.glPopMatrix()
                Case EntityType.PolyLine, EntityType.Circle, EntityType.Arc
                    ' Resolves the fill colour into ColorFillDrawing just before the entity's
                    ' drawalt; ID was set to 0 for every entity at the top of the loop.
                    If ent.ID = 0 Then
                        Select Case ent.Type
                            Case EntityType.Circle
                                Dim circ As Circle = ent
                                ' Alpha is set to 1 on the definition's circle itself, so it stays
                                ' 1 for later draws.
                                circ._alpha = 1
                                ' Fill index 0 or 256 follows this reference: its true colour when
                                ' set, otherwise its layer colour for index 0 or 256, otherwise
                                ' its own index colour. Any other fill index keeps the circle's
                                ' own fill colour. Example: fill 256 under a reference at index 4
                                ' fills with the index-4 colour.
                                Select Case circ._Fillcolor.Index
                                    Case 0, 256
                                        If _Color.UseTrueColor Then
                                            ColorFillDrawing.gl_r = _Color.gl_r
                                            ColorFillDrawing.gl_g = _Color.gl_g
                                            ColorFillDrawing.gl_b = _Color.gl_b
                                        Else
                                            If _Color.Index = 256 Or _Color.Index = 0 Then
                                                ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                ColorFillDrawing.gl_b = _Layer.color.gl_b
                                            Else
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            End If
                                        End If
                                    Case Else
                                        ColorFillDrawing.gl_r = circ._Fillcolor.gl_r
                                        ColorFillDrawing.gl_g = circ._Fillcolor.gl_g
                                        ColorFillDrawing.gl_b = circ._Fillcolor.gl_b
                                End Select
                            Case EntityType.Arc
                                Dim arc1 As Arc = ent
                                arc1._alpha = 1
                                ' Same resolution as for circles, applied to the arc's fill
                                ' colour.
                                Select Case arc1._Fillcolor.Index
                                    Case 0, 256
                                        If _Color.UseTrueColor Then
                                            ColorFillDrawing.gl_r = _Color.gl_r
                                            ColorFillDrawing.gl_g = _Color.gl_g
                                            ColorFillDrawing.gl_b = _Color.gl_b
                                        Else
                                            If _Color.Index = 256 Or _Color.Index = 0 Then
                                                ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                ColorFillDrawing.gl_b = _Layer.color.gl_b
                                            Else
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            End If
                                        End If
                                    Case Else
                                        ColorFillDrawing.gl_r = arc1._Fillcolor.gl_r
                                        ColorFillDrawing.gl_g = arc1._Fillcolor.gl_g
                                        ColorFillDrawing.gl_b = arc1._Fillcolor.gl_b
                                End Select
                            Case EntityType.PolyLine
                                Dim pline As PolyLineObj = ent
                                ' Same resolution again for polylines, whose alpha is left
                                ' unchanged.
                                Select Case pline._Fillcolor.Index
                                    Case 0, 256
                                        If _Color.UseTrueColor Then
                                            ColorFillDrawing.gl_r = _Color.gl_r
                                            ColorFillDrawing.gl_g = _Color.gl_g
                                            ColorFillDrawing.gl_b = _Color.gl_b
                                        Else
                                            If _Color.Index = 256 Or _Color.Index = 0 Then
                                                ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                ColorFillDrawing.gl_b = _Layer.color.gl_b
                                            Else
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            End If
                                        End If
                                    Case Else
                                        ColorFillDrawing.gl_r = pline._Fillcolor.gl_r
                                        ColorFillDrawing.gl_g = pline._Fillcolor.gl_g
                                        ColorFillDrawing.gl_b = pline._Fillcolor.gl_b
                                End Select
                        End Select
                    End If
                    ' When this method chose the colour, ColorDrawing is False during the child
                    ' draw and True right after it.
                    If fr = 1 Then ColorDrawing = False
                    Gl.glPushMatrix()
                    ent.drawalt()
                    Gl.glPopMatrix()
                    If fr = 1 Then ColorDrawing = True
                ' All other types draw through their own drawalt inside a pushed matrix, with the
                ' same ColorDrawing toggling.
                Case Else
                    If fr = 1 Then ColorDrawing = False
                    Gl.glPushMatrix()
                    ent.drawalt()
                    Gl.glPopMatrix()
                    If fr = 1 Then ColorDrawing = True
            End Select
            ' Restores the flag so each entity starts from the value the method was entered with,
            ' whatever the case above did.
            ColorDrawing = entryColorDrawing
        Next
        ' This runs only when the last entity was coloured here.
        If fr = 1 Then ColorDrawing = False
        ' Width and point size go back to 1 on every exit after the loop, even when KalinlikGoster
        ' was off and no width was set.
        Gl.glLineWidth(1)
        Gl.glPointSize(1)
    End Sub

#End Region

End Class
