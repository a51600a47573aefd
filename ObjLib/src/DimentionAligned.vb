' An aligned linear dimension entity. It takes two reference points and a text point, derives
' extension lines, dimension-line halves, arrow positions and a label from them, then draws the
' result with OpenGL or prints it through GDI+. DimDataUpdate turns firstreferencepoint,
' secondreferencepoint, midTextPoint and the MyDimStyle settings into every derived point and
' fills TextObj. regen runs DimDataUpdate and recompiles the display list named by ID through
' drawalt; Draw replays that list or calls drawalt directly. Most edit methods and property
' setters change the stored points and then rebuild, while MoveEnd shifts stored and extension
' points in place. MyDimStyle must be assigned before DimDataUpdate, drawalt or Print run, because
' nearly every step reads it.
Imports DotNetCoords
Imports System.Drawing
Imports Tao.OpenGl
Imports System.Math
''' <summary>
''' Only the reference points, midTextPoint, definitionPoint, userText and MyDimStyle carry state
''' between updates. The other geometry fields are overwritten on every DimDataUpdate call.
''' </summary>
Public Class DimentionAligned : Inherits Entity
    Public ColorCurrent As Vector
    ''' <summary>
    ''' offset is the distance, as returned by norm2, from the midpoint of the two reference points
    ''' to midTextPoint. MoveGrip reads the value left by the last DimDataUpdate.
    ''' </summary>
    Public offset As Double, Rotation As Double
    ''' <summary>
    ''' definitionPoint is moved, scaled, rotated and mirrored with the other stored points, but
    ''' DimDataUpdate does not read it.
    ''' </summary>
    Public definitionPoint As Vector
    Public firstreferencepoint As Vector
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' midTextPoint decides both how far out the dimension line sits and on which side, and the
    ''' text is placed around it. It always ends up as the midpoint of DimP1 and DimP2.
    ''' </summary>
    Public midTextPoint As Vector
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    ''' <summary>
    ''' When userText equals the single marker character also used in DimDataUpdate and GetList, the
    ''' label is measured; any other value is shown as it stands.
    ''' </summary>
    Public userText As String
    Public DimText As String
    ''' <summary>
    ''' DimTextsize is measured while the text is still unrotated, so its width is the text's length
    ''' along the text's own direction.
    ''' </summary>
    Public DimTextsize As SizeF
    Public TextAngle As Double
    Public TextObj As New TextObj
    ''' <summary>
    ''' DimVector is the unit vector from the first reference point toward the second.
    ''' </summary>
    Public DimVector As Vector
    ''' <summary>
    ''' YonVec1 is the unit direction from the reference midpoint toward midTextPoint. DimDataUpdate
    ''' flips it when it points downward.
    ''' </summary>
    Public YonVec1 As Vector, YonVec2 As Vector
    ''' <summary>
    ''' UzantiPt1 and UzantiPt2 are where the dimension line meets each extension line. The Bas
    ''' points are where the extension lines start and the Son points are where they end.
    ''' </summary>
    Public UzantiPt1 As Vector, UzantiPt2 As Vector
    Public UzantiBasPt1 As Vector, UzantiBasPt2 As Vector
    Public UzantiSonPt1 As Vector, UzantiSonPt2 As Vector
    ''' <summary>
    ''' DimP1 and DimP2 are the arrow positions. Dimp1_text and Dimp2_text are the inner ends of the
    ''' two dimension-line halves, and they may leave a gap for the text.
    ''' </summary>
    Public DimP1 As Vector, Dimp1_text As Vector, DimP2 As Vector, Dimp2_text As Vector
    ''' <summary>
    ''' DimAngle is the angle of DimVector from the X axis, as GetAngle returns it. It is passed to
    ''' glRotatef, which takes degrees.
    ''' </summary>
    Public DimAngle As Double, Angular1 As Double, angular2 As Double
    Dim cfw As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer
    ''' <summary>
    ''' Leaves every field at its default. A caller must set the points, _Color, _Layer and
    ''' MyDimStyle before regen or drawing.
    ''' </summary>
    Sub New()
    End Sub


    '' <summary>
    '' Standart Dimention Noktalarının Update işlemleri
    '' </summary>
    '' <remarks></remarks>
    Public Sub New(ByVal FirstRefPt As Vector, ByVal SecondRefPt As Vector, ByVal Tp As Integer, ByVal midtextPoint1 As Vector, ByVal RotatedAngle As Double, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        ' This constructor does not assign MyDimStyle, so it must be set before the first regen or
        ' DimDataUpdate.
        Me.Type = EntityType.DimentionAligned
        Me.ID = ID
        Me._Layer = LayerName

        Me._Color = colors
        ' A missing colour becomes index 256, which drawalt and Print resolve through the
        ' dimension style or the layer.
        If Me._Color Is Nothing Then
            Me._Color = New AciColor(256)
        End If
        Me.Rotation = RotatedAngle
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1.0
        Me._LineWeight = lineweight1
        Me.firstreferencepoint = FirstRefPt
        Me.secondreferencepoint = SecondRefPt

        Me.dimensionType = DimensionType.Aligned
        Me.midTextPoint = midtextPoint1
        ' Every instance passes itself to InitEntity, after all the fields above are set.
        InitEntity(Me)
    End Sub

    Public Sub DimDataUpdate()
        '' <summary>
        '' DIMALIGNED nesnesinin aralarındaki ilişkileri kuran update fonksiyonu
        '' </summary>
        '' <remarks></remarks>
        offset = (midTextPoint - (secondreferencepoint + (firstreferencepoint)) / 2).norm2

        Me.DimVector = (Me.secondreferencepoint - Me.firstreferencepoint).norm
        Me.YonVec1 = (Me.midTextPoint - (Me.secondreferencepoint + Me.firstreferencepoint) / 2).norm
        ' In the example DimVector is (1,0,0), so DimAngle is zero.
        Me.DimAngle = GetAngle(New Vector(1, 0, 0), Me.DimVector)
        ' Extension lines follow YonVec1 rather than the perpendicular, so the dimension line
        ' stays parallel to the reference segment. With midTextPoint (8,3) in the example, offset
        ' is √18, YonVec1 is (3,3)/√18, and the UzantiPt points become (3,3) and (13,3).
        Me.UzantiPt2 = Me.secondreferencepoint + Me.YonVec1 * offset
        Me.UzantiPt1 = Me.firstreferencepoint + Me.YonVec1 * offset
        DimP1 = Me.UzantiPt1
        DimP2 = Me.UzantiPt2
        ' Both text-gap ends start at the dimension line's midpoint, which equals midTextPoint. In
        ' the DIMTAD=1, DIMTIH=1 branch they are never moved, so the two halves meet with no gap.
        Dimp1_text = (DimP1 + DimP2) / 2
        Dimp2_text = (DimP1 + DimP2) / 2
        Dim Yön As Integer = 1
        ' Yön reverses both the extension-line gap and the extension beyond the line when offset
        ' is negative; otherwise both follow YonVec1.
        If Me.offset < 0 Then
            Yön = -1
        End If

        ' The extension line starts ExtLineOffset·DimScaleOverall past the reference point toward
        ' the dimension line. With offset 0.5 and scale 1 in the first example, UzantiBasPt1 is
        ' (0,0.5).
        Me.UzantiBasPt1 = Me.firstreferencepoint + Me.YonVec1 * Yön * Me.MyDimStyle.ExtLineOffset * Me.MyDimStyle.DimScaleOverall
        ' The extension line runs ExtLineExtend·DimScaleOverall beyond the dimension line. With
        ' 1.0 in the example, UzantiSonPt1 is (0,4).
        Me.UzantiSonPt1 = Me.UzantiPt1 + (Me.YonVec1 * Yön * Me.MyDimStyle.ExtLineExtend * Me.MyDimStyle.DimScaleOverall)

        Me.UzantiBasPt2 = Me.secondreferencepoint + Me.YonVec1 * Yön * Me.MyDimStyle.ExtLineOffset * Me.MyDimStyle.DimScaleOverall
        Me.UzantiSonPt2 = Me.UzantiPt2 + (Me.YonVec1 * Yön * Me.MyDimStyle.ExtLineExtend * Me.MyDimStyle.DimScaleOverall)

        If Me.userText = ChrW(60) Then
            ' The measured length is scaled by DimScaleLinear and rounded to LengthPrecision
            ' decimals. A distance of 10 with scale 2 and precision 2 gives 20. The Double result
            ' is stored as a string.
            Me.DimText = Round(Distance(Me.firstreferencepoint, Me.secondreferencepoint) * Me.MyDimStyle.DimScaleLinear, Me.MyDimStyle.LengthPrecision)

            ' In dynamic-coordinate mode the label is replaced by a grid distance. Each reference
            ' point is converted with the GeoSettings factors and origin into a LatLng, with the
            ' north value passed first. Both are projected with DotNetCoords ToUtmRef, and the
            ' planar distance between eastings and northings is used. DimScaleLinear does not
            ' apply in this branch.
            If Class1.ActiveDoc1.Workspace.View.Dynamic_Coordinates_Doc = True Then
                Dim EastA As Double = ((Me.firstreferencepoint.X / Class1.ActiveMainform1.GeoSettings.EFCT) + Class1.ActiveMainform1.GeoSettings.Origin.X) / 100000000
                Dim NorthA As Double = ((Me.firstreferencepoint.Y / Class1.ActiveMainform1.GeoSettings.EFCTY) + Class1.ActiveMainform1.GeoSettings.Origin.Y) / 100000000
                Dim referencePoint1 As New LatLng(NorthA, EastA, 0)
                Dim EastB As Double = ((Me.secondreferencepoint.X / Class1.ActiveMainform1.GeoSettings.EFCT) + Class1.ActiveMainform1.GeoSettings.Origin.X) / 100000000
                Dim NorthB As Double = ((Me.secondreferencepoint.Y / Class1.ActiveMainform1.GeoSettings.EFCTY) + Class1.ActiveMainform1.GeoSettings.Origin.Y) / 100000000
                Dim referencePoint2 As New LatLng(NorthB, EastB, 0)
                Dim firstPoint = New Vector(referencePoint1.ToUtmRef.Easting, referencePoint1.ToUtmRef.Northing, 0)
                Dim secondPoint = New Vector(referencePoint2.ToUtmRef.Easting, referencePoint2.ToUtmRef.Northing, 0)
                Me.DimText = Math.Round((secondPoint - firstPoint).Lenght, Me.MyDimStyle.LengthPrecision)
            End If
            ' The measured number is wrapped between two copies of the marker character, with the
            ' style's prefix and suffix outside them.
            Me.TextObj.textStr = Me.MyDimStyle.prefix & ChrW(60) & Me.DimText & ChrW(60) & Me.MyDimStyle.suffix
        Else
            ' Any other override, including an empty one, replaces the measured text and skips
            ' measurement entirely.
            Me.TextObj.textStr = Me.userText
        End If
        Dim normal As New Vector
        ' The cross product of YonVec1 with the Z axis lies in the drawing plane at right angles
        ' to YonVec1. For YonVec1 (0,1,0) it is (1,0,0), so TextAngle is zero.
        normal = Me.YonVec1.crossProduct(Me.YonVec1, New Vector(0, 0, 1))
        Me.TextAngle = GetAngle(New Vector(1, 0, 0), normal)

        ' A zero font size on the text style falls back to the dimension style's TextHeight. The
        ' size is then multiplied by DimScaleOverall.
        Dim power As Double = Me.MyDimStyle.TextStyle.FontSize
        If power = 0.0 Then power = Me.MyDimStyle.TextHeight
        Me.TextObj.FontSize = power * Me.MyDimStyle.DimScaleOverall
        Me.TextObj.TextStyle = Me.MyDimStyle.TextStyle
        Me.TextObj._Layer = Me._Layer
        Me.TextObj._Color = New AciColor(256)
        ' Angle and origin are zeroed before BBoxupdate so that the measured box is the text's own
        ' unrotated width and height.
        Me.TextObj.Angle.Z = 0.0

        Me.TextObj.Points(1) = New Vector(0, 0, 0)

        Me.TextObj.BBoxupdate()

        DimTextsize = New SizeF(Me.TextObj.BOundingBox.Width, Me.TextObj.BOundingBox.Height)
        Me.TextObj.Angle.Z = Me.TextAngle
        ' If YonVec1 points below the X axis, the text turns another 180 degrees and both
        ' direction vectors are reversed. This keeps the label reading upright and keeps the
        ' offsets on the upper side.
        If Me.YonVec1.Y < 0 Then
            Me.TextAngle += 180
            normal *= -1
            Me.YonVec1 *= -1
        End If

        ' DIMTIH 0 keeps the text horizontal and 1 aligns it to TextAngle. Any other value keeps
        ' the angle that was set before the flip above.
        Select Case Me.MyDimStyle.DIMTIH
            Case 0
                Me.TextObj.Angle.Z = 0
            Case 1
                Me.TextObj.Angle.Z = Me.TextAngle
        End Select
        Me.TextObj.BBoxupdate()
        ' Text above the line: the origin moves TextOffset·DimScaleOverall out along YonVec1 and
        ' half the text width back along normal, so the label is centred over midTextPoint.
        If Me.MyDimStyle.DIMTAD = 1 And Me.MyDimStyle.DIMTIH = 1 Then


            Me.TextObj.Origin = Me.midTextPoint + Me.YonVec1 * (Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall) - normal * Me.DimTextsize.Width / 2


        ElseIf Me.MyDimStyle.DIMTIH = 1 Then
            ' Aligned text on the line: the origin is centred on midTextPoint, half a font size
            ' down along YonVec1. The line gets a gap of width/2 + TextOffset on each side; a
            ' width of 4 and an offset of 0.5 put each gap end 2.5 from midTextPoint.
            Me.TextObj.Origin = Me.midTextPoint - normal * Me.DimTextsize.Width / 2 - Me.YonVec1 * Me.TextObj.FontSize / 2
            Me.Dimp1_text = Me.midTextPoint - Me.DimVector * ((Me.DimTextsize.Width / 2) + Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall)
            Me.Dimp2_text = Me.midTextPoint + Me.DimVector * ((Me.DimTextsize.Width / 2) + Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall)
        Else
            ' Horizontal text: normal is replaced by the X axis and the origin is centred using
            ' the measured height. The gap is still cut along DimVector.
            normal = New Vector(1, 0, 0)
            Me.TextObj.Origin = Me.midTextPoint - normal * Me.DimTextsize.Width / 2 - Me.DimTextsize.Height / 2 * New Vector(0, 1, 0)
            Me.Dimp1_text = Me.midTextPoint - Me.DimVector * ((Me.DimTextsize.Width / 2) + Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall)
            Me.Dimp2_text = Me.midTextPoint + Me.DimVector * ((Me.DimTextsize.Width / 2) + Me.MyDimStyle.TextOffset * Me.MyDimStyle.DimScaleOverall)

        End If


        ' Rebuilds the text object so that it takes up the new string, size, angle and origin.
        Me.TextObj.regen()
    End Sub


    '' <summary>
    '' Dimention bounding box noktalarının update edildiği yer
    '' </summary>
    '' <remarks></remarks>
    Public Overrides Sub BBoxupdate()
        ' Builds an axis-aligned box over the stored points and the extension-line ends. The
        ' text's own extent counts only through midTextPoint, and the derived points are those
        ' left by the last DimDataUpdate.
        Dim BBoxmax As Vector = Nothing
        Dim BBoxMin As Vector = Nothing

        ' Min starts high and max starts low, so the first point compared replaces both.
        BBoxMin.X = 100000000000
        BBoxMin.Y = 100000000000
        BBoxmax.X = -100000000000
        BBoxmax.Y = -100000000000
        If Me.firstreferencepoint.X < BBoxMin.X Then BBoxMin.X = Me.firstreferencepoint.X
        If Me.firstreferencepoint.Y < BBoxMin.Y Then BBoxMin.Y = Me.firstreferencepoint.Y
        If Me.secondreferencepoint.X < BBoxMin.X Then BBoxMin.X = Me.secondreferencepoint.X
        If Me.secondreferencepoint.Y < BBoxMin.Y Then BBoxMin.Y = Me.secondreferencepoint.Y
        If Me.midTextPoint.X < BBoxMin.X Then BBoxMin.X = Me.midTextPoint.X
        If Me.midTextPoint.Y < BBoxMin.Y Then BBoxMin.Y = Me.midTextPoint.Y
        If Me.UzantiBasPt1.X < BBoxMin.X Then BBoxMin.X = Me.UzantiBasPt1.X
        If Me.UzantiBasPt1.Y < BBoxMin.Y Then BBoxMin.Y = Me.UzantiBasPt1.Y
        If Me.UzantiSonPt1.X < BBoxMin.X Then BBoxMin.X = Me.UzantiSonPt1.X
        If Me.UzantiSonPt1.Y < BBoxMin.Y Then BBoxMin.Y = Me.UzantiSonPt1.Y
        If Me.UzantiBasPt2.X < BBoxMin.X Then BBoxMin.X = Me.UzantiBasPt2.X
        If Me.UzantiBasPt2.Y < BBoxMin.Y Then BBoxMin.Y = Me.UzantiBasPt2.Y
        If Me.UzantiSonPt2.X < BBoxMin.X Then BBoxMin.X = Me.UzantiSonPt2.X
        If Me.UzantiSonPt2.Y < BBoxMin.Y Then BBoxMin.Y = Me.UzantiSonPt2.Y


        If Me.firstreferencepoint.X > BBoxmax.X Then BBoxmax.X = Me.firstreferencepoint.X
        If Me.firstreferencepoint.Y > BBoxmax.Y Then BBoxmax.Y = Me.firstreferencepoint.Y
        If Me.secondreferencepoint.X > BBoxmax.X Then BBoxmax.X = Me.secondreferencepoint.X
        If Me.secondreferencepoint.Y > BBoxmax.Y Then BBoxmax.Y = Me.secondreferencepoint.Y
        If Me.midTextPoint.X > BBoxmax.X Then BBoxmax.X = Me.midTextPoint.X
        If Me.midTextPoint.Y > BBoxmax.Y Then BBoxmax.Y = Me.midTextPoint.Y
        If Me.UzantiBasPt1.X > BBoxmax.X Then BBoxmax.X = Me.UzantiBasPt1.X
        If Me.UzantiBasPt1.Y > BBoxmax.Y Then BBoxmax.Y = Me.UzantiBasPt1.Y
        If Me.UzantiSonPt1.X > BBoxmax.X Then BBoxmax.X = Me.UzantiSonPt1.X
        If Me.UzantiSonPt1.Y > BBoxmax.Y Then BBoxmax.Y = Me.UzantiSonPt1.Y
        If Me.UzantiBasPt2.X > BBoxmax.X Then BBoxmax.X = Me.UzantiBasPt2.X
        If Me.UzantiBasPt2.Y > BBoxmax.Y Then BBoxmax.Y = Me.UzantiBasPt2.Y
        If Me.UzantiSonPt2.X > BBoxmax.X Then BBoxmax.X = Me.UzantiSonPt2.X
        If Me.UzantiSonPt2.Y > BBoxmax.Y Then BBoxmax.Y = Me.UzantiSonPt2.Y


        Dim BBX As Double = Math.Abs(BBoxMin.X - BBoxmax.X)
        Dim BBY As Double = Math.Abs(BBoxMin.Y - BBoxmax.Y)
        ' A span under 0.001 becomes 0.01, so a vertical or horizontal dimension still gets a box
        ' with nonzero width and height.
        If BBX < 0.001 Then BBX = 0.01
        If BBY < 0.001 Then BBY = 0.01
        Me.BOundingBox.X = BBoxMin.X
        Me.BOundingBox.Y = BBoxMin.Y
        Me.BOundingBox.Width = BBX
        Me.BOundingBox.Height = BBY
    End Sub


    '' <summary>
    '' Dimention nesnesinin Ekranda görüntülenmesi için Call List'e yapıştırılıp Call list üzerinden çağırıyo
    '' </summary>
    '' <remarks></remarks>
    Public Overrides Sub Draw()
        ' For an Integer, comparing with Nothing means comparing with zero. A nonzero ID replays
        ' the compiled list; otherwise the geometry is drawn immediately.
        If Me.ID <> Nothing And Class1.ColorDrawing = False Then   ' Renkli çizim modunda console'dan yapılan çizimler istenmediği için
            ' display list'in renkli çizime dahil edilmiyor

            Gl.glCallList(Me.ID)

        Else
            drawalt()

        End If

    End Sub

    '' <summary>
    '' Seçilen Objenin Renk/ Attribute değişikliğine uğrayıp düzenlenen görüntüsünün
    '' yapıldığı yer.
    '' </summary>
    '' <remarks></remarks>
    Public Overrides Sub regen()

        If Me.MyLineType Is Nothing Then
            ' A missing line type takes the first entry of EntColorLineType. The layer is also
            ' replaced by whatever the layer manager returns for an empty name.
            Me.MyLineType = Class1.ActiveDoc1.EntColorLineType(1)
            Me._Layer = Class1.ActiveDoc1.Document.LineLayerManager.LayerExistControlReturnLayer("")

        End If

        ' Derived geometry is recomputed first so that the compiled list reflects the current
        ' points and style.
        DimDataUpdate()


        ' With ID zero no list is compiled; the geometry is still refreshed and Draw falls back to
        ' drawalt.
        If Me.ID <> Nothing Then
            Gl.glDeleteLists(Me.ID, 1)                           'Aynı isimli Call list var, eskisini siliyoruz
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)                 'ID li calllist için yeni liste yapılıyor

            ' Under GL_COMPILE, drawalt's calls are recorded rather than run, and the colours and
            ' widths chosen at that moment are stored in the list. A later colour change therefore
            ' needs another regen.
            drawalt()

            Gl.glEndList()

        End If
    End Sub

    '' <summary>
    '' Altercolor Deyimi basit bir biçimde anlaşılması istenirse
    '' Dimention  Entity'lerine , Pick edilen Nesenin birden fazla renk içermesi ve bunların
    '' görüntülenmesi için gerekli olan yapıları çizmeye yarar
    '' </summary>
    '' <remarks></remarks>
    Public Overrides Sub drawalt()

        ' Outside ColorDrawing mode, colour comes from the entity unless its index is 256. At 256,
        ' ExtLineColor is used unless it is 0 or 256, in which case the layer colour is used. In
        ' ColorDrawing mode the current GL colour and width are left as the caller set them.
        If Not Class1.ColorDrawing Then
            If Me._Color Is Nothing Then Me._Color = New AciColor(256)
            If Me._Color.Index <> 256 Then
                Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
            Else
                Select Case Me.MyDimStyle.ExtLineColor.Index
                    Case 0, 256

                        Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(Me.MyDimStyle.ExtLineColor.gl_r, Me.MyDimStyle.ExtLineColor.gl_g, Me.MyDimStyle.ExtLineColor.gl_b)
                End Select

            End If

            ' Widths are applied only when line weights are shown. Style lineweights -1 and -2
            ' defer to the layer's Kalinlik.
            If Class1.ActiveDoc1.DrawLineWeights = True Then
                Select Case Me.MyDimStyle.ExtLineLineweight
                    Case -2, -1
                        Gl.glLineWidth(Me._Layer.Kalinlik)
                    Case Else
                        Gl.glLineWidth(Me.MyDimStyle._ExtLineKalinlik)
                End Select

            End If

        End If


        ' The two reference points are drawn as single points at z = 0.
        Gl.glPointSize(1.0)

        Gl.glBegin(Gl.GL_POINTS)

        Gl.glVertex3f(Me.firstreferencepoint.X, Me.firstreferencepoint.Y, 0)
        Gl.glVertex3f(Me.secondreferencepoint.X, Me.secondreferencepoint.Y, 0)

        Gl.glEnd()

        Gl.glBegin(Gl.GL_LINES)

        ' Each extension line runs from its Bas point to its Son point, leaving the gap at the
        ' reference point.
        Gl.glVertex3f(Me.UzantiBasPt1.X, Me.UzantiBasPt1.Y, 0)
        Gl.glVertex3f(Me.UzantiSonPt1.X, Me.UzantiSonPt1.Y, 0)
        Gl.glVertex3f(Me.UzantiBasPt2.X, Me.UzantiBasPt2.Y, 0)
        Gl.glVertex3f(Me.UzantiSonPt2.X, Me.UzantiSonPt2.Y, 0)

        Gl.glEnd()

        ' Same resolution as for the extension lines, but it uses DimLineColor and
        ' DimLineLineweight.
        If Not Class1.ColorDrawing Then
            If Me._Color.Index <> 256 Then
                Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
            Else
                Select Case Me.MyDimStyle.DimLineColor.Index

                    Case 0, 256
                        Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(Me.MyDimStyle.DimLineColor.gl_r, Me.MyDimStyle.DimLineColor.gl_g, Me.MyDimStyle.DimLineColor.gl_b)
                End Select

            End If
            If Class1.ActiveDoc1.DrawLineWeights = True Then
                Select Case Me.MyDimStyle.DimLineLineweight
                    Case -2, -1
                        Gl.glLineWidth(Me._Layer.Kalinlik)
                    Case Else
                        Gl.glLineWidth(Me.MyDimStyle._DimLineKalinlik)
                End Select

            End If


        End If

        ' Each half runs from its arrow point to its inner text-gap end. Where there is no gap,
        ' both halves meet at midTextPoint.
        Gl.glBegin(Gl.GL_LINES)
        Gl.glVertex3f(Me.DimP1.X, Me.DimP1.Y, Me.DimP1.Z)
        Gl.glVertex3f(Me.Dimp1_text.X, Me.Dimp1_text.Y, 0)

        Gl.glVertex3f(Me.DimP2.X, Me.DimP2.Y, Me.DimP2.Z)
        Gl.glVertex3f(Me.Dimp2_text.X, Me.Dimp2_text.Y, 0)
        Gl.glEnd()

        ' Arrows are drawn only when ArrowSize·DimScaleOverall·ViewScale.X exceeds 0.5. For
        ' example, 0.18·1·2 = 0.36 skips them.
        If MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * Class1.ActiveDoc1.Document.View.ViewScale.X > 0.5 Then

            Gl.glPushMatrix()

            Gl.glTranslatef(Me.DimP1.X, Me.DimP1.Y, Me.DimP1.Z)
            ' Arrow one is turned 180 degrees from DimAngle so that it faces arrow two. Both
            ' arrows are scaled by kordinat, so the arrow block is drawn at unit size.
            Gl.glRotatef(Me.DimAngle + 180, 0, 0, 1)

            Dim kordinat As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
            Gl.glScalef(kordinat, kordinat, kordinat)
            ' The flag is raised only around the arrow call and then cleared again. When
            ' ColorDrawing is already on, neither arrow is drawn.
            If Not Class1.ColorDrawing Then
                Class1.ColorDrawing = True
                MyDimStyle.DimArrow1.drawalt(0)
                Class1.ColorDrawing = False
            End If
            Gl.glPopMatrix()

            Gl.glPushMatrix()

            Gl.glTranslatef(Me.DimP2.X, Me.DimP2.Y, Me.DimP2.Z)
            Gl.glRotatef(Me.DimAngle, 0, 0, 1)

            Gl.glScalef(kordinat, kordinat, kordinat)
            If Not Class1.ColorDrawing Then
                Class1.ColorDrawing = True
                MyDimStyle.DimArrow2.drawalt(0)
                Class1.ColorDrawing = False
            End If
            Gl.glPopMatrix()
        End If

        ' The text uses the same size threshold as the arrows. Its colour is the entity colour, or
        ' the layer colour overridden by TextColor whenever TextColor's index is not 256.
        If MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * Class1.ActiveDoc1.Document.View.ViewScale.X > 0.5 Then
            If Not Class1.ColorDrawing Then
                If Me._Color.Index <> 256 Then
                    Gl.glColor3f(Me._Color.gl_r, Me._Color.gl_g, Me._Color.gl_b)
                Else
                    Gl.glColor3f(Me._Layer.color.gl_r, Me._Layer.color.gl_g, Me._Layer.color.gl_b)
                    If Me.MyDimStyle.TextColor.Index <> 256 Then
                        Gl.glColor3f(Me.MyDimStyle.TextColor.gl_r, Me.MyDimStyle.TextColor.gl_g, Me.MyDimStyle.TextColor.gl_b)
                    End If
                End If
            End If
            ' In ColorDrawing mode the text is drawn as an outline. Outline is cleared afterward
            ' in every case.
            If Class1.ColorDrawing Then
                Me.TextObj.Outline = True
            End If
            Me.TextObj.drawalt()
            Me.TextObj.Outline = False
        End If
        ' Line smoothing is switched off after each draw, and this affects GL state for whatever
        ' is drawn next.
        Gl.glDisable(Gl.GL_LINE_SMOOTH)

    End Sub

    '' <summary>
    '' Dimention Nesnesinin Delta offset değerleriyle Move edilmesi için gerekli olan yerlerdir
    '' <remarks></remarks>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        ' Draws a translated preview without changing any stored point. MoveGrip calls it with
        ' zero deltas to redraw in place.
        Gl.glPushMatrix()


        Gl.glTranslated(dx, dy, dz)

        If Not Class1.ColorDrawing Then
            Me.drawalt()
        Else
            Me.drawalt() 'Aktif olmayan renkli çizimde diğer katmandaki nesneleri çiziyor
        End If


        Gl.glPopMatrix()
    End Sub
    Public Overrides Function GetList() As String
        ' Returns the same one-character marker that DimDataUpdate compares userText against.
        Return ChrW(60)
    End Function

    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        ' Commits a translation to the stored points and extension-line ends. UzantiPt, the DimP
        ' points and TextObj keep their old positions until the next DimDataUpdate. For example,
        ' dx = 2 moves first (0,0) to (2,0).
        Dim m1 As New Vector(dx, dy, dz)
        Me.definitionPoint += m1
        Me.firstreferencepoint += m1
        Me.secondreferencepoint += m1
        Me.midTextPoint += m1
        Me.UzantiBasPt1 += m1
        Me.UzantiBasPt2 += m1
        Me.UzantiSonPt1 += m1
        Me.UzantiSonPt2 += m1
    End Sub

    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Dim vec1 As New Vector()
        ' Yon1 is perpendicular to the reference segment. For (0,0)-(10,0) it is (0,-1,0), so the
        ' Sag point is (5,-3) and the Sol point is (5,3) when offset is 3.
        vec1 = (Me.secondreferencepoint - Me.firstreferencepoint).norm
        Dim Yon1 As New Vector()
        Yon1 = Yon1.crossProduct(vec1, New Vector(0, 0, 1)).norm
        Dim uzantiSagPt As Vector = (Me.secondreferencepoint + Me.firstreferencepoint) / 2 + Yon1 * offset
        Dim uzantiSolPt As Vector = (Me.secondreferencepoint + Me.firstreferencepoint) / 2 - Yon1 * offset
        Dim Normal As Integer = 1
        ' Normal records which side the text is on. With midTextPoint (5,3) the Sol point is
        ' nearer, so Normal is -1, and grips 1 and 2 later add (0,3) to the midpoint, keeping the
        ' text on its side.
        If (uzantiSolPt - Me.midTextPoint).norm2 < (uzantiSagPt - Me.midTextPoint).norm2 Then
            Normal = -1
        End If
        Dim chk As Boolean
        Select Case GripNo
            ' Grips 1 and 2 move one reference point to rawcoord. The text is then re-centred on
            ' the new perpendicular at the stored offset.
            Case 1
                Me.firstreferencepoint = rawcoord

                vec1 = (Me.secondreferencepoint - Me.firstreferencepoint).norm
                Yon1 = Yon1.crossProduct(vec1, New Vector(0, 0, 1)).norm
                Me.midTextPoint = (Me.secondreferencepoint + Me.firstreferencepoint) / 2 + Normal * Yon1 * offset

            Case 2
                Me.secondreferencepoint = rawcoord
                vec1 = (Me.secondreferencepoint - Me.firstreferencepoint).norm
                Yon1 = Yon1.crossProduct(vec1, New Vector(0, 0, 1)).norm
                Me.midTextPoint = (Me.secondreferencepoint + Me.firstreferencepoint) / 2 + Normal * Yon1 * offset
            ' Grip 3 drops rawcoord onto the reference line along Yon1, using a 200-unit crossing
            ' line. Dragging to (8,5) over (0,0)-(10,0) gives chkpt (8,0), offset 5 and
            ' midTextPoint (5,5), so the text stays centred.
            Case 3
                Dim chkpt As New Vector

                Class1.intersection_line_line_no_bbox(Me.firstreferencepoint, Me.secondreferencepoint, rawcoord + Yon1 * 100, rawcoord - Yon1 * 100, chkpt, chk)

                Me.offset = (rawcoord - chkpt).norm2
                Yon1 = (rawcoord - chkpt).norm
                Me.midTextPoint = (Me.secondreferencepoint + Me.firstreferencepoint) / 2 + Yon1 * offset
        End Select

        ' Geometry is refreshed and drawn at once, while the compiled list is not rebuilt here.
        Me.DimDataUpdate()

        Me.Move(0.0, 0.0, 0.0)

    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
    End Sub

    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        ' Each stored point becomes p1 plus its length times its scaled unit direction. This is
        ' the same as scaling its offset from p1 component by component; with factor 2, (10,0)
        ' about (0,0) becomes (20,0). Text size is not scaled.
        Dim myvec = (Me.definitionPoint - p1).norm
        Me.definitionPoint = p1 + (Me.definitionPoint - p1).norm2 * New Vector(myvec.X * sFactor.X, myvec.Y * sFactor.Y, myvec.Z * sFactor.Z)
        myvec = (Me.firstreferencepoint - p1).norm
        Me.firstreferencepoint = p1 + (Me.firstreferencepoint - p1).norm2 * New Vector(myvec.X * sFactor.X, myvec.Y * sFactor.Y, myvec.Z * sFactor.Z)
        myvec = (Me.secondreferencepoint - p1).norm
        Me.secondreferencepoint = p1 + (Me.secondreferencepoint - p1).norm2 * New Vector(myvec.X * sFactor.X, myvec.Y * sFactor.Y, myvec.Z * sFactor.Z)
        myvec = (Me.midTextPoint - p1).norm
        Me.midTextPoint = p1 + (Me.midTextPoint - p1).norm2 * New Vector(myvec.X * sFactor.X, myvec.Y * sFactor.Y, myvec.Z * sFactor.Z)

        ' BBoxupdate runs before regen, so it reads the extension points from before the scale.
        Me.BBoxupdate()
        Me.regen()
    End Sub

    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
    End Sub

    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim myvec As Vector

        ' Each stored point is moved relative to p1, passed to RotateVectorAxis, and moved back. Derived
        ' points are rebuilt by regen.
        myvec = Me.definitionPoint - p1
        Me.definitionPoint = RotateVectorAxis(myvec, EksenPt2, Aci) + p1

        myvec = Me.firstreferencepoint - p1
        Me.firstreferencepoint = RotateVectorAxis(myvec, EksenPt2, Aci) + p1

        myvec = Me.secondreferencepoint - p1
        Me.secondreferencepoint = RotateVectorAxis(myvec, EksenPt2, Aci) + p1

        myvec = Me.midTextPoint - p1
        Me.midTextPoint = RotateVectorAxis(myvec, EksenPt2, Aci) + p1

        Me.BBoxupdate()
        Me.regen()
    End Sub

    Public Overrides Sub Clone(ByRef Obj As Entity)
        ' MemberwiseClone copies references; the copy gets a text object and a colour of its own
        ' (SetProperties changes the colour's index in place), the style stays shared. DimTextsize
        ' is reset on the copy.
        Obj = DirectCast(Me.MemberwiseClone(), DimentionAligned)
        Dim shape1 As New Size
        Dim TextObjenew As New TextObj
        DirectCast(Obj, DimentionAligned).DimTextsize = shape1
        DirectCast(Obj, DimentionAligned).TextObj = TextObjenew
        CopyEntStructure(Me, Obj)
    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub

    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)
    End Sub

    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        ' Only the four stored points are reflected. regen rebuilds everything else from them,
        ' with DimVector still running from the first point to the second.
        Me.definitionPoint = nokta_simetrigi(Me.definitionPoint, p1, p2)
        Me.firstreferencepoint = nokta_simetrigi(Me.firstreferencepoint, p1, p2)
        Me.secondreferencepoint = nokta_simetrigi(Me.secondreferencepoint, p1, p2)
        Me.midTextPoint = nokta_simetrigi(Me.midTextPoint, p1, p2)
        Me.BBoxupdate()
        Me.regen()

    End Sub
    ''' <summary>
    ''' Projects nokta onto the line through line1 and line2 to find kes_pt, then steps the same
    ''' distance past it. Line (0,0)-(10,0) and point (3,4) give u = 0.3, foot (3,0) and result
    ''' (3,-4). line1 and line2 must differ, because their squared distance is the divisor.
    ''' </summary>
    Private Function nokta_simetrigi(ByVal nokta As Vector, ByVal line1 As Vector, ByVal line2 As Vector) As Vector
        Dim u As Double = (((nokta.X - line1.X) * (line2.X - line1.X)) + ((nokta.Y - line1.Y) * (line2.Y - line1.Y)) + ((nokta.Z - line1.Z) * (line2.Z - line1.Z))) / (((line2.X - line1.X) * (line2.X - line1.X)) + ((line2.Y - line1.Y) * (line2.Y - line1.Y)) + ((line2.Z - line1.Z) * (line2.Z - line1.Z)))
        Dim kes_pt As Vector = New Vector(line1.X + u * (line2.X - line1.X), line1.Y + u * (line2.Y - line1.Y), line1.Z + u * (line2.Z - line1.Z))
        Dim dist As Double = ((nokta - kes_pt).norm2)
        Dim yondeg As Vector = (kes_pt - (nokta)).norm
        Return kes_pt + yondeg * dist
    End Function
    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, Me._Layer, Me._LineWeight)

    End Sub
    ''' <summary>
    ''' Each world point maps to the page as value·scale - Panpt, with Y negated because GDI+ Y
    ''' grows downward. On a white background everything prints black. Otherwise the style colour or
    ''' layer colour is used, with pure white printed as black.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)

        Dim x1, y1, x2, y2 As Single
        Dim pen3 As Pen = Nothing
        Dim renk As System.Drawing.Color = pen1.Color
        Dim kalinlik As Double = pen1.Width

        If Class1.ActiveDoc1.Background Then   'Beyaz zemin
            renk = Color.Black
        Else   'Siyah ZEMİN
            Select Case Me.MyDimStyle.ExtLineColor.Index
                Case 0, 256
                    renk = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    renk = Color.FromArgb(Me.MyDimStyle.ExtLineColor.R, Me.MyDimStyle.ExtLineColor.G, Me.MyDimStyle.ExtLineColor.B)
            End Select

            If renk.R = 255 And renk.G = 255 And renk.B = 255 Then
                renk = Color.Black
            End If
        End If

        ' The pen width in every block of this method comes from DimLineLineweight, with -1 and -2
        ' deferring to the layer's weight.
        Select Case Me.MyDimStyle.DimLineLineweight
            Case -2, -1
                kalinlik = Class1.GetPenWidthPrint(Me._Layer._LineWeight, pen1)
            Case Else
                kalinlik = Class1.GetPenWidthPrint(Me.MyDimStyle._DimLineKalinlik, pen1)
        End Select

        pen3 = New Pen(renk, kalinlik)

        x1 = firstreferencepoint.X * scale1.X - Panpt.X
        y1 = firstreferencepoint.Y * scale1.Y - Panpt.Y
        x2 = secondreferencepoint.X * scale1.X - Panpt.X
        y2 = secondreferencepoint.Y * scale1.Y - Panpt.Y
        ' Reference points print as filled squares one pen width wide, centred on each point.
        Gr.FillRectangle(New SolidBrush(pen3.Color), CSng(x1 - pen3.Width / 2), CSng(-y1 - pen3.Width / 2), pen3.Width, pen3.Width)
        Gr.FillRectangle(New SolidBrush(pen3.Color), CSng(x2 - pen3.Width / 2), CSng(-y2 - pen3.Width / 2), pen3.Width, pen3.Width)


        x1 = UzantiBasPt1.X * scale1.X - Panpt.X
        y1 = UzantiBasPt1.Y * scale1.Y - Panpt.Y
        x2 = UzantiSonPt1.X * scale1.X - Panpt.X
        y2 = UzantiSonPt1.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(pen3, x1, -y1, x2, -y2)
        x1 = UzantiBasPt2.X * scale1.X - Panpt.X
        y1 = UzantiBasPt2.Y * scale1.Y - Panpt.Y
        x2 = UzantiSonPt2.X * scale1.X - Panpt.X
        y2 = UzantiSonPt2.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(pen3, x1, -y1, x2, -y2)

        If Class1.ActiveDoc1.Background Then   'Beyaz zemin
            renk = Color.Black
        Else   'Siyah ZEMİN
            Select Case Me.MyDimStyle.DimLineColor.Index
                Case 0, 256
                    renk = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    renk = Color.FromArgb(Me.MyDimStyle.DimLineColor.R, Me.MyDimStyle.DimLineColor.G, Me.MyDimStyle.DimLineColor.B)
            End Select
            If renk.R = 255 And renk.G = 255 And renk.B = 255 Then
                renk = Color.Black
            End If
        End If
        Select Case Me.MyDimStyle.DimLineLineweight
            Case -2, -1
                kalinlik = Class1.GetPenWidthPrint(Me._Layer._LineWeight, pen1)
            Case Else
                kalinlik = Class1.GetPenWidthPrint(Me.MyDimStyle._DimLineKalinlik, pen1)
        End Select
        pen3 = New Pen(renk, kalinlik)
        ' Dimension-line halves print from each arrow point to its text-gap end, mirroring
        ' drawalt.
        x1 = Me.DimP1.X * scale1.X - Panpt.X
        y1 = Me.DimP1.Y * scale1.Y - Panpt.Y
        x2 = Me.Dimp1_text.X * scale1.X - Panpt.X
        y2 = Me.Dimp1_text.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(pen3, x1, -y1, x2, -y2)


        x1 = Me.DimP2.X * scale1.X - Panpt.X
        y1 = Me.DimP2.Y * scale1.Y - Panpt.Y
        x2 = Me.Dimp2_text.X * scale1.X - Panpt.X
        y2 = Me.Dimp2_text.Y * scale1.Y - Panpt.Y
        Gr.DrawLine(pen3, x1, -y1, x2, -y2)
        If Class1.ActiveDoc1.Background Then   'Beyaz zemin


            renk = Color.Black
        Else   'Siyah ZEMİN
            Select Case Me.MyDimStyle.DimLineColor.Index
                Case 0, 256

                    renk = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    renk = Color.FromArgb(Me.MyDimStyle.DimLineColor.R, Me.MyDimStyle.DimLineColor.G, Me.MyDimStyle.DimLineColor.B)
            End Select

            If renk.R = 255 And renk.G = 255 And renk.B = 255 Then
                renk = Color.Black
            End If
        End If

        pen3 = New Pen(renk, kalinlik)
        ' Arrows are scaled by ArrowSize·DimScaleOverall·scale1.X. The rotation is negated because
        ' of the Y flip, and ResetTransform returns Gr to the identity after each arrow.
        Dim kordinat As Double = Me.MyDimStyle.ArrowSize * Me.MyDimStyle.DimScaleOverall * scale1.X
        x1 = Me.DimP1.X * scale1.X - Panpt.X
        y1 = Me.DimP1.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(x1, -y1)
        Gr.RotateTransform(-(Me.DimAngle + 180))
        MyDimStyle.DimArrow1.Print(Gr, pen3, Panpt, New Vector(kordinat, kordinat, kordinat))

        Gr.ResetTransform()
        'sag ok
        x1 = Me.DimP2.X * scale1.X - Panpt.X
        y1 = Me.DimP2.Y * scale1.Y - Panpt.Y
        Gr.TranslateTransform(x1, -y1)
        Gr.RotateTransform(-Me.DimAngle)
        MyDimStyle.DimArrow2.Print(Gr, pen3, Panpt, New Vector(kordinat, kordinat, kordinat))
        Gr.ResetTransform()
        If Class1.ActiveDoc1.Background Then   'Beyaz zemin
            renk = Color.Black
        Else   'Siyah ZEMİN
            Select Case Me.MyDimStyle.TextColor.Index
                Case 0, 256
                    renk = Color.FromArgb(Me._Layer.color.R, Me._Layer.color.G, Me._Layer.color.B)
                Case Else
                    renk = Color.FromArgb(Me.MyDimStyle.TextColor.R, Me.MyDimStyle.TextColor.G, Me.MyDimStyle.TextColor.B)
            End Select

            If renk.R = 255 And renk.G = 255 And renk.B = 255 Then
                renk = Color.Black
            End If
        End If
        ' The text prints with the resolved text colour and the width from the last block, and it
        ' mirrors this entity's selection state.
        Me.TextObj.Selected = Me.Selected
        Me.TextObj.TextStyle = Me.MyDimStyle.TextStyle
        pen3 = New Pen(renk, kalinlik)
        Me.TextObj.Print(Gr, pen3, Panpt, scale1)

    End Sub
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        ' Returns three entries in this order: colour index, layer and line weight.
        Dim arr1 As New ArrayList
        arr1.Add(Me._Color.Index)
        arr1.Add(Me.Layer)
        arr1.Add(_LineWeight)
        Prop = arr1
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' Entries equal to the marker character are left unchanged. Prop must hold at least five
        ' entries, because index 4 supplies the line weight.
        If Not Prop(0).ToString = chrw(74) Then
            Me._Color.Index = CShort(Prop(0))
        End If
        If Not Prop(1).ToString = chrw(74) Then
            Me.Layer = CStr(Prop(1))
        End If

        If Not Prop(4).ToString = chrw(74) Then
            Me._LineWeight = CInt(Prop(4))
        End If


    End Sub
    <System.ComponentModel.DisplayName("Dimention Style"), _
            System.ComponentModel.TypeConverter(GetType(UITypeEditor_DimStyles)), _
            System.ComponentModel.Category("Styles"), _
            System.ComponentModel.DefaultValueAttribute(""), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property Style() As String
        Get
            Return Me.MyDimStyle.name
        End Get
        Set(ByVal value As String)
            ' The style is looked up by name through the dimension manager, and then the geometry
            ' and display list are rebuilt.
            Me.MyDimStyle = Class1.ActiveDoc1.LineDimensionManager.DimStyleExistControlReturnDimStyle(value)
            DimDataUpdate()
            Me.regen()
        End Set
    End Property

    <System.ComponentModel.DisplayName("First reference X"), _
            System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property firstrefx() As Double
        Get
            ' The getter rounds to four decimals for display only; the stored coordinate keeps
            ' full precision.
            Return Math.Round(firstreferencepoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            ' After the change, geometry is recomputed and recompiled. The box is refreshed last,
            ' so it uses the new derived points.
            firstreferencepoint.X = Value
            DimDataUpdate()
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property

    <System.ComponentModel.DisplayName("First reference Y"), _
            System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property firstrefy() As Double
        Get
            Return Math.Round(firstreferencepoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            firstreferencepoint.Y = Value
            DimDataUpdate()
            Me.regen()
            Me.BBoxupdate()

        End Set
    End Property


    <System.ComponentModel.DisplayName("Second reference X"), _
            System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property Secondrefx() As Double
        Get
            Return Math.Round(secondreferencepoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            secondreferencepoint.X = value
            ' regen runs DimDataUpdate itself, so this setter reaches the same result as the
            ' others.
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Second reference Y"), _
    System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property secondrefy() As Double
        Get
            Return Math.Round(secondreferencepoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            secondreferencepoint.Y = Value
            DimDataUpdate()
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Text pos X"), _
    System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property TextPosx() As Double
        Get
            Return Math.Round(midTextPoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            ' Moving the text point changes offset and the extension direction, so it moves the
            ' whole dimension line.
            midTextPoint.X = Value
            DimDataUpdate()
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Text pos Y"), _
        System.ComponentModel.Category("Geometry"), _
            System.ComponentModel.DefaultValueAttribute("0.0"), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property TextPosy() As Double
        Get
            Return Math.Round(midTextPoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            midTextPoint.Y = Value
            DimDataUpdate()
            Me.regen()
            Me.BBoxupdate()
        End Set
    End Property
    <System.ComponentModel.DisplayName("Text Override"), _
    System.ComponentModel.Category("User Text"), _
            System.ComponentModel.DefaultValueAttribute(""), _
            System.ComponentModel.ReadOnlyAttribute(False) _
            > Public Property TextOverride() As String
        Get
            Return Me.userText
        End Get
        Set(ByVal Value As String)
            ' Setting the marker value brings back the measured label. BBoxupdate runs before
            ' DimDataUpdate, but a text change does not move any point it reads.
            userText = Value
            Me.BBoxupdate()
            DimDataUpdate()
            Me.regen()
        End Set
    End Property
End Class
