' Places a named block from the active document at an origin with per-axis scale and a Z rotation,
' and derives its extent and its move preview from the block's child entities. The constructor
' resolves the block by name into blok1; BBoxupdate then measures the children, scales and rotates
' the resulting box, and stores both the rotated corners and their axis-aligned bounds. Move draws
' a transformed preview with OpenGL and leaves Origin unchanged, while MoveEnd applies the offsets
' for good, so a preview alone never relocates the insert.
Imports Tao.OpenGl

Partial Public Class BlockInsert
    Inherits Entity
    Public Origin As Vector
    Public Scale As Vector
    Public Angle As Vector
    Public BlockName As String
    Public fixscale As Double
    Dim gripnovector As Vector
    Dim gripnovector1 As Vector
    Public blok1 As Block

    ''' <summary>
    ''' Four corners of the scaled box after rotation by Angle.Z, still relative to Origin;
    ''' rewritten on each BBoxupdate.
    ''' </summary>
    Public RealBoundingPts(3) As Vector

    Dim fza1 As Boolean
    Dim fza2 As Boolean

    Public ShowLabel As Boolean
    Public clipregionvar As Boolean
    Public direkBilgi As String()

    Public BileskeVec As Vector
    Public AciortayVec As Vector
    Public DirekFlag As DirekOzellikFlag

    Dim extraValue As Object
    Dim extraLong1 As Long
    Dim extraLong2 As Long
    Dim extraCount As Integer
    Dim propertyObject As CustomClass

    Sub New()
    End Sub
    Sub New(ByVal Origin As Vector, ByVal Scale As Vector, ByVal Rotate As Vector, ByVal BlockName1 As String, ByVal ID As Integer, ByVal LayerName As Layers _
                , ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.Type = EntityType.Insert
        Me.Origin = Origin
        Me.Scale = Scale
        Me.Angle = Rotate
        Me.BlockName = BlockName1
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = ActiveDoc1.LineTypeScales
        Me._LineWeight = lineweight1
        Me.ID = ID

        ' If the name is not in the document's block table, blok1 stays Nothing and BBoxupdate and
        ' Move return without doing anything.
        If ActiveDoc1.Blocks.ContainsKey(BlockName) Then
            blok1 = ActiveDoc1.Blocks.Item(BlockName)
        End If
        ' InitEntity is called after every field above is assigned, so it receives the entity with
        ' its layer, colour, line settings and block already set.
        InitEntity(Me)
    End Sub
    Public Sub AddAttribute(ByVal Object1 As AttributeStructureShort)
        Try
            ' The dictionary is created on first use. Attributes with no Name are dropped, and a
            ' repeated name makes Add throw, which the empty Catch swallows, so the first
            ' attribute stored under a name is kept.
            If Me.Attributes Is Nothing Then Me.Attributes = New Dictionary(Of String, AttributeStructureShort)
            If Object1.Name IsNot Nothing Then Me.Attributes.Add(Object1.Name, Object1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes: first the children's extent in block space, scaled; then that box's
    ''' corners rotated, re-bounded and offset by Origin.
    ''' </summary>
    Public Overrides Sub BBoxupdate()

        If blok1 Is Nothing Then Exit Sub
        If blok1.Objects.Count = 0 Then Exit Sub
        Dim TempMinVec As Vector
        Dim TempMaxVec As Vector
        Dim TempWidth As Double
        Dim TempHeight As Double
        TempMinVec = New Vector
        TempMaxVec = New Vector
        TempMinVec.X = 1.0E+11
        TempMinVec.Y = 1.0E+11
        TempMaxVec.X = -1.0E+11
        TempMaxVec.Y = -1.0E+11
        If Not Me.blok1 Is Nothing Then

            ' Each entry is a GCHandle stored as IntPtr; FromIntPtr turns it back into the child
            ' Entity, so the handles must still be allocated when this runs.
            For Each bl21 As IntPtr In blok1.Objects

                Dim handle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(bl21)
                Dim ent As Entity = handle.Target

                ' Children are measured relative to the block's own origin, giving insert-local
                ' coordinates before scaling.
                Dim tmpVec As Vector = New Vector(ent.BOundingBox.X, ent.BOundingBox.Y, 0) - New Vector(Me.blok1.Origin.X, Me.blok1.Origin.Y, 0)
                Dim tempEntityWidth As Single = ent.BOundingBox.Width
                Dim tempEntityHeight As Single = ent.BOundingBox.Height

                With tmpVec
                    If .X < TempMinVec.X Then
                        TempMinVec.X = .X
                    End If

                    If .Y < TempMinVec.Y Then
                        TempMinVec.Y = .Y
                    End If

                    If .X > TempMaxVec.X Then
                        TempMaxVec.X = .X
                    End If

                    If .Y > TempMaxVec.Y Then
                        TempMaxVec.Y = .Y
                    End If
                    ' Both the near corner and the far corner (position plus width or height) are
                    ' tested, so a child with negative width or height still widens the box.
                    If .X + tempEntityWidth < TempMinVec.X Then
                        TempMinVec.X = .X + tempEntityWidth
                    End If

                    If .Y + tempEntityHeight < TempMinVec.Y Then
                        TempMinVec.Y = .Y + tempEntityHeight
                    End If

                    If .X + tempEntityWidth > TempMaxVec.X Then
                        TempMaxVec.X = .X + tempEntityWidth
                    End If

                    If .Y + tempEntityHeight > TempMaxVec.Y Then
                        TempMaxVec.Y = .Y + tempEntityHeight
                    End If
                End With
            Next

            TempWidth = Math.Abs(TempMinVec.X - TempMaxVec.X) * Math.Abs(Scale.X)
            TempHeight = Math.Abs(TempMinVec.Y - TempMaxVec.Y) * Math.Abs(Scale.Y)
            ' An extent under 0.001 becomes 0.01, so a block whose children collapse to one point
            ' still gets a non-zero box.
            If TempWidth < 0.001 Then TempWidth = 0.01
            If TempHeight < 0.001 Then TempHeight = 0.01

            Me.BOundingBox.X = TempMinVec.X * Me.Scale.X
            Me.BOundingBox.Y = TempMinVec.Y * Me.Scale.Y
            Me.BOundingBox.Width = TempWidth
            Me.BOundingBox.Height = TempHeight
            ' Mirroring example: with child extents 0..10 in X and Scale.X = -2, X = 0 * -2 = 0
            ' and width is 20, then X becomes -20 so the box covers -20..0.
            If Scale.X < 0 Then
                Me.BOundingBox.X -= TempWidth
            End If
            If Scale.Y < 0 Then
                Me.BOundingBox.Y -= TempHeight
            End If

            ' Corners are rotated while still relative to Origin; Origin is added only after
            ' re-bounding.
            GetRealBoundingBox(RealBoundingPts(0), RealBoundingPts(1), RealBoundingPts(2), RealBoundingPts(3))

            TempMinVec.X = 1.0E+11
            TempMinVec.Y = 1.0E+11
            TempMaxVec.X = -1.0E+11
            TempMaxVec.Y = -1.0E+11

            ' Axis-aligned bounds of the rotated corners, so the box of a rotated insert encloses
            ' the whole turned rectangle.
            For i1 As Integer = 0 To 3
                If RealBoundingPts(i1).X < TempMinVec.X Then
                    TempMinVec.X = RealBoundingPts(i1).X
                End If

                If RealBoundingPts(i1).Y < TempMinVec.Y Then
                    TempMinVec.Y = RealBoundingPts(i1).Y
                End If

                If RealBoundingPts(i1).X > TempMaxVec.X Then
                    TempMaxVec.X = RealBoundingPts(i1).X
                End If

                If RealBoundingPts(i1).Y > TempMaxVec.Y Then
                    TempMaxVec.Y = RealBoundingPts(i1).Y
                End If
            Next


            TempWidth = Math.Abs(TempMinVec.X - TempMaxVec.X)
            TempHeight = Math.Abs(TempMinVec.Y - TempMaxVec.Y)
            If TempWidth < 0.001 Then TempWidth = 0.01
            If TempHeight < 0.001 Then TempHeight = 0.01

            If Me.Type = 502 Then
                TempWidth += 10
                TempHeight += 10
            End If
            ' Adding Origin last moves the box from insert-local into drawing coordinates.
            Me.BOundingBox.X = TempMinVec.X + Origin.X
            Me.BOundingBox.Y = TempMinVec.Y + Origin.Y
            Me.BOundingBox.Width = TempWidth
            Me.BOundingBox.Height = TempHeight
            If Me.TypeAlt = EntityType.EntUserDefTable Then
                Me.BOundingBox.Width = TempWidth
                Me.BOundingBox.Height = TempHeight

            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Reads the current BOundingBox, so it must run while that box still holds the scaled local
    ''' extent, as BBoxupdate arranges. Angle.Z is in degrees and converted to radians; each corner
    ''' is turned about the Z axis vector (0,0,1).
    ''' </summary>
    Sub GetRealBoundingBox(ByRef Pt1 As Vector, ByRef Pt2 As Vector, ByRef Pt3 As Vector, ByRef Pt4 As Vector)
        Dim tmpOrg As New Vector(0, 0, 0)
        Dim tmpVec1 As New Vector(0, 0, 1)
        Dim tempPt1 As New Vector(BOundingBox.X, BOundingBox.Y, 0)
        Dim tempPt2 As New Vector(BOundingBox.X + BOundingBox.Width, BOundingBox.Y, 0)
        Dim tempPt3 As New Vector(BOundingBox.X + BOundingBox.Width, BOundingBox.Y + BOundingBox.Height, 0)
        Dim tempPt4 As New Vector(BOundingBox.X, BOundingBox.Y + BOundingBox.Height, 0)
        Dim xerr As Double = Angle.z * Math.PI / 180
        Pt1 = RotateVectorAxis(tempPt1, tmpVec1, xerr)
        Pt2 = RotateVectorAxis(tempPt2, tmpVec1, xerr)
        Pt3 = RotateVectorAxis(tempPt3, tmpVec1, xerr)
        Pt4 = RotateVectorAxis(tempPt4, tmpVec1, xerr)
    End Sub

    ''' <summary>
    ''' Preview only; returns at once when no block was resolved or when clipregionvar is set.
    ''' </summary>
    Public Overrides Sub Move(dx As Double, dy As Double, dz As Double)
        If blok1 Is Nothing Then Exit Sub
        If clipregionvar = True Then Exit Sub
        Dim tempOrigin As Vector = New Vector(Origin.X, Origin.Y, Origin.Z)

        Origin.X = Origin.X + dx
        Origin.Y = Origin.Y + dy
        Origin.Z = Origin.Z + dz

        ' With translate, then rotate, then scale on the matrix stack, the block's geometry is
        ' scaled first, then rotated by Angle.Z degrees, then placed at the shifted origin.
        Gl.glPushMatrix()
        Gl.glTranslated(Origin.X, Origin.Y, Origin.Z)

        If Angle.Z <> 0 Then
            Gl.glRotated(Angle.Z, 0, 0, 1)
        End If

        ' Fixed-scale blocks ignore Scale and use FixsHeight divided by the active view's zoom
        ' ratio; for example FixsHeight 2 at ratio 4 scales by 0.5.
        If blok1.Fixscale Then
            Dim tempFixsHeight As Double = blok1.FixsHeight
            Gl.glScalef((tempFixsHeight / ActiveDoc1.ActiveView.ZoomSystem.Ratio), (tempFixsHeight / ActiveDoc1.ActiveView.ZoomSystem.Ratio), 1)
        Else
            If Not blok1.Name.Contains("") Then
                Gl.glScalef(Scale.Y, Scale.Y, 1)
            Else
                Gl.glScalef(Scale.X, Scale.Y, 1)
            End If
        End If

        ' The Finally keeps glPushMatrix above paired with glPopMatrix even if drawalt throws.
        Try
            drawalt()
        Finally
            Gl.glPopMatrix()

            ' Origin is shifted only while the preview is drawn and is restored here, also when
            ' drawalt fails, so the entity does not move until MoveEnd commits the same offsets.
            Origin = tempOrigin
        End Try

    End Sub

    ''' <summary>
    ''' Only grip number 1 has a point, a red 5-pixel dot at Origin's X and Y; any other number
    ''' produces an empty point batch.
    ''' </summary>
    Public Sub gripDraw(ByVal gripno As Integer)
        Gl.glColor3f(1, 0, 0)

        Gl.glPointSize(5)
        Gl.glBegin(Gl.GL_POINTS)
        Select Case gripno
            Case 1
                Gl.glVertex3f(Origin.X, Origin.Y, 0)
        End Select
        Gl.glEnd()
    End Sub


    Public Overrides Function GetList() As String
        Return ""
    End Function

    ''' <summary>
    ''' Commits the offset that Move only previewed; unlike Move it does not check blok1 or
    ''' clipregionvar.
    ''' </summary>
    Public Overrides Sub MoveEnd(dx As Double, dy As Double, dz As Double)
        Origin.X += dx
        Origin.Y += dy
        Origin.Z += dz
    End Sub

End Class
