' Draws and edits a horizontal or vertical linear dimension: extension lines at two measured
' points, a dimension line with arrowheads, and a label showing the distance. DimDataUpdate builds
' all the drawing points and the label from the two reference points, the text point, Rotation and
' MyDimStyle. The grip, move, scale, rotate and mirror handlers and the property setters change
' those stored inputs and then rebuild through it. regen runs DimDataUpdate and recompiles the
' OpenGL display list numbered by ID, which Draw replays; drawalt issues the primitives directly.
' Print sends the same geometry to a GDI+ Graphics. DimDataUpdate, drawalt and Print read
' MyDimStyle without a Nothing check, so it has to be assigned before any of them runs.
Imports Tao.OpenGl
Imports System.ComponentModel
Imports DotNetCoords

''' <summary>
''' Public fields hold both the inputs (reference points, text point, Rotation, style, override
''' text) and the derived drawing points. Only the inputs need setting, because DimDataUpdate
''' overwrites the derived points on every rebuild.
''' </summary>
Public Class DimentionLinear
    Inherits Entity

    ''' <summary>
    ''' The measured points. DimDataUpdate forces their Z to 0, and MoveGrip may swap them so the
    ''' first has the smaller coordinate along the measured axis.
    ''' </summary>
    Public firstreferencepoint As Vector
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' The text position. Its Y (horizontal) or X (vertical), minus the second reference point's,
    ''' gives the signed offset of the dimension line.
    ''' </summary>
    Public midTextPoint As Vector
    Public ColorCurrent As Vector
    ''' <summary>
    ''' Signed distance from the second reference point to the dimension line, perpendicular to it;
    ''' negative when the line lies below or left of that point.
    ''' </summary>
    Public offset As Double
    ''' <summary>
    ''' DimDataUpdate keeps 90 and -90 and resets every other value to 0.
    ''' </summary>
    Public Rotation As Double
    ''' <summary>
    ''' Transformed along with the other points by MoveEnd, ScaleEnd, RotateEnd and MirrorEnd;
    ''' DimDataUpdate does not read it.
    ''' </summary>
    Public definitionPoint As Vector
    ''' <summary>
    ''' Supplies the scales, extension gaps, text settings, arrows, colors and line weights used by
    ''' every rebuild, draw and print.
    ''' </summary>
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    ''' <summary>
    ''' When equal to EmptyString, the label is built from the measured value; any other text
    ''' replaces it entirely.
    ''' </summary>
    Public userText As String
    ' userText of a measured (not overridden) value, the text between prefix, value and suffix,
    ' the layer a dimension without a line type is put on, and the marker of a property that
    ' differs across a multi-selection.
    Private Const EmptyString As String = ""
    Private Const Spaces As String = " "
    Private Const BylayerKatmani As String = "BylayerKatmani"
    Private Const Multiple As String = "*VARIES*"
    ' DIMTAD 1: text above the dimension line.
    Private Enum VerticalJustification
        Ust = 1
    End Enum
    ''' <summary>
    ''' The rounded measured value, before prefix and suffix are added.
    ''' </summary>
    Public DimText As String
    ''' <summary>
    ''' Width and height of the label's bounding box, used to centre the text and size the gap in
    ''' the dimension line.
    ''' </summary>
    Public DimTextsize As SizeF
    Public TextAngle As Double
    ''' <summary>
    ''' Label owned by this dimension. Clone gives the copy a new instance so the two never share
    ''' one.
    ''' </summary>
    Public TextObj As New TextObj

    ''' <summary>
    ''' Unit direction along the dimension line; the vertical branch of DimDataUpdate may reverse it
    ''' to match the text's reading direction.
    ''' </summary>
    Public DimVector As Vector
    ''' <summary>
    ''' Perpendicular unit directions leading from each reference point toward the dimension line
    ''' side. YonVec1 is reversed when the dimension line passes between the two points.
    ''' </summary>
    Public YonVec1 As Vector
    Public YonVec2 As Vector

    ''' <summary>
    ''' Where each extension line meets the dimension line.
    ''' </summary>
    Public UzantiPt1 As Vector
    Public UzantiPt2 As Vector

    ''' <summary>
    ''' Extension line start points, set back from the reference points by ExtLineOffset times
    ''' DimScaleOverall.
    ''' </summary>
    Public UzantiBasPt1 As Vector
    Public UzantiBasPt2 As Vector

    ''' <summary>
    ''' Extension line end points, running past the dimension line by ExtLineExtend times
    ''' DimScaleOverall.
    ''' </summary>
    Public UzantiSonPt1 As Vector
    Public UzantiSonPt2 As Vector

    ''' <summary>
    ''' DimP1 and DimP2 are the arrow tips at the dimension line ends. Dimp1_text and Dimp2_text are
    ''' where each half of the dimension line stops short of the label.
    ''' </summary>
    Public DimP1 As Vector
    Public Dimp1_text As Vector
    Public DimP2 As Vector
    Public Dimp2_text As Vector
    ''' <summary>
    ''' 0 or 90. Arrows are rotated by this value, and the first arrow by a further 180 degrees.
    ''' </summary>
    Public DimAngle As Double
    Public Angular1 As Double
    Public angular2 As Double
    Dim cgv As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Stores the inputs and sets a null color to BYLAYER, but neither assigns MyDimStyle nor
    ''' computes geometry. A style has to be set and DimDataUpdate or regen called before drawing.
    ''' </summary>
    Public Sub New(ByVal FirstRefPt As Vector,
                   ByVal SecondRefPt As Vector,
                   ByVal Tp As Integer,
                   ByVal midtextPoint1 As Vector,
                   ByVal RotatedAngle As Double,
                   ByVal ID As Integer,
                   ByVal LayerName As Layers,
                   ByVal colors As AciColor,
                   ByVal CizgiTip As CizgiTipi,
                   ByVal lineweight1 As Integer)
        ' Dimensions are planar: every Z is zeroed so the distance and comparisons below use only
        ' X and Y.
        FirstRefPt.Z = 0
        SecondRefPt.Z = 0
        midtextPoint1.Z = 0
        Me.Type = ObjectType.Olcu_Linear
        Me.ID = ID
        Me._Layer = LayerName
        Me._Color = colors
        If _Color Is Nothing Then
            _Color = New AciColor(ColorValue.BYLAYER)
        End If
        Me.Rotation = RotatedAngle
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        Me.firstreferencepoint = FirstRefPt
        Me.secondreferencepoint = SecondRefPt
        Me.dimensionType = DimensionType.Linear
        Me.midTextPoint = midtextPoint1
        InitEntity(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds all derived geometry and the label from the inputs. Runs in this order: orientation
    ''' and offset, extension and dimension points, measured text, text size, text placement and gap
    ''' ends, then the label's own regen.
    ''' </summary>
    Public Sub DimDataUpdate()
        secondreferencepoint.Z = 0
        firstreferencepoint.Z = 0
        midTextPoint.Z = 0
        ' Anything other than exactly 90 or -90 becomes horizontal.
        If Math.Abs(Rotation) <> 90 Then
            Rotation = 0
        End If
        ' Example, horizontal: second reference Y=10 and text Y=25 give offset 15, so the
        ' dimension line sits 15 above the second point.
        If Rotation = 0 Then
            offset = midTextPoint.Y - secondreferencepoint.Y
        Else
            offset = midTextPoint.X - secondreferencepoint.X
        End If
        Dim doffset As Double = offset
        ' These signs point the extension line gaps and overshoots toward the dimension line's
        ' side. A negative offset puts the line below or left, so both must grow in the negative
        ' direction.
        Dim dirconst As Integer = 1
        Dim dirconst2 As Integer = 1
        If offset < 0 Then
            dirconst = -1
            dirconst2 = -1
        End If
        Dim YonVec1Flipped As Boolean = False
        Select Case Rotation
            Case 0 'Yatay
                DimVector = New Vector(1, 0, 0)
                YonVec1 = New Vector(0, 1, 0)
                YonVec2 = New Vector(0, 1, 0)
                DimAngle = 0
                TextAngle = DimAngle
                ' Example: second reference (20,0) with offset 8 gives UzantiPt2 (20,8).
                UzantiPt2 = secondreferencepoint + (YonVec2 * offset)

                ' The dimension line lies between the two reference points, so the first extension
                ' line must run the opposite way to the second. Example: first Y=0, second Y=10,
                ' text Y=5 gives offset -5 and dirconst -1. YonVec1 becomes (0,-1), so extension 1
                ' grows upward from 0 while extension 2 grows downward from 10. YonVec1Flipped records the
                ' flip.
                If UzantiPt2.Y > firstreferencepoint.Y And UzantiPt2.Y < secondreferencepoint.Y Then
                    YonVec1 *= -1
                    YonVec1Flipped = True
                End If
                ' The mirror case of the test above, for a first point higher than the second.
                ' Example: first Y=10, second Y=0, text Y=5 gives offset 5; UzantiPt2.Y=5 lies
                ' between them, so YonVec1 is reversed.
                If UzantiPt2.Y < firstreferencepoint.Y And UzantiPt2.Y > secondreferencepoint.Y Then
                    YonVec1 *= -1
                    YonVec1Flipped = True
                End If

                ' The first point's own offset is discarded by forcing its Y to the second's, so
                ' both extension lines end on one horizontal line. Example: first (0,3), offset 8
                ' gives (0,11), which is then moved to (0,8).
                UzantiPt1 = firstreferencepoint + (YonVec1 * doffset)
                UzantiPt1.Y = UzantiPt2.Y
                DimP1 = UzantiPt1
                DimP2 = UzantiPt2
                DimP1.Y = DimP2.Y
            Case 90 'Düşey
                DimVector = New Vector(0, 1, 0)
                YonVec1 = New Vector(1, 0, 0)
                YonVec2 = New Vector(1, 0, 0)
                DimAngle = 90
                TextAngle = 90
                UzantiPt2 = secondreferencepoint + (YonVec2 * offset)

                ' The same between-points test as the horizontal branch, applied to X for a
                ' vertical dimension.
                If UzantiPt2.X > firstreferencepoint.X And UzantiPt2.X < secondreferencepoint.X Then
                    YonVec1 *= -1
                    YonVec1Flipped = True
                End If
                If UzantiPt2.X < firstreferencepoint.X And UzantiPt2.X > secondreferencepoint.X Then
                    YonVec1 *= -1
                    YonVec1Flipped = True
                End If

                ' As in the horizontal branch, the first extension line is made to end at the
                ' second's X so the dimension line is vertical.
                UzantiPt1 = firstreferencepoint + (YonVec1 * doffset)
                UzantiPt1.X = UzantiPt2.X
                DimP1 = UzantiPt1
                DimP2 = UzantiPt2
                DimP1.X = DimP2.X
            Case Else
                DimVector = (secondreferencepoint - firstreferencepoint).norm

        End Select
        ' Both gap ends start at the dimension line's midpoint, so the two halves drawn later meet
        ' and form one unbroken line. Only branches that centre the text on the line move them
        ' apart.
        Dimp1_text = (DimP1 + DimP2) / 2
        Dimp2_text = (DimP1 + DimP2) / 2


        ' Example: ExtLineOffset 0.625, ExtLineExtend 1.25, DimScaleOverall 2, first point (0,0),
        ' UzantiPt1 (0,8), direction (0,1) gives a start at (0,1.25) and an end at (0,10.5).
        UzantiBasPt1 = firstreferencepoint + YonVec1 * dirconst * MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall
        UzantiSonPt1 = UzantiPt1 + YonVec1 * dirconst * MyDimStyle.ExtLineExtend * MyDimStyle.DimScaleOverall

        UzantiBasPt2 = secondreferencepoint + YonVec2 * dirconst2 * MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall
        UzantiSonPt2 = UzantiPt2 + YonVec2 * dirconst2 * MyDimStyle.ExtLineExtend * MyDimStyle.DimScaleOverall
        ' Unflipped extension lines overshoot the same way, so the first's end is aligned with the
        ' second's. Flipped lines overshoot in opposite directions and keep their own ends.
        If YonVec1Flipped = False Then
            If Rotation = 0 Then
                UzantiSonPt1.Y = UzantiSonPt2.Y
            Else
                UzantiSonPt1.X = UzantiSonPt2.X
            End If
        End If


        ' Distance between the arrow tips times DimScaleLinear, rounded to LengthPrecision
        ' decimals and stored as text. Example: 12.3456 with precision 2 becomes "12.35".
        DimText = Math.Round(DimP1.Dist(DimP2) * MyDimStyle.DimScaleLinear, MyDimStyle.LengthPrecision)
        ' In this mode the label shows a UTM distance instead. Each arrow tip is converted through
        ' the status grid's Easting, Northing and Origin into a latitude/longitude pair, projected
        ' with DotNetCoords' ToUtmRef, and the planar distance between the two projected points is
        ' rounded. DimScaleLinear is not applied on this path.
        If ActiveDoc1.ActiveDocument.ActiveView.zoomAuto = True Then

            Dim dx As Double = (DimP1.X / ActiveMainform1.statusgrid.Easting + ActiveMainform1.statusgrid.Origin.X) / 100000000
            Dim dy As Double = (DimP1.Y / ActiveMainform1.statusgrid.Northing + ActiveMainform1.statusgrid.Origin.Y) / 100000000
            Dim firPointLatLong As New LatLng(dy, dx, 0)

            Dim dx2a As Double = (DimP2.X / ActiveMainform1.statusgrid.Easting + ActiveMainform1.statusgrid.Origin.X) / 100000000
            Dim dy2a As Double = (DimP2.Y / ActiveMainform1.statusgrid.Northing + ActiveMainform1.statusgrid.Origin.Y) / 100000000
            Dim secPointLatLong As New LatLng(dy2a, dx2a, 0)

            Dim firVec As New Vector(firPointLatLong.ToUtmRef.Easting, firPointLatLong.ToUtmRef.Northing, 0)
            Dim secVec As New Vector(secPointLatLong.ToUtmRef.Easting, secPointLatLong.ToUtmRef.Northing, 0)
            DimText = Math.Round((secVec - firVec).Lenght, MyDimStyle.LengthPrecision)

        End If

        If ActiveMainform1.CalculationSettingsToolStripMenuItem IsNot Nothing Then
            If ActiveDoc1.DataCalculated Then
            End If
        End If



        ' DIMTIH 0 keeps the label horizontal; 1 turns it with the dimension line. Any other value
        ' leaves the angle from the previous rebuild.
        Select Case MyDimStyle.DIMTIH
            Case 0
                TextObj.Angle.Z = 0
            Case 1
                TextObj.Angle.Z = TextAngle
        End Select
        ' Example: prefix "L=", value "12.35", suffix "m" give "L= 12.35 m". With an empty prefix
        ' or suffix, the separating space still appears.
        If userText = EmptyString Then
            TextObj.textStr = MyDimStyle.prefix & Spaces & DimText & Spaces & MyDimStyle.suffix

        Else
            TextObj.textStr = userText
        End If

        ' A text style with font size 0 falls back to the dimension style's TextHeight. Example:
        ' TextHeight 2.5 at DimScaleOverall 2 gives size 5.
        Dim ff As Double = MyDimStyle.TextStyle.FontSize
        If ff = 0 Then ff = MyDimStyle.TextHeight


        TextObj.FontSize = ff * MyDimStyle.DimScaleOverall
        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = New AciColor(ColorValue.BYLAYER)
        ' The label is measured at the origin; only the width and height of its box are used, and
        ' its real position is set through Origin below.
        TextObj.Points(1) = New Vector(0, 0, 0)
        TextObj.BBoxupdate()

        DimTextsize = New SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)

        ' Ort_Nokta is the midpoint between where the two extension lines meet the dimension line;
        ' every label placement is measured from it.
        Dim Ort_Nokta As Vector = (UzantiPt1 + UzantiPt2) / 2
        Select Case Rotation
            Case 0
                ' Text above the line: shifted back by half its width and lifted by TextOffset
                ' times DimScaleOverall, leaving the gap ends at the midpoint so the line stays
                ' unbroken.
                If MyDimStyle.DIMTAD = VerticalJustification.Ust Then
                    TextObj.Origin = Ort_Nokta - DimVector * DimTextsize.Width / 2 + (YonVec2 * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                Else
                    ' Text centred on the line: the gap opens half the text width plus TextOffset
                    ' on each side. Example: midpoint (10,8), width 6, TextOffset 0.5, scale 1
                    ' give gap ends (6.5,8) and (13.5,8).
                    TextObj.Origin = Ort_Nokta - DimVector * DimTextsize.Width / 2 - YonVec2 * TextObj.BOundingBox.Height / 2
                    Dimp1_text = Ort_Nokta - DimVector * ((DimTextsize.Width / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                    Dimp2_text = Ort_Nokta + DimVector * ((DimTextsize.Width / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                End If


            Case Else
                ' A dimension line right of the first point reads from the other side: aligned
                ' text turns to -90, and the placement directions are reversed to match.
                If Ort_Nokta.X > firstreferencepoint.X Then
                    TextAngle = -90
                    YonVec2 *= -1
                    DimVector *= -1
                    TextObj.Angle.Z = TextAngle
                End If
                Select Case MyDimStyle.DIMTIH
                    Case 0
                        TextObj.Angle.Z = 0
                        ' Horizontal text on a vertical dimension reverses the directions again,
                        ' restoring the unflipped ones, since its reading direction does not
                        ' depend on the side.
                        If Ort_Nokta.X > firstreferencepoint.X Then
                            YonVec2 *= -1
                            DimVector *= -1
                        End If
                End Select

                ' Aligned text above the line: the gap ends stay at the midpoint, and the label is
                ' offset by TextOffset from the dimension line.
                If MyDimStyle.DIMTAD = VerticalJustification.Ust And MyDimStyle.DIMTIH = 1 Then
                    TextObj.Origin = Ort_Nokta - (DimVector * DimTextsize.Height / 2) - (YonVec2 * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                Else
                    ' Text centred on the line: the gap runs along world Y, half the text height
                    ' plus TextOffset each side of the midpoint.
                    If MyDimStyle.DIMTIH = 1 Then

                        TextObj.Origin = Ort_Nokta - DimVector * DimTextsize.Height / 2 + YonVec2 * TextObj.BOundingBox.Width / 2
                        Dimp1_text = Ort_Nokta - New Vector(0, 1, 0) * ((DimTextsize.Height / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                        Dimp2_text = Ort_Nokta + New Vector(0, 1, 0) * ((DimTextsize.Height / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                    Else
                        TextObj.Origin = Ort_Nokta - DimVector * DimTextsize.Height / 2 - YonVec2 * TextObj.BOundingBox.Width / 2
                        Dimp1_text = Ort_Nokta - New Vector(0, 1, 0) * ((DimTextsize.Height / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                        Dimp2_text = Ort_Nokta + New Vector(0, 1, 0) * ((DimTextsize.Height / 2) + (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                    End If

                End If
        End Select


        ' The label's own data is regenerated after its origin, angle and string are final.
        TextObj.regen()
    End Sub

    ''' <summary>
    ''' Takes the X/Y extent of both reference points, the text point and the four extension line
    ''' ends. Points beyond the starting values of plus or minus 1e11 are not reflected.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim maxP As New Vector
        Dim minP As New Vector

        maxP.X = -100000000000.0
        maxP.Y = -100000000000.0
        minP.X = 100000000000.0
        minP.Y = 100000000000.0

        If firstreferencepoint.X < minP.X Then minP.X = firstreferencepoint.X
        If firstreferencepoint.Y < minP.Y Then minP.Y = firstreferencepoint.Y

        If secondreferencepoint.X < minP.X Then minP.X = secondreferencepoint.X
        If secondreferencepoint.Y < minP.Y Then minP.Y = secondreferencepoint.Y

        If midTextPoint.X < minP.X Then minP.X = midTextPoint.X
        If midTextPoint.Y < minP.Y Then minP.Y = midTextPoint.Y


        If UzantiBasPt1.X < minP.X Then minP.X = UzantiBasPt1.X
        If UzantiBasPt1.Y < minP.Y Then minP.Y = UzantiBasPt1.Y

        If UzantiSonPt1.X < minP.X Then minP.X = UzantiSonPt1.X
        If UzantiSonPt1.Y < minP.Y Then minP.Y = UzantiSonPt1.Y

        If UzantiBasPt2.X < minP.X Then minP.X = UzantiBasPt2.X
        If UzantiBasPt2.Y < minP.Y Then minP.Y = UzantiBasPt2.Y

        If UzantiSonPt2.X < minP.X Then minP.X = UzantiSonPt2.X
        If UzantiSonPt2.Y < minP.Y Then minP.Y = UzantiSonPt2.Y

        If firstreferencepoint.X > maxP.X Then maxP.X = firstreferencepoint.X
        If firstreferencepoint.Y > maxP.Y Then maxP.Y = firstreferencepoint.Y

        If secondreferencepoint.X > maxP.X Then maxP.X = secondreferencepoint.X
        If secondreferencepoint.Y > maxP.Y Then maxP.Y = secondreferencepoint.Y

        If midTextPoint.X > maxP.X Then maxP.X = midTextPoint.X
        If midTextPoint.Y > maxP.Y Then maxP.Y = midTextPoint.Y


        If UzantiBasPt1.X > maxP.X Then maxP.X = UzantiBasPt1.X
        If UzantiBasPt1.Y > maxP.Y Then maxP.Y = UzantiBasPt1.Y

        If UzantiSonPt1.X > maxP.X Then maxP.X = UzantiSonPt1.X
        If UzantiSonPt1.Y > maxP.Y Then maxP.Y = UzantiSonPt1.Y

        If UzantiBasPt2.X > maxP.X Then maxP.X = UzantiBasPt2.X
        If UzantiBasPt2.Y > maxP.Y Then maxP.Y = UzantiBasPt2.Y

        If UzantiSonPt2.X > maxP.X Then maxP.X = UzantiSonPt2.X
        If UzantiSonPt2.Y > maxP.Y Then maxP.Y = UzantiSonPt2.Y


        Dim deltaX As Double = Math.Abs(minP.X - maxP.X)
        Dim deltaY As Double = Math.Abs(minP.Y - maxP.Y)
        ' A side under 0.001 is widened to 0.01, so a box around collinear or coincident points
        ' still has area. Example: a vertical dimension whose points share one X gets width 0.01.
        If deltaX < 0.001 Then deltaX = 0.01
        If deltaY < 0.001 Then deltaY = 0.01

        BOundingBox.X = minP.X
        BOundingBox.Y = minP.Y
        BOundingBox.Width = deltaX
        BOundingBox.Height = deltaY
    End Sub

    Public Overrides Sub Draw()
        ' Replays the compiled list when one exists (ID not 0) and no color-drawing pass is
        ' active; otherwise draws directly.
        If ID <> 0 And ColorDrawing = False Then
            Gl.glCallList(ID)
        Else
            drawalt()
        End If
    End Sub

    Public Overrides Sub regen()
        ' With no line type, the first document line type and the layer named by BylayerKatmani
        ' are assigned before rebuilding.
        If MyLineType Is Nothing Then
            MyLineType = ActiveDoc1.LineTypes(1)
            _Layer = ActiveDoc1.CurrentDrawing.Layers.Items(BylayerKatmani)
        End If
        ' Geometry is rebuilt before compiling, so the list records the current points. The old
        ' list under the same ID is deleted first, and ID 0 gets no list.
        DimDataUpdate()
        If Me.ID <> 0 Then
            Gl.glDeleteLists(Me.ID, 1)
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)

            drawalt()
            Gl.glEndList()
        End If
    End Sub

    Public Overrides Sub drawalt()
        ' Color and width are set here only outside a color-drawing pass; otherwise the current GL
        ' color and width are kept.
        If ColorDrawing = False Then
            If _Color Is Nothing Then _Color = New AciColor(ColorValue.BYLAYER)

            ' layer rengini kullanacak
            If _Color.Index <> ColorValue.BYLAYER Then
                Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
            Else

                Select Case MyDimStyle.ExtLineColor.Index
                    Case 0, ColorValue.BYLAYER
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(MyDimStyle.ExtLineColor.gl_r, MyDimStyle.ExtLineColor.gl_g, MyDimStyle.ExtLineColor.gl_b)
                End Select
            End If
            If ActiveDoc1.LineWeightDraw = True Then
                Select Case MyDimStyle.ExtLineLineweight
                    Case LineWeight.BYLAYER, LineWeight.BYBLOCK
                        Gl.glLineWidth(_Layer.Kalinlik)
                    Case Else
                        Gl.glLineWidth(MyDimStyle._ExtLineKalinlik)
                End Select
            End If
        End If

        ' Reference points are marked as one-pixel GL points.
        Gl.glPointSize(1)
        Gl.glBegin(Gl.GL_POINTS)
        Gl.glVertex3f(firstreferencepoint.X, firstreferencepoint.Y, 0)
        Gl.glVertex3f(secondreferencepoint.X, secondreferencepoint.Y, 0)

        Gl.glEnd()


        Gl.glBegin(Gl.GL_LINES)

        Gl.glVertex3f(UzantiBasPt1.X, UzantiBasPt1.Y, 0)
        Gl.glVertex3f(UzantiSonPt1.X, UzantiSonPt1.Y, 0)

        Gl.glVertex3f(UzantiBasPt2.X, UzantiBasPt2.Y, 0)
        Gl.glVertex3f(UzantiSonPt2.X, UzantiSonPt2.Y, 0)

        Gl.glEnd()
        ' Dimension line color and width are resolved the same way as for the extension lines,
        ' using the style's dimension line settings.
        If ColorDrawing = False Then
            ' layer rengini kullanacak
            If _Color.Index <> ColorValue.BYLAYER Then
                Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
            Else

                Select Case MyDimStyle.DimLineColor.Index
                    Case 0, ColorValue.BYLAYER
                        Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    Case Else
                        Gl.glColor3f(MyDimStyle.DimLineColor.gl_r, MyDimStyle.DimLineColor.gl_g, MyDimStyle.DimLineColor.gl_b)
                End Select
            End If
            If ActiveDoc1.LineWeightDraw = True Then
                Select Case MyDimStyle.DimLineLineweight
                    Case LineWeight.BYLAYER, LineWeight.BYBLOCK
                        Gl.glLineWidth(_Layer.Kalinlik)
                    Case Else
                        Gl.glLineWidth(MyDimStyle._DimLineKalinlik)
                End Select
            End If

        End If


        ' Each half runs from an arrow tip to its gap end. When both gap ends are at the midpoint,
        ' the halves join into one line.
        Gl.glBegin(Gl.GL_LINES)

        Gl.glVertex3f(DimP1.X, DimP1.Y, DimP1.Z)
        Gl.glVertex3f(Dimp1_text.X, Dimp1_text.Y, 0)

        Gl.glVertex3f(DimP2.X, DimP2.Y, DimP2.Z)
        Gl.glVertex3f(Dimp2_text.X, Dimp2_text.Y, 0)
        Gl.glEnd()


        ' Arrows and label are skipped when the arrow's on-screen size is 0.5 or less. Example:
        ' ArrowSize 2.5, DimScaleOverall 1, zoom 0.1 give 0.25, so nothing is drawn.
        If (MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * ActiveDoc1.CurrentDrawing.ActiveView.ZoomFactor.X) > 0.5 Then

            Gl.glPushMatrix()
            Gl.glTranslatef(DimP1.X, DimP1.Y, DimP1.Z)
            ' Each arrow is drawn at unit size, then moved to its tip, turned and scaled by aa.
            ' The first is turned 180 degrees further so the two face opposite ways. Push and pop
            ' keep the transform from leaking.
            Gl.glRotatef(DimAngle + 180, 0, 0, 1)
            Dim aa As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall
            Gl.glScalef(aa, aa, aa)
            If ColorDrawing = False Then
                ' Arrows are drawn only outside a color-drawing pass; the flag is raised for the
                ' call and lowered after it.
                ColorDrawing = True
                MyDimStyle.DimArrow1.drawalt(0)
                ColorDrawing = False
            End If

            Gl.glPopMatrix()

            Gl.glPushMatrix()
            Gl.glTranslatef(DimP2.X, DimP2.Y, DimP2.Z)
            Gl.glRotatef(DimAngle, 0, 0, 1)
            Gl.glScalef(aa, aa, aa)
            If ColorDrawing = False Then
                ColorDrawing = True
                MyDimStyle.DimArrow2.drawalt(0)
                ColorDrawing = False

            End If

            Gl.glPopMatrix()

        End If


        If (MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * ActiveDoc1.CurrentDrawing.ActiveView.ZoomFactor.X) > 0.5 Then
            If ColorDrawing = False Then
                ' layer rengini kullanacak
                If _Color.Index <> ColorValue.BYLAYER Then
                    Gl.glColor3f(_Color.gl_r, _Color.gl_g, _Color.gl_b)
                Else
                    Gl.glColor3f(_Layer.color.gl_r, _Layer.color.gl_g, _Layer.color.gl_b)
                    If MyDimStyle.TextColor.Index <> ColorValue.BYLAYER Then
                        Gl.glColor3f(MyDimStyle.TextColor.gl_r, MyDimStyle.TextColor.gl_g, MyDimStyle.TextColor.gl_b)
                    End If
                End If
            End If
            TextObj.drawalt()
            TextObj.Outline = False
        End If
        ' Leaves line stippling off for whatever is drawn next.
        Gl.glDisable(Gl.GL_LINE_STIPPLE)

    End Sub

    ''' <summary>
    ''' Preview of a move: draws the dimension shifted by a temporary GL translation without
    ''' changing any stored point; MoveEnd commits the shift.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslated(dx, dy, dz)
        If ColorDrawing = False Then
            drawalt()
        Else
            drawalt()
        End If
        Gl.glPopMatrix()
    End Sub

    Public Overrides Function GetList() As String

        Return EmptyString
    End Function

    ''' <summary>
    ''' Shifts the stored points, then rebuilds every derived point from the moved inputs through
    ''' DimDataUpdate.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim delta As New Vector(dx, dy, dz)
        definitionPoint += delta
        firstreferencepoint += delta
        secondreferencepoint += delta
        midTextPoint += delta

        UzantiBasPt1 += delta
        UzantiBasPt2 += delta
        UzantiSonPt1 += delta
        UzantiSonPt2 += delta

        DimDataUpdate()

    End Sub

    ''' <summary>
    ''' Grips 1 and 2 replace a reference point; grip 3 moves the text and may switch orientation.
    ''' Afterwards the geometry is rebuilt and a preview is drawn.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 1
                firstreferencepoint = rawcoord
            Case 2
                secondreferencepoint = rawcoord
            Case 3
                midTextPoint = rawcoord
                ' Text past both points in X makes the dimension vertical; past both in Y makes it
                ' horizontal. The Y checks run last and win when both apply. Example: points (0,0)
                ' and (10,5) with text (15,20) give horizontal. Text inside the box keeps the
                ' current orientation.
                If rawcoord.X < firstreferencepoint.X And rawcoord.X < secondreferencepoint.X Then
                    Rotation = 90
                End If
                If rawcoord.X > firstreferencepoint.X And rawcoord.X > secondreferencepoint.X Then
                    Rotation = 90
                End If
                If rawcoord.Y < firstreferencepoint.Y And rawcoord.Y < secondreferencepoint.Y Then
                    Rotation = 0
                End If
                If rawcoord.Y > firstreferencepoint.Y And rawcoord.Y > secondreferencepoint.Y Then
                    Rotation = 0
                End If
                ' The points are ordered along the measured axis so the first has the smaller
                ' coordinate.
                If Rotation = 90 Then
                    If firstreferencepoint.Y > secondreferencepoint.Y Then
                        Dim temp As Vector = firstreferencepoint
                        firstreferencepoint = secondreferencepoint
                        secondreferencepoint = temp
                    End If
                Else
                    If firstreferencepoint.X > secondreferencepoint.X Then
                        Dim temp As Vector = firstreferencepoint
                        firstreferencepoint = secondreferencepoint
                        secondreferencepoint = temp
                    End If
                End If
                ' The text is snapped to the midpoint along the measured axis. Example: points
                ' (0,0) and (10,5), horizontal, with raw (3,12) give text (5,12) and offset 7.
                If Rotation = 0 Then
                    midTextPoint = New Vector((firstreferencepoint.X + secondreferencepoint.X) / 2, rawcoord.Y, rawcoord.Z)
                    offset = rawcoord.Y - secondreferencepoint.Y
                Else
                    midTextPoint = New Vector(rawcoord.X, (firstreferencepoint.Y + secondreferencepoint.Y) / 2, rawcoord.Z)
                    offset = rawcoord.X - secondreferencepoint.X
                End If
        End Select
        DimDataUpdate()
        Move(0, 0, 0)
    End Sub

    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub

    ''' <summary>
    ''' Scales definitionPoint, both reference points and the text point about p1, applying sFactor
    ''' per axis to each point's direction from p1. Geometry, bounding box and display list are then
    ''' rebuilt, with BBoxupdate after DimDataUpdate because it reads the extension line ends.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)
        Dim normVec2 As Vector = (definitionPoint - p1).norm
        definitionPoint = p1 + (definitionPoint - p1).norm2 * New Vector(normVec2.X * sFactor.X, normVec2.Y * sFactor.Y, normVec2.Z * sFactor.Z)

        normVec2 = (firstreferencepoint - p1).norm
        firstreferencepoint = p1 + (firstreferencepoint - p1).norm2 * New Vector(normVec2.X * sFactor.X, normVec2.Y * sFactor.Y, normVec2.Z * sFactor.Z)

        normVec2 = (secondreferencepoint - p1).norm
        secondreferencepoint = p1 + (secondreferencepoint - p1).norm2 * New Vector(normVec2.X * sFactor.X, normVec2.Y * sFactor.Y, normVec2.Z * sFactor.Z)

        normVec2 = (midTextPoint - p1).norm
        midTextPoint = p1 + (midTextPoint - p1).norm2 * New Vector(normVec2.X * sFactor.X, normVec2.Y * sFactor.Y, normVec2.Z * sFactor.Z)


        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)


    End Sub

    ''' <summary>
    ''' Rotates the four stored points about the axis through p1 using RotateVectorAxis on each
    ''' offset from p1. Rotation is unchanged, so the result stays horizontal or vertical and
    ''' measures the rotated points along that axis.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

        Dim xz As Vector = (definitionPoint - p1)
        definitionPoint = RotateVectorAxis(xz, EksenPt2, Aci) + p1

        xz = (firstreferencepoint - p1)
        firstreferencepoint = RotateVectorAxis(xz, EksenPt2, Aci) + p1

        xz = (secondreferencepoint - p1)
        secondreferencepoint = RotateVectorAxis(xz, EksenPt2, Aci) + p1

        xz = (midTextPoint - p1)
        midTextPoint = RotateVectorAxis(xz, EksenPt2, Aci) + p1

        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies references, so the copy gets its own TextObj and a zero text size
    ''' instead of sharing the original's label.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = MyBase.MemberwiseClone()
        Dim dim1 As Size
        Dim txt As New TextObj
        CType(Obj, DimentionLinear).DimTextsize = dim1
        CType(Obj, DimentionLinear).TextObj = txt
        CopyEntStructure(Me, Obj)
    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub

    Public Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)

    End Sub
    ''' <summary>
    ''' Reflects the four stored points across the line p1–p2 and rebuilds. Rotation is unchanged,
    ''' so the orientation stays horizontal or vertical.
    ''' </summary>
    Public Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)
        definitionPoint = MirrorPoint(definitionPoint, p1, p2)
        firstreferencepoint = MirrorPoint(firstreferencepoint, p1, p2)
        secondreferencepoint = MirrorPoint(secondreferencepoint, p1, p2)
        midTextPoint = MirrorPoint(midTextPoint, p1, p2)

        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' k is the projection parameter of Pt onto the line, NoktaS the foot of the perpendicular, and
    ''' the result lies the same distance beyond the foot. Example: line (0,0)–(1,0) and point (2,3)
    ''' give k=2, foot (2,0), result (2,-3). Equal line points make the denominator zero and k NaN
    ''' or infinite.
    ''' </summary>
    Private Function MirrorPoint(ByVal Pt As Vector, ByVal LineP1 As Vector, ByVal LineP2 As Vector) As Vector
        Dim cc As Vector = Pt
        Dim k As Double = ((cc.X - LineP1.X) * (LineP2.X - LineP1.X) + (cc.Y - LineP1.Y) * (LineP2.Y - LineP1.Y) + (cc.Z - LineP1.Z) * (LineP2.Z - LineP1.Z)) / ((LineP2.X - LineP1.X) * (LineP2.X - LineP1.X) + (LineP2.Y - LineP1.Y) * (LineP2.Y - LineP1.Y) + (LineP2.Z - LineP1.Z) * (LineP2.Z - LineP1.Z))

        Dim NoktaS As New Vector(LineP1.X + k * (LineP2.X - LineP1.X), LineP1.Y + k * (LineP2.Y - LineP1.Y), LineP1.Z + k * (LineP2.Z - LineP1.Z))
        Dim uzaklik As Double = (cc - NoktaS).norm2
        Dim birimVector As Vector = (NoktaS - cc).norm
        Return NoktaS + birimVector * uzaklik
    End Function

    Public Overrides Sub LineWeightUpdate()
        ' burada diger linetype ozellikleride update ederiz. LineWeight gibi
        ' LineTypeScale

        UpdateEntityLineWeight(Me, _Layer, _LineWeight)

    End Sub

    ''' <summary>
    ''' Each world point maps to x*scale1.X−Panpt.X and y*scale1.Y−Panpt.Y, with Y negated for
    ''' GDI+'s downward axis. In black-and-white mode everything is black; otherwise pure white
    ''' becomes black so it shows on paper.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As Graphics, ByVal pen1 As Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim x1, y1, x2, y2 As Single
        Dim pn As Pen
        Dim Rengi As Color = pen1.Color
        Dim kalınlık As Double = pen1.Width
        If ActiveDoc1.PrintBlackandWhite Then
            Rengi = Color.Black
        Else
            Select Case MyDimStyle.ExtLineColor.Index
                Case 0, ColorValue.BYLAYER
                    Rengi = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    Rengi = System.Drawing.Color.FromArgb(MyDimStyle.ExtLineColor.R, MyDimStyle.ExtLineColor.G, MyDimStyle.ExtLineColor.B)
            End Select
            If Rengi.R = 255 And Rengi.G = 255 And Rengi.B = 255 Then Rengi = Color.Black

        End If

        Select Case MyDimStyle.ExtLineLineweight
            Case LineWeight.BYLAYER, LineWeight.BYBLOCK
                kalınlık = GetPenWidthPrint(_Layer._LineWeight, pen1)
            Case Else
                kalınlık = GetPenWidthPrint(MyDimStyle.ExtLineLineweight, pen1)
        End Select


        pn = New Pen(Rengi, kalınlık)
        x1 = CSng(firstreferencepoint.X * scale1.X - Panpt.X)
        y1 = CSng(firstreferencepoint.Y * scale1.Y - Panpt.Y)

        x2 = CSng(secondreferencepoint.X * scale1.X - Panpt.X)
        y2 = CSng(secondreferencepoint.Y * scale1.Y - Panpt.Y)

        ' Reference points print as filled squares one pen width wide.
        Gr.FillRectangle(New SolidBrush(pn.Color), x1 - pn.Width / 2, -y1 - pn.Width / 2, pn.Width, pn.Width)
        Gr.FillRectangle(New SolidBrush(pn.Color), x2 - pn.Width / 2, -y2 - pn.Width / 2, pn.Width, pn.Width)

        x1 = CSng(UzantiBasPt1.X * scale1.X - Panpt.X)
        y1 = CSng(UzantiBasPt1.Y * scale1.Y - Panpt.Y)
        x2 = CSng(UzantiSonPt1.X * scale1.X - Panpt.X)
        y2 = CSng(UzantiSonPt1.Y * scale1.Y - Panpt.Y)
        Gr.DrawLine(pn, x1, -y1, x2, -y2)

        x1 = CSng(UzantiBasPt2.X * scale1.X - Panpt.X)
        y1 = CSng(UzantiBasPt2.Y * scale1.Y - Panpt.Y)
        x2 = CSng(UzantiSonPt2.X * scale1.X - Panpt.X)
        y2 = CSng(UzantiSonPt2.Y * scale1.Y - Panpt.Y)
        Gr.DrawLine(pn, x1, -y1, x2, -y2)
        pn = Nothing


        If ActiveDoc1.PrintBlackandWhite Then
            Rengi = Color.Black
        Else

            Select Case MyDimStyle.DimLineColor.Index
                Case 0, ColorValue.BYLAYER
                    Rengi = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    Rengi = System.Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select
            If Rengi.R = 255 And Rengi.G = 255 And Rengi.B = 255 Then Rengi = Color.Black

        End If
        Select Case MyDimStyle.DimLineLineweight
            Case LineWeight.BYLAYER, LineWeight.BYBLOCK
                kalınlık = GetPenWidthPrint(_Layer._LineWeight, pen1)
            Case Else
                kalınlık = GetPenWidthPrint(MyDimStyle._DimLineKalinlik, pen1)
        End Select

        pn = New Pen(Rengi, kalınlık)
        x1 = CSng(DimP1.X * scale1.X - Panpt.X)
        y1 = CSng(DimP1.Y * scale1.Y - Panpt.Y)
        x2 = CSng(Dimp1_text.X * scale1.X - Panpt.X)
        y2 = CSng(Dimp1_text.Y * scale1.Y - Panpt.Y)
        Gr.DrawLine(pn, x1, -y1, x2, -y2)
        x1 = CSng(DimP2.X * scale1.X - Panpt.X)
        y1 = CSng(DimP2.Y * scale1.Y - Panpt.Y)
        x2 = CSng(Dimp2_text.X * scale1.X - Panpt.X)
        y2 = CSng(Dimp2_text.Y * scale1.Y - Panpt.Y)
        Gr.DrawLine(pn, x1, -y1, x2, -y2)


        If ActiveDoc1.PrintBlackandWhite Then
            Rengi = Color.Black
        Else

            Select Case MyDimStyle.DimLineColor.Index
                Case 0, ColorValue.BYLAYER
                    Rengi = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    Rengi = System.Drawing.Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
            End Select
            If Rengi.R = 255 And Rengi.G = 255 And Rengi.B = 255 Then Rengi = Color.Black

        End If
        pn = New Pen(Rengi, kalınlık)
        Dim aa As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * scale1.X

        x1 = CSng(DimP1.X * scale1.X - Panpt.X)
        y1 = CSng(DimP1.Y * scale1.Y - Panpt.Y)

        ' Arrows print through a temporary translate and rotate on the Graphics. The angle is
        ' negated because Y is flipped, and the transform is reset after each arrow.
        Gr.TranslateTransform(x1, -y1)
        Gr.RotateTransform(-(DimAngle + 180))
        MyDimStyle.DimArrow1.Print(Gr, pn, Panpt, New Vector(aa, aa, aa))
        Gr.ResetTransform()

        x1 = CSng(DimP2.X * scale1.X - Panpt.X)
        y1 = CSng(DimP2.Y * scale1.Y - Panpt.Y)

        Gr.TranslateTransform(x1, -y1)
        Gr.RotateTransform(-DimAngle)
        MyDimStyle.DimArrow2.Print(Gr, pn, Panpt, New Vector(aa, aa, aa))
        Gr.ResetTransform()
        If ActiveDoc1.PrintBlackandWhite Then
            Rengi = Color.Black
        Else
            Select Case MyDimStyle.TextColor.Index
                Case 0, ColorValue.BYLAYER
                    Rengi = System.Drawing.Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                Case Else
                    Rengi = System.Drawing.Color.FromArgb(MyDimStyle.TextColor.R, MyDimStyle.TextColor.G, MyDimStyle.TextColor.B)
            End Select
            If Rengi.R = 255 And Rengi.G = 255 And Rengi.B = 255 Then Rengi = Color.Black

        End If
        ' The label prints with the dimension's selection state and current text style, in the
        ' resolved text color.
        TextObj.Selected = Selected
        TextObj.TextStyle = MyDimStyle.TextStyle

        pn = New Pen(Rengi, kalınlık)
        TextObj.Print(Gr, pn, Panpt, scale1)
        Gr.ResetTransform()
    End Sub

    ''' <summary>
    ''' Returns color index, layer and line weight, in that order, to the property editor.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As ArrayList)
        Dim PropList As New ArrayList
        PropList.Add(Me._Color.Index)
        PropList.Add(Me.Layer)
        PropList.Add(Me._LineWeight)
        Prop = PropList
    End Sub

    ''' <summary>
    ''' An entry equal to Multiple means the selection has differing values, and that property is
    ''' left unchanged.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As ArrayList)
        If Not Prop(0).ToString = Multiple Then _Color.Index = Prop(0)
        If Not Prop(1).ToString = Multiple Then Layer = Prop(1)
        If Not Prop(4).ToString = Multiple Then _LineWeight = Prop(4)
    End Sub


    ''' <summary>
    ''' Setting looks the style up by name in the document, then rebuilds geometry, display list and
    ''' bounding box.
    ''' </summary>
    <DisplayName("Dimention Style"),
Category("Styles"),
    TypeConverter(GetType(UITypeEditor_DimStyles)),
DefaultValue(""),
    [ReadOnly](False)> Public Property Style() As String
        Get
            Return MyDimStyle.name
        End Get
        Set(ByVal Value As String)
            MyDimStyle = ActiveDoc1.DimensionStyles.item(Value)
            DimDataUpdate()
            regen()
            BBoxupdate()

        End Set
    End Property
    ''' <summary>
    ''' Getters round to 4 decimals (1.234567 shows 1.2346), while setters store the exact value and
    ''' rebuild through DimDataUpdate, regen and BBoxupdate.
    ''' </summary>
    <DisplayName("First reference X"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property firstrefx() As Double
        Get
            Return Math.Round(firstreferencepoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            firstreferencepoint.X = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("First reference Y"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property firstrefy() As Double
        Get
            Return Math.Round(firstreferencepoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            firstreferencepoint.Y = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Second reference X"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property Secondrefx() As Double
        Get
            Return Math.Round(secondreferencepoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            secondreferencepoint.X = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Second reference Y"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property secondrefy() As Double
        Get
            Return Math.Round(secondreferencepoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            secondreferencepoint.Y = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("Text pos X"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property TextPosx() As Double
        Get
            Return Math.Round(midTextPoint.X, 4)
        End Get
        Set(ByVal Value As Double)
            midTextPoint.X = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    <DisplayName("Text pos Y"),
Category("Geometry"),
DefaultValue("0.0"),
[ReadOnly](False)> Public Property TextPosy() As Double
        Get
            Return Math.Round(midTextPoint.Y, 4)
        End Get
        Set(ByVal Value As Double)
            midTextPoint.Y = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
    ''' <summary>
    ''' Setting an empty string returns the label to the measured value with prefix and suffix.
    ''' </summary>
    <DisplayName("Text Override"),
Category("User Text"),
DefaultValue(""),
[ReadOnly](False)> Public Property TextOverride() As String
        Get
            Return userText
        End Get
        Set(ByVal Value As String)
            userText = Value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

End Class
