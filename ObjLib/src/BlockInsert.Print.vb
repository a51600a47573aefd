' Draws a block insert's member entities onto a GDI+ Graphics, either all of them (Print) or only
' those whose bounding box lies inside a rectangle (PrintRegion), and reads or writes the insert's
' common properties as a list. Each member is recovered from an IntPtr in blok1.Objects through
' its GCHandle target. It is given a colour worked out from its own colour, this insert's colour
' and the layers' colours, then a freshly built pen, then a call to its own Print with the
' insert's scale folded into scale1. Nested inserts are translated and rotated and then go back
' through Print. Each member is drawn between a Save and Restore of the graphics state, and both
' print routines end with ResetTransform, so the caller's transform is not kept afterwards.
Imports System.Drawing

Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' Draws every member of blok1 with this insert's offset, scale and colour rules applied, and
    ''' sets the shared ColorFillDrawing components for filled shapes just before each of them
    ''' prints.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)

        ' When clipregionvar is set, nothing at all is drawn for this insert.
        If clipregionvar = True Then Exit Sub
        Dim xx As Single, yy As Single

        Dim scaleins As Vector

        ' A nonzero fixscale replaces the insert's own Scale with a uniform scale on all three
        ' axes. For example, fixscale 2 with AbsScale 4 gives 0.5 on X, Y and Z.
        If fixscale <> 0 Then
            Dim fixscale1 As Double = fixscale / ActiveDoc1.borlandc.AbsScale
            scaleins = New Vector(fixscale1, fixscale1, fixscale1)
        Else
            scaleins = Scale
        End If

        Dim Save1 As System.Drawing.Drawing2D.GraphicsState = Gr.Save
        ' The incoming width is kept so that members whose line weight is -2 or -1 can go back to
        ' it.
        Dim tmplw As Double = pen1.Width
        ' pen0 remembers the caller's pen so it is never disposed here. Only the pens built inside
        ' the loop get disposed.
        Dim pen0 As System.Drawing.Pen = pen1

        If blok1 IsNot Nothing Then
            ' Moves the drawing so the block's origin lands at the insert point. For example,
            ' origin (10,5) with scale1 (2,2) and scaleins (1,1) gives xx -20 and yy -10, so the
            ' translation is (-20, 10). The Y sign is flipped at the translate because screen Y
            ' grows downward.
            xx = -CSng(blok1.Origin.X * scale1.X * scaleins.X)
            yy = -CSng(blok1.Origin.Y * scale1.Y * scaleins.Y)
            Gr.TranslateTransform(xx, -yy)
            For Each pointerval As IntPtr In blok1.Objects
                ' FromIntPtr needs a pointer made from a live GCHandle. The DirectCast throws if
                ' the target is not an Entity.
                Dim handleval As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(pointerval)
                Dim ent1 As Entity = DirectCast(handleval.Target, Entity)
                ' The per-member state save undoes any transform a member or the code below leaves
                ' on Gr.
                Dim Save2 As System.Drawing.Drawing2D.GraphicsState = Gr.Save
                If ent1.Type <> EntityType.Insert Then
                    Dim tmpcolor As Color

                    ' When SIYAHEKRAN is set, every non-insert member starts out black. The
                    ' index-0/256 layer check further down can still turn that black into white.
                    If ActiveDoc1.borlandc.SIYAHEKRAN = True Then
                        tmpcolor = Color.Black
                    Else
                        ' True-colour members use their own RGB values, whatever their index.
                        If ent1._Color.UseTrueColor Then
                            tmpcolor = Color.FromArgb(ent1._Color.R, ent1._Color.G, ent1._Color.B)
                        Else
                            ' Index 256 takes the colour of this insert's layer, not the member's
                            ' layer. Index 0 takes this insert's own colour, or its layer colour
                            ' when the insert itself is 0 or 256.
                            If ent1._Color.Index = &H100S Then
                                tmpcolor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                            Else
                                If ent1._Color.Index = 0 Then
                                    If _Color.Index = 256 Or _Color.Index = 0 Then
                                        tmpcolor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                                    Else
                                        tmpcolor = Color.FromArgb(_Color.R, _Color.G, _Color.B)
                                    End If
                                Else
                                    tmpcolor = Color.FromArgb(ent1._Color.R, ent1._Color.G, ent1._Color.B)
                                End If
                            End If
                        End If

                    End If

                    ' Index 7 flips pure white to black. Pure black becomes white only when
                    ' SIYAHEKRAN is off.
                    If ent1._Color.Index = 7 Then
                        If tmpcolor.R = 255 And tmpcolor.G = 255 And tmpcolor.B = 255 Then
                            tmpcolor = Color.Black
                        ElseIf tmpcolor.R = 0 And tmpcolor.G = 0 And tmpcolor.B = 0 Then
                            If ActiveDoc1.borlandc.SIYAHEKRAN = False Then
                                tmpcolor = Color.White
                            End If

                        End If
                    End If

                    ' For index 256 or 0, the member's own layer colour wins over the colour
                    ' chosen above if it is pure white (drawn black) or pure black (drawn white).
                    ' This check does not look at SIYAHEKRAN.
                    If ent1._Color.Index = &H100S Or ent1._Color.Index = 0 Then
                        If ent1._Layer.color.R = 255 And ent1._Layer.color.G = 255 And ent1._Layer.color.B = 255 Then
                            tmpcolor = Color.Black
                        ElseIf ent1._Layer.color.R = 0 And ent1._Layer.color.G = 0 And ent1._Layer.color.B = 0 Then
                            tmpcolor = Color.White
                        End If

                    End If

                    ' Fill components are only written for polylines, circles and arcs whose ID is
                    ' 0. Every other member leaves ColorFillDrawing as the previous member set it.
                    If ent1.Type = EntityType.PolyLine Or ent1.Type = EntityType.Circle Or ent1.Type = EntityType.Arc Then

                        If ent1.ID = 0 Then

                            Select Case ent1.Type
                                Case EntityType.PolyLine 'polyline

                                    Dim tmpDSect As PolyLineObj = DirectCast(ent1, PolyLineObj)
                                    ' A fill index of 0 or 256 takes its colour from this insert:
                                    ' its own colour components when the insert's layer is true
                                    ' colour, and the insert layer's components otherwise. Any
                                    ' other index uses the polyline's own fill colour.
                                    Select Case tmpDSect._Fillcolor.Index
                                        Case &H0S, 256
                                            If _Layer.color.UseTrueColor Then
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            Else
                                                If _Layer.color.Index = 256 Or _Layer.color.Index = 0 Then

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                Else

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                End If

                                            End If

                                        Case Else
                                            ColorFillDrawing.gl_r = tmpDSect._Fillcolor.gl_r
                                            ColorFillDrawing.gl_g = tmpDSect._Fillcolor.gl_g
                                            ColorFillDrawing.gl_b = tmpDSect._Fillcolor.gl_b

                                    End Select

                                Case EntityType.Circle 'circle
                                    Dim tmpcircle As Circle = DirectCast(ent1, Circle)
                                    ' Same fill rule as for polylines, applied to the circle's
                                    ' fill colour.
                                    Select Case tmpcircle._Fillcolor.Index
                                        Case &H0S, 256
                                            If _Layer.color.UseTrueColor Then
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            Else
                                                If _Layer.color.Index = 256 Or _Layer.color.Index = 0 Then

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                Else

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                End If

                                            End If

                                        Case Else
                                            ColorFillDrawing.gl_r = tmpcircle._Fillcolor.gl_r
                                            ColorFillDrawing.gl_g = tmpcircle._Fillcolor.gl_g
                                            ColorFillDrawing.gl_b = tmpcircle._Fillcolor.gl_b

                                    End Select

                                Case EntityType.Arc 'arc
                                    Dim tmparc As Arc = DirectCast(ent1, Arc)
                                    ' Same fill rule again, applied to the arc's fill colour.
                                    Select Case tmparc._Fillcolor.Index
                                        Case &H0S, 256
                                            If _Layer.color.UseTrueColor Then
                                                ColorFillDrawing.gl_r = _Color.gl_r
                                                ColorFillDrawing.gl_g = _Color.gl_g
                                                ColorFillDrawing.gl_b = _Color.gl_b
                                            Else
                                                If _Layer.color.Index = 256 Or _Layer.color.Index = 0 Then

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                Else

                                                    ColorFillDrawing.gl_r = _Layer.color.gl_r
                                                    ColorFillDrawing.gl_g = _Layer.color.gl_g
                                                    ColorFillDrawing.gl_b = _Layer.color.gl_b
                                                End If

                                            End If

                                        Case Else
                                            ColorFillDrawing.gl_r = tmparc._Fillcolor.gl_r
                                            ColorFillDrawing.gl_g = tmparc._Fillcolor.gl_g
                                            ColorFillDrawing.gl_b = tmparc._Fillcolor.gl_b

                                    End Select

                            End Select

                        End If


                    End If



                    ' Line weights -2 and -1 keep the caller's width. Any other weight is turned
                    ' into a width by GetPenWidthPrint and multiplied by WDPI.
                    Select Case ent1._LineWeight
                        Case -2, -1
                            pen1.Width = tmplw
                        Case Else
                            pen1.Width = GetPenWidthPrint(ent1._LineWeight, pen1) * ActiveDoc1.borlandc.WDPI

                    End Select

                    ' A new pen is built for each member with the resolved colour and width. The
                    ' pen it replaces is disposed unless it is the caller's.
                    Dim oldpen As System.Drawing.Pen = pen1
                    pen1 = New System.Drawing.Pen(tmpcolor, pen1.Width)
                    If oldpen IsNot pen0 Then oldpen.Dispose()

                    If ent1.Type <> EntityType.Text Then
                        ' The pan is zero because the translation is already on Gr. Each axis
                        ' scale is scale1 times the insert scale, and Z uses scaleins.Z alone.
                        ent1.Print(Gr, pen1, New Vector(0, 0, 0), New Vector(scale1.X * scaleins.X, scale1.Y * scaleins.Y, 1.0# * scaleins.Z))
                    Else
                        Dim textent As TextObj = DirectCast(ent1, TextObj)
                        ' Text whose AttributeName equals BASALIK prints as stored, inside its own
                        ' state save.
                        If textent.AttributeName = Ozellik.BASALIK Then
                            Dim savetx As System.Drawing.Drawing2D.GraphicsState = Gr.Save

                            ent1.Print(Gr, pen1, New Vector(0, 0, 0), New Vector(scale1.X * scaleins.X, scale1.Y * scaleins.Y, 1.0# * scaleins.Z))

                            Gr.Restore(savetx)
                        Else


                            Dim savetx As System.Drawing.Drawing2D.GraphicsState = Gr.Save


                            ' Text with a negative X scale is turned 180 degrees before printing.
                            If textent.Scale.X < 0 Then
                                Gr.RotateTransform(-180)
                            End If

                            If textent.AttributeName <> Ozellik.BASALIK Then
                                Dim oldorigin As Vector = textent.Origin
                                Dim oldscalex As Double = textent.Scale.X
                                Dim oldscaley As Double = textent.Scale.Y


                                Dim attdef1 As AttributeStructure
                                Dim attref1 As AttributeStructureShort
                                ' Attribute text prints only if this insert's Attributes has the
                                ' name, the document's blockman also has it, and that definition
                                ' is not Invisible. Otherwise the member draws nothing.
                                If Attributes IsNot Nothing Then
                                    If Attributes.ContainsKey(textent.AttributeName) Then
                                        If ActiveDoc1.blockman IsNot Nothing Then

                                            If ActiveDoc1.blockman.ContainsKey(textent.AttributeName) Then
                                                attdef1 = DirectCast(ActiveDoc1.blockman.GetAttribute(textent.AttributeName), AttributeStructure)
                                                ' A zero definition height falls back to 2.5 for the
                                                ' font size worked out below.
                                                If attdef1.TextHeight = 0 Then attdef1.TextHeight = 2.5
                                                If attdef1.Invisible = False Then
                                                    attref1 = Attributes.Item(textent.AttributeName)

                                                    ' The shared text member is loaded with this
                                                    ' insert's attribute value. Its font size is the
                                                    ' definition height times |Scale.Y|, so height 2.5
                                                    ' with Scale.Y -2 gives 5. Its angles are reset to
                                                    ' the definition rotation, and its origin is moved
                                                    ' by the attribute's insert point.
                                                    Dim attvalstr As Object = attref1.DefaultValue
                                                    textent.textStr = attvalstr
                                                    textent.FontSize = CSng(attdef1.TextHeight * Math.Abs(Scale.Y))
                                                    textent.Angle.X = 0
                                                    textent.Angle.Y = 0
                                                    textent.Angle.Z = attdef1.TextRotation
                                                    textent.Scale.X = Scale.X
                                                    textent.Scale.Y = Scale.Y
                                                    textent.Origin += attref1.InsertPt
                                                    ' A zero scale would collapse the text, so it is
                                                    ' replaced by 1.
                                                    If textent.Scale.X = 0 Then textent.Scale.X = 1
                                                    If textent.Scale.Y = 0 Then textent.Scale.Y = 1
                                                    ' Val picks a 1 to 9 anchor grid, and any other
                                                    ' value leaves the origin alone. Offsets are the
                                                    ' bounding box divided by |Scale| to return to
                                                    ' unscaled units. For example, case 5 with a 20 by 6
                                                    ' box and Scale (2,2) moves the origin by (5, 1.5).
                                                    ' The box is read after the text and font size have
                                                    ' been changed above.
                                                    Select Case Val(attdef1.TextJustification)
                                                        Case 1 'top left
                                                        Case 2 'top center
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / 2 / Math.Abs(Scale.X), 0, 0)
                                                        Case 3 'top right
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / Math.Abs(Scale.X), 0, 0)
                                                        Case 4 'middle left
                                                            textent.Origin -= New Vector(0, textent.BOundingBox.Height / 2 / Math.Abs(Scale.Y), 0)
                                                        Case 5 'middle center
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / 2 / Math.Abs(Scale.X), textent.BOundingBox.Height / 2 / Math.Abs(Scale.Y), 0)
                                                        Case 6 'middle right
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / Math.Abs(Scale.X), textent.BOundingBox.Height / 2 / Math.Abs(Scale.Y), 0)
                                                        Case 7 'bottom left
                                                            textent.Origin -= New Vector(0, textent.BOundingBox.Height / Math.Abs(Scale.Y), 0)
                                                        Case 8 'bottom center
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / 2 / Math.Abs(Scale.X), textent.BOundingBox.Height / Math.Abs(Scale.Y), 0)
                                                        Case 9 'bottom right
                                                            textent.Origin -= New Vector(textent.BOundingBox.Width / Math.Abs(Scale.X), textent.BOundingBox.Height / Math.Abs(Scale.Y), 0)
                                                    End Select

                                                    ' A negative insert X scale mirrors the text by
                                                    ' adding -180 to Z and setting Y to 180 and X to
                                                    ' -180 before it prints.
                                                    If Scale.X < 0 Then
                                                        textent.Angle.Z += (-180)
                                                        textent.Angle.Y = 180
                                                        textent.Angle.X = -180
                                                    End If

                                                    textent.Print(Gr, pen1, New Vector(0, 0, 0), New Vector(scale1.X * scaleins.X, scale1.Y * scaleins.Y, 1.0# * scaleins.Z))

                                                    ' Origin and scale are put back. The text, font
                                                    ' size and angles set above stay on the
                                                    ' shared member after printing. Without this line
                                                    ' the insert-point and justification offsets would
                                                    ' pile up on every print.
                                                    textent.Origin = oldorigin
                                                    textent.Scale.X = oldscalex
                                                    textent.Scale.Y = oldscaley
                                                End If
                                            End If
                                        End If

                                    End If

                                End If
                            End If

                            Gr.Restore(savetx)
                        End If

                    End If
                Else
                    ' A nested insert is moved by its own origin times scale1 only (not this
                    ' insert's scale) and rotated by -Angle.Z degrees. It then prints through this
                    ' same routine with the caller's Panpt and scale1, using the current pen as
                    ' its own pen0.
                    Dim Save3 As System.Drawing.Drawing2D.GraphicsState = Gr.Save

                    Dim blkinsert As BlockInsert = DirectCast(ent1, BlockInsert)
                    xx = CSng(blkinsert.Origin.X * scale1.X)
                    yy = CSng(blkinsert.Origin.Y * scale1.Y)
                    Gr.TranslateTransform(xx, -yy)
                    Gr.RotateTransform(-CSng(blkinsert.Angle.Z))

                    ent1.Print(Gr, pen1, Panpt, scale1)

                    Gr.Restore(Save3)
                End If
                ' Restores the state saved for this member, so the next member starts from the
                ' block-origin translation.
                Gr.Restore(Save2)
            Next
        End If
        ' Disposes the last pen built in the loop. A pen built earlier has already been disposed
        ' when it was replaced.
        If pen1 IsNot pen0 Then pen1.Dispose()
        Gr.Restore(Save1)
        ' Clears Gr to the identity transform, not just back to the state it had on entry.
        Gr.ResetTransform()

    End Sub

    ''' <summary>
    ''' Like Print, but only draws members whose bounding box lies entirely inside reg1, using
    ''' RectangleF.Contains. There is no clipregionvar check, line weights do not change the pen
    ''' width, and the colour rules are simpler.
    ''' </summary>
    Public Sub PrintRegion(ByVal Gr As Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector, ByVal reg1 As RectangleF)

        Dim xx As Single, yy As Single

        Dim scaleins As Vector

        ' The scale is chosen exactly as in Print: a nonzero fixscale divided by AbsScale becomes
        ' a uniform scale, and otherwise Scale is used.
        If fixscale <> 0 Then
            Dim fixscale1 As Double = fixscale / ActiveDoc1.borlandc.AbsScale
            scaleins = New Vector(fixscale1, fixscale1, fixscale1)
        Else
            scaleins = Scale
        End If

        Dim Save1 As System.Drawing.Drawing2D.GraphicsState = Gr.Save
        Dim pen0 As System.Drawing.Pen = pen1
        ' blok1 is used without a Nothing check here, unlike in Print.
        xx = -CSng(blok1.Origin.X * scale1.X * scaleins.X)
        yy = -CSng(blok1.Origin.Y * scale1.Y * scaleins.Y)

        Gr.TranslateTransform(xx, -yy)

        For Each pointerval As IntPtr In blok1.Objects
            Dim handleval As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(pointerval)
            Dim ent1 As Entity = DirectCast(handleval.Target, Entity)

            Dim drawentity As Boolean = False
            If reg1.Contains(ent1.BOundingBox) Then drawentity = True

            If drawentity = True Then
                Dim Save2 As System.Drawing.Drawing2D.GraphicsState = Gr.Save
                If ent1.Type <> EntityType.Insert Then

                    Dim tmpcolor As Color
                    If ActiveDoc1.borlandc.SIYAHEKRAN = True Then
                        tmpcolor = Color.Black
                    Else
                        ' Index 0 takes this insert's colour, or its layer colour when the
                        ' insert's index is 256. Index 256 takes the member's own layer colour.
                        ' Any other index uses the member's RGB.
                        Select Case ent1._Color.Index
                            Case 0
                                If _Color.Index = 256 Then
                                    tmpcolor = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                                Else
                                    tmpcolor = Color.FromArgb(_Color.R, _Color.G, _Color.B)
                                End If
                            Case 256
                                tmpcolor = Color.FromArgb(ent1._Layer.color.R, ent1._Layer.color.G, ent1._Layer.color.B)
                            Case Else
                                tmpcolor = Color.FromArgb(ent1._Color.R, ent1._Color.G, ent1._Color.B)
                        End Select

                        ' Only pure white is remapped (to black). There are no index-7 or
                        ' layer-colour adjustments here.
                        If tmpcolor.R = 255 And tmpcolor.G = 255 And tmpcolor.B = 255 Then tmpcolor = Color.Black
                    End If

                    Dim oldpen As System.Drawing.Pen = pen1
                    ' The new pen keeps the incoming width, since PrintRegion does not apply line
                    ' weights.
                    pen1 = New System.Drawing.Pen(tmpcolor, pen1.Width)
                    If oldpen IsNot pen0 Then oldpen.Dispose()

                    If ent1.Type <> EntityType.Text Then
                        ent1.Print(Gr, pen1, New Vector(0, 0, 0), New Vector(scale1.X * scaleins.X, scale1.Y * scaleins.Y, 1.0# * scaleins.Z))
                    Else
                        Dim textent As TextObj = DirectCast(ent1, TextObj)
                        If textent.AttributeName = Ozellik.BASALIK Then
                            Dim savetx As System.Drawing.Drawing2D.GraphicsState = Gr.Save

                            ent1.Print(Gr, pen1, New Vector(0, 0, 0), New Vector(scale1.X * scaleins.X, scale1.Y * scaleins.Y, 1.0# * scaleins.Z))

                            Gr.Restore(savetx)
                        Else


                            Dim savetx As System.Drawing.Drawing2D.GraphicsState = Gr.Save


                            ' Non-BASALIK text does not get attribute substitution here. It prints
                            ' shifted up by its height times scale1.Y, with scale1 alone and
                            ' without the insert scale.
                            If textent.Scale.X < 0 Then
                                Gr.RotateTransform(-180)
                            End If
                            textent.Print(Gr, pen1, New Vector(0, -textent.Height * scale1.Y, 0), scale1)

                            Gr.Restore(savetx)
                        End If
                    End If
                Else
                    ' Nested inserts are handled the same way as in Print: translate by their
                    ' origin times scale1, rotate by -Angle.Z, then call their Print.
                    Dim Save3 As System.Drawing.Drawing2D.GraphicsState = Gr.Save
                    Dim blkinsert As BlockInsert = DirectCast(ent1, BlockInsert)
                    xx = CSng(blkinsert.Origin.X * scale1.X)
                    yy = CSng(blkinsert.Origin.Y * scale1.Y)
                    Gr.TranslateTransform(xx, -yy)
                    Gr.RotateTransform(-CSng(blkinsert.Angle.Z))
                    ent1.Print(Gr, pen1, Panpt, scale1)

                    Gr.Restore(Save3)
                End If

                Gr.Restore(Save2)
            End If
        Next
        ' The same pen cleanup and transform reset as at the end of Print.
        If pen1 IsNot pen0 Then pen1.Dispose()
        Gr.Restore(Save1)

        Gr.ResetTransform()
    End Sub

    ''' <summary>
    ''' Passes this insert, its layer and its own weight to the shared line-weight update routine.
    ''' </summary>
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)
    End Sub

    ''' <summary>
    ''' Builds a fresh five-entry list (colour index, layer, line type, line type scale, line
    ''' weight) and replaces the caller's reference with it. SetProperties reads the entries back in
    ''' the same order.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim Proptmp As New System.Collections.ArrayList
        Proptmp.Add(_Color.Index)
        Proptmp.Add(Layer)
        Proptmp.Add(MyLineType)
        Proptmp.Add(LinetypeScale)
        Proptmp.Add(_LineWeight)

        Prop = Proptmp
    End Sub

    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' Entries equal to "*VARIES*" leave that property unchanged, so mixed values from a
        ' multi-selection are kept. Prop needs at least five entries, none of them Nothing,
        ' because ToString is called on each.
        If Prop(0).ToString <> "*VARIES*" Then _Color.Index = CShort(Prop(0))
        If Prop(1).ToString <> "*VARIES*" Then Layer = CStr(Prop(1))
        ' The third entry must be a boxed CizgiTipi, or DirectCast throws. The fifth entry is
        ' first converted to an Integer and then to LineWeight.
        If Prop(2).ToString <> "*VARIES*" Then MyLineType = DirectCast(Prop(2), CizgiTipi)
        If Prop(3).ToString <> "*VARIES*" Then LinetypeScale = CDbl(Prop(3))
        If Prop(4).ToString <> "*VARIES*" Then _LineWeight = CType(CInt(Prop(4)), LineWeight)
    End Sub

End Class
