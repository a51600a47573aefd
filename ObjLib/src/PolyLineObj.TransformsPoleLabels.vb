' Implements the polyline's transform, grip and labelling operations, split between live OpenGL
' previews and methods that commit changes. Mirror, Rotate, gripDraw and the arc branch of
' MoveGrip2 only emit GL primitives with Z forced to 0 and leave Points unchanged. MirrorEnd,
' ScaleEnd, RotateEnd and the other MoveGrip2 branches rewrite Points and refresh derived state
' through BBoxupdate and regen, plus regenVertex everywhere except MirrorEnd. The labelling
' methods build TextObj and BlockInsert entities from a polyline's geometry and attributes, and
' direk_etiket_ekle can also replace that polyline's vertices with a fixed rectangle. Clone
' returns a copy with its own vertex array.
Imports Tao.OpenGl

Partial Public Class PolyLineObj : Inherits Entity

    ''' <summary>
    ''' Preview of reflecting the polyline across the line through p1 and p2, drawn as a GL line
    ''' strip without changing Points.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)

        Gl.glDisable(Gl.GL_LINE_STIPPLE)

        Gl.glBegin(Gl.GL_LINE_STRIP)

        ' The loop runs one step past the last index: that extra step closes the strip back to
        ' vertex 0 when Closed is set, and otherwise exits.
        For u = 0 To Points.Count()

            Dim pt As Vector
            If u <> Points.Count() Then
                pt = Points(u).Location

            ElseIf Closed = True Then
                pt = Points(0).Location
            Else
                Exit For
            End If

            ' ShPt is the projection parameter of pt on the p1-p2 line. For example, p1 = (0,0,0),
            ' p2 = (10,0,0) and pt = (3,4,0) give 30 / 100 = 0.3. When p1 equals p2 the
            ' denominator is zero, and the Double division gives NaN or infinity rather than
            ' throwing.
            Dim ShPt = ((pt.X - p1.X) * (p2.X - p1.X) + (pt.Y - p1.Y) * (p2.Y - p1.Y) + (pt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

            ' Foot of the perpendicular from pt on the line. With ShPt = 0.3 in the example above,
            ' this is (3,0,0).
            Dim ShadowPoint = New Vector(p1.X + ShPt * (p2.X - p1.X), p1.Y + ShPt * (p2.Y - p1.Y), p1.Z + ShPt * (p2.Z - p1.Z))

            Dim mesafe = (pt - ShadowPoint).norm2()
            Dim yon = (ShadowPoint - pt).norm()

            ' Steps from the foot along yon (the direction from pt toward the foot), by mesafe
            ' (the norm2 of the offset), to place the mirrored point on the far side of the line.
            Dim yenipt = ShadowPoint + yon * mesafe

            Gl.glVertex3f(yenipt.X, yenipt.Y, 0.0F)

        Next
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Commits the mirror computed as in Mirror, writing each result back into Points.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)

        For u = 0 To Points.Count() - 1

            Dim pt = Points(u).Location

            Dim ShPt = ((pt.X - p1.X) * (p2.X - p1.X) + (pt.Y - p1.Y) * (p2.Y - p1.Y) + (pt.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

            Dim ShadowPoint = New Vector(p1.X + ShPt * (p2.X - p1.X), p1.Y + ShPt * (p2.Y - p1.Y), p1.Z + ShPt * (p2.Z - p1.Z))




            Dim mesafe = (pt - ShadowPoint).norm2()
            Dim yon = (ShadowPoint - pt).norm()

            Dim yenipt = ShadowPoint + yon * mesafe

            Points(u).Location.X = yenipt.X
            Points(u).Location.Y = yenipt.Y
            Points(u).Location.Z = yenipt.Z
            ' Negating the bulge flips each arc segment's turning direction, which a reflection
            ' reverses.
            Points(u).Bulge *= -1
        Next


        Me.BBoxupdate()
        Me.regen()

    End Sub

    ''' <summary>
    ''' Commits a scale about p1 with a separate factor per axis, applied to each point's direction
    ''' from p1 and then multiplied by norm2 of its offset from p1.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

        For i = 0 To Points.Count() - 1

            Dim p2 = (Points(i).Location - p1).norm()
            Dim p3 = p1 + (Points(i).Location - p1).norm2() * New Vector(p2.X * sFactor.X, p2.Y * sFactor.Y, p2.Z * sFactor.Z)

            Points(i).Location = New Vector(p3.X, p3.Y, p3.Z)

        Next
        ' regenVertex runs before BBoxupdate and regen so that vertexler, which Rotate draws from,
        ' matches the new Points.
        regenVertex()
        BBoxupdate()
        Me.regen()
    End Sub
    ''' <summary>
    ''' Rotation preview: each vertex is translated so p1 becomes the origin, rotated by Aci about
    ''' EksenPt2 through RotateVectorAxis, then translated back. It reads vertexler starting at
    ''' index 1, not Points.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

        Gl.glBegin(Gl.GL_LINE_STRIP)

        For u = 1 To vertexler.Count() - 1

            Dim pt = vertexler(u).Location - p1
            pt = RotateVectorAxis(pt, EksenPt2, Aci) + p1

            Gl.glVertex3f(pt.X, pt.Y, 0.0F)


        Next
        Gl.glEnd()

    End Sub

    ''' <summary>
    ''' Commits the rotation used by Rotate: it shifts each point to the p1 origin, rotates it and
    ''' shifts it back, then rebuilds vertexler.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

        Dim pt As New Vector
        For u = 0 To Points.Count() - 1

            pt = New Vector()

            pt = Points(u).Location - p1
            pt = RotateVectorAxis(pt, EksenPt2, Aci) + p1

            Points(u).Location = pt

            pt = New Vector

        Next
        regenVertex()
        Me.BBoxupdate()
        Me.regen()

    End Sub

    ''' <summary>
    ''' Draws one grip as a red 5-pixel point at vertex gripno, which must be a valid index into
    ''' Points.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1.0F, 0.0F, 0.0F)
        Gl.glPointSize(5.0F)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(Points(gripno).Location.X, Points(gripno).Location.Y, 0.0F)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Recomputes this polyline from the source entity Obje during a grip drag. Obje must be a
    ''' PolyLineObj, because the assignment below narrows it.
    ''' </summary>
    Public Sub MoveGrip2(ByVal Obje As Entity, ByVal u As Integer, ByVal GripPt As Vector, ByVal rawcoord As Vector, ByVal GripNo As Integer, ByVal GripNo2 As Integer, ByVal griptip As Integer)
        Dim FirstObj As PolyLineObj
        FirstObj = Obje

        ' Each call rebuilds Points from the source's vertices, so the drag offset is applied to
        ' the original shape and does not build up over repeated mouse moves.
        ReDim Points(FirstObj.Points.Count() - 1)
        For i = 0 To FirstObj.Points.Count() - 1
            Points(i).Bulge = FirstObj.Points(i).Bulge
            Points(i).StartWidth = FirstObj.Points(i).StartWidth
            Points(i).EndWidth = FirstObj.Points(i).EndWidth
            Points(i).Location = New Vector(FirstObj.Points(i).Location.X, FirstObj.Points(i).Location.Y, FirstObj.Points(i).Location.Z)

        Next


        _Closed = FirstObj._Closed

        ' griptip 0 is a vertex grip and griptip 1 a segment-midpoint grip between GripNo and
        ' GripNo2. Any other value changes nothing here except the final colour reset.
        Select Case griptip
            Case 0
                ' For the Polyline subtype, a vertex drag moves the whole shape so that vertex 0
                ' lands on rawcoord. Other subtypes move only vertex GripNo - 1, which shows that
                ' vertex grip numbers here are 1-based.
                If TypeAlt = EntityType.Polyline Then

                    Dim ShadowPoint As Vector
                    ShadowPoint = rawcoord - Points(0).Location

                    For i As Integer = 0 To Points.Count() - 1
                        Points(i).Location += ShadowPoint
                    Next

                Else
                    Points(GripNo - 1).Location = rawcoord
                End If

                regenVertex()
                Move(0, 0, 0)
            Case 1
                ' A bulged segment only gets a preview arc through its two endpoints and the
                ' cursor. Points are not changed in this branch.
                If Points(GripNo).Bulge <> 0 Then
                    Dim yay As New Arc
                    yay.FindCircleFrom3p(Points(GripNo).Location, rawcoord, Points(GripNo2).Location)
                    yay.DrawArc(yay.Center, yay._Radius, yay._StartAngle, yay._EndAngle)

                Else
                    ' kaydir is the offset from the segment midpoint to the cursor, added to both
                    ' endpoints. For endpoints (0,0) and (4,0) with the cursor at (2,3), kaydir is
                    ' (0,3) and the whole segment moves up by 3.
                    Dim kaydir = rawcoord - (Points(GripNo).Location + Points(GripNo2).Location) / 2

                    Points(GripNo).Location += kaydir
                    Points(GripNo2).Location += kaydir
                    regenVertex()
                    Move(0, 0, 0)

                End If
        End Select
        ' Resets the GL colour to white after the red grip colour used in previews.
        Gl.glColor3f(1.0F, 1.0F, 1.0F)
    End Sub
    ''' <summary>
    ''' Creates label text for obj1, aligned to its longest segment. A matching station attribute
    ''' selects a special layout; otherwise a section label and a length label are created and their
    ''' handles collected in selectList.
    ''' </summary>
    Public Sub direk_etiket_ekle(ByVal obj1 As PolyLineObj)
        ' selectList is replaced before the point-count check, so even an early exit leaves it
        ' empty.
        ActiveDoc1.selectList = New List(Of IntPtr)

        If obj1.Points.Count() < 2 Then
            Exit Sub

        End If
        Dim basPt As New Vector
        Dim aci As Double
        Dim d As Integer
        Dim uzunluk As Double
        ' GetUzunlukAci fills basPt, aci, d and uzunluk. basPt and aci are overwritten below from
        ' the longest segment, while d and uzunluk are kept.
        obj1.GetUzunlukAci(basPt, aci, d, uzunluk)


        Dim maxLenght As Double = 0
        Dim maxPt As Integer = 0
        Dim w_vec As Vector
        ' Finds the longest segment measured in XY. On a tie the earlier segment wins, because the
        ' comparison is strict, and maxPt holds the index of that segment's start vertex.
        For u = 1 To obj1.Points.Count() - 1
            Dim pt1 = obj1.Points(u - 1).Location
            Dim pt2 = obj1.Points(u).Location
            pt1.Z = 0
            pt2.Z = 0
            w_vec = pt2 - pt1
            Dim lenn = w_vec.Lenght()
            If lenn > maxLenght Then
                maxLenght = lenn
                maxPt = u - 1
            End If

        Next
        Dim w_Bas_Pt = obj1.Points(maxPt).Location
        Dim w_Bit_Pt = obj1.Points(maxPt + 1).Location
        w_vec = w_Bit_Pt - w_Bas_Pt

        basPt = w_vec.norm()
        aci = GetAngle(New Vector(1, 0, 0), basPt)


        Dim lblScale As Double = ActiveMainform1.Secenekler.bfh1
        Dim labTextStyle As TextStylesInfo = ActiveDoc1.TextStyles.Item(ActiveDoc1.ETiketText)
        Dim labLineType = ActiveDoc1.cizgiler.Item("ETiketLineType")

        Dim lblStr = obj1.Etiket

        If obj1.TypeAlt = EntityType.Walls Or obj1.TypeAlt = EntityType.DuvarCereveli Then
            If Attributes.ContainsKey(AttNames.DuvarKesitTipi) Then
                lblStr = Attributes(AttNames.DuvarKesitTipi).DefaultValue
            End If
        End If

        Dim eqtype As HesaplaTipi = Attributes(AttNames.equalsType).DefaultValue
        Dim vwScale As String = Attributes(AttNames.YaziOlcekTipi).DefaultValue

        ' Wraps the label in an MText inline colour code {\Cn;...} according to the calculation
        ' type. Montaj and MalzemeMontaj stay uncoloured, DemontajdanMontaj uses 2, Mevcut uses 3,
        ' and every other type uses 4.
        Select Case eqtype
            Case HesaplaTipi.Montaj, HesaplaTipi.MalzemeMontaj
                lblStr = lblStr
            Case HesaplaTipi.Demontaj
                lblStr = "{\C4;" + lblStr + "}"

            Case HesaplaTipi.DemontajdanMontaj
                lblStr = "{\C2;" + lblStr + "}"
            Case HesaplaTipi.Mevcut
                lblStr = "{\C3;" + lblStr + "}"
            Case HesaplaTipi.Yakinda, HesaplaTipi.Ilerde
                lblStr = "{\C4;" + lblStr + "}"
            Case Else
                lblStr = "{\C4;" + lblStr + "}"
        End Select

        ' No labels are created when the Etiket equals AttNames.Kiris.
        If obj1.Etiket <> AttNames.Kiris Then
            Dim dobj As New TextObj(New Vector(0, 0, 0), 0, GetGlID, obj1._Layer, New AciColor(256), labLineType, LineWeight.ByLayer, labTextStyle, lblScale, lblStr, New Vector(0, 0, aci), False)

            Dim wExary As String() = {"OZEL"}

            Dim wExist As Boolean = False


            Dim wAppVal As Double
            Dim wRYuks As Double

            ' Uses the first attribute whose name contains YapiElemanOzellik and splits its name
            ' on '|'. For example, a name "X|12-no|a|r=0.9|h=1.6" gives station 12, width 0.9 and
            ' height 1.6.
            For Each ent In obj1.Attributes.Values
                If ent.Name.Contains(AttNames.YapiElemanOzellik) Then
                    wExist = True
                    wExary = ent.Name.Split("|"c)
                    Exit For
                End If
            Next

            ' The station layout needs field 1 to contain "no", with the station number before its
            ' first '-'. Field 3 is read once this holds, so the name must then have at least four
            ' fields, and CInt needs a numeric prefix.
            If wExist = True AndAlso wExary(1).Contains("no") Then
                Dim istasyonno = CInt(wExary(1).Split("-"c)(0))

                ' Width and height come from the text after '=' in fields 3 and 4. Field 3 must
                ' contain "r" and there must be more than four fields, otherwise both stay 0.
                If wExary(3).Contains("r") AndAlso wExary.Count() > 4 Then
                    wAppVal = wExary(3).Split("="c)(1)
                    wRYuks = wExary(4).Split("="c)(1)
                End If

                Select Case istasyonno
                    ' These stations replace obj1 with a closed 5 by 10 rectangle whose
                    ' bottom-left corner is the old segment start. Stations 16 and 12 also insert
                    ' a block above the top edge, 10 and 20 units up. The label line is then moved
                    ' to run from the old segment start to 40 left of and 20 above the top-left
                    ' corner.
                    Case 11, 12, 16, 22, 23, 24
                        obj1.Points = New PolylineVertex(3) {}

                        Dim vertex0 As New PolylineVertex
                        vertex0.Location = w_Bas_Pt + New Vector(0, 10, 0)
                        Dim vertex1 As New PolylineVertex
                        vertex1.Location = w_Bas_Pt + New Vector(5, 10, 0)
                        Dim vertex2 As New PolylineVertex
                        vertex2.Location = w_Bas_Pt + New Vector(5, 0, 0)
                        Dim vertex3 As New PolylineVertex
                        vertex3.Location = w_Bas_Pt
                        obj1.Points(0) = vertex0
                        obj1.Points(1) = vertex1
                        obj1.Points(2) = vertex2
                        obj1.Points(3) = vertex3
                        obj1._Closed = True

                        dobj.Angle = New Vector(0, 0, 0)
                        d = -1

                        If istasyonno = 16 Then
                            Dim blok As New BlockInsert((vertex0.Location + vertex1.Location) / 2 + New Vector(0, 10, 0), New Vector(4, 4, 1), New Vector(0, 0, 0), "DIREK_BLOK_1", GetGlID, obj1._Layer, obj1._Color, MyLineType, LineWeight.ByLayer)
                            blok.BBoxupdate()
                            blok.regen()
                        End If
                        If istasyonno = 12 Then
                            Dim blok As New BlockInsert((vertex0.Location + vertex1.Location) / 2 + New Vector(0, 20, 0), New Vector(4, 4, 1), New Vector(0, 0, 0), "DIREK_BLOK_2", GetGlID, obj1._Layer, obj1._Color, MyLineType, LineWeight.ByLayer)
                            blok.BBoxupdate()
                            blok.regen()
                        End If

                        w_Bit_Pt = vertex0.Location + New Vector(-40, 20, 0)

                    ' A filled rectangle centred horizontally on the segment start. A width or
                    ' height of 0, whether missing or given explicitly, becomes 0.75 or 1.4. The
                    ' label sits along the top edge with d = 1.
                    Case 13, 14, 15
                        obj1.Points = New PolylineVertex(3) {}
                        If wAppVal = 0 Then
                            wAppVal = 0.75
                        End If
                        If wRYuks = 0 Then
                            wRYuks = 1.4
                        End If

                        Dim vertex0 As New PolylineVertex
                        vertex0.Location = w_Bas_Pt + New Vector(-wAppVal / 2, wRYuks, 0)
                        Dim vertex1 As New PolylineVertex
                        vertex1.Location = w_Bas_Pt + New Vector(+wAppVal / 2, wRYuks, 0)
                        Dim vertex2 As New PolylineVertex
                        vertex2.Location = w_Bas_Pt + New Vector(+wAppVal / 2, 0, 0)
                        Dim vertex3 As New PolylineVertex
                        vertex3.Location = w_Bas_Pt + New Vector(-wAppVal / 2, 0, 0)
                        obj1.Points(0) = vertex0
                        obj1.Points(1) = vertex1
                        obj1.Points(2) = vertex2
                        obj1.Points(3) = vertex3
                        obj1._Closed = True
                        obj1._Filled = True

                        w_Bas_Pt = vertex0.Location
                        w_Bit_Pt = vertex1.Location

                        dobj.FontSize = 4.0F
                        dobj.Angle = New Vector(0, 0, 0)
                        d = 1

                        Dim blok As New BlockInsert((vertex0.Location + vertex1.Location) / 2 + New Vector(0, 20, 0), New Vector(4, 4, 1), New Vector(0, 0, 0), "DIREK_BLOK_3", GetGlID, obj1._Layer, obj1._Color, MyLineType, LineWeight.ByLayer)
                        blok.BBoxupdate()
                        blok.regen()

                    ' Stations 17 and 19 keep obj1's geometry and the longest-segment label line.
                    Case 17
                    ' A rectangle with the segment start as its bottom-left corner. The label line
                    ' runs up its left side, shifted 0.2 to the left, with the text turned 90.
                    Case 18, 20, 21
                        obj1.Points = New PolylineVertex(3) {}
                        If wAppVal = 0 Then
                            wAppVal = 0.75
                        End If
                        If wRYuks = 0 Then
                            wRYuks = 1.4
                        End If

                        Dim vertex0 As New PolylineVertex
                        vertex0.Location = w_Bas_Pt + New Vector(0, wRYuks, 0)

                        Dim vertex1 As New PolylineVertex
                        vertex1.Location = w_Bas_Pt + New Vector(wAppVal, wRYuks, 0)


                        Dim vertex2 As New PolylineVertex
                        vertex2.Location = w_Bas_Pt + New Vector(wAppVal, 0, 0)
                        Dim vertex3 As New PolylineVertex
                        vertex3.Location = w_Bas_Pt + New Vector(0, 0, 0)

                        obj1.Points(0) = vertex0
                        obj1.Points(1) = vertex1
                        obj1.Points(2) = vertex2
                        obj1.Points(3) = vertex3
                        obj1._Closed = True

                        w_Bas_Pt = vertex3.Location + New Vector(-0.2, 0, 0)
                        w_Bit_Pt = vertex0.Location + New Vector(-0.2, 0, 0)

                        dobj.FontSize = 0.1F
                        dobj.Angle = New Vector(0, 0, 90)
                        d = -1

                    Case 19
                End Select

                ' The direction is recomputed because the cases above may have moved the label
                ' line's endpoints.
                w_vec = w_Bit_Pt - w_Bas_Pt
                basPt = w_vec.norm()

                dobj.textStr = lblStr + " (" + CStr(istasyonno) + ")"
                dobj.Uniqid = obj1.Attributes(AttNames.UniqID).DefaultValue
                dobj.EtiketTipi = EtiketType.Kilometrik
                dobj.Scale = New Vector(0.7, 1, 1)
                dobj.TypeAlt = EntityType.TextObj
                dobj._Color = obj1._Color
                dobj.BBoxupdate()
                dobj.BBoxupdate2()
                If d = 1 Then
                    ' The label is centred on the label line: midpoint minus half the bounding-box
                    ' extent along the line, plus a perpendicular offset whose side depends on d.
                    ' For a line from (0,0) to (10,0) and a width of 4, this starts at (3,0)
                    ' before the perpendicular shift.
                    dobj.Origin = (w_Bas_Pt + w_Bit_Pt) / 2 - basPt * dobj.BOundingBox.Width * 0.5 + dobj.FontSize * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
                Else
                    dobj.Origin = (w_Bas_Pt + w_Bit_Pt) / 2 - basPt * dobj.BOundingBox.Height * 0.5 + 0.1 * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
                End If
                dobj.BBoxupdate()
                dobj.BBoxupdate2()
                dobj._Color = obj1._Color
                dobj.regen()
                dobj = Nothing

                ' Stations 1 to 7 also get a length label, with uzunluk rounded to one decimal and
                ' placed 5.5 units off the line.
                Select Case istasyonno
                    Case 1 To 7
                        lblStr = Math.Round(uzunluk, 1)
                        dobj = New TextObj(New Vector(0, 0, 0), EntityType.TextObj, GetGlID, obj1._Layer, New AciColor(256), labLineType, LineWeight.ByLayer, labTextStyle, lblScale, lblStr, New Vector(0, 0, aci), False)

                        dobj.Scale = New Vector(0.7, 1, 1)
                        dobj.BBoxupdate()
                        dobj.Origin = (w_Bas_Pt + w_Bit_Pt) / 2 - d * basPt * dobj.BOundingBox.Width * 0.5 - 5.5 * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
                        dobj.textStr = lblStr
                        dobj.Uniqid = obj1.Attributes(AttNames.UniqID).DefaultValue
                        dobj.EtiketTipi = EtiketType.Uzunluk
                        dobj.TypeAlt = EntityType.TextObj
                        dobj._Color = obj1._Color
                        dobj.BBoxupdate()
                        dobj.regen()
                End Select
                ' The station layout ends here, so its labels are not added to selectList and the
                ' general labels below are skipped.
                Exit Sub
            End If


            Dim secenekwLenghtScale As Double = ActiveMainform1.Secenekler.bfw1



            ' The perpendicular offset of the section label is its font size times the options'
            ' horizontal scale, or 2.5 times the font size when the attribute's text-scale type is
            ' "KESIT".
            Dim kesitFontFactor As Double = dobj.FontSize * secenekwLenghtScale

            If vwScale = "KESIT" Then

                kesitFontFactor = dobj.FontSize * 2.5

            End If
            dobj.textStr = lblStr
            dobj.Scale = New Vector(secenekwLenghtScale, 1, 1)
            ' The width is measured with the angle set to 0 so d1 is the unrotated text length.
            ' The real angle is restored before the origin is placed.
            dobj.Angle.Z = 0
            dobj.BBoxupdate2()
            dobj.BBoxupdate()
            Dim d1 As Double = dobj.BOundingBox.Width
            dobj.Angle.Z = aci
            dobj.BBoxupdate2()
            dobj.BBoxupdate()
            dobj.Origin = (w_Bas_Pt + w_Bit_Pt) / 2 - d * basPt * d1 * 0.5 + kesitFontFactor * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
            dobj.TypeAlt = EntityType.TextObj
            dobj._Color = obj1._Color
            dobj.BBoxupdate()
            dobj.regen()

            dobj.textStr = lblStr
            dobj.Uniqid = obj1.Attributes(AttNames.UniqID).DefaultValue
            dobj.EtiketTipi = EtiketType.Kesit

            ' Both general labels are marked drawable and their handles recorded in selectList for
            ' the caller.
            dobj.cizilebilir = 1
            ActiveDoc1.selectList.Add(dobj.Handle)
            dobj = Nothing

            lblStr = Math.Round(uzunluk, 1)
            dobj = New TextObj(New Vector(0, 0, 0), EntityType.TextObj, GetGlID, obj1._Layer, New AciColor(256), labLineType, LineWeight.ByLayer, labTextStyle, lblScale, lblStr, New Vector(0, 0, aci), False)

            dobj.Scale = New Vector(0.7, 1, 1)
            ' The length label sits 1.5 font sizes off the line, on the side opposite the section
            ' label because of the subtracted offset term.
            kesitFontFactor = dobj.FontSize * 1.5
            dobj.Angle.Z = 0
            dobj.BBoxupdate2()
            dobj.BBoxupdate()
            d1 = dobj.BOundingBox.Width
            dobj.Angle.Z = aci
            dobj.BBoxupdate2()
            dobj.BBoxupdate()
            dobj.Origin = (w_Bas_Pt + w_Bit_Pt) / 2 - d * basPt * d1 * 0.5 - kesitFontFactor * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
            dobj.textStr = lblStr
            dobj.Uniqid = obj1.Attributes(AttNames.UniqID).DefaultValue
            dobj.EtiketTipi = EtiketType.Uzunluk

            dobj.TypeAlt = EntityType.TextObj
            dobj._Color = obj1._Color
            dobj.BBoxupdate()
            dobj.regen()

            dobj.cizilebilir = 1
            ActiveDoc1.selectList.Add(dobj.Handle)
            dobj = Nothing
        End If


    End Sub
    ''' <summary>
    ''' Adds emsalAlan and a fresh UniqID attribute to obj1, then places a fixed "Yapi Emsal alani"
    ''' text linked to obj1 by that UniqID.
    ''' </summary>
    Public Sub direk_topluyuk_etiket_ekle(ByVal obj1 As PolyLineObj)


        If obj1.Points.Count() < 2 Then
            Exit Sub

        End If
        Dim basPt As New Vector
        Dim aci As Double
        Dim d As Integer = -1


        Dim ateAttrib As New AttributeStructureShort
        ateAttrib.Name = AttNames.emsalAlan
        ateAttrib.DefaultValue = Nothing

        obj1.AddAttribute(ateAttrib)

        Dim aprAttrib As New AttributeStructureShort
        aprAttrib.Name = AttNames.UniqID
        aprAttrib.DefaultValue = GetUniqID



        ' The UniqID must be added before it is read back below for the text's Uniqid.
        obj1.AddAttribute(aprAttrib)


        Dim lblScale As Double = ActiveMainform1.Secenekler.bfh1
        Dim labTextStyle As TextStylesInfo = ActiveDoc1.TextStyles.Item(ActiveDoc1.ETiketText)
        Dim labLineType = ActiveDoc1.cizgiler.Item("ETiketLineType")

        ' The anchor is this instance's second point, not obj1's, so this instance needs at least
        ' two points.
        Dim basePt = Me.Points(1).Location

        Dim lblStr As String = "Yapi Emsal alani"
        ' aci is never assigned and stays 0, so the text is horizontal.
        Dim dobj As New TextObj(New Vector(0, 0, 0), EntityType.TextObj, GetGlID, obj1._Layer, New AciColor(256), labLineType, LineWeight.ByLayer, labTextStyle, lblScale, lblStr, New Vector(0, 0, aci), False)


        dobj.Scale = New Vector(0.7, 1, 1)
        dobj.BBoxupdate()

        Dim kesitFontFactor As Double = dobj.FontSize * 1.5

        dobj.Origin = basePt - d * basPt * dobj.BOundingBox.Width * 0.5 - (kesitFontFactor) * basPt.crossProduct(basPt, New Vector(0, 0, 1)) * d * -1
        dobj.textStr = lblStr
        dobj.Uniqid = obj1.Attributes(AttNames.UniqID).DefaultValue
        dobj.EtiketTipi = EtiketType.P

        dobj.TypeAlt = EntityType.TextObj
        dobj._Color = obj1._Color
        dobj.BBoxupdate()
        dobj.regen()


    End Sub
    ''' <summary>
    ''' Empty override: on-screen drawing from the given vertices and mouse point produces nothing
    ''' for this type.
    ''' </summary>
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints As PolylineVertex(), ByVal newMousePt As Vector)


    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)

        Dim Obje As New PolyLineObj
        ' MemberwiseClone copies fields shallowly, so the vertex array is reallocated and filled
        ' below and the clone does not share Points with the original.
        Obje = Me.MemberwiseClone()
        ReDim Obje.Points(Points.Count() - 1)

        For i = 0 To Points.Count() - 1
            ' A new Location Vector is made for each vertex before copying its coordinates one by
            ' one.
            Obje.Points(i).Location = New Vector()
            Obje.Points(i).Location.X = Points(i).Location.X
            Obje.Points(i).Location.Y = Points(i).Location.Y
            Obje.Points(i).Location.Z = Points(i).Location.Z
            Obje.Points(i).Bulge = Points(i).Bulge
            Obje.Points(i).StartWidth = Points(i).StartWidth
            Obje.Points(i).EndWidth = Points(i).EndWidth
        Next


        CopyEntStructure(Me, Obje)


        ' A Keson copy gets a new UniqID so it does not share its identity with the original. The
        ' entry is replaced by removing it and re-adding it with the fresh value.
        If TypeAlt = EntityType.Keson Then
            If Attributes.ContainsKey(AttNames.UniqID) Then
                Dim atrr = Obje.Attributes(AttNames.UniqID)


                Obje.Attributes.Remove(AttNames.UniqID)

                atrr.DefaultValue = GetUniqID
                Obje.Attributes.Add(AttNames.UniqID, atrr)
            End If

        End If

        Obj = Obje
    End Sub
End Class
