' Models a horizontal or vertical linear dimension. Two reference points and a user-placed text
' point determine the extension lines, the dimension line, the arrows and the measurement text.
' DimDataUpdate is the central recomputation: from those three points and MyDimStyle it derives
' offset, the direction vectors, the extension-line and dimension-line points, the rounded
' measurement string, and TextObj's origin and angle. The editing paths (MoveEnd, MoveGrip,
' ScaleEnd, RotateEnd, MirrorEnd and the property-grid setters) change the stored points and then
' call DimDataUpdate, so the derived fields are current only after it runs. Print reads those
' derived fields and draws with System.Drawing, so MyDimStyle must be assigned before either
' method is used.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Linq
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports PropertyGridEx
Imports Primitives = ObjLib

''' <summary>
''' Entity subclass whose constructor tags it as EntityType.Dimentions; all drawing geometry lives
''' in the public fields below.
''' </summary>
Public Class DimentionTaslak
    Inherits Entity

    ''' <summary>
    ''' The two measured points. After a grip drag of the text point, they are reordered so the
    ''' first has the smaller X for a horizontal dimension or the smaller Y for a vertical one.
    ''' </summary>
    Public firstreferencepoint As Vector
    Public secondreferencepoint As Vector
    ''' <summary>
    ''' User-placed text position. DimDataUpdate reads only its Y when Rotation is 0, or its X when
    ''' Rotation is ±90, and turns that coordinate into offset.
    ''' </summary>
    Public midTextPoint As Vector
    Public ColorCurrent As Vector
    ''' <summary>
    ''' Signed distance from secondreferencepoint to the dimension line across the measured axis,
    ''' recomputed in DimDataUpdate. Its sign sets which way the extension-line gaps and overshoots
    ''' point.
    ''' </summary>
    Public offset As Double
    ''' <summary>
    ''' Only 0 (horizontal) or ±90 (vertical) survive DimDataUpdate; any other value is reset to 0
    ''' there.
    ''' </summary>
    Public Rotation As Double
    Public definitionPoint As Vector
    Public FirstLineStrtPt As Vector
    Public FirstLineEndPt As Vector
    Public SecondLineStrtPt As Vector
    Public SecondLineEndPt As Vector
    Public MyDimStyle As DimensionStyle
    Public dimensionType As DimensionType
    Public attachmentPoint As MTextAttachmentPoint
    Public lineSpacingStyle As MTextLineSpacingStyle
    Public userText As String
    Public DimText As String
    Public DimTextsize As SizeF
    Public TextAngle As Double
    Public TextObj As New TextObj
    Public DimVector As Vector
    ''' <summary>
    ''' Unit directions from each reference point toward the dimension line. YonVec1 is reversed
    ''' when the dimension line lies between the two reference points, so the two extension lines
    ''' then run in opposite directions.
    ''' </summary>
    Public YonVec1 As Vector
    Public YonVec2 As Vector
    ''' <summary>
    ''' UzantiPt1 and UzantiPt2 are where the extension lines meet the dimension line. The Bas
    ''' points are the extension-line starts, set back from the reference points by ExtLineOffset.
    ''' The Son points are the ends, past the dimension line by ExtLineExtend. Both distances are
    ''' scaled by DimScaleOverall.
    ''' </summary>
    Public UzantiPt1 As Vector
    Public UzantiPt2 As Vector
    Public UzantiBasPt1 As Vector
    Public UzantiBasPt2 As Vector
    Public UzantiSonPt1 As Vector
    Public UzantiSonPt2 As Vector
    ''' <summary>
    ''' DimP1 and DimP2 are the arrow tips. Dimp1_text and Dimp2_text are the inner ends of the two
    ''' dimension-line halves; they meet at the midpoint unless centred text opens a gap between
    ''' them.
    ''' </summary>
    Public DimP1 As Vector
    Public Dimp1_text As Vector
    Public DimP2 As Vector
    Public Dimp2_text As Vector
    ''' <summary>
    ''' Either 0 or 90 after DimDataUpdate; Print rotates the arrow glyphs by it.
    ''' </summary>
    Public DimAngle As Double
    Public Angular1 As Double
    Public angular2 As Double
    Private cfx As Boolean
    Public lineSpacing As Double
    Public OzelRenk As Integer
#Region "Constructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Every input point has its Z forced to 0, a missing colour becomes ACI 256 (ByLayer), and
    ''' line type scale starts at 1. MyDimStyle is not assigned here, so it must be set before
    ''' DimDataUpdate or Print is called.
    ''' </summary>
    Public Sub New(ByVal FirstRefPt As Vector, ByVal SecondRefPt As Vector, ByVal Tp As Integer, ByVal midtextPoint1 As Vector, ByVal RotatedAngle As Double, ByVal ID As Integer, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As Integer)
        'Diğer özellikleri aktar
        FirstRefPt.Z = 0
        SecondRefPt.Z = 0
        midtextPoint1.Z = 0
        Type = Primitives.EntityType.Dimentions
        Me.ID = ID
        _Layer = LayerName
        _Color = colors

        If _Color Is Nothing Then
            _Color = New AciColor(256)
        End If

        Rotation = RotatedAngle
        MyLineType = CizgiTip
        _LineTypeScale = 1
        _LineWeight = lineweight1
        firstreferencepoint = FirstRefPt
        secondreferencepoint = SecondRefPt
        dimensionType = DimensionType.Linear
        midTextPoint = midtextPoint1
        InitEntity(Me)
    End Sub
#End Region
#Region "Dimension Specific"

    ''' <summary>
    ''' Rebuilds every derived field from the two reference points, midTextPoint, Rotation and
    ''' MyDimStyle. Example, horizontal: refs (0,0) and (10,0) with text at (5,3) give offset 3,
    ''' DimP1 (0,3) and DimP2 (10,3).
    ''' </summary>
    Public Sub DimDataUpdate()
        firstreferencepoint.Z = 0
        secondreferencepoint.Z = 0
        midTextPoint.Z = 0

        ' Any rotation other than exactly 90 or -90 collapses to 0, so only horizontal and
        ' vertical dimensions are produced.
        If Math.Abs(Rotation) <> 90 Then Rotation = 0
        If Rotation = 0 Then
            ' Horizontal dimensions measure the offset in Y from the second reference point;
            ' vertical ones measure it in X.
            offset = midTextPoint.Y - secondreferencepoint.Y
        Else
            offset = midTextPoint.X - secondreferencepoint.X
        End If


        Dim offsetval As Double = offset
        Dim switcher As Integer = 1
        Dim switcher2 As Integer = 1

        ' A negative offset means the dimension line is below or left of the second point. Both
        ' switchers then flip, so the extension-line gaps and overshoots point the other way.
        If offset < 0 Then
            switcher = -1
            switcher2 = -1
        End If

        Dim AynaXOK As Boolean = False
        Select Case Rotation
            Case 0
                DimVector = New Vector(1, 0, 0)
                YonVec1 = New Vector(0, 1, 0)
                YonVec2 = New Vector(0, 1, 0)
                DimAngle = 0
                TextAngle = DimAngle
                UzantiPt2 = secondreferencepoint + YonVec2 * offset
                ' Tests whether the dimension line's Y lies strictly between the two reference Ys.
                ' Example: refs (0,0) and (10,5) with text Y 2 give offset -3 and UzantiPt2
                ' (10,2). Since 2 lies between 0 and 5, YonVec1 becomes (0,-1).
                If UzantiPt2.Y > firstreferencepoint.Y And UzantiPt2.Y < secondreferencepoint.Y Then
                    YonVec1 *= -1
                    AynaXOK = True
                End If
                If UzantiPt2.Y < firstreferencepoint.Y And UzantiPt2.Y > secondreferencepoint.Y Then
                    YonVec1 *= -1
                    AynaXOK = True
                End If
                ' The first point is placed from offsetval and then given UzantiPt2's Y, so both
                ' extension lines end on one dimension line even when the reference heights
                ' differ. In the example above, UzantiPt1 becomes (0,3) and then (0,2).
                UzantiPt1 = firstreferencepoint + YonVec1 * offsetval
                UzantiPt1.Y = UzantiPt2.Y
                DimP1 = UzantiPt1
                DimP2 = UzantiPt2
                DimP1.Y = DimP2.Y
            Case 90, -90
                DimVector = New Vector(0, 1, 0)
                YonVec1 = New Vector(1, 0, 0)
                YonVec2 = New Vector(1, 0, 0)
                DimAngle = 90
                TextAngle = 90
                UzantiPt2 = secondreferencepoint + YonVec2 * offset
                ' Same between-the-references test as the horizontal case, done on X.
                If UzantiPt2.X > firstreferencepoint.X And UzantiPt2.X < secondreferencepoint.X Then
                    YonVec1 *= -1
                    AynaXOK = True
                End If
                If UzantiPt2.X < firstreferencepoint.X And UzantiPt2.X > secondreferencepoint.X Then
                    YonVec1 *= -1
                    AynaXOK = True
                End If
                UzantiPt1 = firstreferencepoint + YonVec1 * offsetval
                UzantiPt1.X = UzantiPt2.X
                DimP1 = UzantiPt1
                DimP2 = UzantiPt2
                DimP1.X = DimP2.X
            Case Else
                ' Rotation is 0, 90 or -90 here, so this branch is not reached. Only DimVector
                ' is set, so the extension and dimension points keep the values they already held.
                DimVector = (secondreferencepoint - firstreferencepoint).norm()
        End Select

        ' Both gap ends default to the middle of the dimension line, so without a text gap the two
        ' drawn halves join there.
        Dimp1_text = (DimP1 + DimP2) / 2
        Dimp2_text = (DimP1 + DimP2) / 2

        ' In the mirrored example, the first extension line runs up from (0,off) to (0,2+ext). The
        ' second runs down from (10,5-off) to (10,2-ext), where off and ext are the scaled
        ' ExtLineOffset and ExtLineExtend.
        UzantiBasPt1 = firstreferencepoint + YonVec1 * switcher * MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall
        UzantiSonPt1 = UzantiPt1 + YonVec1 * switcher * MyDimStyle.ExtLineExtend * MyDimStyle.DimScaleOverall
        UzantiBasPt2 = secondreferencepoint + YonVec2 * switcher2 * MyDimStyle.ExtLineOffset * MyDimStyle.DimScaleOverall
        UzantiSonPt2 = UzantiPt2 + YonVec2 * switcher2 * MyDimStyle.ExtLineExtend * MyDimStyle.DimScaleOverall
        ' When the extension lines run the same way, both overshoot ends are put on one line. In
        ' the mirrored case they sit on opposite sides of the dimension line, so they are left
        ' apart.
        If AynaXOK = False Then
            If Rotation = 0 Then
                UzantiSonPt1.Y = UzantiSonPt2.Y
            Else
                UzantiSonPt1.X = UzantiSonPt2.X
            End If
        End If

        ' Measured length is the distance between the arrow tips times DimScaleLinear, rounded to
        ' LengthPrecision decimals and stored as a string. For tips 10 apart with scale 1, the
        ' result is 10.
        DimText = Math.Round(Distance(DimP1, DimP2) * MyDimStyle.DimScaleLinear, MyDimStyle.LengthPrecision)

        ' DIMTIH 0 keeps the text horizontal and 1 aligns it with the dimension. Any other value
        ' leaves TextObj's angle unchanged.
        Select Case MyDimStyle.DIMTIH
            Case 0
                TextObj.Angle.Z = 0
            Case 1
                TextObj.Angle.Z = TextAngle
        End Select
        ' An empty override shows prefix, measurement and suffix on three lines. Any other
        ' override replaces all three.
        If userText = "" Then
            TextObj.textStr = MyDimStyle.prefix & vbCrLf & DimText & vbCrLf & MyDimStyle.suffix
        Else
            TextObj.textStr = userText
        End If
        ' A style font size of 0 falls back to the style's TextHeight; the chosen size is then
        ' scaled by DimScaleOverall.
        Dim scaletext As Double = MyDimStyle.TextStyle.FontSize
        If scaletext = 0 Then
            scaletext = MyDimStyle.TextHeight
        End If
        TextObj.FontSize = scaletext * MyDimStyle.DimScaleOverall
        TextObj.TextStyle = MyDimStyle.TextStyle
        TextObj._Layer = _Layer
        TextObj._Color = New AciColor(256)
        ' The text is measured after resetting Points(1) to the origin. Only the width and height
        ' of its bounding box are kept, for the placement below.
        TextObj.Points(1) = New Vector(0, 0, 0)
        TextObj.BBoxupdate()
        DimTextsize = New SizeF(TextObj.BOundingBox.Width, TextObj.BOundingBox.Height)

        Dim mid As Vector = (UzantiPt1 + UzantiPt2) / 2
        If Rotation = 0 Then
            ' DIMTAD 1 lifts the text above the line by TextOffset and leaves the line unbroken.
            ' Otherwise the text is centred on the line, and the gap ends pull back from mid by
            ' half the text width plus TextOffset. Example: width 4, TextOffset 0.5, scale 1 and
            ' mid (5,3) give a gap from (2.5,3) to (7.5,3).
            If MyDimStyle.DIMTAD = 1 Then
                'A: Text üstte ise
                TextObj.Origin = mid - DimVector * DimTextsize.Width / 2 + YonVec2 * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            Else
                'A: Text bölünerek
                TextObj.Origin = mid - DimVector * DimTextsize.Width / 2 - YonVec2 * TextObj.BOundingBox.Height / 2
                Dimp1_text = mid - DimVector * (DimTextsize.Width / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
                Dimp2_text = mid + DimVector * (DimTextsize.Width / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            End If
        Else
            ' Vertical case: when the dimension line is right of the first reference point, the
            ' text turns to -90. YonVec2 and DimVector are reversed so the origin offsets below
            ' mirror to match.
            If mid.X > firstreferencepoint.X Then
                TextAngle = -90
                YonVec2 *= -1
                DimVector *= -1
                TextObj.Angle.Z = TextAngle
            End If
            ' With horizontal text the angle returns to 0, and this second flip undoes the first,
            ' restoring the vectors set in the Select.
            If MyDimStyle.DIMTIH = 0 Then
                TextObj.Angle.Z = 0
                If mid.X > firstreferencepoint.X Then
                    YonVec2 *= -1
                    DimVector *= -1
                End If
            End If
            ' Vertical placement steps along the dimension by half the text height and across it
            ' by half the width. The centred branches open a gap along Y, sized from the height.
            ' DIMTAD 1 with DIMTIH 0 falls to the last branch, which also centres the text.
            If MyDimStyle.DIMTAD = 1 And MyDimStyle.DIMTIH = 1 Then
                TextObj.Origin = mid - DimVector * DimTextsize.Height / 2 - YonVec2 * (MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            ElseIf MyDimStyle.DIMTIH = 1 Then
                TextObj.Origin = mid - DimVector * DimTextsize.Height / 2 + YonVec2 * TextObj.BOundingBox.Width / 2
                'define text box points
                Dimp1_text = mid - New Vector(0, 1, 0) * (DimTextsize.Height / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
                Dimp2_text = mid + New Vector(0, 1, 0) * (DimTextsize.Height / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall)
            Else
                TextObj.Origin = mid - DimVector * DimTextsize.Height / 2 - YonVec2 * TextObj.BOundingBox.Width / 2
                'define text box points
                Dimp1_text = (mid - New Vector(0, 1, 0) * (DimTextsize.Height / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
                Dimp2_text = (mid + New Vector(0, 1, 0) * (DimTextsize.Height / 2 + MyDimStyle.TextOffset * MyDimStyle.DimScaleOverall))
            End If
        End If
        ' Regeneration comes last, after the string, size, style, angle and origin are all set.
        TextObj.regen()
    End Sub

    Public Overrides Sub BBoxupdate()


    End Sub
    Public Overrides Sub Draw()
    End Sub


    Public Overrides Sub regen()

    End Sub


    Public Overrides Sub drawalt()

    End Sub

    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
    End Sub
    Public Overrides Function GetList() As String
        Return ""
    End Function

    ''' <summary>
    ''' Shifts every stored point by (dx,dy,dz), then rebuilds. DimP1, DimP2 and the text are not
    ''' shifted directly; DimDataUpdate recomputes them from the moved reference and text points.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Dim dV As New Vector(dx, dy, dz)
        definitionPoint += dV
        FirstLineStrtPt += dV
        FirstLineEndPt += dV
        SecondLineStrtPt += dV
        SecondLineEndPt += dV
        firstreferencepoint += dV
        secondreferencepoint += dV
        midTextPoint += dV
        UzantiBasPt1 += dV
        UzantiBasPt2 += dV
        UzantiSonPt1 += dV
        UzantiSonPt2 += dV

        DimDataUpdate()
    End Sub

    ''' <summary>
    ''' Grips 1 and 2 replace a reference point. Grip 3 moves the text and can switch between
    ''' horizontal and vertical. Any other grip number changes nothing before the rebuild.
    ''' </summary>
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo

            Case 1
                firstreferencepoint = rawcoord
            Case 2
                secondreferencepoint = rawcoord
            Case 3
                midTextPoint = rawcoord
                ' Text left or right of both references makes the dimension vertical; text above
                ' or below both makes it horizontal. The Y tests run last, so a point outside both
                ' ranges on both axes gives 0. A point inside both ranges keeps the current
                ' Rotation.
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

                ' Reorders the references so the first is the lower one (vertical) or the left one
                ' (horizontal).
                If Rotation = 90 Then
                    If firstreferencepoint.Y > secondreferencepoint.Y Then
                        Dim oldpoint As Vector = firstreferencepoint
                        firstreferencepoint = secondreferencepoint
                        secondreferencepoint = oldpoint
                    End If
                Else
                    If firstreferencepoint.X > secondreferencepoint.X Then
                        Dim oldpoint As Vector = firstreferencepoint
                        firstreferencepoint = secondreferencepoint
                        secondreferencepoint = oldpoint
                    End If
                End If
                ' The text point is snapped to the midpoint along the measured axis. Example: refs
                ' (0,0) and (10,0) dragged to (4,-6) give Rotation 0, midTextPoint (5,-6) and
                ' offset -6.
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
    ''' Each stored point's offset from p1 is rebuilt as norm2 of that offset times its norm
    ''' direction, with the direction's components multiplied per axis by sFactor. Here norm2 is the
    ''' size, as in MirrorPointLine's distance. DimDataUpdate then rebuilds the derived points.
    ''' </summary>
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

        Dim d1 As Vector = (definitionPoint - p1).norm
        definitionPoint = p1 + (definitionPoint - p1).norm2 * New Vector(d1.X * sFactor.X, d1.Y * sFactor.Y, d1.Z * sFactor.Z)
        Dim d2 As Vector = (FirstLineStrtPt - p1).norm
        FirstLineStrtPt = p1 + (FirstLineStrtPt - p1).norm2 * New Vector(d2.X * sFactor.X, d2.Y * sFactor.Y, d2.Z * sFactor.Z)
        Dim d3 As Vector = (FirstLineEndPt - p1).norm
        FirstLineEndPt = p1 + (FirstLineEndPt - p1).norm2 * New Vector(d3.X * sFactor.X, d3.Y * sFactor.Y, d3.Z * sFactor.Z)
        Dim d4 As Vector = (SecondLineStrtPt - p1).norm
        SecondLineStrtPt = p1 + (SecondLineStrtPt - p1).norm2 * New Vector(d4.X * sFactor.X, d4.Y * sFactor.Y, d4.Z * sFactor.Z)
        Dim d5 As Vector = (SecondLineEndPt - p1).norm
        SecondLineEndPt = p1 + (SecondLineEndPt - p1).norm2 * New Vector(d5.X * sFactor.X, d5.Y * sFactor.Y, d5.Z * sFactor.Z)
        Dim d6 As Vector = (firstreferencepoint - p1).norm
        firstreferencepoint = p1 + (firstreferencepoint - p1).norm2 * New Vector(d6.X * sFactor.X, d6.Y * sFactor.Y, d6.Z * sFactor.Z)
        Dim d7 As Vector = (secondreferencepoint - p1).norm
        secondreferencepoint = p1 + (secondreferencepoint - p1).norm2 * New Vector(d7.X * sFactor.X, d7.Y * sFactor.Y, d7.Z * sFactor.Z)
        Dim d8 As Vector = (midTextPoint - p1).norm
        midTextPoint = p1 + (midTextPoint - p1).norm2 * New Vector(d8.X * sFactor.X, d8.Y * sFactor.Y, d8.Z * sFactor.Z)
        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub

    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)


    End Sub

    ''' <summary>
    ''' Each stored point is turned about p1: its offset from p1 goes through RotateVectorAxis with
    ''' EksenPt2 and Aci, and p1 is added back. Rotation itself is not changed, so DimDataUpdate
    ''' rebuilds the dimension with the same horizontal or vertical orientation.
    ''' </summary>
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)
        Dim vec As Vector = definitionPoint - p1
        definitionPoint = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = FirstLineStrtPt - p1
        FirstLineStrtPt = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = FirstLineEndPt - p1
        FirstLineEndPt = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = SecondLineStrtPt - p1
        SecondLineStrtPt = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = SecondLineEndPt - p1
        SecondLineEndPt = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = firstreferencepoint - p1
        firstreferencepoint = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = secondreferencepoint - p1
        secondreferencepoint = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        vec = midTextPoint - p1
        midTextPoint = RotateVectorAxis(vec, EksenPt2, Aci) + p1
        DimDataUpdate()
        BBoxupdate()
        regen()
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies fields shallowly, so the copy would otherwise share TextObj with the
    ''' original. It gets a fresh TextObj and an empty DimTextsize instead, and CopyEntStructure
    ''' handles the shared entity data.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = CType(MemberwiseClone(), DimentionTaslak)
        Dim d As Size = New Size
        Dim t As New TextObj
        'taşınmayacak olanları default döndür.
        CType(Obj, DimentionTaslak).DimTextsize = d
        CType(Obj, DimentionTaslak).TextObj = t
        CopyEntStructure(Me, Obj)
    End Sub

    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)
    End Sub

    Public Overrides Sub Mirror(p1 As Vector, p2 As Vector)

    End Sub

    ''' <summary>
    ''' Reflects every stored point across the line through p1 and p2, then rebuilds the derived
    ''' points.
    ''' </summary>
    Public Overrides Sub MirrorEnd(p1 As Vector, p2 As Vector)

        definitionPoint = MirrorPointLine(Me.definitionPoint, p1, p2)
        FirstLineStrtPt = MirrorPointLine(Me.FirstLineStrtPt, p1, p2)
        FirstLineEndPt = MirrorPointLine(Me.FirstLineEndPt, p1, p2)
        SecondLineStrtPt = MirrorPointLine(Me.SecondLineStrtPt, p1, p2)
        SecondLineEndPt = MirrorPointLine(Me.SecondLineEndPt, p1, p2)
        firstreferencepoint = MirrorPointLine(Me.firstreferencepoint, p1, p2)
        secondreferencepoint = MirrorPointLine(Me.secondreferencepoint, p1, p2)
        midTextPoint = MirrorPointLine(Me.midTextPoint, p1, p2)


        'Bbox oluştur yönlendir
        DimDataUpdate()
        BBoxupdate()

        'Entityi yeniden üret (kopyala ve regenin içine at)
        regen()

    End Sub

    ''' <summary>
    ''' Reflects a point across the infinite line p1-p2. u is the projection parameter dot(x-p1,
    ''' p2-p1) / |p2-p1|², closestpoint is the foot of the perpendicular, and the result lies the
    ''' same distance beyond it. Example: line (0,0)-(10,0) and point (3,4) give u 0.3, foot (3,0),
    ''' dist 4 and result (3,-4).
    ''' </summary>
    Private Function MirrorPointLine(ByVal testpoint As Vector, ByVal p1 As Vector, ByVal p2 As Vector) As Vector

        'Verilen iki noktanın oluşturduğu çizgiye göre ayna noktayı döndürür

        Dim x1 As Vector = testpoint
        Dim u As Double = ((x1.X - p1.X) * (p2.X - p1.X) + (x1.Y - p1.Y) * (p2.Y - p1.Y) + (x1.Z - p1.Z) * (p2.Z - p1.Z)) / ((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z))

        Dim closestpoint As New Vector(p1.X + u * (p2.X - p1.X), p1.Y + u * (p2.Y - p1.Y), p1.Z + u * (p2.Z - p1.Z))
        Dim dist As Double = (x1 - closestpoint).norm2

        Dim direction As Vector = (closestpoint - x1).norm
        Dim mirroredpoint As Vector = closestpoint + direction * dist

        Return mirroredpoint
    End Function

    Public Overrides Sub LineWeightUpdate()
        UpdateEntityLineWeight(Me, _Layer, _LineWeight)

    End Sub


    ''' <summary>
    ''' Draws in two passes. Pass 0 draws the reference-point markers and extension lines; pass 1
    ''' draws the dimension-line halves, arrows and text. Each coordinate maps as value times scale1
    ''' minus Panpt, with Y negated because GDI+ Y grows downward.
    ''' </summary>
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)
        Dim X1, X2, Y1, Y2 As Single
        For i As Integer = 0 To 1
            Dim mypen As Pen
            Dim clr As Color = pen1.Color
            Dim lw As Double = pen1.Width
            Select Case i
                Case 0

                    ' While a macro runs, everything prints black. Otherwise ACI index 0 or 256
                    ' takes the layer colour, and pure white is printed as black.
                    If ActiveDoc1.MacroRunning Then
                        clr = Color.Black
                    Else
                        Select Case MyDimStyle.ExtLineColor.Index
                            Case 0, 256
                                clr = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                            Case Else
                                clr = Color.FromArgb(MyDimStyle.ExtLineColor.R, MyDimStyle.ExtLineColor.G, MyDimStyle.ExtLineColor.B)
                        End Select
                        If clr.R = 255 And clr.G = 255 And clr.B = 255 Then
                            clr = Color.Black
                        End If
                    End If
                    ' A ByBlock or ByLayer lineweight takes the layer's weight; GetPenWidthPrint
                    ' converts the chosen weight into a pen width.
                    Select Case MyDimStyle.ExtLineLineweight
                        Case LineWeight.BY_BLOCK, LineWeight.BY_LAYER
                            lw = GetPenWidthPrint(_Layer._LineWeight, pen1)
                        Case Else
                            lw = GetPenWidthPrint(MyDimStyle.ExtLineLineweight, pen1)
                    End Select
                    mypen = New Pen(clr, lw)
                    X1 = firstreferencepoint.X * scale1.X - Panpt.X
                    Y1 = firstreferencepoint.Y * scale1.Y - Panpt.Y
                    X2 = secondreferencepoint.X * scale1.X - Panpt.X
                    Y2 = secondreferencepoint.Y * scale1.Y - Panpt.Y
                    ' Filled squares one pen width wide mark both reference points.
                    Using br As New SolidBrush(mypen.Color)
                        Gr.FillRectangle(br, X1 - mypen.Width / 2, (-Y1) - mypen.Width / 2, mypen.Width, mypen.Width)
                        Gr.FillRectangle(br, X2 - mypen.Width / 2, (-Y2) - mypen.Width / 2, mypen.Width, mypen.Width)
                    End Using

                    X1 = UzantiBasPt1.X * scale1.X - Panpt.X
                    Y1 = UzantiBasPt1.Y * scale1.Y - Panpt.Y
                    X2 = UzantiSonPt1.X * scale1.X - Panpt.X
                    Y2 = UzantiSonPt1.Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(mypen, X1, -Y1, X2, -Y2)
                    X1 = UzantiBasPt2.X * scale1.X - Panpt.X
                    Y1 = UzantiBasPt2.Y * scale1.Y - Panpt.Y
                    X2 = UzantiSonPt2.X * scale1.X - Panpt.X
                    Y2 = UzantiSonPt2.Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(mypen, X1, -Y1, X2, -Y2)
                    mypen.Dispose()
                    mypen = Nothing
                Case 1
                    If ActiveDoc1.MacroRunning Then
                        clr = Color.Black
                    Else
                        Select Case MyDimStyle.DimLineColor.Index
                            Case 0, 256
                                clr = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                            Case Else
                                clr = Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
                        End Select
                        If clr.R = 255 And clr.G = 255 And clr.B = 255 Then
                            clr = Color.Black
                        End If
                    End If
                    Select Case MyDimStyle.DimLineLineweight
                        Case LineWeight.BY_BLOCK, LineWeight.BY_LAYER
                            lw = GetPenWidthPrint(_Layer._LineWeight, pen1)
                        Case Else
                            lw = GetPenWidthPrint(MyDimStyle._DimLineKalinlik, pen1)
                    End Select
                    mypen = New Pen(clr, lw)
                    ' Each half runs from an arrow tip to its gap end, so centred text leaves the
                    ' middle undrawn.
                    X1 = DimP1.X * scale1.X - Panpt.X
                    Y1 = DimP1.Y * scale1.Y - Panpt.Y
                    X2 = Dimp1_text.X * scale1.X - Panpt.X
                    Y2 = Dimp1_text.Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(mypen, X1, -Y1, X2, -Y2)

                    X1 = DimP2.X * scale1.X - Panpt.X
                    Y1 = DimP2.Y * scale1.Y - Panpt.Y
                    X2 = Dimp2_text.X * scale1.X - Panpt.X
                    Y2 = Dimp2_text.Y * scale1.Y - Panpt.Y
                    Gr.DrawLine(mypen, X1, -Y1, X2, -Y2)

                    If ActiveDoc1.MacroRunning Then
                        clr = Color.Black
                    Else
                        Select Case MyDimStyle.DimLineColor.Index
                            Case 0, 256
                                clr = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                            Case Else
                                clr = Color.FromArgb(MyDimStyle.DimLineColor.R, MyDimStyle.DimLineColor.G, MyDimStyle.DimLineColor.B)
                        End Select
                        If clr.R = 255 And clr.G = 255 And clr.B = 255 Then
                            clr = Color.Black
                        End If
                    End If


                    mypen.Dispose()
                    mypen = New Pen(clr, lw)
                    ' Arrow size combines ArrowSize, DimScaleOverall and only the X print scale.
                    Dim ArjSize As Double = MyDimStyle.ArrowSize * MyDimStyle.DimScaleOverall * scale1.X
                    X1 = DimP1.X * scale1.X - Panpt.X
                    Y1 = DimP1.Y * scale1.Y - Panpt.Y
                    ' Each glyph is drawn in a frame moved to its tip. The first is turned a
                    ' further 180° so the two face opposite ways, and the angles are negated
                    ' because Y is flipped.
                    Gr.TranslateTransform(X1, -Y1)
                    Gr.RotateTransform(-(DimAngle + 180))
                    MyDimStyle.DimArrow1.Print(Gr, mypen, Panpt, New Vector(ArjSize, ArjSize, ArjSize))
                    ' Resetting after each glyph returns later coordinates to page space.
                    Gr.ResetTransform()

                    X1 = DimP2.X * scale1.X - Panpt.X
                    Y1 = DimP2.Y * scale1.Y - Panpt.Y
                    Gr.TranslateTransform(X1, -Y1)
                    Gr.RotateTransform(-(DimAngle))
                    MyDimStyle.DimArrow2.Print(Gr, mypen, Panpt, New Vector(ArjSize, ArjSize, ArjSize))
                    Gr.ResetTransform()
                    If ActiveDoc1.MacroRunning Then
                        clr = Color.Black
                    Else
                        Select Case MyDimStyle.TextColor.Index
                            Case 0, 256
                                clr = Color.FromArgb(_Layer.color.R, _Layer.color.G, _Layer.color.B)
                            Case Else
                                clr = Color.FromArgb(MyDimStyle.TextColor.R, MyDimStyle.TextColor.G, MyDimStyle.TextColor.B)
                        End Select
                        If clr.R = 255 And clr.G = 255 And clr.B = 255 Then
                            clr = Color.Black
                        End If
                    End If

                    ' The text takes the entity's selection state and the current style before
                    ' printing with its own pen.
                    TextObj.Selected = Selected
                    TextObj.TextStyle = MyDimStyle.TextStyle
                    mypen.Dispose()
                    mypen = New Pen(clr, lw)
                    TextObj.Print(Gr, mypen, Panpt, scale1)
                    mypen.Dispose()
                    Gr.ResetTransform()

            End Select
        Next

    End Sub
    ''' <summary>
    ''' The list order is colour index, layer, then lineweight.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim Array1 As New ArrayList
        Array1.Add(_Color.Index)
        Array1.Add(Layer)
        Array1.Add(_LineWeight)
        Prop = Array1
    End Sub

    ''' <summary>
    ''' Entries equal to the current language's MultiValue text are skipped, so those properties
    ''' keep their present values.
    ''' </summary>
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        If Prop(0).ToString <> Translations.CurrentLanguage.MultiValue Then _Color.Index = Prop(0)
        If Prop(1).ToString <> Translations.CurrentLanguage.MultiValue Then Layer = Prop(1)
        If Prop(4).ToString <> Translations.CurrentLanguage.MultiValue Then _LineWeight = Prop(4)
    End Sub

    ''' <summary>
    ''' Setting a name looks the style up in the active document's styles, then recomputes and
    ''' regenerates.
    ''' </summary>
    <DisplayName("Dimention Style"), TypeConverter(GetType(UITypeEditor_DimStyles)), Category("Styles"), DefaultValue(""), [ReadOnly](False)>
    Public Property Style As String
        Get
            Return MyDimStyle.name
        End Get
        Set(value As String)
            MyDimStyle = ActiveDoc1.DimStyles.GetStyle(value)
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' Geometry getters round to 4 decimals for display. Each setter changes one coordinate and
    ''' then calls DimDataUpdate, regen and BBoxupdate in that order.
    ''' </summary>
    <DisplayName("First reference X"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property firstrefx As Double
        Get
            Return Math.Round(firstreferencepoint.X, 4)
        End Get
        Set(value As Double)
            firstreferencepoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("First reference Y"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property firstrefy As Double
        Get
            Return Math.Round(firstreferencepoint.Y, 4)
        End Get
        Set(value As Double)
            firstreferencepoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("Second reference X"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property Secondrefx As Double
        Get
            Return Math.Round(secondreferencepoint.X, 4)
        End Get
        Set(value As Double)
            secondreferencepoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("Second reference Y"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property secondrefy As Double
        Get
            Return Math.Round(secondreferencepoint.Y, 4)
        End Get
        Set(value As Double)
            secondreferencepoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("Text pos X"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property TextPosx As Double
        Get
            Return Math.Round(midTextPoint.X, 4)
        End Get
        Set(value As Double)
            midTextPoint.X = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    <DisplayName("Text pos Y"), Category("Geometry"), DefaultValue("0.0"), [ReadOnly](False)>
    Public Property TextPosy As Double
        Get
            Return Math.Round(midTextPoint.Y, 4)
        End Get
        Set(value As Double)
            midTextPoint.Y = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' An empty override returns the dimension to its measured prefix, value and suffix text.
    ''' </summary>
    <DisplayName("Text Override"), Category("User Text"), DefaultValue(""), [ReadOnly](False)>
    Public Property TextOverride As String
        Get
            Return userText
        End Get
        Set(value As String)
            userText = value
            DimDataUpdate()
            regen()
            BBoxupdate()
        End Set
    End Property
#End Region
End Class
