' Parses the group-code/value records of attribute definitions, raster images and block inserts
' into document objects. Each reader makes a priming readRecord call, then loops on _groupCode and
' _recordValue until the next group code 0, so on return the reader sits on the type record of the
' following entity. Each finished object is then either listed by handle in _currentBlock when
' BlockAktif is set, or, when _useOffset is set, shifted by the negated BasePoint and added to
' Entities. Transform and BuildRotationMatrix map points out of an entity's extrusion-based
' coordinate system, while ParseDouble and HexToDecimalString normalize raw record text.
Imports ObjLib.DocumentHost
Imports ObjLib
Imports System.Globalization
Imports AppHelpers
Imports App.Text

Namespace DxfLib
Partial Public Class DxfMain

    'GroupEntities

    '  Add to GroupEntities.Parts


    Public Sub ReadEntity_Attribute(ByVal Ent1 As ObjLib.Line, BlockAktif As Boolean)
        Dim tattr As AttributeStructure = New AttributeStructure
        Dim istr As AttributeFlag
        Dim just1, just2 As Integer
        ' tattr starts with the style stored under the empty key and justification 0, so a record
        ' without code 7 or codes 72/74 keeps these values.
        tattr.TextStyle = Document.TextStyles.Item(String.Empty)
        tattr.TextJustification = 0
        ' Priming read: the loop expects the first pair of the entity to be loaded already, and
        ' every branch must advance with readRecord or the loop would spin on the same pair.
        readRecord()

        While _groupCode <> 0
            Select Case _groupCode
                Case 1
                    tattr.DefaultValue = _recordValue
                    readRecord()
                Case 2
                    tattr.Name = _recordValue
                    readRecord()
                Case 3
                    tattr.Promt = _recordValue
                    readRecord()
                Case 10
                    tattr.InsertPt.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    tattr.InsertPt.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    tattr.InsertPt.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 40
                    tattr.TextHeight = ParseDouble(_recordValue)
                    ' A zero, negative or unparsable height falls back to 2.5, since ParseDouble
                    ' yields 0 for text it cannot read; e.g. "abc" gives 2.5.
                    If tattr.TextHeight <= 0D Then
                        tattr.TextHeight = 2.5
                    End If
                    readRecord()
                Case 41
                    tattr.WidtFactor = ParseDouble(_recordValue)
                    readRecord()
                Case 50
                    tattr.TextRotation = ParseDouble(_recordValue)
                    readRecord()
                Case 7
                    ' The style is replaced only when the name exists in the document's styles; an
                    ' unknown name leaves the empty-key style chosen before the loop.
                    Dim tempTextStyles As Dictionary(Of String, TextStylesInfo) = CType(Document.TextStyles, Global.System.Collections.Generic.Dictionary(Of String, TextStylesInfo))
                    If tempTextStyles.ContainsKey(_recordValue) Then
                        tattr.TextStyle = CType(tempTextStyles.Item(_recordValue), Global.ObjLib.TextStylesInfo)
                    End If
                    readRecord()
                Case 70
                    ' Each recognised flag bit can only set its property to True; other bits are
                    ' ignored, and a second code 70 can add flags but never clear them.
                    istr = 0 Or CLng(Int(_recordValue))
                    If istr.HasFlag(AttributeFlag.Invisible) Then
                        tattr.Invisible = True
                    End If
                    If istr.HasFlag(AttributeFlag.Constant) Then
                        tattr.Constant = True
                    End If
                    If istr.HasFlag(AttributeFlag.Verify) Then
                        tattr.Verify = True
                    End If
                    readRecord()
                Case 72
                    ' Codes 72 and 74 are kept separate and combined only after the loop, because
                    ' either one may arrive first.
                    just1 = CInt(_recordValue)
                    readRecord()
                Case 74
                    just2 = CInt(_recordValue)
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While


        ' The code 72 value is passed as hall and the code 74 value as vall.
        tattr.TextJustification = MapAttachmentPoint(just1, just2)

        Dim gl As Integer = GetGlID()
        Dim col1 As AciColor
        col1 = Ent1._Color


        ' A named attribute is registered on the entity's layer: added with a String type when
        ' absent, or swapped in when the stored entry has no TypeValue. An existing typed entry is
        ' left untouched, and a blank name registers nothing.
        If Not String.IsNullOrWhiteSpace(tattr.Name) Then
            'vorher nur LateBinding 20.07.2017
            If Not CBool(Me.Document.LayerControl.Item(Ent1._Layer).Attributes.ContainsKey(tattr.Name)) Then
                tattr.TypeValue = GetType(System.String)
                Me.Document.LayerControl.Item(Ent1._Layer).Attributes.Add(tattr.Name, tattr)
            ElseIf (Me.Document.LayerControl.Item(Ent1._Layer).Attributes.Item(tattr.Name).TypeValue Is Nothing) Then
                tattr.TypeValue = GetType(System.String)

                Me.Document.LayerControl.Item(Ent1._Layer).Attributes.Remove(tattr.Name)
                Me.Document.LayerControl.Item(Ent1._Layer).Attributes.Add(tattr.Name, tattr)
            End If

        End If

        ' Inside a block definition the id from GetGlID is replaced by 0.
        If BlockAktif Then gl = 0
        ' The text object takes the empty-key style rather than tattr.TextStyle, and the rotation
        ' goes in as the Z component of a Vector.
        Dim inst As New TextObj(tattr.InsertPt, 0, gl, Ent1._Layer, col1, Ent1.MyLineType, Ent1._LineWeight, Document.TextStyles(String.Empty), CSng(tattr.TextHeight), tattr.Name, New Vector(0, 0, tattr.TextRotation), False)
        inst.AttributeName = tattr.Name
        inst._LineTypeScale = Ent1._LineTypeScale
        ' Entities receives the object only when _useOffset is set, after shifting it by the
        ' negated BasePoint X and Y; block members are also listed by handle in _currentBlock.
        If _useOffset = True Then
            inst.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
            Entities.Add(inst)
        End If
        If BlockAktif Then _currentBlock.Objects.Add(inst.Handle)
        inst = Nothing
        tattr = Nothing
    End Sub

    ''' <summary>
    ''' Maps the horizontal (hall) and vertical (vall) justification codes to an
    ''' AttachmentPointStyle; e.g. hall 1 with vall 2 gives MiddleCenter, and hall 2 with vall 1
    ''' gives BottomRight. Pairs matched by neither chain, such as 0 and 4 or 3 and 0, return the
    ''' enum's default zero value.
    ''' </summary>
    Private Function MapAttachmentPoint(hall As Integer, vall As Integer) As AttachmentPointStyle
        Dim attachmentPoint As AttachmentPointStyle
        If hall = 0 AndAlso vall = 3 Then
            attachmentPoint = AttachmentPointStyle.TopLeft 'Oben links
        ElseIf hall = 1 AndAlso vall = 3 Then
            attachmentPoint = AttachmentPointStyle.TopCenter 'Oben zentriert
        ElseIf hall = 2 AndAlso vall = 3 Then
            attachmentPoint = AttachmentPointStyle.TopRight 'Oben rechts

        ElseIf hall = 0 AndAlso vall = 2 Then
            attachmentPoint = AttachmentPointStyle.MiddleLeft 'Mitte links
        ElseIf hall = 1 AndAlso vall = 2 Then
            attachmentPoint = AttachmentPointStyle.MiddleCenter 'Mitte zentriert
        ElseIf hall = 2 AndAlso vall = 2 Then
            attachmentPoint = AttachmentPointStyle.MiddleRight 'Mitte rechts

        ElseIf hall = 0 AndAlso vall = 1 Then
            attachmentPoint = AttachmentPointStyle.BottomLeft 'Unten links
        ElseIf hall = 1 AndAlso vall = 1 Then
            attachmentPoint = AttachmentPointStyle.BottomCenter 'Unten zentriert
        ElseIf hall = 2 AndAlso vall = 1 Then
            attachmentPoint = AttachmentPointStyle.BottomRight 'Unten rechts

        ElseIf hall = 0 AndAlso vall = 0 Then
            attachmentPoint = AttachmentPointStyle.None 'Baseline Left

        End If
        ' This second chain covers the remaining vall 0 cases. It is a separate If, so it assigns
        ' only for pairs the first chain did not match.
        If hall = 1 AndAlso vall = 0 Then
            attachmentPoint = AttachmentPointStyle.TopCenter 'Baseline Center
        ElseIf hall = 2 AndAlso vall = 0 Then
            attachmentPoint = AttachmentPointStyle.TopRight 'Baseline Right
        ElseIf hall = 3 AndAlso vall = 0 Then
            'Fit
        ElseIf hall = 4 AndAlso vall = 0 Then
            'Aligned
        ElseIf hall = 5 AndAlso vall = 0 Then
            'Middle
        End If

        Return attachmentPoint

    End Function

    ''' <summary>
    ''' Parses an image entity into an Images object whose four corners are stored as offsets from
    ''' the image centre.
    ''' </summary>
    Public Sub ReadEntity_image(ByVal Ent1 As ObjLib.Line, BlockAktif As Boolean)
        Dim originPoint As Vector = New Vector
        Dim basepoint2 As New Vector
        Dim basepoint3 As New Vector
        Dim W As Double = 0.0
        Dim h As Double = 0.0
        Dim filepath As String = Nothing
        Dim NumberVertexs As Double = 0.0
        Dim clpverts As List(Of Vector) = New List(Of Vector)

        readRecord()

        While _groupCode <> 0
            Select Case _groupCode
                Case 10
                    originPoint.X = ParseDouble(_recordValue)
                    readRecord()
                Case 20
                    originPoint.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 30
                    originPoint.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 11
                    basepoint2.X = ParseDouble(_recordValue)
                    readRecord()
                Case 21
                    basepoint2.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 31
                    basepoint2.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 12
                    basepoint3.X = ParseDouble(_recordValue)
                    readRecord()
                Case 22
                    basepoint3.Y = ParseDouble(_recordValue)
                    readRecord()
                Case 32
                    basepoint3.Z = ParseDouble(_recordValue)
                    readRecord()
                Case 13
                    W = ParseDouble(_recordValue)
                    readRecord()
                Case 23
                    h = ParseDouble(_recordValue)
                    readRecord()
                Case 340
                    ' Code 340 is reduced to canonical uppercase hex, e.g. "00A3" becomes "A3",
                    ' and that string becomes both filepath and the image name.
                    filepath = HexToDecimalString(_recordValue)
                    readRecord()
                Case 70
                    Dim displayProperties As Integer = CInt(_recordValue)
                    readRecord()
                    ' unsigned character value
                Case 280
                    Dim displayForImage As Boolean = CBool(_recordValue)
                    readRecord()
                Case 281
                    Dim brightness As Short = CShort(_recordValue)
                    readRecord()
                Case 282
                    Dim contrast As Short = CShort(_recordValue)
                    readRecord()
                Case 283
                    Dim fade As Short = CShort(_recordValue)
                    readRecord()
                    ' clippingBoundary Type
                Case 71
                    Dim clippingBoundary As Integer = CInt(_recordValue)
                    readRecord()
                    ' Number Of Clipping Boundary Vertexs
                Case 91
                    readRecord()
                    ' clippingBoundary Vertexs
                Case 14
                    ' A code 14 value is held until the next code 24, and the two become the X and
                    ' Y of one clip vertex.
                    NumberVertexs = ParseDouble(_recordValue)
                    readRecord()
                Case 24
                    clpverts.Add(New Vector(NumberVertexs, ParseDouble(_recordValue), 0))
                    readRecord()
                Case 1001
                    readRecord()
                Case Else
                    readRecord()
            End Select
        End While

        Dim Normal As Vector = New Vector
        Normal = Normal.crossProduct(basepoint2, basepoint3)
        ' The centre is origin plus half of (W,h). Only basepoint2.X and basepoint3.Y scale the
        ' sides. Example: origin (10,20,0), W 100, h 50 and both factors 1 give centre (60,45,0)
        ' and corners (-50,-25), (50,-25), (50,25), (-50,25).
        Dim _insertionPoint As ObjLib.Vector = originPoint + CType(New ObjLib.Vector(W, h, 0) / 2, ObjLib.Vector)
        Dim _UVector As Vector() = New Vector(3) {}
        _UVector(0) = originPoint + New Vector(0, 0, 0) - _insertionPoint
        _UVector(1) = originPoint + New Vector(W * basepoint2.X, 0, 0) - _insertionPoint
        _UVector(2) = originPoint + New Vector(W * basepoint2.X, h * basepoint3.Y, 0) - _insertionPoint
        _UVector(3) = originPoint + New Vector(0, h * basepoint3.Y, 0) - _insertionPoint
        Dim gl As Integer = GetGlID()
        Dim col1 As AciColor
        col1 = Ent1._Color
        If BlockAktif Then gl = 0
        Dim _UVector2 As Vector()
        ' These unit-square coordinates follow the same corner order as _UVector.
        _UVector2 = New Vector(3) {}
        _UVector2(0) = New Vector(0, 0, 0)
        _UVector2(1) = New Vector(1, 0, 0)
        _UVector2(2) = New Vector(1, 1, 0)
        _UVector2(3) = New Vector(0, 1, 0)

        ' Projection applies to top-level images, or to block members when _useOffset is set. The
        ' corner offsets go through the same TransformCoordinate call as the centre.
        If (Not BlockAktif Or Me._useOffset) AndAlso CoordinateTransform.IsCustomProjection Then
            _insertionPoint = CoordinateTransform.TransformCoordinate(_insertionPoint)
            For i = 0 To _UVector.Count - 1
                _UVector(i) = CoordinateTransform.TransformCoordinate(_UVector(i))
            Next
        End If

        Dim my1image As New Images(gl, _insertionPoint, _UVector, _UVector2, Ent1._Layer, 1, filepath, col1, Ent1.MyLineType, Ent1._LineWeight)
        my1image.FixRatio = True
        my1image._ImageName = filepath
        If _useOffset = True Then
            my1image.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)

            Entities.Add(my1image)
        End If
        ' A block member is regenerated, its bounds are updated and its handle is added to
        ' _currentBlock. A top-level image instead tests a value reached through a late-bound
        ' property chain on Document.
        If BlockAktif Then
            my1image.regen()
            my1image.BBoxupdate()
            _currentBlock.Objects.Add(my1image.Handle)

        ElseIf CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
            ' Reached only when that late-bound value is non-zero. Two sibling values on the same
            ' property chain, named through StringTable, give the negated X and Y of the shift.
            my1image.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
        End If
        ' Every image, in a block or not, is added to EntityGroups; only top-level images get the
        ' current GroupNumber.
        Me.EntityGroups.Add(my1image)

        If Not BlockAktif Then my1image.GroupNo = GroupNumber
        my1image = Nothing

    End Sub

    ''' <summary>
    ''' Parses a block insert and its optional trailing ATTRIB records into an ObjLib.BlockInsert.
    ''' Any exception is shown in a message box and swallowed, leaving the reader wherever the
    ''' failure stopped it.
    ''' </summary>
    Public Sub ReadEntity_Insert(ByVal Ent1 As ObjLib.Line, BlockAktif As Boolean)
        Try
            Dim insertPoint As Vector
            ' Scale defaults to 1 on each axis and the extrusion st to (0,0,1). These are the
            ' values used when codes 41-43 or 210-230 are absent.
            Dim scaled As Vector = New Vector(1, 1, 1)
            Dim fe As Double = 0
            Dim tbl1 As String = ""
            Dim st As New Vector(0, 0, 1)
            Dim atb As New Collection
            Dim ptr As Vector
            Dim attbs As ArrayList

            readRecord()

            While _groupCode <> 0
                Select Case _groupCode
                    Case 2
                        tbl1 = _recordValue
                        readRecord()
                    Case 10
                        insertPoint.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 20
                        insertPoint.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 30
                        insertPoint.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 41
                        scaled.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 42
                        scaled.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 43
                        scaled.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 50
                        fe = ParseDouble(_recordValue)
                        readRecord()
                    Case 210
                        st.X = ParseDouble(_recordValue)
                        readRecord()
                    Case 220
                        st.Y = ParseDouble(_recordValue)
                        readRecord()
                    Case 230
                        st.Z = ParseDouble(_recordValue)
                        readRecord()
                    Case 1001
                        atb.Add(_recordValue)
                        readRecord()
                    Case 1000
                        atb.Add(_recordValue)
                        readRecord()
                    Case Else
                        readRecord()
                End Select
            End While

            atb = Nothing
            attbs = Nothing


            ' Attributes that follow the insert are consumed here, before any early exit, so the
            ' reader always ends past them. ReadAttribute is called again only while it leaves the
            ' reader on another ATTRIB.
            If _recordValue = "ATTRIB" Then
                attbs = New ArrayList
                While _recordValue <> "SEQEND"
                    Dim istr As AttributeStructure = ReadAttribute(BlockAktif)
                    attbs.Add(istr)

                    If _recordValue = "ATTRIB" Then Continue While
                    If _recordValue = "SEQEND" Or _recordValue = "EOF" Then
                        Exit While
                    Else
                        Exit While
                    End If
                End While
            End If

            ' An insert whose block name contains "none" in any letter case is dropped only after
            ' its records and attributes are read, e.g. "NoneBlock".
            If tbl1.ToLower.Contains("none") Then Exit Sub

            Dim gl As Integer = GetGlID()
            Dim col1 As AciColor
            col1 = Ent1._Color


            If BlockAktif Then gl = 0

            ' A non-default extrusion maps the insertion point through the arbitrary-axis matrix
            ' and negates the X and Z scales; e.g. st (0,0,-1) turns scale (1,1,1) into (-1,1,-1).
            If Not (st.X = 0 And st.Y = 0 And st.Z = 1) Then
                insertPoint = Transform(insertPoint, st)
                scaled.Z *= -1
                scaled.X *= -1
            End If

            If (Not BlockAktif Or Me._useOffset) AndAlso CoordinateTransform.IsCustomProjection Then insertPoint = CoordinateTransform.TransformCoordinate(insertPoint)

            ' The code 50 rotation angle is passed as the Z component of ptr.
            ptr = New Vector(0, 0, fe)
            Dim inst As New ObjLib.BlockInsert(insertPoint, scaled, ptr, tbl1, gl, Ent1._Layer, col1, Ent1.MyLineType, Ent1._LineWeight)
            inst._LineTypeScale = Ent1._LineTypeScale

            ' Each parsed attribute is reduced to its name, its default value and a zero insertion
            ' point. Calling Remove before Add makes a repeated name keep its last value: two tag
            ' "A" records with "x" then "y" leave "y".
            If Not attbs Is Nothing Then
                inst.Attributes = New Dictionary(Of String, AttributeStructureShort)()
                For Each dxfAttribute As Object In attbs
                    Dim attribute As AttributeStructure = Nothing
                    If dxfAttribute Is Nothing Then
                        attribute = CType(Nothing, AttributeStructure)
                    Else
                        attribute = CType(dxfAttribute, AttributeStructure)
                    End If

                    Dim tempattr As AttributeStructureShort = Nothing
                    tempattr.Name = attribute.Name
                    tempattr.InsertPt = New Vector(0, 0, 0)
                    tempattr.DefaultValue = attribute.DefaultValue
                    inst.Attributes.Remove(attribute.Name)
                    inst.Attributes.Add(attribute.Name, tempattr)
                Next
            End If

            If Not BlockAktif Then inst.GroupNo = GroupNumber
            If _useOffset = True Then
                inst.MoveEnd(-BasePoint.X, -BasePoint.Y, 0)
                Entities.Add(inst)
            End If

            ' Block members are regenerated, their bounds updated and their handles listed in
            ' _currentBlock, the same as for images.
            If BlockAktif Then
                inst.regen()
                inst.BBoxupdate()

                _currentBlock.Objects.Add(inst.Handle)
            ElseIf CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString167(), CallType.Get) <> 0 Then
                ' This is the same late-bound shift as for images, applied only to top-level
                ' inserts when the tested value is non-zero.
                inst.MoveEnd(-CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString168(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(Me.Document, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), StringTable.GetString169(), CallType.Get), 0)
            End If

            inst = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Maps a point from an entity's extrusion-based coordinate system using BuildRotationMatrix.
    ''' The default normal (0,0,1) returns the point unchanged without building a matrix.
    ''' </summary>
    Public Shared Function Transform(ByVal Basepoint As Vector, ByVal Normal1 As Vector) As Vector
        If Normal1.X = 0 And Normal1.Y = 0 And Normal1.Z = 1 Then
            Return Basepoint
        End If
        Dim wcTransformation As Matrix3 = DxfMain.BuildRotationMatrix(Normal1)
        Return wcTransformation * Basepoint
    End Function

    ''' <summary>
    ''' Builds the axes of the DXF arbitrary axis algorithm. After A is normalized, the helper is
    ''' (0,1,0) when both A.X and A.Y are below 1/64 in size, and (0,0,1) otherwise. Ax comes from
    ''' crossProduct of the helper with A, and Ay from crossProduct of A with Ax, both normalized.
    ''' Example: A (0.01,0,1) takes the (0,1,0) branch, since 0.01 is below 0.015625.
    ''' </summary>
    Private Shared Function BuildRotationMatrix(A As Vector) As Matrix3
        A.norm()
        Dim arbitraryX As New Vector(0.0, 1.0, 0.0)
        Dim arbitraryZ As New Vector(0.0, 0.0, 1.0)
        Dim Ax As New Vector
        If Math.Abs(A.X) < 1 / 64 AndAlso Math.Abs(A.Y) < 1 / 64 Then
            Ax = Ax.crossProduct(arbitraryX, A)
        Else
            Ax = Ax.crossProduct(arbitraryZ, A)
        End If
        Ax.norm()
        Dim Ay As Vector = Ax.crossProduct(A, Ax)
        Ay.norm()

        Dim ocsTransformation As Matrix3
        ' The nine arguments interleave the axes: each group of three holds one coordinate (X,
        ' then Y, then Z) of Ax, Ay and A.
        ocsTransformation = New Matrix3(Ax.X, Ay.X, A.X, Ax.Y, Ay.Y, A.Y, Ax.Z, Ay.Z, A.Z)
        Return ocsTransformation
    End Function

    ''' <summary>
    ''' Parses with the invariant culture and the float style, so "1.5" and "2E3" are accepted,
    ''' while "1,5" or an empty string yields 0 instead of throwing.
    ''' </summary>
    Private Function ParseDouble(eingabestring As String) As Double
        Dim W As Double
        If Double.TryParse(eingabestring, Globalization.NumberStyles.Float, CultureInfo.InvariantCulture, W) = True Then
            Return W
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Parses the text as a hexadecimal Long and formats it back in uppercase hex, e.g. "1a2"
    ''' becomes "1A2". Text that is not valid hex returns "0".
    ''' </summary>
    Private Function HexToDecimalString(hexString As String) As String
        Dim i As Long
        If Long.TryParse(hexString, Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture, i) = True Then
            Return i.ToString("X")
        Else
            Return 0
        End If
    End Function

End Class
End Namespace
