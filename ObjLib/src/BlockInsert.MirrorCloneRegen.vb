' Mirroring, scaling, cloning and regeneration for a block insert, all of which work on the shared
' Origin, Angle, Scale, Attributes and _Color state. Mirror draws a reflected preview with OpenGL
' and then restores the saved transform, while MirrorEnd and ScaleEnd change the transform for
' good and then call regen and BBoxupdate. regen first runs attribute checks picked by TypeAlt,
' which can change _Color on this insert and on linked text labels. It then rebuilds the OpenGL
' display list keyed by this entity's ID. Clone gives copies their own attribute table and arrays,
' and for TypeAlt 761 a fresh unique ID.
Imports Tao.OpenGl

Partial Public Class BlockInsert
    Inherits Entity

    ''' <summary>
    ''' Set True only around the glNewList/glEndList compile in regen, and False again right after
    ''' glEndList.
    ''' </summary>
    Dim CompilingDisplayList As Boolean
    ''' <summary>
    ''' Preview only: draws the block reflected across the line p1-p2 straight away through drawalt,
    ''' then puts Origin, Angle and Scale back, so the entity itself is left unchanged.
    ''' </summary>
    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim originTemp As Vector
        Dim npoint1 As Vector
        Dim t1 As Double
        Dim t2 As Double
        Dim t3 As Vector
        originTemp = Me.Origin

        ' t1 is the projection parameter of the origin onto line p1-p2: the dot product of (origin
        ' - p1) with (p2 - p1), divided by the squared length of (p2 - p1). If p1 equals p2 this
        ' is 0/0 and Double division gives NaN instead of throwing.
        t1 = ((originTemp.X - p1.X) * (p2.X - p1.X) + (originTemp.Y - p1.Y) * (p2.Y - p1.Y) + (originTemp.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        ' Foot of the perpendicular from the origin to the line, at p1 + t1 * (p2 - p1).
        npoint1 = New Vector(p1.X + t1 * (p2.X - p1.X), p1.Y + t1 * (p2.Y - p1.Y), p1.Z + t1 * (p2.Z - p1.Z))
        t2 = (originTemp - npoint1).norm2
        t3 = (npoint1 - originTemp).norm
        ' Steps past the foot, in the direction from the origin toward the foot, by t2 (the norm2
        ' of the origin's offset from the foot), which lands on the reflected side of the line.
        Dim nOrigin As Vector = npoint1 + t3 * t2

        ' Reflects a second point one unit up the Y axis from the origin, so that the mirrored
        ' up-direction gives the new rotation.
        originTemp = Me.Origin + New Vector(0, 1, 0)
        t1 = ((originTemp.X - p1.X) * (p2.X - p1.X) + (originTemp.Y - p1.Y) * (p2.Y - p1.Y) + (originTemp.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        npoint1 = New Vector(p1.X + t1 * (p2.X - p1.X), p1.Y + t1 * (p2.Y - p1.Y), p1.Z + t1 * (p2.Z - p1.Z))
        t2 = (originTemp - npoint1).norm2
        t3 = (npoint1 - originTemp).norm
        Dim nOriginYPluss As Vector = npoint1 + t3 * t2

        p1 = New Vector(1, 0, 0)
        ' Direction from the mirrored origin to the mirrored up-point; GetAngle measures it
        ' against the X axis.
        p2 = (nOriginYPluss - nOrigin).norm
        Dim angletan As Double = GetAngle(p1, p2)

        ' New Vector copies are saved so the Finally block can restore the values, even though
        ' Scale.X is changed in place below.
        Dim oldorigin As Vector = New Vector(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)

        Dim oldangle As Vector = New Vector(Me.Angle.X, Me.Angle.Y, Me.Angle.Z)
        Dim oldscale As Vector = New Vector(Me.Scale.X, Me.Scale.Y, Me.Scale.Z)


        Me.Origin = nOrigin
        ' Mirroring is done by negating the X scale, with a Z-angle correction that depends on the
        ' sign that results.
        Me.Scale.X = Me.Scale.X * -1

        ' For example, Scale.X 2 becomes -2, so this branch sets Angle.Z to 90 - angletan +
        ' Angle.Z; a negative Scale.X turns positive and takes the Else branch, angletan - 90 +
        ' Angle.Z.
        If Me.Scale.X < 0.0 Then
            Me.Angle.Z = 180 - angletan - 90 + Me.Angle.Z
        Else
            Me.Angle.Z = angletan - 90 + Me.Angle.Z
        End If

        Gl.glPushMatrix()

        Gl.glTranslated(Me.Origin.X, Me.Origin.Y, Me.Origin.Z)

        ' A non-zero fixscale gives a uniform size divided by the view zoom, so the block keeps a
        ' constant on-screen size and ignores Scale.
        If fixscale <> 0 Then
            Gl.glScalef(fixscale / ActiveDoc1.aCtiViewScreEn1.ZooMSCaleX, fixscale / ActiveDoc1.aCtiViewScreEn1.ZooMSCaleX, fixscale / ActiveDoc1.aCtiViewScreEn1.ZooMSCaleX)

        Else
            Gl.glScalef(Scale.X, Scale.Y, Scale.Z)

        End If
        ' OpenGL multiplies these on the right, so vertices are rotated about Z first, then Y,
        ' then X.
        Gl.glRotated(Angle.X, 1, 0, 0)
        Gl.glRotated(Angle.Y, 0, 1, 0)
        Gl.glRotated(Angle.Z, 0, 0, 1)
        ' Finally pops the matrix and restores the saved transform even if drawalt throws, so the
        ' GL matrix stack and the entity are never left in the preview state.
        Try
            Me.drawalt()
        Finally
            Gl.glPopMatrix()

            Me.Origin = oldorigin
            Me.Angle = oldangle
            Me.Scale = oldscale
        End Try

    End Sub
    ''' <summary>
    ''' Commits the same reflection that Mirror previews, then rebuilds the display list and the
    ''' bounding box.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim originTemp As Vector
        Dim npoint1 As Vector
        Dim npoint2 As Vector
        Dim t1 As Double
        Dim t2 As Double
        Dim t3 As Vector
        originTemp = Me.Origin
        ' The up-point is taken before Origin is overwritten below, because the second reflection
        ' has to start from the old origin.
        Dim originTempYPlus As Vector = Me.Origin + New Vector(0, 1, 0)

        t1 = ((originTemp.X - p1.X) * (p2.X - p1.X) + (originTemp.Y - p1.Y) * (p2.Y - p1.Y) + (originTemp.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        npoint1 = New Vector(p1.X + t1 * (p2.X - p1.X), p1.Y + t1 * (p2.Y - p1.Y), p1.Z + t1 * (p2.Z - p1.Z))
        t2 = (originTemp - npoint1).norm2
        t3 = (npoint1 - originTemp).norm
        Me.Origin = npoint1 + t3 * t2

        t1 = ((originTempYPlus.X - p1.X) * (p2.X - p1.X) + (originTempYPlus.Y - p1.Y) * (p2.Y - p1.Y) + (originTempYPlus.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))
        npoint2 = New Vector(p1.X + t1 * (p2.X - p1.X), p1.Y + t1 * (p2.Y - p1.Y), p1.Z + t1 * (p2.Z - p1.Z))
        t2 = (originTempYPlus - npoint2).norm2
        t3 = (npoint2 - originTempYPlus).norm
        Dim nOriginYPluss As Vector = npoint2 + t3 * t2

        p1 = New Vector(1, 0, 0)
        p2 = (nOriginYPluss - Me.Origin).norm
        Dim angletan As Double = GetAngle(p1, p2)

        Me.Scale.X *= -1
        If Me.Scale.X < 0.0 Then
            Me.Angle.Z = 180 - angletan - 90 + (Me.Angle.Z)
        Else
            Me.Angle.Z = angletan - 90 + (Me.Angle.Z)
        End If


        ' Wraps only once and only above 360; for example, angletan 200 with Angle.Z 300 on the
        ' Else branch gives 410, which becomes 50. Negative results are left as they are.
        If Angle.Z > 360.0 Then
            Me.Angle.Z -= 360.0
        End If
        regen()
        BBoxupdate()
    End Sub
    ''' <summary>
    ''' Scales about base point p1, with the direction from p1 to the origin scaled component by
    ''' component.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim eski As Vector = Origin
        Dim p2vec As Vector = (eski - p1).norm

        ' For example, p1 (0,0,0), origin (3,4,0) and sFactor (2,2,2) give direction (0.6,0.8,0)
        ' times length 5 times 2, so the new origin is (6,8,0).
        Dim nOrigin As Vector = p1 + (eski - p1).Lenght() * New Vector(p2vec.X * sFactor.X, p2vec.Y * sFactor.Y, p2vec.Z * sFactor.Z)
        Origin = nOrigin
        ' Only sFactor.X is applied, to all of Scale, so the block scales uniformly even when the
        ' factors differ.
        Scale *= sFactor.X
        BBoxupdate()
        regen()
    End Sub
    ''' <summary>
    ''' Makes a shallow MemberwiseClone, then gives it separate collections so that edits to the
    ''' copy do not reach the source.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)

        Obj = MemberwiseClone()
        CopyEntityData(Me, Obj)

        ' For TypeAlt 761 the copy gets a new GetUniqID value, so it does not share the unique ID
        ' that label lookups match on.
        If TypeAlt = 761 Then
            If Attributes.ContainsKey(VeriTipleri.AttributeUniqID) Then
                Dim defval = Attributes.Item(VeriTipleri.AttributeUniqID).DefaultValue
                Dim cloneblock As BlockInsert = Obj
                Dim newatt = cloneblock.Attributes.Item(VeriTipleri.AttributeUniqID)
                ' The changed attribute is written back by removing and re-adding the key in the
                ' clone's own dictionary, which CopyEntityData has already separated from the
                ' source's.
                cloneblock.Attributes.Remove(VeriTipleri.AttributeUniqID)
                newatt.DefaultValue = GetUniqID()
                defval = newatt.DefaultValue
                cloneblock.Attributes.Add(VeriTipleri.AttributeUniqID, newatt)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Gives a MemberwiseClone copy its own attribute table and point arrays, so changing the
    ''' copy leaves the source as it was.
    ''' </summary>
    Private Shared Sub CopyEntityData(ByVal kaynak As BlockInsert, ByVal hedef As BlockInsert)
        If kaynak.Attributes IsNot Nothing Then hedef.Attributes = New Dictionary(Of String, AttributeStructureShort)(kaynak.Attributes)
        If kaynak.GripPoints IsNot Nothing Then hedef.GripPoints = CType(kaynak.GripPoints.Clone, Vector())
        If kaynak.RealBoundingPts IsNot Nothing Then hedef.RealBoundingPts = CType(kaynak.RealBoundingPts.Clone, Vector())
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub

    ''' <summary>
    ''' Refreshes attribute-driven state and recompiles this entity's OpenGL display list.
    ''' </summary>
    Public Overrides Sub regen()

        ' An insert with no line type gets LineTypes(1), and its layer is reset to the BYLayerName
        ' layer at the same moment.
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.LineTypes(1)
            _Layer = ActiveDoc1.IcerikKutusu1.Katmanlar.Layers(VeriTipleri.BYLayerName)

        End If
        ' Nothing is rebuilt unless a block definition with a non-zero ID is attached.
        If blok1 IsNot Nothing Then
            If blok1.ID <> 0 Then

                If Me.Attributes IsNot Nothing Then
                    ' TypeAlt picks the attribute check: 501 and 505 get none, 761 uses
                    ' direk_ozellik_kontrol, 500/502/503/504/506 use etiket_ozellik_Kontrol, and
                    ' 769 uses the older label routine. These checks run before the compile, so
                    ' any _Color change is in place when drawalt is recorded.
                    Select Case TypeAlt
                        Case 501, 505
                        Case 761
                            direk_ozellik_kontrol()
                        Case 500, 502, 503, 504, 506
                            etiket_ozellik_Kontrol()
                        Case 769
                            etiket_ozellik_Kontrol_Old()
                    End Select
                End If
                If Me.BlockName.Contains(VeriTipleri.ArmaturBlockName) Then
                    direk_etiket_armatur_guncelle()

                End If
                CompilingDisplayList = True
                ' The display list named by this entity's ID is deleted and then recompiled from
                ' drawalt. GL_COMPILE records it without drawing now, and CompilingDisplayList is True only during
                ' that compile.
                Gl.glDeleteLists(Me.ID, 1)
                Gl.glNewList(Me.ID, Gl.GL_COMPILE)
                drawalt()
                Gl.glEndList()
                CompilingDisplayList = False
                ColorDrawing = False


                If 0 = 1 Then
                    If clipregionvar = False AndAlso blok1 IsNot Nothing Then
                        For Each h1 As IntPtr In blok1.Objects

                            Dim gc As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(h1)

                            Dim item As Entity = gc.Target

                            Dim edges(3) As Vector
                            edges(0) = New Vector(item.BOundingBox.x, item.BOundingBox.y, 0)
                            edges(1) = New Vector(item.BOundingBox.x + item.BOundingBox.Width, item.BOundingBox.Y, 0)
                            edges(2) = New Vector(item.BOundingBox.x + item.BOundingBox.width, item.BOundingBox.Y + item.BOundingBox.Height, 0)
                            edges(3) = New Vector(item.BOundingBox.x, item.BOundingBox.Y + item.BOundingBox.Height, 0)


                            Dim minX As Double = 10000000.0
                            Dim minY As Double = 10000000.0
                            Dim maxX As Double = -10000000.0
                            Dim maxY As Double = -10000000.0


                            Dim teta As Double = Angle.Z * Math.PI / 180
                            For i = 0 To 3
                                edges(i) -= blok1.Origin
                                edges(i).X *= Scale.X
                                edges(i).Y *= Scale.Y

                                edges(i) = RotateVectorAxis(edges(i), New Vector(0, 0, 1), teta)

                                edges(i) += Origin

                                If edges(i).X < minX Then
                                    minX = edges(i).X
                                End If
                                If edges(i).Y < minY Then
                                    minY = edges(i).Y
                                End If
                                If edges(i).X > maxX Then
                                    maxX = edges(i).X
                                End If
                                If edges(i).Y > maxY Then
                                    maxY = edges(i).Y
                                End If

                            Next


                        Next
                    End If
                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' When Chwmj() is true, sets this insert's colour from its attribute values, then pushes that
    ''' colour to the matching labels.
    ''' </summary>
    Private Sub etiket_ozellik_Kontrol()
        If ActiveMainform1.iscadbrkMenuItem.Chwmj() Then
            Dim çarpan As Integer = 0
            ' Val reads the leading number of the text, so "3 adet" gives 3 and non-numeric text
            ' gives 0.
            If Attributes.ContainsKey(VeriTipleri.Attribute1) Then
                çarpan = Val(Attributes(VeriTipleri.Attribute1).DefaultValue)
            End If
            If Attributes.ContainsKey(VeriTipleri.Attribute2) Then
                ' The LabelTypeAlici label type forces a zero multiplier, whatever Attribute1
                ' holds.
                If Attributes(VeriTipleri.Attribute2).DefaultValue = VeriTipleri.LabelTypeAlici Then
                    çarpan = 0
                End If
            End If

            ' Zero selects colour index 7 and any other value selects 256. A new AciColor is
            ' created only when the index actually changes.
            If çarpan = 0 AndAlso _Color.Index <> 7 Then
                _Color = New AciColor(7)

            ElseIf çarpan <> 0 AndAlso _Color.Index <> 256 Then
                _Color = New AciColor(256)
            End If


            ' The unique ID is read as a Long and compared with each text's Uniqid.
            If Not Attributes.ContainsKey(VeriTipleri.AttributeUniqID) Then Exit Sub
            Dim cizgitip As Long = Attributes(VeriTipleri.AttributeUniqID).DefaultValue
            ' Only visible, unfrozen layers with the same name as this insert's layer are
            ' searched.
            For Each ly As Layers In ActiveDoc1.IcerikKutusu1.Katmanlar.CK
                If ly.IsVisible And ly.isFrozen = False Then
                    If ly.Name = _Layer.Name Then

                        For Each h1 As IntPtr In ly.CollectionEntities
                            Dim gc As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(h1)

                            Dim item As Entity = gc.Target

                            If item IsNot Nothing Then

                                Select Case item.Type
                                    Case Is = EntityType.Text
                                        ' Each text entity with TypeAlt 769 and the same unique ID
                                        ' takes this insert's colour and is regenerated, so its
                                        ' display list picks the colour up.
                                        If item.TypeAlt = 769 Then
                                            Dim obj1 As TextObj = DirectCast(CObj(item), TextObj)
                                            If CLng(obj1.Uniqid) = cizgitip Then
                                                obj1._Color = _Color
                                                obj1.regen()
                                            End If

                                        End If
                                End Select

                            End If
                        Next

                    End If
                End If

            Next
        Else
            ' With Chwmj() false, the colour is simply reset to index 256.
            If _Color.Index <> 256 Then
                _Color = New AciColor(256)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Colours a label insert from the first TypeAlt 761 insert that has the same unique ID, found
    ''' on any visible, unfrozen layer.
    ''' </summary>
    Private Sub etiket_ozellik_Kontrol_Old()
        If TypeAlt = 769 Then
            If ActiveMainform1.iscadbrkMenuItem.Chwmj() Then

                If Attributes.ContainsKey(VeriTipleri.AttributeUniqID) Then
                    Dim cizgitip As Object = Attributes(VeriTipleri.AttributeUniqID).DefaultValue
                    Dim item1 As BlockInsert = Nothing
                    For Each ly As Layers In ActiveDoc1.IcerikKutusu1.Katmanlar.Ck
                        If ly.IsVisible And ly.isFrozen = False Then

                            For Each h1 As IntPtr In ly.CollectionEntities
                                Dim gc As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(h1)

                                Dim item As Entity = gc.Target

                                If item.Type = EntityType.Insert Then

                                    If item.TypeAlt = 761 Then
                                        If item.Attributes.ContainsKey(VeriTipleri.AttributeUniqID) Then
                                            Dim cizgitip1 As Object = item.Attributes(VeriTipleri.AttributeUniqID).DefaultValue
                                            If cizgitip = cizgitip1 Then
                                                item1 = item
                                                ' Exit For leaves only the entity loop; the check
                                                ' after that loop stops the layer loop once a match
                                                ' is found.
                                                Exit For
                                            End If

                                        End If

                                    End If
                                End If
                            Next

                        End If
                        If item1 IsNot Nothing Then Exit For

                    Next

                    ' If no matching insert is found, the colour is left unchanged. A match with
                    ' no Attribute1 counts as LabelTypeAlici.
                    If item1 IsNot Nothing Then
                        Dim durum_label As String = VeriTipleri.LabelTypeAlici
                        If item1.Attributes.ContainsKey(VeriTipleri.Attribute1) Then
                            durum_label = item1.Attributes(VeriTipleri.Attribute1).DefaultValue

                        End If

                        ' LabelTypeAlici gives index 7. Any other label type changes the colour
                        ' only for the three Sigorta block names, which get index 30 with
                        ' UseTrueColor.
                        If durum_label = VeriTipleri.LabelTypeAlici Then
                            If Not _Color.Index = 7 Then
                                _Color = New AciColor(7)
                            End If

                        Else
                            Dim isim As String = blok1.Name

                            If isim = VeriTipleri.SigortaYerAltiBlockName OrElse isim = VeriTipleri.SigortaAsmaYivliBlockName OrElse isim = VeriTipleri.SigortaAsmaDugumluBlockName Then
                                If _Color.Index <> 30 Then
                                    _Color = New AciColor(30)
                                    _Color.UseTrueColor = True
                                End If
                            End If

                        End If

                    End If
                End If
            Else
                ' With Chwmj() false, the Sigorta colour rule is applied without any lookup.
                Dim isim As String = blok1.Name

                If isim = VeriTipleri.SigortaYerAltiBlockName OrElse isim = VeriTipleri.SigortaAsmaYivliBlockName OrElse isim = VeriTipleri.SigortaAsmaDugumluBlockName Then
                    If _Color.Index <> 30 Then
                        _Color = New AciColor(30)
                        _Color.UseTrueColor = True
                    End If
                End If

            End If
        End If


    End Sub
End Class
